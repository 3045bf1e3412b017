''' <summary>
''' The return locations (location.is_return = 1). The pick goes to selected_location_id of the open
''' ReturnList / ReturnsForm, which read it after this dialog closes.
''' </summary>
Public Class ReturnsLocationList
    Inherits PickerDialog

    Public Sub New()
        Setup("ReturnsLocationList", "Ubicacion para devoluciones", "Ubicaciones de devolucion", "Seleccione una ubicacion",
              "SELECT location_id, location_name AS Ubicacion, warehouse_name AS Almacen, barcode AS Codigo FROM mu_v_locationinfo WHERE is_return = 1 AND active = 1 ORDER BY warehouse_name, location_name",
              Sub(id)
                  Application.OpenForms.OfType(Of ReturnList)().ToList().ForEach(Sub(f) f.selected_location_id = id)
                  Application.OpenForms.OfType(Of ReturnsForm)().ToList().ForEach(Sub(f) f.selected_location_id = id)
              End Sub)
    End Sub
End Class
