' Builds shipment requests for an external logistics HTTP endpoint and posts them: one function
' handles a single sale order, and three handle a transfer whose products are read from a grid.
' Each function first reads the endpoint URL, token and API key from m_configuration. It then
' builds one address record holding a product list and serializes that record to JSON with
' DataContractJsonSerializer. The JSON is POSTed with three custom headers, and the reply is
' parsed into ClsResponseOvLogysto. The request and the reply, or the exception text, go to
' _addRequestTrack, and every failure also adds a row to
' WarehouseDeliveryOrderListLog.DataGridView1. A function returns True only when the reply reports
' exactly one created record.
Imports MySqlConnector

Module ModelLogysto
    ''' <summary>
    ''' Sends one sale order. The contact and phone come from sale_order_header. The products come
    ''' from the KitItems rows when is_kit is 1, or from the single product_id and quantity pair
    ''' otherwise. base64_tracking_number becomes the pickup label URL. The parameters are untyped,
    ''' so VB late binding converts each value where it is assigned or compared. For example, is_kit
    ''' = 1 is evaluated at run time against whatever the caller passed.
    ''' </summary>
    Function _sendLOGYSTO(ByVal TipoOrden, ByVal sale_order_id, ByVal seller_sku, ByVal quantity, ByVal tracking_number, ByVal base64_tracking_number, ByVal carrier_name, ByVal is_kit, ByVal KitItems, ByVal zpl_code, ByVal product_id, ByVal reference_order_number, ByVal customer_id) As Boolean
        Dim CMDdatossenderLogysto As New MySqlCommand
        Dim CMDdatoUrlLogysto As New MySqlCommand
        Dim CMDdatoTokenLogysto As New MySqlCommand
        Dim CMDdatoApiKeyLogysto As New MySqlCommand

        CMDdatossenderLogysto.CommandText = "SELECT shipping_recipient, shipping_phone FROM sale_order_header WHERE sale_order_id = @sale_order_id;"
        CMDdatossenderLogysto.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        ' _GetDataSet runs the command and returns a DataSet, and only row 0 of table 0 is read.
        ' If no header row matches the order id, the Rows(0) read below throws before the Try
        ' block starts. That exception reaches the caller instead of being logged to the grid.
        Dim _tableCMDdatosSenderLogysto As DataSet = _GetDataSet(CMDdatossenderLogysto, "info_to")

        ' These three lookups use fixed configuration names. The values are read only inside the
        ' Try, so a missing configuration row throws there and is logged by the general handler.
        CMDdatoUrlLogysto.CommandText = "SELECT value FROM m_configuration WHERE name='ENDPOINT_LOGYSTO_OV_COLOMBIA_PRODUCCION';"
        Dim _tableCMDdatoUrlLogysto As DataSet = _GetDataSet(CMDdatoUrlLogysto, "info_uri_api")

        CMDdatoTokenLogysto.CommandText = "SELECT value FROM m_configuration WHERE name='ENDPOINT_LOGYSTO_OV_COLOMBIA_TOKEN_PRODUCCION';"
        Dim _tableCMDdatoTokenLogysto As DataSet = _GetDataSet(CMDdatoTokenLogysto, "info_token")

        CMDdatoApiKeyLogysto.CommandText = "SELECT value FROM m_configuration WHERE name='ENDPOINT_LOGYSTO_OV_COLOMBIA_APIKEY_PRODUCCION';"
        Dim _tableCMDdatoApiKeyLogysto As DataSet = _GetDataSet(CMDdatoApiKeyLogysto, "info_apikey")

        Dim direccion As String = ""
        Dim details As String = ""
        ' These fixed city and collection-point codes are sent unchanged with every order.
        ' direccion and details are sent as empty strings.
        Dim city_code As String = "25473"
        Dim codigo_centro_acopio As String = "KJZ160"
        ' The sale order id, converted to text, is sent as orden_numero. It also keys every track
        ' entry and log row for this call.
        Dim orden_numero As String = sale_order_id
        Dim how_much_raise As Integer = 0

        Dim contacto As String
        Dim telefono As String

        contacto = _tableCMDdatosSenderLogysto.Tables(0).Rows(0).Item("shipping_recipient").ToString()
        telefono = _tableCMDdatosSenderLogysto.Tables(0).Rows(0).Item("shipping_phone").ToString()
        Dim isNumeric1 As Boolean

        Try
            ' Separators are stripped before the numeric check. For example, "311 555-12.34"
            ' becomes "3115551234" and is kept. "+57 300 123 4567" becomes "+573001234567", which
            ' IsNumeric also accepts, so it is sent with its plus sign.
            telefono = telefono.Replace(" ", "")
            telefono = telefono.Replace("-", "")
            telefono = telefono.Replace("_", "")
            telefono = telefono.Replace(".", "")
            telefono = telefono.Replace("'", "")
            telefono = telefono.Replace("/", "")
            isNumeric1 = IsNumeric(telefono.Trim)
            ' An empty result, or one that is still non-numeric after stripping (such as "ext
            ' 12"), is replaced by the fixed default number. The Catch uses the same default, so
            ' the request always carries a value that passed IsNumeric or the default.
            If Trim(telefono) = "" Or isNumeric1 = False Then
                telefono = "3111111111"
            End If
        Catch ex As Exception
            telefono = "3111111111"
        End Try

        Dim email As String = ""
        Dim operation_type As String = "darkstore"
        Dim pickup_transporter As Boolean = True
        ' The base64 label string passed by the caller is forwarded as the pickup label URL field
        ' of the address record.
        Dim pickup_transporter_label_url As String = base64_tracking_number
        Dim retornoApi As Boolean = True

        ' jsonSolicitud is declared outside the Try so the catch handlers can log whatever request
        ' text existed at the moment of failure. It is still empty when the failure happens before
        ' serialization.
        Dim jsonSolicitud = ""
        Try
            Dim _ProductLogysto As New List(Of MerchantBLLWPF.Modelos.ProductLogysto)
            ' When is_kit is 1, each row of KitItems table 0 becomes one product, with the
            ' lower-cased product_id as its sku. For example, a kit row "ABC-01" with quantity 2
            ' is sent as "abc-01" with cantidad 2. An empty kit table produces an empty product
            ' list, and that empty list is still posted.
            If is_kit = 1 Then
                For i As Integer = 0 To (KitItems.Tables(0).Rows.Count - 1)
                    _ProductLogysto.Add(
                               New MerchantBLLWPF.Modelos.ProductLogysto With {
                                   .sku = LCase(KitItems.Tables(0).Rows(i)("product_id")),
                                   .cantidad = (KitItems.Tables(0).Rows(i)("quantity"))
                               }
                         )
                Next
            Else
                ' For a non-kit order, exactly one product is sent. Its sku is product_id as
                ' given, without lower-casing.
                _ProductLogysto.Add(
                                New MerchantBLLWPF.Modelos.ProductLogysto With {
                                    .sku = product_id,
                                    .cantidad = quantity
                                }
                          )
            End If

            ' Each request carries a single address record, and all of the order's products are
            ' nested under it. The CountCreate check further down relies on this single record.
            Dim _AddressLogysto As New List(Of MerchantBLLWPF.Modelos.AddressLogysto)
            _AddressLogysto.Add(
                       New MerchantBLLWPF.Modelos.AddressLogysto With {
                           .direccion = direccion,
                           .details = details,
                           .city_code = city_code,
                           .codigo_centro_acopio = codigo_centro_acopio,
                           .orden_numero = orden_numero,
                           .how_much_raise = how_much_raise,
                           .contacto = contacto,
                           .telefono = telefono,
                           .email = email,
                           .operation_type = operation_type,
                           .pickup_transporter = pickup_transporter,
                           .pickup_transporter_label_url = pickup_transporter_label_url,
                           .products = _ProductLogysto
                       }
                 )

            Dim _requestLogysto = New MerchantBLLWPF.Modelos.ClsRequestOvLogysto() With {.addresses = _AddressLogysto}

            jsonSolicitud = Newtonsoft.Json.JsonConvert.SerializeObject(_requestLogysto)

            ' jsonSolicitud takes its final value here. DataContractJsonSerializer writes the
            ' object graph into a MemoryStream, and the stream's bytes are decoded as UTF-8.
            Dim objSerilizer As New System.Runtime.Serialization.Json.DataContractJsonSerializer(GetType(MerchantBLLWPF.Modelos.ClsRequestOvLogysto))
            Dim jsonStream As New IO.MemoryStream
            objSerilizer.WriteObject(jsonStream, _requestLogysto)
            jsonSolicitud = System.Text.Encoding.UTF8.GetString(jsonStream.ToArray, 0, CInt(jsonStream.Length))
            ' DataContractJsonSerializer escapes forward slashes as \/. This replacement restores
            ' plain slashes. For example, a base64 label fragment "ab\/cd" is sent as "ab/cd".
            jsonSolicitud = jsonSolicitud.Replace("\/", "/")


            'SEND DATOS Logysto VIA WEB
            Dim uriApi As String
            Dim apiKey As String
            Dim token As String
            ' If a configuration name has no row, Rows(0) throws IndexOutOfRangeException. The
            ' general Exception handler logs it, and the function returns False.
            uriApi = _tableCMDdatoUrlLogysto.Tables(0).Rows(0).Item("value").ToString()
            apiKey = _tableCMDdatoApiKeyLogysto.Tables(0).Rows(0).Item("value").ToString()
            token = _tableCMDdatoTokenLogysto.Tables(0).Rows(0).Item("value").ToString()

            Dim webAddr2 As String = uriApi
            ' ContentLength must equal the UTF-8 byte count, not the character count. For example,
            ' a contact name containing "ñ" takes two bytes for that one character, so using the
            ' string length would cut the body short.
            Dim DATAParse2 = System.Text.Encoding.UTF8.GetBytes(jsonSolicitud)
            Dim request2 As Net.WebRequest = Net.WebRequest.Create(webAddr2)
            request2.ContentType = "application/json"
            ' The endpoint is authenticated only through three custom headers: a fixed "type" of
            ' user, the configured private key and the configured token.
            request2.Headers.Add("type", "user")
            request2.Headers.Add("private-key", apiKey)
            request2.Headers.Add("token", token)
            request2.ContentType = "application/json"
            request2.ContentLength = DATAParse2.Length
            request2.Method = "POST"
            ' The body has to be written and its stream closed before GetResponse is called,
            ' because GetResponse sends the request. A non-success HTTP status makes GetResponse
            ' throw a WebException, which goes to the first handler.
            Dim requestStream2 As IO.Stream = request2.GetRequestStream()
            requestStream2.Write(DATAParse2, 0, DATAParse2.Length)
            requestStream2.Close()

            Dim response2 As Net.WebResponse = request2.GetResponse()
            ' The stream variable is reused for the response body. The reader and the response are
            ' closed only after ReadToEnd has consumed the whole reply.
            requestStream2 = response2.GetResponseStream()
            Dim readerxx As IO.StreamReader = New IO.StreamReader(requestStream2)
            Dim datastring2 As String = readerxx.ReadToEnd()
            requestStream2.Close()
            readerxx.Close()
            response2.Close()

            ' The exchange is recorded before the reply is parsed. A reply that then fails to
            ' deserialize is therefore tracked twice: once here with the raw text, and once in the
            ' general handler with the exception.
            _addRequestTrack(jsonSolicitud, datastring2, "0", sale_order_id, "LOGYSTO OV")

            ' If the reply deserializes to Nothing (for example, a literal null body), reading
            ' CountCreate throws NullReferenceException. The general handler logs that case.
            Dim _dataResponse As MerchantBLLWPF.Modelos.ClsResponseOvLogysto = Newtonsoft.Json.JsonConvert.DeserializeObject(Of MerchantBLLWPF.Modelos.ClsResponseOvLogysto)(datastring2)
            ' Exactly one created record is required, because exactly one address record was sent.
            ' A count of 0, or any other value, is a failure, and the raw reply text becomes the
            ' third cell of the log row.
            If _dataResponse.CountCreate <> 1 Then
                Dim row_log As String() = New String() {sale_order_id, "ERROR", datastring2}
                ' Each log row holds three cells: the order id, the literal ERROR, and the reply
                ' or exception text. The grid is reached through the form's default instance, so
                ' these functions are meant to run on the UI thread that owns that form.
                WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row_log)
                retornoApi = False
            Else
                retornoApi = True
            End If
            Return retornoApi
        Catch ex As Net.WebException
            ' Closing ex.Response releases the connection held by an HTTP error reply. The error
            ' body is never read, so only ex.ToString, with its status message and stack trace, is
            ' logged.
            If ex.Response IsNot Nothing Then ex.Response.Close()
            _addRequestTrack(jsonSolicitud, ex.ToString, "0", sale_order_id, "LOGYSTO OV")
            Dim row_log As String() = New String() {sale_order_id, "ERROR", ex.ToString}
            WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row_log)
            retornoApi = False
            Return retornoApi
        Catch ex As Exception
            ' This handler catches everything other than web failures, including a missing
            ' configuration row, a serialization error, a malformed reply and the null-reply case.
            ' It logs with the source label passed here and returns False.
            _addRequestTrack(jsonSolicitud, ex.ToString, "0", sale_order_id, "EBOX SPA")
            Dim row_log As String() = New String() {sale_order_id, "ERROR", ex.ToString}
            WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row_log)
            retornoApi = False
            Return retornoApi
        End Try
    End Function

    ''' <summary>
    ''' Sends a transfer instead of a sale order. Each row of the grid dg supplies a product through
    ''' its "product_id" and "quantity" cells. The contact, phone and email are fixed values, and no
    ''' pickup label URL is assigned. The transfer flow shares configuration, headers, success rule
    ''' and error handling with _sendLOGYSTO.
    ''' </summary>
    Function _sendLOGYSTO_FBL(ByVal TipoOrden, ByVal transfer_id, ByVal dg) As Boolean
        Dim CMDdatoProductSendLogystoFBL As New MySqlCommand
        Dim CMDdatoUrlLogysto As New MySqlCommand
        Dim CMDdatoTokenLogysto As New MySqlCommand
        Dim CMDdatoApiKeyLogysto As New MySqlCommand

        CMDdatoProductSendLogystoFBL.CommandText = "SELECT product_id, quantity FROM sale_order_header WHERE transfer_id = @transfer_id;"
        CMDdatoProductSendLogystoFBL.Parameters.AddWithValue("@transfer_id", transfer_id)
        Dim _tableCMDdatoProductSendLogystoFBL As DataSet = _GetDataSet(CMDdatoProductSendLogystoFBL, "info_products")

        ' The same production configuration names are used as in _sendLOGYSTO. Sale orders and
        ' transfers therefore go to one endpoint with one credential set.
        CMDdatoUrlLogysto.CommandText = "SELECT value FROM m_configuration WHERE name='ENDPOINT_LOGYSTO_OV_COLOMBIA_PRODUCCION';"
        Dim _tableCMDdatoUrlLogysto As DataSet = _GetDataSet(CMDdatoUrlLogysto, "info_uri_api")

        CMDdatoTokenLogysto.CommandText = "SELECT value FROM m_configuration WHERE name='ENDPOINT_LOGYSTO_OV_COLOMBIA_TOKEN_PRODUCCION';"
        Dim _tableCMDdatoTokenLogysto As DataSet = _GetDataSet(CMDdatoTokenLogysto, "info_token")

        CMDdatoApiKeyLogysto.CommandText = "SELECT value FROM m_configuration WHERE name='ENDPOINT_LOGYSTO_OV_COLOMBIA_APIKEY_PRODUCCION';"
        Dim _tableCMDdatoApiKeyLogysto As DataSet = _GetDataSet(CMDdatoApiKeyLogysto, "info_apikey")

        Dim direccion As String = ""
        Dim details As String = ""
        Dim city_code As String = "25473"
        Dim codigo_centro_acopio As String = "KJZ160"
        ' ToString on both parts makes & join text instead of adding numbers. For example,
        ' TipoOrden "FBL" and transfer_id 42 give the order number "FBL42".
        Dim orden_numero As String = TipoOrden.ToString & transfer_id.ToString
        Dim how_much_raise As Integer = 0

        Dim contacto As String = "Juan Perez"
        Dim telefono As String = "5550000000"
        ' The same separator stripping and numeric fallback as in _sendLOGYSTO are applied here,
        ' this time to the fixed contact number.
        telefono = telefono.Replace(" ", "")
        telefono = telefono.Replace("-", "")
        telefono = telefono.Replace("_", "")
        telefono = telefono.Replace(".", "")
        telefono = telefono.Replace("'", "")
        telefono = telefono.Replace("/", "")

        Dim isNumeric1 As Boolean
        Try
            isNumeric1 = IsNumeric(telefono.Trim)
            If Trim(telefono) = "" Or isNumeric1 = False Then
                telefono = "5550000000"
            End If
        Catch ex As Exception
            telefono = "5550000000"
        End Try

        Dim email As String = "envios@empresa.example"
        Dim operation_type As String = "darkstore"
        Dim pickup_transporter As Boolean = True
        Dim retornoApi As Boolean = True

        Dim jsonSolicitud = ""
        Try

            Dim _ProductLogysto As New List(Of MerchantBLLWPF.Modelos.ProductLogysto)
            ' With more than one row, every grid row is read. Otherwise only row 0 is read, so an
            ' empty grid throws ArgumentOutOfRangeException, which the general handler logs. Cell
            ' values are passed as Object and converted to the property types at run time.
            If dg.Rows.Count > 1 Then
                For i As Integer = 0 To (dg.Rows.Count - 1)
                    _ProductLogysto.Add(
                        New MerchantBLLWPF.Modelos.ProductLogysto With {
                            .sku = dg.Rows(i).Cells("product_id").Value,
                            .cantidad = dg.Rows(i).Cells("quantity").Value
                        }
                    )
                Next
            Else
                _ProductLogysto.Add(
                        New MerchantBLLWPF.Modelos.ProductLogysto With {
                            .sku = dg.Rows(0).Cells("product_id").Value,
                            .cantidad = dg.Rows(0).Cells("quantity").Value
                        }
                    )
            End If

            Dim _AddressLogysto As New List(Of MerchantBLLWPF.Modelos.AddressLogysto)
            ' Unlike the sale-order path, pickup_transporter_label_url is left unassigned in this
            ' record, so it keeps the model's default value.
            _AddressLogysto.Add(
                       New MerchantBLLWPF.Modelos.AddressLogysto With {
                           .direccion = direccion,
                           .details = details,
                           .city_code = city_code,
                           .codigo_centro_acopio = codigo_centro_acopio,
                           .orden_numero = orden_numero,
                           .how_much_raise = how_much_raise,
                           .contacto = contacto,
                           .telefono = telefono,
                           .email = email,
                           .operation_type = operation_type,
                           .pickup_transporter = pickup_transporter,
                           .products = _ProductLogysto
                       }
                 )

            Dim _requestLogysto = New MerchantBLLWPF.Modelos.ClsRequestOvLogysto() With {.addresses = _AddressLogysto}

            jsonSolicitud = Newtonsoft.Json.JsonConvert.SerializeObject(_requestLogysto)

            Dim objSerilizer As New System.Runtime.Serialization.Json.DataContractJsonSerializer(GetType(MerchantBLLWPF.Modelos.ClsRequestOvLogysto))
            Dim jsonStream As New IO.MemoryStream
            objSerilizer.WriteObject(jsonStream, _requestLogysto)
            jsonSolicitud = System.Text.Encoding.UTF8.GetString(jsonStream.ToArray, 0, CInt(jsonStream.Length))
            ' The same slash unescaping as in _sendLOGYSTO is applied here. A grid sku such as
            ' "AB/12" is written as "AB\/12" and sent as "AB/12".
            jsonSolicitud = jsonSolicitud.Replace("\/", "/")


            'SEND DATOS Logysto VIA WEB
            Dim uriApi As String
            Dim apiKey As String
            Dim token As String
            uriApi = _tableCMDdatoUrlLogysto.Tables(0).Rows(0).Item("value").ToString()
            apiKey = _tableCMDdatoApiKeyLogysto.Tables(0).Rows(0).Item("value").ToString()
            token = _tableCMDdatoTokenLogysto.Tables(0).Rows(0).Item("value").ToString()

            Dim webAddr2 As String = uriApi
            Dim DATAParse2 = System.Text.Encoding.UTF8.GetBytes(jsonSolicitud)
            Dim request2 As Net.WebRequest = Net.WebRequest.Create(webAddr2)
            request2.ContentType = "application/json"
            request2.Headers.Add("type", "user")
            request2.Headers.Add("private-key", apiKey)
            request2.Headers.Add("token", token)
            request2.ContentType = "application/json"
            request2.ContentLength = DATAParse2.Length
            request2.Method = "POST"
            ' The body must be fully written and its stream closed before GetResponse. Closing the
            ' stream earlier or writing fewer bytes than ContentLength makes the request fail.
            Dim requestStream2 As IO.Stream = request2.GetRequestStream()
            requestStream2.Write(DATAParse2, 0, DATAParse2.Length)
            requestStream2.Close()

            Dim response2 As Net.WebResponse = request2.GetResponse()
            requestStream2 = response2.GetResponseStream()
            Dim readerxx As IO.StreamReader = New IO.StreamReader(requestStream2)
            Dim datastring2 As String = readerxx.ReadToEnd()
            requestStream2.Close()
            readerxx.Close()
            response2.Close()

            ' Track entries for transfers are keyed by transfer_id, and TipoOrden is appended to
            ' the source label. For example, TipoOrden "FBL" produces "LOGYSTO OV - FBL".
            _addRequestTrack(jsonSolicitud, datastring2, "0", transfer_id, "LOGYSTO OV - " + TipoOrden)

            Dim _dataResponse As MerchantBLLWPF.Modelos.ClsResponseOvLogysto = Newtonsoft.Json.JsonConvert.DeserializeObject(Of MerchantBLLWPF.Modelos.ClsResponseOvLogysto)(datastring2)
            ' This is the same single-creation rule: any CountCreate other than 1 logs the raw
            ' reply under transfer_id and returns False.
            If _dataResponse.CountCreate <> 1 Then
                Dim row_log As String() = New String() {transfer_id, "ERROR", datastring2}
                WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row_log)
                retornoApi = False
            Else
                retornoApi = True
            End If
            Return retornoApi
        Catch ex As Net.WebException
            ' The response is closed only when one exists. Timeouts and DNS or connection failures
            ' raise a WebException with no Response.
            If ex.Response IsNot Nothing Then ex.Response.Close()
            _addRequestTrack(jsonSolicitud, ex.ToString, "0", transfer_id, "LOGYSTO OV")
            Dim row_log As String() = New String() {transfer_id, "ERROR", ex.ToString}
            WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row_log)
            retornoApi = False
            Return retornoApi
        Catch ex As Exception
            _addRequestTrack(jsonSolicitud, ex.ToString, "0", transfer_id, "EBOX SPA")
            Dim row_log As String() = New String() {transfer_id, "ERROR", ex.ToString}
            WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row_log)
            retornoApi = False
            Return retornoApi
        End Try

    End Function

    ''' <summary>
    ''' Follows the same transfer flow as _sendLOGYSTO_FBL, with the same grid columns, fixed
    ''' contact data and endpoint. It differs in the source labels written to the request track:
    ''' ZALT OV with TipoOrden on success, ZALT OV on web failures and ZALT SPA on other failures.
    ''' </summary>
    Function _sendLOGYSTO_FBML(ByVal TipoOrden, ByVal transfer_id, ByVal dg) As Boolean
        Dim CMDdatoProductSendLogystoFBML As New MySqlCommand
        Dim CMDdatoUrlLogysto As New MySqlCommand
        Dim CMDdatoTokenLogysto As New MySqlCommand
        Dim CMDdatoApiKeyLogysto As New MySqlCommand

        CMDdatoProductSendLogystoFBML.CommandText = "SELECT product_id, quantity FROM sale_order_header WHERE transfer_id = @transfer_id;"
        CMDdatoProductSendLogystoFBML.Parameters.AddWithValue("@transfer_id", transfer_id)
        Dim _tableCMDdatoProductSendLogystoFBML As DataSet = _GetDataSet(CMDdatoProductSendLogystoFBML, "info_products")

        CMDdatoUrlLogysto.CommandText = "SELECT value FROM m_configuration WHERE name='ENDPOINT_LOGYSTO_OV_COLOMBIA_PRODUCCION';"
        Dim _tableCMDdatoUrlLogysto As DataSet = _GetDataSet(CMDdatoUrlLogysto, "info_uri_api")

        CMDdatoTokenLogysto.CommandText = "SELECT value FROM m_configuration WHERE name='ENDPOINT_LOGYSTO_OV_COLOMBIA_TOKEN_PRODUCCION';"
        Dim _tableCMDdatoTokenLogysto As DataSet = _GetDataSet(CMDdatoTokenLogysto, "info_token")

        CMDdatoApiKeyLogysto.CommandText = "SELECT value FROM m_configuration WHERE name='ENDPOINT_LOGYSTO_OV_COLOMBIA_APIKEY_PRODUCCION';"
        Dim _tableCMDdatoApiKeyLogysto As DataSet = _GetDataSet(CMDdatoApiKeyLogysto, "info_apikey")

        Dim direccion As String = ""
        Dim details As String = ""
        Dim city_code As String = "25473"
        Dim codigo_centro_acopio As String = "KJZ160"
        ' The order number is built the same way as in _sendLOGYSTO_FBL. For example, TipoOrden
        ' "FBML" and transfer_id 7 give "FBML7".
        Dim orden_numero As String = TipoOrden.ToString & transfer_id.ToString
        Dim how_much_raise As Integer = 0

        Dim contacto As String = "Juan Perez"
        Dim telefono As String = "5550000000"
        telefono = telefono.Replace(" ", "")
        telefono = telefono.Replace("-", "")
        telefono = telefono.Replace("_", "")
        telefono = telefono.Replace(".", "")
        telefono = telefono.Replace("'", "")
        telefono = telefono.Replace("/", "")

        Dim isNumeric1 As Boolean
        Try
            isNumeric1 = IsNumeric(telefono.Trim)
            If Trim(telefono) = "" Or isNumeric1 = False Then
                telefono = "5550000000"
            End If
        Catch ex As Exception
            telefono = "5550000000"
        End Try

        Dim email As String = "envios@empresa.example"
        Dim operation_type As String = "darkstore"
        Dim pickup_transporter As Boolean = True
        Dim retornoApi As Boolean = True

        Dim jsonSolicitud = ""
        Try

            Dim _ProductLogysto As New List(Of MerchantBLLWPF.Modelos.ProductLogysto)
            ' Each grid cell value is assigned through late binding. A value that cannot be
            ' converted to the property type throws inside the Try and is logged with the ZALT SPA
            ' label.
            If dg.Rows.Count > 1 Then
                For i As Integer = 0 To (dg.Rows.Count - 1)
                    _ProductLogysto.Add(
                        New MerchantBLLWPF.Modelos.ProductLogysto With {
                            .sku = dg.Rows(i).Cells("product_id").Value,
                            .cantidad = dg.Rows(i).Cells("quantity").Value
                        }
                    )
                Next
            Else
                _ProductLogysto.Add(
                        New MerchantBLLWPF.Modelos.ProductLogysto With {
                            .sku = dg.Rows(0).Cells("product_id").Value,
                            .cantidad = dg.Rows(0).Cells("quantity").Value
                        }
                    )
            End If

            Dim _AddressLogysto As New List(Of MerchantBLLWPF.Modelos.AddressLogysto)
            _AddressLogysto.Add(
                       New MerchantBLLWPF.Modelos.AddressLogysto With {
                           .direccion = direccion,
                           .details = details,
                           .city_code = city_code,
                           .codigo_centro_acopio = codigo_centro_acopio,
                           .orden_numero = orden_numero,
                           .how_much_raise = how_much_raise,
                           .contacto = contacto,
                           .telefono = telefono,
                           .email = email,
                           .operation_type = operation_type,
                           .pickup_transporter = pickup_transporter,
                           .products = _ProductLogysto
                       }
                 )

            ' The request wraps the one-element address list in its addresses property. That
            ' property is the only top-level member that is set.
            Dim _requestLogysto = New MerchantBLLWPF.Modelos.ClsRequestOvLogysto() With {.addresses = _AddressLogysto}

            jsonSolicitud = Newtonsoft.Json.JsonConvert.SerializeObject(_requestLogysto)

            Dim objSerilizer As New System.Runtime.Serialization.Json.DataContractJsonSerializer(GetType(MerchantBLLWPF.Modelos.ClsRequestOvLogysto))
            Dim jsonStream As New IO.MemoryStream
            objSerilizer.WriteObject(jsonStream, _requestLogysto)
            jsonSolicitud = System.Text.Encoding.UTF8.GetString(jsonStream.ToArray, 0, CInt(jsonStream.Length))
            jsonSolicitud = jsonSolicitud.Replace("\/", "/")


            'SEND DATOS Logysto VIA WEB
            Dim uriApi As String
            Dim apiKey As String
            Dim token As String
            uriApi = _tableCMDdatoUrlLogysto.Tables(0).Rows(0).Item("value").ToString()
            apiKey = _tableCMDdatoApiKeyLogysto.Tables(0).Rows(0).Item("value").ToString()
            token = _tableCMDdatoTokenLogysto.Tables(0).Rows(0).Item("value").ToString()

            Dim webAddr2 As String = uriApi
            Dim DATAParse2 = System.Text.Encoding.UTF8.GetBytes(jsonSolicitud)
            ' WebRequest.Create picks the HTTP implementation from the URL scheme. A malformed
            ' configured URL throws UriFormatException, which reaches the general handler.
            Dim request2 As Net.WebRequest = Net.WebRequest.Create(webAddr2)
            request2.ContentType = "application/json"
            request2.Headers.Add("type", "user")
            request2.Headers.Add("private-key", apiKey)
            request2.Headers.Add("token", token)
            request2.ContentType = "application/json"
            request2.ContentLength = DATAParse2.Length
            request2.Method = "POST"
            Dim requestStream2 As IO.Stream = request2.GetRequestStream()
            requestStream2.Write(DATAParse2, 0, DATAParse2.Length)
            requestStream2.Close()

            ' GetResponse blocks the calling thread, and therefore the form, until the reply
            ' arrives or the request's default timeout elapses.
            Dim response2 As Net.WebResponse = request2.GetResponse()
            requestStream2 = response2.GetResponseStream()
            Dim readerxx As IO.StreamReader = New IO.StreamReader(requestStream2)
            Dim datastring2 As String = readerxx.ReadToEnd()
            requestStream2.Close()
            readerxx.Close()
            response2.Close()

            ' Successful transfer exchanges from this function are tracked as "ZALT OV - "
            ' followed by TipoOrden. This keeps them apart from the entries written by the other
            ' two transfer functions.
            _addRequestTrack(jsonSolicitud, datastring2, "0", transfer_id, "ZALT OV - " + TipoOrden)

            Dim _dataResponse As MerchantBLLWPF.Modelos.ClsResponseOvLogysto = Newtonsoft.Json.JsonConvert.DeserializeObject(Of MerchantBLLWPF.Modelos.ClsResponseOvLogysto)(datastring2)
            ' For example, a reply with CountCreate 0 adds the row {transfer_id, "ERROR", raw
            ' reply} and returns False. A reply with CountCreate 1 returns True and adds no row.
            If _dataResponse.CountCreate <> 1 Then
                Dim row_log As String() = New String() {transfer_id, "ERROR", datastring2}
                WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row_log)
                retornoApi = False
            Else
                retornoApi = True
            End If
            Return retornoApi
        Catch ex As Net.WebException
            ' This handler covers HTTP error statuses, timeouts and connection failures. Its
            ' entries use the ZALT OV label without TipoOrden.
            If ex.Response IsNot Nothing Then ex.Response.Close()
            _addRequestTrack(jsonSolicitud, ex.ToString, "0", transfer_id, "ZALT OV")
            Dim row_log As String() = New String() {transfer_id, "ERROR", ex.ToString}
            WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row_log)
            retornoApi = False
            Return retornoApi
        Catch ex As Exception
            _addRequestTrack(jsonSolicitud, ex.ToString, "0", transfer_id, "ZALT SPA")
            Dim row_log As String() = New String() {transfer_id, "ERROR", ex.ToString}
            WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row_log)
            retornoApi = False
            Return retornoApi
        End Try

    End Function

    ''' <summary>
    ''' Follows the same transfer flow as _sendLOGYSTO_FBL and writes the same LOGYSTO OV and EBOX
    ''' SPA track labels. Entries from the two functions can be told apart only by the TipoOrden
    ''' suffix on successful exchanges.
    ''' </summary>
    Function _sendLOGYSTO_FBF(ByVal TipoOrden, ByVal transfer_id, ByVal dg) As Boolean
        Dim CMDdatoProductSendLogystoFBM As New MySqlCommand
        Dim CMDdatoUrlLogysto As New MySqlCommand
        Dim CMDdatoTokenLogysto As New MySqlCommand
        Dim CMDdatoApiKeyLogysto As New MySqlCommand

        CMDdatoProductSendLogystoFBM.CommandText = "SELECT product_id, quantity FROM sale_order_header WHERE transfer_id = @transfer_id;"
        CMDdatoProductSendLogystoFBM.Parameters.AddWithValue("@transfer_id", transfer_id)
        Dim _tableCMDdatoProductSendLogystoFBM As DataSet = _GetDataSet(CMDdatoProductSendLogystoFBM, "info_products")

        CMDdatoUrlLogysto.CommandText = "SELECT value FROM m_configuration WHERE name='ENDPOINT_LOGYSTO_OV_COLOMBIA_PRODUCCION';"
        Dim _tableCMDdatoUrlLogysto As DataSet = _GetDataSet(CMDdatoUrlLogysto, "info_uri_api")

        CMDdatoTokenLogysto.CommandText = "SELECT value FROM m_configuration WHERE name='ENDPOINT_LOGYSTO_OV_COLOMBIA_TOKEN_PRODUCCION';"
        Dim _tableCMDdatoTokenLogysto As DataSet = _GetDataSet(CMDdatoTokenLogysto, "info_token")

        CMDdatoApiKeyLogysto.CommandText = "SELECT value FROM m_configuration WHERE name='ENDPOINT_LOGYSTO_OV_COLOMBIA_APIKEY_PRODUCCION';"
        Dim _tableCMDdatoApiKeyLogysto As DataSet = _GetDataSet(CMDdatoApiKeyLogysto, "info_apikey")

        Dim direccion As String = ""
        Dim details As String = ""
        Dim city_code As String = "25473"
        Dim codigo_centro_acopio As String = "KJZ160"
        ' As in the other transfer functions, TipoOrden and transfer_id are joined into one order
        ' number. For example, "FBF" and 15 give "FBF15".
        Dim orden_numero As String = TipoOrden.ToString & transfer_id.ToString
        Dim how_much_raise As Integer = 0

        Dim contacto As String = "Juan Perez"
        Dim telefono As String = "5550000000"
        telefono = telefono.Replace(" ", "")
        telefono = telefono.Replace("-", "")
        telefono = telefono.Replace("_", "")
        telefono = telefono.Replace(".", "")
        telefono = telefono.Replace("'", "")
        telefono = telefono.Replace("/", "")

        Dim isNumeric1 As Boolean
        Try
            isNumeric1 = IsNumeric(telefono.Trim)
            If Trim(telefono) = "" Or isNumeric1 = False Then
                telefono = "5550000000"
            End If
        Catch ex As Exception
            telefono = "5550000000"
        End Try

        Dim email As String = "envios@empresa.example"
        Dim operation_type As String = "darkstore"
        Dim pickup_transporter As Boolean = True
        Dim retornoApi As Boolean = True

        Dim jsonSolicitud = ""
        Try

            Dim _ProductLogysto As New List(Of MerchantBLLWPF.Modelos.ProductLogysto)
            ' Products come from the dg argument's rows, so the caller's grid has to contain
            ' "product_id" and "quantity" columns. A missing column name throws when the cell is
            ' looked up.
            If dg.Rows.Count > 1 Then
                For i As Integer = 0 To (dg.Rows.Count - 1)
                    _ProductLogysto.Add(
                        New MerchantBLLWPF.Modelos.ProductLogysto With {
                            .sku = dg.Rows(i).Cells("product_id").Value,
                            .cantidad = dg.Rows(i).Cells("quantity").Value
                        }
                    )
                Next
            Else
                _ProductLogysto.Add(
                        New MerchantBLLWPF.Modelos.ProductLogysto With {
                            .sku = dg.Rows(0).Cells("product_id").Value,
                            .cantidad = dg.Rows(0).Cells("quantity").Value
                        }
                    )
            End If

            Dim _AddressLogysto As New List(Of MerchantBLLWPF.Modelos.AddressLogysto)
            _AddressLogysto.Add(
                       New MerchantBLLWPF.Modelos.AddressLogysto With {
                           .direccion = direccion,
                           .details = details,
                           .city_code = city_code,
                           .codigo_centro_acopio = codigo_centro_acopio,
                           .orden_numero = orden_numero,
                           .how_much_raise = how_much_raise,
                           .contacto = contacto,
                           .telefono = telefono,
                           .email = email,
                           .operation_type = operation_type,
                           .pickup_transporter = pickup_transporter,
                           .products = _ProductLogysto
                       }
                 )

            Dim _requestLogysto = New MerchantBLLWPF.Modelos.ClsRequestOvLogysto() With {.addresses = _AddressLogysto}

            jsonSolicitud = Newtonsoft.Json.JsonConvert.SerializeObject(_requestLogysto)

            Dim objSerilizer As New System.Runtime.Serialization.Json.DataContractJsonSerializer(GetType(MerchantBLLWPF.Modelos.ClsRequestOvLogysto))
            Dim jsonStream As New IO.MemoryStream
            objSerilizer.WriteObject(jsonStream, _requestLogysto)
            jsonSolicitud = System.Text.Encoding.UTF8.GetString(jsonStream.ToArray, 0, CInt(jsonStream.Length))
            ' The slash unescaping runs after the UTF-8 decode, so the escaped sequences are
            ' replaced in the final JSON text just before it is encoded again for sending.
            jsonSolicitud = jsonSolicitud.Replace("\/", "/")


            'SEND DATOS Logysto VIA WEB
            Dim uriApi As String
            Dim apiKey As String
            Dim token As String
            ' All three configuration values are read before the request is built, so a missing
            ' URL, key or token stops the call before anything is sent.
            uriApi = _tableCMDdatoUrlLogysto.Tables(0).Rows(0).Item("value").ToString()
            apiKey = _tableCMDdatoApiKeyLogysto.Tables(0).Rows(0).Item("value").ToString()
            token = _tableCMDdatoTokenLogysto.Tables(0).Rows(0).Item("value").ToString()

            Dim webAddr2 As String = uriApi
            Dim DATAParse2 = System.Text.Encoding.UTF8.GetBytes(jsonSolicitud)
            Dim request2 As Net.WebRequest = Net.WebRequest.Create(webAddr2)
            request2.ContentType = "application/json"
            request2.Headers.Add("type", "user")
            request2.Headers.Add("private-key", apiKey)
            request2.Headers.Add("token", token)
            request2.ContentType = "application/json"
            ' ContentLength is the byte count of DATAParse2. It must match exactly what is written
            ' to the request stream a few lines below.
            request2.ContentLength = DATAParse2.Length
            request2.Method = "POST"
            Dim requestStream2 As IO.Stream = request2.GetRequestStream()
            requestStream2.Write(DATAParse2, 0, DATAParse2.Length)
            requestStream2.Close()

            Dim response2 As Net.WebResponse = request2.GetResponse()
            requestStream2 = response2.GetResponseStream()
            Dim readerxx As IO.StreamReader = New IO.StreamReader(requestStream2)
            ' StreamReader decodes the reply as UTF-8 by default. The decoded text is what gets
            ' logged, parsed and shown in the grid.
            Dim datastring2 As String = readerxx.ReadToEnd()
            requestStream2.Close()
            readerxx.Close()
            response2.Close()

            ' Track entries are keyed by transfer_id, with TipoOrden appended to the LOGYSTO OV
            ' label, so the order type can be recovered from the track.
            _addRequestTrack(jsonSolicitud, datastring2, "0", transfer_id, "LOGYSTO OV - " + TipoOrden)

            Dim _dataResponse As MerchantBLLWPF.Modelos.ClsResponseOvLogysto = Newtonsoft.Json.JsonConvert.DeserializeObject(Of MerchantBLLWPF.Modelos.ClsResponseOvLogysto)(datastring2)
            ' This is the same exact-one rule as the other functions, because one address record
            ' is posted per call.
            If _dataResponse.CountCreate <> 1 Then
                Dim row_log As String() = New String() {transfer_id, "ERROR", datastring2}
                WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row_log)
                retornoApi = False
            Else
                retornoApi = True
            End If
            Return retornoApi
        Catch ex As Net.WebException
            ' After the error response is released, the failure is logged to both the track and
            ' the grid, and False is returned to the caller.
            If ex.Response IsNot Nothing Then ex.Response.Close()
            _addRequestTrack(jsonSolicitud, ex.ToString, "0", transfer_id, "LOGYSTO OV")
            Dim row_log As String() = New String() {transfer_id, "ERROR", ex.ToString}
            WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row_log)
            retornoApi = False
            Return retornoApi
        Catch ex As Exception
            ' Any non-web exception in this function is logged under transfer_id, and False is
            ' returned. No exception escapes from inside the Try.
            _addRequestTrack(jsonSolicitud, ex.ToString, "0", transfer_id, "EBOX SPA")
            Dim row_log As String() = New String() {transfer_id, "ERROR", ex.ToString}
            WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row_log)
            retornoApi = False
            Return retornoApi
        End Try

    End Function
End Module
