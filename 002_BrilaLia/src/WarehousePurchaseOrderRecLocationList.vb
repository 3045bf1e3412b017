Imports MySqlConnector
Public Class WarehousePurchaseOrderRecLocationList
    ''' <summary>
    ''' Lists the active locations that can receive purchased stock (no return or scrap locations).
    ''' The pick goes to location_id of the open WarehousePurchaseOrderForm; 0 when none is picked.
    ''' </summary>
    Private Sub WarehousePurchaseOrderRecLocationList_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        ' Runs on every ShowDialog of the default instance, so a closed dialog never leaves an old pick.
        If Not Visible Then Return
        _SetPick(0)
        Dim cmd As New MySqlCommand
        cmd.CommandText = "SELECT location_id, warehouse_name AS Almacen, location_name AS Ubicacion, location_type_name AS Tipo, barcode AS Codigo FROM mu_v_locationinfo WHERE active = 1 AND warehouse_active = 1 AND is_return = 0 AND is_scrap = 0 ORDER BY warehouse_name, location_name"
        DataGridView1.DataSource = _GetDataTable(cmd)
        DataGridView1.Columns("location_id").Visible = False
    End Sub

    Private Sub _SetPick(id As Integer)
        For Each f In Application.OpenForms.OfType(Of WarehousePurchaseOrderForm)().ToList()
            f.location_id = id
        Next
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click, DataGridView1.CellDoubleClick
        If DataGridView1.CurrentRow Is Nothing Then
            MsgBox("Seleccione una ubicacion", MsgBoxStyle.Exclamation, "Aviso")
            Return
        End If
        _SetPick(CInt(DataGridView1.CurrentRow.Cells("location_id").Value))
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
