Imports MySqlConnector
Public Class PurchaseOrderCancelList
    ''' <summary>
    ''' Lists the purchase order cancel reasons. The pick goes to ex_cancel_type_id of the open
    ''' PurchaseOrderList and the comment (or the reason's name when none is written) to ex_cancel_reason;
    ''' 0 when none is picked.
    ''' </summary>
    Private Sub PurchaseOrderCancelList_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        ' Runs on every ShowDialog of the default instance, so a closed dialog never leaves an old pick.
        If Not Visible Then Return
        _SetPick(0)
        CommentsTxt.Text = ""
        Dim cmd As New MySqlCommand
        cmd.CommandText = "SELECT cancel_type_id, cancel_type_name AS Razon FROM purchase_order_cancel_type WHERE active = 1 ORDER BY cancel_type_name"
        DataGridView1.DataSource = _GetDataTable(cmd)
        DataGridView1.Columns("cancel_type_id").Visible = False
    End Sub

    Private Sub _SetPick(id As Integer)
        Dim reason As String = CommentsTxt.Text.Trim()
        If reason = "" AndAlso id <> 0 Then reason = CStr(DataGridView1.CurrentRow.Cells("Razon").Value)
        For Each f In Application.OpenForms.OfType(Of PurchaseOrderList)().ToList()
            f.ex_cancel_type_id = id
            f.ex_cancel_reason = reason
        Next
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click, DataGridView1.CellDoubleClick
        If DataGridView1.CurrentRow Is Nothing Then
            MsgBox("Seleccione una razon", MsgBoxStyle.Exclamation, "Aviso")
            Return
        End If
        _SetPick(CInt(DataGridView1.CurrentRow.Cells("cancel_type_id").Value))
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
