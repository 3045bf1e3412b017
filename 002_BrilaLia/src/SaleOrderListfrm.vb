' Lists sale-order lines from the view v_getOrderlistSalidasMenudeo, narrowed by filter combos and
' a search box, and lets the user change line status in bulk, export checked lines to a text file,
' or open one order. Load fills the four filter combos, each with a placeholder row whose value
' tells the search to skip that filter. _SearchSaleDeliveryOrderList builds the query, fetches it
' through _GetDataSet and rebuilds the grid with a leading checkbox column named "chk". The bulk
' action, the export and the select links all read that column, so they only act once a search has
' filled the grid. The bulk action ends by running the search again, which rebuilds the grid and
' leaves every checkbox cleared.
Imports Telerik.WinControls.UI
Public Class SaleOrderListfrm
    ''' <summary>
    ''' Each combo query UNIONs a placeholder row with the table rows and sorts by the name column
    ''' (ORDER BY 2). SelectedIndex 0 then selects whichever row sorts first by name, which is the
    ''' placeholder only when its hyphen-prefixed name sorts ahead of the real names.
    ''' </summary>
    Private Sub SaleOrderListfrm_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim ds As DataSet
        Dim dsCustomer, dsStatus, dsSOType As DataSet
        Dim sConsulta As String
        Dim cmd As New MySqlConnector.MySqlCommand

        ' Only suppliers with active = 1 are offered. The placeholder's value 0 is what the search
        ' treats as "no supplier filter".
        sConsulta = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        cmd.CommandText = sConsulta
        ds = _GetDataSet(cmd, "ds_supplier_list")

        With CBSupplier_id
            .DataSource = ds.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0
        End With

        ' A fresh command object is used here. The status and order-type queries below reuse it by
        ' replacing CommandText, which works because none of these queries adds parameters.
        cmd = New MySqlConnector.MySqlCommand
        ' Lists only customers that appear on sale_order_type_id = 1 rows of the view. GROUP BY
        ' customer_id, customer_name gives one entry per customer.
        cmd.CommandText = "SELECT 0 AS 'customer_id', '--Todos--' AS 'customer_name' UNION SELECT customer_id,customer_name FROM v_getOrderlistSalidasMenudeo WHERE 1=1 AND (sale_order_type_id = 1) GROUP BY customer_id,customer_name ORDER BY 2;"
        dsCustomer = _GetDataSet(cmd, "ds_channel_list")
        With CustomerIdCB
            .DataSource = dsCustomer.Tables(0)
            .DisplayMember = "customer_name"
            .ValueMember = "customer_id"
            .SelectedIndex = 0
        End With

        ' Statuses come from the whole sale_order_status table. The placeholder value 0 makes the
        ' search skip the status filter.
        cmd.CommandText = "SELECT 0 AS 'sale_order_status_id', '--Todos--' AS 'status_name' UNION SELECT sale_order_status_id,status_name FROM sale_order_status ORDER BY 2;"
        dsStatus = _GetDataSet(cmd, "ds_status_list")
        With StatusIdCB
            .DataSource = dsStatus.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "sale_order_status_id"
            .SelectedIndex = 0
        End With

        cmd.CommandText = "SELECT 1 AS 'sale_order_type_id', '--Todos--' AS 'order_sale_name' UNION SELECT sale_order_type_id,order_sale_name FROM sale_order_type ORDER BY 2;"
        dsSOType = _GetDataSet(cmd, "ds_sale_order_type_list")
        With OrderTypeCB
            .DataSource = dsSOType.Tables(0)
            .DisplayMember = "order_sale_name"
            .ValueMember = "sale_order_type_id"
            .SelectedIndex = 0
        End With
    End Sub
    ''' <summary>
    ''' Runs the search with the current filter values.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        _SearchSaleDeliveryOrderList()
    End Sub
    ''' <summary>
    ''' Reads every filter control, appends one AND clause per active filter to a base query, and
    ''' rebinds DataGridView1 to the result. It is called from the search button and again after a
    ''' bulk status change.
    ''' </summary>
    Sub _SearchSaleDeliveryOrderList()
        ' Each SelectedValue is turned into a string and then converted implicitly to Integer. A
        ' non-numeric value would throw InvalidCastException, and an empty selection would throw
        ' NullReferenceException on ToString.
        Dim customer_id As Integer = CustomerIdCB.SelectedValue.ToString
        Dim supplier_id As Integer = CBSupplier_id.SelectedValue.ToString
        Dim sale_order_status_id As Integer = StatusIdCB.SelectedValue.ToString
        Dim sale_order_type_id As Integer = OrderTypeCB.SelectedValue.ToString
        Dim channel_status_id As String = ChannelStatusCB.SelectedItem.Text
        Dim nRows As Integer
        Dim cmd As New MySqlConnector.MySqlCommand
        Dim ds As DataSet
        Dim search As String = SearchTxt.Text

        ' The grid is emptied before querying. An empty result therefore leaves no stale rows, and
        ' the old columns, including "chk", are gone before they are rebuilt.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        ' This label is reset to "..." only at the end of a successful search. The zero-row exit
        ' leaves "Ejecutando query..." showing.
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."
        ' WHERE 1=1 lets every optional filter be appended uniformly with " AND (...)".
        cmd.CommandText = "SELECT * FROM v_getOrderlistSalidasMenudeo WHERE 1=1"

        ' Search text is applied only when it has at least four characters: "1234" filters, "123"
        ' is ignored. The single @search parameter is matched exactly against the three
        ' order-number columns and as a substring against seller_sku and product_name.
        If Len(search) > 3 Then
            cmd.CommandText &= " AND (sale_order_id = @search OR purchase_order_id = @search OR reference_order_number = @search OR seller_sku like CONCAT('%', @search, '%') OR product_name like CONCAT('%', @search, '%'))"
            cmd.Parameters.AddWithValue("@search", search)
        End If

        ' A value of 0 comes from a placeholder row and means no filter. Non-zero ids are appended
        ' to the SQL as integer literals.
        If customer_id <> 0 Then
            cmd.CommandText &= " AND (customer_id = " & customer_id & ")"
        End If
        If supplier_id <> 0 Then
            cmd.CommandText &= " AND (supplier_id = " & supplier_id & ")"
        End If
        If sale_order_status_id <> 0 Then
            cmd.CommandText &= " AND (sale_order_status_id = " & sale_order_status_id & ")"
        End If
        If sale_order_type_id <> 0 Then
            cmd.CommandText &= " AND (sale_order_type_id = " & sale_order_type_id & ")"
        End If
        If sale_order_type_id <> 0 Then
            cmd.CommandText &= " AND (sale_order_type_id = " & sale_order_type_id & ")"
        End If
        If Len(channel_status_id) > 0 Or Not IsNothing(channel_status_id) Then
            If channel_status_id <> "Todos" Then
                cmd.CommandText &= " AND (ml_shipping_status = @channel_status)"
                cmd.Parameters.AddWithValue("@channel_status", channel_status_id)
            End If
        End If
        ' Rows with product_id 30100 are excluded from every search, whatever the filters.
        cmd.CommandText &= " AND (product_id <> 30100)"
        ' The sort is by the second column of the view's select list, so reordering the view's
        ' columns changes this order.
        cmd.CommandText &= " ORDER BY 2"

        ' _GetDataSet runs the assembled command, and the rows are read from its first table.
        ds = _GetDataSet(cmd, "ds_orderlist")

        nRows = ds.Tables(0).Rows.Count
        ' With no rows, the result caption shows 0, a message box is shown, and the method returns
        ' before any column is built.
        If nRows <= 0 Then
            GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Exit Sub
        Else
            GroupBox2.Text = "Resultado: " & nRows & " registros"
        End If

        ' Auto-generamos las columnas en false para que solo se muestren las columnas que deseamos
        DataGridView1.AutoGenerateColumns = False
        '1.Ponemos el numero de columnas que tendra nuestra tabla.
        DataGridView1.ColumnCount = 34

        'Agrgamos el CheckBox
        Dim chkboxColumn As New DataGridViewCheckBoxColumn
        chkboxColumn.HeaderText = ""
        chkboxColumn.Width = 25
        chkboxColumn.Name = "chk"
        ' ColumnCount = 34 created unbound text columns 0–33. Inserting the checkbox at index 0
        ' shifts them to 1–34, giving 35 columns, which is why the settings below address indices
        ' 1 through 34. The name "chk" is looked up by the bulk action and the select links, and
        ' the export reads it as Cells(0).
        DataGridView1.Columns.Insert(0, chkboxColumn)

        '2. Creamas las columnas para los registros
        DataGridView1.Columns(1).Name = "count_items"
        ' With AutoGenerateColumns off, each column below shows the view column named in its
        ' DataPropertyName. Its Name is the key that other handlers pass to Cells("...").
        DataGridView1.Columns(1).HeaderText = "#Items"
        DataGridView1.Columns(1).DataPropertyName = "count_items"
        DataGridView1.Columns(1).Width = 10
        DataGridView1.Columns(1).ReadOnly = True
        DataGridView1.Columns(1).Visible = True


        ' Other handlers read the order id from the "sale_order_id" cell: the bulk action and the
        ' double-click handler.
        DataGridView1.Columns(2).Name = "sale_order_id"
        DataGridView1.Columns(2).HeaderText = "#SO_iD"
        DataGridView1.Columns(2).DataPropertyName = "sale_order_id"
        DataGridView1.Columns(2).Width = 60
        DataGridView1.Columns(2).ReadOnly = True

        DataGridView1.Columns(3).Name = "status_name"
        DataGridView1.Columns(3).HeaderText = "EstatusMerchant"
        DataGridView1.Columns(3).DataPropertyName = "status_name"
        DataGridView1.Columns(3).ReadOnly = True
        DataGridView1.Columns(3).Width = 50

        DataGridView1.Columns(4).Name = "ml_shipping_status"
        DataGridView1.Columns(4).HeaderText = "EstatusCanal"
        DataGridView1.Columns(4).DataPropertyName = "ml_shipping_status"
        DataGridView1.Columns(4).ReadOnly = True
        DataGridView1.Columns(4).Width = 50

        DataGridView1.Columns(5).Name = "reference_order_number"
        DataGridView1.Columns(5).HeaderText = "OrdenCanal"
        DataGridView1.Columns(5).DataPropertyName = "reference_order_number"
        DataGridView1.Columns(5).Width = 70
        DataGridView1.Columns(5).ReadOnly = True

        DataGridView1.Columns(6).Name = "product_id"
        DataGridView1.Columns(6).HeaderText = "SKU"
        DataGridView1.Columns(6).DataPropertyName = "product_id"
        DataGridView1.Columns(6).Width = 50
        DataGridView1.Columns(6).ReadOnly = True

        DataGridView1.Columns(7).Name = "seller_sku"
        DataGridView1.Columns(7).HeaderText = "SellerSku"
        DataGridView1.Columns(7).DataPropertyName = "seller_sku"
        DataGridView1.Columns(7).Width = 70
        DataGridView1.Columns(7).ReadOnly = True

        DataGridView1.Columns(8).Name = "product_name"
        DataGridView1.Columns(8).HeaderText = "Item"
        DataGridView1.Columns(8).DataPropertyName = "product_name"
        DataGridView1.Columns(8).ReadOnly = True
        ' Item and Proveedor get no fixed Width. AutoSizeMode None with Resizable True lets the
        ' user drag them to size.
        DataGridView1.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(8).Resizable = DataGridViewTriState.True

        DataGridView1.Columns(9).Name = "supplier_name"
        DataGridView1.Columns(9).HeaderText = "Proveedor"
        DataGridView1.Columns(9).DataPropertyName = "supplier_name"
        DataGridView1.Columns(9).ReadOnly = True
        DataGridView1.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(9).Resizable = DataGridViewTriState.True

        ' The bulk action reads "quantity" and passes it as the amount to _ProductStockUpdate for
        ' "Surtido".
        DataGridView1.Columns(10).Name = "quantity"
        DataGridView1.Columns(10).HeaderText = "Cant"
        DataGridView1.Columns(10).DataPropertyName = "quantity"
        DataGridView1.Columns(10).Width = 30
        DataGridView1.Columns(10).ReadOnly = True

        DataGridView1.Columns(11).Name = "qty_available_fenvevia"
        DataGridView1.Columns(11).HeaderText = "InvFENVEVIA"
        DataGridView1.Columns(11).DataPropertyName = "qty_available_fenvevia"
        DataGridView1.Columns(11).Width = 30
        DataGridView1.Columns(11).ReadOnly = True
        ' Hidden columns stay bound and are still written by the export, which walks every column
        ' regardless of Visible.
        DataGridView1.Columns(11).Visible = False

        DataGridView1.Columns(12).Name = "qty_available_almex"
        DataGridView1.Columns(12).HeaderText = "InvAlmex"
        DataGridView1.Columns(12).DataPropertyName = "qty_available_almex"
        DataGridView1.Columns(12).Width = 30
        DataGridView1.Columns(12).ReadOnly = True

        DataGridView1.Columns(13).Name = "purchase_order_id"
        DataGridView1.Columns(13).HeaderText = "#PO_iD"
        DataGridView1.Columns(13).DataPropertyName = "purchase_order_id"
        DataGridView1.Columns(13).Width = 70
        DataGridView1.Columns(13).ReadOnly = True

        DataGridView1.Columns(14).Name = "purchase_line_status_id"
        DataGridView1.Columns(14).HeaderText = "#PO_Estatus"
        DataGridView1.Columns(14).DataPropertyName = "purchase_line_status_id"
        DataGridView1.Columns(14).Width = 70
        DataGridView1.Columns(14).ReadOnly = True

        DataGridView1.Columns(15).Name = "user_name"
        DataGridView1.Columns(15).HeaderText = "Usuario"
        DataGridView1.Columns(15).DataPropertyName = "user_name"
        DataGridView1.Columns(15).Width = 70
        DataGridView1.Columns(15).ReadOnly = True

        DataGridView1.Columns(16).Name = "date_add"
        DataGridView1.Columns(16).HeaderText = "FechaCreacion"
        DataGridView1.Columns(16).DataPropertyName = "date_add"
        DataGridView1.Columns(16).Width = 70
        DataGridView1.Columns(16).ReadOnly = True

        DataGridView1.Columns(17).Name = "DaysDiff"
        DataGridView1.Columns(17).HeaderText = "DaysDiff"
        DataGridView1.Columns(17).DataPropertyName = "DaysDiff"
        DataGridView1.Columns(17).Width = 70
        DataGridView1.Columns(17).ReadOnly = True

        DataGridView1.Columns(18).Name = "customer_name"
        DataGridView1.Columns(18).HeaderText = "Cliente"
        DataGridView1.Columns(18).DataPropertyName = "customer_name"
        DataGridView1.Columns(18).Width = 70
        DataGridView1.Columns(18).ReadOnly = True

        DataGridView1.Columns(19).Name = "carrier_name"
        DataGridView1.Columns(19).HeaderText = "Paqueteria"
        DataGridView1.Columns(19).DataPropertyName = "carrier_name"
        DataGridView1.Columns(19).Width = 70
        DataGridView1.Columns(19).ReadOnly = True


        DataGridView1.Columns(20).Name = "tracking_number"
        DataGridView1.Columns(20).HeaderText = "TrackingNumber"
        DataGridView1.Columns(20).DataPropertyName = "tracking_number"
        DataGridView1.Columns(20).Width = 70
        DataGridView1.Columns(20).ReadOnly = True

        ' The bulk action uses this detail id, with sale_order_id, to tell which line to update.
        DataGridView1.Columns(21).Name = "sale_order_detail_id"
        DataGridView1.Columns(21).HeaderText = "Linea"
        DataGridView1.Columns(21).DataPropertyName = "sale_order_detail_id"
        DataGridView1.Columns(21).Width = 70
        DataGridView1.Columns(21).ReadOnly = True

        DataGridView1.Columns(22).Name = "warehouse_name"
        DataGridView1.Columns(22).HeaderText = "Almacen"
        DataGridView1.Columns(22).DataPropertyName = "warehouse_name"
        DataGridView1.Columns(22).Width = 70
        DataGridView1.Columns(22).ReadOnly = True

        DataGridView1.Columns(23).Name = "timing"
        DataGridView1.Columns(23).HeaderText = "Timing"
        DataGridView1.Columns(23).DataPropertyName = "timing"
        DataGridView1.Columns(23).Width = 70
        DataGridView1.Columns(23).ReadOnly = True


        DataGridView1.Columns(24).Name = "customer_id"
        DataGridView1.Columns(24).HeaderText = "CustomerId"
        DataGridView1.Columns(24).DataPropertyName = "customer_id"
        DataGridView1.Columns(24).Width = 10
        DataGridView1.Columns(24).ReadOnly = True
        DataGridView1.Columns(24).Visible = False

        DataGridView1.Columns(25).Name = "shipping_recipient"
        DataGridView1.Columns(25).HeaderText = "ShippingRecipient"
        DataGridView1.Columns(25).DataPropertyName = "shipping_recipient"
        DataGridView1.Columns(25).Width = 10
        DataGridView1.Columns(25).ReadOnly = True
        DataGridView1.Columns(25).Visible = False

        DataGridView1.Columns(26).Name = "url"
        DataGridView1.Columns(26).HeaderText = "URL"
        DataGridView1.Columns(26).DataPropertyName = "url"
        DataGridView1.Columns(26).Width = 10
        DataGridView1.Columns(26).ReadOnly = True
        DataGridView1.Columns(26).Visible = False

        DataGridView1.Columns(27).Name = "shipping_id_number"
        DataGridView1.Columns(27).HeaderText = "CartNo."
        DataGridView1.Columns(27).DataPropertyName = "shipping_id_number"
        DataGridView1.Columns(27).Width = 10
        DataGridView1.Columns(27).ReadOnly = True
        DataGridView1.Columns(27).Visible = True


        DataGridView1.Columns(28).Name = "codebar"
        DataGridView1.Columns(28).HeaderText = "Barcode"
        DataGridView1.Columns(28).DataPropertyName = "codebar"
        DataGridView1.Columns(28).Width = 10
        DataGridView1.Columns(28).ReadOnly = True
        DataGridView1.Columns(28).Visible = False

        DataGridView1.Columns(29).Name = "cost_tax_inc"
        DataGridView1.Columns(29).HeaderText = "cost_tax_inc"
        DataGridView1.Columns(29).DataPropertyName = "cost_tax_inc"
        DataGridView1.Columns(29).Width = 10
        DataGridView1.Columns(29).ReadOnly = True
        DataGridView1.Columns(29).Visible = False

        DataGridView1.Columns(30).Name = "cost_tax_exc"
        DataGridView1.Columns(30).HeaderText = "cost_tax_exc"
        DataGridView1.Columns(30).DataPropertyName = "cost_tax_exc"
        DataGridView1.Columns(30).Width = 10
        DataGridView1.Columns(30).ReadOnly = True
        DataGridView1.Columns(30).Visible = False

        DataGridView1.Columns(31).Name = "is_kit"
        DataGridView1.Columns(31).HeaderText = "is_kit"
        DataGridView1.Columns(31).DataPropertyName = "is_kit"
        DataGridView1.Columns(31).Width = 10
        DataGridView1.Columns(31).ReadOnly = True
        DataGridView1.Columns(31).Visible = False

        DataGridView1.Columns(32).Name = "sale_order_status_id"
        DataGridView1.Columns(32).HeaderText = "sale_order_status_id"
        DataGridView1.Columns(32).DataPropertyName = "sale_order_status_id"
        DataGridView1.Columns(32).Width = 10
        DataGridView1.Columns(32).ReadOnly = True
        DataGridView1.Columns(32).Visible = False

        DataGridView1.Columns(33).Name = "supplier_id"
        DataGridView1.Columns(33).HeaderText = "supplier_id"
        DataGridView1.Columns(33).DataPropertyName = "supplier_id"
        DataGridView1.Columns(33).Width = 10
        DataGridView1.Columns(33).ReadOnly = True
        DataGridView1.Columns(33).Visible = False

        DataGridView1.Columns(34).Name = "tracking_base64"
        DataGridView1.Columns(34).HeaderText = "tracking_base64"
        DataGridView1.Columns(34).DataPropertyName = "tracking_base64"
        DataGridView1.Columns(34).Width = 10
        DataGridView1.Columns(34).ReadOnly = True
        DataGridView1.Columns(34).Visible = False

        ' Finalmente agregamos los datos de la consulta.
        DataGridView1.DataSource = ds.Tables(0)

        ' Clears the "Ejecutando query..." message once the grid is bound.
        MDIParent1.MDIMessage_lbl.Text = "..."

    End Sub
    ''' <summary>
    ''' After a Yes/No confirmation, applies the action chosen in ActionMerchantCB to every checked
    ''' grid row, then refreshes the list.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim userResponse As Integer = Telerik.WinControls.RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo en MERCHANT, desea continuar?", "Aviso", Windows.Forms.MessageBoxButtons.YesNo)
        ' Show returns a DialogResult, and 7 is DialogResult.No, so only a No answer stops here.
        If userResponse = 7 Then Exit Sub
        ' The action is matched by displayed text. Text that matches none of the branches below
        ' leaves the checked rows untouched.
        Dim action As String = ActionMerchantCB.SelectedItem.Text
        Dim i As Integer
        Dim sale_order_id, sale_order_detail_id, product_id, qty As Integer
        For i = 0 To DataGridView1.Rows.Count - 1
            ' An unchecked row's cell holds False or Nothing, and both evaluate as False here, so
            ' only rows ticked via the checkbox or "select all" are processed.
            If DataGridView1.Rows(i).Cells("chk").Value Then
                sale_order_id = DataGridView1.Rows(i).Cells("sale_order_id").Value
                sale_order_detail_id = DataGridView1.Rows(i).Cells("sale_order_detail_id").Value
                product_id = DataGridView1.Rows(i).Cells("product_id").Value
                qty = DataGridView1.Rows(i).Cells("quantity").Value
                ' Only "Surtido" also changes stock, calling _ProductStockUpdate before setting
                ' status 2. Each of the other actions only sets its own fixed status id: Cancelar
                ' 5, Pendiente 1, Entregado 12, Enviado 11.
                If action = "Surtido" Then
                    'Disminuir inventario
                    _ProductStockUpdate(product_id, qty, 3, sale_order_id, sale_order_detail_id, 1, 18)
                    _updSaleOrderStatus(sale_order_id, sale_order_detail_id, 2)
                ElseIf action = "Cancelar" Then
                    _updSaleOrderStatus(sale_order_id, sale_order_detail_id, 5)
                ElseIf action = "Pendiente" Then
                    _updSaleOrderStatus(sale_order_id, sale_order_detail_id, 1)
                ElseIf action = "Entregado" Then
                    _updSaleOrderStatus(sale_order_id, sale_order_detail_id, 12)
                ElseIf action = "Enviado" Then
                    _updSaleOrderStatus(sale_order_id, sale_order_detail_id, 11)
                End If
            End If
        Next
        ' Re-running the search shows the new statuses but rebuilds the grid, so every checkbox
        ' comes back cleared. If any call above throws, the remaining rows and this refresh are
        ' skipped.
        _SearchSaleDeliveryOrderList()
    End Sub
    ''' <summary>
    ''' Writes the header and the checked grid rows as a semicolon-separated text file in
    ''' C:\MerchantExportCOL, then opens that folder.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim mydate As DateTime = DateTime.Now
        Dim strPath As String = "C:\MerchantExportCOL"
        ' Creates the export folder on first use. CreateDirectory would also create any missing
        ' parent folders.
        If System.IO.Directory.Exists(strPath) = False Then System.IO.Directory.CreateDirectory(strPath)
        Dim file As System.IO.StreamWriter
        ' The name holds the padded year, month, day, hour, minute and second. For example, 3 March
        ' 2024 at 14:07:00 gives "SOlisting_20240303140700.txt". CreateText overwrites an existing
        ' file.
        file = System.IO.File.CreateText(strPath & "\SOlisting_" & mydate.ToString("yyyyMMddHHmmss") & ".txt")

        ' Fields are separated by ";". Semicolons inside names and values are stripped so that
        ' every line keeps the same field count.
        Dim csvFs = ";"
        ' cols is the last column index, not the count: 35 grid columns give 34, and the loops run
        ' from 0 to 34.
        Dim cols As Integer = DataGridView1.Columns.Count - 1
        Dim n As Integer

        Dim line As String = ""

        With DataGridView1
            'Encabezados
            Dim flg_headers As Boolean = True
            If flg_headers Then
                For n = 0 To cols
                    ' A separator goes after every field except the last. For example, columns
                    ' chk, count_items and sale_order_id give "chk;count_items;sale_order_id". If
                    ' no search has run, cols is -1 and the header line is empty.
                    line += Replace(.Columns(n).Name, csvFs, "") & IIf(n < cols, csvFs, "")
                Next
                file.WriteLine(line)
            End If

            ' Only rows whose column 0 checkbox is True are written. The checkbox column itself is
            ' exported too, so each written line starts with "True".
            For r = 0 To .Rows.Count - 1
                If .Rows(r).Cells(0).Value Then
                    'Campos
                    line = ""
                    For c = 0 To cols
                        ' A null database value binds as DBNull, whose ToString gives an empty
                        ' field.
                        line += Replace(.Rows(r).Cells(c).Value.ToString, csvFs, "") & IIf(c < cols, csvFs, "")
                    Next
                    file.WriteLine(line)
                End If
            Next

        End With
        ' Closing flushes the buffered writer. The success message and the folder opening come
        ' only after the file is complete.
        file.Close()
        MsgBox("Se exporto correctamente")
        ' Passing a folder path to Process.Start opens it in the Windows shell so the user can
        ' find the new file.
        Process.Start("C:\MerchantExportCOL")
    End Sub

    ''' <summary>
    ''' Ticks the "chk" cell on every grid row, so a following bulk action or export covers all
    ''' listed lines.
    ''' </summary>
    Private Sub LinkSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        Dim i As Integer
        For i = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i).Cells("chk").Value = True
        Next
    End Sub

    ''' <summary>
    ''' Clears the "chk" cell on every grid row.
    ''' </summary>
    Private Sub LinkUnselectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        Dim i As Integer
        For i = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i).Cells("chk").Value = False
        Next
    End Sub

    ''' <summary>
    ''' Opens the default instance of SaleOrderFormfrm for the current row's order. The form's
    ''' SourceLBL is set to 0 and its TxtSaleOrderId to the order id before Show is called.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        Dim sale_order_id As Integer = DataGridView1.CurrentRow.Cells("sale_order_id").Value
        SaleOrderFormfrm.SourceLBL.Text = 0
        SaleOrderFormfrm.TxtSaleOrderId.Text = sale_order_id
        SaleOrderFormfrm.Show()
    End Sub
End Class
