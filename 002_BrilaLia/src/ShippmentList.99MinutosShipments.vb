' Validates a shipment's destination and product data, asks the 99Minutos rates endpoint for
' quotes, and adds each quoted service as a row in DataGridViewSrEnvios. The endpoint and API key
' come from m_configuration through _execScalar. Required fields are read from the first row of
' the first table of info_to and info_product, and a JSON body is posted to the endpoint with
' "shipping/rates" appended. Each returned rate whose delivery type is found in
' 99Minutos_deliveryType becomes a grid row. The request and its result are logged through
' _addRequestTrack on both success and failure, and a failure removes any rows this call had
' already added.
Imports System.IO
Imports System.Net
Imports System.Text
Imports MySqlConnector
Imports Newtonsoft.Json.Linq

Partial Public Class ShippmentList
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' The three arguments are late-bound and read as Tables(0).Rows(0), so only the first row of
    ''' the first table matters. An empty table throws inside the Try and ends in the Catch.
    ''' </summary>
    Private Sub _99Minutos_shipments(ByVal info_to As Object, ByVal info_from As Object, ByVal info_product As Object)
        Dim newItem As String()

        Dim Result As String
        Dim httpRequest As HttpWebRequest
        Dim response As HttpWebResponse = Nothing
        Dim reader As StreamReader
        ' One command object serves both configuration reads and every delivery-type lookup, and
        ' its parameters are cleared before each lookup.
        Dim In_1 As New MySqlCommand
        Dim endpoint As String
        Dim api_key As String

        In_1.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_99MINUTOS';"
        ' The path "shipping/rates" is later appended to this value with no separator, so the
        ' stored value must end with one.
        endpoint = _execScalar(In_1)

        In_1.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_99MINUTOS_APIKEY';"
        api_key = _execScalar(In_1)

        Dim Request_99Min As String
        Request_99Min = ""

        '************************************************************************
        '                          COTIZADOR 
        '************************************************************************
        Dim weightToship As Double
        Dim widthToship As Double
        Dim depthToship As Double
        Dim heightToship As Double
        ' Holds the grid indexes returned by Rows.Add, so the Catch can undo a partly filled
        ' quote.
        Dim addedRows As New List(Of Integer)


        ' Each failed check shows a message and exits before any HTTP call. Finally still runs,
        ' but response is Nothing then.
        Try
            If IsDBNull(info_to.Tables(0).Rows(0).Item("shipping_recipient")) Then
                MsgBox("Complete campo Destinatario")
                Exit Sub
            Else
                ' These checks only gate the quote. The zip code, declared outside its If, is the
                ' only destination value carried into the request body.
                Dim sender_99Min As Object
                sender_99Min = info_to.Tables(0).Rows(0).Item("shipping_recipient")
            End If

            If IsDBNull(info_to.Tables(0).Rows(0).Item("shipping_address1")) Then
                MsgBox("Complete campo Calle")
                Exit Sub
            Else
                Dim street_99Min As Object
                street_99Min = info_to.Tables(0).Rows(0).Item("shipping_address1")
            End If

            If IsDBNull(info_to.Tables(0).Rows(0).Item("shipping_address2")) Then
                MsgBox("Complete campo Numero Exterior")
                Exit Sub
            Else
                Dim street_2_99Min As Object
                street_2_99Min = info_to.Tables(0).Rows(0).Item("shipping_address2")
            End If

            Dim zipCode_99Min As Object
            If IsDBNull(info_to.Tables(0).Rows(0).Item("shipping_zipcode")) Then
                MsgBox("Complete campo Codigo Postal")
                Exit Sub
            Else
                zipCode_99Min = info_to.Tables(0).Rows(0).Item("shipping_zipcode")
            End If

            If IsDBNull(info_to.Tables(0).Rows(0).Item("shipping_state")) Then
                MsgBox("Complete campo Estado")
                Exit Sub
            Else
                Dim state_99Min As Object
                state_99Min = info_to.Tables(0).Rows(0).Item("shipping_state")
            End If

            If IsDBNull(info_to.Tables(0).Rows(0).Item("shipping_city")) Then
                MsgBox("Complete campo Ciudad")
                Exit Sub
            Else
                Dim city_99Min As Object
                city_99Min = info_to.Tables(0).Rows(0).Item("shipping_city")
            End If

            If IsDBNull(info_to.Tables(0).Rows(0).Item("shipping_neighborhood")) Then
                MsgBox("Complete campo Colonia")
                Exit Sub
            Else
                Dim colonia_99Min As Object
                colonia_99Min = info_to.Tables(0).Rows(0).Item("shipping_neighborhood")
            End If

            Dim phone_99Min As Object
            If IsDBNull(info_to.Tables(0).Rows(0).Item("shipping_phone")) Then
                ' A missing phone does not block the quote and is replaced by "-".
                phone_99Min = "-"
            Else
                phone_99Min = info_to.Tables(0).Rows(0).Item("shipping_phone")
            End If

            ' Comments longer than 2000 characters stop the quote.
            If Len(info_to.Tables(0).Rows(0).Item("comments")) > 2000 Then
                MsgBox("La referencia debe ser menor a 2000 caracteres")
                Exit Sub

            Else
                Dim referencia_99Min As Object
                referencia_99Min = info_to.Tables(0).Rows(0).Item("comments")
            End If


            If IsDBNull(info_product.Tables(0).Rows(0).Item("weight")) Then
                MsgBox("Complete campo Peso para el producto")
                Exit Sub
            Else
                ' Zero or negative counts as missing and gets the same message as a null value.
                If info_product.Tables(0).Rows(0).Item("weight") <= 0 Then
                    MsgBox("Complete campo Peso para el producto")
                    Exit Sub
                Else
                    ' The stored weight is multiplied by 1000, so 1.25 is sent as 1250.
                    weightToship = info_product.Tables(0).Rows(0).Item("weight") * 1000

                End If
            End If

            If IsDBNull(info_product.Tables(0).Rows(0).Item("height")) Then
                MsgBox("Complete campo Altura para el producto")
                Exit Sub
            Else
                If info_product.Tables(0).Rows(0).Item("height") <= 0 Then
                    MsgBox("Complete campo Altura para el producto")
                    Exit Sub
                Else
                    heightToship = info_product.Tables(0).Rows(0).Item("height")
                End If
            End If

            If IsDBNull(info_product.Tables(0).Rows(0).Item("width")) Then
                MsgBox("Complete campo Ancho para el producto")
                Exit Sub

            Else
                If info_product.Tables(0).Rows(0).Item("width") <= 0 Then
                    MsgBox("Complete campo Ancho para el producto")
                    Exit Sub

                Else
                    widthToship = info_product.Tables(0).Rows(0).Item("width")
                End If
            End If

            If IsDBNull(info_product.Tables(0).Rows(0).Item("length")) Then
                MsgBox("Complete campo Largo para el producto")
                Exit Sub

            Else
                If info_product.Tables(0).Rows(0).Item("length") <= 0 Then
                    MsgBox("Complete campo Largo para el producto")
                    Exit Sub

                Else
                    depthToship = info_product.Tables(0).Rows(0).Item("length")
                End If
            End If

            ' Length × width × height / 5000, rounded up. For example, 30×20×10 = 6000, and 6000 /
            ' 5000 = 1.2, which becomes 2.
            Dim height_estimated_x As Double = info_product.Tables(0).Rows(0).Item("length") * info_product.Tables(0).Rows(0).Item("width") * info_product.Tables(0).Rows(0).Item("height") / 5000
            height_estimated_x = Math.Ceiling(height_estimated_x)

            endpoint = endpoint + "shipping/rates"
            httpRequest = DirectCast(WebRequest.Create(endpoint), HttpWebRequest)
            httpRequest.Headers("Authorization") = "Bearer " + api_key
            httpRequest.Headers("cache-control") = "no-cache"
            httpRequest.Method = "POST"
            httpRequest.ContentType = "application/json"

            ' The JSON is built by concatenation: weight, width, depth (from length) and height,
            ' an origin zip from info_from's "zipcode", the destination zip, and a fixed country
            ' "MEX" for both ends.
            Request_99Min = "{
                              ""weight"": " & weightToship & ",
                              ""width"": " & widthToship & ",
                              ""depth"": " & depthToship & ",
                              ""height"": " & heightToship & ",
                              ""origin"": {
                              ""codePostal"": """ & info_from.Tables(0).Rows(0).Item("zipcode") & """,
                              ""country"": ""MEX""},
                               ""destination"": {
                              ""codePostal"": """ & zipCode_99Min & """,
                              ""country"": ""MEX""}
                            }"

            Dim bytes As Byte() = Encoding.UTF8.GetBytes(Request_99Min)

            ' The length is the UTF-8 byte count, which matches the array written, not the
            ' character count.
            Dim length = Encoding.UTF8.GetBytes(Request_99Min).Count

            ' The Using block closes the request stream, which completes the body before
            ' GetResponse is called.
            Using req = httpRequest.GetRequestStream()

                req.Write(bytes, 0, length)
            End Using

            ' A non-success HTTP status makes GetResponse throw a WebException, which goes to the
            ' Catch.
            response = DirectCast(httpRequest.GetResponse(), HttpWebResponse)
            reader = New StreamReader(response.GetResponseStream())
            Result = reader.ReadToEnd()
            Dim str As String = Result
            Dim json = JObject.Parse(str)
            ' Picks the elements under "message" that have a "title" property. Each one is
            ' expected to carry deliveryType.description and cost.
            Dim result2 = json.SelectTokens("$.message[?(@.title)]")

            For i As Integer = 0 To result2.Count - 1
                Dim DeliveryType As String = result2(i).SelectToken("deliveryType.description").ToString
                ' Only delivery types with serviceType_status=1 are matched.
                In_1.CommandText = "SELECT * FROM 99Minutos_deliveryType WHERE DeliveryType_code=@deliveryType and serviceType_status=1"
                In_1.Parameters.Clear()
                In_1.Parameters.AddWithValue("@deliveryType", DeliveryType)
                Dim dt_deliveryTypes As DataTable = _GetDataTable(In_1)

                ' A row is added whenever _GetDataTable returns an object. Its cells are an
                ' unchecked box, the label "99Min", the title, the fixed 10, the cost and the
                ' delivery description.
                If Not IsNothing(dt_deliveryTypes) Then
                    newItem = {False, "99Min", result2(i).SelectToken("title"), 10, result2(i).SelectToken("cost"), result2(i).SelectToken("deliveryType.description").ToString}
                    addedRows.Add(DataGridViewSrEnvios.Rows.Add(newItem))
                End If
            Next

            ' The request and raw response are logged against the sale order shown in
            ' SaleOrderDetailForm.
            _addRequestTrack(Request_99Min, Result, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch 99Min")

            '************************************************************************
            '                fIN COTIZADOR 
            '************************************************************************

        Catch ex As Exception
            Result = ex.Message
            ' Closes the error response carried by a WebException so its connection is released.
            If TypeOf ex Is WebException AndAlso DirectCast(ex, WebException).Response IsNot Nothing Then
                DirectCast(ex, WebException).Response.Close()
            End If
            ' Removal runs from the last index back. For example, with rows 3, 4 and 5 added,
            ' deleting 3 first would shift 4 to 3 and 5 to 4, so later removals would hit the
            ' wrong rows.
            For j As Integer = addedRows.Count - 1 To 0 Step -1
                DataGridViewSrEnvios.Rows.RemoveAt(addedRows(j))
            Next
            ' Request_99Min is still empty if the failure came before the body was built, and the
            ' exception message is logged as the result.
            _addRequestTrack(Request_99Min, Result, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch 99Min")
            MsgBox("No fue posible cotizar con 99Minutos: " & ex.Message)
        Finally
            ' Closes the response after both success and failure, and is skipped when no response
            ' was obtained.
            If response IsNot Nothing Then response.Close()
        End Try
    End Sub
End Class
