Imports System.Collections

Namespace Sql
''' <summary>
''' Collects validation errors so that ThrowAll can report them together instead of stopping at the
''' first one.
''' </summary>
Public Class ExceptionList
    Private _Exceptions As ArrayList = New ArrayList()
    Sub Add(ByVal Exception As Exception)
        _Exceptions.Add(Exception)
    End Sub
    ReadOnly Property Exceptions() As ArrayList
        Get
            ' Returns a read-only wrapper over the live list, so callers can read entries but must
            ' add them through Add.
            Return ArrayList.ReadOnly(_Exceptions)
        End Get
    End Property

    Sub ThrowAll()
        If _Exceptions.Count = 0 Then
            Exit Sub
        End If

        Dim Result As String
        ' A single error is thrown with its message unchanged. Several errors become an HTML list,
        ' for example <ul><li>A</li><li>B</li></ul> with line breaks, inside one
        ' ValidateException.
        If _Exceptions.Count = 1 Then
            Result = CType(_Exceptions(0), Exception).Message
        Else
            Result = "<ul>"
            Dim ex As Exception
            For Each ex In _Exceptions
                Result = Result & _
                    "<li>" & ex.Message & "</li>" & _
                    vbCrLf
            Next
            Result = Result & "</ul>"
        End If

        Throw New ValidateException(Result)
    End Sub

End Class

End Namespace
