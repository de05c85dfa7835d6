' The example's host: serves this folder as an ASP.NET application on 127.0.0.1 through
' System.Web.Hosting (Debian's xsp4 fails to start on this Mono), GET and POST alike.
' Run: mono PivotExample.exe [port], then open http://127.0.0.1:port/Default.aspx
Imports System.IO
Imports System.Net
Imports System.Web.Hosting

''' <summary>
''' A response as the application gave it, handed back across the application domains.
''' </summary>
<Serializable()> Public Class Reply
    ''' <summary>
    ''' A reply starts at 200, so it reports success if the runtime never calls SendStatus. Reply is
    ''' Serializable, so it crosses back from the application's domain as a copy.
    ''' </summary>
    Public Status As Integer = 200
    ''' <summary>
    ''' Each entry is a name and value pair. Entries stay in the order the runtime sent them, and a
    ''' name may appear more than once.
    ''' </summary>
    Public ReadOnly Headers As New List(Of String())
    ''' <summary>
    ''' Only EndOfRequest sets Body, so it is Nothing until the request has ended.
    ''' </summary>
    Public Body() As Byte
End Class

''' <summary>
''' Lives in the ASP.NET application's domain and runs each request through the runtime.
''' </summary>
Public Class Host
    Inherits MarshalByRefObject

    ''' <summary>
    ''' The port is the first argument, or 8080 when there is none. The listening thread is a
    ''' background thread, so the main thread sleeps forever to keep the process alive.
    ''' </summary>
    Public Shared Sub Main(ByVal Args() As String)
        Dim Port As Integer = If(Args.Length > 0, CInt(Args(0)), 8080)
        Dim Server As New WebServer(AppDomain.CurrentDomain.BaseDirectory)
        Server.Start(Port)
        Console.WriteLine("Serving http://127.0.0.1:" & Port & "/Default.aspx until stopped.")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>
    ''' Returning Nothing gives the remote Host a lease that never expires. The proxy that WebServer
    ''' holds therefore stays usable however long the server sits idle.
    ''' </summary>
    Public Overrides Function InitializeLifetimeService() As Object
        Return Nothing
    End Function

    ''' <summary>
    ''' Runs in the application's domain. It hands the request to HttpRuntime, then blocks on Done
    ''' until EndOfRequest has filled in Result, and only then returns Result.
    ''' </summary>
    Public Function Process(ByVal Verb As String, ByVal Path As String, ByVal Query As String, ByVal Headers()() As String, ByVal Body() As Byte, ByVal Port As Integer) As Reply
        Dim Request As New WorkerRequest(Verb, Path, Query, Headers, Body, Port)
        HttpRuntime.ProcessRequest(Request)
        Request.Done.WaitOne()
        Return Request.Result
    End Function

End Class

''' <summary>
''' Feeds one request, already fully read, to HttpRuntime. It collects the status, headers and body
''' that the runtime sends back into Result.
''' </summary>
Friend Class WorkerRequest
    Inherits SimpleWorkerRequest

    Private ReadOnly _Path As String
    Private ReadOnly _Verb As String
    Private ReadOnly _Headers()() As String
    Private ReadOnly _Body() As Byte
    Private ReadOnly _Port As Integer
    Private ReadOnly _Output As New MemoryStream
    Public ReadOnly Result As New Reply
    Public ReadOnly Done As New Threading.ManualResetEvent(False)

    Public Sub New(ByVal Verb As String, ByVal Path As String, ByVal Query As String, ByVal Headers()() As String, ByVal Body() As Byte, ByVal Port As Integer)
        ' The base class gets a writer that discards everything, because the Send overrides below
        ' write the output to _Output instead.
        MyBase.New(Path.TrimStart("/"c), Query, TextWriter.Null)
        _Path = Path
        _Verb = Verb
        _Headers = Headers
        _Body = Body
        _Port = Port
    End Sub

    ' The port the host listens on, which Request.Url and the links built from it carry.
    Public Overrides Function GetLocalPort() As Integer
        Return _Port
    End Function

    ' The whole path names the file: SimpleWorkerRequest would take all past its first folder as
    ' path info, so that no file below a folder could be found.
    Public Overrides Function GetUriPath() As String
        Return _Path
    End Function

    Public Overrides Function GetFilePath() As String
        Return _Path
    End Function

    Public Overrides Function GetPathInfo() As String
        Return ""
    End Function

    Public Overrides Function GetFilePathTranslated() As String
        ' For example, "/sub/Page.aspx" maps to sub/Page.aspx under the application's folder,
        ' using the platform's directory separator.
        Return IO.Path.Combine(GetAppPathTranslated(), _Path.TrimStart("/"c).Replace("/"c, IO.Path.DirectorySeparatorChar))
    End Function

    Public Overrides Function GetHttpVerbName() As String
        Return _Verb
    End Function

    ''' <summary>
    ''' Turns the index into the runtime's header name and returns the first pair whose name
    ''' matches, ignoring case. It returns Nothing when no pair matches.
    ''' </summary>
    Public Overrides Function GetKnownRequestHeader(ByVal index As Integer) As String
        Dim Name As String = GetKnownRequestHeaderName(index)
        For Each Header As String() In _Headers
            If String.Equals(Header(0), Name, StringComparison.OrdinalIgnoreCase) Then Return Header(1)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' A header counts as unknown when the runtime has no index for its name. Such headers are
    ''' passed back as the original pairs.
    ''' </summary>
    Public Overrides Function GetUnknownRequestHeaders() As String()()
        Dim Unknown As New List(Of String())
        For Each Header As String() In _Headers
            If GetKnownRequestHeaderIndex(Header(0)) < 0 Then Unknown.Add(Header)
        Next
        Return Unknown.ToArray()
    End Function

    ''' <summary>
    ''' Serve reads the whole body before the request starts. That is why the two length methods
    ''' both return the array's length and the body is reported as fully preloaded.
    ''' </summary>
    Public Overrides Function GetPreloadedEntityBody() As Byte()
        Return _Body
    End Function

    Public Overrides Function GetPreloadedEntityBodyLength() As Integer
        Return _Body.Length
    End Function

    Public Overrides Function GetTotalEntityBodyLength() As Integer
        Return _Body.Length
    End Function

    Public Overrides Function IsEntireEntityBodyIsPreloaded() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Only the status code is kept; the description is dropped.
    ''' </summary>
    Public Overrides Sub SendStatus(ByVal statusCode As Integer, ByVal statusDescription As String)
        Result.Status = statusCode
    End Sub

    Public Overrides Sub SendKnownResponseHeader(ByVal index As Integer, ByVal value As String)
        Result.Headers.Add(New String() {GetKnownResponseHeaderName(index), value})
    End Sub

    Public Overrides Sub SendUnknownResponseHeader(ByVal name As String, ByVal value As String)
        Result.Headers.Add(New String() {name, value})
    End Sub

    Public Overrides Sub SendResponseFromMemory(ByVal data() As Byte, ByVal length As Integer)
        _Output.Write(data, 0, length)
    End Sub

    ''' <summary>
    ''' A negative length means "to the end of the file". For example, a 1000-byte file read from
    ''' offset 200 gives an 800-byte buffer.
    ''' </summary>
    Public Overrides Sub SendResponseFromFile(ByVal filename As String, ByVal offset As Long, ByVal length As Long)
        Using File As New FileStream(filename, FileMode.Open, FileAccess.Read)
            File.Position = offset
            Dim Data(CInt(If(length < 0, File.Length - offset, length)) - 1) As Byte
            File.Read(Data, 0, Data.Length)
            _Output.Write(Data, 0, Data.Length)
        End Using
    End Sub

    ''' <summary>
    ''' Body must be set before Done is signalled, because Process returns Result as soon as Done is
    ''' set.
    ''' </summary>
    Public Overrides Sub EndOfRequest()
        Result.Body = _Output.ToArray()
        Done.Set()
    End Sub

End Class

''' <summary>
''' Listens on 127.0.0.1 and hands each request to the application.
''' </summary>
Public Class WebServer
    Private ReadOnly _Listener As New HttpListener
    Private ReadOnly _Application As Host

    ''' <summary>
    ''' Copies this assembly and the library's assembly into bin, then starts the ASP.NET
    ''' application rooted at the folder. _Application is a proxy to the Host created inside that
    ''' application.
    ''' </summary>
    Public Sub New(ByVal PhysicalDirectory As String)
        ' ASP.NET loads the application's code from its bin folder.
        Dim Bin As String = Path.Combine(PhysicalDirectory, "bin")
        Directory.CreateDirectory(Bin)
        For Each Assembly As String In New String() {GetType(Host).Assembly.Location, GetType(Pivot.WebUi.FormBase).Assembly.Location}
            File.Copy(Assembly, Path.Combine(Bin, Path.GetFileName(Assembly)), True)
        Next
        _Application = CType(ApplicationHost.CreateApplicationHost(GetType(Host), "/", PhysicalDirectory), Host)
    End Sub

    Public Sub Start(ByVal Port As Integer)
        ' Only the loopback prefix is registered, so the listener accepts only local requests on
        ' the given port.
        _Listener.Prefixes.Add("http://127.0.0.1:" & Port & "/")
        _Listener.Start()
        Dim Listening As New Threading.Thread(AddressOf Listen)
        Listening.IsBackground = True
        Listening.Start()
    End Sub

    ''' <summary>
    ''' Requests are served one at a time on this thread. When GetContext throws, for example
    ''' because the listener has stopped, the loop ends.
    ''' </summary>
    Private Sub Listen()
        While _Listener.IsListening
            Dim Context As HttpListenerContext
            Try
                Context = _Listener.GetContext()
            Catch ex As Exception
                Exit While
            End Try
            Serve(Context)
        End While
    End Sub

    Private Sub Serve(ByVal Context As HttpListenerContext)
        Dim Headers As New List(Of String())
        For Each Name As String In Context.Request.Headers.AllKeys
            Headers.Add(New String() {Name, Context.Request.Headers(Name)})
        Next
        Dim Body As New MemoryStream
        Context.Request.InputStream.CopyTo(Body)
        ' The query is passed without its leading "?". The port passed on is the one the client
        ' addressed.
        Dim Reply As Reply = _Application.Process(Context.Request.HttpMethod, Context.Request.Url.AbsolutePath, Context.Request.Url.Query.TrimStart("?"c), Headers.ToArray(), Body.ToArray(), Context.Request.Url.Port)
        Context.Response.StatusCode = Reply.Status
        For Each Header As String() In Reply.Headers
            ' Any Content-Length the application sent is dropped. The length is set below from the
            ' body's actual size, so the response never carries two values.
            If Not String.Equals(Header(0), "Content-Length", StringComparison.OrdinalIgnoreCase) Then
                Context.Response.AddHeader(Header(0), Header(1))
            End If
        Next
        Context.Response.ContentLength64 = Reply.Body.Length
        Context.Response.OutputStream.Write(Reply.Body, 0, Reply.Body.Length)
        Context.Response.Close()
    End Sub
End Class
