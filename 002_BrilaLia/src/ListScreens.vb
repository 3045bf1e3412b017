Imports System.IO
Imports MySqlConnector

''' <summary>
''' What the menu's plain list screens share: a grid filled from a query with a "chk" selection
''' column first, the Todos/Ninguno links, and the export of the checked rows as BitacoraVentas does.
''' </summary>
Module ListScreens
    ''' <summary>Fills the grid with the rows of cmd; the caption of box shows how many there are.</summary>
    Public Function _FillList(grid As DataGridView, box As GroupBox, cmd As MySqlCommand) As DataTable
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."
        grid.DataSource = Nothing
        grid.Columns.Clear()
        Dim dt As DataTable = ModelMain._GetDataTable(cmd)
        If dt Is Nothing Then
            MsgBox("Ocurrio un error en la consulta.", MsgBoxStyle.Critical, "Error")
            Return Nothing
        End If
        grid.Columns.Add(New DataGridViewCheckBoxColumn With {.Name = "chk", .HeaderText = "", .Width = 25})
        grid.DataSource = dt
        For Each c As DataGridViewColumn In grid.Columns
            c.ReadOnly = c.Name <> "chk"
        Next
        box.Text = "Resultado: " & dt.Rows.Count & " registros"
        MDIParent1.MDIMessage_lbl.Text = "..."
        If dt.Rows.Count = 0 Then MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
        Return dt
    End Function

    Public Sub _CheckAll(grid As DataGridView, value As Boolean)
        For Each r As DataGridViewRow In grid.Rows
            r.Cells("chk").Value = value
        Next
    End Sub

    ''' <summary>
    ''' Writes the checked rows, ";"-separated with a header line, to C:\MerchantExportCOL\name_yyyyMMddHHmmss.txt
    ''' and returns the file's path.
    ''' </summary>
    Public Function _ExportChecked(grid As DataGridView, name As String) As String
        Dim folder As String = "C:\MerchantExportCOL"
        If Not Directory.Exists(folder) Then Directory.CreateDirectory(folder)
        Dim d As Date = Date.Now
        Dim file As String = folder & "\" & name & "_" & d.ToString("yyyyMMddHHmmss") & ".txt"
        Dim cols = grid.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible AndAlso c.Name <> "chk").ToList
        Using w As New StreamWriter(file)
            w.WriteLine(String.Join(";", cols.Select(Function(c) c.Name)))
            For Each r As DataGridViewRow In grid.Rows
                If r.Cells("chk").Value = True Then
                    w.WriteLine(String.Join(";", cols.Select(Function(c) If(IsDBNull(r.Cells(c.Index).Value) OrElse r.Cells(c.Index).Value Is Nothing, "NA",
                        r.Cells(c.Index).Value.ToString.Replace(vbCr, "").Replace(vbLf, "").Replace(";", "")))))
                End If
            Next
        End Using
        MsgBox("Se exporto correctamente: " & file)
        Return file
    End Function
End Module
