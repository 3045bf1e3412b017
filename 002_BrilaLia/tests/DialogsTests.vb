' Tests of the dialogs that existing screens open: the supervisor check, a picker, a transfer.
' Modal dialogs are answered from a Timer that finds them in Application.OpenForms.
Imports System.Reflection

Public Class DialogsTests
    ''' <summary>
    ''' A modal box left open for a minute, which no step answers, is closed, so that its test fails instead of
    ''' holding up the whole run. Started once, with the first use of these helpers.
    ''' </summary>
    Shared Sub New()
        ' Maps each modal form to when it was first seen; only the watchdog thread reads and
        ' writes it.
        Dim seen As New Dictionary(Of Form, Date)
        Dim watchdog As New Threading.Thread(Sub()
                                                 Do
                                                     ' Checked every five seconds, so a box is closed
                                                     ' between 60 and about 65 seconds after it appears.
                                                     Threading.Thread.Sleep(5000)
                                                     Try
                                                         For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                                             ' Only visible modal forms are timed; MDI children
                                                             ' and hidden forms are never closed here.
                                                             If Not (f.Visible AndAlso f.Modal) Then Continue For
                                                             If Not seen.ContainsKey(f) Then seen(f) = Date.Now
                                                             ' The watchdog runs off the UI thread, so Close is
                                                             ' posted with BeginInvoke to run on the form's own
                                                             ' thread; the entry is removed first so the same
                                                             ' form is not posted twice.
                                                             If Date.Now - seen(f) > TimeSpan.FromSeconds(60) Then seen.Remove(f) : f.BeginInvoke(New Action(AddressOf f.Close))
                                                         Next
                                                     Catch ex As InvalidOperationException
                                                         ' The list of open forms changed meanwhile: look again next time.
                                                     End Try
                                                 Loop
                                             End Sub) With {.IsBackground = True}
        ' IsBackground lets the test process exit while this endless loop still runs.
        watchdog.Start()
    End Sub

    Friend Shared Function Db(sql As String, ParamArray p() As Object) As Object
        Using cn As New MySqlConnection(Configuration.ConfigurationManager.ConnectionStrings("merchantu").ConnectionString)
            cn.Open()
            Using cmd As New MySqlCommand(sql, cn)
                For i As Integer = 0 To p.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, p(i))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>Acts on the named open forms in turn; each act is posted, so a modal box it opens does not stop the ticks.
    ''' The main window is never one of them (it has no name, like Mono's message box).</summary>
    Friend Shared Sub Answer(ParamArray steps() As (Name As String, Act As Action(Of Form)))
        ' Index of the next step; the tick lambda captures it, so steps are matched strictly in
        ' the order given.
        Dim i As Integer = 0
        ' A Windows Forms timer ticks on the UI thread, and it keeps ticking while a modal dialog
        ' runs its own message loop, which is how steps reach dialogs that a blocked click has
        ' opened.
        Dim t As New Timer With {.Interval = 150}
        AddHandler t.Tick, Sub()
                               ' Once every step has acted the timer stops itself; until then it
                               ' keeps looking every 150 ms.
                               If i >= steps.Length Then t.Stop() : Return
                               ' The last open form with the step's name that is visible and is
                               ' not the MDI container; a step named "" matches unnamed message
                               ' boxes. When none matches yet the tick returns and looks again.
                               Dim f As Form = Application.OpenForms.Cast(Of Form)().ToList().LastOrDefault(Function(x) x.Name = steps(i).Name AndAlso x.Visible AndAlso Not x.IsMdiContainer)
                               If f Is Nothing Then Return
                               ' Advanced before the act is posted, so the next tick cannot match
                               ' the same form for the same step.
                               i += 1
                               Dim act As Action(Of Form) = steps(i - 1).Act
                               ' Posted instead of called, so the tick returns at once; an act
                               ' that clicks a button opening another modal box would otherwise
                               ' block the timer inside its own tick.
                               f.BeginInvoke(act, f)
                           End Sub
        t.Start()
    End Sub

    ''' <summary>
    ''' Starts the program's main window as the user logs in (MDIParent1_Load shows Loginfrm), clicks a menu item
    ''' (runs its handler) and returns its screen; mdi is the main window, for the caller to close.
    ''' </summary>
    Friend Shared Function OpenFromMenu(user As String, password As String, handler As String, screen As String, ByRef mdi As Form) As Form
        ' Queued before the main window is shown, because its Load shows Loginfrm modally and Show
        ' does not return until the login is answered.
        Answer(("Loginfrm", Sub(f)
                                Find(f, "UserTxt").Text = user
                                Find(f, "PasswordTxt").Text = password
                                Click(f, "LoginBtn")
                            End Sub))
        ' Reads the project's internal My.Forms object by reflection, so the main window is the
        ' program's own default instance, the one its code reaches as MDIParent1.
        Dim forms As Object = GetType(MDIParent1).Assembly.GetType("BrilaLia.My.MyProject").GetProperty("Forms", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        mdi = forms.GetType().GetProperty("MDIParent1").GetValue(forms)
        mdi.Show()
        ' Calls the private menu handler with the main window as sender, as a click on the hidden
        ' item would.
        mdi.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(mdi, {mdi, EventArgs.Empty})
        ' The opened screen is the last MDI child with that name; Last throws when the handler
        ' opened none.
        Return mdi.MdiChildren.Last(Function(f) f.Name = screen)
    End Function

    Friend Shared Function Find(f As Form, name As String) As Control
        ' Searches child controls at every depth; indexing the empty result throws when no control
        ' has the name.
        Return f.Controls.Find(name, True)(0)
    End Function

    Friend Shared Sub Click(f As Form, name As String)
        ' Throws when the named control is not a Button; PerformClick raises Click as a user's
        ' click would.
        DirectCast(Find(f, name), Button).PerformClick()
    End Sub

    ''' <summary>Clicks the button; a message box that it opens (Mono's has no name), such as "Sin resultados", is closed with OK.</summary>
    Friend Shared Sub ClickClosingBoxes(f As Form, name As String)
        Dim boxes As New Timer With {.Interval = 150}
        ' Each tick sets DialogResult OK on every visible unnamed form other than the main window,
        ' which ends a modal box; it ticks inside the box's modal loop while the click below is
        ' still running.
        AddHandler boxes.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(m) m.Name = "" AndAlso m.Visible AndAlso Not m.IsMdiContainer).ToList().ForEach(Sub(m) m.DialogResult = DialogResult.OK)
        boxes.Start()
        Click(f, name)
        ' Stopped once the click returns, so boxes opened afterwards are left for other steps.
        boxes.Stop()
    End Sub

    ''' <summary>A key pressed on the control as the message loop hands it on: first the forms' command keys, then KeyDown.</summary>
    Friend Shared Sub PressKey(c As Control, key As Keys)
        ' &H100 is the Windows WM_KEYDOWN message, with the key as its wParam.
        Dim m As Message = Message.Create(c.Handle, &H100, New IntPtr(key), IntPtr.Zero)
        ' PreProcessMessage gives forms and controls their command-key handling first; only when
        ' it reports the key unhandled is the protected OnKeyDown called by reflection, raising
        ' KeyDown as the message loop would.
        If Not c.PreProcessMessage(m) Then GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {New KeyEventArgs(key)})
    End Sub

    ''' <summary>A double click on a grid's cell, as the user's: the grid raises CellDoubleClick.</summary>
    Friend Shared Sub DoubleClick(grid As DataGridView, column As Integer, row As Integer)
        ' OnCellDoubleClick is protected, so it is called by reflection with the column and row
        ' indexes.
        GetType(DataGridView).GetMethod("OnCellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {New DataGridViewCellEventArgs(column, row)})
    End Sub

    ''' <summary>The program's default instance (My.Forms) of the named screen, which its menu and callers use.</summary>
    Private Shared Function DefaultForm(name As String) As Form
        Dim myProject As Type = GetType(LoginAlphaLevel).Assembly.GetType("BrilaLia.My.MyProject")
        Dim forms As Object = myProject.GetProperty("Forms", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        ' The property getter of My.Forms creates the instance on first use, so the test and the
        ' program's code share the same form object.
        Return forms.GetType().GetProperty(name).GetValue(forms)
    End Function

    ''' <summary>A status label of MDIParent1 (AlphaLevelLBL, which LoginAlphaLevel writes to; UserID_lbl).</summary>
    Private Shared Function MdiLabel(Optional name As String = "AlphaLevelLBL") As ToolStripItem
        ' Searches the status strips of the default main window for the item name; First throws
        ' when no strip has it.
        Return DefaultForm("MDIParent1").Controls.OfType(Of StatusStrip)().SelectMany(Function(s) s.Items.Find(name, True)).First()
    End Function

    Private Shared Function SupervisorLogin(password As String) As String
        ' Deleting before inserting lets both supervisor tests reuse one user, whose alpha_level
        ' is 2.
        Db("DELETE FROM `user` WHERE user_name = 'dlg_supervisor'")
        Db("INSERT INTO `user` (user_name, user_fullname, email, password, alpha_level, active) VALUES ('dlg_supervisor', 'Supervisor DLG', 'dlg_supervisor@test.local', 'dlg-secreto', 2, 1)")
        Dim label As ToolStripItem = MdiLabel()
        ' Set to 9 first, so the asserted value can only be one the dialog wrote.
        label.Text = "9"
        Dim login As Action(Of Form) = Sub(f)
                                           Find(f, "UserTxt").Text = "dlg_supervisor"
                                           Find(f, "PasswordTxt").Text = password
                                           Click(f, "Button1")
                                       End Sub
        If password = "dlg-secreto" Then
            Answer(("LoginAlphaLevel", login))
        Else
            ' With a wrong password the login is tried, the error box closed, and Button2 pressed
            ' on the still-open dialog so ShowDialog returns.
            Answer(("LoginAlphaLevel", login), ("RadMessageBoxForm", Sub(f) f.Close()), ("LoginAlphaLevel", Sub(f) Click(f, "Button2")))
        End If
        Try
            Using dlg As New LoginAlphaLevel
                dlg.ShowDialog()
            End Using
            ' Read after the dialog closes: "2" after the right password, the supervisor's
            ' alpha_level, and "0" after a wrong one.
            Return label.Text
        Finally
            ' Reset to 0 so later tests that read the level start from it.
            label.Text = "0"
        End Try
    End Function

    <Fact>
    Public Sub WrongSupervisorPasswordLeavesLevelZero()
        Assert.Equal("0", SupervisorLogin("mala"))
    End Sub

    <Fact>
    Public Sub SupervisorCredentialsSetTheirLevel()
        Assert.Equal("2", SupervisorLogin("dlg-secreto"))
    End Sub

    <Fact>
    Public Sub OperatorPickerHandsBackTheOperatorId()
        Db("DELETE FROM operator WHERE fullname = 'DLG Operador Prueba'")
        ' The delete at 319 clears earlier runs, so exactly one row carries this name and
        ' PickRow-style matching finds the new id.
        Dim id As Integer = CInt(Db("INSERT INTO operator (fullname, active) VALUES ('DLG Operador Prueba', 1); SELECT LAST_INSERT_ID()"))
        Using caller As New WarehousePurchaseOrderList
            ' Shown before the picker opens, since the assertion reads the operator_id the dialog
            ' leaves on this open list.
            caller.Show()
            Answer(("WarehouseOperadorEnRuta", Sub(f)
                                                   Dim grid As DataGridView = Find(f, "DataGridView1")
                                                   grid.CurrentCell = grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells("Operador").Value) = "DLG Operador Prueba").Cells("Operador")
                                                   Click(f, "Button1")
                                               End Sub))
            Using dlg As New WarehouseOperadorEnRuta
                dlg.ShowDialog()
            End Using
            Assert.Equal(id, caller.operator_id)
        End Using
    End Sub

    <Fact>
    Public Sub NewTransferIsSavedWithItsLines()
        Dim sku As String = "DLG-TR-" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim product_id As Integer = CInt(Db("INSERT INTO product (product_name, seller_sku, active) VALUES ('Producto DLG transferencia', @p0, 1); SELECT LAST_INSERT_ID()", sku))
        Dim locations As New List(Of String)
        For Each n As Integer In {0, 1}
            ' OFFSET 0 and 1 give the first two active locations by location_id, in the text the
            ' combo boxes list.
            locations.Add(CStr(Db("SELECT CONCAT(warehouse_name, ' - ', location_name) FROM mu_v_locationinfo WHERE active = 1 ORDER BY location_id LIMIT 1 OFFSET " & n)))
        Next
        Using f As New WarehouseTransferForm
            f.Show()
            Find(f, "ReferenceTxt").Text = sku
            For Each cb In {(Find(f, "SourceCB"), locations(0)), (Find(f, "DestinationCB"), locations(1))}
                Dim combo As ComboBox = cb.Item1
                ' FindStringExact gives -1 when the text is not listed, which leaves the combo
                ' without a selection.
                combo.SelectedIndex = combo.FindStringExact(cb.Item2)
            Next
            ' The same SKU is added twice, 2 then 1; the assertion at 359 expects one line of 3,
            ' so the screen merges repeated SKUs.
            For Each qty In {"2", "1"}
                Find(f, "SkuTxt").Text = sku
                Find(f, "QtyTxt").Text = qty
                Click(f, "Button1")
            Next
            ' Queued before Button2 so the box it opens after saving is closed and the click
            ' returns.
            Answer(("RadMessageBoxForm", Sub(m) m.Close()))
            Click(f, "Button2")
            Dim transfer_id As Integer = CInt(Db("SELECT transfer_id FROM transfer_header WHERE reference = @p0", sku))
            ' The screen writes the new transfer's id, found by reference, into TransferIDTxt.
            Assert.Equal(CStr(transfer_id), Find(f, "TransferIDTxt").Text)
            Assert.Equal("1 3", CStr(Db("SELECT CONCAT(COUNT(*), ' ', SUM(quantity)) FROM transfer_detail WHERE transfer_id = @p0 AND product_id = @p1", transfer_id, product_id)))
        End Using
    End Sub

    ''' <summary>A data-grid row whose named cell shows the text, made current (as a user's click).</summary>
    Private Shared Sub PickRow(f As Form, column As String, text As String)
        Dim grid As DataGridView = Find(f, "DataGridView1")
        ' First throws when no row's cell shows the text, so a missing row fails the test at once.
        grid.CurrentCell = grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(column).Value) = text).Cells(column)
    End Sub

    <Fact>
    Public Sub PurchaseOrderLineIsReceivedIntoThePickedLocation()
        Dim tag As String = "DLG-RC-" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim product_id = Db("INSERT INTO product (product_name, seller_sku, active) VALUES ('Producto DLG recepcion', @p0, 1); SELECT LAST_INSERT_ID()", tag)
        Dim location_id = Db("INSERT INTO location (location_name, barcode, warehouse_id) VALUES (@p0, @p0, 1); SELECT LAST_INSERT_ID()", tag)
        Dim supplier_id = Db("INSERT INTO supplier (supplier_name) VALUES (@p0); SELECT LAST_INSERT_ID()", tag)
        Dim po_id = Db("INSERT INTO purchase_order_header (company_id, supplier_id, reference, purchase_order_status_id) VALUES (1, @p0, @p1, 6); SELECT LAST_INSERT_ID()", supplier_id, tag)
        ' One line of 3 units, so receiving all 3 is checked both on the line and in stock_move.
        Db("INSERT INTO purchase_order_detail (purchase_order_id, product_id, quantity, unit_cost_tax_exc, unit_cost_tax_inc, purchase_order_status_id) VALUES (@p0, @p1, 3, 100, 116, 6)", po_id, product_id)
        ' The screen makes itself a child of the main window, shown here past the login (UserID_lbl set).
        Dim mdi As Form = DefaultForm("MDIParent1")
        ' Setting UserID_lbl stands for a finished login, so showing the main window does not stop
        ' at Loginfrm.
        MdiLabel("UserID_lbl").Text = "1"
        mdi.Show()
        ' As WarehousePurchaseOrderList's double click opens it.
        Dim f As Form = DefaultForm("WarehousePurchaseOrderForm")
        ' Both labels are filled before Show, as the list's double click does, because the form
        ' reads them when it loads.
        Find(f, "SourceLBL").Text = "0"
        Find(f, "PurchaseOrderIdTXT").Text = CStr(po_id)
        f.Show()
        ' The user ticks the line and types the quantity received.
        Dim line As DataGridViewRow = DirectCast(Find(f, "DataGridView1"), DataGridView).Rows(0)
        line.Cells("chk").Value = True
        line.Cells("quantity_rec").Value = 3
        ' The steps in order: the unnamed box with a TextBox gets the tag, which the assertion at
        ' 413 reads back as invoice_nbr; the confirmation is answered Yes; the location picker
        ' picks the new location; the last unnamed box is closed.
        Answer(("", Sub(b)
                        b.Controls.OfType(Of TextBox)().First().Text = tag
                        b.AcceptButton.PerformClick()
                    End Sub),
               ("RadMessageBoxForm", Sub(m) Click(m, "btnYes")),
               ("WarehousePurchaseOrderRecLocationList", Sub(d)
                                                             PickRow(d, "Ubicacion", tag)
                                                             Click(d, "Button1")
                                                         End Sub),
               ("", Sub(m) m.Close()))
        ' The screen disposes itself after the receipt: no error follows it.
        Dim errors As New List(Of Exception)
        ' Exceptions raised in the message loop after the screen disposes itself reach
        ' Application.ThreadException instead of this test, so they are collected here.
        Dim onError As Threading.ThreadExceptionEventHandler = Sub(s, e) errors.Add(e.Exception)
        AddHandler Application.ThreadException, onError
        Click(f, "Button1")
        ' Pumps messages for one second so queued work after the receipt runs while the handler is
        ' still attached.
        Dim until As Date = Date.Now.AddSeconds(1)
        Do While Date.Now < until
            Application.DoEvents()
        Loop
        RemoveHandler Application.ThreadException, onError
        ' The screen may already have disposed itself; calling Dispose on a disposed form does
        ' nothing.
        f.Dispose()
        mdi.Close()
        ' Joining distinct messages makes a failure show every error raised, not just that one
        ' occurred.
        Assert.Equal("", String.Join(" ", errors.Select(Function(x) x.Message).Distinct()))
        ' Expects status 2, all 3 units received and the tag typed at 391 as the invoice number.
        Assert.Equal("2 3 " & tag, CStr(Db("SELECT CONCAT(purchase_order_status_id, ' ', quantity_rec, ' ', invoice_nbr) FROM purchase_order_detail WHERE purchase_order_id = @p0", po_id)))
        ' The 3 units move into the location picked at 396, with the purchase order id as source.
        Assert.Equal(3, CInt(Db("SELECT SUM(quantity) FROM stock_move WHERE product_id = @p0 AND destination_location_id = @p1 AND source = @p2", product_id, location_id, po_id)))
    End Sub

    <Fact>
    Public Sub PurchaseOrderIsCancelledWithTheReasonPicked()
        Dim tag As String = "DLG-CN-" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' Status 1 with no detail lines; the tag as reference makes the search at 424 find only
        ' this order.
        Dim po_id = Db("INSERT INTO purchase_order_header (company_id, reference, purchase_order_status_id) VALUES (1, @p0, 1); SELECT LAST_INSERT_ID()", tag)
        Using f As New PurchaseOrderList
            f.Show()
            Find(f, "SearchTxt").Text = tag
            Click(f, "Button3")
            DirectCast(Find(f, "DataGridView1"), DataGridView).Rows(0).Cells("chk").Value = True
            ' Index 0 is the first action in the list.
            DirectCast(Find(f, "ActionMerchantCB"), Telerik.WinControls.UI.RadDropDownList).SelectedIndex = 0
            Answer(("RadMessageBoxForm", Sub(m) Click(m, "btnYes")),
                   ("PurchaseOrderCancelList", Sub(d)
                                                   PickRow(d, "Razon", "Precio incorrecto")
                                                   Find(d, "CommentsTxt").Text = "Precio distinto al pactado " & tag
                                                   Click(d, "Button1")
                                               End Sub),
                   ("", Sub(m) m.Close()))
            Click(f, "Button2")
        End Using
        ' Status 4, cancel type 3 from the reason picked, and the comment typed in the dialog.
        Assert.Equal("4 3 Precio distinto al pactado " & tag, CStr(Db("SELECT CONCAT(purchase_order_status_id, ' ', cancel_type, ' ', cancel_reason) FROM purchase_order_header WHERE purchase_order_id = @p0", po_id)))
    End Sub

    <Fact>
    Public Sub TraceabilityRowIsDeletedOnlyAfterTheSupervisorCheck()
        Dim tag As String = "DLG-SM-" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Db("DELETE FROM `user` WHERE user_name = 'dlg_supervisor'")
        Dim user_id = Db("INSERT INTO `user` (user_name, user_fullname, email, password, alpha_level, active) VALUES ('dlg_supervisor', 'Supervisor DLG', 'dlg_supervisor@test.local', 'dlg-secreto', 2, 1); SELECT LAST_INSERT_ID()")
        Dim product_id = Db("INSERT INTO product (product_name, seller_sku, active) VALUES ('Producto DLG trazabilidad', @p0, 1); SELECT LAST_INSERT_ID()", tag)
        Dim move_id = Db("INSERT INTO stock_move (product_id, source, source_location_id, destination_location_id, quantity, move_type_id, user_id) VALUES (@p0, 'DLG', 3, 4, 5, 1, @p1); SELECT LAST_INSERT_ID()", product_id, user_id)
        Dim f As Form = DefaultForm("WarehouseStockMoves")
        ' Level 0 makes the screen ask for the supervisor check before deleting.
        MdiLabel().Text = "0"
        ' The logged-in user id shown here is the one the assertion at 469 expects in deleted_by.
        MdiLabel("UserID_lbl").Text = CStr(user_id)
        Try
            f.Show()
            Find(f, "SearchTxt").Text = tag
            Click(f, "Button3")
            Dim grid As DataGridView = Find(f, "DataGridView1")
            ' Wrong password first, so the row must survive it before the right one deletes it.
            For Each password In {"mala", "dlg-secreto"}
                Dim login As Action(Of Form) = Sub(d)
                                                   Find(d, "UserTxt").Text = "dlg_supervisor"
                                                   Find(d, "PasswordTxt").Text = password
                                                   Click(d, "Button1")
                                               End Sub
                If password = "mala" Then
                    ' Wrong password: confirm Yes, log in, close the error box, then Button2 on
                    ' the still-open check; the last unnamed box is closed.
                    Answer(("RadMessageBoxForm", Sub(m) Click(m, "btnYes")), ("LoginAlphaLevel", login), ("RadMessageBoxForm", Sub(m) m.Close()),
                           ("LoginAlphaLevel", Sub(d) Click(d, "Button2")), ("", Sub(m) m.Close()))
                Else
                    ' Right password: confirm Yes, log in, answer Yes to the second box, then
                    ' close the unnamed box.
                    Answer(("RadMessageBoxForm", Sub(m) Click(m, "btnYes")), ("LoginAlphaLevel", login), ("RadMessageBoxForm", Sub(m) Click(m, "btnYes")), ("", Sub(m) m.Close()))
                End If
                ' The user selects the row and presses Delete.
                grid.Rows(0).Selected = True
                PressKey(grid, Keys.Delete)
                ' After the wrong password, "1 0 1": the move row stays, no log row, one grid row;
                ' after the right one, "0 1 0": deleted, logged with this user, grid empty.
                Assert.Equal(If(password = "mala", "1 0 1", "0 1 0"), CStr(Db("SELECT CONCAT((SELECT COUNT(*) FROM stock_move WHERE id = @p0), ' ', (SELECT COUNT(*) FROM stock_move_bitacora WHERE id = @p0 AND deleted_by = @p1), ' ', @p2)", move_id, user_id, grid.Rows.Count)))
            Next
        Finally
            ' Both labels are reset even on failure, since other tests read them from the shared
            ' main window.
            MdiLabel().Text = "0"
            MdiLabel("UserID_lbl").Text = "0"
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub StockMoveAdjustmentIsSavedFromTheTraceabilityScreen()
        Dim tag As String = "DLG-AJ-" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim user_id = Db("INSERT INTO `user` (user_name, active) VALUES (@p0, 1); SELECT LAST_INSERT_ID()", tag)
        Dim product_id = Db("INSERT INTO product (product_name, seller_sku, active) VALUES ('Producto DLG ajuste', @p0, 1); SELECT LAST_INSERT_ID()", tag)
        Dim location_id = Db("INSERT INTO location (location_name, barcode, warehouse_id) VALUES (@p0, @p0, 1); SELECT LAST_INSERT_ID()", tag)
        Dim f As Form = DefaultForm("WarehouseStockMoves")
        ' A supervisor's level: Ajuste opens without the check.
        MdiLabel().Text = "1"
        MdiLabel("UserID_lbl").Text = CStr(user_id)
        Try
            f.Show()
            Answer(("WarehouseStockMoveChange", Sub(d)
                                                    ' Selecting both the location and the product text,
                                                    ' quantity and comment, then Agregar before Guardar,
                                                    ' mirrors the user's order; Guardar saves only added
                                                    ' lines.
                                                    DirectCast(Find(d, "SourceWHCB"), Telerik.WinControls.UI.RadDropDownList).SelectedValue = location_id
                                                    ' The text carries the product id after "*", the
                                                    ' same shape the sale order test types into its own
                                                    ' search box.
                                                    Find(d, "TxtSearchSellerSku").Text = tag & " *" & CStr(product_id) & " -> Producto DLG ajuste"
                                                    Find(d, "txtTotal").Text = "4"
                                                    Find(d, "txtComentarios").Text = "Ajuste " & tag
                                                    Click(d, "btnAgregar")
                                                    Click(d, "btnGuardar")
                                                End Sub),
                   ("", Sub(m) m.AcceptButton.PerformClick()),
                   ("", Sub(m) m.Close()),
                   ("WarehouseStockMoveChange", Sub(d) d.Close()))
            Click(f, "btnAjusteTrazabilidad")
        Finally
            MdiLabel().Text = "0"
            MdiLabel("UserID_lbl").Text = "0"
            f.Dispose()
        End Try
        ' The move saved: this user, the new location as both source and destination, status 2,
        ' move type 4, quantity 4 and the comment typed.
        Assert.Equal(String.Join(" ", user_id, location_id, location_id, 2, 4, 4, "Ajuste " & tag), CStr(Db("SELECT CONCAT_WS(' ', user_id, source_location_id, destination_location_id, status_id, move_type_id, quantity, comments) FROM stock_move WHERE product_id = @p0", product_id)))
    End Sub

    <Fact>
    Public Sub DeletedPurchaseLineLeavesTheOrderAndReleasesItsSaleLines()
        Dim tag As String = "DLG-PD-" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim supplier_id = Db("INSERT INTO supplier (supplier_name, active) VALUES (@p0, 1); SELECT LAST_INSERT_ID()", tag)
        Dim po_id = Db("INSERT INTO purchase_order_header (company_id, supplier_id, reference, purchase_order_status_id, payment_form) VALUES (1, @p0, @p1, 1, 'Contado'); SELECT LAST_INSERT_ID()", supplier_id, tag)
        Dim products As New List(Of Object)
        ' Tax-inclusive costs; dividing by 1.16 gives the tax-exclusive ones, 250 and 100.
        For Each cost In {290, 116}
            products.Add(Db("INSERT INTO product (product_name, seller_sku, supplier_id, active) VALUES ('Producto DLG compra', @p0, @p1, 1); SELECT LAST_INSERT_ID()", tag & cost, supplier_id))
            Db("INSERT INTO purchase_order_detail (purchase_order_id, product_id, combination, quantity, unit_cost_tax_exc, unit_cost_tax_inc) VALUES (@p0, @p1, '', 2, @p2, @p3)", po_id, products.Last(), cost / 1.16, cost)
            ' The sale line the purchase line was ordered for.
            Db("INSERT INTO sale_order_detail (sale_order_id, product_id, quantity, flag) VALUES (0, @p0, 2, @p1)", products.Last(), po_id)
        Next
        ' Opened as Compras > Listado de Compras does, inside the main window.
        Dim mdi As Form = DefaultForm("MDIParent1")
        ' As at 379, this stands for a finished login so the main window shows without Loginfrm.
        MdiLabel("UserID_lbl").Text = "1"
        mdi.Show()
        Dim f As Form = DefaultForm("PurchaseOrderForm")
        Find(f, "SourceLBL").Text = "0"
        Find(f, "PurchaseOrderIdTXT").Text = CStr(po_id)
        f.Show()
        ' The user selects the second line and presses Delete: No keeps it, Yes deletes it.
        Dim grid As DataGridView = Find(f, "DataGridView1")
        ' No is tried first and must keep both lines; Yes then deletes the second one.
        For Each button In {"btnNo", "btnYes"}
            Answer(("RadMessageBoxForm", Sub(m) Click(m, button)))
            grid.Rows(1).Selected = True
            PressKey(grid, Keys.Delete)
            ' The grid's new-row placeholder is not counted.
            Assert.Equal(If(button = "btnNo", 2, 1), grid.Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow))
        Next
        ' Closes the box that Button1's save shows, so the click returns.
        Answer(("", Sub(m) m.Close()))
        Click(f, "Button1")
        MdiLabel("UserID_lbl").Text = "0"
        mdi.Close()
        ' One line left; 290 × 2 = 580.00 as the header total; flags ordered by product id read
        ' "po_id,-", the kept line still flagged and the deleted one's flag NULL.
        Assert.Equal("1 580.00 " & CStr(po_id) & ",-", CStr(Db("SELECT CONCAT((SELECT COUNT(*) FROM purchase_order_detail WHERE purchase_order_id = @p0), ' ', " &
                                                          "(SELECT ROUND(total_tax_inc, 2) FROM purchase_order_header WHERE purchase_order_id = @p0), ' ', " &
                                                          "(SELECT GROUP_CONCAT(IFNULL(flag, '-') ORDER BY product_id) FROM sale_order_detail WHERE product_id IN (@p1, @p2)))", po_id, products(0), products(1))))
    End Sub

    <Fact>
    Public Sub NewSaleOrderIsSavedWithItsPayments()
        Dim tag As String = "DLG-SO-" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' The new user's id goes into UserID_lbl, the user the screen saves with.
        MdiLabel("UserID_lbl").Text = CStr(Db("INSERT INTO `user` (user_name, active) VALUES (@p0, 1); SELECT LAST_INSERT_ID()", tag))
        ' As Ventas > Nueva opens it.
        Dim f As Form = DefaultForm("SaleOrderFormfrm")
        ' An id of 0 makes the screen start a new order when it loads.
        Find(f, "TxtSaleOrderId").Text = "0"
        f.Show()
        Dim search As Control = Find(f, "TxtSearchSellerSku")
        Dim grid As DataGridView = Find(f, "DataGridView1")
        For n As Integer = 0 To 1
            ' Prices 100 and 50, each costing 40; the first line is set to 2 units, so the order
            ' totals 2 × 100 + 50 = 250 and its cost 3 × 40 = 120.
            Dim product_id = Db("INSERT INTO product (product_name, seller_sku, product_real_cost, default_price, active) VALUES ('Producto DLG venta', @p0, 40, @p1, 1); SELECT LAST_INSERT_ID()", tag & n, 100 - 50 * n)
            search.Text = tag & n & " *" & CStr(product_id) & " -> Producto DLG venta"
            ' Enter on the search box adds the product; OnKeyDown is protected, so it is called by
            ' reflection.
            GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(search, {New KeyEventArgs(Keys.Enter)})
            ' the second line keeps the quantity (1) and price it came with
            If n = 0 Then EditCell(grid, 0, "quantity", "2")
        Next
        Find(f, "TxtShippingCedula").Text = "1020304050"
        Find(f, "TxtReferenceOrderNumber").Text = tag
        Find(f, "TxtShippingRecipient").Text = "Ana Ruiz DLG"
        Answer(("SaleOrderPays", Sub(d)
                                     Dim forma As ComboBox = Find(d, "cmbFormaPago")
                                     ' 150 paid with form 2, then form 3 with no amount typed; the
                                     ' assertion at 596 expects 100, the 250 still owed.
                                     For Each pay In {(2, "150"), (3, "")}
                                         forma.SelectedValue = pay.Item1
                                         If pay.Item2 <> "" Then Find(d, "txtMonto").Text = pay.Item2
                                         Click(d, "btnAgregar")
                                     Next
                                     Click(d, "btnAceptar")
                                 End Sub))
        ' The pays dialog is queued before the click that opens it.
        Click(f, "cmdAgregarPago")
        ' Info de Envio: the city lookup lists the codes searched, and a double click fills the shipping fields.
        Answer(("CodigosDane", Sub(d)
                                   Find(d, "txtsearch").Text = "MEDELLIN"
                                   Dim codes As DataGridView = Find(d, "dgvCodigos")
                                   codes.CurrentCell = codes.Rows(0).Cells(0)
                                   DoubleClick(codes, 0, 0)
                               End Sub))
        ' The shipping tab is selected before RadButton1 is clicked, as the user reaches it.
        DirectCast(Find(f, "TabControl1"), TabControl).SelectedTab = Find(f, "TabPage2")
        Click(f, "RadButton1")
        ' The double click on the first code found for "MEDELLIN" fills code, city, state and
        ' neighbourhood.
        Assert.Equal("05001 MEDELLIN ANTIOQUIA MEDELLIN", String.Join(" ", {"TxtShippingDAN", "TxtShippingCity", "TxtShipping_state", "TxtShippingNeighborhood"}.Select(Function(n) Find(f, n).Text)))
        Dim shown As String = Nothing
        ' Kept in a variable so the same step answers the save message both times and records its
        ' text.
        Dim saved As (String, Action(Of Form)) = ("RadMessageBoxForm", Sub(m)
                                                                          shown = Find(m, "lblMessage").Text
                                                                          Click(m, "btnOK")
                                                                      End Sub)
        Answer(saved)
        Click(f, "Button1")
        Dim so_id As String = CStr(Db("SELECT GROUP_CONCAT(sale_order_id) FROM sale_order_header WHERE reference_order_number = @p0", tag))
        Assert.Equal("Orden de Venta creada: " & so_id, shown)
        ' Payments in entry order: form 2 with 150 and form 3 with 100.
        Assert.Equal("2:150.00 3:100.00", CStr(Db("SELECT GROUP_CONCAT(payment_id, ':', ROUND(mount, 2) ORDER BY id SEPARATOR ' ') FROM sale_order_pays WHERE sale_order_id = @p0", so_id)))
        ' Two lines, 2 + 1 = 3 units.
        Assert.Equal("2 3", CStr(Db("SELECT CONCAT(COUNT(*), ' ', SUM(quantity)) FROM sale_order_detail WHERE sale_order_id = @p0", so_id)))
        ' Three units at a cost of 40 each.
        Assert.Equal(120D, CDec(Db("SELECT total_cost_tax_inc FROM sale_order_header WHERE sale_order_id = @p0", so_id)))
        ' opened again, as the order list opens it, with its seller (the user logged in, who isn't here): its lines are listed
        Db("UPDATE sale_order_header SET user_id = @p1 WHERE sale_order_id = @p0", so_id, Db("SELECT user_id FROM `user` WHERE user_name = @p0", tag))
        f.Close()
        ' After Close, My.Forms hands back a fresh instance, which loads the saved order from
        ' TxtSaleOrderId.
        f = DefaultForm("SaleOrderFormfrm")
        Find(f, "SourceLBL").Text = "0"
        Find(f, "TxtSaleOrderId").Text = so_id
        f.Show()
        Assert.Equal(2, DirectCast(Find(f, "DataGridView1"), DataGridView).Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow))
        Assert.Equal(CDec(Db("SELECT total_price_tax_inc FROM sale_order_header WHERE sale_order_id = @p0", so_id)), CDec(Find(f, "TxtExtendedPrice").Text))
        ' the second line deleted, a quantity mistyped (refused) then written, the rest paid, and saved again
        grid = Find(f, "DataGridView1")
        grid.Rows(1).Selected = True
        ' Deletes the second line; the unnamed box it shows is closed by the step at 612.
        PressKey(grid, Keys.Delete)
        Answer(("", Sub(m) m.Close()))
        ' "tres" is not a number and is refused; the next edit writes 3, so the line ends with 3
        ' units.
        EditCell(grid, 0, "quantity", "tres")
        EditCell(grid, 0, "quantity", "3")
        Answer(("SaleOrderPays", Sub(d)
                                     Dim forma As ComboBox = Find(d, "cmbFormaPago")
                                     forma.SelectedValue = 3
                                     Click(d, "btnAgregar")
                                     Click(d, "btnAceptar")
                                 End Sub))
        Click(f, "cmdAgregarPago")
        ' The same step as before, re-queued; it must find the saved message again with the same
        ' order id.
        Answer(saved)
        Click(f, "Button1")
        MdiLabel("UserID_lbl").Text = "0"
        Assert.Equal("Orden de Venta creada: " & so_id, shown)
        ' its shipping and billing fields, loaded with it, are kept
        Assert.Equal("1 3 300.00 05001 MEDELLIN 1020304050 Ana Ruiz DLG", CStr(Db("SELECT CONCAT_WS(' ', COUNT(*), SUM(quantity), (SELECT CONCAT_WS(' ', ROUND(total_price_tax_inc, 2), shipping_zipcode, shipping_city) FROM sale_order_header WHERE sale_order_id = @p0), " &
                                                                         "(SELECT CONCAT_WS(' ', doc_number, first_name) FROM sale_order_billing_info WHERE sale_order_id = @p0)) FROM sale_order_detail WHERE sale_order_id = @p0", so_id)))
    End Sub

    ''' <summary>Types a value into a grid cell as the user does, which ends in the grid's CellEndEdit.</summary>
    Private Shared Sub EditCell(grid As DataGridView, row As Integer, column As String, value As String)
        ' Making the cell current first lets BeginEdit edit it.
        grid.CurrentCell = grid.Rows(row).Cells(column)
        grid.BeginEdit(True)
        grid.EditingControl.Text = value
        ' EndEdit commits the text, which raises CellEndEdit where the screen checks the value.
        grid.EndEdit()
    End Sub
End Class
