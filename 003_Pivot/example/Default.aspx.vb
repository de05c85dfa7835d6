Imports Pivot.WebUi
Imports Pivot.WebUi.Controls

''' <summary>
''' A page on FormBase: two tabs, the library's input controls, a request token on Save, a
''' filter condition and a drill-down link.
''' </summary>
Public Class DefaultPage
    Inherits Page
    Implements IFormBase

    ''' <summary>
    ''' Shared page behaviour is delegated to this FormBase, which calls back through the IFormBase
    ''' members below.
    ''' </summary>
    Private ReadOnly _FormBase As FormBase
    Protected WithEvents Tabs As TabPanel
    Protected PersonPanel, SearchPanel As Panel
    Protected PersonName As SmartTextBox
    Protected Born As DateBox
    Protected Age As ValidateBox
    Protected Country As SmartDropDownList
    Protected WithEvents Save, Search As Button
    Protected Saved, Condition As SafeLabel
    Protected Filter As FilterTextbox
    Protected Details As SmartHyperLink
    Protected Visits As Pivot.WebUi.Controls.HiddenField

    Public Sub New()
        ' Built in the constructor so it exists before any page event.
        _FormBase = New FormBase(Me)
        _FormBase.BreadcrumbTitle = "Example"
    End Sub

#Region " IFormBase "

    Protected Overrides Sub OnInit(ByVal e As EventArgs)
        ' The base Page.OnInit is not called here. It runs in FormOnInit, the IFormBase.OnInit
        ' implementation.
        _FormBase.OnInit(e)
    End Sub

    Private Sub FormOnInit(ByVal e As EventArgs) Implements IFormBase.OnInit
        MyBase.OnInit(e)
        ' Tabs are added on every request, postbacks included, since init runs each time. Each tab
        ' shows its panel through a ControlAdapter.
        Tabs.Tabs.Add(New TabPanelEntry("Person", Unit.Pixel(100), New ControlAdapter(PersonPanel)))
        Tabs.Tabs.Add(New TabPanelEntry("Search", Unit.Pixel(100), New ControlAdapter(SearchPanel)))
    End Sub

    Private Sub FormRegisterStartupScript(ByVal Key As String, ByVal Script As String) Implements IFormBase.RegisterStartupScript
        ' Scripts are keyed under this page's type, so one key registers one script.
        ClientScript.RegisterStartupScript(GetType(DefaultPage), Key, Script)
    End Sub

    Private Sub FormRegisterClientScriptBlock(ByVal Key As String, ByVal Script As String) Implements IFormBase.RegisterClientScriptBlock
        ClientScript.RegisterClientScriptBlock(GetType(DefaultPage), Key, Script)
    End Sub

    Private Function FormViewState() As StateBag Implements IFormBase.ViewState
        Return ViewState
    End Function

    ''' <summary>
    ''' Left empty: every visitor may use the page.
    ''' </summary>
    Private Sub CheckAccess() Implements IFormBase.CheckAccess
    End Sub

    Private Function NewConnection() As SqlClient.SqlConnection Implements IFormBase.NewConnection
        ' Any FormBase path that needs a connection fails here.
        Throw New NotSupportedException("This example uses no database.")
    End Function

    Private Function HeaderFilename() As String Implements IFormBase.HeaderFilename
        Return "Header.ascx"
    End Function

    Private Function FooterFilename() As String Implements IFormBase.FooterFilename
        Return "Footer.ascx"
    End Function

    Private Function FormPage() As TemplateControl Implements IFormBase.Page
        Return Me
    End Function

    Private Function FormRequest() As HttpRequest Implements IFormBase.Request
        Return Request
    End Function

    Private Function FormResponse() As HttpResponse Implements IFormBase.Response
        Return Response
    End Function

    Public ReadOnly Property FormBase() As FormBase Implements IFormBase.FormBase
        Get
            Return _FormBase
        End Get
    End Property

#End Region

    Private Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' The countries are added only on the first request.
        If Not IsPostBack Then
            Country.Items.Add("Australia")
            Country.Items.Add("Germany")
            Country.Items.Add("New Zealand")
        End If
        ' Val of an empty field is 0, so the first load stores 1. The count then rises on every
        ' load, postbacks included, as the hidden field carries it between requests.
        Visits.Value = CStr(Val(Visits.Value) + 1)
    End Sub

    Private Sub Tabs_AfterClick(ByVal e As TabPanel.AfterClickEventArgs) Handles Tabs.AfterClick
        _FormBase.Message = "Showing the " & e.Selected.Text & " tab."
    End Sub

    Private Sub Save_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Save.Click
        Try
            ' Runs first, so nothing is shown as saved if it throws. It and every later error go
            ' to FormBase.HandleException.
            _FormBase.EnsureUniquePostBack()
            Dim Exceptions As New Pivot.Sql.ExceptionList
            Dim Years As Integer, Birthday As Date
            ' Store adds problems to Exceptions instead of throwing, so both inputs are checked,
            ' and ThrowAll reports them together before Saved is set.
            Age.Store(Years, Exceptions)
            Born.Store(Birthday, Exceptions)
            Exceptions.ThrowAll()
            Saved.Text = "Saved " & PersonName.Text & ", " & Years & ", of " & Country.SelectedValue & "."
        Catch ex As Exception
            _FormBase.HandleException(ex)
        End Try
    End Sub

    Private Sub Search_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Search.Click
        ' Builds the condition from the filter text over the name and city columns, and shows it
        ' with its WHERE.
        Condition.Text = Filter.CreateCondition(New String() {"name", "city"}).RenderWithWhere()
    End Sub

End Class
