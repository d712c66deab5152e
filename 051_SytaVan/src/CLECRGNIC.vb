' Generates customer commitment documents from released and confirmed customer offers.
' RiempiGriglia fills a "GNIC" selection table with the offers that match the public filter
' fields. Elabora then walks the selected rows. For each one it makes sure a customer account
' exists, loads the offer headers and calls GeneraDoc for each header. GeneraDoc picks a free
' number and drives the CLEORGSOR order entity through ApriOrdine, header filling
' (GeneraDoc_Testa), row filling (GeneraDoc_Corpo) and SalvaOrdine. Init must run first, then
' InitExt, which creates that entity. Errors are either thrown or raised as remote events,
' depending on GestErrorCallThrow.
Imports SytaVan.CLN__STD

''' <summary>
''' The public fields are filter and option values that the caller sets before calling RiempiGriglia
''' or Elabora. GeneraDoc and its helpers read them directly instead of receiving them as
''' parameters.
''' </summary>
Public Class CLECRGNIC
    Inherits CLE__BASN
    ''' <summary>
    ''' Obtained in Init by casting the base class's ocldBase. This class's own lookups and log
    ''' writes go through it, while the generated document itself is written through oCleGsor.
    ''' </summary>
    Public oCldGnic As CLDCRGNIC

    'Componenti entità di generazione impegni clienti da ordini/offerte cliente
    Public oCleGsor As CLEORGSOR

    '-----------------------------------
    Public bModANG As Boolean = False
    ''' <summary>
    ''' Passed unchanged, together with lContoOut, to CreaAnagraC in Elabora.
    ''' </summary>
    Public bCreaAnagen As Boolean = False

    ''' <summary>
    ''' Counts the documents saved during the current Elabora run. Elabora resets it to zero,
    ''' GeneraDoc adds one after each successful SalvaOrdine, and Elabora writes the activity log
    ''' only when it is above zero.
    ''' </summary>
    Public lGiafat As Integer = 0
    ''' <summary>
    ''' Handed to CreaAnagraC in Elabora for each selected offer, and then used as the account on
    ''' every document generated for that offer.
    ''' </summary>
    Public lContoOut As Integer = 0
    ''' <summary>
    ''' When zero, GeneraDoc_Corpo copies the offer row's price fields into the new row; any other
    ''' value leaves them uncopied.
    ''' </summary>
    Public fRicalcPrez As Integer = 0
    ''' <summary>
    ''' When zero, GeneraDoc_Corpo copies the six offer discounts into the new row; any other value
    ''' leaves them uncopied.
    ''' </summary>
    Public fRicalcScon As Integer = 0
    Public fStato As Integer = 0
    ''' <summary>
    ''' Loaded in InitExt from the company's TABANAZ row, and left empty if that row is missing.
    ''' edCodmast_Validated passes it to the TABMAST lookup.
    ''' </summary>
    Public strCodPcon As String = ""
    ''' <summary>
    ''' When True, RiempiGriglia filters offers by strSerie. Elabora's log prints "(Qualsiasi)" for
    ''' the series when it is False.
    ''' </summary>
    Public bSerie As Boolean = False
    ''' <summary>
    ''' Document type used for numbering (LegNuma, EsisteOrdine), for ApriOrdine and for the
    ''' header's et_tipork.
    ''' </summary>
    Public strTipork As String = "R"

    ''' <summary>
    ''' Series filter for RiempiGriglia and the log. GeneraDoc declares a local strSerie that hides
    ''' this field inside that method.
    ''' </summary>
    Public strSerie As String = " "
    ''' <summary>
    ''' These three values are passed only to GetDataTESTOFF, to narrow the offer extraction.
    ''' </summary>
    Public nSoffAnnooff As Integer = 0
    Public lSoffNumoff As Integer = 0
    Public nSoffRevisoff As Integer = 0
    ''' <summary>
    ''' The offer-date and release-date ranges default to a very wide span, so they filter nothing
    ''' until the caller narrows them.
    ''' </summary>
    Public strDatordini As String = CLN__STD.IntSetDate("01/01/1900")
    Public strDatordfin As String = CLN__STD.IntSetDate("31/12/2099")
    Public strDatrilaini As String = CLN__STD.IntSetDate("01/01/1900")
    Public strDatrilafin As String = CLN__STD.IntSetDate("31/12/2099")
    ''' <summary>
    ''' Lead filter for GetDataTESTOFF. A value of zero is shown as "(Qualsiasi)" in the log, and
    ''' strDescr1 is used only as its log label.
    ''' </summary>
    Public nCodlead As Integer = 0
    Public strDescr1 As String = ""
    ''' <summary>
    ''' Agent filter, used the same way as nCodlead. strDesagen is used only in the log text.
    ''' </summary>
    Public nCodagen As Integer = 0
    Public strDesagen As String = ""
    ''' <summary>
    ''' Passed to CreaAnagraC in Elabora. edCodmast_Validated accepts only a mastro whose
    ''' tb_tipomast is "C".
    ''' </summary>
    Public nCodmast As Integer = 0
    ''' <summary>
    ''' When True, GeneraDoc takes year, series and document date from the offer header. When False,
    ''' it takes them from nNewAnno, nNewSerie, strNewDatord and lNewNumero, and GeneraDoc_Corpo may
    ''' shift row delivery dates by mo_consggconf days.
    ''' </summary>
    Public bEreditaAnnoSerie As Boolean = False
    Public nNewAnno As Integer = 0
    ''' <summary>
    ''' Holds the series as a String, despite its numeric-style prefix.
    ''' </summary>
    Public nNewSerie As String = ""
    ''' <summary>
    ''' Starting number for the new document. Zero lets GeneraDoc ask LegNuma. Either way the number
    ''' is then advanced past any existing document.
    ''' </summary>
    Public lNewNumero As Integer = 0
    Public strNewDatord As String = ""
    ''' <summary>
    ''' Exchange-rate rule for foreign-currency offers. 1 keeps the offer's td_cambio. 2 uses the
    ''' rate for strNewDatord or asks the user. 3 (the default) also tries the latest stored CAMBI
    ''' rate before asking. See RitornaCambio.
    ''' </summary>
    Public nSvalOpzione As Integer = 3
    ''' <summary>
    ''' Written into every generated header (et_annotco).
    ''' </summary>
    Public nNewAnnoTC As Integer = 0
    ''' <summary>
    ''' Written into every generated header (et_codstag).
    ''' </summary>
    Public nNewStagione As Integer = 0
    ''' <summary>
    ''' Used only when the new header's et_magaz is still zero, and then copied to every row as
    ''' ec_magaz.
    ''' </summary>
    Public nNewMagazzino As Integer = 0
    ''' <summary>
    ''' Written to ec_commeca on every row whose xxo_gescomm is not "N".
    ''' </summary>
    Public lNewCommessa As Integer = 0
    Public strTipoOrdine As String = "R"
    ''' <summary>
    ''' Set by GeneraDoc to the year and series actually used for the document it is building.
    ''' </summary>
    Public nAnnoOrdine As Integer = 0
    Public strSerieOrdine As String = " "
    ''' <summary>
    ''' Passed to GetDataMOVOFF and CheckArticoliKitIncompleti to decide which offer rows are taken.
    ''' </summary>
    Public strSoloConfermate As String = "0"
    ''' <summary>
    ''' Recreated by each GeneraDoc call with two integer columns. It maps an offer kit-parent row
    ''' number (vecchia_riga) to the new document row number (nuova_riga), so that kit component
    ''' rows can be linked to their parent.
    ''' </summary>
    Public dttKit As New DataTable
    ''' <summary>
    ''' These three values are passed unchanged to CreaAnagraC when it creates or updates the
    ''' customer account.
    ''' </summary>
    Public bGestAnaext As Boolean = False
    Public nCodpagaInAddNew As Integer = 0
    Public nListinoInAddNew As Integer = 0
    ''' <summary>
    ''' When True, GeneraDoc_Testa copies the offer's td_abbuono into et_abbuono.
    ''' </summary>
    Public bRiportaAbbuono1Offerta As Boolean = False


    ''' <summary>
    ''' These module values are fixed at construction and exposed read-only. Nothing in this class
    ''' changes them.
    ''' </summary>
    Private Moduli_P As Integer = 4096
    Public ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property

    Private ModuliExt_P As Integer = 32
    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property

    Private ModuliSup_P As Integer = 8
    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property

    Private ModuliSupExt_P As Integer = 0
    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property

    Private ModuliPtn_P As Integer = 0
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property

    Private ModuliPtnExt_P As Integer = 0
    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property

    ''' <summary>
    ''' Gives the base initialisation the name of this class's data layer, then keeps a typed
    ''' reference to it. Returns True whenever the calls complete without an exception.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean

        ' Only the default name is replaced, so a different name already set in strNomeDal is
        ' kept.
        If strNomeDal = "BD__BASE" Then
            strNomeDal = "BDCRGNIC"
        End If

        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

        ' The cast succeeds only if the base Init created its data object from the BDCRGNIC name
        ' set above.
        oCldGnic = CType(ocldBase, CLDCRGNIC)
        oCldGnic.Init(oApp)

        Return True
    End Function

    ''' <summary>
    ''' Must follow Init. It stops with a message when either customisation table is missing, reads
    ''' the company's account-plan code and creates the order entity. In event mode an exception is
    ''' reported and the function falls through to its default return value of False.
    ''' </summary>
    Public Overridable Function InitExt() As Boolean
        Dim dtrEntita As New DataTable

        Try
            ' Both customisation tables are looked up with code "1". A missing row stops
            ' initialisation before the order entity is created.
            If Not oCldGnic.ValCodiceDb("1", strDittaCorrente, "TABPEVE", "N") Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222101093750, "Attenzione!" & vbCrLf & "Tabella 'Personalizzazione Vendite' non compilata." & vbCrLf & "Impostarla prima di proseguire.")))
                Return False
            End If

            If Not oCldGnic.ValCodiceDb("1", strDittaCorrente, "TABPEAC", "N") Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222101250000, "Attenzione!" & vbCrLf & "Tabella 'Personalizzazione Acquisti' non compilata." & vbCrLf & "Impostarla prima di proseguire")))
                Return False
            End If

            ' dtrEntita receives the company row. strCodPcon is set only when that row is found.
            If oCldGnic.ValCodiceDb(strDittaCorrente, strDittaCorrente, "TABANAZ", "S", , dtrEntita) Then
                strCodPcon = NTSCStr(dtrEntita.Rows(0)("tb_azcodpcon"))
            End If

            'Crea entita BEORGSOR
            Dim strErr As String = ""
            Dim oObj As Object = Nothing
            ' The order entity is loaded dynamically by name. Any load failure becomes an
            ' exception that carries strErr, and the Catch below handles it.
            If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BECRGNIC", "BEORGSOR", oObj, strErr) Then
                Throw New NTSException(oApp.Tr(Me, 128607611686875000, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
            End If

            oCleGsor = CType(oObj, CLEORGSOR)
            ' The handler is attached before oCleGsor.Init and InitExt, so events raised during
            ' their setup are already routed through GestisciEventiEntityGnic.
            AddHandler oCleGsor.RemoteEvent, AddressOf GestisciEventiEntityGnic
            If Not oCleGsor.Init(oApp, oScript, oCleComm, "", False) Then
                Return False
            End If
            If Not oCleGsor.InitExt Then
                Return False
            End If


            Return True

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        Finally
            ' Runs on every exit path, including the early False returns.
            dtrEntita.Clear()
            dtrEntita.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Builds and saves one document for account lConto from offer header dtrOf. On success it
    ''' appends a line to strDesogglog, returns the new number in nOrdineGenerato and increments
    ''' lGiafat. A failure at any step returns False before SalvaOrdine, so nothing is saved for
    ''' that offer header.
    ''' </summary>
    Public Overridable Function GeneraDoc(ByRef strDesogglog As String, ByVal lConto As Integer, ByRef dtrOf As DataRow, ByRef nOrdineGenerato As Integer) As Boolean
        Dim nAnno As Integer = 0
        Dim nAnnoCorr As Integer = 0
        Dim lFattura As Integer = 0
        Dim nCodpaga As Integer = 0
        Dim dttLead As New DataTable
        Dim dttOffdif As New DataTable
        Dim dtsConto As New DataSet 'Result del data controllo Contro

        Dim dtsPaga As New DataSet
        Dim strSerie As String = ""
        Dim strDatordOK As String = ""

        Try
            ' Rebuilt per document, so kit row mappings from a previous offer cannot be matched by
            ' this one.
            dttKit = New DataTable
            dttKit.Columns.Add("vecchia_riga", GetType(Integer))
            dttKit.Columns.Add("nuova_riga", GetType(Integer))

            '**************** Cosi' sara' preso il primo codpaga che trova ! *********************
            oCldGnic.LeggiTabellaSemplice(strDittaCorrente, "TABPAGA", dtsPaga)
            ' The first TABPAGA row takes precedence, and the customer's an_codpag is used only
            ' when that table yields zero. For example, a first TABPAGA row with code 5 and a
            ' customer code 12 gives 5. GeneraDoc_Testa still prefers the offer's own td_codpaga
            ' when it is non-zero.
            If dtsPaga.Tables("TABPAGA").Rows.Count > 0 Then
                nCodpaga = NTSCInt(dtsPaga.Tables("TABPAGA").Rows(0)("tb_codpaga"))
            End If
            ' Reads the account's ANAGRA row. Rows(0) below expects the account to exist.
            oCldGnic.ValCodiceDb(lConto.ToString, strDittaCorrente, "ANAGRA", "N", , dttLead)
            ' The document is refused only when both the table default and the customer's payment
            ' code are zero.
            If NTSCInt(dttLead.Rows(0)("an_codpag")) = 0 And nCodpaga = 0 Then

                dttLead.Clear()
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129297950134560546, "Manca codice pagamento nell'anagrafica del cliente |" & lConto.ToString & "|")))
                Return False
            Else
                If nCodpaga = 0 Then
                    nCodpaga = NTSCInt(dttLead.Rows(0)("an_codpag"))
                End If
            End If
            dttLead.Clear()
            dttLead.Dispose()

            'Controllo che CI SIANO RIGHE VALIDE (non rifiutate) ALTRIMENTI NON FACCIO NULLA !
            With dtrOf
                ' The check on valid (non-rejected) rows is repeated at generation time, in
                ' addition to the check in RiempiGriglia.
                If Not oCldGnic.CheckEsistenzaRigheValide(strDittaCorrente, NTSCInt(.Item("td_anno")), NTSCStr(.Item("td_serie")), NTSCInt(.Item("td_numord")), NTSCInt(.Item("td_vers"))) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129298123714580078, "Attenzione!" & vbCrLf & "L'Offerta n.|" & .Item("td_numord").ToString & IIf(NTSCStr(.Item("td_serie")).Trim <> "", "|/|", "").ToString & NTSCStr(.Item("td_serie")).Trim & "| del |" & .Item("td_anno").ToString & "| revisione |" & .Item("td_vers").ToString & "|" & vbCrLf & "Non possiede righe non valide (rifiutate)." & vbCrLf & "L'Offerta è stata scartata.")))
                    Return False
                End If
            End With
            'fine controllo

            If bEreditaAnnoSerie Then
                nAnno = NTSCInt(dtrOf.Item("td_anno"))
                strSerie = NTSCStr(dtrOf.Item("td_serie"))
                strDatordOK = NTSCStr(dtrOf.Item("td_datord"))
            Else
                nAnno = nNewAnno
                strSerie = nNewSerie
                strDatordOK = strNewDatord
                lFattura = lNewNumero
            End If

            ' Published for callers that need to know where the last document was placed.
            nAnnoOrdine = nAnno
            strSerieOrdine = strSerie

            ' If LegNuma yields 41 and documents 41 and 42 already exist, the loop below settles
            ' on 43.
            If lFattura = 0 Then
                lFattura = LegNuma(strTipork, strSerie, nAnno)
            End If

            'Pesca il primo numero libero (dopo l'ultimo dato)
            While oCldGnic.EsisteOrdine(strDittaCorrente, strTipork, nAnno, strSerie, lFattura)
                lFattura += 1
            End While


            With dtrOf
                ' Loads the offer rows that will become the document rows, filtered by
                ' strSoloConfermate.
                If Not oCldGnic.GetDataMOVOFF(strDittaCorrente, NTSCInt(.Item("td_anno")), NTSCStr(.Item("td_serie")), NTSCInt(.Item("td_numord")), NTSCInt(.Item("td_vers")), dttOffdif, strSoloConfermate) Then
                    Return False
                End If
            End With

            ' Opens the chosen key on the order entity. A non-empty TESTA table afterwards means a
            ' document with that key already exists.
            If Not oCleGsor.ApriOrdine(strDittaCorrente, True, strTipork, nAnno, strSerie, lFattura, dtsConto) Then Return False

            oCleGsor.bInApriDocSilent = True

            ' Abort rather than overwrite an existing document.
            If oCleGsor.dsShared.Tables("TESTA").Rows.Count > 0 Then
                lFattura -= 1
                Return False
            End If

            ' Puts the entity into new-document state and sets its creation flags before any
            ' header or row is written.
            oCleGsor.ResetVar()
            oCleGsor.bNew = True
            oCleGsor.bHasChangesET = True
            oCleGsor.bInCreaDocDaGnor = True
            oCleGsor.bInDuplicadoc = True
            oCleGsor.bSaltaAfterInsert = True
            oCleGsor.bProgrCambiato = False

            ' Empties every working table so no data from a previously generated document remains.
            ' The size tables exist only when dttECTC is not Nothing.
            oCleGsor.dttET.Rows.Clear()
            oCleGsor.dttEC.Rows.Clear()
            oCleGsor.dttECIMP.Rows.Clear()
            If oCleGsor.dttECTC Is Nothing = False Then
                oCleGsor.dttECTC.Rows.Clear()
                oCleGsor.dttECIMPTC.Rows.Clear()
            End If
            oCleGsor.dttATTIVIT.Rows.Clear()
            oCleGsor.dttASSRIS.Rows.Clear()

            ' A single header row is added and filled, and OkTestata must accept it before any
            ' body row is created.
            oCleGsor.dttET.Rows.Add(oCleGsor.dttET.NewRow)
            If Not GeneraDoc_Testa(strTipork, nAnno, strSerie, lFattura, strDatordOK, lConto, nCodpaga, oCleGsor.dttET.Rows(0), dtrOf) Then
                lFattura -= 1
                Return False
            End If

            If Not oCleGsor.OkTestata Then Return False

            '------------- Corpo del documento creato (salvato) -------------
            For Each dtrpObOf As DataRow In dttOffdif.Rows
                oCleGsor.dttEC.Rows.Add(oCleGsor.dttEC.NewRow)
                If Not GeneraDoc_Corpo(oCleGsor.dttEC.Rows(oCleGsor.dttEC.Rows.Count - 1), dtrpObOf, NTSCInt(oCleGsor.dttET.Rows(0).Item("et_magaz"))) Then
                    lFattura -= 1
                    Return False
                End If

                oCleGsor.SettaValoriRiga(oCleGsor.dttEC.Rows(oCleGsor.dttEC.Rows.Count - 1))
                oCleGsor.RecordSalva(oCleGsor.dttEC.Rows.Count - 1, False)
            Next
            ' Persists the whole document. Until this call succeeds, nothing of it is counted or
            ' logged here.
            If Not oCleGsor.SalvaOrdine("N") Then
                lFattura -= 1
                Return False
            End If

            ' For number 43 and series "A", this appends " n° 43/A del " followed by the year. A
            ' blank series drops the "/A" part.
            strDesogglog = strDesogglog & " n° " & lFattura.ToString & IIf(Trim(strSerie) = "", "", "/" & strSerie).ToString & " del " & nAnno.ToString & vbNewLine

            ' The number is returned to Elabora, and the success is counted for the log decision.
            nOrdineGenerato = lFattura
            lFattura += 1
            Me.lGiafat = Me.lGiafat + 1

            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        Finally
            ' Runs on every exit path, so both tables are released even when an early return
            ' leaves them filled.
            dttLead.Clear()
            dttLead.Dispose()
            dttOffdif.Clear()
            dttOffdif.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Fills the new header row dtrT from offer header dtrOf. Numbering and the date come from the
    ''' parameters, and most other fields are copied from the offer. The exchange rate and default
    ''' warehouse follow this class's option fields.
    ''' </summary>
    Public Overridable Function GeneraDoc_Testa(ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer, ByVal strDatord As String, ByVal lConto As Integer, ByVal nCodpagaStd As Integer, ByRef dtrT As DataRow, ByRef dtrOf As DataRow) As Boolean
        Dim nCoddest As Integer = 0
        Dim dttDest As New DataTable
        Dim dcamb As Decimal = 0

        Try
            LogWrite(oApp.Tr(Me, 129298115331582031, "Creazione Impegno Cliente numero |" & lNumord.ToString & IIf(strSerie.Trim <> "", "/", "").ToString & strSerie.Trim & "| intestato a |" & lConto.ToString & "|"), False)


            With oCldGnic
                ' Looks up the lead against account lConto. The destination is copied below only
                ' when it is found and non-zero; otherwise the row's own value is kept.
                If oCldGnic.ValCodiceDb(dtrOf("td_codlead").ToString, strDittaCorrente, "LEADS", "N", , dttDest, lConto.ToString) Then
                    nCoddest = NTSCInt(dttDest.Rows(0)("le_coddest"))
                End If
            End With

            With dtrT
                .Item("codditt") = "." : .Item("codditt") = strDittaCorrente
                .Item("et_tipork") = strTipork

                .Item("et_anno") = nAnno
                .Item("et_serie") = strSerie
                .Item("et_numdoc") = lNumord
                .Item("et_datdoc") = strDatord
                ' An offer delivery date equal to the empty-date value is replaced by the document
                ' date; any other value is copied.
                .Item("et_datcons") = IIf(NTSCDate(dtrOf.Item("td_datcons")) = #01/01/1900#, strDatord, dtrOf.Item("td_datcons"))
                .Item("et_conto") = lConto
                If nCoddest <> 0 Then
                    .Item("et_coddest") = nCoddest
                End If
                .Item("et_tipobf") = dtrOf.Item("td_tipobf")
                .Item("et_acuradi") = "M"
                'Gestione magazzino
                If NTSCInt(.Item("et_magaz")) = 0 Then .Item("et_magaz") = nNewMagazzino
                .Item("et_valuta") = dtrOf.Item("td_valuta")

                ' Currency 0 leaves the rate at 0. For any other currency the rate starts at 1,
                ' then option 1 takes the offer's td_cambio and other options call RitornaCambio.
                ' RitornaCambio uses strNewDatord even when the document date was inherited from
                ' the offer.
                dcamb = 0
                If NTSCInt(dtrOf.Item("td_valuta")) <> 0 Then
                    dcamb = 1
                    If nSvalOpzione = 1 Then
                        dcamb = NTSCDec(dtrOf.Item("td_cambio"))
                    Else
                        dcamb = RitornaCambio(NTSCInt(dtrOf.Item("td_valuta")), nSvalOpzione, strNewDatord)
                    End If
                End If
                .Item("et_cambio") = dcamb

                .Item("et_scorpo") = NTSCStr(dtrOf.Item("td_scorpo"))
                .Item("et_flspinc") = NTSCStr(dtrOf.Item("td_flspinc"))
                .Item("et_flboll") = NTSCStr(dtrOf.Item("td_flboll"))
                .Item("et_speacc") = dtrOf.Item("td_speacc")
                .Item("et_speinc") = dtrOf.Item("td_speinc")
                .Item("et_speimb") = dtrOf.Item("td_speimb")
                .Item("et_bolli") = dtrOf.Item("td_bolli")

                'Annotazioni
                .Item("et_annotco") = nNewAnnoTC
                .Item("et_codstag") = nNewStagione

                .Item("et_scont1") = NTSCDec(dtrOf.Item("td_scont1"))
                .Item("et_scont2") = NTSCDec(dtrOf.Item("td_scont2"))
                .Item("et_scopag") = NTSCDec(dtrOf.Item("td_scopag"))
                .Item("et_codagen") = NTSCInt(dtrOf.Item("td_codagen"))
                .Item("et_codagen2") = NTSCInt(dtrOf.Item("td_codagen2"))
                '--------------------------------------------------------------
                .Item("et_codpaga") = NTSCInt(IIf(NTSCInt(dtrOf.Item("td_codpaga")) <> 0, NTSCInt(dtrOf.Item("td_codpaga")), nCodpagaStd))
                .Item("et_porto") = NTSCInt(dtrOf.Item("td_porto"))

                ' Set only when the offer has an exemption. GeneraDoc_Corpo then skips copying the
                ' VAT code into every row.
                If NTSCInt(dtrOf.Item("td_codese")) <> 0 Then
                    .Item("et_codese") = NTSCInt(dtrOf.Item("td_codese"))
                End If

                If bRiportaAbbuono1Offerta Then .Item("et_abbuono") = NTSCDec(dtrOf.Item("td_abbuono"))

                ' The column is added to the header table itself, not only to this row.
                dtrT.Table.Columns.Add("xx_organig", GetType(String))
                .Item("et_organig") = NTSCInt(dtrOf.Item("td_organig"))

                '----------------------------------------------------------------
                'aggiunto perchè altrimenti non copiava il campo note in testate
                '----------------------------------------------------------------
                .Item("et_note") = dtrOf.Item("td_note")
                .Item("et_coddest2") = dtrOf.Item("td_coddest2")
            End With

            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        Finally
            dttDest.Clear()
            dttDest.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Fills one new document row dtrEC from offer row dtrMo, using the header warehouse
    ''' nMagazzino. It also records kit links through dttKit, adjusts the delivery date, and applies
    ''' the TABCOVE date rule and the size-quantity rule.
    ''' </summary>
    Public Overridable Function GeneraDoc_Corpo(ByRef dtrEC As DataRow, ByRef dtrMo As DataRow, ByRef nMagazzino As Integer) As Boolean
        Dim drListino() As DataRow = Nothing
        Dim nCodiceCoveon As Integer = 0
        Dim strDatcons As String = ""
        Dim dttTempArt As New DataTable
        Dim bSalvaCoveon As Boolean = False
        Try

            With dtrMo
                ' Writes a progress line for this row to the run log.
                LogWrite(oApp.Tr(Me, 129151182011767578, "Aggiunta dell'articolo |" & .Item("mo_codart").ToString & "| collegato all'Offerta numero |" & .Item("mo_numord").ToString & IIf(NTSCStr(.Item("mo_serie")).ToString <> "", "/", "").ToString & "| revisione |" & .Item("mo_vers").ToString & "| del |" & .Item("mo_anno").ToString & "|"), False)

            End With


            With dtrEC
                .Item("codditt") = "." : .Item("codditt") = strDittaCorrente

                .Item("ec_codart") = dtrMo.Item("mo_codart").ToString
                .Item("ec_fase") = NTSCInt(dtrMo.Item("mo_fase"))
                .Item("ec_descr") = dtrMo.Item("mo_descr")
                .Item("ec_desint") = dtrMo.Item("mo_desint")
                .Item("ec_magaz") = nMagazzino

                ' Rows with a kit flag are handled in two ways. A kit parent (mo_ktriga zero)
                ' records its offer row number against its new row number. A component looks up
                ' its parent's new number. For example, parent offer row 3 mapped to new row 10
                ' gives components with mo_ktriga 3 an ec_ktriga of 10. The parent therefore has
                ' to be processed before its components.
                If NTSCStr(dtrMo.Item("mo_flkit")).Trim <> "" Then

                    .Item("ec_flkit") = dtrMo.Item("mo_flkit")

                    If NTSCInt(dtrMo.Item("mo_ktriga")) <> 0 Then
                        Dim ndrRiga() As DataRow
                        ndrRiga = dttKit.Select("vecchia_riga = " & NTSCInt(dtrMo.Item("mo_ktriga")))

                        .Item("ec_ktriga") = ndrRiga(0).Item("nuova_riga")
                    Else
                        dttKit.Rows.Add(New Object() {dtrMo.Item("mo_riga"), .Item("ec_riga")})
                    End If

                Else
                    .Item("ec_flkit") = " "
                End If


                ' The VAT code is copied only when the header has no exemption code.
                If NTSCInt(oCleGsor.dttET.Rows(0).Item("et_codese")) = 0 Then
                    .Item("ec_codiva") = dtrMo.Item("mo_codiva")
                End If
                .Item("ec_note") = dtrMo.Item("mo_note")

                ' The delivery date starts as strNewDatord and is replaced by the offer row's date
                ' when that is not null. When mo_consggconf is positive and the numbering is not
                ' inherited, it becomes strNewDatord plus that many days; for example, 10 gives
                ' ten days after the new document date.
                strDatcons = strNewDatord
                If dtrMo.Item("mo_datcons").Equals(DBNull.Value) = False Then strDatcons = dtrMo.Item("mo_datcons").ToString

                If NTSCInt(dtrMo.Item("mo_consggconf")) > 0 And bEreditaAnnoSerie = False Then
                    Dim dtmDate As Date = DateAdd(DateInterval.Day, NTSCInt(dtrMo.Item("mo_consggconf")), NTSCDate(strNewDatord))
                    strDatcons = dtmDate.ToString
                End If
                .Item("ec_datcons") = strDatcons
                ' Both the current and the original delivery date receive the same value.
                .Item("ec_datconsor") = strDatcons

                .Item("ec_stasino") = dtrMo.Item("mo_stasino")
                .Item("ec_codcfam") = NTSCStr(dtrMo.Item("mo_codcfam"))
                .Item("ec_misura1") = NTSCDec(dtrMo.Item("mo_misura1"))
                .Item("ec_misura2") = NTSCDec(dtrMo.Item("mo_misura2"))
                .Item("ec_misura3") = NTSCDec(dtrMo.Item("mo_misura3"))
                .Item("ec_unmis") = dtrMo.Item("mo_unmis")
                .Item("ec_colli") = dtrMo.Item("mo_colli")
                .Item("ec_quant") = dtrMo.Item("mo_quant")

                ' The job number is applied to every row except those whose xxo_gescomm is "N".
                If NTSCStr(dtrEC.Item("xxo_gescomm")) <> "N" Then
                    .Item("ec_commeca") = lNewCommessa
                End If

                .Item("ec_prelist") = dtrMo.Item("mo_prelist")
                ' With price recalculation off, the offer's price fields are copied. The domestic
                ' net prices (ec_prezzo, ec_preziva) are copied only when the header currency is
                ' 0, while the currency price ec_prezvalc is always copied.
                If fRicalcPrez = 0 Then
                    .Item("ec_flprznet") = dtrMo.Item("mo_flprznet").ToString
                    .Item("ec_umprz") = dtrMo.Item("mo_umprz")
                    .Item("ec_prezvalc") = NTSCDec(dtrMo.Item("mo_prezvalc"))

                    If NTSCInt(oCleGsor.dttET.Rows(0).Item("et_valuta")) = 0 Then
                        .Item("ec_prezzo") = NTSCDec(dtrMo.Item("mo_prezzo"))
                        .Item("ec_preziva") = NTSCDec(dtrMo.Item("mo_preziva"))
                    End If
                    .Item("ec_prelist") = NTSCDec(dtrMo.Item("mo_prelist"))
                End If

                ' With discount recalculation off, all six offer discounts are copied as they are.
                If fRicalcScon = 0 Then
                    .Item("ec_scont1") = NTSCDec(dtrMo.Item("mo_scont1"))
                    .Item("ec_scont2") = NTSCDec(dtrMo.Item("mo_scont2"))
                    .Item("ec_scont3") = NTSCDec(dtrMo.Item("mo_scont3"))
                    .Item("ec_scont4") = NTSCDec(dtrMo.Item("mo_scont4"))
                    .Item("ec_scont5") = NTSCDec(dtrMo.Item("mo_scont5"))
                    .Item("ec_scont6") = NTSCDec(dtrMo.Item("mo_scont6"))
                End If


                ' These fields link the new row back to its offer row (type, year, series, number,
                ' version, row number) and set ec_oqsalcon to "S".
                .Item("ec_oqtipo") = NTSCStr(dtrMo.Item("mo_tipork"))
                .Item("ec_oqanno") = dtrMo.Item("mo_anno")

                .Item("ec_oqserie") = NTSCStr(dtrMo.Item("mo_serie"))
                .Item("ec_oqnum") = dtrMo.Item("mo_numord")
                .Item("ec_oqvers") = dtrMo.Item("mo_vers")
                .Item("ec_oqriga") = dtrMo.Item("mo_riga")

                .Item("ec_oqsalcon") = "S"

                ' Follows the article's ar_controp code into TABCOVE, reusing dttTempArt for both
                ' lookups. When tb_concove is non-zero and SalvaDocumentoTestDataComp sets
                ' bSalvaCoveon, the row's end date becomes one day after ec_datini.
                If oCldGnic.ValCodiceDb(NTSCStr(dtrMo.Item("mo_codart")), strDittaCorrente, "ARTICO", "S", , dttTempArt) Then
                    nCodiceCoveon = NTSCInt(dttTempArt.Rows(0).Item("ar_controp"))
                    If nCodiceCoveon <> 0 Then
                        If oCldGnic.ValCodiceDb(NTSCStr(nCodiceCoveon), strDittaCorrente, "TABCOVE", "N", , dttTempArt) Then
                            If NTSCInt(dttTempArt.Rows(0).Item("tb_concove")) <> 0 Then
                                'APPLICA COVEON
                                oCleGsor.oCldGsor.SalvaDocumentoTestDataComp(strDittaCorrente, nCodiceCoveon, (oCleGsor.lModuliDittaDitt And 128) <> 0, bSalvaCoveon)
                                If bSalvaCoveon Then
                                    .Item("ec_datfin") = DateAdd(DateInterval.Day, 1, NTSCDate(.Item("ec_datini")))
                                End If
                            End If
                        End If
                    End If
                End If


                ' For rows with a size table, the whole offer quantity goes onto the first size
                ' slot of the matching dttECTC row, and a warning is logged.
                If NTSCInt(.Item("xxo_codtagl")) <> 0 Then
                    drListino = oCleGsor.dttECTC.Select("ec_riga = " & NTSCInt(.Item("ec_riga")))
                    If drListino.Length > 0 Then
                        drListino(0).Item("ec_quant01") = NTSCDec(dtrMo.Item("mo_quant"))

                        LogWrite(oApp.Tr(Me, 129151182011767579, "*** L'articolo |" & dtrMo.Item("mo_codart").ToString & "| è gestito a TCO: la quantità è stata caricata tutta sulla prima taglia!"), True)
                    End If

                End If
            End With

            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        Finally
            ' Runs on every exit path, so the article lookup table is released even on an early
            ' return.
            dttTempArt.Clear()
            dttTempArt.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Processes every GNIC row marked "S". For each one it obtains a customer account, generates
    ''' one document per offer header found, and writes the resulting number back into td_nordine.
    ''' The activity log is written once at the end when at least one document was saved.
    ''' </summary>
    Public Overridable Function Elabora(ByRef dsGnic As DataSet) As Boolean
        Dim i As Integer = 0
        Dim strLog As String = ""
        Dim dataOffRif As New DataTable
        Dim nNeword As Integer = 0

        Try
            ' Reset so the end-of-run log reflects only this call.
            lGiafat = 0

            strLog = "Generazione Impegni Clienti da Offerte" & vbCrLf & vbCrLf

            For i = 0 To dsGnic.Tables("GNIC").Rows.Count - 1
                If NTSCStr(dsGnic.Tables("GNIC").Rows(i).Item("xx_seleziona")) <> "S" Then
                    Continue For
                End If

                ' When the customer account cannot be created or found, the offer is skipped with
                ' no message raised here, and its td_nordine is not updated.
                If Not oCldGnic.CreaAnagraC(strDittaCorrente, NTSCInt(dsGnic.Tables("GNIC").Rows(i).Item("td_codlead")), nCodmast, nCodpagaInAddNew, nListinoInAddNew, bGestAnaext, lContoOut, bCreaAnagen) Then
                    Continue For
                End If


                With dsGnic.Tables("GNIC").Rows(i)
                    ' Reloads the header or headers for the selected offer key. Each row returned
                    ' is turned into its own document.
                    oCldGnic.GetTESTOFF(strDittaCorrente, NTSCInt(.Item("td_anno")), NTSCStr(.Item("td_serie")), NTSCInt(.Item("td_numord")), NTSCInt(.Item("td_vers")), dataOffRif)
                End With

                ' The return value of GeneraDoc is not checked, and its failures surface through
                ' its own events. td_nordine receives the number of the last successful document,
                ' or 0 if none succeeded.
                nNeword = 0
                For Each pdr As DataRow In dataOffRif.Rows
                    GeneraDoc(strLog, lContoOut, pdr, nNeword)
                Next pdr

                'messo qui perchè all'interno delle righe ricevo evento da Ent.Gor per poter andare
                'in errore li dentro ha bisogno di questa tabella caricata
                dataOffRif.Clear()
                dataOffRif.Dispose()

                ' The result is committed at once, so the grid row shows no pending change.
                dsGnic.Tables("GNIC").Rows(i)("td_nordine") = nNeword
                dsGnic.Tables("GNIC").AcceptChanges()

            Next

            ' The summary repeats the filters used, so the log shows which selection produced the
            ' documents.
            If lGiafat > 0 Then

                strLog += vbNewLine & " - Selezionando i dati seguenti...............: "
                If bSerie Then
                    ' Refers to the strSerie field, the selection filter, not a generated
                    ' document's series.
                    strLog &= " - Serie......................................: '" & IIf(strSerie.Trim = "", "(spazio)", strSerie).ToString & "'" & vbNewLine
                Else
                    strLog &= " - Serie......................................: '(Qualsiasi)'" & vbNewLine
                End If

                strLog &= " - Da data offerta............................: '" & strDatordini & "'" & vbNewLine & _
                " - A data offerta.............................: '" & strDatordfin & "'" & vbNewLine & _
                " - Da data rilascio...........................: '" & strDatrilaini & "'" & vbNewLine & _
                " - A data rilascio............................: '" & strDatrilafin & "'" & vbNewLine & _
                " - Lead.......................................: '" & IIf(nCodlead = 0, "(Qualsiasi)", nCodlead.ToString & IIf(strDescr1.Trim <> "", " - ", "").ToString & strDescr1.Trim).ToString & "'" & vbNewLine & _
                " - Agente.....................................: '" & IIf(nCodagen = 0, "(Qualsiasi)", nCodagen.ToString & IIf(strDesagen.Trim <> "", " - ", "").ToString & strDesagen.Trim).ToString & "'" & vbCrLf

                ' Stores the accumulated text, with one line per generated document plus the
                ' filter summary, as a single activity-log entry.
                oCldGnic.ScriviActLog(strDittaCorrente, "BSCRGNIC", "BSCRGNIC", "", "", "M", "E", strLog)
            End If


            Return True

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        Finally
            dataOffRif.Clear()
            dataOffRif.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Routes events from the order entity. Events with an empty type are logged as errors and
    ''' MSG_INFO events as information, and in both cases messages with empty text are dropped. Any
    ''' other type, such as an input request, is passed on to this class's own listener.
    ''' </summary>
    Public Overridable Sub GestisciEventiEntityGnic(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            If e.TipoEvento = "" Then
                If e.Message = "" Then Exit Sub
                LogWrite(oApp.Tr(Me, 128843572533598000, "ERROR: ") & e.Message, True)
            ElseIf e.TipoEvento = "MSG_INFO" Then
                If e.Message = "" Then Exit Sub
                LogWrite(oApp.Tr(Me, 128843573247444000, "INFO: ") & e.Message, True)
            Else
                ThrowRemoteEvent(e)
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Thin wrapper over the data layer. In event mode an exception makes it return 0, and
    ''' GeneraDoc's free-number loop then starts from 0.
    ''' </summary>
    Public Overridable Function LegNuma(ByVal strTipo As String, ByVal strSerie As String, ByVal nAnno As Integer) As Integer
        'Cerca l'ultimo numord registrato per l'anno corrente e serie indicata
        Try
            Return oCldGnic.LegNuma(strDittaCorrente, strTipo, strSerie, nAnno, True)
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function


    ''' <summary>
    ''' Rebuilds dsGnic from scratch and adds one pre-selected row per offer that passes the checks.
    ''' The first offer with a missing or invalid bolla/fattura type, or with no valid rows, makes
    ''' the whole fill return False. Rows added before that offer are kept.
    ''' </summary>
    Public Overridable Function RiempiGriglia(ByRef dsGnic As DataSet) As Boolean
        Dim dttOffdif As New DataTable
        Dim dttMovofdif As New DataTable
        Dim dttLead As New DataTable

        Try
            ' Drops every table, so columns and rows from a previous fill do not remain.
            dsGnic.Tables.Clear()

            dsGnic.Tables.Add(New DataTable("GNIC"))
            dsGnic.Tables("GNIC").Columns.Add("xx_seleziona", GetType(String))
            dsGnic.Tables("GNIC").Columns.Add("td_tipork", GetType(String))
            dsGnic.Tables("GNIC").Columns.Add("td_anno", GetType(Integer))
            dsGnic.Tables("GNIC").Columns.Add("td_serie", GetType(String))
            dsGnic.Tables("GNIC").Columns.Add("td_numord", GetType(Integer))
            dsGnic.Tables("GNIC").Columns.Add("td_vers", GetType(Integer))
            dsGnic.Tables("GNIC").Columns.Add("td_datord", GetType(Date))
            dsGnic.Tables("GNIC").Columns.Add("td_totdoc", GetType(Decimal))
            dsGnic.Tables("GNIC").Columns.Add("td_codlead", GetType(Integer))
            dsGnic.Tables("GNIC").Columns.Add("xx_descr1", GetType(String))
            dsGnic.Tables("GNIC").Columns.Add("xx_indir", GetType(String))
            dsGnic.Tables("GNIC").Columns.Add("xx_cap", GetType(String))
            dsGnic.Tables("GNIC").Columns.Add("xx_citta", GetType(String))
            dsGnic.Tables("GNIC").Columns.Add("xx_prov", GetType(String))
            dsGnic.Tables("GNIC").Columns.Add("xx_stato", GetType(String))

            dsGnic.Tables("GNIC").Columns.Add("td_valuta", GetType(Integer))
            dsGnic.Tables("GNIC").Columns.Add("td_scorpo", GetType(String))
            dsGnic.Tables("GNIC").Columns.Add("td_nordine", GetType(Integer))

            ' The empty schema is committed before rows are added.
            dsGnic.Tables("GNIC").AcceptChanges()

            'Estrazione Offerte Conformi
            If Not oCldGnic.GetDataTESTOFF(strDittaCorrente, bSerie, strSerie, strDatordini, strDatordfin, strDatrilaini, strDatrilafin, nCodlead, nCodagen, dttOffdif, nSoffAnnooff, lSoffNumoff, nSoffRevisoff) Then
                ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 129309931033227719, "Attenzione!" & vbCrLf & "Non sono state trovate offerte:" & vbCrLf & " . RILASCIATE" & vbCrLf & " . CONFERMATE" & vbCrLf & " . NON annullate" & vbCrLf & " . NON evase" & vbCrLf & " . NON rifiutate" & vbCrLf & "con le caratteristiche richieste.")))
                Return False
            End If

            For Each dtrpOf As DataRow In dttOffdif.Rows

                '---------------------------------
                If NTSCInt(dtrpOf("td_tipobf")) = 0 Then
                    With dtrpOf
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129309931065469415, "Attenzione!" & vbCrLf & "L'Offerta n.|" & .Item("td_numord").ToString & IIf(NTSCStr(.Item("td_serie")).Trim <> "", "|/|", "").ToString & NTSCStr(.Item("td_serie")) & "| revisione |" & .Item("td_vers").ToString & "| del |" & .Item("td_anno").ToString & vbCrLf & "| Non possiede un tipo bolla/fattura valido.")))
                    End With

                    Return False
                End If

                '---------------------------------
                If oCldGnic.ValCodiceDb(dtrpOf("td_tipobf").ToString, strDittaCorrente, "TABTPBF", "N") = False Then

                    With dtrpOf
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129309931095770071, "Attenzione!" & vbCrLf & "L'Offerta n.|" & .Item("td_numord").ToString & IIf(NTSCStr(.Item("td_serie")).Trim <> "", "|/|", "").ToString & NTSCStr(.Item("td_serie")) & "| revisione |" & .Item("td_vers").ToString & "| del |" & .Item("td_anno").ToString & vbCrLf & "| Possiede un Tipo bolla/fattura |" & dtrpOf.Item("td_tipobf").ToString & "| non valido.")))
                    End With

                    Return False
                End If

                '---------------------------------
                With dtrpOf
                    If Not oCldGnic.CheckEsistenzaRigheValide(strDittaCorrente, NTSCInt(.Item("td_anno")), NTSCStr(.Item("td_serie")), NTSCInt(.Item("td_numord")), NTSCInt(.Item("td_vers"))) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129309935935771175, "Attenzione!" & vbCrLf & "L'Offerta n.|" & .Item("td_numord").ToString & IIf(NTSCStr(.Item("td_serie")).Trim <> "", "|/|", "").ToString & NTSCStr(.Item("td_serie")).Trim & "| del |" & .Item("td_anno").ToString & "| revisione |" & .Item("td_vers").ToString & "|" & vbCrLf & "Non possiede righe non valide (rifiutate)." & vbCrLf & "L'Offerta è stata scartata.")))
                        Return False
                    End If
                End With
                '---------------------------------


                With dtrpOf
                    ' Incomplete kits only trigger an information message. GetDataMOVOFF then
                    ' applies strSoloConfermate, and the message says the rows of those kits will
                    ' be discarded.
                    If oCldGnic.CheckArticoliKitIncompleti(strDittaCorrente, NTSCInt(.Item("td_anno")), NTSCStr(.Item("td_serie")), NTSCInt(.Item("td_numord")), NTSCInt(.Item("td_vers")), strSoloConfermate) Then
                        ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 130431544320633537, "Nell'offerta |" & NTSCInt(.Item("td_anno")) & "| |'" & NTSCStr(.Item("td_serie")) & "'| |" & NTSCInt(.Item("td_numord")) & "| vers. |" & NTSCInt(.Item("td_vers")) & "| sono presenti degli articoli Kit parzialmente non confermati." & vbCrLf & "Verranno scartate tutte le righe appartententi a questi Kit.")))
                    End If

                    ' A failure to load the offer rows stops the fill.
                    If Not oCldGnic.GetDataMOVOFF(strDittaCorrente, NTSCInt(.Item("td_anno")), NTSCStr(.Item("td_serie")), NTSCInt(.Item("td_numord")), NTSCInt(.Item("td_vers")), dttMovofdif, strSoloConfermate) Then
                        Return False
                    End If
                End With

                dsGnic.Tables("GNIC").Rows.Add(dsGnic.Tables("GNIC").NewRow)


                With dsGnic.Tables("GNIC").Rows(dsGnic.Tables("GNIC").Rows.Count - 1)
                    .Item("xx_seleziona") = "S"
                    .Item("td_tipork") = dtrpOf.Item("td_tipork")
                    .Item("td_anno") = dtrpOf.Item("td_anno")
                    .Item("td_serie") = dtrpOf.Item("td_serie")
                    .Item("td_numord") = dtrpOf.Item("td_numord")
                    .Item("td_vers") = dtrpOf.Item("td_vers")
                    .Item("td_datord") = dtrpOf.Item("td_datord")
                    .Item("td_totdoc") = dtrpOf.Item("td_totdoc")
                    .Item("td_valuta") = dtrpOf.Item("td_valuta")
                    .Item("td_scorpo") = dtrpOf.Item("td_scorpo")

                    ' Lead data is filled only when GetLEADS finds the lead. Otherwise td_codlead
                    ' and the address columns stay null for this row.
                    If oCldGnic.GetLEADS(strDittaCorrente, NTSCInt(dtrpOf.Item("td_codlead")), dttLead) Then
                        .Item("td_codlead") = dttLead.Rows(0).Item("le_codlead")
                        .Item("xx_descr1") = NTSCStr(dttLead.Rows(0).Item("le_descr1"))
                        .Item("xx_indir") = NTSCStr(dttLead.Rows(0).Item("le_indir"))
                        .Item("xx_cap") = NTSCStr(dttLead.Rows(0).Item("le_cap"))
                        .Item("xx_citta") = NTSCStr(dttLead.Rows(0).Item("le_citta"))
                        .Item("xx_prov") = NTSCStr(dttLead.Rows(0).Item("le_prov"))
                        .Item("xx_stato") = NTSCStr(dttLead.Rows(0).Item("le_stato"))
                    End If

                    dttLead.Clear()
                    dttLead.Dispose()

                End With
                ' Each new row is committed, so the grid starts with no pending changes.
                dsGnic.Tables("GNIC").AcceptChanges()

            Next

            Return True

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        Finally
            dttOffdif.Clear()
            dttOffdif.Dispose()
            dttMovofdif.Clear()
            dttMovofdif.Dispose()
            dttLead.Clear()
            dttLead.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Returns the exchange rate for nValuta on strDataElab. It first looks for a rate for that
    ''' exact day. Option 3 then falls back to the most recent stored rate on or before that day.
    ''' Options 2 and 3 finally ask the user and store the answer. With option 1 a missing rate is
    ''' returned as 0.
    ''' </summary>
    Public Overridable Function RitornaCambio(ByVal nValuta As Integer, ByVal nSvalOpzione As Integer, ByVal strDataElab As String) As Decimal
        Dim bMostra As Boolean = False
        Dim dtsGnCambi As New DataSet
        Dim dcamb As Decimal
        Dim drCambi() As DataRow = Nothing
        Dim strCodsval As String = ""
        Dim ndrResult As NTSEventArgs = Nothing

        Try

            ' strCodsval receives the currency's code text, which is shown in the prompt below.
            oCldGnic.ValCodiceDb(nValuta.ToString, strDittaCorrente, "TABVALU", "N", strCodsval)

            dcamb = oCldGnic.CercaCambioDiOggi(nValuta, strDataElab)

            If dcamb = 0 And nSvalOpzione = 3 Then
                oCldGnic.LeggiTabellaSemplice(strDittaCorrente, "CAMBI", dtsGnCambi)

                ' Takes the rows for this currency valid on or before the date, newest first. For
                ' example, of two rates valid before the date, the later one is used.
                drCambi = dtsGnCambi.Tables("CAMBI").Select("wx_codvalu = " & nValuta & " AND wx_dtvalid <= " & CDataSQL(strDataElab), "wx_dtvalid DESC")
                If drCambi.Length > 0 Then
                    dcamb = NTSCDec(drCambi(0).Item("wx_cambio"))
                Else
                    bMostra = True
                End If

                dtsGnCambi.Clear()
                dtsGnCambi.Dispose()
            End If

            If dcamb = 0 And nSvalOpzione = 2 Then
                bMostra = True
            End If

            If bMostra Then
' Re-prompts until the answer is numeric, greater than 0 and at most 999999999; there is no other
' way out of this loop. The preceding event carries the prompt text, and the INPUTBOX event
' returns the answer in RetValue.
ASK:
                ndrResult = New NTSEventArgs("INPUTBOX", oApp.Tr(Me, 128608418924375000, ""))

                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 100000000000000000, "Inserire il cambio per la valuta '|" & strCodsval & "|':")))
                ThrowRemoteEvent(ndrResult)
                If ndrResult.RetValue = "" Then GoTo ASK
                If Not IsNumeric(ndrResult.RetValue) Then GoTo ASK
                If NTSCDec(ndrResult.RetValue) <= 0 Or NTSCDec(ndrResult.RetValue) > 999999999 Then GoTo ASK


                dcamb = NTSCDec(ndrResult.RetValue)
                ' Saving the rate for this date lets later exact-day lookups in the same run find
                ' it without asking again.
                oCldGnic.AggiornaCambio(nValuta, strDataElab, NTSCDec(ndrResult.RetValue), True)

            End If

            Return dcamb

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        Finally
            dtsGnCambi.Clear()
            dtsGnCambi.Dispose()
        End Try

        ' Reached only after an exception reported in event mode. It returns whatever rate had
        ' been found so far.
        Return dcamb
    End Function


    ''' <summary>
    ''' The field validators below all accept zero as "no filter" and clear the description. For any
    ''' other code, the description is filled from the lookup, and an unknown code raises a message
    ''' and returns False.
    ''' </summary>
    Public Overridable Function edCodlead_Validated(ByVal nCod As Integer, ByRef strDescr1 As String) As Boolean
        Try
            If nCod = 0 Then
                strDescr1 = ""
                Return True
            End If

            ' CheckCodlead fills strDescr1 when the lead exists.
            If Not oCldGnic.CheckCodlead(strDittaCorrente, nCod, strDescr1) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129296977345992040, "Codice Lead |'" & nCod.ToString & "'| inesistente.")))
                Return False
            End If

            Return True

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    Public Overridable Function edCodagen_Validated(ByVal nCod As Integer, ByRef strDescr As String) As Boolean
        Try
            If nCod = 0 Then
                strDescr = ""
                Return True
            End If

            If oCldGnic.ValCodiceDb(nCod.ToString, strDittaCorrente, "TABCAGE", "N", strDescr) = False Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129296981114906292, "Codice agente |'" & nCod.ToString & "'| inesistente.")))
                Return False
            End If

            Return True

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    Public Overridable Function edCodmast_Validated(ByVal nCod As Integer, ByRef strDescr As String) As Boolean
        Dim ndtsTabel As New DataTable
        Try
            If nCod = 0 Then
                strDescr = ""
                Return True
            End If

            ' The mastro is looked up together with strCodPcon from InitExt, and its row is kept
            ' so its type can be checked.
            If Not oCldGnic.ValCodiceDb(nCod.ToString, strDittaCorrente, "TABMAST", "N", strDescr, ndtsTabel, strCodPcon) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129297112263842029, "Codice mastro |'" & nCod.ToString & "'| inesistente.")))
                Return False
            End If

            ''OK SEMBRA CHE IL MASTRO CI SIA QUINDI CONTROLLO SE E' DI TIPO CLIENTE:
            If NTSCStr(ndtsTabel.Rows(0).Item("tb_tipomast")).ToUpper <> "C" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129297112916330061, "Attenzione!" & vbCrLf & "Indicare un mastro di tipo 'Cliente'.")))
                Return False
            End If

            Return True

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        Finally
            ndtsTabel.Clear()
            ndtsTabel.Dispose()
        End Try
    End Function

    Public Overridable Function edNewStagione_Validated(ByVal nCod As Integer, ByRef strDescr As String) As Boolean
        Try
            If nCod = 0 Then
                strDescr = ""
                Return True
            End If

            If oCldGnic.ValCodiceDb(nCod.ToString, strDittaCorrente, "TABSTAG", "N", strDescr) = False Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129298159108232421, "Codice stagione |'" & nCod.ToString & "'| inesistente.")))
                Return False
            End If


            Return True

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    Public Overridable Function edNewMagazzino_Validated(ByVal nCod As Integer, ByRef strDescr As String) As Boolean
        Try
            If nCod = 0 Then
                strDescr = ""
                Return True
            End If

            If oCldGnic.ValCodiceDb(nCod.ToString, strDittaCorrente, "TABMAGA", "N", strDescr) = False Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129308286511372054, "Codice magazzino |'" & nCod.ToString & "'| inesistente.")))
                Return False
            End If

            Return True

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function


    ''' <summary>
    ''' The parameters hide the filter fields of the same names, so the caller must pass the values
    ''' explicitly. Finding no offers raises a message and returns False.
    ''' </summary>
    Public Overridable Function CheckEsistenzaDati(ByVal bSerie As Boolean, ByVal strSerie As String, ByVal strDatordini As String, ByVal strDatordfin As String, ByVal strDatrilaini As String, ByVal strDatrilafin As String, ByVal nCodlead As Integer, ByVal nCodagen As Integer) As Boolean
        Try
            If Not oCldGnic.CherckEsistezaDati(strDittaCorrente, bSerie, strSerie, strDatordini, strDatordfin, strDatrilaini, strDatrilafin, nCodlead, nCodagen) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129297005984026767, "Attenzione!" & vbCrLf & "Non esistono offerte con le caratteristiche richieste.")))
                Return False
            End If

            Return True

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function
End Class
