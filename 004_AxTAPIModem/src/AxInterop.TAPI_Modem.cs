/*
 * Hosts a COM ActiveX control in a Windows Forms AxHost so .NET code can place it on a form, call
 * its line and phone methods and receive its events. Each public property and method first checks
 * that the interface pointer ocx has been obtained, throws InvalidActiveXStateException if not,
 * and otherwise forwards its arguments and result unchanged. AxHost drives the setup order:
 * AttachInterfaces fetches ocx, CreateSink then connects an AxcTapiEventMulticaster to the
 * control's connection point, and DetachSink disconnects it. Incoming COM event calls land on the
 * multicaster, which packs their arguments into small event objects and calls the matching
 * internal RaiseOn method on AxcTapi, which in turn invokes the handlers added through the public
 * events.
 */
namespace AxTAPI_Modem {
    using System.Runtime.InteropServices;
    using System.ComponentModel;
    using System.Windows.Forms;
    using System;


    /// <summary>
    /// cTapiWrapper Class
    /// </summary>
    [DefaultEvent("ProcNumber")]
    [AxHost.ClsidAttribute("{6eb7780e-2459-4346-b7a8-c510a1c3fede}")]
    [DesignTimeVisible(true)]
    public class AxcTapi : AxHost {
        
        /// <summary>
        /// Typed COM interface of the hosted control. It stays null until AttachInterfaces
        /// succeeds, and every forwarding member below tests it before use.
        /// </summary>
        private TAPI_Modem._cTapi ocx;
        
        /// <summary>
        /// Sink object handed to the COM connection point. It is created in CreateSink and kept
        /// referenced here for as long as the connection lasts.
        /// </summary>
        private AxcTapiEventMulticaster eventMulticaster;
        
        /// <summary>
        /// Handle for the connection made in CreateSink, which DetachSink uses to disconnect. It
        /// stays null if CreateSink failed.
        /// </summary>
        private AxHost.ConnectionPointCookie cookie;
        
        /// <summary>
        /// Backing delegate for the Idle event. Each of the following on*Event fields backs one
        /// public event the same way: it holds the combined invocation list, or null when no
        /// handler is attached.
        /// </summary>
        private System.EventHandler onIdleEvent;
        
        private System.EventHandler onDisconnectedEvent;
        
        private System.EventHandler onDoneGenerateDigitsEvent;
        
        /// <summary>
        /// Uses a custom delegate type because this event carries a payload (the digit), unlike the
        /// EventArgs-only events.
        /// </summary>
        private __cTapi_MonitorDigitEventHandler onMonitorDigitEvent;
        
        private __cTapi_CallerIDEventHandler onCallerIDEvent;
        
        private System.EventHandler onConnectedEvent;
        
        private __cTapi_RingEventHandler onRingEvent;
        
        private System.EventHandler onIncomingCallEvent;
        
        private System.EventHandler onDialingEvent;
        
        private __cTapi_ProcNumberEventHandler onProcNumberEvent;
        
        /// <summary>
        /// Passes the same class ID as the ClsidAttribute above, without braces, to AxHost, which
        /// creates the ActiveX instance from it.
        /// </summary>
        public AxcTapi() : 
                base("6eb7780e-2459-4346-b7a8-c510a1c3fede") {
        }
        
        /// <summary>
        /// Hidden from designer serialization, so the Forms designer writes no value for this
        /// property into InitializeComponent. It is only read and written at run time against the
        /// live control.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(1745027073)]
        public virtual int LineIndex {
            // Before the control is created, ocx is null, so reading or writing throws
            // InvalidActiveXStateException naming the property and whether it was a get or a set.
            // After that, the value comes straight from the COM object and nothing is cached here.
            get {
                if ((this.ocx == null)) {
                    throw new AxHost.InvalidActiveXStateException("LineIndex", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.LineIndex;
            }
            set {
                if ((this.ocx == null)) {
                    throw new AxHost.InvalidActiveXStateException("LineIndex", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.LineIndex = value;
            }
        }
        
        /// <summary>
        /// Follows the LineIndex pattern: hidden from designer serialization and forwarded to the
        /// COM object with no local copy.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(1745027072)]
        public virtual int PhoneIndex {
            get {
                if ((this.ocx == null)) {
                    throw new AxHost.InvalidActiveXStateException("PhoneIndex", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.PhoneIndex;
            }
            set {
                if ((this.ocx == null)) {
                    throw new AxHost.InvalidActiveXStateException("PhoneIndex", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.PhoneIndex = value;
            }
        }
        
        public event System.EventHandler Idle {
            // Synchronized add and remove lock the AxcTapi instance. Concurrent subscribers
            // therefore cannot lose each other's handlers while the delegate is rebuilt. The other
            // events use the same pattern.
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // Delegate.Combine returns a new delegate. Adding the same handler twice puts it
                // in the list twice, and it then runs twice per event.
                this.onIdleEvent = ((System.EventHandler)(System.Delegate.Combine(this.onIdleEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                // Delegate.Remove takes out the last occurrence of the handler and leaves the
                // field null once the list is empty. Removing a handler that was never added
                // changes nothing.
                this.onIdleEvent = ((System.EventHandler)(System.Delegate.Remove(this.onIdleEvent, value)));
            }
        }
        
        public event System.EventHandler Disconnected {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                this.onDisconnectedEvent = ((System.EventHandler)(System.Delegate.Combine(this.onDisconnectedEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                this.onDisconnectedEvent = ((System.EventHandler)(System.Delegate.Remove(this.onDisconnectedEvent, value)));
            }
        }
        
        public event System.EventHandler DoneGenerateDigits {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                this.onDoneGenerateDigitsEvent = ((System.EventHandler)(System.Delegate.Combine(this.onDoneGenerateDigitsEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                this.onDoneGenerateDigitsEvent = ((System.EventHandler)(System.Delegate.Remove(this.onDoneGenerateDigitsEvent, value)));
            }
        }
        
        /// <summary>
        /// Carries the digit payload through __cTapi_MonitorDigitEventHandler instead of a plain
        /// EventHandler.
        /// </summary>
        public event __cTapi_MonitorDigitEventHandler MonitorDigit {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                this.onMonitorDigitEvent = ((__cTapi_MonitorDigitEventHandler)(System.Delegate.Combine(this.onMonitorDigitEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                this.onMonitorDigitEvent = ((__cTapi_MonitorDigitEventHandler)(System.Delegate.Remove(this.onMonitorDigitEvent, value)));
            }
        }
        
        public event __cTapi_CallerIDEventHandler CallerID {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                this.onCallerIDEvent = ((__cTapi_CallerIDEventHandler)(System.Delegate.Combine(this.onCallerIDEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                this.onCallerIDEvent = ((__cTapi_CallerIDEventHandler)(System.Delegate.Remove(this.onCallerIDEvent, value)));
            }
        }
        
        public event System.EventHandler Connected {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                this.onConnectedEvent = ((System.EventHandler)(System.Delegate.Combine(this.onConnectedEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                this.onConnectedEvent = ((System.EventHandler)(System.Delegate.Remove(this.onConnectedEvent, value)));
            }
        }
        
        public event __cTapi_RingEventHandler Ring {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                this.onRingEvent = ((__cTapi_RingEventHandler)(System.Delegate.Combine(this.onRingEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                this.onRingEvent = ((__cTapi_RingEventHandler)(System.Delegate.Remove(this.onRingEvent, value)));
            }
        }
        
        public event System.EventHandler IncomingCall {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                this.onIncomingCallEvent = ((System.EventHandler)(System.Delegate.Combine(this.onIncomingCallEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                this.onIncomingCallEvent = ((System.EventHandler)(System.Delegate.Remove(this.onIncomingCallEvent, value)));
            }
        }
        
        public event System.EventHandler Dialing {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                this.onDialingEvent = ((System.EventHandler)(System.Delegate.Combine(this.onDialingEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                this.onDialingEvent = ((System.EventHandler)(System.Delegate.Remove(this.onDialingEvent, value)));
            }
        }
        
        /// <summary>
        /// ProcNumber is the DefaultEvent named on the class, so the designer wires this one when
        /// the control is double-clicked.
        /// </summary>
        public event __cTapi_ProcNumberEventHandler ProcNumber {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                this.onProcNumberEvent = ((__cTapi_ProcNumberEventHandler)(System.Delegate.Combine(this.onProcNumberEvent, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                this.onProcNumberEvent = ((__cTapi_ProcNumberEventHandler)(System.Delegate.Remove(this.onProcNumberEvent, value)));
            }
        }
        
        /// <summary>
        /// Forwards the handle and returns the COM object's bool result unchanged. Like every
        /// method below, it throws InvalidActiveXStateException with MethodInvoke if called before
        /// AttachInterfaces has set ocx.
        /// </summary>
        public virtual bool CloseOpenedHandle(int lHandle) {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("CloseOpenedHandle", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.CloseOpenedHandle(lHandle);
        }
        
        /// <summary>
        /// Both enum arguments go to the COM object as typed TAPI_Modem values. The int result is
        /// the COM return code, passed back without interpretation here.
        /// </summary>
        public virtual int PhoneSetHookSwitch(TAPI_Modem.PHONEHOOKSWITCHDEV dwHookSwitchDevs, TAPI_Modem.PHONEHOOKSWITCHMODE dwHookSwitchMode) {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("PhoneSetHookSwitch", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.PhoneSetHookSwitch(dwHookSwitchDevs, dwHookSwitchMode);
        }
        
        public virtual int PhoneShutdown() {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("PhoneShutdown", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.PhoneShutdown();
        }
        
        public virtual bool IsPhoneOpen() {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("IsPhoneOpen", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.IsPhoneOpen();
        }
        
        public virtual int PhoneClose() {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("PhoneClose", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.PhoneClose();
        }
        
        public virtual int PhoneOpen() {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("PhoneOpen", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.PhoneOpen();
        }
        
        public virtual int NumOfPhones() {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("NumOfPhones", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.NumOfPhones();
        }
        
        public virtual int PhoneInitialize() {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("PhoneInitialize", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.PhoneInitialize();
        }
        
        /// <summary>
        /// The file name and media mode are forwarded as given. No argument checking happens on
        /// this side.
        /// </summary>
        public virtual int LineHandoff(string lpszFileName, TAPI_Modem.LINEMEDIAMODE dwMediaMode) {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("LineHandoff", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.LineHandoff(lpszFileName, dwMediaMode);
        }
        
        public virtual int lineUnhold() {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("lineUnhold", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.lineUnhold();
        }
        
        public virtual int lineHold() {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("lineHold", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.lineHold();
        }
        
        public virtual int LineSetCallPrivilege(TAPI_Modem.LINECALLPRIVILEGE callPrivilege) {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("LineSetCallPrivilege", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.LineSetCallPrivilege(callPrivilege);
        }
        
        /// <summary>
        /// Returns the COM result as a plain object, so the caller has to check its runtime type
        /// before using it.
        /// </summary>
        public virtual object LineSetTerminal(TAPI_Modem.LINECALLSELECT dwSelect, TAPI_Modem.LINETERMMODE dwTerminalModes) {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("LineSetTerminal", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.LineSetTerminal(dwSelect, dwTerminalModes);
        }
        
        public virtual bool LineIsConnected() {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("LineIsConnected", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.LineIsConnected();
        }
        
        public virtual bool IsLineOpen() {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("IsLineOpen", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.IsLineOpen();
        }
        
        /// <summary>
        /// The argument is passed by reference. Any value the COM method writes back replaces the
        /// caller's variable.
        /// </summary>
        public virtual int lineGetID(ref TAPI_Modem.DEVICECLASS lDeviceClass) {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("lineGetID", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.lineGetID(ref lDeviceClass);
        }
        
        /// <summary>
        /// Passed by reference like lineGetID, so the caller's value may come back changed by the
        /// COM call.
        /// </summary>
        public virtual int LineGetDevDetails(ref TAPI_Modem.LineDevCap deviceType) {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("LineGetDevDetails", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.LineGetDevDetails(ref deviceType);
        }
        
        /// <summary>
        /// The bool is forwarded as is. Its effect is decided by the COM object, not by this
        /// wrapper.
        /// </summary>
        public virtual int LineMonitorDigits(bool status) {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("LineMonitorDigits", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.LineMonitorDigits(status);
        }
        
        public virtual int LineConfigDialog(string lineIndex) {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("LineConfigDialog", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.LineConfigDialog(lineIndex);
        }
        
        /// <summary>
        /// Returns the string produced by the COM object, with no post-processing here.
        /// </summary>
        public virtual string LineTranslateDialog() {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("LineTranslateDialog", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.LineTranslateDialog();
        }
        
        public virtual int LineClose() {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("LineClose", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.LineClose();
        }
        
        public virtual int LineShutdown() {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("LineShutdown", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.LineShutdown();
        }
        
        public virtual int LineGenerateDigits(string digits) {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("LineGenerateDigits", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.LineGenerateDigits(digits);
        }
        
        public virtual int LineOpen(TAPI_Modem.LINECALLPRIVILEGE callPrivilege, TAPI_Modem.LINEMEDIAMODE mediaMode) {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("LineOpen", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.LineOpen(callPrivilege, mediaMode);
        }
        
        public virtual int LineMakeCall(string number) {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("LineMakeCall", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.LineMakeCall(number);
        }
        
        public virtual int LineAnswer() {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("LineAnswer", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.LineAnswer();
        }
        
        public virtual int LineDrop() {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("LineDrop", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.LineDrop();
        }
        
        /// <summary>
        /// Unlike most line methods, this one returns an object instead of an int code. Callers
        /// must inspect its type themselves.
        /// </summary>
        public virtual object LineInitialize() {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("LineInitialize", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.LineInitialize();
        }
        
        public virtual int NumOfLines() {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("NumOfLines", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.NumOfLines();
        }
        
        public virtual int DeInit() {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("DeInit", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.DeInit();
        }
        
        /// <summary>
        /// Overload without a key. Init is reached through reflection, with
        /// System.Reflection.Missing.Value as its single argument. COM interop treats that as an
        /// omitted optional parameter, so the COM side uses its own default.
        /// </summary>
        public virtual int Init() {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("Init", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            object[] packedParams = new object[] {
                    System.Reflection.Missing.Value};
            // GetMethod looks up Init by name on the interface type, and Invoke runs it on the ocx
            // instance. An exception raised inside the COM call therefore arrives wrapped in
            // TargetInvocationException rather than directly, unlike the other members.
            System.Type targetType = typeof(TAPI_Modem._cTapi);
            System.Reflection.MethodInfo dynamicInvoke = targetType.GetMethod("Init");
            // The boxed return value is unboxed to int. For example, a returned 0 comes back as
            // object and is cast to the int 0.
            int returnValue = ((int)(dynamicInvoke.Invoke(ocx, packedParams)));
            return returnValue;
        }
        
        /// <summary>
        /// Calls the same interface method directly with the given key instead of the
        /// omitted-argument marker.
        /// </summary>
        public virtual int Init(string sKey) {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("Init", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.Init(sKey);
        }
        
        public virtual string GetCityCode() {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("GetCityCode", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetCityCode();
        }
        
        public virtual string GetCountryCode() {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("GetCountryCode", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetCountryCode();
        }
        
        /// <summary>
        /// The error value is passed by reference as an object. Whatever the COM method writes back
        /// reaches the caller's variable, and the message string is returned.
        /// </summary>
        public virtual string GetTapiStrError(ref object errorNumber) {
            if ((this.ocx == null)) {
                throw new AxHost.InvalidActiveXStateException("GetTapiStrError", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetTapiStrError(ref errorNumber);
        }
        
        /// <summary>
        /// Hooks the COM object's outgoing events to this control. It relies on AttachInterfaces
        /// having set ocx first.
        /// </summary>
        protected override void CreateSink() {
            try {
                // The multicaster receives this control so its callbacks can reach the internal
                // RaiseOn methods.
                this.eventMulticaster = new AxcTapiEventMulticaster(this);
                // Registers the multicaster with the COM object's connection point for the __cTapi
                // source interface. From then on, the COM object calls the multicaster's methods
                // when it fires events. If this throws, the catch below drops the error: the
                // control still loads, but no event fires and cookie stays null.
                this.cookie = new AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(TAPI_Modem.__cTapi));
            }
            catch (System.Exception) {
            }
        }
        
        /// <summary>
        /// Ends the connection made in CreateSink. If CreateSink failed, cookie is null; the
        /// resulting exception is caught and teardown continues.
        /// </summary>
        protected override void DetachSink() {
            try {
                this.cookie.Disconnect();
            }
            catch (System.Exception) {
            }
        }
        
        /// <summary>
        /// Called by AxHost once the ActiveX instance exists; it casts that instance to the _cTapi
        /// interface. If the cast fails, the exception is swallowed and ocx stays null, so every
        /// later property or method call throws InvalidActiveXStateException.
        /// </summary>
        protected override void AttachInterfaces() {
            try {
                this.ocx = ((TAPI_Modem._cTapi)(this.GetOcx()));
            }
            catch (System.Exception) {
            }
        }
        
        /// <summary>
        /// Called by the multicaster. It invokes the attached handlers in order and does nothing
        /// when none are attached. An exception thrown by a handler is not caught here and
        /// propagates back through the multicaster into the COM event call. Each RaiseOn method
        /// below follows this pattern.
        /// </summary>
        internal void RaiseOnIdle(object sender, System.EventArgs e) {
            if ((this.onIdleEvent != null)) {
                this.onIdleEvent(sender, e);
            }
        }
        
        internal void RaiseOnDisconnected(object sender, System.EventArgs e) {
            if ((this.onDisconnectedEvent != null)) {
                this.onDisconnectedEvent(sender, e);
            }
        }
        
        internal void RaiseOnDoneGenerateDigits(object sender, System.EventArgs e) {
            if ((this.onDoneGenerateDigitsEvent != null)) {
                this.onDoneGenerateDigitsEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Passes on, unchanged, the __cTapi_MonitorDigitEvent that the multicaster built from the
        /// COM callback.
        /// </summary>
        internal void RaiseOnMonitorDigit(object sender, __cTapi_MonitorDigitEvent e) {
            if ((this.onMonitorDigitEvent != null)) {
                this.onMonitorDigitEvent(sender, e);
            }
        }
        
        /// <summary>
        /// The caller name and number arrive already packed by the multicaster. This method adds
        /// nothing and only fans them out to handlers.
        /// </summary>
        internal void RaiseOnCallerID(object sender, __cTapi_CallerIDEvent e) {
            if ((this.onCallerIDEvent != null)) {
                this.onCallerIDEvent(sender, e);
            }
        }
        
        internal void RaiseOnConnected(object sender, System.EventArgs e) {
            if ((this.onConnectedEvent != null)) {
                this.onConnectedEvent(sender, e);
            }
        }
        
        internal void RaiseOnRing(object sender, __cTapi_RingEvent e) {
            if ((this.onRingEvent != null)) {
                this.onRingEvent(sender, e);
            }
        }
        
        internal void RaiseOnIncomingCall(object sender, System.EventArgs e) {
            if ((this.onIncomingCallEvent != null)) {
                this.onIncomingCallEvent(sender, e);
            }
        }
        
        internal void RaiseOnDialing(object sender, System.EventArgs e) {
            if ((this.onDialingEvent != null)) {
                this.onDialingEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Receives the two numbers from the ProcNumber callback, packed in one event object, and
        /// hands that same object to every handler.
        /// </summary>
        internal void RaiseOnProcNumber(object sender, __cTapi_ProcNumberEvent e) {
            if ((this.onProcNumberEvent != null)) {
                this.onProcNumberEvent(sender, e);
            }
        }
    }
    
    /// <summary>
    ///<para>Monitor Digit Event</para>
    /// </summary>
    public class __cTapi_MonitorDigitEvent {
        
        /// <summary>
        /// Digit string exactly as delivered by the COM MonitorDigit callback; it is not checked or
        /// trimmed.
        /// </summary>
        public string digit;
        
        public __cTapi_MonitorDigitEvent(string digit) {
            this.digit = digit;
        }
    }
    
    /// <summary>
    ///<para>Caller Id Event</para>
    /// </summary>
    public class __cTapi_CallerIDEvent {
        
        /// <summary>
        /// Both strings come straight from the COM CallerID callback and are stored without any
        /// check, so handlers should allow for null or empty values.
        /// </summary>
        public string callerName;
        
        public string callerNumber;
        
        public __cTapi_CallerIDEvent(string callerName, string callerNumber) {
            this.callerName = callerName;
            this.callerNumber = callerNumber;
        }
    }
    
    /// <summary>
    ///<para>Ring Event</para>
    /// </summary>
    public class __cTapi_RingEvent {
        
        /// <summary>
        /// Integer given by the COM Ring callback, stored as received.
        /// </summary>
        public int ringNumber;
        
        public __cTapi_RingEvent(int ringNumber) {
            this.ringNumber = ringNumber;
        }
    }
    
    /// <summary>
    ///<para>Proc Number Event</para>
    /// </summary>
    public class __cTapi_ProcNumberEvent {
        
        /// <summary>
        /// Both integers are passed through from the ProcNumber callback. Their meaning is set by
        /// the COM control, not by this code.
        /// </summary>
        public int procNumber;
        
        public int resultNumber;
        
        public __cTapi_ProcNumberEvent(int procNumber, int resultNumber) {
            this.procNumber = procNumber;
            this.resultNumber = resultNumber;
        }
    }
    
    /// <summary>
    /// Implements the __cTapi event interface so it can serve as the COM sink. Each callback turns
    /// its arguments into an event object, or a fresh EventArgs, and passes it to the owning
    /// AxcTapi with that AxcTapi as sender, so handlers see the control rather than this object.
    /// </summary>
    public class AxcTapiEventMulticaster : TAPI_Modem.__cTapi {
        
        /// <summary>
        /// Set once in the constructor; every callback below dereferences it without a null check.
        /// </summary>
        private AxcTapi parent;
        
        public AxcTapiEventMulticaster(AxcTapi parent) {
            this.parent = parent;
        }
        
        /// <summary>
        /// A new EventArgs is built on each call. Handlers get no data beyond the sender.
        /// </summary>
        public virtual void Idle() {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnIdle(parent, e);
        }
        
        public virtual void Disconnected() {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnDisconnected(parent, e);
        }
        
        public virtual void DoneGenerateDigits() {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnDoneGenerateDigits(parent, e);
        }
        
        /// <summary>
        /// For example, a callback with digit "5" becomes a __cTapi_MonitorDigitEvent whose digit
        /// field is "5", delivered to each MonitorDigit handler with the AxcTapi as sender.
        /// </summary>
        public virtual void MonitorDigit(string digit) {
            __cTapi_MonitorDigitEvent e = new __cTapi_MonitorDigitEvent(digit);
            parent.RaiseOnMonitorDigit(parent, e);
        }
        
        /// <summary>
        /// Keeps the argument order of the COM callback, name first and number second, matching the
        /// event class constructor.
        /// </summary>
        public virtual void CallerID(string callerName, string callerNumber) {
            __cTapi_CallerIDEvent e = new __cTapi_CallerIDEvent(callerName, callerNumber);
            parent.RaiseOnCallerID(parent, e);
        }
        
        public virtual void Connected() {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnConnected(parent, e);
        }
        
        /// <summary>
        /// For example, Ring(3) produces an event whose ringNumber is 3, raised once per callback.
        /// </summary>
        public virtual void Ring(int ringNumber) {
            __cTapi_RingEvent e = new __cTapi_RingEvent(ringNumber);
            parent.RaiseOnRing(parent, e);
        }
        
        public virtual void IncomingCall() {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnIncomingCall(parent, e);
        }
        
        public virtual void Dialing() {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnDialing(parent, e);
        }
        
        /// <summary>
        /// Keeps the order procNumber then resultNumber when building the event, matching the
        /// constructor of __cTapi_ProcNumberEvent.
        /// </summary>
        public virtual void ProcNumber(int procNumber, int resultNumber) {
            __cTapi_ProcNumberEvent e = new __cTapi_ProcNumberEvent(procNumber, resultNumber);
            parent.RaiseOnProcNumber(parent, e);
        }
    }
    
    /// <summary>
    ///<para>Monitor Digit Event</para>
    /// </summary>
    public delegate void __cTapi_MonitorDigitEventHandler(object sender, __cTapi_MonitorDigitEvent e);
    
    /// <summary>
    ///<para>Caller Id Event</para>
    /// </summary>
    public delegate void __cTapi_CallerIDEventHandler(object sender, __cTapi_CallerIDEvent e);
    
    /// <summary>
    ///<para>Ring Event</para>
    /// </summary>
    public delegate void __cTapi_RingEventHandler(object sender, __cTapi_RingEvent e);
    
    /// <summary>
    ///<para>Proc Number Event</para>
    /// </summary>
    public delegate void __cTapi_ProcNumberEventHandler(object sender, __cTapi_ProcNumberEvent e);
}
