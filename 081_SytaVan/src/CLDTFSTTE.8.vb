' Builds and fills the ttsttfte work table for one company code (codditt) and one run instance
' (instid) of a cash-flow report. RiempiTTSTTFTE_Cashflow first resets the instance and inserts
' skeleton rows: per-voice rows, per-group rows and single total rows. The
' RiempiTTSTTFTE_Cashflow_Daticerti overloads read three sources: ledger entries (prinot), open
' due items (scaden) and settled bank-presented due items. They then either sum amounts by voice
' code and period and pass them to RiempiTTSTTFTE_UpdateTTSTTFTE, or return the detail rows in a
' drill-down table. Shorter overloads fill in default arguments and forward to longer ones, and
' each full overload offers the call to CheckInvokeCustomFunction first.
' RiempiTTSTTFTE_Cashflow_CheckCliforn lists accounts that have due items in the date range but no
' voice code.
Imports System.Data.Common
Imports SytaVan.CLN__STD

Imports System.Data.SqlClient
Imports SytaVan.CLN_CFO
Imports SytaVan.CLE__APP
Imports vb = Microsoft.VisualBasic

Partial Public Class CLDTFSTTE
	Inherits CLD__BASE

		''/// <summary>
        ''/// Funzione che riempie la tabella TTSTTFTE relativamente alle voci flussi non presenti causa parametro
		''/// presenti in Presunti
        ''/// </summary>
		''/// <param name="strVoceDa">Voce da...</param>
		''/// <param name="strVoceA">Voce a...</param>
		''/// <history>
		''/// 	08/11/2005	Created
		''/// </history>
		Public Overridable Function RiempiTTSTTFTE_Cashflow(ByVal strDitta As String, ByVal lIIttsttfte As Integer, ByVal strVoceDa As String, ByVal strVoceA As String) As Boolean
            Dim lRecord As Integer
            Dim strSQL As String = ""

			lRecord = 0

			Try
				' Runs before every insert below, so the skeleton is built on the rows
				' ResetTblInstId leaves for this instance id.
				ResetTblInstId("TTSTTFTE", False, lIIttsttfte)

                'insert dei "totali parziali di voce" con natura 0 (affluss)
                'insert dei "totali parziali di voce" con natura 1 (deflss)
                'insert dei "totali globali" [B]
                'insert dei "totali globali" [C]
                'insert dei "totali di saldo" [D]
                'insert dei "totali di flusso" [F]

				strSQL = "INSERT INTO ttsttfte (codditt, instid, tt_tipork, tt_tiposaldo, tt_codvfgr, tt_codvfde, tt_origine) " & _
                         "SELECT " & CStrSQL(strDitta) & ", " & lIIttsttfte.ToString & ", " & _
						 	" CASE WHEN tb_flcashflow = 'S' THEN 0 ELSE 1 END, 'A', tb_codvfgr, tb_codvfde, ' ' " & _
						 		" FROM tabvfgr INNER JOIN tabvfde ON tabvfgr.tb_codvfgr = tabvfde.tb_codvfgrp" & _
									" WHERE tb_codvfgr BETWEEN " & CStrSQL(strVoceDa) & " AND " & CStrSQL(strVoceA)
				' Inserts one 'A' row for each detail voice (tabvfde) whose group code (tabvfgr)
				' lies in the inclusive range strVoceDa..strVoceA. tt_tipork is 0 when the group's
				' tb_flcashflow is 'S' and 1 otherwise. tt_origine is blank here.
				lRecord = Execute(strSQL)

				strSQL = "INSERT INTO ttsttfte (codditt, instid, tt_tipork, tt_tiposaldo, tt_codvfgr, tt_codvfde, tt_origine) " & _
                         "SELECT " & CStrSQL(strDitta) & ", " & lIIttsttfte.ToString & ", " & _
                                " CASE WHEN tb_flcashflow = 'S' THEN 0 ELSE 1 END, 'A', tb_codvfgr, tb_codvfde, 'X' " & _
						 		" FROM tabvfgr INNER JOIN tabvfde ON tabvfgr.tb_codvfgr = tabvfde.tb_codvfgrp" & _
									" WHERE tb_codvfgr BETWEEN " & CStrSQL(strVoceDa) & " AND " & CStrSQL(strVoceA)
				' Repeats the same 'A' rows with tt_origine 'X', so each detail voice in range
				' ends up with two rows, one per origin value.
				lRecord = Execute(strSQL)

				strSQL = "INSERT INTO ttsttfte (codditt, instid, tt_tipork, tt_tiposaldo, tt_codvfgr, tt_codvfde) " & _
                         "SELECT " & CStrSQL(strDitta) & ", " & lIIttsttfte.ToString & ", " & _
                                " CASE WHEN tb_flcashflow = 'S' THEN 0 ELSE 1 END, 'B', tb_codvfgr, 'ZZZZ' " & _
												" FROM tabvfgr " & _
														" WHERE tb_codvfgr BETWEEN " & CStrSQL(strVoceDa) & " AND " & CStrSQL(strVoceA)
				' Adds one 'B' row per group in range, with the fixed detail code 'ZZZZ'; three
				' groups in range give three 'B' rows. tt_origine is not listed, so it takes the
				' column's default.
				lRecord = Execute(strSQL)

                strSQL = "INSERT INTO ttsttfte (codditt, instid, tt_tipork, tt_tiposaldo, tt_codvfgr, tt_codvfde) " & _
                         "SELECT codditt, instid, tt_tipork, 'BZ', 'ZZ', 'ZZZZ' " & _
                                " FROM ttsttfte " & _
                                        " WHERE codditt = " & CStrSQL(strDitta) & " AND instid = " & lIIttsttfte & " AND tt_tipork = 0 AND tt_tiposaldo = 'B' " & _
                                                "GROUP BY codditt, instid, tt_tipork"
                ' The GROUP BY collapses all type-0 'B' rows of this instance into a single 'BZ'
                ' row. No 'BZ' row appears when no group in range has tb_flcashflow 'S'.
                lRecord = Execute(strSQL)

                strSQL = "INSERT INTO ttsttfte (codditt, instid, tt_tipork, tt_tiposaldo, tt_codvfgr, tt_codvfde) " & _
                         "SELECT codditt, instid, tt_tipork, 'C', 'ZZ', 'ZZZZ' " & _
                                 " FROM ttsttfte " & _
                                         " WHERE codditt = " & CStrSQL(strDitta) & " AND instid = " & lIIttsttfte & " AND tt_tipork = 0 AND tt_tiposaldo = 'B' " & _
                                                 "GROUP BY codditt, instid, tt_tipork"
                ' Adds one 'C' row under the same condition as 'BZ': at least one type-0 'B' row
                ' must exist.
                lRecord = Execute(strSQL)

                strSQL = "INSERT INTO ttsttfte (codditt, instid, tt_tipork, tt_tiposaldo, tt_codvfgr, tt_codvfde) " & _
                         "SELECT codditt, instid, 1, 'D', 'ZZ', 'ZZZZ' " & _
                                " FROM ttsttfte " & _
                                        " WHERE codditt = " & CStrSQL(strDitta) & " AND instid = " & lIIttsttfte & _
                                                " GROUP BY codditt, instid"
                ' Adds one 'D' row with tt_tipork 1 when the instance has any rows at all. An
                ' empty voice range therefore yields no 'D' row.
                lRecord = Execute(strSQL)

                strSQL = "INSERT INTO ttsttfte (codditt, instid, tt_tipork, tt_tiposaldo, tt_codvfgr, tt_codvfde) " & _
                         "SELECT codditt, instid, 1, 'F', 'ZZ', 'ZZZZ' " & _
                                 " FROM ttsttfte " & _
                                         " WHERE codditt = " & CStrSQL(strDitta) & " AND instid = " & lIIttsttfte & _
                                                 " GROUP BY codditt, instid"
                ' Adds one 'F' row. Because the 'D' insert ran just before, this adds a row
                ' exactly when the 'D' step did.
                lRecord = Execute(strSQL)

                Return True
            Catch Err As System.Exception
                ' strSQL holds the statement that failed, which GestError receives. No transaction
                ' is opened here, so inserts that already ran stay in the table.
                Throw New NTSException(GestError(Err, Me, strSQL, Me.oApp.InfoError))
            End Try
		End Function

		''/// <summary>
		''/// Funzione che restituisce i conti con scadenze nel periodo senza voce flussi associata
		''/// </summary>
		''/// <param name="strDataDa">Data da...</param>
		''/// <history>
		''/// 	28/06/2006
		''/// </history>
		Public Overridable Function RiempiTTSTTFTE_Cashflow_CheckCliforn(ByVal strDitta As String, ByVal strDataDa As String, ByVal strDataA As String, _
																		ByRef dttOut As DataTable) As Boolean
			Dim strSQL As String = ""

			Try
				' Selects accounts with an_scaden 'S' whose an_codvfde is null or blank, from both
				' scaden and scadenec, with a due date in (strDataDa, strDataA]. The due date is
				' sc_dtprevip when present and sc_datsca otherwise. UNION removes accounts found
				' in both sources, each branch is row-limited by TOP, and the final ORDER BY sorts
				' by account.
				strSQL = "SELECT TOP 11 an_conto, an_descr1 " & _
						" FROM anagra INNER JOIN scaden ON anagra.codditt = scaden.codditt AND anagra.an_conto = scaden.sc_conto " & _
						" WHERE scaden.codditt = " & CStrSQL(strDitta) & _
                            " AND an_scaden = 'S' AND rtrim(isnull(an_codvfde, '')) = '' AND isnull(sc_dtprevip, sc_datsca) > " & CDataSQL(strDataDa) & _
                            " AND isnull(sc_dtprevip, sc_datsca) <= " & CDataSQL(strDataA) & _
						 " UNION SELECT TOP 10 an_conto, an_descr1 " & _
						" FROM anagra INNER JOIN scadenec ON anagra.codditt = scadenec.codditt AND anagra.an_conto = scadenec.sc_conto" & _
						" WHERE scadenec.codditt = " & CStrSQL(strDitta) & _
                            " AND an_scaden = 'S' AND rtrim(isnull(an_codvfde, '')) = '' AND isnull(sc_dtprevip, sc_datsca) > " & CDataSQL(strDataDa) & _
                            " AND isnull(sc_dtprevip, sc_datsca) <= " & CDataSQL(strDataA) & _
									" GROUP BY an_conto, an_descr1 " & _
										" ORDER BY an_conto"

				' The result goes back through the ByRef dttOut, so the caller decides what an
				' empty or non-empty list means. The function returns True whenever the query
				' runs.
				dttOut = Me.OpenRecordset(strSQL)

				Return True
			Catch Err As System.Exception
				Throw New NTSException(GestError(Err, Me, strSQL, Me.oApp.InfoError))
			End Try
		End Function

		''' <summary>
		''' Defaults the scadenze type to "T" and goes straight to the full overload with Nothing as
		''' arPeriodi, skipping the 17-argument overload and its custom-function check.
		''' </summary>
		Public Overridable Function RiempiTTSTTFTE_Cashflow_Daticerti(ByVal strDitta As String, _
																		ByVal lIIttsttfte As Integer, _
                                                                        ByVal strVoceDa As String, _
                                                                        ByVal strVoceA As String, _
                                                                        ByVal strDataDa As String, _
                                                                        ByVal strDataA As String, _
                                                                        ByVal nGGragg As Integer, _
                                                                        ByVal dPercinso As Decimal, _
                                                                        ByVal bRatingNull As Boolean, _
                                                                        ByVal bRating1 As Boolean, _
                                                                        ByVal bRating2 As Boolean, _
                                                                        ByVal bRating3 As Boolean, _
                                                                        ByVal bRating4 As Boolean, _
                                                                        ByVal strIntegr As String, _
                                                                        ByVal bPerDrillDown As Boolean, _
                                                                        ByRef dttDrilld As DataTable) As Boolean

            Try
                Return RiempiTTSTTFTE_Cashflow_Daticerti(strDitta, lIIttsttfte, strVoceDa, strVoceA, strDataDa, strDataA, nGGragg, dPercinso, bRatingNull, bRating1, bRating2, bRating3, bRating4, strIntegr, bPerDrillDown, dttDrilld, "T", Nothing)
            Catch Err As System.Exception
                ' GestError receives an empty SQL text here, because this overload builds no query
                ' of its own.
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            End Try
		End Function

        Public Overridable Function RiempiTTSTTFTE_Cashflow_Daticerti(ByVal strDitta As String, _
                                                                        ByVal lIIttsttfte As Integer, _
                                                                        ByVal strVoceDa As String, _
                                                                        ByVal strVoceA As String, _
                                                                        ByVal strDataDa As String, _
                                                                        ByVal strDataA As String, _
                                                                        ByVal nGGragg As Integer, _
                                                                        ByVal dPercinso As Decimal, _
                                                                        ByVal bRatingNull As Boolean, _
                                                                        ByVal bRating1 As Boolean, _
                                                                        ByVal bRating2 As Boolean, _
                                                                        ByVal bRating3 As Boolean, _
                                                                        ByVal bRating4 As Boolean, _
                                                                        ByVal strIntegr As String, _
                                                                        ByVal bPerDrillDown As Boolean, _
                                                                        ByRef dttDrilld As DataTable, _
                                                                        ByVal strTipoScad As String) As Boolean

            Try
                Dim objR As Object = Nothing
                ' Packs the arguments in declaration order, so dttDrilld sits at index 15. A
                ' custom implementation can swap that entry, and the swapped table is read back
                ' from there.
                Dim colArg As New System.Collections.ArrayList(New Object() {strDitta, lIIttsttfte, strVoceDa, strVoceA, strDataDa, strDataA, nGGragg, dPercinso, _
                                            bRatingNull, bRating1, bRating2, bRating3, bRating4, strIntegr, bPerDrillDown, dttDrilld, strTipoScad})

                ' When a custom function takes over, its return value and the possibly replaced
                ' drill-down table are handed back, and the standard logic below does not run.
                If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), colArg, objR) Then
                    dttDrilld = colArg.Item(15)
                    Return objR
                End If

                ' Forwards to the full overload with Nothing as arPeriodi, leaving period handling
                ' to QueryDate.
                Return RiempiTTSTTFTE_Cashflow_Daticerti(strDitta, lIIttsttfte, strVoceDa, strVoceA, strDataDa, strDataA, nGGragg, dPercinso, bRatingNull, bRating1, bRating2, bRating3, bRating4, strIntegr, bPerDrillDown, dttDrilld, strTipoScad, Nothing)
            Catch Err As System.Exception
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            End Try
        End Function

        Public Overridable Function RiempiTTSTTFTE_Cashflow_Daticerti(ByVal strDitta As String, _
                                                                         ByVal lIIttsttfte As Integer, _
                                                                         ByVal strVoceDa As String, _
                                                                         ByVal strVoceA As String, _
                                                                         ByVal strDataDa As String, _
                                                                         ByVal strDataA As String, _
                                                                         ByVal nGGragg As Integer, _
                                                                         ByVal dPercinso As Decimal, _
                                                                         ByVal bRatingNull As Boolean, _
                                                                         ByVal bRating1 As Boolean, _
                                                                         ByVal bRating2 As Boolean, _
                                                                         ByVal bRating3 As Boolean, _
                                                                         ByVal bRating4 As Boolean, _
                                                                         ByVal strIntegr As String, _
                                                                         ByVal bPerDrillDown As Boolean, _
                                                                         ByRef dttDrilld As DataTable, _
                                                                         ByVal strTipoScad As String, _
                                                                         ByRef arPeriodi As System.Collections.ArrayList) As Boolean

            Dim strSQL As String = ""
            Dim dSWcalc As Date = NTSCDate(strDataDa)
            Dim strWhere As String = ""
            Dim gbTabConto As DataTable = New DataTable
            Dim dtAna As DataTable = New DataTable
            Dim cG As CLEGROUPBY = Nothing
            Dim strDatReg As String = ""
            Dim s As DataSet = New DataSet
            Dim dtEff As DataTable = New DataTable
            Dim ar() As DataRow = Nothing
            Dim lIDConto As Integer = 0

            Try

                ' Reads the TABPECG record "1" and resolves its tb_contreff/tb_coneff pair to an
                ' account code. That account is the only an_tipo 'S' account the due-items query
                ' accepts. A missing record makes Rows(0) throw, and the error is wrapped below.
                ' This lookup runs before the custom-function check.
                ValCodiceDb("1", strDitta, "TABPECG", "S", , gbTabConto)
                lIDConto = TrovaContoDaContrEConto(strDitta, NTSCInt(gbTabConto.Rows(0)("tb_contreff")), NTSCInt(gbTabConto.Rows(0)("tb_coneff")))
                gbTabConto.Clear()

                ' Same packing as the 17-argument overload, with arPeriodi at index 17 so it can
                ' be returned to the caller too.
                Dim colArg As New System.Collections.ArrayList(New Object() {strDitta, lIIttsttfte, strVoceDa, strVoceA, strDataDa, strDataA, nGGragg, dPercinso, _
                                        bRatingNull, bRating1, bRating2, bRating3, bRating4, strIntegr, bPerDrillDown, dttDrilld, strTipoScad, arPeriodi})
                Dim objR As Object = Nothing

                If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), colArg, objR) Then
                    dttDrilld = colArg.Item(15)
                    arPeriodi = colArg.Item(17)
                    Return objR
                End If

                LeggiTabellaSemplice(strDitta, "TABBANC", s)

                ' Loads the company's TABANAZ record into gbTabConto. Its tb_escomp, tb_azdoppes
                ' and tb_escompp fields restrict the ledger query to one or two fiscal years.
                ValCodiceDb(strDitta, strDitta, "TABANAZ", "S", , gbTabConto)

                dSWcalc = NTSCDate(strDataDa)

                ' QueryDate returns a SQL expression that maps pn_datreg to a report period using
                ' dSWcalc, nGGragg and arPeriodi. The same text is used as xx_datreg, in GROUP BY
                ' and in ORDER BY, so all three stay consistent.
                strDatReg = QueryDate(arPeriodi, "pn_datreg", dSWcalc, "", nGGragg)

                ' In summary mode amounts are SUMmed per voice and period. In drill-down mode each
                ' entry is kept with extra detail columns tagged xx_tipo 'P'.
                strWhere = "SELECT an_codvfde, " & IIf(bPerDrillDown = False, "SUM", "").ToString & "(pn_importo) as xx_importo, " & strDatReg & " AS xx_datreg"
                If bPerDrillDown = True Then
                    strWhere = strWhere & ",'P' as xx_tipo, an_conto as xx_conto, an_descr1 as xx_desconto, pn_datreg as xx_datregcg, " & _
                                " pn_numreg as xx_numregcg, pn_causale as xx_causale, pn_descauc as xx_descr, pn_datreg as xx_datscad  "
                End If
                ' Ledger entries count only for non-scadenze accounts (an_scaden 'N') with
                ' an_accperi other than 'V'. The LEFT JOIN plus "tb_codbanc is null" drops entries
                ' posted on bank accounts. The date range is inclusive at both ends, and the
                ' fiscal-year parenthesis is left open for the branch below.
                strWhere = strWhere & " FROM prinot INNER JOIN anagra ON prinot.codditt = anagra.codditt AND prinot.pn_conto = anagra.an_conto" & _
                                        " LEFT JOIN tabbanc ON prinot.codditt = tabbanc.codditt AND prinot.pn_conto = tabbanc.tb_conbanc " & _
                                        " LEFT JOIN tabbanc as tabbanc1 ON prinot.codditt = tabbanc1.codditt AND prinot.pn_controp = tabbanc1.tb_conbanc " & _
                                    " WHERE prinot.codditt = " & CStrSQL(strDitta) & " AND an_accperi <> 'V' AND an_scaden = 'N' AND tabbanc.tb_codbanc is null " & _
                                    " AND an_codvfde BETWEEN " & CStrSQL(strVoceDa) & " AND " & CStrSQL(strVoceA) & " AND pn_importo <> 0 AND an_codvfde <> '' " & _
                                        " AND pn_datreg <= " & CDataSQL(strDataA) & _
                                        " AND pn_datreg >= " & CDataSQL(strDataDa) & _
                                        " AND (pn_escomp = " & NTSCInt(gbTabConto.Rows(0)("tb_escomp"))

                ' With tb_azdoppes 'S', entries of either fiscal year count, for example pn_escomp
                ' = tb_escomp OR pn_escomp = tb_escompp. Both branches close the parenthesis
                ' opened above.
                If NTSCStr(gbTabConto.Rows(0)("tb_azdoppes")) = "S" Then
                    strWhere = strWhere & "  OR pn_escomp = " & NTSCInt(gbTabConto.Rows(0)("tb_escompp")) & ") "
                Else
                    strWhere = strWhere & ")"
                End If
                gbTabConto.Clear()

                ' Each cleared rating flag excludes accounts with that an_trating value, and all
                ' flags True applies no rating filter. Under SQL comparison rules, any cleared
                ' flag also drops rows whose an_trating is NULL.
                If bRatingNull = False Then
                    strWhere = strWhere & " AND anagra.an_trating <> ' '"
                End If
                If bRating1 = False Then
                    strWhere = strWhere & " AND anagra.an_trating <> '1'"
                End If
                If bRating2 = False Then
                    strWhere = strWhere & " AND anagra.an_trating <> '2'"
                End If
                If bRating3 = False Then
                    strWhere = strWhere & " AND anagra.an_trating <> '3'"
                End If
                If bRating4 = False Then
                    strWhere = strWhere & " AND anagra.an_trating <> '4'"
                End If
                ' "E" means no filter on pn_integr. Any other value must match it exactly.
                If strIntegr <> "E" Then
                    strWhere = strWhere & " AND pn_integr = " & CStrSQL(strIntegr)
                End If
                If bPerDrillDown = False Then
                    strWhere = strWhere & " GROUP BY an_codvfde, " & strDatReg
                End If
                strWhere = strWhere & " ORDER BY " & strDatReg

                gbTabConto = OpenRecordset(strWhere)

                ' Summary rows go to RiempiTTSTTFTE_UpdateTTSTTFTE with the same blank value the
                ' first skeleton insert wrote into tt_origine. A False from it ends the function
                ' with False and skips the remaining queries.
                If bPerDrillDown = False Then
                    If RiempiTTSTTFTE_UpdateTTSTTFTE(strDitta, lIIttsttfte, dSWcalc, nGGragg, gbTabConto, " ", arPeriodi) = False Then
                        Return False
                    End If
                Else
                    ' The drill-down table is created here from the ledger result, and its columns
                    ' become the schema for the later ImportRow calls. This step must therefore
                    ' stay the first drill-down fill.
                    dttDrilld = gbTabConto.Copy
                End If
                gbTabConto.Clear()

                ' Reset to the start date before each QueryDate call, so every query builds its
                ' period expression from strDataDa.
                dSWcalc = NTSCDate(strDataDa)

                strDatReg = QueryDate(arPeriodi, "isnull(sc_dtprevip, sc_datsca)", dSWcalc, "", nGGragg)

                ' The constant tb_abi, tb_cab and tb_tiprap columns are placeholders for open
                ' items, which have no bank. The third query returns real bank values in those
                ' columns.
                strWhere = "SELECT an_codvfde,0 as tb_abi, 0 as tb_cab, '' as tb_tiprap, " & IIf(bPerDrillDown = False, "SUM", "").ToString & "(sc_importo) as xx_importo, " & strDatReg & " AS xx_datreg"
				If bPerDrillDown = True Then
                    ' Drill-down rows from due items are tagged 'S', and the effective due date is
                    ' exposed as xx_datscad.
                    strWhere = strWhere & ",'S' as xx_tipo, an_conto as xx_conto, an_descr1 as xx_desconto, sc_datreg as xx_datregcg, " & _
                                " sc_numreg as xx_numregcg, sc_causale as xx_causale, tb_descauc as xx_descr, isnull(sc_dtprevip, sc_datsca) as xx_datscad  "
				End If
                ' tabcauc supplies tb_descauc for the drill-down description, and the LEFT JOIN
                ' keeps items whose causale has no match.
                strWhere = strWhere & " FROM scaden INNER JOIN anagra ON scaden.codditt = anagra.codditt AND scaden.sc_conto = anagra.an_conto " & _
                                        " LEFT JOIN tabcauc ON scaden.sc_causale = tabcauc.tb_codcauc"
                ' tabnaut is joined only when strTipoScad filters on its tb_flpagab flag.
                If strTipoScad <> "T" Then
                    strWhere = strWhere & " LEFT JOIN tabnaut ON scaden.sc_codnaut = tabnaut.tb_codnaut "
                End If

                ' Open items (sc_flsaldato 'N') have only an upper date bound, so items already
                ' overdue before strDataDa are included too. an_tipo 'S' accounts count only when
                ' they are the account resolved from TABPECG.
                strWhere = strWhere & " WHERE scaden.codditt = " & CStrSQL(strDitta) & _
                                    " AND sc_flsaldato = 'N'" & _
                                        " AND isnull(sc_dtprevip, sc_datsca) <= " & CDataSQL(strDataA) & _
                                        " AND an_scaden = 'S'" & _
                                        " AND an_codvfde BETWEEN " & CStrSQL(strVoceDa) & " AND " & CStrSQL(strVoceA) & " AND an_codvfde <> '' " & _
                                            " AND sc_importo <> 0" & _
                                            " AND (an_tipo <> 'S' OR (an_tipo = 'S' AND an_conto = " & lIDConto.ToString & " AND sc_flsaldato = 'N'))"
                ' "S" keeps items whose tabnaut flag is 'S' and items with sc_codnaut 0. A 0 finds
                ' no tabnaut row and so has a NULL flag, which is why it needs its own test. "N"
                ' keeps only flag 'N', and "T" applies no filter.
                If strTipoScad = "S" Then ' paga effetti batch
                    strWhere = strWhere & " AND (tabnaut.tb_flpagab = 'S' OR scaden.sc_codnaut = 0) "
                ElseIf strTipoScad = "N" Then
                    strWhere = strWhere & " AND (tabnaut.tb_flpagab = 'N') "
                End If

                If bRatingNull = False Then
                    strWhere = strWhere & " AND anagra.an_trating <> ' '"
                End If
                If bRating1 = False Then
                    strWhere = strWhere & " AND anagra.an_trating <> '1'"
                End If
                If bRating2 = False Then
                    strWhere = strWhere & " AND anagra.an_trating <> '2'"
                End If
                If bRating3 = False Then
                    strWhere = strWhere & " AND anagra.an_trating <> '3'"
                End If
                If bRating4 = False Then
                    strWhere = strWhere & " AND anagra.an_trating <> '4'"
                End If
                If strIntegr <> "E" Then
                    strWhere = strWhere & " AND sc_integr = " & CStrSQL(strIntegr)
                End If
                ' Excludes customer items that are still open, flagged sc_fldis 'S' and have
                ' sc_numdist 0.
                strWhere = strWhere & " AND NOT (an_tipo = 'C' AND sc_flsaldato = 'N' AND sc_fldis = 'S' AND sc_numdist = 0)"
                If bPerDrillDown = False Then
                    strWhere = strWhere & " GROUP BY an_codvfde, " & strDatReg
                End If
                strWhere = strWhere & " ORDER BY " & strDatReg

                gbTabConto = OpenRecordset(strWhere)

                If bPerDrillDown = False Then
                    If RiempiTTSTTFTE_UpdateTTSTTFTE(strDitta, lIIttsttfte, dSWcalc, nGGragg, gbTabConto, " ", arPeriodi) = False Then
                        Return False
                    End If
                Else
                    ' ImportRow copies values only into columns that already exist in dttDrilld,
                    ' so extra columns such as tb_abi are not kept.
                    For Each r As DataRow In gbTabConto.Rows
                        dttDrilld.ImportRow(r)
                    Next
                End If

                gbTabConto.Clear()

                dSWcalc = NTSCDate(strDataDa)

                strDatReg = QueryDate(arPeriodi, "isnull(sc_dtprevip, sc_datsca)", dSWcalc, "", nGGragg)

                ' Matured bank items are settled (sc_flsaldato 'S') items presented through a bank
                ' with tb_tiprap 'C', due in (strDataDa, strDataA]. The voice code comes from the
                ' bank's ledger account via tabbanc.tb_conbanc, not from the customer account.
                strWhere = "SELECT an_codvfde, '' as an_codvfdeCC, tb_abi, tb_cab, " & IIf(bPerDrillDown = False, "SUM", "").ToString & "(sc_importo) as xx_importo, " & strDatReg & " AS xx_datreg"
                If bPerDrillDown = True Then
                    strWhere = strWhere & ",'S' as xx_tipo, an_conto as xx_conto, an_descr1 as xx_desconto, sc_datreg as xx_datregcg, " & _
                                " sc_numreg as xx_numregcg, sc_causale as xx_causale, tb_descauc as xx_descr, isnull(sc_dtprevip, sc_datsca) as xx_datscad  "
                End If
                strWhere = strWhere & " FROM scaden INNER JOIN tabbanc ON scaden.codditt = tabbanc.codditt AND scaden.sc_codbanc = tabbanc.tb_codbanc " & _
                " INNER JOIN anagra ON tabbanc.codditt = anagra.codditt AND tabbanc.tb_conbanc = anagra.an_conto " & _
                " LEFT JOIN tabcauc ON scaden.sc_causale = tabcauc.tb_codcauc" & _
                " WHERE scaden.codditt = " & CStrSQL(strDitta) & " AND sc_flsaldato = 'S'" & _
                " AND isnull(sc_dtprevip, sc_datsca) > " & CDataSQL(strDataDa) & _
                " AND isnull(sc_dtprevip, sc_datsca) <= " & CDataSQL(strDataA) & _
                " AND an_codvfde BETWEEN " & CStrSQL(strVoceDa) & " AND " & CStrSQL(strVoceA) & " AND an_codvfde <> '' " & _
                " AND sc_importo <> 0 AND tb_tiprap = 'C'"

                ' Only items with sc_fldis 'S' count here.
                strWhere = strWhere & " AND sc_fldis = 'S'"

                If bRatingNull = False Then
                    strWhere = strWhere & " AND anagra.an_trating <> ' '"
                End If
                If bRating1 = False Then
                    strWhere = strWhere & " AND anagra.an_trating <> '1'"
                End If
                If bRating2 = False Then
                    strWhere = strWhere & " AND anagra.an_trating <> '2'"
                End If
                If bRating3 = False Then
                    strWhere = strWhere & " AND anagra.an_trating <> '3'"
                End If
                If bRating4 = False Then
                    strWhere = strWhere & " AND anagra.an_trating <> '4'"
                End If
                If strIntegr <> "E" Then
                    strWhere = strWhere & " AND sc_integr = " & CStrSQL(strIntegr)
                End If
				' Grouping also by tb_abi and tb_cab means one voice and period can yield several
				' summary rows, one per bank.
				If bPerDrillDown = False Then
                    strWhere = strWhere & " GROUP BY an_codvfde, tb_abi, tb_cab, " & strDatReg
				End If
                strWhere = strWhere & " ORDER BY " & strDatReg

                gbTabConto = OpenRecordset(strWhere)

                If bPerDrillDown = False Then
                    If RiempiTTSTTFTE_UpdateTTSTTFTE(strDitta, lIIttsttfte, dSWcalc, nGGragg, gbTabConto, " ", arPeriodi) = False Then
                        Return False
                    End If
                Else
                    For Each r As DataRow In gbTabConto.Rows
                        ' These rows are relabelled with causale 0 and a fixed description before
                        ' import, since they represent an item's maturation rather than its
                        ' original entry.
                        r("xx_causale") = 0
                        r("xx_descr") = "Maturazione effetto"
                        dttDrilld.ImportRow(r)
                    Next
                End If

                gbTabConto.Clear()

                Return True
            Catch Err As System.Exception
                ' strWhere holds the last query built, which GestError receives. strSQL stays
                ' empty in this overload.
                Throw New NTSException(GestError(Err, Me, strWhere, Me.oApp.InfoError))
            Finally
                gbTabConto.Clear()
                dtEff.Clear()
                s.Clear()
            End Try
        End Function

        ''/// <summary>
        ''/// Funzione che riempie la tabella TTSTTFTE relativamente alle voci flussi non presenti causa parametro
        ''/// presenti in Presunti
        ''/// </summary>
        ''/// <history>
        ''/// 	08/11/2005	Created
        ''/// </history>
        Public Overridable Function RiempiTTSTTFTE_Cashflow_Datipresunti(ByVal strDitta As String, _
                                                                            ByVal lIIttsttfte As Integer, _
                                                                            ByVal strVoceDa As String, _
                                                                            ByVal strVoceA As String, _
                                                                            ByVal strDataDa As String, _
                                                                            ByVal strDataA As String, _
                                                                            ByVal nGGragg As Integer, _
                                                                            ByVal dPercinso As Decimal, _
                                                                            ByVal bRatingNull As Boolean, _
                                                                            ByVal bRating1 As Boolean, _
                                                                            ByVal bRating2 As Boolean, _
                                                                            ByVal bRating3 As Boolean, _
                                                                            ByVal bRating4 As Boolean, _
                                                                            ByVal strIntegr As String, _
                                                                            ByVal bPerDrillDown As Boolean, _
                                                                            ByRef dttDrilld As DataTable) As Boolean
            ' Forwards to the overload that takes one more argument, passing Nothing for it.
            Try
                Return RiempiTTSTTFTE_Cashflow_Datipresunti(strDitta, lIIttsttfte, strVoceDa, strVoceA, strDataDa, strDataA, nGGragg, dPercinso, bRatingNull, bRating1, bRating2, bRating3, bRating4, strIntegr, bPerDrillDown, dttDrilld, Nothing)
            Catch Err As System.Exception
                Throw New NTSException(GestError(Err, Me, "", Me.oApp.InfoError))
            End Try

        End Function
End Class
