Imports MySqlConnector
Imports Telerik.WinControls

''' <summary>
''' The login MDIParent1_Load shows: an active user whose user name or e-mail and password match
''' gets their id and e-mail written into MDIParent1's status bar and their row into
''' ModelUser.ds_userinfo. Leaving without a match keeps UserID_lbl at 0, which closes the program.
''' </summary>
Public Class Loginfrm

    Private Sub LoginBtn_Click(sender As Object, e As EventArgs) Handles LoginBtn.Click
        If UserTxt.Text.Trim = "" OrElse PasswordTxt.Text = "" Then
            RadMessageBox.Show("Capture el usuario y la contraseña.", "Iniciar Sesión", MessageBoxButtons.OK, RadMessageIcon.Exclamation)
            Exit Sub
        End If

        Dim CMD As New MySqlCommand
        CMD.CommandText = "SELECT * FROM `user` WHERE (user_name = @user OR email = @user) AND password = @password AND active = 1 LIMIT 1"
        CMD.Parameters.AddWithValue("@user", UserTxt.Text.Trim)
        CMD.Parameters.AddWithValue("@password", PasswordTxt.Text)
        Dim dsUser As DataSet = _GetDataSet(CMD, "user")

        If dsUser.Tables(0).Rows.Count = 0 Then
            RadMessageBox.Show("Usuario o contraseña incorrectos.", "Iniciar Sesión", MessageBoxButtons.OK, RadMessageIcon.Error)
            PasswordTxt.Clear()
            Exit Sub
        End If

        ModelUser.ds_userinfo = dsUser
        MDIParent1.UserID_lbl.Text = dsUser.Tables(0).Rows(0)("user_id").ToString
        MDIParent1.UserEmail_lbl.Text = dsUser.Tables(0).Rows(0)("email").ToString
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
