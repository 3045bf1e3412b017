Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports MySqlConnector

Partial Public Class BitacoraFacturacionListo
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Builds one query over sale order lines from every filter on the form, shows the rows in
    ''' DataGridView1 with a fixed column layout, and writes the sum of total_price_tax_inc to
    ''' TXTTotalAmount. Ids from the list boxes are written into the SQL text, while typed search
    ''' text and status names are sent as parameters.
    ''' </summary>
    Sub _SearchWarehouseDeliveryOrderList()
        ' The picker value carries a time of day, but the format below keeps only the date, so the
        ' time never reaches the SQL text. Both strings are built even when the date filter is
        ' off; they are overwritten with "0" further down.
        Dim SelectFromDate As Date = DateTimePicker1.Value

        ' The "yyyy-MM-dd" pattern gives a zero-padded year-month-day string whatever way the
        ' picker displays the date. The quoted SQL date literals and the plain string comparison
        ' of the two bounds further down both depend on that layout.
        Dim FromDate As String = String.Format("{0:yyyy-MM-dd}", SelectFromDate)
        ' DateTimePicker2 supplies the inclusive last day of the range. Its time part is dropped
        ' in the same way as for the start date.
        Dim SelectToDate As Date = DateTimePicker2.Value
        Dim ToDate As String = String.Format("{0:yyyy-MM-dd}", SelectToDate)

        ' SelectedItems holds only the items the user highlighted, in list order. With no
        ' selection the Aggregate below returns its empty seed, so the customer filter is not
        ' added.
        Dim CustomerCollection As Telerik.WinControls.Data.IReadOnlyCollection(Of Telerik.WinControls.UI.RadListDataItem) = CustomerIdLB.SelectedItems
        ' Aggregate starts from "" and appends each item's customer_id plus a comma. Two selected
        ' items with ids 5 and 9 give "5,9,". The ids are concatenated as their text, so any field
        ' value ends up in the IN list as written.
        Dim CustomerIds = CustomerCollection.Aggregate("", Function(current, SelectItems) current & SelectItems.Item("customer_id") & ",")
        ' The trailing comma is trimmed, so "5,9," becomes "5,9".
        ' With nothing selected the string stays empty and that filter is skipped below.
        CustomerIds = CustomerIds.TrimEnd(","c)

        ' The supplier list box is handled the same way as the customer list. The resulting ids
        ' filter p.supplier_id, the supplier of the product on each line, not a field of the order
        ' header.
        Dim SupplierCollection As Telerik.WinControls.Data.IReadOnlyCollection(Of Telerik.WinControls.UI.RadListDataItem) = SupplierIdLB.SelectedItems
        ' Example: suppliers 3 and 12 selected give "3,12," here, which becomes "3,12" after the
        ' trim on the next line.
        Dim SupplierIds = SupplierCollection.Aggregate("", Function(current, SelectItems) current & SelectItems.Item("supplier_id") & ",")
        SupplierIds = SupplierIds.TrimEnd(","c)

        ' These status ids only take effect when ChkFacturable is unchecked. When it is checked,
        ' the fixed status list further down is used and this selection is ignored.
        Dim StatusCollection As Telerik.WinControls.Data.IReadOnlyCollection(Of Telerik.WinControls.UI.RadListDataItem) = StatusIdLB.SelectedItems
        ' Each selected item contributes its sale_order_status_id, which is later matched against
        ' the line status sod.sale_order_status_id and not against a header status.
        Dim StatusIds = StatusCollection.Aggregate("", Function(current, SelectItems) current & SelectItems.Item("sale_order_status_id") & ",")
        StatusIds = StatusIds.TrimEnd(","c)

        ' Channel statuses are names, not numeric ids. For that reason they are joined with quote
        ' separators here and later bound as parameters rather than written into the SQL.
        Dim ChannelStatusCollection As Telerik.WinControls.Data.IReadOnlyCollection(Of Telerik.WinControls.UI.RadListDataItem) = ChannelStatusLB.SelectedItems
        Dim ChannelStatus = ChannelStatusCollection.Aggregate("", Function(current, SelectItems) current & SelectItems.Item("status_name") & "','")
        ' Each name is followed by "','" and the last two characters are cut, which leaves one
        ' quote at the end. "A" and "B" give "A','B','" and then "A','B'". This string only feeds
        ' the checks further down; the SQL filter uses parameters built from the collection
        ' itself.
        ChannelStatus = ChannelStatus.Substring(0, ChannelStatus.Length - 2)

        ' Mediation statuses follow the same pattern as the channel statuses. They filter
        ' soh.mediation_status on the order header.
        Dim MediationStatusCollection As Telerik.WinControls.Data.IReadOnlyCollection(Of Telerik.WinControls.UI.RadListDataItem) = MediationStatusLB.SelectedItems
        ' The item key is spelled "mediaton_status" and must stay the same as the key read in the
        ' parameter loop further down.
        Dim MediationStatus = MediationStatusCollection.Aggregate("", Function(current, SelectItems) current & SelectItems.Item("mediaton_status") & "','")
        MediationStatus = MediationStatus.Substring(0, MediationStatus.Length - 2)

        ' The order type combo must hold a value that converts to Integer. A value of 0 means no
        ' order type filter.
        Dim OrderTypeId = CInt(Me.OrderTypeCB.SelectedValue.ToString())

        ' The text is read as typed, with no trimming. Leading or trailing spaces count toward the
        ' length test below and are kept inside the LIKE pattern.
        Dim SearchQuery_str = Me.SearchTxt.Text
        ' This variable later holds the comma-joined parameter names, such as "@search0,@search1",
        ' and not the search values themselves.
        Dim SearchQuery_arr As String
        Dim InvoiceEstatus As String
        ' The command is filled in step by step, text and parameters together, and handed whole to
        ' ModelMain._GetDataTable. Every parameter therefore has to be added to this object before
        ' that call.
        Dim MyCmd As New MySqlConnector.MySqlCommand
        Dim DeliveryOrderListTB As DataTable
        ' ItemCount gets its value from the row count of the result and is then written into the
        ' GroupBox2 caption.
        Dim ItemCount As Integer
        ' SumaTotal is declared without a value, so it starts at zero. It only accumulates in the
        ' loop at the end, after the grid has been filled.
        Dim SumaTotal As Decimal
        ' Columns are rebuilt on every search. Clearing them first keeps a second "chk" column
        ' from being inserted and stops the fixed indexes below from shifting.
        Me.DataGridView1.Columns.Clear()
        ' Detaching the previous table here leaves the grid empty during the query. It stays empty
        ' when the method returns early with no results.
        Me.DataGridView1.DataSource = Nothing
        ' The MDI parent's label shows progress while the query runs. It is set back only after
        ' the grid is bound.
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        ' "where 1=1" lets every optional filter below be appended with a leading AND.
        MyCmd.CommandText = "select `sod`.`sale_order_detail_id`                                                           AS `sale_order_detail_id`,
           `sod`.`sale_order_id`                                                                  AS `sale_order_id`,
           `sod`.`quantity`                                                                       AS `quantity`,
           `sod`.`unit_price_tax_inc`                                                             AS `unit_price_tax_inc`,
           `sod`.`unit_price_tax_exc`                                                             AS `unit_price_tax_exc`,
           IFNULL((`sod`.`unit_price_tax_inc` * `sod`.`quantity`),0)                                        AS `total_price_tax_inc`,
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
           `soh`.`comments`                                                                       AS `comments`,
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
            `sod`.`shipping_amount`                                                               AS `shipping_amount`,
           `sod`.`combination`                                                                    AS `combination`,
           `soh`.`reference_order_number`                                                         AS `reference_order_number`,
           `sod`.`flag`                                                                           AS `purchase_order_id`,
           `soh`.`count_items`                                                                    AS `count_items`,
           `soh`.`shipping_id_number`                                                             AS `shipping_id_number`,
           `soh`.`mediation_status`                                                               AS `mediation_status`,
           `p`.`unit_cost_tax_exc_last_rec`                                                       AS `unit_cost_tax_exc_last_rec`,
           `soh`.`canceled_comments`                                            AS `canceled_comments`,
           IF(IFNULL((SELECT GROUP_CONCAT(PPP.payment_name,' ', PP.mount)
FROM sale_order_pays PP
JOIN sale_order_payment_list PPP ON PP.payment_id=PPP.payment_id
WHERE PP.sale_order_id=soh.sale_order_id
GROUP BY PP.sale_order_id),'')='',sopl.payment_name,IFNULL((SELECT GROUP_CONCAT(PPP.payment_name,' ', PP.mount)
FROM sale_order_pays PP
JOIN sale_order_payment_list PPP ON PP.payment_id=PPP.payment_id
WHERE PP.sale_order_id=soh.sale_order_id
GROUP BY PP.sale_order_id),0))                                                AS `payment_name`,
           `soh`.`multiguia_flag`                                               AS `multiguia_flag`,
           `soh`.`carrier_shipping_status`                                      AS `carrier_shipping_status`,
           `sod`.`product_avg_cost`                                             AS `product_avg_cost`,
           (case
                when (`soh`.`customer_id` = 23) then `soh`.`shipment_provider`
                when (`soh`.`customer_id` = 27) then `soh`.`shipment_provider`
                else `carrier`.`carrier_name` end)                  AS `carrier_name`,
           `soh`.`shipping_status`                                              AS `ml_shipping_status`,
           IFNULL(`soh`.`tracking_number`, 'NA') AS `tracking_number`,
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
           b.reason_claim_opened,
            b.reason_detail,
            b.tags,
            b.interactions_current_responsible,
		    b.interactions_last_action,
		    b.interactions_last_action_responsible,
		    CASE WHEN b.interactions_current_responsible = 'complainant' THEN
			    b.available_actions_complainant_actions
		    WHEN b.interactions_current_responsible = 'respondent' THEN
			    b.available_actions_respondent_actions
		    WHEN b.interactions_current_responsible = 'mediator' THEN
			    b.available_actions_mediator_actions
		    ELSE
			    'NA'
		    END AS available_actions,
		    CASE WHEN b.interactions_current_responsible = 'complainant' THEN
			    b.available_actions_complainant_timeout
		    WHEN b.interactions_current_responsible = 'respondent' THEN
			    b.available_actions_respondent_timeout
		    WHEN b.interactions_current_responsible = 'mediator' THEN
			    b.available_actions_mediator_timeout
		    ELSE
			    'NA'
		    END AS time_out,
		    CASE WHEN b.interactions_current_responsible = 'complainant' THEN
			    DATEDIFF(b.available_actions_complainant_timeout,NOW())
		    WHEN b.interactions_current_responsible = 'respondent' THEN
			    DATEDIFF(b.available_actions_respondent_timeout,NOW())
		    WHEN b.interactions_current_responsible = 'mediator' THEN
			    DATEDIFF(b.available_actions_mediator_timeout,NOW())
		    ELSE
			    'NA'
		    END AS 'days_diff',
            -- IFNULL((SELECT x1.response_str from autofactura_request as x1 where soh.sale_order_id = x1.sale_order_id ORDER BY id DESC limit 1),'') as invoice_response_str,
            CASE WHEN `LR`.`uuid` is null and origen is null THEN
			    ''
		    WHEN `LR`.`uuid` is not null and origen = 'conceptos' THEN
			    'Facturado_conceptos'
		    WHEN`LR`.`uuid` is not null and origen = 'listo' THEN
			    'Facturado_Listo'
		    ELSE
			    'NA'
		    END as invoice_response_str,
            (SELECT r.id_return FROM return_header AS r WHERE r.sale_order_id = soh.sale_order_id ORDER BY r.date_created limit 1) as return_id,
            (select rs.return_status_name from merchantu.return_header as r inner join return_status rs on r.status_id = rs.id WHERE r.sale_order_id = soh.sale_order_id ORDER BY r.date_created DESC LIMIT 1) as return_status_name, IFNULL((SELECT IFNULL(shipping_amount,0) FROM m_mercadopagopayments WHERE external_reference=soh.reference_order_number LIMIT 1),0) AS shipping_amount, IF((SELECT COUNT(*) FROM sale_order_refunds WHERE sale_order_id=sod.sale_order_id)=0,'No','Si') AS TieneReembolso,
concat(`LR`.`serie`, '-', `LR`.`folio`) as `SERIE_FOLIO`,
 `LR`.`uuid` as `UUID`,
 `LR`.`invoice_total` as `invoice_total`,
 `LR`.`date_created` as `FECHA_TIMBRADO`,
  case `LR`.`status` when 0 then 'Cancelada' when  1 then 'Activa' else 'S/V' end as `status_invoice`
    from `sale_order_detail` `sod` join `mu_v_productinfo_wo_stock` `p` on `sod`.`product_id` = `p`.`product_id` join `supplier` `s` on `p`.`supplier_id` = `s`.`supplier_id` join `sale_order_header` `soh` on `sod`.`sale_order_id` = `soh`.`sale_order_id` join `sale_order_status` `sos` on `sod`.`sale_order_status_id` = `sos`.`sale_order_status_id` join `customer` `c` on `soh`.`customer_id` = `c`.`customer_id` join `user` `u` on `soh`.`user_id` = `u`.`user_id` join `carrier` on `carrier`.`carrier_id` = `soh`.`carrier_id` left join `mu_v_locationinfo` `w` on `w`.`location_id` = `soh`.`warehouse_id` left join `sale_order_type` `sot` on `sot`.`sale_order_type_id` = `soh`.`sale_order_type_id`
             left join `sale_order_payment_list` `sopl` on `sopl`.`payment_id` = `soh`.`payment_id`
            LEFT JOIN m_melimediations as b ON b.meli_oid = soh.reference_order_number
      left join VW_listo_request_all_2 LR on `sod`.sale_order_id=LR.sale_order_id
        where 1=1 "
        ' Text of 3 characters or fewer is ignored. The text is split on commas and each piece
        ' becomes its own parameter for the exact-match IN lists, while the whole text, commas
        ' included, goes into one LIKE pattern. For example, "100,200" gives "in
        ' (@search0,@search1)" and "%100,200%". Pieces are not trimmed, so "100, 200" sends "
        ' 200".
        If Len(SearchQuery_str) > 3 Then
            ' Splitting on commas lets one box hold several order numbers. Text with no comma
            ' gives a single piece, which matches the IN lists exactly and also feeds the LIKE
            ' pattern.
            Dim SearchValues = SearchQuery_str.Split(","c)
            ' The names are collected so they can be joined into each IN list below. The same set
            ' of parameters is reused in all four IN lists.
            Dim SearchParams As New List(Of String)
            ' Pieces are numbered by their position, so the search text "1,2,3" produces @search0
            ' to @search2.
            For idx As Integer = 0 To SearchValues.Length - 1
                SearchParams.Add("@search" & idx)
                ' AddWithValue binds each piece as a string. MySQL then compares it with the
                ' numeric id columns by converting it to a number.
                MyCmd.Parameters.AddWithValue("@search" & idx, SearchValues(idx))
            Next
            ' Example: three pieces give "@search0,@search1,@search2". The same text is placed in
            ' the sale order, pack, reference number and uuid IN lists.
            SearchQuery_arr = String.Join(",", SearchParams)
            ' Any "%" or "_" typed by the user also acts as a wildcard inside this pattern,
            ' because only the outer percent signs are added here.
            MyCmd.Parameters.AddWithValue("@searchLike", "%" & SearchQuery_str & "%")
            ' The whole OR group is wrapped in parentheses, so it combines with the other filters
            ' through a single AND. Without them, any one OR branch would match rows outside the
            ' other filters.
            MyCmd.CommandText = MyCmd.CommandText & " AND (sod.sale_order_id in (" & SearchQuery_arr & ") Or soh.pack_id   in (" & SearchQuery_arr & " ) OR soh.reference_order_number in (" & SearchQuery_arr & ") OR p.seller_sku like @searchLike OR p.product_name like @searchLike OR soh.tracking_number like @searchLike OR soh.shipping_recipient like @searchLike OR LR.uuid in (" & SearchQuery_arr & "))"
        End If

        ' When the box is unchecked, the pickers are ignored and the two-month default window
        ' further down applies.
        If chb_FilterByDate.Checked = True Then
            ' Both dates are "yyyy-MM-dd" strings, and their text order equals date order, so a
            ' string comparison is enough. On a reversed range both pickers go back to today and
            ' the search stops before any query runs.
            If FromDate > ToDate Then
                ' Both pickers are reset to today only when the range is reversed. A valid range
                ' is left as the user set it.
                DateTimePicker1.Value = Today
                DateTimePicker2.Value = Today
                ' The search ends after the message. No filters are applied, the grid has already
                ' been cleared, and no query is run.
                RadMessageBox.Show("La fecha final debe ser posterior a la inicial.", "Fecha incorrecta", MessageBoxButtons.OK, RadMessageIcon.Exclamation)
                ' Returning here leaves DataGridView1 empty, with its columns already cleared at
                ' the top of the method.
                Return
            End If
        Else
            ' "0" marks that no date filter was chosen. The date clause below then keeps only the
            ' last two months from today rather than all dates.
            FromDate = "0"
            ' Both bounds are set to "0" together. The date clause checks both values before it
            ' uses a range.
            ToDate = "0"
        End If

        ' "0" skips this filter only when it is the only id selected. Next to other ids it simply
        ' becomes part of the IN list.
        If Len(CustomerIds) > 0 And CustomerIds <> "0" Then
            ' The ids are written into the SQL text as joined above, so each selected customer_id
            ' must be a plain number for the IN list to parse.
            MyCmd.CommandText = MyCmd.CommandText & " AND soh.customer_id in (" & CustomerIds & ")"
        End If

        ' Same rule as the customer filter: a lone "0" selection means no supplier filter.
        If Len(SupplierIds) > 0 And SupplierIds <> "0" Then
            ' This filter acts on p.supplier_id from the product view. A line is kept when its
            ' product's supplier is one of those selected.
            MyCmd.CommandText = MyCmd.CommandText & " AND p.supplier_id in (" & SupplierIds & ")"
        End If

        ' When checked, this fixed status list replaces whatever is selected in StatusIdLB.
        If ChkFacturable.Checked Then
            ' The fixed list of line status ids is applied to sod.sale_order_status_id, just as
            ' the list-box selection would be, but it takes no input from the form.
            MyCmd.CommandText = MyCmd.CommandText & "AND sod.sale_order_status_id in (0,13,6,14,16,8,11,2,12,4,7,3,10,9)"
        Else
            ' This selection is only read when ChkFacturable is unchecked. An empty selection or a
            ' lone "0" adds no status filter.
            If Len(StatusIds) > 0 And StatusIds <> "0" Then
                MyCmd.CommandText = MyCmd.CommandText & " AND sod.sale_order_status_id in (" & StatusIds & ")"
            End If
        End If

        ' The selected value was converted with CInt above, so a combo value that does not convert
        ' to Integer stops the method before any SQL text is built.
        If OrderTypeId <> 0 Then
            ' OrderTypeId is an Integer, so only digits reach the SQL text.
            MyCmd.CommandText = MyCmd.CommandText & " AND soh.sale_order_type_id = " & OrderTypeId
        End If

        ' An empty selection gives an empty string and this filter is skipped. A single item whose
        ' name is "0" is skipped too, through the comparison with "0".
        If Len(ChannelStatus) > 0 And ChannelStatus <> "0" Then
            If ChannelStatus <> "--Todos--'" Then
                ' The parameter names are collected here so one joined list can serve both IN
                ' clauses below.
                Dim ChannelStatusParams As New List(Of String)
                ' The names are bound as numbered parameters (@channelStatus0, @channelStatus1,
                ' ...) instead of being taken from the quoted string. The same parameter list is
                ' matched against both shipping_substatus and shipping_status.
                For Each ChannelItem As RadListDataItem In ChannelStatusCollection
                    ' Count is read before Add, so numbering starts at 0: @channelStatus0,
                    ' @channelStatus1 and so on, one per selected item.
                    Dim ChannelParamName = "@channelStatus" & ChannelStatusParams.Count
                    ChannelStatusParams.Add(ChannelParamName)
                    ' The value comes from the item itself rather than from the quoted
                    ' ChannelStatus string, so quotes in a status name do not change the SQL text.
                    MyCmd.Parameters.AddWithValue(ChannelParamName, Convert.ToString(ChannelItem.Item("status_name")))
                Next
                ' Example: two selected statuses give "@channelStatus0,@channelStatus1", which is
                ' reused in both the substatus and the status IN list.
                Dim ChannelStatusList = String.Join(",", ChannelStatusParams)
                ' A line is kept when either its order's shipping_substatus or its shipping_status
                ' equals one of the selected names.
                MyCmd.CommandText = MyCmd.CommandText & " AND (soh.shipping_substatus IN (" & ChannelStatusList & ") OR `soh`.`shipping_status` in (" & ChannelStatusList & ") )  "
            End If
        End If

        If Len(MediationStatus) > 0 And MediationStatus <> "0" Then
            If MediationStatus <> "--Todos--'" Then
                Dim MediationStatusParams As New List(Of String)
                For Each MediationItem As RadListDataItem In MediationStatusCollection
                    ' Names run from @mediationStatus0 upward, in the order the items appear in
                    ' SelectedItems.
                    Dim MediationParamName = "@mediationStatus" & MediationStatusParams.Count
                    MediationStatusParams.Add(MediationParamName)
                    ' This item key must be the same as the one used when building MediationStatus
                    ' above, or the check and the filter will read different fields.
                    MyCmd.Parameters.AddWithValue(MediationParamName, Convert.ToString(MediationItem.Item("mediaton_status")))
                Next
                ' The joined names form the IN list, for example "in
                ' (@mediationStatus0,@mediationStatus1)" for two selections.
                MyCmd.CommandText = MyCmd.CommandText & " AND soh.mediation_status in (" & String.Join(",", MediationStatusParams) & ")"
            End If
        End If

        'Aplica filtro fechas
        Dim TIPO_FECHA As String
        ' One of the two options must be checked. With neither, TIPO_FECHA is empty and the date
        ' clause has no column before its operator. LR.date_created comes from a left join, so
        ' choosing it drops every line that has no invoice row, because a comparison with NULL is
        ' never true.
        If (optPedido.Checked = True) Then
            ' Filtering on sod.date_add selects lines by their creation date.
            TIPO_FECHA = "sod.date_add"
        ElseIf (OptTimbrado.Checked = True) Then
            ' Filtering on LR.date_created selects lines by the date of the invoice row joined
            ' from VW_listo_request_all_2.
            TIPO_FECHA = "LR.date_created"
        Else
            ' An empty TIPO_FECHA is still concatenated into the date clause below; both the range
            ' form and the two-month form use it.
            TIPO_FECHA = ""
        End If

        ' Both bounds are "0" exactly when the date checkbox is off, because a "yyyy-MM-dd" string
        ' is never "0".
        If FromDate <> "0" And ToDate <> "0" Then
            ' If the column holds times, BETWEEN with two equal date-only bounds only matches
            ' midnight of that day. LIKE on the "yyyy-MM-dd" text matches any time within the day.
            ' For a range, the upper bound is the start of the day after the last day, so rows
            ' with a time on the last day are kept.
            If (FromDate = ToDate) Then
                ' With one day chosen and TIPO_FECHA "sod.date_add", the clause reads
                ' "sod.date_add like '%<day>%'" and is matched against the column's text form.
                MyCmd.CommandText = MyCmd.CommandText & " AND " & TIPO_FECHA & " like '%" & FromDate & "%'"
            Else
                ' Example: a range ending on day D gives ">= start AND < D plus one day", so a
                ' line stamped late on day D is still inside the range.
                MyCmd.CommandText = MyCmd.CommandText & " AND " & TIPO_FECHA & " >= '" & FromDate & "' AND " & TIPO_FECHA & " < DATE_ADD('" & ToDate & "', INTERVAL 1 DAY)"
            End If
        Else
            ' With no date filter, only lines from the last two months, counted from the server's
            ' current date, are returned on the chosen date column.
            MyCmd.CommandText = MyCmd.CommandText & " AND " & TIPO_FECHA & " >= (DATE_SUB(CURDATE(), INTERVAL 2 MONTH))"
        End If

        If InvoiceEstatus = "VIGENTE" Then
            MyCmd.CommandText = MyCmd.CommandText & " AND LR.status =1"
        ElseIf InvoiceEstatus = "CANCELADO" Then
            MyCmd.CommandText = MyCmd.CommandText & " AND LR.status =0"
        End If
        ' One product id is excluded from every search, whatever filters are chosen.
        MyCmd.CommandText = MyCmd.CommandText & " AND p.product_id <> 30100"
        ' Only the exact value "FACTURADO" selects invoiced orders, and it checks them against
        ' tbl_Siigo_Request. Any other value keeps orders that are absent from listo_request. If
        ' listo_request.sale_order_id holds a NULL, NOT IN returns no rows at all.
        If cmbEnviadoAF.SelectedValue.ToString() = "FACTURADO" Then
            ' The invoiced check reads tbl_Siigo_Request, a different table from listo_request in
            ' the other branch. The two choices are therefore not exact opposites of each other.
            MyCmd.CommandText = MyCmd.CommandText & " AND (soh.sale_order_id in (SELECT x1.sale_order_id from tbl_Siigo_Request as x1) ) "
        Else
            ' This is the branch for every value other than "FACTURADO". It keeps only orders with
            ' no row in listo_request.
            MyCmd.CommandText = MyCmd.CommandText & " AND soh.sale_order_id not in (SELECT x1.sale_order_id from listo_request as x1)  "
        End If

        ' Ordering by sale order id keeps the lines of one order next to each other in the grid.
        MyCmd.CommandText = MyCmd.CommandText & " ORDER BY sod.sale_order_id"
        ' ModelMain._GetDataTable runs the finished command. The check below treats a Nothing
        ' result and an empty table the same way.
        DeliveryOrderListTB = ModelMain._GetDataTable(MyCmd)
        ' A Nothing result and an empty table both end with the same message. These returns, like
        ' the date check, leave the MDI status label at "Ejecutando query..."; only a run that
        ' reaches the grid resets it.
        If IsNothing(DeliveryOrderListTB) Then
            ' ItemCount is reset here only for consistency, since the method returns right after
            ' showing the message.
            ItemCount = 0
            ' The caption shows "Resultado: 0" without the "registros" word used for non-empty
            ' results.
            Me.GroupBox2.Text = "Resultado: " & "0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Return
        End If
        ' Rows.Count counts order lines, not orders, so one order with three products counts as
        ' three results.
        ItemCount = DeliveryOrderListTB.Rows.Count
        If ItemCount <= 0 Then
            Me.GroupBox2.Text = "Resultado: " & "0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Return
        End If
        ' The caption reports the number of lines from the table itself, before any grid
        ' filtering.
        Me.GroupBox2.Text = "Resultado: " & CStr(ItemCount) & " registros"
        ' Turning off AutoGenerateColumns before binding stops the table's many query columns from
        ' being added next to the fixed layout.
        Me.DataGridView1.AutoGenerateColumns = False
        ' The grid is unbound here and AutoGenerateColumns is off, so only the columns defined
        ' below appear. ColumnCount = 49 creates text columns 0–48, and inserting the check box at
        ' index 0 shifts them to 1–49, which is the numbering used below. Changing either count
        ' moves every index.
        Me.DataGridView1.ColumnCount = 49
        ' The unbound check box column lets the user mark rows. Its Name "chk" is how other code
        ' can find it.
        Dim _chk As New DataGridViewCheckBoxColumn()
        _chk.HeaderText = ""
        _chk.Width = 25
        _chk.Name = "chk"
        ' Insert at index 0 puts the check box first, before the #Items column.
        Me.DataGridView1.Columns.Insert(0, _chk)
        ' Name is what other code uses to find a column, and DataPropertyName must equal a column
        ' alias of the query for the cell to fill.
        Me.DataGridView1.Columns(1).Name = "count_items"
        ' Every row of the same order shows the same count_items, because the value comes from the
        ' order header.
        Me.DataGridView1.Columns(1).HeaderText = "#Items"
        Me.DataGridView1.Columns(1).DataPropertyName = "count_items"
        ' A width of 10 pixels keeps the column nearly closed until the user widens it or
        ' AutoResizeColumns fits it to its header.
        Me.DataGridView1.Columns(1).Width = 10
        Me.DataGridView1.Columns(1).ReadOnly = True
        Me.DataGridView1.Columns(1).Visible = True
        ' The sale order id column sits right after #Items and the check box, so lines of one
        ' order line up under the same id.
        Me.DataGridView1.Columns(2).Name = "sale_order_id"
        Me.DataGridView1.Columns(2).HeaderText = "#SO_iD"
        Me.DataGridView1.Columns(2).DataPropertyName = "sale_order_id"
        Me.DataGridView1.Columns(2).Width = 60
        Me.DataGridView1.Columns(2).ReadOnly = True

        ' status_name is the line status from sale_order_status, joined through
        ' sod.sale_order_status_id.
        Me.DataGridView1.Columns(3).Name = "status_name"
        Me.DataGridView1.Columns(3).HeaderText = "EstatusMerchant"
        Me.DataGridView1.Columns(3).DataPropertyName = "status_name"
        Me.DataGridView1.Columns(3).ReadOnly = True
        Me.DataGridView1.Columns(3).Width = 50

        ' ml_shipping_status is the query's alias for soh.shipping_status, the channel's shipping
        ' status on the order header.
        Me.DataGridView1.Columns(4).Name = "ml_shipping_status"
        Me.DataGridView1.Columns(4).HeaderText = "EstatusCanal"
        Me.DataGridView1.Columns(4).DataPropertyName = "ml_shipping_status"
        Me.DataGridView1.Columns(4).ReadOnly = True
        Me.DataGridView1.Columns(4).Width = 50

        ' reference_order_number is the channel's order number. The same value links rows to
        ' m_melimediations and to the shipping amount lookup in the query.
        Me.DataGridView1.Columns(5).Name = "reference_order_number"
        Me.DataGridView1.Columns(5).HeaderText = "OrdenCanal"
        Me.DataGridView1.Columns(5).DataPropertyName = "reference_order_number"
        Me.DataGridView1.Columns(5).Width = 70
        Me.DataGridView1.Columns(5).ReadOnly = True

        ' The column headed "SKU" shows the internal product_id. The seller's own SKU is in the
        ' next column.
        Me.DataGridView1.Columns(6).Name = "product_id"
        Me.DataGridView1.Columns(6).HeaderText = "SKU"
        Me.DataGridView1.Columns(6).DataPropertyName = "product_id"
        Me.DataGridView1.Columns(6).Width = 50
        Me.DataGridView1.Columns(6).ReadOnly = True

        Me.DataGridView1.Columns(7).Name = "seller_sku"
        Me.DataGridView1.Columns(7).HeaderText = "SellerSku"
        Me.DataGridView1.Columns(7).DataPropertyName = "seller_sku"
        Me.DataGridView1.Columns(7).Width = 70
        Me.DataGridView1.Columns(7).ReadOnly = True

        ' The query strips CR-LF pairs from product_name, so names fit on one grid line.
        Me.DataGridView1.Columns(8).Name = "product_name"
        Me.DataGridView1.Columns(8).HeaderText = "Item"
        Me.DataGridView1.Columns(8).DataPropertyName = "product_name"
        Me.DataGridView1.Columns(8).ReadOnly = True
        ' AutoSizeMode None keeps the name column at a fixed width instead of growing with long
        ' names, while Resizable still lets the user drag it.
        Me.DataGridView1.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        Me.DataGridView1.Columns(8).Resizable = DataGridViewTriState.True

        Me.DataGridView1.Columns(9).Name = "supplier_name"
        Me.DataGridView1.Columns(9).HeaderText = "Proveedor"
        Me.DataGridView1.Columns(9).DataPropertyName = "supplier_name"
        Me.DataGridView1.Columns(9).ReadOnly = True
        Me.DataGridView1.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        Me.DataGridView1.Columns(9).Resizable = DataGridViewTriState.True

        Me.DataGridView1.Columns(10).Name = "quantity"
        Me.DataGridView1.Columns(10).HeaderText = "Cant"
        Me.DataGridView1.Columns(10).DataPropertyName = "quantity"
        Me.DataGridView1.Columns(10).Width = 30
        Me.DataGridView1.Columns(10).ReadOnly = True

        ' purchase_order_id is the query's alias for sod.flag, which also drives the three
        ' purchase-line subqueries.
        Me.DataGridView1.Columns(11).Name = "purchase_order_id"
        Me.DataGridView1.Columns(11).HeaderText = "#PO_iD"
        Me.DataGridView1.Columns(11).DataPropertyName = "purchase_order_id"
        Me.DataGridView1.Columns(11).Width = 70
        Me.DataGridView1.Columns(11).ReadOnly = True

        ' The purchase status is the first matching purchase line for the same purchase order and
        ' product, taken with LIMIT 1.
        Me.DataGridView1.Columns(12).Name = "purchase_line_status_id"
        Me.DataGridView1.Columns(12).HeaderText = "#PO_Estatus"
        Me.DataGridView1.Columns(12).DataPropertyName = "purchase_line_status_id"
        Me.DataGridView1.Columns(12).Width = 70
        Me.DataGridView1.Columns(12).ReadOnly = True

        Me.DataGridView1.Columns(13).Name = "user_name"
        Me.DataGridView1.Columns(13).HeaderText = "Usuario"
        Me.DataGridView1.Columns(13).DataPropertyName = "user_name"
        Me.DataGridView1.Columns(13).Width = 70
        Me.DataGridView1.Columns(13).ReadOnly = True

        Me.DataGridView1.Columns(14).Name = "date_add"
        Me.DataGridView1.Columns(14).HeaderText = "FechaCreacion"
        Me.DataGridView1.Columns(14).DataPropertyName = "date_add"
        Me.DataGridView1.Columns(14).Width = 70
        Me.DataGridView1.Columns(14).ReadOnly = True

        Me.DataGridView1.Columns(15).Name = "customer_name"
        Me.DataGridView1.Columns(15).HeaderText = "Cliente"
        Me.DataGridView1.Columns(15).DataPropertyName = "customer_name"
        Me.DataGridView1.Columns(15).Width = 70
        Me.DataGridView1.Columns(15).ReadOnly = True

        ' For customers 23 and 27, carrier_name comes from soh.shipment_provider; for all others
        ' it comes from the carrier table.
        Me.DataGridView1.Columns(16).Name = "carrier_name"
        Me.DataGridView1.Columns(16).HeaderText = "Paqueteria"
        Me.DataGridView1.Columns(16).DataPropertyName = "carrier_name"
        Me.DataGridView1.Columns(16).Width = 70
        Me.DataGridView1.Columns(16).ReadOnly = True

        ' Orders with no tracking number show "NA", set by IFNULL in the query.
        Me.DataGridView1.Columns(17).Name = "tracking_number"
        Me.DataGridView1.Columns(17).HeaderText = "TrackingNumber"
        Me.DataGridView1.Columns(17).DataPropertyName = "tracking_number"
        Me.DataGridView1.Columns(17).Width = 70
        Me.DataGridView1.Columns(17).ReadOnly = True

        Me.DataGridView1.Columns(18).Name = "mediation_status"
        Me.DataGridView1.Columns(18).HeaderText = "EstatusMediacion"
        Me.DataGridView1.Columns(18).DataPropertyName = "mediation_status"
        Me.DataGridView1.Columns(18).Width = 70
        Me.DataGridView1.Columns(18).ReadOnly = True

        Me.DataGridView1.Columns(19).Name = "warehouse_name"
        Me.DataGridView1.Columns(19).HeaderText = "Almacen"
        Me.DataGridView1.Columns(19).DataPropertyName = "warehouse_name"
        Me.DataGridView1.Columns(19).Width = 70
        Me.DataGridView1.Columns(19).ReadOnly = True

        ' Visible is set to True on purpose, so the customer id stays shown even at its narrow
        ' width.
        Me.DataGridView1.Columns(20).Name = "customer_id"
        Me.DataGridView1.Columns(20).HeaderText = "CustomerId"
        Me.DataGridView1.Columns(20).DataPropertyName = "customer_id"
        Me.DataGridView1.Columns(20).Width = 10
        Me.DataGridView1.Columns(20).ReadOnly = True
        Me.DataGridView1.Columns(20).Visible = True

        Me.DataGridView1.Columns(21).Name = "shipping_recipient"
        Me.DataGridView1.Columns(21).HeaderText = "ShippingRecipient"
        Me.DataGridView1.Columns(21).DataPropertyName = "shipping_recipient"
        Me.DataGridView1.Columns(21).Width = 10
        Me.DataGridView1.Columns(21).ReadOnly = True
        ' ShippingRecipient is hidden but still bound, so code can read it from the row after a
        ' search.
        Me.DataGridView1.Columns(21).Visible = False

        Me.DataGridView1.Columns(22).Name = "shipping_id_number"
        Me.DataGridView1.Columns(22).HeaderText = "CartNo."
        Me.DataGridView1.Columns(22).DataPropertyName = "shipping_id_number"
        Me.DataGridView1.Columns(22).Width = 10
        Me.DataGridView1.Columns(22).ReadOnly = True
        Me.DataGridView1.Columns(22).Visible = True

        ' is_kit comes from the product view and is shown under the header "Kit".
        Me.DataGridView1.Columns(23).Name = "is_kit"
        Me.DataGridView1.Columns(23).HeaderText = "Kit"
        Me.DataGridView1.Columns(23).DataPropertyName = "is_kit"
        Me.DataGridView1.Columns(23).Width = 10
        Me.DataGridView1.Columns(23).ReadOnly = True
        Me.DataGridView1.Columns(23).Visible = True

        ' The status id is hidden but kept, so the numeric line status stays available to code
        ' even though only its name is shown.
        Me.DataGridView1.Columns(24).Name = "sale_order_status_id"
        Me.DataGridView1.Columns(24).HeaderText = "sale_order_status_id"
        Me.DataGridView1.Columns(24).DataPropertyName = "sale_order_status_id"
        Me.DataGridView1.Columns(24).Width = 10
        Me.DataGridView1.Columns(24).ReadOnly = True
        Me.DataGridView1.Columns(24).Visible = False

        ' supplier_id is kept hidden next to the visible supplier name.
        Me.DataGridView1.Columns(25).Name = "supplier_id"
        Me.DataGridView1.Columns(25).HeaderText = "supplier_id"
        Me.DataGridView1.Columns(25).DataPropertyName = "supplier_id"
        Me.DataGridView1.Columns(25).Width = 10
        Me.DataGridView1.Columns(25).ReadOnly = True
        Me.DataGridView1.Columns(25).Visible = False

        Me.DataGridView1.Columns(26).Name = "sale_order_type_name"
        Me.DataGridView1.Columns(26).HeaderText = "TipoVenta"
        Me.DataGridView1.Columns(26).DataPropertyName = "sale_order_type_name"
        Me.DataGridView1.Columns(26).Width = 10
        Me.DataGridView1.Columns(26).ReadOnly = True
        Me.DataGridView1.Columns(26).Visible = True


        ' unit_price_tax_inc is the per-unit price. The next column multiplies it by quantity.
        Me.DataGridView1.Columns(27).Name = "unit_price_tax_inc"
        Me.DataGridView1.Columns(27).HeaderText = "PVPUnitario"
        Me.DataGridView1.Columns(27).DataPropertyName = "unit_price_tax_inc"
        Me.DataGridView1.Columns(27).Width = 10
        Me.DataGridView1.Columns(27).ReadOnly = True
        Me.DataGridView1.Columns(27).Visible = True

        ' PVPTotal is unit_price_tax_inc times quantity, already computed by the query. It is the
        ' same column that is summed into TXTTotalAmount at the end.
        Me.DataGridView1.Columns(28).Name = "total_price_tax_inc"
        Me.DataGridView1.Columns(28).HeaderText = "PVPTotal"
        Me.DataGridView1.Columns(28).DataPropertyName = "total_price_tax_inc"
        Me.DataGridView1.Columns(28).Width = 10
        Me.DataGridView1.Columns(28).ReadOnly = True
        Me.DataGridView1.Columns(28).Visible = True


        ' The hidden detail id identifies the exact order line, since one sale order can have
        ' several rows.
        Me.DataGridView1.Columns(29).Name = "sale_order_detail_id"
        Me.DataGridView1.Columns(29).HeaderText = "sale_order_detail_id"
        Me.DataGridView1.Columns(29).DataPropertyName = "sale_order_detail_id"
        Me.DataGridView1.Columns(29).Width = 10
        Me.DataGridView1.Columns(29).ReadOnly = True
        Me.DataGridView1.Columns(29).Visible = False

        ' The header reads avg_cost, but the column is bound to cost_tax_exc from the product
        ' view, not to product_avg_cost.
        Me.DataGridView1.Columns(30).Name = "cost_tax_exc"
        Me.DataGridView1.Columns(30).HeaderText = "avg_cost"
        Me.DataGridView1.Columns(30).DataPropertyName = "cost_tax_exc"
        Me.DataGridView1.Columns(30).Width = 10
        Me.DataGridView1.Columns(30).ReadOnly = True
        Me.DataGridView1.Columns(30).Visible = False


        ' This and the following claim columns come from the left join to m_melimediations. They
        ' are empty for orders with no mediation row.
        Me.DataGridView1.Columns(31).Name = "reason_claim_opened"
        Me.DataGridView1.Columns(31).HeaderText = "ReasonClaimOpened"
        Me.DataGridView1.Columns(31).DataPropertyName = "reason_claim_opened"
        Me.DataGridView1.Columns(31).Width = 10
        Me.DataGridView1.Columns(31).ReadOnly = True
        Me.DataGridView1.Columns(31).Visible = True


        Me.DataGridView1.Columns(32).Name = "reason_detail"
        Me.DataGridView1.Columns(32).HeaderText = "ReasonDetail"
        Me.DataGridView1.Columns(32).DataPropertyName = "reason_detail"
        Me.DataGridView1.Columns(32).Width = 10
        Me.DataGridView1.Columns(32).ReadOnly = True
        Me.DataGridView1.Columns(32).Visible = True


        Me.DataGridView1.Columns(33).Name = "tags"
        Me.DataGridView1.Columns(33).HeaderText = "Tags"
        Me.DataGridView1.Columns(33).DataPropertyName = "tags"
        Me.DataGridView1.Columns(33).Width = 10
        Me.DataGridView1.Columns(33).ReadOnly = True
        Me.DataGridView1.Columns(33).Visible = True

        Me.DataGridView1.Columns(34).Name = "interactions_current_responsible"
        Me.DataGridView1.Columns(34).HeaderText = "CurrentResponsible"
        Me.DataGridView1.Columns(34).DataPropertyName = "interactions_current_responsible"
        Me.DataGridView1.Columns(34).Width = 10
        Me.DataGridView1.Columns(34).ReadOnly = True
        Me.DataGridView1.Columns(34).Visible = True

        ' available_actions picks the complainant, respondent or mediator field according to
        ' interactions_current_responsible, or "NA" for any other value.
        Me.DataGridView1.Columns(35).Name = "available_actions"
        Me.DataGridView1.Columns(35).HeaderText = "AvailableActions"
        Me.DataGridView1.Columns(35).DataPropertyName = "available_actions"
        Me.DataGridView1.Columns(35).Width = 10
        Me.DataGridView1.Columns(35).ReadOnly = True
        Me.DataGridView1.Columns(35).Visible = True


        ' time_out follows the same choice of responsible party as available_actions.
        Me.DataGridView1.Columns(36).Name = "time_out"
        Me.DataGridView1.Columns(36).HeaderText = "TimeOut"
        Me.DataGridView1.Columns(36).DataPropertyName = "time_out"
        Me.DataGridView1.Columns(36).Width = 10
        Me.DataGridView1.Columns(36).ReadOnly = True
        Me.DataGridView1.Columns(36).Visible = True

        ' days_diff is the number of days from now to the chosen timeout. A negative value means
        ' the timeout has already passed.
        Me.DataGridView1.Columns(37).Name = "days_diff"
        Me.DataGridView1.Columns(37).HeaderText = "DaysDiff"
        Me.DataGridView1.Columns(37).DataPropertyName = "days_diff"
        Me.DataGridView1.Columns(37).Width = 10
        Me.DataGridView1.Columns(37).ReadOnly = True
        Me.DataGridView1.Columns(37).Visible = True

        ' Factura shows "", "Facturado_conceptos", "Facturado_Listo" or "NA", depending on whether
        ' an invoice uuid exists and on its origen.
        Me.DataGridView1.Columns(38).Name = "invoice_response_str"
        Me.DataGridView1.Columns(38).HeaderText = "Factura"
        Me.DataGridView1.Columns(38).DataPropertyName = "invoice_response_str"
        Me.DataGridView1.Columns(38).Width = 15
        Me.DataGridView1.Columns(38).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridView1.Columns(38).ReadOnly = True
        Me.DataGridView1.Columns(38).Visible = True

        ' return_id is the first return of the order by creation date, while DevStatus shows the
        ' status of the most recent one.
        Me.DataGridView1.Columns(39).Name = "return_id"
        Me.DataGridView1.Columns(39).HeaderText = "#DevId"
        Me.DataGridView1.Columns(39).DataPropertyName = "return_id"
        Me.DataGridView1.Columns(39).Width = 10
        Me.DataGridView1.Columns(39).ReadOnly = True
        Me.DataGridView1.Columns(39).Visible = True

        Me.DataGridView1.Columns(40).Name = "return_status_name"
        Me.DataGridView1.Columns(40).HeaderText = "DevStatus"
        Me.DataGridView1.Columns(40).DataPropertyName = "return_status_name"
        Me.DataGridView1.Columns(40).Width = 10
        Me.DataGridView1.Columns(40).ReadOnly = True
        Me.DataGridView1.Columns(40).Visible = True

        ' The SATCategoria header shows category_id, kept hidden.
        Me.DataGridView1.Columns(41).Name = "category_id"
        Me.DataGridView1.Columns(41).HeaderText = "SATCategoria"
        Me.DataGridView1.Columns(41).DataPropertyName = "category_id"
        Me.DataGridView1.Columns(41).Width = 10
        Me.DataGridView1.Columns(41).ReadOnly = True
        Me.DataGridView1.Columns(41).Visible = False

        ' FormaPago lists every payment of the order as "name amount" pairs joined by
        ' GROUP_CONCAT. It falls back to the header payment name when the order has no pay rows.
        Me.DataGridView1.Columns(42).Name = "payment_name"
        Me.DataGridView1.Columns(42).HeaderText = "FormaPago"
        Me.DataGridView1.Columns(42).DataPropertyName = "payment_name"
        Me.DataGridView1.Columns(42).Width = 10
        Me.DataGridView1.Columns(42).ReadOnly = True
        Me.DataGridView1.Columns(42).Visible = True

        ' The query returns two columns named shipping_amount, one from the line and one from
        ' m_mercadopagopayments, and this column binds by that name.
        Me.DataGridView1.Columns(43).Name = "shipping_amount"
        Me.DataGridView1.Columns(43).HeaderText = "Costo envio"
        Me.DataGridView1.Columns(43).DataPropertyName = "shipping_amount"
        Me.DataGridView1.Columns(43).Width = 10
        Me.DataGridView1.Columns(43).ReadOnly = True
        Me.DataGridView1.Columns(43).Visible = True

        ' TieneReembolso is "Si" when at least one row in sale_order_refunds has this sale order
        ' id, otherwise "No".
        Me.DataGridView1.Columns(44).Name = "TieneReembolso"
        Me.DataGridView1.Columns(44).HeaderText = "Tiene Reembolso"
        Me.DataGridView1.Columns(44).DataPropertyName = "TieneReembolso"
        Me.DataGridView1.Columns(44).Width = 10
        Me.DataGridView1.Columns(44).ReadOnly = True
        Me.DataGridView1.Columns(44).Visible = True
        'Facturas
        Me.DataGridView1.Columns(45).Name = "SerieFolio"
        Me.DataGridView1.Columns(45).HeaderText = "Serie_Folio"
        Me.DataGridView1.Columns(45).DataPropertyName = "Serie_Folio"
        Me.DataGridView1.Columns(45).Width = 10
        Me.DataGridView1.Columns(45).ReadOnly = True
        Me.DataGridView1.Columns(45).Visible = True

        ' uuid has no Visible setting, so it keeps the default of shown.
        Me.DataGridView1.Columns(46).Name = "uuid"
        Me.DataGridView1.Columns(46).HeaderText = "uuid"
        Me.DataGridView1.Columns(46).DataPropertyName = "uuid"
        Me.DataGridView1.Columns(46).Width = 25
        Me.DataGridView1.Columns(46).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridView1.Columns(46).ReadOnly = True

        ' status_invoice shows "Activa" for status 1, "Cancelada" for 0 and "S/V" for anything
        ' else, including lines with no invoice row.
        Me.DataGridView1.Columns(47).Name = "status_invoice"
        Me.DataGridView1.Columns(47).HeaderText = "EstatusFactura"
        Me.DataGridView1.Columns(47).DataPropertyName = "status_invoice"
        Me.DataGridView1.Columns(47).Width = 10
        Me.DataGridView1.Columns(47).ReadOnly = True
        Me.DataGridView1.Columns(47).Visible = True

        ' This column is bound to the invoice_total alias, not to its own name. "C2" shows the
        ' current culture's currency symbol with two decimals.
        Me.DataGridView1.Columns(48).Name = "Monto_Fac"
        Me.DataGridView1.Columns(48).HeaderText = "Monto_Fac"
        Me.DataGridView1.Columns(48).DataPropertyName = "invoice_total"
        Me.DataGridView1.Columns(48).DefaultCellStyle.Format = "C2"
        Me.DataGridView1.Columns(48).Width = 10
        Me.DataGridView1.Columns(48).ReadOnly = True
        Me.DataGridView1.Columns(48).Visible = True

        ' The stamping date column is the last fixed index, 49, matching the 49 text columns plus
        ' the inserted check box.
        Me.DataGridView1.Columns(49).Name = "FechaTimbrado"
        Me.DataGridView1.Columns(49).HeaderText = "Fecha_Timbrado"
        Me.DataGridView1.Columns(49).DataPropertyName = "Fecha_Timbrado"
        Me.DataGridView1.Columns(49).Width = 60
        Me.DataGridView1.Columns(49).ReadOnly = True
        Me.DataGridView1.Columns(49).Visible = True

        ' This runs before the DataSource is set, so widths fit the headers only. After binding,
        ' only the columns with AutoSizeMode AllCells (Factura and uuid) keep fitting their
        ' content.
        Me.DataGridView1.AutoResizeColumns()
        ' Binding comes after the column layout, so each row fills the columns through their
        ' DataPropertyName.
        Me.DataGridView1.DataSource = DeliveryOrderListTB

        ' The label is reset once the grid is bound, which marks the end of a search that returned
        ' rows.
        MDIParent1.MDIMessage_lbl.Text = "..."

        ' This sums every returned row, whatever its status. Decimal.Parse reads the
        ' culture-formatted text of the value, so a DBNull would fail here. For example, lines of
        ' 2 × 150.00 and 1 × 99.50 give 399.50, shown in the current culture's currency format.
        For Each row As DataRow In DeliveryOrderListTB.Rows
            ' The query wraps total_price_tax_inc in IFNULL(...,0), so a line with no price adds 0
            ' instead of stopping the loop.
            SumaTotal = Decimal.Add(SumaTotal, Decimal.Parse(row("total_price_tax_inc").ToString()))
        Next
        ' The "C" format uses the current culture's currency symbol and default number of
        ' decimals, the same culture that Decimal.Parse read the values with.
        Me.TXTTotalAmount.Text = SumaTotal.ToString("C")
    End Sub
End Class
