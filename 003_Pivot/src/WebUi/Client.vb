' Builds client-side JavaScript for ASP.NET controls: confirm and alert prompts, a confirm that
' fires only when a field's value meets numeric conditions, Enter-key handling, and a popup
' selector. The popup pieces work as a pair. RegisterPopup puts the target control ids into the
' popup page's URL and wires an onclick that opens it. The popup page then calls
' PopupSelectionUrl, which reads those ids back from the request to write the chosen value and
' text into the opener. Message texts and values are quoted and escaped by CJSString.
Imports System.Web
Imports Pivot.WebUi

Namespace WebUi

''' <summary>
''' The client event an AddValueEnumeration check is attached to: onchange, onclick or onblur.
''' </summary>
Public Enum EventTypes
	Click
	Change
	LostFocus
End Enum

Public Enum CompareTypes
	LessThan
	LessThanEqual
	[Equal]
	GreaterThan
	GreaterThanEqual
	NotEqual
End Enum


Public Interface IPopupForm
    Function AbsUrl() As String
    Function Width() As Integer
    Function Height() As Integer
End Interface

Public Interface IWebControlContainer
    ReadOnly Property ChildContainer() As System.Web.UI.WebControls.WebControl
End Interface

Public Class Client

    ''' <summary>
    ''' Query parameter names; ArgumentPopup shares the sticky_ prefix, making it sticky_popup.
    ''' </summary>
    Public Const ArgumentStickyParameterPrefix As String = "sticky_"
    Public Const ArgumentPopup As String = ArgumentStickyParameterPrefix & "popup"
    Public Const ArgumentPopupValueId As String = "popup_valueid"
    Public Const ArgumentPopupTextId As String = "popup_textid"
    Public Const ArgumentHistoryIndex As String = "History"
    Public Const ArgumentHistoryKey As String = "HistoryKey"

  	''' <summary>
  	''' The returned confirm result cancels the click when the user picks Cancel.
  	''' </summary>
  	Public Shared Sub AddConfirmation(ByVal Control As System.Web.UI.IAttributeAccessor, ByVal Text As String)
		Control.SetAttribute("onclick", "javascript:return confirm(" & CJSString(Text) & ")")
	End Sub

	''' <summary>
	''' TestValues, ComparisonType and JoinType are read by the same index. ComparisonType needs an
	''' entry per test value, and JoinType one per gap between values; the entry at the last index
	''' is never read. Example: values {0, 10}, comparisons {LessThan, GreaterThan} and joins
	''' {WithOr} produce if(id.value &lt; 0 || id.value &gt; 10){...}.
	''' </summary>
	Public Shared Sub AddValueEnumeration(ByVal TriggerControl As System.Web.UI.IAttributeAccessor, ByVal ValueControl As System.Web.UI.Control, ByVal TestValues() As Double, ByVal ComparisonType() As CompareTypes, ByVal JoinType() As Pivot.Sql.Conditions.JoinTypes, ByVal Text As String, ByVal EventType As EventTypes)
        Dim FunctionLine As String = "javascript:"
		FunctionLine = FunctionLine & "if("
		Dim i As Integer = 0
		For Each Val As Double In TestValues
			' Choose the value to compare against, and add the appropriate comparison
			' operator.
			FunctionLine = FunctionLine & ValueControl.ClientID & ".value "
			Select Case ComparisonType(i)
				Case CompareTypes.Equal : FunctionLine = FunctionLine & "== "
				Case CompareTypes.GreaterThanEqual : FunctionLine = FunctionLine & ">= "
				Case CompareTypes.GreaterThan : FunctionLine = FunctionLine & "> "
				Case CompareTypes.LessThan : FunctionLine = FunctionLine & "< "
				Case CompareTypes.LessThanEqual : FunctionLine = FunctionLine & "<= "
				Case CompareTypes.NotEqual : FunctionLine = FunctionLine & "!= "
			End Select
			' Invariant culture keeps a dot as the decimal separator, e.g. 2.5, whatever the
			' server culture.
			FunctionLine = FunctionLine & Val.ToString(System.Globalization.CultureInfo.InvariantCulture)
			If i <> TestValues.Length - 1 Then
				If JoinType(i) = Pivot.Sql.Conditions.JoinTypes.WithAnd Then
					FunctionLine = FunctionLine & " && "
				ElseIf JoinType(i) = Pivot.Sql.Conditions.JoinTypes.WithOr Then
					FunctionLine = FunctionLine & " || "
				End If
			End If
			i = i + 1
		Next
        ' When the condition holds, the user is asked to confirm. OK returns 1. Cancel returns 0
        ' and, for Change or LostFocus, empties the field. When the condition does not hold, the
        ' handler returns 1 with no prompt.
        FunctionLine = FunctionLine & "){if( " & _
         "confirm(" & CJSString(Text) & ")){"
        FunctionLine = FunctionLine & "return 1;" & "}" & _
                     "else{" & IIf(EventType <> EventTypes.Click, ValueControl.ClientID & ".value = '';", "") & _
                     "return 0;" & "}"
        FunctionLine = FunctionLine & "} else {return 1;}"

		Select Case EventType
			Case EventTypes.Change : TriggerControl.SetAttribute("onchange", FunctionLine)
			Case EventTypes.Click : TriggerControl.SetAttribute("onclick", FunctionLine)
			Case EventTypes.LostFocus : TriggerControl.SetAttribute("onblur", FunctionLine)
		End Select
	End Sub

	Public Shared Sub AddMessage(ByVal Control As System.Web.UI.IAttributeAccessor, ByVal Text As String)
		Control.SetAttribute("onclick", "javascript:alert(" & CJSString(Text) & ")")
	End Sub

    ''' <summary>
    ''' ClientId is placed raw between single quotes, so it must contain no quote.
    ''' </summary>
    Public Shared Function GetReference(ByVal ClientId As String) As String
        Return "document.getElementById('" & ClientId & "')"
    End Function

    ''' <summary>
    ''' Backslashes are doubled first so the backslashes added by the later escapes are not doubled
    ''' again. Both single and double quotes become \', and CR and LF become \r and \n. Example:
    ''' It's becomes 'It\'s', enclosing quotes included.
    ''' </summary>
    Public Shared Function CJSString(ByVal Text As String) As String
        Text = Replace(Text, "\", "\\")
        Text = Replace(Text, "'", "\'")
        Text = Replace(Text, """", "\'")
        Text = Replace(Text, vbCr, "\r")
        Text = Replace(Text, vbLf, "\n")
        Return "'" & Text & "'"
    End Function


    ''' <summary>
    ''' keyCode 13 is Enter; returning false stops the browser's default Enter action, and when
    ''' TargetButton is given its click runs instead.
    ''' </summary>
    Public Shared Sub RegisterEnterKeypressHandler(ByVal Textbox As System.Web.UI.WebControls.WebControl, Optional ByVal TargetButton As System.Web.UI.WebControls.WebControl = Nothing)
        Dim Script As String = ""
        If Not TargetButton Is Nothing Then
            Script = "document.getElementById(" & CJSString(TargetButton.ClientID) & ").click();"
        End If
        Textbox.Attributes.Add("onkeypress", "javascript:if (event.keyCode == 13){" & Script & "return false;};")
    End Sub

    ''' <summary>
    ''' The popup URL starts from the application path plus the target's AbsUrl. The popup flag and
    ''' the value and text control ids are set first. ControlPageParams are copied after them, so a
    ''' key with the same name replaces them. ShowStatusBar makes PopupSelector open the decorated
    ''' window.
    ''' </summary>
    Public Shared Sub RegisterPopup(ByVal ControlPage As System.Web.UI.Page, ByVal Control As System.Web.UI.IAttributeAccessor, ByVal PopupTarget As IPopupForm, ByVal TextControl As System.Web.UI.Control, ByVal ValueControl As System.Web.UI.Control, ByVal ControlPageParams As System.Collections.Specialized.NameValueCollection, Optional ByVal ShowStatusBar As Boolean = False)
        Dim Url As New Url(AppPath() & PopupTarget.AbsUrl)

        Url.Parameters.Item(ArgumentPopup) = 1
        Url.Parameters.Item(ArgumentPopupValueId) = ValueControl.ClientID
        Url.Parameters.Item(ArgumentPopupTextId) = TextControl.ClientID

        Dim Key As String
        For Each Key In ControlPageParams.Keys
            Url.Parameters.Item(Key) = ControlPageParams.Item(Key)
        Next

        Control.SetAttribute("onclick", _
                             "javascript:return PopupSelector(" & _
                                CJSString(Url.ToString) & ", " & _
                                CInt(PopupTarget.Width) & ", " & _
                                CInt(PopupTarget.Height) & ", " & _
                                IIf(ShowStatusBar, "true", "false") & ")")
        RegisterPopupJScript(ControlPage)
    End Sub

    ''' <summary>
    ''' Registered under one fixed key, so any number of popup controls on a page share a single
    ''' copy of PopupSelector.
    ''' </summary>
    Friend Shared Sub RegisterPopupJScript(ByVal Page As System.Web.UI.Page)
        ' The window opens blank and is then sent to the URL; PopupSelector returns false so the
        ' link's own click does not also navigate.
        Dim MinimalWindowOpen As String = "window.open('','_blank','scrollbars=yes,resizable=yes,status=no,width='+width+',height='+height)"
        Dim DecoratedWindowOpen As String = "window.open('','_blank','location=yes,toolbar=yes,scrollbars=yes,resizable=yes,status=yes,width='+width+',height='+height)"
        Dim JScript() As String = { _
                "<Script Language=Javascript>", _
                "<!--", _
                "  function PopupSelector(url, width, height, decorated){ ", _
                "    if (decorated) ", _
                "        myFloater = " & DecoratedWindowOpen & ";", _
                "    else ", _
                "        myFloater = " & MinimalWindowOpen & ";", _
                "    myFloater.location.href=url", _
                "    myFloater.focus(); ", _
                "    return false;", _
                "  }", _
                "-->", _
                "</Script>" & vbCrLf}
        Page.RegisterClientScriptBlock("PopupSelector_Script", Join(JScript, vbCrLf))
    End Sub

    ''' <summary>
    ''' Runs in the popup page; the opener element ids come from the query parameters RegisterPopup
    ''' added. The script sets both fields and calls the text field's onchange inside try, so a
    ''' missing handler is ignored. It then closes the popup in finally, even if that call failed.
    ''' </summary>
    Public Shared Function PopupSelectionUrl(ByVal Request As HttpRequest, ByVal Value As String, ByVal Text As String) As String
		Dim ValueId As String = Request.Item(ArgumentPopupValueId)
        Dim TextId As String = Request.Item(ArgumentPopupTextId)
		Dim Script As String = ""
		Script = Script & "parent.opener.document.getElementById(" & CJSString(ValueId) & ").value"
		Script = Script & "=" & CJSString(Value) & ";"
		Script = Script & "parent.opener.document.getElementById(" & CJSString(TextId) & ").value"
		Script = Script & "=" & CJSString(Text) & ";"
        Script = Script & "try{parent.opener.document.getElementById(" & CJSString(TextId) & ").onchange();}catch(e){}finally{window.self.close();return false;};"

		' HtmlEncode is needed because the script sits inside a double-quoted onclick attribute.
		Return "<a href=""#"" onclick=""javascript:" & HttpUtility.HtmlEncode(Script) & """>Select</a>"
	End Function
End Class

End Namespace
