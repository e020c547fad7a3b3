// Stand-in for Windows' ActiveX hosting, which Mono's System.Windows.Forms.AxHost does not have (its
// ContainingControl, CreateHandle, OnHandleCreated, SetVisibleCore, ProcessMnemonic, GetOcx,
// ConnectionPointCookie and finalizer throw). The hosts derive from AxTAPI_Modem.AxHost and
// AxCaller_ID_ActiveX.AxHost below; when the host's handle is due, the control stand-in whose Guid is
// the CLSID is created, then AttachInterfaces and CreateSink run as on Windows, and the far end of the
// lines starts listening to the program's standard input.
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace Stubs
{
    public abstract class ActiveXContainer : System.Windows.Forms.AxHost
    {
        readonly Guid clsid;
        object ocx;

        protected ActiveXContainer(string clsid) : base(clsid)
        {
            this.clsid = new Guid(clsid);
            GC.SuppressFinalize(this);
        }

        public new ContainerControl ContainingControl { get; set; }

        protected new object GetOcx() => ocx;

        protected override void CreateHandle()
        {
            if (ocx != null)
                return;
            ocx = TelephonyControl.Create(clsid);
            Telephony.ListenToFarEnd();
            AttachInterfaces();
            CreateSink();
        }

        protected override void OnHandleCreated(EventArgs e)
        {
        }

        protected override void SetVisibleCore(bool value)
        {
        }

        protected override bool ProcessMnemonic(char charCode) => false;

        /// <summary>Detaches the events and releases the control, which shuts its TAPI session down.</summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && ocx != null)
            {
                DetachSink();
                ((IDisposable)ocx).Dispose();
                ocx = null;
            }
            base.Dispose(disposing);
        }

        /// <summary>Advises the sink on the source's connection point for the event interface.</summary>
        public new class ConnectionPointCookie
        {
            UCOMIConnectionPoint point;
            readonly int cookie;

            public ConnectionPointCookie(object source, object sink, Type eventInterface)
            {
                var guid = eventInterface.GUID;
                ((UCOMIConnectionPointContainer)source).FindConnectionPoint(ref guid, out point);
                point.Advise(sink, out cookie);
            }

            public void Disconnect()
            {
                point?.Unadvise(cookie);
                point = null;
            }
        }
    }
}

namespace AxTAPI_Modem
{
    public abstract class AxHost : Stubs.ActiveXContainer
    {
        protected AxHost(string clsid) : base(clsid)
        {
        }
    }
}

namespace AxCaller_ID_ActiveX
{
    public abstract class AxHost : Stubs.ActiveXContainer
    {
        protected AxHost(string clsid) : base(clsid)
        {
        }
    }
}
