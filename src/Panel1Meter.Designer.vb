Imports System.Drawing.Imaging
Imports System.ComponentModel
Imports System.Drawing
Partial Class Panel1Meter
    Inherits panelBaseClass

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnMinimize As System.Windows.Forms.Button
    Friend WithEvents btnPwrSwr As System.Windows.Forms.Button
    Friend WithEvents tmrPeakDelay As System.Windows.Forms.Timer
    Friend WithEvents tmrDownRed As System.Windows.Forms.Timer
    Friend WithEvents tmrDownBlack As System.Windows.Forms.Timer
    Friend WithEvents tmrRedrawMeter As System.Windows.Forms.Timer
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmAutoscale As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmScale1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmScale2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmExit As System.Windows.Forms.ToolStripMenuItem

    Private Sub InitializeComponent()

        Me.components = New System.ComponentModel.Container
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(components)
        Me.tsmAutoscale = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmScale1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmScale2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1.SuspendLayout()

        Select Case CommonSWMx.unitType
            Case 0
                Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmExit})
            Case 1
                Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() _
                                                    {Me.tsmAutoscale, Me.tsmScale1, Me.tsmScale2, Me.ToolStripSeparator1, Me.tsmExit})
            Case 2, 4, 5, 6, 7
                Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() _
                                                    {Me.tsmAutoscale, Me.tsmScale1, Me.tsmScale2, Me.ToolStripSeparator1, Me.tsmExit})

            Case 3
                Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmExit})

        End Select


        '
        'ContextMenuStrip1
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(153, 92)
        '
        'tsmAutoscale
        '
        Me.tsmAutoscale.Checked = True
        Me.tsmAutoscale.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsmAutoscale.Name = "tsmAutoscale"
        Me.tsmAutoscale.Size = New System.Drawing.Size(152, 22)
        Me.tsmAutoscale.Text = "AutoScale"
        '
        'tsmScale1
        '
        Me.tsmScale1.Name = "tsmScale1"
        Me.tsmScale1.Size = New System.Drawing.Size(152, 22)
        Me.tsmScale1.Text = "Scale1"
        '
        'tsmScale2
        '
        Me.tsmScale2.Name = "tsmScale2"
        Me.tsmScale2.Size = New System.Drawing.Size(152, 22)
        Me.tsmScale2.Text = "Scale2"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(124, 6)
        '
        'tsmExit
        '
        Me.tsmExit.Name = "tsmExit"
        Me.tsmExit.Size = New System.Drawing.Size(127, 22)
        Me.tsmExit.Text = "Exit"
        '
        'tmrPeakDelay
        Me.tmrPeakDelay = New System.Windows.Forms.Timer
        If dataRead.channelConfig(chNumber).peakDelay > 0 Then
            Me.tmrPeakDelay.Interval = CInt(dataRead.channelConfig(chNumber).peakDelay * 500)
            Me.tmrPeakDelay.Enabled = True
        Else
            tmrPeakDelay.Enabled = False
        End If
        '
        'tmrDownRed
        '
        Me.tmrDownRed = New System.Windows.Forms.Timer
        Me.tmrDownRed.Interval = 20
        Me.tmrDownRed.Enabled = False
        '
        'tmrDownBlack
        '
        Me.tmrDownBlack = New System.Windows.Forms.Timer
        Me.tmrDownBlack.Interval = 20
        Me.tmrDownBlack.Enabled = False
        '
        'tmrRedrawMeter
        '
        Me.tmrRedrawMeter = New System.Windows.Forms.Timer
        Me.tmrRedrawMeter.Interval = 10
        Me.tmrRedrawMeter.Enabled = True
        '
        'btnMinimize
        '
        Me.btnMinimize = New System.Windows.Forms.Button
        Me.btnMinimize.Cursor = Cursors.Arrow
        Me.btnMinimize.Location = New System.Drawing.Point(272, 10)
        Me.btnMinimize.Name = "me.btnMinimize"
        Me.btnMinimize.Size = New System.Drawing.Size(20, 20)
        Me.btnMinimize.TabIndex = 0
        Me.btnMinimize.FlatAppearance.BorderSize = 0
        Me.btnMinimize.FlatStyle = System.Windows.Forms.FlatStyle.Flat

        '
        'btnPwrSwr
        '
        Me.btnPwrSwr = New System.Windows.Forms.Button
        Me.btnPwrSwr.Cursor = Cursors.Arrow
        Me.btnPwrSwr.Location = New System.Drawing.Point(255, 176)
        Me.btnPwrSwr.Name = "me.btnPwrSwr"
        Me.btnPwrSwr.Size = New System.Drawing.Size(36, 20)
        Me.btnPwrSwr.Font = New Font("Tahoma", 6)
        Me.btnPwrSwr.TabIndex = 0
        Me.btnPwrSwr.BackgroundImage = My.Resources.btnRed
        Me.btnPwrSwr.Text = "SWR"
        Me.btnPwrSwr.FlatAppearance.BorderSize = 0
        Me.btnPwrSwr.FlatStyle = System.Windows.Forms.FlatStyle.Flat

        Me.Controls.Add(Me.btnMinimize)
        Me.Controls.Add(Me.btnPwrSwr)

        _brush = System.Drawing.Brushes.Black
        Select Case _meterType
            Case 2 '  SWMxRx30
                meterPic = New Bitmap(My.Resources._1Meter_Ambra_Sfumato)
                font1 = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Point, 0)
                font2 = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Point, 0)
                font3 = New Font("Arial", 8, FontStyle.Bold, GraphicsUnit.Point, 0)
                brush0 = New SolidBrush(Color.FromArgb(8, 231, 0))
                brush1 = System.Drawing.Brushes.Black
                brush2 = New SolidBrush(Color.FromArgb(8, 231, 0))
                brush3 = System.Drawing.Brushes.Blue
                btnMinimize.BackgroundImage = My.Resources.MinimizeBlack

            Case 3 ' SWMx-Classic 

                meterPic = New Bitmap(My.Resources._1Meter_Classic)
                font1 = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Point, 0)
                font2 = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Point, 0)
                font3 = New Font("Arial", 8, FontStyle.Bold, GraphicsUnit.Point, 0)
                brush0 = System.Drawing.Brushes.Blue
                brush1 = System.Drawing.Brushes.Black
                brush2 = System.Drawing.Brushes.White
                brush3 = System.Drawing.Brushes.Blue
                btnMinimize.BackgroundImage = My.Resources.MinimizeWhite

            Case 6 'SWMx200

                meterPic = New Bitmap(My.Resources._1Meter_Ambra_200)
                font1 = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Point, 0)
                font2 = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Point, 0)
                font3 = New Font("Arial", 8, FontStyle.Bold, GraphicsUnit.Point, 0)
                brush0 = New SolidBrush(Color.FromArgb(8, 231, 0))
                brush1 = System.Drawing.Brushes.Black
                brush2 = New SolidBrush(Color.FromArgb(8, 231, 0))
                brush3 = System.Drawing.Brushes.Blue
                btnMinimize.BackgroundImage = My.Resources.MinimizeBlack

        End Select


        Me.DoubleBuffered = True
        Me.Width = meterPic.Width
        Me.Height = meterPic.Height
        Me.BackgroundImage = meterPic
        Me.BorderStyle = BorderStyle.None

        needlePwr = New Needle(3, 0, 100, 6.25, 23.75, 165, 149, 178, 28)
        needleSwr = New Needle(3, 1, 5, 6.25, 23.75, 165, 149, 178, 28)

        Me.ContextMenuStrip = ContextMenuStrip1
        Me.ContextMenuStrip1.ResumeLayout(False)

    End Sub
End Class
