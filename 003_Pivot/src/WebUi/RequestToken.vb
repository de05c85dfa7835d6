Imports Pivot.Sql.Conditions
Imports System.Web
Imports System.Web.UI

Namespace WebUi

''' <summary>
''' Blocks resubmission: a token is stored in the session and named by two hidden fields, and
''' consuming it removes it, so a repeated post finds no token.
''' </summary>
Public Class RequestToken

    Public Delegate Function GetPage() As Page

    Private Const REQUEST_TOKEN_KEY As String = "FormBaseRequestToken"
    Private ReadOnly _GetPage As RequestToken.GetPage

    Public Sub New(ByVal GetPageDelegate As GetPage)
        _GetPage = GetPageDelegate
    End Sub

    ''' <summary>
    ''' This can only be called from the rules datagrid (or any datagrid) more
    ''' than once. I don't think it can now be called in the page_load handler. 
    ''' </summary>
    Public Sub ConsumeToken()
        ' Static locals in an instance method belong to that instance, so each RequestToken
        ' consumes at most once.
        Static Consumed As Boolean = False
        If Consumed Then
            ' Don't consume it twice by mistake!
            Exit Sub
        End If
        Dim TokenIndex As Integer = CInt(_GetPage.Invoke().Request.Form(TOKEN_INDEX))
        Dim TokenKey As Integer = CInt(_GetPage.Invoke().Request.Form(TOKEN_KEY))
        Dim Entry As SessionStore.Entry = SessionStore.Item(TokenIndex, TokenKey)
        ' An entry without data is treated as a token already used by an earlier post.
        If Entry.Data Is Nothing Then
            Throw New TokenAlreadyConsumedException()
        End If
        ' Consumed is set only after removal, so a throw above leaves this instance able to try
        ' again.
        SessionStore.Remove(TokenIndex)
        Consumed = True
    End Sub

    ''' <summary>
    ''' This can only be called from the form base render function, to ensure
    ''' it is registered before the response has left the server.
    ''' </summary>
    Public Sub ValidateNextToken()
        ' Fields are registered at most once per instance.
        Static NextWasNamed As Boolean = False
        If NextWasNamed Then Exit Sub

        ' Caches the token so it is the same throughout a single
        ' request cycle even if NextToken is called repeatedly.
        Dim CurrentToken As SessionStore.Entry = NextToken()

        ' Set the current token id hidden vars
        _GetPage.Invoke().RegisterHiddenField(TOKEN_INDEX, CStr(CurrentToken.Index))
        _GetPage.Invoke().RegisterHiddenField(TOKEN_KEY, CStr(CurrentToken.Key))

        NextWasNamed = True
    End Sub

    Private _Random As New Random()

    Private Const TOKEN_VALUE As Integer = 1
    Private Const TOKEN_INDEX As String = "FormBaseTokenIndex"
    Private Const TOKEN_KEY As String = "FormBaseTokenKey"
    Private Function NextToken() As SessionStore.Entry
        Static ReturnEntry As SessionStore.Entry
        ' The same entry is returned for the life of the instance, so both hidden fields describe
        ' one token.
        If ReturnEntry Is Nothing Then ReturnEntry = SessionStore.Store(TOKEN_VALUE)
        Return ReturnEntry
    End Function

    Private ReadOnly Property SessionStore() As SessionStore
        Get
            Dim SessionKey As String = "RequestTokenStore"
            ' Needs session state; one store per session is created on first use, with limit 10.
            If System.Web.HttpContext.Current.Session(SessionKey) Is Nothing Then
                Const SIZE_LIMIT As Integer = 10
                System.Web.HttpContext.Current.Session(SessionKey) = _
                    New SessionStore(SIZE_LIMIT)
            End If
            Return CType(System.Web.HttpContext.Current.Session(SessionKey), SessionStore)
        End Get
    End Property

End Class

End Namespace
