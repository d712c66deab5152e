' Builds sales documents from contract renewal rows by driving a separate document entity. Init
' swaps the default data layer for BDCSFACA and keeps it typed in oCldFaca. InitExt then checks
' two settings tables, loads the BEVEBOLL entity into oCleBoll, routes its events to
' GestisciEventiEntityBoll and opens an empty document, so Init and InitExt must both succeed
' before CreaDocumento is called. CreaDocumento fills header, rows and footer through oCleBoll and
' saves, then records the result through oCldFaca. The many public fields carry run parameters and
' counters shared with the rest of the partial class.
Imports System.Data.SqlClient
Imports System.Data.OleDb

Partial Public Class CLECSFACA
    Inherits CLE__BASN

    ''' <summary>
    ''' Holds the same object as ocldBase, assigned in Init. It serves contract updates, numbering,
    ''' TESTMAG reads and invoicing history inserts.
    ''' </summary>
    Public oCldFaca As CLDCSFACA
    ''' <summary>
    ''' Document entity created in InitExt; every document is built and saved through it, and its
    ''' RemoteEvent is handled by GestisciEventiEntityBoll.
    ''' </summary>
    Public oCleBoll As CLEVEBOLL
    ''' <summary>
    ''' When True, GestisciEventiEntityBoll drops untyped and MSG_INFO messages from the entity
    ''' instead of logging them.
    ''' </summary>
    Public bAggiungiRigaCorpo As Boolean = False
    ''' <summary>
    ''' Reloaded by GetGefadi after each saved document.
    ''' </summary>
    Public dsShared As DataSet

    Public bHasChanges As Boolean

    Public bModTCO As Boolean
    Public dtLastDate As Date

    ''' <summary>
    ''' Passed to InsertGefadi when the history row for a saved document is written.
    ''' </summary>
    Public lIIGefadi As Integer
    Public dtInizEser As Date
    Public bRiproponiDataDoc As Boolean
    Public bUsaKeymag As Boolean
    Public bAttivaRecentTCO As Boolean
    Public bStampaDettagliMatricole As Boolean
    Public bUsaCodpagaCliente As Boolean

    Public bUsaCodeseCliente As Boolean
    Public bUsaBancaCliente As Boolean

    'Tabella BancheMAV
    Public strMM_DESCR As String

    Public bDescrizioneInDesint As Boolean
    Public bStampaContatoriInDoc As Boolean = False
    Public bNonStampareNoteContatoriInDoc As Boolean = False
    Public bNuovoCalcoloContatori As Boolean

    Public bContrSinteticiNoDettRighe As Boolean = False

    Public strTiporkFat, strSerieFat As String
    ''' <summary>
    ''' lNumFat is the number requested from NuovoDocumento and used to read the stored TESTMAG row
    ''' back. It also appears in every log line of CreaDocumento.
    ''' </summary>
    Public nAnnoFat, lNumFat, lNumfatINI, nAnnoTCO, nCodstagTCO, lNumeroProgressivo As Integer
    Public strNoted As String
    Public nCodpagaTmp As Integer
    Public bSpeseIncasso As Boolean
    Public dSpeinc As Decimal
    Public lAbi, lCab As Integer
    Public strBanc1, strBanc2 As String
    Public nCodese, nCodeseClie As Integer
    Public strCodartTmp As String
    ''' <summary>
    ''' dPrezzoPrimaRiga is handed to AggiornaContratti after a successful save.
    ''' </summary>
    Public dPrezzoPrimaRiga, dQuant, dPrezzo, dProvv, dProvv2, dVprovv, dVprovv2 As Decimal
    ''' <summary>
    ''' strDatfin is handed to AggiornaContratti together with dPrezzoPrimaRiga.
    ''' </summary>
    Public strFlstat, strDescr, strDatini, strDatfin, strDescr1, strDescr2, strDescr3, strCodcfam, strPeriodfc As String
    Public dCanoneac, dCanonean As Decimal
    Public strUMP, strUnmis As String
    Public dPerqta As Decimal
    Public strFlkit As String
    Public nFase As Integer

    Public strTmp As String = ""

    Public dPrezzoRighe, dValoreTmp As Decimal
    Public strStasinoTmp As String
    Public dPrezzoM As Decimal
    Public bFineMese As Boolean
    ''' <summary>
    ''' lGiaFat grows by one for each document CreaDocumento saves; skipped or failed documents
    ''' leave it unchanged.
    ''' </summary>
    Public lGiaFat, lNumfatFIN As Integer

    Public bGeneraDoc As Boolean

    Public strFdNoteFatture As String
    Public bDatiAnnullato As Boolean

    Public nTipoCanone As Integer

    ''' <summary>
    ''' Together with nDatiAnno, strDatiSerie and strDatiDatdoc, these give the type, year, series
    ''' and date of every document created and of its history row.
    ''' </summary>
    Public strDatiTipork As String
    Public nDatiAnno As Integer
    Public strDatiSerie As String
    Public lDatiNumdoc As Integer
    Public strDatiDatdoc As String
    Public nDatiTipobf As Integer

    Public bDatiTipobfScorporo As Boolean = False

    Public nDatiMagaz As Integer
    Public nDatiCausale As Integer
    Public strDatiCodart As String
    Public strDatiDescr1 As String = ""
    Public strDatiDescr2 As String = ""
    Public strDatiDescr3 As String = ""
    Public strDatiDescr4 As String = ""
    Public strDatiNote As String
    Public nDatiCodnntc As Integer
    Public lDatiContoini As Integer
    Public lDatiContofin As Integer
    Public strDatiDatadecini As String
    Public strDatiDatadecfin As String
    Public lDatiNumcontrini As Integer
    Public lDatiNumcontrfin As Integer
    Public bDatiPeriodfcA As Boolean
    Public bDatiPeriodfcU As Boolean
    Public bDatiPeriodfcR As Boolean
    Public bDatiPeriodfcT As Boolean
    Public bDatiPeriodfcB As Boolean
    Public bDatiPeriodfcM As Boolean
    Public bDatiPeriodfcX As Boolean
    ''' <summary>
    ''' Forwarded to AggiornaContratti once the document is saved.
    ''' </summary>
    Public nDatiTipoStampa As Integer
    Public nDatiTipoCanone As Integer

    Public bckListSel As Boolean
    Public stredListSel As String

    ''' <summary>
    ''' When False, a document whose et_totdoc and et_totdocv are both zero is logged and not saved.
    ''' </summary>
    Public bDatiCreaDocAZero As Boolean = False

    Public bIgnoraVettoreCliente As Boolean = False

    ''' <summary>
    ''' Set from nnc_numcontr at the start of each CreaDocumento call and used only in log text
    ''' there.
    ''' </summary>
    Public strNumContr As String = ""

    Public bPrelevaCampoNoteDaRiga As Boolean = False

    ''' <summary>
    ''' When False, entity messages starting with "codice abi" or "codice cab" are discarded by
    ''' GestisciEventiEntityBoll.
    ''' </summary>
    Public bMessage As Boolean = False

    Public bOpzFamDiRiga As Boolean = False

    Public strDataRilTEMP As String = ""

    Public strDescrNew As String = ""

    Public strNoteNew As String = ""

    ' Dichiara locale per la ditta corrente ma non è ridefinita.
    ' I moduli vengono settati con quelli della ditta di default.

    Private Moduli_P As Integer = 4096
    ''' <summary>
    ''' These backing fields keep their initial values here; the read-only properties below only
    ''' return them, and no shown code assigns them.
    ''' </summary>
    Private ModuliExt_P As Integer = 0
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    ReadOnly Property Moduli() As Integer
        Get
            Moduli = Moduli_P
        End Get
    End Property
    ReadOnly Property ModuliExt() As Integer
        Get
            ModuliExt = ModuliExt_P
        End Get
    End Property
    ReadOnly Property ModuliSup() As Integer
        Get
            ModuliSup = ModuliSup_P
        End Get
    End Property
    ReadOnly Property ModuliSupExt() As Integer
        Get
            ModuliSupExt = ModuliSupExt_P
        End Get
    End Property
    ReadOnly Property ModuliPtn() As Integer
        Get
            ModuliPtn = ModuliPtn_P
        End Get
    End Property
    ReadOnly Property ModuliPtnExt() As Integer
        Get
            ModuliPtnExt = ModuliPtnExt_P
        End Get
    End Property

    Public Overloads Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, _
            ByVal strTabella As String, _
            ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        ' Replaces only the default name, so a name already set by a derived class is kept; the
        ' swap is done before MyBase.Init runs.
        If strNomeDal = "BD__BASE" Then
            strNomeDal = "BDCSFACA"
        End If
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, _
            strRemoteServer, strRemotePort)
        ' Keeps a typed reference to the data layer created by the base class. Init returns True
        ' whatever MyBase.Init returned.
        oCldFaca = ocldBase
        oCldFaca.Init(oApp)
        Return True
    End Function

    ''' <summary>
    ''' Needs oCldFaca from Init. Returns False after raising a message when a settings table is
    ''' missing or the entity fails to start.
    ''' </summary>
    Public Overridable Function InitExt() As Boolean
        Dim dsApp As New DataSet

        Try
            ' Record "1" of TABPEVE for the current company must exist; the same check follows for
            ' TABPEAC.
            If oCldFaca.ValCodiceDb("1", strDittaCorrente, "TABPEVE", "N", "", Nothing, "", "", "") = False Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222101093750, "Tabella 'Personalizzazione Vendite' non compilata. Impostarla prima di proseguire")))
                Return False
            End If

            If oCldFaca.ValCodiceDb("1", strDittaCorrente, "TABPEAC", "N", "", Nothing, "", "", "") = False Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222101250000, "Tabella 'Personalizzazione Acquisti' non compilata. Impostarla prima di proseguire")))
                Return False
            End If

            Dim exVEBOLL As Object, strErrore As String = ""
            ' Loads the entity class from the BECSFACA library at run time. A failure throws, and
            ' the Catch below turns that into an error report.
            If CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BECSFACA", "BEVEBOLL", _
               exVEBOLL, strErrore, False, "", "") = False Then
                Throw New NTSException(oApp.Tr(Me, 128607611686875000, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErrore & "|"))
            End If
            oCleBoll = exVEBOLL
            ' The handler is attached before oCleBoll.Init so messages raised during its start are
            ' routed here too.
            AddHandler oCleBoll.RemoteEvent, AddressOf GestisciEventiEntityBoll
            If oCleBoll.Init(oApp, oScript, oCleComm, "", False, "", "") = False Then
                Return False
            End If

            If oCleBoll.InitExt() = False Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129709290344618477, "Attenzione: " & _
                    "Si è verificato un errore in fase di avvio del motore di gestione dei documenti " & _
                    "di magazzino. Provare ad avviare quel programma direttamente da menu di Business " & _
                    "per visualizzare il dettaglio dell'errore")))
                Return False
            End If

            ' Opens an empty document of type "B" into dsApp so the entity has its tables ready,
            ' then resets its variables and marks the calling program.
            oCleBoll.ApriDoc(strDittaCorrente, True, "B", 0, " ", 0, dsApp)
            oCleBoll.ResetVar()
            oCleBoll.bModuloCRM = False
            oCleBoll.bIsCRMUser = False
            oCleBoll.strProgChiamante = "BNCSFACA"

            Return True

        Catch ex As Exception
            ' Either rethrows or raises the error as an event; on the event path the function
            ' returns its default False.
            If GestErrorCallThrow() = True Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Filters and logs messages from oCleBoll. It either discards them, writes them to the log
    ''' with document context, or forwards them unchanged.
    ''' </summary>
    Public Overridable Sub GestisciEventiEntityBoll(ByVal sender As Object, ByRef e As NTSEventArgs)
        Dim strMessage As String = ""
        Try
            Select Case e.Message
                ' This date-range message is ignored completely, whatever bMessage or
                ' bAggiungiRigaCorpo hold.
                Case "La data del documento non è inclusa nell'anno indicato"
                    Return
                Case Else
            End Select

            ' The length test means a message of exactly ten characters is never filtered. For
            ' "Codice ABI errato", the lowered first ten characters are "codice abi", so it is
            ' dropped unless bMessage is True.
            If e.Message.Length > 10 Then
                Select Case Microsoft.VisualBasic.Left(e.Message.ToLower, 10)
                    Case "codice abi", "codice cab"
                        If bMessage = False Then
                            Return
                        End If
                    Case Else
                End Select
            End If

            ' Only untyped and MSG_INFO events are handled here; any other event type is passed on
            ' to this class's own listeners.
            If e.TipoEvento = "" Or e.TipoEvento = "MSG_INFO" Then

                If bAggiungiRigaCorpo = False Then

                    ' Each context piece sits in its own Try, so a missing row or column skips
                    ' just that piece. A typical result reads "(Contratto |12| / rinnovo |3| del
                    ' cliente |...| del doc. |...| anno |...| riga |...| articolo '|...|')".
                    Try
                        If NTSCInt(oCleBoll.dttET.Rows(0).Item("et_numcontr")) > 0 Then
                            strMessage = oApp.Tr(Me, 128843572533598000, "(Contratto |" & NTSCStr(oCleBoll.dttET.Rows(0).Item("et_numcontr")) & "| / rinnovo |" & NTSCStr(oCleBoll.dttET.Rows(0).Item("et_rinnid")) & "|")
                        End If
                    Catch Excep1 As Exception

                    End Try

                    Try
                        If NTSCInt(oCleBoll.dttET.Rows(0).Item("et_conto")) > 0 Then
                            strMessage &= oApp.Tr(Me, 128843572533598001, " del cliente |" & NTSCStr(oCleBoll.dttET.Rows(0).Item("et_conto")) & "|")
                        End If
                    Catch Excep2 As Exception

                    End Try


                    Try
                        If NTSCInt(oCleBoll.dttET.Rows(0).Item("et_numdoc")) <> 0 Then
                            strMessage &= oApp.Tr(Me, 128843572533598002, " del doc. |" & NTSCStr(oCleBoll.dttET.Rows(0).Item("et_numdoc")) & "|")


                            If NTSCStr(oCleBoll.dttET.Rows(0).Item("et_serie")).Trim <> "" Then
                                strMessage &= "/" & NTSCStr(oCleBoll.dttET.Rows(0).Item("et_serie"))
                            End If

                            strMessage &= oApp.Tr(Me, 128843572533598003, " anno |" & NTSCStr(oCleBoll.dttET.Rows(0).Item("et_anno")) & "|")

                        End If
                    Catch Excep3 As Exception

                    End Try


                    Try
                        ' Uses the last EC row, the row most recently added to the body.
                        If NTSCInt(oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1).Item("ec_riga")) > 0 Then
                            strMessage &= oApp.Tr(Me, 128843572533598004, " riga |" & NTSCStr(oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1).Item("ec_riga")) & "|")
                        End If
                    Catch Excep4 As Exception

                    End Try

                    Try
                        If NTSCStr(oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1).Item("ec_codart")).Trim <> "" Then
                            strMessage &= oApp.Tr(Me, 128843572533598005, " articolo '|" & NTSCStr(oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1).Item("ec_codart")) & "|')")
                        End If
                    Catch Excep4 As Exception

                    End Try

                    ' Empty messages are not logged; MSG_INFO is written with the INFO prefix,
                    ' untyped messages with ERROR.
                    If Not e.Message = "" Then
                        If e.TipoEvento = "MSG_INFO" Then
                            LogWrite("INFO: " & e.Message & " " & strMessage, True)
                        Else
                            LogWrite("ERROR: " & e.Message & " " & strMessage, True)
                        End If
                    End If

                End If
            Else
                ThrowRemoteEvent(e)
            End If
        Catch ex As Exception
            If GestErrorCallThrow() = True Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    Public Overridable Function LegNuma(ByVal strTipo As String, ByVal strSerie As String, _
        ByVal nAnno As Integer) As Integer
        Try
            ' Delegates to the data layer for the current company. On the event error path the
            ' function returns 0.
            LegNuma = oCldFaca.LegNuma(strDittaCorrente, strTipo, strSerie, nAnno, False)
        Catch ex As Exception
            If GestErrorCallThrow() = True Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Builds one document per renewal row. Row 0 is written from the renewal itself with no
    ''' DataRow; each row of dttRighe follows with index i+1. Any failure before saving returns
    ''' False, and the contract and history are left untouched.
    ''' </summary>
    Public Overridable Function CreaDocumento(ByVal dtrRinnovi As DataRow, ByVal dttRighe As DataTable) As Boolean

        Dim retVal As Boolean = True
        Dim nProgressivo As Integer = 0
        Dim dsTestMag As DataSet = Nothing
        Dim i As Integer, dTotDoc As Decimal

        Try

            strNumContr = dtrRinnovi.Item("nnc_numcontr").ToString()
            LogWrite(oApp.Tr(Me, 129447680453681640, "Contratto |" & strNumContr & "|: Creazione documento numero |" & lNumFat.ToString & "| intestato a |" & dtrRinnovi.Item("nnc_conto").ToString & "|"), False)


            'Impostare il documento
            If oCleBoll.NuovoDocumento(strDittaCorrente, strDatiTipork, nDatiAnno, strDatiSerie, lNumFat) = False Then
                Return False
            End If
            ' These flags are set after NuovoDocumento so the new document is created without
            ' prompts or zero-price and zero-quantity warnings.
            oCleBoll.bInNuovoDocSilent = True
            oCleBoll.bInCreaDocDaGnor = True

            'Disattiva i messaggi su articoli con qta e/o prezzo a zero nel documento
            oCleBoll.bDisabilitaMsgPrezzoZero = True
            oCleBoll.bDisabilitaMsgQuantZero = True

            ' The progressive number is read before the header is set; IncrementaNumeroProgressivo
            ' runs only after a successful save.
            LeggiNumeroProgressivo()

            SettaTestata(dtrRinnovi)

            ' If the header row fails, no body row is attempted and nothing is saved.
            If Not ScriviRigaCreaDocumento(0, nProgressivo, Nothing, dtrRinnovi) = True Then
                LogWrite(oApp.Tr(Me, 129447686831845703, "Documento numero |" & lNumFat.ToString & "| intestato a |" & dtrRinnovi.Item("nnc_conto").ToString & "| annullato/non salvato"), True)
                Return False
            End If

            For i = 0 To dttRighe.Rows.Count - 1

                If Not ScriviRigaCreaDocumento(i + 1, nProgressivo, dttRighe.Rows(i), dtrRinnovi) = True Then
                    LogWrite(oApp.Tr(Me, 129447686719775390, "Documento numero |" & lNumFat.ToString & "| intestato a |" & dtrRinnovi.Item("nnc_conto").ToString & "| annullato/non salvato"), True)
                    Return False
                End If

            Next

            SettaPiede(dtrRinnovi)

            ' Both totals must be zero to skip. With et_totdoc 0, et_totdocv 0 and
            ' bDatiCreaDocAZero False, the document is logged and False returned; with
            ' bDatiCreaDocAZero True it would be saved anyway.
            If bDatiCreaDocAZero = False And NTSCDec(oCleBoll.dttET.Rows(0).Item("et_totdoc")) = 0 And NTSCDec(oCleBoll.dttET.Rows(0).Item("et_totdocv")) = 0 Then
                LogWrite(oApp.Tr(Me, 130422972698827272, "Contratto |" & strNumContr & "|: Documento numero |" & lNumFat.ToString & "| intestato a |" & dtrRinnovi.Item("nnc_conto").ToString & "| annullato/non salvato perché il totale documento è pari a zero."), True)
                retVal = False
            Else
                If oCleBoll.SalvaDocumento("N") = False Then
                    LogWrite(oApp.Tr(Me, 129447684189638672, "Contratto |" & strNumContr & "|: Documento numero |" & lNumFat.ToString & "| intestato a |" & dtrRinnovi.Item("nnc_conto").ToString & "| annullato/non salvato"), True)
                    retVal = False
                End If
            End If


            ' The contract, the invoicing history, the progressive number and lGiaFat advance only
            ' after a successful save. A skipped or unsaved document returns False.
            If retVal = True Then
                'Aggiornare il TCO
                oCldFaca.AggiornaContratti(strDittaCorrente, dtrRinnovi, nDatiTipoStampa, dPrezzoPrimaRiga, strDatfin)

                ' The total stored in TESTMAG after the save is the figure recorded in the history
                ' row.
                oCldFaca.GetTestmag(strDittaCorrente, strDatiTipork, nDatiAnno, strDatiSerie, lNumFat, dsTestMag)
                dTotDoc = NTSCDec(dsTestMag.Tables("TESTMAG").Rows(0).Item("tm_totdoc"))

                oCldFaca.InsertGefadi(strDittaCorrente, lIIGefadi, strDatiTipork, nDatiAnno, strDatiSerie, lNumFat, strDatiDatdoc, dtrRinnovi, dTotDoc)
                ' Reloads dsShared so it includes the history row just inserted.
                Me.GetGefadi(dsShared)

                IncrementaNumeroProgressivo()
                lGiaFat += 1

            End If

            Return retVal

        Catch ex As Exception
            If GestErrorCallThrow() = True Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            ' An exception returns False, including one raised after SalvaDocumento has already
            ' succeeded.
            Return False
        End Try

    End Function

End Class
