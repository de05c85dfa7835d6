' Renders a tabbed panel: a strip of tab links above a contents area in which only the child
' control belonging to the active tab is shown. Each tab link posts back to this control with the
' tab's ContentsId as the argument. RaisePostBackEvent matches that id, raises the cancelable
' BeforeClick, stores the new index in ViewState and then raises AfterClick. The active index and
' the gap width live in ViewState, so they survive postbacks, while the tab list is an ordinary
' field and must be filled again on each request. At render time every child is emitted, with
' inactive ones hidden, and then restored.
Namespace WebUi.Controls
	Public Class TabPanel
		Inherits System.Web.UI.WebControls.Panel
		Implements System.Web.UI.IPostBackEventHandler

		Public Class AfterClickEventArgs
			Inherits EventArgs
			Public Selected As TabPanelEntry
		End Class
		Public Class BeforeClickEventArgs
			Inherits EventArgs
			Public Selected As TabPanelEntry
			Public Cancel As Boolean
		End Class
		Public Event AfterClick(ByVal e As AfterClickEventArgs)
		Public Event BeforeClick(ByVal e As BeforeClickEventArgs)
		Private _TabPanelEntries As New TabPanelEntries

		ReadOnly Property Tabs() As TabPanelEntries
			Get
				Return _TabPanelEntries
			End Get
		End Property

		''' <summary>
		''' Writes the strip by hand, then calls MyBase.Render inside the contents cell. The base
		''' Panel render goes through the overridden AddAttributesToRender and RenderChildren below.
		''' </summary>
		Protected Overrides Sub Render(ByVal writer As System.Web.UI.HtmlTextWriter)
			writer.Write("<table class=""tabpanel"" width=""" & Width.ToString & """><tr class=""tabpanel"">")
			writer.Write("<td class=""tabpanel"">")
			writer.Write("<table width=""100%"" border=""0"" cellspacing=""0"" class=""tabpanelstrip"">")
			writer.Write("<tr class=""tabpanelstrip"">")
			WriteGap(writer)
			Dim Tab As TabPanelEntry
			For Each Tab In Tabs
				' The active tab is compared by reference, so when ActiveTab is Nothing (index
				' past the end) every tab gets the plain style.
				Dim TabClass As String = IIf(Tab Is ActiveTab, "tabpanelactivetab", "tabpaneltab")
				' The postback argument is the tab's ContentsId, which RaisePostBackEvent later
				' matches against the tab list.
				Dim Href As String = "javascript:" & Page.GetPostBackEventReference(Me, Tab.ContentsId)
				writer.Write(String.Format("<td class=""{0}"" width=""{1}"">", TabClass, Tab.Width))
				writer.Write(String.Format("<a class=""tabpaneltab"" href=""{0}"">{1}", Href, Tab.Text))
				writer.Write("</td>")
				WriteGap(writer)
			Next Tab
			writer.Write("<td class=""tabpanelgap"" width=""*"">&nbsp;</td>")
			writer.WriteLine("</tr><tr></table>")
			writer.WriteLine("<table class=""tabpanelcontents"">")
			writer.WriteLine("<tr class=""tabpanelcontents"">")
			writer.WriteLine("<td class=""tabpanelcontents"">")
			MyBase.Render(writer)
			writer.WriteLine("</td></tr></table>")
			writer.Write("</td><tr></table>")
		End Sub

		Property TabGap() As System.Web.UI.WebControls.Unit
			Get
				If ViewState("TabGap") Is Nothing Then
					' The gap between tabs defaults to 10 pixels when nothing has been stored.
					Return System.Web.UI.WebControls.Unit.Pixel(10)
				Else
					Return CType(ViewState("TabGap"), System.Web.UI.WebControls.Unit)
				End If
			End Get
			Set(ByVal Value As System.Web.UI.WebControls.Unit)
				ViewState("TabGap") = Value
			End Set
		End Property

		Private Sub WriteGap(ByVal writer As System.Web.UI.HtmlTextWriter)
			writer.Write("<td class=""tabpanelgap"" width=""" & TabGap.ToString & """>&nbsp;</td>")
		End Sub

		Property ActiveTabIndex() As Integer
			Get
				If ViewState("ActiveTabIndex") Is Nothing Then
					' With nothing stored, the first tab is active.
					Return 0
				Else
					Return CInt(ViewState("ActiveTabIndex"))
				End If
			End Get
			Set(ByVal Value As Integer)
				ViewState("ActiveTabIndex") = Value
			End Set
		End Property

		ReadOnly Property ActiveTab() As TabPanelEntry
			Get
				' An index at or past the end, e.g. 0 with no tabs, gives Nothing rather than
				' throwing.
				If ActiveTabIndex >= Tabs.Count Then
					Return Nothing
				Else
					Return Tabs.Item(ActiveTabIndex)
				End If
			End Get
		End Property

		Public Sub RaisePostBackEvent(ByVal eventArgument As String) Implements System.Web.UI.IPostBackEventHandler.RaisePostBackEvent
			Dim i As Integer
			For i = 0 To Tabs.Count - 1
				' Only the first tab whose ContentsId equals the argument is handled; an unmatched
				' argument does nothing.
				If Tabs.Item(i).ContentsId = eventArgument Then
					Dim BeforeArgs As New BeforeClickEventArgs()
					BeforeArgs.Selected = CType(Tabs.Item(i), TabPanelEntry)
					RaiseEvent BeforeClick(BeforeArgs)
					' A handler that sets Cancel leaves ActiveTabIndex unchanged and suppresses
					' AfterClick.
					If BeforeArgs.Cancel Then
						Exit For
					End If
					ActiveTabIndex = i
					Dim AfterArgs As New AfterClickEventArgs()
					AfterArgs.Selected = ActiveTab
					RaiseEvent AfterClick(AfterArgs)
					Exit Sub
				End If
			Next i
		End Sub

		''' <summary>
		''' Left empty, so the panel's own attributes, such as its id and style, are not written on
		''' its begin tag; its Width is used on the outer table instead.
		''' </summary>
		Protected Overrides Sub AddAttributesToRender(ByVal writer As System.Web.UI.HtmlTextWriter)
		End Sub

		Protected Overrides Sub RenderChildren(ByVal writer As System.Web.UI.HtmlTextWriter)
			Dim ActivePanel As System.Web.UI.Control
			If ActiveTab Is Nothing Then
				ActivePanel = Nothing
			Else
				' The active tab locates its contents control starting from this panel's parent.
				ActivePanel = ActiveTab.FindContents(Parent)
			End If

			Dim ControlCandidate As System.Web.UI.Control
			For Each ControlCandidate In Controls
				If Not ControlCandidate.Visible Then
					' Every child must start out visible, because the loop after rendering sets
					' all children back to visible.
					Throw New System.Exception("Child controls of TabPanel must be visible.")
				End If

				' WebControl and IWebControlContainer children are hidden with display:none, so
				' they are still rendered. Any other control is made invisible and is not written
				' at all.
				Dim NewStyle As String = IIf(ControlCandidate Is ActivePanel, "", "display:none")
				If TypeOf ControlCandidate Is System.Web.UI.WebControls.WebControl Then
					CType(ControlCandidate, System.Web.UI.WebControls.WebControl).Attributes.Item("style") = NewStyle
				ElseIf TypeOf ControlCandidate Is IWebControlContainer Then
					CType(ControlCandidate, IWebControlContainer).ChildContainer.Attributes.Item("style") = NewStyle
				Else
					ControlCandidate.Visible = (ControlCandidate Is ActivePanel)
				End If
			Next ControlCandidate
			MyBase.RenderChildren(writer)
			' Restores each child after rendering: Visible is set to True and the style attribute
			' is cleared, which also drops any inline style the child had before.
			For Each ControlCandidate In Controls
				ControlCandidate.Visible = True

				If TypeOf ControlCandidate Is System.Web.UI.WebControls.WebControl Then
					CType(ControlCandidate, System.Web.UI.WebControls.WebControl).Attributes.Item("style") = ""
				ElseIf TypeOf ControlCandidate Is IWebControlContainer Then
					CType(ControlCandidate, IWebControlContainer).ChildContainer.Attributes.Item("style") = ""
				End If
			Next ControlCandidate
		End Sub
	End Class
End Namespace
