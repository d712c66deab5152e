Option Strict Off
Option Explicit On

''' <summary>The state of the document entity that its programs read and set: options, flags and work tables.</summary>
Partial Public Class CLEMGDOCU
  Public bAbilitaPromozioni As Boolean
  Public bAbilOrdiniBarcode As Boolean
  Public bAccontiVerificati As Boolean
  Public bAccumulaSconti As Boolean
  Public bAddScontiPerPeso As Boolean
  Public bAggiornaCommeca2DaCommeca As Boolean
  Public bAggMovClaFasiFiltroCliente As Boolean
  Public bAggMovClaFasiPerCommessa As Boolean
  Public bAggScarichiMateriali As Boolean
  Public bAllineaDocDich As Boolean
  Public bAnalottiDopoNewInModifica As Boolean
  Public bApriAnagraficaPrivata As Boolean
  Public bApriAnalottiDopoNew As Boolean
  Public bArticoliDiversiChiediConferma As Boolean
  Public bAttribRifCLavAttSuScarProdArtFasi As Boolean
  Public bBarcodeConQta As Boolean
  Public bBarcodeDerogaQta As Boolean
  Public bBarcodeGestisciTaglie As Boolean
  Public bBarcodeValoreIvati As Boolean
  Public bBD_CodArfo As Boolean
  Public bBloccaAgente1 As Boolean
  Public bBloccaCancellazNotePrelievoEvase As Boolean
  Public bBloccaDocEsenzioneNoDich As Boolean
  Public bBloccaInsDocNoDichIntento As Boolean
  Public bBloccaSforamentoImportoDich As Boolean
  Public bBloccoPerDisponibilita As Boolean
  Public bCalcolaColli As Boolean
  Public bCalcolaColliPesiSuDocAperti As Boolean
  Public bCalcolaPesoLordo As Boolean
  Public bCalcolaPesoNetto As Boolean
  Public bCalcolaScadDataDivFineMese As Boolean
  Public bCalcolaScadUsaSempreDatdoc As Boolean
  Public bCalcolaSpeseTraspSoloNuovi As Boolean
  Public bCallPnfa As Boolean
  Public bCambioCommessa As Boolean
  Public bCambioFlevas As Boolean
  Public bCambioQuantita As Boolean
  Public bCambioSerieMantieniNumero As Boolean
  Public bCancellaScarichi As Boolean
  Public bCancRigheFigliKit As Boolean
  Public bCaricaInfoWingContoFatt As Boolean
  Public bCaricamentoDocumentoOrdine As Boolean
  Public bCarProdInAvlavpALIAS As Boolean
  Public bCheckLottiInScarico As Boolean
  Public bCheckLottiInScaricoModif As Boolean
  Public bCheckLottiInScaricoSoloAvviso As Boolean
  Public bChiamaCollSilent As Boolean
  Public bChiediContoOrdini As Boolean
  Public bClaRifBolleAut As Boolean
  Public bClavMan As Boolean
  Public bCodarfoMultiforn As Boolean
  Public bCodFisObbligatorioSuCorrRicFisACredito As Boolean
  Public bConai As Boolean
  Public bConaiDisableCheckCodart As Boolean
  Public bConfermacompilazioneSchedaTrasp As Boolean
  Public bConfermaRigaBarcode As Boolean
  Public bConsCorrispettiviTS As Boolean
  Public bConsentiAbbuonoInAcconti As Boolean
  Public bConsentiCreazDocumCliFornBloccoFisso As Boolean
  Public bConsentiScontiSuOmaggi As Boolean
  Public bConsideraSaldoOrdine As Boolean
  Public bConsMultiEvasRigheOrdNote As Boolean
  Public bContoNuoviDoc As Boolean
  Public bCorrVenditaNoResi As Boolean
  Public bCreaCodArfo As Boolean
  Public bCumulaSpeseImbInEvasNote As Boolean
  Public bCumulaSpeseImbInEvasOrdini As Boolean
  Public bCumulaSpeseTraspInEvasOrdini As Boolean
  Public bDaCoerenzaSerieTipobfInDuplica As Boolean
  Public bDadich As Boolean
  Public bDataCompAggiornaSempre As Boolean
  Public bDataFineComp1 As Boolean
  Public bDatIvaComeDatdoc As Boolean
  Public bDescrAggKitSuNote As Boolean
  Public bDestdivAgentiAccoda As Boolean
  Public bDeterminaBolliSuOperazEsenti As Boolean
  Public bDichint As Boolean
  Public bDisabilitaCheckAnnoData As Boolean
  Public bDisabilitaCheckCommesse As Boolean
  Public bDisabilitaCheckDateAnteriori As Boolean
  Public bDisabilitaCheckFasi As Boolean
  Public bDisabilitaCheckLotti As Boolean
  Public bDisabilitaCheckMatricole As Boolean
  Public bDisabilitaCheckUbicaz As Boolean
  Public bDisabilitaControlliSubcomm As Boolean
  Public bDisabilitaDecodificaBarcode As Boolean
  Public bDisabilitaMsgPrezzoZero As Boolean
  Public bDisabilitaMsgProvvZero As Boolean
  Public bDisabilitaMsgQuantZero As Boolean
  Public bDisabilitaObblContoCASuScarichiSL As Boolean
  Public bDisabilitaObblContoLavoro As Boolean
  Public bDisableCheckRegCassa As Boolean
  Public bDispImpegnNoICA As Boolean
  Public bDocDaFattChiamate As Boolean
  Public bDocDaRetail As Boolean
  Public bDocEmesso As Boolean
  Public bDocMandati As Boolean
  Public bDocNonModificabile As Boolean
  Public bDocRetail As Boolean
  Public bDocumentLockNoSave As Boolean
  Public bDocumentoOSS As Boolean
  Public bDopoStpChiamaStpRegCassa As Boolean
  Public bDuplicaAggiornaDataDoc As Boolean
  Public bDuplicaAllole As Boolean
  Public bEliminaMessaggioCambioDatiTest As Boolean
  Public bEraBloccato As Boolean
  Public bEsplodiD As Boolean
  Public bEvadendoRiportaSempreDatiTrasp As Boolean
  Public bEvasionePrimoOrdineVerificaDiffVettore As Boolean
  Public bEvitaDuplicazioneNoteDiStampa As Boolean
  Public bFattCorrNoInc As Boolean
  Public bFiltroMagazRigheOrdini As Boolean
  Public bFlagRielabFattDiffSuVariazioneDDT As Boolean
  Public bForzaLetturaPrezziQta As Boolean
  Public bForzaLetturaScontiQta As Boolean
  Public bForzaPagamentiAlternativi As Boolean
  Public bGestAlert As Boolean
  Public bGestioneAbbinamentiTaglie As Boolean
  Public bGestPVR As Boolean
  Public bGetCodEsenzioneDocAperto As Boolean
  Public bGetListinoDocAperto As Boolean
  Public bGgMargineScadLottoBlocco As Boolean
  Public bGnbfCheckFidoInsolu_NoBlocco As Boolean
  Public bGnnpCheckFidoInsolu_NoBlocco As Boolean
  Public bIgnoraDisponibilita As Boolean
  Public bIgnoraMagDistintaBase As Boolean
  Public bIgnoraMagTestata1Ordine As Boolean
  Public bImportListaUsaUmSec As Boolean
  Public bImportoSpeseIncSoloSuPrimoCorr As Boolean
  Public bImportoSpeseIncSoloSuPrimoDDT As Boolean
  Public bInApriDocSilent As Boolean
  Public bInBNNPIENP As Boolean
  Public bIncassoTotalePagContanti As Boolean
  Public bInCreaDocDaGnor As Boolean
  Public bInDuplicadoc As Boolean
  Public bInImportConai As Boolean
  Public bInImportDaPicking As Boolean
  Public bInImportKit As Boolean
  Public bInImportOrdini As Boolean
  Public bInImportRigheC_Lav As Boolean
  Public bInImportRigheNota As Boolean
  Public bInImportRigheOrd As Boolean
  Public bInIncollaRiga As Boolean
  Public bInInsertArticoDaZoom As Boolean
  Public bInNuovoDocSilent As Boolean
  Public bInOnAddNewRow As Boolean
  Public bInOnAddNewRowImp As Boolean
  Public bInOnEditLavcent As Boolean
  Public bInSalvaOrdine As Boolean
  Public bInUnload As Boolean
  Public bInValidazQuant As Boolean
  Public bIsDittaMaster As Boolean
  Public bIsDittaSlave As Boolean
  Public bListiniSpecialiIvati As Boolean
  Public bLogisticaNoTrattiniSuUbicaz As Boolean
  Public bLottoNew As Boolean
  Public bLottoUnivoco As Boolean
  Public bLottoUnivocoCheckDocEmessi As Boolean
  Public bLottoUnivocoIgnoraDefault As Boolean
  Public bMandati As Boolean
  Public bMantieniCausaliRigheNota As Boolean
  Public bMantieniCausaliTestata1Nota As Boolean
  Public bMantieniMagRigheOrdine As Boolean
  Public bMantieniRiferimentiCigCup As Boolean
  Public bMargineValoreUnitario As Boolean
  Public bMessaggioInImportazioneOrdini As Boolean
  Public bModCCC As Boolean
  Public bModCE As Boolean
  Public bModGds As Boolean
  Public bModGPV As Boolean
  Public bModIcy As Boolean
  Public bModifCastScad As Boolean
  Public bModifColliSuQuant As Boolean
  Public bModifTempiLavSuQtaScart As Boolean
  Public bModIntra As Boolean
  Public bModLEX As Boolean
  Public bModMES As Boolean
  Public bModMES_WMS As Boolean
  Public bModPM As Boolean
  Public bModRET As Boolean
  Public bModRSM As Boolean
  Public bModSup2KSP As Boolean
  Public bModTCO As Boolean
  Public bModuloAS As Boolean
  Public bModuloNCT As Boolean
  Public bMovimQtaLotti As Boolean
  Public bMovimQtaLottiArtmaga As Boolean
  Public bMsgInImportazioneOrdiniGiaVis As Boolean
  Public bMsgPrezzoZeroFinale As Boolean
  Public bMsgPrezzoZeroSoloFinale As Boolean
  Public bMsgQuantZeroFinale As Boolean
  Public bMsgQuantZeroSoloFinale As Boolean
  Public bNetProOrdLock As Boolean
  Public BNMEIMPO As Boolean
  Public bNoAddebitoSpeincSuNoteCredito As Boolean
  Public bNoAddSpeIncSuFattZero As Boolean
  Public bNoAttribRifCLav As Boolean
  Public bNoCambioDataContratto As Boolean
  Public bNoCheckFidoSuPrev As Boolean
  Public bNoColliSuFigliKit As Boolean
  Public bNoDatValDistinta As Boolean
  Public bNoEvasioneOrdSospesi As Boolean
  Public bNoModificaUbicCambioMaga As Boolean
  Public bNoMsgCommessaDiversa As Boolean
  Public bNoMsgCongruenzaConto As Boolean
  Public bNoMsgCongruenzaMagimp As Boolean
  Public bNonAzzerareAppaltoCambioDestDivSenzaAppalto As Boolean
  Public bNonCalcolaColli As Boolean
  Public bNonEreditareDateCompDaOrd As Boolean
  Public bNonModificabileperNesting As Boolean
  Public bNonModificabileperPicking As Boolean
  Public bNonMostrareImpegniPrenotASaldo As Boolean
  Public bNonProporreEvasioneIPSuNotePrel As Boolean
  Public bNonRiportareAbiCabBancaInEvasione As Boolean
  Public bNonRiportareLottiDaCLav As Boolean
  Public bNonStampareFigliKitSintetici As Boolean
  Public bNonStamparePadriKitAnalitici As Boolean
  Public bNonValidare As Boolean
  Public bNoPesiSuRigheKitFittizie As Boolean
  Public bNoTempiSuTerzisti As Boolean
  Public bNoTotColliQuantSuRigheKitFittizie As Boolean
  Public bNufe_DaImport As Boolean
  Public bNuoveRigheBloccaFocusSuCodart As Boolean
  Public bNuovoDaImportExport As Boolean
  Public bObbligaLottoInNoteArr As Boolean
  Public bObbligaLottoInNotePrel As Boolean
  Public BORDINI As Boolean
  Public bPassaCommessaTestataHLMO As Boolean
  Public bPermettiUbicazioniNonConformiArt As Boolean
  Public bPMControllaBaseCostMG As Boolean
  Public bPMSoloTaskRilasciatiMG As Boolean
  Public bPrelistIvato As Boolean
  Public bPrioritaCodeseArticolo As Boolean
  Public bProgrCambiato As Boolean
  Public bPropDataParPerContiComp As Boolean
  Public bProponiAccessoriAutomaticDocu As Boolean
  Public bProponiFornSuZ As Boolean
  Public bProteggiDocContab As Boolean
  Public bProteggiDocFatt As Boolean
  Public bRendiBloccantiAlertCLavoro As Boolean
  Public bReprintDoc As Boolean
  Public bRiapriDocSuSalva As Boolean
  Public bRicalcolaCLAVM As Boolean
  Public bRicalcolaValoriRiga As Boolean
  Public bRideterminaPrezzoSuRigheOrd As Boolean
  Public bRideterminaProvvsuRigheOrd As Boolean
  Public bRideterminaScontiSuRigheOrd As Boolean
  Public bRifClavManuale As Boolean
  Public bRilevaBloccoDaAnagra As Boolean
  Public bRilevaCambioStoricoSeZero As Boolean
  Public bRilevaCodPagaCambioContoDocModif As Boolean
  Public bRilevaDisponibPerCommessa As Boolean
  Public bRiportaAbbuono1Nota As Boolean
  Public bRiportaAbbuono1Ord As Boolean
  Public bRiportaCambio1Nota As Boolean
  Public bRiportaCambio1Ord As Boolean
  Public bRiportaCodarfoDaXxoInEc As Boolean
  Public bRiportaCommDaCaricoCLAV As Boolean
  Public bRiportaCostiLavOPT As Boolean
  Public bRiportaFlagAddSpeseIncBolli As Boolean
  Public bRiportaIncassato1Nota As Boolean
  Public bRiportaIncassato1Ord As Boolean
  Public bRiportaNote1CF As Boolean
  Public bRiportaNote2CF As Boolean
  Public bRiportaPesoColliNota As Boolean
  Public bRiproponiDataDoc As Boolean
  Public bRivelaDestDivCambioConto As Boolean
  Public bSaltaAfterInsert As Boolean
  Public bSaltaRipristinoValoriRiga As Boolean
  Public bSalvaAncheSeNonModificato As Boolean
  Public bSalvaCondizioniFinali As Boolean
  Public bSalvaNuovoDocApplicaPromo As Boolean
  Public bSbIsMEIMPO As Boolean
  Public bScorporoRicalcolaPrezzoIvaCambioCodIva As Boolean
  Public bSegnalaCreazDocumCliFornBloccati As Boolean
  Public bSegnalaDiffMagaz As Boolean
  Public bSegnalaEvasioneOrdBloccati As Boolean
  Public bSegueFatt As Boolean
  Public bSelDichAutomaticamente As Boolean
  Public bsModIMD As Boolean
  Public bsModOSS As Boolean
  Public bsModTS As Boolean
  Public bSoloFatturaRigheConai As Boolean
  Public bSpeseIncSoloSuPrimaFatt As Boolean
  Public bSpezzaDocArt62Deterior As Boolean
  Public bStornaProvvAcconti As Boolean
  Public bSvuotaNoteDiStampaInDuplicazione As Boolean
  Public bTableBarcodeEmpty As Boolean
  Public bTableCodarfoEmpty As Boolean
  Public bTerzista As Boolean
  Public bTestCostoCaricoAncheSL As Boolean
  Public bTestCostoCaricoFinale As Boolean
  Public bTestCostoCaricoInferiore As Boolean
  Public bTestCostoCaricoRiga As Boolean
  Public bTestEsistPerComm As Boolean
  Public bTestSottoCostoBolMovInt As Boolean
  Public bTestSottoCostoModificaRigheEsist As Boolean
  Public bTestSottoCostoOscuraCosto As Boolean
  Public bTMclav As Boolean
  Public bTmp501 As Boolean
  Public bUsaCondPagContoFatt As Boolean
  Public bUsaDataCompPerStanzAut As Boolean
  Public bUsaKeyMag As Boolean
  Public bUsaListinoTipoBfSeListino0DelConto As Boolean
  Public bUsaMagazzinoPerContoDestinazione As Boolean
  Public bUsaMagStockArticolo As Boolean
  Public bUsaNuovaSelezioneQtaTCO As Boolean
  Public bUsaUMACQInScarichi As Boolean
  Public bUsaVettore1perCalcoloSpeseTrasp As Boolean
  Public bValoreStatisticoNoScontoPagamento As Boolean
  Public bValorizzaCampoBarcode As Boolean
  Public bVis_Cto_Vis_Tutte_Destin As Boolean
  Public dBasecost As Decimal
  Public dBasecostun As Decimal
  Public dBaseqta As Decimal
  Public dBasework As Decimal
  Public dBolliPrec As Decimal
  Public dBollivPrec As Decimal
  Public dFCostores As Decimal
  Public dFCostorim As Decimal
  Public dFQtadis As Decimal
  Public dFQtadisda As Decimal
  Public dFQtares As Decimal
  Public dFQtarim As Decimal
  Public dFValdis As Decimal
  Public dFValdisda As Decimal
  Public dImpostaQuantDefaultRiga As Decimal
  Public dPercControlloImportoDich As Decimal
  Public dQtadispass As Decimal
  Public dRapportoQta As Decimal
  Public dSpeaccPrec As Decimal
  Public dSpeaccvPrec As Decimal
  Public dSpeimbPrec As Decimal
  Public dSpeimbvPrec As Decimal
  Public dSpeincPrec As Decimal
  Public dSpeincvPrec As Decimal
  Public dsTabciva As DataSet = New DataSet
  Public dsTabcove As DataSet = New DataSet
  Public dsTabmaga As DataSet = New DataSet
  Public dtDataNewDoc As Date
  Public dTestCostoCaricoPercDiff As Decimal
  Public dTestSottoCostoRicaricoMinimo As Decimal
  Public dtInizEser As Date
  Public dtrHT As DataRow
  Public dttAccconf As DataTable = New DataTable
  Public dttAnaz As DataTable = New DataTable
  Public dttArti As DataTable = New DataTable
  Public dttECIMPTC As DataTable = New DataTable
  Public dttEt_conto As DataTable = New DataTable
  Public dttMagazCLav As DataTable = New DataTable
  Public dttPecx As DataTable = New DataTable
  Public dttPeve As DataTable = New DataTable
  Public dtUlap As Date
  Public dtUlcl As Date
  Public dtUlma As Date
  Public dValdispass As Decimal
  Public fRicalcPrez As Boolean
  Public fRicalcProv As Boolean
  Public fRicalcScon As Boolean
  Public gbRiportaFasiFantasmi As Boolean
  Public gbUsaFiltroCommessa As Boolean
  Public gbUsaFiltroPadre As Boolean
  Public gstrTipoArtConf As String = ""
  Public lAgControp As Integer
  Public lCausaleScontiPiede As Integer
  Public lCodivaOmaggi As Integer
  Public lConclpriv As Integer
  Public lContoCF As Integer
  Public lContoNewDoc As Integer
  Public lControllaCommessaChiusa As Integer
  Public lDataCompAggiornaSempre As Integer
  Public lDataFinGGAvanti As Integer
  Public lDataIniGGIndietro As Integer
  Public lDiffDatcons As Integer
  Public lDisabilitaMsgPrezzoZero As Integer
  Public lDisabilitaMsgQuantZero As Integer
  Public lEseddaes As Integer
  Public lIIttproesebappo As Integer
  Public lIItttasks As Integer
  Public lMaxLivDistinta As Integer
  Public lModuliDittaDitt As Integer
  Public lModuliExtDittaDitt As Integer
  Public lModuliSupDittaDitt As Integer
  Public lNoModifQuantSuColli As Integer
  Public lRilevaDisponibCodCommessa As Integer
  Public lRiportaMisura1DaArtico As Integer
  Public lRiportaMisura2DaArtico As Integer
  Public lRiportaMisura3DaArtico As Integer
  Public lScollegaIpAlCambioArticoloSp As Integer
  Public lTmNumIT As Integer
  Public lw1 As System.IO.StreamWriter
  Public nAbilitaPromozioni As Integer
  Public nAnnoTCO As Integer
  Public nArrotDecNColli As Integer
  Public nArrotonda5Cent As Integer
  Public nCalcolaColliPesiSuDocAperti As Integer
  Public nCalcolaSpeseTraspNoCONAIRAEEE As Integer
  Public nCheckUbicazInScarico As Integer
  Public nClpran As Integer
  Public nClscan As Integer
  Public nCodstagTCO As Integer
  Public nCoerenzaSerieTipobf As Integer
  Public nConaiListinoContributo As Integer
  Public nContoLavoroCheckQta As Integer
  Public nContoNuoviDocQuale As Integer
  Public nControllaConcorrenzaOggetti As Integer
  Public nDatiniCompMese As Integer
  Public nDisabilitaMsgCambioNumDoc As Integer
  Public nDispMultiMagTestEsistTipo As Integer
  Public nDkkons_EreditaPrezzoDaStorico As Integer
  Public nDuplicaDoc_CambioTipoBF_AggiornaCausale As Integer
  Public nEreditaPrioritaOrdiniSuNotePrelArr As Integer
  Public nFiltroMagazRigheOrdiniEscludiTipobf As Integer
  Public nGestioneMatricSuNoteDiArrivo As Integer
  Public nGestioneMatricSuNoteDiPrel As Integer
  Public nGiorniMargineScadenzaLotto As Integer
  Public nGiorniRicercaCondizioniSpeciali As Integer
  Public nGLOBPeacTipobf As Integer
  Public nGLOBPeveTipobf As Integer
  Public nIgnoraContropTestata1Ordine As Integer
  Public nIgnoraTipobfTestata1Ordine As Integer
  Public nImportExport_NoRicalcolaProvv As Integer
  Public nIncassoTotalePagContanti As Integer
  Public nIncremContatoreRiga As Integer
  Public nInibisciTipiArticoliDiversi As Integer
  Public nInibisciTipiArticoliDiversiTrannePagContanti As Integer
  Public nListinoCalcoloRicaricoMargine As Integer
  Public nMagAccettazione As Integer
  Public nMagNesting As Integer
  Public nModifColliSuQuant As Integer
  Public nMsgMagaz As Integer
  Public nNoConaiSuDestDiv1Estere As Integer
  Public nNonRilevareCodDestInEvasione As Integer
  Public nOrdineAperturaMultisel As Integer
  Public nOrdiniPrioritario_Default As Integer
  Public nOrdiniPrioritario_MaxValore As Integer
  Public nPeacIva15 As Integer
  Public nPeacIvainc As Integer
  Public nPeacIvaInc2 As Integer
  Public nPeacIvaInc3 As Integer
  Public nPeacScapro As Integer
  Public nPeacTipobf As Integer
  Public nPeveIva15 As Integer
  Public nPeveIvaInc As Integer
  Public nPeveIvaInc2 As Integer
  Public nPeveIvaInc3 As Integer
  Public nPeveTipobf As Integer
  Public nPriorDaListaSelInHlbc As Integer
  Public nProponiArtSostitutivo As Integer
  Public nPropostaUbicazioneInEvasioneOrdine As Integer
  Public nPrperqta As Integer
  Public nRicalcPrelistOrd As Integer
  Public nRicalcPrezziNota As Integer
  Public nRicalcPrezziOrd As Integer
  Public nRicalcProvvNota As Integer
  Public nRicalcProvvOrd As Integer
  Public nRicalcScontiNota As Integer
  Public nRicalcScontiOrd As Integer
  Public nRiportaDescrNoteDaCaricoCLAV As Integer
  Public nRiportaSpeInc1Ord As Integer
  Public nSalvaCondizioniFinali As Integer
  Public nSalvaCondizioniFinaliClientiDove As Integer
  Public nSalvaCondizioniFinaliFornitoriDove As Integer
  Public nSalvaNuovoDocApplicaPromo As Integer
  Public nScperqta As Integer
  Public nSegnalaCausaliValorizMagMerceAltrui As Integer
  Public nSpeseDaRipartire As Integer
  Public nStampaScontrinoDescrReparto As Integer
  Public nStasino_ModalitaCheckPrezzo As Integer
  Public nTabling As Integer
  Public nTestCostoCaricoListino1 As Integer
  Public nTestCostoCaricoListino2 As Integer
  Public nTestEsistModif As Integer
  Public nTrattaSoloCliFornDellAgente As Integer
  Public nUsaCondPagContoFatt As Integer
  Public nVariazioneScorporoInEvasione As Integer
  Public nVariazioneScorporoInEvasioneNote As Integer
  Public nVisMemNumList As Integer
  Public oCleSbDocu As Object
  Public oCondCommerciali As Object
  Public strAutoNumProt As String = ""
  Public strBloccainsolu As String = ""
  Public strBloccaRDscadute As String = ""
  Public strBloccaSforamFido As String = ""
  Public strBloccoArtInEvasione As String = ""
  Public strCalcolaSpeseTrasp As String = ""
  Public strCalcPesi As String = ""
  Public strCallPnfa As String = ""
  Public strCheckLottiInScaricoCome As String = ""
  Public strCheckUbicazInScaricoCome As String = ""
  Public strChiediDestInTestata As String = ""
  Public strCodart As String = ""
  Public strCodArtAcconti As String = ""
  Public strCodArtAccontiRitenuta As String = ""
  Public strContr_fido_insol_DopoSalva As String = ""
  Public strContrFidoInsolinInsDoc As String = ""
  Public strControllaMatricoleInCarico As String = ""
  Public strControllaMatricoleInScarico As String = ""
  Public strControlloPIvaCodFis As String = ""
  Public strDaravedef As String = ""
  Public strDaraveout As String = ""
  Public strDataInibisciArticoliDiversi As String = ""
  Public strDescrLinguaRifAcc As String = ""
  Public strDispMultiMag As String = ""
  Public strElencoMagazzini As String = ""
  Public strFDarave As String = ""
  Public strFGestcost As String = ""
  Public strFPrevgrup As String = ""
  Public strFSalcon As String = ""
  Public strGestcost As String = ""
  Public strInDuplicadocTiporkOrig As String = ""
  Public strNetProDB As String = ""
  Public strNomeCampoArtico As String = ""
  Public strNoteNuoviDocumenti As String = ""
  Public strOmaggiDesel As String = ""
  Public strOut As String = ""
  Public strPeacIvaInc2Fine As String = ""
  Public strPeacIvaInc3Fine As String = ""
  Public strPeveDatora As String = ""
  Public strPeveIvaInc2Fine As String = ""
  Public strPeveIvaInc3Fine As String = ""
  Public strPrevGrup As String = ""
  Public strProgChiamante As String = ""
  Public strProgName As String = ""
  Public strPromoNoStornoResi As String = ""
  Public strPropDataParTipiBF As String = ""
  Public strQuandoAgContropManca As String = ""
  Public strRipartiSpeaccSuValstat As String = ""
  Public strSbloccainsolu As String = ""
  Public strSbloccaRDscadute As String = ""
  Public strSbloccaSforamFido As String = ""
  Public strStampaRigaOmaggi As String = ""
  Public strTestArt8c As String = ""
  Public strTestEsist As String = ""
  Public strTestEsistArtTc As String = ""
  Public strTestEsistCome As String = ""
  Public strTestEsistQuando As String = ""
  Public strTestEsistScarichi As String = ""
  Public strTestScomin As String = ""
  Public strTestSottoCosto As String = ""
  Public strTestSottoCostoModifica As String = ""
  Public strTestSottoCostoQuando As String = ""
  Public strTestSottoCostoTipo As String = ""
  Public strTestSottoCostoZero As String = ""
  Public strTestSottoPWD As String = ""
  Public strTipiRkNoPromozioni As String = ""
  Public strTipoAggancioDic As String = ""
  Public strTipoCollegamento_MG_DI As String = ""
  Public strTipoListinoMat As String = ""
  Public strTipoTask As String = ""
  Public strTipValSemPf As String = ""
  Public strVisMemList1 As String = ""
  Public strVisNoteArti As String = ""
  Public strVisNoteArti_U As String = ""
  Public strVisNoteConto As String = ""
  Public strVisNoteContoApertura As String = ""
End Class
