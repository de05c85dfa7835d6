' Renders an ImageButton only for users in the role named by its Role attribute. At render time it
' swaps in an application-rooted image URL and a tooltip taken from its Text attribute.
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Web
Imports System.Runtime.CompilerServices

Namespace WebUi.Controls
'SmartImageButton allows showing ImageUrl based on the user's role access.
Public Class SmartImageButton
    Inherits ImageButton
    ''' <summary>
    ''' No Role attribute means every user may see the button.
    ''' </summary>
    Protected Function CanAccess() As Boolean
        If (Not Me.Attributes("Role") Is Nothing) AndAlso (Not Pivot.Security.Globals.IsInRole(Me.Attributes("Role"))) Then
            Return False
        Else
            Return True
        End If
    End Function
    Protected Overrides Sub Render(ByVal writer As System.Web.UI.HtmlTextWriter)
        ' Nothing at all is written for users without access.
        If Not CanAccess() Then
            Return
        End If

        Dim url As String = MyBase.ImageUrl
        Dim oldTooltip As String = ToolTip

        ' The swap lasts only for this render, so later reads of ImageUrl and ToolTip see the
        ' original values.
        Try
            If Not Me.Attributes("Text") Is Nothing Then
                ToolTip = Attributes("Text")                            ' Assign a new ToolTip
            End If

            If AbsImageUrl <> "" Then
                MyBase.ImageUrl = AppPath() & AbsImageUrl               ' Set new ImageUrl
            End If

            MyBase.Render(writer)                                       ' Render the control
        Finally
            ' Return the Imageurl and ToolTip
            MyBase.ImageUrl = url
            ToolTip = oldTooltip
        End Try
    End Sub
    Public Property AbsImageUrl() As String
        Get
            ' Concatenating with an empty string turns a missing view-state entry into an empty
            ' string.
            Return "" & Me.ViewState("AbsImageUrl")
        End Get
        Set(ByVal Value As String)
            Me.ViewState("AbsImageUrl") = Value
        End Set
    End Property
End Class

End Namespace
