<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConnectSWMx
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConnectSWMx))
		Me.btnExit = New System.Windows.Forms.Button
		Me.btnRetry = New System.Windows.Forms.Button
		Me.PictureBox1 = New System.Windows.Forms.PictureBox
		Me.lblMessage = New System.Windows.Forms.Label
		Me.btnContinue = New System.Windows.Forms.Button
		Me.tmrVisible = New System.Windows.Forms.Timer(Me.components)
		Me.lblFiller = New System.Windows.Forms.Label
		Me.tmrConnect = New System.Windows.Forms.Timer(Me.components)
		Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
		Me.lblAuthor = New System.Windows.Forms.Label
		Me.bwContinuousRX = New System.ComponentModel.BackgroundWorker
		DirectCast(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'btnExit
		'
		Me.btnExit.Location = New System.Drawing.Point(321, 176)
		Me.btnExit.Name = "btnExit"
		Me.btnExit.Size = New System.Drawing.Size(75, 23)
		Me.btnExit.TabIndex = 10
		Me.btnExit.Text = "Exit"
		Me.btnExit.UseVisualStyleBackColor = True
		Me.btnExit.Visible = False
		'
		'btnRetry
		'
		Me.btnRetry.Location = New System.Drawing.Point(240, 176)
		Me.btnRetry.Name = "btnRetry"
		Me.btnRetry.Size = New System.Drawing.Size(75, 23)
		Me.btnRetry.TabIndex = 12
		Me.btnRetry.Text = "Retry"
		Me.btnRetry.UseVisualStyleBackColor = True
		Me.btnRetry.Visible = False
		'
		'PictureBox1
		'
		Me.PictureBox1.Image = Global.SWMx.My.Resources.Resources.foxlogo
		Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
		Me.PictureBox1.Name = "PictureBox1"
		Me.PictureBox1.Size = New System.Drawing.Size(191, 110)
		Me.PictureBox1.TabIndex = 13
		Me.PictureBox1.TabStop = False
		'
		'lblMessage
		'
		Me.lblMessage.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblMessage.ForeColor = System.Drawing.Color.Red
		Me.lblMessage.Location = New System.Drawing.Point(12, 125)
		Me.lblMessage.Name = "lblMessage"
		Me.lblMessage.Size = New System.Drawing.Size(383, 19)
		Me.lblMessage.TabIndex = 14
		Me.lblMessage.Text = "Please wait ..."
		'
		'btnContinue
		'
		Me.btnContinue.Location = New System.Drawing.Point(159, 176)
		Me.btnContinue.Name = "btnContinue"
		Me.btnContinue.Size = New System.Drawing.Size(75, 23)
		Me.btnContinue.TabIndex = 17
		Me.btnContinue.Text = "Continue"
		Me.btnContinue.UseVisualStyleBackColor = True
		Me.btnContinue.Visible = False
		'
		'tmrVisible
		'
		Me.tmrVisible.Interval = 1000
		'
		'lblFiller
		'
		Me.lblFiller.AutoSize = True
		Me.lblFiller.Location = New System.Drawing.Point(13, 156)
		Me.lblFiller.Name = "lblFiller"
		Me.lblFiller.Size = New System.Drawing.Size(0, 13)
		Me.lblFiller.TabIndex = 18
		'
		'tmrConnect
		'
		'
		'ProgressBar1
		'
		Me.ProgressBar1.Location = New System.Drawing.Point(12, 156)
		Me.ProgressBar1.Name = "ProgressBar1"
		Me.ProgressBar1.Size = New System.Drawing.Size(384, 13)
		Me.ProgressBar1.TabIndex = 20
		'
		'lblAuthor
		'
		Me.lblAuthor.AutoSize = True
		Me.lblAuthor.Location = New System.Drawing.Point(236, 29)
		Me.lblAuthor.Name = "lblAuthor"
		Me.lblAuthor.Size = New System.Drawing.Size(0, 13)
		Me.lblAuthor.TabIndex = 21
		'
		'bwContinuousRX
		'
		Me.bwContinuousRX.WorkerReportsProgress = True
		Me.bwContinuousRX.WorkerSupportsCancellation = True
		'
		'frmConnectSWM4
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.BackColor = System.Drawing.SystemColors.Window
		Me.ClientSize = New System.Drawing.Size(407, 209)
		Me.Controls.Add(Me.lblAuthor)
		Me.Controls.Add(Me.ProgressBar1)
		Me.Controls.Add(Me.lblFiller)
		Me.Controls.Add(Me.btnContinue)
		Me.Controls.Add(Me.lblMessage)
		Me.Controls.Add(Me.PictureBox1)
		Me.Controls.Add(Me.btnRetry)
		Me.Controls.Add(Me.btnExit)
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "frmConnectSWM4"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "2CH SWR Meter - Connecting the SWM Unit"
		Me.TopMost = True
		DirectCast(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
    Private WithEvents btnExit As System.Windows.Forms.Button
    Private WithEvents btnRetry As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents btnContinue As System.Windows.Forms.Button
    Friend WithEvents tmrVisible As System.Windows.Forms.Timer
    Friend WithEvents lblFiller As System.Windows.Forms.Label
    Friend WithEvents tmrConnect As System.Windows.Forms.Timer
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblAuthor As System.Windows.Forms.Label
    Friend WithEvents bwContinuousRX As System.ComponentModel.BackgroundWorker

End Class
