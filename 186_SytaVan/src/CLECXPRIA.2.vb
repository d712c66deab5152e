' Loads the PRIANA2 analytic journal lines into a dataset and prepares it for editing. It folds
' each rigarg 2 row into its rigarg 1 partner with the same pa2_progr, keeping the partner's
' values in added xx2_/xxa_ columns, and derives xx_datini/xx_datfin for display. Only after that
' are the ColumnChanging/ColumnChanged handlers attached to dsShared. BeforeColUpdate numbers a
' new row through OnAddNewRow on its first edit, checks that a causale is set, and then calls a
' BeforeColUpdate_<column> method found by reflection. Apri must run first, because it sets
' strDittaCorrente, dsShared and the handlers that the other methods rely on.
Imports SytaVan.CLN__STD
Imports System.Data.Common
Imports System.Reflection
Imports SytaVan.CLN__STD.CambioVB

Partial Public Class CLECXPRIA
    Inherits CLE__BASN

    '-------------------------------------------------------------------------------------------------------
    '-------------------------------------------------------------------------------------------------------


    'per Richiesta operazione 98
    '-------------------------------------------------------------------------------------------------------

    '-------------------------------------------------------------------------------------------------------

    Public Overridable Function Apri(ByVal strDitta As String, ByVal strWhere As String, ByRef ds As DataSet) As Boolean
        Dim bReturn As Boolean = False
        Dim dttRigPri As New DataTable
        Dim dtrrigwbs As DataRow()
        dtrrigwbs = Nothing
        Dim i As Integer = 0
        Dim Nomecolonna As String = ""
        Try
            strDittaCorrente = strDitta
            ' When the caller is "PRIN", no ResetVars and no new read take place, so the ds passed
            ' in must already hold a PRIANA2 table.
            If strChiamante = "PRIN" Then
            Else
                ResetVars()
                ' A failed read returns False before any table work; the Finally block still
                ' clears dttRigPri.
                bReturn = oCldPria.GetData(strDittaCorrente, strWhere, ds, bModPM, lIITtproesebappo, lIItttasks)
                If Not bReturn Then
                    Return False
                End If
            End If

            ' Database defaults are applied before the xx_rich* flags are rewritten, so those
            ' flags are converted from their default values as well.
            oCldPria.SetTableDefaultValueFromDB("PRIANA2", ds)
            For Each dtr As DataRow In ds.Tables("PRIANA2").Rows
                ' Each of the seven xx_rich* flags is read as a string and rewritten through
                ' ConvertiRichiesto.
                dtr("xx_richcena") = ConvertiRichiesto(NTSCStr(dtr("xx_richcena")))
                dtr("xx_richcomm") = ConvertiRichiesto(NTSCStr(dtr("xx_richcomm")))
                dtr("xx_richcfam") = ConvertiRichiesto(NTSCStr(dtr("xx_richcfam")))
                dtr("xx_richdivi") = ConvertiRichiesto(NTSCStr(dtr("xx_richdivi")))
                dtr("xx_richstab") = ConvertiRichiesto(NTSCStr(dtr("xx_richstab")))
                dtr("xx_richarti") = ConvertiRichiesto(NTSCStr(dtr("xx_richarti")))
                dtr("xx_richcli") = ConvertiRichiesto(NTSCStr(dtr("xx_richcli")))
            Next


            'CREAZIONE COLONNE PER LEGGERE IL PRECEDENTE del tipo xx2_NomeCampo
            'anche se sulla pria2 ci sono solo le righe arg=1 lavora anche sulle arg=2
            'perchè è legata alla pria.
            dttRigPri = ds.Tables("PRIANA2").Clone
            ' ts and codditt are removed from the clone so that no mirror columns are created for
            ' them.
            dttRigPri.Columns.Remove("ts")
            dttRigPri.Columns.Remove("codditt")
            ' The loop covers only the columns of the clone, not the ones added inside it. Each
            ' pa2_ column gets an xx2_ twin and each xx_ column an xxa_ twin, with the same type
            ' and default; for example, pa2_datini gives xx2_datini and xx_richcena gives
            ' xxa_richcena.
            For i = 0 To dttRigPri.Columns.Count - 1
                If dttRigPri.Columns(i).ColumnName.Substring(0, 4) = "pa2_" Then
                    Nomecolonna = "xx2_" & dttRigPri.Columns(i).ColumnName.Substring(4)
                ElseIf dttRigPri.Columns(i).ColumnName.Substring(0, 3) = "xx_" Then
                    Nomecolonna = "xxa_" & dttRigPri.Columns(i).ColumnName.Substring(3)
                End If
                ds.Tables("PRIANA2").Columns.Add(Nomecolonna, dttRigPri.Columns(i).DataType)
                ds.Tables("PRIANA2").Columns(Nomecolonna).DefaultValue = dttRigPri.Columns(i).DefaultValue
            Next
            'ora riempio le colonne per leggere il precedente, come xx2_NomeCampo, xxa_NomeCampo
            For Each dtr As DataRow In ds.Tables("PRIANA2").Select("pa2_rigarg = 1")
                dtrrigwbs = ds.Tables("PRIANA2").Select("pa2_progr = " & NTSCInt(dtr("pa2_progr")).ToString & " AND pa2_rigarg = 2")
                ' The loop also walks the new xx2_/xxa_ columns, but neither "xx2_" nor "xxa"
                ' matches the pa2_ or xx_ prefix tests, so only the original columns are copied.
                For i = 0 To ds.Tables("PRIANA2").Columns.Count - 1
                    With ds.Tables("PRIANA2").Columns(i)
                        If Not (.ColumnName = "ts" Or .ColumnName = "codditt") Then
                            If .ColumnName.Substring(0, 4) = "pa2_" Then
                                dtr("xx2_" & .ColumnName.Substring(4)) = dtrrigwbs(0)(.ColumnName)
                            ElseIf .ColumnName.Substring(0, 3) = "xx_" Then
                                dtr("xxa_" & .ColumnName.Substring(3)) = dtrrigwbs(0)(.ColumnName)
                            End If
                        End If
                    End With
                Next
                ' The partner is only marked Deleted here; the AcceptChanges below removes it,
                ' leaving one row per pa2_progr.
                dtrrigwbs(0).Delete()
            Next
            ' Accepting here keeps the fold-in from showing as pending edits.
            ds.Tables("PRIANA2").AcceptChanges()
            ds.Tables("PRIANA2").Columns.Add("xx_datini", GetType(System.DateTime))
            ds.Tables("PRIANA2").Columns.Add("xx_datfin", GetType(System.DateTime))
            For Each dtr As DataRow In ds.Tables("PRIANA2").Rows
                ' Each date falls back in turn: the row's own date if it differs from pa2_datreg,
                ' then the partner's xx2_ date if that differs, and otherwise pa2_datreg. For
                ' example, with datreg 10/03, pa2_datini 10/03 and xx2_datini 01/03, xx_datini
                ' becomes 01/03.
                If NTSCDate(dtr("pa2_datini")) <> NTSCDate(dtr("pa2_datreg")) Then
                    dtr("xx_datini") = NTSCDate(dtr("pa2_datini"))
                ElseIf NTSCDate(dtr("xx2_datini")) <> NTSCDate(dtr("pa2_datreg")) Then
                    dtr("xx_datini") = NTSCDate(dtr("xx2_datini"))
                Else
                    dtr("xx_datini") = NTSCDate(dtr("pa2_datreg"))
                End If
                If NTSCDate(dtr("pa2_datfin")) <> NTSCDate(dtr("pa2_datreg")) Then
                    dtr("xx_datfin") = NTSCDate(dtr("pa2_datfin"))
                ElseIf NTSCDate(dtr("xx2_datfin")) <> NTSCDate(dtr("pa2_datreg")) Then
                    dtr("xx_datfin") = NTSCDate(dtr("xx2_datfin"))
                Else
                    dtr("xx_datfin") = NTSCDate(dtr("pa2_datreg"))
                End If
            Next
            ds.Tables("PRIANA2").AcceptChanges()
            ' This must follow the column creation, because it sets defaults on the xxa_ columns
            ' added above.
            SetDefaultValue(ds)
            ' The handlers are attached only now, so none of the loading edits above pass through
            ' BeforeColUpdate or AfterColUpdate.
            dsShared = ds

            AddHandler dsShared.Tables("PRIANA2").ColumnChanging, AddressOf BeforeColUpdate
            AddHandler dsShared.Tables("PRIANA2").ColumnChanged, AddressOf AfterColUpdate
            dsShared.Tables("PRIANA2").AcceptChanges()

            ' RecordIsChanged reports this flag, so a freshly opened dataset reads as unchanged.
            bHasChanges = False

            strActLog = ocldBase.GetSettingBus("BSCXPRIA", "OPZIONI", ".", "ScriviActlog", "0", " ", " ")
            ' A blank setting falls back to the application-wide ScriviActlogD switch, which turns
            ' logging on as "-1".
            If strActLog = " " Then
                If oApp.ScriviActlogD Then
                    strActLog = "-1"
                End If
            End If
            strActLogProg = "BSCXPRIA"
            strActLogNomOggLog = "PRIANA2"
            strActLogDesLog = oApp.Tr(Me, 129218581989228516, "Prima nota CA duplice contabile")

            'MOD PM
            'se true, il costo in cash out è valorizzato con il costo standard del task (se anche il prezzo del prodotto è gestito a zero ne PM parametri magazzino)
            bPMControllaBaseCost = Val(oCldPria.GetSettingBus("OPZIONI", ".", ".", "PMControllaBaseCostCA", "0", " ", "0")) <> 0

            '(TG100180X): In CASH OUT se è impostato PMSoloTaskRilasciatiCA = 1 (Uguale a SI) non è più possibile registrare consuntivi per stati diversi da F.
            'Il “databinding” di Provenienza scheda F diventa TaskId e la griglia non propone i task già chiusi (x08)
            'Se la setting è stata abilitata a documenti esistenti, e vengono registrate nuove proposte su chiusure delle fasi / task
            'la logica PM non aggiorna lo stato e non ricalcola la percentuale di PFFactProvider (Rapporto con percentuale o storno ad AGC)
            bPMSoloTaskRilasciatiCA = Val(oCldPria.GetSettingBus("OPZIONI", ".", ".", "PMSoloTaskRilasciatiCA", "0", " ", "0")) <> 0

            Apri = True
        Catch Err As Exception
            ' GestErrorCallThrow decides whether the error is rethrown or raised as a remote
            ' event; in the second case Apri returns its default value, False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
            End If
        Finally
            ' This runs on every exit path, including the early Return False.
            dttRigPri.Clear()
        End Try
    End Function
    ''' <summary>
    ''' Gives the PM columns of both the xx_ and the xxa_ sets the values zero, "1" and "N" as
    ''' defaults, so that rows added later start from the same values OnAddNewRow writes. Both sets
    ''' of columns must already exist.
    ''' </summary>
    Public Overridable Sub SetDefaultValue(ByRef ds As DataSet)
        'sulla pria2 ci sono solo le righe arg=1 ma sulla vista anche le arg=2 
        'quindi setto i campi di modifica
        Try
            ds.Tables("PRIANA2").Columns("xx_pmqtares").DefaultValue = 0
            ds.Tables("PRIANA2").Columns("xx_pmqtarim").DefaultValue = 0
            ds.Tables("PRIANA2").Columns("xx_pmvalres").DefaultValue = 0
            ds.Tables("PRIANA2").Columns("xx_pmvalrim").DefaultValue = 0
            ds.Tables("PRIANA2").Columns("xx_pmqtadisda").DefaultValue = 0
            ds.Tables("PRIANA2").Columns("xx_pmvaldisda").DefaultValue = 0
            ds.Tables("PRIANA2").Columns("xx_pmtemprim").DefaultValue = 0
            ds.Tables("PRIANA2").Columns("xx_gestcost").DefaultValue = "1"
            ds.Tables("PRIANA2").Columns("xx_prevgrup").DefaultValue = "N"
            ds.Tables("PRIANA2").Columns("xxa_pmqtares").DefaultValue = 0
            ds.Tables("PRIANA2").Columns("xxa_pmqtarim").DefaultValue = 0
            ds.Tables("PRIANA2").Columns("xxa_pmvalres").DefaultValue = 0
            ds.Tables("PRIANA2").Columns("xxa_pmvalrim").DefaultValue = 0
            ds.Tables("PRIANA2").Columns("xxa_pmqtadisda").DefaultValue = 0
            ds.Tables("PRIANA2").Columns("xxa_pmvaldisda").DefaultValue = 0
            ds.Tables("PRIANA2").Columns("xxa_pmtemprim").DefaultValue = 0
            ds.Tables("PRIANA2").Columns("xxa_gestcost").DefaultValue = "1"
            ds.Tables("PRIANA2").Columns("xxa_prevgrup").DefaultValue = "N"
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , Me.oApp.InfoError)))
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Exposes bHasChanges, which Apri resets to False.
    ''' </summary>
    Public ReadOnly Property RecordIsChanged() As Boolean
        Get
            RecordIsChanged = bHasChanges
        End Get
    End Property

    ''' <summary>
    ''' Called from BeforeColUpdate when an edited row still has pa2_progr 0. Each assignment below
    ''' fires ColumnChanging again and re-enters BeforeColUpdate. Because pa2_progr is set first,
    ''' those nested calls see a nonzero number and do not recurse. bInOnAddNewRow makes them skip
    ''' the causale check.
    ''' </summary>
    Public Overridable Sub OnAddNewRow(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim nProgrSecondario As Integer = 0
        Dim nImportoAnaliticoSpeseDivise As Decimal = 0
        Dim nImpValAnaliticoSpeseDivise As Decimal = 0

        Dim Dtrrigexc As DataRow

        'LegNuma , AggNuma
        Dim strErrore As String = ""

        Try
            bInOnAddNewRow = True
            'questo metodo viene chiamato su un inserimento di una nuova
            'riga sulla griglia.
            'ad esempio in version precedenti lanciavo la NuovoProgr per la pria
            'e la pria2
            'questo per la pria2 non va fatto perchè il progre va 
            'messo in base all'eventuale estensione per comm, cfam, divi, stab e arti
            'quindi va messo solo in BeforeColImport_pa2_progr
            nProgrSecondario = oCldPria.LegNuma(strDittaCorrente, "PX", " ", 0, True)
            nProgrSecondario = oCldPria.AggNuma(strDittaCorrente, "PX", " ", 0, nProgrSecondario, True, True, strErrore)
            If strErrore <> "" Then
                ThrowRemoteEvent(New NTSEventArgs("", strErrore))
            End If
            e.Row("pa2_progr") = nProgrSecondario
            e.Row("codditt") = strDittaCorrente
            e.Row("pa2_origine") = "A"
            ' The row is stored as rigarg 1, while its mirror columns describe the rigarg 2
            ' partner.
            e.Row("pa2_rigarg") = 1
            e.Row("xx2_rigarg") = 2
            e.Row("pa2_datreg") = strDatregNewRow
            e.Row("pa2_codcaca") = nCodcacaNewRow
            'non viene valorizzato di default
            e.Row("pa2_numreg") = 0

            If strChiamante = "PRIN" Or strChiamante = "STPN" Then
                e.Row("pa2_origine") = "C"
                e.Row("pa2_numreg") = lNumregCG
                e.Row("pa2_codvalu") = nValutaCG
                e.Row("pa2_cambio") = dCambioCG
                e.Row("xx_datini") = strDatiniCG
                e.Row("xx_datfin") = strDatfinCG
                ' An empty strDatdocCG is stored as DBNull rather than an empty string.
                e.Row("pa2_datdoc") = IIf(strDatdocCG = "", DBNull.Value, strDatdocCG)
                e.Row("pa2_numdoc") = lNumdocCG
                e.Row("pa2_alfdoc") = strAlfdocCG
                ' When dImportoCG is zero, the amount columns are left untouched.
                If dImportoCG <> 0 Then
                    'l'importo netto di richiesta operazione lo assegno
                    'una volta di fronte a cdr eventuale indicato nella causale
                    'e l'altra di fronte al cdr eventuale messo sul rigo aziendale.
                    'tolgo gli importi già impegnati:
                    'ottengo cdr analitico Importo Netto di richiesta operazione che aun non è usato
                    'es. ho fatto 3 prom a 200 euro ciascuno. 2 alla commessa, 1 al cdr.
                    'al secondo inserimento: 1000 - 200 = 800
                    'al terzo: 1000 - 400 = 600
                    For Each Dtrrigexc In dsShared.Tables("PRIANA2").Select()
                        nImportoAnaliticoSpeseDivise += NTSCDec(Dtrrigexc("pa2_importoda"))
                        nImpValAnaliticoSpeseDivise += NTSCDec(Dtrrigexc("pa2_impvalda"))
                    Next
                    e.Row("pa2_impvalda") = dImpvalCG - nImpValAnaliticoSpeseDivise
                    e.Row("xx2_impvalda") = dImpvalCG - nImpValAnaliticoSpeseDivise
                    e.Row("pa2_importoda") = dImportoCG - nImportoAnaliticoSpeseDivise
                    e.Row("xx2_importoda") = dImportoCG - nImportoAnaliticoSpeseDivise
                End If
            End If

            ' The PM fields on both sides start at zero, with pmsalcon "C", gestcost "1" and
            ' prevgrup "N", matching SetDefaultValue.
            e.Row("pa2_idwbs") = 0
            'Modifiche PM
            e.Row("xx_pmqtadisda") = 0
            e.Row("pa2_pmqtadis") = 0
            e.Row("pa2_pmvaldis") = 0
            e.Row("xx_pmvaldisda") = 0
            e.Row("pa2_pmsalcon") = "C"
            e.Row("xx_pmqtares") = 0
            e.Row("xx_pmqtarim") = 0
            e.Row("xx_pmvalres") = 0
            e.Row("xx_pmvalrim") = 0
            e.Row("xx_prevgrup") = "N"
            e.Row("xx_gestcost") = "1"
            e.Row("xx_pmtemprim") = 0

            'non modificabili quindi non ci sono in template di pria3
            e.Row("xx2_idwbs") = 0
            'Modifiche PM
            e.Row("xxa_pmqtadisda") = 0
            e.Row("xx2_pmqtadis") = 0
            e.Row("xx2_pmvaldis") = 0
            e.Row("xxa_pmvaldisda") = 0
            e.Row("xx2_pmsalcon") = "C"
            e.Row("xxa_pmqtares") = 0
            e.Row("xxa_pmqtarim") = 0
            e.Row("xxa_pmvalres") = 0
            e.Row("xxa_pmvalrim") = 0
            e.Row("xxa_prevgrup") = "N"
            e.Row("xxa_gestcost") = "1"
            e.Row("xxa_pmtemprim") = 0

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , Me.oApp.InfoError)))
            End If
        Finally
            ' The flag is cleared even when an error occurs, so later edits are checked for a
            ' causale again.
            bInOnAddNewRow = False
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the TABCACA row for the current causale in dttCaca. It reads the table again only when
    ''' the cache is empty or holds a different tb_codcaca, so repeated calls for the same causale
    ''' cost no query. It returns True on success, and False when an error is raised as a remote
    ''' event.
    ''' </summary>
    Public Overridable Function MemTabcaca(ByRef dtrIn As DataRow) As Boolean
        Try
            If dttCaca.Rows.Count = 0 Then
                oCldPria.ValCodiceDb(NTSCInt(dtrIn("pa2_codcaca")).ToString, strDittaCorrente, "TABCACA", "N", "", dttCaca)
            Else
                If NTSCInt(dtrIn("pa2_codcaca")) <> NTSCInt(dttCaca.Rows(0)("tb_codcaca")) Then
                    oCldPria.ValCodiceDb(NTSCInt(dtrIn("pa2_codcaca")).ToString, strDittaCorrente, "TABCACA", "N", "", dttCaca)
                End If
            End If
            MemTabcaca = True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , Me.oApp.InfoError)))
            End If
        End Try
    End Function


    ''' <summary>
    ''' Runs on every proposed change to PRIANA2 once Apri has attached it, including the changes
    ''' this class makes itself.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim sMsg As String = ""
        Try
            If bNonValidare Then Exit Sub

            ' When the string value does not change, the method records the column name in upper
            ' case followed by ";" in strPrevCelValue and stops without any validation.
            If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                strPrevCelValue = e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            'REGDEV
            If e.Column.ColumnName <> "pa2_progr" Then
                ' The first real edit of an unnumbered row creates its number and defaults before
                ' the edit is checked.
                If NTSCInt(e.Row("pa2_progr")) = 0 Then OnAddNewRow(sender, e)
            End If

            If NTSCInt(e.Row("pa2_codcaca")) = 0 And NTSCInt(e.Row("pa2_progr")) <> 0 And Not bInOnAddNewRow Then
                ' Until a causale is set, only the causale and date columns may change. Any other
                ' edit is undone by proposing the current value again.
                If e.Column.ColumnName <> "pa2_codcaca" And e.Column.ColumnName <> "pa2_datreg" And e.Column.ColumnName <> "xx_codcaca" And e.Column.ColumnName <> "xx_datini" And e.Column.ColumnName <> "xx_datfin" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129219548441562500, "Indicare prima la causale contabile")))
                    e.ProposedValue = e.Row(e.Column)
                    Exit Sub
                End If
            End If

            If CheckCellaShort(e, sMsg) = False Then
                ' The NTSException is caught by the handler below, so it too goes through
                ' GestError.
                Throw New NTSException(oApp.Tr(Me, 128067822802778673, sMsg))
            End If

            ' Handler names must be lowercase after the prefix, because the column name is
            ' lowercased and GetMethod(String) matches case and finds only public methods. For
            ' example, editing pa2_datreg calls BeforeColUpdate_pa2_datreg.
            Dim strNameMethod As String = "BeforeColUpdate_" & e.Column.ColumnName.ToLower

            Dim oMySubMethod As MethodInfo = Me.GetType().GetMethod(strNameMethod)
            If Not oMySubMethod Is Nothing Then
                oMySubMethod.Invoke(Me, New Object() {sender, e})
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , Me.oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Checks the proposed registration date with TestEscomp, telling it whether the row is new
    ''' (Added or Detached). A rejected date becomes DBNull. An accepted one is also copied into
    ''' xx_datini and xx_datfin; those assignments pass through BeforeColUpdate again, and both
    ''' columns are exempt from the causale check. The reflective caller ignores the True result.
    ''' </summary>
    Public Overridable Function BeforeColUpdate_pa2_datreg(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
        Try
            If Not TestEscomp(NTSCDate(e.ProposedValue).ToShortDateString, e.Row.RowState = DataRowState.Added OrElse e.Row.RowState = DataRowState.Detached) Then
                e.ProposedValue = System.DBNull.Value
            Else
                e.Row("xx_datini") = e.ProposedValue
                e.Row("xx_datfin") = e.ProposedValue
            End If
            BeforeColUpdate_pa2_datreg = True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , Me.oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , Me.oApp.InfoError)))
            End If
        End Try
    End Function

End Class
