Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' When the login is left without a user, MDIParent1_Load closes the main window inside its
        ''' Load; under Mono, Run then ends with ObjectDisposedException for that closed window. The
        ''' program ends either way. Any other exception is shown and the program goes on, as the
        ''' window .NET shows for an unhandled exception lets the user continue.
        ''' </summary>
        Private Sub MyApplication_UnhandledException(sender As Object, e As ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            If TypeOf e.Exception Is ObjectDisposedException AndAlso CType(e.Exception, ObjectDisposedException).ObjectName = GetType(Global.BrilaLia.MDIParent1).FullName Then Return
            Console.Error.WriteLine(e.Exception.ToString())
            e.ExitApplication = False
            MsgBox(e.Exception.Message, MsgBoxStyle.Critical, "Error")
        End Sub
    End Class
End Namespace
