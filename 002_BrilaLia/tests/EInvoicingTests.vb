' Tests of e-invoicing as staff use it: Contabilidad › Bitacora Facturación Listo (search, an action, "Aplicar")
' and Servicio a Clientes › Bitacora Ventas SC (search, tick, a button). They need MariaDB and the stand-in services (stubs/Services).
' Modal boxes and dialogs (customer, credit-note reason, amount, file pickers, InputBox) are answered from a Timer, and the
' message texts are kept for the assertions.
Imports System.Reflection

''' <summary>
''' Each test drives a screen through the program's default form instances, the same ones its menus
''' open. A WinForms Timer answers the modal dialogs the screen raises, and the test polls the
''' database or the file system until the expected row or file appears. Rows are inserted fresh for
''' each order, and Tag keeps references unique, so the tests read only rows they created
''' themselves.
''' </summary>
Public Class EInvoicingTests
    ''' <summary>
    ''' Time of day down to milliseconds, fixed once per test process and appended to references,
    ''' series and file names. At 14:05:09.123 it is "140509123", so a reference becomes
    ''' "NC-140509123" and the Listo serie built from its last six characters becomes "T509123".
    ''' </summary>
    Private Shared ReadOnly Tag As String = Date.Now.ToString("HHmmssfff")
    ''' <summary>The file the open-file dialogs pick, or the folder the folder picker picks.</summary>
    Private Shared Workbook As String

    Private Shared Function Db(sql As String, ParamArray p() As Object) As Object
        Return DialogsTests.Db(sql, p)
    End Function

    ''' <summary>A one-line Colombian order shipped to <paramref name="city"/>; returns its sale_order_id.</summary>
    Private Shared Function NewOrder(reference As String, city As String) As Integer
        ' The fixed references used by some tests ("EINV-AUTO-1" and the like) repeat across runs,
        ' so Siigo requests left under that reference are removed first.
        Db("DELETE FROM tbl_Siigo_Request WHERE reference_order_number = @p0", reference)
        ' Every call inserts a new product, so no order shares its line with another test's order.
        Dim productId = CInt(Db("INSERT INTO product (product_name) VALUES ('Lampara einv'); SELECT LAST_INSERT_ID()"))
        Dim soid = CInt(Db("INSERT INTO sale_order_header (reference_order_number, shipping_recipient, shipping_address1, shipping_city) VALUES (@p0, 'ANA MARIA LOPEZ', 'Calle 10 # 5-20', @p1); SELECT LAST_INSERT_ID()", reference, city))
        ' Two units at 100 before tax and 119 with it, so an invoice or a full credit of this
        ' order totals 238, the figure the credit-note and Listo assertions expect.
        Db("INSERT INTO sale_order_detail (sale_order_id, product_id, quantity, unit_price_tax_exc, unit_price_tax_inc) VALUES (@p0, @p1, 2, 100, 119)", soid, productId)
        Return soid
    End Function

    ''' <summary>Keeps answering message boxes (Yes, else OK) until stopped; returns the texts seen.</summary>
    Private Shared Function AnswerBoxes(t As Timer) As List(Of String)
        ' Shared between the Tick handler and the caller: the caller keeps pumping messages and
        ' reads this list while it grows.
        Dim seen As New List(Of String)
        t.Interval = 150
        ' A WinForms Timer ticks on the UI thread whenever messages are pumped, including inside a
        ' modal dialog's own loop, which is how a dialog blocking PerformClick still gets
        ' answered.
        AddHandler t.Tick, Sub()
                               ' The list is copied because clicking a button can close a form,
                               ' and that changes OpenForms while it is being enumerated.
                               For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                                   If Not f.Visible Then Continue For
                                   ' A form that stays visible across ticks is filled and clicked
                                   ' again on each tick, so the same name can appear in seen more
                                   ' than once.
                                   If f.Name = "AltaClienteListo" Then
                                       f.Controls.Find("txtIdentificacion", True)(0).Text = "900123456"
                                       f.Controls.Find("txtNombre", True)(0).Text = "ANA"
                                       f.Controls.Find("txtDireccion", True)(0).Text = "Calle 10 # 5-20"
                                       f.Controls.Find("txtEmail", True)(0).Text = "ana@correo.co"
                                       DirectCast(f.Controls.Find("cmbCiudad", True)(0), Telerik.WinControls.UI.RadDropDownList).SelectedIndex = 0
                                       ' BeginInvoke queues the click to run after this Tick
                                       ' handler returns, rather than opening further dialogs from
                                       ' inside the loop over the forms.
                                       f.BeginInvoke(New Action(AddressOf DirectCast(f.Controls.Find("btnGuardar", True)(0), Button).PerformClick))
                                       seen.Add("AltaClienteListo")
                                   ElseIf f.Name = "NotaCredito" Then
                                       ' The second row of the reason grid is ticked, so the grid
                                       ' must already hold at least two rows when the form
                                       ' appears.
                                       DirectCast(f.Controls.Find("DataGridView1", True)(0), DataGridView).Rows(1).Cells("chk").Value = True
                                       f.BeginInvoke(New Action(AddressOf DirectCast(f.Controls.Find("Button1", True)(0), Button).PerformClick))
                                       seen.Add("NotaCredito")
                                   ElseIf f.Name = "NC_XMONTO" Then
                                       ' The 50 typed here is the amount that
                                       ' NcParcialCreditsTheAmountTyped expects as the credit-note
                                       ' total.
                                       f.Controls.Find("TextBoxMonto", True)(0).Text = "50"
                                       f.BeginInvoke(New Action(AddressOf DirectCast(f.Controls.Find("Button1", True)(0), Button).PerformClick))
                                       seen.Add("NC_XMONTO")
                                   ElseIf f.Text = "Guardar PDF" OrElse f.Text = "Seleccione el archivo Excel a importar" Then
                                       ' Mono's file dialogs: the file name box (the type box shows its filter), then Save/Open.
                                       Dim all = Descendants(f).ToList()
                                       ' The type box is recognised by the "(" of its filter text.
                                       ' For Save, the proposed name is kept and moved into the
                                       ' temp folder, which is where ExportacionPdf looks for
                                       ' "<reference>.pdf". For Open, Workbook is used instead.
                                       Dim name = all.OfType(Of ComboBox)().First(Function(c) Not c.Text.Contains("("))
                                       name.Text = If(f.Text = "Guardar PDF", IO.Path.Combine(IO.Path.GetTempPath(), name.Text), Workbook)
                                       seen.Add(name.Text)
                                       f.BeginInvoke(New Action(AddressOf all.OfType(Of Button)().First(Function(x) x.Text = "Save" OrElse x.Text = "Open").PerformClick))
                                   ElseIf f.Text = "Browse For Folder" Then
                                       ' Mono's folder picker (its tree reaches no folder outside Desktop): the picker is given the folder, then OK.
                                       Dim tree = Descendants(f).OfType(Of TreeView)().First()
                                       ' The tree's private parentDialog field is read by
                                       ' reflection and its SelectedPath is set directly, so the
                                       ' OK click below returns Workbook.
                                       DirectCast(tree.GetType().GetField("parentDialog", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(tree), FolderBrowserDialog).SelectedPath = Workbook
                                       seen.Add(f.Text)
                                       f.BeginInvoke(New Action(AddressOf Descendants(f).OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick))
                                   ElseIf f.Text = "Numero de Indice" Then
                                       ' The box is accepted with whatever value it already shows;
                                       ' only its title is recorded.
                                       seen.Add(f.Text)
                                       f.BeginInvoke(New Action(AddressOf Descendants(f).OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick))
                                   ElseIf f.Name = "RadMessageBoxForm" Then
                                       ' Telerik message box. The text is kept for the assertions
                                       ' and the wait loops. Concat puts btnYes ahead of btnOK, so
                                       ' Yes is chosen when both exist, and First throws when
                                       ' neither does.
                                       seen.Add(f.Controls.Find("lblMessage", True)(0).Text)
                                       Dim b = f.Controls.Find("btnYes", True).Concat(f.Controls.Find("btnOK", True)).First()
                                       DirectCast(b, Button).PerformClick()
                                   ElseIf f.GetType().Name = "MessageBoxForm" Then
                                       ' Mono's plain MessageBox keeps its text in the private
                                       ' msgbox_text field. If that field is missing, ?. yields
                                       ' Nothing and Convert.ToString turns it into an empty
                                       ' string. Setting DialogResult ends the modal box.
                                       seen.Add(Convert.ToString(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(f)))
                                       f.DialogResult = DialogResult.OK
                                   End If
                               Next
                           End Sub
        ' The timer keeps running until the caller stops it; the returned list is filled later, as
        ' ticks happen.
        t.Start()
        Return seen
    End Function

    ''' <summary>The program's default instance of a form (My.Forms), as its menu handlers open it.</summary>
    Private Shared Function DefaultForm(name As String, Optional fresh As Boolean = False) As Form
        ' My.MyProject is Friend to the application assembly, so its Forms property is reached by
        ' reflection. The instance it returns is the same one the program's own handlers would
        ' get.
        Dim myProject As Type = GetType(BitacoraFacturacionListo).Assembly.GetType("BrilaLia.My.MyProject")
        Dim forms As Object = myProject.GetProperty("Forms", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        ' Setting a My.Forms property to Nothing discards the current instance, so the get below
        ' builds a new one with no leftover search, grid or selection.
        If fresh Then forms.GetType().GetProperty(name).SetValue(forms, Nothing)
        Return forms.GetType().GetProperty(name).GetValue(forms)
    End Function

    Friend Shared Function Descendants(c As Control) As IEnumerable(Of Control)
        ' Depth first and lazy: each child comes before its own descendants, and the tree is
        ' walked again each time the result is enumerated.
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(Descendants(x)))
    End Function

    ''' <summary>Runs an action of the screen (its default instance, as the menu opens it) on the given grid lines.</summary>
    Private Shared Function Aplicar(action As String, lines As Object, Optional done As Func(Of Boolean) = Nothing) As List(Of String)
        ' A fresh instance per call, so an action chosen or a grid filled by an earlier call
        ' cannot carry over.
        Dim screen = DefaultForm("BitacoraFacturacionListo", fresh:=True)
        screen.Show()
        Dim grid = DirectCast(screen.Controls.Find("DataGridView1", True)(0), DataGridView)
        ' A string is typed into the search box, so "A,B" searches two references, and every row
        ' found is ticked. Anything else is bound as the grid's DataSource, skipping the search;
        ' Lines builds such a table with its own chk column.
        If TypeOf lines Is String Then
            screen.Controls.Find("SearchTxt", True)(0).Text = lines
            DirectCast(screen.Controls.Find("Button3", True)(0), Button).PerformClick()
            For Each r As DataGridViewRow In grid.Rows
                r.Cells("chk").Value = True
            Next
        Else
            grid.DataSource = lines
        End If
        Dim actions = DirectCast(screen.Controls.Find("ActionMerchantCB", True)(0), Telerik.WinControls.UI.RadDropDownList)
        ' The action is chosen by its display text; First throws if the list has no such item.
        actions.SelectedIndex = actions.Items.IndexOf(actions.Items.First(Function(i) i.Text = action))
        Dim t As New Timer
        ' The timer must run before the click, since the action's dialogs are modal and
        ' PerformClick only returns once they close.
        Dim seen = AnswerBoxes(t)
        Application.DoEvents()
        DirectCast(screen.Controls.Find("Button2", True)(0), Button).PerformClick()
        ' Waits up to 40 seconds for a "Facturas enviadas" or "No hay pedidos" message, or for
        ' done to return True. Running out of time does not fail here; the caller's assertions do.
        Dim until = Date.Now.AddSeconds(40)
        Do While Date.Now < until AndAlso Not (seen.Any(Function(s) s.StartsWith("Facturas enviadas") OrElse s.Contains("No hay pedidos")) OrElse (done IsNot Nothing AndAlso done()))
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        ' Keeps pumping for 1.5 seconds more, so a box shown after the ending message is still
        ' answered before the timer stops.
        until = Date.Now.AddSeconds(1.5)
        Do While Date.Now < until
            Application.DoEvents()
        Loop
        t.Stop()
        ' Its dialogs ended, the screen is usable again.
        Assert.True(screen.Enabled)
        screen.Close()
        Return seen
    End Function

    ''' <summary>
    ''' One row in the shape of the screen's grid: four text columns and a Boolean chk. Passing
    ''' chk:=False gives a row that is not ticked.
    ''' </summary>
    Private Shared Function Lines(soid As Integer, reference As String, Optional chk As Boolean = True) As DataTable
        Dim dt As New DataTable
        For Each c In {"sale_order_id", "reference_order_number", "customer_name", "date_add"}
            dt.Columns.Add(c)
        Next
        dt.Columns.Add("chk", GetType(Boolean))
        dt.Rows.Add(soid, reference, "Mercadolibre", Date.Today.ToString("MM/dd/yyyy HH:mm:ss"), chk)
        Return dt
    End Function

    ''' <summary>Mercadolibre orders of one line each that the screen's search finds by their reference.</summary>
    Private Shared Function SearchableOrders(ParamArray refs() As String) As Integer()
        ' A new user per call, whose name and e-mail are one GUID, plus a new supplier. Every
        ' order gets this user, customer 27 (the customer of the folio row in FacListo) and
        ' carrier 1, and its product gets the supplier.
        Dim user = Db("INSERT INTO `user` (user_name, email, active) VALUES (@p0, @p0, 1); SELECT LAST_INSERT_ID()", Guid.NewGuid().ToString("N"))
        Dim supplier = Db("INSERT INTO supplier (supplier_name, active) VALUES ('EINV Proveedor', 1); SELECT LAST_INSERT_ID()")
        Return refs.Select(Function(r)
                               Dim soid = NewOrder(r, "MEDELLIN")
                               Db("UPDATE sale_order_header SET customer_id = 27, user_id = @p1, carrier_id = 1 WHERE sale_order_id = @p0", soid, user)
                               Db("UPDATE product p JOIN sale_order_detail d ON d.product_id = p.product_id SET p.supplier_id = @p1 WHERE d.sale_order_id = @p0", soid, supplier)
                               Return soid
                           End Function).ToArray()
    End Function

    ''' <summary>SearchableOrders, each then invoiced on its own through "Fac.Cliente Final/Automatica".</summary>
    Private Shared Function InvoicedOrders(ParamArray refs() As String) As Integer()
        ' Each order is invoiced in its own Aplicar call from a one-row table, so each holds its
        ' own invoice before a test credits or exports it.
        Dim soids = SearchableOrders(refs)
        For i = 0 To refs.Length - 1
            Aplicar("Fac.Cliente Final/Automatica", Lines(soids(i), refs(i)))
        Next
        Return soids
    End Function

    Private Shared Function SavedInvoice(soid As Integer) As Object
        ' Takes the row with the lowest document_number among the order's Tipo_Documento = 1 rows,
        ' or Nothing when none exist.
        Return Db("SELECT document_name FROM tbl_Siigo_Request WHERE sale_order_id = @p0 AND Tipo_Documento = 1 ORDER BY document_number LIMIT 1", soid)
    End Function

    <Fact>
    Public Sub AutomaticInvoicingRenewsAnExpiredTokenAndSavesTheInvoice()
        ' The stored token is set to 'caducado' first; the last assertion checks that invoicing
        ' left a different value behind.
        Db("UPDATE m_configuration SET value = 'caducado' WHERE name = 'SIIGO_TOKE_FACTURA'")
        Dim soid = NewOrder("EINV-AUTO-1", "MEDELLIN")
        Aplicar("Fac.Cliente Final/Automatica", Lines(soid, "EINV-AUTO-1"))
        Assert.StartsWith("FV-1-", Convert.ToString(SavedInvoice(soid)))
        Assert.NotEqual("caducado", Db("SELECT value FROM m_configuration WHERE name = 'SIIGO_TOKE_FACTURA'"))
    End Sub

    <Fact>
    Public Sub InvoiceForAnUnknownCityIsResentForBogota()
        Dim soid = NewOrder("EINV-CITY-1", "PUEBLO SIN DANE")
        Aplicar("Fac.Cliente Final/Automatica", Lines(soid, "EINV-CITY-1"))
        Assert.StartsWith("FV-1-", Convert.ToString(SavedInvoice(soid)))
    End Sub

    <Fact>
    Public Sub ClienteFinalWithNoLineTickedSaysSoAndSendsNothing()
        Dim soid = NewOrder("EINV-NONE-1", "CALI")
        ' With no line ticked, the "No hay pedidos seleccionados." box ends Aplicar's wait, and
        ' the order must have no invoice row.
        Dim seen = Aplicar("Fac.Cliente Final", Lines(soid, "EINV-NONE-1", chk:=False))
        Assert.Contains("No hay pedidos seleccionados.", seen)
        Assert.Null(SavedInvoice(soid))
    End Sub
    <Fact>
    Public Sub ClienteFinalInvoicesTwoSearchedOrdersInOneInvoice()
        Dim refs = {"CF1-" & Tag, "CF2-" & Tag}
        Dim soids = SearchableOrders(refs)
        ' Waits until the second order has rows under two distinct Ids, then checks that both
        ' orders carry the same document name.
        Aplicar("Fac.Cliente Final", String.Join(",", refs), Function() CInt(Db("SELECT COUNT(DISTINCT Id) FROM tbl_Siigo_Request WHERE sale_order_id = @p0", soids(1))) = 2)
        Assert.StartsWith("FV-1-", Convert.ToString(SavedInvoice(soids(0))))
        Assert.Equal(SavedInvoice(soids(0)), SavedInvoice(soids(1)))
    End Sub

    <Fact>
    Public Sub ClienteFinalInvoicesEachLineOfAnOrderAndTheSearchListsEachOnce()
        Dim ref = "CFL-" & Tag
        Dim soid = SearchableOrders(ref)(0)
        ' A second product copied from the first line's supplier, added as a second line of one
        ' unit at 100/119.
        Dim second = Db("INSERT INTO product (product_name, supplier_id) SELECT 'Base einv', p.supplier_id FROM product p JOIN sale_order_detail d ON d.product_id = p.product_id WHERE d.sale_order_id = @p0; SELECT LAST_INSERT_ID()", soid)
        Db("INSERT INTO sale_order_detail (sale_order_id, product_id, quantity, unit_price_tax_exc, unit_price_tax_inc) VALUES (@p0, @p1, 1, 100, 119)", soid, second)
        ' Waits for two invoice rows on the order. They must carry two distinct item codes, and
        ' searching the reference again must list exactly two grid rows.
        Aplicar("Fac.Cliente Final", ref, Function() CInt(Db("SELECT COUNT(*) FROM tbl_Siigo_Request WHERE sale_order_id = @p0 AND Tipo_Documento = 1", soid)) = 2)
        Assert.Equal(2L, Convert.ToInt64(Db("SELECT COUNT(DISTINCT item_code) FROM tbl_Siigo_Request WHERE sale_order_id = @p0 AND Tipo_Documento = 1", soid)))
        Dim screen = DefaultForm("BitacoraFacturacionListo", fresh:=True)
        screen.Show()
        screen.Controls.Find("SearchTxt", True)(0).Text = ref
        DirectCast(screen.Controls.Find("Button3", True)(0), Button).PerformClick()
        Assert.Equal(2, DirectCast(screen.Controls.Find("DataGridView1", True)(0), DataGridView).Rows.Count)
        screen.Close()
    End Sub

    <Fact>
    Public Sub ClienteFinalCreditsEachInvoicedOrderWithItsOwnNote()
        Dim refs = {"CFN1-" & Tag, "CFN2-" & Tag}
        Dim soids = InvoicedOrders(refs)
        ' Both orders were invoiced separately by InvoicedOrders; this run of "Fac.Cliente Final"
        ' over both is expected to credit each of them.
        Aplicar("Fac.Cliente Final", String.Join(",", refs), Function() CInt(Db("SELECT COUNT(DISTINCT Id) FROM tbl_Siigo_Request WHERE sale_order_id = @p0 AND Tipo_Documento = 1", soids(1))) = 2)
        For Each soid In soids
            ' Each order has exactly one credit-note Id, for the full 238 of its invoice.
            Assert.Equal("1 238.0000", CStr(Db("SELECT CONCAT(COUNT(DISTINCT Id), ' ', MAX(total)) FROM tbl_Siigo_Request WHERE sale_order_id = @p0 AND Tipo_Documento = 0", soid)))
        Next
        ' Joining the two orders' rows on Id must find nothing, so no credit note is shared
        ' between them.
        Assert.Equal(0L, Convert.ToInt64(Db("SELECT COUNT(*) FROM tbl_Siigo_Request a JOIN tbl_Siigo_Request b ON b.Id = a.Id WHERE a.sale_order_id = @p0 AND b.sale_order_id = @p1 AND a.Tipo_Documento = 0", soids(0), soids(1))))
    End Sub

    Private Shared Function CreditNote(soid As Integer) As Object
        ' "<document_name> <total>" of a credit-note row (Tipo_Documento = 0), or Nothing when
        ' there is none.
        Return Db("SELECT CONCAT(document_name, ' ', total) FROM tbl_Siigo_Request WHERE sale_order_id = @p0 AND Tipo_Documento = 0 LIMIT 1", soid)
    End Function

    <Fact>
    Public Sub NotaDeCreditoCreditsTheWholeInvoice()
        Dim ref = "NC-" & Tag
        Dim soid = SearchableOrders(ref)(0)
        ' One unit instead of two, so the whole-invoice credit note is expected to total 119.
        Db("UPDATE sale_order_detail SET quantity = 1 WHERE sale_order_id = @p0", soid)
        Aplicar("Fac.Cliente Final/Automatica", Lines(soid, ref))
        Aplicar("Notas de Credito", ref, Function() CreditNote(soid) IsNot Nothing)
        Assert.EndsWith(" 119.0000", CreditNote(soid))
    End Sub

    <Fact>
    Public Sub NcParcialCreditsTheAmountTyped()
        Dim ref = "NCP-" & Tag
        Dim soid = InvoicedOrders(ref)(0)
        ' The amount comes from the NC_XMONTO form that AnswerBoxes fills with 50.
        Aplicar("NC Parcial", ref, Function() CreditNote(soid) IsNot Nothing)
        Assert.EndsWith(" 50.0000", CreditNote(soid))
    End Sub

    <Fact>
    Public Sub NcMasivaCreditsAnInvoiceOfTwoUnitsForItsTotal()
        Dim ref = "NCM-" & Tag
        Dim soid = InvoicedOrders(ref)(0)
        ' The invoice holds 2 × 119, so the note is expected to total 238.
        Aplicar("NC MASIVA", ref, Function() CreditNote(soid) IsNot Nothing)
        Assert.EndsWith(" 238.0000", CreditNote(soid))
    End Sub

    <Fact>
    Public Sub ExportacionPdfWritesTheInvoicePdfOrAZipOfThem()
        Dim refs = {"PDF1-" & Tag, "PDF2-" & Tag}
        Dim soids = InvoicedOrders(refs)
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), refs(0) & ".pdf")
        ' One reference: the Save dialog's proposed name, moved into the temp folder, must become
        ' a file that starts with "%PDF".
        Aplicar("Exportacion PDF", refs(0), Function() IO.File.Exists(file))
        Assert.Equal("%PDF", IO.File.ReadAllText(file).Substring(0, 4))
        ' Two orders: a ZIP in the chosen folder (Workbook names it here) with each invoice's PDF.
        Workbook = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "PDF-" & Tag)).FullName
        Dim zip = Function() IO.Directory.GetFiles(Workbook, "*.zip").FirstOrDefault()
        Aplicar("Exportacion PDF", String.Join(",", refs), Function() zip() IsNot Nothing AndAlso IO.Directory.GetDirectories(Workbook).Length = 0)
        Dim unzipped = IO.Path.Combine(Workbook, "x")
        IO.Compression.ZipFile.ExtractToDirectory(zip(), unzipped)
        ' Sorted names must equal the references plus ".pdf"; "PDF1-" sorts before "PDF2-", so the
        ' order matches refs.
        Assert.Equal(refs.Select(Function(r) r & ".pdf"), IO.Directory.GetFiles(unzipped).Select(AddressOf IO.Path.GetFileName).OrderBy(Function(n) n))
        For i = 0 To 1
            Dim page = New iTextSharp.text.pdf.PdfReader(IO.Path.Combine(unzipped, refs(i) & ".pdf")).GetPageContent(1)
            ' The raw content stream of page 1 must draw the invoice's document name as a literal
            ' string ending in ")Tj".
            Assert.Contains($" {SavedInvoice(soids(i))})Tj", Text.Encoding.ASCII.GetString(page))
        Next
    End Sub

    ''' <summary>Logs in (ModelUser.ds_userinfo, as Loginfrm does) as the seller of the order.</summary>
    Private Shared Sub LogInAsSeller(soid As Integer, reinvoicing As Integer)
        ' The sales_reinvoicing flag is set on the order's user before that user's row is loaded
        ' into ModelUser.ds_userinfo.
        Db("UPDATE `user` SET sales_reinvoicing = @p1 WHERE user_id = (SELECT user_id FROM sale_order_header WHERE sale_order_id = @p0)", soid, reinvoicing)
        Dim cmd As New MySqlCommand("SELECT * FROM `user` WHERE user_id = (SELECT user_id FROM sale_order_header WHERE sale_order_id = @s)")
        cmd.Parameters.AddWithValue("@s", soid)
        ModelUser.ds_userinfo = ModelMain._GetDataSet(cmd, "ds_userinfo")
    End Sub

    ''' <summary>Servicio a Clientes › Bitacora Ventas SC (or the screen named): searches the reference, ticks its lines and clicks the button.</summary>
    Private Shared Function VentasCS(reference As String, button As String, done As Func(Of Boolean), Optional screenName As String = "BitacoraVentasCS") As List(Of String)
        ' Unlike Aplicar, the existing default instance is reused, not replaced.
        Dim screen = DefaultForm(screenName)
        screen.Show()
        screen.Controls.Find("SearchTxt", True)(0).Text = reference
        DirectCast(screen.Controls.Find("Button3", True)(0), Button).PerformClick()
        For Each r As DataGridViewRow In DirectCast(screen.Controls.Find("DataGridView1", True)(0), DataGridView).Rows
            r.Cells("chk").Value = True
        Next
        Dim t As New Timer
        Dim seen = AnswerBoxes(t)
        ' Raised as Click, since the designer hides and disables the Listo buttons.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(screen.Controls.Find(button, True)(0), {EventArgs.Empty})
        Dim until = Date.Now.AddSeconds(30)
        ' Busy wait of up to 30 seconds for done. A timeout is not reported here; the caller's
        ' assertions catch it.
        Do While Date.Now < until AndAlso Not done()
            Application.DoEvents()
        Loop
        t.Stop()
        ' Its dialogs ended, the screen is usable again.
        Assert.True(screen.Enabled)
        screen.Close()
        Return seen
    End Function

    <Fact>
    Public Sub ExcelListoWritesTheTickedLines()
        Dim ref = "XL-" & Tag
        Dim soid = SearchableOrders(ref)(0)
        ' The test uses this fixed folder. A snapshot of its existing files lets Single pick out
        ' the one new workbook, and it throws if more than one appears.
        Dim folder = IO.Directory.CreateDirectory("C:/MerchantExportCOL").FullName
        Dim before = IO.Directory.GetFiles(folder, "Listo_*.xlsx")
        VentasCS(ref, "btnExportarListo", Function() IO.Directory.GetFiles(folder, "Listo_*.xlsx").Length > before.Length)
        Dim file = IO.Directory.GetFiles(folder, "Listo_*.xlsx").Except(before).Single()
        Using wb As New ClosedXML.Excel.XLWorkbook(file)
            Assert.Contains(wb.Worksheet(1).CellsUsed(), Function(c) c.GetString() = ref)
        End Using
    End Sub

    <Fact>
    Public Sub EnviarAfSendsEachLineToAutoFacturaAndLogsTheAnswer()
        Dim ref = "AF-" & Tag
        Dim soid = SearchableOrders(ref)(0)
        Db("UPDATE product p JOIN sale_order_detail d ON d.product_id = p.product_id SET p.category_id = '43211500' WHERE d.sale_order_id = @p0", soid)
        LogInAsSeller(soid, reinvoicing:=0)
        ' The grid of a fresh log instance is taken first; its first row must show the order id
        ' and "OK".
        Dim log = DirectCast(DefaultForm("WarehouseDeliveryOrderListLog", fresh:=True).Controls.Find("DataGridView1", True)(0), DataGridView)
        VentasCS(ref, "Button1", Function() log.Rows.Count > 0)
        Assert.Equal({soid.ToString(), "OK"}, {log.Rows(0).Cells(0).Value, log.Rows(0).Cells(1).Value})
    End Sub

    <Fact>
    Public Sub EnviarAfOfTheListoLogSendsAProductNameWithAnAmpersandWhole()
        Dim ref = "AFL-" & Tag
        Dim soid = SearchableOrders(ref)(0)
        ' With the name "Lampara & Base", the request must hold "%26" with "+" for spaces, meaning
        ' the ampersand was form-encoded and not taken as a separator.
        Db("UPDATE product p JOIN sale_order_detail d ON d.product_id = p.product_id SET p.category_id = '43211500', p.product_name = 'Lampara & Base' WHERE d.sale_order_id = @p0", soid)
        LogInAsSeller(soid, reinvoicing:=1)
        Dim sent = Function() Db("SELECT request_str FROM autofactura_request WHERE sale_order_id = @p0", soid)
        VentasCS(ref, "Button1", Function() sent() IsNot Nothing, "BitacoraFacturacionListo")
        Assert.Contains("_Lampara+%26+Base", Convert.ToString(sent()))
    End Sub

    <Fact>
    Public Sub EnviarListoMarksEachTickedLineAsSentToListo()
        Dim ref = "EL-" & Tag
        Dim soid = SearchableOrders(ref)(0)
        Db("UPDATE product p JOIN sale_order_detail d ON d.product_id = p.product_id SET p.category_id = '43211500' WHERE d.sale_order_id = @p0", soid)
        LogInAsSeller(soid, reinvoicing:=0)
        Dim sent = Function() Db("SELECT response_str FROM autofactura_request WHERE sale_order_id = @p0", soid)
        VentasCS(ref, "BtnEnviarListo", Function() sent() IsNot Nothing)
        ' The response must be exactly "OK: ENVIADO A LISTO".
        Assert.Equal("OK: ENVIADO A LISTO", sent())
    End Sub

    <Fact>
    Public Sub FacListoCertifiesAConsolidatedInvoiceOnTheNextFolio()
        Dim ref = "FL-" & Tag
        Dim soid = SearchableOrders(ref)(0)
        Dim serie = "T" & Tag.Substring(Tag.Length - 6)
        ' A new serie with folio 1 and estatus 1 for customer 27, the customer given to every
        ' searchable order.
        Db("INSERT INTO sale_order_folio_listo (serie, folio, id_customer, invoice_type_id, estatus) VALUES (@p0, 1, 27, 1, 1)", serie)
        LogInAsSeller(soid, reinvoicing:=1)
        Dim saved = Function() Db("SELECT CONCAT_WS('|', serie, folio, invoice_total, UUID) FROM listo_request WHERE sale_order_id = @p0", soid)
        VentasCS(ref, "btnFacturaListo", Function() saved() IsNot Nothing)
        ' The certified invoice must take that serie and folio 1 with total 238, and the folio row
        ' must be left at estatus 0.
        Assert.StartsWith(serie & "|1|238", Convert.ToString(saved()))
        Assert.Equal(0, CInt(Db("SELECT estatus FROM sale_order_folio_listo WHERE serie = @p0", serie)))
    End Sub

    ''' <summary>A one-sheet workbook whose first row names the columns.</summary>
    Private Shared Sub MakeWorkbook(ParamArray rows()() As Object)
        ' Named after the second row's first cell (the order id), so at least one data row must
        ' follow the header. Every value is written as text.
        Workbook = IO.Path.Combine(IO.Path.GetTempPath(), "einv-" & Tag & "-" & rows(1)(0).ToString() & ".xlsx")
        Using wb As New ClosedXML.Excel.XLWorkbook()
            Dim ws = wb.Worksheets.Add("Hoja1")
            For r = 0 To rows.Length - 1
                For c = 0 To rows(r).Length - 1
                    ws.Cell(r + 1, c + 1).Value = rows(r)(c).ToString()
                Next
            Next
            wb.SaveAs(Workbook)
        End Using
    End Sub

    Private Shared Function AfAnswer(soid As Integer) As Object
        ' Only answers whose source is 'XLS' are read.
        Return Db("SELECT response_str FROM autofactura_request WHERE sale_order_id = @p0 AND source = 'XLS'", soid)
    End Function

    <Fact>
    Public Sub ImpoExcelRecordsTheInvoicesOfTheWorkbook()
        Dim ref = "IX-" & Tag
        Dim soid = SearchableOrders(ref)(0)
        ' The answer must echo the workbook's factura value after "OK: ".
        MakeWorkbook({"sale_order_id", "reference_order_number", "factura"}, {soid, ref, "F-" & Tag})
        VentasCS(ref, "cmdImportarExcel", Function() AfAnswer(soid) IsNot Nothing)
        Assert.Equal("OK: F-" & Tag, AfAnswer(soid))
    End Sub

    <Fact>
    Public Sub EnvExcAfSendsTheWorkbookLinesToAutoFactura()
        Dim ref = "EX-" & Tag
        Dim soid = SearchableOrders(ref)(0)
        ' One workbook line: the order, its reference, stock code, description, price 100 and
        ' quantity 2.
        MakeWorkbook({"sale_order_id", "reference_order_number", "stock_id", "description", "price", "qty"}, {soid, ref, "43211500", "Lampara", "100", "2"})
        VentasCS(ref, "cmdImportarAF", Function() AfAnswer(soid) IsNot Nothing)
        Assert.StartsWith("OK: ", Convert.ToString(AfAnswer(soid)))
    End Sub
End Class
