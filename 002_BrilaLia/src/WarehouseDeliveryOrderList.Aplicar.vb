Imports Telerik.WinControls

Partial Class WarehouseDeliveryOrderList

    ''' <summary>
    ''' "Aplicar": runs the chosen action on every ticked line, as the sibling list screens do
    ''' (status changes, label download, marketplace status refresh), then searches again.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs)
        ' Only an explicit Yes goes on. No, or closing the box, ends the handler before anything
        ' is read or changed.
        If RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo en MERCHANT, desea continuar?", "Aviso", MessageBoxButtons.YesNo, RadMessageIcon.Question) <> DialogResult.Yes Then Exit Sub
        Dim action As String = CStr(ActionMerchantCB.SelectedValue)
        If action = "-------" OrElse String.IsNullOrEmpty(action) Then
            MsgBox("Seleccione una accion valida", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        ' Created and logged in on the first Mercado Libre row only, then reused for every later
        ' such row in the run.
        Dim meli As MerchantBLLWPF.Modelos.mdlMercadoLibre = Nothing
        ' Cleared first so the log shows only this run's entries.
        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Clear()
        Try
            For Each row As DataGridViewRow In DataGridView1.Rows
                ' An unset chk cell (Nothing) is read as False, so rows never ticked are skipped.
                If Not CBool(If(row.Cells("chk").Value, False)) Then Continue For
                Dim sale_order_id As Integer = row.Cells("sale_order_id").Value
                Dim sale_order_detail_id As Integer = row.Cells("sale_order_detail_id").Value
                Select Case action
                    Case "Surtido"
                        ' Surtido posts the stock change for the row's product and quantity first,
                        ' then sets the line to status 2. If the stock call throws, the status is
                        ' not changed and the Catch ends the run.
                        ModelStock._ProductStockUpdate(row.Cells("product_id").Value, row.Cells("quantity").Value, 3, sale_order_id, sale_order_detail_id, 1, 18)
                        ModelSales._updSaleOrderStatus(sale_order_id, sale_order_detail_id, 2)
                    Case "Pendiente" : ModelSales._updSaleOrderStatus(sale_order_id, sale_order_detail_id, 1)
                    Case "Cancelar" : ModelSales._updSaleOrderStatus(sale_order_id, sale_order_detail_id, 5)
                    Case "Enviado" : ModelSales._updSaleOrderStatus(sale_order_id, sale_order_detail_id, 11)
                    Case "Entregado" : ModelSales._updSaleOrderStatus(sale_order_id, sale_order_detail_id, 12)
                    Case "DescargarGuia"
                        Dim carrier As String = If(IsDBNull(row.Cells("carrier_name").Value), "", row.Cells("carrier_name").Value)
                        ' The label comes from ContMultiguia, given the order's multi-label count,
                        ' for every customer on this screen.
                        Dim labelData As String = ContMultiguia(ModelWarehouse._isMultiguia(sale_order_id, 1), sale_order_id, carrier)
                        If labelData = "0" OrElse String.IsNullOrEmpty(labelData) Then
                            WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(New String() {sale_order_id, "ERROR", "El pedido no tiene guia"})
                        Else
                            Dim folder As String = "C:\MerchantExportCOL\guias"
                            If Not IO.Directory.Exists(folder) Then IO.Directory.CreateDirectory(folder)
                            ' The file is named after the order, so several ticked lines of one
                            ' order rewrite the same PDF.
                            IO.File.WriteAllBytes(folder & "\" & sale_order_id & ".pdf", Convert.FromBase64String(labelData))
                        End If
                    Case "ActualizaEstatusMkp"
                        ' Only Mercado Libre accounts (customers 27, 86, 87) have a status to refresh here.
                        If {27, 86, 87}.Contains(CInt(row.Cells("customer_id").Value)) Then
                            If meli Is Nothing Then
                                meli = New MerchantBLLWPF.Modelos.mdlMercadoLibre
                                meli.Login()
                            End If
                            ' ActualizaEstatus gets the shared, logged-in instance and the row's
                            ' reference order number.
                            ActualizaEstatus(meli, row.Cells("reference_order_number").Value)
                        End If
                    ' The action is the same for every row, so an action not handled here ends the
                    ' handler on the first ticked row, before any row is changed, with no success
                    ' message and no new search.
                    Case Else
                        MsgBox("La accion " & action & " no se aplica desde esta pantalla", MsgBoxStyle.Information, "Aviso")
                        Exit Sub
                End Select
            Next
        Catch ex As Exception
            RadMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
            Exit Sub
        End Try
        MsgBox("El proceso termino con exito", MsgBoxStyle.Information, "Aviso")
        ' The log window opens only when this run added an entry, which here happens only for
        ' orders with no label.
        If WarehouseDeliveryOrderListLog.DataGridView1.Rows.Count > 0 Then WarehouseDeliveryOrderListLog.Show()
        ' Searches again so the grid shows the new statuses.
        _SearchWarehouseDeliveryOrderList()
    End Sub
End Class
