' Builds credit-note requests from the checked rows of DataGridView1 and stores SIIGO credit-note
' and invoice responses through two stored procedures. Small helpers turn grid or reader values
' into strings and numbers, using defaults for missing values. ObtenerNotasDeCredito_ picks the
' first checked row, gathers every row that shares its reference_order_number, and turns them into
' one note with one item per row and a single payment. GuardarNC and GuardaFact_SIIGO_masiva each
' reuse one command, rewriting its parameter values and running the procedure once per response
' item, so one document becomes several rows that share the same header. DataGridView1 is the
' shared state: the column names these methods index must exist in it when they run.
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing.Drawing2D
Imports System.Globalization
Imports MerchantBLLWPF
Imports ClosedXML
Imports ClosedXML.Excel
Imports Newtonsoft.Json
Imports Telerik.WinControls.Data
Imports MySqlConnector
Imports MerchantBLLWPF.Modelos

Partial Public Class BitacoraFacturacionListo
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Saves one credit-note response against the grid row of saleOrderId, inside a single
    ''' transaction. The id is compared as text with each row's sale_order_id cell, so "1234"
    ''' matches a cell holding 1234 but "01234" does not. Nothing is caught here, so a failing call
    ''' leaves the Using blocks before Commit and the exception reaches the caller.
    ''' </summary>
    Private Function GuardarNC(jsonResponse As Modelos.CLS_RESPONS_NC.NotaCredito, saleOrderId As String) As Object
        Dim oConexion As New Modelos.clsConexion.DataAccessLayer()

        ' The connection, transaction and command are disposed by their Using blocks on every
        ' exit, including when an execute throws.
        Using conn As MySqlConnector.MySqlConnection = oConexion.ObtenerConexion()
            conn.Open()

            Using transaction As MySqlConnector.MySqlTransaction = conn.BeginTransaction()
                Using cmd As New MySqlConnector.MySqlCommand("SP_SAVE_Notas_credito_SIIGO", conn, transaction)
                    cmd.CommandType = CommandType.StoredProcedure


                    ' These two are declared without a value because they are only known once the
                    ' matching grid row is found; both are filled inside the row loop before any
                    ' execute.
                    cmd.Parameters.Add("@_sale_order_id", MySqlDbType.Int32)
                    cmd.Parameters.Add("@_reference_order_number", MySqlDbType.VarChar, 64) ' varchar(64)
                    cmd.Parameters.AddWithValue("@_id", jsonResponse.Id)
                    cmd.Parameters.AddWithValue("@_document_id", jsonResponse.Document.Id)
                    cmd.Parameters.AddWithValue("@_document_prefix", jsonResponse.Invoice_Data.Prefix)
                    cmd.Parameters.AddWithValue("@_document_number", jsonResponse.Number)
                    cmd.Parameters.AddWithValue("@_document_name", jsonResponse.Name)
                    cmd.Parameters.AddWithValue("@_document_date", jsonResponse.Date)

                    cmd.Parameters.AddWithValue("@_customer_id", jsonResponse.Customer.Id)
                    cmd.Parameters.AddWithValue("@_customer_identification", jsonResponse.Customer.Identification)
                    cmd.Parameters.AddWithValue("@_customer_branch_office", jsonResponse.Customer.Branch_Office)
                    cmd.Parameters.AddWithValue("@_seller_id", jsonResponse.Seller)
                    cmd.Parameters.AddWithValue("@_total", jsonResponse.Total)
                    ' The balance, status, public URL and document type are fixed for every credit
                    ' note as 0.0, 1, NULL and 0.
                    cmd.Parameters.AddWithValue("@_balance", 0.0)

                    cmd.Parameters.AddWithValue("@_Invoce_Cufe", jsonResponse.Invoice_Data.Cufe)
                    cmd.Parameters.AddWithValue("@_invoce_number", jsonResponse.Invoice_Data.Number)
                    ' Here @_Razon receives the note's reason, whereas the invoice save puts the
                    ' invoice number into the same parameter.
                    cmd.Parameters.AddWithValue("@_Razon", jsonResponse.Reason)
                    cmd.Parameters.AddWithValue("@_status", 1)
                    cmd.Parameters.AddWithValue("@_public_url", System.DBNull.Value)
                    cmd.Parameters.AddWithValue("@_Tipo_Documento", 0)

                    ' The item parameters are created here, from the first item or as NULLs,
                    ' because the loop below only reassigns .Value and needs them to exist
                    ' already; @_item_taxez_id stays 0 in both branches.
                    If jsonResponse.Items IsNot Nothing AndAlso jsonResponse.Items.Count > 0 Then
                        Dim firstItem = jsonResponse.Items(0)
                        cmd.Parameters.AddWithValue("@_item_document_id", firstItem.Id)
                        cmd.Parameters.AddWithValue("@_item_code", firstItem.Code)
                        cmd.Parameters.AddWithValue("@_item_quantity", firstItem.Quantity)
                        cmd.Parameters.AddWithValue("@_item_price", firstItem.Price)
                        cmd.Parameters.AddWithValue("@_item_description", firstItem.Description)
                        cmd.Parameters.AddWithValue("@_item_taxez_id", 0)
                        cmd.Parameters.AddWithValue("@_item_total", firstItem.Total)
                    Else
                        cmd.Parameters.AddWithValue("@_item_document_id", System.DBNull.Value)
                        cmd.Parameters.AddWithValue("@_item_code", System.DBNull.Value)
                        cmd.Parameters.AddWithValue("@_item_quantity", System.DBNull.Value)
                        cmd.Parameters.AddWithValue("@_item_price", System.DBNull.Value)
                        cmd.Parameters.AddWithValue("@_item_description", System.DBNull.Value)
                        cmd.Parameters.AddWithValue("@_item_taxez_id", 0)
                        cmd.Parameters.AddWithValue("@_item_total", System.DBNull.Value)
                    End If

                    ' Only the first payment is sent, and the same payment values go with every
                    ' item row executed below; with no payments all three are NULL.
                    If jsonResponse.Payments IsNot Nothing AndAlso jsonResponse.Payments.Count > 0 Then
                        Dim firstPayment = jsonResponse.Payments(0)
                        cmd.Parameters.AddWithValue("@_Payments_id", firstPayment.Id)
                        cmd.Parameters.AddWithValue("@_Payments_name", firstPayment.Name)
                        cmd.Parameters.AddWithValue("@_Payments_value", firstPayment.Value)
                    Else
                        cmd.Parameters.AddWithValue("@_Payments_id", System.DBNull.Value)
                        cmd.Parameters.AddWithValue("@_Payments_name", System.DBNull.Value)
                        cmd.Parameters.AddWithValue("@_Payments_value", System.DBNull.Value)
                    End If

                    ' The note's header, each item and first payment are written once, for the
                    ' first grid row of the note's sale order that has a reference, one row per
                    ' note item. Rows of other sale orders are passed over.
                    For Each dgvRow As DataGridViewRow In DataGridView1.Rows
                        If dgvRow.IsNewRow Then Continue For
                        Dim saleOrderObj = dgvRow.Cells("sale_order_id").Value
                        If saleOrderObj Is Nothing OrElse saleOrderObj Is System.DBNull.Value OrElse Convert.ToString(saleOrderObj) <> saleOrderId Then Continue For

                        cmd.Parameters("@_sale_order_id").Value = Convert.ToInt32(saleOrderObj)

                        Dim ref As String = Nothing

                        ' The reference comes from the reference_order_number column when the grid
                        ' has one; otherwise it is the second underscore-separated part of
                        ' Descripcion, so "ML_98765_X" yields "98765" and a description without an
                        ' underscore yields no reference.
                        If DataGridView1.Columns.Contains("reference_order_number") Then
                            ref = Convert.ToString(dgvRow.Cells("reference_order_number").Value)
                        Else
                            Dim descripcion As String = Convert.ToString(dgvRow.Cells("Descripcion").Value)
                            If Not String.IsNullOrEmpty(descripcion) Then
                                Dim partes = descripcion.Split("_"c)
                                If partes.Length >= 2 Then
                                    ref = partes(1)
                                End If
                            End If
                        End If

                        ' A row without a reference is skipped entirely, so when no row of the
                        ' sale order has one nothing is saved but it still commits and reports
                        ' success.
                        If String.IsNullOrWhiteSpace(ref) Then Continue For
                        cmd.Parameters("@_sale_order_id").Value = Convert.ToInt32(saleOrderObj)
                        cmd.Parameters("@_reference_order_number").Value = ref

                        ' Each note item runs the procedure once with the same header, sale order
                        ' and reference, changing only the item parameters, so a note with three
                        ' items writes three rows.
                        If jsonResponse.Items IsNot Nothing AndAlso jsonResponse.Items.Count > 0 Then
                            For Each noteItem In jsonResponse.Items
                                cmd.Parameters("@_item_document_id").Value = noteItem.Id
                                cmd.Parameters("@_item_code").Value = noteItem.Code
                                cmd.Parameters("@_item_quantity").Value = noteItem.Quantity
                                cmd.Parameters("@_item_price").Value = noteItem.Price
                                cmd.Parameters("@_item_description").Value = noteItem.Description
                                cmd.Parameters("@_item_total").Value = noteItem.Total
                                cmd.ExecuteNonQuery()
                            Next
                        Else
                            ' A note with no items still runs once, with the NULL item values set
                            ' before the loop.
                            cmd.ExecuteNonQuery()
                        End If
                        Exit For
                    Next

                    ' Commit is reached only when every execute succeeded; an exception before it
                    ' leaves the transaction uncommitted.
                    transaction.Commit()
                End Using
            End Using
        End Using
        MessageBox.Show("Datos guardados correctamente.")
        ' The result is always Nothing, so callers learn of a failure only through the exception.
        Return Nothing
    End Function
    ''' <summary>
    ''' This and the next two readers resolve the column by name, throwing when the reader has no
    ''' such column, and map SQL NULL to an empty string, 0 or 0.0 instead of throwing.
    ''' </summary>
    Private Function SafeGetString(reader As MySqlConnector.MySqlDataReader, column As String) As String
        Return If(reader.IsDBNull(reader.GetOrdinal(column)), String.Empty, reader.GetString(reader.GetOrdinal(column)))
    End Function
    Private Function SafeGetInt(reader As MySqlConnector.MySqlDataReader, column As String) As Integer
        Return If(reader.IsDBNull(reader.GetOrdinal(column)), 0, reader.GetInt32(reader.GetOrdinal(column)))
    End Function
    Private Function SafeGetDouble(reader As MySqlConnector.MySqlDataReader, column As String) As Double
        Return If(reader.IsDBNull(reader.GetOrdinal(column)), 0, reader.GetDouble(reader.GetOrdinal(column)))
    End Function
    ''' <summary>
    ''' Returns the reference_order_number of the first grid row whose sale_order_id equals
    ''' saleOrderId, or "" when none matches; unlike GuardarNC it does not fall back to the
    ''' Descripcion text.
    ''' </summary>
    Private Function ObtenerReferenceDesdeDGV(saleOrderId As Integer) As String
        For Each dgvRow As DataGridViewRow In DataGridView1.Rows
            If Not dgvRow.IsNewRow Then
                If Convert.ToInt32(dgvRow.Cells("sale_order_id").Value) = saleOrderId Then
                    Return dgvRow.Cells("reference_order_number").Value.ToString()
                End If
            End If
        Next

        Return ""
    End Function
    ''' <summary>
    ''' Shows a four-line error box naming the sale order, the MeliOrderOid value, the first item's
    ''' code and the message; the code falls back to "N/A" when there are no items or the first item
    ''' has no code.
    ''' </summary>
    Private Sub MostrarError(facturaConDatos As Modelos.clsFact_SIIGO.FacturaConDatosInternos, mensajeError As String)
        Dim codigoProducto As String = "N/A"

        If facturaConDatos.Factura.items IsNot Nothing AndAlso facturaConDatos.Factura.items.Any() Then
            Dim item = facturaConDatos.Factura.items.First()

            If item IsNot Nothing AndAlso item.code IsNot Nothing Then
                codigoProducto = item.code
            End If
        End If

        ' For example, an error on sale order 501 whose invoice has no items shows "ID Producto:
        ' N/A" on the third line.
        Dim MensajeDeError = $"SALEORDERID: {facturaConDatos.SaleOrderId}" & Environment.NewLine &
                             $"ORDER_ID: {facturaConDatos.MeliOrderOid}" & Environment.NewLine &
                             $"ID Producto: {codigoProducto}" & Environment.NewLine &
                             $"ERROR: {mensajeError}"
        MessageBox.Show(MensajeDeError, "Error en Factura", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Sub

    ''' <summary>
    ''' Stores an invoice response by running SP_SAVE_FACTURA_SIIGO once per item with the header
    ''' repeated. Every error, including the two checks below, ends in the Catch, which shows a
    ''' message box and returns False.
    ''' </summary>
    Private Function GuardaFact_SIIGO_masiva(jsonResponse As Modelos.clsRes_Siigo_Fact.Root_Resp, tipoDocumento As Integer, saleOrderId As Integer, reference_order_number As String) As Boolean
        Dim oConexion As New Modelos.clsConexion.DataAccessLayer()
        Dim conn As MySqlConnection = oConexion.ObtenerConexion()
        Dim itemsInsertados As Integer = 0

        Try
            If jsonResponse Is Nothing Then
                Throw New Exception("Respuesta SIIGO NULL.")
            End If

            ' An empty item list is rejected because the procedure runs once per item, so nothing
            ' would be written.
            If jsonResponse.items Is Nothing OrElse jsonResponse.items.Count = 0 Then
                Throw New Exception("La factura no contiene items para guardar.")
            End If


            ' No transaction is used, so each execute stands alone: if the third item fails, the
            ' first two rows remain stored while the method returns False.
            conn.Open()

            Using cmd As New MySqlConnector.MySqlCommand("SP_SAVE_FACTURA_SIIGO", conn)
                cmd.CommandType = CommandType.StoredProcedure
                ' Parameters are declared once with their types; only their values change for each
                ' item.
                cmd.Parameters.Add("@_sale_order_id", MySqlDbType.Int32)
                cmd.Parameters.Add("@_reference_order_number", MySqlDbType.VarChar)
                ' FACTURA (CABECERA) 
                cmd.Parameters.Add("@_id", MySqlDbType.Int32)
                cmd.Parameters.Add("@_document_id", MySqlDbType.Int32)
                cmd.Parameters.Add("@_document_prefix", MySqlDbType.VarChar)
                cmd.Parameters.Add("@_document_number", MySqlDbType.VarChar)
                cmd.Parameters.Add("@_document_name", MySqlDbType.VarChar)
                cmd.Parameters.Add("@_document_date", MySqlDbType.Date)

                cmd.Parameters.Add("@_customer_id", MySqlDbType.Int32)
                cmd.Parameters.Add("@_customer_identification", MySqlDbType.VarChar)
                cmd.Parameters.Add("@_customer_branch_office", MySqlDbType.Int32)

                cmd.Parameters.Add("@_seller_id", MySqlDbType.Int32)
                cmd.Parameters.Add("@_total", MySqlDbType.Decimal)
                cmd.Parameters.Add("@_balance", MySqlDbType.Decimal)

                cmd.Parameters.Add("@_Invoce_Cufe", MySqlDbType.VarChar)
                cmd.Parameters.Add("@_Razon", MySqlDbType.VarChar)

                cmd.Parameters.Add("@_item_document_id", MySqlDbType.Int32)
                cmd.Parameters.Add("@_item_code", MySqlDbType.VarChar)
                cmd.Parameters.Add("@_item_quantity", MySqlDbType.Decimal)
                cmd.Parameters.Add("@_item_price", MySqlDbType.Decimal)
                cmd.Parameters.Add("@_item_description", MySqlDbType.VarChar)
                cmd.Parameters.Add("@_item_taxez_id", MySqlDbType.Int32)
                cmd.Parameters.Add("@_item_total", MySqlDbType.Decimal)

                cmd.Parameters.Add("@_Payments_id", MySqlDbType.Int32)
                cmd.Parameters.Add("@_Payments_name", MySqlDbType.VarChar)
                cmd.Parameters.Add("@_Payments_value", MySqlDbType.Decimal)

                cmd.Parameters.Add("@_status", MySqlDbType.Int32)
                cmd.Parameters.Add("@_public_url", MySqlDbType.VarChar)
                cmd.Parameters.Add("@_Tipo_Documento", MySqlDbType.Int32)

                ' LOOP DE ITEMS (cada item ejecuta el SP) 
                For Each item In jsonResponse.items

                    cmd.Parameters("@_sale_order_id").Value = saleOrderId
                    cmd.Parameters("@_reference_order_number").Value = reference_order_number

                    cmd.Parameters("@_id").Value = jsonResponse.id
                    cmd.Parameters("@_document_id").Value = jsonResponse.document.id
                    cmd.Parameters("@_document_prefix").Value = jsonResponse.prefix
                    cmd.Parameters("@_document_number").Value = jsonResponse.number
                    cmd.Parameters("@_document_name").Value = jsonResponse.name
                    ' The date text is parsed with the current culture; text it cannot read throws
                    ' and ends in the Catch.
                    cmd.Parameters("@_document_date").Value = Date.Parse(jsonResponse.date)

                    cmd.Parameters("@_customer_id").Value = jsonResponse.customer.id
                    cmd.Parameters("@_customer_identification").Value = jsonResponse.customer.identification
                    cmd.Parameters("@_customer_branch_office").Value = jsonResponse.customer.branch_office

                    cmd.Parameters("@_seller_id").Value = jsonResponse.seller
                    cmd.Parameters("@_total").Value = jsonResponse.total
                    cmd.Parameters("@_balance").Value = jsonResponse.balance

                    ' The CUFE is NULL when the response has no invoce section or its cufe is
                    ' empty.
                    cmd.Parameters("@_Invoce_Cufe").Value = If(jsonResponse.invoce IsNot Nothing AndAlso Not String.IsNullOrEmpty(jsonResponse.invoce.cufe), jsonResponse.invoce.cufe, DBNull.Value)
                    ' For invoices, @_Razon carries the invoce number when it is above zero, and
                    ' NULL otherwise.
                    cmd.Parameters("@_Razon").Value = If(jsonResponse.invoce IsNot Nothing AndAlso jsonResponse.invoce.number > 0, jsonResponse.invoce.number, DBNull.Value)

                    ' ITEM 
                    cmd.Parameters("@_item_document_id").Value = item.id
                    cmd.Parameters("@_item_code").Value = item.code
                    cmd.Parameters("@_item_quantity").Value = item.quantity
                    cmd.Parameters("@_item_price").Value = item.price
                    cmd.Parameters("@_item_description").Value = item.description
                    ' Only the item's first tax id is stored, or 0 when it has no taxes.
                    cmd.Parameters("@_item_taxez_id").Value = If(item.taxes IsNot Nothing AndAlso item.taxes.Count > 0, item.taxes(0).id, 0)
                    cmd.Parameters("@_item_total").Value = item.total

                    ' PAYMENTS
                    If jsonResponse.payments IsNot Nothing AndAlso jsonResponse.payments.Count > 0 Then
                        Dim payment = jsonResponse.payments(0)
                        cmd.Parameters("@_Payments_id").Value = payment.id
                        cmd.Parameters("@_Payments_name").Value = payment.name
                        cmd.Parameters("@_Payments_value").Value = payment.value
                    Else
                        cmd.Parameters("@_Payments_id").Value = 0
                        cmd.Parameters("@_Payments_name").Value = ""
                        cmd.Parameters("@_Payments_value").Value = 0
                    End If


                    ' STATUS + TIPO 
                    cmd.Parameters("@_status").Value = 1
                    cmd.Parameters("@_public_url").Value = jsonResponse.public_url
                    ' tipoDocumento comes from the caller, while the credit-note save always sends
                    ' 0.
                    cmd.Parameters("@_Tipo_Documento").Value = tipoDocumento


                    ' Ejecuta para cada item
                    cmd.ExecuteNonQuery()
                    itemsInsertados += 1

                Next
            End Using
            ' Once the loop ends, every item has executed, and an empty item list has already
            ' thrown, so this yields True; False comes only from the Catch.
            Return itemsInsertados > 0

        Catch ex As Exception
            MessageBox.Show("Error al guardar factura: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            ' The connection is closed whether the save succeeded or not, but only if Open brought
            ' it to the open state.
            If conn IsNot Nothing AndAlso conn.State = ConnectionState.Open Then conn.Close()
        End Try

    End Function

    Private Sub ActionMerchantCB_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles ActionMerchantCB.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Nothing and DBNull become an empty string; any other value goes through Convert.ToString.
    ''' </summary>
    Private Function SafeStr(value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return String.Empty
        Return Convert.ToString(value)
    End Function

    ''' <summary>
    ''' The value is converted to text and parsed as a whole number in the current culture, so 42 or
    ''' " 42 " give 42, while 12.5, "abc" or 3000000000 (above Integer.MaxValue) give 0 rather than
    ''' throwing.
    ''' </summary>
    Private Function SafeInt(value As Object) As Integer
        If value Is Nothing OrElse IsDBNull(value) Then Return 0

        Dim s As String = Convert.ToString(value)
        Dim intValue As Integer

        If Integer.TryParse(s, intValue) Then
            Return intValue
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Nothing and DBNull give 0.0; any other value is read from its text, so a boxed number is
    ''' first formatted with the current culture before the parses below.
    ''' </summary>
    Private Function SafeDouble(value As Object) As Double
        If value Is Nothing OrElse IsDBNull(value) Then Return 0.0

        Dim s As String = Convert.ToString(value)
        Dim dblValue As Double

        ' Under a comma-decimal culture, text with a comma and no period is read in the current
        ' culture first, so "12,5" gives 12.5.
        If s.Contains(",") AndAlso Not s.Contains(".") AndAlso
           Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator = "," AndAlso
           Double.TryParse(s, Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, dblValue) Then
            Return dblValue
        End If

        ' Otherwise the invariant culture is tried first, so "1,234.5" gives 1234.5, and the
        ' current-culture attempt is reached only when the invariant parse fails.
        If Double.TryParse(s, Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, dblValue) Then
            Return dblValue
        End If

        If Double.TryParse(s, Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, dblValue) Then
            Return dblValue
        End If

        ' Text that neither culture can read, such as "abc", gives 0.0.
        Return 0.0
    End Function

    ''' <summary>
    ''' Builds the credit-note request for the first checked row, or returns Nothing when no checked
    ''' row has a sale_order_id. The result carries the sale order id as text, the reference and the
    ''' note body.
    ''' </summary>
    Public Function ObtenerNotasDeCredito_() As NotaPendiente
        Dim refSel As String = Nothing
        Dim saleOrderId As String = Nothing

        ' The first checked row with a non-blank sale_order_id wins; a checked row with a blank id
        ' is passed over, and the reference read from it is overwritten by the next checked row.
        For Each row As DataGridViewRow In DataGridView1.Rows
            If row.IsNewRow Then Continue For

            If row.Cells("chk").Value IsNot Nothing AndAlso
               row.Cells("chk").Value IsNot DBNull.Value AndAlso
               CBool(row.Cells("chk").Value) Then

                saleOrderId = Convert.ToString(row.Cells("sale_order_id").Value)
                refSel = Convert.ToString(row.Cells("reference_order_number").Value)
                If Not String.IsNullOrWhiteSpace(saleOrderId) Then
                    Exit For
                End If
            End If
        Next

        If String.IsNullOrWhiteSpace(saleOrderId) Then
            Return Nothing
        End If

        Dim items As New List(Of DataGridViewRow)

        ' Every row whose reference_order_number equals the chosen one, ignoring case, joins the
        ' note whatever its sale_order_id. An empty chosen reference matches every row whose cell
        ' is empty or NULL, since Convert.ToString turns both into "".
        For Each row As DataGridViewRow In DataGridView1.Rows
            If row.IsNewRow Then Continue For

            Dim refItem As String = Convert.ToString(row.Cells("reference_order_number").Value)
            If String.Equals(refItem, refSel, StringComparison.OrdinalIgnoreCase) Then
                items.Add(row)
            End If
        Next

        If items.Count = 0 Then
            Return Nothing
        End If
        ' The header uses today's date as yyyy-MM-dd and the invoice from the first collected
        ' row's ID cell. The reason comes from NotaCredito.Validar(), whose text CInt must be able
        ' to turn into an integer or this throws. The note is both stamped and mailed.
        Dim root As New Modelos.Cls_NotaCredito.Root_Nota With {
        .document = New Modelos.Cls_NotaCredito.Document_nota With {.id = 26782},
        .date = DateTime.Now.ToString("yyyy-MM-dd"),
        .invoice = Convert.ToString(items(0).Cells("ID").Value),
        .cost_center = Nothing,
        .reason = CInt(Convert.ToString(My.Forms.NotaCredito.Validar())),
        .observations = "NOTA DE CREDITO",
        .stamp = New Modelos.Cls_NotaCredito.Stamp_nota With {.send = True},
        .mail = New Modelos.Cls_NotaCredito.Mail_nota With {.send = True}
    }
        Dim listaItems As New List(Of Modelos.Cls_NotaCredito.Item_Nota)

        For Each r In items
            Dim it As New Modelos.Cls_NotaCredito.Item_Nota
            it.code = r.Cells("CODE_item").Value.ToString()
            it.description = r.Cells("Description").Value.ToString()
            ' CInt rounds the quantity to a whole number, with halves going to the even number:
            ' 2.5 gives 2 and 3.5 gives 4.
            it.quantity = CInt(Convert.ToDouble(r.Cells("item_quantity").Value))
            ' The price is the tax-inclusive unit price; Siigo multiplies it by the quantity.
            it.price = Convert.ToDouble(r.Cells("unit_price_tax_inc").Value)
            it.discount = 0
            it.transport = Nothing
            listaItems.Add(it)
        Next

        root.items = listaItems

        ' A single payment is sent, due today, with its id and value taken only from the first
        ' collected row's Payemet_id and Price cells rather than summed across rows.
        Dim payments As New List(Of Modelos.Cls_NotaCredito.Payment_nota)
        payments.Add(New Modelos.Cls_NotaCredito.Payment_nota() With {.id = Convert.ToInt32(items(0).Cells("Payemet_id").Value),
                                                                       .value = Convert.ToDouble(items(0).Cells("Price").Value),
                                                                       .due_date = DateTime.Now.ToString("yyyy-MM-dd")
                                                                       })
        root.payments = payments

        Return New NotaPendiente With {
        .SaleOrderId = saleOrderId,
        .ReferenceOrderNumber = refSel,
        .Nota = root
    }

    End Function
End Class
