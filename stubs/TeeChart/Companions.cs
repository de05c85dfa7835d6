// Part of the TeeChart stand-in: the companion controls (commander, editor, list box, preview
// panel, previewer), each with the CLSID its wrapper names, linked to a chart by ChartLink, and
// the editor and page preview windows they open.
namespace TeeChart {
    using System;
    using System.Collections.Generic;
    using System.Drawing;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Windows.Forms;

    /// <summary>
    /// A toolbar of Edit, Print and Save buttons working on the linked chart.
    /// </summary>
    [Guid("e48db8e9-63f6-4927-9665-d7c2c4502be1")]
    public class TeeCommander : FlowLayoutPanel, ITeeCommander, IConnectionPointContainer {
        private readonly ConnectionPoint<ITeeCommanderEvents> events;
        private TChart chart;
        private TeeEditor editor;
        private TeePreviewer previewer;

        public TeeCommander() {
            events = new ConnectionPoint<ITeeCommanderEvents>(this);
            // The stub builds only Edit, Print and Save buttons, and the Buttons, Controls,
            // DefaultButton, LabelValues and bevel properties below are only stored, unlike the
            // real commander, which also offers buttons such as rotate, zoom and copy.
            AddButton("Edit", delegate {
                if (editor != null) editor.ShowEditor(); else if (chart != null) chart.ShowEditor(0);
                events.Raise(s => s.OnEditedChart());
            });
            AddButton("Print", delegate {
                if (previewer != null) previewer.ShowPreview(); else if (chart != null) chart.Printer.ShowPreview();
            });
            AddButton("Save", delegate {
                if (chart != null) chart.Export.ShowExport();
            });
        }

        private void AddButton(string text, EventHandler click) {
            Button button = new Button();
            button.Text = text;
            button.AutoSize = true;
            button.Click += click;
            base.Controls.Add(button);
        }

        void IConnectionPointContainer.FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP) {
            ppCP = events.Find(riid);
        }

        void IConnectionPointContainer.EnumConnectionPoints(out IEnumConnectionPoints ppEnum) {
            // Enumeration throws in this stub; a COM connection point container normally returns
            // an enumerator over its points.
            throw new NotSupportedException();
        }

        public TChart Chart { set { chart = value; } }
        public int ChartLink { set { chart = Links.Find<TChart>(value); } }
        public bool LabelValues { get; set; }
        public uint Color { get { return (uint)ColorTranslator.ToOle(BackColor); } set { BackColor = TChart.Ole(value); } }
        public TeeEditor Editor { set { editor = value; } }
        public TeePreviewer Previewer { set { previewer = value; } }
        public int EditorLink { set { editor = Links.Find<TeeEditor>(value); } }
        public int PreviewerLink { set { previewer = Links.Find<TeePreviewer>(value); } }
        public bool Vertical {
            get { return FlowDirection == FlowDirection.TopDown; }
            set { FlowDirection = value ? FlowDirection.TopDown : FlowDirection.LeftToRight; }
        }
        public new object Controls { get; set; }
        public object Buttons { get; set; }
        public EPanelBevel BevelInner { get; set; }
        public EPanelBevel BevelOuter { get; set; }
        public int BevelWidth { get; set; }
        public int BevelOffset { get; set; }
        public new EBorderStyle BorderStyle {
            get { return base.BorderStyle == System.Windows.Forms.BorderStyle.None ? EBorderStyle.bsNone : EBorderStyle.bsSingle; }
            set { base.BorderStyle = value == EBorderStyle.bsNone ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.FixedSingle; }
        }
        public ETeeCommanderControls DefaultButton { get; set; }

        public void AboutBox() {
            MessageBox.Show("Chart commander (a stand-in for the TeeChart ActiveX control).", "About");
        }
    }

    /// <summary>
    /// Opens the editor window on the linked chart; shown as a button.
    /// </summary>
    [Guid("626aa9a1-3e7b-49f0-9182-364239146679")]
    public class TeeEditor : Button, ITeeEditor {
        private TChart chart;
        private readonly Blank blank = new Blank();

        public TeeEditor() {
            Text = "Chart editor";
            EditorTitle = "Editing chart";
            AutoRepaint = true;
            EditorLink = Links.Add(this);
            Click += delegate { ShowEditor(); };
        }

        public TChart Chart { set { chart = value; } }
        public int ChartLink { set { chart = Links.Find<TChart>(value); } }
        public string EditorTitle { get; set; }
        public ETeeEditorPage DefaultPage { get; set; }
        public bool AutoRepaint { get; set; }
        public ITeeEditorShowPages ShowPages { get { return blank; } }
        public int EditorLink { get; private set; }
        public ITeeEditorOptions Options { get { return blank; } }

        public void ShowEditor() {
            if (chart != null) {
                // The stub's editor is a plain property grid dialog, and DefaultPage, ShowPages
                // and Options have no effect, unlike the real TeeChart editor with its tabbed
                // pages.
                Editing.Show(EditorTitle, chart, AutoRepaint ? chart : null);
            }
        }

        public void AboutBox() {
            MessageBox.Show("Chart editor (a stand-in for the TeeChart ActiveX control).", "About");
        }

        protected override void Dispose(bool disposing) {
            if (disposing) Links.Remove(EditorLink);
            base.Dispose(disposing);
        }
    }

    /// <summary>
    /// Lists the linked chart's series by title.
    /// </summary>
    [Guid("cee14395-1196-4b60-8251-e8eb840658c2")]
    public class TeeListBox : ListBox, ITeeListBox, IConnectionPointContainer {
        private readonly ConnectionPoint<ITeeListBoxEvents> events;
        private TChart chart;

        public TeeListBox() {
            events = new ConnectionPoint<ITeeListBoxEvents>(this);
            ShowTitle = true;
            Click += delegate { events.Raise(s => s.OnClick()); };
            DoubleClick += delegate { events.Raise(s => s.OnDblClickSeries(SelectedIndex)); };
        }

        void IConnectionPointContainer.FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP) {
            ppCP = events.Find(riid);
        }

        void IConnectionPointContainer.EnumConnectionPoints(out IEnumConnectionPoints ppEnum) {
            throw new NotSupportedException();
        }

        public TChart Chart { set { chart = value; UpdateSeries(); } }
        public int ChartLink { set { Chart = Links.Find<TChart>(value); } }
        public uint Color { get { return (uint)ColorTranslator.ToOle(BackColor); } set { BackColor = TChart.Ole(value); } }
        public int SelectedSeries { get { return SelectedIndex; } set { SelectedIndex = value; } }
        /// <summary>
        /// ShowActive, ShowColor and ShowIcon are only stored, so the list shows text alone, unlike
        /// the real list box, which can draw each series' active check box, colour and icon.
        /// </summary>
        public bool ShowActive { get; set; }
        public bool ShowColor { get; set; }
        public bool ShowTitle { get; set; }
        public bool ShowIcon { get; set; }

        public void UpdateSeries() {
            Items.Clear();
            if (chart == null) return;
            for (int index = 0; index < chart.SeriesCount; index++) {
                Items.Add(ShowTitle ? chart.SeriesTitleLegend(index) : index.ToString());
            }
        }

        public void AboutBox() {
            MessageBox.Show("Series list box (a stand-in for the TeeChart ActiveX control).", "About");
        }
    }

    /// <summary>
    /// Shows the linked charts on a sheet of paper, as they would be printed.
    /// </summary>
    [Guid("25875ebd-af3c-4d37-977a-723cd8984974")]
    public class TeePreviewPanel : Control, ITeePreviewPanel, IConnectionPointContainer {
        private readonly ConnectionPoint<ITeePreviewPanelEvents> events;
        private readonly List<TChart> charts = new List<TChart>();
        private readonly Blank blank = new Blank();

        public TeePreviewPanel() {
            events = new ConnectionPoint<ITeePreviewPanelEvents>(this);
            PaperColor = 0xFFFFFF;
            ShadowColor = 0x808080;
            ShadowSize = 4;
            ShowImage = true;
            Title = "";
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer, true);
        }

        void IConnectionPointContainer.FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP) {
            ppCP = events.Find(riid);
        }

        void IConnectionPointContainer.EnumConnectionPoints(out IEnumConnectionPoints ppEnum) {
            throw new NotSupportedException();
        }

        public TChart Chart { set { charts.Clear(); AddChart(value); } }
        public int ChartLink { set { Chart = Links.Find<TChart>(value); } }
        /// <summary>
        /// These four flags are only stored, so the user can never move or resize the chart image
        /// on the page, unlike the real preview panel.
        /// </summary>
        public bool AllowResize { get; set; }
        public bool AllowMove { get; set; }
        public bool AsBitmap { get; set; }
        public bool DragImage { get; set; }
        public ETeePreviewPanelOrientation Orientation { get; set; }
        public uint PaperColor { get; set; }
        public uint ShadowColor { get; set; }
        public int ShadowSize { get; set; }
        public bool ShowImage { get; set; }
        public string Title { get; set; }
        public ITeePanelsList Panels { get { return blank; } }
        public IGradient Gradient { get { return blank; } }
        public IPen Margins { get { return blank; } }
        public ICanvas Canvas { get { return blank; } }

        private bool Landscape {
            get { return Orientation != ETeePreviewPanelOrientation.ppoPortrait; }
        }

        public TeeRect PaperRect {
            get {
                Rectangle paper = PagePreview.Fit(ClientRectangle, Landscape);
                TeeRect rect = new TeeRect();
                rect.Left = paper.Left;
                rect.Top = paper.Top;
                rect.Right = paper.Right;
                rect.Bottom = paper.Bottom;
                return rect;
            }
        }

        public void AddChartLink(int value) {
            AddChart(Links.Find<TChart>(value));
        }

        public void AddChart(TChart value) {
            if (value != null) charts.Add(value);
            Invalidate();
        }

        private void DrawPage(Graphics g, Rectangle page) {
            if (!ShowImage) return;
            for (int index = 0; index < charts.Count; index++) {
                int height = page.Height / charts.Count;
                charts[index].Paint(g, new Rectangle(page.Left, page.Top + index * height, page.Width, height));
            }
        }

        public void PrintPage() {
            // PrintPage only opens a preview window in this stub and sends nothing to a printer,
            // unlike the real control, which prints the page.
            PagePreview.Show(FindForm(), Title, Landscape, DrawPage);
        }

        public void Repaint() {
            Invalidate();
            Update();
        }

        protected override void OnPaint(PaintEventArgs e) {
            e.Graphics.Clear(SystemColors.AppWorkspace);
            Rectangle paper = PagePreview.Fit(ClientRectangle, Landscape);
            using (Brush shadow = new SolidBrush(TChart.Ole(ShadowColor))) {
                e.Graphics.FillRectangle(shadow, new Rectangle(paper.X + ShadowSize, paper.Y + ShadowSize, paper.Width, paper.Height));
            }
            using (Brush brush = new SolidBrush(TChart.Ole(PaperColor))) {
                e.Graphics.FillRectangle(brush, paper);
            }
            Rectangle inner = paper;
            inner.Inflate(-paper.Width / 20, -paper.Height / 20);
            DrawPage(e.Graphics, inner);
            events.Raise(s => s.OnAfterDraw());
        }

        public void AboutBox() {
            MessageBox.Show("Print preview panel (a stand-in for the TeeChart ActiveX control).", "About");
        }
    }

    /// <summary>
    /// Opens the page preview of the linked chart; shown as a button.
    /// </summary>
    [Guid("5478ead7-7e73-43fa-88b6-2e05b380201c")]
    public class TeePreviewer : Button, ITeePreviewer {
        private TChart chart;
        private readonly Blank blank = new Blank();

        public TeePreviewer() {
            Text = "Print preview";
            PreviewTitle = "Print preview";
            PaperColor = 0xFFFFFF;
            PreviewerLink = Links.Add(this);
            Click += delegate { ShowPreview(); };
        }

        public TChart Chart { set { chart = value; } }
        public int ChartLink { set { chart = Links.Find<TChart>(value); } }
        public string PreviewTitle { get; set; }
        public uint PaperColor { get; set; }
        public int PreviewerLink { get; private set; }
        public bool Maximized { get; set; }
        public ITeePreviewerOptions Options { get { return blank; } }

        public void ShowPreview() {
            if (chart != null) {
                // The stub always lays the page out landscape and paints white paper, so
                // PaperColor has no effect here, unlike the real previewer.
                PagePreview.Show(FindForm(), PreviewTitle, true, (g, page) => chart.Paint(g, page), Maximized);
            }
        }

        public void AboutBox() {
            MessageBox.Show("Print previewer (a stand-in for the TeeChart ActiveX control).", "About");
        }

        protected override void Dispose(bool disposing) {
            if (disposing) Links.Remove(PreviewerLink);
            base.Dispose(disposing);
        }
    }

    /// <summary>
    /// The editor window: the edited object's properties in a property grid.
    /// </summary>
    internal static class Editing {
        public static void Show(string title, object edited, TChart repaint) {
            using (Form form = new Form()) {
                form.Text = title;
                form.Size = new Size(420, 520);
                PropertyGrid grid = new PropertyGrid();
                grid.Dock = DockStyle.Fill;
                grid.SelectedObject = edited;
                form.Controls.Add(grid);
                form.ShowDialog();
            }
            if (repaint != null) repaint.Repaint();
        }
    }

    /// <summary>
    /// A print preview drawn here: Mono's own preview needs an installed printer. It shows one
    /// letter-size page, landscape or portrait, with the content drawn inside its margins.
    /// </summary>
    internal static class PagePreview {
        private const int PageWidth = 1100, PageHeight = 850;

        public static Rectangle Fit(Rectangle area, bool landscape) {
            int width = landscape ? PageWidth : PageHeight, height = landscape ? PageHeight : PageWidth;
            double scale = Math.Min((area.Width - 20) / (double)width, (area.Height - 20) / (double)height);
            Size size = new Size((int)(width * Math.Max(scale, 0.01)), (int)(height * Math.Max(scale, 0.01)));
            return new Rectangle(area.Left + (area.Width - size.Width) / 2, area.Top + (area.Height - size.Height) / 2, size.Width, size.Height);
        }

        public static void Show(IWin32Window owner, string title, bool landscape, Action<Graphics, Rectangle> draw, bool maximized = false) {
            using (Form form = new Form()) {
                form.Text = "Print preview - " + title;
                form.Size = new Size(900, 720);
                form.WindowState = maximized ? FormWindowState.Maximized : FormWindowState.Normal;
                form.BackColor = SystemColors.AppWorkspace;
                form.Resize += delegate { form.Invalidate(); };
                form.Paint += (sender, e) => {
                    Rectangle paper = Fit(form.ClientRectangle, landscape);
                    e.Graphics.FillRectangle(Brushes.Gray, new Rectangle(paper.X + 4, paper.Y + 4, paper.Width, paper.Height));
                    e.Graphics.FillRectangle(Brushes.White, paper);
                    Rectangle inner = paper;
                    inner.Inflate(-paper.Width / 20, -paper.Height / 20);
                    draw(e.Graphics, inner);
                };
                form.ShowDialog(owner);
            }
        }
    }
}
