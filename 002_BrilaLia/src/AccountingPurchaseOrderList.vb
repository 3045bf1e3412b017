Imports MySqlConnector

''' <summary>
''' Drop-shipping purchase lines (purchase_type 10) for accounting, with the sale order they
''' serve, its shipping status and the invoice / pay note they were billed on. Shown by itself from
''' the menu or inside AccountingInvoiceList's Panel1.
''' </summary>
Public Class AccountingPurchaseOrderList
    Private Sub AccountingPurchaseOrderList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' By default the range runs from 30 days ago through today.
        DateTimePicker1.Value = Today.AddDays(-30)
        DateTimePicker2.Value = Today
    End Sub

    ''' <summary>
    ''' Builds the query from the date range and the optional search text, then hands it to
    ''' _FillList together with the grid and GroupBox2.
    ''' </summary>
    Public Overrides Sub _Search()
        Dim cmd As New MySqlCommand
        ' The sale order is matched on reference_order_number = linio_order_number with a LEFT
        ' JOIN. A purchase line without a matching sale still appears with empty sale columns, and
        ' it appears once for each sale order that shares that reference.
        cmd.CommandText = "SELECT d.purchase_order_id, d.purchase_order_detail_id, h.date_add, st.status_name, s.supplier_name, d.linio_order_number, o.sale_order_id, " &
            "o.shipping_status, p.seller_sku, p.product_name, d.quantity, d.unit_cost_tax_inc, d.quantity * d.unit_cost_tax_inc AS total_cost_tax_inc, " &
            "d.invoice_nbr, d.invoice_amount, d.paynote_id " &
            "FROM purchase_order_detail d JOIN purchase_order_header h ON h.purchase_order_id = d.purchase_order_id " &
            "LEFT JOIN supplier s ON s.supplier_id = h.supplier_id LEFT JOIN product p ON p.product_id = d.product_id " &
            "LEFT JOIN purchase_order_status st ON st.purchase_order_status_id = d.purchase_order_status_id " &
            "LEFT JOIN sale_order_header o ON o.reference_order_number = d.linio_order_number " &
            "WHERE d.purchase_type = 10 AND h.date_add >= @d1 AND h.date_add < @d2"
        If SearchTxt.Text.Trim <> "" Then
            ' The same text is compared exactly against the order id through @s, and as a
            ' substring against the other four columns through @l.
            cmd.CommandText += " AND (d.purchase_order_id = @s OR d.linio_order_number LIKE @l OR d.invoice_nbr LIKE @l OR s.supplier_name LIKE @l OR p.seller_sku LIKE @l)"
            cmd.Parameters.AddWithValue("@s", SearchTxt.Text.Trim)
            cmd.Parameters.AddWithValue("@l", "%" & SearchTxt.Text.Trim & "%")
        End If
        ' ORDER BY is appended only after the optional filter, so it always follows the whole
        ' WHERE clause.
        cmd.CommandText += " ORDER BY d.purchase_order_id DESC"
        cmd.Parameters.AddWithValue("@d1", DateTimePicker1.Value.Date)
        ' The upper bound is midnight of the day after the end date and is exclusive, so the last
        ' day counts whole; picking the 1st to the 5th queries from the 1st 00:00 up to, but not
        ' including, the 6th 00:00.
        cmd.Parameters.AddWithValue("@d2", DateTimePicker2.Value.Date.AddDays(1))
        _FillList(DataGridView1, GroupBox2, cmd)
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' A row index of -1 means the header row was double-clicked.
        If e.RowIndex < 0 Then Return
        PurchaseOrderForm.SourceLBL.Text = 0
        PurchaseOrderForm.PurchaseOrderIdTXT.Text = DataGridView1.Rows(e.RowIndex).Cells("purchase_order_id").Value
        ' Show, not ShowDialog, so this list stays usable while the default PurchaseOrderForm
        ' instance is open.
        PurchaseOrderForm.Show()
    End Sub
End Class
