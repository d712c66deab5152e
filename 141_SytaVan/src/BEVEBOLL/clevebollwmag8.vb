' Copies the loaded document (header dttET/dttETC, lines dttEC, shared dsShared tables) into a new
' document with a new type, year, series, number, account, tipobf and model, working in place on
' the same in-memory tables. The function first validates the requested combination and aborts
' with a remote event and False on the first failure, before any table is touched. It then moves
' the key with CambiaNumdoc and resets, or re-derives, header and line fields that must not carry
' over. Finally it marks every line as Added. Instance flags (bInDuplicadoc,
' strInDuplicadocTiporkOrig, bDuplicaAllole, bDisabilitaCheckAnnoData,
' nDuplicaDoc_CambioTipoBF_AggiornaCausale) are raised during the work and always restored in the
' Finally block.
Imports SytaVan.CLN__STD

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

  ''' <summary>
  ''' Returns True only when the whole copy completes; any validation failure returns False after
  ''' raising a message, and an exception goes to GestErr, leaving the implicit return value False.
  ''' lNewConto and nNewTipobf equal to 0 mean "keep the current document's value"; lNewNumord must
  ''' be above 0, and the new key must not already exist.
  ''' </summary>
  Overridable Function DuplicaDoc(ByVal strNewTipork As String, ByVal nNewAnno As Integer,
                                  ByVal strNewSerie As String, ByVal lNewNumord As Integer,
                                  ByVal lNewConto As Integer, ByVal nNewTipobf As Integer,
                                  ByVal strNewModello As String) As Boolean
    Dim i As Integer = 0
    Dim nrg As Integer = 0
    Dim nrg1 As Integer = 0
    Dim dttTmp As New DataTable
    Dim bCambiatoSottoconto As Boolean = False
    ' The original key and date are read before CambiaNumdoc overwrites them, because later steps
    ' (proforma back-links, commercial-data rules, tipobf change) compare against or copy the old
    ' values.
    Dim strTiporkOld As String = dttET.Rows(0)("et_tipork").ToString
    Dim nAnnoOld As Integer = NTSCInt(dttET.Rows(0)("et_anno"))
    Dim strSerieOld As String = dttET.Rows(0)("et_serie").ToString
    Dim lNumdocOld As Integer = NTSCInt(dttET.Rows(0)("et_numdoc"))
    Dim dDatdocOld As String = NTSCDate(dttET.Rows(0)("et_datdoc")).ToShortDateString
    Dim rows() As DataRow = Nothing
    Dim drowsC() As DataRow = Nothing
    Dim strTipoRk As String = ""
    Dim strProForma As String = NTSCStr(dttET.Rows(0)("et_proforma"))
    Dim strModelloOri As String = ""
    ' Holds the caller's bDuplicaAllole so the Finally block can restore it after the user's
    ' answer may force it to True.
    Dim bAllole As Boolean = bDuplicaAllole
    Dim bCancellatoOSS As Boolean = False
    Dim dttNewConto As New DataTable
    Dim bCambiaCodlingRapp As Boolean = False
    Dim strDescArt As String = ""
    ' Saved so the temporary disabling of the year/date check can be undone, both after the date
    ' write and in Finally.
    Dim bOldDisabilitaCheckAnnoData As Boolean = bDisabilitaCheckAnnoData
    Dim nNewTipobfFatturaProforma As Integer = 0
    Dim bOldProforma As Boolean
    Dim strDocNew As String

    Try
      If oApp.oGvar.bModelliDoc Then
        strModelloOri = NTSCStr(dttET.Rows(0)("et_modellidoc"))
      End If

            ' Whether the source is a proforma decides three things: which line links are dropped,
            ' whether linked picking notes are checked, and which tipobf branch runs later.
            bOldProforma = DuplicaDoc_IsProformaOrig(strTiporkOld, nAnnoOld, strSerieOld, lNumdocOld)
            bDocOrigProforma = bOldProforma

            ' Lines with non-zero ec_acanno, ec_acnum and ec_accodiva are removed, except when a
            ' proforma is being evaded. The reverse loop deletes the collected rows, and
            ' AcceptChanges then drops them from the table for good.
            If Not bDocOrigProforma OrElse Not bDuplicaEvadiProforma Then
                rows = Nothing
                rows = dttEC.Select("ec_acanno <> 0 AND ec_acnum <> 0 AND ec_accodiva <> 0")
                If rows.Length > 0 Then
                    For i = rows.Length - 1 To 0 Step -1
                        rows(i).Delete()
                    Next
                End If
                dttEC.AcceptChanges()
            End If

            ' When evading a proforma, each line linked through ec_np* fields has its picking
            ' header read. A failed read aborts silently, and a tm_vistato other than "N" or "S"
            ' aborts with a message.
            If bDocOrigProforma AndAlso bDuplicaEvadiProforma AndAlso dttEC.Select("ec_npanno <> 0").Length > 0 Then
                Dim dtPicking As New DataTable
                For Each rowEC As DataRow In dttEC.Select("ec_npanno <> 0")
                    If Not oCldBoll.GetTestmag(strDittaCorrente,
                                               NTSCStr(rowEC("ec_nptipo")),
                                               NTSCInt(rowEC("ec_npanno")),
                                               NTSCStr(rowEC("ec_npserie")),
                                               NTSCInt(rowEC("ec_npnum")),
                                               dtPicking) Then
                        DuplicaDoc = False
                        Exit Function
                    End If
                    If dtPicking.Rows.Count > 0 AndAlso
                       Not (NTSCStr(dtPicking.Rows(0)("tm_vistato")) = "N" OrElse NTSCStr(dtPicking.Rows(0)("tm_vistato")) = "S") Then
                        MyBase.ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 133858269110586314, "Attenzione!" & vbCrLf &
                                  "NON è possibile evadere la fattura proforma in quanto essa è collegata ad almeno una nota di prelievo con picking non completato." & vbCrLf &
                                  "Operazione annullata.")))
                        DuplicaDoc = False
                        Exit Function
                    End If
                Next
            End If

            'La seguente chiama va fatta dopo la sezione di svuotamento blocchi accessori
            CType(oCleComm, CLELBMENU).AccconfGetBlocchi(strDittaCorrente, strNewTipork, dttAccconf, strNewModello)

            ' Kept because rewriting et_tipobf later may change et_codcena; the evade-proforma
            ' branch puts this value back.
            Dim nCodiceCentroAttivita As Integer = NTSCInt(dttET.Rows(0)("et_codcena"))

            ' Controllo che il modello duplicato possa effettivamente accogliere il documento:
            ' in caso di errore non verrà duplicato alcunchè
            If oApp.oGvar.bModelliDoc Then
                ' The "INS" check against the new model runs before any data is changed, so a
                ' rejected model leaves the source document untouched.
                If Not Accconf_CheckSalvaCancella("INS", strNewModello) Then
                    DuplicaDoc = False
                    Exit Function
                End If
            End If

            ' Only three kinds of copy are allowed here: same type, Q to R/O/#, and R or # to O/H.
            ' For example Q to R passes, while R to Q falls to the Else and aborts.
            If BORDINI Then
                If dttET.Rows(0)("et_tipork").ToString = strNewTipork Then
                    ' niente
                ElseIf dttET.Rows(0)("et_tipork").ToString = "Q" And (strNewTipork = "R" Or strNewTipork = "O" Or strNewTipork = "#") Then
                    ' niente
                ElseIf (dttET.Rows(0)("et_tipork").ToString = "R" Or dttET.Rows(0)("et_tipork").ToString = "#") And (strNewTipork = "O" Or strNewTipork = "H") Then
                    ' niente
                Else
                    MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128573002731562500, "ATTENZIONE: sono consentite solo le seguenti duplicazioni: " & vbCrLf &
                              "Nuovo documento dello stesso tipo del documento di origine" & vbCrLf &
                              "Da 'preventivo' solo 'Impegno cliente', 'Documento fornitore', 'Impegno di commessa'" & vbCrLf &
                              "DA 'Impegno cliente' o 'Impegno di commessa' solo 'Documento fornitore', 'Documento di produzione'")))
                    DuplicaDoc = False
                    Exit Function
                End If
            Else
                ' Outside this mode, a proforma of type A may only become A or B, and target types
                ' T and U are always refused.
                If dttET.Rows(0)("et_tipork").ToString = "A" Then
                    If dttET.Rows(0)("et_proforma").ToString = "S" And Not (strNewTipork = "A" Or strNewTipork = "B") Then
                        MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128655907155000000, "Da una 'Fattura immediata proforma' è possibile generare solo una 'Fattura immediata' o 'DDT emesso'.")))
                        DuplicaDoc = False
                        Exit Function
                    End If
                End If

                If strNewTipork = "T" Or strNewTipork = "U" Then
                    MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128698373662968750, "Non è possibile duplicare documenti di Carico e/o Scarico di produzione.")))
                    DuplicaDoc = False
                    Exit Function
                End If
            End If

      ' se conto=0 o tipobf=0 si usa quello del documento corrente
      If lNewConto = 0 Then lNewConto = NTSCInt(dttET.Rows(0)("et_conto"))
      ' After defaulting, a value still 0 means the source itself had none, which the checks below
      ' reject.
      If nNewTipobf = 0 Then nNewTipobf = NTSCInt(dttET.Rows(0)("et_tipobf"))

      If lNewConto = 0 Then
        MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128602612713906250, "Indicare un conto cliente/fornitore valido")))
        DuplicaDoc = False
        Exit Function
      End If

      ' ValCodiceDb fills dttTmp with the account row; no rows means the code does not exist, and
      ' an_tipo "S" rows are refused.
      oCldBoll.ValCodiceDb(lNewConto.ToString, strDittaCorrente, "ANAGRA", "N", "", dttTmp, "", "", "")
      If dttTmp.Rows.Count = 0 Then
        MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128605156510156250, "Codice conto |" & lNewConto.ToString & "| inesistente")))
        DuplicaDoc = False
        Exit Function
      End If

      If dttTmp.Rows(0)("an_tipo").ToString = "S" Then
        MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128602613721562500, "Il conto non può far parte dei sottoconti")))
        DuplicaDoc = False
        Exit Function
      End If

      If nNewTipobf = 0 Then
        MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128602614980781250, "Il tipo Bolla/Fattura per il nuovo documento deve essere diverso da 0")))
        DuplicaDoc = False
        Exit Function
      End If

      If lNewNumord <= 0 Then
        MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128602615352968750, "Il numero per il nuovo documento deve essere maggiore di 0")))
        DuplicaDoc = False
        Exit Function
      End If

      ' EsisteDoc also fills dttTmp with the clashing document, whose tm_tipork is shown in the
      ' message. dttTmp therefore no longer holds the account, which is why it is read again
      ' below.
      If oCldBoll.EsisteDoc(strDittaCorrente, strNewTipork, nNewAnno, strNewSerie, lNewNumord, dttTmp) Then
        MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128602616075000000, "Esiste già un documento di tipo |'" & DescrTipork(dttTmp.Rows(0)("tm_tipork").ToString) & "'| con le stesse caratteristiche di quello che si desidera creare.")))
        DuplicaDoc = False
        Exit Function
      End If

      If strNewTipork <> NTSCStr(dttET.Rows(0)("et_tipork")) Then
        ' The document register is reloaded only when the type changes, since the current one
        ' already matches the source type.
        LeggiRegistroDoc(strNewTipork)
      End If

      oCldBoll.ValCodiceDb(NTSCStr(lNewConto), strDittaCorrente, "ANAGRA", "N", "", dttTmp, "", "", "")
            ' An account with an_blocco "B" stops the copy unless
            ' bConsentiCreazDocumCliFornBloccoFisso is set. When it is allowed and the account is
            ' unchanged, only a warning is raised; a different blocked account proceeds without
            ' one.
            If dttTmp.Rows.Count > 0 AndAlso NTSCStr(dttTmp.Rows(0)("an_blocco")) = "B" Then
                If Not bConsentiCreazDocumCliFornBloccoFisso Then
                    MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132521535735223071, "Attenzione! Cliente con blocco fisso: l'inserimento del documento è consentito solo se il cliente verrà sbloccato nell'anagrafica.")))
                    DuplicaDoc = False
                    Exit Function

                ElseIf lNewConto = NTSCInt(dttET.Rows(0)("et_conto")) Then
                    MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132521535758205751, "Attenzione! Cliente con blocco fisso indicato in anagrafica. Si procede comunque alla duplicazione dell'ordine.")))
                End If
            End If

            bNew = True
      MyBase.SetHasChangesET = True
      ' indico l'inizio della duplica documento
      bInDuplicadoc = True
      ' Stays set until the tipobf step has run and is cleared again in Finally, so code running
      ' meanwhile can see the source type.
      strInDuplicadocTiporkOrig = strTiporkOld

      ' liberare dalla mappa MULTILOCK la riga associata al documento di origine
      DocumentLockRemove()

      ' When the new year equals the current year, the year/date check is off only for the date
      ' write, then restored at once. If et_dtiniz is earlier than today, it moves to today, and
      ' et_oriniz gets the current time written as "HH,mm" (e.g. "14,05") converted with NTSCDec.
      If bDuplicaAggiornaDataDoc Then
        'per evitare che la data sia falsata se ci sono progressivi da gestire...
        If nNewAnno = Now.Year Then
          bDisabilitaCheckAnnoData = True
        End If
        dttET.Rows(0)("et_datdoc") = Now.Date
        bDisabilitaCheckAnnoData = bOldDisabilitaCheckAnnoData

        If strPeveDatora = "S" AndAlso
             NTSCDate(dttET.Rows(0)("et_dtiniz")) < NTSCDate(Date.Now.ToShortDateString) Then
          dttET.Rows(0)("et_dtiniz") = NTSCDate(Date.Now.ToShortDateString)
          dttET.Rows(0)("et_oriniz") = NTSCDec(Date.Now.ToString("HH,mm"))
        End If
      End If

      dttMOVCLA.Clear()
      ' ALLOLET is always emptied. Answering NO keeps the ALLOLE rows and forces bDuplicaAllole to
      ' True so they are copied later. Any other answer clears ALLOLE, so nothing is copied.
      If dsShared.Tables("ALLOLE").Rows.Count > 0 Then
        Dim evntAllole As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 132259862659905178, "Sono presenti degli oggetti associati al documento che si sta duplicando." & vbCrLf &
             "Vuoi cancellarli dal nuovo documento?"))
        MyBase.ThrowRemoteEvent(evntAllole)

        dsShared.Tables("ALLOLET").Clear()
        If evntAllole.RetValue = "NO" Then
                    bAllole = bDuplicaAllole
                    bDuplicaAllole = True
                Else
                    dsShared.Tables("ALLOLE").Clear()
                End If
            End If

      ' From here on the header carries the new key; the old one survives only in the variables
      ' read at the start.
      CambiaNumdoc(dsShared, strNewTipork, lNewNumord, strNewSerie, nNewAnno, False, String.Empty)

      ' Verifico se il tipo documento nuovo prevede la 'fiscalizzazione'
      bDocEmesso = IsDocumentoEmesso(strNewTipork, False)

      ' Leaving type T clears et_causcap, et_magimp and the ECIMP tables, which the new type would
      ' not use.
      If strTiporkOld = "T" And strNewTipork <> "T" Then
        dttET.Rows(0)("et_causcap") = 0
        dttET.Rows(0)("et_magimp") = 0

        If Not dttECIMPTC Is Nothing Then
          dttECIMPTC.Clear()
        End If
                dttECIMP.Clear()
            End If

            If oApp.oGvar.bModelliDoc Then
                ' Written before the model-based tipobf logic below, which reads et_modellidoc
                ' back from TESTA.
                dsShared.Tables("TESTA").Rows(0)("et_modellidoc") = strNewModello
            End If

    'ELIMINAZIONE DATI GESTIONE PUNTI VENDITA
    If NTSCStr(dttETC.Rows(0)("tm_retail")) = "S" Then
        'l'utente potrebbe duplicare un doc nato da Retail: devo avvisarlo e togliere le componenti legate ai Point of sale
        MyBase.ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 129956236048163626, "Attenzione! Si sta duplicando un documento creato da Gestione Punti Vendita." & vbCrLf &
                  "Verranno eliminati dal documento eventuali promozioni, data e ora stampa scontrin, il secondo codice pagamento (con anche il resto)" &
                  " e le informazioni sul negozio che ha creato il documento.")))

        ' Resets the retail markers, receipt data, promotion, second payment and store fields
        ' listed in the message, then zeroes the discounts and reparto codes on every line.
        dttETC.Rows(0)("tm_retail") = "N"
        dttETC.Rows(0)("tm_progchiu") = 0
        dttETC.Rows(0)("tm_datsco") = #1/1/1900# 'data vuota (1900-1-1)
        dttETC.Rows(0)("tm_orasco") = 0
        dttETC.Rows(0)("tm_codrepc") = " "

        dttETC.Rows(0)("tm_datpromo") = DBNull.Value
        dttETC.Rows(0)("tm_orpromo") = 0
        dttETC.Rows(0)("tm_codtes") = 0

        dttETC.Rows(0)("tm_pagato2v") = 0
        dttETC.Rows(0)("tm_pagato2cambio") = 0
        dttETC.Rows(0)("tm_pagato2valu") = 0
        dttETC.Rows(0)("tm_codstab") = 0
        dttETC.Rows(0)("tm_numsco") = 0

        dttET.Rows(0)("et_resto") = 0
        dttET.Rows(0)("et_codpaga2") = 0
        dttET.Rows(0)("et_pagato2") = 0
        dttET.Rows(0)("et_datapag2") = DBNull.Value

        'se doc retail devo togliere eventuali sconti e i reparti registrati sulle righe
        For i = 0 To dttEC.Rows.Count - 1
            With dttEC.Rows(i)
                .Item("ec_scontp") = 0
                .Item("ec_scontv") = 0
                .Item("ec_codrepr1") = 0
                .Item("ec_codrepr2") = 0
                .Item("ec_codrepr3") = 0
                .Item("ec_codrepr4") = 0
                .Item("ec_codrepr5") = 0
                .Item("ec_codrepr6") = 0
                .Item("ec_codrepc") = " "
            End With
        Next
    End If

    ' dttNewConto keeps the new account row for the tipobf and language steps further down. When
    ' the account changes, differing an_codling values set bCambiaCodlingRapp, which triggers the
    ' description reload near the end.
    oCldBoll.ValCodiceDb(NTSCStr(lNewConto), strDittaCorrente, "ANAGRA", "N", "", dttNewConto, "", "", "")
    If NTSCInt(dsShared.Tables("TESTA").Rows(0)("et_conto")) <> lNewConto Then
        oCldBoll.ValCodiceDb(NTSCStr(dsShared.Tables("TESTA").Rows(0)("et_conto")), strDittaCorrente, "ANAGRA", "N", "", dttTmp, "", "", "")
        'controllo consistenza codling
        If dttNewConto.Rows.Count <> 0 And dttTmp.Rows.Count <> 0 Then
          If NTSCInt(dttNewConto.Rows(0)("an_codling")) <> NTSCInt(dttTmp.Rows(0)("an_codling")) Then
            bCambiaCodlingRapp = True
          End If
        End If

        ' bNoCalcolaTotali and bEliminaMessaggioCambioDatiTest are raised just before et_conto is
        ' written; only bNoCalcolaTotali is lowered again afterwards.
        bNoCalcolaTotali = True
        bEliminaMessaggioCambioDatiTest = True
                dsShared.Tables("TESTA").Rows(0)("et_conto") = lNewConto
                bNoCalcolaTotali = False
                bCambiatoSottoconto = True
            End If

            ' Is -1 only while et_tipobf is rewritten in the block below, and is set back to 0
            ' right after and again in Finally.
            nDuplicaDoc_CambioTipoBF_AggiornaCausale = -1

            'Bug #3572
            If oApp.oGvar.bModelliDoc Then
                Dim dttModello As New DataTable

                If oCldDocu.ValCodiceDb(NTSCStr(dsShared.Tables("TESTA").Rows(0)("et_modellidoc")), strDittaCorrente, "MODELLIDOC", "S", "", dttModello, "", "", "") Then
                    If dttModello.Rows.Count > 0 Then
                        ' With md_sosttpbf "S", the account's an_codtpbf wins when both it and
                        ' et_conto are above 0; otherwise nNewTipobf is used. If no model row is
                        ' found, et_tipobf keeps its value.
                        If NTSCStr(dttModello.Rows(0)("md_sosttpbf")) = "S" Then
                            If NTSCInt(dsShared.Tables("TESTA").Rows(0)("et_conto")) > 0 AndAlso NTSCInt(dttNewConto.Rows(0).Item("an_codtpbf")) > 0 Then
                                dsShared.Tables("TESTA").Rows(0)("et_tipobf") = NTSCInt(dttNewConto.Rows(0).Item("an_codtpbf"))
                            Else
                                If NTSCInt(dsShared.Tables("TESTA").Rows(0)("et_tipobf")) = nNewTipobf Then
                                    ' Writing 0 first means the final write always changes the
                                    ' column's value, even when it already held nNewTipobf.
                                    dsShared.Tables("TESTA").Rows(0)("et_tipobf") = 0
                                    dsShared.Tables("TESTA").Rows(0)("et_tipobf") = nNewTipobf
                                Else
                                    dsShared.Tables("TESTA").Rows(0)("et_tipobf") = nNewTipobf
                                End If
                            End If
                        Else
                            dsShared.Tables("TESTA").Rows(0)("et_tipobf") = nNewTipobf
                        End If
                    End If
                End If

                dttModello.Clear()
                dttModello.Dispose()
            Else
                dsShared.Tables("TESTA").Rows(0)("et_tipobf") = nNewTipobf
            End If

            nDuplicaDoc_CambioTipoBF_AggiornaCausale = 0
            ApriDocumentoSvuotaRiferimenti(dsShared, strNewTipork, bOldProforma)
            ' When the source was a proforma and the header is still a proforma after the reset,
            ' each line loses its order link (blank ec_or* fields) and undispatched quantities,
            ' and gets ec_salcon "C".
            If strProForma = "S" AndAlso NTSCStr(dttET.Rows(0)("et_proforma")) = "S" Then
                For Each dr As DataRow In dttEC.Rows
                    With dr
                        .Item("ec_ortipo") = "".PadLeft(1)
                        .Item("ec_oranno") = 0
                        .Item("ec_orserie") = "".PadLeft(1)
                        .Item("ec_ornum") = 0
                        .Item("ec_orriga") = 0
                        .Item("ec_salcon") = "C"
                        .Item("ec_qtadisimp") = 0
                        .Item("ec_coldisimp") = 0
                        .Item("ec_valdisimp") = 0
                    End With
                Next
            End If
            ' Commits the edits so the row states reflect the new document; the lines are turned
            ' into Added rows again further down.
            dsShared.AcceptChanges()

      bDocOrigProforma = False
      bProgrCambiato = False
      strTipoRk = strNewTipork

      ' Maps the new type to the type whose counter LegNuma reads; e.g. a new "D" document
      ' numbered 15 is compared with the next number of type "A". Any difference sets
      ' bProgrCambiato.
      Select Case strNewTipork
        Case "D", "E", "N", "£"
          strTipoRk = "A"
        Case "K", "J", "("
          strTipoRk = "L"
        Case "I"
          strTipoRk = "F"
      End Select

      If lNewNumord <> LegNuma(strTipoRk, strNewSerie, nNewAnno) Then
        bProgrCambiato = True
      Else
        bProgrCambiato = False
      End If

      bDocRetail = False

      ' Protocol fields are blanked before InizProtocollo so the new document does not inherit the
      ' source's VAT register number.
      dttET.Rows(0)("et_nregiva") = 0
      dttET.Rows(0)("et_numprot") = 0
      dttET.Rows(0)("et_alfpro") = " "

            InizProtocollo()

            ' The column defaults are used when RitornaStampaPrezzi returns False; otherwise the
            ' values it sets replace them.
            Dim nPriceSampleType As Integer = NTSCInt(dttET.Columns("et_przstp").DefaultValue)
            Dim nPriceDisplayMode As Integer = NTSCInt(dttET.Columns("et_tipoprzstp").DefaultValue)
            If oCldBoll.RitornaStampaPrezzi(dttET.Rows(0), nPriceSampleType, nPriceDisplayMode) Then
                dttET.Rows(0)("et_przstp") = nPriceSampleType
                dttET.Rows(0)("et_tipoprzstp") = nPriceDisplayMode
            End If

      ' Duplicazione allole
      If bDuplicaAllole Then
        ' Runs after CambiaNumdoc, so the attached objects are copied under the new type, year,
        ' series and number.
        If Not DuplicaDocAllole(strNewTipork, nNewAnno, strNewSerie, lNewNumord) Then
          DuplicaDoc = False
          Exit Function
        End If
      End If

            'se duplico una fattura proforma rimetto i riferimenti al doc di origine
            With dttET.Rows(0)
                ' Only for a proforma A copied to A with bCreaLegamiFattProforma, the et_*par
                ' fields point back to the source key and date.
                If strTiporkOld = "A" AndAlso strNewTipork = "A" AndAlso strProForma = "S" AndAlso bCreaLegamiFattProforma Then
                    .Item("et_annpar") = nAnnoOld
                    .Item("et_alfpar") = strSerieOld
                    .Item("et_numpar") = lNumdocOld
                    .Item("et_datpar") = NTSCDate(dDatdocOld).ToShortDateString
                End If
            End With


            ' SE il documento nuovo non è una fattura/nota di credito/DDT
            '   non erediterà i dati relativi alle attività commerciali
            ' Se il documento nuovo lo è eredito i dati predefiniti
            With dttET.Rows(0)
                If (strTiporkOld = "A" Or strTiporkOld = "N" Or strTiporkOld = "B" Or strTiporkOld = "M") AndAlso
                    (strNewTipork <> "A" And strNewTipork <> "N" And strNewTipork <> "B" And strNewTipork <> "M") Then
                    .Item("et_codrtac") = 0
                    .Item("et_annoc") = 0
                    .Item("et_percomp") = 0
                    .Item("et_perrite") = 0
                    .Item("et_perenas") = 0
                    .Item("et_percdp") = 0
                End If

                ' When entering types A/N/B/M from another type, et_codrtac comes from tb_codrtacc
                ' if an_condom is "S", from the company table if the account has a VAT number, and
                ' otherwise from tb_codrtacp. The year is taken from et_datdoc.
                If strTiporkOld <> "A" And strTiporkOld <> "N" And strTiporkOld <> "B" And strTiporkOld <> "M" AndAlso
                    (strNewTipork = "A" Or strNewTipork = "N" Or strNewTipork = "B" Or strNewTipork = "M") Then
                    If NTSCStr(dttEt_conto.Rows(0)("an_condom")).Trim = "S" Then
                        .Item("et_codrtac") = NTSCInt(dttPeve.Rows(0)("tb_codrtacc"))
                    ElseIf NTSCStr(dttEt_conto.Rows(0)("an_pariva")).Trim <> "" Then
                        .Item("et_codrtac") = NTSCInt(dttAnaz.Rows(0)("tb_azcodrtac"))
                    Else
                        .Item("et_codrtac") = NTSCInt(dttPeve.Rows(0)("tb_codrtacp"))
                    End If
                    .Item("et_annoc") = Year(NTSCDate(.Item("et_datdoc")))
                    .Item("et_perenas") = NTSCDec(dttPeve.Rows(0)("tb_perenas"))
                    .Item("et_percdp") = NTSCDec(dttPeve.Rows(0)("tb_percdp"))
                End If

                ' Checked last, so for type M with xx_tipo not "C" it blanks the fields even when
                ' the block above just filled them.
                If strNewTipork = "M" And NTSCStr(dttET.Rows(0)("xx_tipo")) <> "C" Then
                    .Item("et_codrtac") = 0
                    .Item("et_annoc") = 0
                    .Item("et_percomp") = 0
                    .Item("et_perrite") = 0
                    .Item("et_perenas") = 0
                    .Item("et_percdp") = 0
                End If

            End With

      'non devo duplicare i riferimenti di stato del mondo esterno
      dsShared.Tables("TESTA").Rows(0)("et_iystato") = " "
      dsShared.Tables("TESTA").Rows(0)("et_iycodaz") = " "
      dsShared.Tables("TESTA").Rows(0)("et_iyesterno") = "N"
      dsShared.Tables("TESTA").Rows(0)("et_iylinkedserver") = " "
      dsShared.Tables("TESTA").Rows(0)("et_iycodditt") = " "
      dsShared.Tables("TESTA").Rows(0)("et_iytipo") = " "
      dsShared.Tables("TESTA").Rows(0)("xx_iytipo") = ""
      dsShared.Tables("TESTA").Rows(0)("et_iyanno") = 0
      dsShared.Tables("TESTA").Rows(0)("et_iyserie") = " "
      dsShared.Tables("TESTA").Rows(0)("et_iynumero") = 0
      dsShared.Tables("TESTA").Rows(0)("et_ydeanumdoc") = 0

      'se il nuovo doc è OSS si eliminano tutti gli articoli commissioni e si ricreano con l'ivatura giusta
      bDocumentoOSS = IsDocumentoOSS_IOSS()
      ' The rows deleted are those whose ec_codart matches tb_codartoss, compared without case.
      ' bCancellatoOSS records the deletion for the notice at the end, and every remaining line is
      ' then passed to ScorporaIVASuArticolo_OSS.
      If bsModOSS AndAlso bDocumentoOSS Then
        For i = dttEC.Rows.Count - 1 To 0 Step -1
          With dttEC.Rows(i)
            If NTSCStr(.Item("ec_codart")).ToUpper = NTSCStr(dttPeve.Rows(0)("tb_codartoss")).ToUpper Then
              bCancellatoOSS = True
              .Delete()
            End If
          End With
        Next
        dttEC.AcceptChanges()
        For Each drRigaCorpo As DataRow In dttEC.Rows
          ScorporaIVASuArticolo_OSS(drRigaCorpo, True)
        Next
      End If

            'duplicazione evadi proforma: il tipobf viene preso dal conto o dai parametri
            If bOldProforma AndAlso bDuplicaEvadiProforma Then
                Dim bSottoTipoBfCausale As Boolean
                oCldBoll.ValCodiceDb(NTSCStr(lNewConto), strDittaCorrente, "ANAGRA", "N", "", dttTmp, "", "", "")
                If dttTmp.Rows.Count > 0 AndAlso NTSCInt(dttTmp.Rows(0)("an_codtpbf")) <> 0 Then
                    nNewTipobf = NTSCInt(dttTmp.Rows(0)("an_codtpbf"))
                    nNewTipobfFatturaProforma = nNewTipobf
                ElseIf dttPeve.Rows.Count > 0 Then
                    If NTSCInt(dttPeve.Rows(0)("tb_tipobfrk" & strNewTipork)) <> 0 Then
                        nNewTipobf = NTSCInt(dttPeve.Rows(0)("tb_tipobfrk" & strNewTipork))
                        nNewTipobfFatturaProforma = nNewTipobf
                    ElseIf NTSCInt(dttPeve.Rows(0)("tb_vtipobf")) <> 0 Then
                        nNewTipobf = NTSCInt(dttPeve.Rows(0)("tb_vtipobf"))
                        nNewTipobfFatturaProforma = nNewTipobf
                    End If
                End If
                If oApp.oGvar.bModelliDoc AndAlso NTSCStr(dttET.Rows(0)("et_modellidoc")) <> strModelloOri Then
                    'il modello è cambiato rispetto al doc di origine: devo rivedere il tipobf proposto
                    If oCldDocu.ValCodiceDb(NTSCStr(dttET.Rows(0)("et_modellidoc")), strDittaCorrente, "MODELLIDOC", "S", "", dttTmp, "", "", "") Then
                        If dttTmp.Rows.Count > 0 AndAlso NTSCInt(dttTmp.Rows(0)("md_codtpbf")) > 0 Then
                            bSottoTipoBfCausale = nNewTipobfFatturaProforma = 0 OrElse NTSCStr(dttTmp.Rows(0)("md_sosttpbf")) = "S"
                        End If
                    End If
                End If
                If bSottoTipoBfCausale Then
                    nNewTipobf = NTSCInt(dttTmp.Rows(0)("md_codtpbf"))
                End If
                'cambio tipobf mantenendo lo scorporo
                strDocNew = NTSCStr(dttET.Rows(0)("et_scorpo"))
                dttET.Rows(0)("et_tipobf") = nNewTipobf
                If strDocNew <> NTSCStr(dttET.Rows(0)("et_scorpo")) Then
                    dttET.Rows(0)("et_scorpo") = strDocNew
                End If
                If nCodiceCentroAttivita <> NTSCInt(dttET.Rows(0)("et_codcena")) Then
                    dttET.Rows(0)("et_codcena") = nCodiceCentroAttivita
                End If
                For i = 0 To dttEC.Rows.Count - 1
                    dttEC.Rows(i).Item("ec_causale") = NTSCInt(dttET.Rows(0)("et_causale"))
                Next
            ElseIf bOldProforma AndAlso Not bDuplicaEvadiProforma Then
                Dim bDevoCercarePeve As Boolean
                ' When the model differs from the source, bDevoCercarePeve is set only if the
                ' model has md_codtpbf > 0. The header keeps et_proforma "S".
                If oApp.oGvar.bModelliDoc AndAlso NTSCStr(dttET.Rows(0)("et_modellidoc")) <> strModelloOri Then
                    'va risettato il modello
                    If oCldDocu.ValCodiceDb(NTSCStr(dttET.Rows(0)("et_modellidoc")), strDittaCorrente, "MODELLIDOC", "S", "", dttTmp, "", "", "") Then
                        If dttTmp.Rows.Count > 0 Then
                            bDevoCercarePeve = NTSCInt(dttTmp.Rows(0)("md_codtpbf")) > 0
                        End If
                    End If
                End If
                If bDevoCercarePeve Then
                    nNewTipobf = NTSCInt(dttTmp.Rows(0)("md_codtpbf"))
                End If
                dttET.Rows(0)("et_proforma") = "S"
            Else
                ' Other cases delegate the tipobf change; Return False still runs the Finally
                ' block.
                If Not CambiaTipoBFDocDestinInDuplicazione(strTiporkOld, strNewTipork) Then
                    Return False
                End If
            End If

            strInDuplicadocTiporkOrig = ""

            'Bug 4797
            If bSvuotaNoteDiStampaInDuplicazione Then
                dttET.Rows(0).Item("et_notecf") = String.Empty
            End If

            'eliminare numero doc fiscale esterno in dttETC
            If bDocEmesso Then
                dttETC.Rows(0)("tm_numdocex") = ""
            End If

            ' ec_ydeacd is zeroed on every line. A non-blank ec_codarfo unknown for the new
            ' et_conto is blanked. Otherwise, unless the type is Y or U, it is recomputed from
            ' ec_codart and also kept in xxo_codarfo.
            For i = 0 To dttEC.Rows.Count - 1
                With dttEC.Rows(i)
                    .Item("ec_ydeacd") = 0

                    'rimuovo i codici articolo per fornitore sconosciuti
                    If Not .Item("ec_codarfo").Equals(DBNull.Value) AndAlso
                       NTSCStr(.Item("ec_codarfo")).Trim <> "" AndAlso
                       oCldDocu.GetArticoloDaCodarfo(strDittaCorrente, NTSCInt(dttET.Rows(0)("et_conto")), NTSCStr(.Item("ec_codarfo"))).Trim = "" Then 'il codice è sconosciuto

                        .Item("ec_codarfo") = "".PadLeft(1)

                    ElseIf dttET.Rows(0)("et_tipork").ToString <> "Y" AndAlso
                           dttET.Rows(0)("et_tipork").ToString <> "U" Then

                        .Item("xxo_codarfo") = CType(oCleComm, CLELBMENU).TrovaCodarfoDaCodart(.Item("ec_codart").ToString, NTSCInt(dttET.Rows(0)("et_conto")), strDittaCorrente, bBD_CodArfo, .Item("ec_matric").ToString)
                        .Item("ec_codarfo") = .Item("xxo_codarfo")

                    End If
                End With
            Next

      ' Se non è proforma devo eliminare tutte le righe descrittive
      If Not bOldProforma Then
        ' Lines whose xxo_blocco is "S" or "D" are dropped only when the source was not a
        ' proforma.
        rows = dttEC.Select("xxo_blocco = 'S' OR xxo_blocco = 'D'")
        If rows.Length > 0 Then
          For i = rows.Length - 1 To 0 Step -1
            rows(i).Delete()
          Next
          dttEC.AcceptChanges()
        End If
      End If
      dttMOVCONA.Clear()
      ' SetAdded works only on Unchanged rows, so Modified rows are committed first. Every line is
      ' then Added and will be saved as a new row of the new document.
      For Each row As DataRow In dttEC.Rows
        If row.RowState = DataRowState.Unchanged Then
          row.SetAdded()
        ElseIf row.RowState = DataRowState.Modified Then
          row.AcceptChanges()
          row.SetAdded()
        End If

        If Not dttArti Is Nothing OrElse dttArti.Rows.Count = 0 Then
          oCldDocu.ValCodiceDb(NTSCStr(row("ec_codart")), strDittaCorrente, "ARTICO", "S", "", dttArti, "", "", "")
        End If
        ' AggiornaConai runs per line after dttMOVCONA was emptied above.
        AggiornaConai(row)
      Next

      'recupero descrizione articolo se è cambiata la lingua del conto
      If bCambiaCodlingRapp Then
        With dsShared.Tables("CORPO")
          For i = 0 To .Rows.Count - 1
            ' Lines with ec_codart "D" or "M" skip the ARTICO reload. The note is copied only when
            ' ar_pesoca is 0 and ar_note is not blank. If the new account has a non-zero
            ' an_codling, the ARTVAL text for that language overwrites the description.
            If NTSCStr(.Rows(i)("ec_codart")) <> "D" And NTSCStr(.Rows(i)("ec_codart")) <> "M" Then
              If oCldBoll.ValCodiceDb(NTSCStr(.Rows(i)("ec_codart")), strDittaCorrente, "ARTICO", "S", strDescArt, dttTmp, "", "", "") Then
                .Rows(i)("ec_descr") = strDescArt
                .Rows(i)("ec_desint") = NTSCStr(dttTmp.Rows(0)("ar_desint"))
                If NTSCDec(dttTmp.Rows(0)("ar_pesoca")) = 0 And NTSCStr(dttTmp.Rows(0)("ar_note")).Trim <> "" Then
                  'gestione nota predef.
                  .Rows(i)("ec_note") = NTSCStr(dttTmp.Rows(0)("ar_note"))
                End If
              End If
            End If

            If NTSCInt(dttNewConto.Rows(0)("an_codling")) <> 0 Then
              If oCldBoll.ValCodiceDb(NTSCStr(.Rows(i)("ec_codart")), strDittaCorrente, "ARTVAL", "S", strDescArt, dttTmp, NTSCStr(dttNewConto.Rows(0)("an_codling")), "", "") Then
                .Rows(i)("ec_descr") = strDescArt
                .Rows(i)("ec_desint") = NTSCStr(dttTmp.Rows(0)("ax_desint"))
              End If
            End If
            dttTmp.Clear()
            dttTmp.Dispose()
          Next
        End With
      End If
      dsShared.Tables("CORPO").AcceptChanges()

      ' Runs on the final et_tipobf, after every branch above has had its chance to change it.
      ControllaCoerenzaSerieTipoBFInDuplica(NTSCInt(dttET.Rows(0)("et_tipobf")))
      dsShared.AcceptChanges()

      ' The notice is raised only when rows were actually deleted in the block above.
      If bCancellatoOSS Then
        MyBase.ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 129563224214521484, "Avviso:" & vbCrLf &
             "Durante la duplicazione sono stati eliminati articoli OSS/IOSS che saranno ricreati, automaticamente, al salvataggio del documento.")))
      End If

      DuplicaDoc = True

    Catch ex As Exception
      GestErr(ex, Me, "")
    Finally
      ' Runs on every exit, including the early Exit Function and Return paths, so the copy flags
      ' never stay raised after a failed attempt.
      bInDuplicadoc = False
      strInDuplicadocTiporkOrig = ""
      bDuplicaAllole = bAllole
      bDisabilitaCheckAnnoData = bOldDisabilitaCheckAnnoData
      nDuplicaDoc_CambioTipoBF_AggiornaCausale = 0
    End Try
  End Function

End Class
