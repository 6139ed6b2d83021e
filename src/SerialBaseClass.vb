Public Enum TransmissionType
    Text
End Enum

''' <summary>
''' The link to the SWMx unit as frmConnectSWMx uses it; SerialHID is the USB HID one.
''' </summary>
Public MustInherit Class SerialBaseClass
    Public MustOverride Property BaudRate() As String
    Public MustOverride Property Parity() As String
    Public MustOverride Property StopBits() As String
    Public MustOverride Property DataBits() As String
    Public MustOverride Property PortName() As String
    Public MustOverride Property CurrentTransmissionType() As TransmissionType

    Public MustOverride Function SendOutputReports(ByVal outputReportBuffer() As Byte) As Boolean
    Public MustOverride Function ReadInputReports(ByVal async As Boolean) As Array
    Public MustOverride Function OpenPort() As Boolean
    Public MustOverride Function FindTheHid() As Boolean
    Public MustOverride Sub purgeBuffer(ByVal buffer As Integer)
    Public MustOverride Function readBytes(ByVal bytesNr As Integer, ByVal comBuffer() As Byte) As Boolean
    Public MustOverride Function readLine() As String
    Public MustOverride Sub ProcessingConnectionLost(ByVal sender As Object, ByVal status As String)
    Public MustOverride Sub ProcessingEventHex(ByVal sender As Object, ByVal bufferRX() As Byte)
    Public MustOverride Sub resumeRX()
    Public MustOverride Sub pauseRX()
    Public MustOverride Sub SetPortNameValues(ByVal obj As ArrayList)
    Public MustOverride Function WriteData(ByVal msg As String) As Boolean
    Public MustOverride Sub ClosePort()

    Public Event ThreadCompleteHex(ByVal sender As Object, ByVal bufferRX() As Byte)
    Public Event ThreadConnectionLost(ByVal sender As Object, ByVal status As String)

    ''' <summary>
    ''' The events are raised only here, because VB allows a class to raise only its own events.
    ''' </summary>
    Protected Overridable Sub OnProcessingEventHex(ByVal sender As Object, ByVal bufferRX() As Byte)
        RaiseEvent ThreadCompleteHex(sender, bufferRX)
    End Sub

    Protected Overridable Sub OnProcessingConnectionLost(ByVal sender As Object, ByVal status As String)
        RaiseEvent ThreadConnectionLost(sender, status)
    End Sub
End Class
