Imports System
Imports System.Configuration
Imports System.Text
Imports System.Web.Mail
Imports System.Threading

Namespace Emailing
    Public Class SystemWebMailing

        ''' <summary>
        ''' Builds a System.Web.Mail message from an EmailMessage and sends it. Returns False if
        ''' SmtpMail.Send throws, or True after a successful send and a short pause.
        ''' </summary>
        Shared Function SendMail(ByVal Mail As EmailMessage) As Boolean
            Dim MailMessage As New MailMessage()
            ' The port is set as a CDO configuration field because SmtpMail itself exposes only
            ' the server name.
            MailMessage.Fields("http://schemas.microsoft.com/cdo/configuration/smtpserverport") = Mail.EmailSettings.SmtpServerPort
            ' An empty or Nothing username skips these three fields, so the message is sent
            ' unauthenticated. Otherwise, "1" turns on basic authentication with the stored
            ' credentials.
            If Not Mail.EmailSettings.SmtpServerAuthUsername = "" Then
                MailMessage.Fields.Add("http://schemas.microsoft.com/cdo/configuration/smtpauthenticate", "1")
                MailMessage.Fields.Add("http://schemas.microsoft.com/cdo/configuration/sendusername", Mail.EmailSettings.SmtpServerAuthUsername)
                MailMessage.Fields.Add("http://schemas.microsoft.com/cdo/configuration/sendpassword", Mail.EmailSettings.SmtpServerAuthPassword)
            End If

            If Mail.DestName <> "" Then
                ' The name is quoted and the address is put in angle brackets; for example, name
                ' Sales and address x become "Sales" <x>.
                MailMessage.To = """" & Mail.DestName & """ " & "<" & Mail.DestAddr & ">"
            Else
                MailMessage.To = Mail.DestAddr
            End If

            If Mail.FromName <> "" Then
                MailMessage.From = """" & Mail.FromName & """ " & "<" & Mail.FromAddr & ">"
            Else
                MailMessage.From = Mail.FromAddr
            End If

            MailMessage.Subject = Mail.Subject
            MailMessage.Body = Mail.Body
            MailMessage.BodyEncoding = Encoding.UTF8
            MailMessage.BodyFormat = MailFormat.Html
            ' SmtpServer is set on the shared SmtpMail class immediately before Send, so the send
            ' uses this message's server value at that moment.
            SmtpMail.SmtpServer = Mail.EmailSettings.SmtpServer

            Try
                SmtpMail.Send(MailMessage)
            Catch Exception As System.Exception
                ' A failure is reported only as False. The exception is discarded, and the pause
                ' below is skipped.
                Return False
            End Try

            ' Note: This short wait is neccesary to
            ' avoid the email being swallowed if
            ' the page containing this control is
            ' unloaded too quickly after this
            ' control's Page_Load event.
            Thread.Sleep(500)

            Return True
        End Function

    End Class
End Namespace
