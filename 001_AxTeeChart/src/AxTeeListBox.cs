/*
 * Hosts an ActiveX series list box in Windows Forms, forwarding its appearance and selection
 * properties to the COM object and turning its COM events into .NET events. AttachInterfaces
 * stores the control's interface in ocx. CreateSink then builds an AxTeeListBoxEventMulticaster
 * and connects it to the control's event interface through a ConnectionPointCookie, and DetachSink
 * disconnects it. When the control fires a click or a series double-click, the multicaster builds
 * .NET arguments and calls the internal Raise methods. Those methods invoke any subscribed
 * handlers, with this wrapper as sender.
 */
namespace AxTeeChart {
    using System;
    using System.ComponentModel;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;
    using System.Drawing;

    /// <summary>
    /// DefaultEvent makes OnDblClickSeries the handler the designer creates on double-click. The
    /// Clsid names the COM class, and the same id is repeated in the base constructor call.
    /// </summary>
    [DefaultEvent("OnDblClickSeries")]
    [DesignTimeVisible(true)]
    [AxHost.Clsid("{cee14395-1196-4b60-8251-e8eb840658c2}")]
    public class AxTeeListBox : AxHost {
        /// <summary>
        /// Null until AttachInterfaces succeeds; every accessor checks it, and CreateSink passes it
        /// as the event source.
        /// </summary>
        private TeeChart.ITeeListBox ocx;
        /// <summary>
        /// Receives the control's event calls and holds a back reference to this wrapper; it is
        /// created in CreateSink.
        /// </summary>
        private AxTeeListBoxEventMulticaster eventMulticaster;
        /// <summary>
        /// Connection handle that DetachSink uses to stop event delivery; it stays null if
        /// CreateSink failed.
        /// </summary>
        private AxHost.ConnectionPointCookie cookie;

        public AxTeeListBox(): base("cee14395-1196-4b60-8251-e8eb840658c2") {
            SetAboutBoxDelegate(new AboutBoxDelegate(AboutBox));
        }

        #region PROPERTY_ACCESSORS

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(44)]
        [Browsable(false)]
        public virtual TeeChart.TChart Chart {
            set {
                if (!(ocx != null)) {
                    throw new AxHost.InvalidActiveXStateException("Chart", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.Chart = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(1)]
        [Browsable(false)]
        public virtual int ChartLink {
            set {
                if (!(ocx != null)) {
                    throw new AxHost.InvalidActiveXStateException("ChartLink", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.ChartLink = value;
            }
        }

        /// <summary>
        /// OLE colors travel as a uint, as ComAliasName states. The getter converts with
        /// GetColorFromOleColor and the setter with GetOleColorFromColor, so callers only ever
        /// handle System.Drawing.Color.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(-501)]
        [ComAliasName("System.UInt32")]
        public virtual Color Color {
            get {
                if (!(ocx != null)) {
                    throw new AxHost.InvalidActiveXStateException("Color", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return AxHost.GetColorFromOleColor(ocx.Color);
            }
            set {
                if (!(ocx != null)) {
                    throw new AxHost.InvalidActiveXStateException("Color", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.Color = AxHost.GetOleColorFromColor(value);
            }
        }

        /// <summary>
        /// An int index passed straight to and from the control. The wrapper does no range check,
        /// so the control alone decides what an out-of-range value does.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(3)]
        public virtual int SelectedSeries {
            get {
                if (!(ocx != null)) {
                    throw new AxHost.InvalidActiveXStateException("SelectedSeries", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.SelectedSeries;
            }
            set {
                if (!(ocx != null)) {
                    throw new AxHost.InvalidActiveXStateException("SelectedSeries", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.SelectedSeries = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(4)]
        public virtual bool ShowActive {
            get {
                if (!(ocx != null)) {
                    throw new AxHost.InvalidActiveXStateException("ShowActive", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.ShowActive;
            }
            set {
                if (!(ocx != null)) {
                    throw new AxHost.InvalidActiveXStateException("ShowActive", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.ShowActive = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(5)]
        public virtual bool ShowColor {
            get {
                if (!(ocx != null)) {
                    throw new AxHost.InvalidActiveXStateException("ShowColor", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.ShowColor;
            }
            set {
                if (!(ocx != null)) {
                    throw new AxHost.InvalidActiveXStateException("ShowColor", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.ShowColor = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(6)]
        public virtual bool ShowTitle {
            get {
                if (!(ocx != null)) {
                    throw new AxHost.InvalidActiveXStateException("ShowTitle", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.ShowTitle;
            }
            set {
                if (!(ocx != null)) {
                    throw new AxHost.InvalidActiveXStateException("ShowTitle", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.ShowTitle = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(7)]
        public virtual bool ShowIcon {
            get {
                if (!(ocx != null)) {
                    throw new AxHost.InvalidActiveXStateException("ShowIcon", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.ShowIcon;
            }
            set {
                if (!(ocx != null)) {
                    throw new AxHost.InvalidActiveXStateException("ShowIcon", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.ShowIcon = value;
            }
        }

        #endregion

        #region EVENTS
        
        /// <summary>
        /// Raised through RaiseOnOnClick when the control reports a click; its arguments are always
        /// a new, empty EventArgs.
        /// </summary>
        public event System.EventHandler OnClick;

        /// <summary>
        /// Handlers read the index the control reports for the double-clicked series from
        /// e.seriesIndex.
        /// </summary>
        public event ITeeListBoxEvents_OnDblClickSeriesEventHandler OnDblClickSeries;

        #endregion

        #region METHOD_ACCESSORS

        public virtual void UpdateSeries() {
            if (!(ocx != null)) {
                throw new AxHost.InvalidActiveXStateException("UpdateSeries", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.UpdateSeries();
        }

        public virtual void AboutBox() {
            if (!(ocx != null)) {
                throw new AxHost.InvalidActiveXStateException("AboutBox", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.AboutBox();
        }

        #endregion
    
        /// <summary>
        /// Relies on ocx already holding the control, because it is the event source passed to
        /// ConnectionPointCookie. If connecting fails, the exception is swallowed and cookie stays
        /// null. The properties still work, but neither event is raised.
        /// </summary>
        protected override void CreateSink() {
            try {
                eventMulticaster = new AxTeeListBoxEventMulticaster(this);
                cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(TeeChart.ITeeListBoxEvents));
            }
            catch (Exception) {}
        }

        /// <summary>
        /// Disconnect ends the connection made in CreateSink. If the sink was never connected,
        /// cookie is null and the resulting exception is absorbed by the catch.
        /// </summary>
        protected override void DetachSink() {
            try {
                cookie.Disconnect();
            }
            catch (Exception) {}
        }

        /// <summary>
        /// Binds the COM object to the list box interface. A failed cast leaves ocx null, so every
        /// accessor throws InvalidActiveXStateException.
        /// </summary>
        protected override void AttachInterfaces() {
            try {
                ocx = ((TeeChart.ITeeListBox)(GetOcx()));
            }
            catch (Exception) {}
        }
        
        /// <summary>
        /// Called by the multicaster. The null check skips the call when no handler is subscribed,
        /// since invoking a null event delegate would throw.
        /// </summary>
        internal void RaiseOnOnClick(object sender, EventArgs e) {
            if ((OnClick != null)) {
                OnClick(sender, e);
            }
        }

        /// <summary>
        /// Same pattern for double-clicks; e is passed on exactly as the multicaster built it.
        /// </summary>
        internal void RaiseOnOnDblClickSeries(object sender, ITeeListBoxEvents_OnDblClickSeriesEvent e) {
            if ((OnDblClickSeries != null)) {
                OnDblClickSeries(sender, e);
            }
        }
    }

#pragma warning restore 1591

    #region EVENT_DELEGATES

    public delegate void ITeeListBoxEvents_OnDblClickSeriesEventHandler(object sender, ITeeListBoxEvents_OnDblClickSeriesEvent e);

    /// <summary>
    /// Argument object for OnDblClickSeries, whose public field seriesIndex is copied from the COM
    /// callback. A double-click reported with index 2 reaches handlers as e.seriesIndex == 2.
    /// </summary>
    public class ITeeListBoxEvents_OnDblClickSeriesEvent {
        public int seriesIndex;

        public ITeeListBoxEvents_OnDblClickSeriesEvent(int seriesIndex) {
            this.seriesIndex = seriesIndex;
        }
    }

    #endregion

    #region EVENT_MULTICASTERS

    /// <summary>
    /// Implements the control's COM event interface. The connection point calls these methods, and
    /// each one forwards to parent, which becomes the sender seen by .NET handlers.
    /// </summary>
    public class AxTeeListBoxEventMulticaster : TeeChart.ITeeListBoxEvents {

        private AxTeeListBox parent;

        public AxTeeListBoxEventMulticaster(AxTeeListBox parent) {
            this.parent = parent;
        }

        public virtual void OnClick() {
            // The COM click carries no data, so an empty EventArgs is used.
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnOnClick(parent, e);
        }

        public virtual void OnDblClickSeries(int seriesIndex) {
            // Wraps the raw index unchanged; neither this method nor the raise method validates
            // it.
            ITeeListBoxEvents_OnDblClickSeriesEvent e = new ITeeListBoxEvents_OnDblClickSeriesEvent(seriesIndex);
            parent.RaiseOnOnDblClickSeries(parent, e);
        }
    }

    #endregion
}
