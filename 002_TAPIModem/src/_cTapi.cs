/*
 * Declares the managed view of a COM component's dual interface, whose members are named for line
 * and phone device operations, and the cTapi interface that joins it with the component's event
 * interface. No member has a managed body: the runtime forwards each call to the COM object.
 * Strings cross as BSTR, object values as VARIANT, and enum arguments as their integer values.
 * Because cTapi carries a CoClass attribute naming cTapiClass, writing new cTapi() creates that
 * COM class and returns it typed as cTapi, so one reference reaches both the methods and the
 * events.
 */
namespace TAPI_Modem
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// FDual lets clients call these members either late-bound through IDispatch using the DispId
    /// values or early-bound through the vtable. With ComImport, the declaration order of members,
    /// including each property's get and set, fixes their vtable slots. Reordering, inserting or
    /// removing a member shifts every later slot, so early-bound calls land on the wrong native
    /// method. The Guid is the interface ID the runtime asks the COM object for, and cTapi repeats
    /// it.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [Guid("DD3B595F-FCA1-41BC-80EE-C3A9E0567C7E")]
    [ComImport()]
    public interface _cTapi
    {
        /// <summary>
        /// Zero-based index of the phone device that the phone methods act on.
        /// </summary>
        [DispId(0x68030000)]
        int PhoneIndex { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] set; }
        
        /// <summary>
        /// Zero-based index of the line device that the line methods act on.
        /// </summary>
        [DispId(0x68030001)]
        int LineIndex { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] set; }
        
        /// <summary>
        /// ErrorNumber is marshaled as a VARIANT passed by reference in both directions. The caller
        /// must therefore pass a variable, and whatever the component stores into it replaces the
        /// caller's value after the call. The returned BSTR becomes a managed string.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x6003000d)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetTapiStrError([In, Out, MarshalAs(UnmanagedType.Struct)] ref object ErrorNumber);
        
        /// <summary>
        /// The BSTR result is converted to a managed string, so callers get a .NET string and never
        /// free native memory.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x6003000e)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetCountryCode();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x6003000f)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetCityCode();
        
        /// <summary>
        /// sKey carries OptionalAttribute, so COM clients may omit it. When it is supplied it is
        /// passed as a BSTR. The int result is handed back to the caller unchanged.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030010)]
        int Init([In, Optional, MarshalAs(UnmanagedType.BStr)] string sKey);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030011)]
        int DeInit();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030012)]
        int NumOfLines();
        
        /// <summary>
        /// The result is a VARIANT unpacked into object, so its runtime type depends on what the
        /// component stores in it. Callers must check the type before casting.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030013)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object LineInitialize();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030014)]
        int LineDrop();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030015)]
        int LineAnswer();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030016)]
        int LineMakeCall([In, MarshalAs(UnmanagedType.BStr)] string Number);
        
        /// <summary>
        /// Both arguments are enum values passed by value as their underlying integers. The native
        /// side receives only the numbers, so the enum members must match what the component
        /// expects.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030017)]
        int LineOpen([In] LINECALLPRIVILEGE CallPrivilege, [In] LINEMEDIAMODE MediaMode);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030018)]
        int LineGenerateDigits([In, MarshalAs(UnmanagedType.BStr)] string Digits);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030019)]
        int LineShutdown();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x6003001a)]
        int LineClose();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x6003001b)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string LineTranslateDialog();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x6003001c)]
        int LineConfigDialog([In, MarshalAs(UnmanagedType.BStr)] string LineIndex);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x6003001d)]
        int LineMonitorDigits([In] bool Status);
        
        /// <summary>
        /// The argument is passed by reference in both directions. Anything the component writes
        /// back overwrites the caller's variable when the call returns.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x6003001e)]
        int LineGetDevDetails([In, Out] ref LineDevCap DeviceType);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x6003001f)]
        int lineGetID([In, Out] ref DEVICECLASS lDeviceClass);
        
        /// <summary>
        /// A bool return in COM interop is marshaled by default as VARIANT_BOOL, and the runtime
        /// converts it to a managed true or false.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030020)]
        bool IsLineOpen();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030021)]
        bool LineIsConnected();
        
        /// <summary>
        /// Like LineInitialize, the result arrives as a VARIANT. The managed object's type is set
        /// by the component, not by this declaration.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030022)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object LineSetTerminal([In] LINECALLSELECT dwSelect, [In] LINETERMMODE dwTerminalModes);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030023)]
        int LineSetCallPrivilege([In] LINECALLPRIVILEGE CallPrivilege);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030024)]
        int lineHold();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030025)]
        int lineUnhold();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030026)]
        int LineHandoff([In, MarshalAs(UnmanagedType.BStr)] string lpszFileName, [In] LINEMEDIAMODE dwMediaMode);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030027)]
        int PhoneInitialize();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030028)]
        int NumOfPhones();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030029)]
        int PhoneOpen();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x6003002a)]
        int PhoneClose();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x6003002b)]
        bool IsPhoneOpen();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x6003002c)]
        int PhoneShutdown();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x6003002d)]
        int PhoneSetHookSwitch([In] PHONEHOOKSWITCHDEV dwHookSwitchDevs, [In] PHONEHOOKSWITCHMODE dwHookSwitchMode);
        
        /// <summary>
        /// The handle is passed by value as a 32-bit int. The bool result uses the same
        /// VARIANT_BOOL conversion as IsLineOpen.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x6003002f)]
        bool CloseOpenedHandle([In] int lHandle);
    }
    
    /// <summary>
    /// The component's coclass interface: the members of _cTapi and the events of __cTapi.
    /// </summary>
    [Guid("DD3B595F-FCA1-41BC-80EE-C3A9E0567C7E")]
    [CoClass(typeof(cTapiClass))]
    [ComImport()]
    public interface cTapi : _cTapi, __cTapi_Event
    {
    }
}
