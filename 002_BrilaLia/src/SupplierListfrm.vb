Imports MySqlConnector

''' <summary>
''' The suppliers; Nuevo opens SupplierForm, which refreshes this list after saving.
''' </summary>
Public Class SupplierListfrm
    Private Sub SupplierListfrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadDataGridViewSupplierList("Todos")
    End Sub

    Public Overrides Sub _Search()
        LoadDataGridViewSupplierList(SearchTxt.Text)
    End Sub

    ''' <summary>"Todos" (or an empty text) lists every row; any other text narrows the list to the rows containing it.</summary>
    Public Sub LoadDataGridViewSupplierList(search As String)
        Dim cmd As New MySqlCommand
        cmd.CommandText = "SELECT s.supplier_id, s.supplier_name, s.supplier_fiscal_name, s.supplier_tax_id, t.supplier_type_name, s.contact_name, s.contact_email, s.contact_phone, s.active " &
            "FROM supplier s LEFT JOIN supplier_type t ON t.supplier_type_id = s.supplier_type_id WHERE 1=1"
        If search.Trim <> "" AndAlso search <> "Todos" Then
            cmd.CommandText += " AND (s.supplier_name LIKE @l OR s.name LIKE @l OR s.supplier_tax_id LIKE @l OR s.contact_name LIKE @l)"
            cmd.Parameters.AddWithValue("@l", "%" & search.Trim & "%")
        End If
        cmd.CommandText += " ORDER BY s.supplier_name"
        _FillList(DataGridView1, GroupBox2, cmd)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        SupplierForm.ShowDialog()
    End Sub
End Class
