' Runs the warehouse delivery order search for this form: it reads the filter controls, builds one
' MySQL query string piece by piece, fetches the rows through ModelMain._GetDataSet and lays them
' out in DataGridView1. The SELECT returns one row per sale order detail line, joined to header,
' product, customer, carrier and location data and enriched with the latest tracking date for each
' of four statuses. A left join to a per-order aggregate of sale_order_tracking, plus matching
' conditions later in the WHERE, limits rows to a date window. Filters are appended after WHERE
' 1=1 in a fixed order, and the grid is cleared before the query text is built. An inverted date
' range therefore aborts with an empty grid, while a successful search rebuilds a check box column
' at index 0 followed by 43 bound columns.
Partial Class WarehouseDeliveryOrderListByWarehouse
    Inherits Telerik.WinControls.UI.RadForm


    ''' <summary>
    ''' Takes no arguments: every input is read from the form's controls, and every result goes to
    ''' DataGridView1, the GroupBox2 caption, MDIParent1's status label or a message box.
    ''' </summary>
    Public Sub _SearchWarehouseDeliveryOrderList()
        '=== PARAMETERS
        Dim _from As DateTime = Convert.ToDateTime(DateTimePicker1.Text)
        Dim _fromFinal As String = String.Format("{0:yyyy-MM-dd}", _from)
        Dim _to As DateTime = Convert.ToDateTime(DateTimePicker2.Text)
        Dim _toFinal As String = String.Format("{0:yyyy-MM-dd}", _to)
        ' Builds a comma list of selected customer ids, so that 5 and 9 selected give "5,9," and
        ' then "5,9" after the last character is cut. This assumes at least one item is selected.
        ' A single selected value of "0" later means no customer filter at all.
        Dim _customer As String = CustomerIdLB.SelectedItems.Aggregate("", Function(current, SelectItems) current & SelectItems("customer_id") & ",")
        _customer = _customer.Substring(0, _customer.Length - 1)
        ' Status ids are joined the same way. A value of "0" or an empty list falls back to the
        ' four default statuses 2, 6, 7 and 11 in both the tracking subquery and the outer WHERE.
        Dim _statusid As String = StatusIdLB.SelectedItems.Aggregate("", Function(current, SelectItems) current & SelectItems("sale_order_status_id") & ",")
        _statusid = _statusid.Substring(0, _statusid.Length - 1)
        Dim _channelstatus As String = ChannelStatusLB.SelectedItems.Aggregate("", Function(current, SelectItems) current & SelectItems("status_name") & "','")
        _channelstatus = _channelstatus.Substring(0, _channelstatus.Length - 2)
        ' Carrier ids become a plain comma list for an IN clause. "0" alone means no carrier
        ' filter.
        Dim _carrierId As String = RLC_carrier.SelectedItems.Aggregate("", Function(current, SelectItems) current & SelectItems("carrier_id") & ",")
        _carrierId = _carrierId.Substring(0, _carrierId.Length - 1)
        ' The selected warehouse value must convert to an integer. Zero skips the warehouse
        ' condition.
        Dim _warehouseId As Int32 = CInt(WarehouseIdCB.SelectedValue.ToString())

        Dim _shippingType As String = ""
        ' Joined with "','" like the channel status list, but three characters are cut, so the
        ' result is wrapped in an outer pair of quotes where it is used.
        Dim _shippingTypes As String = cbshippingtype.SelectedItems.Aggregate("", Function(current, SelectItems) current & SelectItems("shipping_type") & "','")
        _shippingType = _shippingTypes.Substring(0, _shippingTypes.Length - 3)


        Dim _SearchString = String.Empty

        _SearchString = SearchTxt.Text

        Dim _cmd As New MySqlConnector.MySqlCommand
        ' The grid loses its columns and its data source before the query is built, so any early
        ' exit below leaves it empty rather than showing stale results.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        ' The base SELECT yields one row per sale_order_detail line, using left joins so that
        ' missing header, product, customer or location rows still leave the line present.
        ' Correlated subqueries take the newest shipping_label_info row per order when the header
        ' lacks a tracking number or a carrier name, and the newest sale_order_tracking row for
        ' statuses 6, 7, 2 and 11 as date_assigned, date_printed, date_packed and date_shipped.
        ' shipping_status shows 'buffered' or 'manufacturing' when the substatus has either value,
        ' and otherwise shows shipping_status. The text ends after the location join, so the next
        ' step must append the tracking join and WHERE 1=1.
        _cmd.CommandText = "SELECT `soh`.`sale_order_id`                                                                                                                   AS `sale_order_id`,
       `soh`.`count_items`                                                                                                                     AS `count_items`,
       `sos`.`status_name`                                                                                                                     AS `status_name`,
       (case
           when (`soh`.`shipping_substatus` = 'buffered') then 'buffered'
           when (`soh`.`shipping_substatus` = 'manufacturing') then 'manufacturing'
           else `soh`.`shipping_status` end)                                                                                                   AS `shipping_status`,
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
                                                                                                from `merchantu`.`shipping_label_info` `s`
                                                                                                where (`s`.`sale_order_id` = `soh`.`sale_order_id`)
                                                                                                order by `s`.`date_created` desc
                                                                                                limit 1) using utf8),
          `soh`.`tracking_number`)                                                                                                             AS `tracking_number`,
       (select `sw`.`tracking_number`
        from `merchantu`.`sale_order_warranty` `sw`
        where (`sw`.`sale_order_id` = `soh`.`sale_order_id`)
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
       `soty`.`order_sale_name`                                                                                                                AS `sale_order_type_name`,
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
                                                                                                      from `merchantu`.`shipping_label_info` `s`
                                                                                                      where (`s`.`sale_order_id` = `soh`.`sale_order_id`)
                                                                                                      order by `s`.`date_created` desc
                                                                                                      limit 1) using utf8)
           when (`sod`.`sale_order_status_id` in (6, 8, 2) and `soh`.`customer_id` <> 81) then convert(if((`soh`.`shipment_provider` = 'custom'), convert((select `s`.`carrier_name`
                                                                                                                             from `merchantu`.`shipping_label_info` `s`
                                                                                                                             where (`s`.`sale_order_id` = `soh`.`sale_order_id`)
                                                                                                                             order by `s`.`date_created` desc
                                                                                                                             limit 1) using utf8),
                                                                            `soh`.`shipment_provider`) using utf8)
           else (case
                    when ((`soh`.`customer_id` = 23) or (`soh`.`customer_id` = 80) or (`soh`.`customer_id` = 27) or (`soh`.`customer_id` = 53))
                       then `soh`.`shipment_provider`
                    when (`soh`.`customer_id` = 81) then `merchantu`.`carrier`.`carrier_name`
                    else `merchantu`.`carrier`.`carrier_name` end) end)                                                                        AS `carrier_name`,
       (select `y`.`status_name`
        from (`merchantu`.`purchase_order_detail` `x`
                join `merchantu`.`purchase_order_status` `y` on ((`x`.`purchase_order_status_id` = `y`.`purchase_order_status_id`)))
        where ((`x`.`purchase_order_id` = `sod`.`flag`) and (`x`.`product_id` = `sod`.`product_id`)))                                          AS `purchase_line_status_id`,
       `p`.`weight`                                                                                                                            AS `weight`,
       `p`.`height`                                                                                                                            AS `height`,
       `p`.`width`                                                                                                                             AS `width`,
       `p`.`length`                                                                                                                            AS `length`,
       `soh`.`pack_id`                                                                                                                         AS `pack_id`,
       '0'                                                                                                                                     AS `shipping_amount`,
       '0' as qty_available_vallejo,     
                                    IF(soh.customer_id = 27, (SELECT count(*) FROM sale_order_header as y1 WHERE y1.shipping_id_number = soh.shipping_id_number AND y1.shipping_id_number <> ''
                               AND y1.date_add >= '2019-03-15'), soh.count_items) AS `count_items_2` ,
                                    (SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 6 ORDER BY xt.date_created DESC LIMIT 1) as date_assigned,
                                    (SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 7 ORDER BY xt.date_created DESC LIMIT 1) as date_printed,
                                    (SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 2 ORDER BY xt.date_created DESC LIMIT 1) as date_packed,
                                    (SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 11 ORDER BY xt.date_created DESC LIMIT 1) as date_shipped, 
                                    _ReturnBatchAdicional(soh.sale_order_id) as batch_adicional, soh.shipping_type
                                    FROM `merchantu`.`sale_order_detail` `sod` 
                                    left join `merchantu`.`sale_order_header` `soh` on `soh`.`sale_order_id` = `sod`.`sale_order_id` 
                                    left join `merchantu`.`sale_order_status` `sos` on `sod`.`sale_order_status_id` = `sos`.`sale_order_status_id` 
                                    left join `merchantu`.`product` `p` on `sod`.`product_id` = `p`.`product_id` 
                                    left join `merchantu`.`supplier` `s` on `p`.`supplier_id` = `s`.`supplier_id` 
                                    left join `merchantu`.`user` `u` on `soh`.`user_id` = `u`.`user_id` 
                                    left join `merchantu`.`customer` `c` on `soh`.`customer_id` = `c`.`customer_id` 
                                    left join `merchantu`.`sale_order_type` `soty` on `soh`.`sale_order_type_id` = `soty`.`sale_order_type_id` 
                                    left join `merchantu`.`carrier` on `soh`.`carrier_id` = `merchantu`.`carrier`.`carrier_id`
                                    left join `merchantu`.`mu_v_locationinfo` `w` on `w`.`location_id` = `soh`.`warehouse_id` "

        ' Holds status ids, not channel names, and restricts which tracking rows feed the sot
        ' subquery. It uses the same default list as the outer status filter, so both parts of the
        ' query look at the same statuses.
        Dim channelstatus As String = ""

        If (Len(_statusid) > 0 And _statusid <> "0") Then
            channelstatus = _statusid
        Else
            channelstatus = "2,6,7,11"
        End If

        ' Each branch joins sot, which is the latest matching tracking date per order, and ends
        ' with WHERE 1=1 so every later filter can start with AND. Because a later condition on
        ' sot.date_created rejects NULL, lines whose order has no qualifying tracking row are
        ' dropped even though this is a left join.
        If chb_FilterByDate.Checked = True Then
            If _fromFinal <> "0" And _toFinal <> "0" Then
                ' For a single day, LIKE '%yyyy-MM-dd%' matches any date_created whose text
                ' contains that day, whatever its time part.
                If _fromFinal = _toFinal Then
                    _cmd.CommandText = _cmd.CommandText & " Left Join(SELECT xt.sale_order_id, MAX(xt.date_created) as 'date_created'
                                                          From sale_order_tracking As xt
                                                          Where xt.date_created like '%" & _fromFinal & "%' And xt.sale_order_status_id in (" & channelstatus & ") group by xt.sale_order_id) as sot ON sot.sale_order_id = sod.sale_order_id WHERE 1=1"
                Else
                    ' For a range, rows run from the start day at midnight up to, but not
                    ' including, midnight after the end day, so the whole end day counts. A range
                    ' from day D to day D+2 therefore covers three full days.
                    _cmd.CommandText = _cmd.CommandText & " Left Join(SELECT xt.sale_order_id, MAX(xt.date_created) as 'date_created'
                                                          From sale_order_tracking As xt
                                                          Where xt.date_created >= '" & _fromFinal & "' AND xt.date_created < DATE_ADD('" & _toFinal & "', INTERVAL 1 DAY) And xt.sale_order_status_id in (" & channelstatus & ") group by xt.sale_order_id) as sot ON sot.sale_order_id = sod.sale_order_id WHERE 1=1"
                End If
            Else
                _cmd.CommandText = _cmd.CommandText & " Left Join(SELECT xt.sale_order_id, MAX(xt.date_created) as 'date_created'
                                                          From sale_order_tracking As xt
                                                          Where xt.date_created between '" & _fromFinal & "' AND '" & _toFinal & "' And xt.sale_order_status_id in (" & channelstatus & ") group by xt.sale_order_id) as sot ON sot.sale_order_id = sod.sale_order_id WHERE 1=1"
            End If
        Else
            ' Without a date filter, only tracking rows from the last two months, counted back
            ' from the server's current date, are considered.
            _cmd.CommandText = _cmd.CommandText & " Left Join(SELECT xt.sale_order_id, MAX(xt.date_created) as 'date_created'
                                                          From sale_order_tracking As xt
                                                          Where xt.date_created >= (DATE_SUB(CURDATE(), INTERVAL 2 MONTH)) And xt.sale_order_status_id in (" & channelstatus & ") group by xt.sale_order_id) as sot ON sot.sale_order_id = sod.sale_order_id WHERE 1=1"
        End If

        ' The search text is split on commas, so "123,456" gives two parts and the placeholder
        ' list "@search0,@search1". Each placeholder is bound separately, which lets several order
        ' ids or reference numbers be matched exactly in one search.
        Dim _searchParts As String() = _SearchString.Split(","c)
        Dim _searchstring2 As String = String.Join(",", Enumerable.Range(0, _searchParts.Length).Select(Function(index) "@search" & index))

        ' Text of three characters or fewer adds no search condition at all. The exact-match lists
        ' use the split parts, while the LIKE conditions use the whole unsplit text bound as
        ' @search, commas included.
        If Len(_SearchString) > 3 Then
            For _index As Integer = 0 To _searchParts.Length - 1
                _cmd.Parameters.AddWithValue("@search" & _index, _searchParts(_index))
            Next
            _cmd.Parameters.AddWithValue("@search", _SearchString)
            _cmd.CommandText = _cmd.CommandText & " AND (sod.sale_order_id in (" & _searchstring2 & ") OR sod.flag in (" & _searchstring2 & ") OR soh.reference_order_number in (" & _searchstring2 & ") OR p.seller_sku like CONCAT('%', @search, '%') OR p.product_name like CONCAT('%', @search, '%') OR soh.tracking_number like CONCAT('%', @search, '%') OR soh.shipping_id_number like CONCAT('%', @search, '%') OR soh.shipping_recipient like CONCAT('%', @search, '%'))"
        End If

        ' A customer filter is added only when the list is non-empty and is not just "0".
        If Len(_customer) > 0 And _customer <> "0" Then
            _cmd.CommandText = _cmd.CommandText & " AND soh.customer_id in (" & _customer & ")"
        End If

        ' The same status list that limited the sot subquery is repeated here on the detail line's
        ' own status. This keeps lines whose current status lies outside the list from appearing
        ' through another status's tracking date.
        If Len(_statusid) > 0 And _statusid <> "0" Then
            _cmd.CommandText = _cmd.CommandText & " AND sod.sale_order_status_id in (" & _statusid & ")"
        Else
            _cmd.CommandText = _cmd.CommandText & " AND sod.sale_order_status_id in (2,6,7,11)"
        End If

        If Len(_channelstatus) > 0 And _channelstatus <> "0" Then
            If _channelstatus <> "--Todos--'" Then
                ' Repeats the SELECT's shipping_status CASE expression, because the column alias
                ' cannot be referenced in WHERE. Any change to that CASE must be made in both
                ' places.
                _cmd.CommandText = _cmd.CommandText & " AND (case when (`soh`.`shipping_substatus` = 'buffered') then 'buffered' when (`soh`.`shipping_substatus` = 'manufacturing') then 'manufacturing'                 else `soh`.`shipping_status` end) IN ('" & _channelstatus & ") "
            End If
        End If

        If Len(_shippingType) > 0 And _shippingType <> "0" Then
            If _shippingType <> "--Todos--" Then
                _cmd.CommandText = _cmd.CommandText & " AND `soh`.`shipping_type`  in ('" & _shippingType & "')"
            End If
        End If

        ' Carrier ids go straight into the IN list. An empty or "0" value leaves carriers
        ' unfiltered.
        If Not String.IsNullOrEmpty(_carrierId) Then
            If _carrierId <> "0" Then
                _cmd.CommandText = _cmd.CommandText & String.Format(" AND soh.carrier_id IN ({0})", _carrierId)
            End If
        End If

        ' Filters on the location view's warehouse_id, which is reached through soh.warehouse_id =
        ' w.location_id in the join.
        If _warehouseId <> 0 Then
            _cmd.CommandText = _cmd.CommandText & " AND w.warehouse_id = " & _warehouseId
        End If

        ' Limits results to kit products when the box is ticked.
        If isKitCHK.IsChecked Then
            _cmd.CommandText = _cmd.CommandText & " AND p.is_kit = 1"
        End If

        ' Limits results to orders whose header reports more than one item.
        If isCartCHK.IsChecked Then
            _cmd.CommandText = _cmd.CommandText & " AND soh.count_items > 1"
        End If

        ' The range check runs only after the query text is built but before it executes.
        ' Comparing yyyy-MM-dd strings gives the same order as comparing the dates.
        If chb_FilterByDate.Checked = True Then

            ' On an inverted range, both pickers reset to today and the method exits. The grid
            ' stays empty because it was cleared earlier.
            If _fromFinal > _toFinal Then
                DateTimePicker1.Value = Today()
                DateTimePicker2.Value = Today()
                MsgBox("La fecha final debe ser posterior a la inicial.")
                Exit Sub
            End If
        Else
            ' Without a date filter, both values become "0" so the next block chooses its
            ' two-month default. This assignment must stay before that block.
            _fromFinal = "0"
            _toFinal = "0"
        End If

        ' These conditions mirror the window used inside the sot subquery: a LIKE match for a
        ' single day, a half-open range for several days, and the last two months otherwise.
        If _fromFinal <> "0" And _toFinal <> "0" Then
            If _fromFinal = _toFinal Then
                _cmd.CommandText = _cmd.CommandText & " AND sot.date_created like " & "'%" & _fromFinal & "%'"
            Else
                _cmd.CommandText = _cmd.CommandText & " AND sot.date_created >= " & "'" & _fromFinal & "'" & " AND sot.date_created < DATE_ADD(" & "'" & _toFinal & "'" & ", INTERVAL 1 DAY)"
            End If
        Else
            _cmd.CommandText = _cmd.CommandText & " AND sot.date_created >= (DATE_SUB(CURDATE(), INTERVAL 2 MONTH))"
        End If

        ' One product id is excluded from every search result.
        _cmd.CommandText = _cmd.CommandText & " AND p.product_id <> 30100"

        ' Orders are sorted newest first by the latest status-6 tracking date. Rows with no such
        ' date have a NULL date_assigned, which MySQL sorts last in descending order.
        _cmd.CommandText = _cmd.CommandText & " ORDER BY date_assigned desc"

        ' The finished command goes to ModelMain._GetDataSet under the name "ds_orderlist", and
        ' only the first table of the returned set is used.
        Dim _dtsearchresults As DataSet = ModelMain._GetDataSet(_cmd, "ds_orderlist")
        Dim _recibos As Int32 = _dtsearchresults.Tables(0).Rows.Count

        ' Columns are defined by hand only when there are rows. With zero rows the grid is left
        ' without columns and a message box is shown instead.
        If _recibos > 0 Then
            GroupBox2.Text = "Resultado: " & _recibos & " registros"
            Dim chkcol As New DataGridViewCheckBoxColumn()
            ' With auto-generation off, only the columns defined below appear. Every other field
            ' in the result set stays out of the grid.
            DataGridView1.AutoGenerateColumns = False
            ' Setting ColumnCount to 43 creates 43 text columns. Inserting the check box at index
            ' 0 shifts them to indexes 1 to 43, for 44 in total, which is why Columns(43) exists
            ' below.
            DataGridView1.ColumnCount = 43
            chkcol.HeaderText = ""
            chkcol.Width = 25
            chkcol.Name = "chk"

            ' The unbound check box column is inserted first, so every index used below counts it
            ' as column 0.
            DataGridView1.Columns.Insert(0, chkcol)
            DataGridView1.Columns(1).Name = "count_items"
            DataGridView1.Columns(1).HeaderText = "#Items"
            ' The column keeps the name count_items but shows count_items_2. For one customer id,
            ' that value counts every header row that shares the order's non-empty
            ' shipping_id_number. For all other customers it equals soh.count_items.
            DataGridView1.Columns(1).DataPropertyName = "count_items_2"
            DataGridView1.Columns(1).Width = 10
            DataGridView1.Columns(1).ReadOnly = True
            DataGridView1.Columns(1).Visible = True
            DataGridView1.Columns(2).Name = "sale_order_id"
            DataGridView1.Columns(2).HeaderText = "#SO_iD"
            DataGridView1.Columns(2).DataPropertyName = "sale_order_id"
            DataGridView1.Columns(2).Width = 60
            DataGridView1.Columns(2).ReadOnly = True
            ' Columns 3 and 4 show the internal status name and the channel status. Column 4 holds
            ' the CASE result, so a 'buffered' or 'manufacturing' substatus replaces the channel
            ' status.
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
            ' The SKU header shows the numeric product_id, while the seller's own code appears in
            ' the next column.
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
            ' product_name arrives with CR LF pairs removed by the query, so each value fits on
            ' one grid line. Auto-sizing is off and the user may resize the column.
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
            ' Quantity is the detail line's ordered quantity, not the order's item count shown in
            ' column 1.
            DataGridView1.Columns(10).Name = "quantity"
            DataGridView1.Columns(10).HeaderText = "Cant"
            DataGridView1.Columns(10).DataPropertyName = "quantity"
            DataGridView1.Columns(10).Width = 30
            DataGridView1.Columns(10).ReadOnly = True
            ' The query fills this column with the constant '0', and it is hidden.
            DataGridView1.Columns(11).Name = "qty_available_vallejo"
            DataGridView1.Columns(11).HeaderText = "InvCTI"
            DataGridView1.Columns(11).DataPropertyName = "qty_available_vallejo"
            DataGridView1.Columns(11).Width = 30
            DataGridView1.Columns(11).ReadOnly = True
            DataGridView1.Columns(11).Visible = False
            DataGridView1.Columns(12).Name = "user_name"
            DataGridView1.Columns(12).HeaderText = "Usuario"
            DataGridView1.Columns(12).DataPropertyName = "user_name"
            DataGridView1.Columns(12).Width = 70
            DataGridView1.Columns(12).ReadOnly = True
            ' date_add comes from the detail line. Columns 14 to 17 hold the newest tracking dates
            ' for statuses 6, 7, 2 and 11, and each is NULL when the order never reached that
            ' status.
            DataGridView1.Columns(13).Name = "date_add"
            DataGridView1.Columns(13).HeaderText = "FechaCreacion"
            DataGridView1.Columns(13).DataPropertyName = "date_add"
            DataGridView1.Columns(13).Width = 70
            DataGridView1.Columns(13).ReadOnly = True
            DataGridView1.Columns(14).Name = "date_assigned"
            DataGridView1.Columns(14).HeaderText = "FechaAsignacion"
            DataGridView1.Columns(14).DataPropertyName = "date_assigned"
            DataGridView1.Columns(14).Width = 70
            DataGridView1.Columns(14).ReadOnly = True
            DataGridView1.Columns(14).Visible = True
            DataGridView1.Columns(15).Name = "date_printed"
            DataGridView1.Columns(15).HeaderText = "FechaImpresion"
            DataGridView1.Columns(15).DataPropertyName = "date_printed"
            DataGridView1.Columns(15).Width = 70
            DataGridView1.Columns(15).ReadOnly = True
            DataGridView1.Columns(16).Name = "date_packed"
            DataGridView1.Columns(16).HeaderText = "FechaEmpaque"
            DataGridView1.Columns(16).DataPropertyName = "date_packed"
            DataGridView1.Columns(16).Width = 70
            DataGridView1.Columns(16).ReadOnly = True
            DataGridView1.Columns(17).Name = "date_shipped"
            DataGridView1.Columns(17).HeaderText = "FechaEmbarque"
            DataGridView1.Columns(17).DataPropertyName = "date_shipped"
            DataGridView1.Columns(17).Width = 70
            DataGridView1.Columns(17).ReadOnly = True
            DataGridView1.Columns(18).Name = "customer_name"
            DataGridView1.Columns(18).HeaderText = "Cliente"
            DataGridView1.Columns(18).DataPropertyName = "customer_name"
            DataGridView1.Columns(18).Width = 70
            DataGridView1.Columns(18).ReadOnly = True
            ' carrier_name uses the newest label's carrier when the header's shipment_provider is
            ' empty or NULL. When the line status is 6, 8 or 2 and the customer id is not 81, it
            ' uses the provider, or the label carrier if the provider is 'custom'. Otherwise it
            ' uses the provider for four listed customer ids and the carrier table's name for
            ' everyone else.
            DataGridView1.Columns(19).Name = "carrier_name"
            DataGridView1.Columns(19).HeaderText = "Paqueteria"
            DataGridView1.Columns(19).DataPropertyName = "carrier_name"
            DataGridView1.Columns(19).Width = 70
            DataGridView1.Columns(19).ReadOnly = True
            ' tracking_number falls back to the newest shipping_label_info value when the header's
            ' value is empty or NULL. The isnull test is needed because length(NULL) <= 0 is NULL,
            ' not true.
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
            ' Hidden columns such as this one stay bound, so each row still carries these values
            ' under the column name.
            DataGridView1.Columns(22).Name = "sale_order_detail_id"
            DataGridView1.Columns(22).HeaderText = "Linea"
            DataGridView1.Columns(22).DataPropertyName = "sale_order_detail_id"
            DataGridView1.Columns(22).Width = 70
            DataGridView1.Columns(22).ReadOnly = True
            DataGridView1.Columns(22).Visible = False
            DataGridView1.Columns(23).Name = "warehouse_name"
            DataGridView1.Columns(23).HeaderText = "Almacen"
            DataGridView1.Columns(23).DataPropertyName = "warehouse_name"
            DataGridView1.Columns(23).Width = 70
            DataGridView1.Columns(23).ReadOnly = True
            DataGridView1.Columns(24).Name = "customer_id"
            DataGridView1.Columns(24).HeaderText = "customerid"
            DataGridView1.Columns(24).DataPropertyName = "customer_id"
            DataGridView1.Columns(24).Width = 70
            DataGridView1.Columns(24).ReadOnly = True
            DataGridView1.Columns(24).Visible = False
            DataGridView1.Columns(25).Name = "shipping_recipient"
            DataGridView1.Columns(25).HeaderText = "ShippingRecipient"
            DataGridView1.Columns(25).DataPropertyName = "shipping_recipient"
            DataGridView1.Columns(25).Width = 10
            DataGridView1.Columns(25).ReadOnly = True
            DataGridView1.Columns(25).Visible = False
            ' shipping_id_number is shown under the CartNo. header. Its width is only 10, so it is
            ' narrow until the user resizes it.
            DataGridView1.Columns(26).Name = "shipping_id_number"
            DataGridView1.Columns(26).HeaderText = "CartNo."
            DataGridView1.Columns(26).DataPropertyName = "shipping_id_number"
            DataGridView1.Columns(26).Width = 10
            DataGridView1.Columns(26).ReadOnly = True
            DataGridView1.Columns(26).Visible = True
            DataGridView1.Columns(27).Name = "codebar"
            DataGridView1.Columns(27).HeaderText = "Barcode"
            DataGridView1.Columns(27).DataPropertyName = "codebar"
            DataGridView1.Columns(27).Width = 10
            DataGridView1.Columns(27).ReadOnly = True
            DataGridView1.Columns(27).Visible = False
            DataGridView1.Columns(28).Name = "is_kit"
            DataGridView1.Columns(28).HeaderText = "is_kit"
            DataGridView1.Columns(28).DataPropertyName = "is_kit"
            DataGridView1.Columns(28).Width = 10
            DataGridView1.Columns(28).ReadOnly = True
            DataGridView1.Columns(28).Visible = False
            ' Status, supplier, location and cost identifiers are bound here but kept hidden.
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
            DataGridView1.Columns(31).Name = "warehouse_type_id"
            DataGridView1.Columns(31).HeaderText = "warehouse_type_id"
            DataGridView1.Columns(31).DataPropertyName = "warehouse_type_id"
            DataGridView1.Columns(31).Width = 70
            DataGridView1.Columns(31).ReadOnly = True
            DataGridView1.Columns(31).Visible = False
            DataGridView1.Columns(32).Name = "location_id"
            DataGridView1.Columns(32).HeaderText = "location_id"
            DataGridView1.Columns(32).DataPropertyName = "location_id"
            DataGridView1.Columns(32).Width = 70
            DataGridView1.Columns(32).ReadOnly = True
            DataGridView1.Columns(32).Visible = False
            DataGridView1.Columns(33).Name = "location_id_kit"
            DataGridView1.Columns(33).HeaderText = "location_id_kit"
            DataGridView1.Columns(33).DataPropertyName = "location_id_kit"
            DataGridView1.Columns(33).Width = 70
            DataGridView1.Columns(33).ReadOnly = True
            DataGridView1.Columns(33).Visible = False
            DataGridView1.Columns(34).Name = "cost_tax_inc"
            DataGridView1.Columns(34).HeaderText = "cost_tax_inc"
            DataGridView1.Columns(34).DataPropertyName = "cost_tax_inc"
            DataGridView1.Columns(34).Width = 70
            DataGridView1.Columns(34).ReadOnly = True
            DataGridView1.Columns(34).Visible = False
            DataGridView1.Columns(35).Name = "cost_tax_exc"
            DataGridView1.Columns(35).HeaderText = "cost_tax_exc"
            DataGridView1.Columns(35).DataPropertyName = "cost_tax_exc"
            DataGridView1.Columns(35).Width = 70
            DataGridView1.Columns(35).ReadOnly = True
            DataGridView1.Columns(35).Visible = False
            ' location_name is the only location field shown, taken from mu_v_locationinfo through
            ' the header's warehouse_id.
            DataGridView1.Columns(36).Name = "location_name"
            DataGridView1.Columns(36).HeaderText = "Ubicacion"
            DataGridView1.Columns(36).DataPropertyName = "location_name"
            DataGridView1.Columns(36).Width = 70
            DataGridView1.Columns(36).ReadOnly = True
            DataGridView1.Columns(37).Name = "product_avg_cost"
            DataGridView1.Columns(37).HeaderText = "product_avg_cost"
            DataGridView1.Columns(37).DataPropertyName = "product_avg_cost"
            DataGridView1.Columns(37).Width = 70
            DataGridView1.Columns(37).ReadOnly = True
            DataGridView1.Columns(37).Visible = False
            ' package_quantity is shown, while column 39 holds a hidden flag derived from it.
            DataGridView1.Columns(38).Name = "package_quantity"
            DataGridView1.Columns(38).HeaderText = "CantxEmpaque"
            DataGridView1.Columns(38).DataPropertyName = "package_quantity"
            DataGridView1.Columns(38).Width = 70
            DataGridView1.Columns(38).ReadOnly = True
            DataGridView1.Columns(38).Visible = True
            ' The flag is '1' when package_quantity is non-zero and the line quantity exceeds it.
            ' For example, a package quantity of 4 and an ordered quantity of 6 give '1', while a
            ' package quantity of 0 always gives '0'.
            DataGridView1.Columns(39).Name = "flag_package_quantity"
            DataGridView1.Columns(39).HeaderText = "flag_package_quantity"
            DataGridView1.Columns(39).DataPropertyName = "flag_package_quantity"
            DataGridView1.Columns(39).Width = 70
            DataGridView1.Columns(39).ReadOnly = True
            DataGridView1.Columns(39).Visible = False
            ' mediation_status is shown as stored on the order header.
            DataGridView1.Columns(40).Name = "mediation_status"
            DataGridView1.Columns(40).HeaderText = "Mediacion"
            DataGridView1.Columns(40).DataPropertyName = "mediation_status"
            DataGridView1.Columns(40).Width = 70
            DataGridView1.Columns(40).ReadOnly = True
            DataGridView1.Columns(40).Visible = True

            ' batch_adicional comes from the database function _ReturnBatchAdicional, which is
            ' called once per result row with the sale order id.
            DataGridView1.Columns(41).Name = "batch_adicional"
            DataGridView1.Columns(41).HeaderText = "batch_adicional"
            DataGridView1.Columns(41).DataPropertyName = "batch_adicional"
            DataGridView1.Columns(41).Width = 70
            DataGridView1.Columns(41).ReadOnly = True
            DataGridView1.Columns(41).Visible = True

            ' warranty_tracking_number is the newest sale_order_warranty tracking number for the
            ' order, or NULL when there is none.
            DataGridView1.Columns(42).Name = "warranty_tracking_number"
            DataGridView1.Columns(42).HeaderText = "warranty_tracking_number"
            DataGridView1.Columns(42).DataPropertyName = "warranty_tracking_number"
            DataGridView1.Columns(42).Width = 70
            DataGridView1.Columns(42).ReadOnly = True
            DataGridView1.Columns(42).Visible = False

            ' shipping_type is the raw header value that the shipping type filter above compares
            ' against.
            DataGridView1.Columns(43).Name = "shipping_type"
            DataGridView1.Columns(43).HeaderText = "TML"
            DataGridView1.Columns(43).DataPropertyName = "shipping_type"
            DataGridView1.Columns(43).ReadOnly = True
            DataGridView1.Columns(43).Width = 50

            ' The data source is assigned only after every column has its DataPropertyName, so
            ' each result field binds by name to its column and unmatched fields are ignored.
            DataGridView1.DataSource = _dtsearchresults.Tables(0)
            MDIParent1.MDIMessage_lbl.Text = "..."
        Else
            ' The caption shows zero and a critical message box reports the empty result. The grid
            ' keeps the cleared state from the start of the method.
            GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", vbCritical, "Sin resultados")
        End If

    End Sub


End Class
