// Stand-in for what the two ActiveX controls share, which these machines do not have: a TAPI session on
// the Telephony stand-in, the line it has open, and the COM connection point through which the control
// raises its events. Events are posted to the SynchronizationContext of the thread that created the
// control (or, where it has none, queued in order on the thread pool), so they arrive after the call
// that caused them returns.
using System;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Threading;
using System.Threading.Tasks;
using TAPI_Modem;

namespace Stubs
{
    public abstract class TelephonyControl : UCOMIConnectionPointContainer, IDisposable
    {
        const int Owner = (int)LINECALLPRIVILEGE.LINECALLPRIVILEGE_OWNER;
        readonly Type eventInterface;
        readonly ConnectionPoint point;
        readonly SynchronizationContext context = SynchronizationContext.Current;
        Task queue = Task.FromResult(0);
        object provider;
        bool initialized;
        int privilege;
        internal Line OpenLine;
        internal bool Monitoring;

        protected TelephonyControl(Type eventInterface)
        {
            this.eventInterface = eventInterface;
            point = new ConnectionPoint(this, eventInterface.GUID);
        }

        /// <summary>Creates the control stand-in whose Guid is the given CLSID, as COM activation would.</summary>
        public static object Create(Guid clsid) =>
            Activator.CreateInstance(typeof(TelephonyControl).Assembly.GetTypes().Single(t => t.IsSubclassOf(typeof(TelephonyControl)) && t.GUID == clsid));

        /// <summary>
        /// What the runtime does for a COM client's add_X/remove_X: the provider named by the event
        /// interface's ComEventInterface attribute, created once over this control.
        /// </summary>
        protected T Events<T>()
        {
            lock (point)
                return (T)(provider ?? (provider = Activator.CreateInstance(typeof(T).GetCustomAttributes(false).OfType<ComEventInterfaceAttribute>().Single().EventProvider, this)));
        }

        /// <summary>Calls the event interface's method of that name on every advised sink.</summary>
        internal void Raise(string name, params object[] args)
        {
            var method = eventInterface.GetMethod(name);
            if (method == null)
                return;
            SendOrPostCallback fire = _ =>
            {
                foreach (var sink in point.Sinks)
                {
                    try { method.Invoke(sink, args); }
                    catch (TargetInvocationException e) { Console.Error.WriteLine(e.InnerException); }
                }
            };
            if (context != null)
                context.Post(fire, null);
            else
                lock (point) queue = queue.ContinueWith(_ => fire(null));
        }

        public int LineIndex { get; set; }

        /// <summary>The control runs as in trial mode whatever key it is given.</summary>
        public int Init(string sKey) => 0;

        public int DeInit()
        {
            Dispose();
            return 0;
        }

        public void Dispose()
        {
            LineShutdown();
        }

        public string GetCountryCode()
        {
            lock (Telephony.Sync)
                return Telephony.EnsureLoaded() ? Telephony.CountryCode : "";
        }

        public string GetCityCode()
        {
            lock (Telephony.Sync)
                return Telephony.EnsureLoaded() ? Telephony.CityCode : "";
        }

        public int NumOfLines()
        {
            lock (Telephony.Sync)
                return initialized ? Telephony.Lines.Count : 0;
        }

        protected int Initialize()
        {
            lock (Telephony.Sync)
            {
                int result = Telephony.Initialize(this);
                initialized = result == 0;
                return result;
            }
        }

        public int LineShutdown()
        {
            lock (Telephony.Sync)
            {
                if (!initialized)
                    return (int)TapiError.LINEERR_UNINITIALIZED;
                OpenLine = null;
                initialized = Monitoring = false;
                Telephony.Shutdown(this);
                return 0;
            }
        }

        /// <summary>Fills either library's LineDevCap with the details of the line at LineIndex.</summary>
        protected int LineGetDevDetails<T>(ref T deviceType)
        {
            lock (Telephony.Sync)
            {
                int result = CheckDevice(LineIndex, out Line line);
                if (result != 0)
                    return result;
                object cap = deviceType;
                short voice = (short)(line.Has((int)LINEMEDIAMODE.LINEMEDIAMODE_INTERACTIVEVOICE) ? 1 : 0);
                foreach (var field in new (string, object)[] {
                    ("MediaUnknown", (short)0), ("MediaInteractivevoice", voice), ("MediaAutomatedvoice", (short)(line.Has((int)LINEMEDIAMODE.LINEMEDIAMODE_AUTOMATEDVOICE) ? 1 : 0)),
                    ("MediaDatamodem", (short)(line.Has((int)LINEMEDIAMODE.LINEMEDIAMODE_DATAMODEM) ? 1 : 0)), ("MediaG3fax", (short)0), ("TapiCapability", (short)1),
                    ("DeviceName", line.Name), ("MaxRate", line.MaxRate), ("Voice", voice), ("MonitorDigits", voice), ("GenerateDigits", voice) })
                    cap.GetType().GetField(field.Item1).SetValue(cap, field.Item2);
                deviceType = (T)cap;
                return 0;
            }
        }

        protected int LineOpen(int callPrivilege, int mediaMode)
        {
            lock (Telephony.Sync)
            {
                int result = CheckDevice(LineIndex, out Line line);
                if (result != 0)
                    return result;
                if (!line.Has(mediaMode))
                    return (int)TapiError.LINEERR_INVALMEDIAMODE;
                OpenLine = line;
                privilege = callPrivilege;
                Monitoring = false;
                return 0;
            }
        }

        /// <summary>UNINITIALIZED before LineInitialize, BADDEVICEID for an index with no line, else 0.</summary>
        int CheckDevice(int index, out Line line)
        {
            line = Telephony.At(index);
            return (int)(!initialized ? TapiError.LINEERR_UNINITIALIZED : line == null ? TapiError.LINEERR_BADDEVICEID : TapiError.SUCCESS);
        }

        /// <summary>Does what a call asks when its checks gave 0; returns their result.</summary>
        protected static int Then(int result, Action action)
        {
            if (result == 0)
                action();
            return result;
        }

        /// <summary>UNINITIALIZED before LineInitialize, INVALLINEHANDLE with no open line, else 0.</summary>
        protected int CheckLine() =>
            (int)(!initialized ? TapiError.LINEERR_UNINITIALIZED : OpenLine == null ? TapiError.LINEERR_INVALLINEHANDLE : TapiError.SUCCESS);

        /// <summary>As CheckLine, then INVALCALLHANDLE with no call, INVALCALLSTATE with a call in another state.</summary>
        protected int CheckCall(CallState? state = null)
        {
            int result = CheckLine();
            if (result != 0)
                return result;
            var call = OpenLine.Call;
            return (int)(call == null ? TapiError.LINEERR_INVALCALLHANDLE
                : state != null && call.State != state ? TapiError.LINEERR_INVALCALLSTATE : TapiError.SUCCESS);
        }

        public int LineClose()
        {
            lock (Telephony.Sync)
                return Then(CheckLine(), () => OpenLine = null);
        }

        public int LineAnswer()
        {
            lock (Telephony.Sync)
            {
                int result = CheckCall(CallState.Offering);
                if (result == (int)TapiError.LINEERR_INVALCALLSTATE)
                    result = (int)TapiError.LINEERR_INVALCALLHANDLE;
                if (result != 0)
                    return result;
                if (privilege != Owner)
                    return (int)TapiError.LINEERR_NOTOWNER;
                int request = Telephony.NextRequest();
                OpenLine.Call.State = CallState.Connected;
                Raise("ProcNumber", request, 0);
                Telephony.Notify(OpenLine, "Connected");
                return request;
            }
        }

        public int LineDrop()
        {
            lock (Telephony.Sync)
            {
                int result = CheckCall();
                if (result != 0)
                    return result;
                int request = Telephony.NextRequest();
                OpenLine.Call = null;
                Raise("ProcNumber", request, 0);
                Telephony.Notify(OpenLine, "Idle");
                return request;
            }
        }

        protected int LineSetCallPrivilege(int callPrivilege)
        {
            lock (Telephony.Sync)
                return Then(CheckCall(), () => privilege = callPrivilege);
        }

        public bool IsLineOpen() => OpenLine != null;

        public bool LineIsConnected() => OpenLine?.Call?.State == CallState.Connected;

        public string LineTranslateDialog()
        {
            Dialogs.Translate();
            return "";
        }

        public int LineConfigDialog(int lineIndex)
        {
            Line line;
            int result;
            lock (Telephony.Sync)
                result = CheckDevice(lineIndex, out line);
            return Then(result, () => Dialogs.Configure(line));
        }

        /// <summary>The name of a code; it may come boxed as int, long or string.</summary>
        protected static string ErrorText(object code)
        {
            var value = (TapiError)unchecked((int)Convert.ToInt64(code));
            return Enum.IsDefined(typeof(TapiError), value) ? value.ToString() : "Unknown TAPI error " + code;
        }

        public void FindConnectionPoint(ref Guid riid, out UCOMIConnectionPoint ppCP)
        {
            if (riid != point.Interface)
                throw new COMException("No connection point for " + riid, unchecked((int)0x80040200));
            ppCP = point;
        }

        public void EnumConnectionPoints(out UCOMIEnumConnectionPoints ppEnum) => throw new NotImplementedException();
    }
}
