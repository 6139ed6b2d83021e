''' <summary>
''' Setup dialog. It loads settings from the registry and from the unit's cached configuration in
''' dataRead, and writes them back on Save. The device is only written to while
''' frmConnectSWMx.status is C_StatusOnline.
''' </summary>
Public Class frmSetUp

    ''' <summary>
    ''' Holds the forced serial port name that readParameters reads from the UsbPort/ForcedPort
    ''' registry value. It stays "COM1" until that read succeeds, and the code expects a
    ''' three-character prefix followed by a number.
    ''' </summary>
    Private myPortName As String = "COM1"
    Private openSet As Boolean
    Private portList As New ArrayList

    ''' <summary>
    ''' Logs the end of setup mode. This also runs when Load closes the form early because the user
    ''' cancelled the not-connected prompt, so each "Start SETUP mode" title is paired with an exit
    ''' title.
    ''' </summary>
    Private Sub frmSetUp_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Log.logTitle("Exit SETUP mode")
    End Sub

    ''' <summary>
    ''' Prepares the dialog in a fixed order. It first checks the link: offline it disables
    ''' device-bound groups, online it reads hidden device values. It then fills the combo boxes,
    ''' loads the stored values, and hides tabs and controls the unit does not use. The combos must
    ''' be filled before readParameters, because that method sets SelectedIndex on them.
    ''' </summary>
    Private Sub frmSetUp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Log.logTitle("Start SETUP mode")

        'ON-LINE check
        If (frmConnectSWMx.status <> C_StatusOnline) Then
            ' The bridge and frequency groups cannot be written while offline, so they are locked.
            ' Every other tab stays editable, so registry-only settings can still be changed and
            ' saved.
            gbBridgeParameters.Enabled = False
            PanelSetUpChannel0.gbBridge.Enabled = False
            PanelSetUpChannel1.gbBridge.Enabled = False

            gbFreq.Enabled = False
            Dim rep As Integer = MsgBox("The SWM unit is not connected." & Chr(13) & "The SWM unit Parameters could be initialized at default values." & Chr(13), MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation, "SWR Meter")
            ' Cancel closes the form from inside Load. Exit Sub then skips the combo filling and
            ' readParameters, so none of the later setup code runs for this instance.
            If rep = vbCancel Then Debug.Print("SETUP NOT CONNECTED, cancel and EXIT setup mode") : Me.Close() : Exit Sub
            Log.logMsg(MessageType.Warning, "SET: NOT CONNECTED, continue SETUP mode")
        Else
            ' Continuous reception is paused around the direct request/reply exchanges below so
            ' the replies read here are not mixed with the polling stream. It is restarted once
            ' the reads are done.
            frmConnectSWMx.stopContinuosRxData()

            'Retrieve hidden parameters
            Select Case unitType
                ' A connected unit that reports no type gets no frequency controls. The
                ' hidden-parameter reads below are skipped for it.
                Case SWM_Type.None ' 00 = SWMx connected but not initialized
                    cbFreq.Enabled = False
                    gbFreq.Enabled = False
                Case SWM_Type.SWM4, SWM_Type.SWM5, SWM_Type.SWM6
                    ' // 40 = R,  2 bytes
                    Dim rxData(64) As Byte
                    ' The expected reply length is 3: the value is read from offset 1, so byte 0
                    ' is skipped and the next two bytes hold the Int16. BitConverter uses host
                    ' byte order.
                    rxData = frmConnectSWMx.sendAndReceiveBuffer(CMD_GetFreqAdjust, 3)
                    Try
                        ' The catch below is empty. A reply that is too short, or a value outside
                        ' the NumericUpDown range (which throws ArgumentOutOfRangeException),
                        ' leaves the control at its designer value with no log line.
                        nudFreqAdjust.Value = BitConverter.ToInt16(rxData, 1)
                        Log.logMsg(MessageType.Normal, "SET: Read FreqAdjust [" & nudFreqAdjust.Value.ToString & "].")
                    Catch ex As Exception

                    End Try

                    '// 42 = R, rx4bytes long integer
                    rxData = frmConnectSWMx.sendAndReceiveBuffer(CMD_GetFreqOffset, 5)
                    Try
                        ' Same pattern as the frequency adjust read, but the reply length is 5, so
                        ' bytes 1 to 4 are read as an Int32.
                        nudFreqOffset.Value = BitConverter.ToInt32(rxData, 1)
                        Log.logMsg(MessageType.Normal, "SET: Read FreqOffset [" & nudFreqOffset.Value.ToString & "].")
                    Catch ex As Exception

                    End Try

                    '// 45R,  2 bytes
                    rxData = frmConnectSWMx.sendAndReceiveBuffer(CMD_GetScaleAdjustA & Chr(13), 3)
                    Try
                        ' The scale-adjust value is read for every SWM4/5/6 unit. Its controls are
                        ' hidden later for any type other than SWM6.
                        nudChAScaleAdjust.Value = BitConverter.ToInt16(rxData, 1)
                        Log.logMsg(MessageType.Normal, "SET: Read ScaleAdjust chA [" & nudChAScaleAdjust.Value.ToString & "].")
                    Catch ex As Exception

                    End Try

                    ' these units do not permit bridge selection
                    disableBridgeType()
                ' These units only lose the bridge-type selector. Their frequency group stays
                ' enabled, but no hidden parameters are read into it.
                Case SWM_Type.SWM3, SWM_Type.SWM3_QRP ' old SWM2x units. Does not permit bridge selection
                    disableBridgeType()

                ' Any unlisted unit type is handled like an uninitialised one: the frequency
                ' controls are disabled.
                Case Else
                    cbFreq.Enabled = False
                    gbFreq.Enabled = False
            End Select

            ' Reception resumes before the combos are filled and readParameters runs.
            ' readParameters only uses the cached dataRead and the registry, not the serial link.
            frmConnectSWMx.startContinuosRxData()
        End If

        'riempie le ComboBox
        For i As Integer = 0 To bridgeTypeArray.GetUpperBound(0)
            ' Both channel panels list the same bridge types. The item position equals the row
            ' index of bridgeTypeArray, so channelConfig.bridgeType is used directly as
            ' SelectedIndex in readParameters and stored back from SelectedIndex on save.
            Me.PanelSetUpChannel0.comboSwrBridge.Items.Add(bridgeTypeArray(i, 0))
            Me.PanelSetUpChannel1.comboSwrBridge.Items.Add(bridgeTypeArray(i, 0))
        Next

        For i As Integer = 0 To pwrScaleArray.GetUpperBound(0)
            ' Column 0 of pwrScaleArray holds the description shown in the combos. numeroScala
            ' later maps that text back to column 1 when the multipliers are sent.
            Me.PanelSetUpChannel0.comboScaleMult1.Items.Add(pwrScaleArray(i, 0))
            Me.PanelSetUpChannel0.comboScaleMult2.Items.Add(pwrScaleArray(i, 0))

            Me.PanelSetUpChannel1.comboScaleMult1.Items.Add(pwrScaleArray(i, 0))
            Me.PanelSetUpChannel1.comboScaleMult2.Items.Add(pwrScaleArray(i, 0))
        Next

        ' readParameters must run before the debug check below, because that is where ckbDebug
        ' gets its stored value.
        readParameters()
        ' The firmware description and version come from globals this form does not set. They are
        ' shown even when offline.
        lblSWversion.Text = "S/W v" & CURRENT_SW & "  -  " & descrFW & " F/W v" & versionFW

        If ckbDebug.Checked = False Then
            ' The debug tab is removed, not just hidden. Its controls remain on the form, so
            ' readParameters and updateParameters can still read and write their values.
            tbpSetUp.Controls.Remove(tbpDebug)
        End If

        ' Only SWM6 exposes the channel A scale adjust. For other types all three related controls
        ' are hidden, even though the value may have been read above.
        If unitType <> SWM_Type.SWM6 Then
            lblChAScaleAdjust.Visible = False
            nudChAScaleAdjust.Visible = False
            btnChAScaleAdjust.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Hides both the bridge combo and its label on each channel panel. The combos are still filled
    ''' and saved, so a hidden combo keeps whatever SelectedIndex readParameters gave it.
    ''' </summary>
    Private Sub disableBridgeType()
        PanelSetUpChannel0.comboSwrBridge.Visible = False
        PanelSetUpChannel1.comboSwrBridge.Visible = False
        PanelSetUpChannel0.lblBridgeType.Visible = False
        PanelSetUpChannel1.lblBridgeType.Visible = False
    End Sub

    ''' <summary>
    ''' Reverse lookup from a scale description (column 0) to its number (column 1), returned as
    ''' text. Any text not found in the table, including an empty combo, yields "1". So an
    ''' unrecognised entry is sent as multiplier 1 rather than causing an error.
    ''' </summary>
    Private Function numeroScala(ByVal descrScala As String) As String
        'restituisce il numero della stringa descrScala
        For i As Integer = 0 To CommonFunctions.pwrScaleArray.GetUpperBound(0)
            If descrScala = CommonFunctions.pwrScaleArray(i, 0) Then Return CommonFunctions.pwrScaleArray(i, 1).ToString
        Next
        Return "1"
    End Function

    ''' <summary>
    ''' Fills every control from two sources: registry values with literal defaults, and the unit's
    ''' cached configuration in dataRead. Each registry read falls back to the given default when
    ''' the value is missing.
    ''' </summary>
    Private Sub readParameters()
        'recupera i paramentri dal registry / file di inizializzazione
        ckbDebug.Checked = reg.registryRead("Main", "Debug", False)
        '
        txtDebugLogPath.Text = reg.registryRead("Main", "DebugLogPath", getdataDir())
        lblDebugLogPath.Text = "[" & DEBUG_LOG_FILENAME & "] file path"

        'used also to initialize strings and avoid INDEX exceptions
        Try
            Try
                ' The meterConfig values are inside their own try, so a missing or out-of-range
                ' cache only skips these four controls and logs a warning. The rest of the method
                ' still runs.
                nudDelay1.Value = dataRead.meterConfig.wDelay1
                nudDelay2.Value = dataRead.meterConfig.wDelay2
                nudnFwdMin.Value = dataRead.meterConfig.nFwdMin
                nudScaleDelay.Value = dataRead.meterConfig.scalaDelay
            Catch ex As Exception
                Log.logMsg(MessageType.Warning, "SET: OffLine use default [meterConfig].")
            End Try


            '
            cbMinimize.Checked = reg.registryRead("Main", "SwrMinimized", False)
            cbOnTop.Checked = reg.registryRead("Main", "SwrOnTop", False)
            ' SelectedIndex comes straight from the stored number. A stored index beyond the item
            ' count throws, which jumps to the outer catch and skips every read after this line.
            cbAlarmMode.SelectedIndex = reg.registryRead("Main", "SwrAlarmMode", 0)
            cbAlarmMode.Text = cbAlarmMode.SelectedText   'this is to initialize strings and avoid INDEX exceptions when linux
            nudAlarmDelay.Value = reg.registryRead("Main", "SwrAlarmDelay", 3)
            tbSwrUserPgm.Text = reg.registryRead("Main", "SwrUserPgm", "C:\Windows\Media\tada.wav")
            '
            cbOnAir.Checked = reg.registryRead("Main", "OnAirVisible", False)
            nudDelayOnAir.Value = reg.registryRead("Main", "OnAirDelay", 1)
            cbOnAirBlink.Checked = reg.registryRead("Main", "OnAirBlink", False)
            cbExit.Checked = reg.registryRead("Main", "ExitAndSwitchOff", False)
            'log and message flag
            cbEnableLog.Checked = reg.registryRead("Main", "EnableDebugLog", False)
            cbMessaging.Checked = reg.registryRead("Net", "EnableMessaging", False)
            txtApplicationWindows.Text = reg.registryRead("Net", "ApplicationWindowText", "SWM ReceiveMsg")
            '
            cbFreq.Checked = reg.registryRead("Frequency", "Visible", False)

            '
            Me.PanelSetUpChannel0.Location = New Point(0, 0)
            PanelSetUpChannel0.tbChannelDesc.Text = reg.registryRead("ChA", "Name", "Channel A")
            Try
                ' Setting Text rather than SelectedIndex lets the stored description select a
                ' matching item. updateParameters compares this Text against
                ' scala1Desc/scala2Desc, so an unmatched description counts as changed and
                ' triggers a resend.
                PanelSetUpChannel0.comboScaleMult1.Text = dataRead.channelConfig(chA_idx).scala1Desc
                PanelSetUpChannel0.comboScaleMult2.Text = dataRead.channelConfig(chA_idx).scala2Desc
                PanelSetUpChannel0.nudMaxSwr.Value = dataRead.channelConfig(chA_idx).maxSWR
                PanelSetUpChannel0.nudScaleMax.Value = dataRead.channelConfig(chA_idx).wScalaMax
                PanelSetUpChannel0.nudScaleMin.Value = dataRead.channelConfig(chA_idx).wScalaMin
            Catch ex As Exception
                Log.logMsg(MessageType.Warning, "SET: OffLine use default [channelConfig(0)].")
            End Try
            PanelSetUpChannel0.cbOnTop.Checked = reg.registryRead("ChA", "OnTop", False)

            ' This read sits outside the inner try. If channelConfig is not available, the outer
            ' catch runs and all channel B, data-log and port settings keep their designer values.
            ' The expand-bar flag is stored as 512 when set and 0 otherwise; updateParameters
            ' writes the same two values back.
            If (dataRead.channelConfig(chA_idx).scalaExp = 512) Then
                PanelSetUpChannel0.cbExpandBar.Checked = True
            Else
                PanelSetUpChannel0.cbExpandBar.Checked = False
            End If
            PanelSetUpChannel0.comboGui.SelectedIndex = reg.registryRead("ChA", "Meter", 0)
            ' Relies on the combos having been filled in Load first. An out-of-range bridgeType
            ' throws here and ends the method through the outer catch.
            PanelSetUpChannel0.comboSwrBridge.SelectedIndex = dataRead.channelConfig(chA_idx).bridgeType
            PanelSetUpChannel0.nudPeakDelay.Value = reg.registryRead("ChA", "PeakDelay", 1)
            PanelSetUpChannel0.nudPeakDown.Value = reg.registryRead("ChA", "PeakDown", 5)

            '
            Me.PanelSetUpChannel1.Location = New Point(0, 0)
            PanelSetUpChannel1.tbChannelDesc.Text = reg.registryRead("ChB", "Name", "Channel B")
            Try
                ' Mirrors the channel A block using chB_idx. It logs its own warning so the log
                ' shows which channel's cache was missing.
                PanelSetUpChannel1.comboScaleMult1.Text = dataRead.channelConfig(chB_idx).scala1Desc
                PanelSetUpChannel1.comboScaleMult2.Text = dataRead.channelConfig(chB_idx).scala2Desc
                PanelSetUpChannel1.nudMaxSwr.Value = dataRead.channelConfig(chB_idx).maxSWR
                PanelSetUpChannel1.nudScaleMax.Value = dataRead.channelConfig(chB_idx).wScalaMax
                PanelSetUpChannel1.nudScaleMin.Value = dataRead.channelConfig(chB_idx).wScalaMin
            Catch ex As Exception
                Log.logMsg(MessageType.Warning, "SET: OffLine use default [channelConfig(1)].")
            End Try

            PanelSetUpChannel1.cbOnTop.Checked = reg.registryRead("ChB", "OnTop", False)
            If (dataRead.channelConfig(chB_idx).scalaExp = 512) Then
                PanelSetUpChannel1.cbExpandBar.Checked = True
            Else
                PanelSetUpChannel1.cbExpandBar.Checked = False
            End If

            PanelSetUpChannel1.comboGui.SelectedIndex = reg.registryRead("ChB", "Meter", 0)
            PanelSetUpChannel1.comboSwrBridge.SelectedIndex = dataRead.channelConfig(chB_idx).bridgeType
            PanelSetUpChannel1.nudPeakDelay.Value = reg.registryRead("ChB", "PeakDelay", 1)
            PanelSetUpChannel1.nudPeakDown.Value = reg.registryRead("ChB", "PeakDown", 5)

            '
            txtDataLogPath.Text = reg.registryRead("Main", "DataLogPath", getdataDir())
            lblDataLogPath.Text = "[" & DATA_LOG_FILENAME & "] file path"
            cbDataLogPwrZero.Checked = reg.registryRead("Main", "DataPwrZero", False)
            cbDataLogClearFile.Checked = reg.registryRead("Main", "DataClear", False)
            ' The data-log interval defaults to 1000 when no value has been stored.
            nudDataLogTime.Value = reg.registryRead("Main", "DataTime", 1000)

            '
            myPortName = reg.registryRead("UsbPort", "ForcedPort", "COM1")
            ' The first three characters are stripped and the remainder converted, so "COM7" gives
            ' 7. A value too short for Substring, or one that is not numeric, throws and ends in
            ' the outer catch.
            Dim forcedPortNumber As Integer = Int(myPortName.Substring(3, myPortName.Length - 3)) 'aspetto numeric number after COM
            If (forcedPortNumber <= 0) Then forcedPortNumber = 1
        Catch
            ' The bare catch covers any failure in the block above. Everything after the failing
            ' line keeps its designer value, and only this generic warning is logged.
            Log.logMsg(MessageType.Warning, "SET: readParameters OffLine use default.")
        End Try

    End Sub

    ''' <summary>
    ''' Saves in two halves. Device-backed values are compared with the dataRead cache, and only
    ''' changed ones are updated in the cache and sent. Registry-backed values are written every
    ''' time. The cache is updated even when offline, where sendIfOnLineAck drops the command, so
    ''' the cache can then differ from the device.
    ''' </summary>
    Private Sub updateParameters()
        'aggiorna i valori modificati e inseriti dall'utente nel registry / file di inizializzazione
        Dim ReBootRequired As Boolean = False
        If (frmConnectSWMx.status = C_StatusOnline) Then
            ' Polling is paused for the whole save so the acknowledged commands are not
            ' interleaved with continuous reception. It is restarted at the end under the same
            ' status check.
            frmConnectSWMx.stopContinuosRxData()
        End If

        'ON LINE parameters
        If Me.nudDelay1.Value <> dataRead.meterConfig.wDelay1 Then
            dataRead.meterConfig.wDelay1 = nudDelay1.Value
            ' Each value is sent as a command prefix, the value formatted with FORMAT_Z5, and a
            ' carriage return. The cache is updated first, so the command carries the new value.
            sendIfOnLineAck(CMD_SetDelay1 & Format(dataRead.meterConfig.wDelay1, FORMAT_Z5) & Chr(13))
            ' ReBootRequired is only used for the SWM6 step near the end of the method.
            ReBootRequired = True
        End If
        If Me.nudDelay2.Value <> dataRead.meterConfig.wDelay2 Then
            dataRead.meterConfig.wDelay2 = nudDelay2.Value
            sendIfOnLineAck(CMD_SetDelay2 & Format(dataRead.meterConfig.wDelay2, FORMAT_Z5) & Chr(13))
            ReBootRequired = True
        End If
        If nudnFwdMin.Value <> dataRead.meterConfig.nFwdMin Then
            dataRead.meterConfig.nFwdMin = nudnFwdMin.Value
            sendIfOnLineAck(CMD_SetnFwdMin & Format(dataRead.meterConfig.nFwdMin, FORMAT_Z5) & Chr(13))
            ReBootRequired = True
        End If
        If nudScaleDelay.Value <> dataRead.meterConfig.scalaDelay Then
            dataRead.meterConfig.scalaDelay = nudScaleDelay.Value
            sendIfOnLineAck(CMD_SetScaleDelay & Format(dataRead.meterConfig.scalaDelay, FORMAT_Z5) & Chr(13))
            ReBootRequired = True
        End If

        'OFF line parameters
        reg.registryWrite("Main", "SwrMinimized", cbMinimize.Checked)
        reg.registryWrite("Main", "SwrOnTop", cbOnTop.Checked)
        reg.registryWrite("Main", "SwrAlarmMode", cbAlarmMode.SelectedIndex)
        reg.registryWrite("Main", "SwrAlarmDelay", nudAlarmDelay.Value)
        reg.registryWrite("Main", "SwrUserPgm", tbSwrUserPgm.Text)
        '
        reg.registryWrite("Main", "OnAirVisible", cbOnAir.Checked)
        reg.registryWrite("Main", "OnAirDelay", nudDelayOnAir.Value)
        reg.registryWrite("Main", "OnAirBlink", cbOnAirBlink.Checked)
        reg.registryWrite("Main", "ExitAndSwitchOff", cbExit.Checked)
        'log and message flag
        reg.registryWrite("Main", "EnableDebugLog", cbEnableLog.Checked)
        reg.registryWrite("Net", "EnableMessaging", cbMessaging.Checked)
        reg.registryWrite("Net", "ApplicationWindowText", txtApplicationWindows.Text)
        '
        reg.registryWrite("Frequency", "Visible", cbFreq.Checked)

        'global variables initialized
        reg.registryWrite("ChA", "Name", PanelSetUpChannel0.tbChannelDesc.Text)
        reg.registryWrite("ChA", "OnTop", PanelSetUpChannel0.cbOnTop.Checked)
        If Me.PanelSetUpChannel0.nudMaxSwr.Value <> dataRead.channelConfig(chA_idx).maxSWR Then
            dataRead.channelConfig(chA_idx).maxSWR = PanelSetUpChannel0.nudMaxSwr.Value
            sendIfOnLineAck(CMD_SetSwrMaxA & Format(dataRead.channelConfig(chA_idx).maxSWR, FORMAT_Z5) & Chr(13))
            ReBootRequired = True
        End If
        If Me.PanelSetUpChannel0.nudScaleMin.Value <> dataRead.channelConfig(chA_idx).wScalaMin Then
            dataRead.channelConfig(chA_idx).wScalaMin = PanelSetUpChannel0.nudScaleMin.Value
            ' The device receives ten times the displayed scale value; for example a scale minimum
            ' of 5 is sent as 50. setFactoryDefault uses the same scaling.
            sendIfOnLineAck(CMD_SetScaleMinA & Format(dataRead.channelConfig(chA_idx).wScalaMin * 10, FORMAT_Z5) & Chr(13))
            ReBootRequired = True
        End If

        If Me.PanelSetUpChannel0.nudScaleMax.Value <> dataRead.channelConfig(chA_idx).wScalaMax Then
            dataRead.channelConfig(chA_idx).wScalaMax = PanelSetUpChannel0.nudScaleMax.Value
            sendIfOnLineAck(CMD_SetScaleMaxA & Format(dataRead.channelConfig(chA_idx).wScalaMax * 10, FORMAT_Z5) & Chr(13))
            ReBootRequired = True
        End If

        ' The expand-bar flag is always rewritten in the cache and, below, always sent. It is not
        ' compared with the cached value as the other device fields are.
        If (PanelSetUpChannel0.cbExpandBar.Checked) Then
            dataRead.channelConfig(chA_idx).scalaExp = 512
        Else
            dataRead.channelConfig(chA_idx).scalaExp = 0
        End If

        If (PanelSetUpChannel0.comboSwrBridge.SelectedIndex <> dataRead.channelConfig(chA_idx).bridgeType) Then
            dataRead.channelConfig(chA_idx).bridgeType = PanelSetUpChannel0.comboSwrBridge.SelectedIndex
            ' The bridge command carries both channels' types, channel A first. When only A
            ' changes to 2 while B is cached as 0, the payload is "20". If both change, a second
            ' command is sent in the channel B block carrying both new values.
            sendIfOnLineAck(CMD_SetBridgeType & dataRead.channelConfig(chA_idx).bridgeType & dataRead.channelConfig(chB_idx).bridgeType & Chr(13))
            reg.registryWrite("ChA", "BridgeType", dataRead.channelConfig(chA_idx).bridgeType)
            ReBootRequired = True
        End If
        ' Sent on every save regardless of change. As a result ReBootRequired is true for every
        ' call, so the SWM6 step below depends only on the unit type.
        sendIfOnLineAck(CMD_ScalaExpA & Format(dataRead.channelConfig(chA_idx).scalaExp, FORMAT_Z5) & Chr(13))
        ReBootRequired = True

        reg.registryWrite("ChA", "Meter", PanelSetUpChannel0.comboGui.SelectedIndex)

        reg.registryWrite("ChA", "PeakDelay", PanelSetUpChannel0.nudPeakDelay.Value)
        reg.registryWrite("ChA", "PeakDown", PanelSetUpChannel0.nudPeakDown.Value)


        '
        reg.registryWrite("ChB", "Name", PanelSetUpChannel1.tbChannelDesc.Text)
        reg.registryWrite("ChB", "OnTop", PanelSetUpChannel1.cbOnTop.Checked)
        'Globals updates
        If (Me.PanelSetUpChannel1.nudMaxSwr.Value <> dataRead.channelConfig(chB_idx).maxSWR) Then
            dataRead.channelConfig(chB_idx).maxSWR = PanelSetUpChannel1.nudMaxSwr.Value
            sendIfOnLineAck(CMD_SetSwrMaxB & Format(dataRead.channelConfig(chB_idx).maxSWR, FORMAT_Z5) & Chr(13))
            ReBootRequired = True
        End If
        If Me.PanelSetUpChannel1.nudScaleMin.Value <> dataRead.channelConfig(chB_idx).wScalaMin Then
            dataRead.channelConfig(chB_idx).wScalaMin = PanelSetUpChannel1.nudScaleMin.Value
            sendIfOnLineAck(CMD_SetScaleMinB & Format(dataRead.channelConfig(chB_idx).wScalaMin * 10, FORMAT_Z5) & Chr(13))
            ReBootRequired = True
        End If
        If Me.PanelSetUpChannel1.nudScaleMax.Value <> dataRead.channelConfig(chB_idx).wScalaMax Then
            dataRead.channelConfig(chB_idx).wScalaMax = PanelSetUpChannel1.nudScaleMax.Value
            sendIfOnLineAck(CMD_SetScaleMaxB & Format(dataRead.channelConfig(chB_idx).wScalaMax * 10, FORMAT_Z5) & Chr(13))
            ReBootRequired = True
        End If
        If PanelSetUpChannel1.cbExpandBar.Checked = True Then
            dataRead.channelConfig(chB_idx).scalaExp = 512
        Else
            dataRead.channelConfig(chB_idx).scalaExp = 0
        End If

        If (Me.PanelSetUpChannel1.comboSwrBridge.SelectedIndex <> dataRead.channelConfig(chB_idx).bridgeType) Then
            dataRead.channelConfig(chB_idx).bridgeType = PanelSetUpChannel1.comboSwrBridge.SelectedIndex
            sendIfOnLineAck(CMD_SetBridgeType & dataRead.channelConfig(chA_idx).bridgeType & dataRead.channelConfig(chB_idx).bridgeType & Chr(13))
            reg.registryWrite("ChB", "BridgeType", dataRead.channelConfig(chB_idx).bridgeType)
            ReBootRequired = True
        End If

        ' Same unconditional send as for channel A, using channel B's flag.
        sendIfOnLineAck(CMD_ScalaExpB & Format(dataRead.channelConfig(chB_idx).scalaExp, FORMAT_Z5) & Chr(13))
        ReBootRequired = True

        reg.registryWrite("ChB", "Meter", PanelSetUpChannel1.comboGui.SelectedIndex)
        reg.registryWrite("ChB", "BridgeType", PanelSetUpChannel1.comboSwrBridge.SelectedIndex)
        reg.registryWrite("ChB", "PeakDelay", PanelSetUpChannel1.nudPeakDelay.Value)
        reg.registryWrite("ChB", "PeakDown", PanelSetUpChannel1.nudPeakDown.Value)

        ' change same both channels
        If PanelSetUpChannel0.comboScaleMult1.Text <> dataRead.channelConfig(chA_idx).scala1Desc Or _
            PanelSetUpChannel0.comboScaleMult2.Text <> dataRead.channelConfig(chA_idx).scala2Desc Or _
            PanelSetUpChannel1.comboScaleMult1.Text <> dataRead.channelConfig(chB_idx).scala1Desc Or _
            PanelSetUpChannel1.comboScaleMult2.Text <> dataRead.channelConfig(chB_idx).scala2Desc Then
            ' The four multipliers are sent together as one command, in a fixed order: A scale 1,
            ' A scale 2, B scale 1, B scale 2. They are concatenated without separators, so a
            ' change to any one combo resends all four. The cached descriptions are not updated
            ' here.
            Dim s As String = numeroScala(PanelSetUpChannel0.comboScaleMult1.Text)
            s = s & numeroScala(PanelSetUpChannel0.comboScaleMult2.Text)
            s = s & numeroScala(PanelSetUpChannel1.comboScaleMult1.Text)
            s = s & numeroScala(PanelSetUpChannel1.comboScaleMult2.Text)
            sendIfOnLineAck(CMD_TxScaleMultiplier & s & Chr(13))
            ReBootRequired = True
        End If

        'datalog
        reg.registryWrite("Main", "DataLogPath", txtDataLogPath.Text)
        reg.registryWrite("Main", "DataPwrZero", cbDataLogPwrZero.Checked)
        reg.registryWrite("Main", "DataClear", cbDataLogClearFile.Checked)
        reg.registryWrite("Main", "DataTime", nudDataLogTime.Value)
        '
        reg.registryWrite("Main", "Debug", ckbDebug.Checked)
        reg.registryWrite("Main", "DebugLogPath", txtDebugLogPath.Text)

        ' For SWM6 the channel names are also pushed to the device, followed by a second fixed
        ' command, and both go through the online check.
        If (ReBootRequired And unitType = SWM_Type.SWM6) Then
            sendIfOnLineAck(prepChDescr())
            sendIfOnLineAck(":502" & Chr(13))
        End If

        ' Reception restarts after the type 7 commands, so their answers are not read by polling.
        If (frmConnectSWMx.status = C_StatusOnline) Then
            frmConnectSWMx.startContinuosRxData()
        End If

        Log.logTitle("SETUP parameters saved")
    End Sub

    ''' <summary>
    ''' Builds the channel-description command with both names padded or truncated to exactly 15
    ''' characters. For example "Channel A" gets six trailing spaces, and a 20-character name loses
    ''' its last five. There is no As clause, so the command string is returned as Object.
    ''' </summary>
    Private Function prepChDescr()

        Dim chACommand As String = Me.PanelSetUpChannel0.tbChannelDesc.Text & "               "
        chACommand = Mid(chACommand, 1, 15)

        Dim chBCommand As String = Me.PanelSetUpChannel1.tbChannelDesc.Text & "               "
        chBCommand = Mid(chBCommand, 1, 15)

        Return CMD_SetChannelDescr & chACommand & chBCommand & Chr(13)
    End Function

    Private Sub setFactoryDefault()
        ' Does nothing unless online, so btnDefault only calls it on that path.
        If (frmConnectSWMx.status <> C_StatusOnline) Then Exit Sub
        ' The cached meter values are reset first, so the four commands below send the defaults
        ' rather than the dialog values.
        dataRead.meterConfig.setDefault()
        '
        frmConnectSWMx.sendAck(CMD_SetDelay1 & Format(dataRead.meterConfig.wDelay1, FORMAT_Z5) & Chr(13))
        frmConnectSWMx.sendAck(CMD_SetDelay2 & Format(dataRead.meterConfig.wDelay2, FORMAT_Z5) & Chr(13))
        frmConnectSWMx.sendAck(CMD_SetnFwdMin & Format(dataRead.meterConfig.nFwdMin, FORMAT_Z5) & Chr(13))
        frmConnectSWMx.sendAck(CMD_SetScaleDelay & Format(dataRead.meterConfig.scalaDelay, FORMAT_Z5) & Chr(13))

        '
        dataRead.channelConfig(chA_idx).setDefault()
        '
        frmConnectSWMx.sendAck(CMD_SetSwrMaxA & Format(dataRead.channelConfig(chA_idx).maxSWR, FORMAT_Z5) & Chr(13))
        frmConnectSWMx.sendAck(CMD_SetScaleMinA & Format(dataRead.channelConfig(chA_idx).wScalaMin * 10, FORMAT_Z5) & Chr(13))
        frmConnectSWMx.sendAck(CMD_SetScaleMaxA & Format(dataRead.channelConfig(chA_idx).wScalaMax * 10, FORMAT_Z5) & Chr(13))
        '
        If PanelSetUpChannel0.cbExpandBar.Checked = True Then
            ' Unlike the other channel fields, the expand flag comes from the dialog's checkbox,
            ' not from setDefault. The user's current choice survives the reset.
            dataRead.channelConfig(chA_idx).scalaExp = 512
        Else
            dataRead.channelConfig(chA_idx).scalaExp = 0
        End If
        frmConnectSWMx.sendAck(CMD_ScalaExpA & Format(dataRead.channelConfig(chA_idx).scalaExp, FORMAT_Z5) & Chr(13)) ' channel A
        ' The scale adjust is sent with sendCMD and a fixed literal value, not with sendAck like
        ' the neighbouring commands.
        frmConnectSWMx.sendCMD(CMD_SetScaleAdjustA & "00100" & Chr(13)) ' ChA scale adjust
        '
        dataRead.channelConfig(chB_idx).setDefault()
        ' 
        frmConnectSWMx.sendAck(CMD_SetSwrMaxB & Format(dataRead.channelConfig(chB_idx).maxSWR, FORMAT_Z5) & Chr(13))
        frmConnectSWMx.sendAck(CMD_SetScaleMinB & Format(dataRead.channelConfig(chB_idx).wScalaMin * 10, FORMAT_Z5) & Chr(13))
        frmConnectSWMx.sendAck(CMD_SetScaleMaxB & Format(dataRead.channelConfig(chB_idx).wScalaMax * 10, FORMAT_Z5) & Chr(13))
        '
        If PanelSetUpChannel1.cbExpandBar.Checked = True Then
            dataRead.channelConfig(chB_idx).scalaExp = 512
        Else
            dataRead.channelConfig(chB_idx).scalaExp = 0
        End If
        frmConnectSWMx.sendAck(CMD_ScalaExpB & Format(dataRead.channelConfig(chB_idx).scalaExp, FORMAT_Z5) & Chr(13)) ' channel B
        '
        Dim rescale As String = dataRead.channelConfig(chA_idx).scala1.ToString
        rescale = rescale & dataRead.channelConfig(chA_idx).scala2.ToString
        rescale = rescale & dataRead.channelConfig(chB_idx).scala1.ToString
        rescale = rescale & dataRead.channelConfig(chB_idx).scala2.ToString
        frmConnectSWMx.sendAck(CMD_TxScaleMultiplier & rescale & Chr(13)) ' rescale

        ' back to Factory default
        Dim txData() As Byte = BitConverter.GetBytes(CShort(5))
        frmConnectSWMx.sendBuffer(CMD_SetFreqAdjust, txData) '// 41 = W, send 2 bytes
        txData = BitConverter.GetBytes(0)
        frmConnectSWMx.sendBuffer(CMD_SetFreqOffset, txData) '// 43 = W, send 4 bytes

        Log.logMsg(MessageType.Normal, "SET: SWMx initialized to factory default.")

        ' The reset is the last command sent, after all defaults have been written.
        frmConnectSWMx.sendCMD(CMD_RESET_PIC) 'reset to restart 
        Log.logMsg(MessageType.Normal, "SET: send reset to SWMx.")
    End Sub

    ''' <summary>
    ''' Silently drops the command unless status is C_StatusOnline.
    ''' </summary>
    Private Sub sendIfOnLineAck(ByVal command As String)
        ' Offline, the command is dropped without any log entry. The callers have already updated
        ' the cache by then.
        If (frmConnectSWMx.status = C_StatusOnline) Then
            frmConnectSWMx.sendAck(command)
        End If
    End Sub

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        ' Only C_StatusOffline triggers the warning. Other disconnected states save without one.
        If (frmConnectSWMx.status = C_StatusOffline) Then
            MsgBox("The SWM unit is not connected." & Chr(13) & "The on line parameters will be NOT SAVED.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "SWR Meter")
            Log.logMsg(MessageType.Warning, "SET: SWM unit not Connected, on line parameters NOT SAVED.")
        End If
        ' Parameters are saved before the restart call. End then stops this process immediately,
        ' so no later event handler of this form runs.
        updateParameters()
        restartApplication()
        End
    End Sub

    Private Sub btnExit_Click(sender As System.Object, e As System.EventArgs) Handles btnExit.Click
        'uscita dal modo SETUP
        ' DialogResult ends ShowDialog: under Mono disposing a modal form leaves the other forms disabled.
        Me.DialogResult = DialogResult.Cancel
        ' Dispose is called after DialogResult is set, so it happens while ShowDialog is
        ' returning.
        Me.Dispose()
    End Sub

    Private Sub btnDebugLogPath_Click(sender As System.Object, e As System.EventArgs) Handles btnDebugLogPath.Click
        With FolderBrowserDialog1
            .RootFolder = System.Environment.SpecialFolder.Desktop
            ' The dialog opens at the currently shown path. Cancelling leaves the text unchanged.
            ' Nothing is saved until btnSave.
            .SelectedPath = txtDebugLogPath.Text    'default dei dati
            .Description = "Select the log file directory"
            If .ShowDialog() = DialogResult.OK Then
                txtDebugLogPath.Text = .SelectedPath
            End If
        End With
    End Sub

    Private Sub btnDataLogPath_Click(sender As System.Object, e As System.EventArgs) Handles btnDataLogPath.Click
        With FolderBrowserDialog1
            .RootFolder = System.Environment.SpecialFolder.Desktop
            .SelectedPath = txtDataLogPath.Text    'default dei dati
            .Description = "Select the log file directory"
            If .ShowDialog() = DialogResult.OK Then
                txtDataLogPath.Text = .SelectedPath
            End If
        End With
    End Sub

    ''' <summary>
    ''' Factory reset with two confirmations. When offline, a second prompt states that only the
    ''' local settings will be reset and the device is skipped. In both cases the stored settings
    ''' are cleared, then restartApplication and End terminate this process.
    ''' </summary>
    Private Sub btnDefault_Click(sender As System.Object, e As System.EventArgs) Handles btnDefault.Click
        'programma settings on-line on default value
        Dim rep As Integer = MsgBox("Current configuration and parameters will be discharged." & Chr(13) & "Default values will be restored and application terminated." & Chr(13) & "Please confirm.", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "SetUp - Factory default")
        Dim repR As Integer
        If (rep = vbCancel) Then
            Debug.Print("SETUP cancel factory default")
            Exit Sub
        End If

        If Not frmConnectSWMx.status = C_StatusOnline Then
            repR = MsgBox("SWMx device is not connected." & Chr(13) & "ONLY WINDOWS LOCAL default values will be restored." & Chr(13) & "Please confirm.", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "SetUp - Factory default")
            If (repR = vbCancel) Then
                Debug.Print("SETUP cancel factory default")
                Exit Sub
            End If
        Else
            ' Device defaults are written before the registry is cleared, so an online reset
            ' covers both the unit and the local settings.
            setFactoryDefault()
        End If

        'write the default data in initialization file / registry
        reg.registryDelete(Nothing, Nothing)
        Log.logMsg(MessageType.Normal, "SET: windows registry deleted.")

        Log.logTitle("Exit SETUP and END program")
        restartApplication()
        End
    End Sub

    Private Sub btnPresetFast_Click(sender As System.Object, e As System.EventArgs) Handles btnPresetFast.Click
        ' List of standard presets
        nudDelay1.Value = 3
        nudDelay2.Value = 30
        nudnFwdMin.Value = 25
    End Sub

    Private Sub btnPresetMedium_Click(sender As System.Object, e As System.EventArgs) Handles btnPresetMedium.Click
        nudDelay1.Value = 5
        nudDelay2.Value = 50
        nudnFwdMin.Value = 25
    End Sub


    Private Sub btnPresetSlow_Click(sender As System.Object, e As System.EventArgs) Handles btnPresetSlow.Click
        nudDelay1.Value = 10
        nudDelay2.Value = 50
        nudnFwdMin.Value = 25
    End Sub


    Private Sub btnSwrUserPgm_Click(sender As System.Object, e As System.EventArgs) Handles btnSwrUserPgm.Click
        With OpenFileDialog1
            .Filter = "All files (*.*)|*.*"
            .FilterIndex = 1
            .Title = "SWR Alarm program to run"
            ' The dialog is seeded with the current path, which defaults to a sound file. Only the
            ' chosen path is stored; nothing is run or checked here.
            .FileName = tbSwrUserPgm.Text
        End With
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            Try
                Dim filePath As String = OpenFileDialog1.FileName
                tbSwrUserPgm.Text = filePath
                Log.logMsg(MessageType.Normal, "SET: Alarm pgm to run: " & filePath)
            Catch ex As Exception
                Log.logMsg(MessageType.Normal, "SET: Alarm pgm to run ERROR " & ex.Message)
            End Try
        End If
    End Sub

    Private Sub btnTestCom_Click(sender As System.Object, e As System.EventArgs) Handles btnTestCom.Click
        frmTestCommand.ShowDialog()

    End Sub

    Private Sub btnTestServer_Click(sender As System.Object, e As System.EventArgs) Handles btnTestServer.Click
        ' The net server flag is saved, cleared while the modal test dialog runs, and restored
        ' afterwards. It is restored to its previous value rather than forced on.
        Dim mystate As Boolean = frmMain.runNet
        frmMain.runNet = False ' stop net server
        frmTestServer.ShowDialog()
        frmMain.runNet = mystate   'restart net server if requsted
    End Sub

    Private Sub btnUpdateSWMx_Click(sender As System.Object, e As System.EventArgs) Handles btnUpdateSWMx.Click
        ' Only online. The frequency values are sent immediately, not through the Save path.
        If (Not frmConnectSWMx.status = C_StatusOnline) Then
            Exit Sub
        End If

        '41 = W, send 2 bytes
        Dim newFreqAdjust As Int16 = CShort(nudFreqAdjust.Value)
        Dim txData() As Byte = BitConverter.GetBytes(newFreqAdjust)
        Log.logMsg(MessageType.Normal, "SET: Update FreqAdjust [" & newFreqAdjust.ToString & "].")
        frmConnectSWMx.sendBuffer(CMD_SetFreqAdjust, txData)

        '43 = W, send 4 bytes
        Dim newFreqOffset As Integer = CInt(nudFreqOffset.Value)
        txData = BitConverter.GetBytes(newFreqOffset)
        Log.logMsg(MessageType.Normal, "SET: Update FreqOffset [" & newFreqOffset.ToString & "].")
        frmConnectSWMx.sendBuffer(CMD_SetFreqOffset, txData)
    End Sub

    Private Sub tbpAdvanced_Click(sender As System.Object, e As System.EventArgs) Handles tbpAdvanced.Click
        If unitType = SWM_Type.SWM6 And frmConnectSWMx.status = C_StatusOnline Then
        End If
    End Sub

    Private Sub btnChAScaleAdjust_Click(sender As System.Object, e As System.EventArgs) Handles btnChAScaleAdjust.Click
        If (frmConnectSWMx.status = C_StatusOnline) Then
            ' Sent immediately with sendCMD while online, without Save. The value is formatted
            ' with FORMAT_Z5, the same format used by the other scalar commands.
            frmConnectSWMx.sendCMD(CMD_SetScaleAdjustA & Format(nudChAScaleAdjust.Value, FORMAT_Z5) & Chr(13))
        End If
    End Sub
End Class
