' Holds the state of the sales-document component and prepares it for use. A long set of public
' flags, counters, tables and helper references is read and changed by the other parts of this
' partial class, while Init connects the class to its data layer. Init must run before oCldBoll
' can be used, because that field is set only there, by casting the base data object. Init also
' reads a company setting and module bits that switch optional features on, and it loads a second
' document component when the MES bit is on. If that load fails, Init returns False and the later
' module flags stay unset.
Imports Bnmgdocu
Imports Bn__std
Imports System.Data.SqlClient
Imports TipoEleggibile = Bnsbdocu.CLESBDOCU_MODULE.TipoEleggibile
Imports MsgBox = Bn__std.CLN__STD.ShowMessage
Imports DevExpress.XtraEditors
Imports FarmaGest = Bnmgdocu.CLEMGDOCU_MODULE.FarmaGest
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.WinExplorer
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraBars
Imports System.ComponentModel
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.Data
Imports Bnvepnfa
Imports Bnorgsor
Imports System.Text

<Serializable>
Partial Public Class CLEVEBOLL
  Inherits CLEMGDOCU

  ' Classe locale per la scheda Documenti di Vendita.

  Public oCldBoll As CLDVEBOLL
  Public strLastTiporkRegistroDoc As String = "."
  Public dtTimeStampDocU As DateTime
  Public bVecchioPick As Boolean = False

  Public nOrdrig As Integer = 0    'per CLESBDOCU_Base
  Public nRegiva As Integer = 0    'per CLESBDOCU_Base
  Public lNumprot As Integer = 0    'per CLESBDOCU_Base
  Public strAlfpro As String = ""    'per CLESBDOCU_Base
  Public bsVEBOLLmodifCastScad As Integer = 1
  Public bKitDaOrdini As Boolean = False 'imposto True quando carico le righe da ordine e le mie righe cliccate sono articoli kit da trattare in modo particolare
  Public bCreaFilePick As Boolean = False
  Public bCollaudiSuDocEmessi As Boolean = False
  Public bProponiEvasioneOrdini As Boolean = False    'Indica se alla conferma della ricerca documento si deve proporre l'evasione dell'ordine.
  Public bConsentiEvasSuperioreTC As Boolean = False
  Public lConsentiEvasSuperioreTC As Integer = 0
  Public bApplicaFiltroDestInSelOrd As Boolean = False 'Indica se durante la conversione dell'ordine bisogna applicare 
  'anche il filtro sulla destinazione.
  Public bApplicafiltrodestinselNota As Boolean = False 'Indica se durante la conversione della nota, si deve applicare
  'anche il filtro sulla destinazione.
  Public dttTabucamTesta As New DataTable
  Public bNuovoDocDaPrec As Boolean = True    'Indica se il documento nuovo è stato creato duplicando un documento precedente
  Public bRipristinaDocumento As Boolean = False
  Public bCallFromFdin As Boolean = False
  Public bUsaPrezziScontiCtoVisione As Boolean = False
  Public bConsModifNoteAnteChiusuraMag As Boolean = False     'Indica se sia possibile visualizzare/modificare note anteriori alla data di chiusura del magazzino. 
  Public bRiportaCodeseInEvasione As Boolean = False
  Public bCarProdInAvlavp As Boolean = False
  Public bSbloccaQtaTempiCarProd As Boolean = False
  Public bCarProdDaMES As Boolean = False
  Public bSalvaRicalcolaDisimpegno As Boolean = False
  Public bNpienpSaltaControlli As Boolean = False
  Public bCancellaRegCG As Boolean = False
  Public bContabIncassoDDT As Boolean = False
  Public nNoDettaglioCorrInFattFigurativa As Integer = 0
  Public bSoloSerieInTRKTPBF As Boolean = False
  Public bInRiapriDopoSalva As Boolean = False

  Public oClePnfa As CLEVEPNFA = Nothing
  Public oClePnsx As CLEVEPNSX = Nothing

  Public oCleFecons As CLE__BASN
  Public oCleFdin As CLEVEFDIN 'necessaria per evadere documenti in conferma d'ordine

  ''' <summary>
  ''' Starts at -1, while the other integer settings here start at 0 or take the Integer default of
  ''' 0.
  ''' </summary>
  Public nGeneraFE As Integer = -1
  Public bMantieniDatiDiTestata As Boolean = False
  Public bCodicePagamentoRicalcolato As Boolean = False
  Public bInEvasioneDaFattFigurativa As Boolean = False

  Public bControllaRifPartireDocRicevuti As Boolean = False   'Indica se controllare o meno i riferimenti partire per i registri di tipo documenti ricevuti
  Public nControllaRifPartireDocRicevuti As Integer = 0
  Public bGLOBControllaRifPartireDocRicevuti As Boolean = False
  Public lContoOld As Integer = 0
  Public lTipoBFOld As Integer = 0
  Public bInUscitaDaTestata As Boolean = False
  Public bDaValidazioneConto As Boolean = False
  Public bIgnoraTipobfTestataNotaPrelievo As Boolean = False

  'Firma e Descrizione Firma
  Public oFirma As Image = Nothing
  Public strDesFirma As String = ""

  Public bNoNomencComb As Boolean = False

  Public dsDich As DataSet = Nothing
  Public bModIMP As Boolean = False
  Public bModNES As Boolean = False
  Public bChiamatoDaImpianto As Boolean = False
  Public strRigheRicavoImpianto As String = ""

  Public dsECImpiantisti As DataSet

  Public bCreaLegamiFattProforma As Boolean = False
  Public nProteggiDocSDI As Integer = 0
  Public nProteggiDocSDIDDT As Integer = 0

  Public bMantieniPlafondMG As Boolean = False
  Public bRichModifTipobfInDuplicazione As Boolean = False
  Public bErroreInSpezzaDocumentoSuNumerazioni As Boolean = False
  Public bNonVisualizzareMessaggioDocumentoGiaFatturato As Boolean = False
  Public bControlloCoerenzaDatiPA_InEvas As Boolean = False
  Public nPassaContoeListino As Integer = 0
  Public bDisabilitaCheckCodIvaReverseCharge As Boolean = False

  Public bCancDaGPV As Boolean = False
  Public nDuplicaProformaChiediEvasione As Integer = 0
  Public bDuplicaEvadiProforma As Boolean = True

  ''' <summary>
  ''' Declared without an initializer, so it starts at the Integer default of 0.
  ''' </summary>
  Public CumulaSpeseTraspInEvasNote As Integer
  Public bInCreazioneDaAvex As Boolean = False
  Public dsSharedNufe As DataSet
  Public bNufeHasChanges As Boolean = False
  Public dtrNufeFt As DataRow

  Public nAutoCollegaOrdini_FE As Integer = 0
  Public nRiportaTutteRigheOrd_FE As Integer = 0
  Public nChiediConfCollegaRiga_FE As Integer = 0
  Public nGiorniConsegnaPrev_FE As Integer = 0
  Public nRiportaRigheOrdAutoColl_FE As Integer = 0
  Public nSpezzaRigaCopiaCollegamento_FE As Integer = 0
  Public nCollegaRigheSpezzaPerPrezzo_FE As Integer = 0
  Public nMaxMesiPrecedentiFatture_FE As Integer = 0
  Public nAggiornaDescrArticoloDocRic As Integer = 0
  Public bInAggCodivaControp_FE As Boolean = False

  Public bNufeFt_IsSemplificata As Boolean = False
  Public strCodartRiferimDdt_FE As String = ""
  Public dPercentualeCorrispondenzaDescrizione_FE As Decimal = 0
  Public nConsentiModificaPrezzoOrdine_FE As Decimal = 0
  Public nAggiungiOrdiniQtaSuperiore_FE As Decimal = 0
  Public nRiportaDescrizioneArticolo_FE As Integer = 0

  Public bDocOrigProforma As Boolean = False
  Public bMantieniSegnoDopoRicalcPrz As Boolean = False

  Public bTestQtaClavMan As Boolean = False

  Public bEvadiImpCompSeRigaOrdEvasa As Boolean
  Public dttDropShip_Evasione As DataTable

  Public bDS_StornoAutomAcc As Boolean = False

  Public bRiportaPesoColliOrdine As Boolean = False ' usato per riportare il peso in NPIENP dall'ordine

  Public dTollAvlava As Decimal = 0

  Public bCreaNotaDaImpCli As Boolean = False
  Public bAccontiFatturatiConImpegniOrdiniInEvasione As Boolean = False

  Public strCodArtCV As String = ""
  Public nFaseCV As Integer = 0
  Public nPosizione As Integer = 0

  Public bIgnoraFattureProforma As Boolean = False
  Public nIpcl_BloccaSalvataggio As Integer = 0
  Public strIpcl_PwdSbloccaSalvataggio As String = ""
  Public nIpcl_NoAvvisoCPQtaEvasaQtaAss As Integer = 0
  Public bZoomCommessPassaConto As Boolean = False

  Public bRifOrdiniDaAppalti As Boolean = False  'Indica se in generazione documento proveniente da Appalti 
  Public nDS_FiltroSelezioneAcconti As Integer = 0
  Public bSaltaContabilizzazione As Boolean = False
  Public bSaltaTestAnnoCompCertif As Boolean = False
  Public bNoSalvaDocTestDateComp As Boolean = False

  Public nIntraSpesePiedeNoServizi As Integer = 0
  ''' <summary>
  ''' Starts as a single space rather than an empty string, so a comparison with String.Empty finds
  ''' it non-empty.
  ''' </summary>
  Public strModelloDoc As String = " "
  Public strWhereDaTabellaACCONTI As String = ""
  Public bBloccaSalvataggioCommChiuse As Boolean = False
  Public bEvadiAutomAcconti As Boolean = False
  Public bMgaInviaSoloUltimaFase As Boolean = False
  Public strAnaditacDi2Dich As String = "N"
  Public dSogliaMaxContanti As Decimal = 0

  Public bNoMessaggioCambioDatiTestInEvasione As Boolean = False
  Public nAllinea_Doc_alla_Dichiarazione_2DichNoSforamento As Integer = 0
  Public strIDMessaggioMES As String = String.Empty
  Public bResInvioAMes As Boolean = False
  Public bSbDeleted As Boolean = False
  Public dtoArchiviazioneMes As DTOMGDOCU_ArchiviazioneMes

  Public bContabAutomCorrOSS As Boolean = False

  Public lForzaChiusuraIpPostChiusuraOpPadri As Integer = 0

  Public nIntra_EstraiAncheOmaggi As Integer = 0
  Public strIntra_CodiciIva As String = ""
  Public nIntra_UsaContoFatturazione As Integer = 0

  Public bDuplicaDocEmessoOrig As Boolean = False
  Public bDuplicaDocEmessoNew As Boolean = False
  Public nDuplicaContropartitaTestata As Integer = 0
  Public bCheckScarichiQtaZeroInSalv As Boolean = False
  Public dttRigheInAperturaTEMP As New DataTable

  Public nSetCommecaRigaProgetto As Integer = 0

  Public bRicalcolaPrezziImpiantistiConsuntivaz As Boolean = False
  Public strIvaSplit As String = ""

  Public bNoInserisciArtPromo As Boolean = False
  Public bNoTipoMag As Boolean = False

  Public dsDocOpen As New DataSet

  Public bDatiFiscaliCambiati As Boolean = False
  Public bQtaTcChanged As Boolean = False

  Public bForzaMag2RigheDaTipoBf As Boolean = False

  Public bNascondiColonneNonConfigurate As Boolean = False

  Public bNpsalconEditing As Boolean = False
  Public bInarflevasEditing As Boolean = False

  Public bOrdineCvisione As Boolean = False

  Public bPermettiSalvataggioContoFuoriFido As Boolean = False
  Public bSelSoloLottiApertiDaZoom As Boolean = False
  Public nSpediz_ControllaSpedChiusa As Integer = 0
  Public strSpediz_PwdControllaSpedChiusa As String = ""
  Public bDaBNKSCONS_NonMostrareMessaggi As Boolean = False
  Public bInsertInEvasioneAbiCabIC As Boolean = False
  Public nEvasione_RiportaDataPagamentoDiversa As Integer = 0

  Public bSoloFatturaRigheDichiarazione As Boolean = False
  Public bInApriDocumentoAggUnicaEvasioneSaldo As Boolean = False
  Public bGeneraAllole As Boolean = False
  Public bProponiAccessoriAutomatic As Boolean = False

  ''' <summary>
  ''' Private fields behind the read-only properties below. Moduli_P starts at a fixed non-zero
  ''' value and the other five start at zero, and Init changes none of them.
  ''' </summary>
  Dim Moduli_P As Integer = 1073741823
  Dim ModuliExt_P As Integer = 0
  Dim ModuliSup_P As Integer = 0
  Dim ModuliSupExt_P As Integer = 0
  Dim ModuliPtn_P As Integer = 0
  Dim ModuliPtnExt_P As Integer = 0
  ''' <summary>
  ''' Both builders are created with the instance, so callers can Append to them without a null
  ''' check. Appended text accumulates across calls on the same instance unless something clears it.
  ''' </summary>
  Public strScriviRigaOrdErr As New StringBuilder
  Public strScriviRigaOrd_ErroreSpedizioni As New StringBuilder

  ''' <summary>
  ''' Each of the six properties returns its private field unchanged, so outside code can read these
  ''' values but not assign them.
  ''' </summary>
  ReadOnly Property Moduli As Integer
    Get
      Return Moduli_P
    End Get
  End Property
  ReadOnly Property ModuliExt As Integer
    Get
      Return ModuliExt_P
    End Get
  End Property
  ReadOnly Property ModuliSup As Integer
    Get
      Return ModuliSup_P
    End Get
  End Property
  ReadOnly Property ModuliSupExt As Integer
    Get
      Return ModuliSupExt_P
    End Get
  End Property
  ReadOnly Property ModuliPtn As Integer
    Get
      Return ModuliPtn_P
    End Get
  End Property
  ReadOnly Property ModuliPtnExt As Integer
    Get
      Return ModuliPtnExt_P
    End Get
  End Property

  Public bDemoHasChanges As Boolean = False
  Public dsDemoShared As DataSet
  Public strDemoPrevCelValue As String = ""
  Public strCastPrevCelValue As String = ""
  Public dsCastShared As DataSet
  Public dsNewDocArt62 As DataSet = Nothing

  Public lDeteriorNumDoc As Integer = 0
  Public dDeteriorResiduoAbbuono As Decimal = 0

  Public oCleMdSend As CLE__BASN

  ''' <summary>
  ''' Returns True when setup completes and returns False only when the MES sub-component cannot be
  ''' created. Order matters here: the database version requirement and the program name are set
  ''' before the base Init runs, and the cast of ocldBase comes after it.
  ''' </summary>
  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object,
     ByVal strTabella As String, ByVal bFiller1 As Boolean, ByVal strFiller1 As String, ByVal strFiller2 As String) _
     As Boolean

    Dim strErr As String = String.Empty
    Dim oAppObj As Object = Nothing
    Dim dtbMbx_Boll As New DataTable

    MyBase.SetDbVersionNeeded(24, 71, 137)

    strProgName = "BNVEBOLL"

    'Rifatta la verifica del nome della dal poichè la valorizzazione dalla 
    'classe base avveniva troppo tardi e la MODULELIST era vuota.
    If Me.strNomeDal = "BD__BASE" Then Me.strNomeDal = "BDVEBOLL"

    ' The caller's bFiller1, strFiller1 and strFiller2 are not passed on; the base always receives
    ' False and two empty strings.
    MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, False,
                    "", "")

    ' DirectCast throws InvalidCastException if the base data object is not a CLDVEBOLL, so the
    ' data layer paired with this class must be of that type.
    oCldBoll = DirectCast(Me.ocldBase, CLDVEBOLL)
    oCldBoll.Init(oApp)

    ' Reset to False on every Init, whatever value it held before.
    BORDINI = False

    Me.VerificaUsoSettaCondCommerciali()

    ' The setting is read with "0" as its default and converted to Integer. Zero, or anything
    ' above 6, becomes 6: a missing setting gives 6 decimals, a value of 3 stays 3, and 9 is cut
    ' to 6.
    nArrotDecNColli = CLN__STD.NTSCInt((oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".",
                                                                   "ArrotondamentoDecimaliPerNumColli", "0", "", "0")))
    If nArrotDecNColli = 0 Or nArrotDecNColli > 6 Then
      nArrotDecNColli = 6
    End If
    ' ### Integrazione MESAGO Start
    bModMES = (MyBase.ModuliSupExtDittaDitt(strDittaCorrente) And 2) <> 0
    ' Bit 2 of the extended module mask turns on the MES path. With a mask of 6, 6 And 2 = 2, so
    ' bModMES is True; with a mask of 5, 5 And 2 = 0, so it is False.
    If bModMES Then
      ' Loads the BESBDOCU class from the BEMGDOCU library at run time. On failure Init returns
      ' False at once, so bModNES and bModuloNCT keep their earlier values.
      If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEMGDOCU", "BESBDOCU",
                                     oAppObj, strErr, False, "", "") Then Return False
      oCleSbDocu = DirectCast(oAppObj, CLESBDOCU)
      ' The sub-component receives the same application, script engine and oCleComm as this
      ' instance. The plant code is then copied so that both components work on the same plant.
      oCleSbDocu.Init(oApp, oScript, oCleComm, "", False, "", "")
      oCleSbDocu.dtoGestStab.nCodStab = Me.dtoGestStab.nCodStab
    End If
    ' ### Integrazione MESAGO End 
    bModNES = (MyBase.ModuliSup2DittaDitt(strDittaCorrente) And 2) <> 0

    ' bModNES, set just above, comes from bit 2 of a different module mask than the MES check.
    ' bModuloNCT comes from the cloud-module check called with an empty argument.
    Me.bModuloNCT = Me.VerificaAutorizzazioneModuloCloud("")
    ' Reached only when the MES component loaded successfully or was not needed.
    Return True
  End Function

End Class
