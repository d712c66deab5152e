Partial Public Class CLEVEBOLL


    Inherits CLEMGDOCU


#Region "Dichiarazione variabili di modulo"

#End Region

#Region "Implementazione metodi"

  ''' <summary>
  ''' Fulfils one order line through ImportaOrdini using the caller's quantity. Returns False when
  ''' the read fails or an exception is raised and reported through GestErr.
  ''' </summary>
  Public Overridable Function EvadiRigaOrdineDkkons(ByVal strRipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer, ByVal lRiga As Integer, ByVal dQtaDaEva As Decimal) As Boolean

    Dim strErrore As String = ""
    Dim dttRigOrd As New DataTable

    Try

      If oCldBoll.GetRigaOrdineDaEvadereLikeHLMO(strDittaCorrente, strRipork, nAnno, strSerie, lNumord, lRiga, dttRigOrd) = False Then
        Return False
      End If

      ' No matching row counts as success and nothing is imported.
      If dttRigOrd.Rows.Count = 0 Then
        Return True
      End If

      ' Only the first row receives dQtaDaEva before the import.
      dttRigOrd.Rows(0)("xx_quadaeva") = dQtaDaEva

      Me.ImportaOrdini("R", dttRigOrd)

      Return True

    Catch ex As Exception

      CLN__STD.GestErr(ex, Me, "")

    Finally
      dttRigOrd.Clear()

    End Try

  End Function
  ''' <summary>
  ''' Validates the task balance fields held on this object against the settling flag strFSalcon.
  ''' Checks run in order and stop at the first failure, which raises one message and returns False.
  ''' An exception also yields False.
  ''' </summary>
  Public Overridable Function CheckCongruenzaDati(ByVal lCommessa As Integer, ByVal lTaskid As Integer, ByVal dmmvalore As Decimal) As Boolean

    Dim strMessage As String = ""
    Dim strMessdett As String = ""

    Try

      ' The dBasecost <> 0 condition keeps tasks without a base cost out of this zero-remaining
      ' check and the later ones that test it.
      If dFCostorim = 0 And dBasecost <> 0 And strFSalcon = "C" Then
        'sul TASK è saldato il costo ma si vuole portare a zero la cifra rimanente! MESSAGGIO Esclamativo
        strMessage = oApp.Tr(Me, 129442457584531250, "Sul Task |" & lTaskid & "| non è coerente un valore rimanente di zero con una evasione task in conto." & vbCrLf & _
                             " Correggere.")
        MyBase.ThrowRemoteEvent(New NTSEventArgs("", strMessage))

        Return False

      End If

      If dFCostorim <> 0 And (strFSalcon = "S" Or strFSalcon = "V") Then
        'sul TASK è saldato il costo o valore ma si vuole lasciare il rimanente dell'importo diverso da zero! MESSAGGIO Esclamativo
        strMessage = oApp.Tr(Me, 129442457597167969, "Sul Task |" & lTaskid & "| non è coerente un valore rimanente diverso da zero con una evasione task a saldo per valori." & vbCrLf & _
                             " Correggere.")
        MyBase.ThrowRemoteEvent(New NTSEventArgs("", strMessage))

        Return False

      End If

      'SE SUL TASK NON C'è NULLA RITORNO 0, SUL CONSUNTIVO SE NON E'OBBLIGATORIO SU COMMESSA RITORNO 0 
      'SE è OBBLIGATORIO RITORNO L'ERRORE IN USCITA
      If dFQtarim <> 0 And (strFSalcon = "S" Or (strFSalcon = "Q" And oCldBoll.LegGestCostPadreDao(strDittaCorrente, lCommessa, lTaskid) = "2")) Then
        'sul TASK è saldata la qta ma si vuole lasciare la qta rimanente diversa da zero! MESSAGGIO Esclamativo
        strMessage = oApp.Tr(Me, 129442457616523437, "Sul Task |" & lTaskid & "| non è coerente una qta rimanente diversa da " & _
                             " zero con una evasione task a saldo per quantità." & vbCrLf & _
                              " Correggere.")
        MyBase.ThrowRemoteEvent(New NTSEventArgs("", strMessage))

        Return False

      End If

      ' Among the flags, only V may keep a remaining quantity while the remaining cost is zero.
      If dFCostorim = 0 And dBasecost <> 0 And dFQtarim <> 0 And strFSalcon <> "V" Then
        'sul TASK il valore rimanente è zero ma la qta rimanente è diversa da zero! MESSAGGIO Esclamativo
        strMessage = oApp.Tr(Me, 129442457642041016, "Sul Task |" & lTaskid & "| non è coerente un valore rimanente di zero con una qta rimanente diversa da zero." & vbCrLf & _
                             " Correggere.")
        MyBase.ThrowRemoteEvent(New NTSEventArgs("", strMessage))

        Return False

      End If

      'Se sul TASK è saldato a quantità o valore ma la preventivazione è di gruppo per budget ma non è figlio di uno padre di gruppo
      'allora devo considerare la cosa come una incongruenza che và sistemata MESSAGGIO Esclamativo
      If (strFSalcon = "Q" Or strFSalcon = "V") And strFPrevgrup = "N" Then
        'sul TASK è saldato a quantità o valore ma la preventivazione è di gruppo!
        strMessage = oApp.Tr(Me, 129442457657968750, "Sul Task |" & lTaskid & "| non è coerente un valore SaldoQuantità (Q) o SaldoBudget (B) su flag saldo task" & _
                                                     " su task non Figlio di task preventivazione di gruppo! " & vbCrLf & _
                             " Correggere.")
        MyBase.ThrowRemoteEvent(New NTSEventArgs("", strMessage))

        Return False

      End If


      'CONTROLLO KO:  SE è SALDATO A QUANTITA' MA VUOI RIMETTERE COMUNQUE IL COSTO SU RIMANENTE
      If (strFSalcon = "Q" And dFCostorim = 0 And dBasecost <> 0) Or
         (strFSalcon = "V" And dFQtarim = 0 And strFGestcost = "3") Then

        'Rif.Q o V E rimanente costo diverso da zero E gestione del controllo sul movimento è a valore totale di task (boletta,rimanente,totale)
        'sul TASK è saldato a quantità o valore nonostante il rimanente Costo sia diverso da zero, ma il controllo è su tutto IL TASK non sul singolo movimento!
        strMessage = oApp.Tr(Me, 129442457678359375, "Sul Task |" & lTaskid & "| non è coerente un valore SaldoQuantità (Q) o SaldoBudget (B) con i campi importo rimanente o qta rimanente = 0 ! " & vbCrLf & _
                             " Correggere.")
        MyBase.ThrowRemoteEvent(New NTSEventArgs("", strMessage))

        Return False

      End If

      If strFSalcon = "V" And strFGestcost = "2" Then
        'sul TASK è saldato a valore nonostante il task è stato gestito a solo costo e riguarda gestione Contrattualistica, non si riesce a 
        'vedere sui budget il dato chiuso per tempo
        strMessage = oApp.Tr(Me, 129442457692041016, "Sul Task |" & lTaskid & "| non è coerente un valore SaldoBudget (B) con task gestito a solo costo ! " & vbCrLf & _
                             " Correggere.")
        MyBase.ThrowRemoteEvent(New NTSEventArgs("", strMessage))

        Return False

      End If

      'Controllo che il costo rimanente teorico sia non negativo!
      If dFCostorim < 0 Then
        'Sulla bolletta dalla quale stai richiamando il ricalcolo di Nte risulta un dato non congruente, il costo rimanente non può essere inferiore a zero.
        strMessage = oApp.Tr(Me, 129442457715800781, "Sul Task |" & lTaskid & "| non è ammesso un valore rimanente minore di zero ." & vbCrLf & _
                             " Correggere.")
        MyBase.ThrowRemoteEvent(New NTSEventArgs("", strMessage))

        Return False

      End If

      'SUL PNTE IN VARIAZIONE NON DEVO AGGIUNGERE AL CONTROLLO IL COSTO REALE MA SOLO IL DELTA DEL NTE*
      If bPMControllaBaseCostMG = True Then

        ' The amount checked is the change of the new value against dFValdisda, with both sides
        ' rounded to the decimals given by TrovaNdec(0). For example, dmmvalore 100 and dFValdisda
        ' 80 give 20, which is blocked when dFCostores is 10 and allowed when it is exactly 20.
        If CLN__STD.ArrDbl(dmmvalore - dFValdisda, oCldBoll.TrovaNdec(0)) > CLN__STD.ArrDbl(dFCostores, oCldBoll.TrovaNdec(0)) Then
          'Superamento costo su budget! Errore bloccante
          strMessage = oApp.Tr(Me, 129442457731640625, "Sul Task |" & lTaskid & "| superamento costo a budget: impossibile salvare" & vbCrLf &
                             " Correggere.")
          MyBase.ThrowRemoteEvent(New NTSEventArgs("", strMessage))

          Return False

        End If

      End If

      'Issue 20120205: 
      'SE IL TASK E' SALDATO A COSTO FACENTE CAPO AD UN BUDGET PADRE PER IL COSTO IL SALDO DEL BUDGET 
      'DI COSTO PRENDE IN CONSIDERAZIONE LO STATO SALCON DI TUTTI I TASK FACENTI CAPO A QUESTO BUDGET.
      'SI IMPEDISCE L'INSERIMENTO DELL'EVADITO SE NON CI SONO TUTTI I TASK SALDATI PER IL COSTO
      If Me.strFPrevgrup = "F" And Me.strFSalcon = "S" Then

        ' Only a task flagged F for grouped budgeting and settled with S checks its siblings.
        ' strMessdett receives the detail that is appended to the message.
        Dim iRetSalcon As Boolean = oCldBoll.ControllaSalconFratelliDao(strDittaCorrente, "TTPROESEC", lIIttproesebappo, "TTTASKS", lIItttasks, lCommessa, lTaskid, False, strMessdett, Nothing)

        If iRetSalcon = False Then

          strMessage = oApp.Tr(Me, 129442457754765625, "Ci sono altri task facenti capo allo stesso budget di costo che non sono chiusi ! ") & _
                          strMessdett

          MyBase.ThrowRemoteEvent(New NTSEventArgs("", strMessage))

          Return False

        End If

      End If


      Return True

    Catch ex As Exception

      CLN__STD.GestErr(ex, Me, "")
      Exit Function

    End Try

  End Function
  ''' <summary>
  ''' Decides from strCallPnfa whether the payment module is called. S calls it for every document,
  ''' A only for emitted documents, and P only for non-emitted ones. Needs the header row in dttET,
  ''' and an exception yields False.
  ''' </summary>
  Public Overridable Function ChiamaPnfa() As Boolean

    Try

      If IsDocumentoEmesso(CLN__STD.NTSCStr(dttET.Rows(0)("et_tipork")), False) And "SA".Contains(strCallPnfa) Then
        Return True
      ElseIf Not IsDocumentoEmesso(CLN__STD.NTSCStr(dttET.Rows(0)("et_tipork")), False) And "SP".Contains(strCallPnfa) Then
        Return True
      Else
        Return False
      End If

    Catch ex As Exception

      CLN__STD.GestErr(ex, Me, "")
      Exit Function

    End Try

  End Function
  ''' <summary>
  ''' Returns the header warehouse code when an emitted document uses a client-supplied-material
  ''' warehouse (tb_flclavo C or X) with a causal of type E. Returns 0 in every other case,
  ''' including a missing warehouse, a missing causal or an exception, so callers cannot tell an
  ''' error from a plain no.
  ''' </summary>
  Public Overridable Function CheckScaricoCLavAttivo() As Integer

    Dim dttTabcaum As New DataTable
    Dim drTabmaga() As DataRow = Nothing

    Try

      ' Controllo sul chiave attivo articoli forniti dal cliente
      ' Controllo se la causale previsita per il tipo documente prevede scarico o carico     
      ' documento EMESSO E tipo documento NEGLI ACQUISTI E VENDITE (NO DA,DO,SC,CP)
      ' documento NON EMESSO NON CHIAVE ATTIVO ON LINE
      CheckScaricoCLavAttivo = 0
      If bDocEmesso = False Then
        'Il documento non è emesso non è uno scarico chiare attivo online
        CheckScaricoCLavAttivo = 0
        Exit Function
      End If

      drTabmaga = dsTabmaga.Tables("TABMAGA").Select("tb_codmaga = " + CLN__STD.NTSCInt(dttET.Rows(0)("et_magaz")).ToString)
      If drTabmaga.Length = 0 Then
        'Il magazzino non è stato trovato
        CheckScaricoCLavAttivo = 0
        Exit Function
      End If

      'Il magazzino deve essere gestito come conto lavoro attivo
      If drTabmaga(0)("tb_flclavo").ToString <> "C" _
      And drTabmaga(0)("tb_flclavo").ToString <> "X" Then
        CheckScaricoCLavAttivo = 0
        Exit Function
      End If

      oCldBoll.ValCodiceDb(CLN__STD.NTSCInt(dttET.Rows(0)("et_causale")).ToString, _
                                                         strDittaCorrente, "TABCAUM", "N", "", dttTabcaum, "", "", "")

      If dttTabcaum.Rows.Count = 0 Then
        'Non ci sono causali valide
        CheckScaricoCLavAttivo = 0
        Exit Function
      End If
      If dttTabcaum.Rows(0)("tb_tipcaum").ToString <> "E" Then
        'La causale non è di tipo E
        CheckScaricoCLavAttivo = 0
        Exit Function
      End If

      CheckScaricoCLavAttivo = CLN__STD.NTSCInt(dttET.Rows(0)("et_magaz"))
      Exit Function

    Catch ex As Exception

      CLN__STD.GestErr(ex, Me, "")
      CheckScaricoCLavAttivo = 0
      Exit Function

    Finally

      dttTabcaum.Clear()

    End Try

  End Function
  ''' <summary>
  ''' Sets ec_ktriga on kit parent rows from matching component rows, first for
  ''' production-commitment links and then for order links. Works on dttECIMP for U and H and on
  ''' dttEC otherwise, and returns False only on exception.
  ''' </summary>
  Public Overridable Function AggRifKit(ByVal strTipork As String) As Boolean

    Dim drRigheKitMogg() As DataRow = Nothing
    Dim drRigheKitMovimpegnold() As DataRow = Nothing
    Dim i As Integer = 0
    Dim dttDaElaborare As DataTable = Nothing
    Dim lSaveRigaEC As Integer = 0

    '26/05/2014: CONTEMPLARE KIT PER MAGAZZINI
    Try

      'Vado a memorizzare i riferimenti dei movimenti padre kit per tutti i movimenti figlio
      If "UH".Contains(strTipork) Then
        dttDaElaborare = dttECIMP
      Else
        dttDaElaborare = dttEC
      End If

      'Righe padre kit collegate a impegni di produzione
      drRigheKitMogg = dttDaElaborare.Select("(ec_flkit = 'T' OR ec_flkit = 'B') AND ec_npnum > 0")

      ' The lookup fills lSaveRigaEC, which then takes the place of the source row number when
      ' matching components.
      For i = 0 To drRigheKitMogg.Length - 1

        If oCldBoll.GetRigaMovprbPadreKit(strDittaCorrente, _
                               CLN__STD.NTSCStr(drRigheKitMogg(i)("ec_nptipo")), CLN__STD.NTSCInt(drRigheKitMogg(i)("ec_npanno")), _
                               CLN__STD.NTSCStr(drRigheKitMogg(i)("ec_npserie")), CLN__STD.NTSCInt(drRigheKitMogg(i)("ec_npnum")), _
                               CLN__STD.NTSCInt(drRigheKitMogg(i)("ec_npriga")), lSaveRigaEC) Then

          'Recupero il movimento padre kit e indico la riga che ho trovato nel ec_ktriga di tutti i movimenti figlio del padre.
          drRigheKitMovimpegnold = dttDaElaborare.Select( _
          String.Format("(ec_flkit = 'A' OR ec_flkit = 'S') " + vbCrLf + _
                        "                                       AND ec_nptipo = {0}" + vbCrLf + _
                        "                                       AND ec_npanno = {1}" + vbCrLf + _
                        "                                       AND ec_npserie = {2}                                       " + vbCrLf + _
                        "                                       AND ec_npnum = {3}" + vbCrLf + _
                        "                                       AND ec_npriga = {4}", _
                        CLN__STD.CStrSQL(drRigheKitMogg(i)("ec_nptipo")), CLN__STD.NTSCInt(drRigheKitMogg(i)("ec_npanno")), _
                        CLN__STD.CStrSQL(drRigheKitMogg(i)("ec_npserie")), CLN__STD.NTSCInt(drRigheKitMogg(i)("ec_npnum")), _
                        lSaveRigaEC))

          If drRigheKitMovimpegnold.Length > 0 Then

            ' The link is written on the parent row (flag T or B). Its ec_ktriga takes the ec_riga
            ' of the first component row (A or S) with the same source keys, where lSaveRigaEC
            ' replaces the source row number. Parent rows with no match keep their previous
            ' ec_ktriga.
            drRigheKitMogg(i)("ec_ktriga") = drRigheKitMovimpegnold(0)("ec_riga")

          End If

        End If

      Next

      'Righe padre kit collegate a ordini
      drRigheKitMogg = dttDaElaborare.Select("(ec_flkit = 'T' OR ec_flkit = 'B') AND ec_ornum > 0")

      ' This pass runs after the production pass, so a parent linked to both a commitment and an
      ' order keeps the order-based reference when both passes find a match.
      For i = 0 To drRigheKitMogg.Length - 1

        If oCldBoll.GetRigaMovordPadreKit(strDittaCorrente, _
                                CLN__STD.NTSCStr(drRigheKitMogg(i)("ec_ortipo")), CLN__STD.NTSCInt(drRigheKitMogg(i)("ec_oranno")), _
                                CLN__STD.NTSCStr(drRigheKitMogg(i)("ec_orserie")), CLN__STD.NTSCInt(drRigheKitMogg(i)("ec_ornum")), _
                                CLN__STD.NTSCInt(drRigheKitMogg(i)("ec_orriga")), lSaveRigaEC) Then

          drRigheKitMovimpegnold = dttDaElaborare.Select( _
       String.Format("(ec_flkit = 'A' OR ec_flkit = 'S') " + vbCrLf + _
                     "                                       AND ec_ortipo = {0}" + vbCrLf + _
                     "                                       AND ec_oranno = {1}" + vbCrLf + _
                     "                                       AND ec_orserie = {2}                                       " + vbCrLf + _
                     "                                       AND ec_ornum = {3}" + vbCrLf + _
                     "                                       AND ec_orriga = {4}", _
                     CLN__STD.CStrSQL(drRigheKitMogg(i)("ec_ortipo")), CLN__STD.NTSCInt(drRigheKitMogg(i)("ec_oranno")), _
                     CLN__STD.CStrSQL(drRigheKitMogg(i)("ec_orserie")), CLN__STD.NTSCInt(drRigheKitMogg(i)("ec_ornum")), _
                     lSaveRigaEC))

          If drRigheKitMovimpegnold.Length > 0 Then
            drRigheKitMogg(i)("ec_ktriga") = drRigheKitMovimpegnold(0)("ec_riga")
          End If

        End If

      Next

      'Resetto a zero tutti gli altri riferimenti ai kit eventualmente presenti
      drRigheKitMovimpegnold = dttDaElaborare.Select("ec_flkit = 'S' OR ec_flkit = 'A'")

      For i = 0 To drRigheKitMovimpegnold.Length - 1
        drRigheKitMovimpegnold(i)("ec_ktriga") = 0
      Next

      Return True

    Catch ex As Exception

      CLN__STD.GestErr(ex, Me, "")
      Exit Function

    End Try

  End Function
  ''' <summary>
  ''' Rebuilds the CONAI component lines in the body from dttMOVCONA: checks, removal of earlier
  ''' component rows, one grouped line per article, then totals. Returns False on any refusal,
  ''' failed check or exception.
  ''' </summary>
  Public Overridable Function ScriviRigheDaConai(ByVal bFinale As Boolean) As Boolean

    Dim evnt As NTSEventArgs
    Dim strConsenso As String = ""
    Dim bRowToDel As Boolean = False
    Dim drDaCanc() As DataRow = Nothing
    Dim i As Integer = 0
    Dim oCldGroupby As New CLEGROUPBY
    Dim dttRet As New DataTable
    Dim iRowsInsert As Integer = 0
    Dim dttTabTpBf As New DataTable
    Dim dttTabCaum As New DataTable

    Try

      ' In final mode the header, module, account and document type checks are skipped, and
      ' removal of existing CONAI rows counts as approved.
      If bFinale = False Then

        If Not OkTestata() Then Return False

        'deve esistere il modulo CONAI
        If Not bConai Then

          MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128697699941406250, "Modulo CONAI non disponibile.")))

          Return False

        End If

        'altri controlli di congruenza
        'controllore se il conto è collegato alla gestione CONAI
        If dttEt_conto.Rows(0)("an_gescon").ToString = "N" Then

          MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128697700183750000, "Il cliente/fornitore indicato in testata, non ha attiva la gestione CONAI.")))

          Return False

        End If

        ' Type T is always excluded. A non-emitted document is excluded when the account is of
        ' type F, and an emitted one when its type is W or Z.
        If dttET.Rows(0)("et_tipork").ToString = "T" _
            OrElse ((Not bDocEmesso AndAlso dttEt_conto.Rows(0)("an_tipo").ToString = "F") OrElse (bDocEmesso AndAlso (dttET.Rows(0)("et_tipork").ToString = "W" OrElse dttET.Rows(0)("et_tipork").ToString = "Z"))) Then

          MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128697700347187500, "Gestione CONAI non attiva su questo tipo di documento.")))

          Return False

        End If

        If dttET.Rows(0)("et_scorpo").ToString = "S" Then

          MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128697700681250000, "Gestione CONAI non disponibile su documenti di tipo iva compresa (scorporo).")))

          Return False

        End If

      End If

      '----------------------------------------------------------------------------------------------
      ' 13/07/2017 – Durante il caricamento automatico di un prelievo interno, non 
      ' forzare l'inserimento delle componenti Conai se T.bf non attiva documenti verificabili agli 
      ' organi Conai
      '----------------------------------------------------------------------------------------------
      oCldBoll.ValCodiceDb(CLN__STD.NTSCStr(dttET.Rows(0)("et_tipobf")), strDittaCorrente, "TABTPBF", "N", "", dttTabTpBf, "", "", "")
      If dttTabTpBf.Rows.Count > 0 Then

        oCldBoll.ValCodiceDb(CLN__STD.NTSCStr(dttTabTpBf.Rows(0)("tb_tcaumag")), strDittaCorrente, "TABCAUM", "N", "", dttTabCaum, "", "", "")

        If dttTabCaum.Rows.Count > 0 AndAlso (CLN__STD.NTSCStr(dttTabCaum.Rows(0)("tb_tipcaum")) = "V" OrElse CLN__STD.NTSCStr(dttTabCaum.Rows(0)("tb_tipcaum")) = "S") Then
          Return True
        End If

      End If

      'verifico righe con articoli di confezione presenti
      For Each dDee As DataRow In dttMOVCONA.Rows

        ' One match is enough to ask the question once. On consent, the loop below deletes every
        ' body row whose article appears anywhere in the CONAI detail.
        If dttEC.Select("ec_codart = " & CLN__STD.CStrSQL(dDee("mma_codart"))).Length > 0 Then

          If bFinale Then
            strConsenso = "YES"
          Else
            evnt = New NTSEventArgs("MSG_NOYES",
                              oApp.Tr(Me, 128697702700000000,
                                          "Nel corpo del documento sono presenti righe di articoli relativi al 'Dettaglio CONAI'. Tali righe verrano rimosse." & vbCrLf & vbCrLf &
                                          "Procedere?"))
            MyBase.ThrowRemoteEvent(evnt)
            strConsenso = evnt.RetValue
          End If

          bRowToDel = True
          Exit For

        End If

      Next dDee

      If bRowToDel Then

        ' Declining leaves the body untouched and returns False, so no new lines are generated.
        If strConsenso = "YES" Then

          For Each dDee As DataRow In dttMOVCONA.Rows
            drDaCanc = dttEC.Select("ec_codart = " & CLN__STD.CStrSQL(dDee("mma_codart")))
            For i = 0 To drDaCanc.Length - 1
              drDaCanc(i).Delete()
            Next i
          Next dDee

          'importante altrimenti le righe che vado per aggiungere vengono prima cancellate
          dttEC.AcceptChanges()

        Else
          Return False
        End If

      End If

      'trovo tutti gli articoli componenti conai
      If Not oCldGroupby.NTSGroupBy(dttMOVCONA, dttRet, _
                       "mma_codart, Sum(mma_quant) AS QuantConai, " & _
                       " Min(mma_prezzo) AS MinContrib, Max(mma_prezzo) AS MaxContrib, " & _
                       " Min(mma_prezval) AS MinContribv, Min(mma_perescon) AS MinPerescon, " & _
                       " Max(mma_perescon) AS MaxPerescon", _
                       "", "mma_codart") Then
        Return False
      End If

      ' An empty detail is not an error. This info message is raised even when bFinale is True.
      If dttRet.Rows.Count = 0 Then

        MyBase.ThrowRemoteEvent(New NTSEventArgs("MSG_INFO",
              oApp.Tr(Me, 128697707109218750,
                          "Nessun articolo componente CONAI rilevato.")))
        Return True

      End If

      ' dttRet holds one row per article: quantities summed across the detail, plus minimum and
      ' maximum of contribution and exemption percentage so that conflicting entries show up
      ' below.
      iRowsInsert = 0
      For Each dDee As DataRow In dttRet.Rows

        'Verifica imputazione corretta del contributo e della percentuale di m alleveabilità
        'sul dettaglio conai in modo univoco !
        If CLN__STD.NTSCDec(dDee("MinContrib")) <> CLN__STD.NTSCDec(dDee("MaxContrib")) Then
          MyBase.ThrowRemoteEvent(New NTSEventArgs("",
                             oApp.Tr(Me, 128697708830156250,
                                         "Nel dettaglio CONAI è codificato l'articolo |" + dDee("mma_codart").ToString + "|" +
                                         " più volte con contributi CONAI differenti. Entrare nel 'Dettaglio CONAI'" +
                                         " e rettificare i contributi indicati.")))
          Return False
        End If

        ' Percentages are compared at two decimals, so 10.004 and 10.001 both count as 10.00,
        ' while 10.00 and 10.01 are rejected. Contributions are compared exactly.
        If CLN__STD.ArrDbl(CLN__STD.NTSCDec(dDee("MinPerescon")), 2) <> CLN__STD.ArrDbl(CLN__STD.NTSCDec(dDee("MaxPerescon")), 2) Then
          MyBase.ThrowRemoteEvent(New NTSEventArgs("",
                             oApp.Tr(Me, 128697709801093750,
                                         "Nel dettaglio CONAI è codificato l'articolo |" + dDee("mma_codart").ToString + "|" +
                                         " più volte con percentuali esenzioni differenti. Entrare nel 'Dettaglio CONAI'" +
                                         " e rettificare le percentuali esenzione indicate.")))
          Return False
        End If

        ' Checks and writes happen per article in the same loop. A mismatch on a later article
        ' therefore returns False after rows for earlier articles were already added and before
        ' CalcolaTotali runs.
        If ScriviRigaDaConai(dDee) Then iRowsInsert += 1

      Next dDee

      CalcolaTotali()

      If Not bFinale Then

        ' The count covers only rows that ScriviRigaDaConai reported as written.
        MyBase.ThrowRemoteEvent(New NTSEventArgs("MSG_INFO",
                      oApp.Tr(Me, 128697707497187500,
                                  "|" + iRowsInsert.ToString + "| riga/e di componenti CONAI generate.")))

      End If

      Return True

    Catch ex As Exception

      CLN__STD.GestErr(ex, Me, "")
      Exit Function

    Finally

      dttRet.Clear()

    End Try

  End Function
#End Region


End Class
