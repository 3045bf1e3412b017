Imports MySqlConnector

''' <summary>Physical inventory counts: one header per folio/count, one line per location and product.</summary>
Public Module ModelCapture

    ''' <summary>Saves a count header and gives back its Capture_ID, or 0 when it could not be saved.</summary>
    Public Function _addCaptureHeader(ByVal warehouse_id As Integer, ByVal inventory_id As Integer, ByVal zone_id As Integer, ByVal pasillo As String, ByVal team_id As Integer,
                                      ByVal folio As String, ByVal conteo As String, ByVal comentario As String, ByVal user_id As Integer) As Integer
        ' Any failure, such as connection, constraint or conversion, is caught and only written to
        ' the console. A returned 0 therefore means no header exists, and no lines can be attached
        ' to it.
        Try
            ' The insert and SELECT LAST_INSERT_ID() run in one command on one connection. That is
            ' what lets the scalar be the id of this insert and not of another session's.
            Dim cmd As New MySqlCommand("INSERT INTO inventories_capture_header (warehouse_id, inventoryId, ZoneId, pasillo, teamId, folio, conteo, comentario, user_id, date_created) " &
                                        "VALUES (@warehouse_id, @inventoryId, @ZoneId, @pasillo, @teamId, @folio, @conteo, @comentario, @user_id, NOW()); SELECT LAST_INSERT_ID();")
            cmd.Parameters.AddWithValue("@warehouse_id", warehouse_id)
            cmd.Parameters.AddWithValue("@inventoryId", inventory_id)
            cmd.Parameters.AddWithValue("@ZoneId", zone_id)
            cmd.Parameters.AddWithValue("@pasillo", pasillo)
            cmd.Parameters.AddWithValue("@teamId", team_id)
            cmd.Parameters.AddWithValue("@folio", folio)
            ' conteo arrives as text and Val reads its leading number. "2" gives 2, "2a" also
            ' gives 2, and text with no leading digits gives 0.
            cmd.Parameters.AddWithValue("@conteo", Val(conteo))
            cmd.Parameters.AddWithValue("@comentario", comentario)
            cmd.Parameters.AddWithValue("@user_id", user_id)
            Return CInt(_execScalar(cmd))
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Each line carries the Capture_ID that _addCaptureHeader returned. Unlike the header insert,
    ''' a failure here is not caught and reaches the caller.
    ''' </summary>
    Public Sub _addCaptureRow(ByVal capture_id As Integer, ByVal inventories_location_id As Integer, ByVal product_id As Integer, ByVal total As Integer, ByVal user_id As Integer)
        Dim cmd As New MySqlCommand("INSERT INTO inventories_capture_detail (Capture_ID, inventories_location_id, product_id, total, user_id, date_created) VALUES (@Capture_ID, @location_id, @product_id, @total, @user_id, NOW())")
        cmd.Parameters.AddWithValue("@Capture_ID", capture_id)
        cmd.Parameters.AddWithValue("@location_id", inventories_location_id)
        cmd.Parameters.AddWithValue("@product_id", product_id)
        cmd.Parameters.AddWithValue("@total", total)
        cmd.Parameters.AddWithValue("@user_id", user_id)
        _InsertUpdateData(cmd)
    End Sub
End Module
