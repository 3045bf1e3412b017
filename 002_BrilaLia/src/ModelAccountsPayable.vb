Imports MySqlConnector

''' <summary>
''' Accounts payable (mu_v_accounts_payable) and their payments. current_status_id as in
''' accounts_payable_status: 1 Pendiente, 2 Programada, 3 Pagada, 4 Cancelada.
''' </summary>
Public Module ModelAccountsPayable

    ''' <summary>Opens a payable for an invoiced document; source says where it comes from ("PN" = pay note) and source_id its id.</summary>
    Public Sub _addAccountPayable(ByVal invoice_nbr As String, ByVal invoice_date As String, ByVal invoice_pdf As String, ByVal invoice_xml As String, ByVal amount As Decimal,
                                  ByVal paynote_id As Integer, ByVal source As String, ByVal supplier_id As Object, ByVal source_id As Integer)
        ' Every new payable starts at current_status_id 1 (Pendiente), with the server's NOW() as
        ' its creation time. Nothing here looks for an existing payable with the same source and
        ' source_id, so calling this twice for one document gives two rows.
        Dim cmd As New MySqlCommand("INSERT INTO accounts_payable (invoice_nbr, invoice_date, pdf_file, xml_file, extended_cost_tax_exc, paynote_id, source, source_id, supplier_id, current_status_id, user_id, date_created) " &
                                    "VALUES (@invoice_nbr, @invoice_date, @pdf, @xml, @amount, @paynote_id, @source, @source_id, @supplier_id, 1, @user_id, NOW())")
        cmd.Parameters.AddWithValue("@invoice_nbr", invoice_nbr)
        cmd.Parameters.AddWithValue("@invoice_date", invoice_date)
        cmd.Parameters.AddWithValue("@pdf", invoice_pdf)
        cmd.Parameters.AddWithValue("@xml", invoice_xml)
        cmd.Parameters.AddWithValue("@amount", amount)
        cmd.Parameters.AddWithValue("@paynote_id", paynote_id)
        cmd.Parameters.AddWithValue("@source", source)
        cmd.Parameters.AddWithValue("@source_id", source_id)
        ' supplier_id is an Object and is bound as given, so a caller can pass DBNull.Value to
        ' store a payable with no supplier.
        cmd.Parameters.AddWithValue("@supplier_id", supplier_id)
        cmd.Parameters.AddWithValue("@user_id", _UserIdOrNull())
        _InsertUpdateData(cmd)
    End Sub

    Public Sub _addAP_Payment(ByVal ap_id As Integer, ByVal amount As Decimal, ByVal invoice_nbr As String, ByVal bank_name As String, ByVal payment_form_id As Integer,
                              ByVal reference As String, ByVal comments As String)
        ' Each payment is stored with status_id 1, and only payments in status 1 count in
        ' _updAP_PaymentStatus. Adding a payment does not change the payable's status until
        ' _updAP_PaymentStatus runs afterwards.
        Dim cmd As New MySqlCommand("INSERT INTO accounts_payable_payment (ap_id, amount, invoice_nbr, bank_name, payment_form_id, reference, comments, status_id, user_id, date_created) " &
                                    "VALUES (@ap_id, @amount, @invoice_nbr, @bank_name, @payment_form_id, @reference, @comments, 1, @user_id, NOW())")
        cmd.Parameters.AddWithValue("@ap_id", ap_id)
        cmd.Parameters.AddWithValue("@amount", amount)
        cmd.Parameters.AddWithValue("@invoice_nbr", invoice_nbr)
        cmd.Parameters.AddWithValue("@bank_name", bank_name)
        cmd.Parameters.AddWithValue("@payment_form_id", payment_form_id)
        cmd.Parameters.AddWithValue("@reference", reference)
        cmd.Parameters.AddWithValue("@comments", comments)
        cmd.Parameters.AddWithValue("@user_id", _UserIdOrNull())
        _InsertUpdateData(cmd)
    End Sub

    ''' <summary>Sets the payable to 3 (Pagada) once its payments cover the amount; one no longer covered goes back to 1 (Pendiente).</summary>
    Public Sub _updAP_PaymentStatus(ByVal ap_id As Integer)
        ' The correlated subquery adds up this payable's active payments (status_id 1), and IFNULL
        ' turns no payments into 0. Example: an amount of 1,000 with payments of 600 and 400 sums
        ' to 1,000, which is >= 1,000, so the status becomes 3. If the 400 payment later leaves
        ' status 1, the sum of 600 falls short, so a status of 3 drops back to 1 while 2 or 4 stay
        ' as they were. An amount of 0 with no payments becomes 3, since 0 >= 0.
        Dim cmd As New MySqlCommand("UPDATE accounts_payable ap SET ap.current_status_id = " &
                                    "(SELECT CASE WHEN IFNULL(SUM(p.amount), 0) >= ap.extended_cost_tax_exc THEN 3 WHEN ap.current_status_id = 3 THEN 1 ELSE ap.current_status_id END " &
                                    "FROM accounts_payable_payment p WHERE p.ap_id = ap.ap_id AND p.status_id = 1) WHERE ap.ap_id = @ap_id")
        cmd.Parameters.AddWithValue("@ap_id", ap_id)
        _InsertUpdateData(cmd)
    End Sub
End Module
