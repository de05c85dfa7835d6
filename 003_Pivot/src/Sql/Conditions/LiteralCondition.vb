Namespace Sql.Conditions

    ''' <summary>
    ''' A hole-filler. Use this to pass a condition straight through.
    ''' </summary>
    Public Class LiteralCondition
        Inherits Condition

        Public ReadOnly Where As String

        Public Sub New(ByVal Where As String)
            Me.Where = Where
        End Sub

        ''' <summary>
        ''' The text passes through unchanged; an empty string is dropped by an enclosing
        ''' ConditionSet.
        ''' </summary>
        Public Overrides Function Render() As String
            Return Where
        End Function

    End Class

End Namespace
