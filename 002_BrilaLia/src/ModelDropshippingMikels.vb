' Sends one warehouse delivery order per call to the Mikels service and records the outcome.
' _sendMikelsRest posts a JSON Create_Delivery document, and _sendMikels1 posts a SOAP
' CREAR_PEDIDO envelope. Both read their endpoint from the m_configuration table through
' _execScalar and return True or False. On failure, each writes a row to pcg_request through
' _addRequestTrack and adds a row of sale order id, "ERROR" and detail to the
' WarehouseDeliveryOrderListLog grid. _sendMikels1 also records successful exchanges; the REST
' path records only failures.
Imports System.Net
Imports Newtonsoft.Json

Module ModelDropshippingMikels
    ''' <summary>
    ''' Certificate callback that accepts a certificate only when the platform reported no SSL
    ''' policy errors. It accepts exactly the certificates the default check accepts.
    ''' </summary>
    Private Function ValidateServerCertificate(ByVal sender As Object, ByVal certification As System.Security.Cryptography.X509Certificates.X509Certificate, ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function
    ''' <summary>
    ''' Produces JSON-escaped text without surrounding quotes, so it can sit between literal quotes
    ''' in the hand-built JSON. For a"b, JsonConvert.ToString gives "a\"b" (6 chars), and
    ''' Substring(1, 4) leaves a\"b. Nothing becomes "" through Convert.ToString, then quotes that
    ''' are stripped to an empty string.
    ''' </summary>
    Private Function _jsonText(ByVal value As Object) As String
        Dim quoted As String = JsonConvert.ToString(Convert.ToString(value))
        Return quoted.Substring(1, quoted.Length - 2)
    End Function
    ''' <summary>
    ''' Returns True once the response parses into clsRespuestaMikels. Any exception inside the Try,
    ''' including a non-success HTTP status, a bad body or a Nothing result, returns False. Both
    ''' configuration reads sit outside the Try, so a database failure there reaches the caller
    ''' instead.
    ''' </summary>
    Public Function _sendMikelsRest(ByVal doctoReferencia, ByVal sale_order_id, ByVal fecha_creacion, ByVal tracking_number, ByVal seller_sku, ByVal quantity, ByVal carrier, ByVal codebar)
        Dim Request As HttpWebRequest
        Dim Response As HttpWebResponse
        Dim jsonString As String = ""
        Dim respuestaTexto As String
        Dim TransactionCode As String
        Dim fechaGeneracion As String = ""
        ' The date is kept as dd/MM/yyyy text without the time of day, independent of the
        ' current culture, and the JSON later receives that text.
        fechaGeneracion = Date.Now.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
        Dim sql As New MySqlConnector.MySqlCommand
        sql.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENPOINT_MIKELS_PROD';"
        Dim endpoint As String = _execScalar(sql)

        Dim sql2 As New MySqlConnector.MySqlCommand
        sql2.CommandText = "SELECT value FROM m_configuration WHERE name = 'MIKELS_KEY-PROD';"
        Dim MIKELS_KEY As String = _execScalar(sql2)

        Try

            ' tracking_number goes raw into this link, and the whole link is escaped only when
            ' placed in Docto_Anexo12.
            Dim PDF As String = "https://api.guias.example/Guias/" + tracking_number + ".pdf"
            ' Every header and property must be set before GetRequestStream, because
            ' HttpWebRequest rejects header changes once the body stream is open.
            Request = CType(System.Net.HttpWebRequest.Create(endpoint), HttpWebRequest)
            jsonString = ""


            'CABECERAS
            Request.Headers("api-key") = MIKELS_KEY
            Request.Method = "POST"
            Request.ContentType = "application/json"
            'Json Mikels
            jsonString = "{
                      ""Create_Delivery"": [
                        {
                          ""Delivery_Id"": ""MKZ" & _jsonText(doctoReferencia) & """,
                          ""Numero_Referencia"": """ & _jsonText(doctoReferencia) & """,
                          ""Fecha_Generacion"": """ & fechaGeneracion & """,
                          ""Fecha_Vencimiento"":  """ & fechaGeneracion & """,
                          ""Fecha_Entrega"":  """ & fechaGeneracion & """,
                          ""Fecha_Cita"": """ & fechaGeneracion & """,
                          ""Cliente_id"": ""C01180"",
                          ""Nombre_Cliente"": ""Carlos"",
                          ""Destino_id"": ""TIENDAMAX18"",
                          ""Nombre_Destino"": ""Tiendamax"",
                          ""Direccion_Destino"": ""Calle Uno 100"",
                          ""Direccion1_Destino"": ""Colonia Norte"",
                          ""Colonia_destino"": ""Colonia"",
                          ""Cp_Destino"": ""01000"",
                          ""Estado_Federativo_Destino"": ""Ciudad de México"",
                          ""Pais_Destino"": ""Méxixo"",
                          ""Referencia_Destino"":""MKZ " & _jsonText(doctoReferencia) & """,
                          ""Contacto_Destino"": ""Tiendamax"",
                          ""Telefono1_Destino"": ""55555555"",
                          ""Telefono2_Destino"": ""55555555"",
                          ""Email_Destino"": ""contacto@tiendamax.example"",
                          ""Tipo_documento"": 21,
                          ""Docto_Anexo"":  """",
                          ""Docto_Anexo1"": """",
                          ""Docto_Anexo2"": """",
                          ""Docto_Anexo3"": """ & _jsonText(tracking_number) & """,
                          ""Docto_Anexo4"": """",
                          ""Docto_Anexo5"": ""C01180"",
                          ""Docto_Anexo6"": """",
                          ""Docto_Anexo7"": """",
                          ""Docto_Anexo8"": """",
                          ""Docto_Anexo9"": """",
                          ""Docto_Anexo10"": """",
                          ""Docto_Anexo11"": """",
                          ""Docto_Anexo12"": """ & _jsonText(PDF) & """,
                          ""Detalle_Delivery"": [
                            {
                              ""Partida_Id"": ""1"",
                              ""Item_Id"": """ & _jsonText(codebar) & """,
                              ""Cantidad"": """ & quantity & """,
                              ""Estado_Calidad"": ""A"",
                              ""Lote"": """",
                              ""Caducidad"": """",
                              ""Almacen"": """",
                              ""Precio"": """",
                              ""Numero_Serie"": """",
                              ""Det_Docto_Anexo"": """",
                              ""Det_Docto1_Anexo"": """",
                              ""Det_Docto2_Anexo"": """",
                              ""Det_Docto3_Anexo"": """",
                              ""Det_Docto4_Anexo"": """",
                              ""Det_Docto5_Anexo"": """",
                              ""Det_Docto6_Anexo"": """",
                              ""Det_Docto7_Anexo"": """",
                              ""Det_Docto8_Anexo"": """",
                              ""Det_Docto9_Anexo"": """",
                              ""Det_Docto10_Anexo"": """"                                    
                            }
                          ]
                        }
                      ]
                    }"
            Using requestStream As System.IO.Stream = Request.GetRequestStream
                ' The length is the UTF-8 byte count, not the character count, so accented text
                ' such as "México" is written in full.
                requestStream.Write(System.Text.Encoding.UTF8.GetBytes(jsonString), 0, System.Text.Encoding.UTF8.GetBytes(jsonString).Count)
            End Using
            ' GetResponse throws a WebException for non-success status codes, which lands in the
            ' Catch below.
            Response = CType(Request.GetResponse, HttpWebResponse)
            Dim _
                responseStream As _
                    System.IO.StreamReader =
                    New System.IO.StreamReader(Response.GetResponseStream)
            respuestaTexto = responseStream.ReadToEnd
            responseStream.Close()
            Response.Close()
            Dim jsonRespuesta As String = respuestaTexto
            ' If the body is the JSON literal null, DeserializeObject returns Nothing and the next
            ' line throws, turning the call into a False result.
            Dim respuestaObj As MerchantBLLWPF.Modelos.clsRespuestaMikels = JsonConvert.DeserializeObject(Of MerchantBLLWPF.Modelos.clsRespuestaMikels)(jsonRespuesta)
            TransactionCode = respuestaObj.TransactionCode
            Return True
        Catch ex As Exception
            ' The logged request is the JSON built so far. It is empty if the failure happened
            ' before the body was built, and it contains no password tag, so the masking in
            ' _addRequestTrack changes nothing here.
            _addRequestTrack(jsonString, ex.ToString(), doctoReferencia, sale_order_id, "Mikels")
            Dim row As String() = New String() {sale_order_id, "ERROR", ex.ToString()}
            WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds the SOAP body as a string, posts it to ENDPOINT_ONESTMIKELS, and treats only a
    ''' codigoDeError of "E-0" as success. Every response that arrives is recorded in pcg_request
    ''' before it is parsed.
    ''' </summary>
    Public Function _sendMikels1(ByVal doctoReferencia, ByVal quantity, ByVal codebar, tracking_number_base64, ByVal sale_order_id, ByVal seller_sku, ByVal tracking_number)
        Dim xmlDoc As New System.Xml.XmlDocument()
        Dim xmlResponse As System.Xml.XmlDocument

        Dim oRequest As System.Net.WebRequest
        Dim oResponse As System.Net.WebResponse
        Dim oReader As System.IO.Stream
        Dim oreader2 As System.IO.StreamReader
        Dim data As Byte()
        Dim output As String

        Dim xmlRaw As String = "<env:Envelope xmlns:env=""http://schemas.xmlsoap.org/soap/envelope/"" xmlns:tns=""http://servidor.ws.onestapi.onest.com/"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><env:Header/><env:Body><tns:CREAR_PEDIDO><arg0>"
        xmlRaw += "<login>USER_PLACEHOLDER</login>"
        xmlRaw += "<password>PASSWORD_PLACEHOLDER</password>"
        xmlRaw += "<cuentaId>130</cuentaId>"
        xmlRaw += "<bodegaId>1</bodegaId>"
        xmlRaw += "<pedidos>"
        xmlRaw += "<destinoClave>TIENDMAX18</destinoClave>"
        xmlRaw += "<destinoCiudad>Mexico DF</destinoCiudad>"
        xmlRaw += "<destinoCodigoPostal>01000</destinoCodigoPostal>"
        xmlRaw += "<destinoColonia>Colonia Norte</destinoColonia>"
        xmlRaw += "<destinoDireccion>Calle Uno 100</destinoDireccion>"
        ' SecurityElement.Escape turns <, >, &, " and ' into entities, so caller text cannot break
        ' the XML structure.
        xmlRaw = xmlRaw & "<anexo2>" & System.Security.SecurityElement.Escape(Convert.ToString(tracking_number)) & "</anexo2>" '**** Tracking FEDEX para mikels
        ' Day-first text from the invariant culture, used for both the document date and its
        ' validity date.
        Dim fechaDocto As String = Date.Now.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
        xmlRaw += "<doctoFecha>" & fechaDocto & "</doctoFecha>"
        xmlRaw += "<doctoFechaVigencia>" & fechaDocto & "</doctoFechaVigencia>"
        xmlRaw = xmlRaw & "<doctoReferencia>MKZ" & System.Security.SecurityElement.Escape(Convert.ToString(doctoReferencia)) & "</doctoReferencia>" '*** No de PO
        xmlRaw += "<destinoNombre>Tiendamax</destinoNombre>"
        xmlRaw += "<destinoContacto>Tiendamax</destinoContacto>"
        xmlRaw += "<destinoEstado>Mexico DF</destinoEstado>"
        xmlRaw += "<observaciones/>"
        xmlRaw += "<tipoDocto>21</tipoDocto>"
        xmlRaw += "<clienteClave>TIENDMAX18</clienteClave>"
        xmlRaw += "<clienteNombre>Carlos</clienteNombre>"
        ' tracking_number_base64 and, below, quantity are inserted without escaping, unlike the
        ' other caller values.
        xmlRaw = xmlRaw & "<etiqueta>" & tracking_number_base64 & "</etiqueta>"
        xmlRaw += "<detallesPedido>"
        xmlRaw = xmlRaw & "<cantidadSolicitada>" & quantity & "</cantidadSolicitada>"
        xmlRaw += "<claveLinea>1</claveLinea>"
        xmlRaw = xmlRaw & "<claveProducto>" & System.Security.SecurityElement.Escape(Convert.ToString(codebar)) & "</claveProducto>"
        ' The detail line repeats the same MKZ-prefixed reference used in the order header.
        xmlRaw = xmlRaw & "<doctoReferencia>MKZ" & System.Security.SecurityElement.Escape(Convert.ToString(doctoReferencia)) & "</doctoReferencia>"
        xmlRaw += "<unidadMedida>2</unidadMedida>"
        xmlRaw = xmlRaw & "<anexo6>" & System.Security.SecurityElement.Escape(Convert.ToString(seller_sku)) & "</anexo6>"
        xmlRaw += "<anexo7>1</anexo7>"
        xmlRaw += "<anexo3></anexo3>"
        xmlRaw += "<claveCaja>1</claveCaja>"
        xmlRaw += "<claveEdoCalidad>1</claveEdoCalidad>"
        xmlRaw += "<tipoDocto>1</tipoDocto>"
        xmlRaw += "<lote>1</lote>"
        xmlRaw += "</detallesPedido>"
        xmlRaw += "<anexo1>Fedex</anexo1>"
        xmlRaw += "<anexo4>standard</anexo4>"
        xmlRaw += "<anexo5>5550100000</anexo5>"
        xmlRaw += "</pedidos>"
        xmlRaw += "</arg0>"
        xmlRaw += "</tns:CREAR_PEDIDO></env:Body></env:Envelope>"
        Dim row As String()

        Try
            ' The bytes are computed once so that ContentLength matches the exact UTF-8 body
            ' written below.
            data = System.Text.UTF8Encoding.UTF8.GetBytes(xmlRaw)

            ' ServicePointManager settings are process-wide, so this callback also governs later
            ' HTTPS requests made elsewhere in the process, including _sendMikelsRest.
            System.Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf ValidateServerCertificate

            ' Unlike the REST path, the endpoint lookup is inside the Try, so a failed query is
            ' logged and returns False.
            Dim sql As New MySqlConnector.MySqlCommand
            sql.CommandText = "SELECT `value` from m_configuration where `name` = 'ENDPOINT_ONESTMIKELS';"
            Dim endpoint As String = _execScalar(sql)

            oRequest = System.Net.WebRequest.Create(endpoint)
            ' An empty SOAPAction header is still sent, because SOAP 1.1 expects the header to be
            ' present.
            oRequest.Headers.Add("SOAPAction", "")
            oRequest.ContentType = "text/xml; charset=utf-8"
            oRequest.ContentLength = data.Length
            oRequest.Method = "POST"

            oReader = oRequest.GetRequestStream
            oReader.Write(data, 0, data.Length)
            oReader.Close()
            oResponse = oRequest.GetResponse

            oReader = oResponse.GetResponseStream
            oreader2 = New System.IO.StreamReader(oReader)
            output = oreader2.ReadToEnd
            oreader2.Close()
            oResponse.Close()
            ' The response is logged before parsing. If LoadXml or the lookup below throws, the
            ' general Catch adds a second pcg_request row for the same order.
            _addRequestTrack(xmlRaw, output, doctoReferencia, sale_order_id, "Mikels")
            xmlResponse = New System.Xml.XmlDocument
            xmlResponse.LoadXml(output)
            ' XmlNodeList.Item returns Nothing when no codigoDeError element exists, so .InnerXml
            ' throws and the call ends in the general Catch with False.
            Dim code As String = xmlResponse.GetElementsByTagName("codigoDeError").Item(0).InnerXml
            ' Any other code, for example "E-5", is shown in the grid as the error detail without
            ' the full response.
            If code <> "E-0" Then
                row = New String() {sale_order_id, "ERROR", code}
                WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row)
                Return False
            End If
            Return True
        Catch ex As System.Net.WebException
            _addRequestTrack(xmlRaw, ex.ToString(), doctoReferencia, sale_order_id, "Mikels")
            row = New String() {sale_order_id, "ERROR", ex.ToString()}
            WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row)
            Return False
        Catch ex As Exception
            _addRequestTrack(xmlRaw, ex.ToString(), doctoReferencia, sale_order_id, "Mikels")
            row = New String() {sale_order_id, "ERROR", ex.ToString()}
            WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Inserts one audit row into pcg_request, with the database server's NOW() as the creation
    ''' time. Callers pass the order reference as purchase_order_id.
    ''' </summary>
    Private Sub _addRequestTrack(ByVal request_str, ByVal response_str, ByVal purchase_order_id, ByVal sale_order_id, ByVal source)
        Dim sql As New MySqlConnector.MySqlCommand
        sql.CommandText = "INSERT INTO `pcg_request` (`request_str`, `response_str` , `purchase_order_id`, `sale_order_id`, `date_created`, `source`) VALUES (@request_str, @response_str, @purchase_order_id, @sale_order_id, NOW(), @source);"
        ' The non-greedy pattern masks each password element separately:
        ' "<password>abc</password>" becomes "<password>****</password>". If(x, "") turns Nothing
        ' into an empty string before CStr.
        sql.Parameters.AddWithValue("@request_str", System.Text.RegularExpressions.Regex.Replace(CStr(If(request_str, "")), "<password>.*?</password>", "<password>****</password>"))
        sql.Parameters.AddWithValue("@response_str", CStr(If(response_str, "")))
        sql.Parameters.AddWithValue("@purchase_order_id", CStr(If(purchase_order_id, "")))
        sql.Parameters.AddWithValue("@sale_order_id", CStr(If(sale_order_id, "")))
        sql.Parameters.AddWithValue("@source", CStr(If(source, "")))
        ' _InsertUpdateData runs the command, and an exception from the insert reaches the caller,
        ' including from inside the Catch blocks above.
        _InsertUpdateData(sql)
    End Sub
End Module
