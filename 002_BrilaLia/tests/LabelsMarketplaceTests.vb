Imports System.IO
Imports System.Net
Imports System.Reflection
Imports ClosedXML.Excel

''' <summary>
''' Outbound warehouse jobs through Almacen › Salidas: Salidas x Almacen's actions on Mercado Libre orders
''' (labels downloaded from the stand-in, cut and printed on the CUPS PDF printer), Salidas' pick ticket and label, the
''' Picking List's print and export; and the multiguia merge.
''' </summary>
Public Class LabelsMarketplaceTests
    ''' <summary>
    ''' Shared by every test in the class, it supplies user names, order references, order ids and
    ''' batch numbers; Next(1000000, 9999999) always yields seven digits.
    ''' </summary>
    Private Shared ReadOnly Rnd As New Random()
    ''' <summary>
    ''' The folder under HOME where the CUPS PDF printer writes each printed job; Printed polls it
    ''' for PDFs newer than a given moment.
    ''' </summary>
    Private Shared ReadOnly PdfDir As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")

    Private Shared Function Db(sql As String, ParamArray p() As Object) As Object
        Dim cmd As New MySqlCommand(sql)
        For i = 0 To p.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, p(i))
        Next
        Return ModelMain._execScalar(cmd)
    End Function

    ''' <summary>Logs in a warehouse 1 user (the picking lists are made there), as Loginfrm leaves it.</summary>
    Private Shared Sub LogIn()
        ' The random name keeps each login's user apart from those of other tests and runs; the
        ' new id comes back from the same command.
        Dim id = Db("INSERT INTO `user` (user_name, user_fullname, password, warehouse_id, active) VALUES (@p0, 'Almacen', 'x', 1, 1); SELECT LAST_INSERT_ID()", "lbl" & Rnd.Next())
        Dim cmd As New MySqlCommand("SELECT * FROM `user` WHERE user_id = @id")
        cmd.Parameters.AddWithValue("@id", id)
        ' The whole user row is loaded under the table name ds_userinfo, and later code reads it
        ' from there, as PickingListIsPrintedAndExported does for user_id.
        ModelUser.ds_userinfo = ModelMain._GetDataSet(cmd, "ds_userinfo")
    End Sub

    ''' <summary>A Mercado Libre order assigned (status 6) in warehouse 1, known to the stand-in unless `known` is False.</summary>
    Private Shared Function NewOrder(carrier As String, Optional known As Boolean = True) As Integer
        ' The nine-digit reference also feeds the shipping id ("4" & reference) and the tracking
        ' number ("MEL" & reference). For example, 123456789 gives shipment 4123456789 and
        ' tracking MEL123456789, and the header row and the registered shipment carry the same
        ' values.
        Dim reference As String = Rnd.Next(100000000, 999999999).ToString()
        Dim supplier = Db("INSERT INTO supplier (supplier_name) VALUES ('Proveedor'); SELECT LAST_INSERT_ID()")
        ' A fresh supplier and product per order; the SKU "SKU-" & reference is what the printed
        ' documents are later checked for.
        Dim product = Db("INSERT INTO product (product_name, seller_sku, supplier_id, is_kit, package_quantity) VALUES ('Lampara', @p0, @p1, 0, 0); SELECT LAST_INSERT_ID()", "SKU-" & reference, supplier)
        ' ids of more than 3 digits: the screens' search ignores shorter text
        Dim order = Rnd.Next(1000000, 9999999)
        ' The header is written at status 6 with the carrier under test as shipment_provider;
        ' mediation_status and shipping_type are empty strings rather than NULL.
        Db("INSERT INTO sale_order_header (sale_order_id, reference_order_number, customer_id, sale_order_status_id, sale_order_type_id, shipping_id_number, shipment_provider, tracking_number, " &
           "shipping_recipient, warehouse_id, mediation_status, shipping_type) VALUES (@p0, @p1, 27, 6, 1, @p2, @p3, @p4, 'Ana Ruiz', 4, '', '')",
           order, reference, "4" & reference, carrier, "MEL" & reference)
        ' One detail line and one tracking row, both at status 6; Status reads that detail line.
        Db("INSERT INTO sale_order_detail (sale_order_id, product_id, quantity, sale_order_status_id) VALUES (@p0, @p1, 1, 6)", order, product)
        Db("INSERT INTO sale_order_tracking (sale_order_id, sale_order_status_id) VALUES (@p0, 6)", order)
        ' Only known orders are registered with the service at ENDPOINT_MELI_API; an unregistered
        ' order is how a test gets a shipment that the label download cannot find.
        If known Then
            Using wc As New WebClient()
                wc.Headers(HttpRequestHeader.ContentType) = "application/json"
                ' The URL is the m_configuration value followed by _setup/orders; the JSON body's
                ' order id, shipment id, tracking number and tracking method mirror the header
                ' written above.
                wc.UploadString(CStr(Db("SELECT value FROM m_configuration WHERE name = 'ENDPOINT_MELI_API'")) & "_setup/orders",
                                "{""id"":""" & reference & """,""shipment"":{""id"":""4" & reference & """,""tracking_number"":""MEL" & reference & """,""tracking_method"":""" & carrier & """}}")
            End Using
        End If
        ' Returns the sale_order_id, not the reference.
        Return order
    End Function

    Private Shared Function Status(order As Integer) As Integer
        ' Reads the status of the order's detail line; when an order has several lines, the first
        ' row the query returns decides.
        Return CInt(Db("SELECT sale_order_status_id FROM sale_order_detail WHERE sale_order_id = @p0", order))
    End Function

    ''' <summary>The program's default instance of the screen (My.Forms), shown as its menu item does.</summary>
    Private Shared Function Screen(name As String, Optional show As Boolean = True) As Form
        ' My.MyProject is Friend in the program's assembly, so its Forms property is reached by
        ' reflection with the NonPublic and Static flags.
        Dim myProject As Type = GetType(MDIParent1).Assembly.GetType("BrilaLia.My.MyProject")
        Dim forms As Object = myProject.GetProperty("Forms", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        ' Reading a form's property on My.Forms creates the default instance when none exists or
        ' the last one was disposed. That is why a Screen call after a Dispose gets a new form.
        Dim f As Form = forms.GetType().GetProperty(name).GetValue(forms)
        ' Show runs the form's Load as the menu item would; passing False returns the instance
        ' without showing it.
        If show Then f.Show()
        Return f
    End Function

    Private Shared Function Ctl(f As Form, name As String) As Object
        ' Searches all nested controls and takes the first match; a name that is not found throws
        ' IndexOutOfRangeException. The Object result lets callers use late-bound members such as
        ' Text, Rows or SelectedValue.
        Return f.Controls.Find(name, True)(0)
    End Function

    ''' <summary>Searches the orders (ids typed comma-separated), ticks every row found, picks the action and clicks Aplicar.</summary>
    Private Shared Sub Apply(f As Form, ids As String, action As String, ParamArray answers() As (String, Action(Of Form)))
        ' Comma-separated ids let one search cover several orders.
        Ctl(f, "SearchTxt").Text = ids
        ' Button3 runs the search; Button2 below applies the chosen action.
        DialogsTests.Click(f, "Button3")
        ' Every row found is ticked, so the action covers every searched order that the screen
        ' lists.
        For Each r As DataGridViewRow In Ctl(f, "DataGridView1").Rows
            r.Cells("chk").Value = True
        Next
        Ctl(f, "ActionMerchantCB").SelectedValue = action ' a RadDropDownList, or Salidas' ComboBox
        ' Queued before the click: each dialog the action shows is met by the next answer, in
        ' order, matched by form name.
        DialogsTests.Answer(answers)
        DialogsTests.Click(f, "Button2")
    End Sub

    ''' <summary>
    ''' Each answer pairs a form name with what to do to that form; RadMessageBoxForm is Telerik's
    ''' message box.
    ''' </summary>
    Private Shared ReadOnly Yes As (String, Action(Of Form)) = ("RadMessageBoxForm", Sub(m) DialogsTests.Click(m, "btnYes"))
    Private Shared ReadOnly RadOk As (String, Action(Of Form)) = ("RadMessageBoxForm", Sub(m) DialogsTests.Click(m, "btnOK"))
    ''' <summary>
    ''' Setting DialogResult on a modal form ends its ShowDialog, so the box closes as if OK were
    ''' pressed.
    ''' </summary>
    Private Shared ReadOnly MsgOk As (String, Action(Of Form)) = ("", Sub(m) m.DialogResult = DialogResult.OK) ' Mono's MsgBox form has no name

    ''' <summary>Whether the CUPS PDF printer writes, from `since` on (within 30 s), `count` PDFs or one whose text passes `fits`.</summary>
    Friend Shared Function Printed(since As DateTime, Optional fits As Func(Of String, Boolean) = Nothing, Optional count As Integer = 1) As Boolean
        ' Up to 60 polls, 500 ms apart: 30 seconds in all.
        For i = 1 To 60
            ' One second of slack before since covers file times coarser than DateTime.Now; a
            ' folder that does not exist yet counts as no files.
            Dim files = If(Directory.Exists(PdfDir), Directory.GetFiles(PdfDir, "*.pdf").Where(Function(x) File.GetLastWriteTime(x) >= since.AddSeconds(-1)).ToArray(), {})
            ' With fits, one file whose text passes is enough, whatever count is. Without it, at
            ' least count recent PDFs must exist.
            If If(fits Is Nothing, files.Length >= count, files.Any(Function(x) fits(Text(x)))) Then Return True
            Threading.Thread.Sleep(500)
        Next
        Return False
    End Function

    Private Shared Function Text(pdf As String) As String
        ' The "-" argument sends pdftotext's text to standard output, which is redirected here.
        Dim p = Process.Start(New ProcessStartInfo("pdftotext", """" & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' The whole output is read before WaitForExit so the child never blocks on a full pipe.
        Dim s = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return s
    End Function

    ''' <summary>
    ''' Builds a one-page PDF holding the text in memory and returns it as Base64, the form in which
    ''' tracking_base64 stores a label.
    ''' </summary>
    Private Shared Function OnePagePdf(text As String) As String
        Using ms As New MemoryStream()
            Dim doc As New iTextSharp.text.Document()
            iTextSharp.text.pdf.PdfWriter.GetInstance(doc, ms)
            doc.Open()
            doc.Add(New iTextSharp.text.Paragraph(text))
            ' Closing the document finishes the PDF in the stream; only then are the bytes read.
            doc.Close()
            Return Convert.ToBase64String(ms.ToArray())
        End Using
    End Function

    <Fact>
    Public Sub MultiguiaLabelsAreMergedAndAMissingOneFailsTheMerge()
        ' Not registered with the service: the merge reads only the labels stored in the database.
        Dim order As Integer = NewOrder("Coordinadora", False)
        For Each guia In {"G1", "G2"}
            ' Two stored labels, one-page PDFs showing G1 and G2, with tracking numbers G1 and G2
            ' followed by the order id.
            Db("INSERT INTO sale_order_tracking_number (sale_order_id, tracking_number, tracking_base64) VALUES (@p0, @p1, @p2)", order, guia & order, OnePagePdf(guia))
        Next
        ' With the count 2, the Base64 result is a PDF of two pages, one per stored label.
        Dim merged As String = ModelWarehouse._mergeTrackingLabelBase4(order, 2, 1, "Coordinadora")
        Assert.Equal(2, New iTextSharp.text.pdf.PdfReader(Convert.FromBase64String(merged)).NumberOfPages)
        ' For the same two stored labels, the count 3 makes the merge return the string "0".
        Assert.Equal("0", ModelWarehouse._mergeTrackingLabelBase4(order, 3, 1, "Coordinadora"))
    End Sub

    <Fact>
    Public Sub ImprimirGuiaPrintsTheCutLabelsAndThePickingListAndLogsAnUnknownShipment()
        LogIn()
        ' Two orders registered under different carriers, and one unregistered order that the
        ' action must log rather than move.
        Dim mel = NewOrder("MEL Distribution"), estafeta = NewOrder("Estafeta Estándar Domicilio"), unknown = NewOrder("MEL Distribution", False)
        Dim since = DateTime.Now
        ' Yes confirms the action, and RadOk closes the box shown after it.
        Apply(Screen("WarehouseDeliveryOrderListByWarehouse"), mel & "," & estafeta & "," & unknown, "ImprimirGuia", Yes, RadOk)

        ' The two registered orders move from status 6 to 7; the unregistered one stays at 6.
        Assert.Equal({7, 7, 6}, {Status(mel), Status(estafeta), Status(unknown)})
        ' Mercado Envios' 4x6 in label is cut out of the letter sheet; Estafeta's 6x4 in one is cut and turned upright
        For Each o In {mel, estafeta}
            Dim r As New iTextSharp.text.pdf.PdfReader(MerchantBLLWPF.Modelos.clsPDF.LabelFile(o))
            ' 288 × 432 points is 4 × 6 inches at 72 points per inch, upright, for both carriers.
            Assert.Equal({288.0F, 432.0F}, {r.GetPageSize(1).Width, r.GetPageSize(1).Height})
        Next
        ' The log form is taken without being shown; column 0 holds the order id and column 1 the
        ' result.
        Dim log As DataGridView = Ctl(Screen("WarehouseDeliveryOrderListLog", False), "DataGridView1")
        Assert.Contains(log.Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells(0).Value) = CStr(unknown) AndAlso CStr(r.Cells(1).Value) = "ERROR")
        ' Both printed orders end up in one picking-list batch.
        Dim batch = CStr(Db("SELECT batch FROM picking_list WHERE sale_order_id = @p0", mel))
        Assert.Equal(batch, CStr(Db("SELECT batch FROM picking_list WHERE sale_order_id = @p0", estafeta)))
        Assert.True(Printed(since, Function(t) t.Contains("Picking List " & batch) AndAlso t.Contains("SKU-")), "No picking list printed")
        ' Counts every PDF written since the action, the picking list included, not only labels.
        Assert.True(Printed(since, count:=3), "Labels not printed")
    End Sub

    <Fact>
    Public Sub DescargarGuiaEstatusPaqueteriaEmbarcadoEntregado()
        LogIn()
        Dim order = NewOrder("MEL Distribution")
        Dim f = Screen("WarehouseDeliveryOrderListByWarehouse")
        ' the handler ends opening the folder in the shell, which Mono 6.8 can't do here (README)
        Dim ex = Record.Exception(Sub() Apply(f, CStr(order), "DescargarGuia", Yes, MsgOk))
        Assert.True(ex Is Nothing OrElse TypeOf ex Is ComponentModel.Win32Exception, Convert.ToString(ex))
        ' The downloaded label is a one-page PDF named by the order id in the export's guias
        ' folder.
        Assert.Equal(1, New iTextSharp.text.pdf.PdfReader(IO.File.ReadAllBytes("C:\MerchantExportCOL\guias\" & order & ".pdf")).NumberOfPages)

        ' Each action runs on the same screen; after the carrier status query, the header's
        ' carrier_shipping_status is no longer empty.
        Apply(f, CStr(order), "EstatusPaqueteria", Yes, MsgOk)
        Assert.False(String.IsNullOrEmpty(Convert.ToString(Db("SELECT carrier_shipping_status FROM sale_order_header WHERE sale_order_id = @p0", order))))
        ' Embarcado moves the line to 11, and Entregado then moves it to 12.
        Apply(f, CStr(order), "Embarcado", Yes, MsgOk)
        Assert.Equal(11, Status(order))
        Apply(f, CStr(order), "Entregado", Yes, MsgOk, MsgOk) ' an order delivered leaves the list empty: "Sin resultados"
        Assert.Equal(12, Status(order))
    End Sub

    <Fact>
    Public Sub SalidasXAlmacenFindsTheOrdersOfEveryShippingTypePicked()
        LogIn()
        ' These orders are not registered: the test only searches.
        Dim orders = {NewOrder("MEL Distribution", False), NewOrder("MEL Distribution", False)}
        ' Each shipping type is built from its order's id, so it is unique to this run and only
        ' these two orders can match.
        Dim types = {"tipoA" & orders(0), "tipoB" & orders(1)}
        For i = 0 To 1
            Db("UPDATE sale_order_header SET shipping_type = @p1 WHERE sale_order_id = @p0", orders(i), types(i))
        Next
        ' Disposing the default instance makes Screen build a new one, whose load lists the
        ' shipping types just written.
        Screen("WarehouseDeliveryOrderListByWarehouse", False).Dispose() ' a new one lists the new shipping types as it loads
        Dim f = Screen("WarehouseDeliveryOrderListByWarehouse")
        Dim list As Telerik.WinControls.UI.RadListControl = Ctl(f, "cbshippingtype")
        ' Clearing first leaves only the two new types selected.
        list.ClearSelected()
        For i = 0 To list.Items.Count - 1
            If types.Contains(CStr(list.Items(i).Value)) Then list.SetSelected(i, True)
        Next
        Ctl(f, "SearchTxt").Text = orders(0) & "," & orders(1)
        DialogsTests.ClickClosingBoxes(f, "Button3")
        ' Both orders come back, one for each selected type.
        Assert.Equal(2, DirectCast(Ctl(f, "DataGridView1"), DataGridView).Rows.Count)
    End Sub

    <Fact>
    Public Sub SalidasPrintsThePickTicketAndTheLabel()
        LogIn()
        Dim order = NewOrder("MEL Distribution")
        Dim f = Screen("WarehouseDeliveryOrderList")
        Ctl(f, "SearchTxt").Text = CStr(order)
        DialogsTests.Click(f, "Button3")
        ' Only the first row found is ticked.
        Ctl(f, "DataGridView1").Rows(0).Cells("chk").Value = True
        ' Each check measures from its own start, so the label check is not met by the pick
        ' ticket's PDF.
        Dim since = DateTime.Now
        DialogsTests.Click(f, "PrintPTKBtn")
        Assert.True(Printed(since, Function(t) t.Contains("Pick Ticket - Pedido " & order) AndAlso t.Contains("SKU-")), "No pick ticket printed")
        since = DateTime.Now
        DialogsTests.Click(f, "BtnPrintLabel")
        Assert.True(Printed(since), "No label printed")
        ' The label is also saved as a one-page PDF named by the order id.
        Assert.Equal(1, New iTextSharp.text.pdf.PdfReader(IO.File.ReadAllBytes("C:\MerchantExportCOL\guias\" & order & ".pdf")).NumberOfPages)
        ' Enviado moves the line from 6 to 11.
        Apply(f, CStr(order), "Enviado", Yes, MsgOk)
        Assert.Equal(11, Status(order))
    End Sub

    <Fact>
    Public Sub PickingListIsPrintedAndExported()
        LogIn()
        ' Two unregistered orders, put in a batch made by hand below.
        Dim order = NewOrder("MEL Distribution", False), other = NewOrder("Estafeta", False)
        ' "PL" and seven digits, unique to this run.
        Dim batch = "PL" & Rnd.Next(1000000, 9999999)
        For Each o In {(order, "MEL Distribution"), (other, "Estafeta")}
            ' Both rows carry the logged-in user's id from ds_userinfo, so LogIn must run first.
            Db("INSERT INTO picking_list (batch, sale_order_id, warehouse_id, carrier_name, user_id) VALUES (@p0, @p1, 1, @p2, @p3)", batch, o.Item1, o.Item2, ModelUser.ds_userinfo.Tables(0).Rows(0)("user_id"))
        Next
        ' 80 lines of the first order: more than a page holds
        For i = 1 To 79
            Db("INSERT INTO sale_order_detail (sale_order_id, product_id, quantity, sale_order_status_id) SELECT sale_order_id, product_id, 1, 6 FROM sale_order_detail WHERE sale_order_id = @p0 LIMIT 1", order)
        Next
        Dim f = Screen("WarehousePickingList")
        Ctl(f, "SearchTxt").Text = batch
        DialogsTests.Click(f, "Button3")
        ' cont counts the batch's orders: 2.
        Assert.Equal(2, CInt(Ctl(f, "DataGridView1").Rows(0).Cells("cont").Value)) ' two orders, one a carrier
        Ctl(f, "DataGridView1").Rows(0).Cells("chk").Value = True
        Dim since = DateTime.Now
        ' The action is chosen by index on the Telerik drop-down; the answers queued next take the
        ' confirmation and the closing message.
        DirectCast(Ctl(f, "ActionMerchantCB"), Telerik.WinControls.UI.RadDropDownList).SelectedIndex = 0 ' Imprimir
        DialogsTests.Answer(Yes, MsgOk)
        DialogsTests.Click(f, "Button2")
        ' every row (its order) and the last column (its carrier, cut to the column) on the pages, the rest on page 2
        Assert.True(Printed(since, Function(t) t.Contains("Picking List " & batch) AndAlso t.Contains("Pagina 2") AndAlso
                                               System.Text.RegularExpressions.Regex.Matches(t, "\b" & order & "\b").Count = 80 AndAlso System.Text.RegularExpressions.Regex.Matches(t, "MEL Distrib").Count = 80), "No picking list printed with all its rows and columns")

        DirectCast(Ctl(f, "ActionMerchantCB"), Telerik.WinControls.UI.RadDropDownList).SelectedIndex = 1 ' Exportar
        DialogsTests.Answer(Yes, MsgOk)
        DialogsTests.Click(f, "Button2")
        ' The export is written under the batch's name.
        Using wb As New XLWorkbook("C:\MerchantExportCOL\PickingList_" & batch & ".xlsx")
            ' Row 1 holds the headers; row 2, column 2 holds the lower of the two order ids.
            Assert.Equal(Math.Min(order, other), wb.Worksheet(1).Cell(2, 2).GetValue(Of Integer)())
        End Using
    End Sub
End Class
