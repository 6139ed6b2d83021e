<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnChB = New System.Windows.Forms.Button
        Me.btnChA = New System.Windows.Forms.Button
        Me.btnCommand = New System.Windows.Forms.Button
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.tsmFile = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmLog = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmExit = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmSetUp = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmRunNet = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmClientList = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.tssOnLine = New System.Windows.Forms.ToolStripStatusLabel
        Me.tssStatusNet = New System.Windows.Forms.ToolStripStatusLabel
        Me.tmrDataLog = New System.Windows.Forms.Timer(Me.components)
        Me.btnDataLog = New System.Windows.Forms.Button
        Me.tmrSwrAlarm = New System.Windows.Forms.Timer(Me.components)
        Me.btnSwrAlarm = New System.Windows.Forms.Button
        Me.tsmNet = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(78, 221)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(64, 31)
        Me.btnExit.TabIndex = 2
        Me.btnExit.Text = "Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnChB
        '
        Me.btnChB.Location = New System.Drawing.Point(12, 70)
        Me.btnChB.Name = "btnChB"
        Me.btnChB.Size = New System.Drawing.Size(134, 29)
        Me.btnChB.TabIndex = 3
        Me.btnChB.Text = "ChB On/off"
        Me.btnChB.UseVisualStyleBackColor = True
        '
        'btnChA
        '
        Me.btnChA.Location = New System.Drawing.Point(12, 35)
        Me.btnChA.Name = "btnChA"
        Me.btnChA.Size = New System.Drawing.Size(134, 29)
        Me.btnChA.TabIndex = 4
        Me.btnChA.Text = "ChA On/off"
        Me.btnChA.UseVisualStyleBackColor = True
        '
        'btnCommand
        '
        Me.btnCommand.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCommand.Location = New System.Drawing.Point(12, 110)
        Me.btnCommand.Name = "btnCommand"
        Me.btnCommand.Size = New System.Drawing.Size(45, 24)
        Me.btnCommand.TabIndex = 6
        Me.btnCommand.Text = "CMD"
        Me.btnCommand.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFile, Me.ToolStripMenuItem1, Me.tsmAbout})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(169, 24)
        Me.MenuStrip1.TabIndex = 8
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'tsmFile
        '
        Me.tsmFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmLog, Me.tsmExit})
        Me.tsmFile.Name = "tsmFile"
        Me.tsmFile.Size = New System.Drawing.Size(37, 20)
        Me.tsmFile.Text = "File"
        '
        'tsmLog
        '
        Me.tsmLog.Name = "tsmLog"
        Me.tsmLog.Size = New System.Drawing.Size(94, 22)
        Me.tsmLog.Text = "Log"
        '
        'tsmExit
        '
        Me.tsmExit.Name = "tsmExit"
        Me.tsmExit.Size = New System.Drawing.Size(94, 22)
        Me.tsmExit.Text = "Exit"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmSetUp, Me.ToolStripSeparator1, Me.tsmRunNet, Me.tsmClientList})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(50, 20)
        Me.ToolStripMenuItem1.Text = "SetUp"
        '
        'tsmSetUp
        '
        Me.tsmSetUp.Name = "tsmSetUp"
        Me.tsmSetUp.Size = New System.Drawing.Size(133, 22)
        Me.tsmSetUp.Text = "Parameters"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(130, 6)
        '
        'tsmRunNet
        '
        Me.tsmRunNet.CheckOnClick = True
        Me.tsmRunNet.Name = "tsmRunNet"
        Me.tsmRunNet.Size = New System.Drawing.Size(133, 22)
        Me.tsmRunNet.Text = "Run Server"
        '
        'tsmClientList
        '
        Me.tsmClientList.Name = "tsmClientList"
        Me.tsmClientList.Size = New System.Drawing.Size(133, 22)
        Me.tsmClientList.Text = "Client List"
        '
        'tsmAbout
        '
        Me.tsmAbout.Name = "tsmAbout"
        Me.tsmAbout.Size = New System.Drawing.Size(52, 20)
        Me.tsmAbout.Text = "About"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssOnLine, Me.tssStatusNet})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 269)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(169, 22)
        Me.StatusStrip1.TabIndex = 9
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tssOnLine
        '
        Me.tssOnLine.Image = Global.SWMx.My.Resources.Resources.green_off
        Me.tssOnLine.Name = "tssOnLine"
        Me.tssOnLine.Size = New System.Drawing.Size(71, 17)
        Me.tssOnLine.Text = "OFF LINE"
        '
        'tssStatusNet
        '
        Me.tssStatusNet.Name = "tssStatusNet"
        Me.tssStatusNet.Size = New System.Drawing.Size(120, 15)
        Me.tssStatusNet.Text = "ToolStripStatusLabel1"
        '
        'tmrDataLog
        '
        Me.tmrDataLog.Interval = 1000
        '
        'btnDataLog
        '
        Me.btnDataLog.Location = New System.Drawing.Point(12, 140)
        Me.btnDataLog.Name = "btnDataLog"
        Me.btnDataLog.Size = New System.Drawing.Size(45, 24)
        Me.btnDataLog.TabIndex = 11
        Me.btnDataLog.Text = "Log ON"
        Me.btnDataLog.UseVisualStyleBackColor = True
        '
        'tmrSwrAlarm
        '
        Me.tmrSwrAlarm.Interval = 3000
        '
        'btnSwrAlarm
        '
        Me.btnSwrAlarm.Location = New System.Drawing.Point(12, 190)
        Me.btnSwrAlarm.Name = "btnSwrAlarm"
        Me.btnSwrAlarm.Size = New System.Drawing.Size(130, 25)
        Me.btnSwrAlarm.TabIndex = 12
        Me.btnSwrAlarm.Text = "Disable SWR Alarm"
        Me.btnSwrAlarm.UseVisualStyleBackColor = True
        '
        'tsmNet
        '
        Me.tsmNet.Name = "tsmNet"
        Me.tsmNet.Size = New System.Drawing.Size(38, 20)
        Me.tsmNet.Text = "Net"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(159, 281)
        Me.Controls.Add(Me.btnSwrAlarm)
        Me.Controls.Add(Me.btnDataLog)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btnCommand)
        Me.Controls.Add(Me.btnChA)
        Me.Controls.Add(Me.btnChB)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(175, 320)
        Me.MinimumSize = New System.Drawing.Size(175, 320)
        Me.Name = "frmMain"
        Me.Text = "SWM"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnChB As System.Windows.Forms.Button
    Friend WithEvents btnChA As System.Windows.Forms.Button
    Friend WithEvents btnCommand As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tssOnLine As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tmrDataLog As System.Windows.Forms.Timer
    Friend WithEvents btnDataLog As System.Windows.Forms.Button
    Friend WithEvents tmrSwrAlarm As System.Windows.Forms.Timer
    Friend WithEvents btnSwrAlarm As System.Windows.Forms.Button
    Friend WithEvents tsmAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmNet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSetUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmRunNet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssStatusNet As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsmClientList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator

End Class
