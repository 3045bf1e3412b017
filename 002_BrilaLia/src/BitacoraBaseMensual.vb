Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Text
Imports ClosedXML.Excel
Imports MerchantBLLWPF.Modelos
Imports BrilaLia.ModelMain
Imports MySqlConnector
Imports Newtonsoft.Json
Imports Telerik.WinControls

''' <summary>
''' The report lives in DataGridView1: the search fills it, the checkbox links and the export read
''' it, and the sending routines walk it reading cells by column name. The cell indexer throws for
''' an unknown column name, so every name read must match a grid column exactly.
''' </summary>
Public Class BitacoraBaseMensual
    Public alta_cliente_res As Boolean = False
    Public FormaPago As String = ""
    Public CantidadNC As Double
    Public FechaPedimento As Date

    ''' <summary>
    ''' Fills each list box from a query whose first UNION row is a placeholder, so every list holds
    ''' at least that row even when its table is empty; the search treats a selection of only the
    ''' placeholder as no filter.
    ''' </summary>
    Private Sub CSSaleOrderList_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim _query As New MySqlCommand
        _query.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' " &
                         "UNION " &
                         "SELECT supplier_id, supplier_name " &
                         "FROM supplier " &
                         "WHERE active = 1 " &
                         "ORDER BY 2"
        Dim ds_supplier_list As DataSet = _GetDataSet(_query, "ds_supplier_list")

        Dim _list_query As New MySqlCommand
        ' Offers only customers that have orders of sale_order_type_id 1 or 3 created within the
        ' last month in v_getSaleOrderHeaderList, grouped so each appears once; the row with id 0
        ' is the placeholder the search skips.
        _list_query.CommandText = "SELECT 0 AS 'customer_id', '--Todos--' AS 'customer_name' " &
                           "UNION " &
                           "SELECT   customer_id,    customer_name " &
                           "FROM v_getSaleOrderHeaderList " &
                           "WHERE 1=1 " &
                           "AND (sale_order_type_id in (1,3)) " &
                           "AND (date_add>=CURDATE() + INTERVAL '-1' MONTH) " &
                           "GROUP BY customer_id,customer_name " &
                           "ORDER BY 2;;"

        Dim ds_channel_list As DataSet = _GetDataSet(_list_query, "ds_channel_list")

        Dim ds_status_list As DataSet
        Dim ds_sale_order_mediation_list As DataSet

        ' The search does not use SelectedValue; it reads customer_id from each selected
        ' DataRowView, which lets it collect every selected customer, so this column name and the
        ' one in the search's Aggregate must match.
        With CustomerIdLB
            .DataSource = ds_channel_list.Tables(0)
            .DisplayMember = "customer_name"
            .ValueMember = "customer_id"
        End With

        With ChannelStatusLB
            ' Display and value are both the status text because the search compares names, not
            ' ids, against soh.shipping_status and soh.shipping_substatus.
            _list_query.CommandText = "SELECT '--Todos--' AS 'status_name' UNION " &
                                    "SELECT status_name FROM sale_mkp_status ORDER BY 1;"
            ds_status_list = _GetDataSet(_list_query, "ds_status_list")
            .DataSource = ds_status_list.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "status_name"

            ' ORDER BY 1 sorts the placeholder in with the real names, so index 0 is whichever
            ' text sorts first under the column's collation; the mediation list below selects its
            ' placeholder by value instead.
            .SelectedIndex = 0
        End With


        With MediationStatusLB
            ' The alias mediaton_status is read back by name in the search's Aggregate, so both
            ' places must use this exact text.
            _list_query.CommandText = "SELECT '--Todos--' AS 'mediaton_status' UNION " &
                                    "SELECT mediaton_status FROM sale_mediation_status ORDER BY 1;"
            ds_sale_order_mediation_list = _GetDataSet(_list_query, "ds_sale_order_mediation_list")
            .DataSource = ds_sale_order_mediation_list.Tables(0)
            .DisplayMember = "mediaton_status"
            .ValueMember = "mediaton_status"
            ' Selecting by value picks the placeholder wherever it lands in the sorted list.
            .SelectedValue = "--Todos--"
        End With

        ' Hasta defaults to tomorrow, so the default range differs from Desde and is filtered as a
        ' date range.
        DateTimePicker1.Value = DateTime.Now.AddDays(0)
        DateTimePicker2.Value = DateTime.Now.AddDays(1)

    End Sub
    ''' <summary>
    ''' Every filter is read from the controls at click time, so changing a control has no effect
    ''' until the next click.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        _SearchWarehouseDeliveryOrderList_luna()
    End Sub

    ''' <summary>
    ''' Reads the filter controls, appends one AND clause per active filter to a base SELECT that
    ''' ends in WHERE 1=1, runs it, rebuilds the grid columns and totals Precio Total. It leaves the
    ''' grid empty and exits early when the date range is reversed or the query returns nothing.
    ''' Typed references go in as parameters, while dates and list selections are written into the
    ''' SQL text.
    ''' </summary>
    Sub _SearchWarehouseDeliveryOrderList_luna()

        Dim dataInicioTXT = DateTimePicker1.Value
        ' Both dates use the zero-padded yyyy-MM-dd form, so comparing the two strings orders them
        ' the same way as the dates themselves, which the reversed-range check relies on.
        Dim fechaInicio = String.Format("{0:yyyy-MM-dd}", dataInicioTXT)

        Dim dataFinTXT = DateTimePicker2.Value
        Dim fechaFin = String.Format("{0:yyyy-MM-dd}", dataFinTXT)

        ' Collects the customer_id of every selected row, each followed by a comma that the next
        ' step trims from the end; example: ids 5 and 9 give "5,9," and then "5,9". With only the
        ' placeholder selected the result is "0", which the customer filter treats as no filter;
        ' with nothing selected it stays empty and also adds no filter.
        Dim CustomerIdListStr As String =
            CustomerIdLB.SelectedItems.Aggregate("",
                                            Function(current, SelectItems) current + (SelectItems("customer_id") &
                                                ","))

        If CustomerIdListStr.Length > 0 Then
            CustomerIdListStr = CustomerIdListStr.Substring(0, CustomerIdListStr.Length - 1)
        End If

        Dim SupplierIdListStr As String

        ' Joins the selected status names with "','" for use inside IN ('...'). Example: statuses
        ' A and B give "A','B','", which the trim below cuts by three characters to "A','B".
        Dim ChannelListStr As String =
            ChannelStatusLB.SelectedItems.Aggregate("",
                                            Function(current, SelectItems) current + (SelectItems("status_name") &
                                                "','"))

        If ChannelListStr.Length > 0 Then
            ChannelListStr = ChannelListStr.Substring(0, ChannelListStr.Length - 3)
        End If

        Dim MediationStatusListStr As String =
            MediationStatusLB.SelectedItems.Aggregate("",
                                            Function(current, SelectItems) current + (SelectItems("mediaton_status") &
                                                "','"))

        If MediationStatusListStr.Length > 0 Then
            MediationStatusListStr = MediationStatusListStr.Substring(0, MediationStatusListStr.Length - 3)
        End If
        Dim SaleOrderId As String
        Dim ReferenceOrderNumber As String

        ' The reference box is used only when its trimmed text is longer than three characters;
        ' shorter entries add no reference filter at all.
        ReferenceOrderNumber = SearchTxt.Text.Trim()


        'Se construye la cadena de busqueda
        Dim Search_query As New MySqlCommand
        Dim consultaSql As String
        Dim dtBase As DataTable

        Dim CustomerId As Integer


        ' The grid is emptied before the query runs, so any early exit below leaves no rows from a
        ' previous search on screen.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing
        DataGridView1.AutoGenerateColumns = False

        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        ' Aliases on empty strings, such as COM- and PVP+, carry no data and only give the grid
        ' and export those headings. Each tracking date is the earliest sale_order_tracking row
        ' for the order with a given sale_order_status_id (11 for Embarque and the Finanzas year
        ' and month, 6 for Asignacion, 14 for Devolucion), or NULL when none exists. Metodo Pago
        ' shows the order's payments joined by GROUP_CONCAT, like "Card 100,Cash 50", and falls
        ' back to the header's payment_name when there are none. Precio Total is 0 when price or
        ' quantity is NULL.
        Search_query.CommandText = "SELECT
    '' AS 'COM-',
    '' AS 'Filtro COM-',
    '' AS 'COM+',
    '' AS 'Filtro COM+',
    '' AS 'Fee ENV',
    '' AS 'Filtro Fee ENV',
    '' AS 'ENV Plataforma',
    '' AS 'Filtro ENV Plataforma',
    '' AS 'DEV Plataforma',
    '' AS 'Filtro DEV Plataforma',
    '' AS 'ENVTME',
    '' AS 'Filtro ENVTME',
    '' AS 'DEVTME',
    '' AS 'Filtro DEVTME',
    '' AS 'GARTME',
    '' AS 'Filtro GARTME',
    '' AS 'Fee DEV',
    '' AS 'Filtro Fee DEV',
    '' AS 'Estatus Homologado',
    '' AS 'Estatus Finanzas',
    '' AS 'PVP+',
    '' AS 'PVP-',
    '' AS 'SUM PVP',
    '' AS '%PVP+',
    '' AS '%PVP-',
    '' AS '%SUM PVP',
    YEAR((SELECT xt.date_created FROM sale_order_tracking AS xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 11 AND xt.date_created IS NOT NULL ORDER BY xt.date_created ASC LIMIT 1)) AS 'Anio Finanzas',
    MONTH((SELECT xt.date_created FROM sale_order_tracking AS xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 11 AND xt.date_created IS NOT NULL ORDER BY xt.date_created ASC LIMIT 1)) AS 'Mes Finanzas',
    c.customer_name AS Plataforma,
    sod.date_add AS 'Fecha Creacion',
    (SELECT xt.date_created FROM sale_order_tracking AS xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 11 AND xt.date_created IS NOT NULL ORDER BY xt.date_created ASC LIMIT 1) AS 'Fecha Embarque',
    (SELECT xt.date_created FROM sale_order_tracking AS xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 6 ORDER BY xt.date_created ASC LIMIT 1) AS 'Fecha Asignacion',
    YEAR((SELECT xt.date_created FROM sale_order_tracking AS xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 6 ORDER BY xt.date_created ASC LIMIT 1)) AS 'Anio Asignacion',
    MONTH((SELECT xt.date_created FROM sale_order_tracking AS xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 6 ORDER BY xt.date_created ASC LIMIT 1)) AS 'Mes Asignacion',
    (SELECT xt.date_created FROM sale_order_tracking AS xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 14 AND xt.date_created IS NOT NULL ORDER BY xt.date_created ASC LIMIT 1) AS 'Fecha Devolucion',
    sod.sale_order_id AS SOID,
    soh.shipping_id_number AS 'ID Plataforma',
    soh.reference_order_number AS RON,
    sos.status_name AS 'Estatus Merch',
    soh.shipping_status AS 'Estatus Plataforma',
    (SELECT rs.return_status_name FROM merchantu.return_header AS r INNER JOIN return_status rs ON r.status_id = rs.id WHERE r.sale_order_id = soh.sale_order_id ORDER BY r.date_created DESC LIMIT 1) AS 'Estatus Devolucion',
    soh.carrier_shipping_status AS 'Estatus Paquetera',
    CASE WHEN soh.carrier_shipping_status IS NULL THEN 'Sin_estatus' ELSE 'Sin_estatus' END AS status_normalized,
    p.seller_sku AS SKU,
    p.product_name AS Producto,
    sod.unit_price_tax_inc AS 'Precio Unitario',
    IFNULL((sod.unit_price_tax_inc * sod.quantity), 0) AS 'Precio Total',
    sod.quantity AS Qty,
    sot.order_sale_name AS 'Tipo Venta',
    IF(
        IFNULL((
            SELECT GROUP_CONCAT(PPP.payment_name,' ', PP.mount)
            FROM sale_order_pays PP
            JOIN sale_order_payment_list PPP ON PP.payment_id = PPP.payment_id
            WHERE PP.sale_order_id = soh.sale_order_id
            GROUP BY PP.sale_order_id
        ), '') = '',
        sopl.payment_name,
        IFNULL((
            SELECT GROUP_CONCAT(PPP.payment_name,' ', PP.mount)
            FROM sale_order_pays PP
            JOIN sale_order_payment_list PPP ON PP.payment_id = PPP.payment_id
            WHERE PP.sale_order_id = soh.sale_order_id
            GROUP BY PP.sale_order_id
        ), 0)
    ) AS 'Metodo Pago'

FROM sale_order_detail sod
JOIN product p                         ON sod.product_id = p.product_id
JOIN supplier s                        ON p.supplier_id = s.supplier_id
JOIN sale_order_header soh             ON sod.sale_order_id = soh.sale_order_id
JOIN sale_order_status sos             ON sod.sale_order_status_id = sos.sale_order_status_id
JOIN customer c                        ON soh.customer_id = c.customer_id
LEFT JOIN sale_order_type sot          ON sot.sale_order_type_id = soh.sale_order_type_id
LEFT JOIN sale_order_payment_list sopl ON sopl.payment_id = soh.payment_id
WHERE 1=1 "

        ' Each comma-separated piece becomes its own parameter, @ref0, @ref1 and so on, and the
        ' same list is tested against both sale_order_id and reference_order_number, so one box
        ' accepts either kind of id. Example: "1234,AB-9" binds @ref0 = "1234" and @ref1 = "AB-9"
        ' and adds IN (@ref0,@ref1) twice. Pieces are bound as written, so a space after a comma
        ' stays in the value.
        If Len(ReferenceOrderNumber) > 3 Then
            Dim refValues() As String = ReferenceOrderNumber.Split(","c)
            Dim refParams As New List(Of String)
            For idx As Integer = 0 To refValues.Length - 1
                refParams.Add("@ref" & idx)
                Search_query.Parameters.AddWithValue("@ref" & idx, refValues(idx))
            Next
            Search_query.CommandText +=
                        " AND (sod.sale_order_id in (" & String.Join(",", refParams) & ") OR soh.reference_order_number in (" & String.Join(",", refParams) & "))"
        End If

        If chb_FilterByDate.Checked = True Then

            ' Equal dates pass this check and are handled by the single-day branch further down;
            ' only a start later than the end stops the search.
            If fechaInicio > fechaFin Then
                DateTimePicker1.Value = Today()
                DateTimePicker2.Value = Today()

                RadMessageBox.Show("La fecha final debe ser posterior a la inicial.", "Fecha incorrecta", MessageBoxButtons.OK, RadMessageIcon.Error)
                Exit Sub
            End If
        Else

            ' "0" marks that no range was chosen, which sends the date step below to its default
            ' window of the last two months from the current date.
            fechaInicio = "0"
            fechaFin = "0"
        End If


        ' Skipped when nothing is selected or only the placeholder "0" is; when the placeholder is
        ' selected along with real customers, the list is used as it is, "0" included.
        If Len(CustomerIdListStr) > 0 And CustomerIdListStr <> "0" Then
            Search_query.CommandText +=
                       " AND soh.customer_id in (" & CustomerIdListStr & ")"
        End If

        If Len(SupplierIdListStr) > 0 And SupplierIdListStr <> "0" Then
            Search_query.CommandText +=
                       " AND p.supplier_id in (" & SupplierIdListStr & ")"

        End If

        'Determina si se limita a una cuenta
        If CustomerId <> 0 Then
            Search_query.CommandText +=
                                   " AND soh.sale_order_type_id = " & CustomerId

        End If

        If Len(ChannelListStr) > 0 And ChannelListStr <> "0" Then
            If ChannelListStr <> "--Todos--" Then
                Search_query.CommandText +=
                           " AND (soh.shipping_substatus IN ('" & ChannelListStr & "') OR soh.shipping_status IN ('" & ChannelListStr & "')) "
            End If
        End If

        ' Follows the same rule as the channel filter, applied to soh.mediation_status alone.
        If Len(MediationStatusListStr) > 0 And MediationStatusListStr <> "0" Then
            If MediationStatusListStr <> "--Todos--" Then
                Search_query.CommandText +=
                           " AND soh.mediation_status IN ('" & MediationStatusListStr & "')"
            End If
        End If

        Dim DateQueryField As String

        If optPedido.Checked = True Then
            DateQueryField = "sod.date_add"
        ElseIf OptTimbrado.Checked = True Then
            DateQueryField = "sod.date_add"

        Else
            DateQueryField = "sod.date_add"
        End If

        'Si se especifico una fecha de inicio, o ambas
        If fechaInicio <> "0" And fechaFin <> "0" Then
            'Si las dos fechas son iguales
            If fechaInicio = fechaFin Then
                ' Reached only when both pickers show the same day; the datetime is matched as
                ' text with LIKE '%day%', which accepts any time on that day.
                Search_query.CommandText +=
                                    " AND " & DateQueryField & " like '%" & fechaInicio & "%'"
            Else
                ' The range runs from the start of Desde to the end of Hasta. With the defaults set at
                ' load, Desde is today and Hasta is tomorrow, so the strings differ and this branch runs.
                Search_query.CommandText +=
                                     " AND " & DateQueryField & " >= '" & fechaInicio & "' AND " & DateQueryField & " < DATE_ADD('" & fechaFin & "', INTERVAL 1 DAY)"
            End If
        Else
            'Valor default,(Mes actual, mas nuevos)

            Search_query.CommandText +=
                    " AND " & DateQueryField & " >= (DATE_SUB(CURDATE(), INTERVAL 2 MONTH))"
        End If

        'Filtro de kits
        Search_query.CommandText +=
                    " AND p.product_id <> 30100"

        ' One row per order line, so SKU, Producto, Qty and Precio Total show every line of an
        ' order, and the running total below sums them all.
        Search_query.CommandText +=
                    " GROUP BY sod.sale_order_detail_id" &
                    " ORDER BY soh.sale_order_id"

        ' _GetDataTable can give back Nothing or an empty table; both lead to the same "Resultado:
        ' 0" caption and message, and the grid stays empty from the earlier clear.
        dtBase = _GetDataTable(Search_query)
        If IsNothing(dtBase) Then
            GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Exit Sub
        End If

        Dim NumRows As Integer = dtBase.Rows.Count

        If NumRows <= 0 Then
            GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Exit Sub
        End If

        GroupBox2.Text = "Resultado: " & NumRows & " registros"

        'llene el grid
        DataGridView1.Columns.Clear()
        ' With automatic column generation off, only the columns added below appear, even though
        ' the bound table carries every alias of the query.
        DataGridView1.AutoGenerateColumns = False

        ' Columna de CheckBox
        Dim chkColumn As New DataGridViewCheckBoxColumn()
        ' The unbound "chk" column is read by name by the select-all links and every sending
        ' routine; its cells start as Nothing, which CBool turns into False, so rows count as
        ' unchecked until ticked.
        chkColumn.Name = "chk"
        chkColumn.HeaderText = ""
        chkColumn.Width = 25
        DataGridView1.Columns.Add(chkColumn)


        ' Makes a read-only text column. colName is the name code looks cells up by (the export
        ' matches IDPlataforma and RON with it), header is the visible caption, and prop must
        ' equal the SQL alias exactly, spaces and signs included, or the column binds to nothing
        ' and shows blank cells.
        Dim AddTextCol =
            Function(colName As String, header As String, prop As String, w As Integer) As DataGridViewTextBoxColumn
                Dim txtColumn As New DataGridViewTextBoxColumn()
                txtColumn.Name = colName
                txtColumn.HeaderText = header
                txtColumn.DataPropertyName = prop
                txtColumn.Width = w
                txtColumn.ReadOnly = True ' opcional, seg¿n lo que quieras
                Return txtColumn
            End Function

        ' Columns follow the order of the SELECT list after the checkbox column, and the export
        ' keeps this same order in the sheet.
        DataGridView1.Columns.Add(AddTextCol("COM_Menos", "COM-", "COM-", 80))
        DataGridView1.Columns.Add(AddTextCol("Filtro_COM_Menos", "Filtro COM-", "Filtro COM-", 90))
        DataGridView1.Columns.Add(AddTextCol("COM_Mas", "COM+", "COM+", 80))
        DataGridView1.Columns.Add(AddTextCol("Filtro_COM_Mas", "Filtro COM+", "Filtro COM+", 90))
        DataGridView1.Columns.Add(AddTextCol("Fee_ENV", "Fee ENV", "Fee ENV", 80))
        DataGridView1.Columns.Add(AddTextCol("Filtro_Fee_ENV", "Filtro Fee ENV", "Filtro Fee ENV", 90))
        DataGridView1.Columns.Add(AddTextCol("ENV_Plataforma", "ENV Plataforma", "ENV Plataforma", 100))
        DataGridView1.Columns.Add(AddTextCol("Filtro_ENV_Plataforma", "Filtro ENV Plataforma", "Filtro ENV Plataforma", 130))
        DataGridView1.Columns.Add(AddTextCol("DEV_Plataforma", "DEV Plataforma", "DEV Plataforma", 100))
        DataGridView1.Columns.Add(AddTextCol("Filtro_DEV_Plataforma", "Filtro DEV Plataforma", "Filtro DEV Plataforma", 130))
        DataGridView1.Columns.Add(AddTextCol("ENVTME", "ENVTME", "ENVTME", 80))
        DataGridView1.Columns.Add(AddTextCol("Filtro_ENVTME", "Filtro ENVTME", "Filtro ENVTME", 90))
        DataGridView1.Columns.Add(AddTextCol("DEVTME", "DEVTME", "DEVTME", 80))
        DataGridView1.Columns.Add(AddTextCol("Filtro_DEVTME", "Filtro DEVTME", "Filtro DEVTME", 90))
        DataGridView1.Columns.Add(AddTextCol("GARTME", "GARTME", "GARTME", 80))
        DataGridView1.Columns.Add(AddTextCol("Filtro_GARTME", "Filtro GARTME", "Filtro GARTME", 90))
        DataGridView1.Columns.Add(AddTextCol("Fee_DEV", "Fee DEV", "Fee DEV", 80))
        DataGridView1.Columns.Add(AddTextCol("Filtro_Fee_DEV", "Filtro Fee DEV", "Filtro Fee DEV", 90))
        DataGridView1.Columns.Add(AddTextCol("EstatusHomologado", "Estatus Homologado", "Estatus Homologado", 120))
        DataGridView1.Columns.Add(AddTextCol("EstatusFinanzas", "Estatus Finanzas", "Estatus Finanzas", 110))
        DataGridView1.Columns.Add(AddTextCol("PVP_Mas", "PVP+", "PVP+", 70))
        DataGridView1.Columns.Add(AddTextCol("PVP_Menos", "PVP-", "PVP-", 70))
        DataGridView1.Columns.Add(AddTextCol("SUM_PVP", "SUM PVP", "SUM PVP", 80))
        DataGridView1.Columns.Add(AddTextCol("PctPVP_Mas", "%PVP+", "%PVP+", 70))
        DataGridView1.Columns.Add(AddTextCol("PctPVP_Menos", "%PVP-", "%PVP-", 70))
        DataGridView1.Columns.Add(AddTextCol("PctSUM_PVP", "%SUM PVP", "%SUM PVP", 80))
        DataGridView1.Columns.Add(AddTextCol("AnioFinanzas", "Anio Finanzas", "Anio Finanzas", 80))
        DataGridView1.Columns.Add(AddTextCol("MesFinanzas", "Mes Finanzas", "Mes Finanzas", 70))
        DataGridView1.Columns.Add(AddTextCol("Plataforma", "Plataforma", "Plataforma", 150))
        DataGridView1.Columns.Add(AddTextCol("FechaCreacion", "Fecha Creacion", "Fecha Creacion", 130))
        DataGridView1.Columns.Add(AddTextCol("FechaEmbarque", "Fecha Embarque", "Fecha Embarque", 130))
        DataGridView1.Columns.Add(AddTextCol("FechaAsignacion", "Fecha Asignacion", "Fecha Asignacion", 130))
        DataGridView1.Columns.Add(AddTextCol("AnioAsignacion", "Anio Asignacion", "Anio Asignacion", 80))
        DataGridView1.Columns.Add(AddTextCol("MesAsignacion", "Mes Asignacion", "Mes Asignacion", 70))
        DataGridView1.Columns.Add(AddTextCol("FechaDevolucion", "Fecha Devolucion", "Fecha Devolucion", 130))
        ' Header "SO" differs from the column's name and bound alias, SOID; the export writes
        ' header captions, so the sheet shows "SO".
        DataGridView1.Columns.Add(AddTextCol("SOID", "SO", "SOID", 70))
        DataGridView1.Columns.Add(AddTextCol("IDPlataforma", "ID Plataforma", "ID Plataforma", 110))
        DataGridView1.Columns.Add(AddTextCol("RON", "RON", "RON", 150))
        DataGridView1.Columns.Add(AddTextCol("EstatusMerch", "Estatus Merch", "Estatus Merch", 130))
        DataGridView1.Columns.Add(AddTextCol("EstatusPlataforma", "Estatus Plataforma", "Estatus Plataforma", 130))
        DataGridView1.Columns.Add(AddTextCol("EstatusDevolucion", "Estatus Devolucion", "Estatus Devolucion", 130))
        DataGridView1.Columns.Add(AddTextCol("EstatusPaquetera", "Estatus Paquetera", "Estatus Paquetera", 140))
        DataGridView1.Columns.Add(AddTextCol("status_normalized", "Estatus Normalizado", "status_normalized", 120))
        DataGridView1.Columns.Add(AddTextCol("SKU", "SKU", "SKU", 120))
        DataGridView1.Columns.Add(AddTextCol("Producto", "Producto", "Producto", 240))
        DataGridView1.Columns.Add(AddTextCol("PrecioUnitario", "Precio Unitario", "Precio Unitario", 100))
        DataGridView1.Columns.Add(AddTextCol("PrecioTotal", "Precio Total", "Precio Total", 100))
        DataGridView1.Columns.Add(AddTextCol("Qty", "Qty", "Qty", 60))
        DataGridView1.Columns.Add(AddTextCol("TipoVenta", "Tipo Venta", "Tipo Venta", 100))
        DataGridView1.Columns.Add(AddTextCol("MetodoPago", "Metodo Pago", "Metodo Pago", 180))

        ' Columns are defined before DataSource is set, so binding fills them by DataPropertyName
        ' instead of generating new ones. AutoResizeColumns then sizes every column to its
        ' content, replacing the widths given above.
        DataGridView1.DataSource = dtBase
        DataGridView1.AutoResizeColumns()

        MDIParent1.MDIMessage_lbl.Text = "..."

        ' Sums Precio Total over every row of the returned table, skipping NULLs, in Decimal;
        ' example: lines of 2 × 50 and 1 × 30 give 100 + 30 = 130, shown in the current culture's
        ' currency format.
        Dim TotalImporte As Decimal = 0D
        For Each row As DataRow In dtBase.Rows
            If Not IsDBNull(row("Precio Total")) Then
                TotalImporte += Convert.ToDecimal(row("Precio Total"))
            End If
        Next

        TXTTotalAmount.Text = TotalImporte.ToString("C")


    End Sub


    ''' <summary>
    ''' Ticks the "chk" cell of every grid row; the sending routines act on exactly the rows whose
    ''' chk is True.
    ''' </summary>
    Private Sub LinkSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i).Cells("chk").Value = True
        Next
    End Sub

    ' Evento: Desmarcar todos los checkboxes
    Private Sub LinkUnselectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        ' Sets every chk back to False, so a later send skips all rows until some are ticked
        ' again.
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i).Cells("chk").Value = False
        Next
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ExportarDataGridViewAExcel()
    End Sub

    ''' <summary>
    ''' Writes the grid as shown to a timestamped workbook in a fixed folder that is created if
    ''' missing, with header captions in row 1 and cell values from row 2, then opens the file with
    ''' the program registered for .xlsx. Any failure in these steps, including opening the file, is
    ''' caught and shown as a message.
    ''' </summary>
    Sub ExportarDataGridViewAExcel()
        Try
            Dim rowCount As Integer = DataGridView1.Rows.Count
            Dim colCount As Integer = DataGridView1.Columns.Count

            If rowCount = 0 Then
                MsgBox("No hay datos en el grid para exportar.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' The name carries the time down to the second, so exports made in different seconds
            ' get different files.
            Dim fechaArchivo As String = String.Format("Base_Mensual_{0:yyyyMMdd_HHmmss}.xlsx", DateTime.Now)

            Dim carpetaDestino As String = "C:\MerchantExport"
            If Not Directory.Exists(carpetaDestino) Then Directory.CreateDirectory(carpetaDestino)

            Dim rutaArchivo As String = Path.Combine(carpetaDestino, fechaArchivo)

            Dim columnasTexto As New List(Of String) From {"IDPlataforma", "RON"}

            Using wb As New XLWorkbook()
                Dim hoja = wb.Worksheets.Add("Base Mensual")

                ' ClosedXML counts rows and columns from 1 and the grid from 0, hence the +1 on
                ' columns and the +2 on rows, which also keeps row 1 for headers. The checkbox
                ' column is grid column 0 and is exported too, under an empty header.
                For col = 0 To colCount - 1
                    hoja.Cell(1, col + 1).Value = DataGridView1.Columns(col).HeaderText
                Next

                For fila = 0 To rowCount - 1
                    For col = 0 To colCount - 1
                        Dim cellValue = DataGridView1.Rows(fila).Cells(col).Value
                        Dim xlCell = hoja.Cell(fila + 2, col + 1)

                        ' The text number format "@" is given only to cells of the columns named
                        ' IDPlataforma and RON; the match is on the column name, not its header.
                        If columnasTexto.Contains(DataGridView1.Columns(col).Name) Then
                            xlCell.Style.NumberFormat.SetFormat("@")
                        End If

                        ' Every value is written as text through ToString; Nothing becomes an
                        ' empty string, and DBNull also gives an empty string, since that is what
                        ' its ToString returns.
                        xlCell.Value = If(cellValue IsNot Nothing, cellValue.ToString(), "")
                    Next
                Next

                wb.SaveAs(rutaArchivo)
            End Using

            MsgBox("Exportación completada: " & fechaArchivo, MsgBoxStyle.Information)
            Process.Start(rutaArchivo)

        Catch ex As Exception
            MsgBox("Error al exportar a Excel: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub


    ''' <summary>
    ''' Runs for each cell as it is painted; header cells, with RowIndex -1, are skipped. Each block
    ''' runs only when the grid has a column of that name, because the column collection gives
    ''' Nothing for an unknown name.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting
        If e.RowIndex < 0 Then Exit Sub
        If Not DataGridView1.Columns("mediation_status") Is Nothing Then
            ' Colors the sale_order_id cell by mediation status: opened claims and disputes in
            ' red, closed ones in light yellow, opened or closed returns in light sky blue; any
            ' other value leaves the color as it was.
            Select Case CStr(DataGridView1.Rows(e.RowIndex).Cells("mediation_status").Value)
                Case "claim_opened", "dispute_opened"
                    DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.IndianRed
                Case "claim_closed", "dispute_closed"
                    DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.LightYellow
                Case "return_opened", "return_closed"
                    DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.LightSkyBlue
            End Select
        End If

        If Not DataGridView1.Columns("is_kit") Is Nothing Then

            ' A NULL is_kit leaves the colors as they are; 1 shades the SKU and product name cells
            ' beige, and any other number sets them back to white, clearing beige left by an
            ' earlier value.
            If IsDBNull(DataGridView1.Rows(e.RowIndex).Cells("is_kit").Value) Then

            Else

                Dim EsKit As Integer = DataGridView1.Rows(e.RowIndex).Cells("is_kit").Value
                If EsKit = 1 Then
                    DataGridView1.Rows(e.RowIndex).Cells("seller_sku").Style.BackColor = Color.Beige
                    DataGridView1.Rows(e.RowIndex).Cells("product_name").Style.BackColor = Color.Beige
                Else
                    DataGridView1.Rows(e.RowIndex).Cells("seller_sku").Style.BackColor = Color.White
                    DataGridView1.Rows(e.RowIndex).Cells("product_name").Style.BackColor = Color.White

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' When its column test passes, copies the current row's order fields into SaleOrderDetailForm,
    ''' with defaults for NULL cells ("NA", 0 or an empty string), then shows that form modally.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick

        If e.ColumnIndex = 200 Then

            'Cell Doble click


            Dim _SaleOrderId As Integer = DataGridView1.CurrentRow.Cells("sale_order_id").Value

            SaleOrderDetailForm.SaleOrderDetailIdLBL.Text = DataGridView1.CurrentRow.Cells("sale_order_detail_id").Value
            SaleOrderDetailForm.CustomerIdLBL.Text = DataGridView1.CurrentRow.Cells("customer_id").Value
            SaleOrderDetailForm.ProductNameTxt.Text = DataGridView1.CurrentRow.Cells("product_name").Value
            SaleOrderDetailForm.SaleOrderStatusIdTxt.Text = DataGridView1.CurrentRow.Cells("sale_order_status_id").Value
            SaleOrderDetailForm.SaleOrderStatusNameTxt.Text = DataGridView1.CurrentRow.Cells("status_name").Value

            If IsDBNull(DataGridView1.CurrentRow.Cells("shipping_recipient").Value) = True Then
                SaleOrderDetailForm.PaymentNameTxt.Text = "NA"
            Else
                SaleOrderDetailForm.PaymentNameTxt.Text = DataGridView1.CurrentRow.Cells("payment_name").Value
            End If

            If IsDBNull(DataGridView1.CurrentRow.Cells("shipping_id_number").Value) = True Then
                SaleOrderDetailForm.ShippingIdNumberTxt.Text = 0
            Else
                SaleOrderDetailForm.ShippingIdNumberTxt.Text = DataGridView1.CurrentRow.Cells("shipping_id_number").Value

            End If
            SaleOrderDetailForm.SODateAddTxt.Text = DataGridView1.CurrentRow.Cells("date_add").Value.ToString()
            SaleOrderDetailForm.ProductIdTXT.Text = DataGridView1.CurrentRow.Cells("product_id").Value
            SaleOrderDetailForm.SellerSkuTxt.Text = DataGridView1.CurrentRow.Cells("seller_sku").Value


            SaleOrderDetailForm.SupplierNameTxt.Text = DataGridView1.CurrentRow.Cells("supplier_name").Value
            SaleOrderDetailForm.QuantityTxt.Text = DataGridView1.CurrentRow.Cells("quantity").Value
            SaleOrderDetailForm.SupplierIdTxt.Text = DataGridView1.CurrentRow.Cells("supplier_id").Value
            If IsDBNull(DataGridView1.CurrentRow.Cells("cost_tax_exc").Value) = True Then
                SaleOrderDetailForm.CostTaxExcTxt.Text = 0
            Else
                SaleOrderDetailForm.CostTaxExcTxt.Text = DataGridView1.CurrentRow.Cells("cost_tax_exc").Value
            End If

            SaleOrderDetailForm.CostTaxIncTxt.Text = "0"

            If IsDBNull(DataGridView1.CurrentRow.Cells("reference_order_number").Value) = True Then
                SaleOrderDetailForm.ReferenceOrderTxt.Text = ""
            Else
                SaleOrderDetailForm.ReferenceOrderTxt.Text = DataGridView1.CurrentRow.Cells("reference_order_number").Value

            End If
            SaleOrderDetailForm.ChannelTxt.Text = DataGridView1.CurrentRow.Cells("customer_name").Value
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
            If IsDBNull(DataGridView1.CurrentRow.Cells("ml_shipping_status").Value) = True Then
                SaleOrderDetailForm.ShippingStatus.Text = ""
            Else
                SaleOrderDetailForm.ShippingStatus.Text = DataGridView1.CurrentRow.Cells("ml_shipping_status").Value
            End If

            ' The kit tab, TabPage2, is removed unless is_kit is nonzero, and the cart tab,
            ' TabPage3, unless count_items is above 1; isKitLBL and isCartLBL get 1 or 0 to match.
            If IsDBNull(DataGridView1.CurrentRow.Cells("is_kit").Value) = True Then
                SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage2")
                SaleOrderDetailForm.isKitLBL.Text = 0
            Else
                If DataGridView1.CurrentRow.Cells("is_kit").Value = 0 Then
                    SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage2")
                    SaleOrderDetailForm.isKitLBL.Text = 0

                Else
                    SaleOrderDetailForm.isKitLBL.Text = 1
                End If
            End If
            If IsDBNull(DataGridView1.CurrentRow.Cells("count_items").Value) = True Then
                SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage3")
                SaleOrderDetailForm.isCartLBL.Text = 0
            Else
                If DataGridView1.CurrentRow.Cells("count_items").Value <= 1 Then
                    SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage3")
                    SaleOrderDetailForm.isCartLBL.Text = 0
                Else
                    SaleOrderDetailForm.isCartLBL.Text = 1

                End If
            End If

            ' DBNull and Nothing both become "0", so an empty mediation status reaches the detail
            ' form as "0".
            If IsDBNull(DataGridView1.CurrentRow.Cells("mediation_status").Value) = True Or IsNothing(DataGridView1.CurrentRow.Cells("mediation_status").Value) Then
                SaleOrderDetailForm.MediationStatusTxt.Text = "0"
            Else
                SaleOrderDetailForm.MediationStatusTxt.Text = DataGridView1.CurrentRow.Cells("mediation_status").Value
            End If

            SaleOrderDetailForm.SaleOrderIdTxt.Text = _SaleOrderId
            ' ShowDialog blocks until the detail form is closed.
            SaleOrderDetailForm.ShowDialog()

        End If

    End Sub

    ''' <summary>
    ''' Sends each checked row as its own request through clsAutoFactura.Enviar, built like the
    ''' requests in NoConsolidado_LISTO, and judges the reply by whether msg contains "OK". Each
    ''' result goes to the log grid; with sales_reinvoicing at 1 it is also stored in
    ''' autofactura_request, with response_id 1 for OK and 0 otherwise.
    ''' </summary>
    Private Sub NoConsolidado(af_url As String, query As MySqlCommand)
        Dim wc As New WebClient()
        Dim official As String
        Dim supplier_id As String
        Dim product_name As String
        Dim qty As String
        Dim category_id As String
        Dim customer_id As Integer
        Dim unit_cost_tax_exc As Single
        Dim newRow() As String
        Dim discount_one As String
        Dim Indice As String = "0"
        Dim dr As DataRow = ds_userinfo.Tables(0).Rows(0)
        Dim Incluye_envio As Boolean = False
        'Para agregar Indices

        If dr("sales_reinvoicing") = 1 Then
            Indice = InputBox("¿Desea agregar un indice a esta factura? Ingrese un numero, si no escriba 0", "Numero de Indice", "0")


            Select Case RadMessageBox.Show("¿Incluir costo de envio?", "Incluir envio", MessageBoxButtons.YesNoCancel, RadMessageIcon.Question)
                Case Windows.Forms.DialogResult.Yes
                    Incluye_envio = True
                Case Windows.Forms.DialogResult.Cancel
                    Exit Sub
            End Select
        End If

        For Each row As DataGridViewRow In DataGridView1.Rows
            If CBool(row.Cells("chk").Value) Then

                supplier_id = row.Cells("sale_order_id").Value
                official = row.Cells("reference_order_number").Value
                customer_id = row.Cells("customer_id").Value
                product_name = row.Cells("product_name").Value
                unit_cost_tax_exc = row.Cells("unit_price_tax_inc").Value / 1.16
                qty = row.Cells("quantity").Value
                category_id = row.Cells("category_id").Value

                Dim item_one As String
                Dim prod_one As String
                Dim qty_one As String
                Dim shipping_one As String

                item_one = "items[0][stock_id]=" & category_id



                'Dependiendo de si es reinvoice o no, asi se genera la descripcion
                'Para Reinvoicing
                If dr("sales_reinvoicing") = 1 Then
                    prod_one = "items[0][description]=" & official & "_" & supplier_id & "_" & row.Cells("product_name").Value
                Else
                    prod_one = "items[0][description]=" & official & "_" & row.Cells("product_name").Value

                End If

                shipping_one = "items[0][price]=" & unit_cost_tax_exc
                discount_one = "items[0][discount]=0"
                qty_one = "items[0][qty]=" & qty

                Dim invoice_response_str As String = row.Cells("invoice_response_str").Value.ToString()

                Dim Costo_Envio As Single

                If row.Cells("shipping_amount").Value.ToString().Trim.Length = 0 Then
                    Costo_Envio = 0
                Else
                    Costo_Envio = Single.Parse(row.Cells("shipping_amount").Value)
                End If

                ' A row whose earlier invoice response contains "OK" is logged as already sent and
                ' skipped, unless reinvoicing is on.
                If invoice_response_str.IndexOf("OK", StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                    If dr("sales_reinvoicing") = 0 Then
                        newRow = New String() {supplier_id, "ERROR", "Pedido enviado anteriormente a AutoFactura"}
                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(newRow)
                        Continue For
                    End If
                End If


                Dim lineaEnvio As String

                If customer_id = 27 And Incluye_envio = True And Costo_Envio > 0 Then


                    Dim item_two As String
                    Dim prod_two As String
                    Dim qty_two As String
                    Dim shipping_two As String
                    Dim discount_two As String

                    item_two = "items[1][stock_id]=78102205"
                    prod_two = "items[1][description]=envio"
                    shipping_two = "items[1][price]=" & Costo_Envio / 1.16
                    discount_two = "items[1][discount]=0"
                    qty_two = "items[1][qty]=1"
                    lineaEnvio = item_one & "&" & prod_one & "&" & shipping_one & "&" & discount_one & "&" & qty_one & "&" & item_two & "&" & prod_two & "&" & shipping_two & "&" & discount_two & "&" & qty_two & "&"

                Else
                    lineaEnvio = item_one & "&" & prod_one & "&" & shipping_one & "&" & discount_one & "&" & qty_one & "&"

                End If


                Dim Ref As String
                'Revision para el reporte
                If Indice <> "0" And Len(Indice) > 0 Then
                    Ref = "ref=" & official & "_" & supplier_id & "_" & Indice
                Else
                    Ref = "ref=" & official & "_" & supplier_id
                End If


                'Elimina la ultima &
                lineaEnvio = lineaEnvio.Substring(0, lineaEnvio.Length - 1)

                lineaEnvio = Ref & "&" & lineaEnvio

                'AutoFactura.Enviar metodo json
                Try
                    Dim AutoFactura As New MerchantBLLWPF.Modelos.clsAutoFactura

                    Dim response As MerchantBLLWPF.Modelos.RespuestaAutoFactura = AutoFactura.Enviar(lineaEnvio)

                    ' A reply counts as success only when msg contains "OK" in any letter case;
                    ' the stored text is prefixed with "ERROR: " or "OK: " accordingly.
                    If response.msg.IndexOf("OK", StringComparison.CurrentCultureIgnoreCase) < 0 Then
                        newRow = New String() {supplier_id, "ERROR", response.msg}
                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(newRow)

                        'Insertaremos la respuesta del error de Autofactura

                        'Debemos verificar antes de insertar
                        If ds_userinfo.Tables(0).Rows(0)("sales_reinvoicing") = 1 Then
                            Dim debug_query As New MySqlCommand

                            official = row.Cells("reference_order_number").Value
                            debug_query.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) " &
                                                      "VALUES (@sale_order_id,@reference_order_number,'OT','0',@request_str,@response_str, NOW())"
                            debug_query.Parameters.AddWithValue("@sale_order_id", supplier_id)
                            debug_query.Parameters.AddWithValue("@reference_order_number", official)
                            debug_query.Parameters.AddWithValue("@request_str", lineaEnvio)
                            debug_query.Parameters.AddWithValue("@response_str", "ERROR: " & response.msg)

                            _InsertUpdateData(debug_query)
                        End If

                    Else

                        newRow = New String() {supplier_id, "OK", response.msg}
                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(newRow)

                        'Insertaremos la respuesta del OK de Autofactura
                        If ds_userinfo.Tables(0).Rows(0)("sales_reinvoicing") = 1 Then
                            Dim debug_query As New MySqlCommand

                            official = row.Cells("reference_order_number").Value
                            debug_query.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) " &
                                                      "VALUES (@sale_order_id,@reference_order_number,'OT','1',@request_str,@response_str, NOW())"
                            debug_query.Parameters.AddWithValue("@sale_order_id", supplier_id)
                            debug_query.Parameters.AddWithValue("@reference_order_number", official)
                            debug_query.Parameters.AddWithValue("@request_str", lineaEnvio)
                            debug_query.Parameters.AddWithValue("@response_str", "OK: " & response.msg)

                            _InsertUpdateData(debug_query)
                        End If
                    End If
                Catch ex As Exception
                    ' An exception while building or sending is logged as ERROR, and with
                    ' reinvoicing on it is stored with an empty request_str and the bare exception
                    ' text.
                    newRow = New String() {supplier_id, "ERROR", ex.Message}
                    WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(newRow)

                    'Insertaremos la respuesta del error de Autofactura
                    If ds_userinfo.Tables(0).Rows(0)("sales_reinvoicing") = 1 Then
                        Dim debug_query As New MySqlCommand

                        official = row.Cells("reference_order_number").Value
                        debug_query.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) " &
                                                  "VALUES (@sale_order_id,@reference_order_number,'OT','0','',@response_str, NOW())"
                        debug_query.Parameters.AddWithValue("@sale_order_id", supplier_id)
                        debug_query.Parameters.AddWithValue("@reference_order_number", official)
                        debug_query.Parameters.AddWithValue("@response_str", ex.Message)

                        _InsertUpdateData(debug_query)
                    End If
                End Try
            End If
        Next
    End Sub
    ''' <summary>
    ''' Records one request string per checked row in autofactura_request with response_id 1 and a
    ''' fixed response text, without calling any endpoint, and logs an OK line per order. Rows
    ''' already answered with "OK" are skipped unless sales_reinvoicing is 1. The index and shipping
    ''' prompts are asked once per run, and only when that flag is 1.
    ''' </summary>
    Private Sub NoConsolidado_LISTO(af_url As String, query As MySqlCommand)
        Dim wc As New WebClient()
        Dim official As String
        Dim supplier_id As String
        Dim product_name As String
        Dim qty As String
        Dim category_id As String
        Dim customer_id As Integer
        Dim unit_cost_tax_exc As Single
        Dim newRow() As String
        Dim discount_one As String
        Dim Indice As String = "0"
        ' The user's settings row must exist; its sales_reinvoicing value decides the prompts, the
        ' description format and whether resending is allowed.
        Dim dr As DataRow = ds_userinfo.Tables(0).Rows(0)
        Dim Incluye_envio As Boolean = False
        'Para agregar Indices

        If dr("sales_reinvoicing") = 1 Then
            ' InputBox gives an empty string on cancel, which the ref step treats like "0", no
            ' index.
            Indice = InputBox("¿Desea agregar un indice a esta factura? Ingrese un numero, si no escriba 0", "Numero de Indice", "0")


            ' Cancel stops before any row is handled; No just leaves shipping out of every
            ' request.
            Select Case RadMessageBox.Show("¿Incluir costo de envio?", "Incluir envio", MessageBoxButtons.YesNoCancel, RadMessageIcon.Question)
                Case Windows.Forms.DialogResult.Yes
                    Incluye_envio = True
                Case Windows.Forms.DialogResult.Cancel
                    Exit Sub
            End Select
        End If

        For Each row As DataGridViewRow In DataGridView1.Rows
            If CBool(row.Cells("chk").Value) Then

                ' supplier_id holds the row's sale_order_id and official holds its
                ' reference_order_number; the two together form the description and the ref.
                supplier_id = row.Cells("sale_order_id").Value
                official = row.Cells("reference_order_number").Value
                customer_id = row.Cells("customer_id").Value
                product_name = row.Cells("product_name").Value
                ' The tax-inclusive unit price is divided by 1.16 and kept as a Single; example:
                ' 116 gives 100 and 58 gives 50.
                unit_cost_tax_exc = row.Cells("unit_price_tax_inc").Value / 1.16
                qty = row.Cells("quantity").Value
                category_id = row.Cells("category_id").Value

                Dim item_one As String
                Dim prod_one As String
                Dim qty_one As String
                Dim shipping_one As String

                ' The item's stock_id is filled from the row's category_id.
                item_one = "items[0][stock_id]=" & category_id



                'Dependiendo de si es reinvoice o no, asi se genera la descripcion
                'Para Reinvoicing
                If dr("sales_reinvoicing") = 1 Then
                    ' With reinvoicing on, the description also carries the order id; example:
                    ' reference R1, order 55, product Cap gives "R1_55_Cap", and with it off,
                    ' "R1_Cap".
                    prod_one = "items[0][description]=" & official & "_" & supplier_id & "_" & row.Cells("product_name").Value
                Else
                    prod_one = "items[0][description]=" & official & "_" & row.Cells("product_name").Value

                End If

                shipping_one = "items[0][price]=" & unit_cost_tax_exc
                discount_one = "items[0][discount]=0"
                qty_one = "items[0][qty]=" & qty

                ' DBNull.ToString is empty, so a NULL invoice response never contains "OK" and the
                ' row goes through.
                Dim invoice_response_str As String = row.Cells("invoice_response_str").Value.ToString()

                Dim Costo_Envio As Single

                ' A blank or NULL shipping amount counts as 0; any other value goes through
                ' Single.Parse, which throws on text that is not a number.
                If row.Cells("shipping_amount").Value.ToString().Trim.Length = 0 Then
                    Costo_Envio = 0
                Else
                    Costo_Envio = Single.Parse(row.Cells("shipping_amount").Value)
                End If

                ' With reinvoicing off, an order whose earlier response contains "OK" is logged as
                ' already sent and skipped; with it on, the order is recorded again.
                If invoice_response_str.IndexOf("OK", StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                    If dr("sales_reinvoicing") = 0 Then
                        newRow = New String() {supplier_id, "ERROR", "Pedido enviado anteriormente a Listo"}
                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(newRow)
                        Continue For
                    End If
                End If


                Dim lineaEnvio As String

                ' A second item is added only when customer_id is 27, shipping was chosen and the
                ' amount is above 0; it has quantity 1, its own fixed stock_id and the amount
                ' divided by 1.16, so 232 gives 200.
                If customer_id = 27 And Incluye_envio = True And Costo_Envio > 0 Then


                    Dim item_two As String
                    Dim prod_two As String
                    Dim qty_two As String
                    Dim shipping_two As String
                    Dim discount_two As String

                    item_two = "items[1][stock_id]=78102205"
                    prod_two = "items[1][description]=envio"
                    shipping_two = "items[1][price]=" & Costo_Envio / 1.16
                    discount_two = "items[1][discount]=0"
                    qty_two = "items[1][qty]=1"
                    lineaEnvio = item_one & "&" & prod_one & "&" & shipping_one & "&" & discount_one & "&" & qty_one & "&" & item_two & "&" & prod_two & "&" & shipping_two & "&" & discount_two & "&" & qty_two & "&"

                Else
                    ' Every field, the last one included, is followed by "&", so exactly one
                    ' trailing "&" is cut before the ref is put in front.
                    lineaEnvio = item_one & "&" & prod_one & "&" & shipping_one & "&" & discount_one & "&" & qty_one & "&"

                End If


                Dim Ref As String
                'Revision para el reporte
                If Indice <> "0" And Len(Indice) > 0 Then
                    ' The index is appended only when it is neither "0" nor empty; example: R1,
                    ' order 55 and index 2 give "ref=R1_55_2", while index 0 gives "ref=R1_55".
                    Ref = "ref=" & official & "_" & supplier_id & "_" & Indice
                Else
                    Ref = "ref=" & official & "_" & supplier_id
                End If


                'Elimina la ultima &
                lineaEnvio = lineaEnvio.Substring(0, lineaEnvio.Length - 1)

                ' Example result:
                ' "ref=R1_55&items[0][stock_id]=7&items[0][description]=R1_55_Cap&items[0][price]=100&items[0][discount]=0&items[0][qty]=1".
                lineaEnvio = Ref & "&" & lineaEnvio

                ' Storing the request is the send step here: one row per order with response_id 1,
                ' then an OK line in the log.
                Try

                    Dim debug_query As New MySqlCommand

                    official = row.Cells("reference_order_number").Value
                    debug_query.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number, source,response_id,request_str,response_str,date_created) " &
                                                    " VALUES (@sale_order_id,@reference_order_number,'OT','1',@request_str,'OK: ENVIADO A LISTO', NOW())"
                    debug_query.Parameters.AddWithValue("@sale_order_id", supplier_id)
                    debug_query.Parameters.AddWithValue("@reference_order_number", official)
                    debug_query.Parameters.AddWithValue("@request_str", lineaEnvio)

                    _InsertUpdateData(debug_query)

                    newRow = New String() {supplier_id, "OK", "Listo"}
                    WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(newRow)


                Catch ex As Exception
                    ' If the insert fails, the order is logged as ERROR, and with reinvoicing on,
                    ' a second insert stores the exception text with response_id 0 and an empty
                    ' request_str; a failure of that second insert is not caught here.
                    newRow = New String() {supplier_id, "ERROR", ex.Message}
                    WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(newRow)

                    'Insertaremos la respuesta del error de Autofactura
                    If ds_userinfo.Tables(0).Rows(0)("sales_reinvoicing") = 1 Then
                        Dim debug_query As New MySqlCommand

                        official = row.Cells("reference_order_number").Value
                        debug_query.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) " &
                                                  "VALUES (@sale_order_id,@reference_order_number,'OT','0','',@response_str, NOW())"
                        debug_query.Parameters.AddWithValue("@sale_order_id", supplier_id)
                        debug_query.Parameters.AddWithValue("@reference_order_number", official)
                        debug_query.Parameters.AddWithValue("@response_str", ex.Message)

                        _InsertUpdateData(debug_query)
                    End If
                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Asks for an Excel file and passes it with a sheet number to clsImportaExcel.ImportaExcel;
    ''' any exception, including a sheet answer that cannot become a Byte, is shown in an error box.
    ''' </summary>
    Private Sub cmdImportarExcel_Click(sender As Object, e As EventArgs) Handles cmdImportarExcel.Click


        Try
            Dim hoja As Byte
            Dim openFileDialog As New OpenFileDialog()
            openFileDialog.Title = "Seleccione el archivo Excel a importar"
            openFileDialog.Filter = "Archivos de Excel (*.xls, *.xlsx)|*.xls;*.xlsx"

            If openFileDialog.ShowDialog() = DialogResult.OK Then
                Dim clsExcel As New clsImportaExcel

                ' VerificaExcel's result is taken as the sheet count; with 1, that same value is
                ' passed as the sheet number, and above 1 the user types one. Cancelling that
                ' prompt gives an empty string, which cannot convert to Byte and throws into the
                ' Catch.
                hoja = clsExcel.VerificaExcel(openFileDialog.FileName)
                If hoja > 1 Then
                    hoja = InputBox("Este archivo tiene mas de una hoja. Seleccione la hoja que desea importar.", "Archivo con varias hojas", 1)
                End If


                clsExcel.ImportaExcel(openFileDialog.FileName, hoja)
                RadMessageBox.Show("Archivo importado correctamente.", "Archivo importado", MessageBoxButtons.OK, RadMessageIcon.Info)
            End If

        Catch ex As Exception
            RadMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
        End Try


    End Sub

    ''' <summary>
    ''' Follows the same flow as the import button, but the file and sheet go to
    ''' clsImportaExcel.EnviaAF.
    ''' </summary>
    Private Sub cmdImportarAF_Click(sender As Object, e As EventArgs) Handles cmdImportarAF.Click


        Try
            Dim hoja As Byte
            Dim openFileDialog As New OpenFileDialog()
            openFileDialog.Title = "Seleccione el archivo Excel a importar"
            openFileDialog.Filter = "Archivos de Excel (*.xls, *.xlsx)|*.xls;*.xlsx"

            If openFileDialog.ShowDialog() = DialogResult.OK Then
                Dim clsExcel As New clsImportaExcel

                hoja = clsExcel.VerificaExcel(openFileDialog.FileName)
                If hoja > 1 Then
                    hoja = InputBox("Este archivo tiene mas de una hoja. Seleccione la hoja que desea importar.", "Archivo con varias hojas", 1)
                End If

                clsExcel.EnviaAF(openFileDialog.FileName, hoja)
                RadMessageBox.Show("Archivo enviado a AF correctamente.", "Archivo enviado", MessageBoxButtons.OK, RadMessageIcon.Info)
            End If

        Catch ex As Exception
            RadMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Asks for confirmation, then, with sales_reinvoicing on, asks whether to consolidate: Yes
    ''' records one request covering all checked rows, No records one per row through
    ''' NoConsolidado_LISTO, and Cancel stops. With the flag off it goes straight to
    ''' NoConsolidado_LISTO. The closing message and the log form appear after either path, even
    ''' when some rows were logged as errors, but not after an early exit.
    ''' </summary>
    Private Sub BtnEnviarListo_Click(sender As Object, e As EventArgs) Handles BtnEnviarListo.Click
        Dim response As DialogResult = RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo en MERCHANT, desea continuar?", "Aviso", MessageBoxButtons.YesNo, RadMessageIcon.Question)
        ' The dialog offers only Yes and No, so anything but No goes on.
        If response = DialogResult.No Then
            Exit Sub
        End If

        Dim wc As New WebClient()
        Dim Official As String
        Dim supplier_id As String
        Dim customer_id As Integer
        Dim product_name As String
        Dim unit_cost_tax_exc As String
        Dim qty As String
        Dim category_id As String
        Dim newRow() As String
        Dim Ref As String

        Dim AF_query As New MySqlCommand
        ' The configured endpoint is read here and handed to NoConsolidado_LISTO as af_url.
        AF_query.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_MERCADOTAUTOFACTURA';"
        Dim AF_url = _execScalar(AF_query)

        Dim dr As DataRow = ds_userinfo.Tables(0).Rows(0)

        ' Revision marcados
        If dr("sales_reinvoicing") = 1 Then
            ' Si es la linea de enviar factura consolidada
            Select Case RadMessageBox.Show("¿Crear una factura consolidada con estas lineas?", "Atención", MessageBoxButtons.YesNoCancel, RadMessageIcon.Question)
                Case Windows.Forms.DialogResult.Yes
                    Dim So As String : So = ""
                    Official = ""
                    Dim item_one As String : item_one = ""
                    Dim prod_one As String : prod_one = ""
                    Dim shipping_one As String : shipping_one = ""
                    Dim lpdiscount As String : lpdiscount = ""
                    Dim qty_one As String : qty_one = ""
                    Dim Items_array As String : Items_array = ""
                    Dim Indice As String : Indice = "0"
                    Dim Incluye_envio As Boolean : Incluye_envio = False
                    'Para agregar Indices

                    If dr("sales_reinvoicing") = 1 Then
                        Indice = InputBox("¿Desea agregar un indice a esta factura? Ingrese un numero, si no escriba 0", "Numero de Indice", "0")


                        Select Case RadMessageBox.Show("¿Incluir costo de envio?", "Incluir envio", MessageBoxButtons.YesNoCancel, RadMessageIcon.Question)
                            Case Windows.Forms.DialogResult.Yes
                                Incluye_envio = True
                            Case Windows.Forms.DialogResult.Cancel
                                Exit Sub
                        End Select
                    End If


                    Dim i As Integer : i = 0
                    ' First pass: checks each ticked row and adds its items to Items_array and its
                    ' order id plus "_" to So; nothing is written to the database in this pass.
                    For Each row As DataGridViewRow In DataGridView1.Rows
                        If CBool(row.Cells("chk").Value) Then
                            supplier_id = row.Cells("sale_order_id").Value
                            Official = row.Cells("reference_order_number").Value
                            customer_id = row.Cells("customer_id").Value
                            product_name = row.Cells("product_name").Value
                            unit_cost_tax_exc = row.Cells("unit_price_tax_inc").Value / 1.16

                            qty = row.Cells("quantity").Value
                            category_id = row.Cells("category_id").Value

                            ' A single row in category 1010101 ends the whole run before anything
                            ' is stored, because the inserts happen only in the second pass.
                            If category_id = "1010101" Then
                                MsgBox("Producto en categoria generica, rectificar categoria: " & supplier_id, vbOKOnly + vbInformation, "Aviso")
                                Exit Sub
                            End If

                            Dim Costo_Envio As Single

                            If row.Cells("shipping_amount").Value.ToString().Trim.Length = 0 Then
                                Costo_Envio = 0
                            Else
                                Costo_Envio = Single.Parse(row.Cells("shipping_amount").Value)
                            End If

                            'Prepara la cadena de los que se agruparan, y de los que no
                            'Les pondremos el guion bajo para que se genere el array correcto al recibirlo
                            So = So & supplier_id & "_"
                            ' Items are numbered with the running counter i, so one request lists
                            ' items[0] through items[n] across all checked orders.
                            item_one = "items[" & i & "][stock_id]=" & category_id
                            If dr("sales_reinvoicing") = 1 Then
                                prod_one = "items[" & i & "][description]=" & Official & "_" & supplier_id & "_" & product_name
                            Else
                                prod_one = "items[" & i & "][description]=" & Official & "_" & product_name
                            End If
                            shipping_one = "items[" & i & "][price]=" & unit_cost_tax_exc
                            lpdiscount = "items[" & i & "][discount]=0"
                            qty_one = "items[" & i & "][qty]=" & qty

                            ' The shipping item takes index i + 1, so i moves on by two for a row
                            ' that has one; the same customer, choice and amount conditions apply
                            ' as in the per-row routine.
                            If customer_id = 27 And Incluye_envio = True And Costo_Envio > 0 Then
                                Dim item_two As String
                                Dim prod_two As String
                                Dim qty_two As String
                                Dim shipping_two As String
                                Dim discount_two As String

                                item_two = "items[" & (i + 1) & "][stock_id]=78102205"
                                prod_two = "items[" & (i + 1) & "][description]=envio"
                                shipping_two = "items[" & (i + 1) & "][price]=" & Costo_Envio / 1.16
                                discount_two = "items[" & (i + 1) & "][discount]=0"
                                qty_two = "items[" & (i + 1) & "][qty]=1"

                                Items_array = Items_array & item_one & "&" & prod_one & "&" & shipping_one & "&" & lpdiscount & "&" & qty_one & "&" & item_two & "&" & prod_two & "&" & shipping_two & "&" & discount_two & "&" & qty_two & "&"
                                i = i + 1
                            Else
                                Items_array = Items_array & item_one & "&" & prod_one & "&" & shipping_one & "&" & lpdiscount & "&" & qty_one & "&"
                            End If
                            ' i advances per checked row and per shipping line, so item indices run
                            ' 0, 1, 2 without gaps in the order the grid lists them.
                            i = i + 1

                        End If
                    Next

                    'Ahora si hacemos el proceso de agrupar, dependiendo del tipo de cliente
                    'Elimina la ultima _
                    So = So.Substring(0, So.Length - 1)

                    ' With no checked rows, So is empty and the Substring just before this gets a
                    ' length of -1, which throws ArgumentOutOfRangeException outside any Try.
                    If Indice <> "0" And Len(Indice) > 0 Then
                        ' Official comes from the last checked row, and So holds every order id;
                        ' example: rows R1/55 and R2/56 with index 3 give "ref=R2_55_56_3".
                        Ref = "ref=" & Official & "_" & So & "_" & Indice
                    Else
                        Ref = "ref=" & Official & "_" & So
                    End If

                    'Elimina la ultima &
                    Items_array = Items_array.Substring(0, Items_array.Length - 1)

                    ' Items_array now starts with the ref, followed by every item of every checked
                    ' order.
                    Items_array = Ref & "&" & Items_array

                    Dim dr_query As New MySqlCommand
                    Try
                        ' Second pass: one autofactura_request row per checked order, each holding
                        ' the same full consolidated request and response_id 0; Parameters.Clear
                        ' is needed because the one command object is reused for every order.
                        For Each row As DataGridViewRow In DataGridView1.Rows
                            If CBool(row.Cells("chk").Value) Then
                                supplier_id = row.Cells("sale_order_id").Value
                                Official = row.Cells("reference_order_number").Value

                                dr_query.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created)" &
                                                    " VALUES (@sale_order_id,@reference_order_number,'OT','0',@request_str,'OK: ENVIADO A LISTO', NOW())"
                                dr_query.Parameters.Clear()
                                dr_query.Parameters.AddWithValue("@sale_order_id", supplier_id)
                                dr_query.Parameters.AddWithValue("@reference_order_number", Official)
                                dr_query.Parameters.AddWithValue("@request_str", Items_array)

                                _InsertUpdateData(dr_query)

                                newRow = New String() {So, "OK", Ref}

                            End If
                        Next
                        ' The log gets a single line for the whole batch, keyed by the joined
                        ' order ids.
                        newRow = New String() {So, "OK", Ref}
                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(newRow)
                    Catch ex As Exception
                        ' On any failure, every checked order gets an error row with the exception
                        ' text, including orders whose OK row was stored before the failure, which
                        ' then have both.
                        For Each row As DataGridViewRow In DataGridView1.Rows
                            If CBool(row.Cells("chk").Value) Then
                                supplier_id = row.Cells("sale_order_id").Value
                                Official = row.Cells("reference_order_number").Value

                                dr_query.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created)" &
                                            "  VALUES (@sale_order_id,@reference_order_number,'OT','0',@request_str,@response_str, NOW())"
                                dr_query.Parameters.Clear()
                                dr_query.Parameters.AddWithValue("@sale_order_id", supplier_id)
                                dr_query.Parameters.AddWithValue("@reference_order_number", Official)
                                dr_query.Parameters.AddWithValue("@request_str", Items_array)
                                dr_query.Parameters.AddWithValue("@response_str", ex.Message)

                                _InsertUpdateData(dr_query)
                            End If
                        Next
                        newRow = New String() {So, "ERROR", ex.Message}
                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(newRow)
                    End Try


                Case Windows.Forms.DialogResult.No
                    ' Declining consolidation falls back to one recorded request per checked row.
                    NoConsolidado_LISTO(AF_url, AF_query)

                Case Windows.Forms.DialogResult.Cancel
                    Exit Sub
            End Select
        Else
            NoConsolidado_LISTO(AF_url, AF_query)
        End If

        ' Reached after both the consolidated and the per-row paths; per-row errors appear only in
        ' the log form shown next.
        RadMessageBox.Show("Proceso Termino con Exito.", "Aviso", MessageBoxButtons.OK, RadMessageIcon.Info)
        WarehouseDeliveryOrderListLog.Show()
    End Sub

    Private Sub btnExportarListo_Click(sender As Object, e As EventArgs) Handles btnExportarListo.Click
    End Sub

    Private Sub btnFacturaListo_Click(sender As Object, e As EventArgs) Handles btnFacturaListo.Click

    End Sub


    ''' <summary>
    ''' Posts json_request as UTF-8 JSON to the configured base URL plus "invoicing/generate_xml",
    ''' with a "Token" Authorization header, and returns the response body. A body of 100 characters
    ''' or fewer is treated as an error. Every failure shows a message, is tracked through
    ''' ModelMain._addRequestTrack with "0", and returns an empty string, so callers must test for
    ''' "".
    ''' </summary>
    Public Function GenerateXML(json_request As Object, SaleOrderId As Object) As String

        Dim xml_Request_Str As String
        Dim xml_Response_Str As String
        Dim xml_request As HttpWebRequest
        Dim xml_response As HttpWebResponse

        Dim AF_query As New MySqlCommand
        AF_query.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_API_URL_PROD';"
        ' The settings lookups run before the Try, so a failing query here reaches the caller as
        ' an exception instead of returning "".
        Dim url = _execScalar(AF_query)

        AF_query.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_TOKEN_PROD';"
        Dim CredentialsToken = _execScalar(AF_query)

        AF_query.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_ID_PROD';"
        Dim VaultPrivateKeysId = _execScalar(AF_query)

        AF_query.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_CERTIFICATE_NUM_PROD';"
        Dim CertificateNum = _execScalar(AF_query)

        AF_query.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_RFC_ID_PROD';"
        Dim RfcId = _execScalar(AF_query)

        AF_query.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_CERTIFICADO_BASE64_PROD';"
        Dim CertificoBase = _execScalar(AF_query)

        Try
            ' The path is appended directly, so the stored base URL must end with a slash.
            url += "invoicing/generate_xml"

            xml_request = HttpWebRequest.Create(url)
            xml_request.Headers("Authorization") = "Token " & CredentialsToken
            xml_request.Headers("cache-control") = "no-cache"
            xml_request.Method = "POST"
            xml_request.ContentType = "application/json"


            xml_Request_Str = json_request

            Using reqStream As Stream = xml_request.GetRequestStream()
                ' The length written is the UTF-8 byte count, not the character count, which
                ' differs for non-ASCII text.
                reqStream.Write(System.Text.Encoding.UTF8.GetBytes(xml_Request_Str), 0, System.Text.Encoding.UTF8.GetBytes(xml_Request_Str).Count)
            End Using

            ' GetResponse throws WebException for error status codes, so those replies go to the
            ' WebException branch, which closes the response before reporting.
            xml_response = xml_request.GetResponse()
            Using xml_response
                Using sr As New StreamReader(xml_response.GetResponseStream())
                    xml_Response_Str = sr.ReadToEnd()
                End Using
            End Using

            Dim xml_response_str_doc As String = xml_Response_Str
            ' Example: a 40-character reply is thrown as an exception carrying that text, reaches
            ' the general Catch, is shown and tracked, and "" is returned.
            If Len(xml_response_str_doc) > 100 Then
                Return xml_response_str_doc
            Else
                Throw New Exception(xml_response_str_doc)
            End If

        Catch wex As WebException
            'aqui sería donde se marca el error

            xml_Response_Str = wex.Message
            If wex.Response IsNot Nothing Then wex.Response.Close()
            Dim xml_request_desc As String = xml_request.ToString()

            MsgBox("Ocurrio generar el XML: " & Environment.NewLine & wex.Message, MsgBoxStyle.Critical, "Error")

            ModelMain._addRequestTrack(xml_Request_Str, xml_Response_Str, "0", SaleOrderId, "Merch Listo")

            Dim xml_result_msg = ""

            Return xml_result_msg

        Catch ex As Exception

            xml_Response_Str = ex.Message

            MsgBox("Ocurrio generar el XML: " & Environment.NewLine & ex.Message, MsgBoxStyle.Critical, "Error")

            ModelMain._addRequestTrack(xml_Request_Str, xml_Response_Str, "0", SaleOrderId, "Merch Listo")
            Dim xml_result_msg = ""
            Return xml_result_msg
        End Try
    End Function
    ''' <summary>
    ''' Asks clsListo.Generatesignusingprivatekey to sign message with the configured URL, token,
    ''' RFC id and vault key id, tracks the message with the resulting Signature, and returns the
    ''' whole result. On any exception it shows a message, tracks the exception text and returns
    ''' Nothing, so callers must check for Nothing before using the result.
    ''' </summary>
    Public Function Generate_sign_using_private_key(message As Object, SaleOrderId As Object) As MerchantBLLWPF.Modelos.AtributosResponseGenerateSignUsingPrivateKey


        Dim clslisto As New MerchantBLLWPF.Modelos.clsListo
        Dim signature_response As String
        Dim signature_request As String

        Dim AF_query As New MySqlCommand
        AF_query.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_API_URL_PROD';"
        Dim url = _execScalar(AF_query)

        AF_query.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_TOKEN_PROD';"
        Dim CredentialsToken = _execScalar(AF_query)

        AF_query.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_ID_PROD';"
        Dim VaultPrivateKeysId = _execScalar(AF_query)

        AF_query.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_RFC_ID_PROD';"
        Dim RfcId = _execScalar(AF_query)


        Dim signature_result As MerchantBLLWPF.Modelos.AtributosResponseGenerateSignUsingPrivateKey = New MerchantBLLWPF.Modelos.AtributosResponseGenerateSignUsingPrivateKey()

        signature_response = message
        signature_request = ""

        Try

            signature_result = clslisto.Generatesignusingprivatekey(url, CredentialsToken, RfcId, VaultPrivateKeysId, message)
            signature_request = signature_result.Signature
            ' The first tracked value is the message passed in and the second is the signature,
            ' whatever the local names suggest.
            ModelMain._addRequestTrack(signature_response, signature_request, "0", SaleOrderId, "Merch Listo")
            Return signature_result

        Catch ex As Exception

            signature_request = ex.Message

            MsgBox("Ocurrio un error al crear guia: " & Environment.NewLine & ex.Message, MsgBoxStyle.Critical, "Error")

            ModelMain._addRequestTrack(signature_response, signature_request, "0", SaleOrderId, "Merch Listo")

            signature_result = Nothing
            Return signature_result

        End Try

    End Function
    ''' <summary>
    ''' Calls clsListo.Certify with the configured URL, token, certificate number and base64
    ''' certificate, plus the caller's xml, data and signature. On success it tracks the result's
    ''' Status text with an empty first value and returns the result; on an exception it shows a
    ''' message, tracks the exception text and returns Nothing.
    ''' </summary>
    Public Function GenerateCertify(xml As Object, data As Object, signature As Object, SaleOrderId As Object) As MerchantBLLWPF.Modelos.AtributosResponseCertify


        Dim clslisto As New MerchantBLLWPF.Modelos.clsListo
        Dim certifyResponse As String
        Dim certifyRequest As String

        Dim AF_query As New MySqlCommand
        AF_query.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_API_URL_PROD';"
        Dim url = _execScalar(AF_query)

        AF_query.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_TOKEN_PROD';"
        Dim CredentialsToken = _execScalar(AF_query)

        AF_query.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_CERTIFICATE_NUM_PROD';"
        Dim CertificateNum = _execScalar(AF_query)

        AF_query.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_CERTIFICADO_BASE64_PROD';"
        Dim CertificoBase = _execScalar(AF_query)

        Dim certify_result As MerchantBLLWPF.Modelos.AtributosResponseCertify = New MerchantBLLWPF.Modelos.AtributosResponseCertify()

        certifyResponse = ""
        certifyRequest = ""

        Try
            'API "certify"
            certify_result = clslisto.Certify(url, CredentialsToken, xml, data, CertificateNum, signature, CertificoBase)
            ' Status is turned into text only for the tracking record; the caller gets the result
            ' object itself.
            certifyRequest = certify_result.Status.ToString
            ModelMain._addRequestTrack(certifyResponse, certifyRequest, "0", SaleOrderId, "Merch Listo")
            Return certify_result

        Catch ex As Exception

            certifyRequest = ex.Message

            MsgBox("Ocurrio un error al crear la factura: " & Environment.NewLine & ex.Message, MsgBoxStyle.Critical, "Error")

            ModelMain._addRequestTrack(certifyResponse, certifyRequest, "0", SaleOrderId, "Merch Listo")

            certify_result = Nothing
            Return certify_result

        End Try

    End Function

    Private Sub BtnFacListoCS_SR_Click(sender As Object, e As EventArgs) Handles BtnFacListoCS_SR.Click


    End Sub

    Public Class ResultadoPedimento
        Public Property Exito As Boolean
        Public Property Customer As String
        Public Property NumeroPedimento As String
        Public Property purchase_order As String
        Public Property cantidad As Integer
    End Class

End Class
