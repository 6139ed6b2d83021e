Partial Class PanelCrossNeedles

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Private components As System.ComponentModel.IContainer
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmAutoscale As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmScale1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmScale2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmExit As System.Windows.Forms.ToolStripMenuItem

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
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
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmAutoscale, Me.tsmScale1, Me.tsmScale2, Me.ToolStripSeparator1, Me.tsmExit})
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
        'PanelCrossNeedles
        '
        If _meterType = 0 Then
            '_ambra
            meterPic = New System.Drawing.Bitmap(My.Resources._2Meter_Ambra)

            font1 = New System.Drawing.Font("Arial", 12, _
                System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            font2 = New System.Drawing.Font("Lucida Console", 12, _
                System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))

            font3 = New System.Drawing.Font("Lucida Console", 8, _
                System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))


            brush0 = System.Drawing.Brushes.GreenYellow
            brush1 = System.Drawing.Brushes.Black
            brush2 = System.Drawing.Brushes.GreenYellow
            brush3 = System.Drawing.Brushes.Blue

        Else
            'classiC
            meterPic = New System.Drawing.Bitmap(My.Resources._2Meter_Classic)

            font1 = New System.Drawing.Font("Arial", 12, _
                System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            font2 = New System.Drawing.Font("Lucida Console", 12, _
                System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))

            font3 = New System.Drawing.Font("Lucida Console", 8, _
                System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))


            brush0 = System.Drawing.Brushes.Blue
            brush1 = System.Drawing.Brushes.Black
            brush2 = System.Drawing.Brushes.White
            brush3 = System.Drawing.Brushes.Blue
        End If


        Me.DoubleBuffered = True
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle

        Me.Width = meterPic.Width
        Me.Height = meterPic.Height
        Me.BackgroundImage = meterPic

        Me.DoubleBuffered = True
        Me.BorderStyle = System.Windows.Forms.BorderStyle.None


        Button1 = New System.Windows.Forms.Button()
        Button1.Cursor = System.Windows.Forms.Cursors.Arrow
        Button1.Location = New System.Drawing.Point(410, 130)
        Button1.Name = "Button1"
        Button1.Size = New System.Drawing.Size(20, 20)
        Button1.TabIndex = 0
        Button1.Text = "Button1"
        Button1.UseVisualStyleBackColor = True

        Me.Controls.Add(Button1)


        needlePwr = New Needle(3, 0, 100, 6, 23.65, 120, 115, 130, 17)
        needleSwr = New Needle(3, 0, 4, 6.05, 23.75, 120, 340, 130, 17)

        Me.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ContextMenuStrip1.ResumeLayout(False)

        Me.redraw()

    End Sub

End Class
