Option Strict On
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace WebUi.Controls

''' <summary>
''' Summary of SmartTextBox.
''' </summary>
''' <remarks>
''' New functionality:
''' - A disabled textbox displayed as a label
''' </remarks>
Public Class SmartTextBox
    Inherits TextBox

    ''' <summary>
    ''' Chooses how a disabled box is drawn; the value is consulted only when Enabled is False.
    ''' </summary>
    Public Enum DisplayMode
        Normal = 0
        Label = 1
        ReadOnlyTextBox = 2
        ReadOnlyBorderlessTextBox = 3
    End Enum

    Private Function LabelClientId() As String
        Return ClientID & "_Label"
    End Function

    Protected Overrides Sub Render(ByVal writer As System.Web.UI.HtmlTextWriter)
        ' Enabled boxes, and rendering without an HTTP context, fall through to the plain TextBox
        ' output.
        If Not Enabled And Not HttpContext.Current Is Nothing Then

            Select Case DisabledDisplayMode
                Case DisplayMode.Label
                    ' Writes the HTML-encoded text with each CRLF turned into <br>; for example,
                    ' "a<b", CRLF, "c" becomes a&lt;b<br>c. The real disabled box is then rendered
                    ' inside a hidden span so its markup stays on the page.
                    writer.Write(Replace(HttpUtility.HtmlEncode(Text), ControlChars.CrLf, "<br>"))
                    writer.Write("<span style=""display:none"">")
                    MyBase.Render(writer)
                    writer.Write("</span>")

                Case DisplayMode.Normal
                    MyBase.Render(writer)

                Case DisplayMode.ReadOnlyTextBox, DisplayMode.ReadOnlyBorderlessTextBox
                    Try
                        ' Enabled is switched on only while rendering, so the input is drawn as
                        ' editable. The script attributes then blur it on focus, clear any
                        ' selection on mouse move and cancel paste.
                        Enabled = True
                        If DisabledDisplayMode = DisplayMode.ReadOnlyBorderlessTextBox Then
                            Attributes("style") = "border:none"
                        End If
                        Attributes("onfocus") = "javascript:this.blur();"
                        Attributes("onmousemove") = "javascript:if (activeElement == this) selection.empty();"
                        Attributes("onpaste") = "javascript:return false;"
                        MyBase.Render(writer)
                    Finally
                        ' Finally restores Enabled and blanks the four attributes, so they are
                        ' empty after rendering even if they held values before.
                        Enabled = False
                        Attributes("style") = ""
                        Attributes("onfocus") = ""
                        Attributes("onmousemove") = ""
                        Attributes("onpaste") = ""
                    End Try

            End Select
        Else
            MyBase.Render(writer)
        End If
    End Sub

    ''' <summary>
    ''' Disabled display style
    ''' Label = Show as a label. Hidden textbox value passed for page processing
    ''' Normal = same as a disabled textbox.
    ''' ReadOnlyTextBox = Text edit box, but disallow copy/cut/paste operations.
    ''' </summary>
    Public Property DisabledDisplayMode() As DisplayMode
        Get
            ' With nothing stored, the default is Label rather than Normal, so a disabled box
            ' shows as text unless another mode is set.
            If ViewState("DisabledDisplayMode") Is Nothing Then
                Return DisplayMode.Label
            End If
            Return CType(ViewState("DisabledDisplayMode"), DisplayMode)
        End Get
        Set(ByVal Value As DisplayMode)
            ViewState("DisabledDisplayMode") = Value
        End Set
    End Property

End Class
End Namespace
