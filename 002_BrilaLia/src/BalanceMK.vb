Imports MySqlConnector

''' <summary>
''' Sales balance per marketplace (the order's customer, as the Bitacoras call their channels):
''' orders, sales, cost, shipping and the marketplace charges of sale_order_statement between two dates.
''' </summary>
Public Class BalanceMK
    Private Sub BalanceMK_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' By default the range runs from the first day of the current month through today.
        DateTimePicker1.Value = New Date(Today.Year, Today.Month, 1)
        DateTimePicker2.Value = Today
    End Sub

    Public Overrides Sub _Search()
        Dim cmd As New MySqlCommand
        ' Rows are per customer. The balance subtracts cost, shipping and the three statement
        ' charges from each order's sale; for example, 1000 - 600 - 100 - 150 - 20 - 10 gives 120.
        ' Missing statement values count as 0.
        cmd.CommandText = "SELECT IFNULL(c.customer_name, 'Sin cliente') AS marketplace, COUNT(h.sale_order_id) AS ordenes, SUM(h.total_price_tax_inc) AS venta, " &
            "SUM(h.total_cost_tax_inc) AS costo, SUM(h.shipping_cost) AS costo_envio, SUM(IFNULL(st.comission, 0)) AS comision, " &
            "SUM(IFNULL(st.shipping_charge, 0)) AS cargo_envio, SUM(IFNULL(st.others, 0)) AS otros, " &
            "SUM(h.total_price_tax_inc - h.total_cost_tax_inc - h.shipping_cost - IFNULL(st.comission, 0) - IFNULL(st.shipping_charge, 0) - IFNULL(st.others, 0)) AS balance " &
            "FROM sale_order_header h LEFT JOIN customer c ON c.customer_id = h.customer_id LEFT JOIN sale_order_statement st ON st.sale_order_id = h.sale_order_id " &
            "WHERE h.date_add >= @d1 AND h.date_add < @d2"
        If SearchTxt.Text.Trim <> "" Then
            ' A null customer_name never matches LIKE, so the 'Sin cliente' row disappears
            ' whenever a search text is given.
            cmd.CommandText += " AND c.customer_name LIKE @l"
            cmd.Parameters.AddWithValue("@l", "%" & SearchTxt.Text.Trim & "%")
        End If
        ' Grouping is by name, so all orders without a customer collapse into one 'Sin cliente'
        ' row, and customers sharing a name are merged.
        cmd.CommandText += " GROUP BY c.customer_name ORDER BY venta DESC"
        cmd.Parameters.AddWithValue("@d1", DateTimePicker1.Value.Date)
        ' The end date plus one day is used as an exclusive bound, which includes the whole last
        ' day.
        cmd.Parameters.AddWithValue("@d2", DateTimePicker2.Value.Date.AddDays(1))
        _FillList(DataGridView1, GroupBox2, cmd)
    End Sub
End Class
