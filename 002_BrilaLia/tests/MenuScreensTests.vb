Imports System.IO
Imports System.Reflection
Imports ClosedXML.Excel
Imports Telerik.WinControls.UI

''' <summary>The screens behind the main menu's items: one job each, on rows made here.</summary>
Public Class MenuScreensTests
    ''' <summary>
    ''' xUnit makes a new class instance for each test, so every test gets its own "MNU" plus six
    ''' digits. The rows a test creates are found by that tag.
    ''' </summary>
    Private ReadOnly tag As String = "MNU" & New Random().Next(100000, 999999).ToString()

    Private Function Exec(sql As String, ParamArray values() As Object) As Integer
        Dim cmd As New MySqlCommand(sql & "; SELECT LAST_INSERT_ID();")
        For i = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, values(i))
        Next
        Return CInt(ModelMain._execScalar(cmd))
    End Function

    ''' <summary>A control of a screen by its name (the designer's fields are Friend).</summary>
    Private Shared Function Ctl(Of T As Control)(f As Form, name As String) As T
        ' Searches nested controls and casts the first match to T; a missing name throws
        ' IndexOutOfRangeException, and a control of another type throws InvalidCastException.
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>A user of the test's own as the seller of its order: the screens join the order's user, and other tests delete theirs.</summary>
    Private Function Seller() As Object
        Return Exec("INSERT INTO `user` (user_name, active) VALUES (@p0, 1)", tag & "S")
    End Function

    ''' <summary>
    ''' Logs in a warehouse 1 user (allowed to handle returns) as MDIParent1 starts, clicks the menu item (runs its handler) and hands its
    ''' screen to act; the main window is closed after.
    ''' </summary>
    Private Sub FromMenu(handler As String, screen As String, act As Action(Of Form), Optional inventario As Integer = 0)
        ' A new user per call, with a four-digit suffix, because one test may open several menu
        ' items.
        Dim user = tag & "U" & New Random().Next(1000, 9999).ToString()
        ' Warehouse 1 with warehouse_returns 1; warehouse_inventario comes from the argument and
        ' is 0 unless a test asks otherwise.
        Exec("INSERT INTO `user` (user_name, user_fullname, email, password, warehouse_id, active, warehouse_returns, warehouse_inventario) VALUES (@p0, 'Prueba MNU', @p1, 'clave', 1, 1, 1, @p2)", user, user & "@x.co", inventario)
        Dim mdi As Form = Nothing
        Try
            ' OpenFromMenu logs in as this user, runs the named handler and returns the screen;
            ' the main window comes back through mdi.
            act(DialogsTests.OpenFromMenu(user, "clave", handler, screen, mdi))
        Finally
            ' Finally closes the main window even when an assertion inside act throws; the
            ' null-conditional call skips this when no window was handed back.
            mdi?.Close()
        End Try
    End Sub

    Private Shared Function Grid(f As Form) As DataGridView
        ' The screens here name their main grid DataGridView1.
        Return Ctl(Of DataGridView)(f, "DataGridView1")
    End Function

    ''' <summary>Types text in a box and presses Enter, as the scanner does.</summary>
    Private Shared Sub Scan(f As Form, box As String, text As String)
        Dim t = Ctl(Of TextBox)(f, box)
        t.Text = text
        ' OnKeyPress is protected, so it is invoked by reflection; raising it with ChrW(13) runs
        ' the box's KeyPress handlers as a scanner's Enter would.
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(t, {New KeyPressEventArgs(ChrW(13))})
    End Sub

    ''' <summary>Selects the item showing text in a Telerik drop-down or list box.</summary>
    Private Shared Sub Pick(f As Form, list As String, text As String)
        ' Late-bound: the control may be a drop-down or a list box, and both are used through
        ' Items and SelectedIndex.
        Dim c As Object = f.Controls.Find(list, True)(0)
        Dim items As RadListDataItemCollection = c.Items
        If TypeOf c Is ListBox Then c.ClearSelected() ' a click picks the item alone
        ' FindIndex gives -1 when no item's text matches exactly, and that -1 is then what gets
        ' set.
        c.SelectedIndex = items.ToList().FindIndex(Function(i) i.Text = text)
    End Sub

    ''' <summary>
    ''' Confirms Telerik's message box with its Yes button.
    ''' </summary>
    Private Shared ReadOnly Yes As (String, Action(Of Form)) = ("RadMessageBoxForm", Sub(m) DialogsTests.Click(m, "btnYes"))
    ''' <summary>
    ''' Closing the unnamed box is all the callers need.
    ''' </summary>
    Private Shared ReadOnly MsgOk As (String, Action(Of Form)) = ("", Sub(m) m.Close()) ' Mono's MsgBox form has no name

    <Fact>
    Public Sub Bulk_order_file_creates_two_orders_and_reports_the_bad_row()
        ' Two known SKUs; the X SKU used below has no product.
        For Each sku In {"A", "B"}
            Exec("INSERT INTO product (seller_sku, product_name, cost_tax_inc, active) VALUES (@p0, 'Prueba', 50, 1)", tag & sku)
        Next
        ' The file is semicolon-separated: one header line, then one line per order item.
        Dim head = "referencia;cliente_id;tipo_id;paqueteria_id;destinatario;apellido;cedula;direccion;barrio;ciudad;departamento;codigo_dane;telefono;email;costo_envio;sku;cantidad;precio;comentarios"
        ' Every row is for customer 27, two pieces at 116; only the reference and SKU vary.
        Dim row = Function(ref As String, sku As String) $"{ref};27;1;1;Juan Perez;Gomez;123456;Calle 1;Centro;Bogota;Cundinamarca;11001;3001234567;a@b.co;0;{sku};2;116;prueba"
        Dim file = Path.Combine(Path.GetTempPath(), tag & ".csv")
        ' Reference -1 appears twice (SKUs A and B, so one order of two lines), -2 once, and -3
        ' with an SKU that has no product. That gives two orders, and the bad row at index 3.
        IO.File.WriteAllLines(file, {head, row(tag & "-1", tag & "A"), row(tag & "-1", tag & "B"), row(tag & "-2", tag & "B"), row(tag & "-3", tag & "X")})

        ' The form is used without being shown; Filas holds one result row per line of the file.
        Dim f As New SaleOrderBatch
        f._LoadFile(file)
        ' _CreateOrders returns the number of orders it made: 2 here, for references -1 and -2.
        Assert.Equal(2, f._CreateOrders())

        Dim cmd As New MySqlCommand("SELECT COUNT(*) FROM sale_order_detail d JOIN sale_order_header h ON h.sale_order_id = d.sale_order_id WHERE h.reference_order_number = @r")
        cmd.Parameters.AddWithValue("@r", tag & "-1")
        ' Order -1 got both of its lines.
        Assert.Equal(2L, Convert.ToInt64(ModelMain._execScalar(cmd)))
        ' The same command is reused with a new parameter value; reference -3 has no lines at all.
        cmd.Parameters("@r").Value = tag & "-3"
        Assert.Equal(0L, Convert.ToInt64(ModelMain._execScalar(cmd)))
        ' The fourth data row, index 3, is the bad SKU's, and its resultado begins "Error: sku".
        Assert.StartsWith("Error: sku", f.Filas.Rows(3)("resultado").ToString)
    End Sub

    <Fact>
    Public Sub Exporta_dt_to_excel_writes_a_workbook_that_reads_back()
        ' One string column, one integer column, one row.
        Dim dt As New DataTable("guias")
        dt.Columns.Add("tracking_number")
        dt.Columns.Add("quantity", GetType(Integer))
        dt.Rows.Add("TRK1", 3)
        Dim file = Path.Combine(Path.GetTempPath(), tag & ".xlsx")
        ' GeneraExcel returns True once the workbook is written.
        Assert.True(New MerchantBLLWinForm.Exporta_dt_to_excel().GeneraExcel(dt, file))
        Using wb As New XLWorkbook(file)
            ' Row 1 holds the headers, so the data starts on row 2.
            Assert.Equal("TRK1", wb.Worksheet(1).Cell(2, 1).GetString())
            Assert.Equal(3, wb.Worksheet(1).Cell(2, 2).GetValue(Of Integer)())
        End Using
    End Sub

    <Fact>
    Public Sub A_manifest_list_row_opens_its_detail()
        ' The manifest rows reference a carrier, a warehouse and a user made for this test.
        Dim carrier = Exec("INSERT INTO carrier (carrier_name) VALUES (@p0)", tag)
        Dim wh = Exec("INSERT INTO warehouse (warehouse_name, reference) VALUES (@p0, @p0)", tag)
        Dim user = Exec("INSERT INTO `user` (user_name, email) VALUES (@p0, @p1)", tag, tag & "@x.co")
        ' Two tracking numbers in one batch named by the tag.
        For Each trk In {"1", "2"}
            Exec("INSERT INTO shipment_manifest (batch, tracking_number, carrier_id, warehouse_id, user_id) VALUES (@p0, @p1, @p2, @p3, @p4)", tag, tag & trk, carrier, wh, user)
        Next
        ' The screen is opened directly, without the menu or a login.
        Dim f As New WarehouseEmbarqueList
        f.Show()
        ' Searching one tracking number finds only its row.
        Ctl(Of TextBox)(f, "SearchTxt").Text = tag & "2"
        f._Search()
        Assert.Equal(1, Ctl(Of DataGridView)(f, "DataGridView1").Rows.Count)
        ' _OpenBatch(0) opens the detail form for row 0's batch, and that form lists both of the
        ' batch's tracking numbers.
        Dim d = f._OpenBatch(0)
        Assert.Equal(tag, d.Batch)
        Assert.Equal(2, Ctl(Of DataGridView)(d, "gridEmbarque").Rows.Count)
        d.Close()
        f.Close()
    End Sub

    <Fact>
    Public Sub The_purchase_log_search_finds_a_line_made_today()
        ' Supplier, product and purchase order made here, each named by the tag.
        Dim supplier = Exec("INSERT INTO supplier (supplier_name) VALUES (@p0)", tag)
        Dim product = Exec("INSERT INTO product (seller_sku, product_name) VALUES (@p0, 'Prueba')", tag & "P")
        Dim po = Exec("INSERT INTO purchase_order_header (supplier_id, reference) VALUES (@p0, @p1)", supplier, tag)
        ' One line of 4 pieces at 10, so its total with tax is 40.
        Exec("INSERT INTO purchase_order_detail (purchase_order_id, product_id, quantity, unit_cost_tax_inc) VALUES (@p0, @p1, 4, 10)", po, product)
        Dim f As New BitacoraCompras
        f.Show()
        Ctl(Of TextBox)(f, "SearchTxt").Text = tag
        f._Search()
        Assert.Equal(1, Ctl(Of DataGridView)(f, "DataGridView1").Rows.Count)
        Assert.Equal(tag & "P", Ctl(Of DataGridView)(f, "DataGridView1").Rows(0).Cells("seller_sku").Value)
        Assert.Equal(40D, CDec(Ctl(Of DataGridView)(f, "DataGridView1").Rows(0).Cells("total_cost_tax_inc").Value))
        f.Close()
    End Sub

    <Fact>
    Public Sub The_inventory_lists_show_the_stock_of_a_product_made_here()
        ' Seven pieces at location 4.
        Dim p = Exec("INSERT INTO product (seller_sku, product_name, active) VALUES (@p0, 'Prueba', 1)", tag & "I")
        Exec("INSERT INTO product_location (product_id, location_id, quantity) VALUES (@p0, 4, 7)", p)
        ' Each tuple holds the menu handler, the screen it opens and the grid column showing
        ' stock; both lists must show the 7.
        For Each s In {("VentasInventarioenuItem_Click", "WarehouseInventoryList", "qty_available"), ("ReporteXUbicacionToolStripMenuItem_Click", "WarehouseInventoryListByLocation", "quantity")}
            FromMenu(s.Item1, s.Item2, Sub(f)
                                           Ctl(Of TextBox)(f, "SearchTxt").Text = tag & "I"
                                           DialogsTests.Click(f, "Button3")
                                           Assert.Equal(1, Grid(f).Rows.Count)
                                           Assert.Equal(7D, CDec(Grid(f).Rows(0).Cells(s.Item3).Value))
                                       End Sub)
        Next
    End Sub

    <Fact>
    Public Sub The_inventory_list_saves_a_product_name_edited_in_its_grid()
        ' The codebar repeats the SKU.
        Dim p = Exec("INSERT INTO product (seller_sku, product_name, codebar, active) VALUES (@p0, 'Prueba', @p0, 1)", tag & "N")
        Exec("INSERT INTO product_location (product_id, location_id, quantity) VALUES (@p0, 4, 7)", p)
        ' inventario:=1 gives this user warehouse_inventario, unlike the other FromMenu calls.
        FromMenu("VentasInventarioenuItem_Click", "WarehouseInventoryList", Sub(f)
                                                                             Ctl(Of TextBox)(f, "SearchTxt").Text = tag & "N"
                                                                             DialogsTests.Click(f, "Button3")
                                                                             ' The row is ticked and its name edited in the grid
                                                                             ' before ActualizarOtros is applied, so the save has
                                                                             ' to take the grid's value.
                                                                             Grid(f).Rows(0).Cells("chk").Value = True
                                                                             Grid(f).Rows(0).Cells("product_name").Value = "Prueba editada"
                                                                             Pick(f, "ActionMerchantCB", "ActualizarOtros")
                                                                             DialogsTests.Answer(Yes, MsgOk)
                                                                             DialogsTests.Click(f, "Button2")
                                                                         End Sub, inventario:=1)
        ' The product row now holds the name typed in the grid.
        Assert.Equal("Prueba editada", DialogsTests.Db("SELECT product_name FROM product WHERE product_id = @p0", p))
    End Sub

    <Fact>
    Public Sub A_sale_line_needing_purchase_is_sent_to_a_supplier_warehouse_for_dropshipping()
        ' A warehouse of type 3 with one active location in it, which the dialog below must offer.
        Dim wh = Exec("INSERT INTO warehouse (warehouse_name, reference, warehouse_type_id, active) VALUES (@p0, @p0, 3, 1)", tag)
        Dim loc = Exec("INSERT INTO location (location_name, warehouse_id, location_type_id, active) VALUES (@p0, @p1, 1, 1)", tag, wh)
        ' The product's supplier is made inline, and its id is passed as @p1.
        Dim p = Exec("INSERT INTO product (seller_sku, product_name, supplier_id, active) VALUES (@p0, 'Prueba', @p1, 1)", tag & "D", Exec("INSERT INTO supplier (supplier_name, active) VALUES (@p0, 1)", tag))
        ' The header is of type 1 with carrier 4 and a seller of its own; its line starts at
        ' status 1.
        Dim so = Exec("INSERT INTO sale_order_header (reference_order_number, customer_id, sale_order_type_id, carrier_id, user_id, mediation_status) VALUES (@p0, 27, 1, 4, @p1, '')", tag, Seller())
        Dim sod = Exec("INSERT INTO sale_order_detail (sale_order_id, product_id, quantity, sale_order_status_id) VALUES (@p0, @p1, 1, 1)", so, p)
        FromMenu("ListaDeVentasToolStripMenuItem_Click", "PurchaseSaleOrderList", Sub(f)
                                                                                     Ctl(Of TextBox)(f, "SearchTxt").Text = tag & "D"
                                                                                     Pick(f, "CustomerIdCB", "--Todos--")
                                                                                     DialogsTests.Click(f, "Button3")
                                                                                     Grid(f).Rows(0).Cells("chk").Value = True
                                                                                     Pick(f, "ActionMerchantCB", "Dropshipping")
                                                                                     ' First the confirmation; then the warehouse list
                                                                                     ' dialog, where the row of the location made above
                                                                                     ' becomes current and Button1 picks it; then the
                                                                                     ' closing message.
                                                                                     DialogsTests.Answer(Yes, ("DropshippingWarehouseList", Sub(d)
                                                                                                                                               Dim g = Grid(d)
                                                                                                                                               ' First throws if that location is not listed.
                                                                                                                                               g.CurrentCell = g.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("location_id").Value) = loc).Cells(1)
                                                                                                                                               DialogsTests.Click(d, "Button1")
                                                                                                                                           End Sub), MsgOk)
                                                                                     DialogsTests.Click(f, "Button1")
                                                                                 End Sub)
        ' The line moves from status 1 to 8.
        Assert.Equal(8, CInt(DialogsTests.Db("SELECT sale_order_status_id FROM sale_order_detail WHERE sale_order_detail_id = @p0", sod)))
        ' The header's warehouse_id ends up holding the picked location's id.
        Assert.Equal(loc, CInt(DialogsTests.Db("SELECT warehouse_id FROM sale_order_header WHERE sale_order_id = @p0", so)))
    End Sub

    <Fact>
    Public Sub A_received_return_is_put_into_stock_at_the_return_location_picked()
        Dim p = Exec("INSERT INTO product (seller_sku, product_name, active) VALUES (@p0, 'Prueba', 1)", tag & "R")
        ' A return of 2 pieces at status 2 in warehouse 1, referenced by the tag.
        Dim ret = Exec("INSERT INTO `return` (product_id, reference_order_number, tracking_number, channel_id, current_status, reason_id, merchandise_state_id, quantity, warehouse_id, date_created) VALUES (@p0, @p1, @p1, 1, 2, 1, 1, 2, 1, NOW())", p, tag)
        FromMenu("PurchaseReturnsMenuItem_Click", "ReturnList", Sub(f)
                                                                   Ctl(Of TextBox)(f, "SearchTxt").Text = tag
                                                                   DialogsTests.Click(f, "Button3")
                                                                   Grid(f).Rows(0).Cells("chk").Value = True
                                                                   Pick(f, "ActionMerchantCB", "IngresarInventario")
                                                                   ' The location dialog picks the row of location 412;
                                                                   ' First throws if it is missing.
                                                                   DialogsTests.Answer(Yes, ("ReturnsLocationList", Sub(d)
                                                                                                                       Dim g = Grid(d)
                                                                                                                       g.CurrentCell = g.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("location_id").Value) = 412).Cells(1)
                                                                                                                       DialogsTests.Click(d, "Button1")
                                                                                                                   End Sub), MsgOk)
                                                                   DialogsTests.Click(f, "Button2")
                                                               End Sub)
        ' The 2 returned pieces are now at location 412, and the return moves from status 2 to 5.
        Assert.Equal(2D, CDec(DialogsTests.Db("SELECT SUM(quantity) FROM product_location WHERE product_id = @p0 AND location_id = 412", p)))
        Assert.Equal(5, CInt(DialogsTests.Db("SELECT current_status FROM `return` WHERE id_return = @p0", ret)))
    End Sub

    <Fact>
    Public Sub The_drop_purchase_list_and_the_marketplace_balance_show_rows_made_here()
        ' Two orders for one customer, both dated now. The first has price 200, cost 100 and
        ' shipping 10. The second has price 100, cost 40, no shipping and a commission of 15.
        Dim customer = Exec("INSERT INTO customer (customer_name) VALUES (@p0)", tag)
        Dim so = Exec("INSERT INTO sale_order_header (reference_order_number, customer_id, total_price_tax_inc, total_cost_tax_inc, shipping_cost, date_add) VALUES (@p0, @p1, 200, 100, 10, NOW())", tag, customer)
        Dim so2 = Exec("INSERT INTO sale_order_header (reference_order_number, customer_id, total_price_tax_inc, total_cost_tax_inc, shipping_cost, date_add) VALUES (@p0, @p1, 100, 40, 0, NOW())", tag & "B", customer)
        Exec("INSERT INTO sale_order_statement (sale_order_id, comission) VALUES (@p0, 15)", so2)
        ' A purchase with no supplier and one line of 3 at 20, whose linio_order_number and
        ' invoice_nbr are the tag.
        Dim po = Exec("INSERT INTO purchase_order_header (supplier_id, reference, date_add) VALUES (NULL, @p0, NOW())", tag)
        Exec("INSERT INTO purchase_order_detail (purchase_order_id, quantity, unit_cost_tax_inc, purchase_type, linio_order_number, invoice_nbr) VALUES (@p0, 3, 20, 10, @p1, @p1)", po, tag)
        FromMenu("ListadoDeComprasDropToolStripMenuItem_Click", "AccountingPurchaseOrderList", Sub(f)
                                                                                                  Ctl(Of TextBox)(f, "SearchTxt").Text = tag
                                                                                                  DialogsTests.Click(f, "Button3")
                                                                                                  ' Only the first order is listed, and its total of
                                                                                                  ' 60 is 3 × 20 from the drop purchase line.
                                                                                                  Assert.Equal(1, Grid(f).Rows.Count)
                                                                                                  Assert.Equal(so, CInt(Grid(f).Rows(0).Cells("sale_order_id").Value))
                                                                                                  Assert.Equal(60D, CDec(Grid(f).Rows(0).Cells("total_cost_tax_inc").Value))
                                                                                              End Sub)
        FromMenu("PorMarketplaceToolStripMenuItem_Click", "BalanceMK", Sub(f)
                                                                          Ctl(Of TextBox)(f, "SearchTxt").Text = tag
                                                                          DialogsTests.Click(f, "Button3")
                                                                          Assert.Equal(1, Grid(f).Rows.Count)
                                                                          ' The customer's two orders count 2, and the 135
                                                                          ' expected equals (200 − 100 − 10) + (100 − 40 − 0 −
                                                                          ' 15).
                                                                          Assert.Equal(2L, Convert.ToInt64(Grid(f).Rows(0).Cells("ordenes").Value))
                                                                          Assert.Equal(135D, CDec(Grid(f).Rows(0).Cells("balance").Value))
                                                                      End Sub)
    End Sub

    <Fact>
    Public Sub An_opened_purchase_order_saves_its_payment_form_and_the_hour_picked()
        Dim supplier = Exec("INSERT INTO supplier (supplier_name, active) VALUES (@p0, 1)", tag)
        Dim p = Exec("INSERT INTO product (seller_sku, product_name, supplier_id, active) VALUES (@p0, 'Prueba', @p1, 1)", tag & "P", supplier)
        ' The payment form and an appointment at 10:00 are stored up front; the test changes only
        ' the hour.
        Dim po = Exec("INSERT INTO purchase_order_header (company_id, supplier_id, reference, purchase_type_id, purchase_order_status_id, payment_form, appointment_date, date_add) " &
                      "VALUES (1, @p0, @p1, 1, 1, 'Credito 30', '2027-03-05 10:00:00', NOW())", supplier, tag)
        Exec("INSERT INTO purchase_order_detail (purchase_order_id, product_id, quantity, unit_cost_tax_inc, unit_cost_tax_exc, purchase_type, combination, purchase_order_status_id) VALUES (@p0, @p1, 2, 116, 100, 1, '', 1)", po, p)
        FromMenu("ListaDeOrdenesDeCompraToolStripMenuItem_Click", "PurchaseOrderList", Sub(f)
                                                                                          Ctl(Of TextBox)(f, "SearchTxt").Text = tag
                                                                                          DialogsTests.Click(f, "Button3")
                                                                                          ' Double-clicking the purchase_order_id cell opens
                                                                                          ' the order as a new MDI child; the last child named
                                                                                          ' PurchaseOrderForm is the one just opened.
                                                                                          Grid(f).CurrentCell = Grid(f).Rows(0).Cells("purchase_order_id")
                                                                                          DialogsTests.DoubleClick(Grid(f), Grid(f).CurrentCell.ColumnIndex, 0)
                                                                                          Dim order = f.MdiParent.MdiChildren.Last(Function(c) c.Name = "PurchaseOrderForm")
                                                                                          ' The Cita tab is never shown; the user picks 19:30 there.
                                                                                          Ctl(Of DateTimePicker)(order, "HourAppointment").Value = New Date(2027, 3, 5, 19, 30, 0)
                                                                                          ' Closes the message the save shows.
                                                                                          DialogsTests.Answer(MsgOk)
                                                                                          DialogsTests.Click(order, "Button1")
                                                                                      End Sub)
        ' The stored value keeps the payment form and the appointment's day, with the hour taken
        ' from the picker.
        Assert.Equal("Credito 30 2027-03-05 19:30:00", CStr(DialogsTests.Db("SELECT CONCAT_WS(' ', payment_form, appointment_date) FROM purchase_order_header WHERE purchase_order_id = @p0", po)))
    End Sub

    <Fact>
    Public Sub An_advance_saved_from_Anticipos_is_recorded_and_its_list_stays_usable()
        ' Only the supplier is made here; the advance itself comes from the dialog.
        Dim supplier = Exec("INSERT INTO supplier (supplier_name, active) VALUES (@p0, 1)", tag & " Proveedor")
        FromMenu("AnticiposToolStripMenuItem_Click", "AccountingAdvanceSupplierList", Sub(f)
                                                                                         ' Set only by the unnamed box's answer, so the
                                                                                         ' assertion proves the message was shown.
                                                                                         Dim shown As Boolean = False
                                                                                         ' The advance dialog is answered by picking the
                                                                                         ' supplier by name, typing 250 and saving; the box
                                                                                         ' after it is closed.
                                                                                         DialogsTests.Answer(("AccountingAdvanceSupplier", Sub(d)
                                                                                                                                               Pick(d, "SupplierIdCBX", tag & " Proveedor")
                                                                                                                                               d.Controls.Find("AmountTXT", True)(0).Text = "250"
                                                                                                                                               DialogsTests.Click(d, "SaveAdvanceBTN")
                                                                                                                                           End Sub),
                                                                                                             ("", Sub(m)
                                                                                                                      shown = True
                                                                                                                      m.Close()
                                                                                                                  End Sub))
                                                                                         DialogsTests.Click(f, "CreateAdvanceSupplierBTN")
                                                                                         ' Guardar disposes the dialog, then says so: its box shows and the screens behind are usable again.
                                                                                         Assert.True(shown AndAlso f.Enabled AndAlso f.MdiParent.Enabled)
                                                                                     End Sub)
        ' The advance row holds 250 for this supplier.
        Assert.Equal(250D, CDec(DialogsTests.Db("SELECT amount FROM advance_supplier WHERE supplier_id = @p0", supplier)))
    End Sub

    ''' <summary>A one-line order of `pieces` at 100 for customer 27, which Nuevo Reembolso finds by its number; returns its id.</summary>
    Private Function RefundableOrder(Optional pieces As Integer = 1) As Integer
        ' Each order gets its own product, and its line is priced 100 per piece at status 2.
        Dim p = Exec("INSERT INTO product (seller_sku, product_name, active) VALUES (@p0, 'Prueba', 1)", tag & "F")
        Dim so = Exec("INSERT INTO sale_order_header (reference_order_number, customer_id, shipping_recipient, date_add) VALUES (@p0, 27, 'Ana Lopez', NOW())", tag)
        ' pieces sets the line's quantity, so the order's value is pieces × 100.
        Exec("INSERT INTO sale_order_detail (sale_order_id, product_id, quantity, unit_price_tax_inc, sale_order_status_id) VALUES (@p0, @p1, @p2, 100, 2)", so, p, pieces)
        Return so
    End Function

    ''' <summary>In Nuevo Reembolso: searches the order, clicks Crear and picks the refund type.</summary>
    Private Shared Sub NewRefund(f As Form, order As Integer, type As String)
        ' Btnbuscar looks the order up by its number; then BtnCrear opens a refund, whose type is
        ' picked from CmbDevolucion.
        f.Controls.Find("SearchTxt", True)(0).Text = order.ToString()
        DialogsTests.Click(f, "Btnbuscar")
        DialogsTests.Click(f, "BtnCrear")
        Pick(f, "CmbDevolucion", type)
    End Sub

    ''' <summary>Saves the refund open in Nuevo Reembolso to Nequi, under the order's name, and answers its message.</summary>
    Private Shared Sub SaveToNequi(f As Form)
        Pick(f, "CmbReembolso", "02-NEQUI")
        ' With ChbNombre ticked, the refund goes under the order's recipient name, and the phone
        ' number goes in TxtCelular.
        Ctl(Of CheckBox)(f, "ChbNombre").Checked = True
        f.Controls.Find("TxtCelular", True)(0).Text = "3001234567"
        ' Closes the message shown after saving.
        DialogsTests.Answer(MsgOk)
        DialogsTests.Click(f, "BtnGuardar")
    End Sub

    <Fact>
    Public Sub A_refund_saved_from_Nuevo_Reembolso_shows_in_the_refund_list()
        Dim so = RefundableOrder()
        FromMenu("mnuNuevoReembolso_Click", "Reembolsos1", Sub(f)
                                                              ' An order number that doesn't exist: the message, and Crear opens no refund.
                                                              f.Controls.Find("SearchTxt", True)(0).Text = "0"
                                                              DialogsTests.Answer(MsgOk)
                                                              DialogsTests.Click(f, "Btnbuscar")
                                                              DialogsTests.Click(f, "BtnCrear")
                                                              ' The refund group stayed disabled.
                                                              Assert.False(f.Controls.Find("GroupReembolso", True)(0).Enabled)
                                                              NewRefund(f, so, "T-TOTAL")
                                                              SaveToNequi(f)
                                                          End Sub)
        ' The saved refund row: payment 2, type T, the full 100, the phone number as CLABE and
        ' status 6.
        Assert.Equal("2 T 100.0000 3001234567 6", CStr(DialogsTests.Db("SELECT CONCAT_WS(' ', payment_id, TipoDevolucion, Total, CLABE, refund_status_id) FROM sale_order_refunds WHERE sale_order_id = @p0", so)))
        FromMenu("mnuListadoReembolsos_Click", "Listado", Sub(f)
                                                             Ctl(Of TextBox)(f, "SearchTxt").Text = tag
                                                             DialogsTests.Click(f, "BtnBuscar")
                                                             Assert.Equal(1, Grid(f).Rows.Count)
                                                             ' Status 6 shows as "Solicitud nueva", and the
                                                             ' payment option shows with no bank.
                                                             Assert.Equal("Solicitud nueva", CStr(Grid(f).Rows(0).Cells("refund_status_name").Value))
                                                             Assert.Equal("Nequi Sin Banco", Grid(f).Rows(0).Cells("payment_name").Value & " " & Grid(f).Rows(0).Cells("bank_name").Value)
                                                             ' A PDF proof is written as .pdf (the file viewer can't be started here: its error is answered).
                                                             DialogsTests.Db("UPDATE sale_order_refunds SET Comprobante = @p0 WHERE sale_order_id = @p1", Text.Encoding.ASCII.GetBytes("%PDF-1.4 prueba"), so)
                                                             ' One second of slack, so a file written within the
                                                             ' same second still counts.
                                                             Dim before = Date.Now.AddSeconds(-1)
                                                             Grid(f).Rows(0).Cells("chk").Value = True
                                                             Pick(f, "ActionMerchantCB", "Ver comprobante")
                                                             DialogsTests.Answer(MsgOk)
                                                             DialogsTests.Click(f, "BtnAplicar")
                                                             ' Exactly one Temp file was written since, with the
                                                             ' .pdf extension.
                                                             Assert.Equal({".pdf"}, Directory.GetFiles("C:/MerchantExport", "Temp*").Where(Function(t) File.GetLastWriteTime(t) >= before).Select(Function(t) Path.GetExtension(t)))
                                                         End Sub)
        ' two partial refunds, one after the other in one screen
        Dim three = RefundableOrder(3), two = RefundableOrder(2)
        FromMenu("mnuNuevoReembolso_Click", "Reembolsos1", Sub(f)
                                                              For Each o In {(three, 2), (two, 1)}
                                                                  ' Each pass searches another order, creates a
                                                                  ' partial refund, picks the pieces by index and
                                                                  ' saves, all in the same screen.
                                                                  NewRefund(f, o.Item1, "P-PARCIAL")
                                                                  ' the pieces picked: the last of the first order, past the second one's count
                                                                  Ctl(Of DomainUpDown)(f, "DwCantidadDevolver").SelectedIndex = o.Item2
                                                                  SaveToNequi(f)
                                                              Next
                                                          End Sub)
        ' Index 2 on the three-piece order gives 3 pieces, 300; index 1 on the two-piece order
        ' gives 2 pieces, 200.
        Assert.Equal("P 3 300.0000", CStr(DialogsTests.Db("SELECT CONCAT_WS(' ', TipoDevolucion, CantidadDevolver, Total) FROM sale_order_refunds WHERE sale_order_id = @p0", three)))
        Assert.Equal("P 2 200.0000", CStr(DialogsTests.Db("SELECT CONCAT_WS(' ', TipoDevolucion, CantidadDevolver, Total) FROM sale_order_refunds WHERE sale_order_id = @p0", two)))
        ' a total refund of a two-piece order: both pieces
        Dim whole = RefundableOrder(2)
        FromMenu("mnuNuevoReembolso_Click", "Reembolsos1", Sub(f)
                                                              NewRefund(f, whole, "T-TOTAL")
                                                              SaveToNequi(f)
                                                          End Sub)
        ' A total refund of two pieces at 100 comes to 200.
        Assert.Equal("T 200.0000", CStr(DialogsTests.Db("SELECT CONCAT_WS(' ', TipoDevolucion, Total) FROM sale_order_refunds WHERE sale_order_id = @p0", whole)))
        ' a refund to Mercado Pago, by e-mail
        Dim toWallet = RefundableOrder()
        FromMenu("mnuNuevoReembolso_Click", "Reembolsos1", Sub(f)
                                                              NewRefund(f, toWallet, "T-TOTAL")
                                                              ' Payment option 01, to an e-mail address, with no
                                                              ' bank.
                                                              Pick(f, "CmbReembolso", "01-MERCADO PAGO")
                                                              Ctl(Of CheckBox)(f, "ChbNombre").Checked = True
                                                              f.Controls.Find("TexCorreo", True)(0).Text = "ana@correo.test"
                                                              Pick(f, "CmbBanco", "999-Sin Banco")
                                                              DialogsTests.Answer(MsgOk)
                                                              DialogsTests.Click(f, "BtnGuardar")
                                                          End Sub)
        ' Payment 1, account type OT, and the e-mail address stored as CLABE.
        Assert.Equal("1 OT ana@correo.test", CStr(DialogsTests.Db("SELECT CONCAT_WS(' ', payment_id, TipoCuenta, CLABE) FROM sale_order_refunds WHERE sale_order_id = @p0", toWallet)))
    End Sub

    <Fact>
    Public Sub A_refund_by_bank_transfer_prints_its_method_and_bank()
        Dim so = RefundableOrder()
        FromMenu("mnuNuevoReembolso_Click", "Reembolsos1", Sub(f)
                                                              NewRefund(f, so, "T-TOTAL")
                                                              ' A transfer with bank and account number, but no
                                                              ' account type picked yet.
                                                              Pick(f, "CmbReembolso", "04-Tranferencia")
                                                              Pick(f, "CmbBanco", " 007-Bancolombia")
                                                              Ctl(Of CheckBox)(f, "ChbNombre").Checked = True
                                                              f.Controls.Find("TexCuentaBancaria", True)(0).Text = "123456789"
                                                              ' saved before the account type is picked: it fails, and the user is told
                                                              Dim told As String = Nothing
                                                              ' The unnamed box's text is read from its private
                                                              ' msgbox_text field by reflection before the box is
                                                              ' closed.
                                                              DialogsTests.Answer(("", Sub(m)
                                                                                           told = CStr(m.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(m))
                                                                                           m.Close()
                                                                                       End Sub))
                                                              DialogsTests.Click(f, "BtnGuardar")
                                                              ' The message names the missing account type.
                                                              Assert.Contains("tipo de Cuenta", told)
                                                              ' With the type picked, the save goes through and
                                                              ' its message is closed.
                                                              Pick(f, "CmbTipoCuenta", "CH-Cuenta Ahorros")
                                                              DialogsTests.Answer(MsgOk)
                                                              DialogsTests.Click(f, "BtnGuardar")
                                                          End Sub)
        FromMenu("mnuListadoReembolsos_Click", "Listado", Sub(f)
                                                             Ctl(Of TextBox)(f, "SearchTxt").Text = tag
                                                             DialogsTests.Click(f, "BtnBuscar")
                                                             Grid(f).Rows(0).Cells("chk").Value = True
                                                             ' Printing the proof writes a PDF whose name starts
                                                             ' with Reembolso and the order id.
                                                             Pick(f, "ActionMerchantCB", "Imprimir Comprobante")
                                                             DialogsTests.Answer(MsgOk) ' the PDF is written; Mono has no viewer to open it (README)
                                                             DialogsTests.Click(f, "BtnAplicar")
                                                         End Sub)
        ' The newest such file by write time is taken, in case earlier runs left others.
        Dim pdf = Directory.GetFiles("C:/MerchantExport", "Reembolso " & so & " *.pdf").OrderBy(Function(x) File.GetLastWriteTime(x)).Last()
        Dim pdftotext = Process.Start(New ProcessStartInfo("pdftotext", """" & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' pdftotext puts the method, the account number and the bank on consecutive lines.
        Assert.Contains("Transferencia" & vbLf & "123456789" & vbLf & "Bancolombia", pdftotext.StandardOutput.ReadToEnd())
    End Sub

    <Fact>
    Public Sub A_shipment_manifest_is_scanned_then_closed_and_printed()
        ' A carrier made here, later picked by its name.
        Dim carrier = Exec("INSERT INTO carrier (carrier_name, active) VALUES (@p0, 1)", tag)
        ' since is taken before the screen opens, so the manifest printed on closing counts.
        Dim batch As String = Nothing, since = Date.Now
        FromMenu("EmbarqueNuevoToolStripMenuItem_Click", "WarehouseEmbarque", Sub(f)
                                                                                 Pick(f, "CarrierListCB", tag)
                                                                                 Scan(f, "TrackingNumberTXT", tag & "1")
                                                                                 Scan(f, "TrackingNumberTXT", tag & "2")
                                                                                 ' Scanning the same tracking number a second time
                                                                                 ' adds no row: three scans leave two rows.
                                                                                 Scan(f, "TrackingNumberTXT", tag & "2")
                                                                                 Assert.Equal(2, Grid(f).Rows.Count)
                                                                                 ' The batch number the screen assigned.
                                                                                 batch = f.Controls.Find("BatchTxt", True)(0).Text
                                                                                 ' 61 guides in all: the manifest takes two landscape pages
                                                                                 For i = 3 To 61
                                                                                     ' Copies the batch's first row 59 times with new
                                                                                     ' tracking numbers, giving 61 in all.
                                                                                     DialogsTests.Db("INSERT INTO shipment_manifest (batch, tracking_number, carrier_id, warehouse_id, user_id) SELECT batch, @p0, carrier_id, warehouse_id, user_id FROM shipment_manifest WHERE batch = @p1 LIMIT 1", tag & i, batch)
                                                                                 Next
                                                                                 DialogsTests.Answer(Yes)
                                                                                 ' Closing with Yes confirmed marks every row of the
                                                                                 ' batch printed, the copies included.
                                                                                 DialogsTests.Click(f, "Button1")
                                                                             End Sub)
        Assert.Equal(61L, Convert.ToInt64(DialogsTests.Db("SELECT COUNT(*) FROM shipment_manifest WHERE batch = @p0 AND carrier_id = @p1 AND date_printed IS NOT NULL", batch, carrier)))
        ' every column on page 2 too (pdftotext ends each page with a form feed, and writes "fi" as one letter)
        Assert.True(LabelsMarketplaceTests.Printed(since, Function(t) t.Contains("de embarque " & tag) AndAlso t.Split(ChrW(12))(1).Contains("Pagina 2") AndAlso t.Split(ChrW(12))(1).Contains("date_printed")), "No manifest with every column on page 2")
        ' The CSV export is named after the batch and lists the scanned tracking numbers.
        Assert.Contains(tag & "2", File.ReadAllText("C:\MerchantExportCOL\manifiesto_" & batch & ".csv"))
    End Sub

    <Fact>
    Public Sub The_location_sheets_of_an_aisle_are_written_as_a_PDF_with_the_logo()
        For i = 1 To 2
            ' Two locations of one aisle (the tag) in warehouse 11, both with Y 2, with orders 1
            ' and 2.
            Exec("INSERT INTO inventories_locations_almex (warehouse_id, LOCATION, PASILLO, Y, OrderID) VALUES (11, @p0, @p1, 2, @p2)", tag & "-" & i, tag, i)
        Next
        FromMenu("ImpresiónUbicacionesToolStripMenuItem_Click", "InventoryPrintLocation", Sub(f)
                                                                                             ' Warehouse and aisle are chosen by the combo boxes'
                                                                                             ' text.
                                                                                             Ctl(Of ComboBox)(f, "CmbAlmacen").Text = "11-ALMEX"
                                                                                             Ctl(Of ComboBox)(f, "CmbPasillo").Text = tag
                                                                                             Ctl(Of TextBox)(f, "TexFolio").Text = "100"
                                                                                             ' Mono opens no viewer for the PDF written: its error box
                                                                                             DialogsTests.Answer(("", Sub(m) m.Close()))
                                                                                             DialogsTests.Click(f, "BtnImprimir")
                                                                                         End Sub)
        ' read by another program, as a viewer does (the screen keeps the file open): the logo on the page
        Dim pdf As String = Path.GetFullPath(Directory.GetFiles("C:/MerchantExportCOL").Single(Function(x) x.Contains("IMPRESION_UBICACIONES_PASILLO_ " & tag & "_")))
        Dim p = Process.Start(New ProcessStartInfo("pdfimages", "-list """ & pdf & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' pdfimages -list prints one line per image; a line reading page 1, number 0 and type
        ' image shows the first page holds an image.
        Assert.Matches("\n\s*1\s+0\s+image\s", p.StandardOutput.ReadToEnd())
    End Sub

    <Fact>
    Public Sub An_order_is_packed_by_scanning_its_label_then_its_item()
        ' Codebar equals SKU, so the item scan below finds the product.
        Dim p = Exec("INSERT INTO product (seller_sku, product_name, codebar, active) VALUES (@p0, 'Prueba', @p0, 1)", tag & "E")
        ' The header carries the tracking number to scan and a seller of its own.
        Dim so = Exec("INSERT INTO sale_order_header (reference_order_number, customer_id, sale_order_type_id, user_id, tracking_number, tracking_number_exception, mediation_status) VALUES (@p0, 27, 1, @p2, @p1, '', '')", tag, tag & "EMP01", Seller())
        ' The line starts at status 6, dated now.
        Dim sod = Exec("INSERT INTO sale_order_detail (sale_order_id, product_id, quantity, sale_order_status_id, date_add) VALUES (@p0, @p1, 1, 6, NOW())", so, p)
        FromMenu("EmpaqueBetaToolStripMenuItem1_Click", "WarehouseEmpaqueBeta", Sub(f)
                                                                                   ' Scanning the label loads the order's one line.
                                                                                   Scan(f, "TrackingNumberTXT", tag & "EMP01")
                                                                                   Assert.Equal(1, Grid(f).Rows.Count)
                                                                                   Scan(f, "ItemTxt", tag & "E")
                                                                               End Sub)
        ' After the item scan, the line moves from 6 to 2, and one m_order_shipping row links it
        ' to the tracking number in warehouse 1.
        Assert.Equal(2, CInt(DialogsTests.Db("SELECT sale_order_status_id FROM sale_order_detail WHERE sale_order_detail_id = @p0", sod)))
        Assert.Equal(1L, Convert.ToInt64(DialogsTests.Db("SELECT COUNT(*) FROM m_order_shipping WHERE sale_order_detail_id = @p0 AND tracking_number = @p1 AND warehouse_id = 1", sod, tag & "EMP01")))
    End Sub

    <Fact>
    Public Sub The_sales_close_log_lists_the_month_lines_with_their_total()
        ' The product's supplier is made inline.
        Dim p = Exec("INSERT INTO product (seller_sku, product_name, supplier_id, active) VALUES (@p0, 'Prueba', @p1, 1)", tag & "C", Exec("INSERT INTO supplier (supplier_name, active) VALUES (@p0, 1)", tag))
        Dim so = Exec("INSERT INTO sale_order_header (reference_order_number, customer_id, sale_order_type_id, carrier_id, user_id, mediation_status) VALUES (@p0, 27, 1, 4, @p1, '')", tag, Seller())
        ' Two lines, of 1 and 2 pieces at 50, dated now.
        For Each q In {1, 2}
            Exec("INSERT INTO sale_order_detail (sale_order_id, product_id, quantity, unit_price_tax_inc, sale_order_status_id, date_add) VALUES (@p0, @p1, @p2, 50, 2, NOW())", so, p, q)
        Next
        FromMenu("BitacoraCierreVentasToolStripMenuItem_Click", "BitacoraCierreVentas", Sub(f)
                                                                                           Ctl(Of TextBox)(f, "SearchTxt").Text = tag & "C"
                                                                                           Pick(f, "CustomerIdLB", "--Todos--")
                                                                                           ' The current year and two-digit month are picked,
                                                                                           ' because the lines are dated now.
                                                                                           Pick(f, "RadDropPeriodAAAA", Today.Year.ToString())
                                                                                           Pick(f, "RadDropPeriodMM", Today.Month.ToString("00"))
                                                                                           DialogsTests.Click(f, "Button3")
                                                                                           Assert.Equal(2, Grid(f).Rows.Count)
                                                                                           ' The total is 1 × 50 + 2 × 50 = 150.
                                                                                           Assert.Equal(150D, CDec(f.Controls.Find("TXTTotalAmount", True)(0).Text))
                                                                                       End Sub)
    End Sub

    <Fact>
    Public Sub An_invoice_is_paid_in_part_from_Cuentas_por_Pagar_and_the_rest_from_an_advance()
        Dim supplier = Exec("INSERT INTO supplier (supplier_name, active) VALUES (@p0, 1)", tag)
        Dim po = Exec("INSERT INTO purchase_order_header (supplier_id) VALUES (@p0)", supplier)
        ' Invoice A: 10 pieces received, amount 120. Invoice B: 1 piece received, amount 50. Both
        ' are on one purchase order.
        Exec("INSERT INTO purchase_order_detail (purchase_order_id, quantity, quantity_rec, invoice_nbr, invoice_amount, reception_date) VALUES (@p0, 10, 10, @p1, 120, NOW())", po, tag & "A")
        Exec("INSERT INTO purchase_order_detail (purchase_order_id, quantity, quantity_rec, invoice_nbr, invoice_amount, reception_date) VALUES (@p0, 1, 1, @p1, 50, NOW())", po, tag & "B")
        ' An advance of 500 for the supplier, which both advance payments draw on.
        Dim advance = Exec("INSERT INTO advance_supplier (supplier_id, amount) VALUES (@p0, 500)", supplier)
        ' Row 0 is read again after each search, because the search rebuilds the grid.
        Dim row As Func(Of Form, DataGridViewRow) = Function(f) Grid(f).Rows(0)
        ' the payment box's answer: the whole amount from the supplier's first advance
        Dim fromAdvance As Func(Of String, (String, Action(Of Form))) = Function(reference) ("AccountingPayment", Sub(d)
                                                                                                                      Pick(d, "BankNameCBX", "BBVA")
                                                                                                                      Pick(d, "PaymentMethodCBX", "Anticipo")
                                                                                                                      Ctl(Of RadDropDownList)(d, "AdvanceSupplierNameCBX").SelectedIndex = 1
                                                                                                                      Ctl(Of Control)(d, "ReferenceTXT").Text = reference
                                                                                                                      Ctl(Of Control)(d, "payTXT").Text = Ctl(Of Control)(d, "AmountTXT").Text
                                                                                                                      DialogsTests.Click(d, "SavePayBTN")
                                                                                                                  End Sub)
        Dim amount As String = Nothing
        FromMenu("FacturasProveedorToolStripMenuItem_Click", "AccountingInvoiceList", Sub(f)
            ' invoice B (58.00) is paid from the list with the supplier's advance, before any pay note was opened
            Ctl(Of Control)(f, "SearchTXT").Text = tag & "B"
            DialogsTests.Click(f, "SearchBTN")
            row(f).Cells("chk").Value = True
            DialogsTests.Answer(fromAdvance("A0"), MsgOk)
            ' With B ticked, creating the pay note opens the payment dialog, which is answered
            ' from the advance; B's 58.00 is 50 plus 16%.
            DialogsTests.Click(f, "CreatePaynoteBTN")
            Assert.Equal("Pagado", row(f).Cells("paynote_status").Value)
            Ctl(Of Control)(f, "SearchTXT").Text = tag & "A"
            DialogsTests.Click(f, "SearchBTN")
            ' Invoice A shows 1200.00 before tax (10 × 120) and 1392.00 with it, 16% more.
            Assert.Equal("P / NP 1200.00 1392.00", row(f).Cells("paynote_id").Value & " " & CDec(row(f).Cells("total_invoice_amount").Value).ToString("0.00") & " " & CDec(row(f).Cells("total_invoice").Value).ToString("0.00"))
            row(f).Cells("chk").Value = True
            DialogsTests.Answer(("AccountingPayment", Sub(d)
                                                          ' Captures the amount the dialog offers before any
                                                          ' payment is typed.
                                                          amount = Ctl(Of Control)(d, "AmountTXT").Text
                                                          Pick(d, "PaymentMethodCBX", "Transferencia")
                                                          Ctl(Of Control)(d, "ReferenceTXT").Text = "T1"
                                                          ' 1000 of the 1,392.00 is paid by transfer, leaving
                                                          ' 392.00 open and the note Pendiente.
                                                          Ctl(Of Control)(d, "payTXT").Text = "1000"
                                                          DialogsTests.Click(d, "SavePayBTN")
                                                      End Sub), MsgOk)
            DialogsTests.Click(f, "CreatePaynoteBTN")
            Assert.Equal("1,392.00", amount)
            ' No payment dialog is left visible.
            Assert.DoesNotContain(Application.OpenForms.Cast(Of Form)(), Function(x) x.Name = "AccountingPayment" AndAlso x.Visible)
            Assert.Equal("Pendiente", row(f).Cells("paynote_status").Value)
            Assert.True(row(f).Cells("chk").ReadOnly) ' an invoice in a pay note is not paid again from here
            ' the rest (392.00) through the pay note, from the supplier's advance
            Grid(f).CurrentCell = row(f).Cells(4)
            ' Double-clicking column 4 opens the pay note; the last open form of that name is the
            ' new one.
            DialogsTests.DoubleClick(Grid(f), 4, 0)
            Dim note = Application.OpenForms.Cast(Of Form)().Last(Function(x) x.Name = "AccountingPaynoteForm")
            DialogsTests.Answer(fromAdvance("A1"))
            Ctl(Of TabControl)(note, "TabControl1").SelectedIndex = 1 ' Pago
            ' NewPayBTN shows the payment dialog, answered from the advance for the remaining
            ' 392.00.
            DialogsTests.Click(note, "NewPayBTN")
            ' Closing the note returns to the list, whose row now reads Pagado.
            note.Close()
            Assert.Equal("Pagado", row(f).Cells("paynote_status").Value)
        End Sub)
        ' What is left of the advance: 500 − 58 − 392 = 50.
        Assert.Equal(50D, CDec(DialogsTests.Db("SELECT advance_supplier_amount FROM mu_v_advance_supplier_concat WHERE advance_supplier_id = @p0", advance)))
        ' Both advance payments, A0 and A1, are recorded with payment_method_id 100.
        Assert.Equal("100 100", CStr(DialogsTests.Db("SELECT GROUP_CONCAT(payment_method_id SEPARATOR ' ') FROM paynote_payment WHERE supplier_id = @p0 AND reference IN ('A0', 'A1')", supplier)))
    End Sub

    <Fact>
    Public Sub A_supplier_saved_from_its_form_shows_by_its_name_in_the_list()
        FromMenu("ProveedoresToolStripMenuItem_Click", "SupplierListfrm", Sub(f)
            DialogsTests.Answer(("SupplierForm", Sub(d)
                                                     ' Name, fiscal name and contact fields; the list is
                                                     ' then checked by name and fiscal name together.
                                                     For Each box In {("SupplierNameTxt", tag), ("FiscalNameTxt", tag & " SA"), ("ContactEmailTxt", "c@x.co"), ("ContactNameTxt", "Ana"), ("ContactPhoneTxt", "5551234")}
                                                         Ctl(Of Control)(d, box.Item1).Text = box.Item2
                                                     Next
                                                     DialogsTests.Click(d, "Button1")
                                                 End Sub))
            ' Button1 on the list opens the supplier form answered above.
            DialogsTests.Click(f, "Button1")
            Assert.Contains(Grid(f).Rows.Cast(Of DataGridViewRow)(), Function(r) r.Cells("supplier_name").Value & "/" & r.Cells("supplier_fiscal_name").Value = tag & "/" & tag & " SA")
        End Sub)
    End Sub

    <Fact>
    Public Sub Cotiza_Envios_quotes_from_the_warehouse_it_offers()
        FromMenu("CotizaEnviosToolStripMenuItem_Click", "ShippmentQuote", Sub(f)
            ' Scanning the postal code presses Enter in its box.
            Scan(f, "TxtShippingPostalcode", "44100")
            For Each box In {("WeightTXT", "2"), ("LenghtTXT", "30"), ("WidthTXT", "20"), ("HeightTXT", "10")}
                Ctl(Of Control)(f, box.Item1).Text = box.Item2
            Next
            DialogsTests.Click(f, "BtnShippmentQuote")
            ' Column 2 holds the service code, and the quote must offer this one.
            Assert.Contains(Ctl(Of DataGridView)(f, "ShippmentQuoteDataGridView").Rows.Cast(Of DataGridViewRow)(), Function(r) CStr(r.Cells(2).Value) = "FEDEX_EXPRESS_SAVER")
        End Sub)
    End Sub

    <Fact>
    Public Sub Transfers_show_their_locations_and_Bin_Transfer_only_transfer_moves()
        Dim p = Exec("INSERT INTO product (seller_sku, product_name, active) VALUES (@p0, 'Prueba', 1)", tag & "T")
        ' A transfer header from location 4 to 412, at status 1.
        Exec("INSERT INTO transfer_header (reference, source_location_id, destination_location_id, status_id) VALUES (@p0, 4, 412, 1)", tag)
        ModelStock._ProductStockUpdate(p, 5, 1, tag, "", 3, 4) ' a purchase receipt: proveedor -> almex
        ModelStock._ProductStockUpdate(p, 2, 2, tag, "", 4, 412) ' a transfer: almex -> almex_returns
        FromMenu("TransferenciasToolStripMenuItem_Click", "WarehouseTransferList", Sub(f)
            Ctl(Of Control)(f, "SearchTxt").Text = tag
            DialogsTests.Click(f, "Button3")
            ' The list shows the locations' references: 4 as almex and 412 as almex_returns.
            Assert.Equal("almex > almex_returns", Grid(f).Rows(0).Cells("source_location_reference").Value & " > " & Grid(f).Rows(0).Cells("destination_location_reference").Value)
        End Sub)
        FromMenu("BinTransferToolStripMenuItem_Click", "WarehouseBinTransfer", Sub(f)
            Ctl(Of Control)(f, "SearchTxt").Text = tag & "T"
            DialogsTests.Click(f, "Button3")
            ' Of the product's two stock moves, only the transfer is listed.
            Assert.Equal({"almex > almex_returns"}, Grid(f).Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells("origen").Value & " > " & r.Cells("destino").Value))
        End Sub)
    End Sub

    <Fact>
    Public Sub Two_locations_of_one_aisle_whose_axes_read_alike_get_their_own_barcodes()
        FromMenu("UbicacionesToolStripMenuItem_Click", "LocationListfrm", Sub(f)
            ' X 1 with Y 23 and X 12 with Y 3 both read 123 when run together (1234 with Z 4), yet
            ' the two locations must end up with different barcodes.
            For Each xy In {("1", "23"), ("12", "3")}
                DialogsTests.Answer(("LocationFormfrm", Sub(d)
                                                            DialogsTests.Find(d, "LocationNameTxt").Text = tag & "-" & xy.Item1
                                                            DialogsTests.Find(d, "PasilloTxt").Text = tag
                                                            DialogsTests.Find(d, "XTxt").Text = xy.Item1
                                                            DialogsTests.Find(d, "YTxt").Text = xy.Item2
                                                            DialogsTests.Find(d, "ZTxt").Text = "4"
                                                            DialogsTests.Click(d, "Button1")
                                                        End Sub))
                ' Button1 on the list opens the location form, which the answer queued on each
                ' pass fills and saves.
                DialogsTests.Click(f, "Button1")
            Next
        End Sub)
        ' Two locations in the aisle, with two distinct barcodes.
        Assert.Equal(2L, Convert.ToInt64(DialogsTests.Db("SELECT COUNT(DISTINCT barcode) FROM location WHERE pasillo = @p0", tag)))
    End Sub

    <Fact>
    Public Sub A_RedPack_folio_is_unlocked_with_its_comment_kept()
        ' A folio of carrier 6 at estatus 1; its id is returned.
        Dim folio = Exec("INSERT INTO sale_order_folio (carrier_id, folio, estatus) VALUES (6, @p0, 1)", New Random().Next(100000, 999999))
        FromMenu("FoliosRedpackToolStripMenuItem_Click", "RedPack", Sub(f)
            Dim g = Ctl(Of DataGridView)(f, "dgvFolios")
            ' Single throws unless the folio's row appears exactly once in the grid.
            g.CurrentCell = g.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CInt(r.Cells("sale_order_folio_id").Value) = folio).Cells(1)
            Ctl(Of Control)(f, "txtComentarios").Text = "Folio dañado " & tag
            ' The unnamed confirmation is answered Yes through its DialogResult, then the
            ' following message is closed.
            DialogsTests.Answer(("", Sub(m) m.DialogResult = DialogResult.Yes), MsgOk)
            DialogsTests.Click(f, "btnDesbloquear")
        End Sub)
        ' Unlocking sets estatus to 0 and keeps the typed comment.
        Assert.Equal("Folio dañado " & tag, DialogsTests.Db("SELECT comentarios FROM sale_order_folio WHERE sale_order_folio_id = @p0 AND estatus = 0", folio))
    End Sub

    <Fact>
    Public Sub A_return_made_from_the_tracking_search_gets_the_order_s_courier()
        Dim p = Exec("INSERT INTO product (seller_sku, product_name, supplier_id, active) VALUES (@p0, 'Prueba', @p1, 1)", tag & "RT", Exec("INSERT INTO supplier (supplier_name, active) VALUES (@p0, 1)", tag))
        ' The shipment provider is set on the header; the return must get the matching carrier id.
        Dim so = Exec("INSERT INTO sale_order_header (reference_order_number, customer_id, tracking_number, shipment_provider) VALUES (@p0, 27, @p1, 'Fedex')", tag, tag & "TRK")
        Exec("INSERT INTO sale_order_detail (sale_order_id, product_id, quantity, unit_price_tax_inc) VALUES (@p0, @p1, 1, 100)", so, p)
        FromMenu("BusquedaToolStripMenuItem_Click", "ReturnSearchbyTrackingNumber", Sub(f)
            Ctl(Of Control)(f, "TrackingNumberTxt").Text = tag & "TRK"
            DialogsTests.Click(f, "Button1")
            ' Column 7 of the found row; double-clicking it with Yes queued creates the return.
            Grid(f).CurrentCell = Grid(f).Rows(0).Cells(7)
            DialogsTests.Answer(Yes)
            DialogsTests.DoubleClick(Grid(f), 7, 0)
            ' Any ReturnsForm left open is closed.
            Application.OpenForms.Cast(Of Form)().Where(Function(r) r.Name = "ReturnsForm").ToList().ForEach(Sub(r) r.Close())
        End Sub)
        ' The return holds carrier id 1 for the header's provider.
        Assert.Equal(1, CInt(DialogsTests.Db("SELECT carrier_id FROM `return` WHERE reference_order_number = @p0", tag)))
    End Sub

    <Fact>
    Public Sub A_stock_file_ending_in_a_blank_line_loads_each_of_its_rows()
        Dim supplier = Exec("INSERT INTO supplier (supplier_name, active) VALUES (@p0, 1)", tag)
        Dim p = Exec("INSERT INTO product (seller_sku, product_name, supplier_id, active) VALUES (@p0, 'Prueba', @p1, 1)", tag & "K", supplier)
        Dim file = Path.Combine(Path.GetTempPath(), tag & "K.csv")
        ' A header line, one data row with the product's id and 7, then a blank line ending the
        ' file.
        IO.File.WriteAllText(file, "id,x,cantidad" & vbCrLf & p & ",x,7" & vbCrLf & vbCrLf)
        Dim f As New ProductStockUpdateCSVfrm
        f.Show()
        ' Late-bound SelectedValue sets the supplier combo by id.
        CType(Ctl(Of Control)(f, "CBSupplier_id"), Object).SelectedValue = supplier
        ' Mono's open-file dialog: the file name box (the type box shows its filter), then Open
        DialogsTests.Answer(("", Sub(d)
                                     ' Descendants lists every nested control of the file dialog.
                                     Dim all = EInvoicingTests.Descendants(d).ToList()
                                     ' The first combo box whose text has no "(" is the file name
                                     ' box.
                                     all.OfType(Of ComboBox)().First(Function(c) Not c.Text.Contains("(")).Text = file
                                     all.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
                                 End Sub))
        ' Button3 opens the file dialog, which is answered above.
        DialogsTests.Click(f, "Button3")
        ' The data row shows the SKU and 7; the blank line yields one more row showing NA with an
        ' empty quantity; the grid's new-row placeholder is skipped.
        Assert.Equal({tag & "K 7", "NA "}, Grid(f).Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Cells(1).Value & " " & r.Cells(3).Value))
        f.Close()
    End Sub
End Class
