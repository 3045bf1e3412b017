Imports System.ComponentModel
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports BrilaLia.ModelMain
Imports MySqlConnector
Imports Telerik.WinControls.UI.Data
Partial Public Class BitacoraVentas
    Inherits RadForm

    ''' <summary>
    ''' Builds one SQL text from the form's filter controls, runs it through _GetDataSet, and
    ''' rebuilds DataGridView1 column by column before binding the first returned table. The steps
    ''' run in this order: read the controls, clear the grid, write the base select, append each
    ''' optional AND clause, append the fixed exclusion and the sort, then query. A reversed date
    ''' range returns early and runs no query. An empty result shows a message and leaves the grid
    ''' blank. Otherwise the grid is filled and _getTotals runs last.
    ''' </summary>
    Public Sub _SearchWarehouseDeliveryOrderListAsignacion()
        ' Dates are formatted as zero-padded yyyy-MM-dd. Plain string comparison of the two values
        ' then follows date order, and the same text can be used inside the SQL literals below.
        Dim inidate As Date = Convert.ToDateTime(DateTimePicker1.Text)
        Dim inifecha As String = String.Format("{0:yyyy-MM-dd}", inidate)
        ' Convert.ToDateTime parses the picker text with the current culture and throws a
        ' FormatException if the text is not a date. These lines run before the date filter
        ' checkbox is tested, so both pickers must hold parseable text even when the filter is
        ' off.
        Dim enddate As Date = Convert.ToDateTime(DateTimePicker2.Text)
        ' The end date is cut to the day, like the start date. A date-only string sorts before any
        ' time on that same day, which is why the two range branches further down treat whole days
        ' on their own terms.
        Dim endfecha As String = String.Format("{0:yyyy-MM-dd}", enddate)
        ' Ids are joined as "4,9," and the trailing comma is then cut off, giving "4,9". With no
        ' item selected the string stays empty and no filter is added for that list. The supplier
        ' and status lists follow the same rule.
        Dim customee As String = CustomerIdLB.SelectedItems.Aggregate("", Function(current, SelectItems) current & SelectItems("customer_id") & ",")
        ' Math.Max keeps the length at zero or above. With nothing selected, Length - 1 is -1, and
        ' Substring(0, 0) then returns the empty string instead of throwing.
        customee = customee.Substring(0, Math.Max(0, customee.Length - 1))
        ' Supplier ids come from the supplier_id field of each selected item. They go into the
        ' supplier IN clause below without quotes, so each value is used as a bare SQL number.
        Dim supplier As String = SupplierIdLB.SelectedItems.Aggregate("", Function(current, SelectItems) current & SelectItems("supplier_id") & ",")
        supplier = supplier.Substring(0, Math.Max(0, supplier.Length - 1))
        ' Ids come from the status list. The filter built from them tests
        ' sod.sale_order_status_id, which is the status of each detail line, not of the order
        ' header.
        Dim statuss As String = StatusIdLB.SelectedItems.Aggregate("", Function(current, SelectItems) current & SelectItems("sale_order_status_id") & ",")
        statuss = statuss.Substring(0, Math.Max(0, statuss.Length - 1))
        Dim statuuss As String = ChannelStatusLB.SelectedItems.Aggregate("", Function(current, SelectItems) current & SelectItems("status_name") & "','")
        statuuss = statuuss.Substring(0, Math.Max(0, statuuss.Length - 2))
        ' The selected value is converted to Integer at run time, so it must be numeric. A value
        ' of 0 skips the order type filter.
        Dim stypeS As Integer = OrderTypeCB.SelectedValue.ToString()
        Dim comodin As String
        ' The raw text is kept here. Its length decides whether the search clause is added, while
        ' only the escaped copy made later is placed in the SQL.
        comodin = SearchTxt.Text
        Dim Busqueda As String


        ' The command gets no parameters. Every filter value is written straight into CommandText,
        ' and the finished command is handed to _GetDataSet further down.
        Dim _MySqlCommand As New MySqlCommand

        ' The grid is cleared before the query, so a rejected date range or an empty result never
        ' leaves the previous search on screen.
        DataGridView1.Columns.Clear()

        ' Unbinding also removes any rows, so the grid shows nothing when the method returns early
        ' on a bad date range or finds no rows. Starting from zero columns also lets the fixed
        ' indexes used later line up with the intended fields.
        DataGridView1.DataSource = Nothing
        ' This status text is set back to "..." on each of the three normal exits: the date range
        ' return, the empty result, and the filled grid.
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."
        ' Inner joins on the product view, supplier, header, status, customer, user and carrier
        ' drop any line without a match in each of them. Only warehouse, order type and payment
        ' are left joins, so those columns come back NULL instead. The carrier join is inner even
        ' for customers 23 and 27, whose carrier_name is read from shipment_provider on the
        ' header.
        _MySqlCommand.CommandText = "select `sod`.`sale_order_detail_id`                                                           AS `sale_order_detail_id`,
           `sod`.`sale_order_id`                                                                  AS `sale_order_id`,
           `sod`.`quantity`                                                                       AS `quantity`,
           `sod`.`unit_price_tax_inc`                                                             AS `unit_price_tax_inc`,
           `sod`.`unit_price_tax_exc`                                                             AS `unit_price_tax_exc`,
           (`sod`.`unit_price_tax_inc` * `sod`.`quantity`)                                        AS `total_price_tax_inc`,
           `sod`.`date_add`                                                                       AS `date_add`,
           `sod`.`product_id`                                                                     AS `product_id`,
           `p`.`supplier_id`                                                                      AS `supplier_id`,
           `p`.`category_id`                                                                      AS `category_id`,
           replace(`p`.`product_name`, '\r\n', '')                                                AS `product_name`,
           `p`.`reference`                                                                        AS `reference`,
           `p`.`cost_tax_inc`                                                                     AS `cost_tax_inc`,
           `p`.`cost_tax_exc`                                                                     AS `cost_tax_exc`,
           `p`.`codebar`                                                                          AS `codebar`,
           `p`.`seller_sku`                                                                       AS `seller_sku`,
           `p`.`is_kit`                                                                           AS `is_kit`,
           `s`.`supplier_name`                                                                    AS `supplier_name`,
           `s`.`supplier_fiscal_name`                                                             AS `supplier_fiscal_name`,
           `s`.`supplier_address1`                                                                AS `supplier_address1`,
           `s`.`supplier_address2`                                                                AS `supplier_address2`,
           `s`.`supplier_address3`                                                                AS `supplier_address3`,
           `s`.`supplier_zipcode`                                                                 AS `supplier_zipcode`,
           `s`.`supplier_phone`                                                                   AS `supplier_phone`,
           `s`.`supplier_tax_id`                                                                  AS `supplier_tax_id`,
           `s`.`contact_name`                                                                     AS `contact_name`,
           `s`.`contact_email`                                                                    AS `contact_email`,
           `soh`.`customer_id`                                                                    AS `customer_id`,
           `soh`.`user_id`                                                                        AS `user_id`,
           `soh`.`channel_id`                                                                     AS `channel_id`,
           `soh`.`sale_order_type_id`                                                             AS `sale_order_type_id`,
           `sot`.`order_sale_name`                                                                AS `sale_order_type_name`,
           `sod`.`sale_order_status_id`                                                           AS `sale_order_status_id`,
           `sos`.`status_name`                                                                    AS `status_name`,
           `c`.`customer_name`                                                                    AS `customer_name`,
           `u`.`user_name`                                                                        AS `user_name`,
           `soh`.`carrier_id`                                                                     AS `carrier_id`,
           `soh`.`shipping_recipient`                                                             AS `shipping_recipient`,
           `soh`.`shipping_address1`                                                              AS `shipping_address1`,
           `soh`.`shipping_address2`                                                              AS `shipping_address2`,
           `soh`.`shipping_city`                                                                  AS `shipping_city`,
           `soh`.`shipping_zipcode`                                                               AS `shipping_zipcode`,
           `soh`.`shipping_phone`                                                                 AS `shipping_phone`,
           `soh`.`shipping_cost`                                                                  AS `shipping_cost`,
           replace(`soh`.`comments`,'\r\n','')                                                    AS `comments`,
           `p`.`active`                                                                           AS `active`,
           `w`.`warehouse_id`                                                                     AS `warehouse_id`,
           `w`.`warehouse_name`                                                                   AS `warehouse_name`,
           `w`.`warehouse_type_id`                                                                AS `warehouse_type_id`,
           `w`.`location_id`                                                                      AS `location_id`,
           `w`.`location_name`                                                                    AS `location_name`,
           `w`.`location_type_id`                                                                 AS `location_type_id`,
           `w`.`barcode`                                                                          AS `location_barcode`,
           `soh`.`location_id_kit`                                                                AS `location_id_kit`,
           `sod`.`quantity_shipped`                                                               AS `quantity_shipped`,
           `sod`.`combination`                                                                    AS `combination`,
           `soh`.`reference_order_number`                                                         AS `reference_order_number`,
           `sod`.`flag`                                                                           AS `purchase_order_id`,
           `soh`.`count_items`                                                                    AS `count_items`,
           `soh`.`shipping_id_number`                                                             AS `shipping_id_number`,
           `soh`.`mediation_status`                                                               AS `mediation_status`,
           `p`.`unit_cost_tax_exc_last_rec`                                                       AS `unit_cost_tax_exc_last_rec`,
           `soh`.`canceled_comments`                                            AS `canceled_comments`,
           `sopl`.`payment_name`                                                AS `payment_name`,
           `soh`.`multiguia_flag`                                               AS `multiguia_flag`,
           `soh`.`carrier_shipping_status`                                      AS `carrier_shipping_status`,
           `sod`.`product_avg_cost`                                             AS `product_avg_cost`,
           (case
                when (`soh`.`customer_id` = 23) then `soh`.`shipment_provider`
                when (`soh`.`customer_id` = 27) then `soh`.`shipment_provider`
                else `carrier`.`carrier_name` end)                  AS `carrier_name`,
           `soh`.`shipping_status`                                              AS `ml_shipping_status`,
           (IF(isnull(replace(`soh`.`tracking_number`,'\t','')), 'NA', replace(`soh`.`tracking_number`,'\t',''))) AS `tracking_number`,
           (select `y`.`status_name`
            from (`purchase_order_detail` `x`
                     join `purchase_order_status` `y` on `x`.`purchase_order_status_id` = `y`.`purchase_order_status_id`)
            where `x`.`purchase_order_id` = `sod`.`flag` and `x`.`product_id` = `sod`.`product_id`
            limit 1)                                                            AS `purchase_line_status_id`,
           (select `x`.`unit_cost_tax_exc`
            from `purchase_order_detail` `x`
            where `x`.`purchase_order_id` = `sod`.`flag` and `x`.`product_id` = `sod`.`product_id`
            limit 1)                                                            AS `purchase_unit_cost_tax_exc`,
           (select `x`.`discount`
            from `purchase_order_detail` `x`
            where `x`.`purchase_order_id` = `sod`.`flag` and `x`.`product_id` = `sod`.`product_id`
            limit 1)                                                            AS `purchase_unit_cost_discount`,
           '0'                                                                                    AS `comission`,
           '0'                                                                                    AS `shipping_amount`,
           (SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id in (6,8,10,7,2,11,12) and xt.date_created is not null ORDER BY xt.date_created ASC LIMIT 1) as date_assigned,
           (SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 7 ORDER BY xt.date_created DESC LIMIT 1) as date_printed,
           (SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 2 ORDER BY xt.date_created DESC LIMIT 1) as date_packed,
           (SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 11 ORDER BY xt.date_created DESC LIMIT 1) as date_shipped,
           `sod`.`item_id`                                             AS `item_id`, 
              _getObtieneUUID(sod.sale_order_id) as `UUID`,
              _getFacturas(sod.sale_order_id,c.customer_id) as `Total_facturas`,
              _getNotas (sod.sale_order_id, c.customer_id) as `Total_notas`,
           `soh`.`shipping_type`                                             AS `shipping_type`
    from ((((((((((`sale_order_detail` `sod` join `mu_v_productinfo_wo_stock` `p` on `sod`.`product_id` = `p`.`product_id`) join `supplier` `s` on `p`.`supplier_id` = `s`.`supplier_id`) join `sale_order_header` `soh` on `sod`.`sale_order_id` = `soh`.`sale_order_id`) join `sale_order_status` `sos` on `sod`.`sale_order_status_id` = `sos`.`sale_order_status_id`) join `customer` `c` on `soh`.`customer_id` = `c`.`customer_id`) join `user` `u` on `soh`.`user_id` = `u`.`user_id`) join `carrier` on `carrier`.`carrier_id` = `soh`.`carrier_id`) left join `mu_v_locationinfo` `w` on `w`.`location_id` = `soh`.`warehouse_id`) left join `sale_order_type` `sot` on `sot`.`sale_order_type_id` = `soh`.`sale_order_type_id`)
             left join `sale_order_payment_list` `sopl` on `sopl`.`payment_id` = `soh`.`payment_id`)
    where 1=1 "

        ' Escaping must happen before commas are turned into "','". Otherwise the quotes added for
        ' the IN lists would be escaped too, and the list would turn into one literal. Example:
        ' "12,34" becomes IN ('12','34').
        Dim comodinSql As String = MySqlHelper.EscapeString(comodin)
        ' Spaces next to commas stay inside each value. "12, 34" gives '12',' 34', so the second
        ' value keeps its leading space when it is compared.
        Busqueda = comodinSql.Replace(",", "','")
        ' The search box only filters when it holds more than three characters. The id and
        ' reference checks use the comma-split list, while the LIKE checks search for the whole
        ' escaped text, commas included.
        If Len(comodin) > 3 Then
            ' The six OR tests sit inside one pair of parentheses so they form a single AND term.
            ' Without them, the ORs would mix with the date and list filters appended later, and
            ' rows outside those filters would come back. Example: "ABCD" makes each IN list
            ' ('ABCD') and each pattern '%ABCD%', and a row passes if any one of the six tests
            ' matches.
            _MySqlCommand.CommandText += " AND (sod.sale_order_id in ('" & Busqueda & "') OR sod.flag in ('" & Busqueda & "') OR soh.reference_order_number in ('" & Busqueda & "') OR p.seller_sku like '%" & comodinSql & "%' OR p.product_name like '%" & comodinSql & "%'OR soh.tracking_number like '%" & comodinSql & "%')"
        End If

        ' With the box unchecked, the picker values play no part in filtering, though they were
        ' still parsed at the top of the method.
        If chb_FilterByDate.Checked = True Then
            ' This compares the formatted strings, which works because of the fixed yyyy-MM-dd
            ' form. On a reversed range both pickers are reset to today and the method returns
            ' before any query runs, so the grid stays empty.
            If inifecha > endfecha Then
                DateTimePicker1.Value = Today
                DateTimePicker2.Value = Today
                RadMessageBox.Show("La fecha final debe ser posterior a la inicial.", "Fecha incorrecta", MessageBoxButtons.OK, RadMessageIcon.Error)
                MDIParent1.MDIMessage_lbl.Text = "..."
                ' Returning here skips the result label, so GroupBox2 still shows the count from
                ' the previous search while the grid is empty.
                Return
            End If
        Else
            ' "0" is used as a marker so that the date check further down falls through to the
            ' default two-month window.
            inifecha = "0"
            ' Both strings must become "0". The later test needs both to differ from "0" before it
            ' uses the picker range.
            endfecha = "0"
        End If

        ' Only a single selection whose id is 0 skips this filter. A list that contains 0 along
        ' with other ids is still applied as an IN list.
        If Len(customee) > 0 And customee <> "0" Then
            ' Selected ids go in without quotes, so ids 4 and 9 add " AND soh.customer_id in
            ' (4,9)". The test is on the order header, so every line of a matching order passes
            ' it.
            _MySqlCommand.CommandText += " AND soh.customer_id in (" & customee & ")"
        End If

        If Len(supplier) > 0 And supplier <> "0" Then
            ' This tests the product's supplier from the product view. An order with products from
            ' several suppliers can therefore show only some of its lines.
            _MySqlCommand.CommandText += " AND p.supplier_id in (" & supplier & ")"
        End If

        If Len(statuss) > 0 And statuss <> "0" Then
            ' Because this tests each detail line's status, the lines of one order that have
            ' different statuses can be split, and only the matching lines appear.
            _MySqlCommand.CommandText += " AND sod.sale_order_status_id in (" & statuss & ")"
        End If
        ' The order type value is an Integer, so it is appended without quotes.
        If stypeS <> 0 Then
            ' Example: a selected value of 3 appends " AND soh.sale_order_type_id = 3". The
            ' concatenation turns the Integer into text.
            _MySqlCommand.CommandText += " AND soh.sale_order_type_id = " & stypeS
        End If
        If Len(statuuss) > 0 And statuuss <> "0" Then
            If statuuss <> "--Todos--'" Then
                ' One IN list is tested against both shipping_substatus and shipping_status, so a
                ' name that matches either column keeps the row. With statuuss set to "A','B'",
                ' the clause reads IN ('A','B').
                _MySqlCommand.CommandText += " AND (soh.shipping_substatus IN ('" & statuuss & ") OR `soh`.`shipping_status` in ('" & statuuss & ") )  "
            End If
        End If
        ' Every branch filters on the same subquery as the date_assigned column. An order with no
        ' tracking row in that status set gets NULL and never appears, whether or not the date
        ' filter is on.
        If inifecha <> "0" And endfecha <> "0" Then
            ' Both pickers set to the same day reach this branch. MySQL turns the datetime into
            ' 'yyyy-MM-dd HH:mm:ss' text for LIKE, so the pattern matches any time on that day.
            If inifecha = endfecha Then
                ' When both dates are the same, LIKE '%yyyy-MM-dd%' matches any time on that day.
                ' A BETWEEN with the same date-only string at both ends would only match midnight.
                _MySqlCommand.CommandText += " AND (SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id in (6,8,10,7,2,11,12) and xt.date_created is not null ORDER BY xt.date_created ASC LIMIT 1) like '%" & inifecha & "%'"
            Else
                ' DATE() drops the time part, so BETWEEN covers whole days at both ends. A row
                ' first assigned late on the end day still passes, because its DATE() equals
                ' endfecha.
                _MySqlCommand.CommandText += " AND DATE((SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id in (6,8,10,7,2,11,12) and xt.date_created is not null ORDER BY xt.date_created ASC LIMIT 1)) between '" & inifecha & "' AND '" & endfecha & "'"
            End If
        Else
            ' With the date filter off, the search is limited to orders first assigned within the
            ' two months before today, not to all dates.
            _MySqlCommand.CommandText += " AND (SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id in (6,8,10,7,2,11,12) and xt.date_created is not null  ORDER BY xt.date_created ASC LIMIT 1) >= (DATE_SUB(CURDATE(), INTERVAL 2 MONTH))"
        End If
        ' Product 30100 is left out of every search, whatever other filters are set.
        _MySqlCommand.CommandText += " AND p.product_id <> 30100"
        ' Sorting by sale_order_id keeps the lines of one order next to each other in the grid.
        _MySqlCommand.CommandText += " ORDER BY sod.sale_order_id"


        Dim _DataSet As DataSet
        ' The command is passed along with the table name "ds_orderlist". Only Tables(0) of the
        ' returned set is read afterwards, both for the row count and for the binding.
        _DataSet = _GetDataSet(_MySqlCommand, "ds_orderlist")
        Dim vendidosInt As Integer
        ' Each row is one sale order detail line, so this counts lines, not orders. An order with
        ' three matching lines adds three.
        vendidosInt = _DataSet.Tables(0).Rows.Count
        ' With no rows, the grid stays empty and no columns are added.
        If vendidosInt <= 0 Then
            ' Writing zero here replaces any count left from the previous search.
            Me.GroupBox2.Text = "Resultado: 0"
            MDIParent1.MDIMessage_lbl.Text = "..."
            ' MsgBox is modal, so the method waits here until the user closes the message.
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
        Else
            Me.GroupBox2.Text = "Resultado: " & vendidosInt & " registros"
            ' With automatic columns off, only the columns mapped below are shown. Other fields in
            ' the result, such as the supplier address, stay in the table but are not displayed.
            DataGridView1.AutoGenerateColumns = False
            ' 48 text columns are created at indexes 0 to 47. Inserting the checkbox at index 0
            ' then moves them to 1 to 48, which is why the setup below runs up to index 48. Any
            ' change to the column count has to keep this offset.
            DataGridView1.ColumnCount = 48

            ' The tick column is built on its own because ColumnCount creates only text box
            ' columns.
            Dim colChk As New DataGridViewCheckBoxColumn
            colChk.HeaderText = ""
            colChk.Width = 25
            ' The name "chk" lets the tick column be found by name instead of by its position at
            ' index 0.
            colChk.Name = "chk"
            ' The checkbox column has no DataPropertyName, so ticks live only in the grid and are
            ' lost on the next search, when the columns are cleared.
            DataGridView1.Columns.Insert(0, colChk)

            ' From here on, each column is addressed by its index after the insert. Name is how a
            ' column is looked up, and DataPropertyName is the field of the bound table that it
            ' displays.
            DataGridView1.Columns(1).Name = "count_items"
            DataGridView1.Columns(1).HeaderText = "#Items"
            DataGridView1.Columns(1).DataPropertyName = "count_items"
            DataGridView1.Columns(1).Width = 10
            DataGridView1.Columns(1).ReadOnly = True
            ' count_items is read from the order header, so the same number repeats on every line
            ' of one order.
            DataGridView1.Columns(1).Visible = True

            ' The query sorts by this value, so rows with the same id sit next to each other.
            DataGridView1.Columns(2).Name = "sale_order_id"
            DataGridView1.Columns(2).HeaderText = "#SO_iD"
            DataGridView1.Columns(2).DataPropertyName = "sale_order_id"
            DataGridView1.Columns(2).Width = 60
            DataGridView1.Columns(2).ReadOnly = True

            ' status_name comes from sale_order_status joined on the detail line's status id, so
            ' this column shows each line's own status.
            DataGridView1.Columns(3).Name = "status_name"
            DataGridView1.Columns(3).HeaderText = "EstatusMerchant"
            DataGridView1.Columns(3).DataPropertyName = "status_name"
            DataGridView1.Columns(3).ReadOnly = True
            DataGridView1.Columns(3).Width = 50

            ' ml_shipping_status is soh.shipping_status, one of the two header fields the channel
            ' status filter tests.
            DataGridView1.Columns(4).Name = "ml_shipping_status"
            DataGridView1.Columns(4).HeaderText = "EstatusCanal"
            DataGridView1.Columns(4).DataPropertyName = "ml_shipping_status"
            DataGridView1.Columns(4).ReadOnly = True
            DataGridView1.Columns(4).Width = 50

            ' reference_order_number is also one of the fields the search box matches exactly
            ' through its IN list.
            DataGridView1.Columns(5).Name = "reference_order_number"
            DataGridView1.Columns(5).HeaderText = "OrdenCanal"
            DataGridView1.Columns(5).DataPropertyName = "reference_order_number"
            DataGridView1.Columns(5).Width = 70
            DataGridView1.Columns(5).ReadOnly = True

            ' The header "SKU" shows the internal product_id. The seller's own code is in the next
            ' column, and the search box matches it with LIKE.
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
            ' Automatic sizing is turned off for product and supplier names, and the user can
            ' resize these long text columns by hand.
            DataGridView1.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            ' Neither name column gets an explicit Width, so with AutoSizeMode set to None each
            ' one opens at the default column width until the user drags it.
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

            ' This column shows sod.flag, which the query renames to purchase_order_id. The
            ' purchase order status and cost columns are looked up by the same value.
            DataGridView1.Columns(11).Name = "purchase_order_id"
            DataGridView1.Columns(11).HeaderText = "#PO_iD"
            DataGridView1.Columns(11).DataPropertyName = "purchase_order_id"
            DataGridView1.Columns(11).Width = 70
            DataGridView1.Columns(11).ReadOnly = True

            ' The subquery returns the status_name text from purchase_order_status for the first
            ' purchase line found with this line's flag and product. The value is NULL when no
            ' such purchase line exists.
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

            ' date_add is the detail line's own creation time. It is separate from date_assigned,
            ' which is the value the date filter actually tests.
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

            ' Tab characters are removed from the tracking number. Only a NULL value becomes 'NA'.
            ' An empty string stays empty, because replace on NULL gives NULL and isnull tests
            ' only for that case.
            DataGridView1.Columns(17).Name = "tracking_number"
            DataGridView1.Columns(17).HeaderText = "TrackingNumber"
            DataGridView1.Columns(17).DataPropertyName = "tracking_number"
            DataGridView1.Columns(17).Width = 70
            DataGridView1.Columns(17).ReadOnly = True

            DataGridView1.Columns(18).Name = "carrier_shipping_status"
            DataGridView1.Columns(18).HeaderText = "EstatusPaqueteria"
            DataGridView1.Columns(18).DataPropertyName = "carrier_shipping_status"
            DataGridView1.Columns(18).Width = 70
            DataGridView1.Columns(18).ReadOnly = True

            ' sale_order_detail_id is unique for each grid row, because the query returns one row
            ' per detail line. sale_order_id repeats across the lines of one order.
            DataGridView1.Columns(19).Name = "sale_order_detail_id"
            DataGridView1.Columns(19).HeaderText = "Linea"
            DataGridView1.Columns(19).DataPropertyName = "sale_order_detail_id"
            DataGridView1.Columns(19).Width = 70
            DataGridView1.Columns(19).ReadOnly = True

            ' The warehouse comes from a left join on the location view. This cell is empty when
            ' the header's warehouse_id has no match, and the row is still listed.
            DataGridView1.Columns(20).Name = "warehouse_name"
            DataGridView1.Columns(20).HeaderText = "Almacen"
            DataGridView1.Columns(20).DataPropertyName = "warehouse_name"
            DataGridView1.Columns(20).Width = 70
            DataGridView1.Columns(20).ReadOnly = True

            DataGridView1.Columns(21).Name = "customer_id"
            DataGridView1.Columns(21).HeaderText = "CustomerId"
            DataGridView1.Columns(21).DataPropertyName = "customer_id"
            DataGridView1.Columns(21).Width = 10
            DataGridView1.Columns(21).ReadOnly = True
            ' Hidden columns stay bound, so customer_id, shipping_recipient, codebar,
            ' sale_order_status_id and supplier_id can still be read from each row by column name.
            DataGridView1.Columns(21).Visible = False

            DataGridView1.Columns(22).Name = "shipping_recipient"
            DataGridView1.Columns(22).HeaderText = "ShippingRecipient"
            DataGridView1.Columns(22).DataPropertyName = "shipping_recipient"
            DataGridView1.Columns(22).Width = 10
            DataGridView1.Columns(22).ReadOnly = True
            DataGridView1.Columns(22).Visible = False

            DataGridView1.Columns(23).Name = "shipping_id_number"
            DataGridView1.Columns(23).HeaderText = "CartNo."
            DataGridView1.Columns(23).DataPropertyName = "shipping_id_number"
            DataGridView1.Columns(23).Width = 10
            DataGridView1.Columns(23).ReadOnly = True
            DataGridView1.Columns(23).Visible = True

            DataGridView1.Columns(24).Name = "codebar"
            DataGridView1.Columns(24).HeaderText = "Barcode"
            DataGridView1.Columns(24).DataPropertyName = "codebar"
            DataGridView1.Columns(24).Width = 10
            DataGridView1.Columns(24).ReadOnly = True
            DataGridView1.Columns(24).Visible = False

            ' product_avg_cost is read from the sale line itself, while the next column,
            ' unit_cost_tax_exc_last_rec, comes from the product view. The two can differ for the
            ' same product.
            DataGridView1.Columns(25).Name = "product_avg_cost"
            DataGridView1.Columns(25).HeaderText = "CostoProm"
            DataGridView1.Columns(25).DataPropertyName = "product_avg_cost"
            DataGridView1.Columns(25).Width = 10
            DataGridView1.Columns(25).ReadOnly = True
            DataGridView1.Columns(25).Visible = True

            DataGridView1.Columns(26).Name = "unit_cost_tax_exc_last_rec"
            DataGridView1.Columns(26).HeaderText = "CostoUltEntrada"
            DataGridView1.Columns(26).DataPropertyName = "unit_cost_tax_exc_last_rec"
            DataGridView1.Columns(26).Width = 10
            DataGridView1.Columns(26).ReadOnly = True
            DataGridView1.Columns(26).Visible = True

            ' Cost and discount each come from a separate subquery on purchase_order_detail, keyed
            ' by sod.flag and product_id with LIMIT 1. Both are NULL when the line has no matching
            ' purchase line.
            DataGridView1.Columns(27).Name = "purchase_unit_cost_tax_exc"
            DataGridView1.Columns(27).HeaderText = "CostoPO"
            DataGridView1.Columns(27).DataPropertyName = "purchase_unit_cost_tax_exc"
            DataGridView1.Columns(27).Width = 10
            DataGridView1.Columns(27).ReadOnly = True
            DataGridView1.Columns(27).Visible = True

            DataGridView1.Columns(28).Name = "purchase_unit_cost_discount"
            DataGridView1.Columns(28).HeaderText = "DescuentoPO"
            DataGridView1.Columns(28).DataPropertyName = "purchase_unit_cost_discount"
            DataGridView1.Columns(28).Width = 10
            DataGridView1.Columns(28).ReadOnly = True
            DataGridView1.Columns(28).Visible = True

            DataGridView1.Columns(29).Name = "is_kit"
            DataGridView1.Columns(29).HeaderText = "Kit"
            DataGridView1.Columns(29).DataPropertyName = "is_kit"
            DataGridView1.Columns(29).Width = 10
            DataGridView1.Columns(29).ReadOnly = True
            DataGridView1.Columns(29).Visible = True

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


            ' The type name comes from a left join, so it is empty for headers whose
            ' sale_order_type_id has no row in sale_order_type.
            DataGridView1.Columns(32).Name = "sale_order_type_name"
            DataGridView1.Columns(32).HeaderText = "TipoVenta"
            DataGridView1.Columns(32).DataPropertyName = "sale_order_type_name"
            DataGridView1.Columns(32).Width = 10
            DataGridView1.Columns(32).ReadOnly = True
            DataGridView1.Columns(32).Visible = True

            DataGridView1.Columns(33).Name = "unit_price_tax_inc"
            DataGridView1.Columns(33).HeaderText = "PVPUnitario"
            DataGridView1.Columns(33).DataPropertyName = "unit_price_tax_inc"
            DataGridView1.Columns(33).Width = 10
            DataGridView1.Columns(33).ReadOnly = True
            DataGridView1.Columns(33).Visible = True

            ' total_price_tax_inc is computed in the query as unit_price_tax_inc times quantity.
            ' For example, 2 units at 150.00 show 300.00 here.
            DataGridView1.Columns(34).Name = "total_price_tax_inc"
            DataGridView1.Columns(34).HeaderText = "PVPTotal"
            DataGridView1.Columns(34).DataPropertyName = "total_price_tax_inc"
            DataGridView1.Columns(34).Width = 10
            DataGridView1.Columns(34).ReadOnly = True
            DataGridView1.Columns(34).Visible = True

            DataGridView1.Columns(35).Name = "comission"
            DataGridView1.Columns(35).HeaderText = "ComisionVenta"
            DataGridView1.Columns(35).DataPropertyName = "comission"
            DataGridView1.Columns(35).Width = 10
            ' This column always shows "0", because the query returns a constant for it, as it
            ' does for shipping_amount.
            DataGridView1.Columns(35).ReadOnly = True
            DataGridView1.Columns(35).Visible = True

            DataGridView1.Columns(36).Name = "shipping_amount"
            DataGridView1.Columns(36).HeaderText = "CostoEnvio"
            DataGridView1.Columns(36).DataPropertyName = "shipping_amount"
            DataGridView1.Columns(36).Width = 10
            DataGridView1.Columns(36).ReadOnly = True
            DataGridView1.Columns(36).Visible = True

            DataGridView1.Columns(37).Name = "canceled_comments"
            DataGridView1.Columns(37).HeaderText = "RazonCancelacion"
            DataGridView1.Columns(37).DataPropertyName = "canceled_comments"
            DataGridView1.Columns(37).Width = 10
            DataGridView1.Columns(37).ReadOnly = True
            DataGridView1.Columns(37).Visible = True

            DataGridView1.Columns(38).Name = "mediation_status"
            DataGridView1.Columns(38).HeaderText = "mediation_status"
            DataGridView1.Columns(38).DataPropertyName = "mediation_status"
            DataGridView1.Columns(38).Width = 10
            DataGridView1.Columns(38).ReadOnly = True
            DataGridView1.Columns(38).Visible = True

            ' payment_name also comes from a left join, so it is empty when the header's
            ' payment_id has no row in sale_order_payment_list.
            DataGridView1.Columns(39).Name = "payment_name"
            DataGridView1.Columns(39).HeaderText = "FormaPago"
            DataGridView1.Columns(39).DataPropertyName = "payment_name"
            DataGridView1.Columns(39).Width = 10
            DataGridView1.Columns(39).ReadOnly = True
            DataGridView1.Columns(39).Visible = True

            ' This is the same value the date filter tests, so every listed row's date here falls
            ' inside the chosen range or the default window.
            DataGridView1.Columns(40).Name = "date_assigned"
            DataGridView1.Columns(40).HeaderText = "FechaAsignacion"
            DataGridView1.Columns(40).DataPropertyName = "date_assigned"
            DataGridView1.Columns(40).Width = 70
            DataGridView1.Columns(40).ReadOnly = True

            ' date_printed, date_packed and date_shipped each take the latest tracking date for
            ' one status: 7, 2 and 11 in turn. date_assigned instead takes the earliest date
            ' across a set of statuses, so a status reached twice shows its last time here.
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
            DataGridView1.Columns(44).Width = 70
            DataGridView1.Columns(44).ReadOnly = True

            ' UUID, Total_facturas and Total_notas are filled for each row by database functions
            ' called with the order id. The last two also receive the customer id.
            DataGridView1.Columns(45).Name = "UUID"
            DataGridView1.Columns(45).HeaderText = "UUID"
            DataGridView1.Columns(45).DataPropertyName = "UUID"
            DataGridView1.Columns(45).Width = 70
            DataGridView1.Columns(45).ReadOnly = True

            DataGridView1.Columns(46).Name = "Total_facturas"
            DataGridView1.Columns(46).HeaderText = "Facturas"
            DataGridView1.Columns(46).DataPropertyName = "Total_facturas"
            DataGridView1.Columns(46).Width = 70
            DataGridView1.Columns(46).ReadOnly = True

            DataGridView1.Columns(47).Name = "Total_notas"
            DataGridView1.Columns(47).HeaderText = "Notas"
            DataGridView1.Columns(47).DataPropertyName = "Total_notas"
            DataGridView1.Columns(47).Width = 70
            DataGridView1.Columns(47).ReadOnly = True

            DataGridView1.Columns(48).Name = "shipping_type"
            DataGridView1.Columns(48).HeaderText = "TML"
            DataGridView1.Columns(48).DataPropertyName = "shipping_type"
            DataGridView1.Columns(48).Width = 70
            DataGridView1.Columns(48).ReadOnly = True


            ' The table is bound only after all columns are set up, so each column picks up its
            ' DataPropertyName mapping.
            DataGridView1.DataSource = _DataSet.Tables(0)
            MDIParent1.MDIMessage_lbl.Text = "..."

            ' Totals are recalculated only when the search returned rows.
            _getTotals()
        End If

    End Sub


End Class
