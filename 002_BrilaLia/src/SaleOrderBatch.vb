Imports System.IO
Imports ClosedXML.Excel
Imports MySqlConnector

''' <summary>
''' Creates sale orders in bulk from a CSV (","/";") or Excel file whose first row names the
''' columns below; the lines of one order share its referencia. Each order is created as
''' SaleOrderFormfrm creates one; the rows of an order that can't be created say why in "resultado".
''' </summary>
Public Class SaleOrderBatch
    ''' <summary>
    ''' Every name here must appear in the file's header row, in any order and in any letter case,
    ''' because the header is lowercased before matching. Extra file columns are dropped. Filas
    ''' takes its columns in this order.
    ''' </summary>
    Public Shared ReadOnly Columnas As String() = {"referencia", "cliente_id", "tipo_id", "paqueteria_id", "destinatario", "apellido", "cedula", "direccion",
        "barrio", "ciudad", "departamento", "codigo_dane", "telefono", "email", "costo_envio", "sku", "cantidad", "precio", "comentarios"}
    ''' <summary>
    ''' Nothing until a file loads, and Button2 does nothing while it is. The grid is bound to this
    ''' same table, so the results written by _CreateOrders show up in the grid.
    ''' </summary>
    Public Filas As DataTable

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Using dlg As New OpenFileDialog With {.Filter = "Archivos CSV o Excel (*.csv;*.txt;*.xlsx)|*.csv;*.txt;*.xlsx", .Title = "Carga Masiva OV"}
            If dlg.ShowDialog = DialogResult.OK Then
                Try
                    ' Both errors (empty file, missing columns) are thrown before Filas is
                    ' replaced, so a rejected file leaves the previous table loaded.
                    _LoadFile(dlg.FileName)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
                End Try
            End If
        End Using
    End Sub

    ''' <summary>Reads the file into Filas (text columns named as Columnas plus "resultado") and shows it.</summary>
    Public Sub _LoadFile(path As String)
        Dim rows As New List(Of String())
        If path.EndsWith(".xlsx", StringComparison.OrdinalIgnoreCase) Then
            Using wb As New XLWorkbook(path)
                ' Only the first worksheet is read. RowsUsed skips empty rows, and each row runs
                ' up to its own last used cell. GetFormattedString returns numbers as they are
                ' displayed.
                For Each r In wb.Worksheet(1).RowsUsed()
                    rows.Add(Enumerable.Range(1, r.LastCellUsed().Address.ColumnNumber).Select(Function(i) r.Cell(i).GetFormattedString().Trim).ToArray)
                Next
            End Using
        Else
            ' The separator is chosen from the first non-blank line only. For example,
            ' "referencia;cliente_id" selects ";" for the whole file. Double quotes are only
            ' trimmed from each field's ends. They are not parsed, so a separator inside quotes
            ' still splits the field.
            Dim lines = File.ReadAllLines(path).Where(Function(l) l.Trim <> "").ToList
            Dim sep As Char = If(lines.Count > 0 AndAlso lines(0).Contains(";"), ";"c, ","c)
            rows = lines.Select(Function(l) l.Split(sep).Select(Function(x) x.Trim.Trim(""""c)).ToArray).ToList
        End If
        If rows.Count = 0 Then Throw New Exception("El archivo esta vacio.")
        ' If a header name is repeated, IndexOf maps the column to its first occurrence.
        Dim head = rows(0).Select(Function(h) h.ToLower).ToList
        Dim faltan = Columnas.Where(Function(c) Not head.Contains(c)).ToList
        If faltan.Count > 0 Then Throw New Exception("Faltan columnas en el archivo: " & String.Join(", ", faltan))
        Filas = New DataTable
        For Each c In Columnas
            Filas.Columns.Add(c)
        Next
        Filas.Columns.Add("resultado")
        For Each r In rows.Skip(1)
            ' Values are placed by header position. For example, with the header
            ' "sku,referencia,...", referencia is r(1). A short row gets "" for the columns it
            ' lacks. "resultado" receives no value, so it stays DBNull.
            Filas.Rows.Add(Columnas.Select(Function(c) If(head.IndexOf(c) < r.Length, r(head.IndexOf(c)), "")).Cast(Of Object).ToArray)
        Next
        FileTxt.Text = path
        DataGridView1.DataSource = Filas
        ' The count excludes the header row.
        GroupBox2.Text = "Resultado: " & Filas.Rows.Count & " registros"
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If Filas Is Nothing Then Return
        Dim n As Integer = _CreateOrders()
        ' This counts rows, not orders. It also includes error rows left by earlier runs on the
        ' same table.
        MsgBox("Ordenes creadas: " & n & vbNewLine & "Filas con error: " & Filas.Select("resultado LIKE 'Error*'").Length, MsgBoxStyle.Information, "Carga Masiva OV")
    End Sub

    ''' <summary>Creates one order per referencia whose rows are all valid; returns how many were created.</summary>
    Public Function _CreateOrders() As Integer
        Dim creadas As Integer = 0
        ' Only rows with an empty resultado are taken, so running again skips rows already created
        ' or failed. Rows are grouped by referencia wherever they sit in the file.
        For Each orden In Filas.Rows.Cast(Of DataRow).Where(Function(r) IsDBNull(r("resultado")) OrElse r("resultado") = "").GroupBy(Function(r) r("referencia").ToString)
            Dim lineas As New List(Of Object())  ' product_id, cantidad, precio, costo
            For Each r In orden
                ' Every row is validated, even after one fails, so each bad row gets its own
                ' reason.
                Dim err As String = _Validate(r, lineas)
                If err <> "" Then r("resultado") = "Error: " & err
            Next
            ' Orders are all-or-nothing. One bad line marks the remaining lines and skips the
            ' order.
            If orden.Any(Function(r) Not IsDBNull(r("resultado")) AndAlso r("resultado").ToString.StartsWith("Error")) Then
                For Each r In orden.Where(Function(x) IsDBNull(x("resultado")) OrElse x("resultado") = "")
                    r("resultado") = "Error: otra linea de la orden tiene error"
                Next
                Continue For
            End If
            Try
                Dim h As DataRow = orden.First
                Dim price As Decimal = lineas.Sum(Function(l) CDec(l(1)) * CDec(l(2)))
                Dim cost As Decimal = lineas.Sum(Function(l) CDec(l(1)) * CDec(l(3)))
                ' Header fields come from the first row of the group only. The same columns on
                ' later rows are ignored. Val turns a non-numeric costo_envio into 0.
                Dim id As Integer = _addSaleOrderHeader(CInt(h("cliente_id")), CInt(h("tipo_id")), 1, 1, CInt(h("paqueteria_id")), price, price / 1.16, cost, cost / 1.16,
                    h("destinatario"), h("direccion"), "", h("ciudad"), h("codigo_dane"), h("telefono"), h("email"), Val(h("costo_envio")).ToString, h("comentarios"),
                    h("referencia"), 0, 1, h("referencia"), "CO", h("departamento"), h("cedula"), h("barrio"), "31", h("apellido"), "", "")
                For Each l In lineas
                    ' The unit prices are passed both as given and divided by 1.16. For example,
                    ' 58 becomes 50.
                    _addSaleOrderDetail(id, l(0).ToString, l(1).ToString, l(2).ToString, CStr(CDbl(l(2)) / 1.16), l(3).ToString, CStr(CDbl(l(3)) / 1.16), 1, "---")
                Next
                For Each r In orden
                    r("resultado") = "Creada OV " & id
                Next
                creadas += 1
            Catch ex As Exception
                ' The exception message is written to every row of the order, and the loop goes on
                ' with the next referencia.
                For Each r In orden
                    r("resultado") = "Error: " & ex.Message
                Next
            End Try
        Next
        Return creadas
    End Function

    ''' <summary>Checks one file row as SaleOrderFormfrm checks its form; adds its line to lineas when valid, else returns why not.</summary>
    Private Function _Validate(r As DataRow, lineas As List(Of Object())) As String
        Dim n As Integer, q As Integer, p As Decimal
        ' DBNull gives "" through ToString, so an empty cell fails these length checks.
        If Len(r("referencia").ToString) < 4 Then Return "referencia de al menos 4 caracteres"
        If Len(r("cedula").ToString) < 4 Then Return "cedula de al menos 4 caracteres"
        If Len(r("destinatario").ToString) <= 4 Then Return "nombre del destinatario de al menos 5 caracteres"
        ' The parsed value is discarded. These checks only test that the text is an integer.
        For Each c In {"cliente_id", "tipo_id", "paqueteria_id"}
            If Not Integer.TryParse(r(c).ToString, n) Then Return c & " no es numerico"
        Next
        If Not Integer.TryParse(r("cantidad").ToString, q) OrElse q <= 0 Then Return "cantidad invalida"
        If Not Decimal.TryParse(r("precio").ToString, p) OrElse p <= 0 Then Return "precio invalido"
        ' This query runs once per row, so an order with three lines checks its referencia three
        ' times.
        Dim cmd As New MySqlCommand("SELECT COUNT(*) FROM sale_order_header WHERE reference_order_number = @ref")
        cmd.Parameters.AddWithValue("@ref", r("referencia").ToString)
        If CInt(_execScalar(cmd)) > 0 Then Return "la referencia ya tiene orden de venta"
        ' Only active products match. If several match, the first row returned is used.
        cmd = New MySqlCommand("SELECT product_id, cost_tax_inc FROM product WHERE seller_sku = @sku AND active = 1")
        cmd.Parameters.AddWithValue("@sku", r("sku").ToString)
        Dim dt As DataTable = _GetDataTable(cmd)
        If dt Is Nothing OrElse dt.Rows.Count = 0 Then Return "sku " & r("sku").ToString & " no existe"
        ' The entry order is product_id, cantidad, precio, cost. This is the layout _CreateOrders
        ' indexes as l(0) to l(3). A null cost becomes 0.
        lineas.Add({dt.Rows(0)("product_id"), q, p, If(IsDBNull(dt.Rows(0)("cost_tax_inc")), 0D, CDec(dt.Rows(0)("cost_tax_inc")))})
        Return ""
    End Function
End Class
