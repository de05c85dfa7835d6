''' <summary>
''' A one-message SMTP server on 127.0.0.1 for the e-mail tests: it answers the dialogue and
''' keeps what the client sent as DATA.
''' </summary>
Public Class SmtpListener
    ''' <summary>
    ''' Port 0 lets the system choose a free port; tests read it through Port.
    ''' </summary>
    Private ReadOnly Listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
    Private ReadOnly Receiving As Threading.Thread
    ''' <summary>
    ''' Appended by the receiving thread; read it through Received, which waits for that thread
    ''' first.
    ''' </summary>
    Public Message As String = ""

    Public Sub New()
        Listener.Start()
        Receiving = New Threading.Thread(AddressOf Receive)
        ' A background thread does not keep the process alive if no client ever connects.
        Receiving.IsBackground = True
        Receiving.Start()
    End Sub

    Public ReadOnly Property Port() As Integer
        Get
            Return CType(Listener.LocalEndpoint, Net.IPEndPoint).Port
        End Get
    End Property

    Private Sub Receive()
        ' Only one client is accepted; after its dialogue the listener is stopped, so each
        ' instance serves a single message.
        Using Client As Net.Sockets.TcpClient = Listener.AcceptTcpClient(), Stream As Net.Sockets.NetworkStream = Client.GetStream(),
              Reader As New IO.StreamReader(Stream), Writer As New IO.StreamWriter(Stream)
            ' SMTP replies end in CRLF, and AutoFlush sends each reply before the next read waits
            ' on the client.
            Writer.NewLine = vbCrLf
            Writer.AutoFlush = True
            Writer.WriteLine("220 localhost ready")
            Dim InData As Boolean = False
            Do
                Dim Line As String = Reader.ReadLine()
                If Line Is Nothing Then Exit Do
                If InData Then
                    ' A line holding only "." ends the DATA part; every other line is kept, joined
                    ' with LF.
                    If Line = "." Then
                        InData = False
                        Writer.WriteLine("250 queued")
                    Else
                        Message &= Line & vbLf
                    End If
                ElseIf Line.StartsWith("DATA", StringComparison.OrdinalIgnoreCase) Then
                    InData = True
                    Writer.WriteLine("354 go ahead")
                ElseIf Line.StartsWith("QUIT", StringComparison.OrdinalIgnoreCase) Then
                    Writer.WriteLine("221 bye")
                    Exit Do
                Else
                    ' Every other command, such as HELO, MAIL FROM or RCPT TO, gets a plain 250.
                    Writer.WriteLine("250 ok")
                End If
            Loop
        End Using
        Listener.Stop()
    End Sub

    Public Function Received() As String
        ' Waits up to 10 seconds; if the dialogue is still running, whatever has been collected so
        ' far is returned.
        Receiving.Join(10000)
        Return Message
    End Function
End Class
