' Stand-in for WMI's registry provider (WMI is not on these machines). GetObject hands the
' StdRegProv moniker to cStdRegProv, which reads the registry for real through
' Microsoft.Win32.Registry (Mono's registry); every other call goes on to Interaction.GetObject.
Namespace WindowsApplication1
Module WMI
    Public Function GetObject(Optional ByVal PathName As String = "", Optional ByVal [Class] As String = Nothing) As Object
        If PathName Like "winmgmts:*:StdRegProv" Then Return New cStdRegProv
        Return Interaction.GetObject(PathName, [Class])
    End Function
End Module

Public Class cStdRegProv

    ' hDefKey is the hive code, &H80000002 for HKEY_LOCAL_MACHINE. A missing key raises an error.
    Private Function OpenKey(ByVal hDefKey As Integer, ByVal sSubKeyName As String) As Microsoft.Win32.RegistryKey
        Dim objKey As Microsoft.Win32.RegistryKey
        objKey = Microsoft.Win32.RegistryKey.OpenBaseKey(CType(hDefKey, Microsoft.Win32.RegistryHive), Microsoft.Win32.RegistryView.Default).OpenSubKey(sSubKeyName)
        If objKey Is Nothing Then Throw New IO.IOException("Registry key not found: " & sSubKeyName)
        Return objKey
    End Function

    Public Function EnumKey(ByVal hDefKey As Integer, ByVal sSubKeyName As String, ByRef sNames As Object) As Integer
        sNames = OpenKey(hDefKey, sSubKeyName).GetSubKeyNames()
        Return 0
    End Function

    Public Function GetStringValue(ByVal hDefKey As Integer, ByVal sSubKeyName As String, ByVal sValueName As String, ByRef sValue As Object) As Integer
        sValue = OpenKey(hDefKey, sSubKeyName).GetValue(sValueName)
        Return 0
    End Function
End Class
End Namespace
