''' <summary>
''' The running system's Windows folder and .NET Framework version, for the debug log.
''' </summary>
Public Class DetectFramework
    Public Shared ReadOnly Property WindowsPath() As String
        Get
            Return Environment.GetFolderPath(Environment.SpecialFolder.Windows)
        End Get
    End Property

    Public Shared ReadOnly Property FrameworkVersion() As String
        Get
            Return Environment.Version.ToString
        End Get
    End Property
End Class
