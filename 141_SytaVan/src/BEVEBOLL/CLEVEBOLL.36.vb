' Reverses (storno) one warehouse document and checks order rows against proforma documents before
' a save. DocStornaImportExport opens a log, builds a document description from the record type,
' and rejects the document on type, company module, registry option and loaded-data checks. It
' then loads the document with ApriDoc into the shared dttET (header) and dttEC (body) tables and
' hands the actual reversal to oCldBoll.DocStornaImportExport. Every outcome is written to the log
' and, when bMsg is set, also raised as a remote event.
' TestPreSalvaTestmag_CheckRigheEvaseProforma reads the same dttET/dttEC tables, so it depends on
' the document already being loaded.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.IO
Imports System.Xml.Serialization

Partial Public Class CLEVEBOLL
  Inherits CLEMGDOCU


#Region "DocStornaImportExport"

  '------------------------------------------------------------------------
  Public Overridable Function DocStornaImportExport(ByVal strDitta As String, ByVal strTipoRk As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal bMsg As Boolean) As Boolean
    Dim sMsg As String
    Dim sTipoDoc As String = ""
    Dim sDataCalc As String
    Dim dttTmp As New DataTable
    Dim bGestCaricoMagProgramm As Boolean
    Dim bGestCadCalcAnteDb As Boolean
    Dim bGestPVR As Boolean
    Dim bDocumentoEmesso As Boolean
    Dim sBoolVeroMsg As String
    Dim sBoolFalsoMsg As String
    Dim sStrBoolMsg As String
    Dim dtDataInizioEsercizio As Date

    Try

      ' If LogStart fails the method returns False, but the Finally block still runs LogStop and
      ' the log-viewing prompt.
      If Not LogStart("DocStorna") Then Return False

      LogWrite("--> " & Now.ToShortDateString & " " & Now.ToShortTimeString & _
                       oApp.Tr(Me, 129381073609807094, " chiamata metodo DocStorna: operazione di storno documenti di magazzino"), False)

      ''BEGIN MSG TRADUCIBILE
      sBoolVeroMsg = oApp.Tr(Me, 129381074197226550 _
                                , "vero")
      sBoolFalsoMsg = oApp.Tr(Me, 129381074262221558 _
                                  , "falso")
      ' Translated "true"/"false" word, used only to print the bMsg flag in the parameter summary
      ' below.
      sStrBoolMsg = NTSCStr(IIf(bMsg, sBoolVeroMsg, sBoolFalsoMsg))
      ''END MSG TRADUCIBILE

      sMsg = oApp.Tr(Me, 129381073739630900,
                    "Lo storno è stato lanciato con i seguenti parametri:" & vbCrLf &
                    "     . Tipo record: '|" & strTipoRk & "|'" & vbCrLf &
                    "     . anno: |" & nAnno & vbCrLf &
                    "|     . serie: '|" & strSerie & "|'" & vbCrLf &
                    "     . numero: |" & lNumdoc & vbCrLf &
                    "|     . flag messaggi: |" & sStrBoolMsg & "|"
                   )
      LogWrite(sMsg, False)

      ' Maps the record type code to the description used in every later message; a code not
      ' listed leaves sTipoDoc empty, so the messages show a blank type name.
      Select Case strTipoRk
        Case "A" : sTipoDoc = oApp.Tr(Me, 129381074501578174, "Fattura immediata emessa")
        Case "B" : sTipoDoc = oApp.Tr(Me, 129381074913734018, "D.D.T. emesso")
        Case "C" : sTipoDoc = oApp.Tr(Me, 129381074923420774, "Corrispettivo emesso")
        Case "D" : sTipoDoc = oApp.Tr(Me, 129381074932638816, "Fattura differita emessa")
        Case "E" : sTipoDoc = oApp.Tr(Me, 129381074939513288, "Note di addebito emessa")
        Case "F" : sTipoDoc = oApp.Tr(Me, 129381074949356282, "Ricevuta fiscale emessa")
        Case "I" : sTipoDoc = oApp.Tr(Me, 129381074969042270, "Riemissione ricevuta fiscale")
        Case "J" : sTipoDoc = oApp.Tr(Me, 129381074959199276, "Nota di accredito ricevuta")
        Case "K" : sTipoDoc = oApp.Tr(Me, 129381074977635360, "Fattura differita ricevuta")
        Case "L" : sTipoDoc = oApp.Tr(Me, 129381074984353594, "Fattura immediata ricevuta")
        Case "M" : sTipoDoc = oApp.Tr(Me, 129381074992477970, "D.D.T. ricevuto")
        Case "N" : sTipoDoc = oApp.Tr(Me, 129381075000289870, "Nota di accredito emessa")
        Case "P" : sTipoDoc = oApp.Tr(Me, 129381075009195436, "Fattura/ricevuta fiscale differita")
        Case "S" : sTipoDoc = oApp.Tr(Me, 129381075016069908, "Fattura/ricevuta fiscale emessa")
        Case "T" : sTipoDoc = oApp.Tr(Me, 129381075022944380, "Carico da produzione")
        Case "U" : sTipoDoc = oApp.Tr(Me, 129381075029662614, "Scarico a produzione")
        Case "W" : sTipoDoc = oApp.Tr(Me, 129381075037630752, "Nota di prelievo")
        Case ")" : sTipoDoc = oApp.Tr(Me, 133159184790208161, "Nota di arrivo")
        Case "Z" : sTipoDoc = oApp.Tr(Me, 129381075044973938, "Bolla di movimentazione interna")
      End Select

      sMsg = ""

      ' Types "T" and "U" are rejected before any database access or company option is read.
      If strTipoRk = "T" Then
        sMsg = oApp.Tr(Me, 129381076029907490, "Il documento è di tipo '|" & sTipoDoc & "|' quindi non stornabile." & vbCrLf _
                                              & "    Elaborazione non effettuata.")
        LogWrite(sMsg, True)
        If bMsg Then ThrowRemoteEvent(New NTSEventArgs("", sMsg))
        Return False
      End If

      If strTipoRk = "U" Then
        sMsg = oApp.Tr(Me, 129381077144679890, "Il documento è di tipo '|" & sTipoDoc & "|' quindi non stornabile." & vbCrLf _
                                              & "    Elaborazione non effettuata.")
        LogWrite(sMsg, True)
        If bMsg Then ThrowRemoteEvent(New NTSEventArgs("", sMsg))
        Return False
      End If

      ' Module flags are single bits of the company module masks: 131072 is 2^17, 4 is 2^2,
      ' 33554432 is 2^25. bModRSM is a class field set here, not a local.
      bGestCaricoMagProgramm = CBool(ModuliDittaDitt(strDittaCorrente) And 131072)
      bGestCadCalcAnteDb = CBool(ModuliExtDittaDitt(strDittaCorrente) And 4)
      bModRSM = CBool(ModuliDittaDitt(strDittaCorrente) And 33554432)

      ' The registry default is "0", so a missing GestPVR setting leaves the option off and the
      ' reversal allowed.
      bGestPVR = CBool(CType(oCldBoll, CLD__BASE).GetSettingBus("OPZIONI", ".", ".", "GestPVR", "0", strTipoRk, "0"))


      'Determina la data di inizio esercizio
      If Not oCldBoll.DataInizioEsercizio(strDitta, dttTmp) Then Return False
      ' Reads the first row without checking the count; an empty result raises an exception, which
      ' the Catch reports, and the function then returns False.
      dtDataInizioEsercizio = NTSCDate(dttTmp.Rows(0)("tb_dtineser"))

      'La data di inizio esercizio va decrementata di uno
      dtDataInizioEsercizio = dtDataInizioEsercizio.AddDays(-1)

      ' The day before the fiscal year start, for example day 1 of a month becomes the last day of
      ' the previous month, passed as a short date string in the current culture to the data-layer
      ' reversal.
      sDataCalc = dtDataInizioEsercizio.ToShortDateString

      ' The project-management check runs only when the bit-17 module flag is set; dttTmp is
      ' reused, and only the Records column of its first row is read after CheckPM.
      If bGestCaricoMagProgramm Then

        'Cerca nella tabella di database se esistono delle righe dove sono indicate
        'attività del project management
        oCldBoll.CheckPM(strDittaCorrente, strTipoRk, nAnno, strSerie, lNumdoc, dttTmp)

        'Se il conta record è valorizzato allora esistono delle righe
        If NTSCInt(dttTmp.Rows(0)("Records")) <> 0 Then

          'BEGIN TRADUCIBILE
          sMsg = oApp.Tr(Me, 129381089331714163 _
                       , "Questo documento di tipo '|" & sTipoDoc & "|'" & vbCrLf _
                                   & "    movimenta attività del Project Management" & vbCrLf _
                                   & "    pertanto non è possibile effettuare lo storno.")
          'END TRADUCIBILE

          LogWrite(sMsg, True)
          If bMsg Then ThrowRemoteEvent(New NTSEventArgs("", sMsg))
          Return False

        End If

      End If

      Select Case strTipoRk
        Case "A", "B", "C", "D", "E", "F", "I", "N", "S", "W", "Z"
          bDocumentoEmesso = True
        Case Else
          bDocumentoEmesso = False
      End Select

      ' GestPVR blocks the reversal for every record type, and this check comes only after the
      ' project-management check.
      If bGestPVR Then
        'Se e' impostata l'opzione GestPVR non permetto lo storno documento particolare
        sMsg = oApp.Tr(Me, 129381092887850363 _
                     , "E' stata indicata l'opzione globale di registro 'GestPVR'." & vbCrLf _
                                 & "    Non è possibile effettuare il ricalcolo del documento di tipo '|" & sTipoDoc & "|'" & vbCrLf _
                                 & "    anno: |" & nAnno & "|, numero: |" & NTSCStr(IIf(strSerie <> " ", strSerie & "/", "")) & "" & lNumdoc & "|.")
        LogWrite(sMsg, True)
        If bMsg Then ThrowRemoteEvent(New NTSEventArgs("", sMsg))
        Return False
      End If

      ' ApriDoc fills dsShared, and the dttET and dttEC checks below read its result; a False from
      ' ApriDoc returns without any message of its own here.
      If Not ApriDoc(strDittaCorrente, False, strTipoRk, nAnno, strSerie, lNumdoc, dsShared) Then
        Return False
      End If


      ' No header row means the requested year, series and number were not found.
      If dttET.Rows.Count = 0 Then
        sMsg = oApp.Tr(Me, 129381100492607003 _
                     , "Documento di tipo '|" & sTipoDoc & "|'" & vbCrLf _
                                 & "    anno: |" & nAnno & "|, numero: |" & NTSCStr(IIf(strSerie <> " ", strSerie & "/", "")) & lNumdoc & "| inesistente." & vbCrLf _
                                 & "    Elaborazione non effettuata.")
        LogWrite(sMsg, True)
        If bMsg Then ThrowRemoteEvent(New NTSEventArgs("", sMsg))
        Return False
      End If

      ' A header with no body rows has nothing to reverse, so it is refused.
      If dttEC.Rows.Count = 0 Then
        sMsg = oApp.Tr(Me, 129381105354482668 _
                     , "Questo documento di tipo '|" & sTipoDoc & "|'" & vbCrLf _
                                 & "    non possiede righe nel corpo." & vbCrLf _
                                 & "    Elaborazione non effettuata.")
        LogWrite(sMsg, True)
        If bMsg Then ThrowRemoteEvent(New NTSEventArgs("", sMsg))
        Return False
      End If

      ' Received invoices ("L") and credit notes ("J") with et_flscdb = "S" are refused; unlike
      ' the other messages, this text is not passed through oApp.Tr.
      If (strTipoRk = "L" Or strTipoRk = "J") And NTSCStr(dttET.Rows(0)("et_flscdb")) = "S" Then
        sMsg = "Questo documento ricevuto di tipo '|" & sTipoDoc & "'" & vbCrLf _
              & "    anno: " & nAnno & ", numero: " & NTSCStr(IIf(strSerie <> " ", strSerie & "/", "")) & "" & lNumdoc & vbCrLf _
              & "    possiede il flag 'Sblocca castelletti' abilitato." & vbCrLf _
              & "    Elaborazione non effettuata."
        LogWrite(sMsg, True)
        If bMsg Then ThrowRemoteEvent(New NTSEventArgs("", sMsg))
        Return False
      End If

      'Test sul tipo bolla
      If Not (NTSCInt(dttET.Rows(0)("et_tipobf")) >= 1 And NTSCInt(dttET.Rows(0)("et_tipobf")) <= 9999) Then
        sMsg = oApp.Tr(Me, 129381102489886838 _
                     , "Il documento di tipo '|" & sTipoDoc & "|'" & vbCrLf _
                                 & "    anno: |" & nAnno & "|, numero: |" & NTSCStr(IIf(strSerie <> " ", strSerie & "/", "")) & lNumdoc & vbCrLf _
                                 & "|    possiede un tipo bolla/fattura non valido." & vbCrLf _
                                 & "    Elaborazione non effettuata.")
        LogWrite(sMsg, True)
        If bMsg Then ThrowRemoteEvent(New NTSEventArgs("", sMsg))
        Return False
      End If

      ' The real reversal is done by the data layer; on failure, the message shown and logged is
      ' whatever sMsg holds after that call.
      If Not oCldBoll.DocStornaImportExport(strDittaCorrente _
                                            , bGestCadCalcAnteDb _
                                            , sDataCalc _
                                            , strTipoRk _
                                            , nAnno _
                                            , strSerie _
                                            , lNumdoc _
                                            , sMsg) _
                                 Then

        If bMsg Then ThrowRemoteEvent(New NTSEventArgs("", sMsg))
        Me.LogWrite(sMsg, False)
        Return False

      End If

      ' The success message is built without translation and is logged with the same False flag as
      ' the parameter summary.
      sMsg = "Storno documento di tipo '" & sTipoDoc & "'" & vbCrLf &
             "    anno: " & nAnno & ", numero: " & NTSCStr(IIf(strSerie <> " ", strSerie & "/", "")) & "" & lNumdoc & vbCrLf &
             "    effettuato regolarmente."
      If bMsg Then ThrowRemoteEvent(New NTSEventArgs("", sMsg))
      Me.LogWrite(sMsg, False)

      Return True

    Catch ex As Exception

      ' After GestErr the function falls through without a Return, so it yields the Boolean
      ' default False.
      GestErr(ex, Me, "")

    Finally

      ' Finally runs on every exit, including each early Return above, so the log is always closed
      ' once.
      LogStop()

      ' The user is asked only when log messages were counted and bMsg is set; a "YES" reply
      ' raises CALL_PROCESSSTART with the log file path.
      If nCountLog > 0 Then
        If bMsg Then
          sMsg = oApp.Tr(Me, 129381095913691033, _
                         "Esistono dei messaggi nel file di log dello storno documenti." & vbCrLf & _
                         "Visualizzare il file?")
          Dim mymsg As New NTSEventArgs("MSG_YESNO", sMsg)
          ThrowRemoteEvent(mymsg)
          If mymsg.RetValue = "YES" Then ThrowRemoteEvent(New NTSEventArgs("CALL_PROCESSSTART", LogFileName))
        End If
      End If

    End Try

  End Function

#End Region


#Region "TestPreSalvaTestmag_CheckRigheEvaseProforma"
  ''' <summary>Esegue il controllo delle quantità inserite nelle righe degli ordini già presenti in documenti proforma</summary>
  ''' <returns>Risposta del Controllo True/False</returns>
  Public Overridable Function TestPreSalvaTestmag_CheckRigheEvaseProforma() As Boolean

    Dim lRes As Boolean
    Dim sMsg As String = ""
    Dim drwRes As DataRow() = Nothing

    Try

      ' No check is needed, and True is returned, unless the document is issued, its et_proforma
      ' is not "N" and at least one body row has a non-zero ec_oranno, meaning the row is tied to
      ' an order. For example, et_proforma = "N" always returns True here.
      If Not (bDocEmesso AndAlso
              NTSCStr(dttET.Rows(0)("et_proforma")) <> "N") _
         OrElse dttEC.Select("ec_oranno <> 0").Length = 0 Then
        Return True
      End If

      'Controllo se la quantità nelle righe supera l'impegno considerando eventuali documenti di tipo PROFORMA
      If oCldBoll.CheckEsist_RigheEvaseProforma(strDittaCorrente, dttEC, drwRes) _
      AndAlso drwRes.Length > 0 Then

        ' Only the first offending row is reported, with its row number and year/series/number.
        ThrowRemoteEvent(New NTSEventArgs("",
                           oApp.Tr(Me,
                                   310631255784459802,
                                   "Attenzione!" & vbCrLf &
                                   "Nel corpo del documento sono state trovate righe d'ordine già presenti in altri documenti 'PROFORMA'" & vbCrLf &
                                   "e la quantità inserita nelle fatture proforma, compreso il documento corrente, supera la quantità dell'impegno" & vbCrLf &
                                   "La prima riga trovata è la N°|" & NTSCStr(drwRes(0)("ec_riga")) &
                                   "| nel documento " & NTSCStr(drwRes(0)("ec_anno")) & "/ " & NTSCStr(drwRes(0)("ec_serie")) & "/ " & NTSCStr(drwRes(0)("ec_numdoc")) & ".")))

        ' False here tells the caller the save must not proceed, after the warning has been
        ' raised.
        Return False

      End If

      lRes = True

    Catch ex As Exception

      GestErr(ex, Me, "")
      ' An exception also yields False, so an error during the check blocks the save instead of
      ' letting it through.
      lRes = False

    End Try

    Return lRes

  End Function
#End Region


End Class
