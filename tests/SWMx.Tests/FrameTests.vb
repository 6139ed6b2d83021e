''' <summary>
''' The rules the live metering rests on: which frames SerialHID hands on, and how dataRead reads them.
''' </summary>
Public Class FrameTests
    Inherits ProgramTest

    ''' <summary>
    ''' Reads the unit's real frames and spoils the chosen byte before OnDataCollect checks them.
    ''' </summary>
    Private Class SpoilingHID
        Inherits SerialHID
        Public spoiled As Integer = -1

        Public Overrides Function ReadInputReports(ByVal async As Boolean) As Array
            Dim report() As Byte = MyBase.ReadInputReports(async)
            If spoiled >= 0 Then report(spoiled) = 0
            Return report
        End Function
    End Class

    <Fact>
    Public Sub OnDataCollect_hands_on_only_frames_with_colon_and_CR()
        StartUnit()
        Dim hid As New SpoilingHID
        Dim frames As Integer
        AddHandler hid.ThreadCompleteHex, Sub(sender, bufferRX) Interlocked.Increment(frames)
        Assert.True(OnUi(Function() hid.FindTheHid()))
        hid.pauseRX()
        hid.resumeRX()
        Try
            Assert.True(WaitFor(Function() frames > 3))
            For Each spoiled As Integer In {1, 47}
                hid.spoiled = spoiled
                Thread.Sleep(100)
                Dim before As Integer = frames
                Thread.Sleep(300)
                Assert.Equal(before, frames)
            Next
            hid.spoiled = -1
            Dim after As Integer = frames
            Assert.True(WaitFor(Function() frames > after))
        Finally
            hid.pauseRX()
        End Try
    End Sub

    ''' <summary>
    ''' A frame as SerialHID hands it on (from the report's byte 1), with channel A's SWR word,
    ''' forward peak and alarm byte.
    ''' </summary>
    Private Function frame(ByVal swrA As Integer, ByVal fwdPeakA As Integer, ByVal alarmA As Byte) As Byte()
        Dim buffer(46) As Byte
        buffer(0) = 58
        buffer(1) = 15
        buffer(8) = CByte(swrA And 255)
        buffer(9) = CByte(swrA >> 8)
        buffer(12) = CByte(fwdPeakA And 255)
        buffer(13) = CByte(fwdPeakA >> 8)
        buffer(21) = alarmA
        buffer(46) = 13
        Return buffer
    End Function

    Private Class Listener
        Public status As String
        Public Sub connectionLost(ByVal sender As Object, ByVal myStatusStr As String)
            status = myStatusStr
        End Sub
    End Class

    <Fact>
    Public Sub Raise_runs_the_handler_of_an_object_that_is_no_control_at_once()
        Dim listener As New Listener
        frmConnectSWMx.Raise(New frmConnectSWMx.connectionLostEventHandler(AddressOf listener.connectionLost), {Nothing, "Off Line"})
        Assert.Equal("Off Line", listener.status)
    End Sub

    <Fact>
    Public Sub readMeter_drops_the_last_SWR_digit_caps_it_at_5_and_shows_0_as_1()
        Assert.Equal(1.5!, dataRead.readMeter(frame(159, 0, 0), chA_idx).swrValue)
        Assert.Equal(5.0!, dataRead.readMeter(frame(620, 0, 0), chA_idx).swrValue)
        Assert.Equal(1.0!, dataRead.readMeter(frame(0, 0, 0), chA_idx).swrValue)
        Assert.Equal(100.0!, dataRead.readMeter(frame(150, 1000, 0), chA_idx).wFwdMax)
    End Sub

    <Fact>
    Public Sub readSwrAlarm_needs_the_alarm_byte_and_a_reading()
        Assert.True(dataRead.readSwrAlarm(frame(443, 1000, 1)))
        Assert.False(dataRead.readSwrAlarm(frame(443, 1000, 0)))
        Assert.False(dataRead.readSwrAlarm(frame(0, 0, 1)))
    End Sub
End Class
