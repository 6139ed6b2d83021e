''' <summary>
''' A channel's window: it hosts the channel's meter panel, in the style of the channel's "Meter"
''' setting, and keeps its place in the channel's settings. frmMain's channel button shows and
''' minimizes it, as the panel's own minimize button does.
''' </summary>
Public MustInherit Class frmChannel
    Inherits System.Windows.Forms.Form

    Protected WithEvents panel As panelBaseClass
    Private ReadOnly channel As Integer
    Private ReadOnly section As String

    Protected Sub New(ByVal channel As Integer)
        Me.channel = channel
        section = If(channel = chA_idx, "ChA", "ChB")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ControlBox = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        ' Before the size: a window without text and control box has no caption bar.
        Me.Text = dataRead.channelConfig(channel).channelDescription
        Me.Icon = If(channel = chA_idx, My.Resources.A, My.Resources.B)
        panel = newMeterPanel(channel)
        Me.Controls.Add(panel)
        Me.ClientSize = panel.Size
    End Sub

    Private Sub frmChannel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.TopMost = registryRead(section, "OnTop", False)
        Me.Location = New Point(registryRead(section, "PosX", 0), registryRead(section, "PosY", 0))
        Me.WindowState = registryRead(section, "WindowState", FormWindowState.Normal)
    End Sub

    Private Sub panel_minimizeParent(ByVal sender As Object, ByVal parameter As Integer) Handles panel.minimizeParent
        If channel = chA_idx Then frmMain.btnChA_Click(Me, Nothing) Else frmMain.btnChB_Click(Me, Nothing)
    End Sub

    Protected Sub savePlace()
        ' A minimized window keeps the position it had before.
        If Me.WindowState <> FormWindowState.Minimized Then
            registryWrite(section, "PosX", Me.Location.X)
            registryWrite(section, "PosY", Me.Location.Y)
        End If
        registryWrite(section, "WindowState", CInt(Me.WindowState))
    End Sub
End Class
