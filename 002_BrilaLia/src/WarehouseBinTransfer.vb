Imports MySqlConnector

''' <summary>
''' Stock moved from one bin (location) to another of the same warehouse between the two dates.
''' </summary>
Public Class WarehouseBinTransfer
    ''' <summary>
    ''' Lists transfers inside one warehouse. It selects moves of type 2 whose origin and
    ''' destination, each looked up separately in mu_v_locationinfo, share a warehouse_id and fall
    ''' within the picker dates, adds an optional text filter, and hands the command to _FillList.
    ''' </summary>
    Public Overrides Sub _Search()
        Dim cmd As New MySqlCommand
        cmd.CommandText = "SELECT m.id, m.date_created, p.seller_sku, p.product_name, m.quantity, s.warehouse_name, s.location_name AS origen, t.location_name AS destino, m.comments, u.user_name " &
            "FROM stock_move m JOIN mu_v_locationinfo s ON s.location_id = m.source_location_id JOIN mu_v_locationinfo t ON t.location_id = m.destination_location_id " &
            "LEFT JOIN product p ON p.product_id = m.product_id LEFT JOIN `user` u ON u.user_id = m.user_id " &
            "WHERE m.move_type_id = 2 AND s.warehouse_id = t.warehouse_id AND m.date_created >= @d1 AND m.date_created < @d2"
        If SearchTxt.Text.Trim <> "" Then
            cmd.CommandText += " AND (p.seller_sku LIKE @l OR s.location_name LIKE @l OR t.location_name LIKE @l)"
            cmd.Parameters.AddWithValue("@s", SearchTxt.Text.Trim)
            cmd.Parameters.AddWithValue("@l", "%" & SearchTxt.Text.Trim & "%")
        End If
        cmd.CommandText += " ORDER BY m.date_created DESC"
        cmd.Parameters.AddWithValue("@d1", DateTimePicker1.Value.Date)
        ' The end bound is exclusive and one day past the second picker, so that whole day is
        ' included. For example, pickers on day 1 and day 3 select from day 1 00:00 up to, but not
        ' including, day 4 00:00.
        cmd.Parameters.AddWithValue("@d2", DateTimePicker2.Value.Date.AddDays(1))
        _FillList(DataGridView1, GroupBox2, cmd)
    End Sub
End Class
