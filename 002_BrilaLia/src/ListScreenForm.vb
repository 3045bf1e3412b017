''' <summary>
''' The menu's plain list screens (Bitacora Compras, Kardex, Embarques…): a search box, two dates and a search
''' button over a grid with a "chk" column, the Todos/Ninguno links and Exportar of the checked rows.
''' Each screen inherits it and writes its own query in _Search.
''' </summary>
Public Class ListScreenForm
    Private Sub ListScreenForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DateTimePicker1.Value = Today.AddDays(-7)
        DateTimePicker2.Value = Today
    End Sub

    Public Overridable Sub _Search()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        _Search()
    End Sub

    Private Sub LinkSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        _CheckAll(DataGridView1, True)
    End Sub

    Private Sub LinkUnselectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        _CheckAll(DataGridView1, False)
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        _ExportChecked(DataGridView1, Name)
    End Sub
End Class
