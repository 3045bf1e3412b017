''' <summary>The active pickup operators; the pick goes to operator_id of the open WarehousePurchaseOrderList.</summary>
Public Class WarehouseOperadorEnRuta
    Inherits PickerDialog

    Public Sub New()
        Setup("WarehouseOperadorEnRuta", "Operador en ruta", "Operadores", "Seleccione un operador",
              "SELECT operador_id, fullname AS Operador FROM operator WHERE active = 1 ORDER BY fullname",
              Sub(id) Application.OpenForms.OfType(Of WarehousePurchaseOrderList)().ToList().ForEach(Sub(f) f.operator_id = id))
    End Sub
End Class
