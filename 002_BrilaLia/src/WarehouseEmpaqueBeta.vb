' Runs a packing station in two scan stages and groups shipped records into cut-off batches, one
' carrier at a time. A tracking scan is cleaned and cut into a lookup key, and its length decides
' the carrier name. The key is checked against earlier shipments and then resolved to the order's
' detail lines, either directly by tracking or shipping id number or through the shipping label
' table. Those lines fill DataGridView1, with each kit expanded into its components. Item scans
' count barcodes against each row's quantity, and once every row is complete the lines get status
' 2 and rows are written to m_order_shipping, plus any extra labels a multi-label order needs. The
' read-only flags on TrackingNumberTXT and ItemTxt switch the two stages; _clearAlerts returns to
' the first, _getTotalShippedOrders refreshes the counters, and each cut-off button stamps one
' carrier's unbatched rows with a new batch value and prints them.
Imports MySqlConnector
Imports Telerik.WinControls

Public Class WarehouseEmpaqueBeta
    ''' <summary>
    ''' Look-back window in days, read once at load from configuration. Both detail queries keep
    ''' only lines whose date_add falls within it, so it must be loaded before any tracking scan is
    ''' handled.
    ''' </summary>
    Dim dias_validaciones_empaque As Integer
    ''' <summary>
    ''' Starts the form in the tracking stage with the item box locked, fills the counters, then
    ''' reads the window. A missing configuration row makes Rows(0) throw here, and a non-numeric
    ''' value fails the conversion to Integer.
    ''' </summary>
    Private Sub WarehouseEmpaqueBeta_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cmd_get_dias As New MySqlCommand
        ItemTxt.ReadOnly = True
        TrackingNumberTXT.Focus()
        _getTotalShippedOrders()

        cmd_get_dias.CommandText = "SELECT value FROM m_configuration WHERE name = 'DIAS_VALIDACIONES_EMPAQUE' ;"
        Dim ds_config As System.Data.DataSet = _GetDataSet(cmd_get_dias, "ds_config")
        ' The value is converted from its string form on assignment. Later it is concatenated as a
        ' day count into both detail queries.
        dias_validaciones_empaque = ds_config.Tables(0).Rows(0)("value").ToString
    End Sub

    ''' <summary>
    ''' Refreshes both read-outs for the warehouse in the first row of ds_userinfo. One is the
    ''' number of distinct tracking numbers not yet cut into a batch (batch NULL or '0'); the other
    ''' is the five most recently created shipment rows. Rows sharing a tracking number count once,
    ''' so three records under one number add 1.
    ''' </summary>
    Private Sub _getTotalShippedOrders()
        Dim cmd_count As New MySqlCommand
        cmd_count.CommandText = "SELECT count(DISTINCT tracking_number) as contador FROM  m_order_shipping WHERE warehouse_id = " & ds_userinfo.Tables(0).Rows(0)("warehouse_id").ToString + " AND (batch IS NULL OR batch = '0');"
        Dim count As Integer = _execScalar(cmd_count)
        If IsDBNull(count) Then
            TotalCountTXT.Text = 0
        Else
            TotalCountTXT.Text = count
        End If

        ' The recent list is rebuilt from scratch on each call, so rows never pile up across
        ' refreshes.
        DataGridView2.Rows.Clear()
        ' This query ignores batch, so rows already cut into a batch can still appear among the
        ' five.
        cmd_count.CommandText = "SELECT * FROM m_order_shipping WHERE warehouse_id = " & ds_userinfo.Tables(0).Rows(0)("warehouse_id").ToString + " ORDER BY date_created DESC LIMIT 5;"
        Dim ds As System.Data.DataSet = _GetDataSet(cmd_count, "count_order_ds")

        If ds.Tables(0).Rows.Count <> 0 Then
            Dim var_row As DataRow

            For Each var_row In ds.Tables(0).Rows
                ' Each record fills three columns in order: sale order, tracking number, carrier.
                ' A kit or multi-line order can therefore show several rows with the same tracking
                ' number.
                Dim row As String() = New String() {var_row("sale_order_id"), var_row("tracking_number"), var_row("carrier_name")}
                DataGridView2.Rows.Add(row)
            Next var_row
        End If
    End Sub

    ''' <summary>
    ''' Returns the form to the tracking stage: the tracking box becomes editable and focused, the
    ''' item box is locked, the grid and order labels are reset, and both multi-label indicators are
    ''' hidden. GroupBox2's caption, CustomerIDLBL, TrackingNumberLbl and AvoidPackingCountFlagLbl
    ''' keep their last values until the next accepted tracking scan overwrites them.
    ''' </summary>
    Private Sub _clearAlerts()
        TrackingNumberTXT.Text = ""
        TrackingNumberTXT.ReadOnly = False
        TrackingNumberTXT.Focus()
        ErrorLbl.Text = ""
        ItemTxt.Text = ""
        ItemTxt.BackColor = Color.White
        ItemTxt.ReadOnly = True
        DataGridView1.Rows.Clear()
        CustomerNameLBL.Text = "..."
        CarrierNameLbl.Text = "..."
        ReferenceOrderNumberLBL.Text = "..."
        TotalQuantityLbl.Text = "0"
        ScannedQuantityLbl.Text = "0"
        MultiguiaFlagLbl.Text = "0"
        MultiguiaFlagTextLbl.Visible = False
        MultiguiaContLbl.Text = "0"
        MultiguiaContLbl.Visible = False
    End Sub

    ''' <summary>
    ''' Handles the first stage on Enter. It cleans the scan, derives a key and carrier name from
    ''' its length, rejects keys already shipped and cancelled orders, and loads the order lines
    ''' into the grid before handing focus to ItemTxt. Every failure, whether thrown here or raised
    ''' by the database helpers, lands in the Catch block, which sounds the alarm, shows the message
    ''' and empties the box for a rescan.
    ''' </summary>
    Private Sub TrackingNumberTXT_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TrackingNumberTXT.KeyPress
        Try
            Dim row_grid As String()
            Dim idx As Integer
            Dim total_quantity_grid As Integer
            Dim sale_order_id As String
            Dim reference As String
            Dim tracking_number_exception As String
            Dim multiguia_flag As Integer
            Dim avoid_packing_count As Integer
            Dim customer_name As String
            Dim customer_id As Integer
            Dim is_kit As Integer
            Dim sale_order_detail_status_id As Integer
            Dim shipping_status As String

            ' Only Enter triggers the lookup; other keys pass through untouched, so the scanner's
            ' characters build up in the box first.
            If e.KeyChar = Convert.ToChar(Keys.Return) Then
                DataGridView1.Rows.Clear()
                Dim cmd As New MySqlCommand
                Dim contador_productos As Integer = 0
                ' Spaces are removed before any length test, so a scan of '12345 67890' is handled
                ' as 10 characters.
                TrackingNumberTXT.Text = TrackingNumberTXT.Text.Replace(" ", String.Empty)
                ' A read containing any of these six words, compared case-insensitively, is
                ' dropped silently with no alarm, and the box is left empty for the next scan.
                If TrackingNumberTXT.Text.IndexOf("Peso", StringComparison.CurrentCultureIgnoreCase) >= 0 Or TrackingNumberTXT.Text.IndexOf("Zona", StringComparison.CurrentCultureIgnoreCase) >= 0 Or TrackingNumberTXT.Text.IndexOf("Servicio", StringComparison.CurrentCultureIgnoreCase) >= 0 Or TrackingNumberTXT.Text.IndexOf("Municipio", StringComparison.CurrentCultureIgnoreCase) >= 0 Or TrackingNumberTXT.Text.IndexOf("Estado", StringComparison.CurrentCultureIgnoreCase) >= 0 Or TrackingNumberTXT.Text.IndexOf("Entrega", StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                    TrackingNumberTXT.Text = String.Empty
                    Exit Sub
                End If
                Dim text_lenght As Integer = TrackingNumberTXT.Text.Length
                Dim tracking_number_txt As String
                Dim carrier As String
                ' An empty box after cleaning goes to the Catch block as an invalid label.
                If text_lenght = 0 Then
                    Throw New Exception("Guia invalida")
                End If

                ' A scan containing this fixed marker is taken whole under its own carrier name,
                ' whatever its length; only other scans reach the length switch.
                If TrackingNumberTXT.Text.ToString.Contains("BTMKZ") Then
                    carrier = "BigTicket"
                    tracking_number_txt = TrackingNumberTXT.Text.ToString
                Else
                    ' The length alone picks the carrier name and how the key is cut from the
                    ' scan. Any length without a case gets the fallback carrier 'Otro' and keeps
                    ' the scan unchanged.
                    Select Case (text_lenght)
                        Case 10
                            tracking_number_txt = TrackingNumberTXT.Text
                            If tracking_number_txt.Length = 10 Then
                                tracking_number_txt = TrackingNumberTXT.Text
                            End If
                            carrier = "SERVIENTREGA"

                        Case 11
                            tracking_number_txt = TrackingNumberTXT.Text
                            carrier = "MELI"

                        Case 13


                        Case 12
                            tracking_number_txt = TrackingNumberTXT.Text
                            carrier = "ENVIA"


                        ' For 15 characters, the first '7' is removed and then the last three
                        ' characters are dropped. For example, 123745678901234 loses the '7' at
                        ' index 3 to become 12345678901234 (14 characters), then keeps its first
                        ' 11: 12345678901. The carrier is set only when 11 characters remain;
                        ' without any '7' the key is 12 characters and the carrier stays Nothing.
                        Case 15
                            Dim gfg As String = TrackingNumberTXT.Text
                            tracking_number_txt = gfg
                            Dim SearchResult As Integer = gfg.IndexOf("7")
                            If SearchResult <> -1 Then
                                tracking_number_txt = gfg.Remove(SearchResult, 1)
                            End If
                            If tracking_number_txt.Length > 3 Then
                                tracking_number_txt = tracking_number_txt.Substring(0, tracking_number_txt.Length - 3)
                            End If

                            If tracking_number_txt.Length = 11 Then
                                carrier = "COORDINADORA"
                            End If


                        Case 18
                            tracking_number_txt = TrackingNumberTXT.Text
                            carrier = "FALABELLA"

                        ' A 26-character scan keeps 12 characters starting at index 11.
                        ' Substring(11, 26 - 14) covers indexes 11 through 22, dropping 11 leading
                        ' and 3 trailing characters.
                        Case 26

                            tracking_number_txt = TrackingNumberTXT.Text
                            If tracking_number_txt.Length = 26 Then
                                tracking_number_txt = tracking_number_txt.Substring(11, tracking_number_txt.Length - 14)
                            Else
                                If tracking_number_txt.Length = 12 Then
                                    tracking_number_txt = TrackingNumberTXT.Text
                                End If
                            End If
                            carrier = "DEPRISA"


                        Case Else
                            tracking_number_txt = TrackingNumberTXT.Text
                            carrier = "Otro"

                    End Select
                End If

                ' _validTrackingNumber returns False when the key is already recorded as shipped,
                ' so the same label cannot be packed twice.
                If _validTrackingNumber(tracking_number_txt, carrier) = False Then
                    Throw New Exception("Guia Duplicada")
                End If

                ' Finds the order lines whose header carries the key as either its tracking number
                ' or its shipping id number, within the configured window. The window is
                ' concatenated into the text, while the key goes in as a parameter. The inner
                ' joins to user and sale order type drop any line whose header lacks either match.
                cmd.CommandText = "select 
                                    	`a`.`sale_order_detail_id` AS `sale_order_detail_id`,
		                            `a`.`sale_order_id` AS `sale_order_id`,
		                            `a`.`product_id` AS `product_id`,
		                            `c`.`supplier_id` AS `supplier_id`,
		                            `d`.`supplier_name` AS `supplier_name`,
		                            `c`.`product_name` AS `product_name`,
		                            `c`.`codebar` AS `codebar`,
		                            `c`.`reference` AS `reference`,
		                            `c`.`partnumber` AS `partnumber`,
		                            `c`.`cost_tax_inc` AS `product_unit_cost_tax_inc`,
		                            `c`.`cost_tax_exc` AS `product_cost_tax_exc`,
		                            `a`.`sale_order_status_id` AS `sale_order_detail_status_id`,
		                            `b`.`status_name` AS `sale_order_detail_status_name`,
		                            `a`.`quantity` AS `quantity`,
		                            `a`.`unit_price_tax_inc` AS `sale_unit_price_tax_inc`,
		                            `a`.`unit_price_tax_exc` AS `sale_unit_price_tax_exc`,
		                            `a`.`unit_cost_tax_inc` AS `sale_unit_cost_tax_inc`,
		                            `a`.`unit_cost_tax_exc` AS `sale_unit_cost_tax_exc`,
		                            `a`.`date_add` AS `date_add`,
		                            `a`.`flag` AS `flag`,
		                            `e`.`customer_id` AS `customer_id`,
		                            `f`.`customer_name` AS `customer_name`,
		                            `e`.`user_id` AS `user_id`,
		                            `g`.`user_name` AS `user_name`,
		                            `e`.`sale_order_type_id` AS `sale_order_type_id`,
		                            `h`.`order_sale_name` AS `sale_order_type_name`,
		                            `e`.`date_add` AS `sale_order_header_date_add`,
		                            `e`.`linio_order_number` AS `linio_order_number`,
		                            `e`.`ml_order_number` AS `ml_order_number`,
		                            `c`.`seller_sku` AS `seller_sku`,
		                            `e`.`tracking_number_exception` AS `tracking_number_exception`,
		                            `e`.`reference_order_number` AS `reference_order_number`,
		                            `e`.`channel_id` AS `channel_id`,
		                            `a`.`combination` AS `combination`,
		                            `e`.`tracking_number` AS `tracking_number`,
		                            `e`.`shipping_recipient` AS `shipping_recipient`,
		                            `e`.`shipping_id_number` AS `shipping_id_number`,
		                            `e`.`shipping_address1` AS `shipping_address1`,
		                            `e`.`shipping_address2` AS `shipping_address2`,
		                            `e`.`shipping_city` AS `shipping_city`,
		                            `e`.`shipping_state` AS `shipping_state`,
		                            `e`.`shippinig_statecode` AS `shippinig_statecode`,
		                            `e`.`shipping_zipcode` AS `shipping_zipcode`,
		                            `e`.`shipping_neighborhood` AS `shipping_neighborhood`,
		                            `e`.`shipping_municipality` AS `shipping_municipality`,
		                            `e`.`shipping_phone` AS `shipping_phone`,
		                            `e`.`comments` AS `comments`,
		                            `c`.`weight` AS `weight`,
		                            `c`.`v_weight` AS `v_weight`,
		                            `c`.`height` AS `height`,
		                            `c`.`width` AS `width`,
		                            `c`.`length` AS `length`,
		                            ( CASE WHEN ( `e`.`shipping_substatus` = 'buffered' ) THEN 'buffered' WHEN ( `e`.`shipping_substatus` = 'manufacturing' ) THEN 'manufacturing' ELSE `e`.`shipping_status` END ) AS `shipping_status`,
		                            `c`.`category_id` AS `category_id`,
		                            `e`.`shipment_provider` AS `shipment_provider`,
		                            `e`.`mediation_status` AS `mediation_status`,
		                            `e`.`count_items` AS `count_items`,
		                            `e`.`location_id` AS `location_id`,
		                            `e`.`multiguia_flag` AS `multiguia_flag`,
		                            `c`.`avoid_packing_count` AS `avoid_packing_count`,
		                            `e`.`canceled_comments` AS `canceled_comments`,
		                            `c`.`product_real_cost` AS `product_real_cost`,
		                            `e`.`carrier_shipping_status` AS `carrier_shipping_status`,
		                            `e`.`warehouse_id` AS `warehouse_id`,
		                            `c`.`package_quantity` AS `package_quantity`,
		                            `c`.`is_kit` AS `is_kit`   
                        from `sale_order_detail` `a` 
                        left join `sale_order_status` `b` on `a`.`sale_order_status_id` = `b`.`sale_order_status_id` 
                        left join `product` `c` on `a`.`product_id` = `c`.`product_id` 
                        left join `supplier` `d` on `c`.`supplier_id` = `d`.`supplier_id` 
                        left join `sale_order_header` `e` on `a`.`sale_order_id` = `e`.`sale_order_id` 
                        left join `customer` `f` on `e`.`customer_id` = `f`.`customer_id` 
                        join `user` `g` on `e`.`user_id` = `g`.`user_id` 
                        join `sale_order_type` `h` on `h`.`sale_order_type_id` = `e`.`sale_order_type_id` WHERE a.date_add>=DATE_SUB(CURDATE(), INTERVAL " & dias_validaciones_empaque & " DAY) and (e.tracking_number = @tracking_number OR e.shipping_id_number = @tracking_number)"
                ' Both detail lookups go through clsConexion.TraeDataTable with an explicit
                ' parameter array instead of parameters on cmd.
                Dim conexionBLL = New MerchantBLLWPF.Modelos.clsConexion()
                ' Returns one row per order line. Several headers matching the same key would all
                ' add their lines to the grid.
                Dim ds As DataTable = conexionBLL.TraeDataTable(cmd.CommandText, New MySqlParameter() {New MySqlParameter("@tracking_number", tracking_number_txt)}, CommandType.Text)
                Dim count_result As Integer = ds.Rows.Count

                ' With no direct match, the key is searched among the generated shipping labels,
                ' which also covers the additional labels of multi-label orders.
                If count_result <= 0 Then
                    'aqui ingresan las guias repetidas
                    cmd.CommandText = "SELECT * FROM shipping_label_info WHERE tracking_number = @tracking_number and date_created>='2021-01-01' "
                    ' The parameter goes on cmd itself because _GetDataTable receives the command
                    ' object, unlike the TraeDataTable calls, which take their parameters
                    ' separately.
                    cmd.Parameters.AddWithValue("@tracking_number", tracking_number_txt)
                    Dim ds_shipping_label As DataTable = _GetDataTable(cmd)
                    ' A Nothing result from the helper counts as zero rows, so it also ends in
                    ' 'Guia No Existe'.
                    If ds_shipping_label Is Nothing Then
                        count_result = 0
                    Else
                        count_result = ds_shipping_label.Rows.Count
                    End If
                    If count_result <= 0 Then
                        Throw New Exception("Guia No Existe")
                    End If

                    ' If the key appears on several labels, only the first label row's order is
                    ' used.
                    sale_order_id = ds_shipping_label.Rows(0)("sale_order_id")

                    ' Same column list as the direct lookup, but selected by the label's sale
                    ' order id and still limited to the configured window.
                    cmd.CommandText = "select 
	                                `a`.`sale_order_detail_id` AS `sale_order_detail_id`,
	                                `a`.`sale_order_id` AS `sale_order_id`,
	                                `a`.`product_id` AS `product_id`,
	                                `c`.`supplier_id` AS `supplier_id`,
	                                `d`.`supplier_name` AS `supplier_name`,
	                                `c`.`product_name` AS `product_name`,
	                                `c`.`codebar` AS `codebar`,
	                                `c`.`reference` AS `reference`,
	                                `c`.`partnumber` AS `partnumber`,
	                                `c`.`cost_tax_inc` AS `product_unit_cost_tax_inc`,
	                                `c`.`cost_tax_exc` AS `product_cost_tax_exc`,
	                                `a`.`sale_order_status_id` AS `sale_order_detail_status_id`,
	                                `b`.`status_name` AS `sale_order_detail_status_name`,
	                                `a`.`quantity` AS `quantity`,
	                                `a`.`unit_price_tax_inc` AS `sale_unit_price_tax_inc`,
	                                `a`.`unit_price_tax_exc` AS `sale_unit_price_tax_exc`,
	                                `a`.`unit_cost_tax_inc` AS `sale_unit_cost_tax_inc`,
	                                `a`.`unit_cost_tax_exc` AS `sale_unit_cost_tax_exc`,
	                                `a`.`date_add` AS `date_add`,
	                                `a`.`flag` AS `flag`,
	                                `e`.`customer_id` AS `customer_id`,
	                                `f`.`customer_name` AS `customer_name`,
	                                `e`.`user_id` AS `user_id`,
	                                `g`.`user_name` AS `user_name`,
	                                `e`.`sale_order_type_id` AS `sale_order_type_id`,
	                                `h`.`order_sale_name` AS `sale_order_type_name`,
	                                `e`.`date_add` AS `sale_order_header_date_add`,
	                                `e`.`linio_order_number` AS `linio_order_number`,
	                                `e`.`ml_order_number` AS `ml_order_number`,
	                                `c`.`seller_sku` AS `seller_sku`,
	                                `e`.`tracking_number_exception` AS `tracking_number_exception`,
	                                `e`.`reference_order_number` AS `reference_order_number`,
	                                `e`.`channel_id` AS `channel_id`,
	                                `a`.`combination` AS `combination`,
	                                `e`.`tracking_number` AS `tracking_number`,
	                                `e`.`shipping_recipient` AS `shipping_recipient`,
	                                `e`.`shipping_id_number` AS `shipping_id_number`,
	                                `e`.`shipping_address1` AS `shipping_address1`,
	                                `e`.`shipping_address2` AS `shipping_address2`,
	                                `e`.`shipping_city` AS `shipping_city`,
	                                `e`.`shipping_state` AS `shipping_state`,
	                                `e`.`shippinig_statecode` AS `shippinig_statecode`,
	                                `e`.`shipping_zipcode` AS `shipping_zipcode`,
	                                `e`.`shipping_neighborhood` AS `shipping_neighborhood`,
	                                `e`.`shipping_municipality` AS `shipping_municipality`,
	                                `e`.`shipping_phone` AS `shipping_phone`,
	                                `e`.`comments` AS `comments`,
	                                `c`.`weight` AS `weight`,
	                                `c`.`v_weight` AS `v_weight`,
	                                `c`.`height` AS `height`,
	                                `c`.`width` AS `width`,
	                                `c`.`length` AS `length`,
	                                ( CASE WHEN ( `e`.`shipping_substatus` = 'buffered' ) THEN 'buffered' WHEN ( `e`.`shipping_substatus` = 'manufacturing' ) THEN 'manufacturing' ELSE `e`.`shipping_status` END ) AS `shipping_status`,
	                                `c`.`category_id` AS `category_id`,
	                                `e`.`shipment_provider` AS `shipment_provider`,
	                                `e`.`mediation_status` AS `mediation_status`,
	                                `e`.`count_items` AS `count_items`,
	                                `e`.`location_id` AS `location_id`,
	                                `e`.`multiguia_flag` AS `multiguia_flag`,
	                                `c`.`avoid_packing_count` AS `avoid_packing_count`,
	                                `e`.`canceled_comments` AS `canceled_comments`,
	                                `c`.`product_real_cost` AS `product_real_cost`,
	                                `e`.`carrier_shipping_status` AS `carrier_shipping_status`,
	                                `e`.`warehouse_id` AS `warehouse_id`,
	                                `c`.`package_quantity` AS `package_quantity`,
	                                `c`.`is_kit` AS `is_kit` 
                                from `sale_order_detail` `a` 
                                left join `sale_order_status` `b` on `a`.`sale_order_status_id` = `b`.`sale_order_status_id` 
                                left join `product` `c` on `a`.`product_id` = `c`.`product_id` 
                                left join `supplier` `d` on `c`.`supplier_id` = `d`.`supplier_id` 
                                left join `sale_order_header` `e` on `a`.`sale_order_id` = `e`.`sale_order_id` 
                                left join `customer` `f` on `e`.`customer_id` = `f`.`customer_id` 
                                join `user` `g` on `e`.`user_id` = `g`.`user_id` 
                                join `sale_order_type` `h` on `h`.`sale_order_type_id` = `e`.`sale_order_type_id` WHERE a.sale_order_id = @sale_order_id and a.date_add>=DATE_SUB(CURDATE(), INTERVAL " & dias_validaciones_empaque & " DAY) ;"
                    ds = conexionBLL.TraeDataTable(cmd.CommandText, New MySqlParameter() {New MySqlParameter("@sale_order_id", sale_order_id)}, CommandType.Text)

                    ' Header values are read from the first line, since they repeat on every line
                    ' of the same order. If the window leaves no lines, Rows(0) throws and the
                    ' Catch block shows that message.
                    reference = ds.Rows(0)("reference_order_number")
                    tracking_number_exception = ds.Rows(0)("tracking_number_exception")
                    multiguia_flag = ds.Rows(0)("multiguia_flag")
                    avoid_packing_count = ds.Rows(0)("avoid_packing_count")
                    customer_name = ds.Rows(0)("customer_name")
                    customer_id = ds.Rows(0)("customer_id")
                    is_kit = ds.Rows(0)("is_kit")
                    sale_order_detail_status_id = ds.Rows(0)("sale_order_detail_status_id")
                    ' Only shipping_status is checked for DBNull; it is mapped to an empty string
                    ' so the string comparisons below can run.
                    If IsDBNull(ds.Rows(0)("shipping_status")) Then
                        shipping_status = ""
                    Else
                        shipping_status = ds.Rows(0)("shipping_status")
                    End If

                    ' Only the first line's detail status is checked; status id 5 is treated as
                    ' cancelled.
                    If sale_order_detail_status_id = 5 Then
                        Throw New Exception("Pedido Cancelado")
                    End If
                    ' This branch rejects CANCELED, canceled, cancelled, CLOSED and REFUNDED, as
                    ' the direct-match branch does.
                    If shipping_status = "CANCELED" Or shipping_status = "canceled" Or shipping_status = "cancelled" Or shipping_status = "CLOSED" Or shipping_status = "REFUNDED" Then
                        Throw New Exception("Pedido Cancelado")
                    End If

                    ' Builds one grid row per simple line and one per kit component. Column order
                    ' is check, product id, seller SKU, name, quantity, scanned quantity, codebar,
                    ' sale order id and detail id, and the item stage and write-out read them by
                    ' column name. A component's required quantity is its per-kit quantity times
                    ' the line quantity, so 2 per kit on a line of 3 kits needs 6 scans.
                    For Each sale_order_detail As DataRow In ds.Rows
                        is_kit = sale_order_detail("is_kit")
                        If is_kit = 1 Then
                            ' This branch expands kits with _getKitItems, while the direct-match
                            ' branch uses _getKitItemsWoStock.
                            Dim ds_objects As DataSet = _getKitItems(sale_order_detail("product_id"))
                            For Each sale_order_detail_item As DataRow In ds_objects.Tables(0).Rows
                                ' The leading Boolean False is stored as the string 'False' in
                                ' this string array, so the check column starts unchecked.
                                row_grid = New String() {False, sale_order_detail_item("P_kit_product_id"), sale_order_detail_item("seller_sku"), sale_order_detail_item("product_name"), sale_order_detail_item("P_quantity") * sale_order_detail("quantity"), "0", sale_order_detail_item("codebar"), sale_order_id, sale_order_detail("sale_order_detail_id")}
                                idx = DataGridView1.Rows.Add(row_grid)
                                contador_productos = contador_productos + 1
                                total_quantity_grid = total_quantity_grid + (sale_order_detail_item("P_quantity") * sale_order_detail("quantity"))
                            Next
                        Else
                            row_grid = New String() {False, sale_order_detail("product_id"), sale_order_detail("seller_sku"), sale_order_detail("product_name"), sale_order_detail("quantity"), "0", sale_order_detail("codebar"), sale_order_detail("sale_order_id"), sale_order_detail("sale_order_detail_id")}
                            idx = DataGridView1.Rows.Add(row_grid)
                            contador_productos = contador_productos + 1
                            total_quantity_grid = total_quantity_grid + sale_order_detail("quantity")
                        End If
                    Next
                    ' contador_productos counts grid rows, while total_quantity_grid sums required
                    ' units. One 3-unit line plus a kit line with components needing 2 and 4 gives
                    ' 3 rows and 9 units.
                    GroupBox2.Text = "Total Items: " & contador_productos
                    TotalQuantityLbl.Text = total_quantity_grid
                    CarrierNameLbl.Text = carrier
                    CustomerNameLBL.Text = customer_name
                    ReferenceOrderNumberLBL.Text = reference
                    CustomerIDLBL.Text = customer_id
                    TrackingNumberLbl.Text = tracking_number_txt
                    ' The item stage reads these labels back. The piece-count flag comes from the
                    ' first line's product, and the label count comes from the order header.
                    AvoidPackingCountFlagLbl.Text = avoid_packing_count
                    MultiguiaFlagLbl.Text = multiguia_flag
                    MultiguiaContLbl.Text = multiguia_flag
                    ' A positive flag shows the multi-label indicators; the flag is the total
                    ' number of labels the order needs, including the scanned one.
                    If multiguia_flag > 0 Then
                        MultiguiaFlagTextLbl.Visible = True
                        MultiguiaContLbl.Visible = True
                    Else
                        MultiguiaFlagTextLbl.Visible = False
                        MultiguiaContLbl.Visible = False
                    End If

                    ' Locking the tracking box and unlocking ItemTxt moves the form to the item
                    ' stage; _clearAlerts reverses this.
                    TrackingNumberTXT.ReadOnly = True
                    ItemTxt.ReadOnly = False
                    ItemTxt.Focus()
                Else
                    ' Direct match: header values come from the first returned line. The reference
                    ' display in this branch also carries the sale order id.
                    sale_order_id = ds.Rows(0)("sale_order_id")
                    reference = ds.Rows(0)("reference_order_number")
                    tracking_number_exception = ds.Rows(0)("tracking_number_exception")
                    avoid_packing_count = ds.Rows(0)("avoid_packing_count")
                    multiguia_flag = ds.Rows(0)("multiguia_flag")
                    customer_name = ds.Rows(0)("customer_name")
                    customer_id = ds.Rows(0)("customer_id")
                    is_kit = ds.Rows(0)("is_kit")
                    sale_order_detail_status_id = ds.Rows(0)("sale_order_detail_status_id")
                    If IsDBNull(ds.Rows(0)("shipping_status")) Then
                        shipping_status = ""
                    Else
                        shipping_status = ds.Rows(0)("shipping_status")
                    End If
                    If sale_order_detail_status_id = 5 Then
                        Throw New Exception("Pedido Cancelado")
                    End If
                    If shipping_status = "CANCELED" Or shipping_status = "canceled" Or shipping_status = "cancelled" Or shipping_status = "CLOSED" Or shipping_status = "REFUNDED" Then
                        Throw New Exception("Pedido Cancelado")
                    End If
                    For Each sale_order_detail As DataRow In ds.Rows
                        is_kit = sale_order_detail("is_kit")
                        If is_kit = 1 Then
                            ' Kits here are expanded with _getKitItemsWoStock, and its rows are
                            ' read with the same column names as in the label branch.
                            Dim ds_objects As DataSet = _getKitItemsWoStock(sale_order_detail("product_id"))

                            For Each sale_order_detail_item As DataRow In ds_objects.Tables(0).Rows
                                row_grid = New String() {False, sale_order_detail_item("P_kit_product_id"), sale_order_detail_item("seller_sku"), sale_order_detail_item("product_name"), sale_order_detail_item("P_quantity") * sale_order_detail("quantity"), "0", sale_order_detail_item("codebar"), sale_order_id, sale_order_detail("sale_order_detail_id")}
                                idx = DataGridView1.Rows.Add(row_grid)
                                contador_productos = contador_productos + 1
                                total_quantity_grid = total_quantity_grid + (sale_order_detail_item("P_quantity") * sale_order_detail("quantity"))
                            Next
                        Else
                            row_grid = New String() {False, sale_order_detail("product_id"), sale_order_detail("seller_sku"), sale_order_detail("product_name"), sale_order_detail("quantity"), "0", sale_order_detail("codebar"), sale_order_detail("sale_order_id"), sale_order_detail("sale_order_detail_id")}
                            idx = DataGridView1.Rows.Add(row_grid)
                            contador_productos = contador_productos + 1
                            total_quantity_grid = total_quantity_grid + sale_order_detail("quantity")

                        End If
                    Next
                    GroupBox2.Text = "Total Items: " & contador_productos
                    TotalQuantityLbl.Text = total_quantity_grid
                    CarrierNameLbl.Text = carrier
                    CustomerNameLBL.Text = customer_name
                    ' Shows the reference followed by the order id; reference R-100 on order 5521
                    ' appears as 'R-100 / 5521'.
                    ReferenceOrderNumberLBL.Text = reference & " / " & sale_order_id
                    CustomerIDLBL.Text = customer_id
                    TrackingNumberLbl.Text = tracking_number_txt
                    AvoidPackingCountFlagLbl.Text = avoid_packing_count
                    MultiguiaFlagLbl.Text = multiguia_flag
                    MultiguiaContLbl.Text = multiguia_flag
                    If multiguia_flag > 0 Then
                        MultiguiaFlagTextLbl.Visible = True
                        MultiguiaContLbl.Visible = True
                    Else
                        MultiguiaFlagTextLbl.Visible = False
                        MultiguiaContLbl.Visible = False
                    End If


                    TrackingNumberTXT.ReadOnly = True
                    ItemTxt.ReadOnly = False
                    ItemTxt.Focus()
                End If
            End If
        Catch ex As Exception
            ' Any exception from cleaning, lookup or validation ends here. Order labels filled
            ' before the failure are not reset; only the tracking box is emptied and refocused.
            My.Computer.Audio.Play(My.Resources.IndustrialAlarm, AudioPlayMode.Background)
            ErrorLbl.Text = ex.Message
            TrackingNumberTXT.Text = ""
            TrackingNumberTXT.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' Handles the second stage on Enter. The scanned barcode is matched to the first unchecked
    ''' grid row with that codebar and counts one unit; once every row is checked, the shipment is
    ''' written. Completed rows are skipped, so a barcode whose rows are all checked is rejected as
    ''' invalid.
    ''' </summary>
    Private Sub ItemTxt_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ItemTxt.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            Dim sku As String = ItemTxt.Text
            Dim contador_telas As Integer
            Dim exist As Boolean = False
            Dim avoid_packing_all As Boolean = False
            Dim valid_batch As Integer
            Dim contador_total_scan As Integer
            Dim current_grid_row_total As Integer
            Dim idx As Integer
            Dim current_scanned_quantity_grid As Integer = 0
            ' The flag comes from the label filled during the tracking stage, so this handler
            ' relies on that scan having succeeded.
            Dim avoid_packing_count As Integer = AvoidPackingCountFlagLbl.Text

            For idx = 0 To DataGridView1.RowCount - 1 Step 1
                ' When one codebar sits on two unchecked rows, the first row takes each scan until
                ' it completes, then the next row does.
                If DataGridView1.Rows(idx).Cells("chk").Value = False Then
                    If DataGridView1.Rows(idx).Cells("codebar").Value.ToString = sku Then
                        exist = True
                        ' The unit is counted before any piece-count prompt. If that prompt fails,
                        ' _clearAlerts empties the grid, discarding every count for the order.
                        DataGridView1.Rows(idx).Cells("scanned_quantity").Value += 1
                        valid_batch = DataGridView1.Rows(idx).Cells("quantity").Value.ToString

                        ' With the flag at 1, one scan stands for the whole row: the operator
                        ' types a piece count, which must be a positive number equal to the row's
                        ' quantity. For a quantity of 12, typing 12 completes the row at once,
                        ' while 10, 0 or text abandons the order and returns to the tracking
                        ' stage.
                        If avoid_packing_count = 1 Then
                            ' The prompt's default is a single space, which is not numeric, so
                            ' accepting it unchanged abandons the order.
                            Dim multipieza As String = InputBox("Ingrese cantidad de piezas solicitadas", "Multipieza", " ")

                            If Not IsNumeric(multipieza) Then
                                MsgBox("La cantidad debe ser numerica y mayor a cero. Intente de nuevo", vbOKOnly + vbInformation, "Aviso")
                                _clearAlerts()
                                _getTotalShippedOrders()
                                Exit Sub
                            End If

                            If CInt(multipieza) <= 0 Then
                                MsgBox("La cantidad debe ser numerica y mayor a cero. Intente de nuevo", vbOKOnly + vbInformation, "Aviso")
                                _clearAlerts()
                                _getTotalShippedOrders()
                                Exit Sub
                            End If

                            If CInt(multipieza) <> valid_batch Then
                                MsgBox("La cantidad debe ser igual a la solicitada. Intente de nuevo", vbOKOnly + vbInformation, "Aviso")
                                _clearAlerts()
                                _getTotalShippedOrders()
                                Exit Sub
                            End If
                            current_scanned_quantity_grid = multipieza
                        Else
                            current_scanned_quantity_grid = DataGridView1.Rows(idx).Cells("scanned_quantity").Value
                        End If

                        ' Without the flag, the running count decides. For a quantity of 3, the
                        ' first two scans paint the row yellow and the third paints it green and
                        ' checks it.
                        If current_scanned_quantity_grid = valid_batch Then
                            DataGridView1.Rows(idx).DefaultCellStyle.BackColor = Color.LightGreen
                            DataGridView1.Rows(idx).Cells("chk").Value = True
                            ' Leaving the loop right after the match keeps one scan from counting
                            ' against more than one row.
                            Exit For
                        Else
                            DataGridView1.Rows(idx).DefaultCellStyle.BackColor = Color.LightYellow
                            Exit For
                        End If
                    Else
                        ' This reset only happens before any match, because a match leaves the
                        ' loop; exist therefore ends True exactly when some unchecked row matched.
                        exist = False
                    End If
                End If

            Next

            ' An unmatched barcode sounds the alarm but keeps the order loaded, so scanning can
            ' continue.
            If exist = False Then

                My.Computer.Audio.Play(My.Resources.IndustrialAlarm, AudioPlayMode.Background)
                ErrorLbl.Text = "Item Invalido"
                ItemTxt.Text = ""
                ItemTxt.Focus()
                Exit Sub
            End If

            ' Recounts the whole grid: contador_telas sums scanned units over all rows, and
            ' contador_total_scan counts checked rows. The per-row value of avoid_packing_all is
            ' replaced by the comparison after the loop.
            For idx = 0 To DataGridView1.RowCount - 1 Step 1
                ' A row completed through the piece-count prompt still holds a scanned count of 1,
                ' so it adds 1 here rather than the typed quantity.
                contador_telas += DataGridView1.Rows(idx).Cells("scanned_quantity").Value
                If DataGridView1.Rows(idx).Cells("chk").Value Then
                    avoid_packing_all = True
                    contador_total_scan = contador_total_scan + 1
                Else
                    avoid_packing_all = False
                End If
            Next

            current_grid_row_total = DataGridView1.RowCount
            ' Only a grid with every row checked triggers the write; for example, 3 rows with 2
            ' checked leaves the order open.
            If current_grid_row_total = contador_total_scan Then
                avoid_packing_all = True
            Else
                avoid_packing_all = False
            End If

            ScannedQuantityLbl.Text = contador_telas
            ItemTxt.Text = ""
            ItemTxt.Focus()

            If avoid_packing_all = True Then
                ' The label text is converted to a number for this comparison; any positive value
                ' sends the order through the extra-label prompts first.
                If MultiguiaFlagLbl.Text > 0 Then
                    ' The first grid row supplies the order and product recorded with every extra
                    ' label.
                    Dim sale_order_id As Integer = DataGridView1.Rows(0).Cells("sale_order_id_grid").Value
                    Dim product_id As Integer = DataGridView1.Rows(0).Cells("product_id").Value
                    Dim valid_multiguia As String

                    ' contador starts at 1 because the scanned label is the first one, so a flag
                    ' of 3 asks for 2 more. The loop ends after that many distinct entries pass
                    ' _validMultiguia. A wrong or repeated entry sounds the alarm and asks again;
                    ' an empty or cancelled entry clears the order without writing anything.
                    Dim contador As Integer = 1
                    Dim max_iteration As Integer
                    Dim extra_guias As New List(Of String)
                    ' The loop target is the label count loaded in the tracking stage.
                    max_iteration = MultiguiaContLbl.Text
                    While contador < max_iteration
                        valid_multiguia = InputBox("Ingrese numero de guia adicional", "Multiguia", " ")
                        valid_multiguia = valid_multiguia.Replace(" ", "")
                        If valid_multiguia = "" Then
                            MsgBox("Multiguia no capturada. Intente de nuevo", vbOKOnly + vbInformation, "Aviso")
                            _clearAlerts()
                            _getTotalShippedOrders()
                            Exit Sub
                        End If
                        ' An entry is accepted only if it is new in this prompt run, differs from
                        ' both the key shown in TrackingNumberLbl and the tracking box text, and
                        ' _validMultiguia finds it on a label of the same order.
                        If Not extra_guias.Contains(valid_multiguia) AndAlso valid_multiguia <> TrackingNumberLbl.Text AndAlso valid_multiguia <> TrackingNumberTXT.Text AndAlso _validMultiguia(valid_multiguia, sale_order_id) Then
                            extra_guias.Add(valid_multiguia)
                            contador += 1
                        Else
                            My.Computer.Audio.Play(My.Resources.IndustrialAlarm, AudioPlayMode.Background)
                            ErrorLbl.Text = "Multiguia Invalida"
                        End If
                    End While
                    ' Extra labels are written only after all of them are collected. Each gets
                    ' detail id '0', the first row's product and the carrier name from the
                    ' tracking stage, and no status update.
                    For Each guia As String In extra_guias
                        _InsertOrderShipped(sale_order_id, "0", product_id, guia, CarrierNameLbl.Text, ds_userinfo.Tables(0).Rows(0)("warehouse_id").ToString)
                    Next

                    ' Each grid row sets its detail line to status 2 and records one shipped row
                    ' under the scanned key. Kit components share their line's detail id, so a kit
                    ' line is updated and recorded once per component.
                    For i As Integer = 0 To DataGridView1.Rows.Count - 1 Step 1
                        _updSaleOrderStatus(DataGridView1.Rows(i).Cells("sale_order_id_grid").Value, DataGridView1.Rows(i).Cells("sale_order_detail_id").Value, 2)
                        _InsertOrderShipped(DataGridView1.Rows(i).Cells("sale_order_id_grid").Value, DataGridView1.Rows(i).Cells("sale_order_detail_id").Value, DataGridView1.Rows(i).Cells("product_id").Value, TrackingNumberLbl.Text, CarrierNameLbl.Text, ds_userinfo.Tables(0).Rows(0)("warehouse_id").ToString)
                    Next
                Else
                    ' Single-label orders go through the same per-row write without any prompt.
                    For i As Integer = 0 To DataGridView1.Rows.Count - 1 Step 1
                        _updSaleOrderStatus(DataGridView1.Rows(i).Cells("sale_order_id_grid").Value, DataGridView1.Rows(i).Cells("sale_order_detail_id").Value, 2)
                        _InsertOrderShipped(DataGridView1.Rows(i).Cells("sale_order_id_grid").Value, DataGridView1.Rows(i).Cells("sale_order_detail_id").Value, DataGridView1.Rows(i).Cells("product_id").Value, TrackingNumberLbl.Text, CarrierNameLbl.Text, ds_userinfo.Tables(0).Rows(0)("warehouse_id").ToString)
                    Next
                End If
                ' Only a completed order resets the form; a partial order keeps the grid loaded
                ' with focus in ItemTxt.
                _clearAlerts()
            End If
            ' The counters refresh after every Enter that passed the barcode check, whether or not
            ' the order completed.
            _getTotalShippedOrders()
        End If

    End Sub

    ''' <summary>
    ''' Abandons the current order without writing anything and refreshes the counters.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        _clearAlerts()
        _getTotalShippedOrders()
    End Sub

    ''' <summary>
    ''' Returns True when the entry appears on a shipping label of the given order, found by
    ''' counting matching rows in shipping_label_info. A 36-character entry has every apostrophe
    ''' replaced by a hyphen before the lookup; entries of other lengths are used as typed. The
    ''' parameters are untyped, so Length and Replace are resolved at run time.
    ''' </summary>
    Private Function _validMultiguia(var_trackig_number, sale_order_id)
        Dim cmd As New MySqlCommand
        Dim total As Integer

        Dim var_length = var_trackig_number.Length
        If var_length = 36 Then
            var_trackig_number = var_trackig_number.Replace("'", "-")
        End If

        cmd.CommandText = "SELECT count(sale_order_id) FROM shipping_label_info WHERE tracking_number = @tracking_number and sale_order_id = @sale_order_id;"
        cmd.Parameters.AddWithValue("@tracking_number", var_trackig_number)
        cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        total = _execScalar(cmd)
        If total > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Looks for an open alert (alert = 1) for the order and tracking number and returns '0' when
    ''' there is none. Otherwise it closes every alert row for that pair, stamping the time and the
    ''' user id parsed from MDIParent1. It returns the reason from the first open row, which was
    ''' read before the update.
    ''' </summary>
    Private Function _searchAlert(sale_order_id, tracking_number)
        Dim conexionBLL = New MerchantBLLWPF.Modelos.clsConexion()
        Dim result As DataTable
        Dim cmd As New MySqlCommand
        result = conexionBLL.TraeDataTable("SELECT alert_reason FROM sale_order_alert WHERE sale_order_id = @sale_order_id and tracking_number = @tracking_number and alert = 1;", New MySqlParameter() {New MySqlParameter("@sale_order_id", sale_order_id), New MySqlParameter("@tracking_number", tracking_number)}, CommandType.Text)
        If result.Rows.Count = 0 Then
            Return "0"
        Else
            ' A user id label that is not an integer makes Integer.Parse throw before the update
            ' runs.
            cmd.CommandText = "UPDATE sale_order_alert SET alert = 0, date_found = NOW(), user_id_found = '" & Integer.Parse(MDIParent1.UserID_lbl.Text) & "' WHERE sale_order_id = @sale_order_id and tracking_number = @tracking_number;"
            cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
            cmd.Parameters.AddWithValue("@tracking_number", tracking_number)
            _InsertUpdateData(cmd)
            Return result.Rows(0)("alert_reason")
        End If
    End Function

    ''' <summary>
    ''' Returns False, meaning duplicate, when m_order_shipping already holds the key from a fixed
    ''' cutoff date onward. Otherwise every carrier passes except the one compared below, which gets
    ''' a further check through the shipping labels. That check follows the key to its order, takes
    ''' another label of the same order, and fails if that other label already has shipped rows.
    ''' </summary>
    Private Function _validTrackingNumber(tracking_number As String, carrier As String)
        Dim cmd As New MySqlCommand
        Dim cmd_ord_shipping As New MySqlCommand

        cmd.CommandText = "SELECT COUNT(id) FROM m_order_shipping WHERE tracking_number = @tracking_number and date_created>='2021-01-01'"
        cmd.Parameters.AddWithValue("@tracking_number", tracking_number)
        Dim count_order_shipping As Integer = _execScalar(cmd)

        ' The Integer count is compared with the string '0' by numeric conversion, so any count of
        ' 1 or more means duplicate.
        If count_order_shipping > "0" Then
            Return False
        Else
            If carrier = "PAQUETEXPRESS" Then
                Dim conexionBLL = New MerchantBLLWPF.Modelos.clsConexion()
                Dim result As DataTable
                result = conexionBLL.TraeDataTable("SELECT sale_order_id FROM shipping_label_info WHERE tracking_number = @tracking_number", New MySqlParameter() {New MySqlParameter("@tracking_number", tracking_number)}, CommandType.Text)
                ' A key with no label passes, and so does an order with no other label.
                If result.Rows.Count = 0 Then
                    Return True
                End If
                ' When the order has several other labels, only the first one returned is checked.
                result = conexionBLL.TraeDataTable("SELECT tracking_number FROM shipping_label_info WHERE sale_order_id = @sale_order_id AND tracking_number <> @tracking_number", New MySqlParameter() {New MySqlParameter("@sale_order_id", result.Rows(0)("sale_order_id")), New MySqlParameter("@tracking_number", tracking_number)}, CommandType.Text)
                If result.Rows.Count = 0 Then
                    Return True
                End If
                result = conexionBLL.TraeDataTable("SELECT COUNT(id) FROM m_order_shipping WHERE tracking_number = @tracking_number", New MySqlParameter() {New MySqlParameter("@tracking_number", result.Rows(0)("tracking_number"))}, CommandType.Text)
                If result.Rows.Count = 0 Then
                    Return True
                End If
                ' The count in the single returned cell decides: one or more shipped rows for the
                ' other label means False.
                If result.Rows(0)(0) > 0 Then

                    Return False
                Else
                    Return True
                End If
            Else
                Return True
            End If
        End If

    End Function

    ''' <summary>
    ''' Cut-off for one carrier string. After confirmation, a batch value is built, every unbatched
    ''' m_order_shipping row of that carrier in the user's warehouse is stamped with it, and the
    ''' stamped rows are read back and printed under the carrier title. The counters are then
    ''' refreshed.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim response As Integer = RadMessageBox.Show("¿Esta seguro que desea hacer corte de paqueteria?", "Aviso", MessageBoxButtons.YesNo)
        If response = DialogResult.Yes Then

            Randomize()
            ' Rnd returns a value from 0 up to but not including 1, so aleatoria runs from 1 to
            ' 100000; Randomize reseeds the generator from the timer first.
            Dim aleatoria As Integer = Int(100000 * Rnd() + 1)

            Dim batch As String
            Dim cmd As New MySqlCommand
            Dim cmd_batch As New MySqlCommand

            ' The batch is the random number followed by today's date as yyyyMMdd, so 42001
            ' becomes 42001 plus eight date digits. AddDays(0) leaves the date unchanged.
            batch = aleatoria & String.Format("{0:yyyyMMdd}", DateTime.Now.AddDays(0))

            ' Only rows whose carrier_name equals this exact string are stamped; rows recorded
            ' under any other name wait for the button using that name.
            cmd.CommandText = "UPDATE m_order_shipping SET batch = '" & batch & "' WHERE carrier_name = 'Fedex' AND (batch IS NULL OR batch = '0') and warehouse_id = " & ds_userinfo.Tables(0).Rows(0)("warehouse_id").ToString & ";"
            _InsertUpdateData(cmd)

            ' Reads back exactly the rows just stamped. Because of the inner join with
            ' v_getSaleOrderDetailList2, stamped rows whose detail id has no match in the view are
            ' batched but not printed.
            cmd_batch.CommandText = "SELECT
            q.date_created,
            q.sale_order_id,
            p.seller_sku,
            q.tracking_number,
            q.carrier_name
            FROM
            m_order_shipping AS q
            INNER JOIN v_getSaleOrderDetailList2 AS p ON q.sale_order_detail_id = p.sale_order_detail_id
            WHERE
            q.batch = '" & batch & "';"
            Dim ds_content As System.Data.DataSet = _GetDataSet(cmd_batch, "batch_ds")
            ' The print title is passed separately from the carrier string and differs from it in
            ' case in some buttons.
            _printTrackingNumberList("FEDEX", batch, ds_content)
            ' Stamped rows no longer count as unbatched, and the refresh shows the lower total.
            _getTotalShippedOrders()
        End If

    End Sub

    ''' <summary>
    ''' Same cut-off steps as Button2_Click, applied to another carrier string and printed under its
    ''' own title.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim response As Integer = RadMessageBox.Show("¿Esta seguro que desea hacer corte de paqueteria?", "Aviso", MessageBoxButtons.YesNo)
        If response = DialogResult.Yes Then

            Randomize()
            Dim aleatoria As Integer = Int(100000 * Rnd() + 1)

            Dim batch As String
            Dim cmd As New MySqlCommand
            Dim cmd_batch As New MySqlCommand

            batch = aleatoria & String.Format("{0:yyyyMMdd}", DateTime.Now.AddDays(0))

            ' Both the carrier string and the warehouse filter limit which unbatched rows join
            ' this batch.
            cmd.CommandText = "UPDATE m_order_shipping SET batch = '" & batch & "' WHERE carrier_name = 'DHL' AND (batch IS NULL OR batch = '0') and warehouse_id = " & ds_userinfo.Tables(0).Rows(0)("warehouse_id").ToString & ";"
            _InsertUpdateData(cmd)

            cmd_batch.CommandText = "SELECT
            q.date_created,
            q.sale_order_id,
            p.seller_sku,
            q.tracking_number,
            q.carrier_name
            FROM
            m_order_shipping AS q
            INNER JOIN v_getSaleOrderDetailList2 AS p ON q.sale_order_detail_id = p.sale_order_detail_id
            WHERE
            q.batch = '" & batch & "';"
            Dim ds_content As System.Data.DataSet = _GetDataSet(cmd_batch, "batch_ds")
            _printTrackingNumberList("DHL", batch, ds_content)
            _getTotalShippedOrders()
        End If
    End Sub

    ''' <summary>
    ''' Same confirm, stamp, read-back and print sequence as the other cut-off buttons, for its own
    ''' carrier string.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim response As Integer = RadMessageBox.Show("¿Esta seguro que desea hacer corte de paqueteria?", "Aviso", MessageBoxButtons.YesNo)
        If response = DialogResult.Yes Then

            Randomize()
            Dim aleatoria As Integer = Int(100000 * Rnd() + 1)

            Dim batch As String
            Dim cmd As New MySqlCommand
            Dim cmd_batch As New MySqlCommand

            batch = aleatoria & String.Format("{0:yyyyMMdd}", DateTime.Now.AddDays(0))


            cmd.CommandText = "UPDATE m_order_shipping SET batch = '" & batch & "' WHERE carrier_name = 'Estafeta' AND (batch IS NULL OR batch = '0') and warehouse_id = " & ds_userinfo.Tables(0).Rows(0)("warehouse_id").ToString & ";"
            _InsertUpdateData(cmd)

            cmd_batch.CommandText = "SELECT
            q.date_created,
            q.sale_order_id,
            p.seller_sku,
            q.tracking_number,
            q.carrier_name
            FROM
            m_order_shipping AS q
            INNER JOIN v_getSaleOrderDetailList2 AS p ON q.sale_order_detail_id = p.sale_order_detail_id
            WHERE
            q.batch = '" & batch & "';"
            Dim ds_content As System.Data.DataSet = _GetDataSet(cmd_batch, "batch_ds")
            _printTrackingNumberList("ESTAFETA", batch, ds_content)
            _getTotalShippedOrders()

        End If
    End Sub

    ''' <summary>
    ''' Cut-off for the fallback carrier 'Otro', which the tracking stage assigns to any scan length
    ''' without its own case.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim response As Integer = RadMessageBox.Show("¿Esta seguro que desea hacer corte de paqueteria?", "Aviso", MessageBoxButtons.YesNo)
        If response = DialogResult.Yes Then

            Randomize()
            Dim aleatoria As Integer = Int(100000 * Rnd() + 1)

            Dim batch As String
            Dim cmd As New MySqlCommand
            Dim cmd_batch As New MySqlCommand

            batch = aleatoria & String.Format("{0:yyyyMMdd}", DateTime.Now.AddDays(0))

            cmd.CommandText = "UPDATE m_order_shipping SET batch = '" & batch & "' WHERE carrier_name = 'Otro' AND (batch IS NULL OR batch = '0') and warehouse_id = " & ds_userinfo.Tables(0).Rows(0)("warehouse_id").ToString & ";"
            _InsertUpdateData(cmd)

            cmd_batch.CommandText = "SELECT
            q.date_created,
            q.sale_order_id,
            p.seller_sku,
            q.tracking_number,
            q.carrier_name
            FROM
            m_order_shipping AS q
            INNER JOIN v_getSaleOrderDetailList2 AS p ON q.sale_order_detail_id = p.sale_order_detail_id
            WHERE
            q.batch = '" & batch & "';"
            Dim ds_content As System.Data.DataSet = _GetDataSet(cmd_batch, "batch_ds")
            _printTrackingNumberList("OTRO", batch, ds_content)
            _getTotalShippedOrders()

        End If
    End Sub

    ''' <summary>
    ''' Cut-off for the carrier name the tracking stage assigns to 11-character scans.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim response As Integer = RadMessageBox.Show("¿Esta seguro que desea hacer corte de paqueteria?", "Aviso", MessageBoxButtons.YesNo)
        If response = DialogResult.Yes Then

            Randomize()
            Dim aleatoria As Integer = Int(100000 * Rnd() + 1)

            Dim batch As String
            Dim cmd As New MySqlCommand
            Dim cmd_batch As New MySqlCommand

            batch = aleatoria & String.Format("{0:yyyyMMdd}", DateTime.Now.AddDays(0))

            ' Only the exact string assigned in the tracking stage is matched here, so rows from
            ' that case are the ones this button batches.
            cmd.CommandText = "UPDATE m_order_shipping SET batch = '" & batch & "' WHERE carrier_name = 'MELI' AND (batch IS NULL OR batch = '0') and warehouse_id = " & ds_userinfo.Tables(0).Rows(0)("warehouse_id").ToString & ";"
            _InsertUpdateData(cmd)

            cmd_batch.CommandText = "SELECT
            q.date_created,
            q.sale_order_id,
            p.seller_sku,
            q.tracking_number,
            q.carrier_name
            FROM
            m_order_shipping AS q
            INNER JOIN v_getSaleOrderDetailList2 AS p ON q.sale_order_detail_id = p.sale_order_detail_id
            WHERE
            q.batch = '" & batch & "';"
            Dim ds_content As System.Data.DataSet = _GetDataSet(cmd_batch, "batch_ds")
            _printTrackingNumberList("MELI", batch, ds_content)
            _getTotalShippedOrders()

        End If
    End Sub

    ''' <summary>
    ''' Same cut-off steps for another carrier string. The printed title uses a different
    ''' capitalisation from the stored name.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Dim response As Integer = RadMessageBox.Show("¿Esta seguro que desea hacer corte de paqueteria?", "Aviso", MessageBoxButtons.YesNo)
        If response = DialogResult.Yes Then

            Randomize()
            Dim aleatoria As Integer = Int(100000 * Rnd() + 1)

            Dim batch As String
            Dim cmd As New MySqlCommand
            Dim cmd_batch As New MySqlCommand

            batch = aleatoria & String.Format("{0:yyyyMMdd}", DateTime.Now.AddDays(0))

            cmd.CommandText = "UPDATE m_order_shipping SET batch = '" & batch & "' WHERE carrier_name = 'WALMART' AND (batch IS NULL OR batch = '0') and warehouse_id = " & ds_userinfo.Tables(0).Rows(0)("warehouse_id").ToString & ";"
            _InsertUpdateData(cmd)

            cmd_batch.CommandText = "SELECT
            q.date_created,
            q.sale_order_id,
            p.seller_sku,
            q.tracking_number,
            q.carrier_name
            FROM
            m_order_shipping AS q
            INNER JOIN v_getSaleOrderDetailList2 AS p ON q.sale_order_detail_id = p.sale_order_detail_id
            WHERE
            q.batch = '" & batch & "';"
            Dim ds_content As System.Data.DataSet = _GetDataSet(cmd_batch, "batch_ds")
            _printTrackingNumberList("Walmart", batch, ds_content)
            _getTotalShippedOrders()

        End If
    End Sub

    ''' <summary>
    ''' Returns the trailing run of digits after the last non-digit character. Scanning from the
    ''' end, the first character IsNumeric rejects marks the cut, so AB12C345 yields 345.
    ''' </summary>
    Private Function IgnoraTextoiEnvios(codigo As String) As String
        Dim i As Integer
        Dim cod_ignorado As Byte
        For i = codigo.Length - 1 To 0 Step -1
            If Not IsNumeric(codigo.Chars(i)) Then
                cod_ignorado = i
                Exit For
            End If
        Next i
        IgnoraTextoiEnvios = codigo.Substring(cod_ignorado + 1)
    End Function

    ''' <summary>
    ''' Cut-off for another carrier string; the confirmation here uses RadMessageBox with a question
    ''' icon, and the stamping and printing follow the same steps as the other buttons.
    ''' </summary>
    Private Sub cmdiEnvios_Click(sender As Object, e As EventArgs) Handles cmdiEnvios.Click
        Dim response = RadMessageBox.Show("¿Esta seguro que desea hacer corte de paqueteria?", "Aviso", MessageBoxButtons.YesNo, RadMessageIcon.Question)
        If response = DialogResult.Yes Then

            Randomize()
            Dim aleatoria As Integer = Int(100000 * Rnd() + 1)

            Dim batch As String
            Dim cmd As New MySqlCommand
            Dim cmd_batch As New MySqlCommand

            batch = aleatoria & String.Format("{0:yyyyMMdd}", DateTime.Now.AddDays(0))

            cmd.CommandText = "UPDATE m_order_shipping SET batch = '" & batch & "' WHERE carrier_name = 'iENVIOS' AND (batch IS NULL OR batch = '0') and warehouse_id = " & ds_userinfo.Tables(0).Rows(0)("warehouse_id").ToString & ";"
            _InsertUpdateData(cmd)

            cmd_batch.CommandText = "SELECT
            q.date_created,
            q.sale_order_id,
            p.seller_sku,
            q.tracking_number,
            q.carrier_name
            FROM
            m_order_shipping AS q
            INNER JOIN v_getSaleOrderDetailList2 AS p ON q.sale_order_detail_id = p.sale_order_detail_id
            WHERE
            q.batch = '" & batch & "';"
            Dim ds_content As System.Data.DataSet = _GetDataSet(cmd_batch, "batch_ds")
            _printTrackingNumberList("iENVIOS", batch, ds_content)
            _getTotalShippedOrders()

        End If
    End Sub

    ''' <summary>
    ''' Same cut-off sequence for another carrier string, confirmed through a question-icon
    ''' RadMessageBox.
    ''' </summary>
    Private Sub cmdRedPack_Click(sender As Object, e As EventArgs) Handles cmdRedPack.Click
        Dim response = RadMessageBox.Show("¿Esta seguro que desea hacer corte de paqueteria?", "Aviso", MessageBoxButtons.YesNo, RadMessageIcon.Question)
        If response = DialogResult.Yes Then

            Randomize()
            Dim aleatoria As Integer = Int(100000 * Rnd() + 1)

            Dim batch As String
            Dim cmd As New MySqlCommand
            Dim cmd_batch As New MySqlCommand

            batch = aleatoria & String.Format("{0:yyyyMMdd}", DateTime.Now.AddDays(0))

            cmd.CommandText = "UPDATE m_order_shipping SET batch = '" & batch & "' WHERE carrier_name = 'REDPACK' AND (batch IS NULL OR batch = '0') and warehouse_id = " & ds_userinfo.Tables(0).Rows(0)("warehouse_id").ToString & ";"
            _InsertUpdateData(cmd)

            cmd_batch.CommandText = "SELECT
            q.date_created,
            q.sale_order_id,
            p.seller_sku,
            q.tracking_number,
            q.carrier_name
            FROM
            m_order_shipping AS q
            INNER JOIN v_getSaleOrderDetailList2 AS p ON q.sale_order_detail_id = p.sale_order_detail_id
            WHERE
            q.batch = '" & batch & "';"
            Dim ds_content As System.Data.DataSet = _GetDataSet(cmd_batch, "batch_ds")
            _printTrackingNumberList("REDPACK", batch, ds_content)
            _getTotalShippedOrders()

        End If
    End Sub

    ''' <summary>
    ''' Cut-off for the carrier string that _validTrackingNumber also checks by name; the batch is
    ''' built and printed as in the other buttons.
    ''' </summary>
    Private Sub cmdPaquetExpress_Click(sender As Object, e As EventArgs) Handles cmdPaquetExpress.Click
        Dim response = RadMessageBox.Show("¿Esta seguro que desea hacer corte de paqueteria?", "Aviso", MessageBoxButtons.YesNo, RadMessageIcon.Question)
        If response = DialogResult.Yes Then

            Randomize()
            Dim aleatoria As Integer = Int(100000 * Rnd() + 1)

            Dim batch As String
            Dim cmd As New MySqlCommand
            Dim cmd_batch As New MySqlCommand

            batch = aleatoria & String.Format("{0:yyyyMMdd}", DateTime.Now.AddDays(0))

            cmd.CommandText = "UPDATE m_order_shipping SET batch = '" & batch & "' WHERE carrier_name = 'PAQUETEXPRESS' AND (batch IS NULL OR batch = '0') and warehouse_id = " & ds_userinfo.Tables(0).Rows(0)("warehouse_id").ToString & ";"
            _InsertUpdateData(cmd)

            cmd_batch.CommandText = "SELECT
            q.date_created,
            q.sale_order_id,
            p.seller_sku,
            q.tracking_number,
            q.carrier_name
            FROM
            m_order_shipping AS q
            INNER JOIN v_getSaleOrderDetailList2 AS p ON q.sale_order_detail_id = p.sale_order_detail_id
            WHERE
            q.batch = '" & batch & "';"
            Dim ds_content As System.Data.DataSet = _GetDataSet(cmd_batch, "batch_ds")
            _printTrackingNumberList("PAQUETEXPRESS", batch, ds_content)
            _getTotalShippedOrders()

        End If
    End Sub

    ''' <summary>
    ''' Same cut-off sequence for another carrier string, printed under a title identical to that
    ''' string.
    ''' </summary>
    Private Sub cmdCorte99Min_Click(sender As Object, e As EventArgs) Handles cmdCorte99Min.Click
        Dim response = RadMessageBox.Show("¿Esta seguro que desea hacer corte de paqueteria?", "Aviso", MessageBoxButtons.YesNo, RadMessageIcon.Question)
        If response = DialogResult.Yes Then
            Randomize()
            Dim aleatoria As Integer = Int(100000 * Rnd() + 1)

            Dim batch As String
            Dim cmd As New MySqlCommand
            Dim cmd_batch As New MySqlCommand

            batch = aleatoria & String.Format("{0:yyyyMMdd}", DateTime.Now.AddDays(0))

            cmd.CommandText = "UPDATE m_order_shipping SET batch = '" & batch & "' WHERE carrier_name = '99Min' AND (batch IS NULL OR batch = '0') and warehouse_id = " & ds_userinfo.Tables(0).Rows(0)("warehouse_id").ToString & ";"
            _InsertUpdateData(cmd)

            cmd_batch.CommandText = "SELECT
            q.date_created,
            q.sale_order_id,
            p.seller_sku,
            q.tracking_number,
            q.carrier_name
            FROM
            m_order_shipping AS q
            INNER JOIN v_getSaleOrderDetailList2 AS p ON q.sale_order_detail_id = p.sale_order_detail_id
            WHERE
            q.batch = '" & batch & "';"
            Dim ds_content As System.Data.DataSet = _GetDataSet(cmd_batch, "batch_ds")
            _printTrackingNumberList("99Min", batch, ds_content)
            _getTotalShippedOrders()

        End If
    End Sub

    ''' <summary>
    ''' Same cut-off sequence for another carrier string; its lowercase name must match the stored
    ''' carrier_name exactly.
    ''' </summary>
    Private Sub btnmoova_Click(sender As Object, e As EventArgs) Handles btnmoova.Click
        Dim response = RadMessageBox.Show("¿Esta seguro que desea hacer corte de paqueteria?", "Aviso", MessageBoxButtons.YesNo, RadMessageIcon.Question)
        If response = DialogResult.Yes Then
            Randomize()
            Dim aleatoria As Integer = Int(100000 * Rnd() + 1)

            Dim batch As String
            Dim cmd As New MySqlCommand
            Dim cmd_batch As New MySqlCommand

            batch = aleatoria & String.Format("{0:yyyyMMdd}", DateTime.Now.AddDays(0))

            cmd.CommandText = "UPDATE m_order_shipping SET batch = '" & batch & "' WHERE carrier_name = 'moova' AND (batch IS NULL OR batch = '0') and warehouse_id = " & ds_userinfo.Tables(0).Rows(0)("warehouse_id").ToString & ";"
            _InsertUpdateData(cmd)

            cmd_batch.CommandText = "SELECT
            q.date_created,
            q.sale_order_id,
            p.seller_sku,
            q.tracking_number,
            q.carrier_name
            FROM
            m_order_shipping AS q
            INNER JOIN v_getSaleOrderDetailList2 AS p ON q.sale_order_detail_id = p.sale_order_detail_id
            WHERE
            q.batch = '" & batch & "';"
            Dim ds_content As System.Data.DataSet = _GetDataSet(cmd_batch, "batch_ds")
            _printTrackingNumberList("moova", batch, ds_content)
            _getTotalShippedOrders()

        End If
    End Sub

    ''' <summary>
    ''' Same reset and counter refresh as Button1_Click.
    ''' </summary>
    Private Sub btnActualizaContadores_Click(sender As Object, e As EventArgs) Handles btnActualizaContadores.Click
        _clearAlerts()
        _getTotalShippedOrders()
    End Sub
End Class
