Partial Public Class ShippmentList

    ''' <summary>
    ''' Adds one carrier offer {chk, provider, service, days, price, id_rate} to the grid; the
    ''' checkbox starts unticked.
    ''' </summary>
    Private Sub AddQuoteRow(quote As String())
        DataGridViewSrEnvios.Rows.Add(False, quote(1), quote(2), quote(3), quote(4), quote(5))
        GroupBox2.Text = "Resultados: " & DataGridViewSrEnvios.Rows.Count
    End Sub

End Class
