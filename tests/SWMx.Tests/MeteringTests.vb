Public Class MeteringTests
    Inherits ProgramTest

    Private Function channel(ByVal n As Integer) As data.chData
        Return OnUi(Function() If(n = 0, My.Forms.frmChA.panelChA.meterData, My.Forms.frmChB.panelChB.meterData))
    End Function

    <Fact>
    Public Sub Live_readings_reach_the_channel_windows_the_frequency_and_On_Air_until_the_unit_goes()
        reg.registryWrite("Main", "OnAirVisible", True)
        StartUnit()
        StartProgram()

        Typed("A 100 4")
        Typed("B 10 0")
        Typed("F 14074000")
        Assert.True(WaitFor(Function() channel(0).wFwd = 100 And channel(1).wFwd = 10))
        Assert.Equal(1.5!, channel(0).swrValue)
        Assert.Equal(4.0!, channel(0).wRev)
        Assert.Equal(1.0!, channel(1).swrValue)
        Assert.Equal(0, channel(0).swrAlarm)
        Assert.Equal(Format(14074.0, "###,###,##0.0"), OnUi(Function() My.Forms.frmFrequency.lblFrequency.Text))
        Assert.Equal(Color.Red, OnUi(Function() My.Forms.frmOnAir.BackColor))

        Typed("A 100 40")
        Assert.True(WaitFor(Function() channel(0).swrAlarm = 1))
        Typed("A 0 0")
        Assert.True(WaitFor(Function() channel(0).wFwd = 0 And channel(0).wFwdMax = 0))
        Assert.Equal(1.0!, channel(0).swrValue)

        Typed("quit")
        Assert.True(WaitFor(Function() OnUi(Function() My.Forms.frmMain.tssOnLine.Text) = "Off Line"))
        Assert.Equal(0!, channel(1).wFwd)
        Assert.Equal("--.--", versionFW)
    End Sub
End Class
