''' <summary>
''' The entity of the commissions deletion (129 FRMPRCAPR): checks the agents of the range and deletes
''' their commissions up to a date, on CLDPRCAPR.
''' </summary>
Public Class CLEPRCAPR
  Inherits CLE__BASE

  Public oCldCapr As CLDPRCAPR

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDPRCAPR"
    If Not MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort) Then Return False
    oCldCapr = CType(ocldBase, CLDPRCAPR)
    Return True
  End Function

  ''' <summary>An agent's code: its description in strDescr, or a message and False when the company has no such agent.</summary>
  Public Overridable Function ValidaCodice(ByVal strCodage As String, ByRef strDescr As String) As Boolean
    Try
      If oCldCapr.ValCodiceDb(strCodage, oApp.Ditta, "TABCAGE", "N", strDescr) Then Return True
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128612821648437501, "Codice agente inesistente")))
      Return False
    Catch ex As Exception
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Deletes the commissions of the agents from strCodageda to strCodagea up to the date strData (only the
  ''' settled ones with bSaldate); nCancellate gets how many.
  ''' </summary>
  Public Overridable Function CancellaProvvigioni(ByVal strData As String, ByVal strCodageda As String, ByVal strCodagea As String, _
                                                  ByVal bSaldate As Boolean, ByRef nCancellate As Integer) As Boolean
    Try
      nCancellate = oCldCapr.CancellaProvvigioni(oApp.Ditta, NTSCDate(strData), NTSCInt(strCodageda), NTSCInt(strCodagea), bSaldate)
      Return True
    Catch ex As Exception
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function
End Class
