/*
 * Exercises the caller-ID sample form end to end: each test gets a newly shown frmMain, clicks its
 * buttons through Click, sends line events with Telephony.FarEnd, and checks the lines the form
 * appends to txtResults. Ui pumps the form's messages so that handlers and queued callbacks run
 * before each check, and Ui.Modal answers any dialog a step opens. Tests never run in parallel,
 * because of the assembly setting in Ui, and they share the static Telephony settings, so a test
 * that changes them restores them.
 */
using System;
using System.Linq;
using Caller_ID_Sample;
using Stubs;
using Xunit;

namespace CSharp.Tests
{
    /// <summary>The C# caller-ID sample, on the stand-in control and lines.</summary>
    public class CallerIdSampleTests : IDisposable
    {
        /// <summary>
        /// xUnit builds a new instance for every test, so this initializer gives each test its own
        /// form, already shown and with its first messages pumped.
        /// </summary>
        readonly frmMain form = Ui.Show(() => new frmMain());

        /// <summary>
        /// StartWithoutSettingsShowsTheTapiError disposes this form early, so in that test this is
        /// the second call.
        /// </summary>
        public void Dispose() => form.Dispose();

        void Click(System.Windows.Forms.Button button)
        {
            // PerformClick runs the handler at once; the pump then processes the messages and
            // posted callbacks that the handler caused before the test reads the results.
            button.PerformClick();
            Ui.Pump();
        }

        [Fact]
        public void StartListsEveryLineByName()
        {
            // Lines appear in device order, and index 0 (Voice Modem) is selected, which the later
            // tests rely on when they click without choosing a line.
            Assert.Equal(new[] { "Voice Modem", "Data Modem", "Voice Line" }, form.Combo1.Items.Cast<string>());
            Assert.Equal(0, form.Combo1.SelectedIndex);
        }

        [Fact]
        public void StartWithoutSettingsShowsTheTapiError()
        {
            // The path is static and shared with later tests, so it is saved here and restored in
            // finally even if an assertion fails.
            var path = Telephony.SettingsPath;
            form.Dispose();
            Telephony.SettingsPath = "missing.ini";
            try
            {
                frmMain failed = null;
                // The error box opens while the constructor runs, so the creation itself is
                // wrapped in Modal, which closes the box and returns its message.
                var message = Ui.Modal(() => failed = Ui.Show(() => new frmMain()), Ui.Close);
                Assert.Equal("Can't Init Tapi:LINEERR_INIFILECORRUPT", message);
                // After the failed init, the combo gets no lines.
                Assert.Empty(failed.Combo1.Items);
                failed.Dispose();
            }
            finally
            {
                Telephony.SettingsPath = path;
            }
        }

        [Fact]
        public void LineInfoShowsTheSelectedLineAndItsState()
        {
            // Index 1 is Data Modem, the only line here whose details show data mode true.
            form.Combo1.SelectedIndex = 1;
            Click(form.cmdLineInfo);
            Ui.WaitFor(form.txtResults, "Device Name:Data Modem", "Max Rate: 115200", "Data Mode:True", "Interactivevoice:False", "IsOpened:False", "IsConnected:False");
        }

        [Fact]
        public void LocalPropertiesChangeWhatLocalInformationShows()
        {
            Click(form.cmdLocInfo);
            // The trailing line breaks make each value match exactly, so a city code such as 2125
            // would not pass for 212.
            Ui.WaitFor(form.txtResults, "Local country Code:1\r\n", "Local city Code:212\r\n");
            // Typing 415 in the City code box and accepting the Dialing Properties dialog changes
            // the code that the next LocInfo click reports.
            Assert.Equal("Dialing Properties", Ui.Modal(() => Click(form.cmdLocProp), Ui.Type("City code", "415")));
            Click(form.cmdLocInfo);
            Ui.WaitFor(form.txtResults, "Local city Code:415\r\n");
        }

        [Fact]
        public void ConfigOpensTheLineDialogAndLogsABadIndex()
        {
            Assert.Equal("Voice Modem Properties", Ui.Modal(() => Click(form.cmdConfig), Ui.Close));
            // Closing the dialog logs nothing; only the bad index below writes a line.
            Assert.Equal("", form.txtResults.Text);
            form.Combo1.SelectedIndex = -1;
            Click(form.cmdConfig);
            Assert.Equal("LINEERR_BADDEVICEID\r\n", form.txtResults.Text);
        }

        [Fact]
        public void OnOpensALineThatTakesDataModemMediaOnly()
        {
            Click(form.cmdOn);
            Ui.WaitFor(form.txtResults, ":LineOpen Voice Modem success.");
            form.Combo1.SelectedIndex = 2;
            Click(form.cmdOn);
            // Index 2 is Voice Line, which refuses the form's open with an invalid media mode.
            Ui.WaitFor(form.txtResults, ":Error open:Voice Line (LINEERR_INVALMEDIAMODE) Try to open with LINEMEDIAMODE_DATAMODEM parameter.");
        }

        [Fact]
        public void OffClosesThenShutsDownAndLogsACloseOnAClosedLine()
        {
            Click(form.cmdOn);
            Click(form.cmdOff);
            Ui.WaitFor(form.txtResults, ":Close Voice Modem is success.", ":Shutdown Voice Modem is success.");
            // A second Off reports UNINITIALIZED for both close and shutdown, yet the following On
            // still succeeds, as the text ending shows.
            Click(form.cmdOff);
            Ui.WaitFor(form.txtResults, ":LineClose Error:Voice Modem (LINEERR_UNINITIALIZED)", ":LineShutdown Error:Voice Modem (LINEERR_UNINITIALIZED)");
            Click(form.cmdOn);
            Assert.EndsWith(":LineOpen Voice Modem success.\r\n", form.txtResults.Text);
        }

        [Fact]
        public void OffWithNoOpenLineLogsTheCloseErrorAndShutsDown()
        {
            Click(form.cmdOff);
            // With no line open, the close fails on the handle but the shutdown still succeeds.
            Ui.WaitFor(form.txtResults, ":LineClose Error:Voice Modem (LINEERR_INVALLINEHANDLE)", ":Shutdown Voice Modem is success.");
        }

        [Fact]
        public void AnIncomingCallIsLoggedAnsweredAndDropped()
        {
            Click(form.cmdOn);
            Telephony.FarEnd("call 0 5551234 John Smith");
            // One far-end call writes three lines: the incoming call, the first ring, and the
            // caller's two-word name with the number.
            Ui.WaitFor(form.txtResults, ":Incoming call in line index:0", ":Ring:1  Line index:0", ":Caller name:John Smith Caller number:5551234 in line index: 0");
            Telephony.FarEnd("ring 0");
            Ui.WaitFor(form.txtResults, ":Ring:2  Line index:0");
            Click(form.cmdAnswer);
            Ui.WaitFor(form.txtResults, "::LineAnswer:Success.", "0 From process number", ":The call in line index:0 is connected");
            Click(form.cmdDrop);
            Ui.WaitFor(form.txtResults, "::LineDrop:Success.", ":Idel call in line index:0");
            // A local drop goes straight to idle; only a far-end hangup, as in the next test, logs
            // Disconnected.
            Assert.DoesNotContain("Disconnected", form.txtResults.Text);
        }

        [Fact]
        public void AHangupDisconnectsTheCall()
        {
            Click(form.cmdOn);
            Telephony.FarEnd("call 0 5551234 John Smith");
            Telephony.FarEnd("hangup 0");
            Ui.WaitFor(form.txtResults, ":Disconnected call in line index:0", ":Idel call in line index:0");
        }

        [Fact]
        public void AnswerAndDropWithNoCallLogTheirErrors()
        {
            Click(form.cmdOn);
            Click(form.cmdAnswer);
            Ui.WaitFor(form.txtResults, "::LineAnswer Error:Voice Modem (LINEERR_INVALCALLHANDLE)");
            Click(form.cmdDrop);
            // The unchecked cast turns 0x80000018 into a negative int, so the expected text is
            // that value in signed decimal.
            Ui.WaitFor(form.txtResults, "::LineDrop Error:" + unchecked((int)0x80000018) + "\r\n");
        }
    }
}
