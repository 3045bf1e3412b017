' Records a payment against supplier invoices, either opening a new pay note from the invoices
' checked in AccountingInvoiceList or adding a payment to an existing pay note given by
' paynote_idEx. The public fields are read when the form loads, and the subtotal text box drives
' tax and total through subtotalTXT_TextChanged, while the prompt-payment discount and a chosen
' credit note lower that subtotal. Saving runs in a fixed order: invoices, pay note, links from
' the pay note to invoices and credit notes, then the payment row, and the pay note is closed when
' the payment covers the whole amount. New-note steps find the note just written by taking the
' highest paynote_id, so they rely on _savePaynote running first.
Imports Telerik.WinControls.UI

Public Class AccountingPayment

    ''' <summary>
    ''' Base subtotal before any discount or credit note; _discount always starts again from this
    ''' value, so repeated discounts and credit-note changes do not stack.
    ''' </summary>
    Public subtotal As Decimal = 0
    Public comments As String = Nothing
    ''' <summary>
    ''' Starts as the supplier whose name, credit notes and advances are loaded; on a new pay note,
    ''' _saveInvoice overwrites it with the supplier of each checked row, so the last checked row's
    ''' supplier goes into the payment row.
    ''' </summary>
    Public supplier_id As Integer = 0
    ''' <summary>
    ''' Zero means a new pay note is created; any other value is the id of an existing pay note that
    ''' receives this payment.
    ''' </summary>
    Public paynote_idEx As Integer = 0

    ''' <summary>
    ''' Written as the pay note total by _savePaynote only when paynote_idEx is not zero; a new pay
    ''' note takes its total from AmountTXT instead.
    ''' </summary>
    Public amount_total As Decimal = 0

    ''' <summary>
    ''' Holds the discounted subtotal read just before the credit note's net amount is subtracted.
    ''' </summary>
    Dim subT As Decimal = 0

    Private Sub _saveInvoice()
        Dim cmd As New MySqlConnector.MySqlCommand

        Dim invoice_id As Integer = 0
        Dim invNum As String
        Dim invAmo As String
        Dim payDate As String
        Dim recDate As String

        ' Read once so every invoice written in this call gets the same discount percentage.
        Dim discountDpp As String = discount_dpp.Text

        ' (Req. RC-052) Si el pago que se realizó es total no se inserta esta información
        If paynote_idEx = 0 Then

            ' New pay note: each checked invoice row is looked up by number; a result of 0 is
            ' treated as not found and the invoice is inserted with status 1, otherwise only its
            ' creation date and discount are refreshed.
            For x As Integer = 0 To AccountingInvoiceList.DataGridView1.Rows.Count - 1
                If Convert.ToBoolean(AccountingInvoiceList.DataGridView1.Item("chk", x).Value) Then 'if CheckBox is checked...
                    invNum = AccountingInvoiceList.DataGridView1.Rows(x).Cells("invoice_nbr").Value
                    invAmo = AccountingInvoiceList.DataGridView1.Rows(x).Cells("total_invoice").Value()
                    supplier_id = AccountingInvoiceList.DataGridView1.Rows(x).Cells("supplier_id").Value()
                    payDate = Convert.ToDateTime(AccountingInvoiceList.DataGridView1.Rows(x).Cells("payday").Value())
                    recDate = Convert.ToDateTime(AccountingInvoiceList.DataGridView1.Rows(x).Cells("reception_date").Value())

                    ' Parameters are cleared per row because the same command object is reused for
                    ' every checked invoice.
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@invoice_nbr", invNum)
                    cmd.Parameters.AddWithValue("@invoice_amount", invAmo)
                    cmd.Parameters.AddWithValue("@date_limit", payDate)
                    cmd.Parameters.AddWithValue("@date_reception", recDate)
                    cmd.Parameters.AddWithValue("@discount_dpp", discountDpp)

                    cmd.CommandText = "SELECT invoice_id FROM invoice WHERE invoice_nbr = @invoice_nbr"
                    invoice_id = ModelMain._execScalar(cmd)

                    If invoice_id = 0 Then
                        cmd.CommandText = "INSERT INTO invoice (invoice_nbr, invoice_amount, supplier_id, invoice_status_id, date_limit, date_reception, date_created, discount_dpp)
                                        VALUES
                                        (@invoice_nbr, @invoice_amount, '" & supplier_id & "', '1', @date_limit, @date_reception, NOW(), @discount_dpp)"
                        ModelMain._InsertUpdateData(cmd)
                    Else
                        cmd.CommandText = "UPDATE invoice SET date_created = NOW(), discount_dpp = @discount_dpp WHERE invoice_id = '" & invoice_id & "'"
                        ModelMain._InsertUpdateData(cmd)
                    End If

                End If
            Next

        Else
            ' Existing pay note: the single @discount_dpp parameter is added once and reused for
            ' each grid row whose document_type is "1", which marks an invoice rather than a
            ' credit note.
            cmd.Parameters.AddWithValue("@discount_dpp", discountDpp)
            For x As Integer = 0 To AccountingPaynoteForm.DataGridView1.Rows.Count - 1
                If AccountingPaynoteForm.DataGridView1.Rows(x).Cells("document_type").Value = "1" Then
                    invoice_id = AccountingPaynoteForm.DataGridView1.Rows(x).Cells("invoice_id").Value

                    cmd.CommandText = "UPDATE invoice SET discount_dpp = @discount_dpp WHERE invoice_id = '" & invoice_id & "'"
                    ModelMain._InsertUpdateData(cmd)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns False and shows a message on the first missing choice; every combo's placeholder row
    ''' has value 0, which counts as nothing chosen.
    ''' </summary>
    Private Function _valData() As Boolean
        If Convert.ToInt64(PaymentMethodCBX.SelectedValue.ToString()) = 0 Then
            MsgBox("Determinar un modo de pago", MsgBoxStyle.Information, "Aviso")
            Return False
        End If

        ' A bank is demanded only for methods other than 1 whose bank value is under 100, so with
        ' method 3 and bank 0 the check fails.
        If Convert.ToInt64(PaymentMethodCBX.SelectedValue.ToString()) > 1 And Convert.ToInt64(BankNameCBX.SelectedValue.ToString()) < 100 Then
            If Convert.ToInt64(BankNameCBX.SelectedValue.ToString()) = 0 Then
                MsgBox("Determinar un banco ", MsgBoxStyle.Information, "Aviso")
                Return False
            End If
        End If

        ' Method 100 pays from a supplier advance, so one of the advances loaded in
        ' PaymentMethodCBX_SelectedIndexChanged must be chosen.
        If Convert.ToInt64(PaymentMethodCBX.SelectedValue.ToString()) = 100 Then
            If Convert.ToInt64(AdvanceSupplierNameCBX.SelectedValue.ToString()) = 0 Then
                MsgBox("Determinar un anticipo ", MsgBoxStyle.Information, "Aviso")
                Return False
            End If
        End If

        If ReferenceTXT.Text = "" Then
            MsgBox("Determinar una referencia", MsgBoxStyle.Information, "Aviso")
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Creates the pay note with status 1 or reopens the existing one at status 1; SavePayBTN_Click
    ''' later sets status 3 when nothing remains to pay.
    ''' </summary>
    Private Sub _savePaynote()
        Dim amount As Decimal = Convert.ToDecimal(AmountTXT.Text)
        Dim cmd As New MySqlConnector.MySqlCommand

        If paynote_idEx = 0 Then
            cmd.CommandText = "INSERT INTO paynote (paynote_status_id, total_amount, user_id, date_created)
                            VALUES
                            ('1', '" & amount & "', '" & MDIParent1.UserID_lbl.Text & "', NOW())"
            ModelMain._InsertUpdateData(cmd)
        Else
            cmd.CommandText = "UPDATE paynote SET paynote_status_id = '1', total_amount = '" & amount_total & "' WHERE paynote_id = '" & paynote_idEx & "'"
            ModelMain._InsertUpdateData(cmd)
        End If

    End Sub

    ''' <summary>
    ''' Runs only for a new pay note, linking it to each checked invoice (document_type 1) and, if a
    ''' credit note was chosen, to that credit note (document_type 2).
    ''' </summary>
    Private Sub _saveSource()
        Dim cmd As New MySqlConnector.MySqlCommand
        Dim paynote_id As Integer
        Dim invoice_id As Integer
        Dim credit_note_id As String = ""


        If paynote_idEx = 0 Then
            ' The newest pay note id is taken as the one _savePaynote has just inserted.
            cmd.CommandText = "SELECT paynote_id FROM  paynote ORDER BY paynote_id DESC LIMIT 1 "
            paynote_id = ModelMain._execScalar(cmd)

            For x As Integer = 0 To AccountingInvoiceList.DataGridView1.Rows.Count - 1
                If Convert.ToBoolean(AccountingInvoiceList.DataGridView1.Item("chk", x).Value) Then 'if CheckBox is checked...

                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@invoice_nbr", AccountingInvoiceList.DataGridView1.Rows(x).Cells("invoice_nbr").Value)
                    cmd.CommandText = "SELECT invoice_id FROM invoice WHERE invoice_nbr = @invoice_nbr"
                    invoice_id = ModelMain._execScalar(cmd)

                    cmd.CommandText = "INSERT INTO paynote_invoice (paynote_id, invoice_id, document_type)
                                    VALUES
                                    ('" & paynote_id & "', '" & invoice_id & "', '1')"
                    ModelMain._InsertUpdateData(cmd)

                    ' The credit-note link and its status change to 2 run inside the loop, so they
                    ' are written once per checked invoice row.
                    If CreditNoteCBX.SelectedValue.ToString <> "0" Then
                        cmd.CommandText = "INSERT INTO paynote_invoice (paynote_id, invoice_id, document_type)
                                    VALUES
                                    ('" & paynote_id & "', '" & CreditNoteCBX.SelectedValue.ToString & "', '2')"
                        ModelMain._InsertUpdateData(cmd)

                        cmd.CommandText = "UPDATE credit_note SET status_credit_note = '2' WHERE id = '" & CreditNoteCBX.SelectedValue.ToString & "'"
                        ModelMain._InsertUpdateData(cmd)
                    End If
                End If
            Next

            MsgBox("Proceso con Exito", MsgBoxStyle.Information, "Aviso")
        End If
    End Sub

    ''' <summary>
    ''' Writes the payment row with the amount in payTXT, the reference, bank, method and advance,
    ''' attached to the newest pay note or to paynote_idEx.
    ''' </summary>
    Private Sub _savePayment()
        Dim cmd As New MySqlConnector.MySqlCommand

        Dim paynote_id As Integer
        Dim bank_id As Integer
        Dim payment_method_id As Integer
        Dim pay As Decimal = CDec(payTXT.Text)
        Dim ref As String = ReferenceTXT.Text
        Dim advanceSupplierId As Integer = 0

        bank_id = BankNameCBX.SelectedValue.ToString()
        payment_method_id = PaymentMethodCBX.SelectedValue.ToString()
        Dim Comments As String = CommentsTXT.Text

        ' The reference must have at least two characters here, while _valData only rejects an
        ' empty one; a one-character reference stops at this point, after the invoice, pay note
        ' and link rows are already written.
        If ref.Length < 2 Or payment_method_id = Nothing Then
            MsgBox("El pago no puede realizarse" & vbNewLine & "FALTA campos por rellenar", MsgBoxStyle.Critical, "Aviso")
        Else
            If payment_method_id <> 1 Then
                If bank_id = 0 Then
                    MsgBox("El pago no puede realizarse" & vbNewLine & "FALTA campos por rellenar", MsgBoxStyle.Critical, "Aviso")
                    Exit Sub
                End If
            End If

            ' Only method 100 records an advance id; every other method stores 0 in
            ' advance_supplier_id.
            If payment_method_id = 100 Then
                advanceSupplierId = AdvanceSupplierNameCBX.SelectedValue.ToString
            Else
                advanceSupplierId = 0
            End If

            cmd.Parameters.AddWithValue("@reference", ref)
            cmd.Parameters.AddWithValue("@comments", Comments)

            If paynote_idEx = 0 Then
                cmd.CommandText = "SELECT paynote_id FROM paynote ORDER BY paynote_id DESC limit 1"
                paynote_id = ModelMain._execScalar(cmd)

                cmd.CommandText = "INSERT INTO paynote_payment(paynote_id, amount, supplier_id, reference, bank_id, payment_method_id, comments, advance_supplier_id)
                            VALUES
                            ('" & paynote_id & "', '" & pay & "', '" & supplier_id & "', @reference, '" & bank_id & "', '" & payment_method_id & "', @comments, '" & advanceSupplierId & "')"
                ModelMain._InsertUpdateData(cmd)
            Else
                cmd.CommandText = "INSERT INTO paynote_payment(paynote_id, amount, supplier_id, reference, bank_id, payment_method_id, comments, advance_supplier_id)
                            VALUES
                            ('" & paynote_idEx & "', '" & pay & "', '" & supplier_id & "', @reference, '" & bank_id & "', '" & payment_method_id & "', @comments, '" & advanceSupplierId & "')"
                ModelMain._InsertUpdateData(cmd)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the prompt-payment percentage to the base subtotal; writing subtotalTXT then
    ''' recomputes tax and total through subtotalTXT_TextChanged. Example: subtotal 1000 and
    ''' discount 2 give 980.00, tax 156.80 and amount 1136.80.
    ''' </summary>
    Private Sub _discount()
        '(Req. RC-052) Se cambió el funcionamiento para calcular el importe en el pago de facturas

        Dim amount As Decimal

        ' With no total yet there is nothing to discount, so the subtotal is left as it is.
        If AmountTXT.Text = "" Then
            Exit Sub
        Else
            amount = Convert.ToDecimal(AmountTXT.Text)
        End If

        ' Convert.ToDecimal throws if discount_dpp is empty or not a number, so the field must
        ' hold a numeric percentage.
        Dim tmpSubt As Decimal = subtotal - (subtotal * (Convert.ToDecimal(discount_dpp.Text) / 100))

        '(Req. RC-052) Se quitó revisión si el monto de anticipo calculado es mayor al anticipo del proveedor

        subtotalTXT.Text = tmpSubt.ToString("#,0.00")

    End Sub

    Private Sub AccountingPayment_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim cmd As New MySqlConnector.MySqlCommand
        Dim ds_list, ds_list1, ds_list2 As DataSet
        CommentsTXT.Text = comments
        ' Setting the text here already fires subtotalTXT_TextChanged, so tax and total are filled
        ' before the combos load.
        subtotalTXT.Text = subtotal

        cmd.CommandText = "SELECT supplier_name FROM supplier WHERE supplier_id = '" & supplier_id & "'"
        Dim result As String = ModelMain._execScalar(cmd)
        SupplierNameTXT.Text = result

        With Me.PaymentMethodCBX
            ' Each combo query puts a 0 placeholder row first through UNION, which is the value
            ' the validation code treats as no selection.
            cmd.CommandText = "SELECT 0 as 'payment_method_id', '--Elija una opcion--' as 'description' UNION SELECT payment_method_id, description FROM payment_method"
            ds_list = ModelMain._GetDataSet(cmd, "ds_list")
            .DataSource = ds_list.Tables(0)
            .DisplayMember = "description"
            .ValueMember = "payment_method_id"

            .SelectedIndex = 0
        End With

        With Me.BankNameCBX
            cmd.CommandText = "SELECT 0 as 'bank_id', '--Elija una opcion--' as 'bank_name' UNION SELECT bank_id, bank_name FROM bank_name"
            ds_list1 = ModelMain._GetDataSet(cmd, "ds_list1")
            .DataSource = ds_list1.Tables(0)
            .DisplayMember = "bank_name"
            .ValueMember = "bank_id"

            .SelectedIndex = 0
        End With

        With Me.CreditNoteCBX
            ' Only credit notes of this supplier with status 1 are offered; _saveSource sets a
            ' used note to status 2, so it drops out of this list next time.
            cmd.CommandText = "SELECT 0 as 'id', '--Elija una opcion--' as 'invoice_credit_note' UNION SELECT id, CONCAT(invoice_credit_note, ' - ', amount) FROM credit_note WHERE supplier_id = '" & supplier_id & "' AND status_credit_note = 1"
            ds_list2 = ModelMain._GetDataSet(cmd, "ds_list2")
            .DataSource = ds_list2.Tables(0)
            .DisplayMember = "invoice_credit_note"
            .ValueMember = "id"

            .SelectedIndex = 0
        End With

        ' The advance combo stays off until payment method 100 is chosen.
        AdvanceSupplierNameCBX.Enabled = False
        subtotalTXT.Text = subtotal.ToString("#,0.00")
    End Sub

    Private Sub SavePayBTN_Click(sender As Object, e As EventArgs) Handles SavePayBTN.Click
        Dim cmd As New MySqlConnector.MySqlCommand
        '(Req. RC-052) Se modificó el funcionamiento del pago de notas

        Dim pay As Decimal
        Dim am As Decimal
        Dim totAmount As Decimal
        Dim creditNoteId As Integer = 0

        ' Order matters: validation, then the amount parse, then invoices are written before the
        ' remaining balance is checked.
        If _valData() Then
            If Not Decimal.TryParse(payTXT.Text, pay) Then
                MsgBox("El monto no es un numero valido", MsgBoxStyle.Information, "Aviso")
                Exit Sub
            End If
            _saveInvoice()

            am = Convert.ToDecimal(AmountTXT.Text)
            ' Remaining balance after this payment. Example: amount 1160.00 and pay 500 leave 660,
            ' so the pay note stays at status 1; paying 1160 leaves 0 and closes it.
            totAmount = am - pay

            ' By this point _saveInvoice has already run, so a negative balance stops only the pay
            ' note and payment steps.
            If totAmount < 0 Then
                MsgBox("Revisa tus montos a pagar", MsgBoxStyle.Information, "Aviso")
                Exit Sub
            End If

            _savePaynote()

            ' *** REQUERIMIENTOS RC-030 ***

            _saveSource()

            _savePayment()

            If totAmount = 0 Then


                ' For a new pay note the newest row is closed; for an existing one the row is
                ' chosen by id and the pay note form's header and grid are reloaded.
                If paynote_idEx = 0 Then
                    '(Req. RC-019) Si el paynote lo genera el proceso provisional no se hace el update
                    cmd.CommandText = "UPDATE paynote SET paynote_status_id = '3' ORDER BY paynote_id DESC limit 1"
                    ModelMain._InsertUpdateData(cmd)

                Else
                    '(Req. RC-030) Se cambio el proceso para que ya no sea solo el tope de proveedor.


                    cmd.CommandText = "UPDATE paynote SET paynote_status_id = '3' WHERE paynote_id = '" & paynote_idEx & "'"
                    ModelMain._InsertUpdateData(cmd)

                    AccountingPaynoteForm.headerCreditNote()
                    AccountingPaynoteForm.datagrid2_Load()

                End If


            End If
        Else
            Exit Sub
        End If

        ' The invoice list is searched again and the form disposed only after a save; a failed
        ' validation leaves the form open.
        AccountingInvoiceList._Search()

        Me.Dispose()
    End Sub

    Private Sub CloseBTN_Click(sender As Object, e As EventArgs) Handles CloseBTN.Click
        Me.Dispose()
    End Sub

    Private Sub PaymentMethodCBX_SelectedIndexChanged(sender As Object, e As EventArgs) Handles PaymentMethodCBX.SelectedIndexChanged
        ' Method 100 loads the supplier's advances with a positive amount into the advance combo,
        ' placeholder first, and selects the placeholder.
        If PaymentMethodCBX.SelectedValue.ToString = "100" Then
            AdvanceSupplierNameCBX.Enabled = True

            'llenado de combobox
            Dim cmd As New MySqlConnector.MySqlCommand
            Dim ds_list5 As New DataSet

            ' Lists only advances with a positive amount for the supplier being paid (supplier_id),
            ' with a 0 placeholder first.
            With Me.AdvanceSupplierNameCBX
                cmd.CommandText = "SELECT 0 as 'advance_supplier_id', '--Elija una opcion--' as 'advance_supplier_name' UNION
                                SELECT
	                            advance_supplier_id,
                                advance_supplier_name
                                FROM mu_v_advance_supplier_concat
                                WHERE
                                advance_supplier_amount > 0 AND supplier_id = '" & supplier_id & "'"
                ds_list5 = ModelMain._GetDataSet(cmd, "ds")
                .DataSource = ds_list5.Tables(0)
                .DisplayMember = "advance_supplier_name"
                .ValueMember = "advance_supplier_id"

                .SelectedIndex = 0
            End With
        Else
            AdvanceSupplierNameCBX.Enabled = False
        End If

        ' The bank combo is switched off for the methods compared here and switched on for every
        ' other method.
        If PaymentMethodCBX.SelectedValue.ToString = "01" Or PaymentMethodCBX.SelectedValue.ToString = "100" Then
            BankNameCBX.Enabled = False
        Else
            BankNameCBX.Enabled = True
        End If


    End Sub

    ''' <summary>
    ''' Lets the user pick a PDF and shows its path in InvoicePDFPathTXT; nothing else in this form
    ''' reads that path.
    ''' </summary>
    Private Sub UploadPDFTXT_Click(sender As Object, e As EventArgs) Handles UploadPDFTXT.Click
        Dim strFilePath As String = ""

        OpenFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        OpenFileDialog1.DefaultExt = "txt"
        OpenFileDialog1.Filter = "Pdf Files|*.pdf"
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.RestoreDirectory = True

        Dim dr As DialogResult = OpenFileDialog1.ShowDialog()
        If dr = System.Windows.Forms.DialogResult.OK Then
            strFilePath = OpenFileDialog1.FileName

            InvoicePDFPathTXT.Text = strFilePath
        Else
        End If
    End Sub

    Private Sub CreditNoteCBX_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CreditNoteCBX.SelectedIndexChanged
        Dim cmd As New MySqlConnector.MySqlCommand
        ' Looks up the chosen credit note's amount before the subtotal is rebuilt.
        cmd.CommandText = "SELECT amount FROM credit_note WHERE id = '" & CreditNoteCBX.SelectedValue.ToString & "' limit 1"
        Dim fillAmount As Decimal = ModelMain._execScalar(cmd)

        If IsDBNull(CreditNoteCBX.SelectedValue.ToString) Then
        Else
            ' _discount first resets the subtotal from the base value, so switching between credit
            ' notes replaces the previous deduction instead of adding to it.
            _discount()

            If subtotalTXT.Text = "" Then Exit Sub

            subT = Convert.ToDecimal(subtotalTXT.Text)

            Dim newSubt As Decimal

            ' The credit note amount is divided by 1.16 to take out the same 16% tax that
            ' subtotalTXT_TextChanged adds. Example: subtotal 980 and a credit note of 116 give
            ' 880.00, then tax 140.80 and amount 1020.80.
            newSubt = subT - (fillAmount / 1.16)

            subtotalTXT.Text = newSubt.ToString("#,0.00")
        End If
    End Sub

    Private Sub discount_dpp_KeyDown(sender As Object, e As KeyEventArgs) Handles discount_dpp.KeyDown
        ' The discount is applied only when Enter is pressed, not on every keystroke.
        If e.KeyData = Keys.Enter Then
            _discount()
        End If
    End Sub

    Private Sub AccountingPayment_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Derives tax at 16% and total from the subtotal. Example: 1000 gives tax 160.00 and amount
    ''' 1160.00; Convert.ToDecimal throws if the text is empty or not numeric.
    ''' </summary>
    Private Sub subtotalTXT_TextChanged(sender As Object, e As EventArgs) Handles subtotalTXT.TextChanged
        '// RC-052 Se hicieron cambios en el calculo del impuesto y el monto total

        Dim sub1, tax1, total1 As Decimal

        sub1 = Convert.ToDecimal(subtotalTXT.Text)
        tax1 = sub1 * 0.16

        taxTXT.Text = tax1.ToString("#,0.00")

        total1 = sub1 + tax1
        AmountTXT.Text = total1.ToString("#,0.00")
    End Sub
End Class
