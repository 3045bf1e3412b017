' A Windows form that either creates a new supplier credit note or completes an existing one,
' depending on whether Label4 reads "0". In create mode the load handler proposes the next folio
' and fills the supplier and type lists, and the save handler inserts the record with status 1. In
' edit mode the load handler reads the record by its folio and keeps its id in
' InvoiceCreditNoteId. Saving then checks the attached XML's folio, stores both files as base64
' rows, and sets status 2.
Imports System.IO
Imports System.Xml
Imports MySqlConnector

Public Class AccountingCreditNote
    ''' <summary>
    ''' Filled only by the edit branch of the load handler; the id for the UPDATE statements and for
    ''' the source_id of the stored documents.
    ''' </summary>
    Dim InvoiceCreditNoteId As Integer = 0
    Private Sub AccountingCreditNote_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Label4 reading "0" selects create mode in both the load and save handlers, so the two
        ' handlers must agree on this test.
        If Label4.Text = "0" Then
            Dim mycmd As New MySqlCommand
            mycmd.CommandText = "SELECT id FROM credit_note ORDER BY id DESC LIMIT 1"
            Dim result As Integer = _execScalar(mycmd)

            ' Proposes the folio as "NC" plus the highest existing id plus one, e.g. a last id of
            ' 41 gives "NC42".
            InvoiceCreditNoteTXT.Text = "NC" & result + 1
            Dim ds As DataSet
            Dim ds1 As DataSet
            ' The UNION adds a placeholder row with id 0; the save handler rejects id 0, so a
            ' supplier must be picked.
            mycmd.CommandText = "SELECT 0 as 'supplier_id', '--Elija un opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
            ds = _GetDataSet(mycmd, "ds_supplier_list")
            With SupplierIdCBX
                .DataSource = ds.Tables(0)
                .DisplayMember = "supplier_name"
                .ValueMember = "supplier_id"
                .SelectedIndex = 0
            End With
            mycmd.CommandText = "SELECT 0 as 'credit_note_type_id', '--Elija un opcion--' as 'description' UNION SELECT credit_note_type_id, description FROM credit_note_type ORDER BY 2"
            ds1 = _GetDataSet(mycmd, "ds_supplier_list1")
            With TypeRelCBX
                .DataSource = ds1.Tables(0)
                .DisplayMember = "description"
                .ValueMember = "credit_note_type_id"
                .SelectedIndex = 0
            End With
            ' Files can only be attached in edit mode, the only branch of the save handler that
            ' reads them.
            UploadPDFBTN.Enabled = False
            UploadXMLBTN.Enabled = False
        Else
            Dim mycmd As New MySqlCommand()

            InvoiceCreditNoteTXT.ReadOnly = False

            ' Looks the record up by the folio already in InvoiceCreditNoteTXT; Rows(0) below
            ' assumes at least one row matches.
            mycmd.CommandText = "SELECT * FROM credit_note WHERE invoice_credit_note = @invoice_credit_note LIMIT 1"
            mycmd.Parameters.AddWithValue("@invoice_credit_note", InvoiceCreditNoteTXT.Text)
            Dim ds = _GetDataSet(mycmd, "ds_supplier_list")

            AmountTXT.Text = ds.Tables(0).Rows(0)("amount")
            InvoiceCreditNoteId = ds.Tables(0).Rows(0)("id")

            CommentsTXT.Text = ds.Tables(0).Rows(0)("comments")

            ' Unlike create mode, this list is not filtered on active, so the stored supplier can
            ' still be selected.
            mycmd.CommandText = "SELECT 0 as 'supplier_id', '--Elija un opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier"
            Dim ds1 = _GetDataSet(mycmd, "ds_supplier_list1")
            With SupplierIdCBX
                .DataSource = ds1.Tables(0)
                .DisplayMember = "supplier_name"
                .ValueMember = "supplier_id"
                .SelectedValue = ds.Tables(0).Rows(0)("supplier_id")
            End With

            mycmd.CommandText = "SELECT 0 as 'credit_note_type_id', '--Elija un opcion--' as 'description' UNION SELECT credit_note_type_id, description FROM credit_note_type"
            Dim ds2 = _GetDataSet(mycmd, "ds_supplier_list2")
            With TypeRelCBX
                .DataSource = ds2.Tables(0)
                .DisplayMember = "description"
                .ValueMember = "credit_note_type_id"
                .SelectedValue = ds.Tables(0).Rows(0)("credit_note_type_id")
            End With
        End If
    End Sub

    Private Sub SaveCreditNoteBTN_Click(sender As Object, e As EventArgs) Handles SaveCreditNoteBTN.Click
        If Label4.Text = "0" Then
            Dim mycmd As New MySqlCommand

            Dim amount As Decimal = 0
            ' If parsing fails, amount stays 0 and the check below rejects it, e.g. "abc" gives 0.
            Decimal.TryParse(AmountTXT.Text, amount)
            ' Checks run in order and only the first failing one shows a message; nothing is saved
            ' unless all pass.
            If InvoiceCreditNoteTXT.Text = "" Then
                MsgBox("Asignar FOLIO a nota de credito", MsgBoxStyle.Critical, "Aviso")
            ElseIf (SupplierIdCBX.SelectedValue.ToString = "0") Then
                MsgBox("No puedes guardar la nota de credito sin asignarle un proveedor", MsgBoxStyle.Critical, "Aviso")
            ElseIf AmountTXT.Text = "" Or amount <= 0 Then
                MsgBox("Nota de credito en CEROS???", MsgBoxStyle.Critical, "Aviso")
            ElseIf (TypeRelCBX.SelectedValue.ToString = "0") Then
                MsgBox("Favor de asignarle un tipo de relacion", MsgBoxStyle.Critical, "Aviso")
            Else
                mycmd.CommandText = "INSERT INTO credit_note(invoice_credit_note, status_credit_note, supplier_id, amount, credit_note_type_id, comments, date_created, date_created_real)
                                 VALUES
                                 (@invoice_credit_note, '1', @supplier_id, @amount, @credit_note_type_id, @comments, NOW(), NOW());"
                mycmd.Parameters.AddWithValue("@invoice_credit_note", InvoiceCreditNoteTXT.Text)
                mycmd.Parameters.AddWithValue("@supplier_id", SupplierIdCBX.SelectedValue.ToString)
                ' The raw text is sent, not the parsed decimal, so the stored value is whatever
                ' the database makes of that text.
                mycmd.Parameters.AddWithValue("@amount", AmountTXT.Text)
                mycmd.Parameters.AddWithValue("@credit_note_type_id", TypeRelCBX.SelectedValue.ToString)
                mycmd.Parameters.AddWithValue("@comments", CommentsTXT.Text)
                _InsertUpdateData(mycmd)
                ' The form closes before the confirmation message is shown.
                MyBase.Dispose()
                MsgBox("Nota de credito guardada", MsgBoxStyle.Information, "Aviso")
            End If
        Else
            Dim mycmd As New MySqlCommand

            Dim pdfPath as String
            Dim xmlpath as String
            pdfPath = InvoicePDFPathTXT.Text
            xmlpath = InvoiceXMLPathTXT.Text
            ' Both files are required before anything is changed; with either path empty the
            ' record stays as it is.
            If (String.IsNullOrEmpty(xmlpath) Or String.IsNullOrEmpty(pdfPath)) Then
                MsgBox("Te recomendamos cargar los archivos .pdf y .xml", MsgBoxStyle.Critical, "Aviso")
            Else
                ' Stops the save when the XML's Serie plus Folio differs from the folio in the
                ' text box.
                Dim validateInvoice = _ValidateInvoice(xmlpath)
                If validateInvoice = False Then
                    MsgBox("No coinciden los folios", MsgBoxStyle.Critical, "Aviso")
                    Exit Sub
                Else
                    mycmd.CommandText = "UPDATE credit_note SET invoice_credit_note = @invoice_credit_note WHERE id = '" & InvoiceCreditNoteId & "'"
                    mycmd.Parameters.AddWithValue("@invoice_credit_note", InvoiceCreditNoteTXT.Text)
                    Dim byPdf() As Byte
                    Dim byXML() As Byte
                    Using myStream1 As New FileStream(pdfPath, FileMode.Open)
                    Using myStream2 As New FileStream(xmlpath, FileMode.Open)
                    ' Buffers are sized to each file's full length, so each single Read is
                    ' expected to fill its buffer.
                    ReDim byPdf(myStream1.Length - 1)
                    ReDim byXML(myStream2.Length - 1)

                    myStream1.Read(byPdf, 0, myStream1.Length)
                    myStream1.Close()
                    myStream2.Read(byXML, 0, myStream2.Length)
                    myStream2.Close()
                    End Using
                    End Using


                    Dim pdfbase64 as String
                    Dim xmlbase64 as String

                    pdfbase64 = Convert.ToBase64String(byPdf)
                    xmlbase64 = Convert.ToBase64String(byXML)
                    ' The two document rows are inserted before the folio and status updates run.
                    _InsertPDFXMLBase64(pdfbase64, xmlbase64)
                    _InsertUpdateData(mycmd)

                    ' Reuses the same command; the @invoice_credit_note parameter is still
                    ' attached, but this text does not refer to it.
                    mycmd.CommandText = "UPDATE credit_note SET status_credit_note = 2 WHERE id = '" & InvoiceCreditNoteId & "'"
                    _InsertUpdateData(mycmd)
                    ' Refreshes the credit list on AccountingInvoiceList so it shows the new
                    ' status.
                    AccountingInvoiceList._SearchCredit()
                    MyBase.Dispose()
                    MsgBox("Nota de credito modificada", MsgBoxStyle.Information, "Aviso")

                End If

            End If
        End If
    End Sub

    Private Sub UploadPDFBTN_Click(sender As Object, e As EventArgs) Handles UploadPDFBTN.Click
        Dim pdfPAth As String = ""
        OpenFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        OpenFileDialog1.DefaultExt = "txt"
        OpenFileDialog1.Filter = "Pdf Files|*.pdf"
        ' The filter lists only one entry, so a FilterIndex of 2 has no second entry to pick.
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.RestoreDirectory = True

        ' Cancelling the dialog leaves the previous path in the text box.
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            pdfPAth = OpenFileDialog1.FileName
            InvoicePDFPathTXT.Text = pdfPAth
        Else

        End If
    End Sub

    Private Sub UploadXMLBTN_Click(sender As Object, e As EventArgs) Handles UploadXMLBTN.Click
        Dim xmlPath As String = ""
        OpenFileDialog2.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        OpenFileDialog2.DefaultExt = "xml"
        OpenFileDialog2.Filter = "XML Files|*.xml"
        OpenFileDialog2.FilterIndex = 2
        OpenFileDialog2.RestoreDirectory = True

        ' Cancelling the dialog leaves the previous path in the text box.
        If OpenFileDialog2.ShowDialog() = DialogResult.OK Then
            xmlPath = OpenFileDialog2.FileName
            InvoiceXMLPathTXT.Text = xmlPath
        Else

        End If
    End Sub
    ''' <summary>
    ''' Returns True when the Serie and Folio attributes of the cfdi:Comprobante element, joined,
    ''' equal the text box. For example, Serie "NC" and Folio "42" match "NC42".
    ''' </summary>
    Private Function _ValidateInvoice(xmlpath) As Boolean
        Dim serie As String = ""
        Dim folio As String = ""
        Dim xmlfoliofinal As String
        Dim MyXmlDocument As New XmlDocument()
        ' With no resolver, external resources referenced by the XML are not fetched while
        ' loading.
        MyXmlDocument.XmlResolver = Nothing
        MyXmlDocument.Load(xmlpath)
        Dim MyXmlElementList As XmlNodeList = MyXmlDocument.GetElementsByTagName("cfdi:Comprobante")
        ' With several matching elements the last one wins; with none, serie and folio stay empty,
        ' so only an empty text box matches.
        For Each MyXmlElement As XmlElement In MyXmlElementList
            serie = MyXmlElement.GetAttribute("Serie")
            folio = MyXmlElement.GetAttribute("Folio")
        Next
        xmlfoliofinal = serie & folio
        If xmlfoliofinal = InvoiceCreditNoteTXT.Text Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Stores the PDF with ext_type 1 and the XML with ext_type 2, both with document_type 2 and
    ''' source_id set to the credit note id.
    ''' </summary>
    Private Sub _InsertPDFXMLBase64(pdfbase64, xmlbase64)
        Dim mycmd As New MySqlCommand
        Dim mycmd2 As New MySqlCommand
        ' Requires InvoiceCreditNoteId to have been set by the edit branch of the load handler;
        ' otherwise the rows get source_id 0.
        Dim InvoiceCreditNoteIdString As String = InvoiceCreditNoteId
        mycmd2.CommandText = "INSERT INTO document_base64(document_base64, ext_type, document_type, source_id) 
                             VALUES
                             ('" & pdfbase64 & "', '1', '2','" & InvoiceCreditNoteIdString & "')"
        _InsertUpdateData(mycmd2)
        mycmd2.CommandText = "INSERT INTO document_base64(document_base64, ext_type, document_type, source_id) 
                             VALUES
                             ('" & xmlbase64 & "', '2', '2','" & InvoiceCreditNoteIdString & "')"
        _InsertUpdateData(mycmd2)

    End Sub

    Private Sub CloseBTN_Click(sender As Object, e As EventArgs) Handles CloseBTN.Click
        ' Closes the form without saving anything.
        MyBase.Dispose()
    End Sub
End Class
