' A text box whose contents become an OR filter over given SQL fields and are carried in the page
' URL under its ClientID.
Imports System.Web.UI
Imports Pivot.Sql.Conditions

Namespace WebUi.Controls

    Public Class FilterTextbox
        Inherits System.Web.UI.WebControls.TextBox
        Implements IFilterControl
        Public SearchExactMatch As Boolean

        Function CreateCondition(ByVal SearchFields() As String) As Condition Implements IFilterControl.CreateCondition
            ' Loads the request value first, in case this runs before the Load event.
            FilterTextbox_Load(Nothing, Nothing)
            If SearchFields.Length = 0 Then Throw New Exception("SearchFields must be set first.")

            ' Empty text matches every row. Otherwise, fields Name and City with text ab give Name
            ' like %ab% or City like %ab%.
            If Me.Text = "" Then
                Return New LiteralCondition("1 = 1")
            Else
                Dim CS As New ConditionSet(JoinTypes.WithOr)
                For Each Field As String In SearchFields
                    If SearchExactMatch Then
                        CS.Items.Add(New LiteralCondition(Field & " = " & Pivot.Sql.Convert.CMsSqlString(Me.Text)))
                    Else
                        CS.Items.Add(New LiteralCondition(Field & " like " & Pivot.Sql.Convert.CMsSqlString("%" & Me.Text & "%")))
                    End If
                Next
                Return CS
            End If
        End Function

        Private Sub FilterTextbox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
            ' Runs only on a first request; a missing value becomes an empty string.
            If Me.Text = "" And Not Page.IsPostBack Then Me.Text = "" & Page.Request(ClientID)
        End Sub
        Public Sub UpdatePageUrl(ByVal UrlParams As System.Collections.Specialized.NameValueCollection) Implements IFilterControl.UpdatePageUrl
            UrlParams.Set(ClientID, Text)
        End Sub
    End Class
End Namespace
