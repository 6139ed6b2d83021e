<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetUp
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetUp))
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.lblSWversion = New System.Windows.Forms.Label
        Me.tbpDebug = New System.Windows.Forms.TabPage
        Me.btnUpdateScale = New System.Windows.Forms.Button
        Me.btnTestServer = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtApplicationWindows = New System.Windows.Forms.TextBox
        Me.txtDebugLogPath = New System.Windows.Forms.TextBox
        Me.cbMessaging = New System.Windows.Forms.CheckBox
        Me.cbEnableLog = New System.Windows.Forms.CheckBox
        Me.btnTestCom = New System.Windows.Forms.Button
        Me.lblDebugLogPath = New System.Windows.Forms.Label
        Me.btnDebugLogPath = New System.Windows.Forms.Button
        Me.ckbDebug = New System.Windows.Forms.CheckBox
        Me.tbpFrequency = New System.Windows.Forms.TabPage
        Me.gbFreq = New System.Windows.Forms.GroupBox
        Me.btnUpdateSWMx = New System.Windows.Forms.Button
        Me.nudFreqOffset = New System.Windows.Forms.NumericUpDown
        Me.nudFreqAdjust = New System.Windows.Forms.NumericUpDown
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.cbFreq = New System.Windows.Forms.CheckBox
        Me.tbpDataLog = New System.Windows.Forms.TabPage
        Me.Label4 = New System.Windows.Forms.Label
        Me.nudDataLogTime = New System.Windows.Forms.NumericUpDown
        Me.cbDataLogClearFile = New System.Windows.Forms.CheckBox
        Me.cbDataLogPwrZero = New System.Windows.Forms.CheckBox
        Me.lblDataLogPath = New System.Windows.Forms.Label
        Me.txtDataLogPath = New System.Windows.Forms.TextBox
        Me.btnDataLogPath = New System.Windows.Forms.Button
        Me.tbpChannel2 = New System.Windows.Forms.TabPage
        Me.tbpChannel1 = New System.Windows.Forms.TabPage
        Me.tbpGeneral = New System.Windows.Forms.TabPage
        Me.cbExit = New System.Windows.Forms.CheckBox
        Me.cbOnAirBlink = New System.Windows.Forms.CheckBox
        Me.nudDelayOnAir = New System.Windows.Forms.NumericUpDown
        Me.Label11 = New System.Windows.Forms.Label
        Me.cbOnAir = New System.Windows.Forms.CheckBox
        Me.btnSwrUserPgm = New System.Windows.Forms.Button
        Me.tbSwrUserPgm = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.cbAlarmMode = New System.Windows.Forms.ComboBox
        Me.nudAlarmDelay = New System.Windows.Forms.NumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.cbOnTop = New System.Windows.Forms.CheckBox
        Me.cbMinimize = New System.Windows.Forms.CheckBox
        Me.gbBridgeParameters = New System.Windows.Forms.GroupBox
        Me.nudScaleDelay = New System.Windows.Forms.NumericUpDown
        Me.nudnFwdMin = New System.Windows.Forms.NumericUpDown
        Me.Label9 = New System.Windows.Forms.Label
        Me.nudDelay2 = New System.Windows.Forms.NumericUpDown
        Me.nudDelay1 = New System.Windows.Forms.NumericUpDown
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnPresetSlow = New System.Windows.Forms.Button
        Me.btnPresetMedium = New System.Windows.Forms.Button
        Me.btnPresetFast = New System.Windows.Forms.Button
        Me.tbpSetUp = New System.Windows.Forms.TabControl
        Me.tbpAdvanced = New System.Windows.Forms.TabPage
        Me.btnChAScaleAdjust = New System.Windows.Forms.Button
        Me.lblChAScaleAdjust = New System.Windows.Forms.Label
        Me.nudChAScaleAdjust = New System.Windows.Forms.NumericUpDown
        Me.btnDefault = New System.Windows.Forms.Button
        Me.PanelSetUpChannel0 = New PanelSetUpChannel
        Me.PanelSetUpChannel1 = New PanelSetUpChannel
        Me.tbpDebug.SuspendLayout()
        Me.tbpFrequency.SuspendLayout()
        Me.gbFreq.SuspendLayout()
        CType(Me.nudFreqOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFreqAdjust, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpDataLog.SuspendLayout()
        CType(Me.nudDataLogTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpChannel2.SuspendLayout()
        Me.tbpChannel1.SuspendLayout()
        Me.tbpGeneral.SuspendLayout()
        CType(Me.nudDelayOnAir, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAlarmDelay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBridgeParameters.SuspendLayout()
        CType(Me.nudScaleDelay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudnFwdMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDelay2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDelay1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpSetUp.SuspendLayout()
        Me.tbpAdvanced.SuspendLayout()
        CType(Me.nudChAScaleAdjust, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(371, 346)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(77, 27)
        Me.btnExit.TabIndex = 1
        Me.btnExit.Text = "Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(288, 346)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(77, 27)
        Me.btnSave.TabIndex = 2
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'lblSWversion
        '
        Me.lblSWversion.AutoSize = True
        Me.lblSWversion.Location = New System.Drawing.Point(22, 355)
        Me.lblSWversion.Name = "lblSWversion"
        Me.lblSWversion.Size = New System.Drawing.Size(49, 13)
        Me.lblSWversion.TabIndex = 3
        Me.lblSWversion.Text = "SW / FW"
        '
        'tbpDebug
        '
        Me.tbpDebug.Controls.Add(Me.btnUpdateScale)
        Me.tbpDebug.Controls.Add(Me.btnTestServer)
        Me.tbpDebug.Controls.Add(Me.Label10)
        Me.tbpDebug.Controls.Add(Me.txtApplicationWindows)
        Me.tbpDebug.Controls.Add(Me.txtDebugLogPath)
        Me.tbpDebug.Controls.Add(Me.cbMessaging)
        Me.tbpDebug.Controls.Add(Me.cbEnableLog)
        Me.tbpDebug.Controls.Add(Me.btnTestCom)
        Me.tbpDebug.Controls.Add(Me.lblDebugLogPath)
        Me.tbpDebug.Controls.Add(Me.btnDebugLogPath)
        Me.tbpDebug.Controls.Add(Me.ckbDebug)
        Me.tbpDebug.Location = New System.Drawing.Point(4, 22)
        Me.tbpDebug.Name = "tbpDebug"
        Me.tbpDebug.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpDebug.Size = New System.Drawing.Size(435, 310)
        Me.tbpDebug.TabIndex = 5
        Me.tbpDebug.Text = "Debug"
        Me.tbpDebug.UseVisualStyleBackColor = True
        '
        'btnUpdateScale
        '
        Me.btnUpdateScale.Location = New System.Drawing.Point(230, 60)
        Me.btnUpdateScale.Name = "btnUpdateScale"
        Me.btnUpdateScale.Size = New System.Drawing.Size(151, 24)
        Me.btnUpdateScale.TabIndex = 17
        Me.btnUpdateScale.Text = "Update Scale"
        Me.btnUpdateScale.UseVisualStyleBackColor = True
        '
        'btnTestServer
        '
        Me.btnTestServer.Location = New System.Drawing.Point(132, 271)
        Me.btnTestServer.Name = "btnTestServer"
        Me.btnTestServer.Size = New System.Drawing.Size(94, 23)
        Me.btnTestServer.TabIndex = 14
        Me.btnTestServer.Text = "Test UDP Server"
        Me.btnTestServer.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(19, 163)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(125, 13)
        Me.Label10.TabIndex = 13
        Me.Label10.Text = "Application Window Text"
        '
        'txtApplicationWindows
        '
        Me.txtApplicationWindows.Location = New System.Drawing.Point(22, 182)
        Me.txtApplicationWindows.Name = "txtApplicationWindows"
        Me.txtApplicationWindows.Size = New System.Drawing.Size(371, 21)
        Me.txtApplicationWindows.TabIndex = 12
        Me.txtApplicationWindows.Text = "SWM ReceiveMsg"
        '
        'txtDebugLogPath
        '
        Me.txtDebugLogPath.Enabled = False
        Me.txtDebugLogPath.Location = New System.Drawing.Point(22, 104)
        Me.txtDebugLogPath.Name = "txtDebugLogPath"
        Me.txtDebugLogPath.Size = New System.Drawing.Size(369, 21)
        Me.txtDebugLogPath.TabIndex = 6
        '
        'cbMessaging
        '
        Me.cbMessaging.AutoSize = True
        Me.cbMessaging.Location = New System.Drawing.Point(22, 143)
        Me.cbMessaging.Name = "cbMessaging"
        Me.cbMessaging.Size = New System.Drawing.Size(140, 17)
        Me.cbMessaging.TabIndex = 11
        Me.cbMessaging.Text = "Enable Messaging Mode"
        Me.cbMessaging.UseVisualStyleBackColor = True
        '
        'cbEnableLog
        '
        Me.cbEnableLog.AutoSize = True
        Me.cbEnableLog.Location = New System.Drawing.Point(22, 67)
        Me.cbEnableLog.Name = "cbEnableLog"
        Me.cbEnableLog.Size = New System.Drawing.Size(112, 17)
        Me.cbEnableLog.TabIndex = 10
        Me.cbEnableLog.Text = "Enable Debug Log"
        Me.cbEnableLog.UseVisualStyleBackColor = True
        '
        'btnTestCom
        '
        Me.btnTestCom.Location = New System.Drawing.Point(22, 271)
        Me.btnTestCom.Name = "btnTestCom"
        Me.btnTestCom.Size = New System.Drawing.Size(94, 23)
        Me.btnTestCom.TabIndex = 9
        Me.btnTestCom.Text = "Test Command"
        Me.btnTestCom.UseVisualStyleBackColor = True
        '
        'lblDebugLogPath
        '
        Me.lblDebugLogPath.AutoSize = True
        Me.lblDebugLogPath.Location = New System.Drawing.Point(19, 88)
        Me.lblDebugLogPath.Name = "lblDebugLogPath"
        Me.lblDebugLogPath.Size = New System.Drawing.Size(152, 13)
        Me.lblDebugLogPath.TabIndex = 7
        Me.lblDebugLogPath.Text = "[SwrMeterDebug.log] file path"
        '
        'btnDebugLogPath
        '
        Me.btnDebugLogPath.Location = New System.Drawing.Point(397, 103)
        Me.btnDebugLogPath.Name = "btnDebugLogPath"
        Me.btnDebugLogPath.Size = New System.Drawing.Size(28, 21)
        Me.btnDebugLogPath.TabIndex = 5
        Me.btnDebugLogPath.Text = "..."
        Me.btnDebugLogPath.UseVisualStyleBackColor = True
        '
        'ckbDebug
        '
        Me.ckbDebug.AutoSize = True
        Me.ckbDebug.Location = New System.Drawing.Point(22, 33)
        Me.ckbDebug.Name = "ckbDebug"
        Me.ckbDebug.Size = New System.Drawing.Size(86, 17)
        Me.ckbDebug.TabIndex = 4
        Me.ckbDebug.Text = "Debug Mode"
        Me.ckbDebug.UseVisualStyleBackColor = True
        '
        'tbpFrequency
        '
        Me.tbpFrequency.Controls.Add(Me.gbFreq)
        Me.tbpFrequency.Controls.Add(Me.cbFreq)
        Me.tbpFrequency.Location = New System.Drawing.Point(4, 22)
        Me.tbpFrequency.Name = "tbpFrequency"
        Me.tbpFrequency.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpFrequency.Size = New System.Drawing.Size(435, 310)
        Me.tbpFrequency.TabIndex = 10
        Me.tbpFrequency.Text = "Frequency"
        Me.tbpFrequency.UseVisualStyleBackColor = True
        '
        'gbFreq
        '
        Me.gbFreq.Controls.Add(Me.btnUpdateSWMx)
        Me.gbFreq.Controls.Add(Me.nudFreqOffset)
        Me.gbFreq.Controls.Add(Me.nudFreqAdjust)
        Me.gbFreq.Controls.Add(Me.Label13)
        Me.gbFreq.Controls.Add(Me.Label12)
        Me.gbFreq.Location = New System.Drawing.Point(28, 84)
        Me.gbFreq.Name = "gbFreq"
        Me.gbFreq.Size = New System.Drawing.Size(368, 95)
        Me.gbFreq.TabIndex = 0
        Me.gbFreq.TabStop = False
        Me.gbFreq.Text = "Counter  [ Channel A ]"
        '
        'btnUpdateSWMx
        '
        Me.btnUpdateSWMx.Location = New System.Drawing.Point(251, 51)
        Me.btnUpdateSWMx.Name = "btnUpdateSWMx"
        Me.btnUpdateSWMx.Size = New System.Drawing.Size(90, 25)
        Me.btnUpdateSWMx.TabIndex = 5
        Me.btnUpdateSWMx.Text = "Update SWM"
        Me.btnUpdateSWMx.UseVisualStyleBackColor = True
        '
        'nudFreqOffset
        '
        Me.nudFreqOffset.Increment = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudFreqOffset.Location = New System.Drawing.Point(129, 53)
        Me.nudFreqOffset.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudFreqOffset.Minimum = New Decimal(New Integer() {1000000, 0, 0, -2147483648})
        Me.nudFreqOffset.Name = "nudFreqOffset"
        Me.nudFreqOffset.Size = New System.Drawing.Size(82, 21)
        Me.nudFreqOffset.TabIndex = 3
        Me.nudFreqOffset.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudFreqOffset.ThousandsSeparator = True
        '
        'nudFreqAdjust
        '
        Me.nudFreqAdjust.Location = New System.Drawing.Point(129, 20)
        Me.nudFreqAdjust.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudFreqAdjust.Name = "nudFreqAdjust"
        Me.nudFreqAdjust.Size = New System.Drawing.Size(82, 21)
        Me.nudFreqAdjust.TabIndex = 2
        Me.nudFreqAdjust.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(9, 57)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(115, 13)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "Frequency Offset (Hz)"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(32, 24)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(92, 13)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Frequency Adjust"
        '
        'cbFreq
        '
        Me.cbFreq.AutoSize = True
        Me.cbFreq.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbFreq.Location = New System.Drawing.Point(28, 42)
        Me.cbFreq.Name = "cbFreq"
        Me.cbFreq.Size = New System.Drawing.Size(106, 17)
        Me.cbFreq.TabIndex = 4
        Me.cbFreq.Text = "Show Frequency"
        Me.cbFreq.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbFreq.UseVisualStyleBackColor = True
        '
        'tbpDataLog
        '
        Me.tbpDataLog.Controls.Add(Me.Label4)
        Me.tbpDataLog.Controls.Add(Me.nudDataLogTime)
        Me.tbpDataLog.Controls.Add(Me.cbDataLogClearFile)
        Me.tbpDataLog.Controls.Add(Me.cbDataLogPwrZero)
        Me.tbpDataLog.Controls.Add(Me.lblDataLogPath)
        Me.tbpDataLog.Controls.Add(Me.txtDataLogPath)
        Me.tbpDataLog.Controls.Add(Me.btnDataLogPath)
        Me.tbpDataLog.Location = New System.Drawing.Point(4, 22)
        Me.tbpDataLog.Name = "tbpDataLog"
        Me.tbpDataLog.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpDataLog.Size = New System.Drawing.Size(435, 310)
        Me.tbpDataLog.TabIndex = 0
        Me.tbpDataLog.Text = "Data Log"
        Me.tbpDataLog.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(41, 172)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(93, 13)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Read Time (mSec)"
        '
        'nudDataLogTime
        '
        Me.nudDataLogTime.Location = New System.Drawing.Point(140, 170)
        Me.nudDataLogTime.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudDataLogTime.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudDataLogTime.Name = "nudDataLogTime"
        Me.nudDataLogTime.Size = New System.Drawing.Size(48, 21)
        Me.nudDataLogTime.TabIndex = 13
        Me.nudDataLogTime.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'cbDataLogClearFile
        '
        Me.cbDataLogClearFile.AutoSize = True
        Me.cbDataLogClearFile.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbDataLogClearFile.Location = New System.Drawing.Point(67, 98)
        Me.cbDataLogClearFile.Name = "cbDataLogClearFile"
        Me.cbDataLogClearFile.Size = New System.Drawing.Size(90, 17)
        Me.cbDataLogClearFile.TabIndex = 12
        Me.cbDataLogClearFile.Text = "Clear Log File"
        Me.cbDataLogClearFile.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbDataLogClearFile.UseVisualStyleBackColor = True
        '
        'cbDataLogPwrZero
        '
        Me.cbDataLogPwrZero.AutoSize = True
        Me.cbDataLogPwrZero.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbDataLogPwrZero.Location = New System.Drawing.Point(60, 132)
        Me.cbDataLogPwrZero.Name = "cbDataLogPwrZero"
        Me.cbDataLogPwrZero.Size = New System.Drawing.Size(97, 17)
        Me.cbDataLogPwrZero.TabIndex = 11
        Me.cbDataLogPwrZero.Text = "No Zero Power"
        Me.cbDataLogPwrZero.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbDataLogPwrZero.UseVisualStyleBackColor = True
        '
        'lblDataLogPath
        '
        Me.lblDataLogPath.AutoSize = True
        Me.lblDataLogPath.Location = New System.Drawing.Point(57, 32)
        Me.lblDataLogPath.Name = "lblDataLogPath"
        Me.lblDataLogPath.Size = New System.Drawing.Size(121, 13)
        Me.lblDataLogPath.TabIndex = 10
        Me.lblDataLogPath.Text = "[SwrMeter.log] file path"
        '
        'txtDataLogPath
        '
        Me.txtDataLogPath.Enabled = False
        Me.txtDataLogPath.Location = New System.Drawing.Point(60, 48)
        Me.txtDataLogPath.Name = "txtDataLogPath"
        Me.txtDataLogPath.Size = New System.Drawing.Size(336, 21)
        Me.txtDataLogPath.TabIndex = 9
        '
        'btnDataLogPath
        '
        Me.btnDataLogPath.Location = New System.Drawing.Point(26, 47)
        Me.btnDataLogPath.Name = "btnDataLogPath"
        Me.btnDataLogPath.Size = New System.Drawing.Size(28, 21)
        Me.btnDataLogPath.TabIndex = 8
        Me.btnDataLogPath.Text = "..."
        Me.btnDataLogPath.UseVisualStyleBackColor = True
        '
        'tbpChannel2
        '
        Me.tbpChannel2.Controls.Add(Me.PanelSetUpChannel1)
        Me.tbpChannel2.Location = New System.Drawing.Point(4, 22)
        Me.tbpChannel2.Name = "tbpChannel2"
        Me.tbpChannel2.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpChannel2.Size = New System.Drawing.Size(435, 310)
        Me.tbpChannel2.TabIndex = 8
        Me.tbpChannel2.Text = "Channel B"
        Me.tbpChannel2.UseVisualStyleBackColor = True
        '
        'tbpChannel1
        '
        Me.tbpChannel1.Controls.Add(Me.PanelSetUpChannel0)
        Me.tbpChannel1.Location = New System.Drawing.Point(4, 22)
        Me.tbpChannel1.Name = "tbpChannel1"
        Me.tbpChannel1.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpChannel1.Size = New System.Drawing.Size(435, 310)
        Me.tbpChannel1.TabIndex = 6
        Me.tbpChannel1.Text = "Channel A"
        Me.tbpChannel1.UseVisualStyleBackColor = True
        '
        'tbpGeneral
        '
        Me.tbpGeneral.Controls.Add(Me.cbExit)
        Me.tbpGeneral.Controls.Add(Me.cbOnAirBlink)
        Me.tbpGeneral.Controls.Add(Me.nudDelayOnAir)
        Me.tbpGeneral.Controls.Add(Me.Label11)
        Me.tbpGeneral.Controls.Add(Me.cbOnAir)
        Me.tbpGeneral.Controls.Add(Me.btnSwrUserPgm)
        Me.tbpGeneral.Controls.Add(Me.tbSwrUserPgm)
        Me.tbpGeneral.Controls.Add(Me.Label8)
        Me.tbpGeneral.Controls.Add(Me.Label6)
        Me.tbpGeneral.Controls.Add(Me.cbAlarmMode)
        Me.tbpGeneral.Controls.Add(Me.nudAlarmDelay)
        Me.tbpGeneral.Controls.Add(Me.Label5)
        Me.tbpGeneral.Controls.Add(Me.cbOnTop)
        Me.tbpGeneral.Controls.Add(Me.cbMinimize)
        Me.tbpGeneral.Controls.Add(Me.gbBridgeParameters)
        Me.tbpGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tbpGeneral.Name = "tbpGeneral"
        Me.tbpGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpGeneral.Size = New System.Drawing.Size(435, 310)
        Me.tbpGeneral.TabIndex = 7
        Me.tbpGeneral.Text = "General"
        Me.tbpGeneral.UseVisualStyleBackColor = True
        '
        'cbExit
        '
        Me.cbExit.AutoSize = True
        Me.cbExit.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbExit.Location = New System.Drawing.Point(28, 254)
        Me.cbExit.Name = "cbExit"
        Me.cbExit.Size = New System.Drawing.Size(112, 17)
        Me.cbExit.TabIndex = 23
        Me.cbExit.Text = "Switch Off on Exit"
        Me.cbExit.UseVisualStyleBackColor = True
        Me.cbExit.Visible = False
        '
        'cbOnAirBlink
        '
        Me.cbOnAirBlink.AutoSize = True
        Me.cbOnAirBlink.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbOnAirBlink.Location = New System.Drawing.Point(305, 231)
        Me.cbOnAirBlink.Name = "cbOnAirBlink"
        Me.cbOnAirBlink.Size = New System.Drawing.Size(82, 17)
        Me.cbOnAirBlink.TabIndex = 22
        Me.cbOnAirBlink.Text = "Enable blink"
        Me.cbOnAirBlink.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbOnAirBlink.UseVisualStyleBackColor = True
        '
        'nudDelayOnAir
        '
        Me.nudDelayOnAir.DecimalPlaces = 1
        Me.nudDelayOnAir.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudDelayOnAir.Location = New System.Drawing.Point(232, 229)
        Me.nudDelayOnAir.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudDelayOnAir.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudDelayOnAir.Name = "nudDelayOnAir"
        Me.nudDelayOnAir.Size = New System.Drawing.Size(56, 21)
        Me.nudDelayOnAir.TabIndex = 21
        Me.nudDelayOnAir.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudDelayOnAir.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(164, 233)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(62, 13)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Delay (Sec)"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbOnAir
        '
        Me.cbOnAir.AutoSize = True
        Me.cbOnAir.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbOnAir.Location = New System.Drawing.Point(44, 231)
        Me.cbOnAir.Name = "cbOnAir"
        Me.cbOnAir.Size = New System.Drawing.Size(96, 17)
        Me.cbOnAir.TabIndex = 19
        Me.cbOnAir.Text = "OnAir Warning"
        Me.cbOnAir.UseVisualStyleBackColor = True
        '
        'btnSwrUserPgm
        '
        Me.btnSwrUserPgm.Location = New System.Drawing.Point(393, 204)
        Me.btnSwrUserPgm.Name = "btnSwrUserPgm"
        Me.btnSwrUserPgm.Size = New System.Drawing.Size(29, 21)
        Me.btnSwrUserPgm.TabIndex = 18
        Me.btnSwrUserPgm.Text = "..."
        Me.btnSwrUserPgm.UseVisualStyleBackColor = True
        '
        'tbSwrUserPgm
        '
        Me.tbSwrUserPgm.Location = New System.Drawing.Point(131, 204)
        Me.tbSwrUserPgm.Name = "tbSwrUserPgm"
        Me.tbSwrUserPgm.Size = New System.Drawing.Size(256, 21)
        Me.tbSwrUserPgm.TabIndex = 17
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(43, 207)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(82, 13)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Program to Run"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(203, 181)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(33, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Mode"
        '
        'cbAlarmMode
        '
        Me.cbAlarmMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAlarmMode.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbAlarmMode.FormattingEnabled = True
        Me.cbAlarmMode.Items.AddRange(New Object() {"None", "One Time System Message ", "Repetitive System Message", "Run One Time the Program", "Repetitive Run the Program"})
        Me.cbAlarmMode.Location = New System.Drawing.Point(242, 177)
        Me.cbAlarmMode.Name = "cbAlarmMode"
        Me.cbAlarmMode.Size = New System.Drawing.Size(180, 21)
        Me.cbAlarmMode.TabIndex = 14
        '
        'nudAlarmDelay
        '
        Me.nudAlarmDelay.DecimalPlaces = 1
        Me.nudAlarmDelay.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.nudAlarmDelay.Location = New System.Drawing.Point(131, 177)
        Me.nudAlarmDelay.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.nudAlarmDelay.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudAlarmDelay.Name = "nudAlarmDelay"
        Me.nudAlarmDelay.Size = New System.Drawing.Size(56, 21)
        Me.nudAlarmDelay.TabIndex = 13
        Me.nudAlarmDelay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudAlarmDelay.ThousandsSeparator = True
        Me.nudAlarmDelay.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 181)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(118, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "SWR Alarm Delay (Sec)"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbOnTop
        '
        Me.cbOnTop.AutoSize = True
        Me.cbOnTop.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbOnTop.Location = New System.Drawing.Point(153, 277)
        Me.cbOnTop.Name = "cbOnTop"
        Me.cbOnTop.Size = New System.Drawing.Size(59, 17)
        Me.cbOnTop.TabIndex = 11
        Me.cbOnTop.Text = "on Top"
        Me.cbOnTop.UseVisualStyleBackColor = True
        '
        'cbMinimize
        '
        Me.cbMinimize.AutoSize = True
        Me.cbMinimize.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbMinimize.Location = New System.Drawing.Point(35, 277)
        Me.cbMinimize.Name = "cbMinimize"
        Me.cbMinimize.Size = New System.Drawing.Size(105, 17)
        Me.cbMinimize.TabIndex = 10
        Me.cbMinimize.Text = "Minimize at Start"
        Me.cbMinimize.UseVisualStyleBackColor = True
        '
        'gbBridgeParameters
        '
        Me.gbBridgeParameters.Controls.Add(Me.nudScaleDelay)
        Me.gbBridgeParameters.Controls.Add(Me.nudnFwdMin)
        Me.gbBridgeParameters.Controls.Add(Me.Label9)
        Me.gbBridgeParameters.Controls.Add(Me.nudDelay2)
        Me.gbBridgeParameters.Controls.Add(Me.nudDelay1)
        Me.gbBridgeParameters.Controls.Add(Me.Label3)
        Me.gbBridgeParameters.Controls.Add(Me.Label2)
        Me.gbBridgeParameters.Controls.Add(Me.Label1)
        Me.gbBridgeParameters.Controls.Add(Me.btnPresetSlow)
        Me.gbBridgeParameters.Controls.Add(Me.btnPresetMedium)
        Me.gbBridgeParameters.Controls.Add(Me.btnPresetFast)
        Me.gbBridgeParameters.Location = New System.Drawing.Point(16, 15)
        Me.gbBridgeParameters.Name = "gbBridgeParameters"
        Me.gbBridgeParameters.Size = New System.Drawing.Size(403, 147)
        Me.gbBridgeParameters.TabIndex = 6
        Me.gbBridgeParameters.TabStop = False
        Me.gbBridgeParameters.Text = "SWM unit Parameters"
        '
        'nudScaleDelay
        '
        Me.nudScaleDelay.Location = New System.Drawing.Point(178, 112)
        Me.nudScaleDelay.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nudScaleDelay.Name = "nudScaleDelay"
        Me.nudScaleDelay.Size = New System.Drawing.Size(56, 21)
        Me.nudScaleDelay.TabIndex = 20
        Me.nudScaleDelay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudScaleDelay.Value = New Decimal(New Integer() {32, 0, 0, 0})
        '
        'nudnFwdMin
        '
        Me.nudnFwdMin.Location = New System.Drawing.Point(179, 81)
        Me.nudnFwdMin.Maximum = New Decimal(New Integer() {1023, 0, 0, 0})
        Me.nudnFwdMin.Name = "nudnFwdMin"
        Me.nudnFwdMin.Size = New System.Drawing.Size(54, 21)
        Me.nudnFwdMin.TabIndex = 5
        Me.nudnFwdMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(39, 112)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(84, 13)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "AutoScale delay"
        '
        'nudDelay2
        '
        Me.nudDelay2.Location = New System.Drawing.Point(179, 50)
        Me.nudDelay2.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudDelay2.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nudDelay2.Name = "nudDelay2"
        Me.nudDelay2.Size = New System.Drawing.Size(54, 21)
        Me.nudDelay2.TabIndex = 4
        Me.nudDelay2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudDelay2.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'nudDelay1
        '
        Me.nudDelay1.Location = New System.Drawing.Point(179, 19)
        Me.nudDelay1.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudDelay1.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nudDelay1.Name = "nudDelay1"
        Me.nudDelay1.Size = New System.Drawing.Size(54, 21)
        Me.nudDelay1.TabIndex = 3
        Me.nudDelay1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudDelay1.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 81)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(142, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Min Pwr Read (nr of sample)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(-1, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(131, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Peak Pwr Refreshing Time"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Pwr Refreshing Time"
        '
        'btnPresetSlow
        '
        Me.btnPresetSlow.Location = New System.Drawing.Point(263, 73)
        Me.btnPresetSlow.Name = "btnPresetSlow"
        Me.btnPresetSlow.Size = New System.Drawing.Size(66, 23)
        Me.btnPresetSlow.TabIndex = 9
        Me.btnPresetSlow.Text = "slow"
        Me.btnPresetSlow.UseVisualStyleBackColor = True
        '
        'btnPresetMedium
        '
        Me.btnPresetMedium.Location = New System.Drawing.Point(263, 45)
        Me.btnPresetMedium.Name = "btnPresetMedium"
        Me.btnPresetMedium.Size = New System.Drawing.Size(66, 23)
        Me.btnPresetMedium.TabIndex = 8
        Me.btnPresetMedium.Text = "medium"
        Me.btnPresetMedium.UseVisualStyleBackColor = True
        '
        'btnPresetFast
        '
        Me.btnPresetFast.Location = New System.Drawing.Point(263, 17)
        Me.btnPresetFast.Name = "btnPresetFast"
        Me.btnPresetFast.Size = New System.Drawing.Size(66, 23)
        Me.btnPresetFast.TabIndex = 7
        Me.btnPresetFast.Text = "fast"
        Me.btnPresetFast.UseVisualStyleBackColor = True
        '
        'tbpSetUp
        '
        Me.tbpSetUp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tbpSetUp.Controls.Add(Me.tbpGeneral)
        Me.tbpSetUp.Controls.Add(Me.tbpChannel1)
        Me.tbpSetUp.Controls.Add(Me.tbpChannel2)
        Me.tbpSetUp.Controls.Add(Me.tbpDataLog)
        Me.tbpSetUp.Controls.Add(Me.tbpFrequency)
        Me.tbpSetUp.Controls.Add(Me.tbpAdvanced)
        Me.tbpSetUp.Controls.Add(Me.tbpDebug)
        Me.tbpSetUp.Location = New System.Drawing.Point(5, 4)
        Me.tbpSetUp.Name = "tbpSetUp"
        Me.tbpSetUp.SelectedIndex = 0
        Me.tbpSetUp.Size = New System.Drawing.Size(443, 336)
        Me.tbpSetUp.TabIndex = 0
        '
        'tbpAdvanced
        '
        Me.tbpAdvanced.Controls.Add(Me.btnChAScaleAdjust)
        Me.tbpAdvanced.Controls.Add(Me.lblChAScaleAdjust)
        Me.tbpAdvanced.Controls.Add(Me.nudChAScaleAdjust)
        Me.tbpAdvanced.Controls.Add(Me.btnDefault)
        Me.tbpAdvanced.Location = New System.Drawing.Point(4, 22)
        Me.tbpAdvanced.Name = "tbpAdvanced"
        Me.tbpAdvanced.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpAdvanced.Size = New System.Drawing.Size(435, 310)
        Me.tbpAdvanced.TabIndex = 11
        Me.tbpAdvanced.Text = "Advanced"
        Me.tbpAdvanced.UseVisualStyleBackColor = True
        '
        'btnChAScaleAdjust
        '
        Me.btnChAScaleAdjust.Location = New System.Drawing.Point(208, 44)
        Me.btnChAScaleAdjust.Name = "btnChAScaleAdjust"
        Me.btnChAScaleAdjust.Size = New System.Drawing.Size(120, 25)
        Me.btnChAScaleAdjust.TabIndex = 19
        Me.btnChAScaleAdjust.Text = "Update Scale ChA"
        Me.btnChAScaleAdjust.UseVisualStyleBackColor = True
        '
        'lblChAScaleAdjust
        '
        Me.lblChAScaleAdjust.AutoSize = True
        Me.lblChAScaleAdjust.Location = New System.Drawing.Point(37, 50)
        Me.lblChAScaleAdjust.Name = "lblChAScaleAdjust"
        Me.lblChAScaleAdjust.Size = New System.Drawing.Size(89, 13)
        Me.lblChAScaleAdjust.TabIndex = 18
        Me.lblChAScaleAdjust.Text = "ChA Scale Adjust"
        '
        'nudChAScaleAdjust
        '
        Me.nudChAScaleAdjust.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudChAScaleAdjust.Location = New System.Drawing.Point(132, 48)
        Me.nudChAScaleAdjust.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.nudChAScaleAdjust.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudChAScaleAdjust.Name = "nudChAScaleAdjust"
        Me.nudChAScaleAdjust.Size = New System.Drawing.Size(59, 21)
        Me.nudChAScaleAdjust.TabIndex = 17
        Me.nudChAScaleAdjust.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudChAScaleAdjust.Value = New Decimal(New Integer() {1000, 0, 0, 0})
        '
        'btnDefault
        '
        Me.btnDefault.Location = New System.Drawing.Point(32, 239)
        Me.btnDefault.Name = "btnDefault"
        Me.btnDefault.Size = New System.Drawing.Size(94, 23)
        Me.btnDefault.TabIndex = 9
        Me.btnDefault.Text = "Factory Default"
        Me.btnDefault.UseVisualStyleBackColor = True
        '
        'PanelSetUpChannel0
        '
        Me.PanelSetUpChannel0.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelSetUpChannel0.Location = New System.Drawing.Point(6, 6)
        Me.PanelSetUpChannel0.Name = "PanelSetUpChannel0"
        Me.PanelSetUpChannel0.Size = New System.Drawing.Size(423, 301)
        Me.PanelSetUpChannel0.TabIndex = 0
        Me.PanelSetUpChannel0.Text = "Form1"
        '
        'PanelSetUpChannel1
        '
        Me.PanelSetUpChannel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelSetUpChannel1.Location = New System.Drawing.Point(6, 6)
        Me.PanelSetUpChannel1.Name = "PanelSetUpChannel1"
        Me.PanelSetUpChannel1.Size = New System.Drawing.Size(423, 293)
        Me.PanelSetUpChannel1.TabIndex = 0
        Me.PanelSetUpChannel1.Text = "Form1"
        '
        'frmSetUp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(452, 377)
        Me.Controls.Add(Me.lblSWversion)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.tbpSetUp)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSetUp"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SetUp"
        Me.TopMost = True
        Me.tbpDebug.ResumeLayout(False)
        Me.tbpDebug.PerformLayout()
        Me.tbpFrequency.ResumeLayout(False)
        Me.tbpFrequency.PerformLayout()
        Me.gbFreq.ResumeLayout(False)
        Me.gbFreq.PerformLayout()
        CType(Me.nudFreqOffset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFreqAdjust, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpDataLog.ResumeLayout(False)
        Me.tbpDataLog.PerformLayout()
        CType(Me.nudDataLogTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpChannel2.ResumeLayout(False)
        Me.tbpChannel1.ResumeLayout(False)
        Me.tbpGeneral.ResumeLayout(False)
        Me.tbpGeneral.PerformLayout()
        CType(Me.nudDelayOnAir, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAlarmDelay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBridgeParameters.ResumeLayout(False)
        Me.gbBridgeParameters.PerformLayout()
        CType(Me.nudScaleDelay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudnFwdMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDelay2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDelay1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpSetUp.ResumeLayout(False)
        Me.tbpAdvanced.ResumeLayout(False)
        Me.tbpAdvanced.PerformLayout()
        CType(Me.nudChAScaleAdjust, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents RadioButtonArrayProvider1 As RadioButtonArrayProvider
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblSWversion As System.Windows.Forms.Label
    Friend WithEvents tbpDebug As System.Windows.Forms.TabPage
    Friend WithEvents btnTestServer As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtApplicationWindows As System.Windows.Forms.TextBox
    Friend WithEvents txtDebugLogPath As System.Windows.Forms.TextBox
    Friend WithEvents cbMessaging As System.Windows.Forms.CheckBox
    Friend WithEvents cbEnableLog As System.Windows.Forms.CheckBox
    Friend WithEvents btnTestCom As System.Windows.Forms.Button
    Friend WithEvents lblDebugLogPath As System.Windows.Forms.Label
    Friend WithEvents btnDebugLogPath As System.Windows.Forms.Button
    Friend WithEvents ckbDebug As System.Windows.Forms.CheckBox
    Friend WithEvents tbpFrequency As System.Windows.Forms.TabPage
    Friend WithEvents gbFreq As System.Windows.Forms.GroupBox
    Friend WithEvents btnUpdateSWMx As System.Windows.Forms.Button
    Friend WithEvents cbFreq As System.Windows.Forms.CheckBox
    Friend WithEvents nudFreqOffset As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudFreqAdjust As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents tbpDataLog As System.Windows.Forms.TabPage
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents nudDataLogTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents cbDataLogClearFile As System.Windows.Forms.CheckBox
    Friend WithEvents cbDataLogPwrZero As System.Windows.Forms.CheckBox
    Friend WithEvents lblDataLogPath As System.Windows.Forms.Label
    Friend WithEvents txtDataLogPath As System.Windows.Forms.TextBox
    Friend WithEvents btnDataLogPath As System.Windows.Forms.Button
    Friend WithEvents tbpChannel2 As System.Windows.Forms.TabPage
    Friend WithEvents PanelSetUpChannel1 As PanelSetUpChannel
    Friend WithEvents tbpChannel1 As System.Windows.Forms.TabPage
    Friend WithEvents PanelSetUpChannel0 As PanelSetUpChannel
    Friend WithEvents tbpGeneral As System.Windows.Forms.TabPage
    Friend WithEvents cbExit As System.Windows.Forms.CheckBox
    Friend WithEvents cbOnAirBlink As System.Windows.Forms.CheckBox
    Friend WithEvents nudDelayOnAir As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cbOnAir As System.Windows.Forms.CheckBox
    Friend WithEvents btnSwrUserPgm As System.Windows.Forms.Button
    Friend WithEvents tbSwrUserPgm As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbAlarmMode As System.Windows.Forms.ComboBox
    Friend WithEvents nudAlarmDelay As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbOnTop As System.Windows.Forms.CheckBox
    Friend WithEvents cbMinimize As System.Windows.Forms.CheckBox
    Friend WithEvents gbBridgeParameters As System.Windows.Forms.GroupBox
    Friend WithEvents nudScaleDelay As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudnFwdMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents nudDelay2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudDelay1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnPresetSlow As System.Windows.Forms.Button
    Friend WithEvents btnPresetMedium As System.Windows.Forms.Button
    Friend WithEvents btnPresetFast As System.Windows.Forms.Button
    Friend WithEvents tbpSetUp As System.Windows.Forms.TabControl
    Friend WithEvents tbpAdvanced As System.Windows.Forms.TabPage
    Friend WithEvents btnDefault As System.Windows.Forms.Button
    Friend WithEvents btnUpdateScale As System.Windows.Forms.Button
    Friend WithEvents lblChAScaleAdjust As System.Windows.Forms.Label
    Friend WithEvents nudChAScaleAdjust As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnChAScaleAdjust As System.Windows.Forms.Button
End Class
