Imports Stubs
Imports Tapi_Modem_Sample
Imports Xunit

''' <summary>The Visual Basic caller-ID sample, on the stand-in control and lines.</summary>
Public Class CallerIdSampleTests
    Implements IDisposable

    ''' <summary>
    ''' Every test gets a fresh, shown form that has pumped its startup messages, and Dispose
    ''' releases it afterwards.
    ''' </summary>
    Private ReadOnly form As frmMain = ShowForm(Function() New frmMain())

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

    <Fact>
    Public Sub StartListsEveryLineByName()
        Assert.Equal(New String() {"Voice Modem", "Data Modem", "Voice Line"}, form.Combo1.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub StartWithoutSettingsShowsTheTapiError()
        ' The path is saved so the Finally block can restore it, because later tests need the real
        ' settings.
        Dim path = Telephony.SettingsPath
        form.Dispose()
        Telephony.SettingsPath = "missing.ini"
        Try
            Dim failed As frmMain = Nothing
            ' The form is assigned inside Modal's action, so it can be checked and disposed after
            ' the error box closes. The message text is read from the box's msgbox_text field.
            Assert.Equal("Con't Init Tapi:LINEERR_INIFILECORRUPT", Modal(Sub() failed = ShowForm(Function() New frmMain()), AddressOf CloseModal))
            Assert.Empty(failed.Combo1.Items)
            failed.Dispose()
        Finally
            Telephony.SettingsPath = path
        End Try
    End Sub

    <Fact>
    Public Sub WithNoLinesOnAnswerAndOffLogTheirErrors()
        form.Dispose()
        WithNoLines(Function() New frmMain(),
            Sub(empty)
                Click(empty.cmdOn)
                ' With no line, Answer fails with LINEERR_INVALLINEHANDLE, before the Off errors.
                Click(empty.cmdAnswer)
                Click(empty.cmdOff)
                WaitFor(empty.txtResults, ":Error open: (LINEERR_BADDEVICEID)", "::LineAnswer Error: (LINEERR_INVALLINEHANDLE)", ":LineClose Error: (LINEERR_INVALLINEHANDLE)", ":Shutdown  is success.")
            End Sub)
    End Sub

    <Fact>
    Public Sub LineInfoShowsTheSelectedLineAndItsState()
        Click(form.cmdOn)
        ' Because On ran first, IsOpened reads True here.
        Click(form.cmdLineInfo)
        WaitFor(form.txtResults, "Device Name:Voice Modem" & vbCrLf, "Max Rate: 57600" & vbCrLf, "Data Mode:1" & vbCrLf, "IsOpened:True" & vbCrLf, "IsConnected:False" & vbCrLf)
    End Sub

    <Fact>
    Public Sub LocalPropertiesChangeWhatLocalInformationShows()
        ' Only the country code is changed; the city code stays 212 from the settings.
        Assert.Equal("Dialing Properties", Modal(Sub() Click(form.cmdLocProp), TypeInto("Country code", "44")))
        Click(form.cmdLocInfo)
        WaitFor(form.txtResults, "Local country Code:44" & vbCrLf, "Local city Code:212" & vbCrLf)
        form.txtResults.Text = ""
        Click(form.cmdLocInfo)
        Assert.StartsWith("Local country Code:44" & vbCrLf, form.txtResults.Text)
    End Sub

    <Fact>
    Public Sub ConfigOpensTheLineDialogAndLogsABadIndex()
        form.Combo1.SelectedIndex = 1
        ' The dialog's title carries the selected line's name.
        Assert.Equal("Data Modem Properties", Modal(Sub() Click(form.cmdConfig), AddressOf CloseModal))
        form.Combo1.SelectedIndex = -1
        Click(form.cmdConfig)
        ' Assert.Equal compares the whole log, so a bad index must write exactly this one line.
        Assert.Equal("LINEERR_BADDEVICEID" & vbCrLf, form.txtResults.Text)
    End Sub

    <Fact>
    Public Sub OnOpensALineThatTakesDataModemMediaOnly()
        ' Voice Line (index 2) is refused with LINEERR_INVALMEDIAMODE, while Data Modem opens.
        form.Combo1.SelectedIndex = 2
        Click(form.cmdOn)
        WaitFor(form.txtResults, ":Error open:Voice Line (LINEERR_INVALMEDIAMODE)")
        form.Combo1.SelectedIndex = 1
        Click(form.cmdOn)
        WaitFor(form.txtResults, ":LineOpen Data Modem success.")
    End Sub

    <Fact>
    Public Sub OffClosesThenShutsDown()
        Click(form.cmdOn)
        Click(form.cmdOff)
        WaitFor(form.txtResults, ":Close Voice Modem is success.", ":Shutdown Voice Modem is success.")
        Click(form.cmdOn)
        Assert.EndsWith(":LineOpen Voice Modem success." & vbCrLf, form.txtResults.Text)
    End Sub

    <Fact>
    Public Sub AnIncomingCallShowsTheCallerAndIsAnsweredAndDropped()
        Click(form.cmdOn)
        Telephony.FarEnd("call 0 5551234 John Smith")
        WaitFor(form.txtResults, ":Incoming call in line index:0", ":Ring:1  Line index:0", "Caller name:John Smith Caller number:5551234 in line index: 0")
        ' Besides being logged, the caller's name and number must fill the two labels.
        Assert.Equal("John Smith", form.lblCallerNameVal.Text)
        Assert.Equal("5551234", form.lblCallerNumberVal.Text)
        Click(form.cmdAnswer)
        WaitFor(form.txtResults, "::LineAnswer:Success.", ":The call in line index:0 is connected")
        ' After the far end hangs up, the call goes through disconnected to idle, so a later Drop
        ' fails. CStr writes the error code in decimal.
        Telephony.FarEnd("hangup 0")
        WaitFor(form.txtResults, ":Disconnected call in line index:0", ":Idel call in line index:0")
        Click(form.cmdDrop)
        WaitFor(form.txtResults, "::LineDrop Error:" & CStr(&H80000018))
    End Sub

    <Fact>
    Public Sub ClosingShutsTheOpenLineDown()
        Click(form.cmdOn)
        ' The flag starts True, so a handler that never runs also fails the test.
        Dim openAtClose As Boolean = True
        AddHandler form.FormClosed, Sub() openAtClose = form.AxcCallerID1.IsLineOpen()
        form.Close()
        Assert.False(openAtClose)
    End Sub
End Class
