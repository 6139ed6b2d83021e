<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOnAir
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

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.lblOnAir = New System.Windows.Forms.Label
        Me.tmrBlink = New System.Windows.Forms.Timer(Me.components)
        Me.tmrDelay = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'lblOnAir
        '
        Me.lblOnAir.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblOnAir.AutoSize = True
        Me.lblOnAir.BackColor = System.Drawing.Color.Transparent
        Me.lblOnAir.Font = New System.Drawing.Font("Tahoma", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOnAir.ForeColor = System.Drawing.Color.DarkGray
        Me.lblOnAir.Location = New System.Drawing.Point(0, 0)
        Me.lblOnAir.Margin = New System.Windows.Forms.Padding(0)
        Me.lblOnAir.Name = "lblOnAir"
        Me.lblOnAir.Size = New System.Drawing.Size(218, 58)
        Me.lblOnAir.TabIndex = 1
        Me.lblOnAir.Text = "ON AIR "
        Me.lblOnAir.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tmrBlink
        '
        Me.tmrBlink.Interval = 500
        '
        'tmrDelay
        '
        Me.tmrDelay.Interval = 2000
        '
        'frmOnAir
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(199, 56)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblOnAir)
        Me.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.DoubleBuffered = True
        Me.Name = "frmOnAir"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblOnAir As System.Windows.Forms.Label
    Friend WithEvents tmrBlink As System.Windows.Forms.Timer
    Friend WithEvents tmrDelay As System.Windows.Forms.Timer
End Class
