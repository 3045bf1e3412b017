' Lists purchase orders in a grid and lets the user act on a ticked subset of them. Loading the
' form fills the supplier and status combo boxes, each with an extra row whose id 0 means no
' filter. _SearchPuchaseOrderList builds a query from those combos, the search text and the
' optional date range, then rebuilds the grid columns with a leading "chk" checkbox column. The
' export, select-all and mass-action handlers walk the grid rows and act only where "chk" is
' ticked, so they need a search that returned rows. The mass-action handler reruns the search at
' the end, which rebuilds the grid and clears every tick.
Imports Telerik.WinControls
Imports MerchantBLLWPF
Imports MerchantBLLWinForm
Imports MySqlConnector
Imports System.Drawing

Public Class PurchaseOrderList

    ''' <summary>
    ''' Set from outside this form, read by Button2_Click after the cancel-reason dialog closes; 0
    ''' stops a cancel batch before any order is touched.
    ''' </summary>
    Public ex_cancel_type_id As Integer = 0
    ''' <summary>
    ''' Passed unchanged, with ex_cancel_type_id, to the cancel call for each ticked order.
    ''' </summary>
    Public ex_cancel_reason As String

    Private Sub PurchaseOrderList_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'CARGA CB de PROVEEDORES
        Dim SUPPLIER_cmd As New MySqlCommand
        ' The UNION adds a row with id 0 that the search treats as "any supplier"; ORDER BY 2
        ' sorts the combined rows by name, and SelectedIndex 0 then picks whichever row sorts
        ' first.
        SUPPLIER_cmd.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name'" _
            & " UNION" _
            & " SELECT supplier_id, supplier_name" _
            & " FROM supplier" _
            & " WHERE active = 1" _
            & " ORDER BY 2"
        Dim SUPPLIER_ds As DataSet = ModelMain._GetDataSet(SUPPLIER_cmd, "ds_supplier_list")
        With CBSupplier_id
            .DataSource = SUPPLIER_ds.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0
        End With

        'CARGA CB de ESTATUS PO
        Dim PO_STS_cmd As New MySqlCommand
        ' Same pattern as the supplier list: the id 0 row means "all statuses", and the search
        ' adds no status condition for it.
        PO_STS_cmd.CommandText = "SELECT 0 AS 'purchase_order_status_id', '--Todos--' AS 'status_name'" _
            & " UNION" _
            & " SELECT purchase_order_status_id,status_name FROM purchase_order_status ORDER BY 2;"

        Dim PO_STS_ds As DataSet = ModelMain._GetDataSet(PO_STS_cmd, "ds_status_list")
        With StatusIdCB
            .DataSource = PO_STS_ds.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "purchase_order_status_id"
            .SelectedIndex = 0
        End With

        ' The range defaults to today through tomorrow; the dates only take effect when
        ' chb_FilterByDate is ticked.
        DateTimePicker1.Value = Date.Now.AddDays(0)
        DateTimePicker2.Value = Date.Now.AddDays(1)

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        _SearchPuchaseOrderList()

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch on each call, so it also serves as the refresh after mass
    ''' actions; every filter is optional and joins the base WHERE 1=1 with AND.
    ''' </summary>
    Sub _SearchPuchaseOrderList()

        Dim SupplierIdCB As Integer
        Dim SearchTxt As String
        Dim StatusIdCB As Integer
        Dim dateFecha_1 = Convert.ToDateTime(DateTimePicker1.Text)
        ' The yyyy-MM-dd text drops the time of day and is ordered like the dates themselves,
        ' which the string comparison below and the SQL both rely on.
        Dim DTP_1 = String.Format("{0:yyyy-MM-dd}", dateFecha_1)
        Dim dateFecha_2 = Convert.ToDateTime(DateTimePicker2.Text)
        Dim DTP_2 = String.Format("{0:yyyy-MM-dd}", dateFecha_2)

        'filtro proveedor
        SupplierIdCB = CBSupplier_id.SelectedValue.ToString

        'filtro estatus
        StatusIdCB = Me.StatusIdCB.SelectedValue.ToString
        SearchTxt = Me.SearchTxt.Text

        'rango de fecha > valida
        Dim query_nuevo As New MySqlCommand
        Dim Resultados As Integer

        ' Columns are cleared before running the query, so a search with no results leaves an
        ' empty grid with no "chk" column.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        If chb_FilterByDate.Checked = True Then

            ' A string comparison works here because of the fixed yyyy-MM-dd form; for example
            ' "2024-03-05" > "2024-03-04" resets both pickers to today and stops before any query
            ' runs.
            If DTP_1 > DTP_2 Then
                DateTimePicker1.Value = Today
                DateTimePicker2.Value = Today

                MsgBox("La fecha final debe ser posterior a la inicial.")
                Exit Sub
            End If

        Else
            ' "0" marks the date filter as off; the date block further down checks for it.
            DTP_1 = "0"
            DTP_2 = "0"
        End If

        'QUERY NUEVO COMPLETO
        query_nuevo.CommandText = "SELECT * FROM mu_v_getPurchaseOrderHeaderByID WHERE 1=1"

        '---------------QUERY POR BUSQUEDA mas de 3 characters 
        Dim search_id_list As String
        Dim search_ids As String() = SearchTxt.Split(","c)

        ' Builds one named parameter per comma-separated piece; for example "10,25" gives
        ' "@search_id0,@search_id1", which go inside the IN list.
        search_id_list = String.Join(",", search_ids.Select(Function(id, n) "@search_id" & n))

        'IDs en la lista ("1,2,3,4,...") / mas de 3 
        If Len(SearchTxt) > 3 Then
            query_nuevo.CommandText = query_nuevo.CommandText _
               & " AND (purchase_order_id in (" & search_id_list & ") " _
               & " OR reference like @search_txt)"
            For n As Integer = 0 To search_ids.Length - 1
                query_nuevo.Parameters.AddWithValue("@search_id" & n, search_ids(n))
            Next
            query_nuevo.Parameters.AddWithValue("@search_txt", "%" & SearchTxt & "%")
        End If

        'FILTRO proveedor
        If SupplierIdCB <> 0 Then
            ' Supplier and status ids come from the combo values and are written into the SQL as
            ' integers rather than as parameters.
            query_nuevo.CommandText = query_nuevo.CommandText _
               & " AND (supplier_id = " & SupplierIdCB & ")"
        End If

        'FILTRO estatus
        If StatusIdCB <> 0 Then
            query_nuevo.CommandText = query_nuevo.CommandText _
               & " AND (purchase_order_status_id = " & StatusIdCB & ")"
        End If

        'FILTRO FECHAS
        If DTP_1 <> "0" And DTP_2 <> "0" Then

            ' The same start and end day give a LIKE on date_add's text, matching any time on that
            ' day; otherwise BETWEEN uses the two date strings as bounds, e.g. '2024-03-05' AND
            ' '2024-03-06'.
            If DTP_1 = DTP_2 Then
                query_nuevo.CommandText = query_nuevo.CommandText _
                    & " AND date_add like '%" & DTP_1 & "%'"
            Else
                query_nuevo.CommandText = query_nuevo.CommandText _
                    & " AND date_add between '" & DTP_1 & "' AND '" & DTP_2 & "'"
            End If

        End If

        ' Newest orders come first; the export and the mass actions walk rows in this order.
        query_nuevo.CommandText = query_nuevo.CommandText & " ORDER BY date_add DESC"

        'EJECUTA QUERY NUEVO
        Dim Dataset_NUEVO_QUERY As DataSet = ModelMain._GetDataSet(query_nuevo, "ds_orderlist")

        Resultados = Dataset_NUEVO_QUERY.Tables(0).Rows.Count

        ' On zero rows the status label keeps its "Ejecutando query..." text; only the branch with
        ' results resets it.
        If Resultados <= 0 Then
            GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
        Else
            GroupBox2.Text = "Resultado: " & Resultados & " registros"

            'CREA COLUMNAS DE DATAGRID1
            DataGridView1.AutoGenerateColumns = False
            ' Creates 15 unnamed columns at indexes 0 to 14; inserting the checkbox at index 0
            ' then shifts them to 1 to 15, which is why the setup below starts at index 1 and ends
            ' at 15.
            DataGridView1.ColumnCount = 15

            'COLUMNA PARA SELECCIONAR REGISTROS
            Dim chkCOL As New DataGridViewCheckBoxColumn()
            With chkCOL
                .HeaderText = ""
                .Width = 25
                ' The name "chk" is how the select-all links, the export and the mass actions find
                ' the tick on each row.
                .Name = "chk"
            End With
            DataGridView1.Columns.Insert(0, chkCOL)

            DataGridView1.Columns(1).Name = "purchase_order_id"
            DataGridView1.Columns(1).HeaderText = "#PO_iD"
            ' DataPropertyName binds each column to a field of the view's result; with
            ' AutoGenerateColumns off, fields not named here do not appear.
            DataGridView1.Columns(1).DataPropertyName = "purchase_order_id"
            DataGridView1.Columns(1).Width = 60
            DataGridView1.Columns(1).ReadOnly = True

            DataGridView1.Columns(2).Name = "supplier_name"
            DataGridView1.Columns(2).HeaderText = "Proveedor"
            DataGridView1.Columns(2).DataPropertyName = "supplier_name"
            DataGridView1.Columns(2).ReadOnly = True
            DataGridView1.Columns(2).Width = 50

            DataGridView1.Columns(3).Name = "total_tax_inc"
            DataGridView1.Columns(3).HeaderText = "Total(c/IVA)"
            DataGridView1.Columns(3).DataPropertyName = "total_tax_inc"
            DataGridView1.Columns(3).DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(3).ReadOnly = True
            DataGridView1.Columns(3).Width = 50

            DataGridView1.Columns(4).Name = "received_total_cost_tax_inc"
            DataGridView1.Columns(4).HeaderText = "Recibido(c/IVA)"
            DataGridView1.Columns(4).DataPropertyName = "received_total_cost_tax_inc"
            DataGridView1.Columns(4).ReadOnly = True
            DataGridView1.Columns(4).Width = 50

            DataGridView1.Columns(5).Name = "balance_due"
            DataGridView1.Columns(5).HeaderText = "Saldo"
            DataGridView1.Columns(5).DataPropertyName = "balance_due"
            DataGridView1.Columns(5).ReadOnly = True
            DataGridView1.Columns(5).Width = 50

            DataGridView1.Columns(6).Name = "status_name"
            DataGridView1.Columns(6).HeaderText = "Estatus"
            DataGridView1.Columns(6).DataPropertyName = "status_name"
            DataGridView1.Columns(6).Width = 70
            DataGridView1.Columns(6).ReadOnly = True

            DataGridView1.Columns(7).Name = "user_name"
            DataGridView1.Columns(7).HeaderText = "Comprador"
            DataGridView1.Columns(7).DataPropertyName = "user_name"
            DataGridView1.Columns(7).Width = 50
            DataGridView1.Columns(7).ReadOnly = True

            DataGridView1.Columns(8).Name = "date_add"
            DataGridView1.Columns(8).HeaderText = "FechaCreacion"
            DataGridView1.Columns(8).DataPropertyName = "date_add"
            DataGridView1.Columns(8).Width = 50
            DataGridView1.Columns(8).ReadOnly = True

            DataGridView1.Columns(9).Name = "reception_date"
            DataGridView1.Columns(9).HeaderText = "FechaRecibo"
            DataGridView1.Columns(9).DataPropertyName = "reception_date"
            DataGridView1.Columns(9).Width = 50
            DataGridView1.Columns(9).ReadOnly = True

            DataGridView1.Columns(10).Name = "purchase_type_name"
            DataGridView1.Columns(10).HeaderText = "TipoCompra"
            DataGridView1.Columns(10).DataPropertyName = "purchase_type_name"
            DataGridView1.Columns(10).Width = 50
            DataGridView1.Columns(10).ReadOnly = True

            DataGridView1.Columns(11).Name = "purchase_payment_status_name"
            DataGridView1.Columns(11).HeaderText = "EstatusPago"
            DataGridView1.Columns(11).DataPropertyName = "purchase_payment_status_name"
            DataGridView1.Columns(11).Width = 50
            DataGridView1.Columns(11).ReadOnly = True

            DataGridView1.Columns(12).Name = "comments"
            DataGridView1.Columns(12).HeaderText = "Comentarios"
            DataGridView1.Columns(12).DataPropertyName = "comments"
            DataGridView1.Columns(12).Width = 50
            DataGridView1.Columns(12).ReadOnly = True

            DataGridView1.Columns(13).Name = "reference"
            DataGridView1.Columns(13).HeaderText = "ReferenciaOC"
            DataGridView1.Columns(13).DataPropertyName = "reference"
            DataGridView1.Columns(13).Width = 50
            DataGridView1.Columns(13).ReadOnly = True

            DataGridView1.Columns(14).Name = "fullname"
            DataGridView1.Columns(14).HeaderText = "Operador"
            DataGridView1.Columns(14).DataPropertyName = "fullname"
            DataGridView1.Columns(14).Width = 50
            DataGridView1.Columns(14).ReadOnly = True

            DataGridView1.Columns(15).Name = "substatus_name"
            DataGridView1.Columns(15).HeaderText = "substatus"
            DataGridView1.Columns(15).DataPropertyName = "substatus_name"
            DataGridView1.Columns(15).Width = 120
            DataGridView1.Columns(15).ReadOnly = True

            ' Binding comes after the columns exist so each row fills only these sixteen columns.
            DataGridView1.DataSource = Dataset_NUEVO_QUERY.Tables(0)

            MDIParent1.MDIMessage_lbl.Text = "..."

        End If

    End Sub

    ''' <summary>
    ''' Writes the ticked grid rows to a new semicolon-separated text file in a fixed folder, then
    ''' opens that folder.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        'CREA ARCHIVO
        Dim fech As DateTime = DateTime.Now
        Dim ruta As String = "C:\MerchantExportCOL"

        If System.IO.Directory.Exists(ruta) = False Then
            System.IO.Directory.CreateDirectory(ruta)
        End If

        Dim archivo As System.IO.StreamWriter
        ' The name holds the padded year, month, day, hour, minute and second. For example, 12
        ' January 2024 at 09:05:00 gives "purchaselist_20240112090500.txt". CreateText overwrites a
        ' file that already has the same name.
        archivo = System.IO.File.CreateText(ruta & "\purchaselist_" & fech.ToString("yyyyMMddHHmmss") & ".txt")

        'CREAR ENCABEZADO
        Dim sepColumn As String = ";"
        Dim sepRow As String = vbNewLine
        ' Last column index, used both as the loop bound and to leave the separator off the final
        ' field.
        Dim num_col_enc As Integer = Me.DataGridView1.Columns.Count - 1
        Dim str_enc As String = ""
        Dim val_enc As Boolean = True

        If val_enc = True Then

            For s As Integer = 0 To num_col_enc
                ' The header uses each column's Name, not its HeaderText, and includes the
                ' checkbox column, so the first field is "chk".
                str_enc = str_enc + Replace(Me.DataGridView1.Columns(s).Name, sepColumn, "") + IIf(s < num_col_enc, sepColumn, "")
            Next
            archivo.WriteLine(str_enc)

        End If

        'TRAER DATOS DE TABLA
        For x As Integer = 0 To DataGridView1.Rows.Count - 1

            ' An unticked cell may hold Nothing, which CBool turns into False, so only rows ticked
            ' by the user are written.
            If CBool(DataGridView1.Rows(x).Cells(0).Value) = True Then

                str_enc = ""

                For y As Integer = 0 To num_col_enc
                    ' Semicolons are removed from each value so they cannot add fields; each
                    ' written line starts with the tick value, e.g. "True;<id>;<supplier>;...".
                    str_enc = str_enc + Replace(Me.DataGridView1.Rows(x).Cells(y).Value.ToString, sepColumn, "") + IIf(y < num_col_enc, sepColumn, "")
                Next
                archivo.WriteLine(str_enc)

            End If

        Next

        archivo.Close()

        MsgBox("Se exporto correctamente")

        ' Starting a folder path opens it in the shell's file browser.
        Process.Start("C:\MerchantExportCOL") 'explorador

    End Sub

    Private Sub LinkSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked

        For dg As Integer = 0 To DataGridView1.Rows.Count - 1
            ' Needs the "chk" column, which exists only after a search that returned rows.
            DataGridView1.Rows(dg).Cells("chk").Value = True
        Next

    End Sub

    Private Sub LinkUnselectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked

        For dg As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(dg).Cells("chk").Value = False
        Next

    End Sub

    'FUNCION para ESTILO de COLUMNAS
    Private Sub DataGridView1_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting
        ' A negative RowIndex is the header row, which has no data cells.
        If (e.RowIndex < 0) Then
            Exit Sub
        End If

        ' The column checks let the handler run harmlessly while the grid has no built columns.
        If DataGridView1.Columns("status_name") Is Nothing Then
        Else
            'PO_Completada
            If (DataGridView1.Rows(e.RowIndex).Cells("status_name").Value = "Completa") Then
                ' Known status texts map to fixed colours; any other text resets the cell to white
                ' so a reused style never keeps an old colour.
                DataGridView1.Rows(e.RowIndex).Cells("status_name").Style.BackColor = Color.LightGreen

                'PO_Incompleta
            ElseIf (DataGridView1.Rows(e.RowIndex).Cells("status_name").Value = "Incompleta") Then
                DataGridView1.Rows(e.RowIndex).Cells("status_name").Style.BackColor = Color.Yellow

                'PO_Cancelado
            ElseIf (DataGridView1.Rows(e.RowIndex).Cells("status_name").Value = "Cancelada") Then
                DataGridView1.Rows(e.RowIndex).Cells("status_name").Style.BackColor = Color.Red
                'CLEAR COLOR
            Else
                DataGridView1.Rows(e.RowIndex).Cells("status_name").Style.BackColor = Color.White
            End If
        End If

        'PO_PAgo
        If DataGridView1.Columns("substatus_name") Is Nothing Then
            Exit Sub
        Else
            ' Null substatus is white; any non-empty text is light green; an empty string leaves
            ' the cell's current colour as it is.
            If IsDBNull(DataGridView1.Rows(e.RowIndex).Cells("substatus_name").Value) Then
                DataGridView1.Rows(e.RowIndex).Cells("substatus_name").Style.BackColor = Color.White

            Else
                If DataGridView1.Rows(e.RowIndex).Cells("substatus_name").Value <> "" Then
                    DataGridView1.Rows(e.RowIndex).Cells("substatus_name").Style.BackColor = Color.LightGreen
                End If
            End If

        End If

    End Sub

    'FUNCION abrir ORDEN
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick

        Dim po_id As Integer

        'LEER PO Y ENVIAR A FORM PurchaseOrderForm
        po_id = Me.DataGridView1.CurrentRow.Cells("purchase_order_id").Value
        PurchaseOrderForm.SourceLBL.Text = 0
        PurchaseOrderForm.PurchaseOrderIdTXT.Text = po_id
        PurchaseOrderForm.Show()

    End Sub

    'FUNCION SetOrder_Status_shift (cambio masivo)
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        ' Asks once for the whole batch; answering No leaves every order unchanged.
        Dim mess_res = RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo en MERCHANT, desea continuar?", "Aviso", MessageBoxButtons.YesNo, RadMessageIcon.Question)
        Dim cmd As New MySqlCommand
        Dim ds As New DataSet
        Dim po_id As Integer

        If mess_res = DialogResult.No Then
            Exit Sub
        End If

        ' Chooses the action by the visible text of the selected item, so these strings must match
        ' the item texts exactly.
        Select Case Me.ActionMerchantCB.SelectedItem.Text

            Case "Cancelar"

                ' The modal dialog must set ex_cancel_type_id, and ex_cancel_reason if wanted, on
                ' this form before it closes; the check below reads them right after.
                PurchaseOrderCancelList.ShowDialog()

                If ex_cancel_type_id = 0 Then
                    MsgBox("Seleccione la razon de la cancelacion", MsgBoxStyle.Critical, "Error")
                    Exit Sub
                End If

                For p = 0 To (DataGridView1.Rows.Count - 1)
                    If CBool(Me.DataGridView1.Rows(p).Cells("chk").Value) = True Then

                        po_id = Me.DataGridView1.Rows(p).Cells("purchase_order_id").Value
                        'function para CAMBIAR ESTATUS
                        Call ModelPurchase._updPurchaseOrderHeaderStatus(po_id, 4)
                        Call ModelPurchase._updPurchaseOrderRowStatus(po_id, 4)
                        Call ModelPurchase._cancelPurchaseOrderHeaderStatus(po_id, ex_cancel_type_id, MDIParent1.UserID_lbl.Text, ex_cancel_reason)

                        ModelPurchase._updSaleRowtoPurchase(po_id, 1, True)

                    End If
                Next

            Case "Imprimir"
                For p = 0 To (DataGridView1.Rows.Count - 1)
                    If CBool(Me.DataGridView1.Rows(p).Cells("chk").Value) = True Then

                        po_id = Me.DataGridView1.Rows(p).Cells("purchase_order_id").Value
                        ' Starts a separate browser process for each ticked order, passing its id
                        ' as the poid query value of the print page.
                        Process.Start("C:\WaterfoxPortable\WaterfoxPortable.exe", "https://www.shop.example/_dashboard/go/print_purchase_order.html?poid=" & po_id)

                    End If
                Next

            Case "Programar"

                For p = 0 To (DataGridView1.Rows.Count - 1)
                    If CBool(Me.DataGridView1.Rows(p).Cells("chk").Value) = True Then

                        po_id = Me.DataGridView1.Rows(p).Cells("purchase_order_id").Value

                        'function para updatear estatus
                        Call ModelPurchase._updPurchaseOrderHeaderStatus(po_id, 5)
                        Call ModelPurchase._updPurchaseOrderRowStatus(po_id, 5)


                    End If
                Next

            Case "En Ruta"

                For p = 0 To (DataGridView1.Rows.Count - 1)
                    If CBool(Me.DataGridView1.Rows(p).Cells("chk").Value) = True Then

                        po_id = Me.DataGridView1.Rows(p).Cells("purchase_order_id").Value

                        'function para updatear estatus
                        Call ModelPurchase._updPurchaseOrderHeaderStatus(po_id, 6)
                        Call ModelPurchase._updPurchaseOrderRowStatus(po_id, 6)


                    End If
                Next

            Case "Proveedor Entrega"

                For p = 0 To (DataGridView1.Rows.Count - 1)
                    If CBool(Me.DataGridView1.Rows(p).Cells("chk").Value) = True Then

                        po_id = Me.DataGridView1.Rows(p).Cells("purchase_order_id").Value

                        'function para updatear estatus
                        Call ModelPurchase._updPurchaseOrderHeaderStatus(po_id, 7)
                        Call ModelPurchase._updPurchaseOrderRowStatus(po_id, 7)

                    End If
                Next

            Case "Enviar a Logysto"
                ' This case exits before the re-search and the success message, so the grid and
                ' its ticks stay as they were.
                MessageBox.Show("en proceso de integracion")
                Exit Sub

        End Select

        'APLICA BUSQUEDA Y MENSAJE DE FIN
        _SearchPuchaseOrderList()
        MsgBox("Se aplicaron los cambios correctamente", MsgBoxStyle.Information, "Aviso")

    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub
End Class
