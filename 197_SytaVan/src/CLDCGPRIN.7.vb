' Deletes one registration, identified by company, date, number and integr flag, from prinot,
' moviva and pnnote after first undoing what it left in scaden. Due dates it created are deleted
' or reversed, and the settlements and sc_insolu flags it set are reset. Outside an edit, the
' testmag and testpar headers and the movcassa rows linked to it are released and the IVA
' liquidation may be invalidated. Every step runs on the caller's connection in a fixed order,
' because the updates and checks join on prinot rows that are deleted only at the end. A custom
' hook can replace the whole method, DeleteReg_Pers extends it last, and any exception is rethrown
' as NTSException with the last SQL text built.
Option Strict Off
Option Explicit On 

Imports SytaVan.CLN__STD
Imports System.Reflection


Partial Public Class CLDCGPRIN

    Inherits CLD__BASE
#Region " Metodi "
    ''' <summary>
    ''' Returns True once every step has run, and False when the DII closing-flag update or the
    ''' DeleteReg_Pers extension fails. bModifica marks a delete done while editing the
    ''' registration: partite still used by the ds rows keep their due dates, and the document
    ''' release, cash movement detach, IVA invalidation and sc_insolu reopening are skipped. ds must
    ''' hold a PRINOT table; only its first row and its rows with pn_riga &gt; 0 are read.
    ''' </summary>
    Public Overridable Function DeleteReg(ByRef dbConn As Data.Common.DbConnection, ByVal strDitta As String, ByRef ds As DataSet, ByVal strDatreg As String, ByVal lNumreg As Integer, ByVal bModifica As Boolean, ByVal bRegistrazIva As Boolean, ByVal nIvaDiff As Integer, ByVal strPnint As String, ByVal lConto As Integer, ByVal nAnnpar As Integer, ByVal strAlfpar As String, ByVal lNumpar As Integer, ByVal bGestPrincomp As Boolean, ByVal lContoClientiCRB As Integer _
                                   , ByVal bNoDelRkIvaDiCassa As Boolean, ByVal bModDII As Boolean) As Boolean
        ' Declared outside the Try so the catch block can hand the most recently built statement
        ' to GestError.
        Dim sSQL As String = ""
        Dim rsAppo1 As New DataTable
        Dim row() As DataRow = Nothing
        Dim rsPrinot As New DataTable
        Dim rsScaden As New DataTable
        Dim rs As New DataTable
        Dim lRiga As Integer = 0
        Dim lRecord As Integer = 0
        Dim bRiaprPart As Boolean = False
        Dim strRiaprPartPartita As String = ""
        Dim lCont As Integer = 0
        Dim strContopart As String = ""
        Dim lResult As Integer = 0
        Dim bNotaCredMovMag As Boolean = False
        Dim lContoEff As Integer
        Dim strTipmov As String
        Try
            Dim objLista As Object = Nothing
            ' The hook sees the arguments in this order. After a custom override runs, only item 0
            ' (the connection) and item 2 (the dataset) are copied back to the ByRef parameters.
            Dim argomenti = New Object() {dbConn, strDitta, ds, strDatreg, lNumreg, bModifica, bRegistrazIva, nIvaDiff, strPnint, lConto, nAnnpar, strAlfpar, lNumpar, bGestPrincomp, lContoClientiCRB, bNoDelRkIvaDiCassa, bModDII}
            Dim listaOggetti = New ArrayList(argomenti)
            ' When a custom class handles this method, its result is returned at once and none of
            ' the standard steps below run.
            If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod(), listaOggetti, objLista) Then
                dbConn = CType(listaOggetti(0), Data.Common.DbConnection)
                ds = CType(listaOggetti(2), DataSet)
                Return CBool(objLista)
            End If

            ' If the first row has pn_tmtipork 'C' and pn_tmnumdoc 0, bNotaCredMovMag is set. Both
            ' testmag release branches then join on tm_datregef/tm_numregef instead of on document
            ' keys.
            If ds.Tables("PRINOT").Rows.Count > 0 Then
                If NTSCStr(ds.Tables("PRINOT").Rows(0).Item("pn_tmtipork")) = "C" And NTSCInt(ds.Tables("PRINOT").Rows(0).Item("pn_tmnumdoc")) = 0 Then bNotaCredMovMag = True
            End If


            ' The default is the string '-1', which CBool turns into True, so reopening is on
            ' unless a stored value such as '0' turns it off.
            bRiaprPart = CBool(GetSettingBusDitt(strDitta, "BSCGINSO", "OPZIONI", ".", "RiapriPartiteRagg", "-1", " ", "-1"))
            ' This alphabetic code is compared with sc_alfpar and pn_alfdoc in both reopening
            ' paths below, and an empty value disables them. The default is 'X'.
            strRiaprPartPartita = GetSettingBusDitt(strDitta, "BSCGINSO", "OPZIONI", ".", "RiapriPartiteRaggPartita", "X", " ", "X")

            ' Reads the TABPECG record with code '1'. lContoEff is the effects account built from
            ' its two parts, and lCont is the causale whose scadenze also get their distinta
            ' fields cleared. Rows(0) assumes the record exists; if it does not, the error comes
            ' out of the catch.
            Call ValCodiceDb("1", strDitta, "TABPECG", "N", "", rs, "", "", "")
            lContoEff = TrovaContoDaContrEConto(strDitta, NTSCInt(rs.Rows(0).Item("tb_contreff")), NTSCInt(rs.Rows(0).Item("tb_coneff")))
            lCont = NTSCInt(rs.Rows(0).Item("tb_caupref"))
            rs.Clear()
            rs.Dispose()

            ' Collects each distinct partita (account, year, alpha, number, integr) that has
            ' scaden rows and is referenced by a prinot row of this registration. The scaden loop
            ' below processes only the partite still listed here.
            sSQL = " SELECT DISTINCT sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_integr  " & _
                   " from SCADEN INNER JOIN PRINOT ON scaden.sc_conto = prinot.pn_conto and scaden.sc_annpar = prinot.pn_annpar  " & _
                   " and scaden.sc_alfpar = prinot.pn_alfpar  and scaden.sc_numpar = prinot.pn_numpar  and scaden.sc_integr = prinot.pn_integr  " & _
                   " where pn_datreg = " & CDataSQL(strDatreg) & " and pn_numreg = " & lNumreg.ToString & " and scaden.codditt = " & CStrSQL(strDitta)
            rsAppo1 = OpenRecordset(sSQL, , dbConn)
            ' Marks the loaded rows as Unchanged, so the later Delete calls are settled by the
            ' AcceptChanges that follows them.
            rsAppo1.AcceptChanges()

            ' During an edit, the partite still used by the registration are removed from rsAppo1,
            ' so the loop below leaves their existing scadenze untouched.
            If bModifica Then
                'Gestione delle partite in dare.
                For lRiga = 0 To ds.Tables("PRINOT").Select("pn_riga > 0").Length - 1
                    ' Only rows with a nonzero amount and a nonzero account count. The Select runs
                    ' again on each pass but returns the same set, because ds is not changed here.
                    With ds.Tables("PRINOT").Select("pn_riga > 0")(lRiga)
                        If NTSCDec(.Item("pn_importo")) <> 0 And NTSCInt(.Item("pn_conto")) <> 0 Then
                            ' Matches on account, year, alpha and number only, so every integr
                            ' variant of that partita is dropped.
                            row = rsAppo1.Select("sc_conto = " & .Item("pn_conto").ToString &
                                " AND sc_annpar = " & .Item("pn_annpar").ToString &
                                " AND sc_alfpar = '" & .Item("pn_alfpar").ToString &
                                "'  AND sc_numpar = " & .Item("pn_numpar").ToString)
                            For lRecord = 0 To row.Length - 1
                                row(lRecord).Delete()
                            Next
                        End If
                    End With
                Next lRiga
                'Gestione delle partite in avere.
                If bRegistrazIva Then
                    ' For an IVA registration, the partita passed in separately (lConto, nAnnpar,
                    ' strAlfpar, lNumpar) is also kept out of processing.
                    row = rsAppo1.Select("sc_conto = " & lConto.ToString &
                               " AND sc_annpar = " & nAnnpar.ToString &
                               " AND sc_alfpar = '" & strAlfpar &
                               "'  AND sc_numpar = " & lNumpar.ToString)
                    For lRiga = 0 To row.Length - 1
                        row(lRiga).Delete()
                    Next
                End If
                ' Commits the deletions so the later Select calls no longer find the removed
                ' partite.
                rsAppo1.AcceptChanges()
            End If

            ' Only prinot rows of this registration and integr flag that carry due dates
            ' (pn_scadenz 'S') drive the scaden processing.
            sSQL = "SELECT * FROM prinot WHERE codditt = " & CStrSQL(strDitta) & " AND pn_datreg =" & CDataSQL(strDatreg) &
                    " AND pn_numreg = " & lNumreg.ToString & " AND pn_integr = " & CStrSQL(strPnint) & " AND pn_scadenz = '" & "S" & "'"
            rsPrinot = OpenRecordset(sSQL, , dbConn)
            For lRiga = 0 To rsPrinot.Rows.Count - 1
                ' Example: with tb_caupref 12 and a row whose causale is 12, every scaden UPDATE
                ' on that row also clears sc_fldis, sc_opdist, sc_dtdist, sc_numdist and
                ' sc_anndist. With tb_caupref 0 the clause is never added. The text starts with a
                ' comma because it is appended after the last SET assignment.
                If NTSCInt(rsPrinot.Rows(lRiga).Item("pn_causale")) = lCont And lCont <> 0 Then strContopart = ", sc_fldis = 'N', sc_opdist = null, sc_dtdist = null, sc_numdist = 0, sc_anndist = 0" Else strContopart = ""
                With rsPrinot.Rows(lRiga)
                    ' Unlike the edit filter above, this lookup also requires sc_integr to equal
                    ' strPnint. A partita dropped during an edit is therefore skipped entirely.
                    row = rsAppo1.Select("sc_conto = " & .Item("pn_conto").ToString &
                        " AND sc_annpar = " & .Item("pn_annpar").ToString &
                        " AND sc_alfpar = '" & .Item("pn_alfpar").ToString &
                        "'  AND sc_numpar = " & .Item("pn_numpar").ToString &
                        " AND sc_integr = '" & strPnint & "'")
                    If row.Length <> 0 Then
                        ' Loads every rata of the partita, not only those created by this
                        ' registration. Each rata is then tested against this registration's date
                        ' and number.
                        sSQL = "SELECT * from SCADEN " &
                               "Where sc_conto = " & .Item("pn_conto").ToString &
                               " and sc_annpar = " & .Item("pn_annpar").ToString &
                               " And sc_alfpar = " & CStrSQL(.Item("pn_alfpar").ToString) &
                               " and sc_numpar = " & .Item("pn_numpar").ToString &
                               " and sc_integr = " & CStrSQL(strPnint) & "  and codditt = " & CStrSQL(strDitta)
                        rsScaden = OpenRecordset(sSQL, , dbConn)
                        For lRecord = 0 To rsScaden.Rows.Count - 1
                            ' The tb_tipmov of the rata's causale chooses the sc_insolu reset
                            ' branch further down, and a zero causale gives an empty type. Rows(0)
                            ' assumes the TABCAUC record exists.
                            If NTSCInt(rsScaden.Rows(lRecord).Item("sc_causale")) <> 0 Then
                                Call ValCodiceDb(rsScaden.Rows(lRecord).Item("sc_causale").ToString, strDitta, "TABCAUC", "N", "", rs, "", "", "", dbConn)
                                strTipmov = rs.Rows(0).Item("tb_tipmov").ToString
                                rs.Clear()
                            Else
                                strTipmov = ""
                            End If

                            If NTSCStr(rsScaden.Rows(lRecord).Item("sc_Dtsaldato")).Trim <> "" Then
                                'aggiornato anche la data del saldaconto perchè se questa 
                                'scadenza si trova in saldaconto e non ha beneficiato dell'aggiornamento
                                'delle date di saldaconto,non lo beneficerà neanche al momento 
                                'dell'aggiornamento della scadenza in questione.
                                If NTSCDate(NTSCStr(rsScaden.Rows(lRecord).Item("sc_Dtsaldato"))) = NTSCDate(strDatreg) And NTSCInt(rsScaden.Rows(lRecord).Item("sc_rgsaldato")) = lNumreg Then
                                    sSQL = "UPDATE scaden SET " &
                                           "sc_dtsaldato = null, " &
                                           "sc_rgsaldato = 0, " &
                                           "sc_flsaldato = 'N' " &
                                           strContopart &
                                           " WHERE codditt = " & CStrSQL(strDitta) &
                                           " AND sc_conto = " & rsScaden.Rows(lRecord).Item("sc_conto").ToString &
                                           " AND sc_annpar = " & rsScaden.Rows(lRecord).Item("sc_annpar").ToString &
                                           " AND sc_alfpar = " & CStrSQL(rsScaden.Rows(lRecord).Item("sc_alfpar").ToString) &
                                           " AND sc_numpar = " & rsScaden.Rows(lRecord).Item("sc_numpar").ToString &
                                           " AND sc_numrata = " & rsScaden.Rows(lRecord).Item("sc_numrata").ToString &
                                           " AND sc_integr = " & CStrSQL(strPnint) & " "
                                    Call Execute(sSQL, , dbConn)
                                    ' The in-memory row is updated too. Without this, the
                                    ' sc_flSaldato test below would still read 'S' and treat a
                                    ' rata settled by this same registration as settled by another
                                    ' one.
                                    rsScaden.Rows(lRecord).Item("sc_dtsaldato") = System.DBNull.Value
                                    rsScaden.Rows(lRecord).Item("sc_rgsaldato") = 0
                                    rsScaden.Rows(lRecord).Item("sc_flsaldato") = "N"
                                End If
                            End If

                            ' Only rate created by this registration are reversed or deleted. A
                            ' rata still marked settled after the reset above was settled by a
                            ' different registration, so it is kept and moved onto that
                            ' settlement. Any other rata is deleted, and when its causale type is
                            ' 'I' the related sc_insolu flags are reset first.
                            If NTSCDate(rsScaden.Rows(lRecord).Item("sc_datreg")) = NTSCDate(strDatreg) And NTSCInt(rsScaden.Rows(lRecord).Item("sc_numreg")) = lNumreg Then
                                'la scadenza in questione fà parte del saldaconto
                                If rsScaden.Rows(lRecord).Item("sc_flSaldato").ToString = "S" Then
                                    'scadenza rata risultato
                                    sSQL = "UPDATE scaden SET " &
                                           "sc_dtsaldato = null, " &
                                           "sc_rgsaldato = 0, " &
                                           "sc_flsaldato = 'N', " &
                                           " sc_datreg = sc_dtsaldato, " &
                                           "sc_numreg = sc_rgsaldato, " &
                                           " sc_importo = sc_importo * -1, " &
                                           " sc_importoda = sc_importoda * -1, " &
                                           " sc_impval = sc_impval * -1, " &
                                           " sc_impvalda = sc_impvalda * -1 " &
                                           strContopart &
                                           " WHERE codditt = " & CStrSQL(strDitta) &
                                           " AND sc_conto = " & rsScaden.Rows(lRecord).Item("sc_conto").ToString &
                                           " AND sc_annpar = " & rsScaden.Rows(lRecord).Item("sc_annpar").ToString &
                                           " AND sc_alfpar = " & CStrSQL(rsScaden.Rows(lRecord).Item("sc_alfpar").ToString) &
                                           " AND sc_numpar = " & rsScaden.Rows(lRecord).Item("sc_numpar").ToString &
                                           " AND sc_numrata = " & rsScaden.Rows(lRecord).Item("sc_numrata").ToString &
                                           " AND sc_integr = " & CStrSQL(strPnint) & " "
                                    ' The SET expressions read sc_dtsaldato and sc_rgsaldato as
                                    ' they were before the statement, because SQL evaluates every
                                    ' right-hand side against the old row. Example: a rata settled
                                    ' by registration 55 becomes a rata of registration 55 with
                                    ' all four amounts negated and its settlement cleared.
                                    Call Execute(sSQL, , dbConn)
                                Else
                                    ' Causale type 'I': sc_insolu becomes 'N' on the effect rows
                                    ' of the effects account whose counter-account is this rata's
                                    ' account and that share its partita, integr and effect
                                    ' year/number.
                                    If strTipmov = "I" Then
                                        sSQL = "UPDATE scaden SET " &
                                               "sc_insolu = 'N' " & strContopart &
                                               " Where sc_conto= " & lContoEff.ToString &
                                               " AND sc_controp=" & rsScaden.Rows(lRecord).Item("sc_conto").ToString &
                                               " AND sc_annpar= " & rsScaden.Rows(lRecord).Item("sc_annpar").ToString &
                                               " AND sc_alfpar= " & CStrSQL(rsScaden.Rows(lRecord).Item("sc_alfpar").ToString) &
                                               "  AND sc_numpar=" & rsScaden.Rows(lRecord).Item("sc_numpar").ToString &
                                               " AND sc_integr=" & CStrSQL(strPnint) & " " &
                                               " AND sc_anneff=" & rsScaden.Rows(lRecord).Item("sc_anneff").ToString &
                                               " AND sc_numeff= " & rsScaden.Rows(lRecord).Item("sc_numeff").ToString &
                                               " and codditt = " & CStrSQL(strDitta)
                                        lResult = Execute(sSQL, , dbConn)
                                        ' Outside an edit, with reopening enabled and a configured
                                        ' code, a rata that points to another rata through
                                        ' sc_numratarif also reopens what the settlement of that
                                        ' referenced rata registered.
                                        If bModifica = False _
                                            And bRiaprPart = True _
                                            And strRiaprPartPartita <> "" _
                                            And NTSCInt(rsScaden.Rows(lRecord).Item("sc_numratarif")) <> 0 Then
                                            'Riapri anche la partita indicata sulla parametrica 
                                            sSQL = "SELECT sc_dtsaldato, sc_rgsaldato FROM scaden" &
                                                    " WHERE codditt = " & CStrSQL(strDitta) &
                                                    " AND sc_conto = " & rsScaden.Rows(lRecord).Item("sc_conto").ToString &
                                                    " AND sc_annpar= " & rsScaden.Rows(lRecord).Item("sc_annpar").ToString &
                                                    " AND sc_alfpar= " & CStrSQL(rsScaden.Rows(lRecord).Item("sc_alfpar").ToString) &
                                                    "  AND sc_numpar=" & rsScaden.Rows(lRecord).Item("sc_numpar").ToString &
                                                    " AND sc_numrata = " & rsScaden.Rows(lRecord).Item("sc_numratarif").ToString &
                                                    " AND sc_flsaldato = 'S'"
                                            ' The referenced rata is used only if it is settled.
                                            ' Its sc_dtsaldato and sc_rgsaldato identify the
                                            ' settlement registration whose scadenze get reopened.
                                            rs = OpenRecordset(sSQL, , dbConn)
                                            If rs.Rows.Count > 0 Then
                                                ' Resets sc_insolu on this account's scadenze from
                                                ' that settlement registration whose alpha code is
                                                ' the configured one. The sc_insolu <> 'N' filter
                                                ' limits the write to rows that actually change.
                                                sSQL = "UPDATE scaden SET sc_insolu = 'N' " &
                                                        "WHERE  codditt = " & CStrSQL(strDitta) &
                                                        " AND sc_conto = " & rsScaden.Rows(lRecord).Item("sc_conto").ToString &
                                                        " AND sc_datreg = " & CDataSQL(NTSCDate(rs.Rows(0).Item("sc_dtsaldato"))) &
                                                        " AND sc_numreg = " & rs.Rows(0).Item("sc_rgsaldato").ToString &
                                                        " AND sc_insolu <> 'N' AND sc_alfpar = " & CStrSQL(strRiaprPartPartita)
                                                lResult = Execute(sSQL, , dbConn)

                                                ' Reloads those settlement scadenze to get the
                                                ' partita and rata keys of the matching effect row.
                                                sSQL = "SELECT * FROM scaden" &
                                                        " WHERE  codditt = " & CStrSQL(strDitta) &
                                                        " AND sc_conto = " & rsScaden.Rows(lRecord).Item("sc_conto").ToString &
                                                        " AND sc_datreg = " & CDataSQL(NTSCDate(rs.Rows(0).Item("sc_dtsaldato"))) &
                                                        " AND sc_numreg = " & rs.Rows(0).Item("sc_rgsaldato").ToString &
                                                        " AND sc_alfpar = " & CStrSQL(strRiaprPartPartita)
                                                rs.Clear()
                                                rs.Dispose()
                                                rs = OpenRecordset(sSQL, , dbConn)
                                                ' If the account itself has none, the query is run
                                                ' again with the account number text replaced by
                                                ' lContoEff, which searches the effects account
                                                ' instead.
                                                If rs.Rows.Count = 0 Then
                                                    'non l'ho trovata perchè è girata, cerco con il conto di contropartita
                                                    sSQL = sSQL.Replace(rsScaden.Rows(lRecord).Item("sc_conto").ToString, lContoEff.ToString)
                                                    rs = OpenRecordset(sSQL, , dbConn)

                                                End If
                                                ' Only the first row found is used. Its partita and
                                                ' rata pick the settled effect row to reset: the one
                                                ' on the effects account whose counter-account is
                                                ' this rata's account.
                                                If rs.Rows.Count > 0 Then
                                                    sSQL = "UPDATE scaden SET sc_insolu = 'N' " &
                                                           "WHERE  codditt = " & CStrSQL(strDitta) &
                                                           " AND sc_conto = " & lContoEff.ToString &
                                                           " AND sc_controp = " & rsScaden.Rows(lRecord).Item("sc_conto").ToString &
                                                           " AND sc_annpar= " & rs.Rows(0).Item("sc_annpar").ToString &
                                                           " AND sc_alfpar= " & CStrSQL(rs.Rows(0).Item("sc_alfpar").ToString) &
                                                           "  AND sc_numpar=" & rs.Rows(0).Item("sc_numpar").ToString &
                                                           " AND sc_numrata = " & rs.Rows(0).Item("sc_numrata").ToString &
                                                           " AND sc_flsaldato = 'S'"
                                                    lResult = Execute(sSQL, , dbConn)
                                                End If
                                            End If
                                            ' rs is cleared on every pass through this block,
                                            ' whether or not the referenced rata was found.
                                            rs.Clear()
                                            rs.Dispose()
                                        End If
                                        ' Still inside the 'I' branch: sc_insolu becomes 'N' on
                                        ' the rata of this same partita whose number is
                                        ' sc_numratarif. When sc_numratarif is 0, this targets
                                        ' rata number 0.
                                        sSQL = "UPDATE scaden SET " &
                                                "sc_insolu = 'N' " & strContopart &
                                                " WHERE codditt = " & CStrSQL(strDitta) &
                                                " AND sc_conto = " & rsScaden.Rows(lRecord).Item("sc_conto").ToString &
                                                " AND sc_annpar = " & rsScaden.Rows(lRecord).Item("sc_annpar").ToString &
                                                " AND sc_alfpar = " & CStrSQL(rsScaden.Rows(lRecord).Item("sc_alfpar").ToString) &
                                                " AND sc_numpar = " & rsScaden.Rows(lRecord).Item("sc_numpar").ToString &
                                                " AND sc_integr = " & CStrSQL(strPnint) & " AND sc_numrata = " & rsScaden.Rows(lRecord).Item("sc_numratarif").ToString
                                        lResult = Execute(sSQL, , dbConn)
                                    End If

                                    ' Every rata created by this registration and not settled by
                                    ' another one is removed, whatever its causale type.
                                    sSQL = "DELETE scaden " &
                                           "WHERE codditt = " & CStrSQL(strDitta) &
                                           " AND sc_conto = " & rsScaden.Rows(lRecord).Item("sc_conto").ToString &
                                           " AND sc_annpar = " & rsScaden.Rows(lRecord).Item("sc_annpar").ToString &
                                           " AND sc_alfpar = " & CStrSQL(rsScaden.Rows(lRecord).Item("sc_alfpar").ToString) &
                                           " AND sc_numpar = " & rsScaden.Rows(lRecord).Item("sc_numpar").ToString &
                                           " AND sc_numrata = " & rsScaden.Rows(lRecord).Item("sc_numrata").ToString &
                                           " AND sc_integr = " & CStrSQL(strPnint) & " "
                                    lResult = Execute(sSQL, , dbConn)

                                    '109296 - 109011: Gestione annulla doc. di provvigione
                                    If lContoClientiCRB = NTSCInt(rsScaden.Rows(lRecord).Item("sc_conto")) And NTSCStr(rsScaden.Rows(lRecord).Item("sc_darave")) = "A" Then
                                        ' For a credit-side ('A') rata on the lContoClientiCRB
                                        ' account, sc_fldis is set back to 'N' on the rata of its
                                        ' counter-account that has the same partita, rata number
                                        ' and integr.
                                        sSQL = "UPDATE scaden SET " &
                                                  "sc_fldis = 'N'" & strContopart &
                                                  " WHERE codditt = " & CStrSQL(strDitta) &
                                                  " AND sc_conto = " & rsScaden.Rows(lRecord).Item("sc_controp").ToString &
                                                  " AND sc_annpar = " & rsScaden.Rows(lRecord).Item("sc_annpar").ToString &
                                                  " AND sc_alfpar = " & CStrSQL(rsScaden.Rows(lRecord).Item("sc_alfpar").ToString) &
                                                  " AND sc_numpar = " & rsScaden.Rows(lRecord).Item("sc_numpar").ToString &
                                                  " AND sc_numrata = " & rsScaden.Rows(lRecord).Item("sc_numrata").ToString &
                                                  " AND sc_integr = " & CStrSQL(rsScaden.Rows(lRecord).Item("sc_integr").ToString)
                                        Call Execute(sSQL, , dbConn)
                                    End If
                                End If
                            End If

                        Next

                        ' Empties the rate of this partita before the next prinot row reloads
                        ' rsScaden.
                        rsScaden.Clear()
                    End If
                End With

                'gestione dell'insoluto x documento
                If Not (bModifica = True) _
                   And bRiaprPart = True _
                   And strRiaprPartPartita <> "" _
                   And NTSCStr(rsPrinot.Rows(lRiga).Item("pn_datdoc")).Trim <> "" _
                   And NTSCStr(rsPrinot.Rows(lRiga).Item("pn_alfdoc")).ToUpper = strRiaprPartPartita.ToUpper _
                   And NTSCInt(rsPrinot.Rows(lRiga).Item("pn_numdoc")) <> 0 Then
                    ' Outside an edit, a prinot row can reopen effects by document. This needs a
                    ' document date, a nonzero document number and a pn_alfdoc equal to the
                    ' configured code, ignoring case. Effect rows on the effects account with the
                    ' same document data and integr and with sc_insolu 'S' are loaded first.
                    sSQL = "SELECT * FROM scaden" &
                            " WHERE codditt = " & CStrSQL(strDitta) &
                            " AND sc_conto = " & lContoEff &
                            " AND sc_datdoc = " & CDataSQL(rsPrinot.Rows(lRiga).Item("pn_datdoc").ToString) &
                            " AND sc_alfdoc = " & CStrSQL(rsPrinot.Rows(lRiga).Item("pn_alfdoc")) &
                            " AND sc_numdoc = " & NTSCInt(rsPrinot.Rows(lRiga).Item("pn_numdoc")) &
                            " AND sc_integr = " & CStrSQL(strPnint) &
                            " AND sc_insolu = 'S'"
                    rsScaden = OpenRecordset(sSQL, , dbConn)
                    For lRecord = 0 To rsScaden.Rows.Count - 1
                        ' Each loaded effect is reset through its year and number. The write is
                        ' limited to rows whose counter-account is this prinot row's account, so
                        ' effects of other accounts with the same document data stay flagged.
                        sSQL = "UPDATE scaden SET " &
                               "sc_insolu = 'N'" & strContopart &
                               " WHERE codditt = " & CStrSQL(strDitta) &
                               " AND sc_controp = " & rsPrinot.Rows(lRiga).Item("pn_conto").ToString &
                               " AND sc_conto = " & lContoEff.ToString &
                               " AND sc_datdoc = " & CDataSQL(rsPrinot.Rows(lRiga).Item("pn_datdoc").ToString) &
                               " AND sc_alfdoc = " & CStrSQL(rsPrinot.Rows(lRiga).Item("pn_alfdoc")) &
                               " AND sc_numdoc = " & NTSCInt(rsPrinot.Rows(lRiga).Item("pn_numdoc")) &
                               " AND sc_integr = " & CStrSQL(strPnint) &
                               " AND sc_anneff = " & rsScaden.Rows(lRecord).Item("sc_anneff").ToString &
                               " AND sc_numeff = " & rsScaden.Rows(lRecord).Item("sc_numeff").ToString
                        Call Execute(sSQL, , dbConn)
                    Next
                    rsScaden.Clear()
                    rsScaden.Dispose()
                End If

            Next
            rsPrinot.Clear()

            ' princomp has no integr filter, so every row of this date and number is removed.
            If bGestPrincomp Then
                sSQL = "DELETE princomp WHERE codditt = " & CStrSQL(strDitta) & " and pnc_datreg =" & CDataSQL(strDatreg) &
                " And pnc_numreg = " & lNumreg.ToString
                Call Execute(sSQL, , dbConn)
            End If

            'Sciogliamo le note oggetto temporanee 
            If Not bModifica Then
                ' With the default '0', testmag headers are released by three set-based UPDATE ...
                ' FROM joins. Any other value reads the header keys first and updates each header
                ' on its own.
                If GetSettingBus("BSCGPRIN", "OPZIONI", ".", "UpdateTestmagSingolaRiga", "0", ".", "0") = "0" Then
                    ' Passes 1, 2 and 3 pair registration types 'F', 'I' and 'O' with the tm_*
                    ' date/number columns recording that link. Each pass clears only its own pair,
                    ' and pass 1 also resets tm_flcont.
                    For lRiga = 1 To 3
                        sSQL = "UPDATE testmag SET"
                        If lRiga = 1 Then
                            sSQL = sSQL & " tm_flcont = 'N', tm_datregef = NULL, tm_numregef = 0"
                        ElseIf lRiga = 2 Then
                            sSQL = sSQL & " tm_datregin = NULL, tm_numrgin = 0"
                        ElseIf lRiga = 3 Then
                            sSQL = sSQL & " tm_datregom = NULL, tm_numregom = 0"
                        End If
                        sSQL = sSQL & " FROM prinot"
                        ' In the bNotaCredMovMag case, all three passes find the header through
                        ' tm_datregef/tm_numregef and drop the pn_tmnumdoc <> 0 filter, since
                        ' those prinot rows carry document number 0.
                        If bNotaCredMovMag = True Then
                            sSQL = sSQL & " INNER JOIN testmag ON prinot.codditt = testmag.codditt" &
                                          " AND prinot.pn_datreg = testmag.tm_datregef" &
                                          " AND prinot.pn_numreg = testmag.tm_numregef"
                        Else
                            sSQL = sSQL & " INNER JOIN testmag ON prinot.codditt = testmag.codditt" &
                                          " AND prinot.pn_tmtipork = testmag.tm_tipork" &
                                          " AND prinot.pn_tmanno = testmag.tm_anno" &
                                          " AND prinot.pn_tmserie = testmag.tm_serie" &
                                          " AND prinot.pn_tmnumdoc = testmag.tm_numdoc"
                        End If
                        sSQL = sSQL & " WHERE prinot.codditt = " & CStrSQL(strDitta) &
                                      " AND pn_datreg = " & CDataSQL(strDatreg) &
                                      " AND pn_numreg = " & lNumreg.ToString &
                                      IIf(bNotaCredMovMag = False, " AND pn_tmnumdoc <> 0", "").ToString &
                                      " AND pn_tmtipreg = "
                        If lRiga = 1 Then
                            sSQL = sSQL & "'F'"
                        ElseIf lRiga = 2 Then
                            sSQL = sSQL & "'I'"
                        ElseIf lRiga = 3 Then
                            sSQL = sSQL & "'O'"
                        End If
                        Call Execute(sSQL, , dbConn)
                    Next
                Else
                    ' Uses the same three link types, indexed 0 to 2. strClaus holds the SET list
                    ' used for each header found.
                    For lRiga = 0 To 2
                        Dim strTMTipReg As String = ""
                        Dim strClaus As String = ""
                        Select Case lRiga
                            Case 0
                                strTMTipReg = "F"
                                strClaus = "tm_flcont = 'N', tm_datregef = NULL, tm_numregef = 0 "
                            Case 1
                                strTMTipReg = "I"
                                strClaus = "tm_datregin = NULL, tm_numrgin = 0"
                            Case 2
                                strTMTipReg = "O"
                                strClaus = "tm_datregom = NULL, tm_numregom = 0"
                        End Select
                        sSQL = "SELECT testmag.codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc FROM prinot"
                        If bNotaCredMovMag = True Then
                            sSQL = sSQL & " INNER JOIN testmag ON prinot.codditt = testmag.codditt" &
                                          " AND prinot.pn_datreg = testmag.tm_datregef" &
                                          " AND prinot.pn_numreg = testmag.tm_numregef"
                        Else
                            sSQL = sSQL & " INNER JOIN testmag ON prinot.codditt = testmag.codditt" &
                                          " AND prinot.pn_tmtipork = testmag.tm_tipork" &
                                          " AND prinot.pn_tmanno = testmag.tm_anno" &
                                          " AND prinot.pn_tmserie = testmag.tm_serie" &
                                          " AND prinot.pn_tmnumdoc = testmag.tm_numdoc"
                        End If
                        sSQL = sSQL & " WHERE prinot.codditt = " & CStrSQL(strDitta) &
                                      " AND pn_datreg = " & CDataSQL(strDatreg) &
                                      " AND pn_numreg = " & lNumreg.ToString &
                                      IIf(bNotaCredMovMag = False, " AND pn_tmnumdoc <> 0", "").ToString &
                                      " AND pn_tmtipreg = " & CStrSQL(strTMTipReg)

                        ' Each header returned by the join is updated through its full document
                        ' key.
                        For Each f2 As DataRow In OpenRecordset(sSQL, , dbConn).Rows
                            sSQL = "UPDATE testmag SET " & strClaus &
                                   " WHERE codditt = " & CStrSQL(f2("codditt")) &
                                   " AND tm_tipork = " & CStrSQL(f2("tm_tipork")) &
                                   " AND tm_anno = " & NTSCInt(f2("tm_anno")) &
                                   " AND tm_serie = " & CStrSQL(f2("tm_serie")) &
                                   " AND tm_numdoc = " & NTSCInt(f2("tm_numdoc"))
                            Call Execute(sSQL, , dbConn)
                        Next

                    Next lRiga
                End If

                'Sciogliamo i documenti di pren-lav nell'analitica
                sSQL = "UPDATE testpar SET tm_flcont = 'N', tm_datregef = null, tm_numregef = 0 " &
                       " FROM prinot" &
                       " INNER JOIN testpar ON prinot.codditt = testpar.codditt" &
                       " AND prinot.pn_tmtipork = testpar.tm_tipork " &
                       " AND prinot.pn_tmanno = testpar.tm_anno" &
                       " AND prinot.pn_tmserie = testpar.tm_serie" &
                       " AND prinot.pn_tmnumdoc = testpar.tm_numdoc " &
                       " WHERE prinot.codditt = " & CStrSQL(strDitta) &
                       " AND pn_datreg = " & CDataSQL(strDatreg) &
                       " AND pn_numreg = " & lNumreg.ToString &
                       " AND pn_tmnumdoc <> 0 AND pn_tmtipreg = 'F'"
                ' testpar headers are released the same way for types 'F' and 'I' only. They are
                ' always joined on document keys, with no bNotaCredMovMag variant.
                Call Execute(sSQL, , dbConn)

                sSQL = "UPDATE testpar SET tm_datregin = null, tm_numrgin = 0 " &
                       " FROM prinot" &
                       " INNER JOIN testpar ON prinot.codditt = testpar.codditt" &
                       " AND prinot.pn_tmtipork = testpar.tm_tipork " &
                       " AND prinot.pn_tmanno = testpar.tm_anno" &
                       " AND prinot.pn_tmserie = testpar.tm_serie" &
                       " AND prinot.pn_tmnumdoc = testpar.tm_numdoc " &
                       " WHERE prinot.codditt = " & CStrSQL(strDitta) &
                       " AND pn_datreg = " & CDataSQL(strDatreg) &
                       " AND pn_numreg = " & lNumreg.ToString &
                       " AND pn_tmnumdoc <> 0 AND pn_tmtipreg = 'I'"
                Call Execute(sSQL, , dbConn)

                ' Cash movements linked to this registration are kept but detached: the date
                ' becomes New Date(1900, 1, 1) and the number becomes 0.
                sSQL = "UPDATE movcassa SET " &
                       "mc_datreg = " & CDataSQL(New Date(1900, 1, 1)) &
                       ", mc_numreg = 0 " &
                       " WHERE codditt = " & CStrSQL(strDitta) &
                       " AND mc_datreg = " & CDataSQL(strDatreg) &
                               " AND mc_numreg = " & lNumreg.ToString
                Call Execute(sSQL, , dbConn)

            End If

            ' Both IVA checks run before prinot is deleted, because the second one joins on this
            ' registration's rows. An IVA registration, or nIvaDiff 2, calls InvalidaLiqIVA for
            ' strDatreg when integr is 'N'.
            If Not bModifica Then
                'abbiamo dovuto prima sbrogliare le partite
                If bRegistrazIva = True Or nIvaDiff = 2 Then
                    '8075 - Invalidazione stampa liquidazioni
                    If strPnint = "N" Then InvalidaLiqIVA(strDitta, strDatreg, dbConn)
                End If

                'per gli insoluti va rimosso il flag liquidato in checkliquidazioneiva....e non c'è bisogno di invalidare tutte le liquidazioni
                If (Not bRegistrazIva) AndAlso strPnint = "N" AndAlso ds.Tables("PRINOT").Rows.Count > 0 AndAlso
                    NTSCStr(ds.Tables("PRINOT").Rows(0).Item("xx_tipmov")) = "X" Then

                    ' For a non-IVA registration whose first ds row has xx_tipmov 'X', liquidation
                    ' is invalidated only under one condition. Some prinot row on the same partite
                    ' must use a causale with tb_tipmov 'C', with the account's an_tipo not 'S'
                    ' and pn_numpar not 0.
                    sSQL = "SELECT prinot.pn_causale" & _
                           " FROM prinot" & _
                           " INNER JOIN tabcauc ON prinot.pn_causale = tabcauc.tb_codcauc" & _
                           " INNER JOIN prinot as pnreg ON prinot.codditt = pnreg.codditt AND prinot.pn_conto = pnreg.pn_conto" & _
                           " AND prinot.pn_annpar = pnreg.pn_annpar AND prinot.pn_alfpar = pnreg.pn_alfpar" & _
                           " AND prinot.pn_numpar = pnreg.pn_numpar " & _
                           " INNER JOIN anagra ON pnreg.codditt = anagra.codditt AND pnreg.pn_conto = anagra.an_conto " & _
                           " WHERE pnreg.codditt = " & CStrSQL(strDitta) & " AND pnreg.pn_datreg = " & CDataSQL(strDatreg) & _
                           " AND pnreg.pn_numreg = " & lNumreg.ToString & " AND pnreg.pn_numpar <> 0" & _
                           " AND an_tipo <> 'S' " & _
                           " AND tabcauc.tb_tipmov = 'C'"

                    rs = OpenRecordset(sSQL, , dbConn)
                    If rs.Rows.Count > 0 Then InvalidaLiqIVA(strDitta, strDatreg, dbConn)

                End If

            End If

            ' Runs before prinot is deleted, because it reads the DII year and number from the
            ' registration's own rows.
            If bModDII Then 'in caso di eliminazione registrazione da DII
                Dim rsDII As New DataTable
                sSQL = " SELECT pn_dianno, pn_dinumero, an_tipo FROM prinot" & _
                       " INNER JOIN anagra ON prinot.codditt = anagra.codditt AND prinot.pn_conto = anagra.an_conto" & _
                       " WHERE prinot.codditt = " & CStrSQL(strDitta) & " AND pn_datreg =" & CDataSQL(strDatreg) & _
                       " AND pn_numreg = " & lNumreg & " AND pn_integr = " & CStrSQL(strPnint)
                ' Only the first row is read. If no prinot row with an anagra match exists,
                ' Rows(0) throws and the error leaves through the catch.
                rsDII = OpenRecordset(sSQL, , dbConn)

                ' The closing flag is touched only when both the DII year and number are nonzero.
                If NTSCInt(rsDII.Rows(0).Item("pn_dianno")) <> 0 And NTSCInt(rsDII.Rows(0).Item("pn_dinumero")) <> 0 Then
                    If Not GestisciFlagChiusura("C", strDitta, rsDII.Rows(0).Item("an_tipo").ToString, NTSCInt(rsDII.Rows(0).Item("pn_dianno")), NTSCInt(rsDII.Rows(0).Item("pn_dinumero")), dbConn) Then
                        ' On failure, any open transaction is cancelled and the connection is
                        ' closed before returning False, so none of the deletes below run.
                        If IsInTrans Then AnnullaTrans()
                        dbConn.Close()
                        Return False
                    End If
                End If

            End If

            'pulizia db
            'prinot
            sSQL = "DELETE prinot WHERE codditt = " & CStrSQL(strDitta) &
                      " and pn_datreg =" & CDataSQL(strDatreg) &
                      " And pn_numreg = " & lNumreg.ToString &
                      " and pn_integr = " & CStrSQL(strPnint) & " "
            ' prinot rows are removed only after every update above, because those updates join on
            ' them. Only the given integr value is deleted.
            Call Execute(sSQL, , dbConn)

            'moviva            
            sSQL = "DELETE moviva WHERE codditt = " & CStrSQL(strDitta) &
                   " and mi_datreg =" & CDataSQL(strDatreg) &
                   " And mi_numreg = " & lNumreg.ToString &
                   " and mi_integr = " & CStrSQL(strPnint) & " "
            ' With bNoDelRkIvaDiCassa, moviva rows with mi_tipoivaed 'P' and mi_iednumregr 0
            ' survive the delete.
            If bNoDelRkIvaDiCassa Then sSQL = sSQL & " AND NOT (mi_tipoivaed = 'P' AND mi_iednumregr = 0) " 'Se TB_IVCASS = "2" non si deve cancellare il RK-IVA della registraz. in prima nota
            Call Execute(sSQL, , dbConn)

            'pnnote
            sSQL = "DELETE pnnote WHERE codditt = " & CStrSQL(strDitta) &
            " and py_datreg=" & CDataSQL(strDatreg) &
            " And py_numreg = " & lNumreg.ToString

            ' pnnote is filtered by date and number only, so notes are removed for every integr
            ' value.
            Call Execute(sSQL, , dbConn)


            rsAppo1.Clear()

            ' The extension receives the first fifteen arguments, without bNoDelRkIvaDiCassa and
            ' bModDII. A False result is returned as is, and nothing is rolled back here.
            If Not DeleteReg_Pers(dbConn, strDitta, ds, strDatreg, lNumreg, bModifica, bRegistrazIva, nIvaDiff, strPnint, lConto, nAnnpar, strAlfpar, lNumpar, bGestPrincomp, lContoClientiCRB) Then Return False

            Return True

        Catch ex As Exception

            ' Every failure is wrapped together with the last SQL text built. That text may be the
            ' statement that failed, or one built after the last executed statement.
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError))

        End Try
    End Function
#End Region 'METODI
End Class
