Imports MySqlConnector

''' <summary>
''' Stock on hand per product and location (product_location) and the stock_move rows that
''' WarehouseStockMoves lists. Move types (move_type): 1 entrada compra, 2 traspaso, 3 venta,
''' 4 ajuste, 5 entrada devolucion.
''' </summary>
Public Module ModelStock

    ''' <summary>The logged-in user's id (ds_userinfo), or DBNull before anyone logged in.</summary>
    Friend Function _StockUserId() As Object
        If ds_userinfo Is Nothing OrElse ds_userinfo.Tables.Count = 0 OrElse ds_userinfo.Tables(0).Rows.Count = 0 Then Return DBNull.Value
        Return ds_userinfo.Tables(0).Rows(0)("user_id")
    End Function

    Private Function _StockAt(ByVal product_id As Object, ByVal location_id As Integer) As Integer
        Dim cmd As New MySqlCommand("SELECT IFNULL(SUM(quantity), 0) FROM product_location WHERE product_id = @product_id AND location_id = @location_id")
        cmd.Parameters.AddWithValue("@product_id", product_id)
        cmd.Parameters.AddWithValue("@location_id", location_id)
        Return CInt(_execScalar(cmd))
    End Function

    ''' <summary>Adds delta (negative takes out) to the product's stock at the location.</summary>
    Private Sub _AddStockAt(ByVal product_id As Object, ByVal location_id As Integer, ByVal delta As Integer)
        Dim cmd As New MySqlCommand("INSERT INTO product_location (product_id, location_id, quantity) VALUES (@product_id, @location_id, @delta) " &
                                    "ON DUPLICATE KEY UPDATE quantity = quantity + @delta")
        cmd.Parameters.AddWithValue("@product_id", product_id)
        cmd.Parameters.AddWithValue("@location_id", location_id)
        cmd.Parameters.AddWithValue("@delta", delta)
        _InsertUpdateData(cmd)
    End Sub

    ''' <summary>Writes the stock_move row: stock at the location before/after, stock over all locations after, current average cost.</summary>
    Private Sub _addStockMove(ByVal product_id As Object, ByVal source As Object, ByVal source_location_id As Integer, ByVal destination_location_id As Integer,
                              ByVal quantity As Integer, ByVal move_type_id As Integer, ByVal comments As Object, ByVal inv_inicial As Integer, ByVal inv_final As Integer)
        Dim cmd As New MySqlCommand("INSERT INTO stock_move (product_id, source, source_location_id, destination_location_id, quantity, move_type_id, status_id, comments, " &
                                    "inv_inicial, inv_final, inv_global, balance, cpp1, user_id, date_created) VALUES (@product_id, @source, @source_location_id, @destination_location_id, " &
                                    "@quantity, @move_type_id, 1, @comments, @inv_inicial, @inv_final, (SELECT IFNULL(SUM(quantity), 0) FROM product_location WHERE product_id = @product_id), @inv_final, " &
                                    "(SELECT avg_cost FROM product_avg_cost WHERE product_id = @product_id ORDER BY date_created DESC, id DESC LIMIT 1), @user_id, NOW())")
        cmd.Parameters.AddWithValue("@product_id", product_id)
        cmd.Parameters.AddWithValue("@source", CStr(If(source, "")))
        cmd.Parameters.AddWithValue("@source_location_id", source_location_id)
        cmd.Parameters.AddWithValue("@destination_location_id", destination_location_id)
        cmd.Parameters.AddWithValue("@quantity", quantity)
        cmd.Parameters.AddWithValue("@move_type_id", move_type_id)
        cmd.Parameters.AddWithValue("@comments", CStr(If(comments, "")))
        cmd.Parameters.AddWithValue("@inv_inicial", inv_inicial)
        cmd.Parameters.AddWithValue("@inv_final", inv_final)
        cmd.Parameters.AddWithValue("@user_id", _StockUserId())
        _InsertUpdateData(cmd)
    End Sub

    ''' <summary>
    ''' Moves stock and records the move. Entries (1 compra, 5 devolucion) add the quantity at the
    ''' destination (the source location is the supplier/customer side); a sale (3) takes it out of the
    ''' source location; an adjustment (4, same location twice) leaves the quantity as the new stock
    ''' on hand there; any other type (2 traspaso) takes it out of the source and puts it at the
    ''' destination. source is the document (purchase/sale order, return, batch) and detail the line
    ''' id or the comment. False when it fails.
    ''' </summary>
    Public Function _ProductStockUpdate(ByVal product_id As Object, ByVal quantity As Object, ByVal move_type_id As Integer, ByVal source As Object, ByVal detail As Object,
                                        ByVal source_location_id As Integer, ByVal destination_location_id As Integer) As Boolean
        Try
            Dim qty As Integer = CInt(quantity)
            Dim location_id As Integer = If(move_type_id = 3, source_location_id, destination_location_id)
            Dim before As Integer = _StockAt(product_id, location_id)
            Dim moved As Integer = If(move_type_id = 4, qty - before, If(move_type_id = 3, -qty, qty))
            If move_type_id <> 1 AndAlso move_type_id <> 3 AndAlso move_type_id <> 4 AndAlso move_type_id <> 5 AndAlso source_location_id <> destination_location_id Then
                _AddStockAt(product_id, source_location_id, -qty)
            End If
            _AddStockAt(product_id, location_id, moved)
            _addStockMove(product_id, source, source_location_id, destination_location_id, If(move_type_id = 4, moved, qty), move_type_id, detail, before, before + moved)
            Return True
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Corrects the stock a document (source, e.g. a purchase order) brought in: the quantity that
    ''' its earlier moves of this product (entries and adjustments of this type) put in stock becomes
    ''' quantity; the difference is applied at the destination location and recorded. False when it fails.
    ''' </summary>
    Public Function _ProductStockAdjust(ByVal product_id As Object, ByVal source_location_id As Integer, ByVal destination_location_id As Integer, ByVal move_type_id As Integer,
                                        ByVal quantity As Integer, ByVal source As Object, ByVal comments As String) As Boolean
        Try
            Dim cmd As New MySqlCommand("SELECT IFNULL(SUM(quantity), 0) FROM stock_move WHERE product_id = @product_id AND source = @source AND move_type_id IN (1, @move_type_id)")
            cmd.Parameters.AddWithValue("@product_id", product_id)
            cmd.Parameters.AddWithValue("@source", CStr(source))
            cmd.Parameters.AddWithValue("@move_type_id", move_type_id)
            Dim delta As Integer = quantity - CInt(_execScalar(cmd))
            Dim before As Integer = _StockAt(product_id, destination_location_id)
            _AddStockAt(product_id, destination_location_id, delta)
            _addStockMove(product_id, source, source_location_id, destination_location_id, delta, move_type_id, comments, before, before + delta)
            Return True
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Keeps the corrected invoice cost (and invoice number, when one is given) on the purchase line
    ''' after SP_AverageCalculatorCost_Product_Int moved the average cost by it, so the next
    ''' correction starts from this cost.
    ''' </summary>
    Public Sub _cost_Avg_Update_Int(ByVal purchase_order_detail_id As Object, ByVal invoice_nbr As String, ByVal invoice_cost As Object)
        Dim cmd As New MySqlCommand("UPDATE purchase_order_detail SET invoice_amount = @invoice_amount, invoice_nbr = IF(@invoice_nbr = '', invoice_nbr, @invoice_nbr) " &
                                    "WHERE purchase_order_detail_id = @purchase_order_detail_id")
        cmd.Parameters.AddWithValue("@invoice_amount", CDec(invoice_cost))
        cmd.Parameters.AddWithValue("@invoice_nbr", If(invoice_nbr, ""))
        cmd.Parameters.AddWithValue("@purchase_order_detail_id", purchase_order_detail_id)
        _InsertUpdateData(cmd)
    End Sub
End Module
