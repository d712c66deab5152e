Option Strict Off
Option Explicit On

''' <summary>
''' The entity of FRMORHLIP (689), the production-commitment rows to assign: it reads the rows through its data class
''' CLDORHLIP (693, BDORHLIP).
''' </summary>
Public Class CLEORHLIP
  Inherits CLE__BASN

  Public oCldHlip As CLDORHLIP

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, _
                                 ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDORHLIP"
    If Not MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort) Then Return False
    oCldHlip = CType(ocldBase, CLDORHLIP)
    Return True
  End Function

  ''' <summary>
  ''' The open commitment rows of company strDitta and warehouse nMagaz that strQuery picks, of job order lCommessa when
  ''' not 0, with what is assigned and left to assign (nTipologia -1: the rows assigned), as CLDORHLIP.RigheImpegni reads them.
  ''' </summary>
  Public Overridable Function RigheImpegni(ByVal strDitta As String, ByVal nMagaz As Integer, ByVal lCommessa As Integer, ByVal nTipologia As Integer,
                                           ByVal strQuery As String, ByRef dttOut As DataTable) As Boolean
    Try
      strDittaCorrente = strDitta
      Return oCldHlip.RigheImpegni(strDitta, nMagaz, lCommessa, nTipologia, strQuery, dttOut)
    Catch ex As Exception
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function
End Class
