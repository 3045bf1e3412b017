Imports MySqlConnector
Public Class AccountingPoPayments
    ''' <summary>
    ''' Payments of one accounts-payable entry. AccountingAP sets InvoiceNbrTXT, PayNoteiDLBL and Ap_IdTxt
    ''' on the default instance and shows it; AccountingPaymentForm reloads the list after a payment.
    ''' </summary>
    Private Sub AccountingPoPayments_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The list is filled once here when the form first loads; after that, changes to Ap_IdTxt
        ' reload it through the TextChanged handler, which does nothing while the form is hidden.
        _LoadPaymentList()
    End Sub

    Private Sub Ap_IdTxt_TextChanged(sender As Object, e As EventArgs) Handles Ap_IdTxt.TextChanged
        ' A double-click on another entry while this form is open refills the list.
        If Visible Then _LoadPaymentList()
    End Sub

    ''' <summary>
    ''' Public, so other forms can refresh it, and it runs two queries. The first binds the payments
    ''' of the entry to the grid, and the second reads the entry's amount before tax. The paid
    ''' figure is summed from the grid's own table, so the label and the grid always come from the
    ''' same rows.
    ''' </summary>
    Public Sub _LoadPaymentList()
        Dim cmd As New MySqlCommand
        cmd.CommandText = "SELECT p.id, p.amount AS Monto, f.payment_form_name AS FormaPago, p.reference AS Referencia, p.date_created AS Fecha, u.user_name AS Usuario FROM accounts_payable_payment p LEFT JOIN payment_form f ON f.payment_form_id = p.payment_form_id LEFT JOIN `user` u ON u.user_id = p.user_id WHERE p.ap_id = @ap_id ORDER BY p.date_created, p.id"
        ' Val turns text that is not a number into 0, so an empty id asks for ap_id 0.
        cmd.Parameters.AddWithValue("@ap_id", Val(Ap_IdTxt.Text))
        Dim dt As DataTable = _GetDataTable(cmd)
        DataGridView1.DataSource = dt
        Dim total As New MySqlCommand
        total.CommandText = "SELECT IFNULL(extended_cost_tax_exc, 0) FROM accounts_payable WHERE ap_id = @ap_id"
        total.Parameters.AddWithValue("@ap_id", Val(Ap_IdTxt.Text))
        ' IFNULL covers a null cost in the row, and the If covers a Nothing result from the scalar
        ' call; either way the amount becomes 0.
        Dim amount As Decimal = CDec(If(_execScalar(total), 0))
        ' Compute returns DBNull when the table has no rows, which is why the next line checks for
        ' it. For example, an amount of 1,000.00 with payments of 300 and 200 shows Pagado 500.00
        ' and Saldo 500.00.
        Dim sum As Object = dt.Compute("SUM(Monto)", "")
        Dim paid As Decimal = If(IsDBNull(sum), 0D, CDec(sum))
        BalanceLBL.Text = "Importe: " & amount.ToString("#,0.00") & "   Pagado: " & paid.ToString("#,0.00") & "   Saldo: " & (amount - paid).ToString("#,0.00")
        ' The balance is kept in Tag as a Decimal, so Button1 can read it without parsing the
        ' label text, and it is negative when the entry is overpaid.
        BalanceLBL.Tag = amount - paid
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        AccountingPaymentForm.ApIdTXT.Text = Ap_IdTxt.Text
        AccountingPaymentForm.InvoiceNbrTXT.Text = InvoiceNbrTXT.Text
        ' The remaining balance is offered as the default payment amount; before any load, Tag is
        ' Nothing and the amount shows 0.00.
        AccountingPaymentForm.AmountTXT.Text = CDec(If(BalanceLBL.Tag, 0D)).ToString("0.00")
        AccountingPaymentForm.ShowDialog()
    End Sub
End Class
