Imports MySqlConnector

''' <summary>
''' Warehouse log: the stock moves changed or removed (stock_move_bitacora) between the two dates.
''' </summary>
Public Class WarehouseBitacora
    Public Overrides Sub _Search()
        Dim cmd As New MySqlCommand
        ' Unlike the transfer list, the date range here filters on date_deleted, so a row appears
        ' by when it was removed, not when the move was made. deleted_by is joined to user to show
        ' who removed it.
        cmd.CommandText = "SELECT b.id, b.date_created, mt.move_type_name, p.seller_sku, b.quantity, b.source, b.comments, b.date_deleted, u.user_name AS deleted_by, b.comments_deleted " &
            "FROM stock_move_bitacora b LEFT JOIN product p ON p.product_id = b.product_id LEFT JOIN move_type mt ON mt.move_type_id = b.move_type_id " &
            "LEFT JOIN `user` u ON u.user_id = b.deleted_by WHERE b.date_deleted >= @d1 AND b.date_deleted < @d2"
        If SearchTxt.Text.Trim <> "" Then
            ' The text is matched as a substring of the SKU or the source column; for example,
            ' "A1" is sent as "%A1%".
            cmd.CommandText += " AND (p.seller_sku LIKE @l OR b.source LIKE @l)"
            cmd.Parameters.AddWithValue("@s", SearchTxt.Text.Trim)
            cmd.Parameters.AddWithValue("@l", "%" & SearchTxt.Text.Trim & "%")
        End If
        cmd.CommandText += " ORDER BY b.date_deleted DESC"
        cmd.Parameters.AddWithValue("@d1", DateTimePicker1.Value.Date)
        cmd.Parameters.AddWithValue("@d2", DateTimePicker2.Value.Date.AddDays(1))
        _FillList(DataGridView1, GroupBox2, cmd)
    End Sub
End Class
