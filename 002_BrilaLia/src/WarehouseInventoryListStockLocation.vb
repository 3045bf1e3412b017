Imports MySqlConnector

''' <summary>Stock of one product (product_id, set by the caller) per warehouse location.</summary>
Public Class WarehouseInventoryListStockLocation
    ''' <summary>
    ''' Holds the id as text. Load converts it with Val, so non-numeric text queries product 0. If
    ''' the name lookup returns Nothing, the label shows this raw text.
    ''' </summary>
    Public product_id As String

    Private Sub WarehouseInventoryListStockLocation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cmd As New MySqlCommand("SELECT warehouse_name AS Almacen, location_name AS Ubicacion, location_type_name AS Tipo, quantity AS Cantidad, date_updated AS Actualizado " &
                                    "FROM mu_v_product_to_location WHERE product_id = @product_id AND quantity <> 0 ORDER BY warehouse_name, location_name")
        cmd.Parameters.AddWithValue("@product_id", Val(product_id))
        Dim dt As DataTable = _GetDataTable(cmd)
        DataGridView1.DataSource = dt
        Dim info As New MySqlCommand("SELECT CONCAT(seller_sku, ' - ', product_name) FROM product WHERE product_id = @product_id")
        info.Parameters.AddWithValue("@product_id", Val(product_id))
        ProductLBL.Text = CStr(If(_execScalar(info), product_id))
        ' Rows with quantity 0 are excluded by the query, so negative quantities still count. For
        ' example, 5 and -2 give "Total: 3", and an empty grid gives "Total: 0".
        TotalLBL.Text = "Total: " & dt.AsEnumerable().Sum(Function(r) CInt(r("Cantidad")))
    End Sub

    Private Sub WarehouseInventoryListStockLocation_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Disposing on close means a later use needs a new instance, with product_id set again
        ' before Load runs.
        Dispose()
    End Sub

End Class
