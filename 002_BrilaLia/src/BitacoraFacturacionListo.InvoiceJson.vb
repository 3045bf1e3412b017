' Sends credit notes to a remote API one note at a time, in two variants: one for complete notes
' and one for partial notes. Both read the endpoint URL and bearer token from cls_Api and fix the
' Partner-Id header on one HttpClient. They then loop, pulling notes until the source returns
' Nothing, posting each as JSON and retrying once with a refreshed token after a 401. When the
' response stamp status is Sending, Sent or Accepted, they store the response with GuardarNC_ and
' unmark the group with DesmarcarGrupoPorSaleOrderId. The first variant throws on any failure and
' stops the run; the partial variant shows a message for a failed note and goes on to the next
' loop pass.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Net
Imports System.Net.Http
Imports System.Text
Imports ClosedXML.Excel
Imports PdfPrintingNet
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports MerchantBLLWPF.Modelos
Imports System.Data.Common
Imports System.Security
Imports MerchantBLLWPF.Modelos.Cls_NotaCredito
Imports MerchantBLLWPF.Modelos.CLS_RESPONS_NC
Imports MerchantBLLWPF.Modelos.clsRes_Nota_Credito

Partial Public Class BitacoraFacturacionListo
    Inherits RadForm

    ''' <summary>
    ''' The url, token and additionalParam arguments are overwritten below with values from cls_Api
    ''' and the fixed partner code "MERCH", so the values a caller passes do not reach the request.
    ''' </summary>
    Public Async Function ConvertirFacturaAJson(url As String, token As String, additionalParam As String) As Task
        ' A single HttpClient serves the whole run, so the authorization and Partner-Id headers
        ' set once apply to every POST, and a refreshed token stays in effect for the following
        ' notes.
        Using _client As New HttpClient()

            ' ⭐⭐⭐ Acumulador de Notas Procesadas ⭐⭐⭐
            Dim contadorNotasProcesadas As Integer = 0

            ' ---- ⭐ ANTI-DUPLICADOS ⭐ ----
            ' Usamos saleOrderId solo como control para NO repetir el mismo pedido.
            Dim saleOrdersProcesados As New HashSet(Of String)

            ' Every failure inside, including the validation exceptions thrown on purpose, ends
            ' the whole loop. Notes already saved and unmarked stay that way, and the final count
            ' message is not shown.
            Try

                Dim da As New clsConexion.DataAccessLayer()
                Dim objApi As New cls_Api(da)
                ' Item1 of the returned tuple is used as the endpoint URL and Item2 as the bearer
                ' token.
                Dim datosApi = objApi.ObtenerApiNotaCredito()


                url = datosApi.Item1
                token = datosApi.Item2
                additionalParam = "MERCH"
                _client.DefaultRequestHeaders.Authorization = New Headers.AuthenticationHeaderValue("Bearer", token)

                ' Removing first keeps a single Partner-Id value; calling Add on a header that
                ' already exists would append a second value instead of replacing it.
                _client.DefaultRequestHeaders.Remove("Partner-Id")
                _client.DefaultRequestHeaders.Add("Partner-Id", additionalParam)



                ' Procesar cada conjunto de notas
                Do
                    ' The loop ends only when ObtenerNotasDeCredito_ returns Nothing, so it relies
                    ' on each call yielding a different sale order; a repeat is caught by the
                    ' duplicate check below.
                    Dim itemNC = ObtenerNotasDeCredito_()
                    If itemNC Is Nothing Then Exit Do

                    Dim saleOrderId As String = itemNC.SaleOrderId
                    Dim json As Root_Nota = itemNC.Nota

                    ' The id is later converted with CInt for the reference lookup and the save,
                    ' so a blank id is rejected here before anything is posted.
                    If String.IsNullOrWhiteSpace(saleOrderId) Then
                        Throw New Exception("El saleOrderId viene vacío.")
                    End If

                    ' ---- ⭐ BLOQUEO: MISMO PEDIDO NO SE PROCESA DOS VECES ⭐ ----
                    If saleOrdersProcesados.Contains(saleOrderId) Then
                        Throw New Exception("Se detectó un saleOrderId duplicado: " & saleOrderId)
                    End If
                    saleOrdersProcesados.Add(saleOrderId)

                    ' Serializa el modelo a JSON
                    Dim jsonSerializerSettings = New JsonSerializerSettings With {
            .NullValueHandling = NullValueHandling.Ignore
        }
                    ' NullValueHandling.Ignore leaves null properties out of the payload entirely
                    ' instead of sending them as JSON null.
                    Dim jsonCompleto As String = JsonConvert.SerializeObject(
            json, Formatting.None, jsonSerializerSettings)

                    ' StringContent is not reliably reusable once sent, which is why the 401 retry
                    ' builds a fresh content object from a new serialization.
                    Using Content As New StringContent(jsonCompleto, Encoding.UTF8, "application/json")

                        ' Primer intento de envío
                        Dim request = Await _client.PostAsync(url, Content)

                        ' Si 401, refrescamos token y reintentamos
                        If request.StatusCode = HttpStatusCode.Unauthorized Then
                            ' Only one retry is made; if the second POST also fails, the
                            ' IsSuccessStatusCode check below throws with that response.
                            Dim nuevoToken As String = Await RefrescarTokenAsync()

                            If String.IsNullOrEmpty(nuevoToken) Then
                                Throw New Exception("No se pudo refrescar el token (401).")
                            Else
                                ' 🔄 Actualizamos header del HttpClient
                                _client.DefaultRequestHeaders.Authorization =
                        New Headers.AuthenticationHeaderValue("Bearer", nuevoToken)

                                ' 🔄 RE-CREAMOS EL CONTENIDO PARA EL REINTENTO
                                Dim contenidoReintento As New StringContent(
                                    JsonConvert.SerializeObject(json, Formatting.None, jsonSerializerSettings),
                                    Encoding.UTF8, "application/json")

                                ' La respuesta del segundo intento es la definitiva
                                ' para continuar con la validación.
                                request = Await _client.PostAsync(url, contenidoReintento)
                            End If
                        End If

                        ' The body is read before the status check so the HTTP error message can
                        ' include what the server returned.
                        Dim result = Await request.Content.ReadAsStringAsync()

                        If Not request.IsSuccessStatusCode Then
                            Throw New Exception(
    $"Error HTTP {CInt(request.StatusCode)} - {request.ReasonPhrase}" & Environment.NewLine & result)
                        Else
                            ' 🔹 Ahora validamos el contenido del JSON de la nota
                            Dim resp As Root_res_nota = JsonConvert.DeserializeObject(Of Root_res_nota)(result)

                            ' Si no es aceptada la nota de credito, entra en el msg de error
                            If resp Is Nothing OrElse resp.stamp Is Nothing OrElse
                    (resp.stamp.status <> "Sending" AndAlso
                     resp.stamp.status <> "Sent" AndAlso
                     resp.stamp.status <> "Accepted") Then

                                Throw New Exception("La API rechazó la nota. Respuesta: " & result)
                            End If

                            ' 🔹Si la nota es aceptada, entonces si lo deserializa en la clase de ClsResponseNC 
                            Dim cls As CLS_RESPONS_NC.NotaCredito =
                                JsonConvert.DeserializeObject(Of CLS_RESPONS_NC.NotaCredito)(result)


                            ' 🔹 Usamos ese SaleOrderId para obtener la referencia
                            Dim references As String = ObtenerReferencePorSaleOrderId(CInt(saleOrderId))

                            ' 🔹 Guardamos la nota en la tabla de respuesta de la API
                            Dim facturas As New List(Of Integer) From {CInt(saleOrderId)}
                            ' The save happens before counting and unmarking; if it throws, the
                            ' group stays marked and the run stops.
                            GuardarNC_(cls, facturas, references)
                            contadorNotasProcesadas += 1  'Notas procesadas

                            ' The group is unmarked only after its response is stored, so an order
                            ' whose save failed is still marked afterwards.
                            DesmarcarGrupoPorSaleOrderId(saleOrderId)
                        End If

                    End Using

                Loop

                ' Reached only when the source runs out of notes without any exception.
                MessageBox.Show("Proceso finalizado correctamente. Notas procesadas: " & contadorNotasProcesadas)

            Catch jsonEx As Newtonsoft.Json.JsonException
                ' JSON serialization or deserialization errors are reported separately from all
                ' other failures, which fall to the general handler below.
                RadMessageBox.Show("Error en el JSON: " & jsonEx.Message, "Error",
                       MessageBoxButtons.OK, RadMessageIcon.Error)
            Catch ex As Exception
                RadMessageBox.Show("Proceso detenido: " & ex.Message, "Error",
                       MessageBoxButtons.OK, RadMessageIcon.Error)
            End Try
        End Using

    End Function


    ''' <summary>
    ''' Unlike the complete-note variant, this one serializes the whole item and has no duplicate
    ''' check. It reports per-note failures in message boxes and continues instead of throwing.
    ''' </summary>
    Public Async Function ConvertirFacturaAJson_NOTAPASCIAL(url As String, token As String, additionalParam As String) As Task
        Using _client As New HttpClient()

            Try
                Dim da As New clsConexion.DataAccessLayer()
                Dim objApi As New cls_Api(da)
                Dim datosApi = objApi.ObtenerApiNotaCredito()


                url = datosApi.Item1
                token = datosApi.Item2
                additionalParam = "MERCH"
                _client.DefaultRequestHeaders.Authorization = New Headers.AuthenticationHeaderValue("Bearer", token)

                _client.DefaultRequestHeaders.Remove("Partner-Id")
                _client.DefaultRequestHeaders.Add("Partner-Id", additionalParam)

                ' Counts only notes whose response was accepted and stored.
                Dim contadorNotasProcesadas As Integer = 0   ' Contador para llevar el control

                ' Procesar cada conjunto de notas
                Do
                    ' Reset on each pass so a key from the previous note is never reused; after
                    ' the call it serves as the sale order id for the lookup, the save and the
                    ' unmarking.
                    Dim grupoKey As String = Nothing
                    Dim itemNC = ObtenerNotasDeCredito_PARCIALES(grupoKey)

                    If itemNC Is Nothing Then Exit Do

                    ' Serializa el modelo a JSON
                    Dim jsonSerializerSettings = New JsonSerializerSettings With {
                .NullValueHandling = NullValueHandling.Ignore
            }
                    ' The item returned by ObtenerNotasDeCredito_PARCIALES is serialized directly,
                    ' not a nested Nota property.
                    Dim jsonCompleto As String = JsonConvert.SerializeObject(
                itemNC, Formatting.None, jsonSerializerSettings)

                    Using Content As New StringContent(jsonCompleto, Encoding.UTF8, "application/json")

                        Dim request = Await _client.PostAsync(url, Content)

                        ' Si la API responde 401, refrescamos token y reintentamos
                        If request.StatusCode = HttpStatusCode.Unauthorized Then
                            Console.WriteLine("401 detectado en Nota Crédito. Refrescando token...")
                            ' If the refresh returns an empty token, only a message is shown; the
                            ' original 401 response remains and is reported by the HTTP error
                            ' branch below.
                            Dim nuevoToken As String = Await RefrescarTokenAsync()

                            If Not String.IsNullOrEmpty(nuevoToken) Then
                                _client.DefaultRequestHeaders.Authorization =
        New Headers.AuthenticationHeaderValue("Bearer", nuevoToken)

                                ' ⬇⬇ AQUI aseguramos volver a usar las mismas opciones ⬇⬇
                                Dim jsonCompletoRetry As String = JsonConvert.SerializeObject(
            itemNC, Formatting.None, jsonSerializerSettings)

                                Dim contenidoRetry As New StringContent(jsonCompletoRetry, Encoding.UTF8, "application/json")

                                request = Await _client.PostAsync(url, contenidoRetry)
                            Else
                                MessageBox.Show("No se pudo refrescar el token.")
                            End If
                        End If

                        Dim result = Await request.Content.ReadAsStringAsync()

                        ' The status and body of every response are written to the console,
                        ' whether the call succeeded or not.
                        Console.WriteLine($"HTTP {CInt(request.StatusCode)} {request.ReasonPhrase}")
                        Console.WriteLine(result)

                        If request.IsSuccessStatusCode Then
                            ' Deserializa la respuesta
                            Dim resp As Root_res_nota = JsonConvert.DeserializeObject(Of Root_res_nota)(result)

                            ' Verifica si la nota es aceptada por la API
                            Dim notaAceptada As Boolean = (resp IsNot Nothing AndAlso
                                                     resp.stamp IsNot Nothing AndAlso
                                                     (resp.stamp.status = "Sending" OrElse
                                                      resp.stamp.status = "Sent" OrElse
                                                      resp.stamp.status = "Accepted"))

                            If notaAceptada Then
                                ' Deserializa la respuesta
                                Dim cls As CLS_RESPONS_NC.NotaCredito =
                            JsonConvert.DeserializeObject(Of CLS_RESPONS_NC.NotaCredito)(result)

                                ' Obtener referencia
                                Dim references As String = ObtenerReferencePorSaleOrderId(CInt(grupoKey))

                                Dim facturas As New List(Of Integer) From {CInt(grupoKey)}

                                ' Guarda la respuesta completa
                                GuardarNC_(cls, facturas, references)
                                ' ⬆️ Aquí sumamos 1 por cada nota procesada
                                contadorNotasProcesadas += 1  'Notas procesadas

                                ' Desmarcamos sólo los pedidos de ese grupo
                                If Not String.IsNullOrWhiteSpace(grupoKey) Then
                                    DesmarcarGrupoPorSaleOrderId(grupoKey)
                                End If

                            Else
                                ' La API no aceptó la nota
                                MessageBox.Show("Error al enviar la nota (estado no exitoso).")
                            End If
                        Else
                            ' Error HTTP
                            MessageBox.Show(
    $"Error HTTP {CInt(request.StatusCode)} - {request.ReasonPhrase}{Environment.NewLine}{result}")
                        End If

                    End Using

                Loop

                ' The count excludes notes that got an HTTP error or an unaccepted status.
                MessageBox.Show("Proceso finalizado. Notas procesadas: " & contadorNotasProcesadas)


            Catch jsonEx As Newtonsoft.Json.JsonException
                ' Any exception here stops the remaining notes, and the count of notes already
                ' processed is not shown.
                RadMessageBox.Show("Ocurrió un error el json: " & jsonEx.Message, "Error",
                    MessageBoxButtons.OK, RadMessageIcon.Error)
            Catch ex As Exception
                RadMessageBox.Show("Ocurrió un error " & ex.Message, "Error",
                    MessageBoxButtons.OK, RadMessageIcon.Error)
            End Try
        End Using

    End Function

End Class
