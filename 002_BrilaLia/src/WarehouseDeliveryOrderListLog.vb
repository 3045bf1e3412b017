''' <summary>
''' Result of a mass action: the caller adds one row per order {reference, OK|ERROR, message} to
''' DataGridView1 of the default instance and shows it.
''' </summary>
Public Class WarehouseDeliveryOrderListLog

    ''' <summary>Counts the rows and those with status OK and ERROR, marking the errors in red.</summary>
    Public Sub _contadores()
        Dim ok As Integer = 0, errors As Integer = 0
        For Each r As DataGridViewRow In DataGridView1.Rows
            Select Case CStr(r.Cells(1).Value)
                Case "OK" : ok += 1
                Case "ERROR" : errors += 1 : r.DefaultCellStyle.ForeColor = Color.Red
            End Select
        Next
        TotalLBL.Text = "Total: " & DataGridView1.Rows.Count
        OkLBL.Text = "Correctos: " & ok
        ErrorLBL.Text = "Errores: " & errors
    End Sub

    Private Sub WarehouseDeliveryOrderListLog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        _contadores()
    End Sub

End Class
