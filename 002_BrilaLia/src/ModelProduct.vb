Imports MySqlConnector

''' <summary>
''' Product catalogue rows (product), kit components (product_kit: product_id is the kit,
''' kit_product_id the component), product costs and the log of changes sent to marketplaces.
''' </summary>
Public Module ModelProduct

    ''' <summary>Parameters shared by the product insert and the full update (costs: cost_tax_exc = cost_tax_inc / 1.16).</summary>
    Private Function _ProductCommand(sql, product_name, product_type_id, supplier_sku, oem_sku, seller_sku, brand_id, codebar, upc, active, category_id,
                                     supplier_id, cost_tax_inc, default_price, v_weight, weight, height, length, width, user_id, package_quantity, avoid_packing_count,
                                     box_weight, box_height, box_length, box_width, box_quantity) As MySqlCommand
        ' The SQL text comes from the caller, and this function only binds the shared parameters.
        ' The insert and the update have to use exactly these parameter names.
        Dim cmd As New MySqlCommand(sql)
        ' values and names are parallel arrays: value i is bound to "@" & names(i). A new field
        ' must go at the same position in both arrays, or every later value binds to the wrong
        ' column. cost_tax_exc is derived rather than passed in: cost_tax_inc / 1.16, so 116.00
        ' gives 100.00.
        Dim values As Object() = {product_name, product_type_id, supplier_sku, oem_sku, seller_sku, brand_id, codebar, upc, active, category_id, supplier_id, cost_tax_inc,
                                  CDec(cost_tax_inc) / 1.16D, default_price, v_weight, weight, height, length, width, user_id, package_quantity, avoid_packing_count,
                                  box_weight, box_height, box_length, box_width, box_quantity}
        ' The names are column names, not argument names. supplier_sku binds to @reference and
        ' oem_sku binds to @partnumber.
        Dim names As String() = {"product_name", "product_type_id", "reference", "partnumber", "seller_sku", "brand_id", "codebar", "upc", "active", "category_id", "supplier_id",
                                 "cost_tax_inc", "cost_tax_exc", "default_price", "v_weight", "weight", "height", "length", "width", "user_id", "package_quantity",
                                 "avoid_packing_count", "box_weight", "box_height", "box_length", "box_width", "box_quantity"}
        For i = 0 To names.Length - 1
            ' If swaps Nothing for DBNull.Value, so a missing value is written as SQL NULL. Values
            ' that are already DBNull pass through unchanged.
            cmd.Parameters.AddWithValue("@" & names(i), If(values(i), DBNull.Value))
        Next
        Return cmd
    End Function

    ''' <summary>New product (supplier SKU in reference, OEM SKU in partnumber, brand in brand_id); its id, or 0 when the insert fails.</summary>
    Public Function _addProduct(product_name As String, product_type_id As String, supplier_sku As String, oem_sku As String, seller_sku As String, brand_id As String,
                                codebar As String, upc As String, active As String, category_id As Integer, supplier_id As Integer, cost_tax_inc As Decimal,
                                default_price As Decimal, p14 As String, v_weight As Decimal, weight As Decimal, height As Decimal, length As Decimal, width As Decimal,
                                user_id As Integer, p21 As String, p22 As String, p23 As String, p24 As String, package_quantity As Integer, avoid_packing_count As Integer,
                                box_weight As Decimal, box_height As Decimal, box_length As Decimal, box_width As Decimal, box_quantity As Integer) As Integer
        Try
            ' @cost_tax_inc appears twice in VALUES, so a new product's product_real_cost starts
            ' equal to its cost with tax. The trailing SELECT LAST_INSERT_ID() in the same command
            ' returns the new product_id.
            Dim cmd = _ProductCommand("INSERT INTO product (product_name, product_type_id, reference, partnumber, seller_sku, brand_id, codebar, upc, active, category_id, supplier_id, " &
                                      "cost_tax_inc, cost_tax_exc, product_real_cost, default_price, v_weight, weight, height, length, width, user_id, package_quantity, avoid_packing_count, " &
                                      "box_weight, box_height, box_length, box_width, box_quantity, date_add) VALUES (@product_name, @product_type_id, @reference, @partnumber, @seller_sku, " &
                                      "@brand_id, @codebar, @upc, @active, @category_id, @supplier_id, @cost_tax_inc, @cost_tax_exc, @cost_tax_inc, @default_price, @v_weight, @weight, " &
                                      "@height, @length, @width, @user_id, @package_quantity, @avoid_packing_count, @box_weight, @box_height, @box_length, @box_width, @box_quantity, NOW()); " &
                                      "SELECT LAST_INSERT_ID();",
                                      product_name, product_type_id, supplier_sku, oem_sku, seller_sku, brand_id, codebar, upc, active, category_id, supplier_id, cost_tax_inc,
                                      default_price, v_weight, weight, height, length, width, user_id, package_quantity, avoid_packing_count, box_weight, box_height, box_length,
                                      box_width, box_quantity)
            ' On any exception the message goes to the console and 0 comes back, so callers read 0
            ' as "not created".
            Return CInt(_execScalar(cmd))
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Return 0
        End Try
    End Function

    ''' <summary>Rewrites every field the product screen edits; the sale price (default_price) only when one is given.</summary>
    Public Sub _ProductFullUpdate(product_name As String, product_type_id As String, supplier_sku As String, oem_sku As String, seller_sku As String, brand_id As String,
                                  codebar As String, upc As String, active As Integer, category_id As Integer, supplier_id As Integer, cost_tax_inc As Decimal,
                                  default_price As Decimal, p14 As String, v_weight As Decimal, weight As Decimal, height As Decimal, length As Decimal, width As Decimal,
                                  user_id As Integer, product_id As Integer, p22 As String, p23 As String, p24 As String, is_kit As Integer, package_quantity As Integer,
                                  avoid_packing_count As Integer, box_weight As Decimal, box_height As Decimal, box_length As Decimal, box_width As Decimal, box_quantity As Integer)
        ' default_price keeps its stored value unless the new one is above 0. Example: a stored
        ' 250 with 0 passed stays 250, while 199 passed replaces it. product_real_cost is reset to
        ' the cost with tax on every full update.
        Dim cmd = _ProductCommand("UPDATE product SET product_name = @product_name, product_type_id = @product_type_id, reference = @reference, partnumber = @partnumber, " &
                                  "seller_sku = @seller_sku, brand_id = @brand_id, codebar = @codebar, upc = @upc, active = @active, category_id = @category_id, supplier_id = @supplier_id, " &
                                  "cost_tax_inc = @cost_tax_inc, cost_tax_exc = @cost_tax_exc, product_real_cost = @cost_tax_inc, default_price = IF(@default_price > 0, @default_price, default_price), " &
                                  "v_weight = @v_weight, weight = @weight, height = @height, length = @length, width = @width, is_kit = @is_kit, package_quantity = @package_quantity, " &
                                  "avoid_packing_count = @avoid_packing_count, box_weight = @box_weight, box_height = @box_height, box_length = @box_length, box_width = @box_width, " &
                                  "box_quantity = @box_quantity WHERE product_id = @product_id",
                                  product_name, product_type_id, supplier_sku, oem_sku, seller_sku, brand_id, codebar, upc, active, category_id, supplier_id, cost_tax_inc,
                                  default_price, v_weight, weight, height, length, width, user_id, package_quantity, avoid_packing_count, box_weight, box_height, box_length,
                                  box_width, box_quantity)
        ' @is_kit and @product_id are not among the shared names, so they are added after
        ' _ProductCommand returns. The WHERE clause depends on @product_id.
        cmd.Parameters.AddWithValue("@is_kit", is_kit)
        cmd.Parameters.AddWithValue("@product_id", product_id)
        _InsertUpdateData(cmd)
    End Sub

    ''' <summary>True when the component is already in the kit.</summary>
    Public Function _existKit(ByVal product_id As Integer, ByVal kit_product_id As Integer) As Boolean
        ' The pair order matters: product_id is the kit and kit_product_id is the component. The
        ' insert in _addKitProduct does not check for duplicates, so this is the check to run
        ' first.
        Dim cmd As New MySqlCommand("SELECT COUNT(*) FROM product_kit WHERE product_id = @product_id AND kit_product_id = @kit_product_id")
        cmd.Parameters.AddWithValue("@product_id", product_id)
        cmd.Parameters.AddWithValue("@kit_product_id", kit_product_id)
        Return CInt(_execScalar(cmd)) > 0
    End Function

    Public Sub _addKitProduct(ByVal product_id As Integer, ByVal kit_product_id As Integer, ByVal quantity As Integer)
        ' The user id is not an argument; it comes from ModelStock._StockUserId(), as it does in
        ' _updKitProduct.
        Dim cmd As New MySqlCommand("INSERT INTO product_kit (product_id, kit_product_id, quantity, user_id, date_created) VALUES (@product_id, @kit_product_id, @quantity, @user_id, NOW())")
        cmd.Parameters.AddWithValue("@product_id", product_id)
        cmd.Parameters.AddWithValue("@kit_product_id", kit_product_id)
        cmd.Parameters.AddWithValue("@quantity", quantity)
        cmd.Parameters.AddWithValue("@user_id", ModelStock._StockUserId())
        _InsertUpdateData(cmd)
    End Sub

    Public Sub _updKitProduct(ByVal kit_id As Integer, ByVal product_id As Integer, ByVal kit_product_id As Integer, ByVal quantity As Integer)
        ' The row is found by kit_id, whereas the add and delete methods find rows by the
        ' (product_id, kit_product_id) pair. This update can move the row to another kit or
        ' component, and _existKit is not consulted.
        Dim cmd As New MySqlCommand("UPDATE product_kit SET product_id = @product_id, kit_product_id = @kit_product_id, quantity = @quantity, user_id = @user_id WHERE kit_id = @kit_id")
        cmd.Parameters.AddWithValue("@product_id", product_id)
        cmd.Parameters.AddWithValue("@kit_product_id", kit_product_id)
        cmd.Parameters.AddWithValue("@quantity", quantity)
        cmd.Parameters.AddWithValue("@user_id", ModelStock._StockUserId())
        cmd.Parameters.AddWithValue("@kit_id", kit_id)
        _InsertUpdateData(cmd)
    End Sub

    Public Sub _delKitProduct(ByVal product_id As Integer, ByVal kit_product_id As Integer)
        ' Deletes by pair, so every row with this kit and component goes, duplicates included.
        Dim cmd As New MySqlCommand("DELETE FROM product_kit WHERE product_id = @product_id AND kit_product_id = @kit_product_id")
        cmd.Parameters.AddWithValue("@product_id", product_id)
        cmd.Parameters.AddWithValue("@kit_product_id", kit_product_id)
        _InsertUpdateData(cmd)
    End Sub

    ''' <summary>The cost of a pay note line becomes the product's cost: with tax, without tax, full cost, real cost and discount %.</summary>
    Public Sub _updProductCost(ByVal product_id As Integer, ByVal cost_tax_inc As Object, ByVal cost_tax_exc As Object, ByVal full_cost_tax_exc As Object,
                               ByVal product_real_cost As Object, ByVal discount As Object)
        ' full_cost_tax_inc is derived in SQL as full_cost_tax_exc × 1.16, so 100 gives 116. The
        ' other costs are stored exactly as passed; cost_tax_exc is not recomputed from
        ' cost_tax_inc the way _ProductCommand does it.
        Dim cmd As New MySqlCommand("UPDATE product SET cost_tax_inc = @cost_tax_inc, cost_tax_exc = @cost_tax_exc, full_cost_tax_exc = @full_cost_tax_exc, " &
                                    "full_cost_tax_inc = @full_cost_tax_exc * 1.16, product_real_cost = @product_real_cost, discount = @discount WHERE product_id = @product_id")
        ' CDec throws on DBNull or non-numeric text before _InsertUpdateData runs. Each of the
        ' four costs must therefore be convertible, or nothing is written.
        cmd.Parameters.AddWithValue("@cost_tax_inc", CDec(cost_tax_inc))
        cmd.Parameters.AddWithValue("@cost_tax_exc", CDec(cost_tax_exc))
        cmd.Parameters.AddWithValue("@full_cost_tax_exc", CDec(full_cost_tax_exc))
        cmd.Parameters.AddWithValue("@product_real_cost", CDec(product_real_cost))
        ' Discount is the only value that tolerates bad input: anything IsNumeric rejects,
        ' including Nothing, DBNull or empty text, is stored as 0.
        cmd.Parameters.AddWithValue("@discount", CDec(If(IsNumeric(discount), discount, 0)))
        cmd.Parameters.AddWithValue("@product_id", product_id)
        _InsertUpdateData(cmd)
    End Sub

    ''' <summary>What was sent for the product to a channel (source, e.g. 1 Mercado Libre) and what came back.</summary>
    Public Sub _ProductChangeLog(ByVal product_id As Integer, ByVal data As String, ByVal response As String, ByVal source As Integer, ByVal user_id As Object)
        Dim cmd As New MySqlCommand("INSERT INTO product_change_log (product_id, data, response, source, user_id, date_created) VALUES (@product_id, @data, @response, @source, @user_id, NOW())")
        cmd.Parameters.AddWithValue("@product_id", product_id)
        ' A Nothing data or response is stored as empty text rather than NULL.
        cmd.Parameters.AddWithValue("@data", If(data, ""))
        cmd.Parameters.AddWithValue("@response", If(response, ""))
        cmd.Parameters.AddWithValue("@source", source)
        ' A numeric user_id, whether a number or numeric text, is stored as an integer. Anything
        ' else, including Nothing or "", is stored as NULL.
        cmd.Parameters.AddWithValue("@user_id", If(IsNumeric(user_id), CObj(CInt(user_id)), DBNull.Value))
        _InsertUpdateData(cmd)
    End Sub
End Module
