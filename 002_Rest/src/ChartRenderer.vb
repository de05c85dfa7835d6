' Draws one box plot per non-reference gene from the results onto a TeeChart control and can
' export it as a PNG. Render clears the chart and adds a box series for each gene. Each gene's
' whiskers widen a running minimum and maximum. Render then fixes both axes from that range and
' the scale settings, and writes the bounds it used back to YAxisMin and YAxisMax. WriteToFile
' builds a chart, hosts it on a ControlSite while it renders, and saves the image.
Imports TeeChart
Imports AxTeeChart
Imports System.Drawing

Public Class ChartRenderer
  
  Public ReadOnly GenesResults As Rest.GenesResults
  Public ReadOnly Chart As AxTChart
  Public ReadOnly ScaleMode As Global.Rest.Globals.ScaleConstants
  Public ReadOnly DefaultScale As Boolean
  ''' <summary>
  ''' Starts as the caller's axis bound; Render overwrites it with the bound actually applied to the
  ''' left axis.
  ''' </summary>
  Private _YAxisMin As Double
  Public ReadOnly Property YAxisMin() As Double
    Get
      Return Me._YAxisMin
    End Get
  End Property
  Private _YAxisMax As Double
  Public ReadOnly Property YAxisMax() As Double
    Get
      Return Me._YAxisMax
    End Get
  End Property

  Public Sub New( _
   ByVal GenesResults As GenesResults, _
   ByVal Chart As AxTChart, _
   ByVal ScaleMode As Rest.Globals.ScaleConstants, _
   ByVal DefaultScale As Boolean, _
   ByVal YAxisMin As Double, _
   ByVal YAxisMax As Double _
  )
    Me.GenesResults = GenesResults
    Me.Chart = Chart
    Me.ScaleMode = ScaleMode
    Me.DefaultScale = DefaultScale
    Me._YAxisMin = YAxisMin
    Me._YAxisMax = YAxisMax
  End Sub

  ''' <summary>
  ''' Series colours; Render picks them with GeneIndex Mod 15, so the sixteenth plotted gene reuses
  ''' Red.
  ''' </summary>
  Private Colors() As Color = (New Color() { _
    Color.Red, Color.Blue, Color.Yellow, _
    Color.Green, Color.Honeydew, Color.Teal, _
    Color.Aqua, Color.LightBlue, Color.IndianRed, _
    Color.Fuchsia, Color.ForestGreen, Color.LightCoral, _
    Color.Thistle, Color.Turquoise, Color.Tomato _
  })

  Public Sub Render(ByVal ShowTitle As Boolean)
    Dim Gene As Gene
    Chart.ClearChart()
    Chart.Walls.Back.Visible = False
    Chart.Aspect.View3D = False
    Chart.Panel.Color = ColorToUInt32(Color.White)
    Chart.Legend.Visible = False
    ' The running range is seeded at 0.5 to 2 so a chart with no plotted gene still gets a range;
    ' BoxPlotSetValues widens it through its ByRef parameters.
    Dim GeneMax As Double = 2
    Dim GeneMin As Double = 0.5
    Dim GeneIndex As Integer = 0
    ' Nothing is plotted unless the dataset is complete, but the title and axes are still set up
    ' below.
    If GenesResults.Genes.CompleteDataset() Then
      For Each Gene In GenesResults.Genes.NonEmpty
        If Not Gene.Reference Then
          Chart.AddSeries( _
            TeeChart.ESeriesClass.scBox _
          )
          Dim GeneValue As Double = Gene.Expression(GenesResults.NormFactor)
          Dim Series As TeeChart.ISeries = Chart.Series(Chart.SeriesCount - 1)
          Dim BoxPlot As TeeChart.IBoxPlotSeries = Series.asBoxPlot

          BoxPlotSetUp(Series, Colors(GeneIndex Mod Colors.Length))
          BoxPlotSetValues(Series, GenesResults.FrequencyValue(Gene, Rest.GenesResults.CriticalMedian), GenesResults.FrequencyValue(Gene, 0.25), GenesResults.FrequencyValue(Gene, 0.75), GenesResults.FrequencyValue(Gene, Rest.GenesResults.CriticalMax), GenesResults.FrequencyValue(Gene, Rest.GenesResults.CriticalMin), GeneMin, GeneMax)
          ' Boxes sit at x = 1, 2 … n, so the bottom axis range of 0 to n+1 leaves one unit of
          ' margin at each end.
          BoxPlot.Position = GeneIndex + 1
          Chart.Axis.Bottom.Labels.Add(BoxPlot.Position, Gene.Name)

          GeneIndex += 1
        End If
      Next
    End If
    If ShowTitle Then
      Chart.Header.Text.Add("Relative Expression")
      Dim Warnings As String = ""
      If GenesResults.Genes.HasWarnings(Warnings) Then
        Chart.SubHeader.Text.Add(Warnings)
        Chart.SubHeader.Font.Color = ColorToUInt32(Color.Red)
      End If
      Chart.Header.Font.Size = 16
      Chart.Header.Font.Bold = True
      Chart.Header.Font.Color = ColorToUInt32(Color.Black)
    End If

    If DefaultScale Then
      ' The default scale pads the data range by 10% and clamps it to 2^-8 through 2^8. For
      ' example, whiskers of 0.3 to 3 give 0.2727 to 3.3, and no plotted genes give 0.4545 to 2.2.
      Me._YAxisMax = Math.Min(GeneMax * 1.1, 2 ^ 8)
      Me._YAxisMin = Math.Max(GeneMin / 1.1, 2 ^ -8)
    Else
      ' A custom scale can only narrow the padded data range: the caller's maximum wins only if it
      ' is smaller, and the minimum only if it is larger.
      Me._YAxisMax = Math.Min(GeneMax * 1.1, Me._YAxisMax)
      Me._YAxisMin = Math.Max(GeneMin / 1.1, Me._YAxisMin)
    End If
    Chart.Axis.Left.Maximum = Me._YAxisMax
    Chart.Axis.Left.Minimum = Me._YAxisMin
    Chart.Axis.Left.Automatic = False

    ' A base-2 log axis puts ratios such as 0.5 and 2 equally far from 1.
    If ScaleMode = Rest.Globals.ScaleConstants.SC_LogScale Then
      Chart.Axis.Left.Logarithmic = True
      Chart.Axis.Left.LogarithmicBase = 2
    Else
      Chart.Axis.Left.Logarithmic = False
    End If
    Chart.Axis.Left.Title.Caption = "Expression Ratio"

    Chart.Axis.Bottom.Minimum = 0
    Chart.Axis.Bottom.Maximum = GeneIndex + 1
    Chart.Axis.Bottom.Title.Caption = "Gene"
    Chart.Axis.Bottom.Automatic = False

    Chart.Scroll.Enable = EChartScroll.pmNone
    Chart.Zoom.Enable = False

  End Sub


  Private Sub BoxPlotSetUp(ByVal Series As TeeChart.ISeries, ByVal Color As Color)
    Dim BoxPlot As TeeChart.IBoxPlotSeries = Series.asBoxPlot
    ' With custom values, the series uses the Median and quartiles set by BoxPlotSetValues rather
    ' than computing them from the added points.
    BoxPlot.UseCustomValues = True
    BoxPlot.Box.HorizontalSize = 20
    BoxPlot.Box.Visible = True
    BoxPlot.Box.Brush.Color = ColorToUInt32(Color)
    BoxPlot.ExtrOut.Visible = False
  End Sub

  Private Sub BoxPlotSetValues(ByVal Series As TeeChart.ISeries, ByVal Median As Double, ByVal LowerQuartile As Double, ByVal UpperQuartile As Double, ByVal WhiskerTop As Double, ByVal WhiskerBottom As Double, ByRef MinScale As Double, ByRef MaxScale As Double)
    Series.Marks.Visible = False
    ' Four points in add order: indexes 0 and 3 lie 5% beyond the whiskers, and indexes 1 and 2
    ' are the whisker ends that AdjacentPoint3 and AdjacentPoint1 name below; the extreme outliers
    ' are hidden by BoxPlotSetUp.
    Series.Add(WhiskerTop * 1.05, "", ColorToUInt32(Color.Black))
    Series.Add(WhiskerTop, "", ColorToUInt32(Color.Black))
    Series.Add(WhiskerBottom, "", ColorToUInt32(Color.Black))
    Series.Add(WhiskerBottom * 0.95, "", ColorToUInt32(Color.Black))
    Dim BoxPlot As TeeChart.IBoxPlotSeries = Series.asBoxPlot
    BoxPlot.Median = Median
    BoxPlot.Quartile1 = LowerQuartile
    BoxPlot.Quartile3 = UpperQuartile
    BoxPlot.AdjacentPoint1 = 2
    BoxPlot.AdjacentPoint3 = 1
    ' Because MinScale and MaxScale are ByRef, each call widens Render's GeneMin and GeneMax.
    If WhiskerBottom < MinScale Then MinScale = WhiskerBottom
    If WhiskerTop > MaxScale Then MaxScale = WhiskerTop

  End Sub

  Private Function ColorToUInt32(ByVal Color As Color) As UInt32
    ' Packs the colour as R + G*256 + B*65536, the integer form given to the chart's colour
    ' properties; for example, Red gives 255 and White gives 16777215.
    Return CUInt(Color.R + Color.G * 256 + Color.B * 65536)
  End Function

  Public Shared Sub WriteToFile(ByVal GenesResults As GenesResults, ByVal PngFile As System.IO.FileInfo, ByVal Width As Integer, ByVal Height As Integer, ByVal ShowTitle As Boolean, ByVal ScaleMode As Global.Rest.Globals.ScaleConstants, ByVal DefaultScale As Boolean, ByVal YAxisMin As Double, ByVal YAxisMax As Double)
    Dim Chart As New AxTChart
    Try
      ' The chart is placed on a shown form before rendering and export. The nested Finally blocks
      ' still hide the host and dispose the chart if rendering or saving throws.
      Dim Container As New ControlSite
      Container.BeginHostControl(Chart)
      Try
        Dim ChartRenderer As New ChartRenderer(GenesResults, Chart, ScaleMode, DefaultScale, YAxisMin, YAxisMax)
        ChartRenderer.Render(ShowTitle)
        With Chart
          .Export.asPNG.Height = Height
          .Export.asPNG.Width = Width
          .Export.asPNG.SaveToFile(PngFile.FullName)
        End With
      Finally
        Container.EndHostControl()
      End Try
    Finally
      Chart.Dispose()
    End Try
  End Sub

End Class
