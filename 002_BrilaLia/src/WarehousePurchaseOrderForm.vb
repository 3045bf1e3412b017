' Shows one warehouse purchase order for receiving. Load fills the supplier, company and
' purchase-type lists, then either presets a new order or reads the header of the order whose id
' is in PurchaseOrderIdTXT and fills the grid through _LoadProductListbyPO. The grid is the shared
' state: _Totals and the receive, unlock and save handlers read its cells by column name, while
' the loader fills it by position, so the column order and the names must agree. Receiving walks
' every grid row to update cost, stock and row status, then sets the header status. Unlocking
' through the alpha-level login reopens the rows so corrections can be saved, after which the grid
' is reloaded from the database.
Imports MySqlConnector
Imports MerchantBLLWPF
Imports Telerik.WinControls
Public Class WarehousePurchaseOrderForm
    ''' <summary>
    ''' Warehouse chosen in the receiving location dialog. Button1_Click reads it only after that
    ''' dialog closes, and 0 means none was chosen. Nothing here resets it between clicks.
    ''' </summary>
    Public location_id As Integer = 0
    ''' <summary>
    ''' Written once per grid row in _LoadProductListbyPO and stored in that row's last cell, so
    ''' after loading it holds the invoice unit amount of the last row.
    ''' </summary>
    Public last_invoice_amount As Decimal = 0

    Private Sub WarehousePurchaseOrderForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.MdiParent = MDIParent1
        Dim sql_select_command As New MySqlCommand
        Dim dsfs As DataSet
        Dim dsfspt As DataSet
        Dim dssp As DataSet
        ' Each list query puts a placeholder with id 0 before the real rows by UNION. ORDER BY 2
        ' sorts by the name column, and SelectedIndex 0 then selects whichever row sorts first.
        ' The same parameterless command object is reused for all three lists; only its text
        ' changes.
        sql_select_command.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        dssp = ModelMain._GetDataSet(sql_select_command, "ds_supplier_list")
        With SupplierIdCB
            .DataSource = dssp.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0
        End With
        sql_select_command.CommandText = "SELECT 0 as 'company_id', '--Eliga una opcion--' as 'company_name'  UNION SELECT company_id,company_name FROM company ORDER BY 2;"
        dsfs = ModelMain._GetDataSet(sql_select_command, "ds_company_list")
        With CompanyIdCB
            .DataSource = dsfs.Tables(0)
            .DisplayMember = "company_name"
            .ValueMember = "company_id"
            .SelectedIndex = 0
        End With

        sql_select_command.CommandText = "SELECT 0 as 'id_purchase_type', '--Eliga una opcion--' as 'purchase_type_name'  UNION SELECT id_purchase_type,purchase_type_name FROM purchase_type ORDER BY 2;"
        dsfspt = ModelMain._GetDataSet(sql_select_command, "ds_purchasetype_list")
        With PurchaseOrderTypeCB
            .DataSource = dsfspt.Tables(0)
            .DisplayMember = "purchase_type_name"
            .ValueMember = "id_purchase_type"
            .SelectedIndex = 0
        End With

        ' SourceLBL is a string compared with 1 through implicit conversion. When it holds 1, the
        ' form only presets an appointment for tomorrow and the first payment form, and no order
        ' header or grid rows are read.
        If SourceLBL.Text = 1 Then
            DateAppointment.Value = DateTime.Now.AddDays(1)
            PaymentFormCB.SelectedIndex = 0

        Else
            Dim po_id As Integer
            Dim db_po_id As New MySqlCommand
            Dim dsfp As DataSet

            ' The caller must put a numeric order id in PurchaseOrderIdTXT before the form loads.
            ' A non-numeric text throws on this conversion, and an order with no header row throws
            ' at Rows(0) below.
            po_id = PurchaseOrderIdTXT.Text

            db_po_id.CommandText = "SELECT * FROM mu_v_getPurchaseOrderHeaderByID WHERE purchase_order_id = @purchase_order_id"
            db_po_id.Parameters.AddWithValue("@purchase_order_id", po_id)
            dsfp = ModelMain._GetDataSet(db_po_id, "purchase_header_info")

            ' SelectedValue is matched against the ValueMember ids bound above, so the three lists
            ' must be filled before the header values are applied.
            PurchaseOrderTypeCB.SelectedValue = dsfp.Tables(0).Rows(0)("purchase_type_id")
            CompanyIdCB.SelectedValue = dsfp.Tables(0).Rows(0)("company_id")
            SupplierIdCB.SelectedValue = dsfp.Tables(0).Rows(0)("supplier_id")

            If IsDBNull(dsfp.Tables(0).Rows(0)("comments")) Then
                CommentsTXT.Text = ""
            Else
                CommentsTXT.Text = dsfp.Tables(0).Rows(0)("comments")
            End If

            If IsDBNull(dsfp.Tables(0).Rows(0)("reference")) Then
                ReferenceTXT.Text = ""
            Else
                ReferenceTXT.Text = dsfp.Tables(0).Rows(0)("reference")
            End If

            DateCreatedTXT.Text = dsfp.Tables(0).Rows(0)("date_add").ToString
            StatusNameTXT.Text = dsfp.Tables(0).Rows(0)("status_name")

            ' A null received total shows 0 for now; _Totals overwrites this text once the grid
            ' rows are loaded.
            If IsDBNull(dsfp.Tables(0).Rows(0)("received_total_cost_tax_inc")) Then
                ExtendedCostTaxIncTXT.Text = 0
            Else
                ExtendedCostTaxIncTXT.Text = dsfp.Tables(0).Rows(0)("received_total_cost_tax_inc")
            End If

            ' The date and hour pickers both receive the same stored appointment datetime. Without
            ' one, they show tomorrow and the current time.
            If IsDBNull(dsfp.Tables(0).Rows(0)("appointment_date")) Then
                DateAppointment.Value = DateTime.Now.AddDays(1)
                HourAppointment.Value = DateTime.Now
            Else
                DateAppointment.Value = dsfp.Tables(0).Rows(0)("appointment_date")
                HourAppointment.Value = dsfp.Tables(0).Rows(0)("appointment_date")
            End If
            AppointmentContactTXT.Text = dsfp.Tables(0).Rows(0)("appointment_contact").ToString


            ' Statuses 6, 7 and 3 leave the order open: Button1 and the header fields are enabled,
            ' and unlocking is not offered. Any other status locks the header, blocks adding and
            ' deleting grid rows, and enables BtnUnlock. BtnSaveChanges stays hidden in both cases
            ' until an unlock succeeds.
            If dsfp.Tables(0).Rows(0)("purchase_order_status_id") = "6" Or dsfp.Tables(0).Rows(0)("purchase_order_status_id") = "7" Or dsfp.Tables(0).Rows(0)("purchase_order_status_id") = "3" Then
                Button1.Enabled = True
                PurchaseOrderTypeCB.Enabled = True
                CompanyIdCB.Enabled = True
                SupplierIdCB.Enabled = True
                CommentsTXT.Enabled = True
                ReferenceTXT.Enabled = True

                BtnUnlock.Enabled = False
                BtnSaveChanges.Visible = False
            Else
                Button1.Enabled = False

                DataGridView1.AllowUserToDeleteRows = False
                DataGridView1.AllowUserToAddRows = False

                PurchaseOrderTypeCB.Enabled = False
                CompanyIdCB.Enabled = False
                SupplierIdCB.Enabled = False
                CommentsTXT.Enabled = False
                ReferenceTXT.Enabled = False

                BtnUnlock.Enabled = True
                BtnSaveChanges.Visible = False
            End If

            ' Grid rows are loaded only for an existing order, and only after the header controls
            ' are set.
            Me._LoadProductListbyPO()

        End If

        ' Set last, so LoadCompleteLBL reads 1 only after every list and the grid have been
        ' filled.
        LoadCompleteLBL.Text = 1
    End Sub

    ''' <summary>
    ''' Reads the order's detail rows and appends one grid row per record, working out the
    ''' discounted line amount, received quantity and invoice unit amount, then colours the rows by
    ''' status and calls _Totals. It appends without clearing, so a caller reloading a filled grid
    ''' must clear DataGridView1.Rows first, as BtnSaveChanges_Click does.
    ''' </summary>
    Sub _LoadProductListbyPO()
        Dim sql_select_command As New MySqlCommand
        Dim ds As DataSet
        Dim num_prods As Integer
        Dim iel As Integer

        Dim row As String()
        Dim col_item As String
        Dim col_extended_amount As String
        Dim invoice_unit_amount As Decimal
        Dim col_quantity_rec As Integer
        Dim col_reference As String


        Dim col_flag As Boolean

        Dim purchase_order_id As Integer

        purchase_order_id = PurchaseOrderIdTXT.Text

        sql_select_command.CommandText = "SELECT * FROM v_getPurchaseOrderDetailByPOID2 WHERE purchase_order_id = @purchase_order_id;"

        sql_select_command.Parameters.AddWithValue("@purchase_order_id", purchase_order_id)
        ds = ModelMain._GetDataSet(sql_select_command, "ds_purchasedetail_list")
        num_prods = ds.Tables(0).Rows.Count
        ' With no detail rows, the method shows a message and returns before _Totals, so the
        ' totals fields keep their previous values.
        If num_prods <= 0 Then
            GroupBox3.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Exit Sub
        End If

        GroupBox3.Text = "Resultado: " & num_prods & " registros"

        For iel = 0 To ds.Tables(0).Rows.Count - 1
            ' A null reference is shown as the text "0".
            If IsDBNull(ds.Tables(0).Rows(iel).Item("linio_order_number")) Then
                col_reference = "0"
            Else
                col_reference = ds.Tables(0).Rows(iel).Item("linio_order_number")
            End If

            ' col_item is a String holding the discount percent. A null discount becomes 0, which
            ' selects the stored total below.
            If IsDBNull(ds.Tables(0).Rows(iel).Item("discount")) Then
                col_item = 0
            Else
                col_item = ds.Tables(0).Rows(iel).Item("discount")
            End If

            Dim descuento_porc As Decimal

            ' With a discount, the line amount is recomputed as quantity times unit cost with tax,
            ' minus the percent share. For example, quantity 4, unit cost 50 and discount 10 give
            ' 200 − 20 = 180. Without a discount, the stored total_cost_tax_inc is used as is.
            If col_item <> 0 Then
                descuento_porc = col_item / 100
                col_extended_amount = ((ds.Tables(0).Rows(iel).Item("quantity") * ds.Tables(0).Rows(iel).Item("unit_cost_tax_inc")) - (ds.Tables(0).Rows(iel).Item("quantity") * ds.Tables(0).Rows(iel).Item("unit_cost_tax_inc") * descuento_porc))
            Else
                col_extended_amount = ds.Tables(0).Rows(iel).Item("total_cost_tax_inc")
            End If

            ' A null received quantity defaults to the ordered quantity, so an untouched line
            ' shows as fully received until someone edits it.
            If IsDBNull(ds.Tables(0).Rows(iel).Item("quantity_rec")) Then
                col_quantity_rec = ds.Tables(0).Rows(iel).Item("quantity")
            Else
                col_quantity_rec = ds.Tables(0).Rows(iel).Item("quantity_rec")
            End If


            ' Every branch sets col_flag to 0, so every row starts with its check column unticked,
            ' whatever its status.
            If ds.Tables(0).Rows(iel).Item("purchase_order_status_id") = 1 Or ds.Tables(0).Rows(iel).Item("purchase_order_status_id") = 3 Then

                col_flag = 0
            ElseIf ds.Tables(0).Rows(iel).Item("purchase_order_status_id") = 2 Then
                col_flag = 0
            Else
                col_flag = 0
            End If

            ' When no invoice amount was stored, the invoice unit amount falls back to the unit
            ' cost without tax.
            If IsDBNull(ds.Tables(0).Rows(iel).Item("invoice_amount")) Then
                invoice_unit_amount = ds.Tables(0).Rows(iel).Item("unit_cost_tax_exc")
            Else
                invoice_unit_amount = ds.Tables(0).Rows(iel).Item("invoice_amount")
            End If
            last_invoice_amount = invoice_unit_amount

            ' Cells are filled by position, so the grid's column order must match this array.
            ' Position 0 is the check flag, 1 is product_id, 5 is the received quantity and 8 is
            ' the invoice unit amount; the cell handlers test these indexes. The final cell
            ' repeats the invoice unit amount, giving each row a copy of the value it was loaded
            ' with.
            row = New String() {col_flag, ds.Tables(0).Rows(iel).Item("product_id"), ds.Tables(0).Rows(iel).Item("seller_sku"), ds.Tables(0).Rows(iel).Item("product_name"), ds.Tables(0).Rows(iel).Item("quantity"), col_quantity_rec, _
            ds.Tables(0).Rows(iel).Item("unit_cost_tax_inc"), ds.Tables(0).Rows(iel).Item("unit_cost_tax_exc"), invoice_unit_amount, col_item, col_extended_amount, col_reference, _
            ds.Tables(0).Rows(iel).Item("status_name"), ds.Tables(0).Rows(iel).Item("purchase_order_detail_id"), ds.Tables(0).Rows(iel).Item("purchase_order_status_id"), last_invoice_amount}
            DataGridView1.Rows.Add(row)

            ' Rows(iel) matches the record index only because the grid was empty before the loop.
            ' Status 3 rows are painted red.
            If ds.Tables(0).Rows(iel).Item("purchase_order_status_id") = 3 Then
                DataGridView1.Rows(iel).DefaultCellStyle.BackColor = Color.Red
            End If

            ' Status 2 rows become read-only and green, so they cannot be edited until BtnUnlock
            ' clears ReadOnly on every row.
            If ds.Tables(0).Rows(iel).Item("purchase_order_status_id") = 2 Then
                DataGridView1.Rows(iel).ReadOnly = True
                DataGridView1.Rows(iel).DefaultCellStyle.BackColor = Color.LightGreen
            End If
        Next

        _Totals()
    End Sub

    ''' <summary>
    ''' Recomputes the header totals and the line and piece caption from the current grid cells. It
    ''' must run after any change to a received quantity, an invoice amount or a check box.
    ''' </summary>
    Private Sub _Totals()
        Dim items As Integer
        Dim extended_amount As Decimal = 0
        Dim cantidad As Integer

        Dim invoice_checked_amount As Decimal = 0
        Dim i As Integer

        items = 0

        ' The first pass covers every row, checked or not, so extended_amount is the line total of
        ' the whole order.
        For i = 0 To DataGridView1.Rows.Count - 1
            items += 1

            '------ Cantidad de articulos total recibidos en la orden de compra
            cantidad += DataGridView1.Rows(i).Cells("quantity_rec").Value

            '------ sumatoria total recibida + articulos en cero 
            extended_amount += DataGridView1.Rows(i).Cells("total_cost_tax_inc").Value
        Next
        '------- sumatoria solo de los articulos con check
        For j As Integer = 0 To DataGridView1.Rows.Count - 1
            ' The second pass adds checked rows to items and cantidad again, so a checked row
            ' counts twice. For example, three rows received 2, 4 and 5 with only the last checked
            ' give 4 lines and 16 pieces. Only checked rows add to invoice_checked_amount, as
            ' invoice unit amount times received quantity.
            If DataGridView1.Rows(j).Cells("chk").Value Then
                items += 1

                '------ Cantidad de articulos marcados para surtir en la orden de compra
                cantidad += DataGridView1.Rows(j).Cells("quantity_rec").Value

                '-------- sumatoria de los articulos marcados para surtir
                invoice_checked_amount += DataGridView1.Rows(j).Cells("unit_cost_rec").Value * DataGridView1.Rows(j).Cells("quantity_rec").Value
            End If
        Next

        ' Shown with thousands separators and two decimals, while TotalCostTaxIncLBL keeps the
        ' unformatted decimal.
        ExtendedCostTaxIncTXT.Text = extended_amount.ToString("0,0.00") '-------- suma total de lo recibido a costo te la OC
        TotalCostTaxIncLBL.Text = extended_amount
        ExtendedCostTaxIncInvTxt.Text = invoice_checked_amount.ToString("0,0.00") '------- suma total de lo recibido a costo en factura  SIN IVA

        ' Zero or one line uses the singular caption; more than one uses the plural.
        If items <= 0 Then
            GroupBox3.Text = items & " Linea " & cantidad & " Piezas"
        ElseIf items = 1 Then
            GroupBox3.Text = items & " Linea " & cantidad & " Piezas"
        ElseIf items > 1 Then
            GroupBox3.Text = items & " Lineas " & cantidad & " Piezas"
        End If
    End Sub

    ''' <summary>
    ''' Reads the print endpoint URL from m_configuration and opens it with the order id as the poid
    ''' query parameter. Process.Start hands the URL to the shell's default handler.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim sql_print_header_command As New MySqlCommand
        Dim url As String

        sql_print_header_command.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_MERCADOTPRINTPURCHASEORDER';"
        url = ModelMain._execScalar(sql_print_header_command)

        Diagnostics.Process.Start(url & "?poid=" & PurchaseOrderIdTXT.Text)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Closes and releases the form; nothing on it is written back.
        Me.Dispose()
    End Sub

    Private Sub WarehousePurchaseOrderForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Receives the checked lines into the chosen warehouse under one supplier invoice number. Per
    ''' line it updates the average cost, the weighted cost, stock and the row status, then sets the
    ''' order header status.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        'Confirmación de recepcion
        Dim sql_select_command As New MySqlCommand
        Dim mensaje_con_simbios_voladores As String
        Dim xxx As String
        Dim purchase_order_detail_id As String
        Dim unit_cost_rec As String
        Dim purchase_order_id As String
        Dim sity_quantity As Integer
        Dim quantity_rec As Integer
        Dim order_reference As String
        Dim po_status_id As Integer
        Dim new_po_status_id As Integer

        Dim result As Integer
        Dim dr As Integer

        ' xxx holds the supplier invoice number. InputBox returns a String, an empty one when
        ' cancelled, and never Nothing, so the loop ends after the first prompt.
        Do Until Not IsNothing(xxx)
            xxx = InputBox("Ingresar el numero de Factura", "Numero Factura Proveedor")
        Loop

        ' Answering No stops before anything is written. The same invoice number is applied to
        ' every line received below.
        result = RadMessageBox.Show("¿Este numero de factura aplicará a todas las lineas que esta recibiendo?", "Confirmar", MessageBoxButtons.YesNo)

        If result = DialogResult.No Then
            Exit Sub
        End If

        purchase_order_id = PurchaseOrderIdTXT.Text
        ' The header status starts at 2 and drops to 3 as soon as any line is partial or left
        ' unchecked.
        new_po_status_id = 2

        ' location_id is read only after this modal dialog closes, and 0 stops the receipt before
        ' any row is written. The field is not cleared first, so any earlier non-zero value stays.
        WarehousePurchaseOrderRecLocationList.ShowDialog()

        If location_id = 0 Then
            MsgBox("No se selecciono ningun almacen", MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If
        dr = location_id

        ' Rows are processed in grid order, and each is written at once. An Exit Sub inside the
        ' loop therefore leaves earlier rows already written and skips the header update.
        For row_index As Integer = 0 To DataGridView1.Rows.Count - 1
            mensaje_con_simbios_voladores = DataGridView1.Rows(row_index).Cells("product_id").Value
            purchase_order_detail_id = DataGridView1.Rows(row_index).Cells("purchase_order_detail_id").Value
            sity_quantity = DataGridView1.Rows(row_index).Cells("quantity").Value
            quantity_rec = DataGridView1.Rows(row_index).Cells("quantity_rec").Value
            unit_cost_rec = DataGridView1.Rows(row_index).Cells("unit_cost_rec").Value
            order_reference = DataGridView1.Rows(row_index).Cells("order_reference").Value
            po_status_id = DataGridView1.Rows(row_index).Cells("purchase_order_status_id").Value


            ' A checked row needs a positive received quantity and status 6, 7 or 3. The two cost
            ' procedures run before the stock update and the row status.
            If DataGridView1.Rows(row_index).Cells("chk").Value Then
                If quantity_rec <= 0 Then
                    MsgBox("No puede recibir cantidades en CERO o negativas", MsgBoxStyle.Critical, "Error")
                    Exit Sub
                End If
                If (po_status_id = 6 Or po_status_id = 7 Or po_status_id = 3) Then

                    'Actualiza Costo promedio
                    sql_select_command.Parameters.Clear()
                    ' Parameters.Clear above is needed because the command object is reused;
                    ' without it, the call would also carry the previous parameter set.
                    sql_select_command.CommandText = "CALL SP_AverageCalculatorCost_Product_Nac(@product_id,@quantity_rec,@unit_cost_rec)"
                    sql_select_command.Parameters.AddWithValue("@product_id", mensaje_con_simbios_voladores)
                    sql_select_command.Parameters.AddWithValue("@quantity_rec", quantity_rec)
                    sql_select_command.Parameters.AddWithValue("@unit_cost_rec", unit_cost_rec)
                    ModelMain._InsertUpdateData(sql_select_command)

                    'Actualiza CostoPromedioPonderado
                    sql_select_command.Parameters.Clear()
                    sql_select_command.CommandText = "CALL SP_CPP_Calculator(@product_id,@quantity_rec,@purchase_order_id,@purchase_order_detail_id)"
                    sql_select_command.Parameters.AddWithValue("@product_id", mensaje_con_simbios_voladores)
                    sql_select_command.Parameters.AddWithValue("@quantity_rec", quantity_rec)
                    sql_select_command.Parameters.AddWithValue("@purchase_order_id", purchase_order_id)
                    sql_select_command.Parameters.AddWithValue("@purchase_order_detail_id", purchase_order_detail_id)
                    ModelMain._InsertUpdateData(sql_select_command)

                    'Actualiza la tabla de stock
                    ModelStock._ProductStockUpdate(mensaje_con_simbios_voladores, quantity_rec, 1, purchase_order_id, purchase_order_detail_id, 3, dr)

                    ' A fully received line, where received equals ordered, gets row status 2 with
                    ' its invoice cost. A partial line gets status 3 with cost 0 and forces the
                    ' header to 3. For example, ordered 10 and received 10 gives 2; ordered 5 and
                    ' received 3 gives 3, and the header becomes 3.
                    If sity_quantity = quantity_rec Then
                        ModelPurchase._updReceptionPurchaseOrderRowStatus(purchase_order_id, purchase_order_detail_id, 2, quantity_rec, xxx, unit_cost_rec)
                    Else
                        unit_cost_rec = 0
                        ModelPurchase._updReceptionPurchaseOrderRowStatus(purchase_order_id, purchase_order_detail_id, 3, quantity_rec, xxx, unit_cost_rec)
                        new_po_status_id = 3
                    End If
                Else
                    MsgBox("Para recibir esta OC necesita estar En Ruta", MsgBoxStyle.Critical, "Error")
                    Exit Sub
                End If
            Else
                ' Unchecked rows already at status 2 are left alone. Any other unchecked row is
                ' marked 3 with quantity 0, which also makes the header 3.
                If po_status_id = 2 Then
                Else
                    ModelPurchase._updReceptionPurchaseOrderRowStatus(purchase_order_id, purchase_order_detail_id, 3, 0, xxx, unit_cost_rec)
                    new_po_status_id = 3
                End If
            End If
        Next
        'Actualiza la cabecera de la orden 
        ModelPurchase._updPurchaseOrderHeaderStatus(purchase_order_id, new_po_status_id)
        MsgBox("Se recibieron correctamente los productos", MsgBoxStyle.Information, "Orden Surtida")
        ' The form is disposed after success, so opening the order again rereads it from the
        ' database.
        Me.Dispose()

    End Sub

    ''' <summary>
    ''' For the sale orders whose reference_order_number appears in order_reference, downloads and
    ''' prints labels for some customers, moves stock and sets the sale status. Every path returns
    ''' False.
    ''' </summary>
    Private Function _CrossDockingPurchaseOrder(purchase_order_id, purchase_order_detail_id, order_reference) As Boolean
        Dim sql_select_command As New MySqlCommand

        Dim ds As DataSet
        Dim numProducts As Integer
        Dim i As Integer

        Dim mensaje_con_simbios_voladores As String

        Dim purchase_order_id_d As String
        Dim purchase_order_detail_id_d As String
        Dim sity_quantity As String

        'Inicializa las consulta de SQL para traer los pedidos
        sql_select_command.CommandText = "SELECT * FROM v_getOrderlistSalidasMenudeo WHERE reference_order_number IN (" & order_reference & ")"

        'Ejecuta la consulta
        ds = ModelMain._GetDataSet(sql_select_command, "ds_crossdock")
        ' order_reference is pasted in as the text of the IN list, so it must already be a valid
        ' SQL value list. No rows means the orders were already handled, and the method returns
        ' False.
        numProducts = ds.Tables(0).Rows.Count
        If Not numProducts > 0 Then
            MsgBox("Este pedido ya fue surtido o asignado: " & order_reference, MsgBoxStyle.Information)
            Return False
        End If

        ' Each processed row ends with a 5-second sleep on the calling thread, so N rows block the
        ' form for at least 5·N seconds.
        For i = 0 To ds.Tables(0).Rows.Count - 1
            purchase_order_id_d = ds.Tables(0).Rows(i).Item("sale_order_id")
            purchase_order_detail_id_d = ds.Tables(0).Rows(i).Item("sale_order_detail_id")
            mensaje_con_simbios_voladores = ds.Tables(0).Rows(i).Item("product_id")
            sity_quantity = ds.Tables(0).Rows(i).Item("quantity")

            ' Only customers 27, 87 and 86 get automatic printing. Customer 23 is skipped without
            ' a message, and any other customer stops the loop with a message.
            If ds.Tables(0).Rows(i).Item("customer_id") = "27" Or ds.Tables(0).Rows(i).Item("customer_id") = "87" Or ds.Tables(0).Rows(i).Item("customer_id") = "86" Then

                Dim carrier_automatic_ident As String = ds.Tables(0).Rows(i).Item("carrier_name")

                ' The carrier name selects the print arguments by substring. The first branch
                ' matches two capitalizations of one name and prints with 1, "2-2", True. The
                ' second branch matches two other substrings and uses 1, "2-4", False. Everything
                ' else uses 2, "2-4", False. In each branch, the steps run only when the label
                ' download returns True: packing data, print, stock move, then sale status 6.
                If InStr(1, carrier_automatic_ident, "Fedex") > 0 Or InStr(1, carrier_automatic_ident, "FedEx") > 0 Then

                    If ModelWarehouse._download_MLLabel(purchase_order_id_d, purchase_order_detail_id_d, ds.Tables(0).Rows(i).Item("shipping_id_number"), "NA", ds.Tables(0).Rows(i).Item("customer_id")) = True Then
                        ModelWarehouse._getPTK_Laser(purchase_order_id_d, purchase_order_detail_id_d, ds.Tables(0).Rows(i).Item("customer_id"), ds.Tables(0).Rows(i).Item("reference_order_number"), ds.Tables(0).Rows(i).Item("seller_sku"), ds.Tables(0).Rows(i).Item("product_name"), ds.Tables(0).Rows(i).Item("supplier_name"), ds.Tables(0).Rows(i).Item("date_add"), ds.Tables(0).Rows(i).Item("quantity"), ds.Tables(0).Rows(i).Item("carrier_name"), ds.Tables(0).Rows(i).Item("tracking_number"), ds.Tables(0).Rows(i).Item("shipping_recipient"), "---")
                        ModelWarehouse._printLabel_Laser(purchase_order_id_d, 1, "2-2", True)
                        ModelStock._ProductStockUpdate(mensaje_con_simbios_voladores, sity_quantity, 3, purchase_order_id_d, purchase_order_detail_id_d, 1, 4)
                        ModelSales._updSaleOrderStatus(purchase_order_id_d, purchase_order_detail_id_d, 6)
                    End If '/DOWNLOAD WORKS

                ElseIf InStr(1, carrier_automatic_ident, "DHL") > 0 Or InStr(1, carrier_automatic_ident, "Express") > 0 Then


                    If ModelWarehouse._download_MLLabel(purchase_order_id_d, purchase_order_detail_id_d, ds.Tables(0).Rows(i).Item("shipping_id_number"), "NA", ds.Tables(0).Rows(i).Item("customer_id")) = True Then
                        ModelWarehouse._getPTK_Laser(purchase_order_id_d, purchase_order_detail_id_d, ds.Tables(0).Rows(i).Item("customer_id"), ds.Tables(0).Rows(i).Item("reference_order_number"), ds.Tables(0).Rows(i).Item("seller_sku"), ds.Tables(0).Rows(i).Item("product_name"), ds.Tables(0).Rows(i).Item("supplier_name"), ds.Tables(0).Rows(i).Item("date_add"), ds.Tables(0).Rows(i).Item("quantity"), ds.Tables(0).Rows(i).Item("carrier_name"), ds.Tables(0).Rows(i).Item("tracking_number"), ds.Tables(0).Rows(i).Item("shipping_recipient"), "---")
                        ModelWarehouse._printLabel_Laser(purchase_order_id_d, 1, "2-4", False)
                        ModelStock._ProductStockUpdate(mensaje_con_simbios_voladores, sity_quantity, 3, purchase_order_id_d, purchase_order_detail_id_d, 1, 4)
                        ModelSales._updSaleOrderStatus(purchase_order_id_d, purchase_order_detail_id_d, 6)
                    End If '/DOWNLOAD WORKS
                Else

                    If ModelWarehouse._download_MLLabel(purchase_order_id_d, purchase_order_detail_id_d, ds.Tables(0).Rows(i).Item("shipping_id_number"), "NA", ds.Tables(0).Rows(i).Item("customer_id")) = True Then
                        ModelWarehouse._getPTK_Laser(purchase_order_id_d, purchase_order_detail_id_d, ds.Tables(0).Rows(i).Item("customer_id"), ds.Tables(0).Rows(i).Item("reference_order_number"), ds.Tables(0).Rows(i).Item("seller_sku"), ds.Tables(0).Rows(i).Item("product_name"), ds.Tables(0).Rows(i).Item("supplier_name"), ds.Tables(0).Rows(i).Item("date_add"), ds.Tables(0).Rows(i).Item("quantity"), ds.Tables(0).Rows(i).Item("carrier_name"), ds.Tables(0).Rows(i).Item("tracking_number"), ds.Tables(0).Rows(i).Item("shipping_recipient"), "---")
                        ModelWarehouse._printLabel_Laser(purchase_order_id_d, 2, "2-4", False)
                        ModelStock._ProductStockUpdate(mensaje_con_simbios_voladores, sity_quantity, 3, purchase_order_id_d, purchase_order_detail_id_d, 1, 4)
                        ModelSales._updSaleOrderStatus(purchase_order_id_d, purchase_order_detail_id_d, 6)
                    End If '/DOWNLOAD WORKS

                End If


            Else
                If ds.Tables(0).Rows(i).Item("customer_id") = "23" Then
                Else
                    MsgBox("Pedido Merchant: " & purchase_order_id_d & vbCrLf & "Canal:" & ds.Tables(0).Rows(i).Item("customer_name") & vbCrLf & "No se puede imprimir automaticamente.", MsgBoxStyle.Information)
                    Return False
                End If
            End If
            'Esperar unos segundos
            System.Threading.Thread.Sleep(5000)
        Next
        Return False
    End Function

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        ModelPurchase._sendEmail()
    End Sub


    ''' <summary>
    ''' Double-clicking column 1 opens the product form for the current row's product, and column 5
    ''' opens the stock-by-location list. Both use the forms' default instances and set their input
    ''' before ShowDialog.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.ColumnIndex = 1 Then
            Dim mensaje_con_simbios_voladoores As String = DataGridView1.CurrentRow.Cells("product_id").Value
            ProductFormfrm.TXTProductID.Text = mensaje_con_simbios_voladoores
            ProductFormfrm.ShowDialog()
        ElseIf e.ColumnIndex = 5 Then
            Dim mensaje_con_simbios_voladoores As String = DataGridView1.CurrentRow.Cells("product_id").Value
            WarehouseInventoryListStockLocation.product_id = mensaje_con_simbios_voladoores
            WarehouseInventoryListStockLocation.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Unlocking succeeds only when the login dialog leaves MDIParent1.AlphaLevelLBL different from
    ''' "0". Then every row becomes editable and BtnSaveChanges is shown. Adding and deleting rows
    ''' stay as Load set them.
    ''' </summary>
    Private Sub BtnUnlock_Click(sender As Object, e As EventArgs) Handles BtnUnlock.Click
        Dim result As DialogResult

        result = RadMessageBox.Show("Requiere autorizacion nivel alfa para desbloquear, ¿desea continuar?", "Atención", MessageBoxButtons.YesNo, RadMessageIcon.Question)

        If result = DialogResult.Yes Then

            LoginAlphaLevel.ShowDialog()

            If MDIParent1.AlphaLevelLBL.Text <> "0" Then
                Me.BtnSaveChanges.Visible = True
                For row_index As Integer = 0 To DataGridView1.Rows.Count - 1
                    DataGridView1.Rows(row_index).ReadOnly = False
                Next
            Else
                Exit Sub
            End If
        Else
            MsgBox("Donde esta tu honor.... basura!!!", MsgBoxStyle.Information, "Aviso")
        End If
    End Sub

    ''' <summary>
    ''' Applies the edited received quantities and invoice costs of checked rows, then clears and
    ''' reloads the grid from the database whether the user confirms or not.
    ''' </summary>
    Private Sub BtnSaveChanges_Click(sender As Object, e As EventArgs) Handles BtnSaveChanges.Click
        Dim result As DialogResult
        Dim sql_select_command As New MySqlCommand
        result = RadMessageBox.Show("¿Desea guardar la informacion? Solo se tomarán los cambios de stock y montos de factura (las consecuencias pueden ser desastrozas)", "Atención", MessageBoxButtons.YesNo, RadMessageIcon.Question)

        If result = DialogResult.Yes Then
            Dim purchase_order_id As String = PurchaseOrderIdTXT.Text
            Dim product_code As String
            Dim invoice_cost As String
            Dim detail_id As String
            Dim quantity_rec As Integer
            Dim sity_quantity As Integer
            Dim xxx As String
            Dim status_original As String


            ' Same invoice prompt as in Button1_Click. The text "XXX" is the one value that skips
            ' the cost recalculation below.
            Do Until Not IsNothing(xxx)
                xxx = InputBox("Ingresar el numero de Factura", "Numero Factura Proveedor")
            Loop


            For row_index As Integer = 0 To DataGridView1.Rows.Count - 1

                product_code = DataGridView1.Rows(row_index).Cells("product_id").Value
                quantity_rec = DataGridView1.Rows(row_index).Cells("quantity_rec").Value
                sity_quantity = DataGridView1.Rows(row_index).Cells("quantity").Value
                invoice_cost = DataGridView1.Rows(row_index).Cells("unit_cost_rec").Value
                ' This comparison result is overwritten two lines below, so what reaches the
                ' procedure as invoice_amount_org is the row's original invoice amount cell.
                status_original = (invoice_cost = DataGridView1.Rows(row_index).Cells("invoice_amount_org").Value)
                detail_id = DataGridView1.Rows(row_index).Cells("purchase_order_detail_id").Value
                status_original = DataGridView1.Rows(row_index).Cells("invoice_amount_org").Value


                If DataGridView1.Rows(row_index).Cells("chk").Value Then
                    ' For any invoice text except "XXX", the average cost procedure receives the
                    ' new and the original invoice cost. Then _cost_Avg_Update_Int records the
                    ' invoice number and cost on the detail row.
                    If xxx <> "XXX" Then
                        'Cambio en la cantidad recibida
                        sql_select_command.Parameters.Clear()
                        sql_select_command.CommandText = "CALL SP_AverageCalculatorCost_Product_Int(@product_id,@quantity_rec,@invoice_cost,@invoice_amount_org)"
                        sql_select_command.Parameters.AddWithValue("@product_id", product_code)
                        sql_select_command.Parameters.AddWithValue("@quantity_rec", quantity_rec)
                        sql_select_command.Parameters.AddWithValue("@invoice_cost", invoice_cost)
                        sql_select_command.Parameters.AddWithValue("@invoice_amount_org", status_original)
                        ModelMain._InsertUpdateData(sql_select_command)
                        ModelStock._cost_Avg_Update_Int(detail_id, xxx, invoice_cost)


                    Else
                        MsgBox("XXX INVALIDO", MsgBoxStyle.Information, "Aviso")
                    End If
                    ' The stock and status changes depend on _inStock, called with the ordered
                    ' quantity and the constant 398; the same constant is passed as both locations
                    ' to _ProductStockAdjust. These changes run whether or not the "XXX" check
                    ' passed.
                    If ModelWarehouse._inStock(product_code, 398, sity_quantity) Then
                        ' A partial line needs a second confirmation. On Yes, the row and the
                        ' header are set to status 3 with cost 0, and stock is adjusted by the
                        ' received quantity. Declining leaves this row as it is. A full line sets
                        ' the row and the header to status 2. Because the header is written per
                        ' row, the last checked row processed decides it.
                        If sity_quantity <> quantity_rec Then
                            Dim result1 As DialogResult
                            result1 = RadMessageBox.Show("Esta linea se marcará como incompleta y tambien la orden de compra ¿desea continuar?", "Atención", MessageBoxButtons.YesNo, RadMessageIcon.Question)
                            If result1 = DialogResult.Yes Then

                                invoice_cost = "0"
                                ModelPurchase._updReceptionPurchaseOrderRowStatus(purchase_order_id, detail_id, 3, quantity_rec, "", invoice_cost)
                                ModelPurchase._updPurchaseOrderHeaderStatus(purchase_order_id, 3)

                                '- Actualizar stock
                                If ModelStock._ProductStockAdjust(product_code, 398, 398, 4, quantity_rec, purchase_order_id, "Ajuste por error en recepcion de PO") = False Then
                                    MsgBox("UPS! algo salio mal... pero no te preocupes, un ejercito de simios voladores ya fue alertado y pronto lo resolveran.", MsgBoxStyle.Critical, "Error")
                                Else

                                End If
                            Else
                            End If
                        Else

                            ModelPurchase._updReceptionPurchaseOrderRowStatus(purchase_order_id, detail_id, 2, quantity_rec, "", invoice_cost)
                            ModelPurchase._updPurchaseOrderHeaderStatus(purchase_order_id, 2)
                        End If

                    Else
                        MsgBox("Tranquilo EINSTEIN, no se puede ajustar stock porque alguien ya lo movio de Z11", MsgBoxStyle.Information, "Aviso")
                    End If

                Else
                End If
            Next

            Me.BtnSaveChanges.Visible = False
            ' The grid is cleared before reloading because _LoadProductListbyPO appends rows and
            ' indexes them from 0.
            DataGridView1.Rows.Clear()
            _LoadProductListbyPO()

        Else
            MsgBox("No que muy leon????", MsgBoxStyle.Information, "Aviso")
            Me.BtnSaveChanges.Visible = False
            ' Declining also reloads from the database, which discards every edit made since the
            ' unlock.
            DataGridView1.Rows.Clear()
            _LoadProductListbyPO()
        End If
    End Sub

    ''' <summary>
    ''' Totals are recomputed only after editing columns 0, 5 or 8, the positions where the loader
    ''' puts the check flag, the received quantity and the invoice unit amount.
    ''' </summary>
    Private Sub DataGridView1_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        If e.ColumnIndex = 8 Or e.ColumnIndex = 5 Or e.ColumnIndex = 0 Then
            _Totals()
        End If


    End Sub

    Private Sub DataGridView1_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DataGridView1.CellBeginEdit
    End Sub

    ''' <summary>
    ''' The hand cursor marks the two columns that CellDoubleClick acts on.
    ''' </summary>
    Private Sub DataGridView1_CellMouseEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellMouseEnter
        If e.ColumnIndex = 1 Or e.ColumnIndex = 5 Then
            Cursor = Cursors.Hand
        Else
            Cursor = Cursors.Default
        End If
    End Sub

    Private Sub TabAppointment_Click(sender As Object, e As EventArgs) Handles TabAppointment.Click

    End Sub

    Private Sub PurchaseOrderTypeCB_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles PurchaseOrderTypeCB.SelectedIndexChanged

    End Sub

    Private Sub CompanyIdCB_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles CompanyIdCB.SelectedIndexChanged

    End Sub
    Private Sub SupplierIdCB_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles SupplierIdCB.SelectedIndexChanged

    End Sub
End Class
