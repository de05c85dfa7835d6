/*
 * Wraps an ActiveX editor control in a Windows Forms AxHost so .NET code can hand it a chart, set
 * its title, start page and repaint behaviour, and open it. AttachInterfaces casts the hosted COM
 * object to the editor interface and stores it in ocx. Every property and method after that
 * forwards straight to that reference. Until ocx is set, or if the cast fails and it stays null,
 * each accessor throws InvalidActiveXStateException naming the member and whether it was a get,
 * set or invoke.
 */
namespace AxTeeChart {
    using System;
    using System.ComponentModel;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;

    /// <summary>
    /// DesignTimeVisible lets the control appear in the designer. The Clsid attribute names the COM
    /// class AxHost creates, and the same class id is passed to the base constructor below.
    /// </summary>
    [DesignTimeVisible(true)]
    [AxHost.Clsid("{626aa9a1-3e7b-49f0-9182-364239146679}")]
    public class AxTeeEditor : AxHost {
        /// <summary>
        /// Typed COM interface of the hosted control. It is null until AttachInterfaces succeeds,
        /// and the guard at the top of each accessor checks it.
        /// </summary>
        private TeeChart.ITeeEditor ocx;

        public AxTeeEditor(): base("626aa9a1-3e7b-49f0-9182-364239146679") {
            // Registers AboutBox so that AxHost's About verb opens the control's own about dialog.
            SetAboutBoxDelegate(new AboutBoxDelegate(AboutBox));
        }

        #region PROPERTY_ACCESSORS

        /// <summary>
        /// Write-only: there is no getter, so a chart can be assigned through the wrapper but not
        /// read back. Hidden and Browsable(false) keep it out of generated designer code and the
        /// property grid. DispId 44 is the dispatch id of the matching COM member.
        /// </summary>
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

        /// <summary>
        /// Also write-only, and it takes an int rather than a chart object; the wrapper passes the
        /// value through unchanged.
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
        public virtual string EditorTitle {
            get {
                if (!(ocx != null)) {
                    throw new AxHost.InvalidActiveXStateException("EditorTitle", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.EditorTitle;
            }
            set {
                if (!(ocx != null)) {
                    throw new AxHost.InvalidActiveXStateException("EditorTitle", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.EditorTitle = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(3)]
        public virtual TeeChart.ETeeEditorPage DefaultPage {
            get {
                if (!(ocx != null)) {
                    throw new AxHost.InvalidActiveXStateException("DefaultPage", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.DefaultPage;
            }
            set {
                if (!(ocx != null)) {
                    throw new AxHost.InvalidActiveXStateException("DefaultPage", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.DefaultPage = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(5)]
        public virtual bool AutoRepaint {
            get {
                if (!(ocx != null)) {
                    throw new AxHost.InvalidActiveXStateException("AutoRepaint", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.AutoRepaint;
            }
            set {
                if (!(ocx != null)) {
                    throw new AxHost.InvalidActiveXStateException("AutoRepaint", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.AutoRepaint = value;
            }
        }

        /// <summary>
        /// Read-only on the wrapper: it returns the interface object the control exposes, and no
        /// setter is offered.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(6)]
        [Browsable(false)]
        public virtual TeeChart.ITeeEditorShowPages ShowPages {
            get {
                if (!(ocx != null)) {
                    throw new AxHost.InvalidActiveXStateException("ShowPages", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.ShowPages;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(8)]
        public virtual int EditorLink {
            get {
                if (!(ocx != null)) {
                    throw new AxHost.InvalidActiveXStateException("EditorLink", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.EditorLink;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(7)]
        [Browsable(false)]
        public virtual TeeChart.ITeeEditorOptions Options {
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
        /// Calls into the control to open the editor, so ocx must already be bound.
        /// </summary>
        public virtual void ShowEditor() {
            if (!(ocx != null)) {
                throw new AxHost.InvalidActiveXStateException("ShowEditor", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.ShowEditor();
        }

        public virtual void AboutBox() {
            if (!(ocx != null)) {
                throw new AxHost.InvalidActiveXStateException("AboutBox", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.AboutBox();
        }

        #endregion
    

        /// <summary>
        /// AxHost calls this once the COM object exists; GetOcx returns that object and the cast
        /// binds it to the editor interface. Any exception, including a failed cast, is swallowed
        /// and leaves ocx null. Later calls then throw InvalidActiveXStateException instead.
        /// </summary>
        protected override void AttachInterfaces() {
            try {
                ocx = ((TeeChart.ITeeEditor)(GetOcx()));
            }
            catch (Exception) {}
        }
    }

#pragma warning restore 1591

}
