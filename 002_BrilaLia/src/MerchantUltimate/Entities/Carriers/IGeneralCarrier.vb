Namespace MerchantUltimate.Entities.Carriers

    ''' <summary>
    ''' Contract of a carrier that ShippmentList quotes and asks for a label: the screen sets Order
    ''' and Sender, then awaits QuoteListAsync (rows chk, provider, service, days, price, id_rate)
    ''' or CreateLabelAsync (True once the label is stored).
    ''' </summary>
    Public MustInherit Class IGeneralCarrier
        Public Property Order As RequiredCarriersProps
        Public Property Sender As Global.BrilaLia.BrilaLia.Models.DB.TableWarehouse
        Public MustOverride Function QuoteListAsync() As Task(Of List(Of String()))
        Public MustOverride Function CreateLabelAsync() As Task(Of Boolean)
    End Class

    ''' <summary>
    ''' The order to ship: the row of SP_Merch_Get_Shippment_Info, plus what the screen decides
    ''' (quoted carrier, service and amount, number of guides).
    ''' </summary>
    Public Class RequiredCarriersProps
        Public Property SaleOrderId As Integer
        Public Property ReferenceOrderNumber As String
        Public Property Length As Double
        Public Property Width As Double
        Public Property Height As Double
        Public Property Weight As Double
        Public Property Quantity As Integer
        Public Property ProductName As String
        Public Property DeclaredValue As Double
        Public Property Comments As String
        Public Property Recipient As String
        Public Property Phone As String
        Public Property Address1 As String
        Public Property Address2 As String
        Public Property City As String
        Public Property State As String
        Public Property Zipcode As String
        Public Property ServiceType As String
        Public Property FinalCarrier As String
        Public Property FinalCarrierId As String
        Public Property AmountQuote As Double
        Public Property UpdateHeader As Integer
        Public Property Guides As Integer = 1
        Public Property LabelType As Integer
        Public Property QuoteByZip As Boolean
        Public Property QuoteBlock As Boolean

        Public Sub New(dt As DataTable)
            If dt.Rows.Count = 0 Then Throw New ArgumentException("El pedido no tiene datos de envío.")
            Dim r As DataRow = dt.Rows(0)
            Dim txt = Function(c As String) If(dt.Columns.Contains(c) AndAlso Not IsDBNull(r(c)), r(c).ToString.Trim.Replace(vbCr, "").Replace(vbLf, " "), "")
            Dim num = Function(c As String) Val(txt(c))
            SaleOrderId = CInt(num("sale_order_id"))
            ReferenceOrderNumber = txt("reference_order_number")
            Length = num("length") : Width = num("width") : Height = num("height") : Weight = num("weight")
            Quantity = CInt(num("quantity"))
            ProductName = txt("product_name")
            DeclaredValue = num("declared_value")
            Comments = txt("comments")
            Recipient = txt("shipping_recipient")
            Phone = txt("shipping_phone")
            Address1 = txt("shipping_address1")
            Address2 = txt("shipping_address2")
            City = txt("shipping_city")
            State = txt("shipping_state")
            Zipcode = txt("shipping_zipcode")
        End Sub
    End Class

End Namespace
