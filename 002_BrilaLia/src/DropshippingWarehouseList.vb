Imports MySqlConnector
Public Class DropshippingWarehouseList
    ''' <summary>
    ''' Lists the locations of the supplier (drop-shipping, warehouse_type_id 3) warehouses. The id handed
    ''' back is the location_id, as sale_order_header.warehouse_id holds location ids (mu_v_locationinfo).
    ''' It goes to warehouse_id of the open PurchaseSaleOrderList; 0 when none is picked.
    ''' </summary>
    Private Sub DropshippingWarehouseList_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        ' Runs on every ShowDialog of the default instance, so a closed dialog never leaves an old pick.
        If Not Visible Then Return
        _SetPick(0)
        Dim cmd As New MySqlCommand
        cmd.CommandText = "SELECT location_id, warehouse_name AS Almacen, location_name AS Ubicacion, reference AS Referencia FROM mu_v_locationinfo WHERE warehouse_type_id = 3 AND active = 1 AND warehouse_active = 1 ORDER BY warehouse_name, location_name"
        DataGridView1.DataSource = _GetDataTable(cmd)
        DataGridView1.Columns("location_id").Visible = False
    End Sub

    Private Sub _SetPick(id As Integer)
        For Each f In Application.OpenForms.OfType(Of PurchaseSaleOrderList)().ToList()
            f.warehouse_id = id
        Next
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click, DataGridView1.CellDoubleClick
        If DataGridView1.CurrentRow Is Nothing Then
            MsgBox("Seleccione un almacen", MsgBoxStyle.Exclamation, "Aviso")
            Return
        End If
        _SetPick(CInt(DataGridView1.CurrentRow.Cells("location_id").Value))
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
