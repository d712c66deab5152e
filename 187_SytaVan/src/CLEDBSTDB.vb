' Builds a costed breakdown for a range of articles and can write the resulting costs back to
' price lists. Elabora loads the selected articles into dsShared, then for each one runs Trattadb
' and, depending on the enabled flags, AggiornaListino and AggiornaCosti. TrattaMp3,
' TrattaSl3prima and TrattaFase3 each value one line and append it through
' oCldStdb.ScriviTabellaTTSTDB to a work table keyed by nIITTstdb, numbering rows with nProgr.
' They read dsShared.Tables("ARTICO").Rows(i), dQta and the current size fields, so they only give
' correct rows while Elabora's loop points i at the article being processed. Init must run first
' to bind oCldStdb, LeggiOpzioniRegitro loads the flags and decimal counts the valuations use, and
' ResetTblInstId supplies the work-table id that ApriDatasetGriglia and SommaDatasetGriglia later
' read back.
Option Strict Off
Option Explicit On

Imports System.Reflection

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__BASE

''' <summary>
''' Extends CLEDBTRDB and overrides its Init, LeggiOpzioniRegitro and the TrattaMp3, TrattaSl3prima,
''' TrattaSl3dopo and TrattaFase3 hooks. Most public fields are settings that the caller fills in
''' before Elabora runs; the loop then reads them unchanged for every article.
''' </summary>
Public Class CLEDBSTDB
    Inherits CLEDBTRDB
    '============================================================================
    ' Classe.:CLEDBSTDB
    ' Data .: 10/10/2014
    ' Note .: Classe Entity gestione Standard
    '============================================================================
    Private Moduli_P As Integer = 64
    ''' <summary>
    ''' Only Moduli_P has a non-zero start value. No code in this class assigns any of the six
    ''' backing fields, so the read-only Moduli* properties below return these initial values: 64
    ''' for Moduli and 0 for the rest.
    ''' </summary>
    Private ModuliExt_P As Integer = 0
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    ''' <summary>
    ''' Data-access object. Init binds it, and every database read and write in this class goes
    ''' through it, so any method called before Init fails on a null reference.
    ''' </summary>
    Public oCldStdb As CLDDBSTDB
    ''' <summary>
    ''' Shared dataset. Elabora fills its "ARTICO" table, and the Tratta* overrides and
    ''' ApriDatasetGriglia read that table again. LeggiListinoCostiStandard and CercaPrimaTaglia
    ''' also pass this same dataset to their loaders, so they load into the object that holds the
    ''' current article list.
    ''' </summary>
    Public dsShared As DataSet
    Public strWhereFiar As String = ""
    ''' <summary>
    ''' Public loop index of Elabora. TrattaMp3, TrattaSl3prima and TrattaFase3 use it to read
    ''' Rows(i) of the "ARTICO" table, so it must still point at the article being exploded when
    ''' they run. CalcolaQuatitaTaglie declares its own local i and leaves this field untouched.
    ''' </summary>
    Public i As Integer
    ''' <summary>
    ''' Instance id of the work table. A value of 0 means none has been obtained yet. ResetTblInstId
    ''' sets it on the first call and reuses it afterwards, and every ScriviTabellaTTSTDB,
    ''' AggiornaCosti, LeggiPrezzoDaTTSTDB and grid read uses it to target the same set of rows.
    ''' </summary>
    Public nIITTstdb As Integer = 0
    ''' <summary>
    ''' Like nConsid, nMaxlivelli and nTipoValorizzazioneMateriali, this value goes to Trattadb
    ''' unchanged for every article in Elabora.
    ''' </summary>
    Public nEsplos As Integer
    Public nConsid As Integer
    ''' <summary>
    ''' Selects Elabora's per-size mode. When it is set, each article is processed once for every
    ''' non-zero entry of dQuantTaglie instead of once with a single quantity.
    ''' </summary>
    Public bTc As Boolean
    ''' <summary>
    ''' Reference date for the price lookups in AggiornaCosti, AggiornaListino and TrattaMp3. It is
    ''' also the start date written by ScriviPrezzo.
    ''' </summary>
    Public dtDataValidita As Date
    ''' <summary>
    ''' Quantity of the article currently processed. Elabora sets it per article, or per size when
    ''' bTc is set. TrattaMp3, TrattaSl3prima and TrattaFase3 write it into each row, and the "PF"
    ''' price lookup in AggiornaListino uses it.
    ''' </summary>
    Public dQta As Decimal
    ''' <summary>
    ''' Chooses how TrattaMp3 prices a line. Values 0 to 9999 are used as the price-list number. The
    ''' values -1, -2 and -4 are the special cases handled in that method's Select. Any other value
    ''' skips every lookup and leaves the unit price at 0.
    ''' </summary>
    Public nTipoValorizzazioneMateriali As Integer
    ''' <summary>
    ''' Row counter for the work table. Elabora resets it to 0, and each Tratta* write increments it
    ''' first, so the rows of one run are numbered 1, 2, 3 and so on.
    ''' </summary>
    Public nProgr As Integer
    ''' <summary>
    ''' Loaded by LeggiOpzioniRegitro from the "MaxLiv" setting, with a default of 20, and passed to
    ''' Trattadb.
    ''' </summary>
    Public nMaxlivelli As Integer
    Public bVis2DecTotRiga As Boolean
    ''' <summary>
    ''' Raw "Vis2DecTotRiga" setting. The value 1 has its own meaning in LeggiOpzioniRegitro, while
    ''' bVis2DecTotRiga only records whether the setting is non-zero.
    ''' </summary>
    Public nVis2DecTotRiga As Integer
    Public strUsatablavopercosto As String
    Public bRilevaScontiConPrezziSpeciali As Boolean
    Public bCodPadresuDisegno As Boolean
    Public bNonMostrareFantasmiSenzaFigli As Boolean
    ''' <summary>
    ''' Number of decimals used to round every line value (dValore) in TrattaMp3 and TrattaFase3.
    ''' LeggiOpzioniRegitro derives it from nVis2DecTotRiga and the current currency.
    ''' </summary>
    Public nNumDecSuCostoTot As Integer
    Public bGestionePrezzi As Boolean
    Public bConsLottiNeiTempiSetup As Boolean
    ''' <summary>
    ''' Refines bConsLottiNeiTempiSetup. When it is set, TrattaFase3 scales the setup time only if
    ''' the minimum order quantity is at least the line quantity.
    ''' </summary>
    Public bConsLottiNeiTempiSetupCome As Boolean
    'nuovo ciclo tcp
    Public strCodartTaglie As String
    ''' <summary>
    ''' Quantities for sizes 0 to 23, so the array has 24 slots. In bTc mode, Elabora processes an
    ''' article once for each non-zero slot. CalcolaQuatitaTaglie returns the sum of all slots.
    ''' </summary>
    Public dQuantTaglie(23) As Decimal
    ''' <summary>
    ''' Descriptions matching dQuantTaglie slot by slot. Elabora copies the matching entry into
    ''' strDescrTagliaTCP when it processes that slot.
    ''' </summary>
    Public strDescrTaglie(23) As String
    ''' <summary>
    ''' Current size description and 1-based index. Elabora sets both before each Trattadb call, and
    ''' every Tratta* override writes both into its work-table row. Without a size they become " "
    ''' and 0.
    ''' </summary>
    Public strDescrTagliaTCP As String
    Public nIndiceTagliaTCP As Integer
    'per Aggiorna Costi
    Public bAgglist As Boolean
    Public nListAgglist As Integer
    ''' <summary>
    ''' Lower and upper quantity bounds that AggiornaListino passes to ScriviPrezzo for every price
    ''' it writes.
    ''' </summary>
    Public dDaQuant As Decimal
    Public dAQuant As Decimal
    Public bMateriali As Boolean
    Public nListMateriali As Integer
    Public nCodLavMateriali As Integer
    Public bLavInt As Boolean
    Public nListLavInt As Integer
    Public nCodLavLavInt As Integer
    Public bLavEst As Boolean
    Public nListLavEst As Integer
    Public nCodLavLavEst As Integer
    Public bIndInd As Boolean
    Public nListIndInd As Integer
    Public nCodLavIndInd As Integer
    Public bFissi As Boolean
    Public nListFissi As Integer
    Public nCodLavFissi As Integer
    ''' <summary>
    ''' Phase used by AggiornaListino, and written as the phase column of each work-table row.
    ''' Elabora takes its own nFase parameter, which hides this field inside Elabora, so the two can
    ''' differ.
    ''' </summary>
    Public nFase As Integer
    ''' <summary>
    ''' Controls whether TrattaMp3 uses the article's supplier (ar_forn) for the price lookup.
    ''' bListforn does the same for external phases in TrattaFase3, using tb_magconto.
    ''' </summary>
    Public bListfornmat As Boolean
    Public bListforn As Boolean
    ''' <summary>
    ''' Price list used for external phases in TrattaFase3. LeggiListinoCostiStandard returns the
    ''' list from the TABPEAC table through its own parameter and does not set this field.
    ''' </summary>
    Public nListcstd As Integer

    ''' <summary>
    ''' All six Moduli* properties only return their backing fields.
    ''' </summary>
    Public ReadOnly Property Moduli() As Integer
        '============================================================================
        ' Data.: 10/10/2014
        ' Note.: Valore modulo dll
        '============================================================================
        Get
            Moduli = Moduli_P
        End Get
    End Property

    Public ReadOnly Property ModuliExt() As Integer
        '============================================================================
        ' Data.: 10/10/2014
        ' Note.: Valore modulo exe
        '============================================================================
        Get
            ModuliExt = ModuliExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliSup() As Integer
        '============================================================================
        ' Data.: 10/10/2014
        ' Note.: Valore modulo modulo dll (solo custom)
        '============================================================================
        Get
            ModuliSup = ModuliSup_P
        End Get
    End Property

    Public ReadOnly Property ModuliSupExt() As Integer
        '============================================================================
        ' Data.: 10/10/2014
        ' Note.: Valore modulo exe (solo custom)
        '============================================================================
        Get
            ModuliSupExt = ModuliSupExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtn() As Integer
        '============================================================================
        ' Data.: 10/10/2014
        ' Note.: Valore modulo modulo dll (solo custom)
        '============================================================================
        Get
            ModuliPtn = ModuliPtn_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtnExt() As Integer
        '============================================================================
        ' Data.: 10/10/2014
        ' Note.: Valore modulo exe (solo custom)
        '============================================================================
        Get
            ModuliPtnExt = ModuliPtnExt_P
        End Get
    End Property

    Public Overloads Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        '============================================================================
        ' Data.: 10/10/2014
        ' Note.: Inizializza gli oggetti (Funzione Chiamata per mezzo di Remoting)
        '        Importanti Gli Effetti Collaterali
        '============================================================================
        strProgName = "BNDBSTDB"
        ' Swaps the default data-layer name for this class's own name before the base Init runs,
        ' so the base Init sees "BDDBSTDB". Any other name that was set beforehand is kept.
        If strNomeDal = "BD__BASE" Then
            strNomeDal = "BDDBSTDB"
        End If
        'Esergue la Init della classe Base
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

        'Istanzia Class di interscabio dati
        oCldStdb = ocldBase

        ' Initialises the data object with oApp, which is why this step must follow the base Init.
        oCldStdb.Init(oApp)

        Return True
    End Function

    ''' <summary>
    ''' Creates the commercial-conditions engine used for every price and discount lookup in this
    ''' class. Each caller gets a new instance, so lookups in different methods never share input or
    ''' output state.
    ''' </summary>
    Public Overridable Function IstanziaNTSCondCommerciali() As NTSCondCommerciali
        Dim ocl As Object
        Dim strError As String
        Dim oErr As Exception
        Dim args As NTSEventArgs

        Try

            strError = ""
            ocl = Nothing

            ' The instance is loaded by name from the "BEDBSTDB" library. If loading fails, the
            ' error text from strError is wrapped into the exception message.
            If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEDBSTDB", "BN__STD.NTSCondCommerciali", ocl, strError, False, "", "") Then
                Throw New NTSException(oApp.Tr(Me, 127791222114531250, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strError & "|"))
            End If

            Return CType(ocl, NTSCondCommerciali)

        Catch oErr
            ' Shared error pattern of this class. When GestErrorCallThrow is true, the error is
            ' rethrown as an NTSException. Otherwise it is reported through a remote event and
            ' execution continues after the Try. Here that reaches Return Nothing, so callers that
            ' then set properties on the result fail on a null reference.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(oErr, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(oErr, Me, "", oApp.InfoError, "", False)))
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Main processing loop. It loads the articles that match the filters, explodes each one with
    ''' Trattadb at quantity dQta, and then runs the enabled price-list and cost updates. It returns
    ''' False with a message when no article matches. After an error that is not rethrown, it ends
    ''' without an explicit Return, so the caller receives the Boolean default, False.
    ''' </summary>
    Public Overridable Function Elabora(ByVal strDaCodart As String _
                                        , ByVal strAcodart As String _
                                        , ByVal nFase As Integer _
                                        , ByVal nCodMaga As Integer _
                                        , ByVal nCommeca As Integer _
                                        , ByVal nCodclie As Integer _
                                        , ByVal nLotto As Integer _
                                        , ByVal dtDatacons As Date _
                                        , ByVal bEsclFittizzi As Boolean _
                                        , ByVal bEsclBuy As Boolean _
                                        , ByVal bCheckLottoStandard As Boolean _
                                        , ByVal dQuant As Decimal _
                                        , ByVal strWhereFiar As String _
                                        ) As Boolean
        Dim oRowArtico As DataRow

        Dim strCodartTrattadb As String
        Dim strCodFaseTrattaDb As String
        Dim strUmano As String
        Dim dQuantUmano As Decimal
        Dim dQuantpezzzi As Decimal
        Dim dQuanttempi As Decimal
        Dim dQc As Decimal
        Dim nCodlotto2 As Integer
        Dim nOpzDett As Integer
        Dim strDistinta As String
        Dim strOpzs As String
        Dim nNumitem As Integer
        Dim strCodartPadre As String
        Dim strTipopz As String
        Dim dValore As Decimal
        Dim dQuantorig As Decimal
        Dim nGiorni As Integer
        Dim strNote As String
        Dim strTipoOper As String
        Dim nBuy As Integer
        Dim strColore As String
        Dim strVariante As String
        Dim nTagliaNumero As Integer
        Dim nFaseFiglio As Integer
        Dim strNotexFase As String
        Dim nCodLavo As Integer
        Dim strFornitore As String
        Dim bTerzLav As Boolean
        Dim nDecimaliQuant As Integer
        Dim strTipo As String
        Dim strMagimp As String
        Dim nCodciclo As Integer
        Dim strDatacons As String
        Dim nOpzionali As Integer
        Dim nRiga As Integer
        Dim nLiv As Integer
        Dim strTipoval As String
        Dim bFasfit As Boolean
        Dim nListinoFase As Integer
        Dim nQuantpezzi As Integer
        Dim nFaseFigli As Integer
        Dim nQuantum As Integer
        Dim strChiaveRiga As String
        Dim strCoddbfant As String
        Dim nFasefant As Integer
        Dim strTipoval2_O As String
        Dim bOpz_TC As Boolean

        Try

            ' Resetting the counter here makes row numbers restart at 1 for each run.
            nProgr = 0

            ' This call fills dsShared.Tables("ARTICO"). The Tratta* overrides later read that
            ' table by index i, so its content must stay unchanged for the whole loop.
            If Not oCldStdb.LeggiArticoliDaElaborare(strDittaCorrente _
                                                    , "ARTICO" _
                                                    , dsShared _
                                                    , strDaCodart _
                                                    , strAcodart _
                                                    , nFase _
                                                    , bEsclFittizzi _
                                                    , bEsclBuy _
                                                    , strWhereFiar _
                                                    ) Then


                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128523168912287500, "Non è stato trovato alcun articolo da elaborare con i filtri impostati.")))
                Return False
            End If

            For i = 0 To dsShared.Tables("ARTICO").Rows.Count - 1

                oRowArtico = dsShared.Tables("ARTICO").Rows(i)

                ' Chooses the quantity to cost. With bCheckLottoStandard set, the article's
                ' ar_minord is used; otherwise the caller's dQuant is used. A result of 0 is
                ' replaced by 1. For example, with ar_minord 0 and the check enabled, dQta becomes
                ' 1.
                If bCheckLottoStandard Then
                    dQta = NTSCDec(oRowArtico("ar_minord"))
                Else
                    dQta = dQuant
                End If

                If dQta = 0 Then
                    dQta = 1
                End If


                ' Size mode: each non-zero slot is a separate explosion using that slot's
                ' quantity. If slot 3 holds 5, then dQta becomes 5, the description comes from
                ' strDescrTaglie(3), and the index becomes 4. dQta keeps the value of the last
                ' non-zero slot, and the listino and cost updates below use that value.
                If bTc Then
                    For nTagliaNumero = 0 To 23
                        If dQuantTaglie(nTagliaNumero) <> 0 Then

                            dQta = NTSCDec(dQuantTaglie(nTagliaNumero))
                            strDescrTagliaTCP = strDescrTaglie(nTagliaNumero)
                            nIndiceTagliaTCP = nTagliaNumero + 1

                            ' The phase passed on is computed the same way in every call. If
                            ' ar_gesfasi is "S", a non-zero nFase parameter wins; otherwise
                            ' ar_ultfase is used. For an article without "S" the phase is 0. For
                            ' example, with nFase 0 and ar_ultfase 30 the phase is 30; with nFase
                            ' 10 it is 10.
                            Call Trattadb(NTSCStr(oRowArtico("ar_codart")), NTSCStr(oRowArtico("ar_codart")), nCodMaga, nCodMaga, 0, 0, 0, dtDataValidita, nCommeca, nCodclie, _
                                           nLotto, dtDatacons, NTSCStr(oRowArtico("ar_unmis")), NTSCStr(IIf(NTSCStr(oRowArtico("ar_gesfasi")) = "S", oRowArtico("ar_unmis"), "")), dQta, dQta, 1, 1, 1, 0, nMaxlivelli, nEsplos, nConsid, nTipoValorizzazioneMateriali, NTSCStr(IIf(NTSCStr(oRowArtico("ar_gesfasi")) = "S", oRowArtico("ar_tipoopz"), "")), NTSCStr(IIf(NTSCStr(oRowArtico("ar_gesfasi")) = "S", oRowArtico("ar_tipoopz"), "")), False, 3, "", 0, "", 0, 0, 0, 0, "", "M", 0, 0, 0, NTSCDate("01/01/1900"), " ", " ", "N", 0, 0, NTSCDate("01/01/2099"), False, 0, False, (NTSCStr(oRowArtico("ar_gesfasi")) = "S"), NTSCInt(IIf(NTSCStr(oRowArtico("ar_gesfasi")) = "S", IIf(nFase <> 0, nFase, NTSCInt(oRowArtico("ar_ultfase"))), 0)), strDescrTagliaTCP, strDescrTagliaTCP, nIndiceTagliaTCP, nIndiceTagliaTCP, NTSCStr(oRowArtico("ar_codvar1")), NTSCStr(oRowArtico("ar_codvar1")))
                        End If
                    Next
                Else
                    ' Outside size mode, an article with a size table (ar_codtagl non-zero) is
                    ' exploded once. CercaPrimaTaglia supplies the description and index of that
                    ' table's first size.
                    If NTSCInt(oRowArtico("ar_codtagl")) <> 0 Then
                        Call CercaPrimaTaglia(NTSCInt(oRowArtico("ar_codtagl")), strDescrTagliaTCP, nIndiceTagliaTCP)
                        Call Trattadb(NTSCStr(oRowArtico("ar_codart")), NTSCStr(oRowArtico("ar_codart")), nCodMaga, nCodMaga, 0, 0, 0, dtDataValidita, nCommeca, nCodclie, _
                                           nLotto, dtDatacons, NTSCStr(oRowArtico("ar_unmis")), NTSCStr(IIf(NTSCStr(oRowArtico("ar_gesfasi")) = "S", oRowArtico("ar_unmis"), "")), dQta, dQta, 1, 1, 1, 0, nMaxlivelli, nEsplos, nConsid, nTipoValorizzazioneMateriali, NTSCStr(IIf(NTSCStr(oRowArtico("ar_gesfasi")) = "S", oRowArtico("ar_tipoopz"), "")), NTSCStr(IIf(NTSCStr(oRowArtico("ar_gesfasi")) = "S", oRowArtico("ar_tipoopz"), "")), False, 3, "", 0, "", 0, 0, 0, 0, "", "M", 0, 0, 0, NTSCDate("01/01/1900"), " ", " ", "N", 0, 0, NTSCDate("01/01/2099"), False, 0, False, (NTSCStr(oRowArtico("ar_gesfasi")) = "S"), NTSCInt(IIf(NTSCStr(oRowArtico("ar_gesfasi")) = "S", IIf(nFase <> 0, nFase, NTSCInt(oRowArtico("ar_ultfase"))), 0)), strDescrTagliaTCP, strDescrTagliaTCP, nIndiceTagliaTCP, nIndiceTagliaTCP, NTSCStr(oRowArtico("ar_codvar1")), NTSCStr(oRowArtico("ar_codvar1")))
                    Else
                        ' Articles without a size table reset the size fields to " " and 0. This
                        ' keeps values from the previous article out of the rows written for this
                        ' one.
                        strDescrTagliaTCP = " "
                        nIndiceTagliaTCP = 0
                        'Chiamo la Trattadb
                        Call Trattadb(NTSCStr(oRowArtico("ar_codart")), NTSCStr(oRowArtico("ar_codart")), nCodMaga, nCodMaga, 0, 0, 0, dtDataValidita, nCommeca, nCodclie, _
                                   nLotto, dtDatacons, NTSCStr(oRowArtico("ar_unmis")), NTSCStr(IIf(NTSCStr(oRowArtico("ar_gesfasi")) = "S", oRowArtico("ar_unmis"), "")), dQta, dQta, 1, 1, 1, 0, nMaxlivelli, nEsplos, nConsid, nTipoValorizzazioneMateriali, NTSCStr(IIf(NTSCStr(oRowArtico("ar_gesfasi")) = "S", oRowArtico("ar_tipoopz"), "")), NTSCStr(IIf(NTSCStr(oRowArtico("ar_gesfasi")) = "S", oRowArtico("ar_tipoopz"), "")), False, 3, "", 0, "", 0, 0, 0, 0, "", "M", 0, 0, 0, NTSCDate("01/01/1900"), " ", " ", "N", 0, 0, NTSCDate("01/01/2099"), False, 0, False, (NTSCStr(oRowArtico("ar_gesfasi")) = "S"), NTSCInt(IIf(NTSCStr(oRowArtico("ar_gesfasi")) = "S", IIf(nFase <> 0, nFase, NTSCInt(oRowArtico("ar_ultfase"))), 0)), " ", " ", 0, 0, "", "")
                    End If
                End If

                ' Each enabled flag runs its own AggiornaListino pass. The pass receives the total
                ' row count, and AggiornaListino asks for confirmation only when that count is 1.
                If bAgglist Then
                    Call AggiornaListino(oRowArtico, dQta, dsShared.Tables("ARTICO").Rows.Count, "PF")
                End If
                If bMateriali Then
                    Call AggiornaListino(oRowArtico, dQta, dsShared.Tables("ARTICO").Rows.Count, "MAT")
                End If
                If bLavInt Then
                    Call AggiornaListino(oRowArtico, dQta, dsShared.Tables("ARTICO").Rows.Count, "INT")
                End If
                If bLavEst Then
                    Call AggiornaListino(oRowArtico, dQta, dsShared.Tables("ARTICO").Rows.Count, "EST")
                End If

                ' AggiornaCosti always runs for every article, whatever flags are set. It uses the
                ' same phase rule as the Trattadb calls above.
                Call AggiornaCosti(NTSCStr(oRowArtico("ar_codart")), NTSCInt(IIf(NTSCStr(oRowArtico("ar_gesfasi")) = "S", IIf(nFase <> 0, nFase, NTSCInt(oRowArtico("ar_ultfase"))), 0)), dQta)

                oRowArtico = Nothing
            Next

            Return True

        Catch oErr As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(oErr, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(oErr, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' The lookup passes "N" where ValidaCodiceArticolo passes "S", and passes Nothing instead of a
    ''' table, so only the description comes back by reference.
    ''' </summary>
    Public Overridable Function ValidaCodiceLavorazione(ByVal strCodiceLavorazione As String, ByRef strDescrLavorazione As String) As Boolean
        '============================================================================
        ' Data.: 20/09/2011
        ' Note.: 
        '============================================================================
        Try

            Return oCldStdb.ValCodiceDb(strCodiceLavorazione, strDittaCorrente, "TABLAVO", "N", strDescrLavorazione, Nothing, "", "", "")

        Catch oErr As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(oErr, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(oErr, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Convenience overload. It passes a new DataTable to the three-argument overload and discards
    ''' the filled table.
    ''' </summary>
    Public Overridable Function ValidaCodiceArticolo(ByVal strCodiceArticolo As String, ByRef strDescrArticolo As String) As Boolean
        '============================================================================
        ' Data.: 20/09/2011
        ' Note.: 
        '============================================================================
        Try

            Return ValidaCodiceArticolo(strCodiceArticolo, strDescrArticolo, New DataTable)

        Catch oErr As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(oErr, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(oErr, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Validates an article code and returns its description and row. A custom function registered
    ''' for this method takes priority. In that case, the by-reference values are copied back from
    ''' alParameters at index 1 for the description and index 2 for the table, and the custom return
    ''' value is converted with CBool.
    ''' </summary>
    Public Overridable Function ValidaCodiceArticolo(ByVal strCodiceArticolo As String, ByRef strDescrArticolo As String, ByRef dttTableArticolo As DataTable) As Boolean
        '============================================================================
        ' Data.: 20/09/2011
        ' Note.: 
        '============================================================================
        Dim objReturn As Object
        Dim objArgs(2) As Object
        Dim alParameters As ArrayList
        Dim oerr As Exception

        Try

            objReturn = Nothing

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'Parametri per Invocazione Custom Procedure
            objArgs(0) = strCodiceArticolo
            objArgs(1) = strDescrArticolo 'sarà out
            objArgs(2) = dttTableArticolo 'sarà out

            alParameters = New ArrayList(objArgs)

            '############################################################
            '########### Invocazione Custom Function ###################
            '###########################################################
            If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod(), alParameters, objReturn) Then

                strDescrArticolo = NTSCStr(alParameters(1))
                dttTableArticolo = CType(alParameters(2), DataTable)

                Return CBool(objReturn)

            Else

                ' Without a custom function, the standard lookup on ARTICO fills dttTableArticolo
                ' directly through its by-reference parameter.
                Return oCldStdb.ValCodiceDb(strCodiceArticolo, strDittaCorrente, "ARTICO", "S", strDescrArticolo, dttTableArticolo, "", "", "")
            End If
            '############################################################
            '############################################################

        Catch oerr
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(oerr, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(oerr, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Looks up the code in the ANAGRA table. The description comes back by reference; no table is
    ''' requested.
    ''' </summary>
    Public Overridable Function ValidaCodiceCliente(ByVal strCodiceCliente As String, ByRef strDescrCliente As String) As Boolean
        '============================================================================
        ' Data.: 20/09/2011
        ' Note.: 
        '============================================================================
        Try

            Return oCldStdb.ValCodiceDb(strCodiceCliente, strDittaCorrente, "ANAGRA", "N", strDescrCliente, Nothing, "", "", "")

        Catch oErr As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(oErr, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(oErr, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as ValidaCodiceCliente, applied to the TABMAGA table.
    ''' </summary>
    Public Overridable Function ValidaCodiceMagazzino(ByVal strCodiceMagazzino As String, ByRef strDescrMagazzino As String) As Boolean
        '============================================================================
        ' Data.: 20/09/2011
        ' Note.: 
        '============================================================================
        Try
            Return oCldStdb.ValCodiceDb(strCodiceMagazzino, strDittaCorrente, "TABMAGA", "N", strDescrMagazzino, Nothing, "", "", "")

        Catch oErr As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(oErr, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(oErr, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Phase codes are checked in ARTFASI within the given article; strCodiceArticolo is passed as
    ''' the extra key. The description and table filled by the lookup are local and are discarded.
    ''' </summary>
    Public Overridable Function ValidaCodiceFase(ByVal strCodiceFase As String, ByVal strCodiceArticolo As String) As Boolean
        '============================================================================
        ' Data.: 20/09/2011
        ' Note.: 
        '============================================================================
        Dim strdescrizione As String = ""
        Dim oDataTable As New DataTable

        Try
            Return oCldStdb.ValCodiceDb(strCodiceFase, strDittaCorrente, "ARTFASI", "N", strdescrizione, oDataTable, strCodiceArticolo, "", "")

        Catch oErr As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(oErr, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(oErr, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Reads a "recent" value from the BSDBSTDB / RECENT section under the key strRecentDescr.
    ''' strRet starts as strDefault, so if the read raises an error that is not rethrown, the
    ''' default is still returned.
    ''' </summary>
    Public Overridable Function GetSettingBusRecent(ByVal strRecentDescr As String, ByVal strDefault As String) As String
        '============================================================================
        ' Data.: 20/09/2011
        ' Note.: 
        '============================================================================
        Dim strRet As String

        strRet = strDefault

        Try

            strRet = oCldStdb.GetSettingBus("BSDBSTDB", "RECENT", ".", _
                                                strRecentDescr, _
                                                strDefault, _
                                                " ", strDefault
                                            )

        Catch oErr As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(oErr, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(oErr, Me, "", oApp.InfoError, "", False)))
        End Try

        Return strRet
    End Function

    ''' <summary>
    ''' Counterpart of GetSettingBusRecent. It writes strValue to the same section and key, so a
    ''' later read returns it.
    ''' </summary>
    Public Overridable Sub SaveSettingBusRecent(ByVal strRecentDescr As String, ByVal strValue As String)
        '============================================================================
        ' Data.: 20/09/2011
        ' Note.: 
        '============================================================================
        Try
            oCldStdb.SaveSettingBus("BSDBSTDB", "RECENT", ".", strRecentDescr, _
                                    strValue, " ", "...", "...", "...")

        Catch oErr As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(oErr, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(oErr, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' The first call, while nIITTstdb is 0, obtains a new id for strNomeTabella. Later calls reset
    ''' the rows held under the existing id. Call it before Elabora so that the rows written by the
    ''' Tratta* overrides go to a known, empty instance.
    ''' </summary>
    Public Overridable Sub ResetTblInstId()
        Try
            If nIITTstdb <> 0 Then
                oCldStdb.ResetTblInstId(strNomeTabella, False, nIITTstdb)
            Else
                nIITTstdb = oCldStdb.GetTblInstId(strNomeTabella, False)
            End If

        Catch oErr As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(oErr, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(oErr, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Loads the TABPEAC table into dsShared and returns it through ds. nListino is set from
    ''' tb_listcstd of the first row only when that table has rows; otherwise the caller's value
    ''' stays as it was.
    ''' </summary>
    Public Overridable Function LeggiListinoCostiStandard(ByRef ds As DataSet, ByRef nListino As Integer) As Boolean
        '============================================================================
        ' Data.: 23/10/2013
        ' Note.: 
        '============================================================================
        Try
            ' This loader writes into dsShared, the same dataset that holds the "ARTICO" table of
            ' Elabora.
            If oCldStdb.LeggiTabellaSemplice(strDittaCorrente, "TABPEAC", dsShared) Then
                If Not dsShared Is Nothing Then
                    If Not dsShared.Tables("TABPEAC") Is Nothing Then
                        If dsShared.Tables("TABPEAC").Rows.Count > 0 Then
                            nListino = NTSCInt(dsShared.Tables("TABPEAC").Rows(0).Item("tb_listcstd"))
                        End If
                    End If
                End If
            End If

            ds = dsShared

            Return True

        Catch oErr As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(oErr, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(oErr, Me, "", oApp.InfoError, "", False)))
        End Try
        ' Reached only after an error that is not rethrown. Nothing converts to False for a
        ' Boolean result.
        Return Nothing

    End Function

    ''' <summary>
    ''' Loads this class's options after the base options. If the base read fails, it returns False
    ''' before any of these fields are set. Run it before Elabora, since nMaxlivelli,
    ''' nNumDecSuCostoTot and the flags below drive the valuations.
    ''' </summary>
    Public Overrides Function LeggiOpzioniRegitro() As Boolean
        '============================================================================
        ' Data.: 20/09/2011
        ' Note.: In fase di Migrazione ancora droppare i curcuiti di  Opzioni Registro
        '============================================================================
        '############################################################
        Try
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'RICHIAMA FUNZIONE STANDARO PER BUS PRINCIPALE (PER ORA ESTERNA ALLA CL)
            If Not MyBase.LeggiOpzioniRegitro Then Return False

            '############################################################
            '########### KEY BUS PRIVATO SETTORE 
            '###########################################################
            strUsatablavopercosto = oCldStdb.GetSettingBus("BSDBSTDB", "OPZIONI", ".", "Costi_lav_est_da_tab", "N", " ", "N")

            nVis2DecTotRiga = NTSCInt(oCldStdb.GetSettingBus("BSDBSTDB", "OPZIONI", ".", "Vis2DecTotRiga", "0", " ", "0"))
            bVis2DecTotRiga = nVis2DecTotRiga <> 0

            ' These settings default to "0" and are converted with CBool. "0" gives False, and any
            ' other numeric text gives True.
            bRilevaScontiConPrezziSpeciali = CBool(oCldStdb.GetSettingBus("BSDBSTDB", "OPZIONI", ".", "RilevaScontiConPrezziSpeciali", "0", " ", "0"))

            bCodPadresuDisegno = CBool(oCldStdb.GetSettingBus("BSDBSTDB", "OPZIONI", ".", "CodPadresuDisegno", "0", " ", "0"))

            nMaxlivelli = NTSCInt(oCldStdb.GetSettingBus("BSDBSTDB", "OPZIONI", ".", "MaxLiv", "20", " ", "20"))

            ' This flag is read from the general OPZIONI section, not from the BSDBSTDB section
            ' used by the other options.
            bGestionePrezzi = CBool(oCldStdb.GetSettingBus("OPZIONI", ".", ".", "AbilitaPrezzoUM", "0", " ", "0"))

            bConsLottiNeiTempiSetup = CBool(oCldStdb.GetSettingBus("BSDBSTDB", "OPZIONI", ".", "ConsLottiNeiTempiSetup", "0", " ", "0"))

            bConsLottiNeiTempiSetupCome = CBool(oCldStdb.GetSettingBus("BSDBSTDB", "OPZIONI", ".", "ConsLottiNeiTempiSetup_Come", "0", " ", "0"))

            bNonMostrareFantasmiSenzaFigli = CBool(oCldStdb.GetSettingBus("BSDBSTDB", "OPZIONI", ".", "NonMostrareFantasmiSenzaFigli", "0", " ", "0"))

            ' Decimals for line values. If nVis2DecTotRiga is 1, the price decimals of the
            ' application are used. Otherwise currency "LIT" gives 2 when bVis2DecTotRiga is set
            ' and 0 when it is not, and any other currency gives 4 and 2. For example, a setting
            ' of 2 with a currency other than "LIT" gives 4.
            If nVis2DecTotRiga = 1 Then
                nNumDecSuCostoTot = oApp.NDecPrzUn
            Else
                If oApp.ValutaCorrente = "LIT" Then
                    If bVis2DecTotRiga Then
                        nNumDecSuCostoTot = 2
                    Else
                        nNumDecSuCostoTot = 0
                    End If
                Else
                    If bVis2DecTotRiga Then
                        nNumDecSuCostoTot = 4
                    Else
                        nNumDecSuCostoTot = 2
                    End If
                End If
            End If

            Return True

        Catch oErr As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(oErr, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(oErr, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Tells the data layer whether rows exist under the current work-table id. It is meaningful
    ''' only after ResetTblInstId has set nIITTstdb.
    ''' </summary>
    Public Overridable Function CheckEsistenzaDati() As Boolean
        '============================================================================
        ' Data.: 01/10/2014
        ' Note.: 
        '============================================================================
        Try

            Return oCldStdb.CheckEsistenzaDati(strDittaCorrente, nIITTstdb)

        Catch oErr As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(oErr, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(oErr, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Adds up all 24 size quantities. For example, slots holding 2 and 3 with all others at 0 give
    ''' 5. After an error that is not rethrown, it returns the Decimal default, 0.
    ''' </summary>
    Public Overridable Function CalcolaQuatitaTaglie() As Decimal
        '============================================================================
        ' Data.: 01/10/2014
        ' Note.: 
        '============================================================================
        Dim dQuantTaglieTot As Decimal
        Dim i As Integer

        dQuantTaglieTot = 0

        Try
            For i = 0 To 23
                dQuantTaglieTot = dQuantTaglieTot + dQuantTaglie(i)
            Next

            Return dQuantTaglieTot

        Catch oErr As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(oErr, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(oErr, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Fills strDescrTaglia and nIndiceTaglia with the first size of table nCodTagl. Elabora passes
    ''' the shared size fields, so this call sets strDescrTagliaTCP and nIndiceTagliaTCP directly.
    ''' </summary>
    Public Overridable Function CercaPrimaTaglia(ByVal nCodTagl As Integer, ByRef strDescrTaglia As String, ByRef nIndiceTaglia As Integer) As Boolean
        '============================================================================
        ' Data.: 01/10/2014
        ' Note.: CUSTOM ARTICO
        '============================================================================

        Try

            Return oCldStdb.CercaPrimaTaglia(strDittaCorrente, _
                                             "tabtagl", _
                                             dsShared, _
                                             nCodTagl, _
                                             strDescrTaglia, _
                                             nIndiceTaglia _
                                            )

        Catch oErr As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(oErr, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(oErr, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Delegates the search to the data layer and returns strPrimoArticolo by reference.
    ''' </summary>
    Public Overridable Function CercaVariante(ByVal strCodroot As String, ByVal strQuale As String, ByRef strPrimoArticolo As String) As Boolean
        '============================================================================
        ' Data.: 01/10/2014
        ' Note.: CUSTOM ARTICO
        '============================================================================

        Try

            Return oCldStdb.CercaVariante(strDittaCorrente, _
                                          strCodroot, _
                                          strQuale, _
                                          strPrimoArticolo _
                                         )

        Catch oErr As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(oErr, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(oErr, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Writes the indirect ("IND") and fixed ("FIS") cost components of an article into the work
    ''' table. The first call, of type "SET" with value 0, runs before any lookup.
    ''' </summary>
    Public Overridable Sub AggiornaCosti(ByVal strCodart As String, ByVal nFase As Integer, ByVal dQuant As Decimal _
                                         )
        '============================================================================
        ' Data.: 01/10/2014
        ' Note.: CUSTOM ARTICO
        '============================================================================
        Dim dCosto As Decimal
        Dim oCleCondCommerciali As NTSCondCommerciali

        Try

            oCldStdb.AggiornaCosti(strDittaCorrente, _
                                   nIITTstdb, _
                                   strCodart, _
                                   "SET", _
                                   0)

            ' A new conditions object is created for each call. Its input is shared by both
            ' lookups below; only nCodlavo and nListino change between them.
            oCleCondCommerciali = IstanziaNTSCondCommerciali()
            oCleCondCommerciali.bCalcolaPrezzo = True

            With oCleCondCommerciali
                .Input.strDitta = strDittaCorrente
                .Input.strCodart = strCodart
                .Input.nFase = nFase
                .Input.strTipoval = "P"
                .Input.bConspromo = True
                .Input.dtDatdoc = dtDataValidita
                .Input.dQuant = dQuant

                If bIndInd Then
                    oCleCondCommerciali.Input.nCodlavo = nCodLavIndInd
                    oCleCondCommerciali.Input.nListino = nListIndInd

                    oCleComm.CercaCondCommerciali(oCleCondCommerciali)

                    dCosto = oCleCondCommerciali.OutputPrezzo.dPrezzo

                    ' Only non-zero results are written. A lookup that finds no price leaves the
                    ' component as the earlier "SET" call left it.
                    If dCosto <> 0 Then
                        oCldStdb.AggiornaCosti(strDittaCorrente, _
                                               nIITTstdb, _
                                               strCodart, _
                                               "IND", _
                                               dCosto)

                    End If

                    ' Clearing the output here stops the fixed-cost lookup below from seeing the
                    ' indirect-cost result in OutputPrezzo.
                    oCleCondCommerciali.SvuotaOutput()
                End If

                If bFissi Then
                    oCleCondCommerciali.Input.nCodlavo = nCodLavFissi
                    oCleCondCommerciali.Input.nListino = nListFissi

                    oCleComm.CercaCondCommerciali(oCleCondCommerciali)

                    dCosto = oCleCondCommerciali.OutputPrezzo.dPrezzo


                    If dCosto <> 0 Then
                        oCldStdb.AggiornaCosti(strDittaCorrente, _
                                               nIITTstdb, _
                                               strCodart, _
                                               "FIS", _
                                               dCosto)

                    End If

                End If

            End With


        Catch oErr As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(oErr, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(oErr, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Turns the costs accumulated in the work table into a price for one article and writes it to
    ''' a price list. strTipo selects the source total and the target list: "PF", "MAT", "INT" or
    ''' "EST". Nothing is written when the resulting cost is 0, when a variant article lacks the
    ''' code parts it needs, or when the user declines the confirmation.
    ''' </summary>
    Public Overridable Sub AggiornaListino(ByRef dtrArt As DataRow, _
                                           ByVal dQuant As Decimal, _
                                           ByVal nNumeroArticoli As Integer, _
                                           ByVal strTipo As String _
                                           )
        '============================================================================
        ' Data.: 01/10/2014
        ' Note.: 
        '============================================================================
        Dim nCodlavo As Integer
        Dim nFaseocc As Integer = nFase
        Dim dCostoPara As Decimal
        Dim dCosto As Decimal
        Dim dPrezzo As Decimal
        Dim dtbTemp As New DataTable
        Dim nLista As Integer
        Dim oCleCondCommerciali As NTSCondCommerciali
        Dim strcodiceArt As String
        Dim dQtaBase As Decimal
        Dim strVariante As String
        Dim oRow As DataRow
        Dim evnt As NTSEventArgs

        Try

            ' The phase follows the same rule as in Elabora, but uses the class field nFase rather
            ' than Elabora's parameter. Articles without "S" in ar_gesfasi get phase 0.
            If NTSCStr(dtrArt("ar_gesfasi")) = "S" Then
                nFaseocc = NTSCInt(IIf(nFase <> 0, nFase, NTSCInt(dtrArt("ar_ultfase"))))
            Else
                nFaseocc = 0
            End If

            oRow = dtrArt

            strcodiceArt = NTSCStr(oRow("ar_codart"))

            ' For variant articles, the price is written against a different code. With ar_prevar
            ' "N" it goes to the root code. With "1" it goes to the root code plus variant 1; for
            ' example, root "ABC" and variant "01" give "ABC01". If a required part is blank, the
            ' method exits without writing anything.
            If NTSCStr(oRow("ar_gesvar")) = "S" Then
                strVariante = NTSCStr(oRow("ar_prevar"))

                If strVariante = "N" Then
                    If NTSCStr(oRow("ar_codroot")) = "" Then
                        Exit Sub
                    Else
                        strcodiceArt = NTSCStr(oRow("ar_codroot"))
                    End If
                ElseIf strVariante = "1" Then
                    If NTSCStr(oRow("ar_codroot")) = "" Or NTSCStr(oRow("ar_codvar1")) = "" Then
                        Exit Sub
                    Else
                        strcodiceArt = NTSCStr(oRow("ar_codroot")) & NTSCStr(oRow("ar_codvar1"))
                    End If
                End If
            End If

            ' The per-quantity base scales the unit cost, so a price is expressed per ar_perqta
            ' units. A value of 0 counts as 1.
            dQtaBase = NTSCDec(oRow("ar_perqta"))
            If dQtaBase = 0 Then
                dQtaBase = 1
            End If

            ' The total for the given strTipo comes from the work table and is turned into a cost
            ' per base quantity. For example, a total of 200, dQuant 10 and ar_perqta 100 give 200
            ' / 10 × 100 = 2000, passed through ArrDbl with the decimals from TrattaNdecSuPrzUn.
            ' If the read fails, the cost starts at 0. For "EST" with dQuant 0, the cost is also
            ' 0.
            If Not oCldStdb.LeggiPrezzoDaTTSTDB(strDittaCorrente, nIITTstdb, NTSCStr(oRow("ar_codart")), strTipo, dtbTemp) Then
                dCostoPara = 0
            Else
                If strTipo = "EST" AndAlso dQuant = 0 Then
                    dCostoPara = 0
                Else
                    dCostoPara = ArrDbl((NTSCDec(dtbTemp.Rows(0).Item("tot")) / dQuant) * dQtaBase, _
                          oCldStdb.TrovaNdecSuPrzUn(0) _
                         )
                End If
            End If

            ' For "PF", the indirect and fixed prices of the article are added to the total from
            ' the work table. These lookups use the code adjusted for variants and the field dQta
            ' rather than the dQuant parameter.
            If strTipo = "PF" Then

                dCosto = 0
                dPrezzo = 0

                oCleCondCommerciali = IstanziaNTSCondCommerciali()
                oCleCondCommerciali.bCalcolaPrezzo = True

                With oCleCondCommerciali
                    .Input.strDitta = strDittaCorrente
                    .Input.strCodart = strcodiceArt
                    .Input.nFase = nFaseocc
                    .Input.strTipoval = "P"
                    .Input.bConspromo = True
                    .Input.dtDatdoc = dtDataValidita
                    .Input.dQuant = dQta

                    If bIndInd Then
                        oCleCondCommerciali.Input.nCodlavo = nCodLavIndInd
                        oCleCondCommerciali.Input.nListino = nListIndInd

                        oCleComm.CercaCondCommerciali(oCleCondCommerciali)

                        dCosto = oCleCondCommerciali.OutputPrezzo.dPrezzo

                        ' Clearing the output stops the fixed-price lookup from inheriting the
                        ' indirect-cost result.
                        oCleCondCommerciali.SvuotaOutput()
                    End If

                    If bFissi Then
                        oCleCondCommerciali.Input.nCodlavo = nCodLavFissi
                        oCleCondCommerciali.Input.nListino = nListFissi

                        oCleComm.CercaCondCommerciali(oCleCondCommerciali)

                        dPrezzo = oCleCondCommerciali.OutputPrezzo.dPrezzo
                    End If

                    dCostoPara = dCostoPara + dCosto + dPrezzo

                End With

            End If

            ' A cost of 0 is never written, so an article with nothing accumulated keeps its
            ' existing price.
            If dCostoPara = 0 Then
                Exit Sub
            End If

            ' Picks the target list and processing code for the type. "PF" always writes with code
            ' 0 to nListAgglist. Any other strTipo leaves both values at 0.
            Select Case strTipo
                Case "PF"
                    nLista = nListAgglist
                    nCodlavo = 0
                Case "MAT"
                    nLista = nListMateriali
                    nCodlavo = nCodLavMateriali
                Case "INT"
                    nCodlavo = nCodLavLavInt
                    nLista = nListLavInt
                Case "EST"
                    nCodlavo = nCodLavLavEst
                    nLista = nListLavEst
            End Select

            ' Confirmation is asked only when exactly one article is being processed, so batch
            ' runs write without asking. Any answer other than "YES" exits before ScriviPrezzo.
            If nNumeroArticoli = 1 Then
                If strTipo = "PF" Then
                    evnt = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128804806475964154, "Confermi aggiornamento costi articolo |" & UCase(strcodiceArt) & "|, listino |" & nListAgglist & "| a |" & oApp.ValutaCorrente & "| |" & dCostoPara & "|?"))
                    ThrowRemoteEvent(evnt)
                    If evnt.RetValue <> "YES" Then
                        Exit Sub
                    End If
                Else
                    evnt = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128804857888913704, "Conferma aggiornamento dell'articolo |" & UCase(strcodiceArt) & "|, listino |" & nLista & "|, codice lavorazione |" & nCodlavo & "|?"))
                    ThrowRemoteEvent(evnt)
                    If evnt.RetValue <> "YES" Then
                        Exit Sub
                    End If
                End If
            End If

            ' Writes dCostoPara to list nLista for the adjusted code and phase. dtDataValidita is
            ' passed in both date positions, dQtaBase is the per-quantity base, and
            ' dDaQuant/dAQuant are the quantity bounds.
            oCleComm.ScriviPrezzo(strDittaCorrente, _
                                  strcodiceArt, _
                                  nFaseocc, _
                                  nCodlavo, _
                                  " ", _
                                  nLista, _
                                  0, _
                                  0, _
                                  NTSCStr(oRow("ar_unmis")), _
                                  0, _
                                  dDaQuant, _
                                  dtDataValidita, _
                                  dCostoPara, _
                                  dtDataValidita, _
                                  dQtaBase, _
                                  dAQuant, _
                                  "", _
                                  "N", _
                                  True, _
                                  "", _
                                  0)

            oRow = Nothing

        Catch oErr As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(oErr, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(oErr, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub

    ''' <summary>
    ''' Short overload. It forwards everything to the full overload with an empty
    ''' strVarianteTagliaPadre.
    ''' </summary>
    Public Overrides Overloads Function TrattaMp3(ByVal strCodart As String, ByVal strCodpadre As String, ByVal nCodmaga As Integer, ByVal nUltmaga As Integer, ByVal nImpmag As Integer, ByVal strDatval As String, ByVal lCommeca As Integer, ByVal lCodclie As Integer, ByVal lLotto As Integer, ByVal strDatacons As String, ByVal strMdunmis As String, ByVal strUMP As String, ByVal dQuant As Decimal, ByVal dQuantump As Decimal, ByVal strProven As String, ByVal strSubc As String, ByVal strNote As String, ByVal nLiv As Integer, ByVal strDataordi As String, ByVal dValore As Decimal, ByVal nGiorni As Integer, ByVal dMovdisRiga As Decimal, ByVal nFaseFigli As Integer, ByVal strDescrTagliaPadre As String, ByVal nIndiceTagliaPadre As Integer, ByVal strColorePadre As String) As Boolean
        '============================================================================
        ' Data.: 01/10/2014
        ' Note.: 
        '============================================================================
        Try

            Return TrattaMp3(strCodart, _
                            strCodpadre, _
                            nCodmaga, _
                            nUltmaga, _
                            nImpmag, _
                            strDatval, _
                            lCommeca, _
                            lCodclie, _
                            lLotto, _
                            strDatacons, _
                            strMdunmis, _
                            strUMP, _
                            dQuant, _
                            dQuantump, _
                            strProven, _
                            strSubc, _
                            strNote, _
                            nLiv, _
                            strDataordi, _
                            dValore, _
                            nGiorni, _
                            dMovdisRiga, _
                            nFaseFigli, _
                            strDescrTagliaPadre, _
                            nIndiceTagliaPadre, _
                            strColorePadre, _
                            "")

        Catch oErr As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(oErr, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(oErr, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Values one line and appends it to the work table. It validates the article, handles "G"-type
    ''' articles and phantom codes, computes a supplier-aware unit price and a line value rounded to
    ''' nNumDecSuCostoTot, and writes the row under the next nProgr. It returns False if the article
    ''' is missing or the write fails. It returns True without writing a row for skipped lines.
    ''' </summary>
    Public Overrides Overloads Function TrattaMp3(ByVal strCodart As String, ByVal strCodpadre As String, ByVal nCodmaga As Integer, ByVal nUltmaga As Integer, ByVal nImpmag As Integer, ByVal strDatval As String, ByVal lCommeca As Integer, ByVal lCodclie As Integer, ByVal lLotto As Integer, ByVal strDatacons As String, ByVal strMdunmis As String, ByVal strUMP As String, ByVal dQuant As Decimal, ByVal dQuantump As Decimal, ByVal strProven As String, ByVal strSubc As String, ByVal strNote As String, ByVal nLiv As Integer, ByVal strDataordi As String, ByVal dValore As Decimal, ByVal nGiorni As Integer, ByVal dMovdisRiga As Decimal, ByVal nFaseFigli As Integer, ByVal strDescrTagliaPadre As String, ByVal nIndiceTagliaPadre As Integer, ByVal strColorePadre As String, ByVal strVarianteTagliaPadre As String) As Boolean
        '============================================================================
        ' Data.: 01/10/2014
        ' Note.: Metodo Overloaded per TCP (Descrizione Taglia e Indice Taglia Padre
        '============================================================================
        Dim dtbArt As New DataTable
        Dim strMagqta As String
        Dim strUnmis1 As String
        Dim strUnmis2 As String
        Dim oCleCondCommerciali As NTSCondCommerciali
        Dim strTipoval As String
        Dim nListino As Integer
        Dim nCodlavo As Integer
        Dim dPrelist As Decimal
        Dim dCosto As Decimal
        Dim nDaGiorni As Integer
        Dim nAGiorni As Integer
        Dim bCalcolaPrezzoCompleto As Boolean
        Dim nQuantfig As Decimal
        Dim strCambiaCodice As Boolean
        Dim strTipoval2_O As String = ""
        Dim strPrzNetout As String = ""
        Dim nFornitore As Integer
        Dim nSconto1 As Decimal
        Dim nSconto2 As Decimal
        Dim nSconto3 As Decimal
        Dim nSconto4 As Decimal
        Dim nSconto5 As Decimal
        Dim nSconto6 As Decimal
        Dim strCategStat As String
        Dim oRow As DataRow
        Dim bMaterialeRapportoFisso As Boolean
        Dim dtbAnagra As DataTable
        Dim bErr As Boolean
        Dim nTipoval As Integer
        Dim dDQta As Decimal
        Dim dPerQta As Decimal
        Dim strTipoMagaval As String
        Dim dPrelistump As Decimal


        Try

            Dim objReturn As Object
            Dim objArgs(26) As Object
            Dim alParameters As ArrayList

            objReturn = Nothing

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'Parametri per Invocazione Custom Procedure
            objArgs(0) = strCodart
            objArgs(1) = strCodpadre
            objArgs(2) = nCodmaga
            objArgs(3) = nUltmaga
            objArgs(4) = nImpmag
            objArgs(5) = strDatval
            objArgs(6) = lCommeca
            objArgs(7) = lCodclie
            objArgs(8) = lLotto
            objArgs(9) = strDatacons
            objArgs(10) = strMdunmis
            objArgs(11) = strUMP
            objArgs(12) = dQuant
            objArgs(13) = dQuantump
            objArgs(14) = strProven
            objArgs(15) = strSubc
            objArgs(16) = strNote
            objArgs(17) = nLiv
            objArgs(18) = strDataordi
            objArgs(19) = dValore
            objArgs(20) = nGiorni
            objArgs(21) = dMovdisRiga
            objArgs(22) = nFaseFigli
            objArgs(23) = strDescrTagliaPadre
            objArgs(24) = nIndiceTagliaPadre
            objArgs(25) = strColorePadre
            objArgs(26) = strVarianteTagliaPadre

            alParameters = New ArrayList(objArgs)

            '############################################################
            '########### Invocazione Custom Function ###################
            '###########################################################
            If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod(), alParameters, objReturn) Then
                'MANCA LA GESTIONE PARAMETRI OUT 
                'IMPOSSIBILE PREVEDERE SE OBJRETURN VALORIZZATO (FALSE) 

                Return CBool(objReturn)
            End If
            '############################################################
            '############################################################

            'Controllo che esista l'articolo passato
            If Not oCldStdb.ValCodiceDb(strCodart, strDittaCorrente, "ARTICO", "S", "", dtbArt, "", "", "") Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128788202879843750, " Articolo |" & strCodart & "| Inesistente!!! ")))
                Return False
            End If

            '############################################################
            '########### TRATTAMENTO SPECIFICO ARTICOLO A TC
            '###########################################################
            If NTSCStr(dtbArt.Rows(0).Item("ar_tipoopz")) = "G" Then
                'Componente A TC
                If strColorePadre <> "" Then

                    'Se esiste un articolo codificato a TC
                    If oCldStdb.GetArticoTC(strDittaCorrente, strCodart, strColorePadre, strVarianteTagliaPadre) Then

                        If Not oCldStdb.ValCodiceDb(strCodart, strDittaCorrente, "ARTICO", "S", "", dtbArt, "", "", "") Then

                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128788208082187500, " Articolo |" & strCodart & "| Inesistente!!! ")))
                            Return False
                        End If
                        'Altrimenti Codice articolo servirà per i prezzi ma i campi di riga verranno scaricati a vuoto
                    End If

                Else
                    Return True

                End If
            End If
            '############################################################
            '############################################################

            'NON E' IL CODICE DB PER CU MI PORTERà OK
            If bNonMostrareFantasmiSenzaFigli And RTrim(strCodart) = RTrim(NTSCStr(dtbArt.Rows(0).Item("ar_coddb"))) Then

                'NEL CASO CHIEDI SE è UN FANTASMA
                If oCldStdb.IsCoddbFantasma(strDittaCorrente, strCodart) Then

                    Return True

                End If

            End If

            If NTSCStr(dtbArt.Rows(0).Item("ar_gesfasi")) = "S" Then
                strMagqta = "S"
            Else
                strMagqta = "N"
            End If

            ' Lead time in days is a fixed part plus a part per quantity. For example, ar_rrfence
            ' 2 and ar_fcorrlt 0.5 with dQuantump 10 give 7, so nAGiorni is -7 and the order date
            ' falls 7 days before delivery. Results of 32000 or more become -9999.
            dDQta = ArrDbl(NTSCDec(dtbArt.Rows(0).Item("ar_rrfence")) + (NTSCDec(dtbArt.Rows(0).Item("ar_fcorrlt")) * dQuantump), 0)

            If dDQta < 32000 Then
                nAGiorni = NTSCInt(dDQta * -1)
            Else
                nAGiorni = -9999
            End If

            dPerQta = NTSCDec(dtbArt.Rows(0).Item("ar_perqta"))

            If bListfornmat Then
                nFornitore = NTSCInt(dtbArt.Rows(0).Item("ar_forn"))
            Else
                nFornitore = 0
            End If
            strDataordi = NTSCStr(oCleComm.DateAddEx(strDittaCorrente, "d", NTSCDec(nAGiorni), NTSCDate(strDatacons), -1, 0))

            nGiorni = nAGiorni

            Dim dtbArtMaga As New DataTable

            If Not oCldStdb.ValCodiceDb(NTSCStr(IIf(nUltmaga > 0, nUltmaga, nCodmaga)), strDittaCorrente, "TABMAGA", "N", "", dtbArtMaga, "", "", "") Then
                strTipoMagaval = " "
            Else
                strTipoMagaval = NTSCStr(dtbArtMaga.Rows(0).Item("tb_flclavo"))
            End If

            bCalcolaPrezzoCompleto = False

            oCleCondCommerciali = IstanziaNTSCondCommerciali()
            oCleCondCommerciali.bCalcolaPrezzo = True

            With oCleCondCommerciali

                .Input.strDitta = strDittaCorrente
                .Input.strCodart = strCodart
                .Input.lConto = nFornitore
                .Input.nFase = nFaseFigli
                .Input.nListino = nTipoValorizzazioneMateriali
                .Input.strTipoval = "P"
                .Input.bConspromo = True
                .Input.dtDatdoc = dtDataValidita
                .Input.dQuant = dQuantump

                ' The lookup input is set up once. The case chosen by nTipoValorizzazioneMateriali
                ' decides which list is queried and how the unit price is obtained.
                Select Case nTipoValorizzazioneMateriali
                    Case 0 To 9999
                        dPrelist = 0

                        ' And binds tighter than Or, so this reads: bGestionePrezzi and either
                        ' ("C" with the unit equal to ar_confez2) or ("S" with the unit equal to
                        ' ar_unmis2). Only then is the price looked up in the line's own unit and
                        ' quantity.
                        If bGestionePrezzi _
                            And (NTSCStr(dtbArt.Rows(0).Item("ar_umpdapra")) = "C" And strMdunmis = NTSCStr(dtbArt.Rows(0).Item("ar_confez2")) _
                                Or NTSCStr(dtbArt.Rows(0).Item("ar_umpdapra")) = "S" And strMdunmis = NTSCStr(dtbArt.Rows(0).Item("ar_unmis2"))) Then

                            .Input.strUnmis = strMdunmis
                            .Input.dQuant = dQuant

                            oCleComm.CercaCondCommerciali(oCleCondCommerciali)

                            dPrelist = .OutputPrezzo.dPrezzo
                            strPrzNetout = .OutputPrezzo.strPrzNet  'passato in un component
                            strTipoval2_O = .OutputPrezzo.strTipoval

                            'se lo sconto sull'acquisto non è assoluto devo considerare lo stesso prezzo della valutazione del semilavorato...
                            If strTipoval2_O <> "S" And nTipoValorizzazioneMateriali = 0 Then
                                .SvuotaOutput()

                                .Input.strUnmis = " "
                                .Input.dQuant = dQuantump

                                oCleComm.CercaCondCommerciali(oCleCondCommerciali)

                                dPrelist = .OutputPrezzo.dPrezzo
                                strPrzNetout = .OutputPrezzo.strPrzNet  'passato in un component
                                strTipoval2_O = .OutputPrezzo.strTipoval

                            Else
                                'C'è uno sconto assoluto
                                bCalcolaPrezzoCompleto = True
                            End If

                        Else

                            oCleComm.CercaCondCommerciali(oCleCondCommerciali)

                            dPrelist = .OutputPrezzo.dPrezzo
                            strPrzNetout = .OutputPrezzo.strPrzNet  'passato in un component
                            strTipoval2_O = .OutputPrezzo.strTipoval
                        End If

                        dPrelistump = dPrelist

                    ' With -1 there is no lookup and the unit price is 0. With -2 the lookup is
                    ' forced to list -2. With -4 it is forced to list -1.
                    Case -1
                        dPrelistump = 0
                    Case -2
                        .Input.nListino = -2

                        oCleComm.CercaCondCommerciali(oCleCondCommerciali)

                        dCosto = .OutputPrezzo.dPrezzo
                        strPrzNetout = .OutputPrezzo.strPrzNet  'passato in un component
                        strTipoval2_O = .OutputPrezzo.strTipoval

                        dPrelistump = dCosto

                    Case -4
                        .Input.nListino = -1

                        oCleComm.CercaCondCommerciali(oCleCondCommerciali)

                        dPrelist = .OutputPrezzo.dPrezzo
                        strPrzNetout = .OutputPrezzo.strPrzNet  'passato in un component
                        strTipoval2_O = .OutputPrezzo.strTipoval

                        dPrelistump = dPrelist
                End Select


                ' In warehouses of type "C" or "X", an article whose ar_gesfasi is not "S" gets a
                ' unit price of 0. The line value computed below is then 0 as well.
                If (strTipoMagaval = "C" Or strTipoMagaval = "X") And Not strMagqta = "S" Then
                    dPrelistump = 0
                End If


                ' For a special price of type "S", when this option is on, the price is not net
                ' and there is a supplier, the supplier's discounts are looked up and applied in a
                ' chain. For example, quantity 2, price 100, per-quantity 1 and discounts of 10
                ' and 5 give 200 × 0.90 × 0.95 = 171.
                If strTipoval2_O = "S" And bRilevaScontiConPrezziSpeciali And nFornitore > 0 And strPrzNetout.ToUpper <> "S" Then

                    dtbAnagra = New DataTable
                    bErr = oCldStdb.ValCodiceDb(NTSCStr(nFornitore), strDittaCorrente, "ANAGRA", "N", "", dtbAnagra, "", "", "")


                    ' The second lookup computes only discounts, using the supplier's list and
                    ' discount class together with the article's discount class. The earlier price
                    ' output is cleared first.
                    .SvuotaOutput()

                    .bCalcolaPrezzo = False
                    .bCalcolaSconti = True
                    ' This reads row 0 of dtbAnagra, so it assumes the supplier lookup returned a
                    ' row.
                    .Input.nListino = NTSCInt(dtbAnagra.Rows(0).Item("an_listino"))
                    .Input.nClscan = NTSCInt(dtbArt.Rows(0).Item("ar_clascon"))
                    .Input.nClscar = NTSCInt(dtbAnagra.Rows(0).Item("an_clascon"))

                    oCleComm.CercaCondCommerciali(oCleCondCommerciali)

                    nSconto1 = .OutputSconti.dSconto1
                    nSconto2 = .OutputSconti.dSconto2
                    nSconto3 = .OutputSconti.dSconto3
                    nSconto4 = .OutputSconti.dSconto4
                    nSconto5 = .OutputSconti.dSconto5
                    nSconto6 = .OutputSconti.dSconto6

                    If bCalcolaPrezzoCompleto Then
                        dValore = ArrDbl((((((((((((((dQuant * dPrelistump) / dPerQta) * (100 - nSconto1)) / 100) * (100 - nSconto2)) / 100) * (100 - nSconto3)) / 100) * (100 - nSconto4)) / 100) * (100 - nSconto5)) / 100) * (100 - nSconto6)) / 100, nNumDecSuCostoTot)
                    Else
                        dValore = ArrDbl((((((((((((((dQuantump * dPrelistump) / dPerQta) * (100 - nSconto1)) / 100) * (100 - nSconto2)) / 100) * (100 - nSconto3)) / 100) * (100 - nSconto4)) / 100) * (100 - nSconto5)) / 100) * (100 - nSconto6)) / 100, nNumDecSuCostoTot)
                    End If

                    ' The stored unit price gets the same discount chain as the value, so price
                    ' and value stay consistent. With the numbers above, 100 becomes 85.5.
                    dPrelistump = (((((((((((dPrelistump * (100 - nSconto1)) / 100) * (100 - nSconto2)) / 100) * (100 - nSconto3)) / 100) * (100 - nSconto4)) / 100) * (100 - nSconto5)) / 100) * (100 - nSconto6)) / 100
                Else
                    If bCalcolaPrezzoCompleto Then
                        dValore = ArrDbl(dQuant * dPrelistump / dPerQta, nNumDecSuCostoTot)
                    Else
                        dValore = ArrDbl(dQuantump * dPrelistump / dPerQta, nNumDecSuCostoTot)
                    End If
                End If

                ' The unit price is expressed per single unit. When ar_perqta is greater than 1 it
                ' is rounded to 4 decimals, otherwise to the price decimals. For example, 85.5
                ' with per-quantity 10 gives 8.55.
                If dPerQta > 1 Then
                    dPrelistump = ArrDbl(dPrelistump / dPerQta, 4)
                Else
                    dPrelistump = ArrDbl(dPrelistump / dPerQta, oCldStdb.TrovaNdecSuPrzUn(0))
                End If

            End With


            ' The counter is incremented right before the write, so a line skipped earlier leaves
            ' no gap in the numbering.
            nProgr = nProgr + 1

            ' Each row records the root article of the current loop (Rows(i)), its quantity dQta,
            ' and the current size fields, together with this line's own code, quantities, unit
            ' price and value.
            If Not oCldStdb.ScriviTabellaTTSTDB(strDittaCorrente _
                                                , nIITTstdb _
                                                , nProgr _
                                                , NTSCStr(dsShared.Tables("ARTICO").Rows(i).Item("ar_codart")) _
                                                , dQta _
                                                , 0 _
                                                , dMovdisRiga _
                                                , nLiv _
                                                , strCodart _
                                                , strMdunmis _
                                                , dQuant _
                                                , strUMP _
                                                , dQuantump _
                                                , nCodmaga _
                                                , nUltmaga _
                                                , strDatacons _
                                                , strNote _
                                                , 0 _
                                                , nFaseFigli _
                                                , 0 _
                                                , "N" _
                                                , dPrelistump _
                                                , 0 _
                                                , bCodPadresuDisegno _
                                                , strCodpadre, _
                                                 0 _
                                                , 0 _
                                                , 0 _
                                                , 0 _
                                                , dPrelistump _
                                                , dValore _
                                                , nFase _
                                                , NTSCInt(dsShared.Tables("ARTICO").Rows(i).Item("ar_ultfase")) _
                                                , strCodpadre _
                                                , strDescrTagliaPadre _
                                                , nIndiceTagliaPadre _
                                                , NTSCInt(dsShared.Tables("ARTICO").Rows(i).Item("ar_codtagl")), strDescrTagliaTCP, nIndiceTagliaTCP _
                                               ) Then
                Return False
            End If


            Return True

        Catch oErr As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(oErr, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(oErr, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Short overload. It forwards everything to the full overload with an empty
    ''' strVarianteTagliaPadre.
    ''' </summary>
    Public Overrides Overloads Function TrattaSl3prima(ByVal strCodart As String, ByVal strCodpadre As String, ByVal nCodmaga As Integer, ByVal nUltmaga As Integer, ByVal nMagimp As Integer, ByVal strDatval As String, ByVal lCommeca As Integer, ByVal lCodclie As Integer, ByVal lLotto As Integer, ByVal strDatacons As String, ByVal strMdunmis As String, ByVal strUNP As String, ByVal dQuant As Decimal, ByVal dQuantump As Decimal, ByVal strProven As String, ByVal strSubc As String, ByVal nLiv As Integer, ByVal strDataordi As String, ByVal dValore As Decimal, ByVal nGiorni As Integer, ByVal strNote As String, ByVal dRiga As Decimal, ByVal nFaseFigli As Integer, ByVal strDescrTagliaPadre As String, ByVal nIndiceTagliaPadre As Integer, ByVal strColorePadre As String) As Boolean
        '============================================================================
        ' Data.: 01/10/2014
        ' Note.:
        '============================================================================
        Try

            Return TrattaSl3prima(strCodart, _
                                  strCodpadre, _
                                  nCodmaga, _
                                  nUltmaga, _
                                  nMagimp, _
                                  strDatval, _
                                  lCommeca, _
                                  lCodclie, _
                                  lLotto, _
                                  strDatacons, _
                                  strMdunmis, _
                                  strUNP, _
                                  dQuant, _
                                  dQuantump, _
                                  strProven, _
                                  strSubc, _
                                  nLiv, _
                                  strDataordi, _
                                  dValore, _
                                  nGiorni, _
                                  strNote, _
                                  dRiga, _
                                  nFaseFigli, _
                                  strDescrTagliaPadre, _
                                  nIndiceTagliaPadre, _
                                  strColorePadre, _
                                  "")

        Catch oErr As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(oErr, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(oErr, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Writes one line with unit price and value both 0. It uses the same validation and "G"-type
    ''' code substitution as TrattaMp3, and takes the next nProgr. It returns True without a row
    ''' when a "G"-type line fails the second lookup.
    ''' </summary>
    Public Overrides Overloads Function TrattaSl3prima(ByVal strCodart As String, ByVal strCodpadre As String, ByVal nCodmaga As Integer, ByVal nUltmaga As Integer, ByVal nMagimp As Integer, ByVal strDatval As String, ByVal lCommeca As Integer, ByVal lCodclie As Integer, ByVal lLotto As Integer, ByVal strDatacons As String, ByVal strMdunmis As String, ByVal strUNP As String, ByVal dQuant As Decimal, ByVal dQuantump As Decimal, ByVal strProven As String, ByVal strSubc As String, ByVal nLiv As Integer, ByVal strDataordi As String, ByVal dValore As Decimal, ByVal nGiorni As Integer, ByVal strNote As String, ByVal dRiga As Decimal, ByVal nFaseFigli As Integer, ByVal strDescrTagliaPadre As String, ByVal nIndiceTagliaPadre As Integer, ByVal strColorePadre As String, ByVal strVarianteTagliaPadre As String) As Boolean
        '============================================================================
        ' Data.: 01/10/2014
        ' Note.:
        '============================================================================
        Dim dtbArt As New DataTable
        Dim dPrelist As Decimal


        Try

            Dim objReturn As Object
            Dim objArgs(26) As Object
            Dim alParameters As ArrayList

            objReturn = Nothing

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'Parametri per Invocazione Custom Procedure
            objArgs(0) = strCodart
            objArgs(1) = strCodpadre
            objArgs(2) = nCodmaga
            objArgs(3) = nUltmaga
            objArgs(4) = nMagimp
            objArgs(5) = strDatval
            objArgs(6) = lCommeca
            objArgs(7) = lCodclie
            objArgs(8) = lLotto
            objArgs(9) = strDatacons
            objArgs(10) = strMdunmis
            objArgs(11) = strUNP
            objArgs(12) = dQuant
            objArgs(13) = dQuantump
            objArgs(14) = strProven
            objArgs(15) = strSubc
            objArgs(16) = nLiv
            objArgs(17) = strDataordi
            objArgs(18) = dValore
            objArgs(19) = nGiorni
            objArgs(20) = strNote
            objArgs(21) = dRiga
            objArgs(22) = nFaseFigli
            objArgs(23) = strDescrTagliaPadre
            objArgs(24) = nIndiceTagliaPadre
            objArgs(25) = strColorePadre
            objArgs(26) = strVarianteTagliaPadre

            alParameters = New ArrayList(objArgs)

            '############################################################
            '########### Invocazione Custom Function ###################
            '###########################################################
            If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod(), alParameters, objReturn) Then
                'MANCA LA GESTIONE PARAMETRI OUT 
                'IMPOSSIBILE PREVEDERE SE OBJRETURN VALORIZZATO (FALSE) 

                Return CBool(objReturn)
            End If
            '############################################################
            '############################################################

            'Controllo che esista l'articolo passato
            If Not oCldStdb.ValCodiceDb(strCodart, strDittaCorrente, "ARTICO", "S", "", dtbArt, "", "", "") Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128790124583906250, " Articolo |" & strCodart & "| Inesistente!!! ")))
                Return False
            End If


            '############################################################
            '########### TRATTAMENTO SPECIFICO ARTICOLO A TC
            '###########################################################
            If NTSCStr(dtbArt.Rows(0).Item("ar_tipoopz")) = "G" Then
                'Composione A TC
                If strColorePadre <> "" Then
                    'Se esiste un articolo codificato a TC
                    If oCldStdb.GetArticoTC(strDittaCorrente, strCodart, strColorePadre, strVarianteTagliaPadre) Then

                        If Not oCldStdb.ValCodiceDb(strCodart, strDittaCorrente, "ARTICO", "S", "", dtbArt, "", "", "") Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128790125841718750, " Articolo |" & strCodart & "| Inesistente!!! ")))
                            Return True
                        End If
                        'Altrimenti Codice articolo servirà per i prezzi ma i campi di riga verranno scaricati a vuoto
                    End If

                End If
            End If
            '############################################################
            '############################################################

            dValore = 0
            dPrelist = 0
            nProgr = nProgr + 1

            ' The row layout matches TrattaMp3's write. dRiga goes into the position where
            ' TrattaMp3 passes dMovdisRiga.
            If Not oCldStdb.ScriviTabellaTTSTDB(strDittaCorrente, nIITTstdb, nProgr, NTSCStr(dsShared.Tables("ARTICO").Rows(i).Item("ar_codart")), dQta, 0, dRiga, nLiv, strCodart, strMdunmis, dQuant, strUNP, dQuantump, nCodmaga, nUltmaga, strDatacons, strNote, 0, nFaseFigli, 0, "N", dPrelist, 0, bCodPadresuDisegno, strCodpadre, 0, 0, 0, 0, dPrelist, dValore, nFase, NTSCInt(dsShared.Tables("ARTICO").Rows(i).Item("ar_ultfase")), strCodpadre, strDescrTagliaPadre, nIndiceTagliaPadre, NTSCInt(dsShared.Tables("ARTICO").Rows(i).Item("ar_codtagl")), strDescrTagliaTCP, nIndiceTagliaTCP) Then
                Return False
            Else
                Return True
            End If

        Catch oErr As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(oErr, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(oErr, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Does nothing and always returns True.
    ''' </summary>
    Public Overrides Function TrattaSl3dopo() As Boolean
        '============================================================================
        ' Data.: 01/10/2014
        ' Note.:
        '============================================================================

        Return True

    End Function

    ''' <summary>
    ''' Short overload. It forwards with empty size, colour and variant values, so the full
    ''' overload's "G"-type check returns True without writing a row for such a parent.
    ''' </summary>
    Public Overrides Overloads Function TrattaFase3(ByVal dtrCic As DataRow, ByVal lCodcent As Integer, ByVal strCodpadre As String, ByVal nCodmaga As Integer, ByVal nFase As Integer, ByVal nCodlavo As Integer, ByVal strDatval As String, ByVal lCommeca As Integer, ByVal lCodclie As Integer, ByVal lLotto As Integer, ByVal dQuant As Decimal, ByVal nLiv As Integer, ByVal dValore As Decimal, ByVal dQuantump As Decimal, ByVal strUMP As String, ByVal strUnmis As String) As Boolean
        '============================================================================
        ' Data.: 01/10/2014
        ' Note.: ARTICO CUSTOM
        '============================================================================

        Try
            Return TrattaFase3(dtrCic, lCodcent, strCodpadre, nCodmaga, nFase, nCodlavo, strDatval, lCommeca, lCodclie, lLotto, dQuant, nLiv, dValore, dQuantump, strUMP, strUnmis, "", 0, "", "")

        Catch oErr As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(oErr, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(oErr, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Values one routing phase of strCodpadre and writes it to the work table. An external phase
    ''' (dd_terzista "S" or "E") is costed from TABLAVO or a price lookup on the subcontractor. An
    ''' internal phase is costed from the work centre's hourly rates multiplied by run and setup
    ''' time. It returns False if the parent is missing, a unit conversion fails with a message, or
    ''' the write fails.
    ''' </summary>
    Public Overrides Overloads Function TrattaFase3(ByVal dtrCic As DataRow, ByVal lCodcent As Integer, ByVal strCodpadre As String, ByVal nCodmaga As Integer, ByVal nFase As Integer, ByVal nCodlavo As Integer, ByVal strDatval As String, ByVal lCommeca As Integer, ByVal lCodclie As Integer, ByVal lLotto As Integer, ByVal dQuant As Decimal, ByVal nLiv As Integer, ByVal dValore As Decimal, ByVal dQuantump As Decimal, ByVal strUMP As String, ByVal strUnmis As String, ByVal strDescrTagliaPadre As String, ByVal nIndiceTagliaPadre As Integer, ByVal strColorePadre As String, ByVal strVarianteTagliaPadre As String) As Boolean
        '============================================================================
        ' Data.: 01/10/2014
        ' Note.: Overload gestione TCP - 
        '============================================================================
        '============================================================================
        ' Note.: La trattaFase è richimata dalla TrattaSl3dopo (proceure post:
        '	Annulla Esplosione
        '	Esplosione componenti di tipo semifinito (flag dal loro dettaglio articolo)
        '	Esplosione componenti di tipo lavorazione (DISTINTE TECNOLOGICHE)
        '	Ultimo Giro per impostare i costi Teorici delle lavorazioni
        '============================================================================
        Dim dTuntempa1 As Decimal
        Dim dTuntempa2 As Decimal
        Dim nIncidOra3 As Decimal
        Dim nCostoFase As Decimal
        Dim dRetStd As Decimal
        Dim dTempese As Decimal
        Dim dTempeseMoc As Decimal
        Dim dTempatt As Decimal
        Dim dTempattMoc As Decimal
        Dim dtbArt As New DataTable
        Dim dtbCent As New DataTable
        Dim dtbLava As New DataTable
        Dim dTuntempa As Decimal
        Dim nIncidOra As Decimal
        Dim dQuantUmano As Decimal
        Dim dQuantPezzi As Decimal
        Dim dQuantTempo As Decimal
        Dim oCleCondCommerciali As NTSCondCommerciali
        Dim strInLavoro As String = " "
        Dim nCodFornitore As Integer
        Dim strUMPordine As String
        Dim dPrelist As Decimal
        Dim dPrelist2 As Decimal
        Dim dtbDicl As New DataTable
        Dim dDimDicl As Decimal
        Dim dDimOrdine As Decimal
        Dim dTempAttUni As Decimal
        Dim oCleCondCommerciali2 As NTSCondCommerciali
        Dim dCostoTabLavo As Decimal
        Dim dCostoAtt As Decimal
        Dim dPrezzo As Decimal
        Dim dPerQta As Decimal


        Try
            Dim objReturn As Object
            Dim objArgs(19) As Object
            Dim alParameters As ArrayList

            objReturn = Nothing

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'Parametri per Invocazione Custom Procedure
            objArgs(0) = dtrCic
            objArgs(1) = lCodcent
            objArgs(2) = strCodpadre
            objArgs(3) = nCodmaga
            objArgs(4) = nFase
            objArgs(5) = nCodlavo
            objArgs(6) = strDatval
            objArgs(7) = lCommeca
            objArgs(8) = lCodclie
            objArgs(9) = lLotto
            objArgs(10) = dQuant
            objArgs(11) = nLiv
            objArgs(12) = dValore
            objArgs(13) = dQuantump
            objArgs(14) = strUMP
            objArgs(15) = strUnmis
            objArgs(16) = strDescrTagliaPadre
            objArgs(17) = nIndiceTagliaPadre
            objArgs(18) = strColorePadre
            objArgs(19) = strVarianteTagliaPadre

            alParameters = New ArrayList(objArgs)

            '############################################################
            '########### Invocazione Custom Function ###################
            '###########################################################
            If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod(), alParameters, objReturn) Then
                'MANCA LA GESTIONE PARAMETRI OUT 
                'IMPOSSIBILE PREVEDERE SE OBJRETURN VALORIZZATO (FALSE) 

                Return CBool(objReturn)
            End If
            '############################################################
            '############################################################

            If Not oCldStdb.ValCodiceDb(strCodpadre, strDittaCorrente, "ARTICO", "S", "", dtbArt, "", "", "") Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130649322000601934, " Articolo |" & strCodpadre & "| Inesistente!!! ")))
                Return False
            End If


            '############################################################
            '########### TRATTAMENTO SPECIFICO TC
            '###########################################################
            If NTSCStr(dtbArt.Rows(0).Item("ar_tipoopz")) = "G" Then
                If strColorePadre <> "" Then
                    'Se esiste un articolo codificato a TC
                    If oCldStdb.GetArticoTC(strDittaCorrente, strCodpadre, strColorePadre, strVarianteTagliaPadre) Then
                        If Not oCldStdb.ValCodiceDb(strCodpadre, strDittaCorrente, "ARTICO", "S", "", dtbArt, "", "", "") Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130649321983343521, " Articolo |" & strCodpadre & "| Inesistente!!! ")))
                            Return False
                        End If

                        'Altrimenti Codice articolo servirà per i prezzi ma i campi di riga verranno scaricati a vuoto
                    End If
                Else
                    Return True
                End If
            End If
            '############################################################
            '############################################################

            strInLavoro = " "

            ' External phases are ordered in the line's own unit. Internal phases always use "HR".
            If NTSCStr(dtrCic("dd_terzista")) = "S" Or NTSCStr(dtrCic("dd_terzista")) = "E" Then
                strUMPordine = strUMP
            Else
                strUMPordine = "HR"
            End If


            If NTSCStr(dtrCic("dd_terzista")) = "S" Or NTSCStr(dtrCic("dd_terzista")) = "E" Then

                ' With the "Costi_lav_est_da_tab" option set to "S", the external cost is
                ' tb_lavocosto times dQuantump. For example, 3.5 × 10 gives 35. A missing TABLAVO
                ' row gives cost 0.
                If strUsatablavopercosto = "S" Then
                    'Cerca costo della unmis secondaria in TABLAVO
                    If oCldStdb.ValCodiceDb(NTSCStr(dtrCic("dd_codlavo")), strDittaCorrente, "TABLAVO", "N", "", dtbLava, "", "", "") Then
                        dCostoTabLavo = NTSCDec(dtbLava.Rows(0).Item("tb_lavocosto"))

                    Else
                        dCostoTabLavo = 0
                    End If

                    strInLavoro = strUMP

                    dQuantPezzi = dQuantump

                    dValore = ArrDbl(dQuantPezzi * dCostoTabLavo, nNumDecSuCostoTot)

                    dQuantUmano = 0

                    dTempatt = 0


                ElseIf Not oCldStdb.CercaTerzista(strDittaCorrente, NTSCStr(dtrCic("dd_coddb")), NTSCDec(dtrCic("dd_riga")), dtbLava) Then

                    dCostoTabLavo = 0

                Else
                    If bListforn Then
                        nCodFornitore = NTSCInt(dtbLava.Rows(0).Item("tb_magconto"))
                    Else

                        nCodFornitore = 0
                    End If

                    oCldStdb.ValCodiceDb(strCodpadre, strDittaCorrente, "ARTICO", "S", "", dtbArt, "", "", "")

                    oCleCondCommerciali = IstanziaNTSCondCommerciali()
                    oCleCondCommerciali.bCalcolaPrezzo = True

                    With oCleCondCommerciali
                        .Input.strDitta = strDittaCorrente
                        .Input.strCodart = strCodpadre
                        .Input.nCodlavo = nCodlavo
                        .Input.lConto = nCodFornitore
                        .Input.nListino = nListcstd
                        .Input.nFase = nFase
                        .Input.strTipoval = "P"
                        .Input.bConspromo = True
                        .Input.dtDatdoc = NTSCDate(strDatval)
                        .Input.dQuant = dQuantump
                    End With

                    ' When alternative-unit pricing applies, the order quantity is converted from
                    ' strUMP to ar_confez2 (for "C") or ar_unmis2 (for "S"). The price is then
                    ' looked up per that unit. A blank target unit jumps to the base-unit handling
                    ' at SkipUM.
                    If bGestionePrezzi _
                        And (NTSCStr(dtbArt.Rows(0).Item("ar_umpdapra")) = "C" Or NTSCStr(dtbArt.Rows(0).Item("ar_umpdapra")) = "S") Then
                        If NTSCStr(dtbArt.Rows(0).Item("ar_umpdapra")) = "C" Then
                            strInLavoro = NTSCStr(dtbArt.Rows(0).Item("ar_confez2"))
                        Else
                            strInLavoro = NTSCStr(dtbArt.Rows(0).Item("ar_unmis2"))
                        End If

                        If Trim(strInLavoro) = "" _
                            Then
                            GoTo SkipUM
                        End If

                        Dim strMessage As String = ""

                        ' A failed conversion stops the method only when it returns a message.
                        ' Without a message it continues, and dQuantPezzi keeps its prior value.
                        If Not oCleComm.ConvQuantUM(strDittaCorrente, strCodpadre, strUMP, dQuantump, 0, 0, 0, strInLavoro, dQuantPezzi, strMessage, _
                                                        nDecSuQta, ".", ".", -1, ".", -1, ".", ".") Then
                            If strMessage <> "" Then
                                ThrowRemoteEvent(New NTSEventArgs("", strMessage))
                                Return False
                            End If
                        End If

                        With oCleCondCommerciali
                            .Input.bPrezziPerUnmis = True
                            .Input.bConsideraPrezziUnmis = True
                            .Input.strUnmis = strInLavoro
                            .Input.strUmp = strUMP
                            .Input.dColli = dQuantPezzi
                        End With
                    Else
SkipUM:
                        strInLavoro = strUMP
                        dQuantPezzi = dQuantump
                    End If

                    oCleComm.CercaCondCommerciali(oCleCondCommerciali)

                    With oCleCondCommerciali
                        dPrezzo = .OutputPrezzo.dPrezzo
                        dPrelist = .OutputPrezzo.dPrelist
                    End With

                    oCldStdb.ValCodiceDb(strCodpadre, strDittaCorrente, "ARTICO", "S", "", dtbArt, "", "", "")

                    dPerQta = NTSCDec(dtbArt.Rows(0).Item("ar_perqta"))
                    ' The price is converted to a unit price through ar_perqta. If that is 0, the
                    ' list price dPrelist is used undivided. For example, a price of 50 with
                    ' ar_perqta 10 gives 5, and 20 pieces then give a value of 100.
                    dCostoTabLavo = dPrezzo / dPerQta

                    If dCostoTabLavo = 0 Then
                        dCostoTabLavo = dPrelist
                    End If

                    dValore = ArrDbl(dQuantPezzi * dCostoTabLavo, nNumDecSuCostoTot)

                    dQuantUmano = 0

                    dTempatt = 0

                End If

                dTempeseMoc = dQuantump


            Else
                strInLavoro = strUMPordine
                dQuantPezzi = dQuantump

                '##########  NELLA LEGGICENTRO SE NTERZ<>S/E LEGGO ANCHE STD
                If Not oCldStdb.ValCodiceDb(NTSCStr(dtrCic("dd_codcent")), strDittaCorrente, "TABCENT", "N", "", dtbCent, "", "", "") Then

                    dCostoTabLavo = 0
                    dCostoAtt = 0

                Else

                    dCostoTabLavo = NTSCDec(dtbCent.Rows(0).Item("tb_cmacora")) + NTSCDec(dtbCent.Rows(0).Item("tb_pagaora"))

                    dCostoAtt = NTSCDec(dtbCent.Rows(0).Item("tb_cmacoratt")) + NTSCDec(dtbCent.Rows(0).Item("tb_pagaoratt"))

                End If


                dQuantTempo = NTSCDec(dtrCic("dd_tempatt"))

                ' With this option on, below level 1 and for articles where ar_polriord is not
                ' "G", setup time is spread over the minimum order quantity. For example, 60 / 50
                ' × 10 gives 12. In "Come" mode this applies only when ar_minord is at least
                ' dQuantump.
                If bConsLottiNeiTempiSetup And nLiv > 1 Then
                    oCldStdb.ValCodiceDb(strCodpadre, strDittaCorrente, "ARTICO", "S", "", dtbArt, "", "", "")

                    If NTSCStr(dtbArt.Rows(0).Item("ar_polriord")) <> "G" Then

                        If NTSCDec(dtbArt.Rows(0).Item("ar_minord")) <> 0 Then
                            If Not bConsLottiNeiTempiSetupCome Or (bConsLottiNeiTempiSetupCome And NTSCDec(dtbArt.Rows(0).Item("ar_minord")) >= dQuantump) Then
                                dQuantTempo = ArrDbl((NTSCDec(dtrCic("dd_tempatt")) / NTSCDec(dtbArt.Rows(0).Item("ar_minord"))) * dQuantump, 4)
                            End If
                        End If
                    End If
                End If

                'Tempo umano
                dQuantUmano = ArrDbl((NTSCDec(dtrCic("dd_tempese")) * dQuantump) / NTSCDec(dtrCic("dd_perqta")), 4)
                dTempatt = ArrDbl((NTSCDec(dtrCic("dd_tempese")) * dQuantump) / NTSCDec(dtrCic("dd_perqta")), 4)

                ' The value is run time times the run rate plus setup time times the setup rate.
                ' For example, 300 × 35 + 60 × 10 gives 11100. It is rounded to nNumDecSuCostoTot.
                dValore = ArrDbl(((dQuantUmano * dCostoTabLavo) + (dQuantTempo * dCostoAtt)), nNumDecSuCostoTot)
                dQuantPezzi = 0

                dTempeseMoc = 0
            End If

            nProgr = nProgr + 1

            ' The phase row carries dd_riga, the centre, phase and processing code, the
            ' subcontractor data and both times, plus the root article and current size from the
            ' loop. Me.nFase writes the class field, because the nFase parameter hides it in this
            ' method.
            If Not oCldStdb.ScriviTabellaTTSTDB(strDittaCorrente, nIITTstdb, nProgr, NTSCStr(dsShared.Tables("ARTICO").Rows(i).Item("ar_codart")), dQta, NTSCDec(dtrCic("dd_riga")), 0, nLiv, " ", strInLavoro, dQuantPezzi, strUMPordine, dTempeseMoc, nCodmaga, 0, "", NTSCStr(dtrCic("dd_note")), lCodcent, nFase, nCodlavo, NTSCStr(dtrCic("dd_terzista")), NTSCDec(dtrCic("dd_costopz")), NTSCInt(dtrCic("dd_codterz")), True, NTSCStr(dtrCic("dd_disegno")), NTSCDec(dtrCic("dd_tempatt")), dQuantUmano, NTSCDec(dtrCic("dd_tempattmo")), dTempatt, dCostoTabLavo, dValore, Me.nFase, NTSCInt(dsShared.Tables("ARTICO").Rows(i).Item("ar_ultfase")), " ", " ", 0, NTSCInt(dsShared.Tables("ARTICO").Rows(i).Item("ar_codtagl")), strDescrTagliaTCP, nIndiceTagliaTCP _
                                          ) Then
                Return False
            End If

            'Fine Valorizzazione e scrittura lavorazioni/fasi stesso livello/ricorsione
            Return True

        Catch oErr As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(oErr, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(oErr, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Opens the result grid for the current work-table id. It returns False when Elabora selected
    ''' no articles, and it expects the "ARTICO" table to exist in dsShared already.
    ''' </summary>
    Public Overridable Function ApriDatasetGriglia() As Boolean
        Try

            If dsShared.Tables("ARTICO").Rows.Count = 0 Then Return False

            Return oCldStdb.ApriDatasetGriglia(strDittaCorrente, "TTSTDBGRIGLIA", nIITTstdb, dsShared)


        Catch oErr As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(oErr, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(oErr, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Returns the data layer's total for the current work-table id. After an error that is not
    ''' rethrown, it returns the Decimal default, 0.
    ''' </summary>
    Public Overridable Function SommaDatasetGriglia() As Decimal
        Try
            Return oCldStdb.SommaDatasetGriglia(strDittaCorrente, nIITTstdb)

        Catch oErr As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(oErr, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(oErr, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function


End Class
