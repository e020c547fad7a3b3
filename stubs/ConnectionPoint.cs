// Stand-in for a COM connection point, which these machines do not have: the control keeps the sinks
// advised for its event interface and calls each of them when it raises an event.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;

namespace Stubs
{
    sealed class ConnectionPoint : UCOMIConnectionPoint
    {
        readonly UCOMIConnectionPointContainer container;
        readonly Dictionary<int, object> sinks = new Dictionary<int, object>();
        int lastCookie;
        internal readonly Guid Interface;

        internal ConnectionPoint(UCOMIConnectionPointContainer container, Guid eventInterface)
        {
            this.container = container;
            Interface = eventInterface;
        }

        internal object[] Sinks
        {
            get { lock (sinks) return sinks.Values.ToArray(); }
        }

        public void Advise(object pUnkSink, out int pdwCookie)
        {
            lock (sinks)
                sinks.Add(pdwCookie = ++lastCookie, pUnkSink);
        }

        public void Unadvise(int dwCookie)
        {
            lock (sinks)
                if (!sinks.Remove(dwCookie))
                    throw new COMException("Not advised: " + dwCookie, unchecked((int)0x80040200));
        }

        public void GetConnectionInterface(out Guid pIID) => pIID = Interface;

        public void GetConnectionPointContainer(out UCOMIConnectionPointContainer ppCPC) => ppCPC = container;

        public void EnumConnections(out UCOMIEnumConnections ppEnum) => throw new NotImplementedException();
    }
}
