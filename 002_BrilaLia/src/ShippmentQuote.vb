' Quotes parcel shipping prices from a selected warehouse to a destination and lists the offers in
' a grid. On load, the warehouse combo is filled from MySQL. The quote button checks the weight,
' dimensions and destination fields, then reads the origin address from the chosen warehouse row.
' It asks Fedex for a rate and then SrEnvios for its quotes, adding one grid row per offer.
' Pressing Enter in the postal code box fills the city and state, and resolves the two-letter
' state code into StateCodeLBL, which the quote button requires, so that lookup must run before
' quoting.
Imports MySqlConnector
Imports Newtonsoft.Json.Linq
Imports ClosedXML.Excel
Imports RestSharp
Imports System.Data.SqlClient
Imports Telerik.WinControls
Public Class ShippmentQuote

    Private Sub ShippmentQuote_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim cmd As New MySqlCommand

        ' Only the warehouses whose ids are listed here can be chosen as the origin.
        cmd.CommandText = "select warehouse_id,reference from warehouse where warehouse_id in (11,28)"

        Dim ds As DataSet = ModelMain._GetDataSet(cmd, "ds_warehouse_list")

        With ShipmentFormCB
            .DataSource = ds.Tables(0)
            .DisplayMember = "reference"
            .ValueMember = "warehouse_id"
            ' Preselecting the first row means SelectedValue already holds a warehouse_id when the
            ' quote button reads it without the user touching the combo.
            .SelectedIndex = 0
        End With

    End Sub

    Private Sub BtnShippmentQuote_Click(sender As Object, e As EventArgs) Handles BtnShippmentQuote.Click
        ' Clearing first means each click shows only the offers from this request.
        ShippmentQuoteDataGridView.Rows.Clear()
        Dim twt As String
        Dim theight As String
        Dim tlenght As String
        Dim twidth As String

        ' Each check stops the click at the first non-numeric field. A value that passes is kept
        ' exactly as typed, so "2.5" goes into the JSON as the text "2.5", not as a converted
        ' number.
        If IsNumeric(WeightTXT.Text) Then
            twt = WeightTXT.Text
        Else
            MsgBox("Escriba las dimensiones del producto")
            Exit Sub
        End If

        If IsNumeric(LenghtTXT.Text) Then
            tlenght = LenghtTXT.Text
        Else
            MsgBox("Escriba las dimensiones del producto")
            Exit Sub
        End If


        If IsNumeric(WidthTXT.Text) Then
            twidth = WidthTXT.Text
        Else
            MsgBox("Escriba las dimensiones del producto")
            Exit Sub
        End If


        If IsNumeric(HeightTXT.Text) Then
            theight = HeightTXT.Text
        Else
            MsgBox("Escriba las dimensiones del producto")
            Exit Sub
        End If

        ' The destination phone and street stay empty and are sent as empty strings.
        Dim toPhoneNumber As String = ""
        ' The destination checks are nested. The city needs more than 2 characters, the state code
        ' label more than 1, and the postal code more than 4, so "06600" passes and "0660" does
        ' not. Each failure shows its own message.
        If Len(TxtShippingCity.Text) > 2 Then


            Dim tocity As String = TxtShippingCity.Text
            If Len(StateCodeLBL.Text) > 1 Then

                Dim tostate As String = StateCodeLBL.Text

                If Len(TxtShippingPostalcode.Text) > 4 Then

                    Dim topostalcode As String = TxtShippingPostalcode.Text

                    Dim toAddress1 As String = ""

                    Dim toAddress2 As String

                    Dim Fromcity As String

                    Dim fromstate As String

                    Dim fromPostalCode As String

                    Dim fromPhonenumber As String

                    Dim cmd As New MySqlCommand
                    Dim wSHIPPMENTFORMID As String = ShipmentFormCB.SelectedValue.ToString
                    cmd.CommandText = "select * from warehouse where warehouse_id = @warehouse_id;"
                    cmd.Parameters.AddWithValue("@warehouse_id", wSHIPPMENTFORMID)
                    Dim ds As DataSet = ModelMain._GetDataSet(cmd, "info_from")

                    ' Row 0 of the selected warehouse supplies the origin phone, city and zip
                    ' code. The origin state is a fixed literal rather than a value from the row.
                    fromPhonenumber = ds.Tables(0).Rows(0).Item("contact_phone")
                    Fromcity = ds.Tables(0).Rows(0).Item("city")
                    fromstate = "DF"
                    fromPostalCode = ds.Tables(0).Rows(0).Item("zipcode")
                    ' The origin street lines are address_1 and address_2 joined by a space,
                    ' stored in toAddress2.
                    toAddress2 = ds.Tables(0).Rows(0).Item("address_1") & " " & ds.Tables(0).Rows(0).Item("address_2")
                    ' Every field, including weight and dimensions, is sent to the Fedex helper as
                    ' a JSON string value. The service type decides which Fedex service is rated.
                    Dim WTMP As String = "{""weight"":""" & twt & """, 
                    ""length"":""" & tlenght & """, 
                    ""width"":""" & twidth & """, 
                    ""height"":""" & theight & """, 
                    ""to_personname"":"" "", 
                    ""to_phoneNumber"":""" & toPhoneNumber & """, 
                    ""to_streetlines"":""" & toAddress1 & """, 
                    ""to_city"":""" & tocity & """, 
                    ""to_stateorprovincecode"":""" & tostate & """,
                    ""to_postalcode"":""" & topostalcode & """,
                    ""from_personname"":"" "", 
                    ""from_phoneNumber"":""" & fromPhonenumber & """, 
                    ""from_streetlines"":""" & toAddress2 & """, 
                    ""from_city"":""" & Fromcity & """, 
                    ""from_stateorprovincecode"":""" & fromstate & """,
                    ""from_postalcode"":""" & fromPostalCode & """,
                    ""service_type"": ""FEDEX_EXPRESS_SAVER""}"

                    Try
                        Dim wFedexRateJson As String = ModelFedex._getFedexRate(WTMP)
                        Dim wFedexRate As JObject = JObject.Parse(wFedexRateJson)
                        ' An "error" token of "1" in the response marks a failed quote. In that
                        ' case the message is shown and the same payload is resent with
                        ' FEDEX_2_DAY_FREIGHT. An exception thrown by the request or the parse
                        ' skips straight to the outer Catch, so no fallback request is made.
                        If CStr(wFedexRate.SelectToken("error")) = "1" Then
                            MsgBox("No se pudo cotizar Lormelix-Fedex: " + wFedexRate.SelectToken("msg.Notifications.Message").ToString, MsgBoxStyle.Critical, "Error")
                            ' This payload is identical to the first one except for service_type.
                            WTMP = "{""weight"":""" & twt & """, 
                    ""length"":""" & tlenght & """, 
                    ""width"":""" & twidth & """, 
                    ""height"":""" & theight & """, 
                    ""to_personname"":"" "", 
                    ""to_phoneNumber"":""" & toPhoneNumber & """, 
                    ""to_streetlines"":""" & toAddress1 & """, 
                    ""to_city"":""" & tocity & """, 
                    ""to_stateorprovincecode"":""" & tostate & """,
                    ""to_postalcode"":""" & topostalcode & """,
                    ""from_personname"":"" "", 
                    ""from_phoneNumber"":""" & fromPhonenumber & """, 
                    ""from_streetlines"":""" & toAddress2 & """, 
                    ""from_city"":""" & Fromcity & """, 
                    ""from_stateorprovincecode"":""" & fromstate & """,
                    ""from_postalcode"":""" & fromPostalCode & """,
                    ""service_type"": ""FEDEX_2_DAY_FREIGHT""}"
                            Try
                                Dim wFedexRateJson2 As String = ModelFedex._getFedexRate(WTMP)
                                Dim wFedexRate2 As JObject = JObject.Parse(wFedexRateJson2)

                                If CStr(wFedexRate2.SelectToken("error")) = "1" Then
                                    MsgBox("No se pudo cotizar Lormelix-Fedex: " + wFedexRate2.SelectToken("msg.Notifications.Message").ToString, MsgBoxStyle.Critical, "Error")

                                Else
                                    ' Fedex rows get a fixed "5" in the fourth column, which is
                                    ' the column SrEnvios rows fill with their "days" value. The
                                    ' fifth column holds the "amount" token.
                                    Dim R1 As String() = New String() {
                                    "Lormelix",
                                    "Fedex",
                                    "FEDEX_2_DAY_FREIGHT",
                                    "5",
                                    CStr(wFedexRate2.SelectToken("amount"))
                                    }
                                    ShippmentQuoteDataGridView.Rows.Add(R1)
                                End If
                            Catch ex As Exception
                                ' A failure of the fallback is reported on its own, so at most one
                                ' Fedex row is ever added per click.
                                MsgBox("No se pudo cotizar Lormelix-Fedex (FEDEX_2_DAY_FREIGHT): " + ex.Message, MsgBoxStyle.Critical, "Error")
                            End Try
                        Else
                            Dim R1 As String() = New String() {
                                    "Lormelix",
                                    "Fedex",
                                    "FEDEX_EXPRESS_SAVER",
                                    "5",
                                    CStr(wFedexRate.SelectToken("amount"))
                                    }
                            ShippmentQuoteDataGridView.Rows.Add(R1)
                        End If
                    Catch ex As Exception
                        MsgBox("No se pudo cotizar Lormelix-Fedex (FEDEX_EXPRESS_SAVER): " + ex.Message, MsgBoxStyle.Critical, "Error")
                    End Try

                    ' The SrEnvios request runs whatever the Fedex outcome was. It needs only the
                    ' two zip codes and the parcel's weight and dimensions.
                    Dim wTMP1 As String =
                    "{
                    ""zip_from"":""" & fromPostalCode & """,
                    ""zip_to"":""" & topostalcode & """,
                    ""parcel"": {
                        ""weight"":""" & twt & """, 
                        ""height"":""" & theight & """, 
                        ""width"":""" & twidth & """, 
                        ""length"":""" & tlenght & """
                        }
                    }"


                    Try
                        ' The response must parse as a JSON array. Each element is expected to
                        ' carry provider, service_level_name, days and total_pricing.
                        Dim wQuoteSrEnviosJson As JArray = JArray.Parse(ModelSrEnvios._getSrEnviosQuote(wTMP1))


                        ' One command is reused for every offer. Clearing its parameters on each
                        ' pass stops @provider from being added twice.
                        Dim cmd1 As New MySqlCommand

                        For x As Integer = 0 To wQuoteSrEnviosJson.Count - 1

                            cmd1.CommandText = "SELECT * FROM sr_envios_providers WHERE provider=@provider"
                            cmd1.Parameters.Clear()
                            cmd1.Parameters.AddWithValue("@provider", wQuoteSrEnviosJson.Item(x).SelectToken("provider").ToString)
                            Dim dtProvider As DataTable = ModelMain._GetDataTable(cmd1)
                            ' An offer's row is added whenever a table comes back for its
                            ' provider. The row count of that table is not checked here.
                            If Not IsNothing(dtProvider) Then
                                Dim R1 As String() = New String() {
                                    "SrEnvios",
                                    CStr(wQuoteSrEnviosJson.Item(x).SelectToken("provider")),
                                    CStr(wQuoteSrEnviosJson.Item(x).SelectToken("service_level_name")),
                                    CStr(wQuoteSrEnviosJson.Item(x).SelectToken("days")),
                                    CStr(wQuoteSrEnviosJson.Item(x).SelectToken("total_pricing"))
                                    }
                                ShippmentQuoteDataGridView.Rows.Add(R1)
                            End If

                        Next


                    Catch ex As Exception
                        ' An exception partway through the loop ends the remaining SrEnvios
                        ' offers. Rows already added, including any Fedex row, stay in the grid.
                        MsgBox("Ocurrio un error al consultar API SrEnvios: " & vbNewLine & ex.Message)
                    End Try

                Else
                    MsgBox("Escriba el codigo postal del Remitente")
                End If

            Else
                MsgBox("Escriba el estado del Remitente")
            End If
        Else
            MsgBox("Escriba la ciudad del Remitente")
        End If


    End Sub

    ''' <summary>
    ''' Only the Enter key triggers the lookup. A Nothing result from the postal code helper leaves
    ''' the city, state and code fields unchanged.
    ''' </summary>
    Private Sub TxtShippingPostalcode_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtShippingPostalcode.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            Try

                Dim cmd As New MySqlCommand
                Dim code As DataRow
                code = ModelFedex._getPostalCodeinfo(TxtShippingPostalcode.Text)

                If Not code Is Nothing Then
                    TxtShippingCity.Text = code("d_municipality")
                    TxtShippingState.Text = code("d_state")
                    ' The state name just written to TxtShippingState is the key for this query.
                    ' "limit 1" keeps only one code if several rows share that name.
                    cmd.CommandText = "SELECT state_2 FROM m_statecode WHERE state_name = @state_name limit 1"
                    cmd.Parameters.AddWithValue("@state_name", TxtShippingState.Text)
                    Dim stateCode As String = ModelMain._execScalar(cmd)

                    ' An empty label here later makes the quote button reject the request with its
                    ' state message.
                    If IsDBNull(stateCode) Then
                        StateCodeLBL.Text = ""
                    Else
                        StateCodeLBL.Text = stateCode
                    End If


                End If

            Catch ex As Exception
                ' Fields set before a failure are kept. For example, if the state-code query
                ' throws, the city and state name remain filled while StateCodeLBL keeps its
                ' previous text.
                MsgBox("Ocurrio un error: " & ex.Message, MsgBoxStyle.Critical, "Error")

                Exit Sub
            End Try

        End If
    End Sub
End Class
