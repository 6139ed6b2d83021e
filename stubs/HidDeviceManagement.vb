' Stand-in for the Windows device management API (setupapi.dll, RegisterDeviceNotification) that
' SerialHID finds the SWMx unit through. Neither is here: the devices are the units that the SWMx
' unit stand-in (stubs/SWMxUnit) publishes, one line "path;VID;PID;version" each, in the file
' SWMx-hid-devices.txt of the temp folder.
Imports System.IO
Imports System.Runtime.InteropServices

Public Class HidDeviceManagement
    Public Shared ReadOnly Property devicesFile() As String
        Get
            Return Path.Combine(Path.GetTempPath(), "SWMx-hid-devices.txt")
        End Get
    End Property

    ' The published lines, each split into path, VID, PID and version.
    Friend Shared Function publishedDevices() As List(Of String())
        Dim devices As New List(Of String())
        Try
            For Each line As String In File.ReadAllLines(devicesFile)
                If line.Split(";"c).Length = 4 Then devices.Add(line.Split(";"c))
            Next
        Catch ex As IOException
        End Try
        Return devices
    End Function

    Public Function FindDeviceFromGuid(ByVal myGuid As System.Guid, ByRef devicePathName() As String) As Boolean
        Dim devices As List(Of String()) = publishedDevices()
        If devices.Count = 0 Then Return False

        ReDim devicePathName(devices.Count - 1)
        For index As Integer = 0 To devices.Count - 1
            devicePathName(index) = devices(index)(0)
        Next
        Return True
    End Function

    ''' <summary>
    ''' The WM_DEVICECHANGE lParam points to a DEV_BROADCAST_DEVICEINTERFACE, whose name starts at
    ''' offset 28.
    ''' </summary>
    Public Function DeviceNameMatch(ByVal m As Message, ByVal mydevicePathName As String) As Boolean
        If m.LParam = IntPtr.Zero Then Return False
        Return String.Compare(Marshal.PtrToStringUni(New IntPtr(m.LParam.ToInt64 + 28)), mydevicePathName, True) = 0
    End Function

    ' Device changes reach no window here, so registering always succeeds without a notification handle.
    Public Function RegisterForDeviceNotifications(ByVal devicePathName As String, ByVal formHandle As IntPtr, _
                                                   ByVal classGuid As System.Guid, ByRef deviceNotificationHandle As IntPtr) As Boolean
        deviceNotificationHandle = IntPtr.Zero
        Return True
    End Function
End Class
