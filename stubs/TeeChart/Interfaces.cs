// Stand-in for the TeeChart ActiveX type library: the interfaces and enums that the AxTeeChart
// wrappers and REST call, with only the members they call. Colours are OLE colours (red in the
// low byte).
namespace TeeChart {

    public enum EDragMode { dmManual, dmAutomatic }
    public enum ESeriesClass { scLine, scBar, scPoint, scBox }
    public enum EAxisType { atLeft, atTop, atRight, atBottom }
    public enum EDateTimeStep { dtOneSecond, dtOneMinute, dtOneHour, dtOneDay, dtOneWeek, dtOneMonth, dtOneYear }
    public enum EPanelBevel { bvNone, bvLowered, bvRaised }
    public enum EBorderStyle { bsNone, bsSingle }
    public enum ETeeCommanderControls { tcbNormal, tcbRotate, tcbMove, tcbZoom, tcbDepth, tcbEdit, tcbPrint, tcbCopy, tcbSave }
    public enum ETeeEditorPage { epMain, epGeneral, epAxis, epTitles, epLegend, epPanel, epPaging, epWalls, epAspect, epSeries }
    public enum ETeePreviewPanelOrientation { ppoDefault, ppoPortrait, ppoLandscape }
    public enum EMouseButton { mbLeft, mbRight, mbMiddle }
    [System.Flags]
    public enum EShiftState { ssNone = 0, ssShift = 1, ssAlt = 2, ssCtrl = 4 }
    public enum EChartScroll { pmNone, pmHorizontal, pmVertical, pmBoth }

    public struct TeeRect {
        public int Left, Top, Right, Bottom;
    }

    public interface ITeePoint2D {
        int X { get; }
        int Y { get; }
    }

    public interface IEnvironment { }
    public interface IImport { }
    public interface IPage { }
    public interface IToolList { }
    public interface ICanvas { }
    public interface IPen { }
    public interface IGradient { }
    public interface ITeePanelsList { }
    public interface ITeeEditorShowPages { }
    public interface ITeeEditorOptions { }
    public interface ITeePreviewerOptions { }

    public interface IAspect { bool View3D { get; set; } }
    public interface IWall { bool Visible { get; set; } }
    public interface IWalls { IWall Back { get; } }
    public interface IPanel { uint Color { get; set; } }
    public interface ILegend { bool Visible { get; set; } }
    public interface IScroll { EChartScroll Enable { get; set; } }
    public interface IZoom { bool Enable { get; set; } }
    public interface IBrush { uint Color { get; set; } }
    public interface IMarks { bool Visible { get; set; } }

    public interface IStrings {
        int Add(string text);
        int Count { get; }
        string this[int index] { get; }
    }

    public interface ITeeFont {
        uint Color { get; set; }
        int Size { get; set; }
        bool Bold { get; set; }
    }

    public interface ITitles {
        IStrings Text { get; }
        ITeeFont Font { get; }
    }

    public interface IAxisTitle { string Caption { get; set; } }
    public interface IAxisLabels { void Add(double value, string text); }

    public interface IAxis {
        double Minimum { get; set; }
        double Maximum { get; set; }
        bool Automatic { get; set; }
        bool Logarithmic { get; set; }
        int LogarithmicBase { get; set; }
        IAxisTitle Title { get; }
        IAxisLabels Labels { get; }
    }

    public interface IAxes {
        IAxis Left { get; }
        IAxis Bottom { get; }
    }

    public interface IPointer {
        int HorizontalSize { get; set; }
        bool Visible { get; set; }
        IBrush Brush { get; }
    }

    public interface IBoxPlotSeries {
        double Position { get; set; }
        bool UseCustomValues { get; set; }
        IPointer Box { get; }
        IPointer ExtrOut { get; }
        double Median { get; set; }
        double Quartile1 { get; set; }
        double Quartile3 { get; set; }
        int AdjacentPoint1 { get; set; }
        int AdjacentPoint3 { get; set; }
    }

    public interface ISeries {
        IBoxPlotSeries asBoxPlot { get; }
        IMarks Marks { get; }
        int Add(double value, string label, uint color);
    }

    public interface IPNGExport {
        int Width { get; set; }
        int Height { get; set; }
        void SaveToFile(string fileName);
    }

    public interface IExport {
        IPNGExport asPNG { get; }
        void ShowExport();
    }

    public interface IPrinter {
        string JobTitle { get; set; }
        void ShowPreview();
    }

    public interface ITChart {
        IAspect Aspect { get; }
        IAxes Axis { get; }
        ICanvas Canvas { get; }
        bool ClipPoints { get; set; }
        short Cursor { get; set; }
        short DragCursor { get; set; }
        EDragMode DragMode { get; set; }
        bool Enabled { get; set; }
        IExport Export { get; }
        ITitles Footer { get; }
        IPen Frame { get; }
        ITitles Header { get; }
        int Height { get; set; }
        IImport Import { get; }
        int Left { get; set; }
        ILegend Legend { get; }
        IPage Page { get; }
        IPanel Panel { get; }
        IPrinter Printer { get; }
        IScroll Scroll { get; }
        int SeriesCount { get; }
        int Top { get; set; }
        bool Visible { get; set; }
        IWalls Walls { get; }
        int Width { get; set; }
        IZoom Zoom { get; }
        bool TimerEnabled { get; set; }
        int TimerInterval { get; set; }
        bool AutoRepaint { get; set; }
        IEnvironment Environment { get; }
        int ChartLink { get; }
        ITeePoint2D MousePosition { get; }
        IToolList Tools { get; }
        ITitles SubHeader { get; }
        ITitles SubFooter { get; }
        ISeries Series(int seriesIndex);
        void RefreshData();
        void ClearChart();
        void ChartRect(int left, int top, int right, int bottom);
        void EditOneSeries(int seriesIndex);
        void StopMouse();
        void ShowEditor(int seriesIndex);
        string SeriesTitleLegend(int aSeriesIndex);
        void Repaint();
        void RemoveSeries(int seriesIndex);
        void RemoveAllSeries();
        bool IsFreeSeriesColor(uint aColor, bool checkBackgroundColor);
        ISeries GetLabelsSeries(EAxisType destAxis);
        uint GetFreeSeriesColor(bool checkBackgroundColor);
        double GetDateTimeStep(EDateTimeStep dateTimeStep);
        void ExchangeSeries(int series1, int series2);
        void Draw(int dC, int left, int top, int right, int bottom);
        int CloneSeries(int sourceSeriesIndex);
        void ChangeSeriesType(int seriesIndex, ESeriesClass newSeriesType);
        int AddSeries(ESeriesClass seriesClass);
        void AboutBox();
        ISeries get_aSeries(int seriesIndex);
    }

    public interface ITeeCommander {
        TChart Chart { set; }
        int ChartLink { set; }
        bool LabelValues { get; set; }
        uint Color { get; set; }
        bool Enabled { get; set; }
        TeeEditor Editor { set; }
        TeePreviewer Previewer { set; }
        int EditorLink { set; }
        int PreviewerLink { set; }
        bool Vertical { get; set; }
        object Controls { get; set; }
        object Buttons { get; set; }
        EPanelBevel BevelInner { get; set; }
        EPanelBevel BevelOuter { get; set; }
        int BevelWidth { get; set; }
        int BevelOffset { get; set; }
        EBorderStyle BorderStyle { get; set; }
        ETeeCommanderControls DefaultButton { get; set; }
        void AboutBox();
    }

    public interface ITeeEditor {
        TChart Chart { set; }
        int ChartLink { set; }
        string EditorTitle { get; set; }
        ETeeEditorPage DefaultPage { get; set; }
        bool AutoRepaint { get; set; }
        ITeeEditorShowPages ShowPages { get; }
        int EditorLink { get; }
        ITeeEditorOptions Options { get; }
        void ShowEditor();
        void AboutBox();
    }

    public interface ITeeListBox {
        TChart Chart { set; }
        int ChartLink { set; }
        uint Color { get; set; }
        int SelectedSeries { get; set; }
        bool ShowActive { get; set; }
        bool ShowColor { get; set; }
        bool ShowTitle { get; set; }
        bool ShowIcon { get; set; }
        void UpdateSeries();
        void AboutBox();
    }

    public interface ITeePreviewPanel {
        TChart Chart { set; }
        int ChartLink { set; }
        bool AllowResize { get; set; }
        bool AllowMove { get; set; }
        bool AsBitmap { get; set; }
        bool DragImage { get; set; }
        ETeePreviewPanelOrientation Orientation { get; set; }
        uint PaperColor { get; set; }
        uint ShadowColor { get; set; }
        int ShadowSize { get; set; }
        bool ShowImage { get; set; }
        string Title { get; set; }
        ITeePanelsList Panels { get; }
        IGradient Gradient { get; }
        IPen Margins { get; }
        ICanvas Canvas { get; }
        TeeRect PaperRect { get; }
        void AddChartLink(int value);
        void PrintPage();
        void AddChart(TChart value);
        void Repaint();
        void AboutBox();
    }

    public interface ITeePreviewer {
        TChart Chart { set; }
        int ChartLink { set; }
        string PreviewTitle { get; set; }
        uint PaperColor { get; set; }
        int PreviewerLink { get; }
        bool Maximized { get; set; }
        ITeePreviewerOptions Options { get; }
        void ShowPreview();
        void AboutBox();
    }

    public interface ITeeCommanderEvents { void OnEditedChart(); }

    public interface ITeeListBoxEvents {
        void OnClick();
        void OnDblClickSeries(int seriesIndex);
    }

    public interface ITeePreviewPanelEvents {
        void OnAfterDraw();
        void OnChangeMargins(ref bool disableProportional, int left, int top, int right, int bottom);
    }

    /// <summary>
    /// The chart's outgoing interface: one method a TeeChart event, joined to a sink through the
    /// chart's connection point.
    /// </summary>
    public interface ITChartEvents {
        void OnKeyUp(int keyCode, TeeChart.EShiftState shift);
        void OnKeyDown(int keyCode, TeeChart.EShiftState shift);
        void OnBeforePrint();
        void OnNearestToolChange();
        void OnGaugeChange(int seriesIndex, double value);
        void OnCompressFunctionGetDate(int functionIndex, double value, double date);
        void OnFunctionCalculate(int seriesIndex, double x, double y);
        void OnGanttToolResizeBar(int toolIndex, int valueIndex, double startValue, double endValue);
        void OnGanttToolDragBar(int toolIndex, int valueIndex);
        void OnSeriesAnimationToolStep(int toolIndex, int step);
        void OnSeriesContourBeforeDrawLevel(int seriesIndex, int levelIndex);
        void OnMouseLeaveSeries(int seriesIndex);
        void OnMouseEnterSeries(int seriesIndex);
        void OnSeriesBeforeAdd(int seriesIndex, bool moreValues);
        void OnCalendarSeriesChange(int seriesIndex, double value);
        void OnDrawLineToolSelectLine();
        void OnDrawLineToolDraggedLine();
        void OnDrawLineToolNewLine();
        void OnDrawLineToolLineDrag();
        void OnCursorToolChange(int toolIndex, int x, int y, double xValue, double yValue, int seriesIndex, int valueIndex);
        void OnMarkTipToolGetText(int toolIndex, string text);
        void OnSeriesAfterDrawValues(int seriesIndex);
        void OnSeriesBeforeDrawValues(int seriesIndex);
        void OnBeforeDrawChart();
        void OnGetSeriesContourLevel(int seriesIndex, int levelIndex, double levelValue, uint color);
        void OnGetSeriesPointerStyle(int seriesIndex, int valueIndex, int style);
        void OnGetSeriesMark(int seriesIndex, int valueIndex, string markText);
        void OnTimer();
        void OnDatabaseRecord(int seriesIndex, int index, bool stop);
        void OnGetLegendText(int legendStyle, int index, string legendText);
        void OnGetLegendPos(int itemIndex, int x, int y, int xColor);
        /// <summary>
        /// The parameters the chart reads back after the event (allowScroll here, stop and
        /// labelText below) are passed by value in this stub, so nothing a handler assigns to them
        /// reaches the caller. In the TeeChart ActiveX control they are by-reference, and a handler
        /// can use them to veto a scroll, end label generation or replace an axis label's text.
        /// </summary>
        void OnAllowScroll(int axis, double aMin, double aMax, bool allowScroll);
        void OnZoom();
        void OnUndoZoom();
        void OnStartDrag();
        void OnScroll();
        void OnResize();
        void OnPageChange();
        void OnMouseUp(TeeChart.EMouseButton button, TeeChart.EShiftState shift, int x, int y);
        void OnMouseMove(TeeChart.EShiftState shift, int x, int y);
        void OnMouseDown(TeeChart.EMouseButton button, TeeChart.EShiftState shift, int x, int y);
        void OnGetNextAxisLabel(int axis, int labelIndex, double labelValue, bool stop);
        void OnGetLegendRect(int left, int top, int right, int bottom);
        void OnGetAxisLabel(int axis, int seriesIndex, int valueIndex, string labelText);
        void OnExit();
        void OnEnter();
        void OnEndDrag(object target, int x, int y);
        void OnDragOver(object source, int x, int y, int state, bool accept);
        void OnDragDrop(object source, int x, int y);
        void OnDblClick();
        void OnClickSeries(int seriesIndex, int valueIndex, TeeChart.EMouseButton button, TeeChart.EShiftState shift, int x, int y);
        void OnClickLegend(TeeChart.EMouseButton button, TeeChart.EShiftState shift, int x, int y);
        void OnClickBackground(TeeChart.EMouseButton button, TeeChart.EShiftState shift, int x, int y);
        void OnClickAxis(int axis, TeeChart.EMouseButton button, TeeChart.EShiftState shift, int x, int y);
        void OnClick();
        void OnBeforeDrawAxes();
        void OnBeforeDrawSeries();
        void OnAfterDraw();
    }
}
