' Lists warehouse transfers from the view mu_v_transferheaderinfo in a grid and opens the shared
' WarehouseTransferForm default instance, either for a chosen transfer or for a new one. _Search
' builds the query, fetches it through ModelMain._GetDataSet, then rebuilds the grid columns by
' hand before binding. The column names it creates ("chk", "transfer_id", "substatus_name") are
' the keys that the select-all links, the double-click handler and the cell formatter look up
' later. Progress text goes to MDIParent1's message label.
Imports System.ComponentModel
Imports MySqlConnector


Public Class WarehouseTransferList
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        _Search()
    End Sub
    ''' <summary>
    ''' Clears the columns and data source first so each run rebuilds the grid from scratch; without
    ''' this, a repeated search would insert another checkbox column at index 0.
    ''' </summary>
    Sub _Search()
        Dim total_rows As Integer

        Dim _search_str As String = SearchTxt.Text


        Dim mySearch As New MySqlCommand
        Dim _result As DataSet
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        mySearch.CommandText = "SELECT * FROM mu_v_transferheaderinfo WHERE 1=1"
        ' Filters only when the text is longer than 3 characters: "AB12" filters, while "123"
        ' returns every transfer. The text goes in as parameters. transfer_id must equal the whole
        ' text, while the like pattern becomes "%AB12%" and matches anywhere in reference.
        If Len(_search_str) > 3 Then
            mySearch.CommandText += " AND (transfer_id = @search_str OR reference like @search_like )"
            mySearch.Parameters.AddWithValue("@search_str", _search_str)
            mySearch.Parameters.AddWithValue("@search_like", "%" & _search_str & "%")
        End If
        ' Appended after the optional filter so ORDER BY always ends the statement.
        mySearch.CommandText += " ORDER BY date_created"

        _result = ModelMain._GetDataSet(mySearch, "ds_list")

        ' On zero rows the grid stays empty from the clearing above, and the message label keeps
        ' "Ejecutando query..." because it is reset only in the Else branch.
        total_rows = _result.Tables(0).Rows.Count

        If total_rows <= 0 Then
            GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
        Else
            GroupBox2.Text = "Resultado: " & total_rows & " registros"

            ' With auto-generation off, binding adds no columns for the other view fields; only
            ' the columns below receive values, matched by DataPropertyName.
            DataGridView1.AutoGenerateColumns = False
            ' There are eleven text columns here. The checkbox inserted at index 0 shifts them to
            ' 1..11, so the indices below assume 12 columns in total.
            DataGridView1.ColumnCount = 11

            ' The checkbox column has no DataPropertyName, so its ticks live only in the grid and
            ' are lost on the next search.
            Dim mCheckBoxColumn As New DataGridViewCheckBoxColumn()
            mCheckBoxColumn.HeaderText = ""
            mCheckBoxColumn.Width = 25
            mCheckBoxColumn.Name = "chk"
            DataGridView1.Columns.Insert(0, mCheckBoxColumn)

            DataGridView1.Columns(1).Name = "transfer_id"
            DataGridView1.Columns(1).HeaderText = "#Id"
            DataGridView1.Columns(1).DataPropertyName = "transfer_id"
            DataGridView1.Columns(1).Width = 30
            DataGridView1.Columns(1).ReadOnly = True

            DataGridView1.Columns(2).Name = "status_name"
            DataGridView1.Columns(2).HeaderText = "Estatus"
            DataGridView1.Columns(2).DataPropertyName = "status_name"
            DataGridView1.Columns(2).ReadOnly = True
            DataGridView1.Columns(2).Width = 70

            DataGridView1.Columns(3).Name = "reference"
            DataGridView1.Columns(3).HeaderText = "Referencia"
            DataGridView1.Columns(3).DataPropertyName = "reference"
            DataGridView1.Columns(3).ReadOnly = True
            DataGridView1.Columns(3).Width = 50

            DataGridView1.Columns(4).Name = "total_qty"
            DataGridView1.Columns(4).HeaderText = "TotalPiezas"
            DataGridView1.Columns(4).DataPropertyName = "total_qty"
            DataGridView1.Columns(4).Width = 30
            DataGridView1.Columns(4).ReadOnly = True

            DataGridView1.Columns(5).Name = "total_items"
            DataGridView1.Columns(5).HeaderText = "TotalItems"
            DataGridView1.Columns(5).DataPropertyName = "total_items"
            DataGridView1.Columns(5).Width = 70
            DataGridView1.Columns(5).ReadOnly = True

            DataGridView1.Columns(6).Name = "source_location_reference"
            DataGridView1.Columns(6).HeaderText = "Origen"
            DataGridView1.Columns(6).DataPropertyName = "source_location_reference"
            DataGridView1.Columns(6).Width = 70
            DataGridView1.Columns(6).ReadOnly = True

            DataGridView1.Columns(7).Name = "destination_location_reference"
            DataGridView1.Columns(7).HeaderText = "Destino"
            DataGridView1.Columns(7).DataPropertyName = "destination_location_reference"
            DataGridView1.Columns(7).Width = 70
            DataGridView1.Columns(7).ReadOnly = True

            DataGridView1.Columns(8).Name = "date_created"
            DataGridView1.Columns(8).HeaderText = "Creacion"
            DataGridView1.Columns(8).DataPropertyName = "date_created"
            DataGridView1.Columns(8).Width = 70
            DataGridView1.Columns(8).ReadOnly = True

            DataGridView1.Columns(9).Name = "comments"
            DataGridView1.Columns(9).HeaderText = "Comentarios"
            DataGridView1.Columns(9).DataPropertyName = "comments"
            DataGridView1.Columns(9).Width = 70
            DataGridView1.Columns(9).ReadOnly = True

            DataGridView1.Columns(10).Name = "user_fullname"
            DataGridView1.Columns(10).HeaderText = "CreadoPor"
            DataGridView1.Columns(10).DataPropertyName = "user_fullname"
            DataGridView1.Columns(10).Width = 70
            DataGridView1.Columns(10).ReadOnly = True


            DataGridView1.Columns(11).Name = "substatus_name"
            DataGridView1.Columns(11).HeaderText = "subsatatus"
            DataGridView1.Columns(11).DataPropertyName = "subsatatus_name"
            DataGridView1.Columns(11).Width = 70
            DataGridView1.Columns(11).ReadOnly = True

            ' Bound last, after every column has its DataPropertyName.
            DataGridView1.DataSource = _result.Tables(0)

            MDIParent1.MDIMessage_lbl.Text = "..."
        End If
    End Sub

    Private Sub LinkSelectAll_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        ' The bound covers indexes 0 to Count-1; on an empty grid the loop is 0 To -1 and does
        ' nothing.
        Dim chk_rows As Integer = DataGridView1.Rows.Count - 1

        For x As Integer = 0 To chk_rows
            DataGridView1.Rows(x).Cells("chk").Value = True
        Next
    End Sub

    Private Sub LinkUnselectAll_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        Dim chk_rows As Integer = DataGridView1.Rows.Count - 1

        For x As Integer = 0 To chk_rows
            DataGridView1.Rows(x).Cells("chk").Value = False
        Next
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Reads the id from the current row, not from e.RowIndex. The value is converted
        ' implicitly to Integer.
        Dim _transfer_id As Integer = DataGridView1.CurrentRow.Cells("transfer_id").Value

        ' SourceLBL is set to 0 here and to 1 in Button1_Click, so the form can tell which path
        ' opened it. Because this is the default instance, an already open form is reused and gets
        ' the new id.
        WarehouseTransferForm.SourceLBL.Text = 0
        WarehouseTransferForm.TransferIDTxt.Text = _transfer_id

        WarehouseTransferForm.MdiParent = MDIParent1
        WarehouseTransferForm.Show()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' Disposing the default instance makes the next reference to WarehouseTransferForm create
        ' a fresh form rather than reuse the previous one's fields.
        WarehouseTransferForm.Dispose()

        WarehouseTransferForm.SourceLBL.Text = 1

        WarehouseTransferForm.MdiParent = MDIParent1
        WarehouseTransferForm.Show()
    End Sub

    ''' <summary>
    ''' Runs for each cell as it is formatted. The column check returns early before the first
    ''' search, when no "substatus_name" column exists yet. A null substatus gives white, non-empty
    ''' text gives light green, and an empty string leaves the colour unchanged.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting
        If e.RowIndex >= 0 Then
            If DataGridView1.Columns("substatus_name") Is Nothing Then Return

            If IsDBNull(DataGridView1.Rows(e.RowIndex).Cells("substatus_name").Value) Then
                DataGridView1.Rows(e.RowIndex).Cells("substatus_name").Style.BackColor = Color.White
            Else
                If DataGridView1.Rows(e.RowIndex).Cells("substatus_name").Value <> "" Then
                    DataGridView1.Rows(e.RowIndex).Cells("substatus_name").Style.BackColor = Color.LightGreen
                End If
            End If
        End If
    End Sub

End Class
