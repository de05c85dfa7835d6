Imports Pivot.Sql

Namespace Sql.Conditions

    ''' <summary>
    ''' A base for classes providing conditions to SQL statements.
    ''' Access to a condition object's spec occurs through that object's
    ''' Render method.
    ''' </summary>
    <Serializable()> _
    Public MustInherit Class Condition

        ''' <summary>
        ''' Must return "" for no condition, since containers and RenderWithWhere drop empty
        ''' results.
        ''' </summary>
        Public MustOverride Function Render() As String

        ''' <summary>
        ''' Returns a string prefixed with the where clause, or empty
        ''' string if none.
        ''' </summary>
        Public Function RenderWithWhere() As String
            Dim Ret As String = Render()
            If Ret = "" Then
                Return ""
            Else
                ' The leading space lets this follow a table name directly, e.g. "select * from t"
                ' & RenderWithWhere().
                Return " where " & Ret
            End If
        End Function
    End Class

End Namespace
