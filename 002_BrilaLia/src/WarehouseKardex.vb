Imports MySqlConnector

''' <summary>
''' Kardex: the stock moves of one product (SKU or id) between the two dates, oldest first.
''' </summary>
Public Class WarehouseKardex
    Public Overrides Sub _Search()
        Dim cmd As New MySqlCommand
        ' The inner JOIN on product drops moves without a product row. The LEFT JOINs keep moves
        ' whose type, locations or user are missing, showing nulls there.
        cmd.CommandText = "SELECT m.date_created, mt.move_type_name, m.source, s.location_name AS origen, t.location_name AS destino, m.inv_inicial, m.quantity, m.inv_final, m.inv_global, m.comments, u.user_name " &
            "FROM stock_move m JOIN product p ON p.product_id = m.product_id LEFT JOIN move_type mt ON mt.move_type_id = m.move_type_id " &
            "LEFT JOIN mu_v_locationinfo s ON s.location_id = m.source_location_id LEFT JOIN mu_v_locationinfo t ON t.location_id = m.destination_location_id " &
            "LEFT JOIN `user` u ON u.user_id = m.user_id WHERE m.date_created >= @d1 AND m.date_created < @d2"
        ' An empty text lists the moves of every product. Otherwise the text must equal the SKU or
        ' the id exactly.
        If SearchTxt.Text.Trim <> "" Then
            cmd.CommandText += " AND (p.seller_sku = @s OR p.product_id = @s)"
            cmd.Parameters.AddWithValue("@s", SearchTxt.Text.Trim)
            cmd.Parameters.AddWithValue("@l", "%" & SearchTxt.Text.Trim & "%")
        End If
        ' m.id breaks ties between moves with the same timestamp, keeping their insertion order.
        cmd.CommandText += " ORDER BY m.date_created, m.id"
        cmd.Parameters.AddWithValue("@d1", DateTimePicker1.Value.Date)
        ' Adding a day makes the end date inclusive. For example, 1 to 3 March queries from 1
        ' March 00:00 up to, but not including, 4 March 00:00.
        cmd.Parameters.AddWithValue("@d2", DateTimePicker2.Value.Date.AddDays(1))
        _FillList(DataGridView1, GroupBox2, cmd)
    End Sub
End Class
