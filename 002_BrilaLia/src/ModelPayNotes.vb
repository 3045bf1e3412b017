Imports MySqlConnector

''' <summary>Pay notes to suppliers for dropshipping purchase lines (paynote_header / paynote_detail).</summary>
Public Module ModelPayNotes

    ''' <summary>Adds one purchase-order line to the pay note; the line total is quantity x cost less the discount percentage.</summary>
    Public Sub _addPayNoteLine(ByVal paynote_id As Object, ByVal product_id As Integer, ByVal quantity As Integer, ByVal cost_tax_inc As Object, ByVal cost_tax_exc As Object,
                               ByVal purchase_order_id As Integer, ByVal purchase_order_detail_id As Integer, ByVal reference_order_number As String, ByVal discount As Object,
                               ByVal sale_order_id As Integer, ByVal sale_order_detail_id As Integer, ByVal supplier_id As Integer, ByVal codebar As String, ByVal supplier_name As String)
        ' A cost or discount that is DBNull or Nothing becomes 0, so a line with no known cost is
        ' stored at 0 rather than failing. Any other value that CDec cannot convert throws.
        Dim cost As Decimal = If(IsDBNull(cost_tax_exc) OrElse cost_tax_exc Is Nothing, 0D, CDec(cost_tax_exc))
        Dim disc As Decimal = If(IsDBNull(discount) OrElse discount Is Nothing, 0D, CDec(discount))
        Dim cmd As New MySqlCommand("INSERT INTO paynote_detail (paynote_id, purchase_order_detail_id, quantity, cost_tax_exc, discount, extended_cost_tax_exc, user_id, date_created) " &
                                    "VALUES (@paynote_id, @pod_id, @quantity, @cost, @discount, @extended, @user_id, NOW())")
        cmd.Parameters.AddWithValue("@paynote_id", paynote_id)
        cmd.Parameters.AddWithValue("@pod_id", purchase_order_detail_id)
        cmd.Parameters.AddWithValue("@quantity", quantity)
        cmd.Parameters.AddWithValue("@cost", cost)
        cmd.Parameters.AddWithValue("@discount", disc)
        ' The line total is quantity × cost × (1 − discount / 100), computed in Decimal. Example:
        ' 3 units at 100.00 with a 10 discount give 3 × 100 × 0.90 = 270.00. The header total does
        ' not change here; _updPayNoteHeader recomputes it from the lines.
        cmd.Parameters.AddWithValue("@extended", quantity * cost * (1 - disc / 100))
        cmd.Parameters.AddWithValue("@user_id", _UserIdOrNull())
        _InsertUpdateData(cmd)
    End Sub

    ''' <summary>Takes the lines of one purchase order out of the pay note and frees them for another note.</summary>
    Public Sub _delPayNoteLine(ByVal paynote_id As Integer, ByVal purchase_order_id As Integer)
        ' Two statements run in one command. The join limits the delete to this purchase order's
        ' lines on this note. The update then clears paynote_id on the order's detail rows that
        ' pointed at this note, so they can go on another note. Lines of the same order on other
        ' notes are untouched.
        Dim cmd As New MySqlCommand("DELETE pd FROM paynote_detail pd JOIN purchase_order_detail d ON d.purchase_order_detail_id = pd.purchase_order_detail_id " &
                                    "WHERE pd.paynote_id = @paynote_id AND d.purchase_order_id = @po_id; " &
                                    "UPDATE purchase_order_detail SET paynote_id = NULL WHERE purchase_order_id = @po_id AND paynote_id = @paynote_id;")
        cmd.Parameters.AddWithValue("@paynote_id", paynote_id)
        cmd.Parameters.AddWithValue("@po_id", purchase_order_id)
        _InsertUpdateData(cmd)
    End Sub

    ''' <summary>False when the invoice number is already on another pay note that is not cancelled (status 2).</summary>
    Public Function _PayNoteIsValidInvoiceNbr(ByVal invoice_nbr As String) As Boolean
        ' A cancelled note (status 2) frees its invoice number for reuse. COUNT(*) always returns
        ' one row, so CInt never receives Nothing here.
        Dim cmd As New MySqlCommand("SELECT COUNT(*) FROM paynote_header WHERE invoice_nbr = @invoice_nbr AND status_id <> 2")
        cmd.Parameters.AddWithValue("@invoice_nbr", invoice_nbr)
        Return CInt(_execScalar(cmd)) = 0
    End Function

    Public Sub _updPayNoteDetailCost(ByVal paynote_id As Integer, ByVal product_id As Integer, ByVal cost_tax_exc As Object, ByVal discount As Object, ByVal line_id As Integer)
        ' The extended total is recomputed in SQL from the stored quantity with the same formula
        ' as _addPayNoteLine. Both line_id and paynote_id have to match, so a line id from another
        ' note changes nothing.
        Dim cmd As New MySqlCommand("UPDATE paynote_detail SET cost_tax_exc = @cost, discount = @discount, extended_cost_tax_exc = quantity * @cost * (1 - @discount / 100) " &
                                    "WHERE line_id = @line_id AND paynote_id = @paynote_id")
        ' CDec turns Nothing into 0 but throws on DBNull or non-numeric text. If only replaces
        ' Nothing, so a DBNull discount still reaches CDec.
        cmd.Parameters.AddWithValue("@cost", CDec(cost_tax_exc))
        cmd.Parameters.AddWithValue("@discount", CDec(If(discount, 0)))
        cmd.Parameters.AddWithValue("@line_id", line_id)
        cmd.Parameters.AddWithValue("@paynote_id", paynote_id)
        _InsertUpdateData(cmd)
    End Sub

    ''' <summary>Saves the comment and recomputes the note total from its lines.</summary>
    Public Sub _updPayNoteHeader(ByVal paynote_id As Integer, ByVal comments As String)
        ' The total is the sum of the note's lines, with IFNULL giving 0 once every line is
        ' removed. The header only matches its lines after this runs, following any add, delete or
        ' cost change.
        Dim cmd As New MySqlCommand("UPDATE paynote_header SET comments = @comments, " &
                                    "extended_cost_tax_exc = (SELECT IFNULL(SUM(extended_cost_tax_exc), 0) FROM paynote_detail WHERE paynote_id = @paynote_id) WHERE paynote_id = @paynote_id")
        cmd.Parameters.AddWithValue("@comments", comments)
        cmd.Parameters.AddWithValue("@paynote_id", paynote_id)
        _InsertUpdateData(cmd)
    End Sub

    ''' <summary>Keeps the supplier's invoice (number, date and the PDF/XML as base64) on the pay note.</summary>
    Public Sub _updPayNoteInvoice(ByVal paynote_id As Integer, ByVal invoice_pdf As String, ByVal invoice_xml As String, ByVal invoice_date As String, ByVal invoice_nbr As String)
        ' Overwrites whatever invoice the note already had. Whether the number is free is answered
        ' separately by _PayNoteIsValidInvoiceNbr.
        Dim cmd As New MySqlCommand("UPDATE paynote_header SET invoice_nbr = @invoice_nbr, invoice_date = @invoice_date, invoice_pdf = @invoice_pdf, invoice_xml = @invoice_xml WHERE paynote_id = @paynote_id")
        cmd.Parameters.AddWithValue("@invoice_nbr", invoice_nbr)
        cmd.Parameters.AddWithValue("@invoice_date", invoice_date)
        cmd.Parameters.AddWithValue("@invoice_pdf", invoice_pdf)
        cmd.Parameters.AddWithValue("@invoice_xml", invoice_xml)
        cmd.Parameters.AddWithValue("@paynote_id", paynote_id)
        _InsertUpdateData(cmd)
    End Sub

    Public Sub _updPayNoteStatus(ByVal paynote_id As Integer, ByVal status_id As Integer)
        ' The status is written without looking at the current one. Status 2 is the value
        ' _PayNoteIsValidInvoiceNbr treats as cancelled.
        Dim cmd As New MySqlCommand("UPDATE paynote_header SET status_id = @status_id WHERE paynote_id = @paynote_id")
        cmd.Parameters.AddWithValue("@status_id", status_id)
        cmd.Parameters.AddWithValue("@paynote_id", paynote_id)
        _InsertUpdateData(cmd)
    End Sub
End Module
