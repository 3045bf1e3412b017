' Builds a credit-note payload for a sale order and serializes it to JSON, leaving out null
' properties. It sends the payload as a bearer-authenticated POST to an endpoint whose URL and
' token come from cls_Api. A successful response is accepted only when its stamp status is
' "Sending". In that case the body is deserialized a second time into the shape that GuardarNC
' stores under the same sale order id. Errors are shown in message boxes and are not passed back
' to the caller.
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Newtonsoft.Json
Imports System.Text

Imports MerchantBLLWPF.Modelos
Imports Telerik.WinControls
Imports Telerik.WinControls.UI

Partial Public Class BitacoraFacturacionListo
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' The url, token and additionalParam arguments are replaced with the stored API configuration
    ''' before use, so any values the caller passes are not used for the request.
    ''' </summary>
    Public Async Function ConvertirFacturaAJson_Fac_CF(url As String, token As String, additionalParam As String, sale_order_id As String) As Task
        Using client As New HttpClient()
            ' The payload is built from the sale order id, and the same id is passed to GuardarNC
            ' later so the saved note is tied to that order.
            Dim factura As Cls_NotaCredito.Root_Nota = ObtenerNotasDeCredito_Fac_cf(sale_order_id)

            Dim jsonSerializerSettings As New JsonSerializerSettings With {
                .NullValueHandling = NullValueHandling.Ignore
            }
            ' Properties that are Nothing are left out of the JSON, so the endpoint receives only
            ' the fields that were set.
            Dim parametros As String = JsonConvert.SerializeObject(factura, Formatting.Indented, jsonSerializerSettings)

            Try
                Dim conn As New clsConexion.DataAccessLayer()
                Dim apiService As New cls_Api(conn)

                ' The tuple holds the endpoint URL in Item1, the bearer token in Item2 and an
                ' extra parameter in Item3.
                Dim tupla = apiService.ObtenerApiNotaCredito()

                url = tupla.Item1
                token = tupla.Item2
                additionalParam = tupla.Item3

                Try
                    Dim content = New StringContent(parametros, Encoding.UTF8, "application/json")

                    ' Añadir los headers requeridos
                    client.DefaultRequestHeaders.Authorization = New AuthenticationHeaderValue("Bearer", token)
                    ' Adding this header directly is fine because the HttpClient is created new on
                    ' each call, so headers never pile up across calls.
                    client.DefaultRequestHeaders.Add("Partner-Id", "YOUR_PARTNER_ID")

                    ' Enviar la solicitud POST y obtener la respuesta
                    Using response As HttpResponseMessage = Await client.PostAsync(url, content)
                        Dim responseData As String = Await response.Content.ReadAsStringAsync()
                        ' The status code and raw body are written to the console on every
                        ' response, whether it succeeded or not.
                        Console.WriteLine($"HTTP {(CInt(response.StatusCode))} {response.ReasonPhrase}")
                        Console.WriteLine(responseData)

                        If response.IsSuccessStatusCode Then
                            ' Leer el contenido de la respuesta como un string
                            Dim responseBody As String = Await response.Content.ReadAsStringAsync()

                            ' Deserializar la respuesta JSON en un objeto Root
                            Dim responseObject As clsRes_Nota_Credito.Root_res_nota = JsonConvert.DeserializeObject(Of clsRes_Nota_Credito.Root_res_nota)(responseBody)

                            ' Verificar el estado de la respuesta
                            If responseObject.stamp.status = "Sending" Then
                                MessageBox.Show("Nota de crédito enviada con éxito.")
                                ' The same response text is parsed again into the type GuardarNC
                                ' expects, and nothing is saved unless the status is "Sending".
                                Dim responseObject_Response As CLS_RESPONS_NC.NotaCredito = JsonConvert.DeserializeObject(Of CLS_RESPONS_NC.NotaCredito)(responseBody)
                                GuardarNC(responseObject_Response, sale_order_id)

                            Else
                                MessageBox.Show("Error al enviar la nota: " & responseObject.stamp.status)
                            End If
                        Else
                            MessageBox.Show("Error en la respuesta HTTP: " & response.StatusCode.ToString())
                        End If
                    End Using

                Catch ex As Exception
                    ' Any exception raised while sending the note or reading the response is shown
                    ' here and does not propagate to the caller.
                    RadMessageBox.Show("Ocurrió un error al enviar la nota: " & ex.Message,
                                   "Error",
                                   MessageBoxButtons.OK,
                                   RadMessageIcon.Error)
                End Try


            Catch ex As JsonException

                RadMessageBox.Show("Error al procesar el JSON: " & ex.Message,
                                   "Error",
                                   MessageBoxButtons.OK,
                                   RadMessageIcon.Error)

            End Try

        End Using

    End Function


End Class
