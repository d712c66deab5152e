''' <summary>
''' The entity of the point of sale (library BEREGSRE; screen FRMREGSRE and its dialogs of part 201):
''' the order ticket being rung up ("comanda": header dttEt = TESTA, lines dttEc = CORPO of the
''' DataSet it hands to the screen), the articles added to it with their prices and VAT, its totals,
''' its saving (TESTCOM/MOVCOM) and the document it becomes (TESTMAG/MOVMAG), the cash point, its
''' department, shop and cash register, the customer and his loyalty cards. It stands on CLERECORE
''' (373), the base of the retail entities; its data class is CLDREGSRE (BDREGSRE, 456).
''' </summary>
Public Class CLEREGSRE
    Inherits CLERECORE

    Public oCldGsre As CLDREGSRE

#Region " Colonne "
    Private Shared ReadOnly TESTA_S As String() = {"et_tipork", "et_serie", "et_scorpo", "et_flevas", "et_flfatt", "et_codrepc", "et_opnome", "et_andescr1", "et_andescr2", "et_ancodfis", "et_anprov", "et_ancitta", "et_ancap", "et_anindir", "et_orasco", "et_flstampato", "et_flacconto"}
    Private Shared ReadOnly TESTA_I As String() = {"et_numcom", "et_anno", "et_numdoc", "et_conto", "et_coddest", "et_codpaga", "et_codpaga2", "et_tipobf", "et_magaz", "et_listino", "et_commeca", "et_subcommeca", "et_codagen", "et_codagen2", "et_numsco", "et_codiva_1", "et_codiva_2", "et_codiva_3", "et_codiva_4", "et_codiva_5", "et_codiva_6", "et_codiva_7", "et_codiva_8", "et_tippaga_1", "et_tippaga_2", "et_tippaga_3", "et_tippaga_4", "et_tippaga_5", "et_tippaga_6", "et_tippaga_7", "et_tippaga_8", "et_pagato2valu"}
    Private Shared ReadOnly TESTA_D As String() = {"et_pagato", "et_orpromo", "et_pagato2", "et_pagato2v", "et_pagato2cambio", "et_resto", "et_totdoc", "et_abbuono", "et_imponib_1", "et_imposta_1", "et_imponib_2", "et_imposta_2", "et_imponib_3", "et_imposta_3", "et_imponib_4", "et_imposta_4", "et_imponib_5", "et_imposta_5", "et_imponib_6", "et_imposta_6", "et_imponib_7", "et_imposta_7", "et_imponib_8", "et_imposta_8", "et_impsca_1", "et_impsca_2", "et_impsca_3", "et_impsca_4", "et_impsca_5", "et_impsca_6", "et_impsca_7", "et_impsca_8"}
    Private Shared ReadOnly TESTA_T As String() = {"et_datcom", "et_datdoc", "et_dtcomiva", "et_datsco", "et_datpromo", "et_datsca_1", "et_datsca_2", "et_datsca_3", "et_datsca_4", "et_datsca_5", "et_datsca_6", "et_datsca_7", "et_datsca_8"}
    Private Shared ReadOnly TESTAXX_S As String() = {"xx_coddest", "xx_codpaga", "xx_codpaga2", "xx_commeca", "xx_pagato2valu"}
    Private Shared ReadOnly TESTAXX_I As String() = {}
    Private Shared ReadOnly TESTAXX_D As String() = {"xx_dapagare", "xx_totimpon", "xx_totiva", "xx_calcqtatot", "xx_calcresitot"}
    Private Shared ReadOnly TESTAXX_T As String() = {}
    Private Shared ReadOnly CORPO_S As String() = {"ec_codart", "ec_salcon", "ec_descr", "ec_desint", "ec_unmis", "ec_ump", "ec_umprz", "ec_note", "ec_matric", "ec_lotto", "ec_ubicaz", "ec_tiporiga", "ec_tctaglia", "ec_flprznet", "ec_flevas", "ec_stasino", "ec_ortipo", "ec_orserie", "ec_opnome", "ec_codrepc", "ec_codcfam", "ec_actipo", "ec_flkit", "ec_flstat", "ec_codnomc", "ec_flprzmod", "ec_flprov1mod", "ec_flprov2mod", "ec_nmatric", "ec_codrepr1", "ec_codrepr1out", "ec_flsc1mod", "ec_codrepr2", "ec_codrepr2out", "ec_flsc2mod", "ec_codrepr3", "ec_codrepr3out", "ec_flsc3mod", "ec_codrepr4", "ec_codrepr4out", "ec_flsc4mod", "ec_codrepr5", "ec_codrepr5out", "ec_flsc5mod", "ec_codrepr6", "ec_codrepr6out", "ec_flsc6mod"}
    Private Shared ReadOnly CORPO_I As String() = {"ec_riga", "ec_magaz", "ec_magaz2", "ec_fase", "ec_commeca", "ec_subcommeca", "ec_codiva", "ec_causale", "ec_causale2", "ec_tcindtagl", "ec_controp", "ec_codtpro", "ec_ornum", "ec_oranno", "ec_orriga", "ec_coddivi", "ec_codclie", "ec_codcena", "ec_ktriga", "ec_contocontr"}
    Private Shared ReadOnly CORPO_D As String() = {"ec_quant", "ec_prezzo", "ec_preziva", "ec_valore", "ec_prelist", "ec_scontv", "ec_scontp", "ec_provv", "ec_provv2", "ec_vprovv", "ec_vprovv2", "ec_perqta", "ec_colli", "ec_quaeva", "ec_qtap", "ec_przp", "ec_przpiva", "ec_coleva", "ec_valstat", "ec_misura1", "ec_misura2", "ec_misura3", "ec_massakg", "ec_massaum2", "ec_percvst", "ec_qtadisimp", "ec_valdisimp", "ec_coldisimp", "ec_proorig", "ec_scont1", "ec_scont2", "ec_scont3", "ec_scont4", "ec_scont5", "ec_scont6"}
    Private Shared ReadOnly CORPO_T As String() = {"ec_datini", "ec_datfin"}
    Private Shared ReadOnly CORPOXX_S As String() = {"xxo_art62", "xxo_causale", "xxo_causale2", "xxo_codcfam", "xxo_coddivi", "xxo_codiva", "xxo_codtpro", "xxo_commeca", "xxo_fase", "xxo_lottox", "xxo_magaz", "xxo_magaz2", "xxo_gift", "xxo_reso", "xxo_gescomm", "xxo_gesfasi", "xxo_geslotti", "xxo_gestmatr", "xxo_gesubic", "xxo_bnew", "xxo_listpromo", "xxo_controp", "xxo_codcena", "xxo_codclie"}
    Private Shared ReadOnly CORPOXX_I As String() = {"xxo_comanda"}
    Private Shared ReadOnly CORPOXX_D As String() = {"xxo_valoreiva", "xxo_prznet", "xxo_giftres", "xxo_giftresiva", "xxo_giftasaldo", "xxo_prezzo", "xxo_prezzoivato", "xxo_percricarico", "xxo_percmargine", "xxo_marginevalore", "xxo_aliq"}
    Private Shared ReadOnly CORPOXX_T As String() = {}
#End Region

#Region " Stato "
    ''' <summary>The order ticket handed to the screen: TESTA (dttEt) and CORPO (dttEc).</summary>
    Public dsGsre As DataSet
    Public dttEt As New DataTable("TESTA")
    Public dttEc As New DataTable("CORPO")
    ''' <summary>The head's extension (TESTAC, a row from the start): the receipt's number and printed flag (tm_numsco, tm_scostp), the ledger accounts' totals (tm_ccontr_N, tm_impcont_N).</summary>
    Public dttEtc As New DataTable
    Public dttClie As New DataTable
    Public dttPC As New DataTable
    Public dttReparto As New DataTable
    Public dttNegozio As New DataTable
    Public dttRegistratore As New DataTable
    Public dttConfPulsanti As DataTable = Nothing
    Public dttTessera As DataTable = Nothing
    Public dttPromo As New DataTable
    Public dttOmaggi As New DataTable
    Public dttPremi As New DataTable
    Public dttPaga1 As DataTable = Nothing
    Public dttPaga2 As DataTable = Nothing
    Public dttSchedaTraspTmp As New DataTable
    Public dttEtSchedaTrasp As New DataTable

    ''' <summary>What is being worked: C order ticket, D document, O customer order.</summary>
    Public strTipo As String = "C"
    Public strNomePc As String = ""
    Public strOperatore As String = ""
    Public strOmaggio As String = ""
    Public strElevaUtente As String = ""
    Public strComandiTestierino As String = ""
    Public strEAN128Barcode As String = ""
    Public strMarcatoreBarcodeComande As String = "*C"
    Public strTipoRkStampaScontrino As String = "BCTNZ"
    Public strTipiPagamentoRicaricaTessera As String = "C"
    Public strTestAperturaGiornoPrecedente As String = "N"
    Public strSuffisso00 As String() = {"00", "01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", _
                                        "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24"}
    Public lClienteGenerico As Integer = 0
    Public lTessera As Integer = 0
    Public lTesseraTmp As Integer = 0
    Public nHlbcTipoOperaz As Integer = 0

    Public bNew As Boolean = True
    Public bHasChanges As Boolean = False
    Public bReso As Boolean = False
    Public bDifetto As Boolean = False
    Public bQtaResoDifetto As Boolean = False
    Public bReqAuth As Boolean = False
    Public bNonValidare As Boolean = False
    Public bNoModifica As Boolean = False
    Public bDocNonModificabile As Boolean = False
    Public bNoAperturaCassa As Boolean = False
    Public bNoMsgTpbf As Boolean = False
    Public bNoCaricaPromo As Boolean = False
    Public bInApertura As Boolean = False
    Public bInCalcoloPromo As Boolean = False
    Public bInImportaOrdini As Boolean = False
    Public bInDettaglioArticolo As Boolean = False
    Public bInVenditaGiftCard As Boolean = False
    Public bInEvasioneDaFattFigurativa As Boolean = False
    Public bDaEdCodart As Boolean = False
    Public bLottoNew As Boolean = False
    Public bPCFittizio As Boolean = False
    Public bFatturaAcconto As Boolean = False
    Public bGenerazioneDocumentoAccontoAutomatica As Boolean = False
    Public bBlocchiAcconto As Boolean = False
    Public bBlocchiEvasioneImp As Boolean = False
    Public bBloccoDocumentoInChiusura As Boolean = False
    Public bModifCastScad As Boolean = False
    Public bCalcolaColli As Boolean = False
    Public bCalcolaPesoLordo As Boolean = False
    Public bCalcolaPesoNetto As Boolean = False
    Public bPaga1Riba As Boolean = False
    ' Modules of the company (set by the screen from ModuliDittaDitt & co.)
    Public bModGPE As Boolean = False
    Public bModOR As Boolean = False
    Public bModCI As Boolean = False
    Public bModCAE As Boolean = False
    Public bModTCO As Boolean = False
    Public bModCRM As Boolean = False
    Public bModRME As Boolean = False
    Public bModLEX As Boolean = False
    Public bModExtMGE As Boolean = False
    ' Options of the register (LeggiOpzioniRegistro, LeggePevePeac)
    Public bTastierinoComeRegistratore As Boolean = False
    Public bVisProgr As Boolean = False
    Public bVisTotQtaResi As Boolean = False
    Public bDopoArticoloNuovaRiga As Boolean = True
    Public bNoAutocompletaArticoSeNumerico As Boolean = False
    Public bBloccoTagliaSuBarcode As Boolean = False
    Public bBloccoVisPrezzi As Boolean = False
    Public bAcquisisciDaFile As Boolean = False
    Public bDefaultFlagRicericaTessera As Boolean = False
    Public bSoloPromoDestinazione As Boolean = False
    Public bNoStampantePredefinita As Boolean = False
    Public bSalvaCondizioniFinali As Boolean = False
#End Region

    ''' <summary>The quantities' display format: the decimals of the company's quantities (option BSREGSRE/OPZIONI/DecimaliQta, 2 by default).</summary>
    Public Overridable Function FormatQta() As String
        Dim nDec As Integer = NTSCInt(ocldBase.GetSettingBus("BSREGSRE", "OPZIONI", ".", "DecimaliQta", "2", " ", "2"))
        Return "#,##0" & If(nDec > 0, "." & New String("0"c, nDec), "")
    End Function

#Region " Init "
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, _
                                   ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDREGSRE"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        oCldGsre = CType(ocldBase, CLDREGSRE)
        CreaTabelle()
        Return True
    End Function

    ''' <summary>Shapes TESTA and CORPO (their columns and defaults) in a new dsGsre.</summary>
    Protected Overridable Sub CreaTabelle()
        dttEt = New DataTable("TESTA")
        AggiungiColonne(dttEt, TESTA_S, TESTA_I, TESTA_D, TESTA_T)
        AggiungiColonne(dttEt, TESTAXX_S, TESTAXX_I, TESTAXX_D, TESTAXX_T)
        dttEc = New DataTable("CORPO")
        AggiungiColonne(dttEc, CORPO_S, CORPO_I, CORPO_D, CORPO_T)
        AggiungiColonne(dttEc, CORPOXX_S, CORPOXX_I, CORPOXX_D, CORPOXX_T)
        dttEc.Columns("xxo_gift").DefaultValue = "N"
        dttEc.Columns("xxo_reso").DefaultValue = "N"
        dttEc.Columns("ec_tiporiga").DefaultValue = "N"
        AddHandler dttEc.ColumnChanging, AddressOf BeforeColUpdate_CORPO
        AddHandler dttEc.ColumnChanged, AddressOf AfterColUpdate_CORPO
        AddHandler dttEt.ColumnChanged, AddressOf AfterColUpdate_TESTA
        dttEtc = New DataTable("TESTAC")
        AggiungiColonne(dttEtc, {"tm_scostp"}, {"tm_numsco"}, {}, {})
        dttEtc.Columns("tm_scostp").DefaultValue = "N"
        For i As Integer = 1 To 20
            AggiungiColonne(dttEtc, {}, {"tm_ccontr_" & i}, {"tm_impcont_" & i}, {})
        Next
        dsGsre = New DataSet("GSRE")
        dsGsre.Tables.Add(dttEt)
        dsGsre.Tables.Add(dttEc)
        ' The return practice of the order (one row at most), in the shared DataSet as the totals screen binds it.
        dsShared = New DataSet("SHARED")
        Dim dttPr As DataTable = oCldGsre.StrutturaTabella("repratresi")
        dttPr.TableName = "REPRATRESI"
        dsShared.Tables.Add(dttPr)
        dttOmaggi = New DataTable("OMAGGI")
        AggiungiColonne(dttOmaggi, {"ec_codart", "ec_descr", "ec_unmis", "xx_codrepr"}, {}, {"ec_quant"}, {})
    End Sub

    Protected Shared Sub AggiungiColonne(ByVal dtt As DataTable, ByVal aStr As String(), ByVal aI As String(), ByVal aD As String(), ByVal aT As String())
        For Each c As String In aStr
            If Not dtt.Columns.Contains(c) Then dtt.Columns.Add(c, GetType(String)).DefaultValue = ""
        Next
        For Each c As String In aI
            If Not dtt.Columns.Contains(c) Then dtt.Columns.Add(c, GetType(Integer)).DefaultValue = 0
        Next
        For Each c As String In aD
            If Not dtt.Columns.Contains(c) Then dtt.Columns.Add(c, GetType(Decimal)).DefaultValue = 0D
        Next
        For Each c As String In aT
            If Not dtt.Columns.Contains(c) Then dtt.Columns.Add(c, GetType(Date))
        Next
    End Sub

    ''' <summary>The head's TESTAC row anew, with the receipt number of the head (et_numsco).</summary>
    Protected Sub NuovaTestac()
        dttEtc.Clear()
        Dim dr As DataRow = dttEtc.NewRow
        dr!tm_numsco = NTSCInt(dttEt.Rows(0)!et_numsco)
        dttEtc.Rows.Add(dr)
    End Sub

    ''' <summary>While an elevated user works the till (FRMRECAMU), his retail settings stand for the operator's.</summary>
    Public Overrides Function OperatorePers() As String
        If strElevaUtente.Trim <> "" Then Return strElevaUtente
        Return MyBase.OperatorePers()
    End Function

    ''' <summary>
    ''' The handlers the entity keeps on the common entity, taken off when the screen closes (as 132's): the till's
    ''' entity keeps none, so nothing to take off; the order stays as it is (the close may be cancelled).
    ''' </summary>
    Public Overridable Sub RemoveHandlerEntity()
    End Sub

    ''' <summary>Raises a message to the screen (its GestisciEventiEntity shows it).</summary>
    Protected Sub Messaggio(ByVal strMsg As String, Optional ByVal strTipo As String = "")
        ThrowRemoteEvent(New NTSEventArgs(strTipo, strMsg))
    End Sub

    Protected Function Errore(ByVal ex As Exception) As Boolean
        If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        Return False
    End Function
#End Region
End Class
