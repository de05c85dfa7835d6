' Renders gene expression results into a FlexCell grid: it unlocks and clears the sheet, writes a
' title, then writes any warnings in red. When the dataset is complete, it also writes the
' normalised overview, summary and interpretation and a non-normalised summary, then locks the
' sheet. The Cell, Row and Column helpers grow the grid before each access, so writes beyond the
' current size never go out of range. ResultGridFlexCellRenderer writes the result blocks and
' advances its own CurrentRow, and the code here reads that row to place the next heading.
Option Strict On

Imports FlexCell

Public Class TableRenderer

    Public Readonly Worksheet As FlexCell.Grid
    Public Readonly Genes As Genes

    Public Sub New(ByVal Genes As Genes, ByVal Worksheet As FlexCell.Grid)
        Me.Worksheet = Worksheet
        Me.Genes = Genes
    End Sub

    ''' <summary>
    ''' Grows the grid just enough for the index to exist, so with 10 columns a ColIndex of 12 sets
    ''' Cols to 13.
    ''' </summary>
    Private Function Cell(ByVal RowIndex As Integer, ByVal ColIndex As Integer) As FlexCell.Cell
        If ColIndex >= Worksheet.Cols Then Worksheet.Cols = ColIndex + 1
        If RowIndex >= Worksheet.Rows Then Worksheet.Rows = RowIndex + 1
        Return Worksheet.Cell(RowIndex, ColIndex)
    End Function

    Private Function Row(ByVal RowIndex As Integer) As FlexCell.Row
        If RowIndex >= Worksheet.Rows Then Worksheet.Rows = RowIndex + 1
        Return Worksheet.Row(RowIndex)
    End Function

    Private Function Column(ByVal ColIndex As Integer) As FlexCell.Column
        If ColIndex >= Worksheet.Cols Then Worksheet.Cols = ColIndex + 1
        Return Worksheet.Column(ColIndex)
    End Function

    Public Sub Render()

        ' The sheet is unlocked before editing and locked again only at the end of the
        ' complete-dataset branch, so an incomplete dataset leaves it unlocked.
        Worksheet.Locked = False

        Worksheet.Range(0, 0, Worksheet.Rows - 1, Worksheet.Cols - 1).ClearAll()
        ' Resets the width after clearing, and the Cell helper adds more columns later if they are
        ' needed.
        Worksheet.Cols = 10

        Dim CurrentRowIndex As Integer = 0
        ' Starts at row 1 because row 0 is hidden further down.
        CurrentRowIndex += 1

        With Cell(CurrentRowIndex, 1)
            .Text = "Relative Expression Results"
            .FontSize = 16
            .FontBold = True
        End With
        Worksheet.Range(1, 1, 1, 4).Merge()

        Row(1).Height = 40S

        Dim Warnings As String = ""
        If Genes.HasWarnings(Warnings) Then
            ' Splits the warnings on carriage returns and gives each line its own red row, merged
            ' across columns 1 to 7.
            For Each Line As String In Warnings.Split(Chr(13))
                CurrentRowIndex += 1
                With Cell(CurrentRowIndex, 1)
                    .Text = Line
                    .ForeColor = Color.Red
                End With
                Worksheet.Range(CurrentRowIndex, 1, CurrentRowIndex, 7).Merge()
            Next
        End If

        ' A zero width and height hide row 0 and column 0, so the visible content starts at (1,1).
        Column(0).Width = 0S
        Row(0).Height = 0S

        If Genes.CompleteDataset Then

            Dim Results As New ExpressionResults(Genes.Results, True)
            Dim NonNormalisedResults As New ExpressionResults(Genes.NonNormalised, False)

            CurrentRowIndex += 1
            ' Starts the result blocks below the title and warnings. Each extra increment after a
            ' Render leaves one blank row between blocks.
            Dim Renderer As New ResultGridFlexCellRenderer(Worksheet, CurrentRowIndex, 1)

            Renderer.Render(Results.Overview)
            Renderer.CurrentRow += 1
            Renderer.Render(Results.Summary)
            Renderer.CurrentRow += 1
            Renderer.Render(Results.Interpretation)
            Renderer.CurrentRow += 1

            If Renderer.CurrentRow >= Worksheet.Rows Then Worksheet.Rows = Renderer.CurrentRow + 1
            With Cell(Renderer.CurrentRow, Renderer.CurrentCol)
                .Text = "Non-Normalised Results"
                .FontSize = 14
                .FontBold = True
            End With
            ' Merges the heading across columns 1 to 4 like the main title, and the next line
            ' gives it the same 40-point row height.
            Worksheet.Range(Renderer.CurrentRow, 1, Renderer.CurrentRow, 4).Merge()
            Row(Renderer.CurrentRow).Height = 40S
            Renderer.CurrentRow += 1
            Renderer.Render(NonNormalisedResults.Summary)

            Worksheet.Locked = True

        End If

    End Sub

End Class
