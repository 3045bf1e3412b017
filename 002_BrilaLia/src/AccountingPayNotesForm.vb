' Edits one pay note (a supplier payment note): it loads the note's header and lines, lets the
' user add purchase-order lines, delete lines and re-price them, and then saves a status change.
' All database work goes through _GetDataSet, _InsertUpdateData and the ModelPayNotes,
' ModelProduct and ModelAccountsPayable helpers. PayNoteIdTxt must hold the note id before the
' form loads. LoadLbl and PayNoteStatusIdTxt are hidden state that other handlers read.
' _loadPayNoteDetail rebuilds the grid and ends in _Totals, which writes the summed line cost back
' to paynote_header, so every reload or cost edit also saves the header total. Moving to status 3
' (invoiced) reads the PDF and XML invoice files, stores them and creates an account-payable
' record; after that, a reload locks editing.
Imports MySqlConnector
Imports Telerik.WinControls

Public Class AccountingPayNotesForm
    ''' <summary>
    ''' Binds the status combo first and sets LoadLbl only after the header and detail are loaded.
    ''' Selection-change events raised while binding therefore reach
    ''' PayNoteStatusCB_SelectedValueChanged while LoadLbl is not yet 1, and they are ignored.
    ''' </summary>
    Private Sub AccountingPayNotesForm_Load(sender As Object, e As EventArgs) Handles Me.Load

        ''declaracion del comando a ejecutar
        Dim _MySqlCommand As New MySqlCommand
        'ela asignacion de la propiedad commandtext para ejecutar una consulta o sp.
        _MySqlCommand.CommandText = "SELECT 0 as 'status_id', '--Elija una opcion--' as 'status_name' UNION SELECT status_id, status_name FROM paynote_status ORDER BY 2"

        ' ORDER BY 2 sorts the whole UNION by status_name, placeholder row included, and
        ' SelectedIndex 0 then picks whichever row sorts first.
        Dim _dataset As DataSet = _GetDataSet(_MySqlCommand, "ds_supplier_list")
        With PayNoteStatusCB
            .DataSource = _dataset.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "status_id"
            .SelectedIndex = 0
        End With

        ' The text is compared to a number through VB conversion. An id of 0 means no note is
        ' loaded, so LoadLbl stays unset and the status-change handler never toggles any controls.
        If PayNoteIdTxt.Text <> 0 Then
            _loadPayNoteHeaderInfo(PayNoteIdTxt.Text)
            _loadPayNoteDetail(PayNoteIdTxt.Text)
            LoadLbl.Text = 1
        End If

    End Sub


    ''' <summary>
    ''' Fills the header controls from the first row of mu_v_paynote_header. At least one row must
    ''' exist, because Rows(0) on an empty table raises an exception.
    ''' </summary>
    Public Sub _loadPayNoteHeaderInfo(paynote_id)

        Dim _MySqlCommand As New MySqlCommand
        _MySqlCommand.CommandText = "SELECT * FROM mu_v_paynote_header as a WHERE paynote_id = @paynote_id"
        _MySqlCommand.Parameters.AddWithValue("@paynote_id", paynote_id)
        Dim _dataset As DataSet = _GetDataSet(_MySqlCommand, "paynote_header_info")

        ' These direct assignments need non-null values; only comments is checked with IsDBNull.
        SupplierNameTxt.Text = _dataset.Tables(0).Rows(0).Item("supplier_name")
        SupplierIdTxt.Text = _dataset.Tables(0).Rows(0).Item("supplier_id")
        If IsDBNull(_dataset.Tables(0).Rows(0).Item("comments")) Then
            CommentsTXT.Text = ""
        Else
            CommentsTXT.Text = _dataset.Tables(0).Rows(0).Item("comments")
        End If

        DateCreatedTXT.Text = _dataset.Tables(0).Rows(0).Item("date_created").ToString
        StatusNameTXT.Text = _dataset.Tables(0).Rows(0).Item("status_name")
        ' Reset to 0 here; _Totals replaces it when the detail has lines. If the note has no
        ' lines, _loadPayNoteDetail exits before _Totals and the total stays 0, which the save
        ' check for status 3 rejects.
        ExtendedCostTaxExcTXT.Text = 0
        ' This hidden copy of the status is what DataGridView1_UserDeletingRow tests, because the
        ' combo is not set to the current status.
        PayNoteStatusIdTxt.Text = _dataset.Tables(0).Rows(0).Item("current_status_id").ToString

        ''Si ya está facturado, bloqeoar toda la modificación
        If _dataset.Tables(0).Rows(0).Item("current_status_id").ToString = 3 Then
            ''factura en PDF
            InvoicePDFPathTxt.ReadOnly = True
            ' The file-path boxes are emptied rather than filled, because the stored invoice files
            ' are not read back here.
            InvoicePDFPathTxt.Text = ""

            ''factura en XML
            InvoiceXMLPathTxt.ReadOnly = True
            InvoiceXMLPathTxt.Text = ""

            ''numero de factura
            InvoiceNbrTxt.ReadOnly = True
            InvoiceNbrTxt.Text = _dataset.Tables(0).Rows(0).Item("invoice_nbr").ToString


            ''cambio de status
            PayNoteStatusCB.Enabled = False
            ''fecha se factura
            InvoiceDateTxt.Enabled = False
            ''guardar cambios
            Button1.Enabled = False
            ''agregar orden de compra
            Button2.Enabled = False
            ''pdf
            Button3.Enabled = False
            ''xml
            Button4.Enabled = False
        End If


    End Sub
    ''' <summary>
    ''' Rebuilds DataGridView1 from scratch on every call: it clears the columns, recreates them
    ''' bound by DataPropertyName, binds the view rows and recomputes totals. When there are no
    ''' rows, it leaves the existing grid contents and totals untouched and only reports the empty
    ''' result.
    ''' </summary>
    Public Sub _loadPayNoteDetail(paynote_id)

        Dim _MySqlCommand As New MySqlCommand
        _MySqlCommand.CommandText = "SELECT * FROM mu_v_paynote_detail WHERE paynote_id = @paynote_id"
        _MySqlCommand.Parameters.AddWithValue("@paynote_id", paynote_id)
        Dim _dataset As DataSet = _GetDataSet(_MySqlCommand, "ds_orderlist")

        Dim rowscount As Integer = _dataset.Tables(0).Rows.Count

        If rowscount <= 0 Then
            GroupBox3.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Exit Sub
        Else

            GroupBox3.Text = "Resultado: " & rowscount & " registros"

            ' With auto-generation off, only the columns defined below appear, so any extra column
            ' in the view is not shown.
            DataGridView1.AutoGenerateColumns = False

            DataGridView1.DataSource = Nothing
            DataGridView1.Columns.Clear()
            ' Creates 18 text columns at indices 0-17. The checkbox inserted at index 0 shifts
            ' them to 1-18, giving 19 columns, which is why the setup below addresses Columns(1)
            ' through Columns(18).
            DataGridView1.ColumnCount = 18

            ''generacion de columnas

            Dim chk As New DataGridViewCheckBoxColumn()


            '        headerText = text in top panel
            'width = width of the column
            'Name = Name of the column
            chk.HeaderText = ""
            chk.Width = 25
            chk.Name = "chk"
            DataGridView1.Columns.Insert(0, chk)



            ' Column indices matter elsewhere: DataGridView1_CellEndEdit recalculates only when
            ' column 12 or 13 is edited. Moving or inserting columns here changes which edits
            ' trigger repricing.
            DataGridView1.Columns(1).Name = "paynote_id"
            DataGridView1.Columns(1).HeaderText = "#Nota_iD"
            DataGridView1.Columns(1).DataPropertyName = "paynote_id"
            DataGridView1.Columns(1).Width = 60
            DataGridView1.Columns(1).ReadOnly = True


            DataGridView1.Columns(2).Name = "purchase_order_id"
            DataGridView1.Columns(2).HeaderText = "#PO_iD"
            DataGridView1.Columns(2).DataPropertyName = "purchase_order_id"
            DataGridView1.Columns(2).Width = 60
            DataGridView1.Columns(2).ReadOnly = True

            DataGridView1.Columns(3).Name = "purchase_status_name"
            DataGridView1.Columns(3).HeaderText = "EstatusLinea"
            DataGridView1.Columns(3).DataPropertyName = "purchase_status_name"
            DataGridView1.Columns(3).ReadOnly = True
            DataGridView1.Columns(3).Width = 70

            DataGridView1.Columns(4).Name = "purchase_type_name"
            DataGridView1.Columns(4).HeaderText = "TipoCompra"
            DataGridView1.Columns(4).DataPropertyName = "purchase_type_name"
            DataGridView1.Columns(4).ReadOnly = True
            DataGridView1.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns(4).Resizable = DataGridViewTriState.True

            DataGridView1.Columns(5).Name = "reference_order_number"
            DataGridView1.Columns(5).HeaderText = "OrdenCanal"
            DataGridView1.Columns(5).DataPropertyName = "reference_order_number"
            DataGridView1.Columns(5).ReadOnly = True
            DataGridView1.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns(5).Resizable = DataGridViewTriState.True

            DataGridView1.Columns(6).Name = "shipping_status"
            DataGridView1.Columns(6).HeaderText = "EstatusCanal"
            DataGridView1.Columns(6).DataPropertyName = "shipping_status"
            DataGridView1.Columns(6).ReadOnly = True
            DataGridView1.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns(6).Resizable = DataGridViewTriState.True


            DataGridView1.Columns(7).Name = "product_id"
            DataGridView1.Columns(7).HeaderText = "SKU"
            DataGridView1.Columns(7).DataPropertyName = "product_id"
            DataGridView1.Columns(7).Width = 50
            DataGridView1.Columns(7).ReadOnly = True

            DataGridView1.Columns(8).Name = "seller_sku"
            DataGridView1.Columns(8).HeaderText = "SellerSku"
            DataGridView1.Columns(8).DataPropertyName = "seller_sku"
            DataGridView1.Columns(8).Width = 70
            DataGridView1.Columns(8).ReadOnly = True

            DataGridView1.Columns(9).Name = "product_name"
            DataGridView1.Columns(9).HeaderText = "Item"
            DataGridView1.Columns(9).DataPropertyName = "product_name"
            DataGridView1.Columns(9).ReadOnly = True
            DataGridView1.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns(9).Resizable = DataGridViewTriState.True

            DataGridView1.Columns(10).Name = "supplier_name"
            DataGridView1.Columns(10).HeaderText = "Proveedor"
            DataGridView1.Columns(10).DataPropertyName = "supplier_name"
            DataGridView1.Columns(10).ReadOnly = True
            DataGridView1.Columns(10).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns(10).Resizable = DataGridViewTriState.True

            DataGridView1.Columns(11).Name = "quantity"
            DataGridView1.Columns(11).HeaderText = "Cant"
            DataGridView1.Columns(11).DataPropertyName = "quantity"
            DataGridView1.Columns(11).Width = 30
            DataGridView1.Columns(11).ReadOnly = True


            DataGridView1.Columns(12).Name = "cost_tax_exc"
            DataGridView1.Columns(12).HeaderText = "CostoU(s/IVA)"
            DataGridView1.Columns(12).DataPropertyName = "cost_tax_exc"
            DataGridView1.Columns(12).Width = 70
            ' Cost, discount and line total (12-14) are the only editable data columns. An edit to
            ' column 14 is kept in the grid and the next _Totals run, but it is not recalculated
            ' or saved as a line cost.
            DataGridView1.Columns(12).ReadOnly = False

            DataGridView1.Columns(13).Name = "discount"
            DataGridView1.Columns(13).HeaderText = "Descuento"
            DataGridView1.Columns(13).DataPropertyName = "discount"
            DataGridView1.Columns(13).Width = 70
            DataGridView1.Columns(13).ReadOnly = False

            DataGridView1.Columns(14).Name = "extended_cost_tax_exc"
            DataGridView1.Columns(14).HeaderText = "Total(s/IVA)"
            DataGridView1.Columns(14).DataPropertyName = "extended_cost_tax_exc"
            DataGridView1.Columns(14).Width = 70
            DataGridView1.Columns(14).ReadOnly = False

            ' The hidden columns 15-18 carry keys that handlers read by name from the row, line_id
            ' in particular, which DataGridView1_CellEndEdit passes to _updPayNoteDetailCost.
            DataGridView1.Columns(15).Name = "purchase_order_detail_id"
            DataGridView1.Columns(15).HeaderText = "Linea"
            DataGridView1.Columns(15).DataPropertyName = "purchase_order_detail_id"
            DataGridView1.Columns(15).Width = 70
            DataGridView1.Columns(15).ReadOnly = True
            DataGridView1.Columns(15).Visible = False

            DataGridView1.Columns(16).Name = "sale_order_id"
            DataGridView1.Columns(16).HeaderText = "sale_order_id"
            DataGridView1.Columns(16).DataPropertyName = "sale_order_id"
            DataGridView1.Columns(16).Width = 25
            DataGridView1.Columns(16).ReadOnly = True
            DataGridView1.Columns(16).Visible = False

            DataGridView1.Columns(17).Name = "sale_order_detail_id"
            DataGridView1.Columns(17).HeaderText = "sale_order_detail_id"
            DataGridView1.Columns(17).DataPropertyName = "sale_order_detail_id"
            DataGridView1.Columns(17).Width = 25
            DataGridView1.Columns(17).ReadOnly = True
            DataGridView1.Columns(17).Visible = False


            DataGridView1.Columns(18).Name = "line_id"
            DataGridView1.Columns(18).HeaderText = "line_id"
            DataGridView1.Columns(18).DataPropertyName = "line_id"
            DataGridView1.Columns(18).Width = 25
            DataGridView1.Columns(18).ReadOnly = True
            DataGridView1.Columns(18).Visible = False

            With DataGridView1
                ' Binding the data after the columns are set up lets each column pick its field
                ' through DataPropertyName.
                .DataSource = _dataset.Tables(0)

            End With

            MDIParent1.MDIMessage_lbl.Text = "..."


            ' _Totals reads the freshly bound rows and also writes the new total to
            ' paynote_header.
            _Totals()

        End If


    End Sub
    ''' <summary>
    ''' Guards a row deletion typed by the user. Invoiced notes (hidden status 3) refuse it;
    ''' otherwise the user confirms, the line is removed through ModelPayNotes, and the grid is
    ''' rebuilt.
    ''' </summary>
    Private Sub DataGridView1_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles DataGridView1.UserDeletingRow
        ''si la nota ya esta facturada no se permite eliminar lineas
        If PayNoteStatusIdTxt.Text = 3 Then
            MsgBox("Esta nota de pago ya esta facturada, no se pueden modificar lineas", MsgBoxStyle.Information, "Aviso")
            e.Cancel = True
            Exit Sub
        End If

        Dim dr2ResMain As Integer = RadMessageBox.Show("¿Desea eliminar esta linea?", "Aviso", MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question)

        If dr2ResMain = Windows.Forms.DialogResult.No Then
            e.Cancel = True
        Else


            Dim rows As Integer
            Dim po_id As Integer
            ' Despite its name, rows holds the row's paynote_id; together with purchase_order_id
            ' it selects which line _delPayNoteLine removes.
            po_id = e.Row.Cells("purchase_order_id").Value
            rows = e.Row.Cells("paynote_id").Value
            ' A paynote_id of 0 skips the database delete, but the event is not cancelled, so the
            ' row still disappears from the grid.
            If rows = 0 Then
                Exit Sub
            Else

                ModelPayNotes._delPayNoteLine(rows, po_id)

                ' The reload is posted with BeginInvoke so it runs after the grid has finished the
                ' delete in progress. Clearing the columns and DataSource inside this event would
                ' change the grid in the middle of its own row removal.
                Me.BeginInvoke(New MethodInvoker(Sub() _loadPayNoteDetail(rows)))

            End If

        End If

    End Sub

    ''' <summary>
    ''' Adds one qualifying line of the purchase order typed in NewOCTxt to this note, marks that
    ''' purchase-order line as taken, and reloads the grid.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ''pregunta para saber si está seguro de guardar la informacion
        Dim drResMain As Integer
        drResMain = RadMessageBox.Show("¿Desea agregar esta Orden de Compra?", "Aviso", MessageBoxButtons.YesNo)

        If drResMain = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        Dim purchase_order_id As String = NewOCTxt.Text
        ' The Integer conversion raises an exception if the supplier box is empty or not numeric.
        Dim supplier_id As Integer = SupplierIdTxt.Text


        Dim countrows As Integer
        ''declaracion del comando a ejecutar
        Dim _MySqlCommand As New MySqlCommand
        'IMPORTANTE: Se revisa si las lineas son DropShipping y si la venta ya está como empaquetado o enviado.


        _MySqlCommand.CommandText = "SELECT a.purchase_order_id,a.status_name,a.purchase_type_name,a.linio_order_number,a.product_id,a.seller_sku,a.product_name,a.supplier_name,a.supplier_id,a.quantity,a.quantity_rec,a.unit_cost_tax_inc,a.unit_cost_tax_exc,a.discount,a.date_add,a.invoice_nbr,a.invoice_amount,a.purchase_order_detail_id,b.shipping_status, a.codebar, a.paynote_id, a.supplier_id, b.sale_order_id, b.sale_order_detail_id FROM v_getPurchaseOrderDetailByPOID2 as a LEFT JOIN v_getSaleOrderDetailList2 AS b ON a.linio_order_number = b.reference_order_number WHERE 1=1 AND (a.supplier_id = @supplier_id)  AND (a.purchase_order_id = @purchase_order_id) AND (a.purchase_type = 10)  AND (b.shipping_status in ('delivered','shipped','RECEIVED')) AND (a.paynote_id is null or a.paynote_id = 0)"
        _MySqlCommand.Parameters.AddWithValue("@supplier_id", supplier_id)
        _MySqlCommand.Parameters.AddWithValue("@purchase_order_id", purchase_order_id)

        Dim _dataset As DataSet = _GetDataSet(_MySqlCommand, "ds_po_info")

        countrows = _dataset.Tables(0).Rows.Count

        ' Only Rows(0) is added per click. For an order with three qualifying lines, the first
        ' click adds one and marks it with paynote_id, so it drops out of the query; the next
        ' click adds the second line, and so on.
        If countrows > 0 Then
            Dim prod_id As Integer
            Dim po_id As Integer
            Dim pod_id As Integer
            Dim qty As Integer
            Dim costI
            Dim costE
            Dim disc
            prod_id = _dataset.Tables(0).Rows(0).Item("product_id")
            po_id = _dataset.Tables(0).Rows(0).Item("purchase_order_id")
            pod_id = _dataset.Tables(0).Rows(0).Item("purchase_order_detail_id")
            qty = _dataset.Tables(0).Rows(0).Item("quantity")
            costI = _dataset.Tables(0).Rows(0).Item("unit_cost_tax_inc")
            costE = _dataset.Tables(0).Rows(0).Item("unit_cost_tax_exc")
            disc = _dataset.Tables(0).Rows(0).Item("discount")
            Dim ref_num_order As String = _dataset.Tables(0).Rows(0).Item("linio_order_number")
            ' Integer conversions from these fields raise an exception if the view returns null
            ' for them.
            Dim sale_order_id As Integer = _dataset.Tables(0).Rows(0).Item("sale_order_id")
            Dim sale_order_detail_id As Integer = _dataset.Tables(0).Rows(0).Item("sale_order_detail_id")
            ' supplier_id is replaced with the value from the row, which the query has already
            ' restricted to the note's supplier.
            supplier_id = _dataset.Tables(0).Rows(0).Item("supplier_id")
            Dim codebar As String = _dataset.Tables(0).Rows(0).Item("seller_sku")
            Dim supplier_name As String = _dataset.Tables(0).Rows(0).Item("supplier_name")

            ModelPayNotes._addPayNoteLine(PayNoteIdTxt.Text, prod_id, qty, costI, costE, po_id, pod_id, ref_num_order, disc, sale_order_id, sale_order_detail_id, supplier_id, codebar, supplier_name)

            Dim _MySqlCommand3 As New MySqlCommand
            ' Stamping the purchase-order line with this note id keeps it out of later add
            ' queries, preventing the same line from landing on two notes.
            _MySqlCommand3.CommandText = "UPDATE purchase_order_detail SET paynote_id = @paynote_id WHERE purchase_order_id = @purchase_order_id AND purchase_order_detail_id = @purchase_order_detail_id"
            _MySqlCommand3.Parameters.AddWithValue("@paynote_id", PayNoteIdTxt.Text)
            _MySqlCommand3.Parameters.AddWithValue("@purchase_order_id", po_id)
            _MySqlCommand3.Parameters.AddWithValue("@purchase_order_detail_id", pod_id)
            _InsertUpdateData(_MySqlCommand3)

            ' The reload rebuilds the grid and, through _Totals, updates the header total to
            ' include the new line.
            _loadPayNoteDetail(PayNoteIdTxt.Text)
            NewOCTxt.Text = ""

            MsgBox("Proceso Terminado", MsgBoxStyle.Information, "Proceso Terminado")

        Else

            MsgBox("Esta orden de compra no Existe o no es del proveedor seleccionado o no esta entregada o no es dropshipping, no se puede agregar a la nota de pago", MsgBoxStyle.Information, "Error")
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Saves the note according to the selected status. Status 2 cancels the note after a second
    ''' confirmation, and status 3 validates and records the invoice. Any other selection, including
    ''' the placeholder 0, only saves the comments through _updPayNoteHeader.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ''pregunta para saber si está seguro de guardar la informacion
        Dim drResMain As Integer
        drResMain = RadMessageBox.Show("¿Desea guardar los cambios?", "Aviso", MessageBoxButtons.YesNo)

        If drResMain = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        Dim paynote_id As Integer = PayNoteIdTxt.Text
        ' The selected value goes through ToString and back to Integer, so the status is whatever
        ' id the combo row carries.
        Dim status_id As Integer = PayNoteStatusCB.SelectedValue.ToString
        Dim comment As String = CommentsTXT.Text
        ' This reads the formatted total written by _Totals, for example "1,234.50", and converts
        ' it back to Decimal under the current culture.
        Dim newCost As Decimal = ExtendedCostTaxExcTXT.Text

        If status_id = 2 Then

            Dim drRes4 As Integer
            drRes4 = RadMessageBox.Show("¿Desea cancelar esta nota de pago?", "Aviso", MessageBoxButtons.YesNo)

            If drRes4 = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If


            ' The status is written before the comments; the second confirmation is the only guard
            ' on cancelling.
            ModelPayNotes._updPayNoteStatus(paynote_id, status_id)
            ModelPayNotes._updPayNoteHeader(paynote_id, comment)


        ElseIf status_id = 3 Then

            '    ' convert the text value to string for it to be accepted by the SQL server
            Dim invoice_convert_date As DateTime = Convert.ToDateTime(InvoiceDateTxt.Text)
            Dim invoice_date As String
            ' convert the string value to the specified format
            invoice_date = String.Format("{0:yyyy-MM-dd}", invoice_convert_date)

            Dim invoice_nbr As String = InvoiceNbrTxt.Text
            Dim invoice_pdf_path As String = InvoicePDFPathTxt.Text
            Dim invoice_XML_path As String = InvoiceXMLPathTxt.Text

            ' Len of Nothing is 0, so an empty box and a one-character number both fail this
            ' check.
            If IsNothing(invoice_nbr) Or Len(invoice_nbr) < 2 Then
                MsgBox("Para poder cambiar al estatus Facturado, debe escribir el numero de factura asignado a esta Nota de Pago", vbInformation, "Aviso")
                Exit Sub
            End If

            ''Validar que la factura no esté ya ingresada en otra nota de pago
            Dim _IsValidInvoice As Boolean
            ' This rejects an invoice number that ModelPayNotes reports as already used, so one
            ' invoice cannot back two notes.
            _IsValidInvoice = ModelPayNotes._PayNoteIsValidInvoiceNbr(invoice_nbr)
            If _IsValidInvoice = False Then
                MsgBox("Esta factura ya fue ingresada a otra Nota de Pago", vbInformation, "Aviso")
                Exit Sub
            End If

            If IsNothing(invoice_pdf_path) Or Len(invoice_pdf_path) < 2 Then
                MsgBox("Para poder cambiar al estatus Facturado, cargar la factura en formato PDF", vbInformation, "Aviso")
                Exit Sub
            End If

            If IsNothing(invoice_XML_path) Or Len(invoice_XML_path) < 2 Then
                MsgBox("Para poder cambiar al estatus Facturado, cargar la factura en formato XML", vbInformation, "Aviso")
                Exit Sub
            End If

            ' The total must be positive; it comes from the line sum, so a note with no lines or
            ' only zero-cost lines cannot be invoiced.
            If IsNothing(newCost) Or newCost <= 0 Then
                MsgBox("El Total de la nota de pago no puede ser cero", vbInformation, "Aviso")
                Exit Sub
            End If


            ' Both files are opened only after every check has passed, and the Using blocks
            ' release the handles even if a later call throws.
            Using PDFstream As New System.IO.FileStream(invoice_pdf_path, IO.FileMode.Open)
            Using XMLstream As New System.IO.FileStream(invoice_XML_path, IO.FileMode.Open)

            ' The arrays are sized Length - 1 because VB array bounds are upper indices; a
            ' 500-byte file gives indices 0-499.
            Dim PDFarrayByte(PDFstream.Length - 1) As Byte
            Dim XMLarrayByte(XMLstream.Length - 1) As Byte

            PDFstream.Read(PDFarrayByte, 0, PDFstream.Length)
            PDFstream.Close()

            XMLstream.Read(XMLarrayByte, 0, XMLstream.Length)
            XMLstream.Close()

            Dim invoice_pdf As String
            Dim invoice_XML As String
            ' The file bytes are stored as Base64 text, which _updPayNoteInvoice and
            ' _addAccountPayable both receive.
            invoice_pdf = Convert.ToBase64String(PDFarrayByte)
            invoice_XML = Convert.ToBase64String(XMLarrayByte)
            ''guarda el pdf o xml binario
            ModelPayNotes._updPayNoteInvoice(paynote_id, invoice_pdf, invoice_XML, invoice_date, invoice_nbr)
            ''actualiza las notas y el total de la nota de pago.
            ModelPayNotes._updPayNoteHeader(paynote_id, comment)
            ' Opens the payable for the note total under type "PN", with the note id passed as
            ' both reference arguments and the supplier from the header.
            ModelAccountsPayable._addAccountPayable(invoice_nbr, invoice_date, invoice_pdf, invoice_XML, newCost, paynote_id, "PN", SupplierIdTxt.Text, paynote_id)
            ' The status changes to invoiced last, so if storing the invoice or the payable
            ' throws, the note keeps its earlier status.
            ModelPayNotes._updPayNoteStatus(paynote_id, status_id)
            End Using
            End Using
        Else
            ''actualiza las notas y el total de la nota de pago.
            ModelPayNotes._updPayNoteHeader(paynote_id, comment)

        End If

        MsgBox("Los cambios se guardaron", vbInformation, "Aviso")
    End Sub

    ''' <summary>
    ''' Switches the form between invoice entry and line editing when the user picks a status, but
    ''' only after loading has set LoadLbl. For status 3 it opens the invoice inputs and locks the
    ''' grid and the add-order button. Any other status reverses that.
    ''' </summary>
    Private Sub PayNoteStatusCB_SelectedValueChanged(sender As Object, e As EventArgs) Handles PayNoteStatusCB.SelectedValueChanged
        ''cargo la variable control para que solo habilite los campos cuando ya se hayan cargado
        If LoadLbl.Text = 1 Then
            ''si cambia a estatus facturado
            If PayNoteStatusCB.SelectedValue.ToString = 3 Then
                ''factura en PDF
                InvoicePDFPathTxt.ReadOnly = False
                ' Both branches empty the path boxes, so switching status away and back forces the
                ' files to be chosen again.
                InvoicePDFPathTxt.Text = ""

                ''factura en XML
                InvoiceXMLPathTxt.ReadOnly = False
                InvoiceXMLPathTxt.Text = ""

                ''numero de factura
                InvoiceNbrTxt.ReadOnly = False

                ''fecha se factura
                InvoiceDateTxt.Enabled = True

                ''agregar orden de compra
                Button2.Enabled = False

                ''pdf
                Button3.Enabled = True
                ''xml
                Button4.Enabled = True

                ''bloquear grid
                DataGridView1.Enabled = False


            Else
                ''factura en PDF
                InvoicePDFPathTxt.ReadOnly = True
                InvoicePDFPathTxt.Text = ""

                ''factura en XML
                InvoiceXMLPathTxt.ReadOnly = True
                InvoiceXMLPathTxt.Text = ""

                ''numero de factura
                InvoiceNbrTxt.ReadOnly = True

                ''fecha se factura
                InvoiceDateTxt.Enabled = False

                ''agregar orden de compra
                Button2.Enabled = True

                ''pdf
                Button3.Enabled = False
                ''xml
                Button4.Enabled = False

                ''desbloquear grid
                DataGridView1.Enabled = True

            End If

        End If
    End Sub


    ''' <summary>
    ''' Puts the chosen PDF's path into InvoicePDFPathTxt. The file itself is read only when the
    ''' note is saved as invoiced, so it must still exist then.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim rutapdf As String = ""
        OpenFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        OpenFileDialog1.DefaultExt = "txt"

        OpenFileDialog1.Filter = "Pdf Files|*.pdf"
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.RestoreDirectory = True

        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            rutapdf = OpenFileDialog1.FileName
            InvoicePDFPathTxt.Text = rutapdf
        Else

        End If

    End Sub

    ''' <summary>
    ''' Recalculates and saves a line when its cost (column 12) or discount (column 13) is edited.
    ''' It uses CurrentRow, the row whose cell just finished editing.
    ''' </summary>
    Private Sub DataGridView1_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        ' These indices follow the column layout built in _loadPayNoteDetail, 12 for cost_tax_exc
        ' and 13 for discount.
        If e.ColumnIndex = 12 Or e.ColumnIndex = 13 Then
            ''se recalcula el total de la linea con el nuevo costo o descuento
            If IsDBNull(DataGridView1.CurrentRow.Cells("quantity").Value) Or IsNothing(DataGridView1.CurrentRow.Cells("quantity").Value) Then
                MsgBox("La cantidad no puede estar vacia")
                Exit Sub
            ElseIf DataGridView1.CurrentRow.Cells("quantity").Value <= 0 Then
                MsgBox("La cantidad debe ser mayor a cero")
                Exit Sub
            Else
            End If

            Dim qty As Integer = DataGridView1.CurrentRow.Cells("quantity").Value
            Dim newCost
            Dim newDiscount
            Dim mergTotal


            If IsDBNull(DataGridView1.CurrentRow.Cells("cost_tax_exc").Value) Or IsNothing(DataGridView1.CurrentRow.Cells("cost_tax_exc").Value) Then
                MsgBox("El costo no puede estar vacio")
                Exit Sub
            ElseIf DataGridView1.CurrentRow.Cells("cost_tax_exc").Value <= 0 Then
                MsgBox("El costo debe ser mayor a cero")
                Exit Sub
            Else
                newCost = DataGridView1.CurrentRow.Cells("cost_tax_exc").Value
            End If

            ' An empty discount counts as 0. Negative values are rejected, and the value is
            ' treated as a percentage.
            If IsDBNull(DataGridView1.CurrentRow.Cells("discount").Value) Or IsNothing(DataGridView1.CurrentRow.Cells("discount").Value) Then
                newDiscount = 0
            ElseIf DataGridView1.CurrentRow.Cells("discount").Value < 0 Then
                MsgBox("El descuento no puede ser menor a cero")
                Exit Sub
            Else
                newDiscount = DataGridView1.CurrentRow.Cells("discount").Value
            End If

            If newDiscount <> 0 Then
                ' For example, quantity 3, cost 100 and discount 10 give 3 * 100 * (1 - 0.10) =
                ' 270. With discount 0 the else branch gives 300.
                mergTotal = qty * newCost * (1 - (newDiscount / 100))
            Else
                mergTotal = qty * newCost
            End If

            DataGridView1.CurrentRow.Cells("extended_cost_tax_exc").Value = mergTotal

            ' Totals are refreshed before the line is saved, and _Totals also writes the new note
            ' total to paynote_header.
            _Totals()
            ''actualizo la linea en la nota de pago

            Dim paynote_id As Integer
            Dim product_id As Integer
            Dim line_id As Integer
            paynote_id = DataGridView1.CurrentRow.Cells("paynote_id").Value
            product_id = DataGridView1.CurrentRow.Cells("product_id").Value
            ' line_id comes from the hidden column; together with paynote_id and product_id it
            ' identifies the note line being updated.
            line_id = DataGridView1.CurrentRow.Cells("line_id").Value

            ModelPayNotes._updPayNoteDetailCost(paynote_id, product_id, newCost, newDiscount, line_id)

            ''actualizo el costo del producto
            ModelProduct._updProductCost(product_id, (newCost * 1.16), newCost, newCost, newCost, newDiscount)


        Else

        End If
    End Sub

    ''' <summary>
    ''' Counts the grid rows, sums their quantities and line totals, shows both, and saves the total
    ''' as the note header's extended cost. Every loaded or edited line therefore changes the stored
    ''' header total.
    ''' </summary>
    Private Sub _Totals()

            Dim total_po_pz As Integer
            Dim total_po_n As Integer = 0
            Dim paynoteCost As Decimal

            For a = 0 To DataGridView1.Rows.Count - 1
                total_po_n += 1
                total_po_pz += DataGridView1.Rows(a).Cells("quantity").Value
                ' A null quantity or total in any row makes these additions raise an exception.
                paynoteCost += DataGridView1.Rows(a).Cells("extended_cost_tax_exc").Value
            Next

        ' The "0,0.00" format adds group separators and two decimals, so 1234.5 displays as
        ' "1,234.50" under a culture that uses commas and points.
        ExtendedCostTaxExcTXT.Text = paynoteCost.ToString("0,0.00")

        ' Zero or one line uses the singular "Linea", and more uses "Lineas". For example, three
        ' rows with 2, 1 and 4 pieces show "3 Lineas 7 Piezas".
        If total_po_n <= 0 Then
            GroupBox3.Text = total_po_n & " Linea " & total_po_pz & " Piezas"

        ElseIf total_po_n = 1 Then
            GroupBox3.Text = total_po_n & " Linea " & total_po_pz & " Piezas"
        ElseIf total_po_n > 1 Then
            GroupBox3.Text = total_po_n & " Lineas " & total_po_pz & " Piezas"
        End If

        ''actualizo el costo total de la nota de pago

            Dim _MySqlCommand As New MySqlCommand
        ' This write runs on every call, including plain reloads, so the header total always
        ' matches the last grid contents shown.
        _MySqlCommand.CommandText = "UPDATE paynote_header SET extended_cost_tax_exc = @extended_cost_tax_exc WHERE paynote_id = @paynote_id"
        _MySqlCommand.Parameters.AddWithValue("@extended_cost_tax_exc", paynoteCost)
        _MySqlCommand.Parameters.AddWithValue("@paynote_id", PayNoteIdTxt.Text)
            _InsertUpdateData(_MySqlCommand)

    End Sub

    ''' <summary>
    ''' Puts the chosen XML path into InvoiceXMLPathTxt. As with the PDF, the file is opened and
    ''' encoded only when the note is saved as invoiced.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim rutapdf As String = ""
        OpenFileDialog2.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        OpenFileDialog2.DefaultExt = "xml"

        OpenFileDialog2.Filter = "XML Files|*.xml"
        OpenFileDialog2.FilterIndex = 2
        OpenFileDialog2.RestoreDirectory = True

        If OpenFileDialog2.ShowDialog = DialogResult.OK Then
            rutapdf = OpenFileDialog2.FileName
            InvoiceXMLPathTxt.Text = rutapdf
        Else

        End If

    End Sub
End Class
