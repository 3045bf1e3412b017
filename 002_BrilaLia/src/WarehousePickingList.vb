' Lists picking-list batches from a MySQL view and runs bulk actions on the batches the user
' ticks. On load it fills the warehouse combo box from the logged-in user's warehouse and sets a
' default date range. The search button builds a grouped query from the search text, warehouse and
' date filters. It binds the result to a grid whose first column is a checkbox. The action button
' reads the "chk" and "batch" cells of that grid, so a search must run first to create those
' columns; it then prints, exports or assigns an additional batch for each ticked row.
Imports MySqlConnector
Imports MerchantBLLWPF
Imports MerchantBLLWinForm

Public Class WarehousePickingList
    Private Sub WarehousePickingList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cmd_warehouse = New MySqlCommand
        If ModelUser.ds_userinfo.Tables(0).Rows(0)("warehouse_id") = 0 Then
            cmd_warehouse.CommandText = "SELECT 0 AS 'warehouse_id', '--Todos--' AS 'reference' UNION select warehouse_id, reference from warehouse where warehouse_type_id = 1 and active = 1;"
        Else
            cmd_warehouse.CommandText = "select warehouse_id, reference from warehouse where warehouse_id = @warehouse_id;"
            cmd_warehouse.Parameters.AddWithValue("@warehouse_id", ModelUser.ds_userinfo.Tables(0).Rows(0)("warehouse_id"))
        End If

        Dim ds_warehouse As DataSet = ModelMain._GetDataSet(cmd_warehouse, "ds_warehouse_list")
        With WarehouseIdCB
            .DataSource = ds_warehouse.Tables(0)
            .DisplayMember = "reference"
            .ValueMember = "warehouse_id"
            ' For a user tied to a warehouse, index 0 is the only entry, so the combo box is fixed
            ' to that warehouse.
            .SelectedIndex = 0
        End With

        ' Today and tomorrow differ, so the default range uses the date range branch.
        DateTimePicker1.Value = DateTime.Now.AddDays(0)
        DateTimePicker2.Value = DateTime.Now.AddDays(1)
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click

        Dim FechaMin As String
        Dim FechaMax As String

        ' Both dates are rewritten as yyyy-MM-dd. This fixed-width year-month-day text makes the
        ' string comparison below agree with calendar order.
        Dim ZonnedInit As DateTime = Convert.ToDateTime(DateTimePicker1.Text)
        FechaMin = String.Format("{0:yyyy-MM-dd}", ZonnedInit)

        Dim ZonnedEnd As DateTime = Convert.ToDateTime(DateTimePicker2.Text)
        FechaMax = String.Format("{0:yyyy-MM-dd}", ZonnedEnd)

        Dim cmd_orders_list As New MySqlCommand
        Dim warehouse_id As Integer = WarehouseIdCB.SelectedValue.ToString
        Dim Value_Search As String = SearchTxt.Text
        Dim ds_orderlist As DataSet

        Dim data_len As Integer
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."
        cmd_orders_list.CommandText = "SELECT
	                            batch,
	                            count( sale_order_id ) AS cont,
                                warehouse_name,
	                            date_created,
	                            user_name,
                                adittional_batch, 
                                carrier_name
                            FROM
	                            mu_v_picking_list_info 
                            WHERE 1=1 "

        Dim filter As String
        filter = Value_Search.Replace(",", "','")


        ' Search text of three characters or fewer is ignored, so a query for "B12" returns every
        ' batch that passes the other filters. Longer text matches anywhere in the batch through
        ' the % wildcards.
        If Len(Value_Search) > 3 Then
            cmd_orders_list.CommandText = cmd_orders_list.CommandText & " AND (batch like @search )"
            cmd_orders_list.Parameters.AddWithValue("@search", "%" & Value_Search & "%")
        End If

        If warehouse_id <> 0 Then
            cmd_orders_list.CommandText = cmd_orders_list.CommandText & " AND (warehouse_id = " & warehouse_id & ")"
        End If

        ' With the date filter on, a start date later than the end date resets both pickers to
        ' today and stops before querying. With it off, "0" marks both bounds so the
        ' last-two-months branch below is taken.
        If chb_FilterByDate.Checked = True Then
            If FechaMin > FechaMax Then
                DateTimePicker1.Value = Today
                DateTimePicker2.Value = Today
                MsgBox("La fecha final debe ser posterior a la inicial.")
                Exit Sub
            End If
        Else
            FechaMin = "0"
            FechaMax = "0"
        End If

        If FechaMin <> "0" And FechaMax <> "0" Then
            ' Equal dates match any date_created whose text contains that day. Different dates use
            ' a half-open range up to the start of the day after FechaMax, so the whole end day is
            ' included.
            If FechaMin = FechaMax Then
                cmd_orders_list.CommandText = cmd_orders_list.CommandText & " AND (date_created like '%" & FechaMin & "%')"
            Else
                cmd_orders_list.CommandText = cmd_orders_list.CommandText & " AND (date_created >= '" & FechaMin & "' AND date_created < DATE_ADD('" & FechaMax & "', INTERVAL 1 DAY))"
            End If
        Else
            cmd_orders_list.CommandText = cmd_orders_list.CommandText & " AND (date_created >= (DATE_SUB(CURDATE(), INTERVAL 2 MONTH)))"
        End If

        ' Yields one row per batch, with cont holding its order count. The other columns are not
        ' aggregated, so each shows a value taken from the batch's rows.
        cmd_orders_list.CommandText = cmd_orders_list.CommandText & " GROUP BY batch "
        cmd_orders_list.CommandText = cmd_orders_list.CommandText & " ORDER BY date_created "

        ds_orderlist = ModelMain._GetDataSet(cmd_orders_list, "ds_orderlist")
        data_len = ds_orderlist.Tables(0).Rows.Count

        ' On an empty result the grid stays cleared from the start of the search, so the action
        ' button finds no rows to process.
        If data_len <= 0 Then
            GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Exit Sub
        End If

        GroupBox2.Text = "Resultado: " & data_len & " registros"

        DataGridView1.AutoGenerateColumns = False
        ' ColumnCount creates seven text columns at indexes 0 to 6. Inserting the checkbox at 0
        ' shifts them to 1 to 7, which is why the assignments below use those indexes. With
        ' AutoGenerateColumns off, only these DataPropertyName mappings bind to the query's
        ' columns.
        DataGridView1.ColumnCount = 7

        '0
        Dim ColCheck As New DataGridViewCheckBoxColumn
        ColCheck.HeaderText = ""
        ColCheck.Width = 25
        ColCheck.Name = "chk"
        ' The name "chk" is what Button2_Click reads to find ticked rows.
        DataGridView1.Columns.Insert(0, ColCheck)

        '1
        DataGridView1.Columns(1).Name = "batch"
        DataGridView1.Columns(1).HeaderText = "Batch"
        DataGridView1.Columns(1).DataPropertyName = "batch"
        DataGridView1.Columns(1).Width = 10
        DataGridView1.Columns(1).ReadOnly = True
        DataGridView1.Columns(1).Visible = True


        DataGridView1.Columns(2).Name = "carrier_name"
        DataGridView1.Columns(2).HeaderText = "Paquetera"
        DataGridView1.Columns(2).DataPropertyName = "carrier_name"
        DataGridView1.Columns(2).Width = 10
        DataGridView1.Columns(2).ReadOnly = True
        DataGridView1.Columns(2).Visible = True

        DataGridView1.Columns(3).Name = "cont"
        DataGridView1.Columns(3).HeaderText = "#Pedidos"
        DataGridView1.Columns(3).DataPropertyName = "cont"
        DataGridView1.Columns(3).Width = 10
        DataGridView1.Columns(3).ReadOnly = True
        DataGridView1.Columns(3).Visible = True

        DataGridView1.Columns(4).Name = "warehouse_name"
        DataGridView1.Columns(4).HeaderText = "Almacen"
        DataGridView1.Columns(4).DataPropertyName = "warehouse_name"
        DataGridView1.Columns(4).Width = 10
        DataGridView1.Columns(4).ReadOnly = True
        DataGridView1.Columns(4).Visible = True

        DataGridView1.Columns(5).Name = "adittional_batch"
        DataGridView1.Columns(5).HeaderText = "Batch Adicional"
        DataGridView1.Columns(5).DataPropertyName = "adittional_batch"
        DataGridView1.Columns(5).Width = 10
        DataGridView1.Columns(5).ReadOnly = True
        DataGridView1.Columns(5).Visible = True

        DataGridView1.Columns(6).Name = "user_name"
        DataGridView1.Columns(6).HeaderText = "Usuario"
        DataGridView1.Columns(6).DataPropertyName = "user_name"
        DataGridView1.Columns(6).Width = 10
        DataGridView1.Columns(6).ReadOnly = True
        DataGridView1.Columns(6).Visible = True

        DataGridView1.Columns(7).Name = "date_created"
        DataGridView1.Columns(7).HeaderText = "FechaCreacion"
        DataGridView1.Columns(7).DataPropertyName = "date_created"
        DataGridView1.Columns(7).Width = 10
        DataGridView1.Columns(7).ReadOnly = True
        DataGridView1.Columns(7).Visible = True

        ' Binding happens only after all columns are set up, so each field fills its mapped
        ' column.
        DataGridView1.DataSource = ds_orderlist.Tables(0)
        MDIParent1.MDIMessage_lbl.Text = "..."
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click

        Dim resp As Integer
        ' The confirmation appears for every action, including print and export, before the action
        ' text is checked.
        resp = Telerik.WinControls.RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo en MERCHANT, desea continuar?", "Aviso", MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question)
        If resp = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        Dim Batch As String
        Dim Warehouse As String
        ' The action is chosen by exact item text. Any other text reaches the empty Else and does
        ' nothing after the confirmation.
        Dim ActionMerchant As String = ActionMerchantCB.SelectedItem.Text

        If ActionMerchant = "Imprimir" Then

            For x = 0 To DataGridView1.Rows.Count - 1
                ' A checkbox cell the user never touched holds Nothing, which converts to False,
                ' so its row is skipped.
                If CType(DataGridView1.Rows(x).Cells("chk").Value, Boolean) = True Then

                    Batch = DataGridView1.Rows(x).Cells("batch").Value
                    Warehouse = DataGridView1.Rows(x).Cells("warehouse_name").Value
                    ' Each ticked batch is printed separately, in grid order, with an empty second
                    ' argument.
                    ModelWarehouse._printPickingList(Batch, "")

                End If
            Next
            ' The success message appears even when no row was ticked.
            MsgBox("El proceso termino con exito", MsgBoxStyle.Information, "Aviso")

        ElseIf (ActionMerchant = "Exportar") Then

            For x = 0 To DataGridView1.Rows.Count - 1
                If CType(DataGridView1.Rows(x).Cells("chk").Value, Boolean) = True Then

                    Batch = DataGridView1.Rows(x).Cells("batch").Value
                    Warehouse = DataGridView1.Rows(x).Cells("warehouse_name").Value
                    ModelWarehouse._PickingListExcel(Batch)

                End If
            Next
            MsgBox("El proceso termino con exito", MsgBoxStyle.Information, "Aviso")
        ElseIf (ActionMerchant = "Asignar Batch Adicional") Then

            Dim Adittional_batch As String = ""
            ' InputBox returns an empty string when cancelled, so cancelling and blank input both
            ' reach the message below.
            Adittional_batch = InputBox("Introduce el Batch Adicional")

            If (Adittional_batch.Trim) = "" Then
                MsgBox("Debe introducir el Batch Adicional")
                Exit Sub
            Else
                For x = 0 To DataGridView1.Rows.Count - 1
                    If CType(DataGridView1.Rows(x).Cells("chk").Value, Boolean) = True Then

                        Batch = DataGridView1.Rows(x).Cells("batch").Value
                        Warehouse = DataGridView1.Rows(x).Cells("warehouse_name").Value
                        ' The same additional batch value is written to every ticked batch.
                        ModelWarehouse._updBatchAdicional(Batch, Adittional_batch)

                    End If
                Next
                MsgBox("El proceso termino con exito", MsgBoxStyle.Information, "Aviso")
            End If

        Else

        End If

    End Sub

End Class
