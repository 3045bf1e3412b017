Imports System.IO
Imports MerchantBLLWinForm.ModelMain
Imports Telerik.WinControls
Imports MySqlConnector

Public Class BitacoraFinanzas
    Private Sub BitacoraFinanzas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim _SupplierCommand As New MySqlCommand
        _SupplierCommand.CommandText = "SELECT 0 AS 'id', '--Todos--' AS 'return_status_name' UNION SELECT id, return_status_name FROM return_status WHERE id in (5,2,1,6) ORDER BY return_status_name;"
        Dim ds_supplier_list As DataSet = _GetDataSet(_SupplierCommand, "ds_supplier_list")
        With SupplierReturnIdLB
            .DataSource = ds_supplier_list.Tables(0)
            .DisplayMember = "return_status_name"
            .ValueMember = "id"
            .SelectedIndex = 0
        End With
        Dim _ChannelCommand As New MySqlCommand
        ' Offers only customers from the view with sale_order_type_id 1 or 3 and a date_add within
        ' the last month from today. GROUP BY gives one row per customer, and ORDER BY 2 sorts by
        ' customer_name.
        _ChannelCommand.CommandText = "SELECT 0 AS 'customer_id', '--Todos--' AS 'customer_name' UNION SELECT customer_id,customer_name FROM v_getSaleOrderHeaderList WHERE 1=1 AND (sale_order_type_id in (1,3)) AND (date_add>=CURDATE() + INTERVAL '-1' MONTH) GROUP BY customer_id,customer_name ORDER BY 2;"
        Dim ds_customer_list As DataSet = _GetDataSet(_ChannelCommand, "ds_customer_list")
        With CustomerIdLB
            .DataSource = ds_customer_list.Tables(0)
            .DisplayMember = "customer_name"
            .ValueMember = "customer_id"
            .SelectedIndex = 0
        End With

        Dim _MerchCommand As New MySqlCommand
        _MerchCommand.CommandText = "SELECT 0 AS 'sale_order_status_id', '--Todos--' AS 'status_name' UNION SELECT sale_order_status_id,status_name FROM sale_order_status ORDER BY 2;"
        Dim ds_merch_list As DataSet = _GetDataSet(_MerchCommand, "ds_merch_list")
        With StatusMerchIdLB
            .DataSource = ds_merch_list.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "sale_order_status_id"
            .SelectedIndex = 0
        End With

        Dim _stsFinanzasCommand As New MySqlCommand
        ' The table column is spelled status_finazas. The name serves as both display and value,
        ' so the search filters on text rather than ids. GROUP BY removes repeated names.
        _stsFinanzasCommand.CommandText = "SELECT '--Todos--' AS 'status_name' UNION SELECT status_finazas FROM m_status_finanzas GROUP BY status_finazas ORDER BY 1;"
        Dim ds_status_return As DataSet = _GetDataSet(_stsFinanzasCommand, "ds_status_list")
        With FinanzasStatdLB
            .DataSource = ds_status_return.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "status_name"
            .SelectedIndex = 0
        End With

        Dim _stsCanal As New MySqlCommand
        ' As with the finance list, the channel status name is its own value and is later bound to
        ' the query as a parameter.
        _stsCanal.CommandText = "SELECT '--Todos--' AS 'status_name' UNION SELECT status_name FROM sale_mkp_status ORDER BY 1;"
        Dim ds_status_mlk As DataSet = _GetDataSet(_stsCanal, "ds_status_list")
        With ChannelStatusLB
            .DataSource = ds_status_mlk.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "status_name"
            .SelectedIndex = 0
        End With
    End Sub

    ''' <summary>
    ''' The search button runs the whole query and rebuilds the grid.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        _SearchWarehouseDeliveryOrderList()
    End Sub

    ''' <summary>
    ''' Reads every filter control, builds the SQL text in steps, runs it and rebuilds the grid. It
    ''' returns early, without querying, when the date range is reversed.
    ''' </summary>
    Sub _SearchWarehouseDeliveryOrderList()
        ' The pickers are read through their Text and rewritten as zero-padded yyyy-MM-dd strings.
        ' Text in that fixed-width year-month-day form compares character by character in the same
        ' order as the dates, which the later FromDate > ToDate check relies on.
        Dim fecha As Date = Convert.ToDateTime(DateTimePicker1.Text)
        Dim FromDate As String = String.Format("{0:yyyy-MM-dd}", fecha)
        Dim fecha2 As Date = Convert.ToDateTime(DateTimePicker2.Text)
        Dim ToDate As String = String.Format("{0:yyyy-MM-dd}", fecha2)

        Dim arrSup_customer_id As Telerik.WinControls.Data.IReadOnlyCollection(Of Telerik.WinControls.UI.RadListDataItem) = CustomerIdLB.SelectedItems()
        Dim sup_customer_id As String = arrSup_customer_id.Aggregate(Of String)("", Function(current, SelectItems) current + (SelectItems("customer_id") & ","))
        ' With no item selected the string stays empty and no filter is added for that list.
        sup_customer_id = sup_customer_id.Substring(0, Math.Max(0, sup_customer_id.Length - 1))

        Dim arrSup_status_id As Telerik.WinControls.Data.IReadOnlyCollection(Of Telerik.WinControls.UI.RadListDataItem) = StatusMerchIdLB.SelectedItems()
        Dim sup_status_id As String = arrSup_status_id.Aggregate(Of String)("", Function(current, SelectItems) current + (SelectItems("sale_order_status_id") & ","))
        sup_status_id = sup_status_id.Substring(0, Math.Max(0, sup_status_id.Length - 1))

        Dim arrChannelStatus_id As Telerik.WinControls.Data.IReadOnlyCollection(Of Telerik.WinControls.UI.RadListDataItem) = ChannelStatusLB.SelectedItems()
        Dim ChannelStatus_id As String = arrChannelStatus_id.Aggregate(Of String)("", Function(current, SelectItems) current + (SelectItems("status_name") & "','"))
        ChannelStatus_id = ChannelStatus_id.Substring(0, Math.Max(0, ChannelStatus_id.Length - 2))

        Dim arrFinazaid As Telerik.WinControls.Data.IReadOnlyCollection(Of Telerik.WinControls.UI.RadListDataItem) = FinanzasStatdLB.SelectedItems()
        Dim Finazaid As String = arrFinazaid.Aggregate(Of String)("", Function(current, SelectItems) current + (SelectItems("status_name") & "','"))
        Finazaid = Finazaid.Substring(0, Math.Max(0, Finazaid.Length - 2))

        Dim arrSupplierReturnId As Telerik.WinControls.Data.IReadOnlyCollection(Of Telerik.WinControls.UI.RadListDataItem) = SupplierReturnIdLB.SelectedItems()
        Dim SupplierReturnId As String = arrSupplierReturnId.Aggregate(Of String)("", Function(current, SelectItems) current + (SelectItems("id") & ","))
        SupplierReturnId = SupplierReturnId.Substring(0, Math.Max(0, SupplierReturnId.Length - 1))

        Dim SearchingStr = SearchTxt.Text
        Dim ds_orders As DataSet
        Dim command As New MySqlCommand
        'Clear the datagridview
        DataGridView1.Columns.Clear()
        ' The grid is emptied before the query runs. A search that finds nothing, or that stops on
        ' a bad date range, therefore leaves no rows from the previous search. Columns are rebuilt
        ' only when rows come back.
        DataGridView1.DataSource = Nothing
        ' The status label on MDIParent1 is reset to "..." only in the branch that finds rows.
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query...."


        ' Inner joins keep only detail lines whose order has a finance status row, a return header
        ' with a known status, a carrier and a warehouse. The LEFT JOIN to tracking gives one row
        ' per status-6 tracking entry, and the final GROUP BY folds these back together.
        ' date_assigned is the newest status-6 tracking time. Customers 23 and 27 take the carrier
        ' from shipment_provider. Tabs are stripped from tracking numbers, and a null becomes
        ' 'NA'. The text ends right after ')', so appended clauses that start with AND and no
        ' space still parse.
        command.CommandText = ("SELECT
	                sod.sale_order_detail_id,
	                sod.sale_order_id AS so_id,
                CASE
		
		                WHEN msf.status_finazas IS NULL THEN
		                'Pendiente' ELSE msf.status_finazas 
	                END AS status_finanzas,
	                rs.return_status_name AS return_state,
	                sos.sale_order_status_id,
	                sos.status_name AS status_name,
	                soh.shipping_status AS ml_shipping_status,
	                soh.reference_order_number,
	                sod.product_id,
	                p.seller_sku,
	                p.product_name,
	                s.supplier_id,
	                s.supplier_name,
	                sod.quantity,
	                (
	                SELECT
		                sot.date_created 
	                FROM
		                sale_order_tracking AS sot 
	                WHERE
		                sod.sale_order_id = sot.sale_order_id 
		                AND sot.sale_order_status_id IN ( 6 ) 
	                ORDER BY
		                sot.date_created DESC 
		                LIMIT 1 
	                ) AS date_assigned,
	                sot.date_created,
	                sot.sale_order_status_id,
	                soh.customer_id,
	                c.customer_name AS customer_name,
	                (
	                CASE
			
			                WHEN ( `soh`.`customer_id` = 23 ) THEN
			                `soh`.`shipment_provider` 
			                WHEN ( `soh`.`customer_id` = 27 ) THEN
			                `soh`.`shipment_provider` ELSE `carrier`.`carrier_name` 
		                END 
		                ) AS `carrier_name`,
		                (
		                IF
			                (
				                isnull(
				                REPLACE ( `soh`.`tracking_number`, '\t', '' )),
				                'NA',
			                REPLACE ( `soh`.`tracking_number`, '\t', '' ))) AS `tracking_number`,
                        soh.carrier_shipping_status,
		                w.warehouse_name,
		                ( SELECT rc.text FROM return_comments AS rc WHERE rh.id_return = rc.id_return ORDER BY date_created DESC LIMIT 1 ) AS comentarios,
		                soh.shipping_recipient,
		                soh.shipping_id_number,
		                sod.date_add 
	                FROM
		                sale_order_detail AS sod
		                JOIN product AS p ON sod.product_id = p.product_id
		                JOIN supplier AS s ON p.supplier_id = s.supplier_id
		                JOIN sale_order_header AS soh ON sod.sale_order_id = soh.sale_order_id
		                JOIN customer AS c ON soh.customer_id = c.customer_id
		                JOIN m_status_finanzas AS msf ON sod.sale_order_id = msf.sale_order_id
		                JOIN sale_order_status AS sos ON sod.sale_order_status_id = sos.sale_order_status_id
		                JOIN return_header AS rh ON sod.sale_order_id = rh.sale_order_id
		                JOIN return_status AS rs ON rh.status_id = rs.id
		                JOIN carrier AS carrier ON soh.carrier_id = carrier.carrier_id
		                JOIN mu_v_locationinfo AS w ON soh.warehouse_id = w.location_id
		                LEFT JOIN sale_order_tracking AS sot ON sod.sale_order_id = sot.sale_order_id 
	                WHERE
		                1 = 1 
		                AND sot.sale_order_status_id IN ( 6 )")

        ' The search box counts only when it holds more than three characters. It is split on
        ' commas, and each piece is bound as @so_id0, @so_id1 and so on for the IN list. The whole
        ' text is also bound, wrapped in %, for LIKE on the tracking number and seller SKU. For
        ' example, "1001,1002" gives IN(@so_id0,@so_id1) and @search "%1001,1002%". The pieces are
        ' not trimmed.
        If Len(SearchingStr) > 3 Then
            Dim soIds As String() = SearchingStr.Split(","c)
            Dim soParams As New List(Of String)
            For idx As Integer = 0 To soIds.Length - 1
                soParams.Add("@so_id" & idx)
                command.Parameters.AddWithValue("@so_id" & idx, soIds(idx))
            Next
            command.Parameters.AddWithValue("@search", "%" + SearchingStr + "%")
            command.CommandText += "AND (sod.sale_order_id in(" + String.Join(",", soParams) + ") Or soh.tracking_number Like @search OR p.seller_sku like @search )"
        End If

        ' When the checkbox is off, both dates become "0". This is the signal further down to use
        ' the default two-month window instead of the pickers. A reversed range resets both
        ' pickers to today, shows an error and leaves before any query runs.
        If chb_FilterByDate.Checked = True Then
            If FromDate > ToDate Then
                DateTimePicker1.Value = Today
                DateTimePicker2.Value = Today
                RadMessageBox.Show("La fecha final debe ser posterior a la inicial.", "Fecha Incorrecta", MessageBoxButtons.OK, RadMessageIcon.Error)
                Exit Sub
            Else
            End If
        Else
            FromDate = "0"
            ToDate = "0"
        End If

        ' The customer ids are inserted directly into the IN list. They come from the list box's
        ' integer ValueMember.
        If Len(sup_customer_id) > 0 And sup_customer_id <> "0" Then
            command.CommandText += " AND soh.customer_id in(" + sup_customer_id + ")"
        End If

        If Len(sup_status_id) > 0 And sup_status_id <> "0" Then
            command.CommandText += " AND sos.sale_order_status_id IN (" + sup_status_id + ") "
        End If

        If Len(ChannelStatus_id) > 0 And ChannelStatus_id <> "0" Then
            If ChannelStatus_id <> "--Todos--'" Then
                command.CommandText += " AND soh.shipping_status in (" + _AddInParameters(command, "@channel_status", arrChannelStatus_id, "status_name") + ")"
            Else

            End If
        End If
        ' The same rule as the channel status applies here. The distinct prefix keeps these
        ' parameter names apart from the channel ones added to the same command.
        If Len(Finazaid) > 0 And Finazaid <> "0" Then
            If Finazaid <> "--Todos--'" Then
                command.CommandText += " AND msf.status_finazas in (" + _AddInParameters(command, "@finanzas_status", arrFinazaid, "status_name") + ")"
            Else

            End If
        End If
        ' The return status filter is on rs.id, the return header's status, which is the same
        ' status shown in return_state.
        If Len(SupplierReturnId) > 0 And SupplierReturnId <> "0" Then
            command.CommandText += " and rs.id in (" + SupplierReturnId + ")"
        End If
        ' There are three date cases, each on the newest status-6 tracking time. Equal dates match
        ' with LIKE on the timestamp's text containing yyyy-MM-dd. Different dates use BETWEEN on
        ' its date part. With the filter off, the window is from two months before today onward.
        If FromDate <> "0" And ToDate <> "0" Then
            If FromDate = ToDate Then
                command.CommandText += "	AND (SELECT sot.date_created FROM sale_order_tracking as sot WHERE sod.sale_order_id = sot.sale_order_id AND	sot.sale_order_status_id IN (6) ORDER BY sot.date_created DESC LIMIT 1) like '%" + FromDate + "%'"
            Else
                ' The tracking timestamp is reduced to its date, so both bounds include the whole
                ' day.
                command.CommandText += " AND DATE((SELECT sot.date_created FROM sale_order_tracking as sot WHERE sod.sale_order_id = sot.sale_order_id AND	sot.sale_order_status_id IN (6) ORDER BY sot.date_created DESC LIMIT 1)) BETWEEN '" + FromDate + "' AND '" + ToDate + "'"
            End If
        Else
            command.CommandText += " AND (SELECT sot.date_created FROM sale_order_tracking as sot WHERE sod.sale_order_id = sot.sale_order_id AND	sot.sale_order_status_id IN (6) ORDER BY sot.date_created DESC LIMIT 1) >=(DATE_SUB(CURDATE(), INTERVAL 2 MONTH))"
        End If

        ' One row per order detail line. This relies on MySQL accepting non-aggregated
        ' columns in the select list; with ONLY_FULL_GROUP_BY enabled the query fails.
        command.CommandText += " GROUP BY sod.sale_order_detail_id
                                                   order by date_assigned desc"
        ' The assembled command runs once here, and its first table drives both the count and the
        ' grid.
        ds_orders = _GetDataSet(command, "ds_orderlist")
        Dim ordercount As Integer
        ordercount = ds_orders.Tables(0).Rows.Count
        ' With no rows, the grid stays without columns or data, because it was cleared before the
        ' query.
        If ordercount <= 0 Then
            GroupBox2.Text = "Resultado:0"
            MsgBox("Sin resultados en la busqueda" _
                        , MsgBoxStyle.Critical, "sin resultados")
        Else
            GroupBox2.Text = "Resultado: " + ordercount.ToString + "registros"
            ' Turning off automatic columns means only the 21 columns defined below appear. Each
            ' is tied to a query alias through DataPropertyName. The column Names matter
            ' elsewhere: export writes them as the header, and the double-click handler looks
            ' cells up by them.
            DataGridView1.AutoGenerateColumns = False

            ' Setting ColumnCount creates 21 text columns, and the index settings that follow must
            ' match this count.
            DataGridView1.ColumnCount = 21
            DataGridView1.Columns(0).Name = "so_id"
            DataGridView1.Columns(0).HeaderText = "#SO_iD"
            DataGridView1.Columns(0).DataPropertyName = "so_id"
            DataGridView1.Columns(0).Width = 60
            DataGridView1.Columns(0).ReadOnly = True
            DataGridView1.Columns(1).Name = "status_finanzas"
            DataGridView1.Columns(1).HeaderText = "EstatusFinanzas"
            DataGridView1.Columns(1).DataPropertyName = "status_finanzas"
            DataGridView1.Columns(1).Width = 60
            DataGridView1.Columns(1).ReadOnly = True

            DataGridView1.Columns(2).Name = "return_state"
            DataGridView1.Columns(2).HeaderText = "EstatusDevolucion"
            DataGridView1.Columns(2).DataPropertyName = "return_state"
            DataGridView1.Columns(2).Width = 60
            DataGridView1.Columns(2).ReadOnly = True

            DataGridView1.Columns(3).Name = "status_name"
            DataGridView1.Columns(3).HeaderText = "EstatusMerchant"
            DataGridView1.Columns(3).DataPropertyName = "status_name"
            DataGridView1.Columns(3).Width = 60
            DataGridView1.Columns(3).ReadOnly = True

            DataGridView1.Columns(4).Name = "ml_shipping_status"
            DataGridView1.Columns(4).HeaderText = "EstatusCanal"
            DataGridView1.Columns(4).DataPropertyName = "ml_shipping_status"
            DataGridView1.Columns(4).Width = 60
            DataGridView1.Columns(4).ReadOnly = True

            DataGridView1.Columns(5).Name = "reference_order_number"
            DataGridView1.Columns(5).HeaderText = "OrdenCanal"
            DataGridView1.Columns(5).DataPropertyName = "reference_order_number"
            DataGridView1.Columns(5).Width = 10
            DataGridView1.Columns(5).ReadOnly = True

            DataGridView1.Columns(6).Name = "product_id"
            DataGridView1.Columns(6).HeaderText = "SKU"
            DataGridView1.Columns(6).DataPropertyName = "product_id"
            DataGridView1.Columns(6).Width = 60
            DataGridView1.Columns(6).ReadOnly = True

            DataGridView1.Columns(7).Name = "seller_sku"
            DataGridView1.Columns(7).HeaderText = "SellerSKU"
            DataGridView1.Columns(7).DataPropertyName = "seller_sku"
            DataGridView1.Columns(7).Width = 60
            DataGridView1.Columns(7).ReadOnly = True

            DataGridView1.Columns(8).Name = "product_name"
            DataGridView1.Columns(8).HeaderText = "Item"
            DataGridView1.Columns(8).DataPropertyName = "product_name"
            DataGridView1.Columns(8).Width = 60
            DataGridView1.Columns(8).ReadOnly = True

            DataGridView1.Columns(9).Name = "supplier_name"
            DataGridView1.Columns(9).HeaderText = "Proveedor"
            DataGridView1.Columns(9).DataPropertyName = "supplier_name"
            DataGridView1.Columns(9).Width = 60
            DataGridView1.Columns(9).ReadOnly = True

            DataGridView1.Columns(10).Name = "quantity"
            DataGridView1.Columns(10).HeaderText = "Cant"
            DataGridView1.Columns(10).DataPropertyName = "quantity"
            DataGridView1.Columns(10).Width = 60
            DataGridView1.Columns(10).ReadOnly = True

            DataGridView1.Columns(11).Name = "date_assigned"
            DataGridView1.Columns(11).HeaderText = "FechaAsignacion"
            DataGridView1.Columns(11).DataPropertyName = "date_assigned"
            DataGridView1.Columns(11).Width = 60
            DataGridView1.Columns(11).ReadOnly = True

            DataGridView1.Columns(12).Name = "customer_name"
            DataGridView1.Columns(12).HeaderText = "Cliente"
            DataGridView1.Columns(12).DataPropertyName = "customer_name"
            DataGridView1.Columns(12).Width = 60
            DataGridView1.Columns(12).ReadOnly = True

            DataGridView1.Columns(13).Name = "carrier_name"
            DataGridView1.Columns(13).HeaderText = "Paqueteria"
            DataGridView1.Columns(13).DataPropertyName = "carrier_name"
            DataGridView1.Columns(13).Width = 60
            DataGridView1.Columns(13).ReadOnly = True

            DataGridView1.Columns(14).Name = "tracking_number"
            DataGridView1.Columns(14).HeaderText = "TrackingNumber"
            DataGridView1.Columns(14).DataPropertyName = "tracking_number"
            DataGridView1.Columns(14).Width = 60
            DataGridView1.Columns(14).ReadOnly = True

            DataGridView1.Columns(15).Name = "carrier_shipping_status"
            DataGridView1.Columns(15).HeaderText = "EstatusPaqueteria"
            DataGridView1.Columns(15).DataPropertyName = "carrier_shipping_status"
            DataGridView1.Columns(15).Width = 60
            DataGridView1.Columns(15).ReadOnly = True

            DataGridView1.Columns(16).Name = "warehouse_name"
            DataGridView1.Columns(16).HeaderText = "Almcen"
            DataGridView1.Columns(16).DataPropertyName = "warehouse_name"
            DataGridView1.Columns(16).Width = 60
            DataGridView1.Columns(16).ReadOnly = True

            DataGridView1.Columns(17).Name = "comentarios"
            DataGridView1.Columns(17).HeaderText = "Comentarios"
            DataGridView1.Columns(17).DataPropertyName = "comentarios"
            DataGridView1.Columns(17).Width = 60
            DataGridView1.Columns(17).ReadOnly = True

            DataGridView1.Columns(18).Name = "shipping_recipient"
            DataGridView1.Columns(18).HeaderText = "ShippingRecipient"
            DataGridView1.Columns(18).DataPropertyName = "shipping_recipient"
            DataGridView1.Columns(18).Width = 60
            DataGridView1.Columns(18).ReadOnly = True
            ' Columns 18 to 20 are hidden but kept. The double-click handler reads
            ' shipping_recipient, shipping_id_number and date_add from them, and export writes
            ' every column whatever its visibility.
            DataGridView1.Columns(18).Visible = False

            DataGridView1.Columns(19).Name = "shipping_id_number"
            DataGridView1.Columns(19).HeaderText = "shippingnumber"
            DataGridView1.Columns(19).DataPropertyName = "shipping_id_number"
            DataGridView1.Columns(19).Width = 60
            DataGridView1.Columns(19).ReadOnly = True
            DataGridView1.Columns(19).Visible = False


            DataGridView1.Columns(20).Name = "date_add"
            DataGridView1.Columns(20).HeaderText = "Fecha"
            DataGridView1.Columns(20).DataPropertyName = "date_add"
            DataGridView1.Columns(20).Width = 60
            DataGridView1.Columns(20).ReadOnly = True
            DataGridView1.Columns(20).Visible = False

            ' The data source is set after the columns exist, so the rows fill them through
            ' DataPropertyName rather than creating new columns.
            DataGridView1.DataSource = ds_orders.Tables(0)
            MDIParent1.MDIMessage_lbl.Text = "..."

        End If
    End Sub

    Private Function _AddInParameters(command As MySqlCommand, prefix As String, items As IEnumerable(Of Telerik.WinControls.UI.RadListDataItem), column As String) As String
        Dim names As New List(Of String)
        For Each listItem As Telerik.WinControls.UI.RadListDataItem In items
            Dim paramName As String = prefix & names.Count
            command.Parameters.AddWithValue(paramName, listItem(column))
            names.Add(paramName)
        Next
        Return String.Join(",", names)
    End Function

    ''' <summary>
    ''' Writes every grid column and every qualifying row to a new semicolon-separated text file in
    ''' a fixed folder. It then shows a message and opens that folder.
    ''' </summary>
    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        Dim export As Boolean = True
        Dim oDate As New Date
        oDate = DateTime.Now
        ''CREA LA CARPETA SI NO EXISTE
        Dim mypath As String = "C:\MerchantExportCOL"
        ' The export folder is created on first use, and CreateDirectory also handles missing
        ' parent folders.
        If Not Directory.Exists(mypath) Then
            Dim di = Directory.CreateDirectory(mypath)
        End If
        ' The name carries the zero-padded date and time down to the second. CreateText overwrites
        ' an existing file of the same name.
        Dim pathString As String = mypath & "\BitacoraFinanzas_" & oDate.ToString("yyyyMMddHHmmss") & ".txt"
        Dim objWriter As StreamWriter = File.CreateText(pathString)


        Dim separador As String = ";"
        Dim celda As String
        ' Despite its name, this holds the index of the last column. It is used to leave out the
        ' separator after the final field.
        Dim lastRowIndex As Integer = Me.DataGridView1.Columns.Count - 1
        Dim linea As String = ""


        ' export is set to True above, so the header line is written on every export.
        If export = True Then
            '-- Columnas
            For contCol = 0 To lastRowIndex
                ' The header uses each column's Name, not its HeaderText, with any semicolons
                ' removed so the field count stays fixed.
                linea += Replace(Me.DataGridView1.Columns(contCol).Name, separador, "") & IIf(contCol < lastRowIndex, separador, "")
            Next
            objWriter.WriteLine(linea)
        Else
        End If

        For contRow = 0 To Me.DataGridView1.Rows.Count - 1
            ' The so_id cell is converted to Boolean by VB's late binding. A nonzero id writes the
            ' row, while an empty value converts to False and the row is skipped.
            If Me.DataGridView1.Rows(contRow).Cells(0).Value Then
                linea = ""
                For contCol = 0 To lastRowIndex
                    ' DBNull and Nothing cells are written as NA, so every line keeps the same
                    ' number of fields.
                    If IsDBNull(Me.DataGridView1.Rows(contRow).Cells(contCol).Value) Or IsNothing(Me.DataGridView1.Rows(contRow).Cells(contCol).Value) Then
                        linea += Replace("NA", separador, "") & IIf(contCol < lastRowIndex, separador, "")
                    Else
                        celda = Me.DataGridView1.Rows(contRow).Cells(contCol).Value.ToString()
                        ' Carriage returns, line feeds and semicolons are removed from each value.
                        ' Each grid row then stays one line with the same number of separators.
                        celda = celda.Replace(vbCr, "")
                        celda = celda.Replace(vbLf, "")
                        linea += Replace(celda, separador, "") & IIf(contCol < lastRowIndex, separador, "")
                    End If
                Next
                objWriter.WriteLine(linea)
            End If
        Next
        ' Closing the writer flushes the buffered lines to disk, before the folder is opened
        ' below.
        objWriter.Close()

        MsgBox("Se exporto correctamente")
        ' Passing a folder path to Process.Start opens that folder in the Windows shell.
        Process.Start("C:\MerchantExportCOL")
    End Sub

    ''' <summary>
    ''' Acts only on a double-click in the first column (so_id). It copies the current row's fields
    ''' into the SaleOrderDetailForm instance and shows it as a modal dialog.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick

        If e.ColumnIndex = 0 Then
            ' The so_id value is converted to Integer by late binding and then assigned to a text
            ' box, which converts it back to text.
            Dim select_SO_id As Integer = DataGridView1.CurrentRow.Cells("so_id").Value
            SaleOrderDetailForm.SaleOrderIdTxt.Text = select_SO_id
            SaleOrderDetailForm.ProductNameTxt.Text = DataGridView1.CurrentRow.Cells("product_name").Value
            SaleOrderDetailForm.ProductIdTXT.Text = DataGridView1.CurrentRow.Cells("product_id").Value
            SaleOrderDetailForm.SellerSkuTxt.Text = DataGridView1.CurrentRow.Cells("seller_sku").Value
            SaleOrderDetailForm.SupplierNameTxt.Text = DataGridView1.CurrentRow.Cells("supplier_name").Value
            SaleOrderDetailForm.QuantityTxt.Text = DataGridView1.CurrentRow.Cells("quantity").Value
            SaleOrderDetailForm.PaymentNameTxt.Text = DataGridView1.CurrentRow.Cells("shipping_recipient").Value
            SaleOrderDetailForm.ReferenceOrderTxt.Text = DataGridView1.CurrentRow.Cells("reference_order_number").Value
            SaleOrderDetailForm.ChannelTxt.Text = DataGridView1.CurrentRow.Cells("customer_name").Value
            SaleOrderDetailForm.ShippingStatus.Text = DataGridView1.CurrentRow.Cells("ml_shipping_status").Value
            ' Carrier and tracking number get an empty string for DBNull. Without that check, the
            ' late-bound assignment of DBNull to Text would fail.
            If IsDBNull(DataGridView1.CurrentRow.Cells("carrier_name").Value) = True Then
                SaleOrderDetailForm.CarrierTxt.Text = ""
            Else
                SaleOrderDetailForm.CarrierTxt.Text = DataGridView1.CurrentRow.Cells("carrier_name").Value
            End If
            If IsDBNull(DataGridView1.CurrentRow.Cells("tracking_number").Value) = True Then
                SaleOrderDetailForm.TrackingNumberTxt.Text = ""
            Else
                SaleOrderDetailForm.TrackingNumberTxt.Text = DataGridView1.CurrentRow.Cells("tracking_number").Value
            End If
            ' A missing shipping id number is shown as 0, not as an empty string.
            If IsDBNull(DataGridView1.CurrentRow.Cells("shipping_id_number").Value) = True Then
                SaleOrderDetailForm.ShippingIdNumberTxt.Text = 0
            Else
                SaleOrderDetailForm.ShippingIdNumberTxt.Text = DataGridView1.CurrentRow.Cells("shipping_id_number").Value
            End If

            ' date_add comes from a hidden column, and ToString keeps any null as empty text.
            SaleOrderDetailForm.SODateAddTxt.Text = DataGridView1.CurrentRow.Cells("date_add").Value.ToString()

            ' ShowDialog blocks until the detail form closes, so the grid's current row stays the
            ' one whose values were copied.
            SaleOrderDetailForm.ShowDialog()
        Else
            Exit Sub
        End If
    End Sub
End Class
