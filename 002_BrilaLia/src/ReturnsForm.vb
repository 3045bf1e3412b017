' Registers new product returns and edits existing ones, and SourceLBL picks the mode: 1 means a
' new return, and any other value loads the return whose id is in ReturnIdTXT. The Load handler
' fills every lookup combo box, then either leaves the fields blank or copies the stored return
' into them and into the product grid. Last of all it sets LblLoadComplete, and only then does the
' supplier handler begin reacting. Choosing a supplier fills two autocomplete lists, and pressing
' Enter in either search box adds the chosen product to the grid with quantity 1. Button1
' validates the header fields and then saves each grid row: it creates returns in new mode, or
' updates the loaded return and writes stock when its status first moves to 5.
Imports Telerik.WinControls

Public Class ReturnsForm

    ''' <summary>
    ''' Public so another form can write it. Button1 reads it after ReturnsLocationList closes and
    ''' treats 0 as no warehouse chosen. Nothing here resets it, so a value from an earlier row or
    ''' click stays until something overwrites it.
    ''' </summary>
    Public selected_location_id As Integer = 0
    ' Status of the return as it was loaded. Stays 0 for a new return.
    Private loaded_status_id As Integer = 0
    ''' <summary>
    ''' Every lookup list except channels gets a UNION row with id 0 and the label "--Elija una
    ''' opcion--", and Button1 treats 0 as nothing selected. ORDER BY 2 sorts on the name column, so
    ''' SelectedIndex = 0 picks whichever row sorts first.
    ''' </summary>
    Private Sub ReturnsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cmd As New MySqlConnector.MySqlCommand
        ' No placeholder row is added here, so the first channel by name starts out selected.
        cmd.CommandText = "SELECT channel_id, channel_name FROM channel ORDER BY 2"
        Dim ds_channel_list As DataSet = _GetDataSet(cmd, "ds_channel_list")

        With CBChannel_id
            .DataSource = ds_channel_list.Tables(0)
            .DisplayMember = "channel_name"
            .ValueMember = "channel_id"
            .SelectedIndex = 0
        End With

        cmd.CommandText = "SELECT 0 as 'carrier_id', '--Elija una opcion--' as 'carrier_name' UNION SELECT carrier_id, carrier_name FROM carrier ORDER BY 2"
        Dim ds_carrier_list As DataSet = _GetDataSet(cmd, "ds_carrier_list")
        With CBCarrier_id
            .DataSource = ds_carrier_list.Tables(0)
            .DisplayMember = "carrier_name"
            .ValueMember = "carrier_id"
            .SelectedIndex = 0
        End With

        ' Only statuses 1, 2 and 5 are offered. These are the values Button1 acts on: 1 is forced
        ' for new returns, and 5 triggers the stock entry.
        cmd.CommandText = "SELECT 0 as 'id', '--Elija una opcion--' as 'return_status_name' UNION SELECT id, return_status_name FROM return_status WHERE id IN (1,2,5) ORDER BY 2"
        Dim ds_returnstatus_list As DataSet = _GetDataSet(cmd, "ds_returnstatus_list")
        With ReturnStatusIdCB
            .DataSource = ds_returnstatus_list.Tables(0)
            .DisplayMember = "return_status_name"
            .ValueMember = "id"
            .SelectedIndex = 0
        End With

        cmd.CommandText = "SELECT 0 as 'id', '--Elija una opcion--' as 'reason_name' UNION SELECT id, reason_name FROM return_reason ORDER BY 2"
        Dim ds_reason_list As DataSet = _GetDataSet(cmd, "ds_reason_list")
        With ReasonIdCB
            .DataSource = ds_reason_list.Tables(0)
            .DisplayMember = "reason_name"
            .ValueMember = "id"
            .SelectedIndex = 0
        End With

        cmd.CommandText = "SELECT 0 as 'id', '--Elija una opcion--' as 'merchandise_state_name' UNION SELECT id, merchandise_state_name FROM return_merchandise_state ORDER BY 2"
        Dim ds_merchandisestate_list As DataSet = _GetDataSet(cmd, "ds_merchandisestate_list")
        With MerchandiseStateIdCB
            .DataSource = ds_merchandisestate_list.Tables(0)
            .DisplayMember = "merchandise_state_name"
            .ValueMember = "id"
            .SelectedIndex = 0
        End With

        'Proveedores
        Dim cmd_suppliers As New MySqlConnector.MySqlCommand

        ' Only active suppliers are listed. Binding DataSource and setting SelectedIndex raise
        ' SelectedValueChanged, and the handler ignores it because LblLoadComplete is not yet 1.
        cmd_suppliers.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        Dim ds_supplier_list As DataSet = _GetDataSet(cmd_suppliers, "ds_supplier_list")
        With CBSupplier_id
            .DataSource = ds_supplier_list.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0
        End With

        ' In new-return mode, users with warehouse_returns = 1 can pick products. Everyone else
        ' gets the product controls and the save button disabled, so they cannot create a return.
        If SourceLBL.Text = 1 Then
            If ds_userinfo.Tables(0).Rows(0).Item("warehouse_returns") = 1 Then
                CBSupplier_id.Enabled = True
                TxtSearchSellerSku.Enabled = True
                TxtSearchProductName.Enabled = True
                DataGridView1.Enabled = True
            Else
                CBSupplier_id.Enabled = False
                TxtSearchSellerSku.Enabled = False
                TxtSearchProductName.Enabled = False
                DataGridView1.Enabled = False
                Button1.Enabled = False
            End If

        Else
            ' In edit mode, ReturnIdTXT must hold a numeric id and the view must return a row, or
            ' else the conversion or Rows(0) throws out of Load. Only the first row is read.
            Dim cmd_returninfo As New MySqlConnector.MySqlCommand
            Dim return_id As Integer = ReturnIdTXT.Text
            cmd_returninfo.CommandText = "SELECT * FROM mu_v_returninfo WHERE id_return = " & return_id
            Dim ds_returninfo As DataSet = _GetDataSet(cmd_returninfo, "return_info")
            CBChannel_id.SelectedValue = ds_returninfo.Tables(0).Rows(0).Item("channel_id")
            CBCarrier_id.SelectedValue = ds_returninfo.Tables(0).Rows(0).Item("carrier_id")
            ' Nullable text columns become empty text. The id columns are assigned to
            ' SelectedValue directly.
            If IsDBNull(ds_returninfo.Tables(0).Rows(0).Item("reference_order_number")) Then
                ReferenceOrderNumberTXT.Text = ""
            Else
                ReferenceOrderNumberTXT.Text = ds_returninfo.Tables(0).Rows(0).Item("reference_order_number")
            End If
            If IsDBNull(ds_returninfo.Tables(0).Rows(0).Item("tracking_number")) Then
                TrackingNumberTXT.Text = ""
            Else
                TrackingNumberTXT.Text = ds_returninfo.Tables(0).Rows(0).Item("tracking_number")
            End If
            ReturnStatusIdCB.SelectedValue = ds_returninfo.Tables(0).Rows(0).Item("current_status")
            ' Kept so Button1 can tell, at save time, whether status 5 is being set for the first
            ' time.
            loaded_status_id = ds_returninfo.Tables(0).Rows(0).Item("current_status")
            ReasonIdCB.SelectedValue = ds_returninfo.Tables(0).Rows(0).Item("reason_id")
            MerchandiseStateIdCB.SelectedValue = ds_returninfo.Tables(0).Rows(0).Item("merchandise_state_id")
            If IsDBNull(ds_returninfo.Tables(0).Rows(0).Item("comments")) Then
                CommentsTXT.Text = ""
            Else
                CommentsTXT.Text = ds_returninfo.Tables(0).Rows(0).Item("comments")
            End If

            ' The array order must match the grid's column order: product_id, seller_sku,
            ' product_name, supplier_name, quantity. Button1 later reads the cells by the column
            ' names product_id, quantity and seller_sku.
            Dim row() As String = {ds_returninfo.Tables(0).Rows(0).Item("product_id"),
                                   ds_returninfo.Tables(0).Rows(0).Item("seller_sku"),
                                   ds_returninfo.Tables(0).Rows(0).Item("product_name"),
                                   ds_returninfo.Tables(0).Rows(0).Item("supplier_name"),
                                   ds_returninfo.Tables(0).Rows(0).Item("quantity")}
            DataGridView1.Rows.Add(row)


            ' In edit mode, warehouse_returns = 1 allows product changes only while the stored
            ' status is 1 or 2. Button1 stays enabled for these users at any status, so the header
            ' can still be saved. Without warehouse_returns, the save button is disabled as well.
            If ds_userinfo.Tables(0).Rows(0).Item("warehouse_returns") = 1 Then
                If ds_returninfo.Tables(0).Rows(0).Item("current_status") = 1 Or ds_returninfo.Tables(0).Rows(0).Item("current_status") = 2 Then
                    CBSupplier_id.Enabled = True
                    TxtSearchSellerSku.Enabled = True
                    TxtSearchProductName.Enabled = True
                    DataGridView1.Enabled = True
                Else
                    CBSupplier_id.Enabled = False
                    TxtSearchSellerSku.Enabled = False
                    TxtSearchProductName.Enabled = False
                    DataGridView1.Enabled = False
                End If
            Else
                CBSupplier_id.Enabled = False
                TxtSearchSellerSku.Enabled = False
                TxtSearchProductName.Enabled = False
                DataGridView1.Enabled = False
                Button1.Enabled = False
            End If

        End If
        ' Set last so the supplier handler ignores the SelectedValueChanged events that were
        ' raised while the combo boxes above were being bound and positioned.
        LblLoadComplete.Text = 1
    End Sub
    ''' <summary>
    ''' Rebuilds the suggestions of both search boxes for the newly chosen supplier. Choosing the
    ''' placeholder passes "0" to the same supplier filter.
    ''' </summary>
    Private Sub CBSupplier_id_SelectedValueChanged(sender As Object, e As EventArgs) Handles CBSupplier_id.SelectedValueChanged
        If LblLoadComplete.Text = 1 Then
            Call LoadProductListSuggestByProductName(CBSupplier_id.SelectedValue.ToString)
            Call LoadProductListSuggestBySellerSku(CBSupplier_id.SelectedValue.ToString)
        End If
    End Sub
    ''' <summary>
    ''' Each suggestion reads "product_name *product_id -&gt; seller_sku", for example "Taza *125
    ''' -&gt; TZ-01". The id sits between "*" and " -", which are the delimiters
    ''' TxtSearchProductName_KeyDown hands to _ScrapBetween. The format and those delimiters must
    ''' therefore change together.
    ''' </summary>
    Private Sub LoadProductListSuggestByProductName(ByVal supplier_id As String)
        Dim cmd_product_list2 As New MySqlConnector.MySqlCommand()
        cmd_product_list2.CommandText = "SELECT a.product_id, a.product_name, a.seller_sku, a.cost_tax_inc, a.supplier_id, a.supplier_name FROM v_getProductListFull_2 AS a WHERE a.active = 1 AND a.supplier_id = @supplier_id"
        cmd_product_list2.Parameters.AddWithValue("@supplier_id", supplier_id) '@parametrocondicion
        Dim ds_product_list As DataSet = _GetDataSet(cmd_product_list2, "ds_product_list")

        Dim arr3 As New AutoCompleteStringCollection()
        For r = 0 To ds_product_list.Tables(0).Rows.Count - 1
            arr3.Add(ds_product_list.Tables(0).Rows(r).Item("product_name").ToString() & " *" & ds_product_list.Tables(0).Rows(r).Item("product_id").ToString & " -> " & ds_product_list.Tables(0).Rows(r).Item("seller_sku").ToString())
        Next
        TxtSearchProductName.AutoCompleteSource = AutoCompleteSource.CustomSource
        TxtSearchProductName.AutoCompleteCustomSource = arr3
        TxtSearchProductName.AutoCompleteMode = AutoCompleteMode.Suggest
    End Sub
    ''' <summary>
    ''' Runs the same query as the name list, but swaps sku and name around the id, giving for
    ''' example "TZ-01 *125 -&gt; Taza". TxtSearchSellerSku_KeyDown pulls the id out with the same
    ''' "*" and " -" delimiters.
    ''' </summary>
    Private Sub LoadProductListSuggestBySellerSku(ByVal supplier_id As String)
        Dim cmd_product_list2 As New MySqlConnector.MySqlCommand()
        cmd_product_list2.CommandText = "SELECT a.product_id, a.product_name, a.seller_sku, a.cost_tax_inc, a.supplier_id, a.supplier_name FROM v_getProductListFull_2 AS a WHERE a.active = 1 AND a.supplier_id = @supplier_id"
        cmd_product_list2.Parameters.AddWithValue("@supplier_id", supplier_id) '@parametrocondicion
        Dim ds_product_list As DataSet = _GetDataSet(cmd_product_list2, "ds_product_list")

        Dim arr3 As New AutoCompleteStringCollection()
        For r = 0 To ds_product_list.Tables(0).Rows.Count - 1
            arr3.Add(ds_product_list.Tables(0).Rows(r).Item("seller_sku").ToString() & " *" & ds_product_list.Tables(0).Rows(r).Item("product_id").ToString & " -> " & ds_product_list.Tables(0).Rows(r).Item("product_name").ToString())
        Next
        TxtSearchSellerSku.AutoCompleteSource = AutoCompleteSource.CustomSource
        TxtSearchSellerSku.AutoCompleteCustomSource = arr3
        TxtSearchSellerSku.AutoCompleteMode = AutoCompleteMode.Suggest
    End Sub
    ''' <summary>
    ''' On Enter, looks the product up by the id embedded in the chosen suggestion, not by the typed
    ''' name. Text that lacks the " *id -&gt;" segment gives _ScrapBetween no id to extract.
    ''' </summary>
    Private Sub TxtSearchProductName_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtSearchProductName.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim cmd_product_id As New MySqlConnector.MySqlCommand
            Dim str_product_id As String = _ScrapBetween(TxtSearchProductName.Text, "*", " -")
            cmd_product_id.CommandText = "SELECT * FROM v_getProductListFull_2 WHERE product_id = @product_id"
            cmd_product_id.Parameters.AddWithValue("@product_id", str_product_id)
            Dim ds_product_info As DataSet = _GetDataSet(cmd_product_id, "ds_product_info")
            Dim Count_order_list As Integer = ds_product_info.Tables(0).Rows.Count
            If Count_order_list > 0 Then
                'debemos de obtener el idregistro
                Dim row As DataRow = ds_product_info.Tables(0).Rows(0)

                ' Kits are refused, and only non-kit products get a grid row, always with quantity
                ' "1". Each Enter adds a new row even if the product is already listed, and
                ' Button1 saves every row separately.
                If row.Item("is_kit") = 0 Then
                    Dim row_datagrid() As String = {row.Item("product_id"),
                                                    row.Item("seller_sku"),
                                                    row.Item("product_name"),
                                                    row.Item("supplier_name"),
                                                    "1"}
                    DataGridView1.Rows.Add(row_datagrid)
                Else
                    RadMessageBox.Show("El articulo " & row.Item("seller_sku") & " es un kit. Registre los componentes del mismo, en lugar del kit.", "Articulo es kit", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)
                End If
                TxtSearchProductName.Text = ""
                TxtSearchProductName.Focus()
            Else
                ' When nothing matches, the search text stays in place and GroupBox3 is
                ' relabelled. The grid is left unchanged.
                GroupBox3.Text = "0 Items"
                MsgBox("Sin resultados en la busqueda", vbCritical, "Sin resultados")
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' Works like the product name handler, but reads the id from the " *id -&gt;" segment of a
    ''' seller SKU suggestion.
    ''' </summary>
    Private Sub TxtSearchSellerSku_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtSearchSellerSku.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim cmd_product_id As New MySqlConnector.MySqlCommand


            Dim str_product_id As String = _ScrapBetween(TxtSearchSellerSku.Text, "*", " -")
            cmd_product_id.CommandText = "SELECT * FROM v_getProductListFull_2 WHERE product_id = @product_id"
            cmd_product_id.Parameters.AddWithValue("@product_id", str_product_id)
            Dim ds_product_info As DataSet = _GetDataSet(cmd_product_id, "ds_product_info")
            Dim Count_order_list As Integer = ds_product_info.Tables(0).Rows.Count
            If Count_order_list > 0 Then
                'debemos de obtener el idregistro
                Dim row As DataRow = ds_product_info.Tables(0).Rows(0)

                ' As with the name search, kits are refused, and each accepted product adds a
                ' fresh row with quantity "1".
                If row.Item("is_kit") = 0 Then
                    Dim row_datagrid() As String = {row.Item("product_id"),
                                                    row.Item("seller_sku"),
                                                    row.Item("product_name"),
                                                    row.Item("supplier_name"),
                                                    "1"}
                    DataGridView1.Rows.Add(row_datagrid)
                Else
                    RadMessageBox.Show("El articulo " & row.Item("seller_sku") & " es un kit. Registre los componentes del mismo, en lugar del kit.", "Articulo es kit", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)
                End If
                TxtSearchSellerSku.Text = ""
                TxtSearchSellerSku.Focus()
            Else
                GroupBox3.Text = "0 Items"
                MsgBox("Sin resultados en la busqueda", vbCritical, "Sin resultados")
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' Every validation failure throws, and the single Catch at the end shows the message. The form
    ''' therefore stays open with its data intact.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim return_id As Integer = 0
        Try
            Dim channel_id As Integer = CBChannel_id.SelectedValue

            Dim carrier_id As Integer = CBCarrier_id.SelectedValue
            Dim reference_ordernumber As String = ReferenceOrderNumberTXT.Text
            Dim tracking_number As String = TrackingNumberTXT.Text
            Dim return_status_id As Integer = ReturnStatusIdCB.SelectedValue
            Dim reason_id As Integer = ReasonIdCB.SelectedValue
            Dim merchandise_state_id As Integer = MerchandiseStateIdCB.SelectedValue
            Dim comments As String = CommentsTXT.Text
            Dim items As Integer = DataGridView1.Rows.Count

            ' The checks run in this order and stop at the first failure. The length limits reject
            ' anything under 4 characters, so "123" fails and "1234" passes.
            If channel_id = 0 Then
                Throw New Exception("Seleccione el canal.")
            ElseIf carrier_id = 0 Then
                Throw New Exception("Seleccione la paqueteria.")
            ElseIf Len(reference_ordernumber) < 4 Then
                ReferenceOrderNumberTXT.Focus()
                Throw New Exception("Escriba el numero de pedido de referencia para esta orden.")
            ElseIf Len(tracking_number) < 4 Then
                TrackingNumberTXT.Focus()
                Throw New Exception("Escriba el numero de guia de retorno.")
            Else
                ' A new return must not reuse a tracking number that _CountTrackingNumber reports,
                ' and its status is forced to 1 whatever the combo box shows. Edits need a status
                ' to be chosen explicitly.
                If SourceLBL.Text = 1 Then
                    If _CountTrackingNumber(tracking_number) Then
                        TrackingNumberTXT.Focus()
                        Throw New Exception("Este numero de guia ya fue registrado.")
                    End If
                    return_status_id = 1 'se pone como si fuera un registro y no se modifica
                Else
                    If return_status_id = 0 Then
                        Throw New Exception("Seleccione el nuevo estatus.")
                    End If
                End If

                If reason_id = 0 Then
                    Throw New Exception("Seleccione el motivo de la devolucion.")
                End If
                If merchandise_state_id = 0 Then
                    Throw New Exception("Seleccione el estado de la mercancia.")
                End If

                ' The reference order is looked up only after all header checks pass and only when
                ' the grid has rows.
                If items > 0 Then

                    'todo se obtiene de este objeto
                    Dim SQLHelper As New MerchantBLLWPF.Modelos.clsConexion
                    Dim DT1 As DataTable
                    ' The reference number must match a sale_order_header row. In new mode, the
                    ' sale_order_id of the first match is stored with every return created.
                    DT1 = SQLHelper.TraeDataTable("SELECT * FROM sale_order_header WHERE reference_order_number=@reference_order_number", {New MySqlConnector.MySqlParameter("@reference_order_number", reference_ordernumber)}, CommandType.Text)

                    If DT1.Rows.Count = 0 Then
                        Throw New Exception("No se encontro el numero de pedido.")
                    End If

                    ' Each grid row is handled on its own. Rows processed before a later row
                    ' throws have already been written when the Catch shows the error.
                    For Each row As DataGridViewRow In DataGridView1.Rows
                        Dim product_id As Integer = row.Cells("product_id").Value
                        Dim quantity As Integer = row.Cells("quantity").Value
                        Dim seller_sku As String = row.Cells("seller_sku").Value

                        Dim DT2 As DataTable
                        ' If the product id is not found, DT2.Rows(0) below throws and the Catch
                        ' reports it.
                        DT2 = SQLHelper.TraeDataTable("SELECT is_kit FROM product WHERE product_id='" & product_id & "';", {}, CommandType.Text)

                        Dim row2 As DataRow = DT2.Rows(0)
                        If row2.Item("is_kit") = 0 Then
                            If SourceLBL.Text = 1 Then
                                ' return_id is overwritten on each row, so the final message shows
                                ' the id of the last return created.
                                return_id = _addReturn(product_id,
                                             seller_sku,
                                             reference_ordernumber,
                                             channel_id,
                                             tracking_number,
                                             carrier_id,
                                             return_status_id,
                                             reason_id,
                                             merchandise_state_id,
                                             quantity,
                                             comments,
                                             DT1.Rows(0).Item("sale_order_id"))
                            Else
                                ' In edit mode, every grid row updates the same return id taken
                                ' from ReturnIdTXT.
                                return_id = ReturnIdTXT.Text
                                ' Status 5 writes stock when the return was not already at 5. It
                                ' needs warehouse_changestock = 1, a merchandise state other than 7
                                ' and a chosen warehouse, and each check throws before any write
                                ' for this row.
                                If return_status_id = 5 And loaded_status_id <> 5 Then
                                    If ds_userinfo.Tables(0).Rows(0).Item("warehouse_changestock") = 1 Then
                                        If merchandise_state_id = 7 Then
                                            Throw New Exception("Favor de verificar el estado de la mercancia.")
                                        Else
                                            ' The dialog opens once for each qualifying row, and
                                            ' selected_location_id is read after it closes.
                                            My.Forms.ReturnsLocationList.ShowDialog()

                                            If selected_location_id = 0 Then
                                                Throw New Exception("No se selecciono ningun almacen.")
                                            End If
                                            Call _updReturn(return_id,
                                             product_id,
                                             seller_sku,
                                             reference_ordernumber,
                                             channel_id,
                                             tracking_number,
                                             carrier_id,
                                             return_status_id,
                                             reason_id,
                                             merchandise_state_id,
                                             quantity,
                                             comments,
                                             selected_location_id)

                                            ' After _updReturn has received the location, it is
                                            ' written to the return row again here. Stock is then
                                            ' increased at that location, with 5 and 18 passed as
                                            ' given.
                                            Dim cmd4 As New MySqlConnector.MySqlCommand
                                            cmd4.CommandText = "UPDATE `return` SET location_id = " & selected_location_id & " WHERE id_return = " & return_id
                                            _InsertUpdateData(cmd4)

                                            Call _ProductStockUpdate(product_id,
                                                                 quantity,
                                                                 5,
                                                                 return_id,
                                                                 "Ingreso por devolucion",
                                                                18,
                                                                 selected_location_id)

                                        End If
                                    Else
                                        Throw New Exception("No tiene privilegios para modificar el inventario (warehouse_changestock=0).")
                                    End If

                                Else
                                    ' Statuses other than 5, and a return already at 5, update the
                                    ' return with location 0 and do not touch stock.
                                    Call _updReturn(return_id,
                                             product_id,
                                             seller_sku,
                                             reference_ordernumber,
                                             channel_id,
                                             tracking_number,
                                             carrier_id,
                                             return_status_id,
                                             reason_id,
                                             merchandise_state_id,
                                             quantity,
                                             comments,
                                             0)
                                End If
                            End If

                        Else
                            ' Kit rows are skipped with a message and the loop moves on, so the
                            ' success message below still appears.
                            RadMessageBox.Show("El articulo " & seller_sku & " es un kit. Registre los componentes del mismo, en lugar del kit.", "Articulo es kit", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)
                        End If
                    Next

                    MsgBox("Se guardo correctamente informacion: " & return_id, vbInformation, "Devoluciones")

                    ' The form closes only after every row has been processed without an
                    ' exception.
                    Me.Dispose()

                Else
                    Throw New Exception("Debe agregar el producto que desea ingresar.")
                End If

            End If

        Catch ex As Exception
            RadMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)
        End Try
    End Sub
End Class
