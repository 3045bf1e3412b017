Imports Telerik.WinControls
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports MySqlConnector
Imports ClosedXML.Excel
Imports System.Data.Sql
Imports System.Text.RegularExpressions
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Data
Imports MerchantBLLWPF
Imports Telerik.WinControls.UI.Docking

Partial Public Class WarehouseDeliveryOrderListByWarehouse
    Inherits Telerik.WinControls.UI.RadForm

    Private Sub WarehouseDeliveryOrderListByWarehouse_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' This one command object serves the next five queries, with only its CommandText replaced
        ' each time. Only the warehouse branch adds a parameter, and nothing else runs on this
        ' command after that.
        Dim my_command As New MySqlCommand

        Dim ds_channel_list As DataSet
        ' The placeholder row has the value 0. ORDER BY 2 sorts the combined rows by
        ' customer_name, and SelectedIndex 0 selects whichever row sorts first. Customers come
        ' only from orders of type 1 or 3, and GROUP BY removes duplicate customers.
        my_command.CommandText = "SELECT 0 AS 'customer_id', '--Todos--' AS 'customer_name' UNION SELECT customer_id,customer_name FROM v_getSaleOrderHeaderList WHERE 1=1 AND (sale_order_type_id in (1,3)) /*AND (date_add>=CURDATE() + INTERVAL '-1' MONTH)*/ GROUP BY customer_id,customer_name ORDER BY 2;"
        ds_channel_list = _GetDataSet(my_command, "ds_channel_list")

        With CustomerIdLB
            .DataSource = ds_channel_list.Tables(0)
            .DisplayMember = "customer_name"
            .ValueMember = "customer_id"
            .SelectedIndex = 0
        End With
        Dim ds_status_list As DataSet
        ' Only the statuses 2, 6, 7 and 11 are offered, plus the placeholder with the value 0.
        my_command.CommandText = "SELECT 0 AS 'sale_order_status_id', '--Todos--' AS 'status_name' UNION SELECT sale_order_status_id,status_name FROM sale_order_status WHERE sale_order_status_id in (2,6,7,11) ORDER BY 2;"
        ds_status_list = _GetDataSet(my_command, "ds_status_list")

        With StatusIdLB
            .DataSource = ds_status_list.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "sale_order_status_id"
            .SelectedIndex = 0
        End With

        Dim ds_m_status_list As DataSet
        my_command.CommandText = "SELECT '--Todos--' AS 'status_name' UNION SELECT status_name FROM sale_mkp_status ORDER BY 1;"
        ds_m_status_list = _GetDataSet(my_command, "ds_status_list")

        With ChannelStatusLB
            .DataSource = ds_m_status_list.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "status_name"
            .SelectedIndex = 0
        End With

        Dim ds_carrier_list As DataSet
        ' The column order is swapped compared with the other queries, so ORDER BY 1 sorts by
        ' carrier_name. Only active carriers are listed.
        my_command.CommandText = "SELECT '--Todos--' AS 'carrier_name', 0 As carrier_id UNION SELECT carrier_name, carrier_id FROM carrier WHERE active = 1 ORDER BY 1;"
        ds_carrier_list = _GetDataSet(my_command, "ds_carrier_list")
        With RLC_carrier
            .DataSource = ds_carrier_list.Tables(0)
            .DisplayMember = "carrier_name"
            .ValueMember = "carrier_id"
            .SelectedIndex = 0
        End With

        Dim ds_form_action_list As DataSet
        ' This list has no placeholder row. It holds the active actions registered for this form,
        ' ordered by action_order, and index 0 selects the first of them.
        my_command.CommandText = "select action_name from merchant_action where action_active = 1 and action_form = 'WarehouseDeliveryOrderListbyWarehouse' order by action_order;"
        ds_form_action_list = _GetDataSet(my_command, "ds_form_action_list")
        With ActionMerchantCB
            .DataSource = ds_form_action_list.Tables(0)
            .DisplayMember = "action_name"
            .ValueMember = "action_name"
            .SelectedIndex = 0
        End With

        Dim ds_warehouse_list As DataSet
        ' A user warehouse_id of 0 gets every active warehouse of type 1 plus the placeholder. Any
        ' other value limits the list to that single warehouse, which index 0 then selects, so no
        ' other warehouse can be picked.
        If ds_userinfo.Tables(0).Rows(0).Item("warehouse_id") = 0 Then
            my_command.CommandText = "SELECT 0 AS 'warehouse_id', '--Todos--' AS 'reference' UNION select warehouse_id, reference from warehouse where warehouse_type_id = 1  and active = 1;"
        Else
            my_command.CommandText = "select warehouse_id, reference from warehouse where warehouse_id = @warehouse_id;"
            my_command.Parameters.AddWithValue("@warehouse_id", ds_userinfo.Tables(0).Rows(0).Item("warehouse_id"))
        End If
        ds_warehouse_list = _GetDataSet(my_command, "ds_warehouse_list")
        With WarehouseIdCB
            .DataSource = ds_warehouse_list.Tables(0)
            .DisplayMember = "reference"
            .ValueMember = "warehouse_id"
            .SelectedIndex = 0
        End With

        ' A separate command is used here, and _GetDataTable returns a table directly instead of a
        ' DataSet. Empty and null shipping types are excluded, so no blank choice appears.
        Dim my_command1 As New MySqlCommand
        Dim shipping_types As New DataTable
        my_command1.CommandText = "SELECT '--Todos--' AS 'shipping_type' UNION SELECT distinct shipping_type FROM v_getSaleOrderHeaderList WHERE 1=1 AND (sale_order_type_id in (1,3)) and (shipping_type<>'' and shipping_type is not null ) /*AND (date_add>=CURDATE() + INTERVAL '-1' MONTH)*/ GROUP BY shipping_type ORDER BY 1;"
        shipping_types = _GetDataTable(my_command1)
        With cbshippingtype
            .DataSource = shipping_types
            .DisplayMember = "shipping_type"
            .ValueMember = "shipping_type"
            .SelectedIndex = 0
        End With

        ' Both values keep the current clock time; for example, 10:30 today to 10:30 the next day.
        DateTimePicker1.Value = DateTime.Now.AddDays(0)
        DateTimePicker2.Value = DateTime.Now.AddDays(1)

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        ' Reading the filters and loading the list are left to _SearchWarehouseDeliveryOrderList;
        ' this handler only calls it.
        _SearchWarehouseDeliveryOrderList()

    End Sub

End Class
