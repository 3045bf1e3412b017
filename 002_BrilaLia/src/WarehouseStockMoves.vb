' Searches stock moves in the database and shows them in DataGridView1, filtered by supplier, move
' type, source and destination warehouse, free text and an optional date range. Load fills the
' four filter combos, each with an extra id 0 entry that the searches read as no filter. Two
' search paths then build the SQL text from those controls, run it through _GetDataSet and rebuild
' the grid columns by hand. _SearchBeta takes source-side fields and the source-warehouse filter
' from the destination location for move types 1 and 5, and it recomputes the piece total through
' sumaPiezas. Ticked rows can be exported to a semicolon-delimited text file, and deleting a grid
' row, gated by the alpha level label on the MDI parent, first copies the stock_move row into
' stock_move_bitacora and then deletes it.
Imports Telerik.WinControls

Public Class WarehouseStockMoves
    ''' <summary>
    ''' Binds each filter combo to its own query result. Both search methods call
    ''' SelectedValue.ToString() on these four combos, so the bindings set here must be in place
    ''' before either search runs.
    ''' </summary>
    Private Sub WarehouseStockMoves_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The pickers start at today and tomorrow. With the date filter ticked and these defaults
        ' left alone, the start and end days differ, so the range branch of the search covers both
        ' days: from today's midnight up to, but not including, the midnight after tomorrow.
        Me.DateTimePicker1.Value = DateTime.Now.AddDays(0)
        Me.DateTimePicker2.Value = DateTime.Now.AddDays(1)

        ' One command object serves all four lookups. Only CommandText changes between them and no
        ' parameters are added, so each _GetDataSet call receives the same object carrying the new
        ' text.
        Dim cmd As New MySqlConnector.MySqlCommand
        ' The UNION adds a row with id 0 and a placeholder label to the active suppliers. ORDER BY
        ' 2 sorts the combined rows by the name column, placeholder included, and the searches
        ' skip the supplier filter whenever the selected value is 0.
        cmd.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        Dim ds_supplier_list As DataSet = _GetDataSet(cmd, "ds_supplier_list")

        With Me.CBSupplier_id
            .DataSource = ds_supplier_list.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            ' SelectedIndex 0 picks the first row in name order. The search reads that row's
            ' value, and only an id of 0 leaves the supplier filter off.
            .SelectedIndex = 0
        End With

        ' Move types are listed without an active filter, unlike suppliers and warehouses.
        ' Selecting the 0 row means no move-type filter.
        cmd.CommandText = "SELECT 0 AS 'move_type_id', '--Todos--' AS 'move_type_name' UNION SELECT move_type_id,move_type_name FROM move_type ORDER BY 2;"
        Dim ds_move_list As DataSet = _GetDataSet(cmd, "ds_move_list")

        With Me.MoveTypeCB
            .DataSource = ds_move_list.Tables(0)
            .DisplayMember = "move_type_name"
            .ValueMember = "move_type_id"
            .SelectedIndex = 0
        End With

        cmd.CommandText = "SELECT 0 AS 'warehouse_id', '--Todos--' AS 'reference' UNION SELECT warehouse_id,reference FROM warehouse WHERE active = 1 ORDER BY 2"
        ' The same warehouse query runs twice into separate DataSets. If both combos were bound to
        ' one DataTable they would share a position through the form's BindingContext, so choosing
        ' a source warehouse would also move the destination combo.
        Dim ds_wh1_list As DataSet = _GetDataSet(cmd, "ds_wh1_list")

        With Me.SourceWHCB
            .DataSource = ds_wh1_list.Tables(0)
            .DisplayMember = "reference"
            .ValueMember = "warehouse_id"
            .SelectedIndex = 0
        End With

        ' The destination list is a second copy of the source list. Its 0 entry leaves the
        ' destination-warehouse filter off.
        cmd.CommandText = "SELECT 0 AS 'warehouse_id', '--Todos--' AS 'reference' UNION SELECT warehouse_id,reference FROM warehouse WHERE active = 1 ORDER BY 2"
        Dim ds_wh2_list As DataSet = _GetDataSet(cmd, "ds_wh2_list")

        With Me.DestinationWHCB
            .DataSource = ds_wh2_list.Tables(0)
            .DisplayMember = "reference"
            .ValueMember = "warehouse_id"
            .SelectedIndex = 0
        End With
    End Sub

    ''' <summary>
    ''' Resets the piece-total label before searching. _Search does not call sumaPiezas, so after
    ''' this button the label stays at 0 until a row deletion runs sumaPiezas through
    ''' UserDeletedRow.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        lblTotalPiezas.Text = "Total piezas: 0"

        _Search()

    End Sub

    ''' <summary>
    ''' Builds the stock move query from the filter controls, runs it through _GetDataSet and
    ''' rebinds DataGridView1 with a fixed layout of a checkbox plus 20 bound columns. Source and
    ''' destination fields come straight from the two location joins, unlike in _SearchBeta.
    ''' </summary>
    Public Sub _Search()
        ' The picker text is parsed back with the current culture and then written as yyyy-MM-dd.
        ' Because the fields are fixed-width and ordered year, month, day, plain string comparison
        ' follows date order: month "09" sorts before "10", which would not hold for "9" against
        ' "10".
        Dim dt_minDate As DateTime = Convert.ToDateTime(DateTimePicker1.Text)
        Dim minDateFormatted As String = String.Format("{0:yyyy-MM-dd}", dt_minDate)
        Dim dt_maxDate As DateTime = Convert.ToDateTime(DateTimePicker2.Text)
        Dim maxDateFormatted As String = String.Format("{0:yyyy-MM-dd}", dt_maxDate)

        ' Each SelectedValue is turned into text and then implicitly into Integer. The combos hold
        ' numeric ids, including the 0 entry, so the conversion yields the id.
        Dim supplier_id As Integer = CBSupplier_id.SelectedValue.ToString()
        Dim move_type_id As Integer = MoveTypeCB.SelectedValue.ToString()
        Dim wh_source_id As Integer = SourceWHCB.SelectedValue.ToString()
        Dim wh_destination_id As Integer = DestinationWHCB.SelectedValue.ToString()
        Dim SearchString As String = SearchTxt.Text

        Dim record_count As Integer

        Dim ds_orderlist As DataSet
        Dim globalcmd As New MySqlConnector.MySqlCommand

        ' The grid is emptied before the query runs. The early exits below, for a bad date range
        ' or for no results, therefore leave it blank rather than showing the previous search.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        ' Status text on the MDI parent. It is set back to "..." only at the end of a successful
        ' search, so the no-results exit leaves this message showing.
        My.Forms.MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."
        ' Joins each stock_move row to its product view, to the location view twice (alias d for
        ' the source location, dd for the destination), to its move type and to the user who
        ' created it. These are inner joins, so a move lacking any of those matches is left out.
        ' customer_name is looked up only for move type 3, by matching source against
        ' sale_order_id, and every other type gets an empty string. WHERE 1=1 lets every later
        ' filter begin with AND.
        globalcmd.CommandText = "SELECT
	                        `a`.`id` AS `id`,
	                        `a`.`user_id` AS `user_id`,
	                        `a`.`product_id` AS `product_id`,
	                        `a`.`source_location_id` AS `source_location_id`,
	                        concat(
		                        `d`.`reference`,
		                        '/',
	                        CONVERT ( `d`.`location_name` USING utf8 )) AS `source_location_ref_name`,
	                        `d`.`warehouse_id` AS `source_warehouse_id`,
	                        `d`.`warehouse_name` AS `source_warehouse_name`,
	                        `d`.`location_name` AS `source_location_name`,
	                        `a`.`destination_location_id` AS `destination_location_id`,
	                        concat(
		                        `dd`.`reference`,
		                        '/',
	                        CONVERT ( `dd`.`location_name` USING utf8 )) AS `destination_location_ref_name`,
	                        `dd`.`location_name` AS `destination_location_name`,
	                        `dd`.`warehouse_id` AS `destination_warehouse_id`,
	                        `dd`.`warehouse_name` AS `destination_warehouse_name`,
	                        `a`.`status_id` AS `status_id`,
	                        `a`.`move_type_id` AS `move_type_id`,
	                        `e`.`move_type_name` AS `move_type_name`,
	                        `a`.`source` AS `source`,
	                        `a`.`quantity` AS `quantity`,
	                        `a`.`balance` AS `balance`,
	                        REPLACE(`a`.`comments`,'\r\n','') AS `comments`,
	                        `c`.`supplier_id` AS `supplier_id`,
	                        `c`.`product_name` AS `product_name`,
	                        `c`.`seller_sku` AS `seller_sku`,
	                        `c`.`supplier_name` AS `supplier_name`,
	                        `c`.`cost_tax_inc` AS `cost_tax_inc`,
	                        `a`.`date_created` AS `date_created`,
	                        `c`.`product_avg_cost` AS `product_avg_cost`,
	                        `f`.`user_fullname` AS `user_fullname`,
                             a.inv_inicial,
                             a.inv_final,
                             a.inv_global,
                             a.cpp1,
                             a.cpp2,
                             a.cpp3,
                             a.c1,
                             a.c2,
                             a.c3,
                        IF
	                        (( `a`.`move_type_id` = 3 ),( SELECT `x`.`customer_name` FROM `v_getSaleOrderHeaderList` `x` WHERE ( `x`.`sale_order_id` = `a`.`source` )), '' ) AS `customer_name`,
	                        `c`.`unit_cost_tax_exc_last_rec` AS `unit_cost_tax_exc_last_rec` 
                        FROM
	                        (((((
						                        `stock_move` `a`
						                        JOIN `v_getProductListFull_2` `c` ON ((
								                        `a`.`product_id` = `c`.`product_id` 
							                        )))
					                        JOIN `mu_v_locationinfo` `d` ON ((
							                        `a`.`source_location_id` = `d`.`location_id` 
						                        )))
				                        JOIN `mu_v_locationinfo` `dd` ON ((
						                        `a`.`destination_location_id` = `dd`.`location_id` 
					                        )))
			                        JOIN `move_type` `e` ON ((
					                        `a`.`move_type_id` = `e`.`move_type_id` 
				                        )))
		                        JOIN `user` `f` ON ((
			                        `a`.`user_id` = `f`.`user_id` 
	                        )))
	
	                        WHERE  1=1"

        ' Text search applies only from 4 characters up, and shorter input adds no condition. The
        ' same text is tested for equality with product_id and, wrapped in percent signs, as a
        ' substring of product name, seller SKU and source. For input abcd, the like parameter is
        ' %abcd%.
        If Len(SearchString) > 3 Then
            globalcmd.CommandText += " AND ( a.product_id = @search OR c.product_name like @search_like OR c.seller_sku like @search_like OR a.source like @search_like )"
            globalcmd.Parameters.AddWithValue("@search", SearchString)
            globalcmd.Parameters.AddWithValue("@search_like", "%" & SearchString & "%")
        End If

        ' With the date filter on, a start day later than the end day resets both pickers to today
        ' and ends the search. The grid has already been cleared at that point.
        If chb_FilterByDate.Checked Then
            If minDateFormatted > maxDateFormatted Then
                DateTimePicker1.Value = Today
                DateTimePicker2.Value = Today
                MsgBox("La fecha final debe ser posterior a la inicial.")
                Exit Sub
            End If
        Else
            ' "0" marks the date filter as off for the check further down. A formatted date is
            ' always ten characters, so it can never equal "0".
            minDateFormatted = "0"
            maxDateFormatted = "0"
        End If

        ' The ids are Integer variables, so they are appended as digits. Each nonzero id adds one
        ' AND condition.
        If supplier_id <> 0 Then
            globalcmd.CommandText += " AND (c.supplier_id = " & supplier_id & ")"
        End If
        If move_type_id <> 0 Then
            globalcmd.CommandText += " AND (a.move_type_id = " & move_type_id & ")"
        End If
        ' Here the source warehouse is matched on the d join, which is the location the move left
        ' from.
        If wh_source_id <> 0 Then
            globalcmd.CommandText += " AND (d.warehouse_id = " & wh_source_id & ")"
        End If
        If wh_destination_id <> 0 Then
            globalcmd.CommandText += " AND (dd.warehouse_id = " & wh_destination_id & ")"
        End If

        ' The two values are set together above, so they are either both "0" or both real dates.
        If minDateFormatted <> "0" And maxDateFormatted <> "0" Then
            ' When start and end are the same day, that day's yyyy-MM-dd text is matched anywhere
            ' inside date_created, which catches every time on that day.
            If minDateFormatted = maxDateFormatted Then
                globalcmd.CommandText += " AND (a.date_created like '%" & minDateFormatted & "%')"
            Else
                ' The upper bound is midnight at the start of the day after the last selected day,
                ' so moves at any time on that day fall inside the range.
                globalcmd.CommandText += " AND (a.date_created >= '" & minDateFormatted & "' AND a.date_created < DATE_ADD('" & maxDateFormatted & "', INTERVAL 1 DAY))"
            End If
        End If

        ' Rows are listed oldest first.
        globalcmd.CommandText += " ORDER BY a.date_created ASC"

        ds_orderlist = _GetDataSet(globalcmd, "ds_orderlist")

        record_count = ds_orderlist.Tables(0).Rows.Count
        ' Zero rows show a count of 0 and a message box, then return before any column is built,
        ' so the grid keeps the empty state set above.
        If record_count <= 0 Then
            GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Exit Sub
        End If

        GroupBox2.Text = "Resultado: " & record_count & " registros"

        ' Columns are built by hand. With AutoGenerateColumns off, only the columns configured
        ' below appear, so query fields such as balance, customer_name, cpp3 and c3 stay in the
        ' DataTable without a grid column.
        Me.DataGridView1.AutoGenerateColumns = False
        ' ColumnCount 20 creates text columns at indexes 0 to 19. Inserting the checkbox at index
        ' 0 shifts them to 1 to 20, which is why the last one set up below is index 20.
        Me.DataGridView1.ColumnCount = 20

        ' The checkbox column has no DataPropertyName, so its ticks live only in the grid and are
        ' lost on the next search, which clears every column. The select links find it by the name
        ' chk, and the export finds it at index 0.
        Dim col As New DataGridViewCheckBoxColumn()
        col.HeaderText = ""
        col.Width = 9
        col.Name = "chk"
        DataGridView1.Columns.Insert(0, col)

        ' Each bound column maps to an alias in the SELECT through DataPropertyName, and a
        ' mismatched alias leaves that column's cells empty. Name is what Cells lookups use
        ' elsewhere and what the export writes as the header.
        DataGridView1.Columns(1).Name = "product_id"
        DataGridView1.Columns(1).HeaderText = "SKU"
        DataGridView1.Columns(1).DataPropertyName = "product_id"
        DataGridView1.Columns(1).Width = 50
        DataGridView1.Columns(1).ReadOnly = True
        DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(1).Resizable = DataGridViewTriState.True

        DataGridView1.Columns(2).Name = "seller_sku"
        DataGridView1.Columns(2).HeaderText = "SellerSku"
        DataGridView1.Columns(2).DataPropertyName = "seller_sku"
        DataGridView1.Columns(2).Width = 70
        DataGridView1.Columns(2).ReadOnly = True
        DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(2).Resizable = DataGridViewTriState.True

        DataGridView1.Columns(3).Name = "product_name"
        DataGridView1.Columns(3).HeaderText = "Item"
        DataGridView1.Columns(3).DataPropertyName = "product_name"
        DataGridView1.Columns(3).ReadOnly = True
        DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(3).Resizable = DataGridViewTriState.True

        DataGridView1.Columns(4).Name = "supplier_name"
        DataGridView1.Columns(4).HeaderText = "Proveedor"
        DataGridView1.Columns(4).DataPropertyName = "supplier_name"
        DataGridView1.Columns(4).ReadOnly = True
        DataGridView1.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(4).Resizable = DataGridViewTriState.True

        DataGridView1.Columns(5).Name = "quantity"
        DataGridView1.Columns(5).HeaderText = "Cant"
        DataGridView1.Columns(5).DataPropertyName = "quantity"
        DataGridView1.Columns(5).Width = 30
        DataGridView1.Columns(5).ReadOnly = True

        ' Source and destination cells show the location reference and location name joined with a
        ' slash, as built by the concat in the query.
        DataGridView1.Columns(6).Name = "source_location_ref_name"
        DataGridView1.Columns(6).HeaderText = "OrigenMovimiento"
        DataGridView1.Columns(6).DataPropertyName = "source_location_ref_name"
        DataGridView1.Columns(6).Width = 30
        DataGridView1.Columns(6).ReadOnly = True

        DataGridView1.Columns(7).Name = "destination_location_ref_name"
        DataGridView1.Columns(7).HeaderText = "DestinoMovimiento"
        DataGridView1.Columns(7).DataPropertyName = "destination_location_ref_name"
        DataGridView1.Columns(7).Width = 30
        DataGridView1.Columns(7).ReadOnly = True

        DataGridView1.Columns(8).Name = "move_type_name"
        DataGridView1.Columns(8).HeaderText = "TipoMovimiento"
        DataGridView1.Columns(8).DataPropertyName = "move_type_name"
        DataGridView1.Columns(8).Width = 30
        DataGridView1.Columns(8).ReadOnly = True

        DataGridView1.Columns(9).Name = "source"
        DataGridView1.Columns(9).HeaderText = "Origen"
        DataGridView1.Columns(9).DataPropertyName = "source"
        DataGridView1.Columns(9).Width = 70
        DataGridView1.Columns(9).ReadOnly = True

        DataGridView1.Columns(10).Name = "comments"
        DataGridView1.Columns(10).HeaderText = "Comentarios"
        DataGridView1.Columns(10).DataPropertyName = "comments"
        DataGridView1.Columns(10).Width = 70
        DataGridView1.Columns(10).ReadOnly = True
        DataGridView1.Columns(10).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(10).Resizable = DataGridViewTriState.True

        DataGridView1.Columns(11).Name = "date_created"
        DataGridView1.Columns(11).HeaderText = "FechaCreacion"
        DataGridView1.Columns(11).DataPropertyName = "date_created"
        DataGridView1.Columns(11).Width = 70
        DataGridView1.Columns(11).ReadOnly = True

        DataGridView1.Columns(12).Name = "user_fullname"
        DataGridView1.Columns(12).HeaderText = "CreadoPor"
        DataGridView1.Columns(12).DataPropertyName = "user_fullname"
        DataGridView1.Columns(12).Width = 70
        DataGridView1.Columns(12).ReadOnly = True


        DataGridView1.Columns(13).Name = "inv_inicial"
        DataGridView1.Columns(13).HeaderText = "InvInicial"
        DataGridView1.Columns(13).DataPropertyName = "inv_inicial"
        DataGridView1.Columns(13).Width = 70
        DataGridView1.Columns(13).ReadOnly = True


        DataGridView1.Columns(14).Name = "inv_final"
        DataGridView1.Columns(14).HeaderText = "InvFinal"
        DataGridView1.Columns(14).DataPropertyName = "inv_final"
        DataGridView1.Columns(14).Width = 70
        DataGridView1.Columns(14).ReadOnly = True

        DataGridView1.Columns(15).Name = "inv_global"
        DataGridView1.Columns(15).HeaderText = "InvGlobal"
        DataGridView1.Columns(15).DataPropertyName = "inv_global"
        DataGridView1.Columns(15).Width = 70
        DataGridView1.Columns(15).ReadOnly = True

        DataGridView1.Columns(16).Name = "c1"
        DataGridView1.Columns(16).HeaderText = "C1"
        DataGridView1.Columns(16).DataPropertyName = "c1"
        DataGridView1.Columns(16).Width = 70
        DataGridView1.Columns(16).ReadOnly = True

        DataGridView1.Columns(17).Name = "c2"
        DataGridView1.Columns(17).HeaderText = "C2"
        DataGridView1.Columns(17).DataPropertyName = "c2"
        DataGridView1.Columns(17).Width = 70
        DataGridView1.Columns(17).ReadOnly = True

        DataGridView1.Columns(18).Name = "cpp1"
        DataGridView1.Columns(18).HeaderText = "CPP1"
        DataGridView1.Columns(18).DataPropertyName = "cpp1"
        DataGridView1.Columns(18).Width = 70
        DataGridView1.Columns(18).ReadOnly = True

        DataGridView1.Columns(19).Name = "cpp2"
        DataGridView1.Columns(19).HeaderText = "CPP2"
        DataGridView1.Columns(19).DataPropertyName = "cpp2"
        DataGridView1.Columns(19).Width = 70
        DataGridView1.Columns(19).ReadOnly = True


        ' The id column is hidden but must stay. UserDeletingRow reads Cells("id") to find the
        ' stock_move row to copy and delete, and the export still writes it.
        DataGridView1.Columns(20).Name = "id"
        DataGridView1.Columns(20).HeaderText = "id"
        DataGridView1.Columns(20).DataPropertyName = "id"
        DataGridView1.Columns(20).Width = 50
        DataGridView1.Columns(20).Visible = False
        DataGridView1.Columns(20).ReadOnly = True
        DataGridView1.Columns(20).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(20).Resizable = DataGridViewTriState.True

        ' The DataSource is set after the columns exist, so rows bind into the configured columns
        ' rather than into generated ones.
        DataGridView1.DataSource = ds_orderlist.Tables(0)

        My.Forms.MDIParent1.MDIMessage_lbl.Text = "..."
    End Sub

    ''' <summary>
    ''' Ticks the chk cell of every row in the grid. The export writes only rows ticked here or by
    ''' hand.
    ''' </summary>
    Private Sub LinkSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        For i As Integer = 0 To DataGridView1.Rows.Count - 1 Step +1
            DataGridView1.Rows(i).Cells("chk").Value = True
        Next
    End Sub

    ''' <summary>
    ''' Clears the chk cell of every row, so a following export writes only the header line.
    ''' </summary>
    Private Sub LinkUnselectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        For i As Integer = 0 To DataGridView1.Rows.Count - 1 Step +1
            DataGridView1.Rows(i).Cells("chk").Value = False
        Next
    End Sub

    ''' <summary>
    ''' Writes the grid to a new text file under C:\MerchantExportCOL, one line per ticked row with
    ''' fields separated by semicolons, and then opens the folder.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim TheDate As Date = Date.Now
        Dim appPath As String = ("C:\MerchantExportCOL")
        ' The folder is created on first use. CreateDirectory also makes any missing parent
        ' folders.
        If Not System.IO.Directory.Exists(appPath) Then
            System.IO.Directory.CreateDirectory(appPath)
        End If
        Dim cellText As String
        ' The name joins zero-padded year, month, day, hour, minute and second. CreateText
        ' overwrites an existing file of that name.
        Dim SaveFile As System.IO.StreamWriter = System.IO.File.CreateText(appPath & "\stockmoves_" & TheDate.ToString("yyyyMMddHHmmss") & ".txt")
        Dim delimiter As String = ";"

        ' cols is the last column index, so the loops cover every column in collection order,
        ' including the chk column at 0 and the hidden id column. It is 20 after _Search and 15
        ' after _SearchBeta.
        Dim cols As Integer = DataGridView1.Columns.Count - 1
        Dim line As String = ""
        ' This is always True, so the header line is always written.
        Dim includeHeaders As Boolean = True

        If includeHeaders Then
            For x As Integer = 0 To cols
                ' Headers come from the column Name, not HeaderText, so the file carries names
                ' such as product_id and chk. A delimiter follows every column but the last, so 21
                ' columns give 20 semicolons per line.
                line += (Replace(DataGridView1.Columns(x).Name, delimiter, "") & IIf(x < cols, delimiter, ""))
            Next
            SaveFile.WriteLine(line)
        End If

        Dim row As Integer = DataGridView1.Rows.Count - 1

        For y As Integer = 0 To row
            ' Only rows whose chk cell is ticked are written, and the cell value itself serves as
            ' the condition, so a cell never touched counts as not ticked. Every written row
            ' carries True in its chk field.
            If DataGridView1.Rows(y).Cells(0).Value Then
                line = ""
                For x As Integer = 0 To cols
                    ' DBNull and Nothing both become NA, so an empty field still takes its slot
                    ' and every line keeps the same field count.
                    If IsDBNull(DataGridView1.Rows(y).Cells(x).Value) Or IsNothing(DataGridView1.Rows(y).Cells(x).Value) Then
                        line += (Replace("NA", delimiter, "") & IIf(x < cols, delimiter, ""))
                    Else
                        ' Carriage returns and line feeds are stripped so each record stays on one
                        ' line. Semicolons inside values are removed so they cannot shift fields:
                        ' a comment a;b is written as ab.
                        cellText = DataGridView1.Rows(y).Cells(x).Value.ToString()
                        cellText = cellText.Replace(vbCr, "")
                        cellText = cellText.Replace(vbLf, "")
                        line += (Replace(cellText, delimiter, "") & IIf(x < cols, delimiter, ""))
                    End If
                Next
                SaveFile.WriteLine(line)
            End If
        Next
        ' Closing the writer flushes it before the message and the folder open.
        SaveFile.Close()
        MsgBox("Se exporto correctamente")
        ' Process.Start is handed the folder path so the export folder opens for the user.
        Process.Start("C:\MerchantExportCOL")
    End Sub

    ''' <summary>
    ''' Unlike Button3, this does not reset the piece-total label. sumaPiezas sets the label at the
    ''' end of a successful _SearchBeta, and a search with no results leaves the earlier total in
    ''' place.
    ''' </summary>
    Private Sub btnBuscarBeta_Click(sender As Object, e As EventArgs) Handles btnBuscarBeta.Click
        _SearchBeta()
    End Sub

    ''' <summary>
    ''' Uses the same filters, validation and early exits as _Search. Here, though, source-side
    ''' fields and the source-warehouse filter follow the move type, the grid has 16 columns, and
    ''' the piece total is recomputed at the end.
    ''' </summary>
    Public Sub _SearchBeta()
        Dim dt_minDate As DateTime = Convert.ToDateTime(DateTimePicker1.Text)
        Dim minDateFormatted As String = String.Format("{0:yyyy-MM-dd}", dt_minDate)
        Dim dt_maxDate As DateTime = Convert.ToDateTime(DateTimePicker2.Text)
        Dim maxDateFormatted As String = String.Format("{0:yyyy-MM-dd}", dt_maxDate)

        Dim supplier_id As Integer = CBSupplier_id.SelectedValue.ToString()
        Dim move_type_id As Integer = MoveTypeCB.SelectedValue.ToString()
        Dim wh_source_id As Integer = SourceWHCB.SelectedValue.ToString()
        Dim wh_destination_id As Integer = DestinationWHCB.SelectedValue.ToString()
        Dim SearchString As String = SearchTxt.Text

        Dim record_count As Integer

        Dim ds_orderlist As DataSet
        Dim globalcmd As New MySqlConnector.MySqlCommand

        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        My.Forms.MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."
        ' For move types 1 and 5, every source_* field is taken from the destination location dd;
        ' for all other types it comes from the source location d. destination_* fields always
        ' come from dd, so for types 1 and 5 both sides name the same location. The inv, cpp and c
        ' fields selected in _Search are not selected here.
        globalcmd.CommandText = "SELECT
	                        `a`.`id` AS `id`,
	                        `a`.`user_id` AS `user_id`,
	                        `a`.`product_id` AS `product_id`,
                            case a.move_type_id
                                when 1 then
                             `a`.`destination_location_id` 
                            when 5 then
                            `a`.`destination_location_id` 
                              else
                              `a`.`source_location_id` 
                            end AS `source_location_id`,
                            case a.move_type_id
                                when 1 then
                                    concat( `dd`.`reference`,'/', CONVERT ( `dd`.`location_name` USING utf8 ))
                                when 5 then
                                    concat(`dd`.`reference`,'/',CONVERT ( `dd`.`location_name` USING utf8 ))
                            else
                                concat(`d`.`reference`,'/',CONVERT ( `d`.`location_name` USING utf8 ))
                            end AS `source_location_ref_name`,
                            case a.move_type_id
                                when 1 then
                             `dd`.`warehouse_id` 
                            when 5 then
                            `dd`.`warehouse_id` 
                              else
                              `d`.`warehouse_id` 
                            end AS `source_warehouse_id`,
                            case a.move_type_id
                                when 1 then
                             `dd`.`warehouse_name` 
                            when 5 then
                            `dd`.`warehouse_name` 
                              else
                              `d`.`warehouse_name` 
                            end AS `source_warehouse_name`,
                            case a.move_type_id
                                when 1 then
                             `dd`.`location_name` 
                            when 5 then
                            `dd`.`location_name` 
                              else
                              `d`.`location_name` 
                            end AS `source_location_name`,
	                        `a`.`destination_location_id` AS `destination_location_id`,
	                        concat(`dd`.`reference`,'/', CONVERT ( `dd`.`location_name` USING utf8 )) AS `destination_location_ref_name`,
	                        `dd`.`location_name` AS `destination_location_name`,
	                        `dd`.`warehouse_id` AS `destination_warehouse_id`,
	                        `dd`.`warehouse_name` AS `destination_warehouse_name`,
	                        `a`.`status_id` AS `status_id`,
	                        `a`.`move_type_id` AS `move_type_id`,
	                        `e`.`move_type_name` AS `move_type_name`,
	                        `a`.`source` AS `source`,
	                        `a`.`quantity` AS `quantity`,
	                        `a`.`balance` AS `balance`,
	                        REPLACE(`a`.`comments`,'\r\n','') AS `comments`,
	                        `c`.`supplier_id` AS `supplier_id`,
	                        `c`.`product_name` AS `product_name`,
	                        `c`.`seller_sku` AS `seller_sku`,
	                        `c`.`supplier_name` AS `supplier_name`,
	                        `c`.`cost_tax_inc` AS `cost_tax_inc`,
	                        `a`.`date_created` AS `date_created`,
	                        `c`.`product_avg_cost` AS `product_avg_cost`,
	                        `f`.`user_fullname` AS `user_fullname`,
                        IF
	                        (( `a`.`move_type_id` = 3 ),( SELECT `x`.`customer_name` FROM `v_getSaleOrderHeaderList` `x` WHERE ( `x`.`sale_order_id` = `a`.`source` )), '' ) AS `customer_name`,
	                        `c`.`unit_cost_tax_exc_last_rec` AS `unit_cost_tax_exc_last_rec` 
                        FROM
	                        (((((
						                        `stock_move` `a`
						                        JOIN `v_getProductListFull_2` `c` ON ((
								                        `a`.`product_id` = `c`.`product_id` 
							                        )))
					                        JOIN `mu_v_locationinfo` `d` ON ((
							                        `a`.`source_location_id` = `d`.`location_id` 
						                        )))
				                        JOIN `mu_v_locationinfo` `dd` ON ((
						                        `a`.`destination_location_id` = `dd`.`location_id` 
					                        )))
			                        JOIN `move_type` `e` ON ((
					                        `a`.`move_type_id` = `e`.`move_type_id` 
				                        )))
		                        JOIN `user` `f` ON ((
			                        `a`.`user_id` = `f`.`user_id` 
	                        )))
	
	                        WHERE  1=1"

        If Len(SearchString) > 3 Then
            globalcmd.CommandText += " AND ( a.product_id = @search OR c.product_name like @search_like OR c.seller_sku like @search_like OR a.source like @search_like )"
            globalcmd.Parameters.AddWithValue("@search", SearchString)
            globalcmd.Parameters.AddWithValue("@search_like", "%" & SearchString & "%")
        End If

        If chb_FilterByDate.Checked Then
            If minDateFormatted > maxDateFormatted Then
                DateTimePicker1.Value = Today
                DateTimePicker2.Value = Today
                MsgBox("La fecha final debe ser posterior a la inicial.")
                Exit Sub
            End If
        Else
            minDateFormatted = "0"
            maxDateFormatted = "0"
        End If

        If supplier_id <> 0 Then
            globalcmd.CommandText += " AND (c.supplier_id = " & supplier_id & ")"
        End If
        If move_type_id <> 0 Then
            globalcmd.CommandText += " AND (a.move_type_id = " & move_type_id & ")"
        End If
        If wh_source_id <> 0 Then
            ' The source-warehouse filter follows the same CASE as the SELECT: for types 5 and 1
            ' it compares the destination warehouse, otherwise the source one. Each branch yields
            ' a comparison that MySQL treats as true or false. Example: a type 1 move into
            ' warehouse 7 matches source warehouse 7 here, while _Search matches it only on the
            ' warehouse it left from.
            globalcmd.CommandText += " AND ( Case a.move_type_id
                                        when 5 then dd.warehouse_id = " & wh_source_id & "
                                        when 1 then dd.warehouse_id = " & wh_source_id & "
                                    Else
                                        d.warehouse_id = " & wh_source_id & "
                                    End )"
        End If
        If wh_destination_id <> 0 Then
            globalcmd.CommandText += " AND (dd.warehouse_id = " & wh_destination_id & ")"
        End If

        If minDateFormatted <> "0" And maxDateFormatted <> "0" Then
            If minDateFormatted = maxDateFormatted Then
                globalcmd.CommandText += " AND (a.date_created like '%" & minDateFormatted & "%')"
            Else
                globalcmd.CommandText += " AND (a.date_created >= '" & minDateFormatted & "' AND a.date_created < DATE_ADD('" & maxDateFormatted & "', INTERVAL 1 DAY))"
            End If
        End If

        globalcmd.CommandText += " ORDER BY a.date_created ASC"

        ds_orderlist = _GetDataSet(globalcmd, "ds_orderlist")

        record_count = ds_orderlist.Tables(0).Rows.Count
        If record_count <= 0 Then
            GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Exit Sub
        End If

        GroupBox2.Text = "Resultado: " & record_count & " registros"

        Me.DataGridView1.AutoGenerateColumns = False
        ' 15 text columns plus the checkbox give indexes 0 to 15, with id last at index 15.
        Me.DataGridView1.ColumnCount = 15

        Dim col As New DataGridViewCheckBoxColumn()
        col.HeaderText = ""
        col.Width = 9
        col.Name = "chk"
        DataGridView1.Columns.Insert(0, col)

        DataGridView1.Columns(1).Name = "product_id"
        DataGridView1.Columns(1).HeaderText = "SKU"
        DataGridView1.Columns(1).DataPropertyName = "product_id"
        DataGridView1.Columns(1).Width = 50
        DataGridView1.Columns(1).ReadOnly = True
        DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(1).Resizable = DataGridViewTriState.True

        DataGridView1.Columns(2).Name = "seller_sku"
        DataGridView1.Columns(2).HeaderText = "SellerSku"
        DataGridView1.Columns(2).DataPropertyName = "seller_sku"
        DataGridView1.Columns(2).Width = 70
        DataGridView1.Columns(2).ReadOnly = True
        DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(2).Resizable = DataGridViewTriState.True

        DataGridView1.Columns(3).Name = "product_name"
        DataGridView1.Columns(3).HeaderText = "Item"
        DataGridView1.Columns(3).DataPropertyName = "product_name"
        DataGridView1.Columns(3).ReadOnly = True
        DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(3).Resizable = DataGridViewTriState.True

        DataGridView1.Columns(4).Name = "supplier_name"
        DataGridView1.Columns(4).HeaderText = "Proveedor"
        DataGridView1.Columns(4).DataPropertyName = "supplier_name"
        DataGridView1.Columns(4).ReadOnly = True
        DataGridView1.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(4).Resizable = DataGridViewTriState.True

        DataGridView1.Columns(5).Name = "quantity"
        DataGridView1.Columns(5).HeaderText = "Cant"
        DataGridView1.Columns(5).DataPropertyName = "quantity"
        DataGridView1.Columns(5).Width = 30
        DataGridView1.Columns(5).ReadOnly = True

        DataGridView1.Columns(6).Name = "source_location_ref_name"
        DataGridView1.Columns(6).HeaderText = "OrigenMovimiento"
        DataGridView1.Columns(6).DataPropertyName = "source_location_ref_name"
        DataGridView1.Columns(6).Width = 30
        DataGridView1.Columns(6).ReadOnly = True

        DataGridView1.Columns(7).Name = "destination_location_ref_name"
        DataGridView1.Columns(7).HeaderText = "DestinoMovimiento"
        DataGridView1.Columns(7).DataPropertyName = "destination_location_ref_name"
        DataGridView1.Columns(7).Width = 30
        DataGridView1.Columns(7).ReadOnly = True
        ' This column is bound but hidden in this layout. The export still writes it, because it
        ' walks every column.
        DataGridView1.Columns(7).Visible = False

        DataGridView1.Columns(8).Name = "move_type_name"
        DataGridView1.Columns(8).HeaderText = "TipoMovimiento"
        DataGridView1.Columns(8).DataPropertyName = "move_type_name"
        DataGridView1.Columns(8).Width = 30
        DataGridView1.Columns(8).ReadOnly = True

        DataGridView1.Columns(9).Name = "source"
        DataGridView1.Columns(9).HeaderText = "Origen"
        DataGridView1.Columns(9).DataPropertyName = "source"
        DataGridView1.Columns(9).Width = 70
        DataGridView1.Columns(9).ReadOnly = True

        DataGridView1.Columns(10).Name = "comments"
        DataGridView1.Columns(10).HeaderText = "Comentarios"
        DataGridView1.Columns(10).DataPropertyName = "comments"
        DataGridView1.Columns(10).Width = 70
        DataGridView1.Columns(10).ReadOnly = True
        DataGridView1.Columns(10).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(10).Resizable = DataGridViewTriState.True

        DataGridView1.Columns(11).Name = "date_created"
        DataGridView1.Columns(11).HeaderText = "FechaCreacion"
        DataGridView1.Columns(11).DataPropertyName = "date_created"
        DataGridView1.Columns(11).Width = 70
        DataGridView1.Columns(11).ReadOnly = True

        DataGridView1.Columns(12).Name = "user_fullname"
        DataGridView1.Columns(12).HeaderText = "CreadoPor"
        DataGridView1.Columns(12).DataPropertyName = "user_fullname"
        DataGridView1.Columns(12).Width = 70
        DataGridView1.Columns(12).ReadOnly = True

        ' CostoProm and Saldo take the place of the inventory and cost columns of _Search; both
        ' are bound to fields this query selects.
        DataGridView1.Columns(13).Name = "product_avg_cost"
        DataGridView1.Columns(13).HeaderText = "CostoProm"
        DataGridView1.Columns(13).DataPropertyName = "product_avg_cost"
        DataGridView1.Columns(13).Width = 70
        DataGridView1.Columns(13).ReadOnly = True

        DataGridView1.Columns(14).Name = "balance"
        DataGridView1.Columns(14).HeaderText = "Saldo"
        DataGridView1.Columns(14).DataPropertyName = "balance"
        DataGridView1.Columns(14).Width = 70
        DataGridView1.Columns(14).ReadOnly = True

        DataGridView1.Columns(15).Name = "id"
        DataGridView1.Columns(15).HeaderText = "id"
        DataGridView1.Columns(15).DataPropertyName = "id"
        DataGridView1.Columns(15).Width = 50
        DataGridView1.Columns(15).Visible = False
        DataGridView1.Columns(15).ReadOnly = True
        DataGridView1.Columns(15).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(15).Resizable = DataGridViewTriState.True

        DataGridView1.DataSource = ds_orderlist.Tables(0)

        My.Forms.MDIParent1.MDIMessage_lbl.Text = "..."
        '''' DE ULTIMA HORA
        sumaPiezas()
    End Sub

    ''' <summary>
    ''' Sums quantity over every grid row and shows the total in lblTotalPiezas. It is called after
    ''' _SearchBeta binds and after the user deletes a row. It has no Return, so its Object result
    ''' is always Nothing, and callers ignore it.
    ''' </summary>
    Public Function sumaPiezas()
        Dim TotalPiezas As Integer = 0

        For Each row As DataGridViewRow In DataGridView1.Rows
            ' Each quantity is parsed from its text as a Decimal in the current culture. The
            ' running total goes back to Integer after every addition, so fractions are rounded at
            ' each step with Convert.ToInt32's round-half-to-even: 0 + 2.5 gives 2, then 2 + 1.5 =
            ' 3.5 gives 4.
            TotalPiezas = Convert.ToInt32(TotalPiezas + Decimal.Parse(row.Cells("quantity").Value.ToString()))
        Next

        lblTotalPiezas.Text = "Total piezas: " & TotalPiezas.ToString()
        ' DoEvents lets the label repaint before control returns to the caller.
        Application.DoEvents()


    End Function


    ''' <summary>
    ''' Only column 2 opens the detail form. That column is seller_sku in both layouts because the
    ''' checkbox column takes index 0. Any exception raised while filling the form is caught and
    ''' shown in a message, and the form does not open.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        'hago un if para filtrar el click solo a columnas necesarias
        If e.ColumnIndex = 2 Then

            'abro el formulario de modificacion
            Try
                ' sale_order_id is read first but written to SaleOrderIdTxt last, after every
                ' other field, just before the dialog opens.
                Dim sale_order_id As Integer = DataGridView1.CurrentRow.Cells("sale_order_id").Value

                ' Every value goes into the SaleOrderDetailForm default instance, so all fields
                ' are in place when ShowDialog opens it at the end.
                SaleOrderDetailForm.SaleOrderDetailIdLBL.Text = DataGridView1.CurrentRow.Cells("sale_order_detail_id").Value

                SaleOrderDetailForm.CustomerIdLBL.Text = DataGridView1.CurrentRow.Cells("customer_id").Value
                SaleOrderDetailForm.ProductNameTxt.Text = DataGridView1.CurrentRow.Cells("product_name").Value
                SaleOrderDetailForm.SaleOrderStatusIdTxt.Text = DataGridView1.CurrentRow.Cells("sale_order_status_id").Value
                SaleOrderDetailForm.SaleOrderStatusNameTxt.Text = DataGridView1.CurrentRow.Cells("status_name").Value


                ' A null shipping_recipient shows as NA in PaymentNameTxt, and a null
                ' shipping_id_number shows as 0 in ShippingIdNumberTxt.
                If IsDBNull(DataGridView1.CurrentRow.Cells("shipping_recipient").Value) Then
                    SaleOrderDetailForm.PaymentNameTxt.Text = "NA"
                Else
                    SaleOrderDetailForm.PaymentNameTxt.Text = DataGridView1.CurrentRow.Cells("shipping_recipient").Value
                End If

                If IsDBNull(DataGridView1.CurrentRow.Cells("shipping_id_number").Value) Then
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
                ' Both cost fields are set to 0 whatever the row holds.
                SaleOrderDetailForm.CostTaxExcTxt.Text = 0
                SaleOrderDetailForm.CostTaxIncTxt.Text = 0

                If IsDBNull(DataGridView1.CurrentRow.Cells("product_avg_cost").Value) Then
                    SaleOrderDetailForm.ProductAvgCostTxt.Text = "0"
                Else
                    SaleOrderDetailForm.ProductAvgCostTxt.Text = DataGridView1.CurrentRow.Cells("product_avg_cost").Value
                End If

                'busco si la orden esta en algun batch
                If IsDBNull(DataGridView1.CurrentRow.Cells("reference_order_number").Value) Then
                    SaleOrderDetailForm.ReferenceOrderTxt.Text = ""
                Else
                    SaleOrderDetailForm.ReferenceOrderTxt.Text = DataGridView1.CurrentRow.Cells("reference_order_number").Value
                End If

                SaleOrderDetailForm.ChannelTxt.Text = DataGridView1.CurrentRow.Cells("customer_name").Value

                If IsDBNull(DataGridView1.CurrentRow.Cells("carrier_name").Value) Then
                    SaleOrderDetailForm.CarrierTxt.Text = ""
                Else
                    SaleOrderDetailForm.CarrierTxt.Text = DataGridView1.CurrentRow.Cells("carrier_name").Value
                End If

                If IsDBNull(DataGridView1.CurrentRow.Cells("tracking_number").Value) Then
                    SaleOrderDetailForm.TrackingNumberTxt.Text = ""
                Else
                    SaleOrderDetailForm.TrackingNumberTxt.Text = DataGridView1.CurrentRow.Cells("tracking_number").Value
                End If

                If IsDBNull(DataGridView1.CurrentRow.Cells("shipping_status").Value) Then
                    SaleOrderDetailForm.ShippingStatus.Text = ""
                Else
                    SaleOrderDetailForm.ShippingStatus.Text = DataGridView1.CurrentRow.Cells("shipping_status").Value
                End If


                ' A null or 0 is_kit removes TabPage2 and sets isKitLBL to 0. Any other value
                ' keeps the tab and sets the label to 1.
                If IsDBNull(DataGridView1.CurrentRow.Cells("is_kit").Value) Then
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

                ' A count_items of null, 0 or 1 removes TabPage3 and sets isCartLBL to 0. Two or
                ' more keeps the tab and sets the label to 1.
                If IsDBNull(DataGridView1.CurrentRow.Cells("count_items").Value) Then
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

                ' MediationStatusTxt receives only a flag: 0 for a null mediation_status, 1 for
                ' any value.
                If IsDBNull(DataGridView1.CurrentRow.Cells("mediation_status").Value) Then
                    SaleOrderDetailForm.MediationStatusTxt.Text = "0"

                Else
                    SaleOrderDetailForm.MediationStatusTxt.Text = "1"

                End If

                SaleOrderDetailForm.SaleOrderIdTxt.Text = sale_order_id
                SaleOrderDetailForm.ShowDialog()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Runs when the user deletes a row from the grid, before the row leaves it. Setting e.Cancel
    ''' keeps the row; otherwise the grid removes it and UserDeletedRow recomputes the total. The
    ''' event fires once per row, so deleting several selected rows asks about each one.
    ''' </summary>
    Private Sub DataGridView1_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles DataGridView1.UserDeletingRow
        ' Any AlphaLevelLBL text other than "0" counts as alpha level already granted, and the
        ' delete then needs only a confirmation.
        If My.Forms.MDIParent1.AlphaLevelLBL.Text <> "0" Then
            If RadMessageBox.Show("Se va a borrar un registro de la trazabilidad, ¿desea continuar?", "Atención", MessageBoxButtons.YesNo, RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Dim id As Integer = e.Row.Cells("id").Value
                Dim cmdbitacora As New MySqlConnector.MySqlCommand
                Dim cmddelete As New MySqlConnector.MySqlCommand
                Dim user_id As String = My.Forms.MDIParent1.UserID_lbl.Text

                ' An id of 0 skips both statements. The success message still shows, and the row
                ' still leaves the grid because e.Cancel stays False.
                If id <> 0 Then
                    ' The copy must run before the delete. It selects the row from stock_move by
                    ' id and appends the user id parameter, now(), null and 1 after all its
                    ' columns, so stock_move_bitacora needs the stock_move columns in the same
                    ' order followed by four more.
                    cmdbitacora.CommandText = "insert into stock_move_bitacora (select *, @user_id, now(), null ,1 from stock_move where id = " & id & ");"
                    cmdbitacora.Parameters.AddWithValue("@user_id", user_id)
                    _InsertUpdateData(cmdbitacora)

                    cmddelete.CommandText = "delete from stock_move where id = " & id & ";"
                    _InsertUpdateData(cmddelete)
                End If
                MsgBox("Registro borrado correctamente", MsgBoxStyle.Information, "Aviso")
            Else
                e.Cancel = True
            End If
        Else
            ' Without alpha level, the user may open LoginAlphaLevel. The label is read again once
            ' that dialog closes, and only a value other than "0" by then leads on to the same
            ' confirm, copy and delete steps as above.
            If RadMessageBox.Show("Requiere autorizacion nivel alfa para desbloquear, ¿desea continuar?", "Atención", MessageBoxButtons.YesNo, RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
                LoginAlphaLevel.ShowDialog()
                If My.Forms.MDIParent1.AlphaLevelLBL.Text <> "0" Then
                    If RadMessageBox.Show("Se va a borrar un registro de la trazabilidad, ¿desea continuar?", "Atención", MessageBoxButtons.YesNo, RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        Dim id As Integer = e.Row.Cells("id").Value
                        Dim cmdbitacora As New MySqlConnector.MySqlCommand
                        Dim cmddelete As New MySqlConnector.MySqlCommand
                        Dim user_id As String = My.Forms.MDIParent1.UserID_lbl.Text

                        If id <> 0 Then
                            cmdbitacora.CommandText = "insert into stock_move_bitacora (select *, @user_id, now(), null ,1 from stock_move where id = " & id & ");"
                            cmdbitacora.Parameters.AddWithValue("@user_id", user_id)
                            _InsertUpdateData(cmdbitacora)

                            cmddelete.CommandText = "delete from stock_move where id = " & id & ";"
                            _InsertUpdateData(cmddelete)
                        End If
                        MsgBox("Registro borrado correctamente", MsgBoxStyle.Information, "Aviso")
                    Else
                        e.Cancel = True
                    End If
                Else
                    ' Every refusal path cancels the delete, so the row stays in the grid.
                    MsgBox("No puedes modificar la trazabilidad", MsgBoxStyle.Exclamation, "Aviso")
                    e.Cancel = True
                End If
            Else
                MsgBox("No puedes modificar la trazabilidad", MsgBoxStyle.Exclamation, "Aviso")
                e.Cancel = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' Opens WarehouseStockMoveChange modally behind the same alpha level gate as row deletion.
    ''' Declining the unlock prompt simply returns, with no message.
    ''' </summary>
    Private Sub btnAjusteTrazabilidad_Click(sender As Object, e As EventArgs) Handles btnAjusteTrazabilidad.Click
        If My.Forms.MDIParent1.AlphaLevelLBL.Text <> "0" Then
            WarehouseStockMoveChange.ShowDialog()
        Else
            If RadMessageBox.Show("Requiere autorizacion nivel alfa para desbloquear, ¿desea continuar?", "Atención", MessageBoxButtons.YesNo, RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
                LoginAlphaLevel.ShowDialog()
                If My.Forms.MDIParent1.AlphaLevelLBL.Text <> "0" Then
                    WarehouseStockMoveChange.ShowDialog()
                Else
                    MsgBox("No puedes modificar la trazabilidad", MsgBoxStyle.Exclamation, "Aviso")
                End If
            End If

        End If
    End Sub


    ''' <summary>
    ''' Runs after the grid has removed the row, so the new total no longer counts it.
    ''' </summary>
    Private Sub DataGridView1_UserDeletedRow(sender As Object, e As DataGridViewRowEventArgs) Handles DataGridView1.UserDeletedRow
        sumaPiezas()
    End Sub

End Class
