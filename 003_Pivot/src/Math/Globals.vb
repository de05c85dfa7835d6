Namespace Math
Public Module Globals
    Public Function Sum(ByVal List As IList) As Double
        Dim r As Double = 0
        For Each value As Double In List
            r += value
        Next
        Return r
    End Function
    Public Function GeoMean(ByVal List As IList) As Double
        Dim r As Double = 1
        For Each value As Double In List
            r *= value
        Next
        ' Multiplies all the values, then takes the Count-th root; for example, 2 and 8 give
        ' 16^(1/2) = 4.
        Return System.Math.Pow(r, 1/(List.Count))
    End Function
    Public Function Average(ByVal List As IList) As Double
        ' For an empty list this is 0/0, which VB's / operator evaluates as Double NaN.
        Return Sum(List) / List.Count
    End Function
    Public Function Max(ByVal List As IList)
        ' Starts from the first element, so an empty list throws here. The result is returned as
        ' Object, compared by late binding.
        Dim r As Object = List(0)
        For Each value As Double In List
            If value > r Then
                r = value
            End If
        Next
        Return r
    End Function
    Public Function Min(ByVal List As IList)
        ' Starts from the first element, so an empty list throws here, exactly as in Max.
        Dim r As Object = List(0)
        For Each value As Double In List
            If value < r Then
                r = value
            End If
        Next
        Return r
    End Function
End Module
End Namespace
