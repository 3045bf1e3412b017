Imports MySqlConnector

''' <summary>
''' Stock moved from one bin (location) to another of the same warehouse between the two dates.
''' </summary>
Public Class WarehouseBinTransfer
    Private Sub WarehouseBinTransfer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DateTimePicker1.Value = Today.AddDays(-7)
        DateTimePicker2.Value = Today
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        _Search()
    End Sub

    Public Sub _Search()
        Dim cmd As New MySqlCommand
        cmd.CommandText = "SELECT m.id, m.date_created, p.seller_sku, p.product_name, m.quantity, s.warehouse_name, s.location_name AS origen, t.location_name AS destino, m.comments, u.user_name " &
            "FROM stock_move m JOIN mu_v_locationinfo s ON s.location_id = m.source_location_id JOIN mu_v_locationinfo t ON t.location_id = m.destination_location_id " &
            "LEFT JOIN product p ON p.product_id = m.product_id LEFT JOIN `user` u ON u.user_id = m.user_id " &
            "WHERE s.warehouse_id = t.warehouse_id AND m.date_created >= @d1 AND m.date_created < @d2"
        If SearchTxt.Text.Trim <> "" Then
            cmd.CommandText += " AND (p.seller_sku LIKE @l OR s.location_name LIKE @l OR t.location_name LIKE @l)"
            cmd.Parameters.AddWithValue("@s", SearchTxt.Text.Trim)
            cmd.Parameters.AddWithValue("@l", "%" & SearchTxt.Text.Trim & "%")
        End If
        cmd.CommandText += " ORDER BY m.date_created DESC"
        cmd.Parameters.AddWithValue("@d1", DateTimePicker1.Value.Date)
        cmd.Parameters.AddWithValue("@d2", DateTimePicker2.Value.Date.AddDays(1))
        _FillList(DataGridView1, GroupBox2, cmd)
    End Sub

    Private Sub LinkSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        _CheckAll(DataGridView1, True)
    End Sub

    Private Sub LinkUnselectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        _CheckAll(DataGridView1, False)
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        _ExportChecked(DataGridView1, "bin_transfer")
    End Sub
End Class
