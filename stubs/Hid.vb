' Stand-in for the Windows HID API (hid.dll) that SerialHID talks to the SWMx unit through. hid.dll
' is not here: the unit is the SWMx unit stand-in (stubs/SWMxUnit) behind a pseudo-terminal, whose
' attributes it publishes (see HidDeviceManagement). Its reports are 65 bytes both ways: 64 bytes
' and the report id.
Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.Win32.SafeHandles

Public Class Hid
    Public Structure HIDD_ATTRIBUTES
        Public Size As Integer
        Public VendorID As UShort
        Public ProductID As UShort
        Public VersionNumber As UShort
    End Structure

    Public Structure HIDP_CAPS
        Public Usage As Short
        Public UsagePage As Short
        Public InputReportByteLength As Short
        Public OutputReportByteLength As Short
    End Structure

    Public DeviceAttributes As HIDD_ATTRIBUTES
    Public Capabilities As HIDP_CAPS

    Private Const REPORT_LENGTH As Short = 65

    Public Shared Sub HidD_GetHidGuid(ByRef HidGuid As System.Guid)
        HidGuid = New System.Guid("4D1E55B2-F16F-11CF-88CB-001111000030")
    End Sub

    ''' <summary>
    ''' Fills the attributes that the unit published for the path behind the handle.
    ''' </summary>
    Public Shared Function HidD_GetAttributes(ByVal HidDeviceObject As SafeFileHandle, ByRef Attributes As HIDD_ATTRIBUTES) As Boolean
        Dim stream As FileStream = FileIO.streamOf(HidDeviceObject)
        If stream Is Nothing Then Return False

        For Each device As String() In HidDeviceManagement.publishedDevices()
            If device(0) = stream.Name Then
                Attributes.VendorID = Convert.ToUInt16(device(1), 16)
                Attributes.ProductID = Convert.ToUInt16(device(2), 16)
                Attributes.VersionNumber = Convert.ToUInt16(device(3), 16)
                Return True
            End If
        Next
        Return False
    End Function

    Public Function GetDeviceCapabilities(ByVal hidHandle As SafeFileHandle) As HIDP_CAPS
        Dim caps As HIDP_CAPS
        caps.UsagePage = &HFF00S
        caps.Usage = 1
        caps.InputReportByteLength = REPORT_LENGTH
        caps.OutputReportByteLength = REPORT_LENGTH
        Return caps
    End Function

    Public Function GetHidUsage(ByVal MyCapabilities As HIDP_CAPS) As String
        Return "Usage page " & Hex(MyCapabilities.UsagePage) & " usage " & Hex(MyCapabilities.Usage)
    End Function

    ' The unit keeps one report at a time: each request is answered by one report.
    Public Function GetNumberOfInputBuffers(ByVal hidDeviceObject As SafeFileHandle, ByRef numberOfInputBuffers As Integer) As Boolean
        numberOfInputBuffers = 1
        Return True
    End Function

    <DllImport("libc")> _
    Private Shared Function tcflush(ByVal fd As Integer, ByVal queueSelector As Integer) As Integer
    End Function

    ' Drops the reports that wait unread, such as an answer to a program that ended before reading it.
    ' Mono's file handle is the file descriptor.
    Public Function FlushQueue(ByVal hidHandle As SafeFileHandle) As Boolean
        Const TCIFLUSH As Integer = 0
        Return tcflush(hidHandle.DangerousGetHandle().ToInt32, TCIFLUSH) = 0
    End Function

    Public Function SendOutputReportViaControlTransfer(ByVal hidHandle As SafeFileHandle, ByVal outputReportBuffer() As Byte) As Boolean
        Dim stream As FileStream = FileIO.streamOf(hidHandle)
        If stream Is Nothing OrElse Not stream.CanWrite Then Return False
        stream.Write(outputReportBuffer, 0, outputReportBuffer.Length)
        Return True
    End Function

    Public Function GetInputReportViaControlTransfer(ByVal hidHandle As SafeFileHandle, ByRef inputReportBuffer() As Byte) As Boolean
        Dim stream As FileStream = FileIO.streamOf(hidHandle)
        If stream Is Nothing Then Return False
        Return stream.Read(inputReportBuffer, 0, inputReportBuffer.Length) > 0
    End Function
End Class
