Imports System.IO
Imports MySqlConnector

Public Class MerchantVersion

    ''' <summary>
    ''' On load, the label shows the running assembly's version and the text box shows the
    ''' configuration value stored for that version.
    ''' </summary>
    Private Sub MerchantVersion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cmd As New MySqlCommand
        Dim strVersion As String = Application.ProductVersion
        VersionLBL.Text = strVersion
        cmd.CommandText = "SELECT `value` FROM m_configuration WHERE `name` = @name;"
        cmd.Parameters.AddWithValue("@name", "version" & strVersion)
        Dim strnotaVersion As String = ModelMain._execScalar(cmd)
        VersionTxt.Text = strnotaVersion
    End Sub

    Private Sub cmdActualizar_Click(sender As Object, e As EventArgs) Handles cmdActualizar.Click
        ' Disposing the Process object only releases its handle; the updater keeps running.
        Using updaterProcess As New Process
        ' Resolved from the program folder and started without waiting. A missing file throws
        ' here.
        updaterProcess.StartInfo = New ProcessStartInfo(Path.Combine(Application.StartupPath, "updater.exe"))
        updaterProcess.Start()
        End Using
    End Sub
End Class
