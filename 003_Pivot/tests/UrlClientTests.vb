Imports Pivot.WebUi

' P9, P10: Url parsing and writing; client script helpers, PopupForm and ControlAdapter.
Public Class UrlClientTests

    <Fact>
    Public Sub UrlRoundTripsItsParameters()
        Dim Address As New Url("http://host/app/page.aspx?a=1&b=x%20y")
        Assert.Equal("http://host/app/page.aspx", Address.Prefix)
        Assert.Equal("x y", Address.Parameters("b"))
        Address.Parameters("c") = "&="
        ' Parameters are decoded when parsed and re-encoded in form style: a space becomes "+",
        ' and "&" and "=" become %26 and %3d.
        Assert.Equal("http://host/app/page.aspx?a=1&b=x+y&c=%26%3d", Address.ToString())
        ' Writing through System.Uri and parsing again gives the same text.
        Assert.Equal(Address.ToString(), New Url(Address.ToSystemUri()).ToString())
        ' With no query, no "?" is added.
        Assert.Equal("page.aspx", New Url("page.aspx").ToString())
        ' Empty segments between "&" are skipped, and a name without "=" gets "".
        Dim Loose As New Url("page.aspx?a=1&&flag&")
        Assert.Equal("1", Loose.Parameters("a"))
        Assert.Equal("", Loose.Parameters("flag"))
    End Sub

    <Fact>
    Public Sub RelativeUrlsResolveAgainstTheirContext()
        Dim Context As New Url("http://host/app/list.aspx?x=1")
        ' A relative path takes the context's folder but not its query.
        Assert.Equal("http://host/app/edit.aspx?id=2", New Url(Context, "edit.aspx?id=2").ToString())
        ' A path starting with "/" stays as given and gains no host.
        Assert.Equal("/root.aspx", New Url(Context, "/root.aspx").ToString())
        Assert.Equal("http://other/a.aspx", New Url(Context, "http://other/a.aspx").ToString())
    End Sub

    <Fact>
    Public Sub ClientScriptsAreSetOnControls()
        Dim Button As New UI.WebControls.Button With {.ID = "Go"}
        Client.AddConfirmation(Button, "Delete 'all'?")
        ' Single quotes are escaped with a backslash inside the JavaScript string.
        Assert.Equal("javascript:return confirm('Delete \'all\'?')", Button.Attributes("onclick"))
        Client.AddMessage(Button, "a" & vbCrLf & "b\")
        ' AddMessage replaces the onclick script set by AddConfirmation instead of adding to it;
        ' CRLF becomes \r\n and a backslash is doubled.
        Assert.Equal("javascript:alert('a\r\nb\\')", Button.Attributes("onclick"))
        Dim Box As New UI.WebControls.TextBox With {.ID = "Box"}
        Client.RegisterEnterKeypressHandler(Box, Button)
        ' Key code 13 (Enter) clicks the button found by its ID and returns false to stop the
        ' default action.
        Assert.Equal("javascript:if (event.keyCode == 13){document.getElementById('Go').click();return false;};", Box.Attributes("onkeypress"))
        Dim Culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' The German culture uses a decimal comma, so this checks that 10.5 is written with a
        ' point.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Client.AddValueEnumeration(Button, Box, New Double() {0, 10.5, 0}, New CompareTypes() {CompareTypes.LessThan, CompareTypes.GreaterThan, CompareTypes.Equal}, New Pivot.Sql.Conditions.JoinTypes() {Pivot.Sql.Conditions.JoinTypes.WithOr, Pivot.Sql.Conditions.JoinTypes.WithAnd, Pivot.Sql.Conditions.JoinTypes.WithOr}, "Sure?", EventTypes.Change)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
        End Try
        ' The arrays run in parallel: the first join links the first two tests and the second join
        ' the last two, so the third join is not used; on a cancelled confirm the box is cleared.
        Assert.Equal("javascript:if(Box.value < 0 || Box.value > 10.5 && Box.value == 0){if( confirm('Sure?')){return 1;}else{Box.value = '';return 0;}} else {return 1;}", Button.Attributes("onchange"))
        Assert.Equal("document.getElementById('Box')", Client.GetReference("Box"))
    End Sub

    <Fact>
    Public Sub PopupSelectionWritesBackToTheOpener()
        ' popup_valueid and popup_textid name the opener's fields that receive the value and the
        ' text.
        Dim Request As New HttpRequest("", "http://host/pick.aspx", "popup_valueid=Value&popup_textid=Text")
        Dim Link As String = Client.PopupSelectionUrl(Request, "7", "Seven")
        ' The script in the link is HTML-encoded.
        Assert.Contains(HttpUtility.HtmlEncode("parent.opener.document.getElementById('Value').value='7';"), Link)
        Assert.Contains(HttpUtility.HtmlEncode("parent.opener.document.getElementById('Text').value='Seven';"), Link)
    End Sub

    <Fact>
    Public Sub ControlAdapterReachesUserAndWebControls()
        Dim Box As New UI.WebControls.TextBox With {.ID = "Box"}
        Dim Adapter As New ControlAdapter(Box)
        Assert.Equal("Box", Adapter.Id)
        Adapter.Attributes("title") = "t"
        ' Attributes set through the adapter land on the TextBox itself.
        Assert.Equal("t", Box.Attributes("title"))
        Dim Part As New UI.UserControl With {.ID = "Part"}
        ' For a UserControl, the adapter returns the same instance and its ID.
        Assert.Same(Part, New ControlAdapter(Part).Control)
        Assert.Equal("Part", New ControlAdapter(Part).Id)
    End Sub

End Class
