Imports MySqlConnector

''' <summary>
''' Electronic invoices (Tipo.Factura) or credit notes (Tipo.Notas) issued in Siigo for one sale
''' order; the caller sets sale_order_id, customer_id and _Tipo before showing it.
''' </summary>
Public Class BitacoraVentas_ListaFacturas
    Public Enum Tipo
        Factura
        Notas
    End Enum

    Public _Tipo As Tipo = Tipo.Factura
    Public sale_order_id As String
    Public customer_id As String

    Private Sub BitacoraVentas_ListaFacturas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' tbl_Siigo_Request keeps one row per item: Tipo_Documento 1 = factura, 0 = nota crédito.
        Dim cmd As New MySqlCommand("SELECT document_name AS Documento, CONCAT(IFNULL(document_prefix,''), IFNULL(document_number,'')) AS Numero, document_date AS Fecha, " &
                                    "MAX(total) AS Total, Invoce_Cufe AS CUFE, Razon, public_url AS Url FROM tbl_Siigo_Request " &
                                    "WHERE sale_order_id = @so AND Tipo_Documento = @tipo GROUP BY Id, document_name, document_prefix, document_number, document_date, Invoce_Cufe, Razon, public_url ORDER BY MIN(date_created)")
        cmd.Parameters.AddWithValue("@so", Val(sale_order_id))
        cmd.Parameters.AddWithValue("@tipo", If(_Tipo = Tipo.Factura, 1, 0))
        DataGridView1.DataSource = _GetDataTable(cmd)
        Text = If(_Tipo = Tipo.Factura, "Facturas del Pedido", "Notas de Crédito del Pedido")
        SaleOrderLBL.Text = "Pedido: " & sale_order_id
        CustomerLBL.Text = "Cliente: " & customer_id
    End Sub

    Private Sub BitacoraVentas_ListaFacturas_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Dispose()
    End Sub

End Class
