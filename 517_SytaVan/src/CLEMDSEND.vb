Option Strict Off
Option Explicit On

''' <summary>
''' The sending of warehouse documents to the automated warehouse (BEMDSEND), on CLDMDSEND: the
''' sales documents hand it a saved document (InviaDocumenti, by ranges) or a deleted one
''' (Cancella). A document goes to the automated warehouse's queue (mgaexp) with its lines of the
''' articles it handles, and is marked as sent (tm_mgastato T); one whose transfer is complete (C)
''' can't be cancelled.
''' </summary>
Public Class CLEMDSEND
  Inherits CLE__BASN

  Public oCldMdSend As CLDMDSEND

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String,
                                 ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDMDSEND"
    If Not MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort) Then Return False
    oCldMdSend = CType(ocldBase, CLDMDSEND)
    If strDittaCorrente = "" Then strDittaCorrente = App.Ditta
    Return True
  End Function

  ''' <summary>Init as the callers make it: the application, the script engine and the common entity.</summary>
  Public Overloads Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, Optional ByVal strTabella As String = "") As Boolean
    Return Init(App, oScriptEngine, oCleLbmenu, strTabella, False, "", "")
  End Function

  Private Function Errore(ByVal ex As Exception) As Boolean
    If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
    Return False
  End Function

  ''' <summary>
  ''' Sends to the automated warehouse the documents of type strTipork, year nAnno, series strSerie
  ''' in the ranges of account, date and number given whose transfer isn't complete and that have
  ''' lines of articles it handles. Unless bSilent, says how many were sent (or that none was).
  ''' oParam is not used.
  ''' </summary>
  Public Overridable Function InviaDocumenti(ByVal strTipork As String, ByVal nAnno As Integer, ByVal lContoDa As Integer, ByVal lContoA As Integer,
                                             ByVal dtDa As Date, ByVal dtA As Date, ByVal strSerie As String, ByVal lNumDa As Integer, ByVal lNumA As Integer,
                                             ByVal bSilent As Boolean, ByVal oParam As Object) As Boolean
    Try
      Dim nInviati As Integer = 0
      For Each dtrT As DataRow In oCldMdSend.GetDocumentiDaInviare(strDittaCorrente, strTipork, nAnno, lContoDa, lContoA, dtDa, dtA, strSerie, lNumDa, lNumA).Rows
        Dim lNumdoc As Integer = NTSCInt(dtrT("tm_numdoc"))
        Dim dttRighe As DataTable = oCldMdSend.GetRigheDaInviare(strDittaCorrente, strTipork, nAnno, strSerie, lNumdoc)
        If dttRighe.Rows.Count = 0 Then Continue For
        oCldMdSend.Accoda(strDittaCorrente, "IN", strTipork, nAnno, strSerie, lNumdoc, NTSCInt(dtrT("tm_conto")), NTSCDate(dtrT("tm_datdoc")), dttRighe, "T")
        nInviati += 1
      Next
      If Not bSilent Then
        ThrowRemoteEvent(New NTSEventArgs("", If(nInviati = 0, oApp.Tr(Me, 134017000000000001, "Nessun documento da inviare al magazzino automatico."),
                                                oApp.Tr(Me, 134017000000000002, "Documenti inviati al magazzino automatico: |" & nInviati & "|."))))
      End If
      Return True
    Catch ex As Exception
      Return Errore(ex)
    End Try
  End Function

  ''' <summary>
  ''' Cancels at the automated warehouse a document sent to it (its state is cleared); one not sent
  ''' needs nothing. False, with a message, when its transfer is already complete.
  ''' </summary>
  Public Overridable Function Cancella(ByVal oDoc As NTSDoc) As Boolean
    Try
      Dim strStato As String = oCldMdSend.GetStato(oDoc.strDitta, oDoc.strTipoRk, oDoc.lAnno, oDoc.strSerie, oDoc.lNumero)
      If strStato = "" Then Return True
      If strStato = "C" Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 134017000000000003, "Il documento |" & oDoc.strTipoRk & " " & oDoc.lAnno & "/" & oDoc.strSerie & "/" & oDoc.lNumero &
                                                                              "| è già stato trasferito dal magazzino automatico: non è possibile annullarlo.")))
        Return False
      End If
      Return oCldMdSend.Accoda(oDoc.strDitta, "DE", oDoc.strTipoRk, oDoc.lAnno, oDoc.strSerie, oDoc.lNumero, 0, Now.Date, Nothing, " ")
    Catch ex As Exception
      Return Errore(ex)
    End Try
  End Function
End Class
