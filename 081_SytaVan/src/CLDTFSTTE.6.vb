' Adds up unpaid due-date amounts that have not been assigned to a bank (sc_codbanc = 0) and posts
' them into the ttsttfte rows of one instance, or returns them row by row for drill-down. One SQL
' query is built on scaden, or on scadenec when requested, joined to the customer master, filtered
' by company, due date, rating, currency, sc_integr and due-date kind, and bucketed by a period
' expression from QueryDate. In totals mode the grouped rows are walked per debit/credit side
' against the period dates in arPeriodi, and each amount becomes an UPDATE of ttsttfte. In
' drill-down mode the ungrouped rows are handed back through dttDrilld.
Imports System.Text
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Partial Public Class CLDTFSTTE
    Inherits CLD__BASE

#Region " Methods "

    ''' <summary>
    ''' Returns True on success; any exception is passed to GestError with the last SQL text, and
    ''' the function then ends without a Return, so it yields False.
    ''' </summary>
    Public Overridable Function RiempiTTSTTFTE_GetImportiScadenNoVeicolati(ByVal strDitta As String, ByVal lIIttsttfte As Integer, _
                                        ByVal strDataDa As String, ByVal strDataA As String, ByVal nGGragg As Integer, _
                                        ByVal dPercinso As Decimal, ByVal bRatingNull As Boolean, ByVal bRating1 As Boolean, _
                                        ByVal bRating2 As Boolean, ByVal bRating3 As Boolean, ByVal bRating4 As Boolean, _
                                        ByVal strIntegr As String, ByVal nCodvalu As Integer, _
                                        Optional ByVal bUsaScadenec As Boolean = False, Optional ByVal bPerDrillDown As Boolean = False, _
                                        Optional ByRef dttDrilld As DataTable = Nothing, Optional ByVal strTiposaldo As String = "I", _
                                        Optional ByVal strTipoScad As String = "T", _
                                        Optional ByRef arPeriodi As ArrayList = Nothing) As Boolean
        Dim strSQL As String = ""
        Dim strSQLBanc As String = ""
        Dim strListacBanc As String = ""
        Dim dttScad As New DataTable
        ' Period cursor: it starts at the range start and is moved forward through arPeriodi while
        ' rows are read.
        Dim dtmdatPeriodo As DateTime = NTSCDate(strDataDa)
        Dim nIdxPeriodoCorrente As Integer = 1
        Dim strTabRifScadenze As String = "scaden"
        Dim strSelectPeriodi As String = ""

        Dim bEsclContoFatt As Boolean = False
        Dim nContoEff As Integer = 0
        Dim nTipoSaldo As Integer = 0 'serve per iterare sui tipi di saldo
        Dim nCauemEff As Integer = 0

        Try

            Dim oOut As Object = Nothing
            ' The ByRef arguments sit at indexes 15 (dttDrilld) and 18 (arPeriodi), so a custom
            ' override can replace them; they are copied back before its result is returned.
            Dim oPars As New ArrayList(New Object() {strDitta, lIIttsttfte, strDataDa, strDataA, nGGragg, _
                                        dPercinso, bRatingNull, bRating1, bRating2, bRating3, bRating4, _
                                        strIntegr, nCodvalu, bUsaScadenec, bPerDrillDown, dttDrilld, _
                                        strTiposaldo, strTipoScad, arPeriodi})
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, oPars, oOut) Then
                dttDrilld = CType(oPars(15), DataTable)
                arPeriodi = CType(oPars(18), ArrayList)
                Return CBool(oOut)
            End If

            ' With scadenec the due-date kind filter is forced off, so the tabnaut join and the
            ' "S"/"N" filters below are never added.
            If bUsaScadenec = True Then
                strTabRifScadenze = "scadenec"
                strTipoScad = "T"
            End If

            ' The same period expression is selected as xx_scad, grouped on and sorted on, so
            ' every grouped row carries exactly one period bucket.
            strSelectPeriodi = QueryDate(arPeriodi, "isnull(sc_dtprevip, sc_datsca)", dtmdatPeriodo, IntSetDate("01/01/1900"), nGGragg, True)

            'Recupera gli importi non veicolati
            strSQL = "SELECT " & IIf(bPerDrillDown = False, "SUM", "").ToString() & "(" & _
                    IIf(nCodvalu = -1, "sc_importo", "sc_impval").ToString()
            ' An expected-collection percentage is taken off only where sc_tippaga is 2 or less;
            ' e.g. amount 1000 with dPercinso 20 gives 1000 - 1000/100*20 = 800, while sc_tippaga
            ' 3 keeps 1000.
            If dPercinso <> 0 Then
                strSQL = strSQL & " - CASE WHEN sc_tippaga > 2 THEN 0 ELSE " & IIf(nCodvalu = -1, "sc_importo", "sc_impval").ToString() & " / 100 * " & CDblSQL(dPercinso) & " END "
            End If
            strSQL = strSQL & ") as xx_importo, " & _
                    "sc_darave, " & strSelectPeriodi & " AS xx_scad "
            ' Drill-down drops the SUM, so each due-date row is returned on its own with its
            ' account, reference and description.
            If bPerDrillDown = True Then
                strSQL = strSQL & ", sc_conto as xx_conto, an_descr1 as xx_desconto, " & _
                        IIf(bUsaScadenec = True, "sc_datsca", "sc_datreg").ToString() & " as xx_datregcg, " & _
                        IIf(bUsaScadenec = True, "sc_progr", "sc_numreg").ToString() & " as xx_numregcg, " & _
                        IIf(bUsaScadenec = True, "'X'", "'S'").ToString() & " as xx_tipo, " & _
                        " 0 as xx_causale, " & IIf(bUsaScadenec = True, "sc_descr", "tb_descauc").ToString() & _
                        " as xx_descr, isnull(sc_dtprevip, sc_datsca) as xx_datscad "
            End If

            strSQL = strSQL & " FROM " & strTabRifScadenze & " INNER JOIN anagra ON " & _
                            strTabRifScadenze & ".codditt = anagra.codditt AND " & _
                            strTabRifScadenze & ".sc_conto = anagra.an_conto " & _
                        " LEFT JOIN tabcauc ON " & strTabRifScadenze & ".sc_causale = tabcauc.tb_codcauc"

            ' tabnaut is joined only when strTipoScad is "S" or "N", because only those filters
            ' read tb_flpagab.
            If strTipoScad <> "T" Then
                strSQL = strSQL & " LEFT JOIN tabnaut ON scaden.sc_codnaut = tabnaut.tb_codnaut "
            End If

            ' Only open items (sc_flsaldato = 'N') due on or before strDataA with a non-zero
            ' amount in the chosen currency column are read; nCodvalu = -1 means the sc_importo
            ' column.
            strSQL = strSQL & " WHERE " & strTabRifScadenze & ".codditt = " & CStrSQL(strDitta) & " AND " & _
                            "sc_flsaldato = 'N' AND sc_datsca <= " & CDataSQL(strDataA) & _
                            " AND sc_codbanc = 0 AND " & IIf(nCodvalu = -1, "sc_importo", "sc_impval").ToString() & " <> 0"

            If strTipoScad = "S" Then
                'solo scadenze a vista
                strSQL = strSQL & " AND (tabnaut.tb_flpagab = 'S' " & _
                                   "OR scaden.sc_codnaut = 0) "
            End If

            If strTipoScad = "N" Then
                'tutte tranne le a vista
                strSQL = strSQL & " AND (tabnaut.tb_flpagab = 'N') "
            End If


            If bUsaScadenec = False Then
                'se usa prima nota
                'verifica che la ditta sia gestita secondo competenza
                ValCodiceDb(strDitta, strDitta, "ANADITAC", "S", "", dttScad, "", "", "")
                ' When the company is not flagged "S" in ac_gestefcc, the effects account and its
                ' registrations are excluded below.
                If NTSCStr(dttScad.Rows(0)("ac_gestefcc")) <> "S" Then
                    bEsclContoFatt = True
                End If

                'recupera le variabili caf eff
                ValCodiceDb("1", strDitta, "TABPECG", "S", "", dttScad, "", "", "")
                ' The effects account and the effects-issue causal come from the TABPECG row and
                ' are used only in the exclusion that follows.
                nContoEff = TrovaContoDaContrEConto(strDitta, NTSCInt(dttScad.Rows(0)("tb_contreff")), NTSCInt(dttScad.Rows(0)("tb_coneff")))
                nCauemEff = NTSCInt(dttScad.Rows(0)("tb_cauemef"))

                dttScad.Clear()

                If bEsclContoFatt = False Then
                    'aggiunge condizioni solo se non deve gestire fatture nei conti effetti
                Else
                    'esclude il conto degli effetti
                    strSQL = strSQL & " AND sc_conto <> " & nContoEff

                    ' Drops every due date whose registration has a prinot line with the effects
                    ' causal on the effects account while some due date on that line is still
                    ' open.
                    strSQL = strSQL & " AND NOT EXISTS (" & _
                        "SELECT * " & _
                            " FROM prinot INNER JOIN scaden AS s1 ON prinot.codditt = s1.codditt" & _
                            " AND prinot.pn_datreg = s1.sc_datreg " & _
                                " AND prinot.pn_numreg = s1.sc_numreg" & _
                                " AND prinot.pn_conto = s1.sc_conto " & _
                        " WHERE prinot.codditt = scaden.codditt" & _
                            " AND prinot.pn_datreg = scaden.sc_datreg " & _
                            " AND prinot.pn_numreg = scaden.sc_numreg " & _
                            " AND prinot.pn_causale = " & nCauemEff & " AND prinot.pn_conto = " & nContoEff & " AND s1.sc_flsaldato = 'N')"
                End If

                ' Accounts of banks whose tb_tiprap is 'D' or 'E' are collected into a comma list
                ' and excluded as counterpart accounts.
                strSQLBanc = "SELECT distinct tb_conbanc " & _
                                    "FROM tabbanc " & _
                                    " WHERE codditt = " & CStrSQL(strDitta) & " AND tb_conbanc <> 0 " & _
                                    " AND tb_tiprap IN ('D', 'E')"

                dttScad = OpenRecordset(strSQLBanc, DBTIPO.DBAZI, Nothing)
                Dim rDr As DataRow

                For Each rDr In dttScad.Rows
                    strListacBanc = strListacBanc & NTSCStr(rDr("tb_conbanc")) & ", "
                Next

                dttScad.Clear()

                If strListacBanc.Length > 0 Then
                    ' Removes the trailing ", " left by the loop; with no bank accounts the NOT IN
                    ' clause is skipped entirely.
                    strListacBanc = strListacBanc.Substring(0, strListacBanc.Length - 2)
                    'aggiunge condizioni
                    strSQL = strSQL & " AND sc_conto NOT IN (" & strListacBanc & ")"
                End If
            Else
                'se usa scadenec
                'nessuna
            End If

            ' Each rating flag left False excludes customers with that rating, a blank rating
            ' standing for the unrated ones.
            If bRatingNull = False Then
                strSQL = strSQL & " AND anagra.an_trating <> ' '"
            End If
            If bRating1 = False Then
                strSQL = strSQL & " AND anagra.an_trating <> '1'"
            End If
            If bRating2 = False Then
                strSQL = strSQL & " AND anagra.an_trating <> '2'"
            End If
            If bRating3 = False Then
                strSQL = strSQL & " AND anagra.an_trating <> '3'"
            End If
            If bRating4 = False Then
                strSQL = strSQL & " AND anagra.an_trating <> '4'"
            End If

            If nCodvalu <> -1 Then
                strSQL = strSQL & " AND sc_codvalu = " & nCodvalu.ToString()
            End If
            ' sc_integr is filtered only when strIntegr is not "E"; "E" keeps every value.
            If strIntegr <> "E" Then 'non occorre filtrare sul dato esterno
                strSQL = strSQL & " AND sc_integr = " & CStrSQL(strIntegr)
            End If

            ' Totals mode groups by side and period; drill-down instead restricts to one side, "I"
            ' mapping to debit 'D' and anything else to credit 'A'.
            If bPerDrillDown = False Then
                strSQL = strSQL & " GROUP BY sc_darave, " & strSelectPeriodi
            Else
                strSQL = strSQL & " AND sc_darave = '" & IIf(strTiposaldo = "I", "D", "A").ToString() & "'"

                ' When the start date is after the end date no lower bound on the due date is
                ' applied.
                If (NTSCDate(strDataDa) > NTSCDate(strDataA)) Then
                    'non eseguo il filtro time!!!
                Else
                    strSQL = strSQL & " AND isnull(sc_dtprevip, sc_datsca) >= " & CDataSQL(dtmdatPeriodo)
                End If

            End If

            strSQL = strSQL & " ORDER BY " & strSelectPeriodi


            dttScad = OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing)

            If bPerDrillDown = False Then
                ' Pass 0 reads debit rows into the 'I' balance row and pass 1 reads credit rows
                ' into the 'P' row; the period cursor is reset for each pass.
                For nTipoSaldo = 0 To 1 'iniziale e progressivo
                    nIdxPeriodoCorrente = 1
                    dtmdatPeriodo = NTSCDate(strDataDa)

                    ' Rows are sorted by period ascending, so the cursor below only ever has to
                    ' move forward within a pass.
                    Dim rS() As DataRow = dttScad.Select("sc_darave = " & IIf(nTipoSaldo = 1, "'A'", "'D'").ToString(), "xx_scad ASC")
                    For nIdx As Integer = 0 To rS.Length - 1

                        Dim rDr As DataRow = rS(nIdx)

                        ' Advances to the first period whose date is not before the row's bucket;
                        ' e.g. a bucket after strDataDa but not after arPeriodi(1) stops with the
                        ' index at 2.
                        While (NTSCDate(rDr("xx_scad")) > dtmdatPeriodo)
                            dtmdatPeriodo = NTSCDate(arPeriodi(nIdxPeriodoCorrente))
                            nIdxPeriodoCorrente = nIdxPeriodoCorrente + 1
                        End While

                        Dim aUpdSql As New StringBuilder
                        Dim aUpdSqlPeriodi As New StringBuilder

                        ' Buckets equal to the 01/01/1900 base date passed to QueryDate go to
                        ' tt_fido instead of the period columns.
                        If NTSCDate(rDr("xx_scad")) = NTSCDate(IntSetDate("01/01/1900")) Then
                            aUpdSql.Append("tt_fido = tt_fido + " & CDblSQL(NTSCDec(rDr("xx_importo"))))
                        Else
                            ' The amount is added to its own period column and every later one up
                            ' to tt_imp12, so the columns hold running totals; an index above 12
                            ' adds nothing.
                            For nIdxPeriodo As Integer = nIdxPeriodoCorrente To 12
                                aUpdSqlPeriodi.Append(" tt_imp" & nIdxPeriodo.ToString() & " = tt_imp" & nIdxPeriodo.ToString() & " + " & CDblSQL(NTSCDec(rDr("xx_importo"))) & ", ")
                            Next
                            If aUpdSqlPeriodi.Length > 0 Then
                                ' Strips the final ", " so the SET list is valid SQL.
                                aUpdSqlPeriodi.Remove(aUpdSqlPeriodi.Length - 2, 2)
                            End If

                        End If

                        ' No UPDATE is sent when neither tt_fido nor any period column was
                        ' touched.
                        If aUpdSql.Length > 0 OrElse aUpdSqlPeriodi.Length > 0 Then
                            strSQL = "UPDATE ttsttfte SET "

                            strSQL = strSQL & aUpdSql.ToString() & aUpdSqlPeriodi.ToString()

                            ' Targets the single ttsttfte row of this company, instance id and
                            ' balance kind.
                            strSQL = strSQL & " WHERE codditt = " & CStrSQL(strDitta) & _
                                                " AND instid = " & CStr(lIIttsttfte) & " AND tt_tiposaldo = " & IIf(nTipoSaldo = 1, "'P'", "'I'").ToString()

                            Execute(strSQL, DBTIPO.DBAZI, Nothing)
                        End If

                    Next

                Next
            Else

                ' The period column is renamed to xx_datreg for the drill-down consumer.
                dttScad.Columns("xx_scad").ColumnName = "xx_datreg"

                ' From prima nota the table replaces dttDrilld as an independent copy, so clearing
                ' dttScad later leaves it intact; from scadenec rows are appended, so the caller
                ' must already have supplied dttDrilld with matching columns.
                If bUsaScadenec = False Then
                    dttDrilld = dttScad.Copy()
                Else
                    Dim rSrc As DataRow

                    For Each rSrc In dttScad.Rows
                        dttDrilld.ImportRow(rSrc)
                    Next
                End If

            End If


            Return True

        Catch exc As Exception
            Dim strerrore As String = GestError(exc, Me, strSQL, oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            dttScad.Clear()
        End Try

    End Function

#End Region

End Class
