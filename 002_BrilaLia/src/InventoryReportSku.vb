Imports MySqlConnector

''' <summary>
''' Inventory count report by SKU: what the captures between the two dates counted per product, beside its system stock.
''' </summary>
Public Class InventoryReportSku
    Private Sub InventoryReportSku_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DateTimePicker1.Value = Today.AddDays(-7)
        DateTimePicker2.Value = Today
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        _Search()
    End Sub

    Public Sub _Search()
        Dim cmd As New MySqlCommand
        cmd.CommandText = "SELECT p.product_id, p.seller_sku, p.product_name, COUNT(DISTINCT d.Capture_ID) AS capturas, SUM(d.total) AS total_contado, " &
            "IFNULL((SELECT SUM(x.quantity) FROM product_location x WHERE x.product_id = p.product_id), 0) AS stock_sistema " &
            "FROM inventories_capture_detail d JOIN product p ON p.product_id = d.product_id WHERE d.date_created >= @d1 AND d.date_created < @d2"
        If SearchTxt.Text.Trim <> "" Then
            cmd.CommandText += " AND (p.seller_sku LIKE @l OR p.product_id = @s)"
            cmd.Parameters.AddWithValue("@s", SearchTxt.Text.Trim)
            cmd.Parameters.AddWithValue("@l", "%" & SearchTxt.Text.Trim & "%")
        End If
        cmd.CommandText += " GROUP BY p.product_id, p.seller_sku, p.product_name ORDER BY p.seller_sku"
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
        _ExportChecked(DataGridView1, "reporte_sku")
    End Sub
End Class
