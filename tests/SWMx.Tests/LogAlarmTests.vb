Public Class LogAlarmTests
    Inherits ProgramTest

    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "SWMx-tests")
    Private ReadOnly csv As String = Path.Combine(folder, "SWMx.csv")

    Public Sub New()
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Directory.CreateDirectory(folder)
        reg.registryWrite("Main", "DataLogPath", folder)
        reg.registryWrite("Main", "DataTime", 100)
    End Sub

    ''' <summary>
    ''' The log's lines, read on the UI thread, which writes them.
    ''' </summary>
    Private Function rows() As String()
        Return OnUi(Function() If(File.Exists(csv), File.ReadAllLines(csv), New String() {}))
    End Function

    <Fact>
    Public Sub Log_ON_starts_a_fresh_file_with_a_header_and_rows_and_the_menu_stops_it()
        File.WriteAllText(csv, "old session" & vbCrLf)
        reg.registryWrite("Main", "DataClear", True)
        StartUnit()
        StartProgram()
        Typed("A 100 4")
        Assert.True(WaitFor(Function() OnUi(Function() My.Forms.frmChA.panelChA.meterData.wFwd) = 100))

        OnUi(Sub() My.Forms.frmMain.btnDataLog.PerformClick())
        Assert.True(WaitFor(Function() rows().Length >= 3))
        Assert.Equal("Collecting Data", OnUi(Function() My.Forms.frmMain.tssOnLine.Text))
        Assert.Equal("DateTime;PwrDirA;PwrRefA;PwrDirMaxA;PwrRefMaxA;PwrDirB;PwrRefB;PwrDirMaxB;PwrRefMaxB", rows()(0))
        Assert.EndsWith(";100;4;100;4;0;0;0;0", rows()(1))

        OnUi(Sub() My.Forms.frmMain.tsmLog.PerformClick())
        Assert.Equal("Log ON", OnUi(Function() My.Forms.frmMain.btnDataLog.Text))
        Dim written As Integer = rows().Length
        Thread.Sleep(400)
        Assert.Equal(written, rows().Length)
    End Sub

    <Fact>
    Public Sub Log_goes_on_after_a_row_that_could_not_be_written()
        StartUnit()
        StartProgram()
        Typed("A 100 4")
        OnUi(Sub() My.Forms.frmMain.btnDataLog.PerformClick())
        Assert.True(WaitFor(Function() rows().Length >= 2))
        OnUi(Sub() Directory.Delete(folder, True))
        Thread.Sleep(300)
        Directory.CreateDirectory(folder)
        Assert.True(WaitFor(Function() rows().Length >= 2))
        Assert.Equal("Collecting Data", OnUi(Function() My.Forms.frmMain.tssOnLine.Text))
    End Sub

    <Fact>
    Public Sub DataPwrZero_leaves_out_rows_without_power_and_logs_again_when_it_comes()
        reg.registryWrite("Main", "DataPwrZero", True)
        StartUnit()
        StartProgram()

        OnUi(Sub() My.Forms.frmMain.btnDataLog.PerformClick())
        Thread.Sleep(500)
        Assert.Single(rows())
        Typed("A 50 2")
        Assert.True(WaitFor(Function() rows().Length >= 3))
        Assert.EndsWith(";50;2;50;2;0;0;0;0", rows()(1))
    End Sub

    Private ReadOnly trace As String = Path.Combine(folder, "alarm.trace")

    ''' <summary>
    ''' Sets the alarm's mode and delay, with a program of its own that writes a line to the trace
    ''' each time it runs, and starts the program with the unit.
    ''' </summary>
    Private Sub startWithAlarm(ByVal mode As Integer, ByVal delay As Integer)
        Dim script As String = Path.Combine(folder, "alarm.sh")
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "echo run >> '" & trace & "'" & vbLf)
        Process.Start("chmod", "+x """ & script & """").WaitForExit()
        reg.registryWrite("Main", "SwrAlarmMode", mode)
        reg.registryWrite("Main", "SwrAlarmDelay", delay)
        reg.registryWrite("Main", "SwrUserPgm", script)
        StartUnit()
        StartProgram()
    End Sub

    Private Function runs() As Integer
        Return If(File.Exists(trace), File.ReadAllLines(trace).Length, 0)
    End Function

    <Fact>
    Public Sub SWR_alarm_mode_4_runs_the_program_again_until_Disable()
        startWithAlarm(4, 1)

        Typed("A 100 40")
        Assert.True(WaitFor(Function() runs() >= 2, 6000))
        OnUi(Sub() My.Forms.frmMain.btnSwrAlarm.PerformClick())
        Assert.Equal("Enable SWR Alarm", OnUi(Function() My.Forms.frmMain.btnSwrAlarm.Text))
        Thread.Sleep(300)
        Dim ran As Integer = runs()
        Thread.Sleep(1500)
        Assert.Equal(ran, runs())
    End Sub

    <Fact>
    Public Sub SWR_alarm_mode_3_waits_for_the_delay_and_runs_the_program_once()
        startWithAlarm(3, 2)
        Typed("A 100 40")
        Thread.Sleep(1000)
        Typed("A 100 4")
        Thread.Sleep(2500)
        Assert.Equal(0, runs())

        Typed("A 100 40")
        Assert.True(WaitFor(Function() runs() = 1, 6000))
        Thread.Sleep(3000)
        Assert.Equal(1, runs())
        Assert.Equal("Enable SWR Alarm", OnUi(Function() My.Forms.frmMain.btnSwrAlarm.Text))
    End Sub

    <Theory>
    <InlineData(1, 1)>
    <InlineData(2, 2)>
    Public Sub SWR_alarm_modes_1_and_2_show_the_message_once_or_again(ByVal mode As Integer, ByVal messages As Integer)
        startWithAlarm(mode, 1)
        Typed("A 100 40")
        Answer("SWR Alarm Engaged", "OK")
        Thread.Sleep(2500)
        Assert.Equal(messages - 1, Math.Min(1, Boxes("SWR Alarm Engaged").Length))
        Typed("A 100 4")
    End Sub

    <Fact>
    Public Sub SWR_alarm_switches_itself_off_at_the_eleventh_tick()
        startWithAlarm(4, 60)
        Dim tick As Reflection.MethodInfo = GetType(frmMain).GetMethod("tmrSwrAlarm_Tick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        For i As Integer = 1 To 11
            OnUi(Sub() tick.Invoke(My.Forms.frmMain, {Nothing, EventArgs.Empty}))
        Next
        Assert.True(WaitFor(Function() runs() = 10))
        Assert.Equal("Enable SWR Alarm", OnUi(Function() My.Forms.frmMain.btnSwrAlarm.Text))
        Thread.Sleep(500)
        Assert.Equal(10, runs())
    End Sub
End Class
