' Windows form for creating a sale order or editing a stored one. It fills its lookup combos from
' MySQL, builds the order lines in DataGridView1 from product searches or from the stored order,
' and on Save writes the header, payments, lines and removed lines. SourceLBL sets the mode: 1
' starts empty and inserts a new header, while any other value loads the order whose id is in
' TxtSaleOrderId and updates it. _Totals rewrites TxtExtendedPrice and the cost label after each
' grid change, and Save reads both. Every change of TxtExtendedPrice clears AgregoPago, so
' payments must be entered through the payment dialog after the last line change, or Save refuses.
Imports MySqlConnector
Imports MerchantBLLWPF.Modelos
Imports Telerik.WinControls

Public Class SaleOrderFormfrm
    ''' <summary>
    ''' True only after the payment dialog reports payments added. It is cleared at the end of Load
    ''' and on every change of TxtExtendedPrice, and Save throws unless it is True.
    ''' </summary>
    Dim AgregoPago As Boolean
    ''' <summary>
    ''' Payment rows handed to the payment dialog and taken back from it. Save reads the mount and
    ''' FormaPago columns of each row. Only cmdAgregarPago_Click assigns it, so it stays Nothing
    ''' until that dialog first returns.
    ''' </summary>
    Dim dtPagos As DataTable
    ''' <summary>Lines of an opened order that the user deleted from the grid. Save deletes them from the order.</summary>
    Dim DeletedLines As New List(Of String)
    ''' <summary>
    ''' The combos and grid columns are set up first. Only then, for a stored order, are the combos
    ''' and boxes set from the database, so each combo is bound before its SelectedValue is
    ''' assigned.
    ''' </summary>
    Private Sub SaleOrderFormfrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim cmCustomerList As New MySqlCommand()
        ' Lists only enabled customers with grouptype 2. This is the same list the sale-type
        ' handler loads for any type other than 2.
        cmCustomerList.CommandText = "SELECT customer_id, customer_name FROM customer WHERE grouptype = 2 AND enable = 1 ORDER BY 2;"
        Dim dsCustomerList As DataSet = _GetDataSet(cmCustomerList, "ds_customer_list")

        With CBCustomer_id
            .DataSource = dsCustomerList.Tables(0)
            .DisplayMember = "customer_name"
            .ValueMember = "customer_id"
            .SelectedIndex = 0
        End With

        Dim cmCarrierList As New MySqlCommand()
        cmCarrierList.CommandText = "SELECT carrier_id, carrier_name FROM carrier ORDER BY 2"
        Dim dsCarrierList As DataSet = _GetDataSet(cmCarrierList, "ds_carrier_list")


        With CBCarrier_id
            .DataSource = dsCarrierList.Tables(0)
            .DisplayMember = "carrier_name"
            .ValueMember = "carrier_id"
            .SelectedIndex = 0
        End With

        Dim cmSaleOrderType As New MySqlCommand()
        cmSaleOrderType.CommandText = "SELECT sale_order_type_id, order_sale_name FROM sale_order_type ORDER BY 2"
        Dim dsSaleOrderType As DataSet = _GetDataSet(cmSaleOrderType, "ds_sale_order_type_list")

        With CBSaleOrderType_id
            .DataSource = dsSaleOrderType.Tables(0)
            .DisplayMember = "order_sale_name"
            .ValueMember = "sale_order_type_id"
            .SelectedIndex = 0
        End With

        Dim cmSupp As New MySqlCommand()
        ' The UNION adds a row with id 0 as the no-choice entry. The whole result is sorted by the
        ' name column, and index 0 is then selected.
        cmSupp.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        Dim ds_supp_list As DataSet = _GetDataSet(cmSupp, "ds_supplier_list")

        With CBSupplier_id
            .DataSource = ds_supp_list.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0
        End With

        ' Document types for the billing data. 0 is the placeholder, and 13 and 31 are the values
        ' Save sends as idTipo; choosing 13 disables the last-name box.
        Dim tipoPago As New DataTable
        tipoPago.Columns.Add("id", GetType(Integer))
        tipoPago.Columns.Add("nombre", GetType(String))
        tipoPago.Rows.Add(0, "--Selecciones una opción--")
        tipoPago.Rows.Add(13, "13-Empresa")
        tipoPago.Rows.Add(31, "31-Persona")

        With ListIdTipo
            .DataSource = tipoPago
            .DisplayMember = "nombre" ' Asegúrate de usar el nombre exacto
            .ValueMember = "id"
            .SelectedIndex = 0 ' Opción predeterminada
        End With

        'Grid Setup
        With DataGridView1
            ' Columns are defined by hand. Only quantity (index 3) and price (index 5) are
            ' editable, which matches the two indexes CellEndEdit reacts to. The other methods
            ' find cells by these names.
            .AutoGenerateColumns = False
            ' Rows are added as string arrays whose items fill these nine cells in order. The
            ' cells therefore hold text, which _Totals and Save convert back to numbers.
            .ColumnCount = 9

            .Columns(0).Name = "product_id"
            .Columns(0).HeaderText = "SKU"
            .Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            .Columns(0).ReadOnly = True

            .Columns(1).Name = "seller_sku"
            .Columns(1).HeaderText = "SellerSKU"
            .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            .Columns(1).ReadOnly = True

            .Columns(2).Name = "product_name"
            .Columns(2).HeaderText = "Producto"
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            .Columns(2).ReadOnly = True

            .Columns(3).Name = "quantity"
            .Columns(3).HeaderText = "Cantidad"

            .Columns(4).Name = "cost"
            .Columns(4).HeaderText = "Costo U."
            .Columns(4).ReadOnly = True

            .Columns(5).Name = "price"
            .Columns(5).HeaderText = "Precio U."

            .Columns(6).Name = "margin"
            .Columns(6).HeaderText = "Margen U."
            .Columns(6).ReadOnly = True

            .Columns(7).Name = "total"
            .Columns(7).HeaderText = "Total"
            .Columns(7).ReadOnly = True

            ' Stored line id. 0 marks a line not yet saved, which Save inserts rather than
            ' updates, and UserDeletingRow records only ids above 0.
            .Columns(8).Name = "sale_order_detail_id"
            .Columns(8).HeaderText = "Linea"
            .Columns(8).ReadOnly = True

        End With

        ' A value of 1 means a new order, and nothing is loaded. Any other value loads the order
        ' in TxtSaleOrderId, whose text must convert to an Integer or CInt throws.
        If SourceLBL.Text = 1 Then

            ''Nothing Here!
        Else

            Dim cmSocustomerinfo As New MySqlCommand
            Dim sale_order_id As Integer
            sale_order_id = CInt(TxtSaleOrderId.Text)
            ' Returns the header joined by inner joins to customer, user, type, payment list,
            ' status and carrier. If an order lacks any of those matching rows, no row comes back
            ' and Rows(0) below throws.
            cmSocustomerinfo.CommandText = "select `merchantu`.`sale_order_header`.`sale_order_id`          AS `sale_order_id`,
       `merchantu`.`sale_order_header`.`customer_id`            AS `customer_id`,
       `merchantu`.`customer`.`customer_name`                   AS `customer_name`,
       `merchantu`.`customer`.`customer_phone`                  AS `customer_phone`,
       `merchantu`.`customer`.`customer_address1`               AS `customer_address1`,
       `merchantu`.`customer`.`customer_address2`               AS `customer_address2`,
       `merchantu`.`customer`.`customer_address3`               AS `customer_address3`,
       `merchantu`.`customer`.`customer_taxid`                  AS `customer_taxid`,
       `merchantu`.`customer`.`grouptype`                       AS `grouptype`,
       `merchantu`.`sale_order_header`.`user_id`                AS `user_id`,
       `merchantu`.`user`.`user_name`                           AS `user_name`,
       `merchantu`.`sale_order_header`.`sale_order_type_id`     AS `sale_order_type_id`,
       `merchantu`.`sale_order_type`.`order_sale_name`          AS `sale_order_type_name`,
       `merchantu`.`sale_order_header`.`payment_id`             AS `payment_id`,
       `merchantu`.`sale_order_payment_list`.`payment_name`     AS `payment_name`,
       `merchantu`.`sale_order_header`.`sale_order_status_id`   AS `sale_order_status_id`,
       `merchantu`.`sale_order_status`.`status_name`            AS `status_name`,
       `merchantu`.`sale_order_header`.`carrier_id`             AS `carrier_id`,
       `merchantu`.`carrier`.`carrier_name`                     AS `carrier_name`,
       `merchantu`.`sale_order_header`.`date_add`               AS `date_add`,
       `merchantu`.`sale_order_header`.`shipping_recipient`     AS `shipping_recipient`,
       `merchantu`.`sale_order_header`.`shipping_address1`      AS `shipping_address1`,
       `merchantu`.`sale_order_header`.`shipping_address2`      AS `shipping_address2`,
       `merchantu`.`sale_order_header`.`shipping_city`          AS `shipping_city`,
       `merchantu`.`sale_order_header`.`shipping_zipcode`       AS `shipping_zipcode`,
       `merchantu`.`sale_order_header`.`shipping_phone`         AS `shipping_phone`,
       `merchantu`.`sale_order_header`.`shipping_cost`          AS `shipping_cost`,
       `merchantu`.`sale_order_header`.`comments`               AS `comments`,
       `merchantu`.`sale_order_header`.`linio_order_number`     AS `linio_order_number`,
       `merchantu`.`sale_order_header`.`ml_order_number`        AS `ml_order_number`,
       `merchantu`.`sale_order_header`.`reference_order_number` AS `reference_order_number`,
       `merchantu`.`sale_order_header`.`shipment_provider`      AS `shipment_provider`,
       `merchantu`.`sale_order_header`.`shipping_status`        AS `shipping_status`,
       `merchantu`.`sale_order_header`.`shipping_substatus`     AS `shipping_substatus`,
       `merchantu`.`sale_order_header`.`tracking_number`        AS `tracking_number`,
       `merchantu`.`sale_order_header`.`total_price_tax_inc`    AS `total_price_tax_inc`,
       `merchantu`.`sale_order_header`.`shipping_state`         AS `shipping_state`,
       `merchantu`.`sale_order_header`.`shipping_neighborhood`  AS `shipping_neighborhood`
from `merchantu`.`sale_order_header` join `merchantu`.`customer` on `merchantu`.`sale_order_header`.`customer_id` = `merchantu`.`customer`.`customer_id` join `merchantu`.`user` on `merchantu`.`sale_order_header`.`user_id` = `merchantu`.`user`.`user_id` join `merchantu`.`sale_order_type` on
      `merchantu`.`sale_order_header`.`sale_order_type_id` =
      `merchantu`.`sale_order_type`.`sale_order_type_id` join `merchantu`.`sale_order_payment_list` on
      `merchantu`.`sale_order_payment_list`.`payment_id` = `merchantu`.`sale_order_header`.`payment_id` join `merchantu`.`sale_order_status` on 
      `merchantu`.`sale_order_status`.`sale_order_status_id` = `merchantu`.`sale_order_header`.`sale_order_status_id`
        join `merchantu`.`carrier` on `merchantu`.`carrier`.`carrier_id` = `merchantu`.`sale_order_header`.`carrier_id` WHERE sale_order_header.sale_order_id = " & CStr(sale_order_id)
            Dim dtSOInfo As DataTable = _GetDataTable(cmSocustomerinfo)

            ' Load sets LblLoadComplete to 1 only later, so the sale-type change fired here does
            ' not reload the customer list. At this point the customer combo still holds the
            ' grouptype 2 customers from the start of Load.
            CBCarrier_id.SelectedValue = dtSOInfo.Rows(0).Item("carrier_id")
            CBSaleOrderType_id.SelectedValue = dtSOInfo.Rows(0).Item("sale_order_type_id")
            CBCustomer_id.SelectedValue = dtSOInfo.Rows(0).Item("customer_id")

            ' comments, reference_order_number and total_price_tax_inc are assigned without
            ' ToString, so a DBNull in any of them throws a cast error. The other fields use
            ' ToString, which gives empty text for DBNull.
            TxtComments.Text = dtSOInfo.Rows(0).Item("comments")
            TxtReferenceOrderNumber.Text = dtSOInfo.Rows(0).Item("reference_order_number")
            TxtDateCreated.Text = dtSOInfo.Rows(0).Item("date_add").ToString
            TextBox11.Text = dtSOInfo.Rows(0).Item("status_name").ToString
            TxtExtendedPrice.Text = dtSOInfo.Rows(0).Item("total_price_tax_inc")
            ' The shipping fields are filled too, as Save writes each of them back. The names,
            ' document and e-mail come from the order's billing info when it has one.
            With dtSOInfo.Rows(0)
                TxtShippingRecipient.Text = .Item("shipping_recipient").ToString
                TxtShippingAdress1.Text = .Item("shipping_address1").ToString
                TxtShippingCity.Text = .Item("shipping_city").ToString
                TxtShippingDAN.Text = .Item("shipping_zipcode").ToString
                TxtShippingPhone.Text = .Item("shipping_phone").ToString
                ShippmentCostTXT.Text = .Item("shipping_cost").ToString
                TxtShipping_state.Text = .Item("shipping_state").ToString
                TxtShippingNeighborhood.Text = .Item("shipping_neighborhood").ToString
            End With
            ' Billing data is optional. When the order has no row here, the boxes keep the header
            ' values set above.
            Dim cmBilling As New MySqlCommand("SELECT doc_type, doc_number, first_name, last_name, email FROM sale_order_billing_info WHERE sale_order_id = @sale_order_id")
            cmBilling.Parameters.AddWithValue("@sale_order_id", sale_order_id)
            ' If several billing rows come back, each overwrites the previous one, so the last row
            ' wins.
            For Each billing As DataRow In _GetDataTable(cmBilling).Rows
                ListIdTipo.SelectedValue = If(IsDBNull(billing("doc_type")), 0, billing("doc_type"))
                TxtShippingCedula.Text = billing("doc_number").ToString
                TxtShippingRecipient.Text = billing("first_name").ToString
                TxtShipping_lastname.Text = billing("last_name").ToString
                TxtShippingEmail.Text = billing("email").ToString
            Next

            ' Lines load last. _LoadProductListbySO ends by calling _Totals, which rewrites
            ' TxtExtendedPrice from the grid rows.
            _LoadProductListbySO()

        End If
        ' From here on the supplier and sale-type handlers act. AgregoPago is reset after every
        ' change Load made to TxtExtendedPrice, so a stored order also needs its payments entered
        ' again before Save.
        LblLoadComplete.Text = 1
        AgregoPago = False
    End Sub

    ''' <summary>
    ''' Fills the grid with the order's lines from view v_getSaleOrderDetailList2, one row per
    ''' detail. Each row carries its sale_order_detail_id, so Save updates those lines instead of
    ''' inserting them.
    ''' </summary>
    Private Sub _LoadProductListbySO()
        Dim cmsoDetail As New MySqlCommand
        Dim sale_order_id As Integer
        sale_order_id = CInt(TxtSaleOrderId.Text)

        cmsoDetail.CommandText = "SELECT * FROM v_getSaleOrderDetailList2 WHERE sale_order_id = " & sale_order_id
        Dim ds_detail_list As DataSet = _GetDataSet(cmsoDetail, "ds_purchasedetail_list")
        Dim NumResults As Integer
        NumResults = ds_detail_list.Tables(0).Rows.Count

        ' An order with no lines only shows a message. _Totals is not run, so the total box keeps
        ' the value Load put there.
        If NumResults <= 0 Then
            GroupBox3.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
        Else

            Dim row As String()
            GroupBox3.Text = "Resultado: " & NumResults & " registros"
            ' Example: quantity 3 and sale_unit_price_tax_inc 1234.5 give a total of 3703.5,
            ' written as "3,703.50" in a culture that uses comma grouping.
            For i As Integer = 0 To ds_detail_list.Tables(0).Rows.Count - 1

                ' Margin is set to 0 here and filled only when quantity or price is edited. The
                ' total is quantity times price, as an edit computes it, so _Totals shows the order's total.
                row = New String() {
                ds_detail_list.Tables(0).Rows(i).Item("product_id"),
                ds_detail_list.Tables(0).Rows(i).Item("seller_sku"),
                ds_detail_list.Tables(0).Rows(i).Item("product_name"),
                ds_detail_list.Tables(0).Rows(i).Item("quantity"),
                ds_detail_list.Tables(0).Rows(i).Item("product_real_cost"),
                ds_detail_list.Tables(0).Rows(i).Item("sale_unit_price_tax_inc"),
                0,
                (CDec(ds_detail_list.Tables(0).Rows(i).Item("quantity")) * CDec(ds_detail_list.Tables(0).Rows(i).Item("sale_unit_price_tax_inc"))).ToString("0,0.00"),
                ds_detail_list.Tables(0).Rows(i).Item("sale_order_detail_id")}

                DataGridView1.Rows.Add(row)

            Next i
            _Totals()


        End If
    End Sub

    ''' <summary>
    ''' Dispose closes and frees the form without saving anything.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Builds the name-search suggestions for one supplier. Each entry reads "name *product_id
    ''' -&gt; seller_sku", and the Enter handler takes the id from between "*" and " -".
    ''' </summary>
    Private Sub LoadProductListSuggestByProductName(ByVal supplier_id As String)
        Dim cmProductName As New MySqlCommand
        cmProductName.CommandText = "SELECT a.product_id, a.product_name, a.seller_sku, a.product_real_cost, a.supplier_id, a.supplier_name FROM v_getProductListFull_2 AS a WHERE a.active = 1 AND a.supplier_id = @supplier_id"
        cmProductName.Parameters.AddWithValue("@supplier_id", supplier_id)
        Dim ds_prod_list As DataSet = _GetDataSet(cmProductName, "ds_product_list")

        Dim AutoComplete As New AutoCompleteStringCollection

        Dim i As Integer

        For i = 0 To ds_prod_list.Tables(0).Rows.Count - 1
            AutoComplete.Add(ds_prod_list.Tables(0).Rows(i).Item("product_name").ToString & " *" & ds_prod_list.Tables(0).Rows(i).Item("product_id").ToString & " -> " & ds_prod_list.Tables(0).Rows(i).Item("seller_sku").ToString)
        Next
        TxtSearchProductName.AutoCompleteSource = AutoCompleteSource.CustomSource
        TxtSearchProductName.AutoCompleteCustomSource = AutoComplete
        TxtSearchProductName.AutoCompleteMode = AutoCompleteMode.Suggest


    End Sub

    ''' <summary>
    ''' Runs the same query, but each entry starts with the seller SKU: "sku *product_id -&gt;
    ''' name". The id still sits between "*" and " -".
    ''' </summary>
    Private Sub LoadProductListSuggestBySellerSku(ByVal supplier_id As String)
        Dim cmProductName As New MySqlCommand
        cmProductName.CommandText = "SELECT a.product_id, a.product_name, a.seller_sku, a.product_real_cost, a.supplier_id, a.supplier_name FROM v_getProductListFull_2 AS a WHERE a.active = 1 AND a.supplier_id = @supplier_id"
        cmProductName.Parameters.AddWithValue("@supplier_id", supplier_id)
        Dim ds_prod_list As DataSet = _GetDataSet(cmProductName, "ds_product_list")

        Dim AutoComplete As New AutoCompleteStringCollection

        Dim i As Integer

        For i = 0 To ds_prod_list.Tables(0).Rows.Count - 1
            AutoComplete.Add(ds_prod_list.Tables(0).Rows(i).Item("seller_sku").ToString & " *" & ds_prod_list.Tables(0).Rows(i).Item("product_id").ToString & " -> " & ds_prod_list.Tables(0).Rows(i).Item("product_name").ToString)
        Next
        TxtSearchSellerSku.AutoCompleteSource = AutoCompleteSource.CustomSource
        TxtSearchSellerSku.AutoCompleteCustomSource = AutoComplete
        TxtSearchSellerSku.AutoCompleteMode = AutoCompleteMode.Suggest


    End Sub

    ''' <summary>
    ''' Reloads both suggestion lists when the supplier changes. Nothing happens until Load has
    ''' finished, even though binding the combo during Load fires this event. The placeholder
    ''' supplier is passed as "0".
    ''' </summary>
    Private Sub CBSupplier_id_SelectedValueChanged(sender As Object, e As EventArgs) Handles CBSupplier_id.SelectedValueChanged
        If LblLoadComplete.Text = 1 Then
            LoadProductListSuggestByProductName(CBSupplier_id.SelectedValue.ToString)
            LoadProductListSuggestBySellerSku(CBSupplier_id.SelectedValue.ToString)
        End If
    End Sub

    ''' <summary>
    ''' On Enter, takes the product id from the chosen suggestion, looks the product up and appends
    ''' one grid row. If the lookup finds no row, only a message is shown and nothing is added.
    ''' </summary>
    Private Sub TxtSearchProductName_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtSearchProductName.KeyDown
        If e.KeyCode = Keys.Enter Then

            Dim ProductId As String
            Dim cmSearchProduct As New MySqlCommand

            ' Example: "Desk lamp *57 -> LP-1" yields "57".
            ProductId = _ScrapBetween(TxtSearchProductName.Text.ToString, "*", " -")

            cmSearchProduct.CommandText = "SELECT * FROM v_getProductListFull_2 WHERE product_id = @product_id"
            cmSearchProduct.Parameters.AddWithValue("@product_id", ProductId)

            Dim dsSearchProduct As DataSet = _GetDataSet(cmSearchProduct, "ds_product_info")

            Dim NumResults As Integer
            NumResults = dsSearchProduct.Tables(0).Rows.Count

            If NumResults <= 0 Then
                GroupBox3.Text = "0 Items"
                MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Else

                ' A searched product enters with quantity 1 and its default price, so its total is
                ' that price. Margin and line id start at 0.
                Dim row = New String() {
                        dsSearchProduct.Tables(0).Rows(0).Item("product_id"),
                        dsSearchProduct.Tables(0).Rows(0).Item("seller_sku"),
                        dsSearchProduct.Tables(0).Rows(0).Item("product_name"),
                        1,
                        dsSearchProduct.Tables(0).Rows(0).Item("product_real_cost"),
                        dsSearchProduct.Tables(0).Rows(0).Item("default_price"),
                        0, CDec(dsSearchProduct.Tables(0).Rows(0).Item("default_price")).ToString("0,0.00"), 0}

                ' _Totals then changes TxtExtendedPrice, which clears AgregoPago.
                DataGridView1.Rows.Add(row)
                _Totals()
                TxtSearchProductName.Text = ""
                TxtSearchProductName.Focus()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the name search, but it reads the text from the SKU search box.
    ''' </summary>
    Private Sub TxtSearchSellerSku_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtSearchSellerSku.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim ProductId As String
            Dim cmSearchProduct As New MySqlCommand

            ProductId = _ScrapBetween(TxtSearchSellerSku.Text.ToString, "*", " -")

            cmSearchProduct.CommandText = "SELECT * FROM v_getProductListFull_2 WHERE product_id = @product_id"
            cmSearchProduct.Parameters.AddWithValue("@product_id", ProductId)

            Dim dsSearchProduct As DataSet = _GetDataSet(cmSearchProduct, "ds_product_info")

            Dim NumResults As Integer
            NumResults = dsSearchProduct.Tables(0).Rows.Count
            Dim rowInfo As String() = {}

            If NumResults <= 0 Then
                GroupBox3.Text = "0 Items"
                MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Else

                With dsSearchProduct.Tables(0).Rows(0)

                    rowInfo = {.Item("product_id"),
                    .Item("seller_sku"),
                    .Item("product_name"),
                    1,
                    .Item("product_real_cost"),
                    .Item("default_price"),
                    0,
                    CDec(.Item("default_price")).ToString("0,0.00")}

                End With

                DataGridView1.Rows.Add(rowInfo)
                _Totals()
                TxtSearchSellerSku.Text = ""
                TxtSearchSellerSku.Focus()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Recomputes margin and total for the edited row when its quantity or price changes. Example:
    ''' cost 80 and price 100 give margin (100-80)/100*100 = 20.00; with quantity 3 the total
    ''' becomes 300.00.
    ''' </summary>
    Private Sub DataGridView1_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        If e.ColumnIndex = 3 Or e.ColumnIndex = 5 Then

            Dim qty As Integer
            Dim price As Decimal
            Dim cost As Decimal
            Dim margin As Decimal
            Dim total As Decimal

            ' Text that is not a number counts as 0. A quantity is set to 0, which the check below
            ' refuses, and a price stays as typed, which Save refuses.
            If Not IsNumeric(DataGridView1.CurrentRow.Cells("quantity").Value) Then DataGridView1.CurrentRow.Cells("quantity").Value = 0
            ' qty is an Integer, so a fractional quantity is rounded to a whole number by the
            ' implicit conversion.
            qty = DataGridView1.CurrentRow.Cells("quantity").Value
            price = If(IsNumeric(DataGridView1.CurrentRow.Cells("price").Value), DataGridView1.CurrentRow.Cells("price").Value, 0)
            cost = DataGridView1.CurrentRow.Cells("cost").Value
            ' With a price of 0 or a non-numeric price, nothing below runs, so margin, colour and
            ' total keep their earlier values.
            If (price > 0) Then
                margin = (price - cost) / price
                margin = margin * 100
                DataGridView1.CurrentRow.Cells("margin").Value = margin.ToString("0,0.00")
                Dim cmLowPriceUser As New MySqlCommand
                ' Reads low_price for the logged-in user. When it is 0, the user gets the yellow
                ' low-margin mark and cannot price under cost; any other value lifts both checks.
                cmLowPriceUser.CommandText = "SELECT low_price FROM user WHERE user_id= @user_id;"
                cmLowPriceUser.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
                Dim LowPrice As String = _execScalar(cmLowPriceUser)

                ' Yellow marks a margin at or below 10 percent. Example: cost 92 and price 100
                ' give 8.00.
                If margin <= 10 And LowPrice = 0 Then
                    DataGridView1.CurrentRow.Cells("margin").Style.BackColor = Color.Yellow
                Else
                    DataGridView1.CurrentRow.Cells("margin").Style.BackColor = Color.White
                End If
                ' These checks exit before the total is written, so a refused edit keeps the old
                ' total and _Totals is not run.
                If qty <= 0 Or IsNothing(qty) Then
                    MsgBox("Escriba la cantidad de piezas de este articulo", MsgBoxStyle.Critical, "error")
                    Exit Sub
                End If
                If price <= 0 Or IsNothing(price) Then
                    MsgBox("Escriba el precio unitario este articulo", MsgBoxStyle.Critical, "error")
                    Exit Sub
                End If
                ' Example: with cost 80 and price 75, a user whose low_price is 0 is refused, even
                ' though the margin cell already shows about -6.67.
                If price < cost And LowPrice = 0 Then
                    MsgBox("No puedes vender por debajo del costo", MsgBoxStyle.Critical, "error")
                    Exit Sub
                End If

                total = qty * price
                DataGridView1.CurrentRow.Cells("total").Value = total.ToString("0,0.00")

                _Totals()
            End If

        End If
    End Sub
    ''' <summary>
    ''' Walks every grid row and sums the pieces, the total column, and quantity times cost. The
    ''' total column holds formatted text and is converted back to Decimal here. Example: rows (qty
    ''' 2, total 100.00, cost 30) and (qty 1, total 100.00, cost 70) give a total of 200.00, a cost
    ''' of 130 and "2 Lineas 3 Piezas".
    ''' </summary>
    Private Sub _Totals()
        Dim TotPieces As Integer
        Dim TotalItems As Integer = 0
        Dim TotalPrice As Decimal
        Dim TotalCost As Decimal

        For i = 0 To DataGridView1.Rows.Count - 1
            TotalItems = TotalItems + 1
            TotPieces += DataGridView1.Rows(i).Cells("quantity").Value
            TotalPrice += DataGridView1.Rows(i).Cells("total").Value
            TotalCost += DataGridView1.Rows(i).Cells("quantity").Value * DataGridView1.Rows(i).Cells("cost").Value
        Next

        ' Writing this box fires its TextChanged handler, which clears AgregoPago. This is what
        ' forces payments to be entered again after any line change.
        TxtExtendedPrice.Text = TotalPrice.ToString("0,0.00")

        ' Stored without formatting. Save reads it back with CDec as the cost with tax included
        ' and divides it by 1.16.
        TotalCostTaxIncLBL.Text = TotalCost
        ' Exactly one line gets the singular word. Zero lines also fall to the singular branch.
        If TotalItems > 0 Then
            If TotalItems = 1 Then
                GroupBox3.Text = CStr(TotalItems) + " Linea" + " " + CStr(TotPieces) + " Piezas"
            ElseIf TotalItems > 1 Then
                GroupBox3.Text = CStr(TotalItems) + " Lineas" + " " + CStr(TotPieces) + " Piezas"
            End If
        Else
            GroupBox3.Text = CStr(TotalItems) + " Linea" + " " + CStr(TotPieces) + " Piezas"
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the totals after any removal, including rows the user deletes.
    ''' </summary>
    Private Sub DataGridView1_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved
        _Totals()
    End Sub

    ''' <summary>
    ''' Records the stored line id of a row the user deletes, while the row is still in the grid.
    ''' Rows with id 0 or an empty id are new and are not recorded, because Val turns empty text
    ''' into 0.
    ''' </summary>
    Private Sub DataGridView1_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles DataGridView1.UserDeletingRow
        If Val(CStr(e.Row.Cells("sale_order_detail_id").Value)) > 0 Then DeletedLines.Add(e.Row.Cells("sale_order_detail_id").Value)
    End Sub

    ''' <summary>
    ''' Validates the form, then handles each grid row: it writes the header (inserted once or
    ''' updated), replaces the payments, and inserts or updates the line. It then deletes the
    ''' recorded lines and closes. Each failure is thrown as an Exception whose message the Catch
    ''' shows.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try

            Dim UserID As Integer = CInt(MDIParent1.UserID_lbl.Text)
            Dim Branch As Integer = 1
            Dim zone As Integer = 1
            Dim so_type As Integer = CBSaleOrderType_id.SelectedValue
            Dim customer_id As Integer = CBCustomer_id.SelectedValue
            Dim country As String = "CO"
            Dim carrier As Integer = CBCarrier_id.SelectedValue
            Dim comments As String = TxtComments.Text
            Dim RefOrderNumber As String = TxtReferenceOrderNumber.Text
            Dim customer_taxid As String = TxtShippingCedula.Text
            Dim DANcode As String = TxtShippingDAN.Text
            Dim state As String = TxtShipping_state.Text
            Dim city As String = TxtShippingCity.Text
            Dim adress1 As String = TxtShippingAdress1.Text
            Dim neighborhood As String = TxtShippingNeighborhood.Text
            city = TxtShippingCity.Text
            Dim phone As String = TxtShippingPhone.Text
            Dim shipping_cost As String = ShippmentCostTXT.Text
            Dim total_price_tax_inc As String = TxtExtendedPrice.Text
            Dim ship_recipient As String = TxtShippingRecipient.Text 'Nombre de la persona a la que se le va enviar el producto
            Dim lastnameShipRecipient As String = TxtShipping_lastname.Text
            Dim idTipo As String = ListIdTipo.SelectedValue
            Dim email As String = TxtShippingEmail.Text
            Dim adress2 As String
            Dim ship_state As String


            ' The tax id needs at least 4 characters and the reference at least 4. The recipient
            ' needs at least 5, because the check is <= 4.
            If Len(customer_taxid) < 4 Then
                TxtShippingCedula.Focus()
                Throw New Exception("Escriba la cedula del Cliente de este pedido.")
            End If

            If Len(RefOrderNumber) < 4 Then
                TxtReferenceOrderNumber.Focus()
                Throw New Exception("Escriba el numero de pedido de referencia para esta orden.")
            End If

            If Len(ship_recipient) <= 4 Then
                TxtShippingRecipient.Focus()
                Throw New Exception("Escriba el nombre del recipiente de este pedido.")
            End If

            ' Carrier 2 replaces address, city, state and phone with "NA". For other carriers
            ' adress2 stays Nothing when it is passed on. The header calls receive state from
            ' TxtShipping_state, not ship_state.
            If carrier = 2 Then
                adress1 = "NA"
                adress2 = "NA"
                city = "NA"
                ship_state = "NA"
                phone = "NA"
            Else
                If Len(ship_recipient) <= 4 Then
                    TxtShippingCedula.Focus()
                    Throw New Exception("Escriba el nombre del recipiente de este pedido.")
                End If
            End If

            Dim ExtendedPrice As Decimal
            Dim NetoPrice As Decimal
            Dim ExtendedCost As Decimal
            Dim TotalCost As Decimal

            ' ExtendedPrice is parsed from the formatted total text. The neto values divide by
            ' 1.16; for example, 232.00 gives 200.00.
            ExtendedPrice = CDec(TxtExtendedPrice.Text)
            NetoPrice = ExtendedPrice / 1.16
            TotalCost = CDec(TotalCostTaxIncLBL.Text)
            ExtendedCost = TotalCost / 1.16

            ' The payment check runs after validation and before any database write.
            If Not AgregoPago Then
                Throw New Exception("El importe pagado no coincide con el total.")
            End If

            Dim sale_order_id As Integer
            Dim price_id As Integer

            ' With no grid rows the loop never runs, so sale_order_id stays 0 and the final check
            ' throws.
            For i = 0 To DataGridView1.Rows.Count - 1

                ' With "1" one header is inserted, on the first line, and its returned id is used for
                ' payments and lines. Otherwise the existing header is updated and TxtSaleOrderId
                ' supplies the id.
                If CStr(SourceLBL.Text) = 1 Then
                    ' price_id is never assigned, so 0 is passed.
                    If sale_order_id = 0 Then sale_order_id = _addSaleOrderHeader(customer_id, so_type, zone, 1, carrier, ExtendedPrice, NetoPrice, TotalCost, ExtendedCost, ship_recipient, adress1, adress2, city, DANcode, phone, email, shipping_cost, comments, RefOrderNumber, price_id, Branch, RefOrderNumber, "CO", state, customer_taxid, neighborhood, idTipo, lastnameShipRecipient, "", "")
                Else
                    _updSaleOrderHeader(customer_id, so_type, zone, 1, carrier, ExtendedPrice, NetoPrice, TotalCost, ExtendedCost, ship_recipient, adress1, adress2, city, DANcode, phone, email, shipping_cost, comments, RefOrderNumber, price_id, Branch, RefOrderNumber, "CO", TxtSaleOrderId.Text, state, customer_taxid, neighborhood, idTipo, lastnameShipRecipient)
                    ' sale_order_id takes the text of TxtSaleOrderId through implicit conversion
                    ' to Integer.
                    sale_order_id = TxtSaleOrderId.Text
                End If

                ' Payments are replaced, not merged: all of this order's payment rows are deleted,
                ' and each row of dtPagos is inserted with the current user and now(). This runs
                ' on every loop pass, and each pass leaves the same final set.
                Dim consultasPagos As New clsConexion
                consultasPagos.EjecutaConsulta("DELETE FROM sale_order_pays WHERE sale_order_id=@sale_order_id", New MySqlParameter() {New MySqlParameter("@sale_order_id", sale_order_id)}, CommandType.Text)
                For Each row As DataRow In dtPagos.Rows
                    consultasPagos.EjecutaConsulta("INSERT INTO sale_order_pays (sale_order_id, mount, payment_id, date_add, user_id) VALUES (" +
                  "@sale_order_id, @mount, @FormaPago, now(), @user_id)", New MySqlParameter() {
                    New MySqlParameter("@sale_order_id", sale_order_id),
                    New MySqlParameter("@mount", row("mount")),
                    New MySqlParameter("@FormaPago", row("FormaPago")),
                    New MySqlParameter("@user_id", UserID)
                  }, CommandType.Text)
                Next

                ' Despite its name, sellerSku holds the product_id cell, and that is what
                ' _addSaleOrderDetail receives.
                Dim sellerSku As String = DataGridView1.Rows(i).Cells("product_id").Value
                Dim quantity As String = DataGridView1.Rows(i).Cells("quantity").Value

                Dim price As String = DataGridView1.Rows(i).Cells("price").Value
                ' Neto price and cost are divided by 1.16 as Double and passed as text. Example:
                ' price 58 gives 50.
                Dim NetoPrice2 As String = CStr(CDbl(price) / 1.16)

                Dim price_real As String = DataGridView1.Rows(i).Cells("cost").Value
                Dim NetoCost As String = CStr(CDbl(price_real) / 1.16)

                Dim sodetails_id As String = DataGridView1.Rows(i).Cells("sale_order_detail_id").Value

                Dim comments2 As String = "---"

                ' These checks run after this pass has written the header and payments. A throw
                ' here stops at this line and leaves earlier writes in place, since this method
                ' opens no transaction.
                If Len(quantity) <= 0 Or IsNothing(quantity) Then
                    DataGridView1.Rows(i).Selected = True
                    Throw New Exception("La ""cantidad"" de producto no puede ir vacio, verifiquelo por favor.")
                End If

                If CDbl(quantity) <= 0 Then
                    DataGridView1.Rows(i).Selected = True
                    Throw New Exception("La ""cantidad"" de producto no puede ser menor a cero, verifiquelo por favor.")
                End If

                If Len(price) <= 0 Or IsNothing(price) Then
                    DataGridView1.Rows(i).Selected = True
                    Throw New Exception("El ""Precio"" del producto no puede ir vacio o ser menor a cero, verifiquelo por favor.")
                End If

                ' 0 marks a line added on this form, which is inserted under sale_order_id. Stored
                ' lines are updated by their own id.
                If sodetails_id = 0 Then
                    _addSaleOrderDetail(sale_order_id, sellerSku, quantity, price, NetoPrice2, price_real, NetoCost, 1, comments2)
                Else
                    _updSaleOrderDetail(sodetails_id, quantity, price, NetoPrice2, price_real, NetoCost, comments2)
                End If

            Next
            ' Deletes run after all lines are saved. Each delete is limited to this order's id, so
            ' an id belonging to another order removes nothing.
            For Each line In DeletedLines
                Dim cmDeleteLine As New MySqlCommand("DELETE FROM sale_order_detail WHERE sale_order_detail_id = @sale_order_detail_id AND sale_order_id = @sale_order_id")
                cmDeleteLine.Parameters.AddWithValue("@sale_order_detail_id", line)
                cmDeleteLine.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                _InsertUpdateData(cmDeleteLine)
            Next
            ' VB converts the Integer to Boolean, so any non-zero id counts as success.
            If sale_order_id Then
                RadMessageBox.Show("Orden de Venta creada: " & sale_order_id, "Venta creada", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Info)
                Close()
            Else
                Throw New Exception("Ocurrio un error al crear orden de venta.")
            End If
        Catch ex As Exception
            RadMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Handles Enter in TxtShippingCity and treats its text as a postal code. A found row puts the
    ''' municipality into the city box and the state name into TxtShippingAdress1, then puts state_2
    ''' from m_statecode for that name into StateCodeLBL. A Nothing result changes no field, and any
    ''' exception shows the not-found message.
    ''' </summary>
    Private Sub TxtShippingPostalcode_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtShippingCity.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            Try
                Dim wbClient As New System.Net.WebClient
                Dim cmdCodigoEstado As New MySqlCommand
                Dim PostalCode As String = TxtShippingCity.Text
                Dim status_cod As String

                wbClient.Encoding = System.Text.Encoding.UTF8

                Dim r As DataRow = ModelFedex._getPostalCodeinfo(PostalCode)

                If r IsNot Nothing Then
                    TxtShippingCity.Text = r("d_municipality")
                    TxtShippingAdress1.Text = r("d_state")

                    cmdCodigoEstado.CommandText = "SELECT state_2 FROM m_statecode WHERE state_name = @state_name limit 1"
                    cmdCodigoEstado.Parameters.AddWithValue("@state_name", TxtShippingAdress1.Text)
                    status_cod = _execScalar(cmdCodigoEstado)

                    If IsDBNull(status_cod) Then
                        StateCodeLBL.Text = ""

                    Else
                        StateCodeLBL.Text = status_cod
                    End If
                End If
            Catch ex As Exception
                RadMessageBox.Show("No se encontro el codigo postal.", "Error", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Needs a numeric total. The dialog receives the order id, the total, the user and the earlier
    ''' payments; TxtSaleOrderId must parse as an Integer, or the parse error message is shown.
    ''' After the modal dialog closes, the form takes back PagosAgregados and the dialog's dtPagos.
    ''' </summary>
    Private Sub cmdAgregarPago_Click(sender As Object, e As EventArgs) Handles cmdAgregarPago.Click
        Try
            Dim total As Double

            'ingrese producto al menus uno
            If Double.TryParse(TxtExtendedPrice.Text, total) = False Then
                Throw New Exception("No ha ingresado ningun articulo.")
            End If

            Dim FormPago = New MerchantBLLWPF.Formas.SaleOrderPays
            FormPago.SaleOrderID = Integer.Parse(TxtSaleOrderId.Text)
            FormPago.Total = total
            FormPago.UserId = MDIParent1.UserID_lbl.Text
            FormPago.dtPagos = dtPagos
            FormPago.ShowDialog()

            AgregoPago = FormPago.PagosAgregados
            dtPagos = FormPago.dtPagos
        Catch ex As Exception
            RadMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Any change of the total, including those made by _Totals and by Load, makes the entered
    ''' payments count as not added.
    ''' </summary>
    Private Sub TxtExtendedPrice_TextChanged(sender As Object, e As EventArgs) Handles TxtExtendedPrice.TextChanged
        AgregoPago = False
    End Sub

    ''' <summary>
    ''' Switching the sale type reloads the customer list: type 2 lists grouptype 1 customers, and
    ''' any other type lists grouptype 2. The first customer is then selected, which drops the
    ''' previous choice.
    ''' </summary>
    Private Sub CBSaleOrderType_id_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles CBSaleOrderType_id.SelectedIndexChanged
        If LblLoadComplete.Text = 1 Then

            Dim so_type_id As Integer

            so_type_id = CBSaleOrderType_id.SelectedValue
            If so_type_id = 2 Then
                Dim cmCustomerList As New MySqlCommand()
                cmCustomerList.CommandText = "SELECT customer_id, customer_name FROM customer WHERE grouptype = 1 AND enable = 1 ORDER BY 2;"
                Dim dsCustomerList As DataSet = _GetDataSet(cmCustomerList, "ds_customer_list")

                With CBCustomer_id
                    .DataSource = dsCustomerList.Tables(0)
                    .DisplayMember = "customer_name"
                    .ValueMember = "customer_id"
                    .SelectedIndex = 0
                End With
            Else
                Dim cmCustomerList As New MySqlCommand()
                cmCustomerList.CommandText = "SELECT customer_id, customer_name FROM customer WHERE grouptype = 2 AND enable = 1 ORDER BY 2;"
                Dim dsCustomerList As DataSet = _GetDataSet(cmCustomerList, "ds_customer_list")

                With CBCustomer_id
                    .DataSource = dsCustomerList.Tables(0)
                    .DisplayMember = "customer_name"
                    .ValueMember = "customer_id"
                    .SelectedIndex = 0
                End With
            End If
        End If

    End Sub

    ''' <summary>
    ''' This handler and the empty ones below it run no code.
    ''' </summary>
    Private Sub TabPage2_Click(sender As Object, e As EventArgs) Handles TabPage2.Click

    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub

    Private Sub TxtShippingState_TextChanged(sender As Object, e As EventArgs) Handles TxtShippingAdress1.TextChanged

    End Sub

    Private Sub Label16_Click(sender As Object, e As EventArgs) Handles Label16.Click

    End Sub

    Private Sub TxtShippingNeighborhood_TextChanged(sender As Object, e As EventArgs) Handles TxtShippingNeighborhood.TextChanged

    End Sub

    Private Sub Label8_Click(sender As Object, e As EventArgs) Handles Label8.Click

    End Sub

    Private Sub TxtShippingPhone_TextChanged(sender As Object, e As EventArgs) Handles TxtShippingPhone.TextChanged

    End Sub

    Private Sub RadTextBox1_TextChanged(sender As Object, e As EventArgs) Handles TxtShippingRecipient.TextChanged

    End Sub

    ''' <summary>
    ''' TryParse skips a null SelectedValue. Type 13 disables and clears the last-name box, and any
    ''' other parsed id, 0 included, enables it.
    ''' </summary>
    Private Sub ListIdTipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListIdTipo.SelectedIndexChanged
        ' Obtener el valor seleccionado
        Dim idTipoSeleccionado As Integer
        If Integer.TryParse(ListIdTipo.SelectedValue?.ToString(), idTipoSeleccionado) Then
            ' Si seleccionas "13-Empresa", deshabilitar el campo TxtShipping_lastname
            If idTipoSeleccionado = 13 Then
                TxtShipping_lastname.Enabled = False ' Deshabilitar el TextBox
                TxtShipping_lastname.Clear() ' Opcional: Limpiar el texto del TextBox
            Else
                TxtShipping_lastname.Enabled = True ' Habilitar el TextBox para otras opciones
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens CodigosDane modally and copies its code, municipality, department and town into the
    ''' shipping boxes. A codigo_poblacion of 0 counts as no selection, and the dialog is then
    ''' disposed. Any exception here is caught and not shown.
    ''' </summary>
    Private Sub RadButton1_Click(sender As Object, e As EventArgs) Handles RadButton1.Click
        Try
            CodigosDane.ShowDialog()
            Dim codigoDane As String
            Dim departamento As String
            Dim poblacion As String
            codigoDane = CodigosDane.codigo_poblacion

            If codigoDane = 0 Then

                MsgBox("No se selecciono ningun registro", MsgBoxStyle.Critical, "Error")
                CodigosDane.Dispose()
            Else


                departamento = CodigosDane.departamento
                Dim municipio = CodigosDane.municipio
                poblacion = CodigosDane.poblacion

                TxtShippingDAN.Text = codigoDane
                TxtShippingCity.Text = municipio
                TxtShipping_state.Text = departamento
                TxtShippingNeighborhood.Text = poblacion
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
