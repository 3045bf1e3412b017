' Creates a shipping label for one sale order through either of two carrier paths and records the
' result. Both functions read the sender from the warehouse chosen in ShipmentFormCB, the product
' from ProductIdLbl and the receiver from sale_order_header, then call the carrier and accept a
' label only when it comes back with at least 100 characters of Base64. On success, each writes
' the same three database rows through one shared command, fills the tracking box on
' SaleOrderDetailForm, and logs request and response with _addRequestTrack. Failures show a
' message box and are logged too.
Imports MySqlConnector

Imports MerchantBLLWPF
Imports MerchantBLLWPF.seller_centerClient
Imports System.Net
Imports System.Text
Imports System.IO
Imports ClosedXML.Excel
Imports Telerik.WinControls
Imports Newtonsoft

Imports Newtonsoft.Json
Imports MerchantBLLWPF.Modelos


Imports System.Security.Cryptography

Imports System.Web.Script
Imports Newtonsoft.Json.Linq
Imports MerchantBLLWPF.wsRedPack


Imports System.Printing
Imports System.Runtime.Serialization.Json
Imports PdfPrintingNet

Partial Public Class ShippmentList
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Builds one JSON order from the database rows, posts it to the endpoint stored in
    ''' m_configuration and returns True only after the label and tracking rows are saved; any
    ''' rejection or exception returns False.
    ''' </summary>
    Public Function _handU_Nacional_label(sale_order_id, id_rate, amount)
        Dim mc As New MySqlConnector.MySqlCommand
        Dim mcd As New MySqlConnector.MySqlCommand
        Dim mc_dest As New MySqlConnector.MySqlCommand
        Dim mc_config As New MySqlConnector.MySqlCommand

        ' SelectedValue must be set, otherwise ToString on Nothing throws here, before the Try
        ' block below.
        Dim warehouse_id = ShipmentFormCB.SelectedValue.ToString()

        Dim product_id = ProductIdLbl.Text

        mc.CommandText = "select * from warehouse where warehouse_id = @warehouse_id;"
        mc.Parameters.AddWithValue("@warehouse_id", warehouse_id)
        mcd.CommandText = "select product_id,product_name,weight,height,width,length,seller_sku,is_kit from product where product_id = @product_id;"
        mcd.Parameters.AddWithValue("@product_id", product_id)

        ' shippinig_statecode and shipping_cost are selected but not copied into the request built
        ' below.
        mc_dest.CommandText = "SELECT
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
        mc_dest.Parameters.AddWithValue("@sale_order_id", sale_order_id)

        ' Three separate queries run, so sender, product and receiver come from whatever rows
        ' exist at this moment, not from one consistent snapshot.
        Dim sender = ModelMain._GetDataSet(mc, "info_from")
        Dim product = ModelMain._GetDataTable(mcd)
        Dim receiver = ModelMain._GetDataSet(mc_dest, "info_to")

        ' CInt throws on non-numeric text; because this runs outside the Try, that error goes to
        ' the caller instead of the message box and log.
        Dim quantity As Integer = CInt(SaleOrderDetailForm.QuantityTxt.Text)

        Dim dataUser As String
        Dim dataPass As String

        ' The same command object is reused for every configuration read; only its text changes,
        ' and no parameters are added until the inserts further down.
        mc_config.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_HANDU_USER';"
        dataUser = ModelMain._execScalar(mc_config)

        mc_config.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_HANDU_PASS';"
        dataPass = ModelMain._execScalar(mc_config)

        ' Each lookup takes row 0 only, so an empty result raises an exception that reaches the
        ' caller unlogged.
        Dim fromRow As DataRow = sender.Tables(0).Rows(0)
        Dim toRow As DataRow = receiver.Tables(0).Rows(0)
        Dim productRow As DataRow = product.Rows(0)

        ' The date is formatted with the invariant culture, so it is always two-digit day,
        ' two-digit month and four-digit year separated by slashes, whatever the machine's
        ' regional settings. The content field joins SKU, product id and quantity, so SKU "ABC",
        ' id 17 and quantity 2 give "ABC, 17, 2". The external and internal number fields and the
        ' references are fixed strings, and the declared value is a constant.
        Dim parametro As New JObject(
            New JProperty("registro", Date.Now.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)),
            New JProperty("remitente", Convert.ToString(fromRow.Item("contact_name"))),
            New JProperty("compania", Convert.ToString(fromRow.Item("company"))),
            New JProperty("direccion", Convert.ToString(fromRow.Item("address_1"))),
            New JProperty("num_ext", "--"),
            New JProperty("num_int", "--"),
            New JProperty("colonia", Convert.ToString(fromRow.Item("address_2"))),
            New JProperty("municipio", Convert.ToString(fromRow.Item("address_2"))),
            New JProperty("entidad_fed", Convert.ToString(fromRow.Item("state"))),
            New JProperty("ciudad", Convert.ToString(fromRow.Item("city"))),
            New JProperty("cp", Convert.ToString(fromRow.Item("zipcode"))),
            New JProperty("telefono", Convert.ToString(fromRow.Item("contact_phone"))),
            New JProperty("email", Convert.ToString(fromRow.Item("contact_email"))),
            New JProperty("referencias", "NA"),
            New JProperty("destinatario", Convert.ToString(toRow.Item("shipping_recipient"))),
            New JProperty("compania_dest", "NA"),
            New JProperty("direc_dest", Convert.ToString(toRow.Item("shipping_address1"))),
            New JProperty("num_ext_dest", Convert.ToString(toRow.Item("shipping_address2"))),
            New JProperty("num_int_dest", ""),
            New JProperty("colonia_dest", Convert.ToString(toRow.Item("shipping_neighborhood"))),
            New JProperty("municipio_dest", Convert.ToString(toRow.Item("shipping_municipality"))),
            New JProperty("ent_fed_dest", Convert.ToString(toRow.Item("shipping_state"))),
            New JProperty("ciudad_dest", Convert.ToString(toRow.Item("shipping_city"))),
            New JProperty("cp_dest", Convert.ToString(toRow.Item("shipping_zipcode"))),
            New JProperty("telefono_dest", Convert.ToString(toRow.Item("shipping_phone"))),
            New JProperty("email_dest", Convert.ToString(fromRow.Item("contact_email"))),
            New JProperty("referencias_dest", Convert.ToString(toRow.Item("comments"))),
            New JProperty("sku", Convert.ToString(productRow.Item("seller_sku"))),
            New JProperty("contenido", Convert.ToString(productRow.Item("seller_sku")) & ", " & Convert.ToString(productRow.Item("product_id")) & ", " & quantity),
            New JProperty("largo", Convert.ToString(productRow.Item("length"))),
            New JProperty("ancho", Convert.ToString(productRow.Item("width"))),
            New JProperty("alto", Convert.ToString(productRow.Item("height"))),
            New JProperty("peso_real", Convert.ToString(productRow.Item("weight"))),
            New JProperty("valor", "2449.00"))

        ' The order goes inside a one-element array under "parameters", next to the credentials
        ' read from configuration.
        Dim bodyHandU As New JObject(
            New JProperty("Usuario", Convert.ToString(dataUser)),
            New JProperty("Password", Convert.ToString(dataPass)),
            New JProperty("parameters", New JArray(parametro)))

        ' The string that is sent is captured here, before the password is masked, so the request
        ' carries the real value and only the later copy carries the mask.
        Dim dataHandU As String = bodyHandU.ToString(Newtonsoft.Json.Formatting.None)

        ' the password is kept out of the request track
        bodyHandU("Password") = New JValue("****")
        Dim dataHandULog As String = bodyHandU.ToString(Newtonsoft.Json.Formatting.None)

        ' Empty configuration makes HttpWebRequest.Create throw, and that exception is not caught
        ' because the Try starts after it.
        mc_config.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_HANDU_NAL_LABEL';"
        Dim serviceUrl As String = ModelMain._execScalar(mc_config)

        Dim request As HttpWebRequest = HttpWebRequest.Create(serviceUrl)

        Try

            request = CType(HttpWebRequest.Create(serviceUrl), HttpWebRequest)
            request.Method = "POST"
            request.ContentType = "application/json"

            ' The body is encoded as UTF-8 and the stream is closed before GetResponse, which is
            ' what completes the upload.
            Dim post As Stream = request.GetRequestStream
            post.Write(System.Text.Encoding.UTF8.GetBytes(dataHandU), 0,
                System.Text.Encoding.UTF8.GetBytes(dataHandU).Count)
            post.Close()

            ' A non-success HTTP status makes GetResponse throw a WebException, which lands in the
            ' Catch with only its message logged.
            Dim response As HttpWebResponse = request.GetResponse()
            ' reading the response:
            Dim sr As New StreamReader(response.GetResponseStream)
            Dim responseBody As String = sr.ReadToEnd
            sr.Close()
            response.Close()

            Dim json As String = responseBody

            ' A body that is not a JSON object makes Parse throw, which is also handled by the
            ' Catch.
            Dim jsonContent As Linq.JObject = Linq.JObject.Parse(json)

            ' SelectToken returns Nothing when the first order or its status is missing; Nothing
            ' matches neither accepted text, so the else branch runs and shows an empty status.
            Dim response_status As String = jsonContent.SelectToken("ordenes[0].s_storden")
            If response_status = "ACEPTADA" Or response_status = "Acceso correcto" Then


                Dim pd As String = jsonContent.SelectToken("pdfbase64")

                Dim tracking_number As String = jsonContent.SelectToken("ordenes[0].num_guia")


                ' Len of Nothing is 0, so a missing pdfbase64 field is rejected here just like a
                ' short one; this early return skips the request log.
                If Len(pd) < 100 Then
                    MsgBox("No se pudo generar guia: Documento Vacio", MsgBoxStyle.Critical, "Error")
                    Return False
                End If


                ' The parameters added here stay on mc_config for the next two statements, so the
                ' UPDATE and the label-info INSERT reuse @sale_order_id and @tracking_number and
                ' must keep this order.
                mc_config.CommandText = "INSERT INTO sale_order_tracking_number (sale_order_id,tracking_number,tracking_base64,date_created) VALUES(@sale_order_id, @tracking_number, @tracking_base64,NOW());"
                mc_config.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                mc_config.Parameters.AddWithValue("@tracking_number", tracking_number)
                mc_config.Parameters.AddWithValue("@tracking_base64", pd)
                ModelMain._InsertUpdateData(mc_config)

                ' This statement adds no parameters of its own; it runs against the ones left on
                ' the command by the insert above.
                mc_config.CommandText = "UPDATE sale_order_header SET tracking_number = @tracking_number WHERE sale_order_id = @sale_order_id"
                ModelMain._InsertUpdateData(mc_config)


                ' The carrier name, service type and shipment type are fixed in the SQL text; cost
                ' is the amount argument and the user comes from the main window's label.
                mc_config.CommandText = "INSERT INTO shipping_label_info (sale_order_id,tracking_number,carrier_name,service_type,shipment_cost,shipment_type,user_id,date_created) 
                    VALUES(@sale_order_id,@tracking_number,'HandU','Terrestre',@shipment_cost,1,@user_id, NOW());"
                mc_config.Parameters.AddWithValue("@shipment_cost", amount)
                mc_config.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
                ModelMain._InsertUpdateData(mc_config)

                ' The form field is filled only after all three writes, so a database failure
                ' above leaves it unchanged and ends in the Catch.
                SaleOrderDetailForm.TrackingNumberTxt.Text = tracking_number

                MsgBox("Se creo correctamente la guia para este pedido: " & tracking_number, MsgBoxStyle.Information, "Aviso")

                ' The log receives the masked body, never the one actually sent.
                ModelMain._addRequestTrack(dataHandULog, responseBody, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch HandU Nac")

                Return True

            Else

                ' The status shown is whatever text the service returned in s_storden.
                MsgBox("Ocurrio un error al crear guia: " & vbNewLine & response_status, MsgBoxStyle.Critical, "Error")
                ModelMain._addRequestTrack(dataHandULog, responseBody, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch HandU Nac")
                Return False

            End If

        Catch ex As Exception

            ' Only the exception message is logged as the response, since no response body exists
            ' at this point.
            Dim response As String = ex.Message
            MsgBox("Ocurrio un error desconocido: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Error")
            ModelMain._addRequestTrack(dataHandULog, response, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch HandU Nac")
            Return False

        End Try

    End Function


    ''' <summary>
    ''' Same flow as _handU_Nacional_label, but the request is an object model passed to CreaGuia,
    ''' and the label PDF is downloaded from a returned URL instead of arriving inline.
    ''' </summary>
    Public Function _iEnvios_label(sale_order_id, id_rate, amount)
        Dim dataJSON As String
        Dim response As String
        Dim mc As New MySqlConnector.MySqlCommand
        Dim mcd As New MySqlConnector.MySqlCommand
        Dim mc_dest As New MySqlConnector.MySqlCommand
        Dim mc_config As New MySqlConnector.MySqlCommand

        ' Unlike the first function, the lookups and quantity parsing sit inside the Try, so their
        ' failures are shown and logged.
        Try
            Dim warehouse_id = ShipmentFormCB.SelectedValue.ToString()

            Dim product_id = ProductIdLbl.Text

            mc.CommandText = "select * from warehouse where warehouse_id = @warehouse_id;"
            mc.Parameters.AddWithValue("@warehouse_id", warehouse_id)
            mcd.CommandText = "select product_id,product_name,weight,height,width,length,seller_sku,is_kit from product where product_id = @product_id;"
            mcd.Parameters.AddWithValue("@product_id", product_id)

            mc_dest.CommandText = "SELECT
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
            mc_dest.Parameters.AddWithValue("@sale_order_id", sale_order_id)

            Dim sender = ModelMain._GetDataSet(mc, "info_from")
            Dim product = ModelMain._GetDataTable(mcd)
            Dim receiver = ModelMain._GetDataSet(mc_dest, "info_to")

            Dim quantity As Integer = CInt(SaleOrderDetailForm.QuantityTxt.Text)

            ' Only recipient fields are set on the request; sender and product rows are loaded but
            ' not copied into it.
            Dim ie As New MerchantBLLWPF.Modelos.mdlIEnvios
            Dim objEnvia As New MerchantBLLWPF.Modelos.clsEnviaIEnvios
            ' Folio is a member of this class; its value is sent as the order folio.
            objEnvia.folio = Folio
            objEnvia.destinatario = New Modelos.Destinatario
            objEnvia.destinatario.celular = receiver.Tables(0).Rows(0).Item("shipping_phone")
            objEnvia.destinatario.correo = ""
            objEnvia.destinatario.nombre_completo = receiver.Tables(0).Rows(0).Item("shipping_recipient")
            objEnvia.destinatario.direccion = New Modelos.Direccion
            objEnvia.destinatario.direccion.calle = receiver.Tables(0).Rows(0).Item("shipping_address1")
            objEnvia.destinatario.direccion.colonia = receiver.Tables(0).Rows(0).Item("shipping_neighborhood")
            objEnvia.destinatario.direccion.cp = receiver.Tables(0).Rows(0).Item("shipping_zipcode")
            objEnvia.destinatario.direccion.comentarios = receiver.Tables(0).Rows(0).Item("comments")
            objEnvia.destinatario.direccion.num_ext = receiver.Tables(0).Rows(0).Item("shipping_address2")
            objEnvia.destinatario.direccion.num_int = ""

            ' The object is serialized before the call so the log shows what was sent even if
            ' CreaGuia throws.
            dataJSON = JsonConvert.SerializeObject(objEnvia)
            ' The error flag on the reply decides the branch; data and its url_pdf are read only
            ' when that flag is False.
            Dim rpt As Modelos.clsRespuestaEnviaIEnvios = ie.CreaGuia(objEnvia)
            response = JsonConvert.SerializeObject(rpt)
            If Not rpt.error Then
                Dim cliente As New Net.WebClient
                ' The PDF is fetched with a separate unauthenticated download and stored as
                ' Base64; the tracking number is the order folio from the reply.
                Dim enBase64 As String = Convert.ToBase64String(cliente.DownloadData(rpt.data.url_pdf))
                Dim num_guia As String = rpt.data.orden.folio_orden

                ' 100 Base64 characters correspond to only 75 bytes, so this rejects empty or
                ' near-empty downloads; like the first function, it returns without logging.
                If Len(enBase64) < 100 Then
                    MsgBox("No se pudo generar guia: Documento Vacio", MsgBoxStyle.Critical, "Error")
                    Return False
                End If

                ' Same three writes as the first path, with the same reliance on parameters
                ' accumulating on one command.
                mc_config.CommandText = "INSERT INTO sale_order_tracking_number (sale_order_id,tracking_number,tracking_base64,date_created) VALUES(@sale_order_id, @tracking_number, @tracking_base64,NOW());"
                mc_config.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                mc_config.Parameters.AddWithValue("@tracking_number", num_guia)
                mc_config.Parameters.AddWithValue("@tracking_base64", enBase64)
                ModelMain._InsertUpdateData(mc_config)

                mc_config.CommandText = "UPDATE sale_order_header SET tracking_number = @tracking_number WHERE sale_order_id = @sale_order_id"
                ModelMain._InsertUpdateData(mc_config)


                ' Only the carrier name differs from the first path's label-info row.
                mc_config.CommandText = "INSERT INTO shipping_label_info (sale_order_id,tracking_number,carrier_name,service_type,shipment_cost,shipment_type,user_id,date_created) 
                    VALUES(@sale_order_id,@tracking_number,'iEnvios','Terrestre',@shipment_cost,1,@user_id, NOW());"
                mc_config.Parameters.AddWithValue("@shipment_cost", amount)
                mc_config.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
                ModelMain._InsertUpdateData(mc_config)

                SaleOrderDetailForm.TrackingNumberTxt.Text = num_guia

                MsgBox("Se creo correctamente la guia para este pedido: " & num_guia, MsgBoxStyle.Information, "Aviso")

                ' The response logged is the serialized reply object, not the raw HTTP body.
                ModelMain._addRequestTrack(dataJSON, response, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch iEnvios")
                Return True
            Else

                ' This branch reports through RadMessageBox with the reply's message text, not
                ' through MsgBox.
                RadMessageBox.Show("Error en iEnvios: " & rpt.mensaje, "Error en iEnvios", MessageBoxButtons.OK, RadMessageIcon.Error)
                ModelMain._addRequestTrack(dataJSON, response, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch iEnvios")
                Return False
            End If
        Catch ex As Exception
            ' If the failure happened before serialization, dataJSON has not been assigned yet
            ' when it is logged.
            response = ex.Message
            MsgBox("Ocurrio un error desconocido: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Error")
            ModelMain._addRequestTrack(dataJSON, response, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch iEnvios")
            Return False
        End Try

    End Function

End Class
