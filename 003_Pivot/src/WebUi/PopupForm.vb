' Holds the address and size of a popup window as read-only values fixed at construction. The
' values are exposed both as public fields and through IPopupForm.
Namespace WebUi
    <Serializable()> _
    Public Class PopupForm
        Implements IPopupForm

        Public ReadOnly AbsUrl As String
        Public ReadOnly Width As Integer
        Public ReadOnly Height As Integer

        Sub New(ByVal AbsUrl As String, ByVal Width As Integer, ByVal Height As Integer)
            Me.AbsUrl = AbsUrl
            Me.Height = Height
            Me.Width = Width
        End Sub

        ''' <summary>
        ''' The interface members are private functions returning the same read-only fields, so both
        ''' views always agree.
        ''' </summary>
        Private Function HeightIpopupForm() As Integer Implements IPopupForm.Height
            Return Height
        End Function

        Private Function AbsUrlIpopupForm() As String Implements IPopupForm.AbsUrl
            Return AbsUrl
        End Function

        Private Function WidthIpopupForm() As Integer Implements IPopupForm.Width
            Return Width
        End Function
    End Class


End Namespace
