Option Strict Off
Option Explicit On

Partial Public Class CLN__STD
  ''' <summary>
  ''' CreateObject without COM: the callers' CreateObject("lib.class") (this member, imported with
  ''' CLN__STD, stands before Interaction.CreateObject) makes the class whose ProgId attribute or
  ''' full name is strProgId, looked for in the loaded assemblies and then in "lib.dll" / "lib.exe"
  ''' of the program's folder. None: the error of a COM server that isn't registered.
  ''' </summary>
  Public Shared Function CreateObject(ByVal strProgId As String, Optional ByVal strServerName As String = "") As Object
    Dim t As Type = TrovaProgId(strProgId, AppDomain.CurrentDomain.GetAssemblies())
    If t Is Nothing AndAlso strProgId.IndexOf("."c) > 0 Then
      Dim strLib As String = strProgId.Substring(0, strProgId.IndexOf("."c))
      For Each strDir As String In New String() {AppDomain.CurrentDomain.BaseDirectory, IO.Path.GetDirectoryName(GetType(CLN__STD).Assembly.Location)}
        For Each strExt As String In New String() {".dll", ".exe"}
          Dim strFile As String = IO.Path.Combine(strDir, strLib & strExt)
          If t Is Nothing AndAlso IO.File.Exists(strFile) Then
            t = TrovaProgId(strProgId, New Reflection.Assembly() {Reflection.Assembly.LoadFrom(strFile)})
          End If
        Next
      Next
    End If
    If t Is Nothing Then
      Throw New Exception("Cannot create ActiveX component '" & strProgId & "'.")
    End If
    Return Activator.CreateInstance(t)
  End Function

  Private Shared Function TrovaProgId(ByVal strProgId As String, ByVal arAsm As Reflection.Assembly()) As Type
    For Each asm As Reflection.Assembly In arAsm
      Dim arTipi As Type()
      Try
        arTipi = asm.GetTypes()
      Catch ex As Reflection.ReflectionTypeLoadException
        arTipi = ex.Types
      End Try
      For Each t As Type In arTipi
        If t Is Nothing OrElse Not t.IsClass OrElse t.IsAbstract Then Continue For
        Dim attr As Runtime.InteropServices.ProgIdAttribute = CType(Attribute.GetCustomAttribute(t, GetType(Runtime.InteropServices.ProgIdAttribute), False), Runtime.InteropServices.ProgIdAttribute)
        If (attr IsNot Nothing AndAlso String.Equals(attr.Value, strProgId, StringComparison.OrdinalIgnoreCase)) OrElse _
           String.Equals(t.FullName, strProgId, StringComparison.OrdinalIgnoreCase) Then Return t
      Next
    Next
    Return Nothing
  End Function
End Class
