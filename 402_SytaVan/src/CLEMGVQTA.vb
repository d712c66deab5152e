Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD

''' <summary>
''' Entity of FRMMGVQTA (240), the bulk change of particular article fields: on the articles that
''' the article zoom picked (strWhereFiar, a where clause on artico; bSeleziona once there is one),
''' either the quantity/price multiplier ar_perqta (the prices of the article's movements, orders,
''' lists and price lists follow it) or the management flags by commission, lot, serial number and
''' location (from one value to another: articles already used in documents, orders, lists or
''' progressives are left as they are and listed in the log BSMGVQTA.log, whose message count
''' comes back in nLogCount). The work is CLDMGVQTA.Elabora's, in one transaction.
''' </summary>
Public Class CLEMGVQTA
  Inherits CLE__BASN

  Public oCldVqta As CLDMGVQTA
  Public strWhereFiar As String = ""
  Public bSeleziona As Boolean = False
  Public bElabInCorso As Boolean = False
  Public nLogCount As Integer = 0

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDMGVQTA"
    If Not MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort) Then Return False
    oCldVqta = CType(ocldBase, CLDMGVQTA)
    strDittaCorrente = oApp.Ditta
    Return True
  End Function

  ''' <summary>
  ''' Changes, on the selected articles of strDitta, the fields whose option is set (bAr_perqta with
  ''' its new multiplier dAr_perqta; the flags from their Ini value to their Fin value). False, with
  ''' the reason raised as an event, when no article is selected, the multiplier isn't above zero
  ''' or a flag would go to the value it has; nLogCount the messages written in the log (its title and the
  ''' articles left out), which the window reads as the run ended well.
  ''' </summary>
  Public Overridable Function Elabora(ByVal strDitta As String, ByVal bAr_perqta As Boolean, ByVal dAr_perqta As Decimal,
                                      ByVal bAr_gescomm As Boolean, ByVal strAr_gescommIni As String, ByVal strAr_gescommFin As String,
                                      ByVal bAr_geslotti As Boolean, ByVal strAr_geslottiIni As String, ByVal strAr_geslottiFin As String,
                                      ByVal bAr_gestmatr As Boolean, ByVal strAr_gestmatrIni As String, ByVal strAr_gestmatrFin As String,
                                      ByVal bAr_gesubic As Boolean, ByVal strAr_gesubicIni As String, ByVal strAr_gesubicFin As String,
                                      ByRef nLogCountOut As Integer) As Boolean
    Dim strLog As String = ""
    Try
      nLogCount = 0
      nLogCountOut = 0
      If Not bSeleziona OrElse strWhereFiar.Trim = "" Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 134024000000000001, "Non sono stati selezionati gli articoli da elaborare.")))
        Return False
      End If
      If Not (bAr_perqta Or bAr_gescomm Or bAr_geslotti Or bAr_gestmatr Or bAr_gesubic) Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 134024000000000002, "Nessun campo da modificare selezionato.")))
        Return False
      End If
      If bAr_perqta AndAlso dAr_perqta <= 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 134024000000000003, "Il moltiplicatore quantità/prezzo deve essere maggiore di zero.")))
        Return False
      End If
      If (bAr_gescomm AndAlso NTSCStr(strAr_gescommIni) = NTSCStr(strAr_gescommFin)) OrElse
         (bAr_geslotti AndAlso NTSCStr(strAr_geslottiIni) = NTSCStr(strAr_geslottiFin)) OrElse
         (bAr_gestmatr AndAlso NTSCStr(strAr_gestmatrIni) = NTSCStr(strAr_gestmatrFin)) OrElse
         (bAr_gesubic AndAlso NTSCStr(strAr_gesubicIni) = NTSCStr(strAr_gesubicFin)) Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 134024000000000004, "Il valore da sostituire è uguale al nuovo valore: elaborazione non possibile.")))
        Return False
      End If

      bElabInCorso = True
      If Not oCldVqta.Elabora(strDitta, strWhereFiar, bAr_perqta, dAr_perqta,
                              bAr_gescomm, NTSCStr(strAr_gescommIni), NTSCStr(strAr_gescommFin),
                              bAr_geslotti, NTSCStr(strAr_geslottiIni), NTSCStr(strAr_geslottiFin),
                              bAr_gestmatr, NTSCStr(strAr_gestmatrIni), NTSCStr(strAr_gestmatrFin),
                              bAr_gesubic, NTSCStr(strAr_gesubicIni), NTSCStr(strAr_gesubicFin), strLog) Then Return False

      ' The run's title, then the articles left out, one message each (its first line " . Articolo ..." and the
      ' uses under it).
      ' The log FRMMGVQTA opens: BSMGVQTA.log in the program's folder (LogStart's would carry the operator's name).
      LogFileName = IO.Path.Combine(oApp.Dir, "BSMGVQTA.log")
      IO.File.WriteAllText(LogFileName, "")
      nCountLog = 0
      LogWrite(oApp.Tr(Me, 134024000000000005, "VARIAZIONE CAMPI PARTICOLARI ARTICOLI"), True)
      For Each strRiga As String In strLog.Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        LogWrite(strRiga, strRiga.StartsWith(" . "))
      Next
      nLogCount = nCountLog
      nLogCountOut = nLogCount
      Return True
    Catch Err As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
      End If
    Finally
      bElabInCorso = False
    End Try
  End Function
End Class
