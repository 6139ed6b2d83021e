' A debug-log window subscribes to Log.logMsgEvt and appends each message it receives to the lbHex
' list. It draws each item itself, in a colour chosen from the message-type digit in the text. On
' load it restores its position from the registry, shows the MessageType constants found by
' reflection, and writes a block of system and setting details through Log. Messages raised on
' other threads are marshalled to the UI thread before SetDisplayText touches any control. Closing
' saves the position and removes the handler that Load added, so a closed window gets no more
' messages.
Imports System.IO

Public Class frmLog

    Public Shared lockFile As New Object
    Private msg As String
    Private portList As New ArrayList
    Private CMDtable As Hashtable
    Private frmX, frmY As Integer

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' If a registry read throws, frmX and frmY keep 0 and the form opens at the screen's
        ' top-left corner.
        Try
            frmX = reg.registryRead("Main", "DebugPosX", 0)
            frmY = reg.registryRead("Main", "DebugPosY", 0)
            Me.Location = New Point(frmX, frmY)
        Catch
            ' Do nothing ...
        End Try
    End Sub
    Private Sub frmLog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim s As String = Path.GetFileName(System.Windows.Forms.Application.ExecutablePath)
        ' Location is applied again once the form loads, using the values read in the constructor.
        Me.Location = New Point(frmX, frmY)
        Me.Text = "Debug Log " & " [" & s & "]"

        ' From here displayMsg may be called on any thread that logs, which is why it checks
        ' InvokeRequired.
        AddHandler Log.logMsgEvt, AddressOf displayMsg

        CMDtable = CommonSWMx.GetCMDTable()

        Dim objType As System.Type
        objType = GetType(Log.MessageType)

        ' Collection that will have all found field constants - the GetFields returns an array that can be iterated through
        Dim mfCollection As System.Reflection.FieldInfo() = objType.GetFields()

        ' for each field found - skip the first field, it appears to be an instance of the enumerator
        For Each fs As System.Reflection.FieldInfo In mfCollection
            ' For each constant
            If fs.IsLiteral = True Then
                ' ... add the constant's value and the description of the constant to the ListBox
                msg &= CInt(fs.GetValue(Nothing)) & ": " & fs.Name & vbNewLine
            End If
        Next

        ' Only literal fields are taken, so the enum's instance value field is skipped. Each
        ' constant becomes one "value: name" line.
        Me.tbMessageType.Text = msg

        ' flagAliveMsg is shared state outside this class; it defaults to False when the registry
        ' has no value.
        flagAliveMsg = reg.registryRead("Main", "DebugAliveMsg", False)
        Me.chbMsgAlive.Checked = flagAliveMsg
        Me.chbMsgVerbose.Checked = reg.registryRead("Main", "DebugVerboseMsg", False)

        Me.lblLogFile.Text = "Logging to: " & "[" & Log.debugLogFileName & "]."

        Dim runningOn As String = "LOG: Running on [" & My.Computer.Info.OSFullName

        ' IntPtr.Size reports the bitness of this process, not of the operating system.
        If System.IntPtr.Size = 8 Then
            runningOn &= " x64"
        ElseIf System.IntPtr.Size = 4 Then
            runningOn &= "x32"
        End If

        ' These startup lines pass through displayMsg like any other message, so they appear in
        ' the list as well as the log file.
        Log.logTitle("-----")
        Log.logMsg(MessageType.Normal, "===> " & s)

        Log.logTitle("System")
        Log.logMsg(MessageType.Normal, runningOn & " v" & My.Computer.Info.OSVersion & "].")
        Log.logMsg(MessageType.Normal, "LOG: Stopwacth high resolution [" & Stopwatch.IsHighResolution.ToString & "].")

        Log.logMsg(MessageType.Normal, "LOG: " & Me.lblLogFile.Text)
        Log.logMsg(MessageType.Normal, "LOG: Windows path [" & DetectFramework.WindowsPath & "].")
        Log.logMsg(MessageType.Normal, "LOG: .Net Framework [" & DetectFramework.FrameworkVersion & "].")

        Log.logMsg(MessageType.Normal, "LOG: S/W [" & s & "] vers. [" & CURRENT_SW & "].")
        Log.logMsg(MessageType.Normal, "LOG: Logging alive messages [" & flagAliveMsg.ToString & "].")
        Log.logMsg(MessageType.Normal, "LOG: Logging verbose messages [" & Me.chbMsgVerbose.Checked.ToString & "].")
        Log.logMsg(MessageType.Normal, "LOG: Application messaging: " & "[" & reg.registryRead("Net", "EnableMessaging", False).ToString & "].")
        Log.logMsg(MessageType.Normal, "LOG: Application caption: [" + reg.registryRead("Net", "ApplicationWindowText", "SWRAnalyzer ReceiveMsg") + "].")

    End Sub

    Private Sub frmLog_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        saveLog()
        Log.logTitle("Log window closed")
        RemoveHandler Log.logMsgEvt, AddressOf displayMsg
    End Sub

    Public Delegate Sub ChangeTextControlDelegate(newText As String, messageType As Integer)

    ''' <summary>
    ''' While the button reads "Start", updates are paused and messages are dropped rather than
    ''' queued. Invoke blocks the logging thread until the UI thread has run SetDisplayText. A
    ''' failed Invoke only beeps, and that message is lost.
    ''' </summary>
    Private Sub displayMsg(msg As String, messageType As Integer)

        If Me.btnStartStop.Text = "Start" Then
            Exit Sub
        End If

        If lbHex.InvokeRequired Then
            Try
                lbHex.Invoke(New ChangeTextControlDelegate(AddressOf SetDisplayText), New Object() {msg, messageType})
            Catch ex As Exception
                Beep()
                Beep()
            End Try
        Else
            SetDisplayText(msg, messageType)
        End If

    End Sub

    ''' <summary>
    ''' A FatalError turns the whole list's text red and shows a modal box before the line is added.
    ''' </summary>
    Private Sub SetDisplayText(newText As String, msgType As Integer)

        If msgType = MessageType.FatalError Then
            lbHex.ForeColor = Color.Red
            MsgBox(newText, , "FATAL ERROR")
        End If

        ' In verbose mode, outgoing messages have their command code swapped for its table text
        ' before the time index is cut.
        If Me.chbMsgVerbose.Checked = True AndAlso msgType = MessageType.Outgoing Then
            newText = findCMD(newText)
        End If

        ' take out the time index
        newText = Mid(newText, 12)

        ' add the data to the listbox
        lbHex.Items.Add(newText)
        ' scroll to the end of the listbox
        lbHex.SelectedIndex = lbHex.Items.Count - 1

        ' Tag holds only the type of the most recent message.
        lbHex.Tag = msgType

    End Sub

    ''' <summary>
    ''' Replaces the whole lbPort contents. For example, {"COM1","COM3"} logs "[COM1 COM3 ]." with a
    ''' trailing space.
    ''' </summary>
    Public Sub updatePortList(portList As ArrayList)

        Dim listbarString As String = ""

        lbPort.Items.Clear()
        For Each item As String In portList
            lbPort.Items.Add(item)
            listbarString &= item & " "
        Next

        lbPort.Refresh()
        Log.logMsg(MessageType.Normal, "LOG: Port list " & "[" & listbarString & "].")
    End Sub

    Private Sub btnStartStop_Click(sender As System.Object, e As System.EventArgs) Handles btnStartStop.Click
        ' The button caption itself is the pause state that displayMsg tests.
        If btnStartStop.Text = "Stop" Then
            Log.logMsg(MessageType.Normal, "LOG: Log window update stopped.")
            btnStartStop.Text = "Start"
        Else
            btnStartStop.Text = "Stop"
            Log.logMsg(MessageType.Normal, "LOG: Log window update restarted.")
        End If
    End Sub

    Private Sub btnClear_Click(sender As System.Object, e As System.EventArgs) Handles btnClear.Click
        ' The "cleared" message arrives after the clear, so it becomes the first new line.
        lbHex.Items.Clear()
        Log.logMsg(MessageType.Normal, "LOG: Log window cleared.")
    End Sub

    Private Sub btnTestCmd_Click(sender As System.Object, e As System.EventArgs) Handles btnTestCmd.Click
        frmTestCommand.Show()
    End Sub

    Private Sub chbAliveMsg_Click(sender As System.Object, e As System.EventArgs) Handles chbMsgAlive.Click
        flagAliveMsg = chbMsgAlive.Checked
        ' Persisted at once, so the choice survives a restart.
        reg.registryWrite("Main", "DebugAliveMsg", flagAliveMsg)
        Log.logMsg(MessageType.Normal, "LOG: Logging alive messages " & "[" & flagAliveMsg.ToString & "].")
    End Sub

    Private Sub chbMsgVerbose_Click(sender As System.Object, e As System.EventArgs) Handles chbMsgVerbose.Click
        reg.registryWrite("Main", "DebugVerboseMsg", Me.chbMsgVerbose.Checked)
        Log.logMsg(MessageType.Normal, "LOG: Logging verbose messages " & "[" & Me.chbMsgVerbose.Checked.ToString & "].")
    End Sub

    ''' <summary>
    ''' Looks in the text after the first 23 characters for a "[" followed by a command code in
    ''' CMDtable, and returns the text with that code replaced. If nothing matches, the text is
    ''' returned unchanged.
    ''' </summary>
    Private Function findCMD(newText As String) As String

        Dim line As String
        Dim i As Integer
        Dim n As Integer

        ' take out the time index
        line = newText.Substring(23)

        Do
            ' Each search starts from the last n, which is already past the previous bracket, so
            ' unmatched brackets are stepped over.
            n = line.IndexOf("[", n)

            If n = -1 Then
                Exit Do
            End If

            i += 1
            ' Adding 2 turns the 0-based index of "[" into the 1-based Mid position of the
            ' character after it. For example, "[" at index 5 gives n = 7, and the code is the
            ' three characters at indices 6 to 8.
            n += 2

            Dim cmdCode As String = Mid(line, n, 3)

            If Mid(cmdCode, 1, 1) = ":" Then
                cmdCode = Mid(line, n, 3)
            End If

            If CMDtable.ContainsKey(cmdCode) Then
                Try
                    ' n+22 maps back into newText, which is 23 characters longer than line. With n
                    ' = 7, Substring(0, 29) keeps newText up to and including the bracket at index
                    ' 28.
                    line = newText.Substring(0, n + 22) + CMDtable.Item(cmdCode) + "]"
                    If newText.Substring(n + 24) = "]." Then
                        line &= "."
                    Else
                        line &= "[" & newText.Substring(n + 22)
                    End If

                    Return line

                Catch ex As Exception
                    ' An out-of-range substring goes on to the next bracket instead of failing the
                    ' message.
                    Continue Do
                End Try
            End If

        Loop Until n = -1

        Return newText

    End Function

    Public Sub saveLog()
        ' A minimized window's Location is not a useful restore point, so the stored position is
        ' left as it was.
        If Me.WindowState = FormWindowState.Minimized Then
            Exit Sub
        End If

        reg.registryWrite("Main", "DebugPosX", Me.Location.X)
        reg.registryWrite("Main", "DebugPosY", Me.Location.Y)
    End Sub

    Private Delegate Sub MarshalToForm(ByVal text As String, ByVal textType As Integer)
    ''' <summary>
    ''' Invokes without checking InvokeRequired, and swallows any exception, so a message sent
    ''' before the handle exists or after disposal is silently lost.
    ''' </summary>
    Public Sub MyMarshalToForm(ByVal message As String, ByVal messageType As Integer)
        Dim o() As Object = New Object() {message, messageType}
        Try
            Dim m As MarshalToForm = New MarshalToForm(AddressOf Me.displayMsg)
            Me.Invoke(m, o)
        Catch Ex As Exception
        End Try

    End Sub

    Private Sub lbHex_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles lbHex.DrawItem

        Dim myBrush As Brush
        ' The list's own font (Lucida Console 9), so no font is made for each item.
        Dim myFont As Font = e.Font

        ' The background also shows the selection, and clears what was drawn there before.
        e.DrawBackground()
        ' Index is -1 when the list is empty, and then only the background is drawn.
        If e.Index >= 0 Then
            ' Get the Text of item to draw
            Dim text As String = lbHex.Items(e.Index)

            ' Coloring the foregound
            If Val(Mid(text, 10, 1)) = MessageType.Warning Then
                myBrush = Brushes.Blue
            ElseIf Val(Mid(text, 10, 1)) = MessageType.Error Then
                myBrush = Brushes.Red
            ElseIf Val(Mid(text, 10, 1)) = MessageType.Title Then
                myBrush = Brushes.Green
            Else
                myBrush = Brushes.Black
            End If

            e.Graphics.DrawString(text, myFont, myBrush, e.Bounds.X, e.Bounds.Y)
        End If

    End Sub

    Private Sub chbTopMost_Click(sender As System.Object, e As System.EventArgs) Handles chbTopMost.Click
        ' Not saved to the registry, so the window starts without TopMost after each restart.
        Me.TopMost = Me.chbTopMost.Checked
    End Sub
End Class
