' Loads the credit-note reasons from CAT_MOTIVO_NOTACREDITO into a grid and puts a checkbox column
' in front of the data. Button1_Click then asks Validar for the ID_TIPO of a ticked row. When it
' gets one, it sets the shared BitacoraFacturacionListo.cat_nota_credito flag and closes the form.
Imports MerchantBLLWPF.Modelos
Imports MySqlConnector

Public Class NotaCredito
    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub NotaCredito_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CargarDatos()
    End Sub

    Private Sub CargarDatos()
        Dim Query As New clsConexion.DataAccessLayer
        Dim query_ As String = "SELECT ID_TIPO, VCHDES_RECHAZO FROM CAT_MOTIVO_NOTACREDITO"

        ' The Using block disposes the connection once the fill ends; Fill opens and closes the
        ' connection by itself.
        Using conn As MySqlConnection = Query.ObtenerConexion()
            Dim adapter As New MySqlDataAdapter(query_, conn)
            Dim dt As New DataTable()

            Try

                adapter.Fill(dt)
                DataGridView1.DataSource = dt


                Dim chkColumn As New DataGridViewCheckBoxColumn()
                chkColumn.HeaderText = ""
                chkColumn.Width = 20
                chkColumn.Name = "chk"
                ' Putting the checkbox first moves the bound columns to index 1 and 2, so the
                ' renames below rely on the order of the SELECT list.
                DataGridView1.Columns.Insert(0, chkColumn)


                ' Validar reads the cell by this name, Cells("ID_TIPO").
                DataGridView1.Columns(1).Name = "ID_TIPO"
                DataGridView1.Columns(1).HeaderText = "ID"
                DataGridView1.Columns(1).DataPropertyName = "ID_TIPO"
                DataGridView1.Columns(1).Width = 60
                DataGridView1.Columns(1).ReadOnly = True

                DataGridView1.Columns(2).Name = "VCHDES_RECHAZO"
                DataGridView1.Columns(2).HeaderText = "Descripcion"
                DataGridView1.Columns(2).DataPropertyName = "VCHDES_RECHAZO"
                DataGridView1.Columns(2).ReadOnly = True
                DataGridView1.Columns(2).Width = 500

            Catch ex As Exception
                MessageBox.Show("Error al cargar los datos: " & ex.Message)
            End Try
        End Using
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim idCorrecto As Integer = Validar()
        ' The form stays open when Validar returns -1 after its warning.
        If idCorrecto = -1 Then Exit Sub
        ' The flag is set only after a valid reason; the chosen ID is not kept past this method.
        BitacoraFacturacionListo.cat_nota_credito = True

        Me.Close()
    End Sub

    Public Function Validar() As Integer
        Try
            Dim seleccionValida As Boolean = False
            Dim idSeleccionado As Integer = -1

            ' Exit For stops at the first ticked row, so when several are ticked the topmost one's
            ' ID is returned.
            For Each row As DataGridViewRow In DataGridView1.Rows
                If row.IsNewRow Then Continue For

                If row.Cells("chk").Value IsNot Nothing AndAlso Convert.ToBoolean(row.Cells("chk").Value) Then
                    seleccionValida = True
                    idSeleccionado = Convert.ToInt32(row.Cells("ID_TIPO").Value)
                    Exit For
                End If
            Next

            If Not seleccionValida Then
                MessageBox.Show("Por favor, selecciona una Razón.", "Validación", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return -1
            End If

            Return idSeleccionado

        Catch ex As Exception
            ' Returning -1 here also keeps the form open in Button1_Click.
            MessageBox.Show("Ocurrió un error: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End Try
    End Function

End Class
