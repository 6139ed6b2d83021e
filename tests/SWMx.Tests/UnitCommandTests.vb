Imports System.Reflection

''' <summary>
''' The unit commands of the panel menus, the command window and Setup, and the rules they rest on.
''' </summary>
Public Class UnitCommandTests
    Inherits ProgramTest

    ''' <summary>
    ''' The lines the unit logged for the command (the text before " -> ").
    ''' </summary>
    Private Function unitGotCount(ByVal command As String) As Integer
        SyncLock unitLog
            Return unitLog.Where(Function(l) l.StartsWith(command & " ->")).Count()
        End SyncLock
    End Function

    ''' <summary>
    ''' True once the unit has logged :11 after its last line for the command.
    ''' </summary>
    Private Function syncedAfter(ByVal command As String) As Boolean
        SyncLock unitLog
            Return unitLog.Skip(unitLog.FindLastIndex(Function(l) l.StartsWith(command & " ->"))).Any(Function(l) l.StartsWith(":11 ->"))
        End SyncLock
    End Function

    Private Function menuItem(ByVal menu As ContextMenuStrip, ByVal name As String) As ToolStripMenuItem
        Return CType(menu.Items(name), ToolStripMenuItem)
    End Function

    <Theory>
    <InlineData(0)>
    <InlineData(3)>
    <InlineData(4)>
    Public Sub Panel_menu_sets_the_range_mirrors_it_in_the_command_window_and_exits(ByVal meter As Integer)
        reg.registryWrite("ChA", "Meter", meter)
        StartUnit()
        StartProgram()
        OnUi(Sub() My.Forms.frmMain.btnCommand.PerformClick())
        Dim menu As ContextMenuStrip = OnUi(Function() My.Forms.frmChA.panelChA.ContextMenuStrip)
        ' The panel has the unit's range (auto) from its first reading on.
        Assert.True(WaitFor(Function() OnUi(Function() My.Forms.frmChA.panelChA.meterData.fsScala) = 0))

        OnUi(Sub() menu.Show(My.Forms.frmChA.panelChA, New Point(10, 10)))
        Assert.Equal({"100W", "1KW"}, OnUi(Function() {menuItem(menu, "tsmScale1").Text, menuItem(menu, "tsmScale2").Text}))
        Assert.True(OnUi(Function() menuItem(menu, "tsmAutoscale").Checked))
        OnUi(Sub() menuItem(menu, "tsmScale2").PerformClick())
        Assert.True(UnitGot(":32"))
        Assert.True(UnitGot(":11"))
        Assert.True(OnUi(Function() My.Forms.frmCommand.rbScaleA2.Checked))

        Assert.True(WaitFor(Function() OnUi(Function() My.Forms.frmChA.panelChA.meterData.fsScala) = 2))
        OnUi(Sub()
                 menu.Close()
                 menu.Show(My.Forms.frmChA.panelChA, New Point(10, 10))
             End Sub)
        Assert.True(OnUi(Function() menuItem(menu, "tsmScale2").Checked And Not menuItem(menu, "tsmAutoscale").Checked))

        OnUi(Sub() menuItem(menu, "tsmExit").PerformClick())
        Assert.True(OnUi(Function() My.Forms.m_frmMain.IsDisposed))
    End Sub

    ''' <summary>
    ''' Each enabled mode and range button sends its command then :11; the LCD buttons send
    ''' on/off or brightness as the unit type allows.
    ''' </summary>
    <Theory>
    <InlineData("SWM6-2CH", "0", ":910", ":911", "")>
    <InlineData("2ChSWR-3", "0", ":36+", ":36-", "")>
    <InlineData("QRP-SWM3", "0", ":910", ":911", "gbChannelA gbChannelB btnScale")>
    <InlineData("SWM6-2CH", "1", "", "", "btnAuto btnScale rbScaleAauto rbScaleBAuto grbLCD")>
    Public Sub Command_window_sends_what_the_unit_type_allows(ByVal unitID As String, ByVal tft As String, ByVal lcdOn As String, ByVal lcdOff As String, ByVal disabled As String)
        StartUnit(unitID, "01.09", tft)
        StartProgram()
        OnUi(Sub() My.Forms.frmMain.btnCommand.PerformClick())
        Dim form As frmCommand = OnUi(Function() My.Forms.frmCommand)
        Dim buttons As New Dictionary(Of String, String) From {
            {"btnAuto", ":00"}, {"btnSwrA", ":01"}, {"btnSwrB", ":02"}, {"btnAB", ":03"}, {"btnPwrA", ":04"},
            {"btnPwrB", ":05"}, {"btnScale", ":06"}, {"rbScaleAauto", ":30"}, {"rbScaleA1", ":31"}, {"rbScaleA2", ":32"},
            {"rbScaleBAuto", ":33"}, {"rbScaleB1", ":34"}, {"rbScaleB2", ":35"}, {"btnLCDon", lcdOn}, {"btnLCDoff", lcdOff}}

        For Each button As KeyValuePair(Of String, String) In buttons
            Dim name As String = button.Key
            Dim enabled As Boolean = OnUi(Function() Ctl(form, name).Enabled And Ctl(form, name).Parent.Enabled)
            Assert.Equal(Not disabled.Split(" "c).Any(Function(d) d = name Or d = OnUi(Function() Ctl(form, name).Parent.Name)), enabled)
            If Not enabled Then Continue For
            OnUi(Sub() CType(Ctl(form, name), Object).PerformClick())
            Assert.True(UnitGot(button.Value), name)
            If name.StartsWith("btnLCD") Then Continue For
            Assert.True(WaitFor(Function() syncedAfter(button.Value)), name)
            ' Polling goes on beside the command, and sendAck still reads the unit's ACK itself.
            Assert.Equal(1, unitGotCount(button.Value))
        Next
    End Sub

    Private Sub openSetUp()
        OnUiLater(Sub() My.Forms.frmMain.tsmSetUp.PerformClick())
        Assert.True(WaitFor(Function() OnUi(Function() My.Forms.m_frmSetUp IsNot Nothing AndAlso My.Forms.m_frmSetUp.Visible)))
    End Sub

    Private Function callSetUp(ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return OnUi(Function() GetType(frmSetUp).GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(My.Forms.frmSetUp, args))
    End Function

    <Fact>
    Public Sub Setup_opens_with_the_units_values_and_writes_its_counter_and_scale_adjust()
        StartUnit()
        StartProgram()
        openSetUp()
        Dim setUp As frmSetUp = OnUi(Function() My.Forms.frmSetUp)

        Assert.True(UnitGot(":40") And UnitGot(":42") And UnitGot(":45"))
        Assert.Equal({10D, 100D, 25D, 35D, 100D}, OnUi(Function() {setUp.nudDelay1.Value, setUp.nudDelay2.Value, setUp.nudnFwdMin.Value, setUp.nudScaleDelay.Value, setUp.nudChAScaleAdjust.Value}))
        Assert.Equal({"100W", "1KW"}, OnUi(Function() {setUp.PanelSetUpChannel1.comboScaleMult1.Text, setUp.PanelSetUpChannel1.comboScaleMult2.Text}))

        OnUi(Sub()
                 setUp.btnPresetMedium.PerformClick()
                 setUp.tbpSetUp.SelectedTab = setUp.tbpFrequency
                 setUp.nudFreqAdjust.Value = 7
                 setUp.nudFreqOffset.Value = -1000
                 setUp.btnUpdateSWMx.PerformClick()
                 setUp.tbpSetUp.SelectedTab = setUp.tbpAdvanced
                 setUp.nudChAScaleAdjust.Value = 120
                 setUp.btnChAScaleAdjust.PerformClick()
             End Sub)
        Assert.Equal({5D, 50D}, OnUi(Function() {setUp.nudDelay1.Value, setUp.nudDelay2.Value}))
        Assert.True(UnitGot(":41<07><00><0D>"))
        Assert.True(UnitGot(":43<18><FC><FF><FF><0D>"))
        Assert.True(UnitGot(":4400120"))

        OnUi(Sub() setUp.btnExit.PerformClick())
        Assert.True(WaitFor(Function() OnUi(Function() My.Forms.frmMain.Enabled)))
    End Sub

    ''' <summary>
    ''' Save's unit traffic, as updateParameters sends it before the restart.
    ''' </summary>
    <Fact>
    Public Sub Save_sends_only_what_changed_in_five_digit_fields_and_the_names_once()
        StartUnit()
        StartProgram()
        openSetUp()
        OnUi(Sub()
                 Dim setUp As frmSetUp = My.Forms.frmSetUp
                 setUp.nudDelay1.Value = 3
                 setUp.PanelSetUpChannel0.nudScaleMin.Value = 5
                 setUp.PanelSetUpChannel1.nudMaxSwr.Value = 250
                 setUp.PanelSetUpChannel0.comboScaleMult2.Text = "2KW"
                 setUp.PanelSetUpChannel0.tbChannelDesc.Text = "HF"
             End Sub)
        callSetUp("updateParameters")

        For Each command As String In {":2300003", ":2500050", ":2200250", ":371514", ":51" & "HF".PadRight(15) & "Channel B".PadRight(15), ":502"}
            Assert.Equal(1, unitGotCount(command))
        Next
        For Each unchanged As String In {":20", ":21", ":24", ":26", ":27", ":28", ":29", ":46"}
            Assert.False(unitLog.Any(Function(l) l.StartsWith(unchanged)), unchanged)
        Next
        Assert.Equal("HF", reg.registryRead("ChA", "Name", ""))
        OnUi(Sub() My.Forms.frmSetUp.btnExit.PerformClick())
    End Sub

    <Fact>
    Public Sub Setup_without_the_unit_warns_Cancel_leaves_and_OK_edits_the_local_settings_only()
        File.Delete(devicesFile)
        StartProgramLater()
        Assert.True(WaitFor(Function() OnUi(Function() My.Forms.frmConnectSWMx.lblMessage.Text) = "SWMx unit not found."))
        OnUi(Sub() My.Forms.frmConnectSWMx.btnContinue.PerformClick())

        OnUiLater(Sub() My.Forms.frmMain.tsmSetUp.PerformClick())
        Answer("SWR Meter", "Cancel")
        Assert.True(WaitFor(Function() OnUi(Function() My.Forms.frmMain.Enabled And Not My.Forms.frmSetUp.Visible)))
        OnUiLater(Sub() My.Forms.frmMain.tsmSetUp.PerformClick())
        Answer("SWR Meter", "OK")
        ' Load goes on after the box and fills the names from the settings.
        Assert.True(WaitFor(Function() OnUi(Function() My.Forms.frmSetUp.Visible And My.Forms.frmSetUp.PanelSetUpChannel0.tbChannelDesc.Text = "Channel A")))
        Assert.False(OnUi(Function() My.Forms.frmSetUp.gbBridgeParameters.Enabled Or My.Forms.frmSetUp.gbFreq.Enabled))
        OnUi(Sub() My.Forms.frmSetUp.PanelSetUpChannel0.tbChannelDesc.Text = "HF")
        callSetUp("updateParameters")
        Assert.Equal("HF", reg.registryRead("ChA", "Name", ""))
    End Sub

    <Fact>
    Public Sub Factory_default_sends_the_default_parameters_the_counter_and_the_reset()
        StartUnit()
        StartProgram()
        openSetUp()
        callSetUp("setFactoryDefault")

        For Each command As String In {":2300010", ":2400100", ":2000025", ":2900035", ":2100300", ":2500750", ":2600900",
                                       ":3800000", ":2200300", ":2700750", ":2800900", ":3900000", ":371414",
                                       ":41<05><00><0D>", ":43<00><00><00><00><0D>", ":90"}
            Assert.True(UnitGot(command), command)
        Next
        OnUi(Sub() My.Forms.frmSetUp.btnExit.PerformClick())
    End Sub

    <Fact>
    Public Sub numeroScala_gives_the_code_of_a_scale_name_and_1_for_an_unknown_one()
        Dim setUp As frmSetUp = OnUi(Function() New frmSetUp)
        Dim numeroScala As MethodInfo = GetType(frmSetUp).GetMethod("numeroScala", BindingFlags.Instance Or BindingFlags.NonPublic)
        Assert.Equal({"9", "8", "5", "1", "1"}, {"10W", "1.5KW", "2KW", "2 KW", ""}.Select(Function(name) CStr(numeroScala.Invoke(setUp, {name}))))
        OnUi(Sub() setUp.Dispose())
    End Sub

    <Fact>
    Public Sub prepChDescr_pads_or_cuts_each_name_to_15_characters()
        Dim setUp As frmSetUp = OnUi(Function() New frmSetUp)
        setUp.PanelSetUpChannel0.tbChannelDesc.Text = "HF"
        setUp.PanelSetUpChannel1.tbChannelDesc.Text = "Dummy load 2 kW max"
        Dim command As String = CStr(GetType(frmSetUp).GetMethod("prepChDescr", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(setUp, Nothing))
        Assert.Equal(":51HF" & New String(" "c, 13) & "Dummy load 2 kW" & vbCr, command)
        OnUi(Sub() setUp.Dispose())
    End Sub
End Class
