Imports System.Net
Imports System.Net.Sockets

Public Class DebugAndExitTests
    Inherits ProgramTest

    Private ReadOnly logFolder As String = Path.Combine(Path.GetTempPath(), "SWMxDebugTest")

    Private Function lines() As String()
        Return OnUi(Function() CType(Ctl(My.Forms.frmLog, "lbHex"), ListBox).Items.Cast(Of String).ToArray())
    End Function

    Private Sub click(ByVal name As String)
        UserClick(Function() Ctl(My.Forms.frmLog, name))
    End Sub

    Private Sub startWithDebugLog()
        If Directory.Exists(logFolder) Then Directory.Delete(logFolder, True)
        Directory.CreateDirectory(logFolder)
        reg.registryWrite("Main", "Debug", True)
        reg.registryWrite("Main", "EnableDebugLog", True)
        reg.registryWrite("Main", "DebugLogPath", logFolder)
        StartUnit()
        StartProgram()
    End Sub

    <Fact>
    Public Sub Debug_log_window_lists_the_log_and_its_buttons_act()
        startWithDebugLog()
        Assert.True(OnUi(Function() My.Forms.frmLog.Visible))
        Assert.Contains(lines(), Function(l) l.Contains("CON: SendACK [:95"))
        Assert.Contains("CON: SendACK [:95", File.ReadAllText(Path.Combine(logFolder, DEBUG_LOG_FILENAME)))

        click("btnStartStop")
        Dim count As Integer = lines().Length
        Log.logMsg(0, "not listed")
        Assert.Equal(count, lines().Length)
        click("btnStartStop")
        click("btnClear")
        Assert.Single(lines())
        Assert.Single(File.ReadAllLines(Path.Combine(logFolder, DEBUG_LOG_FILENAME)).Where(Function(l) l.Contains("LOG: Log window cleared.")))

        click("chbMsgVerbose")
        click("btnTestCmd")
        OnUi(Sub()
                 My.Forms.frmTestCommand.txtCommand.Text = ":910"
                 My.Forms.frmTestCommand.btnSend.PerformClick()
             End Sub)
        Assert.Contains(lines(), Function(l) l.Contains("CON: SendCMD [CMD_LcdOnOff]"))
        Assert.True(UnitGot(":910"))

        click("chbMsgAlive")
        Assert.True(flagAliveMsg)
        Assert.Equal("True", reg.registryRead("Main", "DebugAliveMsg", False).ToString)
        click("chbTopMost")
        Assert.True(OnUi(Function() My.Forms.frmLog.TopMost))
        OnUi(Sub() My.Forms.frmTestCommand.Close())

        Dim list As ListBox = OnUi(Function() CType(Ctl(My.Forms.frmLog, "lbHex"), ListBox))
        OnUi(Sub()
                 My.Forms.frmLog.Close()
                 Log.logMsg(0, "after the window closed")
             End Sub)
        Assert.DoesNotContain(OnUi(Function() list.Items.Cast(Of String).ToArray()), Function(l) l.Contains("after the window closed"))
    End Sub

    <Fact>
    Public Sub Exit_stops_the_polling_switches_the_unit_off_when_set_and_keeps_the_windows_places()
        Dim client As New UdpClient(New IPEndPoint(IPAddress.Loopback, 0))
        client.Client.ReceiveTimeout = 3000
        reg.registryWrite("Net", "IP0", "{me}{127.0.0.1:" & CType(client.Client.LocalEndPoint, IPEndPoint).Port & "}{True}")
        reg.registryWrite("Net", "EnableUDPSend", True)
        reg.registryWrite("Main", "ExitAndSwitchOff", True)
        reg.registryWrite("Main", "OnAirVisible", True)
        reg.registryWrite("Frequency", "Visible", True)
        startWithDebugLog()
        Typed("A 100 4")
        client.Receive(New IPEndPoint(IPAddress.Any, 0))
        OnUi(Sub()
                 My.Forms.frmMain.Location = New Point(30, 400)
                 My.Forms.frmOnAir.Location = New Point(500, 600)
                 My.Forms.frmFrequency.Location = New Point(700, 500)
             End Sub)
        Assert.True(WaitFor(Function() Placed(Function() My.Forms.frmMain, New Point(30, 400)) And Placed(Function() My.Forms.frmOnAir, New Point(500, 600)) And Placed(Function() My.Forms.frmFrequency, New Point(700, 500))))

        StopProgram()
        Assert.True(UnitGot(":911"))
        ' A frame that reached the closed program would log an error or open a message box.
        Thread.Sleep(1000)
        Assert.DoesNotContain("ERROR data", File.ReadAllText(Path.Combine(logFolder, DEBUG_LOG_FILENAME)))
        Assert.Empty(Boxes("Unexpected Exception"))
        StartProgram()
        Assert.Equal(New Point(30, 400), OnUi(Function() My.Forms.frmMain.Location))
        Assert.Equal(New Point(500, 600), OnUi(Function() My.Forms.frmOnAir.Location))
        Assert.Equal(New Point(700, 500), OnUi(Function() My.Forms.frmFrequency.Location))
        client.Close()
    End Sub

    <Fact>
    Public Sub On_Air_blinks_while_power_is_read_and_goes_dark_after_the_delay()
        reg.registryWrite("Main", "OnAirVisible", True)
        reg.registryWrite("Main", "OnAirBlink", True)
        StartUnit()
        StartProgram()
        Typed("A 10 0")
        Assert.True(WaitFor(Function() OnUi(Function() My.Forms.frmOnAir.BackColor) = Color.Red))
        Dim label As Control = OnUi(Function() Ctl(My.Forms.frmOnAir, "lblOnAir"))
        Assert.True(WaitFor(Function() Not OnUi(Function() label.Visible)))

        Typed("A 0 0")
        Assert.True(WaitFor(Function() OnUi(Function() My.Forms.frmOnAir.BackColor) = Color.LightGray))
        Assert.True(OnUi(Function() label.Visible))
        ' The delay has run out: the next airing starts it again from its beginning.
        Assert.False(OnUi(Function() My.Forms.frmOnAir.tmrDelay.Enabled))
    End Sub

    <Fact>
    Public Sub findCMD_puts_the_command_name_before_the_code_and_leaves_unknown_codes()
        startWithDebugLog()
        click("chbMsgVerbose")
        Log.logMsg(2, "CON: SendACK [:95" & vbCr & "].")
        Log.logMsg(2, "CON: SendCMD [:4400100" & vbCr & "].")
        Log.logMsg(2, "CON: SendCMD [:77" & vbCr & "].")
        Dim shown() As String = lines()
        Assert.EndsWith("CON: SendACK [CMD_TakeControl][:95" & vbCr & "].", shown(shown.Length - 3))
        Assert.EndsWith("CON: SendCMD [CMD_SetScaleAdjustA][:4400100" & vbCr & "].", shown(shown.Length - 2))
        Assert.EndsWith("CON: SendCMD [:77" & vbCr & "].", shown(shown.Length - 1))
    End Sub

    <Fact>
    Public Sub logTitle_pads_the_title_with_dashes_to_about_50()
        Dim raised As String = Nothing
        Dim handler As Log.logMsgEvtEventHandler = Sub(msg, type) raised = msg
        Log.debugLogFileName = Path.Combine(Path.GetTempPath(), "SWMxTitle.log")
        Log.flagDebug = True
        AddHandler Log.logMsgEvt, handler
        Try
            Log.logTitle("0123456789")
            Assert.EndsWith("0: " & New String("-"c, 20) & "0123456789" & New String("-"c, 20), raised)
            Log.logTitle(New String("x"c, 49))
            Assert.EndsWith("0: " & New String("x"c, 49), raised)
        Finally
            RemoveHandler Log.logMsgEvt, handler
            Log.flagDebug = False
        End Try
    End Sub

    <Fact>
    Public Sub updateRegistry_clears_settings_older_than_02_04_and_keeps_newer()
        reg.registryWrite("Main", "Version", "01.05")
        reg.registryWrite("ChA", "Name", "Old name")
        StartUnit()
        StartProgram()
        Assert.Equal("Channel A", OnUi(Function() My.Forms.frmMain.btnChA.Text))
        Assert.Equal("01.09", reg.registryRead("Main", "Version", ""))
        StopProgram()

        reg.registryWrite("Main", "Version", "02.10")
        reg.registryWrite("ChA", "Name", "New name")
        StartProgram()
        Assert.Equal("New name", OnUi(Function() My.Forms.frmMain.btnChA.Text))
        Assert.Equal("01.09", reg.registryRead("Main", "Version", ""))
    End Sub
End Class
