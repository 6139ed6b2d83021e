' Main window of a meter client that connects to an SWMx unit through frmConnectSWMx, shows
' channels A and B in their own forms, and reacts to each data packet the connection raises. Load
' runs the single-instance check, picks the registry root, connects, reads the unit configuration,
' then hooks connectionLost and dataPower and starts continuous receive; WndProc retries the
' connection when devices change. Each packet is parsed per channel in updateDataChannel, pushed
' to the channel panels and forwarded by sendSwrData as a window message and over UDP to the
' endpoints that initUDP built. Two timers run off the same data: tmrDataLog appends CSV rows to a
' log file, and tmrSwrAlarm runs the configured alarm action once the unit's alarm has been
' reported for the set delay. FormClosing stops the connection, has each child form save its
' settings and stores the window position.
Imports System.Collections.ObjectModel
Imports System.Threading
Imports System.IO

Imports System.Net.Sockets
Imports System.Net

Public Class frmMain

    ''' <summary>
    ''' Set to C_StatusOffline in Load and read back through the status property.
    ''' </summary>
    Private myStatus As Integer
    ''' <summary>
    ''' True while UDP sending is on; initUDP clears it when there is no network or no usable client
    ''' address, and sendSwrData checks it before each send.
    ''' </summary>
    Private flagNet As Boolean
    ''' <summary>
    ''' Read by connect to choose the Collecting LED instead of the Online one.
    ''' </summary>
    Private flagDataLog As Boolean
    ''' <summary>
    ''' Set in Load when any command-line argument contains "poweroff"; Shown then switches the unit
    ''' display off and closes the program.
    ''' </summary>
    Private flagPowerOff As Boolean
    ''' <summary>
    ''' Built in startDataLog from the DataLogPath setting and reused by every writeDataLog call,
    ''' which reopens the file in append mode.
    ''' </summary>
    Private dataLogFileName As String
    ''' <summary>
    ''' Either C_AlarmOFF or one of the modes 1 to 4 handled in tmrSwrAlarm_Tick; read from the
    ''' registry in readStatus and when the alarm is re-enabled, and set to C_AlarmOFF by the
    ''' one-shot modes.
    ''' </summary>
    Private swrAlarmMode As Integer
    ''' <summary>
    ''' Counts alarm timer ticks; once it passes 10 the alarm is switched off and the count restarts
    ''' at 0.
    ''' </summary>
    Private swrAlarmCounter As Integer

    ''' <summary>
    ''' Pointer position, in client coordinates, where the left button went down; MouseMove measures
    ''' drag offsets from it.
    ''' </summary>
    Private MousePos As Point
    Private IsDraggingForm As Boolean
    Private handCursor As System.Windows.Forms.Cursor   ' the grab or open hand now in use, made from its resource

    Private msg As WMessage             'object sending windows message
    ''' <summary>
    ''' Fetched again on every data packet when messaging is on; sendSwrData sends a window message
    ''' only while it is greater than zero.
    ''' </summary>
    Private hWnd As IntPtr              'handle of window to be sent message
    Private flagMessaging As Boolean    'messaging features activation flag

    ''' <summary>
    ''' Rebuilt from the client IP list on each initUDP call; sendSwrData sends every packet to each
    ''' entry.
    ''' </summary>
    Private RemoteEPClients As List(Of IPEndPoint)
    ''' <summary>
    ''' Created once by initUDP and reused across later calls; closed and cleared in FormClosing.
    ''' </summary>
    Private UdpClient As UdpClient

    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Order matters: the display-off command goes out while the link is still online, and the
        ' connection is stopped before the child forms save their state.
        Log.logTitle("Start closing program")

        ' The ExitAndSwitchOff setting, default False, decides whether closing also turns off the
        ' unit display.
        If (frmConnectSWMx.status = C_StatusOnline) And (registryRead("Main", "ExitAndSwitchOff", False)) Then
            logMsg(MessageType.Normal, "SWR: Switch OFF SWMx unit.")
            frmConnectSWMx.sendCMD(CMD_LCD_OFF)
        End If
        ' Offline there is no polling to stop, and no unit to release.
        If frmConnectSWMx.status = C_StatusOnline Then Call disconnect()
        Call saveStatus()

        If Me.UdpClient IsNot Nothing Then Me.UdpClient.Close()
        Me.UdpClient = Nothing

        ' A minimized window's Location is not its normal screen position, so the stored position
        ' is left as it was in that case.
        If Me.WindowState <> FormWindowState.Minimized Then
            Call registryWrite("Main", "SwrMeterPosX", Me.Location.X)
            Call registryWrite("Main", "SwrMeterPosY", Me.Location.Y)
        End If
        logMsg(MessageType.Normal, "SWR: SwrMeter program exit.")

        If Log.flagDebug Then
            Log.logTitle("Closing debug mode")

            Beep()
            Threading.Thread.Sleep(1000)
        End If
    End Sub
    ''' <summary>
    ''' Startup order is instance check, registry root, debug flags, command line, registry upgrade,
    ''' then connect and readStatus; only after those are the connection events hooked and
    ''' continuous receive started.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim X As Integer
        Dim Y As Integer
        Dim index As Integer

        ' End stops the whole program at once, so a second instance never reaches the registry or
        ' the connection.
        If AlreadyRunning() Then
            End
        End If

        ' registryKeyValue is set here, before the first registryRead below.
        Call setRegistryAndPid()
        Log.flagDebug = registryRead("Main", "Debug", False)
        flagAliveMsg = registryRead("Main", "DebugAliveMsg", True)

        Dim commandLines As ReadOnlyCollection(Of String) = My.Application.CommandLineArgs
        flagPowerOff = False
        ' The match is a case-insensitive substring test, so arguments such as "/PowerOff" or
        ' "-poweroff=1" both set the flag.
        For index = 0 To commandLines.Count - 1
            If InStr(LCase(commandLines(index)), "poweroff") <> 0 Then
                flagPowerOff = True
            End If
        Next
        ' Runs before the remaining settings are read, because an upgrade from an older stored
        ' version can call registryDelete.
        Call updateRegistry()

        ' The debug log goes to getdataDir() when no DebugLogPath is stored.
        debugLogFileName = (registryRead("Main", "DebugLogPath", getdataDir()) + "\" + DEBUG_LOG_FILENAME)
        If Log.flagDebug And registryRead("Main", "EnableDebugLog", False) Then frmLog.Show()

        Me.flagMessaging = registryRead("Net", "EnableMessaging", False)
        ' msg exists only when messaging is enabled; otherwise hWnd stays zero and sendSwrData
        ' sends no window messages.
        If Me.flagMessaging Then Me.msg = New WMessage
        Me.myStatus = C_StatusOffline

        Me.TopMost = registryRead("Main", "SwrOnTop", False)
        If registryRead("Main", "SwrMinimized", False) Then
            Me.WindowState = FormWindowState.Minimized
        End If
        ' Both values are written by FormClosing; a first run with nothing stored opens at the
        ' screen origin (0,0).
        X = registryRead("Main", "SwrMeterPosX", 0)
        Y = registryRead("Main", "SwrMeterPosY", 0)
        Location = New Point(X, Y)

        ' connect shows the connection dialog modally, so readStatus runs only after that dialog
        ' has closed and the link status is known.
        Call connect()
        Call readStatus()

        frmOnAir.Show()
        frmOnAir.Visible = registryRead("Main", "OnAirVisible", False)

        ' frmFrequency is created hidden and made visible only when the unit is online and the
        ' Frequency Visible setting is on.
        frmFrequency.Show()
        frmFrequency.Visible = False
        If frmConnectSWMx.status = C_StatusOnline Then frmFrequency.Visible = registryRead("Frequency", "Visible", False)
        ' The handlers are added after connect and readStatus, so neither event reaches this form
        ' during the initial connection and configuration read.
        AddHandler frmConnectSWMx.connectionLost, AddressOf connectionOff
        AddHandler frmConnectSWMx.dataPower, AddressOf updateDataChannel

        ' When online, the alarm timer is armed and continuous receive is started, because
        ' readStatus stopped it before its command exchanges.
        If frmConnectSWMx.status = C_StatusOnline Then
            Call enableSwrAlarm()
            Call setOnLineButton(True)
            frmConnectSWMx.startContinuosRxData()
        Else
            Call stopSwrAlarm()
            Call setOnLineButton(False)
        End If
    End Sub
    ''' <summary>
    ''' The form is dragged by its client area: the press stores the grab point and swaps the cursor
    ''' for the closed-hand image.
    ''' </summary>
    Private Sub frmMain_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.IsDraggingForm = True
            Me.MousePos = e.Location

            Dim MyMemoryStream As New MemoryStream(My.Resources.Hand_Grab)
            Dim oldCursor As System.Windows.Forms.Cursor = handCursor
            ' The new cursor is assigned before the previous one is disposed, so the form never
            ' shows a disposed cursor.
            handCursor = New System.Windows.Forms.Cursor(MyMemoryStream)
            Me.Cursor = handCursor
            If oldCursor IsNot Nothing Then oldCursor.Dispose()
        End If
    End Sub
    Private Sub frmMain_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If Me.IsDraggingForm Then
            ' Example: grabbed at (10,10) with the pointer now at (15,12), the form moves by
            ' (5,2), which brings the pointer back to (10,10) in client coordinates, so the next
            ' move measures from the same point.
            Dim dist = (e.Location - Me.MousePos)
            Me.Location += dist
        End If
    End Sub
    Private Sub frmMain_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Release ends the drag and shows the open-hand cursor, disposing the grab cursor the
            ' same way MouseDown does.
            Me.IsDraggingForm = False

            Dim MyMemoryStream As New MemoryStream(My.Resources.Hand_Open)
            Dim oldCursor As System.Windows.Forms.Cursor = handCursor
            handCursor = New System.Windows.Forms.Cursor(MyMemoryStream)
            Me.Cursor = handCursor
            If oldCursor IsNot Nothing Then oldCursor.Dispose()
        End If
    End Sub
    Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' The stored window state of each channel form is replayed through its button handler, so
        ' the button's FlatStyle toggle moves along with the window state.
        If registryRead("ChA", "WindowState", 0) = FormWindowState.Normal Then Call btnChA_Click(Me, Nothing)
        If registryRead("ChB", "WindowState", 0) = FormWindowState.Normal Then Call btnChB_Click(Me, Nothing)

        ' If both channel windows end up minimized, the main window is forced to Normal so that
        ' one window stays on screen.
        If frmChA.WindowState = FormWindowState.Minimized And frmChB.WindowState = FormWindowState.Minimized Then
            Me.WindowState = FormWindowState.Normal
            logMsg(MessageType.Normal, "SWR: forced frmMain.WindowState to Normal.")
        End If

        ' initUDP runs here, after the form is shown; it can show message boxes and it writes to
        ' the status bar.
        Me.flagNet = registryRead("Net", "EnableUDPSend", False)
        Me.tsmRunNet.Checked = Me.flagNet
        If Me.flagNet Then Call initUDP()

        ' Power-off mode: with the unit online, the display is switched off and the program closes
        ' at once; when offline, the program stays open.
        If Me.flagPowerOff And frmConnectSWMx.status = C_StatusOnline Then
            frmConnectSWMx.sendCMD(CMD_LCD_OFF)
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Handler for frmConnectSWMx.connectionLost: it stops the alarm, restores a minimized window,
    ''' disables the online controls and resets both channel panels to default data so no stale
    ''' reading stays on screen.
    ''' </summary>
    Private Sub connectionOff(ByVal sender As Object, ByVal status As String)
        Dim myData As data.chData

        Call stopSwrAlarm()
        If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal
        Call setOnLineButton(False)

        versionFW = "--.--"
        descrFW = ""
        Call setOnLineLed(C_StatusOffline)

        If frmCommand.Visible Then frmCommand.Close()
        ' One default chData is given to both panels, and the on-air indicator is turned off.
        myData.setDefault()
        frmChA.panelChA.meterData = myData
        frmChB.panelChB.meterData = myData
        frmOnAir.OnAir(False)

        Call logMsg(MessageType.Warning, "SWR: SWMx unit NOT CONNECTED.")
    End Sub
    ''' <summary>
    ''' Handler for frmConnectSWMx.dataPower, called with each received buffer; both channels are
    ''' read from the same buffer by their index.
    ''' </summary>
    Private Sub updateDataChannel(ByVal sender As Object, ByVal bufferRX() As Byte)
        Dim chA As data.chData
        Dim chB As data.chData

        If frmConnectSWMx.status <> C_StatusOnline Then
            Return
        End If
        ' The target window handle is fetched again for every packet when messaging is on.
        If Me.flagMessaging Then Me.hWnd = Me.msg.getWindowId

        ' Each channel has its own Try, so a parse or send error in channel A is logged and
        ' channel B is still read and forwarded.
        Try
            chA = dataRead.readMeter(bufferRX, chA_idx)
            frmChA.panelChA.meterData = chA
            ' Only channel A feeds the frequency display.
            frmFrequency.frequency = chA.frequency
            Call sendSwrData(chA_idx, chA)

        Catch ex As Exception
            logMsg(MessageType.Error, "SWR: ERROR data chA [" & ex.Message & "].")
        End Try
        Try
            chB = dataRead.readMeter(bufferRX, chB_idx)
            frmChB.panelChB.meterData = chB
            Call sendSwrData(chB_idx, chB)

        Catch ex As Exception
            logMsg(MessageType.Error, "SWR: ERROR data chB [" & ex.Message & "].")
        End Try

        ' The on-air test uses the panels' current data, so a channel whose parse failed counts
        ' with its last good reading; this handler only turns on-air on, and connectionOff turns
        ' it off.
        chA = frmChA.panelChA.meterData
        If chA.wFwd > 0 Or frmChB.panelChB.meterData.wFwd > 0 Then
            frmOnAir.OnAir(True)
        End If
        ' While the unit keeps reporting the alarm, enableSwrAlarm returns early and the running
        ' timer is not reset, so the alarm fires once the condition has lasted the configured
        ' delay; a single packet without the alarm stops the timer and the delay starts over.
        If dataRead.readSwrAlarm(bufferRX) And (swrAlarmMode <> C_AlarmOFF) Then
            Call enableSwrAlarm()
        Else
            Call stopSwrAlarm()
        End If
    End Sub
    ''' <summary>
    ''' Chooses one of three registry roots from the upper-cased process name: the first two tests
    ''' give a process-specific root, tested in that order, and any other name gets the common root.
    ''' </summary>
    Private Sub setRegistryAndPid()
        Dim ProcNm As String
        Dim thisProc As Process

        thisProc = Process.GetCurrentProcess
        ProcNm = thisProc.ProcessName

        ProcNm = ProcNm.ToUpper()
        If InStr(ProcNm, "SWM-1", CompareMethod.Text) > 0 Then
            registryKeyValue = "Software\BrareVik\SWM-1\"
        ElseIf InStr(ProcNm, "SWM-2", CompareMethod.Text) > 0 Then
            registryKeyValue = "Software\BrareVik\SWM-2\"
        Else
            registryKeyValue = "Software\BrareVik\SWM\"
        End If
    End Sub
    ''' <summary>
    ''' Another process with the same name that started earlier makes this one return True after a
    ''' warning, so the earliest instance keeps running and every later one is told to quit.
    ''' </summary>
    Private Function AlreadyRunning() As Boolean
        Dim thisProc As Process
        Dim procNm As String
        Dim allProcs() As Process
        Dim index As Integer

        thisProc = Process.GetCurrentProcess
        procNm = thisProc.ProcessName

        allProcs = Process.GetProcessesByName(procNm)
        ' Only this process was found, so there is nothing to compare.
        If allProcs.Length = 1 Then Return False

        For index = 0 To allProcs.Length - 1
            If allProcs(index).StartTime < thisProc.StartTime Then
                MessageBox.Show("Another instance is already running.", "Already Running [" & procNm & "]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' ShowDialog blocks until frmConnectSWMx closes; its status then decides the buttons, the LED
    ''' and the log line.
    ''' </summary>
    Public Sub connect()
        Log.logTitle("Start Connection")
        Call logMsg(MessageType.Normal, "SWR: SWMx unit starting connection.")

        frmConnectSWMx.ShowDialog()

        If frmConnectSWMx.status = C_StatusOnline Then
            Call logMsg(MessageType.Normal, "SWR: SWMx unit CONNECTED.")
            Call setOnLineButton(True)
            If Me.flagDataLog Then
                Call setOnLineLed(C_StatusCollecting)
            Else
                Call setOnLineLed(C_StatusOnline)
            End If
        Else
            Call setOnLineButton(False)
            Call setOnLineLed(C_StatusOffline)
            Call logMsg(MessageType.Warning, "SWR: SWMx unit NOT CONNECTED.")
        End If
        Log.logTitle("Start Connection executed")
    End Sub
    ''' <summary>
    ''' Stops the receive loop first and then the connection; FormClosing calls it only while
    ''' online.
    ''' </summary>
    Private Sub disconnect()
        Log.logTitle("Stop Connection")
        Call logMsg(MessageType.Normal, "SWR: SWMx unit closing connection.")

        frmConnectSWMx.stopContinuosRxData()
        frmConnectSWMx.stopConnection()
        Call setOnLineButton(False)
        Call setOnLineLed(C_StatusOffline)

        Call logMsg(MessageType.Normal, "SWR: SWMx unit connection CLOSED.")
        versionFW = "--.--"
        Log.logTitle("Stop Connection executed")
    End Sub
    ''' <summary>
    ''' Builds the configuration in layers: defaults first, then the local config, then, when
    ''' online, the unit's replies overwrite them; when offline, the defaults and local values stay.
    ''' </summary>
    Private Sub readStatus()
        Dim bufString As String = ""

        dataRead.channelData.setDefault()
        dataRead.meterConfig.setDefault()
        dataRead.channelConfig(chA_idx).setDefault()
        dataRead.channelConfig(chB_idx).setDefault()

        Call dataRead.readLocalConfig()

        If frmConnectSWMx.status = C_StatusOnline Then
            Call logMsg(MessageType.Normal, "SWR: SWMx unit read parameters.")
            ' Continuous receive is stopped here and not restarted by this method; Load and
            ' WndProc call startContinuosRxData after it.
            frmConnectSWMx.stopContinuosRxData()

            bufString = frmConnectSWMx.sendAndReceive(CMD_Config)
            ' An empty reply leaves the bridge configuration at its defaults and logs an error.
            If bufString <> "" Then
                dataRead.readBridgeConfig(bufString)
            Else
                Call logMsg(MessageType.Error, "SWR: SWMx unit ERROR reading configuration.")
            End If

            bufString = frmConnectSWMx.sendAndReceive(CMD_GET_CONFIG)
            If bufString <> "" Then
                ' TFT_mode comes from the second character of the reply; On Error Resume Next
                ' leaves it False when that character does not convert to Boolean, while an empty
                ' reply sets it True.
                TFT_mode = False
                On Error Resume Next
                TFT_mode = Mid(bufString, 2, 1)
                On Error GoTo 0
            Else
                Call logMsg(MessageType.Error, "SWR: SWMx configuration ERROR default to TFT.")
                TFT_mode = True
            End If

            bufString = frmConnectSWMx.sendAndReceive(CMD_RxScaleMultiplier)
            If bufString <> "" Then
                Call dataRead.readScaleMultiplier(bufString)
            Else
                Call logMsg(MessageType.Error, "SWR: SWMx unit ERROR reading scale multiplier.")
            End If

            ' The bridge type is queried only for the AM unit type, and its reply is passed on
            ' even when empty.
            If unitType = T_TYPE_AM Then
                bufString = frmConnectSWMx.sendAndReceive(CMD_GetBridgeType)
                Call dataRead.readBridgeType(bufString)
            End If
        Else
            Call logMsg(MessageType.Warning, "SWR: SWMx unit not connected, use DEFAULT values.")
        End If

        ' The channel forms are shown here, and their buttons take the channel descriptions, which
        ' the unit configuration may have replaced.
        frmChA.Show()
        btnChA.Text = dataRead.channelConfig(chA_idx).channelDescription

        frmChB.Show()
        btnChB.Text = dataRead.channelConfig(chB_idx).channelDescription

        Me.swrAlarmMode = registryRead("Main", "SwrAlarmMode", 0)
        ' SwrAlarmDelay is in seconds, so the default 3 gives a 3000 ms interval; the timer starts
        ' disabled and is armed later by enableSwrAlarm.
        Me.tmrSwrAlarm.Interval = registryRead("Main", "SwrAlarmDelay", 3) * 1000
        Me.tmrSwrAlarm.Enabled = False
        ' The alarm button is hidden when the stored mode is C_AlarmOFF.
        If Me.swrAlarmMode <> C_AlarmOFF Then
            Me.btnSwrAlarm.Visible = True
        Else
            Me.btnSwrAlarm.Visible = False
        End If

        Call logMsg(MessageType.Normal, "SWR: alarm mode [" & Me.swrAlarmMode.ToString & "], delay [" & Me.tmrSwrAlarm.Interval.ToString & "].")
    End Sub
    ''' <summary>
    ''' Each child form saves its own settings; the log form saves only in debug mode.
    ''' </summary>
    Private Sub saveStatus()
        frmChA.saveChA()
        frmChB.saveChB()
        frmOnAir.saveOnAir()
        frmFrequency.saveFrequency()

        If Log.flagDebug Then frmLog.saveLog()
    End Sub
    ''' <summary>
    ''' Upgrades the stored settings when the stored Version differs from CURRENT_SW; a missing
    ''' value defaults to CURRENT_SW, so a first run returns here with no changes.
    ''' </summary>
    Private Sub updateRegistry()
        Dim currentVer As String

        currentVer = registryRead("Main", "Version", CURRENT_SW)
        If currentVer = CURRENT_SW Then Exit Sub

        ' Compared as strings, character by character: a stored "02.03" sorts below "02.04" and
        ' triggers registryDelete, while "02.10" does not.
        If currentVer < "02.04" Then Call registryDelete(Nothing, Nothing)

        ' The stored version is always reset to CURRENT_SW, so the check above returns early on
        ' the next start.
        currentVer = CURRENT_SW
        Call registryWrite("Main", "Version", currentVer)
    End Sub
    ''' <summary>
    ''' Maps a connection state to the status-bar text and LED image; the network text is rewritten
    ''' only for Offline and Online, and an unlisted status clears the image but keeps the old text.
    ''' Refresh repaints at once, so the WAIT state shows during initUDP's blocking work.
    ''' </summary>
    Private Sub setOnLineLed(ByVal status As Integer)
        Dim img As Bitmap = Nothing

        Select Case status
            Case C_StatusOffline
                Me.tssOnLine.Text = "Off Line"
                img = My.Resources.red_off
                If Me.flagNet Then
                    Me.tssStatusNet.Text = "Server ON"
                Else
                    Me.tssStatusNet.Text = ""
                End If

            Case C_StatusConnecting
                Me.tssOnLine.Text = "Connecting"
                img = My.Resources.red_on

            Case C_StatusOnline
                Me.tssOnLine.Text = "On Line"
                img = My.Resources.green_blink
                If Me.flagNet Then
                    Me.tssStatusNet.Text = "Server ON"
                Else
                    Me.tssStatusNet.Text = ""
                End If

            Case C_StatusCollecting
                Me.tssOnLine.Text = "Collecting Data"
                img = My.Resources.yellow_blink

            Case C_StatusHold
                Me.tssOnLine.Text = "On Hold"
                img = My.Resources.red_on

            Case C_StatusWait
                Me.tssOnLine.Text = "WAIT..."
                img = My.Resources.red_on

        End Select

        Me.tssOnLine.Image = img
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Prepares the data log: it may delete the old file, appends a header row, closes the file,
    ''' then starts tmrDataLog, whose ticks append one row each.
    ''' </summary>
    Private Sub startDataLog()
        Dim datalogClear As Boolean
        Dim stream As StreamWriter
        Dim pathName As String
        Dim line As String

        datalogClear = registryRead("Main", "DataPwrZero", False)
        Me.dataLogFileName = (registryRead("Main", "DataLogPath", getdataDir()) + "\" + DATA_LOG_FILENAME)

        Log.logTitle("Start DataLog mode")
        Try
            ' With DataClear set, the old file is deleted first so the header starts a new file;
            ' otherwise the header is appended to the existing file, so an old log can hold
            ' several header rows.
            If registryRead("Main", "DataClear", False) Then
                Dim pathFile As New FileInfo(Me.dataLogFileName)
                pathFile.Delete()
                stream = New StreamWriter(Me.dataLogFileName, True, System.Text.Encoding.Default, 2)
                pathName = "SWR: Create new DataLog ["
            Else
                stream = New StreamWriter(Me.dataLogFileName, True)
                pathName = "SWR: Open/Create DataLog ["
            End If

        Catch ex As Exception
            ' If the file cannot be opened, logging is switched back off and no timer is started.
            logMsg(MessageType.Error, "SWR: ERROR(0) opening/creating DataLog [" & ex.Message & "].")

            Call stopDataLog()
            Exit Sub
        End Try
        Call logMsg(MessageType.Normal, pathName & Me.dataLogFileName & "].")

        line = "DateTime;PwrDirA;PwrRefA;PwrDirMaxA;PwrRefMaxA;PwrDirB;PwrRefB;PwrDirMaxB;PwrRefMaxB"
        stream.Write(line)
        stream.Write(vbCrLf)

        stream.Close()
        stream.Dispose()

        ' DataTime is the row interval in milliseconds, with a default of 1000.
        Me.tmrDataLog.Interval = registryRead("Main", "DataTime", 1000)
        Me.tmrDataLog.Enabled = True

        Me.btnDataLog.Text = "Log OFF"
        Call setOnLineLed(C_StatusCollecting)

        Me.tsmLog.Checked = True

        Call logMsg(MessageType.Normal, "SWR: Start collecting DataLog.")
    End Sub
    ''' <summary>
    ''' Appends one row: the current time, then PwrDir, PwrRef, PwrDirMax and PwrRefMax for channel
    ''' A and then for channel B, matching the nine header columns.
    ''' </summary>
    Private Sub writeDataLog()
        Dim pwrTot As Single = 0
        Dim datalogClear As Boolean
        Dim stream As StreamWriter

        datalogClear = registryRead("Main", "DataPwrZero", False)
        ' With DataPwrZero set, a row is skipped when current and peak forward power are zero on
        ' both channels, for example 0+0+0+0; any nonzero term writes the row. The timer is
        ' re-armed either way.
        pwrTot = frmChA.panelChA.meterData.wFwd + frmChA.panelChA.meterData.wFwdMax + _
                 frmChB.panelChB.meterData.wFwd + frmChB.panelChB.meterData.wFwdMax
        If datalogClear And (pwrTot = 0) Then
            Me.tmrDataLog.Enabled = True
            Exit Sub
        End If

        ' lockFile serialises access to the log file with any other code that takes the same lock.
        SyncLock (lockFile)
            Try
                stream = New StreamWriter(Me.dataLogFileName, True)
                ' DateTime.Now is written in the current culture's default date and time format.
                stream.Write(DateTime.Now)
                writeRecord(stream, frmChA.panelChA.meterData)
                writeRecord(stream, frmChB.panelChB.meterData)
                stream.Write(vbCrLf)

                stream.Close()

            Catch ex As Exception
                logMsg(MessageType.Error, "SWR: ERROR(2) writing DataLog file [" & ex.Message & "].")
            End Try
        End SyncLock
        ' A row that could not be written is lost, and logging goes on at the next tick.
        Me.tmrDataLog.Enabled = True
        If stream Is Nothing Then Exit Sub
        stream.Close()
        stream.Dispose()
    End Sub
    ''' <summary>
    ''' Writes one channel's four values, each preceded by CSV_CHAR, so the separators follow the
    ''' timestamp; a write error is logged and is not passed on to writeDataLog.
    ''' </summary>
    Private Sub writeRecord(ByVal stream As StreamWriter, ByVal data As data.chData)

        Try
            stream.Write(CSV_CHAR)
            stream.Write(data.wFwd)
            stream.Write(CSV_CHAR)
            stream.Write(data.wRev)
            stream.Write(CSV_CHAR)
            stream.Write(data.wFwdMax)
            stream.Write(CSV_CHAR)
            stream.Write(data.wRevMax)

        Catch ex As Exception
            logMsg(MessageType.Error, "SWR: ERROR(1) writing DataLog file [" & ex.Message & "].")

        End Try
    End Sub
    ''' <summary>
    ''' Stops the row timer and returns the button caption, the menu check and the LED to the
    ''' not-logging state.
    ''' </summary>
    Private Sub stopDataLog()
        Me.tmrDataLog.Enabled = False

        Me.btnDataLog.Text = "Log ON"
        Call setOnLineLed(C_StatusOnline)
        Me.tsmLog.Checked = False

        Call logMsg(MessageType.Normal, "SWR: Stop collecting DataLog.")
        Log.logTitle("Stop DataLog mode")
    End Sub
    ''' <summary>
    ''' Arms the alarm timer only when it is not running, so repeated calls never restart the delay;
    ''' Stop followed by Start makes the interval count from this call.
    ''' </summary>
    Private Sub enableSwrAlarm()
        If Me.tmrSwrAlarm.Enabled Then Exit Sub

        Me.tmrSwrAlarm.Enabled = True
        Me.tmrSwrAlarm.Stop()
        Me.tmrSwrAlarm.Start()
    End Sub
    ''' <summary>
    ''' Stop disables the timer, so the next enableSwrAlarm starts a full delay again.
    ''' </summary>
    Private Sub stopSwrAlarm()
        Me.tmrSwrAlarm.Stop()
    End Sub
    ''' <summary>
    ''' The online-only controls (alarm, command, data-log button and log menu item) are enabled
    ''' together or disabled together.
    ''' </summary>
    Private Sub setOnLineButton(ByVal connected As Boolean)
        If connected Then
            Me.btnSwrAlarm.Enabled = True
            Me.btnCommand.Enabled = True
            Me.btnDataLog.Enabled = True
            Me.tsmLog.Enabled = True
        Else
            Me.btnCommand.Enabled = False
            Me.btnDataLog.Enabled = False
            Me.btnSwrAlarm.Enabled = False
            Me.tsmLog.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Builds the UDP endpoint list: it returns at once when sending is off or no network is up;
    ''' otherwise it loads the client list, turns each resolved row into an endpoint, and switches
    ''' sending off, in the registry as well, when none is usable.
    ''' </summary>
    Private Sub initUDP()
        Dim UDPport As Int32
        Dim row As RowIP

        Log.logTitle("Init UDP Server")
        If Not Me.flagNet Then
            logMsg(MessageType.Normal, "SWR: UDP server NOT running.")
            Log.logTitle("Init UDP Server exit")

            Me.tssStatusNet.Text = ""
            Me.flagNet = False

            Exit Sub
        End If

        If My.Computer.Network.IsAvailable = False Then
            MsgBox("Network connection not found", MsgBoxStyle.Critical, "SWR Meter - Client")
            logMsg(MessageType.Normal, "SWR: Network connection NOT found.")

            Me.tssStatusNet.Text = "NO net"
            Me.flagNet = False

            Exit Sub
        End If

        Cursor = Cursors.WaitCursor
        Me.tssStatusNet.Text = "resolving IP"
        Call setOnLineLed(C_StatusWait)
        Me.Refresh()
        ' UDPport defaults to 80 and is passed to refreshIpStatus; each endpoint uses its own
        ' row's Port.
        UDPport = registryRead("Net", "UDPport", 80)

        ' The client list is read and resolved only the first time; later calls reuse the loaded
        ' rows.
        If clientIpList.IPlist Is Nothing Then
            clientIpList.readIpList()
            clientIpList.refreshIpStatus(UDPport.ToString)
        End If

        logMsg(MessageType.Normal, "SWR: create sending list.")
        Me.RemoteEPClients = New List(Of IPEndPoint)
        If Me.UdpClient Is Nothing Then Me.UdpClient = New UdpClient()
        For Each row In clientIpList.IPlist
            ' Rows with an empty Resolved address are skipped, and an address that fails to parse
            ' is logged and skipped, so one bad row does not stop the rest.
            If row.Resolved <> "" Then
                Try
                    Me.RemoteEPClients.Add(New IPEndPoint(IPAddress.Parse(row.Resolved), row.Port))

                    logMsg(MessageType.Normal, "SWR: Add to sending list [" & _
                           row.Name & "][" & _
                           row.Resolved & ":" & _
                           row.Port & "].")

                Catch ex As Exception
                    logMsg(MessageType.Warning, "SWR: error [" & _
                           row.IP & "][" & _
                           row.Name & "] [" & _
                           ex.Message & "].")

                End Try
            End If
        Next

        ' With no endpoint, sending is turned off and the setting saved, so the next start does
        ' not try again.
        If Me.RemoteEPClients.Count = 0 And Me.flagNet Then
            MsgBox("At least one valid IP address should exists." & vbCr & _
                   "No valid IP address found." & vbCr & _
                   "Server will be disabled", vbInformation, "SWR Meter")

            Call registryWrite("Net", "EnableUDPSend", False)
            Me.flagNet = False
            logMsg(MessageType.Normal, "SWR: UDP server disabled.")
        End If
        Me.tsmRunNet.Checked = Me.flagNet

        ' Moves the LED from the WAIT state back to the connection's actual status.
        Call setOnLineLed(frmConnectSWMx.status)
        logMsg(MessageType.Normal, "SWR: running UDP server [" & Me.flagNet.ToString & "].")
        Log.logTitle("Init UDP Server completed")

        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Sends one channel's message, built by dataRead.prepareWM, to the messaging window and, when
    ''' UDP is on, as ASCII bytes to every endpoint; an empty or Nothing message sends nothing.
    ''' </summary>
    Private Sub sendSwrData(ByVal channel As Integer, ByVal channelData As data.chData)
        Dim numberBytes As Integer = 0
        Dim byteArr As Byte()
        Dim msgString As String
        Dim remote As IPEndPoint

        msgString = dataRead.prepareWM(channel, channelData)
        If msgString <> Nothing Then
            ' hWnd stays zero unless messaging is on and getWindowId gave a positive handle, so
            ' otherwise no window message is sent.
            If Me.hWnd.ToInt32 > 0 Then numberBytes = Me.msg.sendWindowsStringMessage(Me.hWnd, 0, msgString)

            If Me.flagNet Then
                byteArr = System.Text.Encoding.ASCII.GetBytes(msgString)
                For Each remote In Me.RemoteEPClients
                    ' Send is synchronous; an exception here reaches the Try in updateDataChannel
                    ' and is logged as an error for that channel.
                    Me.UdpClient.Send(byteArr, byteArr.Length, remote)
                Next
            End If
        End If
    End Sub
    Public ReadOnly Property status() As Integer
        Get
            Return Me.myStatus
        End Get
    End Property
    ''' <summary>
    ''' Setting runNet changes only the flag; unlike tsmRunNet_Click, it neither rebuilds the
    ''' endpoint list nor writes the registry.
    ''' </summary>
    Public Property runNet() As Boolean
        Get
            Return Me.flagNet
        End Get
        Set(ByVal value As Boolean)
            Me.flagNet = value
        End Set
    End Property
    Public Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' The button's FlatStyle records the window state: Flat means the channel window is open, so
    ''' clicking a flat button minimizes the window and clicking a button of any other style
    ''' restores it.
    ''' </summary>
    Public Sub btnChA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChA.Click
        frmChA.Visible = True

        If Me.btnChA.FlatStyle = Windows.Forms.FlatStyle.Flat Then
            Me.btnChA.FlatStyle = Windows.Forms.FlatStyle.System
            frmChA.WindowState = FormWindowState.Minimized
        Else
            Me.btnChA.FlatStyle = Windows.Forms.FlatStyle.Flat
            frmChA.WindowState = FormWindowState.Normal

        End If
    End Sub
    ''' <summary>
    ''' Same toggle as btnChA_Click, for channel B.
    ''' </summary>
    Public Sub btnChB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChB.Click
        frmChB.Visible = True

        If Me.btnChB.FlatStyle = Windows.Forms.FlatStyle.Flat Then
            Me.btnChB.FlatStyle = Windows.Forms.FlatStyle.System
            frmChB.WindowState = FormWindowState.Minimized
        Else
            Me.btnChB.FlatStyle = Windows.Forms.FlatStyle.Flat
            frmChB.WindowState = FormWindowState.Normal
        End If
    End Sub
    Private Sub btnCommand_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCommand.Click
        If frmConnectSWMx.status = C_StatusOnline Then frmCommand.Show()
    End Sub
    ''' <summary>
    ''' The button caption holds the logging state: "Log ON" means not logging, so a click starts
    ''' the log; clicks while offline do nothing.
    ''' </summary>
    Private Sub btnDataLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDataLog.Click
        If frmConnectSWMx.status <> C_StatusOnline Then
            Exit Sub
        End If
        If Me.btnDataLog.Text = "Log ON" Then
            startDataLog()
        Else
            stopDataLog()
        End If
    End Sub
    ''' <summary>
    ''' The caption holds the state: a caption containing "Enable" means the alarm is off, so the
    ''' click reloads the stored mode and arms the timer; otherwise the mode becomes C_AlarmOFF and
    ''' the timer stops.
    ''' </summary>
    Private Sub btnSwrAlarm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSwrAlarm.Click
        If InStr(Me.btnSwrAlarm.Text, "Enable") Then
            Me.btnSwrAlarm.Text = "Disable SWR Alarm"
            ' Re-reading the registry restores a mode that a one-shot alarm or an earlier click
            ' had set to C_AlarmOFF.
            Me.swrAlarmMode = registryRead("Main", "SwrAlarmMode", 0)
            Call enableSwrAlarm()
            logMsg(MessageType.Normal, "SWR: alarm enabled.")
        Else
            Me.btnSwrAlarm.Text = "Enable SWR Alarm"
            Me.swrAlarmMode = C_AlarmOFF
            Me.tmrSwrAlarm.Enabled = False
            logMsg(MessageType.Normal, "SWR: alarm disabled.")
        End If
    End Sub
    ''' <summary>
    ''' The alarm timer is paused while the modal setup dialog is open and re-armed afterwards only
    ''' when online. Holding Ctrl while opening it turns on debug mode and the debug log and saves
    ''' both settings.
    ''' </summary>
    Private Sub tsmSetUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmSetUp.Click
        Call stopSwrAlarm()

        If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
            Log.flagDebug = True
            registryWrite("Main", "Debug", True)
            registryWrite("Main", "EnableDebugLog", True)
            frmLog.Show()
        End If
        frmSetUp.ShowDialog()
        If frmConnectSWMx.status = C_StatusOnline Then Call enableSwrAlarm()
    End Sub
    Private Sub tsmAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmAbout.Click
        frmAbout.ShowDialog()
    End Sub
    Private Sub tsmExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmExit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' The menu item shares the button's logic, including its online check.
    ''' </summary>
    Private Sub tsmLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmLog.Click
        btnDataLog_Click(Me, e)

    End Sub
    ''' <summary>
    ''' The menu check decides the new state and is saved before initUDP runs; initUDP may clear
    ''' flagNet, and the status text follows its final value.
    ''' </summary>
    Private Sub tsmRunNet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmRunNet.Click
        Me.flagNet = tsmRunNet.Checked
        Call registryWrite("Net", "EnableUDPSend", Me.flagNet)

        Call initUDP()

        If Me.flagNet Then
            Me.tssStatusNet.Text = "Server ON"
        Else
            Me.tssStatusNet.Text = ""
        End If
        logMsg(MessageType.Normal, "SWR: running UDP server [" & Me.flagNet.ToString & "].")
    End Sub
    ''' <summary>
    ''' UDP sending is paused while the client list dialog is open, then restored from the menu
    ''' check and rebuilt by initUDP.
    ''' </summary>
    Private Sub tsmClientList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmClientList.Click
        Me.flagNet = False
        Me.tssStatusNet.Text = ""
        logMsg(MessageType.Normal, "SWR: running UDP server [" & Me.flagNet.ToString & "].")

        frmClientList.ShowDialog()
        Me.flagNet = tsmRunNet.Checked
        Call initUDP()
    End Sub
    ''' <summary>
    ''' The timer is disabled during the write so ticks cannot pile up behind a slow file operation;
    ''' writeDataLog re-enables it on every path.
    ''' </summary>
    Private Sub tmrDataLog_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrDataLog.Tick
        Me.tmrDataLog.Enabled = False

        Call writeDataLog()
    End Sub
    ''' <summary>
    ''' Runs once the alarm has lasted for the delay. The timer keeps ticking while enabled, so
    ''' modes that leave it running repeat their action every interval until a packet without the
    ''' alarm stops it.
    ''' </summary>
    Private Sub tmrSwrAlarm_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrSwrAlarm.Tick
        Dim swrAlarmPgm As String

        ' SwrUserPgm is passed to Process.Start, which opens either a program or a document, such
        ' as a sound file, with its associated application.
        swrAlarmPgm = registryRead("Main", "SwrUserPgm", "C:\Windows\Media\tada.wav")

        ' Example: on the 11th tick the count exceeds 10, the mode is forced to C_AlarmOFF and the
        ' count returns to 0, so that tick falls into the C_AlarmOFF case below.
        Me.swrAlarmCounter += 1
        If (Me.swrAlarmCounter > 10) Then
            logMsg(MessageType.Normal, "SWR: alarm disabled, counter overflow [" & Me.swrAlarmCounter.ToString & "].")

            Me.swrAlarmMode = C_AlarmOFF
            Me.swrAlarmCounter = 0
            Me.btnSwrAlarm.Text = "Enable SWR Alarm"
        End If

        logMsg(MessageType.Normal, "SWR: Alarm engaged, mode[" & Me.swrAlarmMode.ToString & "].")
        Select Case Me.swrAlarmMode
            Case C_AlarmOFF
                logMsg(MessageType.Normal, "SWR: alarm disabled.")

            ' Mode 1 shows a single message box, then the alarm switches itself off.
            Case 1
                Me.swrAlarmMode = C_AlarmOFF
                MsgBox("SWR ALARM has been engaged (alarm will be disabled).", MsgBoxStyle.Exclamation, "SWR Alarm Engaged")
                Me.btnSwrAlarm.Text = "Enable SWR Alarm"
                logMsg(MessageType.Normal, "SWR: alarm disabled.")

            ' Mode 2 shows a message box on every tick while the condition lasts; enableSwrAlarm
            ' finds the timer still running and leaves it alone.
            Case 2
                MsgBox("SWR ALARM has been engaged [" & Me.swrAlarmCounter.ToString & "]." & Chr(13) & _
                       "Alarm will be restarted.", MsgBoxStyle.Exclamation, "SWR Alarm Engaged")
                logMsg(MessageType.Normal, "SWR: alarm enabled.")
                Call enableSwrAlarm()

            ' Mode 3 runs SwrUserPgm once and switches the alarm off; a failure to start it is
            ' only logged.
            Case 3
                Me.swrAlarmMode = C_AlarmOFF
                Me.btnSwrAlarm.Text = "Enable SWR Alarm"

                logMsg(MessageType.Normal, "SWR: disable alarm & execute: [" & swrAlarmPgm & "].")
                Try
                    Process.Start(swrAlarmPgm)

                Catch ex As Exception
                    logMsg(MessageType.Normal, "SWR: execute ERROR [" & ex.Message & "].")

                End Try

            ' Mode 4 runs SwrUserPgm on every tick and keeps the alarm on.
            Case 4
                logMsg(MessageType.Normal, "SWR: enable alarm again & execute [" & swrAlarmPgm & "].")
                Try
                    Process.Start(swrAlarmPgm)

                Catch ex As Exception
                    logMsg(MessageType.Normal, "SWR: execute ERROR [" & ex.Message & "].")

                End Try
                Call enableSwrAlarm()

        End Select
    End Sub
    ''' <summary>
    ''' Handles device-change notifications; WM_DEVICECHANGE is never handed to MyBase.WndProc, and
    ''' every other message is.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Select Case m.Msg
            Case WM_DEVICECHANGE
                ' Get the type of event, DBT_DEVICEARRIVAL or DBT_DEVICEREMOVECOMPLETE
                Try
                    ' The first two tested values return with no action; only the value 7 leads to
                    ' a reconnect attempt or a device check.
                    If (m.WParam.ToInt32 = 32768) Then
                        Exit Sub

                    ElseIf (m.WParam.ToInt32 = 32772) Then
                        Exit Sub

                    ElseIf (m.WParam.ToInt32 = 7) Then
                        ' When offline, tryToConnect runs, and on success the startup sequence is
                        ' repeated: configuration read, controls enabled and alarm armed, with
                        ' continuous receive restarted last because readStatus stops it.
                        If frmConnectSWMx.status = C_StatusOffline Then
                            Call logMsg(MessageType.Normal, "MAIN: SWMx unit board searching...")
                            frmConnectSWMx.tryToConnect()
                            If frmConnectSWMx.status = C_StatusOnline Then
                                Call logMsg(MessageType.Normal, "MAIN: restore connection.")

                                Call readStatus()
                                Call setOnLineButton(True)
                                Call setOnLineLed(C_StatusOnline)
                                Call enableSwrAlarm()

                                frmConnectSWMx.startContinuosRxData()
                                Call Log.logTitle("Restore Connection executed")
                            Else
                                Call setOnLineButton(False)
                                Call logMsg(MessageType.Warning, "MAIN: connection lost (1).")
                            End If
                        ElseIf frmConnectSWMx.status = C_StatusOnline Then
                            ' When online, testPID checks the connected unit; a failed check
                            ' disables the online controls and logs a warning.
                            Call logMsg(MessageType.Normal, "MAIN: USB device detected, verify VID & PID")
                            If Not frmConnectSWMx.testPID() Then
                                Call setOnLineButton(False)
                                Call logMsg(MessageType.Warning, "MAIN: connection lost (2).")
                            End If
                        End If

                    End If

                Catch ex As Exception
                    ' The exception is shown and then rethrown, so it still propagates out of
                    ' WndProc.
                    DisplayException(Me.Name, ex)
                    Throw
                End Try

            Case Else
                MyBase.WndProc(m)
        End Select
    End Sub
    ''' <summary>
    ''' Shared helper that shows, in a modal box, an exception's message, the given module name and
    ''' the name of the method that threw it.
    ''' </summary>
    Public Shared Sub DisplayException(ByVal moduleName As String, _
                                       ByVal e As Exception)
        Dim errorMsg As String
        Dim caption As String
        errorMsg = "Exception: " & e.Message & ControlChars.CrLf & _
                   "Module: " & moduleName & ControlChars.CrLf & _
                   "Method: " & e.TargetSite.Name
        caption = "Unexpected Exception"
        MessageBox.Show(errorMsg, caption, MessageBoxButtons.OK)
    End Sub
End Class
