' Shows one paynote: its supplier, status and discount, the invoices and credit notes it covers,
' and the payments made against it. Loading runs in a fixed chain. The header query fills the
' discount and total boxes, the document grid then recomputes the net amount due from them, and
' the payment grid subtracts what has been paid to get the remaining balance. Later actions work
' only on the values held in those text boxes: a new payment, a discount edited after unlocking,
' or saving the status. They do not re-query the database.
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports MySqlConnector
Public Class AccountingPaynoteForm
    Public alpha_level As Integer = 0
    ''' <summary>
    ''' Supplier of the paynote's first invoice, or 0 when none is linked; passed to the payment
    ''' dialog by NewPayBTN_Click.
    ''' </summary>
    Public supplierId As Integer
    ''' <summary>
    ''' Attaches the form to the main MDI window before loading, so the status label used by the
    ''' grid loaders belongs to that window.
    ''' </summary>
    Private Sub AccountingPaynoteForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.MdiParent = MDIParent1
        headerCreditNote()
    End Sub
    ''' <summary>
    ''' Reads the paynote id from PaynoteInfoTXT, which must already hold a numeric id when the form
    ''' loads. Fills both the info and pay copies of each header field, then loads both grids.
    ''' </summary>
    Sub headerCreditNote()
        Dim _com As New MySqlCommand
        ' The invoice join keeps only rows with document_type 1, and LIMIT 1 reduces the result to
        ' one row. Supplier and discount_dpp therefore come from one invoice of the paynote, while
        ' total_amount comes from the paynote itself.
        _com.CommandText = "SELECT
                            d.supplier_id,
                            c.discount_dpp,
	                        d.supplier_name,
	                        e.status_name,
	                        f.total_amount 
                            FROM
	                        paynote AS a
	                        LEFT JOIN paynote_invoice AS b ON b.paynote_id = a.paynote_id AND b.document_type = 1
	                        LEFT JOIN invoice AS c ON c.invoice_id = b.invoice_id
	                        LEFT JOIN supplier AS d ON d.supplier_id = c.supplier_id
	                        LEFT JOIN paynote_status AS e ON e.status_id = a.paynote_status_id
	                        LEFT JOIN paynote AS f ON f.paynote_id = a.paynote_id 
                            WHERE
	                        a.paynote_id = @paynote_id 
	                        LIMIT 1"
        _com.Parameters.AddWithValue("@paynote_id", PaynoteInfoTXT.Text)
        Dim ds As DataSet = _GetDataSet(_com, "ds_supplier_list")
        PaynotePayTXT.Text = PaynoteInfoTXT.Text
        supplierId = If(IsDBNull(ds.Tables(0).Rows(0).Item("supplier_id")), 0, ds.Tables(0).Rows(0).Item("supplier_id"))
        SupplierNameInfoTXT.Text = If(IsDBNull(ds.Tables(0).Rows(0).Item("supplier_name")), "", ds.Tables(0).Rows(0).Item("supplier_name"))
        SupplierNamePayTXT.Text = If(IsDBNull(ds.Tables(0).Rows(0).Item("supplier_name")), "", ds.Tables(0).Rows(0).Item("supplier_name"))
        PaynoteStatusInfoTXT.Text = ds.Tables(0).Rows(0).Item("status_name")
        PaynoteStatusPayTxt.Text = ds.Tables(0).Rows(0).Item("status_name")
        TotalAmountPayTXT.Text = ds.Tables(0).Rows(0).Item("total_amount")
        TotalAmountTXT.Text = ds.Tables(0).Rows(0).Item("total_amount")
        ' Defaults to "0" because _getTotals converts this text to a Decimal.
        discount_dpp.Text = If(IsDBNull(ds.Tables(0).Rows(0).Item("discount_dpp")), "0", ds.Tables(0).Rows(0).Item("discount_dpp"))
        ' Order matters: _getTotals reads discount_dpp filled above, and datagrid2_Load reads
        ' TotalAmountPayCTXT, which _getTotals sets.
        datagrid_Load()
        datagrid2_Load()
        ' A paid paynote blocks new payments until UnlockBTN re-enables the button.
        If PaynoteStatusPayTxt.Text = "Pagado" Then
            NewPayBTN.Enabled = False
        End If
    End Sub
    Sub datagrid_Load()
        Dim _numrecords As Integer
        Dim _com As New MySqlCommand
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."
        Dim _paynote As Integer = PaynoteInfoTXT.Text
        ' The UNION returns invoices (type 1, labelled FC, with invoice number and amount) and
        ' credit notes (type 2, labelled NC, with the credit note number and the link's own
        ' amount) under the same column names, so one grid can show both.
        _com.CommandText = "SELECT
	                        a.invoice_id,
	                        b.invoice_nbr,
	                        b.invoice_amount,
                            
                            CASE WHEN a.document_type = 1 THEN
                            'FC' ELSE 'NC'
                            END AS documents_types,
	                        a.document_type
                            FROM
	                        paynote_invoice AS a
	                        LEFT JOIN invoice AS b ON b.invoice_id = a.invoice_id 
                            WHERE
	                        a.paynote_id = '" & _paynote & "'
	                        AND a.document_type = 1 UNION
                            SELECT
	                        a.invoice_id,
	                        b.invoice_credit_note AS invoice_nbr,
	                        amount AS invoice_amount,
                            CASE WHEN a.document_type = 1 THEN
                            'FC' ELSE 'NC'
                            END AS documents_types,
	                        a.document_type
                            FROM
	                        paynote_invoice AS a
	                        LEFT JOIN credit_note AS b ON b.id = a.invoice_id
                            WHERE
	                        a.paynote_id = '" & _paynote & "'
	                        AND a.document_type = 2"
        Dim ds_supplier As DataSet = _GetDataSet(_com, "ds_supplier_list")
        _numrecords = ds_supplier.Tables(0).Rows.Count
        ' On no rows the totals are not recomputed, so the boxes keep the values set by
        ' headerCreditNote.
        If _numrecords <= 0 Then
            GroupBox2.Text = "Resultado: " & 0
            MsgBox("Sin resultados en la busqueda", vbCritical, "Sin resultados")
            Exit Sub
        End If
        GroupBox2.Text = "Resultado: " & _numrecords & " Facturas"
        DataGridView1.AutoGenerateColumns = False
        DataGridView1.ColumnCount = 5

        DataGridView1.Columns(0).Name = "invoice_id"
        DataGridView1.Columns(0).HeaderText = "#Factura"
        DataGridView1.Columns(0).DataPropertyName = "invoice_id"
        DataGridView1.Columns(0).ReadOnly = True
        DataGridView1.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(0).Resizable = DataGridViewTriState.True

        DataGridView1.Columns(1).Name = "invoice_nbr"
        DataGridView1.Columns(1).HeaderText = "NoFactura"
        DataGridView1.Columns(1).DataPropertyName = "invoice_nbr"
        DataGridView1.Columns(1).ReadOnly = True
        DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(1).Resizable = DataGridViewTriState.True

        DataGridView1.Columns(2).Name = "invoice_amount"
        DataGridView1.Columns(2).HeaderText = "Monto"
        DataGridView1.Columns(2).DataPropertyName = "invoice_amount"
        DataGridView1.Columns(2).ReadOnly = True
        DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(2).Resizable = DataGridViewTriState.True

        DataGridView1.Columns(3).Name = "documents_types"
        DataGridView1.Columns(3).HeaderText = "TipoDocumento"
        DataGridView1.Columns(3).DataPropertyName = "documents_types"
        DataGridView1.Columns(3).ReadOnly = True
        DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(3).Resizable = DataGridViewTriState.True

        ' Hidden, but _getTotals reads it by this name to decide whether a row adds or subtracts.
        DataGridView1.Columns(4).Name = "document_type"
        DataGridView1.Columns(4).HeaderText = "#TipoDocumento"
        DataGridView1.Columns(4).DataPropertyName = "document_type"
        DataGridView1.Columns(4).ReadOnly = True
        DataGridView1.Columns(4).Visible = False
        DataGridView1.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(4).Resizable = DataGridViewTriState.True

        DataGridView1.DataSource = ds_supplier.Tables(0)
        _getTotals()
        MDIParent1.MDIMessage_lbl.Text = "..."
    End Sub
    ''' <summary>
    ''' Nets invoices against credit notes, removes 16% tax, applies the discount percentage, then
    ''' adds the tax back.
    ''' </summary>
    Private Sub _getTotals()
        Dim _subototal As Decimal
        Dim _total As Decimal
        Dim _totalfac As Decimal
        Dim _dpp As Decimal
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            ' Type 1 rows (invoices) add; every other row, i.e. credit notes, subtracts.
            If DataGridView1.Rows(i).Cells("document_type").Value = 1 Then
                _subototal += DataGridView1.Rows(i).Cells("invoice_amount").Value
            Else
                _subototal -= DataGridView1.Rows(i).Cells("invoice_amount").Value
            End If

        Next
        TotalAmountTXT.Text = _subototal.ToString("0,0.00")
        _dpp = discount_dpp.Text
        _total = _subototal.ToString("0,0.00")

        ' Example: invoices 1160 minus a credit note of 116 gives 1044. 1044 / 1.16 = 900, and a
        ' 10% discount leaves 810. TotalAmountPayTXT then shows 810.00 and TotalAmountPayCTXT
        ' shows 810 × 1.16 = 939.60.
        _totalfac = (_total / 1.16) - ((_total / 1.16) * (_dpp / 100))
        TotalAmountPayTXT.Text = _totalfac.ToString("#,0.00")
        TotalAmountPayCTXT.Text = (_totalfac * 1.16).ToString("#,0.00")
    End Sub
    ''' <summary>
    ''' Loads the payments recorded for the paynote and, through _getTotals1, the paid and remaining
    ''' amounts.
    ''' </summary>
    Sub datagrid2_Load()
        Dim _numrecords As Integer
        Dim _com As New MySqlCommand
        DataGridView2.Columns.Clear()
        DataGridView2.DataSource = Nothing
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."
        Dim _paynote As Integer = PaynoteInfoTXT.Text
        ' A payment without a bank is shown as "Efectivo".
        _com.CommandText = "SELECT
	                            a.amount,
	                            a.reference,
	                            CASE WHEN b.bank_name IS NULL THEN
		                        'Efectivo'
	                            ELSE b.bank_name
                                END AS bank_name,
	                            c.description,
	                            a.comments
                                FROM
	                            paynote_payment  AS a
	                            LEFT JOIN bank_name AS b ON b.bank_id = a.bank_id
	                            LEFT JOIN payment_method AS c ON c.payment_method_id = a.payment_method_id
                                WHERE
	                            a.paynote_id = '" & _paynote & "'"
        Dim ds_supplier As DataSet = _GetDataSet(_com, "ds_supplier_list1")
        _numrecords = ds_supplier.Tables(0).Rows.Count
        ' With no payments, _getTotals1 is never called, so the remaining balance is the full net
        ' total with tax.
        If _numrecords <= 0 Then
            GroupBox4.Text = "Resultado: 0 Pagos"
            TotalAmountPay.Text = "0,0.00"
            RemainingTXT.Text = TotalAmountPayCTXT.Text
            Exit Sub
        End If
        GroupBox4.Text = "Resultado: " & _numrecords & " Pagos"
        DataGridView2.AutoGenerateColumns = False
        DataGridView2.ColumnCount = 5

        ' Column names must stay as they are, because _getTotals1 reads the "amount" column by
        ' name.
        DataGridView2.Columns(0).Name = "reference"
        DataGridView2.Columns(0).HeaderText = "Referencia"
        DataGridView2.Columns(0).DataPropertyName = "reference"
        DataGridView2.Columns(0).ReadOnly = True
        DataGridView2.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView2.Columns(0).Resizable = DataGridViewTriState.True

        DataGridView2.Columns(1).Name = "bank_name"
        DataGridView2.Columns(1).HeaderText = "Banco"
        DataGridView2.Columns(1).DataPropertyName = "bank_name"
        DataGridView2.Columns(1).ReadOnly = True
        DataGridView2.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView2.Columns(1).Resizable = DataGridViewTriState.True

        DataGridView2.Columns(2).Name = "description"
        DataGridView2.Columns(2).HeaderText = "MetodoPago"
        DataGridView2.Columns(2).DataPropertyName = "description"
        DataGridView2.Columns(2).ReadOnly = True
        DataGridView2.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView2.Columns(2).Resizable = DataGridViewTriState.True

        DataGridView2.Columns(3).Name = "amount"
        DataGridView2.Columns(3).HeaderText = "Monto"
        DataGridView2.Columns(3).DataPropertyName = "amount"
        DataGridView2.Columns(3).ReadOnly = True
        DataGridView2.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView2.Columns(3).Resizable = DataGridViewTriState.True

        DataGridView2.Columns(4).Name = "comments"
        DataGridView2.Columns(4).HeaderText = "Comentario"
        DataGridView2.Columns(4).DataPropertyName = "comments"
        DataGridView2.Columns(4).ReadOnly = True
        DataGridView2.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView2.Columns(4).Resizable = DataGridViewTriState.True

        DataGridView2.DataSource = ds_supplier.Tables(0)
        _getTotals1()
        MDIParent1.MDIMessage_lbl.Text = "..."
    End Sub
    ''' <summary>
    ''' Sums the payment amounts, counting null amounts as zero, and subtracts that sum from the
    ''' taxed net total.
    ''' </summary>
    Private Sub _getTotals1()
        Dim _subototal As Decimal

        For i As Integer = 0 To DataGridView2.Rows.Count - 1
            If IsDBNull(DataGridView2.Rows(i).Cells("amount").Value) Then
                _subototal += 0
            Else
                _subototal += DataGridView2.Rows(i).Cells("amount").Value
            End If

        Next
        TotalAmountPay.Text = _subototal.ToString("0,0.00")

        ' Example: net total with tax 939.60 and payments of 500 leave 439.60. A negative result
        ' means more was paid than is due.
        Dim _total As Decimal = Convert.ToDecimal(TotalAmountPayCTXT.Text) - (_subototal)
        RemainingTXT.Text = _total.ToString("#,0.00")
    End Sub

    ''' <summary>
    ''' Opens the payment dialog with the remaining balance as its untaxed subtotal, plus the
    ''' supplier, the paynote id and the netted document total.
    ''' </summary>
    Private Sub NewPayBTN_Click(sender As Object, e As EventArgs) Handles NewPayBTN.Click
        Dim _paynoteId As Integer
        Dim _subtotal As Decimal
        Dim _comments As String = ""
        _paynoteId = Convert.ToInt32(PaynotePayTXT.Text)
        _subtotal = Convert.ToDecimal(RemainingTXT.Text)
        ' Removes the 16% tax: a remaining 439.60 becomes 378.97 once formatted below.
        _subtotal = _subtotal / 1.16
        AccountingPayment.supplier_id = supplierId
        AccountingPayment.subtotal = _subtotal.ToString("#,0.00")
        AccountingPayment.paynote_idEx = _paynoteId
        AccountingPayment.amount_total = Convert.ToDecimal(TotalAmountTXT.Text)
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            ' Builds a list of every document number in the grid, credit notes included, with a
            ' trailing ", " after the last one.
            _comments += DataGridView1.Rows(i).Cells("invoice_nbr").Value + ", "
        Next
        AccountingPayment.comments = _comments
        AccountingPayment.ShowDialog()
    End Sub

    ''' <summary>
    ''' After confirmation, shows the alpha-level login. Any level other than "0" on the main window
    ''' re-enables payments and makes the discount editable.
    ''' </summary>
    Private Sub UnlockBTN_Click(sender As Object, e As EventArgs) Handles UnlockBTN.Click
        If RadMessageBox.Show("Requiere autorizacion nivel alfa para desbloquear, ¿desea continuar?", "Atención", MessageBoxButtons.YesNo, RadMessageIcon.Question) = DialogResult.Yes Then
            LoginAlphaLevel.ShowDialog()
            If MDIParent1.AlphaLevelLBL.Text <> "0" Then
                NewPayBTN.Enabled = True
                discount_dpp.ReadOnly = False
            End If
        Else
            MsgBox("Donde esta tu honor.... basura!!!", vbInformation, "Aviso")
        End If
    End Sub

    ''' <summary>
    ''' Recalculates only when Enter is pressed, using the same formula as _getTotals on the netted
    ''' total in TotalAmountTXT. It then subtracts the already-paid TotalAmountPay to refresh the
    ''' remaining balance.
    ''' </summary>
    Private Sub discount_dpp_KeyDown(sender As Object, e As KeyEventArgs) Handles discount_dpp.KeyDown
        If e.KeyData = Keys.Enter Then
            Dim total As Decimal = Convert.ToDecimal(TotalAmountTXT.Text)
            Dim totaliva As Decimal
            Dim dpp As Decimal = Convert.ToDecimal(discount_dpp.Text)
            totaliva = (total / 1.16) - ((total / 1.16) * (dpp / 100))
            TotalAmountPayTXT.Text = totaliva.ToString("#,0.00")
            TotalAmountPayCTXT.Text = (totaliva * 1.16).ToString("#,0.00")
            Dim remainingtotal As Decimal = Convert.ToDecimal(TotalAmountPayCTXT.Text) - Convert.ToDecimal(TotalAmountPay.Text)
            RemainingTXT.Text = remainingtotal.ToString("#,0.00")
        End If
    End Sub

    ''' <summary>
    ''' Writes only the status: a paynote with a non-zero remaining balance is set to status 1. A
    ''' zero balance writes nothing.
    ''' </summary>
    Private Sub SaveChangesBTN_Click(sender As Object, e As EventArgs) Handles SaveChangesBTN.Click
        Dim _com As New MySqlCommand
        Dim _remaining As Decimal
        Dim _paynoteid As Integer
        _remaining = Convert.ToDecimal(RemainingTXT.Text)
        ' Parses through Int64 first; CInt throws an overflow if the id does not fit in an
        ' Integer.
        _paynoteid = CInt(Convert.ToInt64(PaynotePayTXT.Text))
        If _remaining <> 0 Then
            _com.CommandText = "UPDATE paynote SET paynote_status_id = '1' WHERE paynote_id = '" & _paynoteid & "'"
            _InsertUpdateData(_com)
        End If
    End Sub
End Class
