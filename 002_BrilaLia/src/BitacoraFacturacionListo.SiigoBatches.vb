Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text
Imports MerchantBLLWPF.Modelos
Imports MySqlConnector
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

' Members of BitacoraFacturacionListo that its other parts call and no part holds: Siigo token refresh,
' the automatic (mass) invoicing, the mass credit note and the invoice sources per sales channel.
Partial Public Class BitacoraFacturacionListo
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Asks Siigo's auth endpoint (ENDPOINT_SIIGO_AUTH, with SIIGO_USERNAME / SIIGO_ACCESS_KEY / SIIGO_PARTNER_ID)
    ''' for a new token and keeps it with ActualizarToken. Nothing when Siigo refuses or cannot be reached.
    ''' </summary>
    Public Async Function RefrescarTokenAsync() As Task(Of String)
        ' Any failure here, including a configuration name missing from m_configuration (the
        ' dictionary lookup throws) or a reply that is not JSON, lands in the Catch below and
        ' returns Nothing, so callers only need to check for an empty result.
        Try
            Dim cfg = _GetDataTable(New MySqlCommand("SELECT name, value FROM m_configuration WHERE name IN ('ENDPOINT_SIIGO_AUTH','SIIGO_USERNAME','SIIGO_ACCESS_KEY','SIIGO_PARTNER_ID')")) _
                .AsEnumerable().ToDictionary(Function(r) r("name").ToString(), Function(r) r("value").ToString())
            Using client As New HttpClient()
                ' Only Partner-Id is sent here and no Bearer header, because this call is what
                ' obtains the token.
                client.DefaultRequestHeaders.Add("Partner-Id", cfg("SIIGO_PARTNER_ID"))
                Dim body = JsonConvert.SerializeObject(New With {.username = cfg("SIIGO_USERNAME"), .access_key = cfg("SIIGO_ACCESS_KEY")})
                Dim response = Await client.PostAsync(cfg("ENDPOINT_SIIGO_AUTH"), New StringContent(body, Encoding.UTF8, "application/json"))
                ' The body is read before the status check so Siigo's refusal text can be written
                ' to the console.
                Dim text = Await response.Content.ReadAsStringAsync()
                If Not response.IsSuccessStatusCode Then
                    Console.WriteLine("Siigo no entregó un token nuevo: " & text)
                    Return Nothing
                End If
                ' A reply without access_token yields Nothing. ActualizarToken runs only for a
                ' non-empty token, and callers treat an empty result as a failed refresh.
                Dim token = JObject.Parse(text)("access_token")?.ToString()
                If Not String.IsNullOrEmpty(token) Then ActualizarToken(token)
                Return token
            End Using
        Catch ex As Exception
            Console.WriteLine("Error refrescando token: " & ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' "Fac.Cliente Final/Automatica": one Siigo invoice per ticked order, built from the database by the
    ''' order's sales channel, sent with EnviarFacturaApi and saved with GuardaFact_SIIGO_masiva.
    ''' </summary>
    Private Async Function ProcesarFacturasSeleccionadas(grid As DataGridView) As Task
        Dim pedidos As New List(Of (SaleOrderId As String, Canal As String, Fecha As Date))
        For Each fila As DataGridViewRow In grid.Rows
            ' A null chk cell counts as unticked.
            If fila.IsNewRow OrElse Not Convert.ToBoolean(If(fila.Cells("chk").Value, False)) Then Continue For
            Dim soid = Convert.ToString(fila.Cells("sale_order_id").Value).Trim()
            ' A sale order that appears on several ticked rows is invoiced once, from its first
            ' row. Rows with a blank id are skipped.
            If soid = "" OrElse pedidos.Any(Function(p) p.SaleOrderId = soid) Then Continue For
            Dim fecha As Date
            ' The row date is read in the current culture. A date that does not parse becomes
            ' today, so the Falabella and Exito range then covers today only.
            If Not Date.TryParse(Convert.ToString(fila.Cells("date_add").Value), fecha) Then fecha = Date.Today
            ' The upper-cased, trimmed customer name is the sales channel matched below.
            pedidos.Add((soid, Convert.ToString(fila.Cells("customer_name").Value).Trim().ToUpper(), fecha))
        Next

        If pedidos.Count = 0 Then
            MessageBox.Show("No hay pedidos seleccionados.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        Dim enviadas = 0
        For Each p In pedidos
            Dim facturas As List(Of clsFact_SIIGO.FacturaConDatosInternos)
            ' Falabella and Exito search from the row date to today. MOSTRADOR passes no dates.
            ' Any other customer name, not only MercadoLibre, goes to ObtenerFacturas_MERCADOLIBRE
            ' with the id alone.
            Select Case p.Canal
                Case "FALABELLA" : facturas = ObtenerFacturas_falabella(p.SaleOrderId, p.Fecha, Date.Today)
                Case "EXITO" : facturas = ObtenerFacturas_Exito(p.SaleOrderId, p.Fecha, Date.Today)
                Case "MOSTRADOR" : facturas = Await ObtenerFacturas_VENTA_MOSTRADOR(p.SaleOrderId, Nothing, Nothing)
                Case Else : facturas = Await ObtenerFacturas_MERCADOLIBRE(p.SaleOrderId)
            End Select

            If facturas.Count = 0 Then
                MessageBox.Show($"No se encontraron datos de factura para el pedido {p.SaleOrderId}.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Continue For
            End If

            For Each factura In facturas
                ' EnviarFacturaApi reports its own errors and returns Nothing for them.
                Dim respuesta = Await EnviarFacturaApi(factura, factura.SaleOrderId)
                ' AndAlso skips the save when sending failed. GuardaFact_SIIGO_masiva returns
                ' False on its own errors, so enviadas counts only invoices both sent and stored.
                If respuesta IsNot Nothing AndAlso GuardaFact_SIIGO_masiva(respuesta, 1, factura.SaleOrderId, ObtenerReferenceDesdeDGV(factura.SaleOrderId)) Then enviadas += 1
            Next
        Next
        MessageBox.Show($"Facturas enviadas a Siigo: {enviadas}", "Facturación", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Function

    ''' <summary>
    ''' "NC MASIVA": one Siigo credit note per ticked line (ObtenerNotasDeCredito_MasivasConFila), each saved with
    ''' GuardarNC_ and unticked once Siigo takes it. A refused note is shown and the run goes on.
    ''' </summary>
    Public Async Function MainNota_masiva() As Task
        ' Each entry carries the note body (Item1), its grid row (Item2) and the sale order id
        ' (Item3).
        Dim notas = ObtenerNotasDeCredito_MasivasConFila()
        If notas.Count = 0 Then
            MessageBox.Show("No hay pedidos seleccionados.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' The tuple gives the credit-note URL (Item1), the bearer token (Item2) and the Partner-Id
        ' (Item3).
        Dim api = New cls_Api(New clsConexion.DataAccessLayer()).ObtenerApiNotaCredito()
        ' Null properties are left out of the JSON sent to Siigo.
        Dim settings As New JsonSerializerSettings With {.NullValueHandling = NullValueHandling.Ignore}
        Dim procesadas = 0
        ' One client serves every note, so a token refreshed after a 401 stays in the headers for
        ' the notes that follow.
        Using client As New HttpClient()
            client.DefaultRequestHeaders.Authorization = New AuthenticationHeaderValue("Bearer", api.Item2)
            client.DefaultRequestHeaders.Add("Partner-Id", api.Item3)

            For Each nota In notas
                Dim json = JsonConvert.SerializeObject(nota.Item1, Formatting.None, settings)
                Dim response = Await client.PostAsync(api.Item1, New StringContent(json, Encoding.UTF8, "application/json"))
                ' A 401 is retried once with a fresh token and a new StringContent built from the
                ' same JSON. If the refresh fails, the exception ends the whole run, and notes
                ' already sent stay saved and unticked.
                If response.StatusCode = HttpStatusCode.Unauthorized Then
                    Dim nuevoToken = Await RefrescarTokenAsync()
                    If String.IsNullOrEmpty(nuevoToken) Then Throw New Exception("No se pudo refrescar el token (401).")
                    client.DefaultRequestHeaders.Authorization = New AuthenticationHeaderValue("Bearer", nuevoToken)
                    response = Await client.PostAsync(api.Item1, New StringContent(json, Encoding.UTF8, "application/json"))
                End If

                Dim result = Await response.Content.ReadAsStringAsync()
                ' The body is deserialized only on a success status. Otherwise resp stays Nothing
                ' and the else branch shows the raw reply.
                Dim resp = If(response.IsSuccessStatusCode, JsonConvert.DeserializeObject(Of clsRes_Nota_Credito.Root_res_nota)(result), Nothing)
                ' A note counts as done only when the stamp status is Sending, Sent or Accepted. A
                ' 2xx reply with any other status, or with no stamp, is shown as an error.
                If resp?.stamp IsNot Nothing AndAlso {"Sending", "Sent", "Accepted"}.Contains(resp.stamp.status) Then
                    ' Item3 must be numeric text here, or CInt throws.
                    Dim saleOrderId = CInt(nota.Item3)
                    ' The same reply text is parsed a second time into the model that GuardarNC_
                    ' stores.
                    GuardarNC_(JsonConvert.DeserializeObject(Of CLS_RESPONS_NC.NotaCredito)(result), New List(Of Integer) From {saleOrderId}, ObtenerReferencePorSaleOrderId(saleOrderId))
                    ' Unticking the row keeps a later run from sending the same note again.
                    DesmarcarFila(nota.Item2)
                    procesadas += 1
                Else
                    MessageBox.Show($"Pedido {nota.Item3}: Error HTTP {CInt(response.StatusCode)}{Environment.NewLine}{result}", "Nota de crédito", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Next
        End Using
        ' For example, 3 accepted out of 5 ticked lines reads "3 de 5".
        MessageBox.Show($"Proceso finalizado. Notas procesadas: {procesadas} de {notas.Count}")
    End Function

    ''' <summary>Falabella orders: the order's invoice from ObtenerDatosFactura_fechas, paid with Siigo payment 8060.</summary>
    Private Function ObtenerFacturas_falabella(sale_order_id As String, fechaInicio As Date, fechaFin As Date) As List(Of clsFact_SIIGO.FacturaConDatosInternos)
        ' Falabella reuses the MercadoLibre source with the date range, waits on it synchronously
        ' through Task.Run(...).Result, and then stamps the payment id.
        Return ConPago(Task.Run(Function() ObtenerFacturas_MERCADOLIBRE(sale_order_id, fechaInicio, fechaFin)).Result, 8060)
    End Function

    ''' <summary>Exito orders: as Falabella's, paid with Siigo payment 7220.</summary>
    Private Function ObtenerFacturas_Exito(sale_order_id As String, fechaInicio As Date, fechaFin As Date) As List(Of clsFact_SIIGO.FacturaConDatosInternos)
        Return ConPago(Task.Run(Function() ObtenerFacturas_MERCADOLIBRE(sale_order_id, fechaInicio, fechaFin)).Result, 7220)
    End Function

    ''' <summary>Counter sales: the order's invoice, paid with Siigo payment 8127.</summary>
    Private Async Function ObtenerFacturas_VENTA_MOSTRADOR(Referencia As String, FechaInicio As Date?, FechaFin As Date?) As Task(Of List(Of clsFact_SIIGO.FacturaConDatosInternos))
        ' Same source as the other channels, awaited rather than blocked on. Nothing dates are
        ' passed straight through.
        Return ConPago(Await ObtenerFacturas_MERCADOLIBRE(Referencia, FechaInicio, FechaFin), 8127)
    End Function

    ''' <summary>
    ''' Every payment of every invoice gets the given id, changing the invoice objects in place.
    ''' Payment values are untouched, and the same list is returned for chaining.
    ''' </summary>
    Private Shared Function ConPago(facturas As List(Of clsFact_SIIGO.FacturaConDatosInternos), pagoId As Integer) As List(Of clsFact_SIIGO.FacturaConDatosInternos)
        For Each f In facturas
            For Each pago In f.Factura.payments
                pago.id = pagoId
            Next
        Next
        Return facturas
    End Function

End Class
