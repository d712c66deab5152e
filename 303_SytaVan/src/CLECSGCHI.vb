Option Strict Off
Option Explicit On

''' <summary>
''' The entity of the support calls (BECSGCHI) on their data class CLDCSGCHI, as 247 (CLECSGENC)
''' creates it to share the company's data layer: Init with the application, the script engine
''' and the common entity.
''' </summary>
Public Class CLECSGCHI
  Inherits CLE__BASN

  Public oCldGchi As CLDCSGCHI

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String,
                                 ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDCSGCHI"
    If Not MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort) Then Return False
    oCldGchi = CType(ocldBase, CLDCSGCHI)
    Return True
  End Function

  ''' <summary>Init as its callers make it: the application, the script engine and the common entity.</summary>
  Public Overloads Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, Optional ByVal strTabella As String = "") As Boolean
    Return Init(App, oScriptEngine, oCleLbmenu, strTabella, False, "", "")
  End Function
End Class
