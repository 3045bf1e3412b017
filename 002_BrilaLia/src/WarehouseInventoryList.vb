' Lists products with their inventory quantities and costs from MySQL in a grid, lets the user
' filter them, tick rows, apply bulk product changes, export ticked rows to a semicolon-delimited
' text file and open detail dialogs. On load the supplier combo is filled and the bulk-action
' controls are enabled from the user's permission flags in ds_userinfo. SearchButton passes the
' search text and selected supplier to _LoadDataGridViewProductList. That method adds WHERE
' clauses to the base query from ObtieneQuery, fetches the rows through _GetDataSet and rebuilds
' the grid's columns. The unbound "chk" column built there is the shared selection read by the
' bulk action, the export and the select/unselect links.
Imports System.IO
Imports Telerik.WinControls
Imports Telerik.WinControls.Enumerations

Public Class WarehouseInventoryList


    Private Sub WarehouseInventoryList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim SQL As New MySqlConnector.MySqlCommand
        '------------------------------
        'CONSULTA LISTA DE CLIENTES
        SQL.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' " +
            "UNION " +
            "SELECT supplier_id, supplier_name " +
            "FROM supplier " +
            "WHERE active = 1 " +
            "ORDER BY 2"

        Dim Response_dt As DataSet = _GetDataSet(SQL, "ds_supplier_list")
        With CBSupplier_id
            .DataSource = Response_dt.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            ' Index 0 is whichever row sorts first by supplier_name, not necessarily the 0 row. If
            ' a real supplier is selected, the first search is already filtered by it.
            .SelectedIndex = 0
        End With
        '--------------------------
        'valida crear stock
        If ds_userinfo.Tables(0).Rows(0)("warehouse_inventario") = 1 Then
            Button2.Enabled = True
            ActionMerchantCB.Enabled = True
        Else
            Button2.Enabled = False
            ActionMerchantCB.Enabled = False
        End If
        '--------------------
        LoadFlagLbl.Text = 1
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        SearchButton()
    End Sub

    ''' <summary>
    ''' Shared by the search button, the Enter key in SearchTxt, and the refresh after a bulk
    ''' action. It always rebuilds the grid from scratch.
    ''' </summary>
    Private Sub SearchButton()
        Dim SearchText As String = SearchTxt.Text
        ' SelectedValue is converted to String and then implicitly to Integer, then passed on as a
        ' String again. A value of 0 leaves the supplier filter off.
        Dim supplier_id_ As Integer = CBSupplier_id.SelectedValue.ToString
        _LoadDataGridViewProductList(SearchText, supplier_id_)
    End Sub

    Public Sub _LoadDataGridViewProductList(ByVal searchtxt As String, ByVal supplier_id As String)
        Dim SQL As New MySqlConnector.MySqlCommand
        Dim Response_dt As DataSet
        '---
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing
        '---
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."
        ' ObtieneQuery returns a query with no WHERE clause. "WHERE 1=1" lets each optional filter
        ' below be appended uniformly with " AND ...".
        SQL.CommandText = ObtieneQuery() + " WHERE 1=1"
        ' The text filter applies only to more than three characters. For example, "abc" returns
        ' every product, while "abcd" matches the name, seller SKU, barcode or part number by
        ' substring, or the product_id exactly.
        If Len(searchtxt) > 3 Then
            SQL.CommandText = SQL.CommandText + " AND (pi_a.product_name like @search_like OR pi_a.seller_sku like @search_like OR pi_a.product_id = @search OR pi_a.codebar like @search_like OR pi_a.partnumber like @search_like)"
            SQL.Parameters.AddWithValue("@search_like", "%" + searchtxt + "%")
            SQL.Parameters.AddWithValue("@search", searchtxt)
        End If


        ' The string is compared with the number 0, so the placeholder value "0" skips the clause.
        ' Any real id is concatenated into the SQL text rather than added as a parameter.
        If supplier_id <> 0 Then
            SQL.CommandText = SQL.CommandText + " AND (pi_a.supplier_id = " + supplier_id + ")"
        End If

        ' Products with no matching location rows get a NULL qty_available from the LEFT JOIN.
        ' NULL satisfies neither "> 0" nor "<= 0", so such products appear only when neither radio
        ' button is checked.
        If Inventory1RB.IsChecked = True Then
            SQL.CommandText = SQL.CommandText + " AND (qa.qty_available > 0)"
        ElseIf Inventory0RB.IsChecked = True Then
            SQL.CommandText = SQL.CommandText + " AND (qa.qty_available <=0 )"
        End If

        ' ORDER BY 2 sorts by the second selected column, which in ObtieneQuery is pi_a.class, not
        ' the product name.
        SQL.CommandText = SQL.CommandText + " ORDER BY 2"


        Response_dt = _GetDataSet(SQL, "ds_productlist")

        ' When there are no rows, the grid stays empty because its columns were already cleared.
        ' The label shows 0 and a message box reports it before returning.
        Dim DSResult As Integer = Response_dt.Tables(0).Rows.Count
        If DSResult <= 0 Then
            GroupBox2.Text = "Resultado: " + "0"
            MsgBox("Sin resultados en la busqueda", vbCritical, "Sin resultados")
            Exit Sub
        Else
            GroupBox2.Text = "Resultado: " + CStr(DSResult) + " registros"
        End If

        ' Automatic column generation is off, so only the columns configured below are shown. The
        ' many other query columns, such as min_stock, remain on the bound DataRowView and are
        ' read from there by the bulk update.
        DataGridView1.AutoGenerateColumns = False
        ' This creates text columns 0–16. Inserting the checkbox at position 0 shifts them to
        ' 1–17, which is why the configuration below starts at index 1 and ends at 17.
        DataGridView1.ColumnCount = 17

        'Add New Column Checkbox
        Dim cbSelect As New DataGridViewCheckBoxColumn()
        cbSelect.HeaderText = ""
        cbSelect.Width = 25
        cbSelect.Name = "chk"
        ' The checkbox column is unbound and starts with Nothing in every cell. That value
        ' converts to False wherever "chk" (or Cells(0) in the export) is read.
        DataGridView1.Columns.Insert(0, cbSelect)

        DataGridView1.Columns(1).Name = "product_id"
        DataGridView1.Columns(1).HeaderText = "SKU"
        DataGridView1.Columns(1).DataPropertyName = "product_id"
        DataGridView1.Columns(1).ReadOnly = True

        DataGridView1.Columns(2).Name = "seller_sku"
        DataGridView1.Columns(2).HeaderText = "SellerSku"
        DataGridView1.Columns(2).DataPropertyName = "seller_sku"
        DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(2).ReadOnly = True

        DataGridView1.Columns(3).Name = "product_name"
        DataGridView1.Columns(3).HeaderText = "Nombre"
        DataGridView1.Columns(3).DataPropertyName = "product_name"
        ' product_name is the only bound column left editable. Its edited text is what the
        ' ActualizarOtros action writes back to the product table.
        DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

        DataGridView1.Columns(4).Name = "qty_available"
        DataGridView1.Columns(4).HeaderText = "InvTotal"
        DataGridView1.Columns(4).DataPropertyName = "qty_available"
        DataGridView1.Columns(4).ReadOnly = True

        DataGridView1.Columns(5).Name = "real_qty_available"
        DataGridView1.Columns(5).HeaderText = "InvDisponible"
        DataGridView1.Columns(5).DataPropertyName = "real_qty_available"
        DataGridView1.Columns(5).ReadOnly = True

        DataGridView1.Columns(6).Name = "fbl_qty_available"
        DataGridView1.Columns(6).HeaderText = "InvFBL"
        DataGridView1.Columns(6).DataPropertyName = "fbl_qty_available"
        DataGridView1.Columns(6).ReadOnly = True

        DataGridView1.Columns(7).Name = "unit_cost_tax_exc_last_rec"
        DataGridView1.Columns(7).HeaderText = "CostoUltimaEntrada"
        DataGridView1.Columns(7).DataPropertyName = "unit_cost_tax_exc_last_rec"
        DataGridView1.Columns(7).ReadOnly = True

        ' Column 8 is also the column whose double-click opens the stock-location dialog, and
        ' where the hand cursor is shown. Reordering these columns changes those targets.
        DataGridView1.Columns(8).Name = "product_avg_cost"
        DataGridView1.Columns(8).HeaderText = "CostoPromedio"
        DataGridView1.Columns(8).DataPropertyName = "product_avg_cost"
        DataGridView1.Columns(8).ReadOnly = True

        DataGridView1.Columns(9).Name = "cost_tax_exc"
        DataGridView1.Columns(9).HeaderText = "CostoViejo"
        DataGridView1.Columns(9).DataPropertyName = "cost_tax_exc"
        DataGridView1.Columns(9).ReadOnly = True

        DataGridView1.Columns(10).Name = "supplier_name"
        DataGridView1.Columns(10).HeaderText = "Proveedor"
        DataGridView1.Columns(10).DataPropertyName = "supplier_name"
        DataGridView1.Columns(10).ReadOnly = True

        DataGridView1.Columns(11).Name = "all_dimensions"
        DataGridView1.Columns(11).HeaderText = "LxAnxAl-P"
        DataGridView1.Columns(11).DataPropertyName = "all_dimensions"
        DataGridView1.Columns(11).ReadOnly = True

        DataGridView1.Columns(12).Name = "codebar"
        DataGridView1.Columns(12).HeaderText = "CodigoBarra"
        DataGridView1.Columns(12).DataPropertyName = "codebar"
        DataGridView1.Columns(12).ReadOnly = True

        DataGridView1.Columns(13).Name = "last_quantity_rec"
        DataGridView1.Columns(13).HeaderText = "UltimaCantRec"
        DataGridView1.Columns(13).DataPropertyName = "last_quantity_rec"
        DataGridView1.Columns(13).ReadOnly = True

        DataGridView1.Columns(14).Name = "last_date_rec"
        DataGridView1.Columns(14).HeaderText = "UltimaFechaRec"
        DataGridView1.Columns(14).DataPropertyName = "last_date_rec"
        DataGridView1.Columns(14).ReadOnly = True

        DataGridView1.Columns(15).Name = "is_kit"
        DataGridView1.Columns(15).HeaderText = "Kit"
        DataGridView1.Columns(15).DataPropertyName = "is_kit"
        DataGridView1.Columns(15).ReadOnly = True

        DataGridView1.Columns(16).Name = "package_quantity"
        DataGridView1.Columns(16).HeaderText = "CantidadxEmpaque"
        DataGridView1.Columns(16).DataPropertyName = "package_quantity"
        DataGridView1.Columns(16).ReadOnly = True

        DataGridView1.Columns(17).Name = "nom_marca"
        DataGridView1.Columns(17).HeaderText = "marca"
        DataGridView1.Columns(17).DataPropertyName = "nom_marca"
        DataGridView1.Columns(17).ReadOnly = True

        ' Binding happens after the columns exist, so each column picks up its field through
        ' DataPropertyName.
        DataGridView1.DataSource = Response_dt.Tables(0)

        MDIParent1.MDIMessage_lbl.Text = "..."
    End Sub

    Private Sub SearchTxt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles SearchTxt.KeyPress
        ' Pressing Enter runs the same search as the search button.
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SearchButton()
        End If
    End Sub

    ''' <summary>
    ''' Runs the action chosen in ActionMerchantCB over the ticked rows, after a Yes/No
    ''' confirmation, then reloads the grid.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim Message As Integer
        Message = RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo en MERCHANT, desea continuar?", "Aviso", MessageBoxButtons.YesNo, RadMessageIcon.Question)
        ' 7 is the numeric value of DialogResult.No, so answering No leaves without changing
        ' anything.
        If Message = 7 Then
            Exit Sub
        End If
        '-------------------------
        Select Case ActionMerchantCB.SelectedItem.Text

            Case "LimpiarCampoLibre"
                Call _CleanFreeColumn()
            Case "ActualizarStock"
                ' A second permission flag, warehouse_changestock, is required on top of the one
                ' that enabled the button.
                If ds_userinfo.Tables(0).Rows(0)("warehouse_changestock") = 1 Then
                    Dim proceso_ As Boolean
                    Dim productid_ As String
                    Dim productname_ As String
                    Dim RowCount As Integer
                    Dim SQL As New MySqlConnector.MySqlCommand
                    RowCount = DataGridView1.Rows.Count - 1

                    For j = 0 To RowCount
                        ' Unticked rows hold Nothing in "chk", which converts to False, so only
                        ' rows the user ticked are processed.
                        proceso_ = DataGridView1.Rows(j).Cells("chk").Value
                        If proceso_ = True Then
                            productid_ = DataGridView1.Rows(j).Cells("product_id").Value
                            productname_ = DataGridView1.Rows(j).Cells("product_name").Value
                            Dim CantidadInventario As Integer
                            Dim CantidadActual As Integer
                            '---
                            If Not DataGridView1.Columns.Contains("inventory_qty") OrElse IsDBNull(DataGridView1.Rows(j).Cells("inventory_qty").Value) OrElse IsNothing(DataGridView1.Rows(j).Cells("inventory_qty").Value) Then
                                CantidadInventario = 0
                            Else
                                CantidadInventario = DataGridView1.Rows(j).Cells("inventory_qty").Value
                            End If

                            If Not DataGridView1.Columns.Contains("inv_new") OrElse IsDBNull(DataGridView1.Rows(j).Cells("inv_new").Value) OrElse IsNothing(DataGridView1.Rows(j).Cells("inv_new").Value) Then
                                CantidadActual = 0
                            Else
                                CantidadActual = DataGridView1.Rows(j).Cells("inv_new").Value
                            End If
                            MsgBox("Esta accion no se puede relizar")
                            Exit Sub
                        End If
                    Next
                Else
                    MsgBox("No tiene privilegios para modificar el inventario")
                    Exit Sub
                End If
            ' For each ticked row, this writes the grid's product_name and codebar, plus the row's
            ' min_stock, back to the product table by product_id.
            Case "ActualizarOtros"
                Dim proceso_ As Boolean
                Dim productid_ As String
                Dim productname_ As String
                Dim codebar_ As String
                Dim minstock_ As Integer

                Dim RowCount As Integer
                Dim SQL As New MySqlConnector.MySqlCommand
                RowCount = DataGridView1.Rows.Count - 1

                For j = 0 To RowCount
                    proceso_ = DataGridView1.Rows(j).Cells("chk").Value
                    If proceso_ = True Then
                        productid_ = DataGridView1.Rows(j).Cells("product_id").Value
                        productname_ = DataGridView1.Rows(j).Cells("product_name").Value
                        codebar_ = DataGridView1.Rows(j).Cells("codebar").Value
                        ' min_stock is not a grid column, so it is taken from the underlying
                        ' DataRowView and written back with the value loaded by the last search.
                        minstock_ = CType(DataGridView1.Rows(j).DataBoundItem, DataRowView)("min_stock")

                        SQL.CommandText = "UPDATE product SET product_name = @product_name, codebar = @codebar, min_stock = @min_stock WHERE product_id = @product_id"
                        ' One command object is reused for every row. Clearing the parameters
                        ' before each row stops AddWithValue from adding duplicate names.
                        SQL.Parameters.Clear()
                        SQL.Parameters.AddWithValue("@product_name", productname_)
                        SQL.Parameters.AddWithValue("@codebar", codebar_)
                        SQL.Parameters.AddWithValue("@min_stock", minstock_)
                        SQL.Parameters.AddWithValue("@product_id", productid_)
                        Call _InsertUpdateData(SQL)
                    End If
                Next
        End Select

        ' This is reached after LimpiarCampoLibre, ActualizarOtros and unmatched actions. The
        ' refresh re-runs the query, which clears every tick and discards unsaved grid edits.
        MsgBox("Los cambios fueron registrados", vbInformation, "Inventario")
        SearchButton()
    End Sub

    ''' <summary>
    ''' Ticks every grid row, including rows hidden by scrolling.
    ''' </summary>
    Private Sub LinkSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        Dim RowCount As Integer
        RowCount = DataGridView1.Rows.Count - 1
        For j = 0 To RowCount
            DataGridView1.Rows(j).Cells("chk").Value = True
        Next
    End Sub

    ''' <summary>
    ''' Unticks every grid row by setting "chk" to False.
    ''' </summary>
    Private Sub LinkUnselectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        Dim RowCount As Integer
        RowCount = DataGridView1.Rows.Count - 1
        For j = 0 To RowCount
            DataGridView1.Rows(j).Cells("chk").Value = False
        Next
    End Sub

    ''' <summary>
    ''' Writes the ticked rows to a semicolon-delimited text file under a fixed folder, then opens
    ''' that folder.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim dtNow As DateTime = DateTime.Now

        Dim sRutaArchivos As String = "C:\MerchantExportCOL\inv"

        'Crear carpeta donde se guardaran los txt para subir si no existe la ruta.
        If Not IO.Directory.Exists(sRutaArchivos) Then
            IO.Directory.CreateDirectory(sRutaArchivos)
        End If


        ' Create a file to write to. 
        Dim sw As StreamWriter = File.CreateText(sRutaArchivos + "\inv_" + CStr(dtNow.Month) + CStr(dtNow.Day) + CStr(dtNow.Minute) + ".txt")
        Dim Delimitador As String = ";"

        ' This is the last column index and includes the checkbox column at 0, so each exported
        ' line starts with the tick value.
        Dim iNumCols As Integer = DataGridView1.Columns.Count - 1
        Dim linea As String
        Dim value1 As String
        linea = ""


        '--------------- headers---------------
        Dim bIncluirHeaders As Boolean = True
        If bIncluirHeaders Then
            Dim iCol As Integer
            For iCol = 0 To iNumCols Step 1
                ' The header line uses the column Names, not HeaderText. The delimiter is stripped
                ' from each name and appended after every field except the last.
                linea += Replace(DataGridView1.Columns(iCol).Name, Delimitador, "") & IIf(iCol < iNumCols, Delimitador, "")
            Next
            sw.WriteLine(linea)
        End If
        '---------------------------------------

        For rows = 0 To DataGridView1.Rows.Count - 1 Step 1
            ' Cells(0) is the "chk" column. Never-ticked cells hold Nothing, which is treated as
            ' False, so those rows are skipped.
            If DataGridView1.Rows.Item(rows).Cells(0).Value Then

                linea = ""
                For iCol = 0 To iNumCols Step 1
                    ' Null or empty cells are written as NA so every line keeps the same number of
                    ' fields.
                    If IsDBNull(DataGridView1.Rows(rows).Cells(iCol).Value) Or IsNothing(DataGridView1.Rows(rows).Cells(iCol).Value) Then
                        linea += Replace("NA", Delimitador, "") & IIf(iCol < iNumCols, Delimitador, "")
                    Else
                        value1 = DataGridView1.Rows(rows).Cells(iCol).Value.ToString()
                        ' Carriage returns and line feeds are removed so each grid row stays on
                        ' one line. The delimiter is stripped from values because fields are not
                        ' quoted.
                        value1 = value1.Replace(Chr(13), "")
                        value1 = value1.Replace(Chr(10), "")
                        value1 = value1.Replace(vbLf, "").Replace(vbCr, "")
                        linea += Replace(value1, Delimitador, "") & IIf(iCol < iNumCols, Delimitador, "")
                    End If

                Next
                sw.WriteLine(linea)
            End If
        Next
        ' Closing the writer flushes the buffered lines before the folder is opened.
        sw.Close()
        MsgBox("Se exporto correctamente")
        Process.Start("C:\MerchantExportCOL\inv")
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Opens the default instance of ProductStockUpdateCSV2 without blocking this form.
        ProductStockUpdateCSV2.Show()
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Column 1 (SKU) opens the product form modally for that product. Column 8 (average cost)
        ' opens the stock-location dialog. Both indexes assume the layout built in
        ' _LoadDataGridViewProductList.
        If e.ColumnIndex = 1 Then
            Dim product_id_ As String = DataGridView1.CurrentRow.Cells("product_id").Value
            ProductFormfrm.TXTProductID.Text = product_id_
            ProductFormfrm.ShowDialog()
        ElseIf e.ColumnIndex = 8 Then
            Dim product_id_ As String = DataGridView1.CurrentRow.Cells("product_id").Value
            WarehouseInventoryListStockLocation.product_id = product_id_
            WarehouseInventoryListStockLocation.ShowDialog()
        End If
    End Sub

    Private Sub DataGridView1_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting

        ' Header cells arrive with RowIndex -1 and have no data row to inspect.
        If e.RowIndex < 0 Then
            Exit Sub
        End If

        ' Formatting can fire before a search has created the columns. In that case the "is_kit"
        ' lookup returns Nothing and nothing is styled.
        If DataGridView1.Columns("is_kit") Is Nothing Then
        Else
            If IsDBNull(DataGridView1.Rows(e.RowIndex).Cells("is_kit").Value) Then
            Else
                Dim is_kit_ As Integer = DataGridView1.Rows(e.RowIndex).Cells("is_kit").Value
                ' Kit rows get beige name and seller-SKU cells. Other rows are set back to white
                ' explicitly, so a style applied earlier does not stay on a row after the data
                ' changes.
                If is_kit_ = 1 Then
                    DataGridView1.Rows(e.RowIndex).Cells("product_name").Style.BackColor = Color.Beige
                    DataGridView1.Rows(e.RowIndex).Cells("seller_sku").Style.BackColor = Color.Beige
                Else
                    DataGridView1.Rows(e.RowIndex).Cells("product_name").Style.BackColor = Color.White
                    DataGridView1.Rows(e.RowIndex).Cells("seller_sku").Style.BackColor = Color.White
                End If
            End If

        End If

    End Sub

    Private Sub DataGridView1_CellMouseEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellMouseEnter
        ' Shows a hand cursor over the two column indexes that the double-click handler acts on.
        If e.ColumnIndex = 1 Or e.ColumnIndex = 8 Then
            Cursor = Cursors.Hand
        Else
            Cursor = Cursors.Default
        End If
    End Sub


    ''' <summary>
    ''' Returns the base product query without WHERE or ORDER BY. _LoadDataGridViewProductList
    ''' appends both, so any filter added here must keep that appending valid.
    ''' </summary>
    Function ObtieneQuery() As String
        Dim sQuery As String = ""

        ' product_avg_cost is the newest product_avg_cost row, or, when that is NULL, the newest
        ' matching purchase_order_detail invoice_amount. qa and fblqa sum location quantities for
        ' two fixed warehouse and location filters. sumpending sums sale_order_detail quantities
        ' with status '1' from the last 15 days. real_qty_available subtracts pending from
        ' available, treating NULL as 0. For example, 10 available and 3 pending gives 7, while no
        ' location rows and 2 pending gives -2.
        sQuery = "SELECT
	`pi_a`.`product_id` AS `product_id`,
	`pi_a`.`class` AS `class`,
	`pi_a`.`supplier_id` AS `supplier_id`,
	`pi_a`.`category_id` AS `category_id`,
	`pi_a`.`product_name` AS `product_name`,
	`pi_a`.`seller_sku` AS `seller_sku`,
	`pi_a`.`reference` AS `reference`,
	`pi_a`.`partnumber` AS `partnumber`,
	`pi_a`.`cost_tax_inc` AS `cost_tax_inc`,
	'0' AS `product_real_cost`,
	`pi_a`.`default_price` AS `default_price`,
	`pi_a`.`active` AS `active`,
	`pi_a`.`date_add` AS `date_add`,
	`pi_a`.`codebar` AS `codebar`,
	`pi_a`.`product_type_id` AS `product_type_id`,
	`pi_a`.`user_id` AS `user_id`,
	`pi_a`.`weight` AS `weight`,
	`pi_a`.`v_weight` AS `v_weight`,
	`pi_a`.`height` AS `height`,
	`pi_a`.`width` AS `width`,
	`pi_a`.`length` AS `length`,
	concat( `pi_a`.`length`, 'x', `pi_a`.`width`, 'x', `pi_a`.`height`, '-', `pi_a`.`weight` ) AS `all_dimensions`,
	`pi_a`.`box_weight` AS `box_weight`,
	`pi_a`.`box_quantity` AS `box_quantity`,
	`pi_a`.`box_height` AS `box_height`,
	`pi_a`.`box_width` AS `box_width`,
	`pi_a`.`box_length` AS `box_length`,
	`pi_a`.`upc` AS `upc`,
	`pi_b`.`supplier_name` AS `supplier_name`,
	`pi_d`.`user_fullname` AS `created_by`,
	`pi_e`.`Descripcion` AS `category_name`,
	`pi_a`.`cost_tax_exc` AS `cost_tax_exc`,
	`pi_a`.`min_stock` AS `min_stock`,
	`pi_a`.`combination_id` AS `combination_id`,
	`pi_a`.`discount` AS `discount`,
	`pi_a`.`full_cost_tax_inc` AS `full_cost_tax_inc`,
	`pi_a`.`full_cost_tax_exc` AS `full_cost_tax_exc`,
	`pi_b`.`discount` AS `supplier_discount`,
	`pi_a`.`is_kit` AS `is_kit`,
	`pi_a`.`package_quantity` AS `package_quantity`,
	`pi_a`.`avoid_packing_count` AS `avoid_packing_count`,
	`pi_a`.`brand_id` AS `marca`,
	`brands`.`name` AS `nom_marca`,
IF
	(
		isnull((
			SELECT
				`pac`.`avg_cost` 
			FROM
				`product_avg_cost` `pac` 
			WHERE
				( `pi_a`.`product_id` = `pac`.`product_id` ) 
			ORDER BY
				`pac`.`date_created` DESC 
				LIMIT 1 
				)),((
			SELECT
				`pi_x9`.`invoice_amount` 
			FROM
				`purchase_order_detail` `pi_x9` 
			WHERE
				((
						`pi_x9`.`product_id` = `pi_a`.`product_id` 
						) 
					AND ( `pi_x9`.`purchase_order_status_id` = 2 ) 
					AND (
					`pi_x9`.`purchase_type` IN ( 1, 2, 3 )) 
				AND ( `pi_x9`.`date_add` >= '2019-01-01' )) 
			ORDER BY
				`pi_x9`.`date_add` DESC 
				LIMIT 1 
				) 
			),(
		SELECT
			`pac`.`avg_cost` 
		FROM
			`product_avg_cost` `pac` 
		WHERE
			( `pi_a`.`product_id` = `pac`.`product_id` ) 
		ORDER BY
			`pac`.`date_created` DESC 
			LIMIT 1 
		)) AS `product_avg_cost`,
	qa.qty_available,
	sumpending.quantity_pending,
    fblqa.fbl_qty_available,
	ifnull((qa.qty_available),0) - ifnull((sumpending.quantity_pending),0) AS `real_qty_available`,
			
		(
	SELECT
		`pi_x7`.`quantity` 
	FROM
		`purchase_order_detail` `pi_x7` 
	WHERE
		((
				`pi_x7`.`product_id` = `pi_a`.`product_id` 
				) 
			AND ( `pi_x7`.`purchase_order_status_id` = 2 ) 
			AND (
			`pi_x7`.`purchase_type` IN ( 1, 2 ))) 
	ORDER BY
		`pi_x7`.`date_add` DESC 
		LIMIT 1 
		) AS `last_quantity_rec`,(
	SELECT
		`pi_x8`.`date_add` 
	FROM
		`purchase_order_detail` `pi_x8` 
	WHERE
		((
				`pi_x8`.`product_id` = `pi_a`.`product_id` 
				) 
			AND ( `pi_x8`.`purchase_order_status_id` = 2 ) 
			AND (
			`pi_x8`.`purchase_type` IN ( 1, 2, 3 ))) 
	ORDER BY
		`pi_x8`.`date_add` DESC 
		LIMIT 1 
		) AS `last_date_rec`,(
	SELECT
		(
			`pi_x9`.`invoice_amount` - (
			`pi_x9`.`invoice_amount` * ( `pi_x9`.`discount` / 100 ))) 
	FROM
		`purchase_order_detail` `pi_x9` 
	WHERE
		((
				`pi_x9`.`product_id` = `pi_a`.`product_id` 
				) 
			AND ( `pi_x9`.`purchase_order_status_id` = 2 ) 
			AND (
			`pi_x9`.`purchase_type` IN ( 1, 2, 3 )) 
		AND ( `pi_x9`.`date_add` >= '2019-01-01' )) 
	ORDER BY
		`pi_x9`.`date_add` DESC 
		LIMIT 1 
		) AS `unit_cost_tax_exc_last_rec`,(
	SELECT
		`pi_x10`.`unit_cost_tax_exc` 
	FROM
		`purchase_order_detail` `pi_x10` 
	WHERE
		((
				`pi_x10`.`product_id` = `pi_a`.`product_id` 
				) 
			AND ( `pi_x10`.`purchase_order_status_id` = 2 ) 
			AND (
			`pi_x10`.`purchase_type` IN ( 1, 2 )) 
		AND ( `pi_x10`.`date_add` >= '2019-01-01' )) 
	ORDER BY
		`pi_x10`.`date_add` DESC 
		LIMIT 1 
		) AS `purchase_unit_cost_tax_exc`,(
	SELECT
		`pi_x11`.`discount` 
	FROM
		`purchase_order_detail` `pi_x11` 
	WHERE
		((
				`pi_x11`.`product_id` = `pi_a`.`product_id` 
				) 
			AND ( `pi_x11`.`purchase_order_status_id` = 2 ) 
			AND (
			`pi_x11`.`purchase_type` IN ( 1, 2 )) 
		AND ( `pi_x11`.`date_add` >= '2019-01-01' )) 
	ORDER BY
		`pi_x11`.`date_add` DESC 
		LIMIT 1 
	) AS `purchase_unit_cost_discount` 
FROM
	`product` `pi_a`
	LEFT JOIN `supplier` `pi_b` ON ( `pi_a`.`supplier_id` = `pi_b`.`supplier_id` )
	LEFT JOIN `user` `pi_d` ON ( `pi_a`.`user_id` = `pi_d`.`user_id` )
	LEFT JOIN `category` `pi_e` ON ( `pi_a`.`category_id` = `pi_e`.`c_ClaveProdServ` )
	LEFT JOIN `brands` ON ( `pi_a`.`brand_id` = `brands`.`official_store_id` )
	LEFT JOIN (
	SELECT
		pi_x6.product_id,
		sum( `pi_x6`.`quantity` ) as 'qty_available'
	FROM
		mu_v_product_to_location AS pi_x6 
	WHERE
		`pi_x6`.`warehouse_type_id` = 1 
		AND `pi_x6`.`location_type_id` IN ( 1, 6 ) 
		AND `pi_x6`.`warehouse_id` IN (1)
		GROUP BY pi_x6.product_id) as qa on (qa.product_id = pi_a.product_id)
	LEFT JOIN (
	SELECT
			z.product_id,
			sum( `z`.`quantity` )  as 'quantity_pending'
		FROM
			`sale_order_detail` `z` 
		WHERE
			`z`.`sale_order_status_id` = '1' 
			AND (`z`.`date_add` >= ( curdate() - INTERVAL 15 DAY ))
		GROUP BY z.product_id
	) as sumpending on (sumpending.product_id = `pi_a`.`product_id` )
	LEFT JOIN (
	SELECT
		pi_x6.product_id,
		sum( `pi_x6`.`quantity` ) as 'fbl_qty_available'
	FROM
		mu_v_product_to_location AS pi_x6
	WHERE
		`pi_x6`.`warehouse_type_id` = 2
		AND `pi_x6`.`location_type_id` IN (8)
		AND `pi_x6`.`warehouse_id` IN (3)
		GROUP BY pi_x6.product_id) as fblqa on (fblqa.product_id = pi_a.product_id)"
        Return sQuery
    End Function

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub
End Class
