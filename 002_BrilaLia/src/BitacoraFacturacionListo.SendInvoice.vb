' Turns the checked rows of DataGridView1 into an invoice request, combines them with the customer
' data held by the AltaClienteListo form passed in, and posts the result as JSON to the given URL.
' The checked rows are read first. If no row yields a valid item, the method stops before any
' network call. A 401 response triggers one token refresh through RefrescarTokenAsync and a single
' retry. Only a successful response whose stamp status is "Sending" is passed to GuardaFact_SIIGO
' to be recorded; every other outcome only shows a message box.
Imports System.ComponentModel
Imports System.Text
Imports MerchantBLLWPF
Imports Telerik.WinControls
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Net.Mail
Imports MySqlConnector
Imports MerchantBLLWinForm

Partial Public Class BitacoraFacturacionListo
    Inherits Telerik.WinControls.UI.RadForm

    ''siigo
    Public Async Function EnviarFacturaAsync(url As String, token As String, additionalParam As String, sale_order_id As String, frm As AltaClienteListo) As Task 'modificado 10/03/2025
        ' The outer handler catches anything the inner JSON-only handler does not, such as
        ' conversion errors while reading grid cells, network failures or a missing stamp in the
        ' response.
        Try
            ' A new client is created on every call, so the default headers set below start empty
            ' each time and the Partner-Id header is added only once per request sequence.
            Using client As New HttpClient()
                ' The payment method is converted with CInt before anything else, so a non-numeric
                ' value throws here and ends in the outer error message without sending anything.
                Dim paymentM As Integer = CInt(MetodoPago())


                '' Crear el objeto de solicitud
                Dim items As New List(Of MerchantBLLWPF.Modelos.clsFact_SIIGO.Item_request)
                Dim reference_order_number As String

                ' Only rows that are not the grid's new-row placeholder and whose "chk" cell
                ' converts to True contribute items; a null checkbox value converts to False and
                ' is skipped.
                For Each row As DataGridViewRow In DataGridView1.Rows
                    If Not row.IsNewRow AndAlso Convert.ToBoolean(row.Cells("chk").Value) Then

                        ' The item description joins the order id, reference number and product
                        ' name with underscores, so each of those cells must be non-null or
                        ' ToString throws.
                        Dim description As String = row.Cells("sale_order_id").Value.ToString() & "_" & row.Cells("reference_order_number").Value.ToString() & "_" & row.Cells("product_name").Value.ToString()
                        Dim price_iva As Double = Convert.ToDouble(row.Cells("unit_price_tax_inc").Value)
                        Dim quantity As Integer = Convert.ToInt32(row.Cells("quantity").Value)
                        Dim codigo As String = row.Cells("product_id").Value.ToString()
                        Dim Fecha As Date = row.Cells("date_add").Value
                        ' The grid price includes 19% tax, so dividing by 1.19 recovers the net
                        ' price. For example, 119 becomes 100.
                        Dim price As Double = Math.Round(price_iva / 1.19, 6)
                        ' The tax amount is recomputed from the net price, so 100 gives 19. Both
                        ' values are rounded to six decimals so that net plus tax stays close to
                        ' the original gross price.
                        Dim iva As Double = Math.Round(price * 0.19, 6)
                        ' Each checked row overwrites this variable, so after the loop it holds
                        ' the value from the last checked row, and that is the value the
                        ' purchase-order block uses.
                        reference_order_number = row.Cells("reference_order_number").Value.ToString()
                        Dim fechaOrganizada As DateTime = Convert.ToDateTime(Fecha)
                        Dim fe As String = fechaOrganizada.ToString("yyyy-MM-dd")
                        ' Rows whose net price is zero or negative are left out silently and do
                        ' not count toward the empty-selection check.
                        If price > 0 And iva >= 0 Then
                            items.Add(New MerchantBLLWPF.Modelos.clsFact_SIIGO.Item_request With {
                                                                                        .code = codigo,
                                                                                     .description = description,
                                                                                     .quantity = quantity,
                                                                                     .price = price,
                                                                                     .taxes = New List(Of MerchantBLLWPF.Modelos.clsFact_SIIGO.Taxis_request) From {
                                                                                         New MerchantBLLWPF.Modelos.clsFact_SIIGO.Taxis_request With {
                                                                                             .id = 9292,
                                                                                             .amount = iva
                                                                                         }
                                                                                     }
                                                                                 })
                        End If
                    End If
                Next

                ' Verificar si hay elementos seleccionados
                If items.Count = 0 Then
                    ' No request is built or sent when every checked row was filtered out or
                    ' nothing was checked.
                    MessageBox.Show("No hay productos seleccionados para el sale_order_id: " & sale_order_id)
                    Exit Function
                End If

                'Calculos Totales y validaciones
                Dim NumTotalDebug As Double = items.Sum(Function(i) (i.price + i.taxes.Sum(Function(t) t.amount)) * i.quantity)

                ' The payment value is the sum of (net + tax) × quantity over all items, rounded
                ' to two decimals. For example, one item at 100 net and 19 tax with quantity 2
                ' gives 238.00.
                NumTotalDebug = Math.Round(NumTotalDebug, 2)

                'Variables para crear el cliente
                Dim RadTiposDocIR As Integer = frm.ClienteTipoId
                Dim RadClientName As String = frm.ClienteNombre
                Dim RadClientLastName As String = frm.ClienteApellidos
                Dim RadClientAddress As String = frm.ClienteDireccion
                Dim RadClientCiudad As String = frm.ClienteCiudadCodigo
                Dim RadClientPhone As String = frm.ClienteTelefono
                Dim RadClientEmail As String = frm.ClienteEmail
                Dim RadRegimen As String = frm.ClienteRegimen
                Dim RadTipoPersona As String = frm.ClienteEnPersona


                Dim VarCity = ""
                Dim VarState = ""
                Dim VarStateCode = ""

                'Dividir la cadena en partes
                If Not String.IsNullOrEmpty(RadClientCiudad) Then
                    ' The city field is expected as two hyphen-separated parts. With no hyphen, or
                    ' with more than one, all three location variables stay empty strings.
                    Dim partes = RadClientCiudad.Split("-"c)

                    ' For "Alpha - 05001" the city name becomes "Alpha", the city code "05001" and
                    ' the state code "05".
                    If partes.Length = 2 Then
                        VarCity = partes(0).Trim()
                        VarState = partes(1).Trim()
                        ' The state code is the first two characters of the second part, so a
                        ' second part shorter than two characters throws and is reported by the
                        ' outer handler.
                        VarStateCode = VarState.Substring(0, 2)
                    End If

                End If


                ' The name list defaults to the single first-name value. This default is used for
                ' any id type other than the two handled below, even when that value is blank.
                Dim Ngroupname As List(Of String)
                Ngroupname = New List(Of String)
                Ngroupname.Add(RadClientName)


                ''fix para el nombre 8/07/2025
                If RadTiposDocIR = 31 Then
                    ' For id type 31 the first name and last name are joined into one trimmed
                    ' entry, and the last name is added only when it is not blank.
                    Dim NgroupnameFull As String = RadClientName
                    If Not String.IsNullOrWhiteSpace(RadClientLastName) Then
                        NgroupnameFull &= " " & RadClientLastName
                    End If

                    Ngroupname = New List(Of String)
                    Ngroupname.Add(NgroupnameFull.Trim())


                ElseIf RadTiposDocIR = 13 Then
                    ' For id type 13 the first name and last name become separate list entries,
                    ' and blank parts are omitted, so the list can end up empty.
                    Ngroupname = New List(Of String)

                    If Not String.IsNullOrWhiteSpace(RadClientName) Then
                        Ngroupname.Add(RadClientName.Trim())
                    End If

                    If Not String.IsNullOrWhiteSpace(RadClientLastName) Then
                        Ngroupname.Add(RadClientLastName.Trim())
                    End If
                End If


                ''Siigo v.1 
                Dim customer As New MerchantBLLWPF.Modelos.clsFact_SIIGO.Customer_request With {
                        .person_type = RadTipoPersona,
                        .id_type = RadTiposDocIR,
                        .identification = frm.txtIdentificacion.Text,
                        .branch_office = 0,
                        .name = Ngroupname,
                        .address = New MerchantBLLWPF.Modelos.clsFact_SIIGO.Address_request With {
                            .address = RadClientAddress,
                            .city = New MerchantBLLWPF.Modelos.clsFact_SIIGO.City_Request With {
                                .country_code = "CO",
                                .country_name = "Colombia",
                                .state_code = VarStateCode,
                                .city_code = VarState,
                                .city_name = VarCity
                            }
                        },
                        .phones = New List(Of MerchantBLLWPF.Modelos.clsFact_SIIGO.Phone_request) From {
                            New MerchantBLLWPF.Modelos.clsFact_SIIGO.Phone_request With {
                                .number = RadClientPhone
                            }
                        },
                        .contacts = New List(Of MerchantBLLWPF.Modelos.clsFact_SIIGO.Contact_request) From {
                            New MerchantBLLWPF.Modelos.clsFact_SIIGO.Contact_request With {
                                .first_name = RadClientName,
                                .last_name = RadClientLastName,
                                .email = RadClientEmail,
                                .phone = New MerchantBLLWPF.Modelos.clsFact_SIIGO.Phone_request With {
                                    .number = RadClientPhone
                                }
                            }
                        }
                    }

                ' Fecha actual
                Dim currentDate As DateTime = DateTime.Now
                ' The same date string is used both as the invoice date and as the payment due
                ' date.
                Dim formattedDate As String = currentDate.ToString("yyyy-MM-dd")

                ' The single payment carries the rounded item total. Both the stamp and mail send
                ' flags are set, and one global discount with zero percentage and value is always
                ' included.
                Dim order As New MerchantBLLWPF.Modelos.clsFact_SIIGO.Root_request With {
                            .document = New MerchantBLLWPF.Modelos.clsFact_SIIGO.Document With {.id = 26781},
                            .date = formattedDate,
                            .customer = customer,
                            .seller = 696,
                            .stamp = New MerchantBLLWPF.Modelos.clsFact_SIIGO.Stamp_request With {.send = True},
                            .mail = New MerchantBLLWPF.Modelos.clsFact_SIIGO.Mail_request With {.send = True},
                            .items = items,
                            .payments = New List(Of MerchantBLLWPF.Modelos.clsFact_SIIGO.Payment_request) From {
                    New MerchantBLLWPF.Modelos.clsFact_SIIGO.Payment_request With {.id = paymentM, .value = NumTotalDebug, .due_date = formattedDate}
                },
                            .globaldiscounts = New List(Of MerchantBLLWPF.Modelos.clsFact_SIIGO.Globaldiscount) From {
                    New MerchantBLLWPF.Modelos.clsFact_SIIGO.Globaldiscount With {.id = 1, .percentage = 0, .value = 0}
                }
                        }

                ''editado 09/08/2025
                'Validación y asignación de additional_fields solo para Homecenter
                Dim customerName As String = Convert.ToString(DataGridView1.CurrentRow.Cells("customer_name").Value).Trim()
                ' The customer name is read from the grid's current row rather than from the
                ' checked rows, with surrounding spaces trimmed and case ignored in the
                ' comparison.
                If customerName.Equals("Homecenter", StringComparison.OrdinalIgnoreCase) Then
                    ' The purchase-order block is attached only for the matching customer, so for
                    ' every other customer additional_fields stays unset in the serialized order.
                    order.additional_fields = New MerchantBLLWPF.Modelos.clsFact_SIIGO.AdditionalFields_res With {
                                                                                    .purchase_order = New MerchantBLLWPF.Modelos.clsFact_SIIGO.PurchaseOrder With {
                                                                                        .prefix = " ",
                                                                                                                                   .number = reference_order_number
                                                                                                                               }
                                                                                }
                End If

                ' This inner handler catches only JsonException, from serializing the order or
                ' from deserializing the response; everything else goes to the outer handler.
                Try
                    '' Serializar el objeto a JSON
                    Dim jsonContent = JsonConvert.SerializeObject(order)

                    ' Configurar el contenido y los headers
                    Dim content = New StringContent(jsonContent, System.Text.Encoding.UTF8, "application/json")
                    client.DefaultRequestHeaders.Authorization = New Headers.AuthenticationHeaderValue(token)
                    client.DefaultRequestHeaders.Add("Partner-Id", "PARTNER_ID_PLACEHOLDER")

                    '' Realizar la solicitud POST
                    Dim response = Await client.PostAsync(url, content)

                    '' ==================================================================== Manejo 401 - Unauthorized =======================================================================================
                    '' Validar si el token expiró (401 Unauthorized)
                    If response.StatusCode = Net.HttpStatusCode.Unauthorized Then
                        ' Only one refresh-and-retry happens. If the retried request fails again,
                        ' including with another 401, it falls through to the non-success branch
                        ' and its body is shown.
                        Console.WriteLine("401 detectado. Refrescando token...")

                        '' Refrescar el token
                        Dim newToken = Await RefrescarTokenAsync()

                        ' The retry header uses the Bearer scheme with the refreshed token. The
                        ' order is serialized again so that the second request gets its own
                        ' content object.
                        If Not String.IsNullOrEmpty(newToken) Then

                            '' Nuevo token generado, actualizar el header
                            client.DefaultRequestHeaders.Authorization = New Headers.AuthenticationHeaderValue("Bearer", newToken)

                            '' Serializar el objeto a JSON nuevamente
                            Dim jsonContentRetry = JsonConvert.SerializeObject(order)
                            Dim contentRetry = New StringContent(jsonContentRetry, System.Text.Encoding.UTF8, "application/json")

                            '' Reintentar la solicitud con el nuevo token
                            response = Await client.PostAsync(url, contentRetry)
                        Else

                            ' When the refresh returns null or empty, the method ends here without
                            ' showing the original response body.
                            MessageBox.Show("No se pudo refrescar el token.")
                            Exit Function
                        End If
                    End If

                    '' Verificar la respuesta
                    If response.IsSuccessStatusCode Then

                        Dim responseData = Await response.Content.ReadAsStringAsync()
                        ' The response body is deserialized into the response model before the
                        ' stamp status is read; a response without a stamp object throws when the
                        ' status is accessed.
                        Dim resp_interpretada As MerchantBLLWPF.Modelos.clsRes_Siigo_Fact.Root_Resp = JsonConvert.DeserializeObject(Of MerchantBLLWPF.Modelos.clsRes_Siigo_Fact.Root_Resp)(responseData)
                        Dim msj_valida = resp_interpretada.stamp.status

                        ' Verificar el estado de la factura
                        If msj_valida = "Sending" Then

                            ' The email shown is the one taken from the customer form, not any
                            ' address returned in the response.
                            MessageBox.Show("Factura generada y enviada con éxito al correo: " & RadClientEmail)
                            GuardaFact_SIIGO(resp_interpretada, 1) ''Se cambia estado 1 enviado)

                        Else
                            ' Any other stamp status counts as a failure; the status is shown and
                            ' nothing is recorded.
                            MessageBox.Show("Error al enviar la factura: " & resp_interpretada.stamp.status)
                        End If
                    Else

                        Dim errorData = Await response.Content.ReadAsStringAsync()
                        ' For a non-success status code, the raw response body is shown to the
                        ' user unchanged.
                        MessageBox.Show("Error al enviar la factura: " & errorData)

                    End If
                Catch ex As JsonException
                    ' JSON errors are shown in a Telerik message box with an error icon,
                    ' separately from the general failure message below.
                    RadMessageBox.Show("Error en el JSON: " & ex.Message, "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                End Try
            End Using
        Catch ex As Exception
            RadMessageBox.Show("Error al enviar factura: " & ex.Message, "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
        End Try

    End Function

End Class
