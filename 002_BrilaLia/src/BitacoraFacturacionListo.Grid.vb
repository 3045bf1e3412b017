' Handles the order grid on this form. The two links tick or clear the "chk" cell of every row.
' The export button writes a semicolon-separated text file of the visible columns for each row
' whose first cell is true. Cell formatting colours order and product cells by mediation status
' and kit flag. Double-clicking the third column copies the current row into the shared
' SaleOrderDetailForm and shows it as a modal dialog.
Imports ClosedXML.Excel
Imports MerchantBLL
Imports System.IO
Imports MerchantBLL.Functions

Partial Public Class BitacoraFacturacionListo
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Walks every row by index and sets the checkbox value directly, so the export below sees the
    ''' new state without a click on each row.
    ''' </summary>
    Private Sub LinkSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        For I As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(I).Cells("chk").Value = True
        Next
    End Sub

    Private Sub LinkUnselectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        For I As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(I).Cells("chk").Value = False
        Next
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim dtAct As Date = Date.Now
        ' The folder is fixed and created when it is missing, so a first export on a new machine
        ' does not fail on a missing path.
        Dim ruta As String = "C:\MerchantExportCOL"
        If Not Directory.Exists(ruta) Then Directory.CreateDirectory(ruta)

        ' File.CreateText replaces any file of the same name. The name carries the full date and
        ' time to the second, so 5 March 2024 at 14:07:09 gives
        ' "cs_bitacora_ventas_20240305_140709.txt", and only a second export in the same second
        ' overwrites the first.
        Dim sw As StreamWriter = File.CreateText(ruta & "\" & "cs_bitacora_ventas_" & dtAct.ToString("yyyyMMdd_HHmmss") & ".txt")

        Dim sDelimitador As String = ";"
        Dim sTexto As String

        ' Holds the highest column index, not the number of visible columns. A delimiter follows
        ' each visible column except the one at this index, so with columns a, b and a hidden c a
        ' line reads "a;b;".
        Dim lFinColumna As Integer = DataGridView1.Columns.Count - 1
        Dim sLinea As String
        sLinea = ""

        ' The flag is always True, so the header line of visible column names is always written.
        Dim Column1 As Boolean = True
        If Column1 = True Then
            For j As Integer = 0 To lFinColumna
                If DataGridView1.Columns(j).Visible Then
                    sLinea += Replace(DataGridView1.Columns(j).Name, sDelimitador, "") & IIf(j < lFinColumna, sDelimitador, "")
                End If
            Next
            sw.WriteLine(sLinea)
        End If

        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            ' A row is exported only when its first cell converts to True. A null or False first
            ' cell skips it.
            If DataGridView1.Rows(i).Cells(0).Value Then
                sLinea = ""
                For j As Integer = 0 To lFinColumna
                    If DataGridView1.Columns(j).Visible Then
                        ' Null and DBNull cells become "NA", so every exported row keeps one field
                        ' per visible column.
                        If IsDBNull(DataGridView1.Rows(i).Cells(j).Value) Or IsNothing(DataGridView1.Rows(i).Cells(j).Value) Then
                            sLinea += Replace("NA", sDelimitador, "") & IIf(j < lFinColumna, sDelimitador, "")

                        Else
                            sTexto = DataGridView1.Rows(i).Cells(j).Value.ToString()

                            ' Carriage returns and line feeds are removed so one grid row stays
                            ' one line of text. Semicolons are removed below so a value cannot
                            ' split into two fields.
                            sTexto = sTexto.Replace(vbCr, "")
                            sTexto = sTexto.Replace(vbLf, "")

                            sLinea += Replace(sTexto, sDelimitador, "") & IIf(j < lFinColumna, sDelimitador, "")
                        End If
                    End If
                Next
                sw.WriteLine(sLinea)

            End If
        Next

        ' Closing flushes the writer before the message box and before the folder is passed to
        ' Process.Start.
        sw.Close()
        MsgBox("Se exporto correctamente")
        Process.Start("C:\MerchantExportCOL")
    End Sub

    ''' <summary>
    ''' Runs for every cell that is painted, so each colour is applied again on each repaint of the
    ''' row. Header cells (RowIndex -1) are skipped.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting
        If e.RowIndex >= 0 Then


            ' Columns.Item by name returns Nothing when the bound data has no such column, so a
            ' grid without mediation_status is left uncoloured.
            If DataGridView1.Columns.Item("mediation_status") Is Nothing Then

            Else
                ' Convert.ToString turns DBNull into an empty string, so a missing status matches
                ' no branch and leaves the cell's colour unchanged.
                Dim mediationStatus As String = Convert.ToString(DataGridView1.Rows(e.RowIndex).Cells("mediation_status").Value)
                If mediationStatus = "claim_opened" Or mediationStatus = "dispute_opened" Then
                    DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.IndianRed
                ElseIf mediationStatus = "claim_closed" Or mediationStatus = "dispute_closed" Then
                    DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.LightYellow
                ElseIf mediationStatus = "return_opened" Or mediationStatus = "return_closed" Then
                    DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.LightSkyBlue
                End If
            End If

            ' Kit colouring applies only when the grid has an is_kit column and the row's value is
            ' not DBNull.
            If DataGridView1.Columns.Item("is_kit") Is Nothing Then

            Else
                If IsDBNull(DataGridView1.Rows(e.RowIndex).Cells("is_kit").Value) Then

                Else
                    Dim is_kit As Integer = DataGridView1.Rows(e.RowIndex).Cells("is_kit").Value

                    If is_kit = 1 Then
                        DataGridView1.Rows(e.RowIndex).Cells("seller_sku").Style.BackColor = Color.Beige
                        DataGridView1.Rows(e.RowIndex).Cells("product_name").Style.BackColor = Color.Beige
                    Else
                        DataGridView1.Rows(e.RowIndex).Cells("seller_sku").Style.BackColor = Color.White
                        DataGridView1.Rows(e.RowIndex).Cells("product_name").Style.BackColor = Color.White
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only a double-click on the column at index 2 opens the detail form. Values are then read
    ''' from CurrentRow, not from e.RowIndex.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.ColumnIndex = 2 Then
            Dim saleOrderId As Integer = DataGridView1.CurrentRow.Cells("sale_order_id").Value

            SaleOrderDetailForm.SaleOrderDetailIdLBL.Text = DataGridView1.CurrentRow.Cells("sale_order_detail_id").Value
            SaleOrderDetailForm.CustomerIdLBL.Text = DataGridView1.CurrentRow.Cells("customer_id").Value
            SaleOrderDetailForm.ProductNameTxt.Text = DataGridView1.CurrentRow.Cells("product_name").Value
            SaleOrderDetailForm.SaleOrderStatusIdTxt.Text = DataGridView1.CurrentRow.Cells("sale_order_status_id").Value
            SaleOrderDetailForm.SaleOrderStatusNameTxt.Text = DataGridView1.CurrentRow.Cells("status_name").Value
            ' Payment becomes "NA" when either the recipient or the payment name is DBNull, even
            ' if the other is filled.
            If IsDBNull(DataGridView1.CurrentRow.Cells("shipping_recipient").Value) Or IsDBNull(DataGridView1.CurrentRow.Cells("payment_name").Value) Then
                SaleOrderDetailForm.PaymentNameTxt.Text = "NA"
            Else
                SaleOrderDetailForm.PaymentNameTxt.Text = DataGridView1.CurrentRow.Cells("payment_name").Value
            End If
            If IsDBNull(DataGridView1.CurrentRow.Cells("shipping_id_number").Value) Then
                ' A DBNull shipping id number, and below a DBNull cost, are shown as 0. Reference,
                ' carrier, tracking and shipping status are left empty instead.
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
            If IsDBNull(DataGridView1.CurrentRow.Cells("cost_tax_exc").Value) Then
                SaleOrderDetailForm.CostTaxExcTxt.Text = 0
            Else
                SaleOrderDetailForm.CostTaxExcTxt.Text = DataGridView1.CurrentRow.Cells("cost_tax_exc").Value
            End If
            SaleOrderDetailForm.CostTaxIncTxt.Text = "0"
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

            ' The kit tab "TabPage2" is removed and isKitLBL set to 0 when is_kit is DBNull or 0.
            ' Any other value keeps the tab and sets the label to 1.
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

            ' The items tab "TabPage3" stays only for more than one item. For example, count_items
            ' 3 keeps it and sets isCartLBL to 1, while 1 or DBNull removes it and sets 0.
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

            If IsDBNull(DataGridView1.CurrentRow.Cells("mediation_status").Value) Or IsNothing(DataGridView1.CurrentRow.Cells("mediation_status").Value) Then
                SaleOrderDetailForm.MediationStatusTxt.Text = "0"
            Else
                SaleOrderDetailForm.MediationStatusTxt.Text = DataGridView1.CurrentRow.Cells("mediation_status").Value
            End If

            ' The sale order id, read at the start, is written last, just before ShowDialog.
            ' ShowDialog blocks this handler until the detail form is closed.
            SaleOrderDetailForm.SaleOrderIdTxt.Text = saleOrderId
            SaleOrderDetailForm.ShowDialog()
        End If
    End Sub
End Class
