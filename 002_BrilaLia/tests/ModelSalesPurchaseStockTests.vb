Imports MySqlConnector

''' <summary>
''' Stock moves, purchase order reception, sale line status and kits, through ModelStock, ModelPurchase,
''' ModelSales and ModelProduct in the order the screens call them. Each test makes its own rows.
''' </summary>
Public Class ModelSalesPurchaseStockTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own tag and its rows do not
    ''' collide.
    ''' </summary>
    Private ReadOnly tag As String = "MSP" & Guid.NewGuid().ToString("N").Substring(0, 10)

    Private Shared Function Scalar(sql As String, ParamArray values() As Object) As Object
        Dim cmd As New MySqlCommand(sql)
        For i = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, values(i))
        Next
        Return ModelMain._execScalar(cmd)
    End Function

    Private Function NewProduct(suffix As String) As Integer
        ' The INSERT gives no result set, so the scalar is the new product id from LAST_INSERT_ID
        ' on the same connection.
        Return CInt(Scalar("INSERT INTO product (product_name, seller_sku, cost_tax_inc, cost_tax_exc, active) VALUES ('Prueba modelos', @p0, 58, 50, 1); SELECT LAST_INSERT_ID()", tag & suffix))
    End Function

    <Fact>
    Public Sub A_stock_update_moves_the_quantity_at_the_location_and_writes_its_stock_move()
        Dim product = NewProduct("S")
        ' Type 1 brings 8 units into location 398 from 3.
        Assert.True(ModelStock._ProductStockUpdate(product, 8, 1, tag, "1", 3, 398))          ' entrada compra
        ' Type 3 takes 3 units out of 398 into 18, so 8 − 3 leaves 5. The stock move records 8 as
        ' inv_inicial and 5 as inv_final.
        Assert.True(ModelStock._ProductStockUpdate(product, 3, 3, 4711, 9, 398, 18))          ' venta: sale de 398

        Assert.Equal(5, CInt(Scalar("SELECT quantity FROM product_location WHERE product_id = @p0 AND location_id = 398", product)))
        Assert.Equal("398|18|3|8|5", CStr(Scalar("SELECT CONCAT_WS('|', source_location_id, destination_location_id, quantity, inv_inicial, inv_final) FROM stock_move " &
                                                "WHERE product_id = @p0 AND move_type_id = 3 AND source = '4711'", product)))
        ' Type 4 does not subtract 2. It sets the count at 398 to 2, taking it from 5 down to 2.
        Assert.True(ModelStock._ProductStockUpdate(product, 2, 4, "0", "conteo", 398, 398))   ' ajuste: la existencia queda en 2
        Assert.Equal(2, CInt(Scalar("SELECT quantity FROM product_location WHERE product_id = @p0 AND location_id = 398", product)))
    End Sub

    <Fact>
    Public Sub A_purchase_reception_sets_line_and_order_status_and_the_average_cost()
        Dim full = NewProduct("F"), part = NewProduct("P")
        ' Ten units already stocked at location 4 with an average cost of 40 dated a day back give
        ' the receipt an existing cost to average with.
        Scalar("INSERT INTO product_location (product_id, location_id, quantity) VALUES (@p0, 4, 10)", full)
        Scalar("INSERT INTO product_avg_cost (product_id, avg_cost, date_created) VALUES (@p0, 40, NOW() - INTERVAL 1 DAY)", full)
        Dim supplier = CInt(Scalar("INSERT INTO supplier (supplier_name, active) VALUES (@p0, 1); SELECT LAST_INSERT_ID()", tag))
        Dim po = ModelPurchase._addPurchaseOderHeader("1", 928D, 800D, supplier, tag, "", "1", "Contado", "2030-01-02 10:00:00", "")
        ModelPurchase._addPurchaseOrderRow(10, "69.6", "60", "1", po, full, 0, "", "", 0D, 1)
        ModelPurchase._addPurchaseOrderRow(5, "34.8", "30", "1", po, part, 0, "", "", 0D, 1)
        ' The header and rows are both set to status 6 before reception, in the order the screens
        ' do it.
        ModelPurchase._updPurchaseOrderHeaderStatus(po, 6)
        ModelPurchase._updPurchaseOrderRowStatus(po, 6)

        ' WarehousePurchaseOrderForm "Recibir": average cost, stock into the picked location, line status, then the order
        For Each line In {(full, 10, 10, "60"), (part, 5, 2, "30")}
            Dim pod = CInt(Scalar("SELECT purchase_order_detail_id FROM purchase_order_detail WHERE purchase_order_id = @p0 AND product_id = @p1", po, line.Item1))
            ' The average cost is updated before the stock moves. The expected 50 is (10 × 40 + 10
            ' × 60) / 20.
            Dim cmd As New MySqlCommand("CALL SP_AverageCalculatorCost_Product_Nac(@product_id,@quantity_rec,@unit_cost_rec)")
            cmd.Parameters.AddWithValue("@product_id", line.Item1)
            cmd.Parameters.AddWithValue("@quantity_rec", line.Item3)
            cmd.Parameters.AddWithValue("@unit_cost_rec", line.Item4)
            ModelMain._InsertUpdateData(cmd)
            ModelStock._ProductStockUpdate(line.Item1, line.Item3, 1, po, pod, 3, 398)
            ' A fully received line gets status 2 and keeps its cost as the invoice amount. A
            ' short line gets status 3 with "0".
            If line.Item2 = line.Item3 Then
                ModelPurchase._updReceptionPurchaseOrderRowStatus(po, pod, 2, line.Item3, "FAC-" & tag, line.Item4)
            Else
                ModelPurchase._updReceptionPurchaseOrderRowStatus(po, pod, 3, line.Item3, "FAC-" & tag, "0")
            End If
        Next
        ' Status 3 on the header is what the view reports as "Recibida incompleta", as asserted
        ' below.
        ModelPurchase._updPurchaseOrderHeaderStatus(po, 3)

        Assert.Equal("2|10|60.0000|FAC-" & tag, CStr(Scalar("SELECT CONCAT_WS('|', purchase_order_status_id, quantity_rec, invoice_amount, invoice_nbr) FROM purchase_order_detail WHERE purchase_order_id = @p0 AND product_id = @p1", po, full)))
        Assert.Equal("3|2", CStr(Scalar("SELECT CONCAT_WS('|', purchase_order_status_id, quantity_rec) FROM purchase_order_detail WHERE purchase_order_id = @p0 AND product_id = @p1", po, part)))
        Assert.Equal("Recibida incompleta", CStr(Scalar("SELECT status_name FROM mu_v_getPurchaseOrderHeaderByID WHERE purchase_order_id = @p0", po)))
        Assert.Equal(50D, CDec(Scalar("SELECT product_avg_cost FROM v_getProductListFull_2 WHERE product_id = @p0", full)))
        ' The 10 received units land at 398, while the earlier 10 at location 4 are not counted
        ' here.
        Assert.Equal(10, CInt(Scalar("SELECT quantity FROM product_location WHERE product_id = @p0 AND location_id = 398", full)))
    End Sub

    <Fact>
    Public Sub A_sale_line_status_change_is_kept_with_its_history()
        Dim product = NewProduct("V")
        ' The header call also writes billing info. The test reads back the recipient as first and
        ' last name, plus the document number, from a join.
        Dim so = ModelSales._addSaleOrderHeader(120, 1, 1, 1, 40, 232D, 200D, 116D, 100D, "Maria", "Calle 1", "", "BOGOTA, D.C.", "11001", "3001234567", "m@correo.local", "0",
                                                "", tag, 0, 1, tag, "CO", "Bogota", "123456", "Centro", "31", "Lopez", "", "")
        ModelSales._addSaleOrderDetail(so, product.ToString, "2", "116", "100", "58", "50", 1, "---")
        Dim sod = CInt(Scalar("SELECT sale_order_detail_id FROM sale_order_detail WHERE sale_order_id = @p0", so))

        ' The status change sets the line and adds one tracking row for the same order, line and
        ' status.
        ModelSales._updSaleOrderStatus(so, sod, 6)

        Assert.Equal(6, CInt(Scalar("SELECT sale_order_status_id FROM sale_order_detail WHERE sale_order_detail_id = @p0", sod)))
        Assert.Equal(1L, Convert.ToInt64(Scalar("SELECT COUNT(*) FROM sale_order_tracking WHERE sale_order_id = @p0 AND sale_order_detail_id = @p1 AND sale_order_status_id = 6", so, sod)))
        Assert.Equal("Maria Lopez|123456", CStr(Scalar("SELECT CONCAT_WS('|', h.shipping_recipient, b.doc_number) FROM sale_order_header h JOIN sale_order_billing_info b ON b.sale_order_id = h.sale_order_id WHERE h.sale_order_id = @p0", so)))
    End Sub

    <Fact>
    Public Sub A_kit_component_is_added_once_and_deleted()
        Dim kit = NewProduct("K"), component = NewProduct("C")
        ' The pair must be absent first, so the later True proves _addKitProduct created it.
        Assert.False(ModelProduct._existKit(kit, component))

        ModelProduct._addKitProduct(kit, component, 2)

        Assert.True(ModelProduct._existKit(kit, component))
        Assert.Equal(2, CInt(Scalar("SELECT quantity FROM product_kit WHERE product_id = @p0 AND kit_product_id = @p1", kit, component)))
        ' After the delete, _existKit is False again, so no row for the pair remains.
        ModelProduct._delKitProduct(kit, component)
        Assert.False(ModelProduct._existKit(kit, component))
    End Sub
End Class
