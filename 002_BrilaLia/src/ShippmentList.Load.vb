' Loads the shipment form and fetches shipping quotes for it. On load, the form clears the rate
' grid and carrier list, fills the warehouse combo from active type-1 warehouses, and registers
' one carrier. UpdateProps points a carrier at the form's shared order and sender and sets its
' guide count and fixed quote flags. _enviame takes a destination row and an origin row, turns the
' destination city into a DANE code, checks weight and dimensions, works out a billable weight,
' requests quotes and adds one grid row per priced service from active providers. Each failed
' check shows a message and returns without quoting.
Imports BrilaLia.MerchantUltimate.Entities.Carriers
Imports MySqlConnector
Imports Telerik.WinControls.UI
Imports BrilaLia.BrilaLia.Models.DB

Partial Public Class ShippmentList
    Inherits Telerik.WinControls.UI.RadForm

    Private Sub SrEnviosShipmentList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Clearing both collections lets a repeated load start without old rates or carriers.
        DataGridViewSrEnvios.Rows.Clear()
        _carrierList.Clear()
        Dim cmd As New MySqlCommand
        Dim dtlo As DataTable

        cmd.CommandText = "select warehouse_id,reference from warehouse where warehouse_type_id =1 and active = 1"
        dtlo = _GetDataTable(cmd)
        With ShipmentFormCB
            .DataSource = dtlo
            .DisplayMember = "reference"
            .ValueMember = "warehouse_id"
            .SelectedIndex = 0
        End With

        With cbototalguias

            .SelectedIndex = 0
        End With

        ' _iEnviame is the only carrier this load registers.
        _carrierList.Add(_iEnviame)
    End Sub
    Private Sub UpdateProps(carrierEntity As IGeneralCarrier)
        carrierEntity.Order = _order
        carrierEntity.Sender = _sender

        ' The guide count comes from the combo's displayed text, so it reflects whatever entry is
        ' currently selected.
        carrierEntity.Order.Guides = cbototalguias.Text
        carrierEntity.Order.LabelType = 1
        carrierEntity.Order.QuoteByZip = False
        carrierEntity.Order.QuoteBlock = False

    End Sub


    Private Sub _enviame(info_to, info_from)
        Dim Zone_to, Zone_from, estado_to, estado_from, SaleOrder As String
        Dim width_to, lengt_to, heigt_to As Integer
        Dim weight_to As Double
        Dim cmd As New MySqlCommand
        Dim cmd_dtc As New MySqlCommand
        Dim ds As DataSet
        Dim enviame As New MerchantBLLWPF.Modelos.mdlEnviame

        ' Carriage returns and line feeds are stripped so the values can go into the LIKE lookup
        ' and the error message.
        Zone_to = info_to.Tables(0).Rows(0)("shipping_city").ToString().Trim().Replace(vbCr, "").Replace(vbLf, "")
        estado_to = info_to.Tables(0).Rows(0)("shipping_state").ToString().Trim().Replace(vbCr, "").Replace(vbLf, "")
        SaleOrder = info_to.Tables(0).Rows(0)("shipping_neighborhood").ToString().Trim().Replace(vbCr, "").Replace(vbLf, "")
        SaleOrder = info_to.Tables(0).Rows(0)("shipping_neighborhood").ToString().Trim().Replace(vbCr, "").Replace(vbLf, "")
        ' Only this last assignment survives, so SaleOrder holds sale_order_id when it is passed
        ' to the quote.
        SaleOrder = info_to.Tables(0).Rows(0)("sale_order_id").ToString().Trim().Replace(vbCr, "").Replace(vbLf, "")

        cmd_dtc.CommandText = "select codigodane from codigo_dane where nomb_departamento LIKE @estado and nom_municipio like @municipio "
        cmd_dtc.Parameters.AddWithValue("@estado", estado_to.ToUpper)
        ' Both terms are uppercased, but only the municipality is wrapped in wildcards: a city of
        ' "Cali" searches "%CALI%", while the state must match its pattern as given.
        cmd_dtc.Parameters.AddWithValue("@municipio", "%" & Zone_to.ToUpper & "%")
        ' This query runs before the Try, so a failure here is not handled by the message below.
        ds = _GetDataSet(cmd_dtc, "code_dane_to_place")
        Try
            If IsDBNull(info_from.Tables(0).Rows(0)("statecode")) Then
                MsgBox("Complete campo")
                Exit Sub
            End If
            estado_from = info_from.Tables(0).Rows(0)("statecode")
            ' With no row or a null code, the message names the state and city tried and quoting
            ' stops. Otherwise the first row's code replaces the city name.
            If ds.Tables(0).Rows.Count <= 0 OrElse IsDBNull(ds.Tables(0).Rows(0)("codigodane")) Then
                MsgBox($"Codigo DANE no encontrado.{vbCr}La combinacion {estado_to},{Zone_to} no produjo resultados{vbCr}Intente otra ciudad o Codigo DANE", MsgBoxStyle.Exclamation)
                Exit Sub
            Else
                Zone_to = ds.Tables(0).Rows(0)("codigodane").ToString.Trim
            End If

            ' Weight, height, length and width are checked in that order, and the first null one
            ' stops the quote.
            If IsDBNull(info_to.Tables(0).Rows(0)("weight")) Then
                MsgBox("Complete campo de peso")
                Exit Sub
            End If
            weight_to = info_to.Tables(0).Rows(0)("weight")

            If IsDBNull(info_to.Tables(0).Rows(0)("height")) Then
                MsgBox("Complete campo de Alto ")
                Exit Sub
            End If
            heigt_to = info_to.Tables(0).Rows(0)("height")
            If IsDBNull(info_to.Tables(0).Rows(0)("length")) Then
                MsgBox("Complete el campo de largo")
                Exit Sub
            End If
            lengt_to = info_to.Tables(0).Rows(0)("length")
            If IsDBNull(info_to.Tables(0).Rows(0)("width")) Then
                MsgBox("Complete el campo de ancho")
                Exit Sub
            End If
            width_to = info_to.Tables(0).Rows(0)("width")
            Dim m3, l_from, a_from, h_from As Double
            Dim peso_volumetrico As Double = Nothing


            ' Each dimension is divided by 100 before the product. For 30, 20 and 10 this gives
            ' 0.3 × 0.2 × 0.1 × 400 = 2.4, which rounds to 2 and then becomes 0.02.
            l_from = lengt_to / 100
            a_from = width_to / 100
            h_from = heigt_to / 100

            m3 = l_from * a_from * h_from * 400
            m3 = (Math.Round(m3, 0)) / 100
            ' The larger of the volumetric figure and the actual weight is quoted. On a tie, the
            ' actual weight is used.
            If m3 > weight_to Then
                peso_volumetrico = m3
            Else
                peso_volumetrico = weight_to
            End If


            Dim Response As MerchantBLLWPF.Modelos.clsRespuestaEnviame = enviame.Cotiza(lengt_to, width_to, heigt_to, estado_from, Zone_to, peso_volumetrico, SaleOrder)
            If Response.Data IsNot Nothing Then
                For Each itm As MerchantBLLWPF.Modelos.Datum In Response.Data
                    ' The provider list is re-read for every carrier entry in the response.
                    cmd.CommandText = "select provider from enviame_providers where status = 1"
                    Dim p As DataTable
                    p = _GetDataTable(cmd)
                    For Each row As DataRow In p.Rows
                        Dim enviamecarrier As String
                        enviamecarrier = row("provider").ToString
                        ' Services are only listed when the carrier name exactly equals an active
                        ' provider name.
                        If itm.Name = enviamecarrier Then
                            If itm.Services IsNot Nothing Then
                                For Each item As MerchantBLLWPF.Modelos.ServiceEnviame In itm.Services
                                    ' "click" services are skipped, a transit time of zero is
                                    ' shown as one day, and zero-price services are left out.
                                    If item.Code = "click" Then
                                        Continue For
                                    ElseIf item.TransitDays = 0 Then
                                        item.TransitDays = 1
                                    End If
                                    If Not item.Price = 0 Then
                                        ' Element order must match the grid columns: unchecked
                                        ' selection, carrier name, service code, days, price and
                                        ' carrier.
                                        Dim arr As String() = {False, itm.Name, item.Code, item.TransitDays, item.Price, itm.Carrier}
                                        DataGridViewSrEnvios.Rows.Add(arr)
                                    End If
                                Next
                            End If
                        End If
                    Next
                Next
            End If
        Catch ex As Exception
            ' Any exception from the checks, the quote or the grid fill ends up here as a warning.
            Dim mensaje = ex.Message
            MsgBox(mensaje, MsgBoxStyle.Exclamation)
        End Try
    End Sub

End Class
