Namespace Sql.Conditions

    ''' <summary>
    ''' Negates an inner condition.
    ''' </summary>
    Public Class NotCondition
        Inherits Condition

        Public ReadOnly Inner As Condition

        Public Sub New(ByVal Condition As Condition)
            Inner = Condition
        End Sub

        Public Overrides Function Render() As String
            Dim Where As String = Inner.Render()
            ' An empty inner condition stays empty, so "not" is never emitted alone.
            If Where = "" Then
                Return ""
            End If
            ' Bracketed, so "not" covers every test joined in the inner text.
            Return "not (" & Where & ")"
        End Function

    End Class

End Namespace
