Public Class frmConnectSWMx

    '
    Public Const PURGE_RX As Integer = 1
    Public Const PURGE_TX As Integer = 2
    '


    '
    Private _usbDriver As String = "HID"
    '
    Private _bridge As String
    '
    Private myStatus As Integer
    '
    Private portList As New ArrayList
    Private portName As String = "COM1"
    Private flagOnLineTimer As Boolean = True
    '
    Private comm As SerialBaseClass
    'Declare events to be generated to the consuming class.
    Private myDelay As Integer = 5
    '
    Public Event connectionLost(ByVal sender As Object, ByVal myStatusStr As String)
    '
    Public Event dataPower(ByVal sender As Object, ByVal bufferRX() As Byte)
    '

#Region " Form Init "
    Private Sub frmConnectSWMx_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.serialPort

        '
        lblAuthor.Text = "SWMeter by jdoe v" & CURRENT_SW

        ProgressBar1.Visible = False
        _bridge = reg.registryRead("Main", "Bridge", "NONE")
        Log.logMsg(MessageType.Normal, "CON: loading drive: [" & _usbDriver & "].")
        '

        comm = New SerialHID
        'Add the events incoming from the class to handler routines in this Form
        AddHandler comm.ThreadCompleteHex, AddressOf Me.myThreadCompleteHex
        AddHandler comm.ThreadConnectionLost, AddressOf Me.myThreadConnectionLost
        ' Connecting from the timer lets Load return first, so the form is shown before the
        ' blocking attempt starts.
        tmrConnect.Enabled = True
    End Sub
#End Region

#Region " Open Connection "
    Public Sub tryToConnect()
        Me.Cursor = Cursors.WaitCursor
        '
        'If SWMx unit is there, read firmware version and revs
        '
        If Not testHid() Then
            ' The Retry, Continue and Exit buttons appear only on this path. On the other paths
            ' tmrVisible hides the form after 1000 ms.
            lblMessage.Text = "SWMx unit not found."
            btnRetry.Visible = True
            btnContinue.Visible = True
            btnExit.Visible = True
            setOffLine()
        Else
            If testFwVersion() Then
                lblMessage.Text = "SWMx unit found."
                ' The result of sendAck is ignored, so the unit is set online even when no ACK
                ' arrives.
                sendAck(CMD_TAKECONTROL)
                tmrVisible.Enabled = True
                setOnLine()
            Else
                'board not found, put OFF LINE and allow bypass
                lblMessage.Text = "SWMx f/w is incompatible."
                tmrVisible.Enabled = True
                setOffLine()
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ' test if board is on serial port
    Public Function testPID() As Boolean
        ' This only probes for the device and does not change myStatus, portName or unitType.
        Return comm.FindTheHid()
    End Function

    '
    Public Function testHid() As Boolean
        Dim tempStr As String
        Dim idx As Integer

        ' myStatus is connecting while the search runs, then offline or online. The status
        ' property exposes it.
        myStatus = C_StatusConnecting
        'see if we can find any PID with given VID
        '
        Try
            If comm.FindTheHid() Then
                'board is connected this purf
                portName = "HID"
                Log.logMsg(MessageType.Normal, "CON: read ID msg on port [" & portName & "].")
                System.Threading.Thread.Sleep(250)
                '
                '
                'now check the board
                tempStr = sendAndReceive(CMD_ID)
                '
                For idx = 0 To CommonSWMx.unitID.Length - 1
                    ' The match is case-insensitive, and the first matching unitID entry wins, so
                    ' unitType is the index of that entry and the order of unitID matters.
                    If InStr(tempStr, CommonSWMx.unitID(idx), CompareMethod.Text) > 0 Then
                        'which firmware version myself?
                        CommonSWMx.versionFW = Mid(tempStr, 19, 5)
                        CommonSWMx.unitType = idx
                        Log.logMsg(MessageType.Normal, "CON: board [" & Mid(tempStr, 8, 10) & "][" & CommonSWMx.versionFW & "] FOUND on port [" & portName & "].")
                        myStatus = C_StatusOnline
                        '
                        '
                        sendCMD(CMD_LCD_ON)
                        Return True
                    End If
                Next
                'board not recognized, leave and choose another port
                Log.logMsg(MessageType.Warning, "CON: board not recognized, got [" & tempStr & "].")
                ' A board that is not recognised resets unitType to 0 and leaves the unit offline.
                CommonSWMx.unitType = SWM_Type.None
                myStatus = C_StatusOffline
                Return False
            Else
                Log.logMsg(MessageType.Warning, "CON: *** NO board FOUND ***.")
                myStatus = C_StatusOffline
                Return False
            End If
        Catch ex As Exception
            Log.logMsg(MessageType.Normal, "CON: testHid exception [" & ex.Message & "].")
            myStatus = C_StatusOffline
            Return False
        End Try
    End Function

    ' #############################################################################
    ' #############################################################################
    ' #############################################################################
    Private Function testFwVersion() As Boolean
        Return True
        '
    End Function

    'this handles the complete hic sentence. This comes from a child class through an event
    Private Sub myThreadCompleteHex(ByVal sender As Object, ByVal bufferRX() As Byte)
        Dim rectyp As Integer
        '
        rectyp = bufferRX(1)
        '
        Select Case rectyp
            ' The record type is byte 1, not byte 0. A buffer shorter than 2 bytes throws here.
            Case 15
                'power record
                Raise(dataPowerEvent, New Object() {sender, bufferRX})
                '
            Case Else
                'not recognized record, ignore everything
                Log.logMsg(MessageType.Error, "CON: Wrong record type [" & bufferRX(1).ToString & "].")
        End Select
    End Sub

    ''' <summary>
    ''' This is raised from comm's handler, and Raise marshals it to any form that handles it.
    ''' </summary>
    Private Sub myThreadConnectionLost(ByVal sender As Object, ByVal status As String)
        myStatus = C_StatusOffline
        '
        Raise(connectionLostEvent, New Object() {sender, status})
        '
    End Sub

    ' #############################################################################
    Public Shared Sub Raise(ByVal [event] As [Delegate], ByVal data() As Object)
        ' Al posto del codice QUI sotto potete sostituire le istruzioni:
        ' If event IsNot Nothing Then [event].DynamicInvoke(data)
        ' che fanno la medesima cosa, ma il codice qui sotto fa queste operazioni:
        ' per ciascuno dei gestori (link simbolici/ collegamenti ai delegati).
        '      Se il gestore mostra una modifica (in altre parole, il gestor
        '      e' associato a una finestra Windows Form o ad un componente Visual Basics
        '      e l'invocazione di un gestore richiede che il codice sia eseguito su 
        '      un thread diverso da quello che ha prodotto l'evento)
        '      Viene allora chiamato il metodo BeginInvoke del gestore
        '      per raisare l'evento al thread che lo ha 'catturato'.
        '      Altrimenti viene prodotto l'evento sullo stesso thread
        '       
        '      In entrambi i casi, gli eventuali gestori sono attivati rapidamente?????????
        '      in base all'evento
        '      Questo approccio garantisce la migliore stabilita' nella produzione
        'puo' essere chiamato in una trace    
        If [event] IsNot Nothing Then
            ' Each handler whose target needs marshalling gets BeginInvoke, which returns without
            ' waiting. Every other handler, including shared ones with no target, runs
            ' synchronously on the raising thread.
            For Each handler As [Delegate] In [event].GetInvocationList()
                'can be called in a trace
                Dim obj As System.ComponentModel.ISynchronizeInvoke = TryCast(handler.Target, System.ComponentModel.ISynchronizeInvoke)
                If obj IsNot Nothing AndAlso obj.InvokeRequired Then
                    obj.BeginInvoke(handler, data)
                Else
                    handler.DynamicInvoke(data)
                End If
            Next

        End If
    End Sub
    ' #############################################################################


#End Region

#Region " Close Connection "
    Private Sub setOffLine()
        'change state to OFF_LINE
        myStatus = C_StatusOffline
        Log.logMsg(MessageType.Normal, "CON: set status offline.")
    End Sub

    Private Sub setOnLine()
        'change state to ON_LINE
        Log.logMsg(MessageType.Normal, "CON: set status online.")
        myStatus = C_StatusOnline
    End Sub

    Public Sub stopConnection()
        '
        setOffLine()
        '   Purge communication link between board and serial
        'pend: purge is managed by background thread
        '
        comm.purgeBuffer(PURGE_TX)
        comm.purgeBuffer(PURGE_RX)
        ' The order is: purge both buffers, pause RX events, send :96, then close. sendAck must
        ' run while the port is still open.
        comm.pauseRX()
        '
        sendAck(CMD_EXITCONTROL)
        comm.ClosePort()
        myStatus = C_StatusOffline
        Log.logMsg(MessageType.Normal, "CON: connection on port [" & portName & "] closed.")

    End Sub
#End Region

#Region " send and receive "
    Public Function sendAck(ByVal msg As String) As Boolean
        'interface to serial read/write routines
        'This interface needs to be standard
        Dim cnt As Integer
        Dim receive As String = ""
        '
        Log.logMsg(MessageType.Outgoing, "CON: SendACK [" & msg & "].")
        '
        For cnt = 1 To 3                                'do 3 attempts in delivering and receive
            ' The lock keeps the polling's exchange (SerialHID.OnDataCollect) out of this one.
            SyncLock comm
                If comm.WriteData(msg) Then
                    '                 
                    System.Threading.Thread.Sleep(myDelay)    ' wait some time to let board answer  
                    receive = comm.readLine()
                    ' hope to receive an "ACK "
                    If receive = ":ACK " Then Exit For       'gottcha    
                End If
            End SyncLock

            'didn't got the ACK, then recycle in the serial link and try again
            Log.logMsg(MessageType.Warning, "CON: SendACK retry [" & cnt.ToString & "].")
            comm.purgeBuffer(PURGE_RX)
            comm.purgeBuffer(PURGE_TX)
        Next
        ' When no Exit For happens, the loop ends with cnt = 4. So cnt > 3 means all three
        ' attempts failed, and any value from 1 to 3 means one of them succeeded.
        If cnt > 3 Then
            'too many tries, give up, report error
            Log.logMsg(MessageType.Warning, "CON: SendACK missed ACK.")
            Return False
        Else
            Log.logMsg(MessageType.Incoming, "CON: SendACK received [" & receive & "].")
            Return True
        End If
    End Function

    Public Function sendAndReceive(ByVal msg As String) As String
        'interface to serial read/write routines
        'This interface needs to be standard
        Dim cnt As Integer
        Dim receive As String = ""
        '
        Log.logMsg(MessageType.Outgoing, "CON: Send&Receive [" & msg & "].")
        '

        For cnt = 1 To 3                                'do 3 attempts in delivering and receive
            'try to bypass serial TX problems
            SyncLock comm
                comm.WriteData(msg)
                '                 
                System.Threading.Thread.Sleep(myDelay)    ' wait some time to let board answer  
                receive = comm.readLine()
            End SyncLock
            ' Any non-empty reply is accepted. Its content is not checked here; callers such as
            ' testHid match it themselves.
            If receive <> "" Then Exit For
            'didn't got the ACK, then recycle in the serial link and try again
            Log.logMsg(MessageType.Warning, "CON: Send&Receive retry [" & cnt.ToString & "].")
            comm.purgeBuffer(PURGE_RX)
            comm.purgeBuffer(PURGE_TX)
        Next
        If cnt > 3 Then
            'too many tries, give up, report error
            Log.logMsg(MessageType.Incoming, "CON: [" & portName & "] Send&Receive timeout, no msg received.")
            Return ""
        Else
            Log.logMsg(MessageType.Incoming, "CON: Send&Receive received [" & receive & "].")
            Return receive
        End If
    End Function
    'send only
    Public Function sendCMD(ByVal msg As String) As Boolean
        Log.logMsg(MessageType.Outgoing, "CON: SendCMD [" & msg & "].")
        SyncLock comm
            Return comm.WriteData(msg)
        End SyncLock
    End Function

    'receive only
    Public Function receive() As String
        Dim received As String = ""
        '
        received = comm.readLine()
        Log.logMsg(MessageType.Incoming, "CON: Receive [" & received & "].")
        '
        Return received
    End Function

    Public Sub startContinuosRxData()
        'enable events on serial port
        Log.logMsg(MessageType.Incoming, "CON: start RX events.")
        comm.resumeRX()
        '
        Log.logMsg(MessageType.Incoming, "CON: enabled RX events.")
    End Sub

    '
    Public Sub stopContinuosRxData()
        'disable event into serial port but do not close the port
        'used for masking events into port during continuous data
        Log.logMsg(MessageType.Incoming, "CON: stop RX events")
        comm.pauseRX()

        'wait that it processes the last event
        System.Threading.Thread.Sleep(myDelay)
        Log.logMsg(MessageType.Incoming, "CON: RX events stopped.")
    End Sub

    ''' <summary>
    ''' The same portList instance is cleared and refilled on each call, so a list returned earlier
    ''' changes too. The local portName hides the field.
    ''' </summary>
    Public Function readPortList() As ArrayList
        Dim portName As String
        '
        portList.Clear()
        '
        For Each portName In System.IO.Ports.SerialPort.GetPortNames()
            portList.Add(portName)
        Next
        portList.Sort()
        Return portList
    End Function

    Public Function sendAndReceiveBuffer(ByVal msg As String, ByVal bytesNr As Integer) As Array
        Dim bufferRX(65) As Byte
        'throw the first letter that is a pad
        Dim bufferTemp(bytesNr) As Byte
        'This interface needs to be standard

        Log.logMsg(MessageType.Outgoing, "CON: Send&ReceiveBuffer [" & msg & "].")
        '
        ' this will call the HID version and not the serial version
        '
        SyncLock comm
            comm.SendOutputReports(CommonFunctions.StrToByteArray(msg))
            '                 
            System.Threading.Thread.Sleep(myDelay)            ' wait some time to let board answer  
            bufferRX = CType(comm.ReadInputReports(False), Byte())
        End SyncLock
        '
        'copy answer to temp buffer
        '
        '
        Array.Copy(bufferRX, 1, bufferTemp, 0, bytesNr)
        '
        Return bufferTemp
    End Function
    Public Function receiveBuffer(ByVal bytesNr As Integer) As Array
        Dim bufferRX(65) As Byte
        'throw the first letter that is a pad
        Dim bufferTemp(bytesNr) As Byte
        'This interface needs to be standard

        Log.logMsg(MessageType.Outgoing, "CON: ReceiveBuffer.")
        '
        ' this will call the HID version and not the serial version
        '
        bufferRX = CType(comm.ReadInputReports(False), Byte())
        '
        'copy answer to temp buffer
        '
        '
        Array.Copy(bufferRX, 1, bufferTemp, 0, bytesNr)
        '
        Return bufferTemp
    End Function
    ' Send to serial port a command and a buffer of data
    ' Needed for DATA transfers
    'returns true if successful.
    Public Function sendBuffer(ByVal cmd As String, ByVal buffer As Byte()) As Boolean
        Dim bufferTX() As Byte
        bufferTX = CommonFunctions.StrToByteArray(cmd)
        ' The report is padded to 64 bytes (0..63). The data starts at index cmd.Length and a CR
        ' follows it, so cmd.Length + buffer.Length must be at most 63. For example, a 4-character
        ' cmd with 10 data bytes puts the data at 4..13, CR at 14, and zeros after that.
        ReDim Preserve bufferTX(63)
        'add the data buffer
        Array.ConstrainedCopy(buffer, 0, bufferTX, cmd.Length, buffer.Length)
        bufferTX(cmd.Length + buffer.Length) = 13 'CR
        '
        ' this will call the HID version and not the serial version
        '
        SyncLock comm
            Return comm.SendOutputReports(bufferTX)
        End SyncLock

    End Function

#End Region

#Region " public get current board status and port in use "

    Public Property status() As Integer
        Get
            Return myStatus
        End Get
        Set(ByVal Value As Integer)
            myStatus = Value
        End Set
    End Property
    ''' <summary>
    ''' This is "COM1" until a unit is found and "HID" after that.
    ''' </summary>
    Public ReadOnly Property portInUse() As String
        Get
            Return portName
        End Get
    End Property
#End Region

    ' Device arrival and removal come to this window, for which SerialHID registered them.
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = WM_DEVICECHANGE AndAlso comm IsNot Nothing Then CType(comm, SerialHID).OnDeviceChange(m)
        MyBase.WndProc(m)
    End Sub

#Region "Form Button Events"

    '
    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        'shutdown the whole thing now this
        comm.ClosePort()
        ' End stops the process at once, so no closing events of this or other forms run.
        Log.logMsg(MessageType.Normal, "CON: exit")
        End
    End Sub

    '
    Private Sub btnRetry_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRetry.Click
        Dim cnt As Integer
        Dim tries As Integer = 5
        '
        'disable buttons to prevent running over itself
        btnRetry.Enabled = False
        btnContinue.Enabled = False
        '
        'prepare progress bar animation
        ProgressBar1.Value = ProgressBar1.Minimum
        ' With the default range 0..100 and five tries, the step is 20, so the fifth PerformStep
        ' fills the bar.
        ProgressBar1.Step = CInt((ProgressBar1.Maximum - ProgressBar1.Minimum) / tries)
        ProgressBar1.Visible = True
        '
        'try 5 times
        For cnt = 1 To tries
            Me.btnExit.Enabled = False
            ProgressBar1.PerformStep()
            ' The loop runs on the UI thread, so the form must be repainted explicitly before the
            ' blocking connect attempt.
            Me.Refresh()
            '
            tryToConnect()
            ' Status becomes C_StatusOnline only through setOnLine, after testHid and testFwVersion
            ' both succeed.
            If status = C_StatusOnline Then
                'found new board, save it and leave
                Exit For
            Else
                ' Exit is enabled before the pause, so the DoEvents that follows can deliver an
                ' Exit click between tries. Retry and Continue stay disabled so they cannot
                ' re-enter this loop.
                Me.btnExit.Enabled = True
                System.Threading.Thread.Sleep(2000)
                Application.DoEvents()
                'begin animation several time, till trials are not finished
                '
            End If
        Next
        'reenable buttons
        btnRetry.Enabled = True
        btnContinue.Enabled = True
        '
    End Sub

    '
    Private Sub btnContinue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        'continue, but no USB connection, pass OFF-LINE
        'do not close form, just hide it
        ' DialogResult ends ShowDialog: Mono leaves the other forms disabled when a modal form is only hidden.
        Me.DialogResult = DialogResult.OK
        Me.Visible = False
        Log.logMsg(MessageType.Normal, "CON: continue OFF LINE")
    End Sub

    '
    Private Sub tmrVisible_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrVisible.Tick
        'hide from while doing its trick
        tmrVisible.Enabled = False
        Me.DialogResult = DialogResult.OK
        Me.Visible = False
    End Sub

    Private Sub tmrConnect_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrConnect.Tick
        ' The timer is disabled before connecting so it fires only once.
        tmrConnect.Enabled = False
        tryToConnect()
    End Sub

#End Region


End Class
