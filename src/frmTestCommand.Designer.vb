<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTestCommand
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtCommand = New System.Windows.Forms.TextBox()
        Me.btnSend = New System.Windows.Forms.Button()
        Me.btnSendReceive = New System.Windows.Forms.Button()
        Me.lstAnswer = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'txtCommand
        '
        Me.txtCommand.Location = New System.Drawing.Point(12, 12)
        Me.txtCommand.Name = "txtCommand"
        Me.txtCommand.Size = New System.Drawing.Size(150, 20)
        Me.txtCommand.TabIndex = 0
        Me.txtCommand.Text = ":16"
        '
        'btnSend
        '
        Me.btnSend.Location = New System.Drawing.Point(170, 10)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(75, 23)
        Me.btnSend.TabIndex = 1
        Me.btnSend.Text = "Send"
        '
        'btnSendReceive
        '
        Me.btnSendReceive.Location = New System.Drawing.Point(250, 10)
        Me.btnSendReceive.Name = "btnSendReceive"
        Me.btnSendReceive.Size = New System.Drawing.Size(110, 23)
        Me.btnSendReceive.TabIndex = 2
        Me.btnSendReceive.Text = "Send && Receive"
        '
        'lstAnswer
        '
        Me.lstAnswer.Location = New System.Drawing.Point(12, 40)
        Me.lstAnswer.Name = "lstAnswer"
        Me.lstAnswer.Size = New System.Drawing.Size(348, 160)
        Me.lstAnswer.TabIndex = 3
        '
        'frmTestCommand
        '
        Me.AcceptButton = Me.btnSendReceive
        Me.ClientSize = New System.Drawing.Size(372, 212)
        Me.Controls.Add(Me.txtCommand)
        Me.Controls.Add(Me.btnSend)
        Me.Controls.Add(Me.btnSendReceive)
        Me.Controls.Add(Me.lstAnswer)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTestCommand"
        Me.Text = "Test command"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtCommand As System.Windows.Forms.TextBox
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents btnSendReceive As System.Windows.Forms.Button
    Friend WithEvents lstAnswer As System.Windows.Forms.ListBox
End Class
