Namespace BrilaLia.Models.DB

    ''' <summary>The sending warehouse: the row of table warehouse chosen on ShippmentList.</summary>
    Public Class TableWarehouse
        Public Property WarehouseId As Integer
        Public Property Reference As String
        Public Property Name As String
        Public Property ContactName As String
        Public Property Phone As String
        Public Property Address As String
        Public Property City As String
        Public Property State As String
        Public Property StateCode As String
        Public Property Zipcode As String

        ''' <summary>
        ''' Only the first row of dt is read, and an empty table throws ArgumentException; a column
        ''' missing from dt or holding DBNull reads as an empty string, and every other value is
        ''' trimmed.
        ''' </summary>
        Public Sub New(dt As DataTable)
            If dt.Rows.Count = 0 Then Throw New ArgumentException("El almacén no existe.")
            Dim r As DataRow = dt.Rows(0)
            Dim txt = Function(c As String) If(dt.Columns.Contains(c) AndAlso Not IsDBNull(r(c)), r(c).ToString.Trim, "")
            ' Val reads only up to the first non-numeric character, so a missing or blank
            ' warehouse_id gives 0 rather than an error.
            WarehouseId = CInt(Val(txt("warehouse_id")))
            Reference = txt("reference")
            Name = txt("warehouse_name")
            ContactName = txt("contact_name")
            Phone = txt("contact_phone")
            ' The two address lines are joined with a space and trimmed, so "Calle 10" with a
            ' blank address_2 gives "Calle 10" with no trailing space.
            Address = (txt("address_1") & " " & txt("address_2")).Trim
            City = txt("city")
            State = txt("state")
            StateCode = txt("statecode")
            Zipcode = txt("zipcode")
        End Sub
    End Class

End Namespace
