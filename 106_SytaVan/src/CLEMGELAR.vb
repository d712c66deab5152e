' Recalculates price lists. ElaboraEx loads candidate rows from LISTINI through oCldElar and adds
' work columns. It then filters and deduplicates the rows and prices each one: SetPublicVarEx
' calls PrezzoBaseEx for the base price and PrezzoAttualeEx for the current price, then derives a
' new value. The surviving rows are passed to CLELBMENU.ScriviPrezzo through ElaborazioneEx.
' Public fields carry state between calls: the Inea fields describe the row being priced,
' nRichiesta and nVrisRichiesta are read right after raising the SALTALIST: and VISRISULT: events,
' and dsShared hands the result table to the Vris methods. VrisApri therefore needs a prior
' ElaboraEx run, and every pricing method needs the xx_ columns already added. Most methods either
' rethrow errors as NTSException or raise them as a remote event, depending on GestErrorCallThrow.
Imports System.Reflection
Imports SytaVan.CLN__STD
''' <summary>
''' Business layer for the price-list run. The option-based methods (TestPreElabora, Elabora,
''' SetPublicVar, Elaborazione, PrezzoBase, PrezzoAttuale) turn the form's radio flags into a
''' numeric type through oCldElar.ConversioneOptionInCombo. They then forward to the Ex versions,
''' which hold the logic. The numeric type is what the Select Case blocks below branch on.
''' </summary>
Public Class CLEMGELAR
    Inherits CLE__BASE 'in vb non esiste l'ereditarietà multipla

    ''' <summary>
    ''' Typed reference to the data-access object. Init sets it from ocldBase, and every query in
    ''' this class goes through it.
    ''' </summary>
    Public oCldElar As SytaVan.CLDMGELAR

    ''' <summary>
    ''' True while ElaboraEx runs. The Finally block there resets it on every exit path, including
    ''' the early returns after validation and the exception path.
    ''' </summary>
    Public bElabInCorso As Boolean = False
    ''' <summary>
    ''' bSeleziona, strWhereFiar and strAdocQuery take no part in the logic of this class. They are
    ''' handed as they are to oCldElar.GetElaboraEx to restrict which rows are loaded.
    ''' ComponiQueryMovmag also passes strAdocQuery to the data layer.
    ''' </summary>
    Public bSeleziona As Boolean
    Public strWhereFiar As String
    Public strArroPrx As String
    ''' <summary>
    ''' When True, the elaboration step also writes rows whose new value is 0, for types 1, 4 and 5.
    ''' The other types never write a zero value in that step.
    ''' </summary>
    Public bAggPrezzi0 As Boolean
    ''' <summary>
    ''' Chooses the rounding call in ArrotondamentoPrezzo: "E" selects ArrDblEcc, and any other
    ''' value selects ArrDbl.
    ''' </summary>
    Public strTipoArro As String
    Public bAdocAnnullato As Boolean
    Public strAdocQuery As String


    ''' <summary>
    ''' Read right after ElaboraEx raises SALTALIST: in the pre-elaboration step. A value of 0 drops
    ''' the current row and every later one and leaves the first loop. A value of 1 drops only the
    ''' current row. Any other value keeps the row, with the value held in dIneaNuovovalore as its
    ''' new price.
    ''' </summary>
    Public nRichiesta As Integer
    ''' <summary>
    ''' Filled by PrezzoAttualeEx with the price of the first matching existing list row, or 0 when
    ''' none is found. ElaboraEx copies it into lc_prezzo, which then acts as the old price for the
    ''' percentage-change column.
    ''' </summary>
    Public dIneaPrezzoattuale As Decimal 'prezzo attuale
    ''' <summary>
    ''' Validity text of the current price. SetPublicVarEx presets it for types 2 to 7, and
    ''' PrezzoAttualeEx then overwrites it with the validity of the price it finds, or with an empty
    ''' string.
    ''' </summary>
    Public strIneaDataattuale As String 'prezzo attuale
    ''' <summary>
    ''' Text describing where the base price came from. SetPublicVarEx clears or presets it for each
    ''' row. PrezzoBaseEx then replaces it or appends to it, for example with the source article's
    ''' last load date or the discounts applied.
    ''' </summary>
    Public strIneaDatabase As String

    ''' <summary>
    ''' The Inea fields from here to dIneaNuovovalore describe the row currently being priced.
    ''' SetPublicVarEx overwrites them for each row, so they hold meaningful values only between
    ''' that call and the next one.
    ''' </summary>
    Public strIneaCodart As String
    Public lIneaConto As Integer
    Public lIneaCoddest As Integer
    ''' <summary>
    ''' Quantity band of the current row. For types 2 to 7 it comes from lc_daquant/lc_aquant;
    ''' otherwise it comes from the xx_ columns that ElaboraEx filled.
    ''' </summary>
    Public dIneaDaquant, dIneaAquant As Decimal
    Public strIneaUnmis As String
    ''' <summary>
    ''' Target currency code taken from stredValelab, not from the row.
    ''' </summary>
    Public nIneaCodvalu As Integer
    Public strIneaCodartListini As String
    Public strIneaNetto As String
    ''' <summary>
    ''' Phase of the current row, taken from lc_fase.
    ''' </summary>
    Public nIneaFase As Integer

    ''' <summary>
    ''' Copy of xx_prezzobase as PrezzoBaseEx leaves it, after currency conversion and both discount
    ''' steps.
    ''' </summary>
    Public dIneaPrezzobase As Decimal
    ''' <summary>
    ''' ElaboraEx loads the row's xx_nuovovalore here just before raising SALTALIST: and writes it
    ''' back afterwards. A change made to this field while the event is handled therefore becomes
    ''' the row's new value.
    ''' </summary>
    Public dIneaNuovovalore As Decimal

    ''' <summary>
    ''' Set by VrisAfterColUpdate when a reviewed cell really changes. VrisApri, VrisSalva and
    ''' VrisRipristina clear it, and VrisRecordIsChanged exposes it.
    ''' </summary>
    Public bVrisHasChanges As Boolean = False
    ''' <summary>
    ''' Read by VisualizzaRisultati right after VISRISULT: is raised. A value of 0 makes ElaboraEx
    ''' stop before passing any price on.
    ''' </summary>
    Public nVrisRichiesta As Integer

    ''' <summary>
    ''' With "T", the promotion code is taken per row from lc_codtpro in two places: PrezzoBaseEx,
    ''' which copies it into lPromo, and the writing loop of ElaboraEx.
    ''' </summary>
    Public strTipoPromo As String = "N" 'N = nessuna promozione - T = tutte le promozioni - P = solo promozione indicata
    ''' <summary>
    ''' Promotion code passed to the queries. PrezzoBaseEx replaces it with the row's lc_codtpro
    ''' whenever strTipoPromo is "T", so after such a run it holds the last priced row's value.
    ''' </summary>
    Public lPromo As Integer = 0
    ''' <summary>
    ''' Used only for types 4 and 5 in PrezzoBaseEx. When this is True and lContoDaCondComm is
    ''' positive, the discounts found for that account are applied on top of the base price.
    ''' nClasconContoDaCondComm is passed as the account's class.
    ''' </summary>
    Public bScontiDaCondComm As Boolean = False
    Public lContoDaCondComm As Integer = 0
    Public nClasconContoDaCondComm As Integer = 0

    ''' <summary>
    ''' Fixed values returned by the read-only properties below; no code in this class changes them.
    ''' </summary>
    Private Moduli_P As Integer = 38
    Private ModuliExt_P As Integer = 6144

    Public ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property
    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property

    ''' <summary>
    ''' These four stay 0 and are only read through their properties.
    ''' </summary>
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property
    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property

    ''' <summary>
    ''' Chooses the data-layer name, then calls the base Init. After that it keeps a typed reference
    ''' to the object found in ocldBase and initialises it with oApp. The function returns True;
    ''' errors from the base Init are not caught here.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        'Inserire qui le dll utilizzate
        If strNomeDal = "BD__BASE" Then
            strNomeDal = "BDMGELAR"
        End If

        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

        ' ocldBase is read only after MyBase.Init has run. The assignment needs it to hold a
        ' SytaVan.CLDMGELAR, otherwise the conversion fails at run time.
        oCldElar = ocldBase
        oCldElar.Init(oApp)

        Return True
    End Function

    ''' <summary>
    ''' Creates an NTSCondCommerciali by loading the class BN__STD.NTSCondCommerciali with
    ''' NTSIstanziaDll from the server and net directories, under the name BEMGELAR. PrezzoBaseEx
    ''' uses it for the net-price discounts of types 4 and 5. When loading fails, the loader's error
    ''' text is wrapped in an NTSException. If GestErrorCallThrow then says not to rethrow, the
    ''' error becomes a remote event and the function returns Nothing.
    ''' </summary>
    Public Overridable Function IstanziaNTSCondCommerciali() As NTSCondCommerciali
        Try
            Dim strError As String = ""
            Dim oEntity As Object = Nothing
            ' NTSIstanziaDll returns the created object through oEntity; its Boolean result says
            ' whether creation worked.
            If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEMGELAR", "BN__STD.NTSCondCommerciali", oEntity, strError, False, "", "") = False Then
                Throw New NTSException(oApp.Tr(Me, 127791222114531250, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strError & "|"))
            Else
                Return oEntity
            End If
        Catch Err As Exception
            ' Error pattern repeated in almost every method. GestError builds the message, and
            ' GestErrorCallThrow decides whether it is rethrown to the caller or only raised as an
            ' event. In the second case the method falls through and returns its type's default
            ' value (False, 0 or Nothing).
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Option-based entry point for validation. It converts the five type options into
    ''' lTipoElaborazione and runs TestPreElaboraEx with destination code 0. With destination 0, the
    ''' only destination-related rule still active is the one requiring an account for types 6 and
    ''' 7.
    ''' </summary>
    Public Overridable Function TestPreElabora(ByVal bopGenerico As Boolean, _
                                                       ByVal stredConto As String, _
                                                       ByVal bopClienti As Boolean, _
                                                       ByVal bopGenericoDaClienti As Boolean, _
                                                       ByVal bopFornitori As Boolean, _
                                                       ByVal bopGenericoDaFornitori As Boolean, _
                                                       ByVal stredCodlavo As String, _
                                                       ByVal stredValpar As String, _
                                                       ByVal stredDatagg As String, _
                                                       ByVal stredFase As String, _
                                                       ByVal stredListpar As String, _
                                                       ByVal bopUltimaFase As Boolean, _
                                                       ByVal bopSoloFase As Boolean, _
                                                       ByVal stredListelab As String, _
                                                       ByVal bopQualsiasiFase As Boolean, _
                                                       ByVal stredValelab As String, _
                                                       ByVal stredCodtpro As String, _
                                                       ByVal stredCodlavOut As String, _
                                                       ByVal stredScadprom As String, _
                                                       ByVal bckAggiornalistini As Boolean, _
                                                       ByVal bopValore As Boolean, _
                                                       ByVal stredAppMis As String, _
                                                       ByVal bckElaborazione As Boolean, _
                                                       ByVal bckVisRisultati As Boolean, _
                                                       ByVal bckAggiungiIVA As Boolean, _
                                                       ByVal stredValore As String, _
                                                       ByVal stredCambioelab As String, _
                                                       ByVal stredCambiopar As String, _
                                                       ByVal stredRicar1 As String, _
                                                       ByVal stredRicar2 As String, _
                                                       ByVal bopPercentuale As Boolean, _
                                                       ByVal bopRicarico As Boolean, _
                                                       ByVal bopScorporaIva As Boolean, _
                                                       ByVal stredArrotond As String) As Boolean

        Dim lTipoElaborazione As Integer = 1

        Try

            lTipoElaborazione = oCldElar.ConversioneOptionInCombo(bopGenerico, bopClienti, bopFornitori, bopGenericoDaClienti, bopGenericoDaFornitori)

            ' These 31 arguments select the overload that ends with lCoddest, here set to 0.
            Return TestPreElaboraEx(lTipoElaborazione, stredConto, stredCodlavo, stredValpar, stredDatagg, stredFase, stredListpar, bopUltimaFase, bopSoloFase, stredListelab, bopQualsiasiFase, stredValelab, stredCodtpro, stredCodlavOut, stredScadprom, bckAggiornalistini, bopValore, stredAppMis, bckElaborazione, bckVisRisultati, bckAggiungiIVA, stredValore, stredCambioelab, stredCambiopar, stredRicar1, stredRicar2, bopPercentuale, bopRicarico, bopScorporaIva, stredArrotond, 0)

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Overload without lCoddest; it forwards to the full version with destination code 0.
    ''' </summary>
    Public Overridable Function TestPreElaboraEx(ByVal lTipoElaborazione As Integer, _
                                                       ByVal stredConto As String, _
                                                       ByVal stredCodlavo As String, _
                                                       ByVal stredValpar As String, _
                                                       ByVal stredDatagg As String, _
                                                       ByVal stredFase As String, _
                                                       ByVal stredListpar As String, _
                                                       ByVal bopUltimaFase As Boolean, _
                                                       ByVal bopSoloFase As Boolean, _
                                                       ByVal stredListelab As String, _
                                                       ByVal bopQualsiasiFase As Boolean, _
                                                       ByVal stredValelab As String, _
                                                       ByVal stredCodtpro As String, _
                                                       ByVal stredCodlavOut As String, _
                                                       ByVal stredScadprom As String, _
                                                       ByVal bckAggiornalistini As Boolean, _
                                                       ByVal bopValore As Boolean, _
                                                       ByVal stredAppMis As String, _
                                                       ByVal bckElaborazione As Boolean, _
                                                       ByVal bckVisRisultati As Boolean, _
                                                       ByVal bckAggiungiIVA As Boolean, _
                                                       ByVal stredValore As String, _
                                                       ByVal stredCambioelab As String, _
                                                       ByVal stredCambiopar As String, _
                                                       ByVal stredRicar1 As String, _
                                                       ByVal stredRicar2 As String, _
                                                       ByVal bopPercentuale As Boolean, _
                                                       ByVal bopRicarico As Boolean, _
                                                       ByVal bopScorporaIva As Boolean, _
                                                       ByVal stredArrotond As String) As Boolean

        Try

            Return TestPreElaboraEx(lTipoElaborazione, stredConto, stredCodlavo, stredValpar, stredDatagg, stredFase, stredListpar, bopUltimaFase, bopSoloFase, stredListelab, bopQualsiasiFase, stredValelab, stredCodtpro, stredCodlavOut, stredScadprom, bckAggiornalistini, bopValore, stredAppMis, bckElaborazione, bckVisRisultati, bckAggiungiIVA, stredValore, stredCambioelab, stredCambiopar, stredRicar1, stredRicar2, bopPercentuale, bopRicarico, bopScorporaIva, stredArrotond, 0)

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Validates the user's inputs before any data is read. On the first rule broken it raises a
    ''' message event and returns False. The rules are: the update date must not follow the
    ''' promotion expiry, a chosen target or source currency needs a non-zero rate, a positive
    ''' destination needs an account, and types 6 and 7 need an account and a destination of 0 or
    ''' more. A customisation can replace the whole check.
    ''' </summary>
    Public Overridable Function TestPreElaboraEx(ByVal lTipoElaborazione As Integer, _
                                                       ByVal stredConto As String, _
                                                       ByVal stredCodlavo As String, _
                                                       ByVal stredValpar As String, _
                                                       ByVal stredDatagg As String, _
                                                       ByVal stredFase As String, _
                                                       ByVal stredListpar As String, _
                                                       ByVal bopUltimaFase As Boolean, _
                                                       ByVal bopSoloFase As Boolean, _
                                                       ByVal stredListelab As String, _
                                                       ByVal bopQualsiasiFase As Boolean, _
                                                       ByVal stredValelab As String, _
                                                       ByVal stredCodtpro As String, _
                                                       ByVal stredCodlavOut As String, _
                                                       ByVal stredScadprom As String, _
                                                       ByVal bckAggiornalistini As Boolean, _
                                                       ByVal bopValore As Boolean, _
                                                       ByVal stredAppMis As String, _
                                                       ByVal bckElaborazione As Boolean, _
                                                       ByVal bckVisRisultati As Boolean, _
                                                       ByVal bckAggiungiIVA As Boolean, _
                                                       ByVal stredValore As String, _
                                                       ByVal stredCambioelab As String, _
                                                       ByVal stredCambiopar As String, _
                                                       ByVal stredRicar1 As String, _
                                                       ByVal stredRicar2 As String, _
                                                       ByVal bopPercentuale As Boolean, _
                                                       ByVal bopRicarico As Boolean, _
                                                       ByVal bopScorporaIva As Boolean, _
                                                       ByVal stredArrotond As String, _
                                                       ByVal lCoddest As Integer) As Boolean

        Try

            Dim oResult As Object = Nothing
            Dim oParArray As New System.Collections.ArrayList(New Object() {lTipoElaborazione, stredConto, stredCodlavo, stredValpar, stredDatagg, stredFase, stredListpar, bopUltimaFase, bopSoloFase, stredListelab, bopQualsiasiFase, stredValelab, stredCodtpro, stredCodlavOut, stredScadprom, bckAggiornalistini, bopValore, stredAppMis, bckElaborazione, bckVisRisultati, bckAggiungiIVA, stredValore, stredCambioelab, stredCambiopar, stredRicar1, stredRicar2, bopPercentuale, bopRicarico, bopScorporaIva, stredArrotond, lCoddest})
            ' When a customisation handles this method, its result is returned and none of the
            ' checks below run.
            If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod, oParArray, oResult) Then

                Return oResult

            End If

            ' Example: update date 01/03 with promotion expiry 28/02 fails, while equal dates
            ' pass.
            If NTSCDate(stredDatagg) > NTSCDate(stredScadprom) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128697417332656250, "La Data di Scadenza Promozione non può essere inferiore a quella di aggiornamento.")))
                Return False
            End If

            ' Currency code 0 needs no rate. Any other code with a rate of 0 is refused, because
            ' ConvPrezzoUnLireur and ConvPrezzoUnValuta multiply or divide by that rate.
            If NTSCDec(stredCambioelab) = 0 And NTSCInt(stredValelab) <> 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130584669926502715, "Il campo 'Cambio' deve contenere un valore diverso da 0")))
                Return False
            End If

            ' Same rule for the source list's currency and its rate. ConvPrezzoUnValuta divides by
            ' this rate for currencies not flagged tb_ue.
            If NTSCDec(stredCambiopar) = 0 And NTSCInt(stredValpar) <> 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130584669926502716, "Il campo 'Cambio' deve contenere un valore diverso da 0")))
                Return False
            End If

            ' A positive destination belongs to an account, so it cannot be used with account 0.
            ' Destinations of 0 and below pass this test.
            If lCoddest > 0 And NTSCInt(stredConto) = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130585226616303042, "Con codice destinazione diversa maggiore di 0 è necessario indicare il cliente/fornitore a cui si riferisce la destinazione diversa")))
                Return False
            End If

            ' For types 6 and 7 the target account is mandatory and the destination must be 0 or
            ' more. The message describes this as generating a specific list from a generic one.
            If (lCoddest < 0 Or NTSCInt(stredConto) = 0) And (lTipoElaborazione = 6 Or lTipoElaborazione = 7) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130585352495643329, "Per generare un listino specifico da uno generico è necessario indicare il cod. cliente/fornitore di riferimento e la destinazione diversa deve essere diversa da -1")))
                Return False
            End If

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Option-based entry point for the whole run. It converts the options into lTipoElaborazione
    ''' and calls ElaboraEx with destination 0. Through the chain of overloads it finally reaches
    ''' the full ElaboraEx with an empty strDataListinoRiferim.
    ''' </summary>
    Public Overridable Function Elabora(ByVal bopGenerico As Boolean, _
                                        ByVal stredConto As String, _
                                        ByVal bopClienti As Boolean, _
                                        ByVal bopGenericoDaClienti As Boolean, _
                                        ByVal bopFornitori As Boolean, _
                                        ByVal bopGenericoDaFornitori As Boolean, _
                                        ByVal stredCodlavo As String, _
                                        ByVal stredValpar As String, _
                                        ByVal stredDatagg As String, _
                                        ByVal stredFase As String, _
                                        ByVal stredListpar As String, _
                                        ByVal bopUltimaFase As Boolean, _
                                        ByVal bopSoloFase As Boolean, _
                                        ByVal stredListelab As String, _
                                        ByVal bopQualsiasiFase As Boolean, _
                                        ByVal stredValelab As String, _
                                        ByVal stredCodtpro As String, _
                                        ByVal stredCodlavOut As String, _
                                        ByVal stredScadprom As String, _
                                        ByVal bckAggiornalistini As Boolean, _
                                        ByVal bopValore As Boolean, _
                                        ByVal stredAppMis As String, _
                                        ByVal bckElaborazione As Boolean, _
                                        ByVal bckVisRisultati As Boolean, _
                                        ByVal bckAggiungiIVA As Boolean, _
                                        ByVal stredValore As String, _
                                        ByVal stredCambioelab As String, _
                                        ByVal stredCambiopar As String, _
                                        ByVal stredRicar1 As String, _
                                        ByVal stredRicar2 As String, _
                                        ByVal bopPercentuale As Boolean, _
                                        ByVal bopRicarico As Boolean, _
                                        ByVal bopScorporaIva As Boolean, _
                                        ByVal stredArrotond As String, _
                                        ByRef ds As DataSet, _
                                        ByVal bckNetto As Boolean) As Boolean

        Dim lTipoElaborazione As Integer = 1

        Try

            lTipoElaborazione = oCldElar.ConversioneOptionInCombo(bopGenerico, bopClienti, bopFornitori, bopGenericoDaClienti, bopGenericoDaFornitori)

            Return ElaboraEx(lTipoElaborazione, stredConto, stredCodlavo, stredValpar, stredDatagg, stredFase, stredListpar, bopUltimaFase, bopSoloFase, stredListelab, bopQualsiasiFase, stredValelab, stredCodtpro, stredCodlavOut, stredScadprom, bckAggiornalistini, bopValore, stredAppMis, bckElaborazione, bckVisRisultati, bckAggiungiIVA, stredValore, stredCambioelab, stredCambiopar, stredRicar1, stredRicar2, bopPercentuale, bopRicarico, bopScorporaIva, stredArrotond, ds, bckNetto, 0)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Overload without destination; it forwards with lCoddest 0.
    ''' </summary>
    Public Overridable Function ElaboraEx(ByVal lTipoElaborazione As Integer, _
                                    ByVal stredConto As String, _
                                    ByVal stredCodlavo As String, _
                                    ByVal stredValpar As String, _
                                    ByVal stredDatagg As String, _
                                    ByVal stredFase As String, _
                                    ByVal stredListpar As String, _
                                    ByVal bopUltimaFase As Boolean, _
                                    ByVal bopSoloFase As Boolean, _
                                    ByVal stredListelab As String, _
                                    ByVal bopQualsiasiFase As Boolean, _
                                    ByVal stredValelab As String, _
                                    ByVal stredCodtpro As String, _
                                    ByVal stredCodlavOut As String, _
                                    ByVal stredScadprom As String, _
                                    ByVal bckAggiornalistini As Boolean, _
                                    ByVal bopValore As Boolean, _
                                    ByVal stredAppMis As String, _
                                    ByVal bckElaborazione As Boolean, _
                                    ByVal bckVisRisultati As Boolean, _
                                    ByVal bckAggiungiIVA As Boolean, _
                                    ByVal stredValore As String, _
                                    ByVal stredCambioelab As String, _
                                    ByVal stredCambiopar As String, _
                                    ByVal stredRicar1 As String, _
                                    ByVal stredRicar2 As String, _
                                    ByVal bopPercentuale As Boolean, _
                                    ByVal bopRicarico As Boolean, _
                                    ByVal bopScorporaIva As Boolean, _
                                    ByVal stredArrotond As String, _
                                    ByRef ds As DataSet, _
                                    ByVal bckNetto As Boolean) As Boolean

        Try

            Return ElaboraEx(lTipoElaborazione, stredConto, stredCodlavo, stredValpar, stredDatagg, stredFase, stredListpar, bopUltimaFase, bopSoloFase, stredListelab, bopQualsiasiFase, stredValelab, stredCodtpro, stredCodlavOut, stredScadprom, bckAggiornalistini, bopValore, stredAppMis, bckElaborazione, bckVisRisultati, bckAggiungiIVA, stredValore, stredCambioelab, stredCambiopar, stredRicar1, stredRicar2, bopPercentuale, bopRicarico, bopScorporaIva, stredArrotond, ds, bckNetto, 0)

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Overload without the reference date. It forwards with an empty strDataListinoRiferim, which
    ''' GetElaboraEx then receives in the date slot.
    ''' </summary>
    Public Overridable Function ElaboraEx(ByVal lTipoElaborazione As Integer, _
                                          ByVal stredConto As String, _
                                          ByVal stredCodlavo As String, _
                                          ByVal stredValpar As String, _
                                          ByVal stredDatagg As String, _
                                          ByVal stredFase As String, _
                                          ByVal stredListpar As String, _
                                          ByVal bopUltimaFase As Boolean, _
                                          ByVal bopSoloFase As Boolean, _
                                          ByVal stredListelab As String, _
                                          ByVal bopQualsiasiFase As Boolean, _
                                          ByVal stredValelab As String, _
                                          ByVal stredCodtpro As String, _
                                          ByVal stredCodlavOut As String, _
                                          ByVal stredScadprom As String, _
                                          ByVal bckAggiornalistini As Boolean, _
                                          ByVal bopValore As Boolean, _
                                          ByVal stredAppMis As String, _
                                          ByVal bckElaborazione As Boolean, _
                                          ByVal bckVisRisultati As Boolean, _
                                          ByVal bckAggiungiIVA As Boolean, _
                                          ByVal stredValore As String, _
                                          ByVal stredCambioelab As String, _
                                          ByVal stredCambiopar As String, _
                                          ByVal stredRicar1 As String, _
                                          ByVal stredRicar2 As String, _
                                          ByVal bopPercentuale As Boolean, _
                                          ByVal bopRicarico As Boolean, _
                                          ByVal bopScorporaIva As Boolean, _
                                          ByVal stredArrotond As String, _
                                          ByRef ds As DataSet, _
                                          ByVal bckNetto As Boolean, _
                                          ByVal lCoddest As Integer) As Boolean
        Try

            Return ElaboraEx(lTipoElaborazione, stredConto, stredCodlavo, stredValpar, stredDatagg, stredFase, stredListpar, bopUltimaFase, bopSoloFase, stredListelab, bopQualsiasiFase, stredValelab, stredCodtpro, stredCodlavOut, stredScadprom, bckAggiornalistini, bopValore, stredAppMis, bckElaborazione, bckVisRisultati, bckAggiungiIVA, stredValore, stredCambioelab, stredCambiopar, stredRicar1, stredRicar2, bopPercentuale, bopRicarico, bopScorporaIva, stredArrotond, ds, bckNetto, lCoddest, "")

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Runs the price update in two passes over LISTINI. The first pass filters rows and prices
    ''' them through SetPublicVarEx. When bckElaborazione is False, each row is first priced, then
    ''' confirmed through SALTALIST:, and existing targets are reported. When it is True, existing
    ''' targets are dropped silently before pricing. After an optional review, the second pass hands
    ''' each surviving row to ElaborazioneEx. Returns False when validation fails, nothing is found
    ''' or the review is cancelled.
    ''' </summary>
    Public Overridable Function ElaboraEx(ByVal lTipoElaborazione As Integer, _
                                          ByVal stredConto As String, _
                                          ByVal stredCodlavo As String, _
                                          ByVal stredValpar As String, _
                                          ByVal stredDatagg As String, _
                                          ByVal stredFase As String, _
                                          ByVal stredListpar As String, _
                                          ByVal bopUltimaFase As Boolean, _
                                          ByVal bopSoloFase As Boolean, _
                                          ByVal stredListelab As String, _
                                          ByVal bopQualsiasiFase As Boolean, _
                                          ByVal stredValelab As String, _
                                          ByVal stredCodtpro As String, _
                                          ByVal stredCodlavOut As String, _
                                          ByVal stredScadprom As String, _
                                          ByVal bckAggiornalistini As Boolean, _
                                          ByVal bopValore As Boolean, _
                                          ByVal stredAppMis As String, _
                                          ByVal bckElaborazione As Boolean, _
                                          ByVal bckVisRisultati As Boolean, _
                                          ByVal bckAggiungiIVA As Boolean, _
                                          ByVal stredValore As String, _
                                          ByVal stredCambioelab As String, _
                                          ByVal stredCambiopar As String, _
                                          ByVal stredRicar1 As String, _
                                          ByVal stredRicar2 As String, _
                                          ByVal bopPercentuale As Boolean, _
                                          ByVal bopRicarico As Boolean, _
                                          ByVal bopScorporaIva As Boolean, _
                                          ByVal stredArrotond As String, _
                                          ByRef ds As DataSet, _
                                          ByVal bckNetto As Boolean, _
                                          ByVal lCoddest As Integer, _
                                          ByVal strDataListinoRiferim As String) As Boolean

        ' dCodvalore has indexes 0 to 9. Only 1 to 8 are filled before each AggiornaPrezzi call,
        ' all with the row's new value.
        Dim dDaQuant As Decimal, bAltroArticolo As Boolean, bCancRiga As Boolean, strUnmis As String = "", strDataAgg As String = ""
        Dim dCodvalore(9) As Decimal
        Try

            Dim oResult As Object = Nothing
            Dim oParArray As New System.Collections.ArrayList(New Object() {lTipoElaborazione, stredConto, stredCodlavo, stredValpar, stredDatagg, stredFase, stredListpar, bopUltimaFase, bopSoloFase, stredListelab, bopQualsiasiFase, stredValelab, stredCodtpro, stredCodlavOut, stredScadprom, bckAggiornalistini, bopValore, stredAppMis, bckElaborazione, bckVisRisultati, bckAggiungiIVA, stredValore, stredCambioelab, stredCambiopar, stredRicar1, stredRicar2, bopPercentuale, bopRicarico, bopScorporaIva, stredArrotond, ds, bckNetto, lCoddest, strDataListinoRiferim})
            ' A customisation may take over the whole run. Its dataset is copied back before its
            ' result is returned.
            If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod, oParArray, oResult) Then

                ' Index 30 of oParArray holds the ds argument, so a customisation can hand back
                ' its own dataset.
                ds = oParArray(30)
                Return oResult

            End If
            ' Set before validation. The Finally block clears it again, including on the early
            ' returns below.
            bElabInCorso = True

            If Not TestPreElaboraEx(lTipoElaborazione, stredConto, stredCodlavo, stredValpar, stredDatagg, stredFase, stredListpar, bopUltimaFase, bopSoloFase, stredListelab, bopQualsiasiFase, stredValelab, stredCodtpro, stredCodlavOut, stredScadprom, bckAggiornalistini, bopValore, stredAppMis, bckElaborazione, bckVisRisultati, bckAggiungiIVA, stredValore, stredCambioelab, stredCambiopar, stredRicar1, stredRicar2, bopPercentuale, bopRicarico, bopScorporaIva, stredArrotond, lCoddest) Then
                Return False
            End If

            ' STATUSBAR: events only update the status text; the first loop below sends one for
            ' each row.
            ThrowRemoteEvent(New NTSEventArgs("STATUSBAR:", oApp.Tr(Me, 129013709083854110, "Selezione articoli/listini in corso...")))

            ' Values of the previous row, used to spot a repeated variant row. dPrevDaquant starts
            ' at -1 and bPrevAltroArticolo at False, so the first row can never match.
            Dim strPrevCodart As String = "", bPrevAltroArticolo As Boolean = False, dPrevDaquant As Decimal = -1, strPrevUnmis As String = "", strPrevDatagg As String = "1/1/1899"

            ' strDataListinoRiferim goes into the slot where other queries here receive the update
            ' date. stredDatagg is applied afterwards, in the validity filter of the loop below.
            Call oCldElar.GetElaboraEx(strDittaCorrente, lTipoElaborazione, bSeleziona, strAdocQuery, strWhereFiar, stredConto, stredCodlavo, stredValpar, strDataListinoRiferim, stredFase, stredListpar, bopUltimaFase, bopSoloFase, stredListelab, bopQualsiasiFase, strTipoPromo, lPromo, ds, lCoddest)

            ' The loops below write the xx_ columns, so they must exist first. dsShared must also
            ' point at this dataset before VrisApri is used for the review.
            AggiungiColonneUnbound(ds)
            dsShared = ds

            ' An empty result ends the run with a message; the Finally block still clears
            ' bElabInCorso.
            If ds.Tables("LISTINI").Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128687057290481925, "Non esistono dati con queste caratteristiche.")))
                Return False
            End If

            Dim dr As DataRow
            ' Rows are removed with Delete. For rows that were not newly added, Delete only marks
            ' them, so the index stays aligned with the table until AcceptChanges runs after the
            ' loop.
            For nRowCount As Integer = 0 To ds.Tables("LISTINI").Rows.Count - 1
                ThrowRemoteEvent(New NTSEventArgs("STATUSBAR:", oApp.Tr(Me, 128673200280482132L, "Elaborazione in corso... Record |" & (nRowCount + 1) & "| di |" & ds.Tables("LISTINI").Rows.Count & "|")))
                dr = ds.Tables("LISTINI").Rows(nRowCount)

                ' For types 6 and 7 a typed account replaces the row's account. The existence
                ' checks and the write below then refer to the target account.
                Select Case lTipoElaborazione
                    Case 6, 7
                        If NTSCInt(stredConto) <> 0 Then
                            dr("lc_conto") = NTSCInt(stredConto)
                        End If

                End Select

                'CODICE INIZIALE "NUOVO LISTINO" 
                dr("xx_codartlistini") = dr("lc_codart")

                ' For variant-managed articles (ar_gesvar S), the code used for the new list may
                ' be the root code (ar_prevar N) or the root code plus the first variant
                ' (ar_prevar 1). Other ar_prevar values keep lc_codart. Example: root AB with
                ' variant 01 and prevar 1 gives AB01.
                bAltroArticolo = False
                If NTSCStr(dr("ar_gesvar")) = "S" Then
                    If NTSCStr(dr("ar_codroot")) <> "" Then
                        Select Case NTSCStr(dr("ar_prevar"))
                            Case "N"
                                dr("xx_codartlistini") = NTSCStr(dr("ar_codroot"))
                            Case "1"
                                dr("xx_codartlistini") = NTSCStr(dr("ar_codroot")) & NTSCStr(dr("ar_codvar1"))
                        End Select
                    Else
                        ' A variant article with no root code and prevar 1 or S cannot build its
                        ' list code, so the row is dropped.
                        If NTSCStr(dr("ar_prevar")) = "1" Or NTSCStr(dr("ar_prevar")) = "S" Then
                            bCancRiga = True
                            GoTo CancellaRiga
                        End If
                    End If
                    ' Rows whose prevar asks for a root-based code are flagged. Adjacent rows that
                    ' map to the same code can then be deduplicated below.
                    If NTSCStr(dr("ar_prevar")) = "N" Or NTSCStr(dr("ar_prevar")) = "1" Then
                        bAltroArticolo = True
                    End If
                End If


                ' The quantity, unit and date kept here are compared with the next row, even if
                ' this row is dropped later on.
                dDaQuant = NTSCDec(dr("lc_daquant"))
                strUnmis = NTSCStr(dr("lc_unmis"))

                ' The row's start date becomes a short date string, with 1/1/1900 as fallback, so
                ' that NTSCDate can compare it with strPrevDatagg.
                strDataAgg = NTSCStr(IIf(NTSCDate(dr("lc_datagg")).ToShortDateString = "", "1/1/1900", NTSCDate(dr("lc_datagg")).ToShortDateString))

                If bAltroArticolo Then
                    ' Only the immediately previous row is compared. A flagged row is dropped when
                    ' it matches the row before it on list code, band start, unit and start date.
                    ' The order of rows from GetElaboraEx therefore decides which one survives.
                    If bPrevAltroArticolo = True And NTSCStr(dr("xx_codartlistini")) = strPrevCodart And dDaQuant = dPrevDaquant And strUnmis = strPrevUnmis And NTSCDate(strDataAgg) = NTSCDate(strPrevDatagg) Then
                        'BPERALTROARTILO SERVE PER CONSIDERARE IL CODICE PADRE VARIANTE. QUINDI VADO A SCARTARE IL RECORD DEL CODICE VARIANTE.
                        bCancRiga = True
                        GoTo CancellaRiga
                    End If
                End If

                ' For these types, a row with a quantity band keeps that band in
                ' xx_daquant/xx_aquant. It must also be valid on the update date, meaning
                ' lc_datagg <= stredDatagg <= lc_datscad. Example: a row valid from 01/01 to 31/12
                ' is kept for 15/06. A row without a band gets the full range 0 to 9999999999.
                If lTipoElaborazione = 1 Or lTipoElaborazione = 4 Or _
                   lTipoElaborazione = 5 Or lTipoElaborazione = 6 Or lTipoElaborazione = 7 Then

                    If NTSCStr(dr("lc_daquant")) <> "" Then
                        dr("xx_daquant") = NTSCDec(dr("lc_daquant"))
                        dr("xx_aquant") = NTSCDec(dr("lc_aquant"))
                        If Not (NTSCDate(dr("lc_datagg")) <= NTSCDate(stredDatagg) And NTSCDate(dr("lc_datscad")) >= NTSCDate(stredDatagg)) Then
                            bCancRiga = True
                            GoTo CancellaRiga
                        End If
                    Else
                        dr("xx_daquant") = 0
                        dr("xx_aquant") = NTSCDec(9999999999.0)
                    End If

                End If

                ' In the pre-elaboration step the price is computed first, and then the user
                ' decides row by row. In the elaboration step further down the order is reversed,
                ' so rows whose target already exists are dropped without being priced.
                If Not bckElaborazione Then 'STEP PER LA PREELABORAZIONE
                    SetPublicVarEx(NTSCStr(dr("xx_codartlistini")), ds.Tables("LISTINI").Rows(nRowCount), _
                                 lTipoElaborazione, stredValelab, bopValore, stredAppMis, stredListelab, stredConto, strDataListinoRiferim, stredCodlavo, bckAggiungiIVA, stredValore, stredListpar, stredCambioelab, stredValpar, stredCambiopar, stredRicar1, stredRicar2, bopPercentuale, bopRicarico, bopScorporaIva, stredArrotond, bckNetto)


                    'METTO IL VALORE CALCOLATO NEL DATASET************************************************************
                    dIneaNuovovalore = NTSCDec(ds.Tables("LISTINI").Rows(nRowCount)("xx_nuovovalore"))
                    ' nRichiesta is read right after this event, so it must be set while the event
                    ' is handled. dIneaNuovovalore was loaded just before, so the handling code
                    ' sees the computed value.
                    ThrowRemoteEvent(New NTSEventArgs("SALTALIST:", ""))

                    Select Case nRichiesta
                        ' Answer 0 stops the run for the remaining rows. This row and all later
                        ' ones are marked deleted and the loop ends, so only the rows already
                        ' handled stay in the result.
                        Case 0
                            'Cancello il record con questo listino e tutti quelli successivi a questi
                            For nCountCancellaRow As Integer = nRowCount To ds.Tables("LISTINI").Rows.Count - 1
                                ds.Tables("LISTINI").Rows(nCountCancellaRow).Delete()
                            Next

                            Exit For 'ESCO DAL CICLO FOR CHE SCANDISCE I LISTINI
                        ' Answer 1 skips only this row.
                        Case 1
                            'Salto il record con questo listino
                            bCancRiga = True
                            GoTo CancellaRiga

                        Case Else
                            ' Any other answer keeps the row. The value written back is
                            ' dIneaNuovovalore, which may have been changed while the event was
                            ' handled.
                            ds.Tables("LISTINI").Rows(nRowCount)("xx_nuovovalore") = dIneaNuovovalore

                    End Select


                    ' Types 1, 4 and 5 check the target list stredListelab with account 0, using
                    ' xx_daquant as band start. The other types check the row's own list number
                    ' with the typed account and lc_daquant. A match means the target already
                    ' exists, so the row is reported and dropped.
                    If lTipoElaborazione = 1 Or lTipoElaborazione = 4 Or lTipoElaborazione = 5 Then
                        If ListinoGiaPresente(NTSCStr(dr("xx_codartlistini")), "0", stredValelab, stredCodtpro, stredListelab, stredDatagg, NTSCDec(dr("xx_daquant")), stredCodlavOut, NTSCStr(dr("lc_unmis")), NTSCStr(dr("lc_fase")), NTSCInt(dr("lc_coddest"))) Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128687079185190468, "Listino già esistente con queste caratteristiche.")))
                            bCancRiga = True
                            GoTo CancellaRiga
                        End If
                    Else
                        If ListinoGiaPresente(NTSCStr(dr("xx_codartlistini")), stredConto, stredValelab, stredCodtpro, NTSCStr(dr("lc_listino")), stredDatagg, NTSCDec(dr("lc_daquant")), stredCodlavOut, NTSCStr(dr("lc_unmis")), NTSCStr(dr("lc_fase")), NTSCInt(dr("lc_coddest"))) Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128687079106881663, "Listino già esistente con queste caratteristiche.")))
                            bCancRiga = True
                            GoTo CancellaRiga
                        End If
                    End If

                Else
                    ' Elaboration step. It runs the same existence test as above but without a
                    ' message, before pricing, so existing targets are never recomputed.
                    If lTipoElaborazione = 1 Or lTipoElaborazione = 4 Or lTipoElaborazione = 5 Then
                        If ListinoGiaPresente(NTSCStr(dr("xx_codartlistini")), "0", stredValelab, stredCodtpro, stredListelab, stredDatagg, NTSCDec(dr("xx_daquant")), stredCodlavOut, NTSCStr(dr("lc_unmis")), NTSCStr(dr("lc_fase")), NTSCInt(dr("lc_coddest"))) Then
                            bCancRiga = True
                            GoTo CancellaRiga
                        End If
                    Else
                        If ListinoGiaPresente(NTSCStr(dr("xx_codartlistini")), stredConto, stredValelab, stredCodtpro, NTSCStr(dr("lc_listino")), stredDatagg, NTSCDec(dr("lc_daquant")), stredCodlavOut, NTSCStr(dr("lc_unmis")), NTSCStr(dr("lc_fase")), NTSCInt(dr("lc_coddest"))) Then
                            bCancRiga = True
                            GoTo CancellaRiga
                        End If
                    End If
                    'STEP PER LA ELABORAZIONE
                    SetPublicVarEx(NTSCStr(dr("xx_codartlistini")), ds.Tables("LISTINI").Rows(nRowCount), _
                                   lTipoElaborazione, stredValelab, bopValore, stredAppMis, stredListelab, stredConto, strDataListinoRiferim, stredCodlavo, bckAggiungiIVA, stredValore, stredListpar, stredCambioelab, stredValpar, stredCambiopar, stredRicar1, stredRicar2, bopPercentuale, bopRicarico, bopScorporaIva, stredArrotond, bckNetto)

                End If

                ' lc_prezzo is overwritten with the current price that PrezzoAttualeEx found
                ' during SetPublicVarEx. It serves as the old price for xx_percvar below. Rows
                ' that jump to CancellaRiga never reach this line.
                dr("lc_prezzo") = dIneaPrezzoattuale

                'SE VIENE EFFETTUATA LA CANCELLAZIONE CANCELLO IL RECORD CORRENTE...
CancellaRiga:

                ' This read must come before the Delete below, because reading a field of a
                ' deleted row through its current version throws.
                strPrevCodart = NTSCStr(dr("xx_codartlistini"))

                If bCancRiga Then
                    ds.Tables("LISTINI").Rows(nRowCount).Delete()
                    bCancRiga = False
                End If
                ' The previous-row values are updated for dropped rows too, so a dropped row still
                ' counts as the predecessor of the next one.
                bPrevAltroArticolo = bAltroArticolo
                dPrevDaquant = dDaQuant
                strPrevUnmis = strUnmis
                strPrevDatagg = strDataAgg
                dr = Nothing
            Next

            ' Removes the rows marked deleted, so the next loop sees only the survivors, and
            ' accepts the edits made so far.
            ds.Tables("LISTINI").AcceptChanges()

            Dim dr1 As DataRow
            Dim nRiga As Integer
            For nRiga = 0 To ds.Tables("LISTINI").Rows.Count - 1
                dr1 = ds.Tables("LISTINI").Rows(nRiga)
                ' Percentage change from the old price. Rows with an old price of 0 or less keep
                ' the 0 set in AggiungiColonneUnbound. Example: old 10.00 and new 11.50 give
                ' (11.50 - 10.00) / 10.00 * 100 = 15.00.
                If NTSCDec(dr1("lc_prezzo")) > 0 Then
                    dr1("xx_percvar") = ArrDbl(((NTSCDec(dr1("xx_nuovovalore")) - NTSCDec(dr1("lc_prezzo"))) / NTSCDec(dr1("lc_prezzo"))) * 100, 2)
                End If
                dr1 = Nothing
            Next

            ' Accepting again means the review starts with no pending changes. VrisTestPreSalva
            ' then sees only the edits made during the review.
            ds.Tables("LISTINI").AcceptChanges()

            ' When results are to be shown, the user reviews the table before anything is passed
            ' on. A cancelled review ends the run with False.
            If bckVisRisultati Then
                ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 128696607223447641, "Preelaborazione completata. " & vbCrLf & "Saranno visualizzati gli articoli trattati con vecchio e nuovo listino" & vbCrLf & "e, se confermati, i dati saranno riversati sull'archivio.")))

                If Not VisualizzaRisultati() Then
                    Return False
                End If
            End If

            ' Second pass: hands over the surviving rows. It includes values changed during the
            ' review, since the review works on dsShared, which is this same dataset.
            For nRowCount As Integer = 0 To ds.Tables("LISTINI").Rows.Count - 1
                dr = ds.Tables("LISTINI").Rows(nRowCount)
                ' With all promotions, each row goes out with its own promotion code. stredCodtpro
                ' is a local copy, so the value lasts until the next row overwrites it.
                If strTipoPromo = "T" Then
                    'NON SERVE PER TUTTO IL DATASET SERVE SOLO PER IL RECORD CORRENTE
                    stredCodtpro = NTSCStr(ds.Tables("LISTINI").Rows(nRowCount)("lc_codtpro"))
                End If
                ' In the pre-elaboration step every surviving row is handed over, whatever its new
                ' value. In the elaboration step zero values go out only for types 1, 4 and 5, and
                ' only when bAggPrezzi0 is True.
                If Not bckElaborazione Then 'STEP PER LA PREELABORAZIONE
                    ElaborazioneEx(NTSCStr(dr("xx_codartlistini")), ds.Tables("LISTINI").Rows(nRowCount), lTipoElaborazione, stredCodlavOut, stredListelab, stredValelab, stredCodtpro, stredDatagg, stredScadprom)

                    If lTipoElaborazione = 1 Or lTipoElaborazione = 4 _
                    Or lTipoElaborazione = 5 Then
                        ' AggiornaPrezzi is also called only when the target is list 1, the update
                        ' option is on and the article has a price group (ar_codpdon). The new
                        ' value is placed in slots 1 to 8.
                        If NTSCInt(stredListelab) = 1 And bckAggiornalistini = True Then
                            If NTSCInt(dr("ar_codpdon")) <> 0 Then
                                For I As Integer = 1 To 8
                                    dCodvalore(I) = NTSCDec(dr("xx_nuovovalore"))
                                Next I

                                CType(oCleComm, CLELBMENU).AggiornaPrezzi(strDittaCorrente, _
                                                                          NTSCInt(dr("ar_codpdon")), _
                                                                          NTSCStr(dr("xx_codartlistini")), _
                                                                          NTSCInt(dr("lc_fase")), _
                                                                          NTSCInt(stredValelab), _
                                                                          NTSCStr(dr("lc_unmis")), _
                                                                          NTSCDec(dr("lc_perqta")), _
                                                                          NTSCDec(dr("lc_daquant")), _
                                                                          NTSCDec(dr("lc_aquant")), _
                                                                          NTSCDate(stredDatagg), _
                                                                          NTSCInt(stredCodlavOut), _
                                                                          NTSCStr(dr("lc_netto")), _
                                                                          dCodvalore, _
                                                                          False)
                            End If
                        End If
                    End If
                Else 'STEP PER LA ELABORAZIONE
                    If lTipoElaborazione = 1 Or lTipoElaborazione = 4 Or lTipoElaborazione = 5 Then
                        ' A zero new value is skipped here unless bAggPrezzi0 allows it.
                        If NTSCDec(dr("xx_nuovovalore")) <> 0 Or (NTSCDec(dr("xx_nuovovalore")) = 0 And bAggPrezzi0) Then

                            ElaborazioneEx(NTSCStr(dr("xx_codartlistini")), ds.Tables("LISTINI").Rows(nRowCount), lTipoElaborazione, stredCodlavOut, stredListelab, stredValelab, stredCodtpro, stredDatagg, stredScadprom)

                            If NTSCInt(stredListelab) = 1 And bckAggiornalistini = True Then
                                If NTSCInt(dr("ar_codpdon")) <> 0 Then
                                    For I As Integer = 1 To 8
                                        dCodvalore(I) = NTSCDec(dr("xx_nuovovalore"))
                                    Next I

                                    CType(oCleComm, CLELBMENU).AggiornaPrezzi(strDittaCorrente, _
                                                                              NTSCInt(dr("ar_codpdon")), _
                                                                              NTSCStr(dr("xx_codartlistini")), _
                                                                              NTSCInt(dr("lc_fase")), _
                                                                              NTSCInt(stredValelab), _
                                                                              NTSCStr(dr("lc_unmis")), _
                                                                              NTSCDec(dr("lc_perqta")), _
                                                                              NTSCDec(dr("lc_daquant")), _
                                                                              NTSCDec(dr("lc_aquant")), _
                                                                              NTSCDate(stredDatagg), _
                                                                              NTSCInt(stredCodlavOut), _
                                                                              NTSCStr(dr("lc_netto")), _
                                                                              dCodvalore, _
                                                                              False)
                                End If
                            End If
                        End If
                    Else
                        ' In the elaboration step, types other than 1, 4 and 5 skip rows whose new
                        ' value is 0.
                        If NTSCDec(dr("xx_nuovovalore")) <> 0 Then
                            ElaborazioneEx(NTSCStr(dr("xx_codartlistini")), ds.Tables("LISTINI").Rows(nRowCount), lTipoElaborazione, stredCodlavOut, stredListelab, stredValelab, stredCodtpro, stredDatagg, stredScadprom)
                        End If
                    End If
                End If
                dr = Nothing
            Next

            bElabInCorso = False
            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        Finally
            bElabInCorso = False
        End Try

    End Function

    ''' <summary>
    ''' Builds a .NET numeric format string for unit prices: "#,##0", then a decimal point and one 0
    ''' per decimal. Code 0 uses oApp.NDecPrzUn, and any other code uses oApp.NDecPrzUnVal,
    ''' whichever currency it is. Example: 3 decimals give "#,##0.000", and 0 decimals give "#,##0".
    ''' </summary>
    Public Overridable Function TrovaFmtPrz(Optional ByVal nCodvalu As Integer = 0) As String
        Dim I As Integer, strFmt As String

        Try

            strFmt = "#,##0"
            If nCodvalu = 0 Then
                If oApp.NDecPrzUn > 0 Then
                    strFmt = strFmt & "."
                End If
                For I = 1 To oApp.NDecPrzUn
                    strFmt = strFmt & "0"
                Next
            Else
                If oApp.NDecPrzUnVal > 0 Then
                    strFmt = strFmt & "."
                End If
                For I = 1 To oApp.NDecPrzUnVal
                    strFmt = strFmt & "0"
                Next
            End If

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
        End Try
        Return strFmt

    End Function

    ''' <summary>
    ''' Checks a work code against TABLAVO. Code 0 is accepted with an empty description. An unknown
    ''' code returns False with the message in strErr; otherwise strDescr receives the description.
    ''' </summary>
    Public Overridable Function edCodlavo_Validated(ByVal nCod As Integer, ByRef strDescr As String, ByRef strErr As String) As Boolean
        Dim strDescrCod As String = "", dttTmp As DataTable = Nothing

        Try

            If nCod <> 0 Then
                If Not oCldElar.ValCodiceDb(NTSCStr(nCod), strDittaCorrente, "TABLAVO", "N", strDescrCod, dttTmp, "", "", "") Then
                    strErr = oApp.Tr(Me, 128450577437473574, "Codice lavorazione inesistente.")
                    Return False
                Else
                    strDescr = strDescrCod
                End If
            Else
                strDescr = ""
            End If

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Same check as edCodlavo_Validated, applied to the work code given to the new list.
    ''' </summary>
    Public Overridable Function edCodlavOut_Validated(ByVal nCod As Integer, _
                                                      ByRef strDescr As String, _
                                                      ByRef strErr As String) As Boolean
        Dim strDescrCod As String = "", dttTmp As DataTable = Nothing

        Try

            If nCod <> 0 Then
                If Not oCldElar.ValCodiceDb(NTSCStr(nCod), strDittaCorrente, "TABLAVO", "N", strDescrCod, dttTmp, "", "", "") Then
                    strErr = oApp.Tr(Me, 128686390394284041, "Codice lavorazione inesistente.")
                    Return False
                Else
                    strDescr = strDescrCod
                End If
            Else
                strDescr = ""
            End If

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Same pattern for the promotion code, checked against TABTPRO.
    ''' </summary>
    Public Overridable Function edCodtpro_Validated(ByVal nCod As Integer, _
                                                    ByRef strDescr As String, _
                                                    ByRef strErr As String) As Boolean
        Dim strDescrCod As String = "", dttTmp As DataTable = Nothing

        Try

            If nCod <> 0 Then
                If Not oCldElar.ValCodiceDb(NTSCStr(nCod), strDittaCorrente, "TABTPRO", "N", strDescrCod, dttTmp, "", "", "") Then
                    strErr = oApp.Tr(Me, 128686390353001833, "Codice promozione inesistente.")
                    Return False
                Else
                    strDescr = strDescrCod
                End If
            Else
                strDescr = ""
            End If

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Checks the account in ANAGRA and its kind in an_tipo. Kind S is always refused. Kind C is
    ''' refused when the supplier option is chosen, and kind F when the customer option is chosen.
    ''' Code 0 is accepted with an empty description.
    ''' </summary>
    Public Overridable Function edConto_Validated(ByVal nCod As Integer, _
                                                  ByRef strDescr As String, _
                                                  ByRef strErr As String, _
                                                  ByVal bopFornitori As Boolean, _
                                                  ByVal bopClienti As Boolean) As Boolean
        Dim dttTmp As New DataTable, strDescrcod As String = ""

        Try
            If NTSCInt(nCod) <> 0 Then

                If Not oCldElar.ValCodiceDb(NTSCStr(nCod), strDittaCorrente, "ANAGRA", "N", strDescrcod, dttTmp, "", "", "") Then
                    'ERRORE I ENTITA' NON ESISTENTE
                    strErr = oApp.Tr(Me, 128686352583847185, "Codice cliente/fornitore inesistente.")
                    Return False
                End If
                'PER NON FAR SELEZIONARE LE AZIENDE SOTTOCONTO
                Select Case NTSCStr(dttTmp.Rows(0)("an_tipo"))
                    ' Kind S is refused whatever type option is chosen.
                    Case "S"
                        strErr = oApp.Tr(Me, 128686360580242149, "Il numero conto non può far parte dei sottoconti.")
                        Return False
                    Case "C"
                        If bopFornitori Then
                            'NON PUO SELEZIONARE UN FORNITORE
                            strErr = oApp.Tr(Me, 128686360737396009, "Fornitore non valido.")
                            Return False
                        End If
                    Case "F"
                        If bopClienti Then
                            'NON PUO SELEZIONARE UN CLIENTE
                            strErr = oApp.Tr(Me, 128686360913001765, "Cliente non valido.")
                            Return False
                        End If
                End Select

                strDescr = strDescrcod
            Else
                strDescr = ""
            End If

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Currency check against TABVALU. Code 0 means no currency and is accepted with an empty
    ''' description.
    ''' </summary>
    Public Overridable Function edValelab_Validated(ByVal nCod As Integer, _
                                                    ByRef strDescr As String, _
                                                    ByRef strErr As String) As Boolean
        Dim strDescrCod As String = "", dttTmp As DataTable = Nothing

        Try

            If nCod <> 0 Then
                If Not oCldElar.ValCodiceDb(NTSCStr(nCod), strDittaCorrente, "TABVALU", "N", strDescrCod, dttTmp, "", "", "") Then
                    'ERRORE I ENTITA' NON ESISTENTE
                    strErr = oApp.Tr(Me, 128686390263400677, "Codice valuta inesistente.")
                    Return False
                End If
                strDescr = strDescrCod
            Else
                strDescr = ""
            End If

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Same currency check, applied to the source list's currency.
    ''' </summary>
    Public Overridable Function edValpar_Validated(ByVal nCod As Integer, _
                                                   ByRef strDescr As String, _
                                                   ByRef strErr As String) As Boolean
        Dim strDescrCod As String = "", dttTmp As DataTable = Nothing

        Try

            If nCod <> 0 Then
                If Not oCldElar.ValCodiceDb(NTSCStr(nCod), strDittaCorrente, "TABVALU", "N", strDescrCod, dttTmp, "", "", "") Then
                    'ERRORE I ENTITA' NON ESISTENTE
                    strErr = oApp.Tr(Me, 128686390222587585, "Codice valuta inesistente.")
                    Return False
                End If
                strDescr = strDescrCod
            Else
                strDescr = ""
            End If

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Checks an article selection list code against TABLSAR, with the same rules as the other
    ''' validators.
    ''' </summary>
    Public Overridable Function edCodlsar_Validated(ByVal nCod As Integer, _
                                                    ByRef strDescr As String, _
                                                    ByRef strErr As String) As Boolean
        Dim strDescrCod As String = "", dttTmp As DataTable = Nothing

        Try

            If nCod <> 0 Then
                If Not oCldElar.ValCodiceDb(NTSCStr(nCod), strDittaCorrente, "TABLSAR", "N", strDescrCod, dttTmp, "", "", "") Then
                    'ERRORE I ENTITA' NON ESISTENTE
                    strErr = oApp.Tr(Me, 130384872942421572, "Codice lista selezionata articoli inesistente.")
                    Return False
                End If
                strDescr = strDescrCod
            Else
                strDescr = ""
            End If

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' This reads the exchange rate from oCldElar for nCod and strValid into strCambio.
    ''' </summary>
    Public Overridable Function CercaCambioDiOggi(ByVal nCod As Integer, _
                                                  ByVal strValid As String, _
                                                  ByRef strCambio As String) As Boolean
        Try

            Dim dCambio As Decimal
            dCambio = oCldElar.CercaCambioDiOggi(nCod, strValid)
            ' The rate is returned as text for the form. The function returns True unless an error
            ' occurs.
            strCambio = NTSCStr(dCambio)
            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Option-based wrapper of SetPublicVarEx. It converts the type options and passes everything
    ''' else on unchanged.
    ''' </summary>
    Public Overridable Sub SetPublicVar(ByVal strCodartList As String, _
                                        ByVal dtrTmp As DataRow, _
                                        ByVal bopGenerico As Boolean, _
                                        ByVal stredValelab As String, _
                                        ByVal bopValore As Boolean, _
                                        ByVal stredAppMis As String, _
                                        ByVal stredListelab As String, _
                                        ByVal stredConto As String, _
                                        ByVal stredDatagg As String, _
                                        ByVal stredCodlavo As String, _
                                        ByVal bckAggiungiIVA As Boolean, _
                                        ByVal stredValore As String, _
                                        ByVal stredListpar As String, _
                                        ByVal stredCambioelab As String, _
                                        ByVal stredValpar As String, _
                                        ByVal stredCambiopar As String, _
                                        ByVal stredRicar1 As String, _
                                        ByVal stredRicar2 As String, _
                                        ByVal bopPercentuale As Boolean, _
                                        ByVal bopRicarico As Boolean, _
                                        ByVal bopScorporaIva As Boolean, _
                                        ByVal stredArrotond As String, _
                                        ByVal bopGenericoDaClienti As Boolean, _
                                        ByVal bopGenericoDaFornitori As Boolean, _
                                        ByVal bckNetto As Boolean, _
                                        ByVal bopClienti As Boolean, _
                                        ByVal bopFornitori As Boolean)

        Dim lTipoElaborazione As Integer = 0

        Try

            lTipoElaborazione = oCldElar.ConversioneOptionInCombo(bopGenerico, bopClienti, bopFornitori, bopGenericoDaClienti, bopGenericoDaFornitori)
            SetPublicVarEx(strCodartList, dtrTmp, lTipoElaborazione, stredValelab, bopValore, stredAppMis, stredListelab, stredConto, stredDatagg, stredCodlavo, bckAggiungiIVA, stredValore, stredListpar, stredCambioelab, stredValpar, stredCambiopar, stredRicar1, stredRicar2, bopPercentuale, bopRicarico, bopScorporaIva, stredArrotond, bckNetto)

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Prices one row. It loads the Inea fields, gets the base price into xx_prezzobase
    ''' (PrezzoBaseEx) and the current price (PrezzoAttualeEx), and optionally adds VAT. It then
    ''' sets xx_nuovovalore, either by adding a fixed amount or through ArrotondamentoPrezzo. For
    ''' types 6 and 7 the row is also pointed at the typed account, with list 0. The new value is
    ''' derived from xx_prezzobase as left by PrezzoBaseEx and the VAT step, so that order must be
    ''' kept.
    ''' </summary>
    Public Overridable Sub SetPublicVarEx(ByVal strCodartList As String, _
                                        ByVal dtrTmp As DataRow, _
                                        ByVal lTipoElaborazione As Integer, _
                                        ByVal stredValelab As String, _
                                        ByVal bopValore As Boolean, _
                                        ByVal stredAppMis As String, _
                                        ByVal stredListelab As String, _
                                        ByVal stredConto As String, _
                                        ByVal stredDatagg As String, _
                                        ByVal stredCodlavo As String, _
                                        ByVal bckAggiungiIVA As Boolean, _
                                        ByVal stredValore As String, _
                                        ByVal stredListpar As String, _
                                        ByVal stredCambioelab As String, _
                                        ByVal stredValpar As String, _
                                        ByVal stredCambiopar As String, _
                                        ByVal stredRicar1 As String, _
                                        ByVal stredRicar2 As String, _
                                        ByVal bopPercentuale As Boolean, _
                                        ByVal bopRicarico As Boolean, _
                                        ByVal bopScorporaIva As Boolean, _
                                        ByVal stredArrotond As String, _
                                        ByVal bckNetto As Boolean)


        Dim nNDec As Integer, decIva As Decimal, ods As DataSet = Nothing

        Try

            With dtrTmp
                ' Cleared for each row, so a description from the previous row never carries over.
                strIneaDatabase = ""

                Select Case lTipoElaborazione
                    ' Types 2 to 7 price an existing specific row: its own account, destination,
                    ' band and validity are used, and the band is copied into the xx_ columns.
                    ' Other types take the article code from ar_codart and the band that ElaboraEx
                    ' already put into xx_daquant/xx_aquant.
                    Case 2, 3, 4, 5, 6, 7
                        strIneaCodart = NTSCStr(.Item("lc_codart"))
                        lIneaConto = NTSCInt(.Item("lc_conto"))
                        lIneaCoddest = NTSCInt(.Item("lc_coddest"))
                        strIneaDatabase = "Dal " & NTSCDate(.Item("lc_datagg")).ToShortDateString() & " al " & NTSCDate(.Item("lc_datscad")).ToShortDateString()
                        strIneaDataattuale = "Dal " & NTSCDate(.Item("lc_datagg")).ToShortDateString() & " al " & NTSCDate(.Item("lc_datscad")).ToShortDateString()
                        dIneaDaquant = NTSCDec(.Item("lc_daquant"))
                        dIneaAquant = NTSCDec(.Item("lc_aquant"))
                        strIneaUnmis = NTSCStr(.Item("lc_unmis"))
                        .Item("xx_daquant") = NTSCStr(.Item("lc_daquant"))
                        .Item("xx_aquant") = NTSCStr(.Item("lc_aquant"))
                    Case Else
                        strIneaCodart = NTSCStr(.Item("ar_codart"))
                        lIneaConto = 0
                        lIneaCoddest = 0
                        dIneaDaquant = NTSCDec(.Item("xx_daquant"))
                        dIneaAquant = NTSCDec(.Item("xx_aquant"))
                        strIneaUnmis = NTSCStr(.Item("lc_unmis"))
                End Select

                nIneaCodvalu = NTSCInt(stredValelab)
                strIneaCodartListini = strCodartList
                strIneaNetto = NTSCStr(.Item("lc_netto"))


                nIneaFase = NTSCInt(.Item("lc_fase"))


                ' The row's destination is passed on: lc_coddest for types 2 to 7 and 0 otherwise.
                ' The base and current prices are then looked up for that destination.
                PrezzoBaseEx(dtrTmp, stredListpar, stredValelab, stredDatagg, stredCambioelab, lTipoElaborazione, stredConto, _
                              stredCodlavo, stredValpar, stredCambiopar, bckNetto, lCoddest:=lIneaCoddest)

                ' Runs after PrezzoBaseEx and overwrites strIneaDataattuale with the validity of
                ' the current price found, or with an empty string.
                PrezzoAttualeEx(dtrTmp, lTipoElaborazione, stredListelab, stredConto, stredDatagg, stredValelab, stredCodlavo, lIneaCoddest)

                ' Number of decimals used to round the new value, taken from the target currency.
                nNDec = oCldElar.TrovaNdecSuPrzUn(NTSCInt(stredValelab))


                ' Adds the article's VAT to the base price. Example: base 10.00 with rate 22 gives
                ' 10.00 * 122 / 100 = 12.20. A rate of 0, or no article row, leaves the base
                ' unchanged.
                If bckAggiungiIVA Then
                    'prendo l'iva dell'articolo...
                    decIva = 0
                    ' ods is filled by the data layer; only its first ARTICO row is used.
                    oCldElar.GetArtico(strDittaCorrente, NTSCStr(.Item("ar_codart")), ods)

                    If ods.Tables("ARTICO").Rows.Count <> 0 Then decIva = NTSCDec(ods.Tables("ARTICO").Rows(0)("tb_aliq"))

                    If decIva > 0 Then
                        'in questo caso prezzo pieno lordo
                        .Item("xx_prezzobase") = NTSCDec(.Item("xx_prezzobase")) * ((100 + decIva) / 100)
                    End If
                End If

                'METTO IL VALORE CALCOLATO NEL DATASET************************************************************
                If bopValore Then 'sono in incremento per valore
                    ' Fixed amount. With P it is added to the unit price. With S it is scaled by
                    ' ar_conver for the second unit. Any other value divides it by ar_qtacon2 for
                    ' the second package. Example: base 10, amount 2 and ar_conver 3 give 16. If
                    ' the second unit or package is blank, xx_nuovovalore keeps its previous
                    ' content.
                    If stredAppMis = "P" Then 'APPLICA SU PREZZO UNITARIO SEMPLICE
                        .Item("xx_nuovovalore") = ArrDbl(NTSCDec(.Item("xx_prezzobase")) + NTSCDec(stredValore), nNDec)
                    ElseIf stredAppMis = "S" Then 'APPLICA SU SECONDA UNITA' DI MISURA
                        If Trim(NTSCStr(.Item("ar_unmis2"))) <> "" Then
                            .Item("xx_nuovovalore") = ArrDbl(NTSCDec(.Item("xx_prezzobase")) + (NTSCDec(stredValore) * NTSCDec(.Item("ar_conver"))), nNDec)
                        End If
                    Else 'APPLICA SU SECONDA CONFEZIONE
                        If Trim(NTSCStr(.Item("ar_confez2"))) <> "" Then
                            .Item("xx_nuovovalore") = ArrDbl(NTSCDec(.Item("xx_prezzobase")) + (NTSCDec(stredValore) / NTSCDec(.Item("ar_qtacon2"))), nNDec)
                        End If
                    End If

                Else 'sono in incremento percentuale
                    ' Percentage path: ArrotondamentoPrezzo applies markups, margin, VAT removal
                    ' and the rounding step to the base price. The result is then rounded to the
                    ' currency's decimals.
                    .Item("xx_nuovovalore") = ArrDbl(ArrotondamentoPrezzo(NTSCStr(.Item("ar_codart")), NTSCDec(.Item("xx_prezzobase")), NTSCInt(stredValelab), stredRicar1, stredRicar2, bopPercentuale, bopRicarico, bopScorporaIva, stredArrotond, stredListelab), nNDec)
                End If


                ' For types 6 and 7 the row becomes a specific list: the typed account if one is
                ' given, list number 0 and type C or F. ElaborazioneEx later uses these values
                ' when handing the row over.
                Select Case lTipoElaborazione
                    'IN QUESTO CASO CONTROLLO SE GLI E' STATO DIGITATO UN CONTO
                    Case 6
                        If NTSCInt(stredConto) <> 0 Then .Item("lc_conto") = stredConto
                        .Item("lc_listino") = 0
                        .Item("lc_tipo") = "C"
                    Case 7
                        If NTSCInt(stredConto) <> 0 Then .Item("lc_conto") = stredConto
                        .Item("lc_listino") = 0
                        .Item("lc_tipo") = "F"
                End Select

            End With

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Overload without destination; it checks with lCoddest 0.
    ''' </summary>
    Public Overridable Function ListinoGiaPresente(ByVal strCodart As String, _
                                                   ByVal strConto As String, _
                                                   ByVal strCodvalu As String, _
                                                   ByVal strCodtpro As String, _
                                                   ByVal strListino As String, _
                                                   ByVal strDatagg As String, _
                                                   ByVal dDaQuant As Decimal, _
                                                   ByVal strCodlavo As String, _
                                                   ByVal strUnmis As String, _
                                                   ByVal strFase As String) As Boolean

        Try

            Return ListinoGiaPresente(strCodart, strConto, strCodvalu, strCodtpro, strListino, strDatagg, dDaQuant, strCodlavo, strUnmis, strFase, 0)

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Returns True when oCldElar finds at least one LISTINI row matching article, account,
    ''' currency, promotion, list, date, band start, work code, unit, phase and destination. A
    ''' customisation may answer instead.
    ''' </summary>
    Public Overridable Function ListinoGiaPresente(ByVal strCodart As String, _
                                                   ByVal strConto As String, _
                                                   ByVal strCodvalu As String, _
                                                   ByVal strCodtpro As String, _
                                                   ByVal strListino As String, _
                                                   ByVal strDatagg As String, _
                                                   ByVal dDaQuant As Decimal, _
                                                   ByVal strCodlavo As String, _
                                                   ByVal strUnmis As String, _
                                                   ByVal strFase As String, _
                                                   ByVal lCoddest As Integer) As Boolean
        Dim ods As DataSet = Nothing

        Try

            Dim oResult As Object = Nothing
            Dim oParArray As New System.Collections.ArrayList(New Object() {strCodart, strConto, strCodvalu, strCodtpro, strListino, strDatagg, dDaQuant, strCodlavo, strUnmis, strFase, lCoddest})
            If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod, oParArray, oResult) Then

                Return oResult

            End If


            Call oCldElar.ListinoGiaPresente(strDittaCorrente, strCodart, strConto, strCodvalu, strCodtpro, strListino, strDatagg, dDaQuant, strCodlavo, strUnmis, strFase, ods, lCoddest)

            ' Only the presence of a row matters; its contents are not read.
            If ods.Tables("LISTINI").Rows.Count = 0 Then
                Return False
            Else
                Return True
            End If

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Option-based wrapper of ElaborazioneEx. The customer and supplier options are passed as
    ''' False, so only the generic options take part in the conversion.
    ''' </summary>
    Public Overridable Sub Elaborazione(ByVal strCodart As String, _
                                        ByVal dtrTmp As DataRow, _
                                        ByVal bopGenerico As Boolean, _
                                        ByVal bopGenericoDaClienti As Boolean, _
                                        ByVal bopGenericoDaFornitori As Boolean, _
                                        ByVal stredCodlavOut As String, _
                                        ByVal stredListelab As String, _
                                        ByVal stredValelab As String, _
                                        ByVal stredCodtpro As String, _
                                        ByVal stredDatagg As String, _
                                        ByVal stredScadprom As String)

        Dim lTipoElaborazione As Integer = 1
        Try

            lTipoElaborazione = oCldElar.ConversioneOptionInCombo(bopGenerico, False, False, bopGenericoDaClienti, bopGenericoDaFornitori)

            ElaborazioneEx(strCodart, dtrTmp, lTipoElaborazione, stredCodlavOut, stredListelab, stredValelab, stredCodtpro, stredDatagg, stredScadprom)

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Passes one row's new price to CLELBMENU.ScriviPrezzo. Types 1, 4 and 5 target the typed list
    ''' stredListelab with account 0, a blank type and the band from the xx_ columns. Other types
    ''' target the row's own type, list and account, with the lc_ band. In both cases the price is
    ''' xx_nuovovalore and the start date is stredDatagg. The expiry is the row's lc_datscad when
    ''' there is no promotion, or stredScadprom when there is one.
    ''' </summary>
    Public Overridable Sub ElaborazioneEx(ByVal strCodart As String, _
                                        ByVal dtrTmp As DataRow, _
                                        ByVal lTipoElaborazione As Integer, _
                                        ByVal stredCodlavOut As String, _
                                        ByVal stredListelab As String, _
                                        ByVal stredValelab As String, _
                                        ByVal stredCodtpro As String, _
                                        ByVal stredDatagg As String, _
                                        ByVal stredScadprom As String)
        Try

            With dtrTmp
                Select Case lTipoElaborazione
                    Case 1, 4, 5
                        CType(oCleComm, CLELBMENU).ScriviPrezzo(strDittaCorrente, strCodart, NTSCInt(.Item("lc_fase")), NTSCInt(stredCodlavOut), _
                                                  " ", NTSCInt(stredListelab), 0, _
                                                  NTSCInt(stredValelab), NTSCStr(.Item("lc_unmis")), NTSCInt(stredCodtpro), _
                                                NTSCDec(.Item("xx_daquant")), _
                                                NTSCDate(stredDatagg), _
                                                NTSCDec(.Item("xx_nuovovalore")), _
                                                NTSCDate(NTSCStr(IIf(NTSCInt(stredCodtpro) = 0, NTSCDate(.Item("lc_datscad")).ToShortDateString, stredScadprom))), _
                                                NTSCDec(.Item("lc_perqta")), _
                                                NTSCDec(.Item("xx_aquant")), _
                                                NTSCStr(.Item("lc_note")), NTSCStr(.Item("lc_netto")), False, "", NTSCInt(.Item("lc_coddest")))

                    Case Else
                        ' Here the row's lc_tipo, lc_listino and lc_conto are used. For types 6
                        ' and 7, SetPublicVarEx has already set them to the target values.
                        CType(oCleComm, CLELBMENU).ScriviPrezzo(strDittaCorrente, strCodart, NTSCInt(.Item("lc_fase")), NTSCInt(stredCodlavOut), _
                                              NTSCStr(.Item("lc_tipo")), NTSCInt(.Item("lc_listino")), NTSCInt(.Item("lc_conto")), NTSCInt(stredValelab), NTSCStr(.Item("lc_unmis")), NTSCInt(stredCodtpro), _
                                            NTSCDec(.Item("lc_daquant")), _
                                            NTSCDate(stredDatagg), _
                                            NTSCDec(.Item("xx_nuovovalore")), _
                                            NTSCDate(NTSCStr(IIf(NTSCInt(stredCodtpro) = 0, NTSCDate(.Item("lc_datscad")).ToShortDateString, stredScadprom))), _
                                            NTSCDec(.Item("lc_perqta")), _
                                            NTSCDec(.Item("lc_aquant")), _
                                            NTSCStr(.Item("lc_note")), NTSCStr(.Item("lc_netto")), False, "", NTSCInt(.Item("lc_coddest")))
                End Select

            End With

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Option-based wrapper of PrezzoBaseEx with destination 0.
    ''' </summary>
    Public Overridable Sub PrezzoBase(ByVal dtrTmp As DataRow, _
                                      ByVal stredListpar As String, _
                                      ByVal stredValelab As String, _
                                      ByVal stredDatagg As String, _
                                      ByVal stredCambioelab As String, _
                                      ByVal bopGenerico As Boolean, _
                                      ByVal stredConto As String, _
                                      ByVal stredCodlavo As String, _
                                      ByVal stredValpar As String, _
                                      ByVal stredCambiopar As String, _
                                      ByVal bopGenericoDaClienti As Boolean, _
                                      ByVal bopGenericoDaFornitori As Boolean, _
                                      ByVal bckNetto As Boolean)


        Dim lTipoElaborazione As Integer = 0

        Try

            lTipoElaborazione = oCldElar.ConversioneOptionInCombo(bopGenerico, False, False, bopGenericoDaClienti, bopGenericoDaFornitori)
            PrezzoBaseEx(dtrTmp, stredListpar, stredValelab, stredDatagg, stredCambioelab, lTipoElaborazione, stredConto, stredCodlavo, stredValpar, stredCambiopar, bckNetto, 0)

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Overload without destination; it forwards with lCoddest 0.
    ''' </summary>
    Public Overridable Sub PrezzoBaseEx(ByVal dtrTmp As DataRow, _
                                      ByVal stredListpar As String, _
                                      ByVal stredValelab As String, _
                                      ByVal stredDatagg As String, _
                                      ByVal stredCambioelab As String, _
                                      ByVal lTipoElaborazione As Integer, _
                                      ByVal stredConto As String, _
                                      ByVal stredCodlavo As String, _
                                      ByVal stredValpar As String, _
                                      ByVal stredCambiopar As String, _
                                      ByVal bckNetto As Boolean)

        Try

            PrezzoBaseEx(dtrTmp, stredListpar, stredValelab, stredDatagg, stredCambioelab, lTipoElaborazione, stredConto, stredCodlavo, stredValpar, stredCambiopar, bckNetto, 0)

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Computes the base price of one row into xx_prezzobase and dIneaPrezzobase. Source list 0, -1
    ''' and -2 read the article's progressive costs: last cost, last cost with extra charges, and
    ''' average cost. A positive source list reads that list's price, converted between currencies.
    ''' For types 4 and 5, commercial-condition discounts can then reduce it. A customisation may
    ''' replace the method, in which case the row and the fields are left untouched.
    ''' </summary>
    Public Overridable Sub PrezzoBaseEx(ByVal dtrTmp As DataRow, _
                                      ByVal stredListpar As String, _
                                      ByVal stredValelab As String, _
                                      ByVal stredDatagg As String, _
                                      ByVal stredCambioelab As String, _
                                      ByVal lTipoElaborazione As Integer, _
                                      ByVal stredConto As String, _
                                      ByVal stredCodlavo As String, _
                                      ByVal stredValpar As String, _
                                      ByVal stredCambiopar As String, _
                                      ByVal bckNetto As Boolean, _
                                      ByVal lCoddest As Integer)

        Dim dSconto1 As Decimal, dSconto2 As Decimal, dSconto3 As Decimal, dSconto4 As Decimal, dSconto5 As Decimal, dSconto6 As Decimal
        Dim ods As DataSet = Nothing, decPrzUn As Decimal, strArticoOnLedes As String = "", lContoCorr As Integer
        Dim strTmp As String = ""

        Try

            Dim oResult As Object = Nothing
            Dim oParArray As New System.Collections.ArrayList(New Object() {dtrTmp, stredListpar, stredValelab, stredDatagg, stredCambioelab, lTipoElaborazione, stredConto, stredCodlavo, stredValpar, stredCambiopar, bckNetto, lCoddest})
            If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod, oParArray, oResult) Then

                Return

            End If

            With dtrTmp
                ' Reset first, so a missing source leaves 0 rather than a value from earlier.
                .Item("xx_prezzobase") = 0

                ' 0, -1 and -2 select cost-based sources instead of a list. Other negative values
                ' match neither branch and leave the base at 0.
                If NTSCInt(stredListpar) = 0 Or NTSCInt(stredListpar) = -1 Or NTSCInt(stredListpar) = -2 Then
                    'ULTIMO COSTO, COSTO CON ONERI ACCESSORI O COSTO MEDIO
                    Call oCldElar.GetPrezzoBase(strDittaCorrente, dtrTmp, ods)
                    If ods.Tables("LISTINI").Rows.Count <> 0 Then 'TRATTO NORMALE
                        If NTSCInt(stredListpar) = 0 Then
                            strTmp = "Ultimo costo"
                            If NTSCInt(stredValelab) <> 0 Then
                                ' With a target currency, the cost is converted with the typed
                                ' rate; without one it is taken as it is.
                                .Item("xx_prezzobase") = ConvPrezzoUnLireur(True, NTSCDec(ods.Tables("LISTINI").Rows(0)("apx_ultcos")), NTSCInt(stredValelab), stredDatagg, NTSCDec(stredCambioelab))
                            Else
                                .Item("xx_prezzobase") = NTSCDec(ods.Tables("LISTINI").Rows(0)("apx_ultcos"))
                            End If
                        ElseIf NTSCInt(stredListpar) = -1 Then 'COSTO CON ONERI ACCESSORI
                            strTmp = "Ultimo costo con oneri acc."
                            If NTSCInt(stredValelab) <> 0 Then
                                .Item("xx_prezzobase") = ConvPrezzoUnLireur(True, NTSCDec(ods.Tables("LISTINI").Rows(0)("apx_peucos")), NTSCInt(stredValelab), stredDatagg, NTSCDec(stredCambioelab))
                            Else
                                .Item("xx_prezzobase") = NTSCDec(ods.Tables("LISTINI").Rows(0)("apx_peucos"))
                            End If
                        Else
                            strTmp = "Costo medio"
                            ' Average cost: loaded value over loaded quantity, or, when either of
                            ' those is 0, initial stock value over initial stock. If both pairs
                            ' contain a zero, the base stays 0. Example: 500.00 over 100 units
                            ' gives 5.00.
                            If NTSCDec(ods.Tables("LISTINI").Rows(0)("apx_vqtalif")) <> 0 And NTSCDec(ods.Tables("LISTINI").Rows(0)("apx_qtalif")) <> 0 Then
                                .Item("xx_prezzobase") = NTSCDec(ods.Tables("LISTINI").Rows(0)("apx_vqtalif")) / NTSCDec(ods.Tables("LISTINI").Rows(0)("apx_qtalif"))
                            ElseIf NTSCDec(ods.Tables("LISTINI").Rows(0)("apx_vgiaini")) <> 0 And NTSCDec(ods.Tables("LISTINI").Rows(0)("apx_giaini")) <> 0 Then
                                'VALORE NON MEDIO DIVISO ESISTENZA INIZIALE
                                .Item("xx_prezzobase") = NTSCDec(ods.Tables("LISTINI").Rows(0)("apx_vgiaini")) / NTSCDec(ods.Tables("LISTINI").Rows(0)("apx_giaini"))
                            End If
                            If NTSCInt(stredValelab) <> 0 Then
                                .Item("xx_prezzobase") = ConvPrezzoUnLireur(True, NTSCDec(.Item("xx_prezzobase")), NTSCInt(stredValelab), stredDatagg, NTSCDec(stredCambioelab))
                            End If
                            ' Only the average cost is multiplied by lc_perqta. Example: 5.00 with
                            ' lc_perqta 10 gives 50.00.
                            If NTSCDec(.Item("xx_prezzobase")) <> 0 Then
                                .Item("xx_prezzobase") = NTSCDec(.Item("xx_prezzobase")) * NTSCDec(.Item("lc_perqta"))
                            End If
                        End If

                        ' For variant articles with prevar N or 1, strIneaDatabase names the
                        ' article whose progressives were read and its last load date.
                        If NTSCStr(.Item("ar_gesvar")) = "S" And (NTSCStr(.Item("ar_prevar")) = "N" Or NTSCStr(.Item("ar_prevar")) = "1") Then
                            If NTSCStr(ods.Tables("LISTINI").Rows(0)("apx_dtulcar")) = "" Then
                                strIneaDatabase = strTmp & " prelevato dai progressivi dell'articolo " & NTSCStr(ods.Tables("LISTINI").Rows(0)("apx_codart")) & ", data ultimo carico: (non presente)"
                            Else
                                strIneaDatabase = strTmp & " prelevato dai progressivi dell'articolo " & NTSCStr(ods.Tables("LISTINI").Rows(0)("apx_codart")) & ", data ultimo carico: " & NTSCDate(ods.Tables("LISTINI").Rows(0)("apx_dtulcar")).ToShortDateString
                            End If
                        End If
                    End If
                End If
                ' Source list. The lookup maps the article code the same way ElaboraEx does, so
                ' variant rows read the price of the root-based code.
                If NTSCInt(stredListpar) > 0 Then 'TRATTO NORMALE
                    strArticoOnLedes = NTSCStr(.Item("ar_codart"))
                    If NTSCStr(.Item("ar_gesvar")) = "S" Then
                        If NTSCStr(.Item("ar_codroot")) <> "" Then
                            Select Case NTSCStr(.Item("ar_prevar"))
                                Case "N"
                                    strArticoOnLedes = NTSCStr(.Item("ar_codroot"))
                                Case "1"
                                    strArticoOnLedes = NTSCStr(.Item("ar_codroot")) & NTSCStr(.Item("ar_codvar1"))
                            End Select
                        End If
                    End If
                    ' With all promotions, lPromo is replaced by the row's promotion code. This
                    ' also changes the shared field for later calls.
                    If strTipoPromo = "T" Then
                        lPromo = NTSCInt(dtrTmp("lc_codtpro"))
                    End If
                    ' The fourth argument is True only for types 1 and 6.
                    oCldElar.GetPrezzoBase2(strDittaCorrente, dtrTmp, strArticoOnLedes, lTipoElaborazione = 1 Or lTipoElaborazione = 6, stredListpar, stredConto, stredCodlavo, stredValpar, stredDatagg, NTSCDec(.Item("xx_daquant")), strTipoPromo, lPromo, ods, lCoddest)

                    If ods.Tables("LISTINI").Rows.Count <> 0 Then
                        ' Four currency cases. With both codes 0 the price is taken as it is. With
                        ' only the source currency set, it is converted with ConvPrezzoUnValuta
                        ' and the source rate. With only the target set, ConvPrezzoUnLireur and
                        ' the target rate are used. With both set, the first conversion is
                        ' applied, then the second. Example, with currencies not flagged tb_ue:
                        ' 100 with source rate 2 gives 50, then target rate 1.5 gives 75.
                        If NTSCInt(stredValpar) = 0 And NTSCInt(stredValelab) = 0 Then
                            .Item("xx_prezzobase") = NTSCDec(ods.Tables("LISTINI").Rows(0)("lc_prezzo"))
                        End If
                        If NTSCInt(stredValpar) <> 0 And NTSCInt(stredValelab) = 0 Then
                            decPrzUn = ConvPrezzoUnValuta(True, NTSCDec(ods.Tables("LISTINI").Rows(0)("lc_prezzo")), NTSCInt(stredValpar), stredDatagg, NTSCDec(stredCambiopar))
                            .Item("xx_prezzobase") = decPrzUn
                        End If
                        If NTSCInt(stredValpar) = 0 And NTSCInt(stredValelab) <> 0 Then
                            decPrzUn = ConvPrezzoUnLireur(True, NTSCDec(ods.Tables("LISTINI").Rows(0)("lc_prezzo")), NTSCInt(stredValelab), stredDatagg, NTSCDec(stredCambioelab))
                            .Item("xx_prezzobase") = decPrzUn
                        End If
                        If NTSCInt(stredValpar) <> 0 And NTSCInt(stredValelab) <> 0 Then
                            decPrzUn = ConvPrezzoUnValuta(True, NTSCDec(ods.Tables("LISTINI").Rows(0)("lc_prezzo")), NTSCInt(stredValpar), stredDatagg, NTSCDec(stredCambiopar))
                            decPrzUn = ConvPrezzoUnLireur(True, decPrzUn, NTSCInt(stredValelab), stredDatagg, NTSCDec(stredCambioelab))
                            .Item("xx_prezzobase") = decPrzUn
                        End If
                        strIneaDatabase = "Dal " & NTSCDate(ods.Tables("LISTINI").Rows(0)("lc_datagg")).ToShortDateString() & " al " & NTSCDate(ods.Tables("LISTINI").Rows(0)("lc_datscad")).ToShortDateString()
                    Else
                        ' No source row: the base is 0 and there is no description.
                        .Item("xx_prezzobase") = 0
                        strIneaDatabase = ""
                    End If
                End If

                ' A typed account takes precedence; otherwise the row's own account is used for
                ' the discount lookup.
                If NTSCInt(stredConto) = 0 Then
                    lContoCorr = NTSCInt(.Item("lc_conto"))
                Else
                    lContoCorr = NTSCInt(stredConto)
                End If

                'OPERAZIONE CONDIZIONI SPECIALI
                Select Case lTipoElaborazione
                    Case 4, 5 'Cliente o Fornitore
                        ' Net price for types 4 and 5, only with a positive account and bckNetto.
                        ' The commercial conditions for article, account, destination, update date
                        ' and band start give up to six discounts, applied in cascade.
                        If lContoCorr > 0 And bckNetto Then

                            Dim oNTSCondCommerciali As NTSCondCommerciali = IstanziaNTSCondCommerciali()
                            oNTSCondCommerciali.bCalcolaSconti = True
                            With oNTSCondCommerciali
                                .Input.strDitta = strDittaCorrente
                                .Input.strCodart = strArticoOnLedes
                                .Input.lConto = lContoCorr
                                .Input.lDestdiv = lCoddest
                                .Input.strTipoval = "P"
                                .Input.bConspromo = True
                                .Input.dtDatdoc = NTSCDate(stredDatagg)
                                .Input.dQuant = NTSCDec(dtrTmp("xx_daquant"))
                            End With
                            CType(oCleComm, CLELBMENU).CercaCondCommerciali(oNTSCondCommerciali)

                            With oNTSCondCommerciali
                                dSconto1 = .OutputSconti.dSconto1
                                dSconto2 = .OutputSconti.dSconto2
                                dSconto3 = .OutputSconti.dSconto3
                                dSconto4 = .OutputSconti.dSconto4
                                dSconto5 = .OutputSconti.dSconto5
                                dSconto6 = .OutputSconti.dSconto6
                            End With

                            ' Cascading discounts, rounded to the source currency's decimals.
                            ' Example: 100.00 with 10 and 5 gives 100 * 0.90 * 0.95 = 85.50.
                            .Item("xx_prezzobase") = ArrDbl(NTSCDec(.Item("xx_prezzobase")) * (100 - dSconto1) / 100 * (100 - dSconto2) / 100 * (100 - dSconto3) / 100 * (100 - dSconto4) / 100 * (100 - dSconto5) / 100 * (100 - dSconto6) / 100, oCldElar.TrovaNdecSuPrzUn(NTSCInt(stredValpar)))

                            ' Describes the non-zero discounts and appends them to
                            ' strIneaDatabase; for example, 10 and 5 give "10% +5%".
                            strTmp = ""
                            If dSconto1 <> 0 Then strTmp = NTSCStr(dSconto1) & "%"
                            If dSconto2 <> 0 Then strTmp &= NTSCStr(IIf(strTmp <> "", " +", "")) & NTSCStr(dSconto2) & "%"
                            If dSconto3 <> 0 Then strTmp &= NTSCStr(IIf(strTmp <> "", " +", "")) & NTSCStr(dSconto3) & "%"
                            If dSconto4 <> 0 Then strTmp &= NTSCStr(IIf(strTmp <> "", " +", "")) & NTSCStr(dSconto4) & "%"
                            If dSconto5 <> 0 Then strTmp &= NTSCStr(IIf(strTmp <> "", " +", "")) & NTSCStr(dSconto5) & "%"
                            If dSconto6 <> 0 Then strTmp &= NTSCStr(IIf(strTmp <> "", " +", "")) & NTSCStr(dSconto6) & "%"
                            If strTmp <> "" Then strIneaDatabase &= " (netto sconti speciali: " & strTmp & ")"
                        End If
                End Select

                'mi interessano le condizioni speciali?
                Select Case lTipoElaborazione
                    Case 4, 5
                        ' Second, independent discount step for types 4 and 5. It uses
                        ' lContoDaCondComm and its class instead of the row's account. When both
                        ' steps apply, their discounts compound.
                        If lContoDaCondComm > 0 And bScontiDaCondComm Then

                            Dim oTmpDt As New DataTable, lClascon As Integer = 0
                            ' The article's discount class is read from ARTICO; 0 is used when the
                            ' article is not found.
                            If oCldElar.ValCodiceDb(strArticoOnLedes, strDittaCorrente, "ARTICO", "S", Nothing, oTmpDt, "", "", "") Then
                                If oTmpDt.Rows.Count > 0 Then lClascon = NTSCInt(oTmpDt.Rows(0)("ar_clascon"))
                            End If
                            oTmpDt.Clear()
                            oTmpDt.Dispose()

                            Dim bOk As Boolean
                            ' Quantity 1 and the band 0 to 9999999999 are passed, so the row's
                            ' band has no influence on these discounts.
                            bOk = CType(oCleComm, CLELBMENU).CercaSconti(strDittaCorrente, strArticoOnLedes, lContoDaCondComm, lClascon, nClasconContoDaCondComm, "P", True, 0, NTSCDate(stredDatagg), 1D, dSconto1, dSconto2, dSconto3, dSconto4, dSconto5, dSconto6, 0, "", 1, 0D, 9999999999D, "", " ")

                            .Item("xx_prezzobase") = ArrDbl(NTSCDec(.Item("xx_prezzobase")) * (100 - dSconto1) / 100 * (100 - dSconto2) / 100 * (100 - dSconto3) / 100 * (100 - dSconto4) / 100 * (100 - dSconto5) / 100 * (100 - dSconto6) / 100, oCldElar.TrovaNdecSuPrzUn(NTSCInt(stredValpar)))

                            strTmp = ""
                            If dSconto1 <> 0 Then strTmp = NTSCStr(dSconto1) & "%"
                            If dSconto2 <> 0 Then strTmp &= NTSCStr(IIf(strTmp <> "", " +", "")) & NTSCStr(dSconto2) & "%"
                            If dSconto3 <> 0 Then strTmp &= NTSCStr(IIf(strTmp <> "", " +", "")) & NTSCStr(dSconto3) & "%"
                            If dSconto4 <> 0 Then strTmp &= NTSCStr(IIf(strTmp <> "", " +", "")) & NTSCStr(dSconto4) & "%"
                            If dSconto5 <> 0 Then strTmp &= NTSCStr(IIf(strTmp <> "", " +", "")) & NTSCStr(dSconto5) & "%"
                            If dSconto6 <> 0 Then strTmp &= NTSCStr(IIf(strTmp <> "", " +", "")) & NTSCStr(dSconto6) & "%"
                            If strTmp <> "" Then strIneaDatabase &= " (netto sconti speciali: " & strTmp & ")"
                        End If
                End Select

                ' The final base, after conversion and both discount steps, is kept for the
                ' caller.
                dIneaPrezzobase = NTSCDec(.Item("xx_prezzobase"))
            End With

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Option-based wrapper of PrezzoAttualeEx with destination 0.
    ''' </summary>
    Public Overridable Sub PrezzoAttuale(ByVal dtrTmp As DataRow, _
                                         ByVal bopGenerico As Boolean, _
                                         ByVal stredListelab As String, _
                                         ByVal stredConto As String, _
                                         ByVal stredDatagg As String, _
                                         ByVal stredValelab As String, _
                                         ByVal stredCodlavo As String, _
                                         ByVal bopClienti As Boolean, _
                                         ByVal bopGenericoDaClienti As Boolean, _
                                         ByVal bopFornitori As Boolean, _
                                         ByVal bopGenericoDaFornitori As Boolean)

        Dim lTipoElaborazione As Integer = 0

        Try

            lTipoElaborazione = oCldElar.ConversioneOptionInCombo(bopGenerico, False, False, bopGenericoDaClienti, bopGenericoDaFornitori)

            PrezzoAttualeEx(dtrTmp, lTipoElaborazione, stredListelab, stredConto, stredDatagg, stredValelab, stredCodlavo, 0)

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Overload without destination; it forwards with lCoddest 0.
    ''' </summary>
    Public Overridable Sub PrezzoAttualeEx(ByVal dtrTmp As DataRow, _
                                         ByVal lTipoElaborazione As Integer, _
                                         ByVal stredListelab As String, _
                                         ByVal stredConto As String, _
                                         ByVal stredDatagg As String, _
                                         ByVal stredValelab As String, _
                                         ByVal stredCodlavo As String)

        Try

            PrezzoAttualeEx(dtrTmp, lTipoElaborazione, stredListelab, stredConto, stredDatagg, stredValelab, stredCodlavo, 0)

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Finds the current price for the row's target. It asks GetPrezzoAttualeEx for the mapped
    ''' article code, type, list, account, date, currency, work code, band start, unit, phase,
    ''' promotion and destination, and reads the first LISTINI row returned. That row's price and
    ''' validity go to dIneaPrezzoattuale and strIneaDataattuale. When there is no row, they become
    ''' 0 and an empty string.
    ''' </summary>
    Public Overridable Sub PrezzoAttualeEx(ByVal dtrTmp As DataRow, _
                                             ByVal lTipoElaborazione As Integer, _
                                             ByVal stredListelab As String, _
                                             ByVal stredConto As String, _
                                             ByVal stredDatagg As String, _
                                             ByVal stredValelab As String, _
                                             ByVal stredCodlavo As String, _
                                             ByVal lCoddest As Integer)

        Dim ods As DataSet = Nothing, strArticoOnLedes As String

        Try

            Dim oResult As Object = Nothing
            Dim oParArray As New System.Collections.ArrayList(New Object() {dtrTmp, lTipoElaborazione, stredListelab, stredConto, stredDatagg, stredValelab, stredCodlavo, lCoddest})
            If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod, oParArray, oResult) Then

                Return

            End If

            With dtrTmp
                strArticoOnLedes = NTSCStr(.Item("ar_codart"))
                If NTSCStr(.Item("ar_gesvar")) = "S" Then
                    If NTSCStr(.Item("ar_codroot")) <> "" Then
                        Select Case NTSCStr(.Item("ar_prevar"))
                            Case "N"
                                strArticoOnLedes = NTSCStr(.Item("ar_codroot"))
                            Case "1"
                                strArticoOnLedes = NTSCStr(.Item("ar_codroot")) & NTSCStr(.Item("ar_codvar1"))
                        End Select
                    End If
                End If
                ' Except for type 1, the row's own account is used when none was typed. stredConto
                ' is ByVal, so the caller's value is unchanged.
                If lTipoElaborazione <> 1 And NTSCInt(stredConto) = 0 Then
                    stredConto = NTSCStr(.Item("lc_conto"))
                End If
                oCldElar.GetPrezzoAttualeEx(strDittaCorrente, strArticoOnLedes, lTipoElaborazione, stredListelab, stredConto, stredDatagg, stredValelab, stredCodlavo, NTSCDec(.Item("xx_daquant")), NTSCStr(.Item("lc_unmis")), NTSCStr(.Item("lc_fase")), ods, strTipoPromo, lPromo, lCoddest)

                If ods.Tables("LISTINI").Rows.Count > 0 Then
                    dIneaPrezzoattuale = NTSCDec(ods.Tables("LISTINI").Rows(0)("lc_prezzo"))
                    strIneaDataattuale = "Dal " & NTSCDate(ods.Tables("LISTINI").Rows(0)("lc_datagg")).ToShortDateString() & " al " & NTSCDate(ods.Tables("LISTINI").Rows(0)("lc_datscad")).ToShortDateString()
                Else
                    dIneaPrezzoattuale = 0
                    strIneaDataattuale = ""
                End If
            End With

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Converts a price into the target currency by multiplication. Codes 0 and 99 return the
    ''' amount unchanged, and an unknown code returns 0. A currency flagged tb_ue uses its
    ''' tb_cambeuro, giving 0 if that is not positive. Any other currency uses dCambiout and gives 0
    ''' when the rate is 0. Example: 10 with tb_cambeuro 2 gives 20.
    ''' </summary>
    Public Overridable Function ConvPrezzoUnLireur(ByVal bPrzun As Boolean, _
                                                   ByVal dImportoin As Decimal, _
                                                   ByVal nCodVal As Integer, _
                                                   ByVal strDatavalidita As String, _
                                                   ByVal dCambiout As Decimal) As Decimal

        Dim decCambi As Decimal, decPrzUn As Decimal, ods As DataSet = Nothing

        Try

            decCambi = 0

            Select Case nCodVal
                Case 99
                    decCambi = 1
                    decPrzUn = dImportoin
                Case 0
                    decCambi = 0
                    decPrzUn = dImportoin
                Case Else
                    oCldElar.GetTabvalu(nCodVal, ods)
                    ' Unknown currency: 0 is returned, and the callers store it as the base price.
                    If ods.Tables("TABVALU").Rows.Count = 0 Then
                        Return 0
                    End If

                    'Controlla se la valuta è Euro
                    If NTSCStr(ods.Tables("TABVALU").Rows(0)("tb_ue")) = "S" Then
                        If NTSCDec(ods.Tables("TABVALU").Rows(0)("tb_cambeuro")) > 0 Then
                            decPrzUn = dImportoin * NTSCDec(ods.Tables("TABVALU").Rows(0)("tb_cambeuro"))
                        Else
                            decPrzUn = 0
                            decCambi = 0
                        End If
                    End If

                    'Determina il cambio attuale da applicare
                    If NTSCStr(ods.Tables("TABVALU").Rows(0)("tb_ue")) <> "S" Then
                        ' Currencies not flagged tb_ue use the rate typed by the user, not one
                        ' from the table.
                        decCambi = dCambiout
                        If dCambiout <> 0 Then
                            decPrzUn = dImportoin * dCambiout
                        Else
                            decPrzUn = 0
                        End If
                    End If
            End Select

            Return decPrzUn

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Counterpart of ConvPrezzoUnLireur: it divides instead of multiplying, and handles codes 0,
    ''' 99 and unknown codes the same way. Example: 20 with tb_cambeuro 2 gives 10. For currencies
    ''' not flagged tb_ue it divides by dCambiout. TestPreElaboraEx requires that rate to be
    ''' non-zero whenever a source currency is chosen.
    ''' </summary>
    Public Overridable Function ConvPrezzoUnValuta(ByVal bPrzun As Boolean, _
                                                  ByVal dImpval As Decimal, _
                                                  ByVal nCodVal As Integer, _
                                                  ByVal strDatavalidita As String, _
                                                  ByVal dCambiout As Decimal) As Decimal

        Dim decCambi As Decimal, decPrzUn As Decimal, ods As DataSet = Nothing

        Try

            decCambi = 0

            Select Case nCodVal
                Case 99
                    decCambi = 1
                    decPrzUn = dImpval
                Case 0
                    decCambi = 0
                    decPrzUn = dImpval
                Case Else
                    oCldElar.GetTabvalu(nCodVal, ods)
                    If ods.Tables("TABVALU").Rows.Count = 0 Then
                        Return 0
                    End If

                    'Controlla se la valuta è Euro
                    If NTSCStr(ods.Tables("TABVALU").Rows(0)("tb_ue")) = "S" Then
                        If NTSCDec(ods.Tables("TABVALU").Rows(0)("tb_cambeuro")) > 0 Then
                            decPrzUn = dImpval / NTSCDec(ods.Tables("TABVALU").Rows(0)("tb_cambeuro"))
                        Else
                            decPrzUn = 0
                            decCambi = 0
                        End If
                    End If

                    'Determina il cambio attuale da applicare
                    If NTSCStr(ods.Tables("TABVALU").Rows(0)("tb_ue")) <> "S" Then
                        decCambi = dCambiout
                        decPrzUn = dImpval / dCambiout
                    End If
            End Select

            Return decPrzUn

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Turns a base price into the new price for the percentage path. It applies a transformation
    ''' to dPrezzo1, then rounds to a step taken from the article's price group (TABPDON) or from
    ''' stredArrotond. Each transformation starts from dPrezzo1, so when more than one flag is set
    ''' the last one applied wins. With none set, dPrezzo2 keeps its initial 0.
    ''' </summary>
    Public Overridable Function ArrotondamentoPrezzo(ByVal strCodart As String, _
                                                     ByVal dPrezzo1 As Decimal, _
                                                     ByVal nCodvalu As Integer, _
                                                     ByVal stredRicar1 As String, _
                                                     ByVal stredRicar2 As String, _
                                                     ByVal bopPercentuale As Boolean, _
                                                     ByVal bopRicarico As Boolean, _
                                                     ByVal bopScorporaIva As Boolean, _
                                                     ByVal stredArrotond As String, _
                                                     ByVal stredListelab As String) As Decimal


        Dim dPrezzo2 As Decimal = 0, ods As DataSet = Nothing, ods1 As DataSet = Nothing, dRis As Decimal, strTmp As String

        Try

            ' The code below reads Rows(0) of ARTICO without a count check, so it relies on this
            ' lookup returning the article.
            oCldElar.GetArticoArrotonda(strDittaCorrente, strCodart, ods)

            If bopPercentuale Then
                ' Two typed markups in cascade. Example: 100 with 10 and 5 gives 100 * 1.10 * 1.05
                ' = 115.50.
                dPrezzo2 = dPrezzo1 * ((100 + NTSCDec(stredRicar1)) / 100) * ((100 + NTSCDec(stredRicar2)) / 100)
            End If
            If bopRicarico Then
                strTmp = NTSCStr(ods.Tables("ARTICO").Rows(0)("ar_flricmar"))
                ' Article markups. With "R", ar_ricar1 and ar_ricar2 are compounded as above; any
                ' other flag treats them as a margin on the selling price.
                If strTmp = "R" Then
                    dPrezzo2 = (dPrezzo1 * ((100 + NTSCDec(ods.Tables("ARTICO").Rows(0)("ar_ricar1"))) / 100)) * ((100 + NTSCDec(ods.Tables("ARTICO").Rows(0)("ar_ricar2"))) / 100)
                Else
                    If (NTSCDec(ods.Tables("ARTICO").Rows(0)("ar_ricar1")) + NTSCDec(ods.Tables("ARTICO").Rows(0)("ar_ricar2"))) >= 100 Then
                        'NELL'APPLICAZIONE DEL 'MARGINE' (DIVISIONE) LE % NON POSSONO ESSERE SUPERIORI O UGUALI A 100
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128691624122150550, "Nel caso di 'margine' le percentuali non possono essere superiori o uguali a 100 (articolo |" & strCodart & "|) !")))
                        dPrezzo2 = dPrezzo1
                    Else
                        ' Margin: price / ((100 - r1 - r2) / 100). Example: 60 with 20 and 20
                        ' gives 60 / 0.60 = 100. Sums of 100 or more are refused above with a
                        ' warning, and the price is kept.
                        dPrezzo2 = dPrezzo1 / ((100 - NTSCDec(ods.Tables("ARTICO").Rows(0)("ar_ricar1")) - NTSCDec(ods.Tables("ARTICO").Rows(0)("ar_ricar2"))) / 100)
                    End If
                End If
            End If
            ' Removes VAT. Example: 122 with rate 22 gives 12200 / 122 = 100. A blank rate keeps
            ' the price.
            If bopScorporaIva Then
                If NTSCStr(ods.Tables("ARTICO").Rows(0)("tb_aliq")) <> "" Then
                    dPrezzo2 = (dPrezzo1 * 100) / (100 + NTSCDec(ods.Tables("ARTICO").Rows(0)("tb_aliq")))
                Else
                    dPrezzo2 = dPrezzo1
                End If
            End If

            ' Without a price group the typed step applies. A price that is already an exact
            ' multiple of the step, compared to five decimals, is kept. Otherwise price / step is
            ' rounded to an integer and multiplied back. Example: 12.34 with step 0.05 gives
            ' 246.8, rounded to 247, so 12.35. A step of 0 leaves the price unrounded.
            If NTSCInt(ods.Tables("ARTICO").Rows(0)("ar_codpdon")) = 0 Then
                If NTSCDec(stredArrotond) <> 0 Then
                    'CONTROLLO SE è UN MULTIPLO ESATTO
                    If NTSCDec(Format(dPrezzo2 / NTSCDec(stredArrotond), "#,##0.00000")) = NTSCDec(Format(Fix(dPrezzo2 / NTSCDec(stredArrotond)), "#,##0.00000")) Then
                        'SE IL RISULTATO E' UN NUMERO INTERO NON DEVE ARROTONDARE
                        dRis = dPrezzo2
                    Else
                        dRis = dPrezzo2 / NTSCDec(stredArrotond)
                        If strTipoArro = "E" Then
                            dRis = ArrDblEcc(dRis, 0)
                        Else
                            dRis = ArrDbl(dRis, 0)
                        End If
                        dRis = dRis * NTSCDec(stredArrotond)
                    End If
                Else
                    dRis = dPrezzo2
                End If
            Else
                ' With a price group, its step for the target list is read from the column
                ' tb_arro_<list number>.
                oCldElar.GetTabpdon(strDittaCorrente, NTSCStr(ods.Tables("ARTICO").Rows(0)("ar_codpdon")), stredListelab, ods1)

                If ods1.Tables("TABPDON").Rows.Count > 0 Then
                    ' Lists 1 to 8 use their own column; any other list number falls back to
                    ' tb_arro_1.
                    If NTSCInt(stredListelab) >= 1 And NTSCInt(stredListelab) <= 8 Then
                        If NTSCDec(ods1.Tables("TABPDON").Rows(0)("tb_arro_" & stredListelab)) <> 0 Then
                            'CONTROLLO SE è UN MULTIPLO ESATTO
                            If NTSCDec(Format(dPrezzo2 / NTSCDec(ods1.Tables("TABPDON").Rows(0)("tb_arro_" & stredListelab)), "#,##0.00000")) = NTSCDec(Format(Fix(dPrezzo2 / NTSCDec(ods1.Tables("TABPDON").Rows(0)("tb_arro_" & stredListelab))), "#,##0.00000")) Then
                                'SE IL RISULTATO E' UN NUMERO INTERO NON DEVE ARROTONDARE
                                dRis = dPrezzo2
                            Else
                                dRis = dPrezzo2 / NTSCDec(ods1.Tables("TABPDON").Rows(0)("tb_arro_" & stredListelab))
                                If strTipoArro = "E" Then
                                    dRis = ArrDblEcc(dRis, 0)
                                Else
                                    dRis = ArrDbl(dRis, 0)
                                End If
                                dRis = dRis * NTSCDec(ods1.Tables("TABPDON").Rows(0)("tb_arro_" & stredListelab))
                            End If
                        Else
                            'CONTROLLO SE è UN MULTIPLO ESATTO
                            If NTSCDec(Format(dPrezzo2 / 1, "#,##0.00000")) = NTSCDec(Format(Fix(dPrezzo2 / 1), "#,##0.00000")) Then
                                'SE IL RISULTATO E' UN NUMERO INTERO NON DEVE ARROTONDARE
                                dRis = dPrezzo2
                            Else
                                ' A zero group step falls back to rounding the price to the
                                ' currency's unit-price decimals instead of a multiple.
                                dRis = dPrezzo2 / 1
                                If strTipoArro = "E" Then
                                    dRis = ArrDblEcc(dRis, oCldElar.TrovaNdecSuPrzUn(nCodvalu))
                                Else

                                    dRis = ArrDbl(dRis, oCldElar.TrovaNdecSuPrzUn(nCodvalu))
                                End If
                                dRis = dRis * 1
                            End If
                        End If
                    Else
                        If NTSCDec(ods1.Tables("TABPDON").Rows(0)("tb_arro_1")) <> 0 Then
                            'CONTROLLO SE è UN MULTIPLO ESATTO
                            If NTSCDec(Format(dPrezzo2 / NTSCDec(ods1.Tables("TABPDON").Rows(0)("tb_arro_1")), "#,##0.00000")) = NTSCDec(Format(Fix(dPrezzo2 / NTSCDec(ods1.Tables("TABPDON").Rows(0)("tb_arro_1"))), "#,##0.00000")) Then
                                'SE IL RISULTATO E' UN NUMERO INTERO NON DEVE ARROTONDARE
                                dRis = dPrezzo2
                            Else
                                dRis = dPrezzo2 / NTSCDec(ods1.Tables("TABPDON").Rows(0)("tb_arro_1"))
                                If strTipoArro = "E" Then
                                    dRis = ArrDblEcc(dRis, 0)
                                Else
                                    dRis = ArrDbl(dRis, 0)
                                End If
                                dRis = dRis * NTSCDec(ods1.Tables("TABPDON").Rows(0)("tb_arro_1"))
                            End If
                        Else
                            'CONTROLLO SE è UN MULTIPLO ESATTO
                            If NTSCDec(Format(dPrezzo2 / 1, "#,##0.00000")) = NTSCDec(Format(Fix(dPrezzo2 / 1), "#,##0.00000")) Then
                                'SE IL RISULTATO E' UN NUMERO INTERO NON DEVE ARROTONDARE
                                dRis = dPrezzo2
                            Else
                                dRis = dPrezzo2 / 1
                                If strTipoArro = "E" Then
                                    dRis = ArrDblEcc(dRis, oCldElar.TrovaNdecSuPrzUn(nCodvalu))
                                Else
                                    dRis = ArrDbl(dRis, oCldElar.TrovaNdecSuPrzUn(nCodvalu))
                                End If
                                dRis = dRis * 1
                            End If
                        End If
                    End If
                Else
                    ' No group row was found, so the typed step is used as in the case without a
                    ' price group.
                    If NTSCDec(stredArrotond) <> 0 Then
                        'CONTROLLO SE è UN MULTIPLO ESATTO
                        If NTSCDec(Format(dPrezzo2 / NTSCDec(stredArrotond), "#,##0.00000")) = NTSCDec(Format(Fix(dPrezzo2 / NTSCDec(stredArrotond)), "#,##0.00000")) Then
                            'SE IL RISULTATO E' UN NUMERO INTERO NON DEVE ARROTONDARE
                            dRis = dPrezzo2
                        Else
                            dRis = dPrezzo2 / NTSCDec(stredArrotond)
                            If strTipoArro = "E" Then
                                dRis = ArrDblEcc(dRis, 0)
                            Else
                                dRis = ArrDbl(dRis, 0)
                            End If
                            dRis = dRis * NTSCDec(stredArrotond)
                        End If
                    Else
                        dRis = dPrezzo2
                    End If
                End If
            End If
            Return dRis
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Raises VISRISULT: to show the results, then reads nVrisRichiesta. A value of 0 means the
    ''' review was cancelled, and ElaboraEx then stops without handing any row over.
    ''' </summary>
    Public Overridable Function VisualizzaRisultati() As Boolean
        Try

            ThrowRemoteEvent(New NTSEventArgs("VISRISULT:", ""))

            If nVrisRichiesta = 0 Then Return False
            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Adds thirteen work columns to LISTINI and fills the description columns for every row.
    ''' DataColumnCollection.Add throws when a column name already exists, so this can run only once
    ''' per dataset. ElaboraEx calls it right after loading.
    ''' </summary>
    Public Overridable Sub AggiungiColonneUnbound(ByRef ds As DataSet)
        'COLONNE UNBOUND

        Dim strDescr As String = ""

        Try

            ds.Tables("LISTINI").Columns.Add(New DataColumn("xx_codartlistini", GetType(String)))

            ds.Tables("LISTINI").Columns.Add(New DataColumn("xx_nuovovalore", GetType(Decimal)))
            ds.Tables("LISTINI").Columns.Add(New DataColumn("xx_daquant", GetType(Decimal)))
            ds.Tables("LISTINI").Columns.Add(New DataColumn("xx_aquant", GetType(Decimal)))
            ds.Tables("LISTINI").Columns.Add(New DataColumn("xx_prezzobase", GetType(Decimal)))

            ds.Tables("LISTINI").Columns.Add(New DataColumn("xx_codart", GetType(String)))
            ds.Tables("LISTINI").Columns.Add(New DataColumn("xx_conto", GetType(String)))
            ds.Tables("LISTINI").Columns.Add(New DataColumn("xx_fase", GetType(String)))
            ds.Tables("LISTINI").Columns.Add(New DataColumn("xx_codlavo", GetType(String)))
            ds.Tables("LISTINI").Columns.Add(New DataColumn("xx_codvalu", GetType(String)))
            ds.Tables("LISTINI").Columns.Add(New DataColumn("xx_codtpro", GetType(String)))

            ds.Tables("LISTINI").Columns.Add(New DataColumn("xx_percvar", GetType(Decimal)))

            'COLONNA PER VISUALIZZARE IL TIPO DI DESTINAZIONE DIVERSA
            ds.Tables("LISTINI").Columns.Add(New DataColumn("xx_coddest", GetType(String)))

            'QUA RIEMPIMENTO LE COLONNE UNBOUND ***************************************************************************************

            Dim dr As DataRow, dt As DataTable
            For I As Integer = 0 To ds.Tables("LISTINI").Rows.Count - 1
                dr = ds.Tables("LISTINI").Rows(I)
                strDescr = ""
                'articolo
                dt = New DataTable
                ' Article description followed by ar_desint; an unknown article leaves the column
                ' empty.
                If Not oCldElar.ValCodiceDb(NTSCStr(dr("lc_codart")), _
                                                    strDittaCorrente, _
                                                    "ARTICO", _
                                                    "S", _
                                                    strDescr, _
                                                    dt, "", "", "") Then
                    dr("xx_codart") = ""
                Else
                    dr("xx_codart") = strDescr & " " & NTSCStr(dt.Rows(0)("ar_desint"))
                End If

                'ANAGRAFICA
                strDescr = ""
                ' AndAlso skips the lookup when the code is 0, so zero codes get an empty
                ' description without a query. The same pattern repeats for the columns below.
                If Not (NTSCInt(dr("lc_conto")) <> 0 AndAlso _
                        oCldElar.ValCodiceDb(NTSCStr(dr("lc_conto")), _
                                                        strDittaCorrente, _
                                                        "ANAGRA", _
                                                        "N", _
                                                        strDescr, _
                                                        Nothing, "", "", "")) Then
                    dr("xx_conto") = ""
                Else
                    dr("xx_conto") = strDescr
                End If

                'ARTFASI
                strDescr = ""
                ' Phases are looked up per article, so lc_codart is passed as the extra key.
                If Not (NTSCInt(dr("lc_fase")) <> 0 AndAlso _
                        oCldElar.ValCodiceDb(NTSCStr(dr("lc_fase")), _
                                                        strDittaCorrente, _
                                                        "ARTFASI", _
                                                        "N", _
                                                        strDescr, _
                                                        Nothing, _
                                                        NTSCStr(dr("lc_codart")), "", "")) Then
                    dr("xx_fase") = ""
                Else

                    dr("xx_fase") = strDescr
                End If

                'LAVORAZIONI
                strDescr = ""
                If Not (NTSCInt(dr("lc_codlavo")) <> 0 AndAlso _
                        oCldElar.ValCodiceDb(NTSCStr(dr("lc_codlavo")), _
                                                        strDittaCorrente, _
                                                        "TABLAVO", _
                                                        "N", _
                                                        strDescr, _
                                                        Nothing, "", "", "")) Then
                    dr("xx_codlavo") = ""
                Else
                    dr("xx_codlavo") = strDescr
                End If

                'VALUTE
                strDescr = ""
                If Not (NTSCInt(dr("lc_codvalu")) <> 0 AndAlso _
                        oCldElar.ValCodiceDb(NTSCStr(dr("lc_codvalu")), _
                                                        strDittaCorrente, _
                                                        "TABVALU", _
                                                        "N", _
                                                        strDescr, _
                                                        Nothing, "", "", "")) Then
                    dr("xx_codvalu") = ""
                Else
                    dr("xx_codvalu") = strDescr
                End If

                'PROMOZIONI
                strDescr = ""
                If Not (NTSCInt(dr("lc_codtpro")) <> 0 AndAlso _
                        oCldElar.ValCodiceDb(NTSCStr(dr("lc_codtpro")), _
                                                        strDittaCorrente, _
                                                        "TABTPRO", _
                                                        "N", _
                                                        strDescr, _
                                                        Nothing, "", "", "")) Then
                    dr("xx_codtpro") = ""
                Else
                    dr("xx_codtpro") = strDescr
                End If

                'DESCRIZIONE DELLA DESTINAZIONE DIVERSA
                strDescr = ""
                ' A destination is described only when it is positive and the row has an account;
                ' the account is passed as the extra key.
                If Not (NTSCInt(dr("lc_coddest")) > 0 AndAlso NTSCInt(dr("lc_conto")) <> 0 AndAlso _
                        oCldElar.ValCodiceDb(NTSCStr(dr("lc_coddest")), _
                                                        strDittaCorrente, _
                                                        "DESTDIV", _
                                                        "N", _
                                                        strDescr, _
                                                        Nothing, NTSCInt(dr("lc_conto")).ToString, "", "")) Then
                    dr("xx_coddest") = ""
                Else
                    dr("xx_coddest") = strDescr
                End If

                ' The percentage change starts at 0. ElaboraEx fills it only for rows with a
                ' positive old price.
                dr("xx_percvar") = 0

                dr = Nothing

            Next I

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Passes the document selection to oCldElar together with strAdocQuery. The selection is the
    ''' document type, year, series and number ranges, plus the header and row tables. strAdocQuery
    ''' is the same field later handed to GetElaboraEx. Errors here are always rethrown.
    ''' </summary>
    Public Overridable Function ComponiQueryMovmag(ByVal strcbTipork As String, _
                                             ByVal stredAnno As String, _
                                             ByVal stredSerieini As String, _
                                             ByVal stredSeriefin As String, _
                                             ByVal stredNumdocini As String, _
                                             ByVal stredNumdocfin As String, _
                                             ByVal strTestata As String, _
                                             ByVal strRighe As String) As Boolean

        Try

            oCldElar.ComponiQueryMovmag(strDittaCorrente, strcbTipork, stredAnno, stredSerieini, stredSeriefin, stredNumdocini, stredNumdocfin, strTestata, strRighe, strAdocQuery)

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Has oCldElar fill ds with the documents matching the same selection; errors are always
    ''' rethrown.
    ''' </summary>
    Public Overridable Function CheckMovimenti(ByVal strcbTipork As String, _
                                               ByVal stredAnno As String, _
                                               ByVal stredSerieini As String, _
                                               ByVal stredSeriefin As String, _
                                               ByVal stredNumdocini As String, _
                                               ByVal stredNumdocfin As String, _
                                               ByVal strTestata As String, _
                                               ByVal strRighe As String, ByRef ds As DataSet) As Boolean

        Try

            oCldElar.CheckMovimenti(strDittaCorrente, strcbTipork, stredAnno, stredSerieini, stredSeriefin, stredNumdocini, stredNumdocfin, strTestata, strRighe, ds)

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Plain account lookup. Unlike the five-argument overload, it checks neither the account kind
    ''' nor a zero code.
    ''' </summary>
    Public Overridable Function edConto_Validated(ByVal nCod As Integer, _
                                                  ByRef strDescr As String) As Boolean
        Try

            If Not oCldElar.ValCodiceDb(nCod.ToString(), strDittaCorrente, "ANAGRA", "N", strDescr, Nothing, "", "", "") Then
                Return False
            End If
            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Checks a destination against DESTDIV for the given account, which serves as the extra key.
    ''' </summary>
    Public Overridable Function edCoddest_Validated(ByVal nCod As Integer, _
                                                    ByVal lConto As Integer, _
                                                    ByRef strDescr As String) As Boolean
        Try

            If Not oCldElar.ValCodiceDb(nCod.ToString(), strDittaCorrente, "DESTDIV", "N", strDescr, Nothing, lConto.ToString, "", "") Then
                Return False
            End If
            Return True


        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Article lookup that also returns the article's data in dttTmp.
    ''' </summary>
    Public Overridable Function edCodart_Validated(ByVal strCod As String, _
                                                   ByRef strDescr As String, _
                                                   ByRef dttTmp As DataTable) As Boolean
        Try

            If Not oCldElar.ValCodiceDb(strCod, _
                                        strDittaCorrente, _
                                        "ARTICO", _
                                        "S", _
                                        strDescr, _
                                        dttTmp, "", "", "") Then
                Return False
            End If

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    Public Overridable Function Codvalu_Validated(ByVal nCod As Integer, _
                                                  ByRef strDescr As String) As Boolean
        Try

            If Not oCldElar.ValCodiceDb(nCod.ToString(), strDittaCorrente, "TABVALU", "N", strDescr, Nothing, "", "", "") Then
                Return False
            End If
            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Phase lookup scoped to the given article.
    ''' </summary>
    Public Overridable Function edFase_Validated(ByVal nCod As Integer, _
                                                 ByVal strCodArt As String, _
                                                 ByRef strDescr As String) As Boolean
        Try

            If Not oCldElar.ValCodiceDb(NTSCStr(nCod), _
                                        strDittaCorrente, _
                                        "ARTFASI", _
                                        "N", _
                                        strDescr, _
                                        Nothing, _
                                        strCodArt, "", "") Then
                Return False
            End If

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Fills the stock label and quantity from the first ARTPRO row, or "Esistenza" and "0" when
    ''' there is none. The last load date comes from the first ARTPROX row: a blank date gives an
    ''' empty string, and no ARTPROX row leaves stredDtulcar as it was passed in.
    ''' </summary>
    Public Overridable Function GetEsistenza(ByVal stredCodart As String, _
                                             ByRef strlbEsist As String, _
                                             ByRef stredEsist As String, _
                                             ByRef stredDtulcar As String) As Boolean
        Dim ods As DataSet = Nothing, ods1 As DataSet = Nothing

        Try

            oCldElar.GetEsistenza(strDittaCorrente, stredCodart, ods, ods1)

            If ods.Tables("ARTPRO").Rows.Count > 0 Then
                strlbEsist = "Esistenza magazzino " & NTSCStr(ods.Tables("ARTPRO").Rows(0)("ap_magaz"))
                stredEsist = NTSCStr(ods.Tables("ARTPRO").Rows(0)("ap_esist"))
            Else
                strlbEsist = "Esistenza"
                stredEsist = "0"
            End If

            If ods1.Tables("ARTPROX").Rows.Count > 0 Then
                stredDtulcar = NTSCStr(IIf(NTSCStr(ods1.Tables("ARTPROX").Rows(0)("apx_dtulcar")) = "", "", NTSCDate(ods1.Tables("ARTPROX").Rows(0)("apx_dtulcar")).ToShortDateString()))
            End If

            Return True


        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Opens the review on dsShared, the dataset left by the last ElaboraEx, and hooks the column
    ''' events that track edits. The pending-changes flag starts False.
    ''' </summary>
    Public Overridable Function VrisApri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean

        Try

            ds = dsShared
            AddHandler dsShared.Tables("LISTINI").ColumnChanging, AddressOf VrisBeforeColUpdate
            AddHandler dsShared.Tables("LISTINI").ColumnChanged, AddressOf VrisAfterColUpdate

            bVrisHasChanges = False

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Confirms the review edits in memory. It runs VrisTestPreSalva unless bDelete is True, then
    ''' accepts the changes on LISTINI. No database call happens here; ElaboraEx hands the rows on
    ''' after the review returns.
    ''' </summary>
    Public Overridable Function VrisSalva(ByVal bDelete As Boolean) As Boolean

        Try

            If bDelete = False Then
                If Not VrisTestPreSalva() Then Return False
            End If

            dsShared.Tables("LISTINI").AcceptChanges()
            bVrisHasChanges = False

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    Public ReadOnly Property VrisRecordIsChanged() As Boolean
        Get
            Return bVrisHasChanges
        End Get
    End Property

    ''' <summary>
    ''' Collects the rows added or modified during the review; with none it returns True at once.
    ''' </summary>
    Public Overridable Function VrisTestPreSalva() As Boolean

        Dim strErr As String = "", arr() As DataRow
        Dim nCount As Integer = 0

        Try

            ' The two DataViewRowState flags are combined with Or, so a single Select returns both
            ' added and modified rows.
            arr = dsShared.Tables("LISTINI").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)

            If arr.Length = 0 Then Return True

            For nCount = 0 To arr.Length - 1

            Next
            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Return False
            End If
        End Try

    End Function

    ''' <summary>
    ''' Restores the original values of one row. nRow indexes the rows matching strFilter, not the
    ''' whole table. Any error is swallowed, and the function then returns False.
    ''' </summary>
    Public Overridable Function VrisRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean

        Try

            dsShared.Tables("LISTINI").Select(strFilter)(nRow).RejectChanges()

            bVrisHasChanges = False

            Return True

        Catch Err As Exception
        End Try

    End Function

    ''' <summary>
    ''' Handles ColumnChanging on the review table. An unchanged value is recorded in
    ''' strPrevCelValue so that VrisAfterColUpdate ignores it. Otherwise CheckCellaShort validates
    ''' the cell, and a column-specific public hook is invoked when the class has one.
    ''' </summary>
    Public Overridable Sub VrisBeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strMess As String = ""

        Try

            ' Example: re-entering the same value in xx_nuovovalore appends "XX_NUOVOVALORE;".
            If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                'almeno ho la previous
                strPrevCelValue = strPrevCelValue & e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            If Not CheckCellaShort(e, strMess) Then
                ' The exception is caught below; it reaches the grid only when GestErrorCallThrow
                ' rethrows it.
                Throw New NTSException(strMess)
            End If

            Dim strNomeMethod As String = "VrisBeforeColUpdate_" & e.Column.ColumnName.ToLower

            ' GetMethod with just a name finds public methods only, so a hook must be Public.
            ' Example: column xx_nuovovalore looks for VrisBeforeColUpdate_xx_nuovovalore.
            Dim mi As System.Reflection.MethodInfo = Me.GetType().GetMethod(strNomeMethod)
            If Not mi Is Nothing Then
                mi.Invoke(Me, New Object() {sender, e})
            End If

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Handles ColumnChanged. It skips changes that VrisBeforeColUpdate marked as unchanged.
    ''' Otherwise it sets the change flag, raises GRIAGG with table and column joined by §, ends the
    ''' row edit, and calls an optional public VrisAfterColUpdate_&lt;column&gt; hook.
    ''' </summary>
    Public Overridable Sub VrisAfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try

            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                ' Removes one occurrence of the marker, so each unchanged edit is skipped exactly
                ' once. Example: "XX_PREZZO;XX_NUOVOVALORE;" becomes "XX_PREZZO;".
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            ' Only real changes reach this point, so the flag read by VrisRecordIsChanged reflects
            ' actual edits.
            bVrisHasChanges = True
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

            ' EndEdit commits the pending row edit, so the row leaves edit mode right after the
            ' column change.
            e.Row.EndEdit()

            e.Row.EndEdit()

            Dim strNomeMethod As String = "VrisAfterColUpdate_" & e.Column.ColumnName.ToLower

            Dim mi As System.Reflection.MethodInfo = Me.GetType().GetMethod(strNomeMethod)
            If Not mi Is Nothing Then
                mi.Invoke(Me, New Object() {sender, e})
            End If

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub

End Class
