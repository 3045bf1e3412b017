Imports MySqlConnector

''' <summary>
''' The warehouses.
''' </summary>
Public Class WarehouseListfrm
    Private Sub WarehouseListfrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadDataGridViewWarehouseList("Todos")
    End Sub

    Public Overrides Sub _Search()
        LoadDataGridViewWarehouseList(SearchTxt.Text)
    End Sub

    ''' <summary>"Todos" (or an empty text) lists every row; any other text narrows the list to the rows containing it.</summary>
    Public Sub LoadDataGridViewWarehouseList(search As String)
        Dim cmd As New MySqlCommand
        cmd.CommandText = "SELECT w.warehouse_id, w.warehouse_name, w.reference, t.warehouse_type_name, w.company, w.city, w.state, w.contact_name, w.contact_phone, w.active " &
            "FROM warehouse w LEFT JOIN warehouse_type t ON t.warehouse_type_id = w.warehouse_type_id WHERE 1=1"
        If search.Trim <> "" AndAlso search <> "Todos" Then
            cmd.CommandText += " AND (w.warehouse_name LIKE @l OR w.reference LIKE @l OR w.city LIKE @l)"
            cmd.Parameters.AddWithValue("@l", "%" & search.Trim & "%")
        End If
        cmd.CommandText += " ORDER BY w.warehouse_name"
        _FillList(DataGridView1, GroupBox2, cmd)
    End Sub
End Class
