// Stand-in for the caller-ID ActiveX control (CLSID 105F7059-BA99-4A39-846C-381CB9CCF784), which these
// machines do not have: its members on the Telephony stand-in, its events through the connection point
// for __cCallerID, and its add_X/remove_X through the library's own event provider.
using System.Runtime.InteropServices;
using Caller_ID_ActiveX;

namespace Stubs
{
    [Guid("105F7059-BA99-4A39-846C-381CB9CCF784")]
    public class CallerIDControl : TelephonyControl, cCallerID
    {
        public CallerIDControl() : base(typeof(__cCallerID))
        {
        }

        /// <summary>The compiler takes the interface's vtable gap for no member; virtual, so that Mono maps the slot to it.</summary>
        public virtual void _VtblGap7_482()
        {
        }

        public string GetTapiStrError(int ErrorNumber) => ErrorText(ErrorNumber);

        /// <summary>
        /// Reads its lines from telephony.ini rather than from Windows' TAPI, and a missing or
        /// unreadable file gives LINEERR_INIFILECORRUPT.
        /// </summary>
        public int LineInitialize() => Initialize();

        public int LineOpen(LINECALLPRIVILEGE CallPrivilege, LINEMEDIAMODE MediaMode) => LineOpen((int)CallPrivilege, (int)MediaMode);

        public int LineSetCallPrivilege(LINECALLPRIVILEGE CallPrivilege) => LineSetCallPrivilege((int)CallPrivilege);

        public int LineGetDevDetails(ref LineDevCap DeviceType) => LineGetDevDetails<LineDevCap>(ref DeviceType);

        public void add_ProcNumber(__cCallerID_ProcNumberEventHandler value) => Events<__cCallerID_Event>().add_ProcNumber(value);

        public void remove_ProcNumber(__cCallerID_ProcNumberEventHandler value) => Events<__cCallerID_Event>().remove_ProcNumber(value);

        public void add_IncomingCall(__cCallerID_IncomingCallEventHandler value) => Events<__cCallerID_Event>().add_IncomingCall(value);

        public void remove_IncomingCall(__cCallerID_IncomingCallEventHandler value) => Events<__cCallerID_Event>().remove_IncomingCall(value);

        public void add_Ring(__cCallerID_RingEventHandler value) => Events<__cCallerID_Event>().add_Ring(value);

        public void remove_Ring(__cCallerID_RingEventHandler value) => Events<__cCallerID_Event>().remove_Ring(value);

        public void add_Connected(__cCallerID_ConnectedEventHandler value) => Events<__cCallerID_Event>().add_Connected(value);

        public void remove_Connected(__cCallerID_ConnectedEventHandler value) => Events<__cCallerID_Event>().remove_Connected(value);

        public void add_CallerID(__cCallerID_CallerIDEventHandler value) => Events<__cCallerID_Event>().add_CallerID(value);

        public void remove_CallerID(__cCallerID_CallerIDEventHandler value) => Events<__cCallerID_Event>().remove_CallerID(value);

        public void add_Disconnected(__cCallerID_DisconnectedEventHandler value) => Events<__cCallerID_Event>().add_Disconnected(value);

        public void remove_Disconnected(__cCallerID_DisconnectedEventHandler value) => Events<__cCallerID_Event>().remove_Disconnected(value);

        public void add_Idle(__cCallerID_IdleEventHandler value) => Events<__cCallerID_Event>().add_Idle(value);

        public void remove_Idle(__cCallerID_IdleEventHandler value) => Events<__cCallerID_Event>().remove_Idle(value);
    }
}
