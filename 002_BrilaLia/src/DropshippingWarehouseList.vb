''' <summary>
''' The locations of the supplier (drop-shipping, warehouse_type_id 3) warehouses. The id handed back is
''' the location_id, as sale_order_header.warehouse_id holds location ids (mu_v_locationinfo). It goes to
''' warehouse_id of the open PurchaseSaleOrderList.
''' </summary>
Public Class DropshippingWarehouseList
    Inherits PickerDialog

    Public Sub New()
        Setup("DropshippingWarehouseList", "Almacen Dropshipping", "Almacenes de proveedor", "Seleccione un almacen",
              "SELECT location_id, warehouse_name AS Almacen, location_name AS Ubicacion, reference AS Referencia FROM mu_v_locationinfo WHERE warehouse_type_id = 3 AND active = 1 AND warehouse_active = 1 ORDER BY warehouse_name, location_name",
              Sub(id) Application.OpenForms.OfType(Of PurchaseSaleOrderList)().ToList().ForEach(Sub(f) f.warehouse_id = id))
    End Sub
End Class
