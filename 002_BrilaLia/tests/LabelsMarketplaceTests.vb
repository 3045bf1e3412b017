Imports System.IO
Imports System.Net
Imports MySqlConnector

''' <summary>Shipping labels: multiguia merge, and a Mercado Libre label downloaded, cut, stamped and printed (CUPS PDF printer).</summary>
Public Class LabelsMarketplaceTests
    Private Shared ReadOnly Rnd As New Random()

    Private Shared Function NewOrder(reference As String, shippingId As String) As Integer
        Dim cmd As New MySqlCommand("INSERT INTO sale_order_header (reference_order_number, customer_id, shipping_id_number, shipment_provider) VALUES (@r, 27, @s, 'MEL Distribution'); SELECT LAST_INSERT_ID();")
        cmd.Parameters.AddWithValue("@r", reference)
        cmd.Parameters.AddWithValue("@s", shippingId)
        Dim id As Integer = CInt(ModelMain._execScalar(cmd))
        Dim d As New MySqlCommand("INSERT INTO sale_order_detail (sale_order_id, product_id, quantity) VALUES (@id, 77, 1)")
        d.Parameters.AddWithValue("@id", id)
        ModelMain._InsertUpdateData(d)
        Return id
    End Function

    Private Shared Function OnePagePdf(text As String) As String
        Using ms As New MemoryStream()
            Dim doc As New iTextSharp.text.Document()
            iTextSharp.text.pdf.PdfWriter.GetInstance(doc, ms)
            doc.Open()
            doc.Add(New iTextSharp.text.Paragraph(text))
            doc.Close()
            Return Convert.ToBase64String(ms.ToArray())
        End Using
    End Function

    <Fact>
    Public Sub MultiguiaLabelsAreMergedAndAMissingOneFailsTheMerge()
        Dim order As Integer = NewOrder("MG" & Rnd.Next(1000000, 9999999), "0")
        For Each guia In {"G1", "G2"}
            Dim cmd As New MySqlCommand("INSERT INTO sale_order_tracking_number (sale_order_id, tracking_number, tracking_base64) VALUES (@id, @tn, @b64)")
            cmd.Parameters.AddWithValue("@id", order)
            cmd.Parameters.AddWithValue("@tn", guia & order)
            cmd.Parameters.AddWithValue("@b64", OnePagePdf(guia))
            ModelMain._InsertUpdateData(cmd)
        Next
        Dim merged As String = ModelWarehouse._mergeTrackingLabelBase4(order, 2, 1, "Coordinadora")
        Assert.Equal(2, New iTextSharp.text.pdf.PdfReader(Convert.FromBase64String(merged)).NumberOfPages)
        Assert.Equal("0", ModelWarehouse._mergeTrackingLabelBase4(order, 3, 1, "Coordinadora"))
    End Sub

    <Fact>
    Public Sub AMercadoLibreLabelIsDownloadedCutAndPrinted()
        Dim reference As String = Rnd.Next(100000000, 999999999).ToString()
        Dim shipment As String = "4" & reference
        Dim api As String = CStr(ModelMain._execScalar(New MySqlCommand("SELECT value FROM m_configuration WHERE name = 'ENDPOINT_MELI_API'")))
        Using wc As New WebClient()
            wc.Headers(HttpRequestHeader.ContentType) = "application/json"
            wc.UploadString(api & "_setup/orders", "{""id"":""" & reference & """,""shipment"":{""id"":""" & shipment & """,""tracking_number"":""MEL" & reference & """}}")
        End Using
        Dim order As Integer = NewOrder(reference, shipment)
        Dim label As String = ModelWarehouse._downloadB64_MLLabel_BETA(order, shipment, 77, "SKU-77", 1, "MEL Distribution")
        Assert.NotEqual("0", label)
        Assert.Equal(label, ModelWarehouse._getTrackingNumberBase64(order, 1, False))
        Assert.Equal("0", ModelWarehouse._downloadB64_MLLabel_BETA(order, "1", 77, "SKU-77", 1, "MEL Distribution"))   ' unknown shipment

        label = New MerchantBLLWPF.Modelos.mdlMercadoLibre().ManipulatePdfMEL(label, order)
        ModelWarehouse._base64converter(label, order, 77, "SKU-77", 1, "MEL Distribution", 27, reference)
        Dim outDir As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        Dim before As Integer = If(Directory.Exists(outDir), Directory.GetFiles(outDir, "*.pdf").Length, 0)
        ModelWarehouse._printLabel_Zebra(order, 1, "x-x")
        Dim printed As Boolean = False
        For i = 1 To 60
            If Directory.Exists(outDir) AndAlso Directory.GetFiles(outDir, "*.pdf").Length > before Then printed = True : Exit For
            Threading.Thread.Sleep(500)
        Next
        Assert.True(printed, "No PDF from the CUPS PDF printer in " & outDir)
    End Sub
End Class
