// Stand-in for the modem ActiveX control (CLSID 6EB7780E-2459-4346-B7A8-C510A1C3FEDE), which these
// machines do not have: what it shares with the caller-ID control comes from TelephonyControl; here are
// the calls on a call (make call, digits, hold, handoff), lineGetID and the phone devices (the lines that
// have a handset), its events through the connection point for __cTapi, and its add_X/remove_X through
// the library's own event provider.
using System;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using TAPI_Modem;

namespace Stubs
{
    [Guid("6EB7780E-2459-4346-B7A8-C510A1C3FEDE")]
    public sealed class TapiControl : TelephonyControl, cTapi
    {
        bool phoneInitialized;
        Line phone;

        public TapiControl() : base(typeof(__cTapi))
        {
        }

        public int PhoneIndex { get; set; }

        public string GetTapiStrError(ref object ErrorNumber) => ErrorText(ErrorNumber);

        public object LineInitialize() => Initialize();

        public int LineOpen(LINECALLPRIVILEGE CallPrivilege, LINEMEDIAMODE MediaMode) => LineOpen((int)CallPrivilege, (int)MediaMode);

        public int LineSetCallPrivilege(LINECALLPRIVILEGE CallPrivilege) => LineSetCallPrivilege((int)CallPrivilege);

        public int LineConfigDialog(string LineIndex) =>
            int.TryParse(LineIndex, out int index) ? LineConfigDialog(index) : (int)TapiError.LINEERR_BADDEVICEID;

        public int LineGetDevDetails(ref LineDevCap DeviceType) => LineGetDevDetails<LineDevCap>(ref DeviceType);

        public int LineMakeCall(string Number)
        {
            lock (Telephony.Sync)
            {
                int result = CheckLine();
                if (result != 0)
                    return result;
                if (string.IsNullOrWhiteSpace(Number))
                    return (int)TapiError.LINEERR_INVALADDRESS;
                if (OpenLine.Call != null)
                    return (int)TapiError.LINEERR_INVALCALLSTATE;
                int request = Telephony.NextRequest();
                // No number is dialled anywhere: the call stays Dialing until the far end's answer
                // command, while the real control dials over the modem.
                OpenLine.Call = new Call { State = CallState.Dialing, Number = Number };
                Raise("ProcNumber", request, 0);
                Telephony.Notify(OpenLine, "Dialing");
                return request;
            }
        }

        public int LineGenerateDigits(string Digits)
        {
            lock (Telephony.Sync)
            {
                int result = CheckCall(CallState.Connected);
                if (result != 0)
                    return result;
                if (string.IsNullOrEmpty(Digits) || Digits.Any(d => "0123456789ABCDabcd*#!,".IndexOf(d) < 0))
                    return (int)TapiError.LINEERR_INVALDIGITS;
                // No tones are sent; DoneGenerateDigits is raised as soon as the digits pass the
                // check.
                Raise("DoneGenerateDigits");
                return 0;
            }
        }

        public int LineMonitorDigits(bool Status)
        {
            lock (Telephony.Sync)
                return Then(CheckCall(), () => Monitoring = Status);
        }

        public int lineHold() => MoveCall(CallState.Connected, CallState.OnHold);

        public int lineUnhold() => MoveCall(CallState.OnHold, CallState.Connected);

        int MoveCall(CallState from, CallState to)
        {
            lock (Telephony.Sync)
                return Then(CheckCall(from), () => OpenLine.Call.State = to);
        }

        /// <summary>Hands the call to the program of that name in the working folder, keeping a monitor's privilege.</summary>
        public int LineHandoff(string lpszFileName, LINEMEDIAMODE dwMediaMode)
        {
            lock (Telephony.Sync)
            {
                int result = CheckCall();
                if (result != 0)
                    return result;
                if (!File.Exists(lpszFileName))
                    return (int)TapiError.LINEERR_TARGETNOTFOUND;
                return LineSetCallPrivilege((int)LINECALLPRIVILEGE.LINECALLPRIVILEGE_MONITOR);
            }
        }

        /// <summary>
        /// Both arguments are ignored; only the line check is returned.
        /// </summary>
        public object LineSetTerminal(LINECALLSELECT dwSelect, LINETERMMODE dwTerminalModes) => CheckLine();

        /// <summary>The wave device id for the wave classes, an open handle on the comm port for COMMDATA.</summary>
        public int lineGetID(ref DEVICECLASS lDeviceClass)
        {
            lock (Telephony.Sync)
            {
                int result = CheckLine();
                if (result != 0)
                    return result;
                if (lDeviceClass == DEVICECLASS.COMMDATA)
                    return OpenLine.CommPort == "" ? (int)TapiError.LINEERR_INVALDEVICECLASS : Telephony.OpenHandle(OpenLine.CommPort);
                return OpenLine.WaveId > 0 && Enum.IsDefined(typeof(DEVICECLASS), lDeviceClass) ? OpenLine.WaveId : (int)TapiError.LINEERR_INVALDEVICECLASS;
            }
        }

        public bool CloseOpenedHandle(int lHandle)
        {
            lock (Telephony.Sync)
                return Telephony.CloseHandle(lHandle);
        }

        public int PhoneInitialize()
        {
            lock (Telephony.Sync)
            {
                phoneInitialized = Telephony.EnsureLoaded();
                return (int)(phoneInitialized ? TapiError.SUCCESS : TapiError.LINEERR_INIFILECORRUPT);
            }
        }

        public int NumOfPhones()
        {
            lock (Telephony.Sync)
                return phoneInitialized ? Telephony.Lines.Count(l => l.Handset) : 0;
        }

        public int PhoneOpen()
        {
            lock (Telephony.Sync)
            {
                if (!phoneInitialized)
                    return (int)TapiError.PHONEERR_UNINITIALIZED;
                phone = Telephony.Lines.Where(l => l.Handset).ElementAtOrDefault(PhoneIndex);
                return (int)(phone == null ? TapiError.PHONEERR_BADDEVICEID : TapiError.SUCCESS);
            }
        }

        public int PhoneClose() => Then(CheckPhone(), () => phone = null);

        public bool IsPhoneOpen() => phone != null;

        public int PhoneShutdown()
        {
            if (!phoneInitialized)
                return (int)TapiError.PHONEERR_UNINITIALIZED;
            phone = null;
            phoneInitialized = false;
            return 0;
        }

        /// <summary>
        /// Both arguments are ignored; no hook switch changes.
        /// </summary>
        public int PhoneSetHookSwitch(PHONEHOOKSWITCHDEV dwHookSwitchDevs, PHONEHOOKSWITCHMODE dwHookSwitchMode) => CheckPhone();

        int CheckPhone() =>
            (int)(!phoneInitialized ? TapiError.PHONEERR_UNINITIALIZED : phone == null ? TapiError.PHONEERR_INVALPHONEHANDLE : TapiError.SUCCESS);

        public void add_ProcNumber(__cTapi_ProcNumberEventHandler handler) => Events<__cTapi_Event>().add_ProcNumber(handler);

        public void remove_ProcNumber(__cTapi_ProcNumberEventHandler handler) => Events<__cTapi_Event>().remove_ProcNumber(handler);

        public void add_Dialing(__cTapi_DialingEventHandler handler) => Events<__cTapi_Event>().add_Dialing(handler);

        public void remove_Dialing(__cTapi_DialingEventHandler handler) => Events<__cTapi_Event>().remove_Dialing(handler);

        public void add_IncomingCall(__cTapi_IncomingCallEventHandler handler) => Events<__cTapi_Event>().add_IncomingCall(handler);

        public void remove_IncomingCall(__cTapi_IncomingCallEventHandler handler) => Events<__cTapi_Event>().remove_IncomingCall(handler);

        public void add_Ring(__cTapi_RingEventHandler handler) => Events<__cTapi_Event>().add_Ring(handler);

        public void remove_Ring(__cTapi_RingEventHandler handler) => Events<__cTapi_Event>().remove_Ring(handler);

        public void add_Connected(__cTapi_ConnectedEventHandler handler) => Events<__cTapi_Event>().add_Connected(handler);

        public void remove_Connected(__cTapi_ConnectedEventHandler handler) => Events<__cTapi_Event>().remove_Connected(handler);

        public void add_CallerID(__cTapi_CallerIDEventHandler handler) => Events<__cTapi_Event>().add_CallerID(handler);

        public void remove_CallerID(__cTapi_CallerIDEventHandler handler) => Events<__cTapi_Event>().remove_CallerID(handler);

        public void add_MonitorDigit(__cTapi_MonitorDigitEventHandler handler) => Events<__cTapi_Event>().add_MonitorDigit(handler);

        public void remove_MonitorDigit(__cTapi_MonitorDigitEventHandler handler) => Events<__cTapi_Event>().remove_MonitorDigit(handler);

        public void add_DoneGenerateDigits(__cTapi_DoneGenerateDigitsEventHandler handler) => Events<__cTapi_Event>().add_DoneGenerateDigits(handler);

        public void remove_DoneGenerateDigits(__cTapi_DoneGenerateDigitsEventHandler handler) => Events<__cTapi_Event>().remove_DoneGenerateDigits(handler);

        public void add_Disconnected(__cTapi_DisconnectedEventHandler handler) => Events<__cTapi_Event>().add_Disconnected(handler);

        public void remove_Disconnected(__cTapi_DisconnectedEventHandler handler) => Events<__cTapi_Event>().remove_Disconnected(handler);

        public void add_Idle(__cTapi_IdleEventHandler handler) => Events<__cTapi_Event>().add_Idle(handler);

        public void remove_Idle(__cTapi_IdleEventHandler handler) => Events<__cTapi_Event>().remove_Idle(handler);
    }
}
