' Edits one product record on a Windows Forms screen backed by MySQL. On load it fills the
' supplier, product-type and brand lists. If TXTProductID already holds a non-zero id, it then
' copies the product row, its stock per location and, for kits, its component lines into the
' controls. The save handler checks the text fields and then either inserts a new product, after a
' duplicate seller SKU check, or updates the existing one; both paths also send the product to an
' external SOAP service through SERVERParametrosPortTypeClient and report that call's errors
' without stopping the save. Two pieces of state tie the handlers together: EsNuevo chooses insert
' or update and is cleared whenever a product loads, and LblLoadComplete keeps the kit supplier
' combo from loading suggestions until Load has finished binding.
Imports Telerik.WinControls
Imports System.Math
Imports MerchantBLLWPF
Imports MerchantBLLWPF.Pegaso_Original

Public Class ProductFormfrm

    ''' <summary>
    ''' True sends the save handler down the insert path; _LoadProductInfo sets it back to False, so
    ''' any form that shows a loaded product saves as an update.
    ''' </summary>
    Public Property EsNuevo As Boolean
    ''' <summary>
    ''' Binds the lookup combos before loading product data, so that the SelectedValue assignments
    ''' in _LoadProductInfo can find matching items.
    ''' </summary>
    Private Sub ProductFormfrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        '===================================================================
        'Cargar Proveedores y categorias
        Dim SupplierDS As DataSet
        Dim Comm As New MySqlConnector.MySqlCommand

        Comm.CommandText = "SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        SupplierDS = ModelMain._GetDataSet(Comm, "ds_supplier_list")

        ' Runs the same supplier query a second time into its own DataSet. Each combo therefore
        ' has a separate data source, and picking a supplier in the kit combo does not move
        ' CBSupplierID.
        Dim SuppliersDSLista As DataSet = ModelMain._GetDataSet(Comm, "ds_kitsupplier_list")

        ' The combos display the name column and return the id column as SelectedValue, which the
        ' save handler reads back as supplier_id, product_type_id and marca.
        With Me.CBSupplierID
            .DataSource = SupplierDS.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
        End With

        With Me.KitSupplierCB
            .DataSource = SuppliersDSLista.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
        End With

        Dim Comm2 As New MySqlConnector.MySqlCommand
        Dim CreatorDS As DataSet
        Comm2.CommandText = "SELECT product_type_id, product_type_name FROM product_type ORDER BY 2"
        CreatorDS = ModelMain._GetDataSet(Comm2, "ds_product_type_list")
        With Me.CBProductTypeID
            .DataSource = CreatorDS.Tables(0)
            .DisplayMember = "product_type_name"
            .ValueMember = "product_type_id"
        End With

        Dim CommMarca As New MySqlConnector.MySqlCommand
        CommMarca.CommandText = "select official_store_id, name from brands order by 2"
        Dim MarcasDS As DataSet = ModelMain._GetDataSet(CommMarca, "ds_marca")

        With Me.RDMarca
            .DataSource = MarcasDS.Tables(0)
            .DisplayMember = "name"
            .ValueMember = "official_store_id"
        End With
        '===================================================================
        If TXTProductID.Text <> 0 Then
            _LoadProductInfo(TXTProductID.Text)
            _loadStockInfo()
        End If

        ' The permission flags come from the first row of the logged-in user's info table. A value
        ' of 1 enables the button and any other value disables it; the save handler checks
        ' product_edit again on its own.
        If ModelUser.ds_userinfo.Tables(0).Rows(0).Item("product_edit") = 1 Then
            BtnUpdProductInfo.Enabled = True
        Else
            BtnUpdProductInfo.Enabled = False
        End If

        If ModelUser.ds_userinfo.Tables(0).Rows(0).Item("warehouse_manualadjust") = 1 Then
            BtnOnHandUpd.Enabled = True
        Else
            BtnOnHandUpd.Enabled = False
        End If
        ' Set only after every DataSource is bound. Binding raises KitSupplierCB's
        ' SelectedValueChanged, and its handler ignores the event until this label reads 1.
        LblLoadComplete.Text = 1

        ' A new product has no id yet, so the price dialog button is disabled. The cost box is
        ' made editable so an initial cost can be typed in.
        If EsNuevo = True Then
            cmdAgregarPrecio.Enabled = False
            TXTCostTaxInc.ReadOnly = False
        End If

    End Sub
    ''' <summary>
    ''' Reads one row from mu_v_productinfo and copies it into the controls. NULL numeric fields
    ''' show as "0", so the save handler's numeric checks accept them. When no row matches, a
    ''' message box appears and every control keeps its current value, including EsNuevo.
    ''' </summary>
    Public Sub _LoadProductInfo(product_id As String)
        Dim data_field As DataRow

        'Traer la informacion del producto
        Dim comm As New MySqlConnector.MySqlCommand
        comm.CommandText = "SELECT * FROM mu_v_productinfo WHERE product_id = @product_id"
        comm.Parameters.AddWithValue("@product_id", product_id)
        Dim dt As DataTable = ModelMain._GetDataTable(comm)
        Dim rows As Integer = dt.Rows.Count
        If rows <= 0 Then
            MsgBox("No se encontraron resultados", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Error")
        Else
            data_field = dt.Rows(0)
            TXTProductID.Text = product_id
            TXTProductName.Text = data_field.Item("product_name")
            ' Assigning SelectedValue selects the combo item whose id matches. This works only
            ' because Load bound the lists first.
            CBSupplierID.SelectedValue = data_field.Item("supplier_id")
            CBProductTypeID.SelectedValue = data_field.Item("product_type_id")
            CategoryTxt.Text = data_field.Item("category_id")
            RDMarca.SelectedValue = data_field.Item("marca")
            TXTSellerSku.Text = data_field.Item("seller_sku")
            If IsDBNull(data_field.Item("codebar")) Then
                TXTBarCode.Text = "0"
            Else
                TXTBarCode.Text = data_field.Item("codebar")
            End If
            If IsDBNull(data_field.Item("upc")) Then
                TXTUpc.Text = "0"
            Else
                TXTUpc.Text = data_field("upc")
            End If

            ' The real cost takes priority over cost_tax_inc, which is used only when
            ' product_real_cost is NULL.
            If IsDBNull(data_field.Item("product_real_cost")) Then
                TXTCostTaxInc.Text = data_field.Item("cost_tax_inc")

            Else
                TXTCostTaxInc.Text = data_field.Item("product_real_cost")

            End If

            If IsDBNull(data_field.Item("default_price")) Then
                TXTPrice.Text = 0
            Else
                TXTPrice.Text = data_field.Item("default_price")
            End If

            ' A value of 1 checks the box and any other value clears it. Unlike "active" below,
            ' this field is not checked for NULL first.
            If data_field.Item("avoid_packing_count") = 1 Then
                AvoidPackingCountChk.Checked = True
            Else
                AvoidPackingCountChk.Checked = False
            End If

            ' A NULL active flag reads as inactive. Saving the form therefore writes 0 back unless
            ' the user checks the box.
            If (data_field.IsNull("active")) Then
                CHKBActive.Checked = False
            Else

                If (data_field.Item("active") = 1) Then
                    CHKBActive.Checked = True
                Else
                    CHKBActive.Checked = False
                End If

            End If

            'verificar si es kit
            If (data_field.Item("is_kit") <> 0) Then
                KitCHKB.Checked = True
                _loadKitItems(product_id)
            Else
                KitCHKB.Checked = False
                DataGridView3.Rows.Clear()
            End If

            'Aqui llenamos los controles 
            QtyIncomingTXT.Text = 0
            If IsDBNull(data_field.Item("qty_available")) Then
                QtyAvailableTXT.Text = 0
            Else
                QtyAvailableTXT.Text = data_field.Item("qty_available")
            End If

            If IsDBNull(data_field.Item("v_weight")) Then
                VWeightTXT.Text = "0"
            Else
                VWeightTXT.Text = data_field.Item("v_weight")
            End If
            If IsDBNull(data_field.Item("weight")) Then
                WeightTXT.Text = "0"
            Else
                WeightTXT.Text = data_field.Item("weight")
            End If
            If IsDBNull(data_field.Item("height")) Then
                HeightTXT.Text = "0"
            Else
                HeightTXT.Text = data_field.Item("height")
            End If
            If IsDBNull(data_field.Item("length")) Then
                LenghtTXT.Text = "0"
            Else
                LenghtTXT.Text = data_field.Item("length")
            End If
            If IsDBNull(data_field.Item("width")) Then
                WidthTXT.Text = "0"
            Else
                WidthTXT.Text = data_field.Item("width")
            End If

            If IsDBNull(data_field.Item("package_quantity")) Then
                PackageQuantityTxt.Text = 0
            Else
                PackageQuantityTxt.Text = data_field.Item("package_quantity")
            End If

            If IsDBNull(data_field.Item("box_quantity")) Then
                BoxQuantityTxt.Text = "0"
            Else
                BoxQuantityTxt.Text = data_field.Item("box_quantity")
            End If

            If IsDBNull(data_field.Item("box_weight")) Then
                BoxWeightTxt.Text = "0"
            Else
                BoxWeightTxt.Text = data_field.Item("box_weight")
            End If
            If IsDBNull(data_field.Item("box_height")) Then
                BoxHeightTxt.Text = "0"
            Else
                BoxHeightTxt.Text = data_field.Item("box_height")
            End If
            If IsDBNull(data_field.Item("box_length")) Then
                BoxLengthTxt.Text = "0"
            Else
                BoxLengthTxt.Text = data_field.Item("box_length")
            End If
            If IsDBNull(data_field.Item("box_width")) Then
                BoxWidthTxt.Text = "0"
            Else
                BoxWidthTxt.Text = data_field.Item("box_width")
            End If

            If IsDBNull(data_field.Item("package_quantity")) Then
                PackageQuantityTxt.Text = 0
            Else
                PackageQuantityTxt.Text = data_field.Item("package_quantity")
            End If

            ' From here down, values are read without a NULL check, and they become the read-only
            ' audit fields.
            TXTCreatedBy.Text = data_field.Item("created_by")
            TXTDateCreated.Text = data_field.Item("date_add").ToString()
            ' Clearing EsNuevo here means that a successful load, including the reload right after
            ' an insert, leaves the form in update mode.
            EsNuevo = False
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the stock-by-location grid for the id in TXTProductID. When ChkView1 is checked,
    ''' rows with zero quantity are filtered out, and rows are ordered by warehouse and then
    ''' location.
    ''' </summary>
    Public Sub _loadStockInfo()
        Dim Data As DataSet
        Dim comm As New MySqlConnector.MySqlCommand
        ' Clearing the columns and detaching the old source before setting ColumnCount rebuilds
        ' the five columns from scratch on each refresh, for example when ChkView1 is toggled.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        Dim rows As Integer
        Dim product_id As Integer
        product_id = TXTProductID.Text

        comm.CommandText = "SELECT * FROM mu_v_product_to_location WHERE product_id = @product_id"
        ' The zero-quantity filter is added as a literal clause, and ORDER BY is added after it so
        ' that the SQL stays valid with or without the filter.
        If (ChkView1.Checked) Then
            comm.CommandText = comm.CommandText & " AND (quantity<>0)"
        End If
        comm.CommandText = comm.CommandText & " ORDER BY warehouse_name,location_name"
        comm.Parameters.AddWithValue("@product_id", product_id)
        Data = ModelMain._GetDataSet(comm, "ds_product_to_location")

        'verificar si hay resultados
        rows = Data.Tables(0).Rows.Count
        If (rows < 0) Then
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Sin resultados")
        Else

            ' With AutoGenerateColumns off, only the five columns defined below appear, each
            ' matched to a view column by DataPropertyName. Any other columns in
            ' mu_v_product_to_location stay hidden.
            Me.DataGridView1.AutoGenerateColumns = False
            Me.DataGridView1.ColumnCount = 5

            Me.DataGridView1.Columns(0).Name = "reference"
            Me.DataGridView1.Columns(0).HeaderText = "Referencia"
            Me.DataGridView1.Columns(0).DataPropertyName = "reference"
            Me.DataGridView1.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(0).ReadOnly = True

            Me.DataGridView1.Columns(1).Name = "location_name"
            Me.DataGridView1.Columns(1).HeaderText = "Ubicacion"
            Me.DataGridView1.Columns(1).DataPropertyName = "location_name"
            Me.DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(1).ReadOnly = True


            Me.DataGridView1.Columns(2).Name = "quantity"
            Me.DataGridView1.Columns(2).HeaderText = "Cantidad"
            Me.DataGridView1.Columns(2).DataPropertyName = "quantity"
            Me.DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(2).ReadOnly = True

            Me.DataGridView1.Columns(3).Name = "date_creation"
            Me.DataGridView1.Columns(3).HeaderText = "FechaCreacion"
            Me.DataGridView1.Columns(3).DataPropertyName = "date_creation"
            Me.DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(3).ReadOnly = True

            Me.DataGridView1.Columns(4).Name = "date_updated"
            Me.DataGridView1.Columns(4).HeaderText = "FechaActualizacion"
            Me.DataGridView1.Columns(4).DataPropertyName = "date_updated"
            Me.DataGridView1.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(4).ReadOnly = True

            ' The source is attached last, after the columns exist, so the bound values land in
            ' the columns set up above.
            DataGridView1.DataSource = Data.Tables(0)
        End If

    End Sub

    ''' <summary>
    ''' Fills the publications grid and writes the row count into GroupBox5's caption. When there
    ''' are no rows, the grid stays cleared and the caption keeps its previous text.
    ''' </summary>
    Public Sub _loadPublicationInfo()
        'Limpiamos los controles
        DataGridView2.Columns.Clear()
        DataGridView2.DataSource = Nothing

        Dim Data As DataSet
        Dim rows As Integer
        Dim comm As New MySqlConnector.MySqlCommand
        Dim product_id As Integer
        product_id = TXTProductID.Text

        comm.CommandText = "SELECT * FROM mu_v_product_to_publicationinfo WHERE product_id = @product_id"
        comm.Parameters.AddWithValue("@product_id", product_id)
        Data = ModelMain._GetDataSet(comm, "ds_product_to_publication_info")
        rows = Data.Tables(0).Rows.Count
        If (rows > 0) Then
            GroupBox5.Text = "Publicaciones: " & rows
            Me.DataGridView2.AutoGenerateColumns = False
            Me.DataGridView2.ColumnCount = 5

            Me.DataGridView2.Columns(0).Name = "channel_name"
            Me.DataGridView2.Columns(0).HeaderText = "Canal"
            Me.DataGridView2.Columns(0).DataPropertyName = "channel_name"
            Me.DataGridView2.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView2.Columns(0).ReadOnly = True

            ' Unlike the other columns, the two reference columns are not set ReadOnly, so the
            ' user can edit them in the grid; nothing in this form writes those edits back.
            Me.DataGridView2.Columns(1).Name = "reference1"
            Me.DataGridView2.Columns(1).HeaderText = "Referencia 1"
            Me.DataGridView2.Columns(1).DataPropertyName = "reference1"
            Me.DataGridView2.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

            Me.DataGridView2.Columns(2).Name = "reference2"
            Me.DataGridView2.Columns(2).HeaderText = "Referencia 2"
            Me.DataGridView2.Columns(2).DataPropertyName = "reference2"
            Me.DataGridView2.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

            Me.DataGridView2.Columns(3).Name = "date_created"
            Me.DataGridView2.Columns(3).HeaderText = "FechaCreacion"
            Me.DataGridView2.Columns(3).DataPropertyName = "date_created"
            Me.DataGridView2.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView2.Columns(3).ReadOnly = True

            ' The hidden id column holds the publication row's key. DataGridView2_UserDeletingRow
            ' reads it to delete the matching database row.
            Me.DataGridView2.Columns(4).Name = "id"
            Me.DataGridView2.Columns(4).HeaderText = "id"
            Me.DataGridView2.Columns(4).DataPropertyName = "id"
            Me.DataGridView2.Columns(4).ReadOnly = True
            Me.DataGridView2.Columns(4).Visible = False

            DataGridView2.DataSource = Data.Tables(0)

        End If


    End Sub

    ''' <summary>
    ''' Reloads the product from whatever id the user typed. A value of "0" is rejected and focus
    ''' returns to the id box.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        If TXTProductID.Text <> 0 Then
            _LoadProductInfo(TXTProductID.Text)
        Else
            MsgBox("Escriba la referencia interna", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Error")
            TXTProductID.Select()
        End If


    End Sub

    ''' <summary>
    ''' Disposing the form closes it; FormClosed also calls Dispose.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Passes the current id to the stock adjustment dialog through its label before showing it
    ''' modally. This button is only enabled for users with warehouse_manualadjust = 1.
    ''' </summary>
    Private Sub BtnOnHandUpd_Click(sender As Object, e As EventArgs) Handles BtnOnHandUpd.Click
        ProductStockUpdatefrm.ProductIDLBL.Text = TXTProductID.Text
        ProductStockUpdatefrm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the publication dialog modally for the current product, passing the id through the
    ''' dialog's label in the same way.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ProductPublicationFormfrm.ProductIDLBL.Text = TXTProductID.Text
        ProductPublicationFormfrm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Confirms each user row deletion. No cancels the event, so the row stays in the grid. Yes
    ''' deletes the matching product_to_publication row by product id and the hidden id column, and
    ''' the grid then removes the row itself.
    ''' </summary>
    Private Sub DataGridView2_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles DataGridView2.UserDeletingRow
        Dim result As Integer = Telerik.WinControls.RadMessageBox.Show("¿Desea eliminar esta fila?", "Aviso", MessageBoxButtons.YesNo)
        If result = DialogResult.No Then
            e.Cancel = True
            Return
        ElseIf result = DialogResult.Yes Then
            Dim comm As New MySqlConnector.MySqlCommand
            Dim product_id As Integer
            Dim id As Integer
            Dim reference As String

            product_id = TXTProductID.Text
            id = e.Row.Cells("id").Value
            reference = e.Row.Cells("reference1").Value
            comm.CommandText = "DELETE FROM product_to_publication WHERE product_id = @product_id AND id = @id"
            comm.Parameters.AddWithValue("@product_id", product_id)
            comm.Parameters.AddWithValue("@id", id)
            ModelMain._InsertUpdateData(comm)

        End If

    End Sub

    ''' <summary>
    ''' Save handler. Every validation failure and every permission failure is thrown as an
    ''' Exception whose message is shown in one error box at the bottom. Focus is moved before each
    ''' throw, so the user lands on the offending field.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles BtnUpdProductInfo.Click
        Try
            Dim UserDatarow As DataRow = ModelUser.ds_userinfo.Tables(0).Rows(0)

            If UserDatarow.Item("product_edit") = 1 Then

                Dim product_name As String
                Dim product_type_id As String
                Dim marca As String
                Dim product_price As Decimal
                Dim seller_sku As String
                Dim supplier_sku As String
                Dim oem_sku As String
                Dim codebar As String
                Dim upc As String
                Dim cost_tax_inc As Decimal
                Dim v_weight As Decimal
                Dim weight As Decimal
                Dim height As Decimal
                Dim length As Decimal
                Dim width As Decimal
                Dim category_id As Integer
                Dim supplier_id As Integer
                Dim user_id As Integer
                Dim product_id As Integer
                Dim active As Integer
                Dim is_kit As Integer
                Dim avoid_packing_count As Integer
                Dim package_q As Integer
                Dim original_price As Decimal
                Dim box_q As Integer
                Dim box_height As Decimal
                Dim box_weight As Decimal
                Dim box_length As Decimal
                Dim box_width As Decimal

                product_name = TXTProductName.Text
                product_type_id = CBProductTypeID.SelectedValue.ToString
                marca = RDMarca.SelectedValue.ToString


                ' Price and cost must parse as Decimal and be greater than zero. For example, "0"
                ' and "abc" are rejected, while "12.50" passes. These two checks run before the
                ' name, SKU and category checks.
                If Not Decimal.TryParse(TXTPrice.Text, product_price) Then
                    Throw New Exception("El valor del precio de venta no es valido.")
                Else
                    If product_price <= 0 Then
                        Throw New Exception("El valor del precio de venta no es valido.")
                    End If
                End If

                seller_sku = TXTSellerSku.Text
                ' The supplier and OEM SKU values are taken from the same seller SKU box, so all
                ' three values are stored the same.
                supplier_sku = TXTSellerSku.Text
                oem_sku = TXTSellerSku.Text
                codebar = TXTBarCode.Text
                upc = TXTUpc.Text

                If Not Decimal.TryParse(TXTCostTaxInc.Text, cost_tax_inc) Then
                    Throw New Exception("El valor del costo con IVA no es valido.")
                Else
                    If cost_tax_inc <= 0 Then
                        Throw New Exception("El valor del costo con IVA no es valido.")
                    End If
                End If

                ' A dimension or quantity that is not numeric is saved as 0 instead of causing an
                ' error. For example, "2.5" becomes 2.5 and "n/a" becomes 0.
                If (Not (IsNumeric(VWeightTXT.Text)) Or IsNothing(VWeightTXT.Text)) Then
                    v_weight = 0
                Else
                    v_weight = VWeightTXT.Text
                End If

                If (Not (IsNumeric(WeightTXT.Text)) Or IsNothing(WeightTXT.Text)) Then
                    weight = 0
                Else
                    weight = WeightTXT.Text
                End If

                If (Not (IsNumeric(HeightTXT.Text)) Or IsNothing(HeightTXT.Text)) Then
                    height = 0
                Else
                    height = HeightTXT.Text
                End If
                If (Not (IsNumeric(LenghtTXT.Text)) Or IsNothing(LenghtTXT.Text)) Then
                    length = 0
                Else
                    length = LenghtTXT.Text
                End If
                If (Not (IsNumeric(WidthTXT.Text)) Or IsNothing(WidthTXT.Text)) Then
                    width = 0
                Else
                    width = WidthTXT.Text
                End If

                If (Not (IsNumeric(PackageQuantityTxt.Text)) Or IsNothing(PackageQuantityTxt.Text)) Then
                    package_q = 0
                Else
                    package_q = PackageQuantityTxt.Text
                End If

                If (Not (IsNumeric(BoxWeightTxt.Text)) Or IsNothing(BoxWeightTxt.Text)) Then
                    box_weight = 0
                Else
                    box_weight = BoxWeightTxt.Text
                End If
                If (Not (IsNumeric(BoxHeightTxt.Text)) Or IsNothing(BoxHeightTxt.Text)) Then
                    box_height = 0
                Else
                    box_height = BoxHeightTxt.Text
                End If
                If (Not (IsNumeric(BoxLengthTxt.Text)) Or IsNothing(BoxLengthTxt.Text)) Then
                    box_length = 0
                Else
                    box_length = BoxLengthTxt.Text
                End If
                If (Not (IsNumeric(BoxWidthTxt.Text)) Or IsNothing(BoxWidthTxt.Text)) Then
                    box_width = 0
                Else
                    box_width = BoxWidthTxt.Text
                End If
                If (Not (IsNumeric(BoxQuantityTxt.Text)) Or IsNothing(BoxQuantityTxt.Text)) Then
                    box_q = 0
                Else
                    box_q = BoxQuantityTxt.Text
                End If

                If (CHKBActive.Checked) Then
                    active = 1
                Else
                    active = 0
                End If
                If (KitCHKB.Checked) Then
                    is_kit = 1
                Else
                    is_kit = 0
                End If

                If AvoidPackingCountChk.Checked = True Then
                    avoid_packing_count = 1
                Else
                    avoid_packing_count = 0
                End If


                supplier_id = CBSupplierID.SelectedValue.ToString
                ' The user id is read from the main window's label, and the product id from
                ' TXTProductID, which is "0" for a new product.
                user_id = MDIParent1.UserID_lbl.Text
                product_id = TXTProductID.Text

                ' A name of 4 characters or fewer is rejected, so a 5-character name passes. A
                ' seller SKU of 1 character or fewer is rejected. The messages say the limits
                ' differently from these checks.
                If Len(product_name) < 5 Then
                    TXTProductName.Focus()
                    Throw New Exception("Este campo es obligarorio y debe ser mayor a 5 caracteres.")
                End If

                If Len(seller_sku) < 2 Then
                    TXTSellerSku.Focus()
                    Throw New Exception("Este campo es obligarorio y debe ser mayor a 3 caracteres.")
                End If

                ' The category must be at least 8 characters after trimming and must also parse as
                ' an Integer. For example, "12345678" passes, while "1234567" and "1234567A" are
                ' rejected.
                If CategoryTxt.Text.Trim.Length < 8 Then
                    CategoryTxt.Focus()
                    Throw New Exception("El campo Categoria es obligarorio y debe ser de 8 digitos.")
                Else
                    If Not Integer.TryParse(CategoryTxt.Text, category_id) Then
                        Throw New Exception("El valor de la Categoria no es valido.")
                    End If
                End If
                ' Client for the external SOAP product service. It is called on both the insert
                ' path and the update path below.
                Dim clientePegaso As New SERVERParametrosPortTypeClient

                Dim Resultado_string As String

                If Me.EsNuevo = True Then

                    Dim clientData As New MerchantBLLWPF.Modelos.clsConexion
                    ' For new products only, any existing product row with the same seller_sku
                    ' blocks the insert before anything is written.
                    Dim VerSiExisteProducto = clientData.TraeDataTable("SELECT * FROM product WHERE seller_sku=@seller_sku", {New MySqlConnector.MySqlParameter("@seller_sku", seller_sku)}, CommandType.Text)
                    If VerSiExisteProducto.Rows.Count > 0 Then
                        TXTSellerSku.Focus()
                        Throw New Exception("El Seller SKU ya existe.")
                    End If

                    ' The new product is always created with active "1" and is_kit "0", whatever
                    ' the checkboxes show; those boxes only take effect when the product is later
                    ' saved in update mode. A returned id of 0 means the insert failed.
                    Dim new_product_id As Integer = ModelProduct._addProduct(product_name, product_type_id, supplier_sku, oem_sku, seller_sku, marca, codebar, upc, "1", category_id, supplier_id, cost_tax_inc, product_price, "0", v_weight, weight, height, length, width, user_id, "0", "0", "0", "0", package_q, avoid_packing_count, box_weight, box_height, box_length, box_width, box_q)

                    If new_product_id = 0 Then
                        RadMessageBox.Show("Ocurrio un error al crear producto.", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)

                    Else
                        Try
                            ' Sends the new id, the name, the category, the SKU and fixed literal
                            ' arguments to the SOAP service. The reply value is not inspected when
                            ' the call returns normally.
                            Resultado_string = clientePegaso.PRODUCTOS(new_product_id, product_name, CStr(category_id), "Pieza", seller_sku, "H87", "COMPANY_ID_PLACEHOLDER", String.Empty, seller_sku)
                        Catch ex As Exception
                            ' Status replies arrive inside the exception message. The code skips
                            ' the 9 characters of "<Estatus " and then everything up to the next
                            ' ">". For example, "...<Estatus c=\"1\">EXITO</Estatus>" yields
                            ' "EXITO</Estatus>", which starts with EXITO and is accepted silently;
                            ' any other text is shown as an error, and the save still goes on.
                            Resultado_string = ex.Message.Substring(ex.Message.IndexOf("<Estatus ") + 9)
                            Resultado_string = Resultado_string.Substring(Resultado_string.IndexOf(">") + 1)
                            If Not Resultado_string.StartsWith("EXITO", StringComparison.CurrentCultureIgnoreCase) Then
                                RadMessageBox.Show("Hubo error al enviar el producto a Pegaso. " + Resultado_string, "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                            End If
                        End Try


                        ' Adds a first product_pricing row for the new id, with product_price as
                        ' the cost and the logged-in user's id taken from the user info row.
                        clientData.EjecutaConsulta("INSERT INTO product_pricing (product_id,cost,date_created,user_id) values (@product_id, @cost, NOW(), @user_id)", {New MySqlConnector.MySqlParameter("@product_id", new_product_id), New MySqlConnector.MySqlParameter("@cost", product_price), New MySqlConnector.MySqlParameter("@user_id", UserDatarow("user_id"))}, CommandType.Text)
                        RadMessageBox.Show("Producto creado correctamente. SKU: " & new_product_id, "Producto creado", MessageBoxButtons.OK, RadMessageIcon.Info)
                        ' Reloading the product clears EsNuevo and fills the stock grid before the
                        ' form closes.
                        _LoadProductInfo(new_product_id)
                        _loadStockInfo()
                        Me.Close()

                    End If

                Else

                    ' On the update path, the service is called before the database update. A
                    ' service failure is reported and then the update still runs.
                    Try
                        Resultado_string = clientePegaso.PRODUCTOS(product_id, product_name, CStr(category_id), "Pieza", seller_sku, "H87", "COMPANY_ID_PLACEHOLDER", String.Empty, seller_sku)
                    Catch ex As System.Web.Services.Protocols.SoapException
                        Resultado_string = ex.Message.Substring(ex.Message.IndexOf("<Estatus ") + 9)
                        Resultado_string = Resultado_string.Substring(Resultado_string.IndexOf(">") + 1)
                        If Not Resultado_string.StartsWith("EXITO", StringComparison.CurrentCultureIgnoreCase) Then
                            RadMessageBox.Show("Hubo error al enviar el producto a Pegaso. " + Resultado_string, "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                        End If
                    Catch ex As System.Net.WebException
                        Resultado_string = ex.Message.Substring(ex.Message.IndexOf("<Estatus ") + 9)
                        Resultado_string = Resultado_string.Substring(Resultado_string.IndexOf(">") + 1)
                        If Not Resultado_string.StartsWith("EXITO", StringComparison.CurrentCultureIgnoreCase) Then
                            RadMessageBox.Show("Hubo error al enviar el producto a Pegaso. " + Resultado_string, "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                        End If
                    Catch ex As Exception
                        Resultado_string = ex.Message.Substring(ex.Message.IndexOf("<Estatus ") + 9)
                        Resultado_string = Resultado_string.Substring(Resultado_string.IndexOf(">") + 1)
                        If Not Resultado_string.StartsWith("EXITO", StringComparison.CurrentCultureIgnoreCase) Then
                            RadMessageBox.Show("Hubo error al enviar el producto a Pegaso. " + Resultado_string, "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                        End If
                    End Try

                    ' Writes every field back, including the active, kit and packing flags.
                    ' Quantities and prices are passed as already validated or defaulted to 0
                    ' above.
                    ModelProduct._ProductFullUpdate(product_name, product_type_id, supplier_sku, oem_sku, seller_sku, marca, codebar, upc, active, category_id, supplier_id, cost_tax_inc, product_price, "0", v_weight, weight, height, length, width, user_id, product_id, "0", "0", "0", is_kit, package_q, avoid_packing_count, box_weight, box_height, box_length, box_width, box_q)
                    RadMessageBox.Show("El producto se actualizo correctamente.", "Producto actualizado", MessageBoxButtons.OK, RadMessageIcon.Info)
                    Me.Close()

                End If
            Else
                Throw New Exception("No tiene permisos para editar productos.")
            End If
        Catch ex As Exception
            RadMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Disposes the form when it closes, so the next use of the form starts with fresh controls and
    ''' a new load.
    ''' </summary>
    Private Sub ProductFormfrm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Dispose()
    End Sub
    ''' <summary>
    ''' Builds the autocomplete list for the kit search box from the supplier's active products.
    ''' Each entry reads "seller_sku *product_id -&gt; product_name", for example "AB-10 *42 -&gt;
    ''' Lamp".
    ''' </summary>
    Private Sub LoadProductListSuggestBySellerSku(ByVal supplier_id As String)
        Dim DS As DataSet

        Dim comm As New MySqlConnector.MySqlCommand
        comm.CommandText = "SELECT a.product_id, a.product_name, a.seller_sku, a.cost_tax_inc, a.supplier_id, a.supplier_name FROM v_getProductListFull_2 AS a WHERE a.active = 1 AND a.supplier_id = @supplier_id"
        comm.Parameters.AddWithValue("@supplier_id", supplier_id)
        DS = ModelMain._GetDataSet(comm, "ds_product_list")
        Dim autoComplete As New AutoCompleteStringCollection()

        Dim i, total As Integer

        ' Count minus one is the last row index. With no rows, the loop runs zero times and the
        ' box gets an empty suggestion list.
        total = DS.Tables(0).Rows.Count - 1

        For i = 0 To total
            autoComplete.Add(DS.Tables(0).Rows(i).Item("seller_sku").ToString() + " *" + DS.Tables(0).Rows(i).Item("product_id").ToString() + " -> " + DS.Tables(0).Rows(i).Item("product_name").ToString())
        Next

        ' Suggest mode shows a drop-down of matching entries without completing the text inline,
        ' so the chosen entry keeps the "*id -> " layout that the KeyDown handler parses.
        Me.TxtSearchSellerSku.AutoCompleteSource = AutoCompleteSource.CustomSource

        Me.TxtSearchSellerSku.AutoCompleteCustomSource = autoComplete

        Me.TxtSearchSellerSku.AutoCompleteMode = AutoCompleteMode.Suggest

    End Sub

    Private Sub KitSupplierCB_SelectedValueChanged(sender As Object, e As EventArgs) Handles KitSupplierCB.SelectedValueChanged


        ' Ignores the change events raised while Load is still binding data sources. After that,
        ' each new supplier choice rebuilds the SKU suggestions.
        If LblLoadComplete.Text = 1 Then

            Dim supplier_id As String = KitSupplierCB.SelectedValue.ToString
            LoadProductListSuggestBySellerSku(supplier_id)
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' On Enter, takes the product id out of the selected suggestion and adds that product to the
    ''' kit grid as a new line.
    ''' </summary>
    Private Sub TxtSearchSellerSku_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtSearchSellerSku.KeyDown
        Dim Data As DataSet
        Dim comm As New MySqlConnector.MySqlCommand
        Dim rows As Integer
        Dim seller_sku As String

        If e.KeyCode = Keys.Enter Then

            ' Takes the text between "*" and " -", which is the product id in the suggestion
            ' format. "AB-10 *42 -> Lamp" gives "42", and that value is used as product_id in the
            ' query.
            seller_sku = ModelMain._ScrapBetween(TxtSearchSellerSku.Text, "*", " -")
            comm.CommandText = "SELECT * FROM v_getProductListFull_2 WHERE product_id = @product_id"
            comm.Parameters.AddWithValue("@product_id", seller_sku)
            Data = ModelMain._GetDataSet(comm, "ds_product_info")
            rows = Data.Tables(0).Rows.Count
            If (rows <= 0) Then
                GroupBox3.Text = "0 Items"
                MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Sin resultados")
            Else

                Dim cost_tax_inc As Decimal

                ' A NULL cost is shown as 0, the same rule _loadKitItems applies to stored lines.
                If IsDBNull(Data.Tables(0).Rows(0)("cost_tax_inc")) Then
                    cost_tax_inc = 0
                Else
                    cost_tax_inc = Data.Tables(0).Rows(0)("cost_tax_inc")
                End If

                ' The cell order matches _loadKitItems: component id, SKU, name, quantity, kit_id,
                ' cost. The quantity starts at "1" and kit_id at "0", so Button5 treats the line
                ' as new and inserts it.
                Dim row() As String = {Data.Tables(0).Rows(0)("product_id"), Data.Tables(0).Rows(0)("seller_sku"), Data.Tables(0).Rows(0)("product_name"), "1", "0", cost_tax_inc}
                DataGridView3.Rows.Add(row)
                TxtSearchSellerSku.Text = ""
                TxtSearchSellerSku.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Saves the kit grid. Lines with kit_id 0 are inserted and lines with a stored kit_id are
    ''' updated. The product's is_kit flag is then set from the row count, and the grid is reloaded.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim comm As New MySqlConnector.MySqlCommand
        Dim main_product_id As Integer
        main_product_id = TXTProductID.Text
        Dim kit_product_id As Integer
        Dim quantity As Integer
        Dim kit_id As Integer
        Dim seller_sku As String

        For i As Integer = 0 To DataGridView3.Rows.Count - 1 Step 1
            kit_product_id = DataGridView3.Rows(i).Cells("kit_product_id").Value
            quantity = DataGridView3.Rows(i).Cells("kit_quantity").Value
            kit_id = DataGridView3.Rows(i).Cells("kit_id").Value
            seller_sku = DataGridView3.Rows(i).Cells("kit_seller_sku").Value

            ' New lines are checked against product_kit first. A component that is already linked
            ' stops the whole save at that line; later lines are not processed, and is_kit and the
            ' grid are left unchanged.
            If DataGridView3.Rows(i).Cells("kit_id").Value = 0 Then
                If ModelProduct._existKit(main_product_id, kit_product_id) = False Then
                    ModelProduct._addKitProduct(main_product_id, kit_product_id, quantity)
                Else
                    MsgBox("Este item ya se encuentra en la lista: " & seller_sku & "")
                    Exit Sub
                End If
            Else
                ModelProduct._updKitProduct(kit_id, main_product_id, kit_product_id, quantity)
            End If

        Next

        ' A grid with any rows marks the product as a kit, and an empty grid clears the flag.
        If (DataGridView3.Rows.Count > 0) Then

            comm.CommandText = "UPDATE product SET is_kit = 1 WHERE product_id = @product_id"
        Else
            comm.CommandText = "UPDATE product SET is_kit = 0 WHERE product_id = @product_id"
        End If
        comm.Parameters.AddWithValue("@product_id", main_product_id)

        ModelMain._InsertUpdateData(comm)
        ' Reloading the grid gives newly inserted lines their stored kit_id, so saving again
        ' updates them instead of raising the duplicate message.
        _loadKitItems(main_product_id)

        MsgBox("Se guardo correctamente la información")

    End Sub

    ''' <summary>
    ''' Confirms the removal of a kit line. On Yes, the link is deleted by main product id and
    ''' component id when the component id is non-zero; the grid removes the row itself afterwards.
    ''' </summary>
    Private Sub DataGridView3_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles DataGridView3.UserDeletingRow
        Dim result As Integer = Telerik.WinControls.RadMessageBox.Show("¿Desea eliminar esta linea?", "Aviso", MessageBoxButtons.YesNo, RadMessageIcon.Question)

        If result = DialogResult.No Then
            e.Cancel = True

        ElseIf result = DialogResult.Yes Then
            Dim product_id As Integer
            Dim kit_product_id As Integer
            product_id = TXTProductID.Text
            kit_product_id = e.Row.Cells("kit_product_id").Value
            If kit_product_id <> 0 Then
                ModelProduct._delKitProduct(product_id, kit_product_id)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Replaces the kit grid rows with the stored components. kit_id is carried in the hidden column, so
    ''' Button5 updates these rows instead of inserting them again. A NULL cost shows as 0.
    ''' </summary>
    Public Sub _loadKitItems(ByVal main_product_id)
        ' Clearing the grid first means an empty query result leaves the grid empty instead of
        ' showing the previous product's lines.
        DataGridView3.Rows.Clear()
        Dim comm As New MySqlConnector.MySqlCommand
        Dim cost_tax_inc As Decimal
        ' Joins each product_kit line to the product list view to get its seller SKU, name and
        ' cost. A link whose component has no row in that view is left out.
        comm.CommandText = "SELECT a.kit_id, a.product_id, a.kit_product_id, a.quantity, a.date_created, a.user_id, b.seller_sku, b.product_name, b.cost_tax_inc " &
                " FROM product_kit AS a " &
                " INNER JOIN v_getProductListFull_2 AS b ON a.kit_product_id = b.product_id " &
                " WHERE a.product_id = @product_id"
        comm.Parameters.AddWithValue("@product_id", main_product_id)
        Dim ds_kit_items As DataSet = ModelMain._GetDataSet(comm, "ds_kit_items")
        Dim rows As Integer = ds_kit_items.Tables(0).Rows.Count
        If rows <= 0 Then
            Exit Sub
        Else

            For i As Integer = 0 To ds_kit_items.Tables(0).Rows.Count - 1 Step 1

                If IsDBNull(ds_kit_items.Tables(0).Rows(i)("cost_tax_inc")) Then
                    cost_tax_inc = 0
                Else
                    cost_tax_inc = ds_kit_items.Tables(0).Rows(i)("cost_tax_inc")
                End If


                Dim row() As String = {ds_kit_items.Tables(0).Rows(i)("kit_product_id"), ds_kit_items.Tables(0).Rows(i)("seller_sku"), ds_kit_items.Tables(0).Rows(i)("product_name"), ds_kit_items.Tables(0).Rows(i)("quantity"), ds_kit_items.Tables(0).Rows(i)("kit_id"), cost_tax_inc}
                DataGridView3.Rows.Add(row)


            Next
        End If

    End Sub

    ''' <summary>
    ''' Opens the pricing dialog modally for the current product. Load disables this button for new
    ''' products, which have no id yet.
    ''' </summary>
    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles cmdAgregarPrecio.Click
        ProductPricing.ProductIDLbl.Text = TXTProductID.Text
        ProductPricing.ShowDialog()
    End Sub

    ''' <summary>
    ''' Toggling the zero-quantity filter reloads the stock grid, but only when a product id other
    ''' than 0 is present.
    ''' </summary>
    Private Sub ChkView1_CheckStateChanged(sender As Object, e As EventArgs) Handles ChkView1.CheckStateChanged
        If (TXTProductID.Text <> 0) Then
            _loadStockInfo()
        End If
    End Sub

    Private Sub TabPage1_Click(sender As Object, e As EventArgs) Handles TabPage1.Click

    End Sub
End Class
