// Stand-in for TAPI, the modems and the telephone network, which these machines do not have; both
// control stand-ins share it. The line devices and the dialing location come from telephony.ini beside
// the program, TAPI's rules are kept with TAPI's error codes, and the far end of every line follows
// the commands that arrive on the program's standard input, one a line, or through FarEnd:
//   call <line> <number> [name]   an incoming call: IncomingCall, Ring 1, CallerID
//   ring <line>                   the offered call rings again
//   answer <line>                 the far end answers an outgoing call: Connected
//   digits <line> <digits>        the far end sends digits: MonitorDigit for each
//   hangup <line>                 the far end hangs up: Disconnected, Idle
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Threading;

namespace Stubs
{
    /// <summary>TAPI's result codes that the stand-ins return; their names are the error texts.</summary>
    public enum TapiError
    {
        SUCCESS = 0,
        LINEERR_BADDEVICEID = unchecked((int)0x80000002),
        LINEERR_INIFILECORRUPT = unchecked((int)0x8000000E),
        LINEERR_INVALADDRESS = unchecked((int)0x80000010),
        LINEERR_INVALCALLHANDLE = unchecked((int)0x80000018),
        LINEERR_INVALCALLSTATE = unchecked((int)0x8000001C),
        LINEERR_INVALDEVICECLASS = unchecked((int)0x80000023),
        LINEERR_INVALDIGITS = unchecked((int)0x80000028),
        LINEERR_INVALLINEHANDLE = unchecked((int)0x8000002B),
        LINEERR_INVALMEDIAMODE = unchecked((int)0x8000002F),
        LINEERR_NOTOWNER = unchecked((int)0x80000046),
        LINEERR_OPERATIONUNAVAIL = unchecked((int)0x80000049),
        LINEERR_TARGETNOTFOUND = unchecked((int)0x8000004E),
        LINEERR_UNINITIALIZED = unchecked((int)0x80000050),
        PHONEERR_BADDEVICEID = unchecked((int)0x90000002),
        PHONEERR_INVALPHONEHANDLE = unchecked((int)0x90000013),
        PHONEERR_UNINITIALIZED = unchecked((int)0x90000022),
    }

    public enum CallState { Offering, Dialing, Connected, OnHold }

    sealed class Call
    {
        public CallState State;
        public string Number, Name;
        public int Rings;
    }

    /// <summary>One line device of the settings file, with the call on it, if any.</summary>
    sealed class Line
    {
        public string Name, CommPort;
        public int MaxRate, Media, WaveId;
        public bool Handset;
        public Call Call;
        public bool Has(int media) => (Media & media) == media;
    }

    public static class Telephony
    {
        /// <summary>Where the settings are read from; a missing or unreadable file fails LineInitialize.</summary>
        public static string SettingsPath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "telephony.ini");
        internal static string CountryCode = "", CityCode = "";
        internal static readonly List<Line> Lines = new List<Line>();
        internal static readonly object Sync = new object();
        static readonly List<TelephonyControl> sessions = new List<TelephonyControl>();
        static readonly Dictionary<int, string> handles = new Dictionary<int, string>();
        static int requests, lastHandle = 0x100;
        static bool loaded;
        static Thread farEnd;

        internal static int Initialize(TelephonyControl control)
        {
            if (sessions.Count == 0 && !Load())
                return (int)TapiError.LINEERR_INIFILECORRUPT;
            if (!sessions.Contains(control))
                sessions.Add(control);
            return 0;
        }

        /// <summary>Starts (once) taking the far end's commands from the program's standard input.</summary>
        public static Thread ListenToFarEnd()
        {
            lock (Sync)
            {
                if (farEnd == null)
                {
                    farEnd = new Thread(() => { string command; while ((command = Console.In.ReadLine()) != null) FarEnd(command); }) { IsBackground = true };
                    farEnd.Start();
                }
                return farEnd;
            }
        }

        internal static void Shutdown(TelephonyControl control) => sessions.Remove(control);

        /// <summary>Reads the settings anew: the location, then the lines with no call on them.</summary>
        internal static bool Load()
        {
            try
            {
                var rows = File.ReadAllLines(SettingsPath).Where(r => r.Contains("=") && !r.TrimStart().StartsWith("#"))
                    .Select(r => r.Split(new[] { '=' }, 2)).ToList();
                var location = rows.Single(r => r[0].Trim() == "location")[1].Split(',');
                var lines = rows.Where(r => r[0].Trim() == "line").Select(r => r[1].Split(',')).Select(f => new Line
                {
                    Name = f[0].Trim(),
                    MaxRate = int.Parse(f[1]),
                    Media = f[2].Split((char[])null, StringSplitOptions.RemoveEmptyEntries)
                        .Sum(m => (int)Enum.Parse(typeof(TAPI_Modem.LINEMEDIAMODE), "LINEMEDIAMODE_" + m, true)),
                    WaveId = int.Parse(f[3]),
                    CommPort = f[4].Trim(),
                    Handset = f[5].Trim() == "yes",
                }).ToList();
                CountryCode = location[0].Trim();
                CityCode = location[1].Trim();
                Lines.Clear();
                Lines.AddRange(lines);
                return loaded = true;
            }
            catch (Exception e) when (e is IOException || e is UnauthorizedAccessException || e is FormatException
                                      || e is ArgumentException || e is InvalidOperationException || e is IndexOutOfRangeException)
            {
                return false;
            }
        }

        internal static bool EnsureLoaded() => loaded || Load();

        internal static Line At(int index) => index >= 0 && index < Lines.Count ? Lines[index] : null;

        internal static int NextRequest() => ++requests;

        internal static int OpenHandle(string port)
        {
            handles.Add(++lastHandle, port);
            return lastHandle;
        }

        internal static bool CloseHandle(int handle) => handles.Remove(handle);

        /// <summary>Raises an event on every control that has the line open.</summary>
        internal static void Notify(Line line, string name, params object[] args)
        {
            foreach (var control in sessions.Where(s => s.OpenLine == line))
                control.Raise(name, args);
        }

        /// <summary>What the far end of a line does; see the commands at the top of this file.</summary>
        public static void FarEnd(string command)
        {
            var words = command.Split((char[])null, StringSplitOptions.RemoveEmptyEntries);
            lock (Sync)
            {
                var line = words.Length > 1 && int.TryParse(words[1], out int index) ? At(index) : null;
                var call = line?.Call;
                switch (line == null ? "" : words[0])
                {
                    case "call" when words.Length > 2 && call == null:
                        line.Call = new Call { State = CallState.Offering, Number = words[2], Name = string.Join(" ", words.Skip(3)), Rings = 1 };
                        Notify(line, "IncomingCall");
                        Notify(line, "Ring", 1);
                        Notify(line, "CallerID", line.Call.Name, line.Call.Number);
                        return;
                    case "ring" when call?.State == CallState.Offering:
                        Notify(line, "Ring", ++call.Rings);
                        return;
                    case "answer" when call?.State == CallState.Dialing:
                        call.State = CallState.Connected;
                        Notify(line, "Connected");
                        return;
                    case "digits" when words.Length > 2 && call?.State == CallState.Connected:
                        foreach (var control in sessions.Where(s => s.OpenLine == line && s.Monitoring))
                            foreach (char digit in words[2])
                                control.Raise("MonitorDigit", digit.ToString());
                        return;
                    case "hangup" when call != null:
                        line.Call = null;
                        Notify(line, "Disconnected");
                        Notify(line, "Idle");
                        return;
                }
            }
            Console.Error.WriteLine("far end: nothing to do for '" + command + "'");
        }
    }
}
