Imports MySqlConnector
''' <summary>
''' The pickers that screens open as dialogs: lists the rows of the query (its first column is the
''' hidden id) and hands the chosen id to the caller's open forms; 0 when none is picked.
''' </summary>
Public Class PickerDialog
    Private prompt, query As String
    Private pick As Action(Of Integer)

    Protected Sub Setup(formName As String, title As String, group As String, prompt As String, query As String, pick As Action(Of Integer))
        Name = formName
        Text = title
        GroupBox1.Text = group
        Me.prompt = prompt
        Me.query = query
        Me.pick = pick
    End Sub

    Private Sub PickerDialog_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        ' Runs on every ShowDialog of the default instance, so a closed dialog never leaves an old pick.
        If Not Visible OrElse pick Is Nothing Then Return
        pick(0)
        DataGridView1.DataSource = _GetDataTable(New MySqlCommand(query))
        DataGridView1.Columns(0).Visible = False
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click, DataGridView1.CellDoubleClick
        If DataGridView1.CurrentRow Is Nothing Then
            MsgBox(prompt, MsgBoxStyle.Exclamation, "Aviso")
            Return
        End If
        pick(CInt(DataGridView1.CurrentRow.Cells(0).Value))
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
