Imports FlexCell
Public Class ctlFlexCellGrid

    ''' <summary>
    ''' Actions are chosen by the item's Name string, so renaming a menu item in the designer
    ''' silently disables its action.
    ''' </summary>
    Private Sub ContextMenuStrip1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ContextMenuStrip1.ItemClicked
        Select Case e.ClickedItem.Name
            Case "CutToolStripMenuItem"
                Me.Selection.CutData()
            Case "CopyToolStripMenuItem"
                Me.Selection.CopyData()
            Case "PasteToolStripMenuItem"
                Me.Selection.PasteData()
        End Select
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub
End Class
