' Handles the label and waybill steps of this shipment form. Two private helpers call a courier
' REST API whose base URL and bearer key are read from m_configuration: one requests a base64
' label for a tracking number, the other posts the fiscal waybill (carta porte) for a shipment.
' CodigosCDMX checks a zip code against the zipcode_state table. The button handler reads the
' checked rate row, clears an automatic-process lock if the user agrees, maps the rate id to a
' carrier object, fills its Order and awaits CreateLabelAsync. Both helpers log what they sent
' through ModelMain._addRequestTrack.
Imports MerchantBLLWPF.wsRedPack
Imports System.Text
Imports System.Security.Cryptography
Imports RestSharp
Imports MerchantBLLWPF
Imports Telerik.WinControls.UI
Imports Telerik.WinControls
Imports MerchantBLLWinForm
Imports System.IO
Imports System.ComponentModel
Imports System.Web.Services.Protocols
Imports System.Runtime.Serialization.Json
Imports MerchantBLLWPF.Modelos
Imports System.Net
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json
Partial Public Class ShippmentList
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Returns the label as a base64 string, or the exception or error text when anything fails, so
    ''' the result is non-empty in both cases. tracking_number is placed unquoted inside the JSON
    ''' "counter" array, so it must already be a valid JSON value.
    ''' </summary>
    Private Function _99Minutos_getLabel_Base64(tracking_number) As String
        Dim base64Code As String = ""

        ' One command object is reused for both configuration lookups by replacing CommandText; it
        ' has no parameters, so nothing carries over between the two queries.
        Dim sqlComm As New MySqlConnector.MySqlCommand

        Dim endpoint As String
        'modo produccion 
        sqlComm.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_99MINUTOS';"
        endpoint = ModelMain._execScalar(sqlComm)

        sqlComm.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_99MINUTOS_APIKEY';"
        Dim apikey As String = ModelMain._execScalar(sqlComm)

        Dim request As HttpWebRequest
        Dim response As HttpWebResponse = Nothing
        Dim reader As StreamReader
        Dim responseData As String = Nothing
        Dim postData As String = Nothing
        Try
            ' The configured endpoint must end with a slash, because the path is appended without
            ' one.
            endpoint += "guide/order"
            request = WebRequest.Create(endpoint)
            request.Headers("Authorization") = "Bearer " & apikey
            request.Headers("cache-control") = "no-cache"
            request.Method = "POST"
            request.ContentType = "application/json"

            'set request content
            postData = "{
                              ""counter"": [" & tracking_number & "],
                              ""base64"": true,
                              ""size"": ""zebra"",
                              ""orientation"": ""vertical""
                            }"
            Using reqStream As Stream = request.GetRequestStream()
                ' The length passed is the UTF-8 byte count, not the character count, so accented
                ' characters in the body are written in full.
                reqStream.Write(System.Text.Encoding.UTF8.GetBytes(postData), 0, System.Text.Encoding.UTF8.GetBytes(postData).Count)
            End Using

            ' GetResponse throws a WebException for error status codes, so an HTTP failure goes
            ' straight to the Catch block.
            response = request.GetResponse
            reader = New StreamReader(response.GetResponseStream)
            responseData = reader.ReadToEnd()
            reader.Close()
            response.Close()
            Dim objText As String = responseData

            Dim el As Modelos.AttributesRespuestaEtiquetaPdf99Minutos = JsonConvert.DeserializeObject(Of Modelos.AttributesRespuestaEtiquetaPdf99Minutos)(objText)

            ' The Pdf value may come wrapped in b'...' markers; removing "b'" and every remaining
            ' quote leaves only the base64 text.
            Dim lbl_b64 As String = el.Pdf.ToString.Replace("b'", "")
            lbl_b64 = lbl_b64.Replace("'", "")

            ' A result of 100 characters or fewer is treated as an error reply, and the whole
            ' response body is rethrown as the message.
            If Len(lbl_b64) > 100 Then
                base64Code = lbl_b64
            Else
                Throw New Exception(objText)
            End If
        Catch ex As Exception
            responseData = ex.Message
            MsgBox("Ocurrio un error al crear guia: " & Environment.NewLine & ex.Message, vbCritical, "Error")
            ' The failed body and the error text are logged against the sale order shown on
            ' SaleOrderDetailForm.
            ModelMain._addRequestTrack(postData, responseData, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch 99Min")
            base64Code = responseData
        End Try

        Return base64Code
    End Function

    ''' <summary>
    ''' Returns True only when the reply contains "guardada satisfactoriamente"; any other reply, a
    ''' non-JSON body or a transport error is logged and returns False instead of throwing.
    ''' </summary>
    Private Function _99Minutos_Create_CartaPorte(info_product, info_to, weight, height, width, length, addressDestination, sale_order_id, total_cost_tax_inc, tracking_number, quantity, category_id) As Boolean
        Dim sqlComm As New MySqlConnector.MySqlCommand
        Dim sqlCommId As New MySqlConnector.MySqlCommand

        Dim sqlCommLogStatus As New MySqlConnector.MySqlCommand
        Dim correct_status As Boolean = False

        Dim postDataD As String
        ' This read happens outside the Try, so a combo box with no selected value raises a
        ' NullReferenceException to the caller.
        Dim sku As String = ShipmentFormCB.SelectedValue.ToString
        Dim name_product As String = ProductIdLbl.Text

        Dim endpoint As String
        Dim sqlComm99 As New MySqlConnector.MySqlCommand

        sqlComm99.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_99MINUTOS_CARTA_PORTE';"
        endpoint = ModelMain._execScalar(sqlComm99)

        sqlComm99.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_99MINUTOS_APIKEY';"
        Dim apikey As String = ModelMain._execScalar(sqlComm99)

        Dim request As HttpWebRequest
        Dim response As HttpWebResponse = Nothing
        Dim reader As StreamReader
        Dim responseData As String = Nothing

        Dim packageCode As String = ""
        Dim productPackageCode As String = ""

        ' Weight is scaled by 1000 before the same thresholds are applied, e.g. 2.5 gives 2500 and
        ' the code "xs".
        Dim category_perimeter As Double = (weight * 1000)
        ' Dimensions divided by 5000 and then scaled by 1000, e.g. 30×20×10 gives 6000/5000 = 1.2,
        ' then 1200, so "xs"; 60×50×40 gives 24000, so "l".
        Dim perimeter As Double = ((length * width * height) / 5000)
        perimeter = perimeter * 1000
        perimeter = Math.Ceiling(perimeter)
        Try

            ' The thresholds are upper bounds checked in order. A value above 25000 matches no
            ' branch and leaves the size as an empty string.
            If perimeter <= 10000 Then
                productPackageCode = "xs"
            ElseIf perimeter <= 15000 Then
                productPackageCode = "s"
            ElseIf perimeter <= 20000 Then
                productPackageCode = "m"
            ElseIf perimeter <= 25000 Then
                productPackageCode = "l"
            End If

            If category_perimeter <= 10000 Then
                packageCode = "xs"
            ElseIf category_perimeter <= 15000 Then
                packageCode = "s"
            ElseIf category_perimeter <= 20000 Then
                packageCode = "m"
            ElseIf category_perimeter <= 25000 Then
                packageCode = "l"
            End If


            'data to

            Dim recipientRFC As String = "XAXX010101000"
            Dim recipientName As String = "Público en General"
            Dim originRFC As String = "AAA010101AAA"
            Dim originFiscalResidence As String = "CALLE FICTICIA 123, COL. CENTRO, CP.00000, CIUDAD EJEMPLO"
            Dim originName As String = "EMPRESA DEMO SA"
            Dim originAddress As String = "CALLE FICTICIA 123, COL. CENTRO, CP.00000, CIUDAD EJEMPLO"
            Dim destinationRFC As String = "XAXX010101000"
            Dim destinationFiscalResidence As String = addressDestination
            Dim destinationName As String = "Público en General"
            Dim destinationAddress As String = addressDestination
            Dim productIsDangerous As String = "false"

            ' The tracking number becomes a path segment of the carta-porte URL, so the endpoint
            ' must also end with a slash.
            endpoint = endpoint & "shipments/" & tracking_number.ToString & "/carta-porte"
            request = WebRequest.Create(endpoint)
            request.Headers("cache-control") = "no-cache"
            request.Headers("Authorization") = "Bearer " & apikey
            request.Method = "POST"
            request.ContentType = "application/json"

            'set request content
            postDataD = "{  
                            ""recipient"": {
                                ""rfc"": """ & recipientRFC & """,
                                ""name"": """ & recipientName & """
                                },
                            ""origin"": {
                                ""fiscalData"": {
                                    ""rfc"": """ & originRFC & """,
                                    ""fiscalResidence"": """ & originFiscalResidence & """, 
                                    ""name"": """ & originName & """
                                    },
                                ""address"": """ & originAddress & """,
                                ""country"": ""MEX""
                                },
                             ""destination"": {
                                ""fiscalData"": {
                                    ""rfc"": """ & destinationRFC & """,
                                    ""fiscalResidence"": """ & destinationFiscalResidence & """, 
                                    ""name"": """ & destinationName & """},
                                ""address"": """ & destinationAddress & """,
                                ""country"": ""MEX""
                                },
                             ""items"": [{
                                ""quantity"": """ & quantity & """,
                                ""size"": """ & productPackageCode & """,
                                ""description"": ""PAQUETE"",
                                ""dimensions"": {
                                    ""weight"": """ & weight & """,
                                    ""length"": """ & length & """,
                                    ""width"": """ & width & """,
                                    ""height"": """ & height & """
                                },
                                ""amount"": {
                                    ""value"": """ & quantity & """,
                                    ""currency"": ""MXN""
                                },
                                ""unitCode"": ""E48"",
                                ""productCode"": """ & category_id & """,
                                ""materialType"": {
                                    ""isDangerousMaterial"": " & productIsDangerous & ",
                                    ""cveDangerousMaterial"": ""NA""
                                    }
                                }]
                            }"

            Using reqStream As Stream = request.GetRequestStream()
                reqStream.Write(System.Text.Encoding.UTF8.GetBytes(postDataD), 0, System.Text.Encoding.UTF8.GetBytes(postDataD).Count)
            End Using
            response = request.GetResponse
            reader = New StreamReader(response.GetResponseStream)

            responseData = reader.ReadToEnd()
            reader.Close()
            response.Close()
            Dim objText As String = responseData

            ' Parsing here makes a non-JSON reply throw and fall into the Catch block, even though
            ' the success test below only searches the raw text.
            Dim jObject As Newtonsoft.Json.Linq.JObject = Newtonsoft.Json.Linq.JObject.Parse(objText)

            If objText.Contains("guardada satisfactoriamente") Then
                ModelMain._addRequestTrack(postDataD, responseData, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch 99Min")
                correct_status = True
            Else
                Throw New Exception(objText)
            End If

        Catch ex As Exception
            responseData = ex.Message
            ' Failures use the same log tag as successes; they differ only in the response text
            ' recorded.
            ModelMain._addRequestTrack(postDataD, responseData, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch 99Min")
            correct_status = False
        End Try

        Return correct_status
    End Function
    ''' <summary>
    ''' Counts zipcode_state rows with state 'DIF' for the given zip. Any count other than "0"
    ''' returns True, and any exception returns False.
    ''' </summary>
    Public Function CodigosCDMX(zipcode As String) As Boolean
        Try
            Dim status As Boolean = False
            Dim SqlComm As New MySqlConnector.MySqlCommand
            Dim searchAddressRes As String

            SqlComm.CommandText = "select count(*) from zipcode_state where state='DIF'and zipcode=@zipcode"
            ' The zip code is bound as a parameter rather than concatenated into the SQL.
            SqlComm.Parameters.AddWithValue("@zipcode", zipcode)
            searchAddressRes = ModelMain._execScalar(SqlComm)

            If searchAddressRes = "0" Then
                status = False
            Else
                status = True
            End If


            Return status

        Catch exe As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Both buttons stay disabled from here until UnlockButtons runs, and every early exit below
    ''' calls it first.
    ''' </summary>
    Private Async Sub btnCreateLabel_Click(sender As Object, e As EventArgs) Handles btnCreateLabel.Click
        Button1.Enabled = False
        btnCreateLabel.Enabled = False

        Dim sqlComm As New MySqlConnector.MySqlCommand

        ' The shared rate fields are reset before the grid is read, so values from an earlier
        ' click are not reused.
        _idRate = "0"
        _carrierName = "NA"
        _serviceType = "NA"
        _amount = "0"

        ' Takes the first row whose first cell converts to True; unchecked or empty checkbox cells
        ' convert to False.
        Dim r As DataGridViewRow = DataGridViewSrEnvios.Rows.Cast(Of DataGridViewRow)().FirstOrDefault(Function(x) Convert.ToBoolean(x.Cells(0).Value))

        If r Is Nothing Then
            RadMessageBox.Show("Seleccione una opción valida.", "Seleccione una opción", MessageBoxButtons.OK, RadMessageIcon.Error)
            UnlockButtons()
            Exit Sub
        End If

        _idRate = r.Cells("id_rate").Value
        _carrierName = r.Cells("provider").Value
        _serviceType = r.Cells("service_level_name").Value
        ' Thousands separators are removed so that Double.Parse further down can read values such
        ' as "1,250.50".
        _amount = r.Cells("total_pricing").Value.ToString.Replace(",", "")

        ' The label text is converted implicitly to Integer and throws if it is not numeric; the
        ' same holds for Integer.Parse on the label-count combo.
        Dim sale_order_id As Integer = SaleOrderIdLbl.Text
        Dim numeroDeGuias As Integer = Integer.Parse(cbototalguias.Text)

        ' When the order is locked by the automatic process, answering Yes (6) clears
        ' status_create_shipping_label and continues. No (7) stops here, and any other result
        ' continues without clearing the lock.
        If ModelWarehouse._CanCreateLabel(sale_order_id) = False Then
            Dim optAns As Integer = RadMessageBox.Show("La guia se esta creando en un proceso automatico,Desea desbloquearla", "Aviso", MessageBoxButtons.YesNo, RadMessageIcon.Question)
            If optAns = 6 Then
                sqlComm.CommandText = "update sale_order_header set status_create_shipping_label = 0 WHERE sale_order_id =" & sale_order_id
                ModelMain._InsertUpdateData(sqlComm)
            ElseIf optAns = 7 Then
                RadMessageBox.Show("Pedido no desbloquedo", "Aviso", MessageBoxButtons.OK, RadMessageIcon.Info)
                UnlockButtons()
                Exit Sub
            End If
        End If

        ' Only these three rate ids are accepted, and all of them go through _iEnviame. More than
        ' one label is allowed only for COO, so two labels with SEC are rejected.
        Select Case _idRate
            Case "DPR", "COO", "SEC"
                If numeroDeGuias > 1 And _idRate <> "COO" Then
                    RadMessageBox.Show("Solo se pueden crear multiguias con Coordinadora", "Aviso", MessageBoxButtons.OK, RadMessageIcon.Exclamation)
                    UnlockButtons()
                    Exit Sub
                End If
                _SelectedCarrier = _iEnviame
            Case Else
                RadMessageBox.Show("Paquetera no reconocida", "Aviso", MessageBoxButtons.OK, RadMessageIcon.Error)
                UnlockButtons()
                Exit Sub
        End Select

        ' Guards against _iEnviame being Nothing before its Order is used.
        If _SelectedCarrier Is Nothing Then
            UnlockButtons()
            Exit Sub
        End If

        ' Replaces "paqueterr" with "paqueteria" in the service name; the replacement text does
        ' not contain "paqueterr", so the output is not changed again.
        _SelectedCarrier.Order.ServiceType = _serviceType.Replace("paqueterr", "paqueteria")
        _SelectedCarrier.Order.FinalCarrier = _carrierName
        _SelectedCarrier.Order.FinalCarrierId = _idRate

        _SelectedCarrier.Order.AmountQuote = Double.Parse(_amount)
        _SelectedCarrier.Order.UpdateHeader = 1

        ' Awaiting keeps the UI responsive, and on a WinForms event the code continues on the UI
        ' thread, so the controls below can be updated directly.
        Dim result = Await _SelectedCarrier.CreateLabelAsync()

        If result Then
            MsgBox(String.Format("Se creo correctamente la guia para este pedido: {0}.", sale_order_id), vbInformation, "Aviso")
            SaleOrderDetailForm.CarrierTxt.Text = _carrierName

            ' On success the parent form shows the carrier and reloads its forward labels. A
            ' failed call shows no message here.
            SaleOrderDetailForm._loadForwardLabels()
        End If

        UnlockButtons()
        ' The form is disposed whether or not the label was created, so a retry means opening the
        ' form again.
        Dispose()
    End Sub

End Class
