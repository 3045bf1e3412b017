Imports MySqlConnector
Imports Telerik.WinControls.UI
Partial Public Class BitacoraVentas
    Inherits Telerik.WinControls.UI.RadForm

    Private Sub BitacoraVentas_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'Carga proveedores
        Dim myCommand = New MySqlCommand()
        ' The UNION adds a row with id 0 to the active suppliers, and ORDER BY 2 sorts every row
        ' by supplier name.
        myCommand.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        ' Only Tables(0) is used, so the query must return its rows in the first table.
        Dim ds As DataSet = _GetDataSet(myCommand, "ds_supplier_list")
        With SupplierIdLB
            .DataSource = ds.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            ' Index 0 selects the first row of the name-sorted result.
            .SelectedIndex = 0
        End With


        'Carga canales
        Dim myCommand2 = New MySqlCommand()
        ' Lists only channels with order types 1 or 3 added in the last month, so a channel with
        ' no recent orders is missing from the filter. GROUP BY keeps one row per channel.
        myCommand2.CommandText = "SELECT 0 AS 'customer_id', '--Todos--' AS 'customer_name' UNION SELECT customer_id,customer_name FROM v_getSaleOrderHeaderList WHERE 1=1 AND (sale_order_type_id in (1,3)) AND (date_add>=CURDATE() + INTERVAL '-1' MONTH) GROUP BY customer_id,customer_name ORDER BY 2;"
        Dim ds_2 As DataSet = _GetDataSet(myCommand2, "ds_channel_list")
        ' Unlike the other lists, this one sets no SelectedIndex.
        With CustomerIdLB
            .DataSource = ds_2.Tables(0)
            .DisplayMember = "customer_name"
            .ValueMember = "customer_id"
        End With

        'Estados
        myCommand2.CommandText = "SELECT 0 AS 'sale_order_status_id', '--Todos--' AS 'status_name' UNION SELECT sale_order_status_id,status_name FROM sale_order_status ORDER BY 2;"
        Dim ds_3 As DataSet = _GetDataSet(myCommand2, "ds_status_list")
        With StatusIdLB
            .DataSource = ds_3.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "sale_order_status_id"
            .SelectedIndex = 0
        End With

        'Estados otros canales
        myCommand2.CommandText = "SELECT '--Todos--' AS 'status_name' UNION SELECT status_name FROM sale_mkp_status ORDER BY 1;"
        ' This uses the same dataset name as the order status list, but the result goes into a
        ' separate DataSet variable.
        Dim ds_4 As DataSet = _GetDataSet(myCommand2, "ds_status_list")
        With ChannelStatusLB
            .DataSource = ds_4.Tables(0)
            .DisplayMember = "status_name"
            ' The value member and the display member are the same column, so the value is the
            ' name text.
            .ValueMember = "status_name"
            .SelectedIndex = 0
        End With
        
        'Tipo de orden
        myCommand2.CommandText = "SELECT 0 AS 'sale_order_type_id', '--Todos--' AS 'order_sale_name' UNION SELECT sale_order_type_id,order_sale_name FROM sale_order_type ORDER BY 2;"
        Dim ds_5 As DataSet = _GetDataSet(myCommand2, "ds_sale_order_type_list")

        With OrderTypeCB
            .DataSource = ds_5.Tables(0)
            .DisplayMember = "order_sale_name"
            .ValueMember = "sale_order_type_id"
            .SelectedIndex = 0
        End With


        ' The default range runs from the current moment to the same time tomorrow, for example
        ' 10:00 today to 10:00 tomorrow.
        DateTimePicker1.Value = DateTime.Now.AddDays(+0)
        DateTimePicker2.Value = DateTime.Now.AddDays(+1)

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        Dim ConsultaFechaAsignacion As String
        Dim ConsultaFechaTrazabilidad As String

        ConsultaFechaAsignacion = "Para la consulta por Fecha de asignación deberá de considerar lo siguiente:" + vbNewLine +
                                  "Existen pedidos sin Fecha de asignación y se considerá la fecha en la que se registra algún movimiento del pedido, en el siguiente orden:" + vbNewLine + _
                                  "  a)Fecha de envio a Dropshhiping o Surtido" + vbNewLine + _
                                  "  b)Fecha de Impresión, Empaque, Embarque o Entrega." + vbNewLine + _
                                  "Para mayor informacion consulta el tracking de cada pedido."
        ConsultaFechaTrazabilidad = "Para la consulta por Fecha de trazabilidad deberá de considerar lo siguiente:" + vbNewLine + _
                                    "Se toma la primer fecha que se registra en la bitacora de trazabilidad:" + vbNewLine + _
                                    "Para mayor informacion consulta la trazabilidad de cada pedido."

        ' optVenta is checked first, then optAsignacion. Any other state falls through to the
        ' traceability search.
        If optVenta.Checked = True Then
            _SearchWarehouseDeliveryOrderList()
        ElseIf optAsignacion.Checked = True Then
            _SearchWarehouseDeliveryOrderListAsignacion()
            ' The notice appears after the search returns. It explains which dates are used when
            ' an order has no assignment date.
            MessageBox.Show(ConsultaFechaAsignacion, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            ' The Else branch also runs when no option is checked.
            _SearchWarehouseDeliveryOrderListTrazabilidad()
            MessageBox.Show(ConsultaFechaTrazabilidad, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub

End Class
