Imports System.IO
Imports Stubs
Imports Tapi_Modem_Sample
Imports Xunit

''' <summary>The Visual Basic modem sample, on the stand-in control and lines.</summary>
Public Class ModemSampleTests
    Implements IDisposable

    ''' <summary>
    ''' Every test gets its own form, because xUnit builds a new class instance per test. ShowForm
    ''' installs a WindowsFormsSynchronizationContext, shows the form and pumps messages for 100 ms,
    ''' so the form's startup work has run before the test body begins.
    ''' </summary>
    Private ReadOnly form As frmMain = ShowForm(Function() New frmMain())

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

    Private Sub OpenWithConnectedCall()
        Click(form.cmdOn)
        form.txtPhoneNum.Text = "5550100"
        Click(form.cmdDial)
        Telephony.FarEnd("answer 0")
        WaitFor(form.txtResults, "is connected")
    End Sub

    <Fact>
    Public Sub StartListsEveryLineByName()
        ' The items are compared in order, so this also fixes the order in which the lines are
        ' listed.
        Assert.Equal(New String() {"Voice Modem", "Data Modem", "Voice Line"}, form.Combo1.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub StartWithNoLinesListsNoneAndOnAndOffLogTheirErrors()
        ' The shared form is disposed first so that only the form built by WithNoLines is live.
        ' WithNoLines points the settings at a temporary file holding only "location=1,212",
        ' disposes its form, and restores the old path afterwards.
        form.Dispose()
        WithNoLines(Function() New frmMain(),
            Sub(empty)
                Assert.Empty(empty.Combo1.Items)
                Click(empty.cmdOn)
                Click(empty.cmdOff)
                ' With no line, the device name is empty, which is why "Shutdown  is success." has
                ' two spaces.
                WaitFor(empty.txtResults, ":Error open: (LINEERR_BADDEVICEID)", ":LineClose Error: (LINEERR_INVALLINEHANDLE)", ":Shutdown  is success.")
            End Sub)
    End Sub

    <Fact>
    Public Sub LineInfoAndLocalInformation()
        ' Index 2 is "Voice Line", the third name listed at start.
        form.Combo1.SelectedIndex = 2
        Click(form.cmdLineInfo)
        Click(form.cmdLocInfo)
        ' WaitFor checks only that each part is contained somewhere, not their order. The trailing
        ' vbCrLf stops a value such as "Data Mode:0" from matching a longer number.
        WaitFor(form.txtResults, "Device Name:Voice Line" & vbCrLf, "Data Mode:0" & vbCrLf, "Auto Voice:1" & vbCrLf, "IsOpened:False", "Local country Code:1" & vbCrLf, "Local city Code:212" & vbCrLf)
        ' The log is cleared and local information requested again, so the StartsWith check proves
        ' that a second request prints the same values from the start.
        form.txtResults.Text = ""
        Click(form.cmdLocInfo)
        Assert.StartsWith("Local country Code:1" & vbCrLf, form.txtResults.Text)
    End Sub

    <Fact>
    Public Sub LocalPropertiesAndConfigOpenTheirDialogs()
        ' Modal returns the private msgbox_text of the first modal window if it has one, and
        ' otherwise its title. Here that is the dialog's title, which CloseModal then dismisses.
        Assert.Equal("Dialing Properties", Modal(Sub() Click(form.cmdLocProp), AddressOf CloseModal))
        ' TypeInto fills the "Maximum speed" box and presses the dialog's accept button. The line
        ' information read next must then show 33600, proving the setting reached the line.
        Assert.Equal("Voice Modem Properties", Modal(Sub() Click(form.cmdConfig), TypeInto("Maximum speed", "33600")))
        Click(form.cmdLineInfo)
        WaitFor(form.txtResults, "Max Rate: 33600" & vbCrLf)
        ' With no selection, Config logs LINEERR_BADDEVICEID instead of opening a dialog.
        form.Combo1.SelectedIndex = -1
        Click(form.cmdConfig)
        WaitFor(form.txtResults, "LINEERR_BADDEVICEID" & vbCrLf)
    End Sub

    <Fact>
    Public Sub OnTakesAutomatedVoiceLinesOnlyAndOffClosesThem()
        ' Data Modem (index 1) is refused with LINEERR_INVALMEDIAMODE, while Voice Modem (index 0)
        ' opens.
        form.Combo1.SelectedIndex = 1
        Click(form.cmdOn)
        WaitFor(form.txtResults, ":Error open:Data Modem (LINEERR_INVALMEDIAMODE)")
        form.Combo1.SelectedIndex = 0
        Click(form.cmdOn)
        Click(form.cmdOff)
        WaitFor(form.txtResults, ":LineOpen Voice Modem success.", ":Close Voice Modem is success.", ":Shutdown Voice Modem is success.")
        ' After Off, On must work again; EndsWith checks that the last log line is the new open.
        Click(form.cmdOn)
        Assert.EndsWith(":LineOpen Voice Modem success." & vbCrLf, form.txtResults.Text)
    End Sub

    <Fact>
    Public Sub AnIncomingCallIsLoggedAnsweredAndDropped()
        Click(form.cmdOn)
        ' Answering before any call arrives fails with LINEERR_INVALCALLHANDLE.
        Click(form.cmdAnswer)
        WaitFor(form.txtResults, "::LineAnswer Error:Voice Modem (LINEERR_INVALCALLHANDLE)")
        ' The far-end command names the line index, the number and the caller's name; the log must
        ' show the first ring and the caller.
        Telephony.FarEnd("call 0 5551234 John Smith")
        WaitFor(form.txtResults, ":Incoming call in line index:0", ":Ring:1  Line index:0", ":Caller name:John Smith Caller number:5551234 in line index: 0")
        Click(form.cmdAnswer)
        WaitFor(form.txtResults, "::LineAnswer:Success.", "0 From process number", ":The call in line index:0 is connected")
        Click(form.cmdDrop)
        WaitFor(form.txtResults, "::LineDrop:Success.", ":Idel call in line index:0")
    End Sub

    <Fact>
    Public Sub MakeCallDialsTheNumberTyped()
        Click(form.cmdOn)
        Click(form.cmdDial)
        ' With the number box empty, the address in the log is blank and the call fails.
        WaitFor(form.txtResults, "::Make a call to :  error (LINEERR_INVALADDRESS)")
        form.txtPhoneNum.Text = "5550100"
        Click(form.cmdDial)
        WaitFor(form.txtResults, ":Dialing '5550100' in line index:0")
        Assert.Contains("LineMakeCall to 5550100  in:Voice Modem" & vbCrLf, form.txtResults.Text)
        Telephony.FarEnd("answer 0")
        WaitFor(form.txtResults, ":The call in line index:0 is connected")
    End Sub

    <Fact>
    Public Sub GenerateDigitsSendsWhatTheLineCan()
        OpenWithConnectedCall()
        form.txtDigitsToGenerate.Text = "12#"
        Click(form.cmdGenerateDigits)
        WaitFor(form.txtResults, "::Generate Digits 12# is success.", ":Done generate the '12#' digits in line index0")
        ' "12#" is accepted, but the 'x' in "12x" makes the whole string fail with
        ' LINEERR_INVALDIGITS.
        form.txtDigitsToGenerate.Text = "12x"
        Click(form.cmdGenerateDigits)
        WaitFor(form.txtResults, "::Generate Digits Error:Voice Modem (LINEERR_INVALDIGITS)")
    End Sub

    <Fact>
    Public Sub MonitorDigitLogsEachDigitOfTheFarEnd()
        Click(form.cmdOn)
        ' Monitoring before a call exists fails. After a connected call, the far end's "123" must
        ' give one log line per digit.
        Click(form.cmdMonitorDigit)
        WaitFor(form.txtResults, "::LineMonitorDigits Error: LINEERR_INVALCALLHANDLE")
        OpenWithConnectedCall()
        Click(form.cmdMonitorDigit)
        Telephony.FarEnd("digits 0 123")
        WaitFor(form.txtResults, "::LineMonitorDigits:Success.", ":Digit:1 Line index:0", ":Digit:2 Line index:0", ":Digit:3 Line index:0")
    End Sub

    <Fact>
    Public Sub HoldAndUnholdAConnectedCallInTurn()
        OpenWithConnectedCall()
        ' The sequence is: unhold fails because nothing is held; the first hold succeeds; the
        ' second hold fails because the call is already held; the final unhold succeeds.
        Click(form.cmdLineUnhold)
        Click(form.cmdHold)
        Click(form.cmdHold)
        Click(form.cmdLineUnhold)
        WaitFor(form.txtResults, "::LineUnhold Error: LINEERR_INVALCALLSTATE", "::LineHold:Success.", "::LineHold Error:LINEERR_INVALCALLSTATE", "::LineUnhold:Success.")
    End Sub

    <Fact>
    Public Sub SetPrivilegeNeedsACall()
        Click(form.cmdOn)
        Click(form.cmdPrivilege)
        WaitFor(form.txtResults, "LINEERR_INVALCALLHANDLE" & vbCrLf)
        OpenWithConnectedCall()
        Click(form.cmdPrivilege)
        WaitFor(form.txtResults, "::LineSetPrivilege: SUCCESS")
    End Sub

    <Fact>
    Public Sub HandOffNeedsTheProgramNamedInTheCode()
        OpenWithConnectedCall()
        ' Handoff fails with LINEERR_TARGETNOTFOUND until an empty file with the program's name
        ' exists in the working directory. The Finally block deletes that file so later tests
        ' start without it.
        Click(form.cmdHandOff)
        WaitFor(form.txtResults, "::LineHandoff Error: LINEERR_TARGETNOTFOUND)")
        File.WriteAllText("Your Application.exe", "")
        Try
            Click(form.cmdHandOff)
            WaitFor(form.txtResults, "::LineHandoff to Your Application.exe")
        Finally
            File.Delete("Your Application.exe")
        End Try
    End Sub

    <Fact>
    Public Sub GetLineIdGivesTheIdOfEachClass()
        Click(form.cmdOn)
        ' Indexes 0 to 3 of cboLineID each ask for one device class. The first three report 1, and
        ' COMMDATA reports a handle.
        For index = 0 To 3
            form.cboLineID.SelectedIndex = index
            Click(form.cmdID)
        Next
        WaitFor(form.txtResults, "WAVEINOUT: 1" & vbCrLf, "WAVEIN: 1" & vbCrLf, "WAVEOUT: 1" & vbCrLf, "COMMDATA: ")
        ' The text after "COMMDATA: " is parsed as the handle. It can be closed once and not
        ' twice, so the request left exactly that handle open.
        Dim handle = CInt(form.txtResults.Text.Split(New String() {"COMMDATA: "}, StringSplitOptions.None)(1).Trim())
        Assert.True(form.AxcTapi1.CloseOpenedHandle(handle))
        Assert.False(form.AxcTapi1.CloseOpenedHandle(handle))
        ' Voice Line has no COMMDATA class, and cboLineID still holds index 3.
        form.Combo1.SelectedIndex = 2
        Click(form.cmdOn)
        Click(form.cmdID)
        WaitFor(form.txtResults, "COMMDATA ERROR: LINEERR_INVALDEVICECLASS")
    End Sub

    <Fact>
    Public Sub PhonesAreTheLinesWithAHandset()
        ' Until the phone count has been asked for, the phone calls report PHONEERR_UNINITIALIZED.
        ' After that, setting the hook switch before an open gives PHONEERR_INVALPHONEHANDLE.
        Click(form.cmdOpenPhone)
        Click(form.cmdSetTerm)
        WaitFor(form.txtResults, "(PHONEERR_UNINITIALIZED)", "::Error PhoneSetHookSwitch:PHONEERR_UNINITIALIZED")
        Assert.Equal("1", Modal(Sub() Click(form.cmdNumOfPhones), AddressOf CloseModal))
        Click(form.cmdSetTerm)
        Click(form.cmdOpenPhone)
        Click(form.cmdSetTerm)
        Click(form.cmdClosePhone)
        WaitFor(form.txtResults, "::Error PhoneSetHookSwitch:PHONEERR_INVALPHONEHANDLE", "::Open Voice Modem as a phone device success.", "::PhoneSetHookSwitch Voice Modem", "::Close Voice Modem as a phone device")
        Modal(Sub() Click(form.cmdNumOfPhones), AddressOf CloseModal)
        ' Only one phone is counted, and opening Data Modem as a phone fails with
        ' PHONEERR_BADDEVICEID.
        form.Combo1.SelectedIndex = 1
        Click(form.cmdOpenPhone)
        WaitFor(form.txtResults, "::Cannot open Data Modem as a phone device(PHONEERR_BADDEVICEID)")
    End Sub

    <Fact>
    Public Sub ClosingShutsTheOpenLineAndPhoneDown()
        Click(form.cmdOn)
        ' The phone count is asked for first; without it the phone could not open.
        Modal(Sub() Click(form.cmdNumOfPhones), AddressOf CloseModal)
        Click(form.cmdOpenPhone)
        ' The flag starts True, so the assertion also fails if the FormClosed handler never runs.
        Dim openAtClose As Boolean = True
        AddHandler form.FormClosed, Sub() openAtClose = form.AxcTapi1.IsLineOpen() OrElse form.AxcTapi1.IsPhoneOpen()
        form.Close()
        Assert.False(openAtClose)
    End Sub
End Class
