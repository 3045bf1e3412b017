Imports MySqlConnector

''' <summary>
''' Purchase orders: header (purchase_order_header) and lines (purchase_order_detail), their status
''' (purchase_order_status: 1 Nueva, 2 Recibida, 3 Recibida incompleta, ...), reception, cancellation,
''' the sale lines bought by an order (sale_order_detail.flag) and the order mail to the supplier.
''' </summary>
Public Module ModelPurchase

    Private Function _HeaderCommand(sql, company_id, total_tax_inc, total_tax_exc, supplier_id, reference, comments, purchase_type_id, payment_form,
                                    appointment_date, appointment_contact) As MySqlCommand
        Dim cmd As New MySqlCommand(sql)
        cmd.Parameters.AddWithValue("@company_id", CInt(company_id))
        cmd.Parameters.AddWithValue("@total_tax_inc", CDec(total_tax_inc))
        cmd.Parameters.AddWithValue("@total_tax_exc", CDec(total_tax_exc))
        cmd.Parameters.AddWithValue("@supplier_id", CInt(supplier_id))
        ' Nothing becomes an empty string, so reference, comments, payment_form and
        ' appointment_contact are stored as '' and never as NULL.
        cmd.Parameters.AddWithValue("@reference", CStr(If(reference, "")))
        cmd.Parameters.AddWithValue("@comments", CStr(If(comments, "")))
        cmd.Parameters.AddWithValue("@purchase_type_id", CInt(purchase_type_id))
        cmd.Parameters.AddWithValue("@payment_form", CStr(If(payment_form, "")))
        ' Any text IsDate rejects, such as "" or Nothing, stores NULL. CObj gives both branches of
        ' If the common type Object, which Date and DBNull lack on their own.
        cmd.Parameters.AddWithValue("@appointment_date", If(IsDate(appointment_date), CObj(CDate(appointment_date)), DBNull.Value))
        cmd.Parameters.AddWithValue("@appointment_contact", CStr(If(appointment_contact, "")))
        cmd.Parameters.AddWithValue("@user_id", ModelStock._StockUserId())
        Return cmd
    End Function

    ''' <summary>New purchase order (status 1 Nueva) of the logged-in user; returns its id.</summary>
    Public Function _addPurchaseOderHeader(ByVal company_id As Object, ByVal total_tax_inc As Decimal, ByVal total_tax_exc As Decimal, ByVal supplier_id As Object,
                                           ByVal reference As String, ByVal comments As String, ByVal purchase_type_id As Object, ByVal payment_form As String,
                                           ByVal appointment_date As String, ByVal appointment_contact As String) As Integer
        ' The batch inserts the row, then reads the id MySQL gave it on the same connection. CInt
        ' turns that scalar into the order id returned to the caller.
        Dim cmd = _HeaderCommand("INSERT INTO purchase_order_header (company_id, total_tax_inc, total_tax_exc, supplier_id, reference, comments, purchase_type_id, payment_form, " &
                                 "appointment_date, appointment_contact, purchase_order_status_id, user_id, date_add) VALUES (@company_id, @total_tax_inc, @total_tax_exc, @supplier_id, " &
                                 "@reference, @comments, @purchase_type_id, @payment_form, @appointment_date, @appointment_contact, 1, @user_id, NOW()); SELECT LAST_INSERT_ID();",
                                 company_id, total_tax_inc, total_tax_exc, supplier_id, reference, comments, purchase_type_id, payment_form, appointment_date, appointment_contact)
        Return CInt(_execScalar(cmd))
    End Function

    ''' <summary>
    ''' Rewrites every editable header field of one order from the edit screen. Status, user_id,
    ''' date_add and completed_date are not in the SET list, so they keep their stored values.
    ''' </summary>
    Public Sub _updPurchaseOrderHeader(ByVal company_id As Object, ByVal total_tax_inc As Decimal, ByVal total_tax_exc As Decimal, ByVal supplier_id As Object,
                                       ByVal reference As String, ByVal comments As String, ByVal purchase_type_id As Object, ByVal purchase_order_id As Integer,
                                       ByVal payment_form As String, ByVal appointment_date As String, ByVal appointment_contact As String)
        Dim cmd = _HeaderCommand("UPDATE purchase_order_header SET company_id = @company_id, total_tax_inc = @total_tax_inc, total_tax_exc = @total_tax_exc, supplier_id = @supplier_id, " &
                                 "reference = @reference, comments = @comments, purchase_type_id = @purchase_type_id, payment_form = @payment_form, appointment_date = @appointment_date, " &
                                 "appointment_contact = @appointment_contact WHERE purchase_order_id = @purchase_order_id",
                                 company_id, total_tax_inc, total_tax_exc, supplier_id, reference, comments, purchase_type_id, payment_form, appointment_date, appointment_contact)
        ' Added after _HeaderCommand because only the UPDATE has a WHERE on the order id.
        cmd.Parameters.AddWithValue("@purchase_order_id", purchase_order_id)
        _InsertUpdateData(cmd)
    End Sub

    ''' <summary>New line of the order; purchase_order_detail_id is 0 (a new line) in every call.</summary>
    Public Sub _addPurchaseOrderRow(ByVal quantity As Integer, ByVal unit_cost_tax_inc As Object, ByVal unit_cost_tax_exc As Object, ByVal purchase_type As Object,
                                    ByVal purchase_order_id As Integer, ByVal product_id As Object, ByVal purchase_order_detail_id As Integer, ByVal linio_order_number As String,
                                    ByVal combination As String, ByVal discount As Object, ByVal purchase_order_status_id As Integer)
        ' Stores the caller's user and the server time NOW() as the line's author and creation
        ' date.
        Dim cmd As New MySqlCommand("INSERT INTO purchase_order_detail (purchase_order_id, product_id, quantity, unit_cost_tax_inc, unit_cost_tax_exc, discount, purchase_type, " &
                                    "linio_order_number, combination, purchase_order_status_id, user_id, date_add) VALUES (@purchase_order_id, @product_id, @quantity, @unit_cost_tax_inc, " &
                                    "@unit_cost_tax_exc, @discount, @purchase_type, @linio_order_number, @combination, @status, @user_id, NOW())")
        cmd.Parameters.AddWithValue("@purchase_order_id", purchase_order_id)
        cmd.Parameters.AddWithValue("@product_id", CInt(product_id))
        cmd.Parameters.AddWithValue("@quantity", quantity)
        cmd.Parameters.AddWithValue("@unit_cost_tax_inc", CDec(unit_cost_tax_inc))
        cmd.Parameters.AddWithValue("@unit_cost_tax_exc", CDec(unit_cost_tax_exc))
        ' A discount that IsNumeric rejects, such as Nothing, "" or "abc", is stored as 0.
        cmd.Parameters.AddWithValue("@discount", CDec(If(IsNumeric(discount), discount, 0)))
        cmd.Parameters.AddWithValue("@purchase_type", CInt(purchase_type))
        cmd.Parameters.AddWithValue("@linio_order_number", CStr(If(linio_order_number, "")))
        cmd.Parameters.AddWithValue("@combination", CStr(If(combination, "")))
        ' The line status comes from the caller rather than a fixed 1, so a line added to an order
        ' that is already in another status can take that status.
        cmd.Parameters.AddWithValue("@status", purchase_order_status_id)
        cmd.Parameters.AddWithValue("@user_id", ModelStock._StockUserId())
        _InsertUpdateData(cmd)
    End Sub

    ''' <summary>
    ''' Edits one existing line. combination and the line status are not in the SET list, so they
    ''' keep their stored values.
    ''' </summary>
    Public Sub _updPurchaseOrderRow(ByVal quantity As Integer, ByVal unit_cost_tax_inc As Object, ByVal unit_cost_tax_exc As Object, ByVal purchase_type As Object,
                                    ByVal purchase_order_id As Integer, ByVal product_id As Object, ByVal purchase_order_detail_id As Object, ByVal discount As Object,
                                    ByVal linio_order_number As String)
        ' The WHERE needs both ids, so a detail id that belongs to another order matches no row
        ' and changes nothing.
        Dim cmd As New MySqlCommand("UPDATE purchase_order_detail SET product_id = @product_id, quantity = @quantity, unit_cost_tax_inc = @unit_cost_tax_inc, " &
                                    "unit_cost_tax_exc = @unit_cost_tax_exc, discount = @discount, purchase_type = @purchase_type, linio_order_number = @linio_order_number " &
                                    "WHERE purchase_order_detail_id = @purchase_order_detail_id AND purchase_order_id = @purchase_order_id")
        cmd.Parameters.AddWithValue("@product_id", CInt(product_id))
        cmd.Parameters.AddWithValue("@quantity", quantity)
        cmd.Parameters.AddWithValue("@unit_cost_tax_inc", CDec(unit_cost_tax_inc))
        cmd.Parameters.AddWithValue("@unit_cost_tax_exc", CDec(unit_cost_tax_exc))
        cmd.Parameters.AddWithValue("@discount", CDec(If(IsNumeric(discount), discount, 0)))
        cmd.Parameters.AddWithValue("@purchase_type", CInt(purchase_type))
        cmd.Parameters.AddWithValue("@linio_order_number", CStr(If(linio_order_number, "")))
        cmd.Parameters.AddWithValue("@purchase_order_detail_id", CInt(purchase_order_detail_id))
        cmd.Parameters.AddWithValue("@purchase_order_id", purchase_order_id)
        _InsertUpdateData(cmd)
    End Sub

    ''' <summary>Order status; a received order (2, or 3 incomplete) gets its completion date.</summary>
    Public Sub _updPurchaseOrderHeaderStatus(ByVal purchase_order_id As Object, ByVal purchase_order_status_id As Integer)
        ' For any other status, completed_date keeps its stored value rather than being cleared.
        ' An order set to 2 and later back to 1 still shows the earlier completion date.
        Dim cmd As New MySqlCommand("UPDATE purchase_order_header SET purchase_order_status_id = @status, completed_date = IF(@status IN (2, 3), NOW(), completed_date) " &
                                    "WHERE purchase_order_id = @purchase_order_id")
        cmd.Parameters.AddWithValue("@status", purchase_order_status_id)
        cmd.Parameters.AddWithValue("@purchase_order_id", CInt(purchase_order_id))
        _InsertUpdateData(cmd)
    End Sub

    ''' <summary>The same status on every line of the order.</summary>
    Public Sub _updPurchaseOrderRowStatus(ByVal purchase_order_id As Object, ByVal purchase_order_status_id As Integer)
        ' Overwrites the status each line got at reception. A line left at 3 (incomplete) takes
        ' the new status too, while quantity_rec and the invoice fields stay untouched.
        Dim cmd As New MySqlCommand("UPDATE purchase_order_detail SET purchase_order_status_id = @status WHERE purchase_order_id = @purchase_order_id")
        cmd.Parameters.AddWithValue("@status", purchase_order_status_id)
        cmd.Parameters.AddWithValue("@purchase_order_id", CInt(purchase_order_id))
        _InsertUpdateData(cmd)
    End Sub

    ''' <summary>
    ''' Reception of one line: status (2 complete, 3 incomplete), received quantity, invoice unit cost
    ''' and reception date; the invoice number is kept when none is given.
    ''' </summary>
    Public Sub _updReceptionPurchaseOrderRowStatus(ByVal purchase_order_id As Object, ByVal purchase_order_detail_id As Object, ByVal purchase_order_status_id As Integer,
                                                   ByVal quantity_rec As Integer, ByVal invoice_nbr As String, ByVal invoice_amount As Object)
        ' reception_date is reset to NOW() on every call, so receiving a line twice keeps only the
        ' later date.
        Dim cmd As New MySqlCommand("UPDATE purchase_order_detail SET purchase_order_status_id = @status, quantity_rec = @quantity_rec, invoice_amount = @invoice_amount, " &
                                    "invoice_nbr = IF(@invoice_nbr = '', invoice_nbr, @invoice_nbr), reception_date = NOW() " &
                                    "WHERE purchase_order_detail_id = @purchase_order_detail_id AND purchase_order_id = @purchase_order_id")
        cmd.Parameters.AddWithValue("@status", purchase_order_status_id)
        cmd.Parameters.AddWithValue("@quantity_rec", quantity_rec)
        ' Unlike the invoice number, a non-numeric invoice amount is not kept. It overwrites the
        ' stored amount with 0.
        cmd.Parameters.AddWithValue("@invoice_amount", If(IsNumeric(invoice_amount), CDec(invoice_amount), 0D))
        cmd.Parameters.AddWithValue("@invoice_nbr", If(invoice_nbr, ""))
        cmd.Parameters.AddWithValue("@purchase_order_detail_id", CInt(purchase_order_detail_id))
        cmd.Parameters.AddWithValue("@purchase_order_id", CInt(purchase_order_id))
        _InsertUpdateData(cmd)
    End Sub

    ''' <summary>Who cancelled the order, the cancel type picked and the reason.</summary>
    Public Sub _cancelPurchaseOrderHeaderStatus(ByVal purchase_order_id As Object, ByVal cancel_type_id As Integer, ByVal canceled_by As Object, ByVal cancel_reason As String)
        ' Only the cancel fields are written. The status column is left to
        ' _updPurchaseOrderHeaderStatus.
        Dim cmd As New MySqlCommand("UPDATE purchase_order_header SET cancel_type = @cancel_type, canceled_by = @canceled_by, cancel_reason = @cancel_reason WHERE purchase_order_id = @purchase_order_id")
        cmd.Parameters.AddWithValue("@cancel_type", cancel_type_id)
        ' A canceled_by that is not numeric, such as Nothing or "", is stored as NULL instead of
        ' raising a conversion error.
        cmd.Parameters.AddWithValue("@canceled_by", If(IsNumeric(canceled_by), CObj(CInt(canceled_by)), DBNull.Value))
        cmd.Parameters.AddWithValue("@cancel_reason", If(cancel_reason, ""))
        cmd.Parameters.AddWithValue("@purchase_order_id", CInt(purchase_order_id))
        _InsertUpdateData(cmd)
    End Sub

    ''' <summary>
    ''' Sets the operator of the order, replacing any operator set before.
    ''' </summary>
    Public Sub _updPurchaseOrderOperator(ByVal purchase_order_id As Object, ByVal operator_id As Integer)
        Dim cmd As New MySqlCommand("UPDATE purchase_order_header SET operator_id = @operator_id WHERE purchase_order_id = @purchase_order_id")
        cmd.Parameters.AddWithValue("@operator_id", operator_id)
        cmd.Parameters.AddWithValue("@purchase_order_id", CInt(purchase_order_id))
        _InsertUpdateData(cmd)
    End Sub

    ''' <summary>
    ''' Marks the sale line as bought by the purchase order (sale_order_detail.flag); with release
    ''' True every sale line of that order is freed again (the cancelled order no longer buys them).
    ''' </summary>
    Public Sub _updSaleRowtoPurchase(ByVal purchase_order_id As Integer, ByVal sale_order_detail_id As Integer, ByVal release As Boolean)
        ' With release True the WHERE matches on flag, so sale_order_detail_id plays no part and
        ' every sale line holding this order id is cleared. With release False one line gets the
        ' order id, replacing any other order's id already in its flag.
        Dim cmd As New MySqlCommand(If(release, "UPDATE sale_order_detail SET flag = NULL WHERE flag = @purchase_order_id",
                                       "UPDATE sale_order_detail SET flag = @purchase_order_id WHERE sale_order_detail_id = @sale_order_detail_id"))
        ' Both parameters are always added, though each SQL text uses only one of them.
        cmd.Parameters.AddWithValue("@purchase_order_id", purchase_order_id)
        cmd.Parameters.AddWithValue("@sale_order_detail_id", sale_order_detail_id)
        _InsertUpdateData(cmd)
    End Sub

    ''' <summary>
    ''' Mails the purchase order open in WarehousePurchaseOrderForm (its lines, quantities and costs)
    ''' to the supplier's contact_email, through the SMTP server of the m_configuration rows
    ''' SMTP_HOST, SMTP_PORT and SMTP_FROM.
    ''' </summary>
    Public Sub _sendEmail(Optional ByVal purchase_order_id As Object = Nothing)
        ' Every failure lands in the Catch and is shown as a message box instead of reaching the
        ' caller. This covers an unknown order, a missing email, a missing configuration row or an
        ' SMTP error.
        Try
            ' Without an argument the id is read from the form's text box. Text that is not
            ' numeric makes the CInt below throw, which ends in the error message.
            If purchase_order_id Is Nothing Then purchase_order_id = WarehousePurchaseOrderForm.PurchaseOrderIdTXT.Text
            Dim cmd As New MySqlCommand("SELECT h.purchase_order_id, h.reference, h.appointment_date, s.supplier_name, s.contact_name, s.contact_email " &
                                        "FROM purchase_order_header h JOIN supplier s ON s.supplier_id = h.supplier_id WHERE h.purchase_order_id = @purchase_order_id")
            cmd.Parameters.AddWithValue("@purchase_order_id", CInt(purchase_order_id))
            Dim header As DataTable = _GetDataTable(cmd)
            If header Is Nothing OrElse header.Rows.Count = 0 Then Throw New Exception("No se encontro la orden de compra " & CStr(purchase_order_id))
            Dim h As DataRow = header.Rows(0)
            ' Checked before the body is built, so no query on the lines runs for a supplier
            ' without an address.
            If String.IsNullOrWhiteSpace(h("contact_email").ToString) Then Throw New Exception("El proveedor " & h("supplier_name").ToString & " no tiene correo de contacto.")

            ' The LEFT JOIN keeps a line whose product row is missing, printed with an empty SKU
            ' and name. ORDER BY the detail id lists lines in the order they were inserted.
            cmd = New MySqlCommand("SELECT d.quantity, p.seller_sku, p.product_name, d.unit_cost_tax_inc, d.discount FROM purchase_order_detail d " &
                                   "LEFT JOIN product p ON p.product_id = d.product_id WHERE d.purchase_order_id = @purchase_order_id ORDER BY d.purchase_order_detail_id")
            cmd.Parameters.AddWithValue("@purchase_order_id", CInt(purchase_order_id))
            Dim body As New Text.StringBuilder
            body.AppendLine("Estimado(a) " & h("contact_name").ToString & ",").AppendLine()
            ' The reference in parentheses appears only when the stored reference is not empty.
            body.AppendLine("Le enviamos la orden de compra " & h("purchase_order_id").ToString & If(h("reference").ToString <> "", " (referencia " & h("reference").ToString & ")", "") & ":").AppendLine()
            body.AppendLine("Cantidad | SKU | Producto | Costo unitario con IVA | Descuento %")
            Dim total As Decimal = 0
            For Each r As DataRow In _GetDataTable(cmd).Rows
                ' The unit cost is printed with two decimals. The discount is printed as stored.
                body.AppendLine(r("quantity").ToString & " | " & r("seller_sku").ToString & " | " & r("product_name").ToString & " | " & CDec(r("unit_cost_tax_inc")).ToString("0.00") & " | " & r("discount").ToString)
                ' Each line adds quantity × unit cost with tax × (1 − discount/100), and a NULL
                ' discount counts as 0. For example, 3 units at 100.00 with a discount of 10 add 3
                ' × 100 × 0.9 = 270.00.
                total += r("quantity") * r("unit_cost_tax_inc") * (1 - CDec(If(IsDBNull(r("discount")), 0, r("discount"))) / 100)
            Next
            body.AppendLine().AppendLine("Total con IVA: " & total.ToString("0.00"))
            ' The delivery appointment line is written only when the order has one.
            If Not IsDBNull(h("appointment_date")) Then body.AppendLine("Cita de entrega: " & CDate(h("appointment_date")).ToString("yyyy-MM-dd HH:mm"))

            cmd = New MySqlCommand("SELECT name, value FROM m_configuration WHERE name IN ('SMTP_HOST', 'SMTP_PORT', 'SMTP_FROM')")
            ' Maps each configuration name to its value. A missing row makes the lookups below
            ' throw KeyNotFoundException, and a name stored twice makes ToDictionary throw.
            Dim conf = _GetDataTable(cmd).Rows.Cast(Of DataRow).ToDictionary(Function(r) r("name").ToString, Function(r) r("value").ToString)
            Using mail As New System.Net.Mail.MailMessage(conf("SMTP_FROM"), h("contact_email").ToString, "Orden de compra " & h("purchase_order_id").ToString, body.ToString)
                ' UTF-8 keeps the accented Spanish text of the body intact.
                mail.BodyEncoding = Text.Encoding.UTF8
                ' Only host and port are set. Credentials and SSL keep the SmtpClient defaults,
                ' and the port text must convert with CInt.
                Using smtp As New System.Net.Mail.SmtpClient(conf("SMTP_HOST"), CInt(conf("SMTP_PORT")))
                    ' Send runs synchronously, so the caller waits until the server accepts or
                    ' rejects the message. Both Using blocks dispose the message and the client
                    ' afterwards.
                    smtp.Send(mail)
                End Using
            End Using
            ' Reached only after Send returned without an exception.
            MsgBox("Orden de compra enviada a " & h("contact_email").ToString, MsgBoxStyle.Information, "Correo enviado")
        Catch ex As Exception
            MsgBox("No se pudo enviar el correo: " & ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
End Module
