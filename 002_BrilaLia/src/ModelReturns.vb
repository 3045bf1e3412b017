Imports MySqlConnector

''' <summary>Customer returns (table `return`, read back through mu_v_returninfo).</summary>
Public Module ModelReturns

    ''' <summary>The logged-in user's id (ds_userinfo), or DBNull before anyone logged in.</summary>
    Friend Function _UserIdOrNull() As Object
        ' Any of the three empty cases yields DBNull, so inserts and updates made before login
        ' store NULL in the user column instead of failing.
        If ds_userinfo Is Nothing OrElse ds_userinfo.Tables.Count = 0 OrElse ds_userinfo.Tables(0).Rows.Count = 0 Then Return DBNull.Value
        ' The first row of the first table is taken as the current user.
        Return ds_userinfo.Tables(0).Rows(0)("user_id")
    End Function

    ''' <summary>Registers one returned product and gives back its id_return.</summary>
    Public Function _addReturn(ByVal product_id As Integer, ByVal seller_sku As String, ByVal reference_order_number As String, ByVal channel_id As Integer,
                               ByVal tracking_number As String, ByVal carrier_id As Integer, ByVal return_status_id As Integer, ByVal reason_id As Integer,
                               ByVal merchandise_state_id As Integer, ByVal quantity As Integer, ByVal comments As String, ByVal sale_order_id As Object) As Integer
        ' The table name is in backticks because RETURN is a reserved word in MySQL. The status
        ' goes to current_status, and the final SELECT returns the new row's id.
        Dim cmd As New MySqlCommand("INSERT INTO `return` (sale_order_id, product_id, seller_sku, reference_order_number, channel_id, tracking_number, carrier_id, current_status, reason_id, merchandise_state_id, quantity, comments, user_id, date_created) " &
                                    "VALUES (@sale_order_id, @product_id, @seller_sku, @reference_order_number, @channel_id, @tracking_number, @carrier_id, @status, @reason_id, @merchandise_state_id, @quantity, @comments, @user_id, NOW()); SELECT LAST_INSERT_ID();")
        ' Nothing becomes NULL, so a return not linked to a sale order is stored without one. A
        ' DBNull passes through unchanged.
        cmd.Parameters.AddWithValue("@sale_order_id", If(sale_order_id, DBNull.Value))
        cmd.Parameters.AddWithValue("@product_id", product_id)
        cmd.Parameters.AddWithValue("@seller_sku", seller_sku)
        cmd.Parameters.AddWithValue("@reference_order_number", reference_order_number)
        cmd.Parameters.AddWithValue("@channel_id", channel_id)
        cmd.Parameters.AddWithValue("@tracking_number", tracking_number)
        cmd.Parameters.AddWithValue("@carrier_id", carrier_id)
        cmd.Parameters.AddWithValue("@status", return_status_id)
        cmd.Parameters.AddWithValue("@reason_id", reason_id)
        cmd.Parameters.AddWithValue("@merchandise_state_id", merchandise_state_id)
        cmd.Parameters.AddWithValue("@quantity", quantity)
        cmd.Parameters.AddWithValue("@comments", comments)
        ' NULL when no one has logged in.
        cmd.Parameters.AddWithValue("@user_id", _UserIdOrNull())
        Return CInt(_execScalar(cmd))
    End Function

    ''' <summary>Rewrites an existing return from the edit screen; a location id of 0 keeps the stored location.</summary>
    Public Sub _updReturn(ByVal return_id As Integer, ByVal product_id As Integer, ByVal seller_sku As String, ByVal reference_order_number As String, ByVal channel_id As Integer,
                          ByVal tracking_number As String, ByVal carrier_id As Integer, ByVal return_status_id As Integer, ByVal reason_id As Integer,
                          ByVal merchandise_state_id As Integer, ByVal quantity As Integer, ByVal comments As String, ByVal location_id As Integer)
        ' Every edit also records the current user as processing_by and the time as
        ' date_processing. sale_order_id is not in the SET list, so the link set at insert stays.
        Dim cmd As New MySqlCommand("UPDATE `return` SET product_id = @product_id, seller_sku = @seller_sku, reference_order_number = @reference_order_number, channel_id = @channel_id, " &
                                    "tracking_number = @tracking_number, carrier_id = @carrier_id, current_status = @status, reason_id = @reason_id, merchandise_state_id = @merchandise_state_id, " &
                                    "quantity = @quantity, comments = @comments, location_id = IF(@location_id = 0, location_id, @location_id), processing_by = @user_id, date_processing = NOW() WHERE id_return = @id_return")
        cmd.Parameters.AddWithValue("@id_return", return_id)
        cmd.Parameters.AddWithValue("@product_id", product_id)
        cmd.Parameters.AddWithValue("@seller_sku", seller_sku)
        cmd.Parameters.AddWithValue("@reference_order_number", reference_order_number)
        cmd.Parameters.AddWithValue("@channel_id", channel_id)
        cmd.Parameters.AddWithValue("@tracking_number", tracking_number)
        cmd.Parameters.AddWithValue("@carrier_id", carrier_id)
        cmd.Parameters.AddWithValue("@status", return_status_id)
        cmd.Parameters.AddWithValue("@reason_id", reason_id)
        cmd.Parameters.AddWithValue("@merchandise_state_id", merchandise_state_id)
        cmd.Parameters.AddWithValue("@quantity", quantity)
        cmd.Parameters.AddWithValue("@comments", comments)
        cmd.Parameters.AddWithValue("@location_id", location_id)
        cmd.Parameters.AddWithValue("@user_id", _UserIdOrNull())
        _InsertUpdateData(cmd)
    End Sub

    ''' <summary>Moves a return to a new status (5 into stock, 3 back to supplier, 4 refurbish).</summary>
    Public Sub _updReturnStatus(ByVal return_status_id As Integer, ByVal return_id As Integer)
        ' Only the status changes, but the processing user and time are stamped again, so they
        ' always show the last status change.
        Dim cmd As New MySqlCommand("UPDATE `return` SET current_status = @status, processing_by = @user_id, date_processing = NOW() WHERE id_return = @id_return")
        cmd.Parameters.AddWithValue("@status", return_status_id)
        cmd.Parameters.AddWithValue("@id_return", return_id)
        cmd.Parameters.AddWithValue("@user_id", _UserIdOrNull())
        _InsertUpdateData(cmd)
    End Sub

    ''' <summary>True when a return with this tracking number is already registered.</summary>
    Public Function _CountTrackingNumber(ByVal tracking_number As String) As Boolean
        ' Counts returns in every status, so a tracking number that was already processed still
        ' counts as registered. An empty tracking number matches every return stored with an empty
        ' one.
        Dim cmd As New MySqlCommand("SELECT COUNT(*) FROM `return` WHERE tracking_number = @tracking_number")
        cmd.Parameters.AddWithValue("@tracking_number", tracking_number)
        Return CInt(_execScalar(cmd)) > 0
    End Function
End Module
