' Lists Mercadolibre publications joined to local product and stock data, filtered by supplier,
' channel status, logistic type, free text and stock sign, and lets the user act on the checked
' rows. The Load handler fills the supplier and status listboxes that _LoadDataGridViewProductList
' later reads, so it must run before a search. The grid built by that method is the shared state
' for everything else: its "chk" column marks rows, and its column names are what the bulk-action
' handler, the double-click handler and the export read. Bulk actions send each checked row to the
' marketplace helpers and collect their replies in ProductApiResponseList, while the export writes
' the checked rows to a semicolon-separated text file.
Imports System.ComponentModel
Imports System.IO
Imports MySqlConnector
Imports MerchantBLLWPF.Model
Imports Telerik.WinControls

Public Class CatPublicacionesML
    Public ds_category_list As DataSet

    ''' <summary>
    ''' Each list gets a sentinel row through a UNION so the user has something to leave selected.
    ''' ORDER BY 2 sorts the supplier rows by name and ORDER BY 1 sorts the statuses, so
    ''' SelectedIndex 0 picks whichever row sorts first.
    ''' </summary>
    Private Sub ProductListfrm_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim comm_supplier_list As MySqlCommand = New MySqlCommand
        Dim comm_status_list As MySqlCommand = New MySqlCommand
        Dim ds_supplier_list As DataSet
        Dim ds_status_list As DataSet
        'Proveedores Combobox
        comm_supplier_list.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        ds_supplier_list = ModelMain._GetDataSet(comm_supplier_list, "ds_supplier_list")

        With SupplierIdLB
            .DataSource = ds_supplier_list.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0
        End With

        ' Display and value are both the status name, because the search filters on the status
        ' text itself and not on an id.
        comm_status_list.CommandText = "SELECT '--Todos--' AS 'status_name' UNION SELECT status_name FROM product_mkp_status WHERE mkp = 'ML' ORDER BY 1;"
        ds_status_list = ModelMain._GetDataSet(comm_status_list, "ds_status_list")

        With ChannelStatusLB
            .DataSource = ds_status_list.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "status_name"
            .SelectedIndex = 0
        End With

        ' Bulk actions are allowed only when the first row of the user's info has a nonzero
        ' product_publication_actions flag. A value of 0 disables both the action combo and the
        ' button that runs it.
        If ds_userinfo.Tables(0).Rows(0)("product_publication_actions") = 0 Then
            Me.ActionMerchantCB.Enabled = False
            Me.Button2.Enabled = False
        Else
            Me.ActionMerchantCB.Enabled = True
            Me.Button2.Enabled = True
        End If


        'seleccionando 'Todos'
        Me.LogisticTypeCB.SelectedIndex = 0
        Me.LoadFlagLbl.Text = 1

    End Sub

    Private Sub Button3_Click_1(sender As Object, e As EventArgs) Handles Button3.Click
        _LoadDataGridViewProductList()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch on every search. It clears the columns, builds the SQL from
    ''' the current filters, runs it, then defines 15 columns whose names the other handlers depend
    ''' on.
    ''' </summary>
    Sub _LoadDataGridViewProductList()
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing
        Dim ds_productlist As DataSet
        Dim row_count As Integer

        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        Dim command_customer_profile As MySqlCommand = New MySqlCommand
        Dim LogisticType As String
        Dim SupplierStr As String
        Dim ChannelStatusStr As String
        Dim SearchStr As String

        If IsDBNull(Me.LogisticTypeCB.SelectedItem.ToString) Or IsNothing(Me.LogisticTypeCB.SelectedItem.ToString) Then
            LogisticType = ""
        Else
            LogisticType = Me.LogisticTypeCB.SelectedItem.ToString
        End If

        ' Joins the selected supplier ids with a trailing comma, which the next line trims. For
        ' example, ids 3 and 7 give "3,7," and then "3,7". Picking only the sentinel gives "0",
        ' which the supplier filter below treats as no filter.
        SupplierStr = SupplierIdLB.SelectedItems.Aggregate(Of String)("", Function(current, SelectItems) current + (SelectItems("supplier_id") & ","))
        If SupplierStr.Length > 0 Then SupplierStr = SupplierStr.Substring(0, SupplierStr.Length - 1)

        ' Builds the inside of a quoted SQL list. Statuses A and B give "A','B','", and removing
        ' the last two characters leaves "A','B'". The status filter below then prepends "('" and
        ' appends ")" to form ('A','B').
        ChannelStatusStr = ChannelStatusLB.SelectedItems.Aggregate(Of String)("", Function(current, SelectItems) current + (SelectItems("status_name") & "','"))
        If ChannelStatusStr.Length > 1 Then ChannelStatusStr = ChannelStatusStr.Substring(0, ChannelStatusStr.Length - 2)

        SearchStr = SearchTxt.Text

        ' The LEFT JOIN keeps publications whose seller_custom_field has no matching seller_sku,
        ' and the product columns of those rows come back NULL. qty_available sums stock only for
        ' warehouse type 1, location types 1 and 6, and warehouses 1, 28 and 11. WHERE 1=1 lets
        ' each filter below be appended uniformly with " AND ...".
        command_customer_profile.CommandText = "SELECT
	                        `b`.`is_kit` AS `is_kit`,
	                        `b`.`product_id` AS `product_id`,
	                        `b`.`supplier_id` AS `supplier_id`,
	                        `b`.`supplier_name` AS `supplier_name`,
	                        `a`.`CuentaMLM` AS `user`,
	                        `a`.`TiedaOficialMLM` AS `official_store`,
	                        `a`.`IDMLM` AS `item_id`,
	                        `a`.`variation_id` AS `variation_id`,
	                        `a`.`Tipo_de_PublicacionMLM` AS `type_publication`,
	                        `a`.`categoriaMLM` AS `category`,
	                        `a`.`NombreMLM` AS `Name`,
	                        `a`.`Variacion1MLM` AS `variation_1`,
	                        `a`.`Variacion2MLM` AS `variation_2`,
	                        `a`.`CantidadMLM` AS `qty`,
	                        `a`.`CantidadVendidaMLM` AS `sold_quantity`,
	                        `a`.`seller_custom_field` AS `seller_custom_field`,
	                        `a`.`SalePriceMLM` AS `sale_price`,
	                        `a`.`PriceMLM` AS `price`,
	                        `a`.`LogisticaMLM` AS `logistic_type`,
	                        `a`.`Estado_de_la_publicacionMLM` AS `status`,
	                        `a`.`Ultima_ActualizacionMLM` AS `date_upd`,
	                        `a`.`FechadeCreacion` AS `date_created`,
	                        `a`.`CostoEnvioMLM` AS `shipping_cost`,
	                        `b`.`class` AS `class`,
                            b.product_name,
                            b.seller_sku,
                            a.permalink,
                            (
	                        SELECT
		                        sum( `pi_x6`.`quantity` ) 
	                        FROM
		                        `mu_v_product_to_location` `pi_x6` 
	                        WHERE
		                        ((
				                        `pi_x6`.`warehouse_type_id` = 1 
				                        ) 
			                        AND (
			                        `pi_x6`.`location_type_id` IN ( 1, 6 )) 
			                        AND (
			                        `pi_x6`.`warehouse_id` IN ( 1, 28, 11 )) 
		                        AND ( `pi_x6`.`product_id` = `b`.`product_id` ))) AS `qty_available` 
                        FROM
	                        (
		                        `mu_v_meliitemvariation_3` `a`
		                        LEFT JOIN `v_getProductListFull_2` `b` ON ((
				                        `a`.`seller_custom_field` = `b`.`seller_sku` 
			                        )))
                        WHERE 1=1 "


        ' Text of three characters or fewer is ignored. FIND_IN_SET treats the search text as a
        ' comma-separated list of exact product ids or publication ids, so "1234,5678" matches
        ' either id. The LIKE clauses do substring matches on names, seller SKU and publication
        ' id.
        If Len(SearchStr) > 3 Then
            command_customer_profile.CommandText &= " AND (FIND_IN_SET(b.product_id, @search) > 0 OR FIND_IN_SET(`a`.`IDMLM`, @search) > 0 OR `a`.`NombreMLM` LIKE CONCAT('%', @search, '%') OR b.product_name LIKE CONCAT('%', @search, '%') OR b.seller_sku LIKE CONCAT('%', @search, '%') OR `a`.`IDMLM` LIKE CONCAT('%', @search, '%'))"
            command_customer_profile.Parameters.AddWithValue("@search", SearchStr)
        End If

        ' Only these two values add a filter. Any other entry in the combo, including the one at
        ' index 0 set on load, leaves logistic type unfiltered.
        If LogisticType = "drop_off" Or LogisticType = "fulfillment" Then command_customer_profile.CommandText = command_customer_profile.CommandText & " AND (`a`.`LogisticaMLM` = '" & LogisticType & "')"

        If Len(SupplierStr) > 0 And SupplierStr <> "0" Then command_customer_profile.CommandText &= " AND (`b`.`supplier_id` in (" & SupplierStr & "))"
        If Len(ChannelStatusStr) > 0 And ChannelStatusStr <> "0" Then If ChannelStatusStr <> "--Todos--'" Then command_customer_profile.CommandText &= " AND (`a`.`Estado_de_la_publicacionMLM` in ('" & ChannelStatusStr & "))"

        ' Repeats the qty_available subquery because a select alias can't be used in WHERE. A
        ' product with no matching location rows, or no joined product at all, yields a NULL sum,
        ' and that row fails both the > 0 and the <= 0 test.
        If Me.Inventory1RB.IsChecked = True Then
            command_customer_profile.CommandText &= " AND ((
	                        SELECT
		                        sum( `pi_x6`.`quantity` ) 
	                        FROM
		                        `mu_v_product_to_location` `pi_x6` 
	                        WHERE
		                        ((
				                        `pi_x6`.`warehouse_type_id` = 1 
				                        ) 
			                        AND (
			                        `pi_x6`.`location_type_id` IN ( 1, 6 )) 
			                        AND (
			                        `pi_x6`.`warehouse_id` IN ( 1, 28, 11 )) 
		                        AND ( `pi_x6`.`product_id` = `b`.`product_id` ))) >0 )"

        ElseIf Me.Inventory0RB.IsChecked = True Then
            command_customer_profile.CommandText &= " AND ((
	                        SELECT
		                        sum( `pi_x6`.`quantity` ) 
	                        FROM
		                        `mu_v_product_to_location` `pi_x6` 
	                        WHERE
		                        ((
				                        `pi_x6`.`warehouse_type_id` = 1 
				                        ) 
			                        AND (
			                        `pi_x6`.`location_type_id` IN ( 1, 6 )) 
			                        AND (
			                        `pi_x6`.`warehouse_id` IN ( 1, 28, 11 )) 
		                        AND ( `pi_x6`.`product_id` = `b`.`product_id` ))) <=0 )"
        End If

        ' Column 2 of the select list is product_id, so results come back ordered by product id.
        command_customer_profile.CommandText &= " ORDER BY 2"
        ds_productlist = _GetDataSet(command_customer_profile, "ds_productlist")
        row_count = ds_productlist.Tables(0).Rows.Count
        ' With no rows it returns before any grid columns are created, so the grid stays empty
        ' after the clear at the top.
        If row_count <= 0 Then
            GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", vbCritical, "Sin resultados")
            Return
        Else
            GroupBox2.Text = "Resultado: " & row_count & " registros"

            DataGridView1.AutoGenerateColumns = False
            ' Creates 14 unbound text columns. Inserting the checkbox at index 0 then shifts them
            ' to indexes 1 to 14, which the indexed setup below and the double-click handler rely
            ' on.
            DataGridView1.ColumnCount = 14

            'This Select all box
            Dim chk As New DataGridViewCheckBoxColumn()
            chk.HeaderText = ""
            chk.Width = 25
            chk.Name = "chk"
            DataGridView1.Columns.Insert(0, chk)


            ' Every DataPropertyName must match a column alias in the query, or that column shows
            ' nothing after binding.
            DataGridView1.Columns(1).Name = "product_id"
            DataGridView1.Columns(1).HeaderText = "SKU"
            DataGridView1.Columns(1).DataPropertyName = "product_id"
            DataGridView1.Columns(1).ReadOnly = True

            DataGridView1.Columns(2).Name = "seller_sku"
            DataGridView1.Columns(2).HeaderText = "SellerSku"
            DataGridView1.Columns(2).DataPropertyName = "seller_sku"
            DataGridView1.Columns(2).Width = 70
            DataGridView1.Columns(2).ReadOnly = True

            DataGridView1.Columns(3).Name = "product_name"
            DataGridView1.Columns(3).HeaderText = "Item"
            DataGridView1.Columns(3).DataPropertyName = "product_name"
            DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet

            DataGridView1.Columns(4).Name = "status"
            DataGridView1.Columns(4).HeaderText = "EstatusMKP"
            DataGridView1.Columns(4).DataPropertyName = "status"
            DataGridView1.Columns(4).ReadOnly = True

            DataGridView1.Columns(5).Name = "qty_available"
            DataGridView1.Columns(5).HeaderText = "InvAsignado"
            DataGridView1.Columns(5).DataPropertyName = "qty_available"
            DataGridView1.Columns(5).ReadOnly = True

            DataGridView1.Columns(6).Name = "class"
            DataGridView1.Columns(6).HeaderText = "Clase"
            DataGridView1.Columns(6).DataPropertyName = "class"
            DataGridView1.Columns(6).ReadOnly = True

            DataGridView1.Columns(7).Name = "item_id"
            DataGridView1.Columns(7).HeaderText = "Publicacion"
            DataGridView1.Columns(7).DataPropertyName = "item_id"
            DataGridView1.Columns(7).ReadOnly = True
            DataGridView1.Columns(7).Width = 50

            DataGridView1.Columns(8).Name = "sale_price"
            DataGridView1.Columns(8).HeaderText = "SalePrice"
            DataGridView1.Columns(8).DataPropertyName = "sale_price"
            DataGridView1.Columns(8).ReadOnly = True
            DataGridView1.Columns(8).Width = 50

            DataGridView1.Columns(9).Name = "price"
            DataGridView1.Columns(9).HeaderText = "Price"
            DataGridView1.Columns(9).DataPropertyName = "price"
            DataGridView1.Columns(9).ReadOnly = True
            DataGridView1.Columns(9).Width = 50

            DataGridView1.Columns(10).Name = "sold_quantity"
            DataGridView1.Columns(10).HeaderText = "CantVendidos"
            DataGridView1.Columns(10).DataPropertyName = "sold_quantity"
            DataGridView1.Columns(10).ReadOnly = False
            DataGridView1.Columns(10).AutoSizeMode = DataGridViewAutoSizeColumnMode.ColumnHeader

            DataGridView1.Columns(11).Name = "logistic_type"
            DataGridView1.Columns(11).HeaderText = "TipoLogis"
            DataGridView1.Columns(11).DataPropertyName = "logistic_type"
            DataGridView1.Columns(11).AutoSizeMode = DataGridViewAutoSizeColumnMode.ColumnHeader

            DataGridView1.Columns(12).Name = "date_upd"
            DataGridView1.Columns(12).HeaderText = "UltimaActualizacion"
            DataGridView1.Columns(12).DataPropertyName = "date_upd"
            DataGridView1.Columns(12).ReadOnly = True
            DataGridView1.Columns(12).Width = 50

            DataGridView1.Columns(13).Name = "variation_id"
            DataGridView1.Columns(13).HeaderText = "variation_id"
            DataGridView1.Columns(13).DataPropertyName = "variation_id"
            DataGridView1.Columns(13).ReadOnly = True

            ' Hidden, but the double-click handler still reads it to open the publication page.
            DataGridView1.Columns(14).Name = "permalink"
            DataGridView1.Columns(14).HeaderText = "permalink"
            DataGridView1.Columns(14).DataPropertyName = "permalink"
            DataGridView1.Columns(14).ReadOnly = True
            DataGridView1.Columns(14).Visible = False

            ' Binding happens only after all columns are configured, so with AutoGenerateColumns
            ' off no extra columns are added for the other query fields.
            DataGridView1.DataSource = ds_productlist.Tables(0)
            MDIParent1.MDIMessage_lbl.Text = "..."
        End If
    End Sub

    ''' <summary>
    ''' Runs the chosen marketplace action once per checked row. The action text is read once, so an
    ''' invalid choice stops at the first checked row before any call is made. Each reply is added
    ''' to ProductApiResponseList, which is cleared first and shown at the end, even when no row was
    ''' checked.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim result As Integer = RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo en Mercadolibre, desea continuar?", "Aviso", MessageBoxButtons.YesNo, RadMessageIcon.Question)
        If result = DialogResult.No Then
            Return
        End If

        Dim AccionMerchant As String = If(Me.ActionMerchantCB.SelectedItem Is Nothing, "", Me.ActionMerchantCB.SelectedItem.Text)
        Dim ItemId As String
        Dim ProductId As Integer
        Dim StockToUpdate As Integer
        Dim VariationId As String
        Dim Status As String

        ProductApiResponseList.DataGridView1.Rows.Clear()

        For i As Integer = 0 To DataGridView1.Rows.Count - 1

            If DataGridView1.Rows(i).Cells("chk").Value Then

                ItemId = CStr(DataGridView1.Rows(i).Cells("item_id").Value)
                ' qty_available and product_id are NULL for publications that matched no product.
                ' Both then become 0, and that value is what the status and stock calls receive.
                StockToUpdate = If(IsDBNull(DataGridView1.Rows(i).Cells("qty_available").Value), 0, CInt(DataGridView1.Rows(i).Cells("qty_available").Value))
                ProductId = If(IsDBNull(DataGridView1.Rows(i).Cells("product_id").Value), 0, CInt(DataGridView1.Rows(i).Cells("product_id").Value))

                ' "0" is passed when the publication row has no variation id.
                If IsDBNull(DataGridView1.Rows(i).Cells("variation_id").Value) Then
                    VariationId = "0"
                Else
                    VariationId = CStr(DataGridView1.Rows(i).Cells("variation_id").Value)
                End If

                Status = ""

                If AccionMerchant = "Pausar" Then
                    Status = _Meli_ItemStatusChange(ItemId, "paused", StockToUpdate, ProductId, VariationId)

                ElseIf AccionMerchant = "Activar" Then
                    Status = _Meli_ItemStatusChange(ItemId, "active", StockToUpdate, ProductId, VariationId)

                ElseIf AccionMerchant = "PrecioUpd" Then

                ElseIf AccionMerchant = "StockUpd" Then
                    ' Sends the row's summed available stock as the new quantity. The last
                    ' argument here is the fixed "0" rather than the row's variation id.
                    Status = _Meli_ItemStockChange(ItemId, StockToUpdate, ProductId, "0")

                Else
                    MsgBox("Seleccione una accion valida", vbInformation, "Aviso")
                    Return
                End If

                ' One result line per checked row, holding product id, publication id, action and
                ' the text returned by the helper.
                Dim row2 = New String() {CStr(ProductId), ItemId, AccionMerchant, Status}

                ProductApiResponseList.DataGridView1.Rows.Add(row2)
            End If


        Next

        ProductApiResponseList.ShowDialog()
    End Sub


    ''' <summary>
    ''' Column 1 is SKU and opens the product form for that id. Column 7 is Publicacion and opens
    ''' the hidden permalink with the system's default handler. Both read CurrentRow, which is the
    ''' row that was double-clicked.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick_1(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick

        If e.ColumnIndex = 1 Then

            Dim postid As String = DataGridView1.CurrentRow.Cells("product_id").Value

            ProductFormfrm.TXTProductID.Text = postid

            ProductFormfrm.ShowDialog()


        ElseIf e.ColumnIndex = 7 Then
            Dim peramlink As String = DataGridView1.CurrentRow.Cells("permalink").Value
            Process.Start(peramlink)

        End If

    End Sub

    ''' <summary>
    ''' Marks every row, which makes the bulk action and the export act on all of them.
    ''' </summary>
    Private Sub LinkSelectAll_LinkClicked_1(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        For i = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i).Cells("chk").Value = True
        Next
    End Sub

    Private Sub LinkUnselectAll_LinkClicked_1(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        For i = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i).Cells("chk").Value = False
        Next
    End Sub

    ''' <summary>
    ''' Writes only the checked rows, one per line, with every grid column separated by ";". That
    ''' includes the checkbox column and the hidden permalink. Afterwards it opens the export
    ''' folder.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim dt As DateTime = DateTime.Now
        Dim sPath As String

        sPath = "C:\MerchantExportCOL"

        'Check if the folder already exist
        If Not Directory.Exists(sPath) Then
            'if it doesn't then create the new folder
            Directory.CreateDirectory(sPath)
        End If

        ' The name carries the full date and time down to the second, for example
        ' "20240112_140305". CreateText overwrites an existing file of that name.
        Dim objWriter As StreamWriter = File.CreateText(sPath & "\lista_publicaciones_ml_" & dt.ToString("yyyyMMdd_HHmmss") & ".txt")

        ' Semicolons are stripped from every header and value so each line keeps the same number
        ' of fields. For example, "a;b" is written as "ab".
        Dim porguitar As String = ";"
        Dim numColumns As Integer = DataGridView1.Columns.Count - 1
        Dim strHeader As String = ""

        ' Always True, so the header line of column names is written every time.
        Dim printHeaders As Boolean
        printHeaders = True

        If printHeaders = True Then
            For i As Integer = 0 To numColumns Step 1
                strHeader &= Replace(DataGridView1.Columns(i).Name, porguitar, "") & IIf(i < numColumns, porguitar, "")
            Next
            objWriter.WriteLine(strHeader)
        End If

        For iRow As Integer = 0 To DataGridView1.Rows.Count - 1
            ' Cells(0) is the "chk" column, so unchecked rows are skipped.
            If DataGridView1.Rows(iRow).Cells(0).Value Then
                strHeader = ""
                For ii As Integer = 0 To numColumns Step 1
                    ' Empty cells are written as "NA" so their position in the line stays visible.
                    If IsDBNull(DataGridView1.Rows(iRow).Cells(ii).Value) Or IsNothing(DataGridView1.Rows(iRow).Cells(ii).Value) Then
                        strHeader &= Replace("NA", porguitar, "") & IIf(ii < numColumns, porguitar, "")
                    Else
                        strHeader &= Replace(DataGridView1.Rows(iRow).Cells(ii).Value.ToString, porguitar, "") & IIf(ii < numColumns, porguitar, "")
                    End If
                Next
                objWriter.WriteLine(strHeader)
            End If

        Next
        ' Closing flushes the buffered text to the file before the folder is opened.
        objWriter.Close()
        MsgBox("Se exporto correctamente")
        Process.Start("C:\MerchantExportCOL")
    End Sub


End Class
