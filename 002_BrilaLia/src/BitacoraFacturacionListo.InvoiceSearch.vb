Imports MySqlConnector
Imports Telerik.WinControls
Imports Telerik.WinControls.UI

Partial Public Class BitacoraFacturacionListo
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Runs the invoice tracking search. It reads every filter control and builds one SELECT over
    ''' sale order lines that carries document data from tbl_Siigo_Request. It then binds the result
    ''' to the grid and shows the sum of total_price_tax_inc.
    ''' </summary>
    Sub _SearchWarehouseDeliveryOrderList1()


        ' The format on the next line drops the picker's time of day, so only the chosen day
        ' counts in the date filter.
        Dim dt_ As DateTime = DateTimePicker1.Value
        ' The yyyy-MM-dd form lets the dates be compared as text and also serves as a MySQL date
        ' literal in the query.
        Dim sd As String = String.Format("{0:yyyy-MM-dd}", dt_)
        ' This is the end of the range. Like the start date, only its day part is kept once it is
        ' formatted.
        Dim dt2_ As DateTime = DateTimePicker2.Value
        ' ed is compared with sd as text and is also placed directly into the date condition, so
        ' it must keep the same yyyy-MM-dd form as sd.
        Dim ed As String = String.Format("{0:yyyy-MM-dd}", dt2_)
        ' Each list box builds text such as "5,9," from ids 5 and 9, and the last comma is then
        ' cut off. With nothing selected, Aggregate returns an empty string, which stays empty
        ' and adds no filter for that list box.
        Dim CustomerId As String = CustomerIdLB.SelectedItems.Aggregate("", Function(ByVal current, ByVal SelectItems) current + (SelectItems("customer_id") & ","))
        ' Math.Max covers the empty case. With no selection the length is 0, and Substring(0, -1)
        ' would throw, so the length passed is held at 0 or above.
        CustomerId = CustomerId.Substring(0, Math.Max(0, CustomerId.Length - 1))
        ' Supplier ids come from the supplier_id field of each selected item, in selection order,
        ' each followed by a comma.
        Dim SupplierId As String = SupplierIdLB.SelectedItems.Aggregate("", Function(ByVal current, ByVal SelectItems) current + (SelectItems("supplier_id") & ","))
        ' This is trimmed the same way as the customer list, and the result goes straight into the
        ' p.supplier_id IN list.
        SupplierId = SupplierId.Substring(0, Math.Max(0, SupplierId.Length - 1))
        ' Status ids come from sale_order_status_id. They later filter sod.sale_order_status_id,
        ' which is the status of each line rather than of the order header.
        Dim StatusId As String = StatusIdLB.SelectedItems.Aggregate("", Function(ByVal current, ByVal SelectItems) current + (SelectItems("sale_order_status_id") & ","))
        ' It is trimmed as above, and an empty result leaves the status filter out.
        StatusId = StatusId.Substring(0, Math.Max(0, StatusId.Length - 1))
        ' Unlike the numeric id lists, each name is followed by "','" so that the joined text can
        ' sit inside single quotes in an IN list.
        Dim Channel_Status As String = ChannelStatusLB.SelectedItems.Aggregate("", Function(ByVal current, ByVal SelectItems) current + (SelectItems("status_name") & "','"))
        ' The names are joined with "','", which leaves a trailing "','". Cutting only two
        ' characters keeps the closing quote. For "a" and "b" the text is "a','b','", which is
        ' trimmed to "a','b'". The channel filter below then wraps it as ('a','b').
        Channel_Status = Channel_Status.Substring(0, Math.Max(0, Channel_Status.Length - 2))
        ' Values are read from the mediaton_status field of each selected item, spelled as it
        ' stands, and are joined the same way as the channel names.
        Dim MeliMediation As String = MediationStatusLB.SelectedItems.Aggregate("", Function(ByVal current, ByVal SelectItems) current + (SelectItems("mediaton_status") & "','"))
        ' The trimming works the same as for the channel status list. The closing quote stays, and
        ' the mediation filter below adds the opening quote and the parenthesis.
        MeliMediation = MeliMediation.Substring(0, Math.Max(0, MeliMediation.Length - 2))

        ' The selected value goes through text and is converted to Integer implicitly, so it must
        ' be numeric. A value of 0 adds no order type condition.
        Dim OrderType_ As Integer = OrderTypeCB.SelectedValue.ToString
        ' The raw text is kept as typed, spaces and commas included. It is split into parameters
        ' only when it is longer than three characters.
        Dim searchw0 = SearchTxt.Text
        Dim Complaint_Avoid_Reputation As String
        Dim querycustumers As String
        ' The command collects the SQL text and the search parameters. No connection is set on it
        ' here; ModelMain._GetDataTable receives it once the text is complete.
        Dim cmd As New MySqlCommand

        ' The columns are rebuilt on every search, so all column state, including the check boxes,
        ' starts over.
        DataGridView1.Columns.Clear()
        ' With the old table detached before the query, the grid shows nothing while the search
        ' runs. It stays empty when the search returns no rows or stops at the date check.
        DataGridView1.DataSource = Nothing
        ' This text on the parent window is replaced with "..." only after rows are bound, and the
        ' empty-result paths leave it as it is.
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        ' Inner joins to the product view and to the supplier, header, status, customer, user and
        ' carrier tables drop any line that lacks a match in one of them. All other tables are
        ' left joined. listo_request contributes no selected column, so its extra matches collapse
        ' under DISTINCT. A tbl_Siigo_Request row joins only the line whose product_id is its
        ' item_code, so a line appears once per document (invoice or credit note) that holds
        ' its product, and once with empty document columns when none does. payment_name lists
        ' the order's sale_order_pays entries as name and amount, separated by commas, and falls
        ' back to the header payment method when there are none.
        ' WHERE 1=1 lets every filter appended below start with AND.
        cmd.CommandText = "select distinct `sod`.`sale_order_detail_id`                                                           AS `sale_order_detail_id`,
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
           `p`.`code_siigo`                                                                        AS `code_siigo`,
           `soh`.`canceled_comments`                                                               AS `canceled_comments`,
            SR.document_id        																	AS Document_id,
			SR.status 	    																		AS STATUS_,
            SR.Id																	            AS ID,
		    SR.item_code																			AS CODE_item,
			SR.item_description															            AS Description,
  	        SR.total																		        AS Price ,
		    SR.item_quantity																	    AS item_quantity,
			SR.payments_id																			AS Payemet_id,
			ROUND(SR.Payments_value * SR.item_quantity, 6)                                          AS VALUETOTAL,
            SR.document_number																	    AS document_number,
            soh.pack_id                                                                             AS pack_id,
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
            IFNULL((SELECT x1.response_str from autofactura_request as x1 where soh.sale_order_id = x1.sale_order_id ORDER BY id DESC limit 1),'') as invoice_response_str,
            (SELECT r.id_return FROM return_header AS r WHERE r.sale_order_id = soh.sale_order_id ORDER BY r.date_created limit 1) as return_id,
            (select rs.return_status_name from merchantu.return_header as r inner join return_status rs on r.status_id = rs.id WHERE r.sale_order_id = soh.sale_order_id ORDER BY r.date_created DESC LIMIT 1) as return_status_name, IFNULL((SELECT IFNULL(shipping_amount,0) FROM m_mercadopagopayments WHERE external_reference=soh.reference_order_number LIMIT 1),0) AS shipping_amount, IF((SELECT COUNT(*) FROM sale_order_refunds WHERE sale_order_id=sod.sale_order_id)=0,'No','Si') AS TieneReembolso,
               _getObtieneUUID(sod.sale_order_id) as `UUID`,
           SR.document_date AS Fecha_Fac,
				SR.document_number As Folio,
				SR.document_prefix As Serie,
				 CASE WHEN SR.Tipo_Documento = 1 THEN
			    'Factura'
		    WHEN SR.Tipo_Documento = 0 THEN
			    'Nota_Credito'
		    ELSE
			    'NA'
		    END AS Tipo_Doc,
`soh`.`shipping_type` as `shipping_type`
    from `sale_order_detail` `sod` join `mu_v_productinfo_wo_stock_fac` `p` on `sod`.`product_id` = `p`.`product_id` join `supplier` `s` on `p`.`supplier_id` = `s`.`supplier_id` join `sale_order_header` `soh` on `sod`.`sale_order_id` = `soh`.`sale_order_id` join `sale_order_status` `sos` on `sod`.`sale_order_status_id` = `sos`.`sale_order_status_id` join `customer` `c` on `soh`.`customer_id` = `c`.`customer_id` join `user` `u` on `soh`.`user_id` = `u`.`user_id` join `carrier` on `carrier`.`carrier_id` = `soh`.`carrier_id` left join `mu_v_locationinfo` `w` on `w`.`location_id` = `soh`.`warehouse_id` left join `sale_order_type` `sot` on `sot`.`sale_order_type_id` = `soh`.`sale_order_type_id`
             left join `sale_order_payment_list` `sopl` on `sopl`.`payment_id` = `soh`.`payment_id`
            LEFT JOIN m_melimediations as b ON b.meli_oid = soh.reference_order_number
      left join listo_request LR on `sod`.sale_order_id=LR.sale_order_id
			LEFT JOIN tbl_Siigo_Request SR ON `sod`.sale_order_id= SR.sale_order_id AND SR.item_code = `sod`.product_id

    where 1=1 "
        ' Search text of three characters or fewer is ignored. Each comma-separated part becomes
        ' its own parameter, named @search0, @search1 and so on. For example, "123,456" gives
        ' "@search0,@search1". Parts are not trimmed, so "123, 456" sends " 456" with a leading
        ' space.
        If Len(searchw0) > 3 Then
            ' This list holds the parameter names in order, and its Count also gives the number
            ' for the next name.
            Dim searchParams As New List(Of String)
            ' Splitting on commas gives one part per value. Text with no comma gives a single
            ' part, and a trailing comma gives an empty last part that is bound like any other.
            For Each searchPart As String In searchw0.Split(","c)
                ' Count is read before the name is added, so numbering starts at 0 and runs
                ' without gaps.
                Dim paramName As String = "@search" & searchParams.Count
                ' Each part goes in as a parameter value, so only the names @search0, @search1 and
                ' so on are written into the SQL text itself.
                cmd.Parameters.AddWithValue(paramName, searchPart)
                ' Recording each name here keeps the joined list in step with the parameters that
                ' were actually added.
                searchParams.Add(paramName)
            Next
            ' The joined names have no spaces and are repeated in all three IN lists of the
            ' condition below.
            Dim searchList As String = String.Join(",", searchParams)
            ' The same parameter list is used in all three IN lists. A value therefore matches if
            ' it equals the order id, the pack id or the channel order number.
            cmd.CommandText = cmd.CommandText & " AND (sod.sale_order_id in (" & searchList & ") OR soh.pack_id   in (" & searchList & " )OR soh.reference_order_number in (" & searchList & ") )"
        End If
        ' When this box is checked, the picker dates are validated and used. When it is not, both
        ' are replaced by "0" before any filter is built.
        If chb_FilterByDate.Checked Then
            'if the initial date is bigger than the final date show an error
            If sd > ed Then
                ' Both pickers go back to today, so the next search starts from a valid one-day
                ' range.
                DateTimePicker1.Value = Today
                DateTimePicker2.Value = Today
                ' This message appears before any query runs against the database.
                RadMessageBox.Show("La fecha final debe ser posterior a la inicial.", "Fecha incorrecta", MessageBoxButtons.OK, RadMessageIcon.Error)
                ' Leaving here skips the query. The columns and data source were already cleared
                ' above, so the grid is left empty.
                Exit Sub
            End If
        Else
            ' "0" marks "no date filter" for the date step further down. That step then limits the
            ' search to the last two months.
            sd = "0"
            ' With both bounds set to "0", the test in the date step fails and the two-month
            ' window applies. "0" can never be produced by the yyyy-MM-dd format, so it cannot be
            ' mistaken for a real date.
            ed = "0"
        End If
        ' The filter is skipped only when the selection is exactly "0". A 0 selected together with
        ' other ids stays in the IN list, and the same holds for the supplier and status filters.
        If Len(CustomerId) > 0 And CustomerId <> "0" Then
            ' The ids go into the SQL as text, so "5,9" gives "AND soh.customer_id in (5,9)". The
            ' test is on the order header, so every line of a matching order passes.
            cmd.CommandText = cmd.CommandText & " AND soh.customer_id in (" & CustomerId & ")"

        End If
        ' The rule is the same as for customers: empty text, or exactly "0", adds nothing.
        If Len(SupplierId) > 0 And SupplierId <> "0" Then
            ' The supplier is taken from the product view, so the lines of one order can pass or
            ' fail this filter one by one.
            cmd.CommandText = cmd.CommandText & " AND p.supplier_id in (" & SupplierId & ")"
        End If
        ' Empty text, or exactly "0", adds no status condition.
        If Len(StatusId) > 0 And StatusId <> "0" Then
            ' Each line is tested on its own status, so an order whose lines have different
            ' statuses can show only some of its lines.
            cmd.CommandText = cmd.CommandText & " AND sod.sale_order_status_id in (" & StatusId & ")"
        End If
        ' OrderType_ is an Integer, so it is appended as plain digits; a value of 3 gives "= 3".
        If OrderType_ <> 0 Then
            ' The test is on the header's order type, so all lines of one order pass or fail
            ' together.
            cmd.CommandText = cmd.CommandText & " AND soh.sale_order_type_id = " & OrderType_
        End If
        ' Empty text means no channel status was selected, so no condition is added.
        If Len(Channel_Status) > 0 And Channel_Status <> "0" Then
            If Channel_Status <> "--Todos--'" Then
                ' The opening "('" and closing ")" are added here, so "a','b'" becomes ('a','b').
                ' A line passes if either the header's shipping_substatus or its shipping_status
                ' is in the list.
                cmd.CommandText = cmd.CommandText & " AND (soh.shipping_substatus IN ('" & Channel_Status & ") OR `soh`.`shipping_status` in ('" & Channel_Status & ") )  "
            End If
        End If
        ' Empty text means no mediation status was selected, so no condition is added.
        If Len(MeliMediation) > 0 And MeliMediation <> "0" Then
            If MeliMediation <> "--Todos--'" Then
                ' Only the header's mediation_status is tested here, not the m_melimediations row
                ' that is joined as b.
                cmd.CommandText = cmd.CommandText & " AND soh.mediation_status in ('" & MeliMediation & ")"
            End If
        End If

        ' Both comparisons run because And is used. Both bounds are "0" only when the date box is
        ' unchecked, and then the fallback branch runs.
        If sd <> "0" And ed <> "0" Then
            ' For a single day, matching the date text anywhere inside date_add covers the whole
            ' day. BETWEEN a date and itself would match only midnight.
            If sd = ed Then
                ' When sd equals ed, the pattern '%day%' matches any date_add whose text contains
                ' that day, whatever its time.
                cmd.CommandText = cmd.CommandText & " AND sod.date_add like '%" & sd & "%'"
            Else
                ' The start bound is sd at midnight, and the end bound is the day after ed, not
                ' included. A line added late on the end day is therefore still in range.
                cmd.CommandText = cmd.CommandText & " AND sod.date_add >= '" & sd & "' AND sod.date_add < DATE_ADD('" & ed & "', INTERVAL 1 DAY)"
            End If
        Else
            ' Without a date filter, only lines added in the two months before the server's
            ' current date are listed.
            cmd.CommandText = cmd.CommandText & " AND sod.date_add >= (DATE_SUB(CURDATE(), INTERVAL 2 MONTH))"
        End If

        ' A tag condition is added only for the exact values "Afecta" and "No Afecta". Any other
        ' value, Nothing included, leaves the mediation tags unfiltered.
        If Complaint_Avoid_Reputation = "Afecta" Then
            cmd.CommandText = cmd.CommandText & " AND b.tags NOT LIKE '%avoid_reputation%'"
        ElseIf Complaint_Avoid_Reputation = "No Afecta" Then
            ' b is left joined, so lines without a mediation row have NULL tags. NULL LIKE gives
            ' unknown, so either tag filter drops those lines.
            cmd.CommandText = cmd.CommandText & " AND b.tags LIKE '%avoid_reputation%'"
        End If


        ' This one product id is excluded from every search, whatever the other filters are.
        cmd.CommandText = cmd.CommandText & " AND p.product_id <> 30100"
        'filters
        If cmbEnviadoAF.SelectedValue.ToString = "FACTURADO" Then
            ' EXISTS looks for any tbl_Siigo_Request row of the order, not one for the line's
            ' product. Lines of an invoiced order whose product has no document row therefore
            ' still appear, with empty document columns.
            cmd.CommandText = cmd.CommandText & " AND EXISTS (SELECT 1  FROM tbl_Siigo_Request x1  WHERE x1.sale_order_id = soh.sale_order_id)"
        ElseIf cmbEnviadoAF.SelectedValue.ToString = "POR FACTURAR" Then
            ' When the order has no request row, the left join on tbl_Siigo_Request matches
            ' nothing, so every document column in the result is empty. Any selection other than
            ' these two adds no invoicing filter.
            cmd.CommandText = cmd.CommandText & " AND NOT EXISTS (SELECT 1  FROM tbl_Siigo_Request x1  WHERE x1.sale_order_id = soh.sale_order_id)  "
        End If


        ' Every filter has to be appended before this ORDER BY. Sorting by order id keeps the
        ' lines of one order next to each other in the grid.
        cmd.CommandText = cmd.CommandText & " ORDER BY sod.sale_order_id"

        'Asignamos el reader al dt
        Dim dt As System.Data.DataTable = ModelMain._GetDataTable(cmd)
        ' rows counts result rows, not orders. An order with three lines gives three, and a line
        ' repeated once per document counts once for each repeat.
        Dim rows As Integer
        ' The total starts at 0 and grows only in the non-empty branch. On the empty paths
        ' TXTTotalAmount is not written, so it keeps its previous text.
        Dim TotalAmount As Decimal
        ' A Nothing table is reported the same way as an empty result.
        If IsNothing(dt) Then
            rows = 0
            ' In this case the GroupBox2 label shows a bare 0, without the "registros" suffix of
            ' the non-empty case.
            GroupBox2.Text = "Resultado: " & 0
            ' vbCritical shows the error icon. The grid stays without columns, because they were
            ' cleared before the query ran.
            MsgBox("Sin resultados en la busqueda", vbCritical, "Sin resultados")
        Else
            ' This is the row count of the returned table. The query's DISTINCT has already merged
            ' fully identical rows.
            rows = dt.Rows.Count
            If rows > 0 Then
                ' For example, 12 rows give "Resultado: 12 registros".
                GroupBox2.Text = "Resultado: " & rows & " registros"
                ' With automatic columns off, only the columns configured below are shown. A query
                ' column without a grid column is loaded into the table but not displayed. Each
                ' DataPropertyName has to match a query alias for its column to be filled.
                DataGridView1.AutoGenerateColumns = False
                ' ColumnCount creates 60 text columns at indexes 0 to 59. Inserting the check box
                ' column at 0 shifts them to indexes 1 to 60, which is why the setup below runs
                ' from 1 to 60. A new column needs a higher count here plus its own block.
                DataGridView1.ColumnCount = 60
                ' The check box column is created only when there are rows to show.
                Dim columnCheckBox As New DataGridViewCheckBoxColumn
                With columnCheckBox
                    .HeaderText = ""
                    ' 25 pixels is enough for the box, since the column has no header text.
                    .Width = 25
                    ' The name "chk" lets the column be found by name rather than by its index.
                    .Name = "chk"
                End With
                ' The check box column has no DataPropertyName. Its values are held only by the
                ' grid and are dropped on the next search.
                DataGridView1.Columns.Insert(0, columnCheckBox)

                ' count_items comes from the order header, so every line of one order shows the
                ' same value.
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

                ' ml_shipping_status is the alias of soh.shipping_status, one of the two fields
                ' the channel status filter tests.
                DataGridView1.Columns(4).Name = "ml_shipping_status"
                DataGridView1.Columns(4).HeaderText = "EstatusCanal"
                DataGridView1.Columns(4).DataPropertyName = "ml_shipping_status"
                DataGridView1.Columns(4).ReadOnly = True
                DataGridView1.Columns(4).Width = 50

                ' reference_order_number also links to m_melimediations and to the payments
                ' subquery, and it is one of the three fields the search text is matched against.
                DataGridView1.Columns(5).Name = "reference_order_number"
                DataGridView1.Columns(5).HeaderText = "OrdenCanal"
                DataGridView1.Columns(5).DataPropertyName = "reference_order_number"
                DataGridView1.Columns(5).Width = 70
                DataGridView1.Columns(5).ReadOnly = True

                ' pack_id is another of the three fields the search text is matched against.
                DataGridView1.Columns(6).Name = "pack_id"
                DataGridView1.Columns(6).HeaderText = "pack_id"
                DataGridView1.Columns(6).DataPropertyName = "pack_id"
                DataGridView1.Columns(6).Width = 70
                DataGridView1.Columns(6).ReadOnly = True

                ' The header reads SKU, but the bound value is the internal product_id. This id
                ' also links the line to tbl_Siigo_Request through item_code.
                DataGridView1.Columns(7).Name = "product_id"
                DataGridView1.Columns(7).HeaderText = "SKU"
                DataGridView1.Columns(7).DataPropertyName = "product_id"
                DataGridView1.Columns(7).Width = 50
                DataGridView1.Columns(7).ReadOnly = True

                DataGridView1.Columns(8).Name = "seller_sku"
                DataGridView1.Columns(8).HeaderText = "SellerSku"
                DataGridView1.Columns(8).DataPropertyName = "seller_sku"
                DataGridView1.Columns(8).Width = 70
                DataGridView1.Columns(8).ReadOnly = True

                ' The query removes carriage return and line feed pairs from product_name, so each
                ' name fits on one grid line.
                DataGridView1.Columns(9).Name = "product_name"
                DataGridView1.Columns(9).HeaderText = "Item"
                DataGridView1.Columns(9).DataPropertyName = "product_name"
                DataGridView1.Columns(9).ReadOnly = True
                ' With AutoSizeMode set to None and Resizable to True, the width stays fixed until
                ' the user drags it.
                DataGridView1.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                DataGridView1.Columns(9).Resizable = DataGridViewTriState.True

                ' supplier_name comes from the supplier table, reached through the product view,
                ' not from the order.
                DataGridView1.Columns(10).Name = "supplier_name"
                DataGridView1.Columns(10).HeaderText = "Proveedor"
                DataGridView1.Columns(10).DataPropertyName = "supplier_name"
                DataGridView1.Columns(10).ReadOnly = True
                DataGridView1.Columns(10).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                DataGridView1.Columns(10).Resizable = DataGridViewTriState.True

                DataGridView1.Columns(11).Name = "quantity"
                DataGridView1.Columns(11).HeaderText = "Cant"
                DataGridView1.Columns(11).DataPropertyName = "quantity"
                DataGridView1.Columns(11).Width = 30
                DataGridView1.Columns(11).ReadOnly = True

                ' purchase_order_id is the alias of sod.flag. The three purchase subqueries look
                ' up purchase_order_detail by this value together with the line's product.
                DataGridView1.Columns(12).Name = "purchase_order_id"
                DataGridView1.Columns(12).HeaderText = "#PO_iD"
                DataGridView1.Columns(12).DataPropertyName = "purchase_order_id"
                DataGridView1.Columns(12).Width = 70
                DataGridView1.Columns(12).ReadOnly = True

                ' This column holds a status name, not an id, from the first matching purchase
                ' line. LIMIT 1 without ORDER BY picks any one of them when several match.
                DataGridView1.Columns(13).Name = "purchase_line_status_id"
                DataGridView1.Columns(13).HeaderText = "#PO_Estatus"
                DataGridView1.Columns(13).DataPropertyName = "purchase_line_status_id"
                DataGridView1.Columns(13).Width = 70
                DataGridView1.Columns(13).ReadOnly = True

                DataGridView1.Columns(14).Name = "user_name"
                DataGridView1.Columns(14).HeaderText = "Usuario"
                DataGridView1.Columns(14).DataPropertyName = "user_name"
                DataGridView1.Columns(14).Width = 70
                DataGridView1.Columns(14).ReadOnly = True

                ' date_add is the field that the date filter and the two-month fallback both test.
                DataGridView1.Columns(15).Name = "date_add"
                DataGridView1.Columns(15).HeaderText = "FechaCreacion"
                DataGridView1.Columns(15).DataPropertyName = "date_add"
                DataGridView1.Columns(15).Width = 70
                DataGridView1.Columns(15).ReadOnly = True

                DataGridView1.Columns(16).Name = "customer_name"
                DataGridView1.Columns(16).HeaderText = "Cliente"
                DataGridView1.Columns(16).DataPropertyName = "customer_name"
                DataGridView1.Columns(16).Width = 70
                DataGridView1.Columns(16).ReadOnly = True

                ' For customer ids 23 and 27 the query takes soh.shipment_provider. For every
                ' other customer it takes the name from the carrier table.
                DataGridView1.Columns(17).Name = "carrier_name"
                DataGridView1.Columns(17).HeaderText = "Paqueteria"
                DataGridView1.Columns(17).DataPropertyName = "carrier_name"
                DataGridView1.Columns(17).Width = 70
                DataGridView1.Columns(17).ReadOnly = True

                ' The query returns NA when the header has no tracking number.
                DataGridView1.Columns(18).Name = "tracking_number"
                DataGridView1.Columns(18).HeaderText = "TrackingNumber"
                DataGridView1.Columns(18).DataPropertyName = "tracking_number"
                DataGridView1.Columns(18).Width = 70
                DataGridView1.Columns(18).ReadOnly = True

                DataGridView1.Columns(19).Name = "mediation_status"
                DataGridView1.Columns(19).HeaderText = "EstatusMediacion"
                DataGridView1.Columns(19).DataPropertyName = "mediation_status"
                DataGridView1.Columns(19).Width = 70
                DataGridView1.Columns(19).ReadOnly = True

                DataGridView1.Columns(20).Name = "warehouse_name"
                DataGridView1.Columns(20).HeaderText = "Almacen"
                DataGridView1.Columns(20).DataPropertyName = "warehouse_name"
                DataGridView1.Columns(20).Width = 70
                DataGridView1.Columns(20).ReadOnly = True

                ' The column is hidden but still bound, so each row's cell holds the customer id
                ' even though it is not shown.
                DataGridView1.Columns(21).Name = "customer_id"
                DataGridView1.Columns(21).HeaderText = "CustomerId"
                DataGridView1.Columns(21).DataPropertyName = "customer_id"
                DataGridView1.Columns(21).Width = 10
                DataGridView1.Columns(21).ReadOnly = True
                DataGridView1.Columns(21).Visible = False

                DataGridView1.Columns(22).Name = "shipping_recipient"
                DataGridView1.Columns(22).HeaderText = "ShippingRecipient"
                DataGridView1.Columns(22).DataPropertyName = "shipping_recipient"
                DataGridView1.Columns(22).Width = 10
                DataGridView1.Columns(22).ReadOnly = True
                DataGridView1.Columns(22).Visible = False

                ' CartNo. is the header text shown for shipping_id_number.
                DataGridView1.Columns(23).Name = "shipping_id_number"
                DataGridView1.Columns(23).HeaderText = "CartNo."
                DataGridView1.Columns(23).DataPropertyName = "shipping_id_number"
                DataGridView1.Columns(23).Width = 10
                DataGridView1.Columns(23).ReadOnly = True
                DataGridView1.Columns(23).Visible = True

                DataGridView1.Columns(24).Name = "is_kit"
                DataGridView1.Columns(24).HeaderText = "Kit"
                DataGridView1.Columns(24).DataPropertyName = "is_kit"
                DataGridView1.Columns(24).Width = 10
                DataGridView1.Columns(24).ReadOnly = True
                DataGridView1.Columns(24).Visible = True

                ' This hidden column holds the line status id that the status filter compares.
                DataGridView1.Columns(25).Name = "sale_order_status_id"
                DataGridView1.Columns(25).HeaderText = "sale_order_status_id"
                DataGridView1.Columns(25).DataPropertyName = "sale_order_status_id"
                DataGridView1.Columns(25).Width = 10
                DataGridView1.Columns(25).ReadOnly = True
                DataGridView1.Columns(25).Visible = False

                DataGridView1.Columns(26).Name = "supplier_id"
                DataGridView1.Columns(26).HeaderText = "supplier_id"
                DataGridView1.Columns(26).DataPropertyName = "supplier_id"
                DataGridView1.Columns(26).Width = 10
                DataGridView1.Columns(26).ReadOnly = True
                DataGridView1.Columns(26).Visible = False

                ' sale_order_type is left joined, so this cell is empty when the order's type has
                ' no matching row.
                DataGridView1.Columns(27).Name = "sale_order_type_name"
                DataGridView1.Columns(27).HeaderText = "TipoVenta"
                DataGridView1.Columns(27).DataPropertyName = "sale_order_type_name"
                DataGridView1.Columns(27).Width = 10
                DataGridView1.Columns(27).ReadOnly = True
                DataGridView1.Columns(27).Visible = True

                DataGridView1.Columns(28).Name = "unit_price_tax_inc"
                DataGridView1.Columns(28).HeaderText = "PVPUnitario"
                DataGridView1.Columns(28).DataPropertyName = "unit_price_tax_inc"
                DataGridView1.Columns(28).Width = 10
                DataGridView1.Columns(28).ReadOnly = True
                DataGridView1.Columns(28).Visible = True

                ' total_price_tax_inc is unit_price_tax_inc times quantity, or 0 when the product
                ' is NULL. For example, 2 units at 150 give 300. These values are the ones summed
                ' into TXTTotalAmount.
                DataGridView1.Columns(29).Name = "total_price_tax_inc"
                DataGridView1.Columns(29).HeaderText = "PVPTotal"
                DataGridView1.Columns(29).DataPropertyName = "total_price_tax_inc"
                DataGridView1.Columns(29).Width = 10
                DataGridView1.Columns(29).ReadOnly = True
                DataGridView1.Columns(29).Visible = True

                ' This hidden column holds the id of the order line.
                DataGridView1.Columns(30).Name = "sale_order_detail_id"
                DataGridView1.Columns(30).HeaderText = "sale_order_detail_id"
                DataGridView1.Columns(30).DataPropertyName = "sale_order_detail_id"
                DataGridView1.Columns(30).Width = 10
                DataGridView1.Columns(30).ReadOnly = True
                DataGridView1.Columns(30).Visible = False

                ' The header says avg_cost, but the bound value is the product's cost_tax_exc. The
                ' query's product_avg_cost column has no grid column.
                DataGridView1.Columns(31).Name = "cost_tax_exc"
                DataGridView1.Columns(31).HeaderText = "avg_cost"
                DataGridView1.Columns(31).DataPropertyName = "cost_tax_exc"
                DataGridView1.Columns(31).Width = 10
                DataGridView1.Columns(31).ReadOnly = True
                DataGridView1.Columns(31).Visible = False

                ' The mediation fields come from the left-joined m_melimediations row and are
                ' empty when the order has no such row.
                DataGridView1.Columns(32).Name = "reason_claim_opened"
                DataGridView1.Columns(32).HeaderText = "ReasonClaimOpened"
                DataGridView1.Columns(32).DataPropertyName = "reason_claim_opened"
                DataGridView1.Columns(32).Width = 10
                DataGridView1.Columns(32).ReadOnly = True
                DataGridView1.Columns(32).Visible = True

                DataGridView1.Columns(33).Name = "reason_detail"
                DataGridView1.Columns(33).HeaderText = "ReasonDetail"
                DataGridView1.Columns(33).DataPropertyName = "reason_detail"
                DataGridView1.Columns(33).Width = 10
                DataGridView1.Columns(33).ReadOnly = True
                DataGridView1.Columns(33).Visible = True

                DataGridView1.Columns(34).Name = "tags"
                DataGridView1.Columns(34).HeaderText = "Tags"
                DataGridView1.Columns(34).DataPropertyName = "tags"
                DataGridView1.Columns(34).Width = 10
                DataGridView1.Columns(34).ReadOnly = True
                DataGridView1.Columns(34).Visible = True

                DataGridView1.Columns(35).Name = "interactions_current_responsible"
                DataGridView1.Columns(35).HeaderText = "CurrentResponsible"
                DataGridView1.Columns(35).DataPropertyName = "interactions_current_responsible"
                DataGridView1.Columns(35).Width = 10
                DataGridView1.Columns(35).ReadOnly = True
                DataGridView1.Columns(35).Visible = True

                ' available_actions takes the complainant, respondent or mediator actions
                ' according to interactions_current_responsible. It shows NA for any other value,
                ' and also when there is no mediation row.
                DataGridView1.Columns(36).Name = "available_actions"
                DataGridView1.Columns(36).HeaderText = "AvailableActions"
                DataGridView1.Columns(36).DataPropertyName = "available_actions"
                DataGridView1.Columns(36).Width = 10
                DataGridView1.Columns(36).ReadOnly = True
                DataGridView1.Columns(36).Visible = True

                ' time_out is chosen by the same rule as available_actions.
                DataGridView1.Columns(37).Name = "time_out"
                DataGridView1.Columns(37).HeaderText = "TimeOut"
                DataGridView1.Columns(37).DataPropertyName = "time_out"
                DataGridView1.Columns(37).Width = 10
                DataGridView1.Columns(37).ReadOnly = True
                DataGridView1.Columns(37).Visible = True

                ' days_diff is DATEDIFF between the chosen timeout and now. A value of 3 means
                ' three days remain, a negative value means the timeout has passed, and NA means
                ' no responsible party matched.
                DataGridView1.Columns(38).Name = "days_diff"
                DataGridView1.Columns(38).HeaderText = "DaysDiff"
                DataGridView1.Columns(38).DataPropertyName = "days_diff"
                DataGridView1.Columns(38).Width = 10
                DataGridView1.Columns(38).ReadOnly = True
                DataGridView1.Columns(38).Visible = True

                ' invoice_response_str is the response_str of the order's autofactura_request row
                ' with the highest id, or an empty string when the order has none.
                DataGridView1.Columns(39).Name = "invoice_response_str"
                DataGridView1.Columns(39).HeaderText = "Factura"
                DataGridView1.Columns(39).DataPropertyName = "invoice_response_str"
                DataGridView1.Columns(39).Width = 10
                DataGridView1.Columns(39).ReadOnly = True
                DataGridView1.Columns(39).Visible = True

                ' return_id is the order's earliest return by date_created, while
                ' return_status_name comes from the latest one. With several returns, the two
                ' columns can therefore describe different returns.
                DataGridView1.Columns(40).Name = "return_id"
                DataGridView1.Columns(40).HeaderText = "#DevId"
                DataGridView1.Columns(40).DataPropertyName = "return_id"
                DataGridView1.Columns(40).Width = 10
                DataGridView1.Columns(40).ReadOnly = True
                DataGridView1.Columns(40).Visible = True

                DataGridView1.Columns(41).Name = "return_status_name"
                DataGridView1.Columns(41).HeaderText = "DevStatus"
                DataGridView1.Columns(41).DataPropertyName = "return_status_name"
                DataGridView1.Columns(41).Width = 10
                DataGridView1.Columns(41).ReadOnly = True
                DataGridView1.Columns(41).Visible = True

                ' This hidden column holds the product's category id.
                DataGridView1.Columns(42).Name = "category_id"
                DataGridView1.Columns(42).HeaderText = "SATCategoria"
                DataGridView1.Columns(42).DataPropertyName = "category_id"
                DataGridView1.Columns(42).Width = 10
                DataGridView1.Columns(42).ReadOnly = True
                DataGridView1.Columns(42).Visible = False

                DataGridView1.Columns(43).Name = "payment_name"
                DataGridView1.Columns(43).HeaderText = "FormaPago"
                DataGridView1.Columns(43).DataPropertyName = "payment_name"
                DataGridView1.Columns(43).Width = 10
                DataGridView1.Columns(43).ReadOnly = True
                DataGridView1.Columns(43).Visible = True


                DataGridView1.Columns(44).Name = "shipping_amount"
                DataGridView1.Columns(44).HeaderText = "Costo envio"
                DataGridView1.Columns(44).DataPropertyName = "shipping_amount"
                DataGridView1.Columns(44).Width = 10
                DataGridView1.Columns(44).ReadOnly = True
                DataGridView1.Columns(44).Visible = True

                ' TieneReembolso is "Si" when the order has at least one sale_order_refunds row,
                ' and "No" otherwise.
                DataGridView1.Columns(45).Name = "TieneReembolso"
                DataGridView1.Columns(45).HeaderText = "Tiene Reembolso"
                DataGridView1.Columns(45).DataPropertyName = "TieneReembolso"
                DataGridView1.Columns(45).Width = 10
                DataGridView1.Columns(45).ReadOnly = True
                DataGridView1.Columns(45).Visible = True

                ' The UUID value comes from the database function _getObtieneUUID, which the query
                ' calls with the order id for each row.
                DataGridView1.Columns(46).Name = "uuid"
                DataGridView1.Columns(46).HeaderText = "Uuid"
                DataGridView1.Columns(46).DataPropertyName = "uuid"
                DataGridView1.Columns(46).Width = 10
                DataGridView1.Columns(46).ReadOnly = True
                DataGridView1.Columns(46).Visible = True

                ' Fecha_Fac, Folio and Serie all come from tbl_Siigo_Request, but Serie has no
                ' grid column.
                DataGridView1.Columns(47).Name = "Fecha_Fac"
                DataGridView1.Columns(47).HeaderText = "Fecha Fact"
                DataGridView1.Columns(47).DataPropertyName = "Fecha_Fac"
                DataGridView1.Columns(47).Width = 10
                DataGridView1.Columns(47).ReadOnly = True
                DataGridView1.Columns(47).Visible = True

                ' Folio and the document_number column at index 60 both show SR.document_number.
                DataGridView1.Columns(48).Name = "Folio"
                DataGridView1.Columns(48).HeaderText = "Folio"
                DataGridView1.Columns(48).DataPropertyName = "Folio"
                DataGridView1.Columns(48).Width = 10
                DataGridView1.Columns(48).ReadOnly = True
                DataGridView1.Columns(48).Visible = True

                DataGridView1.Columns(49).Name = "shipping_type"
                DataGridView1.Columns(49).HeaderText = "TML"
                DataGridView1.Columns(49).DataPropertyName = "shipping_type"
                DataGridView1.Columns(49).Width = 10
                DataGridView1.Columns(49).ReadOnly = True
                DataGridView1.Columns(49).Visible = True


                ' This hidden column holds code_siigo from the product view.
                DataGridView1.Columns(50).Name = "code_siigo"
                DataGridView1.Columns(50).HeaderText = "SIIGO"
                DataGridView1.Columns(50).DataPropertyName = "code_siigo"
                DataGridView1.Columns(50).Width = 10
                DataGridView1.Columns(50).ReadOnly = True
                DataGridView1.Columns(50).Visible = False


                ' Tipo_Doc maps Tipo_Documento 1 to Factura and 0 to Nota_Credito. A line without
                ' a document row has NULL there, so it shows NA.
                DataGridView1.Columns(51).Name = "Tipo_Doc"
                DataGridView1.Columns(51).HeaderText = "Tipo"
                DataGridView1.Columns(51).DataPropertyName = "Tipo_Doc"
                DataGridView1.Columns(51).Width = 10
                DataGridView1.Columns(51).ReadOnly = True
                DataGridView1.Columns(51).Visible = True

                DataGridView1.Columns(52).Name = "Document_id"
                DataGridView1.Columns(52).HeaderText = "DocumentoId"
                DataGridView1.Columns(52).DataPropertyName = "Document_id"
                DataGridView1.Columns(52).Width = 10
                DataGridView1.Columns(52).ReadOnly = True
                DataGridView1.Columns(52).Visible = True

                ' ID is the id of the tbl_Siigo_Request row, which tells apart the repeated rows
                ' of one order line.
                DataGridView1.Columns(53).Name = "ID"
                DataGridView1.Columns(53).HeaderText = "ID"
                DataGridView1.Columns(53).DataPropertyName = "ID"
                DataGridView1.Columns(53).Width = 10
                DataGridView1.Columns(53).ReadOnly = True
                DataGridView1.Columns(53).Visible = True


                ' When a document row is present, CODE_item equals product_id, because the join
                ' requires SR.item_code to match it.
                DataGridView1.Columns(54).Name = "CODE_item"
                DataGridView1.Columns(54).HeaderText = "CODE"
                DataGridView1.Columns(54).DataPropertyName = "CODE_item"
                DataGridView1.Columns(54).Width = 10
                DataGridView1.Columns(54).ReadOnly = True
                DataGridView1.Columns(54).Visible = True


                DataGridView1.Columns(55).Name = "Description"
                DataGridView1.Columns(55).HeaderText = "Descripcion"
                DataGridView1.Columns(55).DataPropertyName = "Description"
                DataGridView1.Columns(55).Width = 10
                DataGridView1.Columns(55).ReadOnly = True
                DataGridView1.Columns(55).Visible = True


                ' VALUETOTAL is Payments_value times item_quantity, rounded to six decimals. For
                ' example, 12.5 times 4 gives 50.
                DataGridView1.Columns(56).Name = "VALUETOTAL"
                DataGridView1.Columns(56).HeaderText = "VALUETOTAL"
                DataGridView1.Columns(56).DataPropertyName = "VALUETOTAL"
                DataGridView1.Columns(56).Width = 10
                DataGridView1.Columns(56).ReadOnly = True
                DataGridView1.Columns(56).Visible = True

                DataGridView1.Columns(57).Name = "item_quantity"
                DataGridView1.Columns(57).HeaderText = "item_quantity"
                DataGridView1.Columns(57).DataPropertyName = "item_quantity"
                DataGridView1.Columns(57).Width = 10
                DataGridView1.Columns(57).ReadOnly = True
                DataGridView1.Columns(57).Visible = True


                ' The alias Payemet_id is used exactly as it is spelled in the query.
                DataGridView1.Columns(58).Name = "Payemet_id"
                DataGridView1.Columns(58).HeaderText = "Payemet_id"
                DataGridView1.Columns(58).DataPropertyName = "Payemet_id"
                DataGridView1.Columns(58).Width = 10
                DataGridView1.Columns(58).ReadOnly = True
                DataGridView1.Columns(58).Visible = True


                ' Price is SR.total from the document row, whereas PVPUnitario comes from the
                ' order line.
                DataGridView1.Columns(59).Name = "Price"
                DataGridView1.Columns(59).HeaderText = "Price"
                DataGridView1.Columns(59).DataPropertyName = "Price"
                DataGridView1.Columns(59).Width = 10
                DataGridView1.Columns(59).ReadOnly = True
                DataGridView1.Columns(59).Visible = True

                ' This is the last column, at index 60, which matches ColumnCount 60 plus the
                ' inserted check box column.
                DataGridView1.Columns(60).Name = "document_number"
                DataGridView1.Columns(60).HeaderText = "document_number"
                DataGridView1.Columns(60).DataPropertyName = "document_number"
                DataGridView1.Columns(60).Width = 10
                DataGridView1.Columns(60).ReadOnly = True
                DataGridView1.Columns(60).Visible = True


                ' The table is bound only after every column is set up, so each row fills the
                ' configured columns rather than generated ones.
                DataGridView1.DataSource = dt
                ' This clears the "Ejecutando query..." text that was set before the query ran.
                MDIParent1.MDIMessage_lbl.Text = "..."

                'Calculamos el total
                For Each dr As DataRow In dt.Rows
                    ' IFNULL in the query keeps total_price_tax_inc from being DBNull, whose
                    ' ToString is empty and would make Decimal.Parse throw. The value is written
                    ' to text and parsed back with the same current culture. The sum runs over
                    ' result rows, so a line returned once per document holding its product adds
                    ' its amount each time.
                    TotalAmount += Decimal.Parse(dr.Item("total_price_tax_inc").ToString)
                Next
                ' "C" formats the total with the current culture's currency symbol and decimal
                ' places.
                TXTTotalAmount.Text = TotalAmount.ToString("C")

            Else
                GroupBox2.Text = "Resultado: " & 0
                ' This is the same message as when the table is Nothing, and TXTTotalAmount is
                ' left unchanged here too.
                MsgBox("Sin resultados en la busqueda", vbCritical, "Sin resultados")
            End If

        End If


    End Sub

End Class
