' Runs a refund request for one sale order. A search by order number fills read-only order fields
' from the first matching detail row, and BtnCrear then opens the refund group. The devolution and
' reimbursement combos fill in the amount, piece count and payment fields. BtnGuardar validates
' these fields, refuses an order that already has a refund row, and inserts one row into
' sale_order_refunds. Both saving and Button2 return the form to an empty search, and Limpiar
' resets only the refund inputs.
Imports MySqlConnector
Public Class Reembolsos1
    ''' <summary>
    ''' Last refund amount computed from pieces times unit price; it is recalculated by the
    ''' devolution combo and the pieces dropdown before being shown formatted in TxtCantidadDev.
    ''' </summary>
    Public numero As Decimal
    Public bank_id As Integer
    ''' <summary>
    ''' Looks up the order typed in SearchTxt, joining header, detail and product, with the platform
    ''' name and NIT read through subselects. Only row 0 is shown, so an order with several detail
    ''' lines displays its first product, quantity and price.
    ''' </summary>
    Private Sub Btnbuscar_Click(sender As Object, e As EventArgs) Handles Btnbuscar.Click
        Try
            Dim SQL As New MySqlCommand
            SQL.CommandText = "SELECT H.date_add, (SELECT customer_name FROM customer WHERE customer_id=H.customer_id) AS Plataforma,
                                (SELECT customer_identification FROM tbl_Siigo_Request WHERE sale_order_id= H.sale_order_id  ) AS NIT,
                                H.shipping_recipient, 
                                P.product_name,
                                D.quantity,
                                D.unit_price_tax_inc 
                                FROM sale_order_header H 
                                JOIN sale_order_detail D on H.sale_order_id = D.sale_order_id 
                                LEFT JOIN  tbl_Siigo_Request TS 
                                ON H.sale_order_id = TS.sale_order_id
                                JOIN product P ON D.product_id = P.product_id WHERE H.sale_order_id = @pedido"
            SQL.Parameters.AddWithValue("@pedido", SearchTxt.Text)
            Dim DT As DataTable = _GetDataTable(SQL)
            Dim Count As Integer
            If IsNothing(DT) OrElse DT.Rows.Count = 0 Then
                Count = 0
                MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
                Exit Sub
            Else
                Count = DT.Rows.Count
            End If
            ' TxtPedido is copied only after a non-empty result, and BtnCrear and BtnGuardar both
            ' test it to know an order is loaded.
            TxtPedido.Text = SearchTxt.Text

            TxtFechaVta.Text = DT.Rows(0).Item("date_add").ToString
            TxtPlataforma.Text = DT.Rows(0).Item("Plataforma").ToString
            TxtCliente.Text = DT.Rows(0).Item("shipping_recipient").ToString
            TxtProducto.Text = DT.Rows(0).Item("product_name").ToString
            TxtCantidad.Text = DT.Rows(0).Item("quantity").ToString
            TxtPrecio.Text = DT.Rows(0).Item("unit_price_tax_inc").ToString
            TxtNit.Text = DT.Rows(0).Item("NIT").ToString
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The refund group can only be opened once a search has filled TxtPedido, and it always starts
    ''' from cleared inputs.
    ''' </summary>
    Private Sub BtnCrear_Click(sender As Object, e As EventArgs) Handles BtnCrear.Click
        If TxtPedido.Text <> "" Then
            GroupReembolso.Enabled = True
            Limpiar()

        End If
    End Sub

    ''' <summary>
    ''' Resets the refund inputs but leaves the order fields filled by the search, so cancelling or
    ''' reopening keeps the loaded order.
    ''' </summary>
    Private Sub Limpiar()
        TxtCantidadDev.Text = ""
        ' Mono's Clear keeps the selected index: selecting later reads past the new items
        DwCantidadDevolver.SelectedIndex = -1
        DwCantidadDevolver.Items.Clear()
        CmbReembolso.SelectedIndex = -1
        CmbDevolucion.SelectedIndex = -1
        TxtObservaciones.Text = ""
        TexCuentaBancaria.Text = ""
        TexNombre.Text = ""
        TexRut.Text = ""
        CmbTipoCuenta.SelectedIndex = -1
        CmbBanco.SelectedIndex = -1
        ' Assigning Nothing to an Integer field sets it to 0.
        bank_id = Nothing
    End Sub


    Private Sub BtnCancelar_Click(sender As Object, e As EventArgs) Handles BtnCancelar.Click
        GroupReembolso.Enabled = False
        Limpiar()
    End Sub

    Private Sub Reembolsos1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FechaBusqueda.Value = Now
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        TxtFechaVta.Text = ""
        TxtPlataforma.Text = ""
        TxtCliente.Text = ""
        TxtProducto.Text = ""
        TxtCantidad.Text = ""
        TxtPrecio.Text = ""
        TxtPedido.Text = ""
        SearchTxt.Text = ""
        SearchTxt.Focus()
        GroupReembolso.Enabled = False

    End Sub



    ''' <summary>
    ''' Sets the refunded pieces and amount from the devolution type. Partial lists 1 to the ordered
    ''' quantity, and total takes the full quantity. Any other text frees TxtCantidadDev for a
    ''' manual amount, with pieces set to "0.00" so the numeric check on save still passes.
    ''' </summary>
    Private Sub CmbDevolucion_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles CmbDevolucion.SelectedIndexChanged
        If CmbDevolucion.Text = "P-PARCIAL" Then
            ' The string is compared as a number, so a partial refund needs more than one ordered
            ' piece. For example, quantity 3 fills the list with 1, 2 and 3.
            If TxtCantidad.Text > 1 Then
                TxtCantidadDev.Enabled = False
                TxtCantidadDev.Text = ""
                DwCantidadDevolver.SelectedIndex = -1
                DwCantidadDevolver.Items.Clear()
                For i As Integer = 1 To TxtCantidad.Text
                    DwCantidadDevolver.Items.Add(i)
                Next
                DwCantidadDevolver.SelectedItem = 1
                ' Starts from one piece. For example, with price 1500 the amount is 1 * 1500,
                ' shown as 1,500.00 with N2.
                numero = Decimal.Parse((DwCantidadDevolver.Text) * (TxtPrecio.Text), New System.Globalization.CultureInfo("es-MX"))
                TxtCantidadDev.Text = numero.ToString("N2")
            Else
                MsgBox("En este Pedido no se puede realizar Devolución Parcial")
            End If
        ElseIf CmbDevolucion.Text = "T-TOTAL" Then
            TxtCantidadDev.Enabled = False
            ' A total refund is quantity times price: 3 pieces at 1500 give 4500, and the pieces
            ' text is set to the whole quantity with the list emptied.
            numero = Decimal.Parse((TxtCantidad.Text) * (TxtPrecio.Text), New System.Globalization.CultureInfo("es-MX"))
            DwCantidadDevolver.SelectedIndex = -1
            DwCantidadDevolver.Items.Clear()
            DwCantidadDevolver.Text = TxtCantidad.Text
            TxtCantidadDev.Text = numero.ToString("N2")
        Else
            TxtCantidadDev.Enabled = True
            TxtCantidadDev.Text = ""
            DwCantidadDevolver.SelectedIndex = -1
            DwCantidadDevolver.Items.Clear()
            DwCantidadDevolver.Text = "0.00"
            TxtCantidadDev.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Cancels every keystroke other than a digit or backspace, so only digits can be typed into
    ''' the account number.
    ''' </summary>
    Private Sub TexCuentaBancaria_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TexCuentaBancaria.KeyPress

        If IsNumeric(e.KeyChar) = True Or CStr(e.KeyChar) = vbBack Then
        Else
            e.Handled = True
        End If

    End Sub

    Private Sub BtnGuardar_Click(sender As Object, e As EventArgs) Handles BtnGuardar.Click
        Try

            ' Removes the group separators that N2 formatting adds, so 1,500.00 becomes 1500.00
            ' before the IsNumeric and CDec checks read it.
            TxtCantidadDev.Text = TxtCantidadDev.Text.Replace(",", "")
            Dim cellular As String
            If TxtPedido.Text = "" Then
                MsgBox("Debe de buscar un pedido, para comenzar, el reembolso", MsgBoxStyle.Critical)
                SearchTxt.Focus()
                Exit Sub
            End If
            If CmbDevolucion.Text = "" Then
                MsgBox("Debe de selecionar un tipo de Devolución ", MsgBoxStyle.Critical)
                Exit Sub
            End If
            If Not IsNumeric(TxtCantidadDev.Text) Then
                MsgBox("La Cantidad a devolver es incorrecta ", MsgBoxStyle.Critical)
                TxtCantidadDev.Focus()
                Exit Sub
            End If
            If Not IsNumeric(DwCantidadDevolver.Text) Then
                MsgBox("La Cantidad de piezas a devolver es incorrecta ", MsgBoxStyle.Critical)
                Exit Sub
            End If
            If CmbReembolso.Text = "" Then
                MsgBox("Debe de selecionar un tipo de Reembolso ", MsgBoxStyle.Critical)
                Exit Sub
            End If
            If Not IsNumeric(TexCuentaBancaria.Text) Then
                MsgBox("La Clabe es incorrecta ", MsgBoxStyle.Critical)
                TexCuentaBancaria.Focus()
                Exit Sub
            End If
            If CmbBanco.Text = "" Then
                MsgBox("Debe de selecionar un Banco", MsgBoxStyle.Critical)
                Exit Sub
            End If
            If CmbTipoCuenta.Text.Trim = "" Then
                MsgBox("Debe de selecionar un tipo de Cuenta", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' The amount may not exceed quantity times price. For example, 3 pieces at 1500 allow
            ' at most 4500.
            If CDec(TxtCantidadDev.Text) > CDec(TxtCantidad.Text * TxtPrecio.Text) Then
                MsgBox("La cantidad a devolver no puede ser mayor a la cantidad del pedido", MsgBoxStyle.Critical)
                TxtCantidadDev.Focus()
                Exit Sub
            End If
            Dim SQL As New MySqlCommand
            ' A refund row already on file for the order stops the save.
            SQL.CommandText = "SELECT * FROM sale_order_refunds WHERE sale_order_id =  @pedido"
            SQL.Parameters.AddWithValue("@pedido", TxtPedido.Text)
            Dim DT As DataTable = _GetDataTable(SQL)
            ' Only one refund per order is allowed, whatever its status.
            If DT IsNot Nothing AndAlso DT.Rows.Count > 0 Then
                MsgBox("Ya existe un reembolso de este pedido, realizado anteriormente.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' Only uppercase accented vowels and Ñ are replaced in the displayed customer name;
            ' lowercase ones are left as they are.
            TxtCliente.Text = TxtCliente.Text.Replace("Ñ", "N")
            TxtCliente.Text = TxtCliente.Text.Replace("Á", "A")
            TxtCliente.Text = TxtCliente.Text.Replace("É", "E")
            TxtCliente.Text = TxtCliente.Text.Replace("Í", "I")
            TxtCliente.Text = TxtCliente.Text.Replace("Ó", "O")
            TxtCliente.Text = TxtCliente.Text.Replace("Ú", "U")


            ' The value stored in CLABE depends on the method. The account number is used for 04,
            ' the phone for 02 and 03, and the email text for 01.
            If CmbReembolso.Text = "04-Tranferencia" Then
                cellular = TexCuentaBancaria.Text
            ElseIf CmbReembolso.Text = "02-NEQUI" Or CmbReembolso.Text = "03-DAVIPLATA" Then

                cellular = TxtCelular.Text
            ElseIf CmbReembolso.Text = "01-MERCADO PAGO" Then
                cellular = TexCorreo.Text
            End If
            ' The same command is reused, so the @pedido parameter added for the duplicate check
            ' is still attached and feeds this INSERT. Factura is fixed to 'N/A', both dates use
            ' the server clock, and refund_status_id is always 6.
            SQL.CommandText = "INSERT INTO sale_order_refunds (sale_order_id,
									payment_id,
									TipoDevolucion,
									Total,
									CantidadDevolver,
									Observacion,
									Factura,
									FechaSolicitudDevolucion,
									FechaEntradaAlmacen, 
									NombreCliente,
									NotCiente,
									TipoCuenta,
									CLABE,
									bank_id,
									user_created,
									refund_status_id,
									vchCelular) 
                        VALUES (@pedido, @payment_id, @tipo_devolucion, @total, @cantidad_devolver, @observacion, 'N/A', NOW(), NOW(), @nombre, @rut, @tipo_cuenta, @clabe, @banco, @usuario, 6, @celular)"
            ' The combo codes are cut from the leading characters of the item text. For example,
            ' "04-Tranferencia" gives "04" and "P-PARCIAL" gives "P".
            SQL.Parameters.AddWithValue("@payment_id", CmbReembolso.Text.Substring(0, 2))
            SQL.Parameters.AddWithValue("@tipo_devolucion", CmbDevolucion.Text.Substring(0, 1))
            SQL.Parameters.AddWithValue("@total", TxtCantidadDev.Text)
            SQL.Parameters.AddWithValue("@cantidad_devolver", DwCantidadDevolver.Text)
            SQL.Parameters.AddWithValue("@observacion", TxtObservaciones.Text)
            SQL.Parameters.AddWithValue("@nombre", TexNombre.Text)
            SQL.Parameters.AddWithValue("@rut", TexRut.Text)
            ' "OT-Otro" gives "OT". The blank " " set for transfers is rejected by the Trim check
            ' above, so Substring never runs on it.
            SQL.Parameters.AddWithValue("@tipo_cuenta", CmbTipoCuenta.Text.Substring(0, 2).ToString)
            SQL.Parameters.AddWithValue("@clabe", cellular)
            ' The bank code is the first three characters after trimming; for example, "999-Sin
            ' Banco" gives "999".
            SQL.Parameters.AddWithValue("@banco", CmbBanco.Text.Trim.Substring(0, 3).ToString)
            ' The creating user is read from the label on the MDI parent form.
            SQL.Parameters.AddWithValue("@usuario", MDIParent1.UserID_lbl.Text)
            SQL.Parameters.AddWithValue("@celular", TxtCelular.Text)
            ' After the insert, the form returns to the empty search state, the same way Button2
            ' does.
            _InsertUpdateData(SQL)
            MsgBox("Guardado", MsgBoxStyle.Exclamation)
            Limpiar()
            TxtFechaVta.Text = ""
            TxtPlataforma.Text = ""
            TxtCliente.Text = ""
            TxtProducto.Text = ""
            TxtCantidad.Text = ""
            TxtPrecio.Text = ""
            TxtPedido.Text = ""
            SearchTxt.Text = ""
            SearchTxt.Focus()
            GroupReembolso.Enabled = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Sets the payment fields for each method. The fixed account, type and bank values put in for
    ''' 01, 02 and 03 are there so the save checks pass for those methods: the IsNumeric check on
    ''' the account number, the non-empty bank and type, and the code substrings. The 04 option
    ''' reopens these fields for input and hides the phone.
    ''' </summary>
    Private Sub CmbReembolso_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles CmbReembolso.SelectedIndexChanged
        If CmbReembolso.Text = "01-MERCADO PAGO" Then
            TexCorreo.Visible = True
            LabelCorreo.Visible = True
            TexCorreo.Text = ""
            TexCuentaBancaria.Text = "9999999999"
            TexCuentaBancaria.ReadOnly = True
            TexCuentaBancaria.Enabled = False
            CmbTipoCuenta.Text = "OT-Otro"
            CmbBanco.Text = "998-MercadoPago"
        ElseIf CmbReembolso.Text = "02-NEQUI" Or CmbReembolso.Text = "03-DAVIPLATA" Then
            TexCorreo.Visible = False
            LabelCorreo.Visible = False
            TexCorreo.Text = ""
            TexCuentaBancaria.Text = "9999999999"
            TexCuentaBancaria.ReadOnly = True
            TexCuentaBancaria.Enabled = False
            CmbTipoCuenta.Text = "OT-Otro"
            CmbTipoCuenta.Enabled = False
            CmbBanco.Text = "999-Sin Banco"
            CmbBanco.Enabled = False
            TxtCelular.Visible = True
            LbCelular.Visible = True
        ElseIf CmbReembolso.Text = "04-Tranferencia" Then
            TexCorreo.Visible = False
            LabelCorreo.Visible = False
            TexCorreo.Text = "9999999@gmail.com"
            TexCuentaBancaria.Text = ""
            TexCuentaBancaria.ReadOnly = False
            TexCuentaBancaria.Enabled = True
            CmbBanco.Enabled = True
            CmbBanco.Text = ""
            CmbTipoCuenta.Enabled = True
            CmbTipoCuenta.Text = " "
            TxtCelular.Visible = False
            LbCelular.Visible = False
            TxtCelular.Text = "99999999"
            CmbBanco.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Copies the searched customer name and NIT into the account holder fields, and clears them
    ''' when the box is unchecked.
    ''' </summary>
    Private Sub ChbNombre_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles ChbNombre.ToggleStateChanged
        If ChbNombre.Checked = True Then
            TexNombre.Text = TxtCliente.Text
            TexRut.Text = TxtNit.Text
        Else
            TexNombre.Text = ""
            TexRut.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Recalculates the amount whenever the selected piece count changes. The "----------" text is
    ''' skipped so the multiplication never receives that text.
    ''' </summary>
    Private Sub DwCantidadDevolver_SelectedItemChanged(sender As Object, e As EventArgs) Handles DwCantidadDevolver.SelectedItemChanged
        If DwCantidadDevolver.Text <> "----------" Then
            numero = Decimal.Parse((DwCantidadDevolver.Text) * (TxtPrecio.Text), New System.Globalization.CultureInfo("es-MX"))
            TxtCantidadDev.Text = numero.ToString("N2")
        End If
    End Sub

    Private Sub CmbTipoCuenta_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles CmbTipoCuenta.SelectedIndexChanged

    End Sub
End Class
