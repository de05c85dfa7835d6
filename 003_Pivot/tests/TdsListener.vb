''' <summary>
''' A one-query TDS server on 127.0.0.1 for the data-reader tests: it takes the pre-login and the
''' login without encryption, then answers the first batch with the columns added, as one row of
''' their values and one row of NULLs.
''' </summary>
Public Class TdsListener
    Private ReadOnly Listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
    Private ReadOnly Columns As New IO.MemoryStream, Values As New IO.MemoryStream, Nulls As New IO.MemoryStream
    Private Count As Byte

    Public Sub New()
        Listener.Start()
        Dim Serving As New Threading.Thread(AddressOf Serve)
        Serving.IsBackground = True
        Serving.Start()
    End Sub

    Public ReadOnly Property ConnectionString() As String
        Get
            Return "Data Source=127.0.0.1," & CType(Listener.LocalEndpoint, Net.IPEndPoint).Port & ";User ID=test;Password=test;Pooling=false;Encrypt=false"
        End Get
    End Property

    ''' <summary>
    ''' The column's type follows the value: int, bigint, float, bit, datetime, money or nvarchar.
    ''' </summary>
    Public Sub AddColumn(ByVal Name As String, ByVal Value As Object)
        Dim TypeInfo As Byte(), Data As Byte()
        If TypeOf Value Is Integer Then
            TypeInfo = New Byte() {&H26, 4} : Data = BitConverter.GetBytes(CInt(Value))
        ElseIf TypeOf Value Is Long Then
            TypeInfo = New Byte() {&H26, 8} : Data = BitConverter.GetBytes(CLng(Value))
        ElseIf TypeOf Value Is Double Then
            TypeInfo = New Byte() {&H6D, 8} : Data = BitConverter.GetBytes(CDbl(Value))
        ElseIf TypeOf Value Is Boolean Then
            TypeInfo = New Byte() {&H68, 1} : Data = New Byte() {CByte(IIf(CBool(Value), 1, 0))}
        ElseIf TypeOf Value Is Date Then
            ' Days since 1900 and three-hundredths of a second since midnight.
            TypeInfo = New Byte() {&H6F, 8}
            Data = BitConverter.GetBytes(CLng((CDate(Value).Date - New Date(1900, 1, 1)).Days) + (CLng(CDate(Value).TimeOfDay.TotalSeconds * 300) << 32))
        ElseIf TypeOf Value Is Decimal Then
            ' Ten-thousandths, the high four bytes first.
            Dim Units As Long = CLng(CDec(Value) * 10000)
            TypeInfo = New Byte() {&H6E, 8} : Data = BitConverter.GetBytes(((Units >> 32) And &HFFFFFFFFL) Or (Units << 32))
        Else
            ' nvarchar(4000) in a Latin1 collation.
            TypeInfo = New Byte() {&HE7, &H40, &H1F, 9, 4, &HD0, 0, &H34} : Data = System.Text.Encoding.Unicode.GetBytes(CStr(Value))
        End If
        Count += CByte(1)
        ' User type, then the nullable flag.
        Columns.Write(New Byte() {0, 0, 0, 0, 1, 0}, 0, 6)
        Columns.Write(TypeInfo, 0, TypeInfo.Length)
        Columns.WriteByte(CByte(Name.Length))
        Columns.Write(System.Text.Encoding.Unicode.GetBytes(Name), 0, Name.Length * 2)
        If TypeInfo(0) = &HE7 Then
            Values.Write(BitConverter.GetBytes(CShort(Data.Length)), 0, 2)
            Nulls.Write(New Byte() {&HFF, &HFF}, 0, 2)
        Else
            Values.WriteByte(CByte(Data.Length))
            Nulls.WriteByte(0)
        End If
        Values.Write(Data, 0, Data.Length)
    End Sub

    Private Sub Serve()
        Using Client As Net.Sockets.TcpClient = Listener.AcceptTcpClient(), Stream As Net.Sockets.NetworkStream = Client.GetStream()
            ' Pre-login: version 14, encryption not supported.
            Receive(Stream)
            Send(Stream, New Byte() {0, 0, 11, 0, 6, 1, 0, 17, 0, 1, &HFF, 14, 0, 0, 0, 0, 0, 2})
            ' Login: LOGINACK for TDS 7.4, then DONE.
            Receive(Stream)
            Send(Stream, New Byte() {&HAD, 12, 0, 1, &H74, 0, 0, 4, 1, Asc("T"), 0, 14, 0, 0, 0}, Done(0))
            ' The batch: COLMETADATA, the two rows and DONE with their count.
            Receive(Stream)
            Send(Stream, New Byte() {&H81, Count, 0}, Columns.ToArray(), New Byte() {&HD1}, Values.ToArray(), New Byte() {&HD1}, Nulls.ToArray(), Done(2))
            Stream.Read(New Byte(0) {}, 0, 1)
        End Using
        Listener.Stop()
    End Sub

    Private Shared Function Done(ByVal Rows As Byte) As Byte()
        Return New Byte() {&HFD, CByte(IIf(Rows > 0, &H10, 0)), 0, &HC1, 0, Rows, 0, 0, 0, 0, 0, 0, 0}
    End Function

    ''' <summary>
    ''' Reads one message, packet by packet, until the packet that ends it.
    ''' </summary>
    Private Shared Sub Receive(ByVal Stream As IO.Stream)
        Dim Header(7) As Byte
        Do
            ReadAll(Stream, Header)
            ReadAll(Stream, New Byte(Header(2) * 256 + Header(3) - 9) {})
        Loop Until (Header(1) And 1) = 1
    End Sub

    Private Shared Sub ReadAll(ByVal Stream As IO.Stream, ByVal Buffer As Byte())
        Dim Offset As Integer = 0
        Do While Offset < Buffer.Length
            Dim Read As Integer = Stream.Read(Buffer, Offset, Buffer.Length - Offset)
            If Read = 0 Then Throw New IO.EndOfStreamException()
            Offset += Read
        Loop
    End Sub

    ''' <summary>
    ''' Sends the parts as one tabular-result packet.
    ''' </summary>
    Private Shared Sub Send(ByVal Stream As IO.Stream, ByVal ParamArray Parts As Byte()())
        Dim Payload As New List(Of Byte)
        For Each Part As Byte() In Parts
            Payload.AddRange(Part)
        Next
        Dim Length As Integer = Payload.Count + 8
        Payload.InsertRange(0, New Byte() {4, 1, CByte(Length \ 256), CByte(Length Mod 256), 0, 0, 1, 0})
        Stream.Write(Payload.ToArray(), 0, Payload.Count)
    End Sub
End Class
