' Lets a user filter the inventory stored at warehouse locations, view the result in a grid and
' export checked rows to a semicolon-delimited text file. Load fills the supplier, warehouse type
' and warehouse combos and then sets LoadFlagLbl to 1. That flag gates the SelectedValueChanged
' handlers, so choosing a type reloads the warehouse combo, and choosing a warehouse reloads the
' location combo. The search button or Enter in SearchTxt builds the query from the current combo
' values, and the export button writes only the rows whose checkbox column is ticked.
Imports MySqlConnector
Public Class WarehouseInventoryListByLocation
    Private Sub WarehouseInventoryListByLocation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cls_Connection_local As New MySqlCommand
        Dim ds_supplier_list, ds_warehouse_list, ds_warehousetype_list As DataSet
        Dim qry As String

        ' The UNION adds a placeholder row with supplier_id 0; the grid query treats supplier 0 as
        ' "no supplier filter". ORDER BY 2 sorts all rows by name, placeholder included, and
        ' SelectedIndex 0 picks whichever row sorts first.
        qry = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        cls_Connection_local.CommandText = qry
        ds_supplier_list = _GetDataSet(cls_Connection_local, "ds_supplier_list")
        With CBSupplier_id
            .DataSource = ds_supplier_list.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0
        End With

        qry = "SELECT warehouse_type_id, warehouse_type_name FROM warehouse_type ORDER BY 1"
        cls_Connection_local.CommandText = qry
        ds_warehousetype_list = _GetDataSet(cls_Connection_local, "ds_warehousetype_list")
        With WarehouseTypeIdCB
            .DataSource = ds_warehousetype_list.Tables(0)
            .DisplayMember = "warehouse_type_name"
            .ValueMember = "warehouse_type_id"
            .SelectedIndex = 0
        End With

        ' The first warehouse list is limited to types 1 and 2, whatever type the combo above
        ' shows; only a later type change narrows it to one type.
        qry = "SELECT warehouse_id, reference FROM warehouse WHERE warehouse_type_id in (1,2) ORDER BY 2"
        cls_Connection_local.CommandText = qry
        ds_warehouse_list = _GetDataSet(cls_Connection_local, "ds_warehouse_list")
        With WarehouseIdCB
            .DataSource = ds_warehouse_list.Tables(0)
            .DisplayMember = "reference"
            .ValueMember = "warehouse_id"
            .SelectedIndex = 0
        End With

        ' LoadFlagLbl works as a shared flag: 1 lets the combo handlers react normally, while 0
        ' marks a programmatic rebind in progress.
        LoadFlagLbl.Text = CStr(1)
    End Sub

    Private Sub WarehouseTypeIdCB_SelectedValueChanged(sender As Object, e As EventArgs) Handles WarehouseTypeIdCB.SelectedValueChanged
        ' Parsing the label with CDbl means its text must always be numeric, or this handler
        ' throws.
        If CDbl(LoadFlagLbl.Text) = 1 Then
            Dim warehouse_typeId As Integer = CInt(WarehouseTypeIdCB.SelectedValue.ToString)
            Dim cls_Connection_local As New MySqlCommand
            Dim ds_warehouse_list As DataSet
            Dim qry As String
            ' The id comes from an Integer, so only digits are concatenated into the SQL text.
            qry = "SELECT warehouse_id, reference FROM warehouse WHERE warehouse_type_id = " & warehouse_typeId & " ORDER BY 2"
            cls_Connection_local.CommandText = qry
            ds_warehouse_list = _GetDataSet(cls_Connection_local, "ds_warehouse_list")
            ' Setting the flag to 0 before rebinding sends the warehouse handler's events, raised
            ' by the DataSource and SelectedIndex changes, into its tolerant else branch. The flag
            ' is set back to 1 afterwards.
            LoadFlagLbl.Text = CStr(0)
            With WarehouseIdCB
                .DataSource = ds_warehouse_list.Tables(0)
                .DisplayMember = "reference"
                .ValueMember = "warehouse_id"
                .SelectedIndex = 0
            End With
            LoadFlagLbl.Text = CStr(1)
        End If
    End Sub

    Private Sub WarehouseIdCB_SelectedValueChanged(sender As Object, e As EventArgs) Handles WarehouseIdCB.SelectedValueChanged
        If CDbl(LoadFlagLbl.Text) = 1 Then
            ' CInt of SelectedValue.ToString only works once ValueMember is set, so the bound
            ' value is a warehouse id rather than a row object.
            Dim warehouse_id As Integer = CInt(WarehouseIdCB.SelectedValue.ToString)
            Dim cls_Connection_local As New MySqlCommand
            Dim ds_location_list As DataSet
            Dim qry As String
            qry = "SELECT 0 as location_id, '--TODOS--' as location_name UNION SELECT location_id, location_name FROM mu_v_locationinfo WHERE warehouse_id = " & warehouse_id & " ORDER BY 2"
            cls_Connection_local.CommandText = qry
            ds_location_list = _GetDataSet(cls_Connection_local, "ds_location_list")
            With LocationIdCB
                .DataSource = ds_location_list.Tables(0)
                .DisplayMember = "location_name"
                .ValueMember = "location_id"
                .SelectedIndex = 0
            End With
        Else
            ' This branch runs while the flag is 0, during Load and while the type handler rebinds
            ' the warehouse list. Locations are loaded for the selected warehouse, or for
            ' warehouse_id 1 while the selected value is not yet a warehouse id.
            Dim warehouse_id As Integer
            If Not Integer.TryParse(Convert.ToString(WarehouseIdCB.SelectedValue), warehouse_id) Then warehouse_id = 1
            Dim cls_Connection_local As New MySqlCommand
            Dim ds_location_list As DataSet
            Dim qry As String
            qry = "SELECT 0 as location_id, '--TODOS--' as location_name UNION SELECT location_id, location_name FROM mu_v_locationinfo WHERE warehouse_id = " & warehouse_id & " ORDER BY 2"
            cls_Connection_local.CommandText = qry
            ds_location_list = _GetDataSet(cls_Connection_local, "ds_location_list")
            With LocationIdCB
                .DataSource = ds_location_list.Tables(0)
                .DisplayMember = "location_name"
                .ValueMember = "location_id"
                .SelectedIndex = 0
            End With
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        _LoadDataGridViewProductListbyLocation()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch on each call, combining the text search, combo filters and
    ''' quantity radio buttons into one query over the location and product views.
    ''' </summary>
    Sub _LoadDataGridViewProductListbyLocation()
        Dim rowList As Integer
        Dim dsGetProductList As DataSet
        Dim cls_Connection_local As New MySqlCommand, sql As String
        ' Clearing the columns and unbinding the grid drops the previous result, including its
        ' checkbox states, before the new layout is built.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing
        Dim seller_sku As String = SearchTxt.Text
        Dim supplier_id As Integer = CInt(CBSupplier_id.SelectedValue.ToString)
        Dim warehouseId As Integer = CInt(WarehouseIdCB.SelectedValue.ToString)
        Dim locationId As Integer = CInt(LocationIdCB.SelectedValue.ToString)
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        sql = "SELECT
        a.warehouse_name,
        a.location_name,
        a.location_type_name,
        a.product_id,
        b.seller_sku,
        b.product_name,
        a.quantity,
        b.supplier_name,
        b.codebar
        FROM
        mu_v_product_to_location AS a
        INNER JOIN v_getProductListFull_2 AS b ON a.product_id = b.product_id
        WHERE 1=1 "


        ' Search text needs at least four characters. With "ab12", @searchLike becomes "%ab12%"
        ' and is matched against name, seller SKU and barcode, while @search must equal product_id
        ' exactly.
        If Len(seller_sku) > 3 Then
            sql = sql & " AND (b.product_name like @searchLike OR b.seller_sku like @searchLike OR a.product_id = @search OR b.codebar like @searchLike)"
            cls_Connection_local.Parameters.AddWithValue("@searchLike", "%" & seller_sku & "%")
            cls_Connection_local.Parameters.AddWithValue("@search", seller_sku)
        End If

        If supplier_id <> 0 Then
            sql = sql & " AND (supplier_id = " & supplier_id & ")"
        End If

        If warehouseId <> 0 Then
            sql = sql & " AND (warehouse_id = " & warehouseId & ")"
        End If

        If locationId <> 0 Then
            sql = sql & " AND (location_id = " & locationId & ")"
        End If

        ' When neither radio button is checked, no quantity condition is added and all stock
        ' levels are returned.
        If Inventory1RB.IsChecked Then
            sql = sql & " AND (quantity > 0)"
        Else
            If Inventory0RB.IsChecked Then
                sql = sql & " AND (quantity <=0 )"
            End If
        End If
        ' Column 2 of the SELECT list is location_name, so results are sorted by location.
        sql = sql & " ORDER BY 2"

        cls_Connection_local.CommandText = sql
        dsGetProductList = _GetDataSet(cls_Connection_local, "ds_productlist")
        rowList = dsGetProductList.Tables(0).Rows.Count

        If rowList > 0 Then
            GroupBox2.Text = "Resultado: " & rowList & " registros"
            DataGridView1.AutoGenerateColumns = False
            ' ColumnCount creates eight unbound text columns. Inserting the checkbox at index 0
            ' then shifts them to indices 1 to 8, which the setup below relies on. The selected
            ' product_name column has no grid column, so it is never displayed because
            ' AutoGenerateColumns is off.
            DataGridView1.ColumnCount = 8
            Dim colButton As New DataGridViewCheckBoxColumn
            colButton.HeaderText = ""
            colButton.Width = 25
            ' The name "chk" is what the select-all links address. The export reads this column by
            ' index 0 instead.
            colButton.Name = "chk"
            DataGridView1.Columns.Insert(0, colButton)

            DataGridView1.Columns(1).Name = "warehouse_name"
            DataGridView1.Columns(1).HeaderText = "Almacen"
            DataGridView1.Columns(1).DataPropertyName = "warehouse_name"
            DataGridView1.Columns(1).ReadOnly = True

            DataGridView1.Columns(2).Name = "location_type_name"
            DataGridView1.Columns(2).HeaderText = "TipoUbicacion"
            DataGridView1.Columns(2).DataPropertyName = "location_type_name"
            DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(2).ReadOnly = True

            DataGridView1.Columns(3).Name = "location_name"
            DataGridView1.Columns(3).HeaderText = "Ubicacion"
            DataGridView1.Columns(3).DataPropertyName = "location_name"
            DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

            DataGridView1.Columns(4).Name = "product_id"
            DataGridView1.Columns(4).HeaderText = "Sku"
            DataGridView1.Columns(4).DataPropertyName = "product_id"
            DataGridView1.Columns(4).ReadOnly = True

            DataGridView1.Columns(5).Name = "seller_sku"
            DataGridView1.Columns(5).HeaderText = "SellerSku"
            DataGridView1.Columns(5).DataPropertyName = "seller_sku"
            DataGridView1.Columns(5).ReadOnly = True
            DataGridView1.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

            DataGridView1.Columns(6).Name = "supplier_name"
            DataGridView1.Columns(6).HeaderText = "Proveedor"
            DataGridView1.Columns(6).DataPropertyName = "supplier_name"
            DataGridView1.Columns(6).ReadOnly = True
            DataGridView1.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

            DataGridView1.Columns(7).Name = "quantity"
            DataGridView1.Columns(7).HeaderText = "InvTotal"
            DataGridView1.Columns(7).DataPropertyName = "quantity"
            DataGridView1.Columns(7).ReadOnly = True
            DataGridView1.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

            DataGridView1.Columns(8).Name = "codebar"
            DataGridView1.Columns(8).HeaderText = "CodigoBarra"
            DataGridView1.Columns(8).DataPropertyName = "codebar"
            DataGridView1.Columns(8).ReadOnly = True
            DataGridView1.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

            DataGridView1.DataSource = dsGetProductList.Tables(0)
            MDIParent1.MDIMessage_lbl.Text = "..."

        Else
            GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
        End If
    End Sub
    Private Sub LinkSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        Dim r As Integer
        ' Marks every grid row as checked, so a following export writes all of them.
        For r = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(r).Cells("chk").Value = True
        Next
    End Sub

    Private Sub LinkUnselectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        Dim r As Integer
        For r = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(r).Cells("chk").Value = False
        Next
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim fechaI As DateTime = DateTime.Now
        ' The export folder is a fixed path and is created on first use.
        Dim vlocalRoute As String = "C:\MerchantExportCOL\inv"
        If Not (System.IO.Directory.Exists(vlocalRoute)) Then
            System.IO.Directory.CreateDirectory(vlocalRoute)
        End If
        Dim file_invExport As System.IO.StreamWriter
        ' The file name joins the zero-padded year, month, day, hour, minute and second.
        ' File.CreateText overwrites any file that already has the name.
        file_invExport = System.IO.File.CreateText(vlocalRoute & "\inv_loc_" & fechaI.ToString("yyyyMMddHHmmss") & ".txt")

        Dim delimiter As String = ";"
        Dim filacabecera, stext As String
        ' fcount is the last column index. It decides when a delimiter is appended, so no line
        ' ends with a trailing ";".
        Dim fcount As Integer = DataGridView1.Columns.Count - 1                                                     ' CONTADOR PARA LAS COLUMNAS
        Dim c As Integer
        stext = ""
        'CREAR CABECERA DEL TXT Y GUARDAR EN EL .TXT
        filacabecera = ""
        If True Then 'verifica si va con cabeceras
            ' The header uses column Names, not HeaderText, and it includes "chk" because column 0
            ' is exported like any other column.
            For c = 0 To fcount
                filacabecera += Replace(DataGridView1.Columns(c).Name, delimiter, "") & IIf(c < fcount, delimiter, "")
            Next
            file_invExport.WriteLine(filacabecera)                                                                  ' ESCRIBIR LA LINEA EN EL TXT COMBIERTO EN STRING
        End If
        'ITERARA POR CADA LINEA DE DATOS EN EL DATAGRIDVIEW
        For r As Integer = 0 To DataGridView1.Rows.Count - 1
            ' Only checked rows pass. An unticked checkbox cell holds Nothing or False, and both
            ' are treated as False in this late-bound test.
            If DataGridView1.Rows(r).Cells(0).Value Then
                stext = ""
                'ITERARA POR CADA COLUMNA DENTRO DE LA LINEA
                For c1 As Integer = 0 To fcount
                    ' VERIFICA SI EL VALOR ENTRANTE ES UNA CADENA NULA O VACIA
                    ' SI NO ES ENTONCES LO AGREGO NORMAL ACORDE
                    If IsDBNull(DataGridView1.Rows(r).Cells(c1).Value) Or IsNothing(DataGridView1.Rows(r).Cells(c1).Value) Then
                        stext += Replace("NA", delimiter, "") & IIf(c1 < fcount, delimiter, "")
                    Else
                        ' Any ";" inside a value is removed, so it cannot be read as a field
                        ' separator. A row checked via the checkbox therefore starts with "True;".
                        stext += Replace(DataGridView1.Rows(r).Cells(c1).Value.ToString, delimiter, "") & IIf(c1 < fcount, delimiter, "")
                    End If
                Next
                file_invExport.WriteLine(stext)
            End If
        Next
        ' Closing the writer flushes the buffered lines to disk before the folder is opened.
        file_invExport.Close()

        MsgBox("Se exporto correctamente")
        ' Starting a folder path opens it in the system file browser.
        Process.Start("C:\MerchantExportCOL\inv")
    End Sub

    Private Sub SearchTxt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles SearchTxt.KeyPress
        ' Pressing Enter in the search box runs the same grid load as the search button.
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            _LoadDataGridViewProductListbyLocation()
        End If
    End Sub

End Class
