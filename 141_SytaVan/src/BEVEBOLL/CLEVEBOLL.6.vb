' Opens a document, new or existing, identified by firm, type, year, series and number into the
' caller's DataSet and prepares it for editing. It first checks the plant and the enabled series,
' then lets the data layer fill the raw tables. It applies default values, renames the tables and
' their column prefixes to the TESTA/CORPO layout, and builds the header display text from the
' account record. The single-argument ApriDocumento stage then runs, followed by checks, event
' handlers, document locks, contract and promotion loading, and a final AcceptChanges. User
' messages go out through ThrowRemoteEvent, and a yes/no answer is read back from RetValue.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__CLDOCU
Imports SytaVan.History
Imports SytaVan.CLD__BASE
Imports System.IO
Imports SytaVan.CLN__ESPO

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

    ''' <summary>
    ''' Returns True only when the document is loaded and ready; each failed check returns False,
    ''' mostly after sending a message. ds is ByRef and is filled by the data layer. bNew is forced
    ''' to False once the data is loaded, so the later tests on it always take the existing-document
    ''' path.
    ''' </summary>
    Overridable Function ApriDoc(ByVal strDitta As String, ByVal bNew As Boolean, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByRef ds As DataSet) As Boolean

        Dim bOk As Boolean = False
        Dim bOkLotto As Boolean = False
        Dim strCodartOK As String = ""
        Dim nRiga As Integer = 0
        Dim bRetailEmesso As Boolean = False
        Dim strDocumentLockText As String = ""
        Dim nCodStab As Integer = 0

        ' Snapshot of the not-modifiable flag taken before anything runs, restored below when the
        ' document is reopened after a save instead of rerunning TestaBlocchi.
        Dim bDoc_Non_Modificabile_PRIMA_DI_ENTRARE As Boolean = bDocNonModificabile

        Try

            ' A signature object left from a previously opened document is disposed and cleared so
            ' it cannot carry over to this one.
            If Me.oFirma IsNot Nothing Then
                Me.oFirma.Dispose()
            End If
            Me.oFirma = Nothing
            Me.strDesFirma = ""

            ''''''''''''''''''''''''''''''''''''''''''''
            ' *** gestione stabilimento
            '
            If dtoGestStab.bGestStab Then
                ' A failed plant check ends the open before any data is read; nCodStab is passed
                ' here and compared with the working plant afterwards.
                If Not CheckApriStabXBOL(strTipoDoc, nAnno, strSerie, lNumdoc, nCodStab) Then
                    Return False
                End If
                If dtoGestStab.bAllowMultiStab Then
                    ' With several plants allowed, when no working plant is set or the transfer
                    ' check fails, the working plant follows the document: working plant 0 and
                    ' document plant 3 make the working plant 3 and send a CAMBIOSTAB: event.
                    If dtoGestStab.nCodStab = 0 OrElse Not CheckApriTrasfXBOL(strTipoDoc, nAnno, strSerie, lNumdoc) Then
                        If nCodStab <> 0 AndAlso dtoGestStab.nCodStab <> nCodStab Then
                            dtoGestStab.nCodStab = nCodStab
                            MyBase.ThrowRemoteEvent(New NTSEventArgs("CAMBIOSTAB:", ""))
                        End If
                    End If
                End If
                ' ***
                If Not bNew Then
                    ' An existing document must belong to the working plant: document plant 2
                    ' while working on plant 1 gives the message and False.
                    If nCodStab <> dtoGestStab.nCodStab Then
                        Dim ntsMsg As New NTSEventArgs("", oApp.Tr(Me, 133088415605619415, _
                                                                   "Il documento è riferito ad uno stabilimento |(" & CStr(nCodStab) & ")|" _
                                                                 & " diverso da quello su cui si sta lavorando: impossibile visualizzarlo."))
                        MyBase.ThrowRemoteEvent(ntsMsg)
                        Return False
                    End If
                End If
            End If
            '''''''''''''''''''''''''''''''''''''''''''''

            If Not CType(oCleComm, CLELBMENU).CheckSerieStabAbilitata(strDitta, dtoGestStab, strTipoDoc, nAnno, strSerie) Then
                ' The series must be enabled for the working plant, otherwise the open stops with
                ' a message.
                Dim ntsMsg As New NTSEventArgs("", oApp.Tr(Me, 132604485370614919, _
                                                           "La serie '|" & strSerie & _
                                                           "|' non è abilitata con lo stabilimento " & CStr(dtoGestStab.nCodStab) & " di lavoro."))
                MyBase.ThrowRemoteEvent(ntsMsg)
                Return False
            End If

            ' Set for the whole load and cleared in Finally, whichever way the method exits.
            bCaricamentoDocumentoOrdine = True

            ' *** GESTIONE ASSEGNAZIONE CAUSALI TIPIRK *** '
            If lNumdoc <> 0 Then
                ' The document register is read only for a real number; number 0 skips it.
                LeggiRegistroDoc(strTipoDoc)
            End If

            strDittaCorrente = strDitta
            ' Gestione Inibizione Modifica Documenti Retail + Documento Scartato da Retail
            If bDocDaRetail = False Then
                ' Only when the retail or GPV module is active, the document has a number and it
                ' is not being opened from retail; a retail-created document gives the warning and
                ' sets bRetailEmesso, which is copied to bDocRetail once loading succeeds.
                If (bModRET Or bModGPV) And (lNumdoc <> 0) Then
                    If oCldBoll.IsDocRetail(strDitta, strTipoDoc, nAnno, strSerie, lNumdoc) Then
                        Dim ntsMsg As New NTSEventArgs("", oApp.Tr(Me, 128523795520642000, _
                                                            "Attenzione!" & vbCrLf & _
                                                            "Il documento selezionato è stato creato con il programma" & vbCrLf & _
                                                            "'Gestione Punto Vendita'." & vbCrLf & _
                                                            "Non sarà possibile salvare e/o cancellare il documento." & vbCrLf & _
                                                            "Alcune informazione specifiche del retail non saranno visualizzate"))
                        MyBase.ThrowRemoteEvent(ntsMsg)
                        bRetailEmesso = True
                    End If
                End If
            End If

            If lNumdoc = 0 Then
                ' Unnumbered documents check whether the barcode and codarfo tables are empty,
                ' filling the two flags.
                oCldDocu.CheckBarcodeCodarfo(strDittaCorrente, bTableBarcodeEmpty, bTableCodarfoEmpty)
            End If

            ' The data-layer result is kept and tested only after the defaults and renames, so
            ' those steps run on whatever ds holds.
            bOk = oCldBoll.ApriDocumento(strDitta, bNew, strTipoDoc, nAnno, strSerie, lNumdoc, ds, bModTCO, bModPM, nOrdrig)
            If Not bTmp501 And ds.Tables("MOVCLA").Rows.Count > 0 Then
                For nRiga = 0 To ds.Tables("MOVCLA").Rows.Count - 1
                    ' Unless bTmp501 is set, mc_note is cleared on every MOVCLA row.
                    ds.Tables("MOVCLA").Rows.Item(nRiga).Item("mc_note") = DBNull.Value
                Next
            End If

            ' *** Andrebbero impostati anche i valori di default del db *** '
            Call SetDefaultValueTestmag(ds)
            ' Called once with False and once with True; the two calls differ only in that flag.
            Call SetDefaultValueMovmag(ds, False)
            Call SetDefaultValueMovmag(ds, True)
            Call SetDefaultValueLavcent(ds)

            If bModTCO Then
                ' The TC tables are given defaults only when bModTCO is on, matching their rename
                ' further down.
                Call SetDefaultValueMovmagTC(ds)
                Call SetDefaultValueMovmagIMPTC(ds)
            End If

            If bModPM Then
                ' Production tables get defaults only with bModPM.
                Call SetDefaultValueProesec(ds)
            End If

            Call SetDefaultValueMovcla(ds)
            ' *************************************************************** '
            ' *** INIZIO: Modifica 2014.01.03 (per testata o dettaglio non presenti in magazzino) *** '
            ' *************************************************************** '
            Call oCldBoll.SetTableDefaultValueFromDB("MOVCONA", ds)
            ' Same database-driven defaults for the matrix and transport tables.
            Call oCldBoll.SetTableDefaultValueFromDB("MOVMATR", ds)
            Call oCldBoll.SetTableDefaultValueFromDB("SCHETRASP", ds)
            ' *************************************************************** '
            ' *** FINE: Modifica 2014.01.03 (per testata o dettaglio non presenti in magazzino) *** '
            ' *************************************************************** '
            ' --- TESTMAGC --- '
            If bNew = False Then
                ' For existing documents other than type W or ")", a missing TESTMAGC row is
                ' created with the document key, so the TESTAC table has a row for these types.
                If Not strTipoDoc = "W" AndAlso Not strTipoDoc = ")" Then '"W"= FORD
                    If ds.Tables("TESTMAGC").Rows.Count = 0 Then
                        ds.Tables("TESTMAGC").Rows.Add(ds.Tables("TESTMAGC").NewRow)
                        With ds.Tables("TESTMAGC").Rows(ds.Tables("TESTMAGC").Rows.Count - 1)
                            .Item("codditt") = strDittaCorrente
                            .Item("tm_tipork") = strTipoDoc
                            .Item("tm_anno") = nAnno
                            .Item("tm_serie") = strSerie
                            .Item("tm_numdoc") = lNumdoc
                        End With
                        ' Builds the names tm_ccontr_1 to tm_ccontr_20 and the matching
                        ' tm_impcont_ and tm_impcontv_ columns, setting all 60 of them to zero.
                        For nRiga = 1 To 20
                            ds.Tables("TESTMAGC").Rows(ds.Tables("TESTMAGC").Rows.Count - 1).Item("tm_ccontr_" & nRiga.ToString) = 0
                            ds.Tables("TESTMAGC").Rows(ds.Tables("TESTMAGC").Rows.Count - 1).Item("tm_impcont_" & nRiga.ToString) = 0
                            ds.Tables("TESTMAGC").Rows(ds.Tables("TESTMAGC").Rows.Count - 1).Item("tm_impcontv_" & nRiga.ToString) = 0
                        Next
                    End If
                End If
            End If
            ' *** *** ***
            If Not CLN__STD.CambiaPrefissoCampiDatatable(ds.Tables("TESTMAG"), "TESTMAG", "TESTA", "tm_", "et_") Then
                Return False
            End If
            ' TESTMAGC keeps its tm_ prefix and only the table name changes to TESTAC.
            If Not CLN__STD.CambiaPrefissoCampiDatatable(ds.Tables("TESTMAGC"), "TESTMAGC", "TESTAC", "tm_", "tm_") Then
                Return False
            End If

            If Not CLN__STD.CambiaPrefissoCampiDatatable(ds.Tables("MOVMAG"), "MOVMAG", "CORPO", "mm_", "ec_") Then
                Return False
            End If
            If Not CLN__STD.CambiaPrefissoCampiDatatable(ds.Tables("MOVMAGIMP"), "MOVMAGIMP", "CORPOIMP", "mm_", "ec_") Then
                Return False
            End If
            If bModTCO Then
                ' The TC body tables exist in this layout only when bModTCO is on.
                If Not CLN__STD.CambiaPrefissoCampiDatatable(ds.Tables("MOVMAGTC"), "MOVMAGTC", "CORPOTC", "mm_", "ec_") Then
                    Return False
                End If
                If Not CLN__STD.CambiaPrefissoCampiDatatable(ds.Tables("MOVMAGIMPTC"), "MOVMAGIMPTC", "CORPOIMPTC", "mm_", "ec_") Then
                    Return False
                End If
            End If

            If Not CLN__STD.CambiaPrefissoCampiDatatable(ds.Tables("SCHETRASP"), "SCHETRASP", "SCHETRASP", "sct_", "et_") Then
                Return False
            End If
            ' After the prefix swap three columns are renamed one by one: et_flbolli becomes
            ' et_flboll, and ec_flstat becomes ec_ricimp in both body tables.
            ds.Tables("TESTA").Columns("et_flbolli").ColumnName = "et_flboll"
            ds.Tables("CORPO").Columns("ec_flstat").ColumnName = "ec_ricimp"
            ds.Tables("CORPOIMP").Columns("ec_flstat").ColumnName = "ec_ricimp"

            ' *** Verifica codici in getion *** '
            If ds.Tables("TESTA").Rows.Count > 0 Then
                ' Header account, compared below with lConclpriv.
                lContoCF = CLN__STD.NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_conto"))

                ' Validates the account in ANAGRACF and fills dttEt_conto, which the display text
                ' below is built from.
                bOkLotto = oCldBoll.ValCodiceDb(ds.Tables("TESTA").Rows(0).Item("et_conto").ToString, strDittaCorrente, _
                                           "ANAGRACF", "N", strCodartOK, dttEt_conto, "", "", "")

                If bOkLotto Then
                    If dttEt_conto.Rows.Count > 0 Then
                        '*** Modifica 3.2010
                        ds.Tables("TESTA").Rows(0).Item("xx_tipo") = dttEt_conto.Rows(0).Item("an_tipo").ToString
                        ' Display name joins the two description lines with a space, e.g. "ABC"
                        ' and "SPA" give "ABC SPA".
                        ds.Tables("TESTA").Rows(0).Item("xx_conto") = (dttEt_conto.Rows(0).Item("an_descr1").ToString) & " " & _
                            (dttEt_conto.Rows(0).Item("an_descr2").ToString)
                        Dim strTipoRk As String = CLN__STD.NTSCStr(ds.Tables("TESTA").Rows(0).Item("et_tipork"))
                        ' For the four issued invoice and note types, the name is followed by
                        ' whether the account is excluded from F.E., read from an_feescl = "S".
                        If strTipoRk = NTSTipoRk.Tipi.Fatt_Imm_Em__A OrElse _
                            strTipoRk = NTSTipoRk.Tipi.Nota_Acc_Em__N OrElse _
                            strTipoRk = NTSTipoRk.Tipi.Nota_Add_Em__E OrElse _
                            strTipoRk = NTSTipoRk.Tipi.Fatt_Ric_Fisc_Em__S Then
                            If dttEt_conto.Rows(0).Item("an_feescl").ToString = "S" Then
                                ds.Tables("TESTA").Rows(0).Item("xx_conto") = ds.Tables("TESTA").Rows(0).Item("xx_conto").ToString & " - Escluso dalla F.E."
                            Else
                                ds.Tables("TESTA").Rows(0).Item("xx_conto") = ds.Tables("TESTA").Rows(0).Item("xx_conto").ToString & " - Gestisce la F.E."
                            End If
                        End If
                        '*** 

                        Dim strIndirizzo As String = CLN__STD.NTSCStr(dttEt_conto.Rows(0).Item("an_stato"))
                        ' A numeric state code is validated against TABSTAT before being appended
                        ' in parentheses at the end of the address block.
                        If IsNumeric(strIndirizzo) Then
                            oCldBoll.ValCodiceDb(strIndirizzo, strDittaCorrente, "TABSTAT", "S", strIndirizzo, Nothing, "", "", "")
                        End If
                        ' The display text becomes name, then address, then "cap city (prov)
                        ' (state)" on separate lines.
                        ds.Tables("TESTA").Rows(0).Item("xx_conto") = ds.Tables("TESTA").Rows(0).Item("xx_conto").ToString & vbCrLf & _
                                                                      dttEt_conto.Rows(0).Item("an_indir").ToString & vbCrLf & _
                                                                      dttEt_conto.Rows(0).Item("an_cap").ToString & " " & _
                                                                      dttEt_conto.Rows(0).Item("an_citta").ToString & _
                                                                      " (" & dttEt_conto.Rows(0).Item("an_prov").ToString & ")" & _
                                                                      "   (" & strIndirizzo & ")"
                        ' Agent, classes and language of the account are kept in fields for use
                        ' after the open.
                        lAgControp = CLN__STD.NTSCInt(dttEt_conto.Rows(0).Item("an_agcontrop"))
                        nClscan = CLN__STD.NTSCInt(dttEt_conto.Rows(0).Item("an_clascon"))
                        nClpran = CLN__STD.NTSCInt(dttEt_conto.Rows(0).Item("an_claprov"))
                        nTabling = CLN__STD.NTSCInt(dttEt_conto.Rows(0).Item("an_codling"))

                    End If

                End If

                ' *** Andrebbe verificato che esista il conto *** '
                Dim strTipoRkFattImm As String

                ' When the account is lConclpriv and the header carries its own name, the display
                ' text is rebuilt from the header's name and address fields, without the state
                ' part.
                If (lContoCF = lConclpriv) And (CLN__STD.NTSCStr(ds.Tables("TESTA").Rows(0)("et_andescr1")).Trim <> "") Then
                    ds.Tables("TESTA").Rows(0).Item("xx_conto") = (ds.Tables("TESTA").Rows(0).Item("et_andescr1").ToString) & " " & _
                                                                  (ds.Tables("TESTA").Rows(0).Item("et_andescr2").ToString)

                    strTipoRkFattImm = CLN__STD.NTSCStr(ds.Tables("TESTA").Rows(0).Item("et_tipork"))
                    If strTipoRkFattImm = NTSTipoRk.Tipi.Fatt_Imm_Em__A OrElse _
                        strTipoRkFattImm = NTSTipoRk.Tipi.Nota_Acc_Em__N OrElse _
                        strTipoRkFattImm = NTSTipoRk.Tipi.Nota_Add_Em__E OrElse _
                        strTipoRkFattImm = NTSTipoRk.Tipi.Fatt_Ric_Fisc_Em__S Then

                        ' The F.E. flag is still read from the account record in dttEt_conto.
                        If dttEt_conto.Rows(0).Item("an_feescl").ToString = "S" Then
                            ds.Tables("TESTA").Rows(0).Item("xx_conto") = ds.Tables("TESTA").Rows(0).Item("xx_conto").ToString & " - Escluso dalla F.E."
                        Else
                            ds.Tables("TESTA").Rows(0).Item("xx_conto") = ds.Tables("TESTA").Rows(0).Item("xx_conto").ToString & " - Gestisce la F.E."
                        End If
                    End If

                    ds.Tables("TESTA").Rows(0)("xx_conto") = ds.Tables("TESTA").Rows(0)("xx_conto").ToString & vbCrLf & _
                                                                  ds.Tables("TESTA").Rows(0)("et_anindir").ToString & vbCrLf & _
                                                                  ds.Tables("TESTA").Rows(0)("et_ancap").ToString & " " & _
                                                                  ds.Tables("TESTA").Rows(0)("et_ancitta").ToString & _
                                                                  " (" & ds.Tables("TESTA").Rows(0)("et_anprov").ToString & ")"

                End If
            End If
            ' *** Testmag *** '

            If nInibisciTipiArticoliDiversi = 1 Then

                ' With nInibisciTipiArticoliDiversi = 1, each body row gets xxo_art62 from the
                ' article's strNomeCampoArtico column; the column is added first if missing, in
                ' both body tables.
                Dim dtrArt As New DataTable
                If Not ds.Tables("CORPO").Columns.Contains("xxo_art62") Then
                    ds.Tables("CORPO").Columns.Add("xxo_art62", GetType(String))
                End If

                If Not ds.Tables("CORPOIMP").Columns.Contains("xxo_art62") Then
                    ds.Tables("CORPOIMP").Columns.Add("xxo_art62", GetType(String))
                End If

                For nRiga = 0 To ds.Tables("CORPO").Rows.Count - 1
                    oCldBoll.ValCodiceDb(CLN__STD.NTSCStr(ds.Tables("CORPO").Rows(nRiga)("ec_codart")), strDittaCorrente, _
                                         "ARTICO", "S", "", dtrArt, "", "", "")
                    If dtrArt.Rows.Count > 0 Then
                        ds.Tables("CORPO").Rows(nRiga)("xxo_art62") = dtrArt.Rows(0).Item(strNomeCampoArtico)
                    End If
                Next

                For nRiga = 0 To ds.Tables("CORPOIMP").Rows.Count - 1
                    oCldBoll.ValCodiceDb(CLN__STD.NTSCStr(ds.Tables("CORPOIMP").Rows(nRiga)("ec_codart")), strDittaCorrente, _
                                         "ARTICO", "S", "", dtrArt, "", "", "")
                    If dtrArt.Rows.Count > 0 Then
                        ds.Tables("CORPOIMP").Rows(nRiga)("xxo_art62") = dtrArt.Rows(0).Item(strNomeCampoArtico)
                    End If
                Next

            End If

            ' Computed from the document type before the second loading stage.
            bDocEmesso = Me.IsDocumentoEmesso(strTipoDoc, False)

            ' From here on bNew is False in every later test.
            bNew = False

            ' The data-layer result read at the start is checked only here.
            If bOk = False Then Return False
            ' Second stage works on the renamed TESTA/CORPO tables; a failure ends the open.
            bOk = ApriDocumento(ds)
            If bOk = False Then Return False

            ' ec_codiva rimane nel corpo d.t

            bDocRetail = bRetailEmesso
            If ds.Tables("TESTA").Rows.Count > 0 Then
                ' Runs only when a header row exists.
                Call MyBase.SetXx_Przbol(0)
            End If

            ' *** Calcolo Valore Imponibile (Scorpora Iva) *** '
            If ds.Tables("TESTA").Rows.Count > 0 Then
                ' With et_scorpo = "S", xxo_valoreiva is recomputed per row from ec_preziva; the
                ' quantity is ec_colli when ec_umprz = "S", else ec_quant, so 10 pieces in 2
                ' packages with ec_umprz "S" use 2.
                If CLN__STD.NTSCStr(ds.Tables("TESTA").Rows(0)("et_scorpo")) = "S" Then
                    If ds.Tables("CORPO").Columns.Contains("xxo_valoreiva") Then
                        For Each rowCorpo As DataRow In ds.Tables("CORPO").Rows
                            Dim nQuant As Decimal = CLN__STD.NTSCDec(rowCorpo("ec_quant"))
                            If CLN__STD.NTSCStr(rowCorpo("ec_umprz")) = "S" Then
                                nQuant = CLN__STD.NTSCDec(rowCorpo("ec_colli"))
                            End If
                            rowCorpo("xxo_valoreiva") = CalcolaValoreRiga(rowCorpo, CLN__STD.NTSCDec(rowCorpo("ec_preziva")), nQuant, "I")
                        Next
                    End If
                End If
            End If
            ' ************************************** '

            ' *** giugno 2003 warning se prob non è allineata
            If ds.Tables("TESTA").Rows.Count > 0 And ds.Tables("TESTAC").Rows.Count = 0 Then
                ' A header without its TESTAC companion only raises a warning; loading goes on.
                Dim ntsMsg As New NTSEventArgs("", oApp.Tr(Me, 128657033946875000, _
                                                           "La tabella TESTMAGC o TESTPRBC non è allineata con la rispettiva tabella." _
                                                                 & " (TESTMAG / TESTPRB). Procedo ugualmente."))
                MyBase.ThrowRemoteEvent(ntsMsg)
            End If

            ' *** Controllo Visibilita' Avanzata (Ditta-Tabella-Archivio) *** 

            If dttET.Rows.Count > 0 Then

                ' A failed visibility check on the opened header stops the open.
                If Not Me.Accconf_CheckVis() Then Return False

                ' Se il documento da aprire è un "Prelievo ASSEMPLSS"
                ' Si prepara il caricamento delle righe "Articoli in avanzamento produzione" (AVLAVP).
                If strTipoDoc = "T" Then
                    ' Only for type T; the same result is stored in both flags.
                    bCarProdInAvlavp = Me.oCldBoll.CheckInAvlavp(strDittaCorrente, _
                                                                 CLN__STD.NTSCStr(ds.Tables("TESTA").Rows(0)("et_tipork")), _
                                                                 CLN__STD.NTSCInt(ds.Tables("TESTA").Rows(0)("et_anno")), _
                                                                 CLN__STD.NTSCStr(ds.Tables("TESTA").Rows(0)("et_serie")), _
                                                                 CLN__STD.NTSCInt(ds.Tables("TESTA").Rows(0)("et_numdoc")), _
                                                                 0, 0, Nothing)
                    bCarProdInAvlavpALIAS = bCarProdInAvlavp
                Else
                    ' Non è un "Prelievo ASSEMPLSS".
                    ' Ma o Prelievo o Montaggio.
                End If

                ' Any nonzero causal code makes the condition true and loads its TABCAUM row into
                ' dttTabucamTesta.
                If CLN__STD.NTSCInt(dttET.Rows(0).Item("et_causale")) Then
                    oCldDocu.ValCodiceDb(dttET.Rows(0)("et_causale").ToString, strDittaCorrente, _
                                               "TABCAUM", "N", "", dttTabucamTesta, "", "", "")
                End If

                ' *** Modifica Drop Shipping *** '
                If bModGds AndAlso CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")) = "W" Then
                    ' With drop shipping on and type W, False from the coherence check aborts; a
                    ' non-empty strMsg is written to a log and the user is asked whether to view
                    ' it.
                    Dim strMsg As String = ""
                    If Not CType(oCleComm, CLELBMENU).DS_ControllaCoerenzaDati(strDittaCorrente, _
                                                                          dttET.Rows(0), _
                                                                               strMsg) Then
                        Return False
                    End If
                    If strMsg <> "" Then
                        ' Log name under LogDir ends with day, month and four-digit year, an
                        ' underscore, then hour, minute and second, each two-digit part padded
                        ' with zeros.
                        Dim strFile As String = CLN__STD.LogDir & "DropShipping_ControlloDati_" & _
                                              Today.Day.ToString("00") & Today.Month.ToString("00") & Today.Year & _
                                              "_" & Now.Hour.ToString("00") & Now.Minute.ToString("00") & Now.Second.ToString("00") & ".log"
                        lw1 = New System.IO.StreamWriter(strFile)
                        lw1.WriteLine("----------------------------------------------")
                        lw1.WriteLine(oApp.Tr(Me, 132368736570605746, _
                                    "Nota di prelievo |" & _
                                                              CLN__STD.NTSCInt(dttET.Rows(0).Item("et_numdoc")) & "/" & _
                                                              CLN__STD.NTSCStr(dttET.Rows(0).Item("et_serie")) & "/" & _
                                                              CLN__STD.NTSCInt(dttET.Rows(0).Item("et_anno")) & "|"))
                        lw1.WriteLine(oApp.Tr(Me, 132368737339567657, _
                                  "Sono stati rilevati dei dati NON coerenti relativamente al processo del drop shipping:"))
                        lw1.WriteLine("----------------------------------------------")
                        lw1.WriteLine(strMsg)
                        lw1.WriteLine("----------------------------------------------")
                        lw1.Flush()
                        lw1.Close()
                        ' The UI answers MSG_YESNO through RetValue; "YES" sends
                        ' DropShippingVisLog with the log path.
                        Dim ntsMsg As NTSEventArgs = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 132368739054458645, _
                                                     "Sono stati rilevati dei dati incoerenti relativamente" & vbCrLf & _
                                                     "al drop shipping." & vbCrLf & _
                                                     "Visualizzare il file con le segnalazioni?"))
                        Call MyBase.ThrowRemoteEvent(ntsMsg)
                        If ntsMsg.RetValue = "YES" Then
                            Call MyBase.ThrowRemoteEvent(New NTSEventArgs("DropShippingVisLog", strFile))
                        End If
                    End If
                End If
                ' ********************************* '

            End If

            ' Handlers are removed before being added, so reopening in the same instance leaves
            ' one subscription per table.
            If Not dsShared Is Nothing Then
                RemoveHandler dsShared.Tables("MOVMATR").ColumnChanging, AddressOf Me.BeforeColUpdate_MOVMATR
                RemoveHandler dsShared.Tables("MOVMATR").ColumnChanged, AddressOf Me.AfterColUpdate_MOVMATR

                RemoveHandler dsShared.Tables("MOVCLA").ColumnChanging, AddressOf Me.BeforeColUpdate_MOVCLA
                RemoveHandler dsShared.Tables("MOVCLA").ColumnChanged, AddressOf Me.AfterColUpdate_MOVCLA

                RemoveHandler dsShared.Tables("MOVCONA").ColumnChanging, AddressOf Me.BeforeColUpdate_MOVCONA
                RemoveHandler dsShared.Tables("MOVCONA").ColumnChanged, AddressOf Me.AfterColUpdate_MOVCONA
            End If


            ' Column edits on MOVMATR, MOVCLA and MOVCONA are routed to their Before and After
            ' handlers.
            AddHandler dsShared.Tables("MOVMATR").ColumnChanging, AddressOf Me.BeforeColUpdate_MOVMATR
            AddHandler dsShared.Tables("MOVMATR").ColumnChanged, AddressOf Me.AfterColUpdate_MOVMATR

            AddHandler dsShared.Tables("MOVCLA").ColumnChanging, AddressOf Me.BeforeColUpdate_MOVCLA
            AddHandler dsShared.Tables("MOVCLA").ColumnChanged, AddressOf Me.AfterColUpdate_MOVCLA

            AddHandler dsShared.Tables("MOVCONA").ColumnChanging, AddressOf Me.BeforeColUpdate_MOVCONA
            AddHandler dsShared.Tables("MOVCONA").ColumnChanged, AddressOf Me.AfterColUpdate_MOVCONA

            If dttET.Rows.Count > 0 Then
                If dttET.Rows(0).Item("et_tipork").ToString = "T" Then
                    ' For type T, the timestamp of the "U" document with the same year, series and
                    ' number is stored.
                    dtTimeStampDocU = oCldBoll.GetTimeStampTestmag(strDittaCorrente, _
                                 "U", _
                                       CLN__STD.NTSCInt(dttET.Rows(0).Item("et_anno")), _
                                       CLN__STD.NTSCStr(dttET.Rows(0).Item("et_serie")), _
                                       CLN__STD.NTSCInt(dttET.Rows(0).Item("et_numdoc")))
                End If
                ' Bitwise test of et_ccambiati against the mask: flags 6 with mask 2 give 2, so
                ' bModifCastScad is True; flags 4 with mask 2 give 0, so it is False.
                If (CLN__STD.NTSCInt(dttET.Rows(0).Item("et_ccambiati")) And bsVEBOLLmodifCastScad) <> 0 Then
                    bModifCastScad = True
                Else
                    bModifCastScad = False
                End If
            End If

            ' Unnumbered documents commit and return here, skipping the blocking checks, locks and
            ' contracts below.
            If lNumdoc = 0 Then
                ds.AcceptChanges()
                Return True
            End If

            If bInRiapriDopoSalva = False Then
                ' A normal open runs TestaBlocchi; reopening after a save restores the earlier
                ' flag instead.
                Dim bControlliOK As Boolean = TestaBlocchi(bNew)
                If Not bControlliOK Then Return False
            Else
                bDocNonModificabile = bDoc_Non_Modificabile_PRIMA_DI_ENTRARE
            End If

            If dttET.Rows.Count > 0 Then
                If CLN__STD.NTSCStr(dttET.Rows(0)("et_datapag")) = "" Then
                    ' An empty et_datapag is computed from the type, et_datpar and the document
                    ' date as a short date string.
                    dttET.Rows(0)("et_datapag") = Me.CalcolaDataScadenza(CLN__STD.NTSCStr(dttET.Rows(0)("et_tipork")), _
                                                                        CLN__STD.NTSCStr(dttET.Rows(0)("et_datpar")), _
                                                                        CLN__STD.NTSCDate(dttET.Rows(0)("et_datdoc")).ToShortDateString)
                End If

                If Not bNew Then
                    ' Type T also updates the matching "U" document; either failure ends the open.
                    If Not Me.ApriDocumentoAggUnicaEvasioneSaldo(strTipoDoc, nAnno, strSerie, lNumdoc) Then Return False
                    If strTipoDoc = "T" Then
                        If Me.ApriDocumentoAggUnicaEvasioneSaldo("U", nAnno, strSerie, lNumdoc) = False Then Return False
                    End If
                End If

                If bModPM Then
                    ' Production data is loaded only with bModPM.
                    Me.FileApriCaricaPM()
                End If

                ' Locks are checked and taken only for modifiable documents.
                If bDocNonModificabile = False Then

                    DocumentLockCheck(dttET.Rows(0)("et_tipork").ToString, _
                                      CLN__STD.NTSCInt(dttET.Rows(0)("et_anno")), _
                                      dttET.Rows(0)("et_serie").ToString, _
                                      CLN__STD.NTSCInt(dttET.Rows(0)("et_numdoc")), _
                                      0, strDocumentLockText)

                    ' Another user's lock text: with nControllaConcorrenzaOggetti -1 it only
                    ' warns, with 1 it also sets bDocumentLockNoSave; other values show nothing.
                    If strDocumentLockText.Trim <> "" Then

                        If nControllaConcorrenzaOggetti = -1 Then
                            MyBase.ThrowRemoteEvent(New NTSEventArgs("", strDocumentLockText & vbCrLf & oApp.Tr(Me, 129176064247451172, "Potrebbe non essere possibile salvare il documento in apertura se il primo operatore apporterà delle modifiche." & vbCrLf & "Diversamente se modifichiamo il documento sarà il primo operatore a perdere il lavoro svolto.")))
                        End If

                        If nControllaConcorrenzaOggetti = 1 Then
                            bDocumentLockNoSave = True
                            MyBase.ThrowRemoteEvent(New NTSEventArgs("", strDocumentLockText & vbCrLf & oApp.Tr(Me, 129176039613408203, "Non sarà possibile salvare il documento in apertura.")))
                        End If

                    End If

                    If bDocumentLockNoSave Then
                        ' *** non cancello eventuali precedenti locker di questo programma nè aggiungo
                    Else
                        ' Earlier locks of this program are removed before this document's lock is
                        ' added, so only one is held.
                        DocumentLockRemove()
                        DocumentLockAdd(dttET.Rows(0)("et_tipork").ToString, _
                                        CLN__STD.NTSCInt(dttET.Rows(0)("et_anno")), _
                                        dttET.Rows(0)("et_serie").ToString, _
                                        CLN__STD.NTSCInt(dttET.Rows(0)("et_numdoc")), _
                                        0, True)
                    End If

                End If

            End If

            ' *** CHIAMO LA MIA VERSIONE DI NetProCheckOrdModifCanc PER IMPOSTARE bDocNonModificabile
            ' *** E bDocNonCancellabile (quest'ultima verrà valorizzata appropriatamente da NetProCheckOrdModifCanc
            ' *** (non cancellabili se ci sono prenotazioni sul doc che si apre)
            NetProCheckOrdModifCanc(True)

            ' Every body row in the shared data is colored after loading.
            For Each Row As DataRow In dsShared.Tables("CORPO").Rows
                ColoraCelle(Row)
            Next

            ' Each of the six nonzero contract codes is validated with its xx_ display column;
            ' promotions are then loaded whenever a header row exists, even with no TESTAC row.
            If Not bNew AndAlso bModCCC AndAlso Not bDocDaRetail Then
                If ds.Tables("TESTA").Rows.Count > 0 Then
                    If dttETC.Rows.Count > 0 Then
                    If CLN__STD.NTSCInt(dttETC.Rows(0).Item("tm_codtes")) <> 0 Then
                        ValidaContratto(dttETC.Rows(0), CLN__STD.NTSCInt(dttETC.Rows(0).Item("tm_codtes")), "tm_codtes", "xx_codtes")
                    End If
                    If CLN__STD.NTSCInt(dttETC.Rows(0).Item("tm_codtes2")) <> 0 Then
                        ValidaContratto(dttETC.Rows(0), CLN__STD.NTSCInt(dttETC.Rows(0).Item("tm_codtes2")), "tm_codtes2", "xx_codtes2")
                    End If
                    If CLN__STD.NTSCInt(dttETC.Rows(0).Item("tm_codtes3")) <> 0 Then
                        ValidaContratto(dttETC.Rows(0), CLN__STD.NTSCInt(dttETC.Rows(0).Item("tm_codtes3")), "tm_codtes3", "xx_codtes3")
                    End If
                    If CLN__STD.NTSCInt(dttETC.Rows(0).Item("tm_codtes4")) <> 0 Then
                        ValidaContratto(dttETC.Rows(0), CLN__STD.NTSCInt(dttETC.Rows(0).Item("tm_codtes4")), "tm_codtes4", "xx_codtes4")
                    End If
                    If CLN__STD.NTSCInt(dttETC.Rows(0).Item("tm_codtes5")) <> 0 Then
                        ValidaContratto(dttETC.Rows(0), CLN__STD.NTSCInt(dttETC.Rows(0).Item("tm_codtes5")), "tm_codtes5", "xx_codtes5")
                    End If
                    If CLN__STD.NTSCInt(dttETC.Rows(0).Item("tm_codtes6")) <> 0 Then
                        ValidaContratto(dttETC.Rows(0), CLN__STD.NTSCInt(dttETC.Rows(0).Item("tm_codtes6")), "tm_codtes6", "xx_codtes6")
                    End If
                    End If
                    Call CaricaPromozioni()
                    Call ColoraGrigliaPromozioni()
                End If
            End If

            ' *** impostazione colonne non mappate nelle dt
            AggiungiColonneUnbound(ds)
            ' ***

            MyBase.SetHasChangesET = False

            ' Commits the loaded values so that later change tracking reflects only user edits.
            ds.AcceptChanges()

            ' Set from bit 65536 of the firm's extended module value.
            bModIMP = (MyBase.ModuliSupExtDittaDitt(strDittaCorrente) And 65536) <> 0

            If bModIMP Then
                ' The copy is taken after AcceptChanges, so it holds the document as loaded.
                dsECImpiantisti = ds.Copy
            End If

            ' The temporary row table is cleared and disposed, then replaced by a copy of dttEC,
            ' which always happens here because bNew is False.
            dttRigheInAperturaTEMP.Clear()
            dttRigheInAperturaTEMP.Dispose()
            If Not bNew Then dttRigheInAperturaTEMP = dttEC.Copy

            If oApp.ScriviActlog2 Then
                ' A copy of the opened data is kept for the activity log when ScriviActlog2 is on.
                dsDocOpen = ds.Copy()
            End If

            Return True
        Catch ex As Exception
            ' After the error is handled the function falls through and returns its default,
            ' False.
            CLN__STD.GestErr(ex, Me, "")
        Finally
            ' Runs on every exit: clears the loading flag and keeps the header's et_conto and
            ' et_tipobf in lContoOld and lTipoBFOld when a header row exists.
            bCaricamentoDocumentoOrdine = False
            If dttET IsNot Nothing AndAlso dttET.Rows.Count > 0 Then
                lContoOld = CLN__STD.NTSCInt(dttET.Rows(0)("et_conto"))
                lTipoBFOld = CLN__STD.NTSCInt(dttET.Rows(0)("et_tipobf"))
            End If
        End Try

    End Function

End Class
