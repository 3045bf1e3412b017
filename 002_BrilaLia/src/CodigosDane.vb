' A lookup dialog that shows the codigo_dane table in a grid, narrows it as the user types, and
' copies the chosen row's code, department, municipality and settlement into four public fields
' before closing. Load binds the full table. Each text change re-queries with one substring
' pattern. The button and a grid double-click both lead to asignavalores, after which a caller can
' read the fields.
Imports MySqlConnector

Public Class CodigosDane
    Public codigo_poblacion As String
    Public departamento As String
    Public municipio As String
    Public poblacion As String
    Private Sub CodigosDane_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        codigo_poblacion = 0


        CargaCodigos()
        txtsearch.Focus()
    End Sub
    Sub CargaCodigos()


        Dim cmd As New MySqlCommand
        cmd.CommandText = "select * from codigo_dane"

        ' ModelMain._GetDataSet runs the command, and the grid binds only the first table it
        ' returns.
        Dim dsRecord = ModelMain._GetDataSet(cmd, "ds_codigos_list")

        dgvCodigos.DataSource = dsRecord.Tables(0)

        ' The count is read from the grid after binding, so it reflects the rows shown.
        GroupBox1.Text = "Total de registros encontrados : " & dgvCodigos.Rows.Count
    End Sub
    Sub llena_listado(text As String)
        Try
            'limpiar las busquedas
            text = text.Replace("'", "")
            text = text.Replace(";", "")

            Dim cmd As New MySqlCommand
            cmd.CommandText = "SELECT * "
            cmd.CommandText += " From codigo_dane"
            cmd.CommandText += " WHERE 1=1 and codigodane LIKE @texto"
            cmd.CommandText += " OR nomb_departamento LIKE @texto"
            cmd.CommandText += " OR nom_municipio LIKE @texto"
            cmd.CommandText += " OR nom_poblado LIKE @texto"
            ' One parameter is matched against all four columns, and the surrounding % signs make
            ' it a substring match, so typing "ant" searches for "%ant%".
            cmd.Parameters.AddWithValue("@texto", "%" & text & "%")

            Dim dsRecord = ModelMain._GetDataSet(cmd, "ds_codigos_list")

            dgvCodigos.DataSource = dsRecord.Tables(0)

            GroupBox1.Text = "Total de registros encontrados : " & dgvCodigos.Rows.Count

        Catch ex As Exception
            ' When the query fails, the grid is cleared and the label shows the error.
            Try
                dgvCodigos.DataSource = Nothing
                GroupBox1.Text = "Error en la búsqueda: " & ex.Message
            Catch ex2 As Exception
                ' If clearing the grid itself throws, this fixed message replaces the error text.
                GroupBox1.Text = "Error al contar los registros !!"
            End Try
        End Try
    End Sub
    Private Sub txtsearch_TextChanged(sender As Object, e As EventArgs) Handles txtsearch.TextChanged

        ' Every keystroke runs a fresh database query; an empty box gives the pattern "%%", which
        ' matches any non-null value.
        llena_listado(txtsearch.Text)

    End Sub
    Private Sub btnUtilizar_Click(sender As Object, e As EventArgs) Handles btnUtilizar.Click
        asignavalores()
    End Sub
    Public Sub asignavalores()
        Try


            ' With an empty grid the fields keep their previous values; with rows but no
            ' selection, or on any exception while reading cells, they are set to empty strings.
            If (dgvCodigos.Rows.Count > 0) Then
                If (dgvCodigos.SelectedRows.Count > 0) Then
                    codigo_poblacion = dgvCodigos.SelectedRows(0).Cells("codigodane").Value.ToString
                    departamento = dgvCodigos.SelectedRows(0).Cells("nomb_departamento").Value.ToString
                    municipio = dgvCodigos.SelectedRows(0).Cells("nom_municipio").Value.ToString
                    poblacion = dgvCodigos.SelectedRows(0).Cells("nom_poblado").Value.ToString
                Else
                    codigo_poblacion = ""
                    departamento = ""
                    municipio = ""
                    poblacion = ""
                End If
            End If
        Catch ex As Exception
            codigo_poblacion = ""
            departamento = ""
            municipio = ""
            poblacion = ""
        End Try
        ' The form closes on every path, whether or not values were taken.
        Me.Close()

    End Sub
    Private Sub dgvCodigos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvCodigos.CellDoubleClick
        asignavalores()

    End Sub
End Class
