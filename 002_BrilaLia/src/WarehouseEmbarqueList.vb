Imports MySqlConnector

''' <summary>
''' The shipment manifests made by WarehouseEmbarque, one row per batch; a double click opens the
''' batch in WarehouseEmbarqueDetalle.
''' </summary>
Public Class WarehouseEmbarqueList
    ''' <summary>Batches started between the two dates; a text finds the batch by its name or by one of its tracking numbers.</summary>
    Public Overrides Sub _Search()
        Dim cmd As New MySqlCommand
        cmd.CommandText = "SELECT E.batch, C.carrier_name, A.warehouse_name, U.user_name, MIN(E.date_created) AS date_created, MAX(E.date_printed) AS date_printed, " &
            "COUNT(E.id) AS total, COUNT(E.date_sync) AS sincronizados " &
            "FROM shipment_manifest E JOIN carrier C ON E.carrier_id = C.carrier_id JOIN `user` U ON E.user_id = U.user_id " &
            "JOIN warehouse A ON E.warehouse_id = A.warehouse_id WHERE E.date_created >= @d1 AND E.date_created < @d2"
        If SearchTxt.Text.Trim <> "" Then
            cmd.CommandText += " AND E.batch IN (SELECT batch FROM shipment_manifest WHERE batch LIKE @l OR tracking_number = @s)"
            cmd.Parameters.AddWithValue("@s", SearchTxt.Text.Trim)
            cmd.Parameters.AddWithValue("@l", "%" & SearchTxt.Text.Trim & "%")
        End If
        cmd.CommandText += " GROUP BY E.batch, C.carrier_name, A.warehouse_name, U.user_name ORDER BY date_created DESC"
        cmd.Parameters.AddWithValue("@d1", DateTimePicker1.Value.Date)
        cmd.Parameters.AddWithValue("@d2", DateTimePicker2.Value.Date.AddDays(1))
        _FillList(DataGridView1, GroupBox2, cmd)
    End Sub

    ''' <summary>Opens the batch of the given grid row in its detail screen, in the window that holds this list.</summary>
    Public Function _OpenBatch(row As Integer) As WarehouseEmbarqueDetalle
        Dim r As DataGridViewRow = DataGridView1.Rows(row)
        Dim f As New WarehouseEmbarqueDetalle With {.Batch = r.Cells("batch").Value.ToString, .Total = CInt(r.Cells("total").Value),
            .Sincronizados = CInt(r.Cells("sincronizados").Value), .EsEmbarque = True, .MdiParent = MdiParent}
        f.Show()
        Return f
    End Function

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex >= 0 Then _OpenBatch(e.RowIndex)
    End Sub
End Class
