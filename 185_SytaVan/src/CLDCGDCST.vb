' Computes credit-exposure figures for one account of a company by building SQL against the
' company database and summing document, order, instalment and ledger amounts. It can also block
' an account and load its instalments into a DataSet. Most calculators come in pairs. The short
' overload forwards with bDettaglio False and no DataSet. The full overload first offers the call
' to CheckInvokeCustomFunction; otherwise it either returns a sum or fills a DETTAGLIO table and
' returns -1 when that table holds rows, and several builders finish with DecodificaTipoRecord.
' EscludiIntegrative decides, per company, whether many queries add an integr = 'N' filter.
Imports System.Data.Common
Imports System.Reflection
Imports SytaVan.CLN__STD
Imports SytaVan.NTSStringUtils
Imports SytaVan.CLE__APP

''' <summary>
''' Data-layer class on CLD__BASE. Queries run through OpenRecordset, or Execute for the update, on
''' the DBAZI connection. Each method rethrows failures as an NTSException built by GestError,
''' passing the SQL text when one was being built.
''' </summary>
Public Class CLDCGDCST
	Inherits CLD__BASE

#Region "Impegni concordati"

	''' <summary>
	''' Summary-only form of GetTotDoc. It passes an empty account type, account 0, an empty date
	''' and no detail, so only the total of the single document identified by company, type, year,
	''' series and number is read.
	''' </summary>
	Public Overridable Function GetTotDoc(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As Decimal
		Try
			'Eseguita
			GetTotDoc = GetTotDoc(strDitta, strTipork, nAnno, strSerie, lNumdoc, "", 0, "", False, Nothing)
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
		End Try
	End Function

	''' <summary>
	''' In summary mode it returns tm_totdoc of the first matching testmag header, or 0 when none
	''' matches. In detail mode it fills dsOut.DETTAGLIO with the document itself, total negated,
	''' plus the account's open delivery notes up to strData. It then returns -1 when the table has
	''' rows and 0 otherwise. strTipoConto, lConto and strData matter only in detail mode.
	''' </summary>
	Public Overridable Function GetTotDoc(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal strTipoConto As String, ByVal lConto As Integer, ByVal strData As String, ByVal bDettaglio As Boolean, ByRef dsOut As DataSet) As Decimal
		Dim strSQL As String = ""
		Dim dttRec As New DataTable
		GetTotDoc = 0

		Try
			Dim oArguments As Object = Nothing
			' The argument list handed to the customisation hook leaves out strTipoConto, lConto
			' and strData, so dsOut sits at index 6. The read-back below must use that same index
			' if the list changes.
			Dim args As New ArrayList(New Object() {strDitta, _
					strTipork, _
					nAnno, _
					strSerie, _
					lNumdoc, _
					bDettaglio, _
					dsOut})
			' When CheckInvokeCustomFunction reports that a custom implementation ran, its DataSet
			' is copied back from the argument list. Its result, converted with NTSCDec, becomes
			' the return value and every query below is skipped.
			If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod(), args, oArguments) Then
				dsOut = args(6)
				Return NTSCDec(oArguments)
			End If

			GetTotDoc = 0

			'Calcolo bolle da fatturare
			If Not bDettaglio Then
				' Summary mode reads only the header total, aliased Totdoc for the read further
				' down.
				strSQL = "SELECT tm_totdoc AS Totdoc"
			Else
				' Detail columns use the xx_ aliases shared by the document and order DETTAGLIO
				' builders in this class, so rows from different queries fit one table and
				' DecodificaTipoRecord can decode them. The total is negated here, so the examined
				' document appears as a negative amount next to the positive residuals added
				' later.
				strSQL = "SELECT " & _
						"tm_tipork AS xx_tipodoc, " & _
						"tm_anno AS xx_annodoc, " & _
						"tm_serie AS xx_seriedoc, " & _
						"tm_numdoc AS xx_numdoc, " & _
						"tm_totdoc * -1 AS xx_totdoc, " & _
						"tm_codpaga AS xx_codpaga, " & _
						"tb_despaga AS xx_despaga"
			End If

			' The payment-terms join is added only in detail mode, where tb_despaga is selected.
			' The five key filters pin a single document header.
			strSQL = strSQL & " FROM testmag" & _
					IIf(bDettaglio, " LEFT JOIN tabpaga ON testmag.tm_codpaga = tabpaga.tb_codpaga", "").ToString & _
					" WHERE codditt = " & CStrSQL(strDitta) & _
					" AND tm_tipork = " & CStrSQL(strTipork) & _
					" AND tm_anno = " & nAnno & _
					" AND tm_serie = " & CStrSQL(strSerie) & _
					" AND tm_numdoc = " & lNumdoc

			' Summary mode reads into a DataTable. Detail mode uses the OpenRecordset overload
			' that returns a whole DataSet with a named table.
			If Not bDettaglio Then
				dttRec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
				If (dttRec.Rows.Count > 0) Then GetTotDoc = NTSCDec(dttRec.Rows(0)("Totdoc"))
			Else
				' The table name DETTAGLIO is what the import below and DecodificaTipoRecord look
				' up, so it must stay the same.
				dsOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "DETTAGLIO", Nothing, Nothing)
			End If

			If bDettaglio Then
				' Adds open delivery notes of the account: types 'M' and 'T' when strTipoConto is
				' "F", otherwise 'B'. They must not be flagged in tm_flfatt, must be dated up to
				' strData, and their tabtpbf type must have tb_flresocl 'S'. Each amount is the
				' residual tm_totdoc - tm_totomag - tm_pagato - tm_abbuono; for example 1000 - 0 -
				' 300 - 20 gives 680.
				strSQL = "SELECT " & _
						"tm_tipork AS xx_tipodoc, " & _
						"tm_anno AS xx_annodoc, " & _
						"tm_serie AS xx_seriedoc, " & _
						"tm_numdoc AS xx_numdoc, " & _
						"(tm_totdoc - tm_totomag - tm_pagato - tm_abbuono) AS xx_totdoc, " & _
						"tm_codpaga AS xx_codpaga, " & _
						"tb_despaga AS xx_despaga" & _
						" FROM testmag" & _
						" INNER JOIN tabtpbf ON " & _
							"testmag.codditt = tabtpbf.codditt " & _
							"AND testmag.tm_tipobf = tabtpbf.tb_codtpbf" & _
						" LEFT JOIN tabpaga ON testmag.tm_codpaga = tabpaga.tb_codpaga" & _
						" WHERE testmag.codditt = " & CStrSQL(strDitta) & _
						" AND tm_tipork IN (" & IIf(strTipoConto = "F", "'M', 'T'", "'B'").ToString & ")" & _
						" AND tm_conto = " & lConto & _
						" AND tm_flfatt <> 'S'" & _
						" AND tm_datdoc <= " & CDataSQL(strData) & _
						" AND tb_flresocl = 'S'"
				' Rows are imported one by one into the DETTAGLIO table already held in dsOut,
				' keeping the document row loaded first. The shared xx_ aliases give both queries
				' identical column names.
				dttRec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
				If (dttRec.Rows.Count > 0) Then
					For Each dRow As DataRow In dttRec.Select("")
						dsOut.Tables("DETTAGLIO").ImportRow(dRow)
					Next
					' AcceptChanges marks the imported rows unchanged, so the table does not
					' report them as pending additions.
					dsOut.Tables("DETTAGLIO").AcceptChanges()
				End If

				' In detail mode the return value is only a marker, -1 or the 0 set at the start.
				' The amounts themselves must be read from the table.
				If (dsOut.Tables("DETTAGLIO").Rows.Count > 0) Then
					'almeno 1 record -> Flag bianco; altrimenti -> Flag rosso
					GetTotDoc = -1
				End If

				' Translation runs last so both the document row and the imported delivery notes
				' get readable type labels.
				DecodificaTipoRecord(dsOut)
			End If
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
		Finally
			' The Finally runs on success and on error, releasing the working table whichever path
			' was taken.
			dttRec.Clear()
			dttRec.Dispose()
		End Try
	End Function

	''' <summary>
	''' Returns the sum of pn_importo in prinot for the account up to strData. It is restricted to
	''' fiscal year nEscomp only when bEseguitaApProvvisoria is True, and to pn_integr 'N' when
	''' EscludiIntegrative is set for the company. There is no customisation hook and no detail mode
	''' here.
	''' </summary>
	Public Overridable Function GetSaldocontabile(ByVal strDitta As String, ByVal lConto As Integer, ByVal bEseguitaApProvvisoria As Boolean, ByVal strData As String, ByVal nEscomp As Integer) As Decimal
		Dim strSQL As String = ""
		GetSaldocontabile = 0
		Dim dttTemp As New DataTable
		Try
			GetSaldocontabile = 0
			strSQL = "SELECT Sum(pn_importo) As Somma FROM prinot" & _
					" WHERE codditt = " & CStrSQL(strDitta) & _
					" AND pn_conto = " & lConto
			If bEseguitaApProvvisoria Then
				strSQL = strSQL & " AND pn_escomp = " & nEscomp.ToString
			End If
			strSQL = strSQL & " AND pn_datreg <= " & CDataSQL(strData)
			If EscludiIntegrative(strDitta) Then
				strSQL = strSQL & " AND pn_integr = 'N'"
			End If
			dttTemp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
			If (dttTemp.Rows.Count > 0) Then
				GetSaldocontabile = NTSCDec(dttTemp.Rows(0)("Somma"))
			End If
			dttTemp.Clear()
			Return GetSaldocontabile
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
		End Try
	End Function

	''' <summary>
	''' Same ledger sum as GetSaldocontabile, further narrowed to lines whose counterpart account
	''' pn_controp equals lControp.
	''' </summary>
	Public Overridable Function GetEmissioneEffetti(ByVal strDitta As String, ByVal lConto As Integer, ByVal bEseguitaApProvvisoria As Boolean, _
	                                                ByVal strData As String, ByVal nEscomp As Integer, ByVal lControp As Integer) As Decimal
		Dim strSQL As String = ""
		GetEmissioneEffetti = 0
		Dim dttTemp As New DataTable
		Try
			GetEmissioneEffetti = 0
			strSQL = "SELECT Sum(pn_importo) As Somma FROM prinot" & _
					" WHERE codditt = " & CStrSQL(strDitta) & _
					" AND pn_conto = " & lConto & _
					" AND pn_controp = " & lControp
			If bEseguitaApProvvisoria Then
				strSQL = strSQL & " AND pn_escomp = " & nEscomp.ToString
			End If
			strSQL = strSQL & " AND pn_datreg <= " & CDataSQL(strData)
			If EscludiIntegrative(strDitta) Then
				strSQL = strSQL & " AND pn_integr = 'N'"
			End If
			dttTemp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
			If (dttTemp.Rows.Count > 0) Then
				GetEmissioneEffetti = NTSCDec(dttTemp.Rows(0)("Somma"))
			End If
			dttTemp.Clear()
			Return GetEmissioneEffetti
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
		End Try
	End Function

	''' <summary>
	''' Sums taxable amounts mi_imponib from moviva for the account between strDatini and strDatfin,
	''' both ends included, in fiscal year nEscomp. Lines with mi_tipoivaed 'P' are ignored.
	''' </summary>
	Public Overridable Function GetFatturato(ByVal strDitta As String, ByVal lConto As Integer, ByVal nEscomp As Integer, _
			  ByVal strDatini As String, ByVal strDatfin As String) As Decimal
		Dim strSQL As String = ""
		GetFatturato = 0
		Dim dttTemp As New DataTable
		Try
			GetFatturato = 0
			' The register filter depends on an_tipo, supplied by the join with anagra. When
			' an_tipo is 'F' both CASE branches yield 'A', so only register 'A' counts; for any
			' other type mi_tregiva may be 'V' or 'C'.
			strSQL = "SELECT Sum(moviva.mi_imponib) AS Somma FROM moviva " & _
				" INNER JOIN anagra ON moviva.codditt = anagra.codditt AND moviva.mi_contocf = anagra.an_conto " & _
				" WHERE anagra.codditt = " & CStrSQL(strDitta) & _
				" AND (mi_tregiva=(CASE WHEN an_tipo='F' then 'A' else 'V' END) " & _
					"OR mi_tregiva=(CASE WHEN an_tipo='F' then 'A' else 'C' END))" & _
				" AND  mi_contocf = " & lConto.ToString & _
				" AND mi_escomp = " & nEscomp.ToString & _
				" AND mi_datreg >= " & CDataSQL(strDatini) & _
				" AND mi_datreg <= " & CDataSQL(strDatfin) & _
				" AND mi_tipoivaed <> 'P'"
			dttTemp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
			If (dttTemp.Rows.Count > 0) Then
				GetFatturato = NTSCDec(dttTemp.Rows(0)("Somma"))
			End If
			dttTemp.Clear()
			Return GetFatturato
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
		End Try
	End Function

	''' <summary>
	''' Fills dttOut with one row per year and month that has matching VAT lines, with columns
	''' Somma, xx_mese and xx_anno, and returns True. Months without movements get no row, so a
	''' caller wanting a slot for every month must fill the gaps itself.
	''' </summary>
	Public Overridable Function GetFatturatoMese3Anni(ByVal strDitta As String, ByVal lConto As Integer, ByVal nEscomp As Integer, ByRef dttOut As DataTable) As Boolean
		Dim strSQL As String = ""

		Try
			' The year window comes from the machine clock. With current year Y the query keeps
			' Y-2, Y-1 and Y, so at most 36 rows come back. The register rule matches
			' GetFatturato.
			strSQL = "SELECT Sum(moviva.mi_imponib) AS Somma, month(mi_datreg) as xx_mese, Year(mi_datreg) as xx_anno " & _
				" FROM moviva" & _
				" INNER JOIN anagra ON moviva.codditt = anagra.codditt AND moviva.mi_contocf = anagra.an_conto " & _
				" WHERE anagra.codditt = " & CStrSQL(strDitta) & _
				" AND (mi_tregiva=(CASE WHEN an_tipo='F' then 'A' else 'V' END) " & _
				"OR mi_tregiva=(CASE WHEN an_tipo='F' then 'A' else 'C' END))" & _
				" AND  mi_contocf = " & lConto.ToString & _
				" AND Year(mi_datreg) >= " & (Now.Year - 2).ToString & _
				" AND Year(mi_datreg) <= " & Now.Year & _
				" AND mi_tipoivaed <> 'P'" & _
				" GROUP BY Year(mi_datreg), month(mi_datreg)"

			dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
			Return True
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
		End Try
	End Function
#End Region

#Region "Sconfinamento fido"

	''' <summary>
	''' Summary-only form: forwards with bDettaglio False and no DataSet.
	''' </summary>
	Public Overridable Function GetRimesseDiretteNoDistinta(ByVal strDitta As String, ByVal lConto As Integer) As Decimal
		Try
			'Eseguita
			GetRimesseDiretteNoDistinta = GetRimesseDiretteNoDistinta(strDitta, lConto, False, Nothing)
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
		End Try
	End Function

	''' <summary>
	''' Works on the scaden instalments of lConto that have sc_flsaldato 'N' and sc_dtdist filled
	''' in. Summary mode returns the SUM of sc_importo. Detail mode loads those rows with their
	''' payment description into DETTAGLIO and returns -1 when any exist. No type decoding follows,
	''' since these rows carry scaden columns and no xx_tipodoc.
	''' </summary>
	Public Overridable Function GetRimesseDiretteNoDistinta(ByVal strDitta As String, ByVal lConto As Integer, ByVal bDettaglio As Boolean, ByRef dsOut As DataSet) As Decimal
		Dim strSQL As String = ""
		Dim dttTemp As New DataTable
		GetRimesseDiretteNoDistinta = 0

		Try
			Dim oArguments As Object = Nothing
			' dsOut is the fourth element, hence args(3) in the read-back.
			Dim args As New ArrayList(New Object() {strDitta, lConto, bDettaglio, dsOut})
			If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod(), args, oArguments) Then
				dsOut = args(3)
				Return NTSCDec(oArguments)
			End If

			GetRimesseDiretteNoDistinta = 0

			'Calcolo rimesse dirette non distintate
			strSQL = "SELECT " & _
					 IIf(Not bDettaglio, "SUM(sc_importo) AS Somma", "scaden.*, sc_codpaga AS xx_codpaga, tb_despaga AS xx_despaga").ToString & _
					 " FROM scaden" & _
					 IIf(bDettaglio, " LEFT JOIN tabpaga ON scaden.sc_codpaga = tabpaga.tb_codpaga", "").ToString & _
					 " WHERE codditt = " & CStrSQL(strDitta) & _
					 " AND sc_conto = " & lConto.ToString & _
					 " AND sc_flsaldato = 'N'" & _
					 " AND sc_dtdist IS NOT NULL"
			' Appended after the shared filter, so the clause applies in both summary and detail
			' mode.
			If EscludiIntegrative(strDitta) Then
				strSQL = strSQL & " AND sc_integr = 'N'"
			End If
			If Not bDettaglio Then
				dttTemp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
				If (dttTemp.Rows.Count > 0) Then GetRimesseDiretteNoDistinta = NTSCDec(dttTemp.Rows(0)("Somma"))
			Else
				dsOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "DETTAGLIO", Nothing, Nothing)
				If (dsOut.Tables("DETTAGLIO").Rows.Count > 0) Then GetRimesseDiretteNoDistinta = -1
			End If
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
		Finally
			dttTemp.Clear()
			dttTemp.Dispose()
		End Try
	End Function
#End Region

#Region "Insolvenze"

	''' <summary>
	''' Summary-only form: forwards with bDettaglio False and no DataSet.
	''' </summary>
	Public Overridable Function GetRBrischio(ByVal strDitta As String, ByVal lConto As Integer, ByVal lConeff As Integer, ByVal strData As String, ByVal lGiorni As Integer) As Decimal
		Try
			'Eseguita
			GetRBrischio = GetRBrischio(strDitta, lConto, lConeff, strData, lGiorni, False, Nothing)
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
		End Try
	End Function

	''' <summary>
	''' Sums or lists instalments on effects account lConeff whose counterpart is lConto. They must
	''' be registered by strData and not marked insolvent. Their due date must also be later than
	''' strData minus lGiorni days. With lGiorni 10, an instalment due 9 days before strData still
	''' counts, but one due exactly 10 days before does not, because the comparison is strict.
	''' </summary>
	Public Overridable Function GetRBrischio(ByVal strDitta As String, ByVal lConto As Integer, ByVal lConeff As Integer, ByVal strData As String, ByVal lGiorni As Integer, ByVal bDettaglio As Boolean, ByRef dsOut As DataSet) As Decimal
		Dim strSQL As String = ""
		Dim dttTemp As New DataTable
		GetRBrischio = 0

		Try
			Dim oArguments As Object = Nothing
			Dim args As New ArrayList(New Object() {strDitta, lConto, lConeff, strData, lGiorni, bDettaglio, dsOut})
			If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod(), args, oArguments) Then
				dsOut = args(6)
				Return NTSCDec(oArguments)
			End If

			' The same detail/summary split as the other instalment queries follows: scaden.* plus
			' payment description in detail mode, a single SUM otherwise.
			GetRBrischio = 0

			'Ricevute bancarie a rischio (in essere, non ancora scadute)
			strSQL = "SELECT " & _
					 IIf(Not bDettaglio, "SUM(sc_importo) AS Somma", "scaden.*, sc_codpaga AS xx_codpaga, tb_despaga AS xx_despaga").ToString & _
					 " FROM scaden" & _
					 IIf(bDettaglio, " LEFT JOIN tabpaga ON scaden.sc_codpaga = tabpaga.tb_codpaga", "").ToString & _
					 " WHERE codditt = " & CStrSQL(strDitta) & _
					 " AND sc_conto = " & lConeff.ToString & _
					 " AND sc_controp = " & lConto.ToString & _
					 " AND sc_datreg <= " & CDataSQL(strData) & _
					 " AND sc_insolu <> 'S'" & _
					 " AND sc_datsca > " & CDataSQL(DateAdd("d", -lGiorni, NTSCDate(strData)))
			If EscludiIntegrative(strDitta) Then
				strSQL = strSQL & " AND sc_integr = 'N'"
			End If

			If Not bDettaglio Then
				dttTemp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
				If (dttTemp.Rows.Count > 0) Then GetRBrischio = NTSCDec(dttTemp.Rows(0)("Somma"))
			Else
				dsOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "DETTAGLIO", Nothing, Nothing)
				If (dsOut.Tables("DETTAGLIO").Rows.Count > 0) Then GetRBrischio = -1
			End If

			'Rinnovo: alla scadenza gli importi sono già inseriti tra le partite

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
		Finally
			dttTemp.Clear()
			dttTemp.Dispose()
		End Try
	End Function

	''' <summary>
	''' Summary-only form: forwards with bDettaglio False and no DataSet.
	''' </summary>
	Public Overridable Function GetFattureNonContab(ByVal strDitta As String, ByVal lConto As Integer, ByVal strTipoConto As String, ByVal strData As String) As Decimal
		Try
			'Eseguita
			GetFattureNonContab = GetFattureNonContab(strDitta, lConto, strTipoConto, strData, False, Nothing)
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
		End Try
	End Function

	''' <summary>
	''' Totals documents of the account not yet flagged as posted. Summary mode returns the first
	''' query's total minus the second's. Detail mode gathers both sets into DETTAGLIO, returns -1
	''' when any row exists and then decodes the types. strTipoConto "F" selects the received types
	''' 'L', 'K' and '('; anything else selects the issued ones.
	''' </summary>
	Public Overridable Function GetFattureNonContab(ByVal strDitta As String, ByVal lConto As Integer, ByVal strTipoConto As String, ByVal strData As String, ByVal bDettaglio As Boolean, ByRef dsOut As DataSet) As Decimal
		Dim strSQL As String = ""
		Dim dttTemp As New DataTable
		GetFattureNonContab = 0

		Try
			Dim oArguments As Object = Nothing
			Dim args As New ArrayList(New Object() {strDitta, lConto, strTipoConto, strData, bDettaglio, dsOut})
			If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod(), args, oArguments) Then
				dsOut = args(5)
				Return NTSCDec(oArguments)
			End If

			GetFattureNonContab = 0

			'Fatture in attesa di contabilizzazione
			'le eseguite già contabilizzate vengono subito tolte dalle documeni da contabilizzare
			If strTipoConto = "F" Then
				If Not bDettaglio Then
					' Type '(' documents carry -1 in both SUMs, so they reduce the total. An 'L'
					' invoice of 500 and a '(' note of 120, both with tm_totomag 0, give 500 - 120
					' = 380.
					strSQL = "SELECT SUM(tm_totdoc * CASE WHEN tm_tipork = '(' THEN -1 ELSE 1 END) - " & _
							"SUM(tm_totomag * CASE WHEN tm_tipork = '(' THEN -1 ELSE 1 END)" & _
							" AS Somma" & _
							" FROM testmag"
				Else
					' Detail rows hold the plain tm_totdoc - tm_totomag, with no sign applied by
					' document type.
					strSQL = "SELECT " & _
							"tm_tipork AS xx_tipodoc, " & _
							"tm_anno AS xx_annodoc, " & _
							"tm_serie AS xx_seriedoc, " & _
							"tm_numdoc AS xx_numdoc, " & _
							"tm_totdoc - tm_totomag AS xx_totdoc, " & _
							"tm_codpaga AS xx_codpaga, " & _
							"tb_despaga AS xx_despaga" & _
							" FROM testmag" & _
							" LEFT JOIN tabpaga ON testmag.tm_codpaga = tabpaga.tb_codpaga"
				End If
				' Only headers with tm_flcont other than 'S' and dated up to strData are taken.
				strSQL = strSQL & " WHERE codditt = " & CStrSQL(strDitta) & _
						" AND tm_conto = " & lConto & _
						" AND tm_tipork IN ('L', 'K', '(' )" & _
						" AND tm_flcont <> 'S'" & _
						" AND tm_datdoc <= " & CDataSQL(strData)
			Else
				If Not bDettaglio Then
					' Same signing rule as the "F" branch, here applied to '£' documents.
					strSQL = "SELECT SUM(tm_totdoc * CASE WHEN tm_tipork = '£' THEN -1 ELSE 1 END) - " & _
							"SUM(tm_totomag * CASE WHEN tm_tipork = '£' THEN -1 ELSE 1 END)" & _
							" AS Somma"
				Else
					strSQL = "SELECT " & _
							"tm_tipork AS xx_tipodoc, " & _
							"tm_anno AS xx_annodoc, " & _
							"tm_serie AS xx_seriedoc, " & _
							"tm_numdoc AS xx_numdoc, " & _
							"tm_totdoc - tm_totomag AS xx_totdoc, " & _
							"tm_codpaga AS xx_codpaga, " & _
							"tb_despaga AS xx_despaga"
				End If
				' On this side, 'F' documents count only when their tabtpbf type has tb_flresocl
				' 'N', and proforma headers are excluded. The INNER JOIN to tabtpbf also drops any
				' header whose tm_tipobf has no row in that table.
				strSQL = strSQL & " FROM testmag" & _
						" INNER JOIN tabtpbf ON " & _
						"testmag.codditt = tabtpbf.codditt" & _
						" AND testmag.tm_tipobf = tabtpbf.tb_codtpbf" & _
						IIf(bDettaglio, " LEFT JOIN tabpaga ON testmag.tm_codpaga = tabpaga.tb_codpaga", "").ToString & _
						" WHERE testmag.codditt = " & CStrSQL(strDitta) & _
						" AND tm_conto = " & lConto & _
						" AND (tm_tipork IN ('A', 'D', 'E', 'C', '£', 'P', 'S', 'I') OR (tm_tipork = 'F' AND tb_flresocl = 'N'))" & _
						" AND tm_flcont <> 'S'" & _
						" AND tm_proforma <> 'S'" & _
						" AND tm_datdoc <= " & CDataSQL(strData)
				' When the BSCGDCST option FattNonContIgnoraCorrisp converts to True, type 'C'
				' documents are removed from the set.
				If CBool(GetSettingBus("BSCGDCST", "OPZIONI", ".", "FattNonContIgnoraCorrisp", "0", " ", "0")) Then
					strSQL = strSQL & " AND tm_tipork <> 'C'"
				End If
			End If

			If Not bDettaglio Then
				dttTemp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
				If (dttTemp.Rows.Count > 0) Then GetFattureNonContab = NTSCDec(dttTemp.Rows(0)("Somma"))
				dttTemp.Clear()
				dttTemp.Dispose()
			Else
				dsOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "DETTAGLIO", Nothing, Nothing)
				' An empty DETTAGLIO result is removed by clearing the tables. The IsNothing test
				' further down then lets the second query supply the DataSet instead of importing
				' into an empty table.
				If dsOut.Tables("DETTAGLIO").Rows.Count = 0 Then dsOut.Tables.Clear()
			End If

			'Documenti già contabilizzati ma senza movimenti di IVA sul conto (per incassate in prima nota vs contabile)
			If Not bDettaglio Then
				' The second set is type 'J' documents when strTipoConto is "F", otherwise type
				' 'N'. They must not be posted and must be dated up to strData; on the non-"F"
				' side proforma headers are also excluded.
				strSQL = "SELECT SUM(tm_totdoc - tm_totomag) AS Somma" & _
						" FROM testmag"
			Else
				strSQL = "SELECT " & _
						"tm_tipork AS xx_tipodoc, " & _
						"tm_anno AS xx_annodoc, " & _
						"tm_serie AS xx_seriedoc, " & _
						"tm_numdoc AS xx_numdoc, " & _
						"tm_totdoc - tm_totomag AS xx_totdoc, " & _
						"tm_codpaga AS xx_codpaga, " & _
						"tb_despaga AS xx_despaga" & _
						" FROM testmag" & _
						" LEFT JOIN tabpaga ON testmag.tm_codpaga = tabpaga.tb_codpaga"
			End If
			strSQL = strSQL & " WHERE codditt = " & CStrSQL(strDitta) & _
					" AND tm_conto = " & lConto & _
					" AND tm_flcont <> 'S'" & _
					" AND tm_datdoc <= " & CDataSQL(strData) & _
					" AND tm_tipork = " & CStrSQL(IIf(strTipoConto = "F", "J", "N").ToString) & _
					IIf(strTipoConto <> "F", " AND tm_proforma <> 'S'", "").ToString

			If Not bDettaglio Then
				dttTemp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
				' The second sum is subtracted: with 380 from the first query and a 'J' total of
				' 50, the result is 330.
				If (dttTemp.Rows.Count > 0) Then GetFattureNonContab -= NTSCDec(dttTemp.Rows(0)("Somma"))
				dttTemp.Clear()
				dttTemp.Dispose()
			Else
				' DataTableCollection returns Nothing for a missing name, which happens when the
				' first detail query was empty and the tables were cleared.
				If IsNothing(dsOut.Tables("DETTAGLIO")) Then
					dsOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "DETTAGLIO", Nothing, Nothing)
				Else
					dttTemp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
					For Each dRow As DataRow In dttTemp.Select("")
						dsOut.Tables("DETTAGLIO").ImportRow(dRow)
					Next
					dsOut.Tables("DETTAGLIO").AcceptChanges()

					dttTemp.Clear()
					dttTemp.Dispose()
				End If
			End If

			' As elsewhere, -1 flags that DETTAGLIO holds rows, and decoding runs only then.
			If bDettaglio Then
				If dsOut.Tables("DETTAGLIO").Rows.Count > 0 Then
					GetFattureNonContab = -1
					DecodificaTipoRecord(dsOut)
				End If
			End If

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
		Finally
			dttTemp.Clear()
			dttTemp.Dispose()
		End Try
	End Function

	''' <summary>
	''' Sums the residual tm_totdoc - tm_totomag - tm_pagato - tm_abbuono of delivery notes: 'M' and
	''' 'T' for "F", 'B' otherwise. They must have tm_flfatt other than 'S', be dated up to strData
	''' and have tabtpbf flag tb_flresocl 'S'. This is the same selection as the detail part of
	''' GetTotDoc, without hook or detail mode.
	''' </summary>
	Public Overridable Function GetBolleDaFatturare(ByVal strDitta As String, ByVal lConto As Integer, ByVal strTipoConto As String, ByVal strData As String) As Decimal
		Dim strSQL As String = ""
		GetBolleDaFatturare = 0
		Dim dttTemp As New DataTable
		Try
			GetBolleDaFatturare = 0

			'Calcolo bolle da fatturare
			If strTipoConto = "F" Then
				strSQL = "SELECT Sum(tm_totdoc - tm_totomag - tm_pagato - tm_abbuono) As Somma" & _
							" FROM testmag" & _
							" INNER JOIN tabtpbf ON " & _
							"testmag.codditt = tabtpbf.codditt" & _
							" AND testmag.tm_tipobf = tabtpbf.tb_codtpbf" & _
							" WHERE testmag.codditt = " & CStrSQL(strDitta) & _
							" AND testmag.tm_conto = " & lConto & _
							" AND (testmag.tm_tipork = 'M' or testmag.tm_tipork = 'T' )  AND testmag.tm_flfatt <> 'S'" & _
							" AND testmag.tm_datdoc <= " & CDataSQL(strData) & _
							" AND tabtpbf.tb_flresocl = 'S' "
			Else
				strSQL = "SELECT Sum(tm_totdoc - tm_totomag - tm_pagato - tm_abbuono) As Somma" & _
							" FROM testmag" & _
							" INNER JOIN tabtpbf ON " & _
							"testmag.codditt = tabtpbf.codditt" & _
							" AND testmag.tm_tipobf = tabtpbf.tb_codtpbf" & _
							" WHERE testmag.codditt = " & CStrSQL(strDitta) & _
							" AND testmag.tm_conto = " & lConto & _
							" AND testmag.tm_tipork = 'B'" & _
							" AND testmag.tm_flfatt <> 'S'" & _
							" AND testmag.tm_datdoc <= " & CDataSQL(strData) & _
							" AND tabtpbf.tb_flresocl = 'S' "
			End If

			dttTemp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
			If (dttTemp.Rows.Count > 0) Then
				GetBolleDaFatturare = NTSCDec(dttTemp.Rows(0)("Somma"))
			End If

			' An aggregate without GROUP BY returns one row even when nothing matches, with Somma
			' NULL. In that case the method returns -999999999 instead, so a caller can tell no
			' documents apart from residuals that sum to zero.
			If dttTemp.Rows(0)("Somma").Equals(DBNull.Value) Then
				GetBolleDaFatturare = -999999999
			End If
			dttTemp.Clear()
			Return GetBolleDaFatturare
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
		End Try
	End Function

	Public Overridable Function GetOrdiniDaEvadere(ByVal strDitta As String, ByVal lConto As Integer, ByVal strTipoConto As String, ByVal strData As String, _
			  ByVal bSoloOrdiniConf As Boolean, ByVal bSoloImpegniConf As Boolean, ByVal bEscludiOrdiniSospesi As Boolean, _
			  ByVal bEscludiImpegniSospesi As Boolean, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer) As Decimal
		Try
			'Eseguita
			GetOrdiniDaEvadere = GetOrdiniDaEvadere(strDitta, lConto, strTipoConto, strData, bSoloOrdiniConf, bSoloImpegniConf, bEscludiOrdiniSospesi, bEscludiImpegniSospesi, strTipork, nAnno, strSerie, lNumord, False, Nothing)
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
		End Try
	End Function

	''' <summary>
	''' Adds up open order value for the account in two parts. The first part takes order lines from
	''' testord and movord with mo_flevas 'C'. The second takes lines of one given warehouse
	''' document that carry an order reference. Summary mode returns the VAT-inclusive total; detail
	''' mode fills DETTAGLIO with one row per line and returns -1 when any exist.
	''' </summary>
	Public Overridable Function GetOrdiniDaEvadere(ByVal strDitta As String, ByVal lConto As Integer, ByVal strTipoConto As String, ByVal strData As String, _
			  ByVal bSoloOrdiniConf As Boolean, ByVal bSoloImpegniConf As Boolean, ByVal bEscludiOrdiniSospesi As Boolean, _
			  ByVal bEscludiImpegniSospesi As Boolean, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer, _
			  ByVal bDettaglio As Boolean, ByRef dsOut As DataSet) As Decimal
		Dim strSQL As String = ""
		Dim dttTemp As New DataTable
		GetOrdiniDaEvadere = 0

		Try
			Dim oArguments As Object = Nothing
			' dsOut is the fourteenth element, read back as args(13).
			Dim args As New ArrayList(New Object() {strDitta, lConto, strTipoConto, strData, _
					bSoloOrdiniConf, bSoloImpegniConf, bEscludiOrdiniSospesi, _
					bEscludiImpegniSospesi, strTipork, nAnno, strSerie, lNumord, _
					bDettaglio, dsOut})
			If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod(), args, oArguments) Then
				dsOut = args(13)
				Return NTSCDec(oArguments)
			End If

			GetOrdiniDaEvadere = 0

			'Ordini da evadere (senza riferimenti a movimenti di magazzino)
			If Not bDettaglio Then
				' Line values are grossed up by the VAT rate from tabciva: mo_valore 200 with
				' tb_aliq 22 gives 200 * 122 / 100 = 244.
				strSQL = "SELECT SUM(mo_valore * (100 + tb_aliq) / 100) AS Somma"
			Else
				strSQL = "SELECT " & _
						"mo_tipork AS xx_tipodoc, " & _
						"mo_anno AS xx_annodoc, " & _
						"mo_serie AS xx_seriedoc, " & _
						"mo_numord AS xx_numdoc, " & _
						"mo_riga AS xx_rigadoc, " & _
						"(mo_valore * (100 + tb_aliq) / 100) AS xx_totdoc, " & _
						"td_codpaga AS xx_codpaga, " & _
						"tb_despaga AS xx_despaga"
			End If

			' Order types are 'O' and 'H' for "F" accounts and 'R' otherwise, with order date up
			' to strData. The INNER JOIN on tabciva drops lines whose VAT code has no row in that
			' table.
			strSQL = strSQL & " FROM testord" & _
					" INNER JOIN movord ON " & _
						"testord.codditt = movord.codditt " & _
						"AND testord.td_tipork = movord.mo_tipork" & _
						" AND testord.td_serie = movord.mo_serie" & _
						" AND testord.td_anno = movord.mo_anno" & _
						" AND testord.td_numord = movord.mo_numord" & _
					" INNER JOIN tabciva ON movord.mo_codiva = tabciva.tb_codciva" & _
					IIf(bDettaglio, " LEFT JOIN tabpaga ON testord.td_codpaga = tabpaga.tb_codpaga", "").ToString & _
					" WHERE testord.codditt = " & CStrSQL(strDitta) & _
					" AND td_conto = " & lConto & _
					" AND td_tipork IN (" & IIf(strTipoConto = "F", "'O', 'H'", "'R'").ToString & ")" & _
					" AND mo_flevas = 'C'" & _
					" AND td_datord <= " & CDataSQL(strData)
			' The confirmation and suspension filters use the flags for the account side. For "F"
			' these are bSoloOrdiniConf and bEscludiOrdiniSospesi; otherwise they are
			' bSoloImpegniConf and bEscludiImpegniSospesi.
			If (strTipoConto = "F" AndAlso bSoloOrdiniConf) OrElse (strTipoConto <> "F" AndAlso bSoloImpegniConf) Then
				strSQL = strSQL & " AND mo_confermato = 'S'"
			End If
			strSQL = strSQL & IIf((strTipoConto = "F" AndAlso bEscludiOrdiniSospesi) OrElse (strTipoConto <> "F" AndAlso bEscludiImpegniSospesi), " AND td_sospeso = 'N'", "").ToString
			' When strTipork is 'O', 'R' or 'H', the order identified by strTipork, nAnno,
			' strSerie and lNumord is left out of the first part. For any other type no exclusion
			' is added.
			Select Case strTipork
				Case "O", "R", "H"
					strSQL = strSQL & " AND NOT (td_tipork = " & CStrSQL(strTipork) & _
							 " AND td_anno = " & nAnno & _
							 " AND td_serie = " & CStrSQL(strSerie) & _
							 " AND td_numord = " & lNumord & ")"
			End Select

			If Not bDettaglio Then
				dttTemp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
				If (dttTemp.Rows.Count > 0) Then GetOrdiniDaEvadere = NTSCDec(dttTemp.Rows(0)("Somma"))
				dttTemp.Clear()
				dttTemp.Dispose()
			Else
				dsOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "DETTAGLIO", Nothing, Nothing)
			End If

			'Ordini da evadere con riferimenti (NON in bolle di lavorazione in parte a fatturare)
			If Not bDettaglio Then
				' The second part reads movmag lines of the single document identified by
				' strTipork, nAnno, strSerie and lNumord, with lNumord matched against mm_numdoc.
				' Only lines whose mm_ornum is not 0 count, and mm_valdisimp gets the same VAT
				' gross-up.
				strSQL = "SELECT SUM(mm_valdisimp * (100 + tb_aliq) / 100) AS Somma" & _
						" FROM movmag" & _
						" INNER JOIN tabciva ON movmag.mm_codiva = tabciva.tb_codciva"
			Else
				strSQL = "SELECT " & _
					"mm_tipork AS xx_tipodoc, " & _
					"mm_anno AS xx_annodoc, " & _
					"mm_serie AS xx_seriedoc, " & _
					"mm_numdoc AS xx_numdoc, " & _
					"mm_riga AS xx_rigadoc, " & _
					"(mm_valdisimp * (100 + tb_aliq) / 100) AS xx_totdoc, " & _
					"tm_codpaga AS xx_codpaga, " & _
					"tb_despaga AS xx_despaga" & _
					" FROM movmag" & _
					" INNER JOIN testmag ON movmag.codditt = testmag.codditt " & _
					"AND movmag.mm_tipork = testmag.tm_tipork" & _
					" AND movmag.mm_anno = testmag.tm_anno" & _
					" AND movmag.mm_serie = testmag.tm_serie" & _
					" AND movmag.mm_numdoc = testmag.tm_numdoc" & _
					" INNER JOIN tabciva ON movmag.mm_codiva = tabciva.tb_codciva" & _
					" LEFT JOIN tabpaga ON testmag.tm_codpaga = tabpaga.tb_codpaga"
			End If
			strSQL = strSQL & " WHERE movmag.codditt = " & CStrSQL(strDitta) & _
					" AND mm_tipork = " & CStrSQL(strTipork) & _
					" AND mm_anno = " & nAnno & _
					" AND mm_serie = " & CStrSQL(strSerie) & _
					" AND mm_numdoc = " & lNumord & _
					" AND mm_ornum <> 0"

			If Not bDettaglio Then
				dttTemp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
				If (dttTemp.Rows.Count > 0) Then
					' The second sum is passed through ArrDbl with TrovaNdec(0) before being added
					' to the first sum, which is kept as read.
					GetOrdiniDaEvadere += ArrDbl(NTSCDec(dttTemp.Rows(0)("Somma")), TrovaNdec(0))
				End If
				dttTemp.Clear()
				dttTemp.Dispose()
			Else
				' When DETTAGLIO already exists, the second result is imported row by row into it.
				' Otherwise the DataSet returned here replaces dsOut.
				If IsNothing(dsOut.Tables("DETTAGLIO")) Then
					dsOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "DETTAGLIO", Nothing, Nothing)
				Else
					dttTemp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
					For Each dRow As DataRow In dttTemp.Select("")
						dsOut.Tables("DETTAGLIO").ImportRow(dRow)
					Next
					dsOut.Tables("DETTAGLIO").AcceptChanges()

					dttTemp.Clear()
					dttTemp.Dispose()
				End If
			End If

			If bDettaglio Then
				If dsOut.Tables("DETTAGLIO").Rows.Count > 0 Then
					GetOrdiniDaEvadere = -1
					DecodificaTipoRecord(dsOut)
				End If
			End If

			Return GetOrdiniDaEvadere
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
		Finally
			dttTemp.Clear()
			dttTemp.Dispose()
		End Try
	End Function

	''' <summary>
	''' Summary-only form: forwards with bDettaglio False and no DataSet.
	''' </summary>
	Public Overridable Function GetRDscadute(ByVal strDitta As String, ByVal lConto As Integer, ByVal bCalcolaSaldoRDScadute As Boolean, ByVal strData As String) As Decimal
		Try
			'Eseguita
			GetRDscadute = GetRDscadute(strDitta, lConto, bCalcolaSaldoRDScadute, strData, False, Nothing)
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
		End Try
	End Function

	''' <summary>
	''' Covers instalments of the account due strictly before strData and not settled, limited to
	''' sc_tippaga 3 when bCalcolaSaldoRDScadute is True. It returns their SUM, or in detail mode
	''' lists them in DETTAGLIO and returns -1 when any exist. An instalment due on strData itself
	''' is excluded.
	''' </summary>
	Public Overridable Function GetRDscadute(ByVal strDitta As String, ByVal lConto As Integer, ByVal bCalcolaSaldoRDScadute As Boolean, ByVal strData As String, ByVal bDettaglio As Boolean, ByRef dsOut As DataSet) As Decimal
		Dim strSQL As String = ""
		Dim dttTemp As New DataTable
		GetRDscadute = 0

		Try
			Dim oArguments As Object = Nothing
			Dim args As New ArrayList(New Object() {strDitta, lConto, bCalcolaSaldoRDScadute, strData, bDettaglio, dsOut})
			If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod(), args, oArguments) Then
				dsOut = args(5)
				Return NTSCDec(oArguments)
			End If

			GetRDscadute = 0

			'Rimesse dirette scadute
			strSQL = "SELECT " & _
					 IIf(Not bDettaglio, "SUM(sc_importo) AS Somma", "scaden.*, sc_codpaga AS xx_codpaga, tb_despaga AS xx_despaga").ToString & _
					 " FROM scaden" & _
					 IIf(bDettaglio, " LEFT JOIN tabpaga ON scaden.sc_codpaga = tabpaga.tb_codpaga", "").ToString & _
					 " WHERE codditt = " & CStrSQL(strDitta) & _
					 " AND sc_conto = " & lConto & _
					 " AND sc_datsca < " & CDataSQL(strData) & _
					 " AND sc_flsaldato <> 'S'" & _
					 IIf(bCalcolaSaldoRDScadute, " AND sc_tippaga = 3", "").ToString
			If EscludiIntegrative(strDitta) Then
				strSQL = strSQL & " AND sc_integr = 'N'"
			End If

			If Not bDettaglio Then
				dttTemp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
				If (dttTemp.Rows.Count > 0) Then GetRDscadute = NTSCDec(dttTemp.Rows(0)("Somma"))
			Else
				dsOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "DETTAGLIO", Nothing, Nothing)
				If (dsOut.Tables("DETTAGLIO").Rows.Count > 0) Then GetRDscadute = -1
			End If
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
		Finally
			dttTemp.Clear()
			dttTemp.Dispose()
		End Try
	End Function

	''' <summary>
	''' Summary-only form. lNumeroInsoluti is passed on ByRef, so the count written by the full
	''' overload reaches the caller.
	''' </summary>
	Public Overridable Function GetInsolutiUmtimiMesi(ByVal strDitta As String, ByVal lConto As Integer, ByRef lNumeroInsoluti As Integer, ByVal strData As String) As Decimal
		Try
			'Eseguita
			GetInsolutiUmtimiMesi = GetInsolutiUmtimiMesi(strDitta, lConto, lNumeroInsoluti, strData, False, Nothing)
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
		End Try
	End Function

	''' <summary>
	''' Counts and sums instalments with sc_insolu 'S' registered in the year ending on strData,
	''' both ends included. The count goes to lNumeroInsoluti and the sum is returned. Detail mode
	''' lists the rows, returns -1 when any exist and leaves the count at 0.
	''' </summary>
	Public Overridable Function GetInsolutiUmtimiMesi(ByVal strDitta As String, ByVal lConto As Integer, ByRef lNumeroInsoluti As Integer, ByVal strData As String, _
			  ByVal bDettaglio As Boolean, ByRef dsOut As DataSet) As Decimal
		Dim strSQL As String = ""
		Dim dttTemp As New DataTable
		GetInsolutiUmtimiMesi = 0

		Try
			Dim oArguments As Object = Nothing
			Dim args As New ArrayList(New Object() {strDitta, lConto, lNumeroInsoluti, strData, bDettaglio, dsOut})
			If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod(), args, oArguments) Then
				dsOut = args(5)
				Return NTSCDec(oArguments)
			End If

			GetInsolutiUmtimiMesi = 0
			lNumeroInsoluti = 0

			'Insoluti negli ultimi 12 mesi
			If Not bDettaglio Then strSQL = "SELECT Count(*) As Numero, Sum(sc_importo) As Somma FROM scaden" Else strSQL = "SELECT scaden.*, sc_codpaga AS xx_codpaga, tb_despaga AS xx_despaga FROM scaden LEFT JOIN tabpaga ON scaden.sc_codpaga = tabpaga.tb_codpaga"
			' DateAdd("yyyy", -1, ...) moves back one calendar year. A strData on day 15 of a
			' month therefore opens the window on day 15 of the same month a year earlier.
			strSQL = strSQL & " WHERE codditt = " & CStrSQL(strDitta) & _
					" AND sc_conto = " & lConto & _
					" AND sc_datreg >= " & CDataSQL(DateAdd("yyyy", -1, NTSCDate(strData))) & _
					" AND sc_datreg <= " & CDataSQL(strData) & _
					" AND sc_insolu = 'S' "
			If EscludiIntegrative(strDitta) Then
				strSQL = strSQL & " AND sc_integr = 'N'"
			End If

			If Not bDettaglio Then
				dttTemp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
				If (dttTemp.Rows.Count > 0) Then
					lNumeroInsoluti = NTSCInt(dttTemp.Rows(0)("Numero"))
					GetInsolutiUmtimiMesi = NTSCDec(dttTemp.Rows(0)("Somma"))
				End If
			Else
				dsOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "DETTAGLIO", Nothing, Nothing)
				If (dsOut.Tables("DETTAGLIO").Rows.Count > 0) Then GetInsolutiUmtimiMesi = -1
			End If
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
		Finally
			dttTemp.Clear()
			dttTemp.Dispose()
		End Try
	End Function


	''' <summary>
	''' Summary-only form, with the count passed back through lNumeroInsoluti.
	''' </summary>
	Public Overridable Function GetInsolutiTot(ByVal strDitta As String, ByVal lConto As Integer, ByRef lNumeroInsoluti As Integer, ByVal strData As String) As Decimal
		Try
			'Eseguita
			GetInsolutiTot = GetInsolutiTot(strDitta, lConto, lNumeroInsoluti, strData, False, Nothing)
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
		End Try
	End Function

	''' <summary>
	''' Same as GetInsolutiUmtimiMesi but with no lower date bound. It takes insolvent instalments
	''' not settled and registered up to strData, with the same count, sum and detail behaviour.
	''' </summary>
	Public Overridable Function GetInsolutiTot(ByVal strDitta As String, ByVal lConto As Integer, ByRef lNumeroInsoluti As Integer, ByVal strData As String, _
			  ByVal bDettaglio As Boolean, ByRef dsOut As DataSet) As Decimal
		Dim strSQL As String = ""
		Dim dttTemp As New DataTable
		GetInsolutiTot = 0

		Try
			Dim oArguments As Object = Nothing
			Dim args As New ArrayList(New Object() {strDitta, lConto, lNumeroInsoluti, strData, bDettaglio, dsOut})
			If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod(), args, oArguments) Then
				dsOut = args(5)
				Return NTSCDec(oArguments)
			End If

			GetInsolutiTot = 0
			lNumeroInsoluti = 0

			'Insoluti non saldati
			If Not bDettaglio Then strSQL = "SELECT Count(*) As Numero, Sum(sc_importo) As Somma FROM scaden" Else strSQL = "SELECT scaden.*, sc_codpaga AS xx_codpaga, tb_despaga AS xx_despaga FROM scaden LEFT JOIN tabpaga ON scaden.sc_codpaga = tabpaga.tb_codpaga"
			strSQL = strSQL & " WHERE codditt = " & CStrSQL(strDitta) & _
					" AND sc_conto = " & lConto & _
					" AND sc_insolu = 'S' AND sc_flsaldato <> 'S'" & _
					" AND sc_datreg <= " & CDataSQL(strData)
			If EscludiIntegrative(strDitta) Then
				strSQL = strSQL & " AND sc_integr = 'N'"
			End If

			If Not bDettaglio Then
				dttTemp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
				If (dttTemp.Rows.Count > 0) Then
					lNumeroInsoluti = NTSCInt(dttTemp.Rows(0)("Numero"))
					GetInsolutiTot = NTSCDec(dttTemp.Rows(0)("Somma"))
				End If
			Else
				dsOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "DETTAGLIO", Nothing, Nothing)
				If (dsOut.Tables("DETTAGLIO").Rows.Count > 0) Then GetInsolutiTot = -1
			End If
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
		Finally
			dttTemp.Clear()
			dttTemp.Dispose()
		End Try
	End Function
#End Region

#Region "Blocco Clienti"

	''' <summary>
	''' Writes strTipoBlocco into an_blocco of the account's anagra row and stamps an_ultagg with
	''' the server time from GETDATE(). It returns True once Execute completes, including when no
	''' row matched.
	''' </summary>
	Public Overridable Function BloccaCliente(ByVal strDitta As String, ByVal lConto As Integer, ByVal strTipoBlocco As String) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = "UPDATE anagra SET an_blocco = " & CStrSQL(strTipoBlocco) & ", an_ultagg = GETDATE() " & _
					" WHERE codditt = " & CStrSQL(strDitta) & _
					" AND an_conto = " & lConto
			Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
			Return True
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
		End Try
	End Function

#End Region


	''' <summary>
	''' Returns the sum of pn_importo in prinot for the account from fiscal year nEscomp onward. Two
	''' more results go out ByRef: dSaldoRD and bInsoluti. The three queries are independent, and
	''' both outputs start at 0 and False before any query runs.
	''' </summary>
	Public Overridable Function CalcolaSaldoPrinoteRD(ByVal strDitta As String, ByVal lConto As Integer, ByRef dSaldoRD As Decimal, ByVal nEscomp As Integer, ByVal strData As String, ByRef bInsoluti As Boolean) As Decimal

		Dim bEscludiIntegrative As Boolean = EscludiIntegrative(strDitta)
		Dim decSaldoPrevRd As Decimal
		Dim decImportoInsoluti As Decimal = 0
		Dim dttTemp As New DataTable
		Dim strSQL As String = ""

		Try
			' carica il saldo delle R.d.
			decSaldoPrevRd = 0
			dSaldoRD = 0
			bInsoluti = False

			' rd scadute da piu di 60 gg.
			strSQL = "SELECT sum(sc_importo) as Somma" & _
				" from scaden INNER JOIN anagra ON scaden.codditt = anagra.codditt AND scaden.sc_conto=anagra.an_conto" & _
				" WHERE anagra.codditt = " & CStrSQL(strDitta) & " AND sc_conto= " & lConto & " AND sc_datsca <= " & CDataSQL(DateAdd("d", -60, DateTime.Now)) & " AND sc_flsaldato <>'S'" & _
				" AND sc_insolu='N' " & _
				" AND sc_integr='N' " & _
				" AND sc_tippaga= 3 " & _
				" AND an_tipo='C' " & _
				" AND sc_darave='D' "
			' dSaldoRD covers debit-side instalments of a customer account (an_tipo 'C') with
			' sc_tippaga 3, not settled and not insolvent. It uses sc_integr 'N' regardless of the
			' company option, and requires a due date at least 60 days before the current clock
			' time rather than strData.
			dttTemp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
			If (dttTemp.Rows.Count > 0) Then
				dSaldoRD = NTSCDec(dttTemp.Rows(0)("Somma"))
			End If
			dttTemp.Clear()

			' carica il saldo delle insoluti
			strSQL = "SELECT sum(sc_importo) as Somma FROM scaden" & _
				" WHERE codditt = " & CStrSQL(strDitta) & _
				" AND sc_conto= " & lConto & _
				" AND sc_insolu='S'" & _
				" AND sc_flsaldato <>'S' " & _
				" AND sc_datsca<= " & CDataSQL(DateAdd("d", -60, NTSCDate(strData))) & IIf(bEscludiIntegrative, " AND sc_integr = 'N'", "").ToString
			' bInsoluti becomes True when unsettled insolvent instalments due at least 60 days
			' before strData add up to a non-zero amount. A total of 0 leaves it False, including
			' amounts that cancel out. Here the integrative filter follows the company option.
			dttTemp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
			If (dttTemp.Rows.Count > 0) Then
				bInsoluti = IIf(NTSCDec(dttTemp.Rows(0)("somma")) = 0, False, True)
			End If
			dttTemp.Clear()

			' carica il saldo delle previsioni di incasso
			strSQL = "SELECT sum(pn_importo) as Somma FROM prinot " & _
				" WHERE codditt = " & CStrSQL(strDitta) & _
				" AND pn_escomp >= " & nEscomp & _
				" AND pn_conto = " & lConto & IIf(bEscludiIntegrative, " AND pn_integr = 'N'", "").ToString
			' The returned value is this prinot sum: every registration on the account with
			' pn_escomp >= nEscomp, with no date bound.
			dttTemp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
			If (dttTemp.Rows.Count > 0) Then
				decImportoInsoluti = NTSCDec(dttTemp.Rows(0)("Somma"))
			End If
			dttTemp.Clear()

			CalcolaSaldoPrinoteRD = decImportoInsoluti
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
		End Try
	End Function

	''' <summary>
	''' Reads the company-level option EscludiIntegrative under BSCGDCST/OPZIONI, passing "0" as the
	''' default, and converts it with CBool. The callers above add an integr = 'N' filter when it is
	''' True.
	''' </summary>
	Public Overridable Function EscludiIntegrative(ByVal strDitta As String) As Boolean
		Try
			EscludiIntegrative = CBool(GetSettingBusDitt(strDitta, "BSCGDCST", "OPZIONI", ".", "EscludiIntegrative", "0", " ", "0"))
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
		End Try
	End Function

	''' <summary>
	''' Loads into dsOut.SCADEN the instalments visible to the current user for an account, or in
	''' multi-company mode for every account sharing its an_codanag. Visibility combines the user's
	''' accdito rows, the lead filter from SubQueryFiltroLeadVis and an agent match. Settled
	''' instalments appear only when GriScadVisPagati allows. With bAncheRbNonScadute a second
	''' SELECT adds future instalments with sc_tippaga 1 or 2 where the account is the counterpart.
	''' </summary>
	Public Overridable Function GetScadenze(ByVal strDitta As String, ByVal lConto As Integer, ByVal lCodlead As Integer, _
	                                        ByVal bMultiditta As Boolean, ByVal bAncheRbNonScadute As Boolean, ByRef dsOut As DataSet) As Boolean
		Dim strSQL As String = ""
		Dim dttTemp As New DataTable

		Try

			Dim nCodAnag As Integer = 0
			Dim dataSelected As String = ""
			Dim nGiorni As Integer = 0

			If bMultiditta Then
				' In multi-company mode the account's an_codanag is looked up. A non-zero value
				' later replaces the company and account filter, so accounts of other companies
				' sharing that code are included.
				strSQL = "SELECT an_codanag FROM anagra WHERE codditt = " & CStrSQL(strDitta) & " AND an_conto = " & lConto.ToString
				dttTemp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
				If (dttTemp.Rows.Count > 0) Then nCodAnag = NTSCInt(dttTemp.Rows(0)("an_codanag"))
				dttTemp.Clear()
			End If

			Dim key As String = ""
			If bMultiditta Then
				' The lead key must match what SubQueryFiltroLeadVis yields for the chosen mode.
				' In multi-company mode that is company code and lead code joined by '^';
				' otherwise it is the bare lead code.
				key = "leads.codditt + '^' + cast(leads.le_codlead as varchar(9))"
			Else
				key = "leads.le_codlead"
			End If
			strSQL = "SELECT DISTINCT scaden.*, tb_despaga as xx_codpaga, tb_desvalu as xx_codvalu " & _
					" FROM (((((scaden" & _
					" LEFT JOIN tabpaga ON scaden.sc_codpaga = tabpaga.tb_codpaga) " & _
					" INNER JOIN anagra ON scaden.codditt = anagra.codditt AND scaden.sc_conto = anagra.an_conto) " & _
					" INNER JOIN leads ON anagra.codditt = leads.codditt AND anagra.an_conto = leads.le_conto)" & _
					" INNER JOIN accdito ON scaden.codditt = accdito.codditt) " & _
					" LEFT JOIN tabvalu ON scaden.sc_codvalu = tabvalu.tb_codvalu) " & _
					" WHERE sc_codincdiff = 0"

			' Restricts the join to accdito rows of the logged-on user. DISTINCT removes duplicate
			' rows the joins may produce.
			strSQL += " AND accdito.opdi_opnome = " & CStrSQL(oApp.User.Nome)
			strSQL += " AND " & key & " IN " & SubQueryFiltroLeadVis(IIf(bMultiditta, "", strDitta).ToString)
			' This is the agent rule. When opdi_codcage is 0 the CASE returns the left-hand
			' expression itself, so any instalment passes. Otherwise the instalment's company and
			' sc_codcage must equal those of accdito; opdi_codcage 5 in company A admits only
			' company A instalments with sc_codcage 5.
			strSQL += " AND accdito.codditt + '^' + cast(opdi_codcage as varchar(4)) = CASE WHEN opdi_codcage = 0 THEN accdito.codditt + '^' + cast(opdi_codcage as varchar(4)) ELSE scaden.codditt + '^' + cast(scaden.sc_codcage as varchar(4)) END "

			If nCodAnag <> 0 Then
				strSQL = strSQL & " AND anagra.an_codanag = " & nCodAnag.ToString
			Else
				strSQL = strSQL & " AND scaden.codditt = " & CStrSQL(strDitta) & _
								  " AND scaden.sc_conto = " & lConto.ToString
			End If

			If Not CBool(GetSettingBus("BSCRGLEA", "OPZIONI", ".", "GriScadVisPagati", "0", " ", "0")) Then

				strSQL = strSQL & " AND sc_flsaldato = 'N'"

			Else
				' The option value is used as a number of months. With the default 2, instalments
				' settled within the last two months are shown alongside all unsettled ones.
				nGiorni = NTSCInt(GetSettingBus("BSCRGLEA", "OPZIONI", ".", "GriScadVisPagatinMesi", "2", " ", "2"))
				Dim dToday As DateTime = DateTime.Now
				Dim dStartdate As DateTime = dToday.AddMonths(nGiorni * -1)
				dataSelected = dStartdate.ToShortDateString

				strSQL = strSQL & " AND (sc_flsaldato = 'N' OR (sc_flsaldato = 'S' AND sc_dtsaldato >= " & CDataSQL(dataSelected) & "))"
			End If

			If bAncheRbNonScadute Then
				' The added SELECT joins anagra through sc_controp instead of sc_conto and repeats
				' the user, lead and agent filters. UNION removes rows that both parts return.
				strSQL = strSQL & "UNION " & "SELECT DISTINCT scaden.*, tb_despaga as xx_codpaga, tb_desvalu as xx_codvalu " & _
								 " FROM (((((scaden" & _
								 " LEFT JOIN tabpaga ON scaden.sc_codpaga = tabpaga.tb_codpaga) " & _
								 " INNER JOIN anagra ON scaden.codditt = anagra.codditt AND scaden.sc_controp = anagra.an_conto) " & _
								 " INNER JOIN leads ON anagra.codditt = leads.codditt AND anagra.an_conto = leads.le_conto)" & _
								 " INNER JOIN accdito ON scaden.codditt = accdito.codditt) " & _
								 " LEFT JOIN tabvalu ON scaden.sc_codvalu = tabvalu.tb_codvalu) " & _
								 " WHERE sc_datsca > getdate() " & _
								 " AND (sc_tippaga = 1 or sc_tippaga = 2)"

				strSQL = strSQL & " AND accdito.opdi_opnome = " & CStrSQL(oApp.User.Nome)
				strSQL = strSQL & " AND " & key & " IN " & SubQueryFiltroLeadVis(IIf(bMultiditta, "", strDitta).ToString)
				strSQL = strSQL & " AND accdito.codditt + '^' + cast(opdi_codcage as varchar(4)) = CASE WHEN opdi_codcage = 0 THEN accdito.codditt + '^' + cast(opdi_codcage as varchar(4)) ELSE scaden.codditt + '^' + cast(scaden.sc_codcage as varchar(4)) END "

				If nCodAnag <> 0 Then
					strSQL = strSQL & " AND anagra.an_codanag = " & nCodAnag.ToString
				Else
					strSQL = strSQL & " AND scaden.codditt = " & CStrSQL(strDitta) & _
									  " AND scaden.sc_controp = " & lConto.ToString
				End If
			End If

			' An existing SCADEN table is dropped first, so OpenRecordset loads the table afresh
			' into the same DataSet.
			If dsOut.Tables.Contains("SCADEN") Then dsOut.Tables.Remove("SCADEN")
			OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "SCADEN", dsOut, Nothing)
			' scaden.* brings the company column as codditt. It is renamed to sc_codditt, the name
			' any code reading SCADEN must use.
			dsOut.Tables("SCADEN").Columns("codditt").ColumnName = "sc_codditt"

			' Rows from the second SELECT are not filtered on sc_flsaldato. When that part is
			' included, every row is forced to "N", including settled rows admitted by the
			' GriScadVisPagati window.
			If bAncheRbNonScadute Then
				For Each dr As DataRow In dsOut.Tables("SCADEN").Rows
					dr("sc_flsaldato") = "N"
				Next
			End If

			' AcceptChanges keeps the rename and the forced flags from appearing as edits to save.
			dsOut.Tables("SCADEN").AcceptChanges()

			Return True
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
		Finally
			dttTemp.Clear()
		End Try

	End Function

	''' <summary>
	''' Replaces each xx_tipodoc code in DETTAGLIO with a label from oApp.Tr, and codes not listed
	''' keep their original value. It needs a DETTAGLIO table with an xx_tipodoc column, which the
	''' document and order detail builders provide.
	''' </summary>
	Public Overridable Sub DecodificaTipoRecord(ByRef dsOut As DataSet)
		Try
			For nRow As Integer = 0 To dsOut.Tables("DETTAGLIO").Rows.Count - 1

				Dim dRow As DataRow = dsOut.Tables("DETTAGLIO").Rows(nRow)
				' NTSCStr turns the column value into text, and ToUpper makes the match
				' case-insensitive for letter codes.
				Dim strTempString As String = NTSCStr(dRow("xx_tipodoc")).ToUpper
				Select Case strTempString

					Case "("
						dRow("xx_tipodoc") = oApp.Tr(Me, 130047209047270520, "Nota di Accredito Differita Ricevuta")
					Case "£"
						dRow("xx_tipodoc") = oApp.Tr(Me, 130047209718614270, "Nota di Accredito Differita Emessa")
					Case "A"
						dRow("xx_tipodoc") = oApp.Tr(Me, 130047209757830510, "Fattura Immediata Emessa")
					Case "B"
						dRow("xx_tipodoc") = oApp.Tr(Me, 130047209839446380, "D.D.T. Emesso")
					Case "C"
						dRow("xx_tipodoc") = oApp.Tr(Me, 130047209862296480, "Corrispettivo Emesso")
					Case "D"
						dRow("xx_tipodoc") = oApp.Tr(Me, 130047209876904920, "Fattura Differita Emessa")
					Case "E"
						dRow("xx_tipodoc") = oApp.Tr(Me, 130047209891952785, "Nota di Addebito Emessa")
					Case "F"
						dRow("xx_tipodoc") = oApp.Tr(Me, 130047209906561225, "Ricevuta Fiscale Emessa")
					Case "I"
						dRow("xx_tipodoc") = oApp.Tr(Me, 130047209923483970, "Riemissione Ricevuta Fiscale")
					Case "J"
						dRow("xx_tipodoc") = oApp.Tr(Me, 130047209967377645, "Nota di Accredito Ricevuta")
					Case "K"
						dRow("xx_tipodoc") = oApp.Tr(Me, 130047209992297925, "Fattura Differita Ricevuta")
					Case "L"
						dRow("xx_tipodoc") = oApp.Tr(Me, 130047210025782110, "Fattura Immediata Ricevuta")
					Case "M"
						dRow("xx_tipodoc") = oApp.Tr(Me, 130047210041298695, "D.D.T. Ricevuto")
					Case "N"
						dRow("xx_tipodoc") = oApp.Tr(Me, 130047210055311470, "Nota di Accredito Emessa")
					Case "P"
						dRow("xx_tipodoc") = oApp.Tr(Me, 130047210074724290, "Fattura/Ricevuta Fiscale Differita")
					Case "S"
						dRow("xx_tipodoc") = oApp.Tr(Me, 130047210089508500, "Fattura./Ricevuta Fiscale Emessa")
					Case "T"
						dRow("xx_tipodoc") = oApp.Tr(Me, 130047210108423305, "Carico da Produzione")
					Case "U"
						dRow("xx_tipodoc") = oApp.Tr(Me, 130047210129408290, "Scarico a Produzione")
					Case "W"
						dRow("xx_tipodoc") = oApp.Tr(Me, 130047210145598660, "Nota di Prelievo")
					Case "Z"
						dRow("xx_tipodoc") = oApp.Tr(Me, 130047210162023390, "Bolla di Movimentazione Interna")
					Case "#"
						dRow("xx_tipodoc") = oApp.Tr(Me, 130047210182236940, "Impegno di Commessa")
					Case "$"
						dRow("xx_tipodoc") = oApp.Tr(Me, 130047210198319895, "Ordine Fornitore Aperto")
					Case "H"
						dRow("xx_tipodoc") = oApp.Tr(Me, 130047210213445880, "Ordine di Produzione")
					Case "O"
						dRow("xx_tipodoc") = oApp.Tr(Me, 130047210228230090, "Ordine Fornitore")
					Case "Q"
						dRow("xx_tipodoc") = oApp.Tr(Me, 130047210243863855, "Preventivo")
					Case "R"
						dRow("xx_tipodoc") = oApp.Tr(Me, 130047210258755480, "Impegno Cliente")
					Case "V"
						dRow("xx_tipodoc") = oApp.Tr(Me, 130047210273764285, "Impegno Cliente Aperto")
					Case "X"
						dRow("xx_tipodoc") = oApp.Tr(Me, 130047210289749590, "Impegno di Trasferimento")
					Case "Y"
						dRow("xx_tipodoc") = oApp.Tr(Me, 130047210309562775, "Impegno di Produzione")
				End Select

			Next
			' AcceptChanges leaves the relabelled rows unchanged, so the labels are not treated as
			' edits.
			dsOut.Tables("DETTAGLIO").AcceptChanges()
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
		End Try
	End Sub

	''' <summary>
	''' Simpler GetScadenze with no user, lead or agent filtering. It returns the account's
	''' unsettled instalments plus future instalments with sc_tippaga 1 or 2 where the account is
	''' the counterpart. Each row gets payment, currency and bank descriptions. UNION ALL keeps rows
	''' that both parts return.
	''' </summary>
	Public Overridable Function GetScadenze(ByVal strDitta As String, ByVal lConto As Integer, ByRef dsOut As DataSet) As Boolean
		Dim strSQL As String = ""
		Dim dttTemp As New DataTable

		Try
			strSQL = "SELECT DISTINCT scaden.*, tb_despaga as xx_codpaga, tb_desvalu as xx_codvalu, tb_desbanc AS xx_codbanc " & _
				" FROM scaden    LEFT JOIN tabpaga ON scaden.sc_codpaga = tabpaga.tb_codpaga " & _
				" INNER JOIN anagra ON scaden.codditt = anagra.codditt AND scaden.sc_conto = anagra.an_conto  " & _
				" LEFT JOIN tabvalu ON scaden.sc_codvalu = tabvalu.tb_codvalu  " & _
				" LEFT JOIN tabbanc ON scaden.codditt = tabbanc.codditt AND scaden.sc_codbanc = tabbanc.tb_codbanc" & _
				" WHERE sc_codincdiff = 0  " & _
				" AND scaden.codditt = " & CStrSQL(strDitta) & _
				"   AND scaden.sc_conto = " & lConto.ToString & _
				"   AND sc_flsaldato = 'N' " & _
				"UNION ALL " & _
				"SELECT DISTINCT scaden.*, tb_despaga as xx_codpaga, tb_desvalu as xx_codvalu, tb_desbanc AS xx_codbanc" & _
				" FROM scaden" & _
				"   LEFT JOIN tabpaga ON scaden.sc_codpaga = tabpaga.tb_codpaga" & _
				" INNER JOIN anagra ON scaden.codditt = anagra.codditt AND scaden.sc_controp = anagra.an_conto " & _
				" LEFT JOIN tabvalu ON scaden.sc_codvalu = tabvalu.tb_codvalu " & _
				" LEFT JOIN tabbanc ON scaden.codditt = tabbanc.codditt AND scaden.sc_codbanc = tabbanc.tb_codbanc" & _
				" WHERE sc_datsca > getdate() " & _
				"  AND sc_tippaga IN (1, 2) " & _
				"  AND scaden.codditt = " & CStrSQL(strDitta) & _
				"   AND scaden.sc_controp = " & lConto.ToString

			' The result is loaded into dsOut as SCADEN, and codditt is renamed as in the other
			' overload.
			OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "SCADEN", dsOut, Nothing)
			dsOut.Tables("SCADEN").Columns("codditt").ColumnName = "sc_codditt"
			' Every row is set to sc_flsaldato "N" and then accepted, giving the future
			' instalments from the second part the same flag as the first part.
			For Each dr As DataRow In dsOut.Tables("SCADEN").Rows
				dr("sc_flsaldato") = "N"
			Next
			dsOut.Tables("SCADEN").AcceptChanges()

			Return True
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
		Finally
			dttTemp.Clear()
			dttTemp.Dispose()
		End Try
	End Function

End Class
