Namespace Sql
''' <summary>
''' Carries the single message built by ExceptionList.ThrowAll, which may contain HTML list markup.
''' </summary>
Public Class ValidateException
    Inherits RecoverableException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
End Namespace
