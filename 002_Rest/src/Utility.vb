' Shared helpers that copy untyped collections into typed arrays, find the smallest or largest
' value of an integer array, and open files or web pages with the system's default handler. The
' fixed link methods all call OpenDocument, so they get its per-platform handling. GlobalTimer is
' one OptimisationTimer shared by every caller. Max and Min are instance members, so callers need
' a Utility object to use them.
Option Strict On


Public Class Utility

    Public Shared GlobalTimer As OptimisationTimer = New OptimisationTimer

    ''' <summary>
    ''' Sizes the array from Count and fills it in enumeration order. An empty collection gives a
    ''' zero-length array, and an element that can't convert to Integer fails at run time.
    ''' </summary>
    Public Shared Function ToIntegerArray(ByVal ToConvert As ICollection) As Integer()

        Dim i As Integer
        Dim Result(ToConvert.Count - 1) As Integer

        i = 0
        For Each val As Integer In ToConvert
            Result(i) = val
            i += 1
        Next

        Return Result

    End Function

    ''' <summary>
    ''' Works the same way as ToIntegerArray, but converts each element to Double.
    ''' </summary>
    Public Shared Function ToDoubleArray(ByVal ToConvert As ICollection) As Double()

        Dim i As Integer
        Dim Result(ToConvert.Count - 1) As Double

        i = 0
        For Each val As Double In ToConvert
            Result(i) = val
            i += 1
        Next

        Return Result

    End Function

    ''' <summary>
    ''' Starts from the smallest Integer, so an empty array returns Integer.MinValue, and Min below
    ''' returns Integer.MaxValue.
    ''' </summary>
    Public Function Max(ByVal values As Integer()) As Integer
        Max = Integer.MinValue
        For Each it As Integer In values
            Max = Math.Max(Max, it)
        Next
    End Function

    Public Function Min(ByVal values As Integer()) As Integer
        Min = Integer.MaxValue
        For Each it As Integer In values
            Min = Math.Min(Min, it)
        Next
    End Function

    ''' <summary>
    ''' Opens a web address or a file with its associated program. Mono's Process.Start no longer
    ''' hands documents to the desktop, so there xdg-open does.
    ''' </summary>
    Public Shared Sub OpenDocument(ByVal Target As String)
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            ' Wraps the target in quotes so that a path containing spaces reaches xdg-open as one
            ' argument.
            System.Diagnostics.Process.Start("xdg-open", """" & Target & """")
        Else
            System.Diagnostics.Process.Start(Target)
        End If
    End Sub

    Public Shared Sub ShowSupportLink()
        OpenDocument("https://support.vendor.example/Contact/ContactTechnicalService.aspx")
    End Sub

    Public Shared Sub ShowGeneQuantLink()
        OpenDocument("http://toolsite.example/")
    End Sub

    Public Shared Sub ShowZenvetixRESTLink()
        OpenDocument("http://www.vendor.example/")
    End Sub

End Class
