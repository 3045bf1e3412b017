' Marketplace and catalogue jobs run through the program: the user logs in as MDIParent1 starts, the screen opens through its menu
' handler (the menu items are hidden), and the marketplaces and Pegaso are the stand-in services.
Imports System.Net

Public Class BalanceCatalogueTests
    ''' <summary>
    ''' One generator shared by all tests; the nine-digit numbers it yields become references, SKUs
    ''' and item ids, so rows left by earlier runs do not match this run's searches.
    ''' </summary>
    Private Shared ReadOnly Rnd As New Random()

    ''' <summary>
    ''' Appends SELECT LAST_INSERT_ID() so the scalar returned is the id the INSERT generated; the
    ''' product and order ids it returns are the keys that later inserts and assertions use.
    ''' </summary>
    Private Shared Function Exec(sql As String, ParamArray p() As Object) As Object
        Return DialogsTests.Db(sql & "; SELECT LAST_INSERT_ID()", p)
    End Function

    ''' <summary>
    ''' Posts json as application/json to path on the scheme, host and port of the configured
    ''' ENDPOINT_MELI_API, discarding that setting's own path, so the records land on the same host
    ''' the program later queries; it must run before the screen's action.
    ''' </summary>
    Private Shared Sub StandIn(path As String, json As String)
        Dim api As String = CStr(DialogsTests.Db("SELECT value FROM m_configuration WHERE name = 'ENDPOINT_MELI_API'"))
        Using wc As New WebClient()
            wc.Headers(HttpRequestHeader.ContentType) = "application/json"
            wc.UploadString(New Uri(api).GetLeftPart(UriPartial.Authority) & "/" & path, json)
        End Using
    End Sub

    ''' <summary>Logs in through the program's start (MDIParent1_Load shows Loginfrm), then clicks the hidden menu item's handler.</summary>
    Private Shared Function OpenFromMenu(handler As String, screen As String, ByRef mdi As Form) As Form
        ' Deleting before inserting lets every run log in with the same name and password, with
        ' product_edit and product_publication_actions set to 1 on the new row.
        DialogsTests.Db("DELETE FROM `user` WHERE user_name = 'bct_user'")
        DialogsTests.Db("INSERT INTO `user` (user_name, user_fullname, email, password, active, product_edit, product_publication_actions) VALUES ('bct_user', 'Prueba BCT', 'bct@test.local', 'bct-clave', 1, 1, 1)")
        Return DialogsTests.OpenFromMenu("bct_user", "bct-clave", handler, screen, mdi)
    End Function

    Private Shared Sub PickAction(f As Form, action As String)
        Dim cb = DirectCast(DialogsTests.Find(f, "ActionMerchantCB"), Telerik.WinControls.UI.RadDropDownList)
        ' FindIndex gives -1 when no item carries the text, which clears the selection instead of
        ' throwing, so a misspelt action only shows up when Button2 does nothing useful.
        cb.SelectedIndex = cb.Items.ToList().FindIndex(Function(i) i.Text = action)
    End Sub

    <Fact>
    Public Sub ActualizarInfoML_refreshes_a_Mercado_Libre_and_a_Claro_Shop_order_from_their_marketplaces()
        ' The second reference is built from the first, so one random number ties both orders,
        ' their shipment ids and tracking numbers and the asserted values together.
        Dim ml As String = Rnd.Next(100000000, 999999999).ToString(), claro As String = "CLB" & ml
        Dim product = Exec("INSERT INTO product (product_name, seller_sku, active) VALUES ('Producto BCT', @p0, 1)", "BCT-" & ml)
        ' Each tuple holds reference_order_number, customer_id, shipment_provider and
        ' shipping_id_number; the first order's shipping id "4" & ml is the shipment id posted at
        ' 86.
        For Each o In {(ml, 27, "MEL Distribution", "4" & ml), (claro, 80, Nothing, "0")}
            Dim so = Exec("INSERT INTO sale_order_header (reference_order_number, customer_id, carrier_id, shipment_provider, shipping_id_number, shipping_status, mediation_status, date_add) VALUES (@p0, @p1, 18, @p2, @p3, 'ready_to_ship', '', NOW())", o.Item1, o.Item2, o.Item3, o.Item4)
            Exec("INSERT INTO sale_order_detail (sale_order_id, product_id, quantity, unit_price_tax_inc, sale_order_status_id, date_add) VALUES (@p0, @p1, 1, 100, 2, NOW())", so, product)
        Next
        StandIn("meli/_setup/orders", "{""id"":""" & ml & """,""shipment"":{""id"":""4" & ml & """,""status"":""delivered"",""tracking_number"":""TN" & ml & """,""tracking_method"":""Estafeta""}}")
        StandIn("claro/_setup/orders", "{""reference"":""" & claro & """,""status"":""entregado"",""tracking"":""GC" & ml & """,""carrier"":""Estafeta""}")
        ' OpenFromMenu fills mdi through ByRef, and the Finally closes it whether or not an
        ' assertion fails.
        Dim mdi As Form = Nothing, f = OpenFromMenu("BitacoraVentasBalanceToolStripMenuItem_Click", "BitacoraVentasBalance", mdi)
        Try
            DialogsTests.Find(f, "SearchTxt").Text = ml & "," & claro
            DirectCast(DialogsTests.Find(f, "CustomerIdLB"), Telerik.WinControls.UI.RadListControl).SelectedValue = 0   ' --Todos--
            DialogsTests.Click(f, "Button3")
            Dim grid = DirectCast(DialogsTests.Find(f, "DataGridView1"), DataGridView)
            ' Exactly the two orders inserted above must come back, one per comma-separated
            ' reference in SearchTxt.
            Assert.Equal(2, grid.Rows.Count)
            For Each row As DataGridViewRow In grid.Rows
                row.Cells("chk").Value = True
            Next
            PickAction(f, "ActualizarInfoML")
            ' Queued before Button2, since the click does not return until its modal boxes close:
            ' the confirmation is answered Yes, then the next visible unnamed form is closed.
            DialogsTests.Answer(("RadMessageBoxForm", Sub(m) DialogsTests.Click(m, "btnYes")), ("", Sub(m) m.Close()))
            DialogsTests.Click(f, "Button2")
            ' With ml = 123456789 the first order must read "delivered TN123456789" and the second
            ' "entregado GC123456789", the status and tracking posted at 86 and 87.
            For Each o In {(ml, "delivered TN"), (claro, "entregado GC")}
                Assert.Equal(o.Item2 & ml, CStr(DialogsTests.Db("SELECT CONCAT(shipping_status, ' ', tracking_number) FROM sale_order_header WHERE reference_order_number = @p0", o.Item1)))
            Next
        Finally
            mdi.Close()
        End Try
    End Sub

    <Fact>
    Public Sub A_publication_is_paused_then_activated_with_the_stock_on_hand()
        Dim item As String = "MCO" & Rnd.Next(100000000, 999999999).ToString(), sku As String = "BCT-" & item
        Dim product = Exec("INSERT INTO product (product_name, seller_sku, active) VALUES ('Producto BCT publicado', @p0, 1)", sku)
        ' Six units on hand against two available on the publication, so the two actions report
        ' different quantities.
        Exec("INSERT INTO product_location (product_id, location_id, quantity) VALUES (@p0, 4, 6)", product)
        Exec("INSERT INTO m_meliitems (item_id, seller_custom_field, title, status) VALUES (@p0, @p1, 'Publicacion BCT', 'active')", item, sku)
        Exec("INSERT INTO m_meliitems_variations (account, item_id, available_quantity, sold_quantity, seller_custom_field, price) VALUES ('COML', @p0, 2, 0, @p1, 100)", item, sku)
        StandIn("meli/_setup/items", "{""id"":""" & item & """,""status"":""active"",""available_quantity"":2}")
        Dim mdi As Form = Nothing, f = OpenFromMenu("MercadolibreToolStripMenuItem_Click", "CatPublicacionesML", mdi)
        Try
            DialogsTests.Find(f, "SearchTxt").Text = item
            DialogsTests.Click(f, "Button3")
            DirectCast(DialogsTests.Find(f, "DataGridView1"), DataGridView).Rows(0).Cells("chk").Value = True
            ' The row ticked at 121 stays ticked, so both actions run on the same publication in
            ' this order.
            For Each action In {"Pausar", "Activar"}
                Dim shown As String = Nothing
                PickAction(f, action)
                DialogsTests.Answer(("RadMessageBoxForm", Sub(m) DialogsTests.Click(m, "btnYes")),
                                    ("ProductApiResponseList", Sub(d)
                                                                   Dim r = DirectCast(DialogsTests.Find(d, "DataGridView1"), DataGridView).Rows(0)
                                                                   ' The row's cells are read inside the dialog, before
                                                                   ' Button1 closes it, and joined with "|" so the
                                                                   ' first cells and the last one can be checked after
                                                                   ' it is gone.
                                                                   shown = String.Join("|", r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) CStr(c.Value)))
                                                                   DialogsTests.Click(d, "Button1")
                                                               End Sub))
                DialogsTests.Click(f, "Button2")
                ' The last cell of the response row holds the JSON reply.
                Dim reply = Newtonsoft.Json.Linq.JObject.Parse(shown.Split("|"c).Last())
                Assert.StartsWith(product & "|" & item & "|" & action & "|", shown)
                ' Pausing leaves the 2 available units; activating reports 6, the quantity
                ' inserted at 113.
                Assert.Equal(If(action = "Pausar", "paused 2", "active 6"), reply("status").ToString() & " " & reply("available_quantity").ToString())
            Next
            ' One change-log row per action, found by the item id inside its response, so two rows
            ' for the two actions.
            Assert.Equal(2L, DialogsTests.Db("SELECT COUNT(*) FROM product_change_log WHERE product_id = @p0 AND response LIKE @p1", product, "%" & item & "%"))
        Finally
            mdi.Close()
        End Try
    End Sub

    <Fact>
    Public Sub A_new_product_is_saved_and_registered_in_the_Pegaso_catalogue()
        Dim sku As String = "bct-" & Rnd.Next(100000000, 999999999).ToString()
        Exec("INSERT INTO supplier (supplier_name, active) VALUES ('Proveedor BCT', 1)")
        Dim mdi As Form = Nothing, f = OpenFromMenu("NuevoProductoToolStripMenuItem_Click", "ProductFormfrm", mdi)
        Try
            ' Each tuple pairs a control name with the text typed into it, as a user fills the
            ' new-product form.
            For Each field In {("TXTProductName", "Batidora BCT"), ("CategoryTxt", "52141502"), ("TXTSellerSku", sku), ("TXTCostTaxInc", "80"), ("TXTPrice", "120")}
                DialogsTests.Find(f, field.Item1).Text = field.Item2
            Next
            Dim messages As New List(Of String)
            Dim ok As Action(Of Form) = Sub(m)
                                            messages.Add(DialogsTests.Find(m, "lblMessage").Text)
                                            DialogsTests.Click(m, "btnOK")
                                        End Sub
            ' One handler answers every box and records its text, so the assertion at 159 also
            ' proves that only one box appeared.
            DialogsTests.Answer(("RadMessageBoxForm", ok))
            DialogsTests.Click(f, "BtnUpdProductInfo")
            ' The product id assigned on save is looked up by SKU, and the success message must
            ' quote it.
            Dim id = DialogsTests.Db("SELECT product_id FROM product WHERE seller_sku = @p0", sku)
            Assert.Equal({"Producto creado correctamente. SKU: " & id}, messages)
            Assert.Equal(120D, CDec(DialogsTests.Db("SELECT default_price FROM product WHERE product_id = @p0", id)))
            ' The catalogue knows the SKU now: sending it again updates it.
            Assert.EndsWith("actualizado", New MerchantBLLWPF.Pegaso_Original.SERVERParametrosPortTypeClient().PRODUCTOS(CInt(id), "Batidora BCT", "52141502", "Pieza", sku, "H87", "X", "", sku))
        Finally
            mdi.Close()
        End Try
    End Sub
End Class
