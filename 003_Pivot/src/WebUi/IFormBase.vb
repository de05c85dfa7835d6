' Contracts for pages. IHeader carries a message and an error message. IFormBase exposes a form's
' page members: script registration, view state, access check, SQL connection, header and footer
' filenames, page, request and response, and its FormBase.
Imports Pivot.Lists.Global
Imports System.Data.SqlClient
Imports Pivot.Sql.Conditions
Imports System.Web

Namespace WebUi

Public Interface IHeader
    Property ErrorMessage() As String
    Property Message() As String
End Interface

Public Interface IFormBase
    Sub OnInit(ByVal e As System.EventArgs)
    Sub RegisterStartupScript(ByVal Key As String, ByVal Script As String)
    Sub RegisterClientScriptBlock(ByVal Key As String, ByVal Script As String)
    Function ViewState() As System.Web.UI.StateBag
    Sub CheckAccess()
    Function NewConnection() As SqlConnection
    Function HeaderFilename() As String
    Function FooterFilename() As String
    Function [Page]() As System.Web.UI.TemplateControl
    Function Request() As System.Web.HTTPRequest
    Function Response() As System.Web.HTTPResponse
    ReadOnly Property FormBase() As Pivot.WebUi.FormBase
End Interface

End Namespace
