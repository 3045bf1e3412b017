''' <summary>
''' One line of a shipment manifest as WarehouseEmbarqueDetalle shows it; the grid makes one column
''' per property, named as the property.
''' </summary>
Public Class gridDetalleEmbarque
    Public Property chk As Boolean
    Public Property id As Integer
    Public Property batch As String
    Public Property tracking_number As String
    Public Property carrier_name As String
    Public Property warehouse_name As String
    Public Property user_name As String
    Public Property sale_order_id As String
    Public Property seller_sku As String
    Public Property codebar As String
    Public Property avg_cost As String
    Public Property is_kit As String
    Public Property quantity As Integer
    Public Property date_created As String
    Public Property date_printed As String
    Public Property date_sync As String
    Public Property return_name As String
    Public Property customer_name As String
End Class
