' R4, R9, R15, R17: the data grids, the box plot and the results export.
Public Class GridChartTests

    <Fact>
    Public Sub PastedValuesFillTheGridAndRaiseCellChange()
        Using Form As New Form, Grid As New ctlFlexCellGrid
            Grid.Rows = 5
            Grid.Cols = 3
            Form.Controls.Add(Grid)
            ' Shown on a form, so the grid's selection and menu work as they would for a user.
            Form.Show()
            Dim Changed As New List(Of String)
            ' As a click on the grid's context menu: the menu raises ItemClicked for the item.
            Dim Choose = Sub(Name As String) GetType(ToolStrip).GetMethod("OnItemClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Grid.ContextMenuStrip, New Object() {New ToolStripItemClickedEventArgs(Grid.ContextMenuStrip.Items(Name))})
            AddHandler Grid.CellChange, Sub(s, e) Changed.Add(e.Row & "," & e.Col)
            Grid.Range(1, 1, 1, 1).SelectCells()
            ' Two tab-separated rows pasted at row 1, column 1. With 3 columns (0 to 2), only
            ' columns 1 and 2 fit, so "cut off" is dropped, while the non-numeric "x" is still
            ' pasted as text.
            Clipboard.SetText("20.5" & vbTab & "21" & vbCrLf & "22" & vbTab & "x" & vbTab & "cut off")
            Choose("PasteToolStripMenuItem")
            Assert.Equal("21", Grid.Cell(1, 2).Text)
            Assert.Equal(22.0, Grid.Cell(2, 1).DoubleValue)
            ' CellChange fires once per pasted cell, in row then column order.
            Assert.Equal(New String() {"1,1", "1,2", "2,1", "2,2"}, Changed.ToArray())
            Grid.Range(1, 1, 2, 2).SelectCells()
            Choose("CutToolStripMenuItem")
            Assert.Equal("", Grid.Cell(1, 1).Text)
            ' Cut empties the cells and puts the 2 by 2 selection on the clipboard as tab- and
            ' CRLF-separated text: the pasted text less its dropped field.
            Assert.Equal("20.5" & vbTab & "21" & vbCrLf & "22" & vbTab & "x", Clipboard.GetText())
        End Using
    End Sub

    <Fact>
    Public Sub ResultsExportWritesASpreadsheet()
        Dim Grid As New FlexCell.Grid
        Call New TableRenderer(TestHost.KnownGenes(), Grid).Render()
        Dim File As String = TestHost.TempFile("xls")
        ' The file is read back with NPOI's HSSF workbook, so it must be in the binary xls format,
        ' with the title in its first cell.
        Assert.True(Grid.ExportToExcel(File, False, False))
        Using Stream As New IO.FileStream(File, IO.FileMode.Open)
            Dim Sheet = New NPOI.HSSF.UserModel.HSSFWorkbook(Stream).GetSheetAt(0)
            Assert.Equal("Relative Expression Results", Sheet.GetRow(0).GetCell(0).StringCellValue)
        End Using
    End Sub

    <Fact>
    Public Sub ChartFileHoldsTheBoxPlotAtTheAskedSize()
        Dim File As String = TestHost.TempFile("png")
        Dim Genes As Genes = TestHost.KnownGenes()
        Dim Noise() As Double = {0.6, -0.4, 0.2, -0.7, 0.5, -0.2}
        For Row As Integer = 1 To 6
            ' Adding to an existing row replaces its value. The noise gives the target's samples a
            ' spread, so the box has height.
            Genes(1).SampleCps.Add(Row, Genes(1).SampleCps.Item(Row) + Noise(Row - 1))
        Next
        ChartRenderer.WriteToFile(Genes.Results, New IO.FileInfo(File), 300, 200, True, Globals.ScaleConstants.SC_LogScale, True, 0, 0)
        Using Picture As New Bitmap(File)
            Assert.Equal(300, Picture.Width)
            Assert.Equal(200, Picture.Height)
            ' The box is drawn in pure red, so every pixel is checked for that exact ARGB value.
            Dim BoxColour As Integer = Color.Red.ToArgb()
            Dim Found As Boolean = False
            For X As Integer = 0 To Picture.Width - 1
                For Y As Integer = 0 To Picture.Height - 1
                    If Picture.GetPixel(X, Y).ToArgb() = BoxColour Then Found = True
                Next
            Next
            Assert.True(Found)
        End Using
    End Sub

    <Fact>
    Public Sub RenderSetsTheAxisRangeForEachScale()
        Using Form As New Form, Chart As New AxTeeChart.AxTChart
            Form.Controls.Add(Chart)
            Form.Show()
            Dim Genes As Genes = TestHost.KnownGenes()
            ' Log scale uses base 2. The expected top is the test target's ratio of 4 times 1.1,
            ' and the bottom is 0.5 divided by 1.1.
            Dim Log As New ChartRenderer(Genes.Results, Chart, Globals.ScaleConstants.SC_LogScale, True, 0, 0)
            Log.Render(True)
            Assert.True(Chart.Axis.Left.Logarithmic)
            Assert.Equal(2, Chart.Axis.Left.LogarithmicBase)
            Assert.Equal(Log.YAxisMax, Chart.Axis.Left.Maximum)
            Assert.Equal(4 * 1.1, Log.YAxisMax, 6)
            Assert.Equal(0.5 / 1.1, Log.YAxisMin, 6)
            Assert.Equal(1, Chart.SeriesCount)
            Assert.Equal(2.0, Chart.Axis.Bottom.Maximum)

            ' With these arguments the linear axis takes the given bounds, 1 to 3, exactly, and
            ' the chart has no header text.
            Dim Linear As New ChartRenderer(Genes.Results, Chart, Globals.ScaleConstants.SC_LinScale, False, 1, 3)
            Linear.Render(False)
            Assert.False(Chart.Axis.Left.Logarithmic)
            Assert.Equal(3.0, Linear.YAxisMax)
            Assert.Equal(1.0, Linear.YAxisMin)
            Assert.Equal(0, Chart.Header.Text.Count)
        End Using
    End Sub

End Class
