' These are the overridable steps of importing orders into the current document, with the header
' row `dttET.Rows(0)` and the body table `dttEC` as the state they share. Most steps branch on the
' document type in `et_tipork`. Some set ByRef flags or fields that the caller passes on to later
' steps. Examples are the inherit-call-data flag, the GAP header flag and `lTmNumIT`. The
' project-management step checks every transfer body row linked to a task against that task's
' rules. It either writes the task's residual quantities and costs into the row or clears the
' link. Each step reports exceptions through `CLN__STD.GestErr` and sends warnings to the user
' interface by raising `ThrowRemoteEvent` with `NTSEventArgs`.
Option Strict Off
Option Explicit On


Imports System.Data.Common
Imports System.Threading
Imports System.Data.SqlClient
Imports Bnmgdocu.CLD__MGDOCU
Imports Bnsbdocu
Imports Bnsbdocu.CLD__SBDOCU
Imports Bnxxmodd
Imports Bnxxsoci
Imports Bnxxsoci.SociUtility
Imports Bnxxflex
Imports Bnxxflex.FlexUtility

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU


    ''' <summary>
    ''' Changes `bEreditaDatiChiamata` only when the `EreditaRiferimentiChiamata` option is on for
    ''' the document type. Otherwise the caller's value is kept. When the option is on, the flag
    ''' stays True only if every selected order row has the same type, year, series and number as
    ''' the first row in sort order.
    ''' </summary>
    Public Overridable Sub ImportaOrdini_ImpostaFlagPerImportazioneDatiChiamata(ByVal dttSelord As DataTable, ByRef bEreditaDatiChiamata As Boolean)
        Try
            If CBool(oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".",
               "EreditaRiferimentiChiamata", "0", CLN__STD.NTSCStr(dttET.Rows(0)("et_tipork")), "0")) Then
                ' For a document of type `T`, only production orders (`H`) are considered; for any
                ' other type every row is taken. The sort by the four key columns makes row 0 the
                ' reference row. With zero or one row the flag stays True.
                Dim rows() As DataRow = dttSelord.Select(IIf(dttET.Rows(0)("et_tipork").ToString() = "T", " tt_tipork = 'H'", "").ToString, "tt_tipork, tt_anno, tt_serie, tt_numero")
                bEreditaDatiChiamata = True
                If rows.Length > 1 Then
                    For k As Integer = 1 To rows.Length - 1
                        ' Type and series are compared without regard to case, and year and number
                        ' are compared as text. Example: rows `H`/1/A/10 and `H`/1/A/11 differ
                        ' only in number, so the flag turns False.
                        If (Not ((rows(k)("tt_tipork").ToString.ToUpper = rows(0)("tt_tipork").ToString.ToUpper AndAlso rows(k)("tt_anno").ToString = rows(0)("tt_anno").ToString) AndAlso rows(k)("tt_serie").ToString.ToUpper = rows(0)("tt_serie").ToString.ToUpper)) OrElse rows(k)("tt_numero").ToString <> rows(0)("tt_numero").ToString Then
                            'Caso in cui gli ordini abbiamo riferimenti di chiamata ma in documenti separati
                            bEreditaDatiChiamata = False
                            ' One mismatching order is enough to decide, so the rest of the rows
                            ' are not checked.
                            Exit For
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Precondition: `dttSelord` has at least one row. With an empty table the `Rows(0)` access
    ''' throws, and the error goes to `GestErr`.
    ''' </summary>
    Public Overridable Sub ImportaOrdini_ImpostazioniPerModuloGAP(ByRef dttSelord As DataTable, ByRef dttConfigCampiPersTestata As DataTable, ByRef dttConfigCampiPersCorpo As DataTable)
        Try
            With dttSelord.Rows(0)
                ' Only the first selected order decides which GAP field mapping is used. The
                ' mapping is read from its type, series, `tt_tipobf` and `tt_conto`, and the two
                ' configuration tables are passed by reference.
                GAP_GetCorrispondenzaCampi_Evasione(CLN__STD.NTSCStr(.Item("tt_tipork")),
                                                    CLN__STD.NTSCStr(.Item("tt_serie")),
                                                    CLN__STD.NTSCInt(.Item("tt_tipobf")),
                                                    CLN__STD.NTSCInt(.Item("tt_conto")),
                                                    dttConfigCampiPersTestata, dttConfigCampiPersCorpo)
            End With
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' The header mapping is applied at most once. After the first call that finds a row in
    ''' `dttTd`, the flag is True and later calls do nothing. For this to work, the caller must keep
    ''' the same flag variable and start it at False.
    ''' </summary>
    Public Overridable Sub ImportaOrdini_ImpostaFlagGapTestataSettata(ByRef bGapTestataSettata As Boolean, ByVal dttTd As DataTable, ByRef dttConfigCampiPersTestata As DataTable)
        Try
            If Not bGapTestataSettata Then
                If Not (dttTd Is Nothing) AndAlso dttTd.Rows.Count > 0 Then
                    ' The GAP field mapping is applied from the first order header row (`dttTd`)
                    ' onto the document header row, using the header configuration table.
                    GAP_SetCorrispondenzaCampi_Evasione(True, dttET.Rows(0), dttTd.Rows(0), dttConfigCampiPersTestata)
                    bGapTestataSettata = True
                End If
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only when `bTMclav` is set and the document type is `T`. It asks the user for a
    ''' transfer commitment number and stores the answer in the `lTmNumIT` field.
    ''' </summary>
    Public Overridable Sub ImportaOrdini_AvvisoInserimentoNumeroImpegnoDiTrasferimento(ByVal lNumord As Integer, ByVal dtrOrd As DataRow)
        Dim oGest As NTSEventArgs = Nothing
        Try
            ' The prompt is shown only when the order number differs from `lNumord` and
            ' `bTerzista` is set. When the number matches `lNumord`, no new number is asked for.
            If bTMclav AndAlso dttET.Rows(0)("et_tipork").ToString() = "T" Then
                'richiesta di inserimento del num ord di un impegno di trasferimento con commessa; va richiesto? (a meno che non abbiano compilato il numord della commessa che è opzionale)
                If lNumord <> CLN__STD.NTSCInt(dtrOrd("tt_numero")) AndAlso bTerzista Then
                    ' The prompt is repeated until the converted answer is greater than zero, so
                    ' the user can't go on without a positive number.
                    Do
                        oGest = New NTSEventArgs("INPUTBOX", oApp.Tr(Me, 128705501011562500, "Inserire il numero dell'Impegno di Trasferimento. (Ordine di produzione n°: |" & dtrOrd("tt_numero").ToString & " " & dtrOrd("tt_serie").ToString & "|)"))
                        ThrowRemoteEvent(oGest)
                        lTmNumIT = CLN__STD.NTSCInt(oGest.RetValue)
                    Loop While Not (IsNumeric(lTmNumIT) And lTmNumIT > 0)
                End If
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        Finally
            oGest = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' When `bSegnalaEvasioneOrdBloccati` is on, the warning is shown once per order. It appears
    ''' only when the row's full key differs from the key passed in, which holds the order seen
    ''' before. Blocked orders are still processed; this only warns.
    ''' </summary>
    Public Overridable Sub ImportaOrdini_SegnalaEvasioneOrdBloccati(ByVal strTipord As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer, ByVal dtrOrd As DataRow, ByVal dttTd As DataTable)
        Try
            If bSegnalaEvasioneOrdBloccati Then
                With dtrOrd
                    ' The key fields are compared exactly here, with case mattering for type and
                    ' series, unlike the comparison used for call data.
                    If strTipord <> CLN__STD.NTSCStr(.Item("tt_tipork")) OrElse nAnno <> CLN__STD.NTSCInt(.Item("tt_anno")) OrElse strSerie <> CLN__STD.NTSCStr(.Item("tt_serie")) OrElse lNumord <> CLN__STD.NTSCInt(.Item("tt_numero")) Then
                        ' The value `N` in `td_blocco` means no block. Any other value is turned
                        ' into text by `DescrBlocco` and shown in the warning.
                        If CLN__STD.NTSCStr(dttTd.Rows(0)("td_blocco")) <> "N" Then
                            ' A series of a single space is left out of the message. Any other
                            ' series is added after a slash, for example `15/B`.
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128705506979843750, "Attenzione! Ordine N°|" & CLN__STD.NTSCInt(.Item("tt_numero")) _
                                                                  & IIf(CLN__STD.NTSCStr(.Item("tt_serie")) = " ", "", "/" & CLN__STD.NTSCStr(.Item("tt_serie"))).ToString & "| con blocco |" _
                                                                  & DescrBlocco(CLN__STD.NTSCStr(dttTd.Rows(0)("td_blocco"))) & "| indicato in testata. Si procede alla sua evasione.")))
                        End If
                    End If
                End With
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Turns an order type code into its description. A code that is not listed leaves `strTipodoc`
    ''' as the caller passed it.
    ''' </summary>
    Public Overridable Sub ImportaOrdini_DecodificaTipoOrdine(ByVal strTipord As String, ByRef strTipodoc As String)
        Try
            Select Case strTipord
                Case "#"         'impegno di commessa
                    strTipodoc = "IMPEGNO DI COMMESSA"
                Case "R"         'impegno cliente
                    strTipodoc = "IMPEGNO CLIENTE"
                Case "O"           'ordine fornitore
                    strTipodoc = "ORDINE FORNITORE"
                Case "Q"          'preventivo
                    strTipodoc = "PREVENTIVO"
                Case "H"        'ordine di produzione
                    strTipodoc = "ORDINE DI PRODUZIONE"
                Case "Y"          'impegno di produzione
                    strTipodoc = "IMPEGNO DI PRODUZIONE"
                Case "X"      'impegno di trasferimento
                    strTipodoc = "IMPEGNO DI TRASFERIMENTO"
            End Select
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False only when an exception occurs. Returns True when every row was handled,
    ''' including rows whose task link was dropped, and for documents whose type is not `T`.
    ''' </summary>
    Public Overridable Function ImportaOrdini_SistemaProjectManagement(ByRef nRigaStart As Integer, ByRef lRigaIniz As Integer) As Boolean
        Dim rowsEc() As DataRow = Nothing
        Dim k As Integer = 0
        Dim dttRilProd As New DataTable 'Inizializzato per evitare che, in caso non sia possibile caricarlo, si blocchi l'evasione
        Dim strTestiV As String = ""
        Dim strpmgruptask As String = ""
        Dim strMess As String = ""
        Dim strDarave As String = ""
        Dim strSalcon As String = ""
        Dim strGestcost As String = ""
        Dim G_dFQtarim As Decimal = 0
        Dim G_dFCostorim As Decimal = 0
        Dim G_dFQtares As Decimal = 0
        Dim G_dFCostores As Decimal = 0
        Dim strPrevgrup As String = ""
        Dim G_dFQtadisda As Decimal = 0
        Dim G_dFQtadis As Decimal = 0 'Qta da disgregare
        Dim G_dFValdis As Decimal = 0 'Valore da disgregare

        Try
            If dttET.Rows(0)("et_tipork").ToString() = "T" Then

                ' Every body row after `nRigaStart` is revalued in row order before the task
                ' checks. The checks below then read the values these calls set.
                For Each rowEc As DataRow In dttEC.Select("ec_riga > " & nRigaStart, "ec_riga") 'Chiamata anche per note di corpo: agganciamento progetto mancante
                    ValorizzaProduzione(rowEc)
                    SettaValoriRiga(rowEc)
                Next

                ' `lRigaIniz` may differ from `nRigaStart`. Only rows of type `T` after
                ' `lRigaIniz` go through the task checks.
                rowsEc = dttEC.Select("ec_tipork = 'T' AND ec_riga > " & lRigaIniz.ToString(), "ec_riga") 'Seleziona le righe da riportare in testata o da inserire nei rischi K o O
                For k = 0 To rowsEc.Length - 1
                    With rowsEc(k)
                        If CLN__STD.NTSCInt(.Item("ec_pmtaskid")) <> 0 Then
                            ' Maps the row's `xxo_testci` code to a debit/credit sign: `A` or `B`
                            ' gives `A`, and `D` or `E` gives `D`. Any other code leaves
                            ' `strFDarave` as it was.
                            Select Case CLN__STD.NTSCStr(.Item("xxo_testci"))
                                Case " " 'serve per le colonne simulate
                                    strFDarave = " "
                                Case "A", "B"
                                    strFDarave = "A"
                                Case "D", "E"
                                    strFDarave = "D"
                            End Select
                            ' The per-task working fields are reset before each row, so values
                            ' from the previous row's task never carry over into this one.
                            dFQtarim = 0
                            dFCostorim = 0
                            dFQtares = 0
                            dFCostores = 0
                            dFQtadisda = 0
                            dFValdisda = 0
                            dFQtadis = 0
                            dFValdis = 0
                            strFSalcon = "C"
                            strTestiV = ""
                            strFPrevgrup = "N"
                            strFGestcost = "1"
                            ' Reads the task's sign, progress type, cost handling and group flags.
                            ' The task description is put into `strOut`, which is later copied
                            ' into `strTestiV`.
                            If Not oCldBoll.LegTaskGr(strDittaCorrente, CLN__STD.NTSCStr(.Item("ec_commeca")), CLN__STD.NTSCStr(.Item("ec_pmtaskid")), "TASKS", 0, False, strOut,
                                        strDarave,
                                        strSalcon,
                                        strGestcost,
                                        strPrevgrup, strpmgruptask, Nothing) Then GoTo errore
                            ' A task sign of `R` or `S` counts as `A` when compared with the sign
                            ' taken from the row's code.
                            If strDarave = "R" OrElse strDarave = "S" Then strDaravedef = "A" Else strDaravedef = strDarave
                            If strDaravedef <> strFDarave Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129442470840996094, "Task |" & CLN__STD.NTSCStr(.Item("ec_pmtaskid")) & "| ha un segno Dare/avere di C.A. non compatibile con quello della causale! Non ammesso.")))
                                GoTo errore
                            End If
                            If strPrevgrup = "S" Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129442470824667969, "Task |" & CLN__STD.NTSCStr(.Item("ec_pmtaskid")) & "| di preventivazione di gruppo non compatibile con il tipo di registrazioni correnti")))
                                GoTo errore
                            End If
                            If strpmgruptask = "S" Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129442470810029297, "Task |" & CLN__STD.NTSCStr(.Item("ec_pmtaskid")) & "| di gruppo non compatibile con il tipo di registrazioni correnti")))
                                GoTo errore
                            End If

                            strTestiV = strOut
                            'variare le regole in maniera condivisa con servizi app ERP
                            If Not oCldBoll.Caricattproesebappo(strDittaCorrente, lIIttproesebappo,
                                        CLN__STD.NTSCInt(.Item("ec_commeca")), CLN__STD.NTSCInt(.Item("ec_pmtaskid")), Nothing) Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129442473191601562, "Problemi a caricare i record di proeseb su ttproesebappo  ! ")))
                                GoTo errore
                            End If
                            lEseddaes = 0
                            ' Loads the task's full state into the `TTPROESEC` working table. It
                            ' returns the residual quantity and value left to break down in
                            ' `G_dFQtadis` and `G_dFValdis`, and the release status in `strMess`.
                            If Not oCldBoll.LegTasksCompleteDao(strDittaCorrente, "TTPROESEC", lIIttproesebappo, lIItttasks, CLN__STD.NTSCInt(.Item("ec_commeca")), CLN__STD.NTSCInt(.Item("ec_pmtaskid")), _
                                lEseddaes, CLN__STD.IntSetDate("31/12/2099"), bPMControllaBaseCostMG, strTestiV, strDarave, strSalcon, strGestcost, G_dFQtadis, G_dFQtadisda, G_dFValdis, G_dFQtarim, G_dFCostorim, G_dFQtares, G_dFCostores, strPrevgrup, False, strMess) Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129442470787470703, "Task |" & CLN__STD.NTSCStr(.Item("ec_pmtaskid")) & "| è stato rilevato  un problema in LegTaskCompleteDao ! ")))
                                GoTo errore
                            End If
                            ' The `And` parts bind tighter than the `Or` parts. The progress type
                            ' is accepted if it is 1, 3 or 5, or 7 with document type `B` or `W`,
                            ' or 8 with document type `A`, `B` or `C`. Otherwise it is accepted
                            ' only if `IdTaskOk` confirms it for the row's causal.
                            If Not (strSalcon = "1" Or strSalcon = "3" Or strSalcon = "5" Or strSalcon = "7" And (dttET.Rows(0)("et_tipork").ToString() = "B" Or dttET.Rows(0)("et_tipork").ToString() = "W") Or strSalcon = "8" And (dttET.Rows(0)("et_tipork").ToString() = "A" Or dttET.Rows(0)("et_tipork").ToString() = "B" Or dttET.Rows(0)("et_tipork").ToString() = "C") Or oCldBoll.IdTaskOk(strDittaCorrente, strSalcon, CLN__STD.NTSCInt(.Item("ec_commeca")), CLN__STD.NTSCInt(.Item("ec_pmtaskid")), CLN__STD.NTSCInt(.Item("ec_causale")))) Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129442470763310547, "Task |" & CLN__STD.NTSCStr(.Item("ec_pmtaskid")) & "| non compatibile con il tipo di registrazioni correnti")))
                                GoTo errore
                            End If
                            If Not (strGestcost = "2" Or strGestcost = "3") Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129442470748750000, "Task |" & CLN__STD.NTSCStr(.Item("ec_pmtaskid")) & "| con tipo gest. costi non compatibile con il tipo di registrazioni correnti")))
                                GoTo errore
                            End If
                            ' A task whose residual value and residual quantity are both zero has
                            ' nothing left to consume, so it is rejected.
                            If (G_dFValdis = 0) And (G_dFQtadis = 0) Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129442470733154297, "Task |" & CLN__STD.NTSCStr(.Item("ec_pmtaskid")) & "| già completato (costo residuo = 0), non evadibile")))
                                GoTo errore
                            End If
                            If bPMSoloTaskRilasciatiMG Then
                                ' When only released tasks may be used, `LegTasksCompleteDao` must
                                ' have returned `S` in `strMess`.
                                If strMess <> "S" Then
                                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129442470717714844, "Task |" & CLN__STD.NTSCStr(.Item("ec_pmtaskid")) & "| non ancora rilasciato , non evadibile")))
                                    GoTo errore
                                End If
                            End If
                            strFPrevgrup = strPrevgrup
                            strFGestcost = strGestcost
                            ' The residual cost and quantity taken from the task become the
                            ' amounts that this row will remove from it.
                            dFCostores = G_dFValdis 'Costo che sarà tolto al Task
                            dFQtares = G_dFQtadis
                            ' Works out the progress fields from the row's quantity and value.
                            ' `CheckCongruenzaDati` then checks the result before anything is
                            ' written to the row.
                            SistemaPMSalconDaQta_VarF(CLN__STD.NTSCDec(.Item("ec_quant")), CLN__STD.NTSCDec(.Item("ec_valore")))
                            If CheckCongruenzaDati(CLN__STD.NTSCInt(.Item("ec_commeca")), CLN__STD.NTSCInt(.Item("ec_pmtaskid")), CLN__STD.NTSCDec(.Item("ec_valore"))) Then
                                .Item("ec_pmsalcon") = strFSalcon
                                .Item("ec_pmQTADIS") = dFQtadis
                                .Item("ec_pmVALDIS") = dFValdis
                                .Item("xxo_pmqtadisda") = dFQtadisda
                                .Item("xxo_pmvaldisda") = dFValdisda
                                .Item("xxo_pmqtares") = dFQtares
                                .Item("xxo_pmvalres") = dFCostores
                                .Item("xxo_pmqtarim") = dFQtarim
                                .Item("xxo_pmvalrim") = dFCostorim
                                .Item("xxo_pmtaskid") = strTestiV
                                .Item("xxo_darave") = strFDarave
                                .Item("xxo_prevgrup") = strFPrevgrup
                                .Item("xxo_gestcost") = strFGestcost
                                ' Commits the written task fields on the row, so its RowState goes
                                ' back to Unchanged.
                                .AcceptChanges()
                            Else
                                GoTo errore 'Flag già assegnati non congruenti
                            End If
                        End If
                        ' A row that passed, or that had no task, skips the error block.
                        GoTo prosegui
errore:
                        ' Every failed check lands here. The user is warned and the row's task is
                        ' set to 0, so the update step below skips this row.
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129442475428134766, "A causa dei problemi riscontrati, nella riga |" & CLN__STD.NTSCStr(.Item("ec_riga")) & "| del documento corrente, si perderà il riferimento al Task.")))
                        .Item("ec_pmtaskid") = 0
                        .AcceptChanges()
prosegui:
                    End With

                    With rowsEc(k)
                        ' Only rows that still have a task after the checks are posted to the
                        ' project-management archive, and only when `bModPM` is on.
                        If bModPM And CLN__STD.NTSCInt(.Item("ec_pmtaskid")) <> 0 Then
                            If Not oCldBoll.AggProesebDaMovmagDao(strDittaCorrente, 0, "MMTRANS", 0, "TTPROESEC", lIIttproesebappo, dttET.Rows(0)("et_tipork").ToString,
                                                                        CLN__STD.NTSCInt(dttET.Rows(0)("et_anno")), dttET.Rows(0)("et_serie").ToString,
                                                                        CLN__STD.NTSCInt(dttET.Rows(0)("et_numdoc")), CLN__STD.NTSCInt(.Item("ec_riga")),
                                                                        CLN__STD.NTSCDate(dttET.Rows(0)("et_datdoc")).ToShortDateString, Nothing, dttEC) Then
                                ' A failed archive update only shows a warning. The task link on
                                ' the row is kept, and processing goes on with the next row.
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129442475836923828, "Attenzione: non è stato possibile aggiornare la commessa (proeseb) sugli archivi !")))
                            End If
                            If Not AggResAltriRkCorpo(0, 0, dttEC, rowsEc(k), dQtadispass, dValdispass) Then
                            End If
                            .AcceptChanges()
                        End If
                    End With
                Next
            End If
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
            Return False
        End Try
    End Function

    Public Overridable Sub ImportaOrdini_ImpostaFlagKitDaordini()
        Try
            ' Runs once per document built from kit orders. It updates the kit references for the
            ' document type and then clears `bKitDaOrdini`, so later calls do nothing.
            If bKitDaOrdini Then 'stiamo creando un documento i cui ordini vengano da un kit | DEB78587 
                AggRifKit(dttET.Rows(0)("et_tipork").ToString)
                bKitDaOrdini = False
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' A hook that returns True and does nothing by default. If an override throws, `GestErr` is
    ''' called and the function returns the Boolean default, False.
    ''' </summary>
    Public Overridable Function ImportaOrdini_ImportaPrimaTestata_Pers(ByVal dtrTd As DataRow) As Boolean
        Try
            'vuota, metodo da customizzare
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' A hook for checking each later order header. `strMess` is passed by reference and can be
    ''' filled in by an override. By default it returns True, and False after an exception.
    ''' </summary>
    Public Overridable Function ImportaOrdini_ControllaTestateSuccessive_Pers(ByVal dtrTd As DataRow, ByRef strMess As String) As Boolean
        Try
            'vuota, metodo da customizzare
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

End Class
