' Shows every shipment-manifest row of one batch in a grid and lets the user tick rows, run a
' stored procedure for each ticked row, export the batch to Excel, or write a CSV of its tracking
' numbers. The Load handler queries the rows, maps them into `detalle` and binds that list to the
' grid. The sync handler reads the ticks from `detalle` and then calls Load again to refresh. The
' Excel export runs the query again instead of reading the grid, while the CSV is built from the
' grid cells. `Batch`, `Total` and `Sincronizados` are set by the caller and only read here.
Imports System.IO
Imports MerchantBLLWPF
Imports MerchantBLLWPF.Modelos
Imports MerchantBLLWinForm
Imports MySqlConnector

Public Class WarehouseEmbarqueDetalle
    ''' <summary>
    ''' Filters both queries and names the CSV file, so it must be set before the form loads. With
    ''' the default "" only manifest rows whose batch is empty match.
    ''' </summary>
    Public Batch As String = ""
    ''' <summary>
    ''' Only shown in labels with the "N0" format, which adds group separators from the current
    ''' culture, so 1234 shows as "1,234" under an English culture.
    ''' </summary>
    Public Total As Integer = 0
    Public Sincronizados As Integer = 0

    ''' <summary>
    ''' The grid's data source. The sync handler reads `chk` from these objects, so grid ticks reach
    ''' it through the binding. It stays Nothing until Load succeeds once.
    ''' </summary>
    Private detalle As List(Of gridDetalleEmbarque)
    Public EsEmbarque As Boolean

    Private Sub WarehouseEmbarqueDetalle_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            Dim dt As DataTable

            Dim cmd As New MySqlCommand
            ' Each subquery is tied to the manifest row through sale_order_id. When no detail row
            ' exists, the product fields become '' and quantity becomes 0. `chk` is the literal
            ' 'false', so every row starts unticked. The inner joins drop manifest rows that lack
            ' a matching carrier, user or warehouse.
            cmd.CommandText = "SELECT 'false' as chk, E.id, E.tracking_number, C.carrier_name, E.batch, A.warehouse_name, U.user_name, E.date_created, E.date_printed, E.date_sync, E.sale_order_id, " &
            "IFNULL((SELECT lcase(P.seller_sku) FROM sale_order_detail D JOIN product P ON D.product_id = P.product_id WHERE D.sale_order_id = E.sale_order_id), '') AS seller_sku, " &
            "IFNULL((SELECT codebar FROM sale_order_detail D JOIN product P ON D.product_id = P.product_id WHERE D.sale_order_id = E.sale_order_id), '') AS codebar, " &
            "IFNULL((SELECT P.avg_cost FROM sale_order_detail D JOIN product_avg_cost P ON D.product_id = P.product_id WHERE D.sale_order_id = E.sale_order_id limit 1 ), '') AS avg_cost, " &
            "IFNULL((SELECT P.is_kit FROM sale_order_detail D JOIN product P ON D.product_id = P.product_id WHERE D.sale_order_id = E.sale_order_id), '') AS is_kit, " &
            "IFNULL((SELECT quantity FROM sale_order_detail WHERE sale_order_id = E.sale_order_id), 0) AS quantity," &
                        "'' AS reason_name, '' AS customer_name " &
            "FROM shipment_manifest E " &
            "JOIN carrier C ON E.carrier_id = C.carrier_id " &
            "JOIN `user` U ON E.user_id = U.user_id " &
            "JOIN warehouse A ON E.warehouse_id = A.warehouse_id " &
            "WHERE E.batch = @batch"
            cmd.Parameters.AddWithValue("@batch", Batch)

            dt = ModelMain._GetDataTable(cmd)

            ' `chk` always maps to False here. is_kit "1" shows as "Si", and anything else,
            ' including '', shows as "No". avg_cost stays text. If Integer.Parse throws on id or
            ' quantity, the Catch runs before `detalle` is reassigned, so the old list stays.
            detalle = (From dr As DataRow In dt.Rows
                       Select New gridDetalleEmbarque With {
                .chk = If(dr("chk").ToString = "false", False, True),
                    .batch = dr("batch").ToString,
                    .sale_order_id = dr("sale_order_id").ToString,
                    .seller_sku = dr("seller_sku").ToString,
                    .codebar = dr("codebar").ToString,
                    .avg_cost = dr("avg_cost").ToString,
                    .tracking_number = dr("tracking_number").ToString,
                    .carrier_name = dr("carrier_name").ToString,
                    .date_created = dr("date_created").ToString,
                    .date_printed = dr("date_printed").ToString,
                    .date_sync = dr("date_sync").ToString,
                    .id = Integer.Parse(dr("id").ToString),
                    .user_name = dr("user_name").ToString,
                    .warehouse_name = dr("warehouse_name").ToString,
                    .is_kit = If(dr("is_kit").ToString = "1", "Si", "No"),
                    .quantity = Integer.Parse(dr("quantity").ToString),
                    .return_name = dr("reason_name").ToString,
                    .customer_name = dr("customer_name").ToString
                       }).ToList

            ' Rebinding to the new list clears any ticks the user made.
            gridEmbarque.DataSource = detalle
            lblTotalGuias.Text = "Total Guias : " & Total.ToString("N0")
            lblTotalSincronizados.Text = "Total Sincronizados : " & Sincronizados.ToString("N0")

        Catch ex As Exception
            System.Windows.MessageBox.Show(ex.Message, "Error", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error)
        End Try

    End Sub

    Private Sub btnExportarExcel_Click(sender As Object, e As EventArgs) Handles btnExportarExcel.Click
        Dim dt As DataTable

        Try

            Dim cmd As New MySqlCommand
            ' Same SQL as Load, run again so the file reflects the database now rather than the
            ' grid. The raw DataTable is exported, so is_kit keeps its stored value instead of
            ' Si/No and `chk` is 'false' in every row.
            cmd.CommandText = "SELECT 'false' as chk, E.id, E.tracking_number, C.carrier_name, E.batch, A.warehouse_name, U.user_name, E.date_created, E.date_printed, E.date_sync, E.sale_order_id, " &
            "IFNULL((SELECT lcase(P.seller_sku) FROM sale_order_detail D JOIN product P ON D.product_id = P.product_id WHERE D.sale_order_id = E.sale_order_id), '') AS seller_sku, " &
            "IFNULL((SELECT codebar FROM sale_order_detail D JOIN product P ON D.product_id = P.product_id WHERE D.sale_order_id = E.sale_order_id), '') AS codebar, " &
            "IFNULL((SELECT P.avg_cost FROM sale_order_detail D JOIN product_avg_cost P ON D.product_id = P.product_id WHERE D.sale_order_id = E.sale_order_id limit 1 ), '') AS avg_cost, " &
            "IFNULL((SELECT P.is_kit FROM sale_order_detail D JOIN product P ON D.product_id = P.product_id WHERE D.sale_order_id = E.sale_order_id), '') AS is_kit, " &
            "IFNULL((SELECT quantity FROM sale_order_detail WHERE sale_order_id = E.sale_order_id), 0) AS quantity," &
                        "'' AS reason_name, '' AS customer_name " &
            "FROM shipment_manifest E " &
            "JOIN carrier C ON E.carrier_id = C.carrier_id " &
            "JOIN `user` U ON E.user_id = U.user_id " &
            "JOIN warehouse A ON E.warehouse_id = A.warehouse_id " &
            "WHERE E.batch = @batch"
            cmd.Parameters.AddWithValue("@batch", Batch)

            dt = ModelMain._GetDataTable(cmd)

            Dim obj As New SaveFileDialog With {
                .Filter = "Archivo de Excel (*.xlsx)|*.xlsx",
                .Title = "Guardar archivo"
            }

            If obj.ShowDialog = DialogResult.OK Then
                Dim exporta As New Exporta_dt_to_excel

                ' GeneraExcel returning False shows the IT message and exits without the success
                ' box.
                If exporta.GeneraExcel(dt, obj.FileName) = False Then
                    MsgBox(" Error al generar el archivo, consulta a tu area de IT")
                    Exit Sub
                End If

                System.Windows.MessageBox.Show("Archivo guardado correctamente.", "Archivo guardado", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Information)
            End If

        Catch ex As Exception
            System.Windows.MessageBox.Show(ex.Message, "Error", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error)
        End Try
    End Sub


    Private Sub btnSincronizar_Click(sender As Object, e As EventArgs) Handles btnSincronizar.Click
        Try

            ' With an empty list nothing happens and no message is shown.
            If detalle.Count > 0 Then
                Dim sec = 0
                Dim lista = 0


                ProgressBar1.Maximum = detalle.Count
                ' The first pass only counts ticked rows to size the progress bar. For example, 10
                ' rows with 3 ticked gives `lista` = 3 and Maximum = 3.
                For Each linea In detalle
                    sec += 1
                    ProgressBar1.Value = sec
                    lblRegistrosSincronizados.Text = "Analizando seleccion ..."

                    If linea.chk Then
                        lista += 1
                    End If

                Next

                ' With no ticks, the user is warned, the bar is reset and the label reads "0 / 0".
                If lista = 0 Then
                    System.Windows.MessageBox.Show("Debe de selecionar por lo menos un registro", "Sincronizacion", System.Windows.MessageBoxButton.OK)
                    sec = 0
                    ProgressBar1.Value = 0
                    ProgressBar1.Maximum = 0
                    lblRegistrosSincronizados.Text = "Sincronizando : " & sec & " / " & lista
                    Exit Sub
                End If

                ' The second pass runs the procedure only for ticked rows, so `sec` climbs from 1
                ' to `lista`, matching the new Maximum.
                sec = 0
                ProgressBar1.Maximum = lista

                For Each linea In detalle
                    If linea.chk Then

                        sec += 1
                        ProgressBar1.Value = sec

                        ' A new connection object is made for each row, and the procedure gets the
                        ' row's batch and tracking number. Calls run in list order. An exception
                        ' stops the loop at that row, and the calls already made are not undone.
                        Dim conexion = New Modelos.clsConexion
                        conexion.EjecutaConsulta(
                            "SP_ReturnManifestDetail",
                            New MySqlParameter() {
                            New MySqlParameter("in_batch", MySqlDbType.VarChar) With {.Value = linea.batch.ToString},
                            New MySqlParameter("in_guia", MySqlDbType.VarChar) With {.Value = linea.tracking_number.ToString}
                            }, CommandType.StoredProcedure)
                    End If

                    ' Runs for every row, ticked or not, and shows the ticked count so far.
                    ' Refresh repaints the label because the loop blocks the UI thread. The 100 ms
                    ' sleep applies to every row, so 50 rows add about 5 seconds.
                    lblRegistrosSincronizados.Text = "Sincronizando : " & sec & " / " & lista
                    lblRegistrosSincronizados.Refresh()
                    Threading.Thread.Sleep(100)
                Next

                System.Windows.MessageBox.Show("Proceso terminado correctamente.", "Sincronización", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Information)

                ProgressBar1.Value = 0
                ProgressBar1.Maximum = 0
                lblRegistrosSincronizados.Text = "Sincronizando : 0 / 0 "

                ' Reloading fetches the rows again after the procedure calls, and it also clears
                ' all ticks.
                WarehouseEmbarqueDetalle_Load(sender, e)

                Exit Sub

            End If

        Catch ex As Exception
            System.Windows.MessageBox.Show(ex.Message, "Error", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error)
            ' The bar and label are reset so a failed run does not leave a partial progress
            ' display.
            lblRegistrosSincronizados.Text = "Sincronizando : 0 / 0 "
            ProgressBar1.Value = 0
            ProgressBar1.Maximum = 0
        End Try
    End Sub

    ''' <summary>
    ''' Sets the `chk` cell of every grid row, so a following sync processes all rows.
    ''' </summary>
    Private Sub btnSeleccionarTodos_Click(sender As Object, e As EventArgs) Handles btnSeleccionarTodos.Click
        For i = 0 To gridEmbarque.Rows.Count - 1
            gridEmbarque.Rows(i).Cells("chk").Value = True
        Next
    End Sub

    Private Sub btnSeleccionarPendientes_Click(sender As Object, e As EventArgs)

    End Sub


    ''' <summary>
    ''' The CSV needs a grid column whose header text is exactly "tracking_number". That header
    ''' comes from the bound property name when columns are generated automatically.
    ''' </summary>
    Private Sub btnManifiesto_Click(sender As Object, e As EventArgs) Handles btnManifiesto.Click
        Dim csvSend As New clsSendMail
        Dim headerRow = String.Empty
        Dim banderaBodega = String.Empty
        Dim banderaGuia = String.Empty

        For Each column As DataGridViewColumn In gridEmbarque.Columns
            If column.HeaderText = "tracking_number" Then
                headerRow += column.HeaderText & ","
            End If
        Next

        ' The header line is the matching header text plus a comma, followed by CRLF.
        headerRow += vbCrLf

        ' Each grid row adds its tracking number and a trailing comma. Commas inside the value
        ' become semicolons so each row stays one field. For example, rows "A1" and "B2" give
        ' "tracking_number," then "A1," then "B2,", each on its own line.
        For Each row As DataGridViewRow In gridEmbarque.Rows
            For Each cell As DataGridViewCell In row.Cells
                Dim column = gridEmbarque.Columns(cell.ColumnIndex)
                If column.HeaderText = "tracking_number" Then
                    banderaGuia = cell.Value.ToString().Replace(",", ";")
                ElseIf column.HeaderText = "warehouse_name" Then
                    banderaBodega = cell.Value.ToString
                End If
            Next
            headerRow += banderaGuia & ","
            headerRow += vbCrLf ' Al final de cada row añadimos un salto de línea
        Next

        ' The folder must already exist, because WriteAllText does not create it. A file with the
        ' same batch name is overwritten. A write error is shown in a message box.
        Dim path = "C:\MerchantExportCOL\"
        ' For example, Batch "L01" gives C:\MerchantExportCOL\manifiesto_L01.csv.
        Dim archivo = path & "manifiesto_" & Batch & ".csv"
        Try
            IO.File.WriteAllText(archivo, headerRow)
        Catch ex As Exception
            System.Windows.MessageBox.Show(ex.Message, "Error", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error)
        End Try

    End Sub

    Private Sub btnSeleccionarPendientes_Click_1(sender As Object, e As EventArgs) Handles btnSeleccionarPendientes.Click

    End Sub
End Class
