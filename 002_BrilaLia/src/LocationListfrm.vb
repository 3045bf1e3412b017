Imports MySqlConnector

''' <summary>
''' The locations (bins) of every warehouse; Nuevo opens LocationFormfrm, which refreshes this list after saving.
''' </summary>
Public Class LocationListfrm
    Private Sub LocationListfrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadDataGridViewLocationList("Todos")
    End Sub

    Public Overrides Sub _Search()
        LoadDataGridViewLocationList(SearchTxt.Text)
    End Sub

    ''' <summary>"Todos" (or an empty text) lists every row; any other text narrows the list to the rows containing it.</summary>
    Public Sub LoadDataGridViewLocationList(search As String)
        Dim cmd As New MySqlCommand
        cmd.CommandText = "SELECT location_id, location_name, barcode, location_type_name, warehouse_name, reference, pasillo, is_return, is_scrap, active FROM mu_v_locationinfo WHERE 1=1"
        If search.Trim <> "" AndAlso search <> "Todos" Then
            cmd.CommandText += " AND (location_name LIKE @l OR barcode LIKE @l OR warehouse_name LIKE @l)"
            cmd.Parameters.AddWithValue("@l", "%" & search.Trim & "%")
        End If
        cmd.CommandText += " ORDER BY warehouse_name, location_name"
        _FillList(DataGridView1, GroupBox2, cmd)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        LocationFormfrm.ShowDialog()
    End Sub
End Class
