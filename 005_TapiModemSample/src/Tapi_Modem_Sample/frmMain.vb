' A Windows Forms screen drives a caller ID control over TAPI. Load initializes TAPI and fills
' Combo1 with one device name per line, so a combo position equals the control's LineIndex. ON
' opens the selected line as owner for data modem media, OFF closes it and shuts TAPI down, and ON
' initializes again first when the tapiShutDown flag shows OFF ran. The other buttons and the
' control's events append entries to txtResults.Text, whose TextChanged handler keeps the newest
' entry in view. Closing the form shuts the control down if a line is open and always
' deinitializes it.
Namespace Tapi_Modem_Sample
Public Class frmMain

    ' Set by OFF, whose LineShutdown ends the TAPI session that ON opens the line in.
    Private tapiShutDown As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim res As Long, i As Long
        Dim lDeviceCap As Caller_ID_ActiveX.LineDevCap
        Dim dname As String

        'init callerid to use TAPI
        'This line should be replaced by actual SDK registration number
        AxcCallerID1.Init("Trial Mode.")
        ' LineInitialize returns 0 on success. Any other code is turned into text by
        ' GetTapiStrError and Load stops, leaving Combo1 empty.
        res = AxcCallerID1.LineInitialize
        If res <> 0 Then
            MsgBox("Con't Init Tapi:" + AxcCallerID1.GetTapiStrError(res))
            Exit Sub
        End If

        'get device info
        For i = 0 To AxcCallerID1.NumOfLines - 1
            AxcCallerID1.LineIndex = i
            AxcCallerID1.LineGetDevDetails(lDeviceCap)
            dname = lDeviceCap.DeviceName
            'add to combo list
            Combo1.Items.Add(dname)
        Next

        'select the first item
        If Combo1.Items.Count > 0 Then
            ' With no lines the list stays empty and SelectedIndex stays -1. The handlers below
            ' then log an empty line name.
            Combo1.SelectedIndex = 0
        End If


    End Sub

    Private Sub cmdOn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOn.Click
        Dim res As Long
        'set the port to open
        AxcCallerID1.LineIndex = Combo1.SelectedIndex
        ' The flag clears only when LineInitialize returns 0, so a failed re-initialization leaves
        ' it set and the next ON click tries again. LineOpen still runs either way.
        If tapiShutDown Then tapiShutDown = AxcCallerID1.LineInitialize <> 0

        'open with Owner mode and data modem media
        res = AxcCallerID1.LineOpen(Caller_ID_ActiveX.LINECALLPRIVILEGE.LINECALLPRIVILEGE_OWNER, Caller_ID_ActiveX.LINEMEDIAMODE.LINEMEDIAMODE_DATAMODEM)


        If res <> 0 Then
            txtResults.Text = txtResults.Text + Now + ":Error open:" & Combo1.SelectedItem & " (" & AxcCallerID1.GetTapiStrError(res) & ")" + Chr(13) + Chr(10)
        Else
            txtResults.Text = txtResults.Text + Now + ":LineOpen " & Combo1.SelectedItem & " success." + Chr(13) + Chr(10)
        End If

    End Sub

    Private Sub cmdOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOff.Click
        Dim res As Long
        ' Shutdown runs whatever LineClose returned. The flag is set even when LineShutdown
        ' reports an error, so the next ON always initializes again.
        res = AxcCallerID1.LineClose
        If res <> 0 Then
            txtResults.Text = txtResults.Text + Now + ":LineClose Error:" & Combo1.SelectedItem & " (" & AxcCallerID1.GetTapiStrError(res) & ")" + Chr(13) + Chr(10)
        Else
            txtResults.Text = txtResults.Text + Now + ":Close " & Combo1.SelectedItem & " is success." + Chr(13) + Chr(10)
        End If
        res = AxcCallerID1.LineShutdown
        tapiShutDown = True
        If res <> 0 Then
            txtResults.Text = txtResults.Text + Now + ":LineShutdown Error:" & Combo1.SelectedItem & " (" & AxcCallerID1.GetTapiStrError(res) & ")" + Chr(13) + Chr(10)
        Else
            txtResults.Text = txtResults.Text + Now + ":Shutdown " & Combo1.SelectedItem & " is success." + Chr(13) + Chr(10)
        End If

    End Sub

    Private Sub cmdLocProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLocProp.Click
        AxcCallerID1.LineTranslateDialog()
    End Sub

    Private Sub cmdLineInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLineInfo.Click
        Dim lDevCap As Caller_ID_ActiveX.LineDevCap

        AxcCallerID1.LineIndex = Combo1.SelectedIndex

        ' This uses the same set-index-then-read order as Load. The yes/no fields print as True or
        ' False through CStr.
        AxcCallerID1.LineGetDevDetails(lDevCap)

        With txtResults
            .Text = .Text + Now + Chr(13) + Chr(10)
        End With
        With lDevCap

            txtResults.Text = txtResults.Text + "Device Name:" + .DeviceName + Chr(13) + Chr(10) + _
                              "Tapi Capability: " + CStr(.TapiCapability) + Chr(13) + Chr(10) + _
                              "Max Rate: " + CStr(.MaxRate) + Chr(13) + Chr(10) + _
                              "Support Monitor Digits: " + CStr(.MonitorDigits) + Chr(13) + Chr(10) + _
                              "Support Generate Digits: " + CStr(.GenerateDigits) + Chr(13) + Chr(10) + _
                              "Data Mode:" + CStr(.MediaDatamodem) + Chr(13) + Chr(10) + _
                              "Interactivevoice:" + CStr(.MediaInteractivevoice) + Chr(13) + Chr(10) + _
                              "Auto Voice:" + CStr(.MediaAutomatedvoice) + Chr(13) + Chr(10) + _
                              "IsOpened:" + CStr(AxcCallerID1.IsLineOpen) + Chr(13) + Chr(10) + _
                              "IsConnected:" + CStr(AxcCallerID1.LineIsConnected) + Chr(13) + Chr(10)

        End With

    End Sub

    ''' <summary>
    ''' These entries carry no timestamp, unlike the line and call entries.
    ''' </summary>
    Private Sub cmdLocInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLocInfo.Click
        txtResults.Text = txtResults.Text + "Local country Code:" + AxcCallerID1.GetCountryCode + Chr(13) + Chr(10)
        txtResults.Text = txtResults.Text + "Local city Code:" + AxcCallerID1.GetCityCode + Chr(13) + Chr(10)
    End Sub

    Private Sub cmdConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConfig.Click
        Dim res As Long
        ' The dialog gets the selected index as a string, for example "0" for the first entry.
        res = AxcCallerID1.LineConfigDialog(CStr(Combo1.SelectedIndex))
        If res <> 0 Then
            txtResults.Text = txtResults.Text + AxcCallerID1.GetTapiStrError(res) + Chr(13) + Chr(10)
        End If
    End Sub

    Private Sub cmdAnswer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnswer.Click
        Dim res As Long
        res = AxcCallerID1.LineAnswer
        ' Only a negative result is logged as an error here, and zero or positive values count as
        ' success. TAPI's asynchronous calls return a positive request ID when they are accepted.
        If res < 0 Then
            txtResults.Text = txtResults.Text + Now + "::LineAnswer Error:" & Combo1.SelectedItem & " (" & AxcCallerID1.GetTapiStrError(res) & ")" + Chr(13) + Chr(10)
        Else
            txtResults.Text = txtResults.Text + Now + "::LineAnswer:Success." + Chr(13) + Chr(10)
        End If

    End Sub

    Private Sub cmdDrop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDrop.Click
        Dim res As Long

        res = AxcCallerID1.LineDrop
        ' Unlike Answer, only a positive result counts as success here. Zero or a negative value
        ' is logged as the raw number, without GetTapiStrError text.
        If res > 0 Then
            txtResults.Text = txtResults.Text + Now + "::LineDrop:Success." + Chr(13) + Chr(10)
        Else
            txtResults.Text = txtResults.Text + Now + "::LineDrop Error:" + CStr(res) + Chr(13) + Chr(10)
        End If

    End Sub

    ''' <summary>
    ''' The call event handlers report the control's current LineIndex. The shown code sets that
    ''' index only in Load's loop, ON and Line Info.
    ''' </summary>
    Private Sub AxcCallerID1_Connected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxcCallerID1.Connected
        txtResults.Text = txtResults.Text + Now + ":The call in line index:" + CStr(AxcCallerID1.LineIndex) & " is connected" + Chr(13) + Chr(10)
    End Sub

    Private Sub AxcCallerID1_Disconnected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxcCallerID1.Disconnected
        txtResults.Text = txtResults.Text + Now + ":Disconnected call in line index:" + CStr(AxcCallerID1.LineIndex) + Chr(13) + Chr(10)
    End Sub

    Private Sub AxcCallerID1_Idle(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxcCallerID1.Idle
        txtResults.Text = txtResults.Text + Now + ":Idel call in line index:" + CStr(AxcCallerID1.LineIndex) + Chr(13) + Chr(10)
    End Sub

    Private Sub AxcCallerID1_IncomingCall(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxcCallerID1.IncomingCall
        txtResults.Text = txtResults.Text + Now + ":Incoming call in line index:" + CStr(AxcCallerID1.LineIndex) + Chr(13) + Chr(10)
    End Sub


    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' LineShutdown runs only while a line is open, but DeInit runs every time the form closes.
        If AxcCallerID1.IsLineOpen Then AxcCallerID1.LineShutdown()
        AxcCallerID1.DeInit()
    End Sub

    Private Sub txtResults_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtResults.TextChanged
        ' Clearing the selection and placing the caret on the last character lets ScrollToCaret
        ' bring the newest entry into view. Math.Max keeps the start at 0 for empty text, so a
        ' length of 0 gives 0 and a length of 10 gives 9.
        txtResults.SelectionLength = 0
        txtResults.SelectionStart = Math.Max(0, Len(txtResults.Text) - 1)
        txtResults.ScrollToCaret()
    End Sub

    Private Sub AxcCallerID1_CallerID(ByVal sender As System.Object, ByVal e As AxCaller_ID_ActiveX.__cCallerID_CallerIDEvent) Handles AxcCallerID1.CallerID

        ' The caller name and number also stay in the two labels until the next CallerID event
        ' replaces them.
        txtResults.Text = txtResults.Text + "Caller name:" + e.callerName + " Caller number:" + e.callerNumber + " in line index: " + CStr(AxcCallerID1.LineIndex) + Chr(13) + Chr(10)
        lblCallerNameVal.Text = e.callerName
        lblCallerNumberVal.Text = e.callerNumber
    End Sub

    Private Sub AxcCallerID1_Ring(ByVal sender As System.Object, ByVal e As AxCaller_ID_ActiveX.__cCallerID_RingEvent) Handles AxcCallerID1.Ring
        ' The ringNumber value comes with the event and is logged beside the current line index.
        txtResults.Text = txtResults.Text + Now + ":Ring:" + CStr(e.ringNumber) + "  Line index:" + CStr(AxcCallerID1.LineIndex) + Chr(13) + Chr(10)

    End Sub

    Private Sub AxcCallerID1_ProcNumber(ByVal sender As System.Object, ByVal e As AxCaller_ID_ActiveX.__cCallerID_ProcNumberEvent) Handles AxcCallerID1.ProcNumber
        ' The index, procNumber and resultNumber are converted with CStr and appended after the
        ' timestamp.
        txtResults.Text = txtResults.Text + Now + CStr(AxcCallerID1.LineIndex) + " From process number" + CStr(e.procNumber) + CStr(e.resultNumber) + Chr(13) + Chr(10)
    End Sub
End Class
End Namespace
