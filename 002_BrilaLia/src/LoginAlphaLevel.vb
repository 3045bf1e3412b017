Imports MySqlConnector
Imports Telerik.WinControls
Public Class LoginAlphaLevel
    ''' <summary>
    ''' Supervisor ("nivel alfa") authorisation. The callers read MDIParent1.AlphaLevelLBL after
    ''' this dialog closes: anything but "0" unlocks their action, so the label starts at "0".
    ''' </summary>
    Private Sub LoginAlphaLevel_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        ' VisibleChanged fires on hiding too; returning then keeps a level set by a successful
        ' check from being reset to "0" as the dialog closes.
        If Not Visible Then Return
        MDIParent1.AlphaLevelLBL.Text = "0"
        UserTxt.Text = ""
        PasswordTxt.Text = ""
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim cmd As New MySqlCommand
        ' The same credential match as Loginfrm, but only alpha_level is fetched.
        cmd.CommandText = "SELECT alpha_level FROM `user` WHERE (user_name = @user OR email = @user) AND password = @password AND active = 1 LIMIT 1"
        cmd.Parameters.AddWithValue("@user", UserTxt.Text.Trim())
        cmd.Parameters.AddWithValue("@password", PasswordTxt.Text)
        Dim level As Object = _execScalar(cmd)
        ' No match, NULL, or a level of 0 or below all deny and force the label back to "0"; the
        ' dialog stays open for another attempt.
        If level Is Nothing OrElse IsDBNull(level) OrElse CInt(level) <= 0 Then
            MDIParent1.AlphaLevelLBL.Text = "0"
            PasswordTxt.Text = ""
            RadMessageBox.Show("Usuario o contraseña incorrectos, o el usuario no tiene nivel alfa.", "Autorizacion denegada", MessageBoxButtons.OK, RadMessageIcon.Error)
        Else
            ' The level itself, e.g. "2", becomes the text callers compare with "0".
            MDIParent1.AlphaLevelLBL.Text = CStr(level)
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Cancel leaves the "0" set when the dialog appeared, so the caller's action stays locked.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
