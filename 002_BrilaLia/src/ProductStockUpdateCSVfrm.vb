' Lets a user load a supplier's stock file into a grid, then push each listed quantity to the
' database as a stock update. Loading the form fills the location, supplier and reason lists, each
' headed by a placeholder with id 0, and picks a random batch name. Button3 reads the chosen CSV,
' skips its first line, looks up each key among the selected supplier's products and adds one grid
' row per line. Button1 then walks the grid, and for every row with a nonzero product id calls
' _ProductStockUpdate and logs the row to stock_update_csv under the same batch and file name.
Imports MySqlConnector
Imports Telerik.WinControls
Public Class ProductStockUpdateCSVfrm

    Private Sub ProductStockUpdateCSVfrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Randomize()
        ' Rnd returns a value in [0,1), so the batch name is a whole number from 1 to 100000; for
        ' example Rnd = 0.25 gives Int(25000) + 1 = 25001.
        Dim newvalue As Integer = Int((100000 * Rnd()) + 1)
        BatchNameTxt.Text = newvalue

        Dim comLocation As New MySqlCommand
        ' The UNION adds a placeholder row with id 0 beside the real locations, and Button1 treats
        ' 0 as no location chosen. ORDER BY 2 sorts on the displayed text, placeholder included.
        comLocation.CommandText = "SELECT 0 as 'location_id', '--Elija una opcion--' as 'location_name_concat' UNION SELECT location_id,CONCAT(reference,'/',location_name) AS location_name_concat FROM mu_v_locationinfo ORDER BY 2"
        Dim ds_locationList As DataSet = _GetDataSet(comLocation, "ds_location_list")
        With LocationNameCB
            .DataSource = ds_locationList.Tables(0)
            .DisplayMember = "location_name_concat"
            .ValueMember = "location_id"
        End With

        Dim comSupplier As New MySqlCommand
        ' Only active suppliers are listed. Selecting the placeholder 0 makes Button3 and Button1
        ' refuse to run until the user picks a real supplier.
        comSupplier.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        Dim ds_supplierList As DataSet = _GetDataSet(comSupplier, "ds_supplier_list")
        With CBSupplier_id
            .DataSource = ds_supplierList.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0
        End With

        SeparatorCB.SelectedIndex = 0

        ' The supplier command object is reused with new text. ORDER BY 1 sorts by id, so the
        ' placeholder 0 comes first. ReasonCB.Text later becomes the prefix of the movement
        ' comment.
        comSupplier.CommandText = "SELECT 0 as 'reason_id', '--Elija una opcion--' as 'reason_description' UNION SELECT reason_id, reason_description FROM move_reason ORDER BY 1"
        Dim ds_reasonList As DataSet = _GetDataSet(comSupplier, "ds_reason_list")
        With ReasonCB
            .DataSource = ds_reasonList.Tables(0)
            .DisplayMember = "reason_description"
            .ValueMember = "reason_id"
            .SelectedIndex = 0
        End With

        LoadFlagLbl.Text = 1
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' The grid is cleared first, so rows from an earlier file are never applied together with
        ' the new one.
        DataGridView1.Rows.Clear()
        Dim varSupplier As Integer = CInt(CBSupplier_id.SelectedValue.ToString)
        Dim varSheperator As String = SeparatorCB.SelectedItem.Text

        ' The product lookup below filters by this supplier, so a file cannot be loaded while the
        ' placeholder 0 is selected.
        If varSupplier = 0 Then
            MsgBox("Seleccione un proveedor antes de cargar su archivo de Stock", MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If

        Dim varFileName As String = ""
        OpenFileDialog1.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        OpenFileDialog1.DefaultExt = "txt"
        OpenFileDialog1.Filter = "CSV files (*.csv)|*.CSV"
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.RestoreDirectory = True

        ' Cancelling the dialog leaves the grid empty, since it was already cleared above.
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            varFileName = OpenFileDialog1.FileName
            CSVFileNameTxt.Text = varFileName
        Else
            Exit Sub
        End If

        Using fileReader As New System.IO.StreamReader(varFileName)
        Dim strLine As String = ""

        If System.IO.File.Exists(varFileName) = True Then
            MDIParent1.MDIMessage_lbl.Text = "Cargando informacion..."
            Dim tempLine As String() ' usar Split()
            Dim i As Integer
            Dim varProduct As Integer
            i = 1
            While fileReader.Peek <> -1
                strLine = fileReader.ReadLine()
                tempLine = Split(strLine, varSheperator)
                If i = 1 Then
                Else
                    Dim comProduct As New MySqlCommand
                    ' When the chosen separator does not occur in a line, Split returns the whole
                    ' line as field 0, so a field over 40 characters is taken as a wrong
                    ' separator. Rows already added stay in the grid, and Using still closes the
                    ' reader on this exit.
                    If Len(tempLine(0)) > 40 Then
                        MsgBox("No se pudo cargar su archivo, verifique y cambie el separador")
                        CSVFileNameTxt.Text = ""
                        Exit Sub
                    End If
                    ' The radio button decides whether column 1 is matched against product_id or
                    ' seller_sku. Either way the match is limited to the selected supplier, and if
                    ' several rows match, only the first is used.
                    If ByProductIDRB.IsChecked = True Then
                        comProduct.CommandText = "SELECT * FROM product WHERE product_id = @product_key AND supplier_id = " & varSupplier
                    Else
                        comProduct.CommandText = "SELECT * FROM product WHERE seller_sku = @product_key AND supplier_id = " & varSupplier
                    End If
                    comProduct.Parameters.AddWithValue("@product_key", tempLine(0).Trim)
                    Dim dsProduct As DataSet = _GetDataSet(comProduct, "ds_productInfo")
                    Dim ProductNum As Integer = dsProduct.Tables(0).Rows.Count
                    Dim varProductID As Integer
                    Dim varProductName As String
                    Dim varSellerSKU As String
                    ' Unmatched keys get product id 0, which Button1 later marks IGNORED instead
                    ' of updating.
                    If ProductNum <= 0 Then
                        varProductID = 0
                        varProductName = "NOT FOUND"
                        varSellerSKU = "NA"
                    Else
                        varProductID = dsProduct.Tables(0).Rows(0)("product_id")
                        varProductName = dsProduct.Tables(0).Rows(0)("product_name")
                        varSellerSKU = dsProduct.Tables(0).Rows(0)("seller_sku")
                    End If
                    If varProductID <> 0 Then
                        varProduct = varProduct + 1
                    End If
                    ' Column 1 is the product key and column 3 the new stock; column 2 is never
                    ' read. A line such as "123;x;5" gives key 123 and quantity 5. Lines with
                    ' fewer than three fields (a blank last line) get no quantity.
                    Dim row As String() = New String() {varProductID, varSellerSKU,
                                                        varProductName, If(tempLine.Length > 2, tempLine(2), "")}
                    DataGridView1.Rows.Add(row)
                End If
                i += 1
            End While
            MDIParent1.MDIMessage_lbl.Text = "..."
            ' varProduct counts only matched lines. For example, a header plus 10 lines with 8
            ' matches shows "Items OK: 8".
            GroupBox1.Text = "Items OK: " & varProduct
        Else
            MsgBox("Ocurrio un error al abrir archivo.", MsgBoxStyle.Critical, "Error")
        End If
        End Using
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Here the supplier is only checked for a choice. The grid rows keep whatever supplier was
        ' selected when Button3 loaded them.
        Dim varSupplier As Integer = CInt(CBSupplier_id.SelectedValue.ToString)
        Dim varLocation As Integer = CInt(LocationNameCB.SelectedValue.ToString)
        Dim varReason As Integer = CInt(ReasonCB.SelectedValue.ToString)
        Dim varBatch As String = BatchNameTxt.Text
        Dim varFileName As String = CSVFileNameTxt.Text
        Dim varCommentary As String = CommentsTXT.Text
        If varSupplier = 0 Then
            MsgBox("Seleccione un proveedor antes de cargar su archivo de Stock", MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If
        If varLocation = 0 Then
            MsgBox("Seleccione una ubicacion antes de cargar su archivo de Stock", MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If
        If varReason = 0 Then
            MsgBox("Seleccione la razon de este ajuste", MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If
        ' The comment must be at least 5 characters long. It is joined to the reason text to form
        ' the description sent with each update.
        If Len(varCommentary) < 5 Then
            MsgBox("Escriba la razon del ajuste", MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If
        Dim varConfirm As DialogResult = RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo de Stock, desea continuar?", "Aviso", MessageBoxButtons.YesNo, RadMessageIcon.Question)
        If varConfirm = DialogResult.No Then
            Exit Sub
        ElseIf varConfirm = DialogResult.Yes Then
            Dim varNewStock As Integer
            Dim varProduct As Integer
            Dim comStock As New MySqlCommand
            ' Permission comes from the first row of ds_userinfo, and only a value of 1 runs the
            ' loop.
            If ds_userinfo.Tables(0).Rows(0)("warehouse_changestock") = 1 Then
                'Permiso concedido
                MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."
                For i As Integer = 0 To DataGridView1.Rows.Count - 1 Step +1
                    ' Each row has its own Try, so a failing row writes its error into response
                    ' and the loop moves on to the next row.
                    Try
                        varProduct = CInt(DataGridView1.Rows(i).Cells("product_id").Value)
                        If varProduct <> 0 Then
                            ' The quantity comes from field 3 of the CSV line. An empty or
                            ' non-numeric value makes CInt throw, so the row is reported as ERROR
                            ' and nothing is written for it.
                            varNewStock = CInt(DataGridView1.Rows(i).Cells("quantity").Value)
                            ' This call passes the fixed value 4, the batch name, "reason -
                            ' commentary" and the chosen location as both location arguments. If
                            ' it succeeds but the log insert below throws, the row shows ERROR
                            ' although this call has already run.
                            _ProductStockUpdate(varProduct, varNewStock, 4, varBatch, ReasonCB.Text & " - " & varCommentary, varLocation, varLocation)

                            ' One command object serves every row, so its parameters are cleared
                            ' before being added again; otherwise AddWithValue would add duplicate
                            ' names.
                            comStock.Parameters.Clear()
                            comStock.CommandText = "INSERT INTO `stock_update_csv` (`batch_name`, `file_name`, `location_id`, `product_id`, `quantity`, `user_id`, `date_creation`)  VALUES (@batch_name, @file_name, @location_id, @product_id, @quantity, @user_id, NOW());"
                            comStock.Parameters.AddWithValue("@batch_name", varBatch)
                            comStock.Parameters.AddWithValue("@file_name", varFileName)
                            comStock.Parameters.AddWithValue("@location_id", varLocation)
                            comStock.Parameters.AddWithValue("@product_id", varProduct)
                            comStock.Parameters.AddWithValue("@quantity", varNewStock)
                            ' The user id is taken from the text of MDIParent1's label.
                            comStock.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
                            _InsertUpdateData(comStock)
                            DataGridView1.Rows(i).Cells("response").Value = "UPDATED"
                        Else
                            DataGridView1.Rows(i).Cells("response").Value = "IGNORED"
                        End If
                    Catch ex As Exception
                        DataGridView1.Rows(i).Cells("response").Value = "ERROR: " & ex.Message
                    End Try
                Next
                MDIParent1.MDIMessage_lbl.Text = "..."
                ' This message is shown after the loop whatever the rows recorded; each row's
                ' outcome appears only in its response column.
                MsgBox("Se aplicaron correctamente los cambios", MsgBoxStyle.Information, "Aviso")
            Else
                'Permiso denegado
                MsgBox("No tiene privilegios para modificar el inventario", MsgBoxStyle.Information, "Aviso")
            End If

        End If


    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Disposing the form closes it.
        Me.Dispose()
    End Sub

    Private Sub GroupBox2_Enter(sender As Object, e As EventArgs) Handles GroupBox2.Enter

    End Sub
End Class
