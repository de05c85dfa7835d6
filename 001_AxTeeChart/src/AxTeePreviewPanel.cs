/*
 * Wraps an ActiveX control whose members deal with paper, margins, orientation, chart links and
 * printing a page, so .NET code can set these, call its methods and handle two events. AxHost
 * calls AttachInterfaces to store the control's ITeePreviewPanel interface in ocx, and each
 * forwarding member throws InvalidActiveXStateException while that field is null. CreateSink
 * connects an AxTeePreviewPanelEventMulticaster to the control's ITeePreviewPanelEvents, and
 * callbacks flow through it into RaiseOnOnAfterDraw or RaiseOnOnChangeMargins. The margins event
 * is two-way: its values reach handlers in an ITeePreviewPanelEvents_OnChangeMarginsEvent object,
 * and one flag from that object is written back to the control afterwards.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using TeeChart;

namespace AxTeeChart {
    /// <summary>
    /// DefaultEvent makes OnChangeMargins the designer's double-click event; the class id matches
    /// the string given to the base constructor.
    /// </summary>
    [DesignTimeVisible(true)]
    [AxHost.ClsidAttribute("{25875ebd-af3c-4d37-977a-723cd8984974}")]
    [DefaultEvent("OnChangeMargins")]
    public class AxTeePreviewPanel : AxHost {
        /// <summary>
        /// Live interface on the ActiveX object, null until AttachInterfaces succeeds; the
        /// properties and methods below check it before forwarding.
        /// </summary>
        private TeeChart.ITeePreviewPanel ocx;
        /// <summary>
        /// Sink created in CreateSink that receives COM event calls and raises them on this
        /// wrapper.
        /// </summary>
        private AxTeePreviewPanelEventMulticaster eventMulticaster;
        /// <summary>
        /// Connection-point registration from CreateSink, released by DetachSink through
        /// Disconnect.
        /// </summary>
        private AxHost.ConnectionPointCookie cookie;

        /// <summary>
        /// Creates the ActiveX object from this class id and routes the designer's About command to
        /// AboutBox.
        /// </summary>
        public AxTeePreviewPanel() : base("25875ebd-af3c-4d37-977a-723cd8984974") {
            SetAboutBoxDelegate(new AboutBoxDelegate(AboutBox));
        }
        /// <summary>
        /// Write-only, as is ChartLink below: with no getter, the current chart cannot be read back
        /// through this wrapper.
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(44)]
        public virtual TeeChart.TChart Chart {
            set {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("Chart", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.Chart = value;
            }
        }
        /// <summary>
        /// The int goes to the control unchecked; any range rule is the control's.
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1)]
        public virtual int ChartLink {
            set {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("ChartLink", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.ChartLink = value;
            }
        }
        /// <summary>
        /// Read-write flags like this one forward both accessors unchanged, and throw when used
        /// before the control is attached.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(2)]
        public virtual bool AllowResize {
            get {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("AllowResize", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.AllowResize;
            }
            set {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("AllowResize", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.AllowResize = value;
            }
        }
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(3)]
        public virtual bool AllowMove {
            get {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("AllowMove", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.AllowMove;
            }
            set {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("AllowMove", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.AllowMove = value;
            }
        }
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(4)]
        public virtual bool AsBitmap {
            get {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("AsBitmap", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.AsBitmap;
            }
            set {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("AsBitmap", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.AsBitmap = value;
            }
        }
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(5)]
        public virtual bool DragImage {
            get {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("DragImage", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.DragImage;
            }
            set {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("DragImage", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.DragImage = value;
            }
        }
        /// <summary>
        /// Enum from the TeeChart interop library, passed through without validation on this side.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(6)]
        public virtual TeeChart.ETeePreviewPanelOrientation Orientation {
            get {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("Orientation", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Orientation;
            }
            set {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("Orientation", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.Orientation = value;
            }
        }
        /// <summary>
        /// ComAliasName marks the OLE color as unsigned 32-bit; the getter converts it to
        /// System.Drawing.Color and the setter converts back, so callers never handle the raw
        /// value.
        /// </summary>
        [ComAliasName("System.UInt32"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(7)]
        public virtual System.Drawing.Color PaperColor {
            get {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("PaperColor", AxHost.ActiveXInvokeKind.PropertyGet);
                return AxHost.GetColorFromOleColor(ocx.PaperColor);
            }
            set {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("PaperColor", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.PaperColor = AxHost.GetOleColorFromColor(value);
            }
        }
        /// <summary>
        /// Same two-way OLE color conversion as PaperColor.
        /// </summary>
        [ComAliasName("System.UInt32"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(8)]
        public virtual System.Drawing.Color ShadowColor {
            get {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("ShadowColor", AxHost.ActiveXInvokeKind.PropertyGet);
                return AxHost.GetColorFromOleColor(ocx.ShadowColor);
            }
            set {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("ShadowColor", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.ShadowColor = AxHost.GetOleColorFromColor(value);
            }
        }
        /// <summary>
        /// Plain int with no range check here; whatever the control accepts is the limit.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(9)]
        public virtual int ShadowSize {
            get {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("ShadowSize", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.ShadowSize;
            }
            set {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("ShadowSize", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.ShadowSize = value;
            }
        }
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(10)]
        public virtual bool ShowImage {
            get {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("ShowImage", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.ShowImage;
            }
            set {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("ShowImage", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.ShowImage = value;
            }
        }
        /// <summary>
        /// The string crosses to the control unchanged in both directions.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(11)]
        public virtual string Title {
            get {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("Title", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Title;
            }
            set {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("Title", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.Title = value;
            }
        }
        /// <summary>
        /// Read-only and hidden from the property grid; the interface object comes from the control
        /// with no wrapping, as do Gradient, Margins and Canvas below.
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(13)]
        public virtual TeeChart.ITeePanelsList Panels {
            get {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("Panels", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Panels;
            }
        }
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(15)]
        public virtual TeeChart.IGradient Gradient {
            get {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("Gradient", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Gradient;
            }
        }
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(17)]
        public virtual TeeChart.IPen Margins {
            get {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("Margins", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Margins;
            }
        }
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(301)]
        public virtual TeeChart.ICanvas Canvas {
            get {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("Canvas", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Canvas;
            }
        }
        /// <summary>
        /// Read-only, but with no Browsable(false), so unlike the interface-valued properties above
        /// it is listed in the property grid.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(302)]
        public virtual TeeChart.TeeRect PaperRect {
            get {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("PaperRect", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.PaperRect;
            }
        }
        /// <summary>
        /// Takes an int link, while AddChart below takes a chart object; both forward the argument
        /// unchanged.
        /// </summary>
        public virtual void AddChartLink(int value) {
            if( ocx == null ) throw new AxHost.InvalidActiveXStateException("AddChartLink", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.AddChartLink(value);
        }
        /// <summary>
        /// Forwards to the control; throws before the control is attached, like the other methods
        /// here.
        /// </summary>
        public virtual void PrintPage() {
            if( ocx == null ) throw new AxHost.InvalidActiveXStateException("PrintPage", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.PrintPage();
        }
        public virtual void AddChart(TeeChart.TChart value) {
            if( ocx == null ) throw new AxHost.InvalidActiveXStateException("AddChart", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.AddChart(value);
        }
        /// <summary>
        /// Forwards a redraw request to the ActiveX control; it is not a Windows Forms invalidation
        /// of the host.
        /// </summary>
        public virtual void Repaint() {
            if( ocx == null ) throw new AxHost.InvalidActiveXStateException("Repaint", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.Repaint();
        }
        /// <summary>
        /// Also reachable from the designer's About command through the delegate set in the
        /// constructor.
        /// </summary>
        public virtual void AboutBox() {
            if( ocx == null ) throw new AxHost.InvalidActiveXStateException("AboutBox", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.AboutBox();
        }
        /// <summary>
        /// AxHost calls this to hook up events; the multicaster is built first so the cookie can
        /// register it with the ITeePreviewPanelEvents connection point.
        /// </summary>
        protected override void CreateSink() {
            // Any failure is caught and ignored, in which case neither OnAfterDraw nor
            // OnChangeMargins is ever raised.
            try
            {
                eventMulticaster = new AxTeePreviewPanelEventMulticaster(this);
                cookie = new AxHost.ConnectionPointCookie(ocx,           eventMulticaster, typeof(TeeChart.ITeePreviewPanelEvents));
            }
            catch(Exception)
            {
            }


        }
        /// <summary>
        /// Disconnects the cookie to stop event delivery; an exception, such as a null cookie after
        /// a failed CreateSink, is swallowed.
        /// </summary>
        protected override void DetachSink() {
            try
            {
                cookie.Disconnect();
            }
            catch(Exception)
            {
            }


        }
        /// <summary>
        /// AxHost calls this once the ActiveX object exists; if the cast throws, ocx stays null and
        /// later members raise InvalidActiveXStateException.
        /// </summary>
        protected override void AttachInterfaces() {
            try
            {
                ocx = (TeeChart.ITeePreviewPanel)GetOcx();
            }
            catch(Exception)
            {
            }
        }
        /// <summary>
        /// Backing delegate for OnAfterDraw, null while no handler is subscribed.
        /// </summary>
        private EventHandler onAfterDrawEvent;
        /// <summary>
        /// Synchronized accessors lock on this instance so concurrent subscribe and unsubscribe
        /// calls do not overwrite each other.
        /// </summary>
        public event EventHandler OnAfterDraw {
            [MethodImpl(MethodImplOptions.Synchronized)] add { onAfterDrawEvent += value; }
            [MethodImpl(MethodImplOptions.Synchronized)] remove { onAfterDrawEvent -= value; }
        }
        /// <summary>
        /// Called by the multicaster; runs each handler in order and does nothing when there are
        /// none.
        /// </summary>
        internal void RaiseOnOnAfterDraw(object sender, EventArgs e) {
            if (onAfterDrawEvent != null) {
                onAfterDrawEvent(sender, e);
            }
        }
	/// <summary>
	/// Backing field for OnChangeMargins, typed with the custom delegate declared below.
	/// </summary>
	private ITeePreviewPanelEvents_OnChangeMarginsEventHandler onChangeMarginsEvent;
        public event ITeePreviewPanelEvents_OnChangeMarginsEventHandler OnChangeMargins {
            [MethodImpl(MethodImplOptions.Synchronized)] add { onChangeMarginsEvent += value; }
            [MethodImpl(MethodImplOptions.Synchronized)] remove { onChangeMarginsEvent -= value; }
        }
        /// <summary>
        /// Every handler receives the same args instance in turn, so when several handlers set
        /// disableProportional, the last write is the one the multicaster copies back.
        /// </summary>
        internal void RaiseOnOnChangeMargins(object sender, AxTeeChart.ITeePreviewPanelEvents_OnChangeMarginsEvent e) {
            if (onChangeMarginsEvent != null) {
                onChangeMarginsEvent(sender, e);
            }
        }
 
    }
      /// <summary>
      /// COM event sink for ITeePreviewPanelEvents; each callback becomes a .NET event on the
      /// owning wrapper, with the wrapper as sender.
      /// </summary>
      public class AxTeePreviewPanelEventMulticaster : ITeePreviewPanelEvents {
        private AxTeePreviewPanel parent;
        public AxTeePreviewPanelEventMulticaster(AxTeePreviewPanel parent) {
            this.parent = parent;
        }
        /// <summary>
        /// The COM event carries no data, so an empty EventArgs is passed.
        /// </summary>
        public virtual void OnAfterDraw() {
            EventArgs e = new EventArgs();
            parent.RaiseOnOnAfterDraw(parent, e);
        }
        /// <summary>
        /// Copies the five COM arguments into one args object before raising. Only the by-reference
        /// flag returns to the control; the four margins arrive by value. Example: called with
        /// false and left 10, a handler sets the flag true and left to 20; the control sees true,
        /// while the 20 goes nowhere.
        /// </summary>
        public virtual void OnChangeMargins(ref bool disableProportional, int left, int top, int right, int bottom) {
            ITeePreviewPanelEvents_OnChangeMarginsEvent e = new ITeePreviewPanelEvents_OnChangeMarginsEvent(disableProportional, left, top, right, bottom);
            parent.RaiseOnOnChangeMargins(parent, e);
            // A handler's change to the flag goes back to the control.
            disableProportional = e.disableProportional;
        }
      }
      /// <summary>
      /// Handler signature for OnChangeMargins; sender is the wrapper and e is the shared, writable
      /// args object.
      /// </summary>
      public delegate void ITeePreviewPanelEvents_OnChangeMarginsEventHandler(object sender,AxTeeChart.ITeePreviewPanelEvents_OnChangeMarginsEvent e);
      /// <summary>
      /// A class rather than a struct, so the multicaster and all handlers share one instance and
      /// the multicaster can read a handler's change after raising.
      /// </summary>
      public class ITeePreviewPanelEvents_OnChangeMarginsEvent {
        /// <summary>
        /// The only field whose change is sent back to the control.
        /// </summary>
        public bool disableProportional;
        /// <summary>
        /// Margin values as the control reported them; changing them affects only handlers that run
        /// later.
        /// </summary>
        public int left;
        public int top;
        public int right;
        public int bottom;
	/// <summary>
	/// Copies the arguments into the fields in order with no validation.
	/// </summary>
	public ITeePreviewPanelEvents_OnChangeMarginsEvent(bool disableProportional,
		int left,
		int top,
		int right,
		int bottom)
	{
		this.disableProportional = disableProportional;
		this.left = left;
		this.top = top;
		this.right = right;
		this.bottom = bottom;
	}

      }

}
