Namespace Sql.Conditions

Public Module Globals
    ''' <summary>
    ''' If the filter is defined, returns the value defined for that item.
    ''' Otherwise return the default value,
    ''' </summary>
    Public Function Coalesce(ByVal Filter As EqualityCondition, ByVal KeyValue As Integer) As Integer
        If Filter Is Nothing Then Return KeyValue
        ' Throws if Filter.Value cannot be converted to Integer.
        Return CType(Filter.Value, Integer)
    End Function
End Module

End Namespace
