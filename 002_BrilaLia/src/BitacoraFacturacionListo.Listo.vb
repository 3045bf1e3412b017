' Handles a billing form's actions: importing an Excel workbook into AF, turning the checked rows
' of DataGridView1 into one consolidated invoice request, and calling the Listo API to generate
' XML, sign and certify. The consolidated path builds an indexed items[n][field] request string,
' stores it in autofactura_request once per checked order, and adds the outcome to
' WarehouseDeliveryOrderListLog's grid. The three Listo helpers read their endpoint and
' credentials from m_configuration on every call and record each exchange through
' _addRequestTrack. They report failure by showing a message box and returning an empty string or
' Nothing rather than throwing.
Imports System.IO
Imports System.Net
Imports System.Text
Imports MerchantBLLWPF.Modelos
Imports MySqlConnector
Imports Telerik.WinControls

Partial Public Class BitacoraFacturacionListo
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Lets the user pick a workbook and passes it with a sheet number to clsImportaExcel.EnviaAF;
    ''' any exception while choosing the sheet or sending is shown in an error box instead of
    ''' propagating.
    ''' </summary>
    Private Sub cmdImportarAF_Click(sender As System.Object, e As System.EventArgs) Handles cmdImportarAF.Click
        Try
            Dim ofd = New OpenFileDialog With {
                .Title = "Seleccione el archivo Excel a importar",
                .Filter = "Archivos de Excel (*.xls, *.xlsx)|*.xls;*.xlsx"
            }

            If ofd.ShowDialog() =
                            System.Windows.Forms.DialogResult.OK Then

                Dim cls_excel As New clsImportaExcel
                ' The result is treated as the sheet count; with one sheet, that value is passed
                ' on as the sheet number.
                Dim sheetNo As Byte = cls_excel.VerificaExcel(ofd.FileName)
                If sheetNo > 1 Then
                    ' The InputBox answer is converted implicitly to Byte, so a non-numeric or
                    ' empty answer (such as Cancel) throws, is reported by the Catch, and nothing
                    ' is sent.
                    sheetNo = InputBox("Este archivo tiene mas de una hoja. Seleccione la hoja que desea importar.", "Archivo con varias hojas", 1)
                End If
                cls_excel.EnviaAF(ofd.FileName, sheetNo)
                RadMessageBox.Show("Archivo enviado a AF correctamente.", "Archivo enviado", MessageBoxButtons.OK, RadMessageIcon.Info)
            End If

        Catch ex As Exception
            RadMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Records a billing request for every checked row in DataGridView1. Users with
    ''' sales_reinvoicing = 1 choose between one consolidated request built here and per-row
    ''' handling in NoConsolidado_LISTO. Other users always go to NoConsolidado_LISTO.
    ''' </summary>
    Private Sub BtnEnviarListo_Click(sender As Object, e As EventArgs) Handles BtnEnviarListo.Click
        Dim Resp = RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo en MERCHANT, desea continuar?", "Aviso", MessageBoxButtons.YesNo, RadMessageIcon.Question)
        If Resp = DialogResult.No Then Exit Sub
        Dim client5 = New WebClient()
        Dim _ValoresArray As String()


        Dim ref_ As String
        Dim Producto As String
        Dim Precio As String
        Dim Cantidad As String
        Dim Categoria As String
        Dim Sale_order_id As String
        Dim myCmd_q As New MySqlCommand

        ' Read up front because both non-consolidated branches need it; the same command object is
        ' passed to NoConsolidado_LISTO.
        myCmd_q.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_MERCADOTAUTOFACTURA';"
        Dim URL_API As String = _execScalar(myCmd_q)
        ' Only the first row of the user info table is consulted, for the sales_reinvoicing flag.
        Dim row As DataRow = ds_userinfo.Tables(0).Rows(0)

        If row("sales_reinvoicing") = 1 Then
            Select Case RadMessageBox.Show("¿Crear una factura consolidada con estas lineas?", "Atención", MessageBoxButtons.YesNoCancel, RadMessageIcon.Question)
                Case DialogResult.Yes
                    Dim _ref As String
                    Dim _refTitle As String
                    Dim _ValuesConsolidadoQry1 As String
                    Dim _ValuesConsolidadoQry2 As String
                    Dim _ValuesConsolidadoQry3 As String
                    Dim _ValuesConsolidadoQry4 As String
                    Dim _ValuesConsolidadoQry5 As String
                    Dim _ValuesConsolidadoQry7 As String
                    Dim alert As String
                    Dim incluirEnvio As Boolean

                    _ref = ""
                    ref_ = ""
                    _ValuesConsolidadoQry1 = ""
                    _ValuesConsolidadoQry2 = ""
                    _ValuesConsolidadoQry3 = ""
                    _ValuesConsolidadoQry4 = ""
                    _ValuesConsolidadoQry5 = ""
                    _ValuesConsolidadoQry7 = ""
                    alert = "0"

                    incluirEnvio = False


                    If row("sales_reinvoicing") = 1 Then
                        ' The index is free text; any answer other than "0" or empty is appended
                        ' to the invoice reference later.
                        alert = InputBox("¿Desea agregar un indice a esta factura? Ingrese un numero, si no escriba 0", "Numero de Indice", "0")


                        ' Cancel here aborts before any row is read; No just leaves shipping out
                        ' of the request.
                        Select Case RadMessageBox.Show("¿Incluir costo de envio?", "Incluir envio", MessageBoxButtons.YesNoCancel, RadMessageIcon.Question)
                            Case DialogResult.Yes
                                incluirEnvio = True
                            Case DialogResult.Cancel
                                Exit Sub
                        End Select

                    End If


                    ' cnt is the item index in the request and can run ahead of the number of
                    ' checked rows, because a shipping line takes its own index.
                    Dim cnt = 0
                    For Each line As DataGridViewRow In DataGridView1.Rows
                        ' The chk cell value is used directly as a Boolean, so only checked rows
                        ' contribute.
                        If line.Cells("chk").Value Then
                            Sale_order_id = line.Cells("sale_order_id").Value
                            ref_ = line.Cells("reference_order_number").Value
                            Dim customer_id As Integer = line.Cells("customer_id").Value
                            Producto = line.Cells("product_name").Value
                            ' Divides the tax-inclusive unit price by 1.16, e.g. 116 becomes 100;
                            ' the result is held as text and concatenated into the request.
                            Precio = (line.Cells("unit_price_tax_inc").Value / 1.16)
                            Cantidad = line.Cells("quantity").Value
                            Categoria = line.Cells("category_id").Value

                            ' One row in this category stops the whole run with a message, before
                            ' anything is recorded for any row.
                            If Categoria = "1010101" Then
                                MsgBox("Producto en categoria generica, rectificar categoria: " & Sale_order_id, vbInformation, "Aviso")
                                Exit Sub
                            End If

                            Dim ShippingAmount As Single
                            ' A blank or null shipping cell counts as zero; other text must parse
                            ' as a Single, and a parse failure here is not caught by this handler.
                            If line.Cells("shipping_amount").Value.ToString.Trim.Length = 0 Then
                                ShippingAmount = 0
                            Else
                                ShippingAmount = Single.Parse(line.Cells("shipping_amount").Value)
                            End If

                            ' Collects each order id with a trailing "_", e.g. ids 11 and 12 give
                            ' "11_12_" before trimming.
                            _ref = _ref & Sale_order_id & "_"

                            _ValuesConsolidadoQry1 = "items[" & cnt & "][stock_id]=" & Categoria

                            If row("sales_reinvoicing") = 1 Then
                                ' The description carries the reference number, the order id and
                                ' the product, e.g. "R9_11_Shirt"; the else shape leaves out the
                                ' id.
                                _ValuesConsolidadoQry2 = "items[" & cnt & "][description]=" & ref_ & "_" & Sale_order_id & "_" & Producto
                            Else
                                _ValuesConsolidadoQry2 = "items[" & cnt & "][description]=" & ref_ & "_" & Producto
                            End If


                            _ValuesConsolidadoQry3 = "items[" & cnt & "][price]=" & Precio
                            _ValuesConsolidadoQry4 = "items[" & cnt & "][discount]=0"
                            _ValuesConsolidadoQry5 = "items[" & cnt & "][qty]=" & Cantidad

                            ' A separate shipping item is added only for customer 27, when the
                            ' user chose to include shipping and the row has a positive amount.
                            If customer_id = 27 And incluirEnvio And ShippingAmount > 0 Then


                                ' Shipping lines use the item index that follows the current
                                ' order line.
                                Dim CategoriaEnvio As String = "items[" & (cnt + 1) & "][stock_id]=78102205"
                                Dim productoEnvio As String = "items[" & (cnt + 1) & "][description]=envio"
                                ' Shipping is also divided by 1.16, so 58 becomes 50.
                                Dim PrecioEnvio As String = "items[" & (cnt + 1) & "][price]=" & (ShippingAmount / 1.16)
                                Dim RfcEnvio As String = "items[" & (cnt + 1) & "][discount]=0"
                                Dim ClienteEnvio As String = "items[" & (cnt + 1) & "][qty]=1"


                                ' Example: a first row with shipping puts the order at items[0]
                                ' and shipping at items[1]; with this increment and the one below,
                                ' the next row starts at items[2].
                                _ValuesConsolidadoQry7 += _ValuesConsolidadoQry1 & "&" & _ValuesConsolidadoQry2 & "&" & _ValuesConsolidadoQry3 & "&" & _ValuesConsolidadoQry4 & "&" & _ValuesConsolidadoQry5 & "&" & CategoriaEnvio & "&" & productoEnvio & "&" & PrecioEnvio & "&" & RfcEnvio & "&" & ClienteEnvio & "&"
                                cnt += 1

                            Else
                                _ValuesConsolidadoQry7 += _ValuesConsolidadoQry1 & "&" & _ValuesConsolidadoQry2 & "&" & _ValuesConsolidadoQry3 & "&" & _ValuesConsolidadoQry4 & "&" & _ValuesConsolidadoQry5 & "&"
                            End If
                            ' Runs for every checked row, so a row with a shipping line advances
                            ' cnt by two in total.
                            cnt += 1

                        End If
                    Next
                    ' This drops the trailing "_" added after each order id. If no row is checked,
                    ' _ref is empty and nothing is built or recorded.
                    If _ref.Length = 0 Then Exit Sub
                    _ref = _ref.Substring(0, _ref.Length - 1)

                    ' Example: last reference R9, ids "11_12" and index 3 give "ref=R9_11_12_3";
                    ' index "0" or empty gives "ref=R9_11_12". The reference part comes from the
                    ' last checked row only.
                    If alert <> "0" And Len(alert) > 0 Then
                        _refTitle = "ref=" & ref_ & "_" & _ref & "_" & alert
                    Else
                        _refTitle = "ref=" & ref_ & "_" & _ref

                    End If

                    ' Drops the "&" left after the final item, then puts the ref parameter first
                    ' in the request.
                    _ValuesConsolidadoQry7 = _ValuesConsolidadoQry7.Substring(0, _ValuesConsolidadoQry7.Length - 1)
                    _ValuesConsolidadoQry7 = _refTitle & "&" & _ValuesConsolidadoQry7

                    Dim qry As New MySqlCommand
                    Try


                        ' Each checked row gets its own autofactura_request row, all sharing the
                        ' same consolidated request string and the OK response text.
                        For Each Line As DataGridViewRow In DataGridView1.Rows
                            If Line.Cells("chk").Value Then
                                Sale_order_id = Line.Cells("sale_order_id").Value
                                ref_ = Line.Cells("reference_order_number").Value
                                qry.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) VALUES (@sale_order_id,@reference_order_number,'OT','0',@request_str,'OK: ENVIADO A LISTO', NOW())"
                                qry.Parameters.Clear()
                                qry.Parameters.AddWithValue("@sale_order_id", Sale_order_id)
                                qry.Parameters.AddWithValue("@reference_order_number", ref_)
                                qry.Parameters.AddWithValue("@request_str", _ValuesConsolidadoQry7)
                                _InsertUpdateData(qry)
                                _ValoresArray = {_ref, "OK", _refTitle}

                            End If
                        Next

                        _ValoresArray = {_ref, "OK", _refTitle}
                        ' One log line is added for the whole consolidated request, not one per
                        ' order.
                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(_ValoresArray)
                    Catch ex As Exception

                        ' If any insert fails, every checked row is inserted again with the error
                        ' text as response, so rows written before the failure end up with a
                        ' second record.
                        For Each Line As DataGridViewRow In DataGridView1.Rows
                            If Line.Cells("chk").Value Then
                                Sale_order_id = Line.Cells("sale_order_id").Value
                                ref_ = Line.Cells("reference_order_number").Value
                                qry.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) " &
                                    " VALUES (@sale_order_id,@reference_order_number,'OT','0',@request_str,@response_str, NOW())"
                                qry.Parameters.Clear()
                                qry.Parameters.AddWithValue("@sale_order_id", Sale_order_id)
                                qry.Parameters.AddWithValue("@reference_order_number", ref_)
                                qry.Parameters.AddWithValue("@request_str", _ValuesConsolidadoQry7)
                                qry.Parameters.AddWithValue("@response_str", ex.Message)
                                _InsertUpdateData(qry)
                            End If

                        Next


                        ' The log grid receives one ERROR line carrying the exception message.
                        _ValoresArray = {_ref, "ERROR", ex.Message}
                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(_ValoresArray)
                    End Try


                Case DialogResult.No

                    ' Declining consolidation hands the selected rows to NoConsolidado_LISTO with
                    ' the endpoint read above.
                    NoConsolidado_LISTO(URL_API, myCmd_q)
                Case DialogResult.Cancel

                    Exit Sub
            End Select
        Else

            NoConsolidado_LISTO(URL_API, myCmd_q)
        End If

        ' Reached after both the OK and ERROR outcomes of the consolidated block; the log form
        ' shown next holds the actual result.
        RadMessageBox.Show("Proceso Termino con Exito.", "Aviso", MessageBoxButtons.OK, RadMessageIcon.Info)
        WarehouseDeliveryOrderListLog.Show()

    End Sub

    Private Sub btnExportarListo_Click(sender As Object, e As EventArgs) Handles btnExportarListo.Click
    End Sub

    Private Sub btnFacturaListo_Click(sender As Object, e As EventArgs) Handles btnFacturaListo.Click
    End Sub

    ''' <summary>
    ''' Posts a JSON request to the Listo generate_xml endpoint and returns the response body.
    ''' Failures do not reach the caller as exceptions: a message box is shown, the request and
    ''' error text go to _addRequestTrack, and an empty string is returned, so callers test for "".
    ''' </summary>
    Public Function GenerateXML(json_request, SaleOrderId) As String
        Dim MyCmd = New MySqlCommand
        ' Every value is looked up on each call; only the base URL and the token are used in this
        ' method.
        MyCmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_API_URL_PROD';"
        Dim URL_API_a As String = _execScalar(MyCmd)

        MyCmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_TOKEN_PROD';"
        Dim API_TOKEN As String = _execScalar(MyCmd)

        MyCmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_ID_PROD';"
        Dim API_VAULT_PRIVATE_KEYS As String = _execScalar(MyCmd)

        MyCmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_CERTIFICATE_NUM_PROD';"
        Dim API_VAULT_PRIVATE_KEYS_CN As String = _execScalar(MyCmd)

        MyCmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_RFC_ID_PROD';"
        Dim API_VAULT_PRIVATE_RFC As String = _execScalar(MyCmd)

        MyCmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_CERTIFICADO_BASE64_PROD';"
        Dim CertificadoBase64 As String = _execScalar(MyCmd)

        Dim httpWebRequest As HttpWebRequest
        Dim request As String
        Dim httpResponse As HttpWebResponse
        Dim respuesta As String

        Try
            ' The path is appended directly, so the configured base URL must end with "/".
            URL_API_a += "invoicing/generate_xml"
            httpWebRequest = CType(WebRequest.Create(URL_API_a), HttpWebRequest)
            httpWebRequest.Headers("Authorization") = "Token " & API_TOKEN
            httpWebRequest.Headers("cache-control") = "no-cache"
            httpWebRequest.Method = "POST"
            httpWebRequest.ContentType = "application/json"
            request = json_request
            Using reqStream = httpWebRequest.GetRequestStream()
                ' The body is sent as UTF-8; the string is encoded twice, once for the data and
                ' once for its length.
                reqStream.Write(Encoding.UTF8.GetBytes(request), 0, Encoding.UTF8.GetBytes(request).Count)
            End Using
            httpResponse = CType(httpWebRequest.GetResponse(), HttpWebResponse)
            Using respStream = New StreamReader(httpResponse.GetResponseStream())
                respuesta = respStream.ReadToEnd()
            End Using
            httpResponse.Close()
            Dim Response As String = respuesta
            ' A body of 100 characters or fewer is treated as an error message and thrown, landing
            ' in the general Catch below with that text.
            If Len(Response) > 100 Then
                Return Response
            Else
                Throw New Exception(Response)
            End If


        Catch ex As WebException
            ' Reached when GetResponse fails, for example on an error status or an unreachable
            ' host; the request is tracked with the exception message as its response.
            Dim msg As String
            respuesta = ex.Message
            msg = httpWebRequest.ToString
            MsgBox("Ocurrio generar el XML: " & Environment.NewLine & ex.Message,
                           vbCritical, "Error")

            _addRequestTrack(request, respuesta, "0", SaleOrderId, "Merch Listo")
            Dim strNothing As String = ""
            Return strNothing
        Catch ex As Exception
            ' Also catches the short-response exception thrown above, so the message shown and
            ' logged is then the server body.
            Dim a = ex.Message
            respuesta = a
            MsgBox("Ocurrio generar el XML: " & Environment.NewLine & ex.Message,
                           vbCritical, "Error")

            _addRequestTrack(request, respuesta, "0", SaleOrderId, "Merch Listo")
            Dim strNothing As String = ""
            Return strNothing
        End Try

    End Function

    ''' <summary>
    ''' Asks clsListo to sign the message with the key and RFC ids from m_configuration, then logs
    ''' the request and the returned signature. On any exception it shows a message, logs the error
    ''' text and returns Nothing, so callers must check for Nothing before reading Signature.
    ''' </summary>
    Public Function Generate_sign_using_private_key(message, SaleOrderId) As AtributosResponseGenerateSignUsingPrivateKey
        Dim clsListoSign = New clsListo()
        Dim MyCmd = New MySqlCommand
        MyCmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_API_URL_PROD';"
        Dim URL_API As String = _execScalar(MyCmd)

        MyCmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_TOKEN_PROD';"
        Dim API_TOKEN As String = _execScalar(MyCmd)

        MyCmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_ID_PROD';"
        Dim API_VAULT_PRIVATE_KEYS As String = _execScalar(MyCmd)

        MyCmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_RFC_ID_PROD';"
        Dim API_VAULT_PRIVATE_RFC As String = _execScalar(MyCmd)


        Dim sign As AtributosResponseGenerateSignUsingPrivateKey = New AtributosResponseGenerateSignUsingPrivateKey

        Dim json_request As String = message
        Dim response As String = ""

        Try
            ' Argument order is URL, token, RFC id, then private key id.
            sign = clsListoSign.Generatesignusingprivatekey(URL_API, API_TOKEN, API_VAULT_PRIVATE_RFC, API_VAULT_PRIVATE_KEYS, message)
            response = sign.Signature
            ' Only a successful call logs the signature as the response.
            _addRequestTrack(json_request, response, "0", SaleOrderId, "Merch Listo")
            Return sign
        Catch ex As Exception
            response = ex.Message
            MsgBox("Ocurrio un error al crear guia: " & Environment.NewLine & ex.Message,
                        vbCritical, "Error")

            _addRequestTrack(json_request, response, "0", SaleOrderId, "Merch Listo")

            sign = Nothing
            Return sign
        End Try

    End Function


    ''' <summary>
    ''' Sends the xml, data and signature to clsListo.Certify with the certificate number and base64
    ''' certificate from m_configuration. The tracked request text is empty. The logged response is
    ''' the certify status or the exception message. On failure it shows a message box and returns
    ''' Nothing.
    ''' </summary>
    Public Function GenerateCertify(xml, data, signature, SaleOrderId) As AtributosResponseCertify
        Dim clsListoCertify = New clsListo()
        Dim MyCmd = New MySqlCommand
        MyCmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_API_URL_PROD';"
        Dim URL_API As String = _execScalar(MyCmd)

        MyCmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_TOKEN_PROD';"
        Dim API_TOKEN As String = _execScalar(MyCmd)

        MyCmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_CERTIFICATE_NUM_PROD';"
        Dim API_VAULT_PRIVATE_KEYS_CN As String = _execScalar(MyCmd)

        MyCmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_CERTIFICADO_BASE64_PROD';"
        Dim CertificadoBase64 As String = _execScalar(MyCmd)

        Dim certify As AtributosResponseCertify = New AtributosResponseCertify

        Dim json_request As String = ""
        Dim response As String = ""

        Try
            ' Argument order is URL, token, xml, data, certificate number, signature, then the
            ' base64 certificate.
            certify = clsListoCertify.Certify(URL_API, API_TOKEN, xml, data, API_VAULT_PRIVATE_KEYS_CN, signature, CertificadoBase64)
            response = certify.Status.ToString()
            _addRequestTrack(json_request, response, "0", SaleOrderId, "Merch Listo")
            Return certify
        Catch ex As Exception
            response = ex.Message
            MsgBox("Ocurrio un error al crear la factura: " & Environment.NewLine & ex.Message,
                        vbCritical, "Error")

            _addRequestTrack(json_request, response, "0", SaleOrderId, "Merch Listo")
            certify = Nothing
            Return certify
        End Try


    End Function

End Class
