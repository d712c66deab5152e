Option Strict Off
Option Explicit On

''' <summary>
''' Members of the document entity reached only on side paths (checks of other modules, MES, contracts,
''' promotions, locks ...): plain bodies, a check passes (True), a lookup gives Nothing.
''' </summary>
Partial Public Class CLEMGDOCU
  Public Overridable Function Accconf_CheckBeforecolupdate(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function Accconf_CheckSalvaCancella(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function Accconf_CheckVis(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function AggDisimpegnoTc(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function AggiungiColonneUnbound(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function AggResAltriRkCorpo(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, ByRef p4 As Object, ByRef p5 As Object, ByRef p6 As Object, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing, Optional ByRef p10 As Object = Nothing, Optional ByRef p11 As Object = Nothing, Optional ByRef p12 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function AggSpeaccRiga(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function AlertSottoCosto(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function AlertSuperamentoSogliaDichint(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function ApriSaldiClavEx(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, ByRef p4 As Object, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing, Optional ByRef p10 As Object = Nothing, Optional ByRef p11 As Object = Nothing, Optional ByRef p12 As Object = Nothing, Optional ByRef p13 As Object = Nothing, Optional ByRef p14 As Object = Nothing, Optional ByRef p15 As Object = Nothing, Optional ByRef p16 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function ApriSaldiClavExRESO(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, ByRef p4 As Object, ByRef p5 As Object, ByRef p6 As Object, ByRef p7 As Object, ByRef p8 As Object, ByRef p9 As Object, ByRef p10 As Object, Optional ByRef p11 As Object = Nothing, Optional ByRef p12 As Object = Nothing, Optional ByRef p13 As Object = Nothing, Optional ByRef p14 As Object = Nothing, Optional ByRef p15 As Object = Nothing, Optional ByRef p16 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function ApriSaldiClavProd(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, ByRef p4 As Object, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing, Optional ByRef p10 As Object = Nothing, Optional ByRef p11 As Object = Nothing, Optional ByRef p12 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function CalcolaDataScadenza(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function CalcolaDateCompletenza_DeterminaNuoveDateDiRiga(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function CalcolaImportiDichint_GetSegno(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function calcolaPVRCheck(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function CalcolaScadenzeStandard(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function CalcolaSpeseTrasportoDaOrdiniCollegati(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function CambiaFormaDiPagamento(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function CaricaContrattiCliente(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function CaricaPromozioni(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function CheckAperturaSchetrasp(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function CheckCrm(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function CheckFidoInsol(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, ByRef p4 As Object, ByRef p5 As Object, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing, Optional ByRef p10 As Object = Nothing, Optional ByRef p11 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function CheckScaricoLavorazione(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function CheckScaricoLavorazioneRiga(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function CheckStabMaga(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function CheckValidità(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function ChiudiIpApertiSuOpChiusiCollegati(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function ChiudiNpAperteSuIpDaChiudere(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function ColoraCelle(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function ColoraGrigliaPromozioni(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function ControllaCastelletti(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, ByRef p4 As Object, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing, Optional ByRef p10 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function ControllaCoerenzaSerieTipoBFInDuplica(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function ConvImpValuta(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function CorpoCheckRiga(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function CorpoImpRecordSalva(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function CoveAggControp(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function CreaArticoliSuCodarfo(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function DescrBlocco(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function DeterminaValoreStatistico(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function DisabilitaMsgCambioNumDoc(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function DocumentLockAdd(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing, Optional ByRef p10 As Object = Nothing, Optional ByRef p11 As Object = Nothing, Optional ByRef p12 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function DocumentLockCheck(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing, Optional ByRef p10 As Object = Nothing, Optional ByRef p11 As Object = Nothing, Optional ByRef p12 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function DocumentLockRemove(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function FileApriCaricaPM(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function GAP_GetCorrispondenzaCampi_Evasione(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function GAP_GetCorrispondenzaCampi_Evasione_ProduzioneCollegata(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing, Optional ByRef p10 As Object = Nothing, Optional ByRef p11 As Object = Nothing, Optional ByRef p12 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function GAP_SetCorrispondenzaCampi_Evasione(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, ByRef p4 As Object, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing, Optional ByRef p10 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function GetArticoUnMis(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function GetNoteCfNuovoDocumento(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function GetTabcoveRow(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function GetTabmagaRow(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function ImpostaFormatQtaEsistCorpo(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function InitExt(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    ' The company's data (tabanaz) the save checks read.
    Dim dsAnaz As New DataSet
    oCldDocu.LeggiTabellaSemplice(strDittaCorrente, "tabanaz", dsAnaz)
    dttAnaz = dsAnaz.Tables("TABANAZ")
    CaricaTabelleCache()
    ' The sales and purchase settings a new document starts from (the document screen reads them no other way).
    Return LeggePevePeac()
  End Function

  Public Overridable Function InvioAMes(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, ByRef p4 As Object, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing, Optional ByRef p10 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function IsDocumentoOSS_IOSS(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function IsRowMesEnable(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function LeggiCommessaRiga(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function LeggiLottoRiga(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing, Optional ByRef p10 As Object = Nothing, Optional ByRef p11 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function PropostaUbicazione(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, ByRef p4 As Object, ByRef p5 As Object, ByRef p6 As Object, ByRef p7 As Object, ByRef p8 As Object, Optional ByRef p9 As Object = Nothing, Optional ByRef p10 As Object = Nothing, Optional ByRef p11 As Object = Nothing, Optional ByRef p12 As Object = Nothing, Optional ByRef p13 As Object = Nothing, Optional ByRef p14 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function RitornaCodIvaSpeseIncasso(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function ScorporaIVASuArticolo_OSS(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function ScriviMovCla(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function SerieOSS_IOSS_Valida(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function SettaCondCommerciali(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, ByRef p4 As Object, ByRef p5 As Object, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing, Optional ByRef p10 As Object = Nothing, Optional ByRef p11 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function SettaCondCommerciali_IstanziaNTSCondCommerciali(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function SettaDatiCreazione(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function SettaSaldoRigaScarichiELavorazioni(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function SistemaPMSalconDaQta(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function SistemaPMSalconDaQta_VarF(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function SommaSpeseTrasporto(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function SpeseIncSoloSuPrimaFatt(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function TestPreCancellaTestmag(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function TestPreSalva_CheckContropCADCImpCollegati(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function TestPreSalvaSTD(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function TestPreSalvaSTD_CheckEsistFinale(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Object
    Return True ' a check: it passes
  End Function

  Public Overridable Function TestPreSalvaTestmag_CheckContoVisione(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function TestPreSalvaTestmag_CheckFido(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function TestPreSalvaTestmag_CheckRigheTipoSpesaTS(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function TestWorkFlow(ByRef p1 As Object, ByRef p2 As Object, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function TipoNumaDaTipoRk(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function TrascodificaUbicazione(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, ByRef p4 As Object, ByRef p5 As Object, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing, Optional ByRef p10 As Object = Nothing, Optional ByRef p11 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function ValidaContratto(ByRef p1 As Object, ByRef p2 As Object, ByRef p3 As Object, ByRef p4 As Object, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing, Optional ByRef p8 As Object = Nothing, Optional ByRef p9 As Object = Nothing, Optional ByRef p10 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function ValorizzaProduzione(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function VariazioneScorporo(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function VariazioneScorporoDoc(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function VerificaAutorizzazioneModuloCloud(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Object
    Return Nothing
  End Function

  Public Overridable Function VerificaCodicePagamentoContanti(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function VerificaUsoSettaCondCommerciali(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    Return True
  End Function

  Public Overridable Function VisMsg(Optional ByRef p1 As Object = Nothing, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing) As Boolean
    Return True
  End Function
End Class
