' Lets a user search supplier invoices and credit notes in two grids, mark rows, and turn the
' marked invoices into a payment or export the marked rows to a text file. _Search and
' _SearchCredit each build a MySQL query from the filter controls, rebuild their grid's columns by
' hand, bind the result and color the rows by status. Each search then calls its totals routines.
' The combo boxes filled at Load must be set before either search runs, because both read
' SelectedValue. CreatePaynoteBTN_Click checks the marked invoices, fills AccountingPayment
' through _info and shows it as a dialog.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports MerchantBLLWinForm
Imports MySqlConnector
Imports RestSharp

Public Class AccountingInvoiceList
    ''' <summary>
    ''' Hosts AccountingPurchaseOrderList inside Panel1 as a child control. TopLevel must be False
    ''' before it can be added to another control's Controls collection. Docking it to Fill makes it
    ''' take the whole panel.
    ''' </summary>
    Private Sub FormInForm()
        AccountingPurchaseOrderList.TopLevel = False
        AccountingPurchaseOrderList.FormBorderStyle = FormBorderStyle.None
        AccountingPurchaseOrderList.Dock = DockStyle.Fill
        Panel1.Controls.Add(AccountingPurchaseOrderList)
        AccountingPurchaseOrderList.Show()
    End Sub
    ''' <summary>
    ''' Runs the invoice query against the mu_v_paynote view and rebuilds DataGridView1 from
    ''' scratch. It inserts a checkbox column at 0, binds the result and colors each row by
    ''' paynote_status. It then fills the unbound tax and total columns through _tax and the
    ''' subtotal box through _getTotals.
    ''' </summary>
    Sub _Search()
        Dim myQls As MySqlCommand
        Dim datInit, datEnd As Date
        Dim dateQlsInit, dateQlsEnd As String
        ' The pickers' text is parsed and reformatted as yyyy-MM-dd. In that form a plain string
        ' comparison gives chronological order, which the check further down depends on.
        datInit = Convert.ToDateTime(DateTimePicker1.Text)
        dateQlsInit = String.Format("{0:yyyy-MM-dd}", datInit)
        datEnd = Convert.ToDateTime(DateTimePicker2.Text)
        dateQlsEnd = String.Format("{0:yyyy-MM-dd}", datEnd)
        ' A combo value of 0 is the placeholder row added at Load, and it means "no filter". For
        ' that reason the supplier and status clauses below are only added when the value is
        ' nonzero.
        Dim numSupplier As Integer = CInt(SupplierIdCBX.SelectedValue.ToString)
        Dim numStatus As Integer = CInt(StatusIdCBX.SelectedValue.ToString) 'CodeStatusID
        Dim likeSearchTXT As String = SearchTXT.Text
        Dim myDataset As DataSet
        Dim countPay As Integer
        myQls = New MySqlCommand()
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."
        myQls.CommandText = ("SELECT * FROM mu_v_paynote AS a WHERE 1=1 ")
        ' The text filter only starts at two or more characters. It is passed as a parameter
        ' wrapped in % so that it matches anywhere in invoice_nbr.
        If Len(likeSearchTXT) > 1 Then
            myQls.CommandText = myQls.CommandText & " And (a.invoice_nbr like @searchText )"
            myQls.Parameters.AddWithValue("@searchText", "%" & likeSearchTXT & "%")
        End If
        If FilterByDateCHB.Checked Then
            ' If the start is after the end, both pickers are reset to today and the search stops
            ' before any query runs. The grid has already been cleared at this point.
            If dateQlsInit > dateQlsEnd Then
                DateTimePicker1.Value = Today
                DateTimePicker2.Value = Today
                MsgBox("La fecha final debe ser posterior a la inicial.")
                Exit Sub
            End If
        Else
            ' Setting both strings to "0" turns off the date clause. The check below then skips
            ' the reception_date filter entirely.
            dateQlsInit = "0"
            dateQlsEnd = "0"
        End If
        If numSupplier <> 0 Then myQls.CommandText = myQls.CommandText & " AND (a.supplier_id = " & numSupplier & ")"
        If numStatus <> 0 Then myQls.CommandText = myQls.CommandText & " AND (Cod_invoice_status = " & numStatus & ")"
        If (dateQlsInit <> "0") And (dateQlsEnd <> "0") Then
            ' On a single day the date is matched with LIKE against the stored value. For example,
            ' "2024-03-05" matches any reception time on that day. For a range, the end is
            ' extended to 23:59:59 so that the whole last day falls inside BETWEEN.
            If dateQlsInit = dateQlsEnd Then
                myQls.CommandText = myQls.CommandText & " AND (a.reception_date like '%" & dateQlsInit & "%')"
            Else
                myQls.CommandText = myQls.CommandText & " AND (a.reception_date between '" & dateQlsInit & "' AND '" & dateQlsEnd & " 23:59:59')"
            End If
        End If
        myQls.CommandText = myQls.CommandText & "ORDER BY a.reception_date DESC"
        ' _GetDataSet is expected to return a DataSet whose first table holds the rows. The count
        ' drives the result caption, and a count of zero ends the search with the grid left empty.
        myDataset = _GetDataSet(myQls, "ds_orderlist")
        countPay = myDataset.Tables(0).Rows.Count
        If countPay <= 0 Then
            GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Exit Sub
        Else
            GroupBox2.Text = "Resultado: " & countPay & " registros"
        End If
        DataGridView1.AutoGenerateColumns = False
        ' ColumnCount 13 creates columns 0 through 12. Inserting the checkbox at 0 shifts them to
        ' 1 through 13. The indexes used below, and in the double-click handler, count the
        ' checkbox as column 0.
        DataGridView1.ColumnCount = 13
        Dim chkCol = New DataGridViewCheckBoxColumn()
        chkCol.HeaderText = ""
        chkCol.Width = 25
        chkCol.Name = "chk"
        DataGridView1.Columns.Insert(0, chkCol)
        DataGridView1.Columns(1).Name = "invoice_nbr"
        DataGridView1.Columns(1).HeaderText = "FolioFactura"
        DataGridView1.Columns(1).DataPropertyName = "invoice_nbr"
        DataGridView1.Columns(1).ReadOnly = True
        DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(1).Resizable = DataGridViewTriState.True
        DataGridView1.Columns(2).Name = "supplier_name"
        DataGridView1.Columns(2).HeaderText = "Proveedor"
        DataGridView1.Columns(2).DataPropertyName = "supplier_name"
        DataGridView1.Columns(2).ReadOnly = True
        DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(2).Resizable = DataGridViewTriState.True
        DataGridView1.Columns(3).Name = "reception_date"
        DataGridView1.Columns(3).HeaderText = "FechaRecepcion"
        DataGridView1.Columns(3).DataPropertyName = "reception_date"
        DataGridView1.Columns(3).ReadOnly = True
        DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(3).Resizable = DataGridViewTriState.True
        DataGridView1.Columns(4).Name = "paynote_id"
        DataGridView1.Columns(4).HeaderText = "#Pago"
        DataGridView1.Columns(4).DataPropertyName = "paynote_id"
        DataGridView1.Columns(4).ReadOnly = True
        DataGridView1.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(4).Resizable = DataGridViewTriState.True
        DataGridView1.Columns(4).Visible = True
        DataGridView1.Columns(5).Name = "payday"
        DataGridView1.Columns(5).HeaderText = "FechaVigencia"
        DataGridView1.Columns(5).DataPropertyName = "payday"
        DataGridView1.Columns(5).ReadOnly = True
        DataGridView1.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(5).Resizable = DataGridViewTriState.True
        DataGridView1.Columns(6).Name = "Cod_invoice_status"
        DataGridView1.Columns(6).HeaderText = "CodStatusFactura"
        DataGridView1.Columns(6).DataPropertyName = "Cod_invoice_status"
        DataGridView1.Columns(6).ReadOnly = True
        DataGridView1.Columns(6).Visible = False
        DataGridView1.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(6).Resizable = DataGridViewTriState.True
        DataGridView1.Columns(7).Name = "invoice_status"
        DataGridView1.Columns(7).HeaderText = "CargaArchivos"
        DataGridView1.Columns(7).DataPropertyName = "invoice_status"
        DataGridView1.Columns(7).ReadOnly = True
        DataGridView1.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(7).Resizable = DataGridViewTriState.True
        DataGridView1.Columns(8).Name = "paynote_status"
        DataGridView1.Columns(8).HeaderText = "StatusFactura"
        DataGridView1.Columns(8).DataPropertyName = "paynote_status"
        DataGridView1.Columns(8).Width = 70
        DataGridView1.Columns(8).ReadOnly = True
        DataGridView1.Columns(9).Name = "total_invoice_amount"
        DataGridView1.Columns(9).HeaderText = "Subtotal"
        DataGridView1.Columns(9).DataPropertyName = "total_invoice_amount"
        DataGridView1.Columns(9).ReadOnly = True
        DataGridView1.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(9).Resizable = DataGridViewTriState.True
        DataGridView1.Columns(9).DefaultCellStyle.Format = "#,0.00"
        DataGridView1.Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ' The tax and total columns have no DataPropertyName, so they stay unbound and start
        ' empty. _tax fills them after binding.
        DataGridView1.Columns(10).Name = "tax"
        DataGridView1.Columns(10).HeaderText = "Impuesto"
        DataGridView1.Columns(10).ReadOnly = True
        DataGridView1.Columns(10).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(10).Resizable = DataGridViewTriState.True
        DataGridView1.Columns(10).DefaultCellStyle.Format = "#,0.00"
        DataGridView1.Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        DataGridView1.Columns(11).Name = "total_invoice"
        DataGridView1.Columns(11).HeaderText = "Total"
        DataGridView1.Columns(11).ReadOnly = True
        DataGridView1.Columns(11).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(11).Resizable = DataGridViewTriState.True
        DataGridView1.Columns(11).DefaultCellStyle.Format = "#,0.00"
        DataGridView1.Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        DataGridView1.Columns(12).Name = "purchase_type_name"
        DataGridView1.Columns(12).HeaderText = "TipoCompra"
        DataGridView1.Columns(12).DataPropertyName = "purchase_type_name"
        DataGridView1.Columns(12).ReadOnly = True
        DataGridView1.Columns(12).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(12).Resizable = DataGridViewTriState.True

        DataGridView1.Columns(13).Name = "supplier_id"
        DataGridView1.Columns(13).HeaderText = "´ProveedorID"
        DataGridView1.Columns(13).DataPropertyName = "supplier_id"
        DataGridView1.Columns(13).ReadOnly = True
        DataGridView1.Columns(13).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(13).Resizable = DataGridViewTriState.True
        DataGridView1.Columns(13).Visible = False

        DataGridView1.DataSource = myDataset.Tables(0)
        ' Rows whose status is Pendiente are painted yellow and Pagado rows gray. In both cases
        ' the checkbox cell is locked so the user cannot mark them. Rows with any other status
        ' stay editable.
        For Row = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(Row).Cells("paynote_status").Value = "Pendiente" Then
                DataGridView1.Rows(Row).DefaultCellStyle.BackColor = Color.FromArgb(253, 253, 127)
                DataGridView1.Rows(Row).Cells(0).ReadOnly = True
            ElseIf DataGridView1.Rows(Row).Cells("paynote_status").Value = "Pagado" Then
                DataGridView1.Rows(Row).DefaultCellStyle.BackColor = Color.FromArgb(191, 191, 191)
                DataGridView1.Rows(Row).Cells(0).ReadOnly = True
            End If
        Next
        MDIParent1.MDIMessage_lbl.Text = "..."
        ' _getTotals must run after binding. _tax must also run after binding, because it writes
        ' into cells that only exist once rows are present.
        _getTotals()
        _tax()
    End Sub

    ''' <summary>
    ''' Adds total_invoice_amount over every row in the grid, marked or not, and shows the sum in
    ''' TotalAmountTXT. The 0,0.00 format gives two decimals and a group separator.
    ''' </summary>
    Private Sub _getTotals()
        Dim countTotal As Decimal
        For Row As Integer = 0 To DataGridView1.Rows.Count - 1
            countTotal += DataGridView1.Rows(Row).Cells("total_invoice_amount").Value
        Next
        TotalAmountTXT.Text = countTotal.ToString("0,0.00")
    End Sub
    ''' <summary>
    ''' Does the same for credit notes against credit_note and DataGridView2. The query joins the
    ''' supplier, the note type and a paynote link with document_type 2. The SQL CASE expressions
    ''' turn the status and a missing paynote into the texts Pendiente Docs and Pendiente, and the
    ''' row coloring later compares against those texts.
    ''' </summary>
    Sub _SearchCredit()
        Dim myQls As MySqlCommand
        Dim datInit, datEnd As Date
        Dim dateQlsInit, dateQlsEnd As String
        ' A parse failure is swallowed. The date that failed keeps its default value, so it is
        ' formatted as 0001-01-01 in the comparison and query below.
        Try
            datInit = Convert.ToDateTime(DateTimePicker3.Text)
            datEnd = Convert.ToDateTime(DateTimePicker4.Text)
        Catch ex As Exception
        End Try
        dateQlsInit = String.Format("{0:yyyy-MM-dd}", datInit)
        dateQlsEnd = String.Format("{0:yyyy-MM-dd}", datEnd)
        Dim numSupplier As Integer = CInt(SupplierIdNCCBX.SelectedValue.ToString)
        Dim numStatus As Integer = CInt(StatusIdNCCBX.SelectedValue.ToString) 'CodeStatusID
        Dim likeSearchTXT As String = SearchNCTxt.Text
        Dim myDataset As DataSet
        Dim countPay As Integer
        myQls = New MySqlCommand()
        DataGridView2.Columns.Clear()
        DataGridView2.DataSource = Nothing
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."
        myQls.CommandText = ("SELECT
                             a.id,
	                         a.invoice_credit_note,
	                         CASE WHEN a.status_credit_note = 1 THEN
		                     'Pendiente Docs'
	                         ELSE 'Revisado'
                             END status_credit_note,
	                         b.supplier_name,
                             CASE WHEN d.paynote_id IS NULL THEN
		                     'Pendiente'
	                         ELSE d.paynote_id
                             END AS paynote_id,
	                         a.amount,
                             c.description,
	                         a.comments,
	                         a.date_created,
	                         a.date_created_real
                             FROM
	                         credit_note AS a
	                         LEFT JOIN supplier AS b ON b.supplier_id = a.supplier_id
	                         LEFT JOIN credit_note_type AS c ON c.credit_note_type_id = a.credit_note_type_id 
                             LEFT JOIN paynote_invoice AS d ON d.invoice_id = a.id AND d.document_type = 2
                             WHERE 1=1 ")
        ' Here the text filter needs four or more characters, while the invoice search needs only
        ' two.
        If Len(likeSearchTXT) > 3 Then
            myQls.CommandText = myQls.CommandText & " And (a.invoice_credit_note like @searchText )"
            myQls.Parameters.AddWithValue("@searchText", "%" & likeSearchTXT & "%")
        End If
        If CheckBox1.Checked Then
            ' Here the date filter is switched by CheckBox1. It applies the same rule as the
            ' invoice search: reset the pickers and stop when the start is later than the end.
            If dateQlsInit > dateQlsEnd Then
                DateTimePicker3.Value = Today
                DateTimePicker4.Value = Today
                MsgBox("La fecha final debe ser posterior a la inicial.")
                Exit Sub
            End If
        Else
            dateQlsInit = "0"
            dateQlsEnd = "0"
        End If
        If numSupplier <> 0 Then myQls.CommandText = myQls.CommandText & " AND (a.supplier_id = " & numSupplier & ")"
        If numStatus <> 0 Then myQls.CommandText = myQls.CommandText & " AND (a.status_credit_note = " & numStatus & ")"
        If (dateQlsInit <> "0") And (dateQlsEnd <> "0") Then
            If dateQlsInit = dateQlsEnd Then
                ' Filters on date_created, the system date, and not on date_created_real.
                myQls.CommandText = myQls.CommandText & " AND (a.date_created like '%" & dateQlsInit & "%')"
            Else
                myQls.CommandText = myQls.CommandText & " AND (a.date_created between '" & dateQlsInit & "' AND '" & dateQlsEnd & " 23:59:59')"
            End If
        End If
        myQls.CommandText = myQls.CommandText & " ORDER BY a.id DESC"
        ' The result reuses the table name ds_orderlist from the invoice search. Each call returns
        ' a new DataSet, so the two grids do not share a table.
        myDataset = _GetDataSet(myQls, "ds_orderlist")
        countPay = myDataset.Tables(0).Rows.Count
        If countPay <= 0 Then
            GroupBox6.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Exit Sub
        Else
            GroupBox6.Text = "Resultado: " & countPay & " registros"
        End If
        DataGridView2.AutoGenerateColumns = False
        ' Ten columns are bound straight to the query fields. A checkbox column is inserted at 0
        ' once they are set up.
        DataGridView2.ColumnCount = 10

        DataGridView2.Columns(0).Name = "invoice_credit_note"
        DataGridView2.Columns(0).HeaderText = "#NC"
        DataGridView2.Columns(0).DataPropertyName = "invoice_credit_note"
        DataGridView2.Columns(0).ReadOnly = True
        DataGridView2.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView2.Columns(0).Resizable = DataGridViewTriState.True

        DataGridView2.Columns(1).Name = "status_credit_note"
        DataGridView2.Columns(1).HeaderText = "StatusNC"
        DataGridView2.Columns(1).DataPropertyName = "status_credit_note"
        DataGridView2.Columns(1).ReadOnly = True
        DataGridView2.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView2.Columns(1).Resizable = DataGridViewTriState.True

        DataGridView2.Columns(2).Name = "supplier_name"
        DataGridView2.Columns(2).HeaderText = "Proveedor"
        DataGridView2.Columns(2).DataPropertyName = "supplier_name"
        DataGridView2.Columns(2).ReadOnly = True
        DataGridView2.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView2.Columns(2).Resizable = DataGridViewTriState.True

        DataGridView2.Columns(3).Name = "paynote_id"
        DataGridView2.Columns(3).HeaderText = "NotaPago"
        DataGridView2.Columns(3).DataPropertyName = "paynote_id"
        DataGridView2.Columns(3).ReadOnly = True
        DataGridView2.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView2.Columns(3).Resizable = DataGridViewTriState.True

        DataGridView2.Columns(4).Name = "amount"
        DataGridView2.Columns(4).HeaderText = "Monto"
        DataGridView2.Columns(4).DataPropertyName = "amount"
        DataGridView2.Columns(4).ReadOnly = True
        DataGridView2.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView2.Columns(4).Resizable = DataGridViewTriState.True

        DataGridView2.Columns(5).Name = "description"
        DataGridView2.Columns(5).HeaderText = "TipoRelacion"
        DataGridView2.Columns(5).DataPropertyName = "description"
        DataGridView2.Columns(5).ReadOnly = True
        DataGridView2.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView2.Columns(5).Resizable = DataGridViewTriState.True

        DataGridView2.Columns(6).Name = "comments"
        DataGridView2.Columns(6).HeaderText = "Comentarios"
        DataGridView2.Columns(6).DataPropertyName = "comments"
        DataGridView2.Columns(6).ReadOnly = True
        DataGridView2.Columns(6).Visible = False
        DataGridView2.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView2.Columns(6).Resizable = DataGridViewTriState.True

        DataGridView2.Columns(7).Name = "date_created"
        DataGridView2.Columns(7).HeaderText = "FechaSistema"
        DataGridView2.Columns(7).DataPropertyName = "date_created"
        DataGridView2.Columns(7).ReadOnly = True
        DataGridView2.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView2.Columns(7).Resizable = DataGridViewTriState.True

        DataGridView2.Columns(8).Name = "date_created_real"
        DataGridView2.Columns(8).HeaderText = "FechaNotaCredito"
        DataGridView2.Columns(8).DataPropertyName = "date_created_real"
        DataGridView2.Columns(8).Width = 70
        DataGridView2.Columns(8).ReadOnly = True

        ' Esta columna se crea oculta
        DataGridView2.Columns(9).Name = "id"
        DataGridView2.Columns(9).HeaderText = "NCnbr"
        DataGridView2.Columns(9).DataPropertyName = "id"
        DataGridView2.Columns(9).Visible = False
        DataGridView2.Columns(9).Width = 70
        DataGridView2.Columns(9).ReadOnly = True

        Dim chkCol = New DataGridViewCheckBoxColumn()
        chkCol.HeaderText = ""
        chkCol.Width = 25
        chkCol.Name = "chk"
        DataGridView2.Columns.Insert(0, chkCol)

        DataGridView2.DataSource = myDataset.Tables(0)
        MDIParent1.MDIMessage_lbl.Text = "..."
        ' Column values are compared as strings. A row that still has both Pendiente and Pendiente
        ' Docs matches neither branch and keeps the default color.
        For Row = 0 To DataGridView2.Rows.Count - 1
            If (DataGridView2.Rows(Row).Cells("paynote_id").Value <> "Pendiente" And DataGridView2.Rows(Row).Cells("status_credit_note").Value <> "Pendiente Docs") Then
                'Paid note only
                DataGridView2.Rows(Row).DefaultCellStyle.BackColor = Color.FromArgb(191, 191, 191)
            ElseIf (DataGridView2.Rows(Row).Cells("paynote_id").Value <> "Pendiente" Or DataGridView2.Rows(Row).Cells("status_credit_note").Value <> "Pendiente Docs") Then
                'Pending note only
                DataGridView2.Rows(Row).DefaultCellStyle.BackColor = Color.FromArgb(253, 253, 127)
            End If
        Next
        ' The credit total is computed only after binding and coloring, from the bound amount
        ' cells.
        _getTotalsCredit()
    End Sub

    ''' <summary>
    ''' Adds the amount column across every row in DataGridView2 and shows the sum in
    ''' TotalAmountNCTXT. A DBNull amount contributes nothing instead of breaking the addition.
    ''' </summary>
    Private Sub _getTotalsCredit()
        Dim countTotal As Decimal
        For Row As Integer = 0 To DataGridView2.Rows.Count - 1
            If IsDBNull(DataGridView2.Rows(Row).Cells("amount").Value) Then
                countTotal = countTotal + 0
            Else
                countTotal += DataGridView2.Rows(Row).Cells("amount").Value
            End If
        Next
        TotalAmountNCTXT.Text = countTotal.ToString("0,0.00")
    End Sub
    ''' <summary>
    ''' For each row, fills the unbound tax cell with total_invoice_amount times 0.16, and the total
    ''' cell with the subtotal plus that tax. For example, a subtotal of 1000 gives 160 and 1160.
    ''' The values only exist in the grid and are rebuilt on each search.
    ''' </summary>
    Private Sub _tax()
        For Row As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(Row).Cells("tax").Value = DataGridView1.Rows(Row).Cells("total_invoice_amount").Value * 0.16
            DataGridView1.Rows(Row).Cells("total_invoice").Value = DataGridView1.Rows(Row).Cells("total_invoice_amount").Value + DataGridView1.Rows(Row).Cells("tax").Value
        Next
    End Sub
    ''' <summary>
    ''' Gathers the marked invoices for the payment dialog. It adds their subtotals, before tax, and
    ''' joins their invoice numbers into a comma list. For example, two marked invoices A1 and B2 of
    ''' 100 and 50 give subtotal "150.00" and comments "A1, B2, ". The result is always True.
    ''' </summary>
    Public Function _info() As Boolean
        Dim total As Decimal
        Dim cmms = ""

        For Row = 0 To DataGridView1.Rows.Count - 1
            ' Convert.ToBoolean treats an unset checkbox value (Nothing) as False, so rows never
            ' touched count as unmarked.
            If Convert.ToBoolean(DataGridView1("chk", Row).Value) = True Then
                total += DataGridView1.Rows(Row).Cells("total_invoice_amount").Value
                cmms += DataGridView1.Rows(Row).Cells("invoice_nbr").Value & ", "
            End If
        Next
        AccountingPayment.subtotal = total.ToString("#,0.00")
        AccountingPayment.comments = cmms
        Return True
    End Function
    ''' <summary>
    ''' Loads the filter combo boxes and default dates. Each combo gets its own DataSet from a
    ''' separate query run. Two combos bound to the same table would share one currency position and
    ''' change each other's selection.
    ''' </summary>
    Private Sub AccountingInvoiceList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim myQls As New MySqlCommand
        ' The UNION adds a row with id 0 ahead of the real suppliers. The searches read that 0 as
        ' "all suppliers".
        myQls.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        Dim myDataset As DataSet = _GetDataSet(myQls, "ds_supplier_list")

        myDataset = _GetDataSet(myQls, "ds_supplier_list")
        With SupplierIdCBX
            .DataSource = myDataset.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id" 'could be customer_id or other number, this is hiden value from user
            .SelectedIndex = 0
        End With

        ' Runs the supplier query again so the credit-note combo has its own table.
        Dim myDataset1 As DataSet = _GetDataSet(myQls, "ds_supplier_list1")
        With SupplierIdNCCBX
            .DataSource = myDataset1.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id" 'could be customer_id or other number, this is hiden value from user
            .SelectedIndex = 0
        End With

        myQls.CommandText = "SELECT 0 AS 'status_id', '--Todos--' AS 'status_name' UNION SELECT status_id,status_name FROM invoice_status ORDER BY 1;"
        Dim Dataset2 As DataSet = _GetDataSet(myQls, "ds_status_list")
        With StatusIdCBX
            .DataSource = Dataset2.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "status_id" 'could be customer_id or other number, this is hiden value from user
            .SelectedIndex = 0
        End With

        Dim Dataset3 As DataSet = _GetDataSet(myQls, "ds_status_list1")
        With StatusIdNCCBX
            .DataSource = Dataset3.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "status_id" 'could be customer_id or other number, this is hiden value from user
            .SelectedIndex = 0
        End With

        ' The end pickers default to tomorrow. With the date filter on, that makes a two-day range
        ' from today, using the BETWEEN branch.
        DateTimePicker1.Value = DateTime.Now.AddDays(0) ' can add year month days
        DateTimePicker2.Value = DateTime.Now.AddDays(1)

        DateTimePicker3.Value = DateTime.Now.AddDays(0) ' can add year month days
        DateTimePicker4.Value = DateTime.Now.AddDays(1)
    End Sub

    Private Sub SearchBTN_Click(sender As Object, e As EventArgs) Handles SearchBTN.Click
        _Search()
    End Sub

    ''' <summary>
    ''' A double-click on column 1 (invoice number, counting the checkbox as 0) opens that invoice
    ''' in AccountingInvoiceForm. A double-click on column 4 (paynote) opens the payment in
    ''' AccountingPaynoteForm. CurrentRow is read rather than e.RowIndex, which relies on the
    ''' clicked row already being current.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick_1(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.ColumnIndex = 1 Then

            Dim invoicenbrSelect As String = DataGridView1.CurrentRow.Cells("invoice_nbr").Value
            AccountingInvoiceForm.InvoiceNbrTXT.Text = invoicenbrSelect
            AccountingInvoiceForm.Show()

        End If
        If e.ColumnIndex = 4 Then
            ' The text P / NP is treated as "no payment assigned", and the user gets a message
            ' instead of the form.
            If DataGridView1.CurrentRow.Cells("paynote_id").Value <> "P / NP" Then
                Dim paynoteSelect As String = DataGridView1.CurrentRow.Cells("paynote_id").Value
                AccountingPaynoteForm.PaynoteInfoTXT.Text = paynoteSelect
                AccountingPaynoteForm.Show()
            Else
                MsgBox("No tiene asignada un pago", MsgBoxStyle.Critical, "Aviso")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens the payment dialog for the marked invoices, but only when at least one is marked and
    ''' all marked rows share one supplier_id.
    ''' </summary>
    Private Sub CreatePaynoteBTN_Click(sender As Object, e As EventArgs) Handles CreatePaynoteBTN.Click
        Dim supplierQty As Integer = 0
        ' Counts checked rows by comparing the chk cell to True. Rows never touched hold Nothing
        ' and are not counted.
        Dim countChk = (From x As DataGridViewRow In DataGridView1.Rows Where x.Cells("chk").Value = True).ToList.Count()
        If countChk = 0 Then
            MsgBox("La accion no puede ejecutarse." & vbNewLine & "NO existen facturas seleccionadas", MsgBoxStyle.Critical, "Aviso")
        Else
            For Row As Integer = 0 To DataGridView1.Rows.Count - 1
                If Convert.ToBoolean(DataGridView1("chk", Row).Value) = True Then
                    ' The first marked row sets the reference supplier, and any later marked row
                    ' with a different supplier_id stops the action with a message. Because 0
                    ' means "not yet set", a first row whose supplier_id is 0 lets the next marked
                    ' row become the reference.
                    If supplierQty = 0 Then
                        supplierQty = DataGridView1.Rows(Row).Cells("supplier_id").Value
                    Else
                        If supplierQty <> DataGridView1.Rows(Row).Cells("supplier_id").Value Then
                            MsgBox("No puedes hacer un pago a diferentes proveedores", MsgBoxStyle.Information, "Aviso")
                            Exit Sub
                        End If
                    End If
                End If
            Next
            Dim dataOK As Boolean
            dataOK = _info()
            If dataOK = False Then Dispose()
            ' The supplier id is set after _info has filled subtotal and comments. ShowDialog then
            ' blocks this form until the payment dialog closes.
            AccountingPayment.supplier_id = supplierQty
            AccountingPayment.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Switching to TabPage2 or TabPage3 embeds the purchase-order list into Panel1 and hides
    ''' GroupBox9. Any other tab shows GroupBox9 again. FormInForm runs on every switch to those
    ''' tabs.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        If TabControl1.SelectedTab.Name = "TabPage3" Or TabControl1.SelectedTab.Name = "TabPage2" Then
            FormInForm()
            GroupBox9.Visible = False
        Else
            GroupBox9.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Setting the value in code ignores the cell's ReadOnly flag, which only blocks user edits.
    ''' This marks every row, including the yellow and gray ones locked in _Search.
    ''' </summary>
    Private Sub LinkSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        For Row = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(Row).Cells("chk").Value = True
        Next
    End Sub
    Private Sub LinkUnselectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        For Row = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(Row).Cells("chk").Value = False
        Next
    End Sub

    ''' <summary>
    ''' Writes the marked rows of DataGridView1 to a semicolon-separated text file in a fixed
    ''' folder, creating the folder if needed. The folder is then opened in the shell.
    ''' </summary>
    Private Sub ExportBTN_Click(sender As Object, e As EventArgs) Handles ExportBTN.Click
        Dim dateExport = DateTime.Now()
        Dim path As String = "C:\MerchantExportCOL"
        If Not System.IO.Directory.Exists(path) Then System.IO.Directory.CreateDirectory(path)
        ' The name uses the zero-padded date and time to the second. For example, 5 March 2024
        ' at 14:07:12 gives "SOlisting_20240305140712.txt". File.CreateText overwrites an existing
        ' file of that name, and the credit-note export uses its own prefix.
        Using sw As System.IO.StreamWriter = System.IO.File.CreateText(path & "\SOlisting_" & dateExport.ToString("yyyyMMddHHmmss") & ".txt")
        ' Every grid column is written, including the chk column and hidden ones such as
        ' supplier_id. Semicolons are stripped from names and values so they cannot add extra
        ' fields. Only the last column is written without a trailing separator.
        Dim sep = ";" : Dim colCount = DataGridView1.Columns.Count - 1 : Dim colHead, colData As String
        If True Then ' export the column headers first 
            colHead = ""
            For i = 0 To colCount
                colHead += Replace(DataGridView1.Columns(i).Name, sep, "") & IIf(i < colCount, sep, "")
            Next
            sw.WriteLine(colHead)
        End If
        For row = 0 To DataGridView1.Rows.Count - 1  ' export each selected row 
            ' Cell 0 is the checkbox column, so only marked rows are exported. Each value is
            ' written with ToString, and the numeric formatting shown in the grid is not applied.
            If CBool(DataGridView1.Rows(row).Cells(0).Value) Then
                colData = ""
                For col = 0 To colCount
                    colData += Replace(DataGridView1.Rows(row).Cells(col).Value.ToString, sep, "") & IIf(col < colCount, sep, "")
                Next
                sw.WriteLine(colData)
            End If
        Next
        End Using
        MsgBox("Se exporto correctamente")
        ' Process.Start on a directory path opens it in the shell's file browser.
        Process.Start("C:\MerchantExportCOL") ' this part optional opens folder 
    End Sub

    Private Sub SearchNCBTN_Click(sender As Object, e As EventArgs) Handles SearchNCBTN.Click
        _SearchCredit()
    End Sub

    ''' <summary>
    ''' As with the invoice grid, this checks every credit-note row regardless of color.
    ''' </summary>
    Private Sub LinkSelectAllNC_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAllNC.LinkClicked
        For Row = 0 To DataGridView2.Rows.Count - 1
            DataGridView2.Rows(Row).Cells("chk").Value = True
        Next
    End Sub
    Private Sub LinkUnselectAllNC_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAllNC.LinkClicked
        For Row = 0 To DataGridView2.Rows.Count - 1
            DataGridView2.Rows(Row).Cells("chk").Value = False
        Next
    End Sub

    ''' <summary>
    ''' Works like the invoice export, for DataGridView2. The NClisting_ prefix and the same
    ''' timestamp pattern keep its files apart from the invoice exports in the same folder.
    ''' </summary>
    Private Sub ExportNCBTN_Click(sender As Object, e As EventArgs) Handles ExportNCBTN.Click
        Dim dateExport = DateTime.Now()
        Dim path As String = "C:\MerchantExportCOL"
        If Not System.IO.Directory.Exists(path) Then System.IO.Directory.CreateDirectory(path)
        Using sw As System.IO.StreamWriter = System.IO.File.CreateText(path & "\NClisting_" & dateExport.ToString("yyyyMMddHHmmss") & ".txt")
        ' The column order is the checkbox first, then the ten bound columns as laid out in
        ' _SearchCredit, including the hidden comments and id columns.
        Dim sep = ";" : Dim colCount = DataGridView2.Columns.Count - 1 : Dim colHead, colData As String
        If True Then ' export the column headers first 
            colHead = ""
            For i = 0 To colCount
                colHead += Replace(DataGridView2.Columns(i).Name, sep, "") & IIf(i < colCount, sep, "")
            Next
            sw.WriteLine(colHead)
        End If
        For row = 0 To DataGridView2.Rows.Count - 1  ' export each selected row 
            ' Only rows whose checkbox in column 0 is set are written. A header line is still
            ' written when no rows are marked.
            If CBool(DataGridView2.Rows(row).Cells(0).Value) Then
                colData = ""
                For col = 0 To colCount
                    colData += Replace(DataGridView2.Rows(row).Cells(col).Value.ToString, sep, "") & IIf(col < colCount, sep, "")
                Next
                sw.WriteLine(colData)
            End If
        Next
        End Using
        MsgBox("Se exporto correctamente")
        Process.Start("C:\MerchantExportCOL") ' this part optional opens folder 
    End Sub
End Class
