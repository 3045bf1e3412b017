' Lets the user pick a new payment method for a sale order. The list is loaded from
' sale_order_payment_list when the form opens, and the button saves the choice to
' sale_order_header and copies its display name onto SaleOrderDetailForm.
Imports MySqlConnector
Public Class SaleOrderDetailChangePayForm

    Private Sub SaleOrderDetailChangePayForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim CMD As New MySqlCommand
        CMD.CommandText = "SELECT payment_id,payment_name FROM sale_order_payment_list order by payment_name"
        Dim dsData As DataSet = _GetDataSet(CMD, "ds_list")

        With NewPaymentForm
            .DataSource = dsData.Tables(0)
            .DisplayMember = "payment_name"
            .ValueMember = "payment_id"
            ' Preselects the first payment in alphabetical order; an empty payment table would
            ' make index 0 out of range.
            .SelectedIndex = 0
        End With
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim CMD As New MySqlCommand
        ' CInt throws on a blank or non-numeric box, so the zero check below only catches an
        ' explicit 0.
        Dim SaleOrderID As Integer = CInt(SaleOrderIDTxt.Text)
        Dim newstatus As String = CStr(NewPaymentForm.SelectedValue)

        If SaleOrderID <> 0 Then
            CMD.CommandText = "UPDATE sale_order_header SET payment_id = @payment_id WHERE sale_order_id = @sale_order_id"
            CMD.Parameters.AddWithValue("@payment_id", newstatus)
            CMD.Parameters.AddWithValue("@sale_order_id", SaleOrderID)
            _InsertUpdateData(CMD)
            SaleOrderDetailForm.PaymentNameTxt.Text = NewPaymentForm.GetItemText(NewPaymentForm.SelectedItem)
            Me.Dispose()
        Else
            MsgBox("No se seleccino un pedido de venta", MsgBoxStyle.Information, "Aviso")
        End If
    End Sub

End Class
