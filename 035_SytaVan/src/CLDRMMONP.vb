' Builds SQL text for the picking monitor and runs it through the base-class helpers
' OpenRecordset, which fills the ByRef output table, and Execute, which runs statements. The
' filter methods read only the first row of an options table and add a condition only when a value
' differs from its open-ended sentinel. CancellaTabPick is the one method that opens its own
' connection and transaction to run several statements together. The ttstco inserts read xx_pacco,
' tm_conto and tm_datdoc, which are the column names ListaPacchi and LeggiContoEDest return.
Imports System.Data.Common

''' <summary>
''' Data access for the picking monitor. Every query is scoped to the company code passed in, and
''' every failure is rethrown as an NTSException carrying the SQL text that was built.
''' </summary>
Public Class CLDRMMONP
	Inherits CLD__BASE

	''' <summary>
	''' Returns the operator name twice, as cod and val, so one table can serve as both key and
	''' display list. DISTINCT gives each name once, sorted; a company with no tabpick rows yields
	''' an empty table.
	''' </summary>
	Public Overridable Function CaricaOperatori(ByVal strDitta As String, ByRef dttOut As DataTable) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = "SELECT DISTINCT tb_opnomest AS cod, tb_opnomest AS val FROM tabpick " & _
					 "WHERE codditt = " & CStrSQL(strDitta) & _
					 " ORDER BY tb_opnomest"

			dttOut = OpenRecordset(strSQL)
			Return True

		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))
		End Try
	End Function

	''' <summary>
	''' Loads pick headers for the monitor grid. dttOpz needs every option column read below, or the
	''' lookup throws. testmag and testprb are left-joined on the same document key, so a header
	''' keeps its row whichever document table holds the match.
	''' </summary>
	Public Overridable Function ApriTestPic(ByVal strDitta As String, ByVal dttOpz As DataTable, ByRef dttOut As DataTable) As Boolean
		Dim strSQL As String = ""

		Try
			Dim dtrOpz As DataRow

			' An options table with no rows throws here, while strSQL is still empty, so the
			' rethrown error carries no SQL.
			dtrOpz = dttOpz.Rows(0)
			' The inner joins drop headers with no matching tabpick or anagra row. tabciva matches
			' on either document's tm_codese through an OR.
			strSQL = "SELECT testpic.*, tb_chiuso AS xx_chiuso, tb_opnomest AS xx_opnomest, an_descr1 AS xx_descr, testmag.*, testprb.*, tb_desciva AS xx_desciva " & _
					 " FROM testpic " & _
					 "  INNER JOIN tabpick ON testpic.codditt = tabpick.codditt AND tp_idpick = tb_codpick " & _
					 "  INNER JOIN anagra ON testpic.codditt = anagra.codditt AND tp_conto = an_conto " & _
					 "   LEFT JOIN testprb ON testprb.codditt = testpic.codditt AND tp_mxtipork = tm_tipork AND tp_mxanno = tm_anno " & _
					 "                   AND tp_mxserie = tm_serie AND tp_mxnumdoc = tm_numdoc " & _
					 "   LEFT JOIN testmag ON testmag.codditt = testpic.codditt AND tp_mxtipork = testmag.tm_tipork AND tp_mxanno = testmag.tm_anno " & _
					 "                   AND tp_mxserie = testmag.tm_serie AND tp_mxnumdoc = testmag.tm_numdoc " & _
					 "   LEFT JOIN tabciva ON (testmag.tm_codese = tb_codciva OR testprb.tm_codese = tb_codciva) " & _
					 " WHERE testpic.codditt = " & CStrSQL(strDitta)

				 ' Each range bound adds a condition only when it is narrower than its sentinel: 0
				 ' for lower bounds and 999999999 for upper ones. Example: PickDa 0 and PickA
				 ' 999999999 add nothing; PickDa 10 and PickA 20 add tp_idpick >= 10 and tp_idpick
				 ' <= 20.
				 If (NTSCInt(dtrOpz("PickDa")) > 0) Then
						strSQL = strSQL & "   AND tp_idpick >= " & NTSCInt(dtrOpz("PickDa"))
				 End If

				 If (NTSCInt(dtrOpz("PickA")) < 999999999) Then
						strSQL = strSQL & "   AND tp_idpick <= " & NTSCInt(dtrOpz("PickA"))
				 End If

				 ' "*" means any pick type. Any other value must match tp_tiporkp exactly.
				 If NTSCStr(dtrOpz("Tipo")) <> "*" Then
						strSQL = strSQL & " AND tp_tiporkp = " & CStrSQL(dtrOpz("Tipo"))
				 End If

				 ' The literal "(Tutti)" is the sentinel for every operator. The comparison is
				 ' exact, so any other spelling filters on that text.
				 If (NTSCStr(dtrOpz("Operat")) <> "(Tutti)") Then
						strSQL = strSQL & " AND tb_opnomest = " & CStrSQL(dtrOpz("Operat"))
				 End If

				 If (NTSCStr(dtrOpz("TipoRk")) <> "*") Then
						strSQL = strSQL & " AND tp_mxtipork = " & CStrSQL(dtrOpz("TipoRk"))
				 End If

				 ' A year of 0 means any year.
				 If (NTSCInt(dtrOpz("Anno")) <> 0) Then
						strSQL = strSQL & " AND tp_mxanno = " & NTSCInt(dtrOpz("Anno"))
				 End If

				 ' A series of "NO" or blank leaves the series unfiltered.
				 If (NTSCStr(dtrOpz("Serie")) <> "NO") AndAlso (NTSCStr(dtrOpz("Serie")) <> "") Then
						strSQL = strSQL & " AND tp_mxserie = " & CStrSQL(dtrOpz("Serie"))
				 End If

				 If (NTSCInt(dtrOpz("NumDa")) > 0) Then
						strSQL = strSQL & "   AND tp_mxnumdoc >= " & NTSCInt(dtrOpz("NumDa"))
				 End If

				 If (NTSCInt(dtrOpz("NumA")) < 999999999) Then
						strSQL = strSQL & "   AND tp_mxnumdoc <= " & NTSCInt(dtrOpz("NumA"))
				 End If

				 ' Date bounds use 1/1/1900 and 12/31/2099 as sentinels. The tests are strict, so
				 ' a DataDa of exactly 1/1/1900 adds no condition.
				 If (NTSCDate(dtrOpz("DataDa")) > #1/1/1900#) Then
						strSQL = strSQL & "   AND tp_datdoc >= " & CDataSQL(NTSCDate(dtrOpz("DataDa")))
				 End If

				 If (NTSCDate(dtrOpz("DataA")) < #12/31/2099#) Then
						strSQL = strSQL & "   AND tp_datdoc <= " & CDataSQL(NTSCDate(dtrOpz("DataA")))
				 End If

				 If (NTSCInt(dtrOpz("ContoDa")) > 0) Then
						strSQL = strSQL & "   AND tp_conto >= " & NTSCInt(dtrOpz("ContoDa"))
				 End If

				 If (NTSCInt(dtrOpz("ContoA")) < 999999999) Then
						strSQL = strSQL & "   AND tp_conto <= " & NTSCInt(dtrOpz("ContoA"))
				 End If

				 If (NTSCDate(dtrOpz("ModificaDa")) > #1/1/1900#) Then
						strSQL = strSQL & "   AND tp_ultagg >= " & CDataSQL(NTSCDate(dtrOpz("ModificaDa")))
				 End If

				 ' The upper bound adds one day and uses <, so a time part on tp_ultagg still
				 ' counts for the whole last day. Example: ModificaA 5 March gives tp_ultagg < 6
				 ' March 00:00, which includes 5 March 23:59.
				 If (NTSCDate(dtrOpz("ModificaA")) < #12/31/2099#) Then
						strSQL = strSQL & " AND tp_ultagg < " & CDataSQL(NTSCDate(dtrOpz("ModificaA")).AddDays(1))
				 End If

				 ' "*" leaves the status open and "-" excludes only rows whose tb_chiuso is 'S'.
				 ' Any other value must match exactly, for example the 'P' that SettaSospeso
				 ' writes.
				 If NTSCStr(dtrOpz("Stato")) <> "*" Then
						If NTSCStr(dtrOpz("Stato")) <> "-" Then strSQL = strSQL & " AND tb_chiuso = " & CStrSQL(dtrOpz("Stato")) Else strSQL += " AND tb_chiuso <> 'S'"
				 End If

			 dtrOpz = Nothing
			dttOut = OpenRecordset(strSQL)

			 Return True

		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))
		End Try
	End Function

	''' <summary>
	''' Returns the rows of one pick with article, operator and linked document row columns. The
	''' WHERE filters on mp_idpick only, so rows from every tp_rigapick of the pick come back. Each
	''' row joins to its own header on both id and rigapick. The inner joins to artico and tabpick
	''' drop rows with no match.
	''' </summary>
	Public Overridable Function ApriMovPic(ByVal strDitta As String, ByVal lIdPick As Integer, ByVal lRigaPick As Integer, ByRef dttOut As DataTable) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = "SELECT movpic.*, ar_descr AS xx_desart, movmag.*, movprb.*, tb_opnomest AS xx_opnome " & _
					 " FROM movpic " & _
					 "  INNER JOIN testpic ON testpic.codditt = movpic.codditt AND tp_idpick = mp_idpick AND tp_rigapick = mp_rigapick " & _
					 "  INNER JOIN artico ON movpic.codditt = artico.codditt AND ar_codart = mp_codart" & _
					 "  INNER JOIN tabpick ON testpic.codditt = tabpick.codditt AND tp_idpick = tb_codpick " & _
					 "   LEFT JOIN movprb ON movprb.codditt = movpic.codditt AND mp_mxtipork = mm_tipork AND mp_mxanno = mm_anno AND " & _
					 "                       mp_mxserie = mm_serie AND mp_mxnumdoc = mm_numdoc AND mp_mxriga = mm_riga " & _
					 "  LEFT JOIN movmag ON movmag.codditt = movpic.codditt AND mp_mxtipork = movmag.mm_tipork AND mp_mxanno = movmag.mm_anno " & _
					 "                       AND mp_mxserie = movmag.mm_serie AND mp_mxnumdoc = movmag.mm_numdoc AND mp_mxriga = movmag.mm_riga" & _
					 " WHERE movpic.codditt = " & CStrSQL(strDitta) & _
					 "   AND mp_idpick = " & lIdPick
			dttOut = OpenRecordset(strSQL)

			Return True

		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))
		End Try
	End Function

	''' <summary>
	''' Uses the same option columns and sentinels as ApriTestPic, with the header conditions
	''' applied through the testpic join. Here the modification-date bounds test the row's
	''' mp_ultagg, not the header's tp_ultagg, and the same add-one-day upper bound applies.
	''' </summary>
	Public Overridable Function ApriMovPicFilter(ByVal strDitta As String, ByVal dttOpz As DataTable, ByRef dttOut As DataTable) As Boolean
		Dim strSQL As String = ""

		Try
			Dim dtrOpz As DataRow

			dtrOpz = dttOpz.Rows(0)
			strSQL = "SELECT movpic.*, ar_descr AS xx_desart, movmag.*, movprb.*, tb_opnomest AS xx_opnome " & _
					 " FROM movpic  " & _
					 "  INNER JOIN artico ON movpic.codditt = artico.codditt AND ar_codart = mp_codart " & _
					 "  INNER JOIN testpic ON testpic.codditt = movpic.codditt AND tp_idpick = mp_idpick AND tp_rigapick = mp_rigapick " & _
					 "   INNER JOIN tabpick ON testpic.codditt = tabpick.codditt AND tp_idpick = tb_codpick " & _
					 "    LEFT JOIN movprb ON movprb.codditt = movpic.codditt AND mp_mxtipork = mm_tipork AND mp_mxanno = mm_anno " & _
					 "                     AND mp_mxserie = mm_serie AND mp_mxnumdoc = mm_numdoc AND mp_mxriga = mm_riga " & _
					 "   LEFT JOIN movmag ON movmag.codditt = movpic.codditt AND mp_mxtipork = movmag.mm_tipork AND mp_mxanno = movmag.mm_anno " & _
					 "                    AND mp_mxserie = movmag.mm_serie AND mp_mxnumdoc = movmag.mm_numdoc AND mp_mxriga = movmag.mm_riga" & _
					 " WHERE movpic.codditt = " & CStrSQL(strDitta)

				 If (NTSCInt(dtrOpz("PickDa")) > 0) Then
						strSQL = strSQL & "   AND tp_idpick >= " & NTSCInt(dtrOpz("PickDa"))
				 End If

				 If (NTSCInt(dtrOpz("PickA")) < 999999999) Then
						strSQL = strSQL & "   AND tp_idpick <= " & NTSCInt(dtrOpz("PickA"))
				 End If

				 If NTSCStr(dtrOpz("Tipo")) <> "*" Then
						strSQL = strSQL & " AND tp_tiporkp = " & CStrSQL(dtrOpz("Tipo"))
				 End If

				 If (NTSCStr(dtrOpz("Operat")) <> "(Tutti)") Then
						strSQL = strSQL & " AND tb_opnomest = " & CStrSQL(dtrOpz("Operat"))
				 End If

				 If (NTSCStr(dtrOpz("TipoRk")) <> "*") Then
						strSQL = strSQL & " AND tp_mxtipork = " & CStrSQL(dtrOpz("TipoRk"))
				 End If

				 If (NTSCInt(dtrOpz("Anno")) <> 0) Then
						strSQL = strSQL & " AND tp_mxanno = " & NTSCInt(dtrOpz("Anno"))
				 End If

				 If (NTSCStr(dtrOpz("Serie")) <> "NO") AndAlso (NTSCStr(dtrOpz("Serie")) <> "") Then
						strSQL = strSQL & " AND tp_mxserie = " & CStrSQL(dtrOpz("Serie"))
				 End If

				 If (NTSCInt(dtrOpz("NumDa")) > 0) Then
						strSQL = strSQL & "   AND tp_mxnumdoc >= " & NTSCInt(dtrOpz("NumDa"))
				 End If

				 If (NTSCInt(dtrOpz("NumA")) < 999999999) Then
						strSQL = strSQL & "   AND tp_mxnumdoc <= " & NTSCInt(dtrOpz("NumA"))
				 End If

				 If (NTSCDate(dtrOpz("DataDa")) > #1/1/1900#) Then
						strSQL = strSQL & "   AND tp_datdoc >= " & CDataSQL(NTSCDate(dtrOpz("DataDa")))
				 End If

				 If (NTSCDate(dtrOpz("DataA")) < #12/31/2099#) Then
						strSQL = strSQL & "   AND tp_datdoc <= " & CDataSQL(NTSCDate(dtrOpz("DataA")))
				 End If

				 If (NTSCInt(dtrOpz("ContoDa")) > 0) Then
						strSQL = strSQL & "   AND tp_conto >= " & NTSCInt(dtrOpz("ContoDa"))
				 End If

				 If (NTSCInt(dtrOpz("ContoA")) < 999999999) Then
						strSQL = strSQL & "   AND tp_conto <= " & NTSCInt(dtrOpz("ContoA"))
				 End If

				 If (NTSCDate(dtrOpz("ModificaDa")) > #1/1/1900#) Then
						strSQL = strSQL & "   AND mp_ultagg >= " & CDataSQL(NTSCDate(dtrOpz("ModificaDa")))
				 End If

				 If (NTSCDate(dtrOpz("ModificaA")) < #12/31/2099#) Then
						strSQL = strSQL & " AND mp_ultagg < " & CDataSQL(NTSCDate(dtrOpz("ModificaA")).AddDays(1))
				 End If

				 If NTSCStr(dtrOpz("Stato")) <> "*" Then
						If NTSCStr(dtrOpz("Stato")) <> "-" Then strSQL = strSQL & " AND tb_chiuso = " & CStrSQL(dtrOpz("Stato")) Else strSQL += " AND tb_chiuso <> 'S'"
				 End If

			 dtrOpz = Nothing
			 dttOut = OpenRecordset(strSQL)

			 Return True

		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))
		End Try
	End Function

	''' <summary>
	''' Deletes a whole pick. For each header it resets the linked document and drops its pallets,
	''' then removes the tabpick, testpic and movpic rows. dtrPick needs a tp_idpick column.
	''' </summary>
	Public Overridable Function CancellaTabPick(ByVal strDitta As String, ByVal dtrPick As DataRow) As Boolean
		Dim strSQL As String = ""
		Dim cnSQL As DbConnection = Nothing
		Dim dtbPick As DataTable = New DataTable
		Dim dtbAux As DataTable = New DataTable
		Dim lIndice As Integer
		Dim lIndice2 As Integer

		Try
			cnSQL = ApriDB()

			' All statements run on cnSQL inside one transaction, so a failure partway is rolled
			' back in the Catch. The document resets and the deletions are then kept or undone
			' together.
			ApriTrans(cnSQL)

			strSQL = "SELECT testpic.* FROM testpic WHERE codditt = " & CStrSQL(strDitta) & _
					 " AND tp_idpick = " & NTSCInt(dtrPick("tp_idpick"))

			dtbPick = OpenRecordset(strSQL, , cnSQL)

			' The target table depends on the header: tp_mxtipork "W" updates testprb and anything
			' else updates testmag. Setting tm_vistato back to 'N' and tm_idpick to 0 lets
			' Ricerca, which requires tm_vistato = 'N', list the testprb document again.
			For lIndice = 0 To dtbPick.Rows.Count - 1
				strSQL = "UPDATE " & NTSCStr(IIf(NTSCStr(dtbPick.Rows(lIndice)("tp_mxtipork")) = "W", "testprb", "testmag")) & _
						 " SET tm_vistato = " & CStrSQL("N") & ", tm_idpick = 0, " & _
						 " tm_ultagg = " & CDataOraSQL(Date.Now) & _
						 " WHERE codditt = " & CStrSQL(strDitta) & _
						 " AND tm_tipork = " & CStrSQL(dtbPick.Rows(lIndice)("tp_mxtipork")) & _
						 " AND tm_anno = " & NTSCInt(dtbPick.Rows(lIndice)("tp_mxanno")) & _
						 " AND tm_serie = " & CStrSQL(dtbPick.Rows(lIndice)("tp_mxserie")) & _
						 " AND tm_numdoc = " & NTSCInt(dtbPick.Rows(lIndice)("tp_mxnumdoc"))
				Execute(strSQL, , cnSQL)

				' The pallet ids come from the whole pick, not from this header. With several "W"
				' headers the same DELETEs run again and find nothing left.
				If NTSCStr(dtbPick.Rows(lIndice)("tp_mxtipork")) = "W" Then
					strSQL = "SELECT DISTINCT mp_idpall FROM movpic WHERE codditt = " & CStrSQL(strDitta) & _
							 " AND mp_idpick = " & NTSCInt(dtrPick("tp_idpick"))
					dtbAux = OpenRecordset(strSQL, , cnSQL)

					For lIndice2 = 0 To dtbAux.Rows.Count - 1
						strSQL = "DELETE FROM tpallet WHERE codditt = " & CStrSQL(strDitta) & _
								 " AND tp_idpall = " & CStrSQL(dtbAux.Rows(lIndice2)("mp_idpall"))
						Execute(strSQL, , cnSQL)

						strSQL = "DELETE FROM mpallet WHERE codditt = " & CStrSQL(strDitta) & _
								 " AND mp_idpall = " & CStrSQL(dtbAux.Rows(lIndice2)("mp_idpall"))
						Execute(strSQL, , cnSQL)
					Next
				End If
			Next

			' These deletes come after the loop because the pallet lookup above reads movpic.
			' Deleting movpic first would leave no pallet ids to find.
			strSQL = "DELETE FROM tabpick WHERE codditt = " & CStrSQL(strDitta) & _
					 " AND tb_codpick = " & NTSCInt(dtrPick("tp_idpick"))
			Execute(strSQL, , cnSQL)

			strSQL = "DELETE FROM testpic WHERE codditt = " & CStrSQL(strDitta) & _
					 " AND tp_idpick = " & NTSCInt(dtrPick("tp_idpick"))
			Execute(strSQL, , cnSQL)

			strSQL = "DELETE FROM movpic WHERE codditt = " & CStrSQL(strDitta) & _
					 " AND mp_idpick = " & NTSCInt(dtrPick("tp_idpick"))
			Execute(strSQL, , cnSQL)

			' Commits, then closes the connection this method opened.
			ChiudiTrans()
			cnSQL.Close()

			Return True

		Catch Err As Exception
			' The rollback runs only if a transaction is open, so a failure in ApriDB or ApriTrans
			' skips it. The close runs only if a connection was obtained.
			If IsInTrans Then AnnullaTrans()
			If cnSQL IsNot Nothing Then cnSQL.Close()
			Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))
		End Try
	End Function

	''' <summary>
	''' Lists candidate testprb documents for a new pick. The date, carrier and account ranges are
	''' always applied with BETWEEN, so the caller must supply both bounds of each. The type,
	''' warehouse, reason, zone and agent conditions are added only when nonzero.
	''' </summary>
	Public Overridable Function Ricerca(ByVal strDitta As String, ByVal dttOpz As DataTable, ByRef dttOut As DataTable) As Boolean
		Dim strSQL As String = ""

		Try
			Dim dtrOpz As DataRow
			dtrOpz = dttOpz.Rows(0)

			strSQL = "SELECT testprb.*, an_descr1 AS xx_conto, dd_nomdest AS xx_nomdest, dd_locdest AS xx_locdest, an_citta AS xx_citta " & _
					 " FROM testprb  " & _
					 "  INNER JOIN anagra ON testprb.codditt = anagra.codditt AND testprb.tm_conto = anagra.an_conto" & _
					 "  LEFT JOIN destdiv ON testprb.codditt = destdiv.codditt AND testprb.tm_conto = destdiv.dd_conto AND testprb.tm_coddest = destdiv.dd_coddest" & _
					 " WHERE tm_datdoc BETWEEN " & CDataSQL(NTSCDate(dtrOpz("DataDa"))) & _
					 " AND " & CDataSQL(NTSCDate(dtrOpz("DataA"))) & _
					 NTSCStr(IIf(NTSCInt(dtrOpz("Tbf")) <> 0, " AND tm_tipobf = " & NTSCInt(dtrOpz("Tbf")), "")) & _
					 NTSCStr(IIf(NTSCInt(dtrOpz("Maga")) <> 0, " AND tm_magaz = " & NTSCInt(dtrOpz("Maga")), "")) & _
					 NTSCStr(IIf(NTSCInt(dtrOpz("Causale")) <> 0, " AND tm_causale = " & NTSCInt(dtrOpz("Causale")), "")) & _
					 NTSCStr(IIf(NTSCInt(dtrOpz("Zona")) <> 0, "  AND CASE WHEN tm_coddest = 0 THEN an_zona ELSE dd_codzona END = " & NTSCInt(dtrOpz("Zona")), "")) & _
					 NTSCStr(IIf(NTSCInt(dtrOpz("Agente")) <> 0, " AND tm_codagen = " & NTSCInt(dtrOpz("Agente")), "")) & _
					 NTSCStr(IIf(NTSCStr(dtrOpz("ProvDa")).Trim() <> "" Or NTSCStr(dtrOpz("ProvA")) <> "ZZ", "  AND CASE WHEN tm_coddest = 0 THEN an_prov ELSE dd_prodest END BETWEEN " & CStrSQL(dtrOpz("ProvDa")) & " AND " & CStrSQL(dtrOpz("ProvA")), "")) & _
					 "  AND tm_vettor BETWEEN " & NTSCInt(dtrOpz("VettDa")) & " AND " & NTSCInt(dtrOpz("VettA")) & _
					 "  AND tm_conto BETWEEN " & NTSCInt(dtrOpz("ContoDa")) & " AND " & NTSCInt(dtrOpz("ContoA")) & _
					 "  AND testprb.codditt = " & CStrSQL(strDitta) & _
					 "  AND tm_vistato = 'N' " & _
					 "  AND tm_flevas = 'N' " & _
					 "  AND NOT EXISTS (SELECT codditt FROM mpallet " & _
					 "                  WHERE codditt = " & CStrSQL(strDitta) & _
					 "                  AND mp_mxtipork = tm_tipork " & _
					 "                  AND mp_mxanno = tm_anno " & _
					 "                  AND mp_mxserie = tm_serie " & _
					 "                  AND mp_mxnumdoc = tm_numdoc)"
			dttOut = OpenRecordset(strSQL)

			dtrOpz = Nothing

			Return True

		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))
		End Try
	End Function

	''' <summary>
	''' Sets tb_chiuso to 'P' on the pick's tabpick row through Execute, outside any transaction of
	''' this class. A "-" status filter still shows such picks, because it excludes only 'S'.
	''' </summary>
	Public Overridable Function SettaSospeso(ByVal strDitta As String, ByVal dtrRow As DataRow) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = "UPDATE tabpick SET tb_chiuso = " & CStrSQL("P") & _
					 " WHERE codditt = " & CStrSQL(strDitta) & _
					 " AND tb_codpick = " & NTSCInt(dtrRow("tp_idpick"))
			Execute(strSQL)

			Return True

		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))
		End Try
	End Function

	''' <summary>
	''' Returns each distinct pallet id of the pick that has a nonzero mp_quantriscr. There is no
	''' ORDER BY, so row order is whatever the database returns. InserisciTTSTCO_SovraccolloConPacco
	''' reads these rows by position as dttPacchi.
	''' </summary>
	Public Overridable Function ListaPacchi(ByVal strDitta As String, ByVal lIdPick As Integer, ByRef dttOut As DataTable) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = "SELECT DISTINCT mp_idpall AS xx_pacco FROM movpic " & _
					 " WHERE codditt = " & CStrSQL(strDitta) & _
					 " AND mp_idpick = " & lIdPick & _
					 " AND mp_quantriscr <> 0"

			dttOut = OpenRecordset(strSQL)

			Return True

		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))
		End Try
	End Function

	''' <summary>
	''' Returns every header row of the pick, ordered by tp_rigapick.
	''' </summary>
	Public Overridable Function LeggiTuttoTestPic(ByVal strDitta As String, ByVal lIdPick As Integer, ByRef dttOut As DataTable) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = "SELECT testpic.* FROM testpic WHERE codditt = " & CStrSQL(strDitta) & _
					 " AND tp_idpick = " & lIdPick & _
					 " ORDER BY tp_rigapick"

			dttOut = OpenRecordset(strSQL)

			Return True

		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))
		End Try
	End Function

	''' <summary>
	''' Reads the account, destination, date and carrier of one document, with tm_tipork fixed to
	''' "W". The output column names match those the ttstco inserts read from dttDocu row 0.
	''' </summary>
	Public Overridable Function LeggiContoEDest(ByVal strDitta As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer, ByRef dttOut As DataTable) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = "SELECT tm_conto, tm_coddest, tm_datdoc, tm_vettor FROM testprb WHERE codditt = " & CStrSQL(strDitta) & _
					 " AND tm_anno =  " & NTSCInt(lAnno) & _
					 " AND tm_serie = " & CStrSQL(strSerie) & _
					 " AND tm_numdoc = " & NTSCInt(lNum) & _
					 " AND tm_tipork = " & CStrSQL("W")
			dttOut = OpenRecordset(strSQL)

			Return True

		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))
		End Try
	End Function

    ''' <summary>
    ''' Inserts one ttstco row per package, numbered 1 to NTSCInt(dColli), each with tmt_totcolli
    ''' set to dColli. Example: dColli 3 gives rows numbered 1, 2 and 3, each with total 3; dColli 0
    ''' inserts nothing. dttDati and dttDocu must each have a row 0.
    ''' </summary>
    Public Overridable Function InserisciTTSTCO_Sovraccollo(ByVal strDitta As String, ByVal lInstId As Integer, ByVal i As Integer, ByVal dColli As Decimal, _
                                                            ByVal dttDati As DataTable, ByVal dttDocu As DataTable, ByVal dtrRow As DataRow) As Boolean
        Dim strSQL As String = ""
        Dim lIndice As Integer

        Try
            ' Each INSERT runs separately, outside a transaction, so rows written before a failing
            ' package stay in ttstco.
            For lIndice = 1 To NTSCInt(dColli)
                With dtrRow
                    ' INSERT ... SELECT from testprb writes nothing when the "W" document key has
                    ' no match, and the method still returns True. The carrier and port texts come
                    ' through LEFT JOINs, so a missing tabvett or tabport row gives NULL there.
                    strSQL = "INSERT INTO ttstco (codditt, instid, tmt_tipork, tmt_anno, tmt_serie, tmt_numdoc, " & _
                             " tmt_numcollo, tmt_conto, tmt_datdoc, tmt_totcolli, tmt_descr1, tmt_descr2, tmt_indir, " & _
                             " tmt_cap, tmt_citta, tmt_prov, tmt_desvet1, tmt_desvet2, tmt_desporto, tmt_peso, " & _
                             " tmt_totdoc, tmt_tippaga, tmt_stpeso) " & _
                             "SELECT " & CStrSQL(strDitta) & ", " & lInstId & ", " & CStrSQL("W") & ", " & NTSCInt(.Item("tp_mxanno")) & ", " & CStrSQL(.Item("tp_mxserie")) & ", " & NTSCInt(.Item("tp_mxnumdoc")) & ", " & lIndice & ", " & _
                             NTSCInt(dttDocu.Rows(0)("tm_conto")) & ", " & CDataSQL(NTSCDate(dttDocu.Rows(0)("tm_datdoc"))) & ", " & CDblSQL(dColli) & ", " & CStrSQL(dttDati.Rows(0)("xx_descr1")) & ", " & _
                             CStrSQL(IIf(NTSCStr(dttDati.Rows(0)("xx_descr2")).Length > 50, NTSCStr(dttDati.Rows(0)("xx_descr2")).PadLeft(50).Substring(0, 50), dttDati.Rows(0)("xx_descr2"))) & ", " & CStrSQL(dttDati.Rows(0)("xx_indir")) & ", " & _
                             CStrSQL(dttDati.Rows(0)("xx_cap")) & ", " & CStrSQL(dttDati.Rows(0)("xx_citta")) & ", " & CStrSQL(dttDati.Rows(0)("xx_prov")) & ", tb_desvett, tb_desvet2, tb_desport, " & _
                             CDblSQL(NTSCDec(.Item("tp_peso"))) & ", 0, 0, " & CStrSQL("N") & _
                             " FROM (testprb LEFT JOIN tabvett ON testprb.codditt = tabvett.codditt AND " & _
                             " testprb.tm_vettor = tabvett.tb_codvett) " & _
                             " LEFT JOIN tabport ON testprb.codditt = tabport.codditt AND " & _
                             " testprb.tm_porto = tabport.tb_codport " & _
                             " WHERE testprb.codditt = " & CStrSQL(strDitta) & _
                             " AND tm_tipork = " & CStrSQL("W") & " AND tm_anno = " & NTSCInt(.Item("tp_mxanno")) & _
                             " AND tm_serie = " & CStrSQL(.Item("tp_mxserie")) & " AND tm_numdoc = " & NTSCInt(.Item("tp_mxnumdoc"))

                    Execute(strSQL)
                End With
            Next

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Works like InserisciTTSTCO_Sovraccollo, except that tmt_desvet2 receives a pallet id instead
    ''' of tb_desvet2. Package n takes dttPacchi row n-1: with dColli 2, packages 1 and 2 read rows
    ''' 0 and 1. If dttPacchi has fewer rows than packages, the lookup throws after the earlier rows
    ''' are already inserted.
    ''' </summary>
    Public Overridable Function InserisciTTSTCO_SovraccolloConPacco(ByVal strDitta As String, ByVal lInstId As Integer, ByVal i As Integer, ByVal dColli As Decimal, _
                                                            ByVal dttPacchi As DataTable, ByVal dttDati As DataTable, ByVal dttDocu As DataTable, ByVal dtrRow As DataRow) As Boolean
        Dim strSQL As String = ""
        Dim lIndice As Integer

        Try
            For lIndice = 1 To NTSCInt(dColli)
                With dtrRow
                    strSQL = "INSERT INTO ttstco (codditt, instid, tmt_tipork, tmt_anno, tmt_serie, tmt_numdoc, " & _
                             " tmt_numcollo, tmt_conto, tmt_datdoc, tmt_totcolli, tmt_descr1, tmt_descr2, tmt_indir, " & _
                             " tmt_cap, tmt_citta, tmt_prov, tmt_desvet1, tmt_desvet2, tmt_desporto, tmt_peso, " & _
                             " tmt_totdoc, tmt_tippaga, tmt_stpeso) " & _
                             "SELECT " & CStrSQL(strDitta) & ", " & lInstId & ", " & CStrSQL("W") & ", " & NTSCInt(.Item("tp_mxanno")) & ", " & CStrSQL(.Item("tp_mxserie")) & ", " & NTSCInt(.Item("tp_mxnumdoc")) & ", " & lIndice & ", " & _
                             NTSCInt(dttDocu.Rows(0)("tm_conto")) & ", " & CDataSQL(NTSCDate(dttDocu.Rows(0)("tm_datdoc"))) & ", " & CDblSQL(dColli) & ", " & CStrSQL(dttDati.Rows(0)("xx_descr1")) & ", " & _
                             CStrSQL(IIf(NTSCStr(dttDati.Rows(0)("xx_descr2")).Length > 50, NTSCStr(dttDati.Rows(0)("xx_descr2")).PadLeft(50).Substring(0, 50), dttDati.Rows(0)("xx_descr2"))) & ", " & CStrSQL(dttDati.Rows(0)("xx_indir")) & ", " & _
                             CStrSQL(dttDati.Rows(0)("xx_cap")) & ", " & CStrSQL(dttDati.Rows(0)("xx_citta")) & ", " & CStrSQL(dttDati.Rows(0)("xx_prov")) & ", tb_desvett, " & _
                             CStrSQL(dttPacchi.Rows(lIndice - 1)("xx_pacco")) & ", tb_desport, " & _
                             CDblSQL(NTSCDec(.Item("tp_peso"))) & ", 0, 0, " & CStrSQL("N") & _
                             " FROM (testprb LEFT JOIN tabvett ON testprb.codditt = tabvett.codditt AND " & _
                             " testprb.tm_vettor = tabvett.tb_codvett) " & _
                             " LEFT JOIN tabport ON testprb.codditt = tabport.codditt AND " & _
                             " testprb.tm_porto = tabport.tb_codport " & _
                             " WHERE testprb.codditt = " & CStrSQL(strDitta) & _
                             " AND tm_tipork = " & CStrSQL("W") & " AND tm_anno = " & NTSCInt(.Item("tp_mxanno")) & _
                             " AND tm_serie = " & CStrSQL(.Item("tp_mxserie")) & " AND tm_numdoc = " & NTSCInt(.Item("tp_mxnumdoc"))

                    Execute(strSQL)
                End With
            Next

            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

	''' <summary>
	''' Updates one "W" testprb document, keyed by codditt, tm_anno, tm_serie and tm_numdoc taken
	''' from dtrRow. tm_ultagg is always set; the carrier and trip number are set only when nonzero.
	''' </summary>
	Public Overridable Function AggiornaTestPrb(ByVal dtrRow As DataRow, ByVal lVettore As Integer, ByVal lNumViaggio As Integer) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = "UPDATE testprb SET tm_ultagg = " & CDataOraSQL(Date.Now) & ","

			If lVettore <> 0 Then strSQL = strSQL & " tm_vettor = " & lVettore & ","

			' Each SET piece ends with a comma, and the one left after the last piece is cut off
			' when no trip number follows. Example: lVettore 5 and lNumViaggio 0 give "tm_ultagg =
			' ..., tm_vettor = 5". With both 0, only tm_ultagg is set.
			If lNumViaggio <> 0 Then strSQL = strSQL & " tm_numpar = " & lNumViaggio Else strSQL = strSQL.Substring(0, strSQL.Length - 1)

			With dtrRow
				strSQL = strSQL & " WHERE codditt = " & CStrSQL(.Item("codditt")) & _
								" AND tm_tipork = " & CStrSQL("W") & _
								" AND tm_anno = " & NTSCInt(.Item("tm_anno")) & _
								" AND tm_serie = " & CStrSQL(.Item("tm_serie")) & _
								" AND tm_numdoc = " & NTSCInt(.Item("tm_numdoc"))
			End With
			Execute(strSQL)

			Return True

		Catch Err As Exception
			Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))
		End Try
	End Function

End Class
