Imports MySqlConnector
Imports Telerik.WinControls

Partial Public Class BitacoraVentas

    ''' <summary>
    ''' The search by traceability date: the same filters, columns and grid as the sale and assignment
    ''' searches, with the date range applied to the first date the order has in its traceability log
    ''' (sale_order_tracking, any status). Without the date filter, the last two months are searched.
    ''' </summary>
    Public Sub _SearchWarehouseDeliveryOrderListTrazabilidad()
        ' Formatting both dates as fixed-width year-month-day text lets the plain string
        ' comparison on the next line order them the same way as the dates themselves.
        Dim inifecha As String = String.Format("{0:yyyy-MM-dd}", Convert.ToDateTime(DateTimePicker1.Text))
        Dim endfecha As String = String.Format("{0:yyyy-MM-dd}", Convert.ToDateTime(DateTimePicker2.Text))
        ' The range is checked only when the date filter is on. A reversed range resets both
        ' pickers to today and returns before the grid is cleared or any query runs.
        If chb_FilterByDate.Checked AndAlso inifecha > endfecha Then
            DateTimePicker1.Value = Today
            DateTimePicker2.Value = Today
            RadMessageBox.Show("La fecha final debe ser posterior a la inicial.", "Fecha incorrecta", MessageBoxButtons.OK, RadMessageIcon.Error)
            Return
        End If
        ' The grid is emptied before the query runs. If the search then finds nothing, it stays
        ' empty.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        ' This correlated subquery is reused both as the date_traced column and in the date filter
        ' below. An order with no tracking rows yields NULL, and every comparison with NULL fails,
        ' so every branch of that filter excludes such orders.
        Const firstTrace As String = "(SELECT MIN(xt.date_created) FROM sale_order_tracking AS xt WHERE xt.sale_order_id = soh.sale_order_id)"
        Dim cmd As New MySqlCommand
        ' The base text already ends in a WHERE clause, so each optional filter appended later can
        ' simply start with " AND ". date_assigned takes the earliest matching tracking date,
        ' while the printed, packed and shipped columns take the latest.
        cmd.CommandText = "SELECT soh.count_items, sod.sale_order_id, sos.status_name, soh.shipping_status AS ml_shipping_status, soh.reference_order_number, sod.product_id, p.seller_sku, " &
            "replace(p.product_name, '\r\n', '') AS product_name, s.supplier_name, sod.quantity, sod.flag AS purchase_order_id, " &
            "(SELECT y.status_name FROM purchase_order_detail x JOIN purchase_order_status y ON x.purchase_order_status_id = y.purchase_order_status_id WHERE x.purchase_order_id = sod.flag AND x.product_id = sod.product_id LIMIT 1) AS purchase_line_status_id, " &
            "u.user_name, sod.date_add, c.customer_name, " &
            "(CASE WHEN soh.customer_id IN (23, 27) THEN soh.shipment_provider ELSE carrier.carrier_name END) AS carrier_name, " &
            "IF(ISNULL(replace(soh.tracking_number, '\t', '')), 'NA', replace(soh.tracking_number, '\t', '')) AS tracking_number, soh.carrier_shipping_status, sod.sale_order_detail_id, " &
            "w.warehouse_name, soh.customer_id, soh.shipping_recipient, soh.shipping_id_number, p.codebar, sod.product_avg_cost, p.unit_cost_tax_exc_last_rec, " &
            "(SELECT x.unit_cost_tax_exc FROM purchase_order_detail x WHERE x.purchase_order_id = sod.flag AND x.product_id = sod.product_id LIMIT 1) AS purchase_unit_cost_tax_exc, " &
            "(SELECT x.discount FROM purchase_order_detail x WHERE x.purchase_order_id = sod.flag AND x.product_id = sod.product_id LIMIT 1) AS purchase_unit_cost_discount, " &
            "p.is_kit, sod.sale_order_status_id, p.supplier_id, sot.order_sale_name AS sale_order_type_name, sod.unit_price_tax_inc, (sod.unit_price_tax_inc * sod.quantity) AS total_price_tax_inc, " &
            "'0' AS comission, '0' AS shipping_amount, soh.canceled_comments, soh.mediation_status, sopl.payment_name, " &
            "(SELECT xt.date_created FROM sale_order_tracking AS xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id IN (6,8,10,7,2,11,12) AND xt.date_created IS NOT NULL ORDER BY xt.date_created ASC LIMIT 1) AS date_assigned, " &
            "(SELECT xt.date_created FROM sale_order_tracking AS xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 7 ORDER BY xt.date_created DESC LIMIT 1) AS date_printed, " &
            "(SELECT xt.date_created FROM sale_order_tracking AS xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 2 ORDER BY xt.date_created DESC LIMIT 1) AS date_packed, " &
            "(SELECT xt.date_created FROM sale_order_tracking AS xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 11 ORDER BY xt.date_created DESC LIMIT 1) AS date_shipped, " &
            "sod.item_id, _getObtieneUUID(sod.sale_order_id) AS UUID, _getFacturas(sod.sale_order_id, c.customer_id) AS Total_facturas, _getNotas(sod.sale_order_id, c.customer_id) AS Total_notas, " &
            "soh.shipping_type, " & firstTrace & " AS date_traced " &
            "FROM sale_order_detail sod JOIN mu_v_productinfo_wo_stock p ON sod.product_id = p.product_id JOIN supplier s ON p.supplier_id = s.supplier_id " &
            "JOIN sale_order_header soh ON sod.sale_order_id = soh.sale_order_id JOIN sale_order_status sos ON sod.sale_order_status_id = sos.sale_order_status_id " &
            "JOIN customer c ON soh.customer_id = c.customer_id JOIN `user` u ON soh.user_id = u.user_id JOIN carrier ON carrier.carrier_id = soh.carrier_id " &
            "LEFT JOIN mu_v_locationinfo w ON w.location_id = soh.warehouse_id LEFT JOIN sale_order_type sot ON sot.sale_order_type_id = soh.sale_order_type_id " &
            "LEFT JOIN sale_order_payment_list sopl ON sopl.payment_id = soh.payment_id WHERE p.product_id <> 30100"

        Dim search As String = SearchTxt.Text
        ' Search text of three characters or fewer adds no filter at all. For example, "123" is
        ' ignored.
        If Len(search) > 3 Then
            ' Each comma-separated piece gets its own parameter, and _AddParam returns its name
            ' for the list. For example, "12,13" yields "@search_word0,@search_word1".
            Dim words = search.Split(","c).Select(Function(word, i) _AddParam(cmd, "@search_word" & i, word)).ToArray()
            Dim list As String = String.Join(",", words)
            cmd.Parameters.AddWithValue("@search_keyword", search)
            ' The same placeholder list is repeated in three IN clauses. The LIKE clauses instead
            ' use the whole search text, commas included.
            cmd.CommandText &= " AND (sod.sale_order_id IN (" & list & ") OR sod.flag IN (" & list & ") OR soh.reference_order_number IN (" & list & ") OR p.seller_sku LIKE CONCAT('%', @search_keyword, '%') OR p.product_name LIKE CONCAT('%', @search_keyword, '%') OR soh.tracking_number LIKE CONCAT('%', @search_keyword, '%'))"
        End If
        ' For example, customers 4 and 9 selected gives " AND soh.customer_id IN
        ' (@customer0,@customer1)".
        _AddInFilter(cmd, "soh.customer_id", "@customer", CustomerIdLB.SelectedItems.Select(Function(item) CStr(item("customer_id"))).ToList())
        _AddInFilter(cmd, "p.supplier_id", "@supplier", SupplierIdLB.SelectedItems.Select(Function(item) CStr(item("supplier_id"))).ToList())
        _AddInFilter(cmd, "sod.sale_order_status_id", "@status", StatusIdLB.SelectedItems.Select(Function(item) CStr(item("sale_order_status_id"))).ToList())
        Dim channelStatus = ChannelStatusLB.SelectedItems.Select(Function(item) CStr(item("status_name"))).Where(Function(name) name <> "--Todos--").ToList()
        If channelStatus.Count > 0 Then
            Dim list As String = String.Join(",", channelStatus.Select(Function(name, i) _AddParam(cmd, "@channel_status" & i, name)))
            ' A row matches if the selected name equals either its shipping substatus or its
            ' shipping status.
            cmd.CommandText &= " AND (soh.shipping_substatus IN (" & list & ") OR soh.shipping_status IN (" & list & "))"
        End If
        Dim orderType As Integer = OrderTypeCB.SelectedValue.ToString()
        ' An order type value of 0 means no type filter.
        If orderType <> 0 Then
            cmd.CommandText &= " AND soh.sale_order_type_id = @order_type"
            cmd.Parameters.AddWithValue("@order_type", orderType)
        End If
        ' With the filter off, the search covers orders first traced within the last two months. A
        ' single chosen day is matched with DATE(). A range uses BETWEEN, which includes both end
        ' days because DATE() drops the time.
        If Not chb_FilterByDate.Checked Then
            cmd.CommandText &= " AND " & firstTrace & " >= DATE_SUB(CURDATE(), INTERVAL 2 MONTH)"
        ElseIf inifecha = endfecha Then
            cmd.CommandText &= " AND DATE(" & firstTrace & ") = @ini"
        Else
            cmd.CommandText &= " AND DATE(" & firstTrace & ") BETWEEN @ini AND @fin"
        End If
        ' Both parameters are added in every case, even though only the date-filter branches
        ' reference them.
        cmd.Parameters.AddWithValue("@ini", inifecha)
        cmd.Parameters.AddWithValue("@fin", endfecha)
        ' Sorting by sale_order_id keeps the lines of each order together in the grid.
        cmd.CommandText &= " ORDER BY sod.sale_order_id"

        Dim ds As DataSet = _GetDataSet(cmd, "ds_orderlist")
        Dim rows As Integer = ds.Tables(0).Rows.Count
        ' On an empty result the method returns before any columns are built and before _getTotals
        ' runs.
        If rows <= 0 Then
            GroupBox2.Text = "Resultado: 0"
            MDIParent1.MDIMessage_lbl.Text = "..."
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Return
        End If
        GroupBox2.Text = "Resultado: " & rows & " registros"

        ' Same columns as the other two searches (name|header|width|visible), plus the traceability date.
        Dim columns() As String = {"count_items|#Items|10", "sale_order_id|#SO_iD|60", "status_name|EstatusMerchant|50", "ml_shipping_status|EstatusCanal|50",
            "reference_order_number|OrdenCanal|70", "product_id|SKU|50", "seller_sku|SellerSku|70", "product_name|Item|0", "supplier_name|Proveedor|0", "quantity|Cant|30",
            "purchase_order_id|#PO_iD|70", "purchase_line_status_id|#PO_Estatus|70", "user_name|Usuario|70", "date_add|FechaCreacion|70", "customer_name|Cliente|70",
            "carrier_name|Paqueteria|70", "tracking_number|TrackingNumber|70", "carrier_shipping_status|EstatusPaqueteria|70", "sale_order_detail_id|Linea|70",
            "warehouse_name|Almacen|70", "customer_id|CustomerId|10|0", "shipping_recipient|ShippingRecipient|10|0", "shipping_id_number|CartNo.|10", "codebar|Barcode|10|0",
            "product_avg_cost|CostoProm|10", "unit_cost_tax_exc_last_rec|CostoUltEntrada|10", "purchase_unit_cost_tax_exc|CostoPO|10", "purchase_unit_cost_discount|DescuentoPO|10",
            "is_kit|Kit|10", "sale_order_status_id|sale_order_status_id|10|0", "supplier_id|supplier_id|10|0", "sale_order_type_name|TipoVenta|10", "unit_price_tax_inc|PVPUnitario|10",
            "total_price_tax_inc|PVPTotal|10", "comission|ComisionVenta|10", "shipping_amount|CostoEnvio|10", "canceled_comments|RazonCancelacion|10",
            "mediation_status|mediation_status|10", "payment_name|FormaPago|10", "date_assigned|FechaAsignacion|70", "date_printed|FechaImpresion|70", "date_packed|FechaEmpaque|70",
            "date_shipped|FechaEmbarque|70", "item_id|item_id|70", "UUID|UUID|70", "Total_facturas|Facturas|70", "Total_notas|Notas|70", "shipping_type|TML|70",
            "date_traced|FechaTrazabilidad|70"}
        ' With auto-generation off, only the columns listed above are shown. Other query columns
        ' stay in the bound table but are not displayed.
        DataGridView1.AutoGenerateColumns = False
        ' The unbound "chk" checkbox column is added first, so it becomes the leftmost column.
        DataGridView1.Columns.Add(New DataGridViewCheckBoxColumn With {.HeaderText = "", .Width = 25, .Name = "chk"})
        For Each spec In columns
            Dim f = spec.Split("|"c)
            ' Field 0 is used as both the column name and the bound property. Visibility depends
            ' only on whether a fourth field exists, not on its value, so
            ' "customer_id|CustomerId|10|0" is hidden.
            Dim col As New DataGridViewTextBoxColumn With {.Name = f(0), .HeaderText = f(1), .DataPropertyName = f(0), .ReadOnly = True, .Visible = f.Length < 4}
            ' A width of "0" leaves the default width and turns off auto-sizing, as with
            ' "product_name|Item|0". Any other value is parsed as the pixel width.
            If f(2) = "0" Then col.AutoSizeMode = DataGridViewAutoSizeColumnMode.None Else col.Width = CInt(f(2))
            DataGridView1.Columns.Add(col)
        Next
        ' The data source is bound after the columns exist, so each column attaches to its table
        ' field through DataPropertyName.
        DataGridView1.DataSource = ds.Tables(0)
        MDIParent1.MDIMessage_lbl.Text = "..."
        ' _getTotals runs only once the grid holds a non-empty result.
        _getTotals()
    End Sub

    ''' <summary>
    ''' Returning the name lets a Select both register the parameter and produce its placeholder
    ''' text in a single pass.
    ''' </summary>
    Private Shared Function _AddParam(cmd As MySqlCommand, name As String, value As Object) As String
        cmd.Parameters.AddWithValue(name, value)
        Return name
    End Function

    ''' <summary>Adds "AND column IN (...)" for the selected ids, unless nothing or only the "0" (all) row is selected.</summary>
    Private Shared Sub _AddInFilter(cmd As MySqlCommand, column As String, prefix As String, ids As List(Of String))
        ' "0" is skipped only when it is the sole selection. Together with other ids it goes into
        ' the list, so ["0","5"] gives IN (@customer0,@customer1).
        If ids.Count = 0 OrElse (ids.Count = 1 AndAlso ids(0) = "0") Then Return
        ' The numbered names built from each call's distinct prefix keep parameters from different
        ' filters from colliding on the same command.
        cmd.CommandText &= " AND " & column & " IN (" & String.Join(",", ids.Select(Function(id, i) _AddParam(cmd, prefix & i, id))) & ")"
    End Sub
End Class
