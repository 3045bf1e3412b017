Imports MySqlConnector

''' <summary>
''' Order lines still pending (line status 1) of the orders made between the two dates.
''' </summary>
Public Class CatPendingOrders
    Public Overrides Sub _Search()
        Dim cmd As New MySqlCommand
        ' Only detail lines with status 1 are listed, one row per line, so an order with three
        ' pending lines appears three times; customer, product and status are LEFT JOINs, so a
        ' line whose references are missing still shows, with those columns empty.
        cmd.CommandText = "SELECT h.sale_order_id, h.reference_order_number, h.date_add, c.customer_name, st.status_name, p.seller_sku, p.product_name, d.quantity, d.unit_price_tax_inc " &
            "FROM sale_order_detail d JOIN sale_order_header h ON h.sale_order_id = d.sale_order_id LEFT JOIN customer c ON c.customer_id = h.customer_id " &
            "LEFT JOIN product p ON p.product_id = d.product_id LEFT JOIN sale_order_status st ON st.sale_order_status_id = d.sale_order_status_id " &
            "WHERE d.sale_order_status_id = 1 AND h.date_add >= @d1 AND h.date_add < @d2"
        ' The same text is tried as an exact order id and as part of the reference or SKU; a blank
        ' box adds no filter.
        If SearchTxt.Text.Trim <> "" Then
            cmd.CommandText += " AND (h.sale_order_id = @s OR h.reference_order_number LIKE @l OR p.seller_sku LIKE @l)"
            cmd.Parameters.AddWithValue("@s", SearchTxt.Text.Trim)
            cmd.Parameters.AddWithValue("@l", "%" & SearchTxt.Text.Trim & "%")
        End If
        cmd.CommandText += " ORDER BY h.date_add"
        cmd.Parameters.AddWithValue("@d1", DateTimePicker1.Value.Date)
        ' The upper bound is exclusive and one day past the second date, so orders from any hour
        ' of that day count: days 1 to 5 become date_add ≥ day 1 00:00 and < day 6 00:00.
        cmd.Parameters.AddWithValue("@d2", DateTimePicker2.Value.Date.AddDays(1))
        _FillList(DataGridView1, GroupBox2, cmd)
    End Sub
End Class
