<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCommand
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCommand))
        Me.gbMode = New System.Windows.Forms.GroupBox()
        Me.btnScale = New System.Windows.Forms.Button()
        Me.btnPwrB = New System.Windows.Forms.Button()
        Me.btnPwrA = New System.Windows.Forms.Button()
        Me.btnAB = New System.Windows.Forms.Button()
        Me.btnSwrB = New System.Windows.Forms.Button()
        Me.btnSwrA = New System.Windows.Forms.Button()
        Me.btnAuto = New System.Windows.Forms.Button()
        Me.gbChannelA = New System.Windows.Forms.GroupBox()
        Me.rbScaleA2 = New System.Windows.Forms.RadioButton()
        Me.rbScaleA1 = New System.Windows.Forms.RadioButton()
        Me.rbScaleAauto = New System.Windows.Forms.RadioButton()
        Me.gbChannelB = New System.Windows.Forms.GroupBox()
        Me.rbScaleB2 = New System.Windows.Forms.RadioButton()
        Me.rbScaleB1 = New System.Windows.Forms.RadioButton()
        Me.rbScaleBAuto = New System.Windows.Forms.RadioButton()
        Me.grbLCD = New System.Windows.Forms.GroupBox()
        Me.btnLCDoff = New System.Windows.Forms.Button()
        Me.btnLCDon = New System.Windows.Forms.Button()
        Me.gbMode.SuspendLayout()
        Me.gbChannelA.SuspendLayout()
        Me.gbChannelB.SuspendLayout()
        Me.grbLCD.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbMode
        '
        Me.gbMode.Controls.Add(Me.btnScale)
        Me.gbMode.Controls.Add(Me.btnPwrB)
        Me.gbMode.Controls.Add(Me.btnPwrA)
        Me.gbMode.Controls.Add(Me.btnAB)
        Me.gbMode.Controls.Add(Me.btnSwrB)
        Me.gbMode.Controls.Add(Me.btnSwrA)
        Me.gbMode.Controls.Add(Me.btnAuto)
        Me.gbMode.Location = New System.Drawing.Point(12, 12)
        Me.gbMode.Name = "gbMode"
        Me.gbMode.Size = New System.Drawing.Size(102, 297)
        Me.gbMode.TabIndex = 0
        Me.gbMode.TabStop = False
        Me.gbMode.Text = "Mode"
        '
        'btnScale
        '
        Me.btnScale.Location = New System.Drawing.Point(16, 220)
        Me.btnScale.Name = "btnScale"
        Me.btnScale.Size = New System.Drawing.Size(70, 27)
        Me.btnScale.TabIndex = 6
        Me.btnScale.Text = "Scale"
        Me.btnScale.UseVisualStyleBackColor = True
        '
        'btnPwrB
        '
        Me.btnPwrB.Location = New System.Drawing.Point(16, 172)
        Me.btnPwrB.Name = "btnPwrB"
        Me.btnPwrB.Size = New System.Drawing.Size(70, 27)
        Me.btnPwrB.TabIndex = 5
        Me.btnPwrB.Text = "Pwr B"
        Me.btnPwrB.UseVisualStyleBackColor = True
        '
        'btnPwrA
        '
        Me.btnPwrA.Location = New System.Drawing.Point(16, 142)
        Me.btnPwrA.Name = "btnPwrA"
        Me.btnPwrA.Size = New System.Drawing.Size(70, 27)
        Me.btnPwrA.TabIndex = 4
        Me.btnPwrA.Text = "Pwr A"
        Me.btnPwrA.UseVisualStyleBackColor = True
        '
        'btnAB
        '
        Me.btnAB.Location = New System.Drawing.Point(16, 112)
        Me.btnAB.Name = "btnAB"
        Me.btnAB.Size = New System.Drawing.Size(70, 27)
        Me.btnAB.TabIndex = 3
        Me.btnAB.Text = "A + B"
        Me.btnAB.UseVisualStyleBackColor = True
        '
        'btnSwrB
        '
        Me.btnSwrB.Location = New System.Drawing.Point(16, 82)
        Me.btnSwrB.Name = "btnSwrB"
        Me.btnSwrB.Size = New System.Drawing.Size(70, 27)
        Me.btnSwrB.TabIndex = 2
        Me.btnSwrB.Text = "SWR B"
        Me.btnSwrB.UseVisualStyleBackColor = True
        '
        'btnSwrA
        '
        Me.btnSwrA.Location = New System.Drawing.Point(16, 52)
        Me.btnSwrA.Name = "btnSwrA"
        Me.btnSwrA.Size = New System.Drawing.Size(70, 27)
        Me.btnSwrA.TabIndex = 1
        Me.btnSwrA.Text = "SWR A"
        Me.btnSwrA.UseVisualStyleBackColor = True
        '
        'btnAuto
        '
        Me.btnAuto.Location = New System.Drawing.Point(16, 22)
        Me.btnAuto.Name = "btnAuto"
        Me.btnAuto.Size = New System.Drawing.Size(70, 27)
        Me.btnAuto.TabIndex = 0
        Me.btnAuto.Text = "Auto"
        Me.btnAuto.UseVisualStyleBackColor = True
        '
        'gbChannelA
        '
        Me.gbChannelA.AutoSize = True
        Me.gbChannelA.Controls.Add(Me.rbScaleA2)
        Me.gbChannelA.Controls.Add(Me.rbScaleA1)
        Me.gbChannelA.Controls.Add(Me.rbScaleAauto)
        Me.gbChannelA.Location = New System.Drawing.Point(128, 12)
        Me.gbChannelA.Name = "gbChannelA"
        Me.gbChannelA.Size = New System.Drawing.Size(114, 130)
        Me.gbChannelA.TabIndex = 1
        Me.gbChannelA.TabStop = False
        Me.gbChannelA.Text = "Channel A"
        '
        'rbScaleA2
        '
        Me.rbScaleA2.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbScaleA2.Location = New System.Drawing.Point(25, 83)
        Me.rbScaleA2.Name = "rbScaleA2"
        Me.rbScaleA2.Size = New System.Drawing.Size(70, 27)
        Me.rbScaleA2.TabIndex = 7
        Me.rbScaleA2.TabStop = True
        Me.rbScaleA2.Text = "Scale2"
        Me.rbScaleA2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbScaleA2.UseVisualStyleBackColor = True
        '
        'rbScaleA1
        '
        Me.rbScaleA1.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbScaleA1.Location = New System.Drawing.Point(25, 52)
        Me.rbScaleA1.Name = "rbScaleA1"
        Me.rbScaleA1.Size = New System.Drawing.Size(70, 27)
        Me.rbScaleA1.TabIndex = 6
        Me.rbScaleA1.TabStop = True
        Me.rbScaleA1.Text = "Scale1"
        Me.rbScaleA1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbScaleA1.UseVisualStyleBackColor = True
        '
        'rbScaleAauto
        '
        Me.rbScaleAauto.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbScaleAauto.Location = New System.Drawing.Point(25, 21)
        Me.rbScaleAauto.Name = "rbScaleAauto"
        Me.rbScaleAauto.Size = New System.Drawing.Size(70, 27)
        Me.rbScaleAauto.TabIndex = 5
        Me.rbScaleAauto.TabStop = True
        Me.rbScaleAauto.Text = "AUTO"
        Me.rbScaleAauto.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbScaleAauto.UseVisualStyleBackColor = True
        '
        'gbChannelB
        '
        Me.gbChannelB.Controls.Add(Me.rbScaleB2)
        Me.gbChannelB.Controls.Add(Me.rbScaleB1)
        Me.gbChannelB.Controls.Add(Me.rbScaleBAuto)
        Me.gbChannelB.Location = New System.Drawing.Point(128, 148)
        Me.gbChannelB.Name = "gbChannelB"
        Me.gbChannelB.Size = New System.Drawing.Size(114, 113)
        Me.gbChannelB.TabIndex = 2
        Me.gbChannelB.TabStop = False
        Me.gbChannelB.Text = "Channel B"
        '
        'rbScaleB2
        '
        Me.rbScaleB2.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbScaleB2.Location = New System.Drawing.Point(25, 81)
        Me.rbScaleB2.Name = "rbScaleB2"
        Me.rbScaleB2.Size = New System.Drawing.Size(70, 27)
        Me.rbScaleB2.TabIndex = 4
        Me.rbScaleB2.TabStop = True
        Me.rbScaleB2.Text = "Scale2"
        Me.rbScaleB2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbScaleB2.UseVisualStyleBackColor = True
        '
        'rbScaleB1
        '
        Me.rbScaleB1.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbScaleB1.Location = New System.Drawing.Point(25, 50)
        Me.rbScaleB1.Name = "rbScaleB1"
        Me.rbScaleB1.Size = New System.Drawing.Size(70, 27)
        Me.rbScaleB1.TabIndex = 3
        Me.rbScaleB1.TabStop = True
        Me.rbScaleB1.Text = "Scale1"
        Me.rbScaleB1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbScaleB1.UseVisualStyleBackColor = True
        '
        'rbScaleBAuto
        '
        Me.rbScaleBAuto.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbScaleBAuto.Location = New System.Drawing.Point(25, 19)
        Me.rbScaleBAuto.Name = "rbScaleBAuto"
        Me.rbScaleBAuto.Size = New System.Drawing.Size(70, 27)
        Me.rbScaleBAuto.TabIndex = 2
        Me.rbScaleBAuto.TabStop = True
        Me.rbScaleBAuto.Text = "AUTO"
        Me.rbScaleBAuto.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbScaleBAuto.UseVisualStyleBackColor = True
        '
        'grbLCD
        '
        Me.grbLCD.Controls.Add(Me.btnLCDoff)
        Me.grbLCD.Controls.Add(Me.btnLCDon)
        Me.grbLCD.Location = New System.Drawing.Point(128, 266)
        Me.grbLCD.Name = "grbLCD"
        Me.grbLCD.Size = New System.Drawing.Size(114, 43)
        Me.grbLCD.TabIndex = 3
        Me.grbLCD.TabStop = False
        Me.grbLCD.Text = "LCD"
        '
        'btnLCDoff
        '
        Me.btnLCDoff.Location = New System.Drawing.Point(53, 17)
        Me.btnLCDoff.Name = "btnLCDoff"
        Me.btnLCDoff.Size = New System.Drawing.Size(33, 20)
        Me.btnLCDoff.TabIndex = 4
        Me.btnLCDoff.Text = "Off"
        Me.btnLCDoff.UseVisualStyleBackColor = True
        '
        'btnLCDon
        '
        Me.btnLCDon.Location = New System.Drawing.Point(16, 17)
        Me.btnLCDon.Name = "btnLCDon"
        Me.btnLCDon.Size = New System.Drawing.Size(33, 20)
        Me.btnLCDon.TabIndex = 0
        Me.btnLCDon.Text = "On"
        Me.btnLCDon.UseVisualStyleBackColor = True
        '
        'frmCommand
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(254, 321)
        Me.Controls.Add(Me.grbLCD)
        Me.Controls.Add(Me.gbChannelB)
        Me.Controls.Add(Me.gbChannelA)
        Me.Controls.Add(Me.gbMode)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(260, 345)
        Me.MinimumSize = New System.Drawing.Size(260, 345)
        Me.Name = "frmCommand"
        Me.Text = "Send Command"
        Me.gbMode.ResumeLayout(False)
        Me.gbChannelA.ResumeLayout(False)
        Me.gbChannelB.ResumeLayout(False)
        Me.grbLCD.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbMode As System.Windows.Forms.GroupBox
    Friend WithEvents btnAuto As System.Windows.Forms.Button
    Friend WithEvents gbChannelA As System.Windows.Forms.GroupBox
    Friend WithEvents btnScale As System.Windows.Forms.Button
    Friend WithEvents btnPwrB As System.Windows.Forms.Button
    Friend WithEvents btnPwrA As System.Windows.Forms.Button
    Friend WithEvents btnAB As System.Windows.Forms.Button
    Friend WithEvents btnSwrB As System.Windows.Forms.Button
    Friend WithEvents btnSwrA As System.Windows.Forms.Button
    Friend WithEvents gbChannelB As System.Windows.Forms.GroupBox
    Friend WithEvents rbScaleB2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbScaleB1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbScaleBAuto As System.Windows.Forms.RadioButton
    Friend WithEvents rbScaleA2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbScaleA1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbScaleAauto As System.Windows.Forms.RadioButton
    Friend WithEvents grbLCD As System.Windows.Forms.GroupBox
    Friend WithEvents btnLCDon As System.Windows.Forms.Button
    Friend WithEvents btnLCDoff As System.Windows.Forms.Button
End Class
