' Creates a shipping label for one sale order through a REST shipping API and records the result.
' `_enviame_label` gathers warehouse, product, recipient and price data from MySQL and derives a
' volume and a cleaned delivery note. It posts a hand-built JSON order and, on a CREATED status,
' downloads the PDF label and stores it. It then writes the tracking number to three tables and
' updates the detail form. `_enviame_getLabel_Base64` is called with the returned identifier and
' posts it to a second configured endpoint that returns labels.
Imports MerchantBLLWPF.Modelos
Imports MerchantBLLWPF.wsRedPack
Partial Public Class ShippmentList
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Returns True only after a label is stored. It returns False when the status is not CREATED,
    ''' when the downloaded document is too short, or when any exception occurs. The exception case
    ''' shows a message box and logs the request.
    ''' </summary>
    Private Function _enviame_label(id_rate, sale_order_id, carrier_name, service_type, amount, noPackage)
        Dim Message, Request, skuService As String
        Dim cmd As New MySqlConnector.MySqlCommand
        Dim cmd_warehouse As New MySqlConnector.MySqlCommand
        Dim cmd_product As New MySqlConnector.MySqlCommand
        Dim cmd_sale_order As New MySqlConnector.MySqlCommand
        ' Starts empty so the catch block can log it even when the failure happens before the JSON
        ' body is built.
        Request = ""
        Dim warehouseId As String = Me.ShipmentFormCB.SelectedValue.ToString()
        Dim prodId As String = Me.ProductIdLbl.Text
        cmd_warehouse.CommandText = "select * from warehouse where warehouse_id = @warehouseId;"
        cmd_warehouse.Parameters.AddWithValue("@warehouseId", warehouseId)
        cmd_product.CommandText = "select product_id,product_name,weight,height,width,length,seller_sku,is_kit from product where product_id = @productId;"
        cmd_product.Parameters.AddWithValue("@productId", prodId)
        cmd_sale_order.CommandText = "CALL SP_Merch_Get_Shippment_Info(@saleOrderId)"
        cmd_sale_order.Parameters.AddWithValue("@saleOrderId", sale_order_id)
        ' Each lookup below reads only Rows(0), so the warehouse, product and recipient are each
        ' expected to exist as at least one row.
        Dim dsWarehouse As DataSet = ModelMain._GetDataSet(cmd_warehouse, "info_from")
        Dim dataproduct As DataTable
        Dim dsInfoRecipient As DataSet
        dataproduct = ModelMain._GetDataTable(cmd_product)
        dsInfoRecipient = ModelMain._GetDataSet(cmd_sale_order, "info_to")
        Dim dtSaleOrder As DataTable
        Dim qty As Integer = SaleOrderDetailForm.QuantityTxt.Text
        Dim volumen_weight As Double
        'volume weight
        ' factor de volumen
        Dim largo As Double
        Dim ancho As Double
        Dim alto As Double
        ' Each dimension comes from the stored procedure row and is divided by 100. For example,
        ' 50, 40 and 30 become 0.5, 0.4 and 0.3, and their product is 0.06.
        largo = Double.Parse(dsInfoRecipient.Tables(0).Rows(0)("length").ToString) / 100
        ancho = Double.Parse(dsInfoRecipient.Tables(0).Rows(0)("width").ToString) / 100
        alto = Double.Parse(dsInfoRecipient.Tables(0).Rows(0)("height").ToString) / 100
        ' The default volume rounds the product times 400. With 0.06 this gives 24. "SEC" keeps
        ' the raw product of 0.06, and "COO" divides the rounded figure by 100, giving 0.24.
        volumen_weight = Math.Round((largo * ancho * alto * 400), 0)
        If (id_rate = "SEC") Then
            volumen_weight = (largo * ancho * alto)
        ElseIf (id_rate = "COO") Then
            volumen_weight = Math.Round((largo * ancho * alto * 400), 0) / 100
        End If

        Dim serviceTypeText As String = CStr(service_type)
        If serviceTypeText Is Nothing Then serviceTypeText = ""
        ' Only the text before the first space is kept, so "Express 24h" becomes "Express".
        Dim integerService As String() = serviceTypeText.Split(" "c)
        Dim tmpService As String = integerService(0)
        Dim streetRecipient As String = dsInfoRecipient.Tables(0).Rows(0)("comments").ToString.Trim.Replace(Chr(13), "").Replace(Chr(10), "")
        ' FormD decomposition splits accented letters into a base letter and a mark. The regex
        ' then drops the marks along with any other non-alphanumeric character except space, so
        ' "Ñuñoa #5" becomes "Nunoa 5".
        Dim pStreetRecipient As String = tmpService.Normalize(System.Text.NormalizationForm.FormD)
        Dim cleanRegex As New System.Text.RegularExpressions.Regex("[^a-zA-Z0-9 ]")
        Dim serviceString As String = cleanRegex.Replace(pStreetRecipient, "")

        Dim pCommentEnvio As String = streetRecipient.Normalize(System.Text.NormalizationForm.FormD)
        Dim commentEnvio As String = cleanRegex.Replace(pCommentEnvio, "")
        ' The recipient comment is capped at 100 characters after cleaning.
        If commentEnvio.Length > 100 Then
            commentEnvio = commentEnvio.Substring(0, 100)
        End If
        ' The command and its parameters are reused for every later query and write. @saleOrderId
        ' is added once here and serves all of them, so parameters must be added before the
        ' statement that first needs them.
        cmd.Parameters.AddWithValue("@saleOrderId", sale_order_id)
        cmd.CommandText = "select quantity, unit_price_tax_exc from sale_order_detail where sale_order_id = @saleOrderId;"
        dtSaleOrder = ModelMain._GetDataTable(cmd)

        Dim totalOrderPrice As Object
        ' The price uses only the first detail row: quantity 2 at 15.5 gives 31.
        totalOrderPrice = dtSaleOrder.Rows(0)("quantity") * dtSaleOrder.Rows(0)("unit_price_tax_exc")
        ' If that price is zero, the header's tax-inclusive total is used instead. If the header
        ' total is also zero, the price falls back to 1000.
        If totalOrderPrice Is Nothing OrElse totalOrderPrice = 0 Then
            cmd.CommandText = "select total_price_tax_inc from sale_order_header where sale_order_id = @saleOrderId;"
            dtSaleOrder = ModelMain._GetDataTable(cmd)
            totalOrderPrice = If(dtSaleOrder.Rows(0)("total_price_tax_inc") Is Nothing OrElse dtSaleOrder.Rows(0)("total_price_tax_inc") = 0, 1000, dtSaleOrder.Rows(0)("total_price_tax_inc"))
        End If

        cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_ENVIAME-SELLER-COLOMBIA';"
        Dim endpointADV As String
        endpointADV = ModelMain._execScalar(cmd)
        cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENPOINT _ENVIAME_APIKEY-COLOMBIA';"
        Dim api_key_enviame_colombia As String
        api_key_enviame_colombia = ModelMain._execScalar(cmd)

        Try
            Dim clientRest As RestSharp.RestClient = New RestSharp.RestClient(endpointADV)
            Dim requestRest As RestSharp.RestRequest = New RestSharp.RestRequest("", RestSharp.Method.POST, RestSharp.DataFormat.Json)

            requestRest.AddHeader("api-key", api_key_enviame_colombia)
            ' Free-text fields go through JsonConvert.ToString, which adds quotes and escapes
            ' them. commentEnvio is placed inside literal quotes without escaping, because
            ' cleaning has already reduced it to letters, digits and spaces. Weight and volume are
            ' sent as quoted strings. order_price uses invariant culture so its decimal separator
            ' is a dot. imported_id is the sale order id followed by "/1".
            Request = "{
                        ""shipping_order"" :  {
		                    ""n_packages"": " & noPackage & ",
		                    ""content_description"": " & Newtonsoft.Json.JsonConvert.ToString((dataproduct.Rows(0)("product_name").ToString.Trim.Replace(Chr(13), "").Replace(Chr(10), "")).Replace("'", "")) & ",
		                    ""imported_id"": """ & sale_order_id & "/1"",
		                    ""order_price"": " & Convert.ToString(totalOrderPrice, System.Globalization.CultureInfo.InvariantCulture) & ",
		                    ""weight"": """ & dataproduct.Rows(0)("weight") & """,
		                    ""volume"": """ & volumen_weight & """,
		                    ""type"": ""delivery""
	                    },
	                    ""shipping_origin"": {
		                    ""warehouse_code"": ""ClicOH""
	                    },
	                    ""shipping_destination"": {
		                    ""customer"": {
			                    ""name"": " & Newtonsoft.Json.JsonConvert.ToString(dsInfoRecipient.Tables(0).Rows(0)("shipping_recipient").ToString.Trim.Replace(Chr(13), "").Replace(Chr(10), "")) & ",
                                 ""email"": """",
			                    ""phone"": " & Newtonsoft.Json.JsonConvert.ToString(dsInfoRecipient.Tables(0).Rows(0)("shipping_phone").ToString.Trim.Replace(Chr(13), "").Replace(Chr(10), "")) & "
			                   
		                    },
		                    ""delivery_address"": {
                                    ""home_address"": {
                                        ""level1"": " & Newtonsoft.Json.JsonConvert.ToString(dsInfoRecipient.Tables(0).Rows(0)("shipping_state").ToString.Trim.Replace(Chr(13), "").Replace(Chr(10), "")) & ",
                                        ""place"": " & Newtonsoft.Json.JsonConvert.ToString(dsInfoRecipient.Tables(0).Rows(0)("shipping_city").ToString.Trim.Replace(Chr(13), "").Replace(Chr(10), "")) & ",
                                        ""full_address"": " & Newtonsoft.Json.JsonConvert.ToString(dsInfoRecipient.Tables(0).Rows(0)("shipping_address1").ToString.Trim.Replace(Chr(13), "").Replace(Chr(10), "") & " " & dsInfoRecipient.Tables(0).Rows(0)("shipping_address2").ToString.Trim.Replace(Chr(13), "").Replace(Chr(10), "")) & ",
                                        ""information"": """ & commentEnvio & """
                                    }
		                    }
	                    },
	                    ""carrier"": {
		                    ""carrier_code"": """ & id_rate & """,
		                    ""carrier_service"": " & Newtonsoft.Json.JsonConvert.ToString(serviceTypeText) & ",
		                    ""tracking_number"": """"
	                    }
                    }"
            requestRest.AddJsonBody(Request)
            Dim responseRest As RestSharp.IRestResponse = clientRest.Execute(requestRest)
            Dim jsonResponse As String = responseRest.Content

            'Aqui con la respuesta convertirla a formato Json
            Dim objRespEnviame As clsRespEnviame = Newtonsoft.Json.JsonConvert.DeserializeObject(Of clsRespEnviame)(jsonResponse)
            ' Only the CREATED status code leads to label storage. Any other code returns False
            ' without a message.
            skuService = objRespEnviame.data.status.code
            If skuService = "CREATED" And skuService <> "ERROR" Then
                Dim trackingNumber As String
                Dim urlGuia As String
                Dim base64 As String
                trackingNumber = objRespEnviame.data.tracking_number
                urlGuia = objRespEnviame.data.label.PDF
                base64 = objRespEnviame.data.identifier
                Dim zpl As String = objRespEnviame.data.label.ZPL
                Dim client1 As New System.Net.WebClient
                Dim bytes() As Byte
                ' The label PDF is fetched from the returned URL and kept as Base64 text.
                bytes = client1.DownloadData(urlGuia)
                Dim image As String = Convert.ToBase64String(bytes)
                Dim base64Raw As String = _enviame_getLabel_Base64(base64)
                ' A Base64 string shorter than 10 characters is treated as an empty document. The
                ' method aborts here, before any database write.
                If Len(image) < 10 Then
                    MsgBox("No se pudo generar guia: Documento Vacio", vbCritical, "Error")
                    Return False
                End If
                ' @trackingNumber is added once and used by both the tracking insert and the
                ' header update that follows.
                cmd.Parameters.AddWithValue("@trackingNumber", trackingNumber)
                cmd.Parameters.AddWithValue("@image", image)
                cmd.CommandText = "INSERT INTO sale_order_tracking_number (sale_order_id,tracking_number,tracking_base64,date_created) VALUES(@saleOrderId, @trackingNumber, @image,NOW());"
                ModelMain._InsertUpdateData(cmd)

                cmd.CommandText = "UPDATE sale_order_header SET tracking_number = @trackingNumber WHERE sale_order_id = @saleOrderId"
                ModelMain._InsertUpdateData(cmd)

                ' The label cost row is stored with shipment_type fixed at 1 and the user id read
                ' from the main window.
                cmd.Parameters.AddWithValue("@carrierName", CStr(carrier_name))
                cmd.Parameters.AddWithValue("@serviceType", CStr(service_type))
                cmd.Parameters.AddWithValue("@amount", amount)
                cmd.Parameters.AddWithValue("@userId", MDIParent1.UserID_lbl.Text)
                cmd.CommandText = "INSERT INTO shipping_label_info (sale_order_id, tracking_number, carrier_name, service_type, shipment_cost, shipment_type, user_id, date_created) VALUES(@saleOrderId,@trackingNumber,@carrierName,@serviceType,@amount,1,@userId, NOW());"
                ModelMain._InsertUpdateData(cmd)
                SaleOrderDetailForm.TrackingNumberTxt.Text = trackingNumber
                MsgBox("Se creo correctamente la guia para este pedido: " & trackingNumber, vbInformation, "Aviso")
                ' The raw request and response are logged only on success here. The catch block
                ' logs the request with the exception message instead.
                ModelMain._addRequestTrack(Request, jsonResponse, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch Colombia Enviame")
                Return True
            Else
                Return False

            End If

        Catch ex As Exception
            ' Any failure above ends here, including missing rows, parse errors, HTTP errors and a
            ' response without the expected fields.
            Message = ex.Message
            MsgBox("Ocurrio un error al crear guia: " & Environment.NewLine & ex.Message, vbCritical, "Error")
            ModelMain._addRequestTrack(Request, Message, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch Colombia Enviame")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Posts the given identifier to the labels endpoint as a one-item deliveries list, asking for
    ''' PDF output with three labels per page. On an exception it returns the exception message
    ''' text.
    ''' </summary>
    Private Function _enviame_getLabel_Base64(deliveries)
        Dim cmd As New MySqlConnector.MySqlCommand
        Dim message, request As String
        Dim base64Raw, responseJson As String
        Dim objClientHttp As System.Net.HttpWebRequest
        Dim response As System.Net.HttpWebResponse

        cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENPOINT_ENIAMELABELS-COLOMBIA';"
        Dim endpointADV As String
        endpointADV = ModelMain._execScalar(cmd)
        cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENPOINT _ENVIAME_APIKEY-COLOMBIA';"
        Dim api_key_enviame_colombia As String
        api_key_enviame_colombia = ModelMain._execScalar(cmd)

        Try

            ' The same API key setting as the label request is sent in the api-key header.
            objClientHttp = DirectCast(System.Net.WebRequest.Create(endpointADV), System.Net.HttpWebRequest)
            objClientHttp.Method = "POST"
            objClientHttp.Headers("api-key") = api_key_enviame_colombia
            objClientHttp.ContentType = "application/json"
            Dim enviame_x_array As Object
            enviame_x_array = "["
            ' The identifier is placed between brackets as is, so 12345 becomes [12345].
            enviame_x_array += deliveries
            enviame_x_array += "]"

            request = "{
                         ""deliveries"" : " & enviame_x_array & ",
                         ""type"": ""pdf"",
                         ""labelsPerPage"" : 3
                        }"

            Using streamOTputOjb = objClientHttp.GetRequestStream()
                ' The byte count comes from the UTF-8 encoding rather than from the string length,
                ' which keeps multi-byte characters from being cut off.
                streamOTputOjb.Write(System.Text.Encoding.UTF8.GetBytes(request), 0, System.Text.Encoding.UTF8.GetBytes(request).Count())
            End Using

            response = DirectCast(objClientHttp.GetResponse(), System.Net.HttpWebResponse)

            Using streamReaderEX As New System.IO.StreamReader(response.GetResponseStream())
                responseJson = streamReaderEX.ReadToEnd()
            End Using
            response.Close()

            Dim respEnviameLabels = Newtonsoft.Json.JsonConvert.DeserializeObject(Of MerchantBLLWPF.Modelos.clsResponseEnviameEtiquetas)(responseJson)

            Return base64Raw

        Catch ex As Exception
            ' An HTTP error response is closed before returning, so the connection it holds is
            ' released.
            If TypeOf ex Is System.Net.WebException AndAlso DirectCast(ex, System.Net.WebException).Response IsNot Nothing Then DirectCast(ex, System.Net.WebException).Response.Close()
            message = ex.Message
            Return message

        End Try
    End Function

End Class
