' Issues one coupon invoice for the orders checked in DataGridView1 and records the outcome.
' FacCupon first requires every checked row to share one customer, then takes the lowest open
' series and folio for that customer or gets a new folio from a stored procedure, builds one line
' item per checked row priced from CantFac, and serializes the request to JSON. That JSON passes
' through GenerateXML, Generate_sign_using_private_key and GenerateCertify in that order; each
' must succeed before the next is called, and a failure shows a message or a log row and returns.
' Only after certification is the folio closed and one listo_request row written per checked
' order, all sharing the same invoice data. Every checked order then gets an autofactura_request
' row and an OK line in WarehouseDeliveryOrderListLog.
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.IO.Compression
Imports System.Security.Cryptography
Imports ClosedXML.Excel
Imports ExcelDataReader
Imports MerchantBLLWPF.Modelos
Imports BrilaLia.ModelMain
Imports Newtonsoft.Json
Imports RestSharp
Imports Telerik.WinControls.UI
Imports BrilaLia.ModelUser
Imports System.Data.SqlTypes
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json.Serialization
Imports System.Web.Services
Imports MerchantBLLWPF
Imports System.Data.Common
Imports BrilaLia.AuthCnt
Imports MySqlConnector
Imports PdfPrintingNet
Imports Telerik.WinControls

Partial Public Class BitacoraFacturacionListo
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' CantFac is treated as a tax-inclusive amount and is split into base and tax for every
    ''' checked row, so each row's item carries the full amount, not a share of it.
    ''' </summary>
    Private Sub FacCupon(ByVal CantFac As Double)
        Try
            Dim idEmp As String
            Dim Replacem As String
            Dim rowSelec As DataRow
            ' The permission flag comes from the first row of the first table of the user data; if
            ' that table is empty, Rows(0) throws and the catch shows the message.
            rowSelec = ModelUser.ds_userinfo.Tables(0).Rows(0)
            ' Only a flag equal to 1 runs the invoicing branch; any other value skips straight to
            ' the logging loop at the end, which still records each checked order as sent.
            If rowSelec("sales_reinvoicing") = 1 Then
                Dim cveEcommerce As Integer = 0
                Dim cve As Integer = 0
                ' This first pass only validates. The first checked row fixes the customer and
                ' supplies idEmp and Replacem, and any later checked row with a different
                ' customer_id ends the method before any query or write. If nothing is checked,
                ' cveEcommerce stays 0 and idEmp stays Nothing.
                For Each objDataGriewRow As DataGridViewRow In DataGridView1.Rows
                    If CBool(objDataGriewRow.Cells("chk").Value) = True Then
                        If cveEcommerce = 0 Then
                            idEmp = objDataGriewRow.Cells("sale_order_id").Value.ToString
                            Replacem = objDataGriewRow.Cells("reference_order_number").Value.ToString
                            cve = CInt(objDataGriewRow.Cells("customer_id").Value)
                            cveEcommerce = cve
                        Else
                            cveEcommerce = CInt(objDataGriewRow.Cells("customer_id").Value)
                            If cveEcommerce <> cve Then
                                RadMessageBox.Show("Los items selecionados no pertencen a una misma plataforma", "Pltaforma Items", MessageBoxButtons.OK, RadMessageIcon.Exclamation)
                                Return
                            End If
                        End If
                    End If
                Next
                Dim idEmpresa As String = "0"
                Dim factura As Boolean = False
                Dim serie As String
                Dim Folio As String
                Dim dtSerieFolio As DataTable
                Dim mysqlCon As New MySqlCommand
                ' Picks the lowest-numbered open folio (estatus=1) of invoice type 7 for this
                ' customer; cveEcommerce is an Integer, so only digits are concatenated into the
                ' query.
                mysqlCon.CommandText = "Select serie, folio FROM sale_order_folio_listo WHERE invoice_type_id=7 And id_customer=" & cveEcommerce & " And estatus=1 order by folio limit 1;"
                dtSerieFolio = _GetDataTable(mysqlCon)
                If Not IsNothing(dtSerieFolio) AndAlso dtSerieFolio.Rows.Count > 0 Then

                    If dtSerieFolio.Rows.Count > 0 Then
                        serie = dtSerieFolio.Rows(0).Item("serie").ToString
                        Folio = dtSerieFolio.Rows(0).Item("folio").ToString
                    End If

                Else
                    ' This fallback runs when no open folio came back, and it ignores estatus, so
                    ' it supplies only a series.
                    mysqlCon.CommandText = "Select serie FROM sale_order_folio_listo WHERE invoice_type_id=7 And id_customer=" & cveEcommerce & " order by folio limit 1;"
                    dtSerieFolio = _GetDataTable(mysqlCon)
                    If Not IsNothing(dtSerieFolio) AndAlso dtSerieFolio.Rows.Count > 0 Then
                        serie = dtSerieFolio.Rows(0).Item("serie").ToString()
                    End If
                End If
                ' A folio is requested from SP_Insert_Nex_Folio when neither query produced one or
                ' it came back as "0". The series from either query, or an empty string, goes in
                ' as a parameter. Example: with no open rows but an existing series, the fallback
                ' sets serie, Folio stays Nothing, and the procedure's scalar result becomes the
                ' folio.
                If Folio = Nothing Or Folio = "" Or Folio = "0" Then
                    mysqlCon.CommandText = "call SP_Insert_Nex_Folio(@serie, " & cveEcommerce & ",7);"
                    mysqlCon.Parameters.AddWithValue("@serie", If(serie, ""))
                    Folio = _execScalar(mysqlCon)
                End If
                Dim Cont As Integer = 0
                Dim Json As String = ""
                Dim request As New AtributosRequestGenerateXml
                ' The date is sent in ISO form, whatever the current culture.
                Dim IssuedOn As String = Now.ToString("yyyy-MM-ddTHH:mm:ss", Globalization.CultureInfo.InvariantCulture)
                Dim IssuedAt As String = "04010"
                Dim PaymentMethod As String = "PUE"
                Dim PaymentForm As String = "31"
                Dim Comments As String = ""
                Dim Currency As String = "MXN"
                Dim ExchangeRate As String = "1"
                Dim Version As String = "4.0"
                Dim Reimbursement As String = "false"
                ' mysqlCon is reused here, so the @serie parameter added above can still be
                ' attached; this query does not reference it. The returned value becomes the
                ' issuer Id.
                mysqlCon.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_RFC_ID_PROD';"
                Dim EmpIdListo As String = _execScalar(mysqlCon)

                ' Issuer and receiver data are fixed literals; only the issuer Id comes from
                ' configuration.
                Dim IssuerRfc As String = "AAA010101AAA"
                Dim IssuerRfcName As String = "TIENDA LORMELIX"
                Dim IssuerTaxRegime As String = "601"
                Dim ReceiverRfc As String = "XAXX010101000"
                Dim ReceiverRfcName As String = "Publico General"
                Dim IntendedUse As String = "S01"
                Dim ReceiverTaxRegime As String = "616"
                Dim ReceiverPostalCode As String = "04010"

                Dim items As New List(Of Items_1)

                Cont = 0
                ' The second pass builds one invoice item per checked row, in grid order.
                For Each objGridRowItems As DataGridViewRow In DataGridView1.Rows
                    If CBool(objGridRowItems.Cells("chk").Value) = True Then
                        Dim taxesItem_1 As New Taxes_1
                        Dim BaseI = ""
                        Dim AmountI = ""
                        Dim RateI As String
                        Dim TaxI As String

                        ' The base is the amount without tax, rounded to cents, and the tax is
                        ' that rounded base times 0.16 with no further rounding. Example: CantFac
                        ' = 50 gives 50 / 1.16 = 43.1034…, so the base is 43.10 and the tax is
                        ' 43.10 × 0.16 = 6.896. With CantFac = 116 the values are 100 and 16. Both
                        ' are converted to String with the current culture, so the decimal
                        ' separator follows the machine settings.
                        BaseI = Math.Round((CantFac / 1.16), 2)
                        AmountI = (Math.Round((CantFac / 1.16), 2) * 0.16)
                        RateI = "16.00000"
                        TaxI = "IVA"

                        Dim PassThroughList As New List(Of PassThrough)
                        Dim PassThrough As New PassThrough()
                        PassThrough.Base = BaseI
                        PassThrough.Amount = AmountI
                        PassThrough.Rate = RateI
                        PassThrough.Tax = TaxI

                        PassThroughList.Add(PassThrough)

                        taxesItem_1.PassThrough = PassThroughList
                        Dim item As Items_1
                        Dim Id As String = objGridRowItems.Cells("product_id").Value
                        ' The description joins the order id and the reference with a _CUPON
                        ' suffix, then strips commas, slashes and single quotes. Example: order
                        ' 123 with reference A/4,5 becomes 123_A45_CUPON.
                        Dim Description As String = objGridRowItems.Cells("sale_order_id").Value.ToString & "_" & objGridRowItems.Cells("reference_order_number").Value.ToString & "_CUPON"
                        Description = Description.Replace(",", "")
                        Description = Description.Replace("/", "")
                        Description = Description.Replace("'", "")

                        Dim Quantity As String = 1
                        ' UnitaryAmount repeats the rounded base, so with Quantity 1 each item's
                        ' amount equals its tax base.
                        Dim UnitaryAmount As String = Math.Round((CantFac / 1.16), 2)
                        Dim ProductCode As String = "01010101"
                        Dim UnitsCode As String = "ACT"
                        Dim Units As String = "ACT"
                        Dim Items_taxation_type As String = "02"

                        item = New Items_1 With {.Id = Id, .Description = Description, .Quantity = Quantity, .UnitaryAmount = UnitaryAmount, .ProductCode = ProductCode, .UnitsCode = UnitsCode, .Units = Units, .Taxes_1 = taxesItem_1, .Items_taxation_type = Items_taxation_type}
                        items.Add(item)
                        Cont = Cont + 1
                    End If
                Next

                ' A single default Taxes_2 is sent. Together with the bracket replacement after
                ' serialization, a list that serializes to one empty object goes out as an empty
                ' array.
                Dim Taxes_2s As New List(Of Taxes_2)

                Dim Taxes_2 As New Taxes_2

                Taxes_2s.Add(Taxes_2)

                Dim RelatedCfdisType As String
                RelatedCfdisType = ""

                ' RelatedCfdis always holds one entry with an empty relationship type and a single
                ' empty UUID.
                Dim RelatedCfdis As New List(Of RelatedCfdis)
                Dim Uuids1 As New List(Of String)
                Uuids1.Add("")
                Dim RelatedCfdi As New RelatedCfdis With {.Relationship_type = RelatedCfdisType, .Uuids = Uuids1}
                RelatedCfdis.Add(RelatedCfdi)

                Dim issuer As New Issuer With {.Id = EmpIdListo, .Rfc = IssuerRfc, .RfcName = IssuerRfcName, .TaxRegime = IssuerTaxRegime}

                Dim address As New Address_1
                address.PostalCode = ReceiverPostalCode
                Dim receiver As New Receiver With {.Rfc = ReceiverRfc, .RfcName = ReceiverRfcName, .IntendedUse = IntendedUse, .TaxRegime = ReceiverTaxRegime, .Address = address}

                Dim Addendas As New Addendas
                Dim Export_type As String
                Export_type = "01"
                request.Series = serie
                request.Folio = Folio
                request.IssuedOn = IssuedOn
                request.IssuedAt = IssuedAt
                request.PaymentForm = PaymentMethod
                request.PaymentMethod = PaymentForm
                request.Comments = Comments
                request.Currency = Currency
                request.ExchangeRate = ExchangeRate
                request.Version = Version
                request.Reimbursement = Reimbursement
                request.Issuer = issuer
                request.Receiver = receiver
                request.Export_type = Export_type
                request.Items_1 = items
                request.Taxes_2 = Taxes_2s
                request.RelatedCfdisType = RelatedCfdisType
                request.RelatedCfdis = RelatedCfdis
                request.Addendas = Addendas

                ' The request is wrapped in brackets so it goes out as a one-element array. Every
                ' "[{}]" in the text then becomes "[]", so any list holding only an empty object
                ' is sent empty.
                Json = JsonConvert.SerializeObject(request)
                Json = "[" & Json & "]"
                Json = Json.Replace("[{}]", "[]")
                Dim respText As String

                ' idEmp holds the reference checked order.
                respText = GenerateXML(Json, idEmp) 'Mandamos a generar el XML

                Dim RespuestaJson As AtributosResponseCertify
                Dim invoiceId As String
                Dim invoiceClientName As String
                Dim invoiceCurrency As String
                Dim invoiceSubtotal As String
                Dim invoiceIva As String
                Dim invoiceTotal As String
                Dim invoicePdfUrl As String
                Dim invoicePdfFilename As String
                Dim invoiceXmlUrl As String
                Dim invoiceXmlFilename As String
                Dim invoiceInvoiceId As String
                Dim invoiceCfdiPaymentReceiptId As String
                Dim invoiceWithholdingId As String
                ' Each service step gates the next. An empty XML response, an empty signature or
                ' an "error" status each end the method before the folio update, so the folio
                ' keeps estatus=1 and is picked again on the next attempt.
                If respText <> "" Then
                    Dim respText_ As String = respText
                    ' Every run of twenty zeros in the response is swapped for a fixed
                    ' twenty-digit value. This altered text, not respText, is what gets signed and
                    ' later cut into the XML.
                    respText_ = respText_.Replace("00000000000000000000", "00001000000502461427")
                    Dim pk As AtributosResponseGenerateSignUsingPrivateKey = Generate_sign_using_private_key(respText_, idEmp)
                    Dim Xml As String
                    Dim XmlBase64 As String
                    If pk.Signature <> "" Then
                        ' The substring drops the first 9 and the last 2 characters, and the part
                        ' before the first comma is taken as the XML. Example: a 60-character
                        ' response keeps characters 9 to 57 (49 characters), and anything after
                        ' their first comma is ignored. A response shorter than 11 characters
                        ' throws and lands in the catch.
                        respText_ = respText_.Substring(9, respText_.Length - 11)
                        Dim respText_s() As String = respText_.Split(",")
                        Xml = respText_s(0)
                        ' GenerateCertify receives the serialized request JSON as its second
                        ' argument and the signature from the previous step as its third.
                        XmlBase64 = Json
                        Dim SignB64 As String = pk.Signature
                        RespuestaJson = GenerateCertify(Xml, XmlBase64, SignB64, idEmp)
                        If RespuestaJson.Status = "error" Then
                            ' On a failed certification, the log window gets one row for the first
                            ' checked order with the service's error text, and the window is shown
                            ' right away.
                            Dim rows As String() = New String() {idEmp, "ERROR: " & RespuestaJson.ErrorDescription, Replacem}
                            WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(rows)
                            WarehouseDeliveryOrderListLog.Show()
                            Return
                        Else
                            Dim status As String = RespuestaJson.Status
                            invoiceId = RespuestaJson.Invoice.Id
                            invoiceClientName = RespuestaJson.Invoice.ClientName
                            invoiceCurrency = RespuestaJson.Invoice.Currency
                            ' Subtotal and tax are recomputed from the certified total, not copied
                            ' from the request. The subtotal is Total / 1.16 rounded to 4 places,
                            ' and the tax is the remainder. Example: a total of 50 gives 43.1034
                            ' and 6.8966; a total of 116 gives 100 and 16.
                            invoiceSubtotal = Math.Round(Double.Parse(RespuestaJson.Invoice.Total / 1.16), 4)
                            Dim invoiceSubtotal_ As Double = RespuestaJson.Invoice.Total - invoiceSubtotal
                            invoiceIva = Math.Round(Double.Parse(invoiceSubtotal_), 4)
                            invoiceTotal = RespuestaJson.Invoice.Total
                            invoicePdfUrl = RespuestaJson.Invoice.Pdf.Url
                            invoicePdfFilename = RespuestaJson.Invoice.Pdf.Filename
                            invoiceXmlUrl = RespuestaJson.Invoice.Xml.Url
                            invoiceXmlFilename = RespuestaJson.Invoice.Xml.Filename
                            invoiceInvoiceId = RespuestaJson.Invoice.InvoiceId
                            invoiceCfdiPaymentReceiptId = RespuestaJson.Invoice.CfdiPaymentReceiptId
                            invoiceWithholdingId = RespuestaJson.Invoice.WithholdingId
                        End If
                    Else
                        RadMessageBox.Show("No se pudo obtener la Firma.", "Aviso", MessageBoxButtons.OK, RadMessageIcon.Error)
                        Return
                    End If
                Else
                    RadMessageBox.Show("No se pudo generar el XML.", "Aviso", MessageBoxButtons.OK, RadMessageIcon.Error)
                    Return
                End If
                ' This is reached only after certification, so the folio is closed once it is
                ' used.
                Dim mySQLCon1 As New MySqlCommand
                ' The update matches on both series and folio. A Nothing series or folio is sent
                ' as an empty string, which matches only rows whose value is empty.
                mySQLCon1.CommandText = "UPDATE sale_order_folio_listo SET estatus = 0 WHERE serie=@serie and folio = @folio;"
                mySQLCon1.Parameters.AddWithValue("@serie", If(serie, ""))
                mySQLCon1.Parameters.AddWithValue("@folio", If(Folio, ""))
                _InsertUpdateData(mySQLCon1)
                Dim mySQLCon2 As New MySqlCommand
                ' The whole certification response is stored as JSON, and the UUID is the PDF
                ' filename without ".pdf". If the response had no PDF filename, Replace on Nothing
                ' throws, and the catch runs after the folio has already been closed.
                Dim RespuestaStr As String = JsonConvert.SerializeObject(RespuestaJson)
                Dim UUID As String = invoicePdfFilename.Replace(".pdf", "")
                ' The third pass writes one record per checked order. All records carry the same
                ' request, response, invoice figures, series and folio, while idEmp and Replacem
                ' are overwritten for each row. Parameters are cleared on each iteration because
                ' the same command object is reused.
                For Each objGridRowListo As DataGridViewRow In DataGridView1.Rows
                    If CBool(objGridRowListo.Cells("chk").Value) = True Then
                        idEmp = objGridRowListo.Cells("sale_order_id").Value.ToString
                        Replacem = objGridRowListo.Cells("reference_order_number").Value.ToString
                        mySQLCon2.CommandText = " insert into listo_request (sale_order_id, reference_order_number, request, response, invoice_id,
                            invoice_client_name, invoice_currency, invoice_subtotal, invoice_iva, invoice_total, invoice_pdf_url, invoice_pdf_filename,
                            invoice_xml_url, invoice_xml_filename, invoice_invoice_id, invoice_cfdi_payment_receipt_id,
                            invoice_withholding_id, UUID, date_created, user_id, serie, folio)
                            values(@sale_order_id, @reference_order_number, @request, @response, @invoice_id, @invoice_client_name, @invoice_currency, @invoice_subtotal, @invoice_iva, @invoice_total, @invoice_pdf_url, @invoice_pdf_filename, @invoice_xml_url, @invoice_xml_filename, @invoice_invoice_id, @invoice_cfdi_payment_receipt_id, @invoice_withholding_id, @uuid, Now(), @user_id, @serie, @folio);"
                        mySQLCon2.Parameters.Clear()
                        mySQLCon2.Parameters.AddWithValue("@sale_order_id", idEmp)
                        mySQLCon2.Parameters.AddWithValue("@reference_order_number", Replacem)
                        mySQLCon2.Parameters.AddWithValue("@request", Json)
                        mySQLCon2.Parameters.AddWithValue("@response", RespuestaStr)
                        mySQLCon2.Parameters.AddWithValue("@invoice_id", invoiceId)
                        mySQLCon2.Parameters.AddWithValue("@invoice_client_name", If(invoiceClientName, ""))
                        mySQLCon2.Parameters.AddWithValue("@invoice_currency", If(invoiceCurrency, ""))
                        mySQLCon2.Parameters.AddWithValue("@invoice_subtotal", invoiceSubtotal)
                        mySQLCon2.Parameters.AddWithValue("@invoice_iva", invoiceIva)
                        mySQLCon2.Parameters.AddWithValue("@invoice_total", invoiceTotal)
                        mySQLCon2.Parameters.AddWithValue("@invoice_pdf_url", If(invoicePdfUrl, ""))
                        mySQLCon2.Parameters.AddWithValue("@invoice_pdf_filename", If(invoicePdfFilename, ""))
                        mySQLCon2.Parameters.AddWithValue("@invoice_xml_url", If(invoiceXmlUrl, ""))
                        mySQLCon2.Parameters.AddWithValue("@invoice_xml_filename", If(invoiceXmlFilename, ""))
                        mySQLCon2.Parameters.AddWithValue("@invoice_invoice_id", invoiceInvoiceId)
                        mySQLCon2.Parameters.AddWithValue("@invoice_cfdi_payment_receipt_id", If(invoiceCfdiPaymentReceiptId, ""))
                        mySQLCon2.Parameters.AddWithValue("@invoice_withholding_id", If(invoiceWithholdingId, ""))
                        mySQLCon2.Parameters.AddWithValue("@uuid", If(UUID, ""))
                        ' The user id is read from the text of a label on MDIParent1, not from the
                        ' user data table used for the permission check.
                        mySQLCon2.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
                        mySQLCon2.Parameters.AddWithValue("@serie", If(serie, ""))
                        mySQLCon2.Parameters.AddWithValue("@folio", If(Folio, ""))
                        _InsertUpdateData(mySQLCon2)
                    End If
                Next

            Else

            End If
            ' This loop runs when the invoicing branch was skipped and also after that branch
            ' completed. Each checked order gets an autofactura_request row with source 'OT' and a
            ' fixed OK text, plus an OK line in the log grid, which is not shown here.
            Dim mySQLConAuto As New MySqlCommand
            For Each objGridRow As DataGridViewRow In DataGridView1.Rows
                If CBool(objGridRow.Cells("chk").Value) = True Then
                    ' Unlike the earlier passes, cell values are assigned without ToString, so a
                    ' DBNull cell fails the String conversion and goes to the catch.
                    idEmp = objGridRow.Cells("sale_order_id").Value
                    Replacem = objGridRow.Cells("reference_order_number").Value
                    mySQLConAuto.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) VALUES (@sale_order_id,@reference_order_number,'OT','0',' ','OK: ENVIADO A LISTO', NOW())"
                    mySQLConAuto.Parameters.Clear()
                    mySQLConAuto.Parameters.AddWithValue("@sale_order_id", If(idEmp, ""))
                    mySQLConAuto.Parameters.AddWithValue("@reference_order_number", If(Replacem, ""))
                    _InsertUpdateData(mySQLConAuto)
                    Dim rows As String() = New String() {idEmp, "OK", Replacem}
                    WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(rows)
                End If

            Next
        Catch ex As Exception
            ' Any exception shows only its message; nothing here undoes the inserts or the folio
            ' update already made.
            RadMessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, RadMessageIcon.Error)
        End Try

    End Sub

End Class
