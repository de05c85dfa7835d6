' A user control that lists a Genes collection in a tree view and lets the user add, rename and
' remove genes. Each gene gets one top-level node, and the node's Tag holds the Gene object. Use
' or the Genes setter must be called first. The BeforeSelect, BeforeAdd and BeforeLabelEdit events
' let the host stop an action by throwing from its handler: the exception is caught here and the
' action is cancelled. After each add or remove, UpdateGeneList rebuilds the nodes, restores the
' earlier selection and reports through ListUpdated whether nothing is selected.
Imports System.ComponentModel

Public Class ctlGeneSelector

#Region "Events"
    Public Event BeforeSelect()
    Public Event BeforeAdd()
    Public Event ListUpdated(ByVal NothingSelected As Boolean)
    Public Event BeforeLabelEdit()

    Public Event GeneChanged(ByVal Gene As Gene)
    Public Event AfterLabelEdit()

#End Region

    ''' <summary>
    ''' Stays Nothing until Use or Genes is set. The Add and Remove handlers exit while it is
    ''' Nothing.
    ''' </summary>
    Private _Genes As Genes

    Private Const NEW_GENE_NAME As String = "New Gene"

    Public Sub Use(ByVal Genes As Genes)

        _Genes = Genes
        UpdateGeneList()

    End Sub

    Public WriteOnly Property Genes() As Genes
        Set(value As Genes)
            'Set the genes object
            _Genes = value

            'Update the list
            UpdateGeneList()
        End Set
    End Property

    Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim lPrefix As Long
        Dim lGene As Gene
        Dim lTreeNode As TreeNode

        Dim lNewName As String

        If _Genes Is Nothing Then Exit Sub

        Try

            'Error if some data has yet to be saved
            RaiseEvent BeforeAdd()

            'Find a gene name that doesn't exist
            lNewName = NEW_GENE_NAME
            ' Finds a free name. If "New Gene" and "New Gene 1" both exist, the first pass tries
            ' "New Gene 1", and the second finds "New Gene 2" free. LTrim removes the leading
            ' space that Str puts before a positive number.
            lPrefix = 1

            Do While GeneNameExists(lNewName)
                lNewName = NEW_GENE_NAME & " " & LTrim(Str(lPrefix))
                lPrefix = lPrefix + 1
            Loop

            'Add a gene
            lGene = New Gene(lNewName, _Genes.Mode)
            _Genes.Add(lGene)

            'Update the list
            UpdateGeneList()

            'Select & edit the gene
            lTreeNode = lstGenes.Nodes.Item(lstGenes.GetNodeCount(True) - 1)
            lstGenes.SelectedNode = lTreeNode
            ' Opens the rename at once. AfterLabelEdit then checks that the typed name is not
            ' empty and not already used.
            lstGenes.SelectedNode.BeginEdit()

        Catch lException As Exception
            ' An exception from a BeforeAdd handler lands here before any gene is created, so
            ' nothing is added.
            MsgBox(lException.Message, vbExclamation)
        End Try

    End Sub

    Private Sub cmdRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Dim lGene As Gene

        If _Genes Is Nothing Then Exit Sub
        If lstGenes.SelectedNode Is Nothing Then Exit Sub

        lGene = lstGenes.SelectedNode.Tag

        'Confirm deletion of the gene
        If MsgBox("Are you sure you wish to delete """ & _
                   lGene.Name & """ and all associated data?", _
                   vbExclamation + vbYesNo + vbDefaultButton2) = vbNo Then Exit Sub

        ' Removes the same Tag object whose name was shown in the confirmation.
        _Genes.Remove(lstGenes.SelectedNode.Tag)

        'Update the list
        UpdateGeneList()

    End Sub

    ''' <summary>
    ''' Scans the whole collection. It needs _Genes to be set.
    ''' </summary>
    Private Function GeneNameExists(ByVal Name As String) As Boolean

        For Each g As Gene In _Genes
            If g.Name = Name Then Return True
        Next

        Return False

    End Function

    Private Sub lstGenes_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles lstGenes.AfterLabelEdit
        Dim lGene As Gene

        ' Label is Nothing when the edit is cancelled or the text is unchanged, so the gene keeps
        ' its name.
        If e.Label Is Nothing Then Exit Sub

        'Check name
        If e.Label = "" Then
            MsgBox("You must enter a gene name.", vbInformation)
            e.CancelEdit = True
            Exit Sub
        End If

        'Make sure name is unique
        If GeneNameExists(e.Label) = True Then
            MsgBox("Please enter a unique gene name.", vbInformation)
            e.CancelEdit = True
            Exit Sub
        End If

        'Update the data object
        lGene = e.Node.Tag
        lGene.Name = e.Label

        'Select the gene
        lstGenes.SelectedNode = e.Node

        ' Unless CancelEdit is set, the tree view applies the new label text to the node after
        ' this handler returns.
        RaiseEvent AfterLabelEdit()

    End Sub

    Private Sub lstGenes_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles lstGenes.AfterSelect

        Dim lGene As Gene

        'Get the selected gene
        lGene = e.Node.Tag

        'Update the display
        RaiseEvent GeneChanged(lGene)

    End Sub

    Private Sub lstGenes_BeforeSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles lstGenes.BeforeSelect

        Try
            'Check if any data has to be saved
            RaiseEvent BeforeSelect()
        Catch lException As Exception
            ' Cancelling keeps the earlier node selected, so GeneChanged is not raised for the new
            ' one.
            e.Cancel = True
            MsgBox(lException.Message, vbInformation)
        End Try

    End Sub

    Private Sub lstGenes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstGenes.KeyDown

        If lstGenes.SelectedNode Is Nothing Then Exit Sub

        Select Case e.KeyCode
            Case Keys.F2   'Rename gene
                lstGenes.SelectedNode.BeginEdit()
            Case Keys.Delete    'Delete gene
                ' Reuses the Remove button's handler with Nothing arguments, since that handler
                ' does not read them.
                cmdRemove_Click(Nothing, Nothing)
        End Select

    End Sub

    Private Sub lstGenes_BeforeLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles lstGenes.BeforeLabelEdit

        Try
            RaiseEvent BeforeLabelEdit()
        Catch
            ' Any exception from a BeforeLabelEdit handler cancels the rename with no message.
            e.CancelEdit = True
        End Try

    End Sub

    Private Sub UpdateGeneList()
        Dim lGene As Gene
        Dim lTreeNode As TreeNode
        Dim lSelected As Gene = Nothing

        'Get the selected gene
        If lstGenes.SelectedNode Is Nothing = False Then
            lSelected = lstGenes.SelectedNode.Tag
        End If

        'Clear list
        lstGenes.Nodes.Clear()

        'Populate list
        For Each lGene In _Genes
            lTreeNode = lstGenes.Nodes.Add(lGene.Name)
            lTreeNode.Tag = lGene
            ' The Is comparison matches the same Gene object, so the selection follows it through
            ' a rename. A removed gene has no node to match. Setting SelectedNode raises
            ' BeforeSelect and AfterSelect, and so GeneChanged fires during the rebuild.
            If lTreeNode.Tag Is lSelected And lSelected Is Nothing = False Then lstGenes.SelectedNode = lTreeNode
        Next

        RaiseEvent ListUpdated(lstGenes.SelectedNode Is Nothing)

    End Sub

    Private Sub RenameToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RenameToolStripMenuItem.Click

        If lstGenes.SelectedNode Is Nothing = False AndAlso lstGenes.SelectedNode.IsEditing = False Then
            lstGenes.SelectedNode.BeginEdit()
        End If

    End Sub

    Private Sub cxmnGenes_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cxmnGenes.Opening

        ' Stops the context menu from opening when there is no gene to act on.
        If lstGenes.Nodes.Count = 0 Then e.Cancel = True

    End Sub

    Private Sub Panel2_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel2.Resize

        ' The two buttons split the panel with an 8-pixel gap. For a width of 200, each button is
        ' 96 wide and Remove starts at 104.
        cmdAdd.Width = CInt((Panel2.Width / 2) - 4)
        cmdAdd.Left = 0
        cmdRemove.Width = cmdAdd.Width
        cmdRemove.Left = cmdAdd.Width + 8

    End Sub

End Class
