/*
 * Lets .NET code subscribe with ordinary delegates to ten callbacks raised by a COM dispatch event
 * source. __cTapi declares the callbacks, which the source invokes by DispId. __cTapi_SinkHelper
 * implements that interface and forwards each call to a stored delegate. __cTapi_EventProvider
 * implements the subscription interface __cTapi_Event: on the first subscription it finds the
 * source's connection point, then advises one new helper per handler and keeps the helpers, with
 * their cookies, in a list under a lock on itself. Removing the last handler releases the
 * connection point, and disposing unadvises every remaining helper. The enums and LineDevCap
 * declare constants and a marshalled record with fixed COM identifiers.
 */
using System;
using System.Reflection;
using System.Reflection.Emit;
using System.Collections;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;
using System.Threading;

namespace TAPI_Modem
{
    /// <summary>
    /// GuidAttribute fixes the identifier this enum carries in exported COM type information. The
    /// members are distinct integer constants.
    /// </summary>
    [GuidAttribute("685B87D3-B869-4BBB-8297-E0A829158058")]
    public enum DEVICECLASS
    {
        WAVEIN = 1,
        WAVEOUT = 2,
        WAVEINOUT = 4,
        COMMDATA = 22,
    }

    /// <summary>
    /// The three values are single bits (1, 2 and 4), so each can be tested with a bitwise AND
    /// against a combined value.
    /// </summary>
    [GuidAttribute("C0F6D5DB-CCEF-41F1-B0D3-580051477B1F")]
    public enum LINECALLPRIVILEGE
    {
        LINECALLPRIVILEGE_NONE = 1,
        LINECALLPRIVILEGE_MONITOR = 2,
        LINECALLPRIVILEGE_OWNER = 4,
    }

    [GuidAttribute("4C00B18E-F03A-4E17-8BA1-D272A04EBA24")]
    public enum LINECALLSELECT
    {
        LINECALLSELECT_LINE = 1,
        LINECALLSELECT_ADDRESS = 2,
        LINECALLSELECT_CALL = 4,
    }

    /// <summary>
    /// Every member is a distinct power of two from 2 to 8192, so modes can be ORed into one int.
    /// For example, DATAMODEM | G3FAX is 16 + 32 = 48, and 48 &amp; 16 is non-zero. No member uses
    /// the value 1.
    /// </summary>
    [GuidAttribute("E445A91B-E43E-4CB2-858F-6EF6FDD4EA39")]
    public enum LINEMEDIAMODE
    {
        LINEMEDIAMODE_UNKNOWN = 2,
        LINEMEDIAMODE_INTERACTIVEVOICE = 4,
        LINEMEDIAMODE_AUTOMATEDVOICE = 8,
        LINEMEDIAMODE_DATAMODEM = 16,
        LINEMEDIAMODE_G3FAX = 32,
        LINEMEDIAMODE_TDD = 64,
        LINEMEDIAMODE_G4FAX = 128,
        LINEMEDIAMODE_DIGITALDATA = 256,
        LINEMEDIAMODE_TELETEX = 512,
        LINEMEDIAMODE_VIDEOTEX = 1024,
        LINEMEDIAMODE_TELEX = 2048,
        LINEMEDIAMODE_MIXED = 4096,
        LINEMEDIAMODE_ADSI = 8192,
    }

    /// <summary>
    /// The eight members are the powers of two from 1 to 128, one bit each, so any combination fits
    /// in the low byte of an int.
    /// </summary>
    [GuidAttribute("03193255-4A8B-42A6-B82C-A89FD579FD2B")]
    public enum LINETERMMODE
    {
        LINETERMMODE_BUTTONS = 1,
        LINETERMMODE_LAMPS = 2,
        LINETERMMODE_DISPLAY = 4,
        LINETERMMODE_RINGER = 8,
        LINETERMMODE_HOOKSWITCH = 16,
        LINETERMMODE_MEDIATOLINE = 32,
        LINETERMMODE_MEDIAFROMLINE = 64,
        LINETERMMODE_MEDIABIDIRECT = 128,
    }

    /// <summary>
    /// Single-bit values 1, 2 and 4, so several devices can be combined in one int.
    /// </summary>
    [GuidAttribute("705BBA4F-720C-4A9F-97FF-5596BEC2ED7D")]
    public enum PHONEHOOKSWITCHDEV
    {
        PHONEHOOKSWITCHDEV_HANDSET = 1,
        PHONEHOOKSWITCHDEV_SPEAKER = 2,
        PHONEHOOKSWITCHDEV_HEADSET = 4,
    }

    /// <summary>
    /// Powers of two from 1 to 16, one bit per mode.
    /// </summary>
    [GuidAttribute("9FA6522C-C75F-4DAB-8DF8-AE9BF270C5C6")]
    public enum PHONEHOOKSWITCHMODE
    {
        PHONEHOOKSWITCHMODE_ONHOOK = 1,
        PHONEHOOKSWITCHMODE_MIC = 2,
        PHONEHOOKSWITCHMODE_SPEAKER = 4,
        PHONEHOOKSWITCHMODE_MICSPEAKER = 8,
        PHONEHOOKSWITCHMODE_UNKNOWN = 16,
    }

    /// <summary>
    /// Sequential layout keeps the declared field order, and Pack=4 caps alignment at 4 bytes. The
    /// six shorts fill offsets 0 to 11, and the BSTR pointer starts at 12. On 32-bit, MaxRate lands
    /// at 16, the last shorts at 20, 22 and 24, and the size is 28. On 64-bit, the 8-byte pointer
    /// pushes MaxRate to 20 and the shorts to 24, 26 and 28, giving a size of 32.
    /// </summary>
    [GuidAttribute("2D63E710-D70B-4E41-B1A4-5E9F17793F92"), StructLayout(LayoutKind.Sequential, Pack=4)]
    public struct LineDevCap
    {
        public short MediaUnknown;
        public short MediaInteractivevoice;
        public short MediaAutomatedvoice;
        public short MediaDatamodem;
        public short MediaG3fax;
        public short TapiCapability;
        /// <summary>
        /// The native struct holds only a pointer to a BSTR, not the characters, which is why the
        /// field occupies pointer size in the layout above.
        /// </summary>
        [MarshalAs(UnmanagedType.BStr)]
        public string DeviceName;
        public int MaxRate;
        public short Voice;
        public short MonitorDigits;
        public short GenerateDigits;
    }

    /// <summary>
    /// ComImport with InterfaceIsIDispatch means the source reaches these methods through IDispatch
    /// by DispId 1 to 10. The DispIds, not the order of declaration, must match the source's event
    /// interface for a callback to reach the right method.
    /// </summary>
    [ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch), GuidAttribute("8F8A3847-1A4D-4D91-8E50-EB9467206889"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface __cTapi
    {
        [DispId(0x00000001), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void ProcNumber([In]int ProcNumber,[In]int ResultNumber);
        [DispId(0x00000002), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void Dialing();
        [DispId(0x00000003), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void IncomingCall();
        [DispId(0x00000004), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void Ring([In]int RingNumber);
        [DispId(0x00000005), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void Connected();
        /// <summary>
        /// Both strings cross as BSTRs, name first and then number. The delegate type and the sink
        /// helper keep that same order.
        /// </summary>
        [DispId(0x00000006), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void CallerID([In, MarshalAs(UnmanagedType.BStr)]string CallerName,[In, MarshalAs(UnmanagedType.BStr)]string CallerNumber);
        [DispId(0x00000007), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void MonitorDigit([In, MarshalAs(UnmanagedType.BStr)]string Digit);
        [DispId(0x00000008), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DoneGenerateDigits();
        [DispId(0x00000009), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void Disconnected();
        [DispId(0x0000000a), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void Idle();
    }

    /// <summary>
    /// ClassInterface(None) exposes only __cTapi to COM, so the source's dispatch calls land on
    /// these methods. Each helper is advised on its own and serves one subscription.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class __cTapi_SinkHelper : __cTapi
    {
        /// <summary>
        /// The add_X method fills just one of these ten delegate fields per helper. A helper
        /// therefore forwards only the event it was created for, and its other nine methods return
        /// without doing anything.
        /// </summary>
        public __cTapi_IdleEventHandler m_IdleDelegate;
        public __cTapi_DisconnectedEventHandler m_DisconnectedDelegate;
        public __cTapi_DoneGenerateDigitsEventHandler m_DoneGenerateDigitsDelegate;
        public __cTapi_MonitorDigitEventHandler m_MonitorDigitDelegate;
        public __cTapi_CallerIDEventHandler m_CallerIDDelegate;
        public __cTapi_ConnectedEventHandler m_ConnectedDelegate;
        public __cTapi_RingEventHandler m_RingDelegate;
        public __cTapi_IncomingCallEventHandler m_IncomingCallDelegate;
        public __cTapi_DialingEventHandler m_DialingDelegate;
        public __cTapi_ProcNumberEventHandler m_ProcNumberDelegate;
        /// <summary>
        /// Cookie returned by Advise for this helper. remove_X and the finalizer pass it to
        /// Unadvise to disconnect exactly this helper and no other.
        /// </summary>
        public int m_dwCookie;
        /// <summary>
        /// DispId 10. It forwards only when this helper was created for Idle, so helpers advised
        /// for other events ignore the call.
        /// </summary>
        public void Idle()
        {
            if (m_IdleDelegate != null)
            {
                m_IdleDelegate();
            }
            return;
        }
        public void Disconnected()
        {
            if (m_DisconnectedDelegate != null)
            {
                m_DisconnectedDelegate();
            }
            return;
        }
        public void DoneGenerateDigits()
        {
            if (m_DoneGenerateDigitsDelegate != null)
            {
                m_DoneGenerateDigitsDelegate();
            }
            return;
        }
        /// <summary>
        /// The digit string is passed on as received, with no parsing or validation.
        /// </summary>
        public void MonitorDigit(string digit)
        {
            if (m_MonitorDigitDelegate != null)
            {
                m_MonitorDigitDelegate(digit);
            }
            return;
        }
        /// <summary>
        /// Forwards both values unchanged and in the same order, name then number.
        /// </summary>
        public void CallerID(string callerName,string callerNumber)
        {
            if (m_CallerIDDelegate != null)
            {
                m_CallerIDDelegate(callerName,callerNumber);
            }
            return;
        }
        public void Connected()
        {
            if (m_ConnectedDelegate != null)
            {
                m_ConnectedDelegate();
            }
            return;
        }
        /// <summary>
        /// ringNumber is handed to the handler unchanged; the helper keeps no count of its own.
        /// </summary>
        public void Ring(int ringNumber)
        {
            if (m_RingDelegate != null)
            {
                m_RingDelegate(ringNumber);
            }
            return;
        }
        public void IncomingCall()
        {
            if (m_IncomingCallDelegate != null)
            {
                m_IncomingCallDelegate();
            }
            return;
        }
        public void Dialing()
        {
            if (m_DialingDelegate != null)
            {
                m_DialingDelegate();
            }
            return;
        }
        /// <summary>
        /// Both integers pass straight through in the order the source sends them.
        /// </summary>
        public void ProcNumber(int procNumber,int resultNumber)
        {
            if (m_ProcNumberDelegate != null)
            {
                m_ProcNumberDelegate(procNumber,resultNumber);
            }
            return;
        }
        /// <summary>
        /// Internal, so only code in this assembly creates helpers; in the code shown, that is the
        /// add_X methods. Every delegate starts null and the cookie 0 until the provider advises
        /// the helper and stores the cookie Advise returned.
        /// </summary>
        internal __cTapi_SinkHelper() : base()
        {
            this.m_dwCookie = 0;
            this.m_IdleDelegate = null;
            this.m_DisconnectedDelegate = null;
            this.m_DoneGenerateDigitsDelegate = null;
            this.m_MonitorDigitDelegate = null;
            this.m_CallerIDDelegate = null;
            this.m_ConnectedDelegate = null;
            this.m_RingDelegate = null;
            this.m_IncomingCallDelegate = null;
            this.m_DialingDelegate = null;
            this.m_ProcNumberDelegate = null;
            return;
        }
    }

    /// <summary>
    /// Each delegate type mirrors the parameter list of the __cTapi method of the same name,
    /// including BSTR marshalling on strings. ComVisible(false) keeps these types out of COM
    /// exports.
    /// </summary>
    [ComVisible(false)]
    public delegate void __cTapi_ProcNumberEventHandler([In]int ProcNumber,[In]int ResultNumber);

    [ComVisible(false)]
    public delegate void __cTapi_DialingEventHandler();

    [ComVisible(false)]
    public delegate void __cTapi_IncomingCallEventHandler();

    [ComVisible(false)]
    public delegate void __cTapi_RingEventHandler([In]int RingNumber);

    [ComVisible(false)]
    public delegate void __cTapi_ConnectedEventHandler();

    /// <summary>
    /// Same parameter order as __cTapi.CallerID, so the sink helper can pass its arguments straight
    /// through.
    /// </summary>
    [ComVisible(false)]
    public delegate void __cTapi_CallerIDEventHandler([In, MarshalAs(UnmanagedType.BStr)]string CallerName,[In, MarshalAs(UnmanagedType.BStr)]string CallerNumber);

    [ComVisible(false)]
    public delegate void __cTapi_MonitorDigitEventHandler([In, MarshalAs(UnmanagedType.BStr)]string Digit);

    [ComVisible(false)]
    public delegate void __cTapi_DoneGenerateDigitsEventHandler();

    [ComVisible(false)]
    public delegate void __cTapi_DisconnectedEventHandler();

    [ComVisible(false)]
    public delegate void __cTapi_IdleEventHandler();

    /// <summary>
    /// Subscription side of __cTapi: the runtime routes these calls to __cTapi_EventProvider.
    /// </summary>
    [ComEventInterface(typeof(__cTapi), typeof(__cTapi_EventProvider)), ComVisible(false)]
    public interface __cTapi_Event
    {
        /// <summary>
        /// Each add_X/remove_X pair backs one event and takes the delegate type of the matching
        /// __cTapi callback. Subscribing and unsubscribing are routed to the provider's methods of
        /// the same names.
        /// </summary>
        void add_ProcNumber(__cTapi_ProcNumberEventHandler handler);
        void remove_ProcNumber(__cTapi_ProcNumberEventHandler handler);
        void add_Dialing(__cTapi_DialingEventHandler handler);
        void remove_Dialing(__cTapi_DialingEventHandler handler);
        void add_IncomingCall(__cTapi_IncomingCallEventHandler handler);
        void remove_IncomingCall(__cTapi_IncomingCallEventHandler handler);
        void add_Ring(__cTapi_RingEventHandler handler);
        void remove_Ring(__cTapi_RingEventHandler handler);
        void add_Connected(__cTapi_ConnectedEventHandler handler);
        void remove_Connected(__cTapi_ConnectedEventHandler handler);
        void add_CallerID(__cTapi_CallerIDEventHandler handler);
        void remove_CallerID(__cTapi_CallerIDEventHandler handler);
        void add_MonitorDigit(__cTapi_MonitorDigitEventHandler handler);
        void remove_MonitorDigit(__cTapi_MonitorDigitEventHandler handler);
        void add_DoneGenerateDigits(__cTapi_DoneGenerateDigitsEventHandler handler);
        void remove_DoneGenerateDigits(__cTapi_DoneGenerateDigitsEventHandler handler);
        void add_Disconnected(__cTapi_DisconnectedEventHandler handler);
        void remove_Disconnected(__cTapi_DisconnectedEventHandler handler);
        void add_Idle(__cTapi_IdleEventHandler handler);
        void remove_Idle(__cTapi_IdleEventHandler handler);
    }

    /// <summary>
    /// Every add_X and remove_X, and the finalizer, locks on this instance, so the helper list and
    /// the connection point are never changed by two threads at once.
    /// </summary>
    internal sealed class __cTapi_EventProvider : IDisposable, __cTapi_Event
    {
        /// <summary>
        /// Set once by the constructor and only read afterwards. It is the object asked for the
        /// connection point.
        /// </summary>
        private UCOMIConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Null until the first add and again after the last matching removal. Otherwise it holds
        /// one helper per subscribed handler, in subscription order.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null means not yet found, or already released. The add_X methods test it to decide
        /// whether Init must run first.
        /// </summary>
        private UCOMIConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Runs only while m_ConnectionPoint is null. It both finds the connection point and starts
        /// an empty helper list, so the two fields become non-null together.
        /// </summary>
        private void Init()
        {
            UCOMIConnectionPoint connectionPoint;
            Guid eventsGuid;
            // The GUID is built from these sixteen bytes and handed to FindConnectionPoint as the
            // interface whose connection point is wanted.
            eventsGuid = new Guid(new byte[] { 0x47, 0x38, 0x8A, 0x8F, 0x4D, 0x1A, 0x91, 0x4D, 0x8E, 0x50, 0xEB, 0x94, 0x67, 0x20, 0x68, 0x89 });
            // If the container has no connection point for this GUID, the failure surfaces as an
            // exception. Neither field is then assigned, so the next add calls Init again.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref eventsGuid, out connectionPoint);
            this.m_ConnectionPoint = connectionPoint;
            // A new list replaces any earlier one. This is harmless because Init only runs when
            // the previous list was dropped with the connection point.
            this.m_aEventSinkHelpers = new ArrayList();
            return;
        }
        public void add_Idle(__cTapi_IdleEventHandler handler)
        {
            // The lock covers initialisation, Advise and the list update together, so two threads
            // adding the first handler at once cannot both run Init.
            Monitor.Enter(this);
            try
            {
                // The connection point is found lazily, so a provider that never gets a subscriber
                // makes no COM call beyond the cast in its constructor.
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                // Each handler gets its own helper and its own Advise, even when the same handler
                // is added twice. In that case the callback runs twice per event, and each remove
                // takes away one.
                __cTapi_SinkHelper helper = new __cTapi_SinkHelper();
                int cookie;
                // If Advise throws, the helper is never added to the list, and the finally block
                // still releases the lock.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_IdleDelegate = handler;
                // Recording the helper lets remove_Idle find it by its delegate and pass its
                // cookie to Unadvise.
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }
        public void remove_Idle(__cTapi_IdleEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                // The list is null before any add and after the last removal; nothing is removed
                // then.
                int count = (this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count;
                // count is read once before the loop. This is safe only because the loop stops at
                // the first removal, which shifts the later items down.
                for (int index = 0; index < count; index++)
                {
                    __cTapi_SinkHelper helper = (__cTapi_SinkHelper)(this.m_aEventSinkHelpers[index]);
                    // Delegate Equals compares target and method, so a new delegate made from the
                    // same instance method matches. A helper created for another event has a null
                    // Idle field and is skipped.
                    if (helper.m_IdleDelegate == null || !helper.m_IdleDelegate.Equals(handler))
                    {
                        continue;
                    }
                    // Taking the helper out of the list before Unadvise means a later remove
                    // cannot match it again.
                    this.m_aEventSinkHelpers.RemoveAt(index);
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    // count is the size before this removal, so a value of 1 means the list is now
                    // empty. For example, with helpers [Idle h1, Ring h2], remove_Idle(h1) sees
                    // count 2 and keeps the connection point; a following remove_Ring(h2) sees
                    // count 1, releases it and nulls both fields.
                    if (count <= 1)
                    {
                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                        this.m_ConnectionPoint = null;
                        this.m_aEventSinkHelpers = null;
                    }
                    // Only the first match is removed. If the handler was added twice, one
                    // subscription remains until the handler is removed again.
                    break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }
        public void add_Disconnected(__cTapi_DisconnectedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                __cTapi_SinkHelper helper = new __cTapi_SinkHelper();
                int cookie;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // Same lazy init and Advise steps as add_Idle. Only the Disconnected delegate is
                // set, so this helper's other callbacks do nothing.
                helper.m_DisconnectedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }
        public void remove_Disconnected(__cTapi_DisconnectedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                int count = (this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count;
                for (int index = 0; index < count; index++)
                {
                    __cTapi_SinkHelper helper = (__cTapi_SinkHelper)(this.m_aEventSinkHelpers[index]);
                    // A handler that was never added finds no match. The loop then ends without
                    // changing the list or the connection point, and nothing is thrown.
                    if (helper.m_DisconnectedDelegate == null || !helper.m_DisconnectedDelegate.Equals(handler))
                    {
                        continue;
                    }
                    this.m_aEventSinkHelpers.RemoveAt(index);
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    if (count <= 1)
                    {
                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                        this.m_ConnectionPoint = null;
                        this.m_aEventSinkHelpers = null;
                    }
                    break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }
        public void add_DoneGenerateDigits(__cTapi_DoneGenerateDigitsEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                __cTapi_SinkHelper helper = new __cTapi_SinkHelper();
                int cookie;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // The helper stores the handler for DispId 8 only. Removal later looks for this
                // same delegate in the same field.
                helper.m_DoneGenerateDigitsDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }
        public void remove_DoneGenerateDigits(__cTapi_DoneGenerateDigitsEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                int count = (this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count;
                for (int index = 0; index < count; index++)
                {
                    __cTapi_SinkHelper helper = (__cTapi_SinkHelper)(this.m_aEventSinkHelpers[index]);
                    if (helper.m_DoneGenerateDigitsDelegate == null || !helper.m_DoneGenerateDigitsDelegate.Equals(handler))
                    {
                        continue;
                    }
                    // The helper is removed from the list before Unadvise, and the release step
                    // below depends on count taken before this removal.
                    this.m_aEventSinkHelpers.RemoveAt(index);
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    if (count <= 1)
                    {
                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                        this.m_ConnectionPoint = null;
                        this.m_aEventSinkHelpers = null;
                    }
                    break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }
        public void add_MonitorDigit(__cTapi_MonitorDigitEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                __cTapi_SinkHelper helper = new __cTapi_SinkHelper();
                int cookie;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // The helper keeps this handler in its MonitorDigit field, so each digit string
                // the source reports is passed to it unchanged.
                helper.m_MonitorDigitDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }
        public void remove_MonitorDigit(__cTapi_MonitorDigitEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                int count = (this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count;
                for (int index = 0; index < count; index++)
                {
                    __cTapi_SinkHelper helper = (__cTapi_SinkHelper)(this.m_aEventSinkHelpers[index]);
                    // Only helpers whose MonitorDigit field equals the handler qualify; helpers
                    // created for other events always have null here.
                    if (helper.m_MonitorDigitDelegate == null || !helper.m_MonitorDigitDelegate.Equals(handler))
                    {
                        continue;
                    }
                    this.m_aEventSinkHelpers.RemoveAt(index);
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    if (count <= 1)
                    {
                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                        this.m_ConnectionPoint = null;
                        this.m_aEventSinkHelpers = null;
                    }
                    break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }
        public void add_CallerID(__cTapi_CallerIDEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                __cTapi_SinkHelper helper = new __cTapi_SinkHelper();
                int cookie;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // A CallerID handler receives the name and number strings exactly as the helper
                // gets them from the source.
                helper.m_CallerIDDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }
        public void remove_CallerID(__cTapi_CallerIDEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                int count = (this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count;
                for (int index = 0; index < count; index++)
                {
                    __cTapi_SinkHelper helper = (__cTapi_SinkHelper)(this.m_aEventSinkHelpers[index]);
                    // Matching uses the CallerID field only, so a handler subscribed to another
                    // event as well is left there.
                    if (helper.m_CallerIDDelegate == null || !helper.m_CallerIDDelegate.Equals(handler))
                    {
                        continue;
                    }
                    this.m_aEventSinkHelpers.RemoveAt(index);
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    if (count <= 1)
                    {
                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                        this.m_ConnectionPoint = null;
                        this.m_aEventSinkHelpers = null;
                    }
                    break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }
        public void add_Connected(__cTapi_ConnectedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                __cTapi_SinkHelper helper = new __cTapi_SinkHelper();
                int cookie;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // This helper is advised on the same connection point as all the others, so each
                // Connected call from the source reaches every helper, and only helpers with this
                // field set pass it on.
                helper.m_ConnectedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }
        public void remove_Connected(__cTapi_ConnectedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                int count = (this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count;
                for (int index = 0; index < count; index++)
                {
                    __cTapi_SinkHelper helper = (__cTapi_SinkHelper)(this.m_aEventSinkHelpers[index]);
                    if (helper.m_ConnectedDelegate == null || !helper.m_ConnectedDelegate.Equals(handler))
                    {
                        continue;
                    }
                    // Removing one Connected subscription leaves the connection point in place
                    // while other helpers remain in the list.
                    this.m_aEventSinkHelpers.RemoveAt(index);
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    if (count <= 1)
                    {
                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                        this.m_ConnectionPoint = null;
                        this.m_aEventSinkHelpers = null;
                    }
                    break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }
        public void add_Ring(__cTapi_RingEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                __cTapi_SinkHelper helper = new __cTapi_SinkHelper();
                int cookie;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // The ring count from the source reaches this handler through the helper's Ring
                // method.
                helper.m_RingDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }
        public void remove_Ring(__cTapi_RingEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                int count = (this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count;
                for (int index = 0; index < count; index++)
                {
                    __cTapi_SinkHelper helper = (__cTapi_SinkHelper)(this.m_aEventSinkHelpers[index]);
                    if (helper.m_RingDelegate == null || !helper.m_RingDelegate.Equals(handler))
                    {
                        continue;
                    }
                    this.m_aEventSinkHelpers.RemoveAt(index);
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    // The same count rule applies: only the removal that empties the list releases
                    // the connection point and drops the list.
                    if (count <= 1)
                    {
                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                        this.m_ConnectionPoint = null;
                        this.m_aEventSinkHelpers = null;
                    }
                    break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }
        public void add_IncomingCall(__cTapi_IncomingCallEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                __cTapi_SinkHelper helper = new __cTapi_SinkHelper();
                int cookie;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // Same pattern as the other add_X methods, with the IncomingCall field (DispId 3)
                // as the only one set.
                helper.m_IncomingCallDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }
        public void remove_IncomingCall(__cTapi_IncomingCallEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                int count = (this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count;
                for (int index = 0; index < count; index++)
                {
                    __cTapi_SinkHelper helper = (__cTapi_SinkHelper)(this.m_aEventSinkHelpers[index]);
                    if (helper.m_IncomingCallDelegate == null || !helper.m_IncomingCallDelegate.Equals(handler))
                    {
                        continue;
                    }
                    // The match is removed at its current index, and the loop breaks right after,
                    // so the stale count is never used again.
                    this.m_aEventSinkHelpers.RemoveAt(index);
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    if (count <= 1)
                    {
                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                        this.m_ConnectionPoint = null;
                        this.m_aEventSinkHelpers = null;
                    }
                    break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }
        public void add_Dialing(__cTapi_DialingEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                __cTapi_SinkHelper helper = new __cTapi_SinkHelper();
                int cookie;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // This handler is stored in the Dialing field, the target for DispId 2.
                helper.m_DialingDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }
        public void remove_Dialing(__cTapi_DialingEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                int count = (this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count;
                for (int index = 0; index < count; index++)
                {
                    __cTapi_SinkHelper helper = (__cTapi_SinkHelper)(this.m_aEventSinkHelpers[index]);
                    if (helper.m_DialingDelegate == null || !helper.m_DialingDelegate.Equals(handler))
                    {
                        continue;
                    }
                    // Dialing subscriptions are removed one at a time, in the order they were
                    // added.
                    this.m_aEventSinkHelpers.RemoveAt(index);
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    if (count <= 1)
                    {
                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                        this.m_ConnectionPoint = null;
                        this.m_aEventSinkHelpers = null;
                    }
                    break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }
        public void add_ProcNumber(__cTapi_ProcNumberEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                __cTapi_SinkHelper helper = new __cTapi_SinkHelper();
                int cookie;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // The handler receives both integers from DispId 1 in their original order.
                helper.m_ProcNumberDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }
        public void remove_ProcNumber(__cTapi_ProcNumberEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                int count = (this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count;
                for (int index = 0; index < count; index++)
                {
                    __cTapi_SinkHelper helper = (__cTapi_SinkHelper)(this.m_aEventSinkHelpers[index]);
                    if (helper.m_ProcNumberDelegate == null || !helper.m_ProcNumberDelegate.Equals(handler))
                    {
                        continue;
                    }
                    this.m_aEventSinkHelpers.RemoveAt(index);
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    // If this was the only helper, the connection point is released and both
                    // fields return to null. A later add then runs Init and starts afresh.
                    if (count <= 1)
                    {
                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                        this.m_ConnectionPoint = null;
                        this.m_aEventSinkHelpers = null;
                    }
                    break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }
        /// <summary>
        /// Unadvises every helper still in the list and releases the connection point, so no
        /// handler is called afterwards.
        /// </summary>
        ~__cTapi_EventProvider()
        {
            // Takes the same lock as add_X and remove_X, so cleanup does not interleave with a
            // subscription change when called through Dispose.
            Monitor.Enter(this);
            try
            {
                // A null connection point means either nothing was ever subscribed or the last
                // handler was already removed, so there is nothing to unadvise.
                if (this.m_ConnectionPoint != null)
                {
                    // The list is non-null whenever the connection point is, because Init sets
                    // both and the last removal clears both.
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        __cTapi_SinkHelper helper = (__cTapi_SinkHelper)(this.m_aEventSinkHelpers[index]);
                        // Every remaining helper is disconnected by its own cookie, whatever event
                        // it was created for.
                        this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    }
                    // The connection point is released once, after all its helpers are unadvised.
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                }
            }
            catch (Exception)
            {
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }
        public void Dispose()
        {
            // Invoking Object.Finalize through reflection dispatches to the override above, so the
            // unadvise-and-release cleanup runs now, on the calling thread.
            typeof(object).GetMethod("Finalize", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(this, null);
            // The cleanup has already run, so the garbage collector is told not to queue the
            // finalizer for this instance as well.
            GC.SuppressFinalize(this);
            return;
        }
        /// <summary>
        /// The constructor only stores the container; no connection point is looked up until the
        /// first add_X.
        /// </summary>
        public __cTapi_EventProvider(object connectionPointContainer)
        {
            // The cast throws InvalidCastException if the object does not implement the connection
            // point container interface, so a bad argument fails here rather than on the first
            // subscription.
            this.m_ConnectionPointContainer = (UCOMIConnectionPointContainer)connectionPointContainer;
            return;
        }
    }
}
