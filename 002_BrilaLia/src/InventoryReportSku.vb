Imports MySqlConnector

''' <summary>
''' Inventory count report by SKU: what the captures between the two dates counted per product, beside its system stock.
''' </summary>
Public Class InventoryReportSku
    Public Overrides Sub _Search()
        Dim cmd As New MySqlCommand
        ' Captures are counted as distinct Capture_ID per product and their totals summed;
        ' stock_sistema sums every product_location row of the product, is not limited by the
        ' dates, and is 0 when the product has none.
        cmd.CommandText = "SELECT p.product_id, p.seller_sku, p.product_name, COUNT(DISTINCT d.Capture_ID) AS capturas, SUM(d.total) AS total_contado, " &
            "IFNULL((SELECT SUM(x.quantity) FROM product_location x WHERE x.product_id = p.product_id), 0) AS stock_sistema " &
            "FROM inventories_capture_detail d JOIN product p ON p.product_id = d.product_id WHERE d.date_created >= @d1 AND d.date_created < @d2"
        If SearchTxt.Text.Trim <> "" Then
            ' The text matches part of a SKU or an exact product id.
            cmd.CommandText += " AND (p.seller_sku LIKE @l OR p.product_id = @s)"
            cmd.Parameters.AddWithValue("@s", SearchTxt.Text.Trim)
            cmd.Parameters.AddWithValue("@l", "%" & SearchTxt.Text.Trim & "%")
        End If
        cmd.CommandText += " GROUP BY p.product_id, p.seller_sku, p.product_name ORDER BY p.seller_sku"
        cmd.Parameters.AddWithValue("@d1", DateTimePicker1.Value.Date)
        ' As in the other list screens, the next day at 00:00 is the exclusive end, so the whole
        ' second date is included.
        cmd.Parameters.AddWithValue("@d2", DateTimePicker2.Value.Date.AddDays(1))
        _FillList(DataGridView1, GroupBox2, cmd)
    End Sub
End Class
