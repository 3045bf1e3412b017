' Sends invoice requests for the sale lines checked in DataGridView1 and imports an Excel file.
' Each checked row's order, product, price, quantity, category and shipping cells become a
' form-encoded body of `ref=` plus numbered `items[n][...]` pairs, which is passed to
' `clsAutoFactura.Enviar`. The handler either joins all checked rows into one request or lets
' `NoConsolidado` send one request per row. The first row of `ds_userinfo` supplies the
' `sales_reinvoicing` flag, which controls the prompts, the descriptions, the resend check and
' whether outcomes are written to `autofactura_request`. Every outcome is also added as a row to
' the grid on `WarehouseDeliveryOrderListLog`, which is shown at the end of the click.
Imports System.Net
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports MerchantBLLWPF
Imports MerchantBLLWPF.Modelos
Imports MySqlConnector
Imports Telerik.WinControls
Imports Telerik.WinControls.UI

Partial Public Class BitacoraVentasCS
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Starts the invoicing run: a confirmation, a choice between one joined request or one request
    ''' per row, then the final notice and the log form.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The question offers only Yes and No, so only an explicit No ends the click here.
        Dim dr As DialogResult = RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo en MERCHANT, desea continuar?", "Aviso", MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question)
        If dr = DialogResult.No Then
            Exit Sub
        End If

        Dim cliente As New Net.WebClient
        Dim authObject As String
        Dim authentication As String
        Dim server_response As String
        Dim result As String
        Dim sale_id, region, Category, product_name, product_price, qty, order_ref As String
        Dim cliente_id As Integer

        Dim datosphp As New MySqlCommand
        ' Reads the value of the `ENDPOINT_IXVARIOAUTOFACTURA` configuration row through
        ' `_execScalar`; both the value and the command are handed on to `NoConsolidado`.
        datosphp.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_IXVARIOAUTOFACTURA';"
        Dim af_url As String = _execScalar(datosphp)

        ' Only the first row of the first table of `ds_userinfo` is read, and its
        ' `sales_reinvoicing` column drives every branch below.
        Dim user As DataRow = ds_userinfo.Tables(0).Rows(0)
        ' When the flag is 1 the user picks one joined request (Yes), one request per row (No) or
        ' abort (Cancel). Any other flag value goes straight to per-row mode without asking.
        If user("sales_reinvoicing") = 1 Then
            Dim msg = RadMessageBox.Show("¿Crear una factura consolidada con estas lineas?", "Atención", MessageBoxButtons.YesNoCancel, Telerik.WinControls.RadMessageIcon.Question)
            If msg = Windows.Forms.DialogResult.Yes Then
                Dim sale_ids As String = ""
                order_ref = ""
                Dim stockspray As String = ""
                Dim desc As String = ""
                Dim aprice As String = ""
                Dim adisc As String = ""
                Dim acant As String = ""
                authObject = ""
                ' "0" means no index suffix on the reference; `InputBox` returns an empty string
                ' on cancel, which also leads to no suffix.
                Dim addindice As String = "0"
                Dim incluir_envio As Boolean = False
                If user("sales_reinvoicing") = 1 Then
                    addindice = InputBox("¿Desea agregar un indice a esta factura? Ingrese un numero, si no escriba 0", "Numero de Indice", "0")
                    ' Cancel abandons the whole click before any row is read, so nothing is sent
                    ' or recorded; No only leaves shipping lines out.
                    Dim msgEnvio = RadMessageBox.Show("¿Incluir costo de envio?", "Incluir envio", MessageBoxButtons.YesNoCancel, Telerik.WinControls.RadMessageIcon.Question)
                    If msgEnvio = DialogResult.Yes Then
                        incluir_envio = True
                    ElseIf msgEnvio = DialogResult.Cancel Then
                        Exit Sub
                    End If
                End If

                ' `indice` is the next free item slot in the body. It moves once per product and
                ' once more for each added shipping line, so the slots stay contiguous from 0.
                Dim indice As Integer = 0
                For Each lrow As DataGridViewRow In DataGridView1.Rows
                    ' Only rows whose `chk` cell converts to True take part; unchecked rows are
                    ' ignored on every pass below.
                    If CBool(lrow.Cells("chk").Value) = True Then
                        sale_id = lrow.Cells("sale_order_id").Value
                        order_ref = lrow.Cells("reference_order_number").Value
                        cliente_id = lrow.Cells("customer_id").Value
                        product_name = lrow.Cells("product_name").Value
                        ' The price sent is the `unit_price_tax_inc` cell divided by 1.16 and
                        ' turned into text, so a unit price of 116 is sent as "100" and 58 as
                        ' "50".
                        product_price = lrow.Cells("unit_price_tax_inc").Value / 1.16
                        qty = lrow.Cells("quantity").Value
                        Category = lrow.Cells("category_id").Value

                        ' A single row in category 1010101 ends the whole click with a message
                        ' naming its sale id. Rows gathered before it are dropped too, because
                        ' nothing has been sent yet.
                        If Category = "1010101" Then
                            MsgBox("Producto en categoria generica, rectificar categoria: " & sale_id, MsgBoxStyle.Information, "Aviso")
                            Exit Sub
                        End If

                        Dim cantenvio As Single
                        'validation for the shipping_amount if is null and convert to zero
                        If lrow.Cells("shipping_amount").Value.ToString.Trim.Length = 0 Then
                            cantenvio = 0
                        Else
                            cantenvio = Single.Parse(lrow.Cells("shipping_amount").Value)
                        End If

                        ' Ids build up as "101_102_" for rows 101 and 102; the trailing "_" is cut
                        ' once the loop ends.
                        sale_ids = sale_ids & sale_id & "_"
                        ' Each product becomes five pairs that share one slot number: stock_id,
                        ' description, price, discount and qty.
                        stockspray = "items[" & indice & "][stock_id]=" & Category
                        If user("sales_reinvoicing") = 1 Then
                            ' The description is URL-encoded so that spaces, "&" or "=" in a
                            ' product name stay inside one value. On this path the flag is already
                            ' 1, so the sale id is always part of it.
                            desc = "items[" & indice & "][description]=" & WebUtility.UrlEncode(order_ref & "_" & sale_id & "_" & product_name)
                        Else
                            desc = "items[" & indice & "][description]=" & WebUtility.UrlEncode(order_ref & "_" & product_name)
                        End If
                        aprice = "items[" & indice & "][price]=" & product_price
                        adisc = "items[" & indice & "][discount]=0"
                        acant = "items[" & indice & "][qty]=" & qty

                        ' A shipping line is added only for customer 27, only when the user said
                        ' Yes to shipping, and only for an amount above 0. It uses stock id
                        ' 78102205, quantity 1 and the amount divided by 1.16, so 232 becomes
                        ' "200".
                        If cliente_id = 27 And incluir_envio And cantenvio > 0 Then
                            Dim stock_ = "items[" & (indice + 1) & "][stock_id]=" & "78102205"
                            Dim desc_ = "items[" & (indice + 1) & "][description]=" & "envio"
                            Dim price = "items[" & (indice + 1) & "][price]=" & cantenvio / 1.16
                            Dim discount = "items[" & (indice + 1) & "][discount]=0"
                            Dim qty_ = "items[" & (indice + 1) & "][qty]=" & "1"
                            ' Shipping takes slot `indice + 1`. Together with the increment below,
                            ' the slot advances by two. Example: row A with shipping and row B
                            ' give A at items[0], shipping at items[1] and B at items[2].
                            authObject = authObject & stockspray & "&" & desc & "&" & aprice & "&" & adisc & "&" & acant & "&" & stock_ & "&" & desc_ & "&" & price & "&" & discount & "&" & qty_ & "&"
                            indice += 1
                        Else
                            authObject = authObject & stockspray & "&" & desc & "&" & aprice & "&" & adisc & "&" & acant & "&"
                        End If
                        indice += 1
                    End If
                Next

                ' Every checked id was appended with a trailing "_", which is cut here. If no row
                ' is checked, sale_ids is empty and the handler leaves, so nothing is sent or recorded.
                If sale_ids.Length = 0 Then
                    Exit Sub
                End If
                sale_ids = sale_ids.Substring(0, sale_ids.Length - 1)
                Dim id_num As String
                ' `order_ref` still holds the last checked row's value here. Rows 101 and 102 of
                ' order A5 with index 3 give "ref=A5_101_102_3"; with index "0" or empty they give
                ' "ref=A5_101_102".
                If addindice <> "0" And Len(addindice) > 0 Then
                    id_num = "ref=" & order_ref & "_" & sale_ids & "_" & addindice
                Else
                    id_num = "ref=" & order_ref & "_" & sale_ids
                End If

                ' Each appended item ends in "&", and only the final one is cut here. At least one
                ' row is checked by now, so authObject is never empty.
                authObject = authObject.Substring(0, authObject.Length - 1)
                ' The final body is "ref=...&items[0][stock_id]=...&...&items[n][qty]=...". The
                ' reference pair always comes first.
                authObject = id_num & "&" & authObject

                ' One command object serves every insert below; `Parameters.Clear` before each
                ' reuse keeps the named parameters from being added twice.
                Dim query2 As New MySqlCommand
                Try
                    ' POST Method
                    Dim afactura As New clsAutoFactura
                    ' The whole joined body goes out in one call, and only the `msg` text of the
                    ' returned `RespuestaAutoFactura` decides the outcome.
                    Dim ra As RespuestaAutoFactura = afactura.Enviar(authObject)

                    ' A reply counts as successful when "OK" appears anywhere in `msg`, in any
                    ' letter case. Otherwise each checked row gets its own record with response_id
                    ' '0', the shared request body and the reply prefixed with "ERROR: ".
                    If ra.msg.IndexOf("OK", StringComparison.CurrentCultureIgnoreCase) < 0 Then
                        For Each lrow As DataGridViewRow In DataGridView1.Rows
                            If CBool(lrow.Cells("chk").Value) = True Then
                                sale_id = lrow.Cells("sale_order_id").Value
                                order_ref = lrow.Cells("reference_order_number").Value
                                query2.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) 
                                                        VALUES (@sale_order_id,@reference_order_number,'OT','0',@request_str,@response_str, NOW())"
                                query2.Parameters.Clear()
                                query2.Parameters.AddWithValue("@sale_order_id", sale_id)
                                query2.Parameters.AddWithValue("@reference_order_number", order_ref)
                                query2.Parameters.AddWithValue("@request_str", authObject)
                                query2.Parameters.AddWithValue("@response_str", "ERROR: " & ra.msg)
                                _InsertUpdateData(query2)
                            End If
                        Next
                        ' The log form gets a single row for the whole batch, keyed by the joined
                        ' ids such as "101_102".
                        Dim row_log As String() = New String() {sale_ids, "ERROR", ra.msg}
                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row_log)
                    Else
                        ' On success each checked row is stored with response_id '1' and the reply
                        ' prefixed with "OK: ", so every sale in the batch shares the same request
                        ' and response text.
                        For Each lrow As DataGridViewRow In DataGridView1.Rows
                            If CBool(lrow.Cells("chk").Value) = True Then
                                sale_id = lrow.Cells("sale_order_id").Value
                                order_ref = lrow.Cells("reference_order_number").Value
                                query2.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) 
                                                        VALUES (@sale_order_id,@reference_order_number,'OT','1',@request_str,@response_str, NOW())"
                                query2.Parameters.Clear()
                                query2.Parameters.AddWithValue("@sale_order_id", sale_id)
                                query2.Parameters.AddWithValue("@reference_order_number", order_ref)
                                query2.Parameters.AddWithValue("@request_str", authObject)
                                query2.Parameters.AddWithValue("@response_str", "OK: " & ra.msg)
                                _InsertUpdateData(query2)
                            End If
                        Next
                        ' On success the log's third column shows the `ref=` reference that was
                        ' sent rather than the reply text.
                        Dim row_log As String() = New String() {sale_ids, "OK", id_num}
                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row_log)
                    End If

                Catch ex As Exception
                    ' Any exception raised in the Try lands here, whether from `Enviar`, from a
                    ' missing `msg` or from an insert. Every checked row is then recorded with
                    ' response_id '0' and the exception message.
                    For Each lrow As DataGridViewRow In DataGridView1.Rows
                        If CBool(lrow.Cells("chk").Value) = True Then
                            sale_id = lrow.Cells("sale_order_id").Value
                            order_ref = lrow.Cells("reference_order_number").Value
                            query2.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) 
                                                        VALUES (@sale_order_id,@reference_order_number,'OT','0',@request_str,@response_str, NOW())"
                            query2.Parameters.Clear()
                            query2.Parameters.AddWithValue("@sale_order_id", sale_id)
                            query2.Parameters.AddWithValue("@reference_order_number", order_ref)
                            query2.Parameters.AddWithValue("@request_str", authObject)
                            query2.Parameters.AddWithValue("@response_str", ex.Message)
                            _InsertUpdateData(query2)
                        End If
                    Next
                    Dim row_log As String() = New String() {sale_ids, "ERROR", ex.Message}
                    WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row_log)
                End Try
            ElseIf msg = Windows.Forms.DialogResult.No Then
                ' No on the joined-invoice question switches to one request per checked row.
                NoConsolidado(af_url, datosphp)
            ElseIf msg = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        Else
            NoConsolidado(af_url, datosphp)
        End If


        ' This is reached after a joined attempt whatever its outcome, and after `NoConsolidado`
        ' returns, including when its shipping question is cancelled. Only the early exits of this
        ' handler skip it.
        RadMessageBox.Show("Proceso Termino con Exito.", "Aviso", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Info)
        WarehouseDeliveryOrderListLog.Show()
    End Sub

    ''' <summary>
    ''' Sends one request per checked row, each carrying its product at items[0] and, where it
    ''' applies, shipping at items[1]. Per-row failures are logged and do not stop the remaining
    ''' rows.
    ''' </summary>
    Private Sub NoConsolidado(af_url As String, query As MySqlCommand)
        Dim cliente As New Net.WebClient
        Dim authObject As String
        Dim authentication As String
        Dim server_response As String
        Dim result As String

        Dim sale_id, region, Category, product_name, qty, order_ref As String
        Dim cliente_id As Integer
        Dim product_price As Single
        Dim addindice As String = "0"
        Dim user As DataRow = ds_userinfo.Tables(0).Rows(0)
        Dim incluir_envio As Boolean = False
        ' The index and shipping questions appear only when the flag is 1. Otherwise the index
        ' stays "0" and shipping stays off, so no suffix and no shipping line are ever added.
        If user("sales_reinvoicing") = 1 Then
            addindice = InputBox("¿Desea agregar un indice a esta factura? Ingrese un numero, si no escriba 0", "Numero de Indice", "0")
            Dim msg = RadMessageBox.Show("¿Incluir costo de envio?", "Incluir envio", MessageBoxButtons.YesNoCancel, Telerik.WinControls.RadMessageIcon.Question)
            If msg = DialogResult.Yes Then
                incluir_envio = True
            ElseIf msg = DialogResult.Cancel Then
                Exit Sub
            End If
        End If

        For Each lrow As DataGridViewRow In DataGridView1.Rows
            If CBool(lrow.Cells("chk").Value) = True Then
                sale_id = lrow.Cells("sale_order_id").Value
                order_ref = lrow.Cells("reference_order_number").Value
                cliente_id = lrow.Cells("customer_id").Value
                product_name = lrow.Cells("product_name").Value
                product_price = lrow.Cells("unit_price_tax_inc").Value / 1.16
                qty = lrow.Cells("quantity").Value
                Category = lrow.Cells("category_id").Value
                ' The slot number is fixed at 0 because each request carries exactly one product.
                Dim stockspray = "items[0][stock_id]=" & Category
                Dim desc As String
                If user("sales_reinvoicing") = 1 Then
                    desc = "items[0][description]=" & WebUtility.UrlEncode(order_ref & "_" & sale_id & "_" & lrow.Cells("product_name").Value)
                Else
                    desc = "items[0][description]=" & WebUtility.UrlEncode(order_ref & "_" & lrow.Cells("product_name").Value)
                End If

                Dim aprice = "items[0][price]=" & product_price
                Dim adisc = "items[0][discount]=0"
                Dim acant = "items[0][qty]=" & qty

                ' `invoice_response_str` holds the row's earlier result; it is checked below to
                ' decide whether the row may be sent again.
                Dim response_str As String = lrow.Cells("invoice_response_str").Value.ToString

                Dim cantenvio As Single
                'validation for the shipping_amount if is null and convert to zero
                If lrow.Cells("shipping_amount").Value.ToString.Trim.Length = 0 Then
                    cantenvio = 0
                Else
                    cantenvio = Single.Parse(lrow.Cells("shipping_amount").Value)
                End If

                ' If the earlier result contains "OK" in any case and the flag is 0, the row is
                ' logged as already sent and skipped. With the flag at 1 it is sent again.
                If response_str.IndexOf("OK", StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                    If user("sales_reinvoicing") = 0 Then
                        Dim row_log As String() = New String() {sale_id, "ERROR", "Pedido enviado anteriormente a AutoFactura"}
                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row_log)
                        Continue For
                    End If
                End If
                Dim liquido_envio As String = ""
                'revisar si el envio se debe incluir y si aplica al cliente
                If cliente_id = 27 And incluir_envio And cantenvio > 0 Then
                    Dim stock_ = "items[1][stock_id]=" & "78102205"
                    Dim desc_ = "items[1][description]=" & "envio"
                    Dim price = "items[1][price]=" & cantenvio / 1.16
                    Dim discount = "items[1][discount]=0"
                    Dim qty_ = "items[1][qty]=" & "1"
                    liquido_envio = stock_ + "&" + desc_ + "&" + price + "&" + discount + "&" + qty_ + "&"
                End If


                ' Either way the string ends in "&", from the qty pair or from the shipping
                ' block's own trailing "&", so the cut below always removes exactly that
                ' separator.
                Dim items As String = stockspray & "&" & desc & "&" & aprice & "&" & adisc & "&" & acant & "&" + liquido_envio
                Dim id_num As String

                If addindice <> "0" And Len(addindice) > 0 Then
                    ' Sale 101 of order A5 with index 3 gives "ref=A5_101_3"; with index "0" or
                    ' empty it gives "ref=A5_101".
                    id_num = "ref=" & order_ref & "_" & sale_id & "_" & addindice
                Else
                    id_num = "ref=" & order_ref & "_" & sale_id
                End If

                authObject = items.Substring(0, items.Length - 1)
                ' This produces a body such as
                ' "ref=A5_101&items[0][stock_id]=...&items[0][qty]=2", with items[1] pairs added
                ' when shipping applies.
                authObject = id_num & "&" & authObject

                ' The Try wraps each row on its own, so an exception is logged against that sale
                ' id and the loop moves on to the next checked row.
                Try
                    ' POST Method
                    Dim afactura As New clsAutoFactura
                    Dim ra As RespuestaAutoFactura = afactura.Enviar(authObject)

                    ' The same "OK" test as in the joined path; the log row carries this sale id
                    ' and the reply text.
                    If ra.msg.IndexOf("OK", StringComparison.CurrentCultureIgnoreCase) < 0 Then
                        Dim row_log As String() = New String() {sale_id, "ERROR", ra.msg}
                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row_log)
                        ' A database record is written only when the flag is 1. A fresh command is
                        ' built each time, so no parameter clearing is needed.
                        If ds_userinfo.Tables(0).Rows(0)("sales_reinvoicing") = 1 Then
                            Dim query2 As New MySqlCommand
                            order_ref = lrow.Cells("reference_order_number").Value
                            query2.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created)
                      VALUES (@sale_order_id,@reference_order_number,'OT','0',@request_str,@response_str, NOW())"
                            query2.Parameters.AddWithValue("@sale_order_id", sale_id)
                            query2.Parameters.AddWithValue("@reference_order_number", order_ref)
                            query2.Parameters.AddWithValue("@request_str", authObject)
                            query2.Parameters.AddWithValue("@response_str", "ERROR: " & ra.msg)
                            _InsertUpdateData(query2)
                        End If
                    Else
                        Dim row_log As String() = New String() {sale_id, "OK", ra.msg}
                        ' On success the reply text, not the reference, goes into the log's third
                        ' column.
                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row_log)
                        If ds_userinfo.Tables(0).Rows(0)("sales_reinvoicing") = 1 Then
                            Dim query2 As New MySqlCommand
                            order_ref = lrow.Cells("reference_order_number").Value
                            query2.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) 
                                                        VALUES (@sale_order_id,@reference_order_number,'OT','1',@request_str,@response_str, NOW())"
                            query2.Parameters.AddWithValue("@sale_order_id", sale_id)
                            query2.Parameters.AddWithValue("@reference_order_number", order_ref)
                            query2.Parameters.AddWithValue("@request_str", authObject)
                            query2.Parameters.AddWithValue("@response_str", "OK: " & ra.msg)
                            _InsertUpdateData(query2)
                        End If
                    End If

                Catch ex As Exception
                    ' The exception message is logged for this sale id, and with the flag at 1 it
                    ' is also stored as the response with response_id '0'.
                    Dim row_log As String() = New String() {sale_id, "ERROR", ex.Message}
                    WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row_log)
                    If ds_userinfo.Tables(0).Rows(0)("sales_reinvoicing") = 1 Then
                        Dim query2 As New MySqlCommand
                        order_ref = lrow.Cells("reference_order_number").Value
                        ' On an exception the body that was built is stored as the request text.
                        query2.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) 
                                                        VALUES (@sale_order_id,@reference_order_number,'OT','0',@request_str,@response_str, NOW())"
                        query2.Parameters.AddWithValue("@sale_order_id", sale_id)
                        query2.Parameters.AddWithValue("@reference_order_number", order_ref)
                        query2.Parameters.AddWithValue("@request_str", authObject)
                        query2.Parameters.AddWithValue("@response_str", ex.Message)
                        _InsertUpdateData(query2)
                    End If
                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Selects rows and builds the same per-row body as `NoConsolidado`, with the same index,
    ''' shipping and resend rules. It calls no sender, though: each body is stored as sent with
    ''' response_id '1' and the fixed text "OK: ENVIADO A LISTO", and is logged as OK.
    ''' </summary>
    Private Sub NoConsolidado_LISTO(af_url As String, query As MySqlCommand)
        Dim cliente As New Net.WebClient
        Dim authObject As String
        Dim authentication As String
        Dim server_response As String
        Dim result As String

        Dim sale_id, region, Category, product_name, qty, order_ref As String
        Dim cliente_id As Integer
        Dim product_price As Single
        Dim addindice As String = "0"
        Dim user As DataRow = ds_userinfo.Tables(0).Rows(0)
        Dim incluir_envio As Boolean = False
        If user("sales_reinvoicing") = 1 Then
            addindice = InputBox("¿Desea agregar un indice a esta factura? Ingrese un numero, si no escriba 0", "Numero de Indice", "0")
            Dim msg = RadMessageBox.Show("¿Incluir costo de envio?", "Incluir envio", MessageBoxButtons.YesNoCancel, Telerik.WinControls.RadMessageIcon.Question)
            If msg = DialogResult.Yes Then
                incluir_envio = True
            ElseIf msg = DialogResult.Cancel Then
                Exit Sub
            End If
        End If

        For Each lrow As DataGridViewRow In DataGridView1.Rows
            If CBool(lrow.Cells("chk").Value) = True Then
                sale_id = lrow.Cells("sale_order_id").Value
                order_ref = lrow.Cells("reference_order_number").Value
                cliente_id = lrow.Cells("customer_id").Value
                product_name = lrow.Cells("product_name").Value
                product_price = lrow.Cells("unit_price_tax_inc").Value / 1.16
                qty = lrow.Cells("quantity").Value
                Category = lrow.Cells("category_id").Value
                Dim stockspray = "items[0][stock_id]=" & Category
                Dim desc As String
                If user("sales_reinvoicing") = 1 Then
                    ' Unlike `NoConsolidado`, the description here is joined as plain text with no
                    ' URL encoding.
                    desc = "items[0][description]=" & order_ref & "_" & sale_id & "_" & lrow.Cells("product_name").Value
                Else
                    desc = "items[0][description]=" & order_ref & "_" & lrow.Cells("product_name").Value
                End If

                Dim aprice = "items[0][price]=" & product_price
                Dim adisc = "items[0][discount]=0"
                Dim acant = "items[0][qty]=" & qty

                Dim response_str As String = lrow.Cells("invoice_response_str").Value.ToString

                Dim cantenvio As Single
                'validation for the shipping_amount if is null and convert to zero
                If lrow.Cells("shipping_amount").Value.ToString.Trim.Length = 0 Then
                    cantenvio = 0
                Else
                    cantenvio = Single.Parse(lrow.Cells("shipping_amount").Value)
                End If

                ' This skip uses the same rule as `NoConsolidado`; only the logged message
                ' differs.
                If response_str.IndexOf("OK", StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                    If user("sales_reinvoicing") = 0 Then
                        Dim row_log As String() = New String() {sale_id, "ERROR", "Pedido enviado anteriormente a Listo"}
                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row_log)
                        Continue For
                    End If
                End If
                Dim liquido_envio As String = ""
                'revisar si el envio se debe incluir y si aplica al cliente
                If cliente_id = 27 And incluir_envio And cantenvio > 0 Then
                    Dim stock_ = "items[1][stock_id]=" & "78102205"
                    Dim desc_ = "items[1][description]=" & "envio"
                    Dim price = "items[1][price]=" & cantenvio / 1.16
                    Dim discount = "items[1][discount]=0"
                    Dim qty_ = "items[1][qty]=" & "1"
                    liquido_envio = stock_ + "&" + desc_ + "&" + price + "&" + discount + "&" + qty_ + "&"
                End If

                Dim items As String = stockspray & "&" & desc & "&" & aprice & "&" & adisc & "&" & acant & "&" + liquido_envio
                Dim id_num As String

                If addindice <> "0" And Len(addindice) > 0 Then
                    id_num = "ref=" & order_ref & "_" & sale_id & "_" & addindice
                Else
                    id_num = "ref=" & order_ref & "_" & sale_id
                End If

                authObject = items.Substring(0, items.Length - 1)
                authObject = id_num & "&" & authObject

                Try
                    Dim newquery As New MySqlCommand
                    order_ref = lrow.Cells("reference_order_number").Value
                    ' The record is written whatever the flag, with response_id '1' and a fixed
                    ' response text in place of a reply.
                    newquery.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number, source,response_id,request_str,response_str,date_created) " & " VALUES (@sale_order_id,@reference_order_number,'OT','1',@request_str,'OK: ENVIADO A LISTO', NOW())"
                    newquery.Parameters.AddWithValue("@sale_order_id", sale_id)
                    newquery.Parameters.AddWithValue("@reference_order_number", order_ref)
                    newquery.Parameters.AddWithValue("@request_str", authObject)
                    _InsertUpdateData(newquery)
                    Dim row_log As String() = New String() {sale_id, "OK", "Listo"}
                    WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row_log)

                Catch ex As Exception
                    ' Only the insert above or the log add can throw here. With the flag at 1 the
                    ' failure is stored with response_id '0' and an empty request_str.
                    Dim row_log As String() = New String() {sale_id, "ERROR", ex.Message}
                    WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row_log)
                    If ds_userinfo.Tables(0).Rows(0)("sales_reinvoicing") = 1 Then
                        Dim query2 As New MySqlCommand
                        order_ref = lrow.Cells("reference_order_number").Value
                        query2.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) 
                                                        VALUES (@sale_order_id,@reference_order_number,'OT','0','',@response_str, NOW())"
                        query2.Parameters.AddWithValue("@sale_order_id", sale_id)
                        query2.Parameters.AddWithValue("@reference_order_number", order_ref)
                        query2.Parameters.AddWithValue("@response_str", ex.Message)
                        _InsertUpdateData(query2)
                    End If
                End Try
            End If
        Next
    End Sub


    ''' <summary>
    ''' Asks for an .xls or .xlsx file, settles on a sheet number and hands both to
    ''' `clsImportaExcel.ImportaExcel`. Any exception is shown in a message box.
    ''' </summary>
    Private Sub cmdImportarExcel_Click(sender As Object, e As EventArgs) Handles cmdImportarExcel.Click
        Try
            Dim openDialog As New OpenFileDialog
            openDialog.Title = "Seleccione el archivo Excel a importar"
            openDialog.Filter = "Archivos de Excel (*.xls, *.xlsx)|*.xls;*.xlsx"
            Dim result As DialogResult = openDialog.ShowDialog()

            If result = Windows.Forms.DialogResult.OK Then
                Dim clsEx As New clsImportaExcel
                ' The value returned by `VerificaExcel` is stored in a Byte. When it is above 1
                ' the user is asked which sheet to use; otherwise it is passed on as is.
                Dim hoja As Byte = clsEx.VerificaExcel(openDialog.FileName)
                If hoja > 1 Then
                    ' The typed text is converted to Byte on assignment. Non-numeric text, an
                    ' empty reply from Cancel, or a number outside 0–255 throws, and the Catch
                    ' below reports it.
                    hoja = InputBox("Este archivo tiene mas de una hoja. Seleccione la hoja que desea importar.", "Archivo con varias hojas", 1)
                End If
                ' The import runs only after a file was chosen with OK; closing the dialog any
                ' other way does nothing and shows no message.
                clsEx.ImportaExcel(openDialog.FileName, hoja)

                RadMessageBox.Show("Archivo importado correctamente.", "Archivo importado", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Info)
            End If
        Catch ex As Exception
            RadMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)
            Exit Sub
        End Try
    End Sub

End Class
