Module Log
    Public debugLogFileName As String = "C:\" & DEBUG_LOG_FILENAME
    Public flagDebug As Boolean = False

    Public lockFile As New Object

    Public Event logMsgEvt(ByVal msg As String, ByVal messageType As Integer)

    ''' <summary>
    ''' Does nothing unless flagDebug is set. The lock serializes appends from several threads, and
    ''' the file is reopened for each message. A write failure shows a message box, but the event
    ''' still fires.
    ''' </summary>
    Public Sub logMsg(ByVal messageType As Integer, ByVal msg As String)

        If Not flagDebug Then Exit Sub

        SyncLock (lockFile)
            msg = Date.Now & " " & messageType.ToString & ": " & msg

            Try
                Dim sw As New System.IO.StreamWriter(debugLogFileName, True)
                sw.Write(msg & vbCrLf)
                sw.Close()
                sw.Dispose()
            Catch ex As Exception
                MsgBox("frmLog(Log.vb): " & ex.Message)
            End Try
        End SyncLock

        RaiseEvent logMsgEvt(msg, messageType)

    End Sub

    Public Sub logTitle(ByVal title As String)

        If Not flagDebug Then Exit Sub

        SyncLock (lockFile)
            Dim linea As String = ""
            Dim i As Integer
            ' Pads with dashes to about 50 characters: a 10-character title gets 20 on each side,
            ' and titles of 49 characters or more get none. Write failures here are ignored.
            For i = 1 To CInt((50 - title.Length) / 2)
                linea = "-" & linea
            Next
            title = Date.Now & " " & "0" & ": " & linea & title & linea

            Try
                Dim sw As New System.IO.StreamWriter(debugLogFileName, True)
                sw.Write(title & vbCrLf)
                sw.Close()
            Catch ex As Exception

            End Try
        End SyncLock

        RaiseEvent logMsgEvt(title, Log.MessageType.Normal)

    End Sub

#Region "Log Type Enum"

    Public Enum MessageType
        Normal
        Incoming
        Outgoing
        Warning
        [Error]
        FatalError
        Title = 9
    End Enum

#End Region

End Module
