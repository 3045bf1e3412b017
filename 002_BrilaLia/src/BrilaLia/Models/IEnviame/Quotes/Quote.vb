' Defines the classes that Newtonsoft.Json fills from a shipping-rate quote response.
' ResponseRates is the root: it holds a status string, a Meta timing record and a list of Datum
' entries. Each Datum groups Service offers under a carrier and carries one CodInformation block,
' and each Service may hold a CostFreightInformation breakdown. Every JsonProperty attribute names
' the exact JSON key, so a property can be renamed without changing the wire format.
Imports Newtonsoft.Json

Namespace BrilaLia.Models.IEnviame.Quotes


    ''' <summary>
    ''' The root of the response; reading a quote goes through data, then each Datum's services.
    ''' </summary>
    Public Class ResponseRates
        <JsonProperty("meta")>
        Public Property meta As Meta
        <JsonProperty("status")>
        Public Property status As String
        <JsonProperty("data")>
        Public Property data As List(Of Datum)
    End Class

    ''' <summary>
    ''' Its numeric fields are Double? so that a missing or null JSON value stays Nothing instead of
    ''' turning into 0. Callers can then tell "not sent" apart from a real zero.
    ''' </summary>
    Public Class CodInformation
        <JsonProperty("collect_value")>
        Public Property collect_value As Double?
        <JsonProperty("cod_value_cash")>
        Public Property cod_value_cash As Double?
        ''' <summary>
        ''' The formatted strings are stored as received next to their numeric values and are never
        ''' parsed here, so the two can differ.
        ''' </summary>
        <JsonProperty("cod_value_cash_formatted")>
        Public Property cod_value_cash_formatted As String
        <JsonProperty("iva")>
        Public Property iva As Double?
        <JsonProperty("public_percentage_cash")>
        Public Property public_percentage_cash As Double?
        <JsonProperty("public_min_payment_cash")>
        Public Property public_min_payment_cash As Double?
        <JsonProperty("public_min_payment_cash_formatted")>
        Public Property public_min_payment_cash_formatted As String
    End Class

    Public Class CostFreightInformation
        <JsonProperty("original_price")>
        Public Property original_price As Double?
        <JsonProperty("route_charges_minimum_cost")>
        Public Property route_charges_minimum_cost As Double?
        <JsonProperty("route_charges_percentage_cost")>
        Public Property route_charges_percentage_cost As Double?
    End Class

    ''' <summary>
    ''' One entry of the data list, holding a carrier's offers. weight is a String, so values such
    ''' as "1.5" or "1,5" are kept exactly as sent.
    ''' </summary>
    Public Class Datum
        <JsonProperty("carrier")>
        Public Property carrier As String
        <JsonProperty("name")>
        Public Property name As String
        <JsonProperty("weight")>
        Public Property weight As String
        <JsonProperty("services")>
        Public Property services As List(Of Service)
        <JsonProperty("cod_information")>
        Public Property cod_information As CodInformation
    End Class

    Public Class Meta
        ''' <summary>
        ''' Declared as String, so a numeric JSON token here is converted to text rather than
        ''' failing.
        ''' </summary>
        <JsonProperty("exec_seconds")>
        Public Property exec_seconds As String
    End Class

    Public Class Service
        <JsonProperty("name")>
        Public Property name As String
        <JsonProperty("code")>
        Public Property code As String
        <JsonProperty("service_types")>
        Public Property service_types As List(Of String)
        <JsonProperty("transit_days_base_value")>
        Public Property transit_days_base_value As Double?
        <JsonProperty("transit_days")>
        Public Property transit_days As Double?
        ''' <summary>
        ''' Nullable, like the other flags and amounts in Service, so a missing value reads as
        ''' Nothing rather than False.
        ''' </summary>
        <JsonProperty("cost_freight_included")>
        Public Property cost_freight_included As Boolean?
        <JsonProperty("cost_freight_information")>
        Public Property cost_freight_information As CostFreightInformation
        <JsonProperty("group_by_carrier_service_type")>
        Public Property group_by_carrier_service_type As Boolean?
        ''' <summary>
        ''' price holds the number used in arithmetic or comparison; price_formatted is only for
        ''' display.
        ''' </summary>
        <JsonProperty("price")>
        Public Property price As Double?
        <JsonProperty("price_formatted")>
        Public Property price_formatted As String
    End Class


End Namespace
