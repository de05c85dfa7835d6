Namespace Lists
    Public Class NameValueCollection
        Inherits Specialized.NameValueCollection

    End Class


    Public Module [Global]

        Function ToIntegerArray(ByVal List As IList) As Integer()
            ' An empty list gives Result(-1), a zero-length array. Items must be Integer, or
            ' CopyTo throws InvalidCastException.
            Dim Result(List.Count - 1) As Integer
            List.CopyTo(Result, 0)
            Return Result
        End Function

        Function ToDoubleArray(ByVal List As IList) As Double()
            Dim Result(List.Count - 1) As Double
            List.CopyTo(Result, 0)
            Return Result
        End Function

        Function ToStringArray(ByVal List As IList) As String()
            Dim Result(List.Count - 1) As String
            List.CopyTo(Result, 0)
            Return Result
        End Function

        ''' <summary>
        ''' Returns the position of the first instance of an item in a collection, or -1
        ''' </summary>
        Public Function Search(ByVal List As IList, ByVal Sought As Object) As Integer
            ' Compares by reference with Is, not Equals. Two equal strings built separately don't
            ' match, and neither do separately boxed numbers.
            For Index As Integer = 0 To List.Count - 1
                If Sought Is List(Index) Then Return Index
            Next
            Return -1
        End Function

        ''' <summary>
        ''' Returns the position of an item in a collection using a binary search algorithm
        ''' </summary>
        Function BinarySearch(ByVal List As Array, ByVal Sought As Object, Optional ByVal ReturnClosestMatch As Boolean = False) As Integer
            ' List must be sorted ascending, since a larger Sought moves the selection to the top.
            With New Pivot.Algorithm.IntervalHalver(0, List.Length - 1, 1)
                Do While Not .AtEnd
                    ' Object operands are compared late-bound, so Sought and the elements must be
                    ' mutually comparable, for example all numbers or all strings.
                    If [Sought] > List.GetValue(CInt(.Current)) Then
                        .SelectTop()
                    ElseIf [Sought] < List.GetValue(CInt(.Current)) Then
                        .SelectBottom()
                    Else
                        Return CInt(.Current)
                    End If
                Loop
                ' The halving ends on an item at either end before comparing it. The last position
                ' examined is returned when it holds Sought or a closest match is asked for, else -1.
                If ReturnClosestMatch OrElse [Sought] = List.GetValue(CInt(.Current)) Then Return CInt(.Current)
                Return -1
            End With
        End Function

        Function InList(ByVal Sought As Integer, ByVal ParamArray Values() As Integer) As Boolean
            ' The cast selects Array.IndexOf(Array, Object), which compares with Equals. "a" does
            ' not match "A", and an empty Values gives False.
            Return Array.IndexOf(CType(Values, Array), Sought) >= 0
        End Function

        Function InList(ByVal Sought As String, ByVal ParamArray Values() As String) As Boolean
            Return Array.IndexOf(CType(Values, Array), Sought) >= 0
        End Function
    End Module


End Namespace
