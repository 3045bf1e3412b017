' Lists the active sale order folios in a grid and lets the user deactivate one, with a required
' comment. Form load and the refresh button both call CargaFoliosDisponibles, which queries, binds
' and resets the form. The unlock button checks for a comment and a selection and asks for
' confirmation. It then calls DesbloqueaFolio and reloads the list.
Imports MySqlConnector
Imports Telerik.WinControls

Public Class RedPack
    Private Sub RedPack_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call CargaFoliosDisponibles()
    End Sub

    Public Sub CargaFoliosDisponibles()
        Dim cmd As New MySqlCommand
        Dim dt As New DataTable
        cmd.CommandText = "SELECT sale_order_folio_id, folio as Folio, Estatus as Activo from sale_order_folio where estatus=1 order by sale_order_folio_id asc"
        dt = ModelMain._GetDataTable(cmd)
        ' Only a Nothing result shows the error. An empty table still binds, and the grid shows a
        ' count of 0.
        If IsNothing(dt) Then
            MsgBox("No existen folios disponibles", vbCritical, "Error")
        Else
            dgvFolios.DataSource = dt
            dgvFolios.Columns(0).Visible = False
            grpFolios.Text = "Registros Disponibles : " + dgvFolios.Rows.Count.ToString
        End If
        ' The comment is cleared after every reload, so each deactivation needs a new comment.
        txtComentarios.Text = ""
    End Sub

    Private Sub btnDesbloquear_Click(sender As Object, e As EventArgs) Handles btnDesbloquear.Click
        If txtComentarios.Text.Trim = "" Then
            MsgBox("Deben de introducir un comentario para poder desbloquear el folio seleccionado", vbCritical, "Error")
            txtComentarios.Focus()
            Exit Sub
        End If
        If dgvFolios.SelectedCells.Count > 0 Then
            Dim result As DialogResult
            result = MessageBox.Show("Desea deshabilitar el folio seleccionado?", "Cancelar", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If result = vbYes Then
                Dim _user As String = MDIParent1.UserID_lbl.Text
                ' Uses the row of the first selected cell. The id is read by column name, which
                ' still works while that column is hidden.
                Dim _id As String = dgvFolios.SelectedCells(0).OwningRow.Cells("sale_order_folio_id").Value
                Call DesbloqueaFolio(_user, _id, txtComentarios.Text.Trim)
                ' Reloading drops the deactivated folio from the grid, since the query keeps only
                ' estatus=1.
                Call CargaFoliosDisponibles()
                MsgBox("Proceso terminado", vbInformation, "Informacion")
            Else
                Exit Sub
            End If
        Else
            MsgBox("Debe de seleccionar el folio a desbloquear", vbCritical, "Error")
            txtComentarios.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub btnActualizar_Click(sender As Object, e As EventArgs) Handles btnActualizar.Click
        Call CargaFoliosDisponibles()
        MsgBox("Proceso terminado", vbInformation, "Informacion")
    End Sub

    Private Sub DesbloqueaFolio(ByVal user, ByVal id, ByVal comentarios)
        Dim cmd As New MySqlCommand
        ' Besides clearing estatus, this stores the current user, the comment and the modification
        ' time on the folio.
        cmd.CommandText = "update sale_order_folio set estatus=false, user_id=@user_id, comentarios=@comentarios, date_modified=now() where sale_order_folio_id=@sale_order_folio_id;"
        cmd.Parameters.AddWithValue("@user_id", user)
        cmd.Parameters.AddWithValue("@sale_order_folio_id", id.ToString)
        cmd.Parameters.AddWithValue("@comentarios", comentarios)
        ModelMain._InsertUpdateData(cmd)
    End Sub
End Class
