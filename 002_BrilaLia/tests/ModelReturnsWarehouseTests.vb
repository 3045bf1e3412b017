Imports MySqlConnector

''' <summary>Returns, picking lists and accounts-payable payments, through the modules the screens call.</summary>
Public Class ModelReturnsWarehouseTests
    ''' <summary>
    ''' One shared generator gives the random order numbers, so each test call gets a new value.
    ''' </summary>
    Private Shared ReadOnly Rnd As New Random()

    Private Shared Function Scalar(sql As String, ParamArray values() As Object) As Object
        Dim cmd As New MySqlCommand(sql)
        For i = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, values(i))
        Next
        Return ModelMain._execScalar(cmd)
    End Function

    <Fact>
    Public Sub ReturnIsRegisteredThenUpdatedFromTheEditScreen()
        ' Twelve hex characters of a new Guid give a tracking number no earlier run used, so the
        ' first count must be False.
        Dim tracking As String = "TRK-RET-" & Guid.NewGuid().ToString("N").Substring(0, 12)
        Assert.False(ModelReturns._CountTrackingNumber(tracking))

        ' The id returned by _addReturn is the key for every later lookup, so it must be positive.
        Dim id As Integer = ModelReturns._addReturn(101, "SKU-RET", "REF-" & tracking, 2, tracking, 1, 1, 3, 7, 2, "alta", "55")

        Assert.True(id > 0)
        Assert.True(ModelReturns._CountTrackingNumber(tracking))
        Assert.Equal(1, CInt(Scalar("SELECT current_status FROM mu_v_returninfo WHERE id_return = @p0", id)))

        ' The edit passes status 6, reason 4, state 5 and quantity 3, which the next assertion
        ' reads back joined by '|'.
        ModelReturns._updReturn(id, 101, "SKU-RET", "REF-" & tracking, 2, tracking, 1, 6, 4, 5, 3, "revisada", 0)

        Assert.Equal("6|4|5|3|revisada", CStr(Scalar("SELECT CONCAT_WS('|', current_status, reason_id, merchandise_state_id, quantity, comments) FROM mu_v_returninfo WHERE id_return = @p0", id)))
    End Sub

    <Fact>
    Public Sub AnOrderGoesIntoOnePickingListOnly()
        ' A random order from 800000000 to 899999999 has no picking list yet. Once added, the same
        ' order is refused while its batch can be printed.
        Dim order As Integer = Rnd.Next(800000000, 900000000)
        Dim batch As String = "PL" & order

        Assert.True(ModelWarehouse._CanAddPickingList(order))
        ModelWarehouse._addPickingList(order, batch, 1, "Fedex")

        Assert.False(ModelWarehouse._CanAddPickingList(order))
        Assert.True(ModelWarehouse._CanPrintPickingList(batch))
    End Sub

    <Fact>
    Public Sub PayableIsPaidOnlyWhenPaymentsCoverItsAmount()
        Dim invoice As String = "FAC-" & Guid.NewGuid().ToString("N").Substring(0, 10)
        ModelAccountsPayable._addAccountPayable(invoice, "2026-01-02", "", "", 240D, 0, "PN", 3, 0)
        Dim apId As Integer = CInt(Scalar("SELECT ap_id FROM accounts_payable WHERE invoice_nbr = @p0", invoice))

        ' The first payment of 100 leaves 140 of the 240 unpaid, and _updAP_PaymentStatus gives
        ' status 1.
        ModelAccountsPayable._addAP_Payment(apId, 100D, invoice, "BANCO", 1, "R1", "parcial")
        ModelAccountsPayable._updAP_PaymentStatus(apId)
        Assert.Equal(1, CInt(Scalar("SELECT current_status_id FROM mu_v_accounts_payable WHERE ap_id = @p0", apId)))

        ' The second payment of 140 brings the total to exactly 240, and the recomputed status
        ' becomes 3.
        ModelAccountsPayable._addAP_Payment(apId, 140D, invoice, "BANCO", 1, "R2", "resto")
        ModelAccountsPayable._updAP_PaymentStatus(apId)
        Assert.Equal(3, CInt(Scalar("SELECT current_status_id FROM mu_v_accounts_payable WHERE ap_id = @p0", apId)))
    End Sub
End Class
