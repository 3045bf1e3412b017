' Drives the sales-log grid on this form: checking or unchecking every row, exporting the checked
' rows to a semicolon-separated text file, coloring cells by mediation status and kit flag, and
' opening detail dialogs on double click. The select links write the cell named "chk", while the
' export reads cell 0 of each row as the checked flag, so the two only agree while that column
' comes first. Double clicking column index 2 copies the current row into SaleOrderDetailForm's
' controls before showing it modally; indexes 46 and 47 set shared members of
' BitacoraVentas_ListaFacturas and open it for invoices or notes.
Partial Public Class BitacoraVentasCS
    Inherits Telerik.WinControls.UI.RadForm


#Region "2.15.0... Descarga pedidos de cliente seleccionado en el Dgv"

    'MANDAR MARCAR TODOS
    Private Sub LinkSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked

        ' Marks every grid row, hidden or not; Button5_Click later exports only rows whose first
        ' cell holds True.
        For f = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(f).Cells("chk").Value = True
        Next f
    End Sub

    ' MANDAR DESMARCAR TODOS
    Private Sub LinkUnselectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        ' Clears the flag on every row, so a following export writes the header line only.
        For f = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(f).Cells("chk").Value = False
        Next f
    End Sub

    ''DESCARGar pedidos de cliente seleccionado: me conecto a archivo y creo archoivo de texto
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        ' Time is read once so the whole file name comes from a single moment.
        Dim dtn = Date.Now

        ' Fixed export folder, created on first use; the same path is opened in the shell once the
        ' file is written.
        Dim miCarpeta3 = "C:\MerchantExportCOL"
        If Not System.IO.Directory.Exists(miCarpeta3) Then
            System.IO.Directory.CreateDirectory(miCarpeta3)
        End If

        ' The name joins month, day, hour and minute, each zero-padded. For example, 5 March at 09:07
        ' gives "cs_bitacora_ventas_03050907.txt". CreateText replaces an existing file of that name,
        ' so two exports in the same minute of the same day keep only the last.
        Dim hs As IO.StreamWriter = IO.File.CreateText(miCarpeta3 + "\cs_bitacora_ventas_" & dtn.ToString("MMddHHmm") & ".txt")

        ' The delimiter is stripped from headers and values rather than escaped, so "a;b" is
        ' written as "ab" and every line keeps the same number of fields.
        Dim DELIMITER As String = ";"
        Dim datos As String
        'Titulos----------------------------------
        Dim total As Integer
        ' Last column index, counting hidden columns as well.
        total = DataGridView1.Columns.Count - 1
        Dim TextLine As String = ""
        ' Always True, so the header line is always written.
        Dim Titulos As Boolean = True
        If Titulos Then
            For i As Integer = 0 To total
                If Not DataGridView1.Columns(i).Visible Then
                Else
                    ' The trailing delimiter depends on the index against the last column, not the
                    ' last visible one. Example: A and B visible, C hidden gives total 2, so A
                    ' adds "A;", B adds "B;", C is skipped and the line is "A;B;".
                    TextLine += Replace(DataGridView1.Columns(i).Name, DELIMITER, "") & IIf(i < total, DELIMITER, "")
                End If
            Next
            hs.WriteLine(TextLine)
        End If
        'Filas------------------------------------
        For z = 0 To DataGridView1.Rows.Count - 1

            ' An unset checkbox cell holds Nothing, which CType turns into False, so rows never
            ' checked are skipped.
            If CType(DataGridView1.Rows(z).Cells(0).Value, Boolean) Then
                TextLine = ""
                For j As Integer = 0 To total
                    If Not DataGridView1.Columns(j).Visible Then
                    Else
                        'Limpiar los valores
                        If IsDBNull(DataGridView1.Rows(z).Cells(j).Value) Or IsNothing(DataGridView1.Rows(z).Cells(j).Value) Then
                            ' Empty cells are written as "NA" so the field is not blank.
                            TextLine += Replace("NA", DELIMITER, "") & IIf(j < total, DELIMITER, "")
                        Else
                            datos = DataGridView1.Rows(z).Cells(j).Value.ToString()
                            ' Carriage returns and line feeds are removed so each grid row stays
                            ' one line in the file; "a" CR LF "b" becomes "ab".
                            datos = datos.Replace(vbCr, "")
                            datos = datos.Replace(vbLf, "")
                            TextLine += Replace(datos, DELIMITER, "") & IIf(j < total, DELIMITER, "")
                        End If
                    End If
                Next
                hs.WriteLine(TextLine)
            End If

        Next

        ' Closing flushes the writer, so the file is complete before the message and folder window
        ' appear.
        hs.Close()

        MsgBox("Se exporto correctamente")

        ' Starting a folder path opens it in the shell's file browser.
        Process.Start("C:\MerchantExportCOL")

    End Sub

#End Region

#Region "Pintar celdas segun estatus"
    ''' <summary>
    ''' Runs for each cell as it is painted and sets colors on other cells of the same row; header
    ''' cells have row index -1 and are skipped below.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting


        If e.RowIndex >= 0 Then
            'Pintar celdas con estatus
            If DataGridView1.Columns("mediation_status") Is Nothing Then

            Else
                ' Convert.ToString turns Nothing or DBNull into an empty string, which matches
                ' none of the statuses below. For any unmatched status the sale_order_id color is
                ' left as it was, since there is no reset branch.
                Dim status As String = Convert.ToString(DataGridView1.Rows(e.RowIndex).Cells("mediation_status").Value)

                If status = "claim_opened" Or status = "dispute_opened" Then
                    DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.IndianRed

                ElseIf status = "claim_closed" Or status = "dispute_closed" Then
                    DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.LightYellow

                ElseIf status = "return_opened" Or status = "return_closed" Then
                    DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.LightSkyBlue
                End If
            End If

            'Pintar kits
            If DataGridView1.Columns("is_kit") Is Nothing Then

            Else
                ' A DBNull kit flag leaves both cells' colors untouched.
                If IsDBNull(DataGridView1.Rows(e.RowIndex).Cells("is_kit").Value) Then
                Else
                    ' Kit value 1 paints SKU and product name beige; any other number resets them
                    ' to white, unlike the status coloring above.
                    Dim iskit As Integer = DataGridView1.Rows(e.RowIndex).Cells("is_kit").Value

                    If iskit = 1 Then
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

#End Region

#Region "Ver detalle de Pedido"


    ''' <summary>
    ''' Column indexes 2, 46 and 47 are positional, so reordering grid columns changes which column
    ''' opens which dialog. Values are read from CurrentRow, not from e.RowIndex.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick

        'PEDIDO-DETALLE
        If e.ColumnIndex = 2 Then

            'SE ABRE EN UN FORMULARIO DIFERENTE
            Dim sale_order_id As Integer
            ' Kept aside and written to SaleOrderIdTxt last, just before the dialog opens.
            sale_order_id = DataGridView1.CurrentRow.Cells("sale_order_id").Value
            ' Fields are copied straight into the shared SaleOrderDetailForm instance's controls.
            ' Nullable fields checked with IsDBNull get fallbacks: "NA" for payment, 0 for numbers
            ' and "" for text.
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

            If IsDBNull(DataGridView1.CurrentRow.Cells("shipping_id_number").Value) Then
                SaleOrderDetailForm.ShippingIdNumberTxt.Text = 0
            Else
                SaleOrderDetailForm.ShippingIdNumberTxt.Text = DataGridView1.CurrentRow.Cells("shipping_id_number").Value
            End If

            SaleOrderDetailForm.SODateAddTxt.Text = DataGridView1.CurrentRow.Cells("date_add").Value.ToString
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


            ' Always shown as "0", whatever the row holds.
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

            ' The kit tab (TabPage2) is removed when is_kit is DBNull or 0, and isKitLBL records 0
            ' or 1 for the detail form.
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
            ' The cart tab (TabPage3) stays only when count_items is above 1. Example: a count of
            ' 1 removes it and sets isCartLBL to 0, a count of 3 keeps it and sets 1.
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

            ' Missing mediation status is shown as "0" here, while the grid coloring treats it as
            ' an empty string.
            If IsDBNull(DataGridView1.CurrentRow.Cells("mediation_status").Value) Or IsNothing(DataGridView1.CurrentRow.Cells("mediation_status").Value) Then
                SaleOrderDetailForm.MediationStatusTxt.Text = "0"
            Else
                SaleOrderDetailForm.MediationStatusTxt.Text = DataGridView1.CurrentRow.Cells("mediation_status").Value
            End If

            SaleOrderDetailForm.SaleOrderIdTxt.Text = sale_order_id
            ' Modal: this handler waits until the detail form is closed.
            SaleOrderDetailForm.ShowDialog()

            'FACTURAS
        ElseIf e.ColumnIndex = 46 Then

            ' Both ids are converted to String and written to BitacoraVentas_ListaFacturas members
            ' before ShowDialog, so the dialog has them when it opens.
            Dim ventas_id, customer_id As String
            Dim ventas_tipo As BitacoraVentas_ListaFacturas.Tipo = BitacoraVentas_ListaFacturas.Tipo.Factura

            ventas_id = DataGridView1.CurrentRow.Cells("sale_order_id").Value
            customer_id = DataGridView1.CurrentRow.Cells("customer_id").Value

            BitacoraVentas_ListaFacturas.sale_order_id = ventas_id
            BitacoraVentas_ListaFacturas.customer_id = customer_id
            BitacoraVentas_ListaFacturas._Tipo = ventas_tipo

            BitacoraVentas_ListaFacturas.ShowDialog()

            'NOTAS
        ElseIf e.ColumnIndex = 47 Then

            ' Same steps as the invoices branch; only the Tipo value differs.
            Dim ventas_id, customer_id As String
            Dim ventas_tipo As BitacoraVentas_ListaFacturas.Tipo = BitacoraVentas_ListaFacturas.Tipo.Notas

            ventas_id = DataGridView1.CurrentRow.Cells("sale_order_id").Value
            customer_id = DataGridView1.CurrentRow.Cells("customer_id").Value

            BitacoraVentas_ListaFacturas.sale_order_id = ventas_id
            BitacoraVentas_ListaFacturas.customer_id = customer_id
            BitacoraVentas_ListaFacturas._Tipo = ventas_tipo


            BitacoraVentas_ListaFacturas.ShowDialog()

        End If


    End Sub

#End Region


End Class
