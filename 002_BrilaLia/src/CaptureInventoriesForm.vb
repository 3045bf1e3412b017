' Drives an inventory-count capture screen: cascading pickers choose warehouse, inventory, zone,
' aisle and team, then scanned locations, products and quantities are collected in a grid and
' saved as a header plus one row per line. Picking a warehouse fills inventories, which triggers
' loading zones, which triggers loading aisles. Each picker's SelectedValueChanged handler feeds
' the next one. The Iniciar button validates the header, locks it and loads location suggestions.
' After that, Enter or Tab moves the user from location to product to total, and each step checks
' its input against the database. Two radio buttons switch between a new count and a correction,
' which relaxes validation and the location filters.
Imports MerchantBLL
Imports MerchantBLL_WinForm
Imports MySqlConnector
Imports Telerik.WinControls
Imports Telerik.WinControls.Data
''' <summary>
''' Every query goes through ModelMain._GetDataSet, and callers read only Tables(0) of the result.
''' Each picker query UNIONs a placeholder row with value 0 and the text '--Elija una opcion--', and
''' the validation code tests for that value.
''' </summary>
Public Class CaptureInventoriesForm
    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles lblseleccioninventario.Click

    End Sub

    ''' <summary>
    ''' Runs once when the form opens. The capture group stays disabled until btnIniciar_Click
    ''' succeeds. Setting SelectedIndex on the warehouse picker starts the cascade that fills the
    ''' inventory, zone and aisle pickers.
    ''' </summary>
    Private Sub CaptureInventoriesForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        GrupoCaptura.Enabled = False
        Me.MdiParent = MDIParent1

        Dim ocmd As New MySqlCommand
        Dim ds As DataSet
        ' Only warehouse 11 is listed. ORDER BY 2 sorts by name with the placeholder row mixed in,
        ' so the index chosen below depends on where the placeholder sorts.
        ocmd.CommandText = "SELECT 0 as 'Warehouse_Id', '--Elija una opcion--' as 'warehouse_name' UNION SELECT Warehouse_Id, warehouse_name FROM warehouse WHERE warehouse_id in (11) and active = 1 ORDER BY 2"
        ds = ModelMain._GetDataSet(ocmd, "ds_almacenes")

        With cbAlmacenes
            .DataSource = ds.Tables(0)
            .DisplayMember = "warehouse_name"
            .ValueMember = "Warehouse_Id"
            ' Selecting index 1 instead of the placeholder at 0 fires
            ' cbAlmacenes_SelectedValueChanged, which loads the inventories for that warehouse
            ' right away.
            .SelectedIndex = 1
        End With

        ocmd.CommandText = "SELECT 0 as 'teamId', '--Elija una opcion--' as 'name' UNION SELECT teamId, name FROM inventories_teams WHERE active = 1 ORDER BY 2"
        Dim ds_teams As DataSet
        ds_teams = ModelMain._GetDataSet(ocmd, "ds_equipos")

        With cbEquipos
            .DataSource = ds_teams.Tables(0)
            .DisplayMember = "name"
            .ValueMember = "teamId"
            ' The team picker starts on index 0, which is the placeholder row unless another name
            ' sorts before it. The user must choose a team before btnIniciar_Click accepts a new
            ' count.
            .SelectedIndex = 0
        End With

        ' Builds the product autocomplete list once at load. It comes from the full
        ' vw_productos_inventario view and does not depend on any picker.
        CargaProductos()


    End Sub

    ''' <summary>
    ''' Reloads the inventory picker from the selected warehouse. Setting SelectedIndex = 1 at the
    ''' end fires cbInventarios_SelectedValueChanged, which continues the cascade to zones.
    ''' </summary>
    Private Sub cbAlmacenes_SelectedValueChanged(sender As Object, e As EventArgs) Handles cbAlmacenes.SelectedValueChanged
        Me.MdiParent = MDIParent1

        Dim ocmd As New MySqlCommand
        Dim ds As DataSet

        ' While a DataSource is being bound, SelectedValue can be the bound row object itself, and
        ' its ToString is the type name. Running the query with that text would be meaningless, so
        ' the handler skips it.
        If cbAlmacenes.SelectedValue.ToString = "System.Data.DataRowView" Then
            'No hacer nada
        Else
            'Traer los inventarios
            ocmd.CommandText = "SELECT 0 as 'inventoryId', '--Elija una opcion--' as 'name' UNION SELECT inventoryId, name FROM inventories WHERE active = 1 and warehouse_id = @warehouse_id  ORDER BY 2"
            ' The warehouse id is sent as a string parameter. The same UNION-with-placeholder
            ' pattern is used so that 0 always means "nothing chosen".
            ocmd.Parameters.AddWithValue("@warehouse_id", cbAlmacenes.SelectedValue.ToString)
            ds = ModelMain._GetDataSet(ocmd, "ds_inventarios")
            With cbInventarios
                .DataSource = ds.Tables(0)
                .DisplayMember = "name"
                .ValueMember = "inventoryId"
                .SelectedIndex = 1
            End With

        End If
    End Sub

    ''' <summary>
    ''' Fires when the inventory changes, but the zone query filters only on the selected warehouse.
    ''' The chosen inventory does not narrow the zones.
    ''' </summary>
    Private Sub cbInventarios_SelectedValueChanged(sender As Object, e As EventArgs) Handles cbInventarios.SelectedValueChanged
        Me.MdiParent = MDIParent1

        Dim ocmd As New MySqlCommand
        Dim ds As DataSet

        ' Tests the warehouse picker, not the inventory picker, for the binding-in-progress row
        ' object, because the warehouse value is the only input to the zone query.
        If cbAlmacenes.SelectedValue.ToString = "System.Data.DataRowView" Then
            'No hacer nada
        Else
            'Traer las Zonas
            ocmd.CommandText = "SELECT 0 as 'ZoneId', '--Elija una opcion--' as 'Zona' UNION SELECT distinct a.zoneid as zoneid, b.Zone_name as Zona FROM inventories_locations_sydarex as a inner join inventories_warehouse_zone as b on a.warehouse_id =b.warehouse_id and a.ZoneId=b.ZoneId WHERE active = 1 and a.warehouse_id = @warehouse_id  ORDER BY 2"
            ocmd.Parameters.AddWithValue("@warehouse_id", cbAlmacenes.SelectedValue.ToString)
            ds = ModelMain._GetDataSet(ocmd, "ds_zonas")
            With cbZonas
                .DataSource = ds.Tables(0)
                .DisplayMember = "Zona"
                .ValueMember = "ZoneID"
                ' Selecting index 1 fires cbZonas_SelectedValueChanged, so the aisle picker is
                ' refreshed after every zone load.
                .SelectedIndex = 1
            End With
        End If
    End Sub

    ''' <summary>
    ''' Fills the aisle picker for the selected zone. It is the last step of the cascade and sets no
    ''' SelectedIndex, so it starts nothing further.
    ''' </summary>
    Private Sub cbZonas_SelectedValueChanged(sender As Object, e As EventArgs) Handles cbZonas.SelectedValueChanged
        Me.MdiParent = MDIParent1

        Dim ocmd As New MySqlCommand
        Dim ds As DataSet
        Dim seleccion As String

        ' When no zone is selected, seleccion becomes "0". The query then looks for zone 0, which
        ' normally returns only the placeholder row.
        If IsNothing(cbZonas.SelectedValue) Then
            seleccion = 0
        Else
            seleccion = cbZonas.SelectedValue.ToString
        End If

        If seleccion = "System.Data.DataRowView" Then
            'No hacer nada
        Else
            'Traer los pasillos
            ocmd.CommandText = "SELECT 0 as 'PasilloID', '--Elija una opcion--' as 'Pasillo' UNION SELECT Pasillo as PasilloId, Pasillo as Pasillo FROM inventories_locations_sydarex as a inner join inventories_warehouse_zone as b on a.warehouse_id =b.warehouse_id and a.ZoneId=b.ZoneId WHERE a.zoneid = @zoneid and a.estatus=1 and active = 1 ORDER BY 2"
            ocmd.Parameters.AddWithValue("@zoneid", seleccion)
            ds = ModelMain._GetDataSet(ocmd, "ds_pasillos")
            With cbPasillos
                .DataSource = ds.Tables(0)
                .DisplayMember = "Pasillo"
                .ValueMember = "PasilloID"
            End With
        End If
    End Sub

    ''' <summary>
    ''' Validates the header fields in order and stops at the first failure, moving focus to the
    ''' offending control. On success it locks the header, loads the location suggestions and
    ''' enables capture.
    ''' </summary>
    Private Sub btnIniciar_Click(sender As Object, e As EventArgs) Handles btnIniciar.Click
        'Validaciones
        '1.- Almacen seleccionado Diferrente de 0
        If Not IsNothing(cbAlmacenes.SelectedValue) Then
            ' SelectedValue text is compared to the number 0, so the placeholder row's value 0 is
            ' rejected here.
            If Not cbAlmacenes.SelectedValue.ToString = 0 Then
            Else
                MessageBox.Show("Debe seleccionar un almacen", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                cbAlmacenes.Select()
                Exit Sub
            End If
        Else
            MessageBox.Show("Debe seleccionar un almacen", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            cbAlmacenes.Select()
            Exit Sub
        End If

        '2.- Inventario Seleccionado Diferrente de 0 
        If Not IsNothing(cbInventarios.SelectedValue) Then
            If Not cbInventarios.SelectedValue.ToString = 0 Then
            Else
                MessageBox.Show("Debe seleccionar un inventario", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                cbInventarios.Select()
                Exit Sub
            End If
        End If

        '3.- Zona Seleccionado Diferrente de 0 
        If Not IsNothing(cbZonas.SelectedValue) Then
            ' A zone of 0 is rejected only when OpcionNuevo is checked. In correction mode any
            ' zone, including the placeholder, passes.
            If Not (cbZonas.SelectedValue.ToString = 0 And OpcionNuevo.Checked) Then
            Else
                MessageBox.Show("Debe seleccionar una zona", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                cbInventarios.Select()
                Exit Sub
            End If
        End If

        '4.- Pasillo Seleccioado Diferrente de 0
        If Not IsNothing(cbPasillos.SelectedValue) And OpcionNuevo.Checked Then
            Dim varpasillo As String
            varpasillo = cbPasillos.SelectedValue.ToString
            If varpasillo = "" Or varpasillo = "0" Or varpasillo = "--Elija una opcion--" Then
                MessageBox.Show("Debe seleccionar un pasillo", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                cbPasillos.Select()
                Exit Sub
            End If
        End If

        '5.- EquipoSeleccioado Diferrente de 0
        If Not IsNothing(cbEquipos.SelectedValue) And OpcionNuevo.Checked Then
            If Not (cbEquipos.SelectedValue.ToString = 0 Or cbEquipos.SelectedValue.ToString = "--Elija una opcion--") Then
            Else
                MessageBox.Show("Debe seleccionar un equipo", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                cbEquipos.Select()
                Exit Sub
            End If
        End If

        '6.- Que tenga capturado el Nomero de Folio
        Dim folio As Integer
        Dim conteo As Integer
        ' Both folio and conteo must parse as Integer. For example, "12" passes while "12a" or
        ' "1.5" fails. In correction mode both hold "0" from Deshabilita_controles_correcion, so
        ' they pass.
        If txtFolio.Text.ToString.Trim = "" Or Not Integer.TryParse(txtFolio.Text.ToString.Trim, folio) Then
            MessageBox.Show("Debe introducir el numero de Folio", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtFolio.Focus()
            Exit Sub
        End If

        '7.- Que tenga capturado el numero de conteo
        If txtConteo.Text.ToString.Trim = "" Or Not Integer.TryParse(txtConteo.Text.ToString.Trim, conteo) Then
            MessageBox.Show("Debe introducir el numero de Conteo", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtConteo.Focus()
            Exit Sub
        End If

        'Empezar a cargar las ubicaciones segun el recorrido
        lblespere.Visible = True
        lblespere.Text = "ESPERA!!! ... ESTAMOS CARGANDO LAS UBICACIONES Y LOS PRODUCTOS"
        lblespere.ForeColor = Color.Red
        ' Lets the red waiting message paint before the blocking database load in
        ' CargaUbicaciones.
        Application.DoEvents()
        ' The header controls are locked for the rest of the capture so the values read by the
        ' save and lookup handlers cannot change mid-count. Cancel or save re-enables some of
        ' them.
        DeshabilitaControles()
        CargaUbicaciones()
        GrupoCaptura.Enabled = True
        lblespere.ForeColor = Color.DarkGreen
        lblespere.Text = " YA PUEDES CAPTURAR !!!"
        txtUbicacion.Focus()

    End Sub
    ''' <summary>
    ''' Loads the location autocomplete list. A new count narrows it to the selected warehouse, zone
    ''' and aisle. A correction lists every active location in the warehouse.
    ''' </summary>
    Sub CargaUbicaciones()

        Dim ocmd As New MySqlCommand
        Dim ds As DataSet

        If OpcionNuevo.Checked Then
            'Mandar las ubicaciones
            ocmd.CommandText = "select location from inventories_locations_sydarex where warehouse_id=@warehouse_id and ZoneId=@zoneid and pasillo=@pasillo and estatus=1"
            ' The parameters come straight from the pickers' SelectedValue, so btnIniciar_Click
            ' must have run its checks first, or a null SelectedValue would throw here.
            ocmd.Parameters.AddWithValue("@warehouse_id", cbAlmacenes.SelectedValue.ToString)
            ocmd.Parameters.AddWithValue("@zoneid", cbZonas.SelectedValue.ToString)
            ocmd.Parameters.AddWithValue("@pasillo", cbPasillos.SelectedValue.ToString)
            ds = ModelMain._GetDataSet(ocmd, "ds_ubicaciones_list")

            LoadUbicaionesListSuggest(ds)
        Else
            'Mandar las ubicaciones
            ocmd.CommandText = "select location from inventories_locations_sydarex where warehouse_id=@warehouse_id and estatus=1"
            ocmd.Parameters.AddWithValue("@warehouse_id", cbAlmacenes.SelectedValue.ToString)
            ds = ModelMain._GetDataSet(ocmd, "ds_ubicaciones_list")

            LoadUbicaionesListSuggest(ds)
        End If

    End Sub

    ''' <summary>
    ''' Looks up at most one active location and returns the DataSet to the key handlers, which
    ''' treat an empty table as "invalid location". The parameters are untyped, so whatever the
    ''' caller passes, such as a warehouse Integer or aisle String, is sent as is.
    ''' </summary>
    Function buscarUbicaciones(warehouse_id, zoneid, pasillo, ubicacion) As DataSet

        Dim ocmd As New MySqlCommand
        Dim ds As DataSet

        If OpcionNuevo.Checked Then
            'Mandar las ubicaciones
            ocmd.CommandText = "select inventoriers_locations_Id, location from inventories_locations_sydarex where warehouse_id=@warehouse_id and ZoneId=@zoneid and pasillo=@pasillo and (location= @ubicacion or inventoriers_locations_Id=@ubicacion) and estatus=1 limit 1"
            ocmd.Parameters.AddWithValue("@warehouse_id", warehouse_id)
            ocmd.Parameters.AddWithValue("@zoneid", zoneid)
            ocmd.Parameters.AddWithValue("@pasillo", pasillo)
            ocmd.Parameters.AddWithValue("@ubicacion", ubicacion)
            ds = ModelMain._GetDataSet(ocmd, "ds_ubicaciones_list")
            Return ds
        Else
            'Mandar las ubicaciones
            ocmd.CommandText = "select inventoriers_locations_Id, location from inventories_locations_sydarex where warehouse_id=@warehouse_id and location= @ubicacion  and estatus=1 limit 1"
            ocmd.Parameters.AddWithValue("@warehouse_id", warehouse_id)
            ocmd.Parameters.AddWithValue("@ubicacion", ubicacion)
            ds = ModelMain._GetDataSet(ocmd, "ds_ubicaciones_list")
            Return ds
        End If

    End Function
    ''' <summary>
    ''' Looks up a product by product_id and exposes seller_sku as "producto" and product_name as
    ''' "adicional". These are the names the grid row and the suggestion text read.
    ''' </summary>
    Function buscarProducto(product_id) As DataSet

        Dim ocmd As New MySqlCommand
        Dim ds As DataSet


        ocmd.CommandText = "SELECT a.product_id, seller_sku as producto, product_name as adicional, a.codebar  FROM product as a where product_id=@product_id"
        ocmd.Parameters.AddWithValue("@product_id", product_id)
        ds = ModelMain._GetDataSet(ocmd, "ds_product_list")
        Return ds

    End Function
    ''' <summary>
    ''' Looks up a product by exact barcode. LIMIT 1 picks an arbitrary match if several products
    ''' share the barcode.
    ''' </summary>
    Function buscarProductobyCodebar(Codebar) As DataSet

        Dim ocmd As New MySqlCommand
        Dim ds As DataSet


        ocmd.CommandText = "SELECT a.product_id, seller_sku as producto, product_name as adicional, a.codebar  FROM product as a where codebar=@codebar limit 1"
        ocmd.Parameters.AddWithValue("@codebar", Codebar)
        ds = ModelMain._GetDataSet(ocmd, "ds_product_list")
        Return ds

    End Function


    ''' <summary>
    ''' Rebuilds the location autocomplete from scratch with one entry per row's "location" value.
    ''' Suggest mode shows a drop-down without completing the text inline.
    ''' </summary>
    Private Sub LoadUbicaionesListSuggest(ds_ubicaciones_list As DataSet)
        Dim col As New AutoCompleteStringCollection
        Dim i As Integer

        For i = 0 To ds_ubicaciones_list.Tables(0).Rows.Count - 1
            col.Add(ds_ubicaciones_list.Tables(0).Rows(i)("location").ToString())
        Next i

        txtUbicacion.AutoCompleteSource = AutoCompleteSource.CustomSource
        txtUbicacion.AutoCompleteCustomSource = col
        txtUbicacion.AutoCompleteMode = AutoCompleteMode.Suggest
    End Sub

    ''' <summary>
    ''' Loads every product from the inventory view for autocomplete. It reads the columns Producto,
    ''' product_id and Adicional.
    ''' </summary>
    Sub CargaProductos()
        'Mandar los nombres de los productos
        Dim ocmd As New MySqlCommand
        Dim ds As DataSet
        ocmd.CommandText = "SELECT * from vw_productos_inventario"
        ds = ModelMain._GetDataSet(ocmd, "ds_productos_list")

        LoadProductosListSuggestByProductName(ds)

    End Sub

    Private Sub LoadProductosListSuggestByProductName(ds_productos_list As DataSet)
        Dim col As New AutoCompleteStringCollection
        Dim i As Integer

        For i = 0 To ds_productos_list.Tables(0).Rows.Count - 1
            ' Each suggestion has the form "Producto *product_id -> Adicional". For example, "SKU9
            ' *45 -> Mug blue". The " *" and " -" markers are what _ScrapBetween later cuts on to
            ' recover the product_id.
            col.Add(ds_productos_list.Tables(0).Rows(i)("Producto").ToString() & " *" & ds_productos_list.Tables(0).Rows(i)("product_id").ToString() & " -> " & ds_productos_list.Tables(0).Rows(i)("Adicional").ToString())
            ' Yields to the message loop on every row so the form keeps repainting while a large
            ' product list loads.
            Application.DoEvents()
        Next i

        TxtSearchSellerSku.AutoCompleteSource = AutoCompleteSource.CustomSource
        TxtSearchSellerSku.AutoCompleteCustomSource = col
        ' SuggestAppend completes the text inline as well as listing matches. Picking a suggestion
        ' therefore leaves the full "*id ->" text in the box.
        TxtSearchSellerSku.AutoCompleteMode = AutoCompleteMode.SuggestAppend
    End Sub

    ''' <summary>
    ''' Locks every header control and the Iniciar button while a capture is in progress.
    ''' </summary>
    Sub DeshabilitaControles()
        cbAlmacenes.Enabled = False
        cbInventarios.Enabled = False
        cbZonas.Enabled = False
        cbPasillos.Enabled = False
        cbEquipos.Enabled = False
        txtFolio.Enabled = False
        txtConteo.Enabled = False
        txtComentarios.Enabled = False
        btnIniciar.Enabled = False
    End Sub

    ''' <summary>
    ''' Runs after cancel or save. The warehouse, inventory and zone pickers stay disabled while the
    ''' aisle, team, folio, count, comment and Iniciar controls are re-enabled.
    ''' </summary>
    Sub HabilitaControles()
        cbAlmacenes.Enabled = False
        cbInventarios.Enabled = False
        cbZonas.Enabled = False
        cbPasillos.Enabled = True
        cbEquipos.Enabled = True
        txtFolio.Enabled = True
        txtConteo.Enabled = True
        txtComentarios.Enabled = True
        btnIniciar.Enabled = True
    End Sub

    ''' <summary>
    ''' Empties the entry boxes and the grid and hides the status label. The total labels are not
    ''' reset here.
    ''' </summary>
    Sub LimpiaCaptura()
        txtUbicacion.Text = ""
        TxtSearchSellerSku.Text = ""
        txtTotal.Text = ""
        dgvCaptura.Rows.Clear()
        lblespere.Visible = False
    End Sub
    ''' <summary>
    ''' After confirmation, unlocks the header and clears the capture. Whether or not the user
    ''' confirms, correction mode re-applies its locked zone, aisle, team, folio and count values.
    ''' </summary>
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Dim result = MessageBox.Show("No sean guardado los cambios, Desea cancelar el proceso de captura?", "Cancelar", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If result = DialogResult.Yes Then
            HabilitaControles()
            GrupoCaptura.Enabled = False
            LimpiaCaptura()
            cbAlmacenes.Select()
        End If
        'Si la correcion esta activvado debe de desactivarse
        If OpcionCorrecion.Checked Then
            Deshabilita_controles_correcion()
        End If
    End Sub

    ''' <summary>
    ''' Saves the capture. A new capture (lblIdCaptura is 0) first writes a header through
    ''' ModelCapture._addCaptureHeader, whose returned id links each grid row written by
    ''' _addCaptureRow. A return value of 0 is treated as a failed save.
    ''' </summary>
    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click

        'Deseamos gurdar los cambios 
        '  Si tenemos registros en el grid procedemos a guardar el Nuevo Conteo (si es que tenemos algun registro aplicado en el grid ) que es el folio/conteo seleccionado del combo
        '  Si el usario quiere guradar dos veces el mismo folio/conteo Sistema avise que..
        '    No se capturaron registros antes de la primera vez
        '    No se puede capturar un registro que ya fue capturado
        '  Con esto quiero decir que solo se puede actualizar un conteo vacio ya sea nuevo o vacio porque el sistema lo borro. Para actualizar el folio/conteo debe realizar el proceso de correción
        Dim result As DialogResult
        result = MessageBox.Show("Desea guardar los cambios?", "Cancelar", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If result = DialogResult.Yes Then
            ' Picker values are implicitly converted from their text to Integer. cb_teamId holds
            ' the aisle selection and cb_countedId the team selection, and both go to
            ' _addCaptureHeader in that argument order.
            Dim cb_warehouse, cb_inventory, cb_zone, cb_countedId, cb_user_id, cb_inventories_location_id, cb_product_id As Integer
            Dim cb_teamId, tx_folio, tx_conteo, tx_comentario As String
            Dim rows_grid As Integer
            Dim result_header_capture As Integer
            cb_warehouse = cbAlmacenes.SelectedValue.ToString
            cb_inventory = cbInventarios.SelectedValue.ToString
            cb_zone = cbZonas.SelectedValue.ToString
            cb_teamId = cbPasillos.SelectedValue.ToString
            cb_countedId = cbEquipos.SelectedValue.ToString
            tx_folio = txtFolio.Text.Trim
            tx_conteo = txtConteo.Text.Trim
            tx_comentario = txtComentarios.Text.Trim
            ' The user id is read from a label on the MDI parent and converted from its text to
            ' Integer.
            cb_user_id = MDIParent1.UserID_lbl.Text
            rows_grid = dgvCaptura.Rows.Count
            'Verifica si la captura es Nuev o es Correcion
            If lblIdCaptura.Text = 0 Then
                Dim cb_Total As Integer
                'Es nuevo
                'Verificamos que el conteo tenga registros para ser guardado
                If rows_grid <= 0 Then
                    Dim result2 As DialogResult
                    result2 = MessageBox.Show("No ha capturado ningun registros, desea continuar ?", "Cancelar", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If result2 = DialogResult.Yes Then
                        'Guardar el primer registro con los datos vacios pero con las opciones cargadas para que el conteo sea completo y pueda comprender el conteo vacion
                        result_header_capture = ModelCapture._addCaptureHeader(cb_warehouse, cb_inventory, cb_zone, cb_teamId, cb_countedId, tx_folio, tx_conteo, tx_comentario, cb_user_id)
                        If result_header_capture = 0 Then
                            MessageBox.Show("Ocurrio un error al guardar, favor de avisar al admnistrador del sistema", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                Else
                    'Tomamos las opciones del combo para el encabezado y guardar
                    result_header_capture = ModelCapture._addCaptureHeader(cb_warehouse, cb_inventory, cb_zone, cb_teamId, cb_countedId, tx_folio, tx_conteo, tx_comentario, cb_user_id)
                    If result_header_capture = 0 Then
                        MessageBox.Show("Ocurrio un error al guardar, favor de avisar al admnistrador del sistema", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                    ' Each grid row is written with the header id. Cell values that
                    ' txtTotal_KeyDown added as strings are converted back to Integer here. A
                    ' failed row insert is not checked.
                    For i As Integer = 0 To dgvCaptura.Rows.Count - 1 Step 1
                        cb_inventories_location_id = dgvCaptura.Rows(i).Cells("inventories_location_id").Value
                        cb_product_id = dgvCaptura.Rows(i).Cells("product_id").Value
                        cb_Total = dgvCaptura.Rows(i).Cells("Total").Value

                        ModelCapture._addCaptureRow(result_header_capture, cb_inventories_location_id, cb_product_id, cb_Total, cb_user_id)
                    Next i

                End If
            Else
                'Es actualizar (bajo correción)
            End If


            'Una vez de haber guardado los datos. Habilitas los controles y muestras el Id generado
            HabilitaControles()
            GrupoCaptura.Enabled = False
            LimpiaCaptura()

            MessageBox.Show("Registro guardado Exitosamente!!! con el numero de Captura - ID : " + result_header_capture.ToString, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            'Si la correcion esta activvado debe de desactivarse
            If OpcionCorrecion.Checked Then
                Deshabilita_controles_correcion()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Enter or Tab in the total box commits one capture line. It re-validates the location and
    ''' product against the database, parses the total, adds a grid row and returns focus to the
    ''' location box for the next scan.
    ''' </summary>
    Private Sub txtTotal_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTotal.KeyDown
        'Se ejecuta si se oprimio TAB o ENTER
        If e.KeyCode = Keys.Return Or e.KeyCode = Keys.Tab Then
            Dim ocmd As New MySqlCommand

            Dim cb_warehouse As Integer
            Dim cb_inventory As Integer
            Dim cb_zone As Integer
            Dim cb_pasillo As String
            Dim cb_equipo As Integer
            Dim tx_folio As String
            Dim tx_conteo As String
            Dim tx_comentario As String
            Dim t_Total As String


            cb_warehouse = cbAlmacenes.SelectedValue.ToString
            cb_inventory = cbInventarios.SelectedValue.ToString
            cb_zone = cbZonas.SelectedValue.ToString
            cb_pasillo = cbPasillos.SelectedValue.ToString
            cb_equipo = cbEquipos.SelectedValue.ToString
            tx_folio = txtFolio.Text.Trim
            tx_conteo = txtConteo.Text.Trim
            tx_comentario = txtComentarios.Text.Trim

            'Validar que la Ubicacion exista
            If txtUbicacion.Text.ToString.Trim = "" Then
                MsgBox("Ubicacion invalida", vbCritical, Title:="Sin resultados")
                txtUbicacion.Focus()

                Exit Sub
            End If

            If TxtSearchSellerSku.Text.ToString.Trim = "" Then
                MsgBox("Producto invalido", vbCritical, Title:="Sin resultados")
                TxtSearchSellerSku.Focus()

                Exit Sub
            End If

            If txtTotal.Text.ToString.Trim = "" Then
                MsgBox("Total invalido", vbCritical, Title:="Sin resultados")
                txtTotal.Focus()

                Exit Sub
            End If

            'Obtener los datos del Producto
            Dim str_codigo_barras As String
            ' Recovers the product_id from the suggestion text. For "SKU9 *45 -> Mug", the text
            ' between "*" and " -" is "45". Plain typed text without those markers yields "" and
            ' is rejected.
            str_codigo_barras = ModelMain._ScrapBetween(TxtSearchSellerSku.Text, "*", " -")

            If str_codigo_barras = "" Then
                MsgBox("Producto invalido", vbCritical, Title:="Sin resultados")
                TxtSearchSellerSku.Focus()
                Exit Sub
            End If

            ' The location is looked up again rather than trusting what txtUbicacion_KeyDown
            ' accepted, because the text may have been edited since.
            Dim ds_Ubicacion As DataSet = buscarUbicaciones(cb_warehouse, cb_zone, cb_pasillo, txtUbicacion.Text.Trim())
            Dim ds_Producto As DataSet = buscarProducto(str_codigo_barras)

            Dim result As Integer = ds_Ubicacion.Tables(0).Rows.Count
            Dim result_2 As Integer = ds_Producto.Tables(0).Rows.Count

            t_Total = txtTotal.Text

            'Validar que tenga datos para agregar total
            If result <= 0 Then
                MsgBox("Ubicacion invalida", vbCritical, Title:="Sin resultados")
                txtUbicacion.Focus()
                Exit Sub
            End If
            If result_2 <= 0 Then
                MsgBox("Producto invalido", vbCritical, Title:="Sin resultados")
                TxtSearchSellerSku.Focus()
                Exit Sub
            End If

            Dim total_valor As Integer
            ' Only whole numbers are accepted. For example, "7" passes, while "7.5" or "siete"
            ' fail. The value is then rewritten in normalized form, so "007" becomes "7".
            If t_Total = "" Or Not Integer.TryParse(t_Total.ToString.Trim, total_valor) Then
                MsgBox("Total invalido", vbCritical, Title:="Sin resultados")
                txtTotal.Focus()
                Exit Sub
            End If
            t_Total = total_valor.ToString


            ' The six values must match the grid's column order: location id, location, product
            ' id, product, additional text, total. The cells named inventories_location_id,
            ' product_id and Total are later read by name when saving and totalling.
            Dim row() As String = {ds_Ubicacion.Tables(0).Rows(0)("inventoriers_locations_Id"), ds_Ubicacion.Tables(0).Rows(0)("location"), ds_Producto.Tables(0).Rows(0)("product_id"), ds_Producto.Tables(0).Rows(0)("producto"), ds_Producto.Tables(0).Rows(0)("adicional"), t_Total}

            dgvCaptura.Rows.Add(row)
            ActualizaCifrasDeControl()

            txtUbicacion.Text = ""
            TxtSearchSellerSku.Text = ""
            txtTotal.Text = ""
            txtUbicacion.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Recounts the grid from scratch instead of adjusting running totals, so it stays correct
    ''' after rows are added or deleted. For example, rows with totals 3 and 5 show "Total de
    ''' registros : 2" and "Total de piezas : 8".
    ''' </summary>
    Sub ActualizaCifrasDeControl()
        lblTotalRegistros.Text = 0
        lblTotalPiezas.Text = 0
        Dim t_Reg As Integer = 0
        Dim t_Piezas As Integer = 0
        For i As Integer = 0 To dgvCaptura.Rows.Count - 1 Step 1
            Dim Total As Integer
            Total = dgvCaptura.Rows(i).Cells("Total").Value
            t_Reg = t_Reg + 1
            t_Piezas = t_Piezas + Total

        Next i

        lblTotalRegistros.Text = "Total de registros : " + t_Reg.ToString
        lblTotalPiezas.Text = "Total de piezas : " + t_Piezas.ToString

    End Sub

    ''' <summary>
    ''' Delete removes the current grid row only after confirmation. Handled = True stops the grid's
    ''' own delete handling, and the totals are recounted afterwards.
    ''' </summary>
    Private Sub dgvCaptura_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvCaptura.KeyDown
        If e.KeyCode = Keys.Delete Then
            e.Handled = True
            Dim result As DialogResult = MessageBox.Show("Desea eliminar el registro?", "Cancelar", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If result = DialogResult.Yes AndAlso DirectCast(sender, DataGridView).CurrentRow IsNot Nothing Then
                Dim rowIndex As Integer = DirectCast(sender, DataGridView).CurrentRow.Index
                dgvCaptura.Rows.RemoveAt(rowIndex)
                ActualizaCifrasDeControl()
            End If
        End If
    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub

    ''' <summary>
    ''' Choosing a new count re-enables zone, aisle, team, folio, count and comment and clears their
    ''' text so they must be filled in.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles OpcionNuevo.CheckedChanged
        If OpcionNuevo.Checked = True Then
            'Habilita los controles obligatorios
            Habilita_controles_correcion()
        End If
    End Sub

    ''' <summary>
    ''' Choosing a correction locks those controls and fills folio and count with "0" and the
    ''' comment with "Correción", which lets the integer checks in btnIniciar_Click pass without
    ''' input.
    ''' </summary>
    Private Sub OpcionCorrecion_CheckedChanged(sender As Object, e As EventArgs) Handles OpcionCorrecion.CheckedChanged
        If OpcionCorrecion.Checked = True Then
            'Deshabilita los controles
            Deshabilita_controles_correcion()
        End If
    End Sub

    ''' <summary>
    ''' Also called after cancel or save so that the fixed correction values are restored whenever
    ''' correction mode stays selected.
    ''' </summary>
    Sub Deshabilita_controles_correcion()
        cbZonas.Enabled = False
        cbPasillos.Enabled = False
        cbEquipos.Enabled = False
        txtFolio.Text = 0
        txtConteo.Text = 0
        txtComentarios.Text = "Correción"
        txtFolio.Enabled = False
        txtConteo.Enabled = False
        txtComentarios.Enabled = False
    End Sub

    Sub Habilita_controles_correcion()
        cbZonas.Enabled = True
        cbPasillos.Enabled = True
        cbEquipos.Enabled = True
        txtFolio.Text = ""
        txtConteo.Text = ""
        txtComentarios.Text = ""
        txtFolio.Enabled = True
        txtConteo.Enabled = True
        txtComentarios.Enabled = True
    End Sub

    Private Sub cbAlmacenes_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cbAlmacenes.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Enter or Tab in the location box checks the location through buscarUbicaciones. On success
    ''' it replaces the text with the stored location name and moves focus to the product box. In a
    ''' new count, typing a location id is therefore shown as its name.
    ''' </summary>
    Private Sub txtUbicacion_KeyDown(sender As Object, e As KeyEventArgs) Handles txtUbicacion.KeyDown
        'Mostart la descripcion de la ubicasion

        'Se ejecuta si se oprimio TAB o ENTER
        If e.KeyCode = Keys.Return Or e.KeyCode = Keys.Tab Then

            Dim ocmd As New MySqlCommand

            Dim cb_warehouse As Integer
            Dim cb_inventory As Integer
            Dim cb_zone As Integer
            Dim cb_pasillo As String
            Dim cb_equipo As Integer
            Dim tx_folio As String
            Dim tx_conteo As String
            Dim tx_comentario As String

            cb_warehouse = cbAlmacenes.SelectedValue.ToString
            cb_inventory = cbInventarios.SelectedValue.ToString
            cb_zone = cbZonas.SelectedValue.ToString
            cb_pasillo = cbPasillos.SelectedValue.ToString
            cb_equipo = cbEquipos.SelectedValue.ToString
            tx_folio = txtFolio.Text.Trim
            tx_conteo = txtConteo.Text.Trim
            tx_comentario = txtComentarios.Text.Trim


            'Validar que la Ubicacion exista
            If txtUbicacion.Text.ToString.Trim = "" Then
                MsgBox("Ubicacion invalida", vbCritical, Title:="Sin resultados")
                txtUbicacion.Focus()

                Exit Sub
            End If

            Dim ds_Ubicacion As DataSet = buscarUbicaciones(cb_warehouse, cb_zone, cb_pasillo, txtUbicacion.Text.Trim())

            Dim result As Integer

            ' Reading Rows(0) of an empty table throws. The catch turns a missing location, or any
            ' lookup failure, into result 0, which clears the box and asks for the location again.
            Try
                result = ds_Ubicacion.Tables(0).Rows.Count
                txtUbicacion.Text = ds_Ubicacion.Tables(0).Rows(0)("location")
            Catch ex As Exception
                result = 0
            End Try

            'Validar que tenga datos
            If result <= 0 Then
                MsgBox("Ubicacion invalida", vbCritical, Title:="Sin resultados")
                txtUbicacion.Text = ""
                txtUbicacion.Focus()
                Exit Sub
            End If

            TxtSearchSellerSku.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Resolves the product box in two passes. First it treats the text as a barcode. If that
    ''' fails, it extracts the product_id between "*" and " -" and looks it up directly. Either way,
    ''' success rewrites the text into the "Producto *id -&gt; Adicional" form that txtTotal_KeyDown
    ''' expects.
    ''' </summary>
    Private Sub TxtSearchSellerSku_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtSearchSellerSku.KeyDown
        If e.KeyCode = Keys.Return Or e.KeyCode = Keys.Tab Or e.KeyCode = Keys.Tab Then

            Dim ocmd As New MySqlCommand

            Dim cb_warehouse As Integer
            Dim cb_inventory As Integer
            Dim cb_zone As Integer
            Dim cb_pasillo As String
            Dim cb_equipo As Integer
            Dim tx_folio As String
            Dim tx_conteo As String
            Dim tx_comentario As String
            Dim t_sell_sku As String


            cb_warehouse = cbAlmacenes.SelectedValue.ToString
            cb_inventory = cbInventarios.SelectedValue.ToString
            cb_zone = cbZonas.SelectedValue.ToString
            cb_pasillo = cbPasillos.SelectedValue.ToString
            cb_equipo = cbEquipos.SelectedValue.ToString
            tx_folio = txtFolio.Text.Trim
            tx_conteo = txtConteo.Text.Trim
            tx_comentario = txtComentarios.Text.Trim

            If TxtSearchSellerSku.Text.ToString.Trim = "" Then
                MsgBox("Producto invalido", vbCritical, Title:="Sin resultados")
                TxtSearchSellerSku.Focus()

                Exit Sub
            End If

            ' A scanned barcode such as "7501234567890" that matches a product turns the box into,
            ' for example, "SKU9 *45 -> Mug". Text chosen from the autocomplete fails this lookup
            ' and falls through to the id search.
            Dim ds_Producto As DataSet = buscarProductobyCodebar(TxtSearchSellerSku.Text)
            'Obtener los datos del Producto si la busqueda del ean13 da vacio busca la codigo de producto scrapeado
            Dim result_2 As Integer
            Try
                result_2 = ds_Producto.Tables(0).Rows.Count
                TxtSearchSellerSku.Text = ds_Producto.Tables(0).Rows(0)("Producto").ToString + " *" + ds_Producto.Tables(0).Rows(0)("product_id").ToString + " -> " + ds_Producto.Tables(0).Rows(0)("Adicional").ToString
            Catch ex As Exception
                result_2 = 0
            End Try

            ' The fallback runs only when the barcode lookup found nothing or threw. A missing "*"
            ' or " -" marker means the text is neither a known barcode nor a suggestion, and it is
            ' rejected.
            If result_2 = 0 Then
                Dim str_codigo_barras As String
                str_codigo_barras = ModelMain._ScrapBetween(TxtSearchSellerSku.Text, "*", " -")

                If str_codigo_barras = "" Then
                    MsgBox("Producto invalido", vbCritical, Title:="Sin resultados")
                    TxtSearchSellerSku.Focus()
                    Exit Sub
                End If

                Try
                    ds_Producto = buscarProducto(str_codigo_barras)
                    result_2 = ds_Producto.Tables(0).Rows.Count
                    TxtSearchSellerSku.Text = ds_Producto.Tables(0).Rows(0)("Producto").ToString + " *" + ds_Producto.Tables(0).Rows(0)("product_id").ToString + " -> " + ds_Producto.Tables(0).Rows(0)("Adicional").ToString
                Catch ex As Exception
                    result_2 = 0
                End Try

            End If

            'Validar que tenga datos
            If result_2 <= 0 Then
                MsgBox("Producto invalido", vbCritical, Title:="Sin resultados")
                TxtSearchSellerSku.Focus()
                Exit Sub
            End If

            ' Focus moves to the total box only when a product row was found, so the quantity is
            ' always entered after a resolved product.
            txtTotal.Focus()
        End If

    End Sub

    Private Sub txtUbicacion_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtUbicacion.KeyPress
        'Evalua si se preciono TAB
        If e.KeyChar = vbTab Then
        End If
    End Sub

    Private Sub txtUbicacion_KeyUp(sender As Object, e As KeyEventArgs) Handles txtUbicacion.KeyUp
        If e.KeyCode = Keys.Tab Then
        End If
    End Sub
End Class
