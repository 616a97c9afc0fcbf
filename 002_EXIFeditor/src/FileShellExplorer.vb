Imports Microsoft.Win32

''' <summary>
''' Adds or removes an Explorer context-menu verb for a file type:
''' HKEY_CLASSES_ROOT\fileType\shell\shellKeyName (menu text) and ...\command (command line).
''' </summary>
Public Class FileShellExplorer

    Public Shared Sub Register(ByVal fileType As String, ByVal shellKeyName As String, ByVal menuText As String, ByVal menuCommand As String)
        Dim regPath As String = String.Format("{0}\shell\{1}", fileType, shellKeyName)

        Using key As RegistryKey = Registry.ClassesRoot.CreateSubKey(regPath)
            key.SetValue(Nothing, menuText)
        End Using

        Using key As RegistryKey = Registry.ClassesRoot.CreateSubKey(regPath & "\command")
            key.SetValue(Nothing, menuCommand)
        End Using
    End Sub

    Public Shared Sub Unregister(ByVal fileType As String, ByVal shellKeyName As String)
        Registry.ClassesRoot.DeleteSubKeyTree(String.Format("{0}\shell\{1}", fileType, shellKeyName), False)
    End Sub

End Class
