Imports ClosedXML.Excel
Imports MySqlConnector

''' <summary>Warehouse data: picking lists, shipment manifests, package reception, shipped orders, kits and stock checks.</summary>
Partial Public Module ModelWarehouse

    ''' <summary>Puts an order into a picking list (batch).</summary>
    Public Sub _addPickingList(ByVal sale_order_id As Integer, ByVal batch As String, ByVal warehouse_id As Integer, ByVal carrier_name As String)
        Dim cmd As New MySqlCommand("INSERT INTO picking_list (batch, sale_order_id, warehouse_id, carrier_name, user_id, date_created) VALUES (@batch, @sale_order_id, @warehouse_id, @carrier_name, @user_id, NOW())")
        cmd.Parameters.AddWithValue("@batch", batch)
        cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        cmd.Parameters.AddWithValue("@warehouse_id", warehouse_id)
        cmd.Parameters.AddWithValue("@carrier_name", carrier_name)
        cmd.Parameters.AddWithValue("@user_id", _UserIdOrNull())
        _InsertUpdateData(cmd)
    End Sub

    ''' <summary>An order goes into one picking list only: False when it is already in one.</summary>
    Public Function _CanAddPickingList(ByVal sale_order_id As Integer) As Boolean
        Dim cmd As New MySqlCommand("SELECT COUNT(*) FROM picking_list WHERE sale_order_id = @sale_order_id")
        cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        Return CInt(_execScalar(cmd)) = 0
    End Function

    ''' <summary>True when the picking list holds at least one order.</summary>
    Public Function _CanPrintPickingList(ByVal batch As String) As Boolean
        Dim cmd As New MySqlCommand("SELECT COUNT(*) FROM picking_list WHERE batch = @batch")
        cmd.Parameters.AddWithValue("@batch", batch)
        Return CInt(_execScalar(cmd)) > 0
    End Function

    Public Sub _updBatchAdicional(ByVal batch As String, ByVal adittional_batch As String)
        Dim cmd As New MySqlCommand("UPDATE picking_list SET adittional_batch = @adittional_batch WHERE batch = @batch")
        cmd.Parameters.AddWithValue("@adittional_batch", adittional_batch)
        cmd.Parameters.AddWithValue("@batch", batch)
        _InsertUpdateData(cmd)
    End Sub

    ''' <summary>Writes the picking list's lines (order, product, quantity) to C:\MerchantExportCOL\PickingList_&lt;batch&gt;.xlsx.</summary>
    Public Sub _PickingListExcel(ByVal batch As String)
        Dim cmd As New MySqlCommand("SELECT pl.batch AS Batch, pl.sale_order_id AS Pedido, soh.reference_order_number AS OrdenCanal, p.seller_sku AS SellerSku, p.codebar AS CodigoBarras, " &
                                    "p.product_name AS Producto, sod.quantity AS Cantidad, pl.carrier_name AS Paqueteria, w.warehouse_name AS Almacen " &
                                    "FROM picking_list pl JOIN sale_order_detail sod ON sod.sale_order_id = pl.sale_order_id LEFT JOIN product p ON p.product_id = sod.product_id " &
                                    "LEFT JOIN sale_order_header soh ON soh.sale_order_id = pl.sale_order_id LEFT JOIN warehouse w ON w.warehouse_id = pl.warehouse_id " &
                                    "WHERE pl.batch = @batch ORDER BY pl.sale_order_id, sod.sale_order_detail_id")
        cmd.Parameters.AddWithValue("@batch", batch)
        Dim dt As DataTable = _GetDataSet(cmd).Tables(0)
        Dim path As String = "C:\MerchantExportCOL"
        If Not IO.Directory.Exists(path) Then IO.Directory.CreateDirectory(path)
        Using wb As New XLWorkbook()
            wb.Worksheets.Add(dt, "PickingList").Columns().AdjustToContents()
            wb.SaveAs(path & "\PickingList_" & batch & ".xlsx")
        End Using
    End Sub

    ''' <summary>Adds a scanned tracking number to the shipment manifest of a batch, linked to the order that carries it.</summary>
    Public Sub _addShipmentManifest(ByVal tracking_number As String, ByVal carrier_id As Integer, ByVal warehouse_id As Integer, ByVal batch As String)
        Dim cmd As New MySqlCommand("INSERT INTO shipment_manifest (batch, sale_order_id, tracking_number, carrier_id, warehouse_id, user_id, date_created) " &
                                    "VALUES (@batch, (SELECT MAX(sale_order_id) FROM sale_order_header WHERE tracking_number = @tracking_number), @tracking_number, @carrier_id, @warehouse_id, @user_id, NOW())")
        cmd.Parameters.AddWithValue("@batch", batch)
        cmd.Parameters.AddWithValue("@tracking_number", tracking_number)
        cmd.Parameters.AddWithValue("@carrier_id", carrier_id)
        cmd.Parameters.AddWithValue("@warehouse_id", warehouse_id)
        cmd.Parameters.AddWithValue("@user_id", _UserIdOrNull())
        _InsertUpdateData(cmd)
    End Sub

    ''' <summary>Logs a returned parcel as received (reception_status 1) before it is matched to an order.</summary>
    Public Sub _InsertPackageReception(ByVal tracking_number As String, ByVal carrier_name As String)
        Dim cmd As New MySqlCommand("INSERT INTO return_package_reception (tracking_number, carrier_name, reception_status, user_id, date_created) VALUES (@tracking_number, @carrier_name, 1, @user_id, NOW())")
        cmd.Parameters.AddWithValue("@tracking_number", tracking_number)
        cmd.Parameters.AddWithValue("@carrier_name", carrier_name)
        cmd.Parameters.AddWithValue("@user_id", _UserIdOrNull())
        _InsertUpdateData(cmd)
    End Sub

    ''' <summary>Records one packed order line with the tracking number it leaves with (m_order_shipping, open until a batch takes it).</summary>
    Public Sub _InsertOrderShipped(ByVal sale_order_id As Object, ByVal sale_order_detail_id As Object, ByVal product_id As Object, ByVal tracking_number As String,
                                   ByVal carrier_name As String, ByVal warehouse_id As Object)
        Dim cmd As New MySqlCommand("INSERT INTO m_order_shipping (sale_order_id, sale_order_detail_id, product_id, tracking_number, carrier_name, warehouse_id, batch, user_id, date_created) " &
                                    "VALUES (@sale_order_id, @sale_order_detail_id, @product_id, @tracking_number, @carrier_name, @warehouse_id, '0', @user_id, NOW())")
        cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        cmd.Parameters.AddWithValue("@sale_order_detail_id", sale_order_detail_id)
        cmd.Parameters.AddWithValue("@product_id", product_id)
        cmd.Parameters.AddWithValue("@tracking_number", tracking_number)
        cmd.Parameters.AddWithValue("@carrier_name", carrier_name)
        cmd.Parameters.AddWithValue("@warehouse_id", warehouse_id)
        cmd.Parameters.AddWithValue("@user_id", _UserIdOrNull())
        _InsertUpdateData(cmd)
    End Sub

    ''' <summary>A kit's components (P_kit_product_id, seller_sku, product_name, codebar, P_quantity per kit) with qty_available in the main warehouse's sellable locations.</summary>
    Public Function _getKitItems(ByVal product_id As Object) As DataSet
        Return _KitItems(product_id, ", (SELECT IFNULL(SUM(x.quantity), 0) FROM mu_v_product_to_location x WHERE x.product_id = k.kit_product_id AND x.warehouse_id = 1 AND x.location_type_id IN (1, 6)) AS qty_available")
    End Function

    ''' <summary>A kit's components as _getKitItems, without the stock column.</summary>
    Public Function _getKitItemsWoStock(ByVal product_id As Object) As DataSet
        Return _KitItems(product_id, "")
    End Function

    Private Function _KitItems(ByVal product_id As Object, ByVal stockColumn As String) As DataSet
        Dim cmd As New MySqlCommand("SELECT k.kit_id, k.product_id, k.kit_product_id AS P_kit_product_id, k.quantity AS P_quantity, p.seller_sku, p.product_name, p.codebar" & stockColumn &
                                    " FROM product_kit k JOIN product p ON p.product_id = k.kit_product_id WHERE k.product_id = @product_id ORDER BY k.kit_id")
        cmd.Parameters.AddWithValue("@product_id", product_id)
        Return _GetDataSet(cmd, "kit_items")
    End Function

    ''' <summary>True when the location holds at least this quantity of the product.</summary>
    Public Function _inStock(ByVal product_id As Object, ByVal location_id As Integer, ByVal quantity As Integer) As Boolean
        Dim cmd As New MySqlCommand("SELECT IFNULL(SUM(quantity), 0) FROM product_location WHERE product_id = @product_id AND location_id = @location_id")
        cmd.Parameters.AddWithValue("@product_id", product_id)
        cmd.Parameters.AddWithValue("@location_id", location_id)
        Return CInt(_execScalar(cmd)) >= quantity
    End Function

    ''' <summary>How many labels of this shipment type were created for the order (more than 1 = multiguia, merged to print).</summary>
    Public Function _isMultiguia(ByVal sale_order_id As Object, ByVal shipment_type As Integer) As Integer
        Dim cmd As New MySqlCommand("SELECT COUNT(*) FROM shipping_label_info WHERE sale_order_id = @sale_order_id AND shipment_type = @shipment_type")
        cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        cmd.Parameters.AddWithValue("@shipment_type", shipment_type)
        Return CInt(_execScalar(cmd))
    End Function

    ''' <summary>False while an automatic process is creating the order's label (status_create_shipping_label = 1).</summary>
    Public Function _CanCreateLabel(ByVal sale_order_id As Integer) As Boolean
        Dim cmd As New MySqlCommand("SELECT IFNULL(MAX(status_create_shipping_label), 0) FROM sale_order_header WHERE sale_order_id = @sale_order_id")
        cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        Return CInt(_execScalar(cmd)) = 0
    End Function

    ''' <summary>Empties the products' free-use column.</summary>
    Public Sub _CleanFreeColumn()
        _InsertUpdateData(New MySqlCommand("UPDATE product SET free_column = NULL WHERE free_column IS NOT NULL"))
    End Sub
End Module
