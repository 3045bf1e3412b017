Imports MySqlConnector
Public Class WarehouseOperadorEnRuta
    ''' <summary>
    ''' Lists the active pickup operators. The pick goes to operator_id of the open
    ''' WarehousePurchaseOrderList; 0 when none is picked.
    ''' </summary>
    Private Sub WarehouseOperadorEnRuta_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        ' Runs on every ShowDialog of the default instance, so a closed dialog never leaves an old pick.
        If Not Visible Then Return
        _SetPick(0)
        Dim cmd As New MySqlCommand
        cmd.CommandText = "SELECT operador_id, fullname AS Operador FROM operator WHERE active = 1 ORDER BY fullname"
        DataGridView1.DataSource = _GetDataTable(cmd)
        DataGridView1.Columns("operador_id").Visible = False
    End Sub

    Private Sub _SetPick(id As Integer)
        For Each f In Application.OpenForms.OfType(Of WarehousePurchaseOrderList)().ToList()
            f.operator_id = id
        Next
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click, DataGridView1.CellDoubleClick
        If DataGridView1.CurrentRow Is Nothing Then
            MsgBox("Seleccione un operador", MsgBoxStyle.Exclamation, "Aviso")
            Return
        End If
        _SetPick(CInt(DataGridView1.CurrentRow.Cells("operador_id").Value))
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
