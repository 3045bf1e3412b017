Imports MySqlConnector
Imports RestSharp

''' <summary>
''' Data helpers every screen uses: each one opens its own connection to the merchantu database
''' (connection string "merchantu" in the program's App.config), runs the command the caller built
''' and closes the connection.
''' </summary>
Public Module ModelMain

    Public ReadOnly Property _ConnectionString As String
        Get
            Return Configuration.ConfigurationManager.ConnectionStrings("merchantu").ConnectionString
        End Get
    End Property

    Public Function _GetDataSet(ByVal cmd As MySqlCommand, Optional ByVal name As String = "Table") As DataSet
        Dim ds As New DataSet
        Using cn As New MySqlConnection(_ConnectionString)
            cmd.Connection = cn
            cn.Open()
            Using da As New MySqlDataAdapter(cmd)
                da.Fill(ds, If(String.IsNullOrEmpty(name), "Table", name))
            End Using
        End Using
        Return ds
    End Function

    ''' <summary>The first result table, or Nothing when the statement fails.</summary>
    Public Function _GetDataTable(ByVal cmd As MySqlCommand) As DataTable
        Try
            Return _GetDataSet(cmd).Tables(0)
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Return Nothing
        End Try
    End Function

    Public Sub _InsertUpdateData(ByVal cmd As MySqlCommand)
        Using cn As New MySqlConnection(_ConnectionString)
            cmd.Connection = cn
            cn.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Function _execScalar(ByVal cmd As MySqlCommand) As Object
        Using cn As New MySqlConnection(_ConnectionString)
            cmd.Connection = cn
            cn.Open()
            Dim value = cmd.ExecuteScalar()
            Return If(value Is DBNull.Value, Nothing, value)
        End Using
    End Function

    ''' <summary>Keeps a request sent to an outside service and its answer in pcg_request.</summary>
    Public Sub _addRequestTrack(ByVal request_str, ByVal response_str, ByVal purchase_order_id, ByVal sale_order_id, ByVal source)
        Dim sql As New MySqlCommand
        sql.CommandText = "INSERT INTO `pcg_request` (`request_str`, `response_str` , `purchase_order_id`, `sale_order_id`, `date_created`, `source`) VALUES (@request_str, @response_str, @purchase_order_id, @sale_order_id, NOW(), @source);"
        sql.Parameters.AddWithValue("@request_str", System.Text.RegularExpressions.Regex.Replace(CStr(If(request_str, "")), "<password>.*?</password>", "<password>****</password>"))
        sql.Parameters.AddWithValue("@response_str", CStr(If(response_str, "")))
        sql.Parameters.AddWithValue("@purchase_order_id", CStr(If(purchase_order_id, "")))
        sql.Parameters.AddWithValue("@sale_order_id", CStr(If(sale_order_id, "")))
        sql.Parameters.AddWithValue("@source", CStr(If(source, "")))
        _InsertUpdateData(sql)
    End Sub

    ''' <summary>Sends one request to the full URL; HTTP error statuses come back as a normal response.</summary>
    Public Function _ApiHandler(ByVal url As String, ByVal method As Method, ByVal headers As Dictionary(Of String, String), ByVal parameters As Object, ByVal body As String) As IRestResponse
        Dim client As New RestClient(url)
        Dim request As New RestRequest("", method, DataFormat.Json)
        If headers IsNot Nothing Then
            For Each h In headers
                request.AddHeader(h.Key, h.Value)
            Next
        End If
        If parameters IsNot Nothing Then
            For Each p In CType(parameters, Dictionary(Of String, String))
                request.AddParameter(p.Key, p.Value)
            Next
        End If
        If body IsNot Nothing Then request.AddParameter("application/json", body, ParameterType.RequestBody)
        Return client.Execute(request)
    End Function

    ''' <summary>The text between the first "from" and the next "to" after it ("" when either is missing).</summary>
    Public Function _ScrapBetween(ByVal text As String, ByVal from As String, ByVal [to] As String) As String
        Dim i = If(text, "").IndexOf(from)
        If i < 0 Then Return ""
        i += from.Length
        Dim j = text.IndexOf([to], i)
        If j < 0 Then Return ""
        Return text.Substring(i, j - i)
    End Function
End Module
