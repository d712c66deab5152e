' Business-layer routines for a document whose header sits in the first row of dttET and whose
' rows sit in dttEC. They check row quantities against an article's standard lot, recompute
' commercial conditions and margins, manage a concurrency lock on the document and resolve
' per-user document subfolders. Settings and master data are read through oCldGsof, and results go
' back into the shared tables or into fields such as bNoCambioPrezzo and strNomesottocartella. The
' lock depends on call order: DocumentLockAdd stores the timestamp that DocumentLockRemove and
' DocumentLockCheck later pass back. On error, GestErrorCallThrow decides whether an NTSException
' is thrown or a remote event is raised; in the event case a function returns its type's default
' value.
Imports System.Data.SqlClient
Imports System.IO

Imports SytaVan.CLN__STD


Partial Public Class CLECRGSOF
    Inherits CLE__BASN

    '--- Creazione ds

    Public Overridable Function TestQtaLotto(ByVal dtrEC As DataRow) As Boolean
        ' Returns True unless lot checks are on (bMovimQtaLotti), the article's ar_polriord is
        ' "F", its ar_minord is non-zero and ec_quant is not an exact multiple of it. Only in that
        ' case is a translated message raised and False returned. With ar_minord 10, a quantity of
        ' 30 passes and 25 fails (25 Mod 10 = 5). Decimal Mod also handles fractions, so 2.5
        ' against 0.5 passes.
        Dim dblTestQta As Decimal
        Dim dblLottoStandard As Decimal

        Dim strCodArt As String
        Dim nFase As Integer
        Dim strPolrior As String = ""
        ' Filled by ValCodiceDb. When the article is not found, strPolrior stays empty and step 2
        ' lets the row pass.
        Dim dttArt As New DataTable

        Try

            strCodArt = NTSCStr(dtrEC.Item("ec_codart"))
            nFase = NTSCInt(dtrEC.Item("ec_fase"))

            dblTestQta = NTSCDec(dtrEC.Item("ec_quant"))


            ' With lot checks off, every row is accepted without any article lookup.
            If Not bMovimQtaLotti Then
                Return True
            End If

            '1) Cerca dati articolo
            If _
                oCldGsof.ValCodiceDb(strCodArt, strDittaCorrente, "ARTICO", "S", "", dttArt) Then
                strPolrior = NTSCStr(dttArt.Rows(0).Item("ar_polriord"))
                dblLottoStandard = NTSCDec(dttArt.Rows(0).Item("ar_minord"))
            End If

            '2) Se non dev'essere gestito a lotti => OK
            If strPolrior <> "F" Then
                Return True
            End If

            '3) Se il lotto standard è 0, lascia tutto com'è
            If dblLottoStandard = 0 Then
                Return True
            End If

            '4) Test sulla quantità
            If dblTestQta Mod dblLottoStandard <> 0 Then
                ' The message quotes the quantity formatted with oApp.FormatQta and the article
                ' code in upper case.
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128962696747484011, "La quantità |" & Format(dblTestQta, oApp.FormatQta) & "| (in unità di misura principale) indicata per l'articolo |" & UCase(strCodArt) & "| non è un multiplo del lotto standard |" & dblLottoStandard & "| indicato nella sua anagrafica. Quantità non ammessa.")))
                Return False
            End If

            Return True

        Catch Ex As Exception

            ' When the error is raised as an event instead of thrown, the function ends without a
            ' Return, so the caller gets False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, , oApp.InfoError)))
            End If

        End Try
    End Function

    Public Overridable Function GetArticoUnMis(ByVal strCodart As String) As String
        Try
            ' oCleComm is cast to CLELBMENU. A failed cast lands in the catch like any other
            ' error, and the company passed is always strDittaCorrente.
            Return CType(Me.oCleComm, CLELBMENU).TrovaArticoUnMis(strDittaCorrente, strCodart)
        Catch Ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, , oApp.InfoError)))
                ' The empty string is what callers receive when the error is reported as an event.
                Return ""
            End If
        End Try
    End Function

    Public Overridable Function UpdateTestoffPath() As String
        Dim strResult = ""
        Try
            ' The document is identified by the key fields of dttET's first row: type, year,
            ' series, number and version. An empty dttET makes Rows(0) throw, and strResult then
            ' stays empty.
            strResult = oCldGsof.UpdateTestoffPath(strDittaCorrente, NTSCStr(dttET.Rows(0).Item("et_tipork")), NTSCInt(dttET.Rows(0).Item("et_anno").ToString), NTSCStr(dttET.Rows(0).Item("et_serie")), NTSCInt(dttET.Rows(0).Item("et_numdoc").ToString), NTSCInt(dttET.Rows(0).Item("et_vers").ToString))
        Catch Ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, , oApp.InfoError)))
            End If

        End Try
        Return strResult
    End Function

    Public Overridable Function GetTTMovoff(ByVal lIITTMovoff As Integer, ByRef ds As DataSet) As Boolean
        Try
            ' The data layer fills ds by reference, and its Boolean result is passed through
            ' unchanged.
            Return oCldGsof.GetTTMovoff(strDittaCorrente, lIITTMovoff, ds)
        Catch Ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    Public Overridable Sub RunQueryBeforePrint(ByVal strChild As String)
        Try

            ' The child name is handed to the data layer as is.
            oCldGsof.RunQueryBeforePrint(strChild)

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Locking is active only when nControllaConcorrenzaOggetti is 1 or -1. Any other value turns
    ''' add, check and remove into no-ops that return True.
    ''' </summary>
    Public Overridable Function DocumentLockAdd(ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal lVers As Integer) As Boolean

        Try
            'Controllo flag globale
            If Not (nControllaConcorrenzaOggetti = 1 Or nControllaConcorrenzaOggetti = -1) Then
                Return True
            End If

            ' The timestamp is kept in a field because DocumentLockRemove and DocumentLockCheck
            ' pass it back to the data layer. A second add overwrites it, so this object can then
            ' reach only the latest lock.
            dtControllaConcorrenzaOggettiDataLock = Date.Now

            'inserimento
            If Not (oCldGsof.DocumentLockAdd(strDittaCorrente, dtControllaConcorrenzaOggettiDataLock, strTipork, nAnno, strSerie, lNumdoc, lVers)) Then
                Return False
            End If

            Return True

        Catch Ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    Public Overridable Function DocumentLockRemove() As Boolean
        Try
            'Controllo flag globale
            If Not (nControllaConcorrenzaOggetti = 1 Or nControllaConcorrenzaOggetti = -1) Then
                Return True
            End If

            'cancellazione
            If Not (oCldGsof.DocumentLockRemove(strDittaCorrente, dtControllaConcorrenzaOggettiDataLock)) Then
                Return False
            End If

            DocumentLockRemove = False

            Return True

        Catch Ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    Public Overridable Function DocumentLockCheck(ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal lVers As Integer, ByRef strMsgOut As String) As Boolean

        Try
            ' Reset on every call, before the flag test, so it is False whenever locking is off.
            bDocumentLockNoSave = False
            'Controllo flag globale
            If Not (nControllaConcorrenzaOggetti = 1 Or nControllaConcorrenzaOggetti = -1) Then
                Return True
            End If

            ' Passes the document key and the timestamp saved by DocumentLockAdd. The data layer's
            ' result and strMsgOut reach the caller as they come.
            Return oCldGsof.DocumentLockCheck(strDittaCorrente, dtControllaConcorrenzaOggettiDataLock, strTipork, nAnno, strSerie, lNumdoc, lVers, strMsgOut)

        Catch Ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Optionally rereads header data from the account master, then picks the rows to recompute and
    ''' reapplies commercial conditions and row values to each. bRicalcolaValoriRiga stays True for
    ''' the whole run. The Finally block resets it along with both no-change flags, so none of them
    ''' stays set after an error or an early return.
    ''' </summary>
    Public Overridable Function RicalcolaCondizioniDocumento(ByVal dtrCurrRow As DataRow) As Boolean
        Dim dtrCurrECRows() As DataRow = Nothing
        Try
            bRicalcolaValoriRiga = True
            '-----------------------------------------------------------------------------------------------------
            'Premessa : vado a rileggere le righe dal corrispondente documento di origine (EC) e le ricalcolo
            '----------------------------------------------------------------------------------------------------
            Dim bRecalcListino As Boolean
            Dim bRecalcPrezzi As Boolean
            Dim bRecalcSconti As Boolean
            Dim dttArt As DataTable

            Dim strCodModuloRicalcoli As String = "BSCRGSOF"

            'Ultimi-Recenti

            If oCldGsof.GetSettingBus(strCodModuloRicalcoli, "RECENT", ".", "RicalcRileggiDaAnangra", "S", ".", "S") = "S" Then
                dttArt = New DataTable
                If oCldGsof.ValCodiceDb(NTSCStr(dttET.Rows(0).Item("et_conto")), strDittaCorrente, "ANAGRA", "N", "", dttArt) Then
                    dttET.Rows(0).Item("et_codagen") = dttArt.Rows(0).Item("an_agente")
                    dttET.Rows(0).Item("et_codagen2") = dttArt.Rows(0).Item("an_agente2")

                    ' The payment code comes first from LeggiCodpagaCltipb for the account and
                    ' et_tipobf. The account's an_codpag is used only when that call yields 0.
                    dttET.Rows(0).Item("et_codpaga") = CType(Me.oCleComm, CLELBMENU).LeggiCodpagaCltipb(strDittaCorrente, NTSCInt(dttET.Rows(0).Item("et_conto")), NTSCInt(dttET.Rows(0).Item("et_tipobf")))
                    If NTSCInt(dttET.Rows(0).Item("et_codpaga")) = 0 Then dttET.Rows(0).Item("et_codpaga") = dttArt.Rows(0).Item("an_codpag").ToString

                    dttET.Rows(0).Item("et_abi") = dttArt.Rows(0).Item("an_abi")
                    dttET.Rows(0).Item("et_cab") = dttArt.Rows(0).Item("an_cab")
                    dttET.Rows(0).Item("et_banc1") = dttArt.Rows(0).Item("an_banc1")
                    dttET.Rows(0).Item("et_banc2") = dttArt.Rows(0).Item("an_banc2")
                Else
                    'E'capitato di perdere la connessione tra la query e l'esecuzione di ValCodiceDB 
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130409078765922094, "Conto non valido, i dati di testata non verrano riletti.")))
                End If
            End If
            '----------------------------------------------------------
            'GetSettingBus che indica la modalità di ricalcolo
            '----------------------------------------------------------
            '* Ricalcolo prezzi
            '* Ricalcolo prezzi da listini, non vanno in conflitto, lo combinano con il valore ex.
            '* Ricalcolo Sconti
            Dim strRecalcRiga As String = oCldGsof.GetSettingBus(strCodModuloRicalcoli, "RECENT", ".", "RicalcRigheElab", "T", ".", "T")


            ' RicalcRigheElab chooses the rows. "C" takes only dtrCurrRow, "S" takes the rows with
            ' xx_sel = 'S', and any other value (default "T") takes every row of dttEC.
            If strRecalcRiga = "C" Then
                'When dtrCurrRow is nothing then is called from ecbsp1
                If dtrCurrRow IsNot Nothing Then
                    ' With "C" and no current row, the array stays Nothing and the check below
                    ' ends the method.
                    ReDim dtrCurrECRows(0)
                    dtrCurrECRows(0) = dtrCurrRow
                End If
            ElseIf strRecalcRiga = "S" Then
                dtrCurrECRows = dttEC.Select("xx_sel = 'S'")
            Else
                dtrCurrECRows = dttEC.Select()
            End If

            ' When no rows were collected the method ends here with the message and False,
            ' so no recalculation settings are read after this point.
            If dtrCurrECRows Is Nothing OrElse dtrCurrECRows.Length = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130409085846635801, "Non sono state trovate righe da trattare.")))
                Return False
            End If

            'Ultimi-Recenti
            bRecalcPrezzi = (oCldGsof.GetSettingBus(strCodModuloRicalcoli, "RECENT", ".", "RicalcPrezzi", "S", ".", "S") = "S")
            bRecalcListino = (oCldGsof.GetSettingBus(strCodModuloRicalcoli, "RECENT", ".", "RicalcPrezziListino", "S", ".", "S") = "S")
            bRecalcSconti = (oCldGsof.GetSettingBus(strCodModuloRicalcoli, "RECENT", ".", "RicalcSconti", "S", ".", "S") = "S")

            ' If all three settings are off, the rows are left untouched but the method still
            ' returns True.
            If bRecalcPrezzi OrElse bRecalcListino OrElse bRecalcSconti Then
                ' The flags are inverted from the settings and hold only for the loop. For
                ' example, RicalcPrezzi "N" with RicalcPrezziListino "S" gives bNoCambioPrezzo
                ' True and bNoCambioPrezzoListino False. They are cleared right after the loop and
                ' again in Finally.
                bNoCambioPrezzo = Not bRecalcPrezzi
                bNoCambioPrezzoListino = Not bRecalcListino

                'a questo punto ho già letto le righe e leggo anagrafiche di Tutto
                For Each dtrECRow As DataRow In dtrCurrECRows
                    Dim dttArtico As New DataTable
                    oCldGsof.ValCodiceDb(NTSCStr(dtrECRow("ec_codart")), strDittaCorrente, "ARTICO", "S", "", dttArtico)
                    ' Prices are recomputed when either price setting is on, and discounts only
                    ' when RicalcSconti is on. The article's ar_clascon and nClscan are passed
                    ' along, and SettaValoriRiga runs on the same row after its conditions are
                    ' set.
                    Me.SettaCondCommerciali(bRecalcPrezzi OrElse bRecalcListino, bRecalcSconti, dtrECRow, NTSCInt(dttArtico.Rows(0).Item("ar_clascon")), nClscan)
                    SettaValoriRiga(dtrECRow)
                Next

                bNoCambioPrezzo = False
                bNoCambioPrezzoListino = False
            End If

            Return True

        Catch Ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, , oApp.InfoError)))
            End If
        Finally
            bRicalcolaValoriRiga = False
            bNoCambioPrezzo = False
            bNoCambioPrezzoListino = False
        End Try
    End Function

    Public Overridable Sub ColoraGrigliaPromozioni()
        Try
            ' The promotion parameters are built fresh on each call and handed to CLELBMENU
            ' through oCleComm.
            CType(oCleComm, CLELBMENU).CalcolaPromozioni_ColoreGrigliaPromozioni(PreparaParametriPromozioni())

        Catch Ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Adds four Decimal columns to CORPO only when they are missing, so calling it twice on one
    ''' DataSet adds no duplicates. It then fills margin, markup and net price for every row, not
    ''' just for newly created columns. It needs a TESTA table with at least one row.
    ''' </summary>
    Public Overridable Sub AggiungiColonneUnbound(ByRef ds As DataSet)
        Try
            Dim dtrRow As DataRow

            Dim dtcCorpoColonne As DataColumnCollection = ds.Tables("CORPO").Columns

            If Not dtcCorpoColonne.Contains("xxo_prznet") Then
                dtcCorpoColonne.Add("xxo_prznet", GetType(Decimal))
            End If
            If Not dtcCorpoColonne.Contains("xxo_percricarico") Then
                dtcCorpoColonne.Add("xxo_percricarico", GetType(Decimal))
            End If
            If Not dtcCorpoColonne.Contains("xxo_percmargine") Then
                dtcCorpoColonne.Add("xxo_percmargine", GetType(Decimal))
            End If
            If Not dtcCorpoColonne.Contains("xxo_marginevalore") Then
                dtcCorpoColonne.Add("xxo_marginevalore", GetType(Decimal))
            End If
            dtcCorpoColonne = Nothing

            'adesso riempio le colonne aggiunte (se le ho dovute creare, = se non erano gia' presenti)
            For Each dtrRow In ds.Tables("CORPO").Rows
                With dtrRow
                    ' Every row is priced at the date of TESTA's first row.
                    CalcolaMargineRicarico(dtrRow, NTSCDate(ds.Tables("TESTA").Rows(0).Item("et_datdoc")))
                    CalcolaPrezzoNetto(dtrRow)
                End With
            Next

            ' AcceptChanges commits every row of CORPO, including any earlier edits, so afterwards
            ' no row is reported as changed.
            ds.Tables("CORPO").AcceptChanges()

        Catch Ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The reference price comes from RitornaPrezzoPerCalcoloRic_Marg, using
    ''' nListinoCalcoloRicaricoMargine, the document date as a short date string, and the row's
    ''' quantity, phase and ec_ump. The unit price is ec_valore divided by ec_quant.
    ''' </summary>
    Public Overridable Sub CalcolaMargineRicarico(ByVal dtrRow As DataRow, ByVal dtDataDoc As DateTime)
        Dim dblListino As Decimal
        Dim dblpreUnitario As Decimal

        Try
            With dtrRow
                ' A zero quantity would divide by zero in the unit price, so all three values are
                ' set to 0 instead.
                If NTSCDec(.Item("ec_quant")) = 0 Then
                    .Item("xxo_percricarico") = 0
                    .Item("xxo_percmargine") = 0
                    .Item("xxo_marginevalore") = 0
                Else
                    'una ulteriore elaborazione
                    'sul prezzo articolo di acquisto o di vendita
                    dblListino = oCldGsof.RitornaPrezzoPerCalcoloRic_Marg(strDittaCorrente, NTSCStr(.Item("ec_codart")), 0, 0, nListinoCalcoloRicaricoMargine, 0, 0, dtDataDoc.ToShortDateString, NTSCDec(.Item("ec_quant")), NTSCInt(.Item("ec_fase")), NTSCStr(.Item("ec_ump")))
                    'prezzo unitario
                    dblpreUnitario = NTSCDec(.Item("ec_valore")) / NTSCDec(.Item("ec_quant"))

                    'ricarico e margine
                    If dblListino <> 0 Then
                        ' Worked case: ec_valore 120 and ec_quant 10 give a unit price of 12. With
                        ' a reference price of 10, the markup is (12-10)/10*100 = 20 and the
                        ' margin is (12-10)/12*100 ≈ 16.67. When the reference price is 0, the
                        ' markup column keeps whatever value it already had.
                        .Item("xxo_percricarico") = ((dblpreUnitario - dblListino) / dblListino) * 100
                    End If

                    If dblpreUnitario <> 0 Then
                        ' A zero unit price leaves the margin percent column as it was.
                        .Item("xxo_percmargine") = ((dblpreUnitario - dblListino) / dblpreUnitario) * 100
                    End If
                    'Margine e valore 
                    If bMargineValoreUnitario Then
                        'Il margine valore restituisce il guadagno
                        'relativo alla vendita del singolo articolo a quell'unita' di misura
                        .Item("xxo_marginevalore") = dblpreUnitario - dblListino
                    Else
                        ' With bMargineValoreUnitario the example above gives 2 per unit.
                        ' Otherwise it gives 120 - 10*10 = 20 for the whole row.
                        .Item("xxo_marginevalore") = NTSCDec(.Item("ec_valore")) - dblListino * NTSCDec(.Item("ec_quant"))
                    End If

                End If
            End With
        Catch Ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    Public Overridable Function CheckOffertaRevisione(ByVal nAnno As Integer, ByVal strSerie As String, ByVal nOff As Integer, ByVal nRev As Integer, ByRef ds As DataSet) As Boolean
        Try
            ' Returns True whenever the data layer call completes; ds is filled by reference.
            oCldGsof.CheckOffertaRevisione(strDittaCorrente, nAnno, strSerie, nOff, nRev, ds)
            Return True
        Catch Ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Resolves strNomesottocartella. The user option (OPZIONIUT) wins, and the general option
    ''' (OPZIONI) is read only when the user option is "." ("." then means no subfolder). "OPNOME"
    ''' means the current user's name. Errors go to GestError together with oApp.ErrorLogFile
    ''' instead of being raised, and the function then returns False.
    ''' </summary>
    Public Overridable Function LeggiNomeSottocartella() As Boolean
        Dim strError As String
        Try
            ' Values are upper-cased, so "opnome" also matches; the user name that replaces it
            ' keeps its own case.
            strNomesottocartella = oCldGsof.GetSettingBus("BSCRGSOF", "OPZIONIUT", ".", "Nomesottocartella", ".", " ", ".").ToUpper
            If strNomesottocartella = "." Then
                strNomesottocartella = oCldGsof.GetSettingBus("BSCRGSOF", "OPZIONI", ".", "Nomesottocartella", ".", " ", ".").ToUpper
            End If
            If strNomesottocartella = "." Then
                strNomesottocartella = ""
            End If
            If strNomesottocartella = "OPNOME" Then
                strNomesottocartella = oApp.User.Nome
            End If

            strNomesottocartella = strNomesottocartella.Trim
            If strNomesottocartella <> "" Then
                ' The name is kept only if this folder exists. The path is a plain concatenation
                ' with no separator added.
                If Not Directory.Exists(strCartella_per_documenti & strNomesottocartella) Then
                    strNomesottocartella = ""
                End If
            End If

            Return True
        Catch Ex As Exception
            strError = GestError(Ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Same lookup for strNomesottocartellaIn, except that "." falls back to strNomesottocartella.
    ''' LeggiNomeSottocartella must therefore run first for the fallback to carry a resolved name.
    ''' </summary>
    Public Overridable Function LeggiNomeSottocartellaIn() As Boolean
        Dim strInfoMsg As String = ""
        Dim strError As String
        Try
            strNomesottocartellaIn = oCldGsof.GetSettingBus("BSCRGSOF", "OPZIONIUT", ".", "NomesottocartellaIn", ".", " ", ".").ToUpper

            If strNomesottocartellaIn = "." Then
                strNomesottocartellaIn = oCldGsof.GetSettingBus("BSCRGSOF", "OPZIONI", ".", "NomesottocartellaIn", ".", " ", ".").ToUpper
            End If
            ' OPNOME is tested before the "." fallback, and the fallback value is already
            ' resolved, so both paths end with a plain folder name.
            If strNomesottocartellaIn = "OPNOME" Then
                strNomesottocartellaIn = oApp.User.Nome
            End If

            If strNomesottocartellaIn = "." Then
                strNomesottocartellaIn = strNomesottocartella
            End If
            strNomesottocartellaIn = strNomesottocartellaIn.Trim

            If strNomesottocartellaIn <> "" Then
                ' The folder is tested again, even when the name came from the fallback that was
                ' already checked.
                If Not Directory.Exists(strCartella_per_documenti & strNomesottocartellaIn) Then
                    strNomesottocartellaIn = ""
                End If
            End If

            Return True
        Catch Ex As Exception
            strError = GestError(Ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

End Class
