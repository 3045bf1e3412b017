' The login as MDIParent1_Load shows it when the main window opens.
Imports System.Reflection

Public Class LoginTests

    ''' <summary>The program's MDIParent1 default instance (a new one once the last was closed).</summary>
    Private Shared Function MainWindow() As Form
        ' Loginfrm lives in the program's assembly, where the Friend My.MyProject.Forms is read by
        ' reflection; its MDIParent1 property builds a new window whenever none is alive.
        Dim myProject As Type = GetType(Loginfrm).Assembly.GetType("BrilaLia.My.MyProject")
        Dim forms As Object = myProject.GetProperty("Forms", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Return forms.GetType().GetProperty("MDIParent1").GetValue(forms)
    End Function

    Private Shared Function Status(mdi As Form, name As String) As String
        ' Searches every StatusStrip on the window, nested items included; First throws when no
        ' item has that name.
        Return mdi.Controls.OfType(Of StatusStrip)().SelectMany(Function(s) s.Items.Find(name, True)).First().Text
    End Function

    Private Shared Function Typing(user As String, password As String) As Action(Of Form)
        ' The returned action fills both boxes of the login form it is handed, then clicks
        ' LoginBtn.
        Return Sub(f)
                   DialogsTests.Find(f, "UserTxt").Text = user
                   DialogsTests.Find(f, "PasswordTxt").Text = password
                   DialogsTests.Click(f, "LoginBtn")
               End Sub
    End Function

    <Fact>
    Public Sub Empty_fields_and_a_wrong_password_are_refused_then_the_right_one_opens_the_program()
        ' Removing an earlier login_test row keeps the SELECT below to a single user.
        DialogsTests.Db("DELETE FROM `user` WHERE user_name = 'login_test'")
        DialogsTests.Db("INSERT INTO `user` (user_name, user_fullname, email, password, warehouse_id, active) VALUES ('login_test', 'Prueba Login', 'login_test@test.local', 'clave-buena', 4, 1)")
        Dim userId = DialogsTests.Db("SELECT user_id FROM `user` WHERE user_name = 'login_test'").ToString()
        Dim closeBox As Action(Of Form) = Sub(f) f.Close()
        ' Answered in order: empty fields and a wrong password each bring a message box, which is
        ' closed; the right password lets Load go on.
        DialogsTests.Answer(("Loginfrm", Typing("", "")), ("RadMessageBoxForm", closeBox),
                            ("Loginfrm", Typing("login_test", "clave-mala")), ("RadMessageBoxForm", closeBox),
                            ("Loginfrm", Typing("login_test", "clave-buena")))
        Dim mdi = MainWindow()
        Try
            ' Show runs Load, which shows the login and consumes the queued answers.
            mdi.Show()
            Assert.Equal(userId, Status(mdi, "UserID_lbl"))
            Assert.Equal("login_test@test.local", Status(mdi, "UserEmail_lbl"))
            Assert.Equal(4, CInt(ModelUser.ds_userinfo.Tables(0).Rows(0)("warehouse_id")))
        Finally
            ' Closing means the next test gets a fresh main window.
            mdi.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Leaving_the_login_closes_the_main_window()
        ' Cancel leaves the login with no user signed in.
        DialogsTests.Answer(("Loginfrm", Sub(f) DialogsTests.Click(f, "CancelBtn")))
        Dim mdi = MainWindow()
        Try
            mdi.Show()
        Catch ex As ObjectDisposedException
            ' Mono: the window closed itself inside Load, before Show finished.
        End Try
        ' UserID_lbl stayed 0, so MDIParent1_Load closed the window.
        Assert.True(mdi.IsDisposed)
    End Sub
End Class
