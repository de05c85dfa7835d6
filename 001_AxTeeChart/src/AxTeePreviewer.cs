/*
 * Wraps an ActiveX print preview control in an AxHost so .NET code can link it to a chart, set its
 * title, paper color and window state, and open the preview. AttachInterfaces casts the hosted COM
 * object to the previewer interface and keeps it in ocx. Each member forwards to ocx after a null
 * check. Without a bound control, each accessor throws InvalidActiveXStateException naming the
 * member and the kind of access. No event sink is created here, so the wrapper exposes no events.
 */
namespace AxTeeChart {
    using System;
    using System.ComponentModel;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;
    using System.Drawing;

    /// <summary>
    /// The Clsid attribute and the base constructor argument name the same COM class, which AxHost
    /// instantiates.
    /// </summary>
    [DesignTimeVisible(true)]
    [AxHost.Clsid("{5478ead7-7e73-43fa-88b6-2e05b380201c}")]
    public class AxTeePreviewer : AxHost {
        /// <summary>
        /// Null until AttachInterfaces binds the control, and checked at the top of every member.
        /// </summary>
        private TeeChart.ITeePreviewer ocx;

        public AxTeePreviewer(): base("5478ead7-7e73-43fa-88b6-2e05b380201c") {
            // Routes the designer's About verb to AboutBox below.
            SetAboutBoxDelegate(new AboutBoxDelegate(AboutBox));
        }

        #region PROPERTY_ACCESSORS

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(44)]
        [Browsable(false)]
        public virtual TeeChart.TChart Chart {
            // Setter only: a chart can be assigned through the wrapper but not read back.
            set {
                if (!(ocx != null)) {
                    throw new AxHost.InvalidActiveXStateException("Chart", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.Chart = value;
            }
        }

        /// <summary>
        /// Also write-only; the int is handed to the control unchanged.
        /// </summary>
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

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(2)]
        public virtual string PreviewTitle {
            get {
                if (!(ocx != null)) {
                    throw new AxHost.InvalidActiveXStateException("PreviewTitle", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.PreviewTitle;
            }
            set {
                if (!(ocx != null)) {
                    throw new AxHost.InvalidActiveXStateException("PreviewTitle", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.PreviewTitle = value;
            }
        }

        /// <summary>
        /// Converted in both directions between an OLE color (a uint, per ComAliasName) and
        /// System.Drawing.Color, the same way as the list box's Color property.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(4)]
        [ComAliasName("System.UInt32")]
        public virtual Color PaperColor {
            get {
                if (!(ocx != null)) {
                    throw new AxHost.InvalidActiveXStateException("PaperColor", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return AxHost.GetColorFromOleColor(ocx.PaperColor);
            }
            set {
                if (!(ocx != null)) {
                    throw new AxHost.InvalidActiveXStateException("PaperColor", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.PaperColor = AxHost.GetOleColorFromColor(value);
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(5)]
        public virtual int PreviewerLink {
            // Read-only on the wrapper; it returns whatever int the control reports.
            get {
                if (!(ocx != null)) {
                    throw new AxHost.InvalidActiveXStateException("PreviewerLink", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.PreviewerLink;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(6)]
        public virtual bool Maximized {
            get {
                if (!(ocx != null)) {
                    throw new AxHost.InvalidActiveXStateException("Maximized", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.Maximized;
            }
            set {
                if (!(ocx != null)) {
                    throw new AxHost.InvalidActiveXStateException("Maximized", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.Maximized = value;
            }
        }

        /// <summary>
        /// Returns the control's options object so further settings can be made on it; the wrapper
        /// offers no setter.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(7)]
        [Browsable(false)]
        public virtual TeeChart.ITeePreviewerOptions Options {
            get {
                if (!(ocx != null)) {
                    throw new AxHost.InvalidActiveXStateException("Options", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.Options;
            }
        }

        #endregion

        #region METHOD_ACCESSORS

        /// <summary>
        /// Asks the control to show the preview, so ocx must already be bound.
        /// </summary>
        public virtual void ShowPreview() {
            if (!(ocx != null)) {
                throw new AxHost.InvalidActiveXStateException("ShowPreview", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.ShowPreview();
        }

        public virtual void AboutBox() {
            if (!(ocx != null)) {
                throw new AxHost.InvalidActiveXStateException("AboutBox", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.AboutBox();
        }

        #endregion
    
        /// <summary>
        /// Called by AxHost once the COM object exists. A failed cast is swallowed and leaves ocx
        /// null, so the later member calls throw rather than this method.
        /// </summary>
        protected override void AttachInterfaces() {
            try {
                ocx = ((TeeChart.ITeePreviewer)(GetOcx()));
            }
            catch (Exception) {}
        }
    }
}
