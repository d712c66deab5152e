' Checks the added and modified rows of the PRIANA2 table before a save, stopping at the first row
' and check that fails. For each row, TestPreSalva tests required fields, the registration date,
' whether the fiscal year may be edited and currency consistency. It then hands the row to
' TestPreSalva_CampiObbligatoriCausale and TestPreSalva_CampiObbligatoriConto and compares the
' 'Richiedi date' setting across the DARE, AVERE and linked CG accounts. It also checks the type
' of the cost centre, and ends with TestPreSalvaPM. A failure raises a remote event with a
' translated message, often followed by a SETFOCUS event naming the grid column, and returns
' False.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports SytaVan.CLN__STD

Partial Public Class CLECXPRIA
    Inherits CLE__BASN

    ''' <summary>
    ''' Returns True only when every pending row passes and TestPreSalvaPM also passes. Being
    ''' Overridable, derived classes can replace the whole sequence.
    ''' </summary>
    Public Overridable Function TestPreSalva() As Boolean
        Dim MathSelect As System.Data.DataRow()
        Dim nRiga As Integer = 0
        Dim sStato As String = ""
        ' One scratch table reused by every ValCodiceDb lookup below; each lookup overwrites its
        ' contents, so values must be read right after the call that filled them.
        Dim dtbAnagraf As New DataTable
        Dim strStatoC As String = ""
        Dim strStatoD As String = ""

        Try
            ' The null filter and sort with Added Or ModifiedCurrent select only new or edited
            ' rows; deleted and unchanged rows are skipped. With no such rows the loop does
            ' nothing and TestPreSalvaPM alone decides the result.
            MathSelect = dsShared.Tables("PRIANA2").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
            For nRiga = 0 To MathSelect.Length - 1
                ' The order of the checks sets which message the user sees. A SETFOCUS event
                ' passes "grpria." plus the column name so the UI can move the cursor to the
                ' missing field.
                If NTSCStr(MathSelect(nRiga).Item("pa2_datreg")) = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228749755771484, "Data registrazione obbligatoria. Impostarla prima di salvare la riga")))
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.pa2_datreg"))
                    Return False
                End If

                If NTSCInt(MathSelect(nRiga).Item("pa2_codcaca")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129219553109726563, "Causale contabile obbligatoria. Impostarla prima di salvare la riga")))
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.pa2_codcaca"))
                    Return False
                End If

                If NTSCInt(MathSelect(nRiga).Item("pa2_conto")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228789973759765, "Conto DARE obbligatorio. Impostarlo prima di salvare la riga")))
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.pa2_conto"))
                    Return False
                End If

                If NTSCInt(MathSelect(nRiga).Item("xx2_conto")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228789989121093, "Conto AVERE obbligatorio. Impostarlo prima di salvare la riga")))
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.xx2_conto"))
                    Return False
                End If

                ' The date must be strictly later than tb_dtulaca, so a registration on that exact
                ' day is rejected. This message has no SETFOCUS event.
                If NTSCDate(MathSelect(nRiga).Item("pa2_datreg")) <= NTSCDate(dttDitta.Rows(0).Item("tb_dtulaca")) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129229046493740234, "Impossibile salvare: la data registrazione non è successiva alla data ultimo aggiornamento CA impostata in anagrafica ditta (|" & NTSCDate(dttDitta.Rows(0).Item("tb_dtulaca")).ToShortDateString & "|)")))
                    Return False
                End If

                ' Uses the first row of dttTabesco, so the outcome is the same for every row. For
                ' example, with tb_escomp = 5, a codesco of 5 or 6 is accepted. A codesco of 4
                ' passes only if tb_escompp is 4 and tb_azdoppes is "S"; otherwise the save is
                ' refused.
                If NTSCInt(dttTabesco.Rows(0).Item("tb_codesco")) >= NTSCInt(dttDitta.Rows(0).Item("tb_escomp")) Then
                    'inserimento consentito anche con stati definitivi.
                Else
                    If NTSCInt(dttTabesco.Rows(0).Item("tb_codesco")) = NTSCInt(dttDitta.Rows(0).Item("tb_escompp")) And NTSCStr(dttDitta.Rows(0).Item("tb_azdoppes")) = "S" Then
                        'inserimento consentito con storni su esercizio preapertura anche con ultimo esercizio in stato definitivo
                    Else
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129229046508144531, "Impossibile salvare: l'esercizio contabile indicato nella registrazione, in anagrafica ditta, risulta essere NON MODIFICABILE.")))
                        Return False
                    End If
                End If

                'sezione Test Valuta
                If NTSCInt(MathSelect(nRiga).Item("pa2_codvalu")) = 0 Then
                    ' With no currency code, the exchange rate and both foreign-currency amounts
                    ' must be zero.
                    If NTSCDec(MathSelect(nRiga).Item("pa2_cambio")) <> 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228752215419922, "Con codice valuta uguale a 0 il cambio deve essere uguale a 0")))
                        ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.pa2_cambio"))
                        Return False
                    End If

                    If NTSCDec(MathSelect(nRiga).Item("pa2_impvalda")) <> 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228752561103515, "Con codice valuta uguale a 0 l'importo in valuta DARE deve essere uguale a 0")))
                        ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.pa2_impvalda"))
                        Return False
                    End If

                    If NTSCDec(MathSelect(nRiga).Item("xx2_impvalda")) <> 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228752577656250, "Con codice valuta uguale a 0 l'importo in valuta AVERE deve essere uguale a 0")))
                        ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.xx2_impvalda"))
                        Return False
                    End If
                Else
                    ' With a currency code, only the exchange rate is required to be nonzero; the
                    ' foreign amounts are not checked here.
                    If NTSCDec(MathSelect(nRiga).Item("pa2_cambio")) = 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228752955097656, "Con codice valuta diverso da 0 il cambio deve essere diverso da 0")))
                        ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.pa2_cambio"))
                        Return False
                    End If
                End If

                ' The generic field checks above run before these delegated checks. Any of the
                ' delegated checks can end validation for the whole batch.
                If TestPreSalva_CampiObbligatoriCausale(MathSelect(nRiga)) = False Then
                    Return False
                End If

                If TestPreSalva_CampiObbligatoriConto(MathSelect(nRiga), "D", strStatoD) = False Then
                    Return False
                End If

                If TestPreSalva_CampiObbligatoriConto(MathSelect(nRiga), "A", strStatoC) = False Then
                    Return False
                End If

                ' Both sides of the posting must agree on the 'Richiedi date' setting; a mismatch
                ' blocks the save without moving the focus.
                If strStatoD <> strStatoC Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129235923067343750, "ATTENZIONE: il conto DARE deve avere la stessa impostazione del conto AVERE per quanto riguarda il campo 'Richiedi date'. Verificare le rispettive anagrafiche")))
                    Return False
                End If

                'controlli contiCG
                If NTSCInt(MathSelect(nRiga).Item("pa2_contocg")) <> 0 Then
                    ' Loads the linked CG account from ANAGRAS into dtbAnagraf. Its an_accperi,
                    ' upper-cased, must equal the DARE flag, so a lower-case value in the master
                    ' data still matches.
                    oCldPria.ValCodiceDb(NTSCInt(MathSelect(nRiga).Item("pa2_contocg")).ToString, strDittaCorrente, "ANAGRAS", "N", "", dtbAnagraf, , , )
                    If dtbAnagraf.Rows(0).Item("an_accperi").ToString.ToUpper <> strStatoD Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129235932975683593, "ATTENZIONE: il conto di collegamento CG DARE deve avere la stessa impostazione del conto DARE per quanto riguarda il campo 'Richiedi date'. Verificare le rispettive anagrafiche")))
                        Return False
                    End If
                End If
                If NTSCInt(MathSelect(nRiga).Item("xx2_contocg")) <> 0 Then
                    ' Same rule for the AVERE side, using xx2_contocg and the AVERE flag.
                    oCldPria.ValCodiceDb(NTSCInt(MathSelect(nRiga).Item("xx2_contocg")).ToString, strDittaCorrente, "ANAGRAS", "N", "", dtbAnagraf, , , )
                    If dtbAnagraf.Rows(0).Item("an_accperi").ToString.ToUpper <> strStatoC Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129235933233359375, "ATTENZIONE: il conto di collegamento CG AVERE deve avere la stessa impostazione del conto AVERE per quanto riguarda il campo 'Richiedi date'. Verificare le rispettive anagrafiche")))
                        Return False
                    End If
                End If

                'controlli centri di costo
                If NTSCInt(MathSelect(nRiga).Item("pa2_codcena")) <> 0 Then
                    ' The centre type matters only when a centre is set together with at least one
                    ' other analytic dimension (job, line/family, division, branch, customer or
                    ' item). The centre is read from TABCENA, then its tb_codtcdc is read from
                    ' TABTCDC, and tb_ttipcena must be "P" in any case. If either lookup finds
                    ' nothing, no error is raised.
                    If NTSCInt(MathSelect(nRiga).Item("pa2_commeca")) <> 0 _
                        Or NTSCStr(MathSelect(nRiga).Item("pa2_codcfam")).Trim <> "" _
                        Or NTSCInt(MathSelect(nRiga).Item("pa2_coddivi")) <> 0 _
                        Or NTSCInt(MathSelect(nRiga).Item("pa2_codstab")) <> 0 _
                        Or NTSCInt(MathSelect(nRiga).Item("pa2_codcli")) <> 0 _
                        Or NTSCStr(MathSelect(nRiga).Item("pa2_codart")).Trim <> "" _
                        Then
                        oCldPria.ValCodiceDb(NTSCInt(MathSelect(nRiga).Item("pa2_codcena")).ToString, strDittaCorrente, "TABCENA", "N", "", dtbAnagraf, , , )
                        If dtbAnagraf.Rows.Count > 0 Then
                            ' This call overwrites dtbAnagraf, so the TABCENA row read just before
                            ' is no longer available after it.
                            oCldPria.ValCodiceDb(NTSCStr(dtbAnagraf.Rows(0).Item("tb_codtcdc")), strDittaCorrente, "TABTCDC", "S", "", dtbAnagraf, , , )
                            If dtbAnagraf.Rows.Count > 0 Then
                                If NTSCStr(dtbAnagraf.Rows(0).Item("tb_ttipcena")).ToUpper <> "P" Then
                                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129350903763222657, "ATTENZIONE: Se si indica Commessa o Linea/famiglia o Divisione o Stabilimento/filiale/negozio o Cliente o Articolo l'eventuale centro indicato deve essere di tipo 'Principale'")))
                                    Return False
                                End If
                            End If
                        End If
                        ' Empties the buffer so the AVERE centre lookup does not read rows left
                        ' over from this one.
                        dtbAnagraf.Clear()
                    End If
                End If
                ' Same rule as the DARE side, applied to the xx2_ columns of the AVERE side.
                If NTSCInt(MathSelect(nRiga).Item("xx2_codcena")) <> 0 Then
                    If NTSCInt(MathSelect(nRiga).Item("xx2_commeca")) <> 0 _
                        Or NTSCStr(MathSelect(nRiga).Item("xx2_codcfam")).Trim <> "" _
                        Or NTSCInt(MathSelect(nRiga).Item("xx2_coddivi")) <> 0 _
                        Or NTSCInt(MathSelect(nRiga).Item("xx2_codstab")) <> 0 _
                        Or NTSCInt(MathSelect(nRiga).Item("xx2_codcli")) <> 0 _
                        Or NTSCStr(MathSelect(nRiga).Item("xx2_codart")).Trim <> "" _
                        Then
                        oCldPria.ValCodiceDb(NTSCInt(MathSelect(nRiga).Item("xx2_codcena")).ToString, strDittaCorrente, "TABCENA", "N", "", dtbAnagraf, , , )
                        If dtbAnagraf.Rows.Count > 0 Then
                            oCldPria.ValCodiceDb(NTSCStr(dtbAnagraf.Rows(0).Item("tb_codtcdc")), strDittaCorrente, "TABTCDC", "S", "", dtbAnagraf, , , )
                            If dtbAnagraf.Rows.Count > 0 Then
                                If NTSCStr(dtbAnagraf.Rows(0).Item("tb_ttipcena")).ToUpper <> "P" Then
                                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129350904799960938, "ATTENZIONE: Se si indica Commessa o Linea/famiglia o Divisione o Stabilimento/filiale/negozio o Cliente o Articolo l'eventuale centro indicato deve essere di tipo 'Principale'")))
                                    Return False
                                End If
                            End If
                        End If
                        dtbAnagraf.Clear()
                    End If
                End If
            Next

            ' Runs once after all rows have passed, including when no rows were pending.
            If TestPreSalvaPM() = False Then
                Return False
            End If

            Return True

        Catch ex As Exception
            ' GestErrorCallThrow decides whether the formatted error is thrown to the caller or
            ' sent as a remote event. In the second case the function ends without a Return, so it
            ' yields the Boolean default False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        Finally
            ' Runs on every exit path, including the early Return False statements, so the lookup
            ' table does not keep data between calls.
            dtbAnagraf.Clear()
        End Try
    End Function

End Class
