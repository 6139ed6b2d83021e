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

    <Theory>
    <InlineData(0)>
    <InlineData(2)>
    Public Sub With_PeakDown_0_the_live_needle_follows_a_falling_reading(ByVal meter As Integer)
        reg.registryWrite("ChA", "Meter", meter)
        reg.registryWrite("ChA", "PeakDown", 0)
        StartUnit()
        StartProgram()
        Dim panel As panelBaseClass = OnUi(Function() My.Forms.frmChA.panelChA)
        Dim needle As Reflection.FieldInfo = panel.GetType().GetField("wFwdBlack", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)

        Typed("A 100 4")
        Assert.True(WaitFor(Function() OnUi(Function() CSng(needle.GetValue(panel))) = 100))
        Typed("A 10 0")
        Assert.True(WaitFor(Function() OnUi(Function() CSng(needle.GetValue(panel))) = 10))
    End Sub

    ''' <summary>
    ''' A panel whose channel is set again, to another channel, draws that channel's name on the
    ''' background as loaded, as a new panel of that channel does.
    ''' </summary>
    <Fact>
    Public Sub A_panels_channel_set_again_shows_that_channels_name_alone()
        dataRead.readLocalConfig()
        Dim kinds() As Func(Of Integer, panelBaseClass) = {Function(ch) New Panel2Meter(0, ch), Function(ch) New Panel1Meter(2, ch),
                                                           Function(ch) New PanelDigital(ch), Function(ch) New PanelCrossNeedles(0, ch)}
        For Each kind As Func(Of Integer, panelBaseClass) In kinds
            Dim differs As String = OnUi(Function()
                                             Dim panels() As panelBaseClass = {kind(0), kind(1)}
                                             panels(0).channelNumber = 0
                                             panels(0).channelNumber = 1
                                             panels(1).channelNumber = 1
                                             Dim a As Bitmap = CType(panels(0).BackgroundImage, Bitmap)
                                             Dim b As Bitmap = CType(panels(1).BackgroundImage, Bitmap)
                                             Dim equal As Boolean = Enumerable.Range(0, a.Width * a.Height).All(Function(k) a.GetPixel(k Mod a.Width, k \ a.Width) = b.GetPixel(k Mod a.Width, k \ a.Width))
                                             For Each panel As panelBaseClass In panels
                                                 stopTimers(panel)
                                                 panel.Dispose()
                                             Next
                                             Return If(equal, "", panels(0).GetType().Name)
                                         End Function)
            Assert.Equal("", differs)
        Next
    End Sub
End Class
