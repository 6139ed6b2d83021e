Imports Microsoft.Win32

''' <summary>
''' The program's settings, as values under HKEY_CURRENT_USER\registryKeyValue\section. frmMain
''' chooses registryKeyValue from the process name before any other call.
''' </summary>
Module reg
    Public registryKeyValue As String = "Software\BrareVik\SWM\"

    Public Function registryRead(ByVal section As String, ByVal key As String, ByVal defaultValue As Object) As Object
        Dim regKey As RegistryKey = Registry.CurrentUser.OpenSubKey(registryKeyValue & section)
        If regKey Is Nothing Then Return defaultValue
        Try
            Return regKey.GetValue(key, defaultValue)
        Finally
            regKey.Close()
        End Try
    End Function

    Public Sub registryWrite(ByVal section As String, ByVal key As String, ByVal value As Object)
        Dim regKey As RegistryKey = Registry.CurrentUser.CreateSubKey(registryKeyValue & section)
        regKey.SetValue(key, value)
        regKey.Close()
    End Sub

    ''' <summary>
    ''' Deletes one value, or with section Nothing the program's whole key.
    ''' </summary>
    Public Sub registryDelete(ByVal section As String, ByVal key As String)
        If section Is Nothing Then
            Registry.CurrentUser.DeleteSubKeyTree(registryKeyValue.TrimEnd("\"c), False)
            Exit Sub
        End If
        Dim regKey As RegistryKey = Registry.CurrentUser.OpenSubKey(registryKeyValue & section, True)
        If regKey Is Nothing Then Exit Sub
        regKey.DeleteValue(key, False)
        regKey.Close()
    End Sub
End Module
