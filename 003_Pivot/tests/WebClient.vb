Imports System.Text.RegularExpressions

''' <summary>
''' Runs the example application through the ASP.NET runtime on 127.0.0.1 and browses it as a
''' browser would: cookies kept, forms posted back with their hidden fields.
''' </summary>
Public Class ExampleSite
    ''' <summary>
    ''' Lazy starts the server once per process, on the first read of Root, and shares it with every
    ''' instance.
    ''' </summary>
    Private Shared ReadOnly Started As New Lazy(Of String)(AddressOf Start)
    ''' <summary>
    ''' Each instance has its own cookies, so each acts as a separate browser session.
    ''' </summary>
    Private ReadOnly Cookies As New Net.CookieContainer
    ''' <summary>
    ''' Holds the last response body; Post reads the form from it, so a Get must come first.
    ''' </summary>
    Public Page As String = ""

    Private Shared Function Start() As String
        Dim Folder As String = IO.Path.GetDirectoryName(New Uri(GetType(Example.Host).Assembly.CodeBase).LocalPath)
        ' Binding to port 0 and then stopping gives a port number for the web server.
        Dim Free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Free.Start()
        Dim Port As Integer = CType(Free.LocalEndpoint, Net.IPEndPoint).Port
        Free.Stop()
        ' The tests' own probe pages run from the application's bin folder too.
        Dim Bin As String = IO.Path.Combine(Folder, "bin")
        ' The test assembly is copied into bin, overwriting any earlier copy, so that pages such
        ' as SecurityProbe can be loaded by the site.
        IO.Directory.CreateDirectory(Bin)
        IO.File.Copy(New Uri(GetType(ExampleSite).Assembly.CodeBase).LocalPath, IO.Path.Combine(Bin, "Pivot.Tests.dll"), True)
        Call New Example.WebServer(Folder).Start(Port)
        ' The root ends in "/", so paths given to Get should not start with one.
        Return "http://127.0.0.1:" & Port & "/"
    End Function

    Public Shared ReadOnly Property Root() As String
        Get
            Return Started.Value
        End Get
    End Property

    Public Function [Get](ByVal Path As String) As String
        Return Send(Path, Nothing)
    End Function

    ''' <summary>
    ''' Posts the current page's form: its hidden fields, then the fields given.
    ''' </summary>
    Public Function Post(ByVal ParamArray Fields() As String) As String
        Dim Form As New Specialized.NameValueCollection
        ' The pattern needs type, name and value in that order; values are HTML-decoded back to
        ' their raw form.
        For Each Hidden As Match In Regex.Matches(Page, "<input type=""hidden"" name=""([^""]*)""[^>]*? value=""([^""]*)""")
            Form(Hidden.Groups(1).Value) = HttpUtility.HtmlDecode(Hidden.Groups(2).Value)
        Next
        ' Fields come as name, value pairs; a name that matches a hidden field replaces its value.
        For Index As Integer = 0 To Fields.Length - 1 Step 2
            Form(Fields(Index)) = Fields(Index + 1)
        Next
        Dim Pairs As New List(Of String)
        For Each Key As String In Form
            Pairs.Add(HttpUtility.UrlEncode(Key) & "=" & HttpUtility.UrlEncode(Form(Key)))
        Next
        ' The action is HTML-decoded, e.g. &amp; back to &; if the page has no form, the post goes
        ' to the root.
        Dim Action As String = Regex.Match(Page, "<form method=""post"" action=""([^""]*)""").Groups(1).Value
        Return Send(HttpUtility.HtmlDecode(Action), String.Join("&", Pairs))
    End Function

    Private Function Send(ByVal Path As String, ByVal Body As String) As String
        Dim Request As Net.HttpWebRequest = CType(Net.WebRequest.Create(Root & Path), Net.HttpWebRequest)
        Request.CookieContainer = Cookies
        Request.Timeout = 60000
        ' A Nothing body means GET.
        If Body IsNot Nothing Then
            Request.Method = "POST"
            Request.ContentType = "application/x-www-form-urlencoded"
            Dim Data() As Byte = System.Text.Encoding.UTF8.GetBytes(Body)
            Using Stream As IO.Stream = Request.GetRequestStream()
                Stream.Write(Data, 0, Data.Length)
            End Using
        End If
        Using Response As Net.WebResponse = Request.GetResponse(), Reader As New IO.StreamReader(Response.GetResponseStream())
            ' Page changes only when the request succeeds, because GetResponse throws a
            ' WebException on an error status.
            Page = Reader.ReadToEnd()
        End Using
        Return Page
    End Function
End Class
