' Collects a new supplier's details, requires five of the fields, and inserts one row into the
' supplier table. The Load handler fills the supplier type combo from the supplier_type table and
' selects its first row, and the save handler depends on that selection. After a successful save,
' the supplier list form's loader is called and this form is disposed. Button2 closes without
' saving.
Imports Telerik.WinControls

Public Class SupplierForm
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim name, fiscalname, contactName, contactphone, contactemail As String
        Dim supplier_type_id As Integer
        Dim cmd As New MySqlConnector.MySqlCommand
        name = SupplierNameTxt.Text
        fiscalname = FiscalNameTxt.Text
        contactemail = ContactEmailTxt.Text
        contactName = ContactNameTxt.Text
        contactphone = ContactPhoneTxt.Text
        ' This is read before validation runs, so it relies on the Load handler having already
        ' selected a row.
        supplier_type_id = CInt(SupplierTypeCB.SelectedValue.ToString)

        ' Checks run in a fixed order (name, fiscal name, email, contact name, contact phone).
        ' Only the first empty field is reported and focused, and nothing is saved. Len returns 0
        ' for Nothing, so the Len test already covers null text.
        If Len(name) <= 0 Or IsNothing(name) Then
            MsgBox("Este campo es requerido", MsgBoxStyle.Critical, "Error")
            SupplierNameTxt.Select()
        ElseIf Len(fiscalname) <= 0 Or IsNothing(fiscalname) Then
            MsgBox("Este campo es requerido", MsgBoxStyle.Critical, "Error")
            FiscalNameTxt.Select()
        ElseIf Len(contactemail) <= 0 Or IsNothing(contactemail) Then
            MsgBox("Este campo es requerido", MsgBoxStyle.Critical, "Error")
            ContactEmailTxt.Select()
        ElseIf Len(contactName) <= 0 Or IsNothing(contactName) Then
            MsgBox("Este campo es requerido", MsgBoxStyle.Critical, "Error")
            ContactNameTxt.Select()
        ElseIf Len(contactphone) <= 0 Or IsNothing(contactphone) Then
            MsgBox("Este campo es requerido", MsgBoxStyle.Critical, "Error")
            ContactPhoneTxt.Select()
        Else
            ' The active flag is fixed at 1 and date_created comes from the database server's
            ' NOW(). The address fields, zip code and main phone are optional and go in exactly as
            ' typed, so they may be empty.
            cmd.CommandText = "INSERT INTO `supplier` (`supplier_type_id`, `name`, `fiscalname`, `supplier_address1`, `supplier_address2`, `supplier_address3`, `supplier_zipcode`, `supplier_phone`, `contact_name`, `contact_phone`, `contact_email`, `active`, `date_created`) VALUES ( @supplier_type_id, @supplier_name, @fiscalname, @supplier_address1, @supplier_address2, @supplier_address3, @supplier_zipcode, @supplier_phone, @contact_name, @contact_phone, @contact_email, 1, NOW());"
            cmd.Parameters.AddWithValue("@supplier_type_id", supplier_type_id)
            cmd.Parameters.AddWithValue("@supplier_name", name)
            cmd.Parameters.AddWithValue("@fiscalname", fiscalname)
            cmd.Parameters.AddWithValue("@supplier_address1", Address1Txt.Text)
            cmd.Parameters.AddWithValue("@supplier_address2", Address2Txt.Text)
            cmd.Parameters.AddWithValue("@supplier_address3", Address3Txt.Text)
            cmd.Parameters.AddWithValue("@supplier_zipcode", ZipCodeTxt.Text)
            cmd.Parameters.AddWithValue("@supplier_phone", PhoneTxt.Text)
            cmd.Parameters.AddWithValue("@contact_name", contactName)
            cmd.Parameters.AddWithValue("@contact_phone", contactphone)
            cmd.Parameters.AddWithValue("@contact_email", contactemail)
            ModelMain._InsertUpdateData(cmd)
            My.Forms.SupplierListfrm.LoadDataGridViewSupplierList("Todos")
            Me.Dispose()
        End If
    End Sub

    Private Sub SupplierForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cmdSupplierType As New MySqlConnector.MySqlCommand
        cmdSupplierType.CommandText = "SELECT supplier_type_id,supplier_type_name FROM supplier_type"
        Dim dsSupplierType As DataSet = ModelMain._GetDataSet(cmdSupplierType, "supplier_type_list")

        With SupplierTypeCB
            .DataSource = dsSupplierType.Tables(0)
            .DisplayMember = "supplier_type_name"
            .ValueMember = "supplier_type_id"
            ' Selecting index 0 gives SupplierTypeCB a SelectedValue before any save is attempted.
            .SelectedIndex = 0
        End With
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Dispose()
    End Sub
End Class
