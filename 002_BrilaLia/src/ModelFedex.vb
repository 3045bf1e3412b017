Imports MySqlConnector
Imports Newtonsoft.Json

''' <summary>FedEx services: rates, shipment status and the postal-code lookup of the address forms.</summary>
Public Module ModelFedex

    Friend Function _carrierSetting(name As String) As String
        Dim cmd As New MySqlCommand("SELECT value FROM m_configuration WHERE name = @name")
        cmd.Parameters.AddWithValue("@name", name)
        Return CStr(If(_execScalar(cmd), ""))
    End Function

    ''' <summary>Reply {error:"0", amount} or {error:"1", msg.Notifications.Message} for a rate request (JSON).</summary>
    Public Function _getFedexRate(WTMP As String) As String
        Dim r = _ApiHandler(_carrierSetting("ENDPOINT_FEDEX_RATE"), RestSharp.Method.POST, Nothing, Nothing, WTMP)
        If r.ResponseStatus = RestSharp.ResponseStatus.Completed AndAlso r.Content.TrimStart.StartsWith("{") Then Return r.Content
        Return JsonConvert.SerializeObject(New With {.error = "1", .msg = New With {.Notifications = New With {.Message = If(r.ErrorMessage, r.Content)}}})
    End Function

    ''' <summary>Reply {error:"0", msg:status} or {error:"1", msg:reason} for a tracking number.</summary>
    Public Function _getFedexShippingStatus(tracking_number As String) As String
        Dim r = _ApiHandler(_carrierSetting("ENDPOINT_FEDEX_TRACKING") & Uri.EscapeDataString(tracking_number), RestSharp.Method.GET, Nothing, Nothing, Nothing)
        If r.ResponseStatus = RestSharp.ResponseStatus.Completed AndAlso r.Content.TrimStart.StartsWith("{") Then Return r.Content
        Return JsonConvert.SerializeObject(New With {.error = "1", .msg = If(r.ErrorMessage, r.Content)})
    End Function

    ''' <summary>Municipality and state of a postal code (d_municipality, d_state); Nothing when unknown.</summary>
    Public Function _getPostalCodeinfo(PostalCode As String) As DataRow
        Dim r = _ApiHandler(_carrierSetting("ENDPOINT_FEDEX_POSTALCODE") & Uri.EscapeDataString(Trim(PostalCode)), RestSharp.Method.GET, Nothing, Nothing, Nothing)
        If r.StatusCode <> Net.HttpStatusCode.OK Then Return Nothing
        Dim j = Newtonsoft.Json.Linq.JObject.Parse(r.Content)
        Dim dt As New DataTable
        dt.Columns.Add("d_codigo") : dt.Columns.Add("d_municipality") : dt.Columns.Add("d_state")
        Return dt.Rows.Add(CStr(j("d_codigo")), CStr(j("d_municipality")), CStr(j("d_state")))
    End Function

End Module
