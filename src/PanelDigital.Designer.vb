Imports SWMx.CommonSWMx

Partial Public Class PanelDigital
    Inherits panelBaseClass

    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmAutoscale As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmScale1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmScale2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmExit As System.Windows.Forms.ToolStripMenuItem
    Private components As System.ComponentModel.IContainer
    Friend WithEvents btnMinimize As System.Windows.Forms.Button
    Friend WithEvents tmrRedrawMeter As System.Windows.Forms.Timer

    Private Sub InitializeComponent()

        Me.components = New ComponentModel.Container()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmAutoscale = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmScale1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmScale2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1.SuspendLayout()
        Select Case unitType
            Case 0
                'SWMx001
                Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmExit})
            Case 1
                'SWMx001FS SWMx002FS SWMx003FS SWMx004FS
                Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmAutoscale, Me.tsmScale1, Me.tsmScale2, Me.ToolStripSeparator1, Me.tsmExit})
            Case 2, 4, 5, 6, 7
                'SWMx001LS SWMx002LS SWMx003LS SWMx004LS
                Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmAutoscale, Me.tsmScale1, Me.tsmScale2, Me.ToolStripSeparator1, Me.tsmExit})
            Case 3
                'SWMA2000
                Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmExit})

        End Select
        '
        'ContextMenuStrip1
        '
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

        Me.btnMinimize = New Button

        Me.btnMinimize.Cursor = System.Windows.Forms.Cursors.Arrow

        Me.btnMinimize.Location = New System.Drawing.Point(172, 10)
        Me.btnMinimize.Name = "btnMinimize"
        Me.btnMinimize.Size = New System.Drawing.Size(20, 20)
        Me.btnMinimize.TabIndex = 0
        Me.btnMinimize.FlatAppearance.BorderSize = 0
        Me.btnMinimize.FlatStyle = Windows.Forms.FlatStyle.Flat

        Me.Controls.Add(Me.btnMinimize)

        meterPic = New Bitmap(My.Resources.Pannello_Digitale)
        font1 = New System.Drawing.Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Point, 0)
        font2 = New System.Drawing.Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Point, 0)
        font3 = New System.Drawing.Font("Arial", 8, FontStyle.Bold, GraphicsUnit.Point, 0)
        _brush = Brushes.Black
        brush0 = New SolidBrush(Color.FromArgb(8, 231, 0))

        Me.btnMinimize.BackgroundImage = My.Resources.MinimizeBlack
        Me.PwrBar1 = New PwrBar(13, 13, 154, 34)
        Me.PwrBar1.Scale = PwrBar.scaleType.Scale_100
        Me.PwrBar1.ProgressBarColor = Color.Black
        Me.PwrBar1.Value = 0
        Me.PwrBar1.ValueMax = 0

        Me.BorderStyle = BorderStyle.FixedSingle
        Me.Width = meterPic.Width
        Me.Height = meterPic.Height

        Me.BackgroundImage = meterPic
        Me.DoubleBuffered = True
        Me.BorderStyle = BorderStyle.None

        Me.tmrRedrawMeter = New Timer
        Me.tmrRedrawMeter.Interval = 100
        Me.tmrRedrawMeter.Enabled = True

        Me.ContextMenuStrip = Me.ContextMenuStrip1

        Me.ContextMenuStrip1.ResumeLayout(False)

    End Sub

End Class
