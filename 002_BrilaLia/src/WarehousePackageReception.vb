' Records returned packages scanned at the warehouse, links each scan to a sale order or an
' existing return, and closes the pending scans into printed per-carrier manifests. A scan enters
' through the tracking-number box, is classified by length into a carrier, saved through
' ModelWarehouse, then looked up in up to three sources until one yields rows. The first matching
' row either marks the reception as linked to an existing return or first creates a return through
' ModelReturns. Rows whose batch is NULL or '0' count as pending; the grid and the counters show
' only those. The four close-out buttons stamp one carrier's pending rows with a new batch string,
' which removes them from that pending view.
Imports MySqlConnector

Public Class WarehousePackageReception
    ''' <summary>
    ''' Fills the pending grid and then the per-carrier counters, so the form opens showing the
    ''' current unbatched receptions.
    ''' </summary>
    Private Sub ReturnPackageReceip_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _loadDataGrid()
        _contadores()
    End Sub

    ''' <summary>
    ''' Runs the whole scan pipeline when Enter is pressed; any other key is ignored and just types
    ''' into the box.
    ''' </summary>
    Private Sub TrackingNumberTXT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TrackingNumberTXT.KeyPress
        Dim comand As MySqlCommand
        Dim myDS As DataSet
        Dim i As Integer
        Dim _trackingNumber As String
        Dim _carrier As String
        Dim _product_id As Integer
        Dim _seller_sku As String
        Dim _reference_order_number As String
        Dim _return_type As Integer
        Dim _tracking_number As String
        Dim _carrier_id As Integer
        Dim _id_return_status As Integer
        Dim _id_shipping_paid_by As Integer
        Dim _id_condition_status As Integer
        Dim _return_quantity As Integer
        Dim _resolve_comment As String
        Dim _id_sale_order As String
        Dim _idReturnItemClaim As Integer

        ' Character 13 is carriage return, which scanners commonly send after a code, so each scan
        ' is processed as soon as it is read.
        If e.KeyChar = Convert.ToChar(13) Then

            _trackingNumber = TrackingNumberTXT.Text

            ' Input of three or fewer non-blank characters is dropped without saving; the box is
            ' emptied and refocused for the next scan.
            If Len(_trackingNumber.Trim()) <= 3 Then
                _clearAlerts()
                Exit Sub
            End If

            Dim valida As Integer = Len(_trackingNumber)

            ' Carrier is inferred from raw length alone: 34 or more characters is Fedex, exactly
            ' 10 is DHL, exactly 22 is Estafeta, anything else is Otro. A 15-character code
            ' therefore lands in Otro.
            If valida >= 34 Then
                _carrier = "Fedex"
                ' Keeps only the 12 characters from index 22, so a 34-character scan is reduced to
                ' its last 12 characters. A longer scan keeps characters 23 to 34 and drops the
                ' rest. This shortened value is what gets saved and matched from here on.
                _trackingNumber = _trackingNumber.Substring(22, 12)
            ElseIf Len(_trackingNumber) = 10 Then

                _carrier = "DHL"

            ElseIf Len(_trackingNumber) = 22 Then

                _carrier = "Estafeta"

            Else
                _carrier = "Otro"
            End If

            ' The reception is saved before any lookup, so a scan is recorded and counted even
            ' when no order or return is found for it.
            ModelWarehouse._InsertPackageReception(_trackingNumber, _carrier)

            comand = New MySqlCommand
            ' The LIKE pattern wraps the number in wildcards, so any stored tracking number that
            ' contains the scanned value matches. The exact-match parameter is kept for the later
            ' UPDATE on return_package_reception.
            comand.Parameters.AddWithValue("@tracking_like", "%" & _trackingNumber & "%")
            comand.Parameters.AddWithValue("@tracking_number", _trackingNumber)
            Dim lsbl As Boolean = False
            lsbl = False

            ' First source: shipping details keyed by the order id, joined to the sale-order view,
            ' with the newest return for that order attached as id_return. Because the join is
            ' LEFT, a match can carry a NULL sale_order_id.
            comand.CommandText = "SELECT
	            b.sale_order_id,
	            b.reference_order_number,
	            b.product_id,
	            b.seller_sku,
	            b.product_name,
	            b.supplier_name,
	            b.quantity,
	            (
            SELECT
	            `x1`.`id_return` 
            FROM
	            `return` `x1` 
            WHERE
	            ( CONVERT ( `x1`.`reference_order_number` USING utf8 ) = `a`.`meli_oid` ) 
            ORDER BY
	            `x1`.`date_created` DESC 
	            LIMIT 1 
	            ) AS `id_return`,
	            a.tracking_number,
	            b.mediation_status 
            FROM
	            m_melimediations_shipping_details a
	            LEFT JOIN v_getSaleOrderDetailList2 b ON a.meli_oid = b.reference_order_number 
            WHERE
	            a.tracking_number LIKE @tracking_like"

            myDS = ModelMain._GetDataSet(comand, "shipping_info")

            i = myDS.Tables(0).Rows.Count

            ' Sources are tried in order and the first one with rows wins; lsbl records whether
            ' any source matched. The same command object is reused, so both parameters stay bound
            ' for each query.
            If i > 0 Then
                lsbl = True
            Else
                lsbl = False
                ' Second source: the sale-order view searched directly by its own tracking number,
                ' with the latest return looked up by that row's reference order number.
                comand.CommandText = "SELECT
	                a.sale_order_id,
	                a.reference_order_number,
	                a.product_id,
	                a.seller_sku,
	                a.product_name,
	                a.supplier_name,
	                a.quantity,
	                (
                SELECT
	                `x1`.`id_return` 
                FROM
	                `return` `x1` 
                WHERE
	                ( CONVERT ( `x1`.`reference_order_number` USING utf8 ) = `a`.`reference_order_number` ) 
                ORDER BY
	                `x1`.`date_created` DESC 
	                LIMIT 1 
	                ) AS `id_return`,
	                a.tracking_number,
	                a.mediation_status 
                FROM
	                v_getSaleOrderDetailList2 a 
                WHERE
	                a.tracking_number LIKE @tracking_like"

                myDS = ModelMain._GetDataSet(comand, "shipping_info")

                i = myDS.Tables(0).Rows.Count

                If i > 0 Then
                    lsbl = True

                Else
                    lsbl = False
                    ' Third source: shipping label records joined to the sale-order view by sale
                    ' order id. If this also returns no rows, only the reception insert above
                    ' remains.
                    comand.CommandText = "SELECT
	                    b.sale_order_id,
	                    b.reference_order_number,
	                    b.product_id,
	                    b.seller_sku,
	                    b.product_name,
	                    b.supplier_name,
	                    b.quantity,
	                    (
                    SELECT
	                    `x1`.`id_return` 
                    FROM
	                    `return` `x1` 
                    WHERE
	                    ( CONVERT ( `x1`.`reference_order_number` USING utf8 ) = `b`.`reference_order_number` ) 
                    ORDER BY
	                    `x1`.`date_created` DESC 
	                    LIMIT 1 
	                    ) AS `id_return`,
	                    a.tracking_number,
	                    b.mediation_status 
                    FROM
	                    shipping_label_info AS a
	                    LEFT JOIN v_getSaleOrderDetailList2 AS b ON b.sale_order_id = a.sale_order_id 
                    WHERE
	                    a.tracking_number LIKE @tracking_like"

                    myDS = ModelMain._GetDataSet(comand, "shipping_info")

                    i = myDS.Tables(0).Rows.Count

                    If i > 0 Then
                        lsbl = True

                    Else
                        lsbl = False
                    End If
                End If


            End If

            ' Only the first row is used, even when the wildcard match returns several orders.
            If lsbl = True Then
                ' If a return already exists for the order, the reception is just marked with
                ' status 2 and no new return is created.
                If Not IsDBNull(myDS.Tables(0).Rows(0)("id_return")) Then
                    comand.CommandText = "UPDATE return_package_reception SET reception_status = 2 WHERE tracking_number = @tracking_number"
                    ModelMain._InsertUpdateData(comand)
                ElseIf Not IsDBNull(myDS.Tables(0).Rows(0)("sale_order_id")) Then

                    ' With no existing return but a known sale order, a return is built from that
                    ' row. If sale_order_id is also NULL, the reception stays as inserted and
                    ' nothing is updated.
                    _product_id = myDS.Tables(0).Rows(0)("product_id")
                    _seller_sku = myDS.Tables(0).Rows(0)("seller_sku")
                    _reference_order_number = myDS.Tables(0).Rows(0)("reference_order_number")
                    _return_type = 1
                    _tracking_number = _trackingNumber

                    ' With the carrier values set above, Fedex gives id 1, DHL gives 5, and both
                    ' Estafeta and Otro fall through to 4.
                    If InStr(1, _carrier, "Fedex") > 0 Or InStr(1, _carrier, "FedEx") > 0 Then

                        _carrier_id = 1

                    ElseIf InStr(1, _carrier, "DHL") > 0 Or InStr(1, _carrier, "Express") > 0 Then

                        _carrier_id = 5

                    ElseIf InStr(1, _carrier, "UPS") > 0 Or InStr(1, _carrier, "UPS") > 0 Then

                        _carrier_id = 8

                    Else
                        _carrier_id = 4

                    End If

                    ' Return status, condition and shipping-paid-by ids are fixed for every return
                    ' created from this screen.
                    _id_return_status = 2

                    _id_condition_status = 5

                    _id_shipping_paid_by = 7

                    _return_quantity = myDS.Tables(0).Rows(0)("quantity")
                    _resolve_comment = "Creada automaticamente desde recepcion de paquetes"
                    _id_sale_order = myDS.Tables(0).Rows(0)("sale_order_id")
                    ' The return quantity is the full order-line quantity from the matched row,
                    ' not a count of scans.
                    _idReturnItemClaim = ModelReturns._addReturn(_product_id, _seller_sku, _reference_order_number, _return_type, _tracking_number, _carrier_id, _id_return_status, _id_condition_status, _id_shipping_paid_by, _return_quantity, _resolve_comment, _id_sale_order)

                    ' Marking the reception with status 2 happens only after the return has been
                    ' created, so status 2 is reached by either branch.
                    comand.CommandText = "UPDATE return_package_reception SET reception_status = 2 WHERE tracking_number = @tracking_number"
                    ModelMain._InsertUpdateData(comand)

                End If
            End If

            ' Empties the box for the next scan, then recomputes counters and reloads the grid so
            ' the new reception appears.
            _clearAlerts()
            _contadores()
            _loadDataGrid()
        End If
    End Sub

    ''' <summary>
    ''' Discards whatever is in the scan box without saving it.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        _clearAlerts()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from pending receptions (batch NULL or '0'), newest first.
    ''' </summary>
    Private Sub _loadDataGrid()
        Dim comand As New MySqlCommand
        Dim myDS As DataSet
        Dim i As Integer
        ' Clearing columns and the data source first keeps repeated reloads from stacking
        ' duplicate columns or showing stale rows.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        comand.CommandText = "select * from mu_v_return_package_reception WHERE (batch IS NULL OR batch = '0') order by date_created DESC;"

        myDS = ModelMain._GetDataSet(comand, "reception_ds")

        i = myDS.Tables(0).Rows.Count

        ' With no pending rows the grid is left empty, with no columns at all.
        If i <= 0 Then
            Exit Sub
        Else

            ' Turning off auto-generation shows only the five columns defined below; each binds to
            ' the view column of the same name through DataPropertyName, and the other view
            ' columns stay hidden.
            DataGridView1.AutoGenerateColumns = False

            DataGridView1.ColumnCount = 5

            DataGridView1.Columns(0).Name = "tracking_number"
            DataGridView1.Columns(0).HeaderText = "#Guia"
            DataGridView1.Columns(0).DataPropertyName = "tracking_number"
            DataGridView1.Columns(0).AutoSizeMode = Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(0).ReadOnly = True

            DataGridView1.Columns(1).Name = "carrier_name"
            DataGridView1.Columns(1).HeaderText = "Paqueteria"
            DataGridView1.Columns(1).DataPropertyName = "carrier_name"
            DataGridView1.Columns(1).AutoSizeMode = Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(1).ReadOnly = True

            DataGridView1.Columns(2).Name = "status_name"
            DataGridView1.Columns(2).HeaderText = "Estatus"
            DataGridView1.Columns(2).DataPropertyName = "status_name"
            DataGridView1.Columns(2).AutoSizeMode = Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(2).ReadOnly = True

            DataGridView1.Columns(3).Name = "user_fullname"
            DataGridView1.Columns(3).HeaderText = "Usuario"
            DataGridView1.Columns(3).DataPropertyName = "user_fullname"
            DataGridView1.Columns(3).AutoSizeMode = Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(3).ReadOnly = True

            DataGridView1.Columns(4).Name = "date_created"
            DataGridView1.Columns(4).HeaderText = "Fecha/Hora"
            DataGridView1.Columns(4).DataPropertyName = "date_created"
            DataGridView1.Columns(4).AutoSizeMode = Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(4).ReadOnly = True

            ' Binding last lets the predefined columns pick up their values from the table by
            ' name.
            DataGridView1.DataSource = myDS.Tables(0)

        End If
    End Sub

    ''' <summary>
    ''' Fills the total and the per-carrier counters with pending receptions, using one query per
    ''' box on the same reused command.
    ''' </summary>
    Private Sub _contadores()

        Dim comand As New MySqlCommand



        ' DISTINCT tracking_number means a package scanned twice is counted once, even though each
        ' scan inserts a reception.
        comand.CommandText = "SELECT count(DISTINCT tracking_number) as contador FROM  return_package_reception WHERE (batch IS NULL OR batch = '0');"

        Dim _Total As Integer

        _Total = ModelMain._execScalar(comand)

        If IsDBNull(_Total) Then
            TotalCountTXT.Text = 0
        Else
            TotalCountTXT.Text = _Total
        End If


        comand.CommandText = "SELECT count(DISTINCT tracking_number) as contador FROM  return_package_reception WHERE carrier_name = 'Fedex' AND (batch IS NULL OR batch = '0') ;"

        Dim _fedex As Integer

        _fedex = ModelMain._execScalar(comand)

        If IsDBNull(_Total) Then
            TotalFedexTxt.Text = 0
        Else
            TotalFedexTxt.Text = _fedex
        End If

        comand.CommandText = "SELECT count(DISTINCT tracking_number) as contador FROM  return_package_reception WHERE carrier_name = 'DHL' AND (batch IS NULL OR batch = '0') ;"

        Dim _dhl As Integer

        _dhl = ModelMain._execScalar(comand)

        If IsDBNull(_Total) Then
            TotalDHLTxt.Text = 0
        Else
            TotalDHLTxt.Text = _dhl
        End If

        comand.CommandText = "SELECT count(DISTINCT tracking_number) as contador FROM  return_package_reception WHERE carrier_name = 'ESTAFETA' AND (batch IS NULL OR batch = '0') ;"

        Dim _estafeta As Integer

        _estafeta = ModelMain._execScalar(comand)

        If IsDBNull(_Total) Then
            TotalEstafetaTxt.Text = 0
        Else
            TotalEstafetaTxt.Text = _estafeta
        End If


        comand.CommandText = "SELECT count(DISTINCT tracking_number) as contador FROM  return_package_reception WHERE carrier_name = 'Otro' AND (batch IS NULL OR batch = '0') ;"

        Dim _otro As Integer

        _otro = ModelMain._execScalar(comand)

        If IsDBNull(_Total) Then
            TotalOtroTxt.Text = 0
        Else
            TotalOtroTxt.Text = _otro
        End If


    End Sub

    ''' <summary>
    ''' Empties the scan box and puts focus back into it, ready for the next read.
    ''' </summary>
    Private Sub _clearAlerts()
        TrackingNumberTXT.Text = ""
        TrackingNumberTXT.Focus()
    End Sub

    ''' <summary>
    ''' Closes the pending Fedex receptions into one batch and prints their manifest, but only after
    ''' the user confirms.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim _result As Integer

        _result = Telerik.WinControls.RadMessageBox.Show("¿Esta seguro que desea hacer corte de paqueteria?", "Aviso", MessageBoxButtons.YesNo)

        If _result = DialogResult.Yes Then
            Dim _Batch As String
            Dim _aux As Integer

            Randomize()

            ' Rnd returns a value in [0, 1), so this yields a whole number from 1 to 100000.
            _aux = Int((100000 * Rnd()) + 1)

            Dim comand As New MySqlCommand
            Dim comand_print As New MySqlCommand

            ' The batch string is that number followed by today's yyyyMMdd stamp; for example,
            ' 4521 followed by the eight-digit date stamp.
            _Batch = _aux & String.Format("{0:yyyyMMdd}", DateTime.Now.AddDays(0))

            ' Stamping the batch moves these rows out of the pending set shown by the grid and the
            ' counters.
            comand.CommandText = "UPDATE return_package_reception SET batch = '" & _Batch & "' WHERE carrier_name = 'Fedex' AND (batch IS NULL OR batch = '0');"

            ModelMain._InsertUpdateData(comand)

            ' Selecting by the new batch string after the update makes the manifest list exactly
            ' the rows carrying that batch.
            comand_print.CommandText = "SELECT
            q.date_created,
            q.tracking_number,
            q.carrier_name
            FROM
            return_package_reception AS q
            WHERE
            q.batch = '" & _Batch & "';"

            Dim ds As DataSet
            ds = ModelMain._GetDataSet(comand_print, "batch_ds")

            ' The manifest receives the carrier label, the batch string and the selected rows.
            ModelWarehouse._printPackageReturnManifest("FEDEX", _Batch, ds)

            ' Reloading after the update makes the closed carrier's rows disappear and its counter
            ' drop.
            _loadDataGrid()
            _contadores()
        End If
    End Sub

    ''' <summary>
    ''' Same close-out as the Fedex button, applied to pending DHL receptions.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim _result As Integer

        _result = Telerik.WinControls.RadMessageBox.Show("¿Esta seguro que desea hacer corte de paqueteria?", "Aviso", MessageBoxButtons.YesNo)

        If _result = DialogResult.Yes Then
            Dim _Batch As String
            Dim _aux As Integer

            Randomize()

            _aux = Int((100000 * Rnd()) + 1)

            Dim comand As New MySqlCommand
            Dim comand_print As New MySqlCommand

            _Batch = _aux & String.Format("{0:yyyyMMdd}", DateTime.Now.AddDays(0))

            comand.CommandText = "UPDATE return_package_reception SET batch = '" & _Batch & "' WHERE carrier_name = 'DHL' AND (batch IS NULL OR batch = '0');"

            ModelMain._InsertUpdateData(comand)

            comand_print.CommandText = "SELECT
            q.date_created,
            q.tracking_number,
            q.carrier_name
            FROM
            return_package_reception AS q
            WHERE
            q.batch = '" & _Batch & "';"

            Dim ds As DataSet
            ds = ModelMain._GetDataSet(comand_print, "batch_ds")

            ModelWarehouse._printPackageReturnManifest("DHL", _Batch, ds)

            _loadDataGrid()
            _contadores()
        End If
    End Sub

    ''' <summary>
    ''' Same close-out, applied to pending receptions whose carrier_name is Estafeta.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim _result As Integer

        _result = Telerik.WinControls.RadMessageBox.Show("¿Esta seguro que desea hacer corte de paqueteria?", "Aviso", MessageBoxButtons.YesNo)

        If _result = DialogResult.Yes Then
            Dim _Batch As String
            Dim _aux As Integer

            Randomize()

            _aux = Int((100000 * Rnd()) + 1)

            Dim comand As New MySqlCommand
            Dim comand_print As New MySqlCommand

            _Batch = _aux & String.Format("{0:yyyyMMdd}", DateTime.Now.AddDays(0))

            comand.CommandText = "UPDATE return_package_reception SET batch = '" & _Batch & "' WHERE carrier_name = 'Estafeta' AND (batch IS NULL OR batch = '0');"

            ModelMain._InsertUpdateData(comand)

            comand_print.CommandText = "SELECT
            q.date_created,
            q.tracking_number,
            q.carrier_name
            FROM
            return_package_reception AS q
            WHERE
            q.batch = '" & _Batch & "';"

            Dim ds As DataSet
            ds = ModelMain._GetDataSet(comand_print, "batch_ds")

            ModelWarehouse._printPackageReturnManifest("Estafeta", _Batch, ds)

            _loadDataGrid()
            _contadores()
        End If
    End Sub

    ''' <summary>
    ''' Same close-out, applied to pending receptions classified as Otro.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim _result As Integer

        _result = Telerik.WinControls.RadMessageBox.Show("¿Esta seguro que desea hacer corte de paqueteria?", "Aviso", MessageBoxButtons.YesNo)

        If _result = DialogResult.Yes Then
            Dim _Batch As String
            Dim _aux As Integer

            Randomize()

            _aux = Int((100000 * Rnd()) + 1)

            Dim comand As New MySqlCommand
            Dim comand_print As New MySqlCommand

            _Batch = _aux & String.Format("{0:yyyyMMdd}", DateTime.Now.AddDays(0))

            comand.CommandText = "UPDATE return_package_reception SET batch = '" & _Batch & "' WHERE carrier_name = 'Otro' AND (batch IS NULL OR batch = '0');"

            ModelMain._InsertUpdateData(comand)

            comand_print.CommandText = "SELECT
            q.date_created,
            q.tracking_number,
            q.carrier_name
            FROM
            return_package_reception AS q
            WHERE
            q.batch = '" & _Batch & "';"

            Dim ds As DataSet
            ds = ModelMain._GetDataSet(comand_print, "batch_ds")

            ModelWarehouse._printPackageReturnManifest("Otro", _Batch, ds)

            _loadDataGrid()
            _contadores()
        End If
    End Sub
End Class
