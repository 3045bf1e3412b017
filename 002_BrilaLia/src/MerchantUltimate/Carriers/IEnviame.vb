Imports MySqlConnector
Imports Newtonsoft.Json
Imports BrilaLia.MerchantUltimate.Entities.Carriers
Imports Quotes = BrilaLia.BrilaLia.Models.IEnviame.Quotes
Imports Shipments = BrilaLia.BrilaLia.Models.IEnviame.Shipments

Namespace MerchantUltimate.Carriers

    ''' <summary>
    ''' Envíame (Colombia): quotes the order among the enabled providers (enviame_providers) and
    ''' creates the delivery, storing its tracking number and PDF label with the order.
    ''' </summary>
    Public Class IEnviame
        Inherits IGeneralCarrier

        ''' <summary>
        ''' Reads one value from m_configuration by name; a missing row gives "", so an unconfigured
        ''' endpoint or key becomes an empty string rather than an error.
        ''' </summary>
        Private Shared Function Setting(name As String) As String
            Dim cmd As New MySqlCommand("SELECT value FROM m_configuration WHERE name = @name")
            cmd.Parameters.AddWithValue("@name", name)
            Return CStr(If(_execScalar(cmd), ""))
        End Function

        ''' <summary>
        ''' Every request reads the API key from configuration again and sends it as the api-key
        ''' header, with body as the payload.
        ''' </summary>
        Private Shared Function Post(url As String, body As String) As RestSharp.IRestResponse
            Return _ApiHandler(url, RestSharp.Method.POST, New Dictionary(Of String, String) From {{"api-key", Setting("ENPOINT _ENVIAME_APIKEY-COLOMBIA")}}, Nothing, body)
        End Function

        ''' <summary>
        ''' Rows {chk, provider, service code, days, price, carrier code}; empty when no enabled
        ''' provider covers the destination or the service can't be reached (logged in pcg_request).
        ''' </summary>
        Public Overrides Async Function QuoteListAsync() As Task(Of List(Of String()))
            Dim o As RequiredCarriersProps = Order
            Dim rows As New List(Of String())
            ' Finds the destination's DANE code: the upper-cased State is matched with LIKE but
            ' without wildcards, while the city only has to occur inside nom_municipio, e.g.
            ' "Cali" becomes "%CALI%"; the first row found wins.
            Dim cmd As New MySqlCommand("SELECT codigodane FROM codigo_dane WHERE nomb_departamento LIKE @estado AND nom_municipio LIKE @municipio LIMIT 1")
            cmd.Parameters.AddWithValue("@estado", o.State.ToUpper)
            cmd.Parameters.AddWithValue("@municipio", "%" & o.City.ToUpper & "%")
            ' With no match dane stays empty and the quote sends the city name as to_place
            ' instead.
            Dim dane As String = CStr(If(_execScalar(cmd), ""))
            ' Volumetric weight as _enviame: m³ × 400, against the recorded weight.
            Dim volume As Double = Math.Round(o.Length / 100 * o.Width / 100 * o.Height / 100 * 400, 0) / 100
            ' weight is the larger of the volumetric figure and the recorded weight: 100×50×50
            ' gives 0.25 m³ × 400 = 100, rounded to 100, divided by 100 = 1, so a 3 kg package is
            ' quoted at 3.
            Dim body As String = JsonConvert.SerializeObject(New With {
                .from_place = Sender.StateCode, .to_place = If(dane = "", o.City, dane), .weight = Math.Max(volume, o.Weight),
                .length = o.Length, .width = o.Width, .height = o.Height, .declared_value = o.DeclaredValue, .imported_id = CStr(o.SaleOrderId)})
            Dim response As String
            Try
                ' Setting and the HTTP post both run on a thread-pool thread; a transport failure
                ' becomes an exception, so its message is what gets logged.
                Dim r As RestSharp.IRestResponse = Await Task.Run(Function() Post(Setting("ENDPOINT_ENVIAME_QUOTE-COLOMBIA"), body))
                If r.ResponseStatus <> RestSharp.ResponseStatus.Completed Then Throw New Exception(If(r.ErrorMessage, "Sin respuesta"))
                response = r.Content
                Dim rates As Quotes.ResponseRates = JsonConvert.DeserializeObject(Of Quotes.ResponseRates)(response)
                ' Only providers with status 1 are kept, and they are matched exactly against each
                ' quoted entry's name.
                Dim providers As List(Of String) = _GetDataTable(New MySqlCommand("SELECT provider FROM enviame_providers WHERE status = 1")).
                    Rows.Cast(Of DataRow).Select(Function(p) CStr(p("provider"))).ToList
                ' A reply with no data, or one that deserializes to nothing, yields no rows.
                For Each d As Quotes.Datum In If(rates?.data, New List(Of Quotes.Datum))
                    If Not providers.Contains(d.name) OrElse d.services Is Nothing Then Continue For
                    For Each s As Quotes.Service In d.services
                        ' "click" services are not offered; unpriced ones neither; 0 days shows as 1.
                        If s.code = "click" OrElse s.price.GetValueOrDefault = 0 Then Continue For
                        ' Prices of 0 were skipped above, so price.Value always holds a value
                        ' here; missing or 0 transit days show as "1", and the leading False is
                        ' the unchecked chk cell.
                        rows.Add({False, d.name, s.code, CStr(Math.Max(1, s.transit_days.GetValueOrDefault)), CStr(s.price.Value), d.carrier})
                    Next
                Next
            Catch ex As Exception
                ' Any failure, a parse error included, keeps the rows built so far and makes the
                ' exception message the logged response.
                response = ex.Message
            End Try
            ' Logged on success and failure alike, with the exact request body, before the rows
            ' are returned.
            _addRequestTrack(body, response, "0", CStr(o.SaleOrderId), "Merch Colombia Enviame")
            Return rows
        End Function

        ''' <summary>
        ''' Creates the delivery with the chosen carrier and service; on CREATED stores the tracking
        ''' number and the label (sale_order_tracking_number, shipping_label_info, the order header).
        ''' </summary>
        Public Overrides Async Function CreateLabelAsync() As Task(Of Boolean)
            Dim o As RequiredCarriersProps = Order
            ' n_packages is at least 1; imported_id gains "/1", e.g. order 5120 → "5120/1"; a
            ' declared value of 0 is sent as 1000; information keeps at most 100 characters of the
            ' comments; volume is the quote's figure, not compared with weight.
            Dim request As New Shipments.RequestNewShipment With {
                .shipping_order = New Shipments.ShippingOrder With {.n_packages = Math.Max(1, o.Guides), .content_description = o.ProductName,
                    .imported_id = o.SaleOrderId & "/1", .order_price = If(o.DeclaredValue = 0, 1000, o.DeclaredValue), .weight = CStr(o.Weight),
                    .volume = CStr(Math.Round(o.Length / 100 * o.Width / 100 * o.Height / 100 * 400, 0) / 100), .type = "delivery"},
                .shipping_origin = New Shipments.ShippingOrigin With {.warehouse_code = Sender.Reference},
                .shipping_destination = New Shipments.ShippingDestination With {
                    .customer = New Shipments.CustomerC With {.name = o.Recipient, .email = "", .phone = o.Phone},
                    .delivery_address = New Shipments.DeliveryAddress With {.home_address = New Shipments.HomeAddress With {
                        .level1 = o.State, .place = o.City, .full_address = (o.Address1 & " " & o.Address2).Trim, .information = Left(o.Comments, 100)}}},
                .carrier = New Shipments.Carrier With {.carrier_code = o.FinalCarrierId, .carrier_service = o.ServiceType, .tracking_number = ""}}
            Dim body As String = JsonConvert.SerializeObject(request)
            Dim response As String = ""
            Try
                ' Unlike the quote, the endpoint is read on the calling thread before the
                ' background post.
                Dim url As String = Setting("ENDPOINT_ENVIAME-SELLER-COLOMBIA")
                Dim r As RestSharp.IRestResponse = Await Task.Run(Function() Post(url, body))
                If r.ResponseStatus <> RestSharp.ResponseStatus.Completed Then Throw New Exception(If(r.ErrorMessage, "Sin respuesta"))
                response = r.Content
                ' ?.data yields Nothing when the reply deserializes to nothing.
                Dim data As Shipments.Data = JsonConvert.DeserializeObject(Of Shipments.ResponseNewShipment)(response)?.data
                ' A missing data or status compares as an empty string and fails as well; the
                ' exception carries status.info when present, else the raw reply.
                If data?.status?.code <> "CREATED" Then Throw New Exception(If(data?.status?.info, response))
                ' The PDF address is downloaded on a background thread; fewer than 10 bytes counts
                ' as an empty document.
                Dim pdf As Byte() = Await Task.Run(Function() New System.Net.WebClient().DownloadData(data.label.PDF))
                If pdf.Length < 10 Then Throw New Exception("No se pudo generar guia: Documento Vacio")
                ' One command serves all three statements: its parameters are added once and only
                ' CommandText changes, with @guides added just before the header update.
                Dim cmd As New MySqlCommand
                cmd.Parameters.AddWithValue("@saleOrderId", o.SaleOrderId)
                cmd.Parameters.AddWithValue("@trackingNumber", data.tracking_number)
                cmd.Parameters.AddWithValue("@image", Convert.ToBase64String(pdf))
                cmd.Parameters.AddWithValue("@carrierName", o.FinalCarrier)
                cmd.Parameters.AddWithValue("@serviceType", o.ServiceType)
                cmd.Parameters.AddWithValue("@amount", o.AmountQuote)
                ' Val gives 0 when the status-bar label holds no number.
                cmd.Parameters.AddWithValue("@userId", Val(MDIParent1.UserID_lbl.Text))
                cmd.CommandText = "INSERT INTO sale_order_tracking_number (sale_order_id,tracking_number,tracking_base64,date_created) VALUES(@saleOrderId, @trackingNumber, @image, NOW());"
                _InsertUpdateData(cmd)
                ' The order header is written only when UpdateHeader is 1.
                If o.UpdateHeader = 1 Then
                    cmd.CommandText = "UPDATE sale_order_header SET tracking_number = @trackingNumber, shipment_provider = @carrierName, multiguia_flag = @guides WHERE sale_order_id = @saleOrderId"
                    ' multiguia_flag is 1 for more than one guide, e.g. 3 guides → 1, one guide →
                    ' 0.
                    cmd.Parameters.AddWithValue("@guides", If(o.Guides > 1, 1, 0))
                    _InsertUpdateData(cmd)
                End If
                cmd.CommandText = "INSERT INTO shipping_label_info (sale_order_id, tracking_number, carrier_name, service_type, shipment_cost, shipment_type, user_id, date_created) VALUES(@saleOrderId,@trackingNumber,@carrierName,@serviceType,@amount,1,@userId, NOW());"
                _InsertUpdateData(cmd)
                ' Writes the number into the SaleOrderDetailForm default instance.
                SaleOrderDetailForm.TrackingNumberTxt.Text = data.tracking_number
                _addRequestTrack(body, response, "0", CStr(o.SaleOrderId), "Merch Colombia Enviame")
                Return True
            Catch ex As Exception
                ' The reply is logged when one arrived, otherwise the exception message, so a
                ' rejected creation logs Envíame's full answer.
                _addRequestTrack(body, If(response = "", ex.Message, response), "0", CStr(o.SaleOrderId), "Merch Colombia Enviame")
                Telerik.WinControls.RadMessageBox.Show("Ocurrio un error al crear guia: " & Environment.NewLine & ex.Message, "Error", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)
                ' False tells the caller the label was not created, after the error has been
                ' shown.
                Return False
            End Try
        End Function

    End Class

End Namespace
