' Drives a telephony control from a Windows form. On load it initializes the line layer and fills
' Combo1 with each line's device name, so list positions match line indices. Several buttons copy
' Combo1.SelectedIndex into LineIndex or PhoneIndex before calling one line or phone operation.
' Each result is logged to txtResults with a timestamp, using GetTapiStrError for the failure
' text, and the control's call events append to the same log. The tapiShutDown flag links OFF,
' which ends the session, to ON, which reinitializes it; closing the form shuts down whatever is
' open and then calls DeInit.
Option Explicit On
Imports AxTAPI_Modem
Imports TAPI_Modem


Public Class frmMain

    ' Set by OFF, whose LineShutdown ends the TAPI session that ON opens the line in.
    Private tapiShutDown As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub fraTAPI_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fraTAPI.Enter
    End Sub

    ''' <summary>
    ''' Calls Init and then LineInitialize. If LineInitialize returns nonzero, only a message box
    ''' appears and Combo1 stays empty, so every later handler that reads Combo1.SelectedIndex gets
    ''' -1.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AxcTapi1.Init("Trial Mode.")
        Dim lResult As Long
        Dim lCount As Long
        ' Zero means success. Any other value is an error code that GetTapiStrError turns into
        ' text, the same convention most handlers below use.
        lResult = AxcTapi1.LineInitialize
        If lResult <> 0 Then
            MsgBox("Con't Init Tapi:" & (AxcTapi1.GetTapiStrError(lResult)))
        Else
            Dim LineDev As TAPI_Modem.LineDevCap
            Dim DataName As String
            ' Lines run from 0 to NumOfLines() - 1. With zero lines the bound is -1 and the loop
            ' body never runs. Item n in Combo1 is therefore line n.
            For lCount = 0 To AxcTapi1.NumOfLines() - 1
                ' LineIndex chooses the line that LineGetDevDetails reads. After the loop it is
                ' left at the last line, not at the selected one.
                AxcTapi1.LineIndex = lCount
                ' LineDev's DeviceName is read straight afterwards as the label for this line. No
                ' line is opened to get these details.
                AxcTapi1.LineGetDevDetails(LineDev)
                DataName = LineDev.DeviceName
                Combo1.Items.Add(DataName)
            Next
            ' Only with at least one listed line, because index 0 must exist.
            If Combo1.Items.Count > 0 Then Combo1.SelectedIndex = 0
        End If
    End Sub

    Private Sub cmdOn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOn.Click
        Dim lResult As Long
        ' LineOpen acts on the indexed line, so the selection must be copied into LineIndex first.
        AxcTapi1.LineIndex = Combo1.SelectedIndex
        ' After OFF the flag is True and LineInitialize runs again before the open. The flag stays
        ' True only if that call returns nonzero, so the next ON retries it. Without a prior OFF
        ' the flag is False and nothing is reinitialized.
        If tapiShutDown Then tapiShutDown = AxcTapi1.LineInitialize <> 0
        ' Opens with owner privilege and automated-voice media mode. A zero result logs success;
        ' otherwise the error text goes into the log.
        lResult = AxcTapi1.LineOpen(LINECALLPRIVILEGE.LINECALLPRIVILEGE_OWNER, LINEMEDIAMODE.LINEMEDIAMODE_AUTOMATEDVOICE)
        If lResult <> 0 Then

            txtResults.Text = txtResults.Text & Now & ":Error open:" & Combo1.SelectedItem & " (" & AxcTapi1.GetTapiStrError(lResult) & ")" & vbCrLf
        Else
            txtResults.Text = txtResults.Text & Now & ":LineOpen " & Combo1.SelectedItem & " success." & vbCrLf
        End If

    End Sub

    ''' <summary>
    ''' Closes the line and then shuts down the whole session, logging each step separately. The
    ''' shutdown runs even when LineClose fails.
    ''' </summary>
    Private Sub cmdOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOff.Click
        Dim lResult As Long
        lResult = AxcTapi1.LineClose()
        If lResult <> 0 Then

            txtResults.Text = txtResults.Text & Now & ":LineClose Error:" & Combo1.SelectedItem & " (" & AxcTapi1.GetTapiStrError(lResult) & ")" & vbCrLf
        Else
            txtResults.Text = txtResults.Text & Now & ":Close " & Combo1.SelectedItem & " is success." & vbCrLf
        End If
        lResult = AxcTapi1.LineShutdown()
        ' Set whatever LineShutdown returned, so the next ON always attempts LineInitialize.
        tapiShutDown = True
        If lResult <> 0 Then
            txtResults.Text = txtResults.Text & Now & ":LineShutdown Error:" & Combo1.SelectedItem & " (" & AxcTapi1.GetTapiStrError(lResult) & ")" & vbCrLf

        Else
            txtResults.Text = txtResults.Text & Now & ":Shutdown " & Combo1.SelectedItem & " is success." & vbCrLf
        End If
    End Sub

    Private Sub cmdLocProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLocProp.Click
        AxcTapi1.LineTranslateDialog()
    End Sub

    ''' <summary>
    ''' Like the load loop, reads device details without opening the line. It also moves LineIndex
    ''' to the selected line, which changes the line that later index-free calls such as hold or
    ''' answer act on.
    ''' </summary>
    Private Sub cmdLineInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLineInfo.Click
        Dim LineDev As TAPI_Modem.LineDevCap
        AxcTapi1.LineIndex = Combo1.SelectedIndex
        AxcTapi1.LineGetDevDetails(LineDev)
        ' IsLineOpen and LineIsConnected report the control's current state, not anything stored
        ' in LineDev.
        txtResults.Text = txtResults.Text & Now & vbCrLf _
        & "Device Name:" & LineDev.DeviceName & vbCrLf _
        & "Tapi Capability: " & LineDev.TapiCapability & vbCrLf _
        & "Max Rate: " & LineDev.MaxRate & vbCrLf _
        & "Support Monitor Digits: " & LineDev.MonitorDigits & vbCrLf _
        & "Support Generate Digits: " & LineDev.GenerateDigits & vbCrLf _
        & "Data Mode:" & LineDev.MediaDatamodem & vbCrLf _
        & "Interactivevoice:" & LineDev.MediaInteractivevoice & vbCrLf _
        & "Auto Voice:" & LineDev.MediaAutomatedvoice & vbCrLf _
        & "IsOpened:" & AxcTapi1.IsLineOpen() & vbCrLf _
        & "IsConnected:" & AxcTapi1.LineIsConnected() & vbCrLf

    End Sub

    Private Sub cmdLocInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLocInfo.Click

        txtResults.Text = txtResults.Text & "Local country Code:" & AxcTapi1.GetCountryCode & vbCrLf
        txtResults.Text = txtResults.Text & "Local city Code:" & AxcTapi1.GetCityCode & vbCrLf
    End Sub

    Private Sub cmdConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConfig.Click
        Dim lResult As Long

        ' Here the line index is passed as an argument instead of through LineIndex. The inner
        ' parentheses force it to be passed by value. Only failures are logged.
        lResult = AxcTapi1.LineConfigDialog((Combo1.SelectedIndex))
        If lResult <> 0 Then
            txtResults.Text = txtResults.Text & (AxcTapi1.GetTapiStrError(lResult)) & vbCrLf
        End If

    End Sub

    Private Sub cmdHold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHold.Click
        Dim lResult As Long
        ' Hold, unhold, answer, drop, digit monitoring, hand-off and dialing set no index. They
        ' act on whatever line LineIndex currently holds, from the last ON, line-info click or the
        ' load loop.
        lResult = AxcTapi1.lineHold
        If lResult <> 0 Then
            txtResults.Text = txtResults.Text & Now & "::LineHold Error:" & AxcTapi1.GetTapiStrError(lResult) & vbCrLf
        Else
            txtResults.Text = txtResults.Text & Now & "::LineHold:Success." & vbCrLf
        End If
    End Sub

    Private Sub cmdLineUnhold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLineUnhold.Click
        Dim lResult As Long
        lResult = AxcTapi1.lineUnhold
        If lResult <> 0 Then
            txtResults.Text = txtResults.Text & Now & "::LineUnhold Error: " & AxcTapi1.GetTapiStrError(lResult) & vbCrLf
        Else
            txtResults.Text = txtResults.Text & Now & "::LineUnhold:Success." & vbCrLf
        End If
    End Sub

    Private Sub cmdAnswer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnswer.Click
        Dim lResult As Long
        lResult = AxcTapi1.LineAnswer
        ' Only a negative result counts as failure here, so zero and positive results both log
        ' success.
        If lResult < 0 Then
            txtResults.Text = txtResults.Text & Now & "::LineAnswer Error:" & Combo1.SelectedItem & " (" & AxcTapi1.GetTapiStrError(lResult) & ")" & vbCrLf
        Else
            txtResults.Text = txtResults.Text & Now & "::LineAnswer:Success." & vbCrLf
        End If
    End Sub

    Private Sub cmdDrop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDrop.Click
        Dim lResult As Long
        lResult = AxcTapi1.LineDrop
        ' Success requires a positive result. Zero or a negative value logs the raw number, not
        ' GetTapiStrError text.
        If lResult > 0 Then
            txtResults.Text = txtResults.Text & Now & "::LineDrop:Success." & vbCrLf
        Else
            txtResults.Text = txtResults.Text & Now & "::LineDrop Error:" & lResult & vbCrLf

        End If
    End Sub

    Private Sub cmdMonitorDigit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMonitorDigit.Click
        Dim lResult As Long
        ' The single argument is True. A zero result means monitoring was started.
        lResult = AxcTapi1.LineMonitorDigits(True)
        If lResult <> 0 Then
            txtResults.Text = txtResults.Text & Now & "::LineMonitorDigits Error: " & AxcTapi1.GetTapiStrError(lResult) & vbCrLf
        Else
            txtResults.Text = txtResults.Text & Now & "::LineMonitorDigits:Success." & vbCrLf
        End If
    End Sub

    Private Sub cmdHandOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHandOff.Click
        Dim lResult As Long
        Dim appFileName As String
        ' The hand-off target is this fixed file name, which the success entry echoes.
        appFileName = "Your Application.exe"   'the exe file hand off application
        ' Uses interactive-voice media mode, unlike the automated-voice mode that LineOpen
        ' requests.
        lResult = AxcTapi1.LineHandoff(appFileName, LINEMEDIAMODE.LINEMEDIAMODE_INTERACTIVEVOICE)
        If lResult <> 0 Then
            txtResults.Text = txtResults.Text & Now & "::LineHandoff Error: " & AxcTapi1.GetTapiStrError(lResult) & ")" & vbCrLf
        Else
            txtResults.Text = txtResults.Text & Now & "::LineHandoff to " & appFileName & vbCrLf
        End If
    End Sub

    Private Sub cmdPrivilege_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrivilege.Click
        Dim lResult As Long
        ' The success branch still calls GetTapiStrError, with the zero result, so that entry
        ' shows whatever text the control returns for 0.
        lResult = AxcTapi1.LineSetCallPrivilege(LINECALLPRIVILEGE.LINECALLPRIVILEGE_OWNER)
        If lResult <> 0 Then
            txtResults.Text = txtResults.Text & AxcTapi1.GetTapiStrError(lResult) & vbCrLf
        Else
            txtResults.Text = txtResults.Text & Now & "::LineSetPrivilege: " & AxcTapi1.GetTapiStrError(lResult) & vbCrLf
        End If

    End Sub

    Private Sub cmdDial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDial.Click
        Dim lResult As Long
        ' The number is sent exactly as typed. AxcTapi1_Dialing reads txtPhoneNum again when it
        ' fires, so editing the box in between changes what that entry shows.
        lResult = AxcTapi1.LineMakeCall(txtPhoneNum.Text)
        ' As with the drop, a positive result counts as success.
        If lResult > 0 Then
            txtResults.Text = txtResults.Text & "LineMakeCall to " & txtPhoneNum.Text & "  in:" & Combo1.SelectedItem & vbCrLf
        Else
            txtResults.Text = txtResults.Text & Now & "::Make a call to : " & txtPhoneNum.Text & " error (" & AxcTapi1.GetTapiStrError(lResult) & ")" & vbCrLf
        End If
    End Sub

    Private Sub cmdGenerateDigits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGenerateDigits.Click
        Dim lResult As Long
        ' AxcTapi1_DoneGenerateDigits rereads txtDigitsToGenerate instead of keeping the digits
        ' actually sent.
        lResult = AxcTapi1.LineGenerateDigits(txtDigitsToGenerate.Text)
        If lResult <> 0 Then
            txtResults.Text = txtResults.Text & Now & "::Generate Digits Error:" & Combo1.SelectedItem & " (" & AxcTapi1.GetTapiStrError(lResult) & ")" & vbCrLf
        Else
            txtResults.Text = txtResults.Text & Now & "::Generate Digits " & txtDigitsToGenerate.Text & " is success." & vbCrLf
        End If
    End Sub

    Private Sub cmdID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdID.Click
        Dim DeviceID As String
        ' Positions 0 to 3 of cboLineID map to WAVEINOUT, WAVEIN, WAVEOUT and COMMDATA. With no
        ' selection (-1) or any other index, no case matches, DeviceID stays Nothing, and only a
        ' line break is appended.
        Select Case cboLineID.SelectedIndex
            Case 0
                DeviceID = AxcTapi1.lineGetID(TAPI_Modem.DEVICECLASS.WAVEINOUT)
                ' DeviceID is a String, so this comparison converts it to a number. A value above
                ' zero is shown as the ID; anything else is passed to GetTapiStrError as an error
                ' code.
                If DeviceID > 0 Then
                    DeviceID = "WAVEINOUT: " & DeviceID
                Else
                    DeviceID = "WAVEINOUT ERROR: " & AxcTapi1.GetTapiStrError(DeviceID)
                End If

            Case 1
                DeviceID = AxcTapi1.lineGetID(TAPI_Modem.DEVICECLASS.WAVEIN)
                If DeviceID > 0 Then
                    DeviceID = "WAVEIN: " & DeviceID
                Else
                    DeviceID = "WAVEIN ERROR: " & AxcTapi1.GetTapiStrError(DeviceID)
                End If

            Case 2
                DeviceID = AxcTapi1.lineGetID(TAPI_Modem.DEVICECLASS.WAVEOUT)
                If DeviceID > 0 Then
                    DeviceID = "WAVEOUT: " & DeviceID
                Else
                    DeviceID = "WAVEOUT ERROR: " & AxcTapi1.GetTapiStrError(DeviceID)
                End If

            Case 3
                DeviceID = AxcTapi1.lineGetID(TAPI_Modem.DEVICECLASS.COMMDATA)
                If DeviceID > 0 Then
                    DeviceID = "COMMDATA: " & DeviceID
                Else
                    DeviceID = "COMMDATA ERROR: " & AxcTapi1.GetTapiStrError(DeviceID)
                End If

        End Select
        txtResults.Text = txtResults.Text & DeviceID & vbCrLf
    End Sub

    Private Sub cmdNumOfPhones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNumOfPhones.Click
        ' Runs PhoneInitialize before every count. No other handler initializes the phone layer,
        ' so this button has to be used before a phone can be opened.
        AxcTapi1.PhoneInitialize()
        MsgBox(AxcTapi1.NumOfPhones())
    End Sub

    Private Sub cmdOpenPhone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenPhone.Click
        Dim lResult As Long
        ' Reuses the line list's selection as the phone index, so a phone is picked by the
        ' position of a line name.
        AxcTapi1.PhoneIndex = Combo1.SelectedIndex
        lResult = AxcTapi1.PhoneOpen()
        If lResult <> 0 Then
            txtResults.Text = txtResults.Text & Now & "::Cannot open " & Combo1.SelectedItem & " as a phone device(" & AxcTapi1.GetTapiStrError(lResult) & ")" & vbCrLf
        Else
            txtResults.Text = txtResults.Text & Now & "::Open " & Combo1.SelectedItem & " as a phone device success." & vbCrLf
        End If
    End Sub

    Private Sub cmdClosePhone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClosePhone.Click
        Dim lResult As Long
        ' PhoneShutdown, not a per-phone close, ends the phone session. Opening a phone again
        ' therefore needs the count button to reinitialize first.
        lResult = AxcTapi1.PhoneShutdown()
        If lResult <> 0 Then
            txtResults.Text = txtResults.Text & (AxcTapi1.GetTapiStrError(lResult)) & vbCrLf
        Else
            txtResults.Text = txtResults.Text & Now & "::Close " & Combo1.SelectedItem & " as a phone device" & vbCrLf
        End If

    End Sub

    Private Sub cmdSetTerm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetTerm.Click
        Dim lResult As Long
        ' Puts the speaker hook-switch device into microphone-and-speaker mode on the currently
        ' open phone.
        lResult = AxcTapi1.PhoneSetHookSwitch(PHONEHOOKSWITCHDEV.PHONEHOOKSWITCHDEV_SPEAKER, PHONEHOOKSWITCHMODE.PHONEHOOKSWITCHMODE_MICSPEAKER)
        If lResult <> 0 Then
            txtResults.Text = txtResults.Text & Now & "::Error PhoneSetHookSwitch:" & AxcTapi1.GetTapiStrError(lResult) & vbCrLf
        Else
            txtResults.Text = txtResults.Text & Now & "::PhoneSetHookSwitch " & Combo1.SelectedItem & vbCrLf
        End If

    End Sub

    ''' <summary>
    ''' Like every event handler below, reads AxcTapi1.LineIndex at the moment the event is handled,
    ''' so the entry shows whatever index the control holds then.
    ''' </summary>
    Private Sub AxcTapi1_CallerID(ByVal sender As System.Object, ByVal e As AxTAPI_Modem.__cTapi_CallerIDEvent) Handles AxcTapi1.CallerID
        txtResults.Text = txtResults.Text & Now & ":Caller name:" & e.callerName & " Caller number:" & e.callerNumber & " in line index: " & AxcTapi1.LineIndex & vbCrLf
    End Sub

    Private Sub AxcTapi1_Connected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxcTapi1.Connected
        ''IF YOU SENT AN EMAIL TO SOMEONE OTHERE YOU CAN DO IT HERE
        txtResults.Text = txtResults.Text & Now & ":The call in line index:" & AxcTapi1.LineIndex & " is connected" & vbCrLf
    End Sub

    Private Sub AxcTapi1_Dialing(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxcTapi1.Dialing
        txtResults.Text = txtResults.Text & Now & ":Dialing '" & txtPhoneNum.Text & "' in line index:" & AxcTapi1.LineIndex & vbCrLf
    End Sub

    Private Sub AxcTapi1_Disconnected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxcTapi1.Disconnected
        txtResults.Text = txtResults.Text & Now & ":Disconnected call in line index:" & AxcTapi1.LineIndex & vbCrLf

    End Sub

    Private Sub AxcTapi1_DoneGenerateDigits(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxcTapi1.DoneGenerateDigits
        txtResults.Text = txtResults.Text & Now & ":Done generate the '" & txtDigitsToGenerate.Text & "' digits in line index" & AxcTapi1.LineIndex & vbCrLf
    End Sub

    Private Sub AxcTapi1_Idle(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxcTapi1.Idle
        txtResults.Text = txtResults.Text & Now & ":Idel call in line index:" & AxcTapi1.LineIndex & vbCrLf
    End Sub

    Private Sub AxcTapi1_IncomingCall(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxcTapi1.IncomingCall
        txtResults.Text = txtResults.Text & Now & ":Incoming call in line index:" & AxcTapi1.LineIndex & vbCrLf
    End Sub

    Private Sub AxcTapi1_MonitorDigit(ByVal sender As System.Object, ByVal e As AxTAPI_Modem.__cTapi_MonitorDigitEvent) Handles AxcTapi1.MonitorDigit
        txtResults.Text = txtResults.Text & Now & ":Digit:" & e.digit & " Line index:" & AxcTapi1.LineIndex & vbCrLf
    End Sub

    Private Sub AxcTapi1_ProcNumber(ByVal sender As System.Object, ByVal e As AxTAPI_Modem.__cTapi_ProcNumberEvent) Handles AxcTapi1.ProcNumber
        ' The process number and result number are joined with no separator between them.
        txtResults.Text = txtResults.Text & Now & AxcTapi1.LineIndex & " From process number" & e.procNumber & e.resultNumber & vbCrLf
    End Sub

    Private Sub AxcTapi1_Ring(ByVal sender As System.Object, ByVal e As AxTAPI_Modem.__cTapi_RingEvent) Handles AxcTapi1.Ring
        txtResults.Text = txtResults.Text & Now & ":Ring:" & e.ringNumber & "  Line index:" & AxcTapi1.LineIndex & vbCrLf
    End Sub

    ''' <summary>
    ''' Shuts down an open line and an open phone before DeInit. The line is shut down here without
    ''' a LineClose call.
    ''' </summary>
    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If AxcTapi1.IsLineOpen() Then
            AxcTapi1.LineShutdown()
        End If
        If AxcTapi1.IsPhoneOpen() Then
            AxcTapi1.PhoneShutdown()
        End If
        AxcTapi1.DeInit()
    End Sub

    ''' <summary>
    ''' Every append to txtResults raises this handler. It moves the caret to the last character and
    ''' scrolls there, so the newest entry stays visible. With 10 characters SelectionStart becomes
    ''' 9; with empty text Math.Max keeps it at 0 instead of -1.
    ''' </summary>
    Private Sub txtResults_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtResults.TextChanged
        txtResults.SelectionLength = 0
        txtResults.SelectionStart = Math.Max(0, Len(txtResults.Text) - 1)
        txtResults.ScrollToCaret()

    End Sub
End Class
