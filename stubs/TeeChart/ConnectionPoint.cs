// Part of the TeeChart stand-in: the connection point through which a control's events reach
// the sinks that AxHost.ConnectionPointCookie joins to it.
namespace TeeChart {
    using System;
    using System.Collections.Generic;
    using System.Runtime.InteropServices.ComTypes;

    internal sealed class ConnectionPoint<T> : IConnectionPoint where T : class {
        private readonly IConnectionPointContainer container;
        private readonly Dictionary<int, T> sinks = new Dictionary<int, T>();
        private int lastCookie;

        public ConnectionPoint(IConnectionPointContainer container) {
            this.container = container;
        }

        /// <summary>
        /// The container's FindConnectionPoint: this point when the interface is T, else none.
        /// </summary>
        public IConnectionPoint Find(Guid iid) {
            return iid == typeof(T).GUID ? this : null;
        }

        public void Raise(Action<T> call) {
            foreach (T sink in new List<T>(sinks.Values)) {
                call(sink);
            }
        }

        public void Advise(object pUnkSink, out int pdwCookie) {
            T sink = pUnkSink as T;
            if (sink == null) {
                throw new InvalidCastException("The sink does not implement " + typeof(T).Name + ".");
            }
            pdwCookie = ++lastCookie;
            sinks.Add(pdwCookie, sink);
        }

        public void Unadvise(int dwCookie) {
            sinks.Remove(dwCookie);
        }

        public void GetConnectionInterface(out Guid pIID) {
            pIID = typeof(T).GUID;
        }

        public void GetConnectionPointContainer(out IConnectionPointContainer ppCPC) {
            ppCPC = container;
        }

        public void EnumConnections(out IEnumConnections ppenum) {
            throw new NotSupportedException();
        }
    }
}
