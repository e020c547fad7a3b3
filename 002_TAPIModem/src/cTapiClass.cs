/*
 * Declares the creatable COM class behind cTapi as a ComImport class. None of its members has a
 * managed body. Every method and property repeats the signature and DispId of its counterpart in
 * _cTapi, and the runtime routes each call to the COM object created from this class's Guid. The
 * add_ and remove_ pairs implement the events of __cTapi_Event. The runtime hooks them to the
 * source interface named in ComSourceInterfaces, so the component's callbacks reach managed
 * delegates. A new cTapi() expression is redirected here, which is why signatures in both files
 * must be changed together.
 */
namespace TAPI_Modem
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// ClassInterfaceType.None means no class interface is generated, so clients reach the object
    /// only through _cTapi, cTapi and __cTapi_Event. FCanCreate marks the class as creatable, and
    /// the Guid is the class ID used to create the COM object. The ComSourceInterfaces string is a
    /// null-separated list of source interface names ending in a double null. The runtime reads it
    /// to find the event interface to connect handlers to.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("6EB7780E-2459-4346-B7A8-C510A1C3FEDE")]
    [ComSourceInterfaces("TAPI_Modem.__cTapi\0\0")]
    [ComImport()]
    public class cTapiClass : _cTapi, cTapi, __cTapi_Event
    {
        /// <summary>
        /// Each member is virtual extern with the same DispId as in _cTapi. A call made through the
        /// class reference or through either interface ends in the same COM member.
        /// </summary>
        [DispId(0x68030000)]
        public virtual extern int PhoneIndex { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] set; }
        
        /// <summary>
        /// LineIndex mirrors the interface property: the get and set are forwarded to the COM
        /// object, which holds the value, not a managed field.
        /// </summary>
        [DispId(0x68030001)]
        public virtual extern int LineIndex { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] set; }
        
        /// <summary>
        /// The VARIANT passed by reference means the callee can change the caller's object
        /// variable. A literal cannot be passed; a local variable is required.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x6003000d)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetTapiStrError([In, Out, MarshalAs(UnmanagedType.Struct)] ref object ErrorNumber);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x6003000e)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetCountryCode();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x6003000f)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetCityCode();
        
        /// <summary>
        /// The Optional marker matches the interface declaration. It must stay on both declarations
        /// so callers see the same signature either way.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030010)]
        public virtual extern int Init([In, Optional, MarshalAs(UnmanagedType.BStr)] string sKey);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030011)]
        public virtual extern int DeInit();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030012)]
        public virtual extern int NumOfLines();
        
        /// <summary>
        /// The VARIANT result is unpacked into object, and the component decides its contents.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030013)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object LineInitialize();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030014)]
        public virtual extern int LineDrop();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030015)]
        public virtual extern int LineAnswer();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030016)]
        public virtual extern int LineMakeCall([In, MarshalAs(UnmanagedType.BStr)] string Number);
        
        /// <summary>
        /// The enum values cross as integers. Renumbering an enum member changes what the component
        /// receives.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030017)]
        public virtual extern int LineOpen([In] LINECALLPRIVILEGE CallPrivilege, [In] LINEMEDIAMODE MediaMode);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030018)]
        public virtual extern int LineGenerateDigits([In, MarshalAs(UnmanagedType.BStr)] string Digits);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030019)]
        public virtual extern int LineShutdown();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x6003001a)]
        public virtual extern int LineClose();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x6003001b)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string LineTranslateDialog();
        
        /// <summary>
        /// The argument is a BSTR even though the property of the same name is an int. Callers must
        /// pass text here.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x6003001c)]
        public virtual extern int LineConfigDialog([In, MarshalAs(UnmanagedType.BStr)] string LineIndex);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x6003001d)]
        public virtual extern int LineMonitorDigits([In] bool Status);
        
        /// <summary>
        /// The value goes by reference in both directions. The caller's variable holds what the
        /// component wrote once the call returns.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x6003001e)]
        public virtual extern int LineGetDevDetails([In, Out] ref LineDevCap DeviceType);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x6003001f)]
        public virtual extern int lineGetID([In, Out] ref DEVICECLASS lDeviceClass);
        
        /// <summary>
        /// The VARIANT_BOOL result from the COM object is converted to a managed bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030020)]
        public virtual extern bool IsLineOpen();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030021)]
        public virtual extern bool LineIsConnected();
        
        /// <summary>
        /// The result is a VARIANT, as with LineInitialize, and its managed type is set by the
        /// component.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030022)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object LineSetTerminal([In] LINECALLSELECT dwSelect, [In] LINETERMMODE dwTerminalModes);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030023)]
        public virtual extern int LineSetCallPrivilege([In] LINECALLPRIVILEGE CallPrivilege);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030024)]
        public virtual extern int lineHold();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030025)]
        public virtual extern int lineUnhold();
        
        /// <summary>
        /// The file name is marshaled as a BSTR, and the media mode crosses as its integer value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030026)]
        public virtual extern int LineHandoff([In, MarshalAs(UnmanagedType.BStr)] string lpszFileName, [In] LINEMEDIAMODE dwMediaMode);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030027)]
        public virtual extern int PhoneInitialize();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030028)]
        public virtual extern int NumOfPhones();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030029)]
        public virtual extern int PhoneOpen();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x6003002a)]
        public virtual extern int PhoneClose();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x6003002b)]
        public virtual extern bool IsPhoneOpen();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x6003002c)]
        public virtual extern int PhoneShutdown();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x6003002d)]
        public virtual extern int PhoneSetHookSwitch([In] PHONEHOOKSWITCHDEV dwHookSwitchDevs, [In] PHONEHOOKSWITCHMODE dwHookSwitchMode);
        
        /// <summary>
        /// The int handle goes by value, and the bool result follows the same VARIANT_BOOL
        /// conversion as the other bool members.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x6003002f)]
        public virtual extern bool CloseOpenedHandle([In] int lHandle);
        
        /// <summary>
        /// The add_ and remove_ pairs implement the event accessors of __cTapi_Event. Adding the
        /// first handler makes the runtime connect a sink to the component's source interface. Each
        /// later add or remove changes which delegates run when the component raises that event.
        /// Removing a handler takes the same delegate instance that was added, as with any .NET
        /// event.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void add_ProcNumber(__cTapi_ProcNumberEventHandler handler);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void remove_ProcNumber(__cTapi_ProcNumberEventHandler handler);
        
        /// <summary>
        /// Dialing handlers are attached and detached through this accessor pair. It uses its own
        /// delegate type, so handlers must match __cTapi_DialingEventHandler's signature.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void add_Dialing(__cTapi_DialingEventHandler handler);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void remove_Dialing(__cTapi_DialingEventHandler handler);
        
        /// <summary>
        /// IncomingCall handlers are registered here. The runtime invokes them when the component
        /// fires that event through the connected source interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void add_IncomingCall(__cTapi_IncomingCallEventHandler handler);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void remove_IncomingCall(__cTapi_IncomingCallEventHandler handler);
        
        /// <summary>
        /// Ring subscriptions follow the same pattern: add attaches a delegate of the matching
        /// handler type and remove detaches it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void add_Ring(__cTapi_RingEventHandler handler);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void remove_Ring(__cTapi_RingEventHandler handler);
        
        /// <summary>
        /// Connected handlers are stored by the runtime's event sink. They run only while a
        /// subscription made here stays attached.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void add_Connected(__cTapi_ConnectedEventHandler handler);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void remove_Connected(__cTapi_ConnectedEventHandler handler);
        
        /// <summary>
        /// CallerID handlers use their own delegate type. Any arguments the component sends arrive
        /// in that delegate's parameters.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void add_CallerID(__cTapi_CallerIDEventHandler handler);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void remove_CallerID(__cTapi_CallerIDEventHandler handler);
        
        /// <summary>
        /// MonitorDigit subscriptions are managed here, paired with the interface's
        /// LineMonitorDigits method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void add_MonitorDigit(__cTapi_MonitorDigitEventHandler handler);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void remove_MonitorDigit(__cTapi_MonitorDigitEventHandler handler);
        
        /// <summary>
        /// DoneGenerateDigits handlers attach and detach here, paired with the interface's
        /// LineGenerateDigits method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void add_DoneGenerateDigits(__cTapi_DoneGenerateDigitsEventHandler handler);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void remove_DoneGenerateDigits(__cTapi_DoneGenerateDigitsEventHandler handler);
        
        /// <summary>
        /// Disconnected handlers use the same add and remove mechanism as the other events.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void add_Disconnected(__cTapi_DisconnectedEventHandler handler);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void remove_Disconnected(__cTapi_DisconnectedEventHandler handler);
        
        /// <summary>
        /// Idle is the last event pair. Like the others, remove should receive the delegate
        /// instance passed to add, or the handler stays attached.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void add_Idle(__cTapi_IdleEventHandler handler);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void remove_Idle(__cTapi_IdleEventHandler handler);
    }
}
