' Draws a ResultGrid into a FlexCell grid from a chosen top-left cell: a bold header row with
' bottom borders, then one grid row per result row, merging cells across each column's span. A
' cursor of CurrentRow and CurrentCol moves over the grid, and its setters add rows or columns
' whenever it passes the grid's edge, so the grid needn't be sized first. After Render the cursor
' sits at the start column of the row below the last data row, ready for further output there.
Imports FlexCell
Imports System.Windows.Forms

Public Class ResultGridFlexCellRenderer

    Public ReadOnly Grid As FlexCell.Grid
    Public ReadOnly InitialRow As Integer
    Public ReadOnly InitialColumn As Integer

    Private _CurrentRow As Integer
    Private _CurrentCol As Integer

    Public Property CurrentCol() As Integer
        Get
            Return _CurrentCol
        End Get
        Set(ByVal Value As Integer)
            ' Grows the grid to include the new index, e.g. with 5 columns (0..4) setting 5 makes
            ' it 6.
            If Value >= Grid.Cols Then
                Grid.Cols = Value + 1
            End If
            _CurrentCol = Value
        End Set
    End Property

    Public Property CurrentRow() As Integer
        Get
            Return _CurrentRow
        End Get
        Set(ByVal Value As Integer)
            If Value >= Grid.Rows Then
                Grid.Rows = Value + 1
            End If
            _CurrentRow = Value
        End Set
    End Property

    Sub New(ByVal Grid As FlexCell.Grid, ByVal Row As Integer, ByVal Column As Integer)
        Me.Grid = Grid
        InitialRow = Row
        InitialColumn = Column
        ' Assigning through the properties grows the grid to contain the starting cell.
        CurrentRow = Row
        CurrentCol = Column
    End Sub

    ''' <summary>
    ''' Only left, center and right map to FlexCell values; any other alignment throws.
    ''' </summary>
    Private Function ConvertAlignment(ByVal Alignment As HorizontalAlignment) As FlexCell.Grid.AlignmentEnum
        If Alignment = HorizontalAlignment.Center Then
            Return FlexCell.Grid.AlignmentEnum.flexAlignCenterCenter
        ElseIf Alignment = HorizontalAlignment.Left Then
            Return FlexCell.Grid.AlignmentEnum.flexAlignLeftCenter
        ElseIf Alignment = HorizontalAlignment.Right Then
            Return FlexCell.Grid.AlignmentEnum.flexAlignRightCenter
        Else
            Throw New Exception("Unknown alignmnent")
        End If
    End Function

    Public Sub Render(ByVal Results As ResultGrid)

        Dim Width As Long
        For Each Column As ResultGrid.Column In Results.Columns
            With Grid.Cell(CurrentRow, CurrentCol)
                .Text = Column.Name
                .FontBold = True
                .Border(FlexCell.Grid.EdgeEnum.flexEdgeBottom) = FlexCell.Grid.LineStyleEnum.flexLineSolid
                .Alignment = ConvertAlignment(Column.Alignment)
            End With
            ' The declared width must fit in a Short.
            Grid.Column(CurrentCol).Width = CShort(Column.Width)
            If Column.ColumnSpan > 1 Then
                Grid.Range(CurrentRow, CurrentCol, CurrentRow, CurrentCol + Column.ColumnSpan - 1).Merge()
            End If
            CurrentCol += Column.ColumnSpan
        Next

        CurrentRow += 1
        For Each Row As ResultGrid.Row In Results.Rows
            ' Each data row starts back at the initial column so its cells line up under the
            ' header.
            CurrentCol = InitialColumn
            For Each Column As ResultGrid.ColumnValue In Row.Columns
                With Grid.Cell(CurrentRow, CurrentCol)
                    .Text = Column.ValueFormatted()
                    ' Left-aligned data cells are left with whatever alignment the cell already
                    ' has.
                    If Column.Alignment <> HorizontalAlignment.Left Then
                        .Alignment = ConvertAlignment(Column.Alignment)
                    End If
                End With
                If Column.ColumnSpan > 1 Then
                    Grid.Range(CurrentRow, CurrentCol, CurrentRow, CurrentCol + Column.ColumnSpan - 1).Merge()
                End If
                CurrentCol += Column.ColumnSpan
            Next Column
            CurrentRow += 1
        Next Row

        ' Auto-fits each column to its content but never narrows it below the width set from the
        ' definition, e.g. a column set to 80 that fits to 50 goes back to 80; only the first grid
        ' column of a span is fitted.
        CurrentCol = InitialColumn
        For Each Column As ResultGrid.Column In Results.Columns
            Width = Grid.Column(CurrentCol).Width
            Grid.Column(CurrentCol).AutoFit()
            If Grid.Column(CurrentCol).Width < Width Then
                Grid.Column(CurrentCol).Width = CShort(Width)
            End If
            CurrentCol += Column.ColumnSpan
        Next

        CurrentCol = InitialColumn

    End Sub

End Class
