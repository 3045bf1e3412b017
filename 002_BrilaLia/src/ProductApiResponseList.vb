Public Class ProductApiResponseList
    ''' <summary>
    ''' Result list of a mass MercadoLibre change: CatPublicacionesML clears DataGridView1, adds one row
    ''' per call (product id, item id, action, status returned) and shows this dialog.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
