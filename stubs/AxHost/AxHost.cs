// Stand-in for System.Windows.Forms.AxHost, which hosts nothing under Mono (there is no COM).
// Declared in namespace AxTeeChart so that the wrappers' ": AxHost" binds to it. It creates the
// managed class whose Guid is the wrapper's CLSID, hands it to AttachInterfaces and CreateSink,
// and shows it inside itself when it is a control.
namespace AxTeeChart {
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using System.Reflection;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Windows.Forms;

    public abstract class AxHost : Control, ISupportInitialize {

        private readonly Guid clsid;
        private object ocx;
        private System.Windows.Forms.AxHost.State ocxState;

        protected AxHost(string clsid) {
            this.clsid = new Guid(clsid);
            ocx = CreateInstance(this.clsid);
            AttachInterfaces();
            CreateSink();
            Control control = ocx as Control;
            if (control != null) {
                control.Dock = DockStyle.Fill;
                Controls.Add(control);
            }
        }

        /// <summary>
        /// Looks for the class carrying this Guid in the assemblies that the wrapper's assembly
        /// references, as COM would look it up in the registry.
        /// </summary>
        private object CreateInstance(Guid guid) {
            foreach (AssemblyName name in GetType().Assembly.GetReferencedAssemblies()) {
                foreach (Type type in Assembly.Load(name).GetExportedTypes()) {
                    if (type.IsClass && Attribute.IsDefined(type, typeof(GuidAttribute)) && type.GUID == guid) {
                        return Activator.CreateInstance(type);
                    }
                }
            }
            throw new COMException("Class not registered: {" + guid + "}");
        }

        /// <summary>
        /// Declared anew, as on the real AxHost, so that a wrapper can override it.
        /// </summary>
        public new virtual bool Enabled {
            get { return base.Enabled; }
            set { base.Enabled = value; }
        }

        protected virtual void AttachInterfaces() { }

        protected virtual void CreateSink() { }

        protected virtual void DetachSink() { }

        protected object GetOcx() {
            return ocx;
        }

        protected bool PropsValid() {
            return ocx != null;
        }

        protected void SetAboutBoxDelegate(AboutBoxDelegate d) { }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public System.Windows.Forms.AxHost.State OcxState {
            get { return ocxState; }
            set { ocxState = value; }
        }

        void ISupportInitialize.BeginInit() { }

        void ISupportInitialize.EndInit() { }

        protected override void Dispose(bool disposing) {
            if (disposing && ocx != null) {
                DetachSink();
                IDisposable disposable = ocx as IDisposable;
                ocx = null;
                if (disposable != null) {
                    disposable.Dispose();
                }
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// OLE colours keep red in the low byte, then green, then blue.
        /// </summary>
        protected static Color GetColorFromOleColor(uint color) {
            return ColorTranslator.FromOle(unchecked((int)color));
        }

        protected static uint GetOleColorFromColor(Color color) {
            return unchecked((uint)ColorTranslator.ToOle(color));
        }

        public delegate void AboutBoxDelegate();

        public enum ActiveXInvokeKind {
            MethodInvoke = 0,
            PropertyGet = 1,
            PropertySet = 2,
        }

        public class InvalidActiveXStateException : System.Windows.Forms.AxHost.InvalidActiveXStateException {
            public InvalidActiveXStateException(string name, ActiveXInvokeKind kind)
                : base(name, (System.Windows.Forms.AxHost.ActiveXInvokeKind)kind) {
            }
        }

        [AttributeUsage(AttributeTargets.Class, Inherited = false)]
        public sealed class ClsidAttribute : Attribute {
            private readonly string value;

            public ClsidAttribute(string clsid) {
                value = clsid;
            }

            public string Value {
                get { return value; }
            }
        }

        /// <summary>
        /// Joins a sink to the source's connection point for the event interface, through the
        /// source's IConnectionPointContainer, and parts them again on Disconnect.
        /// </summary>
        public class ConnectionPointCookie {
            private IConnectionPoint connectionPoint;
            private int cookie;

            public ConnectionPointCookie(object source, object sink, Type eventInterface) {
                IConnectionPointContainer container = source as IConnectionPointContainer;
                if (container == null) {
                    throw new InvalidCastException("The source has no connection points.");
                }
                Guid iid = eventInterface.GUID;
                container.FindConnectionPoint(ref iid, out connectionPoint);
                if (connectionPoint == null) {
                    throw new ArgumentException("The source has no connection point for " + eventInterface.Name + ".");
                }
                connectionPoint.Advise(sink, out cookie);
            }

            public void Disconnect() {
                if (connectionPoint != null) {
                    connectionPoint.Unadvise(cookie);
                    connectionPoint = null;
                }
            }
        }
    }
}
