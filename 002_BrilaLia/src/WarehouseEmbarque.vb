' Runs a shipping-dock scan screen where each tracking number typed or scanned into
' TrackingNumberTXT and confirmed with Enter is checked for length by carrier, rejected if it
' already exists in shipment_manifest, then listed in DataGridView1 and stored under the current
' batch code. The form's load sets up the batch code, the carrier and warehouse lists and two
' configuration values. Closing a shipment prints the batch, stamps date_printed, writes a CSV of
' the grid, starts SP_ShipmentManifest on a separate thread and resets the form with a new batch.
' Deleting a grid row copies the manifest row to shipment_manifest_bitacora with a reason before
' removing it.
Imports MySqlConnector
Imports System.IO
Imports System.Threading
Imports Telerik.WinControls

Public Class WarehouseEmbarque

    ''' <summary>
    ''' Loaded once in the form's load from the VALIDA_ESTATUS_EMBARQUE configuration text, which is
    ''' implicitly converted to Int32.
    ''' </summary>
    Dim validaEstatus As Int32
    Dim validaEstatusMultiguia As Int32
    Private Sub WarehouseEmbarque_Load(sender As Object, e As EventArgs) Handles Me.Load

        Randomize()
        ' Rnd() is in [0,1), so Int(100000 * Rnd() + 1) is between 1 and 100000, and the batch
        ' code is that number followed by the eight-digit yyyyMMdd date, between 9 and 14
        ' characters long.
        Dim batch_number As Integer = Int(100000 * Rnd() + 1)

        BatchTxt.Text = batch_number & String.Format("{0:yyyyMMdd}", DateTime.Now.AddDays(+0))
        TrackingNumberTXT.Focus()
        'query carriers
        Dim loadCarrier As New MySqlConnector.MySqlCommand
        Dim validaEstatusQuery As New MySqlConnector.MySqlCommand
        Dim validaEstatusMultiguiaQuery As New MySqlConnector.MySqlCommand
        Dim ds_carrier As DataSet
        Dim ds_warehouses As DataSet

        Dim ds As DataSet
        Dim ds2 As DataSet

        loadCarrier.CommandText = "SELECT carrier_id,carrier_name FROM carrier WHERE active = 1 order by carrier_name;"
        ds_carrier = ModelMain._GetDataSet(loadCarrier, "ds_list")

        With CarrierListCB
            .DataSource = ds_carrier.Tables(0)
            .DisplayMember = "carrier_name"
            .ValueMember = "carrier_id"
            ' Selecting index 0 requires at least one active carrier, or the assignment throws.
            .SelectedIndex = 0
        End With
        '------------------------ find warehouse user
        If ds_userinfo.Tables(0).Rows(0)("warehouse_id") = 0 Then
            loadCarrier.CommandText = "SELECT 0 AS 'warehouse_id', '--Todos--' AS 'reference' UNION select warehouse_id, reference from warehouse where warehouse_type_id = 1 and active = 1;"
        Else
            loadCarrier.CommandText = "select warehouse_id, reference from warehouse where warehouse_id = @warehouse_id;"
            ' The same command object is reused, and the parameter is added only on this branch
            ' because the other query has none.
            loadCarrier.Parameters.AddWithValue("@warehouse_id", ds_userinfo.Tables(0).Rows(0)("warehouse_id"))
        End If
        ds_warehouses = ModelMain._GetDataSet(loadCarrier, "ds_warehouse_list")
        With WarehouseIdCB
            .DataSource = ds_warehouses.Tables(0)
            .DisplayMember = "reference"
            .ValueMember = "warehouse_id"
            .SelectedIndex = 0
        End With

        validaEstatusQuery.CommandText = "SELECT value FROM m_configuration WHERE name = 'VALIDA_ESTATUS_EMBARQUE' ;"
        ds = ModelMain._GetDataSet(validaEstatusQuery, "ds_config")
        ' Rows(0) assumes the configuration row exists; an empty result throws here and the form
        ' does not finish loading.
        validaEstatus = ds.Tables(0).Rows(0)("value").ToString

        validaEstatusMultiguiaQuery.CommandText = "SELECT value FROM m_configuration WHERE name = 'VALIDA_ESTATUS_EMBARQUE_MULTIGUIA' ;"
        ds2 = ModelMain._GetDataSet(validaEstatusMultiguiaQuery, "ds_config_2")
        validaEstatusMultiguia = ds2.Tables(0).Rows(0)("value").ToString

    End Sub

    Private Sub TrackingNumberTXT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TrackingNumberTXT.KeyPress
        Try
            Dim addQuery As New MySqlConnector.MySqlCommand
            Dim totalFaltantes As Integer = 0
            Dim tracking_number As String
            Dim variable1 As String()
            Dim variable2 As String()
            Dim batch As String = BatchTxt.Text
            ' Both conversions run on every keystroke, before the Enter test, so a failure here
            ' also ends in the Catch, which sounds the alarm and clears the box.
            Dim carrier_id As Integer = CarrierListCB.SelectedValue.ToString
            Dim warehouse_id As Integer = WarehouseIdCB.SelectedValue.ToString

            If e.KeyChar = Convert.ToChar(13) Then
                ' For any carrier but 18, text containing one of these label words, compared
                ' case-insensitively, is silently discarded. ErrorLbl is not cleared first, so a
                ' previous message stays visible.
                If carrier_id <> 18 Then
                    If TrackingNumberTXT.Text.IndexOf("Peso", StringComparison.CurrentCultureIgnoreCase) >= 0 _
               Or TrackingNumberTXT.Text.IndexOf("Zona", StringComparison.CurrentCultureIgnoreCase) >= 0 _
                          Or TrackingNumberTXT.Text.IndexOf("Servicio", StringComparison.CurrentCultureIgnoreCase) >= 0 _
                          Or TrackingNumberTXT.Text.IndexOf("Municipio", StringComparison.CurrentCultureIgnoreCase) >= 0 _
                          Or TrackingNumberTXT.Text.IndexOf("Estado", StringComparison.CurrentCultureIgnoreCase) >= 0 _
                          Or TrackingNumberTXT.Text.IndexOf("Entrega", StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                        TrackingNumberTXT.Text = String.Empty
                        Exit Sub
                    End If
                End If
                ErrorLbl.Text = ""

                If warehouse_id = 0 Then
                    Throw New Exception("Seleccine Almacen")
                End If

                '----------------guias estragicas----------------
                Select Case carrier_id
                    Case 4
                        If TrackingNumberTXT.Text.Length <> 11 Then
                            Throw New Exception("Guia Invalida")
                        End If
                        tracking_number = TrackingNumberTXT.Text
                    Case 33
                        If (TrackingNumberTXT.Text.Length <> 16) And (TrackingNumberTXT.Text.Length <> 18) Then
                            Throw New Exception("Guia Invalida")
                        End If
                        tracking_number = TrackingNumberTXT.Text
                    Case 36
                        If TrackingNumberTXT.Text.Length <> 15 Then
                            Throw New Exception("Guia Invalida")
                        End If
                        tracking_number = TrackingNumberTXT.Text
                    Case 37
                        If TrackingNumberTXT.Text.Length <> 10 Then
                            Throw New Exception("Guia Invalida")
                        End If
                        tracking_number = TrackingNumberTXT.Text
                    Case 40
                        If (TrackingNumberTXT.Text.Length <> 26) And (TrackingNumberTXT.Text.Length <> 27) Then
                            Throw New Exception("Guia Invalida")
                        End If
                        tracking_number = TrackingNumberTXT.Text
                        ' For carrier 40 this drops the first 11 and last 3 characters. A
                        ' 26-character scan keeps the 12 characters at positions 11 to 22, and a
                        ' 27-character scan keeps 13.
                        Dim aux As String = tracking_number.Substring(11, tracking_number.Length - 14)
                        tracking_number = aux
                    Case 54
                        If TrackingNumberTXT.Text.Length <> 12 Then
                            Throw New Exception("Guia Invalida")
                        End If
                        tracking_number = TrackingNumberTXT.Text
                    Case Else
                        If TrackingNumberTXT.Text.Length <= 5 Then
                            Throw New Exception("Guia Invalida")
                        End If
                        tracking_number = TrackingNumberTXT.Text
                End Select

                ' Duplicates get a distinct IndustrialAlarm sound and are listed in DataGridView2
                ' as DUPLICADA rather than raised as an exception. Nothing is stored for them.
                If _validTrackingNumber(tracking_number) = False Then
                    My.Computer.Audio.Play(My.Resources.IndustrialAlarm, AudioPlayMode.Background)
                    variable2 = {tracking_number, "DUPLICADA"}
                    DataGridView2.Rows.Add(variable2)
                    ErrorLbl.Text = "La guia esta duplicada o ha excedido alguna multiguia"
                    TrackingNumberTXT.Text = ""
                    TrackingNumberTXT.Focus()
                    Exit Sub
                End If

                variable1 = {tracking_number}
                ' The grid row is added before the database insert, and the counter below counts
                ' grid rows, not rows in shipment_manifest.
                DataGridView1.Rows.Add(variable1)

                'rutina para agregar shipment_manifest
                ModelWarehouse._addShipmentManifest(tracking_number, carrier_id, warehouse_id, batch)
                _getTotalShipmentManifest()
                TrackingNumberTXT.Text = ""
                TrackingNumberTXT.Focus()
            End If
        Catch ex As Exception
            My.Computer.Audio.Play(My.Resources.SmokeAlarm, AudioPlayMode.Background)
            ErrorLbl.Text = ex.Message
            TrackingNumberTXT.Text = ""
            TrackingNumberTXT.Focus()
        End Try
    End Sub
    '-----------------------  funtion for check if guia is valid
    Private Function _validTrackingNumber(ByVal tracking_number)
        Dim checknumber As New MySqlConnector.MySqlCommand
        ' Counts matches across all batches, so a tracking number already stored under any batch
        ' is rejected until its row is deleted.
        checknumber.CommandText = "SELECT COUNT(id) FROM shipment_manifest WHERE tracking_number = @tracking_number"
        checknumber.Parameters.AddWithValue("@tracking_number", tracking_number)
        Dim totalguias As Integer = ModelMain._execScalar(checknumber)
        If totalguias > "0" Then
            Return False
        Else
            Return True
        End If

    End Function
    '-----------------------  funtion for check if guia is valid
    Private Function _validTrackingNumberMultiguiaFaltantes(ByVal batch)
        Dim checknumber As New MySqlConnector.MySqlCommand
        Dim checkEstatus As New MySqlConnector.MySqlCommand
        Dim resultadoMultiguia As New DataTable
        ' Lists tracking numbers in the batch whose order has multiguia_flag above 0 and whose
        ' count of manifest rows differs from that flag. For example, a flag of 3 with 2 scanned
        ' rows gives a count of 2, which is not 3, so the number is listed.
        checknumber.CommandText = "SELECT a.batch,
            a.tracking_number,
            b.multiguia_flag,
            count(*) as total
            FROM shipment_manifest AS a
            INNER JOIN sale_order_header as b on a.tracking_number=b.tracking_number
            WHERE a.batch = @batch and multiguia_flag >0 group by a.batch, a.tracking_number, 
            b.multiguia_flag having count(*) <> b.multiguia_flag;"
        checknumber.Parameters.AddWithValue("@batch", batch)

        resultadoMultiguia = ModelMain._GetDataTable(checknumber)
        ' Returns True whenever a table comes back, even an empty one, so the row count in
        ' DataGridView2 is what shows whether any multiguia is incomplete.
        If IsDBNull(resultadoMultiguia) Or IsNothing(resultadoMultiguia) Then
            Return False
        Else
            DataGridView2.DataSource = resultadoMultiguia
            DataGridView2.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            Return True
        End If

    End Function
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim variableMessage As Integer
        variableMessage = RadMessageBox.Show("¿Esta seguro que desea cerrar este EMBARQUE?", "Aviso", MessageBoxButtons.YesNo)
        If variableMessage = DialogResult.Yes Then

            Dim query_carrier_name As New MySqlConnector.MySqlCommand
            Dim carrier_name As String
            Dim dtBatch_ds As DataSet
            Dim batch As String = BatchTxt.Text

            ' The carrier name shown in the combo box is what gets printed and passed to the
            ' stored procedure, not the carrier id.
            If String.IsNullOrEmpty(CarrierListCB.Text) OrElse CarrierListCB.Text = "0" Then
                MsgBox("Seleccione la paqueteria", MsgBoxStyle.Critical)
                Exit Sub
            Else
                carrier_name = CarrierListCB.Text

                ' The inner joins leave out manifest rows whose carrier, warehouse or user has no
                ' matching record, so such rows do not appear in the printed dataset.
                query_carrier_name.CommandText = "SELECT
            a.tracking_number,
            a.carrier_id,
            b.carrier_name,
            a.batch,
            c.reference,
            d.user_name,
            a.date_created,
            a.date_printed
            FROM
            shipment_manifest AS a
            INNER JOIN carrier AS b ON a.carrier_id = b.carrier_id
            INNER JOIN warehouse AS c ON a.warehouse_id = c.warehouse_id
            INNER JOIN `user` AS d ON a.user_id = d.user_id WHERE a.batch = @batch;"
                query_carrier_name.Parameters.AddWithValue("@batch", batch)
                dtBatch_ds = ModelMain._GetDataSet(query_carrier_name, "batch_ds")
                ModelWarehouse._printShipmentManifest(carrier_name, batch, dtBatch_ds)

                ' The command object is reused, and the @batch parameter added above still applies
                ' to this UPDATE.
                query_carrier_name.CommandText = "UPDATE shipment_manifest SET date_printed = NOW() WHERE batch = @batch;"
                ModelMain._InsertUpdateData(query_carrier_name)

                'SE EMPIEZA A CREAR EL ARCHIVO CSV QUE SE USARA LUEGO PARA SABER SI ALGUNA GUIA FALTO DE DESPACHAR
                Dim sTable As String = ""
                For Each dc As DataGridViewColumn In DataGridView1.Columns
                    ' Each header and value ends with a comma, so every CSV line carries a
                    ' trailing comma. Commas inside values become semicolons so they do not split
                    ' columns.
                    sTable &= dc.HeaderText & ","
                Next
                sTable &= vbCrLf
                For Each dg As DataGridViewRow In DataGridView1.Rows
                    For Each dr As DataGridViewCell In dg.Cells
                        sTable &= dr.Value.ToString.Replace(",", ";") & ","
                    Next
                    sTable &= vbCrLf
                Next

                Dim excelPatch As String
                excelPatch = "C:\MerchantExportCOL\"
                ' The folder is fixed, and the file name includes the batch code, so each closed
                ' batch writes its own file.
                File.WriteAllText(excelPatch & "manifiesto_" & batch & ".csv", sTable)

                'EJECUTA EL PROCEDIMIENTO DE SP_ShipmentManifest
                Dim Proceso As New System.Threading.Thread(Sub() _syncManifest(batch, carrier_name))
                Proceso.Start()
                _restart()
            End If

        End If
    End Sub
    Private Sub _syncManifest(ByVal batch As Object, ByVal carrier_name As Object)
        Dim getTotal As New MySqlConnector.MySqlCommand
        ' Both parameters arrive as Object and are passed to AddWithValue unchanged.
        getTotal.CommandText = "CALL SP_ShipmentManifest(@batch, @carrier_name)"
        getTotal.Parameters.AddWithValue("@batch", batch)
        getTotal.Parameters.AddWithValue("@carrier_name", carrier_name)
        ModelMain._InsertUpdateData(getTotal)
    End Sub
    Private Sub _getTotalShipmentManifest()
        DataGridView1.Refresh()
        ' Counts rows of DataGridView1, so the total reflects what is on screen in this session.
        TotalCountTXT.Text = DataGridView1.Rows.Count
    End Sub

    Private Sub _restart()
        TotalCountTXT.Text = "0"
        DataGridView1.Rows.Clear()
        ErrorLbl.Text = ""
        Randomize()
        Dim batch_number As Integer = Int(100000 * Rnd() + 1)

        BatchTxt.Text = batch_number & String.Format("{0:yyyyMMdd}", DateTime.Now.AddDays(+0))

        ' Unbinds any table that the multiguia check bound to DataGridView2.
        DataGridView2.DataSource = Nothing


    End Sub
    ''' <summary>
    ''' A row is removed only after a confirmed Yes and a non-empty reason. Answering No or giving
    ''' no reason cancels the removal, and the database is untouched.
    ''' </summary>
    Private Sub DataGridView1_UserDeletingRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles DataGridView1.UserDeletingRow
        Dim deleteMsg As Integer
        deleteMsg = RadMessageBox.Show("¿Desea eliminar esta linea?", "Aviso", MessageBoxButtons.YesNo, RadMessageIcon.Question)

        If deleteMsg = DialogResult.No Then
            Try
                e.Cancel = True

            Catch ex As Exception
            End Try
        ElseIf deleteMsg = DialogResult.Yes Then
            Dim _query As New MySqlConnector.MySqlCommand
            Dim _queryEstatus As New MySqlConnector.MySqlCommand
            Dim tracking_number As String
            Dim batch_number As String
            Dim userId As Integer = Integer.Parse(MDIParent1.UserID_lbl.Text)

            ' InputBox returns an empty string when cancelled, which leads to the same path as a
            ' blank reason.
            Dim razon As String = InputBox("Escriba motivo para eliminar", "Motivo", "")
            If razon.Length > 0 Then
                razon = razon.Replace("'", "")

                tracking_number = e.Row.Cells("tracking_number").Value
                batch_number = BatchTxt.Text

                ' The log row is copied before the DELETE below, because it is selected from the
                ' row about to be removed. SELECT * without a column list requires
                ' shipment_manifest_bitacora to have the manifest's columns in the same order,
                ' followed by user id, timestamp and reason.
                _queryEstatus.CommandText = "insert shipment_manifest_bitacora select *, " & userId & ", now(), @razon FROM shipment_manifest WHERE tracking_number = @tracking_number AND batch = @batch;"
                _queryEstatus.Parameters.AddWithValue("@razon", razon)
                _queryEstatus.Parameters.AddWithValue("@tracking_number", tracking_number)
                _queryEstatus.Parameters.AddWithValue("@batch", batch_number)
                ModelMain._InsertUpdateData(_queryEstatus)

                _query.CommandText = "DELETE FROM shipment_manifest WHERE tracking_number = @tracking_number AND batch = @batch;"
                _query.Parameters.AddWithValue("@tracking_number", tracking_number)
                _query.Parameters.AddWithValue("@batch", batch_number)
                ModelMain._InsertUpdateData(_query)

                ' This runs before the grid drops the row, so the count still includes it.
                ' UserDeletedRow recounts once the row is gone.
                _getTotalShipmentManifest()
                TrackingNumberTXT.Focus()
            Else
                MsgBox("Debe capturar el motivo, No se elimino ningun registro", vbInformation, "Aviso")
                e.Cancel = True
            End If
        End If
    End Sub
    Private Sub DataGridView1_UserDeletedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles DataGridView1.UserDeletedRow
        _getTotalShipmentManifest()
    End Sub

    Private Sub RadButton1_Click(sender As Object, e As EventArgs) Handles RadButton1.Click
        ' Clears only the on-screen list. The shipment_manifest rows, the batch code and
        ' TotalCountTXT stay as they are.
        DataGridView1.Rows.Clear()
    End Sub
End Class
