' Produces carrier shipping quotes for the current sale order and creates a label once one is
' chosen. Each *_quote method reads the destination, origin and product rows, works out a price,
' and appends a six-column row to DataGridViewSrEnvios. The columns are a False selection flag,
' carrier label, service, "10" or "3", price, and a source tag from x1 to x5. _fedex_quote stores
' its client in modelofedex, and _mkzfedex_label later reuses that instance to issue the label and
' record the tracking number. Remote requests and failures are logged through _addRequestTrack.
Imports System.Data.OleDb

Imports System.Net.Mail
Imports System.Security
Imports System.Text.RegularExpressions
Imports System.Xml.Serialization
Imports MySqlConnector
Imports Telerik.WinControls.UI
Imports Newtonsoft.Json
Imports Telerik.WinControls
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Security.Permissions
Imports System.Security.Policy
Imports MerchantBLLWPF
Imports MerchantBLLWPF.Modelos
Imports System.Data.SqlClient

Partial Public Class ShippmentList
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Only the first row of each table is read. Any missing destination field, or any missing or
    ''' non-positive product dimension, throws with a field-specific Spanish message. The Catch
    ''' block below turns that message into a dialog, so no rate is requested until every field is
    ''' filled in.
    ''' </summary>
    Private Sub _fedex_quote(info_to As DataTable, info_from As DataTable, info_product As DataTable, numguias As Integer)
        Dim array1(5) As String
        Dim sale_order_id As String
        'Validación para asegurar que el destinatario tenga información válida
        Try
            ' The values read in each Else branch are never used afterwards. Only the DBNull test
            ' affects the result, and an empty string passes it.
            If IsDBNull(info_to.Rows(0)("shipping_recipient")) Then
                Throw New Exception("Complete campo Destinatario.")
            Else
                Dim shippingRecipient As String = CStr(info_to.Rows(0)("shipping_recipient"))
            End If

            If IsDBNull(info_to.Rows(0)("shipping_address1")) Then
                Throw New Exception("Complete campo Calle.")
            Else
                Dim shippingAddress1 As String = CStr(info_to.Rows(0)("shipping_address1"))
            End If

            If IsDBNull(info_to.Rows(0)("shipping_address2")) Then
                Throw New Exception("Complete campo Numero Exterior.")
            Else
                Dim shippingAddress2 As String = CStr(info_to.Rows(0)("shipping_address2"))
            End If

            If IsDBNull(info_to.Rows(0)("shipping_zipcode")) Then
                Throw New Exception("Complete campo Codigo Postal.")
            Else
                Dim shippingZipcode As String = CStr(info_to.Rows(0)("shipping_zipcode"))
            End If

            If IsDBNull(info_to.Rows(0)("shipping_state")) Then
                Throw New Exception("Complete campo Estado.")
            Else
                Dim shippingState As String = CStr(info_to.Rows(0)("shipping_state"))
            End If

            If IsDBNull(info_to.Rows(0)("shipping_city")) Then
                Throw New Exception("Complete campo Ciudad.")
            Else
                Dim shippingCity As String = CStr(info_to.Rows(0)("shipping_city"))
            End If

            If IsDBNull(info_to.Rows(0)("shipping_neighborhood")) Then
                Throw New Exception("Complete campo Colonia.")
            Else
                Dim shippingNeighborhood As String = CStr(info_to.Rows(0)("shipping_neighborhood"))
            End If

            'Validación para asegurar que el producto tenga información válida
            'Validación para asegurar que el producto tenga información válida
            If IsDBNull(info_product.Rows(0)("weight")) Then
                Throw New Exception("Complete campo Peso para el producto.")
            Else
                ' DBNull is tested first, so this comparison only ever sees an actual value. Zero
                ' and negative values are rejected with the same message as a missing one.
                If info_product.Rows(0)("weight") <= 0 Then
                    Throw New Exception("Complete campo Peso para el producto.")
                Else
                    Dim WeightProduct As Integer = (info_product.Rows(0)("weight"))
                End If
            End If

            If IsDBNull(info_product.Rows(0)("height")) Then
                Throw New Exception("Complete campo Altura para el producto.")
            Else
                If info_product.Rows(0)("height") <= 0 Then
                    Throw New Exception("Complete campo Altura para el producto.")
                Else
                    Dim HeightProduct As Integer = (info_product.Rows(0)("height"))
                End If
            End If

            If IsDBNull(info_product.Rows(0)("width")) Then
                Throw New Exception("Complete campo Ancho para el producto.")
            Else
                If info_product.Rows(0)("width") <= 0 Then
                    Throw New Exception("Complete campo Ancho para el producto.")
                Else
                    Dim WidthProduct As Integer = (info_product.Rows(0)("width"))
                End If
            End If

            If IsDBNull(info_product.Rows(0)("length")) Then
                Throw New Exception("Complete campo Largo para el producto.")
            Else
                If info_product.Rows(0)("length") <= 0 Then
                    Throw New Exception("Complete campo Largo para el producto.")
                Else
                    Dim LengthProduct As Integer = (info_product.Rows(0)("length"))
                End If
            End If
            'Create quote request for Fedex 
            modelofedex = New Modelos.clsFedex()

            ' Origin, destination and product rows are passed to the client, along with the order
            ' id from the detail form and the number of labels. The new client is kept in
            ' modelofedex so that _mkzfedex_label can reuse it, including its Tipo value.
            Dim r = modelofedex.Cotiza(info_from.Rows(0), info_to.Rows(0), info_product.Rows(0), SaleOrderDetailForm.SaleOrderIdTxt.Text, "0", numguias)
            ' A rate row is added for any severity other than ERROR or FAILURE, so warnings still
            ' produce a quote. If the reply is ERROR or FAILURE, nothing is added and nothing is
            ' shown.
            If r.HighestSeverity <> MerchantBLLWPF.wsFedexRate.NotificationSeverityType.[ERROR] And r.HighestSeverity <> MerchantBLLWPF.wsFedexRate.NotificationSeverityType.FAILURE Then
                array1(0) = False
                array1(1) = "Fedex FENVEVIA"
                array1(2) = "FEDEX_EXPRESS_SAVER"
                array1(3) = "10"
                ' The price is taken only from the first rate detail of the first reply detail. If
                ' the reply has no details, indexing throws and the Catch block reports it.
                array1(4) = r.RateReplyDetails(0).RatedShipmentDetails(0).ShipmentRateDetail.TotalNetCharge.Amount
                array1(5) = "x1"
                Me.DataGridViewSrEnvios.Rows.Add(array1)
            End If
        Catch ex As Exception
            ' Every exception in this method, including validation failures, shows a dialog and is
            ' recorded under the "Merch Fedex" tag.
            RadMessageBox.Show("No se pudo cotizar Fedex: " & ex.Message, "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
            _addRequestTrack(sale_order_id, "Error", "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch Fedex")

        End Try
    End Sub
    ''' <summary>
    ''' The parameters are untyped and are accessed through .Tables(0), so callers must pass
    ''' DataSets, unlike the DataTables that _fedex_quote takes. The price comes from a fixed
    ''' formula rather than a remote request: a base of 146, plus 12 per kilogram above 5, plus 16%.
    ''' </summary>
    Private Sub _estafeta_quote(sale_order_id, info_to, info_from, info_product)
        Dim array1(5) As String
        Dim cost As Double
        Dim basecost As Double = 146D
        Dim extracost As Double
        Dim weightKilos As Double = 12
        ' Volumetric weight is length × width × height / 5000, rounded up. For example, 40 × 30 ×
        ' 20 = 24000, and 24000 / 5000 = 4.8, which rounds up to 5.
        Dim totalWeight As Double = ((info_product.Tables(0).Rows(0).Item("length") * info_product.Tables(0).Rows(0).Item("width") * info_product.Tables(0).Rows(0).Item("height")) / 5000)
        totalWeight = Math.Ceiling(totalWeight)

        ' If either the volumetric or the real weight exceeds 30, no row is added for this
        ' carrier.
        If totalWeight > 30 Or info_product.Tables(0).Rows(0).Item("weight") > 30 Then
            'Actualmente no manejo para esta paqueteria mas de 30kgs.
        Else
            ' The larger of volumetric and real weight is billed. For real weight 10 and
            ' volumetric 5: (146 + 5 × 12) × 1.16 = 238.96. Weights under 5 give a negative extra
            ' charge. For real weight 2 and volumetric 1: (146 − 3 × 12) × 1.16 = 127.60.
            If totalWeight > info_product.Tables(0).Rows(0).Item("weight") Then
                extracost = (totalWeight - 5)
                cost = (basecost + extracost * weightKilos)
                cost = (cost * 1.16)
            Else
                extracost = (info_product.Tables(0).Rows(0).Item("weight") - 5)
                cost = (basecost + extracost * weightKilos) * 1.16
            End If
            ' Both branches apply the same 1.16 factor, so the only difference between them is
            ' which weight drives the extra charge.
            cost = Math.Round(cost, 2)
            array1(0) = False
            array1(1) = "Estafeta FENVEVIA"
            array1(2) = "Terrestre"
            array1(3) = "10"
            array1(4) = cost
            array1(5) = "x3"
            If info_product.Tables(0).Rows(0).Item("weight") <= 68 And totalWeight <= 70 Then
                Me.DataGridViewSrEnvios.Rows.Add(array1)
            End If

        End If
    End Sub
    ''' <summary>
    ''' The price comes from a weight tier table, and the row is added only if the destination
    ''' postal code is listed for carrier_id 16 in zipcode_coverage.
    ''' </summary>
    Private Sub _handu_quote(sale_order_id, info_to, info_from, info_product)

        ' CDbl and CStr throw on a DBNull weight or postal code. This method has no Try, so the
        ' exception goes back to the caller.
        Dim Weight As Double = CDbl(info_product.Tables.Item(0).Rows.Item(0).Item("weight"))
        Dim zipcode As String = CStr(info_to.Tables.Item(0).Rows.Item(0).Item("shipping_zipcode"))
        Dim cost As Double = 0
        Dim array1(5) As String

        'Definir costo basado en el peso
        If (Weight > 0 And Weight <= 5) Then
            cost = 100
        ElseIf (Weight > 5 And Weight <= 20) Then
            cost = 128
        ElseIf (Weight > 20 And Weight <= 40) Then
            cost = 150
        ElseIf (Weight > 40 And Weight <= 60) Then
            cost = 170
        ElseIf (Weight > 60 And Weight <= 100) Then
            cost = 290
        ElseIf (Weight > 100 And Weight <= 200) Then
            cost = 350
        End If

        'Verificar cobertura para el codigo postal
        Dim cont As Integer
        Dim con As Boolean = False
        ' A zero cost skips the coverage query entirely, so weights outside the tiers never reach
        ' the database.
        If cost <> 0 Then
            Dim cmd2 As New MySqlCommand
            ' Because of the GROUP BY, a covered postal code returns its count. An uncovered one
            ' returns no row at all, so only a positive count is treated as coverage.
            cmd2.CommandText = "SELECT count(*) as cont FROM zipcode_coverage WHERE zipcode = @zipcode AND carrier_id=16 GROUP BY zipcode;"
            cmd2.Parameters.AddWithValue("@zipcode", zipcode)
            cont = _execScalar(cmd2)

            If (cont <= 0) Then
                con = False
            Else
                con = True
            End If

            If con = True Then
                array1(0) = False
                array1(1) = "HandU"
                array1(2) = "Terrestre"
                array1(3) = "3"
                array1(4) = cost
                array1(5) = "x4"
                Me.DataGridViewSrEnvios.Rows.Add(array1) 'Esto indica que hay cobertura y se puede agregar
            End If
        End If
    End Sub
    ''' <summary>
    ''' A request is built from the origin and destination postal codes, the ShipmentFormCB text as
    ''' clave, and a single product with one measure of quantity 1. The request is sent through
    ''' mdlIEnvios.Cotiza, and one grid row is added per error-free quote. Unlike the other quote
    ''' methods, it is Public and reports failures only to the request log, never in a dialog.
    ''' </summary>
    Public Sub _iEnvios_quote(sale_order_id As String, info_to As DataTable, info_from As DataTable, info_product As DataTable)
        Dim resultado As String
        Dim cmdEndPointiEnvios As New MySqlCommand
        cmdEndPointiEnvios.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_iENVIOSQUOTE';"
        Dim serverUrliEnvios As String = _execScalar(cmdEndPointiEnvios)

        Dim txt As String = "" ' NO BORRAR, este texto es para guardar el request
        Try
            '26-03-20
            Dim iEnvios As New Modelos.mdlIEnvios
            ' The DataTable cells are Objects, so they are converted implicitly when assigned to
            ' the model's properties. A DBNull here throws and is caught below.
            Dim cotizarEnvio As New Modelos.clsIEnvios With {
                .cp_destino = info_to.Rows(0)("shipping_zipcode"),
                .cp_origen = info_from.Rows(0)("zipcode"),
                .clave = ShipmentFormCB.Text
            }

            Dim prod As New Modelos.ProductoIEnvios
            prod.producto = info_product.Rows(0)("product_name") & ": 1"
            prod.sku = ""

            ' Height, width, length and weight come straight from the product row. The piece label
            ' has the form "<seller_sku>: 1", matching the "<product_name>: 1" used for the
            ' product.
            Dim me1 As New Modelos.Medida
            me1.alto = info_product.Rows(0)("height")
            me1.ancho = info_product.Rows(0)("width")
            me1.largo = info_product.Rows(0)("length")
            me1.peso = info_product.Rows(0)("weight")
            me1.pieza = info_product.Rows(0)("seller_sku") & ": 1"
            me1.cantidad = 1
            prod.medidas = New List(Of Modelos.Medida)
            prod.medidas.Add(me1)

            cotizarEnvio.productos = New List(Of Modelos.ProductoIEnvios)
            cotizarEnvio.productos.Add(prod)
            ' The request is serialized before Cotiza is called, so if the call throws, the log
            ' still contains what was sent.
            txt = JsonConvert.SerializeObject(cotizarEnvio)

            Dim r As Modelos.clsRespuestaIEnvios = iEnvios.Cotiza(cotizarEnvio)
            ' Quotes are shown only when CodigosCDMX accepts the destination postal code.
            ' Otherwise the response is still logged below, but no row is added.
            If (CodigosCDMX(info_to.Rows(0)("shipping_zipcode"))) Then
                If r.cotizacion IsNot Nothing Then
                    For Each i As Modelos.Cotizacion In r.cotizacion
                        ' Only quotes whose error text is blank after Trim are listed. One row is
                        ' added for each such service returned.
                        If i.error.Trim.Length = 0 Then
                            ' Folio is overwritten on every accepted quote, so after the loop it
                            ' holds the folio of the last one.
                            Folio = i.folio
                            Dim array1(5) As String
                            array1(0) = False
                            array1(1) = "iEnvios"
                            array1(2) = i.servicio
                            array1(3) = "10"
                            array1(4) = i.tarifa
                            array1(5) = "x5"
                            Me.DataGridViewSrEnvios.Rows.Add(array1)
                        End If
                    Next
                End If
            End If

            ' Both the request JSON and the full response JSON are logged on success, even when no
            ' row was added.
            _addRequestTrack(txt, JsonConvert.SerializeObject(r), "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch iEnvios")

        Catch ex As Exception
            ' If the request was never serialized, txt is still the empty string set above, so the
            ' log gets an empty request next to the error message.
            resultado = ex.Message
            _addRequestTrack(txt, resultado, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch iEnvios")
        End Try
    End Sub
    ''' <summary>
    ''' Re-enables Button1 and btnCreateLabel.
    ''' </summary>
    Private Sub UnlockButtons()
        Me.Button1.Enabled = True
        Me.btnCreateLabel.Enabled = True
    End Sub
    ''' <summary>
    ''' Loads the warehouse, product and order rows, creates the label through modelofedex, stores
    ''' the tracking number and label image, and records the cost. Returns True on success. If
    ''' anything in the Try block fails, it shows the error, logs it and returns False. modelofedex
    ''' is assigned by _fedex_quote, which must therefore have run first.
    ''' </summary>
    Private Function _mkzfedex_label(sale_order_id, id_rate, amount) As Boolean
        Dim resultado As String
        Dim shipping_address As New MySqlCommand
        Dim product_warehouse As New MySqlCommand
        Dim sale_order As New MySqlCommand
        Dim warehouseId, ProductId As String
        ' The warehouse comes from the value selected in ShipmentFormCB, and the product from the
        ' id shown in ProductIdLbl, not from the order lines.
        warehouseId = ShipmentFormCB.SelectedValue.ToString
        ProductId = ProductIdLbl.Text

        shipping_address.CommandText = "select a.warehouse_id,
       a.warehouse_name,a.reference,a.address_1,a.address_2,a.active,a.warehouse_type_id,a.company,
       a.contact_name,a.contact_phone,a.contact_email,a.country,a.city,a.state,a.zipcode,a.comments_reference,
       a.statecode, zs.zipcode as zipcode_2, zs.state as state_2 from warehouse as a left outer join zipcode_state zs on a.zipcode = zs.zipcode where warehouse_id = @warehouse_id;"
        shipping_address.Parameters.AddWithValue("@warehouse_id", warehouseId)

        product_warehouse.CommandText = "select product_id, product_name, weight, height, width, length, seller_sku,category_id, product_real_cost from product where product_id = @product_id;"
        product_warehouse.Parameters.AddWithValue("@product_id", ProductId)
        ' Joining sale_order_detail can return one row per detail line, but only the first row is
        ' used below.
        sale_order.CommandText = "SELECT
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
        sale_order.Parameters.AddWithValue("@sale_order_id", sale_order_id)

        ' The warehouse data set is stored in info_to and the order data set in info_from, and
        ' they are passed to CreaGuia and CreaCartaPorte in that order.
        Dim info_to As DataSet = _GetDataSet(shipping_address, "info_from")
        Dim info_product As DataSet = _GetDataSet(product_warehouse, "info_product")
        Dim info_from As DataSet = _GetDataSet(sale_order, "info_to")

        Try
            'Crea la guia
            Dim guia As MerchantBLLWPF.wsFedexShip.ProcessShipmentReply = modelofedex.CreaGuia(info_to.Tables(0).Rows(0), info_from.Tables(0).Rows(0), _
                                                                           info_product.Tables(0).Rows(0), sale_order_id, "0")

            ' ERROR or FAILURE is turned into an exception using only the first notification's
            ' message, so the Catch block shows it and returns False.
            If (guia.HighestSeverity = MerchantBLLWPF.wsFedexShip.NotificationSeverityType.[ERROR] Or guia.HighestSeverity = MerchantBLLWPF.wsFedexShip.NotificationSeverityType.FAILURE) Then
                Throw New System.Exception("No se pudo crear Lormelix-Fedex: " & guia.Notifications(0).Message)
            End If

            'Modificado para tomar base64 del wsfedex ya que no contamos con FTP 02042020
            Dim cmdEndPoint As New MySqlCommand
            cmdEndPoint.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_FEDEXURLLABEL';"
            Dim serverUrl As String = _execScalar(cmdEndPoint)

            Dim trackingNumber As String = guia.CompletedShipmentDetail.MasterTrackingId.TrackingNumber
            Dim decodedPdfBase64String As String = ""

            ' Only the first part of the first package's label image is saved.
            Dim pdfBytes As Byte() = guia.CompletedShipmentDetail.CompletedPackageDetails(0).Label.Parts(0).Image 'toma la primer pagina
            Dim pdfBase64String As String = Convert.ToBase64String(pdfBytes)
            ' A Base64 string shorter than 100 characters (about 75 bytes) is treated as an empty
            ' document. This check runs before anything is written to the database.
            If Len(pdfBase64String) < 100 Then
                Throw New Exception("No se pudo descargar guia: Documento Vacio")
            End If

            ' The three writes that follow reuse one command and clear its parameters between
            ' them. If a later write fails, earlier ones stay in place, and the method still
            ' returns False even though the carrier already issued the label.
            cmdEndPoint.CommandText = "INSERT INTO sale_order_tracking_number (sale_order_id, tracking_number, tracking_base64 ,date_created) " &
                    "VALUES(@sale_order_id, @tracking_number, @tracking_base64,NOW());"
            cmdEndPoint.Parameters.Clear()
            cmdEndPoint.Parameters.AddWithValue("@sale_order_id", sale_order_id)
            cmdEndPoint.Parameters.AddWithValue("@tracking_number", trackingNumber)
            cmdEndPoint.Parameters.AddWithValue("@tracking_base64", pdfBase64String)
            _InsertUpdateData(cmdEndPoint)

            'Actualiza el sale_order_header con el numero de guia
            cmdEndPoint.CommandText = "UPDATE sale_order_header SET tracking_number = @tracking_number WHERE sale_order_id = @sale_order_id"
            cmdEndPoint.Parameters.Clear()
            cmdEndPoint.Parameters.AddWithValue("@tracking_number", trackingNumber)
            cmdEndPoint.Parameters.AddWithValue("@sale_order_id", sale_order_id)
            _InsertUpdateData(cmdEndPoint)

            'Guarda info en shipping_label_info
            amount = amount.ToString.Replace(",", "")
            ' Thousands separators are stripped from the amount first, so "1,234.50" is stored as
            ' "1234.50". The carrier name is fixed as 'Fedex' and shipment_type as 1. The service
            ' type is taken from modelofedex.Tipo.
            cmdEndPoint.CommandText = "INSERT INTO shipping_label_info (sale_order_id, tracking_number, carrier_name, service_type, shipment_cost, shipment_type, user_id, date_created) " &
                    "VALUES(@sale_order_id,@tracking_number,'Fedex',@service_type,@shipment_cost,1,@user_id, NOW());"
            cmdEndPoint.Parameters.Clear()
            cmdEndPoint.Parameters.AddWithValue("@sale_order_id", sale_order_id)
            cmdEndPoint.Parameters.AddWithValue("@tracking_number", trackingNumber)
            cmdEndPoint.Parameters.AddWithValue("@service_type", modelofedex.Tipo)
            cmdEndPoint.Parameters.AddWithValue("@shipment_cost", amount)
            cmdEndPoint.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
            _InsertUpdateData(cmdEndPoint)

            ' In both outcomes the tracking number is shown on the detail form and the method
            ' returns True. A False result from CreaCartaPorte only changes the dialog to a
            ' warning that the label has no Carta Porte.
            If modelofedex.CreaCartaPorte(info_to.Tables(0).Rows(0), info_from.Tables(0).Rows(0), info_product.Tables(0).Rows(0), sale_order_id, "0", trackingNumber) = True Then
                SaleOrderDetailForm.TrackingNumberTxt.Text = trackingNumber
                RadMessageBox.ShowInTaskbar = True
                RadMessageBox.Show("Se creo correctamente la guia para este pedido: " & trackingNumber, "Aviso", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Info)
            Else
                SaleOrderDetailForm.TrackingNumberTxt.Text = trackingNumber
                RadMessageBox.ShowInTaskbar = True
                RadMessageBox.Show("Se creo correctamente la guia para este pedido: " & trackingNumber & ", pero sin Carta Porte", "Aviso", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Exclamation)
            End If

            Return True

        Catch ex As Exception
            RadMessageBox.ShowInTaskbar = True
            RadMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)
            ' resultado is never assigned in this method, so the log entry carries only the
            ' exception message.
            _addRequestTrack(resultado, ex.Message, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch Fedex")
            Return False
        End Try
    End Function
End Class
