' Builds one consolidated tax invoice from the checked rows of the sales grid, has a remote
' invoicing API generate, sign and certify it, and records the outcome in MySQL. The click handler
' checks that the selected lines share one customer, takes that customer's lowest open folio, and
' builds the JSON request. It then calls GenerateXML, Generate_sign_using_private_key and
' GenerateCertify in that order, because each step needs the previous step's output. All three
' helpers read endpoint settings from m_configuration and log through ModelMain._addRequestTrack.
' On failure each shows a message box and returns an empty string or Nothing, and the handler
' stops. When the handler reaches its end, every checked row also gets an autofactura_request
' entry, whether or not a consolidated invoice was made.
Imports ClosedXML.Excel
Imports ExcelDataReader
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports MerchantBLLWPF.Modelos
Imports MerchantBLLWPF.Modelos.ModelUser
Imports MerchantBLLWPF.Modelos.ModelMain
Imports MerchantBLLWPF.Modelos.ModelOrderPurchase
Imports BrilaLia.General
Imports BrilaLia.EnviosMasivosdeFacturas
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Web.HttpUtility
Imports MySqlConnector
Imports Newtonsoft.Json

Partial Public Class BitacoraVentasCS
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' folio_interno and index_interno are declared outside the Try so that both grid loops can
    ''' write them and the final log row can read them. After the last loop they hold the values of
    ''' the last checked row.
    ''' </summary>
    Private Sub btnFacturaListo_Click(sender As Object, e As EventArgs) Handles btnFacturaListo.Click
        Dim folio_interno As String
        Dim index_interno As String
        ' In WinForms, 7 is DialogResult.No, so only a No answer aborts here. Any other result
        ' continues.
        Dim mensaje As Integer = RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo en MERCHANT, desea continuar?", "Aviso", MessageBoxButtons.YesNo, RadMessageIcon.Question)
        If mensaje = 7 Then
            Exit Sub
        End If
        Try
            Dim Row As DataRow
            ' Only the first row of the cached user info is read. A sales_reinvoicing value of 1
            ' enables the consolidated invoice prompt; any other value goes straight to the
            ' autofactura_request loop.
            Row = ModelUser.ds_userinfo.Tables(0).Rows(0)
            If Row("sales_reinvoicing") = 1 Then
                Select Case RadMessageBox.Show("¿Crear una factura consolidada con estas lineas?", "Atención", MessageBoxButtons.YesNoCancel, RadMessageIcon.Question)
                    Case Windows.Forms.DialogResult.Yes
                        Dim temp_1 = 0
                        Dim temp_2 = 0
                        ' Every checked row must carry the same customer_id as the first checked
                        ' row. temp_1 starts at 0 as a "no row seen yet" marker. After the loop it
                        ' holds that shared customer_id, which selects the folio series below. If
                        ' no row is checked, it stays 0.
                        For Each dr As DataGridViewRow In DataGridView1.Rows
                            If dr.Cells("chk").Value Then
                                If temp_1 = 0 Then
                                    temp_2 = dr.Cells("customer_id").Value
                                    temp_1 = temp_2
                                Else
                                    temp_1 = dr.Cells("customer_id").Value
                                    If temp_1 = temp_2 Then

                                    Else
                                        RadMessageBox.Show("Los items selecionados no pertencen a una misma plataforma", "Pltaforma Items", MessageBoxButtons.OK, RadMessageIcon.Exclamation)
                                        Exit Sub
                                    End If
                                End If
                            End If
                        Next

                        Dim q As MySqlCommand
                        Dim dt As DataTable
                        Dim indice_factura As String = "0"
                        Dim controll = False
                        If Row("sales_reinvoicing") = 1 Then
                            ' The index answer is kept in indice_factura. Pressing Cancel on the
                            ' shipping prompt aborts before any folio is read or any request is
                            ' sent.
                            indice_factura = InputBox("¿Desea agregar un indice a esta factura? Ingrese un numero, si no escriba 0", "Numero de Indice", "0")
                            Select Case RadMessageBox.Show("¿Incluir costo de envio?", "Incluir envio", MessageBoxButtons.YesNoCancel, RadMessageIcon.Question)
                                Case Windows.Forms.DialogResult.Yes
                                    controll = True
                                Case Windows.Forms.DialogResult.Cancel
                                    Exit Sub
                            End Select
                        End If

                        q = New MySqlCommand
                        Dim serie_numero As String
                        Dim folio_numero As String
                        ' Picks the lowest still-open folio (estatus=1) of invoice type 1 for the
                        ' customer. The folio stays open until certification succeeds, so an
                        ' aborted run leaves it free for the next attempt.
                        q.CommandText = "SELECT serie,folio FROM sale_order_folio_listo WHERE invoice_type_id=1 AND id_customer=" & temp_1 & " and estatus=1 order by folio limit 1;"
                        dt = ModelMain._GetDataTable(q)
                        If Not IsNothing(dt) Then
                            If dt.Rows.Count > 0 Then
                                serie_numero = dt.Rows(0).Item("serie").ToString()
                                folio_numero = dt.Rows(0).Item("folio").ToString()
                            End If

                        End If
                        ' When the query returns no row, folio_numero is never assigned and stays
                        ' Nothing. This check then stops the process before anything is sent.
                        If folio_numero = Nothing Or folio_numero = "" Or folio_numero = "0" Then
                            RadMessageBox.Show("No existen folios para esta serie, es necesario dar de alta folios para continuar el proceso", "Incluir envio", MessageBoxButtons.OK, RadMessageIcon.Exclamation)
                            Exit Sub
                        End If

                        Dim folio_incrementar As Integer = 0
                        Dim group_order_request As String = ""
                        Dim atributosrequestgxml = New AtributosRequestGenerateXml()
                        ' Uses local time in a fixed pattern with the invariant culture, so the
                        ' separators do not change with the Windows regional settings.
                        Dim issued_on As String = Now.ToString("yyyy-MM-ddTHH:mm:ss", Globalization.CultureInfo.InvariantCulture)

                        Dim issued_at As String = "04010"
                        Dim payment_form As String = "PUE"
                        Dim payment_method As String = "31"
                        Dim comments As String = ""
                        Dim currency As String = "MXN"
                        Dim exchange_rate As String = "1"
                        Dim version As String = "3.3"
                        Dim reimbursement As String = "false"
                        ' The same configuration value is read again inside
                        ' Generate_sign_using_private_key. Here it becomes the issuer Id in the
                        ' request body.
                        q.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_RFC_ID_DES';"
                        Dim id_issuer As String = ModelMain._execScalar(q) 'Front id del emisor
                        Dim rfc As String = "EKU9003173C9" 'rfc del emisor
                        Dim rfc_name As String = "Escuela Kemper Urgate" 'Nombre del Emisor
                        Dim regime As String = "601" 'Regimen Fiscal del Emisor
                        Dim rfc_to As String = "XAXX010101000" 'rfc del cliente
                        Dim rfc_name_to As String = "Publico General" 'nombre del cliente
                        Dim intended_use As String = "P01"

                        ' Builds one invoice item per checked row, with a single 16% IVA
                        ' pass-through tax on each. total_row counts the items added.
                        Dim ListItems As List(Of Items_1) = New List(Of Items_1)()
                        Dim total_row As Integer = 0
                        For Each dr As DataGridViewRow In DataGridView1.Rows
                            If dr.Cells("chk").Value Then
                                Dim Taxes_1 = New Taxes_1()
                                Dim Base As String = ""
                                Dim Amount As String = ""
                                ' Base and tax are derived from the tax-inclusive line total. For
                                ' a total of 116.00, Base = 116 / 1.16 = 100.00 and Amount = 100 ×
                                ' 0.16 = 16.00. Both are rounded to two decimals and stored as
                                ' strings.
                                Base = Math.Round(Double.Parse(dr.Cells("total_price_tax_inc").Value / 1.16), 2)
                                Amount = Math.Round(Double.Parse(dr.Cells("total_price_tax_inc").Value / 1.16 * 0.16), 2)
                                Dim Rate_item As String = "16.00000"
                                Dim Iva_Name_item As String = "IVA"
                                Dim ListPassThrough As List(Of PassThrough) = New List(Of PassThrough)()
                                Dim pass_through = New PassThrough() With {
                                    .Base = Base,
                                    .Amount = Amount,
                                    .Rate = Rate_item,
                                    .Tax = Iva_Name_item
                                }
                                ListPassThrough.Add(pass_through)
                                Taxes_1.PassThrough = ListPassThrough

                                Dim id As String = dr.Cells("product_id").Value
                                ' The description joins sale_order_id, reference_order_number and
                                ' the word VENTA, then removes commas and slashes. For example,
                                ' order 123 with reference A/45,6 becomes 123_A456_VENTA.
                                Dim description As String = dr.Cells("sale_order_id").Value.ToString() & "_" & dr.Cells("reference_order_number").Value.ToString() & "_" & "VENTA"
                                description = description.Replace(",", "")
                                description = description.Replace("/", "")
                                Dim quantity As String = dr.Cells("quantity").Value
                                ' The unit price also has tax taken out and is rounded to two
                                ' decimals. For example, 58.00 becomes 50.00.
                                Dim unitary_amount As String = Math.Round(Double.Parse(dr.Cells("unit_price_tax_inc").Value / 1.16), 2)
                                Dim product_code As String = "01010101"
                                Dim units_code As String = "ACT"
                                Dim units As String = "ACT"
                                Dim item_data = New Items_1 With {
                                    .Id = id,
                                    .Description = description,
                                    .Quantity = quantity,
                                    .UnitaryAmount = unitary_amount,
                                    .ProductCode = product_code,
                                    .UnitsCode = units_code,
                                    .Units = units,
                                    .Taxes_1 = Taxes_1
                                }
                                ListItems.Add(item_data)
                                total_row += 1
                            End If
                        Next

                        ' Taxes_2 and RelatedCfdis each get exactly one default-constructed
                        ' element rather than being left empty. The serialized form of these lists
                        ' is reshaped after serialization below.
                        Dim ListTaxes As List(Of Taxes_2) = New List(Of Taxes_2)()
                        Dim Taxes_2 = New Taxes_2()
                        ListTaxes.Add(Taxes_2)
                        Dim relatedCfdisType As String = ""
                        Dim ListRelated As List(Of RelatedCfdis) = New List(Of RelatedCfdis)()
                        Dim related_cfdis = New RelatedCfdis()
                        ListRelated.Add(related_cfdis)
                        Dim issuer_data = New Issuer With {
                                        .Id = id_issuer,
                                        .Rfc = rfc,
                                        .RfcName = rfc_name,
                                        .TaxRegime = regime
                        }
                        Dim receiver_data = New Receiver With {
                                        .Rfc = rfc_to,
                                        .RfcName = rfc_name_to,
                                        .IntendedUse = intended_use
                        }
                        Dim addendas_data = New Addendas()
                        atributosrequestgxml.Series = serie_numero 'serie
                        atributosrequestgxml.Folio = folio_numero 'folio
                        atributosrequestgxml.IssuedOn = issued_on
                        atributosrequestgxml.IssuedAt = issued_at 'Su CP
                        atributosrequestgxml.PaymentForm = payment_form 'Forma de Pago
                        atributosrequestgxml.PaymentMethod = payment_method 'Metodo de pago
                        atributosrequestgxml.Comments = comments
                        atributosrequestgxml.Currency = currency
                        atributosrequestgxml.ExchangeRate = exchange_rate
                        atributosrequestgxml.Version = version
                        atributosrequestgxml.Reimbursement = reimbursement
                        atributosrequestgxml.Issuer = issuer_data
                        atributosrequestgxml.Receiver = receiver_data
                        atributosrequestgxml.Items_1 = ListItems

                        atributosrequestgxml.Taxes_2 = ListTaxes
                        atributosrequestgxml.RelatedCfdisType = relatedCfdisType
                        atributosrequestgxml.RelatedCfdis = ListRelated
                        atributosrequestgxml.Addendas = addendas_data

                        ' The whole request is serialized once. This same string is sent to
                        ' GenerateXML, passed to GenerateCertify as its data, and stored in every
                        ' listo_request row.
                        group_order_request = JsonConvert.SerializeObject(atributosrequestgxml)
                        ' The API call is sent as a JSON array holding this single invoice object.
                        group_order_request = "[" & group_order_request & "]"
                        ' Any list whose only element serialized as an empty object becomes an
                        ' empty JSON array in the text that is sent.
                        group_order_request = group_order_request.Replace("[{}]", "[]")
                        ' An empty string means GenerateXML failed and has already shown and
                        ' logged the error. That case is handled in the final Else below.
                        Dim xmlresponsegenerate As String = GenerateXML(group_order_request)

                        Dim Certify_response As AtributosResponseCertify
                        Dim status_invoice As String
                        Dim id_invoice As String
                        Dim clientname_invoice As String
                        Dim currency_invoice As String
                        Dim IVA As String
                        Dim neto As String
                        Dim total As String
                        Dim pdf_url_invoice As String
                        Dim pdf_filename_invoice As String
                        Dim xml_url_invoice As String
                        Dim xml_filename_invoice As String
                        Dim invoice_id As String
                        Dim cfdi_payment_receipt_id As String
                        Dim withholding_id As String
                        If xmlresponsegenerate <> "" Then
                            Dim xml As String = xmlresponsegenerate
                            ' The replacement happens before signing, so the signed text and the
                            ' text cut apart below both carry the substituted value.
                            xml = xml.Replace("00000000000000000000", "30001000000400002434") 'cambiar el numero de certificado
                            Dim atributosresponsegeneratesignuse As AtributosResponseGenerateSignUsingPrivateKey
                            atributosresponsegeneratesignuse = Me.Generate_sign_using_private_key(xml)
                            If atributosresponsegeneratesignuse IsNot Nothing AndAlso atributosresponsegeneratesignuse.Signature <> "" Then
                                ' Drops the first nine and the last two characters of the returned
                                ' text. The part before the first remaining comma is then used as
                                ' the certificate identifier passed to GenerateCertify.
                                xml = xml.Substring(9, xml.Length - 11)
                                Dim data_ids As String() = xml.Split(",")
                                Dim certificateid As String = data_ids(0)

                                Dim data_generatecertify As String = group_order_request
                                Dim sign_generatedcertify As String = atributosresponsegeneratesignuse.Signature

                                ' Nothing means GenerateCertify failed and already showed its
                                ' message. Exiting here leaves the folio open and writes no
                                ' database rows.
                                Certify_response = Me.GenerateCertify(certificateid, data_generatecertify, sign_generatedcertify)
                                If Certify_response Is Nothing Then
                                    Exit Sub
                                End If

                                status_invoice = Certify_response.Status
                                id_invoice = Certify_response.Invoice.Id
                                clientname_invoice = Certify_response.Invoice.ClientName
                                currency_invoice = Certify_response.Invoice.Currency
                                ' Despite their names, IVA holds the amount before tax and neto
                                ' holds the tax. For a total of 116, IVA = 100.0000 and neto =
                                ' 16.0000. For that reason IVA is written to invoice_subtotal and
                                ' neto to invoice_iva below.
                                IVA = Math.Round(Double.Parse(Certify_response.Invoice.Total / 1.16), 4)
                                Dim totalsinIVA As Double = (Certify_response.Invoice.Total - IVA)
                                neto = Math.Round(Double.Parse(totalsinIVA), 4)
                                total = CStr(Certify_response.Invoice.Total)
                                pdf_url_invoice = Certify_response.Invoice.Pdf.Url
                                pdf_filename_invoice = Certify_response.Invoice.Pdf.Filename
                                xml_url_invoice = Certify_response.Invoice.Xml.Url
                                xml_filename_invoice = Certify_response.Invoice.Xml.Filename
                                invoice_id = Certify_response.Invoice.InvoiceId
                                cfdi_payment_receipt_id = Certify_response.Invoice.CfdiPaymentReceiptId
                                withholding_id = Certify_response.Invoice.WithholdingId

                            Else
                                RadMessageBox.Show("No se pudo obtener la Firma.", "Aviso", MessageBoxButtons.OK, RadMessageIcon.Error)
                                Exit Sub
                            End If
                        Else
                            RadMessageBox.Show("No se pudo generar el XML.", "Aviso", MessageBoxButtons.OK, RadMessageIcon.Error)
                            Exit Sub
                        End If

                        ' The folio is closed only after certification has returned. The next
                        ' consolidated invoice for this series then picks the next folio.
                        Dim actualizar_folio_certificado As New MySqlCommand
                        actualizar_folio_certificado.CommandText = "UPDATE sale_order_folio_listo SET estatus = 0 WHERE serie=@serie and folio = @folio;"
                        actualizar_folio_certificado.Parameters.AddWithValue("@serie", serie_numero)
                        actualizar_folio_certificado.Parameters.AddWithValue("@folio", folio_numero)
                        ModelMain._InsertUpdateData(actualizar_folio_certificado)


                        Dim insertinvoice As New MySqlCommand
                        ' The full certify response is stored as JSON in each row, next to the
                        ' individual fields taken from it.
                        Dim jsoncertifyresponse As String = JsonConvert.SerializeObject(Certify_response)
                        ' The UUID is taken from the PDF file name with .pdf removed. For example,
                        ' abc123.pdf gives abc123.
                        Dim uuid_var = pdf_filename_invoice.Replace(".pdf", "")
                        ' Writes one listo_request row per checked grid row. All rows share the
                        ' same invoice, serie and folio, and differ only in sale_order_id and
                        ' reference_order_number.
                        For Each dr As DataGridViewRow In DataGridView1.Rows
                            If dr.Cells("chk").Value Then
                                folio_interno = dr.Cells("sale_order_id").Value.ToString()
                                index_interno = dr.Cells("reference_order_number").Value.ToString()
                                ' The same command object is reused, so parameters from the
                                ' previous row are cleared before each row's values are added.
                                insertinvoice.Parameters.Clear()
                                insertinvoice.CommandText = " insert into listo_request (sale_order_id, reference_order_number, request, response, invoice_id,
                                        invoice_client_name, invoice_currency, invoice_subtotal, invoice_iva, invoice_total, invoice_pdf_url, invoice_pdf_filename,
                                        invoice_xml_url, invoice_xml_filename, invoice_invoice_id, invoice_cfdi_payment_receipt_id,
                                        invoice_withholding_id, UUID, date_created, user_id, serie, folio)
                                        values(@sale_order_id, @reference_order_number, @request, @response, @invoice_id, @invoice_client_name, @invoice_currency, @invoice_subtotal, @invoice_iva, @invoice_total, @invoice_pdf_url, @invoice_pdf_filename, @invoice_xml_url, @invoice_xml_filename, @invoice_invoice_id, @invoice_cfdi_payment_receipt_id, @invoice_withholding_id, @uuid, Now(), @user_id, @serie, @folio);"
                                insertinvoice.Parameters.AddWithValue("@sale_order_id", folio_interno)
                                insertinvoice.Parameters.AddWithValue("@reference_order_number", index_interno)
                                insertinvoice.Parameters.AddWithValue("@request", group_order_request)
                                insertinvoice.Parameters.AddWithValue("@response", jsoncertifyresponse)
                                insertinvoice.Parameters.AddWithValue("@invoice_id", id_invoice)
                                insertinvoice.Parameters.AddWithValue("@invoice_client_name", clientname_invoice)
                                insertinvoice.Parameters.AddWithValue("@invoice_currency", currency_invoice)
                                insertinvoice.Parameters.AddWithValue("@invoice_subtotal", IVA)
                                insertinvoice.Parameters.AddWithValue("@invoice_iva", neto)
                                insertinvoice.Parameters.AddWithValue("@invoice_total", total)
                                insertinvoice.Parameters.AddWithValue("@invoice_pdf_url", pdf_url_invoice)
                                insertinvoice.Parameters.AddWithValue("@invoice_pdf_filename", pdf_filename_invoice)
                                insertinvoice.Parameters.AddWithValue("@invoice_xml_url", xml_url_invoice)
                                insertinvoice.Parameters.AddWithValue("@invoice_xml_filename", xml_filename_invoice)
                                insertinvoice.Parameters.AddWithValue("@invoice_invoice_id", invoice_id)
                                insertinvoice.Parameters.AddWithValue("@invoice_cfdi_payment_receipt_id", cfdi_payment_receipt_id)
                                insertinvoice.Parameters.AddWithValue("@invoice_withholding_id", withholding_id)
                                insertinvoice.Parameters.AddWithValue("@uuid", uuid_var)
                                ' The user id is read from the label on the main MDI form rather
                                ' than from ModelUser.
                                insertinvoice.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
                                insertinvoice.Parameters.AddWithValue("@serie", serie_numero)
                                insertinvoice.Parameters.AddWithValue("@folio", folio_numero)
                                ModelMain._InsertUpdateData(insertinvoice)
                            End If
                        Next


                    ' No skips the consolidated invoice but still falls through to the
                    ' autofactura_request loop. Only Cancel aborts.
                    Case Windows.Forms.DialogResult.No

                    Case Windows.Forms.DialogResult.Cancel
                        Exit Sub
                End Select
            End If

            ' This loop runs for every checked row in three cases: when reinvoicing is off, after
            ' a consolidated invoice succeeds, or after No. It stores fixed source, response_id
            ' and status text for each row.
            Dim q_1 = New MySqlCommand
            For Each dr As DataGridViewRow In DataGridView1.Rows
                If dr.Cells("chk").Value Then
                    folio_interno = CStr(dr.Cells("sale_order_id").Value)
                    index_interno = CStr(dr.Cells("reference_order_number").Value)
                    q_1.Parameters.Clear()
                    q_1.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) VALUES (@sale_order_id,@reference_order_number,'OT','0',' ','OK: ENVIADO A LISTO', NOW())"
                    q_1.Parameters.AddWithValue("@sale_order_id", folio_interno)
                    q_1.Parameters.AddWithValue("@reference_order_number", index_interno)
                    ModelMain._InsertUpdateData(q_1)
                End If
            Next

            ' The log row gets the sale_order_id and reference of the last checked row only. It is
            ' shown as OK in the warehouse log form.
            Dim log_row = New String() {folio_interno, "OK", index_interno}
            WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(log_row)
            RadMessageBox.Show("Proceso Termino con Exito.", "Aviso", MessageBoxButtons.OK, RadMessageIcon.Info)
            WarehouseDeliveryOrderListLog.Show()
        Catch ex As Exception
            RadMessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, RadMessageIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Posts the invoice JSON to the generate_xml endpoint and returns the raw response body. On
    ''' failure it returns an empty string after showing and logging the error. Of the settings
    ''' read, only the base URL and the token are used in the request.
    ''' </summary>
    Function GenerateXML(ByVal json_request) As String
        Dim mensaje As String
        Dim ErrorMensaje As String
        Dim jsonrequest As String
        Dim q As New MySqlCommand
        q.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_API_URL_DES';"
        Dim url = ModelMain._execScalar(q)
        q.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_TOKEN_DES';"
        Dim token = ModelMain._execScalar(q)
        q.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_ID_DES';"
        Dim vault_private_keys_id = ModelMain._execScalar(q)
        q.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_CERTIFICATE_NUM_DES';"
        Dim vault_private_keys_certificate_num = ModelMain._execScalar(q)
        q.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_RFC_ID_DES';"
        Dim issuer_rfc_id = ModelMain._execScalar(q)
        q.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_CERTIFICADO_BASE64_DES';"
        Dim certificate_base64 = ModelMain._execScalar(q)
        Try
            ' The configured base URL must end with a slash, because the path is appended
            ' directly.
            url = url & "invoicing/generate_xml"
            Dim request = DirectCast(WebRequest.Create(url), HttpWebRequest)
            request.Headers("Authorization") = "Token " & token
            request.Headers("cache-control") = "no-cache"
            request.Method = "POST"
            request.ContentType = "application/json"

            jsonrequest = json_request
            ' The body is written as UTF-8 bytes. The write must finish before GetResponse is
            ' called.
            Using requestStream As Stream = request.GetRequestStream()
                requestStream.Write(Encoding.UTF8.GetBytes(jsonrequest), 0, Encoding.UTF8.GetBytes(jsonrequest).Count)
            End Using

            Dim jsonResponse As String
            Using response As HttpWebResponse = request.GetResponse()
                Using responseStream As StreamReader = New StreamReader(response.GetResponseStream())
                    jsonResponse = responseStream.ReadToEnd()
                End Using
            End Using

            ' A body of 100 characters or fewer is treated as an error message and thrown. Only
            ' longer bodies count as a generated document.
            If Len(jsonResponse) > 100 Then
                mensaje = jsonResponse
            Else
                Throw New System.Exception(jsonResponse)
            End If
        Catch ex As System.Exception
            ErrorMensaje = ex.Message
            MsgBox("Ocurrio generar el XML: " & Environment.NewLine & ex.Message, MsgBoxStyle.Critical, "Error")
            ModelMain._addRequestTrack(jsonrequest, ErrorMensaje, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch Listo")
            Dim mensaje_2 = ""
            Return mensaje_2
        End Try
        Return mensaje
    End Function

    ''' <summary>
    ''' Requests a signature of the given text through clsListo.Generatesignusingprivatekey, using
    ''' the API URL, token, issuer id and vault key id from m_configuration. It returns the response
    ''' object, or Nothing after an error.
    ''' </summary>
    Function Generate_sign_using_private_key(ByVal message) As AtributosResponseGenerateSignUsingPrivateKey
        Dim [lib] = New clsListo
        Dim q = New MySqlCommand
        Dim descripcion As String
        Dim request_str As String
        q.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_API_URL_DES';"
        Dim url = ModelMain._execScalar(q)
        q.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_TOKEN_DES';"
        Dim token = ModelMain._execScalar(q)
        q.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_ID_DES';"
        Dim vault_private_keys_id = ModelMain._execScalar(q)
        q.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_RFC_ID_DES';"
        Dim issuer_rfc_id = ModelMain._execScalar(q)
        Dim answer_generate_sign = New AtributosResponseGenerateSignUsingPrivateKey
        request_str = CStr(message)
        descripcion = ""
        Try
            ' On success, the returned signature is logged as the response description for the
            ' signed text.
            answer_generate_sign = [lib].Generatesignusingprivatekey(url, token, issuer_rfc_id, vault_private_keys_id, CStr(message))
            descripcion = answer_generate_sign.Signature
            ModelMain._addRequestTrack(request_str, descripcion, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch Listo")
            Return answer_generate_sign
        Catch ex As System.Exception
            descripcion = ex.Message
            MsgBox("Ocurrio un error al crear guia: " & Environment.NewLine & ex.Message, MsgBoxStyle.Critical, "Error")
            ModelMain._addRequestTrack(request_str, descripcion, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch Listo")
            answer_generate_sign = Nothing
            Return answer_generate_sign
        End Try
    End Function

    ''' <summary>
    ''' Sends the certificate identifier, the original request JSON and the signature, plus the
    ''' certificate number and base64 certificate from m_configuration, to clsListo.Certify. It
    ''' returns the response object, or Nothing on error.
    ''' </summary>
    Function GenerateCertify(ByVal xml, ByVal data, ByVal signature) As AtributosResponseCertify
        Dim [lib] = New clsListo
        Dim q = New MySqlCommand
        Dim descripcion As String
        Dim request_str As String
        q.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_API_URL_DES';"
        Dim url = ModelMain._execScalar(q)
        q.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_TOKEN_DES';"
        Dim token = ModelMain._execScalar(q)
        q.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_CERTIFICATE_NUM_DES';"
        Dim vault_private_keys_certificate_num = ModelMain._execScalar(q)
        q.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_CERTIFICADO_BASE64_DES';"
        Dim certificate_base64 = ModelMain._execScalar(q)
        Dim answer_generate_certify = New AtributosResponseCertify

        ' request_str is never filled, so both log entries from this method record an empty
        ' request.
        request_str = ""
        descripcion = ""
        Try
            ' On success, only the response Status is logged as the description.
            answer_generate_certify = [lib].Certify(url, token, CStr(xml), CStr(data), vault_private_keys_certificate_num, CStr(signature), certificate_base64)
            descripcion = answer_generate_certify.Status.ToString
            ModelMain._addRequestTrack(request_str, descripcion, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch Listo")
            Return answer_generate_certify
        Catch ex As System.Exception
            descripcion = ex.Message
            MsgBox("Ocurrio un error al crear la factura: " & Environment.NewLine & ex.Message, MsgBoxStyle.Critical, "Error")
            ModelMain._addRequestTrack(request_str, descripcion, "0", "", "Merch Listo")
            answer_generate_certify = Nothing
            Return answer_generate_certify
        End Try
    End Function

End Class
