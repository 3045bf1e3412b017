' Builds RedPack shipments for a sale order inside the ShippmentList form. RedPack_Quote reads
' carrier settings and the chosen warehouse, fills a wsRedPack.Guia from the recipient and product
' tables, checks coverage, and adds home-delivery rates to DataGridViewSrEnvios. RedPack_label
' then sends that same object, kept in the shared guia member, to the documentation service and
' stores the returned label, so a quote must run first for the order. MultiPack_Respack_Label
' takes a separate path through clsMultiRedpack with an access token. Both label paths write the
' same three tables, mark the folio in folioredpack as used, and hand each request with its
' response or error message to ModelMain._addRequestTrack with the order id shown in
' SaleOrderDetailForm.
Imports MySqlConnector
Imports System.Web.Services.Protocols
Imports Telerik.WinControls.UI
Imports Telerik.WinControls
Imports System.Net.Mail
Imports MerchantBLLWPF
Imports MerchantBLLWPF.wsDhl
Imports ClosedXML
Imports Newtonsoft.Json
Imports ClosedXML.Excel

Partial Public Class ShippmentList
    Inherits Telerik.WinControls.UI.RadForm

    'objetos de redpack

    Sub RedPack_Quote(ByVal sale_order_id As String, ByVal info_to As DataTable, ByVal info_from As DataTable, ByVal info_product As DataTable)
        ' Only the first row of each DataTable is read. The sender address comes from the
        ' warehouse selected in ShipmentFormCB.
        Dim Mess As String
        Dim request As String
        'Consumo WS cotizador Red Pack
        Dim CommandTest As New MySqlConnector.MySqlCommand

        'obteniendo configuracion para consumo
        CommandTest.CommandText = "SELECT value FROM m_configuration WHERE name='RedPack_ID'"
        ' One command object serves every lookup, with only CommandText changing. The value is
        ' converted implicitly to Integer, so a non-numeric setting throws here, before the Try,
        ' and the exception reaches the caller.
        Dim RedPack_ID As Integer = ModelMain._execScalar(CommandTest)

        CommandTest.CommandText = "SELECT value FROM m_configuration WHERE name='RedPack_PIN'"
        Dim RedPack_PIN As String = ModelMain._execScalar(CommandTest)

        CommandTest.CommandText = "SELECT value FROM m_configuration WHERE name='RedPack_Cliente'"
        ' The value stored under RedPack_Cliente is the one that ends up in guia.moneda below.
        Dim RedPack_Moneda As String = ModelMain._execScalar(CommandTest)

        'direccion origen
        CommandTest.CommandText = "select * from warehouse where warehouse_id = @warehouse_id"
        ' Bound from the combo box's SelectedValue. It remains on CommandTest during the folio
        ' query that follows.
        CommandTest.Parameters.AddWithValue("@warehouse_id", ShipmentFormCB.SelectedValue)
        Dim dt_warehouse = ModelMain._GetDataTable(CommandTest)
        ' Rows(0) throws if no warehouse matches the selection. This happens outside the Try, so
        ' the exception is not written to the request log.
        Dim dr_warehouse = dt_warehouse.Rows(0)

        'Folio
        CommandTest.CommandText = "SELECT folio FROM sale_order_folio WHERE estatus=1 AND carrier_id=6;"
        ' Loads an open folio for carrier 6 into the shared folioredpack member, where it becomes
        ' the guide number. Only a label method sets its estatus to 0, so quoting alone does not
        ' consume it.
        folioredpack = ModelMain._execScalar(CommandTest)

        Dim response As String = ""
        ' request starts empty, so the Catch logs an empty string when a failure happens before
        ' the guide is serialized.
        request = ""
        Try
            Dim ws_cotizador As New wsRedPack.RedpackWS()
            ' guia is assigned to the shared member rather than a local, because RedPack_label
            ' later resends this object with its folio and service fields replaced.
            guia = New wsRedPack.Guia()
            guia.moneda = RedPack_Moneda
            guia.numeroDeGuia = CType(folioredpack, String)
            guia.referencia = sale_order_id
            ' The XML proxy sends a value-type field only when its matching Specified flag is
            ' True. For that reason each numeric field set here is paired with its flag.
            guia.flag = CType(0, Byte)
            guia.flagSpecified = True

            'Tipo Envio
            Dim tipo_envio As New wsRedPack.IdDesc()
            tipo_envio.id = 1 'nacional
            tipo_envio.descripcion = ""
            tipo_envio.idSpecified = True
            guia.tipoEnvio = tipo_envio

            'Tipo Entrega
            Dim tipo_entrega As New wsRedPack.IdDesc()
            tipo_entrega.id = 2 'domicilio
            tipo_entrega.descripcion = ""
            tipo_entrega.idSpecified = True
            guia.tipoEntrega = tipo_entrega

            'Direccion tipo entrega
            Dim tipo_identificador As New wsRedPack.IdDesc()
            tipo_identificador.id = 0
            tipo_identificador.descripcion = ""
            tipo_identificador.idSpecified = True
            guia.tipoIdentificacion = tipo_identificador

            'Telefono consignadtario
            Dim lista_telefonos As New List(Of wsRedPack.Telefono)
            Dim telefono As New wsRedPack.Telefono()
            ' Recipient columns are assigned without conversion. A DBNull in any of them raises a
            ' cast error, which the Catch logs, and the quote ends with no rates shown.
            telefono.telefono = info_to.Rows(0).Item("shipping_phone")
            telefono.LADA = "NA"
            telefono.extension = "NA"
            lista_telefonos.Add(telefono)

            'Se llena la parte del consignatario (to)
            Dim consignatario As New wsRedPack.Direccion()
            consignatario.nombre_Compania = info_to.Rows(0).Item("shipping_recipient")
            consignatario.calle = info_to.Rows(0).Item("shipping_address1")
            consignatario.colonia_Asentamiento = info_to.Rows(0).Item("shipping_neighborhood")
            ' Integer.Parse throws on a zip code with inner spaces, such as "06 600". It also
            ' drops a leading zero, so "06600" is sent as 6600.
            consignatario.codigoPostal = Integer.Parse(info_to.Rows(0).Item("shipping_zipcode").ToString)
            consignatario.numeroExterior = info_to.Rows(0).Item("shipping_address2")
            consignatario.numeroInterior = "NA"
            consignatario.codigoPostalSpecified = True
            consignatario.ciudad = info_to.Rows(0).Item("shipping_city")
            consignatario.estado = info_to.Rows(0).Item("shipping_state")
            consignatario.contacto = info_to.Rows(0).Item("shipping_recipient")
            consignatario.email = "NA"
            consignatario.pais = "México"
            consignatario.referenciaUbicacion = info_to.Rows(0).Item("comments")
            consignatario.telefonos = lista_telefonos.ToArray()
            guia.consignatario = consignatario

            'Telefono del remitente
            Dim lista_telefonos_remitente As New List(Of wsRedPack.Telefono)
            Dim telefono_remitente As New wsRedPack.Telefono()
            telefono_remitente.telefono = dr_warehouse("contact_phone")
            telefono_remitente.LADA = "NA"
            telefono_remitente.extension = "NA"
            lista_telefonos_remitente.Add(telefono_remitente)

            'Se llena la parte del remitente (from)
            Dim remitente As New wsRedPack.Direccion()
            remitente.nombre_Compania = dr_warehouse("company")
            remitente.calle = dr_warehouse("address_1")
            ' The warehouse's address_2 fills the neighborhood field, and address_1 is used for
            ' both the street and the exterior number.
            remitente.colonia_Asentamiento = dr_warehouse("address_2")
            remitente.codigoPostal = Integer.Parse(dr_warehouse("zipcode").ToString)
            remitente.numeroExterior = dr_warehouse("address_1")
            remitente.numeroInterior = "NA"
            remitente.codigoPostalSpecified = True
            remitente.ciudad = dr_warehouse("city")
            remitente.estado = dr_warehouse("state")
            remitente.contacto = dr_warehouse("contact_name")
            remitente.email = dr_warehouse("contact_email")
            remitente.pais = "México"
            remitente.referenciaUbicacion = "NA"
            remitente.telefonos = lista_telefonos_remitente.ToArray()
            guia.remitente = remitente

            'Se llena el paquete a enviar
            Dim paquete As New wsRedPack.Paquete()
            ' Each dimension starts at 0 with its Specified flag set, so all of them are always
            ' sent. Each TryParse below then writes its result back into the property: a height of
            ' "12.5" becomes 12.5, while text that does not parse leaves 0.
            paquete.alto = 0
            paquete.ancho = 0
            paquete.largo = 0
            paquete.peso = 0
            paquete.consecutivo = 0
            paquete.altoSpecified = True
            paquete.anchoSpecified = True
            paquete.largoSpecified = True
            paquete.pesoSpecified = True
            paquete.consecutivoSpecified = True
            Dim altura = info_product.Rows(0).Item("height").ToString
            Single.TryParse(altura, paquete.alto)
            Dim ancho = info_product.Rows(0).Item("width").ToString
            Single.TryParse(ancho, paquete.ancho)
            Dim largo = info_product.Rows(0).Item("length").ToString
            Single.TryParse(largo, paquete.largo)
            Dim peso = info_product.Rows(0).Item("weight").ToString
            Single.TryParse(peso, paquete.peso)
            ' Only the first product row becomes a package, so the quote is always for a single
            ' parcel.
            paquete.descripcion = info_product.Rows(0).Item("seller_sku")
            Dim lista_paquetes As New List(Of wsRedPack.Paquete)
            lista_paquetes.Add(paquete)

            guia.paquetes = lista_paquetes.ToArray

            'Datos Cotizacion
            Dim guias As New List(Of wsRedPack.Guia)
            guias.Add(guia)
            ' The full guide list is serialized before any call, so the quotation log entry and
            ' the error log have the exact request.
            request = JsonConvert.SerializeObject(guias)
            'Consumo Ws de RedPack
            'Consumo de Web Service

            'Cotizacion de cobertura...
            '---[Se agrega consumo de cobertura nacional]---
            Dim g = New wsRedPack.Guia() With {
                .remitente = New wsRedPack.Direccion() With {
                    .codigoPostal = Integer.Parse(dr_warehouse("zipcode").ToString),
                    .codigoPostalSpecified = True
                },
                .consignatario = New wsRedPack.Direccion() With {
                    .codigoPostal = Integer.Parse(info_to.Rows(0).Item("shipping_zipcode").ToString),
                    .codigoPostalSpecified = True
                }
            }
            ' The coverage request carries only the two zip codes. It is sent by itself before any
            ' quotation.
            Dim lg As New List(Of wsRedPack.Guia)
            lg.Add(g)
            ' The returned guides replace lg, and only the first entry is read. An empty result
            ' makes Item(0) throw into the Catch.
            lg = ws_cotizador.coberturaNacional(RedPack_PIN, RedPack_ID, True, lg.ToArray).ToList
            Dim req_json As String = JsonConvert.SerializeObject(g)
            ' Logged under "Merch Cobertura RedPack" whatever the coverage outcome, pairing the
            ' sent guide with the returned list.
            ModelMain._addRequestTrack(req_json, JsonConvert.SerializeObject(lg), "0", CType(SaleOrderDetailForm.SaleOrderIdTxt, RadTextBoxBase).Text, "Merch Cobertura RedPack")
            g = lg.Item(0)
            Dim AplicaEntrega As Boolean = False
            ' AplicaEntrega becomes True if any coverage quotation has the equivalence "DOMICILIO"
            ' in any letter case, such as "Domicilio". If none does, no quotation call is made,
            ' the grid stays unchanged, and nothing more is logged.
            For Each e In g.cotizaciones
                If String.Compare(e.tipoServicio.equivalencia, "DOMICILIO", StringComparison.CurrentCultureIgnoreCase) = 0 Then
                    AplicaEntrega = True
                End If
            Next
            '---
            If AplicaEntrega Then
                ' The quotation response replaces both the list and the shared guia. From here on,
                ' guia holds the returned quotations and result codes that RedPack_label later
                ' clears.
                guias = ws_cotizador.cotizacionNacional(RedPack_PIN, RedPack_ID, True, guias.ToArray).ToList
                guia = guias.Item(0)
                req_json = JsonConvert.SerializeObject(guia)
                'Validando que no existan errores al generar las cotizaciones
                If (guia.resultadoConsumoWS(0).estatus = 1) Then
                    For Each cot As wsRedPack.Cotizacion In guia.cotizaciones
                        ' Only quotations whose service id is 2 become grid rows. The row is a
                        ' String(), so False and the tarifa are stored as text, for example
                        ' "False" in the first column.
                        If cot.tipoServicio.id = 2 Then
                            Dim new_row As String() = {False, "REDPACK MKZ", cot.tipoServicio.descripcion, "10", cot.tarifa, "x7"}
                            DataGridViewSrEnvios.Rows.Add(new_row)

                        End If


                    Next

                Else

                End If
                'Inserta la request para el pedido
                ModelMain._addRequestTrack(request, JsonConvert.SerializeObject(guias), "0", CType(SaleOrderDetailForm.SaleOrderIdTxt, RadTextBoxBase).Text, "Merch Cotizacion RedPack")
            End If
        Catch ex As Exception
            ' Only the message text is kept with the request, which is still empty if the failure
            ' came before serialization.
            Mess = ex.Message

            'Se inserta la request para el pedido.
            ModelMain._addRequestTrack(request, Mess, "0", CType(SaleOrderDetailForm.SaleOrderIdTxt, RadTextBoxBase).Text, "Merch Error RedPack")

        End Try

    End Sub
    ''' <summary>
    ''' Creates a RedPack label through clsMultiRedpack instead of the SOAP proxy and returns a
    ''' boxed True or False. The package count is fixed at "1", so the loop below runs once with i =
    ''' 0, and only the first-package branch executes.
    ''' </summary>
    Public Function MultiPack_Respack_Label(ByVal sale_order_id As String, ByVal id_rate As String, ByVal amount As String, ByVal tipoServicio As String)
        Dim request As String
        'Conexión a BD
        Dim commandDB As New MySqlConnector.MySqlCommand
        Dim mdlRedpack As New MerchantBLLWPF.Modelos.clsMultiRedpack
        ' Kept as a string and converted where used: to Integer for the API call, implicitly for
        ' the loop bound, and as text concatenated into multiguia_flag.
        Dim CantidadDePaquetes As String = "1"
        Dim ProductId As String = ProductIdLbl.Text
        Try
            Dim ClientIdRedPack As String
            Dim ClientSecretRedpack As String
            Dim UserRedpack As String
            Dim PasswordRedpack As String

            ' Credentials are read inside the Try, so a failed read is logged under "Merch
            ' multipack  RedPack" and the function returns False.
            commandDB.CommandText = "select value from m_configuration WHERE name = 'CLIENT_ID_REDPACK';"
            ClientIdRedPack = ModelMain._execScalar(commandDB)

            commandDB.CommandText = "select value from m_configuration WHERE name = 'CLIENT-SECRET-REDPACK';"
            ClientSecretRedpack = ModelMain._execScalar(commandDB)

            commandDB.CommandText = "select value from m_configuration WHERE name = 'USER-REDPACK';"
            UserRedpack = ModelMain._execScalar(commandDB)

            commandDB.CommandText = "select value from m_configuration WHERE name = 'PASSWORD-REDPACK';"
            PasswordRedpack = ModelMain._execScalar(commandDB)

            'Obtiene las credenciales de acceso a la API
            Dim ResponseToken As Modelos.AttributosResponseTokenRedpack = mdlRedpack._Redpack_GetAccessToken(UserRedpack, PasswordRedpack, "0", sale_order_id)
            ' The token from the user and password call is passed together with the warehouse id
            ' from ShipmentFormCB, the package count and the product id from ProductIdLbl.
            Dim AccesToken As String = ResponseToken.AccessToken
            'Genera las guias y el manifiesto respectivamente
            Dim ResponseMultirred_json As Modelos.AttributeRespuestaMultiPackRedpack = mdlRedpack._MultiPack_Redpack(sale_order_id, AccesToken, CType(ShipmentFormCB.SelectedValue, String), CType(CantidadDePaquetes, Integer), ProductId)
            ' One tracking number covers every parcel in the response, and each parcel contributes
            ' only its own Base64 label.
            Dim Tracking_number As String = ResponseMultirred_json.TrackingNumber
            For i As Integer = 0 To CantidadDePaquetes - 1
                ' Parcels is indexed by i, so a response with fewer parcels than
                ' CantidadDePaquetes throws. The Catch logs this and returns False.
                Dim EtiquetaBase64 As String = ResponseMultirred_json.Parcels.Item(i).Label

                ' A missing label for any parcel stops processing with an error box and False.
                ' Rows already written for earlier parcels stay in place.
                If Not IsNothing(EtiquetaBase64) Then
                    If i = 0 Then 'solo se almacenara la etiqueta del primer paquete si se solicita una multiguia

                        ' Clearing first means each parcel starts from the same three parameters.
                        ' Later statements then add @shipment_cost and @user_id once.
                        commandDB.Parameters.Clear()
                        commandDB.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                        commandDB.Parameters.AddWithValue("@tracking_number", Tracking_number)
                        commandDB.Parameters.AddWithValue("@tracking_base64", EtiquetaBase64)
                        commandDB.CommandText = "INSERT INTO sale_order_tracking_number (sale_order_id,tracking_number,tracking_base64,date_created) VALUES(@sale_order_id, @tracking_number, @tracking_base64,NOW());"
                        ModelMain._InsertUpdateData(commandDB)
                        ' The parameters added above stay on the command, so this update and the
                        ' label-info insert reuse @sale_order_id and @tracking_number.
                        ' multiguia_flag receives the package count as literal text, here 1.
                        commandDB.CommandText = "UPDATE sale_order_header SET tracking_number = @tracking_number, multiguia_flag = " & CantidadDePaquetes & " WHERE sale_order_id = @sale_order_id"
                        ModelMain._InsertUpdateData(commandDB)
                        ' amount is the rate the caller passes in, and it is stored unchanged as
                        ' the cost of the first label.
                        commandDB.Parameters.AddWithValue("@shipment_cost", amount)
                        commandDB.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
                        commandDB.CommandText = "INSERT INTO shipping_label_info (sale_order_id, tracking_number, carrier_name, service_type, shipment_cost, shipment_type, user_id, date_created) 
                    VALUES(@sale_order_id,@tracking_number,'REDPACK','Terrestre',@shipment_cost,1,@user_id, NOW());"
                        ModelMain._InsertUpdateData(commandDB)
                        CType(SaleOrderDetailForm.TrackingNumberTxt, RadTextBoxBase).Text = Tracking_number

                        'Actualiza estatus del folio de red pack
                        commandDB.CommandText = "UPDATE sale_order_folio SET estatus = 0 WHERE carrier_id=6 AND folio = " & folioredpack
                        ModelMain._InsertUpdateData(commandDB)
                    Else

                        ' Later parcels reach this branch only when the count is at most 10. With
                        ' a larger count, the second parcel takes the error branch and returns
                        ' False after the first was stored.
                        If i > 0 And CType(CantidadDePaquetes, Double) <= 10 Then

                            Dim ExtraPaqueteRedPack As String = "30.29"
                            ' The string constant is converted implicitly to Double. For example,
                            ' amount "150" gives 150 - 30.29 = 119.71, which Math.Round keeps at
                            ' two decimals.
                            Dim CostoConDescuento As Double = CType(amount, Double) - ExtraPaqueteRedPack
                            Dim CostoRedondeado As Double = Math.Round(CostoConDescuento, 2)

                            commandDB.Parameters.Clear()
                            commandDB.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                            commandDB.Parameters.AddWithValue("@tracking_number", Tracking_number)
                            commandDB.Parameters.AddWithValue("@tracking_base64", EtiquetaBase64)
                            commandDB.CommandText = "INSERT INTO sale_order_tracking_number (sale_order_id,tracking_number,tracking_base64,date_created) VALUES(@sale_order_id, @tracking_number, @tracking_base64,NOW());"
                            ModelMain._InsertUpdateData(commandDB)
                            ' Unlike the first parcel, this update does not touch multiguia_flag,
                            ' so the value written for the first parcel stays.
                            commandDB.CommandText = "UPDATE sale_order_header SET tracking_number = @tracking_number WHERE sale_order_id = @sale_order_id"
                            ModelMain._InsertUpdateData(commandDB)
                            commandDB.Parameters.AddWithValue("@shipment_cost", CostoRedondeado)
                            commandDB.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
                            commandDB.CommandText = "INSERT INTO shipping_label_info (sale_order_id, tracking_number, carrier_name, service_type, shipment_cost, shipment_type, user_id, date_created) 
                        VALUES(@sale_order_id,@tracking_number,'REDPACK','Terrestre',@shipment_cost,1,@user_id, NOW());"
                            ModelMain._InsertUpdateData(commandDB)
                            CType(SaleOrderDetailForm.TrackingNumberTxt, RadTextBoxBase).Text = Tracking_number

                            'Actualiza estatus del folio de red pack
                            commandDB.CommandText = "UPDATE sale_order_folio SET estatus = 0 WHERE carrier_id=6 AND folio = " & folioredpack
                            ModelMain._InsertUpdateData(commandDB)
                        Else
                            RadMessageBox.Show("Error en RedPack ", "", MessageBoxButtons.OK, RadMessageIcon.Error)
                            ModelMain._addRequestTrack(request, "", "0", CType(SaleOrderDetailForm.SaleOrderIdTxt, RadTextBoxBase).Text, "Merch multipack  RedPack")
                            Return False
                        End If
                    End If
                Else
                    RadMessageBox.Show("Error en RedPack ", "", MessageBoxButtons.OK, RadMessageIcon.Error)
                    ModelMain._addRequestTrack(request, "", "0", CType(SaleOrderDetailForm.SaleOrderIdTxt, RadTextBoxBase).Text, "Merch multipack  RedPack")
                    Return False
                End If
            Next

            ' Reached only after every parcel's label was stored. The message shows the shared
            ' tracking number.
            MsgBox("Se creo correctamente la guia para este pedido: " + Tracking_number, MsgBoxStyle.Information, "Aviso")
            Return True
        Catch ex As Exception
            Dim msg As String = ex.Message
            ModelMain._addRequestTrack(request, msg, "0", CType(SaleOrderDetailForm.SaleOrderIdTxt, RadTextBoxBase).Text, "Merch multipack  RedPack")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Issues the label for the guide prepared by RedPack_Quote by reusing the shared guia. If guia
    ''' is still Nothing, the assignments below throw before the Try, and the exception reaches the
    ''' caller.
    ''' </summary>
    Public Function RedPack_label(ByVal sale_order_id As String, ByVal id_rate As String, ByVal amount As String, ByVal tipoServicio As String)
        'Consumo WS cotizador Red Pack
        Dim CommandTest As New MySqlConnector.MySqlCommand

        'obteniendo configuracion para consumo
        '---
        CommandTest.CommandText = "SELECT value FROM m_configuration WHERE name='RedPack_ID'"
        Dim RedPack_ID As Integer = ModelMain._execScalar(CommandTest)

        CommandTest.CommandText = "SELECT value FROM m_configuration WHERE name='RedPack_PIN'"
        Dim RedPack_PIN As String = ModelMain._execScalar(CommandTest)

        'Folio
        CommandTest.CommandText = "SELECT folio FROM sale_order_folio WHERE estatus=1 AND carrier_id=6"
        ' A fresh folio is read here and replaces the guide number set while quoting. The label
        ' therefore uses whichever folio is open at this moment.
        folioredpack = ModelMain._execScalar(CommandTest)

        'Construccion de la guia
        Dim response_req As String = ""
        Dim ws_documentacion As New wsRedPack.RedpackWS
        'Se asigna numero de guia
        guia.numeroDeGuia = CType(folioredpack, String)
        ' The quotations and result codes returned by cotizacionNacional are cleared, so the
        ' documentation request carries only the shipment data plus the service type set just
        ' below.
        guia.cotizaciones = Nothing
        guia.auxiliar = Nothing
        guia.resultadoConsumoWS = Nothing
        'Se manda tipoServicio = 1 por ahora.
        guia.tipoServicio = New wsRedPack.IdDesc() With {
            .id = CType(1, UInt32),
            .descripcion = "",
            .idSpecified = True
        }
        Dim gs As New List(Of wsRedPack.Guia)
        gs.Add(guia)
        ' Serialized before the call, so both the success log and the failure log carry the
        ' request as sent.
        response_req = JsonConvert.SerializeObject(gs)
        Try
            ' The response replaces the shared guia. On success, its numeroDeGuia is the tracking
            ' number stored below.
            gs = ws_documentacion.documentacion(RedPack_PIN, RedPack_ID, True, gs.ToArray).ToList
            guia = gs.Item(0)


            If (guia.resultadoConsumoWS(0).estatus = 1) Then
                Dim tracking_number As String = guia.numeroDeGuia
                ' The first package's label bytes are Base64-encoded to fit the tracking_base64
                ' column, which the multipack path fills with the API's Base64 text.
                Dim lbl As String = Convert.ToBase64String(guia.paquetes(0).formatoEtiqueta)
                ' No clearing is needed because the command had no parameters before. These three
                ' stay on it for the header update and the label-info insert.
                CommandTest.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                CommandTest.Parameters.AddWithValue("@tracking_number", tracking_number)
                CommandTest.Parameters.AddWithValue("@tracking_base64", lbl)
                CommandTest.CommandText = "INSERT INTO sale_order_tracking_number (sale_order_id,tracking_number,tracking_base64,date_created) VALUES(@sale_order_id, @tracking_number, @tracking_base64,NOW());"
                ModelMain._InsertUpdateData(CommandTest)
                CommandTest.CommandText = "UPDATE sale_order_header SET tracking_number = @tracking_number WHERE sale_order_id = @sale_order_id"
                ModelMain._InsertUpdateData(CommandTest)
                CommandTest.Parameters.AddWithValue("@shipment_cost", amount)
                CommandTest.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
                CommandTest.CommandText = "INSERT INTO shipping_label_info (sale_order_id, tracking_number, carrier_name, service_type, shipment_cost, shipment_type, user_id, date_created) 
                    VALUES(@sale_order_id,@tracking_number,'REDPACK','Terrestre',@shipment_cost,1,@user_id, NOW());"
                ModelMain._InsertUpdateData(CommandTest)
                CType(SaleOrderDetailForm.TrackingNumberTxt, RadTextBoxBase).Text = tracking_number
                'Actualiza estatus del folio de red pack
                CommandTest.CommandText = "UPDATE sale_order_folio SET estatus = 0 WHERE carrier_id=6 AND folio = " & folioredpack
                ' Marks as used the folio read at the start of this method, the same one sent as
                ' numeroDeGuia.
                ModelMain._InsertUpdateData(CommandTest)

                ModelMain._addRequestTrack(response_req, JsonConvert.SerializeObject(gs), "0", CType(SaleOrderDetailForm.SaleOrderIdTxt, RadTextBoxBase).Text, "Merch RedPack")
                MsgBox("Se creo correctamente la guia para este pedido: " + tracking_number, MsgBoxStyle.Information, "Aviso")
                Return True
            Else
                ' Shows the service's own description of the first result. The response is logged
                ' under the same "Merch RedPack" tag as a success, so only the status inside the
                ' logged JSON tells the two apart.
                RadMessageBox.Show("Error en RedPack: " + guia.resultadoConsumoWS(0).descripcion, "Error RedPack", MessageBoxButtons.OK, RadMessageIcon.Error)
                ModelMain._addRequestTrack(response_req, JsonConvert.SerializeObject(gs), "0", CType(SaleOrderDetailForm.SaleOrderIdTxt, RadTextBoxBase).Text, "Merch RedPack")
                Return False
            End If


        Catch ex As Exception
            ' Exceptions from the service call or from any database write end up here. Rows
            ' inserted before a failing write remain in place.
            Dim mess As String = ex.Message
            ModelMain._addRequestTrack(response_req, mess, "0", CType(SaleOrderDetailForm.SaleOrderIdTxt, RadTextBoxBase).Text, "Merch RedPack")
            Return False
        End Try
    End Function
End Class
