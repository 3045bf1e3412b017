' Searches sale order lines together with their statement balances, then lets the user view,
' export or bulk-refresh them. On load, every filter list is filled from MySQL through
' _GetDataSet, each with a placeholder row meaning "no filter". The search button turns the chosen
' filters into one SQL command and binds the result to a grid with a checkbox column and 40 fixed
' columns. It also sums the tax-inclusive totals. Rows ticked in the "chk" column feed both the
' semicolon-separated export and the bulk action, which calls a per-customer module to refresh
' each order's status. Double-clicking the order id opens SaleOrderDetailForm preloaded with that
' row.
Imports System.IO
Imports MySqlConnector
Imports System.Data.SqlClient

Public Class BitacoraVentasBalance

    Private Sub BitacoraVentasBalance_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim query As New MySqlCommand
        ' ORDER BY 2 sorts by the name column, so the placeholder row is sorted together with the
        ' supplier names rather than pinned in front. SelectedIndex = 0 then picks whichever row
        ' sorts first.
        query.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        Dim ds_supplier_list As DataSet = _GetDataSet(query, "ds_supplier_list")
        With SupplierIdLB
            .DataSource = ds_supplier_list.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0
        End With

        ' query5 is reused for the next four lookups by changing only CommandText. No parameters
        ' are ever added to it, so nothing carries over between them.
        Dim query5 As New MySqlCommand
        ' Only customers with order type 1 or 3 and an order added within the last month are
        ' listed, one row per customer. Others cannot be picked, although the search itself
        ' is not limited this way.
        query5.CommandText = "SELECT 0 AS 'customer_id', '--Todos--' AS 'customer_name' UNION SELECT customer_id,customer_name FROM v_getSaleOrderHeaderList WHERE 1=1 AND (sale_order_type_id in (1,3)) AND (date_add>=CURDATE() + INTERVAL '-1' MONTH) GROUP BY customer_id,customer_name ORDER BY 2;"
        ' The DataSet name says channel, but it holds the customer rows that CustomerIdLB binds
        ' to.
        Dim ds_channel_list As DataSet = _GetDataSet(query5, "ds_channel_list")
        With CustomerIdLB
            .DataSource = ds_channel_list.Tables(0)
            .DisplayMember = "customer_name"
            .ValueMember = "customer_id"
        End With

        ' Status 0 is the placeholder. A selection of only that row leaves the search unfiltered
        ' by status.
        query5.CommandText = "SELECT 0 AS 'sale_order_status_id', '--Todos--' AS 'status_name' UNION SELECT sale_order_status_id,status_name FROM sale_order_status ORDER BY 2;"
        Dim ds_status_list As DataSet = _GetDataSet(query5, "ds_status_list")
        With StatusIdLB
            .DataSource = ds_status_list.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "sale_order_status_id"
            .SelectedIndex = 0
        End With

        query5.CommandText = "SELECT '--Todos--' AS 'status_name' UNION SELECT status_name FROM sale_mkp_status ORDER BY 1;"
        Dim ds_status_list2 As DataSet = _GetDataSet(query5, "ds_status_list")
        With ChannelStatusLB
            .DataSource = ds_status_list2.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "status_name"
            .SelectedIndex = 0
        End With

        ' The placeholder value 0 is what the search compares against to leave out the order type
        ' condition.
        query5.CommandText = "SELECT 0 AS 'sale_order_type_id', '--Todos--' AS 'order_sale_name' UNION SELECT sale_order_type_id,order_sale_name FROM sale_order_type ORDER BY 2;"
        Dim ds_sale_order_type_list As DataSet = _GetDataSet(query5, "ds_sale_order_type_list")
        With OrderTypeCB
            .DataSource = ds_sale_order_type_list.Tables(0)
            .DisplayMember = "order_sale_name"
            .ValueMember = "sale_order_type_id"
            .SelectedIndex = 0
        End With

        ' No placeholder row is added here, so index 0 is the first active action by action_order.
        ' The bulk action handler only acts when the selected value is "ActualizarInfoML".
        query5.CommandText = "select action_name from merchant_action where action_active = 1 and action_form = 'BitacoraVentasBalance' order by action_order;"
        Dim ds_form_action_list As DataSet = _GetDataSet(query5, "ds_form_action_list")
        With ActionMerchantCB
            .DataSource = ds_form_action_list.Tables(0)
            .DisplayMember = "action_name"
            .ValueMember = "action_name"
            .SelectedIndex = 0
        End With


        ' AddDays(0) leaves the current moment unchanged. With the date filter ticked, these
        ' defaults match rows from the start of today up to the end of tomorrow, because the
        ' search adds one day to the end date and uses it as an exclusive bound.
        DateTimePicker1.Value = Date.Now.AddDays(0)
        DateTimePicker2.Value = Date.Now.AddDays(1)
    End Sub

    ''' <summary>
    ''' The search is its own method, so the grid is rebuilt the same way every time it runs.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        _SearchWarehouseDeliveryOrderList()
    End Sub

    ''' <summary>
    ''' Builds the SQL in a fixed order: base select, then free text, then list filters, then the
    ''' date window, then the fixed product exclusion and the sort. It runs the query, lays out the
    ''' grid and totals it. The grid is cleared before the date check, so a rejected date range
    ''' leaves an empty grid and runs no query.
    ''' </summary>
    Sub _SearchWarehouseDeliveryOrderList()
        ' Convert.ToDateTime parses the picker text with the current culture, and the yyyy-MM-dd
        ' format gives fixed-width, zero-padded strings. That is why the later plain string
        ' comparison orders them like dates: "...-09" sorts before "...-10".
        Dim TmpDate1 As Date = Convert.ToDateTime(DateTimePicker1.Text)
        Dim final_start_date As String
        final_start_date = String.Format("{0:yyyy-MM-dd}", TmpDate1)

        Dim TmpDate2 As Date = Convert.ToDateTime(DateTimePicker2.Text)
        Dim final_end_date As String
        final_end_date = String.Format("{0:yyyy-MM-dd}", TmpDate2)

        ' Aggregate appends each selected customer_id and a comma. Selecting ids 5 and 12 gives
        ' "5,12,", and the Substring trims it to "5,12". No selection yields "", which skips the
        ' filter. A lone placeholder yields "0", which also skips it. Placeholder plus 5 yields
        ' "0,5", which does filter.
        Dim SelectedChannel As String = CustomerIdLB.SelectedItems.Aggregate("", Function(current, SelectItems) current + (SelectItems("customer_id") & ","))
        If SelectedChannel.Length > 0 Then
            SelectedChannel = SelectedChannel.Substring(0, SelectedChannel.Length - 1)
        End If

        ' Same comma-joined pattern as the customers: a lone placeholder gives "0" and applies no
        ' supplier filter.
        Dim SelectedSupplier As String = SupplierIdLB.SelectedItems.Aggregate("", Function(current, SelectItems) current + (SelectItems("supplier_id") & ","))
        If SelectedSupplier.Length > 0 Then
            SelectedSupplier = SelectedSupplier.Substring(0, SelectedSupplier.Length - 1)
        End If

        ' Same pattern for order statuses, keyed on sale_order_status_id.
        Dim SelectedStatus As String = StatusIdLB.SelectedItems.Aggregate("", Function(current, SelectItems) current + (SelectItems("sale_order_status_id") & ","))
        If SelectedStatus.Length > 0 Then
            SelectedStatus = SelectedStatus.Substring(0, SelectedStatus.Length - 1)
        End If

        Dim SelectedChannelStatus As String = ChannelStatusLB.SelectedItems.Aggregate("", Function(current, SelectItems) current + (SelectItems("status_name") & "','"))
        If SelectedChannelStatus.Length > 0 Then
            SelectedChannelStatus = SelectedChannelStatus.Substring(0, SelectedChannelStatus.Length - 2)
        End If

        ' An item must be selected, because SelectedValue is turned into text before parsing. The
        ' Load handler selects index 0, whose value 0 means any order type.
        Dim order_type_id As Integer = CInt(OrderTypeCB.SelectedValue.ToString())

        Dim filter_text As String = SearchTxt.Text

        ' The old columns and binding are removed first, so the layout below always starts from an
        ' empty grid.
        Dim query As New MySqlConnector.MySqlCommand
        Me.DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing
        ' The status label on the MDI parent is set back to "..." on every exit path that follows:
        ' a reversed date range, some results, or no results.
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        ' The LEFT JOIN keeps lines with no statement row; their balance, charges and other
        ' statement fields come back NULL. The two CASE subqueries take the newest return row by
        ' date_created only when mediation_status is non-empty. A NULL mediation_status makes the
        ' test unknown and falls to 'NA' or '0'. WHERE 1=1 lets every later filter be appended as
        ' " AND (...)".
        query.CommandText = "SELECT a.*,b.balance,b.charges,b.comission as comission_1,b.shipping_charge,b.others,      
                            CASE WHEN (a.mediation_status<>'') THEN	
	                            (SELECT r.return_status_name FROM mu_v_returninfo AS r WHERE r.sale_order_id = a.sale_order_id ORDER BY r.date_created DESC LIMIT 1)
                            ELSE
	                            'NA'
                            END AS 'return_status_name',
                            CASE WHEN (a.mediation_status<>'') THEN	
	                            (SELECT r.id_return FROM mu_v_returninfo AS r WHERE r.sale_order_id = a.sale_order_id ORDER BY r.date_created DESC LIMIT 1)
                            ELSE
	                            '0'
                            END AS 'id_return',
                            (SELECT c.comments FROM sale_order_comments AS c WHERE c.sale_order_id = a.sale_order_id ORDER BY c.date_created DESC LIMIT 1) as last_comment
                            FROM mu_v_bitacoraventas_light AS a 
                            LEFT JOIN sale_order_statement AS b ON b.sale_order_id = a.sale_order_id  WHERE 1=1"

        ' Text of 3 characters or fewer, such as "123", is ignored, while "1234" is applied. Each
        ' comma-separated part becomes its own parameter, and the parts are not trimmed.
        If Len(filter_text) > 3 Then
            Dim filter_params As New List(Of String)
            For Each filter_part As String In filter_text.Split(","c)
                ' The name is taken from Count before Add, so parameters are numbered @filter0,
                ' @filter1 and so on without gaps or repeats.
                Dim param_name As String = "@filter" & filter_params.Count
                query.Parameters.AddWithValue(param_name, filter_part)
                filter_params.Add(param_name)
            Next
            Dim filter_list As String = String.Join(",", filter_params)
            ' The whole text, commas included, is the LIKE pattern, while the split parts feed the
            ' three IN lists. For "100,200" this gives IN (@filter0,@filter1) and LIKE
            ' '%100,200%'.
            query.Parameters.AddWithValue("@filter_text", filter_text)
            query.CommandText = query.CommandText + " AND (a.sale_order_id in (" + filter_list + ") OR a.purchase_order_id in (" + filter_list + ") OR a.reference_order_number in (" + filter_list + ") OR a.seller_sku like CONCAT('%', @filter_text, '%') OR a.product_name like CONCAT('%', @filter_text, '%') OR a.tracking_number like CONCAT('%', @filter_text, '%'))"
        End If

        ' When the date filter is off, both strings become "0", and the date step further down
        ' then applies a default window of two months.
        If chb_FilterByDate.Checked = True Then
            ' Equal dates pass this check. A start after the end resets both pickers to today,
            ' warns, and stops without querying.
            If final_start_date > final_end_date Then
                DateTimePicker1.Value = Today
                DateTimePicker2.Value = Today
                MsgBox("La fecha final debe ser posterior a la inicial.")
                MDIParent1.MDIMessage_lbl.Text = "..."
                Return
            End If
        Else
            ' "0" is a marker value that the date step tests for; it is never sent to the
            ' database.
            final_start_date = "0"
            final_end_date = "0"
        End If


        ' The ids come from the list's ValueMember column and are written into the IN list as
        ' text.
        If Len(SelectedChannel) > 0 And SelectedChannel <> "0" Then
            query.CommandText = query.CommandText + " AND (a.customer_id in (" + SelectedChannel + "))"
        End If

        ' Supplier ids go in the same way, and a lone "0" leaves suppliers unfiltered.
        If Len(SelectedSupplier) > 0 And SelectedSupplier <> "0" Then
            query.CommandText = query.CommandText + " AND (a.supplier_id in (" + SelectedSupplier + "))"
        End If

        ' Order status ids go in the same way, and a lone "0" leaves statuses unfiltered.
        If Len(SelectedStatus) > 0 And SelectedStatus <> "0" Then
            query.CommandText = query.CommandText + " AND (a.sale_order_status_id in (" + SelectedStatus + "))"
        End If

        ' The combo's integer value is appended directly; 0 means no type condition.
        If order_type_id <> 0 Then
            query.CommandText = query.CommandText + " AND (a.sale_order_type_id = " + CStr(order_type_id) + ")"
        End If

        If Len(SelectedChannelStatus) > 0 And SelectedChannelStatus <> "0" Then
            If SelectedChannelStatus <> "--Todos--'" Then
                Dim status_params As New List(Of String)
                ' Each selected item is cast to RadListDataItem, so ChannelStatusLB has to be a
                ' Telerik list control. Values go in as @mkp_status0, @mkp_status1 and so on.
                For Each status_item As Telerik.WinControls.UI.RadListDataItem In ChannelStatusLB.SelectedItems
                    Dim param_name As String = "@mkp_status" & status_params.Count
                    query.Parameters.AddWithValue(param_name, status_item("status_name"))
                    status_params.Add(param_name)
                Next
                query.CommandText = query.CommandText + " AND (a.ml_shipping_status in (" + String.Join(",", status_params) + "))"
            End If
        End If

        ' Both dates set means the checkbox was ticked and the range was valid. Otherwise only
        ' rows added since two months before today are returned.
        If final_start_date <> "0" And final_end_date <> "0" Then
            ' For a single day, LIKE '%yyyy-MM-dd%' matches that date's text inside the stored
            ' date and time.
            If final_start_date = final_end_date Then
                query.CommandText = query.CommandText + " AND (a.date_add like '%" + final_start_date + "%')"
            Else
                ' This is a half-open range: a start of day 1 and an end of day 3 give date_add >=
                ' day 1 and date_add < day 4. The whole end day is therefore included.
                query.CommandText = query.CommandText + " AND (a.date_add >= '" + final_start_date + "' AND a.date_add < DATE_ADD('" + final_end_date + "', INTERVAL 1 DAY))"
            End If
        Else
            query.CommandText = query.CommandText + " AND (a.date_add >= (DATE_SUB(CURDATE(), INTERVAL 2 MONTH)))"
        End If


        ' Rows with this product id are dropped whatever filters are chosen.
        query.CommandText = query.CommandText + " AND (a.product_id <> 30100)"
        ' The sort uses the second result column, which comes from a.*, so it follows the view's
        ' column order.
        query.CommandText = query.CommandText + " ORDER BY 2"

        ' A count of zero leads to the "no results" branch below, leaving the grid empty.
        Dim ds_orderlist As DataSet = _GetDataSet(query, "ds_orderlist")
        Dim ds_count As Integer = ds_orderlist.Tables(0).Rows.Count

        If ds_count > 0 Then
            Me.GroupBox2.Text = "Resultado: " & ds_count & " registros"

            ' With AutoGenerateColumns off, only the columns defined here appear. ColumnCount = 40
            ' creates blank columns 0 to 39. Inserting the checkbox at 0 shifts them to 1 to 40,
            ' which is why the setup below runs from 1 to 40.
            Me.DataGridView1.AutoGenerateColumns = False
            Me.DataGridView1.ColumnCount = 40

            ' The selection column has no DataPropertyName, so its ticks live only in the grid.
            ' They are lost when the next search clears the columns.
            Dim column_select As New DataGridViewCheckBoxColumn
            column_select.HeaderText = ""
            column_select.Width = 25
            column_select.Name = "chk"
            ' The select-all links, the export and the bulk action all find this column by the
            ' name "chk" or by index 0.
            Me.DataGridView1.Columns.Insert(0, column_select)

            ' Every column binds to a result field through DataPropertyName. Its Name is what the
            ' export header, the formatting handler, the double-click handler and the bulk action
            ' look up.
            DataGridView1.Columns(1).Name = "count_items"
            DataGridView1.Columns(1).HeaderText = "#Items"
            DataGridView1.Columns(1).DataPropertyName = "count_items"
            DataGridView1.Columns(1).Width = 10
            DataGridView1.Columns(1).ReadOnly = True
            DataGridView1.Columns(1).Visible = True

            DataGridView1.Columns(2).Name = "sale_order_id"
            DataGridView1.Columns(2).HeaderText = "#SO_iD"
            DataGridView1.Columns(2).DataPropertyName = "sale_order_id"
            DataGridView1.Columns(2).Width = 60
            DataGridView1.Columns(2).ReadOnly = True

            DataGridView1.Columns(3).Name = "status_name"
            DataGridView1.Columns(3).HeaderText = "EstatusMerchant"
            DataGridView1.Columns(3).DataPropertyName = "status_name"
            DataGridView1.Columns(3).ReadOnly = True
            DataGridView1.Columns(3).Width = 50

            ' This is the field the channel status filter compares against.
            DataGridView1.Columns(4).Name = "ml_shipping_status"
            DataGridView1.Columns(4).HeaderText = "EstatusCanal"
            DataGridView1.Columns(4).DataPropertyName = "ml_shipping_status"
            DataGridView1.Columns(4).ReadOnly = True
            DataGridView1.Columns(4).Width = 50

            DataGridView1.Columns(5).Name = "reference_order_number"
            DataGridView1.Columns(5).HeaderText = "OrdenCanal"
            DataGridView1.Columns(5).DataPropertyName = "reference_order_number"
            DataGridView1.Columns(5).Width = 70
            DataGridView1.Columns(5).ReadOnly = True

            DataGridView1.Columns(6).Name = "product_id"
            DataGridView1.Columns(6).HeaderText = "SKU"
            DataGridView1.Columns(6).DataPropertyName = "product_id"
            DataGridView1.Columns(6).Width = 50
            DataGridView1.Columns(6).ReadOnly = True

            DataGridView1.Columns(7).Name = "seller_sku"
            DataGridView1.Columns(7).HeaderText = "SellerSku"
            DataGridView1.Columns(7).DataPropertyName = "seller_sku"
            DataGridView1.Columns(7).Width = 70
            DataGridView1.Columns(7).ReadOnly = True

            DataGridView1.Columns(8).Name = "product_name"
            DataGridView1.Columns(8).HeaderText = "Item"
            DataGridView1.Columns(8).DataPropertyName = "product_name"
            DataGridView1.Columns(8).ReadOnly = True
            Me.DataGridView1.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            Me.DataGridView1.Columns(8).Resizable = DataGridViewTriState.True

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

            DataGridView1.Columns(11).Name = "purchase_order_id"
            DataGridView1.Columns(11).HeaderText = "#PO_iD"
            DataGridView1.Columns(11).DataPropertyName = "purchase_order_id"
            DataGridView1.Columns(11).Width = 70
            DataGridView1.Columns(11).ReadOnly = True

            DataGridView1.Columns(12).Name = "purchase_line_status_id"
            DataGridView1.Columns(12).HeaderText = "#PO_Estatus"
            DataGridView1.Columns(12).DataPropertyName = "purchase_line_status_id"
            DataGridView1.Columns(12).Width = 70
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

            DataGridView1.Columns(17).Name = "tracking_number"
            DataGridView1.Columns(17).HeaderText = "TrackingNumber"
            DataGridView1.Columns(17).DataPropertyName = "tracking_number"
            DataGridView1.Columns(17).Width = 70
            DataGridView1.Columns(17).ReadOnly = True

            DataGridView1.Columns(18).Name = "sale_order_detail_id"
            DataGridView1.Columns(18).HeaderText = "Linea"
            DataGridView1.Columns(18).DataPropertyName = "sale_order_detail_id"
            DataGridView1.Columns(18).Width = 70
            DataGridView1.Columns(18).ReadOnly = True

            DataGridView1.Columns(19).Name = "warehouse_name"
            DataGridView1.Columns(19).HeaderText = "Almacen"
            DataGridView1.Columns(19).DataPropertyName = "warehouse_name"
            DataGridView1.Columns(19).Width = 70
            DataGridView1.Columns(19).ReadOnly = True

            ' Hidden columns still carry their values. The double-click handler and the bulk
            ' action read customer_id, is_kit and the others from them, while the export skips
            ' them because it writes visible columns only.
            DataGridView1.Columns(20).Name = "customer_id"
            DataGridView1.Columns(20).HeaderText = "CustomerId"
            DataGridView1.Columns(20).DataPropertyName = "customer_id"
            DataGridView1.Columns(20).Width = 10
            DataGridView1.Columns(20).ReadOnly = True
            DataGridView1.Columns(20).Visible = False

            DataGridView1.Columns(21).Name = "shipping_recipient"
            DataGridView1.Columns(21).HeaderText = "ShippingRecipient"
            DataGridView1.Columns(21).DataPropertyName = "shipping_recipient"
            DataGridView1.Columns(21).Width = 10
            DataGridView1.Columns(21).ReadOnly = True
            DataGridView1.Columns(21).Visible = False

            ' shipping_id_number is passed as the second argument to one of the per-customer
            ' modules in the bulk action.
            DataGridView1.Columns(22).Name = "shipping_id_number"
            DataGridView1.Columns(22).HeaderText = "CartNo."
            DataGridView1.Columns(22).DataPropertyName = "shipping_id_number"
            DataGridView1.Columns(22).Width = 10
            DataGridView1.Columns(22).ReadOnly = True
            DataGridView1.Columns(22).Visible = True

            DataGridView1.Columns(23).Name = "codebar"
            DataGridView1.Columns(23).HeaderText = "Barcode"
            DataGridView1.Columns(23).DataPropertyName = "codebar"
            DataGridView1.Columns(23).Width = 10
            DataGridView1.Columns(23).ReadOnly = True
            DataGridView1.Columns(23).Visible = False

            DataGridView1.Columns(24).Name = "product_avg_cost"
            DataGridView1.Columns(24).HeaderText = "CostoProm"
            DataGridView1.Columns(24).DataPropertyName = "product_avg_cost"
            DataGridView1.Columns(24).Width = 10
            DataGridView1.Columns(24).ReadOnly = True
            DataGridView1.Columns(24).Visible = True

            DataGridView1.Columns(25).Name = "unit_cost_tax_exc_last_rec"
            DataGridView1.Columns(25).HeaderText = "CostoUltEntrada"
            DataGridView1.Columns(25).DataPropertyName = "unit_cost_tax_exc_last_rec"
            DataGridView1.Columns(25).Width = 10
            DataGridView1.Columns(25).ReadOnly = True
            DataGridView1.Columns(25).Visible = True

            DataGridView1.Columns(26).Name = "purchase_unit_cost_tax_exc"
            DataGridView1.Columns(26).HeaderText = "CostoPO"
            DataGridView1.Columns(26).DataPropertyName = "purchase_unit_cost_tax_exc"
            DataGridView1.Columns(26).Width = 10
            DataGridView1.Columns(26).ReadOnly = True
            DataGridView1.Columns(26).Visible = True

            DataGridView1.Columns(27).Name = "purchase_unit_cost_discount"
            DataGridView1.Columns(27).HeaderText = "DescuentoPO"
            DataGridView1.Columns(27).DataPropertyName = "purchase_unit_cost_discount"
            DataGridView1.Columns(27).Width = 10
            DataGridView1.Columns(27).ReadOnly = True
            DataGridView1.Columns(27).Visible = True

            DataGridView1.Columns(28).Name = "is_kit"
            DataGridView1.Columns(28).HeaderText = "is_kit"
            DataGridView1.Columns(28).DataPropertyName = "is_kit"
            DataGridView1.Columns(28).Width = 10
            DataGridView1.Columns(28).ReadOnly = True
            DataGridView1.Columns(28).Visible = False

            DataGridView1.Columns(29).Name = "sale_order_status_id"
            DataGridView1.Columns(29).HeaderText = "sale_order_status_id"
            DataGridView1.Columns(29).DataPropertyName = "sale_order_status_id"
            DataGridView1.Columns(29).Width = 10
            DataGridView1.Columns(29).ReadOnly = True
            DataGridView1.Columns(29).Visible = False

            DataGridView1.Columns(30).Name = "supplier_id"
            DataGridView1.Columns(30).HeaderText = "supplier_id"
            DataGridView1.Columns(30).DataPropertyName = "supplier_id"
            DataGridView1.Columns(30).Width = 10
            DataGridView1.Columns(30).ReadOnly = True
            DataGridView1.Columns(30).Visible = False

            DataGridView1.Columns(31).Name = "sale_order_type_name"
            DataGridView1.Columns(31).HeaderText = "TipoVenta"
            DataGridView1.Columns(31).DataPropertyName = "sale_order_type_name"
            DataGridView1.Columns(31).Width = 10
            DataGridView1.Columns(31).ReadOnly = True
            DataGridView1.Columns(31).Visible = False

            DataGridView1.Columns(32).Name = "unit_price_tax_inc"
            DataGridView1.Columns(32).HeaderText = "PVPUnitario"
            DataGridView1.Columns(32).DataPropertyName = "unit_price_tax_inc"
            DataGridView1.Columns(32).Width = 10
            DataGridView1.Columns(32).ReadOnly = True
            DataGridView1.Columns(32).Visible = True

            DataGridView1.Columns(33).Name = "total_price_tax_inc"
            DataGridView1.Columns(33).HeaderText = "PVPTotal"
            DataGridView1.Columns(33).DataPropertyName = "total_price_tax_inc"
            DataGridView1.Columns(33).Width = 10
            DataGridView1.Columns(33).ReadOnly = True
            DataGridView1.Columns(33).Visible = True

            DataGridView1.Columns(34).Name = "balance"
            DataGridView1.Columns(34).HeaderText = "Balance"
            DataGridView1.Columns(34).DataPropertyName = "balance"
            DataGridView1.Columns(34).Width = 10
            DataGridView1.Columns(34).ReadOnly = True
            DataGridView1.Columns(34).Visible = True

            DataGridView1.Columns(35).Name = "charges"
            DataGridView1.Columns(35).HeaderText = "Cargos"
            DataGridView1.Columns(35).DataPropertyName = "charges"
            DataGridView1.Columns(35).Width = 10
            DataGridView1.Columns(35).ReadOnly = True
            DataGridView1.Columns(35).Visible = True

            DataGridView1.Columns(36).Name = "comission_1"
            DataGridView1.Columns(36).HeaderText = "Comision"
            DataGridView1.Columns(36).DataPropertyName = "comission_1"
            DataGridView1.Columns(36).Width = 10
            DataGridView1.Columns(36).ReadOnly = True
            DataGridView1.Columns(36).Visible = True

            DataGridView1.Columns(37).Name = "shipping_charge"
            DataGridView1.Columns(37).HeaderText = "Envios"
            DataGridView1.Columns(37).DataPropertyName = "shipping_charge"
            DataGridView1.Columns(37).Width = 10
            DataGridView1.Columns(37).ReadOnly = True
            DataGridView1.Columns(37).Visible = True

            DataGridView1.Columns(38).Name = "others"
            DataGridView1.Columns(38).HeaderText = "Otros"
            DataGridView1.Columns(38).DataPropertyName = "others"
            DataGridView1.Columns(38).Width = 10
            DataGridView1.Columns(38).ReadOnly = True
            DataGridView1.Columns(38).Visible = True

            ' mediation_status decides the background colour of the order id cell in the
            ' formatting handler.
            DataGridView1.Columns(39).Name = "mediation_status"
            DataGridView1.Columns(39).HeaderText = "mediation_status"
            DataGridView1.Columns(39).DataPropertyName = "mediation_status"
            DataGridView1.Columns(39).Width = 10
            DataGridView1.Columns(39).ReadOnly = True
            DataGridView1.Columns(39).Visible = True

            DataGridView1.Columns(40).Name = "last_comment"
            DataGridView1.Columns(40).HeaderText = "UltimoComentario"
            DataGridView1.Columns(40).DataPropertyName = "last_comment"
            DataGridView1.Columns(40).Width = 10
            DataGridView1.Columns(40).ReadOnly = True
            DataGridView1.Columns(40).Visible = True

            ' Binding happens after the layout, so the rows fill the predefined columns.
            ' _getTotals reads grid cells, so it has to run after this line.
            DataGridView1.DataSource = ds_orderlist.Tables(0)
            MDIParent1.MDIMessage_lbl.Text = "..."
            _getTotals()
        Else
            ' The grid was already cleared at the start of the search, so nothing from an earlier
            ' search remains.
            Me.GroupBox2.Text = "Resultado: 0"
            MDIParent1.MDIMessage_lbl.Text = "..."
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
        End If
    End Sub

    ''' <summary>
    ''' Sums total_price_tax_inc over every grid row, ticked or not, and counts NULL as 0. The
    ''' addition is late-bound, so each cell value is converted to Decimal.
    ''' </summary>
    Private Sub _getTotals()
        Dim SumTotalPrice As Decimal
        For records As Integer = 0 To DataGridView1.Rows.Count - 1
            ' DBNull is tested first because adding DBNull to a Decimal would not convert.
            If IsDBNull(DataGridView1.Rows(records).Cells("total_price_tax_inc").Value) Then
                SumTotalPrice = SumTotalPrice + 0
            Else
                SumTotalPrice = SumTotalPrice + (DataGridView1.Rows(records).Cells("total_price_tax_inc").Value)
            End If
        Next records
        ' "0,0.00" forces at least two integer digits and uses culture group separators: 1234.5
        ' shows as "1,234.50", 5 as "05.00" and an empty grid as "00.00".
        TXTTotalAmount.Text = SumTotalPrice.ToString("0,0.00")
    End Sub

    ''' <summary>
    ''' Only the grid cells change; the bound table has no "chk" field.
    ''' </summary>
    Private Sub LinkSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        For Each row As DataGridViewRow In DataGridView1.Rows
            row.Cells("chk").Value = True
        Next
    End Sub

    ''' <summary>
    ''' Clearing the ticks removes every row from the export and the bulk action until rows are
    ''' ticked again.
    ''' </summary>
    Private Sub LinkUnselectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        For Each row As DataGridViewRow In DataGridView1.Rows
            row.Cells("chk").Value = False
        Next
    End Sub

    ''' <summary>
    ''' Exports only ticked rows and only visible columns, separated by ';'. The file name holds
    ''' the padded year, month, day, hour, minute and second: 14 March 2024 at 09:05:00 gives
    ''' "20240314090500". The StreamWriter overwrites an existing file of that name.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim dt As DateTime = DateTime.Now
        ' The export folder is fixed and is created on first use.
        Dim dir As String = "C:\MerchantExportCOL"
        If Not System.IO.Directory.Exists(dir) Then
            System.IO.Directory.CreateDirectory(dir)
        End If
        ' The writer is opened before anything is written and released only by the Close call at
        ' the end.
        Dim objWriter As New System.IO.StreamWriter(dir & "\bitacora_ventas_balance_" & dt.ToString("yyyyMMddHHmmss") & ".txt")
        Dim delimiter As String = ";"
        Dim data As String
        ' This is the index of the last column, 40 after a search. Before any search the grid has
        ' no columns, the value is -1, and the loops do not run, so the file gets one empty header
        ' line.
        Dim total_lines As Integer = Me.DataGridView1.Columns.Count - 1
        Dim linea As String = ""
        Dim first_line As Boolean = True

        ' first_line is always True at this point, so a header line is always written.
        If first_line = True Then
            For x As Integer = 0 To total_lines
                If DataGridView1.Columns(x).Visible = True Then
                    ' The header uses column Name rather than HeaderText, with semicolons removed.
                    ' A delimiter follows every visible column except the one at the last index.
                    ' The visible "chk" column is exported too, so each data line starts with
                    ' True.
                    linea = linea + Replace(DataGridView1.Columns(x).Name, delimiter, "") + IIf(x < total_lines, delimiter, "")
                End If
            Next
            objWriter.WriteLine(linea)
        End If

        ' Rows whose checkbox is unticked are skipped, so only ticked rows reach the file.
        For y As Integer = 0 To Me.DataGridView1.Rows.Count - 1
            ' Cell 0 is the checkbox. A cell never ticked holds Nothing, which converts to False.
            Dim selected As Boolean = DataGridView1.Rows(y).Cells(0).Value
            If selected = True Then
                linea = ""
                For x As Integer = 0 To total_lines
                    If DataGridView1.Columns(x).Visible = True Then
                        ' NULL and Nothing are both written as "NA".
                        If IsDBNull(DataGridView1.Rows(y).Cells(x).Value) Or IsNothing(DataGridView1.Rows(y).Cells(x).Value) Then
                            linea = linea + Replace("NA", delimiter, "") + IIf(x < total_lines, delimiter, "")
                        Else
                            data = DataGridView1.Rows(y).Cells(x).Value.ToString()
                            ' Removing CR and LF keeps a multi-line value such as last_comment on
                            ' one output line. Removing ";" keeps fields from splitting.
                            data = data.Replace(vbCr, Nothing)
                            data = data.Replace(vbLf, Nothing)
                            linea = linea + Replace(data, delimiter, "") + IIf(x < total_lines, delimiter, "")
                        End If
                    End If
                Next
                objWriter.WriteLine(linea)
            End If
        Next
        ' Close flushes and releases the file before the folder is opened to show it.
        objWriter.Close()
        MsgBox("Se exporto correctamente")
        ' Starting the folder path asks the shell to open it so the user can see the new file.
        System.Diagnostics.Process.Start("C:\MerchantExportCOL")
    End Sub

    ''' <summary>
    ''' Copies the clicked row into SaleOrderDetailForm's controls and shows that form modally. Only
    ''' some fields are checked for DBNull; those get "NA", 0 or an empty string instead.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick

        Dim selected_column As Integer
        selected_column = e.ColumnIndex

        ' Index 2 is sale_order_id, because the checkbox sits at 0 and count_items at 1.
        ' Double-clicking any other column does nothing.
        If selected_column = 2 Then
            ' The order id is read first but written to the form last, after the tab pages have
            ' been adjusted.
            Dim _SaleOrderId As Integer = DataGridView1.CurrentRow.Cells("sale_order_id").Value
            SaleOrderDetailForm.SaleOrderDetailIdLBL.Text = DataGridView1.CurrentRow.Cells("sale_order_detail_id").Value
            SaleOrderDetailForm.CustomerIdLBL.Text = DataGridView1.CurrentRow.Cells("customer_id").Value
            SaleOrderDetailForm.ProductNameTxt.Text = DataGridView1.CurrentRow.Cells("product_name").Value
            SaleOrderDetailForm.SaleOrderStatusIdTxt.Text = DataGridView1.CurrentRow.Cells("sale_order_status_id").Value
            SaleOrderDetailForm.SaleOrderStatusNameTxt.Text = DataGridView1.CurrentRow.Cells("status_name").Value

            ' The recipient is shown in the form's PaymentNameTxt field.
            If IsDBNull(DataGridView1.CurrentRow.Cells("shipping_recipient").Value) Then
                SaleOrderDetailForm.PaymentNameTxt.Text = "NA"
            Else
                SaleOrderDetailForm.PaymentNameTxt.Text = DataGridView1.CurrentRow.Cells("shipping_recipient").Value
            End If

            ' A NULL shipping id number is shown as 0.
            If IsDBNull(DataGridView1.CurrentRow.Cells("shipping_id_number").Value) Then
                SaleOrderDetailForm.ShippingIdNumberTxt.Text = 0
            Else
                SaleOrderDetailForm.ShippingIdNumberTxt.Text = DataGridView1.CurrentRow.Cells("shipping_id_number").Value
            End If

            SaleOrderDetailForm.SODateAddTxt.Text = DataGridView1.CurrentRow.Cells("date_add").Value.ToString()
            SaleOrderDetailForm.ProductIdTXT.Text = DataGridView1.CurrentRow.Cells("product_id").Value
            SaleOrderDetailForm.SellerSkuTxt.Text = DataGridView1.CurrentRow.Cells("seller_sku").Value
            SaleOrderDetailForm.SupplierNameTxt.Text = DataGridView1.CurrentRow.Cells("supplier_name").Value
            SaleOrderDetailForm.QuantityTxt.Text = DataGridView1.CurrentRow.Cells("quantity").Value
            SaleOrderDetailForm.SupplierIdTxt.Text = DataGridView1.CurrentRow.Cells("supplier_id").Value

            ' A NULL average cost is shown as 0.
            If IsDBNull(DataGridView1.CurrentRow.Cells("product_avg_cost").Value) Then
                SaleOrderDetailForm.CostTaxExcTxt.Text = 0
            Else
                SaleOrderDetailForm.CostTaxExcTxt.Text = DataGridView1.CurrentRow.Cells("product_avg_cost").Value
            End If

            If IsDBNull(DataGridView1.CurrentRow.Cells("reference_order_number").Value) Then
                SaleOrderDetailForm.ReferenceOrderTxt.Text = ""
            Else
                SaleOrderDetailForm.ReferenceOrderTxt.Text = DataGridView1.CurrentRow.Cells("reference_order_number").Value
            End If

            SaleOrderDetailForm.ChannelTxt.Text = DataGridView1.CurrentRow.Cells("customer_name").Value

            If IsDBNull(DataGridView1.CurrentRow.Cells("carrier_name").Value) Then
                SaleOrderDetailForm.CarrierTxt.Text = ""
            Else
                SaleOrderDetailForm.CarrierTxt.Text = DataGridView1.CurrentRow.Cells("carrier_name").Value
            End If

            If IsDBNull(DataGridView1.CurrentRow.Cells("tracking_number").Value) Then
                SaleOrderDetailForm.TrackingNumberTxt.Text = ""
            Else
                SaleOrderDetailForm.TrackingNumberTxt.Text = DataGridView1.CurrentRow.Cells("tracking_number").Value
            End If


            If IsDBNull(DataGridView1.CurrentRow.Cells("ml_shipping_status").Value) Then
                SaleOrderDetailForm.ShippingStatus.Text = ""
            Else
                SaleOrderDetailForm.ShippingStatus.Text = DataGridView1.CurrentRow.Cells("ml_shipping_status").Value
            End If


            ' A NULL or 0 is_kit removes TabPage2 and sets isKitLBL to 0. Any other value keeps
            ' the tab and sets it to 1.
            If IsDBNull(DataGridView1.CurrentRow.Cells("is_kit").Value) Then
                SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage2")
                SaleOrderDetailForm.isKitLBL.Text = 0
            Else
                If DataGridView1.CurrentRow.Cells("is_kit").Value = 0 Then
                    SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage2")
                    SaleOrderDetailForm.isKitLBL.Text = 0
                Else
                    SaleOrderDetailForm.isKitLBL.Text = 1
                End If
            End If

            ' A NULL count_items, or a count of 1 or less, removes TabPage3 and sets isCartLBL to
            ' 0. A line with 3 items keeps the tab and sets it to 1.
            If IsDBNull(DataGridView1.CurrentRow.Cells("count_items").Value) Then
                SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage3")
                SaleOrderDetailForm.isCartLBL.Text = 0
            Else
                If DataGridView1.CurrentRow.Cells("count_items").Value <= 1 Then
                    SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage3")
                    SaleOrderDetailForm.isCartLBL.Text = 0
                Else
                    SaleOrderDetailForm.isCartLBL.Text = 1
                End If
            End If

            ' ShowDialog blocks until the detail form closes.
            SaleOrderDetailForm.SaleOrderIdTxt.Text = _SaleOrderId
            SaleOrderDetailForm.ShowDialog()


        End If
    End Sub

    ''' <summary>
    ''' Runs for every cell as it is formatted, so the colours follow the current values. Each block
    ''' first checks that its column exists by name, so the handler does nothing while the grid has
    ''' no columns.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting

        ' Header cells have a negative row index and are skipped.
        If e.RowIndex < 0 Then
            Exit Sub
        End If

        Dim current_value1 As String

        ' Convert.ToString turns DBNull into "", so a NULL status takes the white branch.
        If DataGridView1.Columns("mediation_status") Is Nothing Then
        Else
            current_value1 = Convert.ToString(DataGridView1.Rows(e.RowIndex).Cells("mediation_status").Value)

            ' Opened claims and disputes are red, closed ones yellow, and both return states light
            ' blue. This colouring affects only the sale_order_id cell.
            If current_value1 = "claim_opened" Or current_value1 = "dispute_opened" Then
                DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.IndianRed
            ElseIf current_value1 = "claim_closed" Or current_value1 = "dispute_closed" Then
                DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.LightYellow
            ElseIf current_value1 = "return_opened" Or current_value1 = "return_closed" Then
                DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.LightSkyBlue
            Else
                DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.White
            End If
        End If

        ' The search layout defines no column named "timing", so this block is skipped for grids
        ' built by this form. When present, it colours a DaysDiff cell.
        If DataGridView1.Columns("timing") Is Nothing Then
        Else
            If IsDBNull(DataGridView1.Rows(e.RowIndex).Cells("timing").Value) Then
            Else
                current_value1 = DataGridView1.Rows(e.RowIndex).Cells("timing").Value
                If current_value1 = "Vencida" Then
                    DataGridView1.Rows(e.RowIndex).Cells("DaysDiff").Style.BackColor = Color.Red
                ElseIf current_value1 = "Por Vencer" Then
                    DataGridView1.Rows(e.RowIndex).Cells("DaysDiff").Style.BackColor = Color.Yellow
                Else
                    DataGridView1.Rows(e.RowIndex).Cells("DaysDiff").Style.BackColor = Color.White
                End If

            End If
        End If

        ' A NULL is_kit leaves the existing style unchanged.
        If DataGridView1.Columns("is_kit") Is Nothing Then
        Else
            If IsDBNull(DataGridView1.Rows(e.RowIndex).Cells("is_kit").Value) Then
            Else
                Dim temp_value As Integer = DataGridView1.Rows(e.RowIndex).Cells("is_kit").Value
                ' is_kit = 1 shades the sku and product name cells beige; any other non-NULL value
                ' resets them to white.
                If temp_value = 1 Then
                    DataGridView1.Rows(e.RowIndex).Cells("seller_sku").Style.BackColor = Color.Beige
                    DataGridView1.Rows(e.RowIndex).Cells("product_name").Style.BackColor = Color.Beige
                Else
                    DataGridView1.Rows(e.RowIndex).Cells("seller_sku").Style.BackColor = Color.White
                    DataGridView1.Rows(e.RowIndex).Cells("product_name").Style.BackColor = Color.White
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Asks for confirmation and then applies the selected action to every ticked row.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim ChangeType As Integer
        ChangeType = Telerik.WinControls.RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo en MERCHANT, desea continuar?", "Aviso", MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question)
        ' 6 is the value of DialogResult.Yes, so any other answer skips the action and the closing
        ' message.
        If ChangeType = 6 Then


            Dim sale_order_id As Integer
            Dim tracking_number As String
            Dim reference_order_number As String
            Dim customer_name As String
            Dim customer_id As Integer
            Dim carrier_name As String
            Dim shipping_id_number As String

            ' Only "ActualizarInfoML" does any work; for any other action no row is touched, but
            ' the success message still appears.
            Dim action_id As String = ActionMerchantCB.SelectedValue
            If action_id = "ActualizarInfoML" Then
                ' Rows are handled one after another on the UI thread. There is no exception
                ' handling here, so an exception from any call ends the handler and later ticked
                ' rows are not processed.
                For Each row As DataGridViewRow In DataGridView1.Rows
                    Dim selected As Boolean = row.Cells("chk").Value

                    If selected = True Then
                        sale_order_id = row.Cells("sale_order_id").Value
                        reference_order_number = row.Cells("reference_order_number").Value
                        customer_id = row.Cells("customer_id").Value
                        ' A NULL tracking number becomes "0".
                        If IsDBNull(row.Cells("tracking_number").Value) Then
                            tracking_number = "0"
                        Else
                            tracking_number = row.Cells("tracking_number").Value
                        End If
                        ' Convert.ToString turns NULL into "", so these two never hold DBNull.
                        carrier_name = Convert.ToString(row.Cells("carrier_name").Value)
                        shipping_id_number = Convert.ToString(row.Cells("shipping_id_number").Value)


                        ' Case Is = 27, 86, 87 matches any of the three ids. Each branch creates a
                        ' new module instance for every row, and some of them call Login first.
                        ' Customer ids not listed here fall through without any call.
                        Select Case customer_id
                            Case Is = 27, 86, 87
                                Dim BLLElektra As New MerchantBLLWPF.Modelos.mdlMercadoLibre
                                BLLElektra.Login()
                                Dim PedidosElektra As MerchantBLLWPF.Modelos.clsPedidoMercadoLibre
                                PedidosElektra = BLLElektra.GetOrder(reference_order_number)

                                ' When GetOrder returns Nothing, the order is fetched again with
                                ' GetOrder2. Its shipping.id then feeds GetShipmentInfo, and the
                                ' result goes to ActualizaEstatus2 instead of ActualizaEstatus.
                                If PedidosElektra Is Nothing Then
                                    'revisar datos de la orden
                                    Dim PedidosElektra2 As MerchantBLLWPF.Modelos.clsPedidoMercadoLibre2
                                    PedidosElektra2 = BLLElektra.GetOrder2(reference_order_number)
                                    Dim shipmentObj As MerchantBLLWPF.Modelos.ClsShipmentMercadoLibre
                                    shipmentObj = BLLElektra.GetShipmentInfo(PedidosElektra2.shipping.id)
                                    BLLElektra.ActualizaEstatus2(PedidosElektra2, shipmentObj)
                                Else
                                    Dim shipmentObj As MerchantBLLWPF.Modelos.ClsShipmentMercadoLibre
                                    shipmentObj = BLLElektra.GetShipmentInfo(PedidosElektra.shipping.id)
                                    BLLElektra.ActualizaEstatus(PedidosElektra, shipmentObj)

                                End If

                            ' This module needs both the reference order number and the shipping
                            ' id number to look an order up.
                            Case Is = 23
                                Dim BLLLinio As New MerchantBLLWPF.Modelos.mdlLinio
                                Dim PedidosLinio As MerchantBLLWPF.Modelos.clsPedidoLinio
                                PedidosLinio = BLLLinio.GetOrder(reference_order_number, shipping_id_number)

                                ' A Nothing result falls back to the mdlLinio2 module, which has
                                ' its own order type and update call.
                                If PedidosLinio Is Nothing Then
                                    Dim BLLLinio2 As New MerchantBLLWPF.Modelos.mdlLinio2
                                    Dim PedidosLinio2 As MerchantBLLWPF.Modelos.ClsPedidoLinioArray
                                    PedidosLinio2 = BLLLinio2.GetOrder(reference_order_number, shipping_id_number)
                                    BLLLinio2.ActualizaEstatus(PedidosLinio2, reference_order_number)
                                Else
                                    BLLLinio.ActualizaEstatus(PedidosLinio, reference_order_number)
                                End If

                            ' This branch has no fallback: the result of GetOrder goes straight to
                            ' ActualizaEstatus along with the reference number.
                            Case Is = 80
                                Dim BLLClaro As New MerchantBLLWPF.Modelos.mdlClaro
                                Dim PedidosClaro As MerchantBLLWPF.Modelos.clsPedidoClaro
                                PedidosClaro = BLLClaro.GetOrder(reference_order_number)
                                BLLClaro.ActualizaEstatus(PedidosClaro, reference_order_number)

                            Case Is = 81
                                ' Login runs before GetOrder on a fresh instance for every row.
                                Dim BLLWalmart As New MerchantBLLWPF.Modelos.mdlWalmart
                                BLLWalmart.Login()
                                Dim PedidosWalMart As MerchantBLLWPF.Modelos.clsPedidoWalmart
                                PedidosWalMart = BLLWalmart.GetOrder(reference_order_number)
                                BLLWalmart.ActualizaEstatus(PedidosWalMart, reference_order_number)

                            Case Is = 96
                                ' Login returns a token, but only the instance is used afterwards.
                                Dim BLLElektra As New MerchantBLLWPF.Modelos.mdlElektra
                                Dim token As String = BLLElektra.Login()
                                Dim PedidosElektra As MerchantBLLWPF.Modelos.clsPedidoElektra
                                PedidosElektra = BLLElektra.GetOrder(reference_order_number)
                                BLLElektra.ActualizaEstatus(PedidosElektra)

                            Case Is = 100 'liverpool

                                Dim BLLLiverpool As New MerchantBLLWPF.Modelos.mdlLiverpool

                            Case Is = 102 'liverpool

                                Dim BLLLiverpool As New MerchantBLLWPF.Modelos.mdlLiverpool
                        End Select

                    End If
                Next
            End If

            ' Shown whenever the user confirmed, whatever the action was and however many rows
            ' matched a customer case.
            MsgBox("El proceso termino con exito", MsgBoxStyle.Information, "Aviso")

        End If

    End Sub

End Class
