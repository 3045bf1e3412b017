' Reads invoice rows from the MySQL stored procedure ObtenerDatosFactura_fechas and turns each row
' into a clsFact_SIIGO.Root_request, wrapped with the sale order id and the reference order number
' it came from. The caller can filter by one sale order id, by a date range, or by neither; any
' filter left empty reaches the procedure as a database null. Each row yields exactly one invoice
' with one item line and one payment, built from the row's customer, address, product and price
' columns. Errors are shown in a message box and then rethrown, so the caller receives either the
' full list or an exception.
Imports Telerik.WinControls.UI
Imports MerchantBLLWPF.Modelos
Imports MerchantBLLWPF.Modelos.clsConexion
Imports MySqlConnector

Partial Public Class BitacoraFacturacionListo
    Inherits RadForm

    ''' <summary>
    ''' Filters are all optional and are passed on as nulls when absent, so calling with no
    ''' arguments leaves the row selection entirely to the stored procedure; the returned list keeps
    ''' the reader's row order.
    ''' </summary>
    Public Async Function ObtenerFacturas_MERCADOLIBRE(Optional saleOrderId As String = Nothing, Optional in_fechaInicio As Date? = Nothing, Optional in_fechaFin As Date? = Nothing) As Task(Of List(Of clsFact_SIIGO.FacturaConDatosInternos))
        ' Filled row by row inside the reader loop and returned only after the connection is
        ' closed; stays empty when the procedure returns no rows.
        Dim listadoFacturas As New List(Of clsFact_SIIGO.FacturaConDatosInternos)

        Try
            ' The connection comes from DataAccessLayer and is opened here, and the Using block
            ' closes and disposes it even when a read fails.
            Dim dataAccess = New DataAccessLayer()
            Using connection As MySqlConnection = dataAccess.ObtenerConexion()
                Await connection.OpenAsync()

                ' The procedure name is a fixed string and CommandType must be StoredProcedure,
                ' otherwise the name would be run as plain SQL text.
                Using command As New MySqlCommand("ObtenerDatosFactura_fechas", connection)
                    command.CommandType = CommandType.StoredProcedure

                    ' Parámetro para traer una sola factura si se pasa el ID
                    command.Parameters.Add("in_sale_order_id", MySqlDbType.VarString, 100).Value =
                If(String.IsNullOrWhiteSpace(saleOrderId), DBNull.Value, saleOrderId)

                    ' Nullable dates are unwrapped only when they hold a value; a missing start or
                    ' end date is sent as DBNull, so a range may be open on either side.
                    command.Parameters.AddWithValue("in_fechaInicio", If(in_fechaInicio.HasValue, in_fechaInicio.Value, DBNull.Value))
                    command.Parameters.AddWithValue("in_fechaFin", If(in_fechaFin.HasValue, in_fechaFin.Value, DBNull.Value))

                    Using reader As MySqlDataReader = Await command.ExecuteReaderAsync()
                        ' 🔥 Validamos si el SP devolvió filas
                        If Not reader.HasRows Then
                            ' Only a console note; the loop below then runs zero times and the
                            ' method returns an empty list instead of failing.
                            Console.WriteLine("No se encontraron facturas con los criterios indicados.")
                        End If

                        While Await reader.ReadAsync()
                            ' The id column is read as a 32-bit integer and turned into text,
                            ' giving an empty string for a null id, so later concatenations never
                            ' see Nothing.
                            Dim saleOrderIdValue = If(reader.IsDBNull(reader.GetOrdinal("sale_order_id")), String.Empty, reader.GetInt32("sale_order_id").ToString())
                            Dim meliOrderOidValue = SafeGetString(reader, "reference_order_number")
                            Dim companyType = SafeGetString(reader, "PersonCompany")
                            Dim idType = SafeGetInt(reader, "TIPO_DOCUMENT")
                            Dim doc = SafeGetString(reader, "doc_number")
                            Dim firstName = SafeGetString(reader, "first_name")
                            Dim lastName = SafeGetString(reader, "last_name")
                            Dim business_name = SafeGetString(reader, "business_name")

                            ' 🔥 Armar nombres segun tipo
                            Dim nombresCliente As New List(Of String)

                            ' Type 31 takes the business name as the single uppercased name entry;
                            ' every other document type builds the name from first_name and
                            ' last_name.
                            If idType = 31 Then
                                ' NIT → Business name
                                Dim nombreCompania As String = business_name
                                nombresCliente.Add(nombreCompania.ToUpper())
                            Else
                                ' C.C → nombres y apellidos
                                If String.IsNullOrWhiteSpace(lastName) Then
                                    ' Splitting on spaces with RemoveEmptyEntries ignores doubled
                                    ' spaces, so "ANA  MARIA LOPEZ GOMEZ" gives four parts:
                                    ' Nombres "ANA MARIA", Apellidos "LOPEZ GOMEZ".
                                    Dim partes As String() = firstName.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                                    Dim Nombres = ""
                                    Dim Apellidos = ""

                                    Select Case partes.Length
                                        Case 1
                                            Nombres = partes(0).ToUpper() ' 1 palabra → Nombre
                                        Case 2
                                            Nombres = partes(0).ToUpper() ' 2 palabras → y la otra palabra Apellido
                                            Apellidos = partes(1).ToUpper()
                                        Case 3
                                            Nombres = partes(0).ToUpper() ' 3 palabras → y las otras 2 a Apellidos
                                            Apellidos = (partes(1) & " " & partes(2)).ToUpper()
                                        Case 4
                                            Nombres = (partes(0) & " " & partes(1)).ToUpper() '4 palabras → y las otras 2 a Apellidos
                                            Apellidos = (partes(2) & " " & partes(3)).ToUpper()
                                        ' Besides more than four words, this branch also catches
                                        ' an empty first name; with zero parts neither name is set
                                        ' and nothing is added. Five words "a b c d e" give
                                        ' Nombres "A B" and Apellidos "C D E".
                                        Case Else
                                            ' Mas de 4 palabras → primeras 2 van a Nombre, el resto a Apellidos
                                            If partes.Length > 0 Then Nombres = partes(0).ToUpper()
                                            If partes.Length > 1 Then Nombres &= " " & partes(1).ToUpper()
                                            If partes.Length > 2 Then Apellidos = String.Join(" ", partes.Skip(2)).ToUpper()
                                    End Select

                                    ' Blank pieces are skipped, so the customer name list can hold
                                    ' zero, one or two entries.
                                    If Not String.IsNullOrWhiteSpace(Nombres) Then nombresCliente.Add(Nombres)
                                    If Not String.IsNullOrWhiteSpace(Apellidos) Then nombresCliente.Add(Apellidos)
                                Else
                                    ' ⚡ Si tienes apellidos separados
                                    If Not String.IsNullOrWhiteSpace(firstName) Then nombresCliente.Add(firstName.ToUpper())
                                    If Not String.IsNullOrWhiteSpace(lastName) Then nombresCliente.Add(lastName.ToUpper())
                                End If
                            End If

                            Dim addressLine = SafeGetString(reader, "address_line")
                            Dim countryName = SafeGetString(reader, "country")
                            Dim stateCode = SafeGetString(reader, "codigo_estado")
                            Dim cityCode = SafeGetString(reader, "city_code")
                            Dim cityName = SafeGetString(reader, "city")

                            ' The contact gets the raw first_name and last_name columns again,
                            ' neither uppercased nor split, unlike the customer name list above.
                            Dim firstNameContact = SafeGetString(reader, "first_name")
                            Dim lastNameContact = SafeGetString(reader, "last_name")

                            ' The product id is read as an integer and sent as text in the item
                            ' code.
                            Dim ProductCode = SafeGetInt(reader, "product_id").ToString()
                            ' The description chains sale order id, reference order number and
                            ' product name with underscores, e.g. 123, 2000 and "Lamp" give
                            ' "123_2000_Lamp"; a null sale order id leaves a leading underscore.
                            Dim NameProductCode = saleOrderIdValue & "_" & meliOrderOidValue & "_" & SafeGetString(reader, "product_name")
                            Dim AmountProduct = SafeGetInt(reader, "quantity")
                            ' The item price comes from precio_sin_iva while the payment value
                            ' uses precio_total, so the two amounts differ whenever the row's two
                            ' price columns differ.
                            Dim PriceTotalProduct = SafeGetDouble(reader, "precio_sin_iva")
                            Dim ValorPago = SafeGetDouble(reader, "precio_total")

                            Dim contactEmail = SafeGetString(reader, "email")
                            ' A blank email is replaced by a fixed fallback address, so the
                            ' contact never carries an empty email.
                            If String.IsNullOrWhiteSpace(contactEmail) Then
                                contactEmail = "facturacion@tienda.example"
                            End If

                            ' The document, tax, payment method and seller ids are constants
                            ' shared by every invoice; only customer, item and amounts vary per
                            ' row. Both the invoice date and the payment due date are taken from
                            ' the local clock when the row is read, formatted yyyy-MM-dd, so they
                            ' match for a given invoice.
                            Dim factura As New clsFact_SIIGO.Root_request With {
                                .document = New clsFact_SIIGO.Document With {
                                    .id = 26781
                                },
                                .date = DateTime.Now.ToString("yyyy-MM-dd"),
                                .customer = New clsFact_SIIGO.Customer_request With {
                                    .person_type = companyType,
                                    .id_type = idType.ToString(),
                                    .identification = doc,
                                    .branch_office = 0,
                                    .name = nombresCliente,
                                    .address = New clsFact_SIIGO.Address_request With {
                                        .address = addressLine,
                                        .city = New clsFact_SIIGO.City_Request With {
                                            .country_code = "CO",
                                            .country_name = countryName,
                                            .state_code = stateCode,
                                            .city_code = cityCode,
                                            .city_name = cityName
                                        }
                                    },
                                    .contacts = New List(Of clsFact_SIIGO.Contact_request) From {
                                        New clsFact_SIIGO.Contact_request With {
                                            .first_name = firstNameContact,
                                            .last_name = lastNameContact,
                                            .email = contactEmail
                                        }
                                    }
                                },
                                .items = New List(Of clsFact_SIIGO.Item_request) From {
                                    New clsFact_SIIGO.Item_request With {
                                        .code = ProductCode,
                                        .description = NameProductCode,
                                        .quantity = AmountProduct,
                                        .price = PriceTotalProduct,
                                        .discount = 0,
                                        .taxes = New List(Of clsFact_SIIGO.Taxis_request) From {
                                            New clsFact_SIIGO.Taxis_request With {
                                                .id = 9292
                                            }
                                        }
                                    }
                                },
                                .payments = New List(Of clsFact_SIIGO.Payment_request) From {
                                    New clsFact_SIIGO.Payment_request With {
                                        .id = 8018,
                                        .value = ValorPago,
                                        .due_date = DateTime.Now.ToString("yyyy-MM-dd")
                                    }
                                },
                                .seller = 696,
                                .stamp = New clsFact_SIIGO.Stamp_request With {
                                    .send = True
                                },
                                .mail = New clsFact_SIIGO.Mail_request With {
                                    .send = True
                                },
                                .additional_fields = New clsFact_SIIGO.AdditionalFields_res()
                            }

                            ' ✅ Modelo con envoltorio de datos internos
                            listadoFacturas.Add(New clsFact_SIIGO.FacturaConDatosInternos With {
                                .Factura = factura,
                                .SaleOrderId = saleOrderIdValue,
                                .MeliOrderOid = meliOrderOidValue
                            })
                        End While
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' Any failure lands here. The error is shown and then passed on to the caller, so a
            ' failed read is never returned as an empty result or as a list cut short.
            MessageBox.Show($"Error: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' A bare Throw rethrows the same exception with its original stack trace after the
            ' message box has been closed.
            Throw
        End Try

        ' Reached only when no exception occurred, so the list holds one entry per row read.
        Return listadoFacturas
    End Function

End Class
