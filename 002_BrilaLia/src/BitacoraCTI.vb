Imports MySqlConnector

''' <summary>
''' Sales log of the orders assigned to the CTI warehouse (warehouse 11) made between the two dates.
''' </summary>
Public Class BitacoraCTI
    Public Overrides Sub _Search()
        Dim cmd As New MySqlCommand
        ' The inner join to mu_v_locationinfo drops orders whose warehouse_id has no location row.
        ' The warehouse_id = 11 filter is applied to the view's column, not to the order's.
        cmd.CommandText = "SELECT h.sale_order_id, h.reference_order_number, h.date_add, c.customer_name, w.location_name, h.tracking_number, h.shipping_status, h.total_price_tax_inc " &
            "FROM sale_order_header h JOIN mu_v_locationinfo w ON w.location_id = h.warehouse_id LEFT JOIN customer c ON c.customer_id = h.customer_id " &
            "WHERE w.warehouse_id = 11 AND h.date_add >= @d1 AND h.date_add < @d2"
        If SearchTxt.Text.Trim <> "" Then
            ' @s must equal the sale order id exactly, while @l finds the text anywhere in the
            ' reference or the tracking number.
            cmd.CommandText += " AND (h.sale_order_id = @s OR h.reference_order_number LIKE @l OR h.tracking_number LIKE @l)"
            cmd.Parameters.AddWithValue("@s", SearchTxt.Text.Trim)
            cmd.Parameters.AddWithValue("@l", "%" & SearchTxt.Text.Trim & "%")
        End If
        cmd.CommandText += " ORDER BY h.date_add DESC"
        cmd.Parameters.AddWithValue("@d1", DateTimePicker1.Value.Date)
        ' The exclusive bound at the start of the following day keeps every order of the end date.
        cmd.Parameters.AddWithValue("@d2", DateTimePicker2.Value.Date.AddDays(1))
        _FillList(DataGridView1, GroupBox2, cmd)
    End Sub
End Class
