Module modRegistry
    ''' <summary>
    ''' Stores the value under HKEY_CURRENT_USER\Software\symeRa, where the add-ins and the tag
    ''' generator read it. Closing the key writes the value out.
    ''' </summary>
    Public Sub saveRegSetting(ByVal strName As String, ByVal value As Object)
        Dim RegKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\symeRa")
        RegKey.SetValue(strName, value)
        RegKey.Close()
    End Sub
End Module
