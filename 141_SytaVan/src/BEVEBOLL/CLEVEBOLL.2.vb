' Loads the registry options for one document type into fields of CLEVEBOLL, and remembers the
' last type loaded so a repeat call for it returns at once. LeggiRegistroDoc fetches the
' BSVEBOLL/OPZIONI block for that type into a DataTable once, then looks up each option by name
' with a default through RitornaValoreOpzioneDaDatatable. Some options are read straight from
' GetSettingBus or GetSettingBusDitt under other keys, and two fields come from the ANADITAC
' company record. Many values are normalized, range-checked or overridden by others, with notices
' raised through ThrowRemoteEvent. The fields are shared state, so later code sees the values of
' the last type loaded.
Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

    ' ***********************************************************************************************************************************************************************
    '  Dati Master (Doc...)
    ' ***********************************************************************************************************************************************************************

    Public Overridable Function LeggiRegistroDoc(ByVal strTipodoc As String) As Boolean

        ' Stays Nothing until GetSettingBusDitt fills it, which is why the Finally disposes it
        ' with the null-conditional operator: on the cached early return it is never filled.
        Dim oDttDocuRegistro As DataTable = Nothing
        ' Created on every call, including the cached path, and disposed in the Finally;
        ' ValCodiceDb fills it with the company row read further down.
        Dim dttAnaditac As New DataTable
        ' Holds the DefaultTipoBf option near the end, where -1 is the 'not set' value that leaves
        ' the global document-type defaults in place.
        Dim nPeveTipobfDoc As Integer

        Try

            ' Runs before the cache check, so AccconfGetBlocchi is called for the current company,
            ' type and strModelloDoc on every call, even when the remaining options are skipped
            ' because the type is already loaded.
            oCleComm.AccconfGetBlocchi(strDittaCorrente, strTipodoc, dttAccconf, strModelloDoc)

            ' Cache check. strLastTiporkRegistroDoc is written only after every option has been
            ' read, so a matching type means the fields already hold that type's values. Example:
            ' two calls in a row with the same type read the registry only the first time; a call
            ' with another type, then the first type again, reloads both times. Exit Function
            ' inside the Try still runs the Finally.
            If strTipodoc = strLastTiporkRegistroDoc Then
                LeggiRegistroDoc = True
                Exit Function
            End If

            ' Reads the whole BSVEBOLL/OPZIONI block for the company and type into
            ' oDttDocuRegistro in one call. Each RitornaValoreOpzioneDaDatatable call below is
            ' then given this table, an option name and that option's own default, rather than
            ' going back to storage.
            oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", strTipodoc, oDttDocuRegistro)
            ' Most Boolean options follow this pattern: Val parses the leading number of the
            ' option text, and any nonzero result means on. Example: '-1' or '1' gives True, '0'
            ' gives False, and text with no leading number, such as 'S', parses to 0 and gives
            ' False. These first options are assigned before the company record is checked, so
            ' they keep their new values even when that check fails.
            bApplicaFiltroDestInSelOrd = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ApplicaFiltroDestInSelOrd", "0")) <> 0
            bApplicafiltrodestinselNota = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ApplicafiltrodestinselNota", "0")) <> 0
            ' Upper-cased here, so the field always holds the registry text in capitals; for
            ' example 's' is stored as 'S'.
            strCalcPesi = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "Calc_pesi_in_doc", "N").ToUpper
            strTestScomin = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "Test_scorta_min", "N")
            strTestEsist = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "Test_esistenza", "N")
            strTestEsistArtTc = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "TestEsistArticoliTC", "C")
            ' The default is -1, not the '0' that most numeric options use. Val parses the leading
            ' number first, so any trailing text is dropped before NTSCInt converts the result.
            nTestEsistModif = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "Test_esistenza_modif", "-1")))
            ' Trimmed and upper-cased because the test further down compares this field with
            ' exactly 'S' or 'C'; a value such as ' s ' would otherwise not match.
            strContrFidoInsolinInsDoc = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "Contr_fido_insol_doc", "N").Trim.ToUpper
            strVisMemList1 = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "Vis_mem_list1_doc", "N")
            '-----
            With oCldBoll
                Dim strMsgCldBoll As String = ""
                ' Loads the company record into dttAnaditac. On failure the method returns False
                ' with no further options read, and the next call reads them again.
                If .ValCodiceDb(strDittaCorrente, strDittaCorrente, _
                                "ANADITAC", "S", strMsgCldBoll, dttAnaditac) = False Then
                    Return False
                End If
            End With
            ' Reads the first row of the company record and relies on ValCodiceDb having returned
            ' a row when it succeeds. ToString turns a DBNull column into an empty string.
            strAutoNumProt = dttAnaditac.Rows(0)!ac_protdocric.ToString
            strAnaditacDi2Dich = CLN__STD.NTSCStr(dttAnaditac.Rows(0)!ac_di2dich)
            '-----
            bRiportaCodarfoDaXxoInEc = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RiportaCodarfoDaXxoInEc", "0")
            bCreaCodArfo = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "CreaCodArfo", "0")
            strRipartiSpeaccSuValstat = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "Rip_spesa_acc", "N")
            strVisNoteConto = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "Vis_note_conto_in_doc", "N")
            strVisNoteContoApertura = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "Vis_note_conto_in_apertura", "N")
            strVisNoteArti = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "Vis_note_articolo_in_doc", "0")
            strVisNoteArti_U = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "Vis_note_articolo_in_doc_U", "0")

            strTipValSemPf = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "Tipo_valorizz_sem_pf", " ")
            strTipoListinoMat = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "Tipo_list_costi_mat_carichi", " ")

            bUsaKeyMag = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "UsaKeymag", "0")) <> 0
            bReprintDoc = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ConfermaRistampa", "0")) <> 0

            bMantieniMagRigheOrdine = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "MantieniMagazRigheOrdine", "0")) <> 0
            bForzaMag2RigheDaTipoBf = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ForzaMag2RigheDaTipoBf", "0")) <> 0

            bBloccaSalvataggioCommChiuse = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "BloccaSalvataggioCommChiuse", "0")) <> 0

            bSegnalaDiffMagaz = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "SegnalaDiffMagaz", "0")) <> 0

                bEliminaMessaggioCambioDatiTest = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "EliminaMessaggioCambioDatiTest", "0")) <> 0

                ' The default is 1 rather than 0, so a missing option gives the field 1.
                nIncremContatoreRiga = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "IncremContatoreRiga", "1")))

            ' UCase normalizes these options to capitals, as ToUpper does above. The defaults N,
            ' A, U and S are used when an option is missing.
            strTestSottoCosto = UCase(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "TestSottoCosto", "N"))
            strTestSottoCostoModifica = UCase(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "TestSottoCostoModifica", "N"))
            bTestSottoCostoBolMovInt = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "TestSottoCostoBolMovInt", "0")) <> 0
            bTestSottoCostoModificaRigheEsist = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "TestSottoCostoModificaRigheEsist", "0")) <> 0

            strTestSottoCostoQuando = UCase(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "TestSottoCostoQuando", "A"))
            strTestSottoCostoTipo = UCase(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "TestSottoCostoTipo", "U"))
            strTestSottoCostoZero = UCase(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "TestSottoCostoZero", "S"))
            ' Decimal options skip Val and go straight through NTSCDec, so NTSCDec alone decides
            ' how the text is parsed.
            dTestSottoCostoRicaricoMinimo = CLN__STD.NTSCDec(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "TestSottoCostoRicaricoMinimo", "0"))
            bTestSottoCostoOscuraCosto = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "TestSottoCostoOscuraCosto", "0")) <> 0)

            bApriAnagraficaPrivata = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ApriAnagraficaPrivata", "0")) <> 0

            bAggScarichiMateriali = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "AggScarichiMateriali", "-1")) <> 0

            ' Tri-state read. 0 turns the flag off and 1 or -1 turn it on. Any other number, such
            ' as 2, leaves bSalvaCondizioniFinali at the value it already had, while
            ' nSalvaCondizioniFinali still stores the raw 2.
            nSalvaCondizioniFinali = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "SalvaCondizioniFinali", "0")))
            If nSalvaCondizioniFinali = 0 Then
                bSalvaCondizioniFinali = False
            ElseIf nSalvaCondizioniFinali = -1 Or nSalvaCondizioniFinali = 1 Then
                bSalvaCondizioniFinali = True
            End If
            ' Both of these options default to 2, unlike most numeric options here, and are stored
            ' as read, with no range check.
            nSalvaCondizioniFinaliClientiDove = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "SalvaCondFinaliCliDove", "2")))
            nSalvaCondizioniFinaliFornitoriDove = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "SalvaCondFinaliForDove", "2")))

            bCalcolaScadUsaSempreDatdoc = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "CalcolaScadUsaSempreDatdoc", "0")) <> 0
            bCalcolaScadDataDivFineMese = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "CalcolaScadDataDivFineMese", "0")) <> 0

        bValorizzaCampoBarcode = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ValorizzaCampoBarcode", "0")) <> 0

        bTestCostoCaricoRiga = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "TestCostoCaricoRiga", "0")) <> 0
        bTestCostoCaricoFinale = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "TestCostoCaricoFinale", "0")) <> 0
        ' The option holds one or two list numbers separated by ';'. Example: '3;5' sets listino1
        ' to 3 and listino2 to 5, '3' sets 3 and 0, and '3;5;7' ignores the third part. The
        ' default '1' gives 1 and 0. Split returns at least one element, so aNum2(0) exists in
        ' both branches.
        Dim aNum2() As String = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "TestCostoCaricoList", "1").Split(";")
        If aNum2.Length > 1 Then
            nTestCostoCaricoListino1 = CLN__STD.NTSCInt(aNum2(0))
            nTestCostoCaricoListino2 = CLN__STD.NTSCInt(aNum2(1))
        Else
            nTestCostoCaricoListino1 = CLN__STD.NTSCInt(aNum2(0))
            nTestCostoCaricoListino2 = 0
        End If
        dTestCostoCaricoPercDiff = CLN__STD.NTSCDec(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "TestCostoCaricoPercDiff", "0"))
        bTestCostoCaricoAncheSL = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "TestCostoCaricoAncheSL", "0")) <> 0
        bTestCostoCaricoInferiore = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "TestCostoCaricoInferiore", "0")) <> 0

            ' Converted by NTSCInt alone, with no Val step in front of it, unlike most
            ' neighbouring integer options.
            nArrotonda5Cent = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "Arrotonda5Cent", "0"))

            CumulaSpeseTraspInEvasNote = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "CumulaSpeseTraspInEvasNote", "0")))

        strCalcolaSpeseTrasp = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "CalcolaSpeseTrasp", "N")

        bCalcolaSpeseTraspSoloNuovi = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "CalcolaSpeseTraspSoloNuovi", "0")

        ' Only the text 'S' turns this flag on. Numeric values such as '-1' give False, unlike the
        ' Val-based flags. IIf returns an Object that is converted back for the field.
        bUsaVettore1perCalcoloSpeseTrasp = IIf(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "UsaVettore1perCalcoloSpeseTrasp", "N") = "S", True, False)

        bCumulaSpeseTraspInEvasOrdini = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "CumulaSpeseTraspInEvasOrdini", "0")
        bCumulaSpeseImbInEvasOrdini = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "CumulaSpeseImbInEvasOrdini", "0")
        bCumulaSpeseImbInEvasNote = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "CumulaSpeseImbInEvasNote", "0")

        ' The default is a single blank, so after UCase the field holds ' ' when the option is
        ' missing.
        strTestEsistQuando = UCase(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "Test_esistenza_quando", " "))

        strNoteNuoviDocumenti = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "NoteNuoviDocumenti", "")

        bRiportaNote1CF = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RiportaNote1CF", "0")) <> 0
        bRiportaNote2CF = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RiportaNote2CF", "0")) <> 0

        bIgnoraMagTestata1Ordine = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "IgnoraMagTestata1Ordine", "0")) <> 0
        nSpeseDaRipartire = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "SpeseDaRipartire", "0")))

        bDisabilitaObblContoLavoro = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "DisabilitaObblContoLavoro", "0")) <> 0
        nContoLavoroCheckQta = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ContoLavoroCheckQta", "-1"))

        ' Read directly with GetSettingBus, which takes no company code, instead of from
        ' oDttDocuRegistro.
        bControlloCoerenzaDatiPA_InEvas = Val(oCldBoll.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "ControlloCoerenzaDatiPA_InEvas", "0", strTipodoc, "0")) <> 0

        bIgnoraMagDistintaBase = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "IgnoraMagDistintaBase", "0")) <> 0

        nMagAccettazione = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "MagAccettazione", "0"))

        bRiproponiDataDoc = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RiproponiDataDoc", "0")) <> 0

        bRiportaCostiLavOPT = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RiportaCostiLavOPT", "0")) <> 0

            bTmp501 = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "Tmp501", "0")) <> 0

            nRicalcPrezziOrd = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RicalcolaPrezziOrdini", "0")))
            nRicalcPrelistOrd = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RicalcolaPrelistOrd", "0")))
            nRicalcPrezziNota = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RicalcolaPrezziNote", "0")))
            nRicalcScontiOrd = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RicalcolaScontiOrdini", "0")))
            nRicalcScontiNota = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RicalcolaScontiNote", "0")))
            nRicalcProvvOrd = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RicalcolaProvvigioniOrdini", "0")))
            nRicalcProvvNota = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RicalcolaProvvigioniNote", "0")))

            bChiediContoOrdini = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ChiediContoOrdini", "0")) <> 0

            nCalcolaColliPesiSuDocAperti = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "CalcolaColliPesiSuDocAperti", "0")))
            ' The value is kept only for -1, -2 or -3, and each of those also sets the flag.
            ' Anything else, for example 1 or 4, is forced to 0 with the flag off, so after this
            ' step the field holds only 0, -1, -2 or -3.
            If nCalcolaColliPesiSuDocAperti = -1 Or nCalcolaColliPesiSuDocAperti = -2 _
    Or nCalcolaColliPesiSuDocAperti = -3 Then
                bCalcolaColliPesiSuDocAperti = True
            Else
                nCalcolaColliPesiSuDocAperti = 0
                bCalcolaColliPesiSuDocAperti = False
            End If

            bDisabilitaCheckLotti = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "DisabilitaCheckLotti", "0")) <> 0)
            bDisabilitaCheckUbicaz = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "DisabilitaCheckUbicaz", "0")) <> 0)
            bDisabilitaCheckCommesse = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "DisabilitaCheckCommesse", "0")) <> 0)
            bDisabilitaCheckFasi = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "DisabilitaCheckFasi", "0")) <> 0)
            bDisabilitaCheckMatricole = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "DisabilitaCheckMatricole", "0")) <> 0)

            nVisMemNumList = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "VisMemNumList", "1")))

            ' The default depends on bCallPnfa: when it is set, a missing option means protection
            ' on (-1); otherwise it means off (0). An explicit registry value wins in both cases.
            ' ProteggiDocFatt just below follows the same rule.
            If bCallPnfa Then
                bProteggiDocContab = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ProteggiDocContab", "-1")) <> 0)
            Else
                bProteggiDocContab = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ProteggiDocContab", "0")) <> 0)
            End If
        If bCallPnfa Then
            bProteggiDocFatt = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ProteggiDocFatt", "-1")) <> 0)
        Else
            bProteggiDocFatt = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ProteggiDocFatt", "0")) <> 0)
        End If
            nProteggiDocSDI = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ProteggiDocSDI", "0")))

            bForzaLetturaScontiQta = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ForzaLetturaScontiQta", "0")) <> 0)
            bForzaLetturaPrezziQta = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ForzaLetturaPrezziQta", "0")) <> 0)

            bRideterminaPrezzoSuRigheOrd = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RideterminaPrezzoSuRigheOrd", "0")
            bRideterminaScontiSuRigheOrd = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RideterminaScontiSuRigheOrd", "0")

            bDisabilitaMsgPrezzoZero = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "DisabilitaMsgPrezzoZero", "0")) <> 0)
            bDisabilitaMsgQuantZero = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "DisabilitaMsgQuantZero", "0")) <> 0)

        ' The default is -1, so with no registry entry this flag is on, unlike the price and
        ' quantity flags just above, which default to off.
        bDisabilitaMsgProvvZero = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "DisabilitaMsgProvvZero", "-1")

        ' Re-reads the same two options as the Boolean fields above and keeps the raw numbers too,
        ' so '1' and '-1' both make the Boolean True but stay distinct here.
        lDisabilitaMsgPrezzoZero = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "DisabilitaMsgPrezzoZero", "0")))
        lDisabilitaMsgQuantZero = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "DisabilitaMsgQuantZero", "0")))

        gbUsaFiltroCommessa = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "UsaFiltroCommessa", "-1")
        gbUsaFiltroPadre = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "UsaFiltroPadre", "-1")

        bTMclav = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ChiediNumITPerClav", "0")) <> 0)

        bDisableCheckRegCassa = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "DisableCheckRegCassa", "0")) <> 0)

        bNoDatValDistinta = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "NoDatValDistinta", "0")) <> 0)
        bRiportaCambio1Ord = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RiportaCambio1Ord", "0")) <> 0)
        bRiportaCambio1Nota = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RiportaCambio1Nota", "0")) <> 0)

        bNoMsgCommessaDiversa = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "NoMsgCommessaDiversa", "0")) <> 0)
        bChiamaCollSilent = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ChiamaCollSilent", "0")) <> 0)

        bPrelistIvato = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "PrelistIvato", "0")) <> 0)

        bDisabilitaDecodificaBarcode = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "DisabilitaDecodificaBarcode", "0")) <> 0)

            ' When the type has no FormatQtaEsistCorpo entry, oApp.FormatQta is passed to
            ' ImpostaFormatQtaEsistCorpo instead.
            ImpostaFormatQtaEsistCorpo(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "FormatQtaEsistCorpo", oApp.FormatQta))

            bCheckLottiInScarico = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "CheckLottiInScarico", "0")) <> 0)

            bCheckLottiInScaricoSoloAvviso = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "CheckLottiInScaricoSoloAvviso", "0")) <> 0)

            strCheckLottiInScaricoCome = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "CheckLottiInScaricoCome", "E")
            bCheckLottiInScaricoModif = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "CheckLottiInScaricoModif", "0")) <> 0)

            nCheckUbicazInScarico = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "CheckUbicazInScarico", "0")))
            strCheckUbicazInScaricoCome = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "CheckUbicazInScaricoCome", "E")
            bAddScontiPerPeso = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "AddScontiPerPeso", "0")) <> 0)
            gbRiportaFasiFantasmi = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RiportaFasiFantasmi", "0")) <> 0)
            bContoNuoviDoc = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ContoNuoviDoc", "0")) <> 0)

            nContoNuoviDocQuale = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ContoNuoviDocQuale", "0")))
            bModifTempiLavSuQtaScart = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ModifTempiLavSuQtaScart", "0")) <> 0)

            ' Val followed by NTSCStr stores the parsed number as text, not the raw option string.
            strChiediDestInTestata = CLN__STD.NTSCStr(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ChiediDestInTestata", "0")))
            nConaiListinoContributo = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ConaiListinoContributo", "1")))
            bConaiDisableCheckCodart = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ConaiDisableCheckCodart", "0")) <> 0)

            bNoMsgCongruenzaConto = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "NoMsgCongruenzaConto", "0")) <> 0)

            ' The value assigned is the integer result of NTSCInt, with default -1.
            bEvadendoRiportaSempreDatiTrasp = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "EvadendoRiportaSempreDatiTrasp", "-1")))

            bRilevaDisponibPerCommessa = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RilevaDisponibPerCommessa", "0")) <> 0)

            ' The default 9999 applies when the option is missing; the same default is used for
            ' the lot-expiry margin further down.
            lRilevaDisponibCodCommessa = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RilevaDisponibCodCommessa", "9999")))

            strTestEsistCome = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "TestEsistCome", "E")

            bTestEsistPerComm = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "TestEsistPerComm", "0")) <> 0)

            nProponiArtSostitutivo = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ProponiArtSostitutivo", "0")))
            strDispMultiMag = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "DispMultiMag", "N")

            Dim i As Integer

            ' Builds a comma-separated list from the numeric entries of DispMultiMag. Example:
            ' '1;3;N;7' gives '1, 3, 7', and entries failing IsNumeric are skipped. The default
            ' 'N' yields an empty list, which skips the trimming below.
            Dim aNum() As String = strDispMultiMag.Split(";")
            strElencoMagazzini = ""
            For i = 0 To aNum.Length - 1
                If IsNumeric(aNum(i)) Then
                    strElencoMagazzini = strElencoMagazzini & aNum(i) & ", "
                End If
            Next
            ' Removes the trailing ', ' left after the last number. The guard stops Mid from being
            ' given a negative length when the list is empty.
            If strElencoMagazzini <> "" Then
                strElencoMagazzini = Mid(strElencoMagazzini, 1, Len(strElencoMagazzini) - 2)
            End If

        nDispMultiMagTestEsistTipo = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "DispMultiMagTestEsistTipo", "0"))

        ' Takes the link type for the company from oCldBoll, not from the registry.
        strTipoCollegamento_MG_DI = oCldBoll.TipoCollegamentoMGDI(strDittaCorrente)

        ' The default is -1, so the flag is on unless the registry sets 0.
        bAbilOrdiniBarcode = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "AbilOrdiniBarcode", "-1")) <> 0

        bNoMsgCongruenzaMagimp = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "NoMsgCongruenzaMagimp", "0")) <> 0

            nGestioneMatricSuNoteDiPrel = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "GestioneMatricSuNoteDiPrel", "0")))
            nGestioneMatricSuNoteDiArrivo = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "GestioneMatricSuNoteDiArrivo", "0")))

            lNoModifQuantSuColli = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "NoModifQuantSuColli", "0"))

            bNuoveRigheBloccaFocusSuCodart = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "NuoveRigheBloccaFocusSuCodart", "0")

            bBarcodeConQta = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "BarcodeConQta", "0")) <> 0)
            bBarcodeDerogaQta = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "BarcodeDerogaQta", "0")) <> 0)

            bConsMultiEvasRigheOrdNote = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ConsMultiEvasRigheOrdNote", "0")) <> 0)

            bBloccaAgente1 = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "BloccaAgente1", "0")) <> 0)

            bUsaMagStockArticolo = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "UsaMagStockArticolo", "0")) <> 0)
            ' Only -1 enables the flag. 1 or any other number leaves it False, unlike the nonzero
            ' rule used for most flags. The raw value comes from Val directly, without NTSCInt.
            nIncassoTotalePagContanti = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "IncassoTotalePagContanti", "0"))
            If nIncassoTotalePagContanti = -1 Then
                bIncassoTotalePagContanti = True
            Else
                bIncassoTotalePagContanti = False
            End If

            bFiltroMagazRigheOrdini = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "FiltroMagazRigheOrdini", "0")) <> 0)
            nFiltroMagazRigheOrdiniEscludiTipobf = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "FiltroMagazRigheOrdiniEscludiTipobf", "0")))

            bStornaProvvAcconti = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "StornaProvvAcconti", "0")) <> 0)

            bNoEvasioneOrdSospesi = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "NoEvasioneOrdSospesi", "0")) <> 0)

            bDescrAggKitSuNote = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "DescrAggKitSuNote", "0")) <> 0)

            bCancRigheFigliKit = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "CancRigheFigliKit", "0")) <> 0)

            bConfermaRigaBarcode = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ConfermaRigaBarcode", "0")) <> 0

            bRiapriDocSuSalva = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RiapriDocSuSalva", "0")))
            bDopoStpChiamaStpRegCassa = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "DopoStpChiamaStpRegCassa", "0")) <> 0)
            bNonRiportareLottiDaCLav = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "NonRiportareLottiDaCLav", "0")) <> 0)
            bRiportaCommDaCaricoCLAV = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RiportaCommDaCaricoCLAV", "0")) <> 0)
            bMovimQtaLotti = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "MovimQtaLotti", "0")) <> 0)
            bMovimQtaLottiArtmaga = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "MovimQtaLottiArtmaga", "0")) <> 0)

            bMantieniCausaliRigheNota = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "MantieniCausaliRigheNota", "0")) <> 0)
            bMantieniCausaliTestata1Nota = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "MantieniCausaliTestata1Nota", "0")) <> 0)

            bRifClavManuale = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RifClavManuale", "0")) <> 0)

            bNonCalcolaColli = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "NonCalcolaColli", "0")) <> 0)

            bGetCodEsenzioneDocAperto = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "PrelevaCodEsenzioneDocAperto", "0")) <> 0)

            bGetListinoDocAperto = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "PrelevaListinoDocAperto", "0")) <> 0)

            ' 1, -1 and -2 turn the flag on. Any other value, such as 2, leaves it off but is
            ' still stored unchanged in nModifColliSuQuant.
            nModifColliSuQuant = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ModifColliSuQuant", "0"))
            If nModifColliSuQuant = 1 Or nModifColliSuQuant = -1 Or nModifColliSuQuant = -2 Then
                bModifColliSuQuant = True
            Else
                bModifColliSuQuant = False
            End If

            bNoTempiSuTerzisti = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "NoTempiSuTerzisti", "0")) <> 0)

            bNoColliSuFigliKit = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "NoColliSuFigliKit", "0")) <> 0)

            bRideterminaProvvsuRigheOrd = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RideterminaProvvsuRigheOrd", "0")) <> 0)

            bAggMovClaFasiPerCommessa = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "AggMovClaFasiPerCommessa", "0")) <> 0)

            bAggMovClaFasiFiltroCliente = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "AggMovClaFasiFiltroCliente", "0")) <> 0)

            bRendiBloccantiAlertCLavoro = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RendiBloccantiAlertCLavoro", "0")) <> 0)

            bGestAlert = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "Abilita_Alert", "0")) <> 0)

            bSpeseIncSoloSuPrimaFatt = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "SpeseIncSoloSuPrimaFatt", "0")) <> 0)
            bNoAddebitoSpeincSuNoteCredito = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "NoAddebitoSpeincSuNoteCredito", "0")) <> 0)
            bDisabilitaObblContoCASuScarichiSL = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "DisabilitaObblContoCASuScarichiSL", "0")) <> 0)
            strBloccoArtInEvasione = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "BloccoArticoloInEvasione", "0")

            strCodArtAcconti = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "CodartStornoAcconti", "D")
            strCodArtAccontiRitenuta = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "CodartStornoAccontiRitenuta", "").Trim
            bDisabilitaCheckDateAnteriori = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "DisabilitaCheckDateAnteriori", "0")) <> 0)
            bNonProporreEvasioneIPSuNotePrel = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "NonProporreEvasioneIPSuNotePrel", "0")) <> 0)
            bNonMostrareImpegniPrenotASaldo = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "NonMostrareImpegniPrenotASaldo", "0")) <> 0)

            ' The default is -1 and only -1 enables the flag, so a missing option means on and '1'
            ' means off.
            nUsaCondPagContoFatt = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "UsaCondPagContoFatt", "-1"))
            If nUsaCondPagContoFatt = -1 Then
                bUsaCondPagContoFatt = True
            Else
                bUsaCondPagContoFatt = False
            End If

            nGiorniRicercaCondizioniSpeciali = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "NumeroGiorniRicercaCondizioniSpeciali", "0"))

            bNonEreditareDateCompDaOrd = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "NonEreditareDateCompDaOrd", "0")) <> 0)

        bPrioritaCodeseArticolo = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "PrioritaCodeseArticolo", "0")) <> 0)

        bProponiFornSuZ = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ProponiFornSuZ", "0")) <> 0)

        bPassaCommessaTestataHLMO = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "PassaCommessaTestataHLMO", "0")) <> 0)
            nIgnoraTipobfTestata1Ordine = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "IgnoraTipobfTestata1Ordine", "0"))

            bIgnoraTipobfTestataNotaPrelievo = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "IgnoraTipobfTestataNotaPrelievo", "0")) <> 0)

            nIgnoraContropTestata1Ordine = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "IgnoraContropTestata1Ordine", "0"))

            bConsentiCreazDocumCliFornBloccoFisso = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ConsentiCreazDocumCliFornBloccoFisso", "0")) <> 0)

            bConfermacompilazioneSchedaTrasp = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ConfermacompilazioneSchedaTrasp", "0")) <> 0)

            bSegnalaCreazDocumCliFornBloccati = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "SegnalaCreazDocumCliFornBloccati", "0")) <> 0)

            ' Must run after SegnalaCreazDocumCliFornBloccati is read above; if it ran earlier,
            ' that read would overwrite this override. Because strContrFidoInsolinInsDoc was
            ' trimmed and upper-cased, a registry value of ' s' also triggers it.
            If strContrFidoInsolinInsDoc = "S" Or strContrFidoInsolinInsDoc = "C" Then
                'Impostazione messa perchè se il controllo viene fatto da CLE__BASE (fidi/insolut= 'S'/'C') avviene un messaggio prematuro
                'di creazione documenti bloccanti anche se poi in salva documento non sarà permesso
                bSegnalaCreazDocumCliFornBloccati = False
            End If

            bSegnalaEvasioneOrdBloccati = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "SegnalaEvasioneOrdBloccati", "0")) <> 0)

            bNoAttribRifCLav = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "NoAttribRifCLav", "0")) <> 0)

            bAttribRifCLavAttSuScarProdArtFasi = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "AttribRifCLavAttSuScarProdArtFasi", "0")) <> 0)

        bCreaFilePick = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "NotaPrelCreaPicking", "0")

        strDescrLinguaRifAcc = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "DescrLinguaRifAcc", "")

        nRiportaSpeInc1Ord = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RiportaSpeInc1Ord", "0")))
        bRiportaIncassato1Ord = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RiportaIncassato1Ord", "0")) <> 0)
        bRiportaAbbuono1Ord = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RiportaAbbuono1Ord", "0")) <> 0)

        bRiportaIncassato1Nota = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RiportaIncassato1Nota", "0")) <> 0)
        bRiportaAbbuono1Nota = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RiportaAbbuono1Nota", "0")) <> 0)

        bNonRiportareAbiCabBancaInEvasione = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "NonRiportareAbiCabBancaInEvasione", "0")) <> 0)

        bRiportaPesoColliNota = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RiportaPesoColliNotaPrelievo", "0")) <> 0)
        bRiportaPesoColliOrdine = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RiportaPesoColliOrdine", "0")) <> 0)

        nNonRilevareCodDestInEvasione = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "NonRilevareCodDestInEvasione", "0")))

        ' A forced read sets nPrperqta and nScperqta to 2. When the flags are off, these fields
        ' are left as they were, not reset.
        If bForzaLetturaPrezziQta Then
            nPrperqta = 2
        End If
        If bForzaLetturaScontiQta Then
            nScperqta = 2
        End If

        ' Inverted option: CBool('0') is False, so the default makes bEsplodiD True, and any
        ' nonzero number makes it False. CBool raises an exception on text that is neither numeric
        ' nor True/False, and that exception ends in the Catch.
        bEsplodiD = Not CBool(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "No_Esplosione_Articolo_D", "0"))

        bSalvaAncheSeNonModificato = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "SalvaAncheSeNonModificato", "0")

        bProponiEvasioneOrdini = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ProponiEvasioneOrdini", "0")) <> 0)

            bApriAnalottiDopoNew = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ApriAnalottiDopoNew", "0")

            bAnalottiDopoNewInModifica = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "AnalottiDopoNewInModifica", "0")

            ' The raw number is kept alongside the flag, which is True for any nonzero value.
            lConsentiEvasSuperioreTC = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ConsentiEvasSuperioreTC", "0"))
            bConsentiEvasSuperioreTC = (lConsentiEvasSuperioreTC <> 0)

            bDatIvaComeDatdoc = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "DatIvaComeDatdoc", "0")) <> 0)

        bUsaPrezziScontiCtoVisione = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "UsaPrezziScontiCtoVisione", "0")) <> 0)

            nInibisciTipiArticoliDiversi = CLN__STD.NTSCInt((RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "InibisciTipiArticoliDiversi", "0")))
            nInibisciTipiArticoliDiversiTrannePagContanti = CLN__STD.NTSCInt((RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "InibisciTipiArticoliDiversiTrannePagContanti", "0")))
            strNomeCampoArtico = CLN__STD.NTSCStr(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "NomeCampoArtico", "ar_tipo"))
            strDataInibisciArticoliDiversi = CLN__STD.NTSCStr(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "DataInibisciArticoliDiversi", ""))
            bArticoliDiversiChiediConferma = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ArticoliDiversiChiediConferma", "0")

            ' The default itself is chosen at run time: '0' when bModRSM is set, otherwise '1'.
            strControlloPIvaCodFis = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ControlloPIvaCodFis", CLN__STD.NTSCStr(IIf(bModRSM, "0", "1")))

            bConsModifNoteAnteChiusuraMag = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ConsModifNoteAnteChiusuraMag", "0")) <> 0)

            bMsgPrezzoZeroFinale = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "MsgPrezzoZeroFinale", "0")) <> 0)

        ' Read from storage with a blank in the type position instead of strTipodoc, so its value
        ' does not vary with the document type. The quantity counterpart below is read the same
        ' way.
        bMsgPrezzoZeroSoloFinale = (Val(oCldBoll.GetSettingBusDitt(strDittaCorrente, "Bsveboll", "Opzioni", ".", "MsgPrezzoZeroSoloFinale", "0", " ", "0")) <> 0)

        bMsgQuantZeroFinale = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "MsgQuantZeroFinale", "0")) <> 0)

        bMsgQuantZeroSoloFinale = (Val(oCldBoll.GetSettingBusDitt(strDittaCorrente, "Bsveboll", "Opzioni", ".", "MsgQuantZeroSoloFinale", "0", " ", "0")) <> 0)

        bFlagRielabFattDiffSuVariazioneDDT = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "FlagRielabFattDiffSuVariazioneDDT", "-1")

            lRiportaMisura1DaArtico = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RiportaMisura1DaArticolo", "0"))
            lRiportaMisura2DaArtico = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RiportaMisura2DaArticolo", "0"))
            lRiportaMisura3DaArtico = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RiportaMisura3DaArticolo", "0"))

            bSpezzaDocArt62Deterior = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "SpezzaDocArt62Deterior", "0")

            bMantieniRiferimentiCigCup = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "DuplicaMantieneCigCup", "0")

            bDuplicaAggiornaDataDoc = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "DuplicaAggiornaDataDoc", "0")

            bNoPesiSuRigheKitFittizie = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "NoPesiSuRigheKitFittizie", "0")

            bNoTotColliQuantSuRigheKitFittizie = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "NoTotColliQuantSuRigheKitFittizie", "0")

        bNoAddSpeIncSuFattZero = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "NoAddSpeIncSuFattZero", "0")
            bRiportaCodeseInEvasione = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RiportaCodeseInEvasione", "0")

            ' Set unconditionally, with no registry option behind it.
            bGestioneAbbinamentiTaglie = True

            bCancellaRegCG = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "CancellaRegCG", "0")

            ' The per-type ContabIncassoDDT option is read only when ModuliDittaDitt And this
            ' constant is zero; otherwise bContabIncassoDDT keeps whatever value it had.
            If (MyBase.ModuliDittaDitt(strDittaCorrente) And 33554432) = 0 Then
                bContabIncassoDDT = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ContabIncassoDDT", "0")
            End If

            bSoloSerieInTRKTPBF = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "SoloSerieInTRKTPBF", "0")
            nCoerenzaSerieTipobf = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "CoerenzaSerieTipobf", "0"))

            nSalvaNuovoDocApplicaPromo = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "SalvaNuovoDocApplicaPromo", "0")))
            bSalvaNuovoDocApplicaPromo = (nSalvaNuovoDocApplicaPromo <> 0)

            ' The valid range is -2 to 9999. An out-of-range value raises a notice quoting it
            ' through ThrowRemoteEvent and is then treated as 0. Example: 10000 shows the notice
            ' and stores 0, while -2 is kept as is.
            nListinoCalcoloRicaricoMargine = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ListinoCalcoloRicaricoMargine", "0"))
            If nListinoCalcoloRicaricoMargine < -2 Or nListinoCalcoloRicaricoMargine > 9999 Then
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130804005158503185, String.Concat("Attenzione!" & vbCrLf & "L'opzione di registro:" & vbCrLf & " . 'BSVEBOLL/OPZIONI/ListinoCalcoloRicaricoMargine'" & vbCrLf & "è stata impostata con un valore NON valido (|", nListinoCalcoloRicaricoMargine.ToString, "|)." & vbCrLf & "Valore consentito compreso fra '-2' e '9999'." & vbCrLf & "L'opzione sarà considerata a '0'."))))
                nListinoCalcoloRicaricoMargine = 0
            End If

            bMargineValoreUnitario = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "MargineValoreUnitario", "0")

            nGiorniMargineScadenzaLotto = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "GiorniMargineControlloScadenzaLotto", "9999"))

            bGgMargineScadLottoBlocco = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "GgMargineScadLottoBlocco", "-1")

            nRiportaDescrNoteDaCaricoCLAV = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RiportaDescrNoteDaCaricoCLAV", "0"))

            bNoModificaUbicCambioMaga = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "NoModificaUbicCambioMaga", "0")

            bValoreStatisticoNoScontoPagamento = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ValoreStatisticoNoScontoPagamento", "0")

            ' The same option is read twice: once as a flag converted straight from the text, and
            ' once as a number that keeps only -1 or 1. Any other value, for example 2, becomes 0
            ' in the number.
            bControllaRifPartireDocRicevuti = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ControllaRifPartireDocRicevuti", "0")
            nControllaRifPartireDocRicevuti = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ControllaRifPartireDocRicevuti", "0")))
            If nControllaRifPartireDocRicevuti <> -1 AndAlso nControllaRifPartireDocRicevuti <> 1 Then
                nControllaRifPartireDocRicevuti = 0
            End If

            bNoNomencComb = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "NoNomencCombSeIntraNoAbilitato", "0")

            bRilevaCambioStoricoSeZero = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RilevaCambioStoricoSeZero", "0")

            bBarcodeValoreIvati = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "BarcodeValoreIvati", "0")) <> 0)

            lDataIniGGIndietro = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "DataIniGGIndietro", "0"))
            lDataFinGGAvanti = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "DataFinGGAvanti", "0"))

            bEvasionePrimoOrdineVerificaDiffVettore = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "EvasPrimoOrdVerificaDiffVett", "0")) <> 0)

            ' Starts from the global defaults on every load, so a type without DefaultTipoBf does
            ' not inherit a value chosen for an earlier type. When the option is not -1 and
            ' ValCodiceDb finds that code in TABTPBF, it replaces both defaults. Example:
            ' DefaultTipoBf 5 found in TABTPBF sets both to 5; if 5 is not found, the globals
            ' stay.
            nPeveTipobf = nGLOBPeveTipobf
            nPeacTipobf = nGLOBPeacTipobf
            nPeveTipobfDoc = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "DefaultTipoBf", "-1")))
            If nPeveTipobfDoc <> -1 Then
                If oCldBoll.ValCodiceDb(nPeveTipobfDoc.ToString, strDittaCorrente, "TABTPBF", "N") = True Then
                    nPeveTipobf = nPeveTipobfDoc
                    nPeacTipobf = nPeveTipobfDoc
                End If
            End If

            nTrattaSoloCliFornDellAgente = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "TrattaSoloCliFornDellAgente", "0")))
            bImportoSpeseIncSoloSuPrimoCorr = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ImportoSpeseIncSoloSuPrimoCorr", "0")
            bUsaUMACQInScarichi = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "UsaSempreUMACQInScarichi", "0")
            bCambioSerieMantieniNumero = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "CambioSerieMantieniNumero", "0")
            nDatiniCompMese = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "DatiniCompMese", "0"))
            lDataCompAggiornaSempre = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "DataCompAggiornaSempre", "0"))
            ' True only for 1 or -1; the raw number stays in lDataCompAggiornaSempre.
            bDataCompAggiornaSempre = (lDataCompAggiornaSempre = 1 Or lDataCompAggiornaSempre = -1)

            ' Read under the BSCGPRIN key, not BSVEBOLL, and assigned straight from the returned
            ' text.
            bDataFineComp1 = oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSCGPRIN", "OPZIONI", ".", "DataFineComp1", "0", " ", "0")

            bRivelaDestDivCambioConto = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RivelaDestDivCambioConto", "0")) <> 0)

            nPassaContoeListino = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "PassaContoeListinoalConfiguratore", "1"))

            bCodFisObbligatorioSuCorrRicFisACredito = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "CodFisObbligatorioSuCorrRicFisACredito", "0")) <> 0)

            bMgaInviaSoloUltimaFase = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "MgaInviaSoloUltimaFase", "0")) <> 0)
            bRicalcolaPrezziImpiantistiConsuntivaz = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RicalcolaPrezziImpiantistiConsuntivaz", "0")) <> 0)

            bAccumulaSconti = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "AccumulaSconti", "0")) <> 0)

            nSegnalaCausaliValorizMagMerceAltrui = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "SegnalaCausaliValorizMagMerceAltrui", "-1"))

            ' Read from OPZIONI at the root rather than under BSVEBOLL, still keyed on strTipodoc.
            strQuandoAgContropManca = oCldBoll.GetSettingBusDitt(strDittaCorrente, "Opzioni", ".", ".", "QuandoAgcontropManca", "0", strTipodoc, "0")

            gstrTipoArtConf = UCase(oCldBoll.GetSettingBusDitt(strDittaCorrente, "Bscpcopr", "Opzioni", ".", "TipoArtConf", "0", strTipodoc, "0"))

        bGestPVR = oCldBoll.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "GestPVR", "0", strTipodoc, "0")
        nAbilitaPromozioni = CLN__STD.NTSCInt(Val(oCldBoll.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "Abilita_Promozioni", "0", strTipodoc, "0")))

        ' 0 switches the flag off, and -1 or -2 switch it on. Other values, for example 1, leave
        ' bAbilitaPromozioni unchanged from its previous value, while the raw number is still
        ' stored.
        If nAbilitaPromozioni = 0 Then
            bAbilitaPromozioni = False
        ElseIf nAbilitaPromozioni = -1 Or nAbilitaPromozioni = -2 Then
            bAbilitaPromozioni = True
        End If

        bFattCorrNoInc = Val(oCldBoll.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "FattCorrNoInc", "0", strTipodoc, "0")) <> 0
        bCorrVenditaNoResi = Val(oCldBoll.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "CorrVenditaNoResi", "0", strTipodoc, "0")) <> 0

        ' Taken from oApp.oGvar, not from the registry.
        bDeterminaBolliSuOperazEsenti = oApp.oGvar.DeterminaBolliSuOperazEsenti

        bDisabilitaControlliSubcomm = Val(oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSORGSOR", "OPZIONI", ".", "DisabilitaControlliSubcomm", "0", strTipodoc, "0")) <> 0
        bIgnoraDisponibilita = oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSORGNNP", "OPZIONI", ".", "IgnoraDisponibilita", "0", strTipodoc, "0")

        bCollaudiSuDocEmessi = Val(oCldBoll.GetSettingBus("OPZIONI", ".", ".", "CollaudiSuDocEmessi", "0", strTipodoc, "0")) <> 0

            bRilevaCodPagaCambioContoDocModif = oCldDocu.GetSettingBus("OPZIONI", ".", ".", "RilevaCodPagaCambioContoDocModif", "0", strTipodoc, "0")

            bSelDichAutomaticamente = oCldBoll.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "Sel_Dichiarazione_Autom", "0", strTipodoc, "0")
            dPercControlloImportoDich = CLN__STD.NTSCDec(oCldBoll.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "Perc_Controllo_Importo_Dichiarazione", "0", strTipodoc, "0"))

            bBloccaSforamentoImportoDich = oCldBoll.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "Blocca_Sforamento_Importo_Dichiarazione", "-1", strTipodoc, "-1")
            bBloccaDocEsenzioneNoDich = oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "Blocca_Doc_in_esenzione_senza_Dichiarazione", "0", strTipodoc, "0")
            bAllineaDocDich = oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "Allinea_Doc_alla_Dichiarazione", "0", strTipodoc, "0")
            strTestArt8c = oCldBoll.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "Test_Articolo_8c", "0", strTipodoc, "0")
            strTipoAggancioDic = oCldBoll.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "Tipo_Aggancio_Dichiarazione", "1", strTipodoc, "1")
            bConsentiScontiSuOmaggi = oCldBoll.GetSettingBus("OPZIONI", ".", ".", "ConsentiScontiSuOmaggi", "0", strTipodoc, "0")

            ' Read with a blank type, so one value applies to every document type; the default is
            ' 1.
            nMagNesting = CLN__STD.NTSCInt(oCldBoll.GetSettingBus("OPZIONI", ".", ".", "Magazzino_Nesting", "1", " ", "1"))

            bGnnpCheckFidoInsolu_NoBlocco = oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSORGNNP", "OPZIONI", ".", "CheckFidoInsoluti_NoBlocco", "0", strTipodoc, "0")

            bGnbfCheckFidoInsolu_NoBlocco = oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEGNBF", "OPZIONI", ".", "CheckFidoInsoluti_NoBlocco", "0", strTipodoc, "0")

            strStampaRigaOmaggi = oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSREGSRE", "OPZIONI", ".", "StampaRigaOmaggi", "M", strTipodoc, "M")

            lCodivaOmaggi = CLN__STD.NTSCInt(oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSREGSRE", "OPZIONI", ".", "CodiceIvaOmaggi", "0", strTipodoc, "0"))

            strPromoNoStornoResi = oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSREGSRE", "OPZIONI", ".", "TipiPromozioniSuiResi", "", strTipodoc, "")

            strOmaggiDesel = oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSREGSRE", "OPZIONI", ".", "OmaggiProponiDeselezionati", "A", strTipodoc, "A")

            lCausaleScontiPiede = CLN__STD.NTSCInt(oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSREGSRE", "OPZIONI", ".", "CausaleScontiPiede", "0", strTipodoc, "0"))

            strTipiRkNoPromozioni = oCldBoll.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "TipiRkNoPromozioni", "TUZHXY", strTipodoc, "TUZHXY")

            bUsaListinoTipoBfSeListino0DelConto = oCldBoll.GetSettingBus("OPZIONI", ".", ".", "UsaListinoTipoBfSeListino0DelConto", "0", strTipodoc, "0")

        nImportExport_NoRicalcolaProvv = CLN__STD.NTSCInt(oCldDocu.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "ImportExport_NoRicalcolaProvv", "-1", strTipodoc, "-1"))

        bDispImpegnNoICA = oCldBoll.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "DispImpegnNoICA", "0", " ", "0")

            ' When bLottoNew is set, a request to disable lot checks is undone and an info message
            ' is raised. This must follow the earlier read of DisabilitaCheckLotti, which it
            ' corrects.
            If bDisabilitaCheckLotti And bLottoNew Then
                bDisabilitaCheckLotti = False
                MyBase.ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 130304635262801630, "ATTENZIONE: in anagrafica ditta è stato impostato di gestire i lotti Alfanumerici. Con questa modalità l'opzione di registro BSVEBOLL/OPZIONI/DisabilitaCheckLotti verrà ignorata")))
            End If

            bConsCorrispettiviTS = oCldBoll.GetSettingBus("OPZIONI", ".", ".", "ConsCorrispettiviTS", "0", "", "0")

            bCodarfoMultiforn = (Val(oCldDocu.GetSettingBus("OPZIONI", ".", ".", "CodarfoMultiForn", "0", strTipodoc, "0")) <> 0)

            ' Read under the BSDBEMRP key with default 50.
            lMaxLivDistinta = CLN__STD.NTSCInt(oCldBoll.GetSettingBus("BSDBEMRP", "OPZIONI", ".", "MaxLiv", "50", strTipodoc, "50"))

            ' Enabling this option also sets bNpienpSaltaControlli. When the option is off, that
            ' field is not touched, so a True left by an earlier load stays.
            bSbloccaQtaTempiCarProd = CBool(oCldBoll.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "Sblocca_Qta_Tempi_CarProd", "0", " ", "0"))
            If bSbloccaQtaTempiCarProd Then
                bNpienpSaltaControlli = True
            End If

            bCreaLegamiFattProforma = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "CreaLegamiFattProforma", "0")

            bConsentiAbbuonoInAcconti = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ConsentiAbbuonoInAcconti", "0")

            dTollAvlava = CLN__STD.NTSCDec(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "Toll_Controllo_Tempi_AVLAVA", "0"))

            ' The option is read only when GetReleaseMinorDB returns True; otherwise
            ' bUsaNuovaSelezioneQtaTCO keeps its prior value.
            If oCldBoll.GetReleaseMinorDB Then
                bUsaNuovaSelezioneQtaTCO = CBool(oCldBoll.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "UsaNuovaSelezioneQtaTCO", "0", " ", "0"))

            End If

            ' CBool on the raw text: '0' gives False and any other number gives True. Non-numeric
            ' text throws, which ends the load in the Catch.
            bSvuotaNoteDiStampaInDuplicazione = CBool(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "SvuotaNoteDiStampaInDuplicazione", "0"))

            bEvitaDuplicazioneNoteDiStampa = CBool(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "EvitaDuplicazioneNoteDiStampa", "-1"))

            bForzaPagamentiAlternativi = CBool(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ForzaPagamentiAlternativi", "0"))

            bVis_Cto_Vis_Tutte_Destin = CBool(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "Vis_Cto_Vis_Tutte_Destin", "0"))

            bRichModifTipobfInDuplicazione = CBool(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RichModifTipobfInDuplicazione", "0"))

            bBarcodeGestisciTaglie = CBool(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "BarcodeGestisciTaglie", "0"))

            bDisabilitaCheckCodIvaReverseCharge = CBool(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "DisabilitaCheckCodIvaReverseCharge", "0"))

            ' These options take their defaults as written and are stored with no range check,
            ' unlike the clamped options further down.
            nAutoCollegaOrdini_FE = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "AutoCollegaOrdini_FE", "-1"))

            nRiportaTutteRigheOrd_FE = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RiportaTutteRigheOrd_FE", "-1"))

            nChiediConfCollegaRiga_FE = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ChiediConfCollegaRiga_FE", "-1"))

            nGiorniConsegnaPrev_FE = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "GiorniConsegnaPrev_FE", "15"))

            nRiportaRigheOrdAutoColl_FE = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RiportaRigheOrdAutoColl_FE", "0"))

            nSpezzaRigaCopiaCollegamento_FE = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "SpezzaRigaCopiaCollegamento_FE", "0"))

            nCollegaRigheSpezzaPerPrezzo_FE = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "CollegaRigheSpezzaPerPrezzo_FE", "1"))

            nAggiornaDescrArticoloDocRic = CLN__STD.NTSCInt(oCldBoll.GetSettingBus("BSFECONS", "OPZIONI", ".", "AggiornaDescrArticoloDocRic", "0", " ", "0"))

            strCodartRiferimDdt_FE = CLN__STD.NTSCStr(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "CodartRiferimDdt_FE", "D"))

            nMaxMesiPrecedentiFatture_FE = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "MaxMesiPrecedentiFatture_FE", "9999"))
            ' An out-of-range value falls back to the default rather than being rejected. Example:
            ' -3 or 12000 becomes 9999, while 24 is kept.
            If nMaxMesiPrecedentiFatture_FE < 0 Or nMaxMesiPrecedentiFatture_FE > 9999 Then nMaxMesiPrecedentiFatture_FE = 9999

            dPercentualeCorrispondenzaDescrizione_FE = CLN__STD.NTSCDec(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "PercentualeCorrispondenzaDescrizione_FE", "20"))
            ' A percentage from 0 to 100. Anything outside that range, such as 150 or -1, becomes
            ' 20, the same as the default.
            If dPercentualeCorrispondenzaDescrizione_FE < 0 Or dPercentualeCorrispondenzaDescrizione_FE > 100 Then dPercentualeCorrispondenzaDescrizione_FE = 20

            nConsentiModificaPrezzoOrdine_FE = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ConsentiModificaPrezzoOrdine_FE", "0"))
            ' Only 0 and -1 are accepted; any other value, such as 1, is treated as 0. The two
            ' options that follow apply the same rule.
            If nConsentiModificaPrezzoOrdine_FE <> 0 AndAlso nConsentiModificaPrezzoOrdine_FE <> -1 Then nConsentiModificaPrezzoOrdine_FE = 0

            nAggiungiOrdiniQtaSuperiore_FE = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "AggiungiOrdiniQtaSuperiore_FE", "0"))
            If nAggiungiOrdiniQtaSuperiore_FE <> 0 AndAlso nAggiungiOrdiniQtaSuperiore_FE <> -1 Then nAggiungiOrdiniQtaSuperiore_FE = 0

            nRiportaDescrizioneArticolo_FE = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RiportaDescrizioneArticolo_FE", "0"))
            If nRiportaDescrizioneArticolo_FE <> 0 AndAlso nRiportaDescrizioneArticolo_FE <> -1 Then nRiportaDescrizioneArticolo_FE = 0

            nDuplicaProformaChiediEvasione = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "DuplicaProformaChiediEvasione", "0"))

            nStampaScontrinoDescrReparto = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "StampaScontrinoDescrReparto", "0"))

            bMantieniSegnoDopoRicalcPrz = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "MantieniSegnoDopoRicalcPrz", "0")

            bEvadiImpCompSeRigaOrdEvasa = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "EvadiImpCompSeRigaOrdEvasa", "-1")

            nNoDettaglioCorrInFattFigurativa = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "NoDettaglioCorrInFattFigurativa", "0"))

            bCaricaInfoWingContoFatt = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "CaricaWingInfoContoFatturazione", "0")

            nProteggiDocSDIDDT = CLN__STD.NTSCInt(Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ProteggiDocSDIDDT", "0")))

            bSaltaRipristinoValoriRiga = oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "SaltaRipristinoValoriRiga", "0", strTipodoc, "0")

            bIgnoraFattureProforma = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "IgnoraFattureProforma", "0")

            dImpostaQuantDefaultRiga = CLN__STD.NTSCDec(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ImpostaQuantDefaultRiga", "0"))

            nIpcl_BloccaSalvataggio = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "Ipcl_BloccaSalvataggio", "-1"))
            ' The accepted range is -2 to 0, and outside it the default -1 is used. Example: 1
            ' becomes -1, while -2 is kept.
            If nIpcl_BloccaSalvataggio < -2 Or nIpcl_BloccaSalvataggio > 0 Then nIpcl_BloccaSalvataggio = -1

            strIpcl_PwdSbloccaSalvataggio = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "Ipcl_PwdSbloccaSalvataggio", "nts")
            nIpcl_NoAvvisoCPQtaEvasaQtaAss = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "Ipcl_NoAvvisoCPQtaEvasaQtaAss", "0"))
            ' Only -1 or 0 is kept; any other value becomes 0.
            If nIpcl_NoAvvisoCPQtaEvasaQtaAss < -1 OrElse nIpcl_NoAvvisoCPQtaEvasaQtaAss > 0 Then nIpcl_NoAvvisoCPQtaEvasaQtaAss = 0

            bZoomCommessPassaConto = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ZoomCommessPassaConto", "0")

            nPriorDaListaSelInHlbc = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "PriorDaListaSelInHlbc", "0"))

            bRifOrdiniDaAppalti = oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "RifOrdiniDaAppalti", "0", " ", "0")

            nDS_FiltroSelezioneAcconti = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "DS_FiltroSelezioneAcconti", "-1"))

            ' "".PadLeft(1) produces a single blank, the same type argument written as " "
            ' elsewhere, so this read is not tied to strTipodoc.
            bSaltaTestAnnoCompCertif = oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "SaltaTestAnnoCompCertif", "0", "".PadLeft(1), "0")

            bDestdivAgentiAccoda = Val(oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "DestdivAgentiAccoda", "-1", "".PadLeft(1), "-1")) <> 0
            ' The two settings cannot both hold. If DestdivAgentiAccoda is off while BloccaAgente1
            ' is on, a notice is raised and DestdivAgentiAccoda is forced on. BloccaAgente1 must
            ' already have been read, as it is above.
            If bDestdivAgentiAccoda = False AndAlso bBloccaAgente1 = True Then
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132563179945153805, "Attenzione!" & vbCrLf & "L'opzione di registro:" & vbCrLf & " . BSVEBOLL\OPZIONI\DestdivAgentiAccoda" & vbCrLf & "è stata disattivata, mentre la seguente opzione:" & vbCrLf & " . BSVEBOLL\OPZIONI\BloccaAgente1" & vbCrLf & "è attiva." & vbCrLf & "Le due impostazioni sono incompatibili, la prima sarà considerata come attivata.")))
                bDestdivAgentiAccoda = True
            End If

            oCldBoll.SetClavMan(strDittaCorrente, bClavMan)
            '-------------------

            oCldBoll.SetClaRifBolleAut(strDittaCorrente, bClaRifBolleAut)

            bNoSalvaDocTestDateComp = Val(oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "NoSalvaDocTestDateComp", "0", "".PadLeft(1), "0")) <> 0

            nIntraSpesePiedeNoServizi = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "IntraSpesePiedeNoServizi", "1"))

            bEvadiAutomAcconti = Val(oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "EvadiAutomAcconti", "-1", "".PadLeft(1), "-1")) <> 0

            bListiniSpecialiIvati = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ListiniSpecialiIvati", "0")

            bLottoUnivocoIgnoraDefault = Val(oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "LottoUnivocoIgnoraDefault", "0", "".PadLeft(1), "0")) <> 0

            bUsaMagazzinoPerContoDestinazione = oCldBoll.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "UsaMagazzinoPerContoDestinazione", "0", strTipodoc, "0")

            bCheckScarichiQtaZeroInSalv = Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "CheckScarichiQtaZeroInSalv", "-1")) <> 0

            strControllaMatricoleInScarico = oCldBoll.GetSettingBus("BSMGMATR", "Opzioni", ".", "ControllaMatricoleInScarico", "".PadLeft(1), "".PadLeft(1), "".PadLeft(1))
            strControllaMatricoleInCarico = oCldBoll.GetSettingBus("BSMGMATR", "Opzioni", ".", "ControllaMatricoleInCarico", "".PadLeft(1), "".PadLeft(1), "".PadLeft(1))

            dSogliaMaxContanti = CLN__STD.NTSCDec(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "SogliaMaxContanti", "0"))

            nNoConaiSuDestDiv1Estere = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "NoConaiSuDestDiv1Estere", "0"))

            ' Overwrites the value of the same field read earlier from the per-type table. This
            ' company-level read, with a blank type, is the value that remains.
            bRicalcolaPrezziImpiantistiConsuntivaz = Val(oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "RicalcolaPrezziImpiantistiConsuntivaz", "0", "".PadLeft(1), "0")) <> 0

            bNoMessaggioCambioDatiTestInEvasione = Val(oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "NoMessaggioCambioDatiTestInEvasione", "0", "".PadLeft(1), "0")) <> 0

            nAllinea_Doc_alla_Dichiarazione_2DichNoSforamento = CLN__STD.NTSCInt(Val(oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "Allinea_Doc_alla_Dichiarazione_2DichNoSforamento", "0", strTipodoc, "0")))

            nStasino_ModalitaCheckPrezzo = CLN__STD.NTSCInt(oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "Stasino_ModalitaCheckPrezzo", "0", strTipodoc, "0"))

            ' Six settings are read from BSCGDCST with a blank type. The RD_scadute pair defaults
            ' to 'N' and the other four default to a single blank.
            strBloccaSforamFido = oCldDocu.GetSettingBus("BSCGDCST", "OPZIONI", ".", "Bl_cliente_sup_fido", " ", " ", " ")
            strBloccainsolu = oCldDocu.GetSettingBus("BSCGDCST", "OPZIONI", ".", "Bl_cliente_per_insol", " ", " ", " ")
            strBloccaRDscadute = oCldDocu.GetSettingBus("BSCGDCST", "OPZIONI", ".", "Bl_cliente_RD_scadute", "N", " ", "N")
            strSbloccaSforamFido = oCldDocu.GetSettingBus("BSCGDCST", "OPZIONI", ".", "Sbl_cliente_sup_fido", " ", " ", " ")
            strSbloccainsolu = oCldDocu.GetSettingBus("BSCGDCST", "OPZIONI", ".", "Sbl_cliente_per_insol", " ", " ", " ")
            strSbloccaRDscadute = oCldDocu.GetSettingBus("BSCGDCST", "OPZIONI", ".", "Sbl_cliente_RD_scadute", "N", " ", "N")
            ' Trimmed and upper-cased like Contr_fido_insol_doc at the start.
            strContr_fido_insol_DopoSalva = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "Contr_fido_insol_DopoSalva", "N").Trim.ToUpper

            nDkkons_EreditaPrezzoDaStorico = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "Dkkons_EreditaPrezzoDaStorico", "0"))

            nVariazioneScorporoInEvasione = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "VariazioneScorporoInEvasione", "0"))

            nVariazioneScorporoInEvasioneNote = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "VariazioneScorporoInEvasioneNote", "0"))

            nPropostaUbicazioneInEvasioneOrdine = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "PropostaUbicazioneInEvasioneOrdine", "0"))

            nCalcolaSpeseTraspNoCONAIRAEEE = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "CalcolaSpeseTraspNoCONAIRAEEE", "0"))

            bBloccaCancellazNotePrelievoEvase = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "BloccaCancellazNotePrelievoEvase", "-1")) <> 0)

            bContabAutomCorrOSS = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ContabAutomCorrOSS", "0")) <> 0)

            bImportoSpeseIncSoloSuPrimoDDT = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ImportoSpeseIncSoloSuPrimoDDT", "0")

            bBloccaInsDocNoDichIntento = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "BloccaInsDocNoDichIntento", "0")

            ' -9999 marks the option as absent from the per-type table. The value is then taken
            ' from BSICESMM/EstraiAncheOmaggi and, when nonzero, saved under BSVEBOLL so later
            ' loads find it there. A zero is not saved, so the fallback read repeats on each load.
            nIntra_EstraiAncheOmaggi = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "Intra_EstraiAncheOmaggi", "-9999"))
            If nIntra_EstraiAncheOmaggi = -9999 Then
                nIntra_EstraiAncheOmaggi = CLN__STD.NTSCInt(oCldBoll.GetSettingBus("BSICESMM", "OPZIONI", ".", "EstraiAncheOmaggi", "0", " ", "0"))
                If nIntra_EstraiAncheOmaggi <> 0 Then
                    oCldBoll.SaveSettingBus("BSVEBOLL", "OPZIONI", ".", "Intra_EstraiAncheOmaggi", CLN__STD.NTSCStr(nIntra_EstraiAncheOmaggi), " ", True, True)
                End If
            End If

            ' Same fallback for a text option, with '§§§' as the absent marker, so an entry that
            ' exists but is empty stays empty. A non-blank value found under BSICESMM is copied
            ' into BSVEBOLL; a blank one is used but not saved.
            strIntra_CodiciIva = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "Intra_CodiciIva", "§§§").Trim
            If strIntra_CodiciIva = "§§§" Then
                strIntra_CodiciIva = oCldBoll.GetSettingBus("BSICESMM", "OPZIONI", ".", "CodiciIvaIntra", "", " ", "")
                If strIntra_CodiciIva.Trim <> "" Then
                    oCldBoll.SaveSettingBus("BSVEBOLL", "OPZIONI", ".", "Intra_CodiciIva", strIntra_CodiciIva, " ", True, True)
                End If
            End If

            ' Same absent marker and copy-forward rule, applied to the UsaContoFatt option.
            nIntra_UsaContoFatturazione = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "Intra_UsaContoFatt", "-9999"))
            If nIntra_UsaContoFatturazione = -9999 Then
                nIntra_UsaContoFatturazione = CLN__STD.NTSCInt(oCldBoll.GetSettingBus("BSICESMM", "OPZIONI", ".", "UsaContoFatt", "0", " ", "0"))
                If nIntra_UsaContoFatturazione <> 0 Then
                    oCldBoll.SaveSettingBus("BSVEBOLL", "OPZIONI", ".", "Intra_UsaContoFatt", CLN__STD.NTSCStr(nIntra_UsaContoFatturazione), " ", True, True)
                End If
            End If

            bNonAzzerareAppaltoCambioDestDivSenzaAppalto = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "NonAzzerareAppaltoCambioDestDivSenzaAppalto", "0")) <> 0)

            bRiportaFlagAddSpeseIncBolli = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "RiportaFlagAddSpeseIncBolli", "0")) <> 0)

            bConsideraSaldoOrdine = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ConsideraSaldoOrdine", "0")) <> 0)

            ' 9 here marks the option as not configured, and the default then depends on
            ' VerificaRecordCorpoPerScorporo. When that returns False, the option is re-read with
            ' default -1 (on); otherwise with default 0 (off). Example: an absent option and a
            ' False result give True. If 9 is actually stored, both re-reads return 9 and the flag
            ' is True.
            If CLN__STD.NTSCInt(oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "Opzioni", ".", "ScorporoRicalcolaPrezzoIvaCambioCodIva", "9", " ", "9")) = 9 Then
                If Not oCldBoll.VerificaRecordCorpoPerScorporo(strDittaCorrente, False) Then
                    bScorporoRicalcolaPrezzoIvaCambioCodIva = (Val(oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "Opzioni", ".", "ScorporoRicalcolaPrezzoIvaCambioCodIva", "-1", " ", "-1")) <> 0)
                Else
                    bScorporoRicalcolaPrezzoIvaCambioCodIva = (Val(oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "Opzioni", ".", "ScorporoRicalcolaPrezzoIvaCambioCodIva", "0", " ", "0")) <> 0)
                End If
            Else
                ' A configured value other than 9 is read again, with any nonzero number meaning
                ' on.
                bScorporoRicalcolaPrezzoIvaCambioCodIva = (Val(oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "Opzioni", ".", "ScorporoRicalcolaPrezzoIvaCambioCodIva", "9", " ", "9")) <> 0)
            End If

            lForzaChiusuraIpPostChiusuraOpPadri = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ForzaChiusuraIpPostChiusuraOpPadri", "0"))
            lScollegaIpAlCambioArticoloSp = CLN__STD.NTSCInt(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ScollegaIpAlCambioArticoloSp", "0"))
            bPropDataParPerContiComp = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "PropDataParPerContiComp", "0")) <> 0)
            ' Trimmed, so surrounding blanks in the list are dropped.
            strPropDataParTipiBF = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "PropDataParTipiBF", "").Trim
            bUsaDataCompPerStanzAut = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "UsaDataCompPerStanzAut", "0")) <> 0)

            bNascondiColonneNonConfigurate = (Val(oCldBoll.GetSettingBus("OPZIONI", ".", ".", "NascondiColonneNonConfigurate", "0", ".", "0")) <> 0)

            bSoloFatturaRigheConai = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "SoloFatturaRigheConai", "0")) <> 0)

            nOrdineAperturaMultisel = CLN__STD.NTSCInt(Val(oCldBoll.GetSettingBus("OPZIONI", ".", ".", "OrdineAperturaMultisel", "0", " ", "0")))
            bOrdineCvisione = Val(oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "OrdinaRigheContoVisioneComeDaDttEmesso", "-1", " ", "0")) <> 0
            ' '.' marks the option as unset, in which case the field takes strTestEsist, read at
            ' the start; this fallback must stay after that read.
            strTestEsistScarichi = UCase(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "Test_esist_scarichi", "."))
            If strTestEsistScarichi = "." Then
                strTestEsistScarichi = strTestEsist
            End If

            bPermettiSalvataggioContoFuoriFido = Val(oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "PermettiSalvataggioContoFuoriFido", "0", "".PadLeft(1), "0")) <> 0

            bSelSoloLottiApertiDaZoom = Val(oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "SelSoloLottiApertiDaZoom", "0", "".PadLeft(1), "0")) <> 0

            ' Read from storage for the company and strTipodoc instead of from the per-type table.
            nSpediz_ControllaSpedChiusa = CLN__STD.NTSCInt(Val(oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "Spediz_ControllaSpedChiusa", "0", strTipodoc, "0")))

            strSpediz_PwdControllaSpedChiusa = oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "Spediz_PwdControllaSpedChiusa", "nts", strTipodoc, "nts")

            bInsertInEvasioneAbiCabIC = Val(oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "InsertInEvasioneAbiCabIC", "0", " ", "0")) <> 0

            nEvasione_RiportaDataPagamentoDiversa = CLN__STD.NTSCInt(Val(oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "Evasione_RiportaDataPagamentoDiversa", "0", strTipodoc, "0")))

            bImportListaUsaUmSec = RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "ImportListaUsaUmSec", "0")

            nEreditaPrioritaOrdiniSuNotePrelArr = CLN__STD.NTSCInt(Val(oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "EreditaPrioritaOrdiniSuNotePrelArr", "0", " ", "0")))

            nOrdiniPrioritario_Default = CLN__STD.NTSCInt(Val(oCldBoll.GetSettingBus("OPZIONI", ".", ".", "OrdiniPrioritario_Default", "0", " ", "0")))

            nOrdiniPrioritario_MaxValore = CLN__STD.NTSCInt(Val(oCldBoll.GetSettingBus("OPZIONI", ".", ".", "OrdiniPrioritario_MaxValore", "5", " ", "5")))

            bNonStampareFigliKitSintetici = oCldDocu.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "NonStampareFigliKitSintetici", "0", strTipodoc, "0")

            bNonStamparePadriKitAnalitici = oCldDocu.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "NonStamparePadriKitAnalitici", "0", strTipodoc, "0")

            bObbligaLottoInNoteArr = oCldDocu.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "ObbligaLottoInNoteArr", "0", strTipodoc, "0")
            bObbligaLottoInNotePrel = oCldDocu.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "ObbligaLottoInNotePrel", "-1", strTipodoc, "-1")

            bGeneraAllole = oCldDocu.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "GeneraAllole", "0", strTipodoc, "0")

            nDisabilitaMsgCambioNumDoc = CLN__STD.NTSCInt(oCldBoll.GetSettingBus("OPZIONI", ".", ".", "DisabilitaMsgCambioNumDoc", "0", "".PadLeft(1), "0"))

            bProponiAccessoriAutomatic = Val(oCldBoll.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "ProponiAccessoriAutomatic", "0", strTipodoc, "0")) <> 0
            ' The same flag value is copied into a second field.
            bProponiAccessoriAutomaticDocu = bProponiAccessoriAutomatic

            bPermettiUbicazioniNonConformiArt = Val(oCldBoll.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "PermettiUbicazioniNonConformiArt", "0", " ", "0")) <> 0

            bLogisticaNoTrattiniSuUbicaz = (Val(RitornaValoreOpzioneDaDatatable(oDttDocuRegistro, "LogisticaNoTrattiniSuUbicaz", "0")) <> 0)

            bAggiornaCommeca2DaCommeca = CBool(oCldBoll.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "AggiornaCommeca2DaCommeca ", "0", " ", "0"))


            ' Reached only when every option above was read without an exception: only then is the
            ' type kept for the early exit above.
            strLastTiporkRegistroDoc = strTipodoc
            LeggiRegistroDoc = True

        Catch exc As Exception
            ' Any exception during the reads ends the load here. strLastTiporkRegistroDoc is not
            ' updated, so the next call for the same type reloads everything, and unless GestErr
            ' rethrows, the function returns its default False. Fields assigned before the
            ' exception keep their new values.
            CLN__STD.GestErr(exc, Me)
        Finally
            ' Runs on every exit path, including the cached early return, where oDttDocuRegistro
            ' is still Nothing; the ?. operator skips the call in that case.
            dttAnaditac?.Dispose()
            oDttDocuRegistro?.Dispose()
        End Try

    End Function

End Class
