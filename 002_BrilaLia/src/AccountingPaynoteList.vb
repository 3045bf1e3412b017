' Lists payment notes from a database view, filtered by supplier, status, creation date and an
' exact note number, and shows them in a grid. On load, the form fills the supplier and status
' combo boxes, each headed by a row with id 0, and sets the date pickers to today and tomorrow. A
' search builds the query text step by step, adding a condition for each filter that is set. It
' then runs the query through _GetDataSet and rebuilds the grid columns by hand. Double-clicking a
' cell in the first column opens AccountingPaynoteForm for that row's note.
Option Explicit On
Imports System.Data
Imports MySqlConnector

Public Class AccountingPaynoteList
    Private Sub AccountingPaynoteList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim da As MySqlCommand = New MySqlCommand
        Dim _slist As DataSet
        Dim _slist2 As DataSet
        ' Id 0 stands for "no supplier chosen", and _Search adds no supplier condition when it is
        ' selected. Only active suppliers are listed, sorted by name.
        da.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        _slist = _GetDataSet(da, "ds_supplier_list")
        With SupplierIdCBX
            .DataSource = _slist.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0
        End With

        ' Ordering by the first column sorts by id. A selected value of 0 makes _Search leave the
        ' status unfiltered.
        da.CommandText = "SELECT 0 AS 'status_id', '--Todos--' AS 'status_name' UNION SELECT status_id,status_name FROM paynote_status ORDER BY 1;"
        _slist2 = _GetDataSet(da, "ds_status_list")
        With StatusIdCBX
            .DataSource = _slist2.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "status_id"
            .SelectedIndex = 0
        End With

        ' With the pickers one day apart, a date-filtered search takes the range branch in _Search
        ' rather than the single-day branch.
        DateTimePicker1.Value = Date.Now.AddDays(0)
        DateTimePicker2.Value = Date.Now.AddDays(1)
    End Sub

    Private Sub SearchBTN_Click(sender As Object, e As EventArgs) Handles SearchBTN.Click
        _Search()
    End Sub

    Private Sub _Search()
        ' Both dates are rewritten as yyyy-MM-dd. This fixed-width form makes the string
        ' comparisons below follow calendar order.
        Dim tmpdate As Date = Convert.ToDateTime(DateTimePicker1.Text)
        Dim desde As String = tmpdate.ToString("yyyy-MM-dd")
        Dim tmpdate2 As Date = Convert.ToDateTime(DateTimePicker2.Text)
        Dim hasta As String = tmpdate2.ToString("yyyy-MM-dd")
        ' SelectedValue is turned into text and then converted to Int32, so the placeholder rows
        ' give 0.
        Dim _supplier_id As Int32 = (SupplierIdCBX.SelectedValue).ToString
        Dim _status_id As Int32 = (StatusIdCBX.SelectedValue).ToString
        Dim _rows_count As Int32
        Dim _search_current As String = SearchTXT.Text
        Dim _drv As DataSet
        Dim da As MySqlCommand = New MySqlCommand

        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."
        da.CommandText = "SELECT * FROM mu_v_paynote_list AS a WHERE 1=1"
        ' Search text is used only when it is longer than three characters. It is then matched
        ' exactly against the note id as a parameter, and shorter text is ignored.
        If Len(_search_current) > 3 Then
            da.CommandText = da.CommandText + " And (a.paynote_id = @paynote_id)"
            da.Parameters.AddWithValue("@paynote_id", _search_current)
        End If

        If FilterByDateCHB.Checked = True Then
            ' An inverted range resets both pickers to today and stops before any query runs.
            If desde > hasta Then
                DateTimePicker1.Value = Today
                DateTimePicker2.Value = Today
                MsgBox("La fecha final debe ser posterior a la inicial.")
                Exit Sub
            End If
        Else
            ' "0" marks "no date filter" and is tested again before the date condition is added.
            desde = "0"
            hasta = "0"
        End If

        If _supplier_id <> 0 Then
            da.CommandText = da.CommandText + " AND (a.supplier_id = " & _supplier_id & ")"
        End If

        If _status_id <> 0 Then
            da.CommandText = da.CommandText + " AND (a.status_id = " & _status_id & ")"
        End If

        If desde <> "0" And hasta <> "0" Then
            ' When the two dates are equal, the day is matched as a substring of date_created.
            ' Otherwise the upper bound is the day after the end date, which keeps the whole last
            ' day. For example, picking day D and D+1 returns rows from the start of D up to, but
            ' not including, the start of D+2.
            If desde = hasta Then
                da.CommandText = da.CommandText + " AND (a.date_created like '%" + desde + "%')"
            Else
                da.CommandText = da.CommandText + " AND (a.date_created >= '" + desde + "' AND a.date_created < '" + tmpdate2.AddDays(1).ToString("yyyy-MM-dd") + "')"
            End If
        End If
        da.CommandText = da.CommandText + " ORDER BY a.paynote_id DESC"
        _drv = _GetDataSet(da, "ds_orderlist")
        _rows_count = _drv.Tables(0).Rows.Count
        ' With no rows, the grid stays empty because it was cleared above, and the status label
        ' keeps its "running" text.
        If _rows_count <= 0 Then
            GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Exit Sub
        Else
            GroupBox2.Text = "Resultado: " & _rows_count & " registros"
        End If

        ' Automatic columns are turned off, so only these six columns appear. Each
        ' DataPropertyName must match a column name in the view.
        DataGridView1.AutoGenerateColumns = False
        DataGridView1.ColumnCount = 6
        Dim col0 As New DataGridViewCheckBoxColumn()

        DataGridView1.Columns(0).Name = "paynote_id"
        DataGridView1.Columns(0).HeaderText = "NotaPago"
        DataGridView1.Columns(0).DataPropertyName = "paynote_id"
        DataGridView1.Columns(0).ReadOnly = True
        DataGridView1.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(0).Resizable = DataGridViewTriState.True

        DataGridView1.Columns(1).Name = "supplier_name"
        DataGridView1.Columns(1).HeaderText = "Proveedor"
        DataGridView1.Columns(1).DataPropertyName = "supplier_name"
        DataGridView1.Columns(1).ReadOnly = True
        DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(1).Resizable = DataGridViewTriState.True

        DataGridView1.Columns(2).Name = "status_name"
        DataGridView1.Columns(2).HeaderText = "StatusNotaPago"
        DataGridView1.Columns(2).DataPropertyName = "status_name"
        DataGridView1.Columns(2).ReadOnly = True
        DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(2).Resizable = DataGridViewTriState.True

        DataGridView1.Columns(3).Name = "total_amount"
        DataGridView1.Columns(3).HeaderText = "Monto"
        DataGridView1.Columns(3).DataPropertyName = "total_amount"
        DataGridView1.Columns(3).ReadOnly = True
        DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(3).Resizable = DataGridViewTriState.True

        DataGridView1.Columns(4).Name = "user_name"
        DataGridView1.Columns(4).HeaderText = "Usuario"
        DataGridView1.Columns(4).DataPropertyName = "user_name"
        DataGridView1.Columns(4).ReadOnly = True
        DataGridView1.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(4).Resizable = DataGridViewTriState.True

        DataGridView1.Columns(5).Name = "date_created"
        DataGridView1.Columns(5).HeaderText = "FechaCreacion"
        DataGridView1.Columns(5).DataPropertyName = "date_created"
        DataGridView1.Columns(5).ReadOnly = True
        DataGridView1.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(5).Resizable = DataGridViewTriState.True

        ' Binding happens after the columns are defined. The loop then greys every row whose
        ' status name is "Pagado".
        DataGridView1.DataSource = _drv.Tables(0)
        Dim i As Integer
        For i = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(i).Cells("status_name").Value = "Pagado" Then
                DataGridView1.Rows(i).DefaultCellStyle.BackColor = Color.FromArgb(191, 191, 191)
            End If
        Next

        MDIParent1.MDIMessage_lbl.Text = "..."
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Only the note-number column reacts. The id is read from the grid's current row, not from
        ' e.RowIndex.
        If e.ColumnIndex = 0 Then
            Dim _paynote_id As Integer
            With DataGridView1
                _paynote_id = .CurrentRow.Cells("paynote_id").Value
            End With
            ' The id is handed over through the other form's text box before that form is shown,
            ' using its default instance.
            AccountingPaynoteForm.PaynoteInfoTXT.Text = _paynote_id
            AccountingPaynoteForm.Show()
        End If
    End Sub
End Class
