' Tests of an order line's detail: opened from Bitacora Ventas, its payment/carrier dialogs, and the shipping
' screen that quotes through Envíame and creates the label. They need MariaDB and the stand-in services on 127.0.0.1:8765.
' Modal screens are answered with DialogsTests.Answer (a Timer that acts on the named open form).
Imports BrilaLia.MerchantUltimate.Carriers
Imports BrilaLia.MerchantUltimate.Entities.Carriers

Public Class SaleOrderDetailShippingTests
    ''' <summary>
    ''' Uses its own connection instead of ModelMain. Appending SELECT LAST_INSERT_ID makes an
    ''' INSERT return the new id; for a SELECT the suffix is dropped so the query's own first value
    ''' comes back.
    ''' </summary>
    Private Shared Function Db(sql As String, ParamArray p() As Object) As Object
        Using cn As New MySqlConnection(Configuration.ConfigurationManager.ConnectionStrings("merchantu").ConnectionString)
            cn.Open()
            Using cmd As New MySqlCommand(sql & ";SELECT LAST_INSERT_ID()", cn)
                For i As Integer = 0 To p.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, p(i))
                Next
                ' Parameters are bound before this, so swapping the text keeps them; for UPDATE
                ' statements the returned value is not used.
                If sql.TrimStart.StartsWith("SELECT", StringComparison.OrdinalIgnoreCase) Then cmd.CommandText = sql
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>A one-line order to Bogotá (or the given place) with its own user, customer, supplier and product.</summary>
    Private Shared Function NewOrder(Optional city As String = "BOGOTA", Optional state As String = "BOGOTA, D.C.") As Integer
        ' Each order gets its own user, customer, supplier and product, so tests never share rows.
        Dim user = Db("INSERT INTO `user` (user_name, user_fullname, active) VALUES ('sodf_user', 'SODF', 1)")
        Dim customer = Db("INSERT INTO customer (customer_name) VALUES ('SODF Canal')")
        Dim supplier = Db("INSERT INTO supplier (supplier_name) VALUES ('SODF Proveedor')")
        ' The product's weight and dimensions are what the shipping quote later reads for the
        ' parcel.
        Dim product = Db("INSERT INTO product (product_name, seller_sku, supplier_id, weight, length, width, height, is_kit) VALUES ('Lampara SODF', @p0, @p1, 2, 30, 20, 10, 0)", "SODF-" & Guid.NewGuid.ToString("N").Substring(0, 8), supplier)
        ' The order starts with carrier 54 and payment 1. The tick count keeps the reference
        ' number distinct between runs.
        Dim so = Db("INSERT INTO sale_order_header (reference_order_number, customer_id, user_id, carrier_id, payment_id, sale_order_status_id, shipping_recipient, shipping_phone, " &
                    "shipping_address1, shipping_city, shipping_state, count_items, mediation_status) VALUES (@p0, @p1, @p2, 54, 1, 1, 'Ana Ruiz', '3001234567', 'Calle 10 # 5-20', @p3, @p4, 1, '')",
                    "SODF" & Environment.TickCount, customer, user, city, state)
        Db("INSERT INTO sale_order_detail (sale_order_id, product_id, quantity, unit_price_tax_inc, unit_price_tax_exc, sale_order_status_id) VALUES (@p0, @p1, 1, 119000, 100000, 1)", so, product)
        Return CInt(so)
    End Function

    Private Shared Function Open(name As String) As Form
        ' Takes the last visible form with that name, which is the most recently opened one if
        ' several are open.
        Return Application.OpenForms.Cast(Of Form)().ToList().LastOrDefault(Function(x) x.Name = name AndAlso x.Visible)
    End Function

    Private Shared Function Ctl(f As Form, name As String) As Object
        ' Searches all nested controls; a missing name throws, since index 0 of an empty result is
        ' read.
        Return f.Controls.Find(name, True)(0)
    End Function

    ''' <summary>Selects a value in a drop-down list (its own SelectedValue, which hides ComboBox's).</summary>
    Private Shared Sub Pick(list As Object, value As Object)
        ' DeclaredOnly limits the lookup to the list's own class, so the value goes through its
        ' SelectedValue and not through ComboBox's hidden one.
        list.GetType().GetProperty("SelectedValue", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.DeclaredOnly).SetValue(list, value)
    End Sub

    ''' <summary>Lets the screen's own messages run until the condition holds (the quote and the label are awaited calls).</summary>
    Private Shared Sub WaitUntil(ready As Func(Of Boolean))
        ' After 30 seconds the wait just ends, and the assertions that follow report the failure.
        Dim deadline = DateTime.Now.AddSeconds(30)
        Do Until ready() OrElse DateTime.Now > deadline
            ' DoEvents lets the awaited continuations posted to the UI thread run while this test
            ' keeps the thread.
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>The program's default instance of the detail (My.Forms), which the lists and dialogs use.</summary>
    Private Shared Function Detail() As Form
        ' My.MyProject is not public, so its Forms property is reached by reflection to get the
        ' same default instance the lists open.
        Dim myProject As Type = GetType(SaleOrderDetailForm).Assembly.GetType("BrilaLia.My.MyProject")
        Dim forms As Object = myProject.GetProperty("Forms", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing)
        Return forms.GetType().GetProperty("SaleOrderDetailForm").GetValue(forms)
    End Function

    ''' <summary>Fills the detail's default instance as the lists do and shows it while the dialogs are answered.</summary>
    Private Shared Sub ShowDetail(so As Integer, ParamArray steps() As (Name As String, Act As Action(Of Form)))
        Dim f As Form = Detail()
        ' These are the fields the lists fill before opening the detail, and the form loads the
        ' order from them.
        Ctl(f, "SaleOrderIdTxt").Text = so
        Ctl(f, "ReferenceOrderTxt").Text = CStr(Db("SELECT reference_order_number FROM sale_order_header WHERE sale_order_id = @p0", so))
        Ctl(f, "ProductIdTXT").Text = CStr(Db("SELECT product_id FROM sale_order_detail WHERE sale_order_id = @p0", so))
        Ctl(f, "QuantityTxt").Text = "1"
        ' Removing these two tabs leaves only the pages this test drives.
        Ctl(f, "MainTab").TabPages.RemoveByKey("TabPage2")
        Ctl(f, "MainTab").TabPages.RemoveByKey("TabPage3")
        ' The answers are queued before ShowDialog, because ShowDialog blocks until the form is
        ' closed.
        DialogsTests.Answer(steps)
        f.ShowDialog()
    End Sub

    <Fact>
    Public Sub DoubleClickInBitacoraVentasShowsTheLine()
        Dim so = NewOrder()
        Dim shown As New Dictionary(Of String, String)
        Using b As New BitacoraVentas
            b.Show()
            ' No channel picked: every channel.
            DirectCast(Ctl(b, "CustomerIdLB"), ListBox).ClearSelected()
            Ctl(b, "SearchTxt").Text = CStr(so)
            DialogsTests.Click(b, "Button3")
            Dim grid = DirectCast(Ctl(b, "DataGridView1"), DataGridView)
            Dim row As DataGridViewRow = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("sale_order_id").Value) = so)
            ' The current cell is put on the found row so the double-click acts on this order.
            grid.CurrentCell = row.Cells(2)
            ' The answer is queued before the double-click, since the detail opens modally and the
            ' test cannot act until it closes.
            DialogsTests.Answer(("SaleOrderDetailForm", Sub(f)
                                                            For Each n In {"SaleOrderIdTxt", "SellerSkuTxt", "CarrierTxt", "isKitLBL", "PaymentNameTxt"}
                                                                shown(n) = Ctl(f, n).Text
                                                            Next
                                                            shown("tabs") = String.Join(",", DirectCast(Ctl(f, "MainTab"), TabControl).TabPages.Cast(Of TabPage).Select(Function(p) p.Name))
                                                            f.Close()
                                                        End Sub))
            DialogsTests.DoubleClick(grid, 2, row.Index)
            ' Notas, then Facturas: each opens the list in its own mode.
            shown("lists") = ""
            ' The notes column and then the invoices column each open the same list form, told
            ' apart by its title.
            For Each column In {"Total_notas", "Total_facturas"}
                DialogsTests.Answer(("BitacoraVentas_ListaFacturas", Sub(f)
                                                                         shown("lists") &= f.Text & "|"
                                                                         f.Close()
                                                                     End Sub))
                DialogsTests.DoubleClick(grid, grid.Columns(column).Index, row.Index)
            Next
        End Using
        Assert.Equal(CStr(so), shown("SaleOrderIdTxt"))
        Assert.Equal(CStr(Db("SELECT p.seller_sku FROM sale_order_detail d JOIN product p ON p.product_id = d.product_id WHERE d.sale_order_id = @p0", so)), shown("SellerSkuTxt"))
        Assert.Equal("Coordinadora", shown("CarrierTxt"))
        ' For this order the detail shows only TabPage1 and TabPage4.
        Assert.Equal("TabPage1,TabPage4", shown("tabs"))
        Assert.Equal(CStr(Db("SELECT payment_name FROM sale_order_payment_list WHERE payment_id = 1")), shown("PaymentNameTxt"))
        Assert.Equal("Notas de Crédito del Pedido|Facturas del Pedido|", shown("lists"))
    End Sub

    <Fact>
    Public Sub BitacoraVentasOverTwoDaysFindsTheLineAddedOnTheLastDay()
        Dim so = NewOrder()
        Using b As New BitacoraVentas
            b.Show()
            DirectCast(Ctl(b, "CustomerIdLB"), ListBox).ClearSelected()
            Ctl(b, "SearchTxt").Text = CStr(so)
            ' The date filter from yesterday to today must still include an order created today,
            ' the last day of the range.
            DirectCast(Ctl(b, "chb_FilterByDate"), Telerik.WinControls.UI.RadCheckBox).Checked = True
            DirectCast(Ctl(b, "DateTimePicker1"), DateTimePicker).Value = Today.AddDays(-1)
            DirectCast(Ctl(b, "DateTimePicker2"), DateTimePicker).Value = Today
            ' Button3 runs the search with any message boxes it raises closed, so the call does
            ' not block.
            DialogsTests.ClickClosingBoxes(b, "Button3")
            Assert.Contains(DirectCast(Ctl(b, "DataGridView1"), DataGridView).Rows.Cast(Of DataGridViewRow), Function(r) CInt(r.Cells("sale_order_id").Value) = so)
        End Using
    End Sub

    <Fact>
    Public Sub PaymentAndCarrierDialogsChangeTheOrder()
        Dim so = NewOrder()
        Dim payment As String = "", carrier As String = ""
        ' Steps run in order: change payment to 3, back to the detail, change carrier to 40, then
        ' read both labels and close.
        ShowDetail(so,
            ("SaleOrderDetailForm", Sub(f) DialogsTests.Click(f, "ChangePaymentBtn")),
            ("SaleOrderDetailChangePayForm", Sub(f)
                                                 Pick(Ctl(f, "NewPaymentForm"), 3)
                                                 DialogsTests.Click(f, "Button1")
                                             End Sub),
            ("SaleOrderDetailForm", Sub(f) DialogsTests.Click(f, "ChangeCarrierBtn")),
            ("SaleOrderDetailChangeShipmentProvider", Sub(f)
                                                          Pick(Ctl(f, "NewShipmentProvider"), 40)
                                                          DialogsTests.Click(f, "Button1")
                                                      End Sub),
            ("SaleOrderDetailForm", Sub(f)
                                        payment = Ctl(f, "PaymentNameTxt").Text
                                        carrier = Ctl(f, "CarrierTxt").Text
                                        f.Close()
                                    End Sub))
        Assert.Equal(3, CInt(Db("SELECT payment_id FROM sale_order_header WHERE sale_order_id = @p0", so)))
        Assert.Equal(40, CInt(Db("SELECT carrier_id FROM sale_order_header WHERE sale_order_id = @p0", so)))
        Assert.Equal(CStr(Db("SELECT payment_name FROM sale_order_payment_list WHERE payment_id = 3")), payment)
        ' Carrier 40 must show as "Deprisa" once the dialog closes and the detail refreshes.
        Assert.Equal("Deprisa", carrier)
    End Sub

    <Fact>
    Public Sub ShippingScreenQuotesAndCreatesTheLabel()
        Dim so = NewOrder()
        Dim labels As String = "", carrier As String = ""
        ShowDetail(so,
            ("SaleOrderDetailForm", Sub(f) DialogsTests.Click(f, "ShippingBtn")),
            ("ShippmentList", Sub(f)
                                  Dim grid = DirectCast(Ctl(f, "DataGridViewSrEnvios"), DataGridView)
                                  ' Button1 runs the quote and stays disabled until it finishes,
                                  ' so its being enabled again marks the end of the wait.
                                  DialogsTests.Click(f, "Button1")
                                  WaitUntil(Function() Ctl(f, "Button1").Enabled)
                                  carrier = CStr(grid.Rows(0).Cells("provider").Value)
                                  ' Checking the first row picks that quote's provider, which is
                                  ' later compared with the label's carrier_name.
                                  grid.Rows(0).Cells(0).Value = True
                                  DialogsTests.Click(f, "btnCreateLabel")
                              End Sub),
            ("", Sub(m) m.DialogResult = DialogResult.OK), ' Mono's MsgBox form has no name
            ("SaleOrderDetailForm", Sub(f)
                                        ' The label is created inside ShippmentList, so the labels
                                        ' grid is read only after that form has closed.
                                        WaitUntil(Function() Open("ShippmentList") Is Nothing)
                                        labels = String.Join(",", DirectCast(Ctl(f, "LabelsDataGridView"), DataGridView).Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("tracking_number").Value)))
                                        f.Close()
                                    End Sub))
        Dim tracking = CStr(Db("SELECT tracking_number FROM sale_order_header WHERE sale_order_id = @p0", so))
        Assert.False(String.IsNullOrEmpty(tracking))
        Assert.Equal(tracking, labels)
        ' The stored label is base64; its first four bytes must be the PDF header.
        Dim pdf = Convert.FromBase64String(CStr(Db("SELECT tracking_base64 FROM sale_order_tracking_number WHERE sale_order_id = @p0", so)))
        Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(pdf, 0, 4))
        Assert.Equal(carrier, CStr(Db("SELECT carrier_name FROM shipping_label_info WHERE sale_order_id = @p0", so)))
    End Sub

    Private Shared Function Quote(so As Integer) As List(Of String())
        ' The quote uses the order data from SP_Merch_Get_Shippment_Info and, as sender, the first
        ' active warehouse of type 1.
        Dim carrier As New IEnviame
        Dim cmd As New MySqlCommand("CALL SP_Merch_Get_Shippment_Info(@so)")
        cmd.Parameters.AddWithValue("@so", so)
        carrier.Order = New RequiredCarriersProps(ModelMain._GetDataTable(cmd))
        carrier.Sender = New Global.BrilaLia.BrilaLia.Models.DB.TableWarehouse(ModelMain._GetDataTable(New MySqlCommand("SELECT * FROM warehouse WHERE warehouse_type_id = 1 AND active = 1 LIMIT 1")))
        ' Result blocks until the async quote completes. Each row is a string array whose columns
        ' the tests read by index.
        Return carrier.QuoteListAsync().Result
    End Function

    <Fact>
    Public Sub QuoteListsOnlyEnabledProvidersPricedServices()
        ' Servientrega is disabled so no row may name it. The Finally restores it even if an
        ' assertion fails.
        Db("UPDATE enviame_providers SET status = 0 WHERE provider = 'Servientrega'")
        Try
            Dim so = NewOrder(), rows = Quote(so)
            Assert.NotEmpty(rows)
            Assert.Contains("""from_place"":""DF""", CStr(Db("SELECT request_str FROM pcg_request WHERE sale_order_id = @p0", CStr(so)))) ' ALMEX's state code
            ' Each row must name an enabled provider, carry no "click" service, have a price above
            ' zero and have a known provider code.
            Assert.All(rows, Sub(r)
                                 Assert.Contains(r(1), {"Coordinadora", "Deprisa"})
                                 Assert.NotEqual("click", r(2))
                                 Assert.True(Double.Parse(r(4)) > 0)
                                 Assert.Contains(r(5), {"COO", "DPR"})
                             End Sub)
        Finally
            Db("UPDATE enviame_providers SET status = 1 WHERE provider = 'Servientrega'")
        End Try
    End Sub

    <Fact>
    Public Sub DestinationWithoutCoverageGetsNoQuote()
        ' A destination without coverage gives an empty list, but the reply is still logged to
        ' pcg_request.
        Dim so = NewOrder("LETICIA", "AMAZONAS")
        Assert.Empty(Quote(so))
        Assert.Contains("Sin cobertura", CStr(Db("SELECT response_str FROM pcg_request WHERE sale_order_id = @p0 ORDER BY id DESC LIMIT 1", CStr(so))))
    End Sub

    <Fact>
    Public Sub QuoteWithTheServiceDownIsEmptyAndLogged()
        Dim url = CStr(Db("SELECT value FROM m_configuration WHERE name = 'ENDPOINT_ENVIAME_QUOTE-COLOMBIA'"))
        ' The quote endpoint is pointed at an address where the call fails. The saved value is put
        ' back in Finally.
        Db("UPDATE m_configuration SET value = 'http://127.0.0.1:9/enviame/prices' WHERE name = 'ENDPOINT_ENVIAME_QUOTE-COLOMBIA'")
        Try
            Dim so = NewOrder()
            Assert.Empty(Quote(so))
            ' The failed call still writes a logged response for this order under its source name.
            Assert.NotEmpty(CStr(Db("SELECT response_str FROM pcg_request WHERE sale_order_id = @p0 AND source = 'Merch Colombia Enviame'", CStr(so))))
        Finally
            Db("UPDATE m_configuration SET value = @p0 WHERE name = 'ENDPOINT_ENVIAME_QUOTE-COLOMBIA'", url)
        End Try
    End Sub
End Class
