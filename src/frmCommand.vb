''' <summary>
''' A command panel that sends mode, scale and LCD commands to the connected meter through
''' frmConnectSWMx. On load it restores its saved screen position from the registry. It then
''' disables or relabels controls according to TFT_mode and unitType, and preselects the scale radio
''' buttons from the meter data currently held by the frmChA and frmChB panels. On closing,
''' saveCommand writes the position back so the next load can restore it. pushButton lets code on
''' another thread check a scale radio button by marshalling the request through Invoke to
''' AccessForm.
''' </summary>
Public Class frmCommand
    ''' <summary>
    ''' frmX and frmY only carry the saved position from the registry reads to Me.Location during
    ''' Load.
    ''' </summary>
    Dim frmX As Integer
    Dim frmY As Integer

    Private Sub frmCommand_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        saveCommand()
    End Sub

    Private Sub frmCommand_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'restore window position
        frmX = reg.registryRead("Command", "PosX", 0)
        frmY = reg.registryRead("Command", "PosY", 0)

        Me.Location = New Point(frmX, frmY)

        'limit mode buttons in TFT mode
        If TFT_mode Then
            btnAuto.Enabled = False
            btnScale.Enabled = False
            rbScaleAauto.Enabled = False
            rbScaleBAuto.Enabled = False
            grbLCD.Enabled = False
        End If

        ' Unit types not listed keep the designer defaults. flexCabCOM disables both channel
        ' groups, which also skips the scale preselection below because it checks the Enabled
        ' state of each group. The "+" and "-" labels match the types for which the LCD handlers
        ' send CMD_LCDplus and CMD_LCDminus.
        Select Case unitType
            Case UnitTypeDef.flexCabCOM ' unknown
                gbMode.Enabled = False
                gbChannelA.Enabled = False
                gbChannelB.Enabled = False
                grbLCD.Enabled = False
                Exit Select
            Case UnitTypeDef.flexCabV2 ' SWMx COM
                '   unmodified solution
                grbLCD.Visible = False
                Exit Select
            Case UnitTypeDef.USB_SWM6_2MB ' SWMx USB/COM 2MB
                btnLCDon.Text = "+"
                btnLCDoff.Text = "-"
                Exit Select
            Case UnitTypeDef.USB_SWMD_512KB '  SWMD
                gbChannelA.Enabled = False
                gbChannelB.Enabled = False
                btnScale.Enabled = False
                Exit Select
            Case UnitTypeDef.GoLiath '  GoLiath
                btnLCDon.Text = "+"
                btnLCDoff.Text = "-"
                Exit Select
            Case UnitTypeDef.SWM6LC ' SWM6 Liquid Cooled
                Exit Select
            Case UnitTypeDef.USB_SWM6_512KB '  SWM6 USB
                btnLCDon.Text = "+"
                btnLCDoff.Text = "-"
                Exit Select
            ' Only the captions change here; these four buttons still send CMD_SWRA, CMD_SWRB,
            ' CMD_PWRA and CMD_PWRB.
            Case UnitTypeDef.I216_USB ' I216
                btnSwrA.Text = "Analog A"
                btnSwrB.Text = "Analog B"
                btnPwrA.Text = "Digital A"
                btnPwrB.Text = "Digital B"
                Exit Select
        End Select

        ' write to boxes the scale mode
        gbChannelA.Text = "[A] " & channelConfig(chA_idx).channelDescription
        rbScaleA1.Text = channelConfig(chA_idx).scala1Desc
        rbScaleA2.Text = channelConfig(chA_idx).scala2Desc

        Dim m As data.chData
        m = frmChA.panelChA.meterData
        ' fsScala 0 and 3 both select auto, 1 selects the first scale and 2 the second. Any other
        ' value leaves every radio unchanged. Setting Checked does not raise the Click handlers
        ' below, so preselecting does not send a command to the meter.
        If gbChannelA.Enabled = True Then
            Select Case m.fsScala
                Case 0, 3 ' auto
                    rbScaleAauto.Checked = True
                Case 1
                    rbScaleA1.Checked = True
                Case 2
                    rbScaleA2.Checked = True
            End Select
        End If

        gbChannelB.Text = "[B] " & channelConfig(chB_idx).channelDescription
        rbScaleB1.Text = channelConfig(chB_idx).scala1Desc
        rbScaleB2.Text = channelConfig(chB_idx).scala2Desc

        m = frmChB.panelChB.meterData
        If gbChannelB.Enabled = True Then
            Select Case m.fsScala
                Case 0, 3 ' auto
                    rbScaleBAuto.Checked = True
                Case 1
                    rbScaleB1.Checked = True
                Case 2
                    rbScaleB2.Checked = True
            End Select
        End If
    End Sub


    ''' <summary>
    ''' If either coordinate is negative, both are stored as 0. For example, a window at (-8, 120)
    ''' is saved as (0, 0), so the next load does not place it off the left or top edge.
    ''' </summary>
    Sub saveCommand()
        If (Me.Location.X < 0) Or (Me.Location.Y < 0) Then
            reg.registryWrite("Command", "PosX", 0)
            reg.registryWrite("Command", "PosY", 0)
        Else
            reg.registryWrite("Command", "PosX", Me.Location.X)
            reg.registryWrite("Command", "PosY", Me.Location.Y)
        End If
    End Sub


    ''' <summary>
    ''' Every button and radio handler down to rbScaleBAuto_Click follows the same order: it passes
    ''' its command to sendAck, then sends CMD_StartData through sendCMD.
    ''' </summary>
    Private Sub btnAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAuto.Click
        frmConnectSWMx.sendAck(CMD_AutoChannel)
        frmConnectSWMx.sendCMD(CMD_StartData)
    End Sub

    Private Sub btnPwrA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPwrA.Click
        frmConnectSWMx.sendAck(CMD_PWRA)
        frmConnectSWMx.sendCMD(CMD_StartData)
    End Sub

    Private Sub btnPwrB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPwrB.Click
        frmConnectSWMx.sendAck(CMD_PWRB)
        frmConnectSWMx.sendCMD(CMD_StartData)
    End Sub

    Private Sub btnSwrA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSwrA.Click
        frmConnectSWMx.sendAck(CMD_SWRA)
        frmConnectSWMx.sendCMD(CMD_StartData)
    End Sub

    Private Sub btnSwrB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSwrB.Click
        frmConnectSWMx.sendAck(CMD_SWRB)
        frmConnectSWMx.sendCMD(CMD_StartData)
    End Sub

    Private Sub btnAB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAB.Click
        frmConnectSWMx.sendAck(CMD_AB)
        frmConnectSWMx.sendCMD(CMD_StartData)
    End Sub

    Private Sub btnScale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScale.Click
        frmConnectSWMx.sendAck(CMD_ScaleMode)
        frmConnectSWMx.sendCMD(CMD_StartData)
    End Sub


    ''' <summary>
    ''' rbScaleA1 and rbScaleB1 send the 100 scale commands and the second radios send the 1K ones.
    ''' Load and AccessForm tie these same radios to fsScala 1 and 2 and to "Scala1x" and "Scala2x".
    ''' </summary>
    Private Sub rbScaleA1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbScaleA1.Click
        frmConnectSWMx.sendAck(CMD_Scala100A)
        frmConnectSWMx.sendCMD(CMD_StartData)
    End Sub
    Private Sub rbScaleA2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbScaleA2.Click
        frmConnectSWMx.sendAck(CMD_Scala1KA)
        frmConnectSWMx.sendCMD(CMD_StartData)
    End Sub
    Private Sub rbScaleAauto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbScaleAauto.Click
        frmConnectSWMx.sendAck(CMD_ScalaAutoA)
        frmConnectSWMx.sendCMD(CMD_StartData)
    End Sub
    Private Sub rbScaleB1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbScaleB1.Click
        frmConnectSWMx.sendAck(CMD_Scala100B)
        frmConnectSWMx.sendCMD(CMD_StartData)
    End Sub
    Private Sub rbScaleB2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbScaleB2.Click
        frmConnectSWMx.sendAck(CMD_Scala1KB)
        frmConnectSWMx.sendCMD(CMD_StartData)
    End Sub
    Private Sub rbScaleBAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbScaleBAuto.Click
        frmConnectSWMx.sendAck(CMD_ScalaAutoB)
        frmConnectSWMx.sendCMD(CMD_StartData)
    End Sub

    ''' <summary>
    ''' Only the two USB SWM6 types and GoLiath use CMD_LCDminus. Every other type sends
    ''' CMD_LCD_OFF, including types whose LCD group is hidden or disabled. Unlike the mode buttons,
    ''' no CMD_StartData follows.
    ''' </summary>
    Private Sub btnLCDoff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLCDoff.Click
        Select Case unitType
            Case UnitTypeDef.USB_SWM6_2MB, UnitTypeDef.USB_SWM6_512KB
                frmConnectSWMx.sendCMD(CMD_LCDminus)
            Case UnitTypeDef.GoLiath
                frmConnectSWMx.sendCMD(CMD_LCDminus)
            Case Else
                'Old Style (for SWM6 and SWR600)
                frmConnectSWMx.sendCMD(CMD_LCD_OFF)
        End Select
    End Sub
    ''' <summary>
    ''' Same type split as btnLCDoff_Click, with CMD_LCDplus for the newer types and CMD_LCD_ON for
    ''' all others.
    ''' </summary>
    Private Sub btnLCDon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLCDon.Click
        Select Case unitType
            Case UnitTypeDef.USB_SWM6_2MB, UnitTypeDef.USB_SWM6_512KB 'COM and USB Firmware
                frmConnectSWMx.sendCMD(CMD_LCDplus)
            Case UnitTypeDef.GoLiath
                frmConnectSWMx.sendCMD(CMD_LCDplus)
            Case Else
                'Old Style (for SWM6 and SWR600)
                frmConnectSWMx.sendCMD(CMD_LCD_ON)
        End Select

    End Sub


    ''' <summary>
    ''' Me.Invoke runs AccessForm synchronously on the form's UI thread, with the action packed as
    ''' its single argument. The empty Catch drops every failure, including the exception AccessForm
    ''' rethrows, so the caller never learns whether the button was set.
    ''' </summary>
    Public Sub pushButton(ByVal action As String)
        Dim args(0) As Object
        args(0) = action
        Try
            Dim MarshalDelegate As New MarshalToForm(AddressOf AccessForm)
            Me.Invoke(MarshalDelegate, args)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The signature must match AccessForm, because Invoke passes args(0) as its action parameter.
    ''' </summary>
    Private Delegate Sub MarshalToForm(ByVal action As String)
    Private Sub AccessForm(ByVal action As String)
        Try
            ' Only these six strings do anything, and any other action is ignored. Because the
            ' radios are set through Checked, the display follows a scale change reported from
            ' elsewhere without sending a command back to the meter.
            Select Case action
                Case "AutoA"
                    rbScaleAauto.Checked = True
                Case "Scala1A"
                    rbScaleA1.Checked = True
                Case "Scala2A"
                    rbScaleA2.Checked = True
                Case "AutoB"
                    rbScaleBAuto.Checked = True
                Case "Scala1B"
                    rbScaleB1.Checked = True
                Case "Scala2B"
                    rbScaleB2.Checked = True
            End Select

        Catch ex As Exception
            ' After logging, the exception is rethrown, travels back through Invoke to pushButton
            ' and is discarded there.
            CommonFunctions.DisplayException(Me.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            Throw
        End Try
    End Sub

End Class
