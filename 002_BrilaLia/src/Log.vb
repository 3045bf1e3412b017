Imports MySqlConnector

''' <summary>
''' Tracking log summary: guides per carrier and status logged between the two dates (TrackingLog shows the detail).
''' </summary>
Public Class Log
    Public Overrides Sub _Search()
        Dim cmd As New MySqlCommand
        ' One row per carrier and status, with its guide count and the first and last log times in
        ' the range.
        cmd.CommandText = "SELECT carrier_name, status_name, COUNT(*) AS guias, MIN(date_created) AS primero, MAX(date_created) AS ultimo FROM sale_order_tracking_Log WHERE date_created >= @d1 AND date_created < @d2"
        If SearchTxt.Text.Trim <> "" Then
            ' A tracking number must match exactly, while the carrier name may match in part.
            cmd.CommandText += " AND (carrier_name LIKE @l OR tracking_number = @s)"
            cmd.Parameters.AddWithValue("@s", SearchTxt.Text.Trim)
            cmd.Parameters.AddWithValue("@l", "%" & SearchTxt.Text.Trim & "%")
        End If
        ' Within each carrier the most frequent status comes first.
        cmd.CommandText += " GROUP BY carrier_name, status_name ORDER BY carrier_name, guias DESC"
        cmd.Parameters.AddWithValue("@d1", DateTimePicker1.Value.Date)
        ' The exclusive next-day bound takes in every log of the second date.
        cmd.Parameters.AddWithValue("@d2", DateTimePicker2.Value.Date.AddDays(1))
        _FillList(DataGridView1, GroupBox2, cmd)
    End Sub
End Class
