Imports System.Security

''' <summary>Estafeta SOAP services: label creation and tracking. Both answer "0" when the service fails.</summary>
Public Module ModelEstafeta

    ''' <summary>
    ''' Wraps the body in a SOAP 1.1 envelope and posts it as text/xml to the URL stored under the
    ''' given m_configuration name, which _carrierSetting reads. Any reply that is not HTTP 200
    ''' yields "0", and so does a request that never got a status. Both public functions pass that
    ''' "0" back to their callers.
    ''' </summary>
    Private Function Soap(setting As String, body As String) As String
        Dim xml As String = "<soapenv:Envelope xmlns:soapenv=""http://schemas.xmlsoap.org/soap/envelope/""><soapenv:Body>" & body & "</soapenv:Body></soapenv:Envelope>"
        Dim r = _ApiHandler(_carrierSetting(setting), RestSharp.Method.POST, New Dictionary(Of String, String) From {{"Content-Type", "text/xml"}}, Nothing, xml)
        Return If(r.StatusCode = Net.HttpStatusCode.OK, r.Content, "0")
    End Function

    ''' <summary>XML with statusSPA for the guide, or "0".</summary>
    Public Function _getEstafetaTracking(_sale_order_id As Integer, tracking_number As String) As String
        ' The waybill number is XML-escaped so that characters such as & or < cannot break the
        ' envelope.
        Dim result As String = Soap("ENDPOINT_ESTAFETA_TRACKING", "<ExecuteQuery><waybill>" & SecurityElement.Escape(tracking_number) & "</waybill></ExecuteQuery>")
        ' Every tracking call is logged to pcg_request, with "0" as the response when it failed.
        ' purchase_order_id is always "0" for these calls.
        _addRequestTrack(tracking_number, result, "0", CStr(_sale_order_id), "Merch Estafeta")
        Return result
    End Function

    ''' <summary>XML with labelPDF (base64) and the guide in multiRef id2/resultDescription, or "0".</summary>
    Public Function _createEstafetaLabel(sale_order_id As Object, info_to As DataSet, info_from As DataSet, info_product As DataSet, products_quantity As Integer) As String
        ' Only the first row of each DataSet's first table is read. An empty table throws here,
        ' before any request is sent or logged.
        Dim t As DataRow = info_to.Tables(0).Rows(0), f As DataRow = info_from.Tables(0).Rows(0), p As DataRow = info_product.Tables(0).Rows(0)
        ' x turns DBNull into "", then trims and XML-escapes every value placed in the request,
        ' including sale_order_id.
        Dim x = Function(v As Object) SecurityElement.Escape(If(IsDBNull(v), "", CStr(v)).Trim)
        ' numberOfLabels is the products_quantity argument. The request has no length, width or
        ' height, only the product's weight.
        Dim request As String = "<createLabel><reference>" & x(sale_order_id) & "</reference><numberOfLabels>" & products_quantity & "</numberOfLabels>" &
            "<content>" & x(p("product_name")) & "</content><weight>" & x(p("weight")) & "</weight>" &
            "<originInfo><contactName>" & x(f("contact_name")) & "</contactName><address1>" & x(f("address_1")) & "</address1><city>" & x(f("city")) & "</city><zipCode>" & x(f("zipcode")) & "</zipCode><phoneNumber>" & x(f("contact_phone")) & "</phoneNumber></originInfo>" &
            "<destinationInfo><contactName>" & x(t("shipping_recipient")) & "</contactName><address1>" & x(t("shipping_address1")) & "</address1><address2>" & x(t("shipping_address2")) & "</address2>" &
            "<neighborhood>" & x(t("shipping_neighborhood")) & "</neighborhood><city>" & x(t("shipping_city")) & "</city><state>" & x(t("shipping_state")) & "</state><zipCode>" & x(t("shipping_zipcode")) & "</zipCode><phoneNumber>" & x(t("shipping_phone")) & "</phoneNumber></destinationInfo></createLabel>"
        Dim result As String = Soap("ENDPOINT_ESTAFETA_LABEL", request)
        ' A successful answer carries the label PDF as base64, so only its first 500 characters
        ' are logged. The request is logged whole, with any <password> element masked by
        ' _addRequestTrack.
        _addRequestTrack(request, If(result = "0", result, Left(result, 500)), "0", CStr(sale_order_id), "Merch Estafeta")
        Return result
    End Function

End Module
