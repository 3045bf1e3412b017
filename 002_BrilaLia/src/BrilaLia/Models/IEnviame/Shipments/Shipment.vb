' Defines the JSON shape for creating a shipment and for reading the reply. RequestNewShipment is
' built by the caller and serialized: an order, an origin warehouse code, a destination and a
' carrier. The destination nests a CustomerC, then DeliveryAddress, then HomeAddress.
' ResponseNewShipment and Customer describe the incoming side.
Imports Newtonsoft.Json

Namespace BrilaLia.Models.IEnviame.Shipments

    Public Class RequestNewShipment
        <JsonProperty("shipping_order")>
        Public Property shipping_order As ShippingOrder
        <JsonProperty("shipping_origin")>
        Public Property shipping_origin As ShippingOrigin
        <JsonProperty("shipping_destination")>
        Public Property shipping_destination As ShippingDestination
        <JsonProperty("carrier")>
        Public Property carrier As Carrier
    End Class

    ''' <summary>
    ''' With default serializer settings, a string left unset is written as a JSON null, not left
    ''' out.
    ''' </summary>
    Public Class Carrier
        <JsonProperty("carrier_code")>
        Public Property carrier_code As String
        <JsonProperty("carrier_service")>
        Public Property carrier_service As String
        <JsonProperty("tracking_number")>
        Public Property tracking_number As String
    End Class

    ''' <summary>
    ''' Request-side contact with a single name key. It differs from the response-side Customer,
    ''' which uses full_name.
    ''' </summary>
    Public Class CustomerC
        <JsonProperty("name")>
        Public Property name As String
        <JsonProperty("email")>
        Public Property email As String
        <JsonProperty("phone")>
        Public Property phone As String
    End Class

    ''' <summary>
    ''' A wrapper that produces the nested form "delivery_address": {"home_address": {...}}.
    ''' </summary>
    Public Class DeliveryAddress
        <JsonProperty("home_address")>
        Public Property home_address As HomeAddress
    End Class

    Public Class HomeAddress
        <JsonProperty("level1")>
        Public Property level1 As String
        <JsonProperty("place")>
        Public Property place As String
        <JsonProperty("full_address")>
        Public Property full_address As String
        <JsonProperty("information")>
        Public Property information As String
    End Class

    Public Class ShippingDestination
        <JsonProperty("customer")>
        Public Property customer As CustomerC
        <JsonProperty("delivery_address")>
        Public Property delivery_address As DeliveryAddress
    End Class

    ''' <summary>
    ''' n_packages and order_price are not nullable, so they are always written and show 0 when
    ''' unset. weight and volume are strings sent exactly as the caller formats them.
    ''' </summary>
    Public Class ShippingOrder
        <JsonProperty("n_packages")>
        Public Property n_packages As Integer
        <JsonProperty("content_description")>
        Public Property content_description As String
        <JsonProperty("imported_id")>
        Public Property imported_id As String
        <JsonProperty("order_price")>
        Public Property order_price As Double
        <JsonProperty("weight")>
        Public Property weight As String
        <JsonProperty("volume")>
        Public Property volume As String
        <JsonProperty("type")>
        Public Property type As String
    End Class

    Public Class ShippingOrigin
        <JsonProperty("warehouse_code")>
        Public Property warehouse_code As String
    End Class


    ''' <summary>
    ''' Reply to a create request; its payload sits under the data key.
    ''' </summary>
    Public Class ResponseNewShipment
        <JsonProperty("data")>
        Public Property data As Data
    End Class

    Public Class Customer
        <JsonProperty("full_name")>
        Public Property full_name As String
        <JsonProperty("phone")>
        Public Property phone As String
        ''' <summary>
        ''' Declared As Object, so any JSON token, such as a string, null or object, deserializes
        ''' without a type error. Callers must check its runtime type.
        ''' </summary>
        <JsonProperty("email")>
        Public Property email As Object
    End Class


End Namespace
