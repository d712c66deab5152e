Option Strict Off
Option Explicit On

Partial Public Class CLE__BASE
  ''' <summary>Init as the document programs call it for their helper entities: no table, no remoting.</summary>
  Public Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object) As Boolean
    Return Init(App, oScriptEngine, oCleLbmenu, "", False, "", "")
  End Function
End Class
