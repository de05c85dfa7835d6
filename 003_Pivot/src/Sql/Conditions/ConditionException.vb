' Exception whose Message returns the text given to its constructor, held in its own field rather
' than passed to the base class.
Namespace Sql.Conditions

    Public Class ConditionException
        Inherits Exception

        Private _Message As String

        Public Sub New(ByVal Message As String)
            _Message = Message
        End Sub

        Public Overrides ReadOnly Property Message() As String
            Get
                Return _Message
            End Get
        End Property
    End Class
End Namespace
