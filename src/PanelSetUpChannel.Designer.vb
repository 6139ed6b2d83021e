Partial Class PanelSetUpChannel
    Inherits System.Windows.Forms.Panel

    'Panel overrides dispose to clean up the component list.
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
        Me.gbBridge = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.tbChannelDesc = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.comboScaleMult1 = New System.Windows.Forms.ComboBox
        Me.comboScaleMult2 = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.nudMaxSwr = New System.Windows.Forms.NumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.nudScaleMax = New System.Windows.Forms.NumericUpDown
        Me.Label6 = New System.Windows.Forms.Label
        Me.nudScaleMin = New System.Windows.Forms.NumericUpDown
        Me.cbExpandBar = New System.Windows.Forms.CheckBox
        Me.lblBridgeType = New System.Windows.Forms.Label
        Me.comboSwrBridge = New System.Windows.Forms.ComboBox
        Me.cbOnTop = New System.Windows.Forms.CheckBox
        Me.comboGui = New SWMx.ComboMeter
        Me.gbInertia = New System.Windows.Forms.GroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.nudPeakDelay = New System.Windows.Forms.NumericUpDown
        Me.Label8 = New System.Windows.Forms.Label
        Me.nudPeakDown = New System.Windows.Forms.NumericUpDown
        CType(Me.nudMaxSwr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudScaleMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudScaleMin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(31, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Channel Name"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbChannelDesc
        '
        Me.tbChannelDesc.Location = New System.Drawing.Point(125, 20)
        Me.tbChannelDesc.Name = "tbChannelDesc"
        Me.tbChannelDesc.Size = New System.Drawing.Size(142, 21)
        Me.tbChannelDesc.TabIndex = 1
        '
        'gbBridge
        '
        Me.gbBridge.Location = New System.Drawing.Point(9, 44)
        Me.gbBridge.Name = "gbBridge"
        Me.gbBridge.Size = New System.Drawing.Size(219, 227)
        Me.gbBridge.TabIndex = 13
        Me.gbBridge.TabStop = False
        Me.gbBridge.Text = "SWM unit Parameters"
        Me.gbBridge.Controls.Add(Me.Label4)
        Me.gbBridge.Controls.Add(Me.nudMaxSwr)
        Me.gbBridge.Controls.Add(Me.Label2)
        Me.gbBridge.Controls.Add(Me.comboScaleMult1)
        Me.gbBridge.Controls.Add(Me.Label3)
        Me.gbBridge.Controls.Add(Me.comboScaleMult2)
        Me.gbBridge.Controls.Add(Me.Label5)
        Me.gbBridge.Controls.Add(Me.nudScaleMax)
        Me.gbBridge.Controls.Add(Me.Label6)
        Me.gbBridge.Controls.Add(Me.nudScaleMin)
        Me.gbBridge.Controls.Add(Me.cbExpandBar)
        Me.gbBridge.Controls.Add(Me.comboSwrBridge)
        Me.gbBridge.Controls.Add(Me.lblBridgeType)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(91, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "SWR Alert (x100)"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudMaxSwr
        '
        Me.nudMaxSwr.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudMaxSwr.Location = New System.Drawing.Point(126, 19)
        Me.nudMaxSwr.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudMaxSwr.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudMaxSwr.Name = "nudMaxSwr"
        Me.nudMaxSwr.Size = New System.Drawing.Size(64, 21)
        Me.nudMaxSwr.TabIndex = 7
        Me.nudMaxSwr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudMaxSwr.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(26, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Wattmeter Scale 1"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comboScaleMult1
        '
        Me.comboScaleMult1.FormattingEnabled = True
        Me.comboScaleMult1.Location = New System.Drawing.Point(126, 46)
        Me.comboScaleMult1.Name = "comboScaleMult1"
        Me.comboScaleMult1.Size = New System.Drawing.Size(79, 21)
        Me.comboScaleMult1.TabIndex = 4
        Me.comboScaleMult1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(26, 77)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Wattmeter Scale 2"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comboScaleMult2
        '
        Me.comboScaleMult2.FormattingEnabled = True
        Me.comboScaleMult2.Location = New System.Drawing.Point(126, 73)
        Me.comboScaleMult2.Name = "comboScaleMult2"
        Me.comboScaleMult2.Size = New System.Drawing.Size(79, 21)
        Me.comboScaleMult2.TabIndex = 5
        Me.comboScaleMult2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(52, 105)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Scale Max"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudScaleMax
        '
        Me.nudScaleMax.Location = New System.Drawing.Point(126, 101)
        Me.nudScaleMax.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.nudScaleMax.Name = "nudScaleMax"
        Me.nudScaleMax.Size = New System.Drawing.Size(64, 21)
        Me.nudScaleMax.TabIndex = 9
        Me.nudScaleMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(56, 134)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(51, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Scale Min"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudScaleMin
        '
        Me.nudScaleMin.Location = New System.Drawing.Point(126, 130)
        Me.nudScaleMin.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.nudScaleMin.Name = "nudScaleMin"
        Me.nudScaleMin.Size = New System.Drawing.Size(64, 21)
        Me.nudScaleMin.TabIndex = 11
        Me.nudScaleMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cbExpandBar
        '
        Me.cbExpandBar.AutoSize = True
        Me.cbExpandBar.Location = New System.Drawing.Point(32, 160)
        Me.cbExpandBar.Name = "cbExpandBar"
        Me.cbExpandBar.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.cbExpandBar.Size = New System.Drawing.Size(109, 17)
        Me.cbExpandBar.TabIndex = 12
        Me.cbExpandBar.Text = "Expand Bargraph"
        Me.cbExpandBar.UseVisualStyleBackColor = True
        '
        'lblBridgeType
        '
        Me.lblBridgeType.AutoSize = True
        Me.lblBridgeType.Location = New System.Drawing.Point(32, 190)
        Me.lblBridgeType.Name = "lblBridgeType"
        Me.lblBridgeType.Size = New System.Drawing.Size(51, 13)
        Me.lblBridgeType.TabIndex = 10
        Me.lblBridgeType.Text = "SWR Bridge Type"
        Me.lblBridgeType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comboSwrBridge
        '
        Me.comboSwrBridge.Location = New System.Drawing.Point(126, 187)
        Me.comboSwrBridge.FormattingEnabled = True
        Me.comboSwrBridge.Name = "comboSwrBridge"
        Me.comboSwrBridge.Size = New System.Drawing.Size(79, 21)
        Me.comboSwrBridge.TabIndex = 5
        Me.comboSwrBridge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'cbOnTop
        '
        Me.cbOnTop.AutoSize = True
        Me.cbOnTop.Location = New System.Drawing.Point(250, 100)
        Me.cbOnTop.Name = "cbOnTop"
        Me.cbOnTop.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.cbOnTop.Size = New System.Drawing.Size(109, 17)
        Me.cbOnTop.TabIndex = 12
        Me.cbOnTop.Text = "On Top"
        Me.cbOnTop.UseVisualStyleBackColor = True
        '
        'comboGui
        '
        Me.comboGui.Location = New System.Drawing.Point(250, 60)
        '
        'gbInertia
        '
        Me.gbInertia.Controls.Add(Me.nudPeakDelay)
        Me.gbInertia.Controls.Add(Me.Label7)
        Me.gbInertia.Controls.Add(Me.nudPeakDown)
        Me.gbInertia.Controls.Add(Me.Label8)
        Me.gbInertia.Location = New System.Drawing.Point(250, 121)
        Me.gbInertia.Name = "gbInertia"
        Me.gbInertia.Size = New System.Drawing.Size(160, 87)
        Me.gbInertia.TabIndex = 14
        Me.gbInertia.TabStop = False
        Me.gbInertia.Text = "Analog Meter"
        '
        'Label7
        '
        Me.Label7.AutoSize = False
        Me.Label7.Location = New System.Drawing.Point(5, 21)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(90, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label7.Text = "Peak Delay (Sec)"
        '
        'nudPeakDelay
        '
        Me.nudPeakDelay.Location = New System.Drawing.Point(105, 20)
        Me.nudPeakDelay.Name = "nudPeakDelay1"
        Me.nudPeakDelay.Size = New System.Drawing.Size(40, 21)
        Me.nudPeakDelay.TabIndex = 1
        Me.nudPeakDelay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudPeakDelay.DecimalPlaces = 1
        Me.nudPeakDelay.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.nudPeakDelay.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'Label8
        '
        Me.Label8.AutoSize = False
        Me.Label8.Location = New System.Drawing.Point(5, 50)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(90, 13)
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Down Speed"
        '
        'nudPeakDown
        '
        Me.nudPeakDown.Location = New System.Drawing.Point(105, 49)
        Me.nudPeakDown.Name = "nudPeakDown1"
        Me.nudPeakDown.Size = New System.Drawing.Size(40, 21)
        Me.nudPeakDown.TabIndex = 1
        Me.nudPeakDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudPeakDown.Minimum = 1
        Me.nudPeakDown.Maximum = 15
        '
        'PanelSetUpChannel
        '
        Me.Controls.Add(Me.cbOnTop)
        Me.Controls.Add(Me.comboGui)
        Me.Controls.Add(Me.tbChannelDesc)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.gbBridge)
        Me.Controls.Add(Me.gbInertia)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "PanelSetUpChannel"
        CType(Me.nudMaxSwr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudScaleMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudScaleMin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbChannelDesc As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents nudMaxSwr As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents comboScaleMult2 As System.Windows.Forms.ComboBox
    Friend WithEvents comboScaleMult1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbExpandBar As System.Windows.Forms.CheckBox
    Friend WithEvents lblBridgeType As System.Windows.Forms.Label
    Friend WithEvents comboSwrBridge As New System.Windows.Forms.ComboBox
    Friend WithEvents cbOnTop As System.Windows.Forms.CheckBox
    Friend WithEvents nudScaleMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents nudScaleMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents comboGui As New SWMx.ComboMeter
    Friend WithEvents gbBridge As System.Windows.Forms.GroupBox
    Friend WithEvents gbInertia As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents nudPeakDelay As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents nudPeakDown As System.Windows.Forms.NumericUpDown

End Class
