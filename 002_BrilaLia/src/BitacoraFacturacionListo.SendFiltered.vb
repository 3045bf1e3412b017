' Sends filtered invoices to the invoicing API one at a time. ProcesarFacturasFiltradas gathers
' invoices from three retrieval methods into one list and awaits EnviarFacturaApi for each, then
' reports the outcome in a message box. EnviarFacturaApi reads the URL, token and partner id from
' cls_Api and posts the serialized invoice as JSON. On a 401 it refreshes the token and posts once
' more. A failure whose errors mention a missing or unknown city is resent once with fixed city
' values. Other failures and caught exceptions go to MostrarError and yield Nothing, so callers
' test for Nothing instead of catching.
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text
Imports MerchantBLLWPF.Modelos
Imports MerchantBLLWPF.Modelos.clsConexion
Imports Newtonsoft.Json

Partial Public Class BitacoraFacturacionListo
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' SOID may hold several comma-separated order ids, and only the first one builds the
    ''' idempotency key.
    ''' </summary>
    Private Async Function EnviarFacturaApi(facturaConDatos As clsFact_SIIGO.FacturaConDatosInternos, SOID As String) As Task(Of clsRes_Siigo_Fact.Root_Resp)
        Try
            Dim dal As New DataAccessLayer
            Dim api As New cls_Api(dal)
            Dim credenciales As (String, String, String) = api.ObtenerApiCredenciales()
            Dim apiUrl As String = credenciales.Item1
            Dim apiToken As String = credenciales.Item2
            Dim partnerId As String = credenciales.Item3

            ' Partner id is not checked here, so an empty value is still sent as a header.
            If String.IsNullOrEmpty(apiUrl) OrElse String.IsNullOrEmpty(apiToken) Then
                MostrarError(facturaConDatos, "API URL o Token vacío.")
                Return Nothing
            End If

            ' ✅ Separar múltiples números de SOs (si tienes varios)
            Dim soList = SOID.Split(","c)

            ' ✅ Agregar el "2" al final
            Dim IdempotencyKey As String = soList(0).Trim() & "2"

            Using client As New HttpClient()
                client.DefaultRequestHeaders.Accept.Clear()
                client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
                client.DefaultRequestHeaders.Add("Authorization", "Bearer " & apiToken)
                client.DefaultRequestHeaders.Add("Partner-Id", partnerId)
                client.DefaultRequestHeaders.Remove("Idempotency-Key")
                ' For SOID "A1, B2" the key is "A12". A null SOID throws in Split and ends in the
                ' outer Catch.
                client.DefaultRequestHeaders.Add("Idempotency-Key", IdempotencyKey)

                Dim jsonSalida As String = JsonConvert.SerializeObject(facturaConDatos.Factura)
                Dim content = New StringContent(jsonSalida, Encoding.UTF8, "application/json")

                ' One HttpClient serves every later post, so the partner and idempotency headers
                ' stay the same across retries.
                Dim response = Await client.PostAsync(apiUrl, content)

                ' Si el token expira (401), refrescarlo y reintentar
                If response.StatusCode = HttpStatusCode.Unauthorized Then
                    Console.WriteLine("401 detectado. Refrescando token...")
                    ' Only one refresh and one repost happen. If the repost is still unsuccessful,
                    ' it falls into the ordinary error handling below.
                    Dim nuevoToken = Await RefrescarTokenAsync()

                    If Not String.IsNullOrEmpty(nuevoToken) Then
                        client.DefaultRequestHeaders.Authorization = New AuthenticationHeaderValue("Bearer", nuevoToken)

                        ' Each post builds its own StringContent from a fresh serialization of the
                        ' same invoice.
                        Dim jsonReintento As String = JsonConvert.SerializeObject(facturaConDatos.Factura)
                        Dim contentReintento = New StringContent(jsonReintento, Encoding.UTF8, "application/json")
                        response = Await client.PostAsync(apiUrl, contentReintento)
                    Else
                        MostrarError(facturaConDatos, "No se pudo refrescar el token.")
                        Return Nothing
                    End If
                End If

                ' The body is read before the status check so that both the success branch and the
                ' error branch can parse it.
                Dim responseContent = Await response.Content.ReadAsStringAsync()

                If response.IsSuccessStatusCode Then
                    ' Operación exitosa
                    Dim responseObject = JsonConvert.DeserializeObject(Of clsRes_Siigo_Fact.Root_Resp)(responseContent)
                    Return responseObject
                Else
                    ' Intentar deserializar como error estándar
                    Dim errorObj As clsRes_Siigo_Fact.ErrorResponse = Nothing
                    Try
                        ' If this parse throws, errorObj stays Nothing, so the user sees this
                        ' message and then the general error as well.
                        errorObj = JsonConvert.DeserializeObject(Of clsRes_Siigo_Fact.ErrorResponse)(responseContent)
                    Catch ex As Exception
                        MostrarError(facturaConDatos, $"Error al deserializar respuesta de error: {ex.Message}")
                    End Try

                    If errorObj IsNot Nothing AndAlso errorObj.Errors IsNot Nothing Then
                        For Each errorDetail In errorObj.Errors
                            ' The first error whose message matches either city text triggers the
                            ' correction. The method returns from inside the loop, so at most one
                            ' corrected post is made.
                            If Not String.IsNullOrEmpty(errorDetail.Message) AndAlso
                               (errorDetail.Message.Contains("The city doesn't exist") OrElse
                                errorDetail.Message.Contains("city_code is required")) Then

                                Console.WriteLine("Ciudad inválida detectada. Corrigiendo JSON y reenviando...")

                                ' 🔹 Asignar los valores correctos al JSON
                                facturaConDatos.Factura.customer.address.city.state_code = "11"
                                ' These values overwrite the address on the caller's invoice
                                ' object, so the change remains after this call returns.
                                facturaConDatos.Factura.customer.address.city.city_code = "11001"
                                facturaConDatos.Factura.customer.address.city.city_name = "Bogota"

                                ' 🔹 Reserializar y reenviar la solicitud
                                Dim jsonCorregido As String = JsonConvert.SerializeObject(facturaConDatos.Factura)
                                Dim contentCorregido = New StringContent(jsonCorregido, Encoding.UTF8, "application/json")
                                ' The corrected post gets no 401 check and no further city
                                ' correction.
                                Dim responseCorregido = Await client.PostAsync(apiUrl, contentCorregido)

                                ' Leer nuevamente la respuesta
                                Dim responseContentCorregido = Await responseCorregido.Content.ReadAsStringAsync()

                                If responseCorregido.IsSuccessStatusCode Then
                                    ' ✅ Si se envió correctamente, deserializar y devolver la respuesta
                                    Dim responseObject2 = JsonConvert.DeserializeObject(Of clsRes_Siigo_Fact.Root_Resp)(responseContentCorregido)
                                    Return responseObject2
                                Else
                                    MostrarError(facturaConDatos, $"Error en retry: {responseCorregido.StatusCode}. Detalles: {responseContentCorregido}")
                                    Return Nothing
                                End If

                            End If
                        Next
                    End If

                    ' Si no es error de ciudad, mostrar error normal
                    MostrarError(facturaConDatos, $"Error general: {response.StatusCode}. Detalles: {responseContent}")
                    Return Nothing
                End If
            End Using

        Catch ex As Exception
            ' Any exception lands here and yields Nothing, including network failures and JSON
            ' errors on the success path.
            MostrarError(facturaConDatos, $"Excepción: {ex.Message}")
            Return Nothing
        End Try
    End Function

    Private Async Function ProcesarFacturasFiltradas(
        sale_order_id As String,
        fechaInicio As Date,
        fechaFin As Date
    ) As Task

        ' 1️⃣ Traer facturas desde base de datos
        Dim facturas = New List(Of clsFact_SIIGO.FacturaConDatosInternos)()

        facturas.AddRange(ObtenerFacturas_falabella(sale_order_id, fechaInicio, fechaFin))
        facturas.AddRange(ObtenerFacturas_Exito(sale_order_id, fechaInicio, fechaFin))
        ' Invoices are sent in the order gathered: all from the first source, then the second,
        ' then the third.
        facturas.AddRange(ObtenerFacturas_MERCADOLIBRE(sale_order_id, fechaInicio, fechaFin))

        ' Enviar todas las facturas filtradas
        For Each facturaConDatos In facturas

            ' Enviar la factura
            Dim saleOrderId As String = facturaConDatos.SaleOrderId
            ' Each send is awaited before the next one starts. Each invoice's own SaleOrderId is
            ' passed, not the sale_order_id filter argument.
            Dim responseObject = Await EnviarFacturaApi(facturaConDatos, saleOrderId)

            ' Verificar la respuesta
            If responseObject IsNot Nothing Then
                MessageBox.Show($"Factura {saleOrderId} procesada correctamente. Número: {responseObject.number}")
            Else
                ' For a failed invoice, EnviarFacturaApi has already shown a MostrarError message
                ' before this box appears.
                MessageBox.Show($"Factura {saleOrderId} tuvo errores al procesar.")
            End If
        Next
    End Function

End Class
