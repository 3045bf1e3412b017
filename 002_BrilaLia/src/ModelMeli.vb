' Pushes listing status, price and stock changes and order feedback to the Mercado Libre REST API,
' delegates order-tracking updates to a passed-in mdlMercadoLibre object, refreshes stored OAuth
' tokens, and sends buyer messages built from database templates. The item and feedback calls read
' the current access token from m_configuration and append it as an access_token query parameter
' to the base URL that _MeliApi caches. They then write a hand-built JSON body and read back the
' response text. Errors are caught and their message is returned instead of the API response, so
' callers receive a string either way. Successful item changes are logged through
' _ProductChangeLog with the user ID shown on MDIParent1.
Imports System.Net
Imports System.IO
Imports MySqlConnector
Imports Newtonsoft.Json
Imports System.Text
Imports RestSharp

''' <summary>
''' Module members are shared and are called by name from anywhere in the project, so the cached API
''' URL below is a single value for the whole process.
''' </summary>
Module ModelMeli

    ' ######################### CHANGE ITEM STATUS IN MELI #################################
    Function _Meli_ItemStatusChange(ByVal itemID As String, ByVal NewStatus As String, ByVal NewStock As Integer, ByVal product_id As Integer, ByVal variation_id As String) As String

        ' ACCESS TOKEN
        Dim _SQL As New MySqlCommand
        Dim _access_token As String
        Dim json_back_received As String
        ' The token row is named MCO_ACCESS_TOKEN_COML; _Meli_getAccessData writes rows named
        ' MCO_ACCESS_TOKEN_ plus its account string, so this row is refreshed only when that
        ' string is "COML".
        _SQL.CommandText = "SELECT value FROM m_configuration WHERE name = 'MCO_ACCESS_TOKEN_COML';"
        _access_token = _execScalar(_SQL)
        Dim httpReq As HttpWebRequest
        Dim httpResp As HttpWebResponse
        Dim httpURL As String
        Dim data As String = ""
        ' The item ID goes into the path and the token into the query string; the same URL serves
        ' all three body shapes chosen below.
        httpURL = _MeliApi() & "items/" & itemID & "?access_token=" & _access_token
        httpReq = CType(WebRequest.Create(httpURL), HttpWebRequest)
        ' The body depends on status: "active" with a variation other than "0" sends the variation
        ' id and stock but no status; "active" without variation sends stock and status; any other
        ' status sends only the status and ignores NewStock. Example: "active", variation "0",
        ' stock 5 gives {"available_quantity":"5", "status":"active"}, with the number sent as a
        ' quoted string.
        If NewStatus = "active" Then
            If variation_id <> "0" Then
                ' si es activo y trae variaciones
                data = "{""id"":""" & variation_id & """,""available_quantity"":""" & NewStock & """ }"
            Else
                ' si es activo pero no trae variaciones
                data = "{""available_quantity"":""" & NewStock & """, ""status"":""" & NewStatus & """}"
            End If
        Else
            ' Si el item esta en paused
            data = "{""status"":""" & NewStatus & """}"
        End If

        Try
            httpReq.Method = "PUT"
            httpReq.ContentType = "application/json"
            httpReq.ContentLength = Len(data)
            Dim bytes As Byte() = Encoding.UTF8.GetBytes(data)
            Dim newStream As Stream = httpReq.GetRequestStream()
            newStream.Write(bytes, 0, Encoding.UTF8.GetByteCount(data))
            newStream.Close()
            ' HttpWebRequest.GetResponse throws a WebException for error HTTP statuses, so a
            ' rejected update jumps to the Catch and the change log below is not written.
            httpResp = CType(httpReq.GetResponse(), HttpWebResponse)
            Dim reponseData As New StreamReader(httpResp.GetResponseStream())
            json_back_received = reponseData.ReadToEnd()
            reponseData.Close()
            httpResp.Close()
            ' Log
            Call _ProductChangeLog(product_id, data, json_back_received, 1, MDIParent1.UserID_lbl.Text)
        Catch ex As Exception
            ' On failure the exception message replaces the response, so callers cannot tell an
            ' API error text from a JSON reply by type alone.
            json_back_received = ex.Message
        End Try
        Return json_back_received
    End Function
    ' ####################################

    ' ######################### CHANGE ITEM PRICE IN MELI #################################
    Function _Meli_ItemPriceChange(ByVal itemID As String, ByVal NewPrice As String, product_id As Integer) As String

        ' ACCESS TOKEN
        Dim _SQL As New MySqlCommand
        Dim _access_token As String
        Dim json_back_received As String
        _SQL.CommandText = "SELECT value FROM m_configuration WHERE name = 'MCO_ACCESS_TOKEN_COML';"
        _access_token = _execScalar(_SQL)
        Dim httpReq As HttpWebRequest
        Dim httpResp As HttpWebResponse
        Dim httpURL As String
        Dim data As String
        httpURL = _MeliApi() & "items/" & itemID & "?access_token=" & _access_token
        httpReq = CType(WebRequest.Create(httpURL), HttpWebRequest)
        ' The price is inserted as received inside quotes, so NewPrice "15000" produces
        ' {"price":"15000"}; no formatting or validation happens here.
        data = "{""price"":""" & NewPrice & """}"
        Try
            httpReq.Method = "PUT"
            httpReq.ContentType = "application/json"
            httpReq.ContentLength = Len(data)
            Dim bytes As Byte() = Encoding.UTF8.GetBytes(data)
            Dim newStream As Stream = httpReq.GetRequestStream()
            newStream.Write(bytes, 0, Encoding.UTF8.GetBytes(data).Count)
            newStream.Close()
            httpResp = CType(httpReq.GetResponse(), HttpWebResponse)
            Dim reponseData As New StreamReader(httpResp.GetResponseStream())
            json_back_received = reponseData.ReadToEnd()
            reponseData.Close()
            httpResp.Close()
            ' Log
            Call _ProductChangeLog(product_id, data, json_back_received, 1, MDIParent1.UserID_lbl.Text)
        Catch ex As Exception
            ' As with the status change, a failed request returns the exception message and skips
            ' the product change log.
            json_back_received = ex.Message
        End Try
        Return json_back_received
    End Function
    ' ####################################

    ' ######################### CHANGE ITEM STOCK IN MELI #################################
    Function _Meli_ItemStockChange(ByVal itemID As String, ByVal NewStock As Integer, product_id As Integer, variation_id As String) As String

        ' ACCESS TOKEN
        Dim _SQL As New MySqlCommand
        Dim _access_token As String
        Dim json_back_received As String
        _SQL.CommandText = "SELECT value FROM m_configuration WHERE name = 'MCO_ACCESS_TOKEN_COML';"
        _access_token = _execScalar(_SQL)
        Dim httpReq As HttpWebRequest
        Dim httpResp As HttpWebResponse
        Dim httpURL As String
        Dim data As String
        ' Variation IDs longer than three characters go to the item's variations endpoint with the
        ' id repeated in the body; shorter values, including "0", update the item itself. Example:
        ' variation_id "0" has length 1, so the item URL and {"available_quantity":"n"} are used.
        If Len(variation_id) > 3 Then
            httpURL = _MeliApi() & "items/" & itemID & "/variations/" & variation_id & "?access_token=" & _access_token
            httpReq = CType(WebRequest.Create(httpURL), HttpWebRequest)
            data = "{""id"":""" & variation_id & """, ""available_quantity"":""" & NewStock & """}"
        Else
            httpURL = _MeliApi() & "items/" & itemID & "?access_token=" & _access_token
            httpReq = CType(WebRequest.Create(httpURL), HttpWebRequest)
            data = "{""available_quantity"":""" & NewStock & """}"
        End If
        Try
            httpReq.Method = "PUT"
            httpReq.ContentType = "application/json"
            httpReq.ContentLength = Len(data)
            Dim bytes As Byte() = Encoding.UTF8.GetBytes(data)
            Dim newStream As Stream = httpReq.GetRequestStream()
            newStream.Write(bytes, 0, Encoding.UTF8.GetBytes(data).Count)
            httpResp = CType(httpReq.GetResponse(), HttpWebResponse)
            Dim reponseData As New StreamReader(httpResp.GetResponseStream())
            json_back_received = reponseData.ReadToEnd()
            httpResp.Close()
            httpResp.Dispose()
            ' Log
            Call _ProductChangeLog(product_id, data, json_back_received, 1, MDIParent1.UserID_lbl.Text)
        Catch ex As Exception
            ' Any failure, including the HTTP error raised by GetResponse, returns the exception
            ' message and no log entry is written.
            json_back_received = ex.Message
        End Try
        Return json_back_received
    End Function
    ' ####################################

    ' ######### UPDATE ORDER TRACKING ####################
    Function _Meli_updOrderTracking(ByVal sale_order_id As Integer, ByVal reference_order_number As String, ByVal shipping_id_number As String, ByVal tracking_number As String, ByVal carrier As String, ByVal ordenmercadolibre As MerchantBLLWPF.Modelos.mdlMercadoLibre) As String
        ' Any exception from the model object becomes the returned string, so callers get text
        ' whether the update succeeded or not.
        Try
            Return ordenmercadolibre.MeliUpdOrderTrackingNew(sale_order_id, reference_order_number, shipping_id_number, tracking_number, carrier)
        Catch ex As Exception
            Return ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Same wrapper as above, routed to the model's MeliUpdOrderTracking_1_5 method.
    ''' </summary>
    Function _Meli_updOrderTracking_1_5(ByVal sale_order_id As Integer, ByVal reference_order_number As String, ByVal shipping_id_number As String, ByVal tracking_number As String, ByVal carrier As String, ByVal ordenmercadolibre As MerchantBLLWPF.Modelos.mdlMercadoLibre) As String
        Try
            Return ordenmercadolibre.MeliUpdOrderTracking_1_5(sale_order_id, reference_order_number, shipping_id_number, tracking_number, carrier)
        Catch ex As Exception
            Return ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Same wrapper, routed to MeliUpdOrderTracking_1_5_New.
    ''' </summary>
    Function _Meli_updOrderTracking_1_5_new(ByVal sale_order_id As Integer, ByVal reference_order_number As String, ByVal shipping_id_number As String, ByVal tracking_number As String, ByVal carrier As String, ByVal ordenmercadolibre As MerchantBLLWPF.Modelos.mdlMercadoLibre) As String
        Try
            Return ordenmercadolibre.MeliUpdOrderTracking_1_5_New(sale_order_id, reference_order_number, shipping_id_number, tracking_number, carrier)
        Catch ex As Exception
            Return ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Clears the stored tracking number of the given sale order through a parameterized UPDATE;
    ''' the function assigns no return value.
    ''' </summary>
    Function _Meli_getForceTrackingNumber(ByVal sale_order_id)

        ' Actualizara la orden
        Dim _SQLcommand As New MySqlCommand
        _SQLcommand.CommandText = "UPDATE sale_order_header SET tracking_number = NULL WHERE sale_order_id = @sale_order_id"
        _SQLcommand.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        Call _InsertUpdateData(_SQLcommand)

    End Function

    ''' <summary>
    ''' Field names match the keys of the OAuth token response so JsonConvert maps them by name;
    ''' only _Meli_getAccessData uses this type.
    ''' </summary>
    Private Class JSON_result
        Public access_token As String
        Public expires_in As String
        Public refresh_token As String
    End Class

#Region "FEEDBACK MELY"

    ''' <summary>
    ''' Posts non-fulfilled feedback for a Mercado Libre order and reports only whether the request
    ''' completed without an exception.
    ''' </summary>
    Function _Meli_feedback(ByVal reference_order_number, ByVal cancel_reason) As Boolean
        Dim _SQL As New MySqlCommand
        Dim _access_token As String
        Dim json_back_received As String
        Dim httpReq As HttpWebRequest
        Dim httpResp As HttpWebResponse
        Dim data As String
        Dim cause As String = ""

        _SQL.CommandText = "SELECT value FROM m_configuration WHERE name = 'MCO_ACCESS_TOKEN_COML';"
        _access_token = _execScalar(_SQL)

        httpReq = WebRequest.Create(_MeliApi() & "orders/" & reference_order_number & "/feedback?access_token=" & _access_token)

        ' Reasons map to API cause codes: "Por Demora" and "Por Reclamo" both give
        ' OTHER_MY_RESPONSIBILITY, "Falta de Stock" gives OUT_OF_STOCK, "Cliente Cancelo" gives
        ' BUYER_REGRETS; any other text leaves cause empty, so "reason" is sent as "".
        Select Case cancel_reason
            Case "Por Demora"
                cause = "OTHER_MY_RESPONSIBILITY"
            Case "Falta de Stock"
                cause = "OUT_OF_STOCK"
            Case "Por Reclamo"
                cause = "OTHER_MY_RESPONSIBILITY"
            Case "Cliente Cancelo"
                cause = "BUYER_REGRETS"
        End Select
        ' Only the reason varies; fulfilled false, a neutral rating, the fixed message and
        ' restock_item false are sent for every order.
        data = " {
	                    ""fulfilled"":false,
	                    ""rating"": ""neutral"",
	                    ""message"": ""Operation not completed"",
	                    ""reason"": """ & cause & """,
	                    ""restock_item"": false
                     }"

        Try
            httpReq.Method = "POST"
            httpReq.ContentType = "application/json"
            httpReq.ContentLength = Len(data)
            Dim bytes As Byte() = Encoding.UTF8.GetBytes(data)
            Dim newStream As Stream = httpReq.GetRequestStream()
            newStream.Write(bytes, 0, Encoding.UTF8.GetBytes(data).Count)
            httpResp = CType(httpReq.GetResponse(), HttpWebResponse)
            Dim reponseData As New StreamReader(httpResp.GetResponseStream())
            json_back_received = reponseData.ReadToEnd()
            httpResp.Close()
            httpResp.Dispose()

            ' The response text is read but not inspected, so True means the server answered with
            ' a success status.
            Return True

        Catch ex As Exception
            json_back_received = ex.Message
            Return False
        End Try
    End Function

#End Region

    ' ####################################
    ' ######### GET ACCESS PARAMETERS ####################
    Function _Meli_getAccessData(ByVal client_id, ByVal client_secret, ByVal account_string)

        ' ACCESS TOKEN
        Dim _SQL As New MySqlCommand
        Dim _SQLx As New MySqlCommand
        Dim _SQL2 As New MySqlCommand

        Dim json_back_received As String
        Dim httpReq As HttpWebRequest
        Dim httpResp As HttpWebResponse
        Dim httpURL As String
        Dim data As String

        ' Requests a token with the client_credentials grant, sending client id and secret in the
        ' JSON body.
        httpURL = _MeliApi() & "oauth/token"
        httpReq = CType(WebRequest.Create(httpURL), HttpWebRequest)
        data = "{""grant_type"":""client_credentials"", ""client_id"":""" & client_id & """, ""client_secret"":""" & client_secret & """}"

        Try
            httpReq.Method = "POST"
            httpReq.ContentType = "application/json"
            httpReq.ContentLength = Len(data)
            Dim bytes As Byte() = Encoding.UTF8.GetBytes(data)
            Dim newStream As Stream = httpReq.GetRequestStream()
            newStream.Write(bytes, 0, Encoding.UTF8.GetBytes(data).Count)
            newStream.Close()
            httpResp = CType(httpReq.GetResponse(), HttpWebResponse)
            Dim reponseData As New StreamReader(httpResp.GetResponseStream())
            json_back_received = reponseData.ReadToEnd()
            reponseData.Close()
            httpResp.Close()

            '------------------------------------
            Dim jsonResult As JSON_result = JsonConvert.DeserializeObject(Of JSON_result)(json_back_received)
            ' Three separate UPDATEs store the access token, expiry and refresh token under names
            ' suffixed with account_string; UPDATE changes only existing rows, so these
            ' configuration rows must already be present. The refresh key is spelled
            ' MCO_REFRSH_TOKEN_ as written.
            _SQL.CommandText = "UPDATE m_configuration SET `value` = @value, date_upd = NOW() WHERE  `name` = @name;"
            _SQL.Parameters.AddWithValue("@value", jsonResult.access_token)
            _SQL.Parameters.AddWithValue("@name", "MCO_ACCESS_TOKEN_" & account_string)
            _InsertUpdateData(_SQL)

            _SQLx.CommandText = "UPDATE m_configuration SET `value` = @value, date_upd = NOW() WHERE  `name` = @name;"
            _SQLx.Parameters.AddWithValue("@value", jsonResult.expires_in)
            _SQLx.Parameters.AddWithValue("@name", "MCO_EXPIRES_IN_" & account_string)
            _InsertUpdateData(_SQLx)

            _SQL2.CommandText = "UPDATE m_configuration SET `value` = @value, date_upd = NOW() WHERE  `name` = @name;"
            _SQL2.Parameters.AddWithValue("@value", jsonResult.refresh_token)
            _SQL2.Parameters.AddWithValue("@name", "MCO_REFRSH_TOKEN_" & account_string)
            _InsertUpdateData(_SQL2)
            '------------------------------------

        Catch ex As Exception
            json_back_received = ex.Message
        End Try
        ' If deserialization or a database write fails after the response arrives, the Catch
        ' overwrites the response with the exception message, and updates already executed stay in
        ' place.
        Return json_back_received
    End Function
    ' ####################################

    ' ######################### FUNCTION FOR GET ITEM ID #################################
    Function _Meli_getItemId(ByVal meli_oid) As DataSet

        Dim _SQL As New MySqlCommand
        Dim _tablaInfo As DataSet
        ' Returns every stored item row of the given Mercado Libre order in a DataSet table named
        ' info_meli_order_item.
        _SQL.CommandText = "SELECT * FROM m_meliorderitem WHERE meli_oid = @meli_oid;"
        _SQL.Parameters.AddWithValue("@meli_oid", meli_oid)
        _tablaInfo = _GetDataSet(_SQL, "info_meli_order_item")
        Return _tablaInfo

    End Function
    ' ####################################

#Region "Mensajes Mercado Libre"
    ''' <summary>
    ''' Builds the input dictionary that SendMessage consumes: sale_order_id,
    ''' reference_order_number, receiverId, packId, message and message2.
    ''' </summary>
    Public Function GetMessageInfo(ByVal sale_order_id As String, ByVal reference_order_number As String) As Dictionary(Of String, String)
        Try
            Dim inputs As New Dictionary(Of String, String)
            inputs.Add("sale_order_id", sale_order_id)
            inputs.Add("reference_order_number", reference_order_number)

            ' Rows(0) requires a matching order row; an empty result throws and the function
            ' returns Nothing.
            Dim SQLcommand As New MySqlCommand("SELECT buyer_id, pack_id FROM m_meliorder WHERE meli_oid = @meli_oid")
            SQLcommand.Parameters.AddWithValue("@meli_oid", reference_order_number)
            Dim dataTable As DataTable = _GetDataTable(SQLcommand)
            inputs.Add("receiverId", dataTable.Rows(0)("buyer_id").ToString())
            ' A null pack_id converts to an empty string, so orders without a pack fall back to
            ' their own order number as packId.
            inputs.Add("packId", If(String.IsNullOrEmpty(dataTable.Rows(0)("pack_id").ToString()), reference_order_number, dataTable.Rows(0)("pack_id").ToString()))

            ' ML_MSG_ASSIGNED_PAID_1 lands in "message" and ML_MSG_ASSIGNED_PAID_2 in "message2".
            dataTable = _GetDataTable(New MySqlCommand("SELECT value FROM m_configuration WHERE name IN ('ML_MSG_ASSIGNED_PAID_1', 'ML_MSG_ASSIGNED_PAID_2') ORDER BY name;"))
            inputs.Add("message", dataTable.Rows(0)("value").ToString())
            ' Both configuration rows must exist; with only one, Rows(1) throws and the whole
            ' result becomes Nothing.
            inputs.Add("message2", dataTable.Rows(1)("value").ToString())


            ' A sale order without a shipping label row makes Rows(0) throw, so a message can only
            ' be prepared after a label exists.
            SQLcommand = New MySqlCommand("SELECT tracking_number, carrier_name FROM shipping_label_info WHERE sale_order_id = @sale_order_id;")
            SQLcommand.Parameters.AddWithValue("@sale_order_id", sale_order_id)
            dataTable = _GetDataTable(SQLcommand)

            Dim tracking_number = dataTable.Rows(0)("tracking_number").ToString()
            Dim carrier_name = dataTable.Rows(0)("carrier_name").ToString()
            ' numSale is the count of label rows, not a sale number: two labels give "2", while
            ' tracking number and carrier come from the first row only.
            Dim numSale As String = dataTable.Rows.Count.ToString()

            ' Only "message" gets placeholders replaced; message2 is returned exactly as stored.
            inputs("message") = inputs("message").Replace("#numPaquete", numSale).Replace("#guia", tracking_number).Replace("#paquetera", carrier_name)

            Return inputs
        Catch ex As Exception
            ' Any missing row or lookup failure yields Nothing, so callers must check the result
            ' before passing it to SendMessage.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' JsonConvert.ToString returns the text as a quoted JSON literal; dropping the first and last
    ''' character keeps just the escaped content. Example: He said "hi" becomes "He said \"hi\"" and
    ''' then He said \"hi\".
    ''' </summary>
    Private Function _JsonEscape(ByVal text As String) As String
        Dim quoted As String = JsonConvert.ToString(text)
        Return quoted.Substring(1, quoted.Length - 2)
    End Function

    ''' <summary>
    ''' Reads the message to send from inputs("message") only; message2 is not used here.
    ''' </summary>
    Public Function SendMessage(ByVal inputs As Dictionary(Of String, String)) As Boolean
        Try

            Dim dic As New Dictionary(Of String, String)()
            Dim SQLcommand As New MySqlCommand("CALL SP_Customers_GetCredentials('MERCADOLIBRE')")
            Dim dataTable As DataTable = _GetDataTable(SQLcommand)
            For Each row As DataRow In dataTable.Rows
                ' Credentials become a title-to-value map; the titles UrlMessage, UserId and
                ' ApiToken must all be present, and a duplicate title makes Add throw, so either
                ' case returns False.
                dic.Add(row("title").ToString(), row("value").ToString())
            Next

            SQLcommand = New MySqlCommand("SELECT body_template FROM m_configuration_apis WHERE nombreEndpoint = 'ENDPOINT_MESSAGE_ML';")
            dataTable = _GetDataTable(SQLcommand)
            'URL
            Dim urlApi As String = dic("UrlMessage").Replace("#packId", inputs("packId")).Replace("#userId", dic("UserId"))
            'Autorization
            Dim autorization As New Dictionary(Of String, String)
            ' The API token is sent as a Bearer header rather than as the access_token query
            ' parameter used by the item calls.
            autorization.Add("Authorization", String.Format("Bearer {0}", dic("ApiToken")))
            'Body
            Dim body As String = dataTable.Rows(0).Item("body_template").ToString
            ' #userId is replaced before the message text is inserted, so a literal "#userId"
            ' inside the message stays as written. The message is JSON-escaped before insertion,
            ' so quotes and line breaks in it keep the body valid.
            body = body.Replace("#userId", dic("UserId")).Replace("#receiverId", inputs("receiverId")).Replace("#message", _JsonEscape(inputs("message")))
            'Response
            Dim response As IRestResponse = _ApiHandler(urlApi, Method.POST, autorization, Nothing, body)
            ' The request body and the response content are recorded against the order for
            ' tracking.
            Call _addRequestTrack(body, response.Content, inputs("reference_order_number"), inputs("sale_order_id"), "Mensajes Meli - Trackings")

            ' True means no exception occurred; the HTTP status of the response is not checked.
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


#End Region

    ''' <summary>Base URL of the Mercado Libre API (setting ENDPOINT_MELI_API), read once.</summary>
    Private _meliApiUrl As String
    ''' <summary>
    ''' The first call queries the setting and later calls reuse the cached value, so a changed
    ''' ENDPOINT_MELI_API only takes effect in a new process.
    ''' </summary>
    Private Function _MeliApi() As String
        If _meliApiUrl Is Nothing Then _meliApiUrl = CStr(_execScalar(New MySqlCommand("SELECT value FROM m_configuration WHERE name = 'ENDPOINT_MELI_API'")))
        Return _meliApiUrl
    End Function

End Module
