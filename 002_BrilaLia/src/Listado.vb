' A Windows Forms screen for finding refund requests on sale orders and acting on them. On load it
' fills the channel and status lists, the default date range and the action list from lookup
' queries. The search button builds one SQL query from those filters and the search box, keeps the
' result in ds_orderlist and binds it to a grid whose first column is a checkbox. BtnAplicar_Click
' reads the checked rows and, by the chosen action, stores proof files in the refund row, writes a
' stored proof to a temporary file and opens it, or passes each row to GenerarPDF1 to build a
' refund form PDF. The grid column names set during the search are what the action, double-click
' and PDF code read cells by, so a search must run before any of them has rows to work on.
Imports System.IO
Imports MySqlConnector
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports Telerik.WinControls


Public Class Listado
    ''' <summary>
    ''' Last search result, shared between the search, which fills it and binds it to DataGridView1,
    ''' and the Excel export, which writes it out. It stays Nothing until a search runs, and the
    ''' search treats a Nothing result the same as an empty one.
    ''' </summary>
    Private ds_orderlist As DataTable

    Private Sub Listado_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim _Command As New MySqlCommand
        Dim ds_channel_list As DataSet
        Dim ds_status_list As DataSet
        Dim ds_sale_order_type_list As DataSet
        'Lista de canales
        _Command.CommandText = "SELECT 0 AS 'customer_id', '--Todos--' AS 'customer_name' 
                                UNION SELECT
	                                c.customer_id,
	                                c.customer_name 
                                FROM merchant_filter_customer_id as a
                                INNER JOIN customer as c on (c.customer_id = a.customer_id)
                                GROUP BY c.customer_id,c.customer_name 
                                ORDER BY 2;"
        ' Only customers listed in merchant_filter_customer_id are offered as channels; GROUP BY
        ' keeps one row per customer when a customer appears there more than once, and ORDER BY 2
        ' sorts the list by name.
        ds_channel_list = _GetDataSet(_Command, "ds_channel_list")
        With CustomerIdLB
            .DataSource = ds_channel_list.Tables(0)
            .DisplayMember = "customer_name"
            .ValueMember = "customer_id"
        End With
        'Lista de Status
        _Command.CommandText = "SELECT 0 AS 'sale_order_status_id', '--Todos--' AS 'status_name' UNION SELECT sale_order_status_id,status_name FROM sale_order_status ORDER BY 2;"
        ds_status_list = _GetDataSet(_Command, "ds_status_list")
        With StatusIdLB
            .DataSource = ds_status_list.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "sale_order_status_id"
            ' Index 0 preselects the first row of the name-sorted status list.
            .SelectedIndex = 0
        End With
        'Lista de Sale Orden type
        _Command.CommandText = "SELECT 0 AS 'sale_order_type_id', '--Todos--' AS 'order_sale_name' UNION SELECT sale_order_type_id,order_sale_name FROM sale_order_type ORDER BY 2;"
        ds_sale_order_type_list = _GetDataSet(_Command, "ds_sale_order_type_list")
        ' The default range runs from today to tomorrow, so with the date filter on, the first
        ' search covers two days through the range branch of the search.
        DateTimePicker1.Value = Date.Now.AddDays(0)
        DateTimePicker2.Value = Date.Now.AddDays(1)
        'Cargar Acciones
        Dim actiondt As New DataTable
        ' Actions come from active merchant_action rows for the 'RefundList' form, ordered by
        ' action_order. BtnAplicar_Click picks its branch by comparing the exact action_name text,
        ' so renaming a row in that table changes which branch runs or makes it match none.
        _Command.CommandText = "select action_name from merchant_action where action_active = 1 and action_form = 'RefundList' order by action_order;"
        actiondt = _GetDataTable(_Command)
        With ActionMerchantCB
            .DataSource = actiondt
            .DisplayMember = "action_name"
            .ValueMember = "action_name"
            .SelectedIndex = 0
        End With
    End Sub
    ''' <summary>
    ''' The button only delegates; the search method is Public, so it can also be rerun from outside
    ''' this form.
    ''' </summary>
    Private Sub BtnBuscar_Click(sender As Object, e As EventArgs) Handles BtnBuscar.Click
        _SearchWarehouseDeliveryOrderList()
    End Sub
    ''' <summary>
    ''' Reads every filter, appends one WHERE condition per filter that is set to a fixed SELECT,
    ''' runs it, then rebuilds the grid columns by hand before binding the rows. Each result row is
    ''' a refund joined to one detail line of its order, so an order with three detail lines shows
    ''' its refund three times.
    ''' </summary>
    Public Sub _SearchWarehouseDeliveryOrderList()
        Dim FechaInicial As Date = DateTimePicker1.Value
        ' Dates become yyyy-MM-dd strings so they can be compared as text below and pasted
        ' straight into the SQL.
        Dim FechaInicialString As String = String.Format("{0:yyyy-MM-dd}", FechaInicial)
        Dim FechaFinal As Date = DateTimePicker2.Value
        Dim FechaFinalString As String = String.Format("{0:yyyy-MM-dd}", FechaFinal)
        ' Joins the customer_id of every selected list item, each followed by a comma; ids 3 and 7
        ' give "3,7,", which the next line trims to "3,7". With nothing selected the string stays
        ' empty and no channel filter is added.
        Dim Canales As String = CustomerIdLB.SelectedItems.Aggregate(Of String)("", Function(current, SelectItems) current + (SelectItems("customer_id") & ","))
        If Canales.Length > 0 Then Canales = Canales.Substring(0, Canales.Length - 1)
        ' Same joining for the selected status ids; the trailing comma is trimmed only when
        ' something was selected.
        Dim StatusSeleccionado As String = StatusIdLB.SelectedItems.Aggregate(Of String)("", Function(current, SelectItems) current + (SelectItems("sale_order_status_id") & ","))
        If StatusSeleccionado.Length > 0 Then StatusSeleccionado = StatusSeleccionado.Substring(0, StatusSeleccionado.Length - 1)
        Dim searchValue As String = SearchTxt.Text
        Dim _Command As New MySqlCommand()

        ' The grid is emptied before querying, so a search that finds nothing or stops on a bad
        ' date range leaves no rows from the previous search on screen.
        Me.DataGridView1.Columns.Clear()
        Me.DataGridView1.DataSource = Nothing
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        ' The query ends in WHERE 1 = 1 so every optional filter below can be appended as " AND
        ' ..." without checking whether it is the first. shipping_recipient is upper-cased, then
        ' accented vowels and Ñ are replaced and dots and commas removed, so 'José Peña, Jr.'
        ' becomes 'JOSE PENA JR'. TipoDevolucion turns the one-letter code into a word and yields
        ' NULL for any other code.
        _Command.CommandText = "SELECT
	sod.unit_price_tax_inc,
	us.user_name,
	rs.refund_status_name,
	R.sale_order_refund_id,
	R.FechaSolicitudDevolucion,
	soh.date_add,
	c.customer_name,
	R.sale_order_id,
	soh.reference_order_number,
	sod.quantity AS cantidad_pza_pedido,
    R.vchCelular,
	( sod.quantity * sod.unit_price_tax_inc ) AS Cantidad_Pedido,
	sos.status_name,
	REPLACE (
		REPLACE (
			REPLACE (
				REPLACE (
					REPLACE (
						REPLACE ( REPLACE ( REPLACE ( UPPER( soh.shipping_recipient ), 'Á', 'A' ), 'É', 'E' ), 'Í', 'I' ),
						'Ó',
						'O' 
					),
					'Ú',
					'U' 
				),
				'Ñ',
				'N' 
			),
			'.',
			'' 
		),
		',',
		'' 
	) AS shipping_recipient,
	sopl.payment_name,
	(
		CASE
			WHEN R.TipoDevolucion = 'T' THEN 'Total'
			WHEN R.TipoDevolucion = 'P' THEN 'Parcial'
			WHEN R.TipoDevolucion = 'E' THEN 'Envio'
			WHEN R.TipoDevolucion = 'C' THEN 'Compensacion'
			WHEN R.TipoDevolucion = 'O' THEN 'Otro'
		END
	) AS TipoDevolucion,
	p.product_name,
	R.CantidadDevolver AS Cantidad_Devolver,
	R.Total AS Dinero_a_Devolver,
	R.Observacion,
	R.CLABE,
	bn.bank_name,
	R.Factura,
	IF(R.Comprobante IS NULL, 'No', 'Si') AS TieneComprobante

FROM
	sale_order_refunds R
	JOIN sale_order_header soh ON R.sale_order_id = soh.sale_order_id
	JOIN customer c ON soh.customer_id = c.customer_id
	LEFT JOIN sale_order_payment_list sopl ON R.payment_id = sopl.payment_id
	JOIN sale_order_detail sod ON soh.sale_order_id = sod.sale_order_id
	LEFT JOIN product p ON sod.product_id = p.product_id
	LEFT JOIN Bank_Name_COL bn ON R.bank_id = bn.BANK_ID
	LEFT JOIN sale_order_status sos ON sod.sale_order_status_id = sos.sale_order_status_id
	LEFT JOIN refund_status rs ON R.refund_status_id = rs.refund_status_id
	LEFT JOIN `user` us ON R.user_created = us.user_id

WHERE 1 = 1 "


        'Filtros
        If Len(searchValue) > 3 Then
            ' Search text of 3 characters or fewer is ignored. Longer text is split on commas and
            ' each piece gets its own parameter, so "1001,ABC" yields @search0 and @search1, and
            ' the list "@search0,@search1" is tested against the order id, the channel reference
            ' and the unconverted shipping recipient. Spaces around the commas are kept, so "1001,
            ' ABC" searches for " ABC".
            Dim searchItems As String() = searchValue.Split(","c)
            Dim searchParams As New List(Of String)
            For idx As Integer = 0 To searchItems.Length - 1
                searchParams.Add("@search" & idx)
                _Command.Parameters.AddWithValue("@search" & idx, searchItems(idx))
            Next
            Dim searchList As String = String.Join(",", searchParams)
            _Command.CommandText = _Command.CommandText & " AND (R.sale_order_id in (" & searchList & ") OR soh.reference_order_number in (" & searchList & ") OR soh.shipping_recipient in (" & searchList & ") ) "
        End If
        ' yyyy-MM-dd strings sort in date order, so "2024-11-05" > "2024-11-02" detects an end
        ' date before the start; the pickers are reset to today and the search stops without
        ' running the query.
        If chb_FilterByDate.Checked Then
            If FechaInicialString > FechaFinalString Then
                DateTimePicker1.Value = Today()
                DateTimePicker2.Value = Today()
                RadMessageBox.Show("La fecha final debe ser posterior a la inicial.", "Fecha incorrecta", MessageBoxButtons.OK, RadMessageIcon.Error)
                Return
            End If
        Else
            ' "0" marks that no date range was chosen, which sends the date condition below to its
            ' two-month default.
            FechaInicialString = "0"
            FechaFinalString = "0"
        End If
        If Len(Canales) > 0 And Canales <> "0" Then
            _Command.CommandText = _Command.CommandText & " AND soh.customer_id in (" & Canales & ")"
        End If
        ' Filters on the status of the order detail line, not on the refund status shown in the
        ' grid.
        If Len(StatusSeleccionado) > 0 And StatusSeleccionado <> "0" Then
            _Command.CommandText = _Command.CommandText & " AND sod.sale_order_status_id in (" & StatusSeleccionado & ")"
        End If
        If FechaInicialString <> "0" And FechaFinalString <> "0" Then
            ' For a single day the stored timestamp is matched as text, so LIKE '%2024-11-02%'
            ' matches any time on that date.
            If FechaInicialString = FechaFinalString Then
                _Command.CommandText = _Command.CommandText & " AND R.FechaSolicitudDevolucion like '%" & FechaInicialString & "%'"
            Else
                ' The end date is made inclusive by comparing below the following midnight:
                ' 2024-11-01 to 2024-11-03 gives >= '2024-11-01' AND < DATE_ADD('2024-11-03',
                ' INTERVAL 1 DAY), that is before 2024-11-04.
                _Command.CommandText = _Command.CommandText & " AND R.FechaSolicitudDevolucion >= '" & FechaInicialString & "' AND R.FechaSolicitudDevolucion < DATE_ADD('" & FechaFinalString & "', INTERVAL 1 DAY)"
            End If
        Else
            ' Without a date filter, results go back two months from today's date; on 2024-11-02
            ' this keeps refunds requested from 2024-09-02 on.
            _Command.CommandText = _Command.CommandText & " AND R.FechaSolicitudDevolucion >= (DATE_SUB(CURDATE(), INTERVAL 2 MONTH))"
        End If

        ' Newest refund requests come first.
        _Command.CommandText = _Command.CommandText & " order by R.FechaSolicitudDevolucion desc "

        ds_orderlist = _GetDataTable(_Command)
        Dim NumRegistros As Integer
        ' A Nothing result and an empty table both report zero results and leave the grid without
        ' columns or rows.
        If IsNothing(ds_orderlist) Then
            NumRegistros = 0
            Me.GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
        Else
            NumRegistros = ds_orderlist.Rows.Count
            If NumRegistros <= 0 Then
                Me.GroupBox2.Text = "Resultado: 0"
                MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Else
                Me.GroupBox2.Text = "Resultado: " & NumRegistros & " registros"
                ' With AutoGenerateColumns off, only the columns defined below appear, each tied
                ' to a result field through DataPropertyName. ColumnCount = 24 creates text
                ' columns 0 to 23; inserting the checkbox at position 0 shifts them to 1 to 24,
                ' giving 25 columns, so every index from 1 to 24 used below exists.
                Me.DataGridView1.AutoGenerateColumns = False
                Me.DataGridView1.ColumnCount = 24
                Dim chk As New DataGridViewCheckBoxColumn
                chk.HeaderText = ""
                chk.Width = 25
                chk.Name = "chk"
                ' The checkbox column is named "chk", the name the action, select-all and
                ' unselect-all handlers read. It has no DataPropertyName, so checks live only in
                ' the grid and are lost when the next search rebuilds it.
                DataGridView1.Columns.Insert(0, chk)

                ' Column Name values are the keys other handlers read cells by, such as
                ' sale_order_id, and GenerarPDF1 receives values read through these names, so
                ' renaming a column here breaks those lookups.
                Me.DataGridView1.Columns(1).Name = "sale_order_refund_id"
                Me.DataGridView1.Columns(1).HeaderText = "Id_Reembolso"
                Me.DataGridView1.Columns(1).DataPropertyName = "sale_order_refund_id"
                Me.DataGridView1.Columns(1).Width = 50
                Me.DataGridView1.Columns(1).ReadOnly = True
                Me.DataGridView1.Columns(2).Name = "FechaSolicitudDevolucion"
                Me.DataGridView1.Columns(2).HeaderText = "Fecha_Reembolso"
                Me.DataGridView1.Columns(2).DataPropertyName = "FechaSolicitudDevolucion"
                Me.DataGridView1.Columns(2).Width = 70
                Me.DataGridView1.Columns(2).ReadOnly = True
                Me.DataGridView1.Columns(3).Name = "date_add"
                Me.DataGridView1.Columns(3).HeaderText = "Fecha_Pedido"
                Me.DataGridView1.Columns(3).DataPropertyName = "date_add"
                Me.DataGridView1.Columns(3).Width = 70
                Me.DataGridView1.Columns(3).ReadOnly = True
                Me.DataGridView1.Columns(4).Name = "refund_status_name"
                Me.DataGridView1.Columns(4).HeaderText = "Estatus_Reembolso"
                Me.DataGridView1.Columns(4).DataPropertyName = "refund_status_name"
                Me.DataGridView1.Columns(4).Width = 80
                Me.DataGridView1.Columns(4).ReadOnly = True
                Me.DataGridView1.Columns(5).Name = "customer_name"
                Me.DataGridView1.Columns(5).HeaderText = "Plataforma"
                Me.DataGridView1.Columns(5).DataPropertyName = "customer_name"
                Me.DataGridView1.Columns(5).Width = 80
                Me.DataGridView1.Columns(5).ReadOnly = True
                Me.DataGridView1.Columns(6).Name = "sale_order_id"
                Me.DataGridView1.Columns(6).HeaderText = "#SO_iD"
                Me.DataGridView1.Columns(6).DataPropertyName = "sale_order_id"
                Me.DataGridView1.Columns(6).Width = 70
                Me.DataGridView1.Columns(6).ReadOnly = True
                Me.DataGridView1.Columns(7).Name = "reference_order_number"
                Me.DataGridView1.Columns(7).HeaderText = "OrdenCanal"
                Me.DataGridView1.Columns(7).DataPropertyName = "reference_order_number"
                Me.DataGridView1.Columns(7).Width = 70
                Me.DataGridView1.Columns(7).ReadOnly = True
                Me.DataGridView1.Columns(8).Name = "cantidad_pza_pedido"
                Me.DataGridView1.Columns(8).HeaderText = "Pza_del_Pedido"
                Me.DataGridView1.Columns(8).DataPropertyName = "cantidad_pza_pedido"
                Me.DataGridView1.Columns(8).Width = 70
                Me.DataGridView1.Columns(8).ReadOnly = True
                Me.DataGridView1.Columns(9).Name = "Cantidad_Pedido"
                Me.DataGridView1.Columns(9).HeaderText = "Monto($) Pedido"
                Me.DataGridView1.Columns(9).DataPropertyName = "Cantidad_Pedido"
                ' C2 shows the amount as currency with two decimals in the current culture.
                Me.DataGridView1.Columns(9).DefaultCellStyle.Format = "C2"
                Me.DataGridView1.Columns(9).Width = 70
                Me.DataGridView1.Columns(9).ReadOnly = True
                Me.DataGridView1.Columns(10).Name = "status_name"
                Me.DataGridView1.Columns(10).HeaderText = "Estatus Merch"
                Me.DataGridView1.Columns(10).DataPropertyName = "status_name"
                Me.DataGridView1.Columns(10).Width = 70
                Me.DataGridView1.Columns(10).ReadOnly = True
                Me.DataGridView1.Columns(11).Name = "shipping_recipient"
                Me.DataGridView1.Columns(11).HeaderText = "Cliente"
                Me.DataGridView1.Columns(11).DataPropertyName = "shipping_recipient"
                Me.DataGridView1.Columns(11).Width = 70
                Me.DataGridView1.Columns(11).ReadOnly = True
                Me.DataGridView1.Columns(12).Name = "payment_name"
                Me.DataGridView1.Columns(12).HeaderText = "Metodo de Reembolso"
                Me.DataGridView1.Columns(12).DataPropertyName = "payment_name"
                Me.DataGridView1.Columns(12).Width = 70
                Me.DataGridView1.Columns(12).ReadOnly = True
                Me.DataGridView1.Columns(13).Name = "TipoDevolucion"
                Me.DataGridView1.Columns(13).HeaderText = "Tipo_Devolucion"
                Me.DataGridView1.Columns(13).DataPropertyName = "TipoDevolucion"
                Me.DataGridView1.Columns(13).Width = 70
                Me.DataGridView1.Columns(13).ReadOnly = True
                Me.DataGridView1.Columns(14).Name = "product_name"
                Me.DataGridView1.Columns(14).HeaderText = "Producto"
                Me.DataGridView1.Columns(14).DataPropertyName = "product_name"
                Me.DataGridView1.Columns(14).ReadOnly = True
                Me.DataGridView1.Columns(14).Width = 110
                Me.DataGridView1.Columns(14).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                Me.DataGridView1.Columns(14).Resizable = DataGridViewTriState.True
                Me.DataGridView1.Columns(15).Name = "Observacion"
                Me.DataGridView1.Columns(15).HeaderText = "Observaciones"
                Me.DataGridView1.Columns(15).DataPropertyName = "Observacion"
                Me.DataGridView1.Columns(15).ReadOnly = True
                Me.DataGridView1.Columns(15).Width = 110
                Me.DataGridView1.Columns(15).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                Me.DataGridView1.Columns(15).Resizable = DataGridViewTriState.True
                Me.DataGridView1.Columns(16).Name = "CLABE"
                Me.DataGridView1.Columns(16).HeaderText = "Clabe Interbancaria"
                Me.DataGridView1.Columns(16).DataPropertyName = "CLABE"
                Me.DataGridView1.Columns(16).Width = 80
                Me.DataGridView1.Columns(16).ReadOnly = True

                Me.DataGridView1.Columns(17).Name = "vchCelular"
                Me.DataGridView1.Columns(17).HeaderText = "Celular"
                Me.DataGridView1.Columns(17).DataPropertyName = "vchCelular"
                Me.DataGridView1.Columns(17).Width = 80
                Me.DataGridView1.Columns(17).ReadOnly = True

                Me.DataGridView1.Columns(18).Name = "Cantidad_Devolver"
                Me.DataGridView1.Columns(18).HeaderText = "Cantidad_Devolver"
                Me.DataGridView1.Columns(18).DataPropertyName = "Cantidad_Devolver"
                Me.DataGridView1.Columns(18).Width = 70
                Me.DataGridView1.Columns(18).ReadOnly = True
                Me.DataGridView1.Columns(19).Name = "Dinero_a_Devolver"
                Me.DataGridView1.Columns(19).HeaderText = "Monto_Devolver($)"
                Me.DataGridView1.Columns(19).DataPropertyName = "Dinero_a_Devolver"
                Me.DataGridView1.Columns(19).DefaultCellStyle.Format = "C2"
                Me.DataGridView1.Columns(19).Width = 70
                Me.DataGridView1.Columns(19).ReadOnly = True
                Me.DataGridView1.Columns(20).Name = "bank_name"
                Me.DataGridView1.Columns(20).HeaderText = "Banco_Cliente"
                Me.DataGridView1.Columns(20).DataPropertyName = "bank_name"
                Me.DataGridView1.Columns(20).Width = 70
                Me.DataGridView1.Columns(20).ReadOnly = True
                Me.DataGridView1.Columns(21).Name = "Factura"
                Me.DataGridView1.Columns(21).HeaderText = "Factura"
                Me.DataGridView1.Columns(21).DataPropertyName = "Factura"
                Me.DataGridView1.Columns(21).Width = 70
                Me.DataGridView1.Columns(21).ReadOnly = True

                Me.DataGridView1.Columns(22).Name = "TieneComprobante"
                Me.DataGridView1.Columns(22).HeaderText = "TieneComprobante"
                Me.DataGridView1.Columns(22).DataPropertyName = "TieneComprobante"
                Me.DataGridView1.Columns(22).Width = 70
                Me.DataGridView1.Columns(22).ReadOnly = True

                ' This column is named "Usuario" but bound to the user_name field; cell lookups
                ' must use "Usuario".
                Me.DataGridView1.Columns(23).Name = "Usuario"
                Me.DataGridView1.Columns(23).HeaderText = "Usuario"
                Me.DataGridView1.Columns(23).DataPropertyName = "user_name"
                Me.DataGridView1.Columns(23).Width = 70
                Me.DataGridView1.Columns(23).ReadOnly = True

                Me.DataGridView1.Columns(24).Name = "unit_price_tax_inc"
                Me.DataGridView1.Columns(24).HeaderText = "PrecioUnitario"
                Me.DataGridView1.Columns(24).DataPropertyName = "unit_price_tax_inc"
                Me.DataGridView1.Columns(24).Width = 70
                ' Hidden from view but kept because the Imprimir Comprobante action reads this
                ' cell to print the unit price.
                Me.DataGridView1.Columns(24).Visible = False
                Me.DataGridView1.AutoResizeColumns()

                ' Binding comes last so the configured columns already exist when rows arrive and
                ' each fills from its DataPropertyName.
                Me.DataGridView1.DataSource = ds_orderlist
            End If
        End If
    End Sub

    ''' <summary>
    ''' Counts the checked rows and remembers the sale_order_id of the last checked one, which
    ''' drives the single-row actions. The action name picks the branch; every failure not handled
    ''' inside a branch ends in the generic error message at the bottom.
    ''' </summary>
    Private Sub BtnAplicar_Click(sender As Object, e As EventArgs) Handles BtnAplicar.Click
        Try
            Dim itemsSelected As Integer = 0
            Dim sale_order_id As String = ""
            Dim optionSelected = ActionMerchantCB.SelectedItem.Text

            For Each Fila As DataGridViewRow In DataGridView1.Rows
                ' A checkbox cell never touched holds Nothing, which CBool turns into False, so
                ' untouched rows count as unchecked.
                If CBool(Fila.Cells("chk").Value) Then
                    itemsSelected = itemsSelected + 1
                    sale_order_id = Fila.Cells("sale_order_id").Value
                End If
            Next

            If itemsSelected = 0 Then
                MsgBox("Debe selecionar por lo menos un elemento", MsgBoxStyle.Information, "Aviso")
                Return
            Else
                ' With several rows checked, only "Adjuntar comprobante/Masivo" and "Imprimir
                ' Comprobante" go on; any other action stops here with a warning.
                If itemsSelected > 1 Then
                    If optionSelected = "Adjuntar comprobante/Masivo" Then
                        'Continue
                    Else
                        If optionSelected <> "Imprimir Comprobante" Then
                            MsgBox("Debes de selecionar un solo elemento", MsgBoxStyle.Information, "Aviso")
                            Return
                        End If
                    End If
                End If
            End If

            Dim _clsConexion As New MerchantBLLWPF.Modelos.clsConexion()

            ' The refund row is loaded for the last checked order before the action is looked at,
            ' even for the multi-row actions. If that order has no refund row, Rows(0) throws and
            ' the outer Catch shows the generic error.
            Dim dt As DataTable = _clsConexion.TraeDataTable("SELECT * FROM sale_order_refunds WHERE sale_order_id=@sale_order_id", New MySqlParameter() {New MySqlParameter("@sale_order_id", sale_order_id)}, CommandType.Text)
            Dim dr As DataRow = dt.Rows(0)

            ' The "-------" separator entry in the action list is rejected here, after the lookup
            ' above has already run.
            If optionSelected = "-------" Then
                MsgBox("Seleccione una accion valida", MsgBoxStyle.Information, "Aviso")
                Return
            End If

            'EVALUANDO ACCIONES
            If optionSelected = "Adjuntar comprobante" Then
                Try
                    Dim flagUpdate As Boolean = True
                    'VERIFICA QUE NO TENGA COMPROBANTE CARGADO
                    If Not dr.IsNull("Comprobante") Then
                        ' Answering No leaves the stored proof and status as they are; Yes
                        ' continues to the file dialog and overwrites the proof.
                        Dim resp As DialogResult = MessageBox.Show("El reembolso " + sale_order_id + " ya tiene un comprobante adjuntado. ¿Desea reemplazarlo?", "Reemplazar comprobante", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If resp = DialogResult.No Then
                            Return
                        End If
                    End If
                    Dim FileName As String = ""
                    OpenFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                    OpenFileDialog1.DefaultExt = "txt"
                    OpenFileDialog1.Filter = "Pdf Files|*.pdf|Imagen|*.jpg"
                    ' FilterIndex is 1-based, so 2 opens the dialog on the Imagen (*.jpg) filter
                    ' rather than the PDF one.
                    OpenFileDialog1.FilterIndex = 2
                    OpenFileDialog1.RestoreDirectory = True
                    If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        FileName = OpenFileDialog1.FileName
                        ' The whole file is read into memory and stored as the Comprobante blob.
                        ' Only after that update returns is refund_status_id set to 5 through
                        ' _InsertUpdateData, so an error reading or storing the file skips the
                        ' status change and lands in the Catch below.
                        _clsConexion.EjecutaConsulta("UPDATE sale_order_refunds SET Comprobante=@Comprobante WHERE sale_order_id=@sale_order_id", New MySqlParameter() {New MySqlParameter("@Comprobante", System.IO.File.ReadAllBytes(OpenFileDialog1.FileName)), New MySqlParameter("@sale_order_id", sale_order_id)}, CommandType.Text)
                        Dim _sqlCmd As New MySqlCommand
                        _sqlCmd.CommandText = "UPDATE sale_order_refunds SET refund_status_id = 5 WHERE  sale_order_id = @sale_order_id;"
                        _sqlCmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                        _InsertUpdateData(_sqlCmd)

                        System.Windows.Forms.MessageBox.Show("Comprobante adjuntado correctamente.", "Comprobante adjuntado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        ' Cancelling the dialog ends the action with nothing written.
                        Return
                    End If
                Catch ex As Exception
                    ' This inner Catch handles the single upload, so its errors show this message
                    ' and do not reach the outer handler.
                    System.Windows.Forms.MessageBox.Show("Ocurrio un error, contacte a soprte técnico", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            ElseIf optionSelected = "Adjuntar comprobante/Masivo" Then
                Dim imagen As String = ""
                Dim pdfa As String = ""
                Dim selectedPath As String = ""
                ' The chosen folder must hold one file per order named after its sale_order_id;
                ' cancelling the dialog ends the action before any row is touched.
                Using dialog As New FolderBrowserDialog()
                    dialog.Description = "Seleccione la carpeta donde se encuentra los pagos"
                    dialog.ShowNewFolderButton = True
                    If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        Dim folderName As String = dialog.SelectedPath
                        selectedPath = folderName
                    Else
                        Return
                    End If
                End Using
                ' One command is reused for every row's status update, so its parameters are
                ' cleared before each use; otherwise a second @sale_order_id would be added next
                ' to the first.
                Dim _sqlCmd As New MySqlCommand
                For Each Fila As DataGridViewRow In DataGridView1.Rows
                    If CBool(Fila.Cells("chk").Value) Then
                        sale_order_id = Fila.Cells("sale_order_id").Value
                        ' Each checked row's refund is loaded again to test its own proof. A
                        ' checked order with no refund row throws here, ending the loop in the
                        ' outer Catch while rows already processed keep their new proof and
                        ' status.
                        dt = _clsConexion.TraeDataTable("SELECT * FROM sale_order_refunds WHERE sale_order_id=@sale_order_id", New MySqlParameter() {New MySqlParameter("@sale_order_id", sale_order_id)}, CommandType.Text)
                        dr = dt.Rows(0)
                        ' Refunds that already have a proof are never overwritten in the mass
                        ' upload; they are logged as errors and skipped.
                        If Not dr.IsNull("Comprobante") Then
                            Dim row = New String() {sale_order_id, "ERROR", "REEMBOLSO CON COMPROBANTE CARGADO"}
                            ' Each log row holds the order id, OK or ERROR, and a reason, added to
                            ' the grid of the WarehouseDeliveryOrderListLog form.
                            WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row)
                        Else
                            ' Folder D:\Pagos and order 1001 give D:\Pagos\1001.jpg and
                            ' D:\Pagos\1001.pdf. The PDF is tried first, so when both files exist
                            ' only the PDF is stored.
                            imagen = selectedPath & "\" & sale_order_id & ".jpg"
                            pdfa = selectedPath & "\" & sale_order_id & ".pdf"

                            If IO.File.Exists(pdfa) Then
                                _clsConexion.EjecutaConsulta("UPDATE sale_order_refunds SET Comprobante=@Comprobante WHERE sale_order_id=@sale_order_id", New MySqlParameter() {New MySqlParameter("@Comprobante", System.IO.File.ReadAllBytes(pdfa)), New MySqlParameter("@sale_order_id", sale_order_id)}, CommandType.Text)
                                _sqlCmd.Parameters.Clear()
                                _sqlCmd.CommandText = "UPDATE sale_order_refunds SET refund_status_id = 5 WHERE  sale_order_id = @sale_order_id;"
                                _sqlCmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                                _InsertUpdateData(_sqlCmd)
                                Dim row = New String() {sale_order_id, "OK", ""}
                                WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row)
                            ElseIf IO.File.Exists(imagen) Then
                                _clsConexion.EjecutaConsulta("UPDATE sale_order_refunds SET Comprobante=@Comprobante WHERE sale_order_id=@sale_order_id", New MySqlParameter() {New MySqlParameter("@Comprobante", System.IO.File.ReadAllBytes(imagen)), New MySqlParameter("@sale_order_id", sale_order_id)}, CommandType.Text)
                                _sqlCmd.Parameters.Clear()
                                _sqlCmd.CommandText = "UPDATE sale_order_refunds SET refund_status_id = 5 WHERE  sale_order_id = @sale_order_id;"
                                _sqlCmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                                _InsertUpdateData(_sqlCmd)
                                Dim row = New String() {sale_order_id, "OK", ""}
                                WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row)
                            Else
                                ' Neither file name exists in the folder, so the row is only
                                ' logged and its refund stays unchanged.
                                Dim row = New String() {sale_order_id, "ERROR", "NO SE ENCONTRO ARCHIVO PARA CARGA"}
                                WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row)
                            End If
                        End If
                    End If
                Next

                ' This confirmation appears once after the loop whatever each row's outcome; the
                ' log form shown next lists which orders were loaded and which failed.
                System.Windows.Forms.MessageBox.Show("Comprobante adjuntado correctamente.", "Comprobante adjuntado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                WarehouseDeliveryOrderListLog.Show()
            ElseIf optionSelected = "Ver comprobante" Then
                ' Works on dr, the refund row of the single checked order loaded before the
                ' branch.
                Dim fechaFileName As Date = DateTime.Now
                If dr.IsNull("Comprobante") Then
                    System.Windows.Forms.MessageBox.Show("No tiene ningun comprobante disponible.", "Comprobante Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return
                End If

                Dim nombreArchivo As String = ""

                Dim _Command As New MySqlCommand
                ' A proof whose bytes contain the text PDF gives no row here, which picks .pdf;
                ' a row picks .jpg.
                _Command.CommandText = "SELECT * FROM sale_order_refunds where comprobante NOT like '%PDF%' and sale_order_id=@sale_order_id ORDER BY FechaSolicitudDevolucion; "
                _Command.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                ' Here the order id is passed as a parameter; the result is used only to pick the
                ' file extension.
                Dim res As DataTable = _GetDataTable(_Command)

                If IsNothing(res) OrElse res.Rows.Count = 0 Then
                    nombreArchivo = ".pdf"
                Else
                    nombreArchivo = ".jpg"
                End If

                ' The temporary name joins the unpadded month, day, minute and second, so 2
                ' November at 14:07:05 gives C:\MerchantExport\Temp11275.pdf. The folder must
                ' already exist, since only the export and PDF routines create it; otherwise
                ' WriteAllBytes throws into the outer Catch.
                Dim FilePath As String = "C:\MerchantExport\Temp" & fechaFileName.Month & fechaFileName.Day & fechaFileName.Minute & fechaFileName.Second & nombreArchivo
                IO.File.WriteAllBytes(FilePath, dr("Comprobante"))

                ' Starts a process on the written file path; the temporary file stays on disk
                ' afterwards.
                Dim _process As New Process() With {.StartInfo = New ProcessStartInfo(FilePath)}
                _process.Start()

            ElseIf optionSelected = "Imprimir Comprobante" Then
                ' Each checked row produces its own PDF through GenerarPDF1, with values read cell
                ' by cell through the column names set during the search.
                For Each Fila As DataGridViewRow In DataGridView1.Rows
                    If CBool(Fila.Cells("chk").Value) Then
                        sale_order_id = Fila.Cells("sale_order_id").Value
                        GenerarPDF1(sale_order_id, Fila.Cells("sale_order_refund_id").Value, Fila.Cells("FechaSolicitudDevolucion").Value, Fila.Cells("date_add").Value, Fila.Cells("customer_name").Value, Fila.Cells("shipping_recipient").Value, Fila.Cells("cantidad_pza_pedido").Value, Fila.Cells("Cantidad_Pedido").Value, Fila.Cells("payment_name").Value, Fila.Cells("TipoDevolucion").Value, Fila.Cells("product_name").Value, Fila.Cells("Cantidad_Devolver").Value, Fila.Cells("Dinero_a_Devolver").Value, Fila.Cells("Observacion").Value, Fila.Cells("CLABE").Value, Fila.Cells("bank_name").Value, Fila.Cells("refund_status_name").Value, Fila.Cells("unit_price_tax_inc").Value)
                    End If
                Next
            End If
        Catch ex As Exception
            ' Any exception not caught inside a branch, such as a missing refund row, ends here
            ' with one generic message.
            System.Windows.Forms.MessageBox.Show("Ocurrio un error, contacte a soprte técnico", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking a cell in column 19, the Monto_Devolver($) column, opens the stored proof of
    ''' the current row's refund without needing a checkbox; it repeats the Ver comprobante steps.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.ColumnIndex = 19 Then
            Try
                ' The cell value is converted to Integer first; an empty or non-numeric cell
                ' throws into the Catch below.
                Dim sale_order_id As Integer = DataGridView1.CurrentRow.Cells("sale_order_id").Value
                Dim _clsConexion As New MerchantBLLWPF.Modelos.clsConexion()
                Dim dt As DataTable = _clsConexion.TraeDataTable("SELECT * FROM sale_order_refunds WHERE sale_order_id=" & sale_order_id, New MySqlParameter() {}, CommandType.Text)
                Dim dr As DataRow = dt.Rows(0)

                If dr.IsNull("Comprobante") Then
                    System.Windows.Forms.MessageBox.Show("No tiene ningun comprobante disponible.", "Comprobante Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return
                End If

                Dim fechaFileName As Date = DateTime.Now
                Dim nombreArchivo As String = ""

                Dim _Command As New MySqlCommand
                ' Picks .pdf or .jpg in the same way as the Ver comprobante action, from whether
                ' the stored bytes contain the text PDF.
                _Command.CommandText = "SELECT * FROM sale_order_refunds where comprobante NOT like '%PDF%' and sale_order_id=" & sale_order_id & " ORDER BY FechaSolicitudDevolucion; "
                Dim res As DataTable = _GetDataTable(_Command)

                If IsNothing(res) OrElse res.Rows.Count = 0 Then
                    nombreArchivo = ".pdf"
                Else
                    nombreArchivo = ".jpg"
                End If

                Dim FilePath As String = "C:\MerchantExport\Temp" & fechaFileName.Month & fechaFileName.Day & fechaFileName.Minute & fechaFileName.Second & nombreArchivo
                ' The blob bytes are written unchanged under the same unpadded timestamp name used
                ' by Ver comprobante, so the same folder must already exist.
                IO.File.WriteAllBytes(FilePath, dr("Comprobante"))

                Dim _process As New Process() With {.StartInfo = New ProcessStartInfo(FilePath)}
                _process.Start()
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show("Ocurrio un error, contacte a soprte técnico", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Writes the last search result to a timestamped .xlsx file and opens the file only when
    ''' GeneraExcel reports success.
    ''' </summary>
    Private Sub BtnExport_Click(sender As Object, e As EventArgs) Handles BtnExport.Click
        Dim fechaexcel As Date = DateTime.Now
        ' The same folder holds temporary proofs and refund PDFs; it is created here if missing.
        Dim Folder As String = "C:\MerchantExport"
        If (Not IO.Directory.Exists(Folder)) Then IO.Directory.CreateDirectory(Folder)
        Dim objExportDataTable As New MerchantBLLWinForm.Exporta_dt_to_excel
        ' The name holds the padded year, month, day, hour, minute and second. For example, 2
        ' November 2024 at 14:07:00 gives "cs_bitacora_reembolso_20241102140700.xlsx".
        Dim FilePath As String = Folder & "\cs_bitacora_reembolso_" & fechaexcel.ToString("yyyyMMddHHmmss") & ".xlsx"
        If objExportDataTable.GeneraExcel(ds_orderlist, FilePath) = False Then
            MsgBox(" Error al generar el archivo, consulta a tu area de IT")
        Else
            Process.Start(FilePath)
        End If
    End Sub

    ''' <summary>
    ''' Checks the chk cell of every grid row; like manual checks, the result is lost when a new
    ''' search rebuilds the grid.
    ''' </summary>
    Private Sub LinkSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        For Fila As Integer = 0 To DataGridView1.Rows.Count - 1 Step 1
            DataGridView1.Rows.Item(Fila).Cells("chk").Value = True
        Next
    End Sub
    ''' <summary>
    ''' Clears the chk cell of every grid row.
    ''' </summary>
    Private Sub LinkUnselectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        For Fila As Integer = 0 To DataGridView1.Rows.Count - 1 Step 1
            DataGridView1.Rows.Item(Fila).Cells("chk").Value = False
        Next
    End Sub


    ''' <summary>
    ''' Builds a one-page A4 refund form for one order: a title and refund folio, the logo, an order
    ''' table and a refund table, then saves it under C:\MerchantExport and opens it. Parameters are
    ''' untyped, so each grid value arrives as Object and is converted where it is used.
    ''' </summary>
    Private Sub GenerarPDF1(sale_order_id, id_reembolso, FechaSolictud, FechaVenta, Plataforma, NomCliente, CantPedido, PrecioPedido, FormaReembolso, TipoDevolucion, ProductName, CantDevolver, PrecioDevolver, Observaciones, Clabe, BankName, StatusReembolsado, PrecioUnitario)
        ' A4 page with margins of 15 on the left and right and 10 at the top and bottom, in
        ' points.
        Dim oDoc As Document = New Document(PageSize.A4, 15, 15, 10, 10)
        Dim myWriter As PdfWriter
        Dim fs As FileStream = Nothing
        Dim cb As PdfContentByte
        Dim bf As BaseFont = Nothing
        Dim FechaArchivo As Date = DateTime.Now
        Dim dolar As Decimal
        Dim nombreArchivo As String = ""
        Dim PathFile As String = ""
        Dim imagen As System.Drawing.Image = My.Resources.LOGO3
        ' The refund amount is converted to Decimal before the Try, so a value that cannot convert
        ' raises its exception in the caller's handler rather than in this method's Catch.
        dolar = PrecioDevolver


        PathFile = "C:\MerchantExport"
        ' The folder is created when missing so the FileStream below can open a file in it.
        If (IO.Directory.Exists(PathFile)) Then
        Else
            IO.Directory.CreateDirectory(PathFile)
        End If

        ' The name is "Reembolso <id> " followed by the padded year, month, day, hour, minute
        ' and second, for example "Reembolso 1001 20241102140703.pdf".
        nombreArchivo = PathFile & "\Reembolso " & sale_order_id & " " & FechaArchivo.ToString("yyyyMMddHHmmss") & ".pdf"



        Try

            ' FileShare.None holds the file exclusively while it is written. Any failure opening
            ' or writing it is reported by the Catch below, whose message points to the PDF being
            ' open elsewhere.
            fs = New FileStream(nombreArchivo, FileMode.Create, FileAccess.Write, FileShare.None)
            myWriter = PdfWriter.GetInstance(oDoc, fs)

            oDoc.Open()

            Dim oTable As PdfPTable
            Dim oCell As PdfPCell
            Dim pImage As Image

            ' ImageConverter turns the embedded logo into a byte array, the form Image.GetInstance
            ' reads here.
            pImage = Image.GetInstance(CType(New ImageConverter().ConvertTo(imagen, GetType(Byte())), Byte()))

            '-------------------------------------------------------------

            Dim nRegistros As Integer = 0
            Dim rowProceso As Integer = 1


            '--------------------------------------------------------------

            cb = myWriter.DirectContent
            oDoc.NewPage()
            cb.BeginText()
            bf = FontFactory.GetFont(FontFactory.HELVETICA_BOLD, 12, iTextSharp.text.Font.NORMAL).BaseFont
            Dim no_finalizar As String = 0

            pImage.Alignment = Element.ALIGN_LEFT

            ' The logo is scaled to 125 by 55 points and pinned at x 15, y 775 from the
            ' bottom-left corner; on an A4 page of 842 points its top edge sits at 830, 12 points
            ' below the page top, whatever text flows around it.
            pImage.ScaleAbsolute(125, 55)
            pImage.SetAbsolutePosition(15, 775)

            oDoc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, Font.BOLD, BaseColor.BLACK)))
            ' The leading spaces push the title to the right within a left-aligned paragraph.
            oDoc.Add(New Paragraph("                                                    FORMATO DE REEMBOLSOS", FontFactory.GetFont("Arial", 17, True, 14, Font.BOLD, BaseColor.BLACK)))
            oDoc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, Font.BOLD, BaseColor.BLACK)))
            oDoc.Add(New Paragraph("            Folio Reembolso: " & id_reembolso, FontFactory.GetFont("Arial", 10, True, 10, Font.BOLD, BaseColor.BLACK)))
            oDoc.Add(pImage)
            oDoc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, Font.BOLD, BaseColor.BLACK)))
            ' A single-cell grey table serves as a section heading above each data table.
            oTable = New PdfPTable(1)
            oTable.SetWidthPercentage(New Single() {300}, PageSize.A4.Rotate)
            oCell = New PdfPCell(New Phrase(" +++   Datos del Pedido", FontFactory.GetFont("Arial", 15, True, 10, Font.BOLD, BaseColor.BLACK)))
            oCell.BackgroundColor = BaseColor.LightGray
            oCell.HorizontalAlignment = 0
            oTable.AddCell(oCell)
            oTable.WidthPercentage = 90
            oDoc.Add(oTable)

            oTable = New PdfPTable(2)
            ' Relative widths 100 and 200 give the label column one third and the value column two
            ' thirds; WidthPercentage set later makes the table 90 percent of the text width.
            oTable.SetWidthPercentage(New Single() {100, 200}, PageSize.A4.Rotate)
            Dim i As Integer = 1

            'ENCABEZADO - DATOS GENERALES
            oCell = New PdfPCell(New Phrase("Sale Order Id", FontFactory.GetFont("Arial", 10, True, 10, Font.BOLD, BaseColor.BLACK)))
            oCell.HorizontalAlignment = 0
            oTable.AddCell(oCell)
            oCell = New PdfPCell(New Phrase(sale_order_id, FontFactory.GetFont("Arial", 10, True, 10, Font.BOLD, BaseColor.BLACK)))
            ' HorizontalAlignment 0 is left and 1 is center, so labels sit left and values
            ' centered throughout both tables.
            oCell.HorizontalAlignment = 1
            oTable.AddCell(oCell)

            oCell = New PdfPCell(New Phrase("Fecha Venta", FontFactory.GetFont("Arial", 10, True, 10, Font.BOLD, BaseColor.BLACK)))
            oCell.HorizontalAlignment = 0
            oTable.AddCell(oCell)
            ' Dates print through their default ToString, whose format follows the current
            ' culture.
            oCell = New PdfPCell(New Phrase(FechaVenta.ToString(), FontFactory.GetFont("Arial", 10, True, 10, Font.BOLD, BaseColor.BLACK)))
            oCell.HorizontalAlignment = 1
            oTable.AddCell(oCell)

            oCell = New PdfPCell(New Phrase("Plataforma", FontFactory.GetFont("Arial", 10, True, 10, Font.BOLD, BaseColor.BLACK)))
            oCell.HorizontalAlignment = 0
            oTable.AddCell(oCell)
            oCell = New PdfPCell(New Phrase(Plataforma, FontFactory.GetFont("Arial", 10, True, 10, Font.BOLD, BaseColor.BLACK)))
            oCell.HorizontalAlignment = 1
            oTable.AddCell(oCell)

            oCell = New PdfPCell(New Phrase("Nombre Cliente", FontFactory.GetFont("Arial", 10, True, 10, Font.BOLD, BaseColor.BLACK)))
            oCell.HorizontalAlignment = 0
            oTable.AddCell(oCell)
            oCell = New PdfPCell(New Phrase(NomCliente, FontFactory.GetFont("Arial", 10, True, 10, Font.BOLD, BaseColor.BLACK)))
            oCell.HorizontalAlignment = 1
            oTable.AddCell(oCell)

            oCell = New PdfPCell(New Phrase("Cantidad en Piezas", FontFactory.GetFont("Arial", 10, True, 10, Font.BOLD, BaseColor.BLACK)))
            oCell.HorizontalAlignment = 0
            oTable.AddCell(oCell)
            oCell = New PdfPCell(New Phrase(CantPedido, FontFactory.GetFont("Arial", 10, True, 10, Font.BOLD, BaseColor.BLACK)))
            oCell.HorizontalAlignment = 1
            oTable.AddCell(oCell)

            oCell = New PdfPCell(New Phrase("Precio Unitario", FontFactory.GetFont("Arial", 10, True, 10, Font.BOLD, BaseColor.BLACK)))
            oCell.HorizontalAlignment = 0
            oTable.AddCell(oCell)
            oCell = New PdfPCell(New Phrase(PrecioUnitario, FontFactory.GetFont("Arial", 10, True, 10, Font.BOLD, BaseColor.BLACK)))
            oCell.HorizontalAlignment = 1
            oTable.AddCell(oCell)

            oCell = New PdfPCell(New Phrase("Total Price", FontFactory.GetFont("Arial", 10, True, 10, Font.BOLD, BaseColor.BLACK)))
            oCell.HorizontalAlignment = 0
            oTable.AddCell(oCell)
            oCell = New PdfPCell(New Phrase(PrecioPedido, FontFactory.GetFont("Arial", 10, True, 10, Font.BOLD, BaseColor.BLACK)))
            oCell.HorizontalAlignment = 1
            oTable.AddCell(oCell)

            oCell = New PdfPCell(New Phrase("Producto", FontFactory.GetFont("Arial", 10, True, 10, Font.BOLD, BaseColor.BLACK)))
            oCell.HorizontalAlignment = 0
            oTable.AddCell(oCell)
            oCell = New PdfPCell(New Phrase(ProductName, FontFactory.GetFont("Arial", 10, True, 10, Font.BOLD, BaseColor.BLACK)))
            oCell.HorizontalAlignment = 1
            oTable.AddCell(oCell)
            oTable.WidthPercentage = 90
            oDoc.Add(oTable)

            oDoc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, Font.BOLD, BaseColor.BLACK)))
            oDoc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, Font.BOLD, BaseColor.BLACK)))

            'DATOS DEL REMBOLSO
            Dim oTable1 As PdfPTable
            oTable1 = New PdfPTable(1)
            oTable1.SetWidthPercentage(New Single() {300}, PageSize.A4.Rotate)

            oCell = New PdfPCell(New Phrase("+++   Datos del Reembolso", FontFactory.GetFont("Arial", 15, True, 10, Font.BOLD, BaseColor.BLACK)))
            oCell.BackgroundColor = BaseColor.LightGray
            oCell.HorizontalAlignment = 0
            oTable1.AddCell(oCell)

            oTable1.WidthPercentage = 90
            oDoc.Add(oTable1)

            Dim oTable2 As PdfPTable
            oTable2 = New PdfPTable(2)
            oTable2.SetWidthPercentage(New Single() {100, 200}, PageSize.A4.Rotate)

            oCell = New PdfPCell(New Phrase("Fecha de Solicitud.", FontFactory.GetFont("Arial", 10, True, 10, Font.BOLD, BaseColor.BLACK)))
            oCell.HorizontalAlignment = 0
            oTable2.AddCell(oCell)

            oCell = New PdfPCell(New Phrase(FechaSolictud.ToString(), FontFactory.GetFont("Arial", 10, True, 10, Font.BOLD, BaseColor.BLACK)))
            oCell.HorizontalAlignment = 1
            oTable2.AddCell(oCell)

            oCell = New PdfPCell(New Phrase("Tipo Devolución.", FontFactory.GetFont("Arial", 10, True, 10, Font.BOLD, BaseColor.BLACK)))
            oCell.HorizontalAlignment = 0
            oTable2.AddCell(oCell)

            oCell = New PdfPCell(New Phrase(TipoDevolucion, FontFactory.GetFont("Arial", 10, True, 10, Font.BOLD, BaseColor.BLACK)))
            oCell.HorizontalAlignment = 1
            oTable2.AddCell(oCell)

            oCell = New PdfPCell(New Phrase("Piezas a Devolver", FontFactory.GetFont("Arial", 10, True, 10, Font.BOLD, BaseColor.BLACK)))
            oCell.HorizontalAlignment = 0
            oTable2.AddCell(oCell)

            oCell = New PdfPCell(New Phrase(CantDevolver, FontFactory.GetFont("Arial", 10, True, 10, Font.BOLD, BaseColor.BLACK)))
            oCell.HorizontalAlignment = 1
            oTable2.AddCell(oCell)

            oCell = New PdfPCell(New Phrase("Monto a Devolver $", FontFactory.GetFont("Arial", 10, True, 10, Font.BOLD, BaseColor.BLACK)))
            oCell.HorizontalAlignment = 0
            oTable2.AddCell(oCell)

            ' The pattern groups thousands and forces two decimals, so 1234.5 prints as 1,234.50
            ' under a culture using comma grouping and a point decimal.
            oCell = New PdfPCell(New Phrase(dolar.ToString("##,##0.00"), FontFactory.GetFont("Arial", 10, True, 10, Font.BOLD, BaseColor.BLACK)))
            oCell.HorizontalAlignment = 1
            oTable2.AddCell(oCell)

            oCell = New PdfPCell(New Phrase("Método Reembolso", FontFactory.GetFont("Arial", 10, True, 10, Font.BOLD, BaseColor.BLACK)))
            oCell.HorizontalAlignment = 0
            oTable2.AddCell(oCell)

            oCell = New PdfPCell(New Phrase(FormaReembolso, FontFactory.GetFont("Arial", 10, True, 10, Font.BOLD, BaseColor.BLACK)))
            oCell.HorizontalAlignment = 1
            oTable2.AddCell(oCell)

            oCell = New PdfPCell(New Phrase("Clabe Interbancaria", FontFactory.GetFont("Arial", 10, True, 10, Font.BOLD, BaseColor.BLACK)))
            oCell.HorizontalAlignment = 0
            oTable2.AddCell(oCell)

            ' CLABE, bank and observations can be NULL in the query result, so DBNull becomes an
            ' empty cell before reaching Phrase.
            oCell = New PdfPCell(New Phrase(If(IsDBNull(Clabe), "", Clabe), FontFactory.GetFont("Arial", 10, True, 10, Font.BOLD, BaseColor.BLACK)))
            oCell.HorizontalAlignment = 1
            oTable2.AddCell(oCell)

            oCell = New PdfPCell(New Phrase("Banco", FontFactory.GetFont("Arial", 10, True, 10, Font.BOLD, BaseColor.BLACK)))
            oCell.HorizontalAlignment = 0
            oTable2.AddCell(oCell)

            oCell = New PdfPCell(New Phrase(If(IsDBNull(BankName), "", BankName), FontFactory.GetFont("Arial", 10, True, 10, Font.BOLD, BaseColor.BLACK)))
            oCell.HorizontalAlignment = 1
            oTable2.AddCell(oCell)

            oCell = New PdfPCell(New Phrase("Observaciones.", FontFactory.GetFont("Arial", 10, True, 10, Font.BOLD, BaseColor.BLACK)))
            oCell.HorizontalAlignment = 0
            oTable2.AddCell(oCell)

            oCell = New PdfPCell(New Phrase(If(IsDBNull(Observaciones), "", Observaciones), FontFactory.GetFont("Arial", 10, True, 10, Font.BOLD, BaseColor.BLACK)))
            oCell.HorizontalAlignment = 1
            oTable2.AddCell(oCell)

            oTable2.WidthPercentage = 90
            oDoc.Add(oTable2)

            rowProceso = rowProceso + 1

            cb.EndText()

            cb.BeginText()

            cb.EndText()

            myWriter.Flush()
            ' Closing the document finishes writing the PDF; it must come before Process.Start so
            ' the file opened is complete.
            oDoc.Close()

            ' Starts a process on the saved PDF path once the document is closed.
            Process.Start(nombreArchivo)
        Catch ex As Exception
            MsgBox("Error al crear el PDF, verifique que el Documento no se encuentre abierto", vbCritical)
        Finally
            ' The stream is disposed even when building the PDF fails, releasing the exclusive
            ' hold taken by FileShare.None.
            If fs IsNot Nothing Then fs.Dispose()
            cb = Nothing
            myWriter = Nothing
            oDoc = Nothing
        End Try
    End Sub

End Class
