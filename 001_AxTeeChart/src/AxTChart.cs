/*
 * Wraps one chart ActiveX component as a Windows Forms control built on AxHost. AxHost calls
 * AttachInterfaces, which casts the component to ITChart and stores it in ocx, and then
 * CreateSink, which opens an event connection routing the component's callbacks to an
 * AxTChartEventMulticaster. Each multicaster method packs the callback's parameters into a new
 * argument object, or a new EventArgs, and calls the matching internal RaiseOn method, with the
 * AxTChart as sender. That method invokes the handlers held by the public event of the same name.
 * Properties and methods forward straight to ocx and throw InvalidActiveXStateException while it
 * is null. DetachSink closes the event connection on teardown.
 */
namespace AxTeeChart {
    
    
    /// <summary>
    /// *** IActiveXControl Wrapper ***
    /// </summary>
    [System.Windows.Forms.AxHost.ClsidAttribute("{536600d3-70fe-4c50-92fb-640f6bfc49ad}")]
    [System.ComponentModel.DesignTimeVisibleAttribute(true)]
    [System.ComponentModel.DefaultEventAttribute("OnAfterDraw")]
    public class AxTChart : AxHost {
        
        /// <summary>
        /// The component's main interface, null until AttachInterfaces succeeds. Every property and
        /// method checks it before use. When it is null they throw InvalidActiveXStateException,
        /// naming the member and whether it was a property get, a property set or a method call,
        /// rather than failing with a NullReferenceException.
        /// </summary>
        private TeeChart.ITChart ocx;
        
        /// <summary>
        /// Receiver for the component's events; created in CreateSink and passed to the connection
        /// in cookie.
        /// </summary>
        private AxTChartEventMulticaster eventMulticaster;
        
        /// <summary>
        /// Open connection from the component's event source to eventMulticaster; made in
        /// CreateSink and released by Disconnect in DetachSink.
        /// </summary>
        private AxHost.ConnectionPointCookie cookie;
        
        /// <summary>
        /// Handler list behind OnKeyUp. Each public event below has one such field, null while no
        /// handler is attached. Delegate.Combine and Delegate.Remove never change a list in place;
        /// they build a new one and the field is replaced.
        /// </summary>
        private ITChartEvents_OnKeyUpEventHandler _ITChartEvents_OnKeyUpEvent;
        
        /// <summary>
        /// Handler list behind OnKeyDown, holding delegates that take an
        /// ITChartEvents_OnKeyDownEvent. It stays null until the first add and returns to null
        /// after the last matching remove.
        /// </summary>
        private ITChartEvents_OnKeyDownEventHandler _ITChartEvents_OnKeyDownEvent;
        
        /// <summary>
        /// Handler list for OnBeforePrint. It is a plain System.EventHandler because the
        /// component's callback has no parameters, so the multicaster hands over a new EventArgs.
        /// </summary>
        private System.EventHandler _ITChartEvents_OnBeforePrintEvent;
        
        /// <summary>
        /// Handler list for OnNearestToolChange. Like the other parameterless callbacks it uses
        /// plain System.EventHandler.
        /// </summary>
        private System.EventHandler _ITChartEvents_OnNearestToolChangeEvent;
        
        /// <summary>
        /// Handler list for OnGaugeChange. Each handler receives the series index and the double
        /// value that the multicaster packed into one object.
        /// </summary>
        private ITChartEvents_OnGaugeChangeEventHandler _ITChartEvents_OnGaugeChangeEvent;
        
        /// <summary>
        /// Handler list for OnCompressFunctionGetDate, whose argument carries a function index plus
        /// a value and a date as doubles.
        /// </summary>
        private ITChartEvents_OnCompressFunctionGetDateEventHandler _ITChartEvents_OnCompressFunctionGetDateEvent;
        
        /// <summary>
        /// Handler list for OnFunctionCalculate. RaiseOnOnFunctionCalculate is the only place in
        /// this class that invokes it.
        /// </summary>
        private ITChartEvents_OnFunctionCalculateEventHandler _ITChartEvents_OnFunctionCalculateEvent;
        
        /// <summary>
        /// Handler list for OnGanttToolResizeBar, fed by the multicaster's callback of the same
        /// name.
        /// </summary>
        private ITChartEvents_OnGanttToolResizeBarEventHandler _ITChartEvents_OnGanttToolResizeBarEvent;
        
        /// <summary>
        /// Handler list for OnGanttToolDragBar. It is separate from the resize list above, so
        /// subscribing to one does not subscribe to the other.
        /// </summary>
        private ITChartEvents_OnGanttToolDragBarEventHandler _ITChartEvents_OnGanttToolDragBarEvent;
        
        /// <summary>
        /// Handler list for OnSeriesAnimationToolStep. Its argument carries a tool index and a step
        /// number, both ints.
        /// </summary>
        private ITChartEvents_OnSeriesAnimationToolStepEventHandler _ITChartEvents_OnSeriesAnimationToolStepEvent;
        
        /// <summary>
        /// Handler list for OnSeriesContourBeforeDrawLevel, invoked with a series index and a level
        /// index.
        /// </summary>
        private ITChartEvents_OnSeriesContourBeforeDrawLevelEventHandler _ITChartEvents_OnSeriesContourBeforeDrawLevelEvent;
        
        /// <summary>
        /// Handler list for OnMouseLeaveSeries, kept apart from the OnMouseEnterSeries list just
        /// below.
        /// </summary>
        private ITChartEvents_OnMouseLeaveSeriesEventHandler _ITChartEvents_OnMouseLeaveSeriesEvent;
        
        /// <summary>
        /// Handler list for OnMouseEnterSeries. Each call carries only the series index.
        /// </summary>
        private ITChartEvents_OnMouseEnterSeriesEventHandler _ITChartEvents_OnMouseEnterSeriesEvent;
        
        /// <summary>
        /// Handler list for OnSeriesBeforeAdd, whose argument carries the series index and a
        /// moreValues flag.
        /// </summary>
        private ITChartEvents_OnSeriesBeforeAddEventHandler _ITChartEvents_OnSeriesBeforeAddEvent;
        
        /// <summary>
        /// Handler list for OnCalendarSeriesChange. The argument holds a series index and a double
        /// value.
        /// </summary>
        private ITChartEvents_OnCalendarSeriesChangeEventHandler _ITChartEvents_OnCalendarSeriesChangeEvent;
        
        /// <summary>
        /// Handler list for OnDrawLineToolSelectLine. The callback has no parameters, so the list
        /// is a plain System.EventHandler.
        /// </summary>
        private System.EventHandler _ITChartEvents_OnDrawLineToolSelectLineEvent;
        
        /// <summary>
        /// Handler list for OnDrawLineToolDraggedLine. Removing a handler here leaves the other
        /// draw-line lists untouched.
        /// </summary>
        private System.EventHandler _ITChartEvents_OnDrawLineToolDraggedLineEvent;
        
        /// <summary>
        /// Handler list for OnDrawLineToolNewLine, invoked only from RaiseOnOnDrawLineToolNewLine.
        /// </summary>
        private System.EventHandler _ITChartEvents_OnDrawLineToolNewLineEvent;
        
        /// <summary>
        /// Handler list for OnDrawLineToolLineDrag, the last of the four draw-line lists.
        /// </summary>
        private System.EventHandler _ITChartEvents_OnDrawLineToolLineDragEvent;
        
        /// <summary>
        /// Handler list for OnCursorToolChange. Its argument object has seven fields, more than any
        /// other argument type here.
        /// </summary>
        private ITChartEvents_OnCursorToolChangeEventHandler _ITChartEvents_OnCursorToolChangeEvent;
        
        /// <summary>
        /// Handler list for OnMarkTipToolGetText. Handlers receive the tool index and the text
        /// string in one object.
        /// </summary>
        private ITChartEvents_OnMarkTipToolGetTextEventHandler _ITChartEvents_OnMarkTipToolGetTextEvent;
        
        /// <summary>
        /// Handler list for OnSeriesAfterDrawValues, kept apart from the before-draw list below.
        /// </summary>
        private ITChartEvents_OnSeriesAfterDrawValuesEventHandler _ITChartEvents_OnSeriesAfterDrawValuesEvent;
        
        /// <summary>
        /// Handler list for OnSeriesBeforeDrawValues. Each call carries only a series index.
        /// </summary>
        private ITChartEvents_OnSeriesBeforeDrawValuesEventHandler _ITChartEvents_OnSeriesBeforeDrawValuesEvent;
        
        /// <summary>
        /// Handler list for OnBeforeDrawChart, another parameterless callback.
        /// </summary>
        private System.EventHandler _ITChartEvents_OnBeforeDrawChartEvent;
        
        /// <summary>
        /// Handler list for OnGetSeriesContourLevel. The colour in its argument stays a raw uint
        /// rather than a Color.
        /// </summary>
        private ITChartEvents_OnGetSeriesContourLevelEventHandler _ITChartEvents_OnGetSeriesContourLevelEvent;
        
        /// <summary>
        /// Handler list for OnGetSeriesPointerStyle. The style arrives as a plain int, not an enum.
        /// </summary>
        private ITChartEvents_OnGetSeriesPointerStyleEventHandler _ITChartEvents_OnGetSeriesPointerStyleEvent;
        
        /// <summary>
        /// Handler list for OnGetSeriesMark, whose argument carries the mark text as a string.
        /// </summary>
        private ITChartEvents_OnGetSeriesMarkEventHandler _ITChartEvents_OnGetSeriesMarkEvent;
        
        /// <summary>
        /// Handler list for OnTimer, invoked once per timer callback from the component.
        /// TimerEnabled and TimerInterval are set on the component, not here.
        /// </summary>
        private System.EventHandler _ITChartEvents_OnTimerEvent;
        
        /// <summary>
        /// Handler list for OnDatabaseRecord. The argument holds a series index, an index and a
        /// stop flag.
        /// </summary>
        private ITChartEvents_OnDatabaseRecordEventHandler _ITChartEvents_OnDatabaseRecordEvent;
        
        /// <summary>
        /// Handler list for OnGetLegendText. The argument holds the legend style and index as ints,
        /// plus the text.
        /// </summary>
        private ITChartEvents_OnGetLegendTextEventHandler _ITChartEvents_OnGetLegendTextEvent;
        
        /// <summary>
        /// Handler list for OnGetLegendPos, with itemIndex, x, y and xColor as ints.
        /// </summary>
        private ITChartEvents_OnGetLegendPosEventHandler _ITChartEvents_OnGetLegendPosEvent;
        
        /// <summary>
        /// Handler list for OnAllowScroll. The argument holds an axis number, a minimum and maximum
        /// as doubles, and a flag.
        /// </summary>
        private ITChartEvents_OnAllowScrollEventHandler _ITChartEvents_OnAllowScrollEvent;
        
        /// <summary>
        /// Handler list for OnZoom. It is separate from the Zoom property, which fetches an object
        /// from the component instead.
        /// </summary>
        private System.EventHandler _ITChartEvents_OnZoomEvent;
        
        /// <summary>
        /// Handler list for OnUndoZoom, separate from the OnZoom list.
        /// </summary>
        private System.EventHandler _ITChartEvents_OnUndoZoomEvent;
        
        /// <summary>
        /// Handler list for OnStartDrag. It is parameterless, whereas OnEndDrag has its own
        /// argument type.
        /// </summary>
        private System.EventHandler _ITChartEvents_OnStartDragEvent;
        
        /// <summary>
        /// Handler list for OnScroll, separate from both the Scroll property and the OnAllowScroll
        /// list.
        /// </summary>
        private System.EventHandler _ITChartEvents_OnScrollEvent;
        
        /// <summary>
        /// Handler list for OnResize. Nothing in this class links it to Control.Resize.
        /// </summary>
        private System.EventHandler _ITChartEvents_OnResizeEvent;
        
        /// <summary>
        /// Handler list for OnPageChange, invoked only from RaiseOnOnPageChange.
        /// </summary>
        private System.EventHandler _ITChartEvents_OnPageChangeEvent;
        
        /// <summary>
        /// Handler list for OnMouseUp. It carries button, shift state and x, y as the component
        /// reports them.
        /// </summary>
        private ITChartEvents_OnMouseUpEventHandler _ITChartEvents_OnMouseUpEvent;
        
        /// <summary>
        /// Handler list for OnMouseMove. The argument has no button field, only shift state and x,
        /// y.
        /// </summary>
        private ITChartEvents_OnMouseMoveEventHandler _ITChartEvents_OnMouseMoveEvent;
        
        /// <summary>
        /// Handler list for OnMouseDown, whose argument has the same fields as OnMouseUp's.
        /// </summary>
        private ITChartEvents_OnMouseDownEventHandler _ITChartEvents_OnMouseDownEvent;
        
        /// <summary>
        /// Handler list for OnGetNextAxisLabel. Its argument includes a stop flag that handlers can
        /// write.
        /// </summary>
        private ITChartEvents_OnGetNextAxisLabelEventHandler _ITChartEvents_OnGetNextAxisLabelEvent;
        
        /// <summary>
        /// Handler list for OnGetLegendRect. The argument holds four int edges.
        /// </summary>
        private ITChartEvents_OnGetLegendRectEventHandler _ITChartEvents_OnGetLegendRectEvent;
        
        /// <summary>
        /// Handler list for OnGetAxisLabel. The argument carries the axis, series and value indices
        /// and the label text.
        /// </summary>
        private ITChartEvents_OnGetAxisLabelEventHandler _ITChartEvents_OnGetAxisLabelEvent;
        
        /// <summary>
        /// Handler list for OnExit, a parameterless callback.
        /// </summary>
        private System.EventHandler _ITChartEvents_OnExitEvent;
        
        /// <summary>
        /// Handler list for OnEnter, also parameterless. Within this class it is unrelated to
        /// Control.Enter.
        /// </summary>
        private System.EventHandler _ITChartEvents_OnEnterEvent;
        
        /// <summary>
        /// Handler list for OnEndDrag. The argument carries the target object and x, y.
        /// </summary>
        private ITChartEvents_OnEndDragEventHandler _ITChartEvents_OnEndDragEvent;
        
        /// <summary>
        /// Handler list for OnDragOver, whose argument has five values, among them an accept flag.
        /// </summary>
        private ITChartEvents_OnDragOverEventHandler _ITChartEvents_OnDragOverEvent;
        
        /// <summary>
        /// Handler list for OnDragDrop. The argument carries the source object and x, y.
        /// </summary>
        private ITChartEvents_OnDragDropEventHandler _ITChartEvents_OnDragDropEvent;
        
        /// <summary>
        /// Handler list for OnDblClick, unrelated within this class to Control.DoubleClick.
        /// </summary>
        private System.EventHandler _ITChartEvents_OnDblClickEvent;
        
        /// <summary>
        /// Handler list for OnClickSeries, which receives six values per call.
        /// </summary>
        private ITChartEvents_OnClickSeriesEventHandler _ITChartEvents_OnClickSeriesEvent;
        
        /// <summary>
        /// Handler list for OnClickLegend, whose argument holds button, shift and position.
        /// </summary>
        private ITChartEvents_OnClickLegendEventHandler _ITChartEvents_OnClickLegendEvent;
        
        /// <summary>
        /// Handler list for OnClickBackground, whose argument has the same fields as the
        /// legend-click argument.
        /// </summary>
        private ITChartEvents_OnClickBackgroundEventHandler _ITChartEvents_OnClickBackgroundEvent;
        
        /// <summary>
        /// Handler list for OnClickAxis. Its argument is like the legend-click one, with an axis
        /// int added first.
        /// </summary>
        private ITChartEvents_OnClickAxisEventHandler _ITChartEvents_OnClickAxisEvent;
        
        /// <summary>
        /// Handler list for OnClick, invoked with a new EventArgs for each callback.
        /// </summary>
        private System.EventHandler _ITChartEvents_OnClickEvent;
        
        /// <summary>
        /// Handler list for OnBeforeDrawAxes, a parameterless callback.
        /// </summary>
        private System.EventHandler _ITChartEvents_OnBeforeDrawAxesEvent;
        
        /// <summary>
        /// Handler list for OnBeforeDrawSeries, a parameterless callback.
        /// </summary>
        private System.EventHandler _ITChartEvents_OnBeforeDrawSeriesEvent;
        
        /// <summary>
        /// Handler list for OnAfterDraw, the event named by DefaultEventAttribute on the class.
        /// </summary>
        private System.EventHandler _ITChartEvents_OnAfterDrawEvent;
        
        /// <summary>
        /// The CLSID string must match the ClsidAttribute on this class. AxHost creates the
        /// component from the string given here, so the two have to change together.
        /// </summary>
        public AxTChart() : 
                base("536600d3-70fe-4c50-92fb-640f6bfc49ad") {
            // Registers AboutBox with AxHost so the host can offer the component's about box.
            // Invoking it before ocx is set throws InvalidActiveXStateException, like every other
            // member.
            SetAboutBoxDelegate(new AboutBoxDelegate(AboutBox));
        }

        /// <summary>
        /// Read-only, with no setter, so the component's aspect object can be fetched but not
        /// replaced from here. Hidden from the property grid and never written by the designer
        /// serializer. DispId 1 binds it to the component's dispatch member.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.BrowsableAttribute(false)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        public virtual TeeChart.IAspect Aspect {
            get {
                if ((ocx == null)) {
                    // Thrown before the component is attached or after attaching failed. The kind
                    // PropertyGet tells the caller a read was refused.
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Aspect", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // The result is passed back without a null check of its own, so whatever the
                // component answers, null included, reaches the caller.
                return ocx.Aspect;
            }
        }
        
        /// <summary>
        /// Read-only access to the component's axes object; like the other object-valued properties
        /// it is hidden from the property grid and not serialized by the designer.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.BrowsableAttribute(false)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        public virtual TeeChart.IAxes Axis {
            get {
                // ocx is set only in AttachInterfaces and never set back to null in this class.
                // Once the component is attached this check keeps passing, even after DetachSink
                // has closed the event connection.
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Axis", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // The example program reaches the axis titles and the bottom-axis labels through
                // the object returned here.
                return ocx.Axis;
            }
        }
        
        /// <summary>
        /// Read-only access to the component's canvas object. Every read goes to the component;
        /// nothing is cached in this class.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.BrowsableAttribute(false)]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        public virtual TeeChart.ICanvas Canvas {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Canvas", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Canvas comes through the same ocx field as every other member; the wrapper holds
                // no second interface pointer.
                return ocx.Canvas;
            }
        }
        
        /// <summary>
        /// Browsable, so it shows in the property grid, but Hidden serialization keeps the designer
        /// from writing it into code. Get and set both go straight to the component.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        public virtual bool ClipPoints {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ClipPoints", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // A plain bool read from the component. No fallback value is supplied when ocx is
                // null; the exception above is thrown instead.
                return ocx.ClipPoints;
            }
            set {
                if ((ocx == null)) {
                    // Setters report PropertySet, so callers can tell a refused write from a
                    // refused read.
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ClipPoints", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // There is no try block, so an exception the component raises while setting the
                // value propagates to the caller unchanged. The same holds for every setter and
                // method in this class.
                ocx.ClipPoints = value;
            }
        }
        
        /// <summary>
        /// Named with a Ctl prefix because Control already has Cursor. This reads and writes the
        /// component's own Cursor as a short, separate from the inherited Control.Cursor property.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        public virtual short CtlCursor {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CtlCursor", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Reads ocx.Cursor. The name CtlCursor exists only on this wrapper, and the
                // component member keeps its own name.
                return ocx.Cursor;
            }
            set {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CtlCursor", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // The short is stored on the component as given; nothing maps it to or from a
                // System.Windows.Forms.Cursor.
                ocx.Cursor = value;
            }
        }
        
        /// <summary>
        /// Passed to and from the component as a short, with no range check here.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        public virtual short DragCursor {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DragCursor", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Same short representation as CtlCursor, and likewise not connected to any
                // Control cursor.
                return ocx.DragCursor;
            }
            set {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DragCursor", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // Written to the component without a range check, so any short value, negative
                // ones included, is passed on.
                ocx.DragCursor = value;
            }
        }
        
        /// <summary>
        /// Uses the EDragMode type from the component's type library and passes the value through
        /// unchanged.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        public virtual TeeChart.EDragMode DragMode {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DragMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Returns the type library's EDragMode as is, not a Windows Forms DragDropEffects
                // value.
                return ocx.DragMode;
            }
            set {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DragMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // The value is not checked against the enum's defined names, so a value cast from
                // an arbitrary int is forwarded too.
                ocx.DragMode = value;
            }
        }
        
        /// <summary>
        /// Ctl prefix because Control already has Enabled. This is the component's own Enabled
        /// flag, separate from the inherited Control.Enabled.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        public virtual bool CtlEnabled {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CtlEnabled", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Only the component's flag is read here; Control.Enabled of the hosting control
                // is not consulted.
                return ocx.Enabled;
            }
            set {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CtlEnabled", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // Writing this touches only ocx, so Control.Enabled keeps whatever value it had.
                ocx.Enabled = value;
            }
        }
        
        /// <summary>
        /// Read-only access to the component's export object.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.BrowsableAttribute(false)]
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        public virtual TeeChart.IExport Export {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Export", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Export and Import are two objects fetched through two separate dispatch members,
                // 9 and 13.
                return ocx.Export;
            }
        }
        
        /// <summary>
        /// Footer, Header, SubHeader and SubFooter all return ITitles. Each is a separate dispatch
        /// member of the component, told apart only by DispId.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.BrowsableAttribute(false)]
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        public virtual TeeChart.ITitles Footer {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Footer", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Like Header, SubHeader and SubFooter, this returns an ITitles object from its
                // own dispatch member.
                return ocx.Footer;
            }
        }
        
        /// <summary>
        /// Read-only access to the component's frame pen.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.BrowsableAttribute(false)]
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        public virtual TeeChart.IPen Frame {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Frame", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // An IPen from the type library, not a System.Drawing.Pen.
                return ocx.Frame;
            }
        }
        
        /// <summary>
        /// DispId 22 sits out of numeric order here; the id, not the position of the member in this
        /// file, is what binds it to the component.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.BrowsableAttribute(false)]
        [System.Runtime.InteropServices.DispIdAttribute(22)]
        public virtual TeeChart.ITitles Header {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Header", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // The example program adds its title line through the Text collection of the
                // object returned here.
                return ocx.Header;
            }
        }
        
        /// <summary>
        /// Ctl prefix because Control already has Height. This reads and writes the component's own
        /// Height, separate from the inherited Control.Height of the hosting control.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(12)]
        public virtual int CtlHeight {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CtlHeight", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Returns the component's own height. Dock or Size changes on this control alter
                // Control.Height, and nothing in this class copies them into the component.
                return ocx.Height;
            }
            set {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CtlHeight", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // The int is written to the component without a check for zero or negative values.
                ocx.Height = value;
            }
        }
        
        /// <summary>
        /// Read-only access to the component's import object.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.BrowsableAttribute(false)]
        [System.Runtime.InteropServices.DispIdAttribute(13)]
        public virtual TeeChart.IImport Import {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Import", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Fetched fresh on each read, like Export.
                return ocx.Import;
            }
        }
        
        /// <summary>
        /// Ctl prefix because Control already has Left; this is the component's own Left value.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(14)]
        public virtual int CtlLeft {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CtlLeft", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // The component's own Left. Control.Left and Location on the hosting control are
                // not read here.
                return ocx.Left;
            }
            set {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CtlLeft", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // Written to the component only; the hosting control does not move because of this
                // setter.
                ocx.Left = value;
            }
        }
        
        /// <summary>
        /// Read-only access to the component's legend object.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.BrowsableAttribute(false)]
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        public virtual TeeChart.ILegend Legend {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Legend", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // The legend object from DispId 15, returned as the component gives it.
                return ocx.Legend;
            }
        }
        
        /// <summary>
        /// Read-only access to the component's page object.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.BrowsableAttribute(false)]
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        public virtual TeeChart.IPage Page {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Page", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // The page object from DispId 16, separate from the OnPageChange event.
                return ocx.Page;
            }
        }
        
        /// <summary>
        /// Read-only access to the component's panel object.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.BrowsableAttribute(false)]
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        public virtual TeeChart.IPanel Panel {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Panel", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // The panel object from DispId 17, returned unchanged.
                return ocx.Panel;
            }
        }
        
        /// <summary>
        /// Read-only access to the component's printer object.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.BrowsableAttribute(false)]
        [System.Runtime.InteropServices.DispIdAttribute(18)]
        public virtual TeeChart.IPrinter Printer {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Printer", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // The printer object. The OnBeforePrint event reaches handlers through the event
                // sink, not through this object.
                return ocx.Printer;
            }
        }
        
        /// <summary>
        /// Read-only access to the component's scroll object. It is a different member from the
        /// OnScroll and OnAllowScroll events.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.BrowsableAttribute(false)]
        [System.Runtime.InteropServices.DispIdAttribute(19)]
        public virtual TeeChart.IScroll Scroll {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Scroll", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // The scroll object from DispId 19, returned unchanged.
                return ocx.Scroll;
            }
        }
        
        /// <summary>
        /// Read-only, with no setter. The count changes only through the component, for example
        /// through AddSeries, CloneSeries, RemoveSeries or RemoveAllSeries.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(21)]
        public virtual int SeriesCount {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SeriesCount", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Read from the component on each call, so it reflects AddSeries, CloneSeries and
                // removals only once the component has applied them.
                return ocx.SeriesCount;
            }
        }
        
        /// <summary>
        /// Ctl prefix because Control already has Top; this is the component's own Top value.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(23)]
        public virtual int CtlTop {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CtlTop", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // The component's own Top, separate from Control.Top.
                return ocx.Top;
            }
            set {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CtlTop", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // Written to the component only; Control.Top is not changed.
                ocx.Top = value;
            }
        }
        
        /// <summary>
        /// Ctl prefix because Control already has Visible. This reads and writes the component's
        /// own Visible flag, separate from the inherited Control.Visible.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(24)]
        public virtual bool CtlVisible {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CtlVisible", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Only the component's flag is read; Control.Visible is not consulted.
                return ocx.Visible;
            }
            set {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CtlVisible", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // Writing false here leaves Control.Visible as it was, since only ocx is touched.
                ocx.Visible = value;
            }
        }
        
        /// <summary>
        /// Read-only access to the component's walls object.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.BrowsableAttribute(false)]
        [System.Runtime.InteropServices.DispIdAttribute(25)]
        public virtual TeeChart.IWalls Walls {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Walls", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // The walls object from DispId 25, returned unchanged.
                return ocx.Walls;
            }
        }
        
        /// <summary>
        /// Ctl prefix because Control already has Width. This reads and writes the component's own
        /// Width, separate from the inherited Control.Width.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(26)]
        public virtual int CtlWidth {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CtlWidth", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // The component's own width. Nothing in this class keeps it in step with
                // Control.Width.
                return ocx.Width;
            }
            set {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CtlWidth", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // Written to the component without a range check.
                ocx.Width = value;
            }
        }
        
        /// <summary>
        /// Read-only access to the component's zoom object. It is a different member from the
        /// OnZoom and OnUndoZoom events.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.BrowsableAttribute(false)]
        [System.Runtime.InteropServices.DispIdAttribute(27)]
        public virtual TeeChart.IZoom Zoom {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Zoom", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // The zoom object from DispId 27. Reading it does not raise OnZoom from this
                // class.
                return ocx.Zoom;
            }
        }
        
        /// <summary>
        /// Paired with TimerInterval and the OnTimer event. The flag is passed to the component
        /// unchanged.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(43)]
        public virtual bool TimerEnabled {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("TimerEnabled", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Reads the component's timer flag. This class has no System.Windows.Forms.Timer
                // of its own.
                return ocx.TimerEnabled;
            }
            set {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("TimerEnabled", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // Setting true reaches OnTimer handlers only while the event connection from
                // CreateSink is open, because OnTimer is raised only through that connection.
                ocx.TimerEnabled = value;
            }
        }
        
        /// <summary>
        /// Passed to the component as given, with no check here for zero or negative values.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(44)]
        public virtual int TimerInterval {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("TimerInterval", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Returned as the component stores it; this class attaches no unit to the number.
                return ocx.TimerInterval;
            }
            set {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("TimerInterval", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // The setter neither reads nor changes TimerEnabled; the two are separate dispatch
                // members.
                ocx.TimerInterval = value;
            }
        }
        
        /// <summary>
        /// Hidden from the property grid as well as from designer serialization, so it can only be
        /// set from code.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.BrowsableAttribute(false)]
        [System.Runtime.InteropServices.DispIdAttribute(45)]
        public virtual bool AutoRepaint {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AutoRepaint", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Read from the component on each get.
                return ocx.AutoRepaint;
            }
            set {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AutoRepaint", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // The flag goes to the component unchanged. This class never calls Repaint on its
                // own; only a caller does.
                ocx.AutoRepaint = value;
            }
        }
        
        /// <summary>
        /// Read-only access to the component's environment object.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.BrowsableAttribute(false)]
        [System.Runtime.InteropServices.DispIdAttribute(47)]
        public virtual TeeChart.IEnvironment Environment {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Environment", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // The environment object from DispId 47, returned unchanged.
                return ocx.Environment;
            }
        }
        
        /// <summary>
        /// Read-only int taken from the component as is; this class gives the number no meaning of
        /// its own.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(48)]
        public virtual int ChartLink {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ChartLink", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // The example program copies this int into the ChartLink of each companion
                // control. This class only reads it and offers no setter.
                return ocx.ChartLink;
            }
        }
        
        /// <summary>
        /// Read-only. Returns the point object the component supplies, fetched fresh on every read.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.BrowsableAttribute(false)]
        [System.Runtime.InteropServices.DispIdAttribute(49)]
        public virtual TeeChart.ITeePoint2D MousePosition {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("MousePosition", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Inside this class and through an AxTChart reference, MousePosition names this
                // instance property rather than the static Control.MousePosition. Code there gets
                // the component's point object, not screen coordinates.
                return ocx.MousePosition;
            }
        }
        
        /// <summary>
        /// Read-only access to the component's tool list. The tool events below, such as
        /// OnCursorToolChange and OnGanttToolDragBar, come from the same component.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.BrowsableAttribute(false)]
        [System.Runtime.InteropServices.DispIdAttribute(51)]
        public virtual TeeChart.IToolList Tools {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Tools", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // The tool list from DispId 51, returned unchanged.
                return ocx.Tools;
            }
        }
        
        /// <summary>
        /// SubHeader uses DispId 52; see Footer for how the ITitles members are told apart.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.BrowsableAttribute(false)]
        [System.Runtime.InteropServices.DispIdAttribute(52)]
        public virtual TeeChart.ITitles SubHeader {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SubHeader", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Returned as the component's ITitles, the same type Header gives.
                return ocx.SubHeader;
            }
        }
        
        /// <summary>
        /// SubFooter uses DispId 53.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.BrowsableAttribute(false)]
        [System.Runtime.InteropServices.DispIdAttribute(53)]
        public virtual TeeChart.ITitles SubFooter {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SubFooter", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Returned as the component's ITitles from DispId 53.
                return ocx.SubFooter;
            }
        }

        /// <summary>
        /// Handlers added here run from RaiseOnOnKeyUp. Control already has a KeyUp event, and this
        /// is a separate one carrying the component's own key-up. The add and remove accessors lock
        /// this instance, so concurrent subscription is serialized. Adding the same handler twice
        /// makes it run twice, and each remove takes out its last matching entry. Adding or
        /// removing null leaves the list unchanged.
        /// </summary>
        public event ITChartEvents_OnKeyUpEventHandler OnKeyUp {
            // Every add and remove in this class locks the same AxTChart instance, so subscribing
            // to two different events from two threads also takes turns.
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // Delegate.Combine returns a new list, and the cast back is needed because Combine
                // returns System.Delegate.
                _ITChartEvents_OnKeyUpEvent = ((ITChartEvents_OnKeyUpEventHandler)(System.Delegate.Combine(_ITChartEvents_OnKeyUpEvent, value)));
            }
            // Remove runs under the same lock as add. An add and a remove of the same handler on
            // two threads therefore cannot interleave and lose an update.
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                // Removing a handler that was never added returns the list unchanged, so it is not
                // an error.
                _ITChartEvents_OnKeyUpEvent = ((ITChartEvents_OnKeyUpEventHandler)(System.Delegate.Remove(_ITChartEvents_OnKeyUpEvent, value)));
            }
        }
        
        /// <summary>
        /// Handlers run from RaiseOnOnKeyDown. This is separate from the inherited Control.KeyDown
        /// event, and uses the same locking and duplicate rules as OnKeyUp.
        /// </summary>
        public event ITChartEvents_OnKeyDownEventHandler OnKeyDown {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // Combine with a null field returns value itself, so the first add needs no
                // special case.
                _ITChartEvents_OnKeyDownEvent = ((ITChartEvents_OnKeyDownEventHandler)(System.Delegate.Combine(_ITChartEvents_OnKeyDownEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                // Removing the only handler makes Remove return null. That puts the field back to
                // its empty state, which RaiseOnOnKeyDown treats as having no handlers.
                _ITChartEvents_OnKeyDownEvent = ((ITChartEvents_OnKeyDownEventHandler)(System.Delegate.Remove(_ITChartEvents_OnKeyDownEvent, value)));
            }
        }
        
        /// <summary>
        /// Plain EventHandler, so handlers receive only sender and EventArgs; run from
        /// RaiseOnOnBeforePrint.
        /// </summary>
        public event System.EventHandler OnBeforePrint {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // Worked example: adding A, then B, then A again gives the list A, B, A, so one
                // RaiseOnOnBeforePrint call runs A twice.
                _ITChartEvents_OnBeforePrintEvent = ((System.EventHandler)(System.Delegate.Combine(_ITChartEvents_OnBeforePrintEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                // From the list A, B, A, one remove of A leaves A, B, because Remove takes the
                // last matching entry.
                _ITChartEvents_OnBeforePrintEvent = ((System.EventHandler)(System.Delegate.Remove(_ITChartEvents_OnBeforePrintEvent, value)));
            }
        }
        
        /// <summary>
        /// Plain EventHandler with no event data; run from RaiseOnOnNearestToolChange.
        /// </summary>
        public event System.EventHandler OnNearestToolChange {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // If value is itself a multicast delegate, Combine appends all of its entries in
                // their own order.
                _ITChartEvents_OnNearestToolChangeEvent = ((System.EventHandler)(System.Delegate.Combine(_ITChartEvents_OnNearestToolChangeEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                // A multicast value is removed only where its entries appear as one contiguous
                // run, and the last such run is taken. If no such run exists, the list is returned
                // unchanged.
                _ITChartEvents_OnNearestToolChangeEvent = ((System.EventHandler)(System.Delegate.Remove(_ITChartEvents_OnNearestToolChangeEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnGaugeChange; handlers get an ITChartEvents_OnGaugeChangeEvent
        /// argument.
        /// </summary>
        public event ITChartEvents_OnGaugeChangeEventHandler OnGaugeChange {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // The cast back to the handler type cannot fail, since both operands of Combine
                // are of that type.
                _ITChartEvents_OnGaugeChangeEvent = ((ITChartEvents_OnGaugeChangeEventHandler)(System.Delegate.Combine(_ITChartEvents_OnGaugeChangeEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                // Delegates compare equal by target and method, so a newly built delegate for the
                // same method on the same object removes the one added earlier.
                _ITChartEvents_OnGaugeChangeEvent = ((ITChartEvents_OnGaugeChangeEventHandler)(System.Delegate.Remove(_ITChartEvents_OnGaugeChangeEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnCompressFunctionGetDate with an
        /// ITChartEvents_OnCompressFunctionGetDateEvent argument.
        /// </summary>
        public event ITChartEvents_OnCompressFunctionGetDateEventHandler OnCompressFunctionGetDate {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // The field is replaced, not edited, so a raise that is already running keeps
                // invoking the list it read.
                _ITChartEvents_OnCompressFunctionGetDateEvent = ((ITChartEvents_OnCompressFunctionGetDateEventHandler)(System.Delegate.Combine(_ITChartEvents_OnCompressFunctionGetDateEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                // Removing a handler while RaiseOnOnCompressFunctionGetDate is running does not
                // stop it in that run, because the running call holds the earlier list.
                _ITChartEvents_OnCompressFunctionGetDateEvent = ((ITChartEvents_OnCompressFunctionGetDateEventHandler)(System.Delegate.Remove(_ITChartEvents_OnCompressFunctionGetDateEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnFunctionCalculate with an ITChartEvents_OnFunctionCalculateEvent
        /// argument.
        /// </summary>
        public event ITChartEvents_OnFunctionCalculateEventHandler OnFunctionCalculate {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // A handler may add another handler during a raise, since the lock is re-entrant
                // on one thread. The new handler first runs on the next raise.
                _ITChartEvents_OnFunctionCalculateEvent = ((ITChartEvents_OnFunctionCalculateEventHandler)(System.Delegate.Combine(_ITChartEvents_OnFunctionCalculateEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                // Like every remove here, this assigns the field even when nothing matched; the
                // value written is then the list it already held.
                _ITChartEvents_OnFunctionCalculateEvent = ((ITChartEvents_OnFunctionCalculateEventHandler)(System.Delegate.Remove(_ITChartEvents_OnFunctionCalculateEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnGanttToolResizeBar.
        /// </summary>
        public event ITChartEvents_OnGanttToolResizeBarEventHandler OnGanttToolResizeBar {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // Each add builds a new list one entry longer. The old list stays valid for any
                // caller still holding it.
                _ITChartEvents_OnGanttToolResizeBarEvent = ((ITChartEvents_OnGanttToolResizeBarEventHandler)(System.Delegate.Combine(_ITChartEvents_OnGanttToolResizeBarEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                // After the last handler is removed, the component's callback still arrives, but
                // RaiseOnOnGanttToolResizeBar finds null and does nothing.
                _ITChartEvents_OnGanttToolResizeBarEvent = ((ITChartEvents_OnGanttToolResizeBarEventHandler)(System.Delegate.Remove(_ITChartEvents_OnGanttToolResizeBarEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnGanttToolDragBar.
        /// </summary>
        public event ITChartEvents_OnGanttToolDragBarEventHandler OnGanttToolDragBar {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // A handler added here sees only drag callbacks; resize callbacks go to the
                // separate OnGanttToolResizeBar list.
                _ITChartEvents_OnGanttToolDragBarEvent = ((ITChartEvents_OnGanttToolDragBarEventHandler)(System.Delegate.Combine(_ITChartEvents_OnGanttToolDragBarEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnGanttToolDragBarEvent = ((ITChartEvents_OnGanttToolDragBarEventHandler)(System.Delegate.Remove(_ITChartEvents_OnGanttToolDragBarEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnSeriesAnimationToolStep.
        /// </summary>
        public event ITChartEvents_OnSeriesAnimationToolStepEventHandler OnSeriesAnimationToolStep {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // Handlers added here run in the order they were added, each time the component
                // reports a step.
                _ITChartEvents_OnSeriesAnimationToolStepEvent = ((ITChartEvents_OnSeriesAnimationToolStepEventHandler)(System.Delegate.Combine(_ITChartEvents_OnSeriesAnimationToolStepEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnSeriesAnimationToolStepEvent = ((ITChartEvents_OnSeriesAnimationToolStepEventHandler)(System.Delegate.Remove(_ITChartEvents_OnSeriesAnimationToolStepEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnSeriesContourBeforeDrawLevel.
        /// </summary>
        public event ITChartEvents_OnSeriesContourBeforeDrawLevelEventHandler OnSeriesContourBeforeDrawLevel {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // Each handler added here receives the series and level indices in one argument
                // object, shared by all handlers of the same raise.
                _ITChartEvents_OnSeriesContourBeforeDrawLevelEvent = ((ITChartEvents_OnSeriesContourBeforeDrawLevelEventHandler)(System.Delegate.Combine(_ITChartEvents_OnSeriesContourBeforeDrawLevelEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnSeriesContourBeforeDrawLevelEvent = ((ITChartEvents_OnSeriesContourBeforeDrawLevelEventHandler)(System.Delegate.Remove(_ITChartEvents_OnSeriesContourBeforeDrawLevelEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnMouseLeaveSeries, the counterpart of OnMouseEnterSeries.
        /// </summary>
        public event ITChartEvents_OnMouseLeaveSeriesEventHandler OnMouseLeaveSeries {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // Enter and leave handlers live in separate lists, so a handler wanted for both
                // must be added to each.
                _ITChartEvents_OnMouseLeaveSeriesEvent = ((ITChartEvents_OnMouseLeaveSeriesEventHandler)(System.Delegate.Combine(_ITChartEvents_OnMouseLeaveSeriesEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnMouseLeaveSeriesEvent = ((ITChartEvents_OnMouseLeaveSeriesEventHandler)(System.Delegate.Remove(_ITChartEvents_OnMouseLeaveSeriesEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnMouseEnterSeries.
        /// </summary>
        public event ITChartEvents_OnMouseEnterSeriesEventHandler OnMouseEnterSeries {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // Adding the same method bound to a different object creates a separate entry,
                // since delegate equality includes the target.
                _ITChartEvents_OnMouseEnterSeriesEvent = ((ITChartEvents_OnMouseEnterSeriesEventHandler)(System.Delegate.Combine(_ITChartEvents_OnMouseEnterSeriesEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnMouseEnterSeriesEvent = ((ITChartEvents_OnMouseEnterSeriesEventHandler)(System.Delegate.Remove(_ITChartEvents_OnMouseEnterSeriesEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnSeriesBeforeAdd.
        /// </summary>
        public event ITChartEvents_OnSeriesBeforeAddEventHandler OnSeriesBeforeAdd {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // The lock taken here is this instance, so code elsewhere that locks the AxTChart
                // blocks this add until it releases the lock.
                _ITChartEvents_OnSeriesBeforeAddEvent = ((ITChartEvents_OnSeriesBeforeAddEventHandler)(System.Delegate.Combine(_ITChartEvents_OnSeriesBeforeAddEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnSeriesBeforeAddEvent = ((ITChartEvents_OnSeriesBeforeAddEventHandler)(System.Delegate.Remove(_ITChartEvents_OnSeriesBeforeAddEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnCalendarSeriesChange.
        /// </summary>
        public event ITChartEvents_OnCalendarSeriesChangeEventHandler OnCalendarSeriesChange {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // Like every add, this runs no handler; handlers run only when the component calls
                // into the sink.
                _ITChartEvents_OnCalendarSeriesChangeEvent = ((ITChartEvents_OnCalendarSeriesChangeEventHandler)(System.Delegate.Combine(_ITChartEvents_OnCalendarSeriesChangeEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnCalendarSeriesChangeEvent = ((ITChartEvents_OnCalendarSeriesChangeEventHandler)(System.Delegate.Remove(_ITChartEvents_OnCalendarSeriesChangeEvent, value)));
            }
        }
        
        /// <summary>
        /// OnDrawLineToolSelectLine, OnDrawLineToolDraggedLine, OnDrawLineToolNewLine and
        /// OnDrawLineToolLineDrag are four separate plain EventHandler events, each with its own
        /// handler list.
        /// </summary>
        public event System.EventHandler OnDrawLineToolSelectLine {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // Handlers added here receive sender and a fresh EventArgs, which carries nothing
                // that identifies the line involved.
                _ITChartEvents_OnDrawLineToolSelectLineEvent = ((System.EventHandler)(System.Delegate.Combine(_ITChartEvents_OnDrawLineToolSelectLineEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnDrawLineToolSelectLineEvent = ((System.EventHandler)(System.Delegate.Remove(_ITChartEvents_OnDrawLineToolSelectLineEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnDrawLineToolDraggedLine; it carries no event data.
        /// </summary>
        public event System.EventHandler OnDrawLineToolDraggedLine {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // Any System.EventHandler can be added here, including a method that also serves
                // ordinary Control events, since the delegate type is the same.
                _ITChartEvents_OnDrawLineToolDraggedLineEvent = ((System.EventHandler)(System.Delegate.Combine(_ITChartEvents_OnDrawLineToolDraggedLineEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnDrawLineToolDraggedLineEvent = ((System.EventHandler)(System.Delegate.Remove(_ITChartEvents_OnDrawLineToolDraggedLineEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnDrawLineToolNewLine; it carries no event data.
        /// </summary>
        public event System.EventHandler OnDrawLineToolNewLine {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // One EventHandler method can be attached to all four draw-line events, since they
                // share the delegate type. sender is the AxTChart in each case.
                _ITChartEvents_OnDrawLineToolNewLineEvent = ((System.EventHandler)(System.Delegate.Combine(_ITChartEvents_OnDrawLineToolNewLineEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnDrawLineToolNewLineEvent = ((System.EventHandler)(System.Delegate.Remove(_ITChartEvents_OnDrawLineToolNewLineEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnDrawLineToolLineDrag; it carries no event data.
        /// </summary>
        public event System.EventHandler OnDrawLineToolLineDrag {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                _ITChartEvents_OnDrawLineToolLineDragEvent = ((System.EventHandler)(System.Delegate.Combine(_ITChartEvents_OnDrawLineToolLineDragEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnDrawLineToolLineDragEvent = ((System.EventHandler)(System.Delegate.Remove(_ITChartEvents_OnDrawLineToolLineDragEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnCursorToolChange with an ITChartEvents_OnCursorToolChangeEvent
        /// argument.
        /// </summary>
        public event ITChartEvents_OnCursorToolChangeEventHandler OnCursorToolChange {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // Handlers here receive seven values in one object. The argument type belongs to
                // this event alone, so handler methods cannot be shared with other events.
                _ITChartEvents_OnCursorToolChangeEvent = ((ITChartEvents_OnCursorToolChangeEventHandler)(System.Delegate.Combine(_ITChartEvents_OnCursorToolChangeEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnCursorToolChangeEvent = ((ITChartEvents_OnCursorToolChangeEventHandler)(System.Delegate.Remove(_ITChartEvents_OnCursorToolChangeEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnMarkTipToolGetText.
        /// </summary>
        public event ITChartEvents_OnMarkTipToolGetTextEventHandler OnMarkTipToolGetText {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // A handler can reassign the text field of the shared argument object, and later
                // handlers in the same raise then read the new string.
                _ITChartEvents_OnMarkTipToolGetTextEvent = ((ITChartEvents_OnMarkTipToolGetTextEventHandler)(System.Delegate.Combine(_ITChartEvents_OnMarkTipToolGetTextEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnMarkTipToolGetTextEvent = ((ITChartEvents_OnMarkTipToolGetTextEventHandler)(System.Delegate.Remove(_ITChartEvents_OnMarkTipToolGetTextEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnSeriesAfterDrawValues, the counterpart of OnSeriesBeforeDrawValues.
        /// </summary>
        public event ITChartEvents_OnSeriesAfterDrawValuesEventHandler OnSeriesAfterDrawValues {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // After-draw and before-draw handlers are kept apart; adding here does nothing for
                // OnSeriesBeforeDrawValues.
                _ITChartEvents_OnSeriesAfterDrawValuesEvent = ((ITChartEvents_OnSeriesAfterDrawValuesEventHandler)(System.Delegate.Combine(_ITChartEvents_OnSeriesAfterDrawValuesEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnSeriesAfterDrawValuesEvent = ((ITChartEvents_OnSeriesAfterDrawValuesEventHandler)(System.Delegate.Remove(_ITChartEvents_OnSeriesAfterDrawValuesEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnSeriesBeforeDrawValues.
        /// </summary>
        public event ITChartEvents_OnSeriesBeforeDrawValuesEventHandler OnSeriesBeforeDrawValues {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                _ITChartEvents_OnSeriesBeforeDrawValuesEvent = ((ITChartEvents_OnSeriesBeforeDrawValuesEventHandler)(System.Delegate.Combine(_ITChartEvents_OnSeriesBeforeDrawValuesEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnSeriesBeforeDrawValuesEvent = ((ITChartEvents_OnSeriesBeforeDrawValuesEventHandler)(System.Delegate.Remove(_ITChartEvents_OnSeriesBeforeDrawValuesEvent, value)));
            }
        }
        
        /// <summary>
        /// Plain EventHandler; run from RaiseOnOnBeforeDrawChart.
        /// </summary>
        public event System.EventHandler OnBeforeDrawChart {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // Being a plain EventHandler, this has the same signature as OnBeforeDrawAxes and
                // OnBeforeDrawSeries; only the event chosen decides when a handler runs.
                _ITChartEvents_OnBeforeDrawChartEvent = ((System.EventHandler)(System.Delegate.Combine(_ITChartEvents_OnBeforeDrawChartEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnBeforeDrawChartEvent = ((System.EventHandler)(System.Delegate.Remove(_ITChartEvents_OnBeforeDrawChartEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnGetSeriesContourLevel.
        /// </summary>
        public event ITChartEvents_OnGetSeriesContourLevelEventHandler OnGetSeriesContourLevel {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // Handlers run in the order added, each receiving the same argument object for a
                // given level.
                _ITChartEvents_OnGetSeriesContourLevelEvent = ((ITChartEvents_OnGetSeriesContourLevelEventHandler)(System.Delegate.Combine(_ITChartEvents_OnGetSeriesContourLevelEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnGetSeriesContourLevelEvent = ((ITChartEvents_OnGetSeriesContourLevelEventHandler)(System.Delegate.Remove(_ITChartEvents_OnGetSeriesContourLevelEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnGetSeriesPointerStyle.
        /// </summary>
        public event ITChartEvents_OnGetSeriesPointerStyleEventHandler OnGetSeriesPointerStyle {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                _ITChartEvents_OnGetSeriesPointerStyleEvent = ((ITChartEvents_OnGetSeriesPointerStyleEventHandler)(System.Delegate.Combine(_ITChartEvents_OnGetSeriesPointerStyleEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnGetSeriesPointerStyleEvent = ((ITChartEvents_OnGetSeriesPointerStyleEventHandler)(System.Delegate.Remove(_ITChartEvents_OnGetSeriesPointerStyleEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnGetSeriesMark.
        /// </summary>
        public event ITChartEvents_OnGetSeriesMarkEventHandler OnGetSeriesMark {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // Every handler of one raise gets the same markText string reference, until one of
                // them assigns a new string to the field.
                _ITChartEvents_OnGetSeriesMarkEvent = ((ITChartEvents_OnGetSeriesMarkEventHandler)(System.Delegate.Combine(_ITChartEvents_OnGetSeriesMarkEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnGetSeriesMarkEvent = ((ITChartEvents_OnGetSeriesMarkEventHandler)(System.Delegate.Remove(_ITChartEvents_OnGetSeriesMarkEvent, value)));
            }
        }
        
        /// <summary>
        /// Plain EventHandler, tied to TimerEnabled and TimerInterval; run from RaiseOnOnTimer.
        /// </summary>
        public event System.EventHandler OnTimer {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // OnTimer handlers run only while the event connection from CreateSink is open.
                // Adding one before that is allowed, and it is kept for later.
                _ITChartEvents_OnTimerEvent = ((System.EventHandler)(System.Delegate.Combine(_ITChartEvents_OnTimerEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnTimerEvent = ((System.EventHandler)(System.Delegate.Remove(_ITChartEvents_OnTimerEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnDatabaseRecord.
        /// </summary>
        public event ITChartEvents_OnDatabaseRecordEventHandler OnDatabaseRecord {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                _ITChartEvents_OnDatabaseRecordEvent = ((ITChartEvents_OnDatabaseRecordEventHandler)(System.Delegate.Combine(_ITChartEvents_OnDatabaseRecordEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnDatabaseRecordEvent = ((ITChartEvents_OnDatabaseRecordEventHandler)(System.Delegate.Remove(_ITChartEvents_OnDatabaseRecordEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnGetLegendText.
        /// </summary>
        public event ITChartEvents_OnGetLegendTextEventHandler OnGetLegendText {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // As with OnGetSeriesMark, a handler here can assign legendText for the handlers
                // that come after it.
                _ITChartEvents_OnGetLegendTextEvent = ((ITChartEvents_OnGetLegendTextEventHandler)(System.Delegate.Combine(_ITChartEvents_OnGetLegendTextEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnGetLegendTextEvent = ((ITChartEvents_OnGetLegendTextEventHandler)(System.Delegate.Remove(_ITChartEvents_OnGetLegendTextEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnGetLegendPos.
        /// </summary>
        public event ITChartEvents_OnGetLegendPosEventHandler OnGetLegendPos {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                _ITChartEvents_OnGetLegendPosEvent = ((ITChartEvents_OnGetLegendPosEventHandler)(System.Delegate.Combine(_ITChartEvents_OnGetLegendPosEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnGetLegendPosEvent = ((ITChartEvents_OnGetLegendPosEventHandler)(System.Delegate.Remove(_ITChartEvents_OnGetLegendPosEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnAllowScroll; it is a different member from the OnScroll event.
        /// </summary>
        public event ITChartEvents_OnAllowScrollEventHandler OnAllowScroll {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // Handlers see allowScroll as the component passed it, and each can overwrite the
                // field in the shared argument object.
                _ITChartEvents_OnAllowScrollEvent = ((ITChartEvents_OnAllowScrollEventHandler)(System.Delegate.Combine(_ITChartEvents_OnAllowScrollEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnAllowScrollEvent = ((ITChartEvents_OnAllowScrollEventHandler)(System.Delegate.Remove(_ITChartEvents_OnAllowScrollEvent, value)));
            }
        }
        
        /// <summary>
        /// Plain EventHandler; run from RaiseOnOnZoom.
        /// </summary>
        public event System.EventHandler OnZoom {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // Handlers added here are unrelated to the Zoom property; reading Zoom does not
                // raise this event from this class.
                _ITChartEvents_OnZoomEvent = ((System.EventHandler)(System.Delegate.Combine(_ITChartEvents_OnZoomEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnZoomEvent = ((System.EventHandler)(System.Delegate.Remove(_ITChartEvents_OnZoomEvent, value)));
            }
        }
        
        /// <summary>
        /// Plain EventHandler; run from RaiseOnOnUndoZoom.
        /// </summary>
        public event System.EventHandler OnUndoZoom {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                _ITChartEvents_OnUndoZoomEvent = ((System.EventHandler)(System.Delegate.Combine(_ITChartEvents_OnUndoZoomEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnUndoZoomEvent = ((System.EventHandler)(System.Delegate.Remove(_ITChartEvents_OnUndoZoomEvent, value)));
            }
        }
        
        /// <summary>
        /// Plain EventHandler, unlike OnEndDrag, which has its own argument type; run from
        /// RaiseOnOnStartDrag.
        /// </summary>
        public event System.EventHandler OnStartDrag {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // OnStartDrag handlers get a bare EventArgs, while OnEndDrag handlers get target
                // and position, so the two cannot share a handler method.
                _ITChartEvents_OnStartDragEvent = ((System.EventHandler)(System.Delegate.Combine(_ITChartEvents_OnStartDragEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnStartDragEvent = ((System.EventHandler)(System.Delegate.Remove(_ITChartEvents_OnStartDragEvent, value)));
            }
        }
        
        /// <summary>
        /// Plain EventHandler; run from RaiseOnOnScroll.
        /// </summary>
        public event System.EventHandler OnScroll {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // Only RaiseOnOnScroll invokes this list; the Scroll property and OnAllowScroll
                // have no link to it in this class.
                _ITChartEvents_OnScrollEvent = ((System.EventHandler)(System.Delegate.Combine(_ITChartEvents_OnScrollEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnScrollEvent = ((System.EventHandler)(System.Delegate.Remove(_ITChartEvents_OnScrollEvent, value)));
            }
        }
        
        /// <summary>
        /// Separate from the inherited Control.Resize event; this carries the component's resize
        /// and is run from RaiseOnOnResize.
        /// </summary>
        public event System.EventHandler OnResize {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // A handler attached to Control.Resize is not added here, and one added here is
                // not run by Control.Resize.
                _ITChartEvents_OnResizeEvent = ((System.EventHandler)(System.Delegate.Combine(_ITChartEvents_OnResizeEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnResizeEvent = ((System.EventHandler)(System.Delegate.Remove(_ITChartEvents_OnResizeEvent, value)));
            }
        }
        
        /// <summary>
        /// Plain EventHandler; run from RaiseOnOnPageChange.
        /// </summary>
        public event System.EventHandler OnPageChange {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                _ITChartEvents_OnPageChangeEvent = ((System.EventHandler)(System.Delegate.Combine(_ITChartEvents_OnPageChangeEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnPageChangeEvent = ((System.EventHandler)(System.Delegate.Remove(_ITChartEvents_OnPageChangeEvent, value)));
            }
        }
        
        /// <summary>
        /// Separate from the inherited Control.MouseUp event; run from RaiseOnOnMouseUp with the
        /// component's own argument type.
        /// </summary>
        public event ITChartEvents_OnMouseUpEventHandler OnMouseUp {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // Handlers get the component's button and shift enums plus x and y as ints, not a
                // MouseEventArgs.
                _ITChartEvents_OnMouseUpEvent = ((ITChartEvents_OnMouseUpEventHandler)(System.Delegate.Combine(_ITChartEvents_OnMouseUpEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnMouseUpEvent = ((ITChartEvents_OnMouseUpEventHandler)(System.Delegate.Remove(_ITChartEvents_OnMouseUpEvent, value)));
            }
        }
        
        /// <summary>
        /// Separate from the inherited Control.MouseMove event; run from RaiseOnOnMouseMove.
        /// </summary>
        public event ITChartEvents_OnMouseMoveEventHandler OnMouseMove {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // Each mouse-move callback allocates a new argument object in the multicaster,
                // even when this list is null.
                _ITChartEvents_OnMouseMoveEvent = ((ITChartEvents_OnMouseMoveEventHandler)(System.Delegate.Combine(_ITChartEvents_OnMouseMoveEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnMouseMoveEvent = ((ITChartEvents_OnMouseMoveEventHandler)(System.Delegate.Remove(_ITChartEvents_OnMouseMoveEvent, value)));
            }
        }
        
        /// <summary>
        /// Separate from the inherited Control.MouseDown event; run from RaiseOnOnMouseDown.
        /// </summary>
        public event ITChartEvents_OnMouseDownEventHandler OnMouseDown {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                _ITChartEvents_OnMouseDownEvent = ((ITChartEvents_OnMouseDownEventHandler)(System.Delegate.Combine(_ITChartEvents_OnMouseDownEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnMouseDownEvent = ((ITChartEvents_OnMouseDownEventHandler)(System.Delegate.Remove(_ITChartEvents_OnMouseDownEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnGetNextAxisLabel.
        /// </summary>
        public event ITChartEvents_OnGetNextAxisLabelEventHandler OnGetNextAxisLabel {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // A handler can set stop on the shared argument object, and the handlers after it
                // in the same raise see the changed flag.
                _ITChartEvents_OnGetNextAxisLabelEvent = ((ITChartEvents_OnGetNextAxisLabelEventHandler)(System.Delegate.Combine(_ITChartEvents_OnGetNextAxisLabelEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnGetNextAxisLabelEvent = ((ITChartEvents_OnGetNextAxisLabelEventHandler)(System.Delegate.Remove(_ITChartEvents_OnGetNextAxisLabelEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnGetLegendRect.
        /// </summary>
        public event ITChartEvents_OnGetLegendRectEventHandler OnGetLegendRect {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // Handlers share one object with four int edges, and a handler can overwrite any
                // of them for the handlers that follow.
                _ITChartEvents_OnGetLegendRectEvent = ((ITChartEvents_OnGetLegendRectEventHandler)(System.Delegate.Combine(_ITChartEvents_OnGetLegendRectEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnGetLegendRectEvent = ((ITChartEvents_OnGetLegendRectEventHandler)(System.Delegate.Remove(_ITChartEvents_OnGetLegendRectEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnGetAxisLabel.
        /// </summary>
        public event ITChartEvents_OnGetAxisLabelEventHandler OnGetAxisLabel {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                _ITChartEvents_OnGetAxisLabelEvent = ((ITChartEvents_OnGetAxisLabelEventHandler)(System.Delegate.Combine(_ITChartEvents_OnGetAxisLabelEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnGetAxisLabelEvent = ((ITChartEvents_OnGetAxisLabelEventHandler)(System.Delegate.Remove(_ITChartEvents_OnGetAxisLabelEvent, value)));
            }
        }
        
        /// <summary>
        /// Plain EventHandler; run from RaiseOnOnExit.
        /// </summary>
        public event System.EventHandler OnExit {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // OnExit and OnEnter are separate lists; adding to one does not subscribe to the
                // other.
                _ITChartEvents_OnExitEvent = ((System.EventHandler)(System.Delegate.Combine(_ITChartEvents_OnExitEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnExitEvent = ((System.EventHandler)(System.Delegate.Remove(_ITChartEvents_OnExitEvent, value)));
            }
        }
        
        /// <summary>
        /// Separate from the inherited Control.Enter event; run from RaiseOnOnEnter.
        /// </summary>
        public event System.EventHandler OnEnter {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                _ITChartEvents_OnEnterEvent = ((System.EventHandler)(System.Delegate.Combine(_ITChartEvents_OnEnterEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnEnterEvent = ((System.EventHandler)(System.Delegate.Remove(_ITChartEvents_OnEnterEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnEndDrag with an ITChartEvents_OnEndDragEvent argument.
        /// </summary>
        public event ITChartEvents_OnEndDragEventHandler OnEndDrag {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                _ITChartEvents_OnEndDragEvent = ((ITChartEvents_OnEndDragEventHandler)(System.Delegate.Combine(_ITChartEvents_OnEndDragEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnEndDragEvent = ((ITChartEvents_OnEndDragEventHandler)(System.Delegate.Remove(_ITChartEvents_OnEndDragEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnDragOver; separate from the inherited Control.DragOver event.
        /// </summary>
        public event ITChartEvents_OnDragOverEventHandler OnDragOver {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // A handler can write accept in the shared argument object, and later handlers in
                // the same raise read that value.
                _ITChartEvents_OnDragOverEvent = ((ITChartEvents_OnDragOverEventHandler)(System.Delegate.Combine(_ITChartEvents_OnDragOverEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnDragOverEvent = ((ITChartEvents_OnDragOverEventHandler)(System.Delegate.Remove(_ITChartEvents_OnDragOverEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnDragDrop; separate from the inherited Control.DragDrop event.
        /// </summary>
        public event ITChartEvents_OnDragDropEventHandler OnDragDrop {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                _ITChartEvents_OnDragDropEvent = ((ITChartEvents_OnDragDropEventHandler)(System.Delegate.Combine(_ITChartEvents_OnDragDropEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnDragDropEvent = ((ITChartEvents_OnDragDropEventHandler)(System.Delegate.Remove(_ITChartEvents_OnDragDropEvent, value)));
            }
        }
        
        /// <summary>
        /// Separate from the inherited Control.DoubleClick event; run from RaiseOnOnDblClick.
        /// </summary>
        public event System.EventHandler OnDblClick {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // This list is independent of OnClick; a handler wanted for both must be added to
                // each.
                _ITChartEvents_OnDblClickEvent = ((System.EventHandler)(System.Delegate.Combine(_ITChartEvents_OnDblClickEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnDblClickEvent = ((System.EventHandler)(System.Delegate.Remove(_ITChartEvents_OnDblClickEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnClickSeries. OnClickSeries, OnClickLegend, OnClickBackground and
        /// OnClickAxis each have their own list, separate from OnClick.
        /// </summary>
        public event ITChartEvents_OnClickSeriesEventHandler OnClickSeries {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // Handlers here receive six values. seriesIndex and valueIndex are ints from the
                // component, unchecked by this class.
                _ITChartEvents_OnClickSeriesEvent = ((ITChartEvents_OnClickSeriesEventHandler)(System.Delegate.Combine(_ITChartEvents_OnClickSeriesEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnClickSeriesEvent = ((ITChartEvents_OnClickSeriesEventHandler)(System.Delegate.Remove(_ITChartEvents_OnClickSeriesEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnClickLegend.
        /// </summary>
        public event ITChartEvents_OnClickLegendEventHandler OnClickLegend {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                _ITChartEvents_OnClickLegendEvent = ((ITChartEvents_OnClickLegendEventHandler)(System.Delegate.Combine(_ITChartEvents_OnClickLegendEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnClickLegendEvent = ((ITChartEvents_OnClickLegendEventHandler)(System.Delegate.Remove(_ITChartEvents_OnClickLegendEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnClickBackground.
        /// </summary>
        public event ITChartEvents_OnClickBackgroundEventHandler OnClickBackground {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                _ITChartEvents_OnClickBackgroundEvent = ((ITChartEvents_OnClickBackgroundEventHandler)(System.Delegate.Combine(_ITChartEvents_OnClickBackgroundEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnClickBackgroundEvent = ((ITChartEvents_OnClickBackgroundEventHandler)(System.Delegate.Remove(_ITChartEvents_OnClickBackgroundEvent, value)));
            }
        }
        
        /// <summary>
        /// Run from RaiseOnOnClickAxis.
        /// </summary>
        public event ITChartEvents_OnClickAxisEventHandler OnClickAxis {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                _ITChartEvents_OnClickAxisEvent = ((ITChartEvents_OnClickAxisEventHandler)(System.Delegate.Combine(_ITChartEvents_OnClickAxisEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnClickAxisEvent = ((ITChartEvents_OnClickAxisEventHandler)(System.Delegate.Remove(_ITChartEvents_OnClickAxisEvent, value)));
            }
        }
        
        /// <summary>
        /// Separate from the inherited Control.Click event; run from RaiseOnOnClick.
        /// </summary>
        public event System.EventHandler OnClick {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // Adding a handler here does not add it to Control.Click, and Control.Click
                // handlers are not run by RaiseOnOnClick.
                _ITChartEvents_OnClickEvent = ((System.EventHandler)(System.Delegate.Combine(_ITChartEvents_OnClickEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnClickEvent = ((System.EventHandler)(System.Delegate.Remove(_ITChartEvents_OnClickEvent, value)));
            }
        }
        
        /// <summary>
        /// Plain EventHandler; run from RaiseOnOnBeforeDrawAxes.
        /// </summary>
        public event System.EventHandler OnBeforeDrawAxes {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                _ITChartEvents_OnBeforeDrawAxesEvent = ((System.EventHandler)(System.Delegate.Combine(_ITChartEvents_OnBeforeDrawAxesEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnBeforeDrawAxesEvent = ((System.EventHandler)(System.Delegate.Remove(_ITChartEvents_OnBeforeDrawAxesEvent, value)));
            }
        }
        
        /// <summary>
        /// Plain EventHandler; run from RaiseOnOnBeforeDrawSeries.
        /// </summary>
        public event System.EventHandler OnBeforeDrawSeries {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                _ITChartEvents_OnBeforeDrawSeriesEvent = ((System.EventHandler)(System.Delegate.Combine(_ITChartEvents_OnBeforeDrawSeriesEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnBeforeDrawSeriesEvent = ((System.EventHandler)(System.Delegate.Remove(_ITChartEvents_OnBeforeDrawSeriesEvent, value)));
            }
        }
        
        /// <summary>
        /// Default event of the class, named by DefaultEventAttribute, so double-clicking the
        /// control in the designer attaches a handler here. Run from RaiseOnOnAfterDraw.
        /// </summary>
        public event System.EventHandler OnAfterDraw {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // Double-clicking the control in the designer adds a handler through this
                // accessor, like any other add.
                _ITChartEvents_OnAfterDrawEvent = ((System.EventHandler)(System.Delegate.Combine(_ITChartEvents_OnAfterDrawEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                _ITChartEvents_OnAfterDrawEvent = ((System.EventHandler)(System.Delegate.Remove(_ITChartEvents_OnAfterDrawEvent, value)));
            }
        }
        
        /// <summary>
        /// No range check here; seriesIndex goes to the component as given, and whatever the
        /// component returns is passed back unchanged.
        /// </summary>
        public virtual TeeChart.ISeries Series(int seriesIndex) {
            if ((ocx == null)) {
                // Methods report MethodInvoke, so the exception tells a refused call apart from a
                // refused property access.
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Series", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // The example program passes AddSeries's return value straight into this method to
            // reach the series it just created.
            return ocx.Series(seriesIndex);
        }
        
        /// <summary>
        /// Passes straight to the component; nothing in this class is refreshed or cached.
        /// </summary>
        public virtual void RefreshData() {
            if ((ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RefreshData", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Takes no arguments and returns nothing; a failure the component reports surfaces as
            // an exception from this call.
            ocx.RefreshData();
        }
        
        /// <summary>
        /// Passes straight to the component with no arguments.
        /// </summary>
        public virtual void ClearChart() {
            if ((ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ClearChart", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Only the component is cleared; the handler lists in this class keep their handlers.
            ocx.ClearChart();
        }
        
        /// <summary>
        /// The four edges go to the component unchanged; nothing here checks that left is less than
        /// right or top less than bottom.
        /// </summary>
        public virtual void ChartRect(int left, int top, int right, int bottom) {
            if ((ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ChartRect", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // The edges are forwarded as four separate ints in left, top, right, bottom order, not
            // as a Rectangle.
            ocx.ChartRect(left, top, right, bottom);
        }
        
        /// <summary>
        /// seriesIndex is passed through without a check.
        /// </summary>
        public virtual void EditOneSeries(int seriesIndex) {
            if ((ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EditOneSeries", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Forwarded as given, so a negative index reaches the component unchanged.
            ocx.EditOneSeries(seriesIndex);
        }
        
        /// <summary>
        /// Passes straight to the component with no arguments.
        /// </summary>
        public virtual void StopMouse() {
            if ((ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("StopMouse", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Takes no arguments, and none of this class's handler lists change because of it.
            ocx.StopMouse();
        }
        
        /// <summary>
        /// seriesIndex carries the Optional attribute; whatever value arrives is passed to the
        /// component as is.
        /// </summary>
        public virtual void ShowEditor([System.Runtime.InteropServices.Optional] int seriesIndex) {
            if ((ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ShowEditor", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // A call that omits seriesIndex passes 0, the default for int, so it cannot be told
            // apart here from an explicit ShowEditor(0).
            ocx.ShowEditor(seriesIndex);
        }
        
        /// <summary>
        /// Returns the component's string unchanged; aSeriesIndex is not checked here.
        /// </summary>
        public virtual string SeriesTitleLegend(int aSeriesIndex) {
            if ((ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SeriesTitleLegend", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // A null or empty string from the component is returned as is.
            return ocx.SeriesTitleLegend(aSeriesIndex);
        }
        
        /// <summary>
        /// Calls the component's own Repaint. It is a different member from the inherited
        /// Control.Refresh and Control.Invalidate.
        /// </summary>
        public virtual void Repaint() {
            if ((ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Repaint", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Only the component's Repaint is called; Control.Invalidate is not called by this
            // method.
            ocx.Repaint();
        }
        
        /// <summary>
        /// seriesIndex is not checked here. SeriesCount read before the call may no longer be
        /// current afterwards.
        /// </summary>
        public virtual void RemoveSeries(int seriesIndex) {
            if ((ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RemoveSeries", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // The index is forwarded as an int, and this class raises no event of its own around
            // the call.
            ocx.RemoveSeries(seriesIndex);
        }
        
        /// <summary>
        /// Passes straight to the component; afterwards SeriesCount reads whatever the component
        /// then reports.
        /// </summary>
        public virtual void RemoveAllSeries() {
            if ((ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RemoveAllSeries", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.RemoveAllSeries();
        }
        
        /// <summary>
        /// aColor is a raw uint colour, not a System.Drawing.Color. To test a Color c, pass
        /// (uint)ColorTranslator.ToOle(c); for Color.Red that is 255 (0x000000FF, red in the low
        /// byte).
        /// </summary>
        public virtual bool IsFreeSeriesColor(uint aColor, bool checkBackgroundColor) {
            if ((ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("IsFreeSeriesColor", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Both arguments go to the component unchanged, and its bool answer is returned as is.
            return ocx.IsFreeSeriesColor(aColor, checkBackgroundColor);
        }
        
        /// <summary>
        /// destAxis is passed through unchanged, and the returned series object comes back as the
        /// component gives it.
        /// </summary>
        public virtual TeeChart.ISeries GetLabelsSeries(TeeChart.EAxisType destAxis) {
            if ((ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetLabelsSeries", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.GetLabelsSeries(destAxis);
        }
        
        /// <summary>
        /// The component returns a raw uint colour, which GetColorFromOleColor turns into a Color;
        /// for example 0x000000FF becomes R=255, G=0, B=0. IsFreeSeriesColor takes the raw form, so
        /// a result of this method has to be converted back before passing it there.
        /// </summary>
        public virtual System.Drawing.Color GetFreeSeriesColor(bool checkBackgroundColor) {
            if ((ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetFreeSeriesColor", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // The raw value is converted only here. IsFreeSeriesColor and the contour-level event
            // argument keep the uint form.
            return GetColorFromOleColor(ocx.GetFreeSeriesColor(checkBackgroundColor));
        }
        
        /// <summary>
        /// dateTimeStep is passed through, and the double comes back from the component unchanged.
        /// </summary>
        public virtual double GetDateTimeStep(TeeChart.EDateTimeStep dateTimeStep) {
            if ((ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetDateTimeStep", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.GetDateTimeStep(dateTimeStep);
        }
        
        /// <summary>
        /// Both indices are passed through without a check here, including the case where series1
        /// equals series2.
        /// </summary>
        public virtual void ExchangeSeries(int series1, int series2) {
            if ((ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ExchangeSeries", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Passing the same index twice still makes the call to the component.
            ocx.ExchangeSeries(series1, series2);
        }
        
        /// <summary>
        /// All five ints go to the component exactly as given.
        /// </summary>
        public virtual void Draw(int dC, int left, int top, int right, int bottom) {
            if ((ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Draw", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // The five ints go to the component in parameter-list order; this class does no
            // drawing of its own.
            ocx.Draw(dC, left, top, right, bottom);
        }
        
        /// <summary>
        /// Returns the component's int unchanged; sourceSeriesIndex is not checked here.
        /// </summary>
        public virtual int CloneSeries(int sourceSeriesIndex) {
            if ((ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CloneSeries", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // The int returned is the component's answer, passed back unchanged.
            return ocx.CloneSeries(sourceSeriesIndex);
        }
        
        /// <summary>
        /// Both arguments are passed through unchanged.
        /// </summary>
        public virtual void ChangeSeriesType(int seriesIndex, TeeChart.ESeriesClass newSeriesType) {
            if ((ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ChangeSeriesType", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.ChangeSeriesType(seriesIndex, newSeriesType);
        }
        
        /// <summary>
        /// Returns the component's int unchanged; SeriesCount reflects the addition only as the
        /// component reports it.
        /// </summary>
        public virtual int AddSeries(TeeChart.ESeriesClass seriesClass) {
            if ((ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AddSeries", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // The example program uses the returned int as the argument to Series.
            return ocx.AddSeries(seriesClass);
        }
        
        /// <summary>
        /// Also the target of the delegate registered in the constructor, so the host's about
        /// action throws the same exception while ocx is null.
        /// </summary>
        public virtual void AboutBox() {
            if ((ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AboutBox", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.AboutBox();
        }
        
        /// <summary>
        /// The name is kept as the component's accessor name. Like Series it takes seriesIndex
        /// unchecked and returns the component's object.
        /// </summary>
        public virtual TeeChart.ISeries get_aSeries(int seriesIndex) {
            if ((ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("get_aSeries", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Routes through ocx.get_aSeries, a separate member from ocx.Series.
            return ocx.get_aSeries(seriesIndex);
        }
        
        /// <summary>
        /// Called by AxHost once the component is running, after AttachInterfaces has set ocx. The
        /// multicaster must be built before the cookie, because the cookie hands it to the
        /// component as the receiver for ITChartEvents calls. Any failure here is absorbed.
        /// Handlers can still be added to the events below, but nothing connects them to the
        /// component until CreateSink runs again and succeeds.
        /// </summary>
        protected override void CreateSink() {
            // Create a new Sink to handle the events for the control.
            try {
                // Built with this control and kept in a field, so it stays referenced for as long
                // as the connection held in cookie is open.
                this.eventMulticaster = new AxTChartEventMulticaster(this);
                // Connects to the component's connection point for ITChartEvents through ocx. If
                // ocx is null or the component offers no such connection point, the constructor
                // throws, the catch below absorbs it, and cookie keeps whatever value it had
                // before.
                this.cookie = new AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(TeeChart.ITChartEvents));
            }
            catch (System.Exception ) {
            }
        }

        /// <summary>
        /// Called by AxHost while the component is being taken down. It undoes the connection made
        /// in CreateSink, so the component stops calling into eventMulticaster. If CreateSink never
        /// set cookie, the call fails and the exception is absorbed, so teardown always carries on.
        /// </summary>
        protected override void DetachSink() {
            // Disconnect the Sink that was handling the events raised by the control.
            try {
                // If CreateSink failed after an earlier success, cookie still holds the earlier
                // connection, and that one is what gets disconnected.
                this.cookie.Disconnect();
            }
            catch (System.Exception ) {
            }
        }
        
        /// <summary>
        /// Called by AxHost after the component has been created, and the only place ocx is
        /// assigned. If GetOcx returns an object that does not implement ITChart, the cast throws
        /// and the exception is absorbed. ocx then stays null, and every property and method below
        /// throws InvalidActiveXStateException.
        /// </summary>
        protected override void AttachInterfaces() {
            // Attach interfaces to the underlying ActiveX control.
            try {
                // CreateSink reads ocx to open the event connection, so it depends on this
                // assignment having succeeded first.
                this.ocx = ((TeeChart.ITChart)(this.GetOcx()));
            }
            catch (System.Exception ) {
            }
        }

        /// <summary>
        /// Forwards to the OnKeyUp handlers with the given sender and arguments, in the order the
        /// handlers were added, and does nothing when none are attached. Unlike add and remove, it
        /// takes no lock.
        /// </summary>
        internal void RaiseOnOnKeyUp(object sender, ITChartEvents_OnKeyUpEvent e) {
            // The null test is the only guard. With no handlers the callback ends here, and the
            // object built by the multicaster is dropped.
            if ((this._ITChartEvents_OnKeyUpEvent != null)) {
                // Handlers run synchronously on the thread that called into the sink, and this
                // method returns only after the last one returns.
                this._ITChartEvents_OnKeyUpEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards to the OnKeyDown handlers; it does nothing when the list is null.
        /// </summary>
        internal void RaiseOnOnKeyDown(object sender, ITChartEvents_OnKeyDownEvent e) {
            if ((this._ITChartEvents_OnKeyDownEvent != null)) {
                // A handler that throws stops the handlers after it from running. The exception
                // leaves this method into the multicaster and back towards the component.
                this._ITChartEvents_OnKeyDownEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards to the OnBeforePrint handlers with the EventArgs it was given.
        /// </summary>
        internal void RaiseOnOnBeforePrint(object sender, System.EventArgs e) {
            if ((this._ITChartEvents_OnBeforePrintEvent != null)) {
                // sender is passed through as given; the multicaster always supplies the parent
                // AxTChart, not itself.
                this._ITChartEvents_OnBeforePrintEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards to the OnNearestToolChange handlers; it does nothing when none are attached.
        /// </summary>
        internal void RaiseOnOnNearestToolChange(object sender, System.EventArgs e) {
            if ((this._ITChartEvents_OnNearestToolChangeEvent != null)) {
                // e is a new EventArgs from the multicaster each time, so handlers cannot rely on
                // reference equality with an earlier call's argument.
                this._ITChartEvents_OnNearestToolChangeEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnGaugeChange handlers unchanged.
        /// </summary>
        internal void RaiseOnOnGaugeChange(object sender, ITChartEvents_OnGaugeChangeEvent e) {
            if ((this._ITChartEvents_OnGaugeChangeEvent != null)) {
                // The same e object goes to every handler in turn, so a field one handler writes
                // is what the next one reads.
                this._ITChartEvents_OnGaugeChangeEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnCompressFunctionGetDate handlers unchanged.
        /// </summary>
        internal void RaiseOnOnCompressFunctionGetDate(object sender, ITChartEvents_OnCompressFunctionGetDateEvent e) {
            if ((this._ITChartEvents_OnCompressFunctionGetDateEvent != null)) {
                // No copy of e is made between handlers, and no handler gets a private version.
                this._ITChartEvents_OnCompressFunctionGetDateEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnFunctionCalculate handlers unchanged.
        /// </summary>
        internal void RaiseOnOnFunctionCalculate(object sender, ITChartEvents_OnFunctionCalculateEvent e) {
            if ((this._ITChartEvents_OnFunctionCalculateEvent != null)) {
                // Handlers are invoked as one multicast call, with no per-handler try block.
                this._ITChartEvents_OnFunctionCalculateEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnGanttToolResizeBar handlers unchanged.
        /// </summary>
        internal void RaiseOnOnGanttToolResizeBar(object sender, ITChartEvents_OnGanttToolResizeBarEvent e) {
            if ((this._ITChartEvents_OnGanttToolResizeBarEvent != null)) {
                // Nothing here marshals to the UI thread; handlers run on whichever thread the
                // component called the sink from.
                this._ITChartEvents_OnGanttToolResizeBarEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnGanttToolDragBar handlers unchanged.
        /// </summary>
        internal void RaiseOnOnGanttToolDragBar(object sender, ITChartEvents_OnGanttToolDragBarEvent e) {
            if ((this._ITChartEvents_OnGanttToolDragBarEvent != null)) {
                // This method returns nothing, so no handler result can reach the component
                // through it.
                this._ITChartEvents_OnGanttToolDragBarEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnSeriesAnimationToolStep handlers unchanged.
        /// </summary>
        internal void RaiseOnOnSeriesAnimationToolStep(object sender, ITChartEvents_OnSeriesAnimationToolStepEvent e) {
            if ((this._ITChartEvents_OnSeriesAnimationToolStepEvent != null)) {
                // Handlers run in the order they were added to OnSeriesAnimationToolStep.
                this._ITChartEvents_OnSeriesAnimationToolStepEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnSeriesContourBeforeDrawLevel handlers unchanged.
        /// </summary>
        internal void RaiseOnOnSeriesContourBeforeDrawLevel(object sender, ITChartEvents_OnSeriesContourBeforeDrawLevelEvent e) {
            if ((this._ITChartEvents_OnSeriesContourBeforeDrawLevelEvent != null)) {
                // Internal, so outside the assembly only the component's callback, through the
                // multicaster, can start this raise.
                this._ITChartEvents_OnSeriesContourBeforeDrawLevelEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnMouseLeaveSeries handlers unchanged.
        /// </summary>
        internal void RaiseOnOnMouseLeaveSeries(object sender, ITChartEvents_OnMouseLeaveSeriesEvent e) {
            if ((this._ITChartEvents_OnMouseLeaveSeriesEvent != null)) {
                // A handler that removes itself during this call still finishes, and it is skipped
                // from the next raise on.
                this._ITChartEvents_OnMouseLeaveSeriesEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnMouseEnterSeries handlers unchanged.
        /// </summary>
        internal void RaiseOnOnMouseEnterSeries(object sender, ITChartEvents_OnMouseEnterSeriesEvent e) {
            if ((this._ITChartEvents_OnMouseEnterSeriesEvent != null)) {
                // An exception from a handler ends the raise here, and later enter handlers do not
                // run for this callback.
                this._ITChartEvents_OnMouseEnterSeriesEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnSeriesBeforeAdd handlers unchanged.
        /// </summary>
        internal void RaiseOnOnSeriesBeforeAdd(object sender, ITChartEvents_OnSeriesBeforeAddEvent e) {
            if ((this._ITChartEvents_OnSeriesBeforeAddEvent != null)) {
                // The moreValues flag in e is whatever the component passed, unless an earlier
                // handler overwrote it.
                this._ITChartEvents_OnSeriesBeforeAddEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnCalendarSeriesChange handlers unchanged.
        /// </summary>
        internal void RaiseOnOnCalendarSeriesChange(object sender, ITChartEvents_OnCalendarSeriesChangeEvent e) {
            if ((this._ITChartEvents_OnCalendarSeriesChangeEvent != null)) {
                // Runs synchronously, so the multicaster's callback does not return until all
                // handlers have finished.
                this._ITChartEvents_OnCalendarSeriesChangeEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards to the OnDrawLineToolSelectLine handlers.
        /// </summary>
        internal void RaiseOnOnDrawLineToolSelectLine(object sender, System.EventArgs e) {
            if ((this._ITChartEvents_OnDrawLineToolSelectLineEvent != null)) {
                // The EventArgs carries no data; handlers have only sender to go on.
                this._ITChartEvents_OnDrawLineToolSelectLineEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards to the OnDrawLineToolDraggedLine handlers.
        /// </summary>
        internal void RaiseOnOnDrawLineToolDraggedLine(object sender, System.EventArgs e) {
            if ((this._ITChartEvents_OnDrawLineToolDraggedLineEvent != null)) {
                // As with every parameterless raise, sender is the parent AxTChart and e is a
                // fresh EventArgs.
                this._ITChartEvents_OnDrawLineToolDraggedLineEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards to the OnDrawLineToolNewLine handlers.
        /// </summary>
        internal void RaiseOnOnDrawLineToolNewLine(object sender, System.EventArgs e) {
            if ((this._ITChartEvents_OnDrawLineToolNewLineEvent != null)) {
                // Handlers of the other draw-line events are not run here.
                this._ITChartEvents_OnDrawLineToolNewLineEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards to the OnDrawLineToolLineDrag handlers.
        /// </summary>
        internal void RaiseOnOnDrawLineToolLineDrag(object sender, System.EventArgs e) {
            if ((this._ITChartEvents_OnDrawLineToolLineDragEvent != null)) {
                // Invoking runs each handler on the calling thread, one after another.
                this._ITChartEvents_OnDrawLineToolLineDragEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnCursorToolChange handlers unchanged.
        /// </summary>
        internal void RaiseOnOnCursorToolChange(object sender, ITChartEvents_OnCursorToolChangeEvent e) {
            if ((this._ITChartEvents_OnCursorToolChangeEvent != null)) {
                // All seven values reach handlers through the single e object; none are passed as
                // separate parameters.
                this._ITChartEvents_OnCursorToolChangeEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnMarkTipToolGetText handlers; every handler in the list receives the
        /// same e object.
        /// </summary>
        internal void RaiseOnOnMarkTipToolGetText(object sender, ITChartEvents_OnMarkTipToolGetTextEvent e) {
            if ((this._ITChartEvents_OnMarkTipToolGetTextEvent != null)) {
                // A handler that assigns e.text changes only this object; the multicaster's own
                // text parameter is not touched.
                this._ITChartEvents_OnMarkTipToolGetTextEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnSeriesAfterDrawValues handlers unchanged.
        /// </summary>
        internal void RaiseOnOnSeriesAfterDrawValues(object sender, ITChartEvents_OnSeriesAfterDrawValuesEvent e) {
            if ((this._ITChartEvents_OnSeriesAfterDrawValuesEvent != null)) {
                // Returns after the last handler; nothing is raised for the before-draw list.
                this._ITChartEvents_OnSeriesAfterDrawValuesEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnSeriesBeforeDrawValues handlers unchanged.
        /// </summary>
        internal void RaiseOnOnSeriesBeforeDrawValues(object sender, ITChartEvents_OnSeriesBeforeDrawValuesEvent e) {
            if ((this._ITChartEvents_OnSeriesBeforeDrawValuesEvent != null)) {
                // The series index in e is exactly what the component passed.
                this._ITChartEvents_OnSeriesBeforeDrawValuesEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards to the OnBeforeDrawChart handlers.
        /// </summary>
        internal void RaiseOnOnBeforeDrawChart(object sender, System.EventArgs e) {
            if ((this._ITChartEvents_OnBeforeDrawChartEvent != null)) {
                // A handler that throws prevents the handlers after it from running for this
                // callback.
                this._ITChartEvents_OnBeforeDrawChartEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnGetSeriesContourLevel handlers; every handler in the list receives
        /// the same e object.
        /// </summary>
        internal void RaiseOnOnGetSeriesContourLevel(object sender, ITChartEvents_OnGetSeriesContourLevelEvent e) {
            if ((this._ITChartEvents_OnGetSeriesContourLevelEvent != null)) {
                // Each handler reads e.color as the raw uint; conversion to a Color is left to
                // handler code.
                this._ITChartEvents_OnGetSeriesContourLevelEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnGetSeriesPointerStyle handlers; every handler in the list receives
        /// the same e object.
        /// </summary>
        internal void RaiseOnOnGetSeriesPointerStyle(object sender, ITChartEvents_OnGetSeriesPointerStyleEvent e) {
            if ((this._ITChartEvents_OnGetSeriesPointerStyleEvent != null)) {
                // e.style can be rewritten by one handler and read by the next, since they share
                // e.
                this._ITChartEvents_OnGetSeriesPointerStyleEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnGetSeriesMark handlers; every handler in the list receives the same
        /// e object.
        /// </summary>
        internal void RaiseOnOnGetSeriesMark(object sender, ITChartEvents_OnGetSeriesMarkEvent e) {
            if ((this._ITChartEvents_OnGetSeriesMarkEvent != null)) {
                // Handlers run in the order they were added, and each sees any markText assigned
                // before it.
                this._ITChartEvents_OnGetSeriesMarkEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards to the OnTimer handlers.
        /// </summary>
        internal void RaiseOnOnTimer(object sender, System.EventArgs e) {
            if ((this._ITChartEvents_OnTimerEvent != null)) {
                // Runs once per timer callback from the component; this class keeps no count of
                // ticks.
                this._ITChartEvents_OnTimerEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnDatabaseRecord handlers unchanged.
        /// </summary>
        internal void RaiseOnOnDatabaseRecord(object sender, ITChartEvents_OnDatabaseRecordEvent e) {
            if ((this._ITChartEvents_OnDatabaseRecordEvent != null)) {
                // e.stop starts as the component's value and may be changed by earlier handlers
                // before later ones read it.
                this._ITChartEvents_OnDatabaseRecordEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnGetLegendText handlers; every handler in the list receives the same
        /// e object.
        /// </summary>
        internal void RaiseOnOnGetLegendText(object sender, ITChartEvents_OnGetLegendTextEvent e) {
            if ((this._ITChartEvents_OnGetLegendTextEvent != null)) {
                // All handlers share e, so the last handler to assign legendText decides what e
                // holds when this method returns.
                this._ITChartEvents_OnGetLegendTextEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnGetLegendPos handlers; every handler in the list receives the same e
        /// object.
        /// </summary>
        internal void RaiseOnOnGetLegendPos(object sender, ITChartEvents_OnGetLegendPosEvent e) {
            if ((this._ITChartEvents_OnGetLegendPosEvent != null)) {
                // x, y and xColor in e can each be rewritten by a handler for the ones that
                // follow.
                this._ITChartEvents_OnGetLegendPosEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnAllowScroll handlers; every handler in the list receives the same e
        /// object.
        /// </summary>
        internal void RaiseOnOnAllowScroll(object sender, ITChartEvents_OnAllowScrollEvent e) {
            if ((this._ITChartEvents_OnAllowScrollEvent != null)) {
                // A handler reading allowScroll sees any value an earlier handler wrote.
                this._ITChartEvents_OnAllowScrollEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards to the OnZoom handlers.
        /// </summary>
        internal void RaiseOnOnZoom(object sender, System.EventArgs e) {
            if ((this._ITChartEvents_OnZoomEvent != null)) {
                // Runs on the component's calling thread; UI updates made from a handler rely on
                // that being the form's thread.
                this._ITChartEvents_OnZoomEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards to the OnUndoZoom handlers.
        /// </summary>
        internal void RaiseOnOnUndoZoom(object sender, System.EventArgs e) {
            if ((this._ITChartEvents_OnUndoZoomEvent != null)) {
                // The OnZoom list is not run here; undo-zoom has its own handlers.
                this._ITChartEvents_OnUndoZoomEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards to the OnStartDrag handlers.
        /// </summary>
        internal void RaiseOnOnStartDrag(object sender, System.EventArgs e) {
            if ((this._ITChartEvents_OnStartDragEvent != null)) {
                // Handlers get no position or source; OnEndDrag is the event that carries those.
                this._ITChartEvents_OnStartDragEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards to the OnScroll handlers.
        /// </summary>
        internal void RaiseOnOnScroll(object sender, System.EventArgs e) {
            if ((this._ITChartEvents_OnScrollEvent != null)) {
                // Only the OnScroll list is invoked; OnAllowScroll handlers are not.
                this._ITChartEvents_OnScrollEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards to the OnResize handlers; the inherited Control.Resize event is not raised
        /// here.
        /// </summary>
        internal void RaiseOnOnResize(object sender, System.EventArgs e) {
            if ((this._ITChartEvents_OnResizeEvent != null)) {
                // A handler that throws stops later resize handlers, and the exception leaves
                // through the multicaster.
                this._ITChartEvents_OnResizeEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards to the OnPageChange handlers.
        /// </summary>
        internal void RaiseOnOnPageChange(object sender, System.EventArgs e) {
            if ((this._ITChartEvents_OnPageChangeEvent != null)) {
                // Runs handlers synchronously and returns after the last one.
                this._ITChartEvents_OnPageChangeEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnMouseUp handlers; the inherited Control.MouseUp event is not raised
        /// here.
        /// </summary>
        internal void RaiseOnOnMouseUp(object sender, ITChartEvents_OnMouseUpEvent e) {
            if ((this._ITChartEvents_OnMouseUpEvent != null)) {
                // e holds the component's button enum, not a System.Windows.Forms.MouseButtons
                // value.
                this._ITChartEvents_OnMouseUpEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnMouseMove handlers; the inherited Control.MouseMove event is not
        /// raised here.
        /// </summary>
        internal void RaiseOnOnMouseMove(object sender, ITChartEvents_OnMouseMoveEvent e) {
            if ((this._ITChartEvents_OnMouseMoveEvent != null)) {
                // With many mouse-move callbacks, every attached handler runs for each one, in the
                // order they were added.
                this._ITChartEvents_OnMouseMoveEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnMouseDown handlers; the inherited Control.MouseDown event is not
        /// raised here.
        /// </summary>
        internal void RaiseOnOnMouseDown(object sender, ITChartEvents_OnMouseDownEvent e) {
            if ((this._ITChartEvents_OnMouseDownEvent != null)) {
                // e carries the same fields as in RaiseOnOnMouseUp, in its own type.
                this._ITChartEvents_OnMouseDownEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnGetNextAxisLabel handlers; every handler in the list receives the
        /// same e object.
        /// </summary>
        internal void RaiseOnOnGetNextAxisLabel(object sender, ITChartEvents_OnGetNextAxisLabelEvent e) {
            if ((this._ITChartEvents_OnGetNextAxisLabelEvent != null)) {
                // A handler can set e.stop; handlers after it read the new value.
                this._ITChartEvents_OnGetNextAxisLabelEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnGetLegendRect handlers; every handler in the list receives the same
        /// e object.
        /// </summary>
        internal void RaiseOnOnGetLegendRect(object sender, ITChartEvents_OnGetLegendRectEvent e) {
            if ((this._ITChartEvents_OnGetLegendRectEvent != null)) {
                // Later handlers see edges written by earlier ones, since e is shared.
                this._ITChartEvents_OnGetLegendRectEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnGetAxisLabel handlers; every handler in the list receives the same e
        /// object.
        /// </summary>
        internal void RaiseOnOnGetAxisLabel(object sender, ITChartEvents_OnGetAxisLabelEvent e) {
            if ((this._ITChartEvents_OnGetAxisLabelEvent != null)) {
                // e.labelText at any point is the last string a handler assigned, or the
                // component's original if none did.
                this._ITChartEvents_OnGetAxisLabelEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards to the OnExit handlers.
        /// </summary>
        internal void RaiseOnOnExit(object sender, System.EventArgs e) {
            if ((this._ITChartEvents_OnExitEvent != null)) {
                // Parameterless, with sender as the AxTChart.
                this._ITChartEvents_OnExitEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards to the OnEnter handlers; the inherited Control.Enter event is not raised here.
        /// </summary>
        internal void RaiseOnOnEnter(object sender, System.EventArgs e) {
            if ((this._ITChartEvents_OnEnterEvent != null)) {
                // Only the OnEnter list runs; OnExit handlers are not invoked here.
                this._ITChartEvents_OnEnterEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnEndDrag handlers unchanged.
        /// </summary>
        internal void RaiseOnOnEndDrag(object sender, ITChartEvents_OnEndDragEvent e) {
            if ((this._ITChartEvents_OnEndDragEvent != null)) {
                // e.target is whatever object the component passed, possibly null; it is not
                // checked here.
                this._ITChartEvents_OnEndDragEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnDragOver handlers unchanged.
        /// </summary>
        internal void RaiseOnOnDragOver(object sender, ITChartEvents_OnDragOverEvent e) {
            if ((this._ITChartEvents_OnDragOverEvent != null)) {
                // Handlers run in order and can each change e.accept for the next.
                this._ITChartEvents_OnDragOverEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnDragDrop handlers unchanged.
        /// </summary>
        internal void RaiseOnOnDragDrop(object sender, ITChartEvents_OnDragDropEvent e) {
            if ((this._ITChartEvents_OnDragDropEvent != null)) {
                // e.source comes through unchecked, like e.target in the end-drag raise.
                this._ITChartEvents_OnDragDropEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards to the OnDblClick handlers; the inherited Control.DoubleClick event is not
        /// raised here.
        /// </summary>
        internal void RaiseOnOnDblClick(object sender, System.EventArgs e) {
            if ((this._ITChartEvents_OnDblClickEvent != null)) {
                // Only the OnDblClick list runs; OnClick handlers are not invoked here.
                this._ITChartEvents_OnDblClickEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnClickSeries handlers unchanged.
        /// </summary>
        internal void RaiseOnOnClickSeries(object sender, ITChartEvents_OnClickSeriesEvent e) {
            if ((this._ITChartEvents_OnClickSeriesEvent != null)) {
                // Six values reach handlers through e, and none is validated here.
                this._ITChartEvents_OnClickSeriesEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnClickLegend handlers unchanged.
        /// </summary>
        internal void RaiseOnOnClickLegend(object sender, ITChartEvents_OnClickLegendEvent e) {
            if ((this._ITChartEvents_OnClickLegendEvent != null)) {
                // Handlers of OnClickBackground and OnClickSeries are not run here; each click
                // kind has its own raise.
                this._ITChartEvents_OnClickLegendEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnClickBackground handlers unchanged.
        /// </summary>
        internal void RaiseOnOnClickBackground(object sender, ITChartEvents_OnClickBackgroundEvent e) {
            if ((this._ITChartEvents_OnClickBackgroundEvent != null)) {
                // Runs the background-click handlers in the order they were added.
                this._ITChartEvents_OnClickBackgroundEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards e to the OnClickAxis handlers unchanged.
        /// </summary>
        internal void RaiseOnOnClickAxis(object sender, ITChartEvents_OnClickAxisEvent e) {
            if ((this._ITChartEvents_OnClickAxisEvent != null)) {
                // e.axis is a plain int as the component passed it.
                this._ITChartEvents_OnClickAxisEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards to the OnClick handlers; the inherited Control.Click event is not raised here.
        /// </summary>
        internal void RaiseOnOnClick(object sender, System.EventArgs e) {
            if ((this._ITChartEvents_OnClickEvent != null)) {
                // The EventArgs is new for each callback and carries no data.
                this._ITChartEvents_OnClickEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards to the OnBeforeDrawAxes handlers.
        /// </summary>
        internal void RaiseOnOnBeforeDrawAxes(object sender, System.EventArgs e) {
            if ((this._ITChartEvents_OnBeforeDrawAxesEvent != null)) {
                // A handler that throws stops the remaining before-draw-axes handlers.
                this._ITChartEvents_OnBeforeDrawAxesEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards to the OnBeforeDrawSeries handlers.
        /// </summary>
        internal void RaiseOnOnBeforeDrawSeries(object sender, System.EventArgs e) {
            if ((this._ITChartEvents_OnBeforeDrawSeriesEvent != null)) {
                // Runs synchronously on the component's calling thread.
                this._ITChartEvents_OnBeforeDrawSeriesEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Forwards to the OnAfterDraw handlers, the class's default event.
        /// </summary>
        internal void RaiseOnOnAfterDraw(object sender, System.EventArgs e) {
            if ((this._ITChartEvents_OnAfterDrawEvent != null)) {
                // The last raise method here. Like all the others it is internal and is reached
                // only through AxTChartEventMulticaster.
                this._ITChartEvents_OnAfterDrawEvent(sender, e);
            }
        }
    }
}

namespace AxTeeChart {

    #region EVENT_DELEGATES

    /// <summary>
    /// Signature every OnKeyUp handler must match. sender is typed object, though the multicaster
    /// always supplies the AxTChart.
    /// </summary>
    public delegate void ITChartEvents_OnKeyUpEventHandler(object sender, ITChartEvents_OnKeyUpEvent e);

    /// <summary>
    /// Carries the two values of one key-up callback as public fields. The multicaster builds a new
    /// instance per callback and hands that one instance to every handler.
    /// </summary>
    public class ITChartEvents_OnKeyUpEvent {
        
        /// <summary>
        /// The key code as an int from the component, not converted to System.Windows.Forms.Keys.
        /// </summary>
        public int keyCode;
        
        /// <summary>
        /// Shift state in the type library's EShiftState, not Windows Forms modifier keys.
        /// </summary>
        public TeeChart.EShiftState shift;
        
        /// <summary>
        /// Stores both arguments as given; no range check is made on keyCode.
        /// </summary>
        public ITChartEvents_OnKeyUpEvent(int keyCode, TeeChart.EShiftState shift) {
            this.keyCode = keyCode;
            this.shift = shift;
        }
    }
    
    /// <summary>
    /// Same shape as the key-up delegate but bound to its own argument type, so one handler method
    /// cannot serve both events.
    /// </summary>
    public delegate void ITChartEvents_OnKeyDownEventHandler(object sender, ITChartEvents_OnKeyDownEvent e);

    /// <summary>
    /// Key-down counterpart of ITChartEvents_OnKeyUpEvent, with the same two fields.
    /// </summary>
    public class ITChartEvents_OnKeyDownEvent {
        
        public int keyCode;
        
        public TeeChart.EShiftState shift;
        
        /// <summary>
        /// Copies keyCode and shift into the fields of the same names.
        /// </summary>
        public ITChartEvents_OnKeyDownEvent(int keyCode, TeeChart.EShiftState shift) {
            this.keyCode = keyCode;
            this.shift = shift;
        }
    }
    
    /// <summary>
    /// Delegate for OnGaugeChange. The handler's second parameter is the class below, not an
    /// EventArgs.
    /// </summary>
    public delegate void ITChartEvents_OnGaugeChangeEventHandler(object sender, ITChartEvents_OnGaugeChangeEvent e);

    /// <summary>
    /// Not derived from System.EventArgs. It is a plain class with public fields for the series
    /// index and the double value.
    /// </summary>
    public class ITChartEvents_OnGaugeChangeEvent {
        
        public int seriesIndex;
        
        public double value;
        
        /// <summary>
        /// Stores the index and the value unchanged.
        /// </summary>
        public ITChartEvents_OnGaugeChangeEvent(int seriesIndex, double value) {
            this.seriesIndex = seriesIndex;
            this.value = value;
        }
    }
    
    /// <summary>
    /// Delegate for OnCompressFunctionGetDate, taking sender and the argument class below.
    /// </summary>
    public delegate void ITChartEvents_OnCompressFunctionGetDateEventHandler(object sender, ITChartEvents_OnCompressFunctionGetDateEvent e);

    /// <summary>
    /// Holds one callback's function index, value and date, the last two as doubles.
    /// </summary>
    public class ITChartEvents_OnCompressFunctionGetDateEvent {
        
        public int functionIndex;
        
        public double value;
        
        /// <summary>
        /// The date is a double as the component supplies it; no conversion to DateTime is made
        /// here.
        /// </summary>
        public double date;
        
        /// <summary>
        /// Assigns the three fields in parameter order.
        /// </summary>
        public ITChartEvents_OnCompressFunctionGetDateEvent(int functionIndex, double value, double date) {
            this.functionIndex = functionIndex;
            this.value = value;
            this.date = date;
        }
    }
    
    /// <summary>
    /// Delegate for OnFunctionCalculate, taking sender and the argument class below.
    /// </summary>
    public delegate void ITChartEvents_OnFunctionCalculateEventHandler(object sender, ITChartEvents_OnFunctionCalculateEvent e);

    /// <summary>
    /// Holds the series index and x, y as doubles for one function-calculate callback.
    /// </summary>
    public class ITChartEvents_OnFunctionCalculateEvent {
        
        public int seriesIndex;
        
        public double x;
        
        public double y;
        
        /// <summary>
        /// Stores the three values as given.
        /// </summary>
        public ITChartEvents_OnFunctionCalculateEvent(int seriesIndex, double x, double y) {
            this.seriesIndex = seriesIndex;
            this.x = x;
            this.y = y;
        }
    }
    
    /// <summary>
    /// Delegate for OnGanttToolResizeBar.
    /// </summary>
    public delegate void ITChartEvents_OnGanttToolResizeBarEventHandler(object sender, ITChartEvents_OnGanttToolResizeBarEvent e);

    /// <summary>
    /// Four values per resize callback: two int indices, and the start and end as doubles.
    /// </summary>
    public class ITChartEvents_OnGanttToolResizeBarEvent {
        
        public int toolIndex;
        
        public int valueIndex;
        
        public double startValue;
        
        public double endValue;
        
        /// <summary>
        /// Stores the values unchanged; nothing checks that startValue is below endValue.
        /// </summary>
        public ITChartEvents_OnGanttToolResizeBarEvent(int toolIndex, int valueIndex, double startValue, double endValue) {
            this.toolIndex = toolIndex;
            this.valueIndex = valueIndex;
            this.startValue = startValue;
            this.endValue = endValue;
        }
    }
    
    /// <summary>
    /// Delegate for OnGanttToolDragBar, distinct from the resize delegate.
    /// </summary>
    public delegate void ITChartEvents_OnGanttToolDragBarEventHandler(object sender, ITChartEvents_OnGanttToolDragBarEvent e);

    /// <summary>
    /// Carries only the two indices; unlike the resize argument, there are no start or end values.
    /// </summary>
    public class ITChartEvents_OnGanttToolDragBarEvent {
        
        public int toolIndex;
        
        public int valueIndex;
        
        /// <summary>
        /// Stores both indices.
        /// </summary>
        public ITChartEvents_OnGanttToolDragBarEvent(int toolIndex, int valueIndex) {
            this.toolIndex = toolIndex;
            this.valueIndex = valueIndex;
        }
    }
    
    /// <summary>
    /// Delegate for OnSeriesAnimationToolStep.
    /// </summary>
    public delegate void ITChartEvents_OnSeriesAnimationToolStepEventHandler(object sender, ITChartEvents_OnSeriesAnimationToolStepEvent e);

    /// <summary>
    /// Tool index and step number for one animation-step callback.
    /// </summary>
    public class ITChartEvents_OnSeriesAnimationToolStepEvent {
        
        public int toolIndex;
        
        public int step;
        
        /// <summary>
        /// Stores both ints unchanged.
        /// </summary>
        public ITChartEvents_OnSeriesAnimationToolStepEvent(int toolIndex, int step) {
            this.toolIndex = toolIndex;
            this.step = step;
        }
    }
    
    /// <summary>
    /// Delegate for OnSeriesContourBeforeDrawLevel.
    /// </summary>
    public delegate void ITChartEvents_OnSeriesContourBeforeDrawLevelEventHandler(object sender, ITChartEvents_OnSeriesContourBeforeDrawLevelEvent e);

    /// <summary>
    /// Series index and level index, both ints.
    /// </summary>
    public class ITChartEvents_OnSeriesContourBeforeDrawLevelEvent {
        
        public int seriesIndex;
        
        public int levelIndex;
        
        /// <summary>
        /// Stores both indices as given.
        /// </summary>
        public ITChartEvents_OnSeriesContourBeforeDrawLevelEvent(int seriesIndex, int levelIndex) {
            this.seriesIndex = seriesIndex;
            this.levelIndex = levelIndex;
        }
    }
    
    /// <summary>
    /// Delegate for OnMouseLeaveSeries. Enter and leave each have their own delegate and argument
    /// type.
    /// </summary>
    public delegate void ITChartEvents_OnMouseLeaveSeriesEventHandler(object sender, ITChartEvents_OnMouseLeaveSeriesEvent e);

    /// <summary>
    /// A one-field class carrying the series index, separate from the enter class so handlers
    /// cannot be mixed up.
    /// </summary>
    public class ITChartEvents_OnMouseLeaveSeriesEvent {
        
        public int seriesIndex;
        
        /// <summary>
        /// Stores the index unchanged.
        /// </summary>
        public ITChartEvents_OnMouseLeaveSeriesEvent(int seriesIndex) {
            this.seriesIndex = seriesIndex;
        }
    }
    
    /// <summary>
    /// Delegate for OnMouseEnterSeries.
    /// </summary>
    public delegate void ITChartEvents_OnMouseEnterSeriesEventHandler(object sender, ITChartEvents_OnMouseEnterSeriesEvent e);

    /// <summary>
    /// A one-field class carrying the series index of the enter callback.
    /// </summary>
    public class ITChartEvents_OnMouseEnterSeriesEvent {
        
        public int seriesIndex;
        
        /// <summary>
        /// Stores the index unchanged.
        /// </summary>
        public ITChartEvents_OnMouseEnterSeriesEvent(int seriesIndex) {
            this.seriesIndex = seriesIndex;
        }
    }
    
    /// <summary>
    /// Delegate for OnSeriesBeforeAdd.
    /// </summary>
    public delegate void ITChartEvents_OnSeriesBeforeAddEventHandler(object sender, ITChartEvents_OnSeriesBeforeAddEvent e);

    /// <summary>
    /// Series index plus the moreValues flag as the component passed it.
    /// </summary>
    public class ITChartEvents_OnSeriesBeforeAddEvent {
        
        public int seriesIndex;
        
        /// <summary>
        /// Handlers can overwrite this flag in the shared object, and later handlers in the same
        /// raise see the change.
        /// </summary>
        public bool moreValues;
        
        /// <summary>
        /// Stores both values as given.
        /// </summary>
        public ITChartEvents_OnSeriesBeforeAddEvent(int seriesIndex, bool moreValues) {
            this.seriesIndex = seriesIndex;
            this.moreValues = moreValues;
        }
    }
    
    /// <summary>
    /// Delegate for OnCalendarSeriesChange.
    /// </summary>
    public delegate void ITChartEvents_OnCalendarSeriesChangeEventHandler(object sender, ITChartEvents_OnCalendarSeriesChangeEvent e);

    /// <summary>
    /// Series index and a double value from one calendar callback.
    /// </summary>
    public class ITChartEvents_OnCalendarSeriesChangeEvent {
        
        public int seriesIndex;
        
        public double value;
        
        /// <summary>
        /// Stores both values unchanged.
        /// </summary>
        public ITChartEvents_OnCalendarSeriesChangeEvent(int seriesIndex, double value) {
            this.seriesIndex = seriesIndex;
            this.value = value;
        }
    }
    
    /// <summary>
    /// Delegate for OnCursorToolChange.
    /// </summary>
    public delegate void ITChartEvents_OnCursorToolChangeEventHandler(object sender, ITChartEvents_OnCursorToolChangeEvent e);

    /// <summary>
    /// Seven values from one cursor-tool callback: tool, series and value indices, x and y as ints,
    /// and xValue and yValue as doubles.
    /// </summary>
    public class ITChartEvents_OnCursorToolChangeEvent {
        
        public int toolIndex;
        
        public int x;
        
        public int y;
        
        public double xValue;
        
        public double yValue;
        
        public int seriesIndex;
        
        public int valueIndex;
        
        /// <summary>
        /// Assigns all seven fields in parameter order; nothing is checked.
        /// </summary>
        public ITChartEvents_OnCursorToolChangeEvent(int toolIndex, int x, int y, double xValue, double yValue, int seriesIndex, int valueIndex) {
            this.toolIndex = toolIndex;
            this.x = x;
            this.y = y;
            this.xValue = xValue;
            this.yValue = yValue;
            this.seriesIndex = seriesIndex;
            this.valueIndex = valueIndex;
        }
    }
    
    /// <summary>
    /// Delegate for OnMarkTipToolGetText.
    /// </summary>
    public delegate void ITChartEvents_OnMarkTipToolGetTextEventHandler(object sender, ITChartEvents_OnMarkTipToolGetTextEvent e);

    /// <summary>
    /// Tool index and a text string. text is stored unchecked, so a null from the component stays
    /// null.
    /// </summary>
    public class ITChartEvents_OnMarkTipToolGetTextEvent {
        
        public int toolIndex;
        
        /// <summary>
        /// A handler may assign a new string here, and every later handler of the same raise reads
        /// the assigned one.
        /// </summary>
        public string text;
        
        /// <summary>
        /// Stores both values as given.
        /// </summary>
        public ITChartEvents_OnMarkTipToolGetTextEvent(int toolIndex, string text) {
            this.toolIndex = toolIndex;
            this.text = text;
        }
    }
    
    /// <summary>
    /// Delegate for OnSeriesAfterDrawValues.
    /// </summary>
    public delegate void ITChartEvents_OnSeriesAfterDrawValuesEventHandler(object sender, ITChartEvents_OnSeriesAfterDrawValuesEvent e);

    /// <summary>
    /// Carries only the series index of the after-draw callback.
    /// </summary>
    public class ITChartEvents_OnSeriesAfterDrawValuesEvent {
        
        public int seriesIndex;
        
        /// <summary>
        /// Stores the index unchanged.
        /// </summary>
        public ITChartEvents_OnSeriesAfterDrawValuesEvent(int seriesIndex) {
            this.seriesIndex = seriesIndex;
        }
    }
    
    /// <summary>
    /// Delegate for OnSeriesBeforeDrawValues, separate from the after-draw delegate.
    /// </summary>
    public delegate void ITChartEvents_OnSeriesBeforeDrawValuesEventHandler(object sender, ITChartEvents_OnSeriesBeforeDrawValuesEvent e);

    /// <summary>
    /// Carries only the series index of the before-draw callback.
    /// </summary>
    public class ITChartEvents_OnSeriesBeforeDrawValuesEvent {
        
        public int seriesIndex;
        
        /// <summary>
        /// Stores the index unchanged.
        /// </summary>
        public ITChartEvents_OnSeriesBeforeDrawValuesEvent(int seriesIndex) {
            this.seriesIndex = seriesIndex;
        }
    }
    
    /// <summary>
    /// Delegate for OnGetSeriesContourLevel.
    /// </summary>
    public delegate void ITChartEvents_OnGetSeriesContourLevelEventHandler(object sender, ITChartEvents_OnGetSeriesContourLevelEvent e);

    /// <summary>
    /// Four values per contour-level callback. The colour stays a raw uint, not a
    /// System.Drawing.Color.
    /// </summary>
    public class ITChartEvents_OnGetSeriesContourLevelEvent {
        
        public int seriesIndex;
        
        public int levelIndex;
        
        public double levelValue;
        
        /// <summary>
        /// To get a Color, call ColorTranslator.FromOle((int)color). A raw 255 gives R=255, G=0,
        /// B=0, the same form GetFreeSeriesColor converts.
        /// </summary>
        public uint color;
        
        /// <summary>
        /// Stores all four values unchanged.
        /// </summary>
        public ITChartEvents_OnGetSeriesContourLevelEvent(int seriesIndex, int levelIndex, double levelValue, uint color) {
            this.seriesIndex = seriesIndex;
            this.levelIndex = levelIndex;
            this.levelValue = levelValue;
            this.color = color;
        }
    }
    
    /// <summary>
    /// Delegate for OnGetSeriesPointerStyle.
    /// </summary>
    public delegate void ITChartEvents_OnGetSeriesPointerStyleEventHandler(object sender, ITChartEvents_OnGetSeriesPointerStyleEvent e);

    /// <summary>
    /// Series index, value index and style, all ints.
    /// </summary>
    public class ITChartEvents_OnGetSeriesPointerStyleEvent {
        
        public int seriesIndex;
        
        public int valueIndex;
        
        /// <summary>
        /// style is a plain int here, not an enum type, and handlers may overwrite it in the shared
        /// object.
        /// </summary>
        public int style;
        
        /// <summary>
        /// Stores the three ints as given.
        /// </summary>
        public ITChartEvents_OnGetSeriesPointerStyleEvent(int seriesIndex, int valueIndex, int style) {
            this.seriesIndex = seriesIndex;
            this.valueIndex = valueIndex;
            this.style = style;
        }
    }
    
    /// <summary>
    /// Delegate for OnGetSeriesMark.
    /// </summary>
    public delegate void ITChartEvents_OnGetSeriesMarkEventHandler(object sender, ITChartEvents_OnGetSeriesMarkEvent e);

    /// <summary>
    /// Series index, value index and the mark text for one callback.
    /// </summary>
    public class ITChartEvents_OnGetSeriesMarkEvent {
        
        public int seriesIndex;
        
        public int valueIndex;
        
        /// <summary>
        /// Shared by all handlers of one raise, so assigning a new string here changes what the
        /// following handlers read.
        /// </summary>
        public string markText;
        
        /// <summary>
        /// Stores the three values unchanged.
        /// </summary>
        public ITChartEvents_OnGetSeriesMarkEvent(int seriesIndex, int valueIndex, string markText) {
            this.seriesIndex = seriesIndex;
            this.valueIndex = valueIndex;
            this.markText = markText;
        }
    }
    
    /// <summary>
    /// Delegate for OnDatabaseRecord.
    /// </summary>
    public delegate void ITChartEvents_OnDatabaseRecordEventHandler(object sender, ITChartEvents_OnDatabaseRecordEvent e);

    /// <summary>
    /// Series index, index and a stop flag for one database-record callback.
    /// </summary>
    public class ITChartEvents_OnDatabaseRecordEvent {
        
        public int seriesIndex;
        
        public int index;
        
        /// <summary>
        /// stop holds the component's value when the object is built, and a handler can overwrite
        /// it for later handlers.
        /// </summary>
        public bool stop;
        
        /// <summary>
        /// Stores the three values as given.
        /// </summary>
        public ITChartEvents_OnDatabaseRecordEvent(int seriesIndex, int index, bool stop) {
            this.seriesIndex = seriesIndex;
            this.index = index;
            this.stop = stop;
        }
    }
    
    /// <summary>
    /// Delegate for OnGetLegendText.
    /// </summary>
    public delegate void ITChartEvents_OnGetLegendTextEventHandler(object sender, ITChartEvents_OnGetLegendTextEvent e);

    /// <summary>
    /// Legend style and index as ints, plus the legend text.
    /// </summary>
    public class ITChartEvents_OnGetLegendTextEvent {
        
        /// <summary>
        /// legendStyle is a plain int here, not an enum.
        /// </summary>
        public int legendStyle;
        
        public int index;
        
        public string legendText;
        
        /// <summary>
        /// Stores the three values unchanged.
        /// </summary>
        public ITChartEvents_OnGetLegendTextEvent(int legendStyle, int index, string legendText) {
            this.legendStyle = legendStyle;
            this.index = index;
            this.legendText = legendText;
        }
    }
    
    /// <summary>
    /// Delegate for OnGetLegendPos.
    /// </summary>
    public delegate void ITChartEvents_OnGetLegendPosEventHandler(object sender, ITChartEvents_OnGetLegendPosEvent e);

    /// <summary>
    /// Four ints from one callback: itemIndex, x, y and xColor.
    /// </summary>
    public class ITChartEvents_OnGetLegendPosEvent {
        
        public int itemIndex;
        
        public int x;
        
        public int y;
        
        /// <summary>
        /// xColor is an int like x and y, stored unconverted.
        /// </summary>
        public int xColor;
        
        /// <summary>
        /// Stores the four ints as given.
        /// </summary>
        public ITChartEvents_OnGetLegendPosEvent(int itemIndex, int x, int y, int xColor) {
            this.itemIndex = itemIndex;
            this.x = x;
            this.y = y;
            this.xColor = xColor;
        }
    }
    
    /// <summary>
    /// Delegate for OnAllowScroll.
    /// </summary>
    public delegate void ITChartEvents_OnAllowScrollEventHandler(object sender, ITChartEvents_OnAllowScrollEvent e);

    /// <summary>
    /// An axis number, minimum and maximum as doubles, and the allowScroll flag.
    /// </summary>
    public class ITChartEvents_OnAllowScrollEvent {
        
        /// <summary>
        /// axis is a plain int, not the TeeChart.EAxisType that GetLabelsSeries takes.
        /// </summary>
        public int axis;
        
        public double aMin;
        
        public double aMax;
        
        /// <summary>
        /// Holds the component's flag as passed, and handlers may overwrite it in the shared
        /// object.
        /// </summary>
        public bool allowScroll;
        
        /// <summary>
        /// Stores the four values without checking aMin against aMax.
        /// </summary>
        public ITChartEvents_OnAllowScrollEvent(int axis, double aMin, double aMax, bool allowScroll) {
            this.axis = axis;
            this.aMin = aMin;
            this.aMax = aMax;
            this.allowScroll = allowScroll;
        }
    }
    
    /// <summary>
    /// Delegate for OnMouseUp, distinct from Windows Forms' MouseEventHandler.
    /// </summary>
    public delegate void ITChartEvents_OnMouseUpEventHandler(object sender, ITChartEvents_OnMouseUpEvent e);

    /// <summary>
    /// Button, shift state and x, y. The fields match the mouse-down class, but the type is
    /// distinct.
    /// </summary>
    public class ITChartEvents_OnMouseUpEvent {
        
        public TeeChart.EMouseButton button;
        
        public TeeChart.EShiftState shift;
        
        /// <summary>
        /// x and y are ints as the component gives them; no conversion to a Point is made.
        /// </summary>
        public int x;
        
        public int y;
        
        /// <summary>
        /// Stores the four values in parameter order.
        /// </summary>
        public ITChartEvents_OnMouseUpEvent(TeeChart.EMouseButton button, TeeChart.EShiftState shift, int x, int y) {
            this.button = button;
            this.shift = shift;
            this.x = x;
            this.y = y;
        }
    }
    
    /// <summary>
    /// Delegate for OnMouseMove.
    /// </summary>
    public delegate void ITChartEvents_OnMouseMoveEventHandler(object sender, ITChartEvents_OnMouseMoveEvent e);

    /// <summary>
    /// Mouse-move carries no button field, only shift state and x, y.
    /// </summary>
    public class ITChartEvents_OnMouseMoveEvent {
        
        public TeeChart.EShiftState shift;
        
        public int x;
        
        public int y;
        
        /// <summary>
        /// Stores the three values unchanged.
        /// </summary>
        public ITChartEvents_OnMouseMoveEvent(TeeChart.EShiftState shift, int x, int y) {
            this.shift = shift;
            this.x = x;
            this.y = y;
        }
    }
    
    /// <summary>
    /// Delegate for OnMouseDown.
    /// </summary>
    public delegate void ITChartEvents_OnMouseDownEventHandler(object sender, ITChartEvents_OnMouseDownEvent e);

    /// <summary>
    /// Same fields as ITChartEvents_OnMouseUpEvent, kept as its own type for the OnMouseDown
    /// delegate.
    /// </summary>
    public class ITChartEvents_OnMouseDownEvent {
        
        public TeeChart.EMouseButton button;
        
        public TeeChart.EShiftState shift;
        
        public int x;
        
        public int y;
        
        /// <summary>
        /// Stores the four values in parameter order.
        /// </summary>
        public ITChartEvents_OnMouseDownEvent(TeeChart.EMouseButton button, TeeChart.EShiftState shift, int x, int y) {
            this.button = button;
            this.shift = shift;
            this.x = x;
            this.y = y;
        }
    }
    
    /// <summary>
    /// Delegate for OnGetNextAxisLabel.
    /// </summary>
    public delegate void ITChartEvents_OnGetNextAxisLabelEventHandler(object sender, ITChartEvents_OnGetNextAxisLabelEvent e);

    /// <summary>
    /// Axis, label index, label value and a stop flag.
    /// </summary>
    public class ITChartEvents_OnGetNextAxisLabelEvent {
        
        public int axis;
        
        public int labelIndex;
        
        public double labelValue;
        
        /// <summary>
        /// A handler may set stop, and the handlers after it read the new value.
        /// </summary>
        public bool stop;
        
        /// <summary>
        /// Stores the four values as given.
        /// </summary>
        public ITChartEvents_OnGetNextAxisLabelEvent(int axis, int labelIndex, double labelValue, bool stop) {
            this.axis = axis;
            this.labelIndex = labelIndex;
            this.labelValue = labelValue;
            this.stop = stop;
        }
    }
    
    /// <summary>
    /// Delegate for OnGetLegendRect.
    /// </summary>
    public delegate void ITChartEvents_OnGetLegendRectEventHandler(object sender, ITChartEvents_OnGetLegendRectEvent e);

    /// <summary>
    /// Four int edges as one callback reports them, not a System.Drawing.Rectangle.
    /// </summary>
    public class ITChartEvents_OnGetLegendRectEvent {
        
        public int left;
        
        public int top;
        
        public int right;
        
        public int bottom;
        
        /// <summary>
        /// Stores the edges in left, top, right, bottom order without checking that left is below
        /// right.
        /// </summary>
        public ITChartEvents_OnGetLegendRectEvent(int left, int top, int right, int bottom) {
            this.left = left;
            this.top = top;
            this.right = right;
            this.bottom = bottom;
        }
    }
    
    /// <summary>
    /// Delegate for OnGetAxisLabel.
    /// </summary>
    public delegate void ITChartEvents_OnGetAxisLabelEventHandler(object sender, ITChartEvents_OnGetAxisLabelEvent e);

    /// <summary>
    /// Axis, series index, value index and label text.
    /// </summary>
    public class ITChartEvents_OnGetAxisLabelEvent {
        
        public int axis;
        
        public int seriesIndex;
        
        public int valueIndex;
        
        /// <summary>
        /// Later handlers of the same raise read whatever string an earlier handler assigned here.
        /// </summary>
        public string labelText;
        
        /// <summary>
        /// Stores the four values unchanged.
        /// </summary>
        public ITChartEvents_OnGetAxisLabelEvent(int axis, int seriesIndex, int valueIndex, string labelText) {
            this.axis = axis;
            this.seriesIndex = seriesIndex;
            this.valueIndex = valueIndex;
            this.labelText = labelText;
        }
    }
    
    /// <summary>
    /// Delegate for OnEndDrag.
    /// </summary>
    public delegate void ITChartEvents_OnEndDragEventHandler(object sender, ITChartEvents_OnEndDragEvent e);

    /// <summary>
    /// Target object and x, y for one end-drag callback.
    /// </summary>
    public class ITChartEvents_OnEndDragEvent {
        
        /// <summary>
        /// Held as object; whatever the component passes, null included, is stored as is.
        /// </summary>
        public object target;
        
        public int x;
        
        public int y;
        
        /// <summary>
        /// Stores the three values as given.
        /// </summary>
        public ITChartEvents_OnEndDragEvent(object target, int x, int y) {
            this.target = target;
            this.x = x;
            this.y = y;
        }
    }
    
    /// <summary>
    /// Delegate for OnDragOver.
    /// </summary>
    public delegate void ITChartEvents_OnDragOverEventHandler(object sender, ITChartEvents_OnDragOverEvent e);

    /// <summary>
    /// Five values; the only drag argument class with state and accept fields.
    /// </summary>
    public class ITChartEvents_OnDragOverEvent {
        
        public object source;
        
        public int x;
        
        public int y;
        
        public int state;
        
        /// <summary>
        /// A handler may write accept, and later handlers read the written value.
        /// </summary>
        public bool accept;
        
        /// <summary>
        /// Stores the five values in parameter order.
        /// </summary>
        public ITChartEvents_OnDragOverEvent(object source, int x, int y, int state, bool accept) {
            this.source = source;
            this.x = x;
            this.y = y;
            this.state = state;
            this.accept = accept;
        }
    }
    
    /// <summary>
    /// Delegate for OnDragDrop.
    /// </summary>
    public delegate void ITChartEvents_OnDragDropEventHandler(object sender, ITChartEvents_OnDragDropEvent e);

    /// <summary>
    /// Source object and x, y for one drag-drop callback.
    /// </summary>
    public class ITChartEvents_OnDragDropEvent {
        
        public object source;
        
        public int x;
        
        public int y;
        
        /// <summary>
        /// Stores the three values unchanged; source is not checked for null.
        /// </summary>
        public ITChartEvents_OnDragDropEvent(object source, int x, int y) {
            this.source = source;
            this.x = x;
            this.y = y;
        }
    }
    
    /// <summary>
    /// Delegate for OnClickSeries.
    /// </summary>
    public delegate void ITChartEvents_OnClickSeriesEventHandler(object sender, ITChartEvents_OnClickSeriesEvent e);

    /// <summary>
    /// The largest click argument: series and value indices, button, shift and x, y.
    /// </summary>
    public class ITChartEvents_OnClickSeriesEvent {
        
        public int seriesIndex;
        
        public int valueIndex;
        
        public TeeChart.EMouseButton button;
        
        public TeeChart.EShiftState shift;
        
        public int x;
        
        public int y;
        
        /// <summary>
        /// Assigns all six fields in parameter order.
        /// </summary>
        public ITChartEvents_OnClickSeriesEvent(int seriesIndex, int valueIndex, TeeChart.EMouseButton button, TeeChart.EShiftState shift, int x, int y) {
            this.seriesIndex = seriesIndex;
            this.valueIndex = valueIndex;
            this.button = button;
            this.shift = shift;
            this.x = x;
            this.y = y;
        }
    }
    
    /// <summary>
    /// Delegate for OnClickLegend.
    /// </summary>
    public delegate void ITChartEvents_OnClickLegendEventHandler(object sender, ITChartEvents_OnClickLegendEvent e);

    /// <summary>
    /// Button, shift and position for a legend click, with no index.
    /// </summary>
    public class ITChartEvents_OnClickLegendEvent {
        
        public TeeChart.EMouseButton button;
        
        public TeeChart.EShiftState shift;
        
        public int x;
        
        public int y;
        
        /// <summary>
        /// Stores the four values as given.
        /// </summary>
        public ITChartEvents_OnClickLegendEvent(TeeChart.EMouseButton button, TeeChart.EShiftState shift, int x, int y) {
            this.button = button;
            this.shift = shift;
            this.x = x;
            this.y = y;
        }
    }
    
    /// <summary>
    /// Delegate for OnClickBackground, distinct from the legend-click delegate despite the same
    /// fields.
    /// </summary>
    public delegate void ITChartEvents_OnClickBackgroundEventHandler(object sender, ITChartEvents_OnClickBackgroundEvent e);

    /// <summary>
    /// Same four fields as the legend-click class, in its own type.
    /// </summary>
    public class ITChartEvents_OnClickBackgroundEvent {
        
        public TeeChart.EMouseButton button;
        
        public TeeChart.EShiftState shift;
        
        public int x;
        
        public int y;
        
        /// <summary>
        /// Stores the four values as given.
        /// </summary>
        public ITChartEvents_OnClickBackgroundEvent(TeeChart.EMouseButton button, TeeChart.EShiftState shift, int x, int y) {
            this.button = button;
            this.shift = shift;
            this.x = x;
            this.y = y;
        }
    }
    
    /// <summary>
    /// Delegate for OnClickAxis.
    /// </summary>
    public delegate void ITChartEvents_OnClickAxisEventHandler(object sender, ITChartEvents_OnClickAxisEvent e);

    /// <summary>
    /// An axis int plus the four click values.
    /// </summary>
    public class ITChartEvents_OnClickAxisEvent {
        
        /// <summary>
        /// axis is a plain int here, as in the allow-scroll and axis-label arguments.
        /// </summary>
        public int axis;
        
        public TeeChart.EMouseButton button;
        
        public TeeChart.EShiftState shift;
        
        public int x;
        
        public int y;
        
        /// <summary>
        /// Stores the five values in parameter order.
        /// </summary>
        public ITChartEvents_OnClickAxisEvent(int axis, TeeChart.EMouseButton button, TeeChart.EShiftState shift, int x, int y) {
            this.axis = axis;
            this.button = button;
            this.shift = shift;
            this.x = x;
            this.y = y;
        }
    }
    
    #endregion

    #region EVENT_MULTICASTERS

    /// <summary>
    /// The sink joined to the chart's connection point. Each callback becomes the matching event
    /// on the parent wrapper, with the wrapper as sender.
    /// </summary>
    public class AxTChartEventMulticaster : TeeChart.ITChartEvents {
        
        /// <summary>
        /// The wrapper this sink reports to, set once by the constructor and never changed.
        /// </summary>
        private AxTChart parent;
        
        /// <summary>
        /// parent must not be null, since every callback dereferences it; CreateSink passes the
        /// wrapper itself.
        /// </summary>
        public AxTChartEventMulticaster(AxTChart parent) {
            this.parent = parent;
        }
        
        /// <summary>
        /// Called through the connection CreateSink opened. It packs keyCode and shift into a new
        /// object and raises OnKeyUp with the wrapper as sender.
        /// </summary>
        public virtual void OnKeyUp(int keyCode, TeeChart.EShiftState shift) {
            // The object is built even when no OnKeyUp handler is attached; RaiseOnOnKeyUp decides
            // whether anyone sees it.
            ITChartEvents_OnKeyUpEvent onEvent = new ITChartEvents_OnKeyUpEvent(keyCode, shift);
            this.parent.RaiseOnOnKeyUp(this.parent, onEvent);
        }
        
        /// <summary>
        /// Key-down callback, carrying the same two values as key-up but routed to the OnKeyDown
        /// list.
        /// </summary>
        public virtual void OnKeyDown(int keyCode, TeeChart.EShiftState shift) {
            ITChartEvents_OnKeyDownEvent onEvent = new ITChartEvents_OnKeyDownEvent(keyCode, shift);
            this.parent.RaiseOnOnKeyDown(this.parent, onEvent);
        }
        
        /// <summary>
        /// A parameterless callback, so a new EventArgs is made to fill the handler signature.
        /// </summary>
        public virtual void OnBeforePrint() {
            System.EventArgs onEvent = new System.EventArgs();
            this.parent.RaiseOnOnBeforePrint(this.parent, onEvent);
        }
        
        /// <summary>
        /// Forwards with a new EventArgs; any exception from a handler comes out of this method.
        /// </summary>
        public virtual void OnNearestToolChange() {
            System.EventArgs onEvent = new System.EventArgs();
            this.parent.RaiseOnOnNearestToolChange(this.parent, onEvent);
        }
        
        /// <summary>
        /// The parameters are copied into the new object's fields. Writes to those fields later do
        /// not change these parameters.
        /// </summary>
        public virtual void OnGaugeChange(int seriesIndex, double value) {
            ITChartEvents_OnGaugeChangeEvent onEvent = new ITChartEvents_OnGaugeChangeEvent(seriesIndex, value);
            this.parent.RaiseOnOnGaugeChange(this.parent, onEvent);
        }
        
        /// <summary>
        /// All three values go into one object before the raise.
        /// </summary>
        public virtual void OnCompressFunctionGetDate(int functionIndex, double value, double date) {
            ITChartEvents_OnCompressFunctionGetDateEvent onEvent = new ITChartEvents_OnCompressFunctionGetDateEvent(functionIndex, value, date);
            this.parent.RaiseOnOnCompressFunctionGetDate(this.parent, onEvent);
        }
        
        /// <summary>
        /// Returns only after every OnFunctionCalculate handler has run.
        /// </summary>
        public virtual void OnFunctionCalculate(int seriesIndex, double x, double y) {
            ITChartEvents_OnFunctionCalculateEvent onEvent = new ITChartEvents_OnFunctionCalculateEvent(seriesIndex, x, y);
            this.parent.RaiseOnOnFunctionCalculate(this.parent, onEvent);
        }
        
        /// <summary>
        /// The four values are wrapped unchanged; no order between start and end is enforced.
        /// </summary>
        public virtual void OnGanttToolResizeBar(int toolIndex, int valueIndex, double startValue, double endValue) {
            ITChartEvents_OnGanttToolResizeBarEvent onEvent = new ITChartEvents_OnGanttToolResizeBarEvent(toolIndex, valueIndex, startValue, endValue);
            this.parent.RaiseOnOnGanttToolResizeBar(this.parent, onEvent);
        }
        
        /// <summary>
        /// The drag callback carries only the two indices.
        /// </summary>
        public virtual void OnGanttToolDragBar(int toolIndex, int valueIndex) {
            ITChartEvents_OnGanttToolDragBarEvent onEvent = new ITChartEvents_OnGanttToolDragBarEvent(toolIndex, valueIndex);
            this.parent.RaiseOnOnGanttToolDragBar(this.parent, onEvent);
        }
        
        /// <summary>
        /// Runs on the thread the component uses for the callback; no Invoke or BeginInvoke is
        /// used.
        /// </summary>
        public virtual void OnSeriesAnimationToolStep(int toolIndex, int step) {
            ITChartEvents_OnSeriesAnimationToolStepEvent onEvent = new ITChartEvents_OnSeriesAnimationToolStepEvent(toolIndex, step);
            this.parent.RaiseOnOnSeriesAnimationToolStep(this.parent, onEvent);
        }
        
        /// <summary>
        /// Wraps both indices and raises synchronously.
        /// </summary>
        public virtual void OnSeriesContourBeforeDrawLevel(int seriesIndex, int levelIndex) {
            ITChartEvents_OnSeriesContourBeforeDrawLevelEvent onEvent = new ITChartEvents_OnSeriesContourBeforeDrawLevelEvent(seriesIndex, levelIndex);
            this.parent.RaiseOnOnSeriesContourBeforeDrawLevel(this.parent, onEvent);
        }
        
        /// <summary>
        /// sender is the parent, not this multicaster, so handlers can cast it to AxTChart.
        /// </summary>
        public virtual void OnMouseLeaveSeries(int seriesIndex) {
            ITChartEvents_OnMouseLeaveSeriesEvent onEvent = new ITChartEvents_OnMouseLeaveSeriesEvent(seriesIndex);
            this.parent.RaiseOnOnMouseLeaveSeries(this.parent, onEvent);
        }
        
        /// <summary>
        /// Enter callback, routed to its own list, separate from the leave callback.
        /// </summary>
        public virtual void OnMouseEnterSeries(int seriesIndex) {
            ITChartEvents_OnMouseEnterSeriesEvent onEvent = new ITChartEvents_OnMouseEnterSeriesEvent(seriesIndex);
            this.parent.RaiseOnOnMouseEnterSeries(this.parent, onEvent);
        }
        
        /// <summary>
        /// The moreValues flag is copied into the object as passed.
        /// </summary>
        public virtual void OnSeriesBeforeAdd(int seriesIndex, bool moreValues) {
            ITChartEvents_OnSeriesBeforeAddEvent onEvent = new ITChartEvents_OnSeriesBeforeAddEvent(seriesIndex, moreValues);
            this.parent.RaiseOnOnSeriesBeforeAdd(this.parent, onEvent);
        }
        
        /// <summary>
        /// Wraps the index and value, then raises synchronously.
        /// </summary>
        public virtual void OnCalendarSeriesChange(int seriesIndex, double value) {
            ITChartEvents_OnCalendarSeriesChangeEvent onEvent = new ITChartEvents_OnCalendarSeriesChangeEvent(seriesIndex, value);
            this.parent.RaiseOnOnCalendarSeriesChange(this.parent, onEvent);
        }
        
        /// <summary>
        /// One of four parameterless draw-line callbacks, each raising its own event.
        /// </summary>
        public virtual void OnDrawLineToolSelectLine() {
            System.EventArgs onEvent = new System.EventArgs();
            this.parent.RaiseOnOnDrawLineToolSelectLine(this.parent, onEvent);
        }
        
        /// <summary>
        /// New EventArgs per call, then the dragged-line raise.
        /// </summary>
        public virtual void OnDrawLineToolDraggedLine() {
            System.EventArgs onEvent = new System.EventArgs();
            this.parent.RaiseOnOnDrawLineToolDraggedLine(this.parent, onEvent);
        }
        
        /// <summary>
        /// New EventArgs per call, then the new-line raise.
        /// </summary>
        public virtual void OnDrawLineToolNewLine() {
            System.EventArgs onEvent = new System.EventArgs();
            this.parent.RaiseOnOnDrawLineToolNewLine(this.parent, onEvent);
        }
        
        /// <summary>
        /// New EventArgs per call, then the line-drag raise.
        /// </summary>
        public virtual void OnDrawLineToolLineDrag() {
            System.EventArgs onEvent = new System.EventArgs();
            this.parent.RaiseOnOnDrawLineToolLineDrag(this.parent, onEvent);
        }
        
        /// <summary>
        /// All seven parameters are copied into one object in their original order.
        /// </summary>
        public virtual void OnCursorToolChange(int toolIndex, int x, int y, double xValue, double yValue, int seriesIndex, int valueIndex) {
            ITChartEvents_OnCursorToolChangeEvent onEvent = new ITChartEvents_OnCursorToolChangeEvent(toolIndex, x, y, xValue, yValue, seriesIndex, valueIndex);
            this.parent.RaiseOnOnCursorToolChange(this.parent, onEvent);
        }
        
        /// <summary>
        /// A handler's change to the text field stays in the argument object; the text parameter
        /// here is unaffected.
        /// </summary>
        public virtual void OnMarkTipToolGetText(int toolIndex, string text) {
            ITChartEvents_OnMarkTipToolGetTextEvent onEvent = new ITChartEvents_OnMarkTipToolGetTextEvent(toolIndex, text);
            this.parent.RaiseOnOnMarkTipToolGetText(this.parent, onEvent);
        }
        
        /// <summary>
        /// Only the series index is passed along.
        /// </summary>
        public virtual void OnSeriesAfterDrawValues(int seriesIndex) {
            ITChartEvents_OnSeriesAfterDrawValuesEvent onEvent = new ITChartEvents_OnSeriesAfterDrawValuesEvent(seriesIndex);
            this.parent.RaiseOnOnSeriesAfterDrawValues(this.parent, onEvent);
        }
        
        /// <summary>
        /// Only the series index is passed along, to the before-draw list.
        /// </summary>
        public virtual void OnSeriesBeforeDrawValues(int seriesIndex) {
            ITChartEvents_OnSeriesBeforeDrawValuesEvent onEvent = new ITChartEvents_OnSeriesBeforeDrawValuesEvent(seriesIndex);
            this.parent.RaiseOnOnSeriesBeforeDrawValues(this.parent, onEvent);
        }
        
        /// <summary>
        /// Parameterless callback raised with a fresh EventArgs.
        /// </summary>
        public virtual void OnBeforeDrawChart() {
            System.EventArgs onEvent = new System.EventArgs();
            this.parent.RaiseOnOnBeforeDrawChart(this.parent, onEvent);
        }
        
        /// <summary>
        /// color is copied as the raw uint, with no conversion to a Color.
        /// </summary>
        public virtual void OnGetSeriesContourLevel(int seriesIndex, int levelIndex, double levelValue, uint color) {
            ITChartEvents_OnGetSeriesContourLevelEvent onEvent = new ITChartEvents_OnGetSeriesContourLevelEvent(seriesIndex, levelIndex, levelValue, color);
            this.parent.RaiseOnOnGetSeriesContourLevel(this.parent, onEvent);
        }
        
        /// <summary>
        /// style is copied as an int.
        /// </summary>
        public virtual void OnGetSeriesPointerStyle(int seriesIndex, int valueIndex, int style) {
            ITChartEvents_OnGetSeriesPointerStyleEvent onEvent = new ITChartEvents_OnGetSeriesPointerStyleEvent(seriesIndex, valueIndex, style);
            this.parent.RaiseOnOnGetSeriesPointerStyle(this.parent, onEvent);
        }
        
        /// <summary>
        /// markText is copied by reference into the new object.
        /// </summary>
        public virtual void OnGetSeriesMark(int seriesIndex, int valueIndex, string markText) {
            ITChartEvents_OnGetSeriesMarkEvent onEvent = new ITChartEvents_OnGetSeriesMarkEvent(seriesIndex, valueIndex, markText);
            this.parent.RaiseOnOnGetSeriesMark(this.parent, onEvent);
        }
        
        /// <summary>
        /// Each timer callback from the component leads to exactly one RaiseOnOnTimer call here.
        /// </summary>
        public virtual void OnTimer() {
            System.EventArgs onEvent = new System.EventArgs();
            this.parent.RaiseOnOnTimer(this.parent, onEvent);
        }
        
        /// <summary>
        /// The stop flag is copied as passed.
        /// </summary>
        public virtual void OnDatabaseRecord(int seriesIndex, int index, bool stop) {
            ITChartEvents_OnDatabaseRecordEvent onEvent = new ITChartEvents_OnDatabaseRecordEvent(seriesIndex, index, stop);
            this.parent.RaiseOnOnDatabaseRecord(this.parent, onEvent);
        }
        
        /// <summary>
        /// legendText is copied into the object, and handlers may replace the field's string.
        /// </summary>
        public virtual void OnGetLegendText(int legendStyle, int index, string legendText) {
            ITChartEvents_OnGetLegendTextEvent onEvent = new ITChartEvents_OnGetLegendTextEvent(legendStyle, index, legendText);
            this.parent.RaiseOnOnGetLegendText(this.parent, onEvent);
        }
        
        /// <summary>
        /// All four ints are copied unchanged.
        /// </summary>
        public virtual void OnGetLegendPos(int itemIndex, int x, int y, int xColor) {
            ITChartEvents_OnGetLegendPosEvent onEvent = new ITChartEvents_OnGetLegendPosEvent(itemIndex, x, y, xColor);
            this.parent.RaiseOnOnGetLegendPos(this.parent, onEvent);
        }
        
        /// <summary>
        /// The axis int, both doubles and the flag are copied into one object.
        /// </summary>
        public virtual void OnAllowScroll(int axis, double aMin, double aMax, bool allowScroll) {
            ITChartEvents_OnAllowScrollEvent onEvent = new ITChartEvents_OnAllowScrollEvent(axis, aMin, aMax, allowScroll);
            this.parent.RaiseOnOnAllowScroll(this.parent, onEvent);
        }
        
        /// <summary>
        /// Parameterless, so a new EventArgs fills the handler signature.
        /// </summary>
        public virtual void OnZoom() {
            System.EventArgs onEvent = new System.EventArgs();
            this.parent.RaiseOnOnZoom(this.parent, onEvent);
        }
        
        /// <summary>
        /// Separate from OnZoom; only the undo-zoom list runs.
        /// </summary>
        public virtual void OnUndoZoom() {
            System.EventArgs onEvent = new System.EventArgs();
            this.parent.RaiseOnOnUndoZoom(this.parent, onEvent);
        }
        
        /// <summary>
        /// Parameterless start-drag callback.
        /// </summary>
        public virtual void OnStartDrag() {
            System.EventArgs onEvent = new System.EventArgs();
            this.parent.RaiseOnOnStartDrag(this.parent, onEvent);
        }
        
        /// <summary>
        /// Raises OnScroll only.
        /// </summary>
        public virtual void OnScroll() {
            System.EventArgs onEvent = new System.EventArgs();
            this.parent.RaiseOnOnScroll(this.parent, onEvent);
        }
        
        /// <summary>
        /// Raises OnResize only, not Control.Resize.
        /// </summary>
        public virtual void OnResize() {
            System.EventArgs onEvent = new System.EventArgs();
            this.parent.RaiseOnOnResize(this.parent, onEvent);
        }
        
        /// <summary>
        /// Parameterless page-change callback.
        /// </summary>
        public virtual void OnPageChange() {
            System.EventArgs onEvent = new System.EventArgs();
            this.parent.RaiseOnOnPageChange(this.parent, onEvent);
        }
        
        /// <summary>
        /// The component's button and shift enums are passed through without mapping to Windows
        /// Forms types.
        /// </summary>
        public virtual void OnMouseUp(TeeChart.EMouseButton button, TeeChart.EShiftState shift, int x, int y) {
            ITChartEvents_OnMouseUpEvent onEvent = new ITChartEvents_OnMouseUpEvent(button, shift, x, y);
            this.parent.RaiseOnOnMouseUp(this.parent, onEvent);
        }
        
        /// <summary>
        /// A new object is allocated on every mouse-move callback, whether or not handlers are
        /// attached.
        /// </summary>
        public virtual void OnMouseMove(TeeChart.EShiftState shift, int x, int y) {
            ITChartEvents_OnMouseMoveEvent onEvent = new ITChartEvents_OnMouseMoveEvent(shift, x, y);
            this.parent.RaiseOnOnMouseMove(this.parent, onEvent);
        }
        
        /// <summary>
        /// Same packing as the mouse-up callback, raised on the OnMouseDown list.
        /// </summary>
        public virtual void OnMouseDown(TeeChart.EMouseButton button, TeeChart.EShiftState shift, int x, int y) {
            ITChartEvents_OnMouseDownEvent onEvent = new ITChartEvents_OnMouseDownEvent(button, shift, x, y);
            this.parent.RaiseOnOnMouseDown(this.parent, onEvent);
        }
        
        /// <summary>
        /// The stop flag is copied in as passed, and handlers may change it in the object.
        /// </summary>
        public virtual void OnGetNextAxisLabel(int axis, int labelIndex, double labelValue, bool stop) {
            ITChartEvents_OnGetNextAxisLabelEvent onEvent = new ITChartEvents_OnGetNextAxisLabelEvent(axis, labelIndex, labelValue, stop);
            this.parent.RaiseOnOnGetNextAxisLabel(this.parent, onEvent);
        }
        
        /// <summary>
        /// The four edges are wrapped in the order left, top, right, bottom.
        /// </summary>
        public virtual void OnGetLegendRect(int left, int top, int right, int bottom) {
            ITChartEvents_OnGetLegendRectEvent onEvent = new ITChartEvents_OnGetLegendRectEvent(left, top, right, bottom);
            this.parent.RaiseOnOnGetLegendRect(this.parent, onEvent);
        }
        
        /// <summary>
        /// labelText is copied into the object, and handlers may replace it.
        /// </summary>
        public virtual void OnGetAxisLabel(int axis, int seriesIndex, int valueIndex, string labelText) {
            ITChartEvents_OnGetAxisLabelEvent onEvent = new ITChartEvents_OnGetAxisLabelEvent(axis, seriesIndex, valueIndex, labelText);
            this.parent.RaiseOnOnGetAxisLabel(this.parent, onEvent);
        }
        
        /// <summary>
        /// Parameterless exit callback.
        /// </summary>
        public virtual void OnExit() {
            System.EventArgs onEvent = new System.EventArgs();
            this.parent.RaiseOnOnExit(this.parent, onEvent);
        }
        
        /// <summary>
        /// Parameterless enter callback, raised on OnEnter only.
        /// </summary>
        public virtual void OnEnter() {
            System.EventArgs onEvent = new System.EventArgs();
            this.parent.RaiseOnOnEnter(this.parent, onEvent);
        }
        
        /// <summary>
        /// target is stored as the component passed it, without a null check.
        /// </summary>
        public virtual void OnEndDrag(object target, int x, int y) {
            ITChartEvents_OnEndDragEvent onEvent = new ITChartEvents_OnEndDragEvent(target, x, y);
            this.parent.RaiseOnOnEndDrag(this.parent, onEvent);
        }
        
        /// <summary>
        /// All five values, accept included, are copied in.
        /// </summary>
        public virtual void OnDragOver(object source, int x, int y, int state, bool accept) {
            ITChartEvents_OnDragOverEvent onEvent = new ITChartEvents_OnDragOverEvent(source, x, y, state, accept);
            this.parent.RaiseOnOnDragOver(this.parent, onEvent);
        }
        
        /// <summary>
        /// source is stored as passed, like target in the end-drag callback.
        /// </summary>
        public virtual void OnDragDrop(object source, int x, int y) {
            ITChartEvents_OnDragDropEvent onEvent = new ITChartEvents_OnDragDropEvent(source, x, y);
            this.parent.RaiseOnOnDragDrop(this.parent, onEvent);
        }
        
        /// <summary>
        /// Raises OnDblClick only; OnClick is not raised from here.
        /// </summary>
        public virtual void OnDblClick() {
            System.EventArgs onEvent = new System.EventArgs();
            this.parent.RaiseOnOnDblClick(this.parent, onEvent);
        }
        
        /// <summary>
        /// All six click values go into one object for the series-click list.
        /// </summary>
        public virtual void OnClickSeries(int seriesIndex, int valueIndex, TeeChart.EMouseButton button, TeeChart.EShiftState shift, int x, int y) {
            ITChartEvents_OnClickSeriesEvent onEvent = new ITChartEvents_OnClickSeriesEvent(seriesIndex, valueIndex, button, shift, x, y);
            this.parent.RaiseOnOnClickSeries(this.parent, onEvent);
        }
        
        /// <summary>
        /// Legend click; the object has no index field.
        /// </summary>
        public virtual void OnClickLegend(TeeChart.EMouseButton button, TeeChart.EShiftState shift, int x, int y) {
            ITChartEvents_OnClickLegendEvent onEvent = new ITChartEvents_OnClickLegendEvent(button, shift, x, y);
            this.parent.RaiseOnOnClickLegend(this.parent, onEvent);
        }
        
        /// <summary>
        /// Background click, with the same four values as the legend click.
        /// </summary>
        public virtual void OnClickBackground(TeeChart.EMouseButton button, TeeChart.EShiftState shift, int x, int y) {
            ITChartEvents_OnClickBackgroundEvent onEvent = new ITChartEvents_OnClickBackgroundEvent(button, shift, x, y);
            this.parent.RaiseOnOnClickBackground(this.parent, onEvent);
        }
        
        /// <summary>
        /// The axis int comes first, followed by the four click values.
        /// </summary>
        public virtual void OnClickAxis(int axis, TeeChart.EMouseButton button, TeeChart.EShiftState shift, int x, int y) {
            ITChartEvents_OnClickAxisEvent onEvent = new ITChartEvents_OnClickAxisEvent(axis, button, shift, x, y);
            this.parent.RaiseOnOnClickAxis(this.parent, onEvent);
        }
        
        /// <summary>
        /// Parameterless click callback, raised with a new EventArgs.
        /// </summary>
        public virtual void OnClick() {
            System.EventArgs onEvent = new System.EventArgs();
            this.parent.RaiseOnOnClick(this.parent, onEvent);
        }
        
        /// <summary>
        /// Parameterless, raised before the axes are drawn.
        /// </summary>
        public virtual void OnBeforeDrawAxes() {
            System.EventArgs onEvent = new System.EventArgs();
            this.parent.RaiseOnOnBeforeDrawAxes(this.parent, onEvent);
        }
        
        /// <summary>
        /// Parameterless, raised on the before-draw-series list.
        /// </summary>
        public virtual void OnBeforeDrawSeries() {
            System.EventArgs onEvent = new System.EventArgs();
            this.parent.RaiseOnOnBeforeDrawSeries(this.parent, onEvent);
        }
        
        /// <summary>
        /// Raises the class's default event, OnAfterDraw, with the wrapper as sender.
        /// </summary>
        public virtual void OnAfterDraw() {
            System.EventArgs onEvent = new System.EventArgs();
            this.parent.RaiseOnOnAfterDraw(this.parent, onEvent);
        }
        
    }

    #endregion
}
