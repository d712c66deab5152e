Option Strict Off
Option Explicit On

Partial Public Class CLN__STD
  ''' <summary>
  ''' A value of the program's settings in the registry: HKEY_CURRENT_USER\Software\strApp\strSection,
  ''' value strKey (under Mono the registry is its file store); strDefault when the key or value is missing.
  ''' </summary>
  Public Shared Function GetSettingReg(ByVal strApp As String, ByVal strSection As String, ByVal strKey As String, ByVal strDefault As String) As String
    Using rk As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\" & strApp & "\" & strSection)
      If rk Is Nothing Then Return strDefault
      Dim o As Object = rk.GetValue(strKey)
      If o Is Nothing Then Return strDefault
      Return o.ToString
    End Using
  End Function
End Class
