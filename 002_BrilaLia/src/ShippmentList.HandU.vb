' Requests a shipping label from the HandU carrier endpoint, stores the tracking number and
' returned document, and manages the carrier quote grid. _handU_label reads warehouse, product and
' sale-order rows plus credentials and URL from MySQL through _GetDataSet, _GetDataTable and
' _execScalar. It builds the JSON body by concatenation, with every database value escaped by
' _jsonText, then POSTs it and parses the reply. On acceptance it writes three database records,
' and it logs the exchange through _addRequestTrack. _handu_nacional_quote adds a HandU row to
' DataGridViewSrEnvios when the weight and zipcode qualify, and _getCheaper then highlights the
' lowest total_pricing row in that same grid.
Imports System.IO
Imports System.Net
Imports System.Text
Imports MySqlConnector
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Partial Public Class ShippmentList
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Returns True or False boxed as Object, plus a message box to the user. Inputs come partly
    ''' from parameters (amount becomes shipment_cost) and partly from form controls: the warehouse
    ''' combo, ProductIdLbl and SaleOrderDetailForm.QuantityTxt. Everything up to the Try block runs
    ''' unguarded, so a failed query, empty result or bad conversion there propagates to the caller
    ''' instead of reaching the Catch below.
    ''' </summary>
    Public Function _handU_label(sale_order_id, id_rate, amount) As Object
        Dim _response As HttpWebResponse
        Dim _responseData As String

        Dim commandWareHouse As MySqlCommand = New MySqlCommand()
        Dim commandProduct As MySqlCommand = New MySqlCommand()
        Dim commandSaleOrder As MySqlCommand = New MySqlCommand()
        Dim commandAux As MySqlCommand = New MySqlCommand()

        ' Needs a selected warehouse; SelectedValue is Nothing otherwise and ToString throws.
        Dim warehouse_id As String = ShipmentFormCB.SelectedValue.ToString
        Dim product_sku As String = ProductIdLbl.Text

        commandWareHouse.CommandText = "select * from warehouse where warehouse_id = @warehouse_id;"
        commandWareHouse.Parameters.AddWithValue("@warehouse_id", warehouse_id)
        commandProduct.CommandText = "select product_id,product_name,weight,height,width,length,seller_sku,is_kit from product where product_id = @product_id;"
        commandProduct.Parameters.AddWithValue("@product_id", product_sku)
        commandSaleOrder.CommandText = "SELECT
            a.sale_order_id,
            a.shipping_recipient,
            a.shipping_address1,
            a.shipping_address2,
            a.shipping_city,
            a.shipping_state,
            a.shippinig_statecode,
            a.shipping_zipcode,
            a.shipping_neighborhood,
            a.shipping_municipality,
            a.shipping_phone,
            a.shipping_cost,
            a.comments
            FROM
            sale_order_header AS a
            WHERE
            a.sale_order_id = @sale_order_id;"
        commandSaleOrder.Parameters.AddWithValue("@sale_order_id", sale_order_id)

        Dim warehouse_info As DataSet = _GetDataSet(commandWareHouse, "info_from")
        Dim product_info As DataTable = _GetDataTable(commandProduct)
        Dim client_info As DataSet = _GetDataSet(commandSaleOrder, "info_to")
        ' The quantity text is converted implicitly to Integer, so non-numeric text throws here.
        Dim product_qty As Integer = SaleOrderDetailForm.QuantityTxt.Text
        ' commandAux is reused for every scalar lookup and later write; it has no parameters yet,
        ' so only the CommandText changes between lookups.
        commandAux.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_HANDU_USER';"
        Dim HanduUser As String = _execScalar(commandAux)
        commandAux.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_HANDU_PASS';"
        Dim HanduPass As String = _execScalar(commandAux)


        ' Each Rows(0) assumes its query returned at least one row. The contenido field joins
        ' seller_sku, product_id and quantity, e.g. "AB-1, 77, 2". Values go through _jsonText so
        ' a quote or backslash in an address cannot break the JSON.
        Dim data As String = "{
            ""Usuario"": """ & _jsonText(HanduUser) & """,
            ""Password"": """ & _jsonText(HanduPass) & """,
            ""parameters"": [
                {
                    ""registro"": """ & DateTime.Now.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & """,
                    ""remitente"": """ & _jsonText(warehouse_info.Tables(0).Rows(0)("contact_name")) & """,
                    ""compania"": """ & _jsonText(warehouse_info.Tables(0).Rows(0)("company")) & """,
                    ""direccion"": """ & _jsonText(warehouse_info.Tables(0).Rows(0)("address_1")) & """,
                    ""num_ext"": """ & "--" & """,
                    ""num_int"": """ & "--" & """,
                    ""colonia"": """ & _jsonText(warehouse_info.Tables(0).Rows(0)("address_2")) & """,
                    ""municipio"": """ & _jsonText(warehouse_info.Tables(0).Rows(0)("address_2")) & """,
                    ""entidad_fed"": """ & _jsonText(warehouse_info.Tables(0).Rows(0)("state")) & """,
                    ""ciudad"": """ & _jsonText(warehouse_info.Tables(0).Rows(0)("city")) & """,
                    ""cp"": """ & _jsonText(warehouse_info.Tables(0).Rows(0)("zipcode")) & """,
                    ""telefono"": """ & _jsonText(warehouse_info.Tables(0).Rows(0)("contact_phone")) & """,
                    ""email"": """ & _jsonText(warehouse_info.Tables(0).Rows(0)("contact_email")) & """,
                    ""referencias"": """ & "NA" & """,
                    ""destinatario"": """ & _jsonText(client_info.Tables(0).Rows(0)("shipping_recipient")) & """,
                    ""compania_dest"": """ & "NA" & """,
                    ""direc_dest"": """ & _jsonText(client_info.Tables(0).Rows(0)("shipping_address1")) & """,
                    ""num_ext_dest"": """ & _jsonText(client_info.Tables(0).Rows(0)("shipping_address2")) & """,
                    ""num_int_dest"": """ & "" & """,
                    ""colonia_dest"": """ & _jsonText(client_info.Tables(0).Rows(0)("shipping_neighborhood")) & """,
                    ""municipio_dest"": """ & _jsonText(client_info.Tables(0).Rows(0)("shipping_municipality")) & """,
                    ""ent_fed_dest"": """ & _jsonText(client_info.Tables(0).Rows(0)("shipping_state")) & """,
                    ""ciudad_dest"": """ & _jsonText(client_info.Tables(0).Rows(0)("shipping_city")) & """,
                    ""cp_dest"": """ & _jsonText(client_info.Tables(0).Rows(0)("shipping_zipcode")) & """,
                    ""telefono_dest"": """ & _jsonText(client_info.Tables(0).Rows(0)("shipping_phone")) & """,
                    ""email_dest"": """ & _jsonText(warehouse_info.Tables(0).Rows(0)("contact_email")) & """,
                    ""referencias_dest"": """ & _jsonText(client_info.Tables(0).Rows(0)("comments")) & """,
                    ""sku"": """ & _jsonText(product_info.Rows(0)("seller_sku")) & """,
                    ""contenido"": """ & _jsonText(product_info.Rows(0)("seller_sku") & ", " & product_info.Rows(0)("product_id") & ", " & product_qty) & """,
                    ""largo"": """ & _jsonText(product_info.Rows(0)("length")) & """,
                    ""ancho"": """ & _jsonText(product_info.Rows(0)("width")) & """,
                    ""alto"": """ & _jsonText(product_info.Rows(0)("height")) & """,
                    ""peso_real"": """ & _jsonText(product_info.Rows(0)("weight")) & """,
                    ""valor"": ""2449.00""
                }
            ]
        }"
        ' Builds a copy for logging with the password masked by matching the exact escaped text
        ' and spacing used in the template above; if the template's spacing around "Password"
        ' changes, the mask stops matching and the real password is logged.
        Dim logData As String = data.Replace("""Password"": """ & _jsonText(HanduPass) & """", """Password"": ""****""")

        commandAux.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_HANDULABEL';"
        Dim url As String = _execScalar(commandAux)
        Dim request As HttpWebRequest = HttpWebRequest.Create(url)

        Try
            request = HttpWebRequest.Create(url)
            request.Method = "POST"
            request.ContentType = "application/json"
            Using reqStream As Stream = request.GetRequestStream()
                ' The length passed is the UTF-8 byte count, not the character count, so accented
                ' characters in names and addresses are sent in full.
                reqStream.Write(System.Text.Encoding.UTF8.GetBytes(data), 0, System.Text.Encoding.UTF8.GetBytes(data).Count)
            End Using
            ' GetResponse throws a WebException for non-success HTTP statuses, which lands in the
            ' Catch block.
            _response = request.GetResponse()
            Using sr As StreamReader = New StreamReader(_response.GetResponseStream())
                _responseData = sr.ReadToEnd()
            End Using
            _response.Close()

            Dim varResponse As String = _responseData
            Dim jsonOBJ As JObject = JObject.Parse(varResponse)
            ' Reads the status of the first order in the reply; if that path is absent the result
            ' is Nothing and the Else branch reports it.
            Dim respo As String = jsonOBJ.SelectToken("ordenes[0].s_storden")

            If respo = "ACEPTADA" Or respo = "Acceso correcto" Then
                Dim guia As String = jsonOBJ.SelectToken("ordenes[0].num_guia")
                Dim document As String = jsonOBJ.SelectToken("pdfbase64")
                guia = jsonOBJ.SelectToken("ordenes[0].num_guia")
                ' Len of Nothing is 0, so a missing pdfbase64 is rejected the same as a short one.
                ' This early return shows an error but skips the _addRequestTrack log.
                If Len(document) < 100 Then
                    MsgBox("No se pudo generar guia: Documento Vacio", MsgBoxStyle.Critical, "Error")
                    Return False
                End If

                ' Three writes follow in order: the tracking row with the base64 document, the
                ' tracking number on the order header, then the label record with cost and user.
                ' Parameters are cleared before each because commandAux is shared.
                commandAux.CommandText = "INSERT INTO sale_order_tracking_number (sale_order_id,tracking_number,tracking_base64,date_created) VALUES(@sale_order_id, @tracking_number, @tracking_base64,NOW());"
                commandAux.Parameters.Clear()
                commandAux.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                commandAux.Parameters.AddWithValue("@tracking_number", guia)
                commandAux.Parameters.AddWithValue("@tracking_base64", document)
                _InsertUpdateData(commandAux)

                commandAux.CommandText = "UPDATE sale_order_header SET tracking_number = @tracking_number WHERE sale_order_id = @sale_order_id"
                commandAux.Parameters.Clear()
                commandAux.Parameters.AddWithValue("@tracking_number", guia)
                commandAux.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                _InsertUpdateData(commandAux)

                ' Carrier name, service type and shipment_type 1 are fixed for every label created
                ' here.
                commandAux.CommandText = "INSERT INTO shipping_label_info (sale_order_id,tracking_number,carrier_name,service_type,shipment_cost,shipment_type,user_id,date_created) 
                    VALUES(@sale_order_id,@tracking_number,'HandU','Terrestre',@shipment_cost,1,@user_id, NOW());"
                commandAux.Parameters.Clear()
                commandAux.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                commandAux.Parameters.AddWithValue("@tracking_number", guia)
                commandAux.Parameters.AddWithValue("@shipment_cost", amount)
                commandAux.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
                _InsertUpdateData(commandAux)


                SaleOrderDetailForm.TrackingNumberTxt.Text = guia
                MsgBox("Se creo correctamente la guia para este pedido: " & guia, MsgBoxStyle.Information, "Aviso")
                ' Logs the masked request and the raw reply, keyed by the order id shown on
                ' SaleOrderDetailForm; the failure branches below log the same way.
                _addRequestTrack(logData, _responseData, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch HandU")
                Return True
            Else
                MsgBox("Ocurrio un error al crear guia: " & vbNewLine & respo, MsgBoxStyle.Critical, "Error")
                _addRequestTrack(logData, _responseData, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch HandU")
                Return False
            End If

        Catch ex As Exception
            ' Closing the error response releases its connection. The exception message then
            ' stands in for the reply text in the log.
            If TypeOf ex Is WebException AndAlso DirectCast(ex, WebException).Response IsNot Nothing Then DirectCast(ex, WebException).Response.Close()
            _responseData = ex.Message
            MsgBox("Ocurrio un error desconocido: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Error")
            _addRequestTrack(logData, _responseData, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch HandU")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' JsonConvert.ToString returns a quoted JSON string literal; dropping the first and last
    ''' characters leaves only the escaped content for placing between the template's own quotes.
    ''' For example, He said "hi" becomes He said \"hi\". Convert.ToString turns Nothing or DBNull
    ''' into an empty string.
    ''' </summary>
    Private Function _jsonText(value As Object) As String
        Dim quoted As String = JsonConvert.ToString(Convert.ToString(value))
        Return quoted.Substring(1, quoted.Length - 2)
    End Function

    ''' <summary>
    ''' Runs only when the grid has more than one row. Spaces are stripped before the implicit
    ''' Decimal conversion, e.g. "1 250.00" becomes 1250.00. A price of 0 counts as "nothing chosen
    ''' yet", so a later nonzero row replaces it. Because the comparison is strict, ties keep the
    ''' earlier row: prices 120, 95, 95 select index 1.
    ''' </summary>
    Public Sub _getCheaper()
        Dim selectedItemId As Integer = 0
        Dim cheaperPrice As Decimal = 0
        Dim currentPrice As Decimal = 0
        If DataGridViewSrEnvios.Rows.Count > 1 Then
            For i As Integer = 0 To DataGridViewSrEnvios.Rows.Count - 1
                currentPrice = DataGridViewSrEnvios.Rows(i).Cells("total_pricing").Value.ToString().Replace(" ", String.Empty)

                If cheaperPrice <> 0 Then
                    If currentPrice < cheaperPrice Then
                        cheaperPrice = currentPrice
                        selectedItemId = i
                    End If
                Else
                    cheaperPrice = currentPrice
                    selectedItemId = i
                End If
            Next
            DataGridViewSrEnvios.Rows(selectedItemId).DefaultCellStyle.BackColor = Color.LightGreen
        End If
    End Sub

    ''' <summary>
    ''' Quotes from the product weight and destination zipcode only; the row is added when the
    ''' weight falls in a price band and the zipcode is covered.
    ''' </summary>
    Private Sub _handu_nacional_quote(sale_order_id, info_to, info_from, info_product)
        Dim command1 As MySqlCommand = New MySqlCommand()
        Dim weight As Double = info_product.Tables(0).Rows(0)("weight")
        Dim zipcode As String = info_to.Tables(0).Rows(0)("shipping_zipcode")
        Dim price As Double = 0
        Dim service As Boolean = False

        ' A weight outside every band leaves price at 0, and no quote is added. That includes
        ' weights of 0 or less and above 200. For example, a weight of 12 or 5.5 prices at 180.
        If weight > 0 And weight <= 5 Then
            price = 130
        ElseIf weight > 5 And weight <= 20 Then
            price = 180
        ElseIf weight > 20 And weight <= 40 Then
            price = 245
        ElseIf weight > 40 And weight <= 60 Then
            price = 380
        ElseIf weight > 60 And weight <= 100 Then
            price = 530
        ElseIf weight > 100 And weight <= 150 Then
            price = 620
        ElseIf weight > 150 And weight <= 200 Then
            price = 760
        End If

        If price <> 0 Then
            Dim cont As Integer
            ' Because of GROUP BY, an uncovered zipcode produces no row at all rather than a count
            ' of 0; only a positive count enables the service.
            command1.CommandText = "SELECT count(*) as cont FROM zipcode_coverage WHERE zipcode = @zipcode AND carrier_id=20 GROUP BY zipcode;"
            command1.Parameters.AddWithValue("@zipcode", zipcode)
            cont = _execScalar(command1)
            If cont > 0 Then
                service = True
            Else
                service = False
            End If
            If service = True Then
                ' The array initializer converts False and the Double price to strings, e.g. 180
                ' becomes "180". The values fill the grid columns in order.
                Dim row As String() = New String() {False, "HANDU-NAL", "Terrestre", "3", price, "x6"}
                DataGridViewSrEnvios.Rows.Add(row)
            End If
        End If
    End Sub
End Class
