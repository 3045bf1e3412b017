' Lists product returns from the mu_v_returninfo view in a grid and lets the user act on the rows
' they tick. The filters are channel, supplier, status, reason, merchandise state, free text and
' one of two date fields. Load fills the five filter list boxes and enables the action controls
' according to the user's warehouse_returns permission. _Search builds the SQL, binds the result
' and lays out a fixed set of columns headed by a "chk" checkbox column, and every later action
' reads that layout by column name or index. Export writes ticked rows to a semicolon file, the
' bulk button stocks, re-statuses or deletes ticked returns and then calls _Search again, and
' double-clicks open return or sale order details.
Imports System.IO
Imports System.Windows.Forms.LinkLabel
Imports MySqlConnector
Imports Telerik.WinControls

Public Class ReturnList
    ''' <summary>
    ''' Read as the target location after the ReturnsLocationList dialog closes in the
    ''' IngresarInventario action, where 0 stops the action. Nothing in this class sets it back to 0
    ''' after use.
    ''' </summary>
    Public selected_location_id As Integer = 0
    ''' <summary>
    ''' Only ever assigned 0 in this class, on each way out of the Eliminar branch that reaches an
    ''' assignment; it is not read here.
    ''' </summary>
    Public alpha_level As Integer = 0
    ''' <summary>
    ''' Fills each filter list from its own query, each headed by a sentinel row with id 0 that
    ''' _Search treats as no filter when it is the only selection. It then sets the default dates
    ''' and the permission-gated controls.
    ''' </summary>
    Private Sub ReturnList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The supplier list offers only suppliers that occur in mu_v_returninfo. ORDER BY 2 sorts
        ' the whole UNION by the name column, so the sentinel row lands wherever its text sorts
        ' among the names.
        Dim cmd As New MySqlCommand
        ' Fill supplier list
        cmd.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION " &
                          "SELECT DISTINCT supplier_id, supplier_name " &
                          "FROM mu_v_returninfo ORDER BY 2"

        Dim ds_supplier As DataSet = _GetDataSet(cmd, "ds_supplier_list")

        ' The column names set as ValueMember here are the same names _Search uses to read each
        ' selected item, so renaming one needs both places changed.
        With LBSupplierId
            .DataSource = ds_supplier.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            ' Selects the first row of the sorted result, which for the name-sorted lists is
            ' whichever text sorts first.
            .SelectedIndex = 0
        End With

        ' Fill customer list
        Dim cmd_list As New MySqlCommand
        ' cmd_list is reused for the four remaining lists, and each use only replaces CommandText;
        ' none of these queries adds parameters.
        cmd_list.CommandText = "SELECT 0 AS 'channel_id', '--Todos--' AS 'channel_name' UNION " &
                          "SELECT channel_id, channel_name FROM channel;"

        Dim ds_customer As DataSet = _GetDataSet(cmd_list, "ds_channel_list")

        With LBCustomerId
            .DataSource = ds_customer.Tables(0)
            .DisplayMember = "channel_name"
            .ValueMember = "channel_id"
            .SelectedIndex = 0
        End With

        ' Fill status list
        cmd_list.CommandText = "SELECT 0 AS 'id', '--Todos--' AS 'return_status_name' UNION " &
                          "SELECT id,return_status_name FROM return_status WHERE id IN (1,2,5) ORDER BY 2;"

        ' Only return statuses 1, 2 and 5 are offered as filters, while the bulk action also
        ' writes statuses 3 and 4.
        Dim ds_status As DataSet = _GetDataSet(cmd_list, "ds_status_list")

        With LBReturnStatusId
            .DataSource = ds_status.Tables(0)
            .DisplayMember = "return_status_name"
            .ValueMember = "id"
            .SelectedIndex = 0
        End With

        ' Fill reason list
        cmd_list.CommandText = "SELECT 0 AS 'id', '--Todos--' AS 'reason_name' UNION " &
                          "SELECT id,reason_name FROM return_reason ORDER BY 2;"

        Dim ds_reason As DataSet = _GetDataSet(cmd_list, "ds_reason_list")

        With LBReason
            .DataSource = ds_reason.Tables(0)
            .DisplayMember = "reason_name"
            .ValueMember = "id"
            .SelectedIndex = 0
        End With

        ' Fill Merchandise Status list
        cmd_list.CommandText = "SELECT 0 AS 'id', '--Todos--' AS 'merchandise_state_name' UNION SELECT id,merchandise_state_name FROM return_merchandise_state ORDER BY 1;"

        ' Sorted by id rather than by name, so the sentinel with id 0 comes before any positive
        ' id.
        Dim ds_merchandise As DataSet = _GetDataSet(cmd_list, "ds_merchandise_list")

        With LBMerchandiseStatus
            .DataSource = ds_merchandise.Tables(0)
            .DisplayMember = "merchandise_state_name"
            .ValueMember = "id"
            .SelectedIndex = 0
        End With

        ' With the date-created option, _Search turns these two different days into a range
        ' covering both whole days, today and tomorrow.
        DateTimePicker1.Value = Date.Now.AddDays(0)
        DateTimePicker2.Value = Date.Now.AddDays(1)

        ' < Load user permissions
        If ds_userinfo.Tables(0).Rows(0).Item("warehouse_returns") = 1 Then
            ' Reads the first row of the shared ds_userinfo set. A warehouse_returns value of 1
            ' enables Button1 (opening ReturnsForm), the action picker and the apply button, and
            ' any other value disables all three.
            Button1.Enabled = True
            ActionMerchantCB.Enabled = True
            Button2.Enabled = True
        Else
            Button1.Enabled = False
            ActionMerchantCB.Enabled = False
            Button2.Enabled = False
        End If
        ' > Load user permissions
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        _Search()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch on each call: filters are read from the controls, joined into
    ''' one SQL text, run through _GetDataSet, and the columns are laid out again before binding.
    ''' Button3 and the end of the bulk action both call it, so a refresh after a change uses the
    ''' same filters.
    ''' </summary>
    Sub _Search()

        ' Variables para dates
        Dim tmp_date1 As Date = CDate(DateTimePicker1.Text)
        ' The yyyy-MM-dd form is fixed width, so the plain string comparisons below order these
        ' dates the same way as the dates themselves; 2024-03-09 is less than 2024-03-10 as text
        ' too.
        Dim fdate1 As String = String.Format("{0:yyyy-MM-dd}", tmp_date1)

        Dim tmp_date2 As Date = CDate(DateTimePicker2.Text)
        Dim fdate2 As String = String.Format("{0:yyyy-MM-dd}", tmp_date2)
        ' Variables para dates

        ' Variables para listas
        Dim customerIds As String = LBCustomerId.SelectedItems.Aggregate(Of String)("",
                                                                                    Function(current, SelectItems) current + (SelectItems("channel_id") & ","))
        ' Aggregate appends each selected id plus a comma, and the last comma is then cut: ticking
        ' ids 3 and 7 gives "3,7," and then "3,7". With nothing selected the string stays empty
        ' and Substring is not reached.
        If customerIds.Length > 0 Then customerIds = customerIds.Substring(0, customerIds.Length - 1)

        ' The supplier, status, reason and merchandise lists follow the same pattern, each read
        ' through its own ValueMember column name.
        Dim supplierIds As String = LBSupplierId.SelectedItems.Aggregate(Of String)("",
                                                                                    Function(current, SelectItems) current + (SelectItems("supplier_id") & ","))
        If supplierIds.Length > 0 Then supplierIds = supplierIds.Substring(0, supplierIds.Length - 1)

        Dim returnStatusId As String = LBReturnStatusId.SelectedItems.Aggregate(Of String)("",
                                                                                    Function(current, SelectItems) current + (SelectItems("id") & ","))
        If returnStatusId.Length > 0 Then returnStatusId = returnStatusId.Substring(0, returnStatusId.Length - 1)

        Dim reasonIds As String = LBReason.SelectedItems.Aggregate(Of String)("",
                                                                                    Function(current, SelectItems) current + (SelectItems("id") & ","))
        If reasonIds.Length > 0 Then reasonIds = reasonIds.Substring(0, reasonIds.Length - 1)

        Dim merchandiseStatusIds As String = LBMerchandiseStatus.SelectedItems.Aggregate(Of String)("",
                                                                                    Function(current, SelectItems) current + (SelectItems("id") & ","))
        If merchandiseStatusIds.Length > 0 Then merchandiseStatusIds = merchandiseStatusIds.Substring(0, merchandiseStatusIds.Length - 1)
        ' Variables para listas

        ' Buscar x
        Dim tmp As String = SearchTxt.Text

        Dim cmd As New MySqlCommand
        Dim ds As DataSet
        Dim count As Integer

        ' The grid is emptied before the dates are checked, so a rejected date range leaves it
        ' empty until the next search.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        ' WHERE 1=1 lets every later filter be appended the same way as an AND clause.
        cmd.CommandText = "SELECT * FROM mu_v_returninfo WHERE 1=1"

        ' Text of four or more characters is searched, and shorter text is ignored. The one
        ' @search value is compared for equality against five columns, and @search_like wraps it
        ' in % for a substring match on product_name, so "ABCD" also matches a product named
        ' "XABCDY".
        If Len(tmp) > 3 Then
            cmd.CommandText = cmd.CommandText & " AND (id_return = @search OR product_id = @search OR seller_sku = @search OR reference_order_number = @search OR tracking_number = @search OR product_name like @search_like )"
            cmd.Parameters.AddWithValue("@search", tmp)
            cmd.Parameters.AddWithValue("@search_like", "%" & tmp & "%")
        End If

        ' Only the option whose date field will be filtered has its range checked. When neither
        ' option is ticked, both dates become "0", which the date block below reads as no date
        ' filter.
        If RadioButton1.IsChecked Then
            ' A start after the end resets both pickers to today and leaves without running any
            ' query.
            If fdate1 > fdate2 Then
                DateTimePicker1.Value = Today()
                DateTimePicker2.Value = Today()
                MsgBox("La fecha final debe ser posterior a la inicial.")
                Exit Sub
            End If
        ElseIf RadioButton2.IsChecked Then
            If fdate1 > fdate2 Then
                DateTimePicker1.Value = Today()
                DateTimePicker2.Value = Today()
                MsgBox("La fecha final debe ser posterior a la inicial.")
                Exit Sub
            End If
        Else
            fdate1 = "0"
            fdate2 = "0"
        End If

        ' A list equal to exactly "0" means only the sentinel row is ticked, and no filter is
        ' added. If the sentinel is ticked with others, as in "0,4", the clause becomes channel_id
        ' in (0,4), so rows with channel 4 or with channel_id 0 pass. The four filters below use
        ' the same rule.
        If Len(customerIds) > 0 And customerIds <> "0" Then
            cmd.CommandText = cmd.CommandText & " AND (channel_id in (" & customerIds & "))"
        End If

        If Len(supplierIds) > 0 And supplierIds <> "0" Then
            cmd.CommandText = cmd.CommandText & " AND (supplier_id in (" & supplierIds & "))"
        End If

        If Len(returnStatusId) > 0 And returnStatusId <> "0" Then
            ' current_status is filtered with ids taken from return_status.id through
            ' LBReturnStatusId.
            cmd.CommandText = cmd.CommandText & " AND (current_status in (" & returnStatusId & "))"
        End If

        If Len(reasonIds) > 0 And reasonIds <> "0" Then
            cmd.CommandText = cmd.CommandText & " AND (reason_id in (" & reasonIds & "))"
        End If

        If Len(merchandiseStatusIds) > 0 And merchandiseStatusIds <> "0" Then
            cmd.CommandText = cmd.CommandText & " AND (merchandise_state_id in (" & merchandiseStatusIds & "))"
        End If

        If RadioButton1.IsChecked Then
            If fdate1 <> "0" And fdate2 <> "0" Then
                ' When both ends are the same day, LIKE '%yyyy-MM-dd%' matches any value on that
                ' day, whatever its time part. Otherwise the range runs from the start of the first
                ' day to the end of the last day.
                If fdate1 = fdate2 Then
                    cmd.CommandText = cmd.CommandText & " AND (date_created like '%" & fdate1 & "%')"
                Else
                    cmd.CommandText = cmd.CommandText & " AND (date_created >= '" & fdate1 & "' AND date_created < DATE_ADD('" & fdate2 & "', INTERVAL 1 DAY))"
                End If
            End If
        ElseIf RadioButton2.IsChecked Then
            ' The date_processing range follows the same rule as date_created: for 2024-03-01 to
            ' 2024-03-03 the clause keeps values from 2024-03-01 00:00 up to, but not including,
            ' 2024-03-04.
            If fdate1 <> "0" And fdate2 <> "0" Then
                If fdate1 = fdate2 Then
                    cmd.CommandText = cmd.CommandText & " AND (date_processing like '%" & fdate1 & "%')"
                Else
                    cmd.CommandText = cmd.CommandText & " AND (date_processing >= '" & fdate1 & "' AND date_processing < DATE_ADD('" & fdate2 & "', INTERVAL 1 DAY))"
                End If
            End If
        End If

        ' Results are always ordered by date_created, even when date_processing is the field being
        ' filtered.
        cmd.CommandText = cmd.CommandText & " ORDER BY date_created"

        ds = _GetDataSet(cmd, "ds_list")
        count = ds.Tables(0).Rows.Count

        ' With no rows, the grid stays cleared and only the group title and a message change; the
        ' MDI status label is reset only on the path that binds data.
        If count <= 0 Then
            GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
        Else
            GroupBox2.Text = "Resultado: " & count & " registros"

            ' With automatic columns off, only the columns set up here appear, each bound to the
            ' view field named in its DataPropertyName, and any other field the view returns is
            ' not shown.
            DataGridView1.AutoGenerateColumns = False
            ' ColumnCount 26 makes text columns 0 to 25. Inserting the checkbox at index 0 below
            ' shifts them to 1 to 26, giving 27 columns, which is why the settings run from
            ' Columns(1) to Columns(26).
            DataGridView1.ColumnCount = 26

            Dim cb As New DataGridViewCheckBoxColumn
            cb.HeaderText = ""
            cb.Width = 25
            cb.Name = "chk"
            ' The chk checkbox column is unbound, so its ticks live only in the grid and are lost
            ' whenever _Search rebuilds the columns. Export reads it as Cells(0) and the bulk
            ' action as Cells("chk").
            DataGridView1.Columns.Insert(0, cb)

            ' The CellDoubleClick handler tests this column by its index, 1, to open the return,
            ' so moving it changes what a double-click does.
            DataGridView1.Columns(1).Name = "id_return"
            DataGridView1.Columns(1).HeaderText = "#Id"
            DataGridView1.Columns(1).DataPropertyName = "id_return"
            DataGridView1.Columns(1).Width = 30
            DataGridView1.Columns(1).ReadOnly = True

            DataGridView1.Columns(2).Name = "return_status_name"
            DataGridView1.Columns(2).HeaderText = "Estatus"
            DataGridView1.Columns(2).DataPropertyName = "return_status_name"
            DataGridView1.Columns(2).ReadOnly = True
            DataGridView1.Columns(2).Width = 70

            DataGridView1.Columns(3).Name = "reason_name"
            DataGridView1.Columns(3).HeaderText = "Motivo"
            DataGridView1.Columns(3).DataPropertyName = "reason_name"
            DataGridView1.Columns(3).ReadOnly = True
            DataGridView1.Columns(3).Width = 50

            DataGridView1.Columns(4).Name = "merchandise_state_name"
            DataGridView1.Columns(4).HeaderText = "EstadoProducto"
            DataGridView1.Columns(4).DataPropertyName = "merchandise_state_name"
            DataGridView1.Columns(4).Width = 70
            DataGridView1.Columns(4).ReadOnly = True

            DataGridView1.Columns(5).Name = "product_id"
            DataGridView1.Columns(5).HeaderText = "SKU"
            DataGridView1.Columns(5).DataPropertyName = "product_id"
            DataGridView1.Columns(5).Width = 50
            DataGridView1.Columns(5).ReadOnly = True

            DataGridView1.Columns(6).Name = "seller_sku"
            DataGridView1.Columns(6).HeaderText = "SellerSku"
            DataGridView1.Columns(6).DataPropertyName = "seller_sku"
            DataGridView1.Columns(6).Width = 70
            DataGridView1.Columns(6).ReadOnly = True

            DataGridView1.Columns(7).Name = "product_name"
            DataGridView1.Columns(7).HeaderText = "Item"
            DataGridView1.Columns(7).DataPropertyName = "product_name"
            DataGridView1.Columns(7).ReadOnly = True
            DataGridView1.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns(7).Resizable = DataGridViewTriState.[True]

            DataGridView1.Columns(8).Name = "supplier_name"
            DataGridView1.Columns(8).HeaderText = "Proveedor"
            DataGridView1.Columns(8).DataPropertyName = "supplier_name"
            DataGridView1.Columns(8).ReadOnly = True
            DataGridView1.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns(8).Resizable = DataGridViewTriState.[True]

            DataGridView1.Columns(9).Name = "quantity"
            DataGridView1.Columns(9).HeaderText = "Cant"
            DataGridView1.Columns(9).DataPropertyName = "quantity"
            DataGridView1.Columns(9).Width = 30
            DataGridView1.Columns(9).ReadOnly = True

            DataGridView1.Columns(10).Name = "date_created"
            DataGridView1.Columns(10).HeaderText = "FechaCreacion"
            DataGridView1.Columns(10).DataPropertyName = "date_created"
            DataGridView1.Columns(10).Width = 70
            DataGridView1.Columns(10).ReadOnly = True

            ' Column 11, date_processing, is the double-click target that opens the sale order
            ' detail, again matched by index.
            DataGridView1.Columns(11).Name = "date_processing"
            DataGridView1.Columns(11).HeaderText = "FechaProcesamiento"
            DataGridView1.Columns(11).DataPropertyName = "date_processing"
            DataGridView1.Columns(11).Width = 70
            DataGridView1.Columns(11).ReadOnly = True

            DataGridView1.Columns(12).Name = "reference_order_number"
            DataGridView1.Columns(12).HeaderText = "OrdenCanal"
            DataGridView1.Columns(12).DataPropertyName = "reference_order_number"
            DataGridView1.Columns(12).Width = 70
            DataGridView1.Columns(12).ReadOnly = True

            DataGridView1.Columns(13).Name = "location_reference_name"
            DataGridView1.Columns(13).HeaderText = "Almacen/Ubicacion"
            DataGridView1.Columns(13).DataPropertyName = "location_reference_name"
            DataGridView1.Columns(13).Width = 70
            DataGridView1.Columns(13).ReadOnly = True

            DataGridView1.Columns(14).Name = "channel_name"
            DataGridView1.Columns(14).HeaderText = "Canal"
            DataGridView1.Columns(14).DataPropertyName = "channel_name"
            DataGridView1.Columns(14).Width = 70
            DataGridView1.Columns(14).ReadOnly = True

            DataGridView1.Columns(15).Name = "tracking_number"
            DataGridView1.Columns(15).HeaderText = "TrackingNumber"
            DataGridView1.Columns(15).DataPropertyName = "tracking_number"
            DataGridView1.Columns(15).Width = 70
            DataGridView1.Columns(15).ReadOnly = True

            ' Hidden columns such as this one, merchandise_state_id, channel_id and sale_order_id
            ' still hold their bound values. The bulk action and the double-click handler read
            ' some of them by Name, and export writes them all because it walks every column
            ' regardless of Visible.
            DataGridView1.Columns(16).Name = "customer_id"
            DataGridView1.Columns(16).HeaderText = "CustomerId"
            DataGridView1.Columns(16).DataPropertyName = "customer_id"
            DataGridView1.Columns(16).Width = 10
            DataGridView1.Columns(16).ReadOnly = True
            DataGridView1.Columns(16).Visible = False

            DataGridView1.Columns(17).Name = "merchandise_state_id"
            DataGridView1.Columns(17).HeaderText = "merchandise_state_id"
            DataGridView1.Columns(17).DataPropertyName = "merchandise_state_id"
            DataGridView1.Columns(17).Width = 10
            DataGridView1.Columns(17).ReadOnly = True
            DataGridView1.Columns(17).Visible = False

            DataGridView1.Columns(18).Name = "comments"
            DataGridView1.Columns(18).HeaderText = "Comentarios"
            DataGridView1.Columns(18).DataPropertyName = "comments"
            DataGridView1.Columns(18).Width = 70
            DataGridView1.Columns(18).ReadOnly = True
            DataGridView1.Columns(18).Visible = True

            DataGridView1.Columns(19).Name = "channel_id"
            DataGridView1.Columns(19).HeaderText = "channel_id"
            DataGridView1.Columns(19).DataPropertyName = "channel_id"
            DataGridView1.Columns(19).Width = 70
            DataGridView1.Columns(19).ReadOnly = True
            DataGridView1.Columns(19).Visible = False

            DataGridView1.Columns(20).Name = "carrier_name"
            DataGridView1.Columns(20).HeaderText = "Paqueteria"
            DataGridView1.Columns(20).DataPropertyName = "carrier_name"
            DataGridView1.Columns(20).Width = 70
            DataGridView1.Columns(20).ReadOnly = True
            DataGridView1.Columns(20).Visible = True

            DataGridView1.Columns(21).Name = "user_fullname"
            DataGridView1.Columns(21).HeaderText = "CreadoPor"
            DataGridView1.Columns(21).DataPropertyName = "user_fullname"
            DataGridView1.Columns(21).Width = 70
            DataGridView1.Columns(21).ReadOnly = True
            DataGridView1.Columns(21).Visible = True

            DataGridView1.Columns(22).Name = "processing_by"
            DataGridView1.Columns(22).HeaderText = "ProcesadoPor"
            DataGridView1.Columns(22).DataPropertyName = "processing_by"
            DataGridView1.Columns(22).Width = 70
            DataGridView1.Columns(22).ReadOnly = True
            DataGridView1.Columns(22).Visible = True

            DataGridView1.Columns(23).Name = "receiver_name"
            DataGridView1.Columns(23).HeaderText = "NombreCliente"
            DataGridView1.Columns(23).DataPropertyName = "receiver_name"
            DataGridView1.Columns(23).Width = 70
            DataGridView1.Columns(23).ReadOnly = True
            DataGridView1.Columns(23).Visible = True

            DataGridView1.Columns(24).Name = "receiver_phone"
            DataGridView1.Columns(24).HeaderText = "Telefono"
            DataGridView1.Columns(24).DataPropertyName = "receiver_phone"
            DataGridView1.Columns(24).Width = 70
            DataGridView1.Columns(24).ReadOnly = True
            DataGridView1.Columns(24).Visible = True

            DataGridView1.Columns(25).Name = "receiver_state"
            DataGridView1.Columns(25).HeaderText = "Estado"
            DataGridView1.Columns(25).DataPropertyName = "receiver_state"
            DataGridView1.Columns(25).Width = 70
            DataGridView1.Columns(25).ReadOnly = True
            DataGridView1.Columns(25).Visible = True

            DataGridView1.Columns(26).Name = "sale_order_id"
            DataGridView1.Columns(26).HeaderText = "SOiD"
            DataGridView1.Columns(26).DataPropertyName = "sale_order_id"
            DataGridView1.Columns(26).Width = 70
            DataGridView1.Columns(26).ReadOnly = True
            DataGridView1.Columns(26).Visible = False

            DataGridView1.DataSource = ds.Tables(0)
            MDIParent1.MDIMessage_lbl.Text = "..."
        End If
    End Sub

    ''' <summary>
    ''' Ticks every row of the current result, so export and the bulk action then cover all of them.
    ''' </summary>
    Private Sub LinkSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        For i = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i).Cells("chk").Value = True
        Next
    End Sub

    ''' <summary>
    ''' Clears the tick on every row, undoing the select-all above or single ticks.
    ''' </summary>
    Private Sub LinkUnselectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        For i = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i).Cells("chk").Value = False
        Next
    End Sub

    ''' <summary>
    ''' Writes a semicolon-separated text file of the ticked rows into a fixed folder, creating the
    ''' folder first if it is absent, then opens the folder. The header lists every column Name
    ''' starting with chk, so each data line also starts with the checkbox value.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim st_date = Date.Now

        Dim filePath As String = "C:\MerchantExportCOL\return"

        If Not Directory.Exists(filePath) Then
            Directory.CreateDirectory(filePath)
        End If

        ' The name holds the padded year, month, day, hour, minute and second. 14 March 2024 at
        ' 10:05:00 gives returns_20240314100500.txt. File.CreateText overwrites an existing file.
        Dim sw As StreamWriter = File.CreateText(filePath + "\returns_" & st_date.ToString("yyyyMMddHHmmss") & ".txt")

        Dim tmp As String
        Dim delimiter As String = ";"

        Dim columnCount As Integer = DataGridView1.Columns.Count - 1
        Dim sep As String = ""
        ' itExists is set True and never changed, so the header line is written even when no row
        ' is ticked.
        Dim itExists As Boolean = True

        If itExists Then
            For i = 0 To columnCount
                ' A semicolon inside a name is deleted, not escaped. IIf adds the delimiter after
                ' every column but the last, and columnCount holds the last index rather than the
                ' count.
                sep += Replace(DataGridView1.Columns(i).Name, delimiter, "") & IIf(i < columnCount, delimiter, "")
            Next
            sw.WriteLine(sep)
        End If

        For i = 0 To DataGridView1.Rows.Count - 1
            ' Only rows whose first cell, the chk column, is true are written. A cell that was
            ' never ticked holds Nothing, which converts to False.
            If DataGridView1.Rows(i).Cells(0).Value Then
                sep = ""
                For j = 0 To columnCount
                    ' DBNull and Nothing both become NA. Other values lose carriage returns, line
                    ' feeds and semicolons, so each row stays on one line with the same field
                    ' count; a comment "a;b" followed by a line break is written as "ab".
                    If IsDBNull(DataGridView1.Rows(i).Cells(j).Value) Or IsNothing(DataGridView1.Rows(i).Cells(j).Value) Then
                        sep += Replace("NA", delimiter, "") & IIf(j < columnCount, delimiter, "")
                    Else
                        tmp = DataGridView1.Rows(i).Cells(j).Value.ToString()
                        tmp = tmp.Replace(vbCr, "")
                        tmp = tmp.Replace(vbLf, "")
                        sep += Replace(tmp, delimiter, "") & IIf(j < columnCount, delimiter, "")
                    End If
                Next
                sw.WriteLine(sep)
            End If
        Next

        ' Close flushes the buffered text to the file before the success message and the folder
        ' view.
        sw.Close()

        MsgBox("Se exporto correctamente")
        Process.Start(filePath)
    End Sub

    ''' <summary>
    ''' Disposing the current default ReturnsForm makes the next reference to it a new form. It is
    ''' shown as a child of this form's MDI parent with SourceLBL set to 1, while the double-click
    ''' path sets 0 and a return id.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ReturnsForm.Dispose()
        ReturnsForm.MdiParent = Me.MdiParent
        ReturnsForm.SourceLBL.Text = 1
        ReturnsForm.Show()
    End Sub

    ''' <summary>
    ''' Applies the action chosen in ActionMerchantCB to each ticked row after a yes/no prompt, then
    ''' shows a success message and calls _Search. The action is matched by exact item text, and
    ''' text that matches none of the four branches changes nothing but still reaches the message
    ''' and refresh.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim result As Integer = RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo en MERCHANT, desea continuar?", "Aviso", MessageBoxButtons.YesNo)

        If result = vbNo Then
            Exit Sub
        End If

        Dim retid As Integer
        Dim pid As Integer
        Dim quantity As Integer
        Dim msid As Integer
        Dim SellerSku As String
        Dim reference_order_number As String
        Dim channel_id As Integer
        Dim tracking_number As String
        Dim selaction = ActionMerchantCB.SelectedItem.Text

        ' < Ingresar inventario
        If selaction = "IngresarInventario" Then
            ' The location dialog is modal, so selected_location_id is read only after it closes.
            ReturnsLocationList.ShowDialog()

            ' A value of 0 stops the whole action before any row is touched.
            If selected_location_id = 0 Then
                MsgBox("No se selecciono ningun almacen", MsgBoxStyle.Critical, "Error")
                Exit Sub
            Else
                For i = 0 To DataGridView1.Rows.Count - 1
                    If DataGridView1.Rows(i).Cells("chk").Value Then

                        ' Values are converted implicitly from the hidden and visible cells. The
                        ' text fields go through ToString, so a DBNull there becomes an empty
                        ' string.
                        retid = DataGridView1.Rows(i).Cells("id_return").Value
                        pid = DataGridView1.Rows(i).Cells("product_id").Value
                        SellerSku = DataGridView1.Rows(i).Cells("seller_sku").Value.ToString()
                        reference_order_number = DataGridView1.Rows(i).Cells("reference_order_number").Value.ToString()
                        channel_id = DataGridView1.Rows(i).Cells("channel_id").Value
                        quantity = DataGridView1.Rows(i).Cells("quantity").Value
                        tracking_number = DataGridView1.Rows(i).Cells("tracking_number").Value.ToString()
                        msid = DataGridView1.Rows(i).Cells("merchandise_state_id").Value

                        ' A row with merchandise state 7 shows a message saying its merchandise
                        ' status has not been reviewed and is skipped. GoTo skip1 jumps to the
                        ' label before Next, so the loop goes on with the next row.
                        If msid = 7 Then
                            MsgBox("Esta devoucion: " & retid & " no se puede procesar porque el estatus de la mercancia no se ha revisado.", MsgBoxStyle.Information, "Error")
                            GoTo skip1
                        End If

                        ' A return already at status 5 was put into stock before, so it is left
                        ' unchanged and its stock is not added twice.
                        Dim cmd_status As New MySqlCommand("SELECT current_status FROM `return` WHERE id_return = @id_return")
                        ' The status is read from the return table rather than from the grid, so a
                        ' row stocked after this search ran is still caught.
                        cmd_status.Parameters.AddWithValue("@id_return", retid)
                        If _execScalar(cmd_status) = 5 Then GoTo skip1

                        Dim cmd_loc As New MySqlCommand
                        Dim cmd As New MySqlCommand

                        ' The location is written first, then _ProductStockUpdate is called with
                        ' the product, quantity, return id and chosen location, and the status
                        ' becomes 5 last. The status-5 check above therefore only covers rows
                        ' whose stock call was made.
                        cmd.CommandText = "UPDATE `return` SET location_id = " & selected_location_id & " WHERE id_return = " & retid
                        _InsertUpdateData(cmd)

                        _ProductStockUpdate(pid, quantity, 5, retid, "Ingreso por devolucion", 18, selected_location_id) ' Entrada por devolucion
                        _updReturnStatus(5, retid) ' Estatus de devolucion enviado a location
                    End If
skip1:
                Next
            End If
            ' > Ingresar inventario

            ' < Devolucion a proveedor
        ElseIf selaction = "DevProveedor" Then
            ' Sets status 3 on each ticked row, with no check of its current status or merchandise
            ' state.
            For i = 0 To DataGridView1.Rows.Count - 1
                If DataGridView1.Rows(i).Cells("chk").Value Then

                    retid = DataGridView1.Rows(i).Cells("id_return").Value

                    _updReturnStatus(3, retid) ' Estatus de devolucion enviado a proveedor

                End If
            Next
            ' > Devolucion a proveedor

            ' < Refirbish
        ElseIf selaction = "Refurbish" Then
            ' Works like the branch above but writes status 4.
            For i = 0 To DataGridView1.Rows.Count - 1
                If DataGridView1.Rows(i).Cells("chk").Value Then
                    retid = DataGridView1.Rows(i).Cells("id_return").Value

                    _updReturnStatus(4, retid)

                End If
            Next
            ' > Refirbish

            ' < Eliminar
        ElseIf selaction = "Eliminar" Then

            If RadMessageBox.Show("Requiere autorizacion nivel alfa para desbloquear, ¿desea continuar?", "Atención", MessageBoxButtons.YesNo,
                               RadMessageIcon.Question) = DialogResult.Yes Then
                ' LoginAlphaLevel is modal. Its outcome is read afterwards from the text of
                ' MDIParent1.AlphaLevelLBL, not from the dialog result.
                LoginAlphaLevel.ShowDialog()

                ' The text "0" left by the alpha login means no authorization. The method exits
                ' before any delete, without the success message.
                If (MDIParent1.AlphaLevelLBL.Text = "0") Then
                    alpha_level = 0
                    Exit Sub
                End If

                Dim cmd_delete As New MySqlCommand
                Dim retid2 As Integer

                ' Any text in AlphaLevelLBL other than "0" lets these deletes run. Each ticked row
                ' with a nonzero id gets its own DELETE, and cmd_delete is reused with only its
                ' text changed per row.
                For i = 0 To DataGridView1.Rows.Count - 1
                    If DataGridView1.Rows(i).Cells("chk").Value Then
                        retid2 = DataGridView1.Rows(i).Cells("id_return").Value

                        If retid2 <> 0 Then

                            cmd_delete.CommandText = "DELETE FROM `return` WHERE id_return = " & retid2
                            _InsertUpdateData(cmd_delete)
                        End If
                    End If
                Next

                alpha_level = 0
            Else
                ' Declining the authorization prompt leaves with a message, deletes nothing and
                ' skips the success message and refresh.
                MsgBox("Donde esta tu honor.... basura!!!", MsgBoxStyle.Information, "Aviso")
                alpha_level = 0
                Exit Sub
            End If

skip2:
        End If

        MsgBox("Se aplicaron los cambios correctamente")
        ' Refreshes with the current filters, which also rebuilds the columns and clears every
        ' tick.
        _Search()
    End Sub

    ''' <summary>
    ''' A double-click on column 1 (id_return) opens the return in ReturnsForm, and one on column 11
    ''' (date_processing) opens the linked sale order detail. Header clicks have RowIndex -1 and are
    ''' ignored.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        If e.ColumnIndex = 1 Then
            Dim retId As Integer

            ' Disposing first makes the default instance a new form, so nothing from a previously
            ' shown return is carried over. Unlike Button1, no MDI parent is set here.
            ReturnsForm.Dispose()

            retId = DataGridView1.CurrentRow.Cells("id_return").Value

            ReturnsForm.SourceLBL.Text = 0
            ReturnsForm.ReturnIdTXT.Text = retId

            ReturnsForm.Show()
        ElseIf e.ColumnIndex = 11 Then
            Dim sale_order_id As Integer

            Dim cmd As New MySqlCommand
            Dim ds As DataSet

            ' A return without a sale order stops here, and the same message is shown when the
            ' view has no row for that id.
            If IsDBNull(DataGridView1.CurrentRow.Cells("sale_order_id").Value) Then
                MsgBox("Esta devolucion no tiene una orden de venta asociada.", MsgBoxStyle.Information, "Aviso")
                Exit Sub
            End If
            sale_order_id = DataGridView1.CurrentRow.Cells("sale_order_id").Value

            cmd.CommandText = "SELECT * FROM mu_v_bitacoraventas_light WHERE sale_order_id = " & sale_order_id
            ds = _GetDataSet(cmd, "sale_order_detail_info")

            If ds.Tables(0).Rows.Count = 0 Then
                MsgBox("Esta devolucion no tiene una orden de venta asociada.", MsgBoxStyle.Information, "Aviso")
                Exit Sub
            End If

            ' Only the first row of the result fills the form; any further rows the view returns
            ' for the order are not shown.
            SaleOrderDetailForm.SaleOrderDetailIdLBL.Text = ds.Tables(0).Rows(0).Item("sale_order_detail_id")
            SaleOrderDetailForm.CustomerIdLBL.Text = ds.Tables(0).Rows(0).Item("customer_id")
            SaleOrderDetailForm.ProductNameTxt.Text = ds.Tables(0).Rows(0).Item("product_name")
            SaleOrderDetailForm.SaleOrderStatusIdTxt.Text = ds.Tables(0).Rows(0).Item("sale_order_status_id")
            SaleOrderDetailForm.SaleOrderStatusNameTxt.Text = ds.Tables(0).Rows(0).Item("status_name")

            ' Some nullable fields get fallbacks: NA for the recipient, 0 for the shipping id
            ' number and empty text for reference, carrier, tracking and shipping status.
            If IsDBNull(ds.Tables(0).Rows(0).Item("shipping_recipient")) Then
                SaleOrderDetailForm.PaymentNameTxt.Text = "NA"
            Else
                SaleOrderDetailForm.PaymentNameTxt.Text = ds.Tables(0).Rows(0).Item("shipping_recipient")
            End If

            If IsDBNull(ds.Tables(0).Rows(0).Item("shipping_id_number")) Then
                SaleOrderDetailForm.ShippingIdNumberTxt.Text = 0
            Else
                SaleOrderDetailForm.ShippingIdNumberTxt.Text = ds.Tables(0).Rows(0).Item("shipping_id_number")
            End If

            SaleOrderDetailForm.SODateAddTxt.Text = ds.Tables(0).Rows(0).Item("date_add").ToString
            SaleOrderDetailForm.ProductIdTXT.Text = ds.Tables(0).Rows(0).Item("product_id")
            SaleOrderDetailForm.SellerSkuTxt.Text = ds.Tables(0).Rows(0).Item("seller_sku")
            SaleOrderDetailForm.SupplierNameTxt.Text = ds.Tables(0).Rows(0).Item("supplier_name")
            SaleOrderDetailForm.QuantityTxt.Text = ds.Tables(0).Rows(0).Item("quantity")
            SaleOrderDetailForm.SupplierIdTxt.Text = ds.Tables(0).Rows(0).Item("supplier_id")
            ' Both cost fields are set to 0 on this path whatever the order holds.
            SaleOrderDetailForm.CostTaxExcTxt.Text = 0
            SaleOrderDetailForm.CostTaxIncTxt.Text = 0

            If IsDBNull(ds.Tables(0).Rows(0).Item("reference_order_number")) Then
                SaleOrderDetailForm.ReferenceOrderTxt.Text = ""
            Else
                SaleOrderDetailForm.ReferenceOrderTxt.Text = ds.Tables(0).Rows(0).Item("reference_order_number")
            End If

            SaleOrderDetailForm.ChannelTxt.Text = ds.Tables(0).Rows(0).Item("customer_name")

            If IsDBNull(ds.Tables(0).Rows(0).Item("carrier_name")) Then
                SaleOrderDetailForm.CarrierTxt.Text = ""
            Else
                SaleOrderDetailForm.CarrierTxt.Text = ds.Tables(0).Rows(0).Item("carrier_name")
            End If

            If IsDBNull(ds.Tables(0).Rows(0).Item("tracking_number")) Then
                SaleOrderDetailForm.TrackingNumberTxt.Text = ""
            Else
                SaleOrderDetailForm.TrackingNumberTxt.Text = ds.Tables(0).Rows(0).Item("tracking_number")
            End If

            If IsDBNull(ds.Tables(0).Rows(0).Item("ml_shipping_status")) Then
                SaleOrderDetailForm.ShippingStatus.Text = ""
            Else
                SaleOrderDetailForm.ShippingStatus.Text = ds.Tables(0).Rows(0).Item("ml_shipping_status")
            End If

            ' A null or 0 is_kit removes TabPage2 and sets isKitLBL to 0, and any other value
            ' keeps the tab and sets 1.
            If IsDBNull(ds.Tables(0).Rows(0).Item("is_kit")) Then
                SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage2")
                SaleOrderDetailForm.isKitLBL.Text = 0
            Else
                If ds.Tables(0).Rows(0).Item("is_kit") = 0 Then
                    SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage2")
                    SaleOrderDetailForm.isKitLBL.Text = 0
                Else
                    SaleOrderDetailForm.isKitLBL.Text = 1
                End If
            End If

            ' count_items decides TabPage3 and isCartLBL the same way, keeping the tab only above
            ' 1: a count of 3 keeps it and sets 1, and a count of 1 removes it.
            If IsDBNull(ds.Tables(0).Rows(0).Item("count_items")) Then
                SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage3")
                SaleOrderDetailForm.isCartLBL.Text = 0
            Else
                If ds.Tables(0).Rows(0).Item("count_items") <= 1 Then
                    SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage3")
                    SaleOrderDetailForm.isCartLBL.Text = 0
                Else
                    SaleOrderDetailForm.isCartLBL.Text = 1
                End If
            End If

            SaleOrderDetailForm.SaleOrderIdTxt.Text = sale_order_id
            ' ShowDialog blocks this handler until the detail form closes.
            SaleOrderDetailForm.ShowDialog()
        End If
    End Sub

End Class
