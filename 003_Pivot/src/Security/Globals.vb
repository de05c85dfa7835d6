Option Strict On
Imports System.Web
Imports System.Security.Principal
Imports System.Web.Security

Namespace Security
Public Module Globals
#Region "Role Determination"
    Public Delegate Function RolesForCurrentUserDelegate(ByVal Login As String) As String()

    Private Const RolesApplicationKey As String = "Pivot_Roles_"
    Private Const DefaultHashingAlgorithm As String = "md5"

    Public Sub OnApplicationAuthenticateRequest(ByVal RolesForUser As RolesForCurrentUserDelegate)
        ' If there is no context, then there is nothing that can be done.
        If HttpContext.Current Is Nothing Then
            Exit Sub
        End If
        ' If there is no user object, there is nothing to do.
        If HttpContext.Current.User Is Nothing Then
            Exit Sub
        End If
        ' Should not have anything other than Forms, so if this is not the case, then fail.
        If HttpContext.Current.User.Identity.AuthenticationType <> "Forms" Then
            Throw New System.Exception("Authentication type is not supported.")
        End If

        Dim Identity As IIdentity = HttpContext.Current.User.Identity
        Dim RolesForUserKey As String = RolesApplicationKey & Identity.Name
        Dim Application As HttpApplicationState = HttpContext.Current.Application
        ' The first step is to load the roles cache for the user if it has not been loaded.
        If Application(RolesForUserKey) Is Nothing Then
            Application.Add(RolesForUserKey, RolesForUser(Identity.Name))
        End If

        ' This principal will flow throughout the request.
        Dim Roles() As String = CType(Application(RolesForUserKey), String())
        HttpContext.Current.User = New GenericPrincipal(Identity, Roles)
    End Sub

    Private Sub ClearAuthenticationCache(ByVal IdentityName As String)
        Dim CacheKey As String = RolesApplicationKey & IdentityName
        Dim Application As HttpApplicationState = HttpContext.Current.Application
        ' Remove the cached roles for the user if they have been loaded.
        If Not Application(CacheKey) Is Nothing Then
            Application.Remove(CacheKey)
        End If
    End Sub

    Public Delegate Function LoginValidDelegate(ByVal Login As String, ByVal Password As String) As Boolean

    Public Function Authenticate(ByVal Login As String, ByVal Password As String, ByVal LoginValid As LoginValidDelegate) As Boolean
        ClearAuthenticationCache(Login)
        If LoginValid(Login, Password) Then
            FormsAuthentication.RedirectFromLoginPage(Login, True)
            Return True
        End If
        Return False
    End Function

    Public Function HashPasswordForStoringInConfigFile(ByVal Password As String) As String
        Return FormsAuthentication.HashPasswordForStoringInConfigFile(Password, DefaultHashingAlgorithm)
    End Function

    Public ReadOnly Property IdentityName() As String
        Get
            Return HttpContext.Current.User.Identity.Name
        End Get
    End Property


#End Region

#Region " Role Testing "

    Public Class UnauthorizedAccessException
        Inherits Exception
        Public ReadOnly Role As String
        Sub New(ByVal Role As String)
            Me.Role = Role
        End Sub
        Public Overrides ReadOnly Property Message() As String
            Get
                Return "You must belong to the """ & Role & """ role to access this resource."
            End Get
        End Property
    End Class

    Public Sub SignOut(ByVal Session As Web.SessionState.HttpSessionState)
        If Not Session Is Nothing Then
            Session.Abandon()
        End If

        FormsAuthentication.SignOut()
    End Sub

    Public Function IsInRole(ByVal Role As String) As Boolean
        Try
            RequireRole(Role)
        Catch ex As UnauthorizedAccessException
            Return False
        End Try
        Return True
    End Function

    Public Sub RequireRole(ByVal Role As String)
        ' If there is no context, then there is nothing that can be done.
        If HttpContext.Current Is Nothing Then
            Exit Sub
        End If
        If System.Configuration.ConfigurationSettings.AppSettings.Get("Ignore_Security") = "1" Then
            Exit Sub
        End If
        If Role = "*" AndAlso HttpContext.Current.User.Identity.IsAuthenticated Then
            Exit Sub
        End If
        Dim CurrentRoles() As String = Split(Role, "|")
        Dim SingleRole As String

        For Each SingleRole In CurrentRoles
            If HttpContext.Current.User.IsInRole(SingleRole) Then
                Exit Sub
            End If
        Next
        Throw New UnauthorizedAccessException(Role)
    End Sub

#End Region
End Module
End Namespace
