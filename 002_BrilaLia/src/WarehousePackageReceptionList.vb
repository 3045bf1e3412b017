Imports MySqlConnector

''' <summary>
''' Packages received by WarehousePackageReception between the two dates.
''' </summary>
Public Class WarehousePackageReceptionList
    Public Overrides Sub _Search()
        Dim cmd As New MySqlCommand
        cmd.CommandText = "SELECT tracking_number, carrier_name, batch, status_name, user_fullname, date_created FROM mu_v_return_package_reception WHERE date_created >= @d1 AND date_created < @d2"
        If SearchTxt.Text.Trim <> "" Then
            ' A tracking number matches on any part, a batch only in full. For example, "123"
            ' finds tracking "A1234" but only batch "123".
            cmd.CommandText += " AND (tracking_number LIKE @l OR batch = @s)"
            cmd.Parameters.AddWithValue("@s", SearchTxt.Text.Trim)
            cmd.Parameters.AddWithValue("@l", "%" & SearchTxt.Text.Trim & "%")
        End If
        cmd.CommandText += " ORDER BY date_created DESC"
        cmd.Parameters.AddWithValue("@d1", DateTimePicker1.Value.Date)
        ' The next day's midnight is the upper bound, so every package from the end date is
        ' included.
        cmd.Parameters.AddWithValue("@d2", DateTimePicker2.Value.Date.AddDays(1))
        _FillList(DataGridView1, GroupBox2, cmd)
    End Sub
End Class
