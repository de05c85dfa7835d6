' Provides a date-entry TextBox with a popup calendar, plus two interfaces for form controls.
' DateBox registers the calendar script and stylesheet at Init. At render it places a calendar
' link before the text box, or, when disabled, shows the date as plain text and hides the box.
' Value and Store both treat an empty text as DateTime's default value, Nothing.
Imports System.ComponentModel
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.DateTime

Namespace WebUi.Controls
''' <summary>
''' Exposes a display name and the entered text of a control.
''' </summary>
Public Interface IValidateControl
    ReadOnly Property FriendlyName() As String
    ReadOnly Property Text() As String
End Interface

''' <summary>
''' For filter controls: build a search condition over the given fields and write their state into
''' page URL parameters.
''' </summary>
Public Interface IFilterControl
    Function CreateCondition(ByVal SearchFields() As String) As Sql.Conditions.Condition
    Sub UpdatePageUrl(ByVal UrlParams As System.Collections.Specialized.NameValueCollection)
End Interface

Public Class DateBox
    Inherits TextBox
    Implements IValidateControl
    Private Sub Page_Init(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Init
        Me.MaxLength = 25

        ' One fixed key, so pages with several DateBoxes emit the script and stylesheet once.
        Me.Page.RegisterClientScriptBlock("DateBox_Script", _
            "<script language=""javascript"" src=""" & AppPath() & _
            "PivotControls\CalendarControl.js""></script>" & vbCrLf & _
            "<LINK href=""" & AppPath() & "PivotControls\CalendarStyles.css"" type=""text/css"" rel=""stylesheet"">")
    End Sub
    ''' <summary>
    ''' A parsable text is stored and an empty one stores Nothing (DateTime.MinValue). Anything else
    ''' is reported through FlagInvalidValue, with Out left as it was.
    ''' </summary>
    Public Sub Store(ByRef Out As DateTime, ByVal Exceptions As Sql.ExceptionList)
        If IsDate(Text) Then
            Out = CDate(Text)
        ElseIf Text = "" Then
            Out = Nothing
        Else
            FlagInvalidValue(Exceptions, Me)
        End If

    End Sub
    Public Property Value() As DateTime
        Get
            If Text = "" Then
                Return Nothing
            Else
                Return CDate(Text)
            End If
        End Get
        Set(ByVal Value As DateTime)
            ' Nothing here is DateTime's default value, so that date shows as an empty box; other
            ' dates are turned into text by the current culture.
            If Value = Nothing Then Text = "" Else Text = Value
        End Set
    End Property
    Private Function CalendarClientId() As String
        Return Me.ClientID & "_imgCalendar"
    End Function
    Protected Overrides Sub Render(ByVal writer As System.Web.UI.HtmlTextWriter)
        ' The link calls showCalendarControl from the registered script and passes this box's
        ' element.
        Dim calendar As String = "<a href=""javascript:showCalendarControl(document.getElementById('" & ClientID & "'))" & _
            """id=""" & ClientID & "_ahref" & _
             """><img border=0 src=""" & AppPath() & "PivotControls/calendar_down.png"" width=""15px"" height=""16px"" style=""margin-right:5px"" id=""" & _
            CalendarClientId & """ /></a>"
        ' When disabled, the date shows as a short date, or N/A when empty, and the box is still
        ' rendered inside a hidden span.
        If Not Me.Enabled Then
            If Me.Value <> Nothing Then
                writer.Write(HttpUtility.HtmlEncode(Format(Me.Value, "short date")))
            Else
                writer.Write("N/A")
            End If
            writer.Write("<span style=""display:none"">")
            MyBase.Render(writer)
            writer.Write("</span>")
        Else
            writer.Write(calendar)
            MyBase.Render(writer)
        End If
    End Sub
    Public ReadOnly Property FriendlyName() As String Implements IValidateControl.FriendlyName
        Get
            Return Attributes("FriendlyName")
        End Get
    End Property

    ''' <summary>
    ''' Private implementation, so this Text is reached only through IValidateControl.
    ''' </summary>
    Private ReadOnly Property IValidateControl_Text() As String Implements WebUi.Controls.IValidateControl.Text
        Get
            Return Text
        End Get
    End Property
End Class
End Namespace
