Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents cmdSetTerm As System.Windows.Forms.Button
    Friend WithEvents cmdClosePhone As System.Windows.Forms.Button
    Friend WithEvents cmdOpenPhone As System.Windows.Forms.Button
    Friend WithEvents cmdNumOfPhones As System.Windows.Forms.Button
    Friend WithEvents cmdGenerateDigits As System.Windows.Forms.Button
    Friend WithEvents cmdDial As System.Windows.Forms.Button
    Friend WithEvents txtPhoneNum As System.Windows.Forms.TextBox
    Friend WithEvents txtDigitsToGenerate As System.Windows.Forms.TextBox
    Friend WithEvents cmdAnswer As System.Windows.Forms.Button
    Friend WithEvents lblResults As System.Windows.Forms.Label
    Friend WithEvents cmdDrop As System.Windows.Forms.Button
    Friend WithEvents cmdMonitorDigit As System.Windows.Forms.Button
    Friend WithEvents cmdHandOff As System.Windows.Forms.Button
    Friend WithEvents txtResults As System.Windows.Forms.TextBox
    Friend WithEvents cmdPrivilege As System.Windows.Forms.Button
    Friend WithEvents cmdLineUnhold As System.Windows.Forms.Button
    Friend WithEvents cmdHold As System.Windows.Forms.Button
    Friend WithEvents cmdOff As System.Windows.Forms.Button
    Friend WithEvents cmdOn As System.Windows.Forms.Button
    Friend WithEvents Combo1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmdConfig As System.Windows.Forms.Button
    Friend WithEvents cmdLocInfo As System.Windows.Forms.Button
    Friend WithEvents cmdLineInfo As System.Windows.Forms.Button
    Friend WithEvents cmdLocProp As System.Windows.Forms.Button
    Friend WithEvents cmdID As System.Windows.Forms.Button
    Friend WithEvents cboLineID As System.Windows.Forms.ComboBox
    Friend WithEvents fraTAPI As System.Windows.Forms.GroupBox
    Friend WithEvents AxcTapi1 As AxTAPI_Modem.AxcTapi
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.fraTAPI = New System.Windows.Forms.GroupBox
        Me.AxcTapi1 = New AxTAPI_Modem.AxcTapi
        Me.cmdID = New System.Windows.Forms.Button
        Me.cboLineID = New System.Windows.Forms.ComboBox
        Me.cmdSetTerm = New System.Windows.Forms.Button
        Me.cmdClosePhone = New System.Windows.Forms.Button
        Me.cmdOpenPhone = New System.Windows.Forms.Button
        Me.cmdNumOfPhones = New System.Windows.Forms.Button
        Me.cmdGenerateDigits = New System.Windows.Forms.Button
        Me.cmdDial = New System.Windows.Forms.Button
        Me.txtPhoneNum = New System.Windows.Forms.TextBox
        Me.txtDigitsToGenerate = New System.Windows.Forms.TextBox
        Me.cmdAnswer = New System.Windows.Forms.Button
        Me.cmdDrop = New System.Windows.Forms.Button
        Me.cmdMonitorDigit = New System.Windows.Forms.Button
        Me.cmdHandOff = New System.Windows.Forms.Button
        Me.cmdPrivilege = New System.Windows.Forms.Button
        Me.cmdLineUnhold = New System.Windows.Forms.Button
        Me.cmdHold = New System.Windows.Forms.Button
        Me.cmdOff = New System.Windows.Forms.Button
        Me.cmdOn = New System.Windows.Forms.Button
        Me.Combo1 = New System.Windows.Forms.ComboBox
        Me.cmdConfig = New System.Windows.Forms.Button
        Me.cmdLocInfo = New System.Windows.Forms.Button
        Me.cmdLineInfo = New System.Windows.Forms.Button
        Me.cmdLocProp = New System.Windows.Forms.Button
        Me.txtResults = New System.Windows.Forms.TextBox
        Me.lblResults = New System.Windows.Forms.Label
        Me.fraTAPI.SuspendLayout()
        CType(Me.AxcTapi1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fraTAPI
        '
        Me.fraTAPI.Controls.Add(Me.AxcTapi1)
        Me.fraTAPI.Controls.Add(Me.cmdID)
        Me.fraTAPI.Controls.Add(Me.cboLineID)
        Me.fraTAPI.Controls.Add(Me.cmdSetTerm)
        Me.fraTAPI.Controls.Add(Me.cmdClosePhone)
        Me.fraTAPI.Controls.Add(Me.cmdOpenPhone)
        Me.fraTAPI.Controls.Add(Me.cmdNumOfPhones)
        Me.fraTAPI.Controls.Add(Me.cmdGenerateDigits)
        Me.fraTAPI.Controls.Add(Me.cmdDial)
        Me.fraTAPI.Controls.Add(Me.txtPhoneNum)
        Me.fraTAPI.Controls.Add(Me.txtDigitsToGenerate)
        Me.fraTAPI.Controls.Add(Me.cmdAnswer)
        Me.fraTAPI.Controls.Add(Me.cmdDrop)
        Me.fraTAPI.Controls.Add(Me.cmdMonitorDigit)
        Me.fraTAPI.Controls.Add(Me.cmdHandOff)
        Me.fraTAPI.Controls.Add(Me.cmdPrivilege)
        Me.fraTAPI.Controls.Add(Me.cmdLineUnhold)
        Me.fraTAPI.Controls.Add(Me.cmdHold)
        Me.fraTAPI.Controls.Add(Me.cmdOff)
        Me.fraTAPI.Controls.Add(Me.cmdOn)
        Me.fraTAPI.Controls.Add(Me.Combo1)
        Me.fraTAPI.Controls.Add(Me.cmdConfig)
        Me.fraTAPI.Controls.Add(Me.cmdLocInfo)
        Me.fraTAPI.Controls.Add(Me.cmdLineInfo)
        Me.fraTAPI.Controls.Add(Me.cmdLocProp)
        Me.fraTAPI.Location = New System.Drawing.Point(16, 16)
        Me.fraTAPI.Name = "fraTAPI"
        Me.fraTAPI.Size = New System.Drawing.Size(504, 272)
        Me.fraTAPI.TabIndex = 0
        Me.fraTAPI.TabStop = False
        Me.fraTAPI.Text = "TAPI"
        '
        'AxcTapi1
        '
        Me.AxcTapi1.ContainingControl = Me
        Me.AxcTapi1.Enabled = True
        Me.AxcTapi1.Location = New System.Drawing.Point(392, 224)
        Me.AxcTapi1.Name = "AxcTapi1"
        Me.AxcTapi1.OcxState = CType(resources.GetObject("AxcTapi1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxcTapi1.Size = New System.Drawing.Size(40, 40)
        Me.AxcTapi1.TabIndex = 24
        '
        'cmdID
        '
        Me.cmdID.Location = New System.Drawing.Point(392, 200)
        Me.cmdID.Name = "cmdID"
        Me.cmdID.Size = New System.Drawing.Size(96, 20)
        Me.cmdID.TabIndex = 23
        Me.cmdID.Text = "Get line ID"
        '
        'cboLineID
        '
        Me.cboLineID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLineID.Items.AddRange(New Object() {"Line In Out", "Line In", "Line Out", "Comm Data (PORT)"})
        Me.cboLineID.Location = New System.Drawing.Point(16, 200)
        Me.cboLineID.Name = "cboLineID"
        Me.cboLineID.Size = New System.Drawing.Size(368, 21)
        Me.cboLineID.TabIndex = 22
        '
        'cmdSetTerm
        '
        Me.cmdSetTerm.Location = New System.Drawing.Point(256, 240)
        Me.cmdSetTerm.Name = "cmdSetTerm"
        Me.cmdSetTerm.Size = New System.Drawing.Size(72, 20)
        Me.cmdSetTerm.TabIndex = 21
        Me.cmdSetTerm.Text = "Terminal"
        '
        'cmdClosePhone
        '
        Me.cmdClosePhone.Location = New System.Drawing.Point(176, 240)
        Me.cmdClosePhone.Name = "cmdClosePhone"
        Me.cmdClosePhone.Size = New System.Drawing.Size(72, 20)
        Me.cmdClosePhone.TabIndex = 20
        Me.cmdClosePhone.Text = "Close Phone"
        '
        'cmdOpenPhone
        '
        Me.cmdOpenPhone.Location = New System.Drawing.Point(96, 240)
        Me.cmdOpenPhone.Name = "cmdOpenPhone"
        Me.cmdOpenPhone.Size = New System.Drawing.Size(72, 20)
        Me.cmdOpenPhone.TabIndex = 19
        Me.cmdOpenPhone.Text = "Open Phone"
        '
        'cmdNumOfPhones
        '
        Me.cmdNumOfPhones.Location = New System.Drawing.Point(16, 240)
        Me.cmdNumOfPhones.Name = "cmdNumOfPhones"
        Me.cmdNumOfPhones.Size = New System.Drawing.Size(72, 20)
        Me.cmdNumOfPhones.TabIndex = 18
        Me.cmdNumOfPhones.Text = "Num Phons"
        '
        'cmdGenerateDigits
        '
        Me.cmdGenerateDigits.Location = New System.Drawing.Point(392, 160)
        Me.cmdGenerateDigits.Name = "cmdGenerateDigits"
        Me.cmdGenerateDigits.Size = New System.Drawing.Size(96, 20)
        Me.cmdGenerateDigits.TabIndex = 17
        Me.cmdGenerateDigits.Text = "Generate Digits"
        '
        'cmdDial
        '
        Me.cmdDial.Location = New System.Drawing.Point(176, 160)
        Me.cmdDial.Name = "cmdDial"
        Me.cmdDial.Size = New System.Drawing.Size(104, 20)
        Me.cmdDial.TabIndex = 16
        Me.cmdDial.Text = "Make Call"
        '
        'txtPhoneNum
        '
        Me.txtPhoneNum.Location = New System.Drawing.Point(16, 160)
        Me.txtPhoneNum.Name = "txtPhoneNum"
        Me.txtPhoneNum.Size = New System.Drawing.Size(152, 21)
        Me.txtPhoneNum.TabIndex = 15
        Me.txtPhoneNum.Text = ""
        '
        'txtDigitsToGenerate
        '
        Me.txtDigitsToGenerate.Location = New System.Drawing.Point(288, 160)
        Me.txtDigitsToGenerate.Name = "txtDigitsToGenerate"
        Me.txtDigitsToGenerate.Size = New System.Drawing.Size(96, 21)
        Me.txtDigitsToGenerate.TabIndex = 14
        Me.txtDigitsToGenerate.Text = "1"
        '
        'cmdAnswer
        '
        Me.cmdAnswer.Location = New System.Drawing.Point(16, 120)
        Me.cmdAnswer.Name = "cmdAnswer"
        Me.cmdAnswer.Size = New System.Drawing.Size(72, 20)
        Me.cmdAnswer.TabIndex = 13
        Me.cmdAnswer.Text = "Answer"
        '
        'cmdDrop
        '
        Me.cmdDrop.Location = New System.Drawing.Point(96, 120)
        Me.cmdDrop.Name = "cmdDrop"
        Me.cmdDrop.Size = New System.Drawing.Size(72, 20)
        Me.cmdDrop.TabIndex = 12
        Me.cmdDrop.Text = "Drop"
        '
        'cmdMonitorDigit
        '
        Me.cmdMonitorDigit.Location = New System.Drawing.Point(176, 120)
        Me.cmdMonitorDigit.Name = "cmdMonitorDigit"
        Me.cmdMonitorDigit.Size = New System.Drawing.Size(104, 20)
        Me.cmdMonitorDigit.TabIndex = 11
        Me.cmdMonitorDigit.Text = "Monitor Digit"
        '
        'cmdHandOff
        '
        Me.cmdHandOff.Location = New System.Drawing.Point(288, 120)
        Me.cmdHandOff.Name = "cmdHandOff"
        Me.cmdHandOff.Size = New System.Drawing.Size(96, 20)
        Me.cmdHandOff.TabIndex = 10
        Me.cmdHandOff.Text = "Hand Off"
        '
        'cmdPrivilege
        '
        Me.cmdPrivilege.Location = New System.Drawing.Point(392, 120)
        Me.cmdPrivilege.Name = "cmdPrivilege"
        Me.cmdPrivilege.Size = New System.Drawing.Size(96, 20)
        Me.cmdPrivilege.TabIndex = 9
        Me.cmdPrivilege.Text = "Set Privilege"
        '
        'cmdLineUnhold
        '
        Me.cmdLineUnhold.Location = New System.Drawing.Point(392, 88)
        Me.cmdLineUnhold.Name = "cmdLineUnhold"
        Me.cmdLineUnhold.Size = New System.Drawing.Size(96, 20)
        Me.cmdLineUnhold.TabIndex = 8
        Me.cmdLineUnhold.Text = "Unhold"
        '
        'cmdHold
        '
        Me.cmdHold.Location = New System.Drawing.Point(288, 88)
        Me.cmdHold.Name = "cmdHold"
        Me.cmdHold.Size = New System.Drawing.Size(96, 20)
        Me.cmdHold.TabIndex = 7
        Me.cmdHold.Text = "Hold"
        '
        'cmdOff
        '
        Me.cmdOff.Location = New System.Drawing.Point(96, 88)
        Me.cmdOff.Name = "cmdOff"
        Me.cmdOff.Size = New System.Drawing.Size(72, 20)
        Me.cmdOff.TabIndex = 6
        Me.cmdOff.Text = "OFF"
        '
        'cmdOn
        '
        Me.cmdOn.Location = New System.Drawing.Point(16, 88)
        Me.cmdOn.Name = "cmdOn"
        Me.cmdOn.Size = New System.Drawing.Size(72, 20)
        Me.cmdOn.TabIndex = 5
        Me.cmdOn.Text = "ON"
        '
        'Combo1
        '
        Me.Combo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo1.Location = New System.Drawing.Point(16, 56)
        Me.Combo1.Name = "Combo1"
        Me.Combo1.Size = New System.Drawing.Size(472, 21)
        Me.Combo1.TabIndex = 4
        '
        'cmdConfig
        '
        Me.cmdConfig.Location = New System.Drawing.Point(376, 32)
        Me.cmdConfig.Name = "cmdConfig"
        Me.cmdConfig.Size = New System.Drawing.Size(112, 20)
        Me.cmdConfig.TabIndex = 3
        Me.cmdConfig.Text = "Config"
        '
        'cmdLocInfo
        '
        Me.cmdLocInfo.Location = New System.Drawing.Point(256, 32)
        Me.cmdLocInfo.Name = "cmdLocInfo"
        Me.cmdLocInfo.Size = New System.Drawing.Size(112, 20)
        Me.cmdLocInfo.TabIndex = 2
        Me.cmdLocInfo.Text = "Local Information"
        '
        'cmdLineInfo
        '
        Me.cmdLineInfo.Location = New System.Drawing.Point(136, 32)
        Me.cmdLineInfo.Name = "cmdLineInfo"
        Me.cmdLineInfo.Size = New System.Drawing.Size(112, 20)
        Me.cmdLineInfo.TabIndex = 1
        Me.cmdLineInfo.Text = "Line Info"
        '
        'cmdLocProp
        '
        Me.cmdLocProp.Location = New System.Drawing.Point(16, 32)
        Me.cmdLocProp.Name = "cmdLocProp"
        Me.cmdLocProp.Size = New System.Drawing.Size(112, 20)
        Me.cmdLocProp.TabIndex = 0
        Me.cmdLocProp.Text = "Local Properties"
        '
        'txtResults
        '
        Me.txtResults.Location = New System.Drawing.Point(16, 312)
        Me.txtResults.Multiline = True
        Me.txtResults.Name = "txtResults"
        Me.txtResults.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtResults.Size = New System.Drawing.Size(504, 144)
        Me.txtResults.TabIndex = 6
        Me.txtResults.Text = ""
        '
        'lblResults
        '
        Me.lblResults.Location = New System.Drawing.Point(16, 296)
        Me.lblResults.Name = "lblResults"
        Me.lblResults.Size = New System.Drawing.Size(64, 16)
        Me.lblResults.TabIndex = 5
        Me.lblResults.Text = "Results:"
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(536, 470)
        Me.Controls.Add(Me.txtResults)
        Me.Controls.Add(Me.lblResults)
        Me.Controls.Add(Me.fraTAPI)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.Text = "TAPI Modem ActiveX - NET General Sample 1.0"
        Me.fraTAPI.ResumeLayout(False)
        CType(Me.AxcTapi1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
