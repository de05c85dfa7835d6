Imports System.Web.UI

''' <summary>
''' A page for the security tests: signs in, reports roles and signs out inside a real request.
''' </summary>
Public Class SecurityProbe
    Inherits Page

    ''' <summary>
    ''' Shared, so the count covers every request served by this process; the response reports it so
    ''' tests can see how often roles were fetched.
    ''' </summary>
    Private Shared RolesAsked As Integer

    Private Shared Function RolesFor(ByVal Login As String) As String()
        RolesAsked += 1
        ' Every login gets "Editor" plus its own role, e.g. login "x" gets "x-own".
        Return New String() {"Editor", Login & "-own"}
    End Function

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Select Case Request("action")
            Case "login"
                ' The validator lambda ignores the login and accepts only the fixed password
                ' literal.
                Dim Valid As Boolean = Pivot.Security.Authenticate(Request("login"), Request("password"), Function(Login, Password) Password = "secret")
                Response.Write("Authenticate=" & Valid)
            Case "signout"
                Pivot.Security.SignOut(Session)
            Case "roles"
                If Context.User IsNot Nothing AndAlso Context.User.Identity.IsAuthenticated Then
                    ' Roles are attached only for an authenticated request, and before the checks
                    ' below, so IsInRole and RequireRole see RolesFor's roles.
                    Pivot.Security.OnApplicationAuthenticateRequest(AddressOf RolesFor)
                    Response.Write("User=" & Pivot.Security.IdentityName & vbLf)
                End If
                ' "ask" is a comma-separated list, and each role is reported twice: first its
                ' IsInRole result, then RequireRole's message when it throws.
                For Each Role As String In Request("ask").Split(","c)
                    Response.Write("IsInRole(" & Role & ")=" & Pivot.Security.IsInRole(Role) & vbLf)
                    Try
                        Pivot.Security.RequireRole(Role)
                    Catch ex As Pivot.Security.Globals.UnauthorizedAccessException
                        Response.Write("RequireRole(" & Role & ")=" & ex.Message & vbLf)
                    End Try
                Next
                Response.Write("RolesAsked=" & RolesAsked)
        End Select
    End Sub
End Class
