' Lets a user search sale-order lines, tick some of them and then create one purchase order from
' them, run a bulk action on them or export them to a text file. The Load handler fills the
' supplier, customer and order-type combos, and each combo starts with an id 0 row.
' _SearchPurchaseDeliveryOrderList turns those combos, the search box and the radio buttons into
' one SQL query and rebuilds DataGridView1 from the result. The button handlers then walk the grid
' rows and act only on rows whose "chk" cell is ticked. Because of this, a search must run first,
' and the column names set during the search are the names the other handlers read.
Imports MySqlConnector
Imports Telerik.WinControls.UI
Public Class PurchaseSaleOrderList
    ''' <summary>
    ''' Public, so code outside this class can set it. Button1_Click reads it after the modal
    ''' warehouse dialog closes, and 0 means no warehouse was chosen.
    ''' </summary>
    Public warehouse_id As Integer = 0
    Private Sub PurchaseSaleOrderList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'update the CBO
        Dim the_sqlcommand As MySqlCommand = New MySqlCommand
        ' The UNION adds a placeholder row with id 0, and ORDER BY 2 sorts all rows by name.
        ' SelectedIndex 0 selects the row that sorts first, which is the dash-prefixed placeholder
        ' as long as no supplier name sorts ahead of it. Button2_Click refuses to build a purchase
        ' order while the id is 0, but the search treats 0 as "no supplier filter".
        the_sqlcommand.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        Dim ds_supplier_list As DataSet = _GetDataSet(the_sqlcommand, "ds_supplier_list")
        With CBSupplier_id
            .DataSource = ds_supplier_list.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0
        End With

        Dim the_sqlcommand_3 As MySqlCommand = New MySqlCommand
        ' Row 0 means every customer, because the search skips the customer filter when the id is
        ' 0. The list is grouped by customer_id and customer_name, so each customer appears once.
        the_sqlcommand_3.CommandText = "SELECT 0 AS 'customer_id', '--Todos--' AS 'customer_name' UNION SELECT customer_id,customer_name FROM v_getSaleOrderHeaderList WHERE 1=1 AND (sale_order_type_id in (1,3)) GROUP BY customer_id,customer_name ORDER BY 2;"
        Dim ds_sale_channel_list As DataSet = _GetDataSet(the_sqlcommand_3, "ds_channel_list")
        With CustomerIdCB
            .DataSource = ds_sale_channel_list.Tables(0)
            .DisplayMember = "customer_name"
            .ValueMember = "customer_id"
            .SelectedIndex = 0
        End With

        the_sqlcommand_3.CommandText = "SELECT 0 AS 'sale_order_type_id', '--Todos--' AS 'order_sale_name' UNION SELECT sale_order_type_id,order_sale_name FROM sale_order_type ORDER BY 2;"
        Dim ds_queries_list As DataSet = _GetDataSet(the_sqlcommand_3, "ds_sale_order_type_list")
        With OrderTypeCB
            .DataSource = ds_queries_list.Tables(0)
            .DisplayMember = "order_sale_name"
            .ValueMember = "sale_order_type_id"
            .SelectedIndex = 0
        End With
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        _SearchPurchaseDeliveryOrderList()
    End Sub

    ''' <summary>
    ''' Builds the query from a fixed SELECT and appends one AND clause for each active filter. It
    ''' runs the query, then rebuilds the grid columns by hand so that every later handler can find
    ''' cells by Name. The grid is cleared before the query runs, so a search with no results leaves
    ''' the grid empty.
    ''' </summary>
    Sub _SearchPurchaseDeliveryOrderList()

        ' SelectedValue is converted through its string form. This relies on every combo value
        ' being a whole number, which includes the placeholder 0.
        Dim the_customer_id As Integer = CInt(CustomerIdCB.SelectedValue.ToString) 'Customer id
        Dim the_supplier_id As Integer = CInt(CBSupplier_id.SelectedValue.ToString)
        ' Fixed at 1, so the sale_order_status_id filter further down is always added.
        Dim the_status_id As Integer = 1
        Dim order_type_id As Integer = CInt(OrderTypeCB.SelectedValue.ToString)

        Dim searchvar As String = SearchTxt.Text

        'clear datagrid
        Dim ds_orderlist As DataSet
        Dim the_sqlcommand As MySqlCommand = New MySqlCommand
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."
        ' Each subquery sums the quantity of the current row's product (a.product_id) over one
        ' fixed set of warehouses or locations. qty_available_mkz and qty_available use the same
        ' conditions, except that qty_available adds warehouse 11 to the IN list.
        ' qty_available_almex reads product_location directly for location 4. If no rows match,
        ' SUM returns NULL and the column comes back as DBNull.
        the_sqlcommand.CommandText = "SELECT a.*,
	                            (
		                            SELECT
			                            sum(`pi_x2`.`quantity`)
		                            FROM
			                            `mu_v_product_to_location` `pi_x2`
		                            WHERE
			                            (
				                            (
					                            `pi_x2`.`warehouse_type_id` = 1
				                            )
				                            AND (
					                            `pi_x2`.`location_type_id` IN (1, 6)
				                            )
				                            AND (
					                            `pi_x2`.`warehouse_id` IN (1, 28)
				                            )
				                            AND (
					                            `pi_x2`.`product_id` = `a`.`product_id`
				                            )
			                            )
	                            ) AS `qty_available_mkz`,
	                            (
		                            SELECT
			                            sum(`pi_x5`.`quantity`)
		                            FROM
			                            `product_location` `pi_x5`
		                            WHERE
			                            (
				                            (
					                            `pi_x5`.`product_id` = `a`.`product_id`
				                            )
				                            AND (`pi_x5`.`location_id` = 4)
			                            )
	                            ) AS `qty_available_almex`,
	                            (
		                            SELECT
			                            sum(`pi_x6`.`quantity`)
		                            FROM
			                            `mu_v_product_to_location` `pi_x6`
		                            WHERE
			                            (
				                            (
					                            `pi_x6`.`warehouse_type_id` = 1
				                            )
				                            AND (
					                            `pi_x6`.`location_type_id` IN (1, 6)
				                            )
				                            AND (
					                            `pi_x6`.`warehouse_id` IN (1, 28, 11)
				                            )
				                            AND (
					                            `pi_x6`.`product_id` = `a`.`product_id`
				                            )
			                            )
	                            ) AS `qty_available` 
                            FROM mu_v_bitacoraventas_reload as a WHERE 1=1"

        ' Search text must be at least 4 characters, otherwise it is ignored. The id and
        ' order-number columns need an exact match on @search, and the SKU, product name and
        ' tracking columns do a substring match. For example, "ABC12" becomes @search_like =
        ' "%ABC12%".
        If Len(searchvar) > 3 Then
            the_sqlcommand.CommandText &= " AND (a.sale_order_id = @search OR a.purchase_order_id = @search OR a.reference_order_number = @search OR a.seller_sku like @search_like OR a.product_name like @search_like OR a.tracking_number like @search_like)"
            the_sqlcommand.Parameters.AddWithValue("@search", searchvar)
            the_sqlcommand.Parameters.AddWithValue("@search_like", "%" & searchvar & "%")
        End If



        ' Only these ids are joined straight into the SQL. They come from the combos as Integer,
        ' so the text added is always a plain number.
        If the_customer_id <> 0 Then
            the_sqlcommand.CommandText &= " AND (a.customer_id = " & the_customer_id & ")"
        End If
        If the_supplier_id <> 0 Then
            the_sqlcommand.CommandText &= " AND (a.supplier_id = " & the_supplier_id & ")"
        End If
        If the_status_id <> 0 Then
            the_sqlcommand.CommandText &= " AND (a.sale_order_status_id = " & the_status_id & ")"
        End If
        If order_type_id <> 0 Then
            the_sqlcommand.CommandText &= " AND (a.sale_order_type_id = " & order_type_id & ")"
        End If

        ' This repeats the qty_available subquery as a filter. When a product has no matching
        ' location rows, the SUM is NULL, and NULL is neither > 0 nor <= 0. Such products
        ' therefore drop out under either radio button, and appear only when neither button is
        ' checked.
        If Inventory1RB.IsChecked Then
            the_sqlcommand.CommandText &= " AND ((SELECT
			sum(`pi_x6`.`quantity`)
		FROM
			`mu_v_product_to_location` `pi_x6`
		WHERE
			(
				(
					`pi_x6`.`warehouse_type_id` = 1
				)
				AND (
					`pi_x6`.`location_type_id` IN (1, 6)
				)
				AND (
					`pi_x6`.`warehouse_id` IN (1, 28, 11)
				)
				AND (
					`pi_x6`.`product_id` = `a`.`product_id`
				)
			)) > 0)"
        ElseIf Inventory0RB.IsChecked Then
            the_sqlcommand.CommandText &= " AND ((SELECT
			sum(`pi_x6`.`quantity`)
		FROM
			`mu_v_product_to_location` `pi_x6`
		WHERE
			(
				(
					`pi_x6`.`warehouse_type_id` = 1
				)
				AND (
					`pi_x6`.`location_type_id` IN (1, 6)
				)
				AND (
					`pi_x6`.`warehouse_id` IN (1, 28, 11)
				)
				AND (
					`pi_x6`.`product_id` = `a`.`product_id`
				)
			)) <=0 )"
        End If

        ' The purchase_order_id test separates sale lines that already have a purchase order from
        ' lines that do not; it is skipped when neither radio button is checked.
        If ConOCRB.IsChecked Then
            the_sqlcommand.CommandText &= " AND (a.purchase_order_id is not null)"
        ElseIf SinOCRB.IsChecked Then
            the_sqlcommand.CommandText &= " AND (a.purchase_order_id is null)"
        End If

        ' These two exclusions are always added, whatever filters the user chose.
        the_sqlcommand.CommandText &= " AND (a.supplier_id <> 54)"
        'para no estar mostrando dropshipping
        the_sqlcommand.CommandText &= " AND (a.product_id <> 30100)"

        ' ORDER BY 2 sorts by the second column of the view, so the view's column order decides
        ' the sort.
        the_sqlcommand.CommandText &= " ORDER BY 2"
        ds_orderlist = _GetDataSet(the_sqlcommand, "ds_orderlist")
        Dim total_records As Integer = ds_orderlist.Tables(0).Rows.Count

        If total_records <= 0 Then
            GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", vbCritical, "Sin resultados")
        Else
            GroupBox2.Text = "Resultado: " & total_records & " registros"

            DataGridView1.AutoGenerateColumns = False
            ' ColumnCount = 25 creates unbound columns 0 to 24. Inserting the checkbox at index 0
            ' shifts them to 1 to 25, for 26 columns in total, which is why the settings below run
            ' up to Columns(25).
            DataGridView1.ColumnCount = 25


            Dim checkboxcolumn As DataGridViewCheckBoxColumn = New DataGridViewCheckBoxColumn()
            checkboxcolumn.HeaderText = ""
            checkboxcolumn.Width = 25
            ' Every other handler finds the tick box by the name "chk", and the export finds it as
            ' cell 0. Renaming or moving this column breaks both.
            checkboxcolumn.Name = "chk"
            DataGridView1.Columns.Insert(0, checkboxcolumn)


            'Set Column Name
            DataGridView1.Columns(1).Name = "sale_order_id"
            DataGridView1.Columns(1).HeaderText = "#SO_iD"
            DataGridView1.Columns(1).DataPropertyName = "sale_order_id"
            DataGridView1.Columns(1).Width = 60
            DataGridView1.Columns(1).ReadOnly = True

            DataGridView1.Columns(2).Name = "status_name"
            DataGridView1.Columns(2).HeaderText = "EstatusMerchant"
            DataGridView1.Columns(2).DataPropertyName = "status_name"
            DataGridView1.Columns(2).ReadOnly = True
            DataGridView1.Columns(2).Width = 50

            DataGridView1.Columns(3).Name = "shipping_status"
            DataGridView1.Columns(3).HeaderText = "EstatusCanal"
            DataGridView1.Columns(3).DataPropertyName = "shipping_status"
            DataGridView1.Columns(3).ReadOnly = True
            DataGridView1.Columns(3).Width = 50

            DataGridView1.Columns(4).Name = "reference_order_number"
            DataGridView1.Columns(4).HeaderText = "OrdenCanal"
            DataGridView1.Columns(4).DataPropertyName = "reference_order_number"
            DataGridView1.Columns(4).Width = 70
            DataGridView1.Columns(4).ReadOnly = True

            DataGridView1.Columns(5).Name = "product_id"
            DataGridView1.Columns(5).HeaderText = "SKU"
            DataGridView1.Columns(5).DataPropertyName = "product_id"
            DataGridView1.Columns(5).Width = 50
            DataGridView1.Columns(5).ReadOnly = True

            DataGridView1.Columns(6).Name = "seller_sku"
            DataGridView1.Columns(6).HeaderText = "SellerSku"
            DataGridView1.Columns(6).DataPropertyName = "seller_sku"
            DataGridView1.Columns(6).Width = 70
            DataGridView1.Columns(6).ReadOnly = True

            DataGridView1.Columns(7).Name = "cost_tax_inc"
            DataGridView1.Columns(7).HeaderText = "CostoU.(c/IVA)"
            DataGridView1.Columns(7).DataPropertyName = "cost_tax_inc"
            DataGridView1.Columns(7).Width = 40
            DataGridView1.Columns(7).ReadOnly = True

            DataGridView1.Columns(8).Name = "product_name"
            DataGridView1.Columns(8).HeaderText = "Item"
            DataGridView1.Columns(8).DataPropertyName = "product_name"
            DataGridView1.Columns(8).ReadOnly = True
            DataGridView1.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns(8).Resizable = DataGridViewTriState.True

            DataGridView1.Columns(9).Name = "supplier_name"
            DataGridView1.Columns(9).HeaderText = "Proveedor"
            DataGridView1.Columns(9).DataPropertyName = "supplier_name"
            DataGridView1.Columns(9).ReadOnly = True
            DataGridView1.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns(9).Resizable = DataGridViewTriState.True

            DataGridView1.Columns(10).Name = "quantity"
            DataGridView1.Columns(10).HeaderText = "Cant"
            DataGridView1.Columns(10).DataPropertyName = "quantity"
            DataGridView1.Columns(10).Width = 30
            DataGridView1.Columns(10).ReadOnly = True

            ' Hidden columns still hold their values: Button1 and Button2 can read them by name,
            ' and Button5_Click exports every column, including hidden ones.
            DataGridView1.Columns(11).Name = "qty_available_mkz"
            DataGridView1.Columns(11).HeaderText = "Inv"
            DataGridView1.Columns(11).DataPropertyName = "qty_available_mkz"
            DataGridView1.Columns(11).Width = 30
            DataGridView1.Columns(11).ReadOnly = True
            DataGridView1.Columns(11).Visible = False

            DataGridView1.Columns(12).Name = "unit_price_tax_inc"
            DataGridView1.Columns(12).HeaderText = "PVP"
            DataGridView1.Columns(12).DataPropertyName = "unit_price_tax_inc"
            DataGridView1.Columns(12).Width = 30
            DataGridView1.Columns(12).ReadOnly = True

            DataGridView1.Columns(13).Name = "user_name"
            DataGridView1.Columns(13).HeaderText = "Usuario"
            DataGridView1.Columns(13).DataPropertyName = "user_name"
            DataGridView1.Columns(13).Width = 70
            DataGridView1.Columns(13).ReadOnly = True

            DataGridView1.Columns(14).Name = "date_add"
            DataGridView1.Columns(14).HeaderText = "FechaCreacion"
            DataGridView1.Columns(14).DataPropertyName = "date_add"
            DataGridView1.Columns(14).Width = 70
            DataGridView1.Columns(14).ReadOnly = True

            DataGridView1.Columns(15).Name = "customer_name"
            DataGridView1.Columns(15).HeaderText = "Cliente"
            DataGridView1.Columns(15).DataPropertyName = "customer_name"
            DataGridView1.Columns(15).Width = 70
            DataGridView1.Columns(15).ReadOnly = True

            DataGridView1.Columns(16).Name = "carrier_name"
            DataGridView1.Columns(16).HeaderText = "Paqueteria"
            DataGridView1.Columns(16).DataPropertyName = "carrier_name"
            DataGridView1.Columns(16).Width = 70
            DataGridView1.Columns(16).ReadOnly = True

            DataGridView1.Columns(17).Name = "purchase_order_id"
            DataGridView1.Columns(17).HeaderText = "#PO_iD"
            DataGridView1.Columns(17).DataPropertyName = "purchase_order_id"
            DataGridView1.Columns(17).Width = 70
            DataGridView1.Columns(17).ReadOnly = True

            DataGridView1.Columns(18).Name = "purchase_line_status_id"
            DataGridView1.Columns(18).HeaderText = "#PO_Estatus"
            DataGridView1.Columns(18).DataPropertyName = "purchase_line_status_id"
            DataGridView1.Columns(18).Width = 70
            DataGridView1.Columns(18).ReadOnly = True

            DataGridView1.Columns(19).Name = "sale_order_detail_id"
            DataGridView1.Columns(19).HeaderText = "Linea"
            DataGridView1.Columns(19).DataPropertyName = "sale_order_detail_id"
            DataGridView1.Columns(19).Width = 70
            DataGridView1.Columns(19).ReadOnly = True

            DataGridView1.Columns(20).Name = "warehouse_name"
            DataGridView1.Columns(20).HeaderText = "Almacen"
            DataGridView1.Columns(20).DataPropertyName = "warehouse_name"
            DataGridView1.Columns(20).Width = 70
            DataGridView1.Columns(20).ReadOnly = True

            DataGridView1.Columns(21).Name = "shipping_recipient"
            DataGridView1.Columns(21).HeaderText = "ShippingRecipient"
            DataGridView1.Columns(21).DataPropertyName = "shipping_recipient"
            DataGridView1.Columns(21).Width = 10
            DataGridView1.Columns(21).ReadOnly = True
            DataGridView1.Columns(21).Visible = False

            DataGridView1.Columns(22).Name = "customer_id"
            DataGridView1.Columns(22).HeaderText = "CustomerId"
            DataGridView1.Columns(22).DataPropertyName = "customer_id"
            DataGridView1.Columns(22).Width = 10
            DataGridView1.Columns(22).ReadOnly = True
            DataGridView1.Columns(22).Visible = False

            DataGridView1.Columns(23).Name = "shipping_recipient"
            DataGridView1.Columns(23).HeaderText = "ShippingRecipient"
            DataGridView1.Columns(23).DataPropertyName = "shipping_recipient"
            DataGridView1.Columns(23).Width = 10
            DataGridView1.Columns(23).ReadOnly = True
            DataGridView1.Columns(23).Visible = False

            DataGridView1.Columns(24).Name = "shipping_id_number"
            DataGridView1.Columns(24).HeaderText = "shipping_id_number"
            DataGridView1.Columns(24).DataPropertyName = "shipping_id_number"
            DataGridView1.Columns(24).Width = 10
            DataGridView1.Columns(24).ReadOnly = True
            DataGridView1.Columns(24).Visible = False


            DataGridView1.Columns(25).Name = "tracking_number"
            DataGridView1.Columns(25).HeaderText = "TrackingNumber"
            DataGridView1.Columns(25).DataPropertyName = "tracking_number"
            DataGridView1.Columns(25).Width = 70
            DataGridView1.Columns(25).ReadOnly = True


            ' The data source is assigned last, after every column has its DataPropertyName, so
            ' rows bind into the columns defined above.
            DataGridView1.DataSource = ds_orderlist.Tables(0)

            MDIParent1.MDIMessage_lbl.Text = "..."
        End If


    End Sub
    ''' <summary>
    ''' Ticks every row currently in the grid. It needs the "chk" column, which exists only after a
    ''' search that returned rows.
    ''' </summary>
    Private Sub LinkSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        Dim limite_for = DataGridView1.Rows.Count - 1

        For i = 0 To limite_for
            DataGridView1.Rows(i).Cells("chk").Value = True
        Next
    End Sub

    Private Sub LinkUnselectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        Dim limite_for = DataGridView1.Rows.Count - 1

        For i = 0 To limite_for
            DataGridView1.Rows(i).Cells("chk").Value = False
        Next
    End Sub

    ''' <summary>
    ''' Uses two passes over the ticked rows. The first pass checks quantity and cost and adds up
    ''' the total before anything is saved. The second pass creates the header with that total, adds
    ''' one purchase line for each ticked row, and links each sale line to the new purchase order.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        'builds PO for every supplier

        Dim the_supplier_id As Integer = CBSupplier_id.SelectedValue
        Dim today_date As Date
        Dim today_date_time As String
        Dim order_status_id As Integer
        Dim purchase_order_id As Integer
        Dim product_id As Integer
        Dim quantity As Integer
        Dim price_tax_inc As Decimal
        Dim price_tax_excl As Decimal
        Dim sale_order_detail_id As Integer
        Dim order_type_id As Integer
        Dim reference_order_number As String
        Dim sup_reference As String
        Dim total_tax_incl As Decimal = 0
        Dim total_tax_excl As Decimal = 0


        If the_supplier_id = 0 Then
            MsgBox("Debe seleccionar un proveedor para realizar la orden de compra", vbInformation, "Alerta")
            Exit Sub
        Else

            Dim checked_rows As Integer = 0
            For i = 0 To DataGridView1.Rows.Count - 1
                ' A checkbox cell the user never touched has no value, and the late-bound
                ' comparison with True treats it as unchecked.
                If DataGridView1.Rows(i).Cells("chk").Value = True Then
                    quantity = DataGridView1.Rows(i).Cells("quantity").Value
                    price_tax_inc = DataGridView1.Rows(i).Cells("cost_tax_inc").Value
                    If quantity <= 0 Then
                        MsgBox("La ""cantidad"" de producto no puede ser menor a cero, verifiquelo por favor", vbCritical)
                        DataGridView1.Rows(i).Selected = True
                        Exit Sub
                    ElseIf price_tax_inc <= 0 Then
                        MsgBox("El ""costo unitario"" de producto no puede ir vacio o ser menor a cero, verifiquelo por favor", vbCritical)
                        DataGridView1.Rows(i).Selected = True
                        Exit Sub
                    End If
                    checked_rows += 1
                    total_tax_incl += (DataGridView1.Rows(i).Cells("cost_tax_inc").Value * DataGridView1.Rows(i).Cells("quantity").Value)
                End If
            Next

            If checked_rows = 0 Then
                MsgBox("Debe seleccionar al menos una linea para realizar la orden de compra", vbInformation, "Alerta")
                Exit Sub
            End If

            total_tax_excl = total_tax_incl / 1.16

            ' The date passed to the header is one day after now, formatted as "yyyy-MM-dd
            ' HH:mm:ss".
            today_date = Date.Now.AddDays(1)
            today_date_time = String.Format("{0:yyyy-MM-dd HH:mm:ss}", today_date)

            order_type_id = 1 '1 STANDARD PURCHASE
            order_status_id = 3

            ' The header is created before any line, because every line call needs the
            ' purchase_order_id it returns.
            purchase_order_id = _addPurchaseOderHeader(order_type_id, total_tax_incl, total_tax_excl, the_supplier_id, "", "", order_status_id, "", today_date_time, "")
            For i = 0 To DataGridView1.Rows.Count - 1
                If DataGridView1.Rows(i).Cells("chk").Value = True Then
                    product_id = DataGridView1.Rows(i).Cells("product_id").Value
                    sup_reference = ""
                    quantity = DataGridView1.Rows(i).Cells("quantity").Value
                    price_tax_inc = DataGridView1.Rows(i).Cells("cost_tax_inc").Value
                    ' Each line's price without tax uses the same division by 1.16 as the header
                    ' total, so 58.00 becomes 50.00.
                    price_tax_excl = price_tax_inc / 1.16
                    sale_order_detail_id = DataGridView1.Rows(i).Cells("sale_order_detail_id").Value
                    order_type_id = 0
                    reference_order_number = DataGridView1.Rows(i).Cells("reference_order_number").Value
                    If Len(quantity) <= 0 Or IsNothing(quantity) Then
                        MsgBox("La ""cantidad"" de producto no puede ir vacio, verifiquelo por favor", vbCritical)
                        DataGridView1.Rows(i).Selected = True
                        Exit Sub
                    ElseIf quantity <= 0 Then
                        MsgBox("La ""cantidad"" de producto no puede ser menor a cero, verifiquelo por favor", vbCritical)
                        DataGridView1.Rows(i).Selected = True
                        Exit Sub
                    ElseIf price_tax_inc <= 0 Or IsNothing(price_tax_inc) Then
                        MsgBox("El ""costo unitario"" de producto no puede ir vacio o ser menor a cero, verifiquelo por favor", vbCritical)
                        DataGridView1.Rows(i).Selected = True
                        Exit Sub
                    End If

                    If order_type_id <> 0 Then
                        _updPurchaseOrderRow(quantity, price_tax_inc, price_tax_excl, order_status_id, purchase_order_id, product_id, order_type_id, "0", reference_order_number)
                    Else
                        _addPurchaseOrderRow(quantity, price_tax_inc, price_tax_excl, order_status_id, purchase_order_id, product_id, 0, reference_order_number, sup_reference, "0", 1)
                    End If

                    'update lineas en venta
                    _updSaleRowtoPurchase(purchase_order_id, sale_order_detail_id, False)
                End If
            Next
            MsgBox("Se creo OC: " & purchase_order_id)

            ' Fills the id and source label on PurchaseOrderForm before Show, so the form opens on
            ' the order just created.
            PurchaseOrderForm.PurchaseOrderIdTXT.Text = purchase_order_id
            PurchaseOrderForm.SourceLBL.Text = 0
            PurchaseOrderForm.Show()
        End If

    End Sub

    ''' <summary>
    ''' Colors the promise_date cell by the text in the same row's timing cell: "Vencida" gives red,
    ''' "Por Vencer" gives yellow, and anything else gives white. It does nothing when the grid has
    ''' no "timing" column or the value is DBNull. It runs for every cell that is formatted, so it
    ''' must stay cheap.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting
        ' Only process rows and not header rows.
        If e.RowIndex >= 0 Then

            If DataGridView1.Columns("timing") Is Nothing Then
                Exit Sub
            Else

                If IsDBNull(DataGridView1.Rows(e.RowIndex).Cells("timing").Value) Then
                    Exit Sub
                Else
                    Select Case CStr(DataGridView1.Rows(e.RowIndex).Cells("timing").Value)
                        Case "Vencida"
                            DataGridView1.Rows(e.RowIndex).Cells("promise_date").Style.BackColor = Color.Red
                        Case "Por Vencer"
                            DataGridView1.Rows(e.RowIndex).Cells("promise_date").Style.BackColor = Color.Yellow
                        Case Else
                            DataGridView1.Rows(e.RowIndex).Cells("promise_date").Style.BackColor = Color.White
                    End Select
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Applies the action chosen in ActionMerchantCB to every ticked row, but only after a yes/no
    ''' confirmation. The "Dropshipping" action also needs a warehouse and ends without searching
    ''' again. The other actions fall through to the loop below and then refresh the grid.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim answ As Integer = Telerik.WinControls.RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo en MERCHANT, desea continuar?", "Aviso", MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question)
        If answ = DialogResult.No Then
            Exit Sub
        End If
        Dim id_sale_order_detail As Integer
        Dim id_sale_order As Integer
        Dim id_product As Integer
        Dim qty As Integer

        Dim admin_text = ActionMerchantCB.SelectedItem.Text
        If admin_text = "Dropshipping" Then

            ' ShowDialog blocks until the dialog closes, so warehouse_id is read only after the
            ' user has finished with it.
            DropshippingWarehouseList.ShowDialog()
            If warehouse_id = 0 Then
                MsgBox("No se selecciono ningun almacen", MsgBoxStyle.Critical, "Error")
            Else

                For i As Integer = 0 To DataGridView1.Rows.Count - 1
                    If DataGridView1.Rows(i).Cells("chk").Value = True Then
                        id_sale_order = DataGridView1.Rows(i).Cells("sale_order_id").Value
                        id_sale_order_detail = DataGridView1.Rows(i).Cells("sale_order_detail_id").Value
                        id_product = DataGridView1.Rows(i).Cells("product_id").Value
                        qty = DataGridView1.Rows(i).Cells("quantity").Value
                        _updSaleOrderStatus(id_sale_order, id_sale_order_detail, 8) ' ready to ship
                        ' This call takes the sale order id, not the line id. If one order has
                        ' several ticked lines, it runs once for each of those lines with the same
                        ' arguments.
                        _updSaleOrderDropshipping(id_sale_order, warehouse_id)
                    End If
                Next

                MsgBox("Accion Terminada")
            End If
            Exit Sub
        End If

        ' Only "Cancelar" changes data here: it sets each ticked line to status 5. The search then
        ' runs again so the grid shows the new statuses, which may drop those lines out of the
        ' status-1 filter.
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(i).Cells("chk").Value = True Then
                id_sale_order = DataGridView1.Rows(i).Cells("sale_order_id").Value
                id_sale_order_detail = DataGridView1.Rows(i).Cells("sale_order_detail_id").Value
                id_product = DataGridView1.Rows(i).Cells("product_id").Value
                qty = DataGridView1.Rows(i).Cells("quantity").Value

                If admin_text = "Asignar" Then
                ElseIf admin_text = "Cancelar" Then
                    _updSaleOrderStatus(id_sale_order, id_sale_order_detail, 5) ' canceled

                End If

            End If
        Next

        MsgBox("Accion Terminada")
        _SearchPurchaseDeliveryOrderList()


    End Sub

    ''' <summary>
    ''' Writes the ticked rows to a semicolon-separated text file named with the current time to the
    ''' minute. CreateText replaces an existing file of the same name, so two exports in the same
    ''' minute leave only the later one. Afterwards the folder is opened with the shell.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim today_date As Date = Date.Now

        'Declare path
        Dim folderPath = "C:\MerchantExportCOL"
        'check the folder if exists or not 
        If Not System.IO.Directory.Exists(folderPath) Then
            System.IO.Directory.CreateDirectory(folderPath)
        End If

        'DECLARE FILE WRITER FOR TXT
        Dim file_writer As IO.StreamWriter = IO.File.CreateText(folderPath & "\picking_" & today_date.ToString("yyyyMMddHHmm") & ".txt")
        'WRITE HEADERS COLUMN LINE TO TXT
        Dim delimiter = ";" 'Debe ser la misma que en el layout
        Dim total_cols = DataGridView1.Columns.Count - 1
        Dim header_string As String = ""

        Dim includeColumnHeaders As Boolean = True

        If includeColumnHeaders Then
            For columnIndex = 0 To total_cols
                ' The delimiter is removed from each header name and from each value, so no field
                ' can split a line. For example, "a;b" is written as "ab". A separator goes after
                ' every column except the last.
                header_string += Replace(DataGridView1.Columns(columnIndex).Name, delimiter, "") & IIf(columnIndex < total_cols, delimiter, "")
            Next
            file_writer.WriteLine(header_string)
        End If

        'ADD ALL DATA ROWS IN TXT
        For i = 0 To DataGridView1.Rows.Count - 1
            ' Cell 0 is the "chk" column inserted by the search, so only ticked rows are exported.
            If DataGridView1.Rows(i).Cells(0).Value = True Then
                header_string = ""
                For columnIndex = 0 To total_cols
                    ' Empty cells, whether DBNull or Nothing, are written as "NA", so every line
                    ' has the same number of fields as the header.
                    If IsDBNull(DataGridView1.Rows(i).Cells(columnIndex).Value) Or IsNothing(DataGridView1.Rows(i).Cells(columnIndex).Value) Then
                        header_string += Replace("NA", delimiter, "") & IIf(columnIndex < total_cols, delimiter, "")
                    Else
                        header_string += Replace(DataGridView1.Rows(i).Cells(columnIndex).Value.ToString(), delimiter, "") & IIf(columnIndex < total_cols, delimiter, "")
                    End If
                Next
                file_writer.WriteLine(header_string)
            End If
        Next
        'CLOSE AND DISPOSE FILE WRITER
        file_writer.Close()
        MsgBox("Se exporto correctamente")
        System.Diagnostics.Process.Start(folderPath)

    End Sub

    Private Sub GroupBox3_Enter(sender As Object, e As EventArgs) Handles GroupBox3.Enter
    End Sub
End Class
