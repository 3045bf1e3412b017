Imports System.IO
Imports MySqlConnector
Imports System.ComponentModel
Imports System.Data.Common
Imports Telerik.WinControls
Imports Telerik.WinControls.UI.Localization
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.UI

''' <summary>
''' Loads one supplier invoice by the number typed in InvoiceNbrTXT, fills the header fields from
''' purchase order detail rows joined to supplier and invoice data, and binds the matching lines
''' into DataGridView1. PDF and XML attachments are stored as Base64 text in document_base64, keyed
''' by invoice_id, with ext_type 1 for PDF and 2 for XML, and can be downloaded back to disk.
''' InvoicePDFPathTXT and InvoiceXMLPathTXT hold either a status word from the query ("Vacío" or
''' "Cargado") or a path picked by the user, and the save routines read a file only when the text is
''' a path. UnlockBTN loads invo_id and snapshots lastCost and lastInvoice, which _modifications
''' compares against to decide what to update, so unlocking must happen before SaveChangesBTN is
''' used. Adding or deleting grid lines rewrites purchase_order_detail.invoice_nbr and recomputes
''' the totals.
''' </summary>
Public Class AccountingInvoiceForm
    Public alpha_level As Integer = 0
    ''' <summary>
    ''' invoice_id of the loaded invoice, filled by UnlockBTN_Click or by the insert in
    ''' _modifications; 0 means no invoice row is known yet.
    ''' </summary>
    Private invo_id As Integer = 0
    ''' <summary>
    ''' Total amount shown at unlock time; _modifications writes invoice_amount only when the
    ''' current total differs from it.
    ''' </summary>
    Private lastCost As Decimal
    ''' <summary>
    ''' Invoice number shown at unlock time; _modifications renames the invoice and re-tags its
    ''' lines only when the current number differs from it.
    ''' </summary>
    Private lastInvoice As String

    ''' <summary>
    ''' Attaches the form to the MDI parent and puts PrintBTN in its locked-layout position;
    ''' UnlockBTN_Click later moves it to (758, 70).
    ''' </summary>
    Private Sub AccountingInvoiceList1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.MdiParent = MDIParent1
        PrintBTN.Location = New Point(758, 39)
        _LoadInfo()
    End Sub

    Public Sub _LoadInfo()
        Dim query As New MySqlCommand
        Dim ds, ds1 As DataSet
        Dim id_sup, invoice_status, pdf, xml, date_reception, date_limit As String
        Dim invoice_nbr As String = InvoiceNbrTXT.Text
        ' Added once and reused by both queries below, so the header and the lines always use the
        ' same invoice number.
        query.Parameters.AddWithValue("@invoice_nbr", invoice_nbr)
        query.CommandText = "SELECT
	                        b.supplier_id,
	                        b.supplier_name,
                            CASE WHEN a.reception_date IS NULL THEN
		                    a.date_add ELSE a.reception_date 
	                        END AS reception_date,
                            CASE WHEN a.reception_date IS NULL THEN
		                    a.date_add + INTERVAL ( b.interval_payday ) DAY ELSE a.reception_date + INTERVAL ( b.interval_payday ) DAY 
	                        END AS date_limit,
                            CASE WHEN ISNULL( c.invoice_status_id ) 
		                    OR c.invoice_status_id = 1 THEN
			                'Pendiente Docs' 
			                WHEN c.invoice_status_id = 2 THEN
			                'Revisado' 
		                    END AS invoice_status,
                            CASE 
	                        WHEN ISNULL((SELECT e.source_id FROM document_base64 AS e WHERE e.source_id = c.invoice_id AND e.ext_type = 1 AND e.document_type = 1 LIMIT 1)) THEN
		                    'Vacío'
	                        ELSE
		                    'Cargado'
                            END AS pdf, 
		                    CASE 
	                        WHEN ISNULL((SELECT e.source_id FROM document_base64 AS e WHERE e.source_id = c.invoice_id AND e.ext_type = 2 AND e.document_type = 1 LIMIT 1)) THEN
		                    'Vacío'
	                        ELSE
		                    'Cargado'
                            END AS xmltxt,
		                    d.purchase_type_id,
                            CASE WHEN ISNULL(c.invoice_amount) THEN
		                    CASE WHEN ISNULL(a.quantity_rec) THEN
                            SUM(a.quantity * a.invoice_amount) * 1.16
                            ELSE
                            SUM(a.quantity_rec * a.invoice_amount) * 1.16
                            END
	                        ELSE
		                    c.invoice_amount
                            END total_amount
	                        FROM
		                    purchase_order_detail AS a
		                    LEFT JOIN supplier AS b ON b.supplier_id = ( SELECT supplier_id FROM purchase_order_header WHERE purchase_order_id = a.purchase_order_id )
		                    LEFT JOIN invoice AS c ON c.invoice_nbr = a.invoice_nbr
		                    LEFT JOIN purchase_order_header AS d ON d.purchase_order_id = a.purchase_order_id
                            WHERE
	                        a.invoice_nbr LIKE @invoice_nbr"
        ds = _GetDataSet(query, "ds_supplier_list")
        ' Both tests are needed: an empty table, and the single aggregate row with a NULL
        ' supplier_id that comes back when nothing matches.
        If ds.Tables(0).Rows.Count = 0 OrElse IsDBNull(ds.Tables(0).Rows(0).Item("supplier_id")) Then
            GroupBox3.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Return
        End If
        SupplierNameTxt.Text = ds.Tables(0).Rows(0).Item("supplier_name")
        SupplierIdTxt.Text = ds.Tables(0).Rows(0).Item("supplier_id")
        InvoiceStatusTXT.Text = ds.Tables(0).Rows(0).Item("invoice_status")
        InvoicePDFPathTXT.Text = ds.Tables(0).Rows(0).Item("pdf")
        ' Formats with thousands separators and two decimals, e.g. 1234.5 becomes "1,234.50".
        ' SaveDocsBTN and _modifications parse this text back into a Decimal.
        totalAmount.Text = Convert.ToDecimal(ds.Tables(0).Rows(0).Item("total_amount")).ToString("#,0.00")
        Dim purc_type_id As Integer = ds.Tables(0).Rows(0).Item("purchase_type_id")
        ' A reviewed invoice (status id 2) gets read-only documents: uploads and saving are
        ' disabled and downloads are shown. Only UnlockBTN reverses this.
        If InvoiceStatusTXT.Text = "Revisado" Then
            SaveDocsBTN.Enabled = False
            DownloadPDFBTN.Visible = True
            UploadPDFBTN.Enabled = False
            UploadXMLBTN.Enabled = False
            DownloadXMLBTN.Visible = True
            AdditionalDiscTXT.ReadOnly = True
        End If
        InvoiceXMLPathTXT.Text = ds.Tables(0).Rows(0).Item("xmltxt")
        ' The dates are taken as strings and assigned to the pickers' Value below, which relies on
        ' VB's implicit String-to-Date conversion.
        date_reception = ds.Tables(0).Rows(0).Item("reception_date").ToString()
        date_limit = ds.Tables(0).Rows(0).Item("date_limit").ToString()
        InvoiceDateTxt.Format = DateTimePickerFormat.Custom
        InvoiceDateTxt.CustomFormat = "dd/MM/yyyy"
        InvoiceDateLimitTxt.CustomFormat = "dd/MM/yyyy"
        InvoiceDateTxt.Value = date_reception
        InvoiceDateLimitTxt.Value = date_limit


        ' Same command and parameter as the header query, but with an exact match. For each row,
        ' received quantity falls back to ordered quantity, and invoice amount falls back to the
        ' tax-exclusive unit cost.
        query.CommandText = "SELECT
	                          purchase_order_id,
	                          product_id,
	                          seller_sku,
	                          product_name,
	                          CASE 
	                          WHEN quantity_rec IS NULL THEN
		                      quantity
	                          ELSE
		                      quantity_rec
                              END AS quantity_rec,
                              CASE 
	                          WHEN invoice_amount IS NULL THEN
		                      unit_cost_tax_exc
	                          ELSE
		                      invoice_amount
                              END AS invoice_amount,
                              discount,
                              invoice_final_amount
                              FROM
	                          v_getPurchaseOrderDetailByPOID2 
                              WHERE invoice_nbr = @invoice_nbr;"

        ds1 = _GetDataSet(query, "ds_supplier_list1")
        ' Clearing columns and the data source first lets repeated calls rebuild the grid without
        ' duplicating columns.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        Dim RecordCount As Integer
        RecordCount = ds1.Tables(0).Rows.Count
        ' If there are no lines, the header fields stay filled from the first query while the grid
        ' stays empty.
        If RecordCount <= 0 Then
            GroupBox3.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Return
        End If

        GroupBox3.Text = "Resultado: " + CStr(RecordCount) + " registros"

        ' Columns bind through DataPropertyName. Their Name values are the keys that _getTotals,
        ' _modifications and the row-delete handler use to look up cells, so renaming a column
        ' breaks those lookups.
        DataGridView1.AutoGenerateColumns = False

        DataGridView1.ColumnCount = 8

        Dim idCol As New DataGridViewCheckBoxColumn

        DataGridView1.Columns(0).Name = "purchase_order_id"
        DataGridView1.Columns(0).HeaderText = "#POiD"
        DataGridView1.Columns(0).DataPropertyName = "purchase_order_id"
        DataGridView1.Columns(0).ReadOnly = True
        DataGridView1.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(0).Resizable = DataGridViewTriState.True

        DataGridView1.Columns(1).Name = "product_id"
        DataGridView1.Columns(1).HeaderText = "SKU"
        DataGridView1.Columns(1).DataPropertyName = "product_id"
        DataGridView1.Columns(1).ReadOnly = True
        DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(1).Resizable = DataGridViewTriState.True

        DataGridView1.Columns(2).Name = "seller_sku"
        DataGridView1.Columns(2).HeaderText = "SellerSKU"
        DataGridView1.Columns(2).DataPropertyName = "seller_sku"
        DataGridView1.Columns(2).ReadOnly = True
        DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(2).Resizable = DataGridViewTriState.True

        DataGridView1.Columns(3).Name = "product_name"
        DataGridView1.Columns(3).HeaderText = "NombreProducto"
        DataGridView1.Columns(3).DataPropertyName = "product_name"
        DataGridView1.Columns(3).ReadOnly = True
        DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(3).Resizable = DataGridViewTriState.True

        DataGridView1.Columns(4).Name = "quantity_rec"
        DataGridView1.Columns(4).HeaderText = "CantidadRec"
        DataGridView1.Columns(4).DataPropertyName = "quantity_rec"
        DataGridView1.Columns(4).ReadOnly = True
        DataGridView1.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(4).Resizable = DataGridViewTriState.True

        DataGridView1.Columns(5).Name = "invoice_amount"
        DataGridView1.Columns(5).HeaderText = "Monto"
        DataGridView1.Columns(5).DataPropertyName = "invoice_amount"
        DataGridView1.Columns(5).ReadOnly = True
        DataGridView1.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(5).Resizable = DataGridViewTriState.True

        DataGridView1.Columns(6).Name = "discount"
        DataGridView1.Columns(6).HeaderText = "Descuento"
        DataGridView1.Columns(6).DataPropertyName = "discount"
        DataGridView1.Columns(6).ReadOnly = True
        DataGridView1.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(6).Resizable = DataGridViewTriState.True
        ' The discount column is hidden but still bound, because _getTotals sums it.
        DataGridView1.Columns(6).Visible = False

        DataGridView1.Columns(7).Name = "invoice_final_amount"
        DataGridView1.Columns(7).HeaderText = "CostoU(c/dto)"
        DataGridView1.Columns(7).DataPropertyName = "invoice_final_amount"
        DataGridView1.Columns(7).ReadOnly = True
        DataGridView1.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(7).Resizable = DataGridViewTriState.True
        DataGridView1.Columns(7).Visible = False

        ' The binding must come before _getTotals, because that routine reads the values from the
        ' grid cells.
        DataGridView1.DataSource = ds1.Tables(0)
        MDIParent1.MDIMessage_lbl.Text = "..."
        _getTotals()
        ' Stays hidden until UnlockBTN_Click shows it, which guarantees the snapshots used by
        ' _modifications are set.
        SaveChangesBTN.Visible = False
        ' Once both documents are stored, there is nothing left for SaveDocsBTN to upload.
        If InvoicePDFPathTXT.Text = "Cargado" And InvoiceXMLPathTXT.Text = "Cargado" Then
            SaveDocsBTN.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Replaces the status word in InvoicePDFPathTXT with the chosen path, which tells the save
    ''' routines to read and store that file. Cancelling leaves the previous text unchanged.
    ''' </summary>
    Private Sub UploadPDFBTN_Click(sender As Object, e As EventArgs) Handles UploadPDFBTN.Click
        Dim filename As String = ""
        OpenFileDialog1.InitialDirectory = Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
        OpenFileDialog1.DefaultExt = "txt"
        OpenFileDialog1.Filter = "Pdf Files|*.pdf"
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.RestoreDirectory = True

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            filename = OpenFileDialog1.FileName

            InvoicePDFPathTXT.Text = filename
        Else
            Return
        End If

    End Sub
    ''' <summary>
    ''' Same as the PDF picker, but the chosen path goes into InvoiceXMLPathTXT.
    ''' </summary>
    Private Sub UploadXMLBTN_Click(sender As Object, e As EventArgs) Handles UploadXMLBTN.Click
        Dim filename As String = ""
        OpenFileDialog2.InitialDirectory = Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
        OpenFileDialog2.DefaultExt = "xml"
        OpenFileDialog2.Filter = "XML Files|*.xml"
        OpenFileDialog2.FilterIndex = 2
        OpenFileDialog2.RestoreDirectory = True

        If OpenFileDialog2.ShowDialog() = DialogResult.OK Then
            filename = OpenFileDialog2.FileName

            InvoiceXMLPathTXT.Text = filename
        Else
            Return
        End If
    End Sub

    ''' <summary>
    ''' Makes sure an invoice row exists, then stores each newly picked file under its invoice_id.
    ''' The id has to be resolved first because it becomes the documents' source_id.
    ''' </summary>
    Private Sub SaveDocsBTN_Click(sender As Object, e As EventArgs) Handles SaveDocsBTN.Click
        Dim query As New MySqlCommand
        Dim invoice_nbr As String = InvoiceNbrTXT.Text
        Dim b64_pdf As String
        Dim b64_xml As String
        Dim invoice_id As Integer
        ' Parses back the "#,0.00" text written by _LoadInfo, and SupplierIdTxt must hold an
        ' integer. Both conversions run before any database work.
        Dim total_amount As Decimal = CDec(totalAmount.Text)
        Dim id_sup As Integer = CInt(SupplierIdTxt.Text)
        Dim pathPDF As String = InvoicePDFPathTXT.Text
        Dim pathXML As String = InvoiceXMLPathTXT.Text
        query.Parameters.AddWithValue("@invoice_nbr", invoice_nbr)

        query.CommandText = "SELECT invoice_id FROM invoice WHERE invoice_nbr = @invoice_nbr"
        ' The code treats 0 as meaning there is no invoice row for this number yet.
        invoice_id = _execScalar(query)

        ' Creates the invoice with status 1 (shown as "Pendiente Docs" by _LoadInfo) and
        ' discount_dpp 0, then reads it again to get the generated id.
        If invoice_id = 0 Then
            query.Parameters.AddWithValue("@invoice_amount", total_amount)
            query.Parameters.AddWithValue("@date_limit", Convert.ToDateTime(InvoiceDateLimitTxt.Value))
            query.Parameters.AddWithValue("@date_reception", Convert.ToDateTime(InvoiceDateTxt.Value))
            query.CommandText = "INSERT INTO invoice (invoice_nbr, invoice_amount, supplier_id, invoice_status_id, date_limit, date_reception, date_created, discount_dpp)
                                VALUES 
                                (@invoice_nbr, @invoice_amount, '" & id_sup & "', '1', @date_limit, @date_reception, NOW(), '0')"
            _InsertUpdateData(query)

            query.CommandText = "SELECT invoice_id FROM invoice WHERE invoice_nbr = @invoice_nbr"
            invoice_id = _execScalar(query)
        End If

        ' A status word means no new PDF was picked, so nothing is read from disk.
        If pathPDF = "Vacío" Or pathPDF = "Cargado" Then
            GoTo skip

        Else
            ' The array bound is Length − 1, so it holds exactly Length bytes, and the whole file
            ' is read with a single Read call.
            Dim P As New FileStream(pathPDF, FileMode.Open)
            Dim B(P.Length - 1) As Byte
            P.Read(B, 0, P.Length)
            P.Close()
            b64_pdf = Convert.ToBase64String(B)

            ' ext_type 1 marks the PDF. This always inserts; it does not replace an existing row.
            query.CommandText = "INSERT INTO document_base64(document_base64, ext_type, document_type, source_id)
                                VALUES
                               ('" & b64_pdf & "', '1', '1', '" & invoice_id & "')"
            _InsertUpdateData(query)
        End If
skip:
        ' Same handling for the XML, stored with ext_type 2.
        If pathXML = "Vacío" Or pathXML = "Cargado" Then
            GoTo Skip2

        Else

            Dim B64 As New FileStream(pathXML, FileMode.Open)
            Dim XMLB64(B64.Length - 1) As Byte
            B64.Read(XMLB64, 0, B64.Length)
            B64.Close()
            b64_xml = Convert.ToBase64String(XMLB64)

            query.CommandText = "INSERT INTO document_base64(document_base64, ext_type, document_type, source_id)
                                VALUES
                               ('" & b64_xml & "', '2', '1', '" & invoice_id & "')"
            _InsertUpdateData(query)
        End If
Skip2:
        ' Shown after both branches, even when neither document had a new path.
        MsgBox("Proceso Exitoso", MsgBoxStyle.Information, "Aviso")

    End Sub
    ''' <summary>
    ''' Recomputes the tax-exclusive cost, discount and tax from the grid rows. Example: rows 2 × 50
    ''' and 1 × 100 give a cost of 200.00 and a tax of 200 × 0.16 = 32.00. totalAmount is not
    ''' touched here; it comes from the query or from user edits.
    ''' </summary>
    Private Sub _getTotals()
        Dim cost, discount As Decimal
        cost = 0
        discount = 0
        For i = 0 To DataGridView1.Rows.Count - 1 Step +1
            cost = cost + (DataGridView1.Rows(i).Cells("invoice_amount").Value * DataGridView1.Rows(i).Cells("quantity_rec").Value)
            discount = discount + DataGridView1.Rows(i).Cells("discount").Value()
        Next
        ExtendedCostTaxExcTXT.Text = cost.ToString("#,0.00")
        AdditionalDiscTXT.Text = discount.ToString("#,0.00")
        taxTXT.Text = (CDbl(cost) * 0.16).ToString("#,0.00") 'este iva es local de la ventana 
    End Sub
    ''' <summary>
    ''' After confirmation, shows LoginAlphaLevel modally and treats any AlphaLevelLBL text other
    ''' than "0" as granted. It then unlocks editing and records the state that _modifications
    ''' compares against.
    ''' </summary>
    Private Sub UnlockBTN_Click(sender As Object, e As EventArgs) Handles UnlockBTN.Click
        If (RadMessageBox.Show("Requiere autorizacion nivel alfa para desbloquear, ¿desea continuar?", "Atención", MessageBoxButtons.YesNo, RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes) Then
            LoginAlphaLevel.ShowDialog()
            If (MDIParent1.AlphaLevelLBL.Text <> "0") Then
                Dim query2 As New MySqlCommand
                query2.Parameters.AddWithValue("@invoice_nbr", InvoiceNbrTXT.Text)
                query2.CommandText = "SELECT invoice_id FROM invoice WHERE invoice_nbr = @invoice_nbr"
                ' invo_id may stay 0 if no invoice row exists; in that case _modifications inserts
                ' one.
                invo_id = _execScalar(query2)
                SaveChangesBTN.Visible = True
                UploadPDFBTN.Enabled = True
                UploadXMLBTN.Enabled = True
                DownloadPDFBTN.Visible = False
                DownloadXMLBTN.Visible = False
                AdditionalDiscTXT.ReadOnly = True
                InvoiceNbrTXT.ReadOnly = False
                totalAmount.ReadOnly = False
                ' These snapshots are the baseline that _modifications uses to detect changes to
                ' the amount and the invoice number.
                lastCost = Convert.ToDecimal(totalAmount.Text)
                lastInvoice = InvoiceNbrTXT.Text
                ' Moves PrintBTN away from the load-time position of (758, 39).
                PrintBTN.Location = New Point(758, 70)

            End If
        Else
            MsgBox("Donde esta tu honor.... basura!!!", MsgBoxStyle.Information, "Aviso")
            Return
        End If
    End Sub

    ''' <summary>
    ''' Asks for the destination first, then fetches the stored PDF (ext_type 1), decodes the
    ''' Base64, writes the file and passes its path to Process.Start.
    ''' </summary>
    Private Sub DownloadPDFBTN_Click(sender As Object, e As EventArgs) Handles DownloadPDFBTN.Click
        Dim query As New MySqlCommand
        SaveFileDialog1.InitialDirectory = "C:\"
        SaveFileDialog1.Title = "Guardar en..."
        SaveFileDialog1.Filter = "PDF (*.pdf)|*.pdf"
        SaveFileDialog1.FileName = InvoiceNbrTXT.Text & ".pdf"

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

            query.Parameters.AddWithValue("@invoice_nbr", InvoiceNbrTXT.Text)
            query.CommandText = "SELECT document_base64
                                 FROM invoice AS a 
                                 LEFT JOIN document_base64 AS b ON b.source_id = a.invoice_id 
                                 WHERE a.invoice_nbr = @invoice_nbr AND ext_type = 1 AND document_type = 1;"


            Dim scalarPDF As Object = _execScalar(query)
            ' A missing document gives no row, because the LEFT JOIN's ext_type filter is in
            ' WHERE. Nothing or DBNull then becomes "", which shows the not-found message.
            Dim Base64Binary As String = If(scalarPDF Is Nothing OrElse IsDBNull(scalarPDF), "", CStr(scalarPDF))
            If String.IsNullOrEmpty(Base64Binary) Then
                MsgBox("No fue encontrado ese archivo")
                Exit Sub
            Else
                Dim arr As Byte() = Convert.FromBase64String(Base64Binary)
                Dim folderPath As String = System.IO.Path.GetDirectoryName(SaveFileDialog1.FileName)
                ' Creates the target folder when the dialog's path points to a folder that does
                ' not exist.
                If Not System.IO.Directory.Exists(folderPath) Then
                    System.IO.Directory.CreateDirectory(folderPath)
                End If
                ' FileMode.Create overwrites an existing file with the same name.
                Dim strm As New System.IO.FileStream(SaveFileDialog1.FileName,
                                                     System.IO.FileMode.Create)
                strm.Write(arr, 0, arr.Length)
                strm.Close()
                System.Diagnostics.Process.Start(SaveFileDialog1.FileName)

            End If
        End If


    End Sub

    ''' <summary>
    ''' Same flow as the PDF download, but for the XML document (ext_type 2).
    ''' </summary>
    Private Sub DownloadXMLBTN_Click(sender As Object, e As EventArgs) Handles DownloadXMLBTN.Click
        Dim query As New MySqlCommand

        SaveFileDialog1.InitialDirectory = "C:\"
        SaveFileDialog1.Title = "Guardar en..."
        SaveFileDialog1.Filter = "XML (*.xml)|*.xml"
        SaveFileDialog1.FileName = InvoiceNbrTXT.Text & ".xml"

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

            query.Parameters.AddWithValue("@invoice_nbr", InvoiceNbrTXT.Text)
            query.CommandText = "SELECT document_base64
                                 FROM invoice AS a 
                                 LEFT JOIN document_base64 AS b ON b.source_id = a.invoice_id 
                                 WHERE a.invoice_nbr = @invoice_nbr AND ext_type = 2 AND document_type = 1;"

            ' As with the PDF, a missing document gives an empty string and the not-found message.
            Dim scalarXML As Object = _execScalar(query)
            Dim Base64Binary As String = If(scalarXML Is Nothing OrElse IsDBNull(scalarXML), "", CStr(scalarXML))

            If String.IsNullOrEmpty(Base64Binary) Then
                MsgBox("No fue encontrado ese archivo", MsgBoxStyle.Critical, "Aviso")
                Exit Sub
            Else
                Dim arr As Byte() = Convert.FromBase64String(Base64Binary)
                Dim folderPath As String = System.IO.Path.GetDirectoryName(SaveFileDialog1.FileName)
                If Not System.IO.Directory.Exists(folderPath) Then
                    System.IO.Directory.CreateDirectory(folderPath)
                End If
                Dim strm As New System.IO.FileStream(SaveFileDialog1.FileName,
                                                     System.IO.FileMode.Create)
                strm.Write(arr, 0, arr.Length)
                strm.Close()
                System.Diagnostics.Process.Start(SaveFileDialog1.FileName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves edits made after unlocking: it validates, inserts the invoice if invo_id is 0, updates
    ''' the number and amount only when they differ from the unlock snapshots, then inserts or
    ''' replaces each newly picked document.
    ''' </summary>
    Private Sub _modifications()
        Dim query As New MySqlCommand
        Dim invoice_nbr As String = InvoiceNbrTXT.Text
        ' totalAmount must hold numeric text, because this conversion runs before the empty-field
        ' check below.
        Dim total_amount As Decimal = Convert.ToDecimal(totalAmount.Text)
        Dim pathPDF As String = InvoicePDFPathTXT.Text
        Dim pathXML As String = InvoiceXMLPathTXT.Text
        Dim Base64Binary As String
        ' All shared parameters are added up front, because this one command runs every statement
        ' below. @invo_id and the Base64 parameters are added later as they become known.
        query.Parameters.AddWithValue("@invoice_nbr", invoice_nbr)

        query.Parameters.AddWithValue("@invoice_amount", total_amount)
        query.Parameters.AddWithValue("@date_limit", Convert.ToDateTime(InvoiceDateLimitTxt.Value))
        query.Parameters.AddWithValue("@date_reception", Convert.ToDateTime(InvoiceDateTxt.Value))
        ' A blank number or a zero total stops before any write.
        If invoice_nbr = "" Or total_amount = 0 Then
            MsgBox("Existen campos vacíos", MsgBoxStyle.Information, "Aviso")
            Return
        End If
        ' Inserts a new invoice using the typed supplier id, then reads back its generated id so
        ' the updates below have a key.
        If invo_id = 0 Then
            query.CommandText = "INSERT invoice
                                (
                                invoice_nbr,
                                invoice_amount,
                                supplier_id,
                                invoice_status_id,
                                date_limit,
                                date_reception,
                                date_created,
                                discount_dpp
                                )
                                VALUES
                                (
                                @invoice_nbr,
                                @invoice_amount,
                                '" & SupplierIdTxt.Text & "',
                                '1',
                                @date_limit,
                                @date_reception,
                                NOW(),
                                '0'
                                )"
            _InsertUpdateData(query)
            query.CommandText = "SELECT invoice_id FROM invoice WHERE invoice_nbr = @invoice_nbr"
            invo_id = _execScalar(query)
        End If
        If invo_id <> 0 Then
            query.Parameters.AddWithValue("@invo_id", invo_id)
            ' Renames the invoice row, then re-tags each grid line's purchase_order_detail row
            ' (keyed by purchase order and product) with the new number. Example: "A1" changed to
            ' "A2" means a later _LoadInfo with "A2" finds both the invoice and its lines.
            If lastInvoice <> invoice_nbr Then
                query.CommandText = "UPDATE invoice SET invoice_nbr = @invoice_nbr WHERE invoice_id = '" & invo_id & "'"
                _InsertUpdateData(query)
                For idx = 0 To DataGridView1.Rows.Count - 1
                    query.CommandText = "Update purchase_order_detail SET invoice_nbr = @invoice_nbr WHERE purchase_order_id = '" & DataGridView1.Rows(idx).Cells("purchase_order_id").Value & "' AND product_id = '" & DataGridView1.Rows(idx).Cells("product_id").Value & "'"
                    _InsertUpdateData(query)
                Next
            End If
            ' The amount is written only when it differs from the value captured at unlock.
            If lastCost <> total_amount Then
                query.CommandText = "UPDATE invoice SET invoice_amount = @invoice_amount WHERE invoice_id = '" & invo_id & "'"
                _InsertUpdateData(query)
            End If
            ' "Cargado" and "Vacío" both mean no new file was picked. Any other text is treated as
            ' a path to read.
            If pathPDF = "Cargado" Then
                GoTo skipPDF
            ElseIf pathPDF = "Vacío" Then
            Else
                Dim path As String = InvoicePDFPathTXT.Text
                Dim P As New FileStream(path, FileMode.Open)
                Dim B(P.Length - 1) As Byte
                P.Read(B, 0, P.Length)
                P.Close()
                Base64Binary = Convert.ToBase64String(B)
                query.Parameters.AddWithValue("@pdf_base64", Base64Binary)
                ' Counts the stored PDFs for this invoice and inserts when there are none,
                ' otherwise replaces the content. This keeps one PDF row per invoice, unlike
                ' SaveDocsBTN, which always inserts.
                query.CommandText = "SELECT COUNT(*) FROM document_base64 WHERE source_id = @invo_id AND ext_type = '1' AND document_type = '1'"
                If CInt(_execScalar(query)) = 0 Then
                    query.CommandText = "INSERT INTO document_base64(document_base64, ext_type, document_type, source_id) VALUES (@pdf_base64, '1', '1', @invo_id)"
                Else
                    query.CommandText = "UPDATE document_base64 SET document_base64 = '" & Base64Binary & "' WHERE source_id = '" & invo_id & "' AND ext_type = '1' AND document_type = '1'"
                End If
                _InsertUpdateData(query)
            End If
skipPDF:
            If pathXML = "Cargado" Then
                GoTo skipXML
            ElseIf pathXML = "Vacío" Then
            Else
                query.CommandText = "SELECT invoice_id FROM invoice WHERE invoice_nbr = @invoice_nbr LIMIT 1 "
                Dim invoice_id As Integer = _execScalar(query)
                Dim path As String = InvoiceXMLPathTXT.Text
                Dim P As New FileStream(path, FileMode.Open)
                Dim B(P.Length - 1) As Byte
                P.Read(B, 0, P.Length)
                P.Close()
                Base64Binary = Convert.ToBase64String(B)
                query.Parameters.AddWithValue("@xml_base64", Base64Binary)
                ' Same insert-or-replace check for the XML document (ext_type 2).
                query.CommandText = "SELECT COUNT(*) FROM document_base64 WHERE source_id = @invo_id AND ext_type = '2' AND document_type = '1'"
                If CInt(_execScalar(query)) = 0 Then
                    query.CommandText = "INSERT INTO document_base64(document_base64, ext_type, document_type, source_id) VALUES (@xml_base64, '2', '1', @invo_id)"
                Else
                    query.CommandText = "UPDATE document_base64 SET document_base64 = '" & Base64Binary & "' WHERE source_id = '" & invo_id & "' AND ext_type = '2' AND document_type = '1'"
                End If
                _InsertUpdateData(query)
            End If
skipXML:
        End If
        ' Shown whenever validation passed, whether or not any statement changed data.
        MsgBox("Proceso Exitoso", MsgBoxStyle.Information, "Aviso")


    End Sub

    ''' <summary>
    ''' The button is visible only after UnlockBTN_Click, so invo_id, lastCost and lastInvoice are
    ''' already set when this runs.
    ''' </summary>
    Private Sub SaveChangesBTN_Click(sender As Object, e As EventArgs) Handles SaveChangesBTN.Click
        _modifications()
    End Sub

    ''' <summary>
    ''' Reads the base address from the m_configuration row and opens it with the invoice number
    ''' appended as the invoice_nbr query parameter.
    ''' </summary>
    Private Sub PrintBTN_Click_1(sender As Object, e As EventArgs) Handles PrintBTN.Click
        Dim query As New MySqlCommand
        Dim url As String

        query.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_MERCADOTPRINTACCOUNTINGINVOICEFORM';"
        url = _execScalar(query)

        System.Diagnostics.Process.Start(url & "?invoice_nbr=" & InvoiceNbrTXT.Text)
    End Sub

    ''' <summary>
    ''' On Yes, clears invoice_nbr on the matching purchase_order_detail line so it can be assigned
    ''' elsewhere. The row is still in the grid at that point, so UserDeletedRow recomputes the
    ''' totals after it is removed.
    ''' </summary>
    Private Sub DataGridView1_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles DataGridView1.UserDeletingRow
        Dim ask As Integer
        Dim idx As Integer
        Dim purchase_order_id As Integer
        Dim product_id As Integer
        ask = RadMessageBox.Show("¿Desea eliminar esta linea?", "Aviso", MessageBoxButtons.YesNo)
        ' vbNo is 7 and 6 is the value of Yes in the DialogResult enumeration, so these branches
        ' cover both answers.
        If ask = vbNo Then
            e.Cancel = True
            Exit Sub
        ElseIf ask = 6 Then
            Dim query As New MySqlCommand

            purchase_order_id = CInt(e.Row.Cells("purchase_order_id").Value)
            product_id = CInt(e.Row.Cells("product_id").Value)

            ' A zero purchase order id skips the database update, but the deletion is not
            ' cancelled, so the row leaves only the grid.
            If purchase_order_id = 0 Then
                Exit Sub
            Else

                query.CommandText = " UPDATE purchase_order_detail SET invoice_nbr = NULL  WHERE  purchase_order_id = '" & purchase_order_id & "' AND product_id = " & product_id & ";"
                _InsertUpdateData(query)
                _getTotals()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs after the row is removed, so the totals leave it out.
    ''' </summary>
    Private Sub DataGridView1_UserDeletedRow(sender As Object, e As DataGridViewRowEventArgs) Handles DataGridView1.UserDeletedRow
        _getTotals()
    End Sub

    ''' <summary>
    ''' Adds one purchase order line to this invoice through three prompts: order number, SKU and
    ''' amount. Each is validated before the next. A cancelled prompt returns "", which IsNumeric
    ''' rejects, so it exits without changes.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim query As New MySqlCommand
        Dim newPID, RecordCount, newSKU As String

        newPID = InputBox("Ingresar el #OC que deseas agregar", "Agregar OC", "", -1, -1)

        If Not (IsNumeric(newPID)) Then
            Exit Sub
        End If

        ' Only lines with invoice_nbr IS NULL qualify, so a line that is already assigned cannot
        ' be moved from another invoice here.
        query.CommandText = "SELECT * FROM v_getPurchaseOrderDetailByPOID2 WHERE purchase_order_id = '" & newPID & "' AND invoice_nbr IS NULL;"
        Dim ds As DataSet = _GetDataSet(query, "purchase_info")

        RecordCount = ds.Tables(0).Rows.Count
        If RecordCount <= 0 Then
            MsgBox("Esta OC no existe dentro del sistema o ya fue asignada a otra factura")
            Exit Sub
        End If

        newSKU = InputBox("Ingresar SKU del producto que desea agregar", "Agregar sku", "", -1, -1)

        If Not (IsNumeric(newSKU)) Then
            Exit Sub
        End If

        query.CommandText = "SELECT * FROM v_getPurchaseOrderDetailByPOID2 WHERE purchase_order_id = '" & newPID & "' AND product_id = '" & newSKU & "' AND invoice_nbr IS NULL;"
        Dim ds2 As DataSet = _GetDataSet(query, "product_info")
        RecordCount = ds2.Tables(0).Rows.Count

        If RecordCount <= 0 Then
            MsgBox("Este SKU no existe dentro del sistema o ya fue asignado a otra factura")
            Exit Sub
        End If

        Dim newMount As String = InputBox("Ingrese el Monto para este producto", "Agregar Monto", "", -1, -1)
        If Not (IsNumeric(newMount)) Then
            Exit Sub
        End If

        Dim newINVNBR As String = InvoiceNbrTXT.Text
        query.Parameters.AddWithValue("@invoice_nbr", newINVNBR)
        ' The amount is stored per unit, because _getTotals multiplies invoice_amount by
        ' quantity_rec. Example: 50 on a line of 3 adds 150 to the cost.
        query.CommandText = "UPDATE purchase_order_detail SET invoice_nbr = @invoice_nbr, invoice_amount = '" & newMount & "'  WHERE purchase_order_id = '" & newPID & "' and product_id = '" & newSKU & "';"
        _InsertUpdateData(query)

        ' Reloads everything. The header total keeps the stored invoice amount when one exists,
        ' while the grid-based cost and tax reflect the new line.
        _LoadInfo()
    End Sub
End Class
