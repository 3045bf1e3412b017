' Lists purchase orders for the warehouse, filtered by supplier, status, date range and a
' free-text search, and acts on the rows the user ticks. The load handler fills the two filter
' combos; _SearchPuchaseOrderList then builds SQL from ObtieneQuery plus WHERE clauses, runs it
' through _GetDataSet and rebuilds the grid, with a checkbox column "chk" first. The export,
' select-all and bulk-action handlers all read that "chk" column, so they act only on a grid built
' by a search. After a bulk change the search runs again, which rebuilds the grid and clears every
' tick.
Imports Telerik.WinControls

Public Class WarehousePurchaseOrderList
    ''' <summary>
    ''' Operator chosen for the "En Ruta" action. 0 means none was chosen. Nothing in this class
    ''' assigns it after this initializer, so it is set from outside through this public field while
    ''' the operator dialog is open.
    ''' </summary>
    Public operator_id As Integer = 0
    ''' <summary>
    ''' Fills the supplier and status combos and sets the default dates. Each combo's DataSource,
    ''' DisplayMember and ValueMember must be set before SelectedIndex so the index refers to bound
    ''' rows.
    ''' </summary>
    Private Sub WarehouseOCReception_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '------CARGAMOS COMBO DE DROPDOWN (Proveedor) --------
        Dim cmd As New MySqlConnector.MySqlCommand
        ' The UNION adds a row with id 0 so that "no supplier" has a value; the search treats
        ' supplier 0 as no filter. ORDER BY 2 sorts all rows, the extra one included, by the name
        ' column.
        cmd.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        Dim ds As System.Data.DataSet = _GetDataSet(cmd, "ds_supplier_list")
        With Me.CBSupplier_id
            .DataSource = ds.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            ' Index 0 is the first row after sorting by name.
            .SelectedIndex = 0
        End With

        '------CARGAMOS COMBO DE DROPDOWN (Estatus) --------
        Dim cmd2 As New MySqlConnector.MySqlCommand
        cmd2.CommandText = "SELECT 0 AS 'purchase_order_status_id', '--Todos--' AS 'status_name' UNION SELECT purchase_order_status_id,status_name FROM purchase_order_status ORDER BY 2;"
        Dim ds2 As System.Data.DataSet = _GetDataSet(cmd2, "ds_status_list")
        With Me.StatusIdCB
            .DataSource = ds2.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "purchase_order_status_id"
            .SelectedIndex = 0
        End With
        ' The defaults are today and tomorrow, so with the date filter on, the two dates differ
        ' and the range branch of the query is used.
        Me.DateTimePicker1.Value = Date.Now.AddDays(+0)
        Me.DateTimePicker2.Value = Date.Now.AddDays(+1)
    End Sub

    ''' <summary>
    ''' Runs the search with the current filter values.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        _SearchPuchaseOrderList()
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from the current filters. Filters combine with AND, and an unset filter
    ''' (supplier 0, status 0, date box unticked, short search text) adds no clause. An empty result
    ''' leaves the grid cleared and shows a message.
    ''' </summary>
    Sub _SearchPuchaseOrderList()
        Dim supplier_id As Integer
        Dim status_id As Integer
        Dim search_by As String
        '------ESTABLECEMOS PARAMETROS PARA FILTROS -----
        Dim datefrom As Date = Convert.ToDateTime(Me.DateTimePicker1.Text)
        ' yyyy-MM-dd is fixed width with the year first, so comparing two such strings as text
        ' gives the same order as comparing the dates, which the check below depends on.
        Dim startdate As String = String.Format("{0:yyyy-MM-dd}", datefrom) '--db format

        Dim dateto As Date = Convert.ToDateTime(Me.DateTimePicker2.Text)
        Dim enddate As String = String.Format("{0:yyyy-MM-dd}", dateto) '--db format

        ' SelectedValue comes from the combo's ValueMember, so it is the id from the query and 0
        ' for the placeholder row.
        supplier_id = Me.CBSupplier_id.SelectedValue.ToString()
        status_id = Me.StatusIdCB.SelectedValue.ToString()
        search_by = Me.SearchTxt.Text
        '------ESTABLECEMOS PARAMETROS PARA FILTROS -----
        Dim cmd As New MySqlConnector.MySqlCommand
        '-limpiamos las columnas del DGV
        Me.DataGridView1.Columns.Clear()
        ' The grid's columns are cleared first because each search inserts the "chk" column and
        ' sets 12 more. Without the clear, a second search would add a second checkbox column.
        Me.DataGridView1.DataSource = Nothing
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        ' When the start date is later than the end date, both pickers reset to today and the
        ' search stops before any query runs.
        If Me.chb_FilterByDate.Checked = True Then
            If startdate > enddate Then
                DateTimePicker1.Value = Today
                DateTimePicker2.Value = Today
                MsgBox("La fecha final debe ser posterior a la inicial.")
                Exit Sub
            End If
        Else
            ' "0" marks that there is no date filter; the date clause below is added only when
            ' both values differ from "0".
            startdate = "0"
            enddate = "0"
        End If

        '-CONSTRUCCION DE QUERY
        cmd.CommandText = ObtieneQuery() + " WHERE 1=1"

        ' The text is split on commas so it can hold several order ids. For example, "1001,1002"
        ' gives two entries.
        Dim purchase_order_ids As String() = search_by.Split(","c)
        '--BUSCA QUE EL TEXTO A BUSCAR SEA MAYOR A 3 CARACTERES
        If Len(search_by) > 3 Then
            ' Each id gets its own parameter name, @po_id0, @po_id1 and so on, and the names are
            ' joined into the IN list. Text of three characters or fewer adds no search clause at
            ' all.
            Dim idParams As New List(Of String)
            For n As Integer = 0 To purchase_order_ids.Length - 1
                idParams.Add("@po_id" & n)
                cmd.Parameters.AddWithValue("@po_id" & n, purchase_order_ids(n))
            Next
            ' The whole text, commas included, is also matched anywhere in the reference, so a row
            ' is found either by an id in the list or by reference.
            cmd.Parameters.AddWithValue("@search_by", "%" & search_by & "%")
            cmd.CommandText = cmd.CommandText & " AND (a.purchase_order_id in (" & String.Join(",", idParams) & ")  OR a.reference like @search_by)"
        End If
        '-BUSCA SI SELECCIONO UN PROVEEDOR
        If supplier_id <> "0" Then
            ' The supplier filter is added only when a real supplier is chosen, not the id-0
            ' placeholder row.
            cmd.CommandText = cmd.CommandText & " AND (a.supplier_id = " & supplier_id & ")"
        End If

        If status_id <> 0 Then
            cmd.CommandText = cmd.CommandText & " AND (a.purchase_order_status_id = " & status_id & ")"
        End If
        '-BUSCA SI HAY RANGO DE FECHA PARA AGREGAR AL QUERY
        If (startdate <> "0" And enddate <> "0") Then
            ' For a single day, LIKE on the date text matches any time on that day. A range takes in
            ' the whole end day.
            If startdate = enddate Then
                cmd.CommandText = cmd.CommandText & " AND a.date_add like '%" & startdate & "%'"
            Else
                cmd.CommandText = cmd.CommandText & " AND a.date_add >= '" & startdate & "' AND a.date_add < DATE_ADD('" & enddate & "', INTERVAL 1 DAY)"
            End If
        End If
        ' Newest orders come first.
        cmd.CommandText = cmd.CommandText & " ORDER BY a.date_add DESC"
        '--ENVIAMOS PARAMETRO A LA CONSULTA SQL PARA CARGAR EL DATAGRIDVIEW
        Dim ds As System.Data.DataSet = _GetDataSet(cmd, "ds_orderlist")
        ' Row count of the single table the query returns; it sets the caption of GroupBox2.
        Dim count As Integer = ds.Tables(0).Rows.Count()

        ' On no rows the method ends before the grid columns are built, so the grid stays empty
        ' after the earlier clear.
        If count <= 0 Then
            Me.GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Exit Sub
        Else
            Me.GroupBox2.Text = "Resultado: " & count & " registros"
        End If


        ' With AutoGenerateColumns off, only the columns set up below are shown, even though the
        ' query returns many more fields. Setting ColumnCount to 12 and then inserting "chk" at
        ' index 0 gives 13 columns, indices 0 to 12.
        With Me.DataGridView1
            '--Ponemos la propiedad autocolumn del gridview en false para poder agregar columnas desde el diseñador
            .AutoGenerateColumns = False
            '--configuramos columnas
            .ColumnCount = 12
            '-Agregamos un checkbox en la primera columna 0
            Dim chk As DataGridViewCheckBoxColumn = New DataGridViewCheckBoxColumn()
            chk.HeaderText = ""
            chk.Width = 25
            chk.Name = "chk"
            ' The checkbox column has no DataPropertyName, so its values live only in the grid and
            ' are lost when the grid is rebuilt.
            Me.DataGridView1.Columns.Insert(0, chk)
            '-El index de columna empieza en 1 ya que antes se agrego una columna con check
            .Columns(1).Name = "purchase_order_id"
            .Columns(1).HeaderText = "#PO_iD"
            .Columns(1).DataPropertyName = "purchase_order_id"
            .Columns(1).Width = 60
            .Columns(1).ReadOnly = True

            .Columns(2).Name = "supplier_name"
            .Columns(2).HeaderText = "Proveedor"
            .Columns(2).DataPropertyName = "supplier_name"
            .Columns(2).ReadOnly = True
            .Columns(2).Width = 50

            .Columns(3).Name = "total_tax_inc"
            .Columns(3).HeaderText = "Total(c/IVA)"
            .Columns(3).DataPropertyName = "total_tax_inc"
            ' "n2" shows the number with two decimals and group separators.
            .Columns(3).DefaultCellStyle.Format = "n2"
            .Columns(3).ReadOnly = True
            .Columns(3).Width = 50

            .Columns(4).Name = "received_total_cost_tax_inc"
            .Columns(4).HeaderText = "Recibido(c/IVA)"
            .Columns(4).DataPropertyName = "received_total_cost_tax_inc"
            .Columns(4).ReadOnly = True
            .Columns(4).Width = 50

            .Columns(5).Name = "balance_due"
            .Columns(5).HeaderText = "Saldo"
            .Columns(5).DataPropertyName = "balance_due"
            .Columns(5).ReadOnly = True
            .Columns(5).Width = 50

            .Columns(6).Name = "status_name"
            .Columns(6).HeaderText = "Estatus"
            .Columns(6).DataPropertyName = "status_name"
            .Columns(6).Width = 70
            .Columns(6).ReadOnly = True

            .Columns(7).Name = "user_name"
            .Columns(7).HeaderText = "Comprador"
            .Columns(7).DataPropertyName = "user_name"
            .Columns(7).Width = 50
            .Columns(7).ReadOnly = True

            .Columns(8).Name = "date_add"
            .Columns(8).HeaderText = "Fecha"
            .Columns(8).DataPropertyName = "date_add"
            .Columns(8).Width = 50
            .Columns(8).ReadOnly = True

            .Columns(9).Name = "appointment_date"
            .Columns(9).HeaderText = "FechaRecoleccion"
            .Columns(9).DataPropertyName = "appointment_date"
            .Columns(9).Width = 50
            .Columns(9).ReadOnly = True

            .Columns(10).Name = "purchase_type_name"
            .Columns(10).HeaderText = "TipoCompra"
            .Columns(10).DataPropertyName = "purchase_type_name"
            .Columns(10).Width = 50
            .Columns(10).ReadOnly = True

            .Columns(11).Name = "reference"
            .Columns(11).HeaderText = "ReferenciaOC"
            .Columns(11).DataPropertyName = "reference"
            .Columns(11).Width = 50
            .Columns(11).ReadOnly = True

            .Columns(12).Name = "fullname"
            .Columns(12).HeaderText = "Operador"
            .Columns(12).DataPropertyName = "fullname"
            .Columns(12).Width = 50
            .Columns(12).ReadOnly = True

            ' The data is bound after the columns exist, so each column fills through its
            ' DataPropertyName.
            .DataSource = ds.Tables(0)
            MDIParent1.MDIMessage_lbl.Text = "..."
        End With
    End Sub


    Private Sub DataGridView1_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentDoubleClick
        ' The id comes from the current row, which the double-click has made current, and is read
        ' by the column name set in the search.
        Dim purchase_order_id As Integer = Me.DataGridView1.CurrentRow.Cells("purchase_order_id").Value

        '---CARGAMOS ID A LA ETIQUETA
        'cargamos la oc para ver si es desde search o desde alerta interna
        WarehousePurchaseOrderForm.SourceLBL.Text = 0
        ' The id is put into the text box before Show, so the opened form already holds it when it
        ' loads or is brought forward.
        WarehousePurchaseOrderForm.PurchaseOrderIdTXT.Text = purchase_order_id

        WarehousePurchaseOrderForm.Show()

    End Sub

    ''' <summary>
    ''' Ticks every row. If no search has run, the grid has no rows and the loop does nothing.
    ''' </summary>
    Private Sub LinkSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        ''Seleccionamos todos los checkboxes de las columnas 
        For i = 0 To Me.DataGridView1.Rows.Count - 1
            Me.DataGridView1.Rows(i).Cells("chk").Value = True
        Next
    End Sub

    Private Sub LinkUnselectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        ''Deseleccionamos todos los checkboxes de las columnas 
        For i = 0 To Me.DataGridView1.Rows.Count - 1
            Me.DataGridView1.Rows(i).Cells("chk").Value = False
        Next
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim dt As DateTime = Date.Now
        ' The folder is created if it is missing, so the export works on a first run.
        Dim exportFolder As String = "C:\MerchantExportCOL"
        ' Check if the export directory exists - if not, create it
        If Not System.IO.Directory.Exists(exportFolder) Then
            System.IO.Directory.CreateDirectory(exportFolder)
        End If
        ' Create a file and write the headers, followed by the content of DataGridView
        Dim fileWriter As System.IO.StreamWriter
        ' CreateText overwrites an existing file. The name holds the padded year, month, day, hour,
        ' minute and second. For example, 5 March 2024 at 14:07:00 gives
        ' purchaselist_20240305140700.txt.
        fileWriter = System.IO.File.CreateText(exportFolder & "\purchaselist_" & dt.ToString("yyyyMMddHHmmss") & ".txt")
        ' Write Columns to the file
        Dim columnCount As Integer = Me.DataGridView1.Columns.Count - 1

        ' Semicolon is the field separator. It is stripped from every header and value below, so
        ' each line always has exactly one field per grid column.
        Dim delimeterExcel As String = ";"

        ' WRITE HEADERS to TXT
        Dim lineToWrite As String = ""
        ' The header line always goes out first. It includes the "chk" column name, so header and
        ' data lines have the same number of fields.
        Dim commaRequired As Boolean = True
        If commaRequired = True Then
            For i As Integer = 0 To columnCount
                lineToWrite += Replace(Me.DataGridView1.Columns(i).Name, delimeterExcel, "") & IIf(i < columnCount, delimeterExcel, "")
            Next
            fileWriter.WriteLine(lineToWrite)
        End If

        Dim rowCount As Integer = Me.DataGridView1.Rows.Count - 1
        Dim columnCounter As Integer

        For rowCounter As Integer = 0 To rowCount
            ' Only ticked rows are exported. Column 0 is "chk", so a row with no tick (Nothing,
            ' which CBool turns into False) is skipped.
            If CBool(Me.DataGridView1.Rows(rowCounter).Cells(0).Value) = True Then
                lineToWrite = ""
                For columnCounter = 0 To columnCount
                    ' Null database values and empty cells are written as NA, so no field is left
                    ' blank. For example, a balance_due with no received lines comes out as NA.
                    If IsDBNull(Me.DataGridView1.Rows(rowCounter).Cells(columnCounter).Value) Or IsNothing(Me.DataGridView1.Rows(rowCounter).Cells(columnCounter).Value) Then
                        lineToWrite += Replace("NA", delimeterExcel, "") & IIf(columnCounter < columnCount, delimeterExcel, "")
                    Else
                        lineToWrite += Replace(Me.DataGridView1.Rows(rowCounter).Cells(columnCounter).Value.ToString(), delimeterExcel, "") & IIf(columnCounter < columnCount, delimeterExcel, "")
                    End If
                Next
                fileWriter.WriteLine(lineToWrite)
            End If
        Next

        ' Closing the writer flushes the text to the file before the folder is opened.
        fileWriter.Close()
        MsgBox("Se exporto correctamente")
        ' Opens the export folder so the user can see the new file.
        Process.Start("C:\MerchantExportCOL")
    End Sub
    ''ACCIONES MERCHANT
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Try
            Dim msg As Integer
            msg = RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo en MERCHANT, desea continuar?", "Aviso", MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question)
            ' 7 is the numeric value of DialogResult.No, so answering No stops the action before
            ' anything changes.
            If msg = 7 Then
                Exit Sub
            End If

            ' The action is chosen by the text of the selected item, so only "Imprimir" and "En
            ' Ruta" do anything; any other text goes straight on to the refresh.
            Dim value As String = Me.ActionMerchantCB.SelectedItem.Text
            Dim purchase_order_id As Integer
            If value = "Imprimir" Then
                For row = 0 To Me.DataGridView1.Rows.Count - 1
                    If CBool(Me.DataGridView1.Rows(row).Cells("chk").Value) Then
                        'SI ES TRUE IMPRIME
                        purchase_order_id = Me.DataGridView1.Rows(row).Cells("purchase_order_id").Value
                        ' One external process starts for each ticked row, passing the order id in
                        ' the page query string.
                        Process.Start("C:\WaterfoxPortable\WaterfoxPortable.exe", "https://www.shop.example/_dashboard/go/print_purchase_order.html?poid=" & purchase_order_id)
                    End If
                Next
            ElseIf value = "En Ruta" Then
                ' The dialog is modal, so the code waits here until it closes, and operator_id is
                ' read only after that.
                WarehouseOperadorEnRuta.ShowDialog()
                '''VALIDA 
                If Me.operator_id = 0 Then
                    MsgBox("No se selecciono ningun Operador", MsgBoxStyle.Critical, "Error")
                    Exit Sub
                End If
                For Each row As DataGridViewRow In Me.DataGridView1.Rows
                    If CBool(row.Cells("chk").Value) Then
                        purchase_order_id = row.Cells("purchase_order_id").Value
                        ' Each ticked order gets status 6 on its header and on its detail rows,
                        ' and then the chosen operator. The three calls are made one after another
                        ' for each order.
                        ModelPurchase._updPurchaseOrderHeaderStatus(purchase_order_id, 6)
                        ModelPurchase._updPurchaseOrderRowStatus(purchase_order_id, 6)
                        ModelPurchase._updPurchaseOrderOperator(purchase_order_id, operator_id)
                    End If
                Next
            End If

            '-REFRESCAMOS EL DGV TOMANDO EN CUENTA LOS DATOS ORIGINALES
            _SearchPuchaseOrderList()
            ' The refresh runs before this message, so the grid already shows the new statuses and
            ' all ticks are cleared.
            RadMessageBox.Show("Se aplicaron los cambios correctamente", "Cambios aplicados", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Info)
        Catch ex As Exception
            ' Any exception from the queries or updates is shown with its stack trace. Changes
            ' made to earlier rows before the exception stay in place.
            RadMessageBox.Show(ex.Message & Environment.NewLine() & ex.StackTrace, "Error", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the base SELECT with its joins but no WHERE, so the caller adds " WHERE 1=1" and can
    ''' then add every filter as " AND ...".
    ''' </summary>
    Public Function ObtieneQuery() As String
        Dim cmd As String = ""
        ' The derived table pod adds up detail lines per order: total_line_tax_inc is the sum of
        ' quantity times unit cost with tax, and total_tax_exc is that sum divided by 1.16, so
        ' 116.00 gives 100.00. reception_date is the latest one among the lines. pod1 adds up
        ' received cost from lines with status 2 or 3. balance_due subtracts a similar
        ' status-2-or-3 sum from the header total. When an order has no such lines, that sum is
        ' NULL and so is the balance. The LEFT JOINs keep orders that have no detail rows.
        cmd = "SELECT
                `a`.`purchase_order_id` AS `purchase_order_id`,
                `b`.`company_name` AS `company_name`,
                `c`.`status_name` AS `status_name`,
                `d`.`user_name` AS `user_name`,
                /*
                (
                SELECT
                               sum((
                                                               `x`.`quantity` * `x`.`unit_cost_tax_inc`
                                               )) AS `total_line_tax_inc`
                FROM
                               `purchase_order_detail` `x`
                WHERE
                               ( `x`.`purchase_order_id` = `a`.`purchase_order_id` )) AS `total_tax_inc`,

                               */
                               pod.total_line_tax_inc,
                               /*
                               (
                SELECT
                               ( sum(( `x`.`quantity` * `x`.`unit_cost_tax_inc` )) / 1.16 ) AS `total_line_tax_inc`
                FROM
                               `purchase_order_detail` `x`
                WHERE
                               ( `x`.`purchase_order_id` = `a`.`purchase_order_id` )) AS `total_tax_exc`,
*/
                pod.total_tax_exc,
                /*
                               (
                SELECT
                               sum( `x1`.`total_cost_discount_tax_inc` )
                FROM
                               `v_getPurchaseOrderDetailByPOID2` `x1`
                WHERE
                               ((
                                                               `x1`.`purchase_order_id` = `a`.`purchase_order_id`
                                                               )
                                               AND (
                                               `x1`.`purchase_order_status_id` IN ( 2, 3 )))) AS `received_total_cost_tax_inc`,
                */
                pod1.received_total_cost_tax_inc,
                                               (
                               `a`.`total_tax_inc` - (
                               SELECT
                                               sum( `x2`.`total_cost_tax_inc` )
                               FROM
                                               `v_getPurchaseOrderDetailByPOID2` `x2`
                               WHERE
                                               ((
                                                                               `x2`.`purchase_order_id` = `a`.`purchase_order_id`
                                                                               )
                                                               AND (
                                                               `x2`.`purchase_order_status_id` IN ( 2, 3 ))))) AS `balance_due`,
                `a`.`date_add` AS `date_add`,
                /*
                (
                SELECT
                               `z`.`reception_date`
                FROM
                               `purchase_order_detail` `z`
                WHERE
                               ( `z`.`purchase_order_id` = `a`.`purchase_order_id` )
                ORDER BY
                               `z`.`date_add` DESC
                               LIMIT 1
                ) AS `reception_date`,
                */
                pod.reception_date,
                `a`.`company_id` AS `company_id`,
                `a`.`purchase_order_status_id` AS `purchase_order_status_id`,
                `a`.`user_id` AS `user_id`,
                `a`.`supplier_id` AS `supplier_id`,
                `r`.`supplier_name` AS `supplier_name`,
                `r`.`supplier_fiscal_name` AS `supplier_fiscal_name`,
                `r`.`supplier_address1` AS `supplier_address1`,
                `r`.`supplier_address2` AS `supplier_address2`,
                `r`.`supplier_address3` AS `supplier_address3`,
                `r`.`supplier_zipcode` AS `supplier_zipcode`,
                `r`.`supplier_phone` AS `supplier_phone`,
                `r`.`supplier_tax_id` AS `supplier_tax_id`,
                `r`.`contact_name` AS `contact_name`,
                `r`.`contact_phone` AS `contact_phone`,
                `r`.`contact_phone_2` AS `contact_phone_2`,
                `r`.`contact_email` AS `contact_email`,
                `r`.`zone` AS `zone`,
                `r`.`supplier_category` AS `supplier_category`,
                `r`.`type` AS `type`,
                `a`.`cancel_type` AS `cancel_type`,
                `a`.`comments` AS `comments`,
                `a`.`canceled_by` AS `canceled_by`,
                `a`.`completed_date` AS `completed_date`,
                `a`.`purchase_type_id` AS `purchase_type_id`,
                `d`.`user_fullname` AS `user_fullname`,
                `f`.`purchase_type_name` AS `purchase_type_name`,
                `a`.`reference` AS `reference`,
                `a`.`cancel_reason` AS `cancel_reason`,
                `a`.`payment_form` AS `payment_form`,
                `a`.`appointment_date` AS `appointment_date`,
                `a`.`appointment_contact` AS `appointment_contact`,
                `a`.`payment_status_id` AS `payment_status_id`,
                `g`.`purchase_payment_status_name` AS `purchase_payment_status_name`,
                `a`.`operator_id` AS `operator_id`,
                `h`.`fullname` AS `fullname`,
                `a`.`zoho_container_id` AS `zoho_container_id`,
                `es`.`substatus_name` AS `substatus_name`
FROM `purchase_order_header` `a`
LEFT JOIN `company` `b` ON (`b`.`company_id` = `a`.`company_id`)
LEFT JOIN `purchase_order_status` `c` ON (`a`.`purchase_order_status_id` = `c`.`purchase_order_status_id`)
LEFT JOIN `user` `d` ON (`a`.`user_id` = `d`.`user_id`)
LEFT JOIN `supplier` `r` ON (`r`.`supplier_id` = `a`.`supplier_id`)
LEFT JOIN `purchase_type` `f` ON (`a`.`purchase_type_id` = `f`.`id_purchase_type`)
LEFT JOIN `purchase_payment_status` `g` ON (`a`.`payment_status_id` = `g`.`purchase_payment_status_id`)
LEFT JOIN `operator` `h` ON (`a`.`operator_id` = `h`.`operador_id`)
LEFT JOIN `purchase_order_substatus` `es` ON (`a`.`purchase_order_substatus_id` = `es`.`purchase_order_substatus_id`)
LEFT JOIN (SELECT
                               x.purchase_order_id,
                               sum(`x`.`quantity` * `x`.`unit_cost_tax_inc`) AS `total_line_tax_inc`,
                               ( sum(( `x`.`quantity` * `x`.`unit_cost_tax_inc` )) / 1.16 ) AS `total_tax_exc` ,
                               MAX(x.`reception_date`) as 'reception_date'
                FROM
                               `purchase_order_detail` `x`
                GROUP BY x.purchase_order_id) as pod on (pod.purchase_order_id = a.purchase_order_id)
LEFT JOIN (
                SELECT
                               `x1`.`purchase_order_id`,
                               sum( `x1`.`total_cost_discount_tax_inc` )  as received_total_cost_tax_inc
                FROM
                               `v_getPurchaseOrderDetailByPOID2` `x1`
                WHERE
                               `x1`.`purchase_order_status_id` IN ( 2, 3 )
                GROUP BY `x1`.`purchase_order_id`
                ) as pod1 on (pod1.purchase_order_id = a.purchase_order_id)"
        ' The text is returned as is, with no parameters, so all values the search needs are added
        ' by the caller.
        Return cmd
    End Function
End Class
