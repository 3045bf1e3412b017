Imports System.Globalization
Imports MerchantBLLWPF.Modelos
Imports MySqlConnector

Public Class NC_XMONTO
    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub

    Private Sub NC_XMONTO_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub


    ''' <summary>
    ''' Looks up the sale order of the ticked grid row with SP_CONTAR_FACT_SIIGO. It returns
    ''' True only when the count is above zero. When the invoice is not found or a MySqlException
    ''' occurs, it shows a message and returns False.
    ''' </summary>
    Public Function ValidarFacturaExistente() As Boolean
        Dim Query As New clsConexion.DataAccessLayer
        Dim conexion As New clsConexion.DataAccessLayer()
        Dim connection As MySqlConnection = conexion.ObtenerConexion()
        Dim SALE As String = ""
        Dim sale_order_id = ""
        ' Only a ticked row sets SALE, so the value sent is the ticked row's. With no ticked
        ' row, the initial value is sent.
        For Each row As DataGridViewRow In BitacoraFacturacionListo.DataGridView1.Rows
            If Not row.IsNewRow AndAlso row.Cells("chk").Value IsNot Nothing AndAlso row.Cells("chk").Value.ToString().Trim().Equals("True", StringComparison.OrdinalIgnoreCase) Then
                sale_order_id = row.Cells("sale_order_id").Value
                SALE = sale_order_id.ToString()
            End If
        Next

        Try
            connection.Open()

            Using command As New MySqlCommand("SP_CONTAR_FACT_SIIGO", connection)
                command.CommandType = CommandType.StoredProcedure

                command.Parameters.AddWithValue("@SALE_ORDER_ID_", SALE)

                ' A null scalar converts to 0 and counts as not found. A DBNull throws an
                ' InvalidCastException, which this Catch does not take, so Validar reports it
                ' instead.
                Dim result As Integer = Convert.ToInt32(command.ExecuteScalar())
                If result > 0 Then
                    Return True
                Else
                    MessageBox.Show("Factura no encontrada. No puedes generar una nota de crédito sin una factura válida.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End Using
        Catch ex As MySqlException
            MessageBox.Show("Error al verificar la factura: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' This also runs after Return True, so the connection is closed on every path.
            connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns (0, 0) both on error and when the procedure gives no row, so zeros do not prove the
    ''' order has no documents.
    ''' </summary>
    Public Function ValidarFactura(ByVal sale_order_id As String) As (totalFacturas As Integer, totalNotasCredito As Integer)
        Dim conexion As New clsConexion.DataAccessLayer()
        Dim connection As MySqlConnection = conexion.ObtenerConexion()
        Dim totalFacturas As Integer = 0
        Dim totalNotasCredito As Integer = 0

        Try
            connection.Open()

            Using command As New MySqlCommand("SP_CONTAR_DOCUMENTOS_SIIGO", connection)
                command.CommandType = CommandType.StoredProcedure

                command.Parameters.AddWithValue("@SALE_ORDER_ID_", sale_order_id)

                Using reader As MySqlDataReader = command.ExecuteReader()
                    If reader.Read() Then
                        totalFacturas = Convert.ToInt32(reader("total_facturas"))
                        totalNotasCredito = Convert.ToInt32(reader("total_notas_credito"))
                    End If
                End Using
            End Using

        Catch ex As MySqlException
            MessageBox.Show("Error al obtener los documentos: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            connection.Close()
        End Try

        Return (totalFacturas, totalNotasCredito)
    End Function

    ''' <summary>
    ''' Returns -1 on any rejection or error. On success it sets the shared flag, hides the form and
    ''' returns 0, the default Integer value.
    ''' </summary>
    Public Function Validar() As Integer
        Dim totalSelecciones As Integer = 0
        Dim idSeleccionado As Integer = -1
        Dim totalSeleccionado As Decimal = 0

        Try
            ' 1) Validar monto
            Dim monto As Decimal
            ' Parsing uses the current culture, so separators follow the machine settings:
            ' "1.234,56" under a comma-decimal culture is 1234.56.
            If Not Decimal.TryParse(TextBoxMonto.Text, NumberStyles.Number, Globalization.CultureInfo.CurrentCulture, monto) Then
                MessageBox.Show("Monto inválido. Verifica el formato.", "Validación", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return -1
            End If
            If monto <= 0D Then
                MessageBox.Show("El monto debe ser mayor a 0.", "Validación", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return -1
            End If

            ' 2) Recorrer el grid de productos (BitacoraFacturacionListo.DataGridView1)
            '    tomando solo filas con chk=True y sumando Price
            For Each row As DataGridViewRow In BitacoraFacturacionListo.DataGridView1.Rows
                If row.IsNewRow Then Continue For

                Dim isOn As Boolean = False
                ' A null or non-boolean cell value leaves isOn False, so the row is not counted.
                If row.Cells("chk").Value IsNot Nothing Then
                    Boolean.TryParse(row.Cells("chk").Value.ToString(), isOn)
                End If
                If isOn Then
                    totalSelecciones += 1

                    ' suma los precios marcados
                    Dim pObj = row.Cells("Price").Value
                    Dim precio As Decimal
                    ' A selected row whose Price is missing or unparseable still counts as a
                    ' selection but adds 0, so any positive amount then exceeds the cap.
                    If pObj IsNot Nothing AndAlso Decimal.TryParse(pObj.ToString(), NumberStyles.Number, Globalization.CultureInfo.CurrentCulture, precio) Then
                        totalSeleccionado += precio
                    End If
                End If
            Next

            ' 3) Reglas de selección (debe haber solo 1 razón)
            If totalSelecciones = 0 Then
                MessageBox.Show("Por favor, selecciona una Razón.", "Validación", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return -1
            ElseIf totalSelecciones > 1 Then
                MessageBox.Show("Solo puedes seleccionar una Razón.", "Validación", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return -1
            End If

            ' 4) Tope: el monto no puede exceder el total
            If monto > totalSeleccionado Then
                ' An equal amount is allowed: 120 against a selected price of 120 passes, while
                ' 120.01 is rejected.
                MessageBox.Show($"El monto ({monto:N2}) no puede superar el total seleccionado ({totalSeleccionado:N2}).", "Tope excedido", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return -1
            End If

            ' 5) Validar existencia de factura en BD
            If Not ValidarFacturaExistente() Then
                ' This check runs last, so the database is queried only after the input checks
                ' pass. A failure here follows the message already shown inside
                ' ValidarFacturaExistente.
                MessageBox.Show("Factura existente no válida.", "Validación", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return -1
            End If

            Dim nuevaBitacora As New BitacoraFacturacionListo
            BitacoraFacturacionListo.cat_nota_credito = True
            ' Ends the dialog as Hide does on Windows (under Mono, Hide leaves the screens behind it disabled); the
            ' instance stays undisposed for the caller to read the amount.
            Me.DialogResult = DialogResult.Cancel

        Catch ex As Exception
            MessageBox.Show("Ocurrió un error: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End Try
    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The result of Validar is not used; all feedback comes from its message boxes.
        Validar()
    End Sub

End Class
