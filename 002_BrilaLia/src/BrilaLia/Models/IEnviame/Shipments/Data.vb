Imports Newtonsoft.Json

Namespace BrilaLia.Models.IEnviame.Shipments

    ''' <summary>The created delivery in Envíame's reply (ResponseNewShipment.data).</summary>
    Public Class Data
        ''' <summary>
        ''' Each JsonProperty names the key in the reply that Newtonsoft.Json maps to the property;
        ''' a key absent from the reply leaves its property Nothing.
        ''' </summary>
        <JsonProperty("identifier")>
        Public Property identifier As String
        <JsonProperty("imported_id")>
        Public Property imported_id As String
        <JsonProperty("tracking_number")>
        Public Property tracking_number As String
        ''' <summary>
        ''' CreateLabelAsync treats the delivery as created only when status.code is "CREATED", and
        ''' otherwise reports status.info.
        ''' </summary>
        <JsonProperty("status")>
        Public Property status As DeliveryStatus
        <JsonProperty("label")>
        Public Property label As Label
        <JsonProperty("customer")>
        Public Property customer As Customer
    End Class

    Public Class DeliveryStatus
        <JsonProperty("code")>
        Public Property code As String
        <JsonProperty("info")>
        Public Property info As String
    End Class

    Public Class Label
        ''' <summary>
        ''' CreateLabelAsync downloads the label bytes from the address held in PDF.
        ''' </summary>
        <JsonProperty("PDF")>
        Public Property PDF As String
        <JsonProperty("ZPL")>
        Public Property ZPL As String
    End Class

End Namespace
