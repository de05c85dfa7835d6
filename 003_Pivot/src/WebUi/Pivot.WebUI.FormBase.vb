' Supplies the shared page behaviour for an IFormBase host. That covers header/footer loading, an
' access check, request tokens, and a breadcrumb trail kept in session and linked through the
' History/HistoryKey query parameters. It also covers error and message display, a lazily opened
' SQL connection, filters held in view state, and client-script helpers in ClientClass. The host
' must call OnInit during its init and OnUnload at the end of the request. The trail flows from
' PreviousTrail, which reads the incoming parameters, to CreateCurrentTrail, which appends this
' page, to CurrentTrailEntry, which stores it once, and finally into the drill URLs. When the host
' is embedded in another IFormBase page, trail, messages and tokens defer to that page's FormBase.
Option Explicit On

Imports Pivot.Lists

Namespace WebUi
Public Class FormBase

    ''' <summary>
    ''' Every request, response, view state and script registration goes through this host.
    ''' </summary>
    Private _Host As IFormBase
    Private _Trail As Breadcrumbs
    Private _RequestToken As RequestToken
    ''' <summary>
    ''' Cached so the trail is stored in the session at most once per FormBase instance.
    ''' </summary>
    Private _CurrentTrail As SessionStore.Entry
    Private Const ReferrerAttributeName As String = "FormBase_ReferrerAddress"
    Private _BreadcrumbTitle As String
    Private _Connection As SqlClient.SqlConnection
    Public ReadOnly Client As New ClientClass(Me)

    Public Sub New(ByVal Host As IFormBase)
        Me._Host = Host
        ' Passing a delegate defers resolving the page until the token code needs it.
        _RequestToken = New RequestToken(AddressOf GetPage)
    End Sub

    Private Function GetPage() As Web.UI.Page
        ' Casting the host to Control and taking its Page gives the containing page; when the host
        ' is the page itself, this is the same object.
        Return DirectCast(_Host.Page, Web.UI.Control).Page
    End Function

    Private Function HasHeaderFooter() As Boolean
        ' Concatenating with "" makes a Nothing filename count as empty.
        If "" & _Host.HeaderFilename() = "" Then Return False
        Return True
    End Function

    Private Function TrailSessionStore() As SessionStore
        ' One store per session under "TrailStore", created on first use and shared by every
        ' FormBase in that session.
        With Web.HttpContext.Current.Session
            If .Item("TrailStore") Is Nothing Then
                .Item("TrailStore") = New SessionStore(100)
            End If
            Return CType(.Item("TrailStore"), SessionStore)
        End With
    End Function

    Private Function PreviousTrail() As Breadcrumbs
        Dim Index As Integer
        Dim Key As Integer

        ' History and HistoryKey must both be present; if either is missing the page starts a
        ' fresh, empty trail.
        If _Host.Request("History") Is Nothing Then
            Return New Breadcrumbs
        End If

        If _Host.Request("HistoryKey") Is Nothing Then
            Return New Breadcrumbs
        End If


        ' Both values are converted from query text, so a non-numeric value throws here.
        Index = CType(_Host.Request("History"), Integer)
        Key = CType(_Host.Request("HistoryKey"), Integer)

        Dim Trail As Breadcrumbs = CType(TrailSessionStore.Item(Index, Key).Data, Breadcrumbs)

        If Trail Is Nothing Then Trail = New Breadcrumbs
        ' Cloning means appending the current page later leaves the stored previous trail
        ' unchanged, so the back links of other pages stay intact.
        Return Trail.Clone
    End Function

    Friend Function CurrentTrailEntry() As SessionStore.Entry
        ' The first call builds and stores the trail; later calls return the same entry, so every
        ' URL generated during one request points to the same Index and Key.
        If _CurrentTrail Is Nothing Then
            Dim Entry As SessionStore.Entry = _
                TrailSessionStore.Store(CreateCurrentTrail)
            _CurrentTrail = Entry
        End If

        Return _CurrentTrail
    End Function

    Public Class BeforeBreadcrumbCreateEventArgs
        Inherits EventArgs

        Public BreadcrumbTitle As String
        Public Url As String
    End Class

    Public Event BeforeBreadcrumbCreate(ByVal sender As Object, ByVal e As BeforeBreadcrumbCreateEventArgs)

    Public Function CreateCurrentTrail() As Breadcrumbs
        ' When the host is a control inside another IFormBase page, that page's FormBase builds
        ' the trail, giving one trail per request.
        If TypeOf DirectCast(_Host.Page, Web.UI.Control).Page() Is IFormBase Then
            Dim ParentForm As IFormBase = CType(DirectCast(_Host.Page, Web.UI.Control).Page, IFormBase)

            If ParentForm.FormBase Is Me Then
                ' Everything is fine - just continue with the normal flow here
            Else
                Return ParentForm.FormBase.CreateCurrentTrail
            End If
        End If

        Dim Args As New BeforeBreadcrumbCreateEventArgs
        Args.BreadcrumbTitle = Me.BreadcrumbTitle
        Args.Url = _Host.Request.URL.ToString

        ' Handlers may change both the title and the Url; the title is written back, while the Url
        ' is used only for the new breadcrumb.
        RaiseEvent BeforeBreadcrumbCreate(Me, Args)

        Me.BreadcrumbTitle = Args.BreadcrumbTitle

        ' BreadcrumbTitle must be set before the first drill URL is generated, because generating
        ' a URL is what creates the trail.
        If BreadcrumbTitle = "" Then
            Throw New RecoverableException("A request to generate a new URL was made before the title of the current page was set. Ensure the title is set before any navigation URLs are generated.")
        End If

        Return PreviousTrail.Add(New Breadcrumb(Me.BreadcrumbTitle, Args.Url))
    End Function

    ' Adds on the current trail to the supplied url
    Public Function CreateDrillDownUrl(ByVal Uri As Url) As Url
        Dim NewURI As Url

        ' The copy receives the current entry's Index and Key, so the target page's PreviousTrail
        ' finds a trail that ends with this page. For example, entry 3 with key 817 gives
        ' History=3&HistoryKey=817.
        NewURI = New Url(Uri.ToString)
        NewURI.Parameters("History") = CStr(CurrentTrailEntry.Index)
        NewURI.Parameters("HistoryKey") = CStr(CurrentTrailEntry.Key)

        Return NewURI
    End Function

    Public Function CreateDrillAcrossUrl(ByVal Uri As Url) As Url
        Dim NewURI As Url
        ' Reuses the History parameters carried by the last breadcrumb's URL, so the target page
        ' shares this page's parent trail instead of being nested below it.
        Dim History As Integer = CInt(CurrentUrl.Parameters("History"))
        Dim HistoryKey As Integer = CInt(CurrentUrl.Parameters("HistoryKey"))

        NewURI = New Url(Uri.ToString)
        NewURI.Parameters("History") = CStr(History)
        NewURI.Parameters("HistoryKey") = CStr(HistoryKey)

        Return NewURI
    End Function

    Public Function CurrentUrl() As Url
        ' Returns the last breadcrumb's URL, which is this page's URL as possibly altered by a
        ' BeforeBreadcrumbCreate handler.
        Dim Trail As Breadcrumbs = CType(CurrentTrailEntry.Data, Breadcrumbs)

        If Trail.Count >= 0 Then
            Return New Url(Trail(Trail.Count - 1).FullUrl)
        Else
            Return New Url(_Host.Request.Url.ToString)
        End If
    End Function

    Public Function CreateDrillUpUrl() As String
        Dim Trail As Breadcrumbs = CType(CurrentTrailEntry.Data, Breadcrumbs)

        ' With a trail of [List, Detail] this returns List's URL; with a single breadcrumb it
        ' returns the page's own URL.
        If Trail.Count > 1 Then
            Return Trail(Trail.Count - 1 - 1).FullUrl
        Else
            Return Trail(Trail.Count - 1).FullUrl
        End If
    End Function

    Public Function CreateRestartPageWithFilterUrl(ByVal Parameters As Specialized.NameValueCollection) As String
        ' Merges the new parameters into all of the current ones, overwriting same-named keys, and
        ' hands the full set to CreateRestartPageUrl, so no existing parameter is lost.
        Dim URI As New Url(CurrentUrl.ToString)
        Dim Key As String

        For Each Key In Parameters
            URI.Parameters.Set(Key, Parameters(Key))
        Next

        Return CreateRestartPageUrl(URI.Parameters)
    End Function

    ' Wraps the passed URL in Pivot parameters uri
    Public Function CreateNewPageUrlWithParams(ByVal Uri As Url, ByVal Parameters As Specialized.NameValueCollection) As Url
        Dim ResultUri As Url
        Dim Key As String

        ResultUri = New Url(Uri.ToString)

        For Each Key In Parameters
            ResultUri.Parameters.Set(Key, Parameters(Key))
        Next
        Return ResultUri
    End Function

    ''' <summary>
    ''' Keeps only the current URL's parameters whose keys begin "sticky_" or "History" (which also
    ''' covers HistoryKey) and then adds the supplied ones. For example,
    ''' "?sticky_popup=1&amp;id=5&amp;History=3&amp;HistoryKey=9" with {mode=edit} loses id and
    ''' gains mode=edit.
    ''' </summary>
    Public Function CreateRestartPageUrl(ByVal Parameters As Specialized.NameValueCollection) As String
        Dim URI As Url
        Dim Params As NameValueCollection
        Dim Key As String
        Dim Value As String

        URI = New Url(CurrentUrl.ToString)
        Params = New Pivot.Lists.NameValueCollection

        For Each Key In URI.Parameters
            If Key.StartsWith("sticky_") Then
                Params.Add(Key, URI.Parameters(Key))
            End If

            If Key.StartsWith("History") Or Key.StartsWith("HistoryKey") Then
                Params.Add(Key, URI.Parameters(Key))
            End If
        Next

        URI.Parameters = Params

        For Each Key In Parameters
            URI.Parameters(Key) = Parameters(Key)
        Next

        Return URI.ToString
    End Function

    Public ReadOnly Property Header() As IHeader
        Get
            If HasHeaderFooter() = False Then Throw New Exception("No header")
            ' Finds the header by the "ucHeader" ID assigned in OnInit.
            Return CType(DirectCast(_Host.Page, Web.UI.Control).FindControl("ucHeader"), IHeader)
        End Get
    End Property

    ' --------------------------------------------------------------------------
    '  Stuff the host Form does must do in response to various events handled
    '   by this control.
    Public Sub OnInit(ByVal e As EventArgs)
        ' The header is inserted at position 0 before the host's own init runs, and the footer is
        ' appended after it, so the two wrap the controls the host adds.
        If HasHeaderFooter() = True Then
            Dim ctlHeader As Web.UI.UserControl = CType(_Host.Page.LoadControl(Globals.AppPath & _Host.HeaderFilename), Web.UI.UserControl)
            ctlHeader.ID = "ucHeader"
            DirectCast(_Host.Page, System.Web.UI.Control).Controls.AddAt(0, ctlHeader)
        End If

        _Host.OnInit(e)

        If HasHeaderFooter() = True Then
            DirectCast(_Host.Page, System.Web.UI.Control).Controls.Add(_Host.Page.LoadControl(Globals.AppPath & _Host.FooterFilename))
        End If

        ' Access is checked after the controls are loaded; only a top-level FormBase validates the
        ' request token.
        OnInit_Authenticate()
        If IsEmbeddedInPivotPage() = False Then
            ' We don't want to break the tokens when we are embedded in an IFormBase page.
            _RequestToken.ValidateNextToken()
        End If
    End Sub

    Public Sub OnPageLoad(ByVal IsPostBack As Boolean)
    End Sub

    Public Sub RestartPageWithFilter(ByVal Parameters As Specialized.NameValueCollection)
        ' Restarts the current page with the specified parameters
        _Host.Response.Redirect(CreateRestartPageWithFilterUrl(Parameters))
    End Sub

    Public Sub RestartPage(ByVal Parameters As Specialized.NameValueCollection)
        ' Restarts the current page with the specified parameters
        _Host.Response.Redirect(CreateRestartPageUrl(Parameters))
    End Sub

    ReadOnly Property OriginalReferrer() As System.Uri
        Get
            Return New System.Uri(CreateDrillUpUrl())
        End Get
    End Property

    Public ReadOnly Property IsPopup() As Boolean
        Get
            ' Any value of sticky_popup counts, and because sticky_ parameters survive restarts,
            ' popup mode carries across them.
            Return _Host.Request("sticky_popup") Is Nothing = False
        End Get
    End Property

    Private Sub OnInit_Authenticate()
        Try
            ' On any failure the session is signed out and the exception rethrown, so the page
            ' does not continue.
            _Host.CheckAccess()
        Catch ex As Exception
            Security.Globals.SignOut(System.Web.HttpContext.Current.Session)
            Throw ex
        End Try
    End Sub

    Private Function IsEmbeddedInPivotPage() As Boolean
        If TypeOf DirectCast(_Host.Page, Web.UI.Control).Page() Is IFormBase Then
            ' Embedded means the containing page implements IFormBase with a different FormBase; a
            ' page hosting itself is not embedded.
            If CType(DirectCast(_Host.Page, Web.UI.Control).Page(), IFormBase).FormBase IsNot Me Then Return True
        End If

        Return False
    End Function

    Public Property ErrorMessage() As String
        Get
            ' Embedded forms pass messages up to the outer FormBase; otherwise the Header getter
            ' is used, which throws when there is no header file.
            If IsEmbeddedInPivotPage() Then
                Return CType(DirectCast(_Host.Page, Web.UI.Control).Page(), IFormBase).FormBase.ErrorMessage
            Else
                Return Header.ErrorMessage
            End If
        End Get
        Set(ByVal Value As String)
            If IsEmbeddedInPivotPage() Then
                CType(DirectCast(_Host.Page, Web.UI.Control).Page(), IFormBase).FormBase.ErrorMessage = Value
            Else
                Header.ErrorMessage = Value
            End If
        End Set
    End Property

    Public Property Message() As String
        Get
            If IsEmbeddedInPivotPage() Then
                Return CType(DirectCast(_Host.Page, Web.UI.Control).Page(), IFormBase).FormBase.Message
            Else
                Return Header.Message
            End If
        End Get
        Set(ByVal Value As String)
            If IsEmbeddedInPivotPage() Then
                CType(DirectCast(_Host.Page, Web.UI.Control).Page(), IFormBase).FormBase.Message = Value
            Else
                Header.Message = Value
            End If
        End Set
    End Property


    Public ReadOnly Property Connection() As SqlClient.SqlConnection
        Get
            ' Opened on first use and shared by all callers in the request until OnUnload closes
            ' it.
            If _Connection Is Nothing Then
                _Connection = _Host.NewConnection
                _Connection.Open()
            End If
            Return _Connection
        End Get
    End Property

    Public Property BreadcrumbTitle() As String
        Get
            ' Concatenation means this never returns Nothing, which lets the empty-title check in
            ' CreateCurrentTrail use "".
            Return "" & _BreadcrumbTitle
        End Get
        Set(ByVal Value As String)
            _BreadcrumbTitle = Value
        End Set
    End Property

    Public Sub OnUnload()
        If _Connection IsNot Nothing Then
            _Connection.Close()
            _Connection = Nothing
        End If
    End Sub

    Friend ReadOnly Property Host As IFormBase
        Get
            Return _Host
        End Get
    End Property

    Public Sub EnsureUniquePostBack()
        If IsEmbeddedInPivotPage() = False Then
            ' ChildPage is True when the host is itself the page; a control host is allowed only
            ' if its page also implements IFormBase.
            Dim ChildPage As Boolean = DirectCast(_Host.Page, Web.UI.Control).Page Is _Host.Page
            Dim ChildImplementsControl As Boolean = (TypeOf DirectCast(_Host.Page, Web.UI.Control).Page Is IFormBase)

            If ChildPage = False And (ChildImplementsControl = False) Then
                Throw New Exception("Request token handling only available for IFormBase controls that are hosted in pages that also implement IFormBase.")
            End If
        End If

        ' Embedded forms consume the token without the host check.
        _RequestToken.ConsumeToken()
    End Sub

    Public Sub HandleException(ByVal Exception As Exception)
        Dim Ex As Sql.DBException
        Dim ShowErrorTrace As Boolean = False

        ' Check the config to see if we're supposed to always show the error traces
        If System.Configuration.ConfigurationSettings.AppSettings.Get("ExceptionHandling_AlwaysShowErrorTrace") = "1" Then
            ' A config value of exactly "1" turns trace output on; any other value or a missing
            ' key leaves it off.
            ShowErrorTrace = True
        End If

        If TypeOf Exception Is Sql.DBException Then
            ' Something has gone wrong on the database
            Ex = CType(Exception, Sql.DBException)
            If ShowErrorTrace = True Then
                ' Wrapping the original error and stack in an HTML comment keeps them out of the
                ' rendered page but present in its source.
                ErrorMessage = Exception.Message & vbNewLine & "<!--" & vbNewLine & "OriginalError: " & Ex.OriginalError & vbNewLine & "Stack: " & vbNewLine & Ex.StackTrace & vbNewLine & "-->"
            Else
                ErrorMessage = Ex.Message
            End If
        ElseIf TypeOf Exception Is RecoverableException Then
            ' Display the exception on the screen
            ' Probably because validations went wrong
            ErrorMessage = Exception.Message
        ElseIf TypeOf Exception Is System.Threading.ThreadAbortException Then
            ' This happens when we redirect - it isn't really an exception
            Throw Exception

        Else
            ' Some other kind of application exception.
            ErrorMessage = Exception.Message

            ' But we want a friendly error message to be displayed
            ' so let the exception bubble up
            Throw Exception
        End If
    End Sub

    Public Property Filters() As Sql.Conditions.EqualityConditions
        Get
            ' Created on first read and kept in view state under "FormBase_Filters", so filters
            ' survive postbacks of the same page.
            If _Host.ViewState("FormBase_Filters") Is Nothing Then
                _Host.ViewState("FormBase_Filters") = New Sql.Conditions.EqualityConditions
            End If

            Return CType(_Host.ViewState("FormBase_Filters"), Sql.Conditions.EqualityConditions)
        End Get
        Set(ByVal Value As Sql.Conditions.EqualityConditions)
            _Host.ViewState("FormBase_Filters") = Value
        End Set
    End Property

    ''' <summary>
    ''' Builds JavaScript blocks and registers them through the owning FormBase's host.
    ''' </summary>
    Public Class ClientClass
        Private ReadOnly FormBase As FormBase
        Friend Sub New(ByVal FormBase As FormBase)
            Me.FormBase = FormBase
        End Sub

        Public Sub Maximise()
            ' Resizes the window to take over the entire screen
            FormBase._Host.RegisterClientScriptBlock("FormBase_Maximimise", Join(New String() {"<Script Language=JavaScript>", _
              "  <!--", _
              "  self.moveTo(0,0);", _
              "  self.resizeTo(screen.availWidth,screen.availHeight);", _
              "  -->", _
              "</Script>"}, vbNewLine))
        End Sub

        Public Sub SetPosition(ByVal Left As Integer, ByVal Top As Integer, ByVal Width As Integer, ByVal Height As Integer)
            ' The key is fixed, so the block registered for a single key holds the position from
            ' only one of several calls.
            FormBase._Host.RegisterClientScriptBlock("FormBase_SetPosition", Join(New String() {"<Script Language=JavaScript>", _
              "  <!--", _
              "  self.moveTo(" & Left & ", " & Top & ");", _
              "  self.resizeTo(" & Width & ", " & Height & ");", _
              "  -->", _
              "</Script>"}, vbNewLine))
        End Sub

        Public Sub ScrollTo(ByVal Left As Integer, ByVal Top As Integer)
            ' Scrolls the client to the specified pixel position
            FormBase._Host.RegisterStartupScript("FormBase_ScrollTo", AsScriptBlock("scrollTo(" & Left & "," & Top & ");"))
        End Sub

        Private Function AsScriptBlock(ByVal Javascript As String, Optional ByVal CatchErrors As Boolean = False) As String
            ' The empty catch means a missing element does not stop the remaining page script.
            If CatchErrors Then
                Return "<Script Language=JavaScript>" & vbNewLine & " try {" & Javascript & "} catch (e) {} " & vbNewLine & "</script>"
            Else
                Return "<Script Language=JavaScript>" & vbNewLine & Javascript & vbNewLine & "</script>"
            End If
        End Function


        Public Sub SetFocusControl(ByVal Control As Web.UI.Control)
            FormBase._Host.RegisterStartupScript("FormBase_SetFocus", AsScriptBlock(Join(New String() {"document.getElementById('" & Control.ClientID & "').scrollIntoView();", "document.getElementById('" & Control.ClientID & "').focus();"}, vbNewLine), True))
        End Sub

        Public Sub EnsureControlOnScreen(ByVal Control As Web.UI.Control)
            FormBase._Host.RegisterStartupScript("FormBase_EnsureControlOnScreen", AsScriptBlock("document.getElementById('" & Control.ClientID & "').scrollIntoView();", True))
        End Sub

        Public Sub SetVisible(ByVal Target As Web.UI.Control, ByVal Visible As Boolean)
            ' Including the ClientID in the key gives each target its own startup block.
            FormBase._Host.RegisterStartupScript("SetVisible_" & Target.ClientId, AsScriptBlock(GetVisibleJs(Target, Visible), True))
        End Sub

        Public Sub RegisterClickHandlerSetVisible(ByVal Button As Web.UI.Control, ByVal Targets() As Web.UI.WebControls.WebControl, ByVal Visibilities() As Boolean)
            ' The name includes "()", so the same text serves as declaration and call. For
            ' ClientID "btnShow" this gives function SetVisiblebtnShow(){...} and the onclick
            ' "javascript: return SetVisiblebtnShow();".
            Dim FunctionName As String = "SetVisible" & Button.ClientID & "()"
            Dim Script As New System.Text.StringBuilder

            Script.Append("<SCRIPT language=JavaScript>" & vbNewLine)
            Script.Append("function " & FunctionName & "{" & vbNewLine)

            Dim I As Integer
            ' Targets and Visibilities are paired by index, so Visibilities needs at least
            ' Targets.Length entries.
            For I = 0 To Targets.Length - 1
                Script.Append(GetVisibleJs(Targets(I), Visibilities(I)))
            Next

            ' Returning false from the onclick cancels the button's default action, so the click
            ' only toggles visibility.
            Script.Append("return false;" & vbNewLine)
            Script.Append("}" & vbNewLine)
            Script.Append("</SCRIPT>")

            FormBase._Host.RegisterClientScriptBlock(FunctionName, Script.ToString)

            ' Only WebControl and UserControl buttons can receive the onclick attribute; any other
            ' type throws.
            If TypeOf Button Is Web.UI.WebControls.WebControl Then
                CType(Button, Web.UI.WebControls.WebControl).Attributes("onclick") = "javascript: return " & FunctionName & ";"
            ElseIf TypeOf Button Is Web.UI.UserControl Then
                CType(Button, Web.UI.UserControl).Attributes.Add("onclick", "javascript: return " & FunctionName & ";")
            Else
                Throw New Exception("Unexpected Button type.")
            End If
        End Sub

        Public Sub RegisterClickHandlerSetVisible(ByVal Button As Web.UI.IAttributeAccessor, ByVal Target As IWebControlContainer, ByVal Visible As Boolean)
            ' Wraps the single container's ChildContainer in one-element arrays for the array
            ' overload.
            RegisterClickHandlerSetVisible(Button, New Web.UI.WebControls.WebControl() {Target.ChildContainer}, New Boolean() {Visible})
        End Sub

        Friend Shared Function GetVisibleJs(ByVal Control As Web.UI.Control, ByVal Visible As Boolean) As String
            ' The element ID goes through Pivot.WebUi.Client.CJSString; visible targets get
            ' display 'inline' and hidden ones 'none'.
            Return "document.getElementById(" & Pivot.WebUi.Client.CJSString(Control.ClientID) & ").style.display = " & IIf(Visible, "'inline'", "'none'") & ";"
        End Function
    End Class
End Class
End Namespace
