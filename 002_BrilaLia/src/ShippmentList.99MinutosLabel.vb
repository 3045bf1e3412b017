' Creates a shipping label with the 99Minutos courier API for one sale order and records the
' result in the database. The main function reads the selected warehouse, the product shown on the
' form and the sale order from MySQL, and checks that the needed fields are present. It sizes the
' package from its dimensions and weight and sends a hand-built JSON order whose string values all
' go through JsonText. On a "Creado" reply it fetches the label, stores the tracking data, asks
' for the carta porte, and logs the masked request and the reply through _addRequestTrack. Every
' failure shows a message box and returns False instead of raising to the caller.
Imports System.Net
Imports MySqlConnector
Imports MerchantBLLWPF.Modelos
Imports Newtonsoft.Json

Imports BrilaLia.MerchantServices
Imports System.IO
Imports System.Text
Imports Telerik.WinControls.UI
Imports Telerik.WinControls

Imports MerchantBLLWinForm.Models.MapColonia
Imports MerchantBLLWinForm
Imports Newtonsoft.Json.Linq
Partial Public Class ShippmentList
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Returns True only after the courier accepted the order, a label of at least 100 characters
    ''' came back, and the three database writes ran. The parameters are untyped: id_rate is sent as
    ''' deliveryType, and carrier_name, service_type and amount are only stored in
    ''' shipping_label_info.
    ''' </summary>
    Private Function _99Minutos_CreateLabel(sale_order_id, id_rate, carrier_name, service_type, amount) As Boolean
        Dim payloadString As String
        Dim payloadLog As String
        Dim bResult As Boolean = False
        Dim cmd1 As New MySqlCommand
        Dim cmd2 As New MySqlCommand
        Dim cmd3 As New MySqlCommand
        ' The warehouse combo box needs a selected value here, and the product id is read from the
        ' form label. Both reads are outside the Try, so an exception here reaches the caller
        ' rather than the error handler below.
        Dim warehouse_sel = ShipmentFormCB.SelectedValue.ToString
        Dim prd_id = ProductIdLbl.Text

        ' Three separate commands load origin, product and destination data. Each result is later
        ' read only through Tables(0).Rows(0).
        cmd1.CommandText = "select * from warehouse where warehouse_id = @warehouse_id;"
        cmd1.Parameters.AddWithValue("@warehouse_id", warehouse_sel)
        cmd2.CommandText = "select product_id, product_name, weight, height, width, length, seller_sku,category_id, product_real_cost from product where product_id = @product_id;"
        cmd2.Parameters.AddWithValue("@product_id", prd_id)
        ' The left join to sale_order_detail returns one row per detail line. Only the first row
        ' is ever read, so for a multi-line order the quantity used belongs to whichever detail
        ' row comes first.
        cmd3.CommandText = "SELECT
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
        cmd3.Parameters.AddWithValue("@sale_order_id", sale_order_id)

        ' These loads run before the Try block. An empty result is not detected here; it surfaces
        ' later as an indexing exception inside the Try, where it is reported as a label creation
        ' error.
        Dim command_from_dt = _GetDataSet(cmd1, "info_from")
        Dim command_product_dt = _GetDataSet(cmd2, "info_product")
        Dim command_to_dt = _GetDataSet(cmd3, "info_to")

        ' The endpoint base URL and the API key come from m_configuration. The same command object
        ' is reused for both lookups and later for the inserts, which is why its parameters are
        ' cleared before each reuse.
        Dim api, api_key As String
        Dim command As New MySqlConnector.MySqlCommand
        command.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_99MINUTOS';"
        api = _execScalar(command)

        command.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_99MINUTOS_APIKEY';"
        api_key = _execScalar(command)

        ' packageSize is the size class sent to the courier and comes from volumetric weight.
        ' psgSize is the class from physical weight and only decides whether the package is
        ' rejected as too heavy.
        Dim psgSize As String = ""
        Dim packageSize As String = ""


        Try
            ' Order comments become the courier "notes". They are cut to 2000 characters before CR
            ' and LF are stripped, so the final text can be slightly shorter than 2000.
            Dim commentsPkg = command_to_dt.Tables(0).Rows(0)("comments")
            If Len(commentsPkg) > 2000 Then
                commentsPkg = commentsPkg.ToString.Substring(0, 2000)
            End If

            commentsPkg = commentsPkg.ToString.Replace(Chr(13), String.Empty)
            commentsPkg = commentsPkg.ToString.Replace(Chr(10), String.Empty)
            Dim pesoEnK As Double
            Dim largoEnK As Double
            Dim altoEnK As Double
            Dim anchoEnK As Double
            Dim totalKVolumen As Double
            Dim totalK As Double


            ' Weight, height, width and length must each be non-null and greater than zero. A
            ' missing or non-positive value stops the process with a message naming the field.
            ' Weight is scaled by 1000, so a stored 2.5 becomes 2500.
            If IsDBNull(command_product_dt.Tables(0).Rows(0)("weight")) Then
                MsgBox("Complete campo Peso para el producto")
                Return False
            ElseIf command_product_dt.Tables(0).Rows(0)("weight") <= 0 Then
                MsgBox("Complete campo Peso para el producto")
                Return False
            Else
                pesoEnK = command_product_dt.Tables(0).Rows(0)("weight") * 1000
            End If

            If IsDBNull(command_product_dt.Tables(0).Rows(0)("height")) Then
                MsgBox("Complete campo Altura para el producto")
                Return False
            ElseIf command_product_dt.Tables(0).Rows(0)("height") <= 0 Then
                MsgBox("Complete campo Altura para el producto")
                Return False
            Else
                altoEnK = command_product_dt.Tables(0).Rows(0)("height")
            End If

            If IsDBNull(command_product_dt.Tables(0).Rows(0)("width")) Then
                MsgBox("Complete campo Ancho para el producto")
                Return False
            ElseIf command_product_dt.Tables(0).Rows(0)("width") <= 0 Then
                MsgBox("Complete campo Ancho para el producto")
                Return False
            Else
                anchoEnK = command_product_dt.Tables(0).Rows(0)("width")
            End If

            If IsDBNull(command_product_dt.Tables(0).Rows(0)("length")) Then
                MsgBox("Complete campo Largo para el producto")
                Return False
            ElseIf command_product_dt.Tables(0).Rows(0)("length") <= 0 Then
                MsgBox("Complete campo Largo para el producto")
                Return False
            Else
                largoEnK = command_product_dt.Tables(0).Rows(0)("length")
            End If


            ' totalK is the physical weight times 1000. totalKVolumen is length*width*height/5000,
            ' times 1000 and rounded up. For example, 30x20x10 gives 6000/5000 = 1.2, which
            ' becomes 1200. That is 10000 or less, so it is class "xs".
            totalK = command_product_dt.Tables(0).Rows(0)("weight") * 1000
            totalKVolumen = (command_product_dt.Tables(0).Rows(0)("length") * command_product_dt.Tables(0).Rows(0)("width") * command_product_dt.Tables(0).Rows(0)("height")) / 5000
            totalKVolumen *= 1000
            totalKVolumen = Math.Ceiling(totalKVolumen)
            ' The classes are xs up to 10000, s up to 15000, m up to 20000 and l up to 25000,
            ' measured in the scaled units above. Anything larger leaves the string empty. A value
            ' of exactly 15000 falls in "s".
            If totalKVolumen <= 10000 Then
                packageSize = "xs"
            ElseIf totalKVolumen <= 15000 Then
                packageSize = "s"
            ElseIf totalKVolumen <= 20000 Then
                packageSize = "m"
            ElseIf totalKVolumen <= 25000 Then
                packageSize = "l"
            End If

            If totalK <= 10000 Then
                psgSize = "xs"
            ElseIf totalK <= 15000 Then
                psgSize = "s"
            ElseIf totalK <= 20000 Then
                psgSize = "m"
            ElseIf totalK <= 25000 Then
                psgSize = "l"
            End If

            ' If either class is empty, the physical or the volumetric weight is over the largest
            ' band. The message shows the volumetric value first and the physical value second.
            If psgSize = "" Or packageSize = "" Then
                RadMessageBox.Show("El tamaño del paquete excede los 25 Kilogramos Fisicos o Volumetricos : " & totalKVolumen.ToString & "/" & totalK.ToString, "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Return False
            End If

            ' The sender name comes from the warehouse contact_name and fills three payload
            ' fields, cut to 200, 50 and 50 characters. A null contact uses a fixed default name
            ' for all three.
            Dim senderName, senderLastName, senderNmValid As Object
            Dim senderMail As Object
            If IsDBNull(command_from_dt.Tables(0).Rows(0)("contact_name")) Then
                senderName = "Luis Ramirez"
                senderLastName = "Luis Ramirez"
                senderNmValid = "Luis Ramirez"
            Else
                senderName = command_from_dt.Tables(0).Rows(0)("contact_name")
                senderLastName = command_from_dt.Tables(0).Rows(0)("contact_name")
                senderNmValid = command_from_dt.Tables(0).Rows(0)("contact_name")
                If Len(senderName) > 200 Then
                    senderName = senderName.ToString.Substring(0, 200)
                End If
                If Len(senderLastName) > 50 Then
                    senderLastName = senderLastName.ToString.Substring(0, 50)
                End If
                If Len(senderNmValid) > 50 Then
                    senderNmValid = senderNmValid.ToString.Substring(0, 50)
                End If

            End If
            ' A null contact email or phone falls back to fixed defaults. Otherwise the value is
            ' cut to 50 characters.
            If IsDBNull(command_from_dt.Tables(0).Rows(0)("contact_email")) Then
                senderMail = "luis.ramirez@tienda.example"
            Else
                senderMail = command_from_dt.Tables(0).Rows(0)("contact_email")
                If Len(senderMail) > 50 Then
                    senderMail = senderMail.ToString.Substring(0, 50)
                End If
            End If

            Dim senderPhone As Object
            If IsDBNull(command_from_dt.Tables(0).Rows(0)("contact_phone")) Then
                senderPhone = "5555550100"
            Else
                senderPhone = command_from_dt.Tables(0).Rows(0)("contact_phone")
                If Len(senderPhone) > 50 Then
                    senderPhone = senderPhone.ToString.Substring(0, 50)
                End If
            End If

            ' The origin address must have address_1, address_2, city, state and zipcode. These
            ' are joined with ", " into one line, cut to 1000 characters, and then cleared of CR
            ' and LF. Any null part aborts with "Direccion Incompleta".
            Dim senderAddress1 As Object
            If IsDBNull(command_from_dt.Tables(0).Rows(0)("address_1")) Then
                RadMessageBox.Show("Direccion Incompleta", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Return False
            Else
                senderAddress1 = command_from_dt.Tables(0).Rows(0)("address_1")
            End If
            If IsDBNull(command_from_dt.Tables(0).Rows(0)("address_2")) Then
                RadMessageBox.Show("Direccion Incompleta", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Return False
            Else
                senderAddress1 &= ", " & command_from_dt.Tables(0).Rows(0)("address_2")
            End If
            If IsDBNull(command_from_dt.Tables(0).Rows(0)("City")) Then
                RadMessageBox.Show("Direccion Incompleta", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Return False
            Else
                senderAddress1 &= ", " & command_from_dt.Tables(0).Rows(0)("city")
            End If
            If IsDBNull(command_from_dt.Tables(0).Rows(0)("state")) Then
                RadMessageBox.Show("Direccion Incompleta", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Return False
            Else
                senderAddress1 &= ", " & command_from_dt.Tables(0).Rows(0)("state")
            End If
            If IsDBNull(command_from_dt.Tables(0).Rows(0)("zipcode")) Then
                RadMessageBox.Show("Direccion Incompleta", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Return False
            Else
                senderAddress1 &= ", " & command_from_dt.Tables(0).Rows(0)("zipcode")
            End If
            If Len(senderAddress1) > 1000 Then
                senderAddress1 = senderAddress1.ToString.Substring(0, 1000)
            End If


            senderAddress1 = senderAddress1.ToString.Replace(Chr(13), String.Empty)
            senderAddress1 = senderAddress1.ToString.Replace(Chr(10), String.Empty)


            ' numberOrigin is address_1 and address_2 joined and cut to 20 characters. For
            ' example, "Av. Reforma 123" plus "Int 4" gives 22 characters and is sent as "Av.
            ' Reforma 123, Int".
            Dim senderDir1 As Object
            If IsDBNull(command_from_dt.Tables(0).Rows(0)("address_1")) Then
                RadMessageBox.Show("Direccion Incompleta", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Return False
            Else
                senderDir1 = command_from_dt.Tables(0).Rows(0)("address_1")
            End If
            If IsDBNull(command_from_dt.Tables(0).Rows(0)("address_2")) Then
                RadMessageBox.Show("Direccion Incompleta", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Return False
            Else
                senderDir1 &= ", " & command_from_dt.Tables(0).Rows(0)("address_2")
            End If
            If Len(senderDir1) > 20 Then
                senderDir1 = senderDir1.ToString.Substring(0, 20)
            End If

            ' The warehouse zipcode is sent again on its own as the origin postal code.
            Dim sendercodpostal As Object
            If IsDBNull(command_from_dt.Tables(0).Rows(0)("zipcode")) Then
                RadMessageBox.Show("Sin Codigo Postal", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Return False
            Else
                sendercodpostal = command_from_dt.Tables(0).Rows(0)("zipcode")
            End If
            ' The recipient name fills three payload fields like the sender name, with the same
            ' 200/50/50 limits. Here a null value is an error rather than a default.
            Dim recName, recLastName, recNmValid As Object
            If IsDBNull(command_to_dt.Tables(0).Rows(0)("shipping_recipient")) Then
                RadMessageBox.Show("Sin informacion de quien recibe", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Return False
            Else
                recName = command_to_dt.Tables(0).Rows(0)("shipping_recipient")
                recLastName = command_to_dt.Tables(0).Rows(0)("shipping_recipient")
                recNmValid = command_to_dt.Tables(0).Rows(0)("shipping_recipient")
                If Len(recName) > 200 Then
                    recName = recName.ToString.Substring(0, 200)
                End If
                If Len(recLastName) > 50 Then
                    recLastName = recLastName.ToString.Substring(0, 50)
                End If
                If Len(recNmValid) > 50 Then
                    recNmValid = recNmValid.ToString.Substring(0, 50)
                End If
            End If
            ' The recipient email is always the fixed text "-". The recipient phone becomes an
            ' empty string when null. LF is always removed from the phone, but CR is removed only
            ' when the phone was longer than 50 characters and got cut.
            Dim recMail As Object
            recMail = "-"
            Dim recPhone As Object
            If IsDBNull(command_to_dt.Tables(0).Rows(0)("shipping_phone")) Then
                recPhone = ""
            Else
                recPhone = command_to_dt.Tables(0).Rows(0)("shipping_phone")
                recPhone = recPhone.ToString.Replace(Chr(10), "")
                If Len(recPhone) > 50 Then
                    recPhone = recPhone.ToString.Substring(0, 50).Replace(Chr(13), "")
                End If
            End If
            ' The destination address is built as address1, address2, city, state, neighborhood
            ' and zipcode, each separated by ", ". It is then limited to 1000 characters and
            ' stripped of CR and LF. This full text is also passed on to the carta porte call.
            Dim recAddress1 As Object
            If IsDBNull(command_to_dt.Tables(0).Rows(0)("shipping_address1")) Then
                RadMessageBox.Show("Direccion Incompleta", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Return False
            Else
                recAddress1 = command_to_dt.Tables(0).Rows(0)("shipping_address1")
            End If
            If IsDBNull(command_to_dt.Tables(0).Rows(0)("shipping_address1")) Then
                RadMessageBox.Show("Direccion Incompleta", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Return False
            Else
                recAddress1 &= ", " & command_to_dt.Tables(0).Rows(0)("shipping_address2")
            End If

            If IsDBNull(command_to_dt.Tables(0).Rows(0)("shipping_city")) Then
                RadMessageBox.Show("Direccion Incompleta", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Return False
            Else
                recAddress1 &= ", " & command_to_dt.Tables(0).Rows(0)("shipping_city")
            End If
            If IsDBNull(command_to_dt.Tables(0).Rows(0)("shipping_state")) Then
                RadMessageBox.Show("Direccion Incompleta", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Return False
            Else
                recAddress1 &= ", " & command_to_dt.Tables(0).Rows(0)("shipping_state")
            End If
            If IsDBNull(command_to_dt.Tables(0).Rows(0)("shipping_neighborhood")) Then
                RadMessageBox.Show("Direccion Incompleta", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Return False
            Else
                recAddress1 &= ", " & command_to_dt.Tables(0).Rows(0)("shipping_neighborhood")
            End If
            If IsDBNull(command_to_dt.Tables(0).Rows(0)("shipping_zipcode")) Then
                RadMessageBox.Show("Direccion Incompleta", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Return False
            Else
                recAddress1 &= ", " & command_to_dt.Tables(0).Rows(0)("shipping_zipcode")
            End If
            If Len(recAddress1) > 1000 Then
                recAddress1 = recAddress1.ToString.Substring(0, 1000)
            End If

            recAddress1 = recAddress1.ToString.Replace(Chr(13), String.Empty)
            recAddress1 = recAddress1.ToString.Replace(Chr(10), String.Empty)

            ' numberDestination follows the same rule as numberOrigin: shipping_address1 and
            ' shipping_address2 joined and cut to 20 characters.
            Dim recDir1 As Object
            If IsDBNull(command_to_dt.Tables(0).Rows(0)("shipping_address1")) Then
                RadMessageBox.Show("Direccion Incompleta", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Return False
            Else
                recDir1 = command_to_dt.Tables(0).Rows(0)("shipping_address1")
            End If
            If IsDBNull(command_to_dt.Tables(0).Rows(0)("shipping_address2")) Then
                RadMessageBox.Show("Direccion Incompleta", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Return False
            Else
                recDir1 &= ", " & command_to_dt.Tables(0).Rows(0)("shipping_address2")
            End If
            If Len(recDir1) > 20 Then
                recDir1 = recDir1.ToString.Substring(0, 20)
            End If

            Dim reccodpostal As Object
            If IsDBNull(command_to_dt.Tables(0).Rows(0)("shipping_zipcode")) Then
                RadMessageBox.Show("Sin Codigo Postal", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Return False
            Else
                reccodpostal = command_to_dt.Tables(0).Rows(0)("shipping_zipcode")
            End If
            ' The order total with tax, the quantity from the first detail row and the product
            ' category are required only for the carta porte step. Each is checked before the
            ' courier call, so a missing value stops the process before any request is sent.
            Dim precio_producto As Object
            If IsDBNull(command_to_dt.Tables(0).Rows(0)("total_cost_tax_inc")) Then
                RadMessageBox.Show("Sin precio de producto", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Return False
            Else
                precio_producto = command_to_dt.Tables(0).Rows(0)("total_cost_tax_inc")
            End If

            Dim q_prod As Object
            If IsDBNull(command_to_dt.Tables(0).Rows(0)("quantity")) Then
                RadMessageBox.Show("Sin cantidad", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Return False
            Else
                q_prod = command_to_dt.Tables(0).Rows(0)("quantity")
            End If

            Dim category_id As Object
            If IsDBNull(command_product_dt.Tables(0).Rows(0)("category_id")) Then
                RadMessageBox.Show("Sin cantidad", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Return False
            Else
                category_id = command_product_dt.Tables(0).Rows(0)("category_id")
            End If
            ' The path is appended directly to the configured base URL, so the stored
            ' ENDPOINT_99MINUTOS value has to end with a slash.
            api &= "autorization/order"
            Dim httpRequest = DirectCast(WebRequest.Create(api), HttpWebRequest)
            httpRequest.Headers("cache-control") = "no-cache"
            httpRequest.Method = "POST"
            httpRequest.ContentType = "application/json"
            ' The payload is assembled as text. Each variable value goes through JsonText, which
            ' quotes and escapes it, so quotes or backslashes in addresses or notes cannot break
            ' the JSON. The line breaks and spaces inside the literal are only whitespace between
            ' JSON tokens.
            payloadString =
                        "{""apikey"": " & JsonText(api_key) & ",
                        ""deliveryType"": " & JsonText(id_rate) & ",
                        ""packageSize"": " & JsonText(packageSize) & ",  
                        ""notes"": " & JsonText(commentsPkg) & ",
                        ""cahsOnDelivery"": ""False"",
                        ""amountCash"": ""0"",
                        ""SecurePackage"": ""false"",
                        ""amountSecure"": ""0"",
                        ""receivedId"": """",
                        ""origin"": {
                             ""sender"": " & JsonText(senderName) & ",
                             ""nameSender"": " & JsonText(senderNmValid) & ",
                             ""lastNameSender"": " & JsonText(senderLastName) & ",
                             ""emailSender"":" & JsonText(senderMail) & ",
                             ""phoneSender"": " & JsonText(senderPhone) & ",
                             ""addressOrigin"": " & JsonText(senderAddress1) & ",
                             ""numberOrigin"": " & JsonText(senderDir1) & ",
                             ""codePostalOrigin"": " & JsonText(sendercodpostal) & ",
                             ""country"": ""MEX""},
                        ""destination"": {
                             ""receiver"": " & JsonText(recName) & ",
                             ""nameReceiver"": " & JsonText(recLastName) & ",
                             ""lastNameReceiver"": " & JsonText(recNmValid) & ",
                             ""emailReceiver"": " & JsonText(recMail) & ",
                             ""phoneReceiver"": " & JsonText(recPhone) & ",
                             ""addressDestination"": " & JsonText(recAddress1) & ",
                             ""numberDestination"": " & JsonText(recDir1) & ",
                             ""codePostalDestination"": " & JsonText(reccodpostal) & ",
                             ""country"": ""MEX""}
                     }"
            ' The logged copy of the payload replaces every occurrence of the API key with "***".
            ' Only payloadString, which still holds the key, is sent.
            payloadLog = payloadString
            If Not String.IsNullOrEmpty(api_key) Then payloadLog = payloadLog.Replace(api_key, "***")

            ' The body is encoded as UTF-8 to match the application/json content type, and the
            ' request stream is closed before the response is requested.
            Dim data As Byte() = Encoding.UTF8.GetBytes(payloadString)

            Using reqStream As Stream = httpRequest.GetRequestStream()
                reqStream.Write(data, 0, data.Count)
            End Using
            Dim httpResponse As HttpWebResponse

            ' GetResponse throws a WebException for HTTP error statuses. Those go to the Catch
            ' block, and the response body is not parsed.
            httpResponse = DirectCast(httpRequest.GetResponse(), HttpWebResponse)


            Using httpResponse
                Using reader = New StreamReader(httpResponse.GetResponseStream())
                    ' The api variable is reused to hold the raw response body. That body is the
                    ' reply text passed to _addRequestTrack on success.
                    api = reader.ReadToEnd()
                End Using
            End Using
            Dim rslt As String = api

            ' The reply is deserialized into AttributesRespuestaEtiqueta99Minutos. Only the first
            ' message entry is looked at, and its text must be exactly "Creado" for the order to
            ' count as created.
            Dim MovieListResult = JsonConvert.DeserializeObject(Of AttributesRespuestaEtiqueta99Minutos)(rslt)
            Dim response = MovieListResult.Message.First.MessageMessage.ToString()

            If response = "Creado" Then
                ' Counter from the reply is used as the tracking number for fetching the label and
                ' for every database write. Trackingid, Clienid and Created are read but not
                ' stored here.
                Dim tracking_number = MovieListResult.Message.First.Reason.Counter
                Dim tracking_id = MovieListResult.Message.First.Reason.Trackingid
                Dim clienid = MovieListResult.Message.First.Reason.Clienid
                Dim created = MovieListResult.Message.First.Reason.Created

                ' The label is fetched as Base64 before anything is written. A result shorter than
                ' 100 characters counts as an empty document and ends the process with no database
                ' rows.
                Dim base64_Label = _99Minutos_getLabel_Base64(tracking_number)

                If Len(base64_Label) < 100 Then
                    MsgBox("No se pudo generar guia: Documento Vacio", MsgBoxStyle.Critical, "Error")
                    Return False
                End If

                ' The first write stores the Base64 label with the tracking number in
                ' sale_order_tracking_number, stamped with the database time.
                command.Parameters.Clear()
                command.CommandText = "INSERT INTO sale_order_tracking_number (sale_order_id,tracking_number,tracking_base64,date_created) VALUES(@sale_order_id, @tracking_number, @tracking_base64,NOW());"
                command.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                command.Parameters.AddWithValue("@tracking_number", tracking_number.ToString)
                command.Parameters.AddWithValue("@tracking_base64", base64_Label)
                _InsertUpdateData(command)

                ' The sale order header gets the same tracking number, so the order points at the
                ' label just stored.
                command.Parameters.Clear()
                command.CommandText = "UPDATE sale_order_header SET tracking_number = @tracking_number WHERE sale_order_id = @sale_order_id"
                command.Parameters.AddWithValue("@tracking_number", tracking_number.ToString)
                command.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                _InsertUpdateData(command)

                ' shipping_label_info records the carrier, service, cost and the current user id
                ' from the main form. shipment_type is fixed at 1 in the SQL text.
                command.Parameters.Clear()
                command.CommandText = "INSERT INTO shipping_label_info (sale_order_id, tracking_number, carrier_name, service_type, shipment_cost, shipment_type, user_id, date_created) VALUES(@sale_order_id,@tracking_number,@carrier_name,@service_type,@shipment_cost,1,@user_id, NOW());"
                command.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                command.Parameters.AddWithValue("@tracking_number", tracking_number.ToString)
                command.Parameters.AddWithValue("@carrier_name", carrier_name)
                command.Parameters.AddWithValue("@service_type", service_type)
                command.Parameters.AddWithValue("@shipment_cost", amount)
                command.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
                _InsertUpdateData(command)
                ' The tracking number is pushed into the open sale order detail form before the
                ' carta porte step runs.
                SaleOrderDetailForm.TrackingNumberTxt.Text = tracking_number
                ' The carta porte step runs after the label rows are saved. Its result only
                ' changes the message wording; a False result neither rolls back the label nor
                ' makes this function return False.
                If _99Minutos_Create_CartaPorte(command_product_dt, command_to_dt, pesoEnK, altoEnK, anchoEnK, largoEnK, recAddress1, sale_order_id, precio_producto, tracking_number, q_prod, category_id) Then
                    MsgBox("Se creo correctamente la guia para este pedido: " & sale_order_id & ", con su CARTA PORTE", vbInformation, "Aviso")
                Else
                    MsgBox("Se creo correctamente la guia para este pedido: " & sale_order_id & ", pero sin CARTA PORTE", vbExclamation, "Aviso")
                End If

                ' The request log uses the masked payload and the sale order id from the detail
                ' form, not the sale_order_id parameter.
                _addRequestTrack(payloadLog, api, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch 99Min")

                bResult = True
            Else
                ' Any reply other than "Creado" is raised as an exception whose message is the raw
                ' reply. The Catch block then shows it and logs it the same way as a transport
                ' error.
                Throw New Exception(rslt)
            End If
        Catch ex As Exception
            ' For a WebException that carries an HTTP response, that response is closed so the
            ' connection is released.
            If TypeOf ex Is WebException AndAlso DirectCast(ex, WebException).Response IsNot Nothing Then DirectCast(ex, WebException).Response.Close()
            ' The exception message replaces the reply text in the log. payloadLog still holds
            ' Nothing if the failure happened before the payload was built.
            api = ex.Message
            MsgBox("Ocurrio un error al crear guia: " & Environment.NewLine & ex.Message, MsgBoxStyle.Critical, "Error")
            _addRequestTrack(payloadLog, api, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch 99Min")
            bResult = False
        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' Turns any value into a quoted JSON string literal with JSON escaping applied. Nothing and
    ''' DBNull both become an empty quoted string. Numbers are sent as text, so a numeric zipcode
    ''' becomes a JSON string.
    ''' </summary>
    Private Shared Function JsonText(value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then
            Return JsonConvert.ToString(String.Empty)
        End If
        Return JsonConvert.ToString(value.ToString())
    End Function
End Class
