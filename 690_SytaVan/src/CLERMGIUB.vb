Option Strict Off
Option Explicit On

''' <summary>
''' The entity of FRMRMGIUB (688), the stock by location of a warehouse: it reads the stock through its data class
''' CLDRMGIUB (691, BDRMGIUB).
''' </summary>
Public Class CLERMGIUB
  Inherits CLE__BASN

  Public oCldGiub As CLDRMGIUB

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, _
                                 ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDRMGIUB"
    If Not MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort) Then Return False
    oCldGiub = CType(ocldBase, CLDRMGIUB)
    Return True
  End Function

  ''' <summary>The stock of warehouse nMaga of company strDitta by location, article and lot, under the location strUbicaz ("" all).</summary>
  Public Overridable Function GiacenzaUbicazioni(ByVal strDitta As String, ByVal nMaga As Integer, ByVal strUbicaz As String, ByRef dttOut As DataTable) As Boolean
    Try
      strDittaCorrente = strDitta
      Return oCldGiub.GiacenzaUbicazioni(strDitta, nMaga, strUbicaz, dttOut)
    Catch ex As Exception
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function
End Class
