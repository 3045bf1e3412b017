' Sends the checked rows of DataGridView1 as invoice requests to an auto-invoicing service through
' clsAutoFactura.Enviar. Each outcome is logged to the grid on WarehouseDeliveryOrderListLog and,
' in some cases, to the autofactura_request table. Button1_Click asks for confirmation, then reads
' the sales_reinvoicing flag from the current user row. When the flag is 1, the user chooses
' between one consolidated request for all checked rows and one request per row through
' NoConsolidado; when it is not, the handler goes straight to NoConsolidado. Each request is a
' form-style string: a ref pair followed by items[n][field] pairs, with an optional shipping item.
' AsignarParametrosAutofactura fills the parameters shared by every insert, NoConsolidado_LISTO
' records the same per-row strings without calling the service, and cmdImportarExcel_Click imports
' one sheet of a chosen Excel file.
Imports MySqlConnector
Imports Telerik.WinControls.UI
Imports Telerik.WinControls

Partial Public Class BitacoraFacturacionListo
    Inherits Telerik.WinControls.UI.RadForm

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim resp As Integer = RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo en MERCHANT, desea continuar?", "Aviso", Windows.Forms.MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question)

        ' RadMessageBox returns a DialogResult, and 7 is DialogResult.No. Answering No ends the
        ' handler before any query, prompt or send; Yes continues.
        If (resp = 7) Then
            Return
        End If

        Dim sale_order_id As String
        Dim reference_order_number As String
        Dim customer_id As Integer
        Dim product_name As String
        Dim unit_price_tax_inc As String
        Dim quantity As String
        Dim category_id As String

        Dim wc As New System.Net.WebClient()

        Dim cmd As New MySqlCommand
        ' The endpoint value is read from m_configuration through ModelMain._execScalar and passed
        ' on to NoConsolidado as af_url. The same cmd object is also passed along.
        cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_MERCADOTAUTOFACTURA';"
        Dim af_url As String = ModelMain._execScalar(cmd)

        ' The first row of the first table in the user info dataset supplies sales_reinvoicing.
        ' That flag decides whether the extra prompts appear, whether descriptions include the
        ' sale order id, and whether per-row outcomes are written to autofactura_request.
        Dim u = ModelUser.ds_userinfo.Tables(0).Rows(0)

        'Se pregunta si la necesidad de consolidar/reinvoice
        If u("sales_reinvoicing") = 1 Then
            ' Yes builds a single request that covers every checked row. No sends one request per
            ' row. Cancel leaves the handler, so the closing success message and the log form are
            ' skipped.
            Select Case RadMessageBox.Show("¿Crear una factura consolidada con estas lineas?", "Atención", Windows.Forms.MessageBoxButtons.YesNoCancel, Telerik.WinControls.RadMessageIcon.Question)
                Case DialogResult.Yes
                    'Es la sección que se codigo para la consolidación de facturas
                    Dim invoice_response_ref As String = ""
                    reference_order_number = ""
                    Dim invoice_id_ref As String = ""
                    Dim invoice_desc_ref As String = ""
                    Dim invoice_price_ref As String = ""
                    Dim invoice_disc_ref As String = ""
                    Dim invoice_qty_ref As String = ""
                    Dim items_string_ref As String = ""

                    ' "0" means no index suffix on the ref value. The check before final_url is
                    ' built treats an empty answer the same way.
                    Dim indice_factura As String = "0"
                    Dim envio As Boolean = False
                    'Solo se consulta el indice al usuario si es con reinvoice.
                    If u("sales_reinvoicing") = 1 Then
                        ' InputBox returns an empty string when the user cancels, which the later
                        ' length check treats as no index.
                        indice_factura = InputBox("¿Desea agregar un indice a esta factura? Ingrese un numero, si no escriba 0", "Numero de Indice", "0")
                        ' Cancel on the shipping question ends the whole handler before anything
                        ' is sent. No leaves envio False, so no shipping items are added.
                        Select Case RadMessageBox.Show("¿Incluir costo de envio?", "Incluir envio", Windows.Forms.MessageBoxButtons.YesNoCancel, Telerik.WinControls.RadMessageIcon.Question)
                            Case DialogResult.Yes
                                envio = True
                            Case DialogResult.Cancel
                                Exit Sub
                        End Select
                    End If
                    ' The item index starts at 0 and increases for each item added, so the items
                    ' stay contiguous.
                    Dim linea As Integer = 0
                    ' Only rows whose chk cell converts to True contribute items. Unchecked rows
                    ' are passed over without changing linea.
                    For Each row As DataGridViewRow In DataGridView1.Rows
                        If CBool(row.Cells("chk").Value) = True Then
                            sale_order_id = row.Cells("sale_order_id").Value
                            ' This variable is overwritten on every checked row, so the ref header
                            ' built after the loop uses the reference number of the last checked
                            ' row.
                            reference_order_number = row.Cells("reference_order_number").Value
                            customer_id = row.Cells("customer_id").Value
                            product_name = row.Cells("product_name").Value
                            ' The cell value is divided by 1.16 and kept as text for the price
                            ' pair. For example, 116 becomes 100 and 58 becomes 50.
                            unit_price_tax_inc = row.Cells("unit_price_tax_inc").Value / 1.16
                            quantity = row.Cells("quantity").Value
                            category_id = row.Cells("category_id").Value

                            ' A row in category 1010101 stops the whole handler with a message
                            ' naming its order. Nothing has been sent at that point, because the
                            ' request only goes out after the loop, and the success message is
                            ' skipped too.
                            If category_id = "1010101" Then
                                MsgBox("Producto en categoria generica, rectificar categoria: " + sale_order_id, MsgBoxStyle.Information, "Aviso")
                                Exit Sub
                            End If
                            Dim original_order_shipping_amount As Single
                            ' An empty or whitespace-only shipping cell counts as 0. Any other
                            ' text goes through Single.Parse.
                            If row.Cells("shipping_amount").Value.ToString.Trim.Length = 0 Then
                                original_order_shipping_amount = 0
                            Else
                                original_order_shipping_amount = Single.Parse(CStr(row.Cells("shipping_amount").Value))
                            End If

                            'SE CONSTRUYEN LOS INDICES PARA LA FACTURA CONSOLIDADA
                            'CONSTRUYE CABECERAS
                            invoice_response_ref = invoice_response_ref & sale_order_id & "_"
                            ' Every pair for this row uses the current linea, so the first checked
                            ' row writes items[0][...] pairs.
                            invoice_id_ref = "items[" & linea & "][stock_id]=" & category_id
                            If u("sales_reinvoicing") = 1 Then
                                ' The description joins the reference number, sale order id and
                                ' product name, and is URL-encoded so spaces, "&" or "=" in names
                                ' do not break the pair structure.
                                invoice_desc_ref = "items[" & linea & "][description]=" & System.Net.WebUtility.UrlEncode(reference_order_number & "_" & sale_order_id & "_" & product_name)
                            Else
                                invoice_desc_ref = "items[" & linea & "][description]=" & System.Net.WebUtility.UrlEncode(reference_order_number & "_" & product_name)
                            End If
                            ' The price comes from the divided value computed above, already held
                            ' as text.
                            invoice_price_ref = "items[" & linea & "][price]=" & unit_price_tax_inc
                            invoice_disc_ref = "items[" & linea & "][discount]=0"
                            invoice_qty_ref = "items[" & linea & "][qty]=" & quantity
                            'CONSTRUYE JSON/BODY
                            If (customer_id = 27 And envio And original_order_shipping_amount > 0) Then
                                linea = linea + 1
                                Dim invoice_id_ref_envio As String = "items[" & linea & "][stock_id]=78102205"
                                Dim invoice_desc_ref_envio As String = "items[" & linea & "][description]=envio"
                                ' The shipping amount is divided by 1.16 like the product price.
                                ' For example, 11.6 becomes 10.
                                Dim invoice_price_ref_envio As String = "items[" & linea & "][price]=" & original_order_shipping_amount / 1.16
                                Dim invoice_disc_ref_envio As String = "items[" & linea & "][discount]=0"
                                Dim invoice_qty_ref_envio As String = "items[" & linea & "][qty]=1"

                                ' Every pair ends with "&". That keeps the concatenation uniform
                                ' across rows, and the last "&" is stripped after the loop.
                                items_string_ref = items_string_ref & (invoice_id_ref & "&" & invoice_desc_ref & "&" & invoice_price_ref & "&" & invoice_disc_ref & "&" & invoice_qty_ref & "&" & invoice_id_ref_envio & "&" & invoice_desc_ref_envio & "&" & invoice_price_ref_envio & "&" & invoice_disc_ref_envio & "&" & invoice_qty_ref_envio & "&")
                            Else
                                items_string_ref = items_string_ref & (invoice_id_ref & "&" & invoice_desc_ref & "&" & invoice_price_ref & "&" & invoice_disc_ref & "&" & invoice_qty_ref & "&")
                            End If

                            linea = linea + 1
                        End If
                    Next

                    ' Requires at least one checked row. With none, the handler returns here. The
                    ' trailing "_" left by the loop is removed here, so ids 10 and 11 give "10_11".
                    If invoice_response_ref.Length = 0 Then
                        Exit Sub
                    End If
                    invoice_response_ref = invoice_response_ref.Substring(0, invoice_response_ref.Length - 1)

                    Dim final_url As String

                    ' The index is appended only when the answer is neither "0" nor empty. For
                    ' example, ref ABC, ids 10 and 11 and index 2 give "ref=ABC_10_11_2".
                    If indice_factura <> "0" And Len(indice_factura) > 0 Then
                        final_url = "ref=" & reference_order_number & "_" & invoice_response_ref & "_" & indice_factura
                    Else
                        final_url = "ref=" & reference_order_number & "_" & invoice_response_ref
                    End If

                    ' Removing the last "&" is safe here, because the empty check above guarantees
                    ' that at least one item was appended.
                    items_string_ref = items_string_ref.Substring(0, items_string_ref.Length - 1)
                    ' The ref pair goes first. An example of the result is
                    ' "ref=ABC_10_11&items[0][stock_id]=...&items[0][qty]=1".
                    items_string_ref = final_url & "&" & items_string_ref

                    Dim request As String = items_string_ref

                    Dim cmd2 As New MySqlCommand

                    Dim resp2x As MerchantBLLWPF.Modelos.RespuestaAutoFactura

                    Try
                        Dim autofactura As MerchantBLLWPF.Modelos.clsAutoFactura = New MerchantBLLWPF.Modelos.clsAutoFactura()

                        ' The whole consolidated string goes out in one Enviar call. Any exception
                        ' it raises is handled by the Catch below, which records the failure for
                        ' every checked row.
                        resp2x = autofactura.Enviar(request)

                        ' Success is judged only by whether msg contains "OK", ignoring case. For
                        ' example, "Ok folio 5" counts as success, and any other text takes the
                        ' error branch.
                        If resp2x.msg.IndexOf("OK", StringComparison.CurrentCultureIgnoreCase) < 0 Then


                            ' On failure, every checked row gets its own record holding the same
                            ' shared request string, response_id '0' and the message prefixed with
                            ' "ERROR: ".
                            For Each row As DataGridViewRow In DataGridView1.Rows
                                If CBool(row.Cells("chk").Value) = True Then
                                    sale_order_id = row.Cells("sale_order_id").Value
                                    reference_order_number = row.Cells("reference_order_number").Value

                                    cmd2.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) VALUES (@sale_order_id,@reference_order_number,'OT','0',@request_str,@response_str, NOW())"
                                    ' cmd2 is reused for every row. AsignarParametrosAutofactura
                                    ' clears the parameters first, so values from the previous row
                                    ' never carry over.
                                    AsignarParametrosAutofactura(cmd2, sale_order_id, reference_order_number, request, "ERROR: " & resp2x.msg)
                                    ModelMain._InsertUpdateData(cmd2)

                                End If
                            Next

                            ' A single log line covers the whole batch, keyed by the joined ids
                            ' such as "10_11".
                            Dim row3 As String() = {invoice_response_ref, "ERROR", resp2x.msg}
                            WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row3)
                        Else

                            For Each row As DataGridViewRow In DataGridView1.Rows
                                If CBool(row.Cells("chk").Value) = True Then
                                    sale_order_id = row.Cells("sale_order_id").Value
                                    reference_order_number = row.Cells("reference_order_number").Value

                                    ' On success, the same per-row insert uses response_id '1' and
                                    ' prefixes the message with "OK: ".
                                    cmd2.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) VALUES (@sale_order_id,@reference_order_number,'OT','1',@request_str,@response_str, NOW())"
                                    AsignarParametrosAutofactura(cmd2, sale_order_id, reference_order_number, request, "OK: " & resp2x.msg)
                                    ModelMain._InsertUpdateData(cmd2)

                                End If
                            Next

                            ' On success, the log line shows the ref pair that was sent rather
                            ' than the service message.
                            Dim row3 As String() = {invoice_response_ref, "OK", final_url}
                            WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row3)
                        End If

                    Catch ex As Exception
                        ' On an exception, each checked row is stored with response_id '0' and the
                        ' bare exception message, without the "ERROR: " prefix.
                        For Each row As DataGridViewRow In DataGridView1.Rows
                            If CBool(row.Cells("chk").Value) = True Then
                                sale_order_id = row.Cells("sale_order_id").Value
                                reference_order_number = row.Cells("reference_order_number").Value
                                cmd2.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) VALUES (@sale_order_id,@reference_order_number,'OT','0',@request_str,@response_str, NOW())"
                                AsignarParametrosAutofactura(cmd2, sale_order_id, reference_order_number, request, ex.Message)
                                ModelMain._InsertUpdateData(cmd2)
                            End If
                        Next

                        Dim row3 As String() = {invoice_response_ref, "ERROR", ex.Message}
                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row3)
                    End Try

                Case DialogResult.No
                    'Es la sección que se usa normalmente, cuando la factura es solo una, no se consolida
                    Call NoConsolidado(af_url, cmd)

                Case DialogResult.Cancel
                    Exit Sub
            End Select
        Else
            'Cliente no tiene activo Reinvoice.
            Call NoConsolidado(af_url, cmd)
        End If

        ' This message is reached after either path unless an earlier Exit Sub ran. It appears
        ' whatever the individual outcomes were, and those outcomes are listed in the log form
        ' opened next.
        RadMessageBox.Show("Proceso Termino con Exito.", "Aviso", Windows.Forms.MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Info)
        WarehouseDeliveryOrderListLog.Show()

    End Sub

    ''' <summary>
    ''' Clears the command's parameters and adds the four values named in every autofactura_request
    ''' insert. Because of the clearing, one command object can be reused across rows.
    ''' </summary>
    Private Sub AsignarParametrosAutofactura(cmd As MySqlCommand, sale_order_id As String, reference_order_number As String, request_str As String, response_str As String)
        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        cmd.Parameters.AddWithValue("@reference_order_number", reference_order_number)
        cmd.Parameters.AddWithValue("@request_str", request_str)
        cmd.Parameters.AddWithValue("@response_str", response_str)
    End Sub

    ''' <summary>
    ''' Sends one request per checked row, so item indexes always restart at 0. The ref pair is
    ''' built from the row's own reference number and sale order id. Each row's send and logging sit
    ''' inside their own Try, so a failing row does not stop the rows after it.
    ''' </summary>
    Private Sub NoConsolidado(af_url As String, query As MySqlCommand)
        Dim reference_order_number As String
        Dim customer_id As Integer
        Dim sale_order_id As String
        Dim product_name As String
        Dim unit_price_tax_inc As Single
        Dim quantity As String
        Dim category_id As String
        Dim wc As New System.Net.WebClient()
        Dim items_string As String
        Dim items_id As String
        Dim items_desc As String
        Dim items_price As String
        Dim items_disc As String
        Dim items_qty As String
        Dim indice_factura As String = "0"
        Dim envio As Boolean = False

        Dim u = ModelUser.ds_userinfo.Tables(0).Rows(0)
        'Solo se consulta el indice al usuario si es con reinvoice.
        If u("sales_reinvoicing") = 1 Then
            ' These are the same two prompts as in the consolidated path, asked once before the
            ' loop. Their answers apply to every row.
            indice_factura = InputBox("¿Desea agregar un indice a esta factura? Ingrese un numero, si no escriba 0", "Numero de Indice", "0")
            Select Case RadMessageBox.Show("¿Incluir costo de envio?", "Incluir envio", Windows.Forms.MessageBoxButtons.YesNoCancel, Telerik.WinControls.RadMessageIcon.Question)
                Case DialogResult.Yes
                    envio = True
                Case DialogResult.Cancel
                    Exit Sub
            End Select
        End If

        For Each row As DataGridViewRow In DataGridView1.Rows
            If CBool(row.Cells("chk").Value) = True Then
                sale_order_id = row.Cells("sale_order_id").Value
                reference_order_number = row.Cells("reference_order_number").Value
                customer_id = row.Cells("customer_id").Value
                product_name = row.Cells("product_name").Value
                unit_price_tax_inc = row.Cells("unit_price_tax_inc").Value / 1.16
                quantity = row.Cells("quantity").Value
                category_id = row.Cells("category_id").Value

                ' Index 0 is used because each row is a separate request containing only its own
                ' product and, optionally, its shipping item.
                items_id = "items[0][stock_id]=" & category_id

                If u("sales_reinvoicing") = 1 Then
                    ' With reinvoicing on, the sale order id is included in the description, which
                    ' keeps resent orders distinguishable. The text is URL-encoded as in the
                    ' consolidated path.
                    items_desc = "items[0][description]=" & System.Net.WebUtility.UrlEncode(reference_order_number & "_" & sale_order_id & "_" & row.Cells("product_name").Value)
                Else
                    items_desc = "items[0][description]=" & System.Net.WebUtility.UrlEncode(reference_order_number & "_" & row.Cells("product_name").Value)
                End If

                items_price = "items[0][price]=" & unit_price_tax_inc
                items_disc = "items[0][discount]=0"
                items_qty = "items[0][qty]=" & quantity

                ' The grid's earlier response text for this order is used below to detect orders
                ' that were already sent.
                Dim inv_response_string As String = row.Cells("invoice_response_str").Value.ToString
                Dim original_order_shipping_amount As Single
                If row.Cells("shipping_amount").Value.ToString.Trim.Length = 0 Then
                    original_order_shipping_amount = 0
                Else
                    original_order_shipping_amount = Single.Parse(CStr(row.Cells("shipping_amount").Value))
                End If

                ' A row whose earlier response contains "OK" is skipped with an error log line
                ' when reinvoicing is 0. When reinvoicing is 1, the same row is sent again.
                If inv_response_string.IndexOf("OK", StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                    If u("sales_reinvoicing") = 0 Then
                        'Tambien ver si es activo
                        Dim row3 As String() = {sale_order_id, "ERROR", "Pedido enviado anteriormente a AutoFactura"}
                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row3)
                        Continue For
                    End If
                End If

                ' The shipping item always takes index 1 here, directly after the single product
                ' at index 0.
                If (customer_id = 27 And envio And original_order_shipping_amount > 0) Then
                    Dim items_id_envio As String = "items[1][stock_id]=78102205"
                    Dim items_desc_envio As String = "items[1][description]=envio"
                    Dim items_price_envio As String = "items[1][price]=" & original_order_shipping_amount / 1.16
                    Dim items_disc_envio As String = "items[1][discount]=0"
                    Dim items_qty_envio As String = "items[1][qty]=1"
                    items_string = items_id & "&" & items_desc & "&" & items_price & "&" & items_disc & "&" & items_qty & "&" & items_id_envio & "&" & items_desc_envio & "&" & items_price_envio & "&" & items_disc_envio & "&" & items_qty_envio & "&"
                Else
                    items_string = items_id & "&" & items_desc & "&" & items_price & "&" & items_disc & "&" & items_qty & "&"
                End If

                ' Fix: aparece en facturas que se guarda la orden de compra y no se pasa a merchant
                Dim final_url As String
                ' For example, reference ABC, order 10 and index 3 give "ref=ABC_10_3". Without an
                ' index, the result is "ref=ABC_10".
                If indice_factura <> "0" And Len(indice_factura) > 0 Then
                    final_url = "ref=" & reference_order_number & "_" & sale_order_id & "_" & indice_factura
                Else
                    final_url = "ref=" & reference_order_number & "_" & sale_order_id
                End If

                ' Strips the trailing "&" from the last pair, then puts the ref pair in front.
                items_string = items_string.Substring(0, items_string.Length - 1)
                items_string = final_url & "&" & items_string

                Dim request As String = items_string
                Dim resp As MerchantBLLWPF.Modelos.RespuestaAutoFactura

                Try
                    Dim autofactura As MerchantBLLWPF.Modelos.clsAutoFactura = New MerchantBLLWPF.Modelos.clsAutoFactura()
                    ' Each row makes its own Enviar call with its own request string.
                    resp = autofactura.Enviar(request)

                    ' The grid log is always written. The database record is written only when
                    ' reinvoicing is 1, with response_id '0' for this failure branch.
                    If resp.msg.IndexOf("OK", StringComparison.CurrentCultureIgnoreCase) < 0 Then
                        Dim row3 As String() = {sale_order_id, "ERROR", resp.msg}
                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row3)

                        'validamos si tiene autofacturacion activa antes de insertar. Esto no se incluye en el metodo Enviar, porque no sabemos si todos los procesos lo soliciten.
                        If ModelUser.ds_userinfo.Tables(0).Rows(0)("sales_reinvoicing") = 1 Then
                            Dim q As New MySqlCommand
                            reference_order_number = row.Cells("reference_order_number").Value
                            q.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) VALUES (@sale_order_id,@reference_order_number,'OT','0',@request_str,@response_str, NOW())"
                            AsignarParametrosAutofactura(q, sale_order_id, reference_order_number, request, "ERROR: " & resp.msg)
                            ModelMain._InsertUpdateData(q)
                        End If

                    Else
                        Dim row3 As String() = {sale_order_id, "OK", resp.msg}
                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row3)

                        'validamos si tiene autofacturacion activa antes de insertar. Esto no se incluye en el metodo Enviar, porque no sabemos si todos los procesos lo soliciten.
                        If ModelUser.ds_userinfo.Tables(0).Rows(0)("sales_reinvoicing") = 1 Then
                            Dim q As New MySqlCommand
                            reference_order_number = row.Cells("reference_order_number").Value
                            q.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) VALUES (@sale_order_id,@reference_order_number,'OT','1',@request_str,@response_str, NOW())"
                            AsignarParametrosAutofactura(q, sale_order_id, reference_order_number, request, "OK: " & resp.msg)
                            ModelMain._InsertUpdateData(q)
                        End If
                    End If
                Catch ex As Exception
                    Dim row3 As String() = {sale_order_id, "ERROR", ex.Message}
                    WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row3)

                    If ModelUser.ds_userinfo.Tables(0).Rows(0)("sales_reinvoicing") = 1 Then
                        Dim q As New MySqlCommand
                        reference_order_number = row.Cells("reference_order_number").Value
                        q.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) VALUES (@sale_order_id,@reference_order_number,'OT','0',@request_str,@response_str, NOW())"
                        ' After an exception, the stored request_str is an empty string rather
                        ' than the request that was built.
                        AsignarParametrosAutofactura(q, sale_order_id, reference_order_number, "", ex.Message)
                        ModelMain._InsertUpdateData(q)
                    End If
                End Try

            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds the same per-row strings and applies the same duplicate check as NoConsolidado, but
    ''' never calls the service. Each row is recorded directly in autofactura_request as response_id
    ''' '1' with "OK: ENVIADO A LISTO" and logged as "Listo".
    ''' </summary>
    Private Sub NoConsolidado_LISTO(af_url As String, query As MySqlCommand)
        Dim reference_order_number As String
        Dim customer_id As Integer
        Dim sale_order_id As String
        Dim product_name As String
        Dim unit_price_tax_inc As Single
        Dim quantity As String
        Dim category_id As String
        Dim wc As New System.Net.WebClient()
        Dim items_string As String
        Dim items_id As String
        Dim items_desc As String
        Dim items_price As String
        Dim items_disc As String
        Dim items_qty As String
        Dim indice_factura As String = "0"
        Dim envio As Boolean = False

        Dim u = ModelUser.ds_userinfo.Tables(0).Rows(0)
        'Solo se consulta el indice al usuario si es con reinvoice.
        If u("sales_reinvoicing") = 1 Then
            indice_factura = InputBox("¿Desea agregar un indice a esta factura? Ingrese un numero, si no escriba 0", "Numero de Indice", "0")
            Select Case RadMessageBox.Show("¿Incluir costo de envio?", "Incluir envio", Windows.Forms.MessageBoxButtons.YesNoCancel, Telerik.WinControls.RadMessageIcon.Question)
                Case DialogResult.Yes
                    envio = True
                Case DialogResult.Cancel
                    Exit Sub
            End Select
        End If

        For Each row As DataGridViewRow In DataGridView1.Rows
            If CBool(row.Cells("chk").Value) = True Then
                sale_order_id = row.Cells("sale_order_id").Value
                reference_order_number = row.Cells("reference_order_number").Value
                customer_id = row.Cells("customer_id").Value
                product_name = row.Cells("product_name").Value
                unit_price_tax_inc = row.Cells("unit_price_tax_inc").Value / 1.16
                quantity = row.Cells("quantity").Value
                category_id = row.Cells("category_id").Value

                items_id = "items[0][stock_id]=" & category_id

                If u("sales_reinvoicing") = 1 Then
                    ' Unlike NoConsolidado, the description text here is not URL-encoded before it
                    ' is stored.
                    items_desc = "items[0][description]=" & reference_order_number & "_" & sale_order_id & "_" & row.Cells("product_name").Value
                Else
                    items_desc = "items[0][description]=" & reference_order_number & "_" & row.Cells("product_name").Value
                End If

                items_price = "items[0][price]=" & unit_price_tax_inc
                items_disc = "items[0][discount]=0"
                items_qty = "items[0][qty]=" & quantity

                Dim inv_response_string As String = row.Cells("invoice_response_str").Value.ToString
                Dim original_order_shipping_amount As Single
                If row.Cells("shipping_amount").Value.ToString.Trim.Length = 0 Then
                    original_order_shipping_amount = 0
                Else
                    original_order_shipping_amount = Single.Parse(CStr(row.Cells("shipping_amount").Value))
                End If

                ' The skip rule matches NoConsolidado. Only the wording of the log message
                ' differs.
                If inv_response_string.IndexOf("OK", StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                    If u("sales_reinvoicing") = 0 Then
                        'Tambien ver si es activo
                        Dim row3 As String() = {sale_order_id, "ERROR", "Pedido enviado anteriormente a Listo"}
                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row3)
                        Continue For
                    End If
                End If

                If (customer_id = 27 And envio And original_order_shipping_amount > 0) Then
                    Dim items_id_envio As String = "items[1][stock_id]=78102205"
                    Dim items_desc_envio As String = "items[1][description]=envio"
                    Dim items_price_envio As String = "items[1][price]=" & original_order_shipping_amount / 1.16
                    Dim items_disc_envio As String = "items[1][discount]=0"
                    Dim items_qty_envio As String = "items[1][qty]=1"
                    items_string = items_id & "&" & items_desc & "&" & items_price & "&" & items_disc & "&" & items_qty & "&" & items_id_envio & "&" & items_desc_envio & "&" & items_price_envio & "&" & items_disc_envio & "&" & items_qty_envio & "&"
                Else
                    items_string = items_id & "&" & items_desc & "&" & items_price & "&" & items_disc & "&" & items_qty & "&"
                End If

                ' Fix: aparece en facturas que se guarda la orden de compra y no se pasa a merchant
                Dim final_url As String
                If indice_factura <> "0" And Len(indice_factura) > 0 Then
                    final_url = "ref=" & reference_order_number & "_" & sale_order_id & "_" & indice_factura
                Else
                    final_url = "ref=" & reference_order_number & "_" & sale_order_id
                End If

                ' The string is finished exactly as in NoConsolidado, but it is only stored, not
                ' sent.
                items_string = items_string.Substring(0, items_string.Length - 1)
                items_string = final_url & "&" & items_string


                Try

                    Dim q As New MySqlCommand
                    reference_order_number = row.Cells("reference_order_number").Value
                    q.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number, source,response_id,request_str,response_str,date_created) " &
                        " VALUES (@sale_order_id,@reference_order_number,'OT','1',@request_str,@response_str, NOW())"
                    ' This insert runs whatever the reinvoicing flag is, while the Catch below
                    ' writes its error record only when the flag is 1.
                    AsignarParametrosAutofactura(q, sale_order_id, reference_order_number, items_string, "OK: ENVIADO A LISTO")
                    ModelMain._InsertUpdateData(q)


                    Dim row3 As String() = {sale_order_id, "OK", "Listo"}
                    WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row3)

                Catch ex As Exception
                    ' This branch is reached only when the insert or the grid logging above
                    ' throws.
                    Dim row3 As String() = {sale_order_id, "ERROR", ex.Message}
                    WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row3)

                    If ModelUser.ds_userinfo.Tables(0).Rows(0)("sales_reinvoicing") = 1 Then
                        Dim q As New MySqlCommand
                        reference_order_number = row.Cells("reference_order_number").Value
                        q.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) " &
                          "VALUES (@sale_order_id,@reference_order_number,'OT','0',@request_str,@response_str, NOW())"
                        AsignarParametrosAutofactura(q, sale_order_id, reference_order_number, "", ex.Message)
                        ModelMain._InsertUpdateData(q)
                    End If
                End Try

            End If
        Next
    End Sub

    Private Sub cmdImportarExcel_Click(sender As Object, e As EventArgs) Handles cmdImportarExcel.Click
        Try
            Dim ofdarchivo As New OpenFileDialog
            ofdarchivo.Title = "Seleccione el archivo Excel a importar"
            ofdarchivo.Filter = "Archivos de Excel (*.xls, *.xlsx)|*.xls;*.xlsx"

            If ofdarchivo.ShowDialog() = DialogResult.OK Then
                Dim _importaExcel As New MerchantBLLWPF.Modelos.clsImportaExcel

                ' When VerificaExcel returns a value above 1, the user is asked for a sheet
                ' number. Otherwise the returned value itself is passed to ImportaExcel.
                Dim _hojas As Byte = _importaExcel.VerificaExcel(ofdarchivo.FileName)
                If _hojas > 1 Then
                    'hay + de 1 hoja. Que se elija la hoja
                    _hojas = InputBox("Este archivo tiene mas de una hoja. Seleccione la hoja que desea importar.", "Archivo con varias hojas", 1)
                End If
                ' The InputBox text is converted implicitly to Byte. Empty or non-numeric input
                ' fails that conversion and ends up in the Catch below.
                _importaExcel.ImportaExcel(ofdarchivo.FileName, _hojas)
                RadMessageBox.Show("Archivo importado correctamente.", "Archivo importado", Windows.Forms.MessageBoxButtons.OK, RadMessageIcon.Info)
            End If
        Catch ex As Exception
            ' Any failure in the dialog, the sheet check, the conversion or the import is shown in
            ' one error box, and nothing else is undone.
            RadMessageBox.Show(ex.Message, "Error", Windows.Forms.MessageBoxButtons.OK, RadMessageIcon.Error)
        End Try
    End Sub

End Class
