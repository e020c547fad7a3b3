Namespace Tapi_Modem_Sample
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

    Friend WithEvents cmdAnswer As System.Windows.Forms.Button
    Friend WithEvents cmdDrop As System.Windows.Forms.Button
    Friend WithEvents cmdOff As System.Windows.Forms.Button
    Friend WithEvents cmdOn As System.Windows.Forms.Button
    Friend WithEvents Combo1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmdConfig As System.Windows.Forms.Button
    Friend WithEvents cmdLocInfo As System.Windows.Forms.Button
    Friend WithEvents cmdLineInfo As System.Windows.Forms.Button
    Friend WithEvents cmdLocProp As System.Windows.Forms.Button
    Friend WithEvents fraTAPI As System.Windows.Forms.GroupBox
    Friend WithEvents txtResults As System.Windows.Forms.TextBox
    Friend WithEvents lblResults As System.Windows.Forms.Label
    Friend WithEvents lblCallerName As System.Windows.Forms.Label
    Friend WithEvents lblCallerNumber As System.Windows.Forms.Label
    Friend WithEvents lblCallerNameVal As System.Windows.Forms.Label
    Friend WithEvents lblCallerNumberVal As System.Windows.Forms.Label
    Friend WithEvents AxcCallerID1 As AxCaller_ID_ActiveX.AxcCallerID
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.fraTAPI = New System.Windows.Forms.GroupBox()
        Me.AxcCallerID1 = New AxCaller_ID_ActiveX.AxcCallerID()
        Me.lblCallerNumberVal = New System.Windows.Forms.Label()
        Me.lblCallerNameVal = New System.Windows.Forms.Label()
        Me.lblCallerNumber = New System.Windows.Forms.Label()
        Me.lblCallerName = New System.Windows.Forms.Label()
        Me.cmdAnswer = New System.Windows.Forms.Button()
        Me.cmdDrop = New System.Windows.Forms.Button()
        Me.cmdOff = New System.Windows.Forms.Button()
        Me.cmdOn = New System.Windows.Forms.Button()
        Me.Combo1 = New System.Windows.Forms.ComboBox()
        Me.cmdConfig = New System.Windows.Forms.Button()
        Me.cmdLocInfo = New System.Windows.Forms.Button()
        Me.cmdLineInfo = New System.Windows.Forms.Button()
        Me.cmdLocProp = New System.Windows.Forms.Button()
        Me.txtResults = New System.Windows.Forms.TextBox()
        Me.lblResults = New System.Windows.Forms.Label()
        Me.fraTAPI.SuspendLayout()
        CType(Me.AxcCallerID1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fraTAPI
        '
        Me.fraTAPI.Controls.Add(Me.AxcCallerID1)
        Me.fraTAPI.Controls.Add(Me.lblCallerNumberVal)
        Me.fraTAPI.Controls.Add(Me.lblCallerNameVal)
        Me.fraTAPI.Controls.Add(Me.lblCallerNumber)
        Me.fraTAPI.Controls.Add(Me.lblCallerName)
        Me.fraTAPI.Controls.Add(Me.cmdAnswer)
        Me.fraTAPI.Controls.Add(Me.cmdDrop)
        Me.fraTAPI.Controls.Add(Me.cmdOff)
        Me.fraTAPI.Controls.Add(Me.cmdOn)
        Me.fraTAPI.Controls.Add(Me.Combo1)
        Me.fraTAPI.Controls.Add(Me.cmdConfig)
        Me.fraTAPI.Controls.Add(Me.cmdLocInfo)
        Me.fraTAPI.Controls.Add(Me.cmdLineInfo)
        Me.fraTAPI.Controls.Add(Me.cmdLocProp)
        Me.fraTAPI.Location = New System.Drawing.Point(16, 16)
        Me.fraTAPI.Name = "fraTAPI"
        Me.fraTAPI.Size = New System.Drawing.Size(504, 208)
        Me.fraTAPI.TabIndex = 0
        Me.fraTAPI.TabStop = False
        Me.fraTAPI.Text = "TAPI"
        '
        'AxcCallerID1
        '
        Me.AxcCallerID1.ContainingControl = Me
        Me.AxcCallerID1.Enabled = True
        Me.AxcCallerID1.Location = New System.Drawing.Point(344, 136)
        Me.AxcCallerID1.Name = "AxcCallerID1"
        Me.AxcCallerID1.OcxState = CType(resources.GetObject("AxcCallerID1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxcCallerID1.Size = New System.Drawing.Size(40, 40)
        Me.AxcCallerID1.TabIndex = 18
        '
        'lblCallerNumberVal
        '
        Me.lblCallerNumberVal.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblCallerNumberVal.Location = New System.Drawing.Point(176, 160)
        Me.lblCallerNumberVal.Name = "lblCallerNumberVal"
        Me.lblCallerNumberVal.Size = New System.Drawing.Size(128, 16)
        Me.lblCallerNumberVal.TabIndex = 17
        Me.lblCallerNumberVal.Text = "UNKNOW"
        '
        'lblCallerNameVal
        '
        Me.lblCallerNameVal.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblCallerNameVal.Location = New System.Drawing.Point(176, 128)
        Me.lblCallerNameVal.Name = "lblCallerNameVal"
        Me.lblCallerNameVal.Size = New System.Drawing.Size(128, 16)
        Me.lblCallerNameVal.TabIndex = 16
        Me.lblCallerNameVal.Text = "UNKNOW"
        '
        'lblCallerNumber
        '
        Me.lblCallerNumber.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblCallerNumber.Location = New System.Drawing.Point(24, 160)
        Me.lblCallerNumber.Name = "lblCallerNumber"
        Me.lblCallerNumber.Size = New System.Drawing.Size(136, 24)
        Me.lblCallerNumber.TabIndex = 15
        Me.lblCallerNumber.Text = "Caller Number:"
        '
        'lblCallerName
        '
        Me.lblCallerName.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblCallerName.Location = New System.Drawing.Point(24, 128)
        Me.lblCallerName.Name = "lblCallerName"
        Me.lblCallerName.Size = New System.Drawing.Size(128, 16)
        Me.lblCallerName.TabIndex = 14
        Me.lblCallerName.Text = "Caller Name:"
        '
        'cmdAnswer
        '
        Me.cmdAnswer.Location = New System.Drawing.Point(336, 88)
        Me.cmdAnswer.Name = "cmdAnswer"
        Me.cmdAnswer.Size = New System.Drawing.Size(72, 20)
        Me.cmdAnswer.TabIndex = 13
        Me.cmdAnswer.Text = "Answer"
        '
        'cmdDrop
        '
        Me.cmdDrop.Location = New System.Drawing.Point(416, 88)
        Me.cmdDrop.Name = "cmdDrop"
        Me.cmdDrop.Size = New System.Drawing.Size(72, 20)
        Me.cmdDrop.TabIndex = 12
        Me.cmdDrop.Text = "Drop"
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
        Me.txtResults.Location = New System.Drawing.Point(16, 248)
        Me.txtResults.Multiline = True
        Me.txtResults.Name = "txtResults"
        Me.txtResults.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtResults.Size = New System.Drawing.Size(504, 144)
        Me.txtResults.TabIndex = 6
        Me.txtResults.Text = ""
        '
        'lblResults
        '
        Me.lblResults.Location = New System.Drawing.Point(16, 232)
        Me.lblResults.Name = "lblResults"
        Me.lblResults.Size = New System.Drawing.Size(64, 16)
        Me.lblResults.TabIndex = 5
        Me.lblResults.Text = "Results:"
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(536, 406)
        Me.Controls.Add(Me.txtResults)
        Me.Controls.Add(Me.lblResults)
        Me.Controls.Add(Me.fraTAPI)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.Text = "TAPI Modem ActiveX - NET General Sample 1.0"
        Me.fraTAPI.ResumeLayout(False)
        CType(Me.AxcCallerID1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
