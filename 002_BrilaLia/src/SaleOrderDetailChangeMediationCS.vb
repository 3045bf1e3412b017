' Records a customer-service mediation entry for a sale order from this form's selections, then
' refreshes the mediation info on the sale order detail form and closes itself.
Imports MerchantBLLWPF
Imports MerchantBLLWinForm
Imports MySqlConnector
Public Class SaleOrderDetailChangeMediationCS

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim cmdCheck As New MySqlCommand
        Dim saleorderid As Integer
        Dim refnum As String
        Dim StatusCS As String
        Dim RealReaso As String
        Dim Area As String

        ' The label text is converted implicitly to Integer; a value of 0 is treated below as no
        ' order selected.
        saleorderid = SaleOrderIdLbl.Text
        refnum = ReferenceOrderNumberLbl.Text
        ' Both selections are checked before their Text is read, so neither is read while empty.
        If StatusCSCB.SelectedItem Is Nothing OrElse AreaCB.SelectedItem Is Nothing Then
            MsgBox("No se selecciono el estatus o el area", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        StatusCS = StatusCSCB.SelectedItem.Text
        RealReaso = RealReasonTxt.Text
        Area = AreaCB.SelectedItem.Text

        ' With id 0 nothing is inserted, the message is shown and the form stays open.
        If saleorderid <> 0 Then

            cmdCheck.CommandText = "INSERT INTO sale_order_mediation_customer_service(sale_order_id,reference_order_number,status_cs,real_reason,area_cs,user_id,date_created) 
            VALUES(@sale_order_id,@reference_order_number,@status_cs, @real_reason, @area_cs, @user_id, NOW());"
            cmdCheck.Parameters.AddWithValue("@sale_order_id", saleorderid)
            cmdCheck.Parameters.AddWithValue("@reference_order_number", refnum)
            cmdCheck.Parameters.AddWithValue("@status_cs", StatusCS)
            cmdCheck.Parameters.AddWithValue("@real_reason", RealReaso)
            cmdCheck.Parameters.AddWithValue("@area_cs", Area)
            ' The user id comes from the label on the main parent window.
            cmdCheck.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
            _InsertUpdateData(cmdCheck)
            ' Runs after the insert so the reloaded info can include the new row.
            SaleOrderDetailForm._loadMediationCustomerServiceInfo(refnum)
            Me.Dispose()
        Else
            MsgBox("No se seleccino un pedido de venta", MsgBoxStyle.Information, "Aviso")
        End If
    End Sub
End Class
