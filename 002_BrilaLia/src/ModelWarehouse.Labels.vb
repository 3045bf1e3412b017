Imports System.Drawing.Printing
Imports System.IO
Imports MySqlConnector
Imports MerchantBLLWPF.Modelos

''' <summary>
''' Shipping labels: downloaded from the marketplaces, kept base64 in sale_order_tracking_number, merged (multiguia),
''' stamped for the packer, and printed with the warehouse lists through System.Drawing.Printing on the user's printer
''' (user printer1, else the default one). PDF pages are rendered for printing by poppler's pdftoppm.
''' </summary>
Partial Public Module ModelWarehouse

    ''' <summary>The order's label number `index` (1 = first kept), or its newest one when `latest`; "0" when there is none.</summary>
    Public Function _getTrackingNumberBase64(ByVal sale_order_id As Object, ByVal index As Integer, ByVal latest As Boolean) As String
        Dim cmd As New MySqlCommand("SELECT tracking_base64 FROM sale_order_tracking_number WHERE sale_order_id = @id AND IFNULL(tracking_base64, '') <> '' ORDER BY id " &
                                    If(latest, "DESC LIMIT 1", "LIMIT 1 OFFSET " & Math.Max(0, index - 1)))
        cmd.Parameters.AddWithValue("@id", sale_order_id)
        Dim r = _execScalar(cmd)
        Return If(r Is Nothing OrElse IsDBNull(r), "0", CStr(r))
    End Function

    ''' <summary>The order's `count` labels from number `start` on, joined in one PDF (base64); "0" when one is missing or is no PDF.</summary>
    Public Function _mergeTrackingLabelBase4(ByVal sale_order_id As Object, ByVal count As Integer, ByVal start As Integer, ByVal carrier_name As String) As String
        Dim cmd As New MySqlCommand("SELECT tracking_base64 FROM sale_order_tracking_number WHERE sale_order_id = @id AND IFNULL(tracking_base64, '') <> '' ORDER BY id LIMIT @n OFFSET @skip")
        cmd.Parameters.AddWithValue("@id", sale_order_id)
        cmd.Parameters.AddWithValue("@n", count)
        cmd.Parameters.AddWithValue("@skip", Math.Max(0, start - 1))
        Dim rows = _GetDataTable(cmd).Rows
        If count < 1 OrElse rows.Count < count Then Return "0"
        Try
            Using ms As New MemoryStream()
                Dim doc As New iTextSharp.text.Document()
                Dim copy As New iTextSharp.text.pdf.PdfCopy(doc, ms)
                doc.Open()
                For Each row As DataRow In rows
                    Dim reader As New iTextSharp.text.pdf.PdfReader(Convert.FromBase64String(CStr(row(0))))
                    For p = 1 To reader.NumberOfPages
                        copy.AddPage(copy.GetImportedPage(reader, p))
                    Next
                    reader.Close()
                Next
                doc.Close()
                Return Convert.ToBase64String(ms.ToArray())
            End Using
        Catch ex As Exception
            Return "0"
        End Try
    End Function

    ''' <summary>Stamps the packer's line (order, SKU x quantity, carrier, reference) on the label and makes it the order's label to print.</summary>
    Public Function _base64converter(ByVal labelData As String, ByVal orderNumber As Integer, ByVal k As Integer, ByVal varSKU As String, ByVal q As Object,
                                     ByVal varCarrier As String, ByVal varCustomerId As Integer, ByVal varRecipientName As String) As String
        Return New clsPDF().Base64Converter(labelData, orderNumber, k, varSKU, q, varCarrier, varCustomerId, varRecipientName)
    End Function

    ' ---- downloads ----

    ''' <summary>Mercado Libre's label of the shipment, kept for the order; True when it was downloaded.</summary>
    Public Function _download_MLLabel(ByVal sale_order_id As Object, ByVal sale_order_detail_id As Object, ByVal shipping_id_number As Object, ByVal recipient As String, ByVal customer_id As Object) As Boolean
        Dim ml As New mdlMercadoLibre
        ml.Login()
        Return _keepLabel(sale_order_id, sale_order_detail_id, CStr(shipping_id_number), ml.GetLabelPDF(CStr(shipping_id_number), CInt(sale_order_id))) <> "0"
    End Function

    Public Function _download_MLLabel_BETA(ByVal sale_order_id As Integer, ByVal shipping_id_number As String, ByVal product_id As Object, ByVal seller_sku As Object, ByVal quantity As Object, ByVal carrier As String) As Boolean
        Return _downloadB64_MLLabel_BETA(sale_order_id, shipping_id_number, product_id, seller_sku, quantity, carrier) <> "0"
    End Function

    ''' <summary>Mercado Libre's label of the shipment as base64 ("0" when there is none), kept for the order.</summary>
    Public Function _downloadB64_MLLabel_BETA(ByVal sale_order_id As Integer, ByVal shipping_id_number As String, ByVal product_id As Object, ByVal seller_sku As Object, ByVal quantity As Object, ByVal carrier As String) As String
        Dim ml As New mdlMercadoLibre
        ml.Login()
        Dim label As String = ml.GetLabelPDF(shipping_id_number, sale_order_id)
        _keepLabel(sale_order_id, Nothing, shipping_id_number, label)
        Return label
    End Function

    ''' <summary>Linio's label of the package (shipping id) of the order.</summary>
    Public Function _download_LNLabel(ByVal sale_order_id As Integer, ByVal sale_order_detail_id As Integer, ByVal recipient As String, ByVal shipping_id_number As String, ByVal reference_order_number As String) As Boolean
        Return _keepLabel(sale_order_id, sale_order_detail_id, shipping_id_number, New mdlLinio().GetLabelPDF(reference_order_number, sale_order_id, "?shipping_id=" & Uri.EscapeDataString(shipping_id_number))) <> "0"
    End Function

    Public Function _download_LNLabel_BETA(ByVal sale_order_id As Integer, ByVal shipping_id_number As String, ByVal reference_order_number As String, ByVal product_id As Object, ByVal seller_sku As Object, ByVal quantity As Object) As Boolean
        Return _download_LNLabel(sale_order_id, 0, "", shipping_id_number, reference_order_number)
    End Function

    ''' <summary>Claro Shop's label of the order.</summary>
    Public Function _download_CSLabel(ByVal sale_order_id As Integer, ByVal reference_order_number As String, ByVal product_id As Object, ByVal seller_sku As Object, ByVal quantity As Object, ByVal carrier As String, ByVal customer_id As Object) As Boolean
        Return _downloadB64_CSLabel(sale_order_id, reference_order_number, product_id, seller_sku, quantity, carrier, customer_id) <> "0"
    End Function

    Public Function _downloadB64_CSLabel(ByVal sale_order_id As Integer, ByVal reference_order_number As String, ByVal product_id As Object, ByVal seller_sku As Object, ByVal quantity As Object, ByVal carrier As String, ByVal customer_id As Object) As String
        Return _keepLabel(sale_order_id, Nothing, reference_order_number, New mdlClaro().GetLabelPDF(reference_order_number, sale_order_id))
    End Function

    ''' <summary>Walmart's label of the order.</summary>
    Public Function _downloadB64_WMLabel_BETA(ByVal sale_order_id As Integer, ByVal reference_order_number As String, ByVal product_id As Object, ByVal seller_sku As Object, ByVal quantity As Object) As String
        Dim wm As New mdlWalmart
        wm.Login()
        Return _keepLabel(sale_order_id, Nothing, reference_order_number, wm.GetLabelPDF(reference_order_number, sale_order_id))
    End Function

    ''' <summary>
    ''' Keeps a downloaded label: a row of sale_order_tracking_number (replaced for the same tracking), the file
    ''' C:\MerchantExportCOL\guias\&lt;order&gt;.pdf, and the stamped copy to print. Returns the stamped label, "0" for none.
    ''' </summary>
    Private Function _keepLabel(ByVal sale_order_id As Object, ByVal sale_order_detail_id As Object, ByVal key As String, ByVal label As String) As String
        If label Is Nothing OrElse label = "0" Then Return "0"
        Dim cmd As New MySqlCommand("SELECT h.reference_order_number, h.customer_id, IFNULL(NULLIF(h.tracking_number, ''), @key) AS tracking, IFNULL(h.shipment_provider, '') AS carrier, p.seller_sku, d.quantity, d.product_id " &
                                    "FROM sale_order_header h LEFT JOIN sale_order_detail d ON d.sale_order_id = h.sale_order_id AND (@detail IS NULL OR d.sale_order_detail_id = @detail) " &
                                    "LEFT JOIN product p ON p.product_id = d.product_id WHERE h.sale_order_id = @id ORDER BY d.sale_order_detail_id LIMIT 1")
        cmd.Parameters.AddWithValue("@id", sale_order_id)
        cmd.Parameters.AddWithValue("@key", key)
        cmd.Parameters.AddWithValue("@detail", If(sale_order_detail_id Is Nothing OrElse CStr(sale_order_detail_id) = "0", DBNull.Value, sale_order_detail_id))
        Dim o As DataRow = _GetDataTable(cmd).Rows(0)
        Dim del As New MySqlCommand("DELETE FROM sale_order_tracking_number WHERE sale_order_id = @id AND tracking_number = @tn")
        del.Parameters.AddWithValue("@id", sale_order_id)
        del.Parameters.AddWithValue("@tn", o("tracking"))
        _InsertUpdateData(del)
        Dim ins As New MySqlCommand("INSERT INTO sale_order_tracking_number (sale_order_id, tracking_number, tracking_base64) VALUES (@id, @tn, @b64)")
        ins.Parameters.AddWithValue("@id", sale_order_id)
        ins.Parameters.AddWithValue("@tn", o("tracking"))
        ins.Parameters.AddWithValue("@b64", label)
        _InsertUpdateData(ins)
        Directory.CreateDirectory("C:\MerchantExportCOL\guias")
        File.WriteAllBytes("C:\MerchantExportCOL\guias\" & CStr(sale_order_id) & ".pdf", Convert.FromBase64String(label))
        Return _base64converter(label, CInt(sale_order_id), If(IsDBNull(o("product_id")), 0, CInt(o("product_id"))), Convert.ToString(o("seller_sku")),
                                Convert.ToString(o("quantity")), CStr(o("carrier")), CInt(o("customer_id")), CStr(o("reference_order_number")))
    End Function

    ' ---- printing ----

    ''' <summary>The printer named in the user's settings (printer1) when it is installed, else the default one.</summary>
    Private Function _printerName() As String
        Dim name As String = ""
        Try
            name = Convert.ToString(ModelUser.ds_userinfo.Tables(0).Rows(0)("printer1"))
        Catch ex As Exception
        End Try
        If name <> "" AndAlso PrinterSettings.InstalledPrinters.Cast(Of String)().Contains(name) Then Return name
        Return New PrinterSettings().PrinterName
    End Function

    ''' <summary>Prints the order's label on a laser sheet: pages of `range` ("2-3"; "x-x" all), labelQty times; fedeximage fills the whole sheet.</summary>
    Public Sub _printLabel_Laser(ByVal sale_order_id As Object, ByVal labelQty As Integer, ByVal varPrintRange As String, ByVal fedeximage As Boolean)
        _printLabel(sale_order_id, labelQty, varPrintRange, fedeximage, Nothing, False)
    End Sub

    ''' <summary>Prints the order's label on the 4x6 in Zebra label.</summary>
    Public Sub _printLabel_Zebra(ByVal sale_order_id As Object, ByVal labelQty As Integer, ByVal varPrintRange As String)
        _printLabel(sale_order_id, labelQty, varPrintRange, True, New PaperSize("Zebra 4x6", 400, 600), False)
    End Sub

    ''' <summary>Prints the order's label on the 4x6 in Zebra label turned sideways.</summary>
    Public Sub _printLabel_Zebra_Horizontal(ByVal sale_order_id As Object, ByVal labelQty As Integer, ByVal varPrintRange As String)
        _printLabel(sale_order_id, labelQty, varPrintRange, True, New PaperSize("Zebra 4x6", 400, 600), True)
    End Sub

    Private Sub _printLabel(ByVal sale_order_id As Object, ByVal copies As Integer, ByVal range As String, ByVal fill As Boolean, ByVal paper As PaperSize, ByVal landscape As Boolean)
        Dim file As String = clsPDF.LabelFile(sale_order_id)
        If Not IO.File.Exists(file) Then Throw New Exception("El pedido " & CStr(sale_order_id) & " no tiene guia lista para imprimir.")
        Dim reader As New iTextSharp.text.pdf.PdfReader(file)
        Dim pages As Integer = reader.NumberOfPages
        reader.Close()
        Dim first As Integer = 1, last As Integer = pages, parts = If(range, "").Split("-"c)
        If Integer.TryParse(parts(0), first) Then
            If parts.Length < 2 OrElse Not Integer.TryParse(parts(1), last) Then last = first
        Else
            first = 1
        End If
        ' a range beyond the label's pages prints its last pages
        last = Math.Min(Math.Max(last, first), pages)
        first = Math.Min(first, last)
        Dim dir As String = Path.Combine(Path.GetTempPath(), "MerchantPrint", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Dim p As Process = Process.Start(New ProcessStartInfo("pdftoppm", String.Format("-png -r 200 -f {0} -l {1} ""{2}"" ""{3}""", first, last, file, Path.Combine(dir, "p"))) With {.UseShellExecute = False})
        p.WaitForExit()
        If p.ExitCode <> 0 Then Throw New Exception("No se pudo preparar la guia del pedido " & CStr(sale_order_id) & " para imprimir.")
        Dim images As New List(Of Image)
        For c = 1 To Math.Max(1, copies)
            For Each f In Directory.GetFiles(dir, "*.png").OrderBy(Function(x) x)
                images.Add(Image.FromFile(f))
            Next
        Next
        _print("Guia " & CStr(sale_order_id), paper, landscape,
               Function(g As Graphics, area As Rectangle, page As Integer)
                   Dim img = images(page)
                   Dim scale = Math.Min(area.Width / img.Width, area.Height / img.Height)
                   g.DrawImage(img, area.X, area.Y, CSng(img.Width * scale), CSng(img.Height * scale))
                   Return page + 1 < images.Count
               End Function, fill)
        For Each img In images
            img.Dispose()
        Next
        Directory.Delete(dir, True)
    End Sub

    ''' <summary>One print job on the user's printer; drawPage draws page n (0-based) in the area and says whether more pages follow.</summary>
    Private Sub _print(ByVal title As String, ByVal paper As PaperSize, ByVal landscape As Boolean, ByVal drawPage As Func(Of Graphics, Rectangle, Integer, Boolean), Optional ByVal fullPage As Boolean = False)
        Using doc As New PrintDocument()
            doc.DocumentName = title
            doc.PrinterSettings.PrinterName = _printerName()
            If paper IsNot Nothing Then doc.DefaultPageSettings.PaperSize = paper
            ' landscape is drawn turned on portrait pages: Mono's printer keeps a landscape setting on the first page only
            Dim n As Integer = 0
            AddHandler doc.PrintPage, Sub(s, e)
                                          ' drawn in points: in hundredths of an inch Mono's printer puts the lines there but the text in points
                                          e.Graphics.ResetTransform()
                                          e.Graphics.PageUnit = GraphicsUnit.Point
                                          Dim r As Rectangle = If(fullPage, e.PageBounds, e.MarginBounds)
                                          If landscape Then
                                              e.Graphics.TranslateTransform(e.PageBounds.Width * 72 \ 100, 0)
                                              e.Graphics.RotateTransform(90)
                                              r = New Rectangle(r.Y, e.PageBounds.Width - r.Right, r.Height, r.Width)
                                          End If
                                          e.HasMorePages = drawPage(e.Graphics, New Rectangle(r.X * 72 \ 100, r.Y * 72 \ 100, r.Width * 72 \ 100, r.Height * 72 \ 100), n)
                                          n += 1
                                      End Sub
            doc.Print()
        End Using
    End Sub

    ''' <summary>Prints a title, a second line and the table's columns and rows, as many pages as it takes.</summary>
    Private Sub _printTable(ByVal title As String, ByVal subtitle As String, ByVal dt As DataTable)
        Dim font As New Font("Arial", 8), bold As New Font("Arial", 12, FontStyle.Bold)
        Dim row As Integer = 0
        _print(title, Nothing, dt IsNot Nothing AndAlso dt.Columns.Count > 6,
               Function(g As Graphics, area As Rectangle, page As Integer)
                   Dim y As Single = area.Top
                   g.DrawString(title, bold, Brushes.Black, area.Left, y)
                   y += bold.GetHeight(g) + 2
                   g.DrawString(subtitle & "    Pagina " & (page + 1), font, Brushes.Black, area.Left, y)
                   y += font.GetHeight(g) * 2
                   If dt Is Nothing OrElse dt.Columns.Count = 0 Then Return False
                   Dim w As Single = area.Width / dt.Columns.Count
                   ' cut to the column by measuring: under Mono a printer's clip rectangles hide the text
                   Dim cell = Sub(t As String, c As Integer)
                                  While t.Length > 1 AndAlso g.MeasureString(t, font).Width > w - 4
                                      t = t.Substring(0, t.Length - 1)
                                  End While
                                  g.DrawString(t, font, Brushes.Black, area.Left + c * w, y)
                              End Sub
                   For c = 0 To dt.Columns.Count - 1
                       cell(dt.Columns(c).ColumnName, c)
                   Next
                   y += font.GetHeight(g) + 2
                   g.DrawLine(Pens.Black, area.Left, y, area.Right, y)
                   While row < dt.Rows.Count AndAlso y + font.GetHeight(g) < area.Bottom
                       For c = 0 To dt.Columns.Count - 1
                           cell(Convert.ToString(dt.Rows(row)(c)), c)
                       Next
                       y += font.GetHeight(g) + 1
                       row += 1
                   End While
                   If row >= dt.Rows.Count Then g.DrawString("Total: " & dt.Rows.Count, font, Brushes.Black, area.Left, y + 4)
                   Return row < dt.Rows.Count
               End Function)
    End Sub

    ''' <summary>The list of tracking numbers packed in a batch, for the carrier's driver to sign.</summary>
    Public Sub _printTrackingNumberList(ByVal carrier_name As String, ByVal batch As String, ByVal ds As DataSet)
        _printTable("Relacion de guias " & carrier_name, "Lote: " & batch & "    " & Now.ToString("dd/MM/yyyy HH:mm") & "    Firma del transportista: ____________________", ds.Tables(0))
    End Sub

    Public Sub _printShipmentManifest(ByVal carrier_name As String, ByVal batch As String, ByVal ds As DataSet)
        _printTable("Manifiesto de embarque " & carrier_name, "Lote: " & batch & "    " & Now.ToString("dd/MM/yyyy HH:mm") & "    Firma del transportista: ____________________", ds.Tables(0))
    End Sub

    Public Sub _printPackageReturnManifest(ByVal carrier_name As String, ByVal batch As String, ByVal ds As DataSet)
        _printTable("Manifiesto de devoluciones recibidas " & carrier_name, "Lote: " & batch & "    " & Now.ToString("dd/MM/yyyy HH:mm") & "    Recibio: ____________________", ds.Tables(0))
    End Sub

    ''' <summary>The picking list: every line of its orders, by SKU, with the quantity to pick.</summary>
    Public Sub _printPickingList(ByVal batch As String, ByVal carrier_name As String)
        Dim cmd As New MySqlCommand("SELECT p.seller_sku AS SKU, p.product_name AS Producto, sod.quantity AS Cantidad, pl.sale_order_id AS Pedido, soh.reference_order_number AS OrdenCanal, pl.carrier_name AS Paqueteria " &
                                    "FROM picking_list pl JOIN sale_order_detail sod ON sod.sale_order_id = pl.sale_order_id LEFT JOIN product p ON p.product_id = sod.product_id " &
                                    "LEFT JOIN sale_order_header soh ON soh.sale_order_id = pl.sale_order_id WHERE pl.batch = @batch ORDER BY p.seller_sku, pl.sale_order_id")
        cmd.Parameters.AddWithValue("@batch", batch)
        _printTable("Picking List " & batch & If(String.IsNullOrEmpty(carrier_name), "", " - " & carrier_name), Now.ToString("dd/MM/yyyy HH:mm"), _GetDataTable(cmd))
    End Sub

    ''' <summary>The pick ticket of one order line.</summary>
    Public Sub _getPTK_Laser(ByVal sale_order_id As Object, ByVal sale_order_detail_id As Object, ByVal customer_id As Object, ByVal reference_order_number As Object, ByVal seller_sku As Object,
                             ByVal product_name As Object, ByVal supplier_name As Object, ByVal date_add As Object, ByVal quantity As Object, ByVal carrier_name As Object,
                             ByVal tracking_number As Object, ByVal shipping_recipient As Object, ByVal comments As String)
        Dim dt As New DataTable()
        dt.Columns.Add("Campo")
        dt.Columns.Add("Valor")
        For Each f In {({"Pedido", sale_order_id}), ({"Linea", sale_order_detail_id}), ({"Canal", customer_id}), ({"Orden canal", reference_order_number}), ({"SKU", seller_sku}),
                       ({"Producto", product_name}), ({"Proveedor", supplier_name}), ({"Fecha", date_add}), ({"Cantidad", quantity}), ({"Paqueteria", carrier_name}),
                       ({"Guia", tracking_number}), ({"Destinatario", shipping_recipient}), ({"Comentarios", comments})}
            dt.Rows.Add(f(0), Convert.ToString(f(1)))
        Next
        _printTable("Pick Ticket - Pedido " & Convert.ToString(sale_order_id), Now.ToString("dd/MM/yyyy HH:mm"), dt)
    End Sub

End Module
