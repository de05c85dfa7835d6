' Part of the FlexCell stand-in: the cell, column, row and range handles, the drawing surface and
' the print preview.
Namespace FlexCell

    Public Class Cell
        Private ReadOnly _Grid As Grid
        Private ReadOnly _Row As Integer, _Col As Integer

        Friend Sub New(ByVal Grid As Grid, ByVal Row As Integer, ByVal Col As Integer)
            _Grid = Grid
            _Row = Row
            _Col = Col
        End Sub

        Private Function Data() As Grid.CellData
            Return _Grid.Data(_Row, _Col, True)
        End Function

        Private Sub Changed()
            _Grid.Changed()
        End Sub

        Public Property Text() As String
            Get
                Return _Grid.TextAt(_Row, _Col)
            End Get
            Set(ByVal Value As String)
                Data().Text = If(Value, "")
                Changed()
            End Set
        End Property

        ''' <summary>
        ''' The text as a number; 0 when it is empty or not a number.
        ''' </summary>
        Public ReadOnly Property DoubleValue() As Double
            Get
                Dim Result As Double = 0
                Double.TryParse(Text, Globalization.NumberStyles.Float, Globalization.CultureInfo.CurrentCulture, Result)
                Return Result
            End Get
        End Property

        Public Property FontBold() As Boolean
            Get
                Return Data().FontBold
            End Get
            Set(ByVal Value As Boolean)
                Data().FontBold = Value
                Changed()
            End Set
        End Property

        Public Property FontSize() As Single
            Get
                Dim Size As Single = Data().FontSize
                Return If(Size > 0, Size, _Grid.DefaultFont.Size)
            End Get
            Set(ByVal Value As Single)
                Data().FontSize = Value
                Changed()
            End Set
        End Property

        Public Property ForeColor() As Color
            Get
                Return Data().ForeColor
            End Get
            Set(ByVal Value As Color)
                Data().ForeColor = Value
                Changed()
            End Set
        End Property

        Public Property Alignment() As Grid.AlignmentEnum
            Get
                Dim Item As Grid.CellData = Data()
                Return If(Item.AlignmentSet, Item.Alignment, _Grid.ColumnAlignments(_Col))
            End Get
            Set(ByVal Value As Grid.AlignmentEnum)
                Data().Alignment = Value
                Data().AlignmentSet = True
                Changed()
            End Set
        End Property

        Public Property Border(ByVal Edge As Grid.EdgeEnum) As Grid.LineStyleEnum
            Get
                Dim Style As Grid.LineStyleEnum = Grid.LineStyleEnum.flexLineNone
                Data().Borders.TryGetValue(Edge, Style)
                Return Style
            End Get
            Set(ByVal Value As Grid.LineStyleEnum)
                Data().Borders(Edge) = Value
                Changed()
            End Set
        End Property
    End Class

    Public Class Column
        Private ReadOnly _Grid As Grid
        Private ReadOnly _Col As Integer

        Friend Sub New(ByVal Grid As Grid, ByVal Col As Integer)
            _Grid = Grid
            _Col = Col
        End Sub

        Public Property Width() As Short
            Get
                Return CShort(_Grid.ColumnWidths(_Col))
            End Get
            Set(ByVal Value As Short)
                _Grid.ColumnWidths(_Col) = Value
                _Grid.Changed()
            End Set
        End Property

        Public Property Alignment() As Grid.AlignmentEnum
            Get
                Return _Grid.ColumnAlignments(_Col)
            End Get
            Set(ByVal Value As Grid.AlignmentEnum)
                _Grid.ColumnAlignments(_Col) = Value
                _Grid.Changed()
            End Set
        End Property

        ''' <summary>
        ''' As wide as the widest text of its cells that are not merged with others.
        ''' </summary>
        Public Sub AutoFit()
            Dim Widest As Integer = 0
            Using Graphics As Graphics = _Grid.CreateGraphics()
                For Row As Integer = 0 To _Grid.Rows - 1
                    If _Grid.MergeAt(Row, _Col).Width = 1 AndAlso _Grid.TextAt(Row, _Col) <> "" Then
                        Using Font As Font = GridCanvas.CellFont(_Grid, Row, _Col)
                            Widest = Math.Max(Widest, CInt(Math.Ceiling(Graphics.MeasureString(_Grid.TextAt(Row, _Col), Font).Width)) + 8)
                        End Using
                    End If
                Next
            End Using
            If Widest > 0 Then Width = CShort(Widest)
        End Sub
    End Class

    Public Class Row
        Private ReadOnly _Grid As Grid
        Private ReadOnly _Row As Integer

        Friend Sub New(ByVal Grid As Grid, ByVal Row As Integer)
            _Grid = Grid
            _Row = Row
        End Sub

        Public Property Height() As Short
            Get
                Return CShort(_Grid.RowHeights(_Row))
            End Get
            Set(ByVal Value As Short)
                _Grid.RowHeights(_Row) = Value
                _Grid.Changed()
            End Set
        End Property
    End Class

    Public Class Range
        Private ReadOnly _Grid As Grid
        Friend ReadOnly FirstRow As Integer, FirstCol As Integer, LastRow As Integer, LastCol As Integer

        Friend Sub New(ByVal Grid As Grid, ByVal FirstRow As Integer, ByVal FirstCol As Integer, ByVal LastRow As Integer, ByVal LastCol As Integer)
            _Grid = Grid
            Me.FirstRow = Math.Max(0, Math.Min(FirstRow, LastRow))
            Me.FirstCol = Math.Max(0, Math.Min(FirstCol, LastCol))
            Me.LastRow = Math.Min(Grid.Rows - 1, Math.Max(FirstRow, LastRow))
            Me.LastCol = Math.Min(Grid.Cols - 1, Math.Max(FirstCol, LastCol))
        End Sub

        Private Function Bounds() As Rectangle
            Return Rectangle.FromLTRB(FirstCol, FirstRow, LastCol + 1, LastRow + 1)
        End Function

        ''' <summary>
        ''' Draws the range as one cell showing its first cell; overlapping merges are undone.
        ''' </summary>
        Public Sub Merge()
            _Grid.Merges.RemoveAll(Function(M) M.IntersectsWith(Bounds()))
            If Bounds().Width * Bounds().Height > 1 Then _Grid.Merges.Add(Bounds())
            _Grid.Changed()
        End Sub

        ''' <summary>
        ''' Removes text, formats and merges.
        ''' </summary>
        Public Sub ClearAll()
            For Each Key As Point In New List(Of Point)(_Grid.Cells.Keys)
                If Bounds().Contains(Key) Then _Grid.Cells.Remove(Key)
            Next
            _Grid.Merges.RemoveAll(Function(M) M.IntersectsWith(Bounds()))
            _Grid.Changed()
        End Sub

        Public Sub ClearText()
            For Each Pair As KeyValuePair(Of Point, Grid.CellData) In _Grid.Cells
                If Bounds().Contains(Pair.Key) Then Pair.Value.Text = ""
            Next
            _Grid.Changed()
        End Sub

        Public Sub SelectCells()
            _Grid.SelectRange(FirstRow, FirstCol, LastRow, LastCol)
        End Sub

        Public Sub CopyData()
            Dim Text As String = _Grid.SelectionText()
            If Text <> "" Then Clipboard.SetText(Text)
        End Sub

        Public Sub CutData()
            CopyData()
            If _Grid.Locked Then Exit Sub
            For Row As Integer = FirstRow To LastRow
                For Col As Integer = FirstCol To LastCol
                    _Grid.SetTextByUser(Row, Col, "")
                Next
            Next
        End Sub

        Public Sub PasteData()
            _Grid.Paste(Clipboard.GetText())
        End Sub
    End Class

    ''' <summary>
    ''' The scrolled surface that the grid's cells are drawn on.
    ''' </summary>
    Friend Class GridCanvas
        Inherits Control

        Private ReadOnly _Grid As Grid

        Public Sub New(ByVal Grid As Grid)
            _Grid = Grid
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.Selectable, True)
        End Sub

        Friend Shared Function CellFont(ByVal Grid As Grid, ByVal Row As Integer, ByVal Col As Integer) As Font
            Dim Item As Grid.CellData = Grid.Data(Row, Col, False)
            Dim Bold As Boolean = (Item IsNot Nothing AndAlso Item.FontBold) OrElse ((Row = 0 OrElse Col = 0) AndAlso Grid.BoldFixedCell)
            Dim Size As Single = If(Item IsNot Nothing AndAlso Item.FontSize > 0, Item.FontSize, Grid.DefaultFont.Size)
            Return New Font(Grid.DefaultFont.FontFamily, Size, If(Bold, FontStyle.Bold, FontStyle.Regular))
        End Function

        Friend Function CellBounds(ByVal Row As Integer, ByVal Col As Integer) As Rectangle
            Dim Merge As Rectangle = _Grid.MergeAt(Row, Col)
            Dim Left As Integer = 0, Top As Integer = 0
            For Index As Integer = 0 To Merge.Left - 1
                Left += _Grid.ColumnWidths(Index)
            Next
            For Index As Integer = 0 To Merge.Top - 1
                Top += _Grid.RowHeights(Index)
            Next
            Dim Width As Integer = 0, Height As Integer = 0
            For Index As Integer = Merge.Left To Merge.Right - 1
                Width += _Grid.ColumnWidths(Index)
            Next
            For Index As Integer = Merge.Top To Merge.Bottom - 1
                Height += _Grid.RowHeights(Index)
            Next
            Return New Rectangle(Left, Top, Width, Height)
        End Function

        ''' <summary>
        ''' The cell under a point, as (column, row); (-1, -1) outside the cells.
        ''' </summary>
        Friend Function HitTest(ByVal Location As Point) As Point
            Dim Col As Integer = -1, Row As Integer = -1, Edge As Integer = 0
            For Index As Integer = 0 To _Grid.Cols - 1
                Edge += _Grid.ColumnWidths(Index)
                If Location.X < Edge Then Col = Index : Exit For
            Next
            Edge = 0
            For Index As Integer = 0 To _Grid.Rows - 1
                Edge += _Grid.RowHeights(Index)
                If Location.Y < Edge Then Row = Index : Exit For
            Next
            If Col < 0 OrElse Row < 0 Then Return New Point(-1, -1)
            Return New Point(Col, Row)
        End Function

        ''' <summary>
        ''' Draws rows FirstRow to LastRow from the top of the graphics.
        ''' </summary>
        Friend Shared Sub DrawRows(ByVal Grid As Grid, ByVal Graphics As Graphics, ByVal FirstRow As Integer, ByVal LastRow As Integer, ByVal ShowSelection As Boolean)
            Dim Top As Integer = 0
            For Row As Integer = FirstRow To LastRow
                Dim Height As Integer = Grid.RowHeights(Row)
                Dim Left As Integer = 0
                For Col As Integer = 0 To Grid.Cols - 1
                    Dim Width As Integer = Grid.ColumnWidths(Col)
                    Dim Merge As Rectangle = Grid.MergeAt(Row, Col)
                    If Width > 0 AndAlso Height > 0 AndAlso Merge.Left = Col AndAlso (Merge.Top = Row OrElse Row = FirstRow) Then
                        Dim Bounds As New Rectangle(Left, Top, Width, Height)
                        For Index As Integer = Col + 1 To Merge.Right - 1
                            Bounds.Width += Grid.ColumnWidths(Index)
                        Next
                        For Index As Integer = Row + 1 To Math.Min(Merge.Bottom, LastRow + 1) - 1
                            Bounds.Height += Grid.RowHeights(Index)
                        Next
                        DrawCell(Grid, Graphics, Merge.Top, Col, Bounds, ShowSelection AndAlso Grid.IsSelected(Row, Col))
                    End If
                    Left += Width
                Next
                Top += Height
            Next
        End Sub

        Private Shared Sub DrawCell(ByVal Grid As Grid, ByVal Graphics As Graphics, ByVal Row As Integer, ByVal Col As Integer, ByVal Bounds As Rectangle, ByVal Selected As Boolean)
            Dim Fixed As Boolean = Row = 0 OrElse Col = 0
            Graphics.FillRectangle(If(Fixed, SystemBrushes.Control, If(Selected, Brushes.LightSteelBlue, Brushes.White)), Bounds)
            Graphics.DrawRectangle(Pens.LightGray, Bounds.X, Bounds.Y, Bounds.Width - 1, Bounds.Height - 1)
            Dim Item As Grid.CellData = Grid.Data(Row, Col, False)
            Dim Text As String = Grid.TextAt(Row, Col)
            If Col = 0 AndAlso Row > 0 AndAlso Text = "" AndAlso Grid.DisplayRowNumber Then Text = CStr(Row)
            If Item IsNot Nothing AndAlso Item.Borders.ContainsKey(Grid.EdgeEnum.flexEdgeBottom) AndAlso Item.Borders(Grid.EdgeEnum.flexEdgeBottom) = Grid.LineStyleEnum.flexLineSolid Then
                Graphics.DrawLine(Pens.Black, Bounds.Left, Bounds.Bottom - 1, Bounds.Right - 1, Bounds.Bottom - 1)
            End If
            If Text = "" Then Exit Sub
            Dim Alignment As Grid.AlignmentEnum = If(Item IsNot Nothing AndAlso Item.AlignmentSet, Item.Alignment, Grid.ColumnAlignments(Col))
            Using Format As New StringFormat(StringFormatFlags.NoWrap), Font As Font = CellFont(Grid, Row, Col), Brush As New SolidBrush(If(Item IsNot Nothing AndAlso Not Item.ForeColor.IsEmpty, Item.ForeColor, Color.Black))
                Format.Trimming = StringTrimming.EllipsisCharacter
                Format.Alignment = Horizontal(Alignment, Text)
                Format.LineAlignment = Vertical(Alignment)
                Bounds.Inflate(-3, 0)
                Graphics.DrawString(Text, Font, Brush, Bounds, Format)
            End Using
        End Sub

        Private Shared Function Horizontal(ByVal Alignment As Grid.AlignmentEnum, ByVal Text As String) As StringAlignment
            Select Case Alignment
                Case Grid.AlignmentEnum.flexAlignLeftTop, Grid.AlignmentEnum.flexAlignLeftCenter, Grid.AlignmentEnum.flexAlignLeftBottom, Grid.AlignmentEnum.Left
                    Return StringAlignment.Near
                Case Grid.AlignmentEnum.flexAlignCenterTop, Grid.AlignmentEnum.flexAlignCenterCenter, Grid.AlignmentEnum.flexAlignCenterBottom, Grid.AlignmentEnum.Center
                    Return StringAlignment.Center
                Case Grid.AlignmentEnum.flexAlignGeneral
                    Return If(IsNumeric(Text), StringAlignment.Far, StringAlignment.Near)
                Case Else
                    Return StringAlignment.Far
            End Select
        End Function

        Private Shared Function Vertical(ByVal Alignment As Grid.AlignmentEnum) As StringAlignment
            If Alignment >= Grid.AlignmentEnum.flexAlignGeneral Then Return StringAlignment.Center
            Return CType(CInt(Alignment) Mod 3, StringAlignment)
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            e.Graphics.Clear(_Grid.BackColor)
            If _Grid.Rows > 0 Then DrawRows(_Grid, e.Graphics, 0, _Grid.Rows - 1, True)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            _Grid.CanvasMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            _Grid.CanvasMouseMove(e)
        End Sub

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            MyBase.OnDoubleClick(e)
            _Grid.CanvasDoubleClick()
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If Not e.Handled Then _Grid.CanvasKeyPress(e)
        End Sub
    End Class

    ''' <summary>
    ''' A print preview drawn here: Mono's own preview needs an installed printer. Letter-size
    ''' pages, the grid scaled to a page's width and its rows carried over to further pages.
    ''' </summary>
    Friend Class PagePreview
        Inherits Form

        Private Const Margin As Integer = 50

        Public Sub New(ByVal Grid As Grid, ByVal Landscape As Boolean)
            Text = "Print preview"
            Size = New Size(900, 720)
            Dim Pages As New FlowLayoutPanel
            Pages.Dock = DockStyle.Fill
            Pages.AutoScroll = True
            Pages.FlowDirection = FlowDirection.TopDown
            Pages.WrapContents = False
            Pages.BackColor = SystemColors.AppWorkspace
            Controls.Add(Pages)
            Dim PageSize As Size = If(Landscape, New Size(1100, 850), New Size(850, 1100))
            Dim GridWidth As Integer = 1
            For Each Width As Integer In Grid.ColumnWidths
                GridWidth += Width
            Next
            Dim Scale As Single = Math.Min(1.0F, CSng(PageSize.Width - 2 * Margin) / GridWidth)
            Dim FirstRow As Integer = 0
            Do
                Dim LastRow As Integer = FirstRow, Height As Integer = Grid.RowHeights(FirstRow)
                While LastRow + 1 < Grid.Rows AndAlso (Height + Grid.RowHeights(LastRow + 1)) * Scale <= PageSize.Height - 2 * Margin
                    LastRow += 1
                    Height += Grid.RowHeights(LastRow)
                End While
                Dim Page As New Bitmap(PageSize.Width, PageSize.Height)
                Using Graphics As Graphics = Graphics.FromImage(Page)
                    Graphics.Clear(Color.White)
                    Graphics.TranslateTransform(Margin, Margin)
                    Graphics.ScaleTransform(Scale, Scale)
                    GridCanvas.DrawRows(Grid, Graphics, FirstRow, LastRow, False)
                End Using
                Dim Picture As New PictureBox
                Picture.Image = Page
                Picture.SizeMode = PictureBoxSizeMode.Zoom
                Picture.Size = New Size(PageSize.Width * 3 \ 4, PageSize.Height * 3 \ 4)
                Pages.Controls.Add(Picture)
                FirstRow = LastRow + 1
            Loop While FirstRow < Grid.Rows
        End Sub
    End Class

End Namespace
