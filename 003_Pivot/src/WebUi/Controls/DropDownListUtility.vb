Option Strict On
Namespace WebUi.Controls
Public Class DropDownListUtility

    Public Shared Sub DataBind(ByVal DropDownList As Web.UI.WebControls.DropDownList, ByVal DataSource As ICollection, ByVal DataTextField As String, ByVal DataValueField As String)
        ' Keeps the user's selection across a rebind. The current value is saved, the items are
        ' cleared and rebound, then the value is restored; if it no longer exists, the exception
        ' is ignored.
        Dim Value As String = DropDownList.SelectedValue
        DropDownList.Items.Clear()
        ' Clearing the pending selection stops DataBind from failing on an old value that is not
        ' among the new items.
        DropDownList.SelectedValue = Nothing
        DropDownList.DataTextField = DataTextField
        DropDownList.DataValueField = DataValueField
        DropDownList.DataSource = DataSource
        DropDownList.DataBind()
        Try
            DropDownList.SelectedValue = Value
        Catch
        End Try
    End Sub
End Class
End Namespace
