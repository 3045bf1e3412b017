' Records stock moves of products that start and end at the same warehouse location. The load
' handler fills the location and move-type combos and builds product autocomplete suggestions. The
' add button checks one entry and stages it as a grid row, and the save button writes every staged
' row to stock_move. The product id travels inside the suggestion text between "*" and " -", so
' the format built in LoadProductosListSuggestByProductName and the parsing in btnAgregar_Click
' must stay in step. DataGridView1 is the only state shared between adding and saving: rows are
' filled by position on add and read back by column name on save.
Imports Application = System.Windows.Forms.Application
Imports DataGridView = System.Windows.Forms.DataGridView
Imports Label = System.Windows.Forms.Label
Imports MySqlConnector

Public Class WarehouseStockMoveChange

    Private Sub WarehouseStockMoveChange_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DateTimePicker1.Value = DateTime.Now
        '-------------------------------------------------------------------------------
        Dim cmd_whl As New MySqlCommand
        ' NO LLENAR EL DATA SOURCE CON INDEXOF O INDEXOF COLUMN***********
        cmd_whl.CommandText = "SELECT 0 as location_id, '--' as location_name_concat UNION SELECT location_id,CONCAT(reference,'/',location_name) AS location_name_concat FROM mu_v_locationinfo WHERE warehouse_active = 1 ORDER BY 2"
        Dim ds_wh1_list As DataSet = _GetDataSet(cmd_whl, "ds_wh1_list")
        With SourceWHCB
            .DataSource = ds_wh1_list.Tables(0)
            .DisplayMember = "location_name_concat"
            .ValueMember = "location_id"
            .SelectedIndex = 0
        End With
        '-------------------------------------------------------------------------------
        cmd_whl.CommandText = "SELECT 0 as location_id, '--' as location_name_concat UNION SELECT location_id,CONCAT(reference,'/',location_name) AS location_name_concat FROM mu_v_locationinfo WHERE warehouse_active = 1 ORDER BY 2"
        Dim ds_wh2_list As DataSet = _GetDataSet(cmd_whl, "ds_wh2_list")
        With DestinationWHCB
            .DataSource = ds_wh2_list.Tables(0)
            .DisplayMember = "location_name_concat"
            .ValueMember = "location_id"
            .SelectedIndex = 0
        End With
        '-------------------------------------------------------------------------------
        ' NO LLENAR EL DATA SOURCE CON INDEXOF O INDEXOF COLUMN***********
        cmd_whl.CommandText = "SELECT 0 AS 'move_type_id', '--Todos--' AS 'move_type_name' UNION SELECT move_type_id,move_type_name FROM move_type where move_type_id=4 ORDER BY 2;"
        Dim ds_move_list As DataSet = _GetDataSet(cmd_whl, "ds_move_list")
        With MoveTypeCB
            .DataSource = ds_move_list.Tables(0)
            .DisplayMember = "move_type_name"
            .ValueMember = "move_type_id"
            .SelectedIndex = 1  'stock move
        End With
        CargaProductos()
    End Sub
    Sub CargaProductos()
        Dim cmd_WE_productos_list As New MySqlCommand
        cmd_WE_productos_list.CommandText = "SELECT * from vw_productos_inventario"
        Dim ds_productos_list As DataSet = _GetDataSet(cmd_WE_productos_list, "ds_productos_list")
        LoadProductosListSuggestByProductName(ds_productos_list)
    End Sub
    ''' <summary>
    ''' Each suggestion has the form "Producto *product_id -&gt; Adicional", for example "ABC123 *57
    ''' -&gt; Blue mug". btnAgregar_Click later takes the id back out from between "*" and " -".
    ''' </summary>
    Private Sub LoadProductosListSuggestByProductName(ByVal ds_productos_list As DataSet)
        Dim data_producto As New AutoCompleteStringCollection()
        For i As Integer = 0 To ds_productos_list.Tables(0).Rows.Count - 1
            data_producto.Add(ds_productos_list.Tables(0).Rows(i)("Producto").ToString & " *" & ds_productos_list.Tables(0).Rows(i)("product_id").ToString & " -> " & ds_productos_list.Tables(0).Rows(i)("Adicional").ToString)
            ' Lets the form keep handling messages while a large product list is being built.
            Application.DoEvents()
        Next
        TxtSearchSellerSku.AutoCompleteSource = AutoCompleteSource.CustomSource
        TxtSearchSellerSku.AutoCompleteCustomSource = data_producto
        TxtSearchSellerSku.AutoCompleteMode = AutoCompleteMode.SuggestAppend
    End Sub
    Private Sub btnAgregar_Click(sender As Object, e As EventArgs) Handles btnAgregar.Click
        Dim cmd_product_list As New MySqlCommand
        ' SelectedValue is converted to Integer implicitly, and the '--' placeholder gives 0. This
        ' runs before any validation, so a combo with no selected value fails here.
        Dim source_location_id As Integer = SourceWHCB.SelectedValue.ToString()
        ' Source and destination are always the same location, so a staged move never leaves its
        ' warehouse location.
        Dim destination_location_id As Integer = source_location_id
        Dim Comentarios As String = txtComentarios.Text.Trim
        Dim fecha As String = DateTimePicker1.Value.ToString("yyyy-MM-dd HH:mm:ss")
        '--------------------Validaciones----------------------
        If TxtSearchSellerSku.Text.ToString.Trim = "" Then
            MsgBox("Producto invalido", MsgBoxStyle.Critical, "Error")
            TxtSearchSellerSku.Focus()
            Exit Sub
        End If
        If source_location_id < 1 Then
            MsgBox("Origen invalido", MsgBoxStyle.Critical, "Error")
            SourceWHCB.Focus()
            Exit Sub
        End If
        If txtTotal.Text.ToString.Trim = "" Then
            MsgBox("Cantidad Invalida", MsgBoxStyle.Critical, "Error")
            txtTotal.Focus()
            Exit Sub
        End If
        If DateTimePicker1.Text.ToString.Trim = "" Then
            MsgBox("Fecha Invalida", MsgBoxStyle.Critical, "Error")
            DateTimePicker1.Focus()
            Exit Sub
        End If
        If txtComentarios.Text.ToString.Trim = "" Then
            MsgBox("Comentario Invalido", MsgBoxStyle.Critical, "Error")
            txtComentarios.Focus()
            Exit Sub
        End If
        '--------------------Validaciones----------------------
        '-----------------SELECCIONAR PRODUCTO----------------
        Dim productoID As String = _ScrapBetween(TxtSearchSellerSku.Text, "*", " -")
        If productoID = "" Then
            MsgBox("Producto invalido", MsgBoxStyle.Critical, "Error")
            TxtSearchSellerSku.Focus()
            Exit Sub
        End If
        ' A lookup by id confirms the product still exists and supplies the seller SKU shown in
        ' the grid.
        Dim data2 As DataSet = buscarProducto(productoID)
        Dim fila_fac As Integer = data2.Tables(0).Rows.Count
        Dim totalrecibir As String = txtTotal.Text
        If fila_fac <= 0 Then
            MsgBox("Producto invalido", MsgBoxStyle.Critical, "Error")
            TxtSearchSellerSku.Focus()
            Exit Sub
        End If
        Dim sku As String = data2.Tables(0).Rows(0)("producto") ''sku
        Dim cantidad As Integer
        ' TryParse rejects non-numeric or out-of-range text. It accepts a leading sign, so the
        ' quantity keeps whatever sign was typed.
        If totalrecibir = "" Or Not Integer.TryParse(totalrecibir.ToString.Trim, cantidad) Then
            MsgBox("Total invalido", MsgBoxStyle.Critical, "Error")
            txtTotal.Focus()
            Exit Sub
        End If
        ' Normalizes the stored quantity, for example " 007 " becomes "7".
        totalrecibir = cantidad.ToString
        '-----------------SELECCIONAR PRODUCTO----------------
        '------------------------------------------------
        Dim user As String = MDIParent1.UserID_lbl.Text
        Dim product_id = productoID
        Dim status_id = 2
        Dim origenDescripcion = SourceWHCB.Text

        Dim destinoDescripcion = SourceWHCB.Text
        Dim move_type_id = 4
        Dim movimiento = MoveTypeCB.Text
        ' The order must match the grid's column order: user, product, SKU, source id and text,
        ' destination id and text, status, move type id and text, quantity, date, comments.
        ' btnGuardar_Click reads these cells back by column name.
        Dim arr() As String = {user, product_id, sku, source_location_id, origenDescripcion, destination_location_id, destinoDescripcion, status_id, move_type_id, movimiento, totalrecibir, fecha, Comentarios}
        DataGridView1.Rows.Add(arr)
        LimpiaCaptura()
    End Sub
    ''' <summary>
    ''' The id is passed as a parameter, so the parsed text never becomes part of the SQL.
    ''' </summary>
    Public Function buscarProducto(product_id) As DataSet
        Dim cmd_product_list As New MySqlCommand
        cmd_product_list.CommandText = "SELECT a.product_id, seller_sku as producto, product_name as adicional, a.codebar  FROM product as a where product_id=@product_id"
        cmd_product_list.Parameters.AddWithValue("@product_id", product_id)
        Dim ds_product_list As DataSet = _GetDataSet(cmd_product_list, "ds_product_list")
        Return ds_product_list
    End Function
    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Dim result As DialogResult = MessageBox.Show("Desea guardar los cambios?", "Cancelar", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If result = DialogResult.Yes Then
            ' Saving with no staged rows returns early. The message's answer is not used.
            Dim rowCount As Integer = DataGridView1.Rows.Count
            If rowCount <= 0 Then
                MessageBox.Show("No se ha agregado ningun registro", "Cancelar", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                TxtSearchSellerSku.Focus()
                Exit Sub
            End If
            Dim user_id As Integer
            Dim product_id As Integer
            Dim source_location_id As Integer
            Dim destination_location_id As Integer
            Dim status_id As Integer
            Dim move_type_id As Integer
            Dim quantity As Integer
            Dim date_created As String
            Dim comments As String
            ' Each grid row becomes its own INSERT through _addStockMoveRow, in grid order. The
            ' values are converted back to Integer from the cells named as the columns.
            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                user_id = DataGridView1.Rows(i).Cells("user_id").Value
                product_id = DataGridView1.Rows(i).Cells("product_id").Value
                source_location_id = DataGridView1.Rows(i).Cells("source_location_id").Value
                ' The destination is taken from the source cell again rather than from the grid's
                ' destination column, which holds the same value anyway.
                destination_location_id = source_location_id
                status_id = DataGridView1.Rows(i).Cells("status_id").Value
                move_type_id = DataGridView1.Rows(i).Cells("move_type_id").Value
                quantity = DataGridView1.Rows(i).Cells("quantity").Value
                date_created = DataGridView1.Rows(i).Cells("date_created").Value
                comments = DataGridView1.Rows(i).Cells("comments").Value
                _addStockMoveRow(user_id, product_id, source_location_id, destination_location_id, status_id, move_type_id, quantity, date_created, comments)
            Next
            MessageBox.Show("Registros guardados Exitosamente!!!", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            LimpiaCaptura()
            ' The grid is cleared only after the loop has passed every row, so rows stay staged
            ' until all of their inserts have been made.
            DataGridView1.Rows.Clear()
        Else
            ' Answering No only clears the input boxes; staged rows stay in the grid for a later
            ' save.
            LimpiaCaptura()
        End If
    End Sub

    ''' <summary>
    ''' Every value is bound as a named parameter, so the comment text and date string reach the
    ''' database unchanged. fecha arrives in the "yyyy-MM-dd HH:mm:ss" form built in
    ''' btnAgregar_Click.
    ''' </summary>
    Public Sub _addStockMoveRow(user As Object, product_id As Object, origen As Object, destino As Object, status_id As Object, move_type_id As Object, quantity As Object, fecha As Object, comentarios As Object)
        Dim cmd As New MySqlCommand("INSERT INTO stock_move (user_id, product_id, source_location_id, destination_location_id, status_id, move_type_id, quantity, date_created, comments) " &
                                    "VALUES (@user_id, @product_id, @source_location_id, @destination_location_id, @status_id, @move_type_id, @quantity, @date_created, @comments)")
        cmd.Parameters.AddWithValue("@user_id", user)
        cmd.Parameters.AddWithValue("@product_id", product_id)
        cmd.Parameters.AddWithValue("@source_location_id", origen)
        cmd.Parameters.AddWithValue("@destination_location_id", destino)
        cmd.Parameters.AddWithValue("@status_id", status_id)
        cmd.Parameters.AddWithValue("@move_type_id", move_type_id)
        cmd.Parameters.AddWithValue("@quantity", quantity)
        cmd.Parameters.AddWithValue("@date_created", fecha)
        cmd.Parameters.AddWithValue("@comments", comentarios)
        _InsertUpdateData(cmd)
    End Sub
    ''' <summary>
    ''' Clears only the product, quantity and comment inputs. The location, move type and date are
    ''' kept, so several products can be staged for the same location in a row.
    ''' </summary>
    Sub LimpiaCaptura()
        TxtSearchSellerSku.Text = ""
        txtTotal.Text = ""
        txtComentarios.Text = ""
        TxtSearchSellerSku.Focus()
    End Sub
End Class
