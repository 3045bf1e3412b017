Imports MerchantBLLWPF
Imports Telerik.WinControls

''' <summary>
''' Lists sale-order detail lines, one grid row per line, with the header, product, stock, carrier
''' and tracking data joined in. Ticked rows are the input for printing and export.
''' </summary>
Public Class WarehouseDeliveryOrderList
    Public warehouse_id As Integer = 0
    Public asignar_warehouse_id As Integer = 0
    Public dropshipping_warehouse_id As Integer = 0
    Public new_selected_location_id_mostrador As Integer = 0
    Public warranty_type_id As Integer = 0
    Public warranty_comments As String
    Public warranty_tracking_number As String
    Public cancel_reason As String

    Public Sub New()

        InitializeComponent()
        ' InitializeComponent has to run first because it creates the form's designer controls,
        ' Button2 among them. AddHandler on a control field that is still Nothing would throw, so
        ' the order of these two lines matters.
        AddHandler Button2.Click, AddressOf Button2_Click

    End Sub

    ''' <summary>
    ''' Fills the filter lists from the database, each selecting its first row, and sets the date
    ''' range from today to tomorrow.
    ''' </summary>
    Private Sub WarehouseDeliveryOrderList_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' This is a Shared property of Control, so it changes the whole process and not just this
        ' form. From here on, WinForms raises no InvalidOperationException when any control is
        ' touched from a thread other than the one that created it.
        Control.CheckForIllegalCrossThreadCalls = False
        'SupplierID
        Dim cmd_supplier_options As New MySqlConnector.MySqlCommand
        Dim dt_supplier_options As New DataTable

        ' The placeholder row has id 0. ORDER BY 2 sorts by name, so index 0 is the placeholder
        ' only while no supplier name sorts before "--".
        cmd_supplier_options.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        ' The same replace-the-table pattern repeats for every list below. The DataTable created
        ' on the line above is discarded, and the list binds to whatever _GetDataTable returns.
        dt_supplier_options = ModelMain._GetDataTable(cmd_supplier_options)

        With SupplierIdLB
            .DataSource = dt_supplier_options
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            ' SelectedIndex 0 selects the placeholder as the only selected item. A search run
            ' straight after loading therefore builds the supplier id string "0", and the search
            ' treats that as no supplier filter.
            .SelectedIndex = 0
        End With

        ' One command object serves every filter query below. Only CommandText is replaced each
        ' time, which works because none of these queries adds parameters that could carry over to
        ' the next one.
        Dim cmd_filters As New MySqlConnector.MySqlCommand
        Dim dt_Customer As New DataTable
        Dim dt_OrderStatus As New DataTable
        Dim dt_ChannelStatus As New DataTable
        Dim dt_merchant_actions_01 As New DataTable
        Dim dt_nameorder_type As New DataTable

        ' Customers come from sale order types 1 and 3 and are grouped by id and name, so each
        ' customer shows once.
        cmd_filters.CommandText = "SELECT 0 AS 'customer_id', '--Todos--' AS 'customer_name' UNION SELECT customer_id,customer_name FROM v_getSaleOrderHeaderList WHERE 1=1 AND (sale_order_type_id in (1,3)) /*AND (date_add>=CURDATE() + INTERVAL '-1' MONTH)*/ GROUP BY customer_id,customer_name ORDER BY 2;"
        dt_Customer = ModelMain._GetDataTable(cmd_filters)

        With CustomerIdLB
            .DataSource = dt_Customer
            .DisplayMember = "customer_name"
            .ValueMember = "customer_id"
            .SelectedIndex = 0
        End With

        cmd_filters.CommandText = "SELECT 0 AS 'sale_order_status_id', '--Todos--' AS 'status_name' UNION SELECT sale_order_status_id,status_name FROM sale_order_status ORDER BY 2;"
        dt_OrderStatus = ModelMain._GetDataTable(cmd_filters)

        With StatusIdLB
            .DataSource = dt_OrderStatus
            .DisplayMember = "status_name"
            .ValueMember = "sale_order_status_id"
            .SelectedIndex = 0
        End With

        cmd_filters.CommandText = "SELECT '--Todos--' AS 'status_name' UNION SELECT status_name FROM sale_mkp_status ORDER BY 1;"
        dt_ChannelStatus = ModelMain._GetDataTable(cmd_filters)

        With ChannelStatusLB
            .DataSource = dt_ChannelStatus
            .DisplayMember = "status_name"
            .ValueMember = "status_name"
            .SelectedIndex = 0
        End With

        ' Order type id 0 is the placeholder. The search tests for 0 and then adds no order-type
        ' clause.
        cmd_filters.CommandText = "SELECT 0 AS 'sale_order_type_id', '--Todos--' AS 'order_sale_name' UNION SELECT sale_order_type_id,order_sale_name FROM sale_order_type ORDER BY 2;"
        dt_nameorder_type = ModelMain._GetDataTable(cmd_filters)

        With OrderTypeCB
            .DataSource = dt_nameorder_type
            .DisplayMember = "order_sale_name"
            .ValueMember = "sale_order_type_id"
            .SelectedIndex = 0
        End With

        'Acciones
        cmd_filters.CommandText = "select action_name from merchant_action where action_active = 1 and action_form = 'WarehouseDeliveryOrderList' order by action_order;"
        ' Unlike the other lists, this one has no placeholder row. Index 0 is therefore the active
        ' action for this form with the lowest action_order.
        dt_merchant_actions_01 = ModelMain._GetDataTable(cmd_filters)

        With ActionMerchantCB
            .DataSource = dt_merchant_actions_01
            .DisplayMember = "action_name"
            .ValueMember = "action_name"
            .SelectedIndex = 0
        End With

        'Carrier
        Dim dt_carrier As New DataTable

        cmd_filters.CommandText = "SELECT '--Todos--' AS 'carrier_name' UNION SELECT carrier_name FROM carrier WHERE active = 1 ORDER BY 1;"
        dt_carrier = ModelMain._GetDataTable(cmd_filters)

        With CarrierListLB
            .DataSource = dt_carrier
            .DisplayMember = "carrier_name"
            .ValueMember = "carrier_name"
            .SelectedIndex = 0
        End With

        Dim cmd As New MySqlConnector.MySqlCommand
        Dim dt As New DataTable

        ' Empty and NULL shipping types are left out of this list, so lines with them show only
        ' while no shipping type is picked.
        cmd.CommandText = "SELECT '--Todos--' AS 'shipping_type' UNION SELECT distinct shipping_type FROM v_getSaleOrderHeaderList WHERE 1=1 AND (sale_order_type_id in (1,3)) and (shipping_type<>'' and shipping_type is not null ) /*AND (date_add>=CURDATE() + INTERVAL '-1' MONTH)*/ GROUP BY shipping_type ORDER BY 1;;"
        dt = ModelMain._GetDataTable(cmd)

        With Me.cbshippingtype
            .DataSource = dt
            .DisplayMember = "shipping_type"
            .ValueMember = "shipping_type"
            .SelectedIndex = 0
        End With

        ' With the end set to tomorrow, the date range search covers every line added today.
        DateTimePicker1.Value = DateTime.Now.AddDays(0)
        DateTimePicker2.Value = DateTime.Now.AddDays(1)

    End Sub

    ''' <summary>
    ''' Button3 runs the full search with the current filter settings.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        _SearchWarehouseDeliveryOrderList()

    End Sub

    ''' <summary>
    ''' Reads every filter control, appends one AND clause per active filter to a single query, runs
    ''' it, then recreates the grid columns and binds the result. Because the columns are cleared
    ''' first, ticks, colours and any user sort from the previous search are lost on each call.
    ''' Button3 and Enter in SearchTxt both call it.
    ''' </summary>
    Public Sub _SearchWarehouseDeliveryOrderList()

        ' The wait cursor is set and DoEvents lets it show before the query blocks the UI thread.
        ' Both early exits below reset it.
        Application.UseWaitCursor = True
        Application.DoEvents()

        ' The picker text is parsed back with the current culture; only the date part is used.
        Dim LDateMin As Date = Convert.ToDateTime(DateTimePicker1.Text)
        ' The yyyy-MM-dd format keeps leading zeros, so 7 March 2024 becomes "2024-03-07". The
        ' date checks further down rely on this padding, both for the text comparison and for the
        ' SQL literals built from these strings.
        Dim _dateStartFormated As String = String.Format("{0:yyyy-MM-dd}", LDateMin)
        Dim LDateMax As Date = Convert.ToDateTime(DateTimePicker2.Text)
        Dim _dateEndFormated As String = String.Format("{0:yyyy-MM-dd}", LDateMax)

        Dim _customer_id As String
        _customer_id = ""

        ' Each selected item is a DataRowView of the list's table, and ItemArray(0) is its id
        ' column. Selecting 5 and 9 gives "5,9,", and the trailing comma is cut below. With
        ' nothing selected the string stays empty and the filter is skipped.
        For Each row As Object In CustomerIdLB.SelectedItems
            _customer_id += row.Row.ItemArray(0) & ","
        Next

        If _customer_id.Length > 0 Then
            _customer_id = _customer_id.Substring(0, _customer_id.Length - 1)
        End If

        Dim _supplier_id As String
        _supplier_id = ""

        ' Suppliers are built the same way as customers: ids from ItemArray(0), joined with
        ' commas, trailing comma cut. The placeholder alone yields "0".
        For Each row As Object In SupplierIdLB.SelectedItems
            _supplier_id += row.Row.ItemArray(0) & ","
        Next

        If _supplier_id.Length > 0 Then
            _supplier_id = _supplier_id.Substring(0, _supplier_id.Length - 1)
        End If

        Dim _sale_order_status_id As String
        _sale_order_status_id = ""

        ' Statuses are collected the same way. Selecting ids 2 and 6 gives "2,6" after the cut.
        For Each row As Object In StatusIdLB.SelectedItems
            _sale_order_status_id += row.Row.ItemArray(0) & ","
        Next

        If _sale_order_status_id.Length > 0 Then
            _sale_order_status_id = _sale_order_status_id.Substring(0, _sale_order_status_id.Length - 1)
        End If

        Dim _mkp_status As String
        _mkp_status = ""

        ' Two forms of the same selection are kept. _mkp_status is quoted-list text used only to
        ' detect the placeholder case. mkp_status_values holds the raw names that are later sent
        ' as parameters.
        Dim mkp_status_values As New List(Of String)

        For Each row As Object In ChannelStatusLB.SelectedItems
            ' Each name is followed by "','". Selecting "a" and "b" gives "a','b','", and the
            ' two-character cut below leaves "a','b'".
            _mkp_status += row.Row.ItemArray(0) & "','"
            mkp_status_values.Add(Convert.ToString(row.Row.ItemArray(0)))
        Next
        If _mkp_status.Length > 0 Then
            _mkp_status = _mkp_status.Substring(0, _mkp_status.Length - 2)
        End If

        ' The selected OrderTypeCB value is converted to Integer.
        Dim _sale_order_type_id As Integer = OrderTypeCB.SelectedValue.ToString()

        ' Carrier is a single value, read from SelectedValue, and not a multi-selection like the
        ' lists above.
        Dim _carrier As String = CarrierListLB.SelectedValue.ToString()

        Dim _shipping_type As String
        _shipping_type = ""

        Dim shipping_type_values As New List(Of String)

        ' Shipping types follow the same pattern as channel statuses: quoted text for the
        ' placeholder test and a list of raw values for the parameters.
        For Each row As Object In cbshippingtype.SelectedItems
            _shipping_type += row.Row.ItemArray(0) & "','"
            shipping_type_values.Add(Convert.ToString(row.Row.ItemArray(0)))
        Next

        If _shipping_type.Length > 0 Then
            _shipping_type = _shipping_type.Substring(0, _shipping_type.Length - 3)
        End If

        Dim _query_search0 As String
        Dim _query_search_01 As String = SearchTxt.Text
        ' The base query below starts from sale_order_detail and left-joins the header, status,
        ' product, supplier, user, customer, order type, carrier and location. A line whose
        ' related row is missing still appears, with NULL in those columns. The query ends in
        ' WHERE 1=1, so every filter can be appended as " AND ..." without checking whether it is
        ' the first.
        Dim cmd_SO As New MySqlConnector.MySqlCommand

        ' Columns are cleared and the source dropped so the hand-built columns below start from an
        ' empty grid on every search.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        ' This status text in the parent window is set back to "..." only after a successful bind.
        ' Both early exits leave "Ejecutando query..." showing.
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        ' carrier_name is chosen per row in this order. An empty or NULL shipment_provider takes
        ' the carrier of the newest shipping_label_info row. Otherwise, a line in status 6, 8 or 2
        ' for any customer but 81 takes shipment_provider, or the newest label's carrier when that
        ' provider is 'custom'. Otherwise, customers 23, 80, 27 and 53 keep shipment_provider and
        ' all others get the joined carrier table's name. tracking_number uses the same
        ' newest-label fallback when the header's value is empty or NULL.
        cmd_SO.CommandText = "select `soh`.`sale_order_id`                                                                                                                   AS `sale_order_id`,
           `soh`.`count_items`                                                                                                                     AS `count_items`,
           `sos`.`status_name`                                                                                                                     AS `status_name`,
           (case
                when (`soh`.`shipping_substatus` = 'buffered') then 'buffered'
                when (`soh`.`shipping_substatus` = 'manufacturing') then 'manufacturing'
                else `soh`.`shipping_status` end)                                                                                                  AS `shipping_status`,
           `soh`.`shipping_substatus`                                                                                                              AS `shipping_substatus`,
           `soh`.`reference_order_number`                                                                                                          AS `reference_order_number`,
           `sod`.`product_id`                                                                                                                      AS `product_id`,
           `p`.`seller_sku`                                                                                                                        AS `seller_sku`,
           replace(`p`.`product_name`, '\r\n', '')                                                                                                 AS `product_name`,
           `p`.`supplier_id`                                                                                                                       AS `supplier_id`,
           `s`.`supplier_name`                                                                                                                     AS `supplier_name`,
           `sod`.`quantity`                                                                                                                        AS `quantity`,
           `sod`.`flag`                                                                                                                            AS `purchase_order_id`,
           `sod`.`unit_price_tax_inc`                                                                                                              AS `unit_price_tax_inc`,
           `soh`.`user_id`                                                                                                                         AS `user_id`,
           `soh`.`carrier_shipping_status`                                                                                                         AS `carrier_shipping_status`,
           `u`.`user_name`                                                                                                                         AS `user_name`,
           `sod`.`date_add`                                                                                                                        AS `date_add`,
           `soh`.`customer_id`                                                                                                                     AS `customer_id`,
           `soh`.`multiguia_flag`                                                                                                                  AS `multiguia_flag`,
           `c`.`customer_name`                                                                                                                     AS `customer_name`,
           if(((length(`soh`.`tracking_number`) <= 0) or isnull(`soh`.`tracking_number`)), convert((select `s`.`tracking_number`
                                                                                                    from `shipping_label_info` `s`
                                                                                                    where (`s`.`sale_order_id` = `soh`.`sale_order_id`)
                                                                                                    order by `s`.`date_created` desc
                                                                                                    limit 1) using utf8),
              `soh`.`tracking_number`)                                                                                                             AS `tracking_number`,
           (select `sw`.`tracking_number`
            from `sale_order_warranty` `sw`
            where `sw`.`sale_order_id` = `soh`.`sale_order_id`
            order by `sw`.`date_created` desc
            limit 1)                                                                                                                               AS `warranty_tracking_number`,
           `sod`.`sale_order_detail_id`                                                                                                            AS `sale_order_detail_id`,
           `soh`.`shipping_recipient`                                                                                                              AS `shipping_recipient`,
           `soh`.`shipping_state`                                                                                                                  AS `shipping_state`,
           `soh`.`shipping_neighborhood`                                                                                                           AS `shipping_neighborhood`,
           `soh`.`shipping_address1`                                                                                                               AS `shipping_address1`,
           `soh`.`shipping_address2`                                                                                                               AS `shipping_address2`,
           `soh`.`shipping_city`                                                                                                                   AS `shipping_city`,
           `soh`.`shipping_phone`                                                                                                                  AS `shipping_phone`,
           `soh`.`shipping_zipcode`                                                                                                                AS `shipping_zipcode`,
           `soh`.`shipping_id_number`                                                                                                              AS `shipping_id_number`,
           `soh`.`comments`                                                                                                                        AS `comments`,
           `p`.`codebar`                                                                                                                           AS `codebar`,
           `p`.`cost_tax_inc`                                                                                                                      AS `cost_tax_inc`,
           `p`.`cost_tax_exc`                                                                                                                      AS `cost_tax_exc`,
           `p`.`is_kit`                                                                                                                            AS `is_kit`,
           `p`.`package_quantity`                                                                                                                  AS `package_quantity`,
           if((`p`.`package_quantity` <> 0), if((`sod`.`quantity` > `p`.`package_quantity`), '1', '0'),
              '0')                                                                                                                                 AS `flag_package_quantity`,
           `soh`.`mediation_status`                                                                                                                AS `mediation_status`,
           `sod`.`sale_order_status_id`                                                                                                            AS `sale_order_status_id`,
           `soh`.`sale_order_type_id`                                                                                                              AS `sale_order_type_id`,
           `soh`.`location_id_kit`                                                                                                                 AS `location_id_kit`,
           `sot`.`order_sale_name`                                                                                                                 AS `sale_order_type_name`,
           `w`.`warehouse_id`                                                                                                                      AS `warehouse_id`,
           `w`.`warehouse_name`                                                                                                                    AS `warehouse_name`,
           `w`.`warehouse_type_id`                                                                                                                 AS `warehouse_type_id`,
           `w`.`location_id`                                                                                                                       AS `location_id`,
           `w`.`location_name`                                                                                                                     AS `location_name`,
           `w`.`location_type_id`                                                                                                                  AS `location_type_id`,
           `w`.`barcode`                                                                                                                           AS `location_barcode`,
           `sod`.`product_avg_cost`                                                                                                                AS `product_avg_cost`,
           (case
                when ((`soh`.`shipment_provider` = '') or isnull(`soh`.`shipment_provider`)) then convert((select `s`.`carrier_name`
                                                                                                           from `shipping_label_info` `s`
                                                                                                           where (`s`.`sale_order_id` = `soh`.`sale_order_id`)
                                                                                                           order by `s`.`date_created` desc
                                                                                                           limit 1) using utf8)
                when (`sod`.`sale_order_status_id` in (6, 8, 2) and `soh`.`customer_id` <> 81) then convert(
                        if((`soh`.`shipment_provider` = 'custom'), convert((select `s`.`carrier_name`
                                                                            from `shipping_label_info` `s`
                                                                            where (`s`.`sale_order_id` = `soh`.`sale_order_id`)
                                                                            order by `s`.`date_created` desc
                                                                            limit 1) using utf8), `soh`.`shipment_provider`) using utf8)
                else (case
                          when ((`soh`.`customer_id` = 23) or (`soh`.`customer_id` = 80) or (`soh`.`customer_id` = 27) or (`soh`.`customer_id` = 53))
                              then `soh`.`shipment_provider`
                          when (`soh`.`customer_id` = 81) then `carrier`.`carrier_name`
                          else `carrier`.`carrier_name` end) end)                                                                      AS `carrier_name`,
           (select `y`.`status_name`
            from (`purchase_order_detail` `x`
                     join `purchase_order_status` `y` on ((`x`.`purchase_order_status_id` = `y`.`purchase_order_status_id`)))
            where ((`x`.`purchase_order_id` = `sod`.`flag`) and (`x`.`product_id` = `sod`.`product_id`)))                                          AS `purchase_line_status_id`,
           `p`.`weight`                                                                                                                            AS `weight`,
           `p`.`height`                                                                                                                            AS `height`,
           `p`.`width`                                                                                                                             AS `width`,
           `p`.`length`                                                                                                                            AS `length`,
           `soh`.`pack_id`                                                                                                                         AS `pack_id`,
           '0'                                                                                                                                     AS `shipping_amount`,
	                                (
		                                SELECT
			                                sum(`pi_x6`.`quantity`)
		                                FROM
			                                `mu_v_product_to_location` `pi_x6`
		                                WHERE
					                                `pi_x6`.`warehouse_type_id` = 1
				                                AND
					                                `pi_x6`.`location_type_id` IN (1, 6)
				                                AND
					                                `pi_x6`.`warehouse_id` IN (1)
				                                AND
					                                `pi_x6`.`product_id` = sod.`product_id`
	                                ) AS `qty_available`,
	                                (
		                                SELECT
			                                sum(`pi_x6`.`quantity`)
		                                FROM
			                                `mu_v_product_to_location` `pi_x6`
		                                WHERE
					                                `pi_x6`.`warehouse_type_id` = 2
				                                AND
					                                `pi_x6`.`location_type_id` IN (8)
				                                AND
					                                `pi_x6`.`warehouse_id` IN (3)
				                                AND
					                                `pi_x6`.`product_id` = sod.`product_id`
	                                ) AS `qty_available_fbl`,
                                CASE WHEN soh.customer_id = 27 THEN
                                    (SELECT count(*) FROM sale_order_header as y1 WHERE y1.shipping_id_number = soh.shipping_id_number AND y1.shipping_id_number <> '' AND y1.date_add>='2019-03-15')
                                ELSE
                                    soh.count_items
                                END AS `count_items_2`,
sod.combination,
soh.carrier_date_tracking AS carrier_date_tracking,
soh.shipping_type
    from `sale_order_detail` `sod` left join `sale_order_header` `soh` on `soh`.`sale_order_id` = `sod`.`sale_order_id` left join `sale_order_status` `sos` on `sod`.`sale_order_status_id` = `sos`.`sale_order_status_id` left join `product` `p` on `sod`.`product_id` = `p`.`product_id` left join `supplier` `s` on `p`.`supplier_id` = `s`.`supplier_id` left join `user` `u` on `soh`.`user_id` = `u`.`user_id` left join `customer` `c` on `soh`.`customer_id` = `c`.`customer_id` left join `sale_order_type` `sot` on `soh`.`sale_order_type_id` = `sot`.`sale_order_type_id` left join `carrier` on `soh`.`carrier_id` = `carrier`.`carrier_id`
             left join `mu_v_locationinfo` `w` on `w`.`location_id` = `soh`.`warehouse_id`
    where 1=1 "

        ' The search needs at least four characters. The text is split on commas for the
        ' exact-match IN lists, one parameter per piece, while the LIKE tests use the whole text.
        ' For example, "123,456" gives @search_in0 = "123" and @search_in1 = "456", but LIKE looks
        ' for "%123,456%". Pieces are not trimmed, so "123, 456" gives " 456".
        If Len(_query_search_01) > 3 Then
            Dim search_values As String() = _query_search_01.Split(","c)
            Dim search_params As New List(Of String)
            ' Each comma piece gets its own numbered parameter. "123,456" adds @search_in0 and
            ' @search_in1, and the pieces travel as parameter values rather than as SQL text.
            For idx As Integer = 0 To search_values.Length - 1
                search_params.Add("@search_in" & idx)
                cmd_SO.Parameters.AddWithValue("@search_in" & idx, search_values(idx))
            Next
            ' The joined name list, for example "@search_in0,@search_in1", is pasted into four IN
            ' lists below: order id, label tracking number, sod.flag and reference_order_number.
            _query_search0 = String.Join(",", search_params)
            cmd_SO.Parameters.AddWithValue("@search_like", _query_search_01)
            ' All the conditions are joined with OR, so a row matches when any single field does.
            ' For example, "12345" finds order 12345 or a line whose flag is 12345. It also finds
            ' any SKU, product name, header or warranty tracking number, shipping id, recipient or
            ' pack id that contains 12345.
            cmd_SO.CommandText += " AND (sod.sale_order_id in (" + _query_search0 + ") OR sod.sale_order_id IN (SELECT sale_order_id FROM shipping_label_info WHERE tracking_number IN (" + _query_search0 + ")) OR sod.flag in (" + _query_search0 + ") OR soh.reference_order_number in (" + _query_search0 + ") OR p.seller_sku like CONCAT('%', @search_like, '%') OR p.product_name like CONCAT('%', @search_like, '%') OR soh.tracking_number like CONCAT('%', @search_like, '%') OR soh.sale_order_id IN (select sale_order_id from sale_order_warranty `sw` where `sw`.`sale_order_id` = `soh`.`sale_order_id` AND `sw`.`tracking_number` LIKE CONCAT('%', @search_like, '%'))  OR soh.shipping_id_number like CONCAT('%', @search_like, '%') OR soh.shipping_recipient like CONCAT('%', @search_like, '%') OR soh.pack_id LIKE CONCAT('%', @search_like, '%') )"
        End If

        ' The customer clause is skipped when nothing is selected or when the placeholder alone
        ' gives "0". Ids come from the list's own id column and are pasted in as numbers, for
        ' example " AND soh.customer_id in (5,9)".
        If Len(_customer_id) > 0 And _customer_id <> "0" Then
            cmd_SO.CommandText += " AND soh.customer_id in (" + _customer_id + ")"
        End If

        ' The supplier clause filters on the product's supplier, so a line matches through the
        ' product it sells.
        If Len(_supplier_id) > 0 And _supplier_id <> "0" Then
            cmd_SO.CommandText += " AND p.supplier_id in (" + _supplier_id + ")"
        End If

        ' The status clause tests the line's own status in sod, not a status on the header.
        If Len(_sale_order_status_id) > 0 And _sale_order_status_id <> "0" Then
            cmd_SO.CommandText += " AND sod.sale_order_status_id in (" + _sale_order_status_id + ")"
        End If

        If _sale_order_type_id <> 0 Then
            cmd_SO.CommandText += " AND soh.sale_order_type_id = " + _sale_order_type_id.ToString
        End If

        If Len(_mkp_status) > 0 And _mkp_status <> "0" Then
            If _mkp_status <> "--Todos--'" Then
                Dim mkp_params As New List(Of String)
                For idx As Integer = 0 To mkp_status_values.Count - 1
                    ' Parameters are named @mkp_status0, @mkp_status1 and so on, in selection
                    ' order, matching the indexes of mkp_status_values.
                    mkp_params.Add("@mkp_status" & idx)
                    cmd_SO.Parameters.AddWithValue("@mkp_status" & idx, mkp_status_values(idx))
                Next
                ' MySQL does not accept select-list aliases in WHERE, so the shipping_status CASE
                ' from the select list is repeated here. Change both together, or this filter and
                ' the EstatusCanal column will disagree.
                cmd_SO.CommandText += " AND (case when (`soh`.`shipping_substatus` = 'buffered') then 'buffered' when (`soh`.`shipping_substatus` = 'manufacturing') then 'manufacturing'                 else `soh`.`shipping_status` end) IN (" + String.Join(",", mkp_params) + ") "
            End If
        End If

        If Len(_shipping_type) > 0 And _shipping_type <> "0" Then
            If _shipping_type <> "--Todos--" Then
                Dim shipping_type_params As New List(Of String)
                For idx As Integer = 0 To shipping_type_values.Count - 1
                    shipping_type_params.Add("@shipping_type" & idx)
                    cmd_SO.Parameters.AddWithValue("@shipping_type" & idx, shipping_type_values(idx))
                Next
                cmd_SO.CommandText += " AND `soh`.`shipping_type`  in (" + String.Join(",", shipping_type_params) + ")"
            End If
        End If

        ' Any carrier name except the placeholder adds a substring match. Choosing "UPS" would
        ' therefore also match any longer name that contains UPS.
        If Not _carrier = "--Todos--" Then
            cmd_SO.Parameters.AddWithValue("@carrier_name", _carrier)
            ' For the same reason, carrier_name here is a column of a joined table, not the
            ' computed carrier_name shown in the Paqueteria column.
            cmd_SO.CommandText += " AND carrier_name like CONCAT('%', @carrier_name, '%')"
        End If

        ' SUM over no matching location rows gives NULL, and both "NULL > 0" and "NULL <= 0" are
        ' unknown in SQL. A product with no stock rows in warehouse 1 is therefore dropped by
        ' either choice. With neither radio button checked, no stock clause is added.
        If Inventory1RB.IsChecked Then
            ' This is the same stock subquery as the qty_available column. Warehouse and location
            ' conditions must match in both places, or the Inv column and this filter disagree.
            cmd_SO.CommandText += " AND ((SELECT
			    sum(`pi_x6`.`quantity`)
		    FROM
			    `mu_v_product_to_location` `pi_x6`
		    WHERE
					    `pi_x6`.`warehouse_type_id` = 1
				    AND 
					    `pi_x6`.`location_type_id` IN (1, 6)
				    AND 
					    `pi_x6`.`warehouse_id` IN (1)
				    AND 
					    `pi_x6`.`product_id` = `p`.`product_id`
			    ) > 0)"

        ElseIf (Inventory0RB.IsChecked) Then
            ' This is the zero-or-less stock case, built on the same subquery with the comparison
            ' reversed.
            cmd_SO.CommandText += " AND ((SELECT
			    sum(`pi_x6`.`quantity`)
		    FROM
			    `mu_v_product_to_location` `pi_x6`
		    WHERE
					    `pi_x6`.`warehouse_type_id` = 1
				    AND 
					    `pi_x6`.`location_type_id` IN (1, 6)
				    AND 
					    `pi_x6`.`warehouse_id` IN (1)
				    AND 
					    `pi_x6`.`product_id` = `p`.`product_id`
			    ) <=0 )"
        End If

        ' When unchecked, nothing is added, so kit and non-kit lines are both listed.
        If Me.isKitCHK.IsChecked Then
            cmd_SO.CommandText += " AND p.is_kit = 1"
        End If

        ' This clause tests the header's count_items, not the count_items_2 shown in #Items. For
        ' customer 27, a row can pass this filter and still show 1, or the reverse.
        If Me.isCartCHK.IsChecked Then
            cmd_SO.CommandText += " AND soh.count_items > 1"
        End If

        ' When the box is checked, the picker values are used and validated; otherwise the fixed
        ' two-month window below applies.
        If Me.chb_FilterByDate.Checked = True Then

            ' Both are zero-padded yyyy-MM-dd strings, so comparing them as text gives date order.
            If _dateStartFormated > _dateEndFormated Then

                ' The grid was already cleared above, so leaving here shows an empty grid with
                ' both pickers reset to today.
                DateTimePicker1.Value = Today
                DateTimePicker2.Value = Today
                Application.UseWaitCursor = False
                RadMessageBox.Show("La fecha final debe ser posterior a la inicial.", "Fecha incorrecta", MessageBoxButtons.OK, RadMessageIcon.Error)

                Exit Sub

            End If
        Else
            ' "0" marks the date filter as off for the test below.
            _dateStartFormated = "0"
            _dateEndFormated = "0"
        End If

        ' Both strings are "0" only when the date filter is off, so this test selects between a
        ' picked range and the default window.
        If _dateStartFormated <> "0" And _dateEndFormated <> "0" Then
            If (_dateStartFormated = _dateEndFormated) Then
                ' When start and end are the same day, that day is matched as a text pattern on
                ' date_add.
                cmd_SO.CommandText += " AND sod.date_add like '%" + _dateStartFormated + "%'"
            Else
                ' For example, 2024-03-01 to 2024-03-03 gives date_add >= '2024-03-01' and <
                ' 2024-03-04. That covers three whole days, including every time on the end day.
                cmd_SO.CommandText += " AND sod.date_add >= '" + _dateStartFormated + "' AND sod.date_add < DATE_ADD('" + _dateEndFormated + "', INTERVAL 1 DAY)"
            End If
        Else
            ' Without the date filter, only lines added in the last two months are searched.
            cmd_SO.CommandText += " AND sod.date_add >= DATE_SUB(CURDATE(), INTERVAL 2 MONTH)"
        End If

        ' Lines for product 30100 never appear in this list, whatever the filters.
        cmd_SO.CommandText += " AND p.product_id <> 30100"

        ' Ascending, so the oldest lines come first until the user sorts the grid. Printing and
        ' export follow the grid order.
        cmd_SO.CommandText += " ORDER BY sod.date_add "

        ' All clauses and parameters go to the database in one call, and the rows are read from
        ' the first table of the returned set.
        Dim ds_SO As DataSet = ModelMain._GetDataSet(cmd_SO, "ds_orderlist")
        Dim dataRows_count As Integer = ds_SO.Tables(0).Rows.Count

        ' The wait cursor is cleared before the no-result box, so the message is not shown with a
        ' busy cursor.
        Application.UseWaitCursor = False

        ' With no results, the grid stays empty from the clearing above.
        If dataRows_count <= 0 Then

            ' With zero rows, the grid also has no columns, because they were cleared before the
            ' query and are created only further down.
            GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Exit Sub

        Else

            GroupBox2.Text = "Resultado: " + dataRows_count.ToString + " registros"

        End If

        ' With AutoGenerateColumns off, only the columns set up below exist. Other query fields
        ' stay in the table without a column, and Cells(name) works only for names defined here.
        DataGridView1.AutoGenerateColumns = False
        ' ColumnCount 43 creates text columns 0 to 42. Inserting the check box at index 0 then
        ' shifts them to 1 to 43, so the grid ends with 44 columns. Adding or removing a column
        ' means changing this count, every index below, and the column numbers tested in
        ' CellDoubleClick.
        DataGridView1.ColumnCount = 43

        ' The check box column has no DataPropertyName, so its ticks live only in the grid and
        ' vanish on the next search. The label print loops read it by the name "chk", the
        ' pick-ticket print by index, and the export by index 0.
        Dim SelectAllCHECK As New DataGridViewCheckBoxColumn
        SelectAllCHECK.HeaderText = ""
        SelectAllCHECK.Width = 25
        SelectAllCHECK.Name = "chk"
        DataGridView1.Columns.Insert(0, SelectAllCHECK)

        DataGridView1.Columns(1).Name = "count_items"
        DataGridView1.Columns(1).HeaderText = "#Items"
        ' The column is named count_items but bound to count_items_2. Every Cells("count_items")
        ' read in this form, for the colouring and the cart tab of the detail form, therefore gets
        ' count_items_2. For customer 27 that is the number of headers sharing the
        ' shipping_id_number; for the others it equals count_items.
        DataGridView1.Columns(1).DataPropertyName = "count_items_2"
        DataGridView1.Columns(1).Width = 10
        DataGridView1.Columns(1).ReadOnly = True
        DataGridView1.Columns(1).Visible = True

        ' sale_order_id sits at index 2, the column number CellDoubleClick tests to open the
        ' detail form.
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

        DataGridView1.Columns(4).Name = "shipping_status"
        DataGridView1.Columns(4).HeaderText = "EstatusCanal"
        DataGridView1.Columns(4).DataPropertyName = "shipping_status"
        DataGridView1.Columns(4).ReadOnly = True
        DataGridView1.Columns(4).Width = 50

        DataGridView1.Columns(5).Name = "reference_order_number"
        DataGridView1.Columns(5).HeaderText = "OrdenCanal"
        DataGridView1.Columns(5).DataPropertyName = "reference_order_number"
        DataGridView1.Columns(5).Width = 70
        DataGridView1.Columns(5).ReadOnly = True

        ' product_id sits at index 6, shown as "SKU". Double-clicking it opens the product form.
        DataGridView1.Columns(6).Name = "product_id"
        DataGridView1.Columns(6).HeaderText = "SKU"
        DataGridView1.Columns(6).DataPropertyName = "product_id"
        DataGridView1.Columns(6).Width = 50
        DataGridView1.Columns(6).ReadOnly = True

        DataGridView1.Columns(7).Name = "seller_sku"
        DataGridView1.Columns(7).HeaderText = "SellerSku"
        DataGridView1.Columns(7).DataPropertyName = "seller_sku"
        DataGridView1.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(7).Resizable = DataGridViewTriState.True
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

        ' The quantity cell is the one CellFormatting turns violet when flag_package_quantity is
        ' "1".
        DataGridView1.Columns(10).Name = "quantity"
        DataGridView1.Columns(10).HeaderText = "Cant"
        DataGridView1.Columns(10).DataPropertyName = "quantity"
        DataGridView1.Columns(10).Width = 30
        DataGridView1.Columns(10).ReadOnly = True

        ' Inv shows qty_available, the summed quantity in warehouse 1 for location types 1 and 6.
        ' It is empty when the product has no such location rows, because SUM over nothing is
        ' NULL.
        DataGridView1.Columns(11).Name = "qty_available"
        DataGridView1.Columns(11).HeaderText = "Inv"
        DataGridView1.Columns(11).DataPropertyName = "qty_available"
        DataGridView1.Columns(11).Width = 30
        DataGridView1.Columns(11).ReadOnly = True
        DataGridView1.Columns(11).Visible = True

        ' InvFBL is the same sum for warehouse 3 and location type 8.
        DataGridView1.Columns(12).Name = "qty_available_fbl"
        DataGridView1.Columns(12).HeaderText = "InvFBL"
        DataGridView1.Columns(12).DataPropertyName = "qty_available_fbl"
        DataGridView1.Columns(12).Width = 30
        DataGridView1.Columns(12).ReadOnly = True
        DataGridView1.Columns(12).Visible = True

        ' This column shows sod.flag under the name purchase_order_id. It is the same field the
        ' text search matches, and the PO status column looks up a status for this id and the
        ' line's product.
        DataGridView1.Columns(13).Name = "purchase_order_id"
        DataGridView1.Columns(13).HeaderText = "#PO_iD"
        DataGridView1.Columns(13).DataPropertyName = "purchase_order_id"
        DataGridView1.Columns(13).Width = 70
        DataGridView1.Columns(13).ReadOnly = True

        DataGridView1.Columns(14).Name = "purchase_line_status_id"
        DataGridView1.Columns(14).HeaderText = "#PO_Estatus"
        DataGridView1.Columns(14).DataPropertyName = "purchase_line_status_id"
        DataGridView1.Columns(14).Width = 70
        DataGridView1.Columns(14).ReadOnly = True

        DataGridView1.Columns(15).Name = "user_name"
        DataGridView1.Columns(15).HeaderText = "Usuario"
        DataGridView1.Columns(15).DataPropertyName = "user_name"
        DataGridView1.Columns(15).Width = 70
        DataGridView1.Columns(15).ReadOnly = True

        DataGridView1.Columns(16).Name = "date_add"
        DataGridView1.Columns(16).HeaderText = "FechaCreacion"
        DataGridView1.Columns(16).DataPropertyName = "date_add"
        DataGridView1.Columns(16).Width = 70
        DataGridView1.Columns(16).ReadOnly = True

        DataGridView1.Columns(17).Name = "mediation_status"
        DataGridView1.Columns(17).HeaderText = "EstatusMediacion"
        DataGridView1.Columns(17).DataPropertyName = "mediation_status"
        DataGridView1.Columns(17).Width = 70
        DataGridView1.Columns(17).ReadOnly = True

        DataGridView1.Columns(18).Name = "customer_name"
        DataGridView1.Columns(18).HeaderText = "Cliente"
        DataGridView1.Columns(18).DataPropertyName = "customer_name"
        DataGridView1.Columns(18).Width = 70
        DataGridView1.Columns(18).ReadOnly = True

        DataGridView1.Columns(19).Name = "carrier_name"
        DataGridView1.Columns(19).HeaderText = "Paqueteria"
        DataGridView1.Columns(19).DataPropertyName = "carrier_name"
        DataGridView1.Columns(19).Width = 70
        DataGridView1.Columns(19).ReadOnly = True

        ' TrackingNumber sits at index 20. Double-clicking it passes the value to the tracking
        ' dialog.
        DataGridView1.Columns(20).Name = "tracking_number"
        DataGridView1.Columns(20).HeaderText = "TrackingNumber"
        DataGridView1.Columns(20).DataPropertyName = "tracking_number"
        DataGridView1.Columns(20).Width = 70
        DataGridView1.Columns(20).ReadOnly = True

        DataGridView1.Columns(21).Name = "carrier_shipping_status"
        DataGridView1.Columns(21).HeaderText = "EstatusPaqueteria"
        DataGridView1.Columns(21).DataPropertyName = "carrier_shipping_status"
        DataGridView1.Columns(21).Width = 70
        DataGridView1.Columns(21).ReadOnly = True

        DataGridView1.Columns(22).Name = "carrier_date_tracking"
        DataGridView1.Columns(22).HeaderText = "Fecha estatus paqueteria"
        DataGridView1.Columns(22).DataPropertyName = "carrier_date_tracking"
        DataGridView1.Columns(22).Width = 70
        DataGridView1.Columns(22).ReadOnly = True

        ' The line id is hidden but still bound. Both print handlers read it by name, and the
        ' export writes it like any other column.
        DataGridView1.Columns(23).Name = "sale_order_detail_id"
        DataGridView1.Columns(23).HeaderText = "Linea"
        DataGridView1.Columns(23).DataPropertyName = "sale_order_detail_id"
        DataGridView1.Columns(23).Width = 70
        DataGridView1.Columns(23).ReadOnly = True
        DataGridView1.Columns(23).Visible = False

        DataGridView1.Columns(24).Name = "warehouse_name"
        DataGridView1.Columns(24).HeaderText = "Almacen"
        DataGridView1.Columns(24).DataPropertyName = "warehouse_name"
        DataGridView1.Columns(24).Width = 70
        DataGridView1.Columns(24).ReadOnly = True

        ' customer_id is hidden but drives the colouring, the label Select Case and the detail
        ' form's CustomerIdLBL.
        DataGridView1.Columns(25).Name = "customer_id"
        DataGridView1.Columns(25).HeaderText = "customerid"
        DataGridView1.Columns(25).DataPropertyName = "customer_id"
        DataGridView1.Columns(25).Width = 70
        DataGridView1.Columns(25).ReadOnly = True
        DataGridView1.Columns(25).Visible = False

        DataGridView1.Columns(26).Name = "shipping_recipient"
        DataGridView1.Columns(26).HeaderText = "ShippingRecipient"
        DataGridView1.Columns(26).DataPropertyName = "shipping_recipient"
        DataGridView1.Columns(26).Width = 10
        DataGridView1.Columns(26).ReadOnly = True
        DataGridView1.Columns(26).Visible = False

        ' The shipping id shown as CartNo. is sent to the label downloads, with "0" in place of
        ' DBNull.
        DataGridView1.Columns(27).Name = "shipping_id_number"
        DataGridView1.Columns(27).HeaderText = "CartNo."
        DataGridView1.Columns(27).DataPropertyName = "shipping_id_number"
        DataGridView1.Columns(27).Width = 10
        DataGridView1.Columns(27).ReadOnly = True
        DataGridView1.Columns(27).Visible = True

        DataGridView1.Columns(28).Name = "codebar"
        DataGridView1.Columns(28).HeaderText = "Barcode"
        DataGridView1.Columns(28).DataPropertyName = "codebar"
        DataGridView1.Columns(28).Width = 10
        DataGridView1.Columns(28).ReadOnly = True
        DataGridView1.Columns(28).Visible = False

        DataGridView1.Columns(29).Name = "is_kit"
        DataGridView1.Columns(29).HeaderText = "is_kit"
        DataGridView1.Columns(29).DataPropertyName = "is_kit"
        DataGridView1.Columns(29).Width = 10
        DataGridView1.Columns(29).ReadOnly = True
        DataGridView1.Columns(29).Visible = False

        DataGridView1.Columns(30).Name = "sale_order_status_id"
        DataGridView1.Columns(30).HeaderText = "sale_order_status_id"
        DataGridView1.Columns(30).DataPropertyName = "sale_order_status_id"
        DataGridView1.Columns(30).Width = 10
        DataGridView1.Columns(30).ReadOnly = True
        DataGridView1.Columns(30).Visible = False

        DataGridView1.Columns(31).Name = "supplier_id"
        DataGridView1.Columns(31).HeaderText = "supplier_id"
        DataGridView1.Columns(31).DataPropertyName = "supplier_id"
        DataGridView1.Columns(31).Width = 10
        DataGridView1.Columns(31).ReadOnly = True
        DataGridView1.Columns(31).Visible = False

        DataGridView1.Columns(32).Name = "warehouse_type_id"
        DataGridView1.Columns(32).HeaderText = "warehouse_type_id"
        DataGridView1.Columns(32).DataPropertyName = "warehouse_type_id"
        DataGridView1.Columns(32).Width = 70
        DataGridView1.Columns(32).ReadOnly = True
        DataGridView1.Columns(32).Visible = False

        DataGridView1.Columns(33).Name = "location_id"
        DataGridView1.Columns(33).HeaderText = "location_id"
        DataGridView1.Columns(33).DataPropertyName = "location_id"
        DataGridView1.Columns(33).Width = 70
        DataGridView1.Columns(33).ReadOnly = True
        DataGridView1.Columns(33).Visible = False

        DataGridView1.Columns(34).Name = "location_id_kit"
        DataGridView1.Columns(34).HeaderText = "location_id_kit"
        DataGridView1.Columns(34).DataPropertyName = "location_id_kit"
        DataGridView1.Columns(34).Width = 70
        DataGridView1.Columns(34).ReadOnly = True
        DataGridView1.Columns(34).Visible = False

        DataGridView1.Columns(35).Name = "cost_tax_inc"
        DataGridView1.Columns(35).HeaderText = "cost_tax_inc"
        DataGridView1.Columns(35).DataPropertyName = "cost_tax_inc"
        DataGridView1.Columns(35).Width = 70
        DataGridView1.Columns(35).ReadOnly = True
        DataGridView1.Columns(35).Visible = False

        DataGridView1.Columns(36).Name = "cost_tax_exc"
        DataGridView1.Columns(36).HeaderText = "cost_tax_exc"
        DataGridView1.Columns(36).DataPropertyName = "cost_tax_exc"
        DataGridView1.Columns(36).Width = 70
        DataGridView1.Columns(36).ReadOnly = True
        DataGridView1.Columns(36).Visible = False

        DataGridView1.Columns(37).Name = "location_name"
        DataGridView1.Columns(37).HeaderText = "Ubicacion"
        DataGridView1.Columns(37).DataPropertyName = "location_name"
        DataGridView1.Columns(37).Width = 70
        DataGridView1.Columns(37).ReadOnly = True

        DataGridView1.Columns(38).Name = "product_avg_cost"
        DataGridView1.Columns(38).HeaderText = "product_avg_cost"
        DataGridView1.Columns(38).DataPropertyName = "product_avg_cost"
        DataGridView1.Columns(38).Width = 70
        DataGridView1.Columns(38).ReadOnly = True
        DataGridView1.Columns(38).Visible = False

        DataGridView1.Columns(39).Name = "package_quantity"
        DataGridView1.Columns(39).HeaderText = "CantxEmpaque"
        DataGridView1.Columns(39).DataPropertyName = "package_quantity"
        DataGridView1.Columns(39).Width = 70
        DataGridView1.Columns(39).ReadOnly = True
        DataGridView1.Columns(39).Visible = True

        DataGridView1.Columns(40).Name = "flag_package_quantity"
        DataGridView1.Columns(40).HeaderText = "flag_package_quantity"
        DataGridView1.Columns(40).DataPropertyName = "flag_package_quantity"
        DataGridView1.Columns(40).Width = 70
        DataGridView1.Columns(40).ReadOnly = True
        DataGridView1.Columns(40).Visible = False

        DataGridView1.Columns(41).Name = "combination"
        DataGridView1.Columns(41).HeaderText = "combination"
        DataGridView1.Columns(41).DataPropertyName = "combination"
        DataGridView1.Columns(41).Width = 70
        DataGridView1.Columns(41).ReadOnly = True
        DataGridView1.Columns(41).Visible = False


        DataGridView1.Columns(42).Name = "unit_price_tax_inc"
        DataGridView1.Columns(42).HeaderText = "unit_price_tax_inc"
        DataGridView1.Columns(42).DataPropertyName = "unit_price_tax_inc"
        DataGridView1.Columns(42).Width = 70
        DataGridView1.Columns(42).ReadOnly = True
        DataGridView1.Columns(42).Visible = False

        ' shipping_type takes the last index, 43, which is ColumnCount 43 plus the inserted check
        ' box. CellFormatting compares its value with "PreVenta".
        DataGridView1.Columns(43).Name = "shipping_type"
        DataGridView1.Columns(43).HeaderText = "TML"
        DataGridView1.Columns(43).DataPropertyName = "shipping_type"
        DataGridView1.Columns(43).ReadOnly = True
        DataGridView1.Columns(43).Width = 50

        ' Binding comes last so each prepared column takes its data through DataPropertyName.
        DataGridView1.DataSource = ds_SO.Tables(0)

        ' The query status text is reset only on this path, after a successful bind.
        MDIParent1.MDIMessage_lbl.Text = "..."
    End Sub

    ''' <summary>
    ''' Colours are written to each cell's Style, which stays on the cell after formatting ends.
    ''' Most branches below therefore set an explicit White as well, so a cell does not keep a
    ''' colour from an earlier pass when its row's values no longer call for it.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting

        ' Row index -1 is the header row, which has no data cells to colour.
        If e.RowIndex >= 0 Then

            ' CellFormatting runs for every cell. The body runs only for column 1, so once per
            ' row, and from there it styles other cells of the same row.
            If e.ColumnIndex = 1 Then

                ' This guards a moment when the grid has columns but not this one yet.
                If DataGridView1.Columns("mediation_status") Is Nothing Then
                Else

                    ' mediation_status is read from the visible EstatusMediacion column of the
                    ' same row, not from the cell being formatted.
                    Dim [String] As String = CStr(DataGridView1.Rows(e.RowIndex).Cells("mediation_status").Value)
                    ' The order id cell is coloured by mediation status: opened claims or disputes
                    ' red, closed ones light yellow, returns sky blue, anything else white.
                    If [String] = "claim_opened" Or [String] = "dispute_opened" Then
                        DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.IndianRed
                    ElseIf [String] = "claim_closed" Or [String] = "dispute_closed" Then
                        DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.LightYellow
                    ElseIf [String] = "return_opened" Or [String] = "return_closed" Then
                        DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.LightSkyBlue
                    Else
                        DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.White
                    End If

                End If
                'quantity multi-package
                If IsDBNull(DataGridView1.Rows(e.RowIndex).Cells("flag_package_quantity").Value) Then

                    DataGridView1.Rows(e.RowIndex).Cells("quantity").Style.BackColor = Color.White

                Else
                    ' flag_package_quantity is "1" when quantity exceeds a non-zero
                    ' package_quantity, and such quantities are shown violet. For example,
                    ' quantity 12 with package_quantity 10 is flagged, and package_quantity 0
                    ' never is.
                    If DataGridView1.Rows(e.RowIndex).Cells("flag_package_quantity").Value = "1" Then
                        DataGridView1.Rows(e.RowIndex).Cells("quantity").Style.BackColor = Color.BlueViolet
                    Else
                        DataGridView1.Rows(e.RowIndex).Cells("quantity").Style.BackColor = Color.White
                    End If
                End If

                ' This is the same missing-column guard as for mediation_status, applied before
                ' the is_kit cell is read.
                If DataGridView1.Columns("is_kit") Is Nothing Then

                Else
                    If IsDBNull(DataGridView1.Rows(e.RowIndex).Cells("is_kit").Value) Then

                    Else
                        ' Kit lines get beige SKU and name cells.
                        Dim [String] As Integer = DataGridView1.Rows(e.RowIndex).Cells("is_kit").Value
                        If [String] = 1 Then
                            DataGridView1.Rows(e.RowIndex).Cells("seller_sku").Style.BackColor = Color.Beige
                            DataGridView1.Rows(e.RowIndex).Cells("product_name").Style.BackColor = Color.Beige
                        Else
                            DataGridView1.Rows(e.RowIndex).Cells("seller_sku").Style.BackColor = Color.White
                            DataGridView1.Rows(e.RowIndex).Cells("product_name").Style.BackColor = Color.White
                        End If

                    End If
                End If

                ' For customers 27, 87 and 86, a count above 1 turns the count cell orange-red.
                ' Through the column binding, that count is count_items_2.
                If DataGridView1.Rows(e.RowIndex).Cells("customer_id").Value = "27" Or DataGridView1.Rows(e.RowIndex).Cells("customer_id").Value = "87" Or DataGridView1.Rows(e.RowIndex).Cells("customer_id").Value = "86" Then
                    ' AndAlso stops the numeric comparison from running on DBNull, which the count
                    ' can be when the header row is missing.
                    If Not IsDBNull(DataGridView1.Rows(e.RowIndex).Cells("count_items").Value) AndAlso DataGridView1.Rows(e.RowIndex).Cells("count_items").Value > 1 Then
                        DataGridView1.Rows(e.RowIndex).Cells("count_items").Style.BackColor = Color.OrangeRed
                    Else
                        DataGridView1.Rows(e.RowIndex).Cells("count_items").Style.BackColor = Color.White
                    End If
                Else
                    DataGridView1.Rows(e.RowIndex).Cells("count_items").Style.BackColor = Color.White
                End If

                ' PreVenta lines get green text on the order id. This is a fore colour, so it
                ' combines with any background set by the mediation colouring.
                If DataGridView1.Rows(e.RowIndex).Cells("shipping_type").Value = "PreVenta" Then
                    DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.ForeColor = Color.Green
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Prints one pick ticket per ticked row, in grid order. A DBNull order id or line id makes
    ''' CInt throw, and nothing here catches it.
    ''' </summary>
    Private Sub PrintPTKBtn_Click(sender As Object, e As EventArgs) Handles PrintPTKBtn.Click

        Dim _sale_order_id As Integer
        Dim _sale_order_detail_id As Integer

        ' Rows are visited by index, so tickets follow the grid's current sort order.
        For row As Integer = 0 To DataGridView1.Rows.Count - 1
            ' The check box cell is Nothing until ticked once, and VB reads that as False, so
            ' untouched rows are skipped.
            If DataGridView1.Rows(row).Cells("chk").Value Then

                _sale_order_id = CInt(DataGridView1.Rows(row).Cells("sale_order_id").Value)
                _sale_order_detail_id = CInt(DataGridView1.Rows(row).Cells("sale_order_detail_id").Value)

                ' Most cell values are passed as they are, including DBNull for empty cells,
                ' followed by the fixed text "---". Only the two ids are converted first.
                ModelWarehouse._getPTK_Laser(_sale_order_id, _sale_order_detail_id, DataGridView1.Rows(row).Cells("customer_id").Value, DataGridView1.Rows(row).Cells("reference_order_number").Value, DataGridView1.Rows(row).Cells("seller_sku").Value, DataGridView1.Rows(row).Cells("product_name").Value, DataGridView1.Rows(row).Cells("supplier_name").Value, DataGridView1.Rows(row).Cells("date_add").Value, DataGridView1.Rows(row).Cells("quantity").Value, DataGridView1.Rows(row).Cells("carrier_name").Value, DataGridView1.Rows(row).Cells("tracking_number").Value, DataGridView1.Rows(row).Cells("shipping_recipient").Value, "---")

            End If
        Next row

    End Sub


    ''' <summary>
    ''' The label source is chosen by customer_id. Customers not listed in the Select Case get no
    ''' label and no message.
    ''' </summary>
    Private Sub BtnPrintLabel_Click(sender As Object, e As EventArgs) Handles BtnPrintLabel.Click

        Dim sale_order_id,
            sale_order_detail_id,
            _product_id,
            _quantity As Integer

        Dim _carrier,
            _shipping_id_number,
            _reference_order_number,
            _seller_sku As String

        ' One exception ends the loop: rows after the failing one are not processed, and the
        ' message names the error, not the row.
        Try
            ' For Each walks the rows in display order, like the pick-ticket loop.
            For Each row As DataGridViewRow In DataGridView1.Rows

                If row.Cells("chk").Value Then

                    sale_order_id = CInt(row.Cells("sale_order_id").Value)
                    sale_order_detail_id = CInt(row.Cells("sale_order_detail_id").Value)

                    ' A DBNull shipping id is passed as "0".
                    If IsDBNull(row.Cells("shipping_id_number").Value) Then
                        _shipping_id_number = "0"
                    Else
                        ' The cell value is converted implicitly to String here, with no further
                        ' checks.
                        _shipping_id_number = row.Cells("shipping_id_number").Value
                    End If

                    ' reference_order_number is read without a DBNull check. Only the customer 23,
                    ' 80/103 and 81 branches pass this variable on.
                    _reference_order_number = row.Cells("reference_order_number").Value
                    _product_id = CInt(row.Cells("product_id").Value)
                    _seller_sku = row.Cells("seller_sku").Value
                    _quantity = CInt(row.Cells("quantity").Value)

                    ' The cell value is compared with whole numbers. Customers 27, 87 and 86
                    ' download and then print, as do 23, 80 and 103, while 81 only downloads. Any
                    ' other customer falls through with no action, but the one-second pause below
                    ' still runs for that row.
                    Select Case row.Cells("customer_id").Value
                        Case 27, 87, 86
                            If IsDBNull(row.Cells("carrier_name").Value) Then
                                _carrier = ""
                            Else
                                _carrier = row.Cells("carrier_name").Value
                            End If
                            ' Printing happens only when the download returns True.
                            If ModelWarehouse._download_MLLabel_BETA(sale_order_id, _shipping_id_number,
                                        row.Cells("product_id").Value, row.Cells("seller_sku").Value,
                                        row.Cells("quantity").Value, "--NA--") Then
                                ' InStr compares case-sensitively here, which is why both "Fedex"
                                ' and "FedEx" are tested. A value like "FEDEX" takes the last
                                ' branch.
                                If InStr(1, _carrier, "Fedex") > 0 Or InStr(1, _carrier, "FedEx") > 0 Then
                                    ModelWarehouse._printLabel_Laser(sale_order_id, 1, "2-2", True)
                                ElseIf InStr(1, _carrier, "UPS") > 0 Or InStr(1, _carrier, "UPS") > 0 Then
                                    ModelWarehouse._printLabel_Laser(sale_order_id, 1, "2-2", True)
                                Else
                                    ModelWarehouse._printLabel_Laser(sale_order_id, 1, "2-3", False)
                                End If
                            End If

                        ' Customer 23's download also takes the reference order number. Printing
                        ' runs only when the download returns True, with arguments 2 and "1-1".
                        Case 23

                            If ModelWarehouse._download_LNLabel_BETA(sale_order_id, _shipping_id_number,
                            _reference_order_number, row.Cells("product_id").Value, row.Cells("seller_sku").Value, row.Cells("quantity").Value) Then

                                ModelWarehouse._printLabel_Laser(sale_order_id, 2, "1-1", False)

                            End If

                        ' For customer 81 there is only the download call. Its result is not
                        ' tested, and no print call follows in this handler.
                        Case 81
                            'Wal-Mart
                            ModelWarehouse._downloadB64_WMLabel_BETA(sale_order_id, _reference_order_number, _product_id, _seller_sku, _quantity)

                        ' Customers 80 and 103 share one download routine, which receives
                        ' customer_id as its last argument. Printing uses the same 2 and "1-1"
                        ' arguments as customer 23.
                        Case 80, 103

                            If ModelWarehouse._download_CSLabel(sale_order_id, _reference_order_number, _
                                    row.Cells("product_id").Value, row.Cells("seller_sku").Value, row.Cells("quantity").Value, "---", row.Cells("customer_id").Value) Then

                                ModelWarehouse._printLabel_Laser(sale_order_id, 2, "1-1", False)

                            End If

                    End Select

                    ' This pauses one second after each ticked row, on the UI thread. Thirty
                    ' ticked rows take at least thirty seconds, and the form does not respond
                    ' meanwhile.
                    Threading.Thread.Sleep(1000)

                End If

            Next row
        Catch ex As Exception
            ' The message shows the exception text and its stack trace, then the handler ends with
            ' the remaining rows unprocessed.
            RadMessageBox.Show(ex.Message + System.Environment.NewLine + ex.StackTrace, "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
        End Try


    End Sub

    ''' <summary>
    ''' ShowDialog on the default form instance blocks until that dialog is closed.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs)

        WarehouseFedexCrawler.ShowDialog()

    End Sub

    ''' <summary>
    ''' Ticks every row in the grid.
    ''' </summary>
    Private Sub LinkSelectAll_LinkClicked_1(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        ' Ticks are set by value only. They take effect on the next print, label or export run,
        ' which all read the chk column.
        For i = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i).Cells("chk").Value = True
        Next
    End Sub

    ''' <summary>
    ''' Setting False clears every tick, so the print and export loops skip every row until rows are
    ''' ticked again.
    ''' </summary>
    Private Sub LinkUnselectAll_LinkClicked_1(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        For i = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i).Cells("chk").Value = False
        Next
    End Sub

    Private Sub SearchTxt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles SearchTxt.KeyPress

        ' Enter runs the same search as the Buscar button.
        If e.KeyChar = Convert.ToChar(13) Then

            _SearchWarehouseDeliveryOrderList()

        End If
    End Sub

    ''' <summary>
    ''' The double-clicked column decides the action: 2 opens the order detail, 6 the product, 11 to
    ''' 15 stock by location, 20 tracking. Every branch reads its values from CurrentRow.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick

        ' After the check box shift, column 2 is sale_order_id. Double-clicking it copies the
        ' current row into the detail form and opens that form modally.
        If e.ColumnIndex = 2 Then


            ' The order id is converted to Integer here and written to SaleOrderIdTxt last, just
            ' before the form is shown.
            Dim cod_id As Integer = DataGridView1.CurrentRow.Cells("sale_order_id").Value

            ' Values are copied into the controls of the default SaleOrderDetailForm instance
            ' before ShowDialog, so they are already in place when that form opens.
            SaleOrderDetailForm.SaleOrderDetailIdLBL.Text = DataGridView1.CurrentRow.Cells("sale_order_detail_id").Value
            SaleOrderDetailForm.CustomerIdLBL.Text = DataGridView1.CurrentRow.Cells("customer_id").Value
            SaleOrderDetailForm.ProductNameTxt.Text = DataGridView1.CurrentRow.Cells("product_name").Value
            SaleOrderDetailForm.SaleOrderStatusIdTxt.Text = DataGridView1.CurrentRow.Cells("sale_order_status_id").Value
            SaleOrderDetailForm.SaleOrderStatusNameTxt.Text = DataGridView1.CurrentRow.Cells("status_name").Value

            If IsDBNull(DataGridView1.CurrentRow.Cells("shipping_recipient").Value) Then
                SaleOrderDetailForm.PaymentNameTxt.Text = "NA"
            Else
                SaleOrderDetailForm.PaymentNameTxt.Text = DataGridView1.CurrentRow.Cells("shipping_recipient").Value
            End If

            If IsDBNull(DataGridView1.CurrentRow.Cells("shipping_id_number").Value) Then
                SaleOrderDetailForm.ShippingIdNumberTxt.Text = CStr(0)
            Else
                SaleOrderDetailForm.ShippingIdNumberTxt.Text = DataGridView1.CurrentRow.Cells("shipping_id_number").Value
            End If
            SaleOrderDetailForm.SODateAddTxt.Text = DataGridView1.CurrentRow.Cells("date_add").Value.ToString
            SaleOrderDetailForm.ProductIdTXT.Text = DataGridView1.CurrentRow.Cells("product_id").Value
            SaleOrderDetailForm.SellerSkuTxt.Text = DataGridView1.CurrentRow.Cells("seller_sku").Value
            SaleOrderDetailForm.SupplierNameTxt.Text = DataGridView1.CurrentRow.Cells("supplier_name").Value
            SaleOrderDetailForm.QuantityTxt.Text = DataGridView1.CurrentRow.Cells("quantity").Value
            SaleOrderDetailForm.SupplierIdTxt.Text = DataGridView1.CurrentRow.Cells("supplier_id").Value
            ' Both cost fields are always set to "0" here. The row's cost_tax_exc and cost_tax_inc
            ' cells are not passed on.
            SaleOrderDetailForm.CostTaxExcTxt.Text = CStr(0)
            SaleOrderDetailForm.CostTaxIncTxt.Text = CStr(0)

            If IsDBNull(DataGridView1.CurrentRow.Cells("product_avg_cost").Value) Then
                SaleOrderDetailForm.ProductAvgCostTxt.Text = "0"
            Else
                SaleOrderDetailForm.ProductAvgCostTxt.Text = DataGridView1.CurrentRow.Cells("product_avg_cost").Value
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
            If IsDBNull(DataGridView1.CurrentRow.Cells("shipping_status").Value) Then
                SaleOrderDetailForm.ShippingStatus.Text = ""
            Else
                SaleOrderDetailForm.ShippingStatus.Text = DataGridView1.CurrentRow.Cells("shipping_status").Value
            End If

            If IsDBNull(DataGridView1.CurrentRow.Cells("is_kit").Value) Then
                ' Lines whose is_kit is DBNull or 0 lose the kit tab.
                SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage2")
                SaleOrderDetailForm.isKitLBL.Text = CStr(0)
            Else
                If DataGridView1.CurrentRow.Cells("is_kit").Value = 0 Then
                    SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage2")
                    SaleOrderDetailForm.isKitLBL.Text = CStr(0)
                Else
                    SaleOrderDetailForm.isKitLBL.Text = CStr(1)
                End If
            End If

            If IsDBNull(DataGridView1.CurrentRow.Cells("count_items").Value) Then
                ' Lines whose count is DBNull or at most 1 lose the cart tab. Through the column
                ' binding, that value is count_items_2.
                SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage3")
                SaleOrderDetailForm.isCartLBL.Text = CStr(0)
            Else
                If DataGridView1.CurrentRow.Cells("count_items").Value <= 1 Then
                    SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage3")
                    SaleOrderDetailForm.isCartLBL.Text = CStr(0)
                Else
                    SaleOrderDetailForm.isCartLBL.Text = CStr(1)
                End If
            End If

            ' This only records whether any mediation status exists, as "1" or "0", not which one.
            If IsDBNull(DataGridView1.CurrentRow.Cells("mediation_status").Value) Then
                SaleOrderDetailForm.MediationStatusTxt.Text = "0"
            Else
                SaleOrderDetailForm.MediationStatusTxt.Text = "1"
            End If
            SaleOrderDetailForm.SaleOrderIdTxt.Text = cod_id

            ' ShowDialog blocks this handler until the detail form closes. The column tests below
            ' run after that and match nothing, since the column was 2.
            SaleOrderDetailForm.ShowDialog()

        End If

        ' Columns 11 to 15 (Inv, InvFBL, #PO_iD, #PO_Estatus, Usuario) all open the
        ' stock-by-location dialog for the row's product.
        If e.ColumnIndex = 11 Or e.ColumnIndex = 12 Or e.ColumnIndex = 13 Or e.ColumnIndex = 14 Or e.ColumnIndex = 15 Then

            ' The product id is passed as text through a public field of the dialog's default
            ' instance before it opens modally.
            Dim product_id As String = DataGridView1.CurrentRow.Cells("product_id").Value
            WarehouseInventoryListStockLocation.product_id = product_id
            WarehouseInventoryListStockLocation.ShowDialog()

        End If

        ' Column 6 is product_id and opens the product form.
        If e.ColumnIndex = 6 Then
            Dim variable1 As String
            variable1 = DataGridView1.CurrentRow.Cells("product_id").Value
            ' The product form gets the id through its text box and then opens modally.
            ProductFormfrm.TXTProductID.Text = variable1
            ProductFormfrm.ShowDialog()
        End If

        ' Column 20 is TrackingNumber. Its value is copied into ShippmentTracking.tracking_number
        ' before the dialog opens.
        If e.ColumnIndex = 20 Then
            Dim track_no As String
            track_no = DataGridView1.CurrentRow.Cells("tracking_number").Value
            ShippmentTracking.tracking_number = track_no
            ShippmentTracking.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' Exports the ticked rows to a semicolon-separated file. The header holds column names and
    ''' includes hidden columns and the check box column.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        Dim dia As DateTime
        dia = DateTime.Now

        ' The export folder is fixed on drive C: and is created on first use.
        Dim carpeta As String = "C:\MerchantExportCOL"

        If Not System.IO.Directory.Exists(carpeta) Then
            System.IO.Directory.CreateDirectory(carpeta)
        End If

        ' The name uses the padded date and time to the second. For example, 7 March 2024 at
        ' 14:45:00 gives picking_20240307144500.txt. CreateText replaces an existing file of the
        ' same name.
        Dim w As IO.StreamWriter = IO.File.CreateText(carpeta & "\picking_" & dia.ToString("yyyyMMddHHmmss") & ".txt")
        Dim separator = ";"
        ' After a search with results there are 44 columns, so maxColindex is 43. With no columns,
        ' it is -1 and both column loops run zero times, leaving an empty header line.
        Dim maxColindex = DataGridView1.Columns.Count - 1
        Dim colValue As String

        Dim line As New System.Text.StringBuilder
        ' This block always runs, so the header is written even when no row is ticked.
        If True Then
            For colIndex = 0 To maxColindex
                ' Separators are removed from names and values so every line keeps the same field
                ' count.
                line.Append(Replace(DataGridView1.Columns(colIndex).Name, separator, "") & IIf(colIndex < maxColindex, separator, ""))
            Next
            w.WriteLine(line)
        End If

        For rowindex As Integer = 0 To DataGridView1.Rows.Count - 1

            ' Cells(0) is the check box. With no row ticked, the file holds only the header.
            If DataGridView1.Rows(rowindex).Cells(0).Value Then
                ' The header's builder is reused, so it is cleared before each data row.
                line.Clear()
                For colIndex = 0 To maxColindex
                    ' Or evaluates both tests. A cell that is either DBNull or Nothing is written
                    ' as "NA". A row with three cells of "True", 5 and DBNull becomes "True;5;NA".
                    If IsDBNull(DataGridView1.Rows(rowindex).Cells(colIndex).Value) Or IsNothing(DataGridView1.Rows(rowindex).Cells(colIndex).Value) Then
                        ' DBNull or Nothing becomes "NA".
                        line.Append(Replace("NA", separator, "") & IIf(colIndex < maxColindex, separator, ""))
                    Else
                        colValue = DataGridView1.Rows(rowindex).Cells(colIndex).Value.ToString
                        ' CR and LF are removed so each grid row stays on one line of the file.
                        colValue = colValue.Replace(vbCr, "")
                        colValue = colValue.Replace(vbLf, "")
                        line.Append(Replace(colValue, separator, "") & IIf(colIndex < maxColindex, separator, ""))
                    End If
                Next
                w.WriteLine(line)
            End If

        Next

        ' The file is complete on disk only after Close, which flushes the writer; the message and
        ' folder opening come after it.
        w.Close()

        MsgBox("Se exporto correctamente")
        ' Opens the export folder once the file is closed.
        Process.Start("C:\MerchantExportCOL")

    End Sub


    ''' <summary>
    ''' When GetOrder returns Nothing, the second order shape is used through GetOrder2 and
    ''' ActualizaEstatus2. In both paths, shipping info is fetched from the order's shipping.id.
    ''' </summary>
    Private Sub ActualizaEstatus(ByVal modelomercadolibre As MerchantBLLWPF.Modelos.mdlMercadoLibre, ByVal reference_order_number As String)

        ' GetOrder returning Nothing is what selects the second order shape below.
        Dim liquidacion As MerchantBLLWPF.Modelos.clsPedidoMercadoLibre
        liquidacion = modelomercadolibre.GetOrder(reference_order_number)
        If liquidacion Is Nothing Then


            Dim liquidacion2 As MerchantBLLWPF.Modelos.clsPedidoMercadoLibre2
            liquidacion2 = modelomercadolibre.GetOrder2(reference_order_number)
            Dim infoenvio As MerchantBLLWPF.Modelos.ClsShipmentMercadoLibre
            ' The second shape's shipping id is passed to the same GetShipmentInfo call used on
            ' the first path.
            infoenvio = modelomercadolibre.GetShipmentInfo(liquidacion2.shipping.id)

            modelomercadolibre.ActualizaEstatus2(liquidacion2, infoenvio)

            ' Exit Sub stops the first-shape update below from also running for this order.
            Exit Sub

        End If
        Dim infoenvio1 As MerchantBLLWPF.Modelos.ClsShipmentMercadoLibre
        ' The first shape's shipping.id gives the shipment info, which is then passed to
        ' ActualizaEstatus with the order.
        infoenvio1 = modelomercadolibre.GetShipmentInfo(liquidacion.shipping.id)

        modelomercadolibre.ActualizaEstatus(liquidacion, infoenvio1)

    End Sub


    ''' <summary>
    ''' With more than one label (cont &gt; 1) the labels are merged. A "0" result adds an error row
    ''' to the log form and shows it, and "0" is still returned. With one or fewer, the single
    ''' tracking label is fetched instead.
    ''' </summary>
    Private Function ContMultiguia(ByVal cont As Integer, ByVal sale_order_id As String, ByVal carrier_name As String) As String
        Dim re As String

        ' A count of 0 or 1 takes the single-label branch.
        If cont > 1 Then

            ' The merge receives the order id, the label count and the fixed arguments 1 and
            ' carrier_name. Its string result is returned unchanged.
            re = ModelWarehouse._mergeTrackingLabelBase4(sale_order_id, cont, 1, carrier_name)

            ' A result of "0" is the case reported as a failed merge in the log row below.
            If re = "0" Then
                Dim dat() As String = {sale_order_id, "ERROR", "No se pudo unir multiguia, revise que todas las guias esten correctas"}
                WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(dat)
                ' The log form is shown non-modally from its default instance, so repeated
                ' failures add rows to the same grid.
                WarehouseDeliveryOrderListLog.Show()
            End If
            Return re
        Else
            ' With one label or none, the tracking-label routine gets the order id, 1 and False.
            Return ModelWarehouse._getTrackingNumberBase64(sale_order_id, 1, False)
        End If

    End Function

    ''' <summary>
    ''' Builds a three-cell row in the same shape ContMultiguia adds to the log grid: the order id,
    ''' the text "ERROR" and a fixed message.
    ''' </summary>
    Private Function AgregaLog(ByVal sale_order_id As String, ByVal tipo As String, ByVal mensaje As String) As String()
        'aqui para ALMEX
        Dim dat() As String = {sale_order_id, "ERROR", "No se puede enviar a Almex. Error de WS."}
        Return dat
    End Function

End Class
