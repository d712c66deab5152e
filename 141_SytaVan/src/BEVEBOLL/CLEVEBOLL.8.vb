' Handles the document head of this document class: it copies the attachment rows of the shared
' dataset onto a new document key, and it checks and spreads changes to the head's date, account
' and kind. Each BeforeColUpdate handler rejects a change by returning False, often after putting
' the old value back into e.ProposedValue. Messages and questions go out as NTSEventArgs through
' ThrowRemoteEvent, and the answer comes back in RetValue. The handlers share the head row
' dttET.Rows(0), the row table dttEC, the dsShared tables and flags such as bNew, bDocEmesso and
' bModifCastScad. Errors go to GestErr, so the function then returns its default, False.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Imports System.Data.Common
Imports SytaVan.CLN_STR
Imports System.Windows.Forms
Imports SytaVan.CLE__CLDOCUM
Imports SytaVan.CLE__CLDBANCA
Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU


    ''' <summary>
    ''' Turns the loaded ALLOLE rows into inserts for the new document by marking each one Added and
    ''' giving it a fresh number and the new type, year, series and number. The rows are changed in
    ''' place, so the source document's rows in the dataset are taken over rather than copied.
    ''' </summary>
    Public Overridable Function DuplicaDocAllole(ByVal strNewTipoDoc As String, ByVal nNewAnno As Integer, ByVal strNewSerie As String, ByVal lNewNumdoc As Integer) As Boolean
        Dim nNewNumRigo As Integer = 0
        Dim strErrore As String = ""

        Try

            ' SetAdded only works on Unchanged rows, so pending edits are committed first. This
            ' also drops rows marked Deleted, so they are never duplicated.
            dsShared.Tables("ALLOLE").AcceptChanges()

            For Each dtrAlloleD As DataRow In dsShared.Tables("ALLOLE").Rows
                ' The value read from the "OO" counter is passed to AggNuma, whose result becomes
                ' the row number. A non-empty strErrore stops the loop with an exception, and rows
                ' handled before that keep their new values.
                nNewNumRigo = ocldBase.LegNuma(strDittaCorrente, "OO", "", 0, True)
                nNewNumRigo = ocldBase.AggNuma(strDittaCorrente, "OO", "", 0, nNewNumRigo, False, True, strErrore, Nothing)
                If strErrore <> "" Then Throw New NTSException(strErrore)
                dtrAlloleD.SetAdded()
                ' Both progressive columns get the same new number, so each copied row gets its
                ' own pair.
                dtrAlloleD("ao_progress") = nNewNumRigo
                dtrAlloleD("ao_progresl") = nNewNumRigo
                dtrAlloleD("ao_tipodoc") = strNewTipoDoc
                dtrAlloleD("ao_annodoc") = nNewAnno
                dtrAlloleD("ao_seriedoc") = strNewSerie
                dtrAlloleD("ao_numdoc") = lNewNumdoc
                dtrAlloleD("ao_ultagg") = DateTime.Now
                dtrAlloleD("ao_datins") = DateTime.Now
            Next

            ' An empty ALLOLE table returns True without touching the counter.
            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function
    ''' <summary>
    ''' Checks a new document date against the opening-balance or stock-update limits, keeps the VAT
    ''' competence date in line with it, and deals with forced due dates and the certification year.
    ''' The base class check runs first, and its refusal ends the method.
    ''' </summary>
    Public Overrides Function BeforeColUpdate_TESTA_et_datdoc(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim nvea As NTSEventArgs = Nothing

        Try
            If Not MyBase.BeforeColUpdate_TESTA_et_datdoc(sender, e) Then Return False


            ' Kinds "W" and ")" skip every date limit when bConsModifNoteAnteChiusuraMag is set.
            ' Existing documents also skip the limits, because they are tested only when bNew is
            ' set.
            If (dttET.Rows(0)("et_tipork").ToString = "W" OrElse dttET.Rows(0)("et_tipork").ToString = ")") AndAlso bConsModifNoteAnteChiusuraMag Then
                'passo oltre ai controlli di data
            ElseIf bNew Then
                If NTSCStr(e.Row("xx_flmovsalini")) = "S" Then
                    Dim strErr As String = ""
                    ' A failed opening-balance test only rejects when it returns a message; with
                    ' an empty strErr the date is accepted.
                    If Not TestDataDocSaldoIniziale(NTSCDate(e.ProposedValue), strErr) Then
                        If Not String.IsNullOrWhiteSpace(strErr) Then
                            nvea = New NTSEventArgs("", strErr)
                            MyBase.ThrowRemoteEvent(nvea)
                            Return False

                        End If
                    End If
                Else
                    ' The date must be strictly later than dtUlap. With dtUlap 31/12, a date of
                    ' 31/12 is restored to the old value and rejected, while 01/01 of the next
                    ' year passes.
                    If NTSCDate(e.ProposedValue) <= dtUlap Then
                        e.ProposedValue = e.Row("et_datdoc")
                        nvea = New NTSEventArgs("", oApp.Tr(Me, 128661944549843750, "La data del nuovo documento deve essere successiva alla data ultimo aggiornamento progressivi di magazzino."))
                        MyBase.ThrowRemoteEvent(nvea)
                        Return False
                    End If
                End If
            End If

            ' Comparing short date strings ignores the time part, so only a change of calendar day
            ' counts.
            If NTSCDate(e.ProposedValue).ToShortDateString <> NTSCDate(e.Row("et_dtcomiva")).ToShortDateString Then
                ' The 01/01/1900 date marks an unset VAT date, which simply takes the new date.
                If NTSCDate(e.Row("et_dtcomiva")) = NTSCDate(IntSetDate("01/01/1900")) Then
                    e.Row("et_dtcomiva") = e.ProposedValue
                ElseIf dttET.Rows(0)("et_tipork").ToString <> "B" AndAlso dttET.Rows(0)("et_tipork").ToString <> "M" AndAlso dttET.Rows(0)("et_tipork").ToString <> "T" _
                    AndAlso dttET.Rows(0)("et_tipork").ToString <> "W" AndAlso dttET.Rows(0)("et_tipork").ToString <> ")" AndAlso dttET.Rows(0)("et_tipork").ToString <> "Z" Then
                    ' Only kinds outside B, M, T, W, ")" and Z ask the question; those six always
                    ' copy the new date, through the final Else.
                    nvea = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128661946337343750, "Utilizzare la data |" & NTSCDate(e.ProposedValue).ToShortDateString & "| anche come data di competenza IVA?"))
                    ' A silent new document or bDatIvaComeDatdoc answers YES without showing the
                    ' question.
                    If bInNuovoDocSilent Or bDatIvaComeDatdoc Then
                        nvea.RetValue = "YES"
                    Else
                        MyBase.ThrowRemoteEvent(nvea)
                    End If
                    If nvea.RetValue = "YES" Then
                        e.Row("et_dtcomiva") = e.ProposedValue
                    Else
                        ' On NO, the VAT date stays as it is unless it is not a valid date.
                        If Not IsDate(e.Row("et_dtcomiva")) Then
                            e.Row("et_dtcomiva") = e.ProposedValue
                        End If
                    End If
                Else
                    e.Row("et_dtcomiva") = e.ProposedValue
                End If
            End If

            ' bModifCastScad means the due dates were forced, so a new date has to either keep
            ' them or recalculate them from the head's payment code.
            If bModifCastScad Then
                Dim dtbTmovmagVebolResp As New DataTable
                ' If the linked document cannot be read, the date change is rejected.
                If Not oCldBoll.GetFEDaDocRic(strDittaCorrente, dttET.Rows(0), dttETC.Rows(0), dtbTmovmagVebolResp) Then
                    Return False
                End If
                ' Only a document that is not issued, whose first linked record has tm_tipork "-",
                ' gets a choice. On NO, the forced dates and the flag stay, and the date is still
                ' accepted.
                If Not bDocEmesso AndAlso dtbTmovmagVebolResp.Rows.Count <> 0 AndAlso NTSCStr(dtbTmovmagVebolResp.Rows(0)("tm_tipork")) = "-" Then
                    'richiama qui forzatura e avvisa con MSG_NO che non si possono modificare (oppure può modificare ricacolando con codice pagamento forzando) 
                    nvea = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 132943307213268973, "ATTENZIONE: nel documento erano presenti le scadenze rilevate dalla fattura elettronica." & vbCrLf &
                                                                 "Ricalcolare ugualmente le scadenze con il codice pagamento di testata?"))
                    MyBase.ThrowRemoteEvent(nvea)
                    If nvea.RetValue = "YES" Then
                        ' The flag bit is subtracted only when it is set, which clears just that
                        ' bit. For example, with a flag of 4, et_ccambiati 6 becomes 2, while 2
                        ' stays 2.
                        If (NTSCInt(dttET.Rows(0)("et_ccambiati")) And bsVEBOLLmodifCastScad) <> 0 Then
                            dttET.Rows(0)("et_ccambiati") = NTSCInt(dttET.Rows(0)("et_ccambiati")) - bsVEBOLLmodifCastScad
                        End If
                        bModifCastScad = False
                        CalcolaScadenzeStandard(False)
                    End If
                Else 'è DOCUMENTO DA ARCHIVIO (manuale, o elettronico da archivio FE, dove non ha senso forzare perchè buttando via le scadenze di DTR_CAST, non si saprebbe poi più
                    'come ricalcolare le scadenze, se non col codice pagamento in testata, che sarebbe già stato forzato. Meglio avvisare l'utente e proporgli
                    'di ricacolare  usando il codice pagamento). Se volesse comunque cambiarle, gli dico di togliere codice pagamento e ricalcolare; quel giro lì!
                    nvea = New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 129563224214521484, "ATTENZIONE: nel documento erano state forzate manualmente le date di scadenza." & vbCrLf &
                                                          "Modificando la data del documento verranno ricalcolate le scadenze"))
                    ' Here the user is only told, and the recalculation always follows.
                    MyBase.ThrowRemoteEvent(nvea)
                    If (NTSCInt(dttET.Rows(0)("et_ccambiati")) And bsVEBOLLmodifCastScad) <> 0 Then
                        dttET.Rows(0)("et_ccambiati") = NTSCInt(dttET.Rows(0)("et_ccambiati")) - bsVEBOLLmodifCastScad
                    End If
                    bModifCastScad = False
                    CalcolaScadenzeStandard(False)
                End If
            End If


            ' bSaltaTestAnnoCompCertif accepts the date without the certification-year question.
            If bSaltaTestAnnoCompCertif Then Return True
            ' The question is asked only for issued documents whose non-zero et_annoc differs from
            ' the new year. For example, et_annoc 2023 with a new date in 2024 asks, and et_annoc
            ' 0 never asks.
            If IsDocumentoEmesso(NTSCStr(e.Row("et_tipork")), False) AndAlso NTSCDate(e.ProposedValue).Year <> NTSCInt(e.Row("et_annoc")) AndAlso NTSCInt(e.Row("et_annoc")) <> 0 Then
                nvea = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 132234920855611874, "Utilizzare l'anno |" & NTSCDate(e.ProposedValue).Year.ToString & "| anche come 'Anno competenza certificazione'?"))
                MyBase.ThrowRemoteEvent(nvea)
                If nvea.RetValue = "YES" Then
                    e.Row("et_annoc") = NTSCDate(e.ProposedValue).Year
                End If
            End If

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function
    ''' <summary>
    ''' Refuses an account change that would break deposit or loan-document links, then copies the
    ''' new account's data into the head. The local refusals run before the base check, so a refused
    ''' change never reaches the base class.
    ''' </summary>
    Public Overrides Function BeforeColUpdate_TESTA_et_conto(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim nvea As NTSEventArgs
        Dim dttAnagraT As New DataTable
        Dim strStato As String = ""

        Try
            With e.Row
                If Not bNew Then
                    ' This applies to existing kind "A" documents with an account set and a real
                    ' change. The change is refused when et_accodiva is non-zero with a positive
                    ' et_totacceva, or when DocumentoPresenteinTabellaACCONTI reports the
                    ' document.
                    If NTSCStr(e.Row("et_tipork")) = "A" Then
                        If NTSCInt(e.Row("et_conto")) <> 0 Then
                            If NTSCInt(e.ProposedValue) <> NTSCInt(e.Row("et_conto")) Then

                                If Not (NTSCInt(.Item("et_accodiva")) <> 0 AndAlso NTSCDec(.Item("et_totacceva")) > 0) AndAlso Not oCldBoll.DocumentoPresenteinTabellaACCONTI(strDittaCorrente, e.Row, 0) Then
                                    'qui è ok, accetto la modifica…
                                Else
                                    e.ProposedValue = e.Row("et_conto")
                                    nvea = New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 133074686390048641, "Attenzione!" & vbCrLf & "Conto non modificabile." & vbCrLf & "Presente negli acconti o evaso da altro documento di acconto."))
                                    MyBase.ThrowRemoteEvent(nvea)
                                    Return False
                                End If
                            End If
                        End If
                    End If
                End If
                ' Any row with ec_cvanno <> 0 blocks the change, for new and existing documents
                ' alike, until those rows are removed.
                If dttEC IsNot Nothing AndAlso dttEC.Rows.Count > 0 AndAlso dttEC.Select("ec_cvanno <> 0").Length > 0 Then
                    e.ProposedValue = e.Row("et_conto")
                    nvea = New NTSEventArgs("", oApp.Tr(Me, 133264527563684842, "Attenzione!" & vbCrLf & "Conto non modificabile." & vbCrLf &
                                                        $"Tra le righe documento sono presenti riferimenti a documenti di conto visione intestati al soggetto con il codice conto attuale {e.Row("et_conto")}." & vbCrLf &
                                                        "Per procedere alla modifica è necessario procedere prima all'eliminazione di queste righe."))
                    MyBase.ThrowRemoteEvent(nvea)
                    Return False
                End If
            End With

            If Not MyBase.BeforeColUpdate_TESTA_et_conto(sender, e) Then Return False
            ' The free-text name and address fields are emptied so they don't stay with the
            ' previous subject.
            e.Row("et_andescr1") = ""
            e.Row("et_andescr2") = ""
            e.Row("et_anindir") = ""
            e.Row("et_ancitta") = ""
            e.Row("et_ancap") = ""
            e.Row("et_anprov") = ""
            e.Row("et_ancodfis") = ""

            ' The intra, country and withholding data below are set only when dttEt_conto has a
            ' row.
            If dttEt_conto.Rows.Count > 0 Then
                e.Row("et_codntra") = dttEt_conto.Rows(0)("an_codntra")
                e.Row("et_intrarettif") = "N"
                e.Row("et_paepag") = " "
                ' A non-zero an_codntra sets the intra flag by kind: "C" for A, B, C, N, E, S and
                ' W, "A" for M, L, J, T and ")", and "N" for any other kind. N and J are also
                ' marked as rectifications.
                If NTSCInt(dttEt_conto.Rows(0)("an_codntra")) <> 0 Then
                    Select Case dttET.Rows(0)("et_tipork").ToString
                        Case "A", "B", "C", "N", "E", "S", "W"
                            e.Row("et_intra") = "C"
                            If dttET.Rows(0)("et_tipork").ToString = "N" Then e.Row("et_intrarettif") = "S"
                        Case "M", "L", "J", "T", ")"
                            e.Row("et_intra") = "A"
                            If dttET.Rows(0)("et_tipork").ToString = "J" Then e.Row("et_intrarettif") = "S"
                        Case Else
                            e.Row("et_intra") = "N"
                    End Select
                    e.Row("et_coderog") = "I"
                Else
                    e.Row("et_intra") = "N"
                End If

                strStato = NTSCStr(dttEt_conto.Rows(0)("an_stato")).Trim
                ' PadRight(2).Substring(0, 2) always yields two characters: "F" becomes "F " and
                ' "FRA" becomes "FR".
                e.Row("et_paepag") = NTSCStr(dttEt_conto.Rows(0)("an_paepag")).PadRight(2).Substring(0, 2)
                ' A blank country becomes "IT" for intra "C". Otherwise it takes the first two
                ' characters of the state's tb_siglaiso, and stays blank if the lookup finds
                ' nothing.
                If NTSCStr(e.Row("et_paepag")).Trim = "" Then
                    If NTSCStr(e.Row("et_intra")) = "C" Then
                        e.Row("et_paepag") = "IT"
                    Else
                        oCldBoll.ValCodiceDb(strStato, strDittaCorrente, "TABSTAT", "S", "", dttAnagraT, "", "", "")
                        If dttAnagraT.Rows.Count > 0 Then
                            If NTSCStr(dttAnagraT.Rows(0)("tb_siglaiso")).Trim <> "" Then
                                e.Row("et_paepag") = Strings.Left(NTSCStr(dttAnagraT.Rows(0)("tb_siglaiso")).Trim, 2)
                            End If
                        End If
                    End If
                End If


                ' The code comes from tb_codrtacc when an_condom is "S". It comes from tb_codrtacp
                ' when there is no VAT number and the tax code starts with neither 8 nor 9. In
                ' every other case it comes from the company default tb_azcodrtac.
                If NTSCStr(dttEt_conto.Rows(0)("an_condom")).Trim = "S" Then
                    dttET.Rows(0)("et_codrtac") = NTSCInt(dttPeve.Rows(0)("tb_codrtacc"))
                ElseIf NTSCStr(dttEt_conto.Rows(0)("an_pariva")) = "" And Not NTSCStr(dttEt_conto.Rows(0)("an_codfis")).StartsWith("8") And Not NTSCStr(dttEt_conto.Rows(0)("an_codfis")).StartsWith("9") Then
                    dttET.Rows(0)("et_codrtac") = NTSCInt(dttPeve.Rows(0)("tb_codrtacp"))
                Else
                    dttET.Rows(0)("et_codrtac") = NTSCInt(dttAnaz.Rows(0)("tb_azcodrtac"))
                End If


                ' Kind "M" documents whose xx_tipo is not "C" have all withholding and
                ' social-security percentages and codes zeroed, overriding the value set just
                ' above.
                If NTSCStr(e.Row("et_tipork")) = "M" And NTSCStr(dttET.Rows(0)("xx_tipo")) <> "C" Then
                    With dttET.Rows(0)
                        .Item("et_codrtac") = 0
                        .Item("et_annoc") = 0
                        .Item("et_percomp") = 0
                        .Item("et_perrite") = 0
                        .Item("et_perenas") = 0
                        .Item("et_percdp") = 0
                    End With
                End If

                If AbilitatoLotteriaScontrini() Then
                    e.Row("et_lotteria") = dttEt_conto.Rows(0)("an_lotteria")
                End If
            End If

            ' The CONAI and reference handling runs only when moving between two non-zero
            ' accounts; a first assignment skips it.
            If NTSCInt(e.Row("et_conto")) <> 0 And NTSCInt(e.ProposedValue) <> 0 _
                                    And NTSCInt(e.Row("et_conto")) <> NTSCInt(e.ProposedValue) Then
                Dim strGestCon As String
                oCldBoll.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "ANAGRA", "N", "", dttAnagraT, "", "", "")
                strGestCon = NTSCStr(dttAnagraT.Rows(0)("an_gescon")).ToUpper
                ' When the new account's an_gescon is "S", existing rows only trigger a warning.
                ' Otherwise every CONAI detail in the dataset is dropped, so saving removes them.
                If strGestCon = "S" Then
                    If dsShared.Tables("CORPO").Rows.Count > 0 Then
                        nvea = New NTSEventArgs("", oApp.Tr(Me, 130377266123816846, "Attezione!" & vbCrLf & "Il nuovo conto indicato prevede una gestione del CONAI, mentre quello indicato no." & vbCrLf & "Per le righe già esistenti, al salvataggio del documento, non sarà creato il dettaglio CONAI relativo."))
                        MyBase.ThrowRemoteEvent(nvea)
                    End If
                Else
                    dsShared.Tables("MOVCONA").Clear()
                    dsShared.Tables("MOVCONA").Dispose()
                    dsShared.Tables("MOVCONA").AcceptChanges()
                    'se dico che non devo gestire il conai, quando anni prima il cliente invece lo voleva (e il documento era emesso, con conto normale), 
                    ''i DTR_CONA andranno eliminati! Ma siccome non so se ci fossero, li svuoto dal dataset (al salvataggio tutti questi saranno eliminati)
                    ''ehi: potrebbe dire no gestione perchè prima  ad ogni riga documento gli usciva una finestra; ma qui proprio anno dopo anno non gli
                    ''era mai uscito nulla….se ha detto no, per quel CF, a prescindere dal documento, allora è no punto!
                End If
                With dttET.Rows(0)
                    ' CONAI rows are rebuilt for each document row only if CONAI is enabled, the
                    ' account's an_gescon is not "N" and no details remain. The document must also
                    ' be issued or the account of an_tipo "C", the kind must not be W or Z, and
                    ' et_scorpo must be "N".
                    If dttEC.Rows.Count > 0 AndAlso bConai AndAlso NTSCStr(dttAnagraT.Rows(0)("an_gescon")) <> "N" _
                            AndAlso dsShared.Tables("MOVCONA").Rows.Count = 0 AndAlso (bDocEmesso OrElse (Not bDocEmesso AndAlso NTSCStr(dttAnagraT.Rows(0)("an_tipo")) = "C")) _
                            AndAlso (NTSCStr(.Item("et_tipork")) <> "W" AndAlso NTSCStr(.Item("et_tipork")) <> "Z") AndAlso NTSCStr(.Item("et_scorpo")) = "N" Then
                        For Each rowDtrCont As DataRow In dttEC.Rows
                            ScriviRigheConai(rowDtrCont)
                        Next
                    End If
                End With
                ' References to orders or picking notes are kept. The warning is skipped while
                ' duplicating or when bEliminaMessaggioCambioDatiTest is set.
                If Not bInDuplicadoc And Not bEliminaMessaggioCambioDatiTest And dttEC.Select("ec_ornum <> 0 OR ec_npnum <> 0").Length > 0 Then
                    nvea = New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 130433158995489140, "Attenzione!" & vbCrLf & "Il documento contiene dei riferimenti di evasione di ordini e/o note di prelievo collegate al vecchio cliente/fornitore." & vbCrLf & "Tali riferimenti verranno mantenuti!"))
                    MyBase.ThrowRemoteEvent(nvea)
                End If
            End If

            ' Every accepted account change ends by raising MagazSecon.
            nvea = New NTSEventArgs("MagazSecon", "")
            MyBase.ThrowRemoteEvent(nvea)

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            ' The lookup table is cleared on every exit, including the early returns.
            dttAnagraT.Clear()
        End Try
    End Function
    Public Overrides Function AfterColUpdate_TESTA_et_conto(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try
            If Not MyBase.AfterColUpdate_TESTA_et_conto(sender, e) Then Return False
            ' On a new document, the collection charges are zeroed when
            ' VerificaApplicaImportoSpeseIncasso returns False.
            If bNew AndAlso Not VerificaApplicaImportoSpeseIncasso() Then
                e.Row("et_speinc") = 0
            End If
            ' A new document's account and kind propose its subcontracting warehouse (the screen calls ProponiMagazzinoCLav).
            If bNew Then MyBase.ThrowRemoteEvent(New NTSEventArgs("ProponiMagazzinoCLav", ""))
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Another kind typed or set in the head gives it the kind's stock causal and warehouses (tabtpbf tb_tcaumag,
    ''' tb_tmagazz, tb_tmagazz2; those the kind leaves at 0 stay), as a copy that changes its kind takes the causal of
    ''' the new one (nDuplicaDoc_CambioTipoBF_AggiornaCausale); Seleziona Ordini then finds the head's causal.
    ''' </summary>
    Public Overrides Function BeforeColUpdate_TESTA_et_tipobf(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim dttTpbf As New DataTable
        Try
            If Not MyBase.BeforeColUpdate_TESTA_et_tipobf(sender, e) Then Return False
            ' An unchanged value, an unknown kind code, or a lookup that finds no row accepts the
            ' change without touching the causal or the warehouses.
            If NTSCInt(e.ProposedValue) = NTSCInt(e.Row("et_tipobf")) OrElse
               Not oCldBoll.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "TABTPBF", "N", "", dttTpbf) OrElse dttTpbf.Rows.Count = 0 Then Return True
            If NTSCInt(dttTpbf.Rows(0)!tb_tcaumag) <> 0 AndAlso NTSCInt(dttTpbf.Rows(0)!tb_tcaumag) <> NTSCInt(e.Row("et_causale")) Then e.Row("et_causale") = NTSCInt(dttTpbf.Rows(0)!tb_tcaumag)
            If NTSCInt(dttTpbf.Rows(0)!tb_tmagazz) <> 0 Then e.Row("et_magaz") = NTSCInt(dttTpbf.Rows(0)!tb_tmagazz)
            ' The second warehouse is set only when the head has a causal and dttTabucamTesta's
            ' first row has a non-zero tb_causec.
            If NTSCInt(dttTpbf.Rows(0)!tb_tmagazz2) <> 0 AndAlso NTSCInt(e.Row("et_causale")) <> 0 AndAlso dttTabucamTesta.Rows.Count > 0 AndAlso
               NTSCInt(dttTabucamTesta.Rows(0)!tb_causec) <> 0 Then e.Row("et_magaz2") = NTSCInt(dttTpbf.Rows(0)!tb_tmagazz2)
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>The kind of a new document, as its account, proposes the subcontracting warehouse (ProponiMagazzinoCLav).</summary>
    Public Overridable Function AfterColUpdate_TESTA_et_tipobf(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try
            If bNew Then MyBase.ThrowRemoteEvent(New NTSEventArgs("ProponiMagazzinoCLav", ""))
            Return True
        Catch ex As Exception
            ' On error, the function returns its default, False.
            GestErr(ex, Me, "")
        End Try
    End Function
End Class
