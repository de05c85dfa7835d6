Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Pivot.WebUi.Forms
Imports Pivot.WebUi.Normalform

Namespace WebUi.Controls

''' <summary>
''' Provides security checks and provides support for form drill-downs.
'''
''' <ul>
''' <li>Add a Role attribute to define the required for the link access<br />
''' (ie Role="Admin")</li>
''' <li>Add a Sticky Key to any query parameter names to support back-traversal<br />
''' (ie sticky_Filter="true")</li>
''' </ul>
'''
''' </summary>
Public Class SmartHyperLink
    Inherits HyperLink

    ''' <summary>
    ''' A link without a Role attribute is always accessible; when the attribute is present,
    ''' Pivot.Security.IsInRole decides.
    ''' </summary>
    Protected Function CanAccess() As Boolean
        If Not Attributes("Role") Is Nothing Then
            If Not Pivot.Security.IsInRole(Attributes("Role")) Then
                Return False
            End If
        End If
        Return True
    End Function

    Protected Overrides Sub Render(ByVal writer As System.Web.UI.HtmlTextWriter)
        ' Without access, the control writes nothing at all, not even a disabled link.
        If Not CanAccess() Then Return
        ' ImageUrl and NavigateUrl are changed only for this render and restored in Finally. A
        ' later render therefore starts from the stored values and does not prefix AppPath twice.
        Dim OldImageUrl As String = ImageUrl
        Dim OldNavigateUrl As String = NavigateUrl
        Try
            ' Abs URLs are prefixed with the application path; for example, AppPath "/Pivot" and
            ' "/img/go.gif" render as "/Pivot/img/go.gif".
            If Not AbsImageUrl = "" Then
                ImageUrl = Pivot.WebUi.AppPath & AbsImageUrl
            End If
            If Not AbsNagivateUrl = "" Then
                NavigateUrl = Pivot.WebUi.AppPath & AbsNagivateUrl
            End If
            ' Skipped when there is no HTTP context, because NavigateUrlModified reads the current
            ' request.
            If Not NavigateUrl = "" And HttpContext.Current IsNot Nothing Then
                NavigateUrl = NavigateUrlModified()
            End If
            MyBase.Render(writer)
        Finally
            ImageUrl = OldImageUrl
            NavigateUrl = OldNavigateUrl
        End Try
    End Sub

    Protected Function NavigateUrlModified() As String
        If Page Is Nothing Then
            Return NavigateUrl
        End If
        Dim CurrentFormUrl As New Url(Page.Request.Url.ToString)
        Dim DestinationUrl As New Url(NavigateUrl)

        ' Add any "sticky" parameters forward.
        Dim key As String
        ' Each current-page parameter starting with sticky_ is copied onto the target unless the
        ' target already sets it. For example, current sticky_Filter=true and target
        ' Edit.aspx?id=3 give a target that also carries sticky_Filter=true.
        For Each key In CurrentFormUrl.Parameters.Keys
            If key.StartsWith("sticky_") AndAlso DestinationUrl.Parameters(key) Is Nothing Then
                DestinationUrl.Parameters.Set(key, CurrentFormUrl.Parameters(key))
            End If
        Next

        ' Built from the current URL and the target text; its string form is what the trail lookup
        ' below searches for.
        Dim CurrentUrl As New Url(CurrentFormUrl, DestinationUrl.ToString)

        Dim FormBase As IFormBase
        If TypeOf Page Is IFormBase Then
            FormBase = CType(Page, IFormBase)
            ' A cancel link ignores its own target and returns the page's drill-up URL instead.
            If CancelLink Then
                Return FormBase.FormBase.CreateDrillUpUrl
            Else
                ' A target that is not in the current trail gets a drill-down URL built from it. A
                ' target already in the trail is returned as is, with its sticky parameters added.
                If FormBase.FormBase.CreateCurrentTrail.Find(CurrentUrl.ToString) Is Nothing Then
                    Return FormBase.FormBase.CreateDrillDownUrl(DestinationUrl).ToString
                Else
                    Return DestinationUrl.ToString
                End If
            End If
        Else
            Return DestinationUrl.ToString
        End If
    End Function

    Public Property AbsNagivateUrl() As String
        Get
            ' Concatenating with "" turns a missing ViewState entry into an empty string, which
            ' Render treats as not set.
            Return "" & ViewState("AbsNavigateUrl")
        End Get
        Set(ByVal Value As String)
            ViewState("AbsNavigateUrl") = Value
        End Set
    End Property

    Public Property AbsImageUrl() As String
        Get
            Return "" & ViewState("AbsImageUrl")
        End Get
        Set(ByVal Value As String)
            ViewState("AbsImageUrl") = Value
        End Set
    End Property

    Public Property CancelLink() As Boolean
        Get
            Return CBool(ViewState("CancelLink"))
        End Get
        Set(ByVal Value As Boolean)
            ' Setting True also puts the non-empty "#Cancel" into NavigateUrl. That makes Render
            ' call NavigateUrlModified, which returns the drill-up URL on IFormBase pages. Setting
            ' False leaves NavigateUrl unchanged.
            If Value Then NavigateUrl = "#Cancel"
            ViewState("CancelLink") = Value
        End Set
    End Property
End Class
End Namespace
