' Stand-in for the Windows file API (kernel32 CreateFile) that SerialHID opens the HID device with.
' Windows and its hid.dll are not here: the device path is a pseudo-terminal published by the
' SWMx unit stand-in (stubs/SWMxUnit). Mono takes a FileStream only over a handle it opened
' itself, so the path is opened with a FileStream that is kept alive while its handle lives.
Imports System.IO
Imports Microsoft.Win32.SafeHandles

Public Class FileIO
    Public Const FILE_SHARE_READ As Integer = &H1
    Public Const FILE_SHARE_WRITE As Integer = &H2
    Public Const GENERIC_READ As Integer = &H80000000
    Public Const GENERIC_WRITE As Integer = &H40000000
    Public Const OPEN_EXISTING As Integer = 3

    ' Every stream opened here, by its handle: the HID stand-in finds the path and the stream again.
    Friend Shared openStreams As New Dictionary(Of SafeFileHandle, FileStream)

    Public Shared Function CreateFile(ByVal lpFileName As String, ByVal dwDesiredAccess As Integer, _
                                      ByVal dwShareMode As Integer, ByVal lpSecurityAttributes As IntPtr, _
                                      ByVal dwCreationDisposition As Integer, ByVal dwFlagsAndAttributes As Integer, _
                                      ByVal hTemplateFile As Integer) As SafeFileHandle
        Dim stream As FileStream
        Try
            ' An access of 0 asks only for the attributes: a read handle serves that.
            If (dwDesiredAccess And GENERIC_WRITE) <> 0 Then
                stream = New FileStream(lpFileName, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite, 1)
            Else
                stream = New FileStream(lpFileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
            End If
        Catch ex As Exception
            Return New SafeFileHandle(New IntPtr(-1), True)
        End Try
        SyncLock openStreams
            openStreams(stream.SafeFileHandle) = stream
        End SyncLock
        Return stream.SafeFileHandle
    End Function

    Friend Shared Function streamOf(ByVal handle As SafeFileHandle) As FileStream
        SyncLock openStreams
            If openStreams.ContainsKey(handle) Then Return openStreams(handle)
        End SyncLock
        Return Nothing
    End Function
End Class
