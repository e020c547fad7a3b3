/*
 * Exposes a COM control to managed code as a class whose members have no managed bodies: each
 * extern member marked InternalCall is carried by the runtime into the COM object activated from
 * the class's Guid. Callers use its methods to set up and tear down lines, handle calls and show
 * dialogs, and most of them return an int produced by the COM object. Notifications arrive through
 * seven events, whose add_ and remove_ pairs attach managed handlers to the control's source
 * interface. Strings cross the boundary as BSTRs, and the one struct argument is copied in and
 * back out. The only state exposed here is the LineIndex property, which is held inside the COM
 * object.
 */
namespace Caller_ID_ActiveX
{
    /// <summary>
    /// ComImport with this Guid means that creating the class activates the COM class registered
    /// under that identifier. ClassInterfaceType.None gives it no class interface of its own, so
    /// its members are reached through the interfaces it implements. The ComSourceInterfaces string
    /// names __cCallerID as the source of events, and the double null character ends that list.
    /// </summary>
    [global::System.Runtime.InteropServices.ComImport(), global::System.Runtime.InteropServices.Guid("105F7059-BA99-4A39-846C-381CB9CCF784"), global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FControl), global::System.Runtime.InteropServices.ClassInterface(global::System.Runtime.InteropServices.ClassInterfaceType.None), global::System.Runtime.InteropServices.ComSourceInterfaces("Caller_ID_ActiveX.__cCallerID\0\0")]
    public class cCallerIDClass : _cCallerID, cCallerID, __cCallerID_Event
    {
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void _VtblGap7_482();
        /// <summary>
        /// Both accessors are extern, so the value is stored in the COM object rather than in a
        /// field here. It is separate from the LineIndex argument that LineConfigDialog takes
        /// explicitly.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(1745027132)]
        public virtual extern int LineIndex { [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] get; [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// sKey is marked Optional, so a COM client may omit it, and it is marshaled as a BSTR when
        /// passed. The int result comes straight from the COM object.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall), global::System.Runtime.InteropServices.DispId(1610809416)]
        public virtual extern int Init([global::System.Runtime.InteropServices.In, global::System.Runtime.InteropServices.Optional, global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.BStr)] string sKey);
        /// <summary>
        /// Takes no arguments, and, like Init, returns the int that the COM object produces.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall), global::System.Runtime.InteropServices.DispId(1610809417)]
        public virtual extern int DeInit();
        /// <summary>
        /// Returns the text the COM object supplies for ErrorNumber, converted from a BSTR into a
        /// managed string.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall), global::System.Runtime.InteropServices.DispId(1610809418)][return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string GetTapiStrError([global::System.Runtime.InteropServices.In] int ErrorNumber);
        /// <summary>
        /// Takes no input and returns a string converted from a BSTR, as GetCityCode below does.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall), global::System.Runtime.InteropServices.DispId(1610809419)][return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string GetCountryCode();
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall), global::System.Runtime.InteropServices.DispId(1610809420)][return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string GetCityCode();
        /// <summary>
        /// Returns an int computed by the COM object. Nothing in this class bounds it or relates it
        /// to LineIndex.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall), global::System.Runtime.InteropServices.DispId(1610809421)]
        public virtual extern int NumOfLines();
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall), global::System.Runtime.InteropServices.DispId(1610809422)]
        public virtual extern int LineInitialize();
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall), global::System.Runtime.InteropServices.DispId(1610809423)]
        public virtual extern int LineDrop();
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall), global::System.Runtime.InteropServices.DispId(1610809424)]
        public virtual extern int LineAnswer();
        /// <summary>
        /// Both enum values are passed by value and only inward. LineSetCallPrivilege takes the
        /// same LINECALLPRIVILEGE type, so the privilege can also be supplied separately from
        /// opening.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall), global::System.Runtime.InteropServices.DispId(1610809425)]
        public virtual extern int LineOpen([global::System.Runtime.InteropServices.In] LINECALLPRIVILEGE CallPrivilege, [global::System.Runtime.InteropServices.In] LINEMEDIAMODE MediaMode);
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall), global::System.Runtime.InteropServices.DispId(1610809426)]
        public virtual extern int LineShutdown();
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall), global::System.Runtime.InteropServices.DispId(1610809427)]
        public virtual extern int LineClose();
        /// <summary>
        /// Unlike LineConfigDialog, it takes no line index and returns a string rather than an int.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall), global::System.Runtime.InteropServices.DispId(1610809428)][return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string LineTranslateDialog();
        /// <summary>
        /// The line is chosen by this argument, not by the LineIndex property, so the two can
        /// differ.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall), global::System.Runtime.InteropServices.DispId(1610809429)]
        public virtual extern int LineConfigDialog([global::System.Runtime.InteropServices.In] int LineIndex);
        /// <summary>
        /// DeviceType is marked In and Out, so the caller's struct is marshaled to the COM object
        /// and the values the object leaves in it are copied back into the caller's variable.
        /// Because it is a ref parameter, C# requires the variable to be assigned before the call.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall), global::System.Runtime.InteropServices.DispId(1610809430)]
        public virtual extern int LineGetDevDetails([global::System.Runtime.InteropServices.In, global::System.Runtime.InteropServices.Out] ref LineDevCap DeviceType);
        /// <summary>
        /// This method and LineIsConnected are the only two members that report a bool. The value
        /// is computed by the COM object, and no state is kept here.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall), global::System.Runtime.InteropServices.DispId(1610809431)]
        public virtual extern bool IsLineOpen();
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall), global::System.Runtime.InteropServices.DispId(1610809432)]
        public virtual extern bool LineIsConnected();
        /// <summary>
        /// Changes the call privilege with a single enum value passed inward and returns the COM
        /// object's int result.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall), global::System.Runtime.InteropServices.DispId(1610809433)]
        public virtual extern int LineSetCallPrivilege([global::System.Runtime.InteropServices.In] LINECALLPRIVILEGE CallPrivilege);
        /// <summary>
        /// The add_ and remove_ methods form the accessor pairs for the events declared by
        /// __cCallerID_Event. Each one takes a delegate of the handler type that matches its event,
        /// and the pair here subscribes and unsubscribes ProcNumber handlers.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void add_ProcNumber(__cCallerID_ProcNumberEventHandler value);
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void remove_ProcNumber(__cCallerID_ProcNumberEventHandler value);
        /// <summary>
        /// Subscribes handlers for IncomingCall. The delegate type differs for each event, so a
        /// handler written for one event cannot be attached to another.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void add_IncomingCall(__cCallerID_IncomingCallEventHandler value);
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void remove_IncomingCall(__cCallerID_IncomingCallEventHandler value);
        /// <summary>
        /// The Ring accessors follow the same pattern as the other event pairs in this class.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void add_Ring(__cCallerID_RingEventHandler value);
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void remove_Ring(__cCallerID_RingEventHandler value);
        /// <summary>
        /// Attaches handlers to the Connected event. Its counterpart is Disconnected further down.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void add_Connected(__cCallerID_ConnectedEventHandler value);
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void remove_Connected(__cCallerID_ConnectedEventHandler value);
        /// <summary>
        /// Subscribes handlers for the CallerID event, which has its own delegate type.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void add_CallerID(__cCallerID_CallerIDEventHandler value);
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void remove_CallerID(__cCallerID_CallerIDEventHandler value);
        /// <summary>
        /// Attaches Disconnected handlers, the counterpart of the Connected event above.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void add_Disconnected(__cCallerID_DisconnectedEventHandler value);
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void remove_Disconnected(__cCallerID_DisconnectedEventHandler value);
        /// <summary>
        /// Idle is the last of the seven event accessor pairs in this class.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void add_Idle(__cCallerID_IdleEventHandler value);
        /// <summary>
        /// Detaches a handler from Idle. As with the other remove_ methods, the delegate has the
        /// same handler type as the one given to add_Idle.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void remove_Idle(__cCallerID_IdleEventHandler value);
    }
}
