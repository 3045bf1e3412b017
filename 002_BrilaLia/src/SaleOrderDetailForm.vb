Imports MySqlConnector

''' <summary>
''' Detail of one order line. The lists fill its controls through the default instance, remove
''' TabPage2 (kit) / TabPage3 (cart) when they don't apply and ShowDialog it; its dialogs write
''' back into it (payment, carrier, mediation follow-up, labels).
''' </summary>
Public Class SaleOrderDetailForm

    Private Sub SaleOrderDetailForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' isKitLBL, isCartLBL and the id boxes must be filled before ShowDialog, because Load
        ' reads them right away.
        If isKitLBL.Text = "1" Then
            ' total_quantity is the component quantity times the line quantity. For example, 2 per
            ' kit × 3 kits gives 6.
            Dim cmd As New MySqlCommand("SELECT k.kit_product_id AS product_id, p.seller_sku, p.product_name, k.quantity, k.quantity * @qty AS total_quantity " &
                                        "FROM product_kit k LEFT JOIN product p ON p.product_id = k.kit_product_id WHERE k.product_id = @product_id ORDER BY k.kit_id")
            ' Val turns empty or non-numeric text into 0, which matches no rows.
            cmd.Parameters.AddWithValue("@product_id", Val(ProductIdTXT.Text))
            cmd.Parameters.AddWithValue("@qty", Val(QuantityTxt.Text))
            KitDataGridView.DataSource = _GetDataTable(cmd)
        End If
        If isCartLBL.Text = "1" Then
            ' The cart tab lists every line of the same sale order, each with its status name.
            Dim cmd As New MySqlCommand("SELECT d.sale_order_detail_id, d.product_id, p.seller_sku, p.product_name, d.quantity, d.unit_price_tax_inc, s.status_name " &
                                        "FROM sale_order_detail d LEFT JOIN product p ON p.product_id = d.product_id " &
                                        "LEFT JOIN sale_order_status s ON s.sale_order_status_id = d.sale_order_status_id WHERE d.sale_order_id = @so ORDER BY d.sale_order_detail_id")
            cmd.Parameters.AddWithValue("@so", Val(SaleOrderIdTxt.Text))
            CartDataGridView.DataSource = _GetDataTable(cmd)
        End If
        _loadForwardLabels()
        _loadMediationCustomerServiceInfo(ReferenceOrderTxt.Text)
    End Sub

    ''' <summary>The default instance starts fresh next time, with all its tabs.</summary>
    Private Sub SaleOrderDetailForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' A form shown with ShowDialog is not disposed when it closes. Disposing here makes the
        ' default instance rebuild with the tabs the callers removed.
        Dispose()
    End Sub

    ''' <summary>Labels already made for the order (tracking number, carrier, service, cost).</summary>
    Public Sub _loadForwardLabels()
        ' Label details are joined on both the order and the tracking number. A tracking number
        ' without a shipping_label_info row therefore shows empty carrier, service and cost.
        ' Newest rows come first, with id breaking ties on equal dates.
        Dim cmd As New MySqlCommand("SELECT t.tracking_number, l.carrier_name, l.service_type, l.shipment_cost, t.date_created " &
                                    "FROM sale_order_tracking_number t LEFT JOIN shipping_label_info l ON l.sale_order_id = t.sale_order_id AND l.tracking_number = t.tracking_number " &
                                    "WHERE t.sale_order_id = @so ORDER BY t.date_created DESC, t.id DESC")
        cmd.Parameters.AddWithValue("@so", Val(SaleOrderIdTxt.Text))
        LabelsDataGridView.DataSource = _GetDataTable(cmd)
    End Sub

    ''' <summary>The marketplace mediation of the reference and the customer-service follow-up on it.</summary>
    Public Sub _loadMediationCustomerServiceInfo(refnum As String)
        ' The mediation is matched by the order's reference number against meli_oid.
        Dim cmd As New MySqlCommand("SELECT reason_claim_opened, reason_detail, interactions_current_responsible, interactions_last_action, " &
                                    "available_actions_respondent_timeout FROM m_melimediations WHERE meli_oid = @ref")
        cmd.Parameters.AddWithValue("@ref", refnum)
        MediationDataGridView.DataSource = _GetDataTable(cmd)
        ' The left join keeps follow-up rows whose user has no match; their user name shows empty.
        Dim cs As New MySqlCommand("SELECT m.status_cs, m.real_reason, m.area_cs, u.user_name, m.date_created FROM sale_order_mediation_customer_service m " &
                                   "LEFT JOIN `user` u ON u.user_id = m.user_id WHERE m.reference_order_number = @ref ORDER BY m.date_created DESC, m.id DESC")
        cs.Parameters.AddWithValue("@ref", refnum)
        MediationCSDataGridView.DataSource = _GetDataTable(cs)
    End Sub

    Private Sub ChangePaymentBtn_Click(sender As Object, e As EventArgs) Handles ChangePaymentBtn.Click
        Dim f As New SaleOrderDetailChangePayForm
        ' Each dialog receives the order id through its own text box before it opens modally.
        f.SaleOrderIDTxt.Text = SaleOrderIdTxt.Text
        f.ShowDialog()
    End Sub

    Private Sub ChangeCarrierBtn_Click(sender As Object, e As EventArgs) Handles ChangeCarrierBtn.Click
        Dim f As New SaleOrderDetailChangeShipmentProvider
        f.SaleOrderIDTxt.Text = SaleOrderIdTxt.Text
        f.ShowDialog()
    End Sub

    Private Sub MediationBtn_Click(sender As Object, e As EventArgs) Handles MediationBtn.Click
        Dim f As New SaleOrderDetailChangeMediationCS
        f.SaleOrderIdLbl.Text = SaleOrderIdTxt.Text
        ' The mediation dialog also needs the reference number, which keys both mediation tables.
        f.ReferenceOrderNumberLbl.Text = ReferenceOrderTxt.Text
        f.ShowDialog()
    End Sub

    Private Sub ShippingBtn_Click(sender As Object, e As EventArgs) Handles ShippingBtn.Click
        Dim f As New ShippmentList
        ' ShippmentList reads ProductIdLbl for the product's weight and dimensions when it creates
        ' a label. It then writes the new tracking number into this form's default instance.
        f.SaleOrderIdLbl.Text = SaleOrderIdTxt.Text
        f.ProductIdLbl.Text = ProductIdTXT.Text
        f.ShowDialog()
    End Sub

End Class
