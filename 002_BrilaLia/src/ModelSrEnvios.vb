Imports Newtonsoft.Json

''' <summary>Sr. Envíos (multi-carrier broker): quotes and shipment status.</summary>
Public Module ModelSrEnvios

    ''' <summary>JSON array of offers {provider, service_level_name, days, total_pricing} for {zip_from, zip_to, parcel}.</summary>
    Public Function _getSrEnviosQuote(wTMP1 As String) As String
        Dim r = _ApiHandler(_carrierSetting("ENDPOINT_SRENVIOS_QUOTE"), RestSharp.Method.POST, Nothing, Nothing, wTMP1)
        If r.ResponseStatus <> RestSharp.ResponseStatus.Completed Then Throw New Exception("Sr. Envíos no responde: " & r.ErrorMessage)
        Return r.Content
    End Function

    ''' <summary>Reply {error:"0", data:[{status}]} or {error:"1"} for a carrier's tracking number.</summary>
    Public Function _getSrEnviosShippingEstatus(passag As String, tracking_number As String) As String
        Dim body As String = JsonConvert.SerializeObject(New With {.carrier = passag, .tracking_number = tracking_number})
        Dim r = _ApiHandler(_carrierSetting("ENDPOINT_SRENVIOS_TRACKING"), RestSharp.Method.POST, Nothing, Nothing, body)
        If r.ResponseStatus = RestSharp.ResponseStatus.Completed AndAlso r.Content.TrimStart.StartsWith("{") Then Return r.Content
        Return JsonConvert.SerializeObject(New With {.error = "1", .message = If(r.ErrorMessage, r.Content)})
    End Function

End Module
