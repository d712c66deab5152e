' Reads and maintains the curighe table of unique-certification rows, keyed by company,
' elaboration id (cu_idelab), row (cu_riga) and year, and pulls the payment data from pagcomp,
' ritenut, d7percip, anagra and tabcaus that feeds those rows. Every query goes to the DBAZI
' database through OpenRecordset or Execute, and every failure is rethrown as an NTSException
' built by GestError, usually with the SQL text that was running. The two multi-row writes, the
' delete and the batch insert, open their own connection with ApriDB and bracket the work with
' ApriTrans and ChiudiTrans, calling AnnullaTrans on error while IsInTrans is set. The id and
' row-number helpers both take MAX plus one, so numbering starts at 1 for a company or elaboration
' with no rows.
Imports SytaVan.CLN__STD
Imports System.Data.Common
Imports System.Reflection

Partial Public Class CLDPEM770
	Inherits CLD__BASE

	'************************************************************************
	' RITORNA LA STRUTTURA VUOTA DELLA TABELLA DELLE CERTIFICAZIONI UNICHE
	'************************************************************************
	Public Overridable Sub ApriCURIGHEVuoto(ByRef dttOut As DataTable)
		' The filter on a NULL company code is there only to obtain curighe's column layout;
		' dttOut is replaced by whatever table OpenRecordset returns, meant as an empty template
		' to fill.
		Try
			dttOut = OpenRecordset("SELECT * FROM curighe WHERE codditt IS NULL", CLE__APP.DBTIPO.DBAZI, Nothing)
		Catch Excp As Exception
			Throw New NTSException(GestError(Excp, Me, "", oApp.InfoError, "", False))
		End Try
	End Sub

	'*******************************************************************************
	'   CANCELLAZIONE DEI DATI ESISTENTI NELLA TABELLA DELLE CERTIFICAZIONI UNICHE
	' PER L'AZIENDA, L'INTERA ELABORAZIONE E L'ANNO INDICATI NELLA CENTRALE OPERATIVA
	'*******************************************************************************
	Public Overridable Function CancellazioneCURIGHEPerAnno(ByVal strDitta As String, ByVal nAnno As Integer, ByVal lIdelab As Integer) As Boolean
		' strSQL is declared outside Try so the catch block can hand the failing statement to
		' GestError.
		Dim strSQL As String = ""
		Dim dbLavoro As DbConnection = Nothing

		Try
			' The method opens its own connection instead of taking one from the caller; it is
			' closed both on success and in the catch block.
			dbLavoro = ApriDB(CLE__APP.DBTIPO.DBAZI)

			ApriTrans(dbLavoro)

			' A zero lIdelab drops the id filter, so every elaboration of that company and year is
			' deleted: ("01", 2023, 0) clears all 2023 rows, while ("01", 2023, 4) clears only
			' elaboration 4.
			strSQL = "DELETE FROM curighe WHERE codditt = " & CStrSQL(strDitta) & " AND cu_anno = " & nAnno & _
							 IIf(lIdelab <> 0, " AND cu_idelab = " & lIdelab, "").ToString()

			' Execute receives dbLavoro so the delete runs on the connection that holds the
			' transaction.
			Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbLavoro)

			'*** Commit della transazione ***
			ChiudiTrans()
			dbLavoro.Close()

			Return True
		Catch Excp As Exception
			' Rollback is attempted only if a transaction was actually opened, since ApriDB or
			' ApriTrans may be what failed.
			If IsInTrans Then AnnullaTrans()
			If Not dbLavoro Is Nothing Then
				If dbLavoro.State = ConnectionState.Open Then dbLavoro.Close()
			End If
			Throw New NTSException(GestError(Excp, Me, strSQL, oApp.InfoError, "", False))
		End Try
	End Function

	'*************************************************************************************
	' VERIFICA CHE LE CAUSALI DI PAGAMENTO PER L'ANNO PASSATO IN INPUT SIANO CODIFICATE
	'*************************************************************************************
	Public Overridable Function CheckCausaliRicorrentiNonValide(ByVal nAnno As Integer) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = "SELECT TOP 1 tb_codcaus FROM tabcaus " & _
							 "WHERE tb_anno = " & nAnno & " AND LTRIM(RTRIM(tb_causa)) = ''"

			' True signals the problem case: at least one tabcaus row for nAnno has a blank or
			' space-only tb_causa; False means no such row, including when the year has no causals
			' at all.
			If OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing).Rows.Count > 0 Then Return True

			Return False
		Catch Excp As Exception
			Throw New NTSException(GestError(Excp, Me, strSQL, oApp.InfoError, "", False))
		End Try
	End Function

	'************************************************************************
	' RITORNA TRUE SE PER L'ANNO PASSATO IN INPUT SONO PRESENTI DELLE RIGHE
	' ALL'INTERNO DELLA TABELLA DELLE CERTIFICAZIONI UNICHE, ALTRIMENTI FALSE
	'************************************************************************
	Public Overridable Function CheckEsistenzaCURIGHEPerAnno(ByVal strDitta As String, ByVal nAnno As Integer) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = "SELECT TOP 1 cu_idelab FROM curighe " & _
							 "WHERE codditt = " & CStrSQL(strDitta) & " AND cu_anno = " & nAnno & _
							 " ORDER BY codditt, cu_idelab, cu_riga"

			' Only whether a row came back is tested, for any elaboration id of that year; the
			' selected column and the ORDER BY do not affect the result.
			If OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing).Rows.Count > 0 Then Return True

			Return False
		Catch Excp As Exception
			Throw New NTSException(GestError(Excp, Me, strSQL, oApp.InfoError, "", False))
		End Try
	End Function

	'************************************************************************
	'	ESTRAZIONE DELLE RIGHE DA PAGCOMP SECONDO I PARAMETRI PASSATI IN INPUT
	'************************************************************************
	Public Overridable Function ControlloPagamentoPostEstrazione(ByVal strDitta As String, ByVal nAnno As Integer, ByVal bAgenti As Boolean, _
																															 ByVal bProfess As Boolean, ByRef dttOut As DataTable) As Boolean
		Dim strSQL As String = ""
		Dim nProgrRow As Integer
		Dim dtrPagcomp As DataRow
		Dim dttRitenutaConto As New DataTable

		Try
			' Keeps payments whose competence year and payment date disagree: for nAnno 2023, rows
			' with rtp_7annoc 2023 paid in another year, plus rows with rtp_7annoc 2022 paid in
			' 2023. Rows with rtp_tipomov 'N' are excluded; bAgenti requires pe_7tipo 2, bProfess
			' alone requires 1, neither adds no filter; an_descr1 becomes '' when the LEFT JOIN
			' finds no anagra row.
			strSQL = "SELECT rtp_progr, rtp_7annoc, rtp_numrata, rt_conto, rtp_datpag, " & _
							 "pe_7codanag, pe_7codperc, pe_7conto, CASE WHEN an_descr1 IS NULL THEN '' ELSE an_descr1 END AS an_descr1 " & _
							 "FROM pagcomp " & _
							 "INNER JOIN ritenut ON pagcomp.codditt = ritenut.codditt AND pagcomp.rtp_progr = ritenut.rt_progr " & _
							 "INNER JOIN d7percip ON ritenut.codditt = d7percip.codditt AND ritenut.rt_conto = d7percip.pe_7codperc " & _
							 "LEFT JOIN anagra ON d7percip.codditt = anagra.codditt AND d7percip.pe_7conto = anagra.an_conto " & _
							 "WHERE pagcomp.codditt = " & CStrSQL(strDitta) & " AND rtp_tipomov <> 'N'" & _
							 IIf(bAgenti Or bProfess, " AND pe_7tipo = " & NTSCInt(IIf(bAgenti, 2, 1)), "").ToString() & _
							 " AND ((rtp_7annoc = " & nAnno & " AND YEAR(rtp_datpag) <> " & nAnno & _
							 ") OR (rtp_7annoc = " & (nAnno - 1).ToString() & " AND YEAR(rtp_datpag) = " & nAnno & ")) " & _
							 "ORDER BY rtp_7annoc, rtp_progr"

			dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

			' With no matching payments the table is emptied and disposed before returning False,
			' so callers must check the result before reading dttOut.
			If dttOut.Rows.Count = 0 Then
				dttOut.Clear()
				dttOut.Dispose()

				Return False
			End If

			' The loop runs only when some percipient carries an anagra code; each such row gets
			' rt_conto and an_descr1 replaced by the first supplier record (an_tipo 'F') with that
			' code and a non-blank description, and stays unchanged if none is found.
			If dttOut.Select("pe_7codanag <> 0").Length > 0 Then
				For nProgrRow = 0 To dttOut.Rows.Count - 1
					dtrPagcomp = dttOut.Rows(nProgrRow)

					If NTSCInt(dtrPagcomp("pe_7codanag")) <> 0 Then
						strSQL = "SELECT TOP 1 an_conto, an_descr1 FROM anagra " & _
										 "WHERE codditt = " & CStrSQL(strDitta) & " AND an_tipo = 'F' AND an_codanag = " & _
										 NTSCInt(dtrPagcomp("pe_7codanag")) & " AND (an_descr1 IS NOT NULL AND LTRIM(RTRIM(an_descr1)) <> '')"

						' One lookup query is issued per linked row, each result replacing
						' dttRitenutaConto.
						dttRitenutaConto = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

						If dttRitenutaConto.Rows.Count > 0 Then
							If Not dttRitenutaConto.Rows(0)("an_descr1").Equals(DBNull.Value) Then
								dtrPagcomp("rt_conto") = NTSCInt(dttRitenutaConto.Rows(0)("an_conto"))

								dtrPagcomp("an_descr1") = NTSCStr(dttRitenutaConto.Rows(0)("an_descr1"))
							End If
						End If
					End If
				Next

				' AcceptChanges marks the rewritten rows as unchanged, so dttOut carries the
				' substituted accounts and names without pending row edits.
				dttOut.AcceptChanges()
			End If

			Return True
		Catch Excp As Exception
			Throw New NTSException(GestError(Excp, Me, strSQL, oApp.InfoError, "", False))
		Finally
			' Runs on every exit, including the early False return; dttRitenutaConto starts as a
			' new empty table, so it is a valid object here even when no lookup ran.
			dttRitenutaConto.Clear()
			dttRitenutaConto.Dispose()
		End Try
	End Function

	'*****************************************************************************************************
	' RITORNA LA DESCRIZIONE DI RIFERIMENTO PER L'ID DI ELABORAZIONE PASSATO IN INPUT SE QUESTO ESISTE
	'*****************************************************************************************************
	Public Overridable Function DecodificaIDElab(ByVal strDitta As String, ByVal lIDElab As Integer, ByRef strDescriz As String) As Boolean
		Dim strSQL As String = ""
		Dim dttWork As New DataTable

		Try
			strSQL = "SELECT TOP 1 cu_descriz FROM curighe " & _
							 "WHERE codditt = " & CStrSQL(strDitta) & " AND cu_idelab = " & lIDElab

			dttWork = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

			' strDescriz keeps the value passed in when the id has no rows.
			If dttWork.Rows.Count = 0 Then Return False

			' Any row of the elaboration may supply the text, since the query has no ORDER BY; the
			' value is trimmed.
			strDescriz = NTSCStr(dttWork.Rows(0)("cu_descriz")).Trim()

			Return True
		Catch Excp As Exception
			Throw New NTSException(GestError(Excp, Me, strSQL, oApp.InfoError, "", False))
		Finally
			dttWork.Clear()
			dttWork.Dispose()
		End Try
	End Function

	'****************************************************************************************
	' DUPLICA LE RIGHE DELL'ELABORAZIONE ASSOCIATA ALL'ID PASSATO IN INPUT CHE VERRA'CREATO
	' AUTOMATICAMENTE E VERRA'RESTITUITO IN OUTPUT
	'****************************************************************************************
	Public Overridable Function DuplicaCertificazioneUnica(ByVal strDitta As String, ByVal lIDElabIn As Integer, ByRef lIDElabOut As Integer) As Boolean
		Dim strSQL As String = ""
		' cu_idelab is left out of this list because the INSERT ... SELECT below supplies the new
		' id as a constant while copying every listed column, cu_riga included.
		Dim strCampi As String = "codditt, cu_riga, cu_insmanuale, cu_dataelab, cu_descriz, cu_anno, cu_atipforn, cu_acodfisforn, " & _
														 "cu_bcodfis, cu_bprogr, cu_bcodfissw, cu_bcodfisst, cu_bannull, cu_bsostit, " & _
														 "cu_bcognome, cu_bnome, cu_bdenom, cu_bemail, cu_btel, cu_bcodfisappr, cu_bcodcarrappr, cu_bcognrappr, " & _
														 "cu_bnomerappr, cu_bcodfisentedich, cu_bfirma, cu_bcodfisinter, cu_bimpinter, cu_bdatimp, " & _
														 "cu_bfirmaimp, cu_dprogr, cu_didinviosost, cu_dprotsost, cu_dtiposost, cu_dflag, cu_dcodfis, " & _
														 "cu_dcognome, cu_dnome, cu_dcomune, cu_dprov, cu_dcap, cu_dindir, cu_dtelef, cu_demail, cu_dcodatt, " & _
														 "cu_dsede, cu_dcodfisdip, cu_dcognomedip, cu_dnomedip, cu_dsesso, cu_ddatnasc, cu_dcitnasc, " & _
														 "cu_dpronasc, cu_dcateg, cu_deventi, cu_desclusi, cu_dcomune14, cu_dprov14, cu_dcodcomu14, " & _
														 "cu_dcomune15, cu_dprov15, cu_dcodcomu15, cu_dcodfisrapp, cu_dcodfisest, cu_dcitest, " & _
														 "cu_dindirest, cu_dcodstatest, cu_ddatfirm, cu_dfirma, cu_dconto, cu_hcausale, cu_hanno, " & _
														 "cu_hanticip, cu_htotlordo, cu_hnonsogg, cu_hcodice, cu_haltrinonsogg, cu_himpon, " & _
														 "cu_hritacc, cu_hritimp, cu_hritsosp, cu_haddregacc, cu_haddregimp, cu_haddregsosp, " & _
														 "cu_haddcomacc, cu_haddcomimp, cu_haddcomsosp, cu_himponprec, cu_hritprec, cu_hprritenutdit, " & _
														 "cu_hprritenutper, cu_hsperimb, cu_hritrimb, cu_dschumacker, cu_hcfentreprev, cu_hentreprev, " & _
														 "cu_hcodenteprev, cu_hcodiceazienda, cu_hcategoria, cu_haltricontrib, cu_himpaltricontrib, " & _
														 "cu_hcontribdovuti, cu_hcontribversati, cu_hsommefallimento, cu_hsommecuratore, cu_hcfaltrisogg, " & _
														 "cu_himponibaltrisogg, cu_hritaccaltrisogg, cu_hritimpaltrisogg, cu_hritsospaltrisogg, " & _
														 "cu_haddregaccaltri, cu_haddregimpaltri, cu_haddregsospaltri, cu_haddcomaccaltri, " & _
														 "cu_haddcomimpaltri, cu_haddcomsospaltri, cu_hcfpartauton, cu_hcfpartpressoterzi, cu_hcfpartesproprio, " & _
														 "cu_hcfdebitoreprinc1, cu_hsommeerogate1, cu_hritenuteoperate1, cu_hritnonoperate1, " & _
														 "cu_hcfdebitoreprinc2, cu_hsommeerogate2, cu_hritenuteoperate2, cu_hritnonoperate2, cu_hsommecorrespr, " & _
														 "cu_hritenoperespr, cu_hindensommecorr, cu_hindenritenutop, cu_hindenessomme, cu_hindenesritenute, " & _
														 "cu_haltreindennsomme, cu_haltreindennritenute"
		Dim dttWork As New DataTable

		Try
			'*** Si calcola il nuovo IDElab ***
			strSQL = "SELECT MAX(cu_idelab) AS cu_idelab FROM curighe " & _
									"WHERE codditt = " & CStrSQL(strDitta)

			dttWork = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

			' The new id is the company's highest cu_idelab plus one, e.g. 7 when ids 1 to 6
			' exist; when the company has no rows MAX is NULL and lIDElabOut keeps the value the
			' caller passed.
			If dttWork.Rows.Count > 0 Then
				If Not dttWork.Rows(0)("cu_idelab").Equals(DBNull.Value) Then
					lIDElabOut = NTSCInt(dttWork.Rows(0)("cu_idelab")) + 1
				End If
			End If

			dttWork.Clear()
			dttWork.Dispose()

			'*** Si inseriscono le nuove righe (con IDElab incrementato) ***
			strSQL = "INSERT INTO curighe " & _
													"(cu_idelab, " & strCampi & ")" & _
											"SELECT " & lIDElabOut & ", " & strCampi & " FROM curighe " & _
													"WHERE codditt = " & CStrSQL(strDitta) & " AND cu_idelab = " & lIDElabIn

			' Copies all rows of elaboration lIDElabIn for the company in one statement, outside
			' any explicit connection or transaction; a source id with no rows inserts nothing and
			' still returns True.
			Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

			Return True
		Catch Excp As Exception
			Throw New NTSException(GestError(Excp, Me, strSQL, oApp.InfoError, "", False))
		Finally
			dttWork.Clear()
			dttWork.Dispose()
		End Try
	End Function

	'************************************************************************************
	' INSERISCE LE RIGHE PASSATE IN INPUT NELLA TABELLA DELLE CERTIFICAZIONI UNICHE
	' (SESSO NON INDICATO = "M")
	'************************************************************************************
	Public Overridable Function InserisciDatiCertificazioneUnica(ByRef dttIn As DataTable) As Boolean
		Dim nRiga As Integer = 0
		Dim strSQL As String = ""
		Dim strValori As String = ""
		Dim dbLavoro As DbConnection = Nothing

		Try
			dbLavoro = ApriDB(CLE__APP.DBTIPO.DBAZI)

			ApriTrans(dbLavoro)

			For nRiga = 0 To dttIn.Rows.Count - 1
				With dttIn.Rows(nRiga)
					' Blank or space-only cu_dsesso becomes "M" before the insert; the edit is
					' made on the caller's own rows.
					If NTSCStr(.Item("cu_dsesso")).Trim() = "" Then .Item("cu_dsesso") = "M"
				End With
			Next

			' AcceptChanges only settles the DataTable's row states; it writes nothing to the
			' database.
			dttIn.AcceptChanges()

			' The column list is built once from dttIn with the "cu_" prefix, and each VALUES part
			' below is built from the same table and prefix, so all rows share one layout.
			strSQL = "INSERT INTO curighe" & GetQueryInsertField(dttIn, "cu_", "")

			For nRiga = 0 To dttIn.Rows.Count - 1
				strValori = "VALUES " & GetQueryInsertValue(dttIn, dttIn.Rows(nRiga), "cu_", "")

				' One INSERT per row on dbLavoro; a failure on any row sends control to the catch
				' block, which calls AnnullaTrans for the whole batch.
				Execute(strSQL & strValori, CLE__APP.DBTIPO.DBAZI, dbLavoro)
			Next

			'*** Commit della transazione ***
			ChiudiTrans()
			dbLavoro.Close()

			Return True
		Catch Excp As Exception
			If IsInTrans Then AnnullaTrans()
			If Not dbLavoro Is Nothing Then
				If dbLavoro.State = ConnectionState.Open Then dbLavoro.Close()
			End If
			Throw New NTSException(GestError(Excp, Me, strSQL, oApp.InfoError, "", False))
		End Try
	End Function

	'********************************************************************************************
	' RITORNA IL CONTO  DA CONSIDERARE IN SOSTITUZIONE A QUELLO PASSATO IN INPUT ALL'INTERNO
	' DELLA TABELLA DEI COLLEGAMENTI TRA PERCIPIENTE E CONTO NEL PIANO DEI CONTI D7PERCIP
	'********************************************************************************************
	Public Overridable Function RitornaContoDaANAGEN(ByVal strDitta As String, ByVal dtrT As DataRow) As Integer
		Dim strSQL As String = ""
		Dim dttContoANAGEN As New DataTable

		Try
			' A stored pe_7conto always wins; only a zero account with a nonzero anagra code
			' triggers the lookup, which takes the lowest an_conto among supplier records with
			' that code.
			If NTSCInt(dtrT("pe_7conto")) = 0 And NTSCInt(dtrT("pe_7codanag")) <> 0 Then
				strSQL = "SELECT TOP 1 an_conto FROM anagra " & _
								 "WHERE codditt = " & CStrSQL(strDitta) & " AND an_tipo = 'F'" & _
								 " AND an_codanag = " & NTSCInt(dtrT("pe_7codanag")) & " ORDER BY codditt, an_conto"

				dttContoANAGEN = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

				If dttContoANAGEN.Rows.Count > 0 Then Return NTSCInt(dttContoANAGEN.Rows(0)("an_conto"))
			End If

			' Reached when no lookup is needed or it finds nothing, so the result can be 0 when
			' neither source has an account.
			Return NTSCInt(dtrT("pe_7conto"))
		Catch Excp As Exception
			Throw New NTSException(GestError(Excp, Me, strSQL, oApp.InfoError, "", False))
		Finally
			dttContoANAGEN.Clear()
			dttContoANAGEN.Dispose()
		End Try
	End Function

	'*************************************************************************************************
	' RITORNA L'IMPONIBILE PER LA CERTIFICAZIONE UNICA:
	' 1)	NON SONO INDICATE LE RITENUTE RELATIVE AI LAVORATORI AUTONOMI
	' 2)	SI INDICANO I PAGAMENTI AD ENTI PREVIDENZIALI
	'*************************************************************************************************
	Public Overridable Function RitornaImportiPAGCOMP(ByVal strDitta As String, ByVal bAgenti As Boolean, ByVal bProfess As Boolean, ByVal dtrAnag As DataRow, _
																									 ByVal dtrPagcomp As DataRow, ByRef dttOut As DataTable) As Boolean
		Try
			' Passes 0 as the year, so only pagcomp rows whose rtp_7annoc is 0 are summed.
			Return RitornaImportiPAGCOMP(strDitta, bAgenti, bProfess, dtrAnag, dtrPagcomp, dttOut, 0)
		Catch Excp As Exception
			Throw New NTSException(GestError(Excp, Me, "", oApp.InfoError, "", False))
		End Try
	End Function

	Public Overridable Function RitornaImportiPAGCOMP(ByVal strDitta As String, ByVal bAgenti As Boolean, ByVal bProfess As Boolean, ByVal dtrAnag As DataRow, _
																									 ByVal dtrPagcomp As DataRow, ByRef dttOut As DataTable, ByVal nAnno As Integer) As Boolean
		Dim strSQL As String = ""

		Try
			Dim oMissing As Object = Nothing
			Dim lstParam As New ArrayList(New Object() {strDitta, bAgenti, bProfess, dtrAnag, dtrPagcomp, dttOut, nAnno})

			' When CheckInvokeCustomFunction returns True the built-in query is skipped: dttOut is
			' read back from position 5 of lstParam, its place in the array above, and the return
			' value comes from oMissing.
			If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod(), lstParam, oMissing) Then
				dttOut = CType(lstParam(5), DataTable)

				Return CBool(oMissing)
			End If

			'*** Controllo che almeno un importo valorizzato ***
			strSQL = "SELECT ROUND(SUM(rtp_compens + rtp_nonsogg), 2) AS Htotlordo," & _
											 " ROUND(SUM(rtp_7noncon), 2) AS Hnonsogg," & _
											 " ROUND(SUM((rtp_compens * (100 - rtp_percomp) / 100) + rtp_nonsogg - rtp_7noncon), 2) AS Haltrinonsogg," & _
											 " ROUND(SUM(rtp_compens + rtp_nonsogg) - SUM((rtp_compens * (100 - rtp_percomp) / 100) + rtp_nonsogg - rtp_7noncon) - SUM(rtp_7noncon), 2) AS Himpon," & _
											 " ROUND(SUM(rtp_impritenut), 2) AS Hritacc," & _
											 " ROUND(SUM(rtp_7ritsos), 2) AS Hritsosp," & _
											 " ROUND(SUM(rtp_7regtra), 2) AS Haddregimp," & _
											 " ROUND(SUM(rtp_7regtra), 2) AS Haddregimp," & _
											 " ROUND(SUM(rtp_7regsos), 2) AS Haddregsosp," & _
											 " ROUND(SUM(rtp_7impopr), 2) AS Himponprec," & _
											 " ROUND(SUM(rtp_7ritpre), 2) AS Hritprec," & _
											 " ROUND(SUM(rtp_prritendit), 2) AS Hprritenutdit," & _
											 " ROUND(SUM(rtp_prritenper), 2) AS Hprritenutper " & _
											 "FROM pagcomp " & _
											 "INNER JOIN ritenut ON pagcomp.codditt = ritenut.codditt AND pagcomp.rtp_progr = ritenut.rt_progr " & _
											 "INNER JOIN d7percip ON ritenut.codditt = d7percip.codditt AND ritenut.rt_conto = d7percip.pe_7codperc " & _
											 "INNER JOIN tabcaus ON pagcomp.rtp_7cdcau = tabcaus.tb_codcaus AND pagcomp.rtp_7annoc = tabcaus.tb_anno " & _
											 "WHERE pagcomp.codditt = " & CStrSQL(strDitta) & " AND pagcomp.rtp_datpag BETWEEN " & CDataSQL(NTSCStr(dtrAnag("Datini"))) & " AND " & _
											 CDataSQL(NTSCStr(dtrAnag("Datfin"))) & " AND pagcomp.rtp_tipomov <> 'N'" & _
											 IIf(bAgenti Or bProfess, " AND d7percip.pe_7tipo = " & NTSCInt(IIf(bAgenti, 2, 1)), "").ToString() & _
											 " AND rt_conto = " & NTSCInt(dtrPagcomp("rt_conto")) & " AND tb_causa = " & CStrSQL(NTSCStr(dtrPagcomp("tb_causa"))) & _
											 " AND rtp_7annoc = " & nAnno

			' Totals cover payments dated from dtrAnag Datini to Datfin, with the same rt_conto
			' and tb_causa as dtrPagcomp, rtp_7annoc equal to nAnno, rtp_tipomov other than 'N',
			' and the same pe_7tipo rule as ControlloPagamentoPostEstrazione.
			dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

			' SUM without GROUP BY returns one row even when nothing matches, so the empty case is
			' in practice caught by the NULL Htotlordo test below; both paths dispose dttOut and
			' return False.
			If dttOut.Rows.Count = 0 Then
				dttOut.Clear()
				dttOut.Dispose()

				Return False
			End If

			If dttOut.Rows(0)("Htotlordo").Equals(DBNull.Value) Then
				dttOut.Clear()
				dttOut.Dispose()

				Return False
			End If

			' dttOut holds one row of totals, and Himpon reduces to rtp_compens * rtp_percomp /
			' 100: with compens 1000, percomp 80, nonsogg 50 and 7noncon 20, Htotlordo is 1050,
			' Hnonsogg 20, Haltrinonsogg 200 + 50 - 20 = 230 and Himpon 1050 - 230 - 20 = 800.
			Return True
		Catch Excp As Exception
			Throw New NTSException(GestError(Excp, Me, strSQL, oApp.InfoError, "", False))
		End Try
	End Function

	'*************************************************************************************
	' RITORNA IL NUMERO DI RIGA DA ASSEGNARE AL PERCIPIENTE NELL'ELABORAZIONE PASSATA IN
	'	INPUT PER I DATI DA INSERIRE IN CERTIFICAZIONE UNICA
	'*************************************************************************************
	Public Overridable Function RitornaNumeroDiRiga(ByVal strDitta As String, ByVal lIDElab As Integer) As Integer
		Dim strSQL As String = ""
		Dim dttWork As New DataTable

		Try
			strSQL = "SELECT MAX(cu_riga) AS Riga FROM curighe " & _
							 "WHERE codditt = " & CStrSQL(strDitta) & " AND cu_idelab = " & lIDElab

			dttWork = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

			' Next free row in the elaboration is the highest cu_riga plus one, e.g. 6 after rows
			' 1 to 5, and 1 for an elaboration with no rows yet.
			If dttWork.Rows.Count > 0 Then
				If Not dttWork.Rows(0)("Riga").Equals(DBNull.Value) Then
					Return NTSCInt(dttWork.Rows(0)("Riga")) + 1
				End If
			End If

			Return 1
		Catch Excp As Exception
			Throw New NTSException(GestError(Excp, Me, strSQL, oApp.InfoError, "", False))
		Finally
			dttWork.Clear()
			dttWork.Dispose()
		End Try
	End Function

	'***********************************************************************************************************
	' RITORNA IL CODICE 770 ASSOCIATO AL CODICE STATO PASSATO IN INPUT (0 SE NON CODIFICATO)
	'***********************************************************************************************************
	Public Overridable Function RitornaCod770(ByVal strCodstat As String) As Integer
		Dim strSQL As String = ""
		Dim dttWork As New DataTable

		Try
			' Both sides are upper-cased, so "ab" and "AB" match the same tabstat row; with
			' several matches the first returned row is used, and 0 comes back when none exists.
			strSQL = "SELECT tb_cod770 FROM tabstat WHERE UPPER(tb_codstat) = " & CStrSQL(strCodstat.ToUpper())

			dttWork = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

			If dttWork.Rows.Count > 0 Then
				Return NTSCInt(dttWork.Rows(0)("tb_cod770"))
			End If

			Return 0
		Catch Excp As Exception
			Throw New NTSException(GestError(Excp, Me, strSQL, oApp.InfoError, "", False))
		Finally
			dttWork.Clear()
			dttWork.Dispose()
		End Try
	End Function

	'********************************************************************
	' RITORNA l'ULTIMO ID DI ELABORAZIONE +1 PER LA DITTA SPECIFICATA
	'********************************************************************
	Public Overridable Function RitornaUltimoIDElab(ByVal strDitta As String) As Integer
		Dim strSQL As String = ""
		Dim dttWork As New DataTable

		Try
			strSQL = "SELECT MAX(cu_idelab) AS cu_idelab FROM curighe WHERE codditt = " & CStrSQL(strDitta)

			dttWork = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

			' Same rule as the id computed in DuplicaCertificazioneUnica: highest cu_idelab of the
			' company plus one, or 1 when it has no rows; nothing is written here, so two callers
			' reading before either inserts get the same id.
			If dttWork.Rows.Count > 0 Then
				If Not dttWork.Rows(0)("cu_idelab").Equals(DBNull.Value) Then
					Return NTSCInt(dttWork.Rows(0)("cu_idelab")) + 1
				End If
			End If

			Return 1
		Catch Excp As Exception
			Throw New NTSException(GestError(Excp, Me, strSQL, oApp.InfoError, "", False))
		Finally
			dttWork.Clear()
			dttWork.Dispose()
		End Try
	End Function

End Class
