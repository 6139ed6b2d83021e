Partial Public Class Panel2Meter

    Private components As System.ComponentModel.IContainer

    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents tsmAutoscale As ToolStripMenuItem
    Friend WithEvents tsmScale1 As ToolStripMenuItem
    Friend WithEvents tsmScale2 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tsmExit As ToolStripMenuItem
    Private Sub InitializeComponent()
        Me.components = New ComponentModel.Container()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmAutoscale = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmScale1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmScale2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Select Case unitType
            Case 0
                Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {
                Me.tsmExit
                })
            Case 1
                Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {
                Me.tsmAutoscale,
                Me.tsmScale1,
                Me.tsmScale2,
                Me.ToolStripSeparator1,
                Me.tsmExit
                })
            Case 2, 4, 5, 6, 7
                Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {
                Me.tsmAutoscale,
                Me.tsmScale1,
                Me.tsmScale2,
                Me.ToolStripSeparator1,
                Me.tsmExit
                })
            Case 3
                Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {
                Me.tsmExit
                })

        End Select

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

        ' Timer Peak Delay
        tmrPeakDelay = New Timer

        If dataRead.channelConfig(chNumber).peakDelay > 0 Then
            tmrPeakDelay.Interval = (dataRead.channelConfig(chNumber).peakDelay * 500)
            tmrPeakDelay.Enabled = True

        Else
            tmrPeakDelay.Enabled = False
        End If

        ' Timer Down Red
        tmrDownRed = New Timer
        tmrDownRed.Interval = 20 ' 20msec
        tmrDownRed.Enabled = False

        ' Timer Down Black
        tmrDownBlack = New Timer
        tmrDownBlack.Interval = 20 ' 20msec
        tmrDownBlack.Enabled = False

        ' Timer Redraw Meter
        tmrRedrawMeter = New Timer
        tmrRedrawMeter.Interval = 10 ' 10msec
        tmrRedrawMeter.Enabled = True

        ' minimize button
        btnMinimize = New Button
        btnMinimize.Cursor = Cursors.Arrow
        btnMinimize.Location = New Point(418, 10)
        btnMinimize.Name = "btnMinimize"
        btnMinimize.Size = New Size(20, 20)
        btnMinimize.TabIndex = 0
        btnMinimize.FlatAppearance.BorderSize = 0
        btnMinimize.FlatStyle = FlatStyle.Flat

        Me.Controls.Add(btnMinimize)

        ' meter type
        _brush = Brushes.Black

        Select Case _meterType
            Case 0
                ' background meter
                meterPic = New Bitmap(My.Resources._2Meter_Ambra_Sfumato)
                ' derived from images
                font1 = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Point, 0)
                font2 = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Point, 0)
                font3 = New Font("Arial", 8, FontStyle.Bold, GraphicsUnit.Point, 0)
                brush0 = New SolidBrush(Color.FromArgb(8, 231, 0))
                brush1 = Brushes.Black
                brush2 = New SolidBrush(Color.FromArgb(8, 231, 0))
                brush3 = Brushes.Blue
                brush4 = Brushes.Red
                ' update the button image with bitmap
                btnMinimize.BackgroundImage = My.Resources.MinimizeBlack
            Case 1
                ' background meter
                meterPic = New Bitmap(My.Resources._2Meter_Classic)
                ' derived from images
                font1 = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Point, 0)
                font2 = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Point, 0)
                font3 = New Font("Arial", 8, FontStyle.Bold, GraphicsUnit.Point, 0)
                brush0 = Brushes.Blue
                brush1 = Brushes.Black
                brush2 = Brushes.White
                brush3 = Brushes.Blue   ' background of watt indicator
                brush4 = Brushes.Red
                ' update the button image with bitmap
                btnMinimize.BackgroundImage = My.Resources.MinimizeWhite
            Case 5
                ' background meter
                meterPic = New Bitmap(My.Resources._2Meter_Ambra_200)
                ' derived from images
                font1 = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Point, 0)
                font2 = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Point, 0)
                font3 = New Font("Arial", 8, FontStyle.Bold, GraphicsUnit.Point, 0)
                brush0 = New SolidBrush(Color.FromArgb(8, 231, 0))
                brush1 = Brushes.Black
                brush2 = New SolidBrush(Color.FromArgb(8, 231, 0))
                brush3 = Brushes.Blue   ' background of watt indicator
                brush4 = Brushes.Red
                ' update the button image with bitmap
                btnMinimize.BackgroundImage = My.Resources.MinimizeBlack

        End Select

        Me.DoubleBuffered = True
        Me.DoubleBuffered = True
        Me.BorderStyle = Windows.Forms.BorderStyle.None
        Me.Width = meterPic.Width
        Me.Height = meterPic.Height
        Me.BackgroundImage = meterPic


        ' watts meter
        needlePwr = New Needle(3, 0.0, 100.0, 6.0, 23.65, 120.0, 115.0, 130.0, 17.0)
        ' SWR meter
        needleSwr = New Needle(3, 0.0, 4.0, 6.05, 23.75, 120.0, 340.0, 130.0, 17.0)

        Me.ContextMenuStrip = ContextMenuStrip1

        Me.ContextMenuStrip1.ResumeLayout(False)

    End Sub
End Class
