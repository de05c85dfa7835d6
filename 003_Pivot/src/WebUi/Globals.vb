Imports System.Web

Namespace WebUi

Public Module Globals

    ''' <summary>
    ''' If the current process has access to an HttpContext, returns
    ''' the application path; otherwise, returns the empty string "".
    ''' </summary>
    Public Function AppPath() As String
        If HttpContext.Current Is Nothing Then
            Return ""
        End If
        Dim Ret As String = HttpContext.Current.Request.ApplicationPath
        ' Ensures exactly one trailing slash: "/app" becomes "/app/", and the root "/" stays "/".
        Return Ret & IIf(Ret.EndsWith("/"), "", "/")
    End Function

End Module

End Namespace
