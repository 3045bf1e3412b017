' Turns a Siigo invoice response and the ticked rows of DataGridView1 into database records and
' credit-note request objects. GuardaFact_SIIGO pairs each ticked grid line with the invoice item
' at the same position. It saves each pair through one stored-procedure command whose header
' values are set once. The two credit-note builders fill a Cls_NotaCredito.Root_Nota with one item
' and one payment per ticked row of a sale order. The remaining helpers scan the grid for a
' customer-based payment code, a sale order id or a shared customer name, or untick one sale
' order's rows, and all of them read grid columns by name, so those columns must exist.
Imports System.Net.Mail
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Data
Imports Newtonsoft.Json
Imports System.Text
Imports RestSharp
Imports MerchantBLLWPF
Imports MerchantBLLWPF.Modelos.clsRes_Siigo
Imports MerchantBLLWPF.clsToken_Siigo
Imports MerchantBLLWPF.Modelos.Cls_NotaCredito
Imports MerchantBLLWPF.Negocios
Imports MerchantBLLWPF.Modelos
Imports System.Windows.Forms
Imports MySqlConnector
Imports Encoder = System.Drawing.Imaging.Encoder

Partial Public Class BitacoraFacturacionListo
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Returns True only when every executed save succeeded. It returns False without saving
    ''' anything when no line is ticked, the response has no items, or the two counts differ.
    ''' tipoDocumento is written unchanged into every saved row.
    ''' </summary>
    Private Function GuardaFact_SIIGO( _
    ByVal jsonResponse As MerchantBLLWPF.Modelos.clsRes_Siigo_Fact.Root_Resp, tipoDocumento As Integer _
) As Boolean


        Dim cn As New MerchantBLLWPF.Modelos.clsConexion.DataAccessLayer()
        ' The Using block closes the connection on every exit, including the early False returns
        ' and any exception thrown while the header values are filled.
        Using conn = cn.ObtenerConexion()
            conn.Open()

            ' Pushes a checkbox edit still in progress into the cell value; without this, the
            ' user's last click on "chk" may not be seen by the scan below.
            DataGridView1.EndEdit()
            DataGridView1.CommitEdit(DataGridViewDataErrorContexts.Commit)

            Dim okCount As Integer = 0
            Dim errCount As Integer = 0

            ' Keys live only for this call, so duplicates are caught within one save, not across
            ' separate calls.
            Dim seen As New HashSet(Of String)(StringComparer.Ordinal)

            ' The parameters are declared once and their values overwritten per line, so the
            ' header values set below carry over to every row. Only the sale order and item
            ' parameters change inside the loop.
            Using cmd As New MySqlCommand("SP_SAVE_FACTURA_SIIGO", conn)
                cmd.CommandType = CommandType.StoredProcedure

                ' ===== Parametros SP =====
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

                ' ===== Valores fijos de factura (cabecera) =====
                cmd.Parameters("@_id").Value = jsonResponse.id
                ' document and customer must not be Nothing; reading .id on a missing one throws
                ' before any row is saved, and the exception leaves the method uncaught.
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
                    ' An empty cufe and an invoice number of 0 are both stored as NULL rather than
                    ' as an empty string or zero.
                    cmd.Parameters("@_Invoce_Cufe").Value = If(String.IsNullOrEmpty(jsonResponse.invoce.cufe), DBNull.Value, jsonResponse.invoce.cufe)
                    cmd.Parameters("@_Razon").Value = If(jsonResponse.invoce.number <> 0, jsonResponse.invoce.number, DBNull.Value)
                Else
                    cmd.Parameters("@_Invoce_Cufe").Value = DBNull.Value
                    cmd.Parameters("@_Razon").Value = DBNull.Value
                End If

                ' Every row written here carries status 1.
                cmd.Parameters("@_status").Value = 1
                cmd.Parameters("@_public_url").Value = jsonResponse.public_url
                cmd.Parameters("@_Tipo_Documento").Value = tipoDocumento

                ' ===== Pago (usa el primero si hay) =====
                If jsonResponse.payments IsNot Nothing AndAlso jsonResponse.payments.Count > 0 Then
                    Dim p = jsonResponse.payments(0)
                    cmd.Parameters("@_Payments_id").Value = p.id
                    cmd.Parameters("@_Payments_name").Value = p.name
                    cmd.Parameters("@_Payments_value").Value = p.value
                Else
                    ' Without payments, zero and an empty string are written instead of DBNull,
                    ' unlike the cufe and number fields above.
                    cmd.Parameters("@_Payments_id").Value = 0
                    cmd.Parameters("@_Payments_name").Value = ""
                    cmd.Parameters("@_Payments_value").Value = 0D
                End If

                ' ===== 1) Recolectar SOs seleccionados desde el Grid (en orden visual) =====
                Dim selectedRows As New List(Of DataGridViewRow)()
                Dim selectedSOs As New HashSet(Of Integer)() ' para unicidad

                For Each row As DataGridViewRow In DataGridView1.Rows
                    If row.IsNewRow Then Continue For
                    ' Rows with no "chk" value are skipped before conversion; any value
                    ' Convert.ToBoolean cannot read would throw here.
                    If row.Cells("chk") Is Nothing OrElse row.Cells("chk").Value Is Nothing Then Continue For
                    If Not Convert.ToBoolean(row.Cells("chk").Value) Then Continue For

                    ' sale_order_id must convert to Int32; an empty (DBNull) cell throws
                    ' InvalidCastException and aborts the whole save.
                    Dim soId As Integer = Convert.ToInt32(row.Cells("sale_order_id").Value)
                    ' Every ticked line is kept, in the order EnviarFacturaAsync built one item
                    ' per ticked line, so an order with several lines keeps all of them.
                    selectedSOs.Add(soId)
                    selectedRows.Add(row)
                Next

                ' Returns before the validation and save steps, so nothing is written.
                If selectedRows.Count = 0 Then
                    MessageBox.Show("No hay Sale Orders seleccionados (chk=True).", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If

                ' ===== 2) Validaciones contra el JSON =====
                If jsonResponse.items Is Nothing OrElse jsonResponse.items.Count = 0 Then
                    MessageBox.Show("La factura no trae items en el JSON.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
                ' The counts must be equal. Otherwise pairing by index would leave items or lines
                ' without a partner.
                If selectedRows.Count <> jsonResponse.items.Count Then
                    ' Example: three ticked lines against two Siigo items shows this message and
                    ' returns False with nothing saved.
                    MessageBox.Show($"No coincide cantidad: líneas marcadas={selectedRows.Count} vs Items SIIGO={jsonResponse.items.Count}.", "Validación", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If

                ' ===== 3) Emparejar por índice (1:1) y guardar =====
                For i As Integer = 0 To selectedRows.Count - 1
                    ' Ticked rows A, B and C, in grid order, receive items(0), items(1) and
                    ' items(2) in response order. The grid order must therefore match the order in
                    ' which the items were sent.
                    Dim r As DataGridViewRow = selectedRows(i)
                    Dim jsonItem As MerchantBLLWPF.Modelos.clsRes_Siigo_Fact.Item_res = jsonResponse.items(i)

                    Dim soId As Integer = Convert.ToInt32(r.Cells("sale_order_id").Value)
                    Dim refNum As String = Convert.ToString(r.Cells("reference_order_number").Value)

                    cmd.Parameters("@_sale_order_id").Value = soId
                    cmd.Parameters("@_reference_order_number").Value = refNum

                    ' Evitar duplicado: SO + Factura + Item específico del JSON
                    Dim key As String = soId.ToString() & "|" & jsonResponse.id & "|" & jsonItem.id
                    ' When two pairs produce the same key, the second is skipped and counted
                    ' neither as saved nor as failed. The sale order parameters just set are
                    ' simply overwritten on the next pass.
                    If Not seen.Add(key) Then Continue For

                    ' Item i-ésimo (en orden de respuesta)
                    cmd.Parameters("@_item_document_id").Value = jsonItem.id
                    cmd.Parameters("@_item_code").Value = jsonItem.code
                    cmd.Parameters("@_item_quantity").Value = jsonItem.quantity
                    cmd.Parameters("@_item_price").Value = jsonItem.price
                    cmd.Parameters("@_item_description").Value = jsonItem.description
                    ' Only the first tax id of the item is stored, and 0 when the item has no
                    ' taxes.
                    cmd.Parameters("@_item_taxez_id").Value = If(jsonItem.taxes IsNot Nothing AndAlso jsonItem.taxes.Count > 0, jsonItem.taxes(0).id, 0)
                    cmd.Parameters("@_item_total").Value = jsonItem.total

                    ' Each call has its own Try and there is no transaction, so rows saved before
                    ' a failure stay saved. The loop then continues with the next pair, and the
                    ' exception text is not kept.
                    Try
                        cmd.ExecuteNonQuery()
                        okCount += 1
                    Catch ex As Exception
                        errCount += 1
                    End Try
                Next

            End Using

            ' Example: three pairs with one duplicate and one failure shows "Guardados: 1 |
            ' Fallidos: 1" and returns False.
            MessageBox.Show($"✓ Guardados: {okCount} | ✗ Fallidos: {errCount}", "Resultado del guardado", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return errCount = 0
        End Using
    End Function


    ''' <summary>
    ''' The first ticked row fixes the sale order, and every ticked row with that sale_order_id
    ''' becomes an item. When nothing is ticked, an empty Root_Nota is returned. After an exception,
    ''' the message is shown and the object is returned as filled so far.
    ''' </summary>
    Public Function ObtenerNotasDeCredito() As Cls_NotaCredito.Root_Nota
        Dim notaCreditoRes As New Cls_NotaCredito.Root_Nota()
        Dim ValidarNotaC As Integer

        Try
            ' Runs before the grid scan, so it is called even when no row is ticked; its result
            ' becomes the reason text.
            ValidarNotaC = NotaCredito.Validar()

            ' Obtener los datos del DataGridView1
            Dim selectedRow As DataGridViewRow = Nothing
            For Each row As DataGridViewRow In DataGridView1.Rows
                ' Convert.ToBoolean on an empty cell value returns False, so an unset checkbox
                ' counts as unticked.
                If Not row.IsNewRow AndAlso Convert.ToBoolean(row.Cells("chk").Value) Then
                    selectedRow = row
                    Exit For
                End If
            Next

            If selectedRow IsNot Nothing Then
                ' Crear objetos incluso si los datos están vacíos
                notaCreditoRes.document = New Cls_NotaCredito.Document_nota() With {.id = 26782}
                notaCreditoRes.number = Nothing ' Dejar vacío para que el usuario lo llene personalizando
                notaCreditoRes.date = DateTime.Now.ToString("yyyy-MM-dd")
                ' A missing "ID" value throws here, and the catch below then returns a note
                ' without items or payments.
                notaCreditoRes.invoice = selectedRow.Cells("ID").Value.ToString()
                notaCreditoRes.cost_center = Nothing
                ' reason holds the text form of the integer from NotaCredito.Validar().
                notaCreditoRes.reason = ValidarNotaC.ToString()
                notaCreditoRes.observations = "NOTA DE CREDITO "
                notaCreditoRes.stamp = New Cls_NotaCredito.Stamp_nota() With {.send = True}
                notaCreditoRes.mail = New Cls_NotaCredito.Mail_nota() With {.send = True}

                ' Crear listas vacías para items, payments y Taxes
                Dim items As New List(Of Cls_NotaCredito.Item_Nota)
                Dim payments As New List(Of Cls_NotaCredito.Payment_nota)
                Dim Taxis As New List(Of Cls_NotaCredito.Taxis_)


                For Each row As DataGridViewRow In DataGridView1.Rows
                    ' Matching is on the cell text of sale_order_id, so ticked rows of other sale
                    ' orders are left out. Example: ticked rows 101, 101 and 102, where the first
                    ' is 101, give two items and two payments.
                    If Not row.IsNewRow AndAlso Convert.ToBoolean(row.Cells("chk").Value) AndAlso row.Cells("sale_order_id").Value.ToString() = selectedRow.Cells("sale_order_id").Value.ToString() Then
                        ' Convert.ToInt32 rounds the quantity to the nearest whole number, with
                        ' halves going to even: 2.5 gives 2 and 3.5 gives 4. The price is the
                        ' tax-inclusive unit price; Siigo multiplies it by the quantity.
                        items.Add(New Cls_NotaCredito.Item_Nota() With {
                            .code = row.Cells("CODE_item").Value.ToString(),
                            .description = row.Cells("Description").Value.ToString(),
                            .quantity = Convert.ToInt32(row.Cells("item_quantity").Value),
                            .price = Convert.ToDouble(row.Cells("unit_price_tax_inc").Value),
                            .discount = 0,
                            .transport = Nothing ' Dejar en blanco el objeto Transporte
                            })

                        Taxis.Add(New Cls_NotaCredito.Taxis_() With {.id = 9292})
                        ' One payment is added per item row, carrying that row's tax-inclusive
                        ' line total and falling due today.
                        payments.Add(New Cls_NotaCredito.Payment_nota() With {
                            .id = Convert.ToInt32(row.Cells("Payemet_id").Value),
                            .value = Convert.ToDouble(row.Cells("total_price_tax_inc").Value),
                            .due_date = DateTime.Now.ToString("yyyy-MM-dd")
                        })
                    End If
                Next

                ' items and payments are set only when a ticked row was found; otherwise they keep
                ' whatever Root_Nota's constructor gives them.
                notaCreditoRes.items = items
                notaCreditoRes.payments = payments
            End If
        Catch ex As Exception
            MessageBox.Show("Error al generar la nota de crédito: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return notaCreditoRes
    End Function
    ''' <summary>
    ''' Same layout as ObtenerNotasDeCredito, but the sale order comes from the caller and reason is
    ''' fixed. Each item's taxes is left Nothing. A caller must pass the id exactly as the grid
    ''' cell's text shows it, or no row matches and an empty Root_Nota is returned.
    ''' </summary>
    Public Function ObtenerNotasDeCredito_Fac_cf(sale_order_id As String) As Cls_NotaCredito.Root_Nota
        Dim notaCredito As New Cls_NotaCredito.Root_Nota()

        Try
            ' Obtener los datos del DataGridView1
            Dim selectedRow As DataGridViewRow = Nothing
            For Each row As DataGridViewRow In DataGridView1.Rows
                ' The first ticked row with this id supplies the invoice number; the rows loop
                ' below gathers all ticked rows with the same id.
                If Not row.IsNewRow AndAlso Convert.ToBoolean(row.Cells("chk").Value) AndAlso row.Cells("sale_order_id").Value.ToString = sale_order_id Then
                    selectedRow = row
                    Exit For
                End If
            Next

            ' Completar el objeto NotaCreditoSiigo con los datos obtenidos
            If selectedRow IsNot Nothing Then
                ' Crear objetos incluso si los datos están vacíos
                notaCredito.document = New Cls_NotaCredito.Document_nota() With {.id = 26782}
                notaCredito.number = Nothing ' Dejar vacío para que el usuario lo llene personalizando
                notaCredito.date = DateTime.Now.ToString("yyyy-MM-dd")
                notaCredito.invoice = selectedRow.Cells("ID").Value.ToString()
                notaCredito.cost_center = Nothing
                ' Unlike the other builder, the reason is always 2 here.
                notaCredito.reason = 2
                notaCredito.observations = "NOTA DE CREDITO "
                notaCredito.stamp = New Cls_NotaCredito.Stamp_nota() With {.send = True}
                notaCredito.mail = New Cls_NotaCredito.Mail_nota() With {.send = True}

                ' Crear listas vacías para items y payments
                Dim items As New List(Of Cls_NotaCredito.Item_Nota)
                Dim payments As New List(Of Cls_NotaCredito.Payment_nota)


                For Each row As DataGridViewRow In DataGridView1.Rows
                    If Not row.IsNewRow AndAlso Convert.ToBoolean(row.Cells("chk").Value) AndAlso row.Cells("sale_order_id").Value.ToString = sale_order_id Then
                        items.Add(New Cls_NotaCredito.Item_Nota() With {
                            .code = row.Cells("CODE_item").Value.ToString(),
                            .description = row.Cells("Description").Value.ToString(),
                            .quantity = Convert.ToInt32(row.Cells("item_quantity").Value),
                            .price = Convert.ToDouble(row.Cells("unit_price_tax_inc").Value),
                            .discount = 0,
                            .taxes = Nothing,
                            .transport = Nothing ' Dejar en blanco el objeto Transporte
                            })

                        ' Same one-payment-per-row rule as the other builder: value is the row's
                        ' tax-inclusive line total, due today.
                        payments.Add(New Cls_NotaCredito.Payment_nota() With {
                            .id = Convert.ToInt32(row.Cells("Payemet_id").Value),
                            .value = Convert.ToDouble(row.Cells("total_price_tax_inc").Value),
                            .due_date = DateTime.Now.ToString("yyyy-MM-dd")
                        })
                    End If
                Next

                notaCredito.items = items
                notaCredito.payments = payments
            End If
        Catch ex As Exception
            MessageBox.Show("Error al generar la nota de crédito: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return notaCredito
    End Function
    ''' <summary>
    ''' Convert.ToString turns an empty cell into "", so such rows match only when saleOrderId is
    ''' empty. Matching ignores letter case.
    ''' </summary>
    Private Sub DesmarcarGrupoPorSaleOrderId(saleOrderId As String)
        For Each r As DataGridViewRow In DataGridView1.Rows
            If r.IsNewRow Then Continue For
            If String.Equals(Convert.ToString(r.Cells("sale_order_id").Value),
                         saleOrderId, StringComparison.OrdinalIgnoreCase) Then
                r.Cells("chk").Value = False
            End If
        Next
    End Sub


    ''' <summary>
    ''' Scans every non-new row, ticked or not, and each matching name overwrites the result, so the
    ''' last matching row in grid order wins. Example: rows "Falabella" then "Mercadolibre" give
    ''' 8018. When no name matches, the result is 0. With no return type declared, the function
    ''' returns Object.
    ''' </summary>
    Public Function MetodoPago()
        Dim HOMECENTER As Integer = 10997
        Dim efectivo As Integer = 7220
        Dim MercantilColombia As Integer = 8017
        Dim MERCADOLIBRE As Integer = 8018
        Dim MOSTRADOR As Integer = 8127
        Dim LINIO As Integer = 9486
        Dim FALABELLA As Integer = 8060

        ' The result is stored in the class member MetodoPAgo as well as returned, and the reset
        ' means a grid without matching names does not keep an earlier value.
        MetodoPAgo = 0
        For Each row As DataGridViewRow In DataGridView1.Rows
            If Not row.IsNewRow Then
                ' Names must match exactly, with no case or trailing-space tolerance. An empty
                ' customer_name cell throws NullReferenceException on .ToString.
                If row.Cells("customer_name").Value.ToString = "Mercadolibre" Then
                    MetodoPAgo = MERCADOLIBRE
                End If
                If row.Cells("customer_name").Value.ToString = "Falabella" Then
                    MetodoPAgo = FALABELLA
                End If
                If row.Cells("customer_name").Value.ToString = "Exito" Then
                    MetodoPAgo = efectivo
                End If
                If row.Cells("customer_name").Value.ToString = "Linio" Then
                    MetodoPAgo = MercantilColombia
                End If
                If row.Cells("customer_name").Value.ToString = "Mostrador" Then
                    MetodoPAgo = MOSTRADOR
                End If
                If row.Cells("customer_name").Value.ToString = "Homecenter" Then
                    MetodoPAgo = HOMECENTER
                End If


            End If
        Next
        Return MetodoPAgo

    End Function

    ''' <summary>
    ''' Walks DataGridView1 and overwrites result on each non-new row, so the value returned is the
    ''' last row's sale_order_id. A grid without rows gives an empty string.
    ''' </summary>
    Public Function ObtenerSaleOrderIds(dataGridView As DataGridView) As String


        Dim result As String = ""
        Dim sale_order_id As String = ""

        Try

            For Each row As DataGridViewRow In DataGridView1.Rows
                If Not row.IsNewRow Then
                    sale_order_id = CType(row.Cells("sale_order_id").Value, String)
                    result = sale_order_id.ToString()
                End If
            Next


        Catch ex As Exception
            ' Rethrows the same exception with its stack trace unchanged.
            Throw
        End Try


        Return result

    End Function
    ' Función que recorre las filas y verifica el nombre del cliente
    Public Function ObtenerCustomerName(dataGridView As DataGridView) As String
        Dim clienteNombre As String = String.Empty
        Dim clienteInconsistente As Boolean = False

        ' Verifica filas seleccionadas
        For Each row As DataGridViewRow In dataGridView.SelectedRows
            ' Works on the rows the user has highlighted (SelectedRows), not on the "chk" column.
            ' Any single mismatch is enough, so the order of the collection does not matter.
            If Not row.IsNewRow Then
                Dim actualCliente As String = row.Cells("customer_name").Value.ToString()

                ' Comprueba si ya tenemos un valor inicial
                If String.IsNullOrEmpty(clienteNombre) Then
                    ' An empty name never becomes the baseline; the next non-empty name takes its
                    ' place, so blank names alone never trigger the mismatch message.
                    clienteNombre = actualCliente
                ElseIf clienteNombre <> actualCliente Then
                    clienteInconsistente = True
                    Exit For
                End If
            End If
        Next

        ' Si hay inconsistencias, mostramos el mensaje de error y retornamos una cadena vacía
        If clienteInconsistente Then
            MessageBox.Show("Los pedidos seleccionados no son del mismo cliente. Verifique los datos.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' An empty string also results when no rows are selected, and only the message shown
            ' here tells the two cases apart.
            Return String.Empty
        End If

        Return clienteNombre
    End Function

End Class
