Imports System.Text
Imports System.Net
Imports System.Net.Sockets
Imports System.Net.NetworkInformation.NetworkInterface

Public Class frmTestServer

    Dim RemoteEPClients As List(Of IPEndPoint)
    Dim UdpClient As New UdpClient
    Dim wFwd() As Single
    Dim wRev() As Single
    Dim swr() As Single
    Private Sub frmTestServer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        tmrSendData.Stop()
    End Sub
    '
    Private Sub frmTestServer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If My.Computer.Network.IsAvailable = False Then
            MsgBox("Network connection not found", MsgBoxStyle.Critical, "SWR Meter - Client")
            logMsg(MessageType.Normal, "SWR: Network connection NOT found.")
        End If
        initUdpTest()
        ' Index 0 is ChA and 1 is ChB. These arrays must be filled before the first timer tick.
        wFwd = {0, 0}
        wRev = {0, 0}
        swr = {1, 1}
    End Sub
    '
    Private Sub initUdpTest()
        Dim udpPort As Integer
        udpPort = reg.registryRead("Net", "UDPport", 80)
        clientIpList.readIpList()
        clientIpList.refreshIpStatus(udpPort.ToString)

        logMsg(MessageType.Normal, "SWR: create sending list.")
        RemoteEPClients = New List(Of IPEndPoint)
        lbIP.Items.Clear()
        For Each row In clientIpList.IPlist
            ' Rows with no resolved address are skipped. A row that fails to parse is logged and
            ' the rest still load.
            If row.Resolved <> "" Then
                Try
                    RemoteEPClients.Add(New IPEndPoint(IPAddress.Parse(row.Resolved), CInt(row.Port)))
                    logMsg(MessageType.Normal, "SWR: Add to sending list [" & row.Name & "][" & row.Resolved & ":" & row.Port & "].")
                    lbIP.Items.Add(row.Resolved & ":" & row.Port)
                Catch ex As Exception
                    logMsg(MessageType.Error, "SWR: error [" & row.IP & "][" & row.Name & "] [" & ex.Message & "].")
                End Try
            End If
        Next
        ' With no endpoints the timer still runs and lists messages but sends nothing.
        If RemoteEPClients.Count = 0 Then
            MsgBox("At least one valid IP address should exists." & vbCr _
                 & "No valid IP address found.", MsgBoxStyle.Information, "SWR Meter")
        End If
    End Sub
    '
    Private Function prepareSwrDataTest(ByVal channel As Integer) As Byte()
        Dim msg As String
        ' After 20 steps a channel reaches 100 W forward, 20 W reflected and SWR about 3.0; the
        ' next call resets it and sends 5, 1 and 1.1 again.
        If wFwd(channel) >= 100 Then
            wFwd(channel) = 0
            wRev(channel) = 0
            swr(channel) = 1
        End If
        wFwd(channel) += 5
        ' channelData is shared by both channels, so each value must be set just before prepareWM
        ' formats it. The max fields simply follow the current value.
        channelData.wFwd = wFwd(channel)
        channelData.wFwdMax = wFwd(channel)
        wRev(channel) += 1
        channelData.wRev = wRev(channel)
        channelData.wRevMax = wRev(channel)
        swr(channel) += 0.1
        channelData.swrValue = swr(channel)
        msg = prepareWM(channel, channelData)
        ListBox1.Items.Add(msg)
        ' Selecting the last item keeps the newest message in view. The list grows until Clear is
        ' pressed.
        ListBox1.SelectedIndex = ListBox1.Items.Count - 1
        Return (Encoding.ASCII.GetBytes(msg))
    End Function
    '
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        tmrSendData.Start()
    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        tmrSendData.Stop()
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ListBox1.Items.Clear()
    End Sub

    Private Sub tmrSendData_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrSendData.Tick
        Dim rd As Byte()
        If cbA.Checked = True Then
            rd = prepareSwrDataTest(chA_idx)
            For Each RemoteEPClient As IPEndPoint In RemoteEPClients
                UdpClient.Send(rd, rd.Length, RemoteEPClient)
            Next
        End If
        If cbB.Checked = True Then
            rd = prepareSwrDataTest(chB_idx)
            For Each RemoteEPClient As IPEndPoint In RemoteEPClients
                UdpClient.Send(rd, rd.Length, RemoteEPClient)
            Next
        End If
        tmrSendData.Start()
    End Sub


End Class
