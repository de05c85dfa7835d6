''' <summary>
''' The page header: shows the page's error and plain messages.
''' </summary>
Public Class Header
    Inherits UserControl
    Implements Pivot.WebUi.IHeader

    ''' <summary>
    ''' The two properties below keep nothing of their own. Each one reads and writes the Text of
    ''' one of these labels, so what the label shows is the stored value.
    ''' </summary>
    Protected ErrorLabel As Label
    Protected MessageLabel As Label

    ''' <summary>
    ''' Setting an empty string clears the error that is shown, because the label's text is the only
    ''' place the value is kept.
    ''' </summary>
    Public Property ErrorMessage() As String Implements Pivot.WebUi.IHeader.ErrorMessage
        Get
            Return ErrorLabel.Text
        End Get
        Set(ByVal Value As String)
            ErrorLabel.Text = Value
        End Set
    End Property

    Public Property Message() As String Implements Pivot.WebUi.IHeader.Message
        Get
            Return MessageLabel.Text
        End Get
        Set(ByVal Value As String)
            MessageLabel.Text = Value
        End Set
    End Property
End Class

''' <summary>
''' Footer adds no members to UserControl.
''' </summary>
Public Class Footer
    Inherits UserControl
End Class
