Imports System.Web.UI

Namespace WebUi.Controls
<Serializable()> _
Public Class TabPanelEntry
    Public ReadOnly Text As String
    Public ReadOnly Width As Web.UI.WebControls.Unit
    ''' <summary>
    ''' Only the ID taken from Contents is kept, not the control, so the entry stays serializable.
    ''' FindContents looks the control up again by this ID and returns Nothing when it is absent.
    ''' </summary>
    Public ReadOnly ContentsId As String

    Public Sub New(ByVal Text As String, ByVal Width As Web.UI.WebControls.Unit, ByVal Contents As ControlAdapter)
        Me.Text = Text
        Me.Width = Width
        ContentsId = Contents.Id
    End Sub

    Public Function FindContents(ByVal NamingContainer As Control) As Control
        Return NamingContainer.FindControl(ContentsId)
    End Function
End Class
End Namespace
