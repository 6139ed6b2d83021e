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

    <Fact>
    Public Sub SWR_alarm_mode_4_runs_the_program_again_until_Disable()
        Dim trace As String = Path.Combine(folder, "alarm.trace")
        Dim script As String = Path.Combine(folder, "alarm.sh")
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "echo run >> '" & trace & "'" & vbLf)
        Process.Start("chmod", "+x """ & script & """").WaitForExit()
        reg.registryWrite("Main", "SwrAlarmMode", 4)
        reg.registryWrite("Main", "SwrAlarmDelay", 1)
        reg.registryWrite("Main", "SwrUserPgm", script)
        StartUnit()
        StartProgram()

        Typed("A 100 40")
        Assert.True(WaitFor(Function() File.Exists(trace) AndAlso File.ReadAllLines(trace).Length >= 2, 6000))
        OnUi(Sub() My.Forms.frmMain.btnSwrAlarm.PerformClick())
        Assert.Equal("Enable SWR Alarm", OnUi(Function() My.Forms.frmMain.btnSwrAlarm.Text))
        Thread.Sleep(300)
        Dim runs As Integer = File.ReadAllLines(trace).Length
        Thread.Sleep(1500)
        Assert.Equal(runs, File.ReadAllLines(trace).Length)
    End Sub
End Class
