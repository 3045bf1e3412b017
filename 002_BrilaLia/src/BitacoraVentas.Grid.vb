' Handles the sales log grid: checking or unchecking every row, exporting checked rows to a
' semicolon-separated text file, opening a detail dialog chosen by the double-clicked column,
' colouring cells as rows are formatted, summing the tax-inclusive totals, and refreshing the
' carrier shipping status of checked rows in bulk. DataGridView1 is the shared state: the "chk"
' column selects rows for the bulk update, and the export filters on the first cell of each row.
' Dialogs are used through their default instances, so their fields are set before ShowDialog is
' called. After a bulk update the grid is reloaded with _SearchWarehouseDeliveryOrderList.
Imports MySqlConnector
Imports MerchantBLLWPF
Imports Telerik.WinControls
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports Newtonsoft.Json.Linq
Imports ClosedXML.Excel
Imports RestSharp
Imports System.Xml
Imports MerchantBLLWinForm


Partial Public Class BitacoraVentas
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Sets "chk" on every row, so a later bulk status update acts on all rows.
    ''' </summary>
    Private Sub LinkSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        For index As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(index).Cells("chk").Value = True
        Next
    End Sub

    Private Sub LinkUnselectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        For index As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(index).Cells("chk").Value = False
        Next
    End Sub

    ''' <summary>
    ''' Writes the visible columns of the selected rows to a timestamped text file in a fixed
    ''' folder, then opens that folder.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim myDate As Date = Date.Now()
        Dim _RowQty As Integer
        Dim path As String = "C:\MerchantExportCOL"
        Dim value As Integer
        Dim myData As String
        Dim separator As String

        ' Creates the folder on first use, so the StreamWriter below does not fail on a missing
        ' path.
        If Not Directory.Exists(path) Then
            Directory.CreateDirectory(path)
        End If

        ' The name holds the padded year, month, day, hour, minute and second. For example, 12
        ' January 2024 at 09:05:00 gives "bitacora_ventas_20240112090500.txt". This StreamWriter
        ' constructor overwrites an existing file.
        Dim objWriter As New System.IO.StreamWriter(path + "\bitacora_ventas_" & myDate.ToString("yyyyMMddHHmmss") & ".txt")

        separator = ";"

        ' This is the index of the last column, not a row count. It only decides whether a
        ' separator follows a field, so a value at the last index gets none. For example, with
        ' visible columns a, b, c the header is "a;b;c". If the last column is hidden, each line
        ' ends with a separator.
        _RowQty = DataGridView1.Columns.Count - 1
        myData = ""
        ' This is always True, so the header line is always written.
        Dim withHeaders As Boolean = True
        If withHeaders Then
            For value = 0 To _RowQty
                If DataGridView1.Columns(value).Visible = True Then
                    ' Separators are stripped from column names so a name cannot split into two
                    ' fields.
                    myData += Replace(DataGridView1.Columns(value).Name, separator, "") & IIf(value < _RowQty, separator, "")
                End If
            Next
            objWriter.WriteLine(myData)
        End If

        For row = 0 To DataGridView1.Rows.Count - 1
            ' Only rows whose first cell converts to True are written. A Nothing value counts as
            ' False, so that row is skipped.
            If DataGridView1.Rows(row).Cells(0).Value Then
                myData = ""
                For value = 0 To _RowQty
                    If DataGridView1.Columns(value).Visible = True Then
                        ' Null and DBNull cells are written as NA, so every visible column keeps
                        ' its place in the line.
                        If IsDBNull(DataGridView1.Rows(row).Cells(value).Value) Or IsNothing(DataGridView1.Rows(row).Cells(value).Value) Then
                            myData += Replace("NA", separator, "") & IIf(value < _RowQty, separator, "")
                        Else
                            Dim result = DataGridView1.Rows(row).Cells(value).Value.ToString
                            ' Carriage returns, line feeds and separators are removed so each
                            ' record stays on one line with a fixed field count. For example,
                            ' "a;b" followed by a line break and "c" is written as "abc".
                            result = result.Replace(vbCr, "")
                            result = result.Replace(vbLf, "")
                            myData += Replace(result, separator, "") & IIf(value < _RowQty, separator, "")
                        End If
                    End If
                Next
                objWriter.WriteLine(myData)
            End If
        Next
        ' The writer is closed before the message and the folder are shown, so the file is
        ' complete when the user opens it.
        objWriter.Close()
        MsgBox("Se exporto correctamente")
        Process.Start("C:\MerchantExportCOL")
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        'Selecciono una fila
        Dim _SaleOrderId As Integer
        ' Routing is by column position: 2 opens the order detail, 11 the purchase order print
        ' page, 10 stock locations, 6 the product form, 46 invoices and 47 notes. Reordering or
        ' inserting grid columns changes which action a cell triggers.
        If e.ColumnIndex = 2 Then
            _SaleOrderId = DataGridView1.CurrentRow.Cells("sale_order_id").Value
            ' Only the cells tested with IsDBNull below get fallbacks. The other cells are
            ' assigned straight to Text and must hold a value convertible to text.
            SaleOrderDetailForm.SaleOrderDetailIdLBL.Text = DataGridView1.CurrentRow.Cells("sale_order_detail_id").Value
            SaleOrderDetailForm.CustomerIdLBL.Text = DataGridView1.CurrentRow.Cells("customer_id").Value
            SaleOrderDetailForm.ProductNameTxt.Text = DataGridView1.CurrentRow.Cells("product_name").Value
            SaleOrderDetailForm.SaleOrderStatusIdTxt.Text = DataGridView1.CurrentRow.Cells("sale_order_status_id").Value
            SaleOrderDetailForm.SaleOrderStatusNameTxt.Text = DataGridView1.CurrentRow.Cells("status_name").Value
            If IsDBNull(DataGridView1.CurrentRow.Cells("payment_name").Value) Then
                SaleOrderDetailForm.PaymentNameTxt.Text = "NA"
            Else
                SaleOrderDetailForm.PaymentNameTxt.Text = DataGridView1.CurrentRow.Cells("payment_name").Value
            End If


            ' A missing shipping id shows as 0, unlike the payment name, which falls back to "NA".
            If IsDBNull(DataGridView1.CurrentRow.Cells("shipping_id_number").Value) Then
                ' The Integer 0 is converted implicitly to the text "0".
                SaleOrderDetailForm.ShippingIdNumberTxt.Text = 0
            Else
                SaleOrderDetailForm.ShippingIdNumberTxt.Text = DataGridView1.CurrentRow.Cells("shipping_id_number").Value
            End If

            SaleOrderDetailForm.SODateAddTxt.Text = DataGridView1.CurrentRow.Cells("date_add").Value.ToString()
            SaleOrderDetailForm.ProductIdTXT.Text = DataGridView1.CurrentRow.Cells("product_id").Value
            SaleOrderDetailForm.SellerSkuTxt.Text = DataGridView1.CurrentRow.Cells("seller_sku").Value
            SaleOrderDetailForm.SupplierNameTxt.Text = DataGridView1.CurrentRow.Cells("supplier_name").Value
            SaleOrderDetailForm.QuantityTxt.Text = DataGridView1.CurrentRow.Cells("quantity").Value
            SaleOrderDetailForm.SupplierIdTxt.Text = DataGridView1.CurrentRow.Cells("supplier_id").Value


            If IsDBNull(DataGridView1.CurrentRow.Cells("product_avg_cost").Value) Then
                SaleOrderDetailForm.ProductAvgCostTxt.Text = "0"
            Else
                SaleOrderDetailForm.ProductAvgCostTxt.Text = DataGridView1.CurrentRow.Cells("product_avg_cost").Value
            End If

            If IsDBNull(DataGridView1.CurrentRow.Cells("reference_order_number").Value) Then
                SaleOrderDetailForm.ReferenceOrderTxt.Text = ""
            Else
                SaleOrderDetailForm.ReferenceOrderTxt.Text = DataGridView1.CurrentRow.Cells("reference_order_number").Value
            End If
            SaleOrderDetailForm.ChannelTxt.Text = DataGridView1.CurrentRow.Cells("customer_name").Value

            If IsDBNull(DataGridView1.CurrentRow.Cells("carrier_name").Value) Then
                SaleOrderDetailForm.CarrierTxt.Text = ""
            Else
                SaleOrderDetailForm.CarrierTxt.Text = DataGridView1.CurrentRow.Cells("carrier_name").Value
            End If

            If IsDBNull(DataGridView1.CurrentRow.Cells("tracking_number").Value) Then
                SaleOrderDetailForm.TrackingNumberTxt.Text = ""
            Else
                SaleOrderDetailForm.TrackingNumberTxt.Text = DataGridView1.CurrentRow.Cells("tracking_number").Value
            End If

            If IsDBNull(DataGridView1.CurrentRow.Cells("ml_shipping_status").Value) Then
                SaleOrderDetailForm.ShippingStatus.Text = ""
            Else
                SaleOrderDetailForm.ShippingStatus.Text = DataGridView1.CurrentRow.Cells("ml_shipping_status").Value
            End If

            ' The kit tab is kept only when is_kit is a nonzero value. DBNull or 0 removes it by
            ' key and stores 0 in isKitLBL.
            If IsDBNull(DataGridView1.CurrentRow.Cells("is_kit").Value) Then
                SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage2")
                SaleOrderDetailForm.isKitLBL.Text = 0
            Else
                If DataGridView1.CurrentRow.Cells("is_kit").Value = 0 Then
                    SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage2")
                    SaleOrderDetailForm.isKitLBL.Text = 0
                Else
                    SaleOrderDetailForm.isKitLBL.Text = 1
                End If
            End If

            ' The cart tab is kept only when count_items is above 1. For example, a count of 1 or
            ' DBNull removes it and sets isCartLBL to 0, while 3 keeps it and sets 1.
            If IsDBNull(DataGridView1.CurrentRow.Cells("count_items").Value) Then
                SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage3")
                SaleOrderDetailForm.isCartLBL.Text = 0
            Else
                If DataGridView1.CurrentRow.Cells("count_items").Value <= 1 Then
                    SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage3")
                    SaleOrderDetailForm.isCartLBL.Text = 0
                Else
                    SaleOrderDetailForm.isCartLBL.Text = 1
                End If
            End If



            ' The order id is set last, after all the other fields, just before the modal dialog
            ' opens.
            SaleOrderDetailForm.SaleOrderIdTxt.Text = _SaleOrderId
            SaleOrderDetailForm.ShowDialog()
        ElseIf e.ColumnIndex = 11 Then

            ' A row with no purchase order does nothing on double-click.
            If IsDBNull(DataGridView1.CurrentRow.Cells("purchase_order_id").Value) Then

            Else
                Dim _purchaseOrderID As Integer = DataGridView1.CurrentRow.Cells("purchase_order_id").Value
                ' Opens the print page in the default browser, with the purchase order id as the
                ' query value.
                Process.Start("https://www.merchant-portal.example/_dashboard/go/print_purchase_order.html?poid=" & _purchaseOrderID)
            End If

        ElseIf e.ColumnIndex = 10 Then
            Dim _ProductID As String = DataGridView1.CurrentRow.Cells("product_id").Value
            ' The product id is handed to the stock-location dialog through its field before it is
            ' shown.
            WarehouseInventoryListStockLocation.product_id = _ProductID
            WarehouseInventoryListStockLocation.ShowDialog()
        ElseIf e.ColumnIndex = 6 Then
            Dim _ProductID As String = DataGridView1.CurrentRow.Cells("product_id").Value
            With ProductFormfrm
                .TXTProductID.Text = _ProductID
                .ShowDialog()
            End With
        ElseIf e.ColumnIndex = 46 Then
            ' Columns 46 and 47 differ only in the Tipo value passed, which selects invoices or
            ' notes in the same list dialog.
            Dim Tipo As BitacoraVentas_ListaFacturas.Tipo = BitacoraVentas_ListaFacturas.Tipo.Factura
            Dim _sale_order_id As String = DataGridView1.CurrentRow.Cells("sale_order_id").Value
            Dim _CustomerID As String = DataGridView1.CurrentRow.Cells("customer_id").Value
            BitacoraVentas_ListaFacturas.sale_order_id = _sale_order_id
            BitacoraVentas_ListaFacturas.customer_id = _CustomerID
            BitacoraVentas_ListaFacturas._Tipo = Tipo
            BitacoraVentas_ListaFacturas.ShowDialog()
        ElseIf e.ColumnIndex = 47 Then
            Dim Tipo As BitacoraVentas_ListaFacturas.Tipo = BitacoraVentas_ListaFacturas.Tipo.Notas
            Dim _sale_order_id As String = DataGridView1.CurrentRow.Cells("sale_order_id").Value
            Dim _CustomerID As String = DataGridView1.CurrentRow.Cells("customer_id").Value
            BitacoraVentas_ListaFacturas.sale_order_id = _sale_order_id
            BitacoraVentas_ListaFacturas.customer_id = _CustomerID
            BitacoraVentas_ListaFacturas._Tipo = Tipo
            BitacoraVentas_ListaFacturas.ShowDialog()

        End If

    End Sub

    ''' <summary>
    ''' Adds total_price_tax_inc over every grid row, checked or not, counting DBNull as zero.
    ''' </summary>
    Private Sub _getTotals()

        Dim _sumTotal_price_tax_inc As Decimal

        For i As Integer = 0 To (DataGridView1.Rows.Count - 1)

            If IsDBNull(DataGridView1.Rows(i).Cells("total_price_tax_inc").Value) Then
                _sumTotal_price_tax_inc = _sumTotal_price_tax_inc + 0
            Else
                _sumTotal_price_tax_inc = _sumTotal_price_tax_inc + DataGridView1.Rows(i).Cells("total_price_tax_inc").Value
            End If

        Next

        ' For example, 1234.5 displays as "1,234.50" under comma grouping, and 5 displays as
        ' "05.00" because the pattern requires two integer digits.
        TXTTotalAmount.Text = _sumTotal_price_tax_inc.ToString("0,0.00")

    End Sub

    Private Sub DataGridView1_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting
        ' A negative row index is a header cell, which has no data row to read.
        If e.RowIndex < 0 Then
            Return
        End If

        Dim timing As String

        ' Each block first tests that its source column exists, so result sets without it skip
        ' that colouring. The coloured target columns, such as sale_order_id, DaysDiff and
        ' seller_sku, are assumed present.
        If DataGridView1.Columns("mediation_status") Is Nothing Then
        Else
            Dim _mediation_status As String = Convert.ToString(DataGridView1.Rows(e.RowIndex).Cells("mediation_status").Value)
            ' Claims and disputes that are open show red, closed ones show yellow, and returns
            ' show blue. Any other value, including a missing one, resets to white, because a
            ' style set on a cell stays until it is overwritten.
            If _mediation_status = "claim_opened" Or _mediation_status = "dispute_opened" Then
                DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.IndianRed
            ElseIf _mediation_status = "claim_closed" Or _mediation_status = "dispute_closed" Then
                DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.LightYellow
            ElseIf _mediation_status = "return_opened" Or _mediation_status = "return_closed" Then
                DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.LightSkyBlue
            Else
                DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.White
            End If
        End If

        If DataGridView1.Columns("timing") Is Nothing Then
        Else
            ' A DBNull timing leaves the DaysDiff colour as it was.
            If IsDBNull(DataGridView1.Rows(e.RowIndex).Cells("timing").Value) Then

            Else
                timing = DataGridView1.Rows(e.RowIndex).Cells("timing").Value

                ' Matches two literal labels. Every other text resets DaysDiff to white.
                If timing = "Vencida" Then

                    DataGridView1.Rows(e.RowIndex).Cells("DaysDiff").Style.BackColor = Color.Red

                ElseIf timing = "Por Vencer" Then

                    DataGridView1.Rows(e.RowIndex).Cells("DaysDiff").Style.BackColor = Color.Yellow

                Else

                    DataGridView1.Rows(e.RowIndex).Cells("DaysDiff").Style.BackColor = Color.White

                End If
            End If
        End If

        If DataGridView1.Columns("is_kit") Is Nothing Then
            ' This returns early when there is no is_kit column. Because this is the last block,
            ' nothing after it is skipped.
            Return
        Else
            If IsDBNull(DataGridView1.Rows(e.RowIndex).Cells("is_kit").Value) Then

            Else
                Dim isKit As Integer
                isKit = DataGridView1.Rows(e.RowIndex).Cells("is_kit").Value

                ' Only the value 1 is coloured here, while the detail dialog treats any nonzero
                ' is_kit as a kit. For example, a value of 2 stays white in this grid.
                If isKit = 1 Then
                    DataGridView1.Rows(e.RowIndex).Cells("seller_sku").Style.BackColor = Color.Beige
                    DataGridView1.Rows(e.RowIndex).Cells("product_name").Style.BackColor = Color.Beige
                Else
                    DataGridView1.Rows(e.RowIndex).Cells("seller_sku").Style.BackColor = Color.White
                    DataGridView1.Rows(e.RowIndex).Cells("product_name").Style.BackColor = Color.White
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs a bulk action on the checked rows after a Yes/No confirmation. Only "EstatusPaqueteria"
    ''' does any work, and the placeholder text only shows a warning.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim result As DialogResult = RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo en MERCHANT, desea continuar?", "Aviso", MessageBoxButtons.YesNo)

        If result = DialogResult.No Then
            Return
        End If

        Dim _sale_order_id As Integer
        ' The action is matched by the display text of the selected item, so renaming an item
        ' disables its branch.
        Dim action As String = ActionMerchantCB.SelectedItem.Text

        If action = "-------" Then
            MsgBox("Seleccione una accion valida", MsgBoxStyle.Information, "Aviso")
        ElseIf action = "EstatusPaqueteria" Then
            'ACTUALIZA EL ESTATUS DE PAQUETERIA

            Dim tracking_number As String
            Dim sql As String
            Dim strError As String = "0"
            Dim strMsg As String
            Dim strShipping As String
            Dim passag As String
            Dim _pickup_date As String
            Dim _scheduled_delivery As String
            Dim _customer_id As Integer
            Dim _purchase_order_id As Integer
            Dim _supplier_id As Integer
            Dim _shipping_estatus As String
            Dim _carrier_name As String
            Dim _reference_shipping_number As String
            Dim _carrier_shipping_status As String
            Dim _supplier_invoice_number As String
            Dim _supplier_invoiced_on As Date
            Dim _qty_received_suppliers As Integer
            Dim _alert_cancelation_btn As Integer
            ' One command is reused for every row. Parameters are cleared before each update so an
            ' earlier row's parameter does not carry over.
            Dim cmd As New MySqlCommand

            ' This is set once, before the loop. Each path that writes a status assigns it first,
            ' so no row's value is written to another row.
            _carrier_shipping_status = "NA"

            For RowSelect = 0 To DataGridView1.Rows.Count - 1
                If DataGridView1.Rows(RowSelect).Cells("chk").Value Then
                    _sale_order_id = DataGridView1.Rows(RowSelect).Cells("sale_order_id").Value
                    _carrier_name = DataGridView1.Rows(RowSelect).Cells("reference_order_number").Value
                    _customer_id = DataGridView1.Rows(RowSelect).Cells("customer_id").Value
                    ' A missing tracking number becomes "0" and is still sent to the carrier
                    ' helper.
                    If IsDBNull(DataGridView1.Rows(RowSelect).Cells("tracking_number").Value) Then
                        tracking_number = "0"
                    Else
                        tracking_number = DataGridView1.Rows(RowSelect).Cells("tracking_number").Value
                    End If
                    ' A missing carrier name becomes "0". It matches neither name test, so that
                    ' row goes to the last branch.
                    If IsDBNull(DataGridView1.Rows(RowSelect).Cells("carrier_name").Value) Then
                        passag = "0"
                    Else
                        passag = DataGridView1.Rows(RowSelect).Cells("carrier_name").Value
                    End If

                    ' The carrier is chosen by a case-sensitive substring test against three
                    ' spellings.
                    If InStr(1, passag, "Fedex") > 0 Or InStr(1, passag, "FedEx") > 0 Or InStr(1, passag, "FEDEX") > 0 Then
                        Dim _respuesta As String = ModelFedex._getFedexShippingStatus(tracking_number)
                        ' A reply that is not valid JSON throws here and ends the loop. Rows
                        ' processed earlier keep their updates.
                        Dim jsonResponse As JObject = JObject.Parse(_respuesta)
                        Dim deserializeJson_error As String = jsonResponse.SelectToken("error")
                        ' The status is written only when "error" is "0". Any other reply leaves
                        ' the row's stored status unchanged.
                        If deserializeJson_error = "0" Then
                            Dim deserializeJson_msg As String = jsonResponse.SelectToken("msg")
                            _carrier_shipping_status = deserializeJson_msg

                            ' The order id is concatenated as an integer, and the status goes in
                            ' as a parameter. If turns a Nothing status into an empty string.
                            sql = "UPDATE sale_order_header SET carrier_shipping_status = @carrier_shipping_status WHERE sale_order_id = " & _sale_order_id
                            cmd.CommandText = sql
                            cmd.Parameters.Clear()
                            cmd.Parameters.AddWithValue("@carrier_shipping_status", If(_carrier_shipping_status, ""))
                            ModelMain._InsertUpdateData(cmd)

                        Else
                            'No do nothing
                        End If

                    ElseIf InStr(1, passag, "Estafeta") Then
                        Dim _respuesta As String = ModelEstafeta._getEstafetaTracking(_sale_order_id, tracking_number)

                        ' A reply of "0" means no tracking data, so the stored status is reset to
                        ' NA.
                        If _respuesta = "0" Then
                            sql = "UPDATE sale_order_header SET carrier_shipping_status = 'NA' WHERE sale_order_id = " & _sale_order_id
                            cmd.CommandText = sql
                            cmd.Parameters.Clear()
                            ModelMain._InsertUpdateData(cmd)
                        Else
                            Dim _XmlDoc As XmlDocument = New XmlDocument
                            _XmlDoc.LoadXml(_respuesta)

                            Try
                                ' Takes the text of the first statusSPA element. If that element
                                ' is missing, Item(0) is Nothing and the exception falls back to
                                ' "Sin informacion".
                                _carrier_shipping_status = _XmlDoc.GetElementsByTagName("statusSPA").Item(0).InnerXml
                            Catch ex As Exception
                                _carrier_shipping_status = "Sin informacion"
                            End Try
                            sql = "UPDATE sale_order_header SET carrier_shipping_status = @carrier_shipping_status WHERE sale_order_id = " & _sale_order_id
                            cmd.CommandText = sql
                            cmd.Parameters.Clear()
                            cmd.Parameters.AddWithValue("@carrier_shipping_status", If(_carrier_shipping_status, ""))
                            ModelMain._InsertUpdateData(cmd)
                        End If
                    Else
                        ' Every other carrier, including a missing name, is queried with its
                        ' carrier name and tracking number.
                        Dim _respuesta As String = ModelSrEnvios._getSrEnviosShippingEstatus(passag, tracking_number)
                        Dim jsonResponse As JObject = JObject.Parse(_respuesta)
                        Dim deserializeJson_error As String = jsonResponse.SelectToken("error")
                        ' Only an error value of "1" skips the row. Any other value is treated as
                        ' success.
                        If deserializeJson_error = "1" Then
                            'Si da error no hago nada
                        Else
                            ' If data[0].status is absent, this is Nothing, and it is stored as an
                            ' empty string.
                            Dim deserializeJson_status As String = jsonResponse.SelectToken("data[0].status")
                            strShipping = deserializeJson_status

                            _carrier_shipping_status = strShipping

                            sql = "UPDATE sale_order_header SET carrier_shipping_status = @carrier_shipping_status WHERE sale_order_id = " & _sale_order_id
                            cmd.CommandText = sql
                            cmd.Parameters.Clear()
                            cmd.Parameters.AddWithValue("@carrier_shipping_status", If(_carrier_shipping_status, ""))
                            ModelMain._InsertUpdateData(cmd)
                        End If

                    End If
                End If
            Next
            ' The message appears even when some rows were skipped by carrier errors.
            MsgBox("El proceso termino con exito", MsgBoxStyle.Information, "Aviso")
            ' Reloads the grid so the updated carrier statuses become visible.
            Call _SearchWarehouseDeliveryOrderList()

        Else
        End If

    End Sub


End Class
