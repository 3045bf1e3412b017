' Loads a spreadsheet of product keys, quantities and location names, matches each row against the
' product, supplier and location tables, shows the results in a grid, and then applies the matched
' rows as stock changes. Load fills the warehouse-type, warehouse and reason combos and defines
' the ten grid columns by name. The import button fills the grid by column position, and the apply
' button reads the grid back by column name, so the grid is the only hand-off between the two.
' LoadFlagLbl holds the warehouse-type handler back until Load ends, and the random batch name
' tags each applied row in both stock calls.
Imports MySqlConnector
Imports MerchantBLLWPF.Modelos
Imports DataTable = System.Data.DataTable
Imports DataSet = System.Data.DataSet

Public Class ProductStockUpdateCSV2
    Private Sub ProductStockUpdateCSV2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim n As Integer
        Dim cmd As MySqlCommand
        Dim cmd2 As MySqlCommand
        Dim reasonDS As DataSet
        Dim warehouse_itemDS As DataSet
        Dim warehouse_typeDS As DataSet

        ' Randomize seeds from the system timer. Rnd returns a value in [0,1), so n falls in
        ' 1..100000; for example, Rnd = 0.25 gives Int(25000 + 1) = 25001.
        Randomize()
        n = Int((100000 * Rnd()) + 1)
        BatchNameTxt.Text = n

        'Combo Tipo Almacen
        cmd = New MySqlCommand
        ' ORDER BY 1 sorts by warehouse_type_id, so SelectedIndex = 0 below picks the lowest type
        ' id.
        cmd.CommandText = "SELECT warehouse_type_id, warehouse_type_name FROM warehouse_type ORDER BY 1"
        warehouse_typeDS = _GetDataSet(cmd, "ds_warehousetype_list")

        With WarehouseTypeIdCB
            .DataSource = warehouse_typeDS.Tables(0)
            .DisplayMember = "warehouse_type_name"
            .ValueMember = "warehouse_type_id"
            ' Setting SelectedIndex raises SelectedValueChanged, but that handler runs its query
            ' only when LoadFlagLbl reads 1, which this method sets at its end. The warehouse list
            ' below is therefore loaded here directly.
            .SelectedIndex = 0
        End With

        'Combo warehouse_item
        cmd.CommandText = "SELECT warehouse_id, reference FROM warehouse WHERE warehouse_type_id = 1 ORDER BY 2"
        ' Reuses cmd with new text. The warehouse list starts with type 1 and no item is forced
        ' selected.
        warehouse_itemDS = _GetDataSet(cmd, "ds_location_list")

        With LocationNameCB
            .DataSource = warehouse_itemDS.Tables(0)
            .DisplayMember = "reference"
            .ValueMember = "warehouse_id"
        End With

        'Combo Reazones
        cmd2 = New MySqlCommand
        ' The UNION adds a placeholder row with reason_id 0, and ORDER BY 1 puts it first, so
        ' SelectedIndex = 0 shows it. Button1_Click refuses to apply while the selected reason is
        ' still 0.
        cmd2.CommandText = "SELECT 0 as 'reason_id', '--Elija una opcion--' as 'reason_description' UNION SELECT reason_id, reason_description FROM move_reason ORDER BY 1"
        reasonDS = _GetDataSet(cmd2, "ds_reason_list")

        With ReasonCB
            .DataSource = reasonDS.Tables(0)
            .DisplayMember = "reason_description"
            .ValueMember = "reason_id"
            .SelectedIndex = 0
        End With

        With DataGridView1
            ' With unbound columns, rows are added by position in Button3_Click, so the item_data
            ' array there must follow indices 0..9, while Button1_Click reads cells by the Name
            ' set here.
            .AutoGenerateColumns = False
            .ColumnCount = 10
            'product_id
            .Columns(0).Name = "product_id"
            .Columns(0).HeaderText = "SKU"
            .Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
            .Columns(0).Width = 60
            .Columns(0).ReadOnly = True
            'seller_sku
            .Columns(1).Name = "seller_sku"
            .Columns(1).HeaderText = "SellerSKU"
            .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
            .Columns(1).Width = 60
            .Columns(1).ReadOnly = True
            'product_name
            .Columns(2).Name = "product_name"
            .Columns(2).HeaderText = "Item"
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
            .Columns(2).Width = 60
            .Columns(2).ReadOnly = True
            'Cant. New stock
            .Columns(3).Name = "quantity"
            .Columns(3).HeaderText = "NewStock"
            .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
            ' Quantity is the only column not set read-only here, so the NewStock value can be
            ' edited before applying; Button1_Click reads it at apply time.
            .Columns(3).Width = 60
            'Cant. Inventory total
            .Columns(4).Name = "qty_onhand"
            .Columns(4).HeaderText = "InvTotal"
            .Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
            ' Hidden; the import always fills it with 0.
            .Columns(4).Visible = False
            .Columns(4).ReadOnly = True
            'supplier_name
            .Columns(5).Name = "supplier_name"
            .Columns(5).HeaderText = "Proveedor"
            .Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
            .Columns(5).Width = 60
            .Columns(5).ReadOnly = True
            'location_name
            .Columns(6).Name = "location_name"
            .Columns(6).HeaderText = "Destino"
            .Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
            .Columns(6).Width = 60
            .Columns(6).ReadOnly = True
            'supplier_id
            .Columns(7).Name = "supplier_id"
            .Columns(7).HeaderText = "supplier_id"
            .Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
            .Columns(7).Width = 60
            .Columns(7).ReadOnly = True
            .Columns(7).Visible = False
            'response
            .Columns(8).Name = "response"
            .Columns(8).HeaderText = "Resultado"
            .Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
            .Columns(8).Width = 60
            ' Left blank on import; Button1_Click writes UPDATED, IGNORED or ERROR into it per
            ' row.
            .Columns(8).ReadOnly = True

            'destination_id
            .Columns(9).Name = "destination_id"
            .Columns(9).HeaderText = "destination_id"
            .Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
            .Columns(9).Width = 60
            ' Holds the location id matched from the spreadsheet's location name; 0 means no match
            ' and makes Button1_Click skip the row.
            .Columns(9).ReadOnly = True
        End With

        ' Set last, so that combo changes made during Load don't trigger the warehouse reload.
        LoadFlagLbl.Text = 1

    End Sub

    Private Sub WarehouseTypeIdCB_SelectedValueChanged(sender As Object, e As EventArgs) Handles WarehouseTypeIdCB.SelectedValueChanged
        Dim cmd As MySqlCommand
        Dim warehouse_itemDS As DataSet
        Dim selectedValue As Integer

        ' Skips the reload while the form is still loading.
        If LoadFlagLbl.Text = 1 Then
            selectedValue = Me.WarehouseTypeIdCB.SelectedValue.ToString

            cmd = New MySqlCommand
            ' Replaces LocationNameCB's data source with the warehouses of the selected type,
            ' which also changes the warehouse used to resolve location names on the next import.
            cmd.CommandText = "SELECT warehouse_id, reference FROM warehouse WHERE warehouse_type_id = " & selectedValue & " ORDER BY 2"
            warehouse_itemDS = _GetDataSet(cmd, "ds_location_list")

            With LocationNameCB
                .DataSource = warehouse_itemDS.Tables(0)
                .DisplayMember = "reference"
                .ValueMember = "warehouse_id"
            End With
        End If
    End Sub


    ''' <summary>
    ''' Asks for a workbook, reads one sheet into a DataTable, looks up each row's product and
    ''' location, and adds one grid row per spreadsheet row with either the matched data or a NOT
    ''' FOUND/ERROR status.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim selected_location As Integer
        Dim file_name As String
        Dim l As Integer
        Dim newqty As Integer
        Dim item_data As String()

        Try
            ' Clearing first means a cancelled dialog leaves the grid empty.
            DataGridView1.Rows.Clear()

            ' The warehouse is read before the dialog; location names in the file are matched only
            ' inside this warehouse.
            selected_location = Me.LocationNameCB.SelectedValue.ToString

            file_name = ""
            OpenFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            OpenFileDialog1.Filter = "Archivos de Excel (*.xls, *.xlsx)|*.xls;*.xlsx"
            OpenFileDialog1.FileName = String.Empty
            OpenFileDialog1.RestoreDirectory = True

            Dim dlgResult As DialogResult = OpenFileDialog1.ShowDialog()
            If dlgResult = DialogResult.OK Then

                file_name = OpenFileDialog1.FileName
                CSVFileNameTxt.Text = file_name

                MDIParent1.MDIMessage_lbl.Text = "Cargando informacion..."

                Dim obj As New clsImportaExcel
                Dim hoja As Byte
                ' If the workbook reports more than one sheet, the user types the sheet number
                ' (default 1). The answer is converted to Byte, so non-numeric input throws and
                ' reaches the outer Catch.
                hoja = obj.VerificaExcel(file_name)
                If hoja > 1 Then
                    hoja = InputBox("El archivo contiene mas de una hoja. Especifique la hoja a importar", "Hoja a importar", 1)
                End If


                'Guardar la data en un datatable
                Dim dtDatos As DataTable = obj.ExcelADatatable(file_name, hoja)

                Dim productDS As DataSet
                Dim validCount As Integer = 0
                Dim itemStatus As String
                Dim productID As Integer
                Dim supplier_id As Integer
                Dim seller_sku As String
                Dim supplier_name As String
                Dim qty_onhand As Integer
                Dim location_id As Integer
                Dim location_name As String
                Dim destination_id As Integer

                ' Each row is read as column 0 = product key, column 2 = new quantity, column 3 =
                ' location name; column 1 is not read.
                For Each fila As DataRow In dtDatos.Rows

                    Dim cmd As New MySqlCommand
                    Dim cmd1 As New MySqlCommand
                    cmd.CommandText = "SELECT
                        a.product_id,
                        a.product_name,
                        a.supplier_id,
                        a.seller_sku,
                        b.supplier_name
                        FROM
                        product AS a
                        INNER JOIN supplier AS b ON a.supplier_id = b.supplier_id "

                    ' The radio button decides whether the key is matched against product_id or
                    ' seller_sku; the trimmed key is passed as a parameter in both cases.
                    If ByProductIDRB.IsChecked Then
                        cmd.CommandText &= " where a.product_id = @item_key"
                    Else
                        cmd.CommandText &= " where a.seller_sku = @item_key"
                    End If
                    cmd.Parameters.AddWithValue("@item_key", fila.Item(0).ToString.Trim)

                    productDS = _GetDataSet(cmd, "ds_productInfo")

                    ' Only the first returned row is used if the key matches several products.
                    l = productDS.Tables(0).Rows.Count
                    If l > 0 Then
                        '1. Get item data from db
                        Try
                            'producto encontrado
                            productID = CInt(productDS.Tables(0).Rows(0).Item("product_id"))
                            ' The product name goes into itemStatus, so the Item column holds
                            ' either the name or a status text.
                            itemStatus = productDS.Tables(0).Rows(0).Item("product_name")
                            seller_sku = productDS.Tables(0).Rows(0).Item("seller_sku")
                            ' A non-numeric quantity makes CInt throw, which sends the row to the
                            ' inner Catch and marks it ERROR.
                            newqty = CInt(fila.Item(2))

                            location_id = 0
                            qty_onhand = 0
                            supplier_name = productDS.Tables(0).Rows(0).Item("supplier_name")
                            supplier_id = CInt(productDS.Tables(0).Rows(0).Item("supplier_id"))
                            location_name = Trim(fila.Item(3))

                            ' The location lookup is limited to the warehouse chosen in
                            ' LocationNameCB; the scalar result becomes destination_id.
                            cmd1.CommandText = "SELECT * FROM location WHERE location_name = @location_name AND warehouse_id = " & selected_location
                            cmd1.Parameters.AddWithValue("@location_name", location_name)
                            destination_id = _execScalar(cmd1)
                            ' A destination of 0 marks the location as not found; Button1_Click
                            ' ignores such rows.
                            If IsDBNull(destination_id) Or IsNothing(destination_id) Then
                                'The location name does not exist
                                destination_id = 0
                            End If

                        Catch ex As Exception
                            'error accesing data
                            productID = 0
                            ' Setting productID to 0 keeps this row out of validCount and out of
                            ' the apply step.
                            itemStatus = "ERROR"
                            seller_sku = productDS.Tables(0).Rows(0).Item("seller_sku").ToString
                            supplier_name = "NA"
                            destination_id = 0
                            location_name = "NA"
                        End Try

                    Else
                        'producto no encontrado
                        productID = 0
                        ' Product key not found: the row is still shown, with productID 0 so it is
                        ' never applied.
                        itemStatus = "NOT FOUND"
                        seller_sku = "NA"
                        supplier_name = "NA"
                        destination_id = 0
                        location_name = "NA"
                    End If


                    ' Counts matched products even when their location was not found. For example,
                    ' three rows with one unknown key and one unknown location give "Items OK: 2".
                    If productID <> 0 Then
                        validCount += 1
                    End If

                    ' The order follows grid columns 0..9; response starts empty and qty_onhand is
                    ' always 0.
                    item_data = {productID, seller_sku, itemStatus, newqty, qty_onhand, supplier_name, location_name, supplier_id, "", destination_id}
                    DataGridView1.Rows.Add(item_data)

                Next

                MDIParent1.MDIMessage_lbl.Text = "..."

                GroupBox1.Text = "Items OK: " & validCount

            End If

        Catch ex As Exception
            ' Any error outside the per-row Try, such as reading the workbook, ends the import
            ' with a message; rows already added stay in the grid.
            Telerik.WinControls.RadMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Checks the reason and comment, asks for confirmation and the user's change-stock flag, then
    ''' applies each grid row that has both a product and a destination, logging it in
    ''' stock_update_csv and writing the outcome to the response column.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim reason_id As Integer
        Dim batchid As String
        Dim csvfilename As String
        Dim comments As String
        Dim response As Integer
        Dim qty As Integer
        Dim prodid As Integer
        Dim selected_location As Integer

        reason_id = Me.ReasonCB.SelectedValue.ToString
        batchid = BatchNameTxt.Text
        csvfilename = CSVFileNameTxt.Text
        comments = CommentsTXT.Text

        If reason_id = 0 Then
            MsgBox("Seleccione la razon de este ajuste", MsgBoxStyle.Critical, "Error")
            Exit Sub
        Else
            ' The free-text comment must be at least 5 characters long.
            If Len(comments) < 5 Then
                MsgBox("Escriba la razon del ajuste", MsgBoxStyle.Critical, "Error")
                Exit Sub
            End If
        End If

        ' The returned DialogResult is compared numerically: vbNo is 7 (No) and 6 is Yes.
        response = Telerik.WinControls.RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo de Stock, desea continuar?", "Aviso", MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question)

        If response = vbNo Then
            Exit Sub
        End If

        If response = 6 Then 'user continues
            Dim CMD9 As New MySqlCommand
            '9. update data
            If ds_userinfo.Tables(0).Rows(0).Item("warehouse_changestock") = 1 Then
                'user has privileges
                MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."
                For index = 0 To DataGridView1.Rows.Count - 1
                    Try
                        prodid = CInt(DataGridView1.Rows(index).Cells("product_id").Value)
                        selected_location = CInt(DataGridView1.Rows(index).Cells("destination_id").Value)
                        ' Rows marked NOT FOUND or ERROR have product 0, and rows with an unknown
                        ' location have destination 0, so both end up IGNORED.
                        If prodid <> 0 And selected_location <> 0 Then
                            qty = CInt(DataGridView1.Rows(index).Cells("quantity").Value)
                            ' The matched destination id is passed for both location arguments,
                            ' and the reason text is joined with the user's comment.
                            Call _ProductStockUpdate(prodid, qty, 4, batchid, ReasonCB.Text & " - " & comments, selected_location, selected_location)

                            ' Preparar la consulta de inserción para stock_update_csv
                            CMD9.Parameters.Clear()
                            CMD9.CommandText = "INSERT INTO `stock_update_csv` (`batch_name`, `file_name`, `location_id`, `product_id`, `quantity`, `user_id`, `date_creation`) " &
                                                " VALUES (@batch_name, @file_name, @location_id, @product_id, @quantity, @user_id, NOW());"
                            ' Agregar parámetros al comando SQL
                            CMD9.Parameters.AddWithValue("@batch_name", batchid)  ' Nombre del lote
                            CMD9.Parameters.AddWithValue("@file_name", csvfilename)  ' Nombre del archivo
                            CMD9.Parameters.AddWithValue("@location_id", selected_location)  ' ID de la ubicación
                            CMD9.Parameters.AddWithValue("@product_id", prodid)  ' ID del producto
                            CMD9.Parameters.AddWithValue("@quantity", qty)   ' Cantidad
                            CMD9.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)  ' ID del usuario
                            Call _InsertUpdateData(CMD9)
                            ' Reached only when both calls return. An exception from either one
                            ' goes to the Catch, so a row can show ERROR even though the stock
                            ' update before the insert already ran.
                            DataGridView1.Rows(index).Cells("response").Value = "UPDATED"
                        Else
                            DataGridView1.Rows(index).Cells("response").Value = "IGNORED"
                        End If

                    Catch ex As Exception
                        ' The per-row Catch lets the loop go on with the next row.
                        DataGridView1.Rows(index).Cells("response").Value = "ERROR: " & ex.Message

                    End Try
                Next

                MDIParent1.MDIMessage_lbl.Text = "..."
                ' Shown after the loop whatever the per-row outcomes were; the response column
                ' holds each row's result.
                MsgBox("Se aplicaron correctamente los cambios")
            Else
                'user does not have privileges
                MsgBox("No tiene privilegios para modificar el inventario")
            End If


        End If

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Disposing the form closes it and discards the grid contents.
        Me.Dispose()
    End Sub

    Private Sub ProductStockUpdateCSV2_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
End Class
