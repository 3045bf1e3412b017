' Builds credit-note request objects from the checked rows of DataGridView1, checks a sale order
' against the database through stored procedures, and stores a credit-note response. Each method
' that reads the grid uses the same columns ("chk", "sale_order_id", "ID", "CODE_item",
' "Description", "Payemet_id", "Price"), and a row counts as selected when "chk" holds a value
' that converts to True. The partial builder makes one note for the first checked sale order from
' the amount typed in NC_XMONTO, while the bulk builder makes one note per checked row. GuardarNC_
' writes a returned note item by item inside one transaction, and DesmarcarFila clears a row's
' checkbox so later scans skip it.
Imports MerchantBLLWPF
Imports MerchantBLLWPF.Modelos
Imports System.Globalization
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports dto = MerchantBLLWPF.Modelos

Partial Public Class BitacoraFacturacionListo
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Returns Nothing whenever it stops early: no checked row with a sale order id, an amount that
    ''' does not parse or is not positive, or a payment id that is not an integer. The three input
    ''' failures also show a warning first. The ByRef parameter hands the chosen sale order id back
    ''' to the caller.
    ''' </summary>
    Public Function ObtenerNotasDeCredito_PARCIALES(ByRef saleOrderId As String) As Modelos.Cls_NotaCredito.Root_Nota

        ' The caller's value is discarded. After the loop the parameter holds the id of the first
        ' checked row whose id is not blank, or the blank text of the last checked row tried, or
        ' Nothing.
        saleOrderId = Nothing

        ' ========================================
        ' 1) BUSCAR LA PRIMERA FILA MARCADA
        ' ========================================

        For Each fila As DataGridViewRow In DataGridView1.Rows
            If fila.IsNewRow Then
                Continue For
            End If

            ' DBNull is tested before CBool because CBool throws on DBNull, so rows with an empty
            ' checkbox cell are simply passed over.
            If fila.Cells("chk").Value IsNot Nothing AndAlso fila.Cells("chk").Value IsNot DBNull.Value AndAlso CBool(fila.Cells("chk").Value) Then
                saleOrderId = Convert.ToString(fila.Cells("sale_order_id").Value)
                ' A checked row with a blank id does not end the search; the scan goes on to the
                ' next checked row.
                If Not String.IsNullOrWhiteSpace(saleOrderId) Then
                    Exit For
                End If
            End If
        Next

        ' Blank text and Nothing both end here, so a caller that gets Nothing back cannot tell
        ' "nothing checked" apart from "checked rows without ids".
        If String.IsNullOrWhiteSpace(saleOrderId) Then
            Return Nothing
        End If

        ' ========================================
        ' 2) JUNTAR TODAS LAS FILAS DE ESA MISMA FACTURA
        ' ========================================

        Dim filasFactura As New List(Of DataGridViewRow)

        For Each fila As DataGridViewRow In DataGridView1.Rows
            If fila.IsNewRow Then
                Continue For
            End If

            If fila.Cells("chk").Value IsNot Nothing AndAlso fila.Cells("chk").Value IsNot DBNull.Value AndAlso CBool(fila.Cells("chk").Value) Then
                ' The comparison is ordinal and ignores case, so checked rows with "so-10" and
                ' "SO-10" fall into the same group. Grid order is kept, so filasFactura(0) is the
                ' first checked row of that order.
                If String.Equals(Convert.ToString(fila.Cells("sale_order_id").Value), saleOrderId, StringComparison.OrdinalIgnoreCase) Then
                    filasFactura.Add(fila)
                End If
            End If
        Next

        If filasFactura.Count = 0 Then
            Return Nothing
        End If

        ' ===========================================================
        ' 3) TOMAR EL VALOR DESDE LA PANTALLA
        ' ===========================================================

        Dim montoIngresadoConIva As Decimal
        ' Parsing uses the current culture with NumberStyles.Number, so group separators and a
        ' leading sign are accepted but a currency symbol is not. Under a comma-decimal culture,
        ' "5.950,00" parses as 5950.
        If Not Decimal.TryParse(
        NC_XMONTO.TextBoxMonto.Text,
        NumberStyles.Number,
        CultureInfo.CurrentCulture,
        montoIngresadoConIva
    ) Then
            MessageBox.Show("Monto inválido.", "Validación",
                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return Nothing
        End If

        ' Zero and negative amounts are rejected. After this the net value is the amount divided
        ' by 1.19 and rounded half away from zero to 2 decimals, and the total is rebuilt from
        ' that net value. The total can therefore differ from what was typed: 0,53 gives 0,4454 →
        ' net 0,45, and 0,45 × 1,19 = 0,5355 → total 0,54.
        If montoIngresadoConIva <= 0D Then
            MessageBox.Show("El monto debe ser mayor a 0.", "Validación",
                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return Nothing
        End If

        ' ========================================
        ' 3.1) QUITAR IVA (19%) → se guarda SOLO el valor neto
        '     Ej: 5.950,00 → 5.000,00
        ' ========================================
        Dim saleValue As Decimal =
        Math.Round(montoIngresadoConIva / 1.19D, 2, MidpointRounding.AwayFromZero)

        ' Total con IVA recalculado a partir del valor neto
        Dim totalConIva As Decimal =
        Math.Round(saleValue * 1.19D, 2, MidpointRounding.AwayFromZero)

        ' ========================================
        ' 4) VALIDAR PAYMENT_ID
        ' ========================================

        Dim referenceOrderNumber As String = Convert.ToString(filasFactura(0).Cells("ID").Value)

        ' Stays 0 unless TryParse succeeds; the check below returns before a 0 can reach the
        ' payment.
        Dim paymentId As Integer = 0
        ' The reference, payment id, item code and description are all read from the first row of
        ' the group, even when several rows were collected.
        Dim paymentValue As Object = filasFactura(0).Cells("Payemet_id").Value
        Dim CODE_ITEM As String = filasFactura(0).Cells("CODE_item").Value.ToString

        ' The check is ordered so that ToString and TryParse run only on a real value. Text such
        ' as "12.0" fails TryParse for Integer and is rejected here.
        If paymentValue Is Nothing OrElse paymentValue Is DBNull.Value OrElse Not Integer.TryParse(paymentValue.ToString(), paymentId) Then
            MessageBox.Show("No se pudo obtener el Payment_id válido de la selección.", "Validación",
                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return Nothing
        End If

        ' ===========================================================
        ' CREAR OBJETO DE SALIDA
        ' ===========================================================
        Dim objRoot As New Modelos.Cls_NotaCredito.Root_Nota With {
        .document = New Modelos.Cls_NotaCredito.Document_nota With {
            .id = 26782
        },
        .date = Date.Today.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture),
        .invoice = referenceOrderNumber,
        .cost_center = Nothing,
        .reason = 1,
        .observations = "NOTA DE CREDITO - Ajuste parcial por valor",
        .stamp = New Modelos.Cls_NotaCredito.Stamp_nota With {.send = True},
        .mail = New Modelos.Cls_NotaCredito.Mail_nota With {.send = True}
    }

        ' ===========================================================
        ' 5) CREAR ITEM DE NOTA DE CREDITO PARCIAL
        '    - price = subtotal neto (sin IVA)
        ' ===========================================================
        Dim item As New Modelos.Cls_NotaCredito.Item_Nota With {
        .code = CODE_ITEM,
        .description = filasFactura(0).Cells("Description").Value.ToString,
        .quantity = 1,
        .price = CDbl(saleValue),
        .discount = 0,
        .transport = Nothing,
        .taxes = New List(Of Cls_NotaCredito.Taxis_) From {
            New Cls_NotaCredito.Taxis_ With {
                .id = 9292
            }
        }
    }

        ' The note always carries a single item of quantity 1, priced at the net value and
        ' carrying tax id 9292, whatever the number of rows gathered for the invoice.
        objRoot.items = New List(Of Modelos.Cls_NotaCredito.Item_Nota) From {
        item
    }

        ' ===========================================================
        ' 6) CREAR PAYMENT
        ' ===========================================================
        ' el valor del pago es el total del credito con el iva
        objRoot.payments = New List(Of Modelos.Cls_NotaCredito.Payment_nota) From {
        New Modelos.Cls_NotaCredito.Payment_nota With {
            .id = paymentId,
            .value = CDbl(totalConIva),
            .due_date = Date.Today.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
        }
    }

        ' The item price is the net value and the payment is the VAT-inclusive total. For 5950
        ' typed, the price is 5000 and the payment is 5950. Both dates use invariant yyyy-MM-dd
        ' text.
        Return objRoot

    End Function

    ''' <summary>
    ''' Groups the checked rows by their sale_order_id text and queues one list per group, so each
    ''' dequeue gives every selected row of one order. GroupBy keeps the order in which keys first
    ''' appear and the row order inside each group. Nothing and DBNull both convert to an empty key
    ''' and are dropped. Keys are compared case-sensitively here, unlike the case-insensitive match
    ''' in ObtenerNotasDeCredito_PARCIALES. No checked rows gives an empty queue.
    ''' </summary>
    Private Function BuildPendingGroupsQueue(grid As DataGridView) As Queue(Of List(Of DataGridViewRow))
        Dim filasSeleccionadas As New List(Of DataGridViewRow)

        For Each row As DataGridViewRow In grid.Rows
            If row.IsNewRow Then Continue For

            If row.Cells("chk").Value IsNot Nothing AndAlso row.Cells("chk").Value IsNot DBNull.Value AndAlso CBool(row.Cells("chk").Value) Then
                filasSeleccionadas.Add(row)
            End If
        Next

        Dim grupos = filasSeleccionadas _
    .GroupBy(Function(r) Convert.ToString(r.Cells("sale_order_id").Value)) _
    .Where(Function(g) Not String.IsNullOrWhiteSpace(g.Key)) _
    .Select(Function(g) g.ToList()) _
    .ToList()

        Dim cola As New Queue(Of List(Of DataGridViewRow))(grupos)
        Return cola
    End Function

    ''' <summary>
    ''' Each item of the returned note becomes one call to SP_SAVE_Notas_credito_SIIGO, with the
    ''' same header, payment and link values repeated on every call. Either all items are stored or,
    ''' on any error, none are.
    ''' </summary>
    Private Sub GuardarNC_(jsonResponse As Modelos.CLS_RESPONS_NC.NotaCredito,
                   saleOrderIds As List(Of Integer),
                   referenceOrderNumber As String)

        ' Both checks throw before a connection is opened, so bad input writes nothing.
        If jsonResponse.Items Is Nothing OrElse jsonResponse.Items.Count = 0 Then
            Throw New Exception("La nota no contiene items.")
        End If

        If saleOrderIds Is Nothing OrElse saleOrderIds.Count = 0 Then
            Throw New Exception("No se enviaron saleOrderIds.")
        End If

        Dim objConexion As New clsConexion.DataAccessLayer
        Using cn = objConexion.ObtenerConexion()
            cn.Open()
            Using tx = cn.BeginTransaction()
                Try
                    ' The first id in the list is the one linked to every item row; any further
                    ' ids in the list are not passed on.
                    Dim saleOrderId As Integer = saleOrderIds(0)

                    For i As Integer = 0 To jsonResponse.Items.Count - 1
                        Dim it = jsonResponse.Items(i)

                        ' A fresh command is built for each item, so parameters never pile up
                        ' across iterations. Every command shares the open connection and the
                        ' transaction.
                        Using cmd As New MySqlConnector.MySqlCommand("SP_SAVE_Notas_credito_SIIGO", cn, tx)
                            cmd.CommandType = CommandType.StoredProcedure

                            ' ---- HEADER (repetido por fila) ----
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
                            ' Balance 0, status 1, a null public URL, document type 0 and item tax
                            ' id 0 are fixed values here, not taken from the response.
                            cmd.Parameters.AddWithValue("@_balance", 0.0)

                            cmd.Parameters.AddWithValue("@_Invoce_Cufe", jsonResponse.Invoice_Data.Cufe)
                            cmd.Parameters.AddWithValue("@_invoce_number", jsonResponse.Invoice_Data.Number)
                            cmd.Parameters.AddWithValue("@_Razon", jsonResponse.Reason)
                            cmd.Parameters.AddWithValue("@_status", 1)
                            cmd.Parameters.AddWithValue("@_public_url", DBNull.Value)

                            cmd.Parameters.AddWithValue("@_Tipo_Documento", 0)

                            ' ---- ITEM (por fila del JSON) ----
                            cmd.Parameters.AddWithValue("@_item_document_id", it.Id)
                            cmd.Parameters.AddWithValue("@_item_code", it.Code)
                            cmd.Parameters.AddWithValue("@_item_quantity", it.Quantity)
                            cmd.Parameters.AddWithValue("@_item_price", it.Price)
                            cmd.Parameters.AddWithValue("@_item_description", it.Description)
                            cmd.Parameters.AddWithValue("@_item_taxez_id", 0)
                            cmd.Parameters.AddWithValue("@_item_total", it.Total)

                            ' ---- PAYMENT (tomamos el primero) ----
                            If jsonResponse.Payments IsNot Nothing AndAlso jsonResponse.Payments.Count > 0 Then
                                ' When payments exist, the first one is stored with every item
                                ' row. Otherwise the three payment parameters are still added as
                                ' DBNull, so the procedure always receives the full parameter set.
                                Dim p = jsonResponse.Payments(0)
                                cmd.Parameters.AddWithValue("@_Payments_id", p.Id)
                                cmd.Parameters.AddWithValue("@_Payments_name", p.Name)
                                cmd.Parameters.AddWithValue("@_Payments_value", p.Value)
                            Else
                                cmd.Parameters.AddWithValue("@_Payments_id", DBNull.Value)
                                cmd.Parameters.AddWithValue("@_Payments_name", DBNull.Value)
                                cmd.Parameters.AddWithValue("@_Payments_value", DBNull.Value)
                            End If

                            ' ---- VÍNCULO ----
                            cmd.Parameters.AddWithValue("@_sale_order_id", saleOrderId)

                            ' A blank reference is stored as NULL. Both branches are cast to
                            ' Object so the If operator has a single result type.
                            cmd.Parameters.AddWithValue(
                        "@_reference_order_number",
                        If(String.IsNullOrWhiteSpace(referenceOrderNumber), CType(DBNull.Value, Object), CType(referenceOrderNumber, Object))
                    )

                            cmd.ExecuteNonQuery()
                        End Using
                    Next

                    ' The commit comes after every item has been written, so a failure on a later
                    ' item also discards the earlier ones.
                    tx.Commit()

                Catch
                    ' The bare Throw rethrows the original exception with its stack trace after
                    ' the rollback.
                    tx.Rollback()
                    Throw
                End Try
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The first row with a matching sale order wins. If the reference column exists, its value
    ''' is returned even when empty, and Description is not tried.
    ''' </summary>
    Private Function ObtenerReferencePorSaleOrderId(saleOrderId As Integer) As String
        ' 1st: try to read it from the grid if it exists there
        For Each row As DataGridViewRow In DataGridView1.Rows
            If row.IsNewRow Then Continue For

            Dim rowSaleOrderId As Integer
            ' Rows whose sale_order_id does not parse as an integer are skipped, as are rows of
            ' other orders.
            If Not Integer.TryParse(Convert.ToString(row.Cells("sale_order_id").Value), rowSaleOrderId) Then Continue For
            If rowSaleOrderId <> saleOrderId Then Continue For

            If DataGridView1.Columns.Contains("reference_order_number") Then
                Return Convert.ToString(row.Cells("reference_order_number").Value)
            End If

            ' fallback si todavía no tienes columna: intentar derivar de Descripcion
            Dim descripcion As String = Convert.ToString(row.Cells("Description").Value)
            If Not String.IsNullOrEmpty(descripcion) Then
                ' The text after the first underscore is taken as the reference, so "NC_987_1"
                ' gives "987". A description with no underscore moves the search on to the next
                ' matching row, and Nothing is returned if none yields a value.
                Dim partes = descripcion.Split("_"c)
                If partes.Length >= 2 Then
                    Return partes(1)
                End If
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Returns True when SP_CONTAR_FACT_SIIGO counts more than zero invoices for the chosen id. The
    ''' not-found path and the MySqlException path both show a message and reach the end of the
    ''' function, which returns False, the Boolean default.
    ''' </summary>
    Public Function ValidarFacturaExistente() As Boolean
        Dim objConexion1 As New clsConexion.DataAccessLayer
        Dim objConexion As New clsConexion.DataAccessLayer
        Dim cn As MySqlConnector.MySqlConnection = objConexion.ObtenerConexion()
        Dim numero_factura As String = ""
        Dim saleOrderId As String = ""

        ' The loop stops at the first checked row, or else leaves the id of the last data row,
        ' so only that one is checked against the database.
        For Each row As DataGridViewRow In DataGridView1.Rows
            If row.IsNewRow Then Continue For
            saleOrderId = CStr(row.Cells("sale_order_id").Value)
            numero_factura = saleOrderId.ToString
            If row.Cells("chk").Value IsNot Nothing AndAlso row.Cells("chk").Value IsNot DBNull.Value AndAlso CBool(row.Cells("chk").Value) Then Exit For
        Next

        Try
            cn.Open()
            Using cmd As New MySqlConnector.MySqlCommand("SP_CONTAR_FACT_SIIGO", cn)
                cmd.CommandType = CommandType.StoredProcedure
                ' The sale order id is passed as text, taken from the row picked by the loop
                ' above.
                cmd.Parameters.AddWithValue("@SALE_ORDER_ID_", numero_factura)

                Dim resultado As Integer = Convert.ToInt32(cmd.ExecuteScalar())

                If resultado > 0 Then
                    ' La factura existe, puedes continuar con el proceso de nota de crédito
                    Return True
                Else
                    MessageBox.Show("Factura no encontrada. No puedes generar una nota de crédito sin una factura válida.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End Using
        Catch ex As MySqlConnector.MySqlException
            MessageBox.Show("Error al verificar la factura: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Finally closes the connection on every path, including the early Return True.
            cn.Close()

        End Try
    End Function

    ''' <summary>
    ''' Both counts stay 0 when the procedure returns no row, or when a MySqlException is caught and
    ''' shown. A caller therefore sees (0, 0) in both cases, and any rows after the first are not
    ''' read.
    ''' </summary>
    Public Function ValidarFactura(sale_order_id As String) As (totalFacturas As Integer, totalNotes_CREDITO As Integer)
        Dim objConexion As New clsConexion.DataAccessLayer
        Dim cn As MySqlConnector.MySqlConnection = objConexion.ObtenerConexion()
        Dim totalFacturas As Integer = 0
        Dim totalnotes_credito As Integer = 0

        Try
            cn.Open()
            Using cmd As New MySqlConnector.MySqlCommand("SP_CONTAR_DOCUMENTOS_SIIGO", cn)
                cmd.CommandType = CommandType.StoredProcedure
                cmd.Parameters.AddWithValue("@SALE_ORDER_ID_", sale_order_id) ' Usa el ID de la venta actual

                ' Ejecutamos el comando y obtenemos los resultados
                Using reader As MySqlConnector.MySqlDataReader = cmd.ExecuteReader()
                    If reader.Read() Then
                        ' Guardamos los valores de total_facturas y total_notes_credito
                        totalFacturas = Convert.ToInt32(reader("total_facturas"))
                        totalnotes_credito = Convert.ToInt32(reader("total_notas_credito"))
                    End If
                End Using
            End Using
        Catch ex As MySqlConnector.MySqlException
            MessageBox.Show("Error al obtener los documentos: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cn.Close()
        End Try

        ' Retornamos los totales obtenidos desde el Stored Procedure
        Return (totalFacturas, totalnotes_credito)


    End Function

    Public Function ObtenerNotasDeCredito_MasivasConFila() As List(Of Tuple(Of Modelos.Cls_NotaCredito.Root_Nota, DataGridViewRow, String))
        Dim notasConReferencia As New List(Of Tuple(Of Modelos.Cls_NotaCredito.Root_Nota, DataGridViewRow, String))
        ' A result of -1 ends with an empty list; any other value becomes the reason code of every
        ' note built below.
        Dim validate = NotaCredito.Validar()

        If validate = -1 Then
            Return notasConReferencia
        End If

        For Each row As DataGridViewRow In DataGridView1.Rows
            ' Null rows and the new-row placeholder are skipped before any cell is read.
            If row Is Nothing OrElse row.IsNewRow Then Continue For

            ' checkbox marcado?
            If row.Cells("chk").Value Is Nothing OrElse row.Cells("chk").Value Is DBNull.Value Then Continue For
            If Not CBool(row.Cells("chk").Value) Then Continue For

            ' One note is built per checked row, not per sale order, so two checked rows of the
            ' same order produce two notes.
            Dim saleOrder_Id As String = Convert.ToString(row.Cells("sale_order_id").Value)
            If String.IsNullOrWhiteSpace(saleOrder_Id) Then Continue For

            ' Unlike the partial builder, the date here comes from DateTime.Now formatted with the
            ' current culture, and the invoice is the row's "ID" value.
            Dim factura As New Modelos.Cls_NotaCredito.Root_Nota With {
            .document = New Modelos.Cls_NotaCredito.Document_nota With {
                .id = 26782
            },
            .date = DateTime.Now.ToString("yyyy-MM-dd"),
            .invoice = Convert.ToString(row.Cells("ID").Value),
            .cost_center = Nothing,
            .reason = CInt(validate.ToString()),
            .observations = "NOTA DE CREDITO ",
            .stamp = New Modelos.Cls_NotaCredito.Stamp_nota With {.send = True},
            .mail = New Modelos.Cls_NotaCredito.Mail_nota With {.send = True}
        }

            ' The grid "Price" is the invoice total (SR.total), with no VAT removed and no tax
            ' list. It is spread over item_quantity, so the item and the payment both come to it.
            factura.items = New List(Of Modelos.Cls_NotaCredito.Item_Nota) From {
            New Modelos.Cls_NotaCredito.Item_Nota With {
                .code = Convert.ToString(row.Cells("CODE_item").Value),
                .description = Convert.ToString(row.Cells("Description").Value),
                .quantity = Convert.ToInt32(row.Cells("item_quantity").Value),
                .price = Convert.ToDouble(row.Cells("Price").Value) / Convert.ToInt32(row.Cells("item_quantity").Value),
                .discount = 0,
                .transport = Nothing
            }
        }

            ' Example: Price 119000 with item_quantity 2 gives an item price of 59500, so 2 ×
            ' 59500 matches the payment value of 119000.
            factura.payments = New List(Of Modelos.Cls_NotaCredito.Payment_nota) From {
            New Modelos.Cls_NotaCredito.Payment_nota With {
                .id = Convert.ToInt32(row.Cells("Payemet_id").Value),
                .value = Convert.ToDouble(row.Cells("Price").Value),
                .due_date = DateTime.Now.ToString("yyyy-MM-dd")
            }
        }

            ' Each note keeps its grid row and sale order id beside it, so every result can be
            ' traced back to the row it came from.
            notasConReferencia.Add(Tuple.Create(factura, row, saleOrder_Id))
        Next

        Return notasConReferencia
    End Function

    ''' <summary>
    ''' Unchecks a single row so the scans above, which need "chk" to convert to True, pass over it
    ''' from then on.
    ''' </summary>
    Private Sub DesmarcarFila(fila As DataGridViewRow)
        Try
            If fila Is Nothing OrElse fila.IsNewRow Then Return
            fila.Cells("chk").Value = False
            ' Si no existe la columna "chk", esta línea fallará. En ese caso, deja la función vacía.
        Catch
            ' Silencioso a propósito para no interrumpir el flujo masivo
        End Try
    End Sub

End Class
