' Saves an invoice response, which the stored procedure name ties to Siigo, into MySQL through a
' stored procedure that runs once per invoice item. The header, payment and invoice fields are set
' on one reusable command, and only the item fields change on each row. The same partial form
' class also has a helper that locks the UI during long work, a method that writes a new token
' into the configuration table, a holder type for pending credit notes and a progress bar
' subclass.
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports ClosedXML.Excel
Imports MerchantBLLWPF.Modelos
Imports MerchantBLLWPF.Modelos.clsRes_Siigo_Fact
Imports BrilaLia.BitacoraFacturacionListo
Imports MySqlConnector
Imports Newtonsoft.Json


Partial Public Class BitacoraFacturacionListo
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Returns True only when every item was parsed and inserted. It returns False early when the
    ''' response has no items, and also when any item has an unusable description or its insert
    ''' throws.
    ''' </summary>
    Private Function GuardaFact_SIIGO_Hibrido(jsonResponse As MerchantBLLWPF.Modelos.clsRes_Siigo_Fact.Root_Resp, tipoDocumento As Integer) As Boolean
        Dim objcConsult_lite_sp As New clsConexion.DataAccessLayer()

        ' ✅ Una sola conexión para todo el lote (mucho más eficiente)
        Using connection As MySqlConnection = objcConsult_lite_sp.ObtenerConexion()

            ' The connection is opened once here and shared by every item insert. The Using blocks
            ' close it on every exit path, including the early return.
            connection.Open()

            Dim totalItems As Integer = 0
            ' Counts items skipped because their description could not be parsed, plus inserts
            ' that threw. Items dropped as duplicates are not counted here.
            Dim errores As Integer = 0

            ' Anti-duplicados dentro del mismo JSON
            Dim seen As New HashSet(Of String)(StringComparer.Ordinal)

            ' Comando reutilizable
            Using cmd As New MySqlCommand("SP_SAVE_FACTURA_SIIGO", connection)
                ' Each parameter is declared once. Header values are assigned a single time before
                ' the loop and carry over unchanged into every item execution; only the per-item
                ' parameters are overwritten inside the loop.
                cmd.CommandType = CommandType.StoredProcedure

                ' --- PARÁMETROS ---
                cmd.Parameters.Add("@_sale_order_id", MySqlDbType.Int32)
                cmd.Parameters.Add("@_reference_order_number", MySqlDbType.VarChar)
                cmd.Parameters.Add("@_id", MySqlDbType.VarChar)
                cmd.Parameters.Add("@_document_id", MySqlDbType.Int32)
                cmd.Parameters.Add("@_document_prefix", MySqlDbType.VarChar)
                cmd.Parameters.Add("@_document_number", MySqlDbType.Int32)
                cmd.Parameters.Add("@_document_name", MySqlDbType.VarChar)
                cmd.Parameters.Add("@_document_date", MySqlDbType.VarChar)
                cmd.Parameters.Add("@_customer_id", MySqlDbType.Int32)
                cmd.Parameters.Add("@_customer_identification", MySqlDbType.VarChar)
                cmd.Parameters.Add("@_customer_branch_office", MySqlDbType.Int32)
                cmd.Parameters.Add("@_seller_id", MySqlDbType.Int32)
                cmd.Parameters.Add("@_total", MySqlDbType.Decimal)
                cmd.Parameters.Add("@_balance", MySqlDbType.Decimal)
                cmd.Parameters.Add("@_Invoce_Cufe", MySqlDbType.VarChar)
                cmd.Parameters.Add("@_Razon", MySqlDbType.Int32)
                cmd.Parameters.Add("@_item_document_id", MySqlDbType.VarChar)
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

                ' --- VALORES FIJOS DE FACTURA ---
                cmd.Parameters("@_id").Value = jsonResponse.id
                cmd.Parameters("@_document_id").Value = jsonResponse.document.id
                cmd.Parameters("@_document_prefix").Value = jsonResponse.prefix
                cmd.Parameters("@_document_number").Value = jsonResponse.number
                cmd.Parameters("@_document_name").Value = jsonResponse.name
                cmd.Parameters("@_document_date").Value = jsonResponse.date
                cmd.Parameters("@_customer_id").Value = jsonResponse.customer.id
                cmd.Parameters("@_customer_identification").Value = jsonResponse.customer.identification
                cmd.Parameters("@_customer_branch_office").Value = jsonResponse.customer.branch_office
                cmd.Parameters("@_seller_id").Value = jsonResponse.seller
                cmd.Parameters("@_total").Value = jsonResponse.total
                cmd.Parameters("@_balance").Value = jsonResponse.balance


                If jsonResponse.invoce IsNot Nothing Then
                    ' An empty or missing CUFE is stored as NULL rather than an empty string. An
                    ' invoice number of 0 is stored as NULL in the same way.
                    cmd.Parameters("@_Invoce_Cufe").Value = If(String.IsNullOrEmpty(jsonResponse.invoce.cufe), DBNull.Value, CObj(jsonResponse.invoce.cufe))
                    cmd.Parameters("@_Razon").Value = If(jsonResponse.invoce.number <> 0, CObj(jsonResponse.invoce.number), DBNull.Value)
                Else
                    cmd.Parameters("@_Invoce_Cufe").Value = DBNull.Value
                    cmd.Parameters("@_Razon").Value = DBNull.Value
                End If

                ' Every row is saved with status 1, whatever the response contains.
                cmd.Parameters("@_status").Value = 1
                cmd.Parameters("@_public_url").Value = jsonResponse.public_url
                cmd.Parameters("@_Tipo_Documento").Value = tipoDocumento

                ' Pago 1
                If jsonResponse.payments IsNot Nothing AndAlso jsonResponse.payments.Count > 0 Then
                    ' Only the first payment is recorded and any further payments are ignored.
                    ' When there are no payments, the defaults are 0, an empty name and 0D rather
                    ' than NULL.
                    Dim pago = jsonResponse.payments(0)
                    cmd.Parameters("@_Payments_id").Value = pago.id
                    cmd.Parameters("@_Payments_name").Value = pago.name
                    cmd.Parameters("@_Payments_value").Value = pago.value
                Else
                    cmd.Parameters("@_Payments_id").Value = 0
                    cmd.Parameters("@_Payments_name").Value = ""
                    cmd.Parameters("@_Payments_value").Value = 0D
                End If

                ' Validación de items
                If jsonResponse.items Is Nothing OrElse jsonResponse.items.Count = 0 Then
                    ' The method returns here before any insert runs, so nothing is written for an
                    ' invoice without items.
                    MessageBox.Show("La factura no trae items en el JSON.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If

                ' --- INSERT POR CADA ITEM ---
                For Each itemdome As Item_res In jsonResponse.items
                    Dim desc As String = If(itemdome.description, "")
                    ' The description carries the order data, split on underscores into at most
                    ' three parts. For example, "1234_REF-9_Blue shirt_L" gives "1234", "REF-9"
                    ' and "Blue shirt_L", so saleOrderId is 1234 and refInt is "REF-9". Any
                    ' further underscores stay inside the third part.
                    Dim parts As String() = desc.Split(New Char() {"_"c}, 3, StringSplitOptions.None)

                    Dim saleOrderId As Integer = 0
                    Dim refInt As String = ""

                    If parts.Length >= 2 Then
                        ' If parsing fails, saleOrderId stays 0, which the next check rejects.
                        Integer.TryParse(parts(0).Trim(), saleOrderId)
                        refInt = parts(1).Trim()
                    End If

                    ' A description such as "Blue shirt" has only one part, so saleOrderId stays
                    ' 0. The item is counted as an error and nothing is inserted for it.
                    If saleOrderId <= 0 OrElse String.IsNullOrWhiteSpace(refInt) Then
                        errores += 1
                        Continue For
                    End If

                    ' Clave anti-duplicado (misma factura + misma orden + mismo ítem)
                    Dim key As String = $"{saleOrderId}|{jsonResponse.id}|{itemdome.id}"
                    ' HashSet.Add returns False on a repeat key, so a repeated order and item pair
                    ' in this response is skipped silently. The invoice id is the same for every
                    ' item, so in practice the key dedupes on the order id and the item id.
                    If Not seen.Add(key) Then
                        Continue For
                    End If

                    ' --- VALORES POR ÍTEM ---
                    cmd.Parameters("@_sale_order_id").Value = saleOrderId
                    cmd.Parameters("@_reference_order_number").Value = refInt
                    cmd.Parameters("@_item_document_id").Value = itemdome.id
                    cmd.Parameters("@_item_code").Value = itemdome.code
                    cmd.Parameters("@_item_quantity").Value = itemdome.quantity
                    cmd.Parameters("@_item_price").Value = itemdome.price
                    cmd.Parameters("@_item_description").Value = itemdome.description
                    ' Only the id of the first tax is stored, and 0 is stored when the item has no
                    ' taxes.
                    cmd.Parameters("@_item_taxez_id").Value = If(itemdome.taxes IsNot Nothing AndAlso itemdome.taxes.Count > 0, itemdome.taxes(0).id, 0)
                    cmd.Parameters("@_item_total").Value = itemdome.total

                    Try
                        ' A failing insert is counted and the loop moves on. No transaction wraps
                        ' the loop, so rows inserted before a failure stay in the database.
                        cmd.ExecuteNonQuery()
                        totalItems += 1
                    Catch ex As Exception
                        errores += 1
                    End Try

                Next

            End Using

            Return errores = 0
        End Using
    End Function


    ' A) Bloqueo/desbloqueo de UI
    Private Sub BloquearUI(bloquear As Boolean)
        ' Records in a form field whether a process is running, kept in step with the lock state.
        _procesoEnEjecucion = bloquear

        If bloquear Then
            Me.Cursor = Cursors.WaitCursor
            Me.UseWaitCursor = True

            ' Desactiva todos los controles del formulario
            For Each ctrl As Control In Me.Controls
                ctrl.Enabled = False

            Next
        Else
            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False

            For Each ctrl As Control In Me.Controls
                ctrl.Enabled = True

            Next
        End If

        ' Processes pending window messages so the wait cursor and the enabled state are drawn
        ' before the caller continues working on the UI thread.
        Application.DoEvents()
    End Sub


    ''' <summary>
    ''' Overwrites the value of the SIIGO_TOKE_FACTURA row in m_configuration. It returns True when
    ''' the UPDATE reports at least one row. It returns False when no row is reported or when any
    ''' exception occurs, and in that case the message is only written to the console.
    ''' </summary>
    Public Function ActualizarToken(nuevoToken As String) As Boolean
        Try
            Dim acceso As New clsConexion.DataAccessLayer()

            Using cn As MySqlConnection = acceso.ObtenerConexion()
                cn.Open()

                Dim query As String =
                "UPDATE m_configuration 
                 SET `value` = @token 
                 WHERE `name` = 'SIIGO_TOKE_FACTURA'"

                Using cmd As New MySqlCommand(query, cn)
                    cmd.Parameters.AddWithValue("@token", nuevoToken)

                    Dim filas As Integer = cmd.ExecuteNonQuery()

                    Return filas > 0
                End Using
            End Using

        Catch ex As Exception
            Console.WriteLine("Error actualizando token: " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Pairs an order id and a reference number, both kept as strings, with a credit note object.
    ''' </summary>
    Public Class NotaPendiente
        Public Property SaleOrderId As String
        Public Property ReferenceOrderNumber As String
        Public Property Nota As MerchantBLLWPF.Modelos.Cls_NotaCredito.Root_Nota
    End Class


    Public Class ProgressBarModerno
        Inherits System.Windows.Forms.ProgressBar

        Public Sub New()
            ' UserPaint routes drawing through the control's own paint handling instead of the
            ' native progress bar. OptimizedDoubleBuffer together with AllPaintingInWmPaint draws
            ' into an off-screen buffer in a single pass, which reduces flicker.
            Me.SetStyle(ControlStyles.UserPaint, True)
            Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint, True)
        End Sub

    End Class


End Class
