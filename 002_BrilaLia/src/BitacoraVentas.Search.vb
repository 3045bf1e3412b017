Imports ClosedXML.Excel
Imports IDAutomation.Windows.Forms.LinearBarCode
Imports MerchantBLL.Clases
Imports MerchantBLL.Functions
Imports MySqlConnector
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Common

Partial Public Class BitacoraVentas
    Inherits RadForm

#Region "Obtener Ordenes De Compra DE WAREHOUSE"
    ''' <summary>
    ''' Builds the sale-line search from the screen's filters, runs it, and lays out the result
    ''' grid. Each multi-select filter is added only when something other than a lone 0 is selected.
    ''' When no date range is used, the last two months are searched.
    ''' </summary>
    Sub _SearchWarehouseDeliveryOrderList()
        ' Convert.ToDateTime parses the picker's displayed text with the current culture, so the
        ' shown text must be a date that culture can read back. Text that cannot be parsed throws
        ' a FormatException before any SQL is built, and the grid has not been cleared yet at that
        ' point.
        Dim dateTime1 = Convert.ToDateTime(DateTimePicker1.Text)
        ' Both dates are formatted as yyyy-MM-dd. This fixed-width form makes the plain string
        ' comparison of dateFirst and dateLast below order the dates correctly, and it is also the
        ' form written into the SQL text.
        Dim dateFirst As String = String.Format("{0:yyyy-MM-dd}", dateTime1)
        ' The end date is parsed the same way. Any time of day in the text is dropped once it is
        ' formatted as yyyy-MM-dd, so the range below always works in whole days.
        Dim dateTime2 = Convert.ToDateTime(DateTimePicker2.Text)
        ' dateLast may be overwritten with "0" further down when the date checkbox is off, so
        ' after that branch it can no longer be read as a real date.
        Dim dateLast As String = String.Format("{0:yyyy-MM-dd}", dateTime2)

        ' Each selected item is read by its customer_id field, so the list box must supply that
        ' field on every selected item. The ids are joined in the order the selection collection
        ' returns them.
        Dim selectedItemCollection1 = CustomerIdLB.SelectedItems
        ' Ids are joined with commas and the trailing comma is removed, so selecting 3 and 5 gives
        ' "3,5". With nothing selected the string stays empty and the customer filter is skipped.
        Dim filteredString1 As String = selectedItemCollection1.Aggregate("", Function(current, SelectItems) current & SelectItems("customer_id") & ",")
        ' The length test keeps Substring from running on an empty string, where a length of minus
        ' one would throw.
        If filteredString1.Length > 0 Then
            filteredString1 = filteredString1.Substring(0, filteredString1.Length - 1)
        End If

        ' Supplier ids come from a separate list box. They are later compared with the product's
        ' supplier, not with any field on the order header.
        Dim selectedItemCollection2 = SupplierIdLB.SelectedItems
        ' This uses the same join as the customer ids, so selecting suppliers 4 and 9 gives "4,9,"
        ' and the trim below leaves "4,9".
        Dim filteredString2 As String = selectedItemCollection2.Aggregate("", Function(current, SelectItems) current & SelectItems("supplier_id") & ",")
        If filteredString2.Length > 0 Then
            filteredString2 = filteredString2.Substring(0, filteredString2.Length - 1)
        End If

        ' Status ids go through the same join and trim. The list is later matched against each
        ' line's own status, so an order whose lines have different statuses can come back with
        ' only some of its lines.
        Dim selectedItemCollection3 = StatusIdLB.SelectedItems
        ' sale_order_status_id is read from each selected item, so selecting statuses 2 and 11
        ' gives "2,11," before the trim.
        Dim filteredString3 As String = selectedItemCollection3.Aggregate("", Function(current, SelectItems) current & SelectItems("sale_order_status_id") & ",")
        If filteredString3.Length > 0 Then
            filteredString3 = filteredString3.Substring(0, filteredString3.Length - 1)
        End If

        ' Channel statuses are read by their status_name text rather than by an id, because they
        ' are later compared as quoted text with the header's shipping status fields.
        Dim selectedItemCollection4 = ChannelStatusLB.SelectedItems
        ' Channel status names are joined with quote-comma-quote so they can sit inside a quoted
        ' IN list. Selecting A and B gives "A','B','". Cutting the last two characters leaves
        ' "A','B'", and the clause below adds the opening "('" and the closing ")".
        Dim filteredString4 As String = selectedItemCollection4.Aggregate("", Function(current, SelectItems) current & SelectItems("status_name") & "','")
        ' The test asks for more than one character because two are removed. An empty selection
        ' leaves the string empty, and the channel clause below is then skipped by its own length
        ' test.
        If filteredString4.Length > 1 Then
            ' Only the trailing comma and opening quote are cut, so the last name keeps its
            ' closing quote. For a single name A, "A','" becomes "A'", and the clause below turns
            ' that into ('A').
            filteredString4 = filteredString4.Substring(0, filteredString4.Length - 2)
        End If

        ' SelectedValue is converted to Integer implicitly, so a non-numeric value throws here. A
        ' value of 0 adds no order type filter.
        Dim intOrderType As Integer = OrderTypeCB.SelectedValue.ToString
        ' The keyword is taken exactly as typed, spaces included. Only its length decides below
        ' whether it is applied at all.
        Dim SearchKeyword = SearchTxt.Text
        ' dts is filled only once, after every clause has been appended to the command text.
        Dim dts As DataSet
        ' One command carries both the SQL text and the keyword parameters. The other filters are
        ' written straight into the text rather than bound as parameters.
        Dim cmd As New MySqlCommand
        ' Columns are cleared before each search so the index-based layout below always starts
        ' from an empty grid. An aborted search or one with no results therefore leaves the grid
        ' without columns.
        DataGridView1.Columns.Clear()
        ' The old data source is detached along with the columns, so neither old rows nor the old
        ' layout remain when the method leaves early.
        DataGridView1.DataSource = Nothing
        ' Each normal way out of this method sets this label back to "...", so this text shows
        ' only while the search is running.
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."
        ' The select returns one row per sale order line. total_price_tax_inc is
        ' unit_price_tax_inc times quantity, so 2 units at 150.00 give 300.00. sod.flag comes back
        ' under the alias purchase_order_id, and the three purchase_order_detail sub-selects match
        ' on it together with product_id, taking one row each because of LIMIT 1. For customer_id
        ' 23 and 27, carrier_name comes from the header's shipment_provider instead of the carrier
        ' table. tracking_number has tabs stripped and becomes 'NA' when null. date_assigned takes
        ' the earliest status-6 tracking record, while date_printed, date_packed and date_shipped
        ' take the latest record for their status. comission and shipping_amount are always the
        ' text '0'. Because the carrier join is an inner join, lines whose header carrier_id has
        ' no carrier row are dropped. Location, order type and payment are left joins, so their
        ' columns come back null when unmatched.
        cmd.CommandText =
            "select `sod`.`sale_order_detail_id`                                                           AS `sale_order_detail_id`," & vbCrLf &
            "           `sod`.`sale_order_id`                                                                  AS `sale_order_id`," & vbCrLf &
            "           `sod`.`quantity`                                                                       AS `quantity`," & vbCrLf &
            "           `sod`.`unit_price_tax_inc`                                                             AS `unit_price_tax_inc`," & vbCrLf &
            "           `sod`.`unit_price_tax_exc`                                                             AS `unit_price_tax_exc`," & vbCrLf &
            "           (`sod`.`unit_price_tax_inc` * `sod`.`quantity`)                                        AS `total_price_tax_inc`," & vbCrLf &
            "           `sod`.`date_add`                                                                       AS `date_add`," & vbCrLf &
            "           `sod`.`product_id`                                                                     AS `product_id`," & vbCrLf &
            "           `p`.`supplier_id`                                                                      AS `supplier_id`," & vbCrLf &
            "           `p`.`category_id`                                                                      AS `category_id`," & vbCrLf &
            "           replace(`p`.`product_name`, '\r\n', '')                                                AS `product_name`," & vbCrLf &
            "           `p`.`reference`                                                                        AS `reference`," & vbCrLf &
            "           `p`.`cost_tax_inc`                                                                     AS `cost_tax_inc`," & vbCrLf &
            "           `p`.`cost_tax_exc`                                                                     AS `cost_tax_exc`," & vbCrLf &
            "           `p`.`codebar`                                                                          AS `codebar`," & vbCrLf &
            "           `p`.`seller_sku`                                                                       AS `seller_sku`," & vbCrLf &
            "           `p`.`is_kit`                                                                           AS `is_kit`," & vbCrLf &
            "           `s`.`supplier_name`                                                                    AS `supplier_name`," & vbCrLf &
            "           `s`.`supplier_fiscal_name`                                                             AS `supplier_fiscal_name`," & vbCrLf &
            "           `s`.`supplier_address1`                                                                AS `supplier_address1`," & vbCrLf &
            "           `s`.`supplier_address2`                                                                AS `supplier_address2`," & vbCrLf &
            "           `s`.`supplier_address3`                                                                AS `supplier_address3`," & vbCrLf &
            "           `s`.`supplier_zipcode`                                                                 AS `supplier_zipcode`," & vbCrLf &
            "           `s`.`supplier_phone`                                                                   AS `supplier_phone`," & vbCrLf &
            "           `s`.`supplier_tax_id`                                                                  AS `supplier_tax_id`," & vbCrLf &
            "           `s`.`contact_name`                                                                     AS `contact_name`," & vbCrLf &
            "           `s`.`contact_email`                                                                    AS `contact_email`," & vbCrLf &
            "           `soh`.`customer_id`                                                                    AS `customer_id`," & vbCrLf &
            "           `soh`.`user_id`                                                                        AS `user_id`," & vbCrLf &
            "           `soh`.`channel_id`                                                                     AS `channel_id`," & vbCrLf &
            "           `soh`.`sale_order_type_id`                                                             AS `sale_order_type_id`," & vbCrLf &
            "           `sot`.`order_sale_name`                                                                AS `sale_order_type_name`," & vbCrLf &
            "           `sod`.`sale_order_status_id`                                                           AS `sale_order_status_id`," & vbCrLf &
            "           `sos`.`status_name`                                                                    AS `status_name`," & vbCrLf &
            "           `c`.`customer_name`                                                                    AS `customer_name`," & vbCrLf &
            "           `u`.`user_name`                                                                        AS `user_name`," & vbCrLf &
            "           `soh`.`carrier_id`                                                                     AS `carrier_id`," & vbCrLf &
            "           `soh`.`shipping_recipient`                                                             AS `shipping_recipient`," & vbCrLf &
            "           `soh`.`shipping_address1`                                                              AS `shipping_address1`," & vbCrLf &
            "           `soh`.`shipping_address2`                                                              AS `shipping_address2`," & vbCrLf &
            "           `soh`.`shipping_city`                                                                  AS `shipping_city`," & vbCrLf &
            "           `soh`.`shipping_zipcode`                                                               AS `shipping_zipcode`," & vbCrLf &
            "           `soh`.`shipping_phone`                                                                 AS `shipping_phone`," & vbCrLf &
            "           `soh`.`shipping_cost`                                                                  AS `shipping_cost`," & vbCrLf &
            "           replace(`soh`.`comments`,'\r\n','')                                                    AS `comments`," & vbCrLf &
            "           `p`.`active`                                                                           AS `active`," & vbCrLf &
            "           `w`.`warehouse_id`                                                                     AS `warehouse_id`," & vbCrLf &
            "           `w`.`warehouse_name`                                                                   AS `warehouse_name`," & vbCrLf &
            "           `w`.`warehouse_type_id`                                                                AS `warehouse_type_id`," & vbCrLf &
            "           `w`.`location_id`                                                                      AS `location_id`," & vbCrLf &
            "           `w`.`location_name`                                                                    AS `location_name`," & vbCrLf &
            "           `w`.`location_type_id`                                                                 AS `location_type_id`," & vbCrLf &
            "           `w`.`barcode`                                                                          AS `location_barcode`," & vbCrLf &
            "           `soh`.`location_id_kit`                                                                AS `location_id_kit`," & vbCrLf &
            "           `sod`.`quantity_shipped`                                                               AS `quantity_shipped`," & vbCrLf &
            "           `sod`.`combination`                                                                    AS `combination`," & vbCrLf &
            "           `soh`.`reference_order_number`                                                         AS `reference_order_number`," & vbCrLf &
            "           `sod`.`flag`                                                                           AS `purchase_order_id`," & vbCrLf &
            "           `soh`.`count_items`                                                                    AS `count_items`," & vbCrLf &
            "           `soh`.`shipping_id_number`                                                             AS `shipping_id_number`," & vbCrLf &
            "           `soh`.`mediation_status`                                                               AS `mediation_status`," & vbCrLf &
            "           `p`.`unit_cost_tax_exc_last_rec`                                                       AS `unit_cost_tax_exc_last_rec`," & vbCrLf &
            "           `soh`.`canceled_comments`                                            AS `canceled_comments`," & vbCrLf &
            "           `sopl`.`payment_name`                                                AS `payment_name`," & vbCrLf &
            "           `soh`.`multiguia_flag`                                               AS `multiguia_flag`," & vbCrLf &
            "           `soh`.`carrier_shipping_status`                                      AS `carrier_shipping_status`," & vbCrLf &
            "           `sod`.`product_avg_cost`                                             AS `product_avg_cost`," & vbCrLf &
            "           (case" & vbCrLf &
            "                when (`soh`.`customer_id` = 23) then `soh`.`shipment_provider`" & vbCrLf &
            "                when (`soh`.`customer_id` = 27) then `soh`.`shipment_provider`" & vbCrLf &
            "                else `carrier`.`carrier_name` end)                  AS `carrier_name`," & vbCrLf &
            "           `soh`.`shipping_status`                                              AS `ml_shipping_status`," & vbCrLf &
            "           (IF(isnull(replace(`soh`.`tracking_number`,'\t','')), 'NA', replace(`soh`.`tracking_number`,'\t',''))) AS `tracking_number`," & vbCrLf &
            "           (select `y`.`status_name`" & vbCrLf &
            "            from (`purchase_order_detail` `x`" & vbCrLf &
            "                     join `purchase_order_status` `y` on `x`.`purchase_order_status_id` = `y`.`purchase_order_status_id`)" & vbCrLf &
            "            where `x`.`purchase_order_id` = `sod`.`flag` and `x`.`product_id` = `sod`.`product_id`" & vbCrLf &
            "            limit 1)                                                            AS `purchase_line_status_id`," & vbCrLf &
            "           (select `x`.`unit_cost_tax_exc`" & vbCrLf &
            "            from `purchase_order_detail` `x`" & vbCrLf &
            "            where `x`.`purchase_order_id` = `sod`.`flag` and `x`.`product_id` = `sod`.`product_id`" & vbCrLf &
            "            limit 1)                                                            AS `purchase_unit_cost_tax_exc`," & vbCrLf &
            "           (select `x`.`discount`" & vbCrLf &
            "            from `purchase_order_detail` `x`" & vbCrLf &
            "            where `x`.`purchase_order_id` = `sod`.`flag` and `x`.`product_id` = `sod`.`product_id`" & vbCrLf &
            "            limit 1)                                                            AS `purchase_unit_cost_discount`," & vbCrLf &
            "           '0'                                                                                    AS `comission`," & vbCrLf &
            "           '0'                                                                                    AS `shipping_amount`," & vbCrLf &
            "           (SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 6 ORDER BY xt.date_created ASC LIMIT 1) as date_assigned," & vbCrLf &
            "           (SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 7 ORDER BY xt.date_created DESC LIMIT 1) as date_printed," & vbCrLf &
            "           (SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 2 ORDER BY xt.date_created DESC LIMIT 1) as date_packed," & vbCrLf &
            "           (SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 11 ORDER BY xt.date_created DESC LIMIT 1) as date_shipped," & vbCrLf &
            "           `sod`.`item_id`                                             AS `item_id`, " & vbCrLf &
            "              _getObtieneUUID(sod.sale_order_id) as `UUID`," & vbCrLf &
            "              _getFacturas(sod.sale_order_id,c.customer_id) as `Total_facturas`," & vbCrLf &
            "              _getNotas (sod.sale_order_id, c.customer_id) as `Total_notas`," & vbCrLf &
            "           `soh`.`shipping_type`                                             AS `shipping_type`" & vbCrLf &
            "    from ((((((((((`sale_order_detail` `sod` join `mu_v_productinfo_wo_stock` `p` on `sod`.`product_id` = `p`.`product_id`) join `supplier` `s` on `p`.`supplier_id` = `s`.`supplier_id`) join `sale_order_header` `soh` on `sod`.`sale_order_id` = `soh`.`sale_order_id`) join `sale_order_status` `sos` on `sod`.`sale_order_status_id` = `sos`.`sale_order_status_id`) join `customer` `c` on `soh`.`customer_id` = `c`.`customer_id`) join `user` `u` on `soh`.`user_id` = `u`.`user_id`) join `carrier` on `carrier`.`carrier_id` = `soh`.`carrier_id`) left join `mu_v_locationinfo` `w` on `w`.`location_id` = `soh`.`warehouse_id`) left join `sale_order_type` `sot` on `sot`.`sale_order_type_id` = `soh`.`sale_order_type_id`)" & vbCrLf &
            "             left join `sale_order_payment_list` `sopl` on `sopl`.`payment_id` = `soh`.`payment_id`)" & vbCrLf &
            "    where 1=1 "
        ' The keyword is applied only when it is longer than three characters, and shorter text is
        ' ignored. It is split on commas, and each piece gets its own parameter. For "101,102"
        ' this gives @search_word0 and @search_word1, used in the IN lists.
        If Len(SearchKeyword) > 3 Then
            ' searchParams keeps the parameter names in the same order as the pieces bound to
            ' them.
            Dim searchParams As New List(Of String)
            ' Split keeps empty pieces, so "101," gives an empty last piece that still gets its
            ' own parameter. Pieces are not trimmed, so "101, 102" binds " 102" with its leading
            ' space.
            Dim searchParts() As String = SearchKeyword.Split(","c)
            For idx As Integer = 0 To searchParts.Length - 1
                searchParams.Add("@search_word" & idx)
                ' Each piece is bound as a string value under a name built from its index, so the
                ' names never collide within one command.
                cmd.Parameters.AddWithValue("@search_word" & idx, searchParts(idx))
            Next
            ' For "101,102", searchList is "@search_word0,@search_word1". The same list is written
            ' into three IN clauses, so each parameter is referenced three times in the SQL.
            Dim searchList As String = String.Join(",", searchParams)
            ' @search_keyword carries the whole typed text, commas included, and is bound once but
            ' used in all three LIKE tests.
            cmd.Parameters.AddWithValue("@search_keyword", SearchKeyword)
            ' The split pieces must equal an order id, a flag or a reference number exactly. The
            ' LIKE tests for seller SKU, product name and tracking number use the whole unsplit
            ' text, commas included.
            cmd.CommandText = cmd.CommandText & " AND (sod.sale_order_id in (" & searchList & ") OR sod.flag in (" & searchList & ") OR soh.reference_order_number in (" & searchList & ") OR p.seller_sku like CONCAT('%', @search_keyword, '%') OR p.product_name like CONCAT('%', @search_keyword, '%') OR soh.tracking_number like CONCAT('%', @search_keyword, '%'))"

        End If
        ' Only the checkbox decides whether the pickers are used. When it is clear, whatever dates
        ' they show are ignored and the default window applies.
        If chb_FilterByDate.Checked = True Then
            ' A start date after the end date resets both pickers to today and leaves without
            ' querying. The grid was already cleared above, so it stays empty.
            If dateFirst > dateLast Then
                ' Both pickers are reset, not only the one in error, so the next search starts
                ' from a one-day range on today.
                DateTimePicker1.Value = Today
                DateTimePicker2.Value = Today
                ' The message box is modal, so the reset pickers are already showing today when
                ' the user reads the error.
                Telerik.WinControls.RadMessageBox.Show(
                    "La fecha final debe ser posterior a la inicial.",
                    "Fecha incorrecta", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)
                ' The progress text was set before the query was built, so this exit resets it
                ' just like the empty-result exit does.
                MDIParent1.MDIMessage_lbl.Text = "..."
                ' Leaving here skips the query. The local command, with any keyword parameters
                ' already added, is simply dropped.
                Exit Sub
            End If
        Else
            ' "0" marks the date filter as off. The date block below then falls back to the last
            ' two months instead of the picker range.
            dateFirst = "0"
            ' Both values are set to "0" together, so the picker range is used only when the
            ' checkbox is on and the two dates are in order.
            dateLast = "0"
        End If
        ' A lone selected id of 0 is treated like an empty selection, so no customer clause is
        ' added. The supplier and status filters below follow the same rule.
        If (Len(filteredString1) > 0) And (filteredString1 <> "0") Then
            ' The id list is written straight into the text, so ids 3 and 5 add " AND
            ' soh.customer_id in (3,5)".
            cmd.CommandText = cmd.CommandText & " AND soh.customer_id in (" & filteredString1 & ")"
        End If
        If (Len(filteredString2) > 0) And (filteredString2 <> "0") Then
            ' This tests the supplier of the product from the product view, so a mixed order
            ' returns only those lines whose products come from a chosen supplier.
            cmd.CommandText = cmd.CommandText & " AND p.supplier_id in (" & filteredString2 & ")"
        End If
        If (Len(filteredString3) > 0) And (filteredString3 <> "0") Then
            ' This filters on each line's own status, the same status whose name appears in the
            ' EstatusMerchant column.
            cmd.CommandText = cmd.CommandText & " AND sod.sale_order_status_id in (" & filteredString3 & ")"
        End If
        ' An order type value of 0 means no filter. Any other value must equal the header's
        ' sale_order_type_id exactly.
        If intOrderType <> 0 Then
            ' Concatenating the Integer writes its digits, so type 2 adds " AND
            ' soh.sale_order_type_id = 2".
            cmd.CommandText = cmd.CommandText & " AND soh.sale_order_type_id = " & intOrderType
        End If
        If (Len(filteredString4) > 0) And (filteredString4 <> "0") Then
            If filteredString4 <> "--Todos--'" Then
                ' A line passes when either the header's shipping_substatus or its shipping_status
                ' is in the list. For A and B, both tests read IN ('A','B').
                cmd.CommandText = cmd.CommandText & " AND (soh.shipping_substatus IN ('" & filteredString4 & ") OR `soh`.`shipping_status` in ('" & filteredString4 & ") )  "
            End If
        End If
        ' The two values are always set as a pair above, so both are "0" exactly when the checkbox
        ' is off.
        If (dateFirst <> "0") And (dateLast <> "0") Then
            ' When both dates are the same day, LIKE '%yyyy-MM-dd%' matches any stored date_add
            ' containing that date text, so lines from any time of that day are returned.
            If dateFirst = dateLast Then
                ' For a one-day search the pattern is '%yyyy-MM-dd%' with that day's digits. It
                ' matches on the text of date_add rather than on a range of values.
                cmd.CommandText = cmd.CommandText & " AND sod.date_add like '%" & dateFirst & "%'"
            Else
                ' The start bound is a bare date, which MySQL reads as midnight at the start of
                ' that day. The end bound is midnight of the day after dateLast and is excluded by
                ' <. So a search from day D to day E covers every moment of day E but nothing of
                ' the day after.
                cmd.CommandText = cmd.CommandText & " AND sod.date_add >= '" & dateFirst & "' AND sod.date_add < DATE_ADD('" & dateLast & "', INTERVAL 1 DAY)"
            End If
        Else
            ' With date filtering unchecked, results are still limited to lines added from two
            ' months before the current server date onward.
            cmd.CommandText = cmd.CommandText & " AND sod.date_add >= (DATE_SUB(CURDATE(), INTERVAL 2 MONTH))"
        End If

        ' Product 30100 is excluded from every search, whatever filters are chosen.
        cmd.CommandText = cmd.CommandText & " AND p.product_id <> 30100"
        ' Ordering by sale_order_id keeps the lines of one order next to each other in the grid.
        cmd.CommandText = cmd.CommandText & " ORDER BY sod.sale_order_id"

        ' _GetDataSet receives the finished command and the name "ds_orderlist". Only the first
        ' table of the returned set is read below.
        dts = _GetDataSet(cmd, "ds_orderlist")
        ' totrows drives both the empty-result exit and the count shown in the group caption.
        Dim totrows As Integer = dts.Tables(0).Rows.Count

        ' With no rows, the column layout and the totals are skipped entirely, so only the group
        ' caption reflects the empty result.
        If totrows <= 0 Then
            ' The caption is set to zero so that the count from the previous search does not stay
            ' on screen.
            GroupBox2.Text = "Resultado: 0"
            MDIParent1.MDIMessage_lbl.Text = "..."
            ' MsgBox blocks until it is dismissed. The label has already been reset, so the screen
            ' looks idle while the message is shown.
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Exit Sub
        End If

        ' The count is of sale order lines, not orders, because the query returns one row per
        ' line.
        GroupBox2.Text = "Resultado: " & totrows & " registros"

        ' Only the columns mapped below are shown. The other fields the query returns stay in the
        ' bound table but get no grid column.
        DataGridView1.AutoGenerateColumns = False
        ' The checkbox inserted at index 0 below brings the grid to 49 columns, indices 0 to 48.
        ' Columns(48) exists only because of that insert, so this count and every index below must
        ' change together.
        DataGridView1.ColumnCount = 48

        ' The checkbox column has no DataPropertyName, so it is unbound. Its cells do not come
        ' from the query, and every row starts unchecked after each search.
        Dim checkboxCell = New DataGridViewCheckBoxColumn()
        checkboxCell.HeaderText = ""
        checkboxCell.Width = 25
        ' The name "chk" lets its cells be found by name, whatever index shifts later changes to
        ' the layout cause.
        checkboxCell.Name = "chk"

        ' Inserting at 0 moves the 48 generated columns to indices 1 to 48. That is why the data
        ' columns start at Columns(1).
        DataGridView1.Columns.Insert(0, checkboxCell)

        ' Each column's Name is set to its query alias, so cells can be looked up by the same name
        ' used in the SQL.
        DataGridView1.Columns(1).Name = "count_items"
        ' "#Items" shows the header's count_items, so every line of one order repeats the same
        ' value.
        DataGridView1.Columns(1).HeaderText = "#Items"
        DataGridView1.Columns(1).DataPropertyName = "count_items"
        ' A width of 10 leaves the column almost closed until the user widens it. Many cost and
        ' hidden columns further on use the same width.
        DataGridView1.Columns(1).Width = 10
        DataGridView1.Columns(1).ReadOnly = True
        ' Visible is set explicitly here. Columns where it is never set keep the grid's default of
        ' being visible.
        DataGridView1.Columns(1).Visible = True

        DataGridView1.Columns(2).Name = "sale_order_id"
        DataGridView1.Columns(2).HeaderText = "#SO_iD"
        DataGridView1.Columns(2).DataPropertyName = "sale_order_id"
        DataGridView1.Columns(2).Width = 60
        DataGridView1.Columns(2).ReadOnly = True

        DataGridView1.Columns(3).Name = "status_name"
        ' EstatusMerchant is the status name joined through the line's own status id, not through
        ' anything on the header.
        DataGridView1.Columns(3).HeaderText = "EstatusMerchant"
        DataGridView1.Columns(3).DataPropertyName = "status_name"
        DataGridView1.Columns(3).ReadOnly = True
        DataGridView1.Columns(3).Width = 50

        DataGridView1.Columns(4).Name = "ml_shipping_status"
        DataGridView1.Columns(4).HeaderText = "EstatusCanal"
        ' EstatusCanal is the header's shipping_status under the ml_shipping_status alias, one of
        ' the two fields the channel status filter checks.
        DataGridView1.Columns(4).DataPropertyName = "ml_shipping_status"
        DataGridView1.Columns(4).ReadOnly = True
        DataGridView1.Columns(4).Width = 50


        DataGridView1.Columns(5).Name = "reference_order_number"
        DataGridView1.Columns(5).HeaderText = "OrdenCanal"
        ' reference_order_number is also one of the fields that the split keyword pieces must
        ' match exactly.
        DataGridView1.Columns(5).DataPropertyName = "reference_order_number"
        DataGridView1.Columns(5).Width = 70
        DataGridView1.Columns(5).ReadOnly = True

        DataGridView1.Columns(6).Name = "product_id"
        DataGridView1.Columns(6).HeaderText = "SKU"
        ' The SKU header shows the internal product_id. The seller's own code is in the next
        ' column.
        DataGridView1.Columns(6).DataPropertyName = "product_id"
        DataGridView1.Columns(6).Width = 50
        DataGridView1.Columns(6).ReadOnly = True

        DataGridView1.Columns(7).Name = "seller_sku"
        DataGridView1.Columns(7).HeaderText = "SellerSku"
        DataGridView1.Columns(7).DataPropertyName = "seller_sku"
        ' seller_sku is one of the three fields the keyword's LIKE test searches, together with
        ' product name and tracking number.
        DataGridView1.Columns(7).Width = 70
        DataGridView1.Columns(7).ReadOnly = True

        DataGridView1.Columns(8).Name = "product_name"
        DataGridView1.Columns(8).HeaderText = "Item"
        ' product_name arrives with CR LF pairs removed by the query, so a name stored over
        ' several lines shows as one line.
        DataGridView1.Columns(8).DataPropertyName = "product_name"
        DataGridView1.Columns(8).ReadOnly = True
        ' No width is set for this column. With AutoSizeMode None it keeps the default width, and
        ' Resizable lets the user drag it wider.
        DataGridView1.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(8).Resizable = DataGridViewTriState.True

        DataGridView1.Columns(9).Name = "supplier_name"
        DataGridView1.Columns(9).HeaderText = "Proveedor"
        DataGridView1.Columns(9).DataPropertyName = "supplier_name"
        DataGridView1.Columns(9).ReadOnly = True
        ' This uses the same sizing as the item column: default width, resizable by the user.
        DataGridView1.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(9).Resizable = DataGridViewTriState.True

        DataGridView1.Columns(10).Name = "quantity"
        DataGridView1.Columns(10).HeaderText = "Cant"
        ' Cant is the ordered quantity. quantity_shipped is also returned by the query but gets no
        ' column.
        DataGridView1.Columns(10).DataPropertyName = "quantity"
        DataGridView1.Columns(10).Width = 30
        DataGridView1.Columns(10).ReadOnly = True

        ' This is sod.flag under its purchase_order_id alias, the same value the purchase
        ' sub-selects match on.
        DataGridView1.Columns(11).Name = "purchase_order_id"
        DataGridView1.Columns(11).HeaderText = "#PO_iD"
        DataGridView1.Columns(11).DataPropertyName = "purchase_order_id"
        DataGridView1.Columns(11).Width = 70
        DataGridView1.Columns(11).ReadOnly = True

        DataGridView1.Columns(12).Name = "purchase_line_status_id"
        ' Despite the _id in its alias, this shows a status name, taken from the first purchase
        ' order line matching the line's flag and product.
        DataGridView1.Columns(12).HeaderText = "#PO_Estatus"
        DataGridView1.Columns(12).DataPropertyName = "purchase_line_status_id"
        DataGridView1.Columns(12).Width = 70
        DataGridView1.Columns(12).ReadOnly = True

        DataGridView1.Columns(13).Name = "user_name"
        DataGridView1.Columns(13).HeaderText = "Usuario"
        DataGridView1.Columns(13).DataPropertyName = "user_name"
        ' user_name is joined through the order header's user_id, so all lines of one order show
        ' the same user.
        DataGridView1.Columns(13).Width = 70
        DataGridView1.Columns(13).ReadOnly = True

        DataGridView1.Columns(14).Name = "date_add"
        DataGridView1.Columns(14).HeaderText = "FechaCreacion"
        DataGridView1.Columns(14).DataPropertyName = "date_add"
        ' FechaCreacion is the line's own date_add, the same field that both the date filter and
        ' the two-month default window compare against.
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
        ' For customers 23 and 27 this shows the header's shipment_provider. For all others it
        ' shows the carrier table's name.
        DataGridView1.Columns(16).Width = 70
        DataGridView1.Columns(16).ReadOnly = True

        DataGridView1.Columns(17).Name = "tracking_number"
        DataGridView1.Columns(17).HeaderText = "TrackingNumber"
        DataGridView1.Columns(17).DataPropertyName = "tracking_number"
        ' The tracking column shows 'NA' where the header has no tracking number, and tab
        ' characters are removed from the rest.
        DataGridView1.Columns(17).Width = 70
        DataGridView1.Columns(17).ReadOnly = True

        DataGridView1.Columns(18).Name = "carrier_shipping_status"
        DataGridView1.Columns(18).HeaderText = "EstatusPaqueteria"
        DataGridView1.Columns(18).DataPropertyName = "carrier_shipping_status"
        DataGridView1.Columns(18).Width = 70
        ' carrier_shipping_status is a header field kept separate from the ml_shipping_status
        ' shown under EstatusCanal.
        DataGridView1.Columns(18).ReadOnly = True

        DataGridView1.Columns(19).Name = "sale_order_detail_id"
        DataGridView1.Columns(19).HeaderText = "Linea"
        DataGridView1.Columns(19).DataPropertyName = "sale_order_detail_id"
        DataGridView1.Columns(19).Width = 70
        ' sale_order_detail_id identifies the line itself, so it is unique per row, while
        ' sale_order_id repeats for every line of an order.
        DataGridView1.Columns(19).ReadOnly = True

        DataGridView1.Columns(20).Name = "warehouse_name"
        DataGridView1.Columns(20).HeaderText = "Almacen"
        DataGridView1.Columns(20).DataPropertyName = "warehouse_name"
        ' warehouse_name comes from a left join of the header's warehouse_id on location_id, so it
        ' is empty when no location matches.
        DataGridView1.Columns(20).Width = 70
        DataGridView1.Columns(20).ReadOnly = True

        ' customer_id and the other hidden columns stay bound, so each row still carries these
        ' values while they are not displayed.
        DataGridView1.Columns(21).Name = "customer_id"
        DataGridView1.Columns(21).HeaderText = "CustomerId"
        ' CustomerId is hidden, but it holds the same header customer_id that the customer filter
        ' compares against.
        DataGridView1.Columns(21).DataPropertyName = "customer_id"
        DataGridView1.Columns(21).Width = 10
        DataGridView1.Columns(21).ReadOnly = True
        DataGridView1.Columns(21).Visible = False

        DataGridView1.Columns(22).Name = "shipping_recipient"
        DataGridView1.Columns(22).HeaderText = "ShippingRecipient"
        ' The recipient comes from the order header and is hidden, so every line of an order
        ' carries the same value out of sight.
        DataGridView1.Columns(22).DataPropertyName = "shipping_recipient"
        DataGridView1.Columns(22).Width = 10
        DataGridView1.Columns(22).ReadOnly = True
        DataGridView1.Columns(22).Visible = False

        DataGridView1.Columns(23).Name = "shipping_id_number"
        DataGridView1.Columns(23).HeaderText = "CartNo."
        DataGridView1.Columns(23).DataPropertyName = "shipping_id_number"
        DataGridView1.Columns(23).Width = 10
        DataGridView1.Columns(23).ReadOnly = True
        ' CartNo. is made visible explicitly even though its width of 10 keeps it nearly closed.
        DataGridView1.Columns(23).Visible = True

        DataGridView1.Columns(24).Name = "codebar"
        DataGridView1.Columns(24).HeaderText = "Barcode"
        DataGridView1.Columns(24).DataPropertyName = "codebar"
        DataGridView1.Columns(24).Width = 10
        DataGridView1.Columns(24).ReadOnly = True
        ' The product's codebar is hidden but bound, so each row keeps its barcode value.
        DataGridView1.Columns(24).Visible = False

        DataGridView1.Columns(25).Name = "product_avg_cost"
        DataGridView1.Columns(25).HeaderText = "CostoProm"
        ' CostoProm is read from the sale line, not from the product view, so it holds the value
        ' stored with that line.
        DataGridView1.Columns(25).DataPropertyName = "product_avg_cost"
        DataGridView1.Columns(25).Width = 10
        DataGridView1.Columns(25).ReadOnly = True
        DataGridView1.Columns(25).Visible = True

        DataGridView1.Columns(26).Name = "unit_cost_tax_exc_last_rec"
        DataGridView1.Columns(26).HeaderText = "CostoUltEntrada"
        ' CostoUltEntrada comes from the product view, so every line of the same product shows the
        ' same value regardless of its order.
        DataGridView1.Columns(26).DataPropertyName = "unit_cost_tax_exc_last_rec"
        DataGridView1.Columns(26).Width = 10
        DataGridView1.Columns(26).ReadOnly = True
        DataGridView1.Columns(26).Visible = True

        DataGridView1.Columns(27).Name = "purchase_unit_cost_tax_exc"
        DataGridView1.Columns(27).HeaderText = "CostoPO"
        ' CostoPO is the tax-exclusive unit cost of the first purchase_order_detail row matching
        ' the line's flag and product. It is empty when none matches.
        DataGridView1.Columns(27).DataPropertyName = "purchase_unit_cost_tax_exc"
        DataGridView1.Columns(27).Width = 10
        DataGridView1.Columns(27).ReadOnly = True
        DataGridView1.Columns(27).Visible = True

        DataGridView1.Columns(28).Name = "purchase_unit_cost_discount"
        DataGridView1.Columns(28).HeaderText = "DescuentoPO"
        ' DescuentoPO is the discount from a purchase row found by the same flag and product match
        ' as CostoPO.
        DataGridView1.Columns(28).DataPropertyName = "purchase_unit_cost_discount"
        DataGridView1.Columns(28).Width = 10
        DataGridView1.Columns(28).ReadOnly = True
        DataGridView1.Columns(28).Visible = True

        DataGridView1.Columns(29).Name = "is_kit"
        DataGridView1.Columns(29).HeaderText = "Kit"
        ' Kit shows the product's is_kit value exactly as the product view returns it.
        DataGridView1.Columns(29).DataPropertyName = "is_kit"
        DataGridView1.Columns(29).Width = 10
        DataGridView1.Columns(29).ReadOnly = True
        DataGridView1.Columns(29).Visible = True

        DataGridView1.Columns(30).Name = "sale_order_status_id"
        DataGridView1.Columns(30).HeaderText = "sale_order_status_id"
        ' This hidden status id is the same value the status filter tests, kept on each row next
        ' to its visible name.
        DataGridView1.Columns(30).DataPropertyName = "sale_order_status_id"
        DataGridView1.Columns(30).Width = 10
        DataGridView1.Columns(30).ReadOnly = True
        DataGridView1.Columns(30).Visible = False

        DataGridView1.Columns(31).Name = "supplier_id"
        DataGridView1.Columns(31).HeaderText = "supplier_id"
        ' This hidden supplier id is the product's supplier, the same value the supplier filter
        ' tests.
        DataGridView1.Columns(31).DataPropertyName = "supplier_id"
        DataGridView1.Columns(31).Width = 10
        DataGridView1.Columns(31).ReadOnly = True
        DataGridView1.Columns(31).Visible = False


        DataGridView1.Columns(32).Name = "sale_order_type_name"
        DataGridView1.Columns(32).HeaderText = "TipoVenta"
        ' TipoVenta comes through a left join on the header's sale_order_type_id, so it is empty
        ' when the type has no row.
        DataGridView1.Columns(32).DataPropertyName = "sale_order_type_name"
        DataGridView1.Columns(32).Width = 10
        DataGridView1.Columns(32).ReadOnly = True
        DataGridView1.Columns(32).Visible = True

        DataGridView1.Columns(33).Name = "unit_price_tax_inc"
        DataGridView1.Columns(33).HeaderText = "PVPUnitario"
        ' PVPUnitario is the tax-inclusive unit price stored on the line. The tax-exclusive price
        ' is returned but not mapped.
        DataGridView1.Columns(33).DataPropertyName = "unit_price_tax_inc"
        DataGridView1.Columns(33).Width = 10
        DataGridView1.Columns(33).ReadOnly = True
        DataGridView1.Columns(33).Visible = True

        DataGridView1.Columns(34).Name = "total_price_tax_inc"
        DataGridView1.Columns(34).HeaderText = "PVPTotal"
        ' PVPTotal is computed by the query as unit price times quantity and is not recalculated
        ' if either shown value changes.
        DataGridView1.Columns(34).DataPropertyName = "total_price_tax_inc"
        DataGridView1.Columns(34).Width = 10
        DataGridView1.Columns(34).ReadOnly = True
        DataGridView1.Columns(34).Visible = True

        DataGridView1.Columns(35).Name = "comission"
        DataGridView1.Columns(35).HeaderText = "ComisionVenta"
        ' Because the query returns a text literal here, this column holds the string '0' on every
        ' row rather than a number.
        DataGridView1.Columns(35).DataPropertyName = "comission"
        DataGridView1.Columns(35).Width = 10
        DataGridView1.Columns(35).ReadOnly = True
        DataGridView1.Columns(35).Visible = True


        DataGridView1.Columns(36).Name = "shipping_amount"
        DataGridView1.Columns(36).HeaderText = "CostoEnvio"
        ' CostoEnvio is likewise the text '0' on every row. The header's shipping_cost is returned
        ' by the query but has no column.
        DataGridView1.Columns(36).DataPropertyName = "shipping_amount"
        DataGridView1.Columns(36).Width = 10
        DataGridView1.Columns(36).ReadOnly = True
        DataGridView1.Columns(36).Visible = True


        DataGridView1.Columns(37).Name = "canceled_comments"
        DataGridView1.Columns(37).HeaderText = "RazonCancelacion"
        DataGridView1.Columns(37).DataPropertyName = "canceled_comments"
        ' RazonCancelacion shows the header's canceled_comments, so it repeats on every line of a
        ' cancelled order.
        DataGridView1.Columns(37).Width = 10
        DataGridView1.Columns(37).ReadOnly = True
        DataGridView1.Columns(37).Visible = True

        DataGridView1.Columns(38).Name = "mediation_status"
        DataGridView1.Columns(38).HeaderText = "mediation_status"
        DataGridView1.Columns(38).DataPropertyName = "mediation_status"
        ' mediation_status is a header field shown under its own name as header text.
        DataGridView1.Columns(38).Width = 10
        DataGridView1.Columns(38).ReadOnly = True
        DataGridView1.Columns(38).Visible = True

        DataGridView1.Columns(39).Name = "payment_name"
        DataGridView1.Columns(39).HeaderText = "FormaPago"
        DataGridView1.Columns(39).DataPropertyName = "payment_name"
        ' FormaPago comes through a left join on the header's payment_id, so it is empty when the
        ' payment list has no matching row.
        DataGridView1.Columns(39).Width = 10
        DataGridView1.Columns(39).ReadOnly = True
        DataGridView1.Columns(39).Visible = True

        DataGridView1.Columns(40).Name = "date_assigned"
        DataGridView1.Columns(40).HeaderText = "FechaAsignacion"
        ' FechaAsignacion and the three date columns after it are all empty for orders with no
        ' tracking record in the matching status.
        DataGridView1.Columns(40).DataPropertyName = "date_assigned"
        DataGridView1.Columns(40).Width = 70
        DataGridView1.Columns(40).ReadOnly = True

        DataGridView1.Columns(41).Name = "date_printed"
        DataGridView1.Columns(41).HeaderText = "FechaImpresion"
        DataGridView1.Columns(41).DataPropertyName = "date_printed"
        DataGridView1.Columns(41).Width = 70
        DataGridView1.Columns(41).ReadOnly = True

        DataGridView1.Columns(42).Name = "date_packed"
        DataGridView1.Columns(42).HeaderText = "FechaEmpaque"
        DataGridView1.Columns(42).DataPropertyName = "date_packed"
        DataGridView1.Columns(42).Width = 70
        DataGridView1.Columns(42).ReadOnly = True

        DataGridView1.Columns(43).Name = "date_shipped"
        DataGridView1.Columns(43).HeaderText = "FechaEmbarque"
        DataGridView1.Columns(43).DataPropertyName = "date_shipped"
        DataGridView1.Columns(43).Width = 70
        DataGridView1.Columns(43).ReadOnly = True

        DataGridView1.Columns(44).Name = "item_id"
        DataGridView1.Columns(44).HeaderText = "item_id"
        DataGridView1.Columns(44).DataPropertyName = "item_id"
        ' item_id is taken from the sale line itself.
        DataGridView1.Columns(44).Width = 70
        DataGridView1.Columns(44).ReadOnly = True


        DataGridView1.Columns(45).Name = "UUID"
        DataGridView1.Columns(45).HeaderText = "UUID"
        ' The UUID column holds whatever the database function _getObtieneUUID returns for the
        ' line's order id, evaluated in the query for each row.
        DataGridView1.Columns(45).DataPropertyName = "UUID"
        DataGridView1.Columns(45).Width = 70
        DataGridView1.Columns(45).ReadOnly = True


        DataGridView1.Columns(46).Name = "Total_facturas"
        DataGridView1.Columns(46).HeaderText = "Facturas"
        ' Facturas holds the result of the database function _getFacturas, called for each row
        ' with the order id and the customer id.
        DataGridView1.Columns(46).DataPropertyName = "Total_facturas"
        DataGridView1.Columns(46).Width = 70
        DataGridView1.Columns(46).ReadOnly = True

        DataGridView1.Columns(47).Name = "Total_notas"
        DataGridView1.Columns(47).HeaderText = "Notas"
        ' Notas holds the result of _getNotas, called with the same order id and customer id as
        ' the invoices column.
        DataGridView1.Columns(47).DataPropertyName = "Total_notas"
        DataGridView1.Columns(47).Width = 70
        DataGridView1.Columns(47).ReadOnly = True

        DataGridView1.Columns(48).Name = "shipping_type"
        DataGridView1.Columns(48).HeaderText = "TML"
        ' TML shows the header's shipping_type, so all lines of one order show the same value.
        DataGridView1.Columns(48).DataPropertyName = "shipping_type"
        DataGridView1.Columns(48).Width = 70
        ' Index 48 is the highest the grid has after the checkbox insert, which makes this the
        ' last data column.
        DataGridView1.Columns(48).ReadOnly = True


        ' The table is bound only after all 49 columns carry their DataPropertyName, so every cell
        ' fills from the matching query alias.
        DataGridView1.DataSource = dts.Tables(0)
        ' The label is reset only after the table is bound, so the progress text stays up through
        ' the binding as well.
        MDIParent1.MDIMessage_lbl.Text = "..."
        ' Totals are recalculated only after a search that returns rows and has been bound to the
        ' grid.
        _getTotals()
    End Sub
#End Region

End Class
