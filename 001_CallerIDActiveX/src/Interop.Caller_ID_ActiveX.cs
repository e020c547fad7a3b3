/*
 * Lets .NET code subscribe delegates to the seven events of the COM event interface __cCallerID,
 * and declares the enums, struct and interfaces that the control's methods take. Each add_ call on
 * __cCallerID_EventProvider finds the connection point on first use, creates a
 * __cCallerID_SinkHelper that holds only that one delegate, advises it, and keeps it in a list
 * with its cookie. When the COM source raises an event it calls the sink's __cCallerID method, and
 * the sink forwards the call only if its delegate for that event is set. Each remove_ call
 * unadvises the first sink holding an equal delegate, and removing the last sink releases the
 * connection point so that the next add_ starts over. The provider locks on itself for every add,
 * remove and teardown, and Dispose runs the same teardown as the finalizer.
 */
namespace Caller_ID_ActiveX {
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// With ClassInterfaceType.None no class interface is generated, so COM reaches this sink only
    /// through the __cCallerID interface it implements, which is the interface the connection point
    /// calls.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class __cCallerID_SinkHelper : __cCallerID {
        /// <summary>
        /// There is one delegate field per event, and each add_ method on the provider sets exactly
        /// one of them. Each sink object therefore serves one subscription, and its other six
        /// fields stay null.
        /// </summary>
        public __cCallerID_IdleEventHandler m_IdleDelegate;
        
        public __cCallerID_DisconnectedEventHandler m_DisconnectedDelegate;
        
        public __cCallerID_CallerIDEventHandler m_CallerIDDelegate;
        
        public __cCallerID_ConnectedEventHandler m_ConnectedDelegate;
        
        public __cCallerID_RingEventHandler m_RingDelegate;
        
        public __cCallerID_IncomingCallEventHandler m_IncomingCallDelegate;
        
        public __cCallerID_ProcNumberEventHandler m_ProcNumberDelegate;
        
        /// <summary>
        /// Holds the cookie that Advise returned for this sink, which the remove_ methods and the
        /// finalizer pass to Unadvise. It stays 0 from the constructor until the provider stores
        /// the real value.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// The COM source calls this through __cCallerID, and it forwards only to the Idle handler
        /// of this one subscription.
        /// </summary>
        public void Idle() {
            // The connection point can call every advised sink for each event. Sinks made for
            // other events have this field null, so they ignore the call instead of throwing a
            // NullReferenceException.
            if ((this.m_IdleDelegate != null)) {
                this.m_IdleDelegate();
            }
            return;
        }
        
        /// <summary>
        /// Follows the same forwarding pattern as Idle for the Disconnected event, which carries no
        /// data.
        /// </summary>
        public void Disconnected() {
            if ((this.m_DisconnectedDelegate != null)) {
                this.m_DisconnectedDelegate();
            }
            return;
        }
        
        /// <summary>
        /// The caller name comes before the number, in the order of CallerID on __cCallerID.
        /// Swapping them here would swap them for every handler.
        /// </summary>
        public void CallerID(string CallerName, string CallerNumber) {
            // A sink subscribed for some other event has no CallerID delegate, so it drops the
            // name and number here.
            if ((this.m_CallerIDDelegate != null)) {
                this.m_CallerIDDelegate(CallerName, CallerNumber);
            }
            return;
        }
        
        /// <summary>
        /// A sink forwards Connected only when its subscription was made through add_Connected.
        /// </summary>
        public void Connected() {
            if ((this.m_ConnectedDelegate != null)) {
                this.m_ConnectedDelegate();
            }
            return;
        }
        
        /// <summary>
        /// RingNumber is passed on unchanged.
        /// </summary>
        public void Ring(int RingNumber) {
            // The null check lets a ring reach a sink without a Ring handler without failing,
            // because only the sink made by add_Ring has this field set.
            if ((this.m_RingDelegate != null)) {
                this.m_RingDelegate(RingNumber);
            }
            return;
        }
        
        /// <summary>
        /// IncomingCall carries no arguments, so the handler learns only that the event occurred.
        /// </summary>
        public void IncomingCall() {
            if ((this.m_IncomingCallDelegate != null)) {
                this.m_IncomingCallDelegate();
            }
            return;
        }
        
        /// <summary>
        /// ProcNumber and ResultNumber are passed on unchanged, in that order.
        /// </summary>
        public void ProcNumber(int ProcNumber, int ResultNumber) {
            // A sink made by any add_ method other than add_ProcNumber skips this call.
            if ((this.m_ProcNumberDelegate != null)) {
                this.m_ProcNumberDelegate(ProcNumber, ResultNumber);
            }
            return;
        }
        
        /// <summary>
        /// Being internal, the constructor lets only code in this assembly create sinks. The
        /// provider sets the cookie and one delegate after Advise succeeds.
        /// </summary>
        internal __cCallerID_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_IdleDelegate = null;
            this.m_DisconnectedDelegate = null;
            this.m_CallerIDDelegate = null;
            this.m_ConnectedDelegate = null;
            this.m_RingDelegate = null;
            this.m_IncomingCallDelegate = null;
            this.m_ProcNumberDelegate = null;
        }
    }
    
    /// <summary>
    ///  Abstract:
    ///  Event Provider class for __cCallerID
    /// </summary>
    internal sealed partial class __cCallerID_EventProvider : Caller_ID_ActiveX.__cCallerID_Event, System.IDisposable {
        
        /// <summary>
        /// Holds the object given to the constructor, viewed as a connection point container. Init
        /// asks it for the connection point each time the provider initialises.
        /// </summary>
        private System.Runtime.InteropServices.UCOMIConnectionPointContainer m_ConnectionPointContainer;
        
        /// <summary>
        ///  Abstract:
        ///  Collection of sinkhelpers
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        
        /// <summary>
        /// Stays null before the first add_ call and again after the last sink is removed. The add_
        /// methods test it to decide whether Init must run first.
        /// </summary>
        private System.Runtime.InteropServices.UCOMIConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// Runs only when m_ConnectionPoint is null and under the provider lock. It fetches the
        /// connection point and starts an empty sink list, and it depends on the constructor having
        /// set m_ConnectionPointContainer.
        /// </summary>
        private void Init() { 
            System.Runtime.InteropServices.UCOMIConnectionPoint pCP = null;
            // Builds from the sixteen bytes the interface ID whose connection point is requested.
            // FindConnectionPoint takes it by ref.
            System.Guid tmp_Guid = new System.Guid(new byte[] {
                        233,
                        124,
                        124,
                        122,
                        122,
                        49,
                        245,
                        77,
                        172,
                        109,
                        142,
                        29,
                        151,
                        135,
                        50,
                        15});
            // If the container cannot supply that connection point, the call throws and
            // m_ConnectionPoint stays null. The calling add_ method then leaves through its
            // finally block, which releases the lock, and no sink is advised.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref tmp_Guid, out pCP);
            this.m_ConnectionPoint = pCP;
            // Starts a new empty list on every initialisation, so sinks from a released connection
            // point are never carried over.
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// Every call gets its own sink and cookie. Adding the same handler twice therefore advises
        /// two sinks, and that handler runs twice for each Idle event.
        /// </summary>
        public void add_Idle(Caller_ID_ActiveX.__cCallerID_IdleEventHandler value) {
            // Locking on this serialises the add_ methods, the remove_ methods and the finalizer
            // over m_ConnectionPoint and the list. The finally block releases the lock even when
            // Init or Advise throws.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                Caller_ID_ActiveX.__cCallerID_SinkHelper tmp_SinkHelper = new Caller_ID_ActiveX.__cCallerID_SinkHelper();
                int tmp_dwCookie;
                // If Advise throws, the sink never reaches the list, so the list holds no cookie
                // for a sink that was not advised.
                this.m_ConnectionPoint.Advise(tmp_SinkHelper, out tmp_dwCookie);
                // The cookie is stored before the sink enters the list, so every listed sink
                // carries the cookie that remove_ and the finalizer hand to Unadvise.
                tmp_SinkHelper.m_dwCookie = tmp_dwCookie;
                // The delegate is set only after Advise returns, so an Idle event raised in that
                // gap finds the field null and is skipped.
                tmp_SinkHelper.m_IdleDelegate = value;
                this.m_aEventSinkHelpers.Add(tmp_SinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Scans from index 0 and removes only the first sink whose Idle delegate equals value. A
        /// second identical subscription stays until remove_Idle is called again, and a value that
        /// matches nothing leaves everything unchanged.
        /// </summary>
        public void remove_Idle(Caller_ID_ActiveX.__cCallerID_IdleEventHandler value) {
            System.Threading.Monitor.Enter(this);
            try {
                // A null list, as left after the last sink was removed, counts as 0. Nothing is
                // then scanned, and the call does nothing.
                int tmp_iEventSinkCount = ((this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count);
                int tmp_iSinkIndx = 0;
                // The do-while body runs at least once, so this guard keeps an empty list from
                // being indexed at 0.
                if ((0 < tmp_iEventSinkCount)) {
                    do  {
                        Caller_ID_ActiveX.__cCallerID_SinkHelper tmp_SinkHelper = ((Caller_ID_ActiveX.__cCallerID_SinkHelper)(this.m_aEventSinkHelpers[tmp_iSinkIndx]));
                        // Delegate.Equals compares target and method, so a newly created delegate
                        // for the same method on the same object matches the one that was added.
                        if (((tmp_SinkHelper.m_IdleDelegate != null) 
                                    && (tmp_SinkHelper.m_IdleDelegate.Equals(value) != false))) {
                            // The loop breaks right after RemoveAt, so the indexes that shift down
                            // after removal are never read in this call.
                            this.m_aEventSinkHelpers.RemoveAt(tmp_iSinkIndx);
                            this.m_ConnectionPoint.Unadvise(tmp_SinkHelper.m_dwCookie);
                            // The count was taken before RemoveAt, so a value of 1 means the list
                            // is now empty. For example, with two sinks, the first removal sees 2
                            // and keeps the connection point. The second sees 1 and releases it.
                            if ((tmp_iEventSinkCount <= 1)) {
                                // After the release, both fields are set to null, so the next add_
                                // call runs Init again and gets a fresh connection point and list.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        // This step is reached only when the current sink did not match. The loop
                        // ends after all counted sinks are checked.
                        tmp_iSinkIndx = (tmp_iSinkIndx + 1);
                    }
                    while ((tmp_iSinkIndx < tmp_iEventSinkCount));
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Works like add_Idle but fills m_DisconnectedDelegate. All add_ methods share one list
        /// and one connection point, so sinks for every event sit together.
        /// </summary>
        public void add_Disconnected(Caller_ID_ActiveX.__cCallerID_DisconnectedEventHandler value) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                Caller_ID_ActiveX.__cCallerID_SinkHelper tmp_SinkHelper = new Caller_ID_ActiveX.__cCallerID_SinkHelper();
                int tmp_dwCookie;
                this.m_ConnectionPoint.Advise(tmp_SinkHelper, out tmp_dwCookie);
                tmp_SinkHelper.m_dwCookie = tmp_dwCookie;
                tmp_SinkHelper.m_DisconnectedDelegate = value;
                this.m_aEventSinkHelpers.Add(tmp_SinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Matches only on m_DisconnectedDelegate. Sinks made for other events have that field null
        /// and are passed over.
        /// </summary>
        public void remove_Disconnected(Caller_ID_ActiveX.__cCallerID_DisconnectedEventHandler value) {
            System.Threading.Monitor.Enter(this);
            try {
                int tmp_iEventSinkCount = ((this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count);
                int tmp_iSinkIndx = 0;
                if ((0 < tmp_iEventSinkCount)) {
                    do  {
                        Caller_ID_ActiveX.__cCallerID_SinkHelper tmp_SinkHelper = ((Caller_ID_ActiveX.__cCallerID_SinkHelper)(this.m_aEventSinkHelpers[tmp_iSinkIndx]));
                        if (((tmp_SinkHelper.m_DisconnectedDelegate != null) 
                                    && (tmp_SinkHelper.m_DisconnectedDelegate.Equals(value) != false))) {
                            this.m_aEventSinkHelpers.RemoveAt(tmp_iSinkIndx);
                            this.m_ConnectionPoint.Unadvise(tmp_SinkHelper.m_dwCookie);
                            // The count covers sinks of all seven events, so removing a
                            // Disconnected handler releases the connection point only if it was
                            // the last sink of any kind.
                            if ((tmp_iEventSinkCount <= 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        tmp_iSinkIndx = (tmp_iSinkIndx + 1);
                    }
                    while ((tmp_iSinkIndx < tmp_iEventSinkCount));
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// The handler given here later receives the caller name first and the number second, as
        /// the sink passes them.
        /// </summary>
        public void add_CallerID(Caller_ID_ActiveX.__cCallerID_CallerIDEventHandler value) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                Caller_ID_ActiveX.__cCallerID_SinkHelper tmp_SinkHelper = new Caller_ID_ActiveX.__cCallerID_SinkHelper();
                int tmp_dwCookie;
                this.m_ConnectionPoint.Advise(tmp_SinkHelper, out tmp_dwCookie);
                tmp_SinkHelper.m_dwCookie = tmp_dwCookie;
                tmp_SinkHelper.m_CallerIDDelegate = value;
                this.m_aEventSinkHelpers.Add(tmp_SinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes one CallerID subscription. It releases the connection point only when no sink
        /// for any event remains.
        /// </summary>
        public void remove_CallerID(Caller_ID_ActiveX.__cCallerID_CallerIDEventHandler value) {
            System.Threading.Monitor.Enter(this);
            try {
                int tmp_iEventSinkCount = ((this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count);
                int tmp_iSinkIndx = 0;
                if ((0 < tmp_iEventSinkCount)) {
                    do  {
                        Caller_ID_ActiveX.__cCallerID_SinkHelper tmp_SinkHelper = ((Caller_ID_ActiveX.__cCallerID_SinkHelper)(this.m_aEventSinkHelpers[tmp_iSinkIndx]));
                        if (((tmp_SinkHelper.m_CallerIDDelegate != null) 
                                    && (tmp_SinkHelper.m_CallerIDDelegate.Equals(value) != false))) {
                            this.m_aEventSinkHelpers.RemoveAt(tmp_iSinkIndx);
                            this.m_ConnectionPoint.Unadvise(tmp_SinkHelper.m_dwCookie);
                            if ((tmp_iEventSinkCount <= 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        tmp_iSinkIndx = (tmp_iSinkIndx + 1);
                    }
                    while ((tmp_iSinkIndx < tmp_iEventSinkCount));
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Subscribes a Connected handler through a new sink and cookie, and runs Init first if no
        /// connection point is held.
        /// </summary>
        public void add_Connected(Caller_ID_ActiveX.__cCallerID_ConnectedEventHandler value) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                Caller_ID_ActiveX.__cCallerID_SinkHelper tmp_SinkHelper = new Caller_ID_ActiveX.__cCallerID_SinkHelper();
                int tmp_dwCookie;
                this.m_ConnectionPoint.Advise(tmp_SinkHelper, out tmp_dwCookie);
                tmp_SinkHelper.m_dwCookie = tmp_dwCookie;
                tmp_SinkHelper.m_ConnectedDelegate = value;
                this.m_aEventSinkHelpers.Add(tmp_SinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Follows the same scan and release rules as remove_Idle, but compares
        /// m_ConnectedDelegate.
        /// </summary>
        public void remove_Connected(Caller_ID_ActiveX.__cCallerID_ConnectedEventHandler value) {
            System.Threading.Monitor.Enter(this);
            try {
                int tmp_iEventSinkCount = ((this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count);
                int tmp_iSinkIndx = 0;
                if ((0 < tmp_iEventSinkCount)) {
                    do  {
                        Caller_ID_ActiveX.__cCallerID_SinkHelper tmp_SinkHelper = ((Caller_ID_ActiveX.__cCallerID_SinkHelper)(this.m_aEventSinkHelpers[tmp_iSinkIndx]));
                        if (((tmp_SinkHelper.m_ConnectedDelegate != null) 
                                    && (tmp_SinkHelper.m_ConnectedDelegate.Equals(value) != false))) {
                            this.m_aEventSinkHelpers.RemoveAt(tmp_iSinkIndx);
                            this.m_ConnectionPoint.Unadvise(tmp_SinkHelper.m_dwCookie);
                            if ((tmp_iEventSinkCount <= 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        tmp_iSinkIndx = (tmp_iSinkIndx + 1);
                    }
                    while ((tmp_iSinkIndx < tmp_iEventSinkCount));
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Subscribes a Ring handler, which receives the integer from each Ring call of its own
        /// sink.
        /// </summary>
        public void add_Ring(Caller_ID_ActiveX.__cCallerID_RingEventHandler value) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                Caller_ID_ActiveX.__cCallerID_SinkHelper tmp_SinkHelper = new Caller_ID_ActiveX.__cCallerID_SinkHelper();
                int tmp_dwCookie;
                this.m_ConnectionPoint.Advise(tmp_SinkHelper, out tmp_dwCookie);
                tmp_SinkHelper.m_dwCookie = tmp_dwCookie;
                tmp_SinkHelper.m_RingDelegate = value;
                this.m_aEventSinkHelpers.Add(tmp_SinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removing a Ring handler that was never added matches nothing and leaves the list and
        /// connection point unchanged.
        /// </summary>
        public void remove_Ring(Caller_ID_ActiveX.__cCallerID_RingEventHandler value) {
            System.Threading.Monitor.Enter(this);
            try {
                int tmp_iEventSinkCount = ((this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count);
                int tmp_iSinkIndx = 0;
                if ((0 < tmp_iEventSinkCount)) {
                    do  {
                        Caller_ID_ActiveX.__cCallerID_SinkHelper tmp_SinkHelper = ((Caller_ID_ActiveX.__cCallerID_SinkHelper)(this.m_aEventSinkHelpers[tmp_iSinkIndx]));
                        if (((tmp_SinkHelper.m_RingDelegate != null) 
                                    && (tmp_SinkHelper.m_RingDelegate.Equals(value) != false))) {
                            this.m_aEventSinkHelpers.RemoveAt(tmp_iSinkIndx);
                            this.m_ConnectionPoint.Unadvise(tmp_SinkHelper.m_dwCookie);
                            if ((tmp_iEventSinkCount <= 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        tmp_iSinkIndx = (tmp_iSinkIndx + 1);
                    }
                    while ((tmp_iSinkIndx < tmp_iEventSinkCount));
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Subscribes an IncomingCall handler. As with every add_ method, the new sink joins the
        /// shared list.
        /// </summary>
        public void add_IncomingCall(Caller_ID_ActiveX.__cCallerID_IncomingCallEventHandler value) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                Caller_ID_ActiveX.__cCallerID_SinkHelper tmp_SinkHelper = new Caller_ID_ActiveX.__cCallerID_SinkHelper();
                int tmp_dwCookie;
                this.m_ConnectionPoint.Advise(tmp_SinkHelper, out tmp_dwCookie);
                tmp_SinkHelper.m_dwCookie = tmp_dwCookie;
                tmp_SinkHelper.m_IncomingCallDelegate = value;
                this.m_aEventSinkHelpers.Add(tmp_SinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Follows the same scan and release rules as remove_Idle, but compares
        /// m_IncomingCallDelegate.
        /// </summary>
        public void remove_IncomingCall(Caller_ID_ActiveX.__cCallerID_IncomingCallEventHandler value) {
            System.Threading.Monitor.Enter(this);
            try {
                int tmp_iEventSinkCount = ((this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count);
                int tmp_iSinkIndx = 0;
                if ((0 < tmp_iEventSinkCount)) {
                    do  {
                        Caller_ID_ActiveX.__cCallerID_SinkHelper tmp_SinkHelper = ((Caller_ID_ActiveX.__cCallerID_SinkHelper)(this.m_aEventSinkHelpers[tmp_iSinkIndx]));
                        if (((tmp_SinkHelper.m_IncomingCallDelegate != null) 
                                    && (tmp_SinkHelper.m_IncomingCallDelegate.Equals(value) != false))) {
                            this.m_aEventSinkHelpers.RemoveAt(tmp_iSinkIndx);
                            this.m_ConnectionPoint.Unadvise(tmp_SinkHelper.m_dwCookie);
                            if ((tmp_iEventSinkCount <= 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        tmp_iSinkIndx = (tmp_iSinkIndx + 1);
                    }
                    while ((tmp_iSinkIndx < tmp_iEventSinkCount));
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Subscribes a ProcNumber handler, which receives ProcNumber and ResultNumber from its
        /// sink.
        /// </summary>
        public void add_ProcNumber(Caller_ID_ActiveX.__cCallerID_ProcNumberEventHandler value) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                Caller_ID_ActiveX.__cCallerID_SinkHelper tmp_SinkHelper = new Caller_ID_ActiveX.__cCallerID_SinkHelper();
                int tmp_dwCookie;
                this.m_ConnectionPoint.Advise(tmp_SinkHelper, out tmp_dwCookie);
                tmp_SinkHelper.m_dwCookie = tmp_dwCookie;
                tmp_SinkHelper.m_ProcNumberDelegate = value;
                this.m_aEventSinkHelpers.Add(tmp_SinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// This is the last remove_ method and uses the same scan. Once it empties the list, the
        /// provider holds no connection point until another add_ call.
        /// </summary>
        public void remove_ProcNumber(Caller_ID_ActiveX.__cCallerID_ProcNumberEventHandler value) {
            System.Threading.Monitor.Enter(this);
            try {
                int tmp_iEventSinkCount = ((this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count);
                int tmp_iSinkIndx = 0;
                if ((0 < tmp_iEventSinkCount)) {
                    do  {
                        Caller_ID_ActiveX.__cCallerID_SinkHelper tmp_SinkHelper = ((Caller_ID_ActiveX.__cCallerID_SinkHelper)(this.m_aEventSinkHelpers[tmp_iSinkIndx]));
                        if (((tmp_SinkHelper.m_ProcNumberDelegate != null) 
                                    && (tmp_SinkHelper.m_ProcNumberDelegate.Equals(value) != false))) {
                            this.m_aEventSinkHelpers.RemoveAt(tmp_iSinkIndx);
                            this.m_ConnectionPoint.Unadvise(tmp_SinkHelper.m_dwCookie);
                            if ((tmp_iEventSinkCount <= 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        tmp_iSinkIndx = (tmp_iSinkIndx + 1);
                    }
                    while ((tmp_iSinkIndx < tmp_iEventSinkCount));
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// The constructor only stores the container, and no connection point is looked up until
        /// the first add_ call.
        /// </summary>
        public __cCallerID_EventProvider(object Container) {
            // Casting a COM object to this interface queries it for the interface, and the cast
            // throws InvalidCastException if the object lacks it.
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.UCOMIConnectionPointContainer)(Container));
        }
        
        /// <summary>
        /// Unadvises every sink still in the list and releases the connection point, so no
        /// handler is called afterwards.
        /// </summary>
        ~__cCallerID_EventProvider() {
            // Takes the same lock as the add_ and remove_ methods, so teardown does not interleave
            // with a subscription change on another thread.
            System.Threading.Monitor.Enter(this);
            try {
                // A null connection point means no sink is advised, either because none was ever
                // added or because the last one was removed, so nothing needs undoing.
                if ((this.m_ConnectionPoint != null)) {
                    // The list is non-null here because Init sets it together with the connection
                    // point and the remove_ methods clear both together.
                    int tmp_iEventSinkCount = this.m_aEventSinkHelpers.Count;
                    for (int tmp_iSinkIndx = 0; (tmp_iSinkIndx < tmp_iEventSinkCount); tmp_iSinkIndx = (tmp_iSinkIndx + 1)) {
                        Caller_ID_ActiveX.__cCallerID_SinkHelper tmp_SinkHelper = ((Caller_ID_ActiveX.__cCallerID_SinkHelper)(this.m_aEventSinkHelpers[tmp_iSinkIndx]));
                        // Each listed sink is unadvised by its own cookie, including duplicates of
                        // the same handler.
                        this.m_ConnectionPoint.Unadvise(tmp_SinkHelper.m_dwCookie);
                    }
                    // Releases the runtime's reference only after all cookies have been unadvised.
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                }
            }
            catch (System.Exception) {
            }
            finally {
                // The lock is released whether teardown completed or an exception was swallowed by
                // the catch above.
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Looks up Object.Finalize by reflection and invokes it on this object. Virtual dispatch
        /// runs the destructor above, so Dispose performs the same unadvise and release.
        /// </summary>
        public void Dispose() {
            typeof(object).GetMethod("Finalize", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic).Invoke(this, null);
            // Suppressing finalization stops the garbage collector from running that teardown a
            // second time after Dispose.
            System.GC.SuppressFinalize(this);
        }
    }
    
    /// <summary>
    ///  Indicates the device types accepted or reported.
    /// </summary>
    [Guid("69748987-41E3-4EC6-B36F-1EF23E9DDAB8")]
    public enum DEVICECLASS {
        
        /// <summary>
        /// WAVEIN, WAVEOUT and WAVEINOUT are 1, 2 and 4, each a separate bit.
        /// </summary>
        WAVEIN = 1,
        
        WAVEOUT = 2,
        
        WAVEINOUT = 4,
        
        COMMDATA = 22,
    }
    
    /// <summary>
    /// The three privileges are the distinct bits 1, 2 and 4. LineOpen and LineSetCallPrivilege
    /// take a value of this type.
    /// </summary>
    [Guid("4049208A-20DB-49C9-B117-8FB5DBC3BD21")]
    public enum LINECALLPRIVILEGE {
        
        LINECALLPRIVILEGE_NONE = 1,
        
        LINECALLPRIVILEGE_MONITOR = 2,
        
        LINECALLPRIVILEGE_OWNER = 4,
    }
    
    /// <summary>
    /// Each selector is a distinct bit, 1, 2 or 4.
    /// </summary>
    [Guid("FD0EB925-2DB1-45FD-831B-CD9B0DAD2748")]
    public enum LINECALLSELECT {
        
        LINECALLSELECT_LINE = 1,
        
        LINECALLSELECT_ADDRESS = 2,
        
        LINECALLSELECT_CALL = 4,
    }
    
    /// <summary>
    ///  Line device capabilities.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Pack=4)]
    [Guid("403CF743-BDEB-4448-BEB8-826559D3A9A3")]
    public struct LineDevCap {
        
        /// <summary>
        ///  Device supports Unknown calls.
        /// </summary>
        public short MediaUnknown;
        
        /// <summary>
        /// Sequential layout with Pack=4 marshals the fields in their declared order. Moving this
        /// field would change the layout that the COM side fills through LineGetDevDetails.
        /// </summary>
        public short MediaInteractivevoice;
        
        /// <summary>
        /// This field is a short like the other media fields, and its place in the sequence matters
        /// just as much.
        /// </summary>
        public short MediaAutomatedvoice;
        
        /// <summary>
        ///  Data calls support
        /// </summary>
        public short MediaDatamodem;
        
        /// <summary>
        ///  Fax calls support
        /// </summary>
        public short MediaG3fax;
        
        /// <summary>
        ///  Device supports TAPI Capability.
        /// </summary>
        public short TapiCapability;
        
        /// <summary>
        ///  Displays device name.
        /// </summary>
        [MarshalAs(UnmanagedType.BStr)]
        public string DeviceName;
        
        /// <summary>
        ///  Max rate that device can talk at.
        /// </summary>
        public int MaxRate;
        
        /// <summary>
        ///  Device supports voice calls.
        /// </summary>
        public short Voice;
        
        /// <summary>
        ///  Device supports DTMF digits from the line.
        /// </summary>
        public short MonitorDigits;
        
        /// <summary>
        ///  Device generates DTMF digits to the line.
        /// </summary>
        public short GenerateDigits;
    }
    
    /// <summary>
    /// The three devices are the distinct bits 1, 2 and 4.
    /// </summary>
    [Guid("2C8FDF7D-DF5F-4C77-95D0-06C6BB3CD48F")]
    public enum PHONEHOOKSWITCHDEV {
        
        PHONEHOOKSWITCHDEV_HANDSET = 1,
        
        PHONEHOOKSWITCHDEV_SPEAKER = 2,
        
        PHONEHOOKSWITCHDEV_HEADSET = 4,
    }
    
    /// <summary>
    /// The five modes are the powers of two from 1 to 16, so no two members share a bit.
    /// </summary>
    [Guid("7CE635B6-D9CC-4043-8002-11E806CD41FF")]
    public enum PHONEHOOKSWITCHMODE {
        
        PHONEHOOKSWITCHMODE_ONHOOK = 1,
        
        PHONEHOOKSWITCHMODE_MIC = 2,
        
        PHONEHOOKSWITCHMODE_SPEAKER = 4,
        
        PHONEHOOKSWITCHMODE_MICSPEAKER = 8,
        
        PHONEHOOKSWITCHMODE_UNKNOWN = 16,
    }
    
    /// <summary>
    /// Values start at 2 rather than 1 and double with each member up to 8192, so each mode has its
    /// own bit. LineOpen takes this type as its media mode.
    /// </summary>
    [Guid("67FD1FB3-E01B-4AA3-A1D8-06E527B34543")]
    public enum LINEMEDIAMODE {
        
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
    /// Eight members take the bits 1 to 128 in order.
    /// </summary>
    [Guid("B90B11B2-808C-4268-B5FB-CF55D7E18F29")]
    public enum LINETERMMODE {
        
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
    ///  Abstract:
    ///  Events sent to the client
    /// </summary>
    [ComImport()]
    [Guid("7A7C7CE9-317A-4DF5-AC6D-8E1D9787320F")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [TypeLibType(((short)(4240)))]
    public interface __cCallerID {
        
        /// <summary>
        ///  Abstract:
        ///  Event sent to the client
        /// </summary>
        [PreserveSig()]
        [DispId(1)]
        void ProcNumber([In()] int ProcNumber, [In()] int ResultNumber);
        
        /// <summary>
        ///  Event sent to the client
        /// </summary>
        [PreserveSig()]
        [DispId(2)]
        void IncomingCall();
        
        /// <summary>
        ///  Abstract:
        ///  Event sent to the client
        /// </summary>
        [PreserveSig()]
        [DispId(3)]
        void Ring([In()] int RingNumber);
        
        /// <summary>
        ///  Abstract:
        ///  Event sent to the client
        /// </summary>
        [PreserveSig()]
        [DispId(4)]
        void Connected();
        
        /// <summary>
        ///  Abstract:
        ///  Event Sent to the client
        /// </summary>
        [PreserveSig()]
        [DispId(5)]
        void CallerID([In(), MarshalAs(UnmanagedType.BStr)] string CallerName, [In(), MarshalAs(UnmanagedType.BStr)] string CallerNumber);
        
        /// <summary>
        ///  Event sent to the client
        /// </summary>
        [PreserveSig()]
        [DispId(6)]
        void Disconnected();
        
        /// <summary>
        ///  Abstract:
        ///  Event sent to the client
        /// </summary>
        [PreserveSig()]
        [DispId(7)]
        void Idle();
    }
    
    /// <summary>
    /// ComVisible(false) keeps this delegate out of COM, since it is used only on the .NET side.
    /// Its parameters run name first and number second, matching CallerID on __cCallerID and the
    /// sink.
    /// </summary>
    [ComVisible(false)]
    public delegate void __cCallerID_CallerIDEventHandler([In(), MarshalAs(UnmanagedType.BStr)] string CallerName, [In(), MarshalAs(UnmanagedType.BStr)] string CallerNumber);
    
    /// <summary>
    /// Connected handlers take no arguments.
    /// </summary>
    [ComVisible(false)]
    public delegate void __cCallerID_ConnectedEventHandler();
    
    /// <summary>
    /// Disconnected handlers take no arguments.
    /// </summary>
    [ComVisible(false)]
    public delegate void __cCallerID_DisconnectedEventHandler();
    
    /// <summary>
    /// Idle handlers take no arguments.
    /// </summary>
    [ComVisible(false)]
    public delegate void __cCallerID_IdleEventHandler();
    
    /// <summary>
    /// IncomingCall handlers take no arguments.
    /// </summary>
    [ComVisible(false)]
    public delegate void __cCallerID_IncomingCallEventHandler();
    
    /// <summary>
    /// The parameters run in the same order as ProcNumber on __cCallerID, ProcNumber first and
    /// ResultNumber second.
    /// </summary>
    [ComVisible(false)]
    public delegate void __cCallerID_ProcNumberEventHandler([In()] int ProcNumber, [In()] int ResultNumber);
    
    /// <summary>
    /// Receives the single integer passed to Ring.
    /// </summary>
    [ComVisible(false)]
    public delegate void __cCallerID_RingEventHandler([In()] int RingNumber);
    
    /// <summary>
    ///  Abstract:
    ///  Subscription side of __cCallerID; the runtime routes its calls to __cCallerID_EventProvider.
    /// </summary>
    [ComEventInterface(typeof(__cCallerID), typeof(__cCallerID_EventProvider))]
    [ComVisible(false)]
    public interface __cCallerID_Event {
        
        /// <summary>
        /// Through the ComEventInterface attribute, a call to this member reaches the provider
        /// method of the same name, which advises a new sink.
        /// </summary>
        void add_ProcNumber(__cCallerID_ProcNumberEventHandler value);
        
        /// <summary>
        /// Reaches the provider's remove_ProcNumber, which unadvises at most one matching sink.
        /// </summary>
        void remove_ProcNumber(__cCallerID_ProcNumberEventHandler value);
        
        /// <summary>
        /// Each add_ and remove_ pair here maps to one event of __cCallerID.
        /// </summary>
        void add_IncomingCall(__cCallerID_IncomingCallEventHandler value);
        
        void remove_IncomingCall(__cCallerID_IncomingCallEventHandler value);
        
        /// <summary>
        /// Adding a Ring handler initialises the provider's connection point if none is held.
        /// </summary>
        void add_Ring(__cCallerID_RingEventHandler value);
        
        void remove_Ring(__cCallerID_RingEventHandler value);
        
        /// <summary>
        /// Adding a Connected handler advises its own sink.
        /// </summary>
        void add_Connected(__cCallerID_ConnectedEventHandler value);
        
        void remove_Connected(__cCallerID_ConnectedEventHandler value);
        
        /// <summary>
        /// A CallerID handler receives strings marshaled as BSTR from the COM side.
        /// </summary>
        void add_CallerID(__cCallerID_CallerIDEventHandler value);
        
        void remove_CallerID(__cCallerID_CallerIDEventHandler value);
        
        /// <summary>
        /// Adding a Disconnected handler advises its own sink.
        /// </summary>
        void add_Disconnected(__cCallerID_DisconnectedEventHandler value);
        
        void remove_Disconnected(__cCallerID_DisconnectedEventHandler value);
        
        /// <summary>
        /// Adding an Idle handler advises its own sink, like every add_ member.
        /// </summary>
        void add_Idle(__cCallerID_IdleEventHandler value);
        
        /// <summary>
        /// Removing the only remaining handler of any event releases the connection point.
        /// </summary>
        void remove_Idle(__cCallerID_IdleEventHandler value);
    }
    
    /// <summary>
    ///  Abstract:
    ///  Used for extensibility.
    /// </summary>
    [ComImport()]
    [Guid("9416D08F-A2E7-4A24-A008-1716ECAEA222")]
    [TypeLibType(((short)(4304)))]
    public interface _cCallerID {
        
        /// <summary>
        /// The runtime treats a member named this way as reserving empty vtable slots rather than
        /// as a callable method. The members after it keep their slot positions, and moving or
        /// removing it would shift every later slot.
        /// </summary>
        void _VtblGap7_482();
        
        /// <summary>
        /// Selects the line that the line methods act on, as a zero-based index below NumOfLines.
        /// </summary>
        [DispId(1745027132)]
        int LineIndex { get; set; }
        
        /// <summary>
        /// sKey is optional and marshaled as a BSTR, so callers may leave it out.
        /// </summary>
        [DispId(1610809416)]
        int Init([In(), Optional(), MarshalAs(UnmanagedType.BStr)] string sKey);
        
        /// <summary>
        /// Takes no arguments and returns an int.
        /// </summary>
        [DispId(1610809417)]
        int DeInit();
        
        /// <summary>
        ///  Abstract:
        ///  Finds the real name that corresponds to the TAPI error code
        /// </summary>
        [DispId(1610809418)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetTapiStrError([In()] int ErrorNumber);
        
        /// <summary>
        /// Returns its result as a BSTR marshaled to a .NET string.
        /// </summary>
        [DispId(1610809419)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetCountryCode();
        
        /// <summary>
        /// Returns a string marshaled from a BSTR, like GetCountryCode.
        /// </summary>
        [DispId(1610809420)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetCityCode();
        
        [DispId(1610809421)]
        int NumOfLines();
        
        /// <summary>
        /// Takes no arguments and returns an int.
        /// </summary>
        [DispId(1610809422)]
        int LineInitialize();
        
        [DispId(1610809423)]
        int LineDrop();
        
        [DispId(1610809424)]
        int LineAnswer();
        
        /// <summary>
        /// Takes one privilege from LINECALLPRIVILEGE and one media mode from LINEMEDIAMODE.
        /// </summary>
        [DispId(1610809425)]
        int LineOpen([In()] LINECALLPRIVILEGE CallPrivilege, [In()] LINEMEDIAMODE MediaMode);
        
        [DispId(1610809426)]
        int LineShutdown();
        
        [DispId(1610809427)]
        int LineClose();
        
        [DispId(1610809428)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string LineTranslateDialog();
        
        /// <summary>
        /// Takes a line index as its own parameter, separate from the LineIndex property.
        /// </summary>
        [DispId(1610809429)]
        int LineConfigDialog([In()] int LineIndex);
        
        /// <summary>
        /// The struct is passed by reference in both directions, so the caller's variable holds
        /// what the COM side writes into it.
        /// </summary>
        [DispId(1610809430)]
        int LineGetDevDetails([In()] [Out()] ref Caller_ID_ActiveX.LineDevCap DeviceType);
        
        /// <summary>
        /// Returns a bool rather than an int status like most line methods here.
        /// </summary>
        [DispId(1610809431)]
        bool IsLineOpen();
        
        /// <summary>
        /// Also returns a bool.
        /// </summary>
        [DispId(1610809432)]
        bool LineIsConnected();
        
        /// <summary>
        /// Takes a privilege of the same enum type that LineOpen takes.
        /// </summary>
        [DispId(1610809433)]
        int LineSetCallPrivilege([In()] LINECALLPRIVILEGE CallPrivilege);
    }
    
    /// <summary>
    ///  Abstract:
    ///  The control's coclass interface: its methods and its events.
    /// </summary>
    [ComImport()]
    [Guid("9416D08F-A2E7-4A24-A008-1716ECAEA222")]
    [CoClass(typeof(cCallerIDClass))]
    public interface cCallerID : _cCallerID, __cCallerID_Event {
    }
}
