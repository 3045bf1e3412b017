' Records an advance payment to a supplier. On load, the form shows the next expected id and fills
' the supplier list with active suppliers after a placeholder row with id 0. Saving checks the
' amount and the supplier, inserts a row through _InsertUpdateData, then closes the form and
' confirms.
Imports MySqlConnector
Public Class AccountingAdvanceSupplier

    Private Sub AccountingAdvanceSupplier_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'looking for last record saved in advance_supplier table
        Dim cmd As New MySqlCommand()
        cmd.CommandText = "SELECT advance_supplier_id FROM advance_supplier ORDER BY advance_supplier_id DESC LIMIT 1"
        Dim LastId As Integer = _execScalar(cmd)
        ' The shown id is the highest saved id plus one, so 41 displays 42; it is only displayed,
        ' because the insert does not send it.
        LastId += 1
        InvoiceIdTXT.Text = LastId.ToString
        ' The placeholder row has id 0, which the save handler treats as no supplier chosen; ORDER
        ' BY 2 sorts the list by name.
        cmd.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        Dim ds = _GetDataSet(cmd, "ds_supplier_list")
        With SupplierIdCBX
            .DataSource = ds.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0
        End With
    End Sub

    Private Sub SaveAdvanceBTN_Click(sender As Object, e As EventArgs) Handles SaveAdvanceBTN.Click
        Dim amount As Decimal
        ' Empty text becomes 0 so it reaches the zero-amount check; non-numeric text is rejected
        ' before saving.
        If AmountTXT.Text.Length < 1 Then
            amount = 0
        ElseIf Not Decimal.TryParse(AmountTXT.Text, amount) Then
            MsgBox("El monto no es un numero valido", vbCritical, "Aviso")
            Exit Sub
        End If
        ' An id of 0 means the placeholder row is still selected.
        If SupplierIdCBX.SelectedValue.ToString = "0" Then
            MsgBox("Debes de seleccionar un proveedor", vbCritical, "Aviso")
            Exit Sub
        End If
        ' A typed 0 or 0.00 is rejected here as well as empty text.
        If AmountTXT Is Nothing Or amount = 0 Then
            MsgBox("anticipos en CEROS???", vbCritical, "Aviso")
            Exit Sub
        End If

        Dim cmd As New MySqlCommand()
        cmd.CommandText = "INSERT INTO advance_supplier
                             (supplier_id, amount, date_created, date_payed, user_id)
                             VALUES
                             (@supplier_id, @amount, NOW(), @date_payed, @user_id)"
        cmd.Parameters.AddWithValue("@supplier_id", SupplierIdCBX.SelectedValue.ToString)
        cmd.Parameters.AddWithValue("@amount", amount)
        ' The payment date is sent as yyyy/MM/dd text.
        cmd.Parameters.AddWithValue("@date_payed", DaypayDPR.Value.ToString("yyyy/MM/dd"))
        ' The user id is read from a label on the main MDI form.
        cmd.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)

        _InsertUpdateData(cmd)
        ' The form is disposed before the confirmation appears.
        Me.Dispose()
        MsgBox("Anticipo Creado Correctamente", vbInformation, "Aviso")

    End Sub

    Private Sub CloseBTN_Click(sender As Object, e As EventArgs) Handles CloseBTN.Click
        Me.Dispose()
    End Sub


End Class
