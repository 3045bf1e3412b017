Imports MySqlConnector

''' <summary>
''' Each grid row is one purchase order detail line, and double-clicking a row opens its order.
''' </summary>
Public Class BitacoraCompras
    ''' <summary>
    ''' Purchase order lines of the orders made between the two dates (both days included). A text
    ''' narrows them to an order id, or a reference, SKU or supplier containing it.
    ''' </summary>
    Public Overrides Sub _Search()
        Dim cmd As New MySqlCommand
        ' Status comes from the detail line, while type, reference and user come from the header.
        ' The LEFT joins keep lines whose supplier, product, status, type or user row is missing,
        ' and each line's total is quantity times unit cost with tax.
        cmd.CommandText = "SELECT h.purchase_order_id, h.date_add, st.status_name, pt.purchase_type_name, s.supplier_name, h.reference, p.seller_sku, p.product_name, " &
            "d.quantity, d.quantity_rec, d.unit_cost_tax_inc, d.quantity * d.unit_cost_tax_inc AS total_cost_tax_inc, d.invoice_nbr, d.reception_date, u.user_name " &
            "FROM purchase_order_detail d JOIN purchase_order_header h ON h.purchase_order_id = d.purchase_order_id " &
            "LEFT JOIN supplier s ON s.supplier_id = h.supplier_id LEFT JOIN product p ON p.product_id = d.product_id " &
            "LEFT JOIN purchase_order_status st ON st.purchase_order_status_id = d.purchase_order_status_id " &
            "LEFT JOIN purchase_type pt ON pt.id_purchase_type = h.purchase_type_id LEFT JOIN `user` u ON u.user_id = h.user_id " &
            "WHERE h.date_add >= @d1 AND h.date_add < @d2"
        If SearchTxt.Text.Trim <> "" Then
            ' The SKU and supplier columns are null for lines without a matching product or
            ' supplier, so those lines can only be found by order id or reference.
            cmd.CommandText += " AND (h.purchase_order_id = @s OR h.reference LIKE @l OR p.seller_sku LIKE @l OR s.supplier_name LIKE @l)"
            cmd.Parameters.AddWithValue("@s", SearchTxt.Text.Trim)
            cmd.Parameters.AddWithValue("@l", "%" & SearchTxt.Text.Trim & "%")
        End If
        ' Newest orders come first, and the lines of each order stay together in detail-id order.
        cmd.CommandText += " ORDER BY h.purchase_order_id DESC, d.purchase_order_detail_id"
        cmd.Parameters.AddWithValue("@d1", DateTimePicker1.Value.Date)
        cmd.Parameters.AddWithValue("@d2", DateTimePicker2.Value.Date.AddDays(1))
        _FillList(DataGridView1, GroupBox2, cmd)
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' A row index of -1 means the header row was double-clicked.
        If e.RowIndex < 0 Then Return
        PurchaseOrderForm.SourceLBL.Text = 0
        PurchaseOrderForm.PurchaseOrderIdTXT.Text = DataGridView1.Rows(e.RowIndex).Cells("purchase_order_id").Value
        ' Shown modeless on the default instance, so the list can still be browsed while the order
        ' is open.
        PurchaseOrderForm.Show()
    End Sub
End Class
