Imports MySqlConnector

''' <summary>
''' Packages received by WarehousePackageReception between the two dates.
''' </summary>
Public Class WarehousePackageReceptionList
    Private Sub WarehousePackageReceptionList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DateTimePicker1.Value = Today.AddDays(-7)
        DateTimePicker2.Value = Today
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        _Search()
    End Sub

    Public Sub _Search()
        Dim cmd As New MySqlCommand
        cmd.CommandText = "SELECT tracking_number, carrier_name, batch, status_name, user_fullname, date_created FROM mu_v_return_package_reception WHERE date_created >= @d1 AND date_created < @d2"
        If SearchTxt.Text.Trim <> "" Then
            cmd.CommandText += " AND (tracking_number LIKE @l OR batch = @s)"
            cmd.Parameters.AddWithValue("@s", SearchTxt.Text.Trim)
            cmd.Parameters.AddWithValue("@l", "%" & SearchTxt.Text.Trim & "%")
        End If
        cmd.CommandText += " ORDER BY date_created DESC"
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
        _ExportChecked(DataGridView1, "recepcion_paquetes")
    End Sub
End Class
