Imports System
Imports System.Configuration
Imports System.Web.Mail

Namespace Emailing
    ''' <summary>
    ''' Holds one email's addresses, display names, subject, body and priority, together with the
    ''' SMTP settings used to send it. SystemWebMailing.SendMail reads the addresses, names,
    ''' subject, body and settings to build and send the message.
    ''' </summary>
    Public Class EmailMessage

        ''' <summary>
        ''' Plain addresses. When the matching name field is not empty, SendMail wraps the address
        ''' as "Name" &lt;address&gt;; otherwise it sends the address alone.
        ''' </summary>
        Private _FromAddr As String
        Private _DestAddr As String
        Private _Body As String
        Private _Subject As String
        Private _FromName As String
        Private _DestName As String

        Private _ccList As String
        Private _bccList As String

        ''' <summary>
        ''' Every constructor sets this to Normal, so it only differs when the Priority property is
        ''' assigned afterwards.
        ''' </summary>
        Private _Priority As MailPriority

        ''' <summary>
        ''' Every constructor creates this, and nothing replaces it because EmailSettings has no
        ''' setter. Callers change server details through the object's own properties instead.
        ''' </summary>
        Private _EmailSettings As EmailConfig

        Public Property FromAddr() As String
            Get
                Return _FromAddr
            End Get
            Set(ByVal Value As String)
                _FromAddr = Value
            End Set
        End Property
        Public Property DestAddr() As String
            Get
                Return _DestAddr
            End Get
            Set(ByVal Value As String)
                _DestAddr = Value
            End Set
        End Property
        Public Property FromName() As String
            Get
                Return _FromName
            End Get
            Set(ByVal Value As String)
                _FromName = Value
            End Set
        End Property
        Public Property DestName() As String
            Get
                Return _DestName
            End Get
            Set(ByVal Value As String)
                _DestName = Value
            End Set
        End Property
        Public Property Body() As String
            Get
                Return _Body
            End Get
            Set(ByVal Value As String)
                _Body = Value
            End Set
        End Property
        Public Property Subject() As String
            Get
                Return _Subject
            End Get
            Set(ByVal Value As String)
                _Subject = Value
            End Set
        End Property
        Public Property ccList() As String
            Get
                Return _ccList
            End Get
            Set(ByVal Value As String)
                _ccList = Value
            End Set
        End Property
        Public Property bccList() As String
            Get
                Return _bccList
            End Get
            Set(ByVal Value As String)
                _bccList = Value
            End Set
        End Property
        ''' <summary>
        ''' Returns the shared settings object itself, so changing its properties changes what
        ''' SendMail will use for this message.
        ''' </summary>
        Public ReadOnly Property EmailSettings() As EmailConfig
            Get
                Return _EmailSettings
            End Get
        End Property
        Public Property Priority() As MailPriority
            Get
                Return _Priority
            End Get
            Set(ByVal Value As MailPriority)
                _Priority = Value
            End Set
        End Property


        ' Blank Class
        Public Sub New()
            ' Server settings come from the application's appSettings. All content fields are left
            ' for the caller to fill through the properties.
            _EmailSettings = New EmailConfig()
            _Priority = MailPriority.Normal
        End Sub

        ' Configuration for End Mail Server
        Public Sub New(ByVal Server As String, ByVal Port As String, _
                       ByVal Username As String, ByVal Password As String)

            ' The four arguments replace appSettings completely; none of them falls back to
            ' configuration. Passing an empty username therefore turns authentication off in
            ' SendMail.
            _EmailSettings = New EmailConfig(Server, Port, Username, Password)
            _Priority = MailPriority.Normal

        End Sub

        ' Configuration for Mail Server and Content
        Public Sub New(ByVal EmailTo As String, ByVal EmailToName As String, _
                       ByVal EmailFrom As String, ByVal EmailFromName As String, _
                       ByVal EmailSubject As String, ByVal EmailBody As String)

            ' The argument order is recipient address, recipient name, sender address, sender
            ' name, subject, body. Every argument is a string, so swapping two of them still
            ' compiles and silently changes the message.
            _DestAddr = EmailTo
            _FromAddr = EmailFrom
            _DestName = EmailToName
            _FromName = EmailFromName
            _Body = EmailBody
            _Subject = EmailSubject
            _EmailSettings = New EmailConfig()
            _Priority = MailPriority.Normal

        End Sub

        ' Configuration for End Mail Server and Content
        Public Sub New(ByVal EmailTo As String, ByVal EmailToName As String, _
                       ByVal EmailFrom As String, ByVal EmailFromName As String, _
                       ByVal EmailSubject As String, ByVal EmailBody As String, _
                       ByVal Server As String, ByVal Port As String, _
                       ByVal Username As String, ByVal Password As String)

            _DestAddr = EmailTo
            _FromAddr = EmailFrom
            _DestName = EmailToName
            _FromName = EmailFromName
            _Body = EmailBody
            _Subject = EmailSubject
            ' Content is assigned exactly as in the six-argument constructor, but the server
            ' settings come from the arguments instead of appSettings.
            _EmailSettings = New EmailConfig(Server, Port, Username, Password)
            _Priority = MailPriority.Normal

        End Sub

        ''' <summary>
        ''' Nested holder for the SMTP host, port and credentials, all kept as strings. SendMail
        ''' passes the port string straight into a CDO configuration field and treats an empty
        ''' username as no authentication.
        ''' </summary>
        Public Class EmailConfig
            Private _SmtpServer As String
            Private _SmtpServerPort As String
            Private _SmtpServerAuthUsername As String
            Private _SmtpServerAuthPassword As String

            Public Property SmtpServer() As String
                Get
                    Return _SmtpServer
                End Get
                Set(ByVal Value As String)
                    _SmtpServer = Value
                End Set
            End Property
            Public Property SmtpServerPort() As String
                Get
                    Return _SmtpServerPort
                End Get
                Set(ByVal Value As String)
                    _SmtpServerPort = Value
                End Set
            End Property
            Public Property SmtpServerAuthUsername() As String
                Get
                    Return _SmtpServerAuthUsername
                End Get
                Set(ByVal Value As String)
                    _SmtpServerAuthUsername = Value
                End Set
            End Property
            Public Property SmtpServerAuthPassword() As String
                Get
                    Return _SmtpServerAuthPassword
                End Get
                Set(ByVal Value As String)
                    _SmtpServerAuthPassword = Value
                End Set
            End Property
            ' Configuration for Default Server
            Public Sub New()
                ' Each key is read from appSettings, and a missing key yields Nothing. VB string
                ' comparison treats Nothing as "", so an absent SmtpServerAuthUsername makes
                ' SendMail send without authentication.
                _SmtpServer = ConfigurationSettings.AppSettings.Get("SmtpServer")
                _SmtpServerPort = ConfigurationSettings.AppSettings.Get("SmtpServerPort")
                _SmtpServerAuthUsername = ConfigurationSettings.AppSettings.Get("SmtpServerAuthUsername")
                _SmtpServerAuthPassword = ConfigurationSettings.AppSettings.Get("SmtpServerAuthPassword")
            End Sub
            ' Configuration for End Mail Server
            Public Sub New(ByVal Server As String, ByVal Port As String, _
                           ByVal Username As String, ByVal Password As String)
                ' Values are stored as given, with no validation. The port stays text, for example
                ' "25", and is never parsed here.
                _SmtpServer = Server
                _SmtpServerPort = Port
                _SmtpServerAuthUsername = Username
                _SmtpServerAuthPassword = Password
            End Sub
        End Class

    End Class
End Namespace
