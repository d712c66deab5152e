' Loads the document-management options and the fee-billing setup that the rest of the class
' depends on, and offers small lookups for document search, month ends, type labels and
' numerators. Option values come from oCldBoll.GetSettingBus into fields. LeggeTabpepa then reads
' TABPEPA, ANADITPA and TABANAZ, in that order, into shared fields, and stops at the first
' failure. Missing setup is reported through ThrowRemoteEvent, and the method returns False. Each
' method handles errors the same way. If CLN__STD.GestErrorCallThrow is true, the error is
' rethrown wrapped in an NTSException. Otherwise it is raised as a remote event and a failure
' value is returned.
Partial Public Class CLEPABOLL
    Inherits CLE__BASN

    '-------------------------------------- Variabili settate dalla CTLEPABOLL ---------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------------------------------------------------------------------------------


    '************************************************************************************
    '
    '    Descrizione:	Carica in variabili pubbliche le variabili di registro
    '    Ritorno:		(Boolean) TRUE=OK,FALSE=Fallita
    Public Overridable Function LeggiRegistro() As Boolean

        ' A failure on any single setting abandons every read that follows it. Fields assigned
        ' before the failure keep their new values, and the rest keep whatever they held before.
        Try

            '--------------------------------------------- Lettura del registro di configurazione ----------------------------------------------------------

            strVisMemList1 = oCldBoll.GetSettingBus("BSPABOLL", "Opzioni", ".", "Vis_mem_list1_doc", "N", " ", "N")
            strAutoNumProt = oCldBoll.GetSettingBus("BSPABOLL", "Opzioni", ".", "Prot_su_doc_ric", "N", " ", "N")
            strVisNoteConto = oCldBoll.GetSettingBus("BSPABOLL", "Opzioni", ".", "Vis_note_conto_in_doc", "N", " ", "N")
            strVisNoteContoApertura = oCldBoll.GetSettingBus("BSPABOLL", "Opzioni", ".", "Vis_note_conto_in_apertura", "N", " ", "N")
            ' The CBool(Val(...)) pattern turns numeric text into a flag. "0" or an empty value
            ' gives False, and any non-zero number such as "1" gives True. Text with no leading
            ' digits gives Val 0, so it also reads as False instead of raising an error.
            bReprintDoc = CBool(Val(oCldBoll.GetSettingBus("BSPABOLL", "Opzioni", ".", "ConfermaRistampa", "0", " ", "0")))
            bApriAnagraficaPrivata = CBool(Val(oCldBoll.GetSettingBus("BSPABOLL", "Opzioni", ".", "ApriAnagraficaPrivata", "0", " ", "0")))
            ' CInt is applied directly to the text here, without Val. A stored value that is not
            ' numeric therefore raises a conversion error, which sends control to the Catch block
            ' and skips all later options.
            nArrotonda5Cent = CInt(oCldBoll.GetSettingBus("BSPABOLL", "Opzioni", ".", "Arrotonda5Cent", "0", " ", "0"))
            strNoteNuoviDocumenti = oCldBoll.GetSettingBus("BSPABOLL", "Opzioni", ".", "NoteNuoviDocumenti", "", " ", "")
            bRiportaNote1CF = CBool(Val(oCldBoll.GetSettingBus("BSPABOLL", "Opzioni", ".", "RiportaNote1CF", "0", " ", "0")))
            bRiportaNote2CF = CBool(Val(oCldBoll.GetSettingBus("BSPABOLL", "Opzioni", ".", "RiportaNote2CF", "0", " ", "0")))
            bRiproponiDataDoc = CBool(Val(oCldBoll.GetSettingBus("BSPABOLL", "Opzioni", ".", "RiproponiDataDoc", "0", " ", "0")))
            nRicalcPrezziNota = CInt(Val(oCldBoll.GetSettingBus("BSPABOLL", "Opzioni", ".", "RicalcolaPrezziNote", "0", " ", "0")))
            nRicalcScontiNota = CInt(Val(oCldBoll.GetSettingBus("BSPABOLL", "Opzioni", ".", "RicalcolaScontiNote", "0", " ", "0")))
            ' This option defaults to 1, not 0, so an unconfigured installation behaves as if it
            ' were set to 1.
            nVisMemNumList = CInt(Val(oCldBoll.GetSettingBus("BSPABOLL", "Opzioni", ".", "VisMemNumList", "1", " ", "1")))
            bLeggiOpzioniDoc = CBool(Val(oCldBoll.GetSettingBus("BSPABOLL", "Opzioni", ".", "LeggiOpzioniDoc", "0", " ", "0")))
            bProteggiDocContab = CBool(Val(oCldBoll.GetSettingBus("BSPABOLL", "Opzioni", ".", "ProteggiDocContab", "0", " ", "0")))
            bForzaLetturaScontiQta = CBool(Val(oCldBoll.GetSettingBus("BSPABOLL", "Opzioni", ".", "ForzaLetturaScontiQta", "0", " ", "0")))
            bForzaLetturaPrezziQta = CBool(Val(oCldBoll.GetSettingBus("BSPABOLL", "Opzioni", ".", "ForzaLetturaPrezziQta", "0", " ", "0")))
            bDisabilitaMsgPrezzoZero = CBool(Val(oCldBoll.GetSettingBus("BSPABOLL", "Opzioni", ".", "DisabilitaMsgPrezzoZero", "0", " ", "0")))
            bDisabilitaMsgQuantZero = CBool(Val(oCldBoll.GetSettingBus("BSPABOLL", "Opzioni", ".", "DisabilitaMsgQuantZero", "0", " ", "0")))
            ' This option defaults to 3 when the key is absent.
            nCO2_ArrQuant = CInt(Val(oCldBoll.GetSettingBus("BSPABOLL", "Opzioni", ".", "CO2_ArrQuant", "3", " ", "3")))
            bContoNuoviDoc = CBool(Val(oCldBoll.GetSettingBus("BSPABOLL", "Opzioni", ".", "ContoNuoviDoc", "0", " ", "0")))
            nContoNuoviDocQuale = CInt(Val(oCldBoll.GetSettingBus("BSPABOLL", "Opzioni", ".", "ContoNuoviDocQuale", "0", " ", "0")))
            bChiediDestInTestata = CBool(Val(oCldBoll.GetSettingBus("BSPABOLL", "Opzioni", ".", "ChiediDestInTestata", "0", " ", "0")))
            '--------------------------------------------------------------------------------------------------------------------------------------------------
            bIncassoTotalePagContanti = CBool(Val(oCldBoll.GetSettingBus("BSPABOLL", "Opzioni", ".", "IncassoTotalePagContanti", "0", " ", "0")))
            '--------------------------------------------------------------------------------------------------------------------------------------------------
            'Parcella - 189.80: gestione opzione DeterminaBolliSuOperazEsenti
            bDeterminaBolliSuOperazEsenti = CBool(Val(oCldBoll.GetSettingBus("Opzioni", ".", ".", "DeterminaBolliSuOperazEsenti", "0", " ", "0")))
            'Gestione dei task non aperti ed in lavorazione da MG da PM
            bPMSoloTaskRilasciatiMG = CBool(oCldBoll.GetSettingBus("OPZIONI", ".", ".", "PMSoloTaskRilasciatiMG", "0", " ", "0"))

            ' This value is read from the RECENT section rather than Opzioni. It is converted with
            ' CInt directly, so non-numeric text fails in the same way as Arrotonda5Cent.
            nOrdrig = CInt(oCldBoll.GetSettingBus("BSPABOLL", "RECENT", ".", "RecordOrdinaModo", "0", " ", "0"))
            ' The standard percentage is converted to Decimal through CLN__STD.NTSCDec, which
            ' keeps fractional percentages exact.
            dPercEnasarcoSTD = CLN__STD.NTSCDec(oCldBoll.GetSettingBus("BSPABOLL", "OPZIONI", ".", "Perc_Enasarco_Std", "0", " ", "0"))

            ' True is reached only when every read and conversion above has succeeded.
            Return True

        Catch Err As Exception

            ' This is the shared error policy. GestErrorCallThrow decides whether the caller
            ' receives an exception or a remote event followed by a False result.
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
            Return False

        End Try

    End Function

    '************************************************************************************
    '
    '    Descrizione:	Legge i dati di personalizzazione parcellazione, ditta e TABANAZ
    '    Ritorno:		(Boolean) TRUE=OK; FALSE=Fallita
    Public Overridable Function LeggeTabpepa() As Boolean

        ' The order of the three reads matters. LeggiAnaditpa overwrites nPeveTipobf and
        ' lConclpriv, which LeggiTabpepa has just set, so the firm's additional data takes
        ' precedence over the TABPEPA values.
        Try

            'Legge i dati della Personalizzazione delle parcelle
            If LeggiTabpepa() = False Then Return False

            'Legge i dati aggiuntivi in anagrafe ditta
            If LeggiAnaditpa() = False Then Return False

            'TABANAZ---------------------------------------------------------------------------------------------------------------------
            If LeggiTabanaz() = False Then Return False

        Catch Err As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
            Return False

        End Try

        ' True is returned only when all three readers succeed. Each reader has already reported
        ' its own failure, so nothing more is raised here.
        Return True

    End Function

    '************************************************************************************
    '
    '    Descrizione:	Legge i dati della tabella TABPEPA
    '    Ritorno:		(Boolean) TRUE=OK; FALSE=Fallita
    Public Overridable Function LeggiTabpepa() As Boolean

        ' The table is passed to the lookup, and its rows are inspected only when the lookup
        ' returns True.
        Dim dtrTabpepa As DataTable = New DataTable
        Dim drwTabpepa As DataRow

        Try

            'Legge i valori in TABPEPA 
            If oCldBoll.ValCodiceDb("1", strDittaCorrente, "TABPEPA", "N", "", dtrTabpepa, "", "", "") = True Then

                ' A successful lookup with no rows means the fee-billing personalisation has not
                ' been filled in. The user is told to fill it in first, and loading stops.
                If dtrTabpepa.Rows.Count = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130685499744946377, "Attenzione. Compilare prima 'Personalizzazione parcellazione'")))

                    Return False
                Else
                    ' Only the first row is used; any further rows are ignored.
                    drwTabpepa = dtrTabpepa.Rows(0)
                    nPeveIva15 = CLN__STD.NTSCInt(drwTabpepa("tb_iva15"))
                    nPeveIvaInc = CLN__STD.NTSCInt(drwTabpepa("tb_ivainc"))
                    nPeveIvaInc2 = CLN__STD.NTSCInt(drwTabpepa("tb_ivainc2"))
                    nPeveIvaInc3 = CLN__STD.NTSCInt(drwTabpepa("tb_ivainc3"))
                    ' The dates are stored as short-date text. The format follows the current
                    ' culture, so any code that compares these strings must use the same culture.
                    strPeveIvaInc3Fine = CLN__STD.NTSCDate(drwTabpepa("tb_datfinivainc3")).ToShortDateString
                    strPeveIvaInc2Fine = CLN__STD.NTSCDate(drwTabpepa("tb_datfinivainc2")).ToShortDateString
                    nPeveTipobf = CLN__STD.NTSCInt(drwTabpepa("tb_vtipobf"))
                    lPeveContro = CLN__STD.NTSCInt(drwTabpepa("tb_vcontro"))
                    nPeveListin = CLN__STD.NTSCInt(drwTabpepa("tb_vlistin"))
                    lConclpriv = CLN__STD.NTSCInt(drwTabpepa("tb_conclpriv"))
                    drwTabpepa = Nothing
                End If
            Else
                ' A failed lookup gets a different message from an empty result and also blocks
                ' opening document management.
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128914265992859527, "Mancano informazioni indispensabili nella tabella 'Personalizzazione parcellazione'. " + _
                                            "Impossibile avviare 'Gestione documenti'.")))
                Return False
            End If

        Catch Err As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
            Return False

        End Try

        Return True

    End Function

    '************************************************************************************
    '
    '    Descrizione:	Legge i dati aggiuntivi per parcellazione della ditta (ANADITPA)
    '    Ritorno:		(Boolean) TRUE=OK; FALSE=Fallita
    Public Overridable Function LeggiAnaditpa() As Boolean

        ' The variable starts as Nothing. Every row read afterwards comes from the table supplied
        ' by the lookup call. The same variable is later reused for the TABVPAR results.
        Dim dtrAnaditpa As DataTable = Nothing

        Dim drwAnaditpa, drwTabvpar As DataRow

        Try

            'Inizializza le variabili per il ListInfo
            nCodivacascomSTD = 0
            ' The ListInfo fields are reset up front. When a TABVPAR code is blank or its lookup
            ' fails, they end up empty or zero instead of keeping values from an earlier load.
            strDescascom = ""
            strTestocascom = ""
            nCodivaspegenSTD = 0      'variabili descrizione spese generali standard per BSLEPANEW (ListInfo)
            strDesspegen = ""         'variabili descrizione spese generali standard per BSLEPANEW (ListInfo)
            strTestospegen = ""

            'Legge i valori in ANADITPA 
            If oCldBoll.ValCodiceAnaditpa(strDittaCorrente, dtrAnaditpa) = True Then
                ' When the firm has no row of additional fee-billing data, the user is asked to
                ' fill it in. Loading then stops, so none of the fields below are assigned.
                If dtrAnaditpa.Rows.Count = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130685499744946376, "Attenzione. Compilare prima in anagrafica ditta 'Dati aggiuntivi parcellazione'")))
                    Return False
                End If

                ' Only the first row is read. Its values replace the document type and
                ' private-client account already taken from TABPEPA.
                drwAnaditpa = dtrAnaditpa.Rows(0)
                nPeveTipobf = CLN__STD.NTSCInt(drwAnaditpa("acs_codtpbf"))
                lConclpriv = CLN__STD.NTSCInt(drwAnaditpa("acs_clipriv"))
                strAppcomm = CLN__STD.NTSCStr(drwAnaditpa("acs_appcomm"))
                strCodvpar = CLN__STD.NTSCStr(drwAnaditpa("acs_codvpar"))
                dCascom = CLN__STD.NTSCDec(drwAnaditpa("acs_cascom"))
                strCodvparsg = CLN__STD.NTSCStr(drwAnaditpa("acs_codvparsg"))      'variabile descrizione spese generali standard per BSLEPANEW (ListInfo)
                strCodvparsa = CLN__STD.NTSCStr(drwAnaditpa("acs_codvparsa"))      'variabile descrizione spese anticipate standard per BSLEPANEW (ListInfo)
                strAppspegen = CLN__STD.NTSCStr(drwAnaditpa("acs_appspegen"))      'array di appo rol spese generali standard per BSLEPANEW (ListInfo)
                dSpegen = CLN__STD.NTSCDec(drwAnaditpa("acs_spegen"))              'variabile importo spese generali standard per BSLEPANEW (ListInfo)
                nCodrtacp = CLN__STD.NTSCInt(drwAnaditpa("acs_codrtacp"))
                drwAnaditpa = Nothing

                '-------------------------------------------------- Lettura del codice vers partita -----------------------------------------------------
                'Legge i valori in TABVPAR
                If oCldBoll.ValCodiceDb(strCodvpar, strDittaCorrente, "TABVPAR", "S", "", dtrAnaditpa, "", "", "") = True Then

                    ' The row is taken before the blank-code test, so the TABVPAR lookup runs even
                    ' for a blank code. Its fields, however, are copied only when the code has
                    ' content.
                    drwTabvpar = dtrAnaditpa.Rows(0)

                    ' A code counts as blank when it is either empty or a single space. Both cases
                    ' leave the shared-expense defaults at their reset values.
                    If Not (strCodvpar = "" Or strCodvpar = " ") Then
                        nCodivacascomSTD = CLN__STD.NTSCInt(drwTabvpar.Item("tb_pcodiva"))      'variabile codice iva spese comuni per BSLEPANEW (ListInfo)
                        strDescascom = CLN__STD.NTSCStr(drwTabvpar.Item("tb_desvpar"))          'variabile descrizione spese comuni per BSLEPANEW (ListInfo)
                        strTestocascom = CLN__STD.NTSCStr(drwTabvpar.Item("tb_pnote"))          'variabile note riepilogative spese comuni per BSLEPANEW (ListInfo)
                    End If

                    drwTabvpar = Nothing
                End If
                ' AndAlso short-circuits. A blank general-expense code skips the database lookup
                ' entirely, and the reset values from the start of the method remain.
                If Not (strCodvparsg = "" Or strCodvparsg = " ") AndAlso oCldBoll.ValCodiceDb(strCodvparsg, strDittaCorrente, "TABVPAR", "S", "", dtrAnaditpa, "", "", "") = True Then
                    drwTabvpar = dtrAnaditpa.Rows(0)
                    nCodivaspegenSTD = CLN__STD.NTSCInt(drwTabvpar.Item("tb_pcodiva"))      'variabile codice iva spese generali standard per BSLEPANEW (ListInfo)
                    strDesspegen = CLN__STD.NTSCStr(drwTabvpar.Item("tb_desvpar"))          'variabile descrizione spese generali standard per BSLEPANEW (ListInfo)
                    strTestospegen = CLN__STD.NTSCStr(drwTabvpar.Item("tb_pnote"))          'variabile note riepilogative spese generali standard per BSLEPANEW (ListInfo)
                    drwTabvpar = Nothing
                End If
            Else
                ' This failure path covers a lookup that returns False. The message names the
                ' current firm code, and loading is blocked.
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129676630521783754, "Mancano informazioni indispensabili nei 'Dati aggiuntivi per parcellazione'" + vbCrLf + _
                "nell'anagrafica della ditta '|" + strDittaCorrente + "|'." + vbCrLf + "Impossibile avviare 'Gestione documenti'.")))
                Return False
            End If

        Catch Err As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
            Return False

        End Try

        Return True

    End Function

    '************************************************************************************
    '
    '    Descrizione:	Legge i dati della tabella TABANAZ e della ritenuta d'acconto
    '    Ritorno:		(Boolean) TRUE=OK; FALSE=Fallita
    Public Overridable Function LeggiTabanaz() As Boolean
        Dim dtrTabanaz As DataTable = New DataTable

        Try
            ' These four fields are reset first. If TABANAZ cannot be read, they are left empty or
            ' zero rather than stale, and the method still returns True.
            nCodrtac = 0
            strDescodrtac = ""
            dPerrite = System.Decimal.Zero
            dPercomp = System.Decimal.Zero
            'Legge la descrizione e le percentuali dell'acconto 
            If oCldBoll.ValCodiceDb(strDittaCorrente, strDittaCorrente, "TABANAZ", "S", "", dtrTabanaz, "", "", "") Then
                dtUlap = CLN__STD.NTSCDate(dtrTabanaz.Rows(0).Item("tb_dtulap"))
                nCodrtac = CLN__STD.NTSCInt(dtrTabanaz.Rows(0).Item("tb_azcodrtac"))
                ' The date text is built in day/month/year order from day 28, the zero-padded
                ' month and one year before tb_escomp. Day 28 is valid in every month, so the
                ' intermediate date can always be built. For example, month 4 and year 2024 give
                ' "28/04/2023", which GetFineMese turns into 30 April 2023.
                dtInizEser = GetFineMese(CLN__STD.NTSCDate("28/" & Microsoft.VisualBasic.Right("00" & CLN__STD.NTSCStr(dtrTabanaz.Rows(0).Item("tb_mesech")), 2) & "/" & CLN__STD.NTSCInt(dtrTabanaz.Rows(0).Item("tb_escomp")) - 1))
                ' A code of zero means no withholding code is configured. In that case the
                ' description and both percentages stay at zero or empty.
                If nCodrtac <> 0 Then
                    ' dtrTabanaz is reused for the TABRTAC result, which is why every TABANAZ
                    ' value is copied before this call.
                    If oCldBoll.ValCodiceDb(nCodrtac.ToString, strDittaCorrente, "TABRTAC", "N", "", dtrTabanaz, "", "", "") Then
                        strDescodrtac = CLN__STD.NTSCStr(dtrTabanaz.Rows(0).Item("tb_desrtac"))
                        dPerrite = CLN__STD.NTSCDec(dtrTabanaz.Rows(0).Item("tb_perrite"))
                        dPercomp = CLN__STD.NTSCDec(dtrTabanaz.Rows(0).Item("tb_percomp"))
                    Else
                        ' If the withholding code cannot be found, it is cleared. A non-zero
                        ' nCodrtac therefore always comes with a description that was actually
                        ' read.
                        nCodrtac = 0
                        strDescodrtac = ""
                    End If
                End If
            End If

        Catch Err As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
            Return False

        End Try

        Return True

    End Function

    '************************************************************************************
    '   Descrizione:	Restituisce i documenti che soddisfano la ricerca
    '************************************************************************************
    Public Overridable Function ZoomSedoc(ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, _
                                    ByVal lContoDa As Integer, ByVal lContoA As Integer, ByVal strDataDa As String, ByVal strDataA As String, _
                                    ByVal nTipobfDa As Integer, ByVal nTipobfA As Integer, ByVal strRiferim As String, ByVal lNumpar As Integer, _
                                    ByVal strDitta As String) As System.Data.DataSet
        ' The search parameters pass straight through to oCldBoll. If the error is not rethrown,
        ' the caller receives Nothing instead of a DataSet.
        Try

            'Restituisce la collection 
            Return oCldBoll.ZoomSedoc(strTipork, nAnno, strSerie, lContoDa, lContoA, strDataDa, strDataA, nTipobfDa, nTipobfA, strRiferim, lNumpar, strDitta)

        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
            Return Nothing
        End Try

    End Function

    '************************************************************************************
    '
    '    Descrizione:	Restituisce la data dell'ultimo giorno del mese
    '    Ritorno:		Date
    Public Overridable Function GetFineMese(ByVal dtDatdoc As Date) As Date

        ' The result is the last day of the given month and year, with the time set to midnight.
        ' For example, 15/02/2024 gives DaysInMonth 29, so the result is 29/02/2024. If the error
        ' is not rethrown, the function returns the default Date value.
        Dim wnMese As Integer = 0
        Dim wnAnno As Integer = 0

        Try

            wnMese = dtDatdoc.Month
            wnAnno = dtDatdoc.Year
            Dim dt As Date = New Date(wnAnno, wnMese, Date.DaysInMonth(wnAnno, wnMese))
            GetFineMese = CLN__STD.NTSCDate(dt)

        Catch Err As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    '****************** RICEZIONE EVENTI INTERNI o DALL'ENTITY WORD **********************
    Public Overridable Sub GestisciEventiEntityWord(ByVal sender As Object, ByRef e As NTSEventArgs)

        Try

            ' The event arrives ByRef and is forwarded unchanged, so handlers of the remote event
            ' see the same instance.
            ThrowRemoteEvent(e)

        Catch Err As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Sub

    '************************************************************************************
    '
    '    Descrizione:	Restituisce la descrizione a partire dal codice passato
    Public Overridable Function DescrTipork(ByVal strTipork As String) As String

        ' Codes "1" to "6" map to translated labels that already include surrounding single
        ' quotes, ready to embed in messages. Any other code, including an empty one, returns an
        ' empty string.
        Select Case strTipork

            Case "1"
                Return oApp.Tr(Me, 129688429318681536, "'Fattura'")
            Case "2"
                Return oApp.Tr(Me, 129688429443995773, "'Nota di accredito/storno fattura'")
            Case "3"
                Return oApp.Tr(Me, 129688429457583799, "'Avviso di parcella/notula'")
            Case "4"
                Return oApp.Tr(Me, 129688429471059825, "'Nota di accredito'")
            Case "5"
                Return oApp.Tr(Me, 129688429481627845, "'Corrispettivo'")
            Case "6"
                Return oApp.Tr(Me, 129688429494223870, "'Fattura di acconto'")
            Case Else  'Errore
                Return ""

        End Select

    End Function

    '************************************************************************************
    '
    '    Descrizione:	Legge il numeratore sia di REGDOC che di DOCTES
    '    Ritorno:		Integer
    Public Overridable Function LegNuma(ByVal strTipo As String, ByVal strSerie As String, ByVal nAnno As Integer) As Integer

        Dim wstrTipo As String = ""

        Try

            ' Document codes are grouped by numerator. Codes "1", "6", "2" and "4" share P1, "3"
            ' uses P2, and "5" uses P3. Any other code passes through unchanged and is then cut to
            ' two characters, so "ABC" becomes "AB".
            wstrTipo = strTipo
            Select Case strTipo
                Case "1", "6", "2", "4" 'Fatture, fatture acconto, note di accredito
                    wstrTipo = "P1"
                Case "3"
                    wstrTipo = "P2"
                Case "5"
                    wstrTipo = "P3"
            End Select
            ' The numerator is read for the current firm, the series and the year. If the error is
            ' not rethrown, the function returns 0.
            LegNuma = oCldBoll.LegNuma(strDittaCorrente, Left(wstrTipo, 2), strSerie, nAnno, False)

        Catch Err As Exception

            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' This property exposes bHasChangesET read-only, so callers can check for pending changes but
    ''' cannot clear them through it.
    ''' </summary>
    Public ReadOnly Property RecordIsChanged() As Boolean
        Get
            Return bHasChangesET
        End Get
    End Property

End Class
