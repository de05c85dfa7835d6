' Stand-in for the FlexCell .NET grid control, which no package registry serves: a grid of
' Rows x Cols text cells with a fixed header row and row-number column, typed editing, merged
' cells, clipboard cut, copy and paste, a print preview drawn here (Mono's needs a printer) and
' an .xls export through NPOI.
Namespace FlexCell

    Public Class Grid
        Inherits UserControl

        Public Enum AlignmentEnum
            flexAlignLeftTop = 0
            flexAlignLeftCenter = 1
            flexAlignLeftBottom = 2
            flexAlignCenterTop = 3
            flexAlignCenterCenter = 4
            flexAlignCenterBottom = 5
            flexAlignRightTop = 6
            flexAlignRightCenter = 7
            flexAlignRightBottom = 8
            ''' <summary>Text to the left, numbers to the right.</summary>
            flexAlignGeneral = 9
            CenterCenter = 4
            Center = 10
            Left = 11
            Right = 12
        End Enum

        Public Enum MoveToEnum
            Down = 0
            ''' <summary>Right, and from the last column to the first column of the next row.</summary>
            NextColumn = 1
            Move_Right = 2
        End Enum

        Public Enum EdgeEnum
            flexEdgeLeft
            flexEdgeTop
            flexEdgeRight
            flexEdgeBottom
        End Enum

        Public Enum LineStyleEnum
            flexLineNone
            flexLineSolid
        End Enum

        Public Class CellChangeEventArgs
            Inherits EventArgs
            Public ReadOnly Row As Integer
            Public ReadOnly Col As Integer

            Public Sub New(ByVal Row As Integer, ByVal Col As Integer)
                Me.Row = Row
                Me.Col = Col
            End Sub
        End Class

        Public Class PageSetupSettings
            Public Landscape As Boolean
        End Class

        Public Event CellChange(ByVal Sender As Object, ByVal e As CellChangeEventArgs)

        Friend Class CellData
            Public Text As String = ""
            Public FontBold As Boolean
            Public FontSize As Single
            Public ForeColor As Color = Color.Empty
            Public Alignment As AlignmentEnum = AlignmentEnum.flexAlignGeneral
            Public AlignmentSet As Boolean
            Public Borders As New Dictionary(Of EdgeEnum, LineStyleEnum)
        End Class

        Private Const DefaultColumnWidth As Integer = 64
        Friend ReadOnly Cells As New Dictionary(Of Point, CellData)
        Friend ReadOnly ColumnWidths As New List(Of Integer)
        Friend ReadOnly ColumnAlignments As New List(Of AlignmentEnum)
        Friend ReadOnly RowHeights As New List(Of Integer)
        Friend ReadOnly Merges As New List(Of Rectangle)
        Private _DefaultRowHeight As Short = 20
        Private _DefaultFont As Font = SystemFonts.DefaultFont
        Private _ActiveRow As Integer = 1, _ActiveCol As Integer = 1
        Private _SelectionEndRow As Integer = 1, _SelectionEndCol As Integer = 1
        Private ReadOnly Canvas As New GridCanvas(Me)
        Private ReadOnly Editor As New TextBox
        Private _EditRow As Integer = -1, _EditCol As Integer = -1

        Public BoldFixedCell As Boolean = True
        Public CheckedImage As Bitmap
        Public UncheckedImage As Bitmap
        Public DisplayRowNumber As Boolean
        Public EnableTabKey As Boolean = True
        Public EnterKeyMoveTo As MoveToEnum = MoveToEnum.Down
        Public ReadOnly PageSetup As New PageSetupSettings

        Public Sub New()
            AutoScroll = True
            BackColor = SystemColors.AppWorkspace
            Editor.Visible = False
            Editor.BorderStyle = Windows.Forms.BorderStyle.None
            Canvas.Controls.Add(Editor)
            Controls.Add(Canvas)
            AddHandler Editor.KeyDown, AddressOf Editor_KeyDown
            AddHandler Editor.Leave, Sub() EndEdit(True)
            Rows = 2
            Cols = 2
        End Sub

#Region " Size "

        Public Property Rows() As Integer
            Get
                Return RowHeights.Count
            End Get
            Set(ByVal Value As Integer)
                Resize(RowHeights, Math.Max(Value, 1), _DefaultRowHeight)
                DropOutside()
            End Set
        End Property

        Public Property Cols() As Integer
            Get
                Return ColumnWidths.Count
            End Get
            Set(ByVal Value As Integer)
                Resize(ColumnWidths, Math.Max(Value, 1), DefaultColumnWidth)
                Resize(ColumnAlignments, ColumnWidths.Count, AlignmentEnum.flexAlignGeneral)
                DropOutside()
            End Set
        End Property

        Private Shared Sub Resize(Of T)(ByVal List As List(Of T), ByVal Count As Integer, ByVal NewItem As T)
            If List.Count > Count Then List.RemoveRange(Count, List.Count - Count)
            While List.Count < Count
                List.Add(NewItem)
            End While
        End Sub

        ''' <summary>
        ''' Cells and merges outside Rows x Cols are dropped, so growing again gives empty cells.
        ''' </summary>
        Private Sub DropOutside()
            For Each Key As Point In New List(Of Point)(Cells.Keys)
                If Key.Y >= Rows OrElse Key.X >= Cols Then Cells.Remove(Key)
            Next
            Merges.RemoveAll(Function(M) M.Bottom > Rows OrElse M.Right > Cols)
            _ActiveRow = Math.Min(_ActiveRow, Rows - 1)
            _ActiveCol = Math.Min(_ActiveCol, Cols - 1)
            _SelectionEndRow = _ActiveRow
            _SelectionEndCol = _ActiveCol
            Changed()
        End Sub

        Public Property DefaultRowHeight() As Short
            Get
                Return _DefaultRowHeight
            End Get
            Set(ByVal Value As Short)
                _DefaultRowHeight = Value
                For Index As Integer = 0 To RowHeights.Count - 1
                    RowHeights(Index) = Value
                Next
                Changed()
            End Set
        End Property

        Public Property DefaultFont() As Font
            Get
                Return _DefaultFont
            End Get
            Set(ByVal Value As Font)
                _DefaultFont = Value
                Changed()
            End Set
        End Property

        Public Property Locked() As Boolean

        Friend Sub Changed()
            Dim Size As New Size(1, 1)
            For Each Width As Integer In ColumnWidths
                Size.Width += Width
            Next
            For Each Height As Integer In RowHeights
                Size.Height += Height
            Next
            Canvas.Size = Size
            Canvas.Invalidate()
        End Sub

#End Region

#Region " Cells, rows, columns and ranges "

        Public Function Cell(ByVal Row As Integer, ByVal Col As Integer) As Cell
            Return New Cell(Me, Row, Col)
        End Function

        Public Function Column(ByVal Col As Integer) As Column
            Return New Column(Me, Col)
        End Function

        Public Function Row(ByVal RowIndex As Integer) As Row
            Return New Row(Me, RowIndex)
        End Function

        Public Function Range(ByVal FirstRow As Integer, ByVal FirstCol As Integer, ByVal LastRow As Integer, ByVal LastCol As Integer) As Range
            Return New Range(Me, FirstRow, FirstCol, LastRow, LastCol)
        End Function

        ''' <summary>
        ''' The selected cells, from the active cell to the selection's other corner.
        ''' </summary>
        Public ReadOnly Property Selection() As Range
            Get
                Return New Range(Me, Math.Min(_ActiveRow, _SelectionEndRow), Math.Min(_ActiveCol, _SelectionEndCol), Math.Max(_ActiveRow, _SelectionEndRow), Math.Max(_ActiveCol, _SelectionEndCol))
            End Get
        End Property

        Friend Function Data(ByVal Row As Integer, ByVal Col As Integer, ByVal Create As Boolean) As CellData
            Dim Key As New Point(Col, Row)
            Dim Result As CellData = Nothing
            If Not Cells.TryGetValue(Key, Result) AndAlso Create Then
                If Row < 0 OrElse Row >= Rows OrElse Col < 0 OrElse Col >= Cols Then Throw New ArgumentOutOfRangeException("Cell(" & Row & ", " & Col & ")")
                Result = New CellData
                Cells.Add(Key, Result)
            End If
            Return Result
        End Function

        Friend Function TextAt(ByVal Row As Integer, ByVal Col As Integer) As String
            Dim Item As CellData = Data(Row, Col, False)
            If Item Is Nothing Then Return ""
            Return Item.Text
        End Function

        ''' <summary>
        ''' Sets a cell's text as the user does, raising CellChange when it changes.
        ''' </summary>
        Friend Sub SetTextByUser(ByVal Row As Integer, ByVal Col As Integer, ByVal Text As String)
            If Row < 1 OrElse Col < 1 OrElse Row >= Rows OrElse Col >= Cols Then Exit Sub
            If TextAt(Row, Col) = Text Then Exit Sub
            Data(Row, Col, True).Text = Text
            Canvas.Invalidate()
            RaiseEvent CellChange(Me, New CellChangeEventArgs(Row, Col))
        End Sub

        Friend Function MergeAt(ByVal Row As Integer, ByVal Col As Integer) As Rectangle
            For Each Merge As Rectangle In Merges
                If Merge.Contains(Col, Row) Then Return Merge
            Next
            Return New Rectangle(Col, Row, 1, 1)
        End Function

        Friend Sub SelectRange(ByVal FirstRow As Integer, ByVal FirstCol As Integer, ByVal LastRow As Integer, ByVal LastCol As Integer)
            EndEdit(True)
            _ActiveRow = Math.Max(0, Math.Min(FirstRow, Rows - 1))
            _ActiveCol = Math.Max(0, Math.Min(FirstCol, Cols - 1))
            _SelectionEndRow = Math.Max(0, Math.Min(LastRow, Rows - 1))
            _SelectionEndCol = Math.Max(0, Math.Min(LastCol, Cols - 1))
            Canvas.Invalidate()
        End Sub

#End Region

#Region " Clipboard "

        Friend Function SelectionText() As String
            Dim Range As Range = Selection
            Dim Lines As New List(Of String)
            For RowIndex As Integer = Range.FirstRow To Range.LastRow
                Dim Values As New List(Of String)
                For ColIndex As Integer = Range.FirstCol To Range.LastCol
                    Values.Add(TextAt(RowIndex, ColIndex))
                Next
                Lines.Add(String.Join(vbTab, Values))
            Next
            Return String.Join(vbCrLf, Lines)
        End Function

        ''' <summary>
        ''' Pastes tab- and line-separated text from the active cell on, growing no further than
        ''' the grid's size.
        ''' </summary>
        Friend Sub Paste(ByVal Text As String)
            If Locked OrElse Text Is Nothing Then Exit Sub
            Dim Lines() As String = Text.Replace(vbCrLf, vbLf).TrimEnd(ChrW(10)).Split(ChrW(10))
            For LineIndex As Integer = 0 To Lines.Length - 1
                Dim Values() As String = Lines(LineIndex).Split(ChrW(9))
                For ValueIndex As Integer = 0 To Values.Length - 1
                    SetTextByUser(Selection.FirstRow + LineIndex, Selection.FirstCol + ValueIndex, Values(ValueIndex).Trim())
                Next
            Next
        End Sub

#End Region

#Region " Editing "

        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            If Editor.Visible Then Return MyBase.ProcessCmdKey(msg, keyData)
            Select Case keyData
                Case Keys.Up : MoveActive(-1, 0) : Return True
                Case Keys.Down : MoveActive(1, 0) : Return True
                Case Keys.Left : MoveActive(0, -1) : Return True
                Case Keys.Right : MoveActive(0, 1) : Return True
                Case Keys.Enter : MoveAfterEnter() : Return True
                Case Keys.Tab
                    If EnableTabKey Then MoveActive(0, 1) : Return True
                Case Keys.F2 : BeginEdit(Nothing) : Return True
                Case Keys.Delete
                    If Not Locked Then
                        Dim Range As Range = Selection
                        For RowIndex As Integer = Range.FirstRow To Range.LastRow
                            For ColIndex As Integer = Range.FirstCol To Range.LastCol
                                SetTextByUser(RowIndex, ColIndex, "")
                            Next
                        Next
                    End If
                    Return True
                Case Keys.Control Or Keys.C : Selection.CopyData() : Return True
                Case Keys.Control Or Keys.X : Selection.CutData() : Return True
                Case Keys.Control Or Keys.V : Selection.PasteData() : Return True
            End Select
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If Not Editor.Visible AndAlso Not Char.IsControl(e.KeyChar) Then
                BeginEdit(e.KeyChar.ToString())
                e.Handled = True
            End If
        End Sub

        Friend Sub CanvasKeyPress(ByVal e As KeyPressEventArgs)
            OnKeyPress(e)
        End Sub

        Private Sub MoveActive(ByVal RowStep As Integer, ByVal ColStep As Integer)
            Dim NewRow As Integer = Math.Max(1, Math.Min(Rows - 1, _ActiveRow + RowStep))
            Dim NewCol As Integer = Math.Max(1, Math.Min(Cols - 1, _ActiveCol + ColStep))
            SelectRange(NewRow, NewCol, NewRow, NewCol)
        End Sub

        Private Sub MoveAfterEnter()
            Select Case EnterKeyMoveTo
                Case MoveToEnum.Down
                    MoveActive(1, 0)
                Case MoveToEnum.Move_Right
                    MoveActive(0, 1)
                Case MoveToEnum.NextColumn
                    If _ActiveCol < Cols - 1 Then
                        MoveActive(0, 1)
                    ElseIf _ActiveRow < Rows - 1 Then
                        SelectRange(_ActiveRow + 1, 1, _ActiveRow + 1, 1)
                    End If
            End Select
        End Sub

        ''' <summary>
        ''' Opens the editing box on the active cell, with the typed character or the cell's text.
        ''' </summary>
        Private Sub BeginEdit(ByVal Typed As String)
            If Locked OrElse _ActiveRow < 1 OrElse _ActiveCol < 1 Then Exit Sub
            _EditRow = _ActiveRow
            _EditCol = _ActiveCol
            Editor.Bounds = Canvas.CellBounds(_EditRow, _EditCol)
            Editor.Font = _DefaultFont
            Editor.Text = If(Typed, TextAt(_EditRow, _EditCol))
            Editor.Visible = True
            Editor.Focus()
            Editor.SelectionStart = Editor.Text.Length
        End Sub

        Private Sub EndEdit(ByVal Commit As Boolean)
            If _EditRow < 0 Then Exit Sub
            Dim Row As Integer = _EditRow, Col As Integer = _EditCol
            _EditRow = -1
            _EditCol = -1
            Editor.Visible = False
            If Commit Then SetTextByUser(Row, Col, Editor.Text)
            Canvas.Focus()
        End Sub

        Private Sub Editor_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            Select Case e.KeyCode
                Case Keys.Enter
                    EndEdit(True)
                    MoveAfterEnter()
                    e.Handled = True
                    e.SuppressKeyPress = True
                Case Keys.Escape
                    EndEdit(False)
                    e.Handled = True
                Case Keys.Tab
                    If EnableTabKey Then
                        EndEdit(True)
                        MoveActive(0, 1)
                        e.Handled = True
                    End If
            End Select
        End Sub

        Friend Sub CanvasMouseDown(ByVal e As MouseEventArgs)
            Dim Hit As Point = Canvas.HitTest(e.Location)
            If Hit.X >= 0 AndAlso Hit.Y >= 0 AndAlso e.Button = MouseButtons.Left Then
                If (ModifierKeys And Keys.Shift) <> 0 Then
                    EndEdit(True)
                    _SelectionEndRow = Math.Max(Hit.Y, 1)
                    _SelectionEndCol = Math.Max(Hit.X, 1)
                    Canvas.Invalidate()
                Else
                    SelectRange(Math.Max(Hit.Y, 1), Math.Max(Hit.X, 1), Math.Max(Hit.Y, 1), Math.Max(Hit.X, 1))
                End If
            End If
            Canvas.Focus()
            OnMouseDown(New MouseEventArgs(e.Button, e.Clicks, e.X + AutoScrollPosition.X, e.Y + AutoScrollPosition.Y, e.Delta))
        End Sub

        Friend Sub CanvasMouseMove(ByVal e As MouseEventArgs)
            If e.Button <> MouseButtons.Left Then Exit Sub
            Dim Hit As Point = Canvas.HitTest(e.Location)
            If Hit.X >= 1 AndAlso Hit.Y >= 1 AndAlso (Hit.Y <> _SelectionEndRow OrElse Hit.X <> _SelectionEndCol) Then
                _SelectionEndRow = Hit.Y
                _SelectionEndCol = Hit.X
                Canvas.Invalidate()
            End If
        End Sub

        Friend Sub CanvasDoubleClick()
            BeginEdit(Nothing)
        End Sub

        Friend Function IsSelected(ByVal Row As Integer, ByVal Col As Integer) As Boolean
            Dim Range As Range = Selection
            Return Row >= Range.FirstRow AndAlso Row <= Range.LastRow AndAlso Col >= Range.FirstCol AndAlso Col <= Range.LastCol
        End Function

        Protected Overrides Sub OnContextMenuStripChanged(ByVal e As EventArgs)
            MyBase.OnContextMenuStripChanged(e)
            Canvas.ContextMenuStrip = ContextMenuStrip
        End Sub

#End Region

#Region " Printing and export "

        ''' <summary>
        ''' Shows the grid on pages, as wide as a page and as many pages as its rows need.
        ''' </summary>
        Public Sub PrintPreview()
            Using Preview As New PagePreview(Me, PageSetup.Landscape)
                Preview.ShowDialog(FindForm())
            End Using
        End Sub

        ''' <summary>
        ''' Writes the cells' text to an .xls file, the fixed row and column only when asked.
        ''' Returns False when the file cannot be written.
        ''' </summary>
        Public Function ExportToExcel(ByVal FileName As String, ByVal ExportFixedRow As Boolean, ByVal ExportFixedCol As Boolean) As Boolean
            Try
                Dim Workbook As New NPOI.HSSF.UserModel.HSSFWorkbook()
                Dim Sheet As NPOI.SS.UserModel.ISheet = Workbook.CreateSheet("Sheet1")
                Dim FirstRow As Integer = If(ExportFixedRow, 0, 1)
                Dim FirstCol As Integer = If(ExportFixedCol, 0, 1)
                For RowIndex As Integer = FirstRow To Rows - 1
                    Dim SheetRow As NPOI.SS.UserModel.IRow = Sheet.CreateRow(RowIndex - FirstRow)
                    For ColIndex As Integer = FirstCol To Cols - 1
                        Dim Text As String = TextAt(RowIndex, ColIndex)
                        If Text <> "" Then SheetRow.CreateCell(ColIndex - FirstCol).SetCellValue(Text)
                    Next
                Next
                For Each Merge As Rectangle In Merges
                    If Merge.Top >= FirstRow AndAlso Merge.Left >= FirstCol Then
                        Sheet.AddMergedRegion(New NPOI.SS.Util.CellRangeAddress(Merge.Top - FirstRow, Merge.Bottom - 1 - FirstRow, Merge.Left - FirstCol, Merge.Right - 1 - FirstCol))
                    End If
                Next
                Using Stream As New IO.FileStream(FileName, IO.FileMode.Create, IO.FileAccess.Write)
                    Workbook.Write(Stream)
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

#End Region

    End Class

End Namespace
