Imports MySqlConnector
Imports Newtonsoft.Json.Linq
Public Class WarehouseFedexCrawler
    ''' <summary>
    ''' Fedex tracking-status lookup: lists the Fedex shipments (by guide or reference, else those of the
    ''' last 30 days) and asks Fedex for the status of the selected ones (all when none is selected),
    ''' storing it in sale_order_header.carrier_shipping_status as the Salidas lists do.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim cmd As New MySqlCommand
        cmd.CommandText = "SELECT h.sale_order_id, h.reference_order_number AS Referencia, h.tracking_number AS Guia, h.shipping_status AS EstatusEnvio, h.carrier_shipping_status, h.date_add AS Fecha FROM sale_order_header h JOIN carrier c ON c.carrier_id = h.carrier_id WHERE c.carrier_name LIKE '%fedex%' AND IFNULL(h.tracking_number, '') <> ''"
        If SearchTxt.Text.Trim() <> "" Then
            cmd.CommandText += " AND (h.tracking_number = @search OR h.reference_order_number = @search)"
            cmd.Parameters.AddWithValue("@search", SearchTxt.Text.Trim())
        Else
            cmd.CommandText += " AND h.date_add >= NOW() - INTERVAL 30 DAY"
        End If
        cmd.CommandText += " ORDER BY h.date_add DESC"
        Dim dt As DataTable = _GetDataTable(cmd)
        DataGridView1.DataSource = dt
        GroupBox1.Text = "Resultado: " & dt.Rows.Count & " registros"
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim rows As IEnumerable(Of DataGridViewRow) = DataGridView1.SelectedRows.Cast(Of DataGridViewRow)()
        If Not rows.Any() Then rows = DataGridView1.Rows.Cast(Of DataGridViewRow)()
        For Each row As DataGridViewRow In rows.ToList()
            Dim reply As JObject = JObject.Parse(ModelFedex._getFedexShippingStatus(CStr(row.Cells("Guia").Value)))
            ' Only an error value of "0" carries a status; any other reply is shown and not stored.
            If CStr(reply.SelectToken("error")) = "0" Then
                Dim cmd As New MySqlCommand
                cmd.CommandText = "UPDATE sale_order_header SET carrier_shipping_status = @status WHERE sale_order_id = @sale_order_id"
                cmd.Parameters.AddWithValue("@status", CStr(reply.SelectToken("msg")))
                cmd.Parameters.AddWithValue("@sale_order_id", row.Cells("sale_order_id").Value)
                _InsertUpdateData(cmd)
            End If
            row.Cells("carrier_shipping_status").Value = CStr(reply.SelectToken("msg"))
        Next
    End Sub
End Class
