Imports System.IO
Imports System.Collections
Imports Microsoft.Win32.SafeHandles
Imports System.Runtime.InteropServices
Imports System.Timers

'***********************************************************************************************************************
'*   Criteria used to find the device
'*      Vid/Pid combination
'*      Device path name
'***********************************************************************************************************************
Public Class SerialHID
    Inherits SerialBaseClass

    Dim MyHid As New Hid
    Dim MyDeviceManagement As New HidDeviceManagement

    Const MODULE_NAME As String = "SerialHID"

    ''' <summary>
    ''' Shared result flag: SendOutputReports, ReadInputReports and FindTheHid all overwrite it, and
    ''' OnDataCollect reads it right after each call, inside its lock, instead of a return value.
    ''' </summary>
    Dim success As Boolean = False
    ''' <summary>
    ''' True while a BeginRead is pending, until GetInputReportData runs; OnDataCollect sends no
    ''' poll while it is set.
    ''' </summary>
    Dim transferInProgress As Boolean = False
    Dim deviceNotificationHandle As IntPtr
    Dim exclusiveAccess As Boolean
    Dim fileStreamdevicedata As FileStream
    Dim hidHandle As SafeFileHandle
    Dim hidUsage As String
    Dim myDeviceDetected As Boolean = False
    Dim myDevicePathName As String
    Dim writeHandle As SafeFileHandle

    '-timer read timeout
    Private Shared tmrReadTimeout As Timers.Timer

    '-timer continuous data collect
    Private Shared tmrContinuousDataCollect As Timers.Timer

    '-use these if you have problems with overlapped I/O.
    '-if you use control transfers, you can perform synchronous I/O
    '-in any thread, even the GUI thread.

    Dim UseControlTransfersOnly As Boolean = False
    Dim currentAsyncResult As IAsyncResult
    Dim _baudRate As String = String.Empty
    Dim _parity As String = String.Empty
    Dim _stopBits As String = String.Empty
    Dim _dataBits As String = String.Empty
    Dim _portName As String = String.Empty
    Dim _transType As TransmissionType

    ' REQUIRED for the correct working of Raccolta dati /coda invio/ gestione errori/ connessione persa
    Private busy As Boolean = False
    Private comBuffer() As Byte = Nothing
    Private comBufferRx() As Byte = Nothing
    ''' <summary>
    ''' Payload length taken from the last reply header; see the calculation in OnDataCollect.
    ''' </summary>
    Private bytesNr As Integer
    
    ' properties with get/set methods    
    Public Overrides Property BaudRate() As String
        Get
            Return _baudRate
        End Get
        Set(ByVal Value As String)
            _baudRate = Value
        End Set
    End Property
    Public Overrides Property Parity() As String
        Get
            Return _parity
        End Get
        Set(ByVal Value As String)
            _parity = Value
        End Set
    End Property
    Public Overrides Property StopBits() As String
        Get
            Return _stopBits
        End Get
        Set(ByVal Value As String)
            _stopBits = Value
        End Set
    End Property
    Public Overrides Property DataBits() As String
        Get
            Return _dataBits
        End Get
        Set(ByVal Value As String)
            _dataBits = Value
        End Set
    End Property
    ''' <summary>
    ''' Setting has no effect; the value stays "HID" from the constructor.
    ''' </summary>
    Public Overrides Property PortName() As String
        Get
            Return _portName
        End Get
        Set(ByVal Value As String)
        End Set
    End Property
    Public Overrides Property CurrentTransmissionType() As TransmissionType
        Get
            Return _transType
        End Get
        Set(ByVal value As TransmissionType)
            _transType = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        _baudRate = "115200"
        _parity = "None"
        _stopBits = "One"
        _dataBits = "8"
        _portName = "HID"
        _transType = TransmissionType.Text

        ' tmrContinuousDataCollect runs every 5mS and calls OnDataCollect
        tmrContinuousDataCollect = New System.Timers.Timer(5)
        ' Both timers are Shared, so constructing another SerialHID replaces them for every
        ' instance. System.Timers.Timer raises Elapsed on thread pool threads, not the UI thread.
        tmrContinuousDataCollect.Stop()
        ' Hook up the Elapsed event for the timer.
        AddHandler tmrContinuousDataCollect.Elapsed, AddressOf OnDataCollect
        '-timer read timeout: 5s
        tmrReadTimeout = New System.Timers.Timer(5000)

        tmrReadTimeout.Stop()
        AddHandler tmrReadTimeout.Elapsed, AddressOf OnReadTimeout
    End Sub

    Private Sub GetInputReportBufferSize()

        Dim bufferSize As Integer
        Try
            MyHid.GetNumberOfInputBuffers(hidHandle, bufferSize)
        Catch ex As Exception
            CommonFunctions.DisplayException(MODULE_NAME, System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            Throw
        End Try
    End Sub

    ' HID functions
    Public Overrides Function SendOutputReports(ByVal outputReportBuffer() As Byte) As Boolean
        ' The application wants to write Output data.
        Dim bytes() As Byte

        '-resize down to packet level. prepend 0x00 yourself if not doing control transfers
        Array.Resize(bytes, MyHid.Capabilities.OutputReportByteLength)

        '-insert a 0x00 at the beginning for report id
        Buffer.BlockCopy(outputReportBuffer, 0, bytes, 1, outputReportBuffer.Count)
        outputReportBuffer(0) = &H0

        ' The caller's message must fit in OutputReportByteLength - 1 bytes, because the copy
        ' above starts at offset 1 and runs outside the Try. Byte 0 keeps the zero from
        ' Array.Resize as the report id. For example, ":12" & CR fills bytes 1 to 4, and the rest
        ' of the report stays zero.
        tmrReadTimeout.Start()

        Try
            '-flag to indicate success of error
            success = False
            ' If FindTheHid never opened a handle, hidHandle is Nothing and this line throws. The
            ' Catch below then reports the connection as lost.
            If (Not hidHandle.IsInvalid) Then
                ' The attributes are valid to write to the device.
                If (MyHid.Capabilities.OutputReportByteLength > 0) Then
                    Array.Resize(bytes, MyHid.Capabilities.OutputReportByteLength)

                    If (UseControlTransfersOnly) Then
                        '-send output report via control transfer
                        success = MyHid.SendOutputReportViaControlTransfer(hidHandle, bytes)
                    Else
                        '-send output report via interrupt transfer

                        If (fileStreamdevicedata.CanWrite) Then
                            ' Synchronous write, since the FileStream was created with isAsync
                            ' False.
                            fileStreamdevicedata.Write(bytes, 0, bytes.Length)
                            success = True
                        End If
                    End If

                    If Not success Then
                        ' A failed send clears myDeviceDetected, so the next DBT_DEVNODES_CHANGED
                        ' runs a new search.
                        CloseCommunications()
                        Log.logMsg(MessageType.Error, "HID: SWM unit failed to send command.")
                    End If
                Else
                    Log.logMsg(MessageType.Error, "HID: doesn't have an Output report.")
                End If
            End If
        Catch ex As Exception
            ' The device wasn't detected and DeviceManagement displays an error message.
            ' Perform any application-defined error handling here.
            ProcessingConnectionLost(Me, "HID writing device removed")
            success = False
        End Try
        ' The timeout timer only logs when it elapses; it never cancels a blocked Write or Read.
        tmrReadTimeout.Stop()

        Return success
    End Function

    ' call this method when you want to block in the UI thread
    ' you have the option of doing it in an async fashion
    Public Overrides Function ReadInputReports(ByVal async As Boolean) As Array
        ' Stays Nothing when the handle is invalid or there is no input report. Callers must check
        ' success before indexing the result.
        Dim bytes As Byte() = Nothing

        Try
            '-flag to indicate success of error
            success = False

            If (Not hidHandle.IsInvalid) Then
                ' The HID is detected but you want to confirm that it was file opened for
                ' asynchronous I/O before attempting a ReadFile to get an input report.
                ' The ReadFile will block while waiting for the input report if the
                ' device was opened for asynchronous I/O.

                '-flag to indicate success of error
                success = False

                If (MyHid.Capabilities.InputReportByteLength > 0) Then
                    Array.Resize(bytes, MyHid.Capabilities.InputReportByteLength)

                    '-option 1 --
                    '-perform reads using control transfers (you can call this method in any thread)
                    '-make sure to set UseControlTransfersOnly to true.
                    If (UseControlTransfersOnly) Then
                        success = MyHid.GetInputReportViaControlTransfer(hidHandle, bytes)

                        '-option 2 --
                        '-perform reads using asychronous interrupt transfers
                        '-Asychronous reads prevent blocking the GUI/UI thread.
                        '-We use a timeout with begin/end read.
                    Else
                        Dim ar As IAsyncResult = Nothing
                        '-transferinprogress tells us whether its safe to issue a new read
                        '-(must successfully EndRead beforehand)
                        transferInProgress = True

                        '-start a read timeout so we
                        '-never wait around for a response longer than that
                        tmrReadTimeout.Start()

                        If (fileStreamdevicedata.CanRead) Then
                            If (async) Then
                                ' The buffer travels as AsyncState so the callback can read it.
                                ' currentAsyncResult identifies the newest read, so
                                ' GetInputReportData can ignore older completions.
                                currentAsyncResult = fileStreamdevicedata.BeginRead(bytes, 0, bytes.Length, AddressOf GetInputReportData, bytes)
                            Else
                                ' A HID read returns one whole input report; byte 0 is the report
                                ' id.
                                fileStreamdevicedata.Read(bytes, 0, bytes.Length)
                                transferInProgress = False
                            End If
                            ' In async mode this only means the read was issued. The returned
                            ' buffer is filled later, and transferInProgress stays True until the
                            ' callback.
                            success = True
                        End If

                        tmrReadTimeout.Stop()
                    End If

                    If Not success Then
                        Log.logMsg(MessageType.Error, "HID: failed to read.")
                    End If
                End If
            End If

        Catch ex As Exception
            ' The device wasn't detected and DeviceManagement displays an error message.
            ' Perform any application-defined error handling here.
            ProcessingConnectionLost(Me, "HID reading device removed")
            success = False

        End Try
        tmrReadTimeout.Stop()

        Return bytes
    End Function
    Private Sub GetInputReportData(ByVal ar As IAsyncResult)
        Dim data As String
        Dim index As Integer
        Dim bytes As Byte() = Nothing
        Dim strData As String

        Try
            bytes = ar.AsyncState

            ' A completion that is not the newest read is not ended, but it still clears
            ' transferInProgress below.
            If ar Is currentAsyncResult Then
                ' this is the async result we're looking for
                fileStreamdevicedata.EndRead(ar)
                tmrReadTimeout.Stop()
                'Async read operation has completed

                If ar.IsCompleted Then
                    strData = ""

                    ' Starts at 1 to skip the report id byte.
                    For index = 1 To UBound(bytes)
                        data = String.Format("{0:X2} ", bytes(index))
                        strData += data
                    Next index

                End If
            Else
                ' this is _not_ the async result we're looking
            End If
            transferInProgress = False

        Catch ex As Exception
            CommonFunctions.DisplayException(MODULE_NAME, System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Closes the stream and handle only. The timers and the device notification registration are
    ''' left as they are.
    ''' </summary>
    Private Sub CloseCommunications()
        If (fileStreamdevicedata IsNot Nothing) Then
            fileStreamdevicedata.Close()
        End If

        If (hidHandle IsNot Nothing) Then
            If (Not (hidHandle.IsInvalid)) Then
                hidHandle.Close()
            End If
        End If

        ' Clearing this lets OnDeviceChange search again on the next device node change.
        myDeviceDetected = False
        Log.logMsg(MessageType.Error, "HID: communications closed.")

    End Sub

    ''' <summary>
    ''' Expects a WM_DEVICECHANGE message. wParam 0x8000 is arrival, 0x8004 is remove complete, and
    ''' 7 is nodes changed.
    ''' </summary>
    Public Sub OnDeviceChange(ByVal m As Message)
        Try
            ' WM_DEVICECHANGE messages.

            ' A USB device has been attached or removed (DBT_DEVICEARRIVAL).
            If (m.WParam.ToInt32 = &H8000) Then
                ' See if the device is our SWMx unit.
                If (MyDeviceManagement.DeviceNameMatch(m, myDevicePathName)) Then
                    ' The device is present.
                    Log.logMsg(MessageType.Normal, "HID: SWM unit board detected.")
                End If
            ElseIf (m.WParam.ToInt32 = &H8004) Then
                ' DBT_DEVICEREMOVECOMPLETE
                If (MyDeviceManagement.DeviceNameMatch(m, myDevicePathName)) Then
                    ' The device is MyUsbDevice.
                    Log.logMsg(MessageType.Normal, "HID: SWM unit board removed.")
                    myDeviceDetected = False
                End If
            ElseIf m.WParam.ToInt32 = 7 And Not myDeviceDetected Then
                ' DBT_DEVNODES_CHANGED: notification of a USB device is attached or removed
                ' triggered when you raise you hand when not using the uC.
                Log.logMsg(MessageType.Normal, "HID: SWM unit board searching...")
                ' Searches only while no unit is detected, so an open connection is not reopened
                ' on every node change.
                FindTheHid()
            End If
        Catch ex As Exception
            CommonFunctions.DisplayException(MODULE_NAME, System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Returns the text between the report id at byte 0 and the first CR. For example, {0, "4",
    ''' "2", CR, 0 ...} gives index 3 and the 2-byte string "42".
    ''' </summary>
    Private Function BufferToMsg(ByVal buffer() As Byte) As String
        Dim utf8 As System.Text.UTF8Encoding
        Dim bytes() As Byte = {&H0}
        Dim index As Short = 1

        Try
            ' With no CR, the index runs off the end and the exception is swallowed. The whole
            ' report after byte 0 is then decoded, trailing zeros included. A CR at byte 1 gives
            ' an empty string.
            While buffer(index) <> &HD
                index += 1
            End While

        Catch ex As Exception
        End Try
        Array.Resize(bytes, index - 1)
        ' +1 dello startbyte (0x00) -1 dell'ultimo il resto sono zeri
        System.Buffer.BlockCopy(buffer, 1, bytes, 0, index - 1)

        utf8 = New System.Text.UTF8Encoding
        Return utf8.GetString(bytes)
    End Function
    Public Overrides Function OpenPort() As Boolean
    End Function

    ''' <summary>
    ''' Tries at most 128 interface paths. Returns True only when the VID/PID match and the
    ''' notification registration has been attempted.
    ''' </summary>
    Public Overrides Function FindTheHid() As Boolean
        Dim myDevices(0 To 127) As String
        Dim detectedHid As Boolean
        Dim detailIndex As Integer
        Dim inputReportBuffer() As Byte = Nothing
        Dim outputReportBuffer() As Byte = Nothing
        Dim myGuid As New System.Guid

        Try
            myDeviceDetected = False

            ' Use the GUID to get the device's path name.

            Hid.HidD_GetHidGuid(myGuid)

            detectedHid = MyDeviceManagement.FindDeviceFromGuid(myGuid, myDevices)

            If (detectedHid) Then
                detailIndex = 0

                ' to see if it has the correct VID/PID
                Do
                    ' make sure you can communicate with the device before sending/requesting reports.
                    ' the handle r/w to the SWMx device is saved for communication.
                    '-obtain the handle to the Device using the device path name

                    ' open the handle to the HID
                    ' via CreateFile so that we can first interrogate the
                    ' device of its VID/PID before sending I/O
                    ' report requests

                    hidHandle = FileIO.CreateFile(myDevices(detailIndex), 0, _
                            FileIO.FILE_SHARE_READ Or FileIO.FILE_SHARE_WRITE, _
                            IntPtr.Zero, FileIO.OPEN_EXISTING, 0, 0)

                    ' Device attributes
                    If (Not (hidHandle.IsInvalid)) Then

                        ' The returned handle is valid, 
                        ' so find out if this is the device we're looking for.

                        ' Set the Size property of DeviceAttributes to the number of bytes in the structure.
                        MyHid.DeviceAttributes.Size = Marshal.SizeOf(MyHid.DeviceAttributes)

                        ' Retrieve the information from the HID.
                        success = Hid.HidD_GetAttributes( _
                            hidHandle, _
                            MyHid.DeviceAttributes)

                        '-did we get a valid handle back?
                        If (success) Then
                            '-if not, then this isn't the device we want...
                            '-it must be a different HID device
                            If (MyHid.DeviceAttributes.VendorID = VENDOR_ID) And (MyHid.DeviceAttributes.ProductID = PRODUCT_ID) Then

                                ' Only this VID/PID pair is accepted. The first matching path
                                ' wins.
                                myDeviceDetected = True
                                '-save off the device path name (needed in WM_DEVICECHANGE messages)
                                myDevicePathName = myDevices(detailIndex)
                                Log.logMsg(MessageType.Normal, _
                                           "HID: SWM unit board detected " & _
                                           "VID[" & Hex(VENDOR_ID).PadLeft(4, "0"c) & "] " & _
                                           "PID[" & Hex(PRODUCT_ID).PadLeft(4, "0"c) & "]" & _
                                           "[" & Hex(MyHid.DeviceAttributes.VersionNumber).PadLeft(4, "0"c) & "]" & _
                                           ".")
                            Else
                                '-device is not the one we want, so we'll close the handle.
                                myDeviceDetected = False
                                ' Closed so the next iteration can reuse hidHandle.
                                hidHandle.Close()
                            End If
                        Else

                            ' There was a problem in retrieving the information.
                            Log.logMsg(MessageType.Error, "HID: Error in filling HIDD_ATTRIBUTES structure.")
                            myDeviceDetected = False
                            hidHandle.Close()
                        End If
                    End If

                    '-end of device detection loop
                    detailIndex += 1

                    ' When all 128 entries are tried without a match, the method returns here. So
                    ' "NOT FOUND" is logged only when FindDeviceFromGuid reports no devices at
                    ' all.
                    If detailIndex > 127 Then
                        Log.logMsg(MessageType.Warning, "HID: memberIndex overfolw.")
                        Return False
                    End If

                Loop Until (myDeviceDetected Or (detailIndex = myDevices.Length))

            End If

            ' myDevicePathName saved above is needed both here and in OnDeviceChange's
            ' DeviceNameMatch.
            If (myDeviceDetected) Then
                '-the VID/PID are the same, so we know we're reading/writing
                'to the proper HID device.

                '-register to receive notifications if the device is removed or attached.
                '-optional if you are using control transfers instead of interrupt transfers.
                success = MyDeviceManagement.RegisterForDeviceNotifications( _
                    myDevicePathName, frmConnectSWMx.Handle, myGuid, deviceNotificationHandle)

                '-get the device's capabilities. This method is detailed in the Hid class.
                MyHid.Capabilities = MyHid.GetDeviceCapabilities(hidHandle)

                ' Leaving here skips reopening with read/write access and creating the FileStream,
                ' while myDeviceDetected stays True.
                If (Not (success)) Then
                    Exit Try
                End If

                hidUsage = MyHid.GetHidUsage(MyHid.Capabilities)

                '-get the Input report buffer size.
                GetInputReportBufferSize()

                '-the HID is detected and you've obtained a device handle.
                '-close the device handle and open another one with read/write access.

                hidHandle.Close()
                ' Capabilities, usage and buffer count must be read through the zero-access query
                ' handle before it is closed. The zero-access open works even on devices that
                ' refuse read/write.
                hidHandle = FileIO.CreateFile(myDevicePathName, _
                    FileIO.GENERIC_READ Or FileIO.GENERIC_WRITE, _
                    FileIO.FILE_SHARE_READ Or FileIO.FILE_SHARE_WRITE, _
                    IntPtr.Zero, FileIO.OPEN_EXISTING, 0, 0)

                ' No FileStream is created on this path, so only Feature reports can be used.
                If (hidHandle.IsInvalid) Then

                    ' the device cannot be opened for read/write access
                    ' and is detected as a system mouse or keyboard.
                    ' Windows restricts applications from taking control of a mouse or keyboard.

                    exclusiveAccess = True
                    Log.logMsg(MessageType.Normal, "HID: The device is a system [" & hidUsage & "].")
                    Log.logMsg(MessageType.Normal, "HID: Applications can access Feature reports only.")
                Else
                    '-This part is for other types of non-system HIDs (PointerInput, Input, and Output reports).
                    '-create a FileStream object to read/write from the device.

                    '-construct the FileStream using the HID handle
                    '-with both read and write access.

                    If MyHid.Capabilities.InputReportByteLength > 0 Then
                        Array.Resize(inputReportBuffer, MyHid.Capabilities.InputReportByteLength)
                        ' isAsync False must match the CreateFile flags of 0, which give a
                        ' non-overlapped handle.
                        fileStreamdevicedata = New FileStream(hidHandle, FileAccess.ReadWrite, inputReportBuffer.Length, False)
                    End If
                    If MyHid.Capabilities.OutputReportByteLength > 0 Then
                        Array.Resize(outputReportBuffer, MyHid.Capabilities.OutputReportByteLength)
                    End If
                    MyHid.FlushQueue(hidHandle)

                End If
            Else
                Log.logMsg(MessageType.Warning, "HID: SWM unit board NOT FOUND.")
            End If
        Catch ex As Exception
            ' Cleared so a later node change triggers another search.
            myDeviceDetected = False
            Throw
        End Try
        Return myDeviceDetected
    End Function

    Public Overrides Sub purgeBuffer(ByVal buffer As Integer)

    End Sub
    Public Overrides Function readBytes(ByVal bytesNr As Integer, ByVal comBuffer() As Byte) As Boolean

    End Function
    ''' <summary>
    ''' Blocks the calling thread until one input report arrives.
    ''' </summary>
    Public Overrides Function readLine() As String
        Return BufferToMsg(ReadInputReports(False))
    End Function
    ' Events and their event handlers    
    Public Overrides Sub ProcessingConnectionLost(ByVal sender As Object, ByVal status As String)
        OnProcessingConnectionLost(sender, status)
    End Sub
    Public Overrides Sub ProcessingEventHex(ByVal sender As Object, ByVal bufferRX() As Byte)
        OnProcessingEventHex(sender, bufferRX)
    End Sub

    ' functions
    Public Overrides Sub resumeRX()
        busy = False
        ' The constructor already attaches OnDataCollect, and pauseRX removes one attachment. Call
        ' this only after pauseRX, otherwise each tick runs OnDataCollect more than once.
        AddHandler tmrContinuousDataCollect.Elapsed, AddressOf OnDataCollect
        tmrContinuousDataCollect.Enabled = True
        tmrContinuousDataCollect.Start()
    End Sub
    Public Overrides Sub pauseRX()
        busy = True
        tmrContinuousDataCollect.Stop()
        tmrContinuousDataCollect.Enabled = False
        ' Have the timer to not fire the event
        RemoveHandler tmrContinuousDataCollect.Elapsed, AddressOf OnDataCollect
    End Sub

    Public Overrides Sub SetPortNameValues(ByVal obj As ArrayList)
        ' do nothing...
    End Sub

    Public Overrides Function WriteData(ByVal msg As String) As Boolean
        Return SendOutputReports(CommonFunctions.StrToByteArray(msg))
    End Function

    Public Overrides Sub ClosePort()
        CloseCommunications()
    End Sub

    ' methods called by the timers, see the constructor methods for the timers creation
    Private Sub OnDataCollect(ByVal source As Object, ByVal e As System.Timers.ElapsedEventArgs)
        ' ATTENTION: This function is only executed when the unit is connected and idle (no Alarms/Logs downloads)
        ' ..... Do Nothing....return, until the resume method is invoked          
        If busy Then
            ' Ticks come every 5 ms on pool threads. This check, plus the Stop below, keeps one
            ' collection running at a time.
            Exit Sub
        End If

        ' this is aimed to avoid calling again the onDataCollect  until we have resolved the 
        ' actual call
        tmrContinuousDataCollect.Stop()
        busy = True
        Array.Resize(comBuffer, MyHid.Capabilities.InputReportByteLength)

        Try
            ' send ':12'
            If Not transferInProgress Then
                Dim sent As Boolean
                Dim received As Boolean
                ' frmConnectSWMx takes this lock for its own exchanges too, so each reply is read
                ' by the one that asked for it, and success is not overwritten in between.
                SyncLock Me
                    ' OUTPUT
                    sent = SendOutputReports(CommonFunctions.StrToByteArray(CMD_OneShot))
                    ' INPUT
                    If sent Then
                        comBuffer = ReadInputReports(False)
                        received = success
                    End If
                End SyncLock
                ' Leaves before the restart at the end, so the timer stays stopped and busy stays
                ' True. Polling resumes only through resumeRX.
                If Not sent Then
                    Exit Sub
                Else
                    If Not received Then
                        Log.logMsg(MessageType.Error, "HID: collect data ERROR device not connected.")
                        ' Same as above: polling stays halted until resumeRX.
                        Exit Sub
                    Else
                        ' checking if the first byte received is ':'
                        If comBuffer(1) = &H3A Then
                            ' Reply layout from byte 1: ":" at 1, count low byte at 3, high byte
                            ' at 4. Payload is count * 2 + 1 bytes, and CR is expected at bytesNr
                            ' + 4. For example, count 5 gives bytesNr 11 and CR at index 15.
                            bytesNr = (CInt(comBuffer(3)) + CInt(comBuffer(4)) * 256) * 2 + 1

                            ' CHECK IF DATA IS LOGS...
                            If bytesNr > 64 Then
                                ' Because bytesNr is always odd, the largest accepted value is 63
                                ' (count 31). Longer frames are logged with their first 64 bytes
                                ' and dropped.
                                Log.logMsg(MessageType.Error, "HID: collect data, bytesNr [" & bytesNr.ToString & "] > 64.")
                                ' 66 slots, of which only the first 64 are filled.
                                ReDim Preserve comBufferRx(0 To 65)
                                Array.Copy(comBuffer, 1, comBufferRx, 0, 64)
                                Log.logMsg(MessageType.Error, "HID: comBuffer [" & CommonFunctions.ByteArrayToStr(comBufferRx) & "].")
                                ' Restarted here because Exit Sub skips the restart at the end.
                                tmrContinuousDataCollect.Start()
                                busy = False
                                Exit Sub
                            End If

                            ' checking if the last byte received is CR
                            If comBuffer(bytesNr + 4) = &HD Then
                                ' Sized to exactly bytesNr + 4. Copying from byte 1 keeps ":"
                                ' through the CR and drops the report id; with bytesNr 11 that is
                                ' 15 bytes.
                                ReDim Preserve comBufferRx(0 To bytesNr + 3)
                                ' but I want to write n byte (data + nr of logs) 
                                Array.Copy(comBuffer, 1, comBufferRx, 0, bytesNr + 4)
                                ProcessingEventHex(Me, comBufferRx)
                            Else
                                Log.logMsg(MessageType.Error, _
                                           "HID: collect data ERROR CR not found bytes received [" & _
                                           bytesNr.ToString & "].")
                            End If
                        Else
                            Log.logMsg(MessageType.Error, _
                                       "HID: collect data ERROR ':' not found bytes received [" & _
                                       bytesNr.ToString & "].")
                        End If
                    End If

                End If
            End If


        Catch ex As Exception
            CommonFunctions.DisplayException(MODULE_NAME, System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
        End Try

        ' Runs after handled exceptions too, so a bad frame does not stop polling.
        tmrContinuousDataCollect.Start()
        busy = False
    End Sub
    ''' <summary>
    ''' Only logs. The read or write it was started for keeps waiting.
    ''' </summary>
    Private Sub OnReadTimeout(ByVal source As Object, ByVal e As System.Timers.ElapsedEventArgs)
        '-timeout for read operations to elapse
        tmrReadTimeout.Stop()
        Log.logMsg(MessageType.Error, "HID: timeout.")
    End Sub

End Class
