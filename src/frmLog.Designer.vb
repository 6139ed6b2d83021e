<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLog))
        Me.Label1 = New System.Windows.Forms.Label
        Me.lbHex = New System.Windows.Forms.ListBox
        Me.lbPort = New System.Windows.Forms.ListBox
        Me.lblLogFile = New System.Windows.Forms.Label
        Me.btnStartStop = New System.Windows.Forms.Button
        Me.tbMessageType = New System.Windows.Forms.TextBox
        Me.btnClear = New System.Windows.Forms.Button
        Me.chbMsgAlive = New System.Windows.Forms.CheckBox
        Me.chbMsgVerbose = New System.Windows.Forms.CheckBox
        Me.btnTestCmd = New System.Windows.Forms.Button
        Me.chbTopMost = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(572, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 238)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Port List"
        '
        'lbHex
        '
        Me.lbHex.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbHex.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lbHex.Font = New System.Drawing.Font("Lucida Console", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbHex.FormattingEnabled = True
        Me.lbHex.HorizontalScrollbar = True
        Me.lbHex.ItemHeight = 12
        Me.lbHex.Location = New System.Drawing.Point(12, 6)
        Me.lbHex.Name = "lbHex"
        Me.lbHex.ScrollAlwaysVisible = True
        Me.lbHex.Size = New System.Drawing.Size(554, 412)
        Me.lbHex.TabIndex = 7
        '
        'lbPort
        '
        Me.lbPort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbPort.Enabled = False
        Me.lbPort.FormattingEnabled = True
        Me.lbPort.Location = New System.Drawing.Point(572, 22)
        Me.lbPort.Name = "lbPort"
        Me.lbPort.Size = New System.Drawing.Size(74, 121)
        Me.lbPort.TabIndex = 16
        '
        'lblLogFile
        '
        Me.lblLogFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblLogFile.AutoSize = True
        Me.lblLogFile.Location = New System.Drawing.Point(12, 435)
        Me.lblLogFile.Name = "lblLogFile"
        Me.lblLogFile.Size = New System.Drawing.Size(64, 13)
        Me.lblLogFile.TabIndex = 19
        Me.lblLogFile.Text = "LofFilename"
        '
        'btnStartStop
        '
        Me.btnStartStop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStartStop.Location = New System.Drawing.Point(572, 356)
        Me.btnStartStop.Name = "btnStartStop"
        Me.btnStartStop.Size = New System.Drawing.Size(75, 26)
        Me.btnStartStop.TabIndex = 20
        Me.btnStartStop.Text = "Stop"
        Me.btnStartStop.UseVisualStyleBackColor = True
        '
        'tbMessageType
        '
        Me.tbMessageType.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbMessageType.Enabled = False
        Me.tbMessageType.Location = New System.Drawing.Point(572, 152)
        Me.tbMessageType.Multiline = True
        Me.tbMessageType.Name = "tbMessageType"
        Me.tbMessageType.Size = New System.Drawing.Size(74, 92)
        Me.tbMessageType.TabIndex = 21
        Me.tbMessageType.Text = "tbMessageType"
        Me.tbMessageType.WordWrap = False
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClear.Location = New System.Drawing.Point(573, 324)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(75, 26)
        Me.btnClear.TabIndex = 22
        Me.btnClear.Text = "Clear"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'chbMsgAlive
        '
        Me.chbMsgAlive.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chbMsgAlive.AutoSize = True
        Me.chbMsgAlive.Location = New System.Drawing.Point(573, 278)
        Me.chbMsgAlive.Name = "chbMsgAlive"
        Me.chbMsgAlive.Size = New System.Drawing.Size(71, 17)
        Me.chbMsgAlive.TabIndex = 23
        Me.chbMsgAlive.Text = "Msg Alive"
        Me.chbMsgAlive.UseVisualStyleBackColor = True
        '
        'chbMsgVerbose
        '
        Me.chbMsgVerbose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chbMsgVerbose.AutoSize = True
        Me.chbMsgVerbose.Location = New System.Drawing.Point(573, 301)
        Me.chbMsgVerbose.Name = "chbMsgVerbose"
        Me.chbMsgVerbose.Size = New System.Drawing.Size(65, 17)
        Me.chbMsgVerbose.TabIndex = 24
        Me.chbMsgVerbose.Text = "Verbose"
        Me.chbMsgVerbose.UseVisualStyleBackColor = True
        '
        'btnTestCmd
        '
        Me.btnTestCmd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTestCmd.Location = New System.Drawing.Point(573, 388)
        Me.btnTestCmd.Name = "btnTestCmd"
        Me.btnTestCmd.Size = New System.Drawing.Size(75, 26)
        Me.btnTestCmd.TabIndex = 25
        Me.btnTestCmd.Text = "Test Cmd"
        Me.btnTestCmd.UseVisualStyleBackColor = True
        '
        'chbTopMost
        '
        Me.chbTopMost.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chbTopMost.AutoSize = True
        Me.chbTopMost.Location = New System.Drawing.Point(573, 255)
        Me.chbTopMost.Name = "chbTopMost"
        Me.chbTopMost.Size = New System.Drawing.Size(61, 17)
        Me.chbTopMost.TabIndex = 26
        Me.chbTopMost.Text = "On Top"
        Me.chbTopMost.UseVisualStyleBackColor = True
        '
        'frmLog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(657, 457)
        Me.Controls.Add(Me.chbTopMost)
        Me.Controls.Add(Me.btnTestCmd)
        Me.Controls.Add(Me.chbMsgVerbose)
        Me.Controls.Add(Me.chbMsgAlive)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.tbMessageType)
        Me.Controls.Add(Me.btnStartStop)
        Me.Controls.Add(Me.lblLogFile)
        Me.Controls.Add(Me.lbPort)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbHex)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmLog"
        Me.Text = "Debug Log"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbHex As System.Windows.Forms.ListBox
    Friend WithEvents lbPort As System.Windows.Forms.ListBox
    Friend WithEvents lblLogFile As System.Windows.Forms.Label
    Private WithEvents btnStartStop As System.Windows.Forms.Button
    Friend WithEvents tbMessageType As System.Windows.Forms.TextBox
    Private WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents chbMsgAlive As System.Windows.Forms.CheckBox
    Friend WithEvents chbMsgVerbose As System.Windows.Forms.CheckBox
    Private WithEvents btnTestCmd As System.Windows.Forms.Button
    Friend WithEvents chbTopMost As System.Windows.Forms.CheckBox
End Class
