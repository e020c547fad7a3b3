using System;
using System.Runtime.InteropServices;
using System.Threading;
using Caller_ID_ActiveX;
using Stubs;
using TAPI_Modem;
using Xunit;

namespace CSharp.Tests
{
    /// <summary>A COM client's subscriptions through the coclass interfaces and the libraries' event providers.</summary>
    public class EventProviderTests
    {
        static T Create<T>()
        {
            // Ui.Show leaves a WindowsFormsSynchronizationContext on the thread; clearing it means
            // the control is created with no synchronization context, since no message loop runs
            // in these tests.
            SynchronizationContext.SetSynchronizationContext(null);
            return (T)TelephonyControl.Create(((CoClassAttribute)typeof(T).GetCustomAttributes(typeof(CoClassAttribute), false)[0]).CoClass.GUID);
        }

        static cCallerID OpenCallerId()
        {
            var control = Create<cCallerID>();
            control.Init("Trial Mode.");
            control.LineInitialize();
            control.LineIndex = 0;
            // The caller-ID control opens with the data-modem media mode, while the modem below
            // uses automated voice.
            Assert.Equal(0, control.LineOpen(Caller_ID_ActiveX.LINECALLPRIVILEGE.LINECALLPRIVILEGE_OWNER, Caller_ID_ActiveX.LINEMEDIAMODE.LINEMEDIAMODE_DATAMODEM));
            return control;
        }

        static cTapi OpenModem()
        {
            var control = Create<cTapi>();
            control.Init("Trial Mode.");
            control.LineInitialize();
            control.LineIndex = 0;
            Assert.Equal(0, control.LineOpen(TAPI_Modem.LINECALLPRIVILEGE.LINECALLPRIVILEGE_OWNER, TAPI_Modem.LINEMEDIAMODE.LINEMEDIAMODE_AUTOMATEDVOICE));
            return control;
        }

        [Fact]
        public void CallerIdEventsReachEachSubscriptionUntilRemoved()
        {
            var control = OpenCallerId();
            int first = 0, second = 0;
            string caller = null;
            __cCallerID_RingEventHandler one = n => Interlocked.Increment(ref first);
            // Removing a handler that was never added must not throw and must not affect later
            // adds.
            control.remove_Ring(one);
            // Added twice, this handler counts each ring twice: after the first ring, first is 2
            // while second is 1.
            control.add_Ring(one);
            control.add_Ring(one);
            control.add_Ring(n => Interlocked.Increment(ref second));
            control.add_CallerID((name, number) => caller = name + "/" + number);
            Telephony.FarEnd("call 0 5551234 John Smith");
            Assert.True(SpinWait.SpinUntil(() => Volatile.Read(ref first) == 2 && Volatile.Read(ref second) == 1 && caller != null, 5000));
            Assert.Equal("John Smith/5551234", caller);
            // One removal drops only one of the two copies: the next ring takes first from 2 to 3
            // and second from 1 to 2.
            control.remove_Ring(one);
            Telephony.FarEnd("ring 0");
            Assert.True(SpinWait.SpinUntil(() => Volatile.Read(ref first) == 3 && Volatile.Read(ref second) == 2, 5000));
            control.remove_Ring(one);
            Telephony.FarEnd("ring 0");
            Assert.True(SpinWait.SpinUntil(() => Volatile.Read(ref second) == 3, 5000));
            // After second reaches 3, the short sleep gives any late call to the removed handler
            // time to arrive before first is checked.
            Thread.Sleep(100);
            Assert.Equal(3, first);
            Telephony.FarEnd("hangup 0");
            control.DeInit();
        }

        [Fact]
        public void ModemEventsReachEachSubscriptionUntilRemoved()
        {
            var control = OpenModem();
            int first = 0, second = 0;
            __cTapi_MonitorDigitEventHandler one = d => Interlocked.Increment(ref first);
            control.remove_MonitorDigit(one);
            control.add_MonitorDigit(one);
            control.add_MonitorDigit(d => Interlocked.Increment(ref second));
            control.LineMakeCall("5550100");
            Telephony.FarEnd("answer 0");
            control.LineMonitorDigits(true);
            // Two digits raise two events, so both counters reach 2; after the removal, one more
            // digit moves only second, to 3.
            Telephony.FarEnd("digits 0 12");
            Assert.True(SpinWait.SpinUntil(() => Volatile.Read(ref first) == 2 && Volatile.Read(ref second) == 2, 5000));
            control.remove_MonitorDigit(one);
            Telephony.FarEnd("digits 0 3");
            Assert.True(SpinWait.SpinUntil(() => Volatile.Read(ref second) == 3, 5000));
            Thread.Sleep(100);
            Assert.Equal(2, first);
            Telephony.FarEnd("hangup 0");
            control.DeInit();
        }

        [Fact]
        public void DisposedEventProvidersStopTheirHandlers()
        {
            var callerId = OpenCallerId();
            var modem = OpenModem();
            int rings = 0, callers = 0;
            // Each Provider call makes a new provider on the control, separate from the control's
            // own add_ methods.
            var callerIdEvents = Provider<__cCallerID_Event>(callerId);
            var modemEvents = Provider<__cTapi_Event>(modem);
            callerIdEvents.add_Ring(n => Interlocked.Increment(ref rings));
            modemEvents.add_Ring(n => Interlocked.Increment(ref rings));
            ((IDisposable)callerIdEvents).Dispose();
            ((IDisposable)modemEvents).Dispose();
            callerId.add_CallerID((name, number) => Interlocked.Increment(ref callers));
            modem.add_CallerID((name, number) => Interlocked.Increment(ref callers));
            Telephony.FarEnd("call 0 5551234 John Smith");
            Assert.True(SpinWait.SpinUntil(() => Volatile.Read(ref callers) == 2, 5000));
            // CallerID handlers added on the controls still fire, so callers reaches 2, but the
            // ring handlers added through the disposed providers never run.
            Assert.Equal(0, rings);
            Telephony.FarEnd("hangup 0");
            callerId.DeInit();
            modem.DeInit();
        }

        /// <summary>The provider the runtime would create for a second client of the control.</summary>
        static T Provider<T>(object control) =>
            (T)Activator.CreateInstance(((ComEventInterfaceAttribute)typeof(T).GetCustomAttributes(typeof(ComEventInterfaceAttribute), false)[0]).EventProvider, control);
    }
}
