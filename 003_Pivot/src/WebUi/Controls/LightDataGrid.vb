' Supplies a DataGrid that never keeps its own view state. Instead, the page saves and restores
' the edit row and page index into a StateBag it passes in, so those two values survive postbacks
' while the grid's rows do not.
Imports System.Web.UI.WebControls

Namespace WebUi.Controls

Public Class LightDataGrid
    Inherits DataGrid

    Protected Overrides Sub CreateControlHierarchy(ByVal useDataSource As Boolean)
        MyBase.CreateControlHierarchy(useDataSource)
    End Sub

    Protected Overrides Sub PrepareControlHierarchy()
        MyBase.PrepareControlHierarchy()
    End Sub

    Public Sub LoadViewStateInPage(ByVal ViewState As System.Web.UI.StateBag)
        ' ClientID in the key lets several grids share one StateBag. A missing edit index leaves no
        ' row in edit (-1); a missing page index converts to 0.
        Me.EditItemIndex = If(ViewState("DataGridState" & Me.ClientID & "EditItemIndex"), -1)
        Me.CurrentPageIndex = ViewState("DataGridState" & Me.ClientID & "CurrentPageIndex")
    End Sub

    ''' <summary>
    ''' Pairs with LoadViewStateInPage: both must use the same StateBag, and the grid must keep the
    ''' same ClientID for the keys to match.
    ''' </summary>
    Public Sub SaveViewStateInPage(ByVal ViewState As System.Web.UI.StateBag)
        ViewState("DataGridState" & Me.ClientID & "EditItemIndex") = Me.EditItemIndex
        ViewState("DataGridState" & Me.ClientID & "CurrentPageIndex") = Me.CurrentPageIndex
    End Sub

    ''' <summary>
    ''' Any assignment is ignored and view state stays off; Init turns it off as well.
    ''' </summary>
    Public Overrides Property EnableViewState() As Boolean
        Get
            Return MyBase.EnableViewState
        End Get
        Set(ByVal Value As Boolean)
            MyBase.EnableViewState = False
        End Set
    End Property

    Private Sub LightDataGrid_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        MyBase.EnableViewState = False
    End Sub

    Public ReadOnly Property MaximumEffectiveRecords() As Integer
        Get
            ' Example: page index 2 with PageSize 10 gives 31, one more than the 30 rows up to the
            ' end of the current page.
            Return (Me.CurrentPageIndex + 1) * Me.PageSize + 1
        End Get
    End Property
End Class

End Namespace
