' Creates carrier shipping labels for one sale order by three routes: a FedEx shipment with
' several packages, an Estafeta label, and a label bought for a quoted rate over an HTTP JSON API.
' The FedEx and Estafeta routes read the warehouse and product from form controls and load origin,
' destination and product rows from MySQL through ModelMain. The third route reads its endpoint
' from m_configuration. Each route base64-encodes the returned label, then writes a
' sale_order_tracking_number row, sets the tracking number on sale_order_header and adds a
' shipping_label_info cost row for the user shown in MDIParent1. Each returns True on success and
' tells the user with a message box.
Imports ClosedXML.Excel
Imports ExcelDataReader
Imports MySqlConnector
Imports Telerik.WinControls
Imports System.Net.Http
Imports Newtonsoft.Json
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Data
Imports System.Security.Policy
Imports System.IO
Imports MerchantBLLWPF

Partial Public Class ShippmentList
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Builds a FedEx shipment of cbototalguias packages. CreaMultiguas creates the master package,
    ''' then MPS adds each remaining package against the master tracking number. Every package gets
    ''' its own label and cost rows, and the master's tracking number is the one stored on the order
    ''' header. If any carrier call or write inside the Try fails, the error is shown and logged and
    ''' False is returned. Rows already written for earlier packages are left in place.
    ''' </summary>
    Private Function _mkzfedex_labelMultiguia(ByVal sale_order_id, ByVal id_rate, ByVal amount) As Boolean

        Dim info_from_command As New MySqlCommand
        Dim info_product_command As New MySqlCommand
        Dim info_to_command As New MySqlCommand

        Dim info_from As DataSet
        Dim info_product As DataSet
        Dim info_to As DataSet

        ' The package count is taken as typed in the combo box text. It is used both as a divisor
        ' and as the loop bound, so it must be numeric.
        Dim multiGuias As String = cbototalguias.Text

        ' These control reads and the three queries below run before the Try. An empty warehouse
        ' selection or a database error here therefore reaches the caller instead of the error
        ' dialog.
        Dim ShipmentForm As String = ShipmentFormCB.SelectedValue.ToString
        Dim ProductId As String = ProductIdLbl.Text
        Dim request_id As String

        Dim products_quantity As Object

        ' Origin warehouse, left-joined to zipcode_state. If the warehouse zipcode is not listed,
        ' the zipcode and state columns come back null instead of the row being dropped.
        info_from_command.CommandText = "select a.warehouse_id,
       a.warehouse_name,a.reference,a.address_1,a.address_2,a.active,a.warehouse_type_id,a.company,
       a.contact_name,a.contact_phone,a.contact_email,a.country,a.city,a.state,a.zipcode,a.comments_reference,
       a.statecode, zs.zipcode as zipcode_2, zs.state as state_2 from warehouse as a left outer join zipcode_state zs on a.zipcode = zs.zipcode where warehouse_id = @warehouse_id;"
        info_from_command.Parameters.AddWithValue("@warehouse_id", ShipmentForm)

        info_product_command.CommandText = "select product_id, product_name, weight, height, width, length, seller_sku,category_id, product_real_cost from product where product_id = @product_id;"
        info_product_command.Parameters.AddWithValue("@product_id", ProductId)

        ' The left join to sale_order_detail yields one row per detail line. Only the first row is
        ' passed to the carrier calls below.
        info_to_command.CommandText = "SELECT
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
            a.comments,
            a.total_cost_tax_inc,
            zs.zipcode,
            zs.state, 
            sod.quantity    
            FROM
            sale_order_header AS a
            left outer join zipcode_state zs on a.shipping_zipcode = zs.zipcode
            left outer join sale_order_detail as sod on a.sale_order_id=sod.sale_order_id 
            WHERE
            a.sale_order_id = @sale_order_id;"
        info_to_command.Parameters.AddWithValue("@sale_order_id", sale_order_id)

        info_from = ModelMain._GetDataSet(info_from_command, "info_from")
        info_product = ModelMain._GetDataSet(info_product_command, "info_product")
        info_to = ModelMain._GetDataSet(info_to_command, "info_to")

        Try

            ' Each lookup must have returned at least one row. Otherwise Rows(0) throws and the
            ' Catch below handles it.
            Dim objresult = modelofedex.CreaMultiguas(info_from.Tables(0).Rows(0), info_to.Tables(0).Rows(0), info_product.Tables(0).Rows(0), sale_order_id, "0", multiGuias)

            ' ERROR and FAILURE are treated as fatal, while other severities let processing
            ' continue. Only the first notification's message is shown.
            If objresult.HighestSeverity = MerchantBLLWPF.wsFedexShip.NotificationSeverityType.ERROR Or objresult.HighestSeverity = MerchantBLLWPF.wsFedexShip.NotificationSeverityType.FAILURE Then
                Throw New Exception("No se pudo crear Lormelix-Fedex: " & objresult.Notifications(0).Message)
            End If

            ' Every later package is attached to this master number.
            Dim MasterTrackingNumber As String = objresult.CompletedShipmentDetail.MasterTrackingId.TrackingNumber
            Dim subObjResult As Object

            Dim insert_command As New MySqlCommand

            Dim TrackingNumber As String
            Dim TrackingNumberBase64 As String
            ' Cost recorded per package. For example, an amount of 300 split across "3" packages
            ' stores 100 on every shipping_label_info row, the master's included.
            products_quantity = amount / multiGuias

            ' Runs once per package after the master. With "3" packages, currentGuia takes 1 and
            ' 2, so MPS is called with sequence numbers 2 and 3. With "1" the loop is skipped and
            ' only the master is saved.
            For currentGuia As Double = 1 To CDbl(multiGuias) - 1
                Dim nextGuia As Double = currentGuia + 1

                ' Origin, destination and product are the same as for the master; only the
                ' sequence number changes between calls.
                subObjResult = modelofedex.MPS(info_from.Tables(0).Rows(0), info_to.Tables(0).Rows(0),
                                               info_product.Tables(0).Rows(0), sale_order_id, "0", MasterTrackingNumber, nextGuia)

                If subObjResult.HighestSeverity = MerchantBLLWPF.wsFedexShip.NotificationSeverityType.ERROR Or subObjResult.HighestSeverity = MerchantBLLWPF.wsFedexShip.NotificationSeverityType.FAILURE Then
                    Throw New Exception("No se pudo crear Lormelix-Fedex: " & subObjResult.Notifications(0).Message)
                End If

                ' For each call, only the first part of the first package label is kept.
                Dim labelImage = subObjResult.CompletedShipmentDetail.CompletedPackageDetails(0).Label.Parts(0).Image

                TrackingNumberBase64 = Convert.ToBase64String(labelImage)
                TrackingNumber = subObjResult.CompletedShipmentDetail.CompletedPackageDetails(0).TrackingIds(0).TrackingNumber

                ' A base64 string under 10 characters means the carrier sent an empty or
                ' near-empty image. The package is rejected before anything is written for it.
                If Len(TrackingNumberBase64) < 10 Then
                    Throw New Exception("No se pudo descargar guia: Documento Vacio")
                End If


                ' The same command object is reused for both inserts, so its parameters must be
                ' cleared before the next statement is bound.
                insert_command.Parameters.Clear()
                insert_command.CommandText = "INSERT INTO sale_order_tracking_number (sale_order_id, tracking_number, tracking_base64 ,date_created) VALUES(@sale_order_id, @tracking_number, @tracking_base64,NOW());"
                insert_command.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                insert_command.Parameters.AddWithValue("@tracking_number", TrackingNumber)
                insert_command.Parameters.AddWithValue("@tracking_base64", TrackingNumberBase64)
                ModelMain._InsertUpdateData(insert_command)

                insert_command.Parameters.Clear()
                ' carrier_name is fixed and shipment_type is 1 here. service_type is whatever
                ' modelofedex.Tipo holds after the carrier calls.
                insert_command.CommandText = "INSERT INTO shipping_label_info (sale_order_id, tracking_number, carrier_name, service_type, shipment_cost, shipment_type, user_id, date_created) VALUES(@sale_order_id,@tracking_number,'Fedex',@service_type,@shipment_cost,1,@user_id, NOW());"
                insert_command.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                insert_command.Parameters.AddWithValue("@tracking_number", TrackingNumber)
                insert_command.Parameters.AddWithValue("@service_type", modelofedex.Tipo)
                insert_command.Parameters.AddWithValue("@shipment_cost", products_quantity)
                insert_command.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
                ModelMain._InsertUpdateData(insert_command)
            Next

            If objresult.HighestSeverity = MerchantBLLWPF.wsFedexShip.NotificationSeverityType.ERROR Or objresult.HighestSeverity = MerchantBLLWPF.wsFedexShip.NotificationSeverityType.FAILURE Then
                Throw New Exception("No se pudo crear Lormelix-Fedex: " & objresult.Notifications(0).Message)
            End If

            Dim add_label_cmd As New MySqlCommand

            add_label_cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_FEDEXURLLABEL';"
            Dim tracking_number_url As String = ModelMain._execScalar(add_label_cmd)

            ' The master's rows are written only after every child package has succeeded, so the
            ' header gets a tracking number only once all packages exist.
            Dim tracking_number As String = objresult.CompletedShipmentDetail.MasterTrackingId.TrackingNumber
            Dim TrackingUrl As String = ""
            ' The master label image comes from the CreaMultiguas result, not from the last MPS
            ' call.
            Dim tracking_base64 As Byte() = objresult.CompletedShipmentDetail.CompletedPackageDetails(0).Label.Parts(0).Image
            Dim tracking_base64_string As String = Convert.ToBase64String(tracking_base64)

            If Len(tracking_base64_string) < 10 Then
                Throw New Exception("No se pudo descargar guia: Documento Vacio")
            End If

            add_label_cmd.Parameters.Clear()
            add_label_cmd.CommandText = "INSERT INTO sale_order_tracking_number (sale_order_id, tracking_number, tracking_base64 ,date_created) VALUES(@sale_order_id, @tracking_number, @tracking_base64,NOW());"
            add_label_cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
            add_label_cmd.Parameters.AddWithValue("@tracking_number", tracking_number)
            add_label_cmd.Parameters.AddWithValue("@tracking_base64", tracking_base64_string)
            ModelMain._InsertUpdateData(add_label_cmd)

            add_label_cmd.Parameters.Clear()
            ' multiguia_flag stores the package count text, for example "3", next to the master
            ' tracking number.
            add_label_cmd.CommandText = "UPDATE sale_order_header SET tracking_number = @tracking_number, multiguia_flag = @multiguia_flag WHERE sale_order_id = @sale_order_id"
            add_label_cmd.Parameters.AddWithValue("@tracking_number", tracking_number)
            add_label_cmd.Parameters.AddWithValue("@multiguia_flag", multiGuias)
            add_label_cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
            ModelMain._InsertUpdateData(add_label_cmd)

            amount = amount.ToString.Replace(",", "")
            add_label_cmd.Parameters.Clear()
            add_label_cmd.CommandText = "INSERT INTO shipping_label_info (sale_order_id, tracking_number, carrier_name, service_type, shipment_cost, shipment_type, user_id, date_created) VALUES(@sale_order_id,@tracking_number,'Fedex',@service_type,@shipment_cost,1,@user_id, NOW());"
            add_label_cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
            add_label_cmd.Parameters.AddWithValue("@tracking_number", tracking_number)
            add_label_cmd.Parameters.AddWithValue("@service_type", modelofedex.Tipo)
            add_label_cmd.Parameters.AddWithValue("@shipment_cost", products_quantity)
            add_label_cmd.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
            ModelMain._InsertUpdateData(add_label_cmd)

            ' A False result from CreaCartaPorte undoes nothing. The labels stay saved, and the
            ' user gets a warning icon instead of an info icon.
            If modelofedex.CreaCartaPorte(info_from.Tables(0).Rows(0), info_to.Tables(0).Rows(0), info_product.Tables(0).Rows(0), sale_order_id, "0", tracking_number) Then

                SaleOrderDetailForm.TrackingNumberTxt.Text = tracking_number
                RadMessageBox.ShowInTaskbar = True
                RadMessageBox.Show("Se creo correctamente la guia para este pedido: " + tracking_number, "Aviso", MessageBoxButtons.OK, RadMessageIcon.Info)
            Else

                SaleOrderDetailForm.TrackingNumberTxt.Text = tracking_number
                RadMessageBox.ShowInTaskbar = True
                RadMessageBox.Show("Se creo correctamente la guia para este pedido: " + tracking_number + ", pero sin Carta Porte", "Aviso", MessageBoxButtons.OK, RadMessageIcon.Exclamation)
            End If

            Return True

        Catch ex As Exception
            RadMessageBox.ShowInTaskbar = True
            RadMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
            ' Logs the failure under the sale order id shown on SaleOrderDetailForm, tagged "Merch
            ' Fedex".
            ModelMain._addRequestTrack(request_id, ex.Message, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch Fedex")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Creates one Estafeta label through ModelEstafeta, reads the label and tracking number out of
    ''' its XML reply, and saves them with the same three writes as the other carriers. There is no
    ''' Try here, so parse and database errors propagate to the caller. Only a "0" reply returns
    ''' False.
    ''' </summary>
    Public Function _estafeta_label(ByVal sale_order_id, ByVal id_rate, ByVal amount) As Boolean

        Dim ShipmentForm As String = ShipmentFormCB.SelectedValue.ToString
        Dim ProductId As String = ProductIdLbl.Text

        Dim info_from_command As New MySqlCommand
        Dim info_product_command As New MySqlCommand
        Dim info_to_command As New MySqlCommand
        Dim insert_command As New MySqlCommand

        ' Unlike the FedEx route, this reads every warehouse column and does no zipcode join. The
        ' product query adds is_kit.
        info_from_command.CommandText = "select * from warehouse where warehouse_id = @warehouse_id;"
        info_from_command.Parameters.AddWithValue("@warehouse_id", ShipmentForm)
        info_product_command.CommandText = "select product_id,product_name,weight,height,width,length,seller_sku,is_kit from product where product_id = @product_id;"
        info_product_command.Parameters.AddWithValue("@product_id", ProductId)
        info_to_command.CommandText = "SELECT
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
        info_to_command.Parameters.AddWithValue("@sale_order_id", sale_order_id)

        Dim info_from As System.Data.DataSet = ModelMain._GetDataSet(info_from_command, "info_from")
        Dim info_product As System.Data.DataSet = ModelMain._GetDataSet(info_product_command, "info_product")
        Dim info_to As System.Data.DataSet = ModelMain._GetDataSet(info_to_command, "info_to")

        ' Quantity comes from SaleOrderDetailForm, not from the order rows. Non-numeric text makes
        ' CInt throw.
        Dim products_quantity As Integer = CInt(SaleOrderDetailForm.QuantityTxt.Text)

        Dim tracking_number As String


        Dim labelData As String = ModelEstafeta._createEstafetaLabel(sale_order_id, info_to, info_from, info_product, products_quantity)

        ' "0" is the failure value from _createEstafetaLabel. Nothing is written in that case, and
        ' no message is shown here.
        If labelData = "0" Then
            Return False
        End If

        Dim doc As Xml.XmlDocument = New Xml.XmlDocument
        doc.LoadXml(labelData)

        ' The labelPDF element's content is stored as-is, so it is treated as base64 already. If
        ' the element is absent, Item(0) is Nothing and reading InnerXml throws.
        Dim tracking_base64 As String = doc.GetElementsByTagName("labelPDF").Item(0).InnerXml
        tracking_number = "NA"

        'Tomo el numero de guia que viene en el result relacionado con el id2
        Dim NodoReferencia As Xml.XmlNodeList = doc.GetElementsByTagName("multiRef")

        ' Scans every multiRef. If none has id "id2", the tracking number stays "NA" and that
        ' value is saved. If several match, the last one wins.
        For i As Integer = 0 To NodoReferencia.Count - 1
            Dim dt As Xml.XmlElement = CType(NodoReferencia(i), Xml.XmlElement)
            If dt.Attributes("id").Value = "id2" Then
                tracking_number = dt("resultDescription").InnerText
            End If
        Next


        insert_command.Parameters.Clear()
        insert_command.CommandText = "INSERT INTO sale_order_tracking_number (sale_order_id,tracking_number,tracking_base64,date_created) VALUES(@sale_order_id, @tracking_number, @tracking_base64,NOW());"
        insert_command.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        insert_command.Parameters.AddWithValue("@tracking_number", tracking_number)
        insert_command.Parameters.AddWithValue("@tracking_base64", tracking_base64)
        ModelMain._InsertUpdateData(insert_command)

        insert_command.Parameters.Clear()
        insert_command.CommandText = "UPDATE sale_order_header SET tracking_number = @tracking_number WHERE sale_order_id = @sale_order_id"
        insert_command.Parameters.AddWithValue("@tracking_number", tracking_number)
        insert_command.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        ModelMain._InsertUpdateData(insert_command)


        insert_command.Parameters.Clear()
        ' Estafeta rows record service type "Terrestre" and use the amount passed in as the cost.
        insert_command.CommandText = "INSERT INTO shipping_label_info (sale_order_id,tracking_number,carrier_name,service_type,shipment_cost,shipment_type,user_id,date_created) 
                    VALUES(@sale_order_id,@tracking_number,'Estafeta','Terrestre',@shipment_cost,1,@user_id, NOW());"
        insert_command.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        insert_command.Parameters.AddWithValue("@tracking_number", tracking_number)
        insert_command.Parameters.AddWithValue("@shipment_cost", amount)
        insert_command.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
        ModelMain._InsertUpdateData(insert_command)

        ' Uses MsgBox rather than RadMessageBox. Unlike the other routes, it does not fill
        ' SaleOrderDetailForm.TrackingNumberTxt.
        MsgBox("Se creo correctamente la guia para este pedido: " & tracking_number, MsgBoxStyle.Information, "Aviso")
        Return True

    End Function

    ''' <summary>
    ''' Buys a label for a quoted rate over HTTP. It POSTs the rate id, reads a JSON reply,
    ''' downloads the PDF from the returned URL and saves it base64-encoded. Both the success and
    ''' the exception outcome are logged with the request body and response text through
    ''' _addRequestTrack. The rate id is the first parameter here, unlike the other two methods.
    ''' </summary>
    Public Function _srenvios_label(ByVal id_rate, ByVal sale_order_id, ByVal carrier_name, ByVal service_type, ByVal amount) As Boolean

        Dim postparameters As String
        Dim Html As String

        Dim endpoint_command As New MySqlCommand
        ' The endpoint URL is configuration data. WebRequest.Create runs before the Try, so an
        ' empty or malformed value throws to the caller.
        endpoint_command.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_SKYDROPLABEL';"
        Dim labelEndpoint As String = ModelMain._execScalar(endpoint_command)

        Dim httpWReq As System.Net.HttpWebRequest = CType(System.Net.WebRequest.Create(labelEndpoint), Net.HttpWebRequest)

        Try
            httpWReq.Headers("Authorization") = "Bearer YOUR_API_TOKEN"
            httpWReq.Headers("cache-control") = "no-cache"

            httpWReq.Method = "POST"
            httpWReq.ContentType = "application/json"

            ' rate_id is concatenated without quotes, so it is sent as a JSON number and must be
            ' numeric text. For example, 123 gives {"rate_id": 123, "label_format": "pdf"}.
            postparameters = "{
                            ""rate_id"": " & id_rate & ",
                            ""label_format"": ""pdf""
                          }"

            Using requestStream As System.IO.Stream = httpWReq.GetRequestStream()
                requestStream.Write(System.Text.Encoding.UTF8.GetBytes(postparameters), 0, System.Text.Encoding.UTF8.GetBytes(postparameters).Count)
            End Using

            ' HttpWebRequest throws a WebException for non-success HTTP status codes. An error
            ' reply therefore goes to the Catch instead of the JSON parsing below.
            Using httpResponse As System.Net.HttpWebResponse = CType(httpWReq.GetResponse(), Net.HttpWebResponse)

                Using reader As New System.IO.StreamReader(httpResponse.GetResponseStream())
                    Html = reader.ReadToEnd()
                End Using
            End Using

            Dim JSONText As String = Html

            Dim jsonResponse As MerchantBLLWPF.Modelos.clsRespuestaEtiquetaSrEnvios = JsonConvert.DeserializeObject(Of MerchantBLLWPF.Modelos.clsRespuestaEtiquetaSrEnvios)(JSONText)

            Dim status As String = jsonResponse.data.attributes.status

            ' Any status other than the literal "ERROR", including a missing status, counts as
            ' success.
            If IsNothing(status) OrElse status <> "ERROR" Then
                Dim tracking As String = jsonResponse.data.attributes.tracking_number
                Dim trackingUrlPdf As String = jsonResponse.data.attributes.label_url
                Dim tracking_url_provider As String = jsonResponse.data.attributes.tracking_url_provider
                Dim rate_id As String = jsonResponse.data.attributes.rate_id
                Dim tokenCarta As String = jsonResponse.data.attributes.payload

                Dim Client As New System.Net.WebClient
                ' The label is fetched with a second request to label_url. A failure there also
                ' lands in the Catch.
                Dim TrackingBase64 As Byte() = Client.DownloadData(trackingUrlPdf)
                Dim TrackingBase64String As String = Convert.ToBase64String(TrackingBase64)

                ' The threshold here is 100 base64 characters, higher than the FedEx check of 10.
                If Len(TrackingBase64String) < 100 Then
                    MsgBox("No se pudo generar guia: Documento Vacio", MsgBoxStyle.Critical, "Error")
                    Return False
                End If

                endpoint_command.Parameters.Clear()
                endpoint_command.CommandText = "INSERT INTO sale_order_tracking_number (sale_order_id,tracking_number,tracking_base64,date_created) VALUES(@sale_order_id, @tracking_number, @tracking_base64,NOW());"
                endpoint_command.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                endpoint_command.Parameters.AddWithValue("@tracking_number", tracking)
                endpoint_command.Parameters.AddWithValue("@tracking_base64", TrackingBase64String)
                ModelMain._InsertUpdateData(endpoint_command)

                endpoint_command.Parameters.Clear()
                endpoint_command.CommandText = "UPDATE sale_order_header SET tracking_number = @tracking_number WHERE sale_order_id = @sale_order_id"
                endpoint_command.Parameters.AddWithValue("@tracking_number", tracking)
                endpoint_command.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                ModelMain._InsertUpdateData(endpoint_command)

                endpoint_command.Parameters.Clear()
                endpoint_command.CommandText = "INSERT INTO shipping_label_info (sale_order_id, tracking_number, carrier_name, service_type, shipment_cost, shipment_type, user_id, date_created) VALUES(@sale_order_id,@tracking_number,@carrier_name,@service_type,@shipment_cost,1,@user_id, NOW());"
                endpoint_command.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                endpoint_command.Parameters.AddWithValue("@tracking_number", tracking)
                endpoint_command.Parameters.AddWithValue("@carrier_name", carrier_name)
                endpoint_command.Parameters.AddWithValue("@service_type", service_type)
                endpoint_command.Parameters.AddWithValue("@shipment_cost", amount)
                endpoint_command.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
                ModelMain._InsertUpdateData(endpoint_command)

                ' For PAQUETEXPRESS, compared case-insensitively, a second shipping_label_info row
                ' is added. It holds the response payload in the tracking_number column and a cost
                ' of '0', so that carrier's orders get two label-info rows.
                If String.Compare(carrier_name, "PAQUETEXPRESS", StringComparison.CurrentCultureIgnoreCase) = 0 Then
                    endpoint_command.Parameters.Clear()
                    endpoint_command.CommandText = "INSERT INTO shipping_label_info (sale_order_id, tracking_number, carrier_name, service_type, shipment_cost, shipment_type, user_id, date_created) VALUES(@sale_order_id,@tracking_number,@carrier_name,@service_type,'0',1,@user_id, NOW());"
                    endpoint_command.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                    endpoint_command.Parameters.AddWithValue("@tracking_number", tokenCarta)
                    endpoint_command.Parameters.AddWithValue("@carrier_name", carrier_name)
                    endpoint_command.Parameters.AddWithValue("@service_type", service_type)
                    endpoint_command.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
                    ModelMain._InsertUpdateData(endpoint_command)
                End If

                ' Writes the tracking number back to the order detail form before confirming.
                SaleOrderDetailForm.TrackingNumberTxt.Text = tracking

                MsgBox("Se creo correctamente la guia para este pedido: " & tracking, MsgBoxStyle.Information, "Aviso")

                ModelMain._addRequestTrack(postparameters, Html, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch Sr. Envios")

                Return True
            Else
                ' Only the first error message is raised; the Catch shows and logs it.
                Throw New Exception(jsonResponse.data.attributes.error_message(0).message)
            End If

        Catch ex As Exception
            ' Closing the error response carried by a WebException frees its connection before the
            ' error is shown.
            If TypeOf ex Is Net.WebException AndAlso DirectCast(ex, Net.WebException).Response IsNot Nothing Then DirectCast(ex, Net.WebException).Response.Close()
            Html = ex.Message
            MsgBox("Ocurrio un error al crear guia: " & Environment.NewLine & ex.Message, MsgBoxStyle.Critical, "Error")
            ' Html is replaced by the exception text, so the log records that message rather than
            ' a response body.
            ModelMain._addRequestTrack(postparameters, Html, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch Sr. Envios")
            Return False
        End Try

    End Function

End Class
