/*
 * Hosts a COM ActiveX control inside a Windows Forms AxHost so that .NET code can call its members
 * and receive its events. Once AxHost creates the control, AttachInterfaces stores its interface
 * in ocx, and every property and method forwards to that field after checking it is set. For
 * events, CreateSink connects an AxcCallerIDEventMulticaster to the control's event source through
 * a connection-point cookie. The control then calls the multicaster, which wraps the arguments in
 * an event object and calls the parent's internal Raise methods. Those methods invoke the
 * delegates that callers attached through the public events.
 */
namespace AxCaller_ID_ActiveX {
    /// <summary>
    /// The class identifier here matches the string passed to the base constructor.
    /// DefaultEventAttribute makes ProcNumber the event the Windows Forms designer picks for this
    /// control by default.
    /// </summary>
    [System.Windows.Forms.AxHost.ClsidAttribute("{105f7059-ba99-4a39-846c-381cb9ccf784}")]
    [System.ComponentModel.DefaultEventAttribute("ProcNumber")]
    [System.ComponentModel.DesignTimeVisibleAttribute(true)]
    public class AxcCallerID : AxHost {
        
        /// <summary>
        /// Holds null until AttachInterfaces casts the hosted object successfully, so each member
        /// checks it first and throws InvalidActiveXStateException when the control has not been
        /// created.
        /// </summary>
        private Caller_ID_ActiveX._cCallerID ocx;
        
        /// <summary>
        /// Receives the control's COM event calls and forwards them to this instance. It is created
        /// in CreateSink and kept here for as long as the connection lasts.
        /// </summary>
        private AxcCallerIDEventMulticaster eventMulticaster;
        
        /// <summary>
        /// Represents the connection between the control's event source and eventMulticaster.
        /// DetachSink disconnects it.
        /// </summary>
        private AxHost.ConnectionPointCookie cookie;
        
        /// <summary>
        /// Each of these fields holds the combined handler list for one public event. It is null
        /// while no handler is attached, and the matching Raise method checks for that before
        /// invoking.
        /// </summary>
        private System.EventHandler AxcCallerIDEvent_onIdle;
        
        private System.EventHandler AxcCallerIDEvent_onDisconnected;
        
        private AxCaller_ID_ActiveX.__cCallerID_CallerIDEventHandler AxcCallerIDEvent_onCallerID;
        
        private System.EventHandler AxcCallerIDEvent_onConnected;
        
        private AxCaller_ID_ActiveX.__cCallerID_RingEventHandler AxcCallerIDEvent_onRing;
        
        private System.EventHandler AxcCallerIDEvent_onIncomingCall;
        
        private AxCaller_ID_ActiveX.__cCallerID_ProcNumberEventHandler AxcCallerIDEvent_onProcNumber;
        
        /// <summary>
        /// Passes the class identifier to AxHost, which uses it to create the COM object when the
        /// control's handle is built.
        /// </summary>
        public AxcCallerID() : 
                base("105f7059-ba99-4a39-846c-381cb9ccf784") {
        }
        
        /// <summary>
        /// Hidden serialization keeps the designer from writing this value into form code. The
        /// DispId binds the property to the matching dispatch member of the control.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027132)]
        public virtual int LineIndex {
            get {
                // Reading or writing before the control exists throws, because ocx is still null.
                // PropertyGet and PropertySet tell the exception which kind of access failed.
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LineIndex", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.LineIndex;
            }
            set {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LineIndex", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.LineIndex = value;
            }
        }
        
        /// <summary>
        /// The Synchronized option locks on this instance during add and remove, so concurrent
        /// subscriptions cannot lose one another's changes to the handler field.
        /// </summary>
        public event System.EventHandler Idle {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                // Delegate.Combine returns value itself when the field is null. Adding the same
                // handler twice makes it run twice per event.
                this.AxcCallerIDEvent_onIdle = ((System.EventHandler)(System.Delegate.Combine(this.AxcCallerIDEvent_onIdle, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                // Removing a handler that was never added leaves the list unchanged. Removing the
                // last one sets the field back to null.
                this.AxcCallerIDEvent_onIdle = ((System.EventHandler)(System.Delegate.Remove(this.AxcCallerIDEvent_onIdle, value)));
            }
        }
        
        public event System.EventHandler Disconnected {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                this.AxcCallerIDEvent_onDisconnected = ((System.EventHandler)(System.Delegate.Combine(this.AxcCallerIDEvent_onDisconnected, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                this.AxcCallerIDEvent_onDisconnected = ((System.EventHandler)(System.Delegate.Remove(this.AxcCallerIDEvent_onDisconnected, value)));
            }
        }
        
        /// <summary>
        /// Uses its own delegate type so handlers receive the caller name and number as fields of
        /// __cCallerID_CallerIDEvent.
        /// </summary>
        public event AxCaller_ID_ActiveX.__cCallerID_CallerIDEventHandler CallerID {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                this.AxcCallerIDEvent_onCallerID = ((AxCaller_ID_ActiveX.__cCallerID_CallerIDEventHandler)(System.Delegate.Combine(this.AxcCallerIDEvent_onCallerID, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                this.AxcCallerIDEvent_onCallerID = ((AxCaller_ID_ActiveX.__cCallerID_CallerIDEventHandler)(System.Delegate.Remove(this.AxcCallerIDEvent_onCallerID, value)));
            }
        }
        
        public event System.EventHandler Connected {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                this.AxcCallerIDEvent_onConnected = ((System.EventHandler)(System.Delegate.Combine(this.AxcCallerIDEvent_onConnected, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                this.AxcCallerIDEvent_onConnected = ((System.EventHandler)(System.Delegate.Remove(this.AxcCallerIDEvent_onConnected, value)));
            }
        }
        
        /// <summary>
        /// Handlers receive the ring count in __cCallerID_RingEvent.ringNumber.
        /// </summary>
        public event AxCaller_ID_ActiveX.__cCallerID_RingEventHandler Ring {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                this.AxcCallerIDEvent_onRing = ((AxCaller_ID_ActiveX.__cCallerID_RingEventHandler)(System.Delegate.Combine(this.AxcCallerIDEvent_onRing, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                this.AxcCallerIDEvent_onRing = ((AxCaller_ID_ActiveX.__cCallerID_RingEventHandler)(System.Delegate.Remove(this.AxcCallerIDEvent_onRing, value)));
            }
        }
        
        public event System.EventHandler IncomingCall {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                this.AxcCallerIDEvent_onIncomingCall = ((System.EventHandler)(System.Delegate.Combine(this.AxcCallerIDEvent_onIncomingCall, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                this.AxcCallerIDEvent_onIncomingCall = ((System.EventHandler)(System.Delegate.Remove(this.AxcCallerIDEvent_onIncomingCall, value)));
            }
        }
        
        /// <summary>
        /// Handlers receive two integers in __cCallerID_ProcNumberEvent. This is the default event
        /// named on the class.
        /// </summary>
        public event AxCaller_ID_ActiveX.__cCallerID_ProcNumberEventHandler ProcNumber {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add {
                this.AxcCallerIDEvent_onProcNumber = ((AxCaller_ID_ActiveX.__cCallerID_ProcNumberEventHandler)(System.Delegate.Combine(this.AxcCallerIDEvent_onProcNumber, value)));
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove {
                this.AxcCallerIDEvent_onProcNumber = ((AxCaller_ID_ActiveX.__cCallerID_ProcNumberEventHandler)(System.Delegate.Remove(this.AxcCallerIDEvent_onProcNumber, value)));
            }
        }
        
        /// <summary>
        /// This method and the ones after it share one pattern: check ocx, throw
        /// InvalidActiveXStateException tagged MethodInvoke if it is null, and otherwise return the
        /// control's result unchanged. The int results are passed through without interpretation.
        /// </summary>
        public virtual int LineSetCallPrivilege(Caller_ID_ActiveX.LINECALLPRIVILEGE callPrivilege) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LineSetCallPrivilege", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.LineSetCallPrivilege(callPrivilege);
        }
        
        public virtual bool LineIsConnected() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LineIsConnected", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.LineIsConnected();
        }
        
        public virtual bool IsLineOpen() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("IsLineOpen", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.IsLineOpen();
        }
        
        /// <summary>
        /// Because deviceType is passed by ref, any value the control writes into it reaches the
        /// caller's variable.
        /// </summary>
        public virtual int LineGetDevDetails(ref Caller_ID_ActiveX.LineDevCap deviceType) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LineGetDevDetails", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.LineGetDevDetails(ref deviceType);
        }
        
        public virtual int LineConfigDialog(int lineIndex) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LineConfigDialog", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.LineConfigDialog(lineIndex);
        }
        
        public virtual string LineTranslateDialog() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LineTranslateDialog", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.LineTranslateDialog();
        }
        
        public virtual int LineClose() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LineClose", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.LineClose();
        }
        
        public virtual int LineShutdown() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LineShutdown", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.LineShutdown();
        }
        
        public virtual int LineOpen(Caller_ID_ActiveX.LINECALLPRIVILEGE callPrivilege, Caller_ID_ActiveX.LINEMEDIAMODE mediaMode) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LineOpen", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.LineOpen(callPrivilege, mediaMode);
        }
        
        public virtual int LineAnswer() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LineAnswer", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.LineAnswer();
        }
        
        public virtual int LineDrop() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LineDrop", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.LineDrop();
        }
        
        public virtual int LineInitialize() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LineInitialize", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.LineInitialize();
        }
        
        public virtual int NumOfLines() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("NumOfLines", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.NumOfLines();
        }
        
        public virtual string GetCityCode() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetCityCode", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetCityCode();
        }
        
        public virtual string GetCountryCode() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetCountryCode", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetCountryCode();
        }
        
        public virtual string GetTapiStrError(int errorNumber) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetTapiStrError", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetTapiStrError(errorNumber);
        }
        
        public virtual int DeInit() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DeInit", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.DeInit();
        }
        
        /// <summary>
        /// Calls the control's Init without supplying its argument.
        /// System.Reflection.Missing.Value, passed through reflection to a COM method, marks the
        /// parameter as omitted, so the control falls back on its own default.
        /// </summary>
        public virtual int Init() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Init", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Optional arguments
            object[] varParameters = new object[] {
                    System.Reflection.Missing.Value};
            // GetMethod looks Init up by name on the interface type. If that name resolves to more
            // than one method, this lookup throws AmbiguousMatchException.
            System.Type callee = typeof(Caller_ID_ActiveX._cCallerID);
            System.Reflection.MethodInfo method = callee.GetMethod("Init");
            int Ret;
            // MethodInfo.Invoke wraps any exception raised by the control in a
            // TargetInvocationException. The cast unboxes the returned object, so it must be a
            // boxed int.
            Ret = ((int)(method.Invoke(this.ocx, varParameters)));
            return Ret;
        }
        
        /// <summary>
        /// Supplies sKey directly and calls the interface method without reflection.
        /// </summary>
        public virtual int Init(string sKey) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Init", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.Init(sKey);
        }
        
        /// <summary>
        /// AxHost calls this to start event delivery. It uses ocx as the event source, so it
        /// depends on AttachInterfaces having set that field. Any exception is swallowed, which
        /// leaves cookie unset and means no control events reach the public events.
        /// </summary>
        protected override void CreateSink() {
            try {
                this.eventMulticaster = new AxcCallerIDEventMulticaster(this);
                // Registers eventMulticaster as the sink for the __cCallerID event interface on
                // the control. After this, the control's event calls arrive as method calls on the
                // multicaster.
                this.cookie = new AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(Caller_ID_ActiveX.__cCallerID));
            }
            catch (System.Exception ) {
            }
        }
        
        /// <summary>
        /// Disconnects the event sink. If CreateSink failed, cookie is null and the call throws,
        /// but the catch swallows that exception, as it does any other.
        /// </summary>
        protected override void DetachSink() {
            try {
                this.cookie.Disconnect();
            }
            catch (System.Exception ) {
            }
        }
        
        /// <summary>
        /// Runs when AxHost has the underlying object. If the cast to _cCallerID throws, the
        /// exception is swallowed and ocx stays null, so every later member call throws
        /// InvalidActiveXStateException.
        /// </summary>
        protected override void AttachInterfaces() {
            try {
                this.ocx = ((Caller_ID_ActiveX._cCallerID)(this.GetOcx()));
            }
            catch (System.Exception ) {
            }
        }
        
        /// <summary>
        /// Called only by the multicaster. Sender is the AxcCallerID instance, not the multicaster.
        /// The null check lets events arrive safely when nobody has subscribed.
        /// </summary>
        internal void RaiseOnIdle(object sender, System.EventArgs e) {
            if ((this.AxcCallerIDEvent_onIdle != null)) {
                this.AxcCallerIDEvent_onIdle(sender, e);
            }
        }
        
        internal void RaiseOnDisconnected(object sender, System.EventArgs e) {
            if ((this.AxcCallerIDEvent_onDisconnected != null)) {
                this.AxcCallerIDEvent_onDisconnected(sender, e);
            }
        }
        
        /// <summary>
        /// Passes the __cCallerID_CallerIDEvent built by the multicaster straight to the handlers,
        /// so every handler sees the same object.
        /// </summary>
        internal void RaiseOnCallerID(object sender, AxCaller_ID_ActiveX.__cCallerID_CallerIDEvent e) {
            if ((this.AxcCallerIDEvent_onCallerID != null)) {
                this.AxcCallerIDEvent_onCallerID(sender, e);
            }
        }
        
        internal void RaiseOnConnected(object sender, System.EventArgs e) {
            if ((this.AxcCallerIDEvent_onConnected != null)) {
                this.AxcCallerIDEvent_onConnected(sender, e);
            }
        }
        
        internal void RaiseOnRing(object sender, AxCaller_ID_ActiveX.__cCallerID_RingEvent e) {
            if ((this.AxcCallerIDEvent_onRing != null)) {
                this.AxcCallerIDEvent_onRing(sender, e);
            }
        }
        
        internal void RaiseOnIncomingCall(object sender, System.EventArgs e) {
            if ((this.AxcCallerIDEvent_onIncomingCall != null)) {
                this.AxcCallerIDEvent_onIncomingCall(sender, e);
            }
        }
        
        internal void RaiseOnProcNumber(object sender, AxCaller_ID_ActiveX.__cCallerID_ProcNumberEvent e) {
            if ((this.AxcCallerIDEvent_onProcNumber != null)) {
                this.AxcCallerIDEvent_onProcNumber(sender, e);
            }
        }
    }
    
    /// <summary>
    /// Carries the two strings from the control's CallerID event as public fields, assigned once in
    /// the constructor.
    /// </summary>
    public class __cCallerID_CallerIDEvent {
        
        public string callerName;
        
        public string callerNumber;
        
        public __cCallerID_CallerIDEvent(string callerName, string callerNumber) {
            this.callerName = callerName;
            this.callerNumber = callerNumber;
        }
    }
    
    /// <summary>
    /// Carries the ring count from the control's Ring event.
    /// </summary>
    public class __cCallerID_RingEvent {
        
        public int ringNumber;
        
        public __cCallerID_RingEvent(int ringNumber) {
            this.ringNumber = ringNumber;
        }
    }
    
    /// <summary>
    /// Carries both integers from the control's ProcNumber event, in the order the control passes
    /// them.
    /// </summary>
    public class __cCallerID_ProcNumberEvent {
        
        public int procNumber;
        
        public int resultNumber;
        
        public __cCallerID_ProcNumberEvent(int procNumber, int resultNumber) {
            this.procNumber = procNumber;
            this.resultNumber = resultNumber;
        }
    }
    
    /// <summary>
    /// Implements the control's event interface so the connection point can call it. Each method
    /// turns the raw COM arguments into a new event object, or an empty EventArgs, and calls the
    /// matching Raise method on parent.
    /// </summary>
    public class AxcCallerIDEventMulticaster : Caller_ID_ActiveX.__cCallerID {
        
        /// <summary>
        /// Set once in the constructor. The multicaster also passes it as sender, so handlers see
        /// the hosting control.
        /// </summary>
        private AxcCallerID parent;
        
        public AxcCallerIDEventMulticaster(AxcCallerID parent) {
            this.parent = parent;
        }
        
        /// <summary>
        /// A new EventArgs is created for each call. The events without arguments all follow this
        /// shape.
        /// </summary>
        public virtual void Idle() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnIdle(this.parent, e);
        }
        
        public virtual void Disconnected() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnDisconnected(this.parent, e);
        }
        
        /// <summary>
        /// Packs the name and number into one event object before raising CallerID on the parent.
        /// </summary>
        public virtual void CallerID(string callerName, string callerNumber) {
            __cCallerID_CallerIDEvent e = new __cCallerID_CallerIDEvent(callerName, callerNumber);
            this.parent.RaiseOnCallerID(this.parent, e);
        }
        
        public virtual void Connected() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnConnected(this.parent, e);
        }
        
        /// <summary>
        /// Forwards the control's ring count unchanged.
        /// </summary>
        public virtual void Ring(int ringNumber) {
            __cCallerID_RingEvent e = new __cCallerID_RingEvent(ringNumber);
            this.parent.RaiseOnRing(this.parent, e);
        }
        
        public virtual void IncomingCall() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnIncomingCall(this.parent, e);
        }
        
        /// <summary>
        /// Keeps procNumber and resultNumber in the same order in the event object.
        /// </summary>
        public virtual void ProcNumber(int procNumber, int resultNumber) {
            __cCallerID_ProcNumberEvent e = new __cCallerID_ProcNumberEvent(procNumber, resultNumber);
            this.parent.RaiseOnProcNumber(this.parent, e);
        }
    }
    
    /// <summary>
    /// These three delegate types give the CallerID, ProcNumber and Ring events handlers with typed
    /// argument objects in place of EventArgs.
    /// </summary>
    public delegate void __cCallerID_CallerIDEventHandler(object sender, __cCallerID_CallerIDEvent e);
    
    public delegate void __cCallerID_ProcNumberEventHandler(object sender, __cCallerID_ProcNumberEvent e);
    
    public delegate void __cCallerID_RingEventHandler(object sender, __cCallerID_RingEvent e);
}
