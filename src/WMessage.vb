' Sends text to another application's window through the Windows WM_COPYDATA message. The target
' window is found by its exact caption, read through reg.registryRead when the object is built.
' getWindowId returns that window's handle, and sendWindowsStringMessage passes a string to it as
' an ANSI null-terminated buffer.
Imports System.Runtime.InteropServices
Imports System.Text
Public Class WMessage
    Public Const WM_COPYDATA As Integer = &H4A

    ''' <summary>
    ''' Default caption, replaced in the constructor by the "Net"/"ApplicationWindowText" setting.
    ''' </summary>
    Private applicationWindowText As String = "SWM ReceiveMsg"

    Public Sub New()
        applicationWindowText = reg.registryRead("Net", "ApplicationWindowText", "SWM ReceiveMsg")
    End Sub

    Public Function bringAppToFront(ByVal hWnd As Integer) As Boolean
        Return SetForegroundWindow(hWnd)
    End Function


    <DllImport("user32.dll", EntryPoint:="FindWindow", SetLastError:=True, _
       CharSet:=CharSet.Auto)> _
       Private Shared Function FindWindow( _
   ByVal lpClassName As String, _
   ByVal lpWindowName As String) As IntPtr
    End Function
    <DllImport("user32.dll", EntryPoint:="FindWindow", SetLastError:=True, _
       CharSet:=CharSet.Auto)> _
        Private Shared Function FindWindowByClass(ByVal lpClassName As String, _
        ByVal zero As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' Passing IntPtr.Zero as the class name matches any class, so only the caption is compared;
    ''' the result is IntPtr.Zero when no window matches.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="FindWindow", SetLastError:=True, _
       CharSet:=CharSet.Auto)> _
        Private Shared Function FindWindowByCaption(ByVal zero As IntPtr, _
        ByVal lpWindowName As String) As IntPtr
    End Function

    ''' <summary>
    ''' lpData is marshalled as a pointer to an ANSI null-terminated copy of the string that lasts
    ''' only for the SendMessage call.
    ''' </summary>
    Private Structure COPYDATASTRUCT
        Public dwData As IntPtr
        Public cbData As Integer
        <MarshalAs(UnmanagedType.LPStr)> Public lpData As String
    End Structure

    <DllImport("user32.dll", EntryPoint:="SendMessage", SetLastError:=True, _
    CharSet:=CharSet.Auto)> _
    Private Shared Function SendMessage( _
    ByVal hWnd As IntPtr, ByVal Msg As UInt32, _
    ByVal wParam As IntPtr, ByRef lParam As COPYDATASTRUCT) As Int32
    End Function

    Public Function sendWindowsStringMessage(ByVal hWnd As IntPtr, ByVal wParam As Integer, ByVal msg As String) As Integer
        Dim result As Integer = 0
        ' A zero handle, as getWindowId returns when nothing matches, skips sending and yields 0.
        If (hWnd.ToInt32() > 0) Then
            Dim str As Byte() = System.Text.Encoding.Default.GetBytes(msg)
            Dim strLen As Integer = str.Length

            Dim cds As New COPYDATASTRUCT
            cds.dwData = CType(100, IntPtr)
            cds.lpData = msg
            ' cbData is the byte count in the system default ANSI code page plus one for the
            ' terminating null, matching how lpData is marshalled; dwData carries a fixed 100.
            cds.cbData = strLen + 1
            ' SendMessage waits until the target window has handled the message and returns that
            ' window's result.
            result = SendMessage(hWnd, WM_COPYDATA, CType(wParam, IntPtr), cds)

        End If
        Return result
    End Function

    <DllImport("User32.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, _
     SetLastError:=True)> _
    Public Shared Function SetForegroundWindow(ByVal hWnd As Integer) As Boolean
    End Function

    Public Function getWindowId() As IntPtr
        Return FindWindowByCaption(IntPtr.Zero, Me.applicationWindowText)
    End Function

End Class
