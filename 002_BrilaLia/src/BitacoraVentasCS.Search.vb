' Runs the sales-log search for this form. One method reads every filter control, builds a single
' MySQL query from them, runs it through ModelMain._GetDataTable and binds the result to
' DataGridView1 through columns it defines by hand. Each result row is one sale order detail line,
' joined with its product, supplier, order header, customer, user, carrier, location, payment,
' purchase, mediation, invoice and return data. Multi-select list boxes become comma lists written
' into SQL IN clauses, while the free-text box goes in as command parameters. Progress and outcome
' are reported through MDIParent1.MDIMessage_lbl, GroupBox2's caption and TXTTotalAmount, which
' receives the currency sum of the line totals.
Imports System.Net.Mail
Imports System.Text.RegularExpressions
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports Telerik.WinControls
Imports System.ComponentModel
Imports System.Web.Services
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Localization
Imports Newtonsoft.Json
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports BrilaLia.ChannelAdvisorOrdersSyncEngine
Imports BrilaLia.MeliOrdersInterface
Imports System.Threading
Imports PdfPrintingNet
Imports System.Linq.Expressions
Imports BrilaLia.CreateProductsSOAP
Imports ClosedXML.Excel

Partial Public Class BitacoraVentasCS
    Inherits RadForm

    ''' <summary>
    ''' Rebuilds the grid from the current filter controls on every call. It expects OrderTypeCB and
    ''' ReputationCB to have a selected item, since both are read directly before any check. The
    ''' grid is cleared before the query is built, so a reversed date range or an empty result
    ''' leaves it with no columns and no data source rather than the previous result.
    ''' </summary>
    Public Sub _SearchWarehouseDeliveryOrderList()
        ' Both dates become yyyy-MM-dd text, which is used in the SQL and in the start-after-end
        ' check below. In this fixed-width, year-first form, comparing the strings gives the same
        ' order as comparing the dates.
        Dim DateStart As Date = DateTimePicker1.Value
        Dim DateStartStr As String = String.Format("{0:yyyy-MM-dd}", DateStart)
        ' The end date is formatted the same way, so the two strings are equal exactly when both
        ' pickers show the same calendar day, whatever their times of day.
        Dim DateEnd As Date = DateTimePicker2.Value
        Dim DateEndStr As String = String.Format("{0:yyyy-MM-dd}", DateEnd)

        ' Joins the selected ids with a trailing comma, which the next line cuts off. For example,
        ' ids 5 and 9 give "5,9," and then "5,9". With no selected item the string stays empty
        ' and is not trimmed.
        Dim CustomerId As String = CustomerIdLB.SelectedItems.Aggregate("", Function(current, SelectItems) current + (SelectItems("customer_id") & ","))
        If CustomerId.Length > 0 Then CustomerId = CustomerId.Substring(0, CustomerId.Length - 1)

        ' Supplier ids use the same trailing-comma join and trim as customer ids, reading each
        ' item's supplier_id field.
        Dim SupplierId As String = SupplierIdLB.SelectedItems.Aggregate("", Function(current, SelectItems) current + (SelectItems("supplier_id") & ","))
        If SupplierId.Length > 0 Then SupplierId = SupplierId.Substring(0, SupplierId.Length - 1)

        ' Status ids are joined the same way from each item's sale_order_status_id field and later
        ' go into an IN list on the detail line's status.
        Dim StatusId As String = StatusIdLB.SelectedItems.Aggregate("", Function(current, SelectItems) current + (SelectItems("sale_order_status_id") & ","))
        If StatusId.Length > 0 Then StatusId = StatusId.Substring(0, StatusId.Length - 1)

        Dim ChannelStatus As String = ChannelStatusLB.SelectedItems.Aggregate("", Function(current, SelectItems) current + (SelectItems("status_name") & "','"))
        If ChannelStatus.Length > 0 Then ChannelStatus = ChannelStatus.Substring(0, ChannelStatus.Length - 2)

        ' Mediation statuses are quoted the same way as channel statuses, reading each item's
        ' "mediaton_status" field.
        Dim MediationStatus As String = MediationStatusLB.SelectedItems.Aggregate("", Function(current, SelectItems) current + (SelectItems("mediaton_status") & "','"))
        If MediationStatus.Length > 0 Then MediationStatus = MediationStatus.Substring(0, MediationStatus.Length - 2)

        ' The selected value is converted to an Integer. A value of 0 adds no order-type filter
        ' further down.
        Dim OrderType As Integer = CInt(OrderTypeCB.SelectedValue.ToString())

        ' Only the texts "Afecta" and "No Afecta" change the query. Any other text adds no
        ' reputation filter.
        Dim Reputation As String = ReputationCB.SelectedItem.Text

        ' The raw text is split on commas for exact id matches and used whole for partial text
        ' matches. Either happens only when the text is longer than three characters.
        Dim Strsearch As String = SearchTxt.Text
        ' One command carries the SQL text and the parameters added for the search box. Every
        ' other filter is written straight into the text.
        Dim Query As New MySqlConnector.MySqlCommand
        ' Columns are removed and the data source is detached first, so every later exit leaves an
        ' empty grid, including the date-range error.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing
        ' This status text is set before the query runs. It is reset to "..." on each of the
        ' normal exits: the date error, no results, and a successful bind.
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."
        ' The select returns one row per distinct detail line. total_price_tax_inc is unit price
        ' times quantity, or 0 when that product is NULL. purchase_order_id is the detail's flag
        ' column; the three purchase subqueries take the first purchase_order_detail row with that
        ' id and the same product. carrier_name takes the header's shipment_provider for customers
        ' 23 and 27, and the carrier table's name otherwise. The query ends with "where 1=1", so
        ' every filter below can begin with " AND ".
        Query.CommandText = "select distinct `sod`.`sale_order_detail_id`                                                           AS `sale_order_detail_id`,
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
            IFNULL((SELECT x1.response_str from autofactura_request as x1 where soh.sale_order_id = x1.sale_order_id ORDER BY id DESC limit 1),'') as invoice_response_str,
            (SELECT r.id_return FROM return_header AS r WHERE r.sale_order_id = soh.sale_order_id ORDER BY r.date_created limit 1) as return_id,
            (select rs.return_status_name from merchantu.return_header as r inner join return_status rs on r.status_id = rs.id WHERE r.sale_order_id = soh.sale_order_id ORDER BY r.date_created DESC LIMIT 1) as return_status_name, IFNULL((SELECT IFNULL(shipping_amount,0) FROM m_mercadopagopayments WHERE external_reference=soh.reference_order_number LIMIT 1),0) AS shipping_amount, IF((SELECT COUNT(*) FROM sale_order_refunds WHERE sale_order_id=sod.sale_order_id)=0,'No','Si') AS TieneReembolso,
               _getObtieneUUID(sod.sale_order_id) as `UUID`,
              _getFacturas(sod.sale_order_id,c.customer_id) as `Total_facturas`,
              _getNotas (sod.sale_order_id, c.customer_id) as `Total_notas`,
`soh`.`shipping_type` as `shipping_type`
    from `sale_order_detail` `sod` join `mu_v_productinfo_wo_stock` `p` on `sod`.`product_id` = `p`.`product_id` join `supplier` `s` on `p`.`supplier_id` = `s`.`supplier_id` join `sale_order_header` `soh` on `sod`.`sale_order_id` = `soh`.`sale_order_id` join `sale_order_status` `sos` on `sod`.`sale_order_status_id` = `sos`.`sale_order_status_id` join `customer` `c` on `soh`.`customer_id` = `c`.`customer_id` join `user` `u` on `soh`.`user_id` = `u`.`user_id` join `carrier` on `carrier`.`carrier_id` = `soh`.`carrier_id` left join `mu_v_locationinfo` `w` on `w`.`location_id` = `soh`.`warehouse_id` left join `sale_order_type` `sot` on `sot`.`sale_order_type_id` = `soh`.`sale_order_type_id`
             left join `sale_order_payment_list` `sopl` on `sopl`.`payment_id` = `soh`.`payment_id`
            LEFT JOIN m_melimediations as b ON b.meli_oid = soh.reference_order_number
      left join listo_request LR on `sod`.sale_order_id=LR.sale_order_id
    where 1=1 "

        ' Search text of four or more characters is split on commas, and each piece gets its own
        ' @filterN parameter. The pieces are matched exactly against sale order id, flag and
        ' channel order number. For example, "1001,1002" yields @filter0 = "1001", @filter1 =
        ' "1002" and the list "@filter0,@filter1". Text of three characters or fewer, such as
        ' "123", adds no search condition at all.
        If Len(Strsearch) > 3 Then
            Dim FilterValues As String() = Strsearch.Split(","c)
            Dim FilterParams As New List(Of String)
            For FilterIndex As Integer = 0 To FilterValues.Length - 1
                FilterParams.Add("@filter" & FilterIndex)
                ' Pieces are passed as typed, without trimming, so "1001, 1002" sends " 1002" with
                ' its leading space as the second value.
                Query.Parameters.AddWithValue("@filter" & FilterIndex, FilterValues(FilterIndex))
            Next
            Dim FilterList As String = String.Join(",", FilterParams)
            ' @search holds the whole unsplit text, commas included. CONCAT('%', @search, '%')
            ' matches it anywhere inside seller SKU, product name, tracking number or shipping
            ' recipient.
            Query.Parameters.AddWithValue("@search", Strsearch)
            Query.CommandText += " AND (sod.sale_order_id in (" & FilterList & ") OR sod.flag in (" & FilterList & ") OR soh.reference_order_number in (" & FilterList & ") OR p.seller_sku like CONCAT('%', @search, '%') OR p.product_name like CONCAT('%', @search, '%') OR soh.tracking_number like CONCAT('%', @search, '%') OR soh.shipping_recipient like CONCAT('%', @search, '%'))"
        End If

        ' With the date box checked, the range is validated. With it unchecked, both strings
        ' become "0", a marker that the date block further down treats as "no range chosen".
        If chb_FilterByDate.Checked Then
            ' A start day later than the end day resets both pickers to today, shows an error and
            ' returns before any query is sent.
            If DateStartStr > DateEndStr Then
                DateTimePicker1.Value = Today
                DateTimePicker2.Value = Today
                RadMessageBox.Show("La fecha final debe ser posterior a la inicial.", "Fecha incorrecta", MessageBoxButtons.OK, RadMessageIcon.Error)
                MDIParent1.MDIMessage_lbl.Text = "..."
                Return
            End If
        Else
            DateStartStr = "0"
            DateEndStr = "0"
        End If

        ' The filter needs a non-empty list that is not exactly "0". A single selected id of 0
        ' therefore adds no customer filter, while 0 among other ids stays in the list. The ids
        ' are written literally into the IN clause.
        If Len(CustomerId) > 0 And CustomerId <> "0" Then
            Query.CommandText += " AND soh.customer_id in (" & CustomerId & ")"
        End If

        ' Supplier filtering follows the same non-empty and not-"0" rule, applied to the product
        ' view's supplier_id.
        If Len(SupplierId) > 0 And SupplierId <> "0" Then
            Query.CommandText += " AND p.supplier_id in (" & SupplierId & ")"
        End If

        ' Status filtering follows the same rule, applied to the detail line's status rather than
        ' the header's.
        If Len(StatusId) > 0 And StatusId <> "0" Then
            Query.CommandText += " AND sod.sale_order_status_id in (" & StatusId & ")"
        End If

        ' OrderType is an Integer, so it is appended as a bare number without quotes.
        If OrderType <> 0 Then
            Query.CommandText += " AND soh.sale_order_type_id = " & OrderType
        End If

        ' Each selected text may match either the header's shipping_substatus or its
        ' shipping_status.
        If Len(ChannelStatus) > 0 And ChannelStatus <> "0" Then
            If ChannelStatus <> "--Todos--'" Then
                Query.CommandText += " AND (soh.shipping_substatus IN ('" & ChannelStatus & ") OR `soh`.`shipping_status` in ('" & ChannelStatus & ") )  "
            End If
        End If

        If Len(MediationStatus) > 0 And MediationStatus <> "0" Then
            If MediationStatus <> "--Todos--'" Then
                Query.CommandText += " AND soh.mediation_status in ('" & MediationStatus & ")"
            End If
        End If

        ' Equal days match date_add with LIKE on the day text, which catches any time on that day.
        ' Different days keep rows from the start of the first day up to, but not including,
        ' midnight after the end day. The end day is therefore whole: a row stamped late on the
        ' end day is kept, while one at midnight of the next day is dropped.
        If DateStartStr <> "0" And DateEndStr <> "0" Then
            If DateStartStr = DateEndStr Then
                Query.CommandText += " AND sod.date_add like '%" & DateStartStr & "%'"
            Else
                Query.CommandText += " AND sod.date_add >= '" & DateStartStr & "' AND sod.date_add < DATE_ADD('" & DateEndStr & "', INTERVAL 1 DAY)"
            End If
        Else
            ' Without a chosen range, only lines added since two months before today's date are
            ' returned, counting from midnight because CURDATE has no time part.
            Query.CommandText += " AND sod.date_add >= (DATE_SUB(CURDATE(), INTERVAL 2 MONTH))"
        End If
        ' Tags come from the LEFT JOINed m_melimediations row. For a line with no such row, tags
        ' is NULL and neither LIKE nor NOT LIKE is true, so either reputation choice drops lines
        ' without mediation data.
        If Reputation = "Afecta" Then
            'Consulta por ventas afecta
            Query.CommandText += " AND b.tags NOT LIKE '%avoid_reputation%'"
        ElseIf Reputation = "No Afecta" Then
            ' Rows are kept when the mediation tags contain avoid_reputation anywhere in the text.
            Query.CommandText += " AND b.tags LIKE '%avoid_reputation%'"
        End If
        ' Product 30100 is excluded from every search, whatever the other filters are.
        Query.CommandText += " AND p.product_id <> 30100"
        ' Index 0 adds no invoice filter. The value "OK" keeps lines whose latest
        ' autofactura_request response, by highest id, starts with "OK:". Any other value keeps
        ' those starting with "ERROR:". Orders with no request give NULL and drop out under either
        ' choice.
        If cmbEnviadoAF.SelectedIndex > 0 Then
            If cmbEnviadoAF.SelectedValue.ToString = "OK" Then
                Query.CommandText += " AND LEFT((SELECT x1.response_str from autofactura_request as x1 where soh.sale_order_id = x1.sale_order_id ORDER BY id DESC limit 1),3)='OK:' "

            Else
                Query.CommandText += " AND LEFT((SELECT x1.response_str from autofactura_request as x1 where soh.sale_order_id = x1.sale_order_id ORDER BY id DESC limit 1),6)='ERROR:' "
            End If
        End If
        ' Sorting by sale order id keeps all lines of one order next to each other in the grid.
        Query.CommandText += " ORDER BY sod.sale_order_id"


        ' The finished command is run here. A Nothing result and a table with no rows are both
        ' treated as "no results" below.
        Dim rs As DataTable = ModelMain._GetDataTable(Query)
        ' NumberOfSO feeds only the caption. Total starts at the Decimal default of zero and
        ' collects the line totals.
        Dim NumberOfSO As Integer
        Dim Total As Decimal

        ' Nothing and zero rows get the same handling: caption "Resultado: 0", status reset and a
        ' critical message box, with the grid still empty from the clearing above.
        If IsNothing(rs) Then
            NumberOfSO = 0
            GroupBox2.Text = "Resultado: 0"
            MDIParent1.MDIMessage_lbl.Text = "..."
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
        Else
            NumberOfSO = rs.Rows.Count
            If NumberOfSO <= 0 Then
                GroupBox2.Text = "Resultado: 0"
                MDIParent1.MDIMessage_lbl.Text = "..."
                MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Else
                ' The count is of detail lines, not of distinct orders, so one order with three
                ' lines adds three.
                GroupBox2.Text = "Resultado: " & NumberOfSO & " registros"
                ' With automatic generation off, only the columns configured below appear. Query
                ' fields without a column, such as cost_tax_inc or the supplier address fields,
                ' stay in the bound table but are not shown.
                DataGridView1.AutoGenerateColumns = False
                ' ColumnCount creates 48 text columns at indexes 0 to 47. Inserting the checkbox
                ' at index 0 shifts them to 1 to 48, which is why setup runs from Columns(1)
                ' through Columns(48). A new bound column needs this count raised, or its index
                ' will not exist.
                DataGridView1.ColumnCount = 48
                'Add chekboxes on the first column...
                Dim chkColumn As DataGridViewCheckBoxColumn
                ' The checkbox column is unbound, so its ticks live only in the grid and disappear
                ' when the next search clears the columns.
                chkColumn = New DataGridViewCheckBoxColumn()
                chkColumn.HeaderText = ""
                chkColumn.Width = 25
                chkColumn.Name = "chk"
                DataGridView1.Columns.Insert(0, chkColumn)

                ' Each DataPropertyName must equal an alias from the select, because binding finds
                ' the table field by that name. Name identifies the column within the grid's
                ' Columns collection.
                DataGridView1.Columns(1).Name = "count_items"
                DataGridView1.Columns(1).HeaderText = "#Items"
                DataGridView1.Columns(1).DataPropertyName = "count_items"
                DataGridView1.Columns(1).Width = 10
                DataGridView1.Columns(1).ReadOnly = True
                DataGridView1.Columns(1).Visible = True

                ' The sale order id repeats on every line of the same order, since rows are detail
                ' lines.
                DataGridView1.Columns(2).Name = "sale_order_id"
                DataGridView1.Columns(2).HeaderText = "#SO_iD"
                DataGridView1.Columns(2).DataPropertyName = "sale_order_id"
                DataGridView1.Columns(2).Width = 60
                DataGridView1.Columns(2).ReadOnly = True

                ' This shows the detail line's own status name, the same status the status filter
                ' tests.
                DataGridView1.Columns(3).Name = "status_name"
                DataGridView1.Columns(3).HeaderText = "EstatusMerchant"
                DataGridView1.Columns(3).DataPropertyName = "status_name"
                DataGridView1.Columns(3).ReadOnly = True
                DataGridView1.Columns(3).Width = 50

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

                ' Headed SKU, but it shows the internal product_id. The seller's SKU is in the
                ' next column.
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

                ' Bound to the purchase_order_id alias, which is the detail line's flag column
                ' rather than a field of any purchase table.
                DataGridView1.Columns(11).Name = "purchase_order_id"
                DataGridView1.Columns(11).HeaderText = "#PO_iD"
                DataGridView1.Columns(11).DataPropertyName = "purchase_order_id"
                DataGridView1.Columns(11).Width = 70
                DataGridView1.Columns(11).ReadOnly = True

                ' Holds a purchase status name, not a number. It comes from the first matching
                ' purchase_order_detail row and is empty when none matches.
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

                ' date_add is the detail line's timestamp, the same field every date filter above
                ' tests.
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

                ' For customers 23 and 27, this shows the header's shipment_provider instead of
                ' the carrier table's name.
                DataGridView1.Columns(16).Name = "carrier_name"
                DataGridView1.Columns(16).HeaderText = "Paqueteria"
                DataGridView1.Columns(16).DataPropertyName = "carrier_name"
                DataGridView1.Columns(16).Width = 70
                DataGridView1.Columns(16).ReadOnly = True

                ' The query substitutes 'NA' when the header's tracking_number is NULL.
                DataGridView1.Columns(17).Name = "tracking_number"
                DataGridView1.Columns(17).HeaderText = "TrackingNumber"
                DataGridView1.Columns(17).DataPropertyName = "tracking_number"
                DataGridView1.Columns(17).Width = 70
                DataGridView1.Columns(17).ReadOnly = True

                ' This is the header's mediation_status, the field the mediation filter tests.
                DataGridView1.Columns(18).Name = "mediation_status"
                DataGridView1.Columns(18).HeaderText = "EstatusMediacion"
                DataGridView1.Columns(18).DataPropertyName = "mediation_status"
                DataGridView1.Columns(18).Width = 70
                DataGridView1.Columns(18).ReadOnly = True

                DataGridView1.Columns(19).Name = "warehouse_name"
                DataGridView1.Columns(19).HeaderText = "Almacen"
                DataGridView1.Columns(19).DataPropertyName = "warehouse_name"
                DataGridView1.Columns(19).Width = 70
                DataGridView1.Columns(19).ReadOnly = True

                ' Exactly seven columns are hidden: 20, 21, 24, 25, 29, 30 and 41. Their values
                ' stay in each row without being shown.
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

                ' The Visible flag is set explicitly, so this column shows even though its width
                ' is only 10.
                DataGridView1.Columns(22).Name = "shipping_id_number"
                DataGridView1.Columns(22).HeaderText = "CartNo."
                DataGridView1.Columns(22).DataPropertyName = "shipping_id_number"
                DataGridView1.Columns(22).Width = 10
                DataGridView1.Columns(22).ReadOnly = True
                DataGridView1.Columns(22).Visible = True

                ' is_kit comes from the product view and is shown as stored, without conversion.
                DataGridView1.Columns(23).Name = "is_kit"
                DataGridView1.Columns(23).HeaderText = "Kit"
                DataGridView1.Columns(23).DataPropertyName = "is_kit"
                DataGridView1.Columns(23).Width = 10
                DataGridView1.Columns(23).ReadOnly = True
                DataGridView1.Columns(23).Visible = True

                DataGridView1.Columns(24).Name = "sale_order_status_id"
                DataGridView1.Columns(24).HeaderText = "sale_order_status_id"
                DataGridView1.Columns(24).DataPropertyName = "sale_order_status_id"
                DataGridView1.Columns(24).Width = 10
                DataGridView1.Columns(24).ReadOnly = True
                DataGridView1.Columns(24).Visible = False

                DataGridView1.Columns(25).Name = "supplier_id"
                DataGridView1.Columns(25).HeaderText = "supplier_id"
                DataGridView1.Columns(25).DataPropertyName = "supplier_id"
                DataGridView1.Columns(25).Width = 10
                DataGridView1.Columns(25).ReadOnly = True
                DataGridView1.Columns(25).Visible = False

                DataGridView1.Columns(26).Name = "sale_order_type_name"
                DataGridView1.Columns(26).HeaderText = "TipoVenta"
                DataGridView1.Columns(26).DataPropertyName = "sale_order_type_name"
                DataGridView1.Columns(26).Width = 10
                DataGridView1.Columns(26).ReadOnly = True
                DataGridView1.Columns(26).Visible = True

                ' The tax-inclusive unit price comes straight from the detail line.
                DataGridView1.Columns(27).Name = "unit_price_tax_inc"
                DataGridView1.Columns(27).HeaderText = "PVPUnitario"
                DataGridView1.Columns(27).DataPropertyName = "unit_price_tax_inc"
                DataGridView1.Columns(27).Width = 10
                DataGridView1.Columns(27).ReadOnly = True
                DataGridView1.Columns(27).Visible = True

                ' This field holds unit price times quantity from the query, with 0 for NULL. The
                ' total loop below reads the same field from the table.
                DataGridView1.Columns(28).Name = "total_price_tax_inc"
                DataGridView1.Columns(28).HeaderText = "PVPTotal"
                DataGridView1.Columns(28).DataPropertyName = "total_price_tax_inc"
                DataGridView1.Columns(28).Width = 10
                DataGridView1.Columns(28).ReadOnly = True
                DataGridView1.Columns(28).Visible = True

                DataGridView1.Columns(29).Name = "sale_order_detail_id"
                DataGridView1.Columns(29).HeaderText = "sale_order_detail_id"
                DataGridView1.Columns(29).DataPropertyName = "sale_order_detail_id"
                DataGridView1.Columns(29).Width = 10
                DataGridView1.Columns(29).ReadOnly = True
                DataGridView1.Columns(29).Visible = False

                ' The header says avg_cost, but the column is bound to the product view's
                ' cost_tax_exc, not to sod.product_avg_cost.
                DataGridView1.Columns(30).Name = "cost_tax_exc"
                DataGridView1.Columns(30).HeaderText = "avg_cost"
                DataGridView1.Columns(30).DataPropertyName = "cost_tax_exc"
                DataGridView1.Columns(30).Width = 10
                DataGridView1.Columns(30).ReadOnly = True
                DataGridView1.Columns(30).Visible = False


                ' The mediation columns from here on are NULL for orders whose channel order
                ' number has no m_melimediations row.
                DataGridView1.Columns(31).Name = "reason_claim_opened"
                DataGridView1.Columns(31).HeaderText = "ReasonClaimOpened"
                DataGridView1.Columns(31).DataPropertyName = "reason_claim_opened"
                DataGridView1.Columns(31).Width = 10
                DataGridView1.Columns(31).ReadOnly = True
                DataGridView1.Columns(31).Visible = True

                DataGridView1.Columns(32).Name = "reason_detail"
                DataGridView1.Columns(32).HeaderText = "ReasonDetail"
                DataGridView1.Columns(32).DataPropertyName = "reason_detail"
                DataGridView1.Columns(32).Width = 10
                DataGridView1.Columns(32).ReadOnly = True
                DataGridView1.Columns(32).Visible = True

                DataGridView1.Columns(33).Name = "tags"
                DataGridView1.Columns(33).HeaderText = "Tags"
                DataGridView1.Columns(33).DataPropertyName = "tags"
                DataGridView1.Columns(33).Width = 10
                DataGridView1.Columns(33).ReadOnly = True
                DataGridView1.Columns(33).Visible = True

                DataGridView1.Columns(34).Name = "interactions_current_responsible"
                DataGridView1.Columns(34).HeaderText = "CurrentResponsible"
                DataGridView1.Columns(34).DataPropertyName = "interactions_current_responsible"
                DataGridView1.Columns(34).Width = 10
                DataGridView1.Columns(34).ReadOnly = True
                DataGridView1.Columns(34).Visible = True

                ' The query picks the actions of whichever party interactions_current_responsible
                ' names: 'complainant', 'respondent' or 'mediator'. Any other value, including
                ' NULL when no mediation exists, yields 'NA'.
                DataGridView1.Columns(35).Name = "available_actions"
                DataGridView1.Columns(35).HeaderText = "AvailableActions"
                DataGridView1.Columns(35).DataPropertyName = "available_actions"
                DataGridView1.Columns(35).Width = 10
                DataGridView1.Columns(35).ReadOnly = True
                DataGridView1.Columns(35).Visible = True

                ' The deadline is chosen by the same responsible-party rule, with 'NA' when none
                ' applies.
                DataGridView1.Columns(36).Name = "time_out"
                DataGridView1.Columns(36).HeaderText = "TimeOut"
                DataGridView1.Columns(36).DataPropertyName = "time_out"
                DataGridView1.Columns(36).Width = 10
                DataGridView1.Columns(36).ReadOnly = True
                DataGridView1.Columns(36).Visible = True

                ' DATEDIFF(timeout, NOW()) counts whole calendar days until the chosen deadline,
                ' and goes negative once the deadline has passed. For example, a timeout three
                ' days after today gives 3.
                DataGridView1.Columns(37).Name = "days_diff"
                DataGridView1.Columns(37).HeaderText = "DaysDiff"
                DataGridView1.Columns(37).DataPropertyName = "days_diff"
                DataGridView1.Columns(37).Width = 10
                DataGridView1.Columns(37).ReadOnly = True
                DataGridView1.Columns(37).Visible = True

                ' Shows the latest autofactura_request response by highest id, or empty text when
                ' there is none. The invoice filter tests the start of this same value.
                DataGridView1.Columns(38).Name = "invoice_response_str"
                DataGridView1.Columns(38).HeaderText = "Factura"
                DataGridView1.Columns(38).DataPropertyName = "invoice_response_str"
                DataGridView1.Columns(38).Width = 10
                DataGridView1.Columns(38).ReadOnly = True
                DataGridView1.Columns(38).Visible = True

                ' return_id comes from the oldest return by date_created, while the next column's
                ' status comes from the newest. With several returns, the two can describe
                ' different returns.
                DataGridView1.Columns(39).Name = "return_id"
                DataGridView1.Columns(39).HeaderText = "#DevId"
                DataGridView1.Columns(39).DataPropertyName = "return_id"
                DataGridView1.Columns(39).Width = 10
                DataGridView1.Columns(39).ReadOnly = True
                DataGridView1.Columns(39).Visible = True

                ' This shows the status name of the newest return, found through return_status.
                DataGridView1.Columns(40).Name = "return_status_name"
                DataGridView1.Columns(40).HeaderText = "DevStatus"
                DataGridView1.Columns(40).DataPropertyName = "return_status_name"
                DataGridView1.Columns(40).Width = 10
                DataGridView1.Columns(40).ReadOnly = True
                DataGridView1.Columns(40).Visible = True

                DataGridView1.Columns(41).Name = "category_id"
                DataGridView1.Columns(41).HeaderText = "SATCategoria"
                DataGridView1.Columns(41).DataPropertyName = "category_id"
                DataGridView1.Columns(41).Width = 10
                DataGridView1.Columns(41).ReadOnly = True
                DataGridView1.Columns(41).Visible = False

                ' When the order has rows in sale_order_pays, this lists each method name with its
                ' amount, joined by GROUP_CONCAT's commas. Otherwise it falls back to the header's
                ' payment method from sale_order_payment_list.
                DataGridView1.Columns(42).Name = "payment_name"
                DataGridView1.Columns(42).HeaderText = "FormaPago"
                DataGridView1.Columns(42).DataPropertyName = "payment_name"
                DataGridView1.Columns(42).Width = 10
                DataGridView1.Columns(42).ReadOnly = True
                DataGridView1.Columns(42).Visible = True

                DataGridView1.Columns(43).Name = "shipping_amount"
                DataGridView1.Columns(43).HeaderText = "Costo envio"
                DataGridView1.Columns(43).DataPropertyName = "shipping_amount"
                DataGridView1.Columns(43).Width = 10
                DataGridView1.Columns(43).ReadOnly = True
                DataGridView1.Columns(43).Visible = True

                ' Shows "Si" when sale_order_refunds has at least one row for the order, and "No"
                ' otherwise.
                DataGridView1.Columns(44).Name = "TieneReembolso"
                DataGridView1.Columns(44).HeaderText = "Tiene Reembolso"
                DataGridView1.Columns(44).DataPropertyName = "TieneReembolso"
                DataGridView1.Columns(44).Width = 10
                DataGridView1.Columns(44).ReadOnly = True
                DataGridView1.Columns(44).Visible = True

                ' Shows the value the database function _getObtieneUUID returns for the sale order
                ' id.
                DataGridView1.Columns(45).Name = "uuid"
                DataGridView1.Columns(45).HeaderText = "Uuid"
                DataGridView1.Columns(45).DataPropertyName = "uuid"
                DataGridView1.Columns(45).Width = 10
                DataGridView1.Columns(45).ReadOnly = True
                DataGridView1.Columns(45).Visible = True

                ' Shows the value _getFacturas returns for the sale order id together with the
                ' customer id.
                DataGridView1.Columns(46).Name = "total_Facturas"
                DataGridView1.Columns(46).HeaderText = "Facturas"
                DataGridView1.Columns(46).DataPropertyName = "total_facturas"
                DataGridView1.Columns(46).Width = 10
                DataGridView1.Columns(46).ReadOnly = True
                DataGridView1.Columns(46).Visible = True

                ' Shows the value _getNotas returns for the same pair of ids.
                DataGridView1.Columns(47).Name = "total_notas"
                DataGridView1.Columns(47).HeaderText = "Notas"
                DataGridView1.Columns(47).DataPropertyName = "total_notas"
                DataGridView1.Columns(47).Width = 10
                DataGridView1.Columns(47).ReadOnly = True
                DataGridView1.Columns(47).Visible = True

                ' The header's shipping_type fills index 48, the last column created by
                ' ColumnCount plus the inserted checkbox.
                DataGridView1.Columns(48).Name = "shipping_type"
                DataGridView1.Columns(48).HeaderText = "TML"
                DataGridView1.Columns(48).DataPropertyName = "shipping_type"
                DataGridView1.Columns(48).Width = 10
                DataGridView1.Columns(48).ReadOnly = True
                DataGridView1.Columns(48).Visible = True


                ' Binding happens only after every column is set up. With automatic generation
                ' off, the grid fills just these columns.
                DataGridView1.DataSource = rs

                ' Replaces the "Ejecutando query..." text, as the empty-result and reversed-range
                ' exits above also do.
                MDIParent1.MDIMessage_lbl.Text = "..."

                ' The sum runs over the DataTable, not the grid rows, so it covers every returned
                ' line. Each value is parsed from its text in the current culture, and the query's
                ' IFNULL keeps NULL out. For example, line totals of 150.00 and 49.50 give 199.50.
                For Each r As DataRow In rs.Rows()
                    Total = Decimal.Add(Total, Decimal.Parse(r.Item("total_price_tax_inc").ToString()))
                Next

                ' "C" formats the sum as currency in the current culture's style.
                TXTTotalAmount.Text = Total.ToString("C")
            End If
        End If


    End Sub

End Class
