Imports ClosedXML.Excel
Imports MerchantBLLWPF.Modelos
Imports MySqlConnector
Imports Telerik.WinControls

' Handlers of the screen's "Env. Exc. AF", "Enviar Listo" and "Excel Listo" buttons, which the designer declares
' and no code joined.
Partial Public Class BitacoraVentasCS
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>Sends the invoice lines of a workbook sheet to AutoFactura (clsImportaExcel.EnviaAF).</summary>
    Private Sub cmdImportarAF_Click(sender As Object, e As EventArgs) Handles cmdImportarAF.Click
        ' Any exception from the file dialog, the sheet check or the send is caught and shown as a
        ' message, so the success message appears only after EnviaAF returns.
        Try
            Dim ofd As New OpenFileDialog With {.Title = "Seleccione el archivo Excel a importar", .Filter = "Archivos de Excel (*.xls, *.xlsx)|*.xls;*.xlsx"}
            If ofd.ShowDialog() <> DialogResult.OK Then Exit Sub
            Dim cls_excel As New clsImportaExcel
            ' Only a result above 1 makes the code ask which sheet to import; otherwise that
            ' result is passed straight to EnviaAF.
            Dim hoja As Byte = cls_excel.VerificaExcel(ofd.FileName)
            If hoja > 1 Then
                ' The typed text is converted implicitly to Byte, so text that is not a number, a
                ' value above 255 or an empty reply from Cancel throws and ends in the Catch.
                hoja = InputBox("Este archivo tiene mas de una hoja. Seleccione la hoja que desea importar.", "Archivo con varias hojas", 1)
            End If
            cls_excel.EnviaAF(ofd.FileName, hoja)
            RadMessageBox.Show("Archivo enviado a AF correctamente.", "Archivo enviado", MessageBoxButtons.OK, RadMessageIcon.Info)
        Catch ex As Exception
            RadMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
        End Try
    End Sub

    ''' <summary>Marks the ticked lines as sent to Listo, one record per line (NoConsolidado_LISTO).</summary>
    Private Sub BtnEnviarListo_Click(sender As Object, e As EventArgs) Handles BtnEnviarListo.Click
        ' Answering No exits before any database call is made.
        If RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo en MERCHANT, desea continuar?", "Aviso", MessageBoxButtons.YesNo, RadMessageIcon.Question) = DialogResult.No Then Exit Sub
        ' The endpoint value is read with this command, and that value and the same command object
        ' are then both handed to NoConsolidado_LISTO.
        Dim cmd As New MySqlCommand("SELECT value FROM m_configuration WHERE name = 'ENDPOINT_MERCADOTAUTOFACTURA';")
        NoConsolidado_LISTO(_execScalar(cmd), cmd)
        ' This handler has no Try, so the message and the log form show only when both calls above
        ' return without throwing.
        RadMessageBox.Show("Proceso Termino con Exito.", "Aviso", MessageBoxButtons.OK, RadMessageIcon.Info)
        WarehouseDeliveryOrderListLog.Show()
    End Sub

    ''' <summary>Writes the ticked lines (visible columns) to C:\MerchantExportCOL\Listo_yyyyMMdd_HHmmss.xlsx.</summary>
    Private Sub btnExportarListo_Click(sender As Object, e As EventArgs) Handles btnExportarListo.Click
        ' A row counts only when its chk cell converts to True. A Nothing value becomes False, and
        ' the grid's new-row placeholder is skipped.
        Dim filas = DataGridView1.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow AndAlso Convert.ToBoolean(If(r.Cells("chk").Value, False))).ToList()
        If filas.Count = 0 Then
            RadMessageBox.Show("No hay lineas seleccionadas.", "Aviso", MessageBoxButtons.OK, RadMessageIcon.Info)
            Exit Sub
        End If
        ' Hidden columns and the checkbox are left out, and the rest keep their order in the
        ' column collection.
        Dim columnas = DataGridView1.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible AndAlso c.Name <> "chk").ToList()
        Dim carpeta = "C:\MerchantExportCOL"
        IO.Directory.CreateDirectory(carpeta)
        Dim archivo = IO.Path.Combine(carpeta, $"Listo_{Now:yyyyMMdd_HHmmss}.xlsx")
        Using wb As New XLWorkbook()
            Dim hoja = wb.Worksheets.Add("Listo")
            ' Row 1 holds column names, not header texts, so grid row f goes to sheet row f + 2.
            ' For example, the first ticked row lands on row 2.
            For c = 0 To columnas.Count - 1
                hoja.Cell(1, c + 1).Value = columnas(c).Name
                For f = 0 To filas.Count - 1
                    ' Convert.ToString writes every value as text, and a Nothing value becomes an
                    ' empty cell.
                    hoja.Cell(f + 2, c + 1).Value = Convert.ToString(filas(f).Cells(columnas(c).Index).Value)
                Next
            Next
            wb.SaveAs(archivo)
        End Using
        RadMessageBox.Show("Se exporto correctamente: " & archivo, "Excel Listo", MessageBoxButtons.OK, RadMessageIcon.Info)
    End Sub

End Class
