' Maintains lot records for one article in the ANALOTTI table, and their per-lot values in the
' VALLOTTI table, on top of the data layer held in oCldAnlo. Apri or Nuovo fills a caller's
' DataSet, applies defaults, keeps it as dsShared, hooks the column-change handlers and reads the
' article's quality parameter into lParQual. Every cell edit then passes through BeforeColUpdate
' and AfterColUpdate, which use the shared strPrevCelValue string to skip unchanged values and
' dispatch by reflection to per-column methods. Salva either removes rows marked deleted together
' with their VALLOTTI values, or validates through TestPreSalva and writes the table. ApriVall and
' SalvaVall copy values between the typed VALLOTTI columns and xx_valore. Init must run first, and
' Apri or Nuovo must run before ImpostaNuovaRiga, TestPreSalva or Salva.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Object
Imports System.Reflection


Public Class CLEMGANLO
    Inherits CLE__BASE
    ''' <summary>
    ''' Holds the same object as ocldBase, typed as CLDMGANLO; it is assigned in Init and used by
    ''' every data call in this class.
    ''' </summary>
    Public oCldAnlo As CLDMGANLO
    Public bLottoNew As Boolean = False
    ''' <summary>
    ''' When True, Nuovo first checks strLottox through LottoxCheckLottoUnivoco and stops with a
    ''' message if the check fails.
    ''' </summary>
    Public bLottoUnivoco As Boolean = False
    Public lLotto As Integer = 0
    ''' <summary>
    ''' Copied into alo_lottox of each row added by ImpostaNuovaRiga, and checked by Nuovo when
    ''' bLottoUnivoco is set.
    ''' </summary>
    Public strLottox As String = ""
    ''' <summary>
    ''' "A" takes new numbers from ProgressivoLottoPerArticolo and "U" from LegNuma. With any other
    ''' value ImpostaNuovoLotto returns 0, and TestPreSalva skips both the numbering update and the
    ''' renumbering of duplicates.
    ''' </summary>
    Public strGenNumLotto As String = ""
    Public strCodart As String = ""
    Public strDescodart As String = ""
    ''' <summary>
    ''' Set by GetParametroQual and copied into alo_codpqua by OnAddNew; it is 0 when the article
    ''' has no valid quality code.
    ''' </summary>
    Public lParQual As Integer
    ''' <summary>
    ''' Set True by AfterColUpdateVall on a real edit and cleared only after SalvaVall succeeds.
    ''' </summary>
    Public bHasChangesVall As Boolean
    ''' <summary>
    ''' The VALLOTTI DataSet last opened by ApriVall; SalvaVall and RipristinaVall work on it.
    ''' </summary>
    Public dsSharedVall As DataSet
    ''' <summary>
    ''' The Moduli properties below return these values read-only; only Moduli_P starts at a
    ''' non-zero value.
    ''' </summary>
    Dim Moduli_P As Integer = 134217760
    Dim ModuliExt_P As Integer = 0
    Dim ModuliSup_P As Integer = 0
    Dim ModuliSupExt_P As Integer = 0
    Dim ModuliPtn_P As Integer = 0
    Dim ModuliPtnExt_P As Integer = 0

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

    ''' <summary>
    ''' Returns True once the base initialisation and oCldAnlo.Init have both run.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, _
                                ByRef oScriptEngine As INT__SCRIPT, _
                                ByRef oCleLbmenu As Object, _
                                ByVal strTabella As String, _
                                ByVal bRemoting As Boolean, _
                                ByVal strRemoteServer As String, _
                                ByVal strRemotePort As String) As Boolean

        ' strNomeDal is changed before MyBase.Init runs, so any use of it during base
        ' initialisation sees BDMGANLO instead of the generic name.
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDMGANLO"

        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        ' With Option Strict Off this is an implicit cast, which raises an exception at run time
        ' if ocldBase is not a CLDMGANLO.
        oCldAnlo = ocldBase
        oCldAnlo.Init(oApp)
        Return True
    End Function

    ''' <summary>
    ''' Loads the existing lot for strCodartIn and lLottoIn into ds and returns True. It returns
    ''' False when GetData fails or returns no ANALOTTI rows, and also when an error is reported
    ''' instead of rethrown, because the result is never set on that path.
    ''' </summary>
    Public Overridable Function Apri(ByVal strCodartIn As String, ByVal lLottoIn As Integer, ByRef ds As DataSet) As Boolean
        Dim bOk As Boolean = False
        Dim nomeds As String = "ANALOTTI"
        strCodart = strCodartIn
        lLotto = lLottoIn
        Try
            ' Tables are removed before GetData so that rows from an earlier lot cannot remain in
            ' a reused DataSet.
            If Not ds Is Nothing Then ds.Tables.Clear()
            bOk = oCldAnlo.GetData(strDittaCorrente, strCodart, lLotto, ds)
            If Not bOk Then Return False

            ' An existing lot must already have a row; an empty result is reported through a
            ' message event instead of an exception.
            If ds.Tables(nomeds).Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128715632791745929, "Non esistono dati con queste caratteristiche.")))
                Return False
            End If

            ' SetDefaultValue runs after this call, so the column defaults it assigns win over any
            ' set from the database for the same columns.
            ocldBase.SetTableDefaultValueFromDB(nomeds, ds)

            'Triggera gli Eventi
            SetDefaultValue(ds)

            ' dsShared refers to the caller's DataSet, so edits made through either reference are
            ' the same edits.
            dsShared = ds

            'Registra l'handler per la gestione dell'evento
            AddHandler dsShared.Tables(nomeds).ColumnChanging, AddressOf BeforeColUpdate
            AddHandler dsShared.Tables(nomeds).ColumnChanged, AddressOf AfterColUpdate

            ' The handlers are attached only after the defaults are set, and bHasChanges is
            ' cleared, so loading counts as no edit.
            bHasChanges = False
            '*****Ricava il Parametro Qualità *****
            GetParametroQual(strCodart)
            ' lParQual is ready at this point, so rows added afterwards get it through OnAddNew.
            Apri = True

        Catch ex As Exception
            ' Shared error pattern: when GestErrorCallThrow is true the error is rethrown as
            ' NTSException, otherwise it is sent as an event and the function returns its type's
            ' default value.
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' The row is added before its key columns are filled. Each assignment therefore fires
    ''' BeforeColUpdate, which sees an empty alo_codart and calls OnAddNew, so the new row also gets
    ''' strCodart and lParQual. dsShared and its handlers must already be set by Apri or Nuovo.
    ''' </summary>
    Public Overridable Function ImpostaNuovaRiga() As Boolean
        Try
            dsShared.Tables("ANALOTTI").Rows.Add(dsShared.Tables("ANALOTTI").NewRow())
            ' After Rows.Add the new row is the last one, so index Count - 1 selects it.
            With dsShared.Tables("ANALOTTI").Rows(dsShared.Tables("ANALOTTI").Rows.Count - 1)
                'Imposta le colonne che costituiscono la chiave 
                .Item("alo_lotto") = lLotto
                .Item("alo_lottox") = strLottox
            End With
            Return True
        Catch ex As Exception
            ' On an error reported as an event, the partly filled row stays in the table.
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Computes a new lot number without writing it to lLotto or to any row. For example, with
    ''' strGenNumLotto = "A" the value comes from ProgressivoLottoPerArticolo for strCodart.
    ''' </summary>
    Public Overridable Function ImpostaNuovoLotto() As Integer
        Dim lLottoNew As Integer = 0
        Try
            Select Case strGenNumLotto
                Case "A"
                    lLottoNew = oCldAnlo.ProgressivoLottoPerArticolo(strDittaCorrente, strCodart)
                Case "U"
                    lLottoNew = LegNuma()
            End Select
            Return lLottoNew
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            ' On a reported error the function returns the value held so far, which is 0 unless
            ' the numbering call had already returned.
            Return lLottoNew
        End Try
    End Function

    ''' <summary>
    ''' Prepares the DataSet for a new lot. Unlike Apri it accepts an empty ANALOTTI result, and
    ''' when bLottoUnivoco is set it first rejects an strLottox that fails the uniqueness check,
    ''' before ds is touched.
    ''' </summary>
    Public Overridable Function Nuovo(ByVal strCodartIn As String, ByVal lLottoIn As Integer, ByRef ds As DataSet) As Boolean
        Dim bOk As Boolean = False
        Dim nomeds As String = "ANALOTTI"
        Dim strArt As String = ""
        strCodart = strCodartIn
        lLotto = lLottoIn
        Try
            'Controllo unicita lotto
            If bLottoUnivoco Then
                If Not oCldAnlo.LottoxCheckLottoUnivoco(strDittaCorrente, strCodart, strLottox, strArt) Then
                    ' The message shows strArt as it stands after LottoxCheckLottoUnivoco returns.
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129526281562842028, "Test lotto univoco: Il lotto |" & strLottox & "| impostato sull'articolo |" & strCodart & "| è già stato utilizzato per l'articolo |" & strArt & "|")))
                    Return False
                End If
            End If

            ' From here on the steps match Apri: clear, load, apply defaults, share, hook
            ' handlers, reset the change flag, read the quality parameter.
            If Not ds Is Nothing Then ds.Tables.Clear()
            bOk = oCldAnlo.GetData(strDittaCorrente, strCodart, lLotto, ds)
            If Not bOk Then Return False

            ocldBase.SetTableDefaultValueFromDB(nomeds, ds)

            'Triggera gli Eventi
            SetDefaultValue(ds)

            dsShared = ds

            'Registra l'handler per la gestione dell'evento
            AddHandler dsShared.Tables(nomeds).ColumnChanging, AddressOf BeforeColUpdate
            AddHandler dsShared.Tables(nomeds).ColumnChanged, AddressOf AfterColUpdate

            bHasChanges = False
            '*****Ricava il Parametro Qualità *****
            GetParametroQual(strCodart)

            ' bOk is True here, because a False from GetData has already returned.
            Nuovo = bOk

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' With bDelete True it processes only the rows marked Deleted in ANALOTTI and skips
    ''' TestPreSalva. Otherwise it validates with TestPreSalva and writes
    ''' dsShared.Tables(strNomeTabella). bHasChanges is cleared only when the whole path succeeds.
    ''' </summary>
    Public Overrides Function Salva(ByVal bDelete As Boolean) As Boolean

        Dim bOk As Boolean = False
        Dim dvr() As DataRow = Nothing
        Dim lRighe As Integer = 0
        Try
            If Not bDelete Then
                If Not TestPreSalva() Then Return False
            End If

            'Cancellazione Lotto
            If bDelete = True Then
                ' Deleted rows only expose DataRowVersion.Original; reading their current values
                ' raises DeletedRowInaccessibleException. Each deleted row is passed to
                ' DeleteAnalotti, and its quality values are removed only after the lot itself
                ' was deleted.
                dvr = dsShared.Tables("ANALOTTI").Select("", "", DataViewRowState.Deleted)
                For i As Integer = 0 To dvr.Length - 1
                    Dim strArtDel As String = CLN__STD.NTSCStr(dvr(i).Item("alo_codart", DataRowVersion.Original))
                    Dim lLottoDel As Integer = CLN__STD.NTSCInt(dvr(i).Item("alo_lotto", DataRowVersion.Original))
                    ' lRighe is reset for each row, so a count left by the previous lot cannot
                    ' hide a lot that was not deleted.
                    lRighe = 0
                    ' A data-layer failure stops the loop, leaving rows already handled accepted
                    ' and the later ones still marked Deleted.
                    If Not oCldAnlo.DeleteAnalotti(strDittaCorrente, strArtDel, lLottoDel, lRighe) Then
                        Return False
                    End If
                    ' lRighe = 0 means no ANALOTTI row was deleted; its VALLOTTI values are kept.
                    If lRighe = 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130063443260747646, "Anagrafica lotto non cancellata. Il lotto risulta essere utilizzato in un altra tabella")))
                        Return False
                    End If
                    If Not CancellaVallotti(strArtDel, lLottoDel) Then Return False
                    ' AcceptChanges detaches the deleted row from the table, so a later Salva does
                    ' not process it again. The loop goes on safely because dvr is a separate
                    ' array.
                    dvr(i).AcceptChanges()
                Next
                ' bOk is True even when no row was marked Deleted.
                bOk = True
            Else
                ' The activity-log program, object and description go to ScriviTabellaSemplice
                ' only when strActLog is "-1"; otherwise empty strings are passed.
                If strActLog <> "-1" Then
                    bOk = ocldBase.ScriviTabellaSemplice(strDittaCorrente, strNomeTabella, dsShared.Tables(strNomeTabella), "", "", "")
                Else
                    bOk = ocldBase.ScriviTabellaSemplice(strDittaCorrente, strNomeTabella, dsShared.Tables(strNomeTabella), strActLogProg, strActLogNomOggLog, strActLogDesLog)
                End If
            End If
            If bOk Then bHasChanges = False
            Return bOk

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Sets the shared activity-log settings and the ANALOTTI column defaults on ds. Apri and Nuovo
    ''' call it after loading and before the handlers are attached.
    ''' </summary>
    Public Overrides Sub SetDefaultValue(ByRef ds As DataSet)
        Try
            'Setta variabili comunu per scrittura actlog
            ' strApplicazione = Applicazione (vbMagsrc, vbMagbse, ecc)
            ' strOggetto = Programma funzionale (Clienti, articoli, ecc)
            ' strIstanza = "" se non lo utilizziamo
            ' strProprieta = Proprieta' da visualizzare ("ScriviActLog", "Tabelle", "AbilitaNonModificabili" )
            ' strValoreDefault = Valore di default se la Proprieta' non viene trovata
            ' strUtente = Nome utente che verra' utilizzato per la decodifica della proprieta' (lasciare in blanc se non viene utilizzato)
            ' strPassword = Password decodificata che verra' utilizzata per la decodifica della proprieta' (lasciare in blanco se non viene utilizzata)
            strActLog = ocldBase.GetSettingBus("BSMGANLO", "OPZIONI", ".", "ScriviActlog" _
                                                , "0", " ", " ")
            'Siccome il default deve essere disattivo e se il settaggio non viene trovato nel database viene restituita 
            'la stringa vuota è necessaria controllare che la stessa sia disattivata e quindi si deve controllare se è 
            'attivo il settaggio di default nell'oggetto App.
            If strActLog = " " Then
                ' Any value other than a single space is kept as returned by GetSettingBus.
                If oApp.ScriviActlogD Then strActLog = "-1"
            End If
            strActLogProg = "BSMGANLO"
            strActLogNomOggLog = "ANALOTTI"
            strActLogDesLog = oApp.Tr(Me, 128715640666378802, "Dati relativi a Anagrafica Articolo/Lotto")

            'Imposta i valori predefiniti della tabella
            ds.Tables("ANALOTTI").Columns("codditt").DefaultValue = strDittaCorrente
            ' alo_dtcarbus gets today's date at the moment SetDefaultValue runs, not at the moment
            ' a row is created.
            ds.Tables("ANALOTTI").Columns("alo_dtscad").DefaultValue = CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099"))
            ds.Tables("ANALOTTI").Columns("alo_dtcarbus").DefaultValue = CLN__STD.NTSCDate(Date.Now.ToShortDateString)

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Checks every added or modified ANALOTTI row before saving. Any row with lot 0 stops the
    ''' save. For rows added in "U" mode the numbering is updated, and the first row's key is then
    ''' tested for duplicates in memory and, if it was added, in the database.
    ''' </summary>
    Public Overrides Function TestPreSalva() As Boolean
        '**********Segnala gli errori di campi obbligatori
        Dim dvr() As DataRow = dsShared.Tables("ANALOTTI").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
        Dim x As Integer = 0
        Dim lRetValue As Integer = 0
        Dim strErrori As String = ""
        Try

            For x = 0 To dvr.Length - 1

                ' One row with a zero lot rejects the whole save.
                If CLN__STD.NTSCInt(dvr(x).Item("alo_lotto")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128715837707894589, "Il campo lotto deve contenere un valore diverso da zero")))
                    Return False
                End If

                'Non esiste il lotto univoco perchè è calcolato dal progressivo di articolo + progressivo lotto
                'Sistemato il 15/1/2010

                If dvr(x).RowState = DataRowState.Added And strGenNumLotto = "U" Then
                    If CLN__STD.NTSCInt(dvr(x).Item("alo_lotto")) = LegNuma() Then
                        lRetValue = oCldAnlo.AggNuma(strDittaCorrente, "LO", "", 0, CLN__STD.NTSCInt(dvr(x).Item("alo_lotto")), True, True, strErrori, Nothing)
                        If lRetValue = 0 Then Return False
                    End If
                End If

                'Univocita' del lotto
                '++++ se la selezione ha restituito piu' di una riga significa che il lotto: 
                ' <<codice articolo, numero lotto >> e' gia' stato inserito

                If CLN__STD.NTSCInt(dvr(x).Item("alo_codpqua")) > 0 Then
                    CheckVallotti(CLN__STD.NTSCStr(dvr(x).Item("alo_codart")), CLN__STD.NTSCInt(dvr(x).Item("alo_lotto")))
                End If
            Next
            ' The filter uses the first checked row's company and article, quoted through CStrSQL,
            ' and its lot as a bare number, and matches current rows in any state. For example,
            ' two rows with article A1 and lot 5 give two matches, so the save is refused.
            dvr = dsShared.Tables("ANALOTTI").Select("codditt = " & CLN__STD.CStrSQL(dvr(0).Item("codditt").ToString) & " AND alo_codart = " & CLN__STD.CStrSQL(dvr(0).Item("alo_codart").ToString) & " AND alo_lotto = " & dvr(0).Item("alo_lotto").ToString)
            If dvr.Length > 1 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222107500000, "Esiste gia una riga con le stesse caratteristiche")))
                Return False
            End If
            ' The database is consulted only when a matching row is newly added; ValCodiceDb
            ' returning True is treated as the lot already existing in ANALOTTI.
            If dsShared.Tables("ANALOTTI").Select("codditt = " & CLN__STD.CStrSQL(dvr(0).Item("codditt").ToString) & " AND alo_codart = " & CLN__STD.CStrSQL(dvr(0).Item("alo_codart").ToString) & " AND alo_lotto = " & dvr(0).Item("alo_lotto").ToString, "", DataViewRowState.Added).Length > 0 Then
                If oCldAnlo.ValCodiceDb(CLN__STD.NTSCStr(dvr(0).Item("alo_lotto")), CLN__STD.NTSCStr(dvr(0).Item("codditt").ToString), "ANALOTTI", "N", "", Nothing, CLN__STD.NTSCStr(dvr(0).Item("alo_codart")), "", "") Then
                    If strGenNumLotto = "A" Then
                        ' In "A" mode the clash is resolved by renumbering: if
                        ' ProgressivoLottoPerArticolo returns 12, the row gets alo_lotto 12 and
                        ' alo_lottox "000000012", padded to nine digits. The progressive is asked
                        ' for the strCodart field, not for the row's own article.
                        x = oCldAnlo.ProgressivoLottoPerArticolo(strDittaCorrente, strCodart)
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130189746639098410, "Codice lotto |" & CLN__STD.NTSCInt(dvr(0).Item("alo_lotto")) & "| inserito già esistente. Verrà assegato il nuovo codice '|" & x.ToString & "|'")))
                        dvr(0).Item("alo_lotto") = x
                        dvr(0).Item("alo_lottox") = x.ToString("000000000")
                    Else
                        ' In any mode other than "A", an existing lot number stops the save.
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129385408221250000, "Codice lotto |" & CLN__STD.NTSCInt(dvr(0).Item("alo_lotto")) & "| inserito già esistente")))
                        Return False
                    End If
                End If
            End If

            Return True
        Catch ex As Exception
            ' strErrori, which AggNuma may have filled, goes to the error text.
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, strErrori, oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, strErrori, oApp.InfoError, "", False)))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the data layer succeeds and returns at least one row for lCodpqua; an
    ''' empty result is reported with a message.
    ''' </summary>
    Public Overridable Function VerificaCampqua(ByVal lCodpqua As Integer) As Boolean
        Dim dtb As New DataTable
        Try
            If oCldAnlo.VerificaCampqua(strDittaCorrente, lCodpqua, dtb) = False Then Return False
            If dtb.Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129376527265803096, "Non esistono dati nella tabella 'Parametri Qualità Lotto'" + vbCrLf + "Impossibile continuare.")))
                Return False
            End If
            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function
    '// Funzione che cancella i vallotti precedentemente inseriti 
    '//nella procedure la chiave primaria e' cosi' composta:
    '//"codditt", "vlo_codart", "vlo_lotto", "vlo_riga"
    Public Overridable Function CancellaVallotti(ByVal strCodart As String, ByVal lLotto As Integer) As Boolean
        Try
            ' The result is the data layer's result; on a reported error it is False.
            Return oCldAnlo.CancellaVallotti(strDittaCorrente, strCodart, lLotto)
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try
    End Function
    '// Funzione che controlla 
    '//che i "vallotti" (sinonimo: dettagli del anaart) siano stati impostati per quel particolare lotto
    Public Overridable Function CheckVallotti(ByVal strArt As String, ByVal lLotto As Integer) As Boolean
        Dim dtbArt As DataTable = Nothing
        Try
            If oCldAnlo.CheckVallotti(strDittaCorrente, strArt, lLotto, dtbArt) = False Then Return False
            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function


    'Funzione che carica il paramateo qualita' per un determinato articolo
    'Il valore e' contenuto nel codice SOTTO_GRUPPO
    Public Overridable Function GetParametroQual(ByVal strCodart As String) As Boolean
        Dim dtbArt As New DataTable
        Try
            lParQual = 0
            ' The row count of dtbArt decides the outcome here, not the return value of
            ' ValCodiceDb.
            oCldAnlo.ValCodiceDb(strCodart, strDittaCorrente, "ARTICO", "S", "", dtbArt, "", "", "")
            If dtbArt.Rows.Count > 0 Then
                If CLN__STD.NTSCInt(dtbArt.Rows(0).Item("ar_sotgru")) > 0 Then
                    If oCldAnlo.ValCodiceDb(CLN__STD.NTSCStr(dtbArt.Rows(0).Item("ar_sotgru")), strDittaCorrente, "TABPQUA", "N", "", Nothing, "", "", "") = True Then
                        lParQual = CLN__STD.NTSCInt(dtbArt.Rows(0).Item("ar_sotgru"))
                    End If
                End If
            End If
            Return True

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Counts the edit, notifies the client and calls any AfterColUpdate_&lt;column&gt; method. A
    ''' column that BeforeColUpdate marked unchanged in strPrevCelValue has its mark removed and is
    ''' skipped entirely.
    ''' </summary>
    Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strName As String, MethodToExecute As MethodInfo
        Try
            ' BeforeColUpdate appends "COLUMN;" for an unchanged value; the first such mark is
            ' removed here. For example, setting alo_lotto from 5 to 5 appends "ALO_LOTTO;" there
            ' and removes it here, so bHasChanges is not set.
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper + ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper + ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            'abbiamo effettuato una modifica
            bHasChanges = True

            ' The event text is the table name and the column name joined by "§".
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & _
                                        "§" & e.Column.ColumnName))


            'chiude edit anche sulla riga padre
            e.Row.EndEdit()
            e.Row.EndEdit()

            ' The column name is lower-cased, so alo_codpqua maps to AfterColUpdate_alo_codpqua.
            ' GetMethod with a name only finds public methods, so a per-column handler that is not
            ' public is silently ignored.
            strName = "AfterColUpdate_" & e.Column.ColumnName.ToLower
            MethodToExecute = Me.GetType.GetMethod(strName)
            If Not (MethodToExecute Is Nothing) Then _
            MethodToExecute.Invoke(Me, New Object() {sender, e})

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Skips unchanged values and fills a blank new row through OnAddNew. It then runs
    ''' CheckCellaShort and calls any BeforeColUpdate_&lt;column&gt; method, which may change
    ''' e.ProposedValue before it is stored.
    ''' </summary>
    Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErrore As String = ""
        Dim strName As String, MethodToExecute As MethodInfo
        Try
            'se il valore non e' cambiato
            If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row.Item(e.Column.ColumnName).ToString) Then
                ' The mark tells AfterColUpdate to skip this same change.
                strPrevCelValue = strPrevCelValue & e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If
            ' alo_codart is excluded so that the alo_codart assignment made inside OnAddNew does
            ' not call OnAddNew again; the alo_codpqua assignment that follows sees a filled
            ' alo_codart.
            If e.Column.ColumnName <> "alo_codart" Then
                If CLN__STD.NTSCStr(e.Row("alo_codart")).Trim = "" Then
                    OnAddNew(sender, e)
                End If
            End If
            'Controllo preliminare : Campi Obbligatori
            'con....CheckCelheck... posso evitare dei select al database
            If Not CLN__STD.CheckCellaShort(e, strErrore) Then Throw New NTSException(strErrore)

            ' The dispatch works as in AfterColUpdate, so a method named BeforeColUpdate_alo_lotto
            ' receives changes to alo_lotto.
            strName = "BeforeColUpdate_" & e.Column.ColumnName.ToLower
            MethodToExecute = Me.GetType.GetMethod(strName)
            If Not (MethodToExecute Is Nothing) Then _
            MethodToExecute.Invoke(Me, New Object() {sender, e})

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub
    ''' <summary>
    ''' A zero lot gives a warning and clears xx_commeca, but the zero is still stored; TestPreSalva
    ''' refuses it at save time.
    ''' </summary>
    Overridable Sub BeforeColUpdate_alo_lotto(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErrore As String = "", bCancel As Boolean = False
        Try
            If CLN__STD.NTSCInt(e.ProposedValue) = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128715635970319336, "Attenzione!" + vbCrLf + "Indicare un numero di lotto valido.")))
                e.Row("xx_commeca") = ""
            End If

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    Overridable Sub BeforeColUpdate_alo_dtprep(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        'Questo controllo serve a rimuovere la data di "1/1/1000" messa automaticamente dal server come default
        Dim strErrore As String = "", bCancel As Boolean = False
        Try
            ' Both sides go through NTSCDate, so the proposed value matches the sentinel in any
            ' form NTSCDate can convert.
            If CLN__STD.NTSCDate(e.ProposedValue) = CLN__STD.NTSCDate(CLN__STD.IntSetDate("1/1/1000")) Then e.ProposedValue = ""
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub
    Overridable Sub BeforeColUpdate_alo_dtscad(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        'Questo controllo serve a rimuovere la data di "1/1/1000" messa automaticamente dal server come default
        Dim strErrore As String = "", bCancel As Boolean = False
        Try
            ' Same handling as for alo_dtprep, applied to alo_dtscad.
            If CLN__STD.NTSCDate(e.ProposedValue) = CLN__STD.NTSCDate(CLN__STD.IntSetDate("1/1/1000")) Then e.ProposedValue = ""
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub
    ''' <summary>
    ''' Keeps xx_codpqua in step with alo_codpqua. Zero clears it, a code found in TABPQUA stores
    ''' the text ValCodiceDb returns in strRet, and an unknown code is reverted. For example, with 2
    ''' stored and 9 proposed but missing, the column stays 2.
    ''' </summary>
    Overridable Sub BeforeColUpdate_alo_codpqua(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErrore As String = "", bRet As Boolean = False, strRet As String = ""
        Try
            If CLN__STD.NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_codpqua") = ""
            Else
                If oCldAnlo.ValCodiceDb(CLN__STD.NTSCStr(e.ProposedValue), strDittaCorrente, "TABPQUA", "N", strRet, Nothing, "", "", "") = True Then
                    e.Row("xx_codpqua") = strRet
                Else
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129376516577053096, "Parametro qualità lotto inesistente.")))
                    ' Restoring the current value still lets AfterColUpdate run, because the
                    ' unchanged check in BeforeColUpdate has already passed.
                    e.ProposedValue = e.Row("alo_codpqua")
                End If
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub
    ''' <summary>
    ''' Runs from BeforeColUpdate on the first edit of a row without an article. Each assignment
    ''' fires the column handlers again.
    ''' </summary>
    Overridable Sub OnAddNew(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            e.Row("alo_codart") = strCodart
            e.Row("alo_codpqua") = lParQual

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub
    Public Overridable Function CheckEsistenzaDati( _
                            ByVal strCodart As String, _
                            ByVal lLotto As Integer _
            ) As Boolean
        Try
            ' Same check with an empty lot code.
            Return CheckEsistenzaDati(strCodart, lLotto, "")
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' If CheckInvokeCustomFunction returns True, its oReturnValue converted with CBool is the
    ''' result and the data layer is not called. The arguments are passed in the order article, lot,
    ''' lot code.
    ''' </summary>
    Public Overridable Function CheckEsistenzaDati( _
                            ByVal strCodart As String, _
                            ByVal lLotto As Integer, _
                            ByVal strLottox As String _
            ) As Boolean
        Try
            Dim CustArg As ArrayList, oReturnValue As Object = Nothing
            Dim objs As Object() = New Object() {strCodart, lLotto, strLottox}

            CustArg = New ArrayList(objs)
            If (CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, CustArg, oReturnValue)) Then
                CheckEsistenzaDati = CBool(oReturnValue)
                Exit Function
            End If

            Return oCldAnlo.CheckEsistenzaDati(strDittaCorrente, strCodart, lLotto, strLottox)

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' A blank or "." article sets strDescr to empty and leaves bEsiste as the caller passed it.
    ''' Otherwise bEsiste tells whether CheckCodart returned a row, and strDescr gets that row's
    ''' ar_descr. The strDittaCorrente parameter hides the field of the same name.
    ''' </summary>
    Public Overridable Sub DesCodart(ByVal strDittaCorrente As String, ByVal strCodart As String, _
                                          ByRef strDescr As String, ByRef bEsiste As Boolean)

        Dim dtb As DataTable = Nothing
        Try
            If strCodart.ToString.Trim = "" Or strCodart.ToString.Trim = "." Then
                strDescr = ""
            Else
                oCldAnlo.CheckCodart(strDittaCorrente, strCodart, dtb)
                If dtb.Rows.Count = 0 Then
                    bEsiste = False : strDescr = "" : dtb.Clear()
                    Exit Sub
                End If
                strDescr = CLN__STD.NTSCStr(dtb.Rows(0).Item("ar_descr"))
                dtb.Clear()
                bEsiste = True

            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub


    ''' <summary>
    ''' Reads series "LO" from the numbering; a reported error returns 0.
    ''' </summary>
    Overridable Function LegNuma() As Integer
        Dim lRetValue As Integer = 0
        Try
            lRetValue = oCldAnlo.LegNuma(strDittaCorrente, "LO", "", 0, True)
            Return lRetValue
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Passes strCodart through to the data layer for the current company; a reported error returns
    ''' 0.
    ''' </summary>
    Overridable Function ProgressivoLottoPerArticolo(ByVal strCodart As String) As Integer
        Dim lLottoPerArticolo As Integer = 0
        Try
            lLottoPerArticolo = oCldAnlo.ProgressivoLottoPerArticolo(strDittaCorrente, strCodart)
            Return lLottoPerArticolo
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' lLotto is ByRef and hides the field, so the number from LottoxCreaID reaches the caller's
    ''' variable, not this object's lLotto.
    ''' </summary>
    Overridable Function GetNewID(ByRef lLotto As Integer) As Boolean
        Try
            Return oCldAnlo.LottoxCreaID(strDittaCorrente, lLotto, Nothing)
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' The lot number found for strCodart and strLottox is returned through the ByRef lLotto; the
    ''' Boolean is the data layer's result.
    ''' </summary>
    Overridable Function GetIdFromLottox(ByVal strCodart As String, ByVal strLottox As String, ByRef lLotto As Integer) As Boolean
        Try
            Return oCldAnlo.LottoxGetID(strDittaCorrente, strCodart, strLottox, lLotto, Nothing)
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Forwards the article, lot and quality code with the current company; a reported error
    ''' returns False.
    ''' </summary>
    Public Overridable Function ImportaDati( _
                    ByVal strValoCodart As String, _
                    ByVal lValolotto As Integer, _
                    ByVal nValocodpqua As Integer) As Boolean
        Try
            Return oCldAnlo.ImportaDati(strDittaCorrente, _
                                        strValoCodart, _
                                        lValolotto, _
                                        nValocodpqua)
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try
    End Function

    ''' <summary>
    ''' Loads VALLOTTI for one article and lot and shows each value in xx_valore according to
    ''' alv_tipcamp. The handlers are attached and AcceptChanges runs after the copy, so the copies
    ''' are not counted as edits and become the values that RejectChanges restores. Rows of other
    ''' field types keep xx_valore as loaded.
    ''' </summary>
    Public Overridable Function ApriVall( _
                    ByVal strValoCodart As String, _
                    ByVal lValoLotto As Integer, _
                    ByRef ds As DataSet) As Boolean
        Dim i As Integer
        Dim riga As DataRow
        Try

            If oCldAnlo.ApriVall(strDittaCorrente, _
                                    strValoCodart, _
                                    lValoLotto, ds) = False Then Return False

            For i = 0 To ds.Tables("VALLOTTI").Rows.Count - 1

                riga = ds.Tables("VALLOTTI").Rows(i)

                Select Case CLN__STD.NTSCInt(riga.Item("alv_tipcamp"))
                    Case Valletipocampo.DOUBLE_
                        riga.Item("xx_valore") = riga.Item("alv_valdouble")
                    Case Valletipocampo.DATE_
                        ' Dates are converted to text and cut at the first space, so any time part
                        ' is dropped.
                        riga.Item("xx_valore") = CLN__STD.NTSCStr(CLN__STD.NTSCDate(riga.Item("alv_valdata"))).Split(" ")(0)
                    Case Valletipocampo.MEMO_
                        riga.Item("xx_valore") = riga.Item("alv_valtext")
                End Select

                riga = Nothing
            Next


            AddHandler ds.Tables("VALLOTTI").ColumnChanging, AddressOf BeforeColUpdateVall
            AddHandler ds.Tables("VALLOTTI").ColumnChanged, AddressOf AfterColUpdateVall

            dsSharedVall = ds
            dsSharedVall.AcceptChanges()

            ApriVall = True

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Forwards the quality code and field number; dttOut is filled by the data layer.
    ''' </summary>
    Public Overridable Function CaricaCombo( _
                        ByVal nValoCodpqua As Integer, _
                        ByVal nCampo As Integer, _
                        ByRef dttOut As DataTable) As Boolean
        Try
            Return oCldAnlo.CaricaCombo(strDittaCorrente, nValoCodpqua, nCampo, dttOut)
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try
    End Function


    ''' <summary>
    ''' Copies xx_valore back into the typed column of each row, saves dsSharedVall and accepts the
    ''' changes. These copies fire the VALLOTTI handlers and set bHasChangesVall, which is cleared
    ''' only after a successful save. alv_valcombo is not touched here; AfterColUpdateVall_xx_combo
    ''' sets it.
    ''' </summary>
    Public Overridable Function SalvaVall() As Boolean
        Dim i As Integer
        Dim riga As DataRow
        Try

            For i = 0 To dsSharedVall.Tables("VALLOTTI").Rows.Count - 1

                riga = dsSharedVall.Tables("VALLOTTI").Rows(i)

                Select Case CLN__STD.NTSCInt(riga.Item("alv_tipcamp"))
                    Case Valletipocampo.DOUBLE_
                        riga.Item("alv_valdouble") = riga.Item("xx_valore")
                    Case Valletipocampo.DATE_
                        riga.Item("alv_valdata") = riga.Item("xx_valore")
                    Case Valletipocampo.MEMO_
                        riga.Item("alv_valtext") = riga.Item("xx_valore")
                End Select

                riga = Nothing
            Next

            ' On failure the changes stay pending and bHasChangesVall keeps its value.
            If oCldAnlo.SalvaVall(dsSharedVall) = False Then Return False

            dsSharedVall.AcceptChanges()
            bHasChangesVall = False
            SalvaVall = True

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Same mark handling as AfterColUpdate but for VALLOTTI; it sets bHasChangesVall, raises no
    ''' client event and dispatches to AfterColUpdateVall_&lt;column&gt;.
    ''' </summary>
    Public Overridable Sub AfterColUpdateVall(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strName As String, MethodToExecute As MethodInfo

        Try
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper + ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper + ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            'abbiamo effettuato una modifica
            bHasChangesVall = True


            'chiude edit anche sulla riga padre
            e.Row.EndEdit()
            e.Row.EndEdit()

            strName = "AfterColUpdateVall_" & e.Column.ColumnName.ToLower
            MethodToExecute = Me.GetType.GetMethod(strName)
            If Not (MethodToExecute Is Nothing) Then _
            MethodToExecute.Invoke(Me, New Object() {sender, e})

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as BeforeColUpdate without the new-row filling; per-column methods are named
    ''' BeforeColUpdateVall_&lt;column&gt;.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateVall(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErrore As String = ""
        Dim strName As String, MethodToExecute As MethodInfo
        Try
            'se il valore non e' cambiato
            If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row.Item(e.Column.ColumnName).ToString) Then
                strPrevCelValue = strPrevCelValue & e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            'Controllo preliminare : Campi Obbligatori
            'con....CheckCelheck... posso evitare dei select al database
            If Not CLN__STD.CheckCellaShort(e, strErrore) Then Throw New NTSException(strErrore)

            strName = "BeforeColUpdateVall_" & e.Column.ColumnName.ToLower
            MethodToExecute = Me.GetType.GetMethod(strName)
            If Not (MethodToExecute Is Nothing) Then _
            MethodToExecute.Invoke(Me, New Object() {sender, e})

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Double values pass unchanged, date text is cut at the first space, and an empty memo is
    ''' refused by putting back the current xx_valore.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateVall_xx_valore(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            'verifica la compatibilita' con il tipo di campo attivo
            Select Case CLN__STD.NTSCInt(e.Row.Item("alv_tipcamp"))
                Case Valletipocampo.DOUBLE_

                Case Valletipocampo.DATE_
                    e.ProposedValue = CLN__STD.NTSCStr(e.ProposedValue).Split(" ")(0)

                Case Valletipocampo.MEMO_
                    If CLN__STD.NTSCStr(e.ProposedValue) = "" Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129379161332013651, "Specificare un messaggio")))
                        e.ProposedValue = e.Row("xx_valore")
                    End If

            End Select

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Stores the part of xx_combo before the first "." in alv_valcombo. For example, "12.A" gives
    ''' "12", and a value without "." is copied whole.
    ''' </summary>
    Public Overridable Sub AfterColUpdateVall_xx_combo(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try

            Dim strCombo As String = CLN__STD.NTSCStr(e.Row.Item("xx_combo"))

            If strCombo.Contains(".") Then strCombo = strCombo.Substring(0, strCombo.IndexOf("."))

            e.Row.Item("alv_valcombo") = strCombo

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' nRow is an index into the rows matching strFilter, not into the table. RejectChanges returns
    ''' that row to its last accepted values, as set by ApriVall or SalvaVall. An index out of range
    ''' goes to the Catch, and a reported error returns False.
    ''' </summary>
    Public Overridable Function RipristinaVall(ByVal nRow As Integer, ByVal strFilter As String) As Boolean

        Try
            dsSharedVall.Tables("VALLOTTI").Select(strFilter)(nRow).RejectChanges()

            Return True

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try
    End Function

    ''' <summary>
    ''' Passes an empty article and lot 0 to DeleteAnalotti and discards the row count, which Salva
    ''' checks on its own path.
    ''' </summary>
    Public Overridable Function DeleteAnalotti() As Boolean
        Dim lRighe As Integer = 0
        Try
            Return oCldAnlo.DeleteAnalotti(strDittaCorrente, "", 0, lRighe)

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try
    End Function

End Class
