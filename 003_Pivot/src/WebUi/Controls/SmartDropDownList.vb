Option Strict On
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace WebUi.Controls

''' <summary>
''' Summary of SmartDropDownList.
''' </summary>
''' <remarks>
''' Extends functionality to DropDownList to provide conditional rendering.
'''
''' When a drop downlist is disabled, display the current selection as text (instead of a disabled control)
''' When HideDropdownForSingleOptions is true, don't display a drop down list if there is only one option.
''' </remarks>
Public Class SmartDropDownList
    Inherits DropDownList

    Protected Overrides Sub Render(ByVal writer As System.Web.UI.HtmlTextWriter)
        If Not Enabled Or Items.Count = 1 And HideDropdownForSingleOptions Then
            If SelectedItem IsNot Nothing Then
                writer.Write(HttpUtility.HtmlEncode(SelectedItem.Text))
            End If
            writer.Write("<span style=""display:none"">")
            MyBase.Render(writer)
            writer.Write("</span>")
        Else
            MyBase.Render(writer)
        End If
    End Sub

    ''' <summary>
    ''' Hide any drop downlist display items that contain only one option.
    ''' </summary>
    ''' <remarks>
    ''' This avoids rendering select lists that only apply to one value.<br />
    ''' If set to true, the DropDownList renders only the text of the selected item.<br />
    ''' </remarks>
    Public Property HideDropdownForSingleOptions() As Boolean
        Get
            If ViewState("HideDropdownForSingleOptions") Is Nothing Then Return False
            Return CBool(ViewState("HideDropdownForSingleOptions"))
        End Get
        Set(ByVal Value As Boolean)
            ViewState("HideDropdownForSingleOptions") = Value
        End Set
    End Property

End Class
End Namespace
