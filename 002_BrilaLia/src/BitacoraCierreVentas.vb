Imports MySqlConnector
Imports Telerik.WinControls.UI

Public Class BitacoraCierreVentas
    Private Sub BitacoraCierreVentas_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim sqlComm1 As New MySqlCommand
        ' The UNION merges in a placeholder row with id 0. ORDER BY 2 sorts by name, and '-'
        ' normally sorts before letters and digits, so the placeholder lands first, which
        ' SelectedIndex 0 below relies on.
        sqlComm1.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        Dim DS_Suppliers As DataSet = ModelMain._GetDataSet(sqlComm1, "ds_supplier_list")
        With SupplierIdLB
            .DataSource = DS_Suppliers.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            ' Starts with the placeholder selected, so a search with no supplier chosen yields the
            ' single value "0" and adds no supplier condition.
            .SelectedIndex = 0
        End With

        'Start Customer List
        Dim sqlcomm3 As New MySqlCommand
        ' Offers only customers that appear on sale orders of type 1 or 3 added within the last
        ' month, grouped so each customer shows once. No initial selection is set, so an untouched
        ' list produces an empty value string and no customer filter.
        sqlcomm3.CommandText = "SELECT 0 AS 'customer_id', '--Todos--' AS 'customer_name' UNION SELECT customer_id,customer_name FROM v_getSaleOrderHeaderList WHERE 1=1 AND (sale_order_type_id in (1,3)) AND (date_add>=CURDATE() + INTERVAL '-1' MONTH) GROUP BY customer_id,customer_name ORDER BY 2;"
        Dim DS_ChannelList = ModelMain._GetDataSet(sqlcomm3, "ds_channel_list")
        With CustomerIdLB
            .DataSource = DS_ChannelList.Tables(0)
            .DisplayMember = "customer_name"
            .ValueMember = "customer_id"
        End With
        'End Customer List

        'Start Status List
        sqlcomm3.CommandText = "SELECT 0 AS 'sale_order_status_id', '--Todos--' AS 'status_name' UNION SELECT sale_order_status_id,status_name FROM sale_order_status ORDER BY 2;"
        Dim DS_StatusList = ModelMain._GetDataSet(sqlcomm3, "ds_status_list")
        With StatusIdLB
            .DataSource = DS_StatusList.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "sale_order_status_id"
            .SelectedIndex = 0
        End With
        'End Status List

        'Start Channel Status List
        sqlcomm3.CommandText = "SELECT '--Todos--' AS 'status_name' UNION SELECT status_name FROM sale_mkp_status ORDER BY 1;"
        Dim DS_ChannelStatusList = ModelMain._GetDataSet(sqlcomm3, "ds_status_list")
        With ChannelStatusLB
            .DataSource = DS_ChannelStatusList.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "status_name"
            .SelectedIndex = 0
        End With
        'End Channel Status List

        'Start SaleOrderType List
        sqlcomm3.CommandText = "SELECT 0 AS 'sale_order_type_id', '--Todos--' AS 'order_sale_name' UNION SELECT sale_order_type_id,order_sale_name FROM sale_order_type ORDER BY 2;"
        Dim DS_sale_order_type_list = ModelMain._GetDataSet(sqlcomm3, "ds_sale_order_type_list")
        ' A combo box with a single value, read later through SelectedValue, where 0 stands for
        ' all order types.
        With OrderTypeCB
            .DataSource = DS_sale_order_type_list.Tables(0)
            .DisplayMember = "order_sale_name"
            .ValueMember = "sale_order_type_id"
            .SelectedIndex = 0
        End With
        'End SaleOrderType List

        sqlcomm3.CommandText = "SELECT DISTINCT(YEAR ( `sod`.`date_add` )) AS `yyyy`,YEAR ( `sod`.`date_add` ) as 'yyy' FROM `sale_order_detail` as `sod` WHERE sod.date_add >= '2020-01-01'  GROUP BY YEAR(`sod`.`date_add`);"
        Dim DS_year = ModelMain._GetDataSet(sqlcomm3, "ds_year")
        With RadDropPeriodAAAA
            .DataSource = DS_year.Tables(0)
            .DisplayMember = "yyyy"
            .ValueMember = "yyy"
            .SelectedIndex = 0
        End With

        ' The month items are not filled here. The search reads the selected item's text and
        ' expects it to form a valid date together with the chosen year.
        RadDropPeriodMM.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Runs the search with whatever is currently selected in the filter controls.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        _SearchWarehouseDeliveryOrderList()
    End Sub

    ''' <summary>
    ''' Builds one SELECT from the filter controls, runs it, rebuilds the grid's columns by hand,
    ''' binds the result and refreshes the total. A list filter becomes an AND condition only when
    ''' something other than the placeholder is chosen. The month range and the fixed product
    ''' exclusion are always applied. The method is Public, so other code can call it to refresh the
    ''' grid.
    ''' </summary>
    Public Sub _SearchWarehouseDeliveryOrderList()
        'Start SearchWarehouseDeliveryOrderList

        Dim SelectItems As Telerik.WinControls.Data.IReadOnlyCollection(Of RadListDataItem) = CustomerIdLB.SelectedItems
        ' Joins the ids of all selected customers into a comma list. For example, ids 5 and 12
        ' become "5,12," and then "5,12" once the trailing comma is cut below. With nothing
        ' selected the string stays empty and the length check skips the cut.
        Dim CustomerIdValues As String = SelectItems.Aggregate("", Function(current, SelectItem)
                                                                       Return current + (SelectItem("customer_id") & ",")
                                                                   End Function)
        If CustomerIdValues.Length > 0 Then CustomerIdValues = CustomerIdValues.Substring(0, CustomerIdValues.Length - 1)

        Dim SelectItems1 As Telerik.WinControls.Data.IReadOnlyCollection(Of RadListDataItem) = SupplierIdLB.SelectedItems
        ' Same comma-list build for suppliers. Selecting only the placeholder gives "0", which the
        ' filter below treats as no supplier condition.
        Dim SupplierIdValues As String = SelectItems1.Aggregate("", Function(current, SelectItem)
                                                                        Return current + (SelectItem("supplier_id") & ",")
                                                                    End Function)
        If SupplierIdValues.Length > 0 Then SupplierIdValues = SupplierIdValues.Substring(0, SupplierIdValues.Length - 1)

        Dim SelectItems2 As Telerik.WinControls.Data.IReadOnlyCollection(Of RadListDataItem) = StatusIdLB.SelectedItems
        ' Same build for order statuses, giving for instance "2,7" for two selected statuses.
        Dim SaleOrderStatusIdValues As String = SelectItems2.Aggregate("", Function(current, SelectItem)
                                                                               Return current + (SelectItem("sale_order_status_id") & ",")
                                                                           End Function)
        If SaleOrderStatusIdValues.Length > 0 Then SaleOrderStatusIdValues = SaleOrderStatusIdValues.Substring(0, SaleOrderStatusIdValues.Length - 1)

        Dim SelectItems3 As Telerik.WinControls.Data.IReadOnlyCollection(Of RadListDataItem) = ChannelStatusLB.SelectedItems
        Dim ChannelStatusLBValues As String = SelectItems3.Aggregate("", Function(current, SelectItem)
                                                                             Return current + (SelectItem("status_name") & "','")
                                                                         End Function)
        If ChannelStatusLBValues.Length >= 2 Then ChannelStatusLBValues = ChannelStatusLBValues.Substring(0, ChannelStatusLBValues.Length - 2)

        Dim OrderTypeVal As Integer = OrderTypeCB.SelectedValue.ToString()
        Dim SearchVal As String
        Dim RadDropPeriodAAAAValues As String = RadDropPeriodAAAA.SelectedValue.ToString()
        ' The month comes from the item's text, not a value, and is pasted into the date string
        ' below.
        Dim RadDropPeriodMMValues As String = RadDropPeriodMM.SelectedItem.ToString()

        SearchVal = SearchTxt.Text

        'Start Clear Grid
        Dim currentRow As Integer
        Dim sqlcomm3 As New MySqlCommand
        Dim omments As String

        ' Clearing the columns and unbinding first means an empty search leaves an empty grid
        ' rather than the previous result.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing
        ' Shows progress in the parent window's status label, which is set back to "..." after
        ' binding.
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        ' Inner joins link each detail line to its product view, supplier, header, status,
        ' customer, user and carrier, so a line missing any of these is dropped. Location, order
        ' type and payment are left joins and may be null. Customers 23 and 27 take the carrier
        ' name from the header's shipment_provider. The detail's flag, shown as purchase_order_id,
        ' selects the purchase line together with product_id, and LIMIT 1 keeps one row. The
        ' trailing dates are the newest tracking entries with status 7, 2 and 11. The final 1=1
        ' lets each filter start with AND.
        sqlcomm3.CommandText = "select `sod`.`sale_order_detail_id`                                                           AS `sale_order_detail_id`,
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
           (IF(isnull(`soh`.`tracking_number`), 'NA', `soh`.`tracking_number`)) AS `tracking_number`,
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
           (SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 7 ORDER BY xt.date_created DESC LIMIT 1) as date_printed,
                                (SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 2 ORDER BY xt.date_created DESC LIMIT 1) as date_packed,
                                (SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 11 ORDER BY xt.date_created DESC LIMIT 1) as date_shipped
    from ((((((((((`sale_order_detail` `sod` join `mu_v_productinfo_wo_stock` `p` on `sod`.`product_id` = `p`.`product_id`) join `supplier` `s` on `p`.`supplier_id` = `s`.`supplier_id`) join `sale_order_header` `soh` on `sod`.`sale_order_id` = `soh`.`sale_order_id`) join `sale_order_status` `sos` on `sod`.`sale_order_status_id` = `sos`.`sale_order_status_id`) join `customer` `c` on `soh`.`customer_id` = `c`.`customer_id`) join `user` `u` on `soh`.`user_id` = `u`.`user_id`) join `carrier` on `carrier`.`carrier_id` = `soh`.`carrier_id`) left join `mu_v_locationinfo` `w` on `w`.`location_id` = `soh`.`warehouse_id`) left join `sale_order_type` `sot` on `sot`.`sale_order_type_id` = `soh`.`sale_order_type_id`)
             left join `sale_order_payment_list` `sopl` on `sopl`.`payment_id` = `soh`.`payment_id`)
    where 1=1 "

        ' The free-text search runs only when the text is longer than three characters. The text
        ' is split on commas and each part becomes its own parameter, so "100,200" produces
        ' "@search0,@search1" for the exact-match IN lists on order id, purchase order id and
        ' channel reference. The whole unsplit text is the LIKE pattern for seller SKU, product
        ' name and tracking number.
        If (Len(SearchVal) > 3) Then
            Dim SearchParams As New List(Of String)
            Dim SearchParts As String() = SearchVal.Split(","c)
            For idx As Integer = 0 To SearchParts.Length - 1
                SearchParams.Add("@search" & idx)
                sqlcomm3.Parameters.AddWithValue("@search" & idx, SearchParts(idx))
            Next
            Dim SearchList As String = String.Join(",", SearchParams)
            sqlcomm3.Parameters.AddWithValue("@searchLike", SearchVal)
            ' CONCAT wraps the LIKE parameter with % on both sides, so the text matches anywhere
            ' inside those fields.
            sqlcomm3.CommandText &= " AND (sod.sale_order_id in (" & SearchList & ") OR sod.flag in (" & SearchList & ") OR soh.reference_order_number in (" & SearchList & ") OR p.seller_sku like CONCAT('%', @searchLike, '%') OR p.product_name like CONCAT('%', @searchLike, '%') OR soh.tracking_number like CONCAT('%', @searchLike, '%'))"
        End If

        ' The ids are pasted into the SQL as text. A lone "0" means only the placeholder was
        ' chosen, so no customer condition is added.
        If (Len(CustomerIdValues) > 0) And (CustomerIdValues <> "0") Then
            sqlcomm3.CommandText &= " AND soh.customer_id in (" & CustomerIdValues & ")"
        End If
        ' Same rule for suppliers, matched on the product's supplier rather than anything on the
        ' order.
        If (Len(SupplierIdValues) > 0) And (SupplierIdValues <> "0") Then
            sqlcomm3.CommandText &= " AND p.supplier_id in (" & SupplierIdValues & ")"
        End If

        ' This filter uses the detail line's status, not a status on the order header.
        If (Len(SaleOrderStatusIdValues) > 0) And (SaleOrderStatusIdValues <> "0") Then
            sqlcomm3.CommandText &= " AND sod.sale_order_status_id in (" & SaleOrderStatusIdValues & ")"
        End If


        ' Zero means all types. Any other id is appended as a plain number.
        If (OrderTypeVal <> 0) Then
            sqlcomm3.CommandText &= " AND soh.sale_order_type_id = " & OrderTypeVal
        End If

        ' The names are matched against both the header's shipping_substatus and shipping_status,
        ' so a match on either one keeps the line.
        If (Len(ChannelStatusLBValues) > 0) And (ChannelStatusLBValues <> "0") Then
            If ChannelStatusLBValues <> "--Todos--'" Then
                sqlcomm3.CommandText &= " AND (soh.shipping_substatus IN ('" & ChannelStatusLBValues & ") OR `soh`.`shipping_status` in ('" & ChannelStatusLBValues & ") )  "
            End If
        End If

        ' Builds the first day of the chosen month from the year value and the month text, then
        ' adds one month to get the exclusive end.
        Dim myDate51 As Date = Convert.ToDateTime(RadDropPeriodAAAAValues + "-" + RadDropPeriodMMValues + "-01")
        Dim myDate52 As Date = myDate51.AddMonths(+1)

        ' Both bounds are moved back five hours before formatting. The resulting range runs from
        ' 19:00 on the day before the month starts up to, but not including, 19:00 on the month's
        ' last day. Note that myDate511 ends up as the upper bound and myDate521 as the lower.
        Dim myDate511 As Date = myDate52.AddHours(-5)
        Dim myDate521 As Date = myDate51.AddHours(-5)

        ' "H" writes the hour without a leading zero. Both bounds are pasted into the SQL as
        ' quoted literals in this format.
        Dim fromdate As String = String.Format("{0:yyyy-MM-dd H:mm:ss}", myDate521)
        Dim todate As String = String.Format("{0:yyyy-MM-dd H:mm:ss}", myDate511)

        ' This range is always applied, so a result never spans more than one chosen month.
        sqlcomm3.CommandText &= " AND sod.date_add>='" & fromdate & "' AND sod.date_add<'" & todate & "'"
        ' This product id is always excluded, whatever the other filters say.
        sqlcomm3.CommandText &= " AND p.product_id <> 30100"
        ' Ordering by order id keeps all lines of one order next to each other, in the grid and in
        ' the export.
        sqlcomm3.CommandText &= " ORDER BY sod.sale_order_id"

        Dim ds As DataSet
        ds = ModelMain._GetDataSet(sqlcomm3, "ds_orderlist")
        ' If zero rows come back, the method shows the message and returns before any columns are
        ' built, leaving the grid cleared as above.
        currentRow = ds.Tables(0).Rows.Count

        If currentRow <= 0 Then
            GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Return
        Else
            ' The row count goes into the group box caption once the grid is set up.
            omments = "Resultado: " & currentRow & " registros"
        End If

        GroupBox2.Text = omments
        ' With AutoGenerateColumns off, only the columns set up below appear, each tied to a query
        ' column through DataPropertyName.
        DataGridView1.AutoGenerateColumns = False
        ' Creates 42 plain text columns at indexes 0 to 41. Inserting the checkbox at index 0
        ' below shifts them to 1 to 42, which is why the setup runs from Columns(1) to
        ' Columns(42).
        DataGridView1.ColumnCount = 42

        'Add CheckBox
        Dim chk As New DataGridViewCheckBoxColumn
        chk.HeaderText = ""
        chk.Width = 25
        chk.Name = "chk"
        ' The checkbox column is unbound and named "chk". The select-all links set it by that
        ' name, and the export reads it as Cells(0) to decide which rows to write.
        DataGridView1.Columns.Insert(0, chk)

        ' The Name given to each column is what CellFormatting, _getTotals and the export header
        ' use, so these names must stay in step with those lookups.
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
        DataGridView1.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(8).Resizable = DataGridViewTriState.[True]

        DataGridView1.Columns(9).Name = "supplier_name"
        DataGridView1.Columns(9).HeaderText = "Proveedor"
        DataGridView1.Columns(9).DataPropertyName = "supplier_name"
        DataGridView1.Columns(9).ReadOnly = True
        DataGridView1.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(9).Resizable = DataGridViewTriState.[True]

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

        DataGridView1.Columns(18).Name = "carrier_shipping_status"
        DataGridView1.Columns(18).HeaderText = "EstatusPaqueteria"
        DataGridView1.Columns(18).DataPropertyName = "carrier_shipping_status"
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

        DataGridView1.Columns(21).Name = "customer_id"
        DataGridView1.Columns(21).HeaderText = "CustomerId"
        DataGridView1.Columns(21).DataPropertyName = "customer_id"
        DataGridView1.Columns(21).Width = 10
        DataGridView1.Columns(21).ReadOnly = True
        ' Hidden columns stay bound but the export skips them, since it writes only visible
        ' columns.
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

        ' Holds unit price with tax times quantity, computed in the query. _getTotals sums this
        ' column by its name.
        DataGridView1.Columns(34).Name = "total_price_tax_inc"
        DataGridView1.Columns(34).HeaderText = "PVPTotal"
        DataGridView1.Columns(34).DataPropertyName = "total_price_tax_inc"
        DataGridView1.Columns(34).Width = 10
        DataGridView1.Columns(34).ReadOnly = True
        DataGridView1.Columns(34).Visible = True

        ' The query always returns '0' here, and likewise for shipping_amount below.
        DataGridView1.Columns(35).Name = "comission"
        DataGridView1.Columns(35).HeaderText = "ComisionVenta"
        DataGridView1.Columns(35).DataPropertyName = "comission"
        DataGridView1.Columns(35).Width = 10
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

        ' Its value drives the background color of the order id cell in CellFormatting.
        DataGridView1.Columns(38).Name = "mediation_status"
        DataGridView1.Columns(38).HeaderText = "mediation_status"
        DataGridView1.Columns(38).DataPropertyName = "mediation_status"
        DataGridView1.Columns(38).Width = 10
        DataGridView1.Columns(38).ReadOnly = True
        DataGridView1.Columns(38).Visible = True

        DataGridView1.Columns(39).Name = "payment_name"
        DataGridView1.Columns(39).HeaderText = "FormaPago"
        DataGridView1.Columns(39).DataPropertyName = "payment_name"
        DataGridView1.Columns(39).Width = 10
        DataGridView1.Columns(39).ReadOnly = True
        DataGridView1.Columns(39).Visible = True

        DataGridView1.Columns(40).Name = "date_printed"
        DataGridView1.Columns(40).HeaderText = "FechaImpresion"
        DataGridView1.Columns(40).DataPropertyName = "date_printed"
        DataGridView1.Columns(40).Width = 70
        DataGridView1.Columns(40).ReadOnly = True

        DataGridView1.Columns(41).Name = "date_packed"
        DataGridView1.Columns(41).HeaderText = "FechaEmpaque"
        DataGridView1.Columns(41).DataPropertyName = "date_packed"
        DataGridView1.Columns(41).Width = 70
        DataGridView1.Columns(41).ReadOnly = True

        DataGridView1.Columns(42).Name = "date_shipped"
        DataGridView1.Columns(42).HeaderText = "FechaEmbarque"
        DataGridView1.Columns(42).DataPropertyName = "date_shipped"
        DataGridView1.Columns(42).Width = 70
        DataGridView1.Columns(42).ReadOnly = True

        ' Binding happens after the columns exist so each one picks up its DataPropertyName.
        DataGridView1.DataSource = ds.Tables(0)
        MDIParent1.MDIMessage_lbl.Text = "..."

        ' Runs after binding because it sums the grid rows, not the dataset.
        _getTotals()
        'Finish SearchWarehouseDeliveryOrderList

    End Sub
    ''' <summary>
    ''' Sums the total_price_tax_inc cell of every grid row, counting DBNull as zero. It shows the
    ''' sum with group separators and two decimals, for example 1234.5 as "1,234.50" under a culture
    ''' that groups with commas.
    ''' </summary>
    Private Sub _getTotals()
        'Start getTotals
        Dim totalItems As Decimal = 0
        For row = 0 To DataGridView1.Rows.Count - 1
            If IsDBNull(DataGridView1.Rows(row).Cells("total_price_tax_inc").Value) Then
                totalItems += 0
            Else
                ' The cell value is an Object, and adding it to the Decimal relies on late-bound
                ' conversion.
                totalItems += DataGridView1.Rows(row).Cells("total_price_tax_inc").Value
            End If
        Next
        TXTTotalAmount.Text = totalItems.ToString("0,0.00")
        'Finish getTotals
    End Sub

    ''' <summary>
    ''' Runs for every cell each time it is drawn, so colors follow the current row data. Each block
    ''' first checks that its column exists, because looking up a missing name returns Nothing.
    ''' Header cells, at row index -1, are skipped.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting
        Dim dDays As String

        If e.RowIndex >= 0 Then

            If DataGridView1.Columns("mediation_status") Is Nothing Then
            Else
                ' Convert.ToString turns DBNull into an empty string, so lines without a mediation
                ' status fall through to the white case.
                Dim tt As String = Convert.ToString(DataGridView1.Rows(e.RowIndex).Cells("mediation_status").Value)
                ' Open claims or disputes turn red, closed ones yellow, and returns blue. Any
                ' other value is set back to white explicitly, because a cell style keeps its last
                ' color otherwise.
                If ((tt = "claim_opened" Or tt = "dispute_opened")) Then

                    DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.IndianRed
                ElseIf ((tt = "claim_closed" Or tt = "dispute_closed")) Then

                    DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.LightYellow
                ElseIf (tt = "return_opened" Or tt = "return_closed") Then

                    DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.LightSkyBlue
                Else

                    DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.White
                End If
            End If

            ' Colors the DaysDiff cell from the timing text. The search builds neither column, so
            ' this block acts only on a grid that carries them.
            If DataGridView1.Columns("timing") Is Nothing Then
            Else
                If Not IsDBNull(DataGridView1.Rows(e.RowIndex).Cells("timing").Value) Then

                    dDays = DataGridView1.Rows(e.RowIndex).Cells("timing").Value

                    If dDays = "Vencida" Then

                        DataGridView1.Rows(e.RowIndex).Cells("DaysDiff").Style.BackColor = Color.Red
                    ElseIf dDays = "Por Vencer" Then
                        DataGridView1.Rows(e.RowIndex).Cells("DaysDiff").Style.BackColor = Color.Yellow
                    Else
                        DataGridView1.Rows(e.RowIndex).Cells("DaysDiff").Style.BackColor = Color.White

                    End If

                End If

            End If

            ' Kit lines, where is_kit is 1, get beige SKU and name cells. Other lines are set back
            ' to white.
            If DataGridView1.Columns("is_kit") Is Nothing Then
            Else
                If Not IsDBNull(DataGridView1.Rows(e.RowIndex).Cells("is_kit").Value) Then

                    Dim is_kit As Integer
                    is_kit = DataGridView1.Rows(e.RowIndex).Cells("is_kit").Value

                    If is_kit = 1 Then

                        DataGridView1.Rows(e.RowIndex).Cells("seller_sku").Style.BackColor = Color.Beige
                        DataGridView1.Rows(e.RowIndex).Cells("product_name").Style.BackColor = Color.Beige
                    Else
                        DataGridView1.Rows(e.RowIndex).Cells("seller_sku").Style.BackColor = Color.White
                        DataGridView1.Rows(e.RowIndex).Cells("product_name").Style.BackColor = Color.White
                    End If

                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Ticks every row's checkbox so the export writes all of them.
    ''' </summary>
    Private Sub LinkSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        Dim RowQty As Integer = DataGridView1.Rows.Count - 1
        For row = 0 To RowQty
            DataGridView1.Rows(row).Cells("chk").Value = True
        Next
    End Sub

    ''' <summary>
    ''' Clears every row's checkbox, after which an export writes only the header line.
    ''' </summary>
    Private Sub LinkUnselectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        Dim RowQty As Integer = DataGridView1.Rows.Count - 1
        For row = 0 To RowQty
            DataGridView1.Rows(row).Cells("chk").Value = False
        Next
    End Sub


    ''' <summary>
    ''' Writes the ticked grid rows to a semicolon-separated text file in a fixed folder, then opens
    ''' that folder. The file name carries the current time to the second, so exports made in
    ''' different seconds never overwrite each other.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim nowdate As Date = Date.Now
        Dim fpath As String = "C:\MerchantExportCOL"

        ' Creates the folder on first use so that CreateText below has a place to write.
        If IO.Directory.Exists(fpath) = False Then
            IO.Directory.CreateDirectory(fpath)
        End If

        Dim UserFile As IO.StreamWriter
        UserFile = IO.File.CreateText(fpath & "\bitacora_ventas_" & nowdate.ToString("yyyyMMddHHmmss") & ".txt")

        Dim strcell As String
        Dim delimiter As String = ";"

        'txt file
        Dim columnsCounter As Integer = DataGridView1.Columns.Count - 1
        Dim stringtowrite As String = ""

        ' Header names come from each column's Name, not its HeaderText, so they match the query
        ' column names. The visible checkbox column comes first as "chk".
        Dim includeColumnHeaders As Boolean = True
        If includeColumnHeaders = True Then
            For i = 0 To columnsCounter

                If DataGridView1.Columns(i).Visible = True Then

                    ' A delimiter follows each visible column whose index is below the last one.
                    ' Because the last column, date_shipped, is visible, no line ends with a
                    ' trailing separator.
                    stringtowrite += Replace(DataGridView1.Columns(i).Name, delimiter, "") & IIf(i < columnsCounter, delimiter, "")
                End If
            Next


            UserFile.WriteLine(stringtowrite)
        End If


        For row As Integer = 0 To DataGridView1.Rows.Count - 1
            ' Cells(0) is the checkbox. An untouched cell holds Nothing, which If treats as False,
            ' so only ticked rows are written.
            If DataGridView1.Rows(row).Cells(0).Value Then

                stringtowrite = ""
                For i = 0 To columnsCounter
                    'obtener el nombre de la columna para verificar si esta visible'

                    If DataGridView1.Columns(i).Visible = True Then
                        ' Null or empty cells are written as the text NA, so every field position
                        ' keeps a value.
                        If IsDBNull(DataGridView1.Rows(row).Cells(i).Value) Or IsNothing(DataGridView1.Rows(row).Cells(i).Value) Then
                            stringtowrite += Replace("NA", delimiter, "") & IIf(i < columnsCounter, delimiter, "")
                        Else
                            strcell = DataGridView1.Rows(row).Cells(i).Value.ToString
                            ' Line breaks inside values are removed so each grid row stays on one
                            ' line of the file. Semicolons are also stripped, so a value can never
                            ' split into extra fields.
                            strcell = strcell.Replace(vbCr, "")
                            strcell = strcell.Replace(vbLf, "")

                            stringtowrite += Replace(strcell, delimiter, "") & IIf(i < columnsCounter, delimiter, "")
                        End If

                    End If
                Next
                ' Each ticked row is written as soon as its line is complete.
                UserFile.WriteLine(stringtowrite)
            End If

        Next


        ' Closing flushes the writer, and only then is the whole file on disk.
        UserFile.Close()
        MsgBox("Se exporto correctamente")

        ' Opens the export folder through the shell so the user can find the new file.
        Process.Start("C:\MerchantExportCOL")

    End Sub
End Class
