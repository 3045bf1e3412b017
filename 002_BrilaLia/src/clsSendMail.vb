Imports System.Net.Mail
Imports MySqlConnector

''' <summary>
''' Sends mail through the SMTP server named by the settings rows SMTP_HOST, SMTP_PORT and
''' SMTP_FROM of m_configuration (WarehouseEmbarqueDetalle makes one to resend a manifest).
''' </summary>
Public Class clsSendMail
    ''' <summary>Sends one message to the addresses in para (separated by ","), with the file adjunto attached when given.</summary>
    Public Sub Send(para As String, asunto As String, cuerpo As String, Optional adjunto As String = "")
        Dim cmd As New MySqlCommand("SELECT name, value FROM m_configuration WHERE name IN ('SMTP_HOST', 'SMTP_PORT', 'SMTP_FROM')")
        Dim cfg = ModelMain._GetDataTable(cmd).Rows.Cast(Of DataRow).ToDictionary(Function(r) r("name").ToString, Function(r) r("value").ToString)
        If Not cfg.ContainsKey("SMTP_HOST") OrElse Not cfg.ContainsKey("SMTP_FROM") Then Throw New Exception("Falta la configuracion SMTP_HOST / SMTP_FROM.")
        Using msg As New MailMessage(cfg("SMTP_FROM"), para, asunto, cuerpo), smtp As New SmtpClient(cfg("SMTP_HOST"), If(cfg.ContainsKey("SMTP_PORT"), CInt(cfg("SMTP_PORT")), 25))
            If adjunto <> "" Then msg.Attachments.Add(New Attachment(adjunto))
            smtp.Send(msg)
        End Using
    End Sub
End Class
