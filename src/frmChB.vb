''' <summary>
''' Channel B's window: it hosts the channel's meter panel, in the style of setting ChB "Meter".
''' The ChB button of frmMain shows and minimizes it.
''' </summary>
Public Class frmChB
    Public WithEvents panelChB As panelBaseClass

    Public Sub New()
        InitializeComponent()
        panelChB = newMeterPanel(1)
        Me.Controls.Add(panelChB)
        Me.ClientSize = panelChB.Size
        Me.Icon = My.Resources.B
    End Sub

    Private Sub frmChB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = dataRead.channelConfig(1).channelDescription
        Me.TopMost = registryRead("ChB", "OnTop", False)
        Me.Location = New Point(registryRead("ChB", "PosX", 0), registryRead("ChB", "PosY", 0))
        Me.WindowState = registryRead("ChB", "WindowState", FormWindowState.Normal)
    End Sub

    Private Sub panelChB_minimizeParent(ByVal sender As Object, ByVal parameter As Integer) Handles panelChB.minimizeParent
        frmMain.btnChB_Click(Me, Nothing)
    End Sub

    Public Sub saveChB()
        ' A minimized window keeps the position it had before.
        If Me.WindowState <> FormWindowState.Minimized Then
            registryWrite("ChB", "PosX", Me.Location.X)
            registryWrite("ChB", "PosY", Me.Location.Y)
        End If
        registryWrite("ChB", "WindowState", CInt(Me.WindowState))
    End Sub
End Class
