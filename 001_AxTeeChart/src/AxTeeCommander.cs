/*
 * Hosts an ActiveX control in Windows Forms through AxHost and exposes its properties, its
 * AboutBox method and its one edited-chart event to .NET code. AxHost calls AttachInterfaces to
 * fetch the control's ITeeCommander interface into ocx. Every forwarding member then goes through
 * that field and throws InvalidActiveXStateException while it is still null. CreateSink connects
 * an AxTeeCommanderEventMulticaster to the control's event interface, so a COM callback travels
 * from the multicaster through RaiseOnOnEditedChart to the .NET handlers, and DetachSink breaks
 * that link.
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
    /// The class id here matches the string passed to the base constructor, and DefaultEvent makes
    /// OnEditedChart the event the designer wires up on double-click.
    /// </summary>
    [DesignTimeVisible(true)]
    [AxHost.ClsidAttribute("{e48db8e9-63f6-4927-9665-d7c2c4502be1}")]
    [DefaultEvent("OnEditedChart")]
    public class AxTeeCommander : AxHost {
        /// <summary>
        /// Interface on the live ActiveX object; it stays null until AttachInterfaces succeeds, and
        /// the forwarding members check it before each call.
        /// </summary>
        private TeeChart.ITeeCommander ocx;
        /// <summary>
        /// Sink object built in CreateSink that receives the control's COM event calls and hands
        /// them back to this wrapper.
        /// </summary>
        private AxTeeCommanderEventMulticaster eventMulticaster;
        /// <summary>
        /// Connection-point registration made in CreateSink; DetachSink calls Disconnect on it to
        /// stop event delivery.
        /// </summary>
        private AxHost.ConnectionPointCookie cookie;

        /// <summary>
        /// The base constructor receives the class id of the ActiveX object to create, and the
        /// delegate routes the designer's About command to AboutBox below.
        /// </summary>
        public AxTeeCommander() : base("e48db8e9-63f6-4927-9665-d7c2c4502be1") {
            SetAboutBoxDelegate(new AboutBoxDelegate(AboutBox));
        }
        /// <summary>
        /// Write-only, with no getter, so a chart can be handed to the control but not read back
        /// through this wrapper. Hidden serialization keeps the designer from writing it into
        /// generated form code.
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(44)]
        public virtual TeeChart.TChart Chart {
            set {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("Chart", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.Chart = value;
            }
        }
        /// <summary>
        /// Write-only as well; the int is forwarded to the control with no check on this side.
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1)]
        public virtual int ChartLink {
            set {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("ChartLink", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.ChartLink = value;
            }
        }
        /// <summary>
        /// Both accessors go to the control, so reading or writing this before AttachInterfaces has
        /// filled ocx throws.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(2)]
        public virtual bool LabelValues {
            get {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("LabelValues", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LabelValues;
            }
            set {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("LabelValues", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.LabelValues = value;
            }
        }
        /// <summary>
        /// -501 is the standard OLE back-color dispatch id. The control holds colors as unsigned
        /// 32-bit OLE values, which the getter turns into System.Drawing.Color and the setter
        /// converts back.
        /// </summary>
        [ComAliasName("System.UInt32"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(-501)]
        public virtual System.Drawing.Color Color {
            get {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("Color", AxHost.ActiveXInvokeKind.PropertyGet);
                return AxHost.GetColorFromOleColor(ocx.Color);
            }
            set {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("Color", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.Color = AxHost.GetOleColorFromColor(value);
            }
        }
        /// <summary>
        /// Overrides Control.Enabled under the standard OLE enabled dispatch id -514; unlike the
        /// other members it never throws when no control is attached.
        /// </summary>
        [Browsable(true), DispId(-514), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public override bool Enabled {
            // Reads the control's own flag only when the control is attached and AxHost reports
            // its properties valid; otherwise the base value is returned, so false set before
            // creation reads back as false.
            get {
                if (ocx != null && base.PropsValid()) {
                    return ocx.Enabled;
                }
                return base.Enabled;
            }
            // The base flag is updated first so the value is kept while no control exists; the
            // control gets it too once attached, and is skipped before that.
            set {
                base.Enabled = value;
                if( ocx != null ) {
                    ocx.Enabled = value;
                }
            }
        }
        /// <summary>
        /// Write-only, like the two link setters below; each value is passed straight to the
        /// control.
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(3)]
        public virtual TeeChart.TeeEditor Editor {
            set {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("Editor", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.Editor = value;
            }
        }
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(4)]
        public virtual TeeChart.TeePreviewer Previewer {
            set {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("Previewer", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.Previewer = value;
            }
        }
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(5)]
        public virtual int EditorLink {
            set {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("EditorLink", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.EditorLink = value;
            }
        }
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(6)]
        public virtual int PreviewerLink {
            set {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("PreviewerLink", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.PreviewerLink = value;
            }
        }
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(7)]
        public virtual bool Vertical {
            get {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("Vertical", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Vertical;
            }
            set {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("Vertical", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.Vertical = value;
            }
        }
        /// <summary>
        /// Maps to the control's Controls member under another name, because every Windows Forms
        /// Control already has a Controls collection. The untyped object passes through as-is.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(9)]
        public virtual object CtlControls {
            get {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("CtlControls", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Controls;
            }
            set {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("CtlControls", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.Controls = value;
            }
        }
        /// <summary>
        /// Untyped like CtlControls; whatever the control returns is handed back without
        /// conversion.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(8)]
        public virtual object Buttons {
            get {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("Buttons", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Buttons;
            }
            set {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("Buttons", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.Buttons = value;
            }
        }
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(301)]
        public virtual TeeChart.EPanelBevel BevelInner {
            get {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("BevelInner", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.BevelInner;
            }
            set {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("BevelInner", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.BevelInner = value;
            }
        }
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(302)]
        public virtual TeeChart.EPanelBevel BevelOuter {
            get {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("BevelOuter", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.BevelOuter;
            }
            set {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("BevelOuter", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.BevelOuter = value;
            }
        }
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(303)]
        public virtual int BevelWidth {
            get {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("BevelWidth", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.BevelWidth;
            }
            set {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("BevelWidth", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.BevelWidth = value;
            }
        }
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(304)]
        public virtual int BevelOffset {
            get {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("BevelOffset", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.BevelOffset;
            }
            set {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("BevelOffset", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.BevelOffset = value;
            }
        }
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(305)]
        public virtual TeeChart.EBorderStyle BorderStyle {
            get {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("BorderStyle", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.BorderStyle;
            }
            set {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("BorderStyle", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.BorderStyle = value;
            }
        }
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(306)]
        public virtual TeeChart.ETeeCommanderControls DefaultButton {
            get {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("DefaultButton", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.DefaultButton;
            }
            set {
                if( ocx == null ) throw new AxHost.InvalidActiveXStateException("DefaultButton", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.DefaultButton = value;
            }
        }
        /// <summary>
        /// Also reached from the designer through the delegate set in the constructor.
        /// </summary>
        public virtual void AboutBox() {
            if( ocx == null ) throw new AxHost.InvalidActiveXStateException("AboutBox", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.AboutBox();
        }
        /// <summary>
        /// AxHost calls this to hook up events; the multicaster must exist before the cookie, which
        /// registers it with the control's ITeeCommanderEvents connection point.
        /// </summary>
        protected override void CreateSink() {
            // A failure while creating or connecting is caught and ignored, so the wrapper still
            // works but OnEditedChart is then never raised.
            try
            {
                eventMulticaster = new AxTeeCommanderEventMulticaster(this);
                cookie = new AxHost.ConnectionPointCookie(ocx,           eventMulticaster, typeof(TeeChart.ITeeCommanderEvents));
            }
            catch(Exception)
            {
            }


        }
        /// <summary>
        /// Stops COM event delivery; any exception, including one from cookie being null after a
        /// failed CreateSink, is caught and dropped.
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
        /// AxHost calls this once the ActiveX object exists. If the cast throws, the exception is
        /// swallowed and ocx stays null, so later member calls raise InvalidActiveXStateException.
        /// </summary>
        protected override void AttachInterfaces() {
            try
            {
                ocx = (TeeChart.ITeeCommander)GetOcx();
            }
            catch(Exception)
            {
            }
        }
        /// <summary>
        /// Backing delegate for OnEditedChart; null while nothing is subscribed.
        /// </summary>
        private EventHandler onEditedChartEvent;
        /// <summary>
        /// Synchronized accessors lock on this instance, so concurrent subscribe and unsubscribe
        /// calls cannot lose each other's changes to the combined delegate.
        /// </summary>
        public event EventHandler OnEditedChart {
            [MethodImpl(MethodImplOptions.Synchronized)] add { onEditedChartEvent += value; }
            [MethodImpl(MethodImplOptions.Synchronized)] remove { onEditedChartEvent -= value; }
        }
        /// <summary>
        /// Called by the multicaster; invokes each subscribed handler in order and does nothing
        /// when none are attached.
        /// </summary>
        internal void RaiseOnOnEditedChart(object sender, EventArgs e) {
            if (onEditedChartEvent != null) {
                onEditedChartEvent(sender, e);
            }
        }
 
    }
      /// <summary>
      /// COM event sink: the connection point calls its ITeeCommanderEvents method, and it turns
      /// each call into a .NET event on the owning wrapper.
      /// </summary>
      public class AxTeeCommanderEventMulticaster : ITeeCommanderEvents {
        private AxTeeCommander parent;
        public AxTeeCommanderEventMulticaster(AxTeeCommander parent) {
            this.parent = parent;
        }
        /// <summary>
        /// The COM event carries no data, so an empty EventArgs is passed and the wrapper, not the
        /// multicaster, is given as sender.
        /// </summary>
        public virtual void OnEditedChart() {
            EventArgs e = new EventArgs();
            parent.RaiseOnOnEditedChart(parent, e);
        }
      }

}
