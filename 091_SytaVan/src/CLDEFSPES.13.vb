' Builds an extraction query by appending a long filter to a query supplied by the caller, runs it
' against the company database, and turns each result row into an "FN" row of the caller's SPRIGHE
' table. Each new output row takes the next value of lProgr. A result row that repeats the
' registration date, registration number and xx_ftfig of the row just before it is not added; its
' amounts are summed into the last output row. After all rows are built, "FN" rows with sp_tipmov
' "C" whose absolute total is below the threshold are deleted. A registered custom class can take
' over the whole call before any of this runs.
Imports System.Data.Common
Imports System.IO

Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Math
Imports System.Data.SqlClient
Imports Microsoft.Win32

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP


Partial Public Class CLDEFSPES
    Inherits CLD__BASE

#Region " Dichiarazioni "

#End Region

#Region " Metodi spesometro vecchio tracciato "

    ''' <summary>
    ''' Returns True when it finishes and rethrows any failure wrapped in NTSException. lProgr is
    ''' both read and written: numbering continues from the caller's value. Rows are added to ds in
    ''' place, so ds must already hold a SPRIGHE table with every column written below. Only the
    ''' nUsa values 0 and 1 append the column-specific filter fragments: 0 tests the numeric
    ''' tb_tipiva and 1 tests tb_estrdat2.
    ''' </summary>
    Public Overridable Function EstraiDatiFN(ByVal strDitta As String, ByVal lIdelab As Integer, _
                                             ByVal strQueryEstrazione As String, _
                                             ByVal bConsentiPIeCFNulli As Boolean, _
                                             ByVal nUsa As Integer, ByVal dSogliaMinima As Decimal, _
                                             ByRef lProgr As Integer, _
                                             ByRef ds As DataSet, _
                                             ByVal bVenditeRSM As Boolean) As Boolean
        Dim lRow As Integer = 0
        Dim nPosition As Integer
        Dim strSQL As String = ""
        Dim dtEstrazione As New DataTable
        Dim dtEstrazioneCorrispettivi As New DataTable

        Dim strWHEREIntra As String = ""

        Try

            '-- inizio interception personalizzazione --
            Dim objColParam As New ArrayList(New Object() {strDitta, _
                                                           lIdelab, _
                                                           strQueryEstrazione, _
                                                           bConsentiPIeCFNulli, _
                                                           nUsa, _
                                                           dSogliaMinima, _
                                                           lProgr, _
                                                           ds, _
                                                           bVenditeRSM})
            Dim objRetVal As Object = Nothing
            ' The arguments travel in objColParam in declaration order. When the custom
            ' implementation handles the call, the ByRef values are read back from that list,
            ' lProgr from index 6 and ds from index 7, and its return value becomes this method's
            ' result. Any change to the parameter order must keep these indexes in step.
            If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, _
                                                  Me, _
                                                  MethodInfo.GetCurrentMethod, _
                                                  objColParam, _
                                                  objRetVal) Then
                lProgr = NTSCInt(objColParam(6))
                ds = CType(objColParam(7), DataSet)
                Return CBool(objRetVal)
            End If
            '-- fine interception personalizzazione --


            strWHEREIntra = " AND tb_tdociva IN ('1', '4') AND ((mi_tregiva = 'V' AND tb_tipreg2 = ' ') OR (mi_tregiva = 'C'))" & _
              " AND ((((((an_tpsogiva = 'E' OR (an_tpsogiva = 'I' AND tabstat.tb_siglacee = 'HR' AND mi_datreg3 < " & CDataSQL(IntSetDate("01/07/2013")) & "))" & _
              " AND mi_flcee = 'S' AND (tabstat.tb_codnaz IS NULL OR tabstat.tb_codnaz <> 'S') AND (an_codnscol IS NULL OR an_codnscol <> 'EORI'))"

            ' The filter opens many nested parentheses, and each later fragment closes some of
            ' them. The fragments must therefore be appended in exactly this order for the final
            ' WHERE text to balance.
            Select Case nUsa
                Case 0
                    strWHEREIntra = strWHEREIntra & " AND tb_tipiva IN (2, 3))"
                Case 1
                    strWHEREIntra = strWHEREIntra & " AND (tb_estrdat2 IS NULL OR tb_estrdat2 IN ('2', '3')))"
            End Select

            ' This alternative sits inside the same group as the first one. Rows whose an_codnscol
            ' is 'PRBL' qualify for an_tpsogiva 'E', 'I' or 'R' without the mi_flcee and nation
            ' tests.
            strWHEREIntra = strWHEREIntra & " OR (an_tpsogiva IN ('E', 'I', 'R') AND an_codnscol = 'PRBL'))"

            'Esportazioni ed importazioni non documentate.
            Select Case nUsa
                Case 0
                    strWHEREIntra = strWHEREIntra & " AND tb_tipiva NOT IN (4, 8))"
                Case 1
                    strWHEREIntra = strWHEREIntra & " AND (tb_estrdat2 IS NULL OR tb_estrdat2 <> '6'))"
            End Select

            '-- Aggiunta OR con Soggetti UE/non UE con servizi da imponibile
            strWHEREIntra = strWHEREIntra & " OR (mi_flcee IN ('M', 'S') AND (" & _
                            "((an_tpsogiva = 'E' OR (an_tpsogiva = 'I' AND tabstat.tb_siglacee = 'HR' AND mi_datreg3 < " & CDataSQL(IntSetDate("01/07/2013")) & "))" & _
                            " AND (tabstat.tb_codnaz IS NULL OR tabstat.tb_codnaz <> 'S') AND (an_codnscol IS NULL OR an_codnscol <> 'EORI'))"

            ' In this branch, mi_flcee may be 'M' or 'S'. The tb_tipiva/tb_estrdat2 test is the
            ' opposite kind of check from the first branch: it keeps type 1 instead of types 2 and
            ' 3.
            Select Case nUsa
                Case 0
                    strWHEREIntra = strWHEREIntra & " AND tb_tipiva = 1))"
                Case 1
                    strWHEREIntra = strWHEREIntra & " AND (tb_estrdat2 IS NULL OR tb_estrdat2 IN ('1', '4'))))"
            End Select
            '-- Aggiunta OR con Riparazioni e GIA
            strWHEREIntra = strWHEREIntra & " OR (an_tpsogiva = 'R' AND (an_codnscol IS NULL OR (an_codnscol <> 'EORI' AND an_codnscol <> 'PRBL')) AND mi_datreg3 >= " & CDataSQL(IntSetDate("24/02/2014"))

            ' Excluding mi_flcee 'M' here affects only the an_tpsogiva 'R' alternative. The other
            ' alternatives still admit 'M' through their own conditions.
            If Not bVenditeRSM Then strWHEREIntra = strWHEREIntra & " AND mi_flcee <> 'M'"

            Select Case nUsa
                Case 0
                    strWHEREIntra = strWHEREIntra & " AND tb_tipiva NOT IN (4, 8)))"
                Case 1
                    strWHEREIntra = strWHEREIntra & " AND (tb_estrdat2 IS NULL OR tb_estrdat2 <> '6')))"
            End Select

            ' The database release is reduced to the integer value of its first two characters, so
            ' a release beginning "20" gives 20 and a release beginning "21" gives 21. Below 21,
            ' the whole filter is appended once, after the entire query.
            If NTSCInt(Left(CType(oApp.Db, CLA__DBAS).Release.ToString, 2)) < 21 Then
                strSQL = strQueryEstrazione & strWHEREIntra
            Else
                ' From 21 on, the query is split at the first " UNION " (case-sensitive binary
                ' search). The first part gets strWHEREIntra. The second part starts 7 characters
                ' later, skipping the length of " UNION ", and gets a copy of the filter that
                ' tests mi_datreg instead of mi_datreg3. Any change to the filter must be made in
                ' both copies.
                strSQL = Mid(strQueryEstrazione, 1, InStr(1, strQueryEstrazione, " UNION ", CompareMethod.Binary) - 1) & strWHEREIntra & " UNION " & _
                         Mid(strQueryEstrazione, InStr(1, strQueryEstrazione, " UNION ", CompareMethod.Binary) + 7) & _
                         " AND tb_tdociva IN ('1', '4') AND ((mi_tregiva = 'V' AND tb_tipreg2 = ' ') OR (mi_tregiva = 'C'))" & _
                         " AND ((((((an_tpsogiva = 'E' OR (an_tpsogiva = 'I' AND tabstat.tb_siglacee = 'HR' AND mi_datreg < " & CDataSQL(IntSetDate("01/07/2013")) & "))" & _
                         " AND mi_flcee = 'S' AND (tabstat.tb_codnaz IS NULL OR tabstat.tb_codnaz <> 'S') AND (an_codnscol IS NULL OR an_codnscol <> 'EORI'))"

                Select Case nUsa
                    Case 0
                        strSQL = strSQL & " AND tb_tipiva IN (2, 3))"
                    Case 1
                        strSQL = strSQL & " AND (tb_estrdat2 IS NULL OR tb_estrdat2 IN ('2', '3')))"
                End Select

                strSQL = strSQL & " OR (an_tpsogiva IN ('E', 'I', 'R') AND an_codnscol = 'PRBL'))"

                'Esportazioni ed importazioni non documentate.
                Select Case nUsa
                    Case 0
                        strSQL = strSQL & " AND tb_tipiva NOT IN (4, 8))"
                    Case 1
                        strSQL = strSQL & " AND (tb_estrdat2 IS NULL OR tb_estrdat2 <> '6'))"
                End Select

                '-- Aggiunta OR con Soggetti UE/non UE con servizi da imponibile
                strSQL = strSQL & " OR (mi_flcee IN ('M', 'S') AND (" & _
                                "((an_tpsogiva = 'E' OR (an_tpsogiva = 'I' AND tabstat.tb_siglacee = 'HR' AND mi_datreg < " & CDataSQL(IntSetDate("01/07/2013")) & "))" & _
                                " AND (tabstat.tb_codnaz IS NULL OR tabstat.tb_codnaz <> 'S') AND (an_codnscol IS NULL OR an_codnscol <> 'EORI'))"

                Select Case nUsa
                    Case 0
                        strSQL = strSQL & " AND tb_tipiva = 1))"
                    Case 1
                        strSQL = strSQL & " AND (tb_estrdat2 IS NULL OR tb_estrdat2 IN ('1', '4'))))"
                End Select
                '-- Aggiunta OR con Riparazioni e GIA
                strSQL = strSQL & " OR (an_tpsogiva = 'R' AND (an_codnscol IS NULL OR (an_codnscol <> 'EORI' AND an_codnscol <> 'PRBL')) AND mi_datreg >= " & CDataSQL(IntSetDate("24/02/2014"))

                If Not bVenditeRSM Then strSQL = strSQL & " AND mi_flcee <> 'M'"

                Select Case nUsa
                    Case 0
                        strSQL = strSQL & " AND tb_tipiva NOT IN (4, 8)))"
                    Case 1
                        strSQL = strSQL & " AND (tb_estrdat2 IS NULL OR tb_estrdat2 <> '6')))"
                End Select
            End If
            ' strOrderBy decides the row order. The merge below compares each row only with the
            ' one directly before it, so rows with the same key merge only if this ordering puts
            ' them next to each other.
            strSQL = strSQL & strOrderBy

            ' The query runs on the company database (DBAZI).
            dtEstrazione = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)



            For lRow = 0 To dtEstrazione.Rows.Count - 1
                ' The first row can never merge. For later rows, all three values (mi_datreg,
                ' mi_numreg and xx_ftfig) must match the previous row.
                If lRow > 0 Then
                    If NTSCDate(dtEstrazione.Rows(lRow - 1).Item("mi_datreg")) = NTSCDate(dtEstrazione.Rows(lRow).Item("mi_datreg")) _
                       And NTSCInt(dtEstrazione.Rows(lRow - 1).Item("mi_numreg")) = NTSCInt(dtEstrazione.Rows(lRow).Item("mi_numreg")) _
                       And NTSCStr(dtEstrazione.Rows(lRow - 1).Item("xx_ftfig")) = NTSCStr(dtEstrazione.Rows(lRow).Item("xx_ftfig")) Then
                        ' The last SPRIGHE row is the one written for the previous result row,
                        ' because a merged row never adds a new row. The amounts therefore build
                        ' up on that single output row.
                        With ds.Tables("SPRIGHE").Rows(ds.Tables("SPRIGHE").Rows.Count - 1)
                            ' For tb_tdociva "4", the tax is folded into the taxable amount and
                            ' sp_impostaatt is left as it is. For example, taxable 100 and tax 22
                            ' add 122 to sp_imponibatt and nothing to sp_impostaatt.
                            If NTSCStr(dtEstrazione.Rows(lRow).Item("tb_tdociva")) = "4" Then
                                .Item("sp_imponibatt") = NTSCDec(.Item("sp_imponibatt")) + NTSCDec(dtEstrazione.Rows(lRow).Item("mi_imponib")) + NTSCDec(dtEstrazione.Rows(lRow).Item("mi_importo"))
                            Else
                                .Item("sp_imponibatt") = NTSCDec(.Item("sp_imponibatt")) + NTSCDec(dtEstrazione.Rows(lRow).Item("mi_imponib"))
                                .Item("sp_impostaatt") = NTSCDec(.Item("sp_impostaatt")) + NTSCDec(dtEstrazione.Rows(lRow).Item("mi_importo"))
                            End If
                        End With
                        ' The jump skips creating a row but still reaches the AcceptChanges call
                        ' at the label.
                        GoTo nextidx
                    End If
                End If

                ' lProgr grows only when a new output row is created, so merged rows do not use up
                ' numbers.
                lProgr = lProgr + 1

                ds.Tables("SPRIGHE").Rows.Add()
                With ds.Tables("SPRIGHE").Rows(ds.Tables("SPRIGHE").Rows.Count - 1)

                    .Item("codditt") = strDitta
                    .Item("sp_progr") = lProgr
                    .Item("sp_idelab") = lIdelab

                    .Item("sp_quadro") = "FN"
                    .Item("sp_tipmov") = NTSCStr(dtEstrazione.Rows(lRow).Item("mi_tregiva"))
                    ' The codes "1" to "4" map to F, N, D and C. Any other code leaves sp_tipdoc
                    ' unset.
                    Select Case NTSCStr(dtEstrazione.Rows(lRow).Item("tb_tdociva"))
                        Case "1"
                            .Item("sp_tipdoc") = "F"
                        Case "2"
                            .Item("sp_tipdoc") = "N"
                        Case "3"
                            .Item("sp_tipdoc") = "D"
                        Case "4"
                            .Item("sp_tipdoc") = "C"
                    End Select
                    ' The same an_conto value is stored twice: as text in sp_idenCF and as an
                    ' integer in sp_conto.
                    .Item("sp_idenCF") = NTSCStr(dtEstrazione.Rows(lRow).Item("an_conto"))
                    .Item("sp_tipoconto") = NTSCStr(dtEstrazione.Rows(lRow).Item("an_tipo"))
                    .Item("sp_conto") = NTSCInt(dtEstrazione.Rows(lRow).Item("an_conto"))
                    ' The two state fields start at 0 and are overwritten only below, and only
                    ' when tb_cod770 is not empty.
                    .Item("sp_picfok") = "S"
                    .Item("sp_statestnasc") = 0
                    .Item("sp_statest") = 0

                    ' "F" fills the name and birth fields, while "G" fills the company name and
                    ' address fields. Any other an_persfg value fills neither set.
                    Select Case NTSCStr(dtEstrazione.Rows(lRow).Item("an_persfg"))
                        Case "F"
                            .Item("sp_cognome") = NTSCStr(dtEstrazione.Rows(lRow).Item("an_cognome"))
                            .Item("sp_nome") = NTSCStr(dtEstrazione.Rows(lRow).Item("an_nome"))
                            If NTSCStr(dtEstrazione.Rows(lRow).Item("an_datnasc")).Trim <> "" Then
                                .Item("sp_datanasc") = NTSCStr(dtEstrazione.Rows(lRow).Item("an_datnasc"))
                            End If
                            .Item("sp_comuest") = NTSCStr(dtEstrazione.Rows(lRow).Item("an_citnasc"))
                            .Item("sp_provest") = NTSCStr(dtEstrazione.Rows(lRow).Item("an_pronasc"))
                            If NTSCStr(dtEstrazione.Rows(lRow).Item("tb_cod770")) <> "" Then
                                .Item("sp_statestnasc") = NTSCInt(dtEstrazione.Rows(lRow).Item("tb_cod770"))
                            End If
                        Case "G"
                            .Item("sp_ragsoc") = NTSCStr(dtEstrazione.Rows(lRow).Item("an_descr1"))
                            .Item("sp_cittest") = NTSCStr(dtEstrazione.Rows(lRow).Item("an_citta"))
                            If NTSCStr(dtEstrazione.Rows(lRow).Item("tb_cod770")) <> "" Then
                                .Item("sp_statest") = NTSCInt(dtEstrazione.Rows(lRow).Item("tb_cod770"))
                            End If
                            ' Before release 21, the address is cut to its first 50 characters.
                            ' For example, a 60-character an_indir keeps only its first 50.
                            If NTSCInt(Left(CType(oApp.Db, CLA__DBAS).Release.ToString, 2)) < 21 Then
                                .Item("sp_indirest") = IIf(NTSCStr(dtEstrazione.Rows(lRow).Item("an_indir")).Length > 50, Left(NTSCStr(dtEstrazione.Rows(lRow).Item("an_indir")), 50), NTSCStr(dtEstrazione.Rows(lRow).Item("an_indir"))).ToString
                            Else
                                .Item("sp_indirest") = NTSCStr(dtEstrazione.Rows(lRow).Item("an_indir"))
                            End If
                    End Select

                    ' A blank mi_datdoc leaves sp_datdoc untouched rather than storing an empty
                    ' string.
                    If NTSCStr(dtEstrazione.Rows(lRow).Item("mi_datdoc")).Trim <> "" Then
                        .Item("sp_datdoc") = NTSCStr(dtEstrazione.Rows(lRow).Item("mi_datdoc"))
                    End If
                    ' sp_datreg comes from mi_datreg3, while sp_datregpn below comes from
                    ' mi_datreg. The two can therefore differ.
                    .Item("sp_datreg") = NTSCStr(dtEstrazione.Rows(lRow).Item("mi_datreg3"))
                    ' When tb_tipreg2 is anything other than a single space, the document series
                    ' and number come from mi_alfpar/mi_numpar instead of mi_alfdoc/mi_numdoc.
                    If NTSCStr(dtEstrazione.Rows(lRow).Item("tb_tipreg2")) <> " " Then
                        .Item("sp_alfdoc") = NTSCStr(dtEstrazione.Rows(lRow).Item("mi_alfpar"))
                        .Item("sp_numdoc") = NTSCInt(dtEstrazione.Rows(lRow).Item("mi_numpar"))
                    Else
                        .Item("sp_alfdoc") = NTSCStr(dtEstrazione.Rows(lRow).Item("mi_alfdoc"))
                        .Item("sp_numdoc") = NTSCInt(dtEstrazione.Rows(lRow).Item("mi_numdoc"))
                    End If

                    ' The mi_flcee values 'M' and 'S' both become a blank sp_nolleas. Every other
                    ' value is copied unchanged.
                    Select Case NTSCStr(dtEstrazione.Rows(lRow).Item("mi_flcee"))
                        Case "M", "S"
                            .Item("sp_nolleas") = " "
                        Case Else
                            .Item("sp_nolleas") = NTSCStr(dtEstrazione.Rows(lRow).Item("mi_flcee"))
                    End Select

                    .Item("sp_ivanonesp") = "N"
                    .Item("sp_revcharge") = "N"
                    .Item("sp_autfatt") = "N"
                    'aggiunta 26/03/2013 Aggiunta condizione per attività e passive (nota credito)
                    If NTSCStr(dtEstrazione.Rows(lRow).Item("tb_tdociva")) = "4" Then
                        ' This matches the merge branch above: for code "4", the tax joins the
                        ' taxable amount, and sp_impostaatt starts at 0.
                        .Item("sp_imponibatt") = NTSCDec(dtEstrazione.Rows(lRow).Item("mi_imponib")) + NTSCDec(dtEstrazione.Rows(lRow).Item("mi_importo"))
                        .Item("sp_impostaatt") = 0
                    Else
                        .Item("sp_imponibatt") = NTSCDec(dtEstrazione.Rows(lRow).Item("mi_imponib"))
                        .Item("sp_impostaatt") = NTSCDec(dtEstrazione.Rows(lRow).Item("mi_importo"))
                    End If

                    ' All other amount fields start at zero. Only sp_imponibatt and sp_impostaatt
                    ' are filled by this extraction.
                    .Item("sp_ivanonespatt") = 0
                    .Item("sp_impserv") = 0
                    .Item("sp_imponibvaratt") = 0
                    .Item("sp_impvaratt") = 0

                    .Item("sp_imponibpass") = 0
                    .Item("sp_impostapass") = 0
                    .Item("sp_ivanonesppass") = 0
                    .Item("sp_imponibvarpass") = 0
                    .Item("sp_impvarpass") = 0

                    .Item("sp_tipopbl") = " "
                    .Item("sp_datregpn") = NTSCStr(dtEstrazione.Rows(lRow).Item("mi_datreg"))
                    .Item("sp_numregpn") = NTSCInt(dtEstrazione.Rows(lRow).Item("mi_numreg"))
                    .Item("sp_insmanuale") = "N"
                    .Item("sp_opattiveman") = 0
                    .Item("sp_oppassiveman") = 0
                    .Item("sp_riepilogativo") = "N"
                    ' The debit/credit flag is copied into xx_darave.
                    .Item("xx_darave") = NTSCStr(dtEstrazione.Rows(lRow).Item("mi_darave"))

                    ' sp_ftfg is filled only from release 21. The merge test at the top reads
                    ' xx_ftfig on every release, so the result set must contain that column even
                    ' when this copy is skipped.
                    If NTSCInt(Left(CType(oApp.Db, CLA__DBAS).Release.ToString, 2)) >= 21 Then
                        .Item("sp_ftfg") = NTSCStr(dtEstrazione.Rows(lRow).Item("xx_ftfig"))
                    End If

                End With
nextidx:
                ' The row is committed on every pass, whether it was newly added or merged.
                ds.Tables("SPRIGHE").AcceptChanges()
            Next

            'Rimozione della linea in cui compare una differenza che porti gli importi a zero.
            'è necessario eseguire la rimozione successivamente particolarmente per la gestione
            'dei file esteri (collegato non alla nazione ma al pagamento) che devono essere comunque
            'spostati in coda al file XML nonostante la possibile rimozione.
            For lIndex As Integer = ds.Tables("SPRIGHE").Rows.Count - 1 To 0 Step -1

                ' The scan runs over the whole SPRIGHE table, so it also covers rows that were
                ' there before this call. It walks backwards from the last row.
                With ds.Tables("SPRIGHE").Rows(lIndex)
                    ' For example, with a threshold of 1, amounts 0.50 and 0.20 give 0.70 and the
                    ' row is deleted. Amounts -3 and 2.40 give an absolute value of 0.60 and are
                    ' also deleted. A threshold of 0 never deletes, because an absolute value is
                    ' never below 0.
                    If NTSCStr(.Item("sp_quadro")) = "FN" And _
                       NTSCStr(.Item("sp_tipmov")) = "C" And _
                       Math.Abs(NTSCDec(.Item("sp_imponibatt")) + NTSCDec(.Item("sp_impostaatt"))) < dSogliaMinima Then
                        .Delete()
                    End If
                End With

            Next
            ' Delete only marks the rows. This AcceptChanges call is what actually removes them
            ' from the table.
            ds.Tables("SPRIGHE").AcceptChanges()

            Return True

        Catch ex As System.Exception
            'richiama la gestione dell'errore
            Throw New NTSException(GestError(ex, Me, "EstraiDatiFN" & vbCrLf & strSQL, oApp.InfoError, "", False))
        Finally
            ' The Finally block clears and disposes both working tables on success and on failure.
            ' ds is the caller's and is left as it is.
            dtEstrazione.Clear()
            dtEstrazione.Dispose()

            dtEstrazioneCorrispettivi.Clear()
            dtEstrazioneCorrispettivi.Dispose()

        End Try

    End Function


#End Region

End Class
