' Lists accounts payable records from the mu_v_accounts_payable view, filtered by supplier,
' status, invoice text and an optional date range, and shows the sum of their pre-tax cost. On
' load, the supplier and status combo boxes are filled from a query that adds a row with id 0, and
' the search treats 0 as "no filter". The search button builds the SQL step by step, passes it to
' _GetDataSet, rebuilds the grid columns by hand, binds the first table and then calls _getTotals.
' Double-clicking a row in the invoice column copies that row's ids into the AccountingPoPayments
' form and shows it.
Imports MerchantBLLWPF
Imports MySqlConnector
Public Class AccountingAP

    Private Sub AccountingAP_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cmd As New MySqlCommand
        ' The UNION adds a row with id 0 to the active suppliers, and ORDER BY 2 sorts all rows by
        ' name.
        cmd.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"

        Dim ds_supplier As DataSet
        ds_supplier = _GetDataSet(cmd, "ds_supplier_list")
        Dim ds_status As DataSet
        With CBSupplier_id
            .DataSource = ds_supplier.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0
        End With

        ' ORDER BY 1 sorts by id, so the zero "all" row comes before positive status ids and
        ' SelectedIndex 0 selects it.
        cmd.CommandText = "SELECT 0 AS 'accounts_payable_status_id', '--Todos--' AS 'accounts_payable_status_name' UNION SELECT accounts_payable_status_id,accounts_payable_status_name FROM accounts_payable_status ORDER BY 1;"
        ds_status = _GetDataSet(cmd, "ds_status_list")
        With StatusIdCB
            .DataSource = ds_status.Tables(0)
            .DisplayMember = "accounts_payable_status_name"
            .ValueMember = "accounts_payable_status_id"
            .SelectedIndex = 0
        End With

        ' The default range runs from today to tomorrow.
        DateTimePicker1.Value = Date.Now.AddDays(0)
        DateTimePicker2.Value = Date.Now.AddDays(1)

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        _Search()
    End Sub

    Private Sub _Search()
        ' Both dates are formatted as yyyy-MM-dd, so comparing them as strings at the range check
        ' follows calendar order, and they can be pasted into the SQL as date literals.
        Dim dtm1 As DateTime = Convert.ToDateTime(DateTimePicker1.Text)
        Dim _dtmValue1 As String = String.Format("{0:yyyy-MM-dd}", dtm1)
        Dim dtm2 As DateTime = Convert.ToDateTime(DateTimePicker2.Text)
        Dim _dtmValue2 As String = String.Format("{0:yyyy-MM-dd}", dtm2)

        ' SelectedValue comes from the bound ValueMember, so the placeholder row gives 0 and
        ' applies no filter.
        Dim _supplier As Integer = CInt(CBSupplier_id.SelectedValue.ToString)
        Dim _status As Integer = CInt(StatusIdCB.SelectedValue.ToString)
        Dim _RowsCount As Integer

        Dim _invoice As String = SearchTxt.Text

        'Inicilizar datasource para que NO muestre columnas y filas previamente mostradas.
        Dim ds_data As DataSet
        Dim cmd As New MySqlCommand

        ' Columns must be cleared because they are added by hand below, and without this a second
        ' search would insert another checkbox column.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        ' The WHERE 1=1 lets every optional filter below be appended with a leading AND.
        cmd.CommandText = "SELECT * FROM mu_v_accounts_payable AS a WHERE 1=1 "
        ' Invoice text shorter than four characters is ignored. Longer text is matched anywhere in
        ' invoice_nbr, so "1234" matches any invoice containing 1234.
        If Len(_invoice) > 3 Then
            cmd.CommandText += " And (a.invoice_nbr like @invoice_nbr )"
            cmd.Parameters.AddWithValue("@invoice_nbr", "%" & _invoice & "%")
        End If

        If chb_FilterByDate.Checked = True Then
            ' If the start date is later than the end date, both pickers are reset and the method
            ' returns before any query runs, leaving the grid already cleared.
            If _dtmValue1 > _dtmValue2 Then
                DateTimePicker1.Value = Today()
                DateTimePicker2.Value = Today()
                MsgBox("La fecha final debe ser posterior a la inicial.")
                Exit Sub
            End If
        Else
            ' "0" marks that there is no date filter and is checked again before the date clause
            ' is built.
            _dtmValue1 = "0"
            _dtmValue2 = "0"
        End If

        If _supplier <> 0 Then cmd.CommandText += " AND (a.supplier_id = " & _supplier & ")"
        If _status <> 0 Then cmd.CommandText += " AND (a.current_status_id = " & _status & ")"

        If _dtmValue1 <> "0" And _dtmValue2 <> "0" Then
            ' When both days are equal, the LIKE matches every date_created whose text contains
            ' that day string, which covers the whole day.
            If _dtmValue1 = _dtmValue2 Then
                cmd.CommandText += " AND (a.date_created like '%" & _dtmValue1 & "%')"
            Else
                ' Appending 23:59:59 to the end date makes the BETWEEN include every record from
                ' the final day, not only those at midnight.
                cmd.CommandText += " AND (a.date_created between '" & _dtmValue1 & "' AND '" & _dtmValue2 & " 23:59:59')"
            End If
        End If

        cmd.CommandText += " ORDER BY date_created"

        ds_data = _GetDataSet(cmd, "ds_orderlist")

        _RowsCount = ds_data.Tables(0).Rows.Count
        If _RowsCount <= 0 Then
            GroupBox2.Text = "Resultado: 0"
            ' Recomputing totals here refreshes the total box for an empty result.
            _getTotals()
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
        Else
            GroupBox2.Text = "Resultado: " & _RowsCount & " registros"
            ' ColumnCount 9 creates text columns 0 to 8. Inserting the checkbox at position 0
            ' shifts them to 1 to 9, which is why the setup below uses indices 1 through 9.
            DataGridView1.AutoGenerateColumns = False
            DataGridView1.ColumnCount = 9

            Dim chk As New DataGridViewCheckBoxColumn
            chk.HeaderText = ""
            chk.Width = 25
            chk.Name = "chk"
            DataGridView1.Columns.Insert(0, chk)

            ' Column Names matter: _getTotals and the double-click handler look up cells by these
            ' names. DataPropertyName binds each column to a field of the view.
            DataGridView1.Columns(1).Name = "ap_id"
            DataGridView1.Columns(1).HeaderText = "#APiD"
            DataGridView1.Columns(1).DataPropertyName = "ap_id"
            DataGridView1.Columns(1).Width = 60
            DataGridView1.Columns(1).ReadOnly = True

            DataGridView1.Columns(2).Name = "invoice_nbr"
            DataGridView1.Columns(2).HeaderText = "No.Factura"
            DataGridView1.Columns(2).DataPropertyName = "invoice_nbr"
            DataGridView1.Columns(2).ReadOnly = True
            DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns(2).Resizable = DataGridViewTriState.True

            DataGridView1.Columns(3).Name = "invoice_date"
            DataGridView1.Columns(3).HeaderText = "FechaFactura"
            DataGridView1.Columns(3).DataPropertyName = "invoice_date"
            DataGridView1.Columns(3).ReadOnly = True
            DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns(3).Resizable = DataGridViewTriState.True

            DataGridView1.Columns(4).Name = "accounts_payable_status_name"
            DataGridView1.Columns(4).HeaderText = "EstatusActual"
            DataGridView1.Columns(4).DataPropertyName = "accounts_payable_status_name"
            DataGridView1.Columns(4).ReadOnly = True
            DataGridView1.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns(4).Resizable = DataGridViewTriState.True

            DataGridView1.Columns(5).Name = "user_name"
            DataGridView1.Columns(5).HeaderText = "CreadaPor"
            DataGridView1.Columns(5).DataPropertyName = "user_name"
            DataGridView1.Columns(5).ReadOnly = True
            DataGridView1.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns(5).Resizable = DataGridViewTriState.True

            DataGridView1.Columns(6).Name = "date_created"
            DataGridView1.Columns(6).HeaderText = "FechaCreacion"
            DataGridView1.Columns(6).DataPropertyName = "date_created"
            DataGridView1.Columns(6).ReadOnly = True
            DataGridView1.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns(6).Resizable = DataGridViewTriState.True

            DataGridView1.Columns(7).Name = "extended_cost_tax_exc"
            DataGridView1.Columns(7).HeaderText = "Total(s/IVA)"
            DataGridView1.Columns(7).DataPropertyName = "extended_cost_tax_exc"
            DataGridView1.Columns(7).ReadOnly = True
            DataGridView1.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns(7).Resizable = DataGridViewTriState.True


            DataGridView1.Columns(8).Name = "supplier_name"
            DataGridView1.Columns(8).HeaderText = "Proveedor"
            DataGridView1.Columns(8).DataPropertyName = "supplier_name"
            DataGridView1.Columns(8).Width = 70
            DataGridView1.Columns(8).ReadOnly = True

            DataGridView1.Columns(9).Name = "paynote_id"
            DataGridView1.Columns(9).HeaderText = "NotaPago"
            DataGridView1.Columns(9).DataPropertyName = "paynote_id"
            DataGridView1.Columns(9).ReadOnly = True
            DataGridView1.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns(9).Resizable = DataGridViewTriState.True


            ' Binding happens after the columns are defined. With AutoGenerateColumns off, view
            ' fields that have no matching column are not shown.
            DataGridView1.DataSource = ds_data.Tables(0)
            MDIParent1.MDIMessage_lbl.Text = "..."
            _getTotals()
        End If

    End Sub

    ''' <summary>
    ''' Sums extended_cost_tax_exc over all grid rows and counts DBNull as zero. It depends on the
    ''' column named in _Search. For example, rows of 1000 and 234.5 produce "1,234.50".
    ''' </summary>
    Private Sub _getTotals()
        Dim _total As Decimal

        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            If IsDBNull(DataGridView1.Rows(i).Cells("extended_cost_tax_exc").Value) Then
                _total += 0
            Else
                _total += DataGridView1.Rows(i).Cells("extended_cost_tax_exc").Value
            End If
        Next

        TXTTotalAmount.Text = _total.ToString("0,0.00")
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Index 2 is the invoice_nbr column, because the checkbox takes index 0.
        If e.ColumnIndex = 2 Then
            Dim _apid As Integer = DataGridView1.CurrentRow.Cells("ap_id").Value
            AccountingPoPayments.InvoiceNbrTXT.Text = DataGridView1.CurrentRow.Cells("invoice_nbr").Value
            ' Convert.ToString turns a DBNull paynote_id into an empty string instead of failing.
            AccountingPoPayments.PayNoteiDLBL.Text = Convert.ToString(DataGridView1.CurrentRow.Cells("paynote_id").Value)
            AccountingPoPayments.Ap_IdTxt.Text = _apid
            ' The three fields are set before Show so the payments form opens with this row's
            ' invoice, paynote id and ap_id.
            AccountingPoPayments.Show()
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

    End Sub
End Class
