''' <summary>
''' Lists pay notes for searching. On load it fills the supplier and status combo boxes, each with a
''' placeholder row of ID 0 ahead of the database rows. Clicking Button3 runs _Search, which builds
''' a query on the mu_v_paynote_header view from the search text, date range, supplier and status,
''' then binds the result to a grid whose columns it rebuilds on every search. _Search reads the
''' zero IDs from the load step as "no filter". Double-clicking a pay note ID in the grid passes it
''' to AccountingPayNotesForm and opens that form inside MDIParent1.
''' </summary>
Public Class AccountingPayNotesList
    Private Sub AccountingPayNotesList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cmd_request As New MySqlConnector.MySqlCommand

        ' The UNION adds a row with ID 0 so the combo box can offer no supplier choice. Only
        ' suppliers with active = 1 are listed, and ORDER BY 2 sorts the rows by name.
        cmd_request.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        Dim ds_supplier_list As System.Data.DataSet = _GetDataSet(cmd_request, "ds_supplier_list")

        With CBSupplier_id
            .DataSource = ds_supplier_list.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0
        End With

        ' Status ID 0 follows the same pattern as suppliers: it stands for all statuses, and
        ' _Search treats it as no status filter. The command object is reused with new text and
        ' has no parameters, so nothing carries over from the first query.
        cmd_request.CommandText = "SELECT 0 AS 'status_id', '--Todos--' AS 'status_name' UNION SELECT status_id,status_name FROM paynote_status ORDER BY 2;"
        Dim ds_status_list As System.Data.DataSet = _GetDataSet(cmd_request, "ds_status_list")

        With StatusIdCB
            .DataSource = ds_status_list.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "status_id"
            .SelectedIndex = 0
        End With
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        _Search()
    End Sub

    Sub _Search()
        Dim Fecha1, Fecha2 As Date
        Dim d1, d2 As String
        Dim supplier_id As Integer
        Dim n_rows As Integer

        ' The picker text is parsed back into a date and reformatted as yyyy-MM-dd so it can be
        ' compared as text and placed in the SQL.
        Fecha1 = Convert.ToDateTime(DateTimePicker1.Text)
        d1 = String.Format("{0:yyyy-MM-dd}", Fecha1)

        Fecha2 = Convert.ToDateTime(DateTimePicker2.Text)
        d2 = String.Format("{0:yyyy-MM-dd}", Fecha2)

        ' Supplier ID 0 is the placeholder row from load and adds no supplier condition below.
        supplier_id = CInt(CBSupplier_id.SelectedValue.ToString)
        Dim search_data = SearchTxt.Text

        Dim cmd_request As New MySqlConnector.MySqlCommand

        ' Clearing the columns and the data source first keeps columns from an earlier search from
        ' piling up on the rebuilt grid.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        ' Ejecutar query
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."
        ' WHERE 1=1 lets every later filter be appended the same way, each starting with AND.
        cmd_request.CommandText = "SELECT * FROM mu_v_paynote_header as a WHERE 1=1 "

        ' Search text of three characters or fewer is ignored. For example, "123" adds no filter,
        ' while "1234" must match a pay note ID exactly.
        If Len(search_data) > 3 Then
            cmd_request.CommandText += " And (a.paynote_id = @paynote_id )"
            cmd_request.Parameters.AddWithValue("@paynote_id", search_data)
        End If

        If chb_FilterByDate.Checked = True Then
            ' Both strings are zero-padded year-month-day, so text order matches date order. On a
            ' reversed range, both pickers reset to today and the search stops before any query
            ' runs.
            If d1 > d2 Then
                DateTimePicker1.Value = Today
                DateTimePicker2.Value = Today
                MsgBox("La fecha final debe ser posterior a la inicial.", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
        Else
            ' "0" marks the dates as unused, so the date block below adds no condition.
            d1 = "0"
            d2 = "0"
        End If

        If supplier_id <> 0 Then
            cmd_request.CommandText += " AND (a.supplier_id = " & supplier_id & ")"
        End If

        ' The status is matched by its displayed name, taken from the combo text, not by its ID.
        If CInt(StatusIdCB.SelectedValue.ToString) <> 0 Then
            cmd_request.CommandText += " AND (a.status_name = @status_name)"
            cmd_request.Parameters.AddWithValue("@status_name", StatusIdCB.Text)
        End If

        If d1 <> "0" And d2 <> "0" Then
            ' A single day uses LIKE on that date; two different days take everything from the
            ' first day up to the end of the last day.
            If d1 = d2 Then
                cmd_request.CommandText += " AND (a.date_created like '%" & d1 & "%')"
            Else
                cmd_request.CommandText += " AND (a.date_created >= '" & d1 & "' AND a.date_created < DATE_ADD('" & d2 & "', INTERVAL 1 DAY))"
            End If
        End If

        cmd_request.CommandText += " ORDER BY a.date_created"


        Dim ds_orderlist As System.Data.DataSet = _GetDataSet(cmd_request, "ds_orderlist")

        ' Columns are built only when rows come back. With no rows, the grid stays empty from the
        ' clear above and a message box reports it.
        n_rows = ds_orderlist.Tables(0).Rows.Count
        If n_rows > 0 Then

            GroupBox2.Text = "Resultado: " & n_rows & " registros"

            ' Turning AutoGenerateColumns off keeps the grid to the columns defined here, each
            ' tied to a view field through DataPropertyName.
            DataGridView1.AutoGenerateColumns = False
            ' ColumnCount = 8 creates columns 0 to 7. Inserting the checkbox at index 0 shifts
            ' them to 1 to 8, which is why the setup below addresses indexes 1 through 8, nine
            ' columns in all.
            DataGridView1.ColumnCount = 8

            '0 - Agrega columna de checkbox
            Dim newCol = New DataGridViewCheckBoxColumn
            newCol.HeaderText = ""
            newCol.Width = 25
            newCol.Name = "chk"
            DataGridView1.Columns.Insert(0, newCol)

            '1 - Pay Note ID
            DataGridView1.Columns(1).Name = "paynote_id"
            DataGridView1.Columns(1).HeaderText = "#NP_iD"
            DataGridView1.Columns(1).DataPropertyName = "paynote_id"
            DataGridView1.Columns(1).Width = 60
            DataGridView1.Columns(1).ReadOnly = True

            '2 - Cost Total
            DataGridView1.Columns(2).Name = "extended_cost_tax_exc"
            DataGridView1.Columns(2).HeaderText = "Total(s/IVA)"
            DataGridView1.Columns(2).DataPropertyName = "extended_cost_tax_exc"
            DataGridView1.Columns(2).ReadOnly = True
            DataGridView1.Columns(2).ReadOnly = True
            DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns(2).Resizable = DataGridViewTriState.True

            '3 - Supplier Name
            DataGridView1.Columns(3).Name = "supplier_name"
            DataGridView1.Columns(3).HeaderText = "Proveedor"
            DataGridView1.Columns(3).DataPropertyName = "supplier_name"
            DataGridView1.Columns(3).ReadOnly = True
            DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns(3).Resizable = DataGridViewTriState.True

            '4 - Fecha
            DataGridView1.Columns(4).Name = "date_created"
            DataGridView1.Columns(4).HeaderText = "Fecha"
            DataGridView1.Columns(4).DataPropertyName = "date_created"
            DataGridView1.Columns(4).ReadOnly = True
            DataGridView1.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns(4).Resizable = DataGridViewTriState.True

            '5 - Comentarios
            DataGridView1.Columns(5).Name = "comments"
            DataGridView1.Columns(5).HeaderText = "Comentarios"
            DataGridView1.Columns(5).DataPropertyName = "comments"
            DataGridView1.Columns(5).Width = 50
            DataGridView1.Columns(5).ReadOnly = True

            '6 - No. Factura
            DataGridView1.Columns(6).Name = "invoice_nbr"
            DataGridView1.Columns(6).HeaderText = "NoFactura"
            DataGridView1.Columns(6).DataPropertyName = "invoice_nbr"
            DataGridView1.Columns(6).Width = 50
            DataGridView1.Columns(6).ReadOnly = True

            '7 - ID Status
            DataGridView1.Columns(7).Name = "status_name"
            DataGridView1.Columns(7).HeaderText = "Estatus"
            DataGridView1.Columns(7).DataPropertyName = "status_name"
            DataGridView1.Columns(7).Width = 50
            DataGridView1.Columns(7).ReadOnly = True

            '8 - User Fullname
            DataGridView1.Columns(8).Name = "user_fullname"
            DataGridView1.Columns(8).HeaderText = "Usuario"
            DataGridView1.Columns(8).DataPropertyName = "user_fullname"
            DataGridView1.Columns(8).Width = 50
            DataGridView1.Columns(8).ReadOnly = True

            ' Binding happens after the columns are set, so each value lands in the column whose
            ' DataPropertyName names its field.
            DataGridView1.DataSource = ds_orderlist.Tables(0)


            MDIParent1.MDIMessage_lbl.Text = "..."

        Else
            GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
        End If


    End Sub
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        Dim paynote_id As Integer
        ' Column 1 is the pay note ID column, moved there by the checkbox column at index 0.
        ' Double-clicks on other columns do nothing.
        If e.ColumnIndex = 1 Then

            ' The ID is read from the current row through the column name set in _Search.
            paynote_id = CInt(DataGridView1.CurrentRow.Cells("paynote_id").Value)
            ' The form's ID text box is filled before Show, and the form is then made a child of
            ' MDIParent1.
            AccountingPayNotesForm.PayNoteIdTxt.Text = paynote_id
            AccountingPayNotesForm.Show()
            AccountingPayNotesForm.MdiParent = MDIParent1
        End If

    End Sub
End Class
