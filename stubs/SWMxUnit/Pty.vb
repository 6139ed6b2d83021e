' Stand-in for the SWMx unit (a USB HID device), used because the device is not here.
' Its reports travel over a pseudo-terminal, opened and served through libc.
Module Pty

    Public Const REPORT_LEN As Integer = 65
    Const O_RDWR As Integer = 2
    Const O_NOCTTY As Integer = &H100
    Const TCSANOW As Integer = 0
    Const POLLIN As Short = 1

    Public slavePath As String
    Private master As Integer = -1
    Private slave As Integer = -1
    Private stopping As Boolean
    Private server As Thread

    <StructLayout(LayoutKind.Sequential)>
    Private Structure PollFd
        Public fd As Integer
        Public events As Short
        Public revents As Short
    End Structure

    <DllImport("libc", SetLastError:=True)> Private Function posix_openpt(ByVal flags As Integer) As Integer
    End Function
    <DllImport("libc", SetLastError:=True)> Private Function grantpt(ByVal fd As Integer) As Integer
    End Function
    <DllImport("libc", SetLastError:=True)> Private Function unlockpt(ByVal fd As Integer) As Integer
    End Function
    <DllImport("libc", SetLastError:=True)> Private Function ptsname(ByVal fd As Integer) As IntPtr
    End Function
    <DllImport("libc", SetLastError:=True)> Private Function open(ByVal path As String, ByVal flags As Integer) As Integer
    End Function
    <DllImport("libc", SetLastError:=True)> Private Function tcgetattr(ByVal fd As Integer, ByVal termios As Byte()) As Integer
    End Function
    <DllImport("libc")> Private Sub cfmakeraw(ByVal termios As Byte())
    End Sub
    <DllImport("libc", SetLastError:=True)> Private Function tcsetattr(ByVal fd As Integer, ByVal action As Integer, ByVal termios As Byte()) As Integer
    End Function
    <DllImport("libc", SetLastError:=True)> Private Function read(ByVal fd As Integer, ByVal buf As Byte(), ByVal count As IntPtr) As IntPtr
    End Function
    <DllImport("libc", SetLastError:=True)> Private Function write(ByVal fd As Integer, ByVal buf As Byte(), ByVal count As IntPtr) As IntPtr
    End Function
    <DllImport("libc", SetLastError:=True)> Private Function poll(ByRef fds As PollFd, ByVal nfds As IntPtr, ByVal timeout As Integer) As Integer
    End Function
    <DllImport("libc", SetLastError:=True)> Private Function close(ByVal fd As Integer) As Integer
    End Function

    ' Opens the pair and keeps the slave open for the unit's whole life, so that the program
    ' closing its own handle does not hang the pty up.
    Public Sub OpenPty()
        master = posix_openpt(O_RDWR Or O_NOCTTY)
        If master < 0 Then Throw New IOException("posix_openpt failed, errno " & Marshal.GetLastWin32Error())
        If grantpt(master) <> 0 Or unlockpt(master) <> 0 Then Throw New IOException("grantpt/unlockpt failed")
        slavePath = Marshal.PtrToStringAnsi(ptsname(master))
        slave = open(slavePath, O_RDWR Or O_NOCTTY)
        If slave < 0 Then Throw New IOException("cannot open " & slavePath)
        Dim termios(255) As Byte
        If tcgetattr(slave, termios) <> 0 Then Throw New IOException("tcgetattr failed")
        cfmakeraw(termios)
        If tcsetattr(slave, TCSANOW, termios) <> 0 Then Throw New IOException("tcsetattr failed")
    End Sub

    ' Runs handler once per whole 65-byte report, on a background thread.
    Public Sub Serve(ByVal handler As Action(Of Byte()))
        server = New Thread(Sub() ServeLoop(handler))
        server.IsBackground = True
        server.Start()
    End Sub

    Private Sub ServeLoop(ByVal handler As Action(Of Byte()))
        Dim pending As New List(Of Byte)
        Dim buf(4095) As Byte
        Dim pfd As PollFd
        While Not stopping
            pfd.fd = master
            pfd.events = POLLIN
            pfd.revents = 0
            If poll(pfd, New IntPtr(1), 200) <= 0 Then Continue While
            Dim n As Integer = read(master, buf, New IntPtr(buf.Length)).ToInt32()
            If n <= 0 Then
                Thread.Sleep(50)
                Continue While
            End If
            For i As Integer = 0 To n - 1
                pending.Add(buf(i))
            Next
            While pending.Count >= REPORT_LEN
                Dim report() As Byte = pending.GetRange(0, REPORT_LEN).ToArray()
                pending.RemoveRange(0, REPORT_LEN)
                Try
                    handler(report)
                Catch ex As Exception
                    Unit.Say("error: " & ex.Message)
                End Try
            End While
        End While
    End Sub

    ' One write() per report.
    Public Sub SendReport(ByVal report() As Byte)
        Dim n As Integer = write(master, report, New IntPtr(REPORT_LEN)).ToInt32()
        If n <> REPORT_LEN Then Unit.Say("short write: " & n)
    End Sub

    Public Sub ClosePty()
        stopping = True
        If server IsNot Nothing Then server.Join(1000)
        If master >= 0 Then close(master)
        If slave >= 0 Then close(slave)
        master = -1
        slave = -1
    End Sub

End Module
