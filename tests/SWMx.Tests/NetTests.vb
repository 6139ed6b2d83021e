Imports System.Net
Imports System.Net.Sockets

Public Class NetTests
    Inherits ProgramTest

    Private ReadOnly listener As New UdpClient(New IPEndPoint(IPAddress.Loopback, 0))
    Private ReadOnly port As Integer = CType(listener.Client.LocalEndPoint, IPEndPoint).Port

    Public Sub New()
        listener.Client.ReceiveTimeout = 3000
    End Sub

    ''' <summary>
    ''' The first message to the listener that holds the channel's forward power, read back on the
    ''' UI thread (readMeterWM fills the program's shared reading); Nothing after 3 s of quiet.
    ''' </summary>
    Private Function received(ByVal channel As String, ByVal wFwd As Single) As String
        Dim remote As New IPEndPoint(IPAddress.Any, 0)
        Try
            Do
                Dim message As String = System.Text.Encoding.ASCII.GetString(listener.Receive(remote))
                If message.StartsWith(channel) AndAlso OnUi(Function() dataRead.readMeterWM(message).wFwd) = wFwd Then Return message
            Loop
        Catch ex As SocketException
            Return Nothing
        End Try
    End Function

    <Fact>
    Public Sub Run_Server_sends_each_channels_message_to_the_enabled_clients()
        reg.registryWrite("Net", "IPnr", 2)
        reg.registryWrite("Net", "IP0", "{off}{127.0.0.1:1}{False}")
        reg.registryWrite("Net", "IP1", "{me}{127.0.0.1}{True}")
        reg.registryWrite("Net", "UDPport", port)
        StartUnit()
        StartProgram()

        OnUi(Sub() My.Forms.frmMain.tsmRunNet.PerformClick())
        Assert.Equal("Server ON", OnUi(Function() My.Forms.frmMain.tssStatusNet.Text))
        Typed("A 100 4")
        Typed("B 10 0")
        Assert.NotNull(received("0", 100))
        Assert.NotNull(received("1", 10))
        Assert.True(CBool(reg.registryRead("Net", "EnableUDPSend", False)))
    End Sub

    <Fact>
    Public Sub Run_Server_without_a_valid_client_says_so_and_switches_off()
        StartUnit()
        StartProgram()

        OnUiLater(Sub() My.Forms.frmMain.tsmRunNet.PerformClick())
        Answer("SWR Meter", "OK")
        Assert.True(WaitFor(Function() Not OnUi(Function() My.Forms.frmMain.tsmRunNet.Checked)))
        Assert.False(CBool(reg.registryRead("Net", "EnableUDPSend", True)))
    End Sub

    Private Function cell(ByVal row As Integer, ByVal column As Integer) As String
        Return OnUi(Function() CStr(CType(Ctl(My.Forms.frmClientList, "dgvIP"), DataGridView).Rows(row).Cells(column).Value))
    End Function

    Private Sub openClientList()
        OnUiLater(Sub() My.Forms.frmMain.tsmClientList.PerformClick())
        Assert.True(WaitFor(Function() OnUi(Function() My.Forms.frmClientList.Visible)))
    End Sub

    <Fact>
    Public Sub Client_list_rows_are_resolved_edited_saved_on_close_and_shown_again()
        reg.registryWrite("Net", "IP0", "{me}{127.0.0.1}{True}")
        reg.registryWrite("Net", "UDPport", 5000)
        StartUnit()
        StartProgram()
        openClientList()
        Assert.Equal("5000", cell(0, 4))

        OnUi(Sub()
                 Dim grid As DataGridView = CType(Ctl(My.Forms.frmClientList, "dgvIP"), DataGridView)
                 CType(Ctl(My.Forms.frmClientList, "btnAddRow"), Button).PerformClick()
                 CType(Ctl(My.Forms.frmClientList, "btnAddRow"), Button).PerformClick()
                 grid.CurrentCell = grid.Rows(2).Cells(0)
                 CType(Ctl(My.Forms.frmClientList, "btnDelete"), Button).PerformClick()
             End Sub)
        Assert.Equal("me IP1", String.Join(" ", OnUi(Function() CType(Ctl(My.Forms.frmClientList, "dgvIP"), DataGridView).Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value))))
        OnUi(Sub()
                 Dim grid As DataGridView = CType(Ctl(My.Forms.frmClientList, "dgvIP"), DataGridView)
                 grid.Rows(1).Cells(0).Value = "radio"
                 grid.Rows(1).Cells(1).Value = "127.0.0.1:7001"
                 grid.Rows(1).Cells(2).Value = True
                 CType(Ctl(My.Forms.frmClientList, "btnStatus"), Button).PerformClick()
             End Sub)
        Assert.Equal("127.0.0.1 7001 OK", cell(1, 3) & " " & cell(1, 4) & " " & cell(1, 5))

        OnUi(Sub() CType(Ctl(My.Forms.frmClientList, "btnExit"), Button).PerformClick())
        Assert.Equal(2, CInt(reg.registryRead("Net", "IPnr", 0)))
        StopProgram()
        StartProgram()
        openClientList()
        Assert.Equal(2, OnUi(Function() CType(Ctl(My.Forms.frmClientList, "dgvIP"), DataGridView).Rows.Count))
        Assert.Equal("radio 127.0.0.1:7001 True", cell(1, 0) & " " & cell(1, 1) & " " & cell(1, 2))

        ' Delete with no row left does nothing, and a port that is no number keeps the saved one.
        OnUi(Sub()
                 For i As Integer = 1 To 3
                     CType(Ctl(My.Forms.frmClientList, "btnDelete"), Button).PerformClick()
                 Next
                 Ctl(My.Forms.frmClientList, "txtPortUDP").Text = "none"
                 My.Forms.frmClientList.Close()
             End Sub)
        Assert.Equal(0, CInt(reg.registryRead("Net", "IPnr", 1)))
        Assert.Equal(5000, CInt(reg.registryRead("Net", "UDPport", 0)))
    End Sub

    <Fact>
    Public Sub Test_server_sends_the_checked_channels_until_Stop_and_Clear_empties_its_list()
        reg.registryWrite("Main", "Debug", True)
        reg.registryWrite("Main", "DebugLogPath", Path.GetTempPath())
        reg.registryWrite("Net", "IP0", "{me}{127.0.0.1:" & port & "}{True}")
        StartUnit()
        StartProgram()
        OnUiLater(Sub() My.Forms.frmMain.tsmSetUp.PerformClick())
        Assert.True(WaitFor(Function() OnUi(Function() My.Forms.frmSetUp.Visible)))
        OnUiLater(Sub()
                      CType(Ctl(My.Forms.frmSetUp, "tbpSetUp"), TabControl).SelectedTab = CType(Ctl(My.Forms.frmSetUp, "tbpDebug"), TabPage)
                      CType(Ctl(My.Forms.frmSetUp, "btnTestServer"), Button).PerformClick()
                  End Sub)
        Assert.True(WaitFor(Function() OnUi(Function() My.Forms.frmTestServer.Visible)))
        Dim sent As ListBox = OnUi(Function() CType(Ctl(My.Forms.frmTestServer, "ListBox1"), ListBox))

        OnUi(Sub()
                 CType(Ctl(My.Forms.frmTestServer, "cbB"), CheckBox).Checked = False
                 CType(Ctl(My.Forms.frmTestServer, "btnStart"), Button).PerformClick()
             End Sub)
        Assert.NotNull(received("0", 5))
        Assert.NotNull(received("0", 10))
        OnUi(Sub() CType(Ctl(My.Forms.frmTestServer, "btnStop"), Button).PerformClick())
        Dim count As Integer = OnUi(Function() sent.Items.Count)
        Thread.Sleep(1000)
        Assert.Equal(count, OnUi(Function() sent.Items.Count))
        Assert.True(OnUi(Function() sent.Items.Cast(Of String).All(Function(m) m.StartsWith("0"))))

        OnUi(Sub() CType(Ctl(My.Forms.frmTestServer, "btnClear"), Button).PerformClick())
        Assert.Equal(0, OnUi(Function() sent.Items.Count))
        OnUi(Sub() My.Forms.frmTestServer.Close())
        OnUi(Sub() My.Forms.frmSetUp.Close())
    End Sub
End Class
