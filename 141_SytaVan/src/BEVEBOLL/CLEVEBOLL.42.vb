' Copies the withdrawal notes in dttNote into the open document, whose header is row 0 of dttET
' and whose body is dttEC. After checking that the notes can be merged and that no lock conflict
' stops the import, ImportaNote walks the notes in key order. With an empty body a note fills the
' header; otherwise its header fields are compared with the document and the user may refuse it.
' Each accepted note's rows go through ScriviRigaNota, and production-order rows also get phase
' rows in dttECIMP and processing rows through ScriviRigaLav, always reading the new line as the
' last row of dttEC. Tasks on new production rows are then validated, evaded documents reopened,
' locks re-added and totals recalculated.
Imports System.Data.SqlClient
Imports System.Math
Imports DevExpress.XtraEditors
Imports NTSBusinessLayer
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Imports SytaVan.History
Imports SytaVan.CLE__CLASS
Imports DevExpress.Utils
Imports SytaVan.CLS_WE_SECURITY
Imports SytaVan.CLS__CLADOC

Partial Public Class CLEVEBOLL
  Inherits CLEMGDOCU

#Region " Methods"

  ''' <summary>
  ''' Returns True when the import runs to the end, even if no row was actually imported, and False
  ''' when a check aborts it or when an exception is handled in Catch, where the Boolean result is
  ''' left at its default. Whatever the outcome, the Finally block empties the caller's dttNote, so
  ''' the caller cannot reuse the note list after the call.
  ''' </summary>
  Public Overridable Function ImportaNote(ByRef dttNote As DataTable) As Boolean
    Dim oEventArgs As NTSEventArgs = Nothing
    Dim dttNOTETest As New DataTable
    Dim dttImp As New DataTable
    Dim dttImpTott As New DataTable
    Dim rsTmp() As DataRow = Nothing
    Dim strMsgO As String = ""
    Dim strMsg As String = ""
    Dim i As Integer = 0
    ' -1 means "not yet computed": the IVA variation for processing discharges is worked out once,
    ' for the first note that reaches the row-reading step, and then reused for every later note
    ' and row.
    Dim nVariazCodIva As Integer = -1
    Dim bScaricoLavAttivo As Boolean = False
    Dim bScaricoLavPass As Boolean = False
    Dim strProforma As String = "N"
    Dim strProformaNOTA As String = "N"
    Dim nVariazCodIvaRiga As Integer = 0
    Dim bScaricoLavAttivoRiga As Boolean = False
    ' Lower bound handed to ScriviRigaNota; it takes the row's mo_ultagg or, when that is empty,
    ' 01/01/1900.
    Dim dtpMinData As Date = DateTime.MinValue
    Dim strWarningLock As String = ""
    Dim bEreditaDatiRiga As Boolean = False
    ' Both flags start True and are switched off the first time a note supplies a text longer than
    ' one character, so only the first such note in key order sets et_testonotacons and
    ' et_testonotafat.
    Dim bAggTestonote As Boolean = True
    Dim bAggTestonoteFat As Boolean = True
    Dim dttMOVORD As New DataTable
    Dim dttMOVORD_EXTRA As New DataTable
    Dim dttMOVORDY As New DataTable
    Dim dttMOVORDY_EXTRA As New DataTable
    Dim rowsRiga() As DataRow = Nothing
    Dim dQtaImportata As Decimal = 0
    Dim strSalcon As String = ""
    ' Highest body row numbers before the import; later filters "ec_riga > value" pick out only
    ' the rows this call adds. With an empty body they stay at 0 and -1 respectively.
    Dim nLastRigaT As Integer = 0
    Dim nLastRigaTG As Integer = -1
    Dim rsTmp2() As DataRow = Nothing
    Dim strAppoggioOut As String = ""
    Dim strRilasc As String = ""
    Dim strRilas As String = ""
    Dim dCostores As Decimal = 0
    Dim dQtares As Decimal = 0
    Dim dValresDef As Decimal = 0
    Dim strTipoDoc As String = ""
    Dim nTipobfTmp As Integer
    Dim tbCorrispondenza As DataTable
    Dim tbCorrispondenza_Import As DataTable
    Dim rowsNote() As DataRow
    Dim nIndexLav As Integer
    Dim rowNotaCorr As DataRow
    Dim bOKTestocompleto As Boolean
    Dim bCambiatoTipobf As Boolean
    Dim nDecimaliPagamento As Integer
    Dim nLastRigaTC As Integer
    Dim nRiga As Integer


    Try
      ' Reset so that only a kit reference raised during this import triggers AggRifKit after the
      ' note loop.
      Me.bKitDaOrdini = False

      ' Kept True while rows are added so totals are not recomputed line by line; it is put back
      ' to False both on the successful path and in Finally.
      Me.bNoCalcolaTotali = True

      'Memorizzo i dati fiscali per controllare l'incongruenza 
      'tra documento attuale e documento che dovrebbe essere evaso 
      If Me.ocldBase.ValCodiceDb(dttNote.Rows(0).Item("tm_tipobf").ToString, Me.strDittaCorrente, "TABTPBF", "N", "", dttNOTETest, "", "", "") Then
        If NTSCStr(dttNOTETest.Rows(0).Item("tb_tprofor")) = "S" Then strProformaNOTA = "S"
      End If
      dttNOTETest.Clear()
      dttNOTETest.Dispose()

      ' Comparing each note with the one before it is enough to prove they all match. With
      ' accounts A, A, B the second pair fails and the import stops. These checks only run when
      ' the header has no account yet and more than one note is selected.
      If NTSCInt(Me.dttET.Rows(0).Item("et_conto")) = 0 And dttNote.Rows.Count > 1 Then
        'Verifico che le note siano tutte intestate allo stesso conto
        '(altrimenti rischierei che per errore vengano scaricate
        'quantità relative ad altri clienti...)
        For i = 1 To dttNote.Rows.Count - 1
          If NTSCInt(dttNote.Rows(i - 1).Item("tm_conto")) <> NTSCInt(dttNote.Rows(i).Item("tm_conto")) Then
            'ERR: operazione interrotta. Le note selezionate non sono intestate tutte allo stesso cliente/fornitore
            oEventArgs = New NTSEventArgs("", Me.oApp.Tr(Me,
                                                           129584719128984375,
                                                           "Le note selezionate non sono intestate tutte allo stesso cliente/fornitore. Operazione interrotta."))
            Me.ThrowRemoteEvent(oEventArgs)
            Return False
          End If
          If NTSCStr(dttNote.Rows(i - 1).Item("tm_scorpo")) <> NTSCStr(dttNote.Rows(i).Item("tm_scorpo")) Then
            'ERR: le note selezionate non sono tutte con scorporo o senza scorporo dell'iva. Operazione interrotta
            If Me.nVariazioneScorporoInEvasione = 0 Then
              oEventArgs = New NTSEventArgs("", Me.oApp.Tr(Me,
                                                             131550379177978724,
                                                             "Le note selezionate non sono tutte con scorporo o senza scorporo dell'IVA. Operazione interrotta."))
              Me.ThrowRemoteEvent(oEventArgs)
              Return False
            End If
          End If
          If NTSCInt(dttNote.Rows(i - 1).Item("tm_valuta")) <> NTSCInt(dttNote.Rows(i).Item("tm_valuta")) Then
            'ERR: le note selezionate hanno valute differenti. Operazione interrotta
            oEventArgs = New NTSEventArgs("", Me.oApp.Tr(Me,
                                                           131550379448934909,
                                                           "Le note selezionate hanno valute differenti. Operazione interrotta."))
            Me.ThrowRemoteEvent(oEventArgs)
            Return False
          End If
        Next
      End If

      ' Header values captured before they can be overwritten: strProforma drives the -2 case
      ' below, and nTipobfTmp tells whether the tipobf actually changed.
      strProforma = NTSCStr(Me.dttET.Rows(0).Item("et_proforma"))
      nTipobfTmp = CLN__STD.NTSCInt(Me.dttET.Rows(0).Item("et_tipobf"))

      ' A header with no account adopts the first note's account; tipobf, warehouses and the
      ' OkTestata binding below are only done in this case.
      If NTSCInt(Me.dttET.Rows(0).Item("et_conto")) = 0 And dttNote.Rows.Count > 0 Then
        Me.dttET.Rows(0).Item("et_conto") = NTSCInt(dttNote.Rows(0).Item("tm_conto"))
        If nTipobfTmp <> NTSCInt(dttNote.Rows(0).Item("tm_tipobf")) Then


          '*****************************************************************************
          'Per i documenti di tipo proforma/pro-forma forzo il tipobf anche se diverso
          'da quello della testata. Questo per evitare che l'utente dopo aver evaso 
          'e salvato non si accorga che il tipo di documento non era quello proforma
          Select Case nIgnoraTipobfTestata1Ordine
            ' 0 always takes the note's tipobf, -1 keeps the header's, -2 takes the note's only
            ' when the header is not proforma; any other value leaves the header unchanged.
            Case 0
              Me.dttET.Rows(0).Item("et_tipobf") = NTSCInt(dttNote.Rows(0).Item("tm_tipobf"))
            Case -1

            Case -2
              If strProforma <> "S" Then
                Me.dttET.Rows(0).Item("et_tipobf") = NTSCInt(dttNote.Rows(0).Item("tm_tipobf"))
              Else
                Me.dttET.Rows(0).Item("et_tipobf") = nTipobfTmp
              End If
          End Select
          '*****************************************************************************
        End If

        'Proforma
        strProformaNOTA = "N"
        'Cerco se è proforma/pro-forma
        If Me.ocldBase.ValCodiceDb(Me.dttET.Rows(0).Item("et_tipobf").ToString, Me.strDittaCorrente, "TABTPBF", "N", "", dttNOTETest, "", "", "") AndAlso
           dttNOTETest.Rows.Count > 0 AndAlso
           NTSCStr(dttNOTETest.Rows(0).Item("tb_tprofor")) = "S" Then
          strProformaNOTA = "S"
        End If
        ' The user is told only when the proforma status of the resulting tipobf differs from the
        ' header's and the tipobf really changed. Example: header tipobf 5 with et_proforma N,
        ' first note tipobf 7 flagged proforma in TABTPBF, setting 0: et_tipobf becomes 7,
        ' strProformaNOTA is S, and the message is raised.
        If strProforma <> strProformaNOTA And nTipobfTmp <> NTSCInt(Me.dttET.Rows(0).Item("et_tipobf")) Then
          'INFO: il campo 'Proforma' è stato aggiornato
          oEventArgs = New NTSEventArgs("", Me.oApp.Tr(Me,
                                                         132651196783919655,
                                                         "Il campo 'Proforma' è stato aggiornato."))
          Me.ThrowRemoteEvent(oEventArgs)
        End If

        ' A foreign-currency header with zero exchange rate stops the import before any row is
        ' written.
        If NTSCInt(Me.dttET.Rows(0).Item("et_valuta")) <> 0 And
           NTSCDec(Me.dttET.Rows(0).Item("et_cambio")) = 0 Then
          'ERR: Per importare documenti in valuta, prima occorre aver salvato 
          ' il cambio in vigore alla data del documento nella tabella dei cambi. Operazione interrotta.
          oEventArgs = New NTSEventArgs("", Me.oApp.Tr(Me,
                                                         131550382198434699,
                                                         "Per importare documenti in valuta, prima occorre " &
                                                         "aver salvato il cambio in vigore alla data del documento " &
                                                         "nella tabella dei cambi. Operazione interrotta."))
          Me.ThrowRemoteEvent(oEventArgs)

          Return False
        End If

        If NTSCInt(Me.dttTabucamTesta?.Rows(0).Item("tb_codcaum")) <> NTSCInt(Me.dttET.Rows(0).Item("et_causale")) Then
          'Ricarico i dati della causale per sicurezza o l'utente potrebbe aver cambiato causale manualmente prima di 
          ' aver importato le note
          dttTabucamTesta = New DataTable
          ' The causal lookup table is replaced with a fresh one for the header's current causal,
          ' so tb_causec below is read from the causal actually set on the document.
          Me.oCldBoll.ValCodiceDb(NTSCInt(Me.dttET.Rows(0).Item("et_causale")).ToString, Me.strDittaCorrente, "TABCAUM", "N", "", dttTabucamTesta, "", "", "")
        End If
        'Se la causale per la quale sto importando una nota è di magazzino (causec=1), allora aggiorno i 
        'campi di magazzino con quelli della nota
        If NTSCInt(Me.dttTabucamTesta.Rows(0).Item("tb_causec")) <> 0 And
           NTSCInt(Me.dttET.Rows(0).Item("et_magaz2")) = 0 Then
          If Not bIgnoraMagTestata1Ordine Then
            Me.dttET.Rows(0).Item("et_magaz") = NTSCInt(dttNote.Rows(0).Item("tm_magaz"))
            Me.dttET.Rows(0).Item("et_magaz2") = NTSCInt(dttNote.Rows(0).Item("tm_magaz2"))
          End If
        End If

        'Lego il cliente/fornitore ai vari archivi, aggiornando i dati 
        'della testata documento
        If Not Me.OkTestata Then
          ' A failed binding stops the import before locks are checked or rows read; header values
          ' already assigned remain in dttET and are accepted in Finally.
          Return False
        End If
      End If


      '###########################################################
      ' Controllo se sono in corso delle modifiche da parte di 
      ' altri operatori

      For Each rowNota As DataRow In dttNote.Rows
        'Controllo se la nota è in uso da parte di altri operatori
        Me.DocumentLockCheck(rowNota.Item("tm_tipork").ToString,
                             NTSCInt(rowNota.Item("tm_anno")),
                             rowNota.Item("tm_serie").ToString,
                             NTSCInt(rowNota.Item("tm_numdoc")),
                             0,
                             strWarningLock)
        ' A non-empty warning means another operator holds the note. With setting -1 the user is
        ' only warned and the import continues; with 1 the document is marked not savable and the
        ' import is abandoned; with any other value the warning is ignored.
        If strWarningLock.Trim <> "" Then
          If nControllaConcorrenzaOggetti = -1 Then
            'INFO: Potrebbe non essere possibile salvare il documento in apertura se il primo operatore apporterà delle modifiche.
            'Diversamente se modifichiamo il documento sarà il primo operatore a perdere il lavoro svolto.
            oEventArgs = New NTSEventArgs("",
                                          strWarningLock & vbCrLf &
                                          Me.oApp.Tr(Me,
                                                          129179706622578125,
                                                          "Potrebbe non essere possibile salvare il " &
                                                          "documento in apertura se il primo operatore " &
                                                          "apporterà delle modifiche." & vbCrLf &
                                                          "Diversamente se modifichiamo il documento sarà il " &
                                                          "primo operatore a perdere il lavoro svolto."))
            Me.ThrowRemoteEvent(oEventArgs)
          End If
          If Me.nControllaConcorrenzaOggetti = 1 Then
            bDocumentLockNoSave = True
            'INFO: Importazione note di prelievo annullata
            oEventArgs = New NTSEventArgs("",
                                          strWarningLock & vbCrLf &
                                          Me.oApp.Tr(Me,
                                                          129179706605458984,
                                                          "Importazione note di prelievo annullata."))
            Me.ThrowRemoteEvent(oEventArgs)
            Return False
          End If
        End If
      Next

      'Se il campo non è presente nelle impostazioni il default è 0,
      ' cioè non si ereditano i dati delle bolle
      If CBool(Me.oCldBoll.GetSettingBusDitt(Me.strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "EreditaRiferimentiChiamata", "0", NTSCStr(Me.dttET.Rows(0).Item("et_tipork")), "0")) Then
        ' When the setting is on, bEreditaDatiRiga stays True only if every row refers to the same
        ' note as the first: tipork and serie are compared ignoring case, anno and numdoc as text.
        ' Two rows of note B/2024/A/15 keep it True; adding B/2024/A/16 turns it False. It only
        ' decides whether et_codchia is copied.
        nIndexLav = 0
        rowsNote = dttNote.Select("", "tm_tipork, tm_anno, tm_serie, tm_numdoc")
        'Eredito il centro di costo ed il codice task solo se si stanno importando i dati 
        ' di un'unica bolla
        bEreditaDatiRiga = True
        If rowsNote.Length > 1 Then
          For nIndexLav = 1 To rowsNote.Length - 1
            If rowsNote(nIndexLav).Item("tm_tipork").ToString.ToUpper <> rowsNote(0).Item("tm_tipork").ToString.ToUpper Or
               rowsNote(nIndexLav).Item("tm_anno").ToString <> rowsNote(0).Item("tm_anno").ToString Or
               rowsNote(nIndexLav).Item("tm_serie").ToString.ToUpper <> rowsNote(0).Item("tm_serie").ToString.ToUpper Or
               rowsNote(nIndexLav).Item("tm_numdoc").ToString <> rowsNote(0).Item("tm_numdoc").ToString Then
              bEreditaDatiRiga = False
              Exit For
            End If
          Next
        End If
      End If

      tbCorrispondenza = Nothing
      tbCorrispondenza_Import = Nothing
      ' Field correspondence tables are built once from the first note's keys: the header table is
      ' applied right away, and the import table is reused for every line written from any note.
      Me.GAP_GetCorrispondenzaCampi_Evasione(dttNote.Rows(0).Item("tm_tipork").ToString,
                                             dttNote.Rows(0).Item("tm_serie").ToString,
                                             NTSCInt(dttNote.Rows(0).Item("tm_tipobf")),
                                             NTSCInt(dttNote.Rows(0).Item("tm_conto")),
                                             tbCorrispondenza,
                                             tbCorrispondenza_Import)

      Me.GAP_SetCorrispondenzaCampi_Evasione(True, Me.dttET.Rows(0), dttNote.Rows(0), tbCorrispondenza)

      ' Taken from the last row of a descending sort on ec_riga, that is the highest row number,
      ' not the last row in table order.
      nLastRigaT = 0
      If Me.dttEC.Rows.Count > 0 Then
        nLastRigaT = NTSCInt(Me.dttEC.Select("", "ec_riga DESC")(0).Item("ec_riga"))
      End If

      If Me.dttEC.Rows.Count > 0 Then
        nLastRigaTG = NTSCInt(Me.dttEC.Select("", "ec_riga DESC")(0).Item("ec_riga"))
      End If

      ' Sorting by document key fixes which note reaches the empty-body branch first and therefore
      ' which note initialises the header.
      rowsNote = dttNote.Select("", "tm_tipork, tm_anno, tm_serie, tm_numdoc")
      For nIndexLav = 0 To rowsNote.Length - 1
        rowNotaCorr = rowsNote(nIndexLav)

        ' The body is empty for the first note, and also for a later note when the earlier ones
        ' added no rows, in which case that note initialises the header again.
        If Me.dttEC.Rows.Count = 0 Then
          bOKTestocompleto = False
          With rowNotaCorr
            Me.DecodificaTipoNota(dttNote.Rows(0).Item("tm_tipork").ToString, strTipoDoc)
            strMsg = Me.oApp.Tr(Me,
                                128734888842433839,
                                "Attenzione! I seguenti campi della " & strTipoDoc & " serie '|" & .Item("tm_serie").ToString & "|' " &
                                "numero |" & .Item("tm_numdoc").ToString & "| differiscono dal " &
                                "documento corrente:" & vbCrLf & vbCrLf)
            strMsgO = ""

            ' Only when exemption codes are not carried over are differences in exemption and
            ' withholding codes put to the user. NO skips this note; YES sets bOKTestocompleto,
            ' which later stops et_codivaspeinc from being copied.
            If Not Me.bRiportaCodeseInEvasione Then
              If NTSCInt(.Item("tm_codese")) <> NTSCInt(Me.dttET.Rows(0).Item("et_codese")) Then
                strMsgO &= Me.oApp.Tr(Me,
                                      128734888923553839,
                                      "- Codice esenzione |" & NTSCInt(.Item("tm_codese")).ToString & "|" & vbCrLf)
              End If
              If NTSCInt(.Item("tm_codrtac")) <> NTSCInt(Me.dttET.Rows(0).Item("et_codrtac")) Then
                strMsgO &= Me.oApp.Tr(Me,
                                      133537740886841311,
                                      "- Codice assoggettamento ritenuta d'acconto |" & NTSCInt(.Item("tm_codrtac")).ToString & "|" & vbCrLf)
              End If
              If strMsgO <> "" Then
                'CONF: Forzare l'inserimento della ??? (bolla/fattura/ordine)?
                strMsgO = strMsg & strMsgO &
                                  vbCrLf &
                                  Me.oApp.Tr(Me,
                                                  128734889013565839,
                                                  "Forzare l'inserimento della " & strTipoDoc & "?")
                oEventArgs = New NTSEventArgs("MSG_YESNO", strMsgO)
                Me.ThrowRemoteEvent(oEventArgs)
                If oEventArgs.RetValue = "NO" Then
                  strMsgO = ""
                  Continue For
                End If
                bOKTestocompleto = True
              End If
            End If
            strMsgO = ""

            'Se la chiave dell'ordine non è uguale a quella corrente,
            'allora devo valorizzare la testata documento e le righe...
            Me.TESTA_InitSetFileds(Me.dttET.Rows(0))

            If bRiportaCambio1Nota Then
              Me.dttET.Rows(0).Item("et_cambio") = .Item("tm_cambio")
            End If

            '************************************************************************
            'Ignoro la modifica del tipobf solo ed unicamente 
            'se il documento in cui sto eseguendo l'evasione 
            'non è un proforma/pro-forma. Questo per evitare che un documento non 
            'proforma/pro-forma diventi proforma/pro-forma
            'E' meglio ammettere di dover nuovamente modificare 
            'i dati piuttosto che ritrovarsi 
            'il documento come proforma/pro-forma non voluto

            If Not Me.bIgnoraTipobfTestataNotaPrelievo Then
              If NTSCStr(Me.dttET.Rows(0).Item("et_proforma")) = "N" Then
                bCambiatoTipobf = bInImportRigheNota
                bInImportRigheNota = True

                Me.dttET.Rows(0).Item("et_tipobf") = .Item("tm_tipobf")

                bInImportRigheNota = bCambiatoTipobf
              Else


              End If

            End If
            '************************************************************************

            Me.dttET.Rows(0).Item("et_scorpo") = .Item("tm_scorpo")
            Me.dttET.Rows(0).Item("et_flspinc") = .Item("tm_flspinc")

            ' Payment data move only when the note has a payment code and belongs to the header's
            ' account. The due date is recomputed with CalcolaDataScadenza from the header's
            ' tipork, et_datpar and document date. Under setting -1 it is replaced by the note's
            ' date when that date is not before the document date and the payment's tb_decpaga
            ' equals 4. Example: document 10/03, note due 30/04, tb_decpaga 4, so et_datapag
            ' becomes 30/04.
            If NTSCInt(.Item("tm_codpaga")) > 0 And NTSCInt(.Item("tm_conto")) = NTSCInt(dttET.Rows(0).Item("et_conto")) Then
              'Riporto sulla testata il codice e la data di pagamento
              Me.dttET.Rows(0).Item("et_codpaga") = .Item("tm_codpaga")
              Me.dttET.Rows(0).Item("et_datapag") = CalcolaDataScadenza(NTSCStr(Me.dttET.Rows(0).Item("et_tipork")),
                                                                        NTSCStr(Me.dttET.Rows(0).Item("et_datpar")),
                                                                        NTSCDate(Me.dttET.Rows(0).Item("et_datdoc")).ToShortDateString())

              If Me.nEvasione_RiportaDataPagamentoDiversa = -1 AndAlso NTSCDate(Me.dttET.Rows(0).Item("et_datdoc")) <= NTSCDate(.Item("tm_datapag")) Then
                Dim dttPAGA As New DataTable

                Me.oCldBoll.ValCodiceDb(NTSCStr(Me.dttET.Rows(0).Item("et_codpaga")), Me.strDittaCorrente, "TABPAGA", "N", "", dttPAGA, "", "", "")
                If dttPAGA.Rows.Count > 0 Then
                  If NTSCInt(dttPAGA.Rows(0).Item("tb_decpaga")) = 4 Then
                    Me.dttET.Rows(0).Item("et_datapag") = .Item("tm_datapag")
                  End If
                End If
                dttPAGA.Clear()
                dttPAGA.Dispose()
              End If
            End If

            ' And binds inside the first parenthesis only. With setting -1 any difference in
            ' coddest or contodest asks the user; with 1 only a contodest difference asks. Any
            ' answer other than YES skips the note, keeping the header fields already assigned.
            ' Other setting values copy both destination fields silently.
            If Me.nNonRilevareCodDestInEvasione = -1 OrElse Me.nNonRilevareCodDestInEvasione = 1 Then
              If (Me.nNonRilevareCodDestInEvasione = -1 AndAlso
                   NTSCInt(Me.dttET.Rows(0).Item("et_coddest")) <> NTSCInt(.Item("tm_coddest"))) OrElse
                    NTSCInt(Me.dttET.Rows(0).Item("et_contodest")) <> NTSCInt(.Item("tm_contodest")) Then
                'WARN: Si sta evadendo una nota di prelievo con destinazione diversa da quella del documento.
                '        Continuare l'importazione?
                oEventArgs = New NTSEventArgs("MSG_YESNO",
                                               Me.oApp.Tr(Me,
                                                               131824194846024556,
                                                               "Si sta evadendo una nota di prelievo con destinazione " &
                                                               "diversa da quella del documento. " &
                                                               "Continuare l'importazione?"))
                Me.ThrowRemoteEvent(oEventArgs)
                If oEventArgs.RetValue <> "YES" Then
                  Continue For
                End If
              End If
            Else
              Me.dttET.Rows(0).Item("et_contodest") = .Item("tm_contodest")
              Me.dttET.Rows(0).Item("et_coddest") = .Item("tm_coddest")
            End If

            ' Equivalent to bNew Or Not bBloccaAgente1: a new document always takes the note's
            ' agent, an existing one only when its agent is not blocked.
            If Me.bNew Or (Not Me.bNew And Not Me.bBloccaAgente1) Then
              Me.dttET.Rows(0).Item("et_codagen") = .Item("tm_codagen")
            End If
            Me.dttET.Rows(0).Item("et_listino") = .Item("tm_listino")
            Me.dttET.Rows(0).Item("et_controp") = .Item("tm_controp")
            Me.dttET.Rows(0).Item("et_scont1") = .Item("tm_scont1")
            Me.dttET.Rows(0).Item("et_scont2") = .Item("tm_scont2")
            Me.dttET.Rows(0).Item("et_scopag") = .Item("tm_scopag")
            Me.dttET.Rows(0).Item("et_scopagaf") = .Item("tm_scopagaf")

            If Me.bRiportaCodeseInEvasione Then
              Me.dttET.Rows(0).Item("et_codese") = .Item("tm_codese")
            End If

            ' For a new document with an exemption code and scorporo S, and without the company
            ' option that allows both, scorporo is forced to N and the note is skipped.
            ' Retail-originated documents get no message.
            If (Me.nVariazioneScorporoInEvasioneNote = -1 AndAlso Me.bNew) And
               NTSCInt(Me.dttET.Rows(0).Item("et_codese")) <> 0 And Me.dttET.Rows(0).Item("et_scorpo").ToString = "S" Then
              If Not CBool(oCldBoll.GetSettingBus("OPZIONI", ".", ".", "DocScorporoConCodeseTesta", "0", " ", "0")) Then
                If bDocDaRetail = False Then
                  'INFO: Un documento in esenzione non può essere di tipo IVA inclusa (scorporo).
                  'Il flag 'scorporo' verrà deselezionato e il documento sarà scartato.
                  oEventArgs = New NTSEventArgs("MSG_INFO",
                                                Me.oApp.Tr(Me,
                                                                133432170855532933,
                                                                "Un documento in esenzione non può essere di tipo IVA inclusa (scorporo)." &
                                                                " Il flag 'scorporo' verrà deselezionato e il documento " & oApp.TraduciTipoRk(NTSCStr(.Item("tm_tipork")), False) &
                                                                "  numero |" & CStr(NTSCInt(.Item("tm_numdoc"))) & "| serie '|" & NTSCStr(.Item("tm_serie")) & "' sarà scartato."))
                  Me.ThrowRemoteEvent(oEventArgs)
                End If
                Me.dttET.Rows(0).Item("et_scorpo") = "N"

                Continue For
              End If
            End If

            'Causale della nota per importazione senza valorizzare la testata ordine
            If NTSCStr(Me.dttET.Rows(0).Item("et_proforma")) <> "S" Then
              'La causale la carico solo se voglio il flag di hold causale
              If bMantieniCausaliTestata1Nota Then Me.dttET.Rows(0).Item("et_causale") = .Item("tm_causale")
            End If
            'Riporto anche i magazzini sulla testata
            If Not bIgnoraMagTestata1Ordine Then
              Me.dttET.Rows(0).Item("et_magaz") = .Item("tm_magaz")
              Me.dttET.Rows(0).Item("et_magaz2") = .Item("tm_magaz2")
            End If

            'Codice magazzino impegni
            Me.dttET.Rows(0).Item("et_magimp") = .Item("tm_magimp")

            Me.dttET.Rows(0).Item("et_speaccv") = .Item("tm_speaccv")

            ' The local-currency accessory expense is copied only when the document has no
            ' currency or the foreign-currency value just copied is zero. A header in currency
            ' with speaccv 12 keeps its own et_speacc.
            If NTSCInt(Me.dttET.Rows(0).Item("et_valuta")) = 0 Or
               NTSCDec(Me.dttET.Rows(0).Item("et_speaccv")) = 0 Then
              Me.dttET.Rows(0).Item("et_speacc") = .Item("tm_speacc")
            End If

            Me.dttET.Rows(0).Item("et_speimbv") = .Item("tm_speimbv")
            If NTSCInt(Me.dttET.Rows(0).Item("et_valuta")) = 0 Or
               NTSCDec(Me.dttET.Rows(0).Item("et_speimbv")) = 0 Then
              Me.dttET.Rows(0).Item("et_speimb") = .Item("tm_speimb")
            End If

            'La nota di prelievo ha la possibilità di portarsi dietro il 
            'flag relativo ai documenti incassati...
            Me.dttET.Rows(0).Item("et_pagatov") = NTSCDec(IIf(bRiportaIncassato1Nota, .Item("tm_pagatov"), 0))
            Me.dttET.Rows(0).Item("et_pagato") = NTSCDec(IIf(bRiportaIncassato1Nota, .Item("tm_pagato"), 0))

            'Eventuale abbuono riportato dalla nota di prelievo alla bolla/fattura
            Me.dttET.Rows(0).Item("et_abbuonov") = NTSCDec(IIf(bRiportaAbbuono1Nota, .Item("tm_abbuonov"), 0))
            Me.dttET.Rows(0).Item("et_abbuono") = NTSCDec(IIf(bRiportaAbbuono1Nota, .Item("tm_abbuono"), 0))

            Me.dttET.Rows(0).Item("et_vettor") = .Item("tm_vettor")
            Me.dttET.Rows(0).Item("et_vettor2") = .Item("tm_vettor2")
            Me.dttET.Rows(0).Item("et_acuradi") = .Item("tm_acuradi")

            Me.dttET.Rows(0).Item("et_porto") = .Item("tm_porto")

            Me.dttET.Rows(0).Item("et_annotco") = .Item("tm_annotco")

            Me.dttET.Rows(0).Item("et_codstag") = .Item("tm_codstag")
            Me.dttET.Rows(0).Item("et_codcfam") = .Item("tm_codcfam")

            Me.dttET.Rows(0).Item("et_coddest2") = .Item("tm_coddest2")
            Me.dttET.Rows(0).Item("et_codagen2") = .Item("tm_codagen2")
            Me.dttET.Rows(0).Item("et_codagen3") = .Item("tm_codagen3")
            Me.dttET.Rows(0).Item("et_codagen4") = .Item("tm_codagen4")
            Me.dttET.Rows(0).Item("et_codagen5") = .Item("tm_codagen5")

            '*****************************************
            'Gestione nuovo campo riferimento
            If NTSCStr(Me.dttET.Rows(0).Item("et_riferim")).Trim = "" Then
              Me.dttET.Rows(0).Item("et_riferim") = NTSCStr(.Item("tm_riferim"))
            End If
            '*****************************************

            '*****************************************
            'Gestione nuovo campo note
            If NTSCStr(Me.dttET.Rows(0).Item("et_note")).Trim = "" Then
              Me.dttET.Rows(0).Item("et_note") = NTSCStr(.Item("tm_note"))
            End If
            '*****************************************

            Me.dttET.Rows(0).Item("et_commeca") = .Item("tm_commeca")
            Me.dttET.Rows(0).Item("et_subcommeca") = .Item("tm_subcommeca")
            Me.dttET.Rows(0).Item("et_codaspe") = .Item("tm_codaspe")
            Me.dttET.Rows(0).Item("et_aspetto") = .Item("tm_aspetto")
            Me.dttET.Rows(0).Item("et_caustra") = .Item("tm_caustra")
            Me.dttET.Rows(0).Item("et_codcena") = .Item("tm_codcena")
            Me.dttET.Rows(0).Item("et_coddivi") = .Item("tm_coddivi")
            Me.dttET.Rows(0).Item("et_codcli") = .Item("tm_codcli")

            ' With the setting on, the header keeps its own bank, ABI and CAB data.
            If Not Me.bNonRiportareAbiCabBancaInEvasione Then
              Me.dttET.Rows(0).Item("et_abi") = .Item("tm_abi")
              Me.dttET.Rows(0).Item("et_cab") = .Item("tm_cab")

              'Le banche della testata vengono riprese dalla nota di prelievo,
              ' altrimenti fatture derivate diverse della stessa anagrafica
              ' riprenderebbero le banche della prima derivata.
              Me.dttET.Rows(0).Item("et_banc1") = NTSCStr(.Item("tm_banc1"))
              Me.dttET.Rows(0).Item("et_banc2") = NTSCStr(.Item("tm_banc2"))
              Me.dttET.Rows(0).Item("et_codbanc") = .Item("tm_codbanc")
            End If

            ' Packages and weights are added to the header's values, not replaced: header 2
            ' packages plus note 3 gives 5. Automatic recalculation of packages and weights is
            ' turned off so the summed values are kept.
            If bRiportaPesoColliNota Then
              Me.dttET.Rows(0).Item("et_totcoll") = NTSCDec(Me.dttET.Rows(0).Item("et_totcoll")) + NTSCDec(.Item("tm_totcoll"))
              Me.dttET.Rows(0).Item("et_peso") = NTSCDec(Me.dttET.Rows(0).Item("et_peso")) + NTSCDec(.Item("tm_peso"))
              Me.dttET.Rows(0).Item("et_pesonetto") = NTSCDec(Me.dttET.Rows(0).Item("et_pesonetto")) + NTSCDec(.Item("tm_pesonetto"))
              Me.bCalcolaColli = False
              Me.bCalcolaPesoLordo = False
              Me.bCalcolaPesoNetto = False
            End If

            Me.dttET.Rows(0).Item("et_contfatt") = .Item("tm_contfatt")

            ' The call reference moves only when every selected row belongs to a single note, as
            ' decided by bEreditaDatiRiga.
            If bEreditaDatiRiga Then
              Me.dttET.Rows(0).Item("et_codchia") = .Item("tm_codchia")
            End If

            ' A zero contract code on the note leaves the header's contract code untouched.
            If NTSCInt(.Item("tm_codappa")) <> 0 Then
              Me.dttET.Rows(0).Item("et_codappa") = .Item("tm_codappa")
            End If

            Me.dttET.Rows(0).Item("et_cup") = .Item("tm_cup")
            Me.dttET.Rows(0).Item("et_cig") = .Item("tm_cig")
            Me.dttET.Rows(0).Item("et_riferimpa") = .Item("tm_riferimpa")
            Me.dttET.Rows(0).Item("et_datordpa") = .Item("tm_datordpa")

            'Se non ho calcolato prima il codice iva delle spese incasso da imponibmaggiore
            If Not Me.oApp.oGvar.IvaSpeseIncassoDaImponibMaggiore AndAlso
               NTSCInt(Me.dttET.Rows(0).Item("et_codese")) = 0 Then
              If Not bOKTestocompleto Then
                Me.dttET.Rows(0).Item("et_codivaspeinc") = .Item("tm_codivaspeinc")
              End If
            End If

            Me.dttET.Rows(0).Item("et_codrtac") = .Item("tm_codrtac")

            Me.dttET.Rows(0).Item("et_codviag") = .Item("tm_codviag")
          End With
          ' The header is rebound after every initialisation; a failure stops the whole import.
          If Not Me.OkTestata Then
            Return False
          End If
        Else
          With rowNotaCorr
            ' With rows already in the body, the header is not rebuilt: a missing shipping code is
            ' filled from the note, and the other fields are compared with it.
            If NTSCInt(Me.dttET.Rows(0).Item("et_codviag")) = 0 Then
              Me.dttET.Rows(0).Item("et_codviag") = NTSCInt(.Item("tm_codviag"))
            End If

            strMsgO = ""
            Me.DecodificaTipoNota(dttNote.Rows(0).Item("tm_tipork").ToString, strTipoDoc)
            strMsg = Me.oApp.Tr(Me,
                                128581069784687500,
                                "Attenzione! I seguenti campi della " & strTipoDoc & " serie '|" & .Item("tm_serie").ToString & "|' " &
                                "numero |" & .Item("tm_numdoc").ToString & "|, differiscono dal " &
                                "documento corrente:" & vbCrLf & vbCrLf)
            ' When the public-administration check is on, any case-insensitive difference in CUP,
            ' CIG or order reference skips the note with a plain message, without asking.
            If bControlloCoerenzaDatiPA_InEvas Then
              If NTSCStr(.Item("tm_cup")).ToUpper <>
                   NTSCStr(Me.dttET.Rows(0).Item("et_cup")).ToUpper Then
                strMsgO &= Me.oApp.Tr(Me,
                                      133249791725616738,
                                      "- Codice CUP |" & NTSCStr(.Item("tm_cup")).ToString & "|" &
                                      vbCrLf)
              End If
              If NTSCStr(.Item("tm_cig")).ToUpper <>
                   NTSCStr(Me.dttET.Rows(0).Item("et_cig")).ToUpper Then
                strMsgO &= Me.oApp.Tr(Me,
                                      133249791757372955,
                                      "- Codice CIG |" & NTSCStr(.Item("tm_cig")).ToString & "|" &
                                      vbCrLf)
              End If
              If NTSCStr(.Item("tm_riferimpa")).ToUpper <>
                   NTSCStr(Me.dttET.Rows(0).Item("et_riferimpa")).ToUpper Then
                strMsgO &= Me.oApp.Tr(Me,
                                      133249791775801155,
                                      "- Riferimento ordine P.A. |" & NTSCStr(.Item("tm_riferimpa")).ToString & "|" &
                                      vbCrLf)
              End If
              If strMsgO <> "" Then
                'INFO: La riga non verrà acquisita
                oEventArgs = New NTSEventArgs("",
                                              strMsg & strMsgO & vbCrLf &
                                              Me.oApp.Tr(Me,
                                                              133249791797333057,
                                                              "La riga non verrà acquisita"))
                Me.ThrowRemoteEvent(oEventArgs)
                Continue For
              End If
            End If
            strMsgO = ""

            ' Differences are collected into strMsgO and shown in a single question below. For
            ' payment, an empty header code simply adopts the note's code; a difference is listed
            ' only when the note's code is nonzero.
            If NTSCDec(.Item("tm_scont1")) <> NTSCDec(Me.dttET.Rows(0).Item("et_scont1")) Then
              strMsgO &= Me.oApp.Tr(Me,
                                    128734889140257839,
                                    "- Sconto 1 di testata |" & NTSCDec(.Item("tm_scont1")).ToString(oApp.FormatSconti) & "%|" & vbCrLf)

            End If
            If NTSCDec(.Item("tm_scont2")) <> NTSCDec(Me.dttET.Rows(0).Item("et_scont2")) Then
              strMsgO &= Me.oApp.Tr(Me,
                                    128734889207025839,
                                    "- Sconto 2 di testata |" & NTSCDec(.Item("tm_scont2")).ToString(oApp.FormatSconti) & "%|" & vbCrLf)
            End If
            If NTSCInt(.Item("tm_codpaga")) <> NTSCInt(Me.dttET.Rows(0).Item("et_codpaga")) Then
              If NTSCInt(Me.dttET.Rows(0).Item("et_codpaga")) = 0 And
                 NTSCInt(.Item("tm_codpaga")) <> 0 Then
                Me.dttET.Rows(0).Item("et_codpaga") = NTSCInt(.Item("tm_codpaga"))
              Else
                If NTSCInt(.Item("tm_codpaga")) <> 0 Then
                  strMsgO &= Me.oApp.Tr(Me,
                                        128581681255000000,
                                        "- Codice pagamento |" & NTSCInt(.Item("tm_codpaga")).ToString & "|" & vbCrLf)
                End If
              End If
            End If

            ' Decimals of the header's payment code decide whether the due date is compared; the
            ' date is listed only under the same setting and date condition used when initialising
            ' the header.
            nDecimaliPagamento = 0
            With Me.dttET.Rows(0)
              If NTSCInt(.Item("et_codpaga")) > 0 AndAlso
                 Me.ocldBase.ValCodiceDb(NTSCStr(.Item("et_codpaga")),
                                         strDittaCorrente,
                                         "TABPAGA",
                                         "N",
                                         "",
                                         dttNOTETest,
                                         "",
                                         "",
                                         "") Then
                nDecimaliPagamento = NTSCInt(dttNOTETest.Rows(0).Item("tb_decpaga"))
              End If
            End With

            If nDecimaliPagamento = 4 Then
              If NTSCDate(.Item("tm_datapag")) <> NTSCDate(Me.dttET.Rows(0).Item("et_datapag")) Then
                If Me.nEvasione_RiportaDataPagamentoDiversa = -1 AndAlso NTSCDate(Me.dttET.Rows(0).Item("et_datdoc")) <= NTSCDate(.Item("tm_datapag")) Then
                  strMsgO &= Me.oApp.Tr(Me,
                                        132615614315506240,
                                        "- Data pagamento |" & NTSCDate(.Item("tm_datapag")).ToShortDateString() & "|" & vbCrLf)
                End If
              End If
            End If
            If NTSCInt(.Item("tm_tipobf")) <> NTSCInt(Me.dttET.Rows(0).Item("et_tipobf")) Then
              strMsgO &= Me.oApp.Tr(Me,
                                    128581681603750000,
                                    "- Codice tipo Bolla/Fattura |" & NTSCInt(.Item("tm_tipobf")).ToString & "|" & vbCrLf)
            End If
            If NTSCDec(.Item("tm_scopag")) <> NTSCDec(Me.dttET.Rows(0).Item("et_scopag")) Then
              strMsgO &= Me.oApp.Tr(Me,
                                    128581682388593750,
                                    "- Sconto pagamento |" & NTSCDec(.Item("tm_scopag")).ToString & "|" & vbCrLf)
            End If
            If NTSCDec(.Item("tm_scopagaf")) <> NTSCDec(Me.dttET.Rows(0).Item("et_scopagaf")) Then
              strMsgO &= Me.oApp.Tr(Me,
                                    128581682388593751,
                                    "- Sconto pagamento finanziario |" & NTSCDec(.Item("tm_scopagaf")).ToString & "|" & vbCrLf)
            End If
            ' Agent codes are compared only when bMandati is False.
            If bMandati = False Then
              If NTSCInt(.Item("tm_codagen")) <> NTSCInt(Me.dttET.Rows(0).Item("et_codagen")) Then
                strMsgO &= Me.oApp.Tr(Me,
                                      128581682617187500,
                                      "- Codice agente |" & NTSCInt(.Item("tm_codagen")).ToString & "|" & vbCrLf)
              End If
              If NTSCInt(.Item("tm_codagen2")) <> NTSCInt(Me.dttET.Rows(0).Item("et_codagen2")) Then
                strMsgO &= Me.oApp.Tr(Me,
                                      128581682814843750,
                                      "- Codice agente2 |" & NTSCInt(.Item("tm_codagen2")).ToString & "|" & vbCrLf)
              End If
              If NTSCInt(.Item("tm_codagen3")) <> NTSCInt(Me.dttET.Rows(0).Item("et_codagen3")) Then
                strMsgO &= Me.oApp.Tr(Me,
                                      130915549895657367,
                                      "- Codice agente3 |" & NTSCInt(.Item("tm_codagen3")).ToString & "|" & vbCrLf)
              End If
              If NTSCInt(.Item("tm_codagen4")) <> NTSCInt(Me.dttET.Rows(0).Item("et_codagen4")) Then
                strMsgO &= Me.oApp.Tr(Me,
                                      130915549943579233,
                                      "- Codice agente4 |" & NTSCInt(.Item("tm_codagen4")).ToString & "|" & vbCrLf)
              End If
              If NTSCInt(.Item("tm_codagen5")) <> NTSCInt(Me.dttET.Rows(0).Item("et_codagen5")) Then
                strMsgO &= Me.oApp.Tr(Me,
                                      130915549984453301,
                                      "- Codice agente5 |" & NTSCInt(.Item("tm_codagen5")).ToString & "|" & vbCrLf)
              End If
            End If

            If NTSCInt(.Item("tm_codese")) <> NTSCInt(Me.dttET.Rows(0).Item("et_codese")) Then
              strMsgO &= Me.oApp.Tr(Me,
                                    128581685275781250,
                                    "- Codice esenzione |" & NTSCInt(.Item("tm_codese")).ToString & "|" & vbCrLf)
            End If

            If NTSCInt(.Item("tm_magaz")) <> NTSCInt(Me.dttET.Rows(0).Item("et_magaz")) Then
              strMsgO &= Me.oApp.Tr(Me,
                                    128700017497187500,
                                    "- Codice 1° magazzino |" & NTSCInt(.Item("tm_magaz")).ToString & "|" & vbCrLf)
            End If
            If NTSCInt(.Item("tm_magaz2")) <> NTSCInt(Me.dttET.Rows(0).Item("et_magaz2")) Then
              strMsgO &= Me.oApp.Tr(Me,
                                    128734889903877839,
                                    "- Codice 2° magazzino |" & NTSCInt(.Item("tm_magaz2")).ToString & "|" & vbCrLf)
            End If
            If NTSCInt(.Item("tm_magimp")) <> NTSCInt(Me.dttET.Rows(0).Item("et_magimp")) Then
              strMsgO &= Me.oApp.Tr(Me,
                                    128734889924781839,
                                    "- Codice magazzino impegni |" & NTSCInt(.Item("tm_magimp")).ToString & "|" & vbCrLf)
            End If
            ' Order and sub-order codes are compared only when bNoMsgCommessaDiversa is True.
            If bNoMsgCommessaDiversa Then
              If NTSCInt(.Item("tm_commeca")) <> NTSCInt(Me.dttET.Rows(0).Item("et_commeca")) Then
                strMsgO &= Me.oApp.Tr(Me,
                                      128734889990683839,
                                      "- Codice commessa |" & NTSCInt(.Item("tm_commeca")).ToString & "|" & vbCrLf)
              End If
              If NTSCStr(.Item("tm_subcommeca")) <> NTSCStr(Me.dttET.Rows(0).Item("et_subcommeca")) Then
                strMsgO &= Me.oApp.Tr(Me,
                                      128734890108415839,
                                      "- Codice sub-commessa |" & NTSCStr(.Item("tm_subcommeca")) & "|" & vbCrLf)
              End If
            End If
            If NTSCInt(.Item("tm_coddest")) <> NTSCInt(Me.dttET.Rows(0).Item("et_coddest")) Then
              strMsgO &= Me.oApp.Tr(Me,
                                    128734888178787839,
                                    "- Codice 1° destinazione |" & NTSCInt(.Item("tm_coddest")).ToString & "|" & vbCrLf)
            End If
            If NTSCInt(.Item("tm_coddest2")) <> NTSCInt(Me.dttET.Rows(0).Item("et_coddest2")) Then
              strMsgO &= Me.oApp.Tr(Me,
                                    128734888164903839,
                                    "- Codice 2° destinazione |" & NTSCInt(.Item("tm_coddest2")).ToString & "|" & vbCrLf)
            End If
            If NTSCInt(.Item("tm_codcena")) <> NTSCInt(Me.dttET.Rows(0).Item("et_codcena")) Then
              strMsgO &= Me.oApp.Tr(Me,
                                    128734888087995839,
                                    "-  Codice centro C.A. |" & NTSCInt(.Item("tm_codcena")).ToString & "|" & vbCrLf)
            End If
            If NTSCInt(.Item("tm_coddivi")) <> NTSCInt(Me.dttET.Rows(0).Item("et_coddivi")) Then
              strMsgO &= Me.oApp.Tr(Me,
                                    129446832315458984,
                                    "-  Codice divisione C.A. |" & NTSCInt(.Item("tm_coddivi")).ToString & "|" & vbCrLf)
            End If
            If NTSCInt(.Item("tm_codcli")) <> NTSCInt(Me.dttET.Rows(0).Item("et_codcli")) Then
              strMsgO &= Me.oApp.Tr(Me,
                                    129446832394335937,
                                    "-  Codice cliente C.A. |" & NTSCInt(.Item("tm_codcli")).ToString & "|" & vbCrLf)
            End If

            'Se non ho calcolato prima il codice iva delle spese incasso da imponibmaggiore
            If Not Me.oApp.oGvar.IvaSpeseIncassoDaImponibMaggiore AndAlso
               NTSCInt(.Item("tm_codivaspeinc")) <> NTSCInt(Me.dttET.Rows(0).Item("et_codivaspeinc")) Then
              strMsgO &= Me.oApp.Tr(Me,
                                    129446832394335919,
                                    "-  Codice iva spese incasso |" & NTSCInt(.Item("tm_codivaspeinc")).ToString & "|" & vbCrLf)
            End If
            'Il codice appalto si segnala solo se ci sono altre righe nel corpo del documento o altre evasioni
            If NTSCInt(.Item("tm_codappa")) <> 0 AndAlso
               NTSCInt(Me.dttET.Rows(0).Item("et_codappa")) <> NTSCInt(.Item("tm_codappa")) AndAlso
               (Me.dttEC.Rows.Count > 0 OrElse dttNote.Rows.Count > 1) Then
              strMsgO &= Me.oApp.Tr(Me,
                                    132829156664816673,
                                    "-  Codice appalto |" & NTSCStr(.Item("tm_codappa")) & "|" & vbCrLf)
            End If

            If NTSCInt(.Item("tm_codrtac")) <> NTSCInt(Me.dttET.Rows(0).Item("et_codrtac")) Then
              strMsgO &= Me.oApp.Tr(Me,
                                    133537742490327981,
                                    "-  Codice assoggettamento ritenuta d'acconto |" & NTSCInt(.Item("tm_codrtac")).ToString & "|" & vbCrLf)
            End If

            ' NO skips this note; YES keeps the document's header data and goes on to import the
            ' note's rows under it.
            If strMsgO <> "" Then
              Call Me.DecodificaTipoNota(dttNote.Rows(0).Item("tm_tipork").ToString, strTipoDoc)

              'CONF: Forzare l'inserimento della ??? (bolla/fattura/ordine) mantenendo i dati di testata presenti nel documento?
              strMsgO = strMsg & strMsgO &
                                  vbCrLf &
                                  Me.oApp.Tr(Me,
                                             128581071598593750,
                                             "Forzare l'inserimento della " & strTipoDoc & " mantenendo i dati di testata presenti nel documento?")
              oEventArgs = New NTSEventArgs("MSG_YESNO", strMsgO)
              Me.ThrowRemoteEvent(oEventArgs)
              If oEventArgs.RetValue = "NO" Then
                strMsgO = ""
                Continue For
              End If
            End If
            strMsgO = ""

            ' A scorporo mismatch is handled only under setting -1. VariazioneScorporoDoc returns
            ' -1 to skip silently, -2 to abort the import, 0 to skip with a message, and 1 to go
            ' on after converting the note. Under other settings the mismatch does not stop the
            ' rows.
            If Not CLN__STD.NTSCStr(.Item("tm_scorpo")) = CLN__STD.NTSCStr(Me.dttET.Rows(0).Item("et_scorpo")) Then
              If Me.nVariazioneScorporoInEvasioneNote = -1 Then
                If Me.oCldBoll.CheckNotePrelCollegateAImpegno(NTSCStr(.Item("codditt")),
                                                         NTSCStr(.Item("tm_tipork")),
                                                         NTSCInt(.Item("tm_anno")),
                                                         NTSCStr(.Item("tm_serie")),
                                                         NTSCInt(.Item("tm_numdoc"))) = False Then
                  Continue For
                End If
                Dim oVarScorpEstern As DTOMGDOCU_ParamVariazScorpo = Me.NTSIstanziaDTO(Of DTOMGDOCU_ParamVariazScorpo)()
                Dim strOutScorporo As String = ""
                With oVarScorpEstern
                  .bConScorporo = CLN__STD.NTSCStr(Me.dttET.Rows(0).Item("et_scorpo")) = "S"
                  .bDaEvasione = True

                  .strTipoRk = CLN__STD.NTSCStr(rowNotaCorr.Item("tm_tipork"))
                  .nAnno = CLN__STD.NTSCInt(rowNotaCorr.Item("tm_anno"))
                  .strSerie = CLN__STD.NTSCStr(rowNotaCorr.Item("tm_serie"))
                  .lNumdoc = CLN__STD.NTSCInt(rowNotaCorr.Item("tm_numdoc"))
                End With

                Dim nRit As Integer = Me.VariazioneScorporoDoc(oVarScorpEstern)
                strOutScorporo = oVarScorpEstern.strOut
                Select Case nRit
                  Case -1
                    Continue For
                  Case -2
                    Return False
                  Case 0
                    'INFO: La riga sarà scartata dall'importazione per differenza dello scorporo.
                    oEventArgs = New NTSEventArgs("MSG_INFO",
                                                  Me.oApp.Tr(Me,
                                                                  133094516917987625,
                                                                  oApp.TraduciTipoRk(NTSCStr(.Item("tm_tipork")), False) & "| serie '|" & NTSCStr(.Item("tm_serie")) & "|' " &
                                                                  "numero |" & CStr(NTSCInt(.Item("tm_numdoc"))) & ":" & vbCrLf & strOutScorporo & vbCrLf & "La riga sarà scartata dall'importazione per differenza dello scorporo" &
                                                                  " dal documento corrente" & vbCrLf & "o a causa della modifica degli ordini collegati che non è andata a buon fine."))
                    Me.ThrowRemoteEvent(oEventArgs)
                    Continue For
                  Case 1
                    'INFO: Documento reso con/senza scorporo, si prosegue con l'importazione.
                    oEventArgs = New NTSEventArgs("MSG_INFO",
                                                  Me.oApp.Tr(Me,
                                                                  133094516917987625,
                                                                  oApp.TraduciTipoRk(NTSCStr(.Item("tm_tipork")), False) & "| serie '|" & NTSCStr(.Item("tm_serie")) & "|' " &
                                                                  "numero |" & CStr(NTSCInt(.Item("tm_numdoc"))) & ":" & vbCrLf & strOutScorporo & vbCrLf & " reso correttamente " &
                                                                  If(CLN__STD.NTSCStr(Me.dttET.Rows(0).Item("et_scorpo")) = "S", "con", "senza") &
                                                                  " scorporo. Si prosegue con l'importazione."))
                    Me.ThrowRemoteEvent(oEventArgs)

                    ' After a successful conversion the note's header is reloaded and copied
                    ' column by column into rowNotaCorr, so dttNote must contain every column
                    ' GetTestmag returns. AcceptChanges leaves the row unchanged.
                    Dim dtt As New DataTable
                    If Me.oCldBoll.GetTestmag(Me.strDittaCorrente, .Item("tm_tipork").ToString,
                                              NTSCInt(.Item("tm_anno")),
                                              .Item("tm_serie").ToString,
                                              NTSCInt(.Item("tm_numdoc")), dtt, Nothing) = False Then
                      Return False
                    End If
                    For Each dcColumn As DataColumn In dtt.Columns
                      .Item(dcColumn.ColumnName) = dtt.Rows(0).Item(dcColumn.ColumnName)
                    Next
                    .AcceptChanges()

                End Select
              End If
            End If

            ' strMsgO was emptied just before, so this message lists only the shipping code. A
            ' different nonzero code on the note skips it without asking.
            If NTSCLng(.Item("tm_codviag")) <> NTSCLng(Me.dttET.Rows(0).Item("et_codviag")) And
               NTSCLng(.Item("tm_codviag")) <> 0 Then
              strMsgO = Me.oApp.Tr(Me,
                                   133537742490327982,
                                   "- Cod. spedizione |" & NTSCLng(.Item("tm_codviag")).ToString & "|" & vbCrLf)
            End If

            If strMsgO <> "" Then
              'INFO: La riga non verrà acquisita
              oEventArgs = New NTSEventArgs("",
                                            strMsg & strMsgO & vbCrLf &
                                            Me.oApp.Tr(Me,
                                                            130471265540085575,
                                                            "La riga non verra acquisita"))
              Me.ThrowRemoteEvent(oEventArgs)
              Continue For
            End If

            strMsgO = ""


            ' With this setting, transport data and the first destination are overwritten by every
            ' note in the loop, so the last accepted note wins.
            If bEvadendoRiportaSempreDatiTrasp Then
              Me.dttET.Rows(0).Item("et_caustra") = .Item("tm_caustra")
              Me.dttET.Rows(0).Item("et_codaspe") = .Item("tm_codaspe")
              Me.dttET.Rows(0).Item("et_aspetto") = .Item("tm_aspetto")
              Me.dttET.Rows(0).Item("et_vettor") = .Item("tm_vettor")
              Me.dttET.Rows(0).Item("et_acuradi") = .Item("tm_acuradi")
              Me.dttET.Rows(0).Item("et_porto") = .Item("tm_porto")
              'Gestione del destinatario
              Me.dttET.Rows(0).Item("et_coddest") = .Item("tm_coddest")
            End If

            If bRiportaPesoColliNota Then
              Me.dttET.Rows(0).Item("et_totcoll") = NTSCDec(Me.dttET.Rows(0).Item("et_totcoll")) + NTSCDec(.Item("tm_totcoll"))
              Me.dttET.Rows(0).Item("et_peso") = NTSCDec(Me.dttET.Rows(0).Item("et_peso")) + NTSCDec(.Item("tm_peso"))
              Me.dttET.Rows(0).Item("et_pesonetto") = NTSCDec(Me.dttET.Rows(0).Item("et_pesonetto")) + NTSCDec(.Item("tm_pesonetto"))
              Me.bCalcolaColli = False
              Me.bCalcolaPesoLordo = False
              Me.bCalcolaPesoNetto = False
            End If

            ' Transport expenses are accumulated for every note that reaches this point; packaging
            ' expenses are added only when bCumulaSpeseImbInEvasNote is set, with the
            ' local-currency value following the same currency rule as in header initialisation.
            Call Me.SommaSpeseTrasporto(rowNotaCorr)
            If Me.bCumulaSpeseImbInEvasNote Then
              Me.dttET.Rows(0).Item("et_speimbv") = NTSCDec(Me.dttET.Rows(0).Item("et_speimbv")) + NTSCDec(.Item("tm_speimbv"))
              If NTSCInt(Me.dttET.Rows(0).Item("et_valuta")) = 0 Or
                 NTSCDec(Me.dttET.Rows(0).Item("et_speimbv")) = 0 Then
                Me.dttET.Rows(0).Item("et_speimb") = NTSCDec(Me.dttET.Rows(0).Item("et_speimb")) + NTSCDec(.Item("tm_speimb"))
              End If
            End If
          End With
        End If


        ' Computed once: passive processing discharge is checked first, and only when it gives 0
        ' is the active one tried, which also sets bScaricoLavAttivo.
        If nVariazCodIva = -1 Then
          If Me.bNoAttribRifCLav Then
            nVariazCodIva = 0
          Else
            nVariazCodIva = Me.CheckScaricoLavorazione(bScaricoLavPass)
            If nVariazCodIva = 0 Then
              nVariazCodIva = Me.CheckScaricoCLavAttivo
              If nVariazCodIva <> 0 Then bScaricoLavAttivo = True
            End If
          End If
        End If

        'Esamino le righe di ogni documento
        If Me.oCldBoll.GetMovprb(Me.strDittaCorrente,
                                 False,
                                 rowNotaCorr.Item("tm_tipork").ToString,
                                 NTSCInt(rowNotaCorr.Item("tm_anno")),
                                 rowNotaCorr.Item("tm_serie").ToString,
                                 NTSCInt(rowNotaCorr.Item("tm_numdoc")),
                                 0,
                                 dttImp,
                                 dttImpTott,
                                 bModTCO) = False Then

        Else
          If dttImp.Rows.Count = 0 Then
            'Continuo con il prossimo documento
            Continue For
          End If

          'se è gestito il modulo MES scarto le righe che riguardano
          'le lavorazioni interne al modulo...
          If bModMES_WMS Then
            For Each rowRiga As DataRow In dttImp.Rows
              If Not Me.oCleSbDocu.IsArtGesMes(Me.strDittaCorrente, NTSCStr(rowRiga.Item("mm_codart")), Nothing) Then
              Else
                If NTSCStr(rowRiga.Item("mm_tipork")) = NTSTipoRk.Tipi.Nota_Prel__W AndAlso
                    (NTSCStr(rowRiga.Item("mm_statusmes")) = "SC" OrElse
                     NTSCStr(rowRiga.Item("mm_statusmes")) = "CO") Then
                  rowRiga.Delete()
                Else
                  If NTSCStr(rowRiga.Item("mm_tipork")) = NTSTipoRk.Tipi.Nota_Arr__ParentesiChiusa AndAlso NTSCStr(rowRiga.Item("mm_statusmes")) <> "CO" Then
                    rowRiga.Delete()
                  End If
                End If
              End If
            Next
            dttImp.AcceptChanges()

            If dttImp.Rows.Count = 0 Then
              Continue For
            End If
          End If


          For Each rowImp As DataRow In dttImp.Rows
            ' Per-row copies start from the note-level values and are zeroed for articles with
            ' phases, so one row cannot change what the next row receives.
            nVariazCodIvaRiga = nVariazCodIva
            bScaricoLavAttivoRiga = bScaricoLavAttivo

            If rowImp.Item("ar_gesfasi").ToString = "S" And bScaricoLavAttivo Then
              'solo se è un ordine di produzione che ha fasi
              'devo controllare che la fase risulti avere una impegno attivo.
              nVariazCodIvaRiga = 0
              bScaricoLavAttivoRiga = False
            End If

            If nVariazCodIva <> 0 And rowImp.Item("ar_gesfasi").ToString = "S" And bScaricoLavPass Then
              nVariazCodIvaRiga = 0
            End If

            ' A row without a contract code on a header that has one is checked against the note's
            ' PA data. If CIG, CUP or order reference differ, or the order date differs, the user
            ' may inherit the header's contract code; NO jumps to ProssimaNota, dropping this and
            ' every remaining row of the note.
            If NTSCInt(rowImp.Item("mm_codappa")) = 0 Then
              If NTSCInt(Me.dttET.Rows(0).Item("et_codappa")) <> 0 Then
                Dim dttMovmag As New DataTable
                Me.oCldBoll.ControllaDatiAppaltoInNotaDiPrelievo(Me.strDittaCorrente, NTSCStr(rowImp.Item("mm_tipork")),
                                                                NTSCInt(rowImp.Item("mm_anno")), NTSCStr(rowImp.Item("mm_serie")),
                                                                NTSCInt(rowImp.Item("mm_numdoc")), dttMovmag)

                If Not (NTSCStr(dttMovmag.Rows(0).Item("tm_cig")) = NTSCStr(Me.dttET.Rows(0).Item("et_cig")) AndAlso
                        NTSCStr(dttMovmag.Rows(0).Item("tm_cup")) = NTSCStr(Me.dttET.Rows(0).Item("et_cup")) AndAlso
                        NTSCStr(dttMovmag.Rows(0).Item("tm_riferimpa")) = NTSCStr(Me.dttET.Rows(0).Item("et_riferimpa"))) OrElse
                        NTSCDate(dttMovmag.Rows(0).Item("tm_datordpa")) <> NTSCDate(Me.dttET.Rows(0).Item("et_datordpa")) Then
                  'CONF: Si sta cercando di inserire una riga con codice appalto = 0 e cig/cup/riferimento ordine/data ordine
                  '      diversi da quelli indicati in testata documento.
                  '      Ereditare il codice appalto dalla testata documento? In caso negativo la riga verrà scartata

                  Dim strMsgAppalto As String = oApp.Tr(Me,
                             132829162389356058,
                             "Si sta cercando di inserire una riga con codice appalto/contratto = 0 e cig/cup/rifermeto ordine/data ordine" &
                             " diversi da quelli indicati in testata documento." & vbCrLf &
                             "Ereditare il codice appalto/contratto dalla testata documento? (In caso negativo, la riga verrà scartata)")
                  Dim oEventArgsAppalto As New NTSEventArgs("MSG_YESNO", strMsgAppalto)
                  Me.ThrowRemoteEvent(oEventArgsAppalto)
                  If oEventArgsAppalto.RetValue = "YES" Then
                    rowImp.Item("mm_codappa") = Me.dttET.Rows(0).Item("et_codappa")
                  Else
                    GoTo ProssimaNota
                  End If
                End If
              End If
            End If
            If NTSCStr(rowImp.Item("mo_ultagg")) = "" Then
              dtpMinData = NTSCDate(IntSetDate("01/01/1900"))
            Else
              dtpMinData = NTSCDate(rowImp.Item("mo_ultagg"))
            End If
            'Cerco le fasi di impegno collegate alla nota di prelievo corrente
            If dttImpTott.Rows.Count > 0 Then
              rsTmp = dttImpTott.Select("mm_riga = " & rowImp.Item("mm_riga").ToString)
            Else
              rsTmp = Nothing
            End If

            'Carica il documento di evasione
            If Me.ScriviRigaNota(Me.dttEC,
                                 rowImp,
                                 rsTmp,
                                 NTSCDec(rowNotaCorr.Item("tm_scont1")),
                                 NTSCDec(rowNotaCorr.Item("tm_scont2")),
                                 NTSCDec(rowNotaCorr.Item("tm_scopag")),
                                 NTSCInt(IIf(Me.dttET.Rows(0).Item("et_tipork").ToString = "T", 0, nVariazCodIvaRiga)),
                                 bScaricoLavAttivoRiga,
                                 0,
                                 "S",
                                 "S",
                                 True,
                                 dtpMinData,
                                 NTSCInt(rowNotaCorr.Item("tm_codese")),
                                 Nothing,
                                 False,
                                 0,
                                 Nothing) Then

              Call Me.GAP_SetCorrispondenzaCampi_Evasione(False, Me.dttEC.Rows(Me.dttEC.Rows.Count - 1), rowImp, tbCorrispondenza_Import)

              'Se sono un documento di produzione, ciclo sulle fasi
              If Me.dttET.Rows(0).Item("et_tipork").ToString = "T" AndAlso
                 rowImp.Item("mm_ortipo").ToString = "H" Then
                ' Loads the order line and its Y commitments. A failure jumps to ProssimaNota,
                ' leaving the body line already written and skipping the rest of the note.
                If Not Me.oCldBoll.GetMovord(Me.strDittaCorrente,
                                        rowImp.Item("mm_ortipo").ToString,
                                        NTSCInt(rowImp.Item("mm_oranno")),
                                        rowImp.Item("mm_orserie").ToString,
                                        NTSCInt(rowImp.Item("mm_ornum")),
                                        NTSCInt(rowImp.Item("mm_orriga")),
                                        dttMOVORD,
                                        dttMOVORD_EXTRA,
                                        CBool(IIf(Me.bModMES Or Me.bModMES_WMS, True, False))) Then
                  GoTo ProssimaNota
                End If

                If Not Me.oCldBoll.GetMovordY(Me.strDittaCorrente,
                                        "Y",
                                        NTSCInt(rowImp.Item("mm_oranno")),
                                        rowImp.Item("mm_orserie").ToString,
                                        NTSCInt(rowImp.Item("mm_ornum")),
                                        NTSCInt(rowImp.Item("mm_orriga")),
                                        dttMOVORDY,
                                        dttMOVORDY_EXTRA) Then
                  GoTo ProssimaNota
                End If

                Dim tbEquivalenzaCorrProd As DataTable
                Dim tbEquivalenzaCorrProd_Import As DataTable

                tbEquivalenzaCorrProd = Nothing
                tbEquivalenzaCorrProd_Import = Nothing

                If dttMOVORDY IsNot Nothing AndAlso dttMOVORDY.Rows.Count > 0 Then
                  Call Me.GAP_GetCorrispondenzaCampi_Evasione_ProduzioneCollegata(dttMOVORDY.Rows(0).Item("mo_tipork").ToString,
                                                                                  dttMOVORDY.Rows(0).Item("mo_serie").ToString,
                                                                                  NTSCInt(dttNote.Rows(0).Item("tm_tipobf")),
                                                                                  NTSCInt(dttNote.Rows(0).Item("tm_conto")),
                                                                                  tbEquivalenzaCorrProd,
                                                                                  tbEquivalenzaCorrProd_Import)
                End If
                ' Without a production-specific mapping, the note's line mapping is used for the
                ' component rows.
                If tbEquivalenzaCorrProd_Import Is Nothing OrElse tbEquivalenzaCorrProd_Import.Rows.Count = 0 Then
                  tbEquivalenzaCorrProd_Import = tbCorrispondenza_Import
                End If

                'LEGGO LE FASI
                If bModTCO Then
                  If Not Me.oCldBoll.GetMovordY_TC(dttMOVORDY) Then
                    GoTo ProssimaNota
                  End If
                End If
                ' Warns when no open commitments remain, except for a D article while bEsplodiD is
                ' False; the line stays and the phase loop simply has nothing to write.
                If dttMOVORDY.Rows.Count = 0 And
                   Not (rowImp.Item("mm_codart").ToString.ToUpper = "D" And Not bEsplodiD) Then
                  'INFO: Non esistono impegni collegati ancora aperti per l'ordine di produzione acquisito
                  oEventArgs = New NTSEventArgs("",
                                                Me.oApp.Tr(Me,
                                                                 133522111273013625,
                                                                 "Non esistono impegni collegati ancora aperti per l'ordine di produzione acquisito n. |" & rowImp.Item("mm_numdoc").ToString & "|, riga |" & rowImp.Item("mm_riga").ToString & "|"))
                  Me.ThrowRemoteEvent(oEventArgs)
                End If
                rowsRiga = dttMOVORD_EXTRA.Select("mo_riga = " & rowImp.Item("mm_orriga").ToString)


                ' Working table with one row per commitment, holding the quantity to evade, 24
                ' per-size quantities named tt_quadaeva01 to tt_quadaeva24, and the keys
                ' ScriviRigaOrd needs.
                Dim dttFase As New DataTable
                dttFase.Columns.Add("tt_tipork", GetType(String))
                dttFase.Columns.Add("tt_anno", GetType(Integer))
                dttFase.Columns.Add("tt_serie", GetType(String))
                dttFase.Columns.Add("tt_numero", GetType(Integer))
                dttFase.Columns.Add("tt_riga", GetType(Integer))
                dttFase.Columns.Add("tt_quadaeva", GetType(Decimal))
                dttFase.Columns.Add("tt_flevasdaeva", GetType(String))
                For nRiga = 1 To 24
                  dttFase.Columns.Add("tt_quadaeva" & nRiga.ToString("00"), GetType(Decimal))
                Next

                dttFase.Columns.Add("tt_codart", GetType(String))
                dttFase.Columns.Add("tt_fase", GetType(Integer))
                dttFase.Columns.Add("tt_conto", GetType(Integer))
                dttFase.Columns.Add("tt_tipobf", GetType(Integer))
                dttFase.Columns.Add("tt_commeca", GetType(Integer))
                dttFase.Columns.Add("tt_lotto", GetType(Integer))
                dttFase.Columns.Add("tt_ubicaz", GetType(String))
                dttFase.Columns.Add("tt_matric", GetType(String))
                dttFase.Columns.Add("ar_gesfasi", GetType(String))
                For Each rowFase As DataRow In dttMOVORDY.Rows
                  With CType(dttFase.Rows.Add(), DataRow)
                    .Item("tt_tipork") = rowFase.Item("mo_tipork")
                    .Item("tt_anno") = rowFase.Item("mo_anno")
                    .Item("tt_serie") = rowFase.Item("mo_serie")
                    .Item("tt_numero") = rowFase.Item("mo_numord")
                    .Item("tt_riga") = rowFase.Item("mo_riga")
                    strSalcon = NTSCStr(dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_salcon"))
                    ' The plain proportion is used unless size management is active, the new line
                    ' has a size code and the order line has size data.
                    If Not (bModTCO AndAlso
                            NTSCInt(dttEC.Rows(dttEC.Rows.Count - 1).Item("xxo_codtagl")) <> 0) OrElse
                       rowsRiga.Length = 0 Then
                      ' Component quantity scales with the imported line: order 10, component 30,
                      ' line quantity 4 gives 30 / 10 * 4 = 12, rounded by the component's unit. A
                      ' zero order quantity gives 0.
                      If NTSCDec(dttMOVORD.Rows(0).Item("mo_quant")) = 0 Then
                        dQtaImportata = 0
                      Else
                        dQtaImportata = Me.ArrQtaDaUM(Me.strDittaCorrente, NTSCStr(rowFase.Item("mo_ump")),
                                                NTSCDec(rowFase.Item("mo_quant")) / NTSCDec(dttMOVORD.Rows(0).Item("mo_quant")) *
                                                  NTSCDec(dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_quant")))
                      End If
                      .Item("tt_quadaeva") = dQtaImportata
                    Else
                      nLastRigaTC = NTSCInt(rowFase.Item("mo_tcindtagl"))
                      If NTSCDec(rowsRiga(0).Item("mo_quant" & nLastRigaTC.ToString("00"))) = 0 Then
                        dQtaImportata = 0
                      Else
                        Dim rowsECTC() As DataRow = dttECTC.Select("ec_riga = " & CStr(NTSCInt(dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_riga"))))
                        If rowsECTC.Length > 0 Then
                          dQtaImportata = ArrDbl(NTSCDec(rowFase.Item("mo_quant")) / NTSCDec(rowsRiga(0).Item("mo_quant" & nLastRigaTC.ToString("00"))) *
                                                   NTSCDec(rowsECTC(0).Item("ec_quant" & nLastRigaTC.ToString("00"))), 3)
                        End If
                      End If
                      .Item("tt_quadaeva" & nLastRigaTC.ToString("00")) = dQtaImportata
                      .Item("tt_quadaeva") = NTSCDec(.Item("tt_quadaeva")) + dQtaImportata
                      If strSalcon = "C" Then
                        If Not lConsentiEvasSuperioreTC = 1 Then
                          If NTSCDec(rowsRiga(0).Item("mo_quant" & nLastRigaTC.ToString("00"))) - NTSCDec(rowsRiga(0).Item("mo_quaeva" & nLastRigaTC.ToString("00"))) = dQtaImportata Then
                            strSalcon = "S"
                          End If
                        End If
                      End If
                    End If
                    ' The flag stored on the phase row is the new document line's ec_salcon, or S
                    ' when the size quantity above settles the remaining order quantity.
                    .Item("tt_flevasdaeva") = strSalcon

                    .Item("tt_codart") = rowFase.Item("mo_codart")
                    .Item("tt_fase") = rowFase.Item("mo_fase")
                    .Item("tt_conto") = NTSCInt(dttET.Rows(0).Item("et_conto"))
                    .Item("tt_tipobf") = NTSCInt(dttET.Rows(0).Item("et_tipobf"))
                    .Item("tt_commeca") = rowFase.Item("mo_commeca")
                    .Item("tt_lotto") = rowFase.Item("mo_lotto")
                    .Item("tt_ubicaz") = rowFase.Item("mo_ubicaz")
                    .Item("ar_gesfasi") = rowFase.Item("ar_gesfasi")
                  End With
                Next

                ' Rows are accepted so that ScriviRigaOrd sees them as unchanged.
                dttFase.AcceptChanges()

                For Each rowFase As DataRow In dttFase.Rows
                  nVariazCodIvaRiga = nVariazCodIva
                  bScaricoLavAttivoRiga = bScaricoLavAttivo
                  If nVariazCodIva <> 0 And rowFase.Item("ar_gesfasi").ToString = "S" And bScaricoLavPass Then 'solo se è un ordine di produzione che ha fasi
                    'devo controllare che la fase risulti avere una impegno attivo.
                    nVariazCodIvaRiga = 0
                  End If
                  ' Unless bAttribRifCLavAttSuScarProdArtFasi is set, a phased article on the note
                  ' row also zeroes the IVA variation for every phase.
                  If Not bAttribRifCLavAttSuScarProdArtFasi Then
                    If nVariazCodIva <> 0 And rowImp.Item("ar_gesfasi").ToString = "S" And bScaricoLavPass Then
                      nVariazCodIvaRiga = 0
                    End If
                  End If
                  'Carica il documento di evasione (anche se il rimanente è 0)
                  Dim rowInsert2IMP As DataRow = dttMOVORDY.Select(
                                              String.Format("mo_tipork = {0} and mo_anno = {1} ", CStrSQL(rowFase.Item("tt_tipork")), NTSCInt(rowFase.Item("tt_anno"))) &
                                              String.Format("and mo_serie = {0} and mo_numord = {1} ", CStrSQL(rowFase.Item("tt_serie")), NTSCInt(rowFase.Item("tt_numero"))) &
                                              String.Format("and mo_riga = {0}", NTSCInt(rowFase.Item("tt_riga"))))(0)
                  ' Each phase becomes a commitment line in dttECIMP linked to the new body line's
                  ' ec_riga; on success the mapping is applied to every dttECIMP row with the same
                  ' order key.
                  If Me.ScriviRigaOrd("R",
                                      Me.dttECIMP,
                                      rowInsert2IMP,
                                      rowsRiga,
                                      NTSCDec(rowNotaCorr.Item("tm_scont1")),
                                      NTSCDec(rowNotaCorr.Item("tm_scont2")),
                                      NTSCDec(rowNotaCorr.Item("tm_scopag")),
                                      nVariazCodIvaRiga,
                                      bScaricoLavAttivoRiga,
                                      NTSCDec(rowFase.Item("tt_quadaeva")),
                                      NTSCStr(rowFase.Item("tt_flevasdaeva")),
                                      False,
                                      NTSCInt(rowNotaCorr.Item("tm_codese")),
                                      rowFase,
                                      True,
                                      NTSCInt(dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_riga")),
                                      False) Then
                    For Each rowTmp As DataRow In dttECIMP.Select("ec_ortipo = " & CStrSQL(rowInsert2IMP.Item("mo_tipork")) & " AND " &
                                              "ec_oranno = " & rowInsert2IMP.Item("mo_anno").ToString & " AND " &
                                              "ec_orserie = " & CStrSQL(rowInsert2IMP.Item("mo_serie")) & " AND " &
                                              "ec_ornum = " & rowInsert2IMP.Item("mo_numord").ToString & " AND " &
                                              "ec_orriga = " & rowInsert2IMP.Item("mo_riga").ToString)
                      Call Me.GAP_SetCorrispondenzaCampi_Evasione(False, rowTmp, rowInsert2IMP, tbEquivalenzaCorrProd_Import)
                    Next
                  End If

                  ' A stock-availability block stops the remaining phases; the block below then
                  ' deletes the production line just added and clears the flag for the next row.
                  If bBloccoPerDisponibilita Then
                    Exit For
                  End If
                Next
                Call dttMOVORDY.Clear()
                If bBloccoPerDisponibilita Then
                  bBloccoPerDisponibilita = False
                  Me.dttEC.Rows(Me.dttEC.Rows.Count - 1).Delete()
                  Me.dttEC.AcceptChanges()
                Else
                  For Each rowTC As DataRow In dttMOVORDY_EXTRA.Rows
                    strSalcon = NTSCStr(dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_salcon"))
                    Dim dRapportoQta As Decimal = 0
                    If NTSCDec(dttMOVORD.Rows(0).Item("mo_quant")) - NTSCDec(dttMOVORD.Rows(0).Item("mo_quaeva")) = 0 Then
                      dRapportoQta = 0
                    Else
                      dRapportoQta = NTSCDec(dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_quant")) /
                                                          (NTSCDec(dttMOVORD.Rows(0).Item("mo_quant")) - NTSCDec(dttMOVORD.Rows(0).Item("mo_quaeva")))
                    End If
                    Me.ScriviRigaLav(dttEC.Rows(dttEC.Rows.Count - 1), rowTC,
                                      NTSCInt(dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_riga")),
                                      NTSCDec(dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_quant")),
                                      strSalcon, False, dRapportoQta)

                  Next
                End If
                dttMOVORDY_EXTRA.Clear()
              End If
            End If
          Next
          dttImp.Clear()
          dttImpTott.Clear()
          If bAggTestonote AndAlso rowNotaCorr.Item("tm_testonotacons").ToString.Length > 1 Then
            Me.dttET.Rows(0).Item("et_testonotacons") = rowNotaCorr.Item("tm_testonotacons")
            bAggTestonote = False
          End If
          If bAggTestonoteFat AndAlso rowNotaCorr.Item("tm_testonotafat").ToString.Length > 1 Then
            Me.dttET.Rows(0).Item("et_testonotafat") = rowNotaCorr.Item("tm_testonotafat")
            bAggTestonoteFat = False
          End If
        End If

ProssimaNota:
      Next

      ' For production documents, every row added by this call is completed with production
      ' values, in row order.
      If Me.dttET.Rows(0).Item("et_tipork").ToString = "T" Then
        Dim aRowEvaDaEvaTaskSingola() As DataRow
        'Riordinamento della evasione
        aRowEvaDaEvaTaskSingola = Me.dttEC.Select("ec_riga > " & CStr(nLastRigaTG), "ec_riga")
        For Each rowEVA As DataRow In aRowEvaDaEvaTaskSingola
          Me.ValorizzaProduzione(rowEVA)
          Me.SettaValoriRiga(rowEVA)
        Next

        ' Only T rows added by this call are checked, and only those carrying a task id; any
        ' failure jumps to TaskBloccato, which removes the task from the row.
        rsTmp2 = Me.dttEC.Select("ec_tipork = 'T' AND ec_riga > " & nLastRigaT.ToString, "ec_riga")
        For nIndexLav = 0 To rsTmp2.Length - 1
          With rsTmp2(nIndexLav)
            If NTSCInt(.Item("ec_pmtaskid")) <> 0 Then
              ' The row's sign code is folded into A or D, with a blank kept as is; LegTaskGr's
              ' sign, with R and S treated as A, must match it.
              Select Case NTSCStr(.Item("xxo_testci"))
                Case " "
                  strFDarave = " "
                Case "A", "B"
                  strFDarave = "A"
                Case "D", "E"
                  strFDarave = "D"
              End Select

              ' Task working values are reset before each row so values from a previous row never
              ' carry over.
              dFQtarim = 0
              dFCostorim = 0
              dFQtares = 0
              dFCostores = 0
              dFQtadisda = 0
              dFValdisda = 0
              dFQtadis = 0
              dFValdis = 0
              strFSalcon = "C"
              strAppoggioOut = ""
              strFPrevgrup = "N"
              strFGestcost = "1"

              If Not Me.oCldBoll.LegTaskGr(Me.strDittaCorrente,
                                           NTSCStr(.Item("ec_commeca")),
                                           NTSCStr(.Item("ec_pmtaskid")),
                                           "TASKS", 0, False, strOut, strDaraveout, strTipoTask, strGestcost, strPrevGrup, strRilasc, Nothing) Then
                'ERR: Task con commessa non trovato 
                GoTo TaskBloccato
              End If

              Select Case strDaraveout
                Case "R", "S"
                  strDaravedef = "A"
                Case Else
                  strDaravedef = strDaraveout
              End Select
              If strDaravedef <> strFDarave Then
                'E! Il Task ha un segno Dare/avere di C.A. non compatibile con quello della causale! Non ammesso.
                oEventArgs = New NTSEventArgs("",
                                              Me.oApp.Tr(Me,
                                                               133522111398412407,
                                                               "Task |" & NTSCStr(.Item("ec_pmtaskid")) &
                                                               "| ha un segno Dare/avere di C.A. non compatibile con quello della causale! Non ammesso."))
                Me.ThrowRemoteEvent(oEventArgs)
                GoTo TaskBloccato
              End If

              If strPrevGrup = "S" Then
                'ERR Task di preventivazione di gruppo non compatibile con il tipo di registrazioni correnti
                oEventArgs = New NTSEventArgs("",
                                              Me.oApp.Tr(Me,
                                                               133522111434780193,
                                                               "Task |" & NTSCStr(.Item("ec_pmtaskid")) &
                                                               "| di preventivazione di gruppo non compatibile con il tipo di registrazioni correnti"))
                Me.ThrowRemoteEvent(oEventArgs)
                GoTo TaskBloccato
              End If


              If strRilasc = "S" Then
                'ERR: Task di gruppo non compatibile con il tipo di registrazioni correnti
                oEventArgs = New NTSEventArgs("",
                                              Me.oApp.Tr(Me,
                                                               133522111454824050,
                                                               "Task |" & NTSCStr(.Item("ec_pmtaskid")) &
                                                               "| di gruppo non compatibile con il tipo di registrazioni correnti"))
                Me.ThrowRemoteEvent(oEventArgs)
                GoTo TaskBloccato
              End If

              ' The task description returned by LegTaskGr is kept for xxo_pmtaskid.
              strAppoggioOut = strOut

              If Not Me.oCldBoll.Caricattproesebappo(Me.strDittaCorrente,
                                                Me.lIIttproesebappo,
                                                NTSCInt(.Item("ec_commeca")),
                                                NTSCInt(.Item("ec_pmtaskid")),
                                                Nothing) Then
                'wrn: Problemi a caricare i record di proeseb su ttproesebappo  ! 
                oEventArgs = New NTSEventArgs("",
                                              Me.oApp.Tr(Me,
                                                              133522111478124793,
                                                              "Problemi a caricare i record di proeseb su ttproesebappo  ! "))
                Me.ThrowRemoteEvent(oEventArgs)
                GoTo TaskBloccato
              End If
              Me.lEseddaes = 0
              ' Reads the task's remaining quantity and cost up to 31/12/2099, starting from zero
              ' already executed.
              If Not Me.oCldBoll.LegTasksCompleteDao(Me.strDittaCorrente, "TTPROESEC", Me.lIIttproesebappo, Me.lIItttasks,
                                                     NTSCInt(.Item("ec_commeca")), NTSCInt(.Item("ec_pmtaskid")),
                                                     Me.lEseddaes, IntSetDate("31/12/2099"),
                                                     Me.bPMControllaBaseCostMG,
                                                     strAppoggioOut, strDaraveout, strTipoTask, strGestcost,
                                                     dQtares, dCostores, dValresDef, dBasecost, dBasecostun, dBasework, dBaseqta, strPrevGrup, False, strRilas) Then
                'E! Problemi
                oEventArgs = New NTSEventArgs("",
                                              Me.oApp.Tr(Me,
                                                              133522111511224743,
                                                              "Task |" & NTSCStr(.Item("ec_pmtaskid")) &
                                                              "| è stato rilevato  un problema in LegTaskCompleteDao ! "))
                Me.ThrowRemoteEvent(oEventArgs)
                GoTo TaskBloccato
              End If
              ' And binds tighter than Or: types 1, 3 and 5 always pass, 7 only on B or W
              ' documents, 8 only on A, B or C documents, and any other type only when IdTaskOk
              ' accepts it for the row's causal.
              If Not (strTipoTask = "1" Or strTipoTask = "3" Or strTipoTask = "5" Or strTipoTask = "7" And (Me.dttET.Rows(0).Item("et_tipork").ToString() = "B" Or Me.dttET.Rows(0).Item("et_tipork").ToString() = "W") Or
                        strTipoTask = "8" And (Me.dttET.Rows(0).Item("et_tipork").ToString() = "A" Or Me.dttET.Rows(0).Item("et_tipork").ToString() = "B" Or Me.dttET.Rows(0).Item("et_tipork").ToString() = "C") Or
                            Me.oCldBoll.IdTaskOk(Me.strDittaCorrente, strTipoTask, NTSCInt(.Item("ec_commeca")), NTSCInt(.Item("ec_pmtaskid")), NTSCInt(.Item("ec_causale")))) Then
                'E! Attenzione il task selezionato non è compatibile con il tipo di documenti utilizzato
                oEventArgs = New NTSEventArgs("",
                                              Me.oApp.Tr(Me,
                                                              133522111548004929,
                                                              "Task |" & NTSCStr(.Item("ec_pmtaskid")) &
                                                              "| non compatibile con il tipo di registrazioni correnti"))
                Me.ThrowRemoteEvent(oEventArgs)
                GoTo TaskBloccato
              End If
              If Not (strGestcost = "2" Or strGestcost = "3") Then
                'Task con tipo gest. costi non compatibile con il tipo di registrazioni correnti
                oEventArgs = New NTSEventArgs("",
                                              Me.oApp.Tr(Me,
                                                              133522111665194868,
                                                              "Task |" & NTSCStr(.Item("ec_pmtaskid")) &
                                                              "| con tipo gest. costi non compatibile con il tipo di registrazioni correnti"))
                Me.ThrowRemoteEvent(oEventArgs)
                GoTo TaskBloccato
              End If
              ' A task with both residual value and residual quantity at zero is complete and
              ' cannot be evaded.
              If dValresDef = 0 And dQtares = 0 Then
                'Task già completato (costo residuo = 0), non evadibile
                oEventArgs = New NTSEventArgs("",
                                              Me.oApp.Tr(Me,
                                                              133522111685179071,
                                                              "Task |" & NTSCStr(.Item("ec_pmtaskid")) &
                                                              "| già completato (costo residuo = 0), non evadibile"))
                Me.ThrowRemoteEvent(oEventArgs)
                GoTo TaskBloccato
              End If
              If bPMSoloTaskRilasciatiMG = True Then
                If strRilas <> "S" Then
                  'E! Task non ancora rilasciato, non evadibile
                  oEventArgs = New NTSEventArgs("",
                                                Me.oApp.Tr(Me,
                                                                133522111712009224,
                                                                "Task |" & NTSCStr(.Item("ec_pmtaskid")) &
                                                                "| non ancora rilasciato , non evadibile"))
                  Me.ThrowRemoteEvent(oEventArgs)
                  GoTo TaskBloccato
                End If
              End If
              ' Validated values are loaded into the F working fields, the balance status is
              ' derived from the row's quantity and value, and the data-consistency check runs
              ' before they are written to the row.
              strFPrevgrup = strPrevGrup
              strFGestcost = strGestcost
              dFCostores = dValresDef
              dFQtares = dQtares
              Call Me.SistemaPMSalconDaQta_VarF(NTSCDec(.Item("ec_quant")), NTSCDec(.Item("ec_valore")))

              'E! controllo congruenza dati
              If Not Me.CheckCongruenzaDati(NTSCInt(.Item("ec_commeca")), NTSCInt(.Item("ec_pmtaskid")), NTSCDec(.Item("ec_valore"))) Then
                GoTo TaskBloccato
              End If

              .Item("ec_pmsalcon") = strFSalcon
              .Item("ec_pmQTADIS") = dFQtadis
              .Item("ec_pmVALDIS") = dFValdis
              .Item("xxo_pmqtadisda") = dFQtadisda
              .Item("xxo_pmvaldisda") = dFValdisda
              .Item("xxo_pmqtares") = dFQtares
              .Item("xxo_pmvalres") = dFCostores
              .Item("xxo_pmqtarim") = dFQtarim
              .Item("xxo_pmvalrim") = dFCostorim
              .Item("xxo_pmtaskid") = strAppoggioOut
              .Item("xxo_darave") = strFDarave
              .Item("xxo_prevgrup") = strFPrevgrup
              .Item("xxo_gestcost") = strFGestcost
              .AcceptChanges()
            End If
            ' A valid task, or a row without a task, skips the block that removes the task
            ' reference.
            GoTo TaskOK
TaskBloccato:
            oEventArgs = New NTSEventArgs("",
                                          Me.oApp.Tr(Me,
                                                          133522112503412898,
                                                          "A causa dei problemi riscontrati, nella riga |" & NTSCStr(.Item("ec_riga")) &
                                                          "| del documento corrente, si perderà il riferimento al Task."))
            Me.ThrowRemoteEvent(oEventArgs)

            ' The row keeps its data but loses the task, so the commitment update below is skipped
            ' for it.
            .Item("ec_pmtaskid") = 0
            .AcceptChanges()
TaskOK:
            ' With the PM module active, the kept task is updated from the new row; a failed
            ' update only warns, and the import goes on.
            If Me.bModPM And NTSCInt(.Item("ec_pmtaskid")) <> 0 Then
              If Not Me.oCldBoll.AggProesebDaMovmagDao(Me.strDittaCorrente, 0, "MMTRANS", 0, "TTPROESEC", Me.lIIttproesebappo,
                                                     Me.dttET.Rows(0).Item("et_tipork").ToString, NTSCInt(Me.dttET.Rows(0).Item("et_anno")), Me.dttET.Rows(0).Item("et_serie").ToString, NTSCInt(Me.dttET.Rows(0).Item("et_numdoc")), NTSCInt(.Item("ec_riga")), NTSCDate(Me.dttET.Rows(0).Item("et_datdoc")).ToShortDateString(),
                                                     Nothing,
                                                     dttEC) Then
                oEventArgs = New NTSEventArgs("",
                                              Me.oApp.Tr(Me,
                                                              133522111759259790,
                                                              "Attenzione: non è stato possibile aggiornare la commessa (proeseb) sugli archivi !"))
                Me.ThrowRemoteEvent(oEventArgs)
              End If
              If Not Me.AggResAltriRkCorpo(0, 0, Me.dttEC, rsTmp2(nIndexLav), dQtadispass, dValdispass) Then

              End If
              .AcceptChanges()
            End If
          End With
        Next
      End If

      ' Runs while dttNote still holds every selected note, since the list is only emptied in
      ' Finally.
      Call CalcolaSpeseTrasportoDaOrdiniCollegati(dttNote)

      If bKitDaOrdini Then
        AggRifKit(dttET.Rows(0).Item("et_tipork").ToString)
        bKitDaOrdini = False
      End If

      Me.TESTA_EndSetFileds(Me.dttET.Rows(0))

      ' The evaded documents are rebuilt once, using the first body row's tipork, instead of once
      ' per note; a T document also opens the U counterpart. A failure returns False.
      If Me.dttEC.Rows.Count > 0 Then
        'Apro solo una volta il documento evaso così lo costruisce aggiornando anche i riferimenti (evaso da....)
        ' delle note di prelievo e ne apre una per il TC
        If Not Me.ApriDocumentoAggUnicaEvasioneSaldo(Me.dttEC.Rows(0).Item("ec_tipork").ToString,
              NTSCInt(Me.dttET.Rows(0).Item("et_anno")),
              Me.dttET.Rows(0).Item("et_serie").ToString,
              NTSCInt(Me.dttET.Rows(0).Item("et_numdoc"))) Then
          Return False
        End If
        If Me.dttEC.Rows(0).Item("ec_tipork").ToString = "T" Then
          If Not Me.ApriDocumentoAggUnicaEvasioneSaldo("U",
              NTSCInt(Me.dttET.Rows(0).Item("et_anno")),
              Me.dttET.Rows(0).Item("et_serie").ToString,
              NTSCInt(Me.dttET.Rows(0).Item("et_numdoc"))) Then
            Return False
          End If
        End If
      End If

      'Riposiziono il blocco sulle note di prelievo
      'applicato ad inizio routine
      If nControllaConcorrenzaOggetti <> 0 Then
        For Each rowNota As DataRow In dttNote.Rows
          Call Me.DocumentLockAdd(rowNota.Item("tm_tipork").ToString,
                                  NTSCInt(rowNota.Item("tm_anno")),
                                  rowNota.Item("tm_serie").ToString,
                                  NTSCInt(rowNota.Item("tm_numdoc")),
                                  0,
                                  False)
        Next
      End If

      ' Totals were suspended for the whole import and are recalculated here on the successful
      ' path.
      Me.bNoCalcolaTotali = False
      ' Totals are recomputed once over the whole body, including the rows added from every note.
      Me.CalcolaTotali()

      ' No imported rows is reported but still counts as success.
      If Me.dttEC.Rows.Count = 0 Then
        'INFO: Attenzione! Non sono state importate righe!
        oEventArgs = New NTSEventArgs("MSG_INFO",
                                      Me.oApp.Tr(Me,
                                                       133431364381600346,
                                                       "Attenzione! Non sono state importate righe!"))
        Me.ThrowRemoteEvent(oEventArgs)
      End If

      Return True
    Catch ex As Exception
      ' After GestErr the function leaves with its default result, False.
      CLN__STD.GestErr(ex, Me, "")
    Finally
      ' Runs on every exit, including early returns: totals are re-enabled, TESTA_EndSetFileds is
      ' called even when the success path already called it, pending changes are accepted and the
      ' work tables are emptied.
      Me.bNoCalcolaTotali = False
      If dttET IsNot Nothing AndAlso dttET.Rows.Count > 0 Then
        Me.TESTA_EndSetFileds(Me.dttET.Rows(0))
      End If


      Me.dttET.AcceptChanges()
      Me.dttEC.AcceptChanges()
      If dttECTC IsNot Nothing Then Me.dttECTC.AcceptChanges()
      dttNOTETest.Clear()
      dttImp.Clear()
      dttImpTott.Clear()
      ' The caller's note list is emptied on every exit.
      dttNote.Clear()
    End Try

  End Function

#End Region

End Class
