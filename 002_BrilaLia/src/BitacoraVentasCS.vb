Imports MySqlConnector
Imports Telerik.WinControls.UI
Imports MerchantBLLWinForm
Imports MerchantBLLWPF
Partial Public Class BitacoraVentasCS
    Inherits Telerik.WinControls.UI.RadForm

    Private Sub CSSaleOrderList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim sql As New MySqlCommand
        ' The placeholder is sorted by name along with the suppliers, so SelectedIndex 0 picks
        ' whichever row sorts first.
        sql.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        Dim ds_supplier_list As DataSet = _GetDataSet(sql, "ds_supplier_list")
        With SupplierIdLB
            .DataSource = ds_supplier_list.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0
        End With

        sql = New MySqlCommand()
        ' Customers come only from order types 1 and 3 added within the last month. Grouping by
        ' id and name gives one entry per customer.
        sql.CommandText = "SELECT 0 AS 'customer_id', '--Todos--' AS 'customer_name' UNION SELECT customer_id,customer_name FROM v_getSaleOrderHeaderList WHERE 1=1 AND (sale_order_type_id in(1,3)) AND (date_add>=CURDATE() + INTERVAL '-1' MONTH) GROUP BY customer_id, customer_name ORDER BY 2;"
        Dim ds_channel_list As DataSet = _GetDataSet(sql, "ds_channel_list")
        With CustomerIdLB
            .DataSource = ds_channel_list.Tables(0)
            .DisplayMember = "customer_name"
            .ValueMember = "customer_id"
        End With

        ' Reuses the command from the customer query; each _GetDataSet call runs whatever text is
        ' set at that moment.
        sql.CommandText = "SELECT 0 AS 'sale_order_status_id', '--Todos--' AS 'status_name' UNION SELECT sale_order_status_id,status_name FROM sale_order_status ORDER BY 2;"
        Dim ds_status_list As DataSet = _GetDataSet(sql, "ds_status_list")
        With StatusIdLB
            .DataSource = ds_status_list.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "sale_order_status_id"
            .SelectedIndex = 0
        End With

        ' Channel statuses have no id column, so the status name serves as both display text and
        ' value.
        sql.CommandText = "SELECT '--Todos--' AS 'status_name' UNION SELECT status_name FROM sale_mkp_status ORDER BY 1;"
        Dim ds_channel_status As DataSet = _GetDataSet(sql, "ds_status_list")
        With ChannelStatusLB
            .DataSource = ds_channel_status.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "status_name"
            .SelectedIndex = 0
        End With

        sql.CommandText = "SELECT 0 AS 'sale_order_type_id', '--Todos--' AS 'order_sale_name' UNION SELECT sale_order_type_id,order_sale_name FROM sale_order_type ORDER BY 2;"
        Dim ds_sale_order_type_list As DataSet = _GetDataSet(sql, "ds_sale_order_type_list")
        With OrderTypeCB
            .DataSource = ds_sale_order_type_list.Tables(0)
            .DisplayMember = "order_sale_name"
            .ValueMember = "sale_order_type_id"
            .SelectedIndex = 0
        End With

        ' The column name is spelled mediaton_status here and in both member settings below, and
        ' must match the view exactly.
        sql.CommandText = "SELECT '--Todos--' AS 'mediaton_status' UNION SELECT mediaton_status FROM sale_mediation_status ORDER BY 1;"
        Dim ds_sale_order_mediation_list As DataSet = _GetDataSet(sql, "ds_sale_order_mediation_list")
        With MediationStatusLB
            .DataSource = ds_sale_order_mediation_list.Tables(0)
            .DisplayMember = "mediaton_status"
            .ValueMember = "mediaton_status"
            .SelectedValue = "--Todos--"
        End With
        ReputationCB.SelectedValue = "--Todos--"
        ' A fixed list, not a query: the placeholder followed by the two send results OK and
        ' ERROR.
        Dim listControl As New List(Of String) From {"--Todos--", "OK", "ERROR"}
        cmbEnviadoAF.DataSource = listControl
        cmbEnviadoAF.SelectedIndex = 0
        DateTimePicker1.Value = Date.Now.AddDays(0)
        ' Both pickers keep the current time of day, so the range spans exactly 24 hours.
        DateTimePicker2.Value = Date.Now.AddDays(1)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' The button click only starts the search; the filters set above are read elsewhere.
        _SearchWarehouseDeliveryOrderList()
    End Sub
End Class
