''' <summary>
''' Channel A's window: it hosts the channel's meter panel, in the style of setting ChA "Meter".
''' The ChA button of frmMain shows and minimizes it.
''' </summary>
Public Class frmChA
    Public WithEvents panelChA As panelBaseClass

    Public Sub New()
        InitializeComponent()
        panelChA = newMeterPanel(0)
        Me.Controls.Add(panelChA)
        Me.ClientSize = panelChA.Size
        Me.Icon = My.Resources.A
    End Sub

    Private Sub frmChA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = dataRead.channelConfig(0).channelDescription
        Me.TopMost = registryRead("ChA", "OnTop", False)
        Me.Location = New Point(registryRead("ChA", "PosX", 0), registryRead("ChA", "PosY", 0))
        Me.WindowState = registryRead("ChA", "WindowState", FormWindowState.Normal)
    End Sub

    Private Sub panelChA_minimizeParent(ByVal sender As Object, ByVal parameter As Integer) Handles panelChA.minimizeParent
        frmMain.btnChA_Click(Me, Nothing)
    End Sub

    Public Sub saveChA()
        ' A minimized window keeps the position it had before.
        If Me.WindowState <> FormWindowState.Minimized Then
            registryWrite("ChA", "PosX", Me.Location.X)
            registryWrite("ChA", "PosY", Me.Location.Y)
        End If
        registryWrite("ChA", "WindowState", CInt(Me.WindowState))
    End Sub
End Class
