''' <summary>
''' Adds up elapsed wall-clock time under text labels. Start opens an interval, Stop_ adds it to
''' that label's total, and ToString lists the totals in milliseconds in label order. Calling Start
''' while an interval is open closes it first.
''' </summary>
Public Class OptimisationTimer

    Public Shared GlobalTimer As New OptimisationTimer

    Private _times As New SortedList
    Private _currentComment As String
    Private _startTime As DateTime
    Private _active As Boolean = False

    ' not multi-threading code

    Public Sub Start(ByVal Comment As String)
        If _active Then Stop_()
        _startTime = Now()
        _currentComment = Comment
        _active = True
    End Sub

    Public Sub Stop_()
        _active = False
        Dim diff As TimeSpan = Now.Subtract(_startTime)
        ' A label seen for the first time has no entry, so Item returns Nothing, which becomes a
        ' zero TimeSpan before the interval is added.
        Dim val As TimeSpan = _times.Item(_currentComment)
        val = val.Add(diff)
        _times(_currentComment) = val
    End Sub

    Public Overrides Function ToString() As String
        Dim str As String = ""
        Dim key As String
        Dim val As TimeSpan
        For Each key In _times.Keys
            val = _times.Item(key)
            str = str & val.TotalMilliseconds & ": " & key & vbCrLf
        Next
        Return str
    End Function

    Sub SaveToFile(ByVal filename As String)
        Dim stream As New IO.StreamWriter(New IO.FileStream(filename, IO.FileMode.Create))
        stream.Write(Me.ToString())
        stream.Close()
    End Sub

End Class
