' Records a payment against an accounting entry. On load, the payment-form dropdown is filled from
' the payment_form table, plus a placeholder row whose id is 0. On save, the input is checked, the
' payment is stored, the entry's payment status is updated, and the payments list is reloaded
' before the form closes.
Imports MySqlConnector
Public Class AccountingPaymentForm
    Private Sub AccountingPaymentForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The placeholder's id of 0 is what the save handler reads as no payment form chosen;
        ' ORDER BY 2 sorts the whole union by name.
        Dim cmd As New MySqlCommand With {
            .CommandText = "SELECT 0 as 'payment_form_id', '--Elija una opcion--' as 'payment_form_name' UNION SELECT payment_form_id, payment_form_name FROM payment_form ORDER BY 2"
        }
        Dim mSet As DataSet = _GetDataSet(cmd, "ds_list")
        With PaymentFormCB
            .DataSource = mSet.Tables(0)
            .DisplayMember = "payment_form_name"
            .ValueMember = "payment_form_id"
            .SelectedIndex = 0
        End With

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The entry id and amount must be numeric; otherwise a message is shown and nothing is
        ' saved.
        Dim apId As Integer
        Dim amount As Decimal
        If Not Integer.TryParse(ApIdTXT.Text, apId) OrElse Not Decimal.TryParse(AmountTXT.Text, amount) Then
            MsgBox("Ingrese un numero valido", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' The selected id's string is implicitly converted back to Integer.
        Dim formId As Integer = PaymentFormCB.SelectedValue.ToString
        Dim invNbr As String = InvoiceNbrTXT.Text
        Dim bankName As String = Convert.ToString(BankNameCB.SelectedItem)
        Dim ref As String = ReferenceTXT.Text
        Dim comm As String = CommentsTXT.Text

        ' A zero or negative amount is refused before the payment form is checked.
        If amount <= 0 Then
            MsgBox("No puede registrar un pago en cero", MsgBoxStyle.Critical)
        Else
            If formId = 0 Then
                MsgBox("Seleccione su forma de pago", MsgBoxStyle.Critical)
            Else
                ' The payment is inserted before the status update so that the update and the
                ' reloaded list include it.
                _addAP_Payment(apId, amount, invNbr, bankName, formId, ref, comm)
                _updAP_PaymentStatus(apId)
                AccountingPoPayments._LoadPaymentList()
                Me.Dispose()
            End If
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Dispose()
    End Sub
End Class
