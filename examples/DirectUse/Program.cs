// Uses the two controls directly through their interop libraries, as a COM client would, with no
// Windows Forms host. This machine has no COM activation, so the host's part, creating each control
// by its coclass's CLSID, is done by the stand-in; the rest is what a client writes.
using System;
using System.Runtime.InteropServices;
using System.Threading;
using Caller_ID_ActiveX;
using TAPI_Modem;

static class Program
{
    static T Create<T>() =>
        (T)Stubs.TelephonyControl.Create(((CoClassAttribute)typeof(T).GetCustomAttributes(typeof(CoClassAttribute), false)[0]).CoClass.GUID);

    static void Main()
    {
        var callerId = Create<cCallerID>();
        callerId.Init("Trial Mode.");
        Console.WriteLine("caller-ID LineInitialize: " + callerId.GetTapiStrError(callerId.LineInitialize()));
        for (int i = 0; i < callerId.NumOfLines(); i++)
        {
            var device = new Caller_ID_ActiveX.LineDevCap();
            // LineIndex is state on the control that LineGetDevDetails and LineOpen both read, so
            // it is set before each call and set back to 0 before LineOpen.
            callerId.LineIndex = i;
            callerId.LineGetDevDetails(ref device);
            Console.WriteLine("caller-ID line " + i + ": " + device.DeviceName);
        }
        // A console Main has no SynchronizationContext, so these handlers are queued in order on
        // the thread pool and run after the call that caused them returns.
        callerId.add_IncomingCall(() => Console.WriteLine("caller-ID: IncomingCall"));
        callerId.add_Ring(ring => Console.WriteLine("caller-ID: Ring " + ring));
        callerId.add_CallerID((name, number) => Console.WriteLine("caller-ID: CallerID " + name + ", " + number));
        callerId.add_Connected(() => Console.WriteLine("caller-ID: Connected"));
        callerId.add_Disconnected(() => Console.WriteLine("caller-ID: Disconnected"));
        callerId.add_Idle(() => Console.WriteLine("caller-ID: Idle"));
        callerId.add_ProcNumber((request, code) => Console.WriteLine("caller-ID: ProcNumber " + request + ", " + code));
        callerId.LineIndex = 0;
        Console.WriteLine("caller-ID LineOpen: " + callerId.GetTapiStrError(callerId.LineOpen(Caller_ID_ActiveX.LINECALLPRIVILEGE.LINECALLPRIVILEGE_OWNER, Caller_ID_ActiveX.LINEMEDIAMODE.LINEMEDIAMODE_DATAMODEM)));

        var modem = Create<cTapi>();
        modem.Init("Trial Mode.");
        // The modem library returns the code as object and GetTapiStrError takes it by ref, so it
        // is kept in a variable.
        object result = modem.LineInitialize();
        Console.WriteLine("modem LineInitialize: " + modem.GetTapiStrError(ref result));
        for (int i = 0; i < modem.NumOfLines(); i++)
        {
            var device = new TAPI_Modem.LineDevCap();
            modem.LineIndex = i;
            modem.LineGetDevDetails(ref device);
            Console.WriteLine("modem line " + i + ": " + device.DeviceName);
        }
        modem.add_IncomingCall(() => Console.WriteLine("modem: IncomingCall"));
        modem.add_Ring(ring => Console.WriteLine("modem: Ring " + ring));
        modem.add_CallerID((name, number) => Console.WriteLine("modem: CallerID " + name + ", " + number));
        modem.add_Dialing(() => Console.WriteLine("modem: Dialing"));
        modem.add_Connected(() => Console.WriteLine("modem: Connected"));
        modem.add_MonitorDigit(digit => Console.WriteLine("modem: MonitorDigit " + digit));
        modem.add_DoneGenerateDigits(() => Console.WriteLine("modem: DoneGenerateDigits"));
        modem.add_Disconnected(() => Console.WriteLine("modem: Disconnected"));
        modem.add_Idle(() => Console.WriteLine("modem: Idle"));
        modem.add_ProcNumber((request, code) => Console.WriteLine("modem: ProcNumber " + request + ", " + code));
        modem.LineIndex = 0;
        result = modem.LineOpen(TAPI_Modem.LINECALLPRIVILEGE.LINECALLPRIVILEGE_OWNER, TAPI_Modem.LINEMEDIAMODE.LINEMEDIAMODE_AUTOMATEDVOICE);
        Console.WriteLine("modem LineOpen: " + modem.GetTapiStrError(ref result));

        Console.WriteLine("Far-end commands, one a line, until the input ends: call 0 5551234 John Smith, ring 0, hangup 0");
        // Join returns only at the end of standard input, when ReadLine gives null.
        Stubs.Telephony.ListenToFarEnd().Join();
        // The last command's events may still be queued; the pause gives them time to print before
        // shutdown.
        Thread.Sleep(500);
        modem.LineShutdown();
        callerId.LineShutdown();
    }
}
