Public Class WindowTests
    Inherits ProgramTest

    <Theory>
    <InlineData(0, "Panel2Meter")>
    <InlineData(3, "Panel1Meter")>
    <InlineData(4, "PanelDigital")>
    Public Sub Channel_windows_host_the_meter_style_of_their_setting(ByVal meter As Integer, ByVal panel As String)
        reg.registryWrite("ChA", "Meter", meter)
        reg.registryWrite("ChB", "Meter", meter)
        reg.registryWrite("ChB", "Name", "Dummy load")
        StartUnit()
        StartProgram()

        Assert.Equal(panel, OnUi(Function() My.Forms.frmChA.panelChA.GetType().Name))
        Assert.Equal(panel, OnUi(Function() My.Forms.frmChB.panelChB.GetType().Name))
        Assert.Equal("Dummy load", OnUi(Function() My.Forms.frmChB.Text))
        Assert.Equal(OnUi(Function() My.Forms.frmChA.panelChA.Size), OnUi(Function() My.Forms.frmChA.ClientSize))
    End Sub

    <Fact>
    Public Sub Channel_buttons_and_panel_minimize_toggle_the_windows_and_their_places_are_kept()
        StartUnit()
        StartProgram()
        ' The window manager takes the new windows a moment after the start.
        Assert.True(WaitFor(Function() Placed(Function() My.Forms.frmChA)))
        OnUi(Sub() My.Forms.frmMain.btnChA.PerformClick())
        Assert.True(WaitFor(Function() OnUi(Function() My.Forms.frmChA.WindowState) = FormWindowState.Minimized))
        OnUi(Sub() My.Forms.frmMain.btnChA.PerformClick())
        Assert.True(WaitFor(Function() OnUi(Function() My.Forms.frmChA.WindowState) = FormWindowState.Normal))

        OnUi(Sub() My.Forms.frmChB.panelChB.processingEventMinimize(Nothing, 0))
        Assert.True(WaitFor(Function() OnUi(Function() My.Forms.frmChB.WindowState) = FormWindowState.Minimized))
        Assert.Equal(FlatStyle.System, OnUi(Function() My.Forms.frmMain.btnChB.FlatStyle))
        OnUi(Sub() My.Forms.frmChA.Location = New Point(200, 300))
        Assert.True(WaitFor(Function() Placed(Function() My.Forms.frmChA, New Point(200, 300))))

        StopProgram()
        StartProgram()
        Assert.Equal(New Point(200, 300), OnUi(Function() My.Forms.frmChA.Location))
        Assert.True(WaitFor(Function() OnUi(Function() My.Forms.frmChA.WindowState) = FormWindowState.Normal))
        Assert.True(WaitFor(Function() OnUi(Function() My.Forms.frmChB.WindowState) = FormWindowState.Minimized))
    End Sub

    <Fact>
    Public Sub About_shows_the_program_and_unit_versions()
        StartUnit()
        StartProgram()
        ' The main window first opens wider than its fixed size, with room for the whole menu bar.
        Assert.True(WaitFor(Function() OnUi(Function() My.Forms.frmMain.Width = My.Forms.frmMain.MaximumSize.Width)))
        Assert.Equal(ToolStripItemPlacement.Main, OnUi(Function() My.Forms.frmMain.tsmAbout.Placement))
        OnUiLater(Sub() My.Forms.frmMain.tsmAbout.PerformClick())

        Assert.True(WaitFor(Function() OnUi(Function() My.Forms.frmAbout.Visible)))
        Dim text As String = OnUi(Function() My.Forms.frmAbout.lblAbout.Text)
        Assert.Contains(CURRENT_SW, text)
        Assert.Contains("01.09", text)
        OnUi(Sub() My.Forms.frmAbout.btnOK.PerformClick())
        Assert.True(WaitFor(Function() Not OnUi(Function() My.Forms.frmAbout.Visible)))
    End Sub

    ''' <summary>
    ''' True when the unit has been polled again since it got the command.
    ''' </summary>
    Private Function pollingSince(ByVal command As String) As Boolean
        SyncLock unitLog
            Return unitLog.Skip(unitLog.FindLastIndex(Function(l) l.StartsWith(command & " ->"))).Contains("polling")
        End SyncLock
    End Function

    <Fact>
    Public Sub Test_command_window_sends_and_receives_with_streaming_paused()
        StartUnit()
        StartProgram()
        OnUi(Sub() My.Forms.frmTestCommand.Show())

        OnUi(Sub()
                 My.Forms.frmTestCommand.txtCommand.Text = ":16"
                 My.Forms.frmTestCommand.btnSendReceive.PerformClick()
                 My.Forms.frmTestCommand.txtCommand.Text = ":910"
                 My.Forms.frmTestCommand.btnSend.PerformClick()
             End Sub)
        Assert.Equal(":16 -> :000250001000100003000030000750009000075000900000350000000000",
                     OnUi(Function() My.Forms.frmTestCommand.lstAnswer.Items(0)))
        Assert.True(UnitGot(":910"))
        Thread.Sleep(300)
        Assert.False(pollingSince(":910"))

        OnUi(Sub() My.Forms.frmTestCommand.Close())
        Assert.True(WaitFor(Function() pollingSince(":910")))
    End Sub
End Class
