' Helpers for DataGrid: binding with the page index kept in range, and finding the footer row and
' the last column.
Imports System.Web.UI.WebControls

Namespace WebUi.Controls

Public Class DataGridUtility

    Public Shared Sub DataBind(ByVal DataGrid As DataGrid, ByVal DataSource As System.Collections.ICollection, ByVal DataKeyField As String)
        Dim MaxPageIndex As Integer
        ' Example: 25 rows with PageSize 10 give (25-1)\10 = 2, so a page index of 3 drops to 2;
        ' with no rows VB's truncating \ gives 0.
        MaxPageIndex = (DataSource.Count - 1) \ DataGrid.PageSize
        If DataGrid.CurrentPageIndex >= MaxPageIndex + 1 Then
            DataGrid.CurrentPageIndex = MaxPageIndex
        End If
        DataGrid.DataKeyField = DataKeyField
        DataGrid.DataSource = DataSource
        DataGrid.DataBind()
    End Sub

    Public Shared Function FindFooter(ByVal DataGrid As DataGrid) As DataGridItem
        If Not DataGrid.Visible Then Throw New Exception("Cannot find footer for invisible controls.")
        Dim TableFooter As DataGridItem
        ' Controls(0) holds the grid's rows; with paging, the last row is the bottom pager, so the
        ' footer is the one before it.
        If DataGrid.AllowPaging And DataGrid.Controls(0).Controls.Count >= 2 Then
            TableFooter = DataGrid.Controls(0).Controls(DataGrid.Controls(0).Controls.Count - 2)
        Else
            TableFooter = DataGrid.Controls(0).Controls(DataGrid.Controls(0).Controls.Count - 1)
        End If
        If TableFooter.ItemType <> ListItemType.Footer Then Throw New Exception("No footer in the given data grid.")
        Return TableFooter
    End Function

    ''' <summary>
    ''' Needs at least one declared column.
    ''' </summary>
    Public Shared Function FindLastColumn(ByVal Grid As DataGrid) As DataGridColumn
        Return Grid.Columns(Grid.Columns.Count - 1)
    End Function
End Class

End Namespace
