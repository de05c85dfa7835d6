' P10-P12: FormBase, the request token and the controls, through the ASP.NET runtime on the
' example page.
Public Class WebUiTests

    <Fact>
    Public Sub PageShowsHeaderFooterTabsAndControls()
        ' ExampleSite keeps the last page it received in Page, and each Post sends the form on
        ' that page together with the given name and value pairs.
        Dim Browser As New ExampleSite
        Dim Page As String = Browser.Get("Default.aspx")
        Assert.Contains("<h1>Pivot example</h1>", Page)
        Assert.Contains("Served through System.Web.Hosting.", Page)
        ' On the first load the Person tab is the active one. Its link posts back with the event
        ' target Tabs and the panel's ID as argument, while the Search panel is rendered but
        ' hidden.
        Assert.Contains("class=""tabpanelactivetab"" width=""100px""><a class=""tabpaneltab"" href=""javascript:__doPostBack('Tabs','PersonPanel')"">Person", Page)
        Assert.Contains("<div id=""SearchPanel"" style=""display:none"">", Page)
        Assert.Contains("showCalendarControl(document.getElementById('Born'))", Page)
        Assert.Contains("PivotControls/AddIdToHiddenInputs.js", Page)
        ' The page carries a hidden FormBaseTokenIndex field.
        ' SaveIsAcceptedOnceAndItsResubmissionRefused relies on this token.
        Assert.Contains("name=""FormBaseTokenIndex""", Page)
        Assert.Contains("<option value=""Germany"">Germany</option>", Page)
    End Sub

    <Fact>
    Public Sub TabClickPostsBackAndShowsTheOtherTab()
        Dim Browser As New ExampleSite
        Browser.Get("Default.aspx")
        ' These two fields are what the tab link's __doPostBack('Tabs','SearchPanel') would send.
        Dim Page As String = Browser.Post("__EVENTTARGET", "Tabs", "__EVENTARGUMENT", "SearchPanel")
        Assert.Contains("class=""tabpanelactivetab"" width=""100px""><a class=""tabpaneltab"" href=""javascript:__doPostBack('Tabs','SearchPanel')"">Search", Page)
        Assert.Contains("<div id=""PersonPanel"" style=""display:none"">", Page)
        Assert.Contains("Showing the Search tab.", Page)
    End Sub

    <Fact>
    Public Sub SaveIsAcceptedOnceAndItsResubmissionRefused()
        Dim Browser As New ExampleSite
        Browser.Get("Default.aspx")
        ' The first page's form is kept, with its token, so that the same request can be sent a
        ' second time.
        Dim Form As String = Browser.Page
        Dim Fields() As String = {"PersonName", "Ann", "Age", "42", "Born", "1970-05-06", "Country", "Germany", "Save", "Save"}
        Assert.Contains("Saved Ann, 42, of Germany.", Browser.Post(Fields))
        ' Restoring Page makes the next Post reuse the old form instead of the page that the first
        ' save returned.
        Browser.Page = Form
        Dim Again As String = Browser.Post(Fields)
        Assert.Contains("An attempt to resubmit the previous request was detected and cancelled.", Again)
        Assert.DoesNotContain("Saved Ann", Again)
    End Sub

    <Fact>
    Public Sub InvalidValuesAreReportedInTheHeader()
        Dim Browser As New ExampleSite
        Browser.Get("Default.aspx")
        ' Neither "old" nor "someday" parses as an age or a date. The errors are listed in the
        ' header as list items, and nothing is saved.
        Dim Page As String = Browser.Post("Age", "old", "Born", "someday", "Save", "Save")
        Assert.Contains("<ul><li>", Page)
        Assert.Contains("Age", Page)
        Assert.Contains("Born", Page)
        Assert.DoesNotContain("Saved ", Page)
    End Sub

    <Fact>
    Public Sub FilterBuildsAConditionAndLinksDrillDown()
        Dim Browser As New ExampleSite
        ' The sticky_mode value given in the query must come back in the drill-down link.
        Browser.Get("Default.aspx?sticky_mode=a")
        Dim Page As String = Browser.Post("Filter", "O'Neil", "Search", "Search")
        ' The apostrophe is doubled in the condition, and the page shows the condition
        ' HTML-encoded.
        Assert.Contains(HttpUtility.HtmlEncode(" where ((name like '%O''Neil%') or (city like '%O''Neil%'))"), Page)
        ' This takes the href of the element whose ID is Details. HtmlDecode then undoes entities
        ' such as &amp; before the query is parsed.
        Dim Link As String = System.Text.RegularExpressions.Regex.Match(Page, "id=""Details"" href=""([^""]*)""").Groups(1).Value
        Dim Url As New Pivot.WebUi.Url(HttpUtility.HtmlDecode(Link))
        Assert.Equal("details", Url.Parameters("sticky_view"))
        Assert.Equal("a", Url.Parameters("sticky_mode"))
        Assert.NotNull(Url.Parameters("History"))
        Assert.NotNull(Url.Parameters("HistoryKey"))
    End Sub

    <Fact>
    Public Sub HiddenFieldKeepsItsValueAcrossPostBacks()
        Dim Browser As New ExampleSite
        Browser.Get("Default.aspx")
        ' Visits is 1 after the first GET and 2 after one postback, so the hidden field keeps its
        ' value across requests and is raised on each one.
        Assert.Matches("name=""Visits"" id=""Visits"" value=""1""", Browser.Page)
        Browser.Post()
        Assert.Matches("name=""Visits"" id=""Visits"" value=""2""", Browser.Page)
    End Sub

    Private Class Frame
        Implements Pivot.WebUi.IWebControlContainer
        Public ReadOnly Property ChildContainer() As UI.WebControls.WebControl Implements Pivot.WebUi.IWebControlContainer.ChildContainer
            Get
                ' Each read returns a new Panel with the ID Inner. The test only needs some
                ' IWebControlContainer.
                Return New UI.WebControls.Panel With {.ID = "Inner"}
            End Get
        End Property
    End Class

    <Fact>
    Public Sub ClickHandlerSetsAContainersVisibility()
        Dim Page As New Example.DefaultPage
        Dim Button As New UI.WebControls.Button With {.ID = "Hide"}
        Page.FormBase.Client.RegisterClickHandlerSetVisible(Button, New Frame, False)
        ' The script function is named SetVisible followed by the button's ID. It is registered
        ' under the page type with the key "SetVisibleHide()".
        Assert.Equal("javascript: return SetVisibleHide();", Button.Attributes("onclick"))
        Assert.True(Page.ClientScript.IsClientScriptBlockRegistered(GetType(Example.DefaultPage), "SetVisibleHide()"))
    End Sub

    <Fact>
    Public Sub GridStateFromThePageLeavesNoRowInEditWhenUnsaved()
        Dim Grid As New Pivot.WebUi.Controls.LightDataGrid With {.ID = "Grid", .EditItemIndex = 2}
        ' Loading an empty StateBag resets the EditItemIndex of 2 that was set above to -1.
        Grid.LoadViewStateInPage(New UI.StateBag())
        Assert.Equal(-1, Grid.EditItemIndex)
    End Sub

End Class
