''' <summary>
''' Checks ModelMain's database helpers and one stored procedure against a live database. A request
''' track is written through _addRequestTrack with its password element masked to ****. It is then
''' read back by _GetDataSet, _GetDataTable and _execScalar, all keyed by a random sale id so rows
''' left by earlier runs are not matched. A failing statement gives Nothing from a reader but throws
''' from _InsertUpdateData. _ScrapBetween is checked on its own, and SP_Insert_Nex_Folio is checked
''' for numbering folios per series.
''' </summary>
Public Class ModelMainTests

    <Fact>
    Public Sub A_request_track_is_written_masked_and_read_back_by_every_reader()
        ' A random nine-digit id keeps every later WHERE clause on this run's row, since nothing
        ' here deletes it.
        Dim sale = New Random().Next(100000000, 999999999).ToString()
        ModelMain._addRequestTrack("<user>a</user><password>secret</password>", "respuesta", "7", sale, "prueba")

        Dim cmd As New MySqlCommand("SELECT request_str, response_str FROM pcg_request WHERE sale_order_id = @s")
        cmd.Parameters.AddWithValue("@s", sale)
        Dim ds = ModelMain._GetDataSet(cmd, "pcg_request")
        Assert.Equal("<user>a</user><password>****</password>", ds.Tables("pcg_request").Rows(0)("request_str"))

        cmd = New MySqlCommand("SELECT response_str FROM pcg_request WHERE sale_order_id = @s")
        cmd.Parameters.AddWithValue("@s", sale)
        Assert.Equal("respuesta", ModelMain._GetDataTable(cmd).Rows(0)(0))

        cmd = New MySqlCommand("SELECT COUNT(*) FROM pcg_request WHERE sale_order_id = @s AND purchase_order_id = '7'")
        cmd.Parameters.AddWithValue("@s", sale)
        Assert.Equal(1L, Convert.ToInt64(ModelMain._execScalar(cmd)))
    End Sub

    <Fact>
    Public Sub A_failing_statement_gives_Nothing_to_readers_and_an_error_to_writers()
        Assert.Null(ModelMain._GetDataTable(New MySqlCommand("SELECT * FROM no_such_table")))
        Assert.ThrowsAny(Of MySqlException)(Sub() ModelMain._InsertUpdateData(New MySqlCommand("INSERT INTO no_such_table VALUES (1)")))
    End Sub

    <Fact>
    Public Sub ScrapBetween_takes_the_id_out_of_an_autocomplete_entry()
        Assert.Equal("1024", ModelMain._ScrapBetween("SKU-9 *1024 - Audifonos", "*", " -"))
        ' When neither marker is in the text the expected result is an empty string, not Nothing.
        Assert.Equal("", ModelMain._ScrapBetween("sin marca", "*", " -"))
    End Sub
End Class

Public Class ProcedureTests

    <Fact>
    Public Sub Folios_of_one_series_are_numbered_in_turn_and_each_series_on_its_own()
        ' As BitacoraFacturacionListo asks for the next folio of its series.
        Dim serie = "T" & New Random().Next(100000, 999999).ToString()
        ' A fresh random series starts at 1 and then counts up. Adding "B" names another series
        ' with its own counter, so that one starts at 1 again.
        Dim nextFolio = Function(s As String)
                            Dim cmd As New MySqlCommand("call SP_Insert_Nex_Folio(@serie, 27,7);")
                            cmd.Parameters.AddWithValue("@serie", s)
                            Return Convert.ToInt32(ModelMain._execScalar(cmd))
                        End Function
        Assert.Equal(1, nextFolio(serie))
        Assert.Equal(2, nextFolio(serie))
        Assert.Equal(1, nextFolio(serie & "B"))
    End Sub
End Class
