''' <summary>
''' The active locations that can receive purchased stock (no return or scrap locations); the pick goes
''' to location_id of the open WarehousePurchaseOrderForm.
''' </summary>
Public Class WarehousePurchaseOrderRecLocationList
    Inherits PickerDialog

    Public Sub New()
        Setup("WarehousePurchaseOrderRecLocationList", "Ubicacion de recepcion", "Ubicaciones", "Seleccione una ubicacion",
              "SELECT location_id, warehouse_name AS Almacen, location_name AS Ubicacion, location_type_name AS Tipo, barcode AS Codigo FROM mu_v_locationinfo WHERE active = 1 AND warehouse_active = 1 AND is_return = 0 AND is_scrap = 0 ORDER BY warehouse_name, location_name",
              Sub(id) Application.OpenForms.OfType(Of WarehousePurchaseOrderForm)().ToList().ForEach(Sub(f) f.location_id = id))
    End Sub
End Class
