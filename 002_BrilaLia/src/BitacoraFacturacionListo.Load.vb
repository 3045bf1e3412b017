Imports Telerik.WinControls
Imports Telerik.WinControls.UI

Partial Public Class BitacoraFacturacionListo
    Inherits Telerik.WinControls.UI.RadForm

    Private Sub CSSaleOrderList_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim cmd As New MySqlConnector.MySqlCommand
        ' ORDER BY 2 sorts the placeholder together with the real names, so index 0 is whichever
        ' row sorts first by supplier_name.
        cmd.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        Dim ds_supplier_list As DataSet = ModelMain._GetDataSet(cmd, "ds_supplier_list")
        With Me.SupplierIdLB
            .DataSource = ds_supplier_list.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            ' The first row is selected, so the form opens with the row that sorts first, normally
            ' the placeholder.
            .SelectedIndex = 0
        End With

        ' ********** Customer 
        cmd = New MySqlConnector.MySqlCommand
        ' Only customers with orders of type 1 or 3 added in the last month are listed. GROUP BY
        ' customer_id, customer_name keeps one row per customer, and UNION drops any row identical to the
        ' placeholder.
        cmd.CommandText = "SELECT 0 AS 'customer_id', '--Todos--' AS 'customer_name' " &
            "UNION " &
            "SELECT customer_id,customer_name FROM v_getSaleOrderHeaderList WHERE 1=1 AND (sale_order_type_id in (1,3)) AND (date_add>=CURDATE() + INTERVAL '-1' MONTH) GROUP BY customer_id,customer_name ORDER BY 2;"
        ' No SelectedIndex is set here, so the customer selection is whatever the control picks
        ' after binding.
        Dim ds_customer_list As DataSet = ModelMain._GetDataSet(cmd, "ds_channel_list")
        With Me.CustomerIdLB
            .DataSource = ds_customer_list.Tables(0)
            .DisplayMember = "customer_name"
            .ValueMember = "customer_id"
        End With

        ' ********** Status
        cmd.CommandText = "SELECT 0 AS 'sale_order_status_id', '--Todos--' AS 'status_name' " &
            "UNION " &
            "SELECT sale_order_status_id,status_name FROM sale_order_status ORDER BY 2;"
        Dim ds_status_list As DataSet = ModelMain._GetDataSet(cmd, "ds_status_list")
        With Me.StatusIdLB
            .DataSource = ds_status_list.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "sale_order_status_id"
            .SelectedIndex = 0
        End With

        ' This query returns a single column, so the display and value members are both
        ' status_name and the selected value is the status text itself.
        cmd.CommandText = "SELECT '--Todos--' AS 'status_name' " &
            "UNION " &
            "SELECT status_name FROM sale_mkp_status ORDER BY 1;"
        Dim ds_mkp_status_list As DataSet = ModelMain._GetDataSet(cmd, "ds_status_list")
        With Me.ChannelStatusLB
            .DataSource = ds_mkp_status_list.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "status_name"
            .SelectedIndex = 0
        End With

        ' The placeholder carries type id 0, which no real type is expected to share, so 0 can
        ' mean "all types".
        cmd.CommandText = "SELECT 0 AS 'sale_order_type_id', '--Todos--' AS 'order_sale_name' " &
            "UNION " &
            "SELECT sale_order_type_id,order_sale_name FROM sale_order_type ORDER BY 2;"
        Dim ds_sale_order_type_list As DataSet = ModelMain._GetDataSet(cmd, "ds_sale_order_type_list")
        With Me.OrderTypeCB
            .DataSource = ds_sale_order_type_list.Tables(0)
            .DisplayMember = "order_sale_name"
            .ValueMember = "sale_order_type_id"
            .SelectedIndex = 0
        End With

        ' The placeholder is picked by its value rather than by index below, so it is selected
        ' wherever it lands in the sort.
        cmd.CommandText = "SELECT '--Todos--' AS 'mediaton_status' " &
            "UNION " &
            "SELECT mediaton_status FROM sale_mediation_status ORDER BY 1;"
        Dim ds_sale_order_Mediation_list As DataSet = ModelMain._GetDataSet(cmd, "ds_sale_order_mediation_list")
        With Me.MediationStatusLB
            .DataSource = ds_sale_order_Mediation_list.Tables(0)
            .DisplayMember = "mediaton_status"
            .ValueMember = "mediaton_status"
            .SelectedValue = "--Todos--"
        End With

        Dim status_list As List(Of String) = New List(Of String)
        status_list.Add("--Todos--")
        status_list.Add("VIGENTE")
        status_list.Add("CANCELADO")

        Dim status_list2 As List(Of String) = New List(Of String)
        status_list2.Add("--Todos--")
        status_list2.Add("FACTURADO")
        status_list2.Add("POR FACTURAR")
        ' The billed/not-billed choices are fixed strings, not read from the database.
        cmbEnviadoAF.DataSource = status_list2
        cmbEnviadoAF.SelectedIndex = 0

        ' Both pickers keep the current time of day, so the default range spans exactly 24 hours
        ' from now.
        Me.DateTimePicker1.Value = DateTime.Now.AddDays(0)
        Me.DateTimePicker2.Value = DateTime.Now.AddDays(1)

        'Acciones para Merchant
        Dim dtMerchantActions As New DataTable
        ' Only active actions tagged with this form's name are listed, in action_order order.
        cmd.CommandText = "select action_name from merchant_action where action_active = 1 and action_form = 'BitacoraFacturacionListo' order by action_order;"
        dtMerchantActions = ModelMain._GetDataTable(cmd)
        With ActionMerchantCB
            .DataSource = dtMerchantActions
            .DisplayMember = "action_name"
            .ValueMember = "action_name"
            ' The check avoids setting SelectedIndex 0 on an empty list, which would be out of
            ' range. With no rows, nothing is selected.
            If dtMerchantActions.Rows.Count > 0 Then .SelectedIndex = 0
        End With

    End Sub

    ''' <summary>
    ''' The handler only forwards to _SearchWarehouseDeliveryOrderList1. The filters it can read are
    ''' the controls bound in the load handler above.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        Call _SearchWarehouseDeliveryOrderList1()

    End Sub

End Class
