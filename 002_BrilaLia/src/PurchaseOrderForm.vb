' Lets the user create or edit a purchase order in a child window of the main MDI window. It first
' fills the supplier, company and purchase-type pickers. When SourceLBL holds 1 it starts a blank
' order; otherwise it loads the header and lines of the order in PurchaseOrderIdTXT into
' DataGridView1. Lines come from that load or from three autocomplete search boxes, whose
' suggestion strings carry product_id between '*' and ' -'; every insert or edit recomputes line
' totals and calls _Totals to refresh the grand total and counts. Button1 writes the grid back
' through the header and row add/update helpers, choosing update or insert per row by
' purchase_order_detail_id. LoadCompleteLBL, set to 1 at the end of the load handler, gates the
' supplier-change handler so the initial binding runs no product query.
Imports MySqlConnector
''' <summary>
''' Form state lives in its controls: hidden labels such as SourceLBL, LoadCompleteLBL,
''' PurchaseOrderHeaderStatusIdLbl and TotalCostTaxIncLBL carry mode flags and raw values between
''' handlers, and PurchaseOrderIdTXT holds the order id that the queries and saves use.
''' </summary>
Public Class PurchaseOrderForm
    ''' <summary>
    ''' Binds the three pickers first, so that an existing order's ids can then be assigned to their
    ''' SelectedValue; the order's lines are loaded last, after editing has been enabled or locked
    ''' by header status.
    ''' </summary>
    Private Sub PurchaseOrderForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.MdiParent = MDIParent1
        Dim _Command As New MySqlCommand
        ' The UNION adds a row with id 0 as the choose-an-option entry; ORDER BY 2 sorts every
        ' row, placeholder included, by the name column, and only active suppliers are listed.
        ' Button1 refuses to save while this id 0 entry is chosen.
        _Command.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' " &
                            "UNION SELECT supplier_id, supplier_name " &
                            "FROM supplier WHERE active = 1 ORDER BY 2"
        ' _GetDataSet runs the command and returns its result; only Tables(0) is read.
        Dim _DataSet As DataSet = _GetDataSet(_Command, "ds_supplier_list")
        ' With DisplayMember and ValueMember set, SelectedValue returns supplier_id, which the
        ' product queries and Button1 read.
        With SupplierIdCB
            .DataSource = _DataSet.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0 'enumera
        End With

        ' The same command object is reused: only CommandText changes, and none of these three
        ' list queries takes parameters. Unlike the supplier list, the company list has no active
        ' filter.
        _Command.CommandText = "SELECT 0 as 'company_id', '--Eliga una opcion--' as 'company_name' " &
                            " UNION " &
                            "SELECT company_id,company_name FROM company ORDER BY 2;"
        Dim _DataSet_c As DataSet = _GetDataSet(_Command, "ds_company_list")
        With CompanyIdCB
            .DataSource = _DataSet_c.Tables(0)
            .DisplayMember = "company_name"
            .ValueMember = "company_id"
            .SelectedIndex = 0 'enumera
        End With

        ' Same placeholder-plus-sorted-list pattern, keyed by id_purchase_type; the header's
        ' purchase_type_id is matched against these ids further down.
        _Command.CommandText = "SELECT 0 as 'id_purchase_type', '--Eliga una opcion--' as 'purchase_type_name' " &
                            " UNION " &
                            "SELECT id_purchase_type,purchase_type_name FROM purchase_type ORDER BY 2;"
        Dim _DataSet_pt As DataSet = _GetDataSet(_Command, "ds_purchasetype_list")
        With PurchaseOrderTypeCB
            .DataSource = _DataSet_pt.Tables(0)
            .DisplayMember = "purchase_type_name"
            .ValueMember = "id_purchase_type"
            .SelectedIndex = 0 'enumera
        End With

        ' A new order starts with an appointment on the following day and the first payment form;
        ' nothing more is read from the database on this path.
        If SourceLBL.Text = 1 Then 'nueva PO vendria de la generacion de PO desde almacen
            DateAppointment.Value = DateTime.Now.AddDays(1)
            PaymentFormCB.SelectedIndex = 0
        Else 'visualizar, editar o crear una PO a partir de otra PO
            Dim _purchase_order_id As Integer
            Dim _Command_H As New MySqlCommand
            ' The text is converted to Integer implicitly, so a non-numeric PurchaseOrderIdTXT
            ' throws here.
            _purchase_order_id = PurchaseOrderIdTXT.Text

            '' cargar info del encabezado
            _Command_H.CommandText = "SELECT * FROM mu_v_getPurchaseOrderHeaderByID WHERE purchase_order_id = @purchase_order_id"
            _Command_H.Parameters.AddWithValue("@purchase_order_id", _purchase_order_id)

            ' Every header field below is read from Rows(0), so the order id must exist in the
            ' view; an empty result raises an exception, not a message.
            Dim _DataSetPOH As DataSet = _GetDataSet(_Command_H, "purchase_header_info")

            Dim _Command_g As New MySqlCommand
            ' Active products linked to a supplier feed the three autocomplete search boxes.
            _Command_g.CommandText = "SELECT a.product_id, a.product_name, a.seller_sku, a.cost_tax_inc, a.supplier_id, a.supplier_name FROM v_getProductListFull_2 AS a WHERE a.active = 1 AND a.supplier_id = @supplier_id"
            _Command_g.Parameters.AddWithValue("@supplier_id", SupplierIdCB.SelectedValue.ToString)
            Dim _ds_product_list As DataSet = _GetDataSet(_Command_g, "ds_product_list")

            ' Assigning SelectedValue selects the picker row with that id; any
            ' SelectedValueChanged this raises on SupplierIdCB does no work yet, because
            ' LoadCompleteLBL only becomes 1 at the end of this handler.
            PurchaseOrderTypeCB.SelectedValue = _DataSetPOH.Tables(0).Rows(0)("purchase_type_id")
            CompanyIdCB.SelectedValue = _DataSetPOH.Tables(0).Rows(0)("company_id")
            SupplierIdCB.SelectedValue = _DataSetPOH.Tables(0).Rows(0)("supplier_id")
            ' DBNull columns are mapped to empty text because assigning DBNull to a String Text
            ' property would throw.
            If IsDBNull(_DataSetPOH.Tables(0).Rows(0)("comments")) Then
                CommentsTXT.Text = ""
            Else
                CommentsTXT.Text = _DataSetPOH.Tables(0).Rows(0)("comments")
            End If

            If IsDBNull(_DataSetPOH.Tables(0).Rows(0)("reference")) Then
                ReferenceTXT.Text = ""
            Else
                ReferenceTXT.Text = _DataSetPOH.Tables(0).Rows(0)("reference")
            End If

            ' date_add goes through ToString, so DBNull becomes empty text; status_name and
            ' purchase_order_status_id are assigned directly and must be present.
            DateCreatedTXT.Text = _DataSetPOH.Tables(0).Rows(0)("date_add").ToString
            StatusNameTXT.Text = _DataSetPOH.Tables(0).Rows(0)("status_name")
            ' The hidden label keeps the header status for Button1, which copies some statuses
            ' onto newly added lines.
            PurchaseOrderHeaderStatusIdLbl.Text = _DataSetPOH.Tables(0).Rows(0)("purchase_order_status_id")
            ' A null received total shows 0; when the order has lines, _Totals later overwrites
            ' this box with the grid's sum.
            If IsDBNull(_DataSetPOH.Tables(0).Rows(0)("received_total_cost_tax_inc")) Then
                ExtendedCostTaxIncTXT.Text = 0
            Else
                ExtendedCostTaxIncTXT.Text = _DataSetPOH.Tables(0).Rows(0)("received_total_cost_tax_inc")
            End If

            ' Without a stored appointment the pickers default to tomorrow at the current time of
            ' day; otherwise both get the stored value, the date picker for its day and the hour
            ' picker for its time, matching how Button1 joins them.
            If IsDBNull(_DataSetPOH.Tables(0).Rows(0)("appointment_date")) Then
                DateAppointment.Value = DateTime.Now.AddDays(1)
                HourAppointment.Value = DateTime.Now
            Else
                DateAppointment.Value = _DataSetPOH.Tables(0).Rows(0)("appointment_date")
                HourAppointment.Value = _DataSetPOH.Tables(0).Rows(0)("appointment_date")
            End If
            AppointmentContactTXT.Text = _DataSetPOH.Tables(0).Rows(0)("appointment_contact").ToString
            ' FindStringExact returns -1 when the stored payment form is empty or not among the
            ' items; Math.Max turns that into 0, so the first entry is selected rather than none.
            ' Example: an unknown value gives Max(0, -1) = 0.
            PaymentFormCB.SelectedIndex = Math.Max(0, PaymentFormCB.FindStringExact(_DataSetPOH.Tables(0).Rows(0)("payment_form").ToString))

            ' Fills the suggestion lists of the three search boxes from the supplier product list.
            LoadProductListSuggestByProductName(_ds_product_list)
            LoadProductListSuggestBySellerSku(_ds_product_list)
            LoadProductListSuggestBySku(_ds_product_list)

            ' Each test compares the column with a string, so the value is converted per test.
            ' Statuses in this list unlock saving, line deletion and the header fields; any other
            ' status locks the form read-only.
            If _DataSetPOH.Tables(0).Rows(0)("purchase_order_status_id") = "6" Or _
                _DataSetPOH.Tables(0).Rows(0)("purchase_order_status_id") = "7" Or _
                _DataSetPOH.Tables(0).Rows(0)("purchase_order_status_id") = "5" Or _
                _DataSetPOH.Tables(0).Rows(0)("purchase_order_status_id") = "1" Or _
                _DataSetPOH.Tables(0).Rows(0)("purchase_order_status_id") = "3" Then
                ' estatus 6 = "PENDIENTE DE RECEPCIÓN"
                '7 Pendiente Parcialmente recibida
                'Monitoreo 5 =  ("Se creo una nueva orden de compra a partir de esta "),
                '3 = ("Pendiente de pagar"),
                'estatus 1 = "PENDIENTE, record"

                Button1.Enabled = True
                DataGridView1.AllowUserToDeleteRows = True
                ''dejan editar
                PurchaseOrderTypeCB.Enabled = True
                CompanyIdCB.Enabled = True
                SupplierIdCB.Enabled = True
                CommentsTXT.Enabled = True
                ReferenceTXT.Enabled = True
                TxtSearchProductName.Enabled = True

                TxtSearchSellerSku.Enabled = True

                '' se carga las funciones
                LoadProductListSuggestByProductName(_ds_product_list)
                LoadProductListSuggestBySellerSku(_ds_product_list)
                LoadProductListSuggestBySku(_ds_product_list)

            Else
                ' Locked orders disable Button1, so no save path is reachable, and also stop new
                ' grid rows.
                Button1.Enabled = False
                DataGridView1.AllowUserToDeleteRows = False
                DataGridView1.AllowUserToAddRows = False
                ''no dejan editar
                PurchaseOrderTypeCB.Enabled = False
                CompanyIdCB.Enabled = False
                SupplierIdCB.Enabled = False
                CommentsTXT.Enabled = False
                ReferenceTXT.Enabled = False
                TxtSearchProductName.Enabled = False

                TxtSearchSellerSku.Enabled = False
            End If

            ''Cargando detalle

            _LoadProductListbyPO()

        End If
        ' Set last, so the supplier-change handler only reacts to choices made after loading;
        ' binding and assigning SupplierIdCB during the load trigger no product queries.
        LoadCompleteLBL.Text = 1
    End Sub

    ''' <summary>
    ''' Reads the order's lines from the detail view, appends one grid row per line with a
    ''' recomputed discounted total, then calls _Totals. It appends without clearing the grid and
    ''' styles rows by loop index, so the grid must be empty when it runs.
    ''' </summary>
    Public Sub _LoadProductListbyPO()

        Dim _Command As New MySqlCommand
        Dim _purchase_order_id As Integer
        _purchase_order_id = PurchaseOrderIdTXT.Text

        _Command.CommandText = "SELECT * FROM v_getPurchaseOrderDetailByPOID2 WHERE purchase_order_id = @purchase_order_id;"
        _Command.Parameters.AddWithValue("@purchase_order_id", _purchase_order_id)

        Dim _DataSet As DataSet = _GetDataSet(_Command, "ds_purchasedetail_list")

        Dim _size As Integer
        _size = _DataSet.Tables(0).Rows.Count

        ' With no lines it shows a count of 0 and an error box; _Totals is not called, so the
        ' header total stays as loaded.
        If _size <= 0 Then
            GroupBox3.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", vbCritical, "Sin resultados")
        Else
            GroupBox3.Text = "Resultado: " & _size & " registros"

            Dim rowArray As String()
            ' Discount and line total are held as strings because they go into the string array
            ' that becomes the grid row.
            Dim _discount As String
            Dim _total_cost_tax_inc As String
            Dim _disc As Decimal

            Dim _linio_order_number As String
            Dim _quantity_rec As Integer
            '' actualiza las estadisticas

            For index As Integer = 0 To _DataSet.Tables(0).Rows.Count - 1
                ' A missing order reference is shown as "0".
                If IsDBNull(_DataSet.Tables(0).Rows(index).Item("linio_order_number")) Then
                    _linio_order_number = "0"
                Else
                    _linio_order_number = _DataSet.Tables(0).Rows(index).Item("linio_order_number")
                End If

                ' A null discount counts as no discount.
                If IsDBNull(_DataSet.Tables(0).Rows(index).Item("discount")) Then
                    _discount = 0
                Else
                    _discount = _DataSet.Tables(0).Rows(index).Item("discount")
                End If
                'hacer caso si hay descuento
                If _discount = 0 Then
                    ' Without a discount the stored total_cost_tax_inc is shown unchanged.
                    _total_cost_tax_inc = _DataSet.Tables(0).Rows(index).Item("total_cost_tax_inc")
                Else
                    ' With a discount the line total is recomputed as quantity times unit cost
                    ' with tax, minus that percentage of it, and the stored total is not used.
                    ' Example: quantity 3, unit cost 116, discount 10 gives 348 - 34.8 = 313.2.
                    _disc = _discount / 100
                    _total_cost_tax_inc = (_DataSet.Tables(0).Rows(index).Item("quantity") * _DataSet.Tables(0).Rows(index).Item("unit_cost_tax_inc")) - ((_DataSet.Tables(0).Rows(index).Item("quantity") * _DataSet.Tables(0).Rows(index).Item("unit_cost_tax_inc")) * _disc)

                End If

                ' A null received quantity shows as 0.
                If IsDBNull(_DataSet.Tables(0).Rows(index).Item("quantity_rec")) Then
                    _quantity_rec = 0
                Else
                    _quantity_rec = _DataSet.Tables(0).Rows(index).Item("quantity_rec")
                End If
                ' The array order defines the grid columns: 4 quantity, 5 and 6 unit cost without
                ' and with tax, 7 discount, 8 line total, 11 detail id, 13 line status.
                ' CellEndEdit depends on these positions, while Button1 and _Totals read the same
                ' cells by name.
                rowArray = {
                    _DataSet.Tables(0).Rows(index).Item("product_id"),
                    _DataSet.Tables(0).Rows(index).Item("seller_sku"),
                    _DataSet.Tables(0).Rows(index).Item("product_name"),
                    _DataSet.Tables(0).Rows(index).Item("combination"),
                    _DataSet.Tables(0).Rows(index).Item("quantity"),
                    _DataSet.Tables(0).Rows(index).Item("unit_cost_tax_exc"),
                    _DataSet.Tables(0).Rows(index).Item("unit_cost_tax_inc"),
                    _discount,
                    _total_cost_tax_inc,
                    _linio_order_number,
                    _DataSet.Tables(0).Rows(index).Item("status_name"),
                    _DataSet.Tables(0).Rows(index).Item("purchase_order_detail_id"),
                    _quantity_rec,
                    _DataSet.Tables(0).Rows(index).Item("purchase_order_status_id")
                    }

                DataGridView1.Rows.Add(rowArray)

                ' Line status 3 paints the row red; status 2 paints it green and makes it
                ' read-only. Rows(index) is the row just added only because the grid started
                ' empty.
                If _DataSet.Tables(0).Rows(index).Item("purchase_order_status_id") = "3" Then

                    DataGridView1.Rows(index).DefaultCellStyle.BackColor = Color.Red

                ElseIf _DataSet.Tables(0).Rows(index).Item("purchase_order_status_id") = "2" Then

                    DataGridView1.Rows(index).DefaultCellStyle.BackColor = Color.LightGreen
                    DataGridView1.Rows(index).ReadOnly = True
                End If

            Next
            ' Replaces the result count set above with the line and piece counts, and refreshes
            ' the order total.
            _Totals()
        End If

    End Sub

    ''' <summary>
    ''' Builds suggestions of the form 'name *id -&gt; seller_sku', for example 'Widget *42 -&gt;
    ''' AB12'. _selectedProductByProductName extracts the id between '*' and ' -', so this layout
    ''' must stay in step with that lookup.
    ''' </summary>
    Private Sub LoadProductListSuggestByProductName(ds_product_list As DataSet)
        Dim categoryBag As New AutoCompleteStringCollection
        For index As Integer = 0 To ds_product_list.Tables(0).Rows.Count - 1
            categoryBag.Add(ds_product_list.Tables(0).Rows(index).Item("product_name").ToString() + " *" + ds_product_list.Tables(0).Rows(index).Item("product_id").ToString() + " -> " + ds_product_list.Tables(0).Rows(index).Item("seller_sku").ToString())
        Next

        ' A new collection replaces the previous source on each call, so switching supplier drops
        ' the old supplier's suggestions; Suggest mode shows a dropdown without completing the
        ' text in place.
        With TxtSearchProductName
            .AutoCompleteSource = AutoCompleteSource.CustomSource
            .AutoCompleteCustomSource = categoryBag
            .AutoCompleteMode = AutoCompleteMode.Suggest
        End With

    End Sub
    ''' <summary>
    ''' Same as the name list but led by the seller SKU: 'seller_sku *id -&gt; name'.
    ''' </summary>
    Private Sub LoadProductListSuggestBySellerSku(ds_product_list As DataSet)
        Dim categoryBag As New AutoCompleteStringCollection
        For index As Integer = 0 To ds_product_list.Tables(0).Rows.Count - 1
            categoryBag.Add(ds_product_list.Tables(0).Rows(index).Item("seller_sku").ToString() + " *" + ds_product_list.Tables(0).Rows(index).Item("product_id").ToString() + " -> " + ds_product_list.Tables(0).Rows(index).Item("product_name").ToString())
        Next

        With TxtSearchSellerSku
            .AutoCompleteSource = AutoCompleteSource.CustomSource
            .AutoCompleteCustomSource = categoryBag
            .AutoCompleteMode = AutoCompleteMode.Suggest
        End With

    End Sub
    ''' <summary>
    ''' Entries start with product_id and repeat it between '*' and ' -', so typing an id finds the
    ''' product and _selectedProductBySku can extract it with the same markers as the other boxes.
    ''' </summary>
    Private Sub LoadProductListSuggestBySku(ds_product_list As DataSet)
        Dim categoryBag As New AutoCompleteStringCollection
        For index As Integer = 0 To ds_product_list.Tables(0).Rows.Count - 1
            categoryBag.Add(ds_product_list.Tables(0).Rows(index).Item("product_id").ToString() + " *" + ds_product_list.Tables(0).Rows(index).Item("product_id").ToString() + " -> " + ds_product_list.Tables(0).Rows(index).Item("product_name").ToString())
        Next

        With TxtSearchSku
            .AutoCompleteSource = AutoCompleteSource.CustomSource
            .AutoCompleteCustomSource = categoryBag
            .AutoCompleteMode = AutoCompleteMode.Suggest
        End With

    End Sub

    ''' <summary>
    ''' Closing this way writes nothing; unsaved grid changes are discarded.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Refetches the products linked to the newly chosen supplier; lines already in the grid keep
    ''' the costs they were given.
    ''' </summary>
    Private Sub SupplierIdCB_SelectedValueChanged(sender As Object, e As EventArgs) Handles SupplierIdCB.SelectedValueChanged
        ''Aqui se buscan los precios ya pactados con ese proveedor
        If LoadCompleteLBL.Text = 1 Then
            Dim _Command_g As New MySqlCommand
            _Command_g.CommandText = "SELECT a.product_id, a.product_name, a.seller_sku, a.cost_tax_inc, a.supplier_id, a.supplier_name FROM v_getProductListFull_2 AS a WHERE a.active = 1 AND a.supplier_id = @supplier_id"
            _Command_g.Parameters.AddWithValue("@supplier_id", SupplierIdCB.SelectedValue.ToString)
            Dim _ds_product_list As DataSet = _GetDataSet(_Command_g, "ds_product_list")

            ' Rebuilds all three suggestion sources for the new supplier.
            LoadProductListSuggestByProductName(_ds_product_list)
            LoadProductListSuggestBySellerSku(_ds_product_list)
            LoadProductListSuggestBySku(_ds_product_list)

        End If
    End Sub

    ''' <summary>
    ''' Enter commits the chosen suggestion as a new grid line; other keys are left to normal
    ''' typing.
    ''' </summary>
    Private Sub TxtSearchProductName_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtSearchProductName.KeyDown
        If e.KeyCode = Keys.Enter Then
            _selectedProductByProductName()

        End If
    End Sub
    ''' <summary>
    ''' Same Enter handling for the seller SKU box.
    ''' </summary>
    Private Sub TxtSearchSellerSku_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtSearchSellerSku.KeyDown
        If e.KeyCode = Keys.Enter Then
            _selectedProductBySellerSku()

        End If
    End Sub
    ''' <summary>
    ''' Enter in the product-id box adds a line through _selectedProductBySku.
    ''' </summary>
    Private Sub TextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtSearchSku.KeyDown
        If e.KeyCode = Keys.Enter Then
            _selectedProductBySku()

        End If
    End Sub
    ''' <summary>
    ''' Turns the suggestion text in TxtSearchSellerSku into a new grid line. It passes the '*' and
    ''' ' -' markers that surround product_id to _ScrapBetween, looks the product up, derives its
    ''' costs and appends an unsaved row.
    ''' </summary>
    Private Sub _selectedProductBySellerSku()
        Dim _Command As New MySqlCommand
        Dim _productid As String
        _productid = _ScrapBetween(TxtSearchSellerSku.Text, "*", " -")

        _Command.CommandText = "SELECT * FROM v_getProductListFull_2 WHERE product_id = @product_id"
        _Command.Parameters.AddWithValue("@product_id", _productid)
        Dim _DataSet As DataSet = _GetDataSet(_Command, "ds_product_info")

        Dim _size As Integer
        _size = _DataSet.Tables(0).Rows.Count

        ''retunr la cantidad de resultados y pintarla
        If _size <= 0 Then
            GroupBox2.Text = "0 Items"
            MsgBox("Sin resultados en la busqueda", vbCritical, "Sin resultados")
        Else
            Dim rowArray As String()
            Dim _full_cost_tax_exc
            Dim _full_cost_tax_inc
            Dim _supplier_discount
            Dim _supplier_cost_tax_inc
            ' Each cost prefers the full_cost_* column and falls back to cost_* when the full cost
            ' is null or 0.
            If IsDBNull(_DataSet.Tables(0).Rows(0).Item("full_cost_tax_exc")) Or _DataSet.Tables(0).Rows(0).Item("full_cost_tax_exc") = 0 Then
                _full_cost_tax_exc = _DataSet.Tables(0).Rows(0).Item("cost_tax_exc")
            Else
                _full_cost_tax_exc = _DataSet.Tables(0).Rows(0).Item("full_cost_tax_exc")
            End If
            If IsDBNull(_DataSet.Tables(0).Rows(0).Item("full_cost_tax_inc")) Or _DataSet.Tables(0).Rows(0).Item("full_cost_tax_inc") = 0 Then
                _full_cost_tax_inc = _DataSet.Tables(0).Rows(0).Item("cost_tax_inc")
            Else
                _full_cost_tax_inc = _DataSet.Tables(0).Rows(0).Item("full_cost_tax_inc")
            End If

            ' The supplier discount is a percentage taken off the cost with tax. Example: a cost
            ' with tax of 200 and a discount of 15 give 200 * (1 - 0.15) = 170.
            If IsDBNull(_DataSet.Tables(0).Rows(0).Item("supplier_discount")) Then
                _supplier_discount = 0
                _supplier_cost_tax_inc = _full_cost_tax_inc
            Else
                _supplier_discount = _DataSet.Tables(0).Rows(0).Item("supplier_discount")
                _supplier_cost_tax_inc = _full_cost_tax_inc * (1 - (_supplier_discount / 100))
            End If


            ' Quantity 1 makes column 8, the line total, equal to the discounted unit cost. Detail
            ' id "0" marks the line as unsaved, so Button1 inserts it rather than updating it; the
            ' line status starts as "6".
            rowArray = {
                    _DataSet.Tables(0).Rows(0).Item("product_id"), '0 product_id,
                    _DataSet.Tables(0).Rows(0).Item("seller_sku"), '01 seller_sku, 
                    _DataSet.Tables(0).Rows(0).Item("product_name"), '02 product_name,
                    "NA", '03 combination,
                    "1", '04 quantity,
                    _full_cost_tax_exc, '05 unit_cost_tax_exc,
                    _full_cost_tax_inc, '06 unit_cost_tax_inc,
                    _supplier_discount, '07 descuento 
                    _supplier_cost_tax_inc, ' 08
                    "", ' 09 referencias,
                    "", '10 purchase_type,
                    "0", '11 purchase_order_detail_id,
                    "0", '12 quantity_rec
                    "6"  '13 purchase_order_line_status_id
                }

            DataGridView1.Rows.Add(rowArray)
            _Totals()

            ' Clearing and refocusing lets the next product be searched at once.
            TxtSearchSellerSku.Text = ""
            TxtSearchSellerSku.Focus()

        End If


    End Sub

    ''' <summary>
    ''' Same flow as _selectedProductBySellerSku, but reading and clearing TxtSearchSku.
    ''' </summary>
    Private Sub _selectedProductBySku()
        Dim _Command As New MySqlCommand
        Dim _productid As String
        ' The same markers work here because the product-id suggestions repeat the id after '*'.
        _productid = _ScrapBetween(TxtSearchSku.Text, "*", " -")

        _Command.CommandText = "SELECT * FROM v_getProductListFull_2 WHERE product_id = @product_id"
        _Command.Parameters.AddWithValue("@product_id", _productid)
        Dim _DataSet As DataSet = _GetDataSet(_Command, "ds_product_info")

        Dim _size As Integer
        _size = _DataSet.Tables(0).Rows.Count

        ''retunr la cantidad de resultados y pintarla
        If _size <= 0 Then
            GroupBox2.Text = "0 Items"
            MsgBox("Sin resultados en la busqueda", vbCritical, "Sin resultados")
        Else
            Dim rowArray As String()
            Dim _full_cost_tax_exc
            Dim _full_cost_tax_inc
            Dim _supplier_discount
            Dim _supplier_cost_tax_inc
            If IsDBNull(_DataSet.Tables(0).Rows(0).Item("full_cost_tax_exc")) Or _DataSet.Tables(0).Rows(0).Item("full_cost_tax_exc") = 0 Then
                _full_cost_tax_exc = _DataSet.Tables(0).Rows(0).Item("cost_tax_exc")
            Else
                _full_cost_tax_exc = _DataSet.Tables(0).Rows(0).Item("full_cost_tax_exc")
            End If
            If IsDBNull(_DataSet.Tables(0).Rows(0).Item("full_cost_tax_inc")) Or _DataSet.Tables(0).Rows(0).Item("full_cost_tax_inc") = 0 Then
                _full_cost_tax_inc = _DataSet.Tables(0).Rows(0).Item("cost_tax_inc")
            Else
                _full_cost_tax_inc = _DataSet.Tables(0).Rows(0).Item("full_cost_tax_inc")
            End If

            If IsDBNull(_DataSet.Tables(0).Rows(0).Item("supplier_discount")) Then
                _supplier_discount = 0
                _supplier_cost_tax_inc = _full_cost_tax_inc
            Else
                _supplier_discount = _DataSet.Tables(0).Rows(0).Item("supplier_discount")
                _supplier_cost_tax_inc = _full_cost_tax_inc * (1 - (_supplier_discount / 100))
            End If


            rowArray = {
                    _DataSet.Tables(0).Rows(0).Item("product_id"), ' 0 product_id,
                    _DataSet.Tables(0).Rows(0).Item("seller_sku"), ' 1 seller_sku,
                    _DataSet.Tables(0).Rows(0).Item("product_name"), ' 2 product_name,
                    "NA", ' 3 combination,
                    "1", ' 4 quantity,
                    _full_cost_tax_exc, ' 5 unit_cost_tax_exc,
                    _full_cost_tax_inc, ' 6 unit_cost_tax_inc,
                    _supplier_discount, ' 7 descuento
                    _supplier_cost_tax_inc, '08 total_cost_tax_inc
                    "", ' 9 referencias,
                    "", ' 10 purchase_type,
                    "0", ' 11 purchase_order_detail_id,
                    "0", ' 12 quantity_rec
                    "6"  ' 13 purchase_order_line_status_id
                       }

            DataGridView1.Rows.Add(rowArray)
            _Totals()

            TxtSearchSku.Text = ""
            TxtSearchSku.Focus()

        End If


    End Sub
    ''' <summary>
    ''' Same flow again, reading TxtSearchProductName, whose suggestions place product_id between
    ''' the same markers.
    ''' </summary>
    Private Sub _selectedProductByProductName()
        Dim _Command As New MySqlCommand
        Dim _productid As String
        _productid = _ScrapBetween(TxtSearchProductName.Text, "*", " -")

        _Command.CommandText = "SELECT * FROM v_getProductListFull_2 WHERE product_id = @product_id"
        _Command.Parameters.AddWithValue("@product_id", _productid)
        Dim _DataSet As DataSet = _GetDataSet(_Command, "ds_product_info")

        Dim _size As Integer
        _size = _DataSet.Tables(0).Rows.Count

        ''retunr la cantidad de resultados y pintarla
        If _size <= 0 Then
            GroupBox2.Text = "0 Items"
            MsgBox("Sin resultados en la busqueda", vbCritical, "Sin resultados")
        Else
            Dim rowArray As String()
            Dim _full_cost_tax_exc
            Dim _full_cost_tax_inc
            Dim _supplier_discount
            Dim _supplier_cost_tax_inc
            If IsDBNull(_DataSet.Tables(0).Rows(0).Item("full_cost_tax_exc")) Or _DataSet.Tables(0).Rows(0).Item("full_cost_tax_exc") = 0 Then
                _full_cost_tax_exc = _DataSet.Tables(0).Rows(0).Item("cost_tax_exc")
            Else
                _full_cost_tax_exc = _DataSet.Tables(0).Rows(0).Item("full_cost_tax_exc")
            End If
            If IsDBNull(_DataSet.Tables(0).Rows(0).Item("full_cost_tax_inc")) Or _DataSet.Tables(0).Rows(0).Item("full_cost_tax_inc") = 0 Then
                _full_cost_tax_inc = _DataSet.Tables(0).Rows(0).Item("cost_tax_inc")
            Else
                _full_cost_tax_inc = _DataSet.Tables(0).Rows(0).Item("full_cost_tax_inc")
            End If

            If IsDBNull(_DataSet.Tables(0).Rows(0).Item("supplier_discount")) Then
                _supplier_discount = 0
                _supplier_cost_tax_inc = _full_cost_tax_inc
            Else
                _supplier_discount = _DataSet.Tables(0).Rows(0).Item("supplier_discount")
                _supplier_cost_tax_inc = _full_cost_tax_inc * (1 - (_supplier_discount / 100))
            End If


            rowArray = {
                    _DataSet.Tables(0).Rows(0).Item("product_id"), ' 0 product_id,
                    _DataSet.Tables(0).Rows(0).Item("seller_sku"), ' 1 seller_sku,
                    _DataSet.Tables(0).Rows(0).Item("product_name"), ' 2 product_name,
                    "NA", ' 3 combination,
                    "1", ' 4 quantity,
                    _full_cost_tax_exc, ' 5 unit_cost_tax_exc,
                    _full_cost_tax_inc, ' 6 unit_cost_tax_inc,
                    _supplier_discount, '07 descuento
                    _supplier_cost_tax_inc, ' 08
                    "", ' 9 referencias,
                    "", ' 10 purchase_type,
                    "0", ' 11 purchase_order_detail_id,
                    "0", ' 12 quantity_rec
                    "6"  ' 13 purchase_order_line_status_id
                       }

            DataGridView1.Rows.Add(rowArray)
            _Totals()

            TxtSearchProductName.Text = ""
            TxtSearchProductName.Focus()

        End If


    End Sub

    ''' <summary>
    ''' Recomputes from the grid: it counts rows, sums the quantity cells into pieces and the
    ''' total_cost_tax_inc cells into the order total. Cells are converted implicitly, so both
    ''' columns must hold numeric text, including the '0,0.00' strings written by CellEndEdit and
    ''' the loaders.
    ''' </summary>
    Private Sub _Totals()

        Dim _total As Integer
        Dim _counter As Integer = 0

        Dim _exttotaltax As Decimal

        For index As Integer = 0 To DataGridView1.Rows.Count - 1
            '**aqui se suma el articulo
            _counter = _counter + 1 ' si se agrego el articulo se contabiliza la linea
            _total = _total + DataGridView1.Rows(index).Cells("quantity").Value
            _exttotaltax = _exttotaltax + DataGridView1.Rows(index).Cells("total_cost_tax_inc").Value
        Next
        ' Example: a sum of 1234.5 is shown as "1,234.50"; Button1 later parses this text back as
        ' the order total.
        ExtendedCostTaxIncTXT.Text = _exttotaltax.ToString("0,0.00") 'despliega el total con IVA
        TotalCostTaxIncLBL.Text = _exttotaltax  ' TotalCostTaxIncLBL contienen el mismo valor pero sin agrupacion de miles facilita operacitoria en bbdd

        ' Zero or one line uses the singular 'Linea'; more than one uses the plural.
        If _counter <= 0 Then
            GroupBox3.Text = _counter & " Linea " & _total & " Piezas"
        ElseIf _counter = 1 Then
            GroupBox3.Text = _counter & " Linea " & _total & " Piezas"
        ElseIf _counter > 1 Then
            GroupBox3.Text = _counter & " Lineas " & _total & " Piezas"
        End If

    End Sub

    ''' <summary>
    ''' Saves the order. It reads the header fields and checks that the grid has lines and that a
    ''' real supplier and company are chosen. A new order (SourceLBL 1) inserts its header first and
    ''' then its lines; an existing order writes its lines first and then updates its header. Each
    ''' line is updated when it has a purchase_order_detail_id and inserted otherwise; on success
    ''' the form confirms and closes.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim _purchase_order_id As Integer
        Dim _rowscount As Integer
        Dim _CompanyID As String
        Dim _SupplierID As String
        Dim _PurchaseOrderType As String
        Dim _UserID As String
        Dim _comments As String
        Dim _reference As String
        Dim _total_tax_inc As Decimal
        Dim _total_tax_exc As Decimal
        Dim _payment_method As String
        Dim _appointment_date_received As String
        Dim _appointment_contact_received As String

        _purchase_order_id = PurchaseOrderIdTXT.Text
        _rowscount = DataGridView1.Rows.Count
        _CompanyID = CompanyIdCB.SelectedValue.ToString
        _SupplierID = SupplierIdCB.SelectedValue.ToString
        _PurchaseOrderType = PurchaseOrderTypeCB.SelectedValue
        _UserID = MDIParent1.UserID_lbl.Text
        _comments = CommentsTXT.Text
        _reference = ReferenceTXT.Text
        ' The order total is parsed from the formatted box that _Totals fills; the amount without
        ' tax divides it by 1.16, so 116.00 gives 100.00.
        _total_tax_inc = ExtendedCostTaxIncTXT.Text
        _total_tax_exc = _total_tax_inc / 1.16
        _payment_method = PaymentFormCB.SelectedItem.Text
        'Cita con proveedor antes de la llegada
        Dim _datetime_appointment As DateTime
        ' If joining the two picker values throws, tomorrow at the current time is used instead.
        Try
            ' Joins the date picker's day and the hour picker's time of day into one value.
            _datetime_appointment = DateAppointment.Value.Date + HourAppointment.Value.TimeOfDay
        Catch ex As Exception
            _datetime_appointment = DateTime.Now.AddDays(1)
        End Try

        ' Written as 24-hour 'yyyy-MM-dd HH:mm:ss' text, the layout MySQL accepts for a DATETIME
        ' value.
        _appointment_date_received = String.Format("{0:yyyy-MM-dd HH:mm:ss}", _datetime_appointment)
        _appointment_contact_received = AppointmentContactTXT.Text

        ' The checks run in order and stop at the first failure: no grid rows, then the id 0
        ' supplier placeholder, then the id 0 company placeholder. The string ids are converted to
        ' numbers for the comparison with 0.
        If _rowscount <= 0 Then
            MsgBox("No se pueden guardar OC vacías. En su lugar intente cancelarlas.", vbExclamation, Nothing)
            Exit Sub
        ElseIf _SupplierID = 0 Then
            MsgBox("Seleccione el proveedor", vbCritical, Nothing)
            SupplierIdCB.Focus()
            Exit Sub
        ElseIf _CompanyID = 0 Then
            MsgBox("Seleccione la compañia", vbCritical, Nothing)
            CompanyIdCB.Focus()
            Exit Sub
        End If

        ' _addPurchaseOderHeader returns the new order id, which replaces the one read from
        ' PurchaseOrderIdTXT so every line below is attached to the new header.
        If SourceLBL.Text = 1 Then 'datos que vienen de almacen nuevos
            '' insertando header de purshae order
            _purchase_order_id = _addPurchaseOderHeader(_CompanyID, _total_tax_inc, _total_tax_exc, _SupplierID, _reference, _comments, _PurchaseOrderType, _payment_method, _appointment_date_received, _appointment_contact_received)
            ' insertar detalle
            Dim _product_id As String
            Dim _combination As String
            Dim _quantity As Integer
            Dim _unit_price_tax_inc As String
            Dim _unit_price_tax_excl As String
            Dim _discount As Decimal
            Dim _purchase_order_detail_id As String
            Dim _linio_order_number As String

            ' Lines are checked and written one at a time. When a later line fails a check and the
            ' method exits, the header and the earlier lines are already stored.
            For i As Integer = 0 To DataGridView1.Rows.Count - 1 ''aqui para insertar los datos que se van a comprar
                '' recuperar los datos de la grilla

                _product_id = DataGridView1.Rows(i).Cells("product_id").Value
                _combination = DataGridView1.Rows(i).Cells("combination").Value
                _quantity = DataGridView1.Rows(i).Cells("quantity").Value
                _unit_price_tax_inc = DataGridView1.Rows(i).Cells("unit_cost_tax_inc").Value
                ' The unit cost without tax is derived again from the grid's cost with tax, so 58
                ' with tax is saved as 50 without tax.
                _unit_price_tax_excl = _unit_price_tax_inc / 1.16
                _discount = DataGridView1.Rows(i).Cells("discount").Value
                _purchase_order_detail_id = DataGridView1.Rows(i).Cells("purchase_order_detail_id").Value
                _linio_order_number = DataGridView1.Rows(i).Cells("order_reference").Value


                ' validar la cantidad
                If Len(_quantity) <= 0 Or IsNothing(_quantity) Then
                    MsgBox("La ""cantidad"" de producto no puede ir vacio, verifiquelo por favor", vbCritical, Nothing)
                    DataGridView1.Rows(i).Selected = True
                    Exit Sub
                ElseIf _quantity <= 0 Then
                    ' A quantity of 0 or less stops the whole save and highlights that row.
                    MsgBox("La ""cantidad"" de producto no puede ser menor a cero, verifiquelo por favor", vbCritical, Nothing)
                    DataGridView1.Rows(i).Selected = True
                    Exit Sub
                End If

                '' validar que el precio tenga un valor;

                If Len(_unit_price_tax_inc) <= 0 Or IsNothing(_unit_price_tax_inc) Then
                    MsgBox("El ""costo unitario"" de producto no puede ir vacio o ser menor a cero, verifiquelo por favor", vbCritical, Nothing)
                    DataGridView1.Rows(i).Selected = True
                    Exit Sub

                Else

                    ' A nonzero detail id means the line came from the database and is updated; 0
                    ' marks a line added in this session, which is inserted with line status 1.
                    If _purchase_order_detail_id <> 0 Then
                        _updPurchaseOrderRow(_quantity, _unit_price_tax_inc, _unit_price_tax_excl, _PurchaseOrderType, _purchase_order_id, _product_id, _purchase_order_detail_id, _discount, _linio_order_number)
                    Else
                        _addPurchaseOrderRow(_quantity, _unit_price_tax_inc, _unit_price_tax_excl, _PurchaseOrderType, _purchase_order_id, _product_id, 0, _linio_order_number, _combination, _discount, 1)
                    End If

                End If

            Next

        Else
            ' Totals are recomputed before the header total is read again, so the saved total
            ' matches the grid rather than any earlier text in the box.
            _Totals()

            _total_tax_inc = ExtendedCostTaxIncTXT.Text
            _total_tax_exc = _total_tax_inc / 1.16
            Dim _product_id As String
            Dim _combination As String
            Dim _quantity As Integer
            Dim _unit_price_tax_inc As String
            Dim _unit_price_tax_excl As String
            Dim _discount As Decimal
            Dim _purchase_order_detail_id As String
            Dim _linio_order_number As String
            Dim _purchase_order_header_status_id As Integer ' definir el estatus del detalle
            Dim _pchase_order_line_status_id As Integer ' PCH order "detail status id

            _purchase_order_header_status_id = PurchaseOrderHeaderStatusIdLbl.Text

            For i As Integer = 0 To DataGridView1.Rows.Count - 1 ''aqui para insertar los datos que se van a comprar
                '' recuperar los datos de la grilla

                _product_id = DataGridView1.Rows(i).Cells("product_id").Value
                _combination = DataGridView1.Rows(i).Cells("combination").Value
                _quantity = DataGridView1.Rows(i).Cells("quantity").Value
                _unit_price_tax_inc = DataGridView1.Rows(i).Cells("unit_cost_tax_inc").Value
                _unit_price_tax_excl = _unit_price_tax_inc / 1.16
                _discount = DataGridView1.Rows(i).Cells("discount").Value

                _purchase_order_detail_id = DataGridView1.Rows(i).Cells("purchase_order_detail_id").Value
                _linio_order_number = DataGridView1.Rows(i).Cells("order_reference").Value


                ' validar la cantidad
                If Len(_quantity) <= 0 Or IsNothing(_quantity) Then
                    MsgBox("La ""cantidad"" de producto no puede ir vacio, verifiquelo por favor", vbCritical, Nothing)
                    DataGridView1.Rows(i).Selected = True
                    Exit Sub
                ElseIf _quantity <= 0 Then
                    MsgBox("La ""cantidad"" de producto no puede ser menor a cero, verifiquelo por favor", vbCritical, Nothing)
                    DataGridView1.Rows(i).Selected = True
                    Exit Sub
                End If

                '' validar que el precio tenga un valor;

                If Len(_unit_price_tax_inc) <= 0 Or IsNothing(_unit_price_tax_inc) Then
                    MsgBox("El ""costo unitario"" de producto no puede ir vacio o ser menor a cero, verifiquelo por favor", vbCritical, Nothing)
                    DataGridView1.Rows(i).Selected = True
                    Exit Sub

                End If

                ' Header statuses 3, 5, 6 and 7 are copied onto new lines; any other header status
                ' gives new lines status 1. Updated lines keep their status because the update
                ' call takes none.
                _purchase_order_header_status_id = PurchaseOrderHeaderStatusIdLbl.Text
                If _purchase_order_header_status_id = 3 Or
                    _purchase_order_header_status_id = 5 Or
                    _purchase_order_header_status_id = 6 Or
                    _purchase_order_header_status_id = 7 Then
                    _pchase_order_line_status_id = _purchase_order_header_status_id
                Else
                    _pchase_order_line_status_id = 1
                End If
                If _purchase_order_detail_id <> 0 Then
                    _updPurchaseOrderRow(_quantity, _unit_price_tax_inc, _unit_price_tax_excl, _PurchaseOrderType, _purchase_order_id, _product_id, _purchase_order_detail_id, _discount, _linio_order_number)
                Else
                    _addPurchaseOrderRow(_quantity, _unit_price_tax_inc, _unit_price_tax_excl, _PurchaseOrderType, _purchase_order_id, _product_id, 0, _linio_order_number, _combination, _discount, _pchase_order_line_status_id)
                End If

            Next
            ' The header is written after all lines, with the total computed before the loop.
            _updPurchaseOrderHeader(_CompanyID, _total_tax_inc, _total_tax_exc, _SupplierID, _reference, _comments, _PurchaseOrderType, _purchase_order_id, _payment_method, _appointment_date_received, _appointment_contact_received)

        End If
        ' The form closes after saving, so it has to be reopened to see the stored result.
        MsgBox("Se guardaron sus cambios", vbOKOnly, Nothing)
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Recalculates a line after an edit, chosen by column position in the row layout: 4 quantity
    ''' or 7 discount reprice the line, 5 derives the cost with tax, 6 derives the cost without tax.
    ''' Each path writes the line total as '0,0.00' text and calls _Totals.
    ''' </summary>
    Private Sub DataGridView1_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        If e.ColumnIndex = 4 Or e.ColumnIndex = 7 Then 'column quantity or Descuento
            Dim _quantity_enter As Integer
            Dim _quantity As Integer
            Dim _unit_price_tax_inc As Decimal
            Dim _unit_price_tax_exc As Decimal
            Dim _discount As Decimal
            Dim _total_cost_tax_inc As Decimal

            _quantity_enter = DataGridView1.CurrentRow.Cells("quantity").Value
            _quantity = DataGridView1.CurrentRow.Cells("quantity").Value
            _unit_price_tax_inc = DataGridView1.CurrentRow.Cells("unit_cost_tax_inc").Value
            _unit_price_tax_exc = DataGridView1.CurrentRow.Cells("unit_cost_tax_exc").Value
            _discount = DataGridView1.CurrentRow.Cells("discount").Value

            ' A line without a positive unit cost with tax is left untouched, and no message is
            ' shown.
            If _unit_price_tax_inc <= 0 Then Exit Sub

            ' A quantity of 0 or less only warns, and the previous line total remains.
            If _quantity <= 0 Or IsNothing(_quantity) Then
                MsgBox("Escriba la cantidad de piezas de este articulo", vbCritical, "error")
            Else
                _discount = _discount / 100
                ' Example: quantity 3, unit cost 116, discount 10 gives 348 - 34.8 = 313.20.
                _total_cost_tax_inc = (_quantity * _unit_price_tax_inc) - ((_quantity * _unit_price_tax_inc) * _discount)
                DataGridView1.CurrentRow.Cells("total_cost_tax_inc").Value = _total_cost_tax_inc.ToString("0,0.00")
                _Totals()
            End If
        ElseIf e.ColumnIndex = 5 Then 'se obtiene al ingresar precio tax exc
            Dim _quantity As Integer
            Dim _unit_price_tax_exc As Decimal
            Dim _unit_price_tax_inc As Decimal
            Dim _discount As Decimal
            Dim _total_cost_tax_inc As Decimal

            _quantity = DataGridView1.CurrentRow.Cells("quantity").Value

            _unit_price_tax_exc = DataGridView1.CurrentRow.Cells("unit_cost_tax_exc").Value

            ' si no se ingreso precio no continuar
            If _unit_price_tax_exc <= 0 Then Exit Sub
            If _quantity <= 0 Or IsNothing(_quantity) Then
                MsgBox("Escriba la cantidad de piezas de este articulo", vbCritical, "error")
            Else
                'calcular el iva del precio tax_exc

                _unit_price_tax_inc = _unit_price_tax_exc * 1.16
                ' Example: 50 without tax gives 58.00 with tax; with quantity 2 and discount 5 the
                ' line total is 116 - 5.8 = 110.20.
                DataGridView1.CurrentRow.Cells("unit_cost_tax_inc").Value = Math.Round(_unit_price_tax_inc, 2)
                ''calcular el descuento del precio con IVA y sacar el neto del subtotal del articulo c/ iva
                If IsNumeric(DataGridView1.CurrentRow.Cells("discount").Value) Then _discount = DataGridView1.CurrentRow.Cells("discount").Value
                ' A non-numeric or empty discount cell leaves _discount at 0, so no discount is
                ' applied.
                _discount = _discount / 100 '' calculamos el descuento
                _total_cost_tax_inc = (_quantity * _unit_price_tax_inc) - ((_quantity * _unit_price_tax_inc) * _discount) 'aqui se calcula el total de la linea Con iva
                DataGridView1.CurrentRow.Cells("total_cost_tax_inc").Value = _total_cost_tax_inc.ToString("0,0.00")
                _Totals()

            End If
        ElseIf e.ColumnIndex = 6 Then 'se obtiene al ingresar precio tax_inc
            Dim _quantity As Integer
            Dim _unit_price_tax_inc As Decimal
            Dim _unit_price_tax_exc As Decimal
            Dim _discount As Decimal
            Dim _total_cost_tax_inc As Decimal

            _quantity = DataGridView1.CurrentRow.Cells("quantity").Value
            _unit_price_tax_inc = DataGridView1.CurrentRow.Cells("unit_cost_tax_inc").Value

            ' si no se ingreso precio no continuar
            If _unit_price_tax_inc <= 0 Then Exit Sub
            ' validacion
            If _quantity <= 0 Or IsNothing(_quantity) Then
                ' Unlike the other branches, an invalid quantity here exits before the cost
                ' without tax is filled in.
                MsgBox("Escriba la cantidad de piezas de este articulo", vbCritical, "error")
                Exit Sub

            End If
            'calcular el precio sin iva a partir del precio tax_inc
            _unit_price_tax_exc = _unit_price_tax_inc / 1.16
            ' Example: 116 with tax gives 100.00 without tax; the line total still uses the cost
            ' with tax as entered.
            DataGridView1.CurrentRow.Cells("unit_cost_tax_exc").Value = Math.Round(_unit_price_tax_exc, 2)
            ''calcular el descuento del precio con IVA y sacar el neto del subtotal del articulo c/ iva
            If IsNumeric(DataGridView1.CurrentRow.Cells("discount").Value) Then _discount = DataGridView1.CurrentRow.Cells("discount").Value
            _discount = _discount / 100 '' calculamos el descuento
            _total_cost_tax_inc = (_quantity * _unit_price_tax_inc) - ((_quantity * _unit_price_tax_inc) * _discount) 'aqui se calcula el total de la linea
            DataGridView1.CurrentRow.Cells("total_cost_tax_inc").Value = _total_cost_tax_inc.ToString("0,0.00")
            _Totals()
        End If

    End Sub

    ''' <summary>
    ''' Asks for confirmation through Telerik's RadMessageBox, and No cancels the grid's delete. On
    ''' Yes, a saved line (nonzero detail id) is deleted from purchase_order_detail at once, before
    ''' any save. The sale_order_detail rows flagged with this order id for the same product also
    ''' have their flag cleared. An unsaved line (detail id 0) is only removed from the grid.
    ''' </summary>
    Private Sub DataGridView1_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles DataGridView1.UserDeletingRow

        Dim _result As Integer

        _result = Telerik.WinControls.RadMessageBox.Show("¿Desea eliminar esta linea?", "Aviso", System.Windows.Forms.MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question)

        If _result = DialogResult.No Then
            e.Cancel = True
        ElseIf _result = DialogResult.Yes Then
            Dim _purchase_order_detail_id As Integer
            Dim _Command_del_detail_po As New MySqlCommand

            Dim _product_id As String
            Dim _purchase_order_id As String

            _purchase_order_detail_id = e.Row.Cells("purchase_order_detail_id").Value
            _product_id = e.Row.Cells("product_id").Value
            _purchase_order_id = PurchaseOrderIdTXT.Text

            If _purchase_order_detail_id <> 0 Then
                _Command_del_detail_po.CommandText = "DELETE FROM purchase_order_detail WHERE purchase_order_detail_id = @purchase_order_detail_id"
                _Command_del_detail_po.Parameters.AddWithValue("@purchase_order_detail_id", _purchase_order_detail_id)
                _InsertUpdateData(_Command_del_detail_po)

                ' The command object is reused, so the earlier detail-id parameter stays attached;
                ' this statement refers only to the flag and product parameters.
                _Command_del_detail_po.CommandText = "UPDATE sale_order_detail SET flag = NULL WHERE flag = @flag AND product_id = @product_id"
                _Command_del_detail_po.Parameters.AddWithValue("@flag", _purchase_order_id)
                _Command_del_detail_po.Parameters.AddWithValue("@product_id", _product_id)
                _InsertUpdateData(_Command_del_detail_po)
                _Totals()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens this order's print view. It reads the endpoint from m_configuration through
    ''' _execScalar, appends '?poid=' and the order id, and passes the address to Process.Start.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        Dim _endpointmercado2print As String
        Dim _Command As New MySqlCommand
        _Command.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_MERCADOTPRINTPURCHASEORDER';"
        _endpointmercado2print = _execScalar(_Command)
        Process.Start(_endpointmercado2print + "?poid=" + PurchaseOrderIdTXT.Text)
    End Sub
End Class
