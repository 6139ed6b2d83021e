Public Class StartTests
    Inherits ProgramTest

    <Fact>
    Public Sub Start_finds_the_unit_reads_its_parameters_and_opens_the_windows()
        StartUnit()
        StartProgram()

        Assert.Equal(C_StatusOnline, OnUi(Function() My.Forms.frmConnectSWMx.status))
        Assert.Equal(CInt(SWM_Type.SWM6), unitType)
        Assert.Equal("01.09", versionFW)
        For Each command As String In {":99", ":910", ":95", ":16", ":93", ":17"}
            Assert.True(UnitGot(command), command)
        Next
        Assert.False(UnitGot(":47"))
        Assert.Equal("Channel A", OnUi(Function() My.Forms.frmMain.btnChA.Text))
        Assert.Equal("Channel B", OnUi(Function() My.Forms.frmMain.btnChB.Text))
        Assert.True(OnUi(Function() My.Forms.frmChA.Visible And My.Forms.frmChB.Visible))
        Assert.True(WaitFor(Function() unitLog.Contains("polling")))
    End Sub

    <Fact>
    Public Sub Start_with_the_bridge_type_unit_also_reads_its_bridge_types()
        StartUnit("2ChSWR-3")
        StartProgram()

        Assert.Equal(T_TYPE_AM, unitType)
        Assert.True(UnitGot(":47"))
    End Sub

    <Fact>
    Public Sub testHid_matches_the_unit_ID_in_any_case_and_refuses_an_unknown_one()
        StartUnit("swm5-2ch")
        StartProgram()
        Assert.Equal(CInt(SWM_Type.SWM5), unitType)
        StopProgram()
        StopUnit()

        StartUnit("XYZ")
        StartProgramLater()
        Assert.True(WaitFor(Function() OnUi(Function() My.Forms.frmConnectSWMx.lblMessage.Text) = "SWMx unit not found."))
        Assert.Equal(0, unitType)
        Assert.Equal(C_StatusOffline, OnUi(Function() My.Forms.frmConnectSWMx.status))
        OnUi(Sub() My.Forms.frmConnectSWMx.btnContinue.PerformClick())
    End Sub

    <Fact>
    Public Sub No_unit_Continue_works_offline_with_default_values()
        File.Delete(devicesFile)
        StartProgramLater()
        Assert.True(WaitFor(Function() OnUi(Function() My.Forms.frmConnectSWMx.lblMessage.Text) = "SWMx unit not found."))
        Assert.True(OnUi(Function() Ctl(My.Forms.frmConnectSWMx, "btnRetry").Visible And Ctl(My.Forms.frmConnectSWMx, "btnExit").Visible))
        OnUi(Sub() My.Forms.frmConnectSWMx.btnContinue.PerformClick())

        Assert.True(WaitFor(Function() OnUi(Function() My.Forms.frmMain.tssOnLine.Text) = "Off Line"))
        Assert.False(OnUi(Function() My.Forms.frmMain.btnCommand.Enabled))
        Assert.Equal(300, dataRead.channelConfig(0).maxSWR)
        Assert.Equal("100W", dataRead.channelConfig(0).scala1Desc)
        Assert.True(OnUi(Function() My.Forms.frmChA.Visible))
    End Sub

    <Fact>
    Public Sub No_unit_Retry_finds_a_unit_started_meanwhile()
        File.Delete(devicesFile)
        StartProgramLater()
        Assert.True(WaitFor(Function() OnUi(Function() My.Forms.frmConnectSWMx.lblMessage.Text) = "SWMx unit not found."))
        StartUnit()
        OnUi(Sub() CType(Ctl(My.Forms.frmConnectSWMx, "btnRetry"), Button).PerformClick())

        Assert.True(WaitFor(Function() OnUi(Function() My.Forms.frmMain.tssOnLine.Text) = "On Line"))
        Assert.Equal(C_StatusOnline, OnUi(Function() My.Forms.frmConnectSWMx.status))
        Assert.True(UnitGot(":16"))
    End Sub
End Class
