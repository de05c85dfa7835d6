// Part of the TeeChart stand-in: the chart control. It keeps what is set on it, draws its
// titles, axes and box-plot series, writes PNG files and previews printing, and raises its
// mouse events through its connection point.
namespace TeeChart {
    using System;
    using System.Collections.Generic;
    using System.Drawing;
    using System.Drawing.Drawing2D;
    using System.Drawing.Imaging;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Windows.Forms;

    [Guid("536600d3-70fe-4c50-92fb-640f6bfc49ad")]
    public class TChart : Control, ITChart, IConnectionPointContainer {

        private static readonly uint[] Palette = {
            0x0000FF, 0x00FF00, 0xFFFF00, 0x00FFFF, 0xFF0000, 0xFF00FF, 0x808080, 0x800000, 0x008000, 0x000080
        };

        internal readonly ConnectionPoint<ITChartEvents> Events;
        private readonly List<ChartSeries> series = new List<ChartSeries>();
        private readonly Timer timer = new Timer();
        private Rectangle? chartRect;
        private Point mousePosition;
        private bool mouseStopped;

        internal ChartAspect aspect;
        internal ChartAxes axes;
        internal ChartTitles header, subHeader, footer, subFooter;
        internal ChartPanel panel;
        internal ChartVisibility legend;
        internal ChartWalls walls;
        internal ChartScroll scroll;
        internal ChartZoom zoom;
        private readonly ChartExport export;
        private readonly ChartPrinter printer;
        private readonly Blank blank = new Blank();

        public TChart() {
            Events = new ConnectionPoint<ITChartEvents>(this);
            export = new ChartExport(this);
            printer = new ChartPrinter(this);
            ChartLink = Links.Add(this);
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.UserPaint, true);
            timer.Tick += delegate { Events.Raise(s => s.OnTimer()); };
            Reset();
            AutoRepaint = true;
        }

        /// <summary>
        /// Everything back to a new chart's state: no series, default titles and axes.
        /// </summary>
        private void Reset() {
            series.Clear();
            aspect = new ChartAspect(this);
            axes = new ChartAxes(this);
            header = new ChartTitles(this, 12, 0x800000);
            subHeader = new ChartTitles(this, 10, 0x800000);
            footer = new ChartTitles(this, 10, 0x000080);
            subFooter = new ChartTitles(this, 10, 0x000080);
            panel = new ChartPanel(this);
            legend = new ChartVisibility(this);
            walls = new ChartWalls(this);
            scroll = new ChartScroll(this);
            zoom = new ChartZoom(this);
            chartRect = null;
        }

        internal void Changed() {
            if (AutoRepaint) {
                Invalidate();
            }
        }

        void IConnectionPointContainer.FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP) {
            ppCP = Events.Find(riid);
        }

        /// <summary>
        /// This stub throws NotSupportedException here, where a COM control's connection point
        /// container answers with an enumerator of its connection points.
        /// </summary>
        void IConnectionPointContainer.EnumConnectionPoints(out IEnumConnectionPoints ppEnum) {
            throw new NotSupportedException();
        }

        #region ITChart

        public IAspect Aspect { get { return aspect; } }
        public IAxes Axis { get { return axes; } }
        /// <summary>
        /// Canvas, Frame, Import, Page, Environment and Tools all return one memberless object in
        /// this stub, where TeeChart gives working objects for drawing, page setup, importing and
        /// tools.
        /// </summary>
        public ICanvas Canvas { get { return blank; } }
        public bool ClipPoints { get; set; }
        public new short Cursor { get; set; }
        public short DragCursor { get; set; }
        public EDragMode DragMode { get; set; }
        public IExport Export { get { return export; } }
        public ITitles Footer { get { return footer; } }
        public IPen Frame { get { return blank; } }
        public ITitles Header { get { return header; } }
        public IImport Import { get { return blank; } }
        public ILegend Legend { get { return legend; } }
        public IPage Page { get { return blank; } }
        public IPanel Panel { get { return panel; } }
        public IPrinter Printer { get { return printer; } }
        public IScroll Scroll { get { return scroll; } }
        public int SeriesCount { get { return series.Count; } }
        public IWalls Walls { get { return walls; } }
        public IZoom Zoom { get { return zoom; } }
        public bool TimerEnabled { get { return timer.Enabled; } set { timer.Enabled = value; } }
        public int TimerInterval { get { return timer.Interval; } set { timer.Interval = value; } }
        public bool AutoRepaint { get; set; }
        public IEnvironment Environment { get { return blank; } }
        public int ChartLink { get; private set; }
        public ITeePoint2D MousePosition { get { return new TeePoint2D(mousePosition); } }
        public IToolList Tools { get { return blank; } }
        public ITitles SubHeader { get { return subHeader; } }
        public ITitles SubFooter { get { return subFooter; } }

        public ISeries Series(int seriesIndex) {
            return series[seriesIndex];
        }

        public ISeries get_aSeries(int seriesIndex) {
            return series[seriesIndex];
        }

        public void RefreshData() {
            Invalidate();
        }

        public void ClearChart() {
            Reset();
            Changed();
        }

        public void ChartRect(int left, int top, int right, int bottom) {
            chartRect = Rectangle.FromLTRB(left, top, right, bottom);
            Changed();
        }

        public void EditOneSeries(int seriesIndex) {
            Editing.Show("Series " + SeriesTitleLegend(seriesIndex), series[seriesIndex], this);
        }

        public void StopMouse() {
            mouseStopped = true;
        }

        /// <summary>
        /// The seriesIndex argument is ignored in this stub, and the whole chart's editor always
        /// opens under the title "Chart", whatever index is passed.
        /// </summary>
        public void ShowEditor(int seriesIndex) {
            Editing.Show("Chart", this, this);
        }

        public string SeriesTitleLegend(int aSeriesIndex) {
            return series[aSeriesIndex].Title;
        }

        public void Repaint() {
            Invalidate();
            Update();
        }

        public void RemoveSeries(int seriesIndex) {
            series.RemoveAt(seriesIndex);
            Changed();
        }

        public void RemoveAllSeries() {
            series.Clear();
            Changed();
        }

        public bool IsFreeSeriesColor(uint aColor, bool checkBackgroundColor) {
            if (checkBackgroundColor && aColor == panel.Color) {
                return false;
            }
            return !series.Exists(s => s.Color == aColor);
        }

        public ISeries GetLabelsSeries(EAxisType destAxis) {
            if (destAxis != EAxisType.atLeft && destAxis != EAxisType.atBottom) {
                return null;
            }
            return series.Find(s => s.Labels.Exists(label => label != ""));
        }

        public uint GetFreeSeriesColor(bool checkBackgroundColor) {
            foreach (uint color in Palette) {
                if (IsFreeSeriesColor(color, checkBackgroundColor)) {
                    return color;
                }
            }
            return Palette[series.Count % Palette.Length];
        }

        public double GetDateTimeStep(EDateTimeStep dateTimeStep) {
            switch (dateTimeStep) {
                case EDateTimeStep.dtOneSecond: return 1.0 / 86400;
                case EDateTimeStep.dtOneMinute: return 1.0 / 1440;
                case EDateTimeStep.dtOneHour: return 1.0 / 24;
                case EDateTimeStep.dtOneDay: return 1;
                case EDateTimeStep.dtOneWeek: return 7;
                case EDateTimeStep.dtOneMonth: return 30;
                default: return 365;
            }
        }

        public void ExchangeSeries(int series1, int series2) {
            ChartSeries first = series[series1];
            series[series1] = series[series2];
            series[series2] = first;
            Changed();
        }

        public void Draw(int dC, int left, int top, int right, int bottom) {
            using (Graphics graphics = Graphics.FromHdc(new IntPtr(dC))) {
                Paint(graphics, Rectangle.FromLTRB(left, top, right, bottom));
            }
        }

        public int CloneSeries(int sourceSeriesIndex) {
            series.Add(series[sourceSeriesIndex].Clone("Series" + series.Count, GetFreeSeriesColor(true)));
            Changed();
            return series.Count - 1;
        }

        public void ChangeSeriesType(int seriesIndex, ESeriesClass newSeriesType) {
            series[seriesIndex].SeriesClass = newSeriesType;
            Changed();
        }

        public int AddSeries(ESeriesClass seriesClass) {
            series.Add(new ChartSeries(this, seriesClass, "Series" + series.Count, GetFreeSeriesColor(true)));
            Changed();
            return series.Count - 1;
        }

        /// <summary>
        /// This stub shows a plain message box rather than TeeChart's own about dialog.
        /// </summary>
        public void AboutBox() {
            MessageBox.Show("Chart control (a stand-in for the TeeChart ActiveX control).", "About");
        }

        #endregion

        #region Mouse events

        private static EMouseButton Button(MouseButtons button) {
            switch (button) {
                case MouseButtons.Right: return EMouseButton.mbRight;
                case MouseButtons.Middle: return EMouseButton.mbMiddle;
                default: return EMouseButton.mbLeft;
            }
        }

        private static EShiftState Shift() {
            EShiftState shift = EShiftState.ssNone;
            if ((ModifierKeys & Keys.Shift) != 0) shift |= EShiftState.ssShift;
            if ((ModifierKeys & Keys.Alt) != 0) shift |= EShiftState.ssAlt;
            if ((ModifierKeys & Keys.Control) != 0) shift |= EShiftState.ssCtrl;
            return shift;
        }

        protected override void OnMouseDown(MouseEventArgs e) {
            base.OnMouseDown(e);
            mouseStopped = false;
            mousePosition = e.Location;
            Events.Raise(s => s.OnMouseDown(Button(e.Button), Shift(), e.X, e.Y));
        }

        protected override void OnMouseUp(MouseEventArgs e) {
            base.OnMouseUp(e);
            mousePosition = e.Location;
            if (!mouseStopped) {
                Events.Raise(s => s.OnMouseUp(Button(e.Button), Shift(), e.X, e.Y));
            }
        }

        protected override void OnMouseMove(MouseEventArgs e) {
            base.OnMouseMove(e);
            mousePosition = e.Location;
            Events.Raise(s => s.OnMouseMove(Shift(), e.X, e.Y));
        }

        protected override void OnClick(EventArgs e) {
            base.OnClick(e);
            if (!mouseStopped) {
                Events.Raise(s => s.OnClick());
            }
        }

        #endregion

        #region Drawing

        protected override void OnPaint(PaintEventArgs e) {
            Paint(e.Graphics, ClientRectangle);
        }

        internal Bitmap ToBitmap(int width, int height) {
            Bitmap bitmap = new Bitmap(Math.Max(width, 1), Math.Max(height, 1));
            using (Graphics graphics = Graphics.FromImage(bitmap)) {
                Paint(graphics, new Rectangle(0, 0, bitmap.Width, bitmap.Height));
            }
            return bitmap;
        }

        internal void SavePng(string fileName, int width, int height) {
            using (Bitmap bitmap = ToBitmap(width, height)) {
                bitmap.Save(fileName, ImageFormat.Png);
            }
        }

        /// <summary>
        /// Draws the whole chart into bounds: panel, titles, axes, then the series inside the
        /// axes' rectangle.
        /// </summary>
        internal void Paint(Graphics g, Rectangle bounds) {
            g.SmoothingMode = SmoothingMode.AntiAlias;
            using (Brush back = new SolidBrush(Ole(panel.Color))) {
                g.FillRectangle(back, bounds);
            }
            int top = bounds.Top + 6;
            top = header.DrawLines(g, bounds, top, true);
            top = subHeader.DrawLines(g, bounds, top, true);
            int bottom = bounds.Bottom - 6;
            bottom = subFooter.DrawLines(g, bounds, bottom, false);
            bottom = footer.DrawLines(g, bounds, bottom, false);

            Rectangle plot = chartRect ?? Rectangle.FromLTRB(bounds.Left + 80, top + 10, bounds.Right - 20, bottom - 50);
            if (plot.Width < 10 || plot.Height < 10) {
                return;
            }
            if (walls.back.Visible) {
                g.FillRectangle(Brushes.WhiteSmoke, plot);
            }
            ChartAxis left = axes.left, bottomAxis = axes.bottom;
            double leftMin, leftMax, bottomMin, bottomMax;
            left.Range(series, true, out leftMin, out leftMax);
            bottomAxis.Range(series, false, out bottomMin, out bottomMax);
            Func<double, float> y = v => plot.Bottom - (float)(plot.Height * left.Fraction(v, leftMin, leftMax));
            Func<double, float> x = v => plot.Left + (float)(plot.Width * bottomAxis.Fraction(v, bottomMin, bottomMax));

            using (Font font = new Font(FontFamily.GenericSansSerif, 8)) {
                foreach (double tick in left.Ticks(leftMin, leftMax)) {
                    float ty = y(tick);
                    g.DrawLine(Pens.Black, plot.Left - 4, ty, plot.Left, ty);
                    string text = tick.ToString("G4");
                    SizeF size = g.MeasureString(text, font);
                    g.DrawString(text, font, Brushes.Black, plot.Left - 6 - size.Width, ty - size.Height / 2);
                }
                // The labels given to the bottom axis, else its own ticks.
                List<KeyValuePair<double, string>> marks = bottomAxis.labels.Count > 0 ? bottomAxis.labels
                    : bottomAxis.Ticks(bottomMin, bottomMax).ConvertAll(tick => new KeyValuePair<double, string>(tick, tick.ToString("G4")));
                foreach (KeyValuePair<double, string> mark in marks) {
                    float mx = x(mark.Key);
                    SizeF size = g.MeasureString(mark.Value, font);
                    g.DrawLine(Pens.Black, mx, plot.Bottom, mx, plot.Bottom + 4);
                    g.DrawString(mark.Value, font, Brushes.Black, mx - size.Width / 2, plot.Bottom + 6);
                }
                if (left.title.Caption != "") {
                    SizeF size = g.MeasureString(left.title.Caption, font);
                    GraphicsState state = g.Save();
                    g.TranslateTransform(bounds.Left + 6, plot.Top + plot.Height / 2 + size.Width / 2);
                    g.RotateTransform(-90);
                    g.DrawString(left.title.Caption, font, Brushes.Black, 0, 0);
                    g.Restore(state);
                }
                if (bottomAxis.title.Caption != "") {
                    SizeF size = g.MeasureString(bottomAxis.title.Caption, font);
                    g.DrawString(bottomAxis.title.Caption, font, Brushes.Black, plot.Left + plot.Width / 2 - size.Width / 2, plot.Bottom + 26);
                }
            }

            GraphicsState clip = g.Save();
            g.SetClip(plot);
            foreach (ChartSeries one in series) {
                one.Draw(g, x, y);
            }
            g.Restore(clip);
            g.DrawRectangle(Pens.Black, plot);
        }

        internal static Color Ole(uint color) {
            return ColorTranslator.FromOle(unchecked((int)color));
        }

        #endregion

        protected override void Dispose(bool disposing) {
            if (disposing) {
                timer.Dispose();
                Links.Remove(ChartLink);
            }
            base.Dispose(disposing);
        }
    }

    internal sealed class TeePoint2D : ITeePoint2D {
        private readonly Point point;

        public TeePoint2D(Point point) {
            this.point = point;
        }

        public int X { get { return point.X; } }
        public int Y { get { return point.Y; } }
    }

    /// <summary>
    /// The parts whose members no caller reads.
    /// </summary>
    internal sealed class Blank : IEnvironment, IImport, IPage, IToolList, ICanvas, IPen, IGradient,
        ITeePanelsList, ITeeEditorShowPages, ITeeEditorOptions, ITeePreviewerOptions {
    }

    /// <summary>
    /// A part of the chart: setting any of its values repaints the chart.
    /// </summary>
    internal abstract class ChartPart {
        protected readonly TChart chart;

        protected ChartPart(TChart chart) {
            this.chart = chart;
        }

        protected void Set<T>(ref T field, T value) {
            field = value;
            chart.Changed();
        }
    }

    internal sealed class ChartAspect : ChartPart, IAspect {
        private bool view3D = true;
        public ChartAspect(TChart chart) : base(chart) { }
        public bool View3D { get { return view3D; } set { Set(ref view3D, value); } }
    }

    /// <summary>
    /// A part that is only shown or hidden: a wall, the legend, a series' marks.
    /// </summary>
    internal sealed class ChartVisibility : ChartPart, IWall, ILegend, IMarks {
        private bool visible = true;
        public ChartVisibility(TChart chart) : base(chart) { }
        public bool Visible { get { return visible; } set { Set(ref visible, value); } }
    }

    internal sealed class ChartWalls : ChartPart, IWalls {
        internal readonly ChartVisibility back;
        public ChartWalls(TChart chart) : base(chart) { back = new ChartVisibility(chart); }
        public IWall Back { get { return back; } }
    }

    internal sealed class ChartPanel : ChartPart, IPanel {
        private uint color = 0xF0F0F0;
        public ChartPanel(TChart chart) : base(chart) { }
        public uint Color { get { return color; } set { Set(ref color, value); } }
    }

    internal sealed class ChartScroll : ChartPart, IScroll {
        private EChartScroll enable = EChartScroll.pmBoth;
        public ChartScroll(TChart chart) : base(chart) { }
        public EChartScroll Enable { get { return enable; } set { Set(ref enable, value); } }
    }

    internal sealed class ChartZoom : ChartPart, IZoom {
        private bool enable = true;
        public ChartZoom(TChart chart) : base(chart) { }
        public bool Enable { get { return enable; } set { Set(ref enable, value); } }
    }

    internal sealed class ChartBrush : ChartPart, IBrush {
        private uint color;
        public ChartBrush(TChart chart, uint color) : base(chart) { this.color = color; }
        public uint Color { get { return color; } set { Set(ref color, value); } }
    }

    internal sealed class ChartStrings : ChartPart, IStrings {
        internal readonly List<string> lines = new List<string>();
        public ChartStrings(TChart chart) : base(chart) { }

        public int Add(string text) {
            lines.Add(text);
            chart.Changed();
            return lines.Count - 1;
        }

        public int Count { get { return lines.Count; } }
        public string this[int index] { get { return lines[index]; } }
    }

    internal sealed class ChartFont : ChartPart, ITeeFont {
        private uint color;
        private int size;
        private bool bold;
        public ChartFont(TChart chart, int size, uint color) : base(chart) { this.size = size; this.color = color; }
        public uint Color { get { return color; } set { Set(ref color, value); } }
        public int Size { get { return size; } set { Set(ref size, value); } }
        public bool Bold { get { return bold; } set { Set(ref bold, value); } }
    }

    internal sealed class ChartTitles : ChartPart, ITitles {
        private readonly ChartStrings text;
        private readonly ChartFont font;

        public ChartTitles(TChart chart, int size, uint color) : base(chart) {
            text = new ChartStrings(chart);
            font = new ChartFont(chart, size, color);
        }

        public IStrings Text { get { return text; } }
        public ITeeFont Font { get { return font; } }

        /// <summary>
        /// Draws the lines centred, downwards from y for a header and upwards for a footer;
        /// returns where the next part starts.
        /// </summary>
        internal int DrawLines(Graphics g, Rectangle bounds, int y, bool downwards) {
            using (Font drawFont = new Font(FontFamily.GenericSansSerif, font.Size, font.Bold ? FontStyle.Bold : FontStyle.Regular, GraphicsUnit.Pixel))
            using (Brush brush = new SolidBrush(TChart.Ole(font.Color))) {
                List<string> lines = new List<string>(text.lines);
                if (!downwards) {
                    lines.Reverse();
                }
                foreach (string line in lines) {
                    SizeF size = g.MeasureString(line, drawFont);
                    int height = (int)Math.Ceiling(size.Height);
                    float top = downwards ? y : y - height;
                    g.DrawString(line, drawFont, brush, bounds.Left + (bounds.Width - size.Width) / 2, top);
                    y += downwards ? height : -height;
                }
            }
            return y;
        }
    }

    internal sealed class ChartAxisTitle : ChartPart, IAxisTitle {
        private string caption = "";
        public ChartAxisTitle(TChart chart) : base(chart) { }
        public string Caption { get { return caption; } set { Set(ref caption, value ?? ""); } }
    }

    internal sealed class ChartAxisLabels : ChartPart, IAxisLabels {
        private readonly List<KeyValuePair<double, string>> labels;
        public ChartAxisLabels(TChart chart, List<KeyValuePair<double, string>> labels) : base(chart) { this.labels = labels; }

        public void Add(double value, string text) {
            labels.Add(new KeyValuePair<double, string>(value, text));
            chart.Changed();
        }
    }

    internal sealed class ChartAxis : ChartPart, IAxis {
        private double minimum, maximum;
        private bool automatic = true, logarithmic;
        private int logarithmicBase = 10;
        internal readonly ChartAxisTitle title;
        internal readonly List<KeyValuePair<double, string>> labels = new List<KeyValuePair<double, string>>();
        private readonly ChartAxisLabels axisLabels;

        public ChartAxis(TChart chart) : base(chart) {
            title = new ChartAxisTitle(chart);
            axisLabels = new ChartAxisLabels(chart, labels);
        }

        public double Minimum { get { return minimum; } set { Set(ref minimum, value); } }
        public double Maximum { get { return maximum; } set { Set(ref maximum, value); } }
        public bool Automatic { get { return automatic; } set { Set(ref automatic, value); } }
        public bool Logarithmic { get { return logarithmic; } set { Set(ref logarithmic, value); } }
        public int LogarithmicBase { get { return logarithmicBase; } set { Set(ref logarithmicBase, value); } }
        public IAxisTitle Title { get { return title; } }
        public IAxisLabels Labels { get { return axisLabels; } }

        private bool UsesLog(double min) {
            return logarithmic && min > 0 && logarithmicBase > 1;
        }

        /// <summary>
        /// The range drawn: Minimum and Maximum, or with Automatic the span of the series' values
        /// (vertical) or positions (horizontal).
        /// </summary>
        internal void Range(List<ChartSeries> series, bool vertical, out double min, out double max) {
            min = minimum;
            max = maximum;
            if (automatic) {
                min = double.MaxValue;
                max = double.MinValue;
                for (int index = 0; index < series.Count; index++) {
                    foreach (double value in vertical ? series[index].Values : series[index].Positions(index)) {
                        min = Math.Min(min, value);
                        max = Math.Max(max, value);
                    }
                }
                if (!vertical && min <= max) {
                    min -= 0.5;
                    max += 0.5;
                }
            }
            if (!(min < max)) {
                min = min <= max ? min - 1 : 0;
                max = min + 2;
            }
        }

        internal double Fraction(double value, double min, double max) {
            if (UsesLog(min)) {
                return (Math.Log(Math.Max(value, double.Epsilon)) - Math.Log(min)) / (Math.Log(max) - Math.Log(min));
            }
            return (value - min) / (max - min);
        }

        /// <summary>
        /// Powers of the base on a logarithmic axis, else steps of 1, 2 or 5 times a power of ten.
        /// </summary>
        internal List<double> Ticks(double min, double max) {
            List<double> ticks = new List<double>();
            if (UsesLog(min)) {
                int first = (int)Math.Ceiling(Math.Log(min, logarithmicBase) - 1e-9);
                int last = (int)Math.Floor(Math.Log(max, logarithmicBase) + 1e-9);
                for (int power = first; power <= last; power++) {
                    ticks.Add(Math.Pow(logarithmicBase, power));
                }
                return ticks;
            }
            double rough = (max - min) / 8;
            double magnitude = Math.Pow(10, Math.Floor(Math.Log10(rough)));
            double step = magnitude * (rough / magnitude < 2 ? 2 : rough / magnitude < 5 ? 5 : 10);
            for (double tick = Math.Ceiling(min / step) * step; tick <= max + step * 1e-9; tick += step) {
                ticks.Add(Math.Round(tick, 10));
            }
            return ticks;
        }
    }

    internal sealed class ChartAxes : ChartPart, IAxes {
        internal readonly ChartAxis left, bottom;

        public ChartAxes(TChart chart) : base(chart) {
            left = new ChartAxis(chart);
            bottom = new ChartAxis(chart);
        }

        public IAxis Left { get { return left; } }
        public IAxis Bottom { get { return bottom; } }
    }

    internal sealed class ChartPointer : ChartPart, IPointer {
        private int horizontalSize = 15;
        private bool visible = true;
        private readonly ChartBrush brush;
        public ChartPointer(TChart chart, uint color) : base(chart) { brush = new ChartBrush(chart, color); }
        public int HorizontalSize { get { return horizontalSize; } set { Set(ref horizontalSize, value); } }
        public bool Visible { get { return visible; } set { Set(ref visible, value); } }
        public IBrush Brush { get { return brush; } }
    }

    internal sealed class ChartBoxPlot : ChartPart, IBoxPlotSeries {
        private double position, median, quartile1, quartile3;
        private bool useCustomValues;
        private int adjacentPoint1, adjacentPoint3;
        internal readonly ChartPointer box, extrOut;

        public ChartBoxPlot(TChart chart, uint color) : base(chart) {
            box = new ChartPointer(chart, color);
            extrOut = new ChartPointer(chart, color);
        }

        public double Position { get { return position; } set { Set(ref position, value); } }
        public bool UseCustomValues { get { return useCustomValues; } set { Set(ref useCustomValues, value); } }
        public IPointer Box { get { return box; } }
        public IPointer ExtrOut { get { return extrOut; } }
        public double Median { get { return median; } set { Set(ref median, value); } }
        public double Quartile1 { get { return quartile1; } set { Set(ref quartile1, value); } }
        public double Quartile3 { get { return quartile3; } set { Set(ref quartile3, value); } }
        public int AdjacentPoint1 { get { return adjacentPoint1; } set { Set(ref adjacentPoint1, value); } }
        public int AdjacentPoint3 { get { return adjacentPoint3; } set { Set(ref adjacentPoint3, value); } }
    }

    internal sealed class ChartSeries : ChartPart, ISeries {
        internal readonly List<double> Values = new List<double>();
        internal readonly List<string> Labels = new List<string>();
        internal readonly List<uint> Colors = new List<uint>();
        internal ESeriesClass SeriesClass;
        internal readonly string Title;
        internal readonly uint Color;
        private readonly ChartBoxPlot boxPlot;
        private readonly ChartVisibility marks;

        public ChartSeries(TChart chart, ESeriesClass seriesClass, string title, uint color) : base(chart) {
            SeriesClass = seriesClass;
            Title = title;
            Color = color;
            boxPlot = new ChartBoxPlot(chart, color);
            marks = new ChartVisibility(chart);
        }

        public IBoxPlotSeries asBoxPlot { get { return boxPlot; } }
        public IMarks Marks { get { return marks; } }

        public int Add(double value, string label, uint color) {
            Values.Add(value);
            Labels.Add(label ?? "");
            Colors.Add(color);
            chart.Changed();
            return Values.Count - 1;
        }

        internal ChartSeries Clone(string title, uint color) {
            ChartSeries copy = new ChartSeries(chart, SeriesClass, title, color);
            copy.Values.AddRange(Values);
            copy.Labels.AddRange(Labels);
            copy.Colors.AddRange(Colors);
            return copy;
        }

        /// <summary>
        /// Where the series sits on the bottom axis: a box plot at its Position, other series
        /// at their point indexes.
        /// </summary>
        internal IEnumerable<double> Positions(int seriesIndex) {
            if (SeriesClass == ESeriesClass.scBox) {
                return new double[] { boxPlot.Position };
            }
            List<double> positions = new List<double>();
            for (int index = 0; index < Values.Count; index++) {
                positions.Add(index);
            }
            return positions;
        }

        internal void Draw(Graphics g, Func<double, float> x, Func<double, float> y) {
            // Every series class other than the box plot is drawn here as a plain two-pixel line
            // through its values at their point indexes. TeeChart draws each class in its own
            // style, such as bars, areas or pies.
            if (SeriesClass != ESeriesClass.scBox) {
                for (int index = 1; index < Values.Count; index++) {
                    using (Pen pen = new Pen(TChart.Ole(Color), 2)) {
                        g.DrawLine(pen, x(index - 1), y(Values[index - 1]), x(index), y(Values[index]));
                    }
                }
                return;
            }
            float centre = x(boxPlot.Position);
            float half = boxPlot.box.HorizontalSize / 2f;
            double lower = Math.Min(boxPlot.Quartile1, boxPlot.Quartile3);
            double upper = Math.Max(boxPlot.Quartile1, boxPlot.Quartile3);
            foreach (int point in new int[] { boxPlot.AdjacentPoint1, boxPlot.AdjacentPoint3 }) {
                if (point < 0 || point >= Values.Count) {
                    continue;
                }
                double end = Values[point];
                double edge = end < lower ? lower : end > upper ? upper : end;
                g.DrawLine(Pens.Black, centre, y(edge), centre, y(end));
                g.DrawLine(Pens.Black, centre - half / 2, y(end), centre + half / 2, y(end));
            }
            if (boxPlot.box.Visible) {
                RectangleF rect = RectangleF.FromLTRB(centre - half, y(upper), centre + half, y(lower));
                using (Brush brush = new SolidBrush(TChart.Ole(boxPlot.box.Brush.Color))) {
                    g.FillRectangle(brush, rect);
                }
                g.DrawRectangle(Pens.Black, rect.X, rect.Y, rect.Width, rect.Height);
            }
            using (Pen median = new Pen(System.Drawing.Color.Black, 2)) {
                g.DrawLine(median, centre - half, y(boxPlot.Median), centre + half, y(boxPlot.Median));
            }
        }
    }

    internal sealed class ChartPngExport : IPNGExport {
        private readonly TChart chart;
        private int width, height;

        public ChartPngExport(TChart chart) {
            this.chart = chart;
        }

        /// <summary>
        /// The chart's own size until a size is set.
        /// </summary>
        public int Width { get { return width > 0 ? width : chart.Width; } set { width = value; } }
        public int Height { get { return height > 0 ? height : chart.Height; } set { height = value; } }

        public void SaveToFile(string fileName) {
            chart.SavePng(fileName, Width, Height);
        }
    }

    internal sealed class ChartExport : IExport {
        private readonly TChart chart;
        private readonly ChartPngExport png;

        public ChartExport(TChart chart) {
            this.chart = chart;
            png = new ChartPngExport(chart);
        }

        public IPNGExport asPNG { get { return png; } }

        /// <summary>
        /// Asks for a file name and writes the chart there as a PNG picture of its shown size.
        /// </summary>
        public void ShowExport() {
            using (SaveFileDialog dialog = new SaveFileDialog()) {
                dialog.Title = "Export chart";
                dialog.Filter = "PNG picture (*.png)|*.png";
                dialog.DefaultExt = "png";
                if (dialog.ShowDialog(chart) == DialogResult.OK) {
                    chart.SavePng(dialog.FileName, Math.Max(chart.Width, 400), Math.Max(chart.Height, 300));
                }
            }
        }
    }

    internal sealed class ChartPrinter : IPrinter {
        private readonly TChart chart;

        public ChartPrinter(TChart chart) {
            this.chart = chart;
            JobTitle = "";
        }

        public string JobTitle { get; set; }

        public void ShowPreview() {
            PagePreview.Show(chart.FindForm(), JobTitle, true, (g, page) => chart.Paint(g, page));
        }
    }

    /// <summary>
    /// Numbers that companion controls use to find a chart, an editor or a previewer.
    /// </summary>
    internal static class Links {
        private static readonly Dictionary<int, object> linked = new Dictionary<int, object>();
        private static int last;

        public static int Add(object item) {
            linked.Add(++last, item);
            return last;
        }

        public static void Remove(int link) {
            linked.Remove(link);
        }

        public static T Find<T>(int link) where T : class {
            object item;
            linked.TryGetValue(link, out item);
            return item as T;
        }
    }
}
