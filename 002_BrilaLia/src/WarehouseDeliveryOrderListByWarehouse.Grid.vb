' Drives the delivery-order grid DataGridView1 on this Telerik form: it colors cells, opens detail
' forms on double-click, checks or unchecks every row, and exports the checked rows to a
' semicolon-delimited text file. Every handler reads cells by column name, so the grid must carry
' the column names used below. The chk column set by the link handlers is the selection that the
' export is expected to read through column 0. Two parsing helpers return a channel number as an
' Integer, one from an order id and one from label text, with 0 on any failure. A tracking helper
' picks merged or single labels by item count and logs merge failures to a separate log form.
Imports Newtonsoft.Json
Imports System.IO
Imports Telerik.WinControls.UI
Imports RestSharp
Imports System.Drawing.Printing
Imports System.Drawing

Partial Public Class WarehouseDeliveryOrderListByWarehouse
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Sets row-level colors: a red, yellow or blue background on sale_order_id by mediation stage,
    ''' violet quantity for package-flagged rows, beige SKU and name for kits, orange-red item count
    ''' for multi-item orders on three customer ids, and red order-id text for warranty rows.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting
        If e.RowIndex >= 0 Then
            ' The work runs only while column 1 is being formatted, yet it styles other cells of
            ' the same row, so each row is restyled once per pass instead of once per cell;
            ' flag_package_quantity, customer_id, count_items, warranty_tracking_number, quantity
            ' and sale_order_id must exist because only mediation_status and is_kit are checked
            ' for presence.
            If e.ColumnIndex = 1 Then
                If DataGridView1.Columns("mediation_status") Is Nothing Then
                Else
                    ' Convert.ToString turns a DBNull cell into an empty string, so a row with no
                    ' mediation status falls through to the White branch and never throws.
                    Dim mediation_status As String = Convert.ToString(DataGridView1.Rows(e.RowIndex).Cells("mediation_status").Value)

                    ' Open claims and disputes are red, closed ones yellow, and returns blue
                    ' whether open or closed; any other value resets to white so reused row styles
                    ' don't keep an old color.
                    If mediation_status = "claim_opened" Or mediation_status = "dispute_opened" Then
                        DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.IndianRed
                    ElseIf mediation_status = "claim_closed" Or mediation_status = "dispute_closed" Then
                        DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.LightYellow
                    ElseIf mediation_status = "return_opened" Or mediation_status = "return_closed" Then
                        DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.LightSkyBlue
                    Else
                        DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.White
                    End If
                End If


                ' Only the value "1" marks the quantity cell; DBNull and any other value reset it
                ' to white.
                If IsDBNull(DataGridView1.Rows(e.RowIndex).Cells("flag_package_quantity").Value) Then
                    DataGridView1.Rows(e.RowIndex).Cells("quantity").Style.BackColor = Color.White
                Else
                    If DataGridView1.Rows(e.RowIndex).Cells("flag_package_quantity").Value = "1" Then
                        DataGridView1.Rows(e.RowIndex).Cells("quantity").Style.BackColor = Color.BlueViolet
                    Else
                        DataGridView1.Rows(e.RowIndex).Cells("quantity").Style.BackColor = Color.White
                    End If
                End If


                If DataGridView1.Columns("is_kit") Is Nothing Then

                Else
                    ' On DBNull nothing is assigned, so the SKU and name cells keep whatever style
                    ' they already had.
                    If (IsDBNull(DataGridView1.Rows(e.RowIndex).Cells("is_kit").Value)) Then
                        'nothiing
                    Else
                        Dim is_kit_value As Integer = DataGridView1.Rows(e.RowIndex).Cells("is_kit").Value
                        If is_kit_value = 1 Then
                            DataGridView1.Rows(e.RowIndex).Cells("seller_sku").Style.BackColor = Color.Beige
                            DataGridView1.Rows(e.RowIndex).Cells("product_name").Style.BackColor = Color.Beige

                        Else
                            DataGridView1.Rows(e.RowIndex).Cells("seller_sku").Style.BackColor = Color.White
                            DataGridView1.Rows(e.RowIndex).Cells("product_name").Style.BackColor = Color.White

                        End If

                    End If

                End If
                'pintar contador de ordenes si es mas de 1 (solo canales especificos)
                If (DataGridView1.Rows(e.RowIndex).Cells("customer_id").Value = "27" Or DataGridView1.Rows(e.RowIndex).Cells("customer_id").Value = "87" Or DataGridView1.Rows(e.RowIndex).Cells("customer_id").Value = "86") Then
                    ' AndAlso stops before the > 1 comparison when the cell is DBNull, so a
                    ' missing count paints white and does not fail; a count of exactly 1 also
                    ' stays white.
                    If Not IsDBNull(DataGridView1.Rows(e.RowIndex).Cells("count_items").Value) AndAlso DataGridView1.Rows(e.RowIndex).Cells("count_items").Value > 1 Then
                        DataGridView1.Rows(e.RowIndex).Cells("count_items").Style.BackColor = Color.OrangeRed
                    Else
                        DataGridView1.Rows(e.RowIndex).Cells("count_items").Style.BackColor = Color.White
                    End If

                Else
                    DataGridView1.Rows(e.RowIndex).Cells("count_items").Style.BackColor = Color.White

                End If

                'ponemos en rojo las ordenes que son garantia
                If IsDBNull(DataGridView1.Rows(e.RowIndex).Cells("warranty_tracking_number").Value) Then
                    ' Warranty is shown through the text color, not the background, so it combines
                    ' with the mediation background set above on the same cell.
                    DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.ForeColor = Color.Black
                Else
                    DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.ForeColor = Color.Red
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the text after the first "A-" in the trimmed order id as an Integer; for
    ''' "12345A-27", pos0 is 5, lon0 is 9 - 7 = 2, and Substring(7, 2) gives "27", returned as 27.
    ''' </summary>
    Public Function ObtienePosicionCanal(OrdenCanal) As Integer

        Dim canal As String = 0
        Dim CanalNumero As Integer
        Try
            Dim Id As String
            Dim pos0 As Integer
            Dim lon0 As Integer
            Id = OrdenCanal.ToString.Trim

            pos0 = Id.IndexOf("A-")

            ' A position of 0 is treated like not found, so an id that begins with "A-" yields 0,
            ' as does one with no "A-".
            If pos0 > 0 Then
                lon0 = Id.Length - (pos0 + 2)
                canal = Id.Substring(pos0 + 2, lon0)
            Else
                canal = 0
            End If
            ' The String-to-Integer conversion happens here; a non-numeric suffix throws, and the
            ' Catch turns that into 0.
            Return canal
        Catch ex As Exception
            CanalNumero = 0
            Return CanalNumero
        End Try

    End Function
    ''' <summary>
    ''' Reads the number written between the last label marker and the following " of " in ZPL text;
    ''' the marker is 30 characters long, so pos + 30 is the first character after ^FD, and for
    ''' "...^FD3 of 5" the result is 3.
    ''' </summary>
    Public Function ObtienePosicionZPL(ZPL) As Integer

        Dim canal As String = 0
        Dim CanalNumero As Integer
        Try
            Dim ZPLCanal As String
            Dim pos As Integer
            Dim pos1 As Integer
            Dim lon As Integer

            ZPLCanal = ZPL.ToString.Trim
            pos = ZPLCanal.LastIndexOf("^FO136,879^A0N,27,36^FWN^FH^FD")

            ' This is the first " of " after the marker. If none follows, the length goes
            ' negative, Substring throws and the result is 0.
            pos1 = ZPLCanal.IndexOf(" of ", pos + 30)

            ' A missing marker gives pos = -1, and a marker at index 0 also fails this test; both
            ' return 0.
            If pos > 0 Then
                canal = ZPLCanal.Substring(pos + 30, pos1 - (pos + 30))
            Else
                canal = 0
            End If
            Return canal
        Catch ex As Exception
            CanalNumero = 0
            Return CanalNumero
        End Try
    End Function


    ''' <summary>
    ''' Writes a header line of all column names and then one line per row whose column 0 value is
    ''' true, joined by semicolons, into a picking file under C:\MerchantExportCOL, and then opens
    ''' that folder.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim dt As DateTime = DateTime.Now
        Dim folder As String = "C:\MerchantExportCOL"
        Dim sw As StreamWriter 'declaramos una variable de tipo sw

        If Not Directory.Exists(folder) Then Directory.CreateDirectory(folder)
        ' The name has no year, and month and day are not zero padded. Day 13 of January and day 3
        ' of November at the same time give the same name, and CreateText overwrites an existing
        ' file.
        sw = File.CreateText("C:\MerchantExportCOL\" & "picking_" & dt.Month & dt.Day & dt.ToString("HHmm") & ".txt") 'guardamos los datos ingresados en el archivo de texto

        Dim skip As String = ";"  'configuramos un delimitador con el punto y coma
        ' This is the index of the last column, and the loops below run To it inclusive, so every
        ' column is exported.
        Dim columnas As Int32 = DataGridView1.Columns.Count - 1 'con esto obtendremos las columnas totales de nuestro datagrid menos el ultimo 
        Dim x As Integer  'declaramos variables
        Dim col, linea As String
        Dim escribir As Boolean = True 'declaramos una varible de tipo boolean True es para que escriba los encabezados siempre que sera la primera linea que escribamos en el archivo de texto

        If escribir = True Then
            For x = 0 To columnas
                ' IIf appends the delimiter after every column except the last, so a line never
                ' ends with a semicolon.
                linea = linea & Replace(DataGridView1.Columns(x).Name, skip, "") & IIf(x < columnas, skip, "")
                'escribirmos los datos de las cabeceras con un  delimitador definido
            Next
            sw.WriteLine(linea)
        End If
        For filas As Integer = 0 To DataGridView1.Rows.Count - 1
            ' Column 0 is read as a Boolean selection flag; rows where it is False or Nothing are
            ' skipped.
            If DataGridView1.Rows(filas).Cells(0).Value Then 'obtenemos el valor en la primera celda de cada fila, si el valor es verdadero entrar al for
                linea = ""
                For i As Integer = 0 To columnas
                    ' DBNull and Nothing cells are written as NA, so each line keeps the same
                    ' number of fields as the header.
                    If IsDBNull(DataGridView1.Rows(filas).Cells(i).Value) = True Or IsNothing(DataGridView1.Rows(filas).Cells(i).Value) = True Then
                        linea = linea & Replace("NA", skip, "") & IIf(i < columnas, skip, "")
                    Else
                        col = DataGridView1.Rows(filas).Cells(i).Value.ToString
                        ' Line breaks and semicolons are removed from the value so that one grid
                        ' row stays one line with a fixed field count.
                        col = col.Replace(vbCr, "")
                        col = col.Replace(vbLf, "")
                        linea = linea & Replace(col, skip, "") & IIf(i < columnas, skip, "") 'obtenemos el valor de celda y verificamos de no tener el delimitador en el texto si es asi lo removemos y dejamos solo el resto del texto
                    End If
                Next
                sw.WriteLine(linea) 'una vez que tenemos el texto a guardar lo escribimos en nuestro archivo linea a linea 
            End If
        Next
        ' The writer is closed before the folder is opened so the file is fully flushed when the
        ' user sees it.
        sw.Close()
        MsgBox("Se exporto correctamente")
        ' Passing a folder path to Process.Start opens it through the shell.
        Process.Start("C:\MerchantExportCOL")
    End Sub

    ''' <summary>
    ''' Double-clicking column 2 fills the sale order detail form from the current row and shows it
    ''' modally, columns 11 and 12 open stock locations for the product, and column 6 opens the
    ''' product form.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.ColumnIndex = 2 Then
            ' sale_order_id must convert to Integer; it is copied to SaleOrderIdTxt only at the
            ' end, just before the dialog opens.
            Dim id As Integer = DataGridView1.CurrentRow.Cells("sale_order_id").Value

            SaleOrderDetailForm.SaleOrderDetailIdLBL.Text = DataGridView1.CurrentRow.Cells("sale_order_detail_id").Value
            SaleOrderDetailForm.CustomerIdLBL.Text = DataGridView1.CurrentRow.Cells("customer_id").Value
            SaleOrderDetailForm.ProductNameTxt.Text = DataGridView1.CurrentRow.Cells("product_name").Value
            SaleOrderDetailForm.SaleOrderStatusIdTxt.Text = DataGridView1.CurrentRow.Cells("sale_order_status_id").Value
            SaleOrderDetailForm.SaleOrderStatusNameTxt.Text = DataGridView1.CurrentRow.Cells("status_name").Value
            If IsDBNull(DataGridView1.CurrentRow.Cells("shipping_recipient").Value) Then
                SaleOrderDetailForm.PaymentNameTxt.Text = "NA"
            Else
                SaleOrderDetailForm.PaymentNameTxt.Text = DataGridView1.CurrentRow.Cells("shipping_recipient").Value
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
            SaleOrderDetailForm.CostTaxExcTxt.Text = 0
            SaleOrderDetailForm.CostTaxIncTxt.Text = 0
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

            If IsDBNull(DataGridView1.CurrentRow.Cells("shipping_status").Value) Then
                SaleOrderDetailForm.ShippingStatus.Text = ""
            Else
                SaleOrderDetailForm.ShippingStatus.Text = DataGridView1.CurrentRow.Cells("shipping_status").Value
            End If
            'validate kit
            If IsDBNull(DataGridView1.CurrentRow.Cells("is_kit").Value) Then
                ' The kit tab is removed when is_kit is DBNull or 0, and isKitLBL carries the same
                ' 0 or 1 result to the detail form.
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
            'validate cart
            If IsDBNull(DataGridView1.CurrentRow.Cells("count_items").Value) Then
                SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage3")
                SaleOrderDetailForm.isCartLBL.Text = 0
            Else
                ' The cart tab stays only when count_items is above 1; DBNull, 0 and 1 remove it
                ' and set isCartLBL to 0.
                If DataGridView1.CurrentRow.Cells("count_items").Value <= 1 Then
                    SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage3")
                    SaleOrderDetailForm.isCartLBL.Text = 0
                Else
                    SaleOrderDetailForm.isCartLBL.Text = 1
                End If
            End If

            ' Any non-null mediation status, open or closed, sets the flag to "1"; it carries no
            ' stage, only presence.
            If IsDBNull(DataGridView1.CurrentRow.Cells("mediation_status").Value) Then
                SaleOrderDetailForm.MediationStatusTxt.Text = "0"
            Else
                SaleOrderDetailForm.MediationStatusTxt.Text = "1"
            End If
            SaleOrderDetailForm.SaleOrderIdTxt.Text = id

            ' ShowDialog blocks until the detail form closes, so this handler returns only after
            ' the user is done.
            SaleOrderDetailForm.ShowDialog()


        ElseIf e.ColumnIndex = 11 Or e.ColumnIndex = 12 Then
            ' product_id is handed to the stock location form through its product_id member before
            ' it is shown modally.
            Dim product_id As String = DataGridView1.CurrentRow.Cells("product_id").Value
            WarehouseInventoryListStockLocation.product_id = product_id
            WarehouseInventoryListStockLocation.ShowDialog()
        ElseIf e.ColumnIndex = 6 Then
            ' The product form receives the id through its TXTProductID text box before
            ' ShowDialog.
            Dim product_id As String = DataGridView1.CurrentRow.Cells("product_id").Value
            ProductFormfrm.TXTProductID.Text = product_id
            ProductFormfrm.ShowDialog()
        End If
    End Sub

    Private Sub SearchTxt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles SearchTxt.KeyPress
        ' Enter in the search box runs the list search; other keys are passed through untouched.
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            _SearchWarehouseDeliveryOrderList()
        End If
    End Sub

    Private Sub ActionMerchantCB_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ActionMerchantCB.SelectedIndexChanged

    End Sub

    Private Sub LinkSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        ' Checks the chk cell of every row, including rows not on screen; the unselect handler
        ' below mirrors it with False.
        For filas As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(filas).Cells("chk").Value = True
        Next
    End Sub

    Private Sub LinkUnselectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        For filas As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(filas).Cells("chk").Value = False
        Next
    End Sub

    ''' <summary>
    ''' Returns the tracking label for an order: when cont is above 1 it asks ModelWarehouse to
    ''' merge cont labels for the carrier, otherwise it fetches the single label.
    ''' </summary>
    Private Function ContMultiguia(cont As Integer, sale_order_id As String, carrier_name As String) As String
        Dim guia As String
        If cont > 1 Then
            guia = ModelWarehouse._mergeTrackingLabelBase4(sale_order_id, cont, 1, carrier_name)
            ' "0" from the merge marks failure; the order id, ERROR and a message are added to the
            ' log grid, and the log form is shown without blocking.
            If guia = "0" Then
                Dim row As String() = New String() {sale_order_id, "ERROR", "No se pudo unir multiguia, revise que todas las guias esten correctas"}
                WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row)
                WarehouseDeliveryOrderListLog.Show()
            End If
        Else
            ' Single-label path, used for cont of 1 and for 0 or negative counts alike.
            guia = ModelWarehouse._getTrackingNumberBase64(sale_order_id, 1, False)
        End If
        ' On a failed merge the "0" is still returned, so callers must check for it themselves.
        Return guia
    End Function
End Class
