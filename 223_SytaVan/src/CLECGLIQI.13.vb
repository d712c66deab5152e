' Splits each receipts total across VAT rates in proportion to the purchase amounts held in a
' TTPROVENT work table, then posts the resulting taxable and VAT figures to the work table, to
' TABPRIV, to the VAT settlement and optionally to a journal entry and an in-memory tax-account
' table. Ventilazione drives the whole process and calls WriPnCorrispVentilaz for each receipts
' registration when journal generation is requested. WriPnCorrispVentilaz checks the configured
' causal and accounts, refuses to write on a date already covered by a definitive ledger print,
' and then deletes or writes the entry through oCldLiqi. PreparaAmbiente74Ter resets the 74-ter
' totals and builds the dtt74Ter schema once, emptying its rows on every call.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports SytaVan.CLDGLOBVAR
Imports System.Data.SqlClient
Imports SytaVan.CLE__APP
Imports SytaVan.CLDC__APP
Imports SytaVan.CLN__PERMESSI
Imports SytaVan.CLD__BASE
Imports SytaVan.CLN__ARC
Imports SytaVan.CLE__BASE
Imports SytaVan.CLDCGLIQI


Partial Public Class CLECGLIQI
	Inherits CLE__BASN

	''' <summary>
	''' Shared fields dImponcorvent and dImposcorvent are reset here and rebuilt from the
	''' per-registration splits. dTotIvadov and dTotivadovNI are only added to, so the caller owns
	''' their starting value.
	''' </summary>
	Public Overridable Sub Ventilazione(ByVal bGenPNCorrVent As Boolean)

		Dim nLoop As Integer = 0
		Dim nLoop2 As Integer = 0
		Dim nLoop3 As Integer = 0
		Dim nLoop4 As Integer = 0
		Dim lRetUpdPriv As Integer = 0
		Dim lRetriva As Integer = 0
		Dim nAliqiva As Decimal = 0
		Dim nIva As Decimal = 0
		Dim dTotLiq As Decimal = 0
		Dim nArrCoeff As Decimal = 0
		Dim dAddCoeff As Decimal = 0
		Dim dCredito As Decimal = 0
		Dim nNumRec As Integer = 0
		Dim dTotGest As Decimal = 0
		Dim nImponPer As Decimal = 0
		Dim nIvaPer As Decimal = 0
		Dim nSumNumcorr As Decimal = 0
		Dim strDataRegIni As String = ""
		Dim strDataRegFin As String = ""
		Dim strDESCIVA As String = ""
		Dim strErrVoci As String = ""
		Dim dtRetiva As DataTable
		Dim dtRetDuri As DataTable
		Dim sqldtRetiva As DataTable
		Dim sqldtRettmp As DataTable
		Dim sqldtRettmpout As DataTable
		Dim nLorDaRipartire As Decimal
		Dim nUlRegTmp As Decimal
		Dim dTotcorr As Decimal

		Dim strDtUlLg As String
		Dim lUlRgLg As Integer
		Dim lcodconaddebv As Integer
		Dim lcodconaccrv As Integer
		Dim lcodconaccrcor As Integer
		Dim lcodconaddebcor As Integer
		Dim lContoTotCorr As Integer
		Dim dvalcorr() As DataRow

		sqldtRetiva = New DataTable
		dtRetDuri = New DataTable
		sqldtRettmp = New DataTable
		sqldtRettmpout = New DataTable
		dtRetiva = New DataTable

		nLorDaRipartire = 0
		nUlRegTmp = 0
		dTotcorr = 0
		strDtUlLg = ""
		lUlRgLg = 0
		lcodconaddebv = 0
		lcodconaccrv = 0
		lcodconaccrcor = 0
		lcodconaddebcor = 0
		lContoTotCorr = 0
		dvalcorr = Nothing

		Try
			strDataRegIni = stredDatregini
			strDataRegFin = stredDatregfin

			dImponcorvent = 0
			dImposcorvent = 0
			lcodconaddebv = 0
			lcodconaccrv = 0

			' Account and causal codes stay 0 when journal generation is off; WriPnCorrispVentilaz
			' rejects a zero causal or zero account.
			If bGenPNCorrVent Then
				'Lettura dati da personalizzazione contabilità generale x leggere i conti x storno ventilazione
				oCldLiqi.ValCodiceDb(strDitta, strDitta, "TABANAZ", "S", "", dtRetiva, "", "", "")
				' If the lookup returns no row, Rows(0) raises and control passes to the Catch
				' block.
				strDtUlLg = NTSCStr(dtRetiva.Rows(0).Item("tb_dtullg"))
				lUlRgLg = NTSCInt(dtRetiva.Rows(0).Item("tb_rgullg"))
				dtRetiva.Clear()
				dtRetiva.Dispose()
				oCldLiqi.ValCodiceDb("1", strDitta, "TABPECG", "N", "", dtRetiva, "", "", "")
				With dtRetiva.Rows(0)
					lcodconaddebv = NTSCInt(.Item("tb_cauvent"))
					lcodconaccrv = NTSCInt(.Item("tb_cauventse"))
					lcodconaccrcor = oCldLiqi.TrovaContoDaContrEConto(strDitta, NTSCInt(.Item("tb_contrcordav")), NTSCInt(.Item("tb_concordav")))
					lcodconaddebcor = oCldLiqi.TrovaContoDaContrEConto(strDitta, NTSCInt(.Item("tb_contrivacor")), NTSCInt(.Item("tb_conivacor")))
					lContoTotCorr = oCldLiqi.TrovaContoDaContrEConto(strDitta, NTSCInt(.Item("tb_contrcorv")), NTSCInt(.Item("tb_concorv")))
				End With
			End If
			dTotImponcorvent = 0
			dTotImposcorvent = 0
			If strMentriinput = "A" Then
				' When the lookup fails or TOTIMP is null, both annual totals stay 0, and the
				' yearly comparison below then measures against zero.
				If Not oCldLiqi.GetDATIFromTablipeQ4(strDitta, nAnno, nLcodatti, sqldtRetiva) Then
					'Indica che nn ho trovato il registro per la determinazione dell'imponibile di ventilazione
				Else
					If Not (sqldtRetiva.Rows(0).Item("TOTIMP").Equals(System.DBNull.Value)) Then
						dTotImponcorvent = NTSCDec(sqldtRetiva.Rows(0).Item("TOTIMP"))
						dTotImposcorvent = NTSCDec(sqldtRetiva.Rows(0).Item("TOTIVA"))
					End If
				End If
				sqldtRetiva.Clear()
				sqldtRetiva.Dispose()
			End If
			' Both early exits still run the Finally block, so every table is disposed.
			If Not oCldLiqi.GetDATIFromMovivaQ4(strDitta, nLcodatti, nAnno, strDataRegFin, strPnint, sqldtRetiva) Then
				Exit Sub
			End If
			If Not oCldLiqi.GetDATIFromTabduriQ1(strDitta, nLcodatti, nAnno, dtRetDuri) Then
				Exit Sub
			End If
			' Every duri row is paired with every movement row, so TTPROVENT receives
			' rows-times-rows inserts. dTotLiq restarts for each duri row, so the value kept
			' afterwards is the total of the last pass.
			For nLoop2 = 0 To dtRetDuri.Rows.Count - 1
				dTotLiq = 0
				For nLoop = 0 To sqldtRetiva.Rows.Count - 1
					With sqldtRetiva.Rows(nLoop)
						' With a nonzero tb_mvcodiva, the rate and description come from the N
						' columns and VAT is recomputed. For example, IMPONIB 1000 at aliqN 10
						' gives 100. Otherwise the stored Iva value is used.
						If NTSCInt(.Item("tb_mvcodiva")) <> 0 Then
							lRetriva = NTSCInt(.Item("tb_mvcodiva"))
							nAliqiva = NTSCDec(.Item("aliqN"))
							strDESCIVA = NTSCStr(.Item("desN"))
							nIva = ArrDbl((NTSCDec(.Item("IMPONIB")) * NTSCDec(.Item("aliqN"))) / 100, oCldLiqi.TrovaNdec(0))
						Else
							lRetriva = NTSCInt(.Item("mi_codiva"))
							nAliqiva = NTSCDec(.Item("tb_aliq"))
							strDESCIVA = NTSCStr(.Item("tb_desciva"))
							nIva = NTSCDec(.Item("Iva"))
						End If
						dTotLiq = ArrDbl(dTotLiq + nIva + NTSCDec(.Item("IMPONIB")), oCldLiqi.TrovaNdec(0))
					End With
					oCldLiqi.InsertIntoTTPROVENTQ1(strDitta, lIITTProvent, nLcodatti, lRetriva, nAliqiva, nIva, sqldtRetiva.Rows(nLoop), dtRetDuri.Rows(nLoop2))
				Next
			Next
			dtRetDuri.Clear()
			dtRetDuri.Dispose()
			' A zero total ends the run here, which also keeps the coefficient division below from
			' dividing by zero.
			If dTotLiq = 0 Then
				Exit Sub
			End If
			oCldLiqi.UpdateTTPROVENTQ1(strDitta, lIITTProvent, nAnno)
			If oCldLiqi.GetDATIFromMovivaQ5(strDitta, nLcodatti, nAnno, stredDatregini, stredDatregfin, strPnint, bSemplificata, nCodivaSemp, sqldtRettmp) Then
				For nLoop3 = 0 To sqldtRettmp.Rows.Count - 1
					nNumRec = 0
					dTotcorr = NTSCDec(sqldtRettmp.Rows(nLoop3).Item("TOTCORR"))
					nLorDaRipartire = 0
					'Aggiorno progressivo recuperando dall'archivio temporaneo completato il dato successivo
					If strProdef = "D" And strMentriinput = "A" Then
						' cancello le voci di TABPRIV collegate alla registrazione
						oCldLiqi.DeleteTabprivQ1(strDitta, nAnno, NTSCInt(sqldtRettmp.Rows(nLoop3).Item("mi_nregiva")))
					End If
					If oCldLiqi.GetDATIFromTTPROVENTQ1(strDitta, lIITTProvent, NTSCInt(sqldtRettmp.Rows(nLoop3).Item("mi_nregiva")), sqldtRettmpout) Then
						nNumRec = sqldtRettmpout.Rows.Count
						dAddCoeff = 0
						nSumNumcorr = 0
						For nLoop4 = 0 To sqldtRettmpout.Rows.Count - 1
							' Each row's share is tt_monteacq / dTotLiq, rounded to 5 decimals.
							' The last row absorbs the rounding gap so the shares add up to 1.
							' Three rows of 1000 out of 3000 give 0.33333 each; the sum is
							' 0.99999, so the last share becomes 0.33334.
							nArrCoeff = ArrDbl(NTSCDec(sqldtRettmpout.Rows(nLoop4).Item("tt_monteacq")) / dTotLiq, 5)
							dAddCoeff += nArrCoeff
							If nLoop4 + 1 = nNumRec Then
								' Not applies after the comparisons, so the gap is added only when
								' the sum is neither 0 nor exactly 1.
								If Not dAddCoeff = 0 And Not dAddCoeff = 1 Then
									dCredito = ArrDbl(1 - dAddCoeff, 5)
									nArrCoeff = ArrDbl(nArrCoeff + dCredito, 5)
								End If
							End If
							' The share of the absolute receipts total is treated as VAT-inclusive
							' and split by the row's rate. For example, 1220 at coefficient 1 and
							' tt_aliq 22 gives taxable 1000 and VAT 220.
							dTotGest = ArrDbl((Math.Abs(NTSCDec(sqldtRettmp.Rows(nLoop3).Item("TOTCORR"))) * nArrCoeff), oCldLiqi.TrovaNdec(0))
							nImponPer = ArrDbl(dTotGest / (1 + (NTSCDec(sqldtRettmpout.Rows(nLoop4).Item("tt_aliq")) / 100)), oCldLiqi.TrovaNdec(0))
							nIvaPer = dTotGest - nImponPer
							nSumNumcorr = ArrDbl(nSumNumcorr + nImponPer + nIvaPer, oCldLiqi.TrovaNdec(0))
							' On the last row, any difference between the summed parts and the
							' receipts total is taken off that row's VAT. nSumNumcorr itself is
							' not recalculated after this correction.
							If nLoop4 + 1 = nNumRec And Not Math.Abs(nSumNumcorr) = Math.Abs(NTSCDec(sqldtRettmp.Rows(nLoop3).Item("TOTCORR"))) Then
								nIvaPer = ArrDbl(nIvaPer - (Math.Abs(nSumNumcorr) - Math.Abs(NTSCDec(sqldtRettmp.Rows(nLoop3).Item("TOTCORR")))), oCldLiqi.TrovaNdec(0))
							End If

							With sqldtRettmpout.Rows(nLoop4)
								.Item("tt_imponper") = nImponPer
								.Item("tt_imposper") = nIvaPer
								' The period figures overwrite tt_imponper and tt_imposper, while
								' the pro fields accumulate across registrations.
								.Item("tt_imponpro") = ArrDbl(NTSCDec(.Item("tt_imponpro")) + nImponPer, oCldLiqi.TrovaNdec(0))
								.Item("tt_impospro") = ArrDbl(NTSCDec(.Item("tt_impospro")) + nIvaPer, oCldLiqi.TrovaNdec(0))
								.Item("tt_coeff") = nArrCoeff
							End With
							' The row is marked unchanged before it is handed to
							' UpdateTTPROVENTQ2.
							sqldtRettmpout.AcceptChanges()
							oCldLiqi.UpdateTTPROVENTQ2(sqldtRettmpout.Rows(nLoop4))
							nLorDaRipartire = ArrDbl(nLorDaRipartire + nIvaPer, oCldLiqi.TrovaNdec(0))
							If strProdef = "D" Then
								' Update-then-insert: a return of 0 from the update means no
								' existing row matched, so a new one is inserted.
								lRetUpdPriv = oCldLiqi.UpdateTabprivQ1(strDitta, nAnno, nImponPer, nIvaPer, sqldtRettmpout.Rows(nLoop4))
								If lRetUpdPriv = 0 Then oCldLiqi.InsertIntoTabprivQ1(strDitta, nAnno, nImponPer, nIvaPer, sqldtRettmpout.Rows(nLoop4))
							End If
						Next
						' Multiplication binds first, so this equals dTotcorr + nLorDaRipartire.
						nUlRegTmp = dTotcorr - nLorDaRipartire * -1
						' Arguments are passed as absolute values. The causal depends on
						' bSemplificata. The parameters receive lcodconaccrcor as lcontoTotCorr,
						' lcodconaddebcor as lContoIva and lContoTotCorr as lContoImp.
						If bGenPNCorrVent Then
							'Creare registrazione riepilogativa
							WriPnCorrispVentilaz(Math.Abs(dTotcorr), Math.Abs(nUlRegTmp), Math.Abs(nLorDaRipartire), stredDatregfin, strDtUlLg, lUlRgLg, "Rilevaz. IVA Corrisp. reg. n." & NTSCInt(sqldtRettmp.Rows(nLoop3).Item("mi_nregiva")), False, NTSCInt(IIf(bSemplificata, lcodconaccrv, lcodconaddebv)), lcodconaccrcor, lcodconaddebcor, lContoTotCorr, NTSCInt(sqldtRettmp.Rows(nLoop3).Item("mi_nregiva")), dTotImponcorvent, dTotImposcorvent)
							' GENERAZIONE SU REGISTRO ERARIO
							If bGenRegErario And strNoGenRegErario = "" And nLorDaRipartire <> 0 And lcodconaddebcor <> 0 Then
								' The table holds one row per account. The row is created with
								' tipo "C" on first use, and the VAT of each registration is then
								' added to both importo and impattcorr.
								dvalcorr = dttRegErario.Select("conto = " & lcodconaddebcor.ToString)
								If dvalcorr.Length = 0 Then
									dttRegErario.Rows.Add(dttRegErario.NewRow)
									dttRegErario.Rows(dttRegErario.Rows.Count - 1).Item("conto") = lcodconaddebcor
									dttRegErario.Rows(dttRegErario.Rows.Count - 1).Item("tipo") = "C"
									dvalcorr = dttRegErario.Select("conto = " & lcodconaddebcor.ToString)
								End If
								dvalcorr(0).Item("importo") = NTSCDec(dvalcorr(0).Item("importo")) + nLorDaRipartire
								dvalcorr(0).Item("impattcorr") = NTSCDec(dvalcorr(0).Item("impattcorr")) + nLorDaRipartire
							End If
						End If
						' Only registrations that produced TTPROVENT rows add to these totals.
						dImponcorvent = ArrDbl(dImponcorvent + System.Math.Abs(nUlRegTmp), oCldLiqi.TrovaNdec(0))
						dImposcorvent = ArrDbl(dImposcorvent + Math.Abs(nLorDaRipartire), oCldLiqi.TrovaNdec(0))
					End If
					sqldtRettmpout.Clear()
					sqldtRettmpout.Dispose()
				Next
			End If
			sqldtRettmp.Clear()
			sqldtRettmp.Dispose()

			If nPeriodo = 14 Then 'Nel caso di liquidazioni annuali
				'Se i 2 totali sono diversi scrivo un avviso nel log
				If Math.Abs((dTotImponcorvent + dTotImposcorvent) - (dImponcorvent + dImposcorvent)) > 5 Then
					strErrVoci = "ATTENZIONE - ventilazione dei corrispettivi attività n. " & nLcodatti & ": " & vbCrLf & _
"La sommatoria dell'imponibile + IVA dei corrispettivi memorizzata nelle liquidazioni periodiche elaborate nell'anno" & vbCrLf & _
"differisce dal totale imponibile + IVA ricalcolato su base annua: la registrazione contabile di rilevazione dell'IVA " & vbCrLf & _
"corrispettivi non sarà corretta (così come non sarà corretta la stampa della liquidazione dove vengono esposti i totali" & vbCrLf & _
"del valori di ventilazione corrispettivi rilevati nell'anno). Si consiglia di rielaborare tutte le liquidazioni dell'anno." & vbCrLf & _
"Totale corrispettivi da ventilare rilevati nell'anno: " & (dTotImponcorvent + dTotImposcorvent) & " - Totale corrispettivi da liquidazione annuale: " & (dImponcorvent + dImposcorvent)

					LogWrite(strErrVoci, True)
				End If
			End If

			'qui ho già inviato in TTProvent tutte le registrazioni della liquidazione

			If oCldLiqi.GetDATIFromTabduriQ2(strDitta, lIITTProvent, nLcodatti, nAnno, sqldtRetiva) Then
				nLoop = 0
				For nLoop = 0 To sqldtRetiva.Rows.Count - 1
					' The same summed VAT is added to both settlement totals.
					dTotIvadov = dTotIvadov + ArrDbl(NTSCDec(sqldtRetiva.Rows(nLoop).Item("sommaimpos")), oCldLiqi.TrovaNdec(0))
					dTotivadovNI = dTotivadovNI + ArrDbl(NTSCDec(sqldtRetiva.Rows(nLoop).Item("sommaimpos")), oCldLiqi.TrovaNdec(0))
					' Same update-then-insert pattern as TABPRIV, keyed on the LIQIVA instance.
					lRetUpdPriv = oCldLiqi.UpdateLIQIVAQ4(strDitta, lIILiqiva, nLcodatti, sqldtRetiva.Rows(nLoop))
					If lRetUpdPriv = 0 Then oCldLiqi.InsertIntoLIQIVAQ4(strDitta, lIILiqiva, nLcodatti, sqldtRetiva.Rows(nLoop))
				Next
			End If

			If bRegriep Then
				If oCldLiqi.GetDATIFromTTPROVENTQ2(strDitta, lIITTProvent, sqldtRetiva) Then
					nLoop = 0
					For nLoop = 0 To sqldtRetiva.Rows.Count - 1
						lRetUpdPriv = oCldLiqi.UpdateREGRIEPQ3(strDitta, lIIRegriep, sqldtRetiva.Rows(nLoop))
						If lRetUpdPriv = 0 Then
							' A failed insert is ignored and the loop continues.
							If Not oCldLiqi.InsertIntoREGRIEPQ3(strDitta, lIIRegriep, sqldtRetiva.Rows(nLoop)) Then
							End If
						End If
					Next
				End If
			End If
		Catch ex As Exception
			' When GestErrorCallThrow is true the error is rethrown. Otherwise it is reported
			' through a remote event and the sub returns normally.
			If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
			ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
		Finally
			sqldtRetiva.Clear()
			sqldtRetiva.Dispose()
			dtRetDuri.Clear()
			dtRetDuri.Dispose()
			sqldtRettmp.Clear()
			sqldtRettmp.Dispose()
			sqldtRettmpout.Clear()
			sqldtRettmpout.Dispose()
			dtRetiva.Clear()
			dtRetiva.Dispose()
		End Try
	End Sub

	''' <summary>
	''' Returns True after a delete or a write, and False after a validation refusal. When an
	''' exception is reported rather than rethrown, the function ends with its default value of
	''' False.
	''' </summary>
	Public Overridable Function WriPnCorrispVentilaz(ByVal dTotLordo As Decimal, ByVal dTotimponib As Decimal, ByVal dTotIva As Decimal, ByVal strDatreg As String, _
													 ByVal strDtUlLg As String, ByVal lUlNumLg As Integer, _
													 ByVal strDescr As String, _
													 ByVal bSolodelete As Boolean, ByVal nCausale As Integer, ByVal lcontoTotCorr As Integer, ByVal lContoIva As Integer, ByVal lContoImp As Integer, ByVal nRegCorr As Integer, ByVal dTotImponcorvent As Decimal, ByVal dTotImposcorvent As Decimal) As Boolean
		'NB: - insert/update della tabella MOVIMIVA
		'		 - insert/update della tabella PRINOT
		Dim lNumReg As Integer = 0
		Dim lRetUpdPriv As Integer = 0
		Dim lCiclo As Integer = 0
		Dim lRetUpdAziLiv As Integer = 0
		Dim lRetUpdAziLiv1 As Integer = 0
		Dim strErrore As String = ""
		Dim strErrStorno As String = ""
		Dim strErrVari As String = ""
		Dim SqlDTimp As DataTable
		Dim lDigitacat2 As Decimal = 0
		Dim lDigitacee2aq As Decimal = 0
		Dim lDigitacee1aq As Decimal = 0

		SqlDTimp = New DataTable

		Try
			'controllo preliminare sulle causali di storno
			If nCausale = 0 Then
				strErrStorno = "ATTENZIONE: non è stato possibile " & IIf(bSolodelete, "cancellare", "inserire").ToString & " la registrazione di rilevazione IVA sul registro corrispettivi in ventilazione " & vbCrLf & _
"in quanto in personalizzazione contabilità generale non sono state inserite le causali di storno ventilaz. corrispettivi"
				LogWrite(strErrStorno, True)
				WriPnCorrispVentilaz = False
				Exit Function
			End If

			' All three accounts must be nonzero; one missing account is enough to stop.
			If lcontoTotCorr = 0 Or lContoIva = 0 Or lContoImp = 0 Then
				strErrStorno = "ATTENZIONE: non è stato possibile cancellare/inserire la registrazione di rilevazione IVA sul registro corrispettivi in ventilazione " & vbCrLf & _
"in quanto in personalizzazione contabilità generale mancano uno o più informazioni necessarie per eseguire la registrazione" & vbCrLf & _
"(conto/controp. corrisp. da ventilare, conto/controp. corrisp. ventilati, conto/controp. IVA corrisp.)"
				LogWrite(strErrStorno, True)
				WriPnCorrispVentilaz = False
				Exit Function
			End If

			If bSolodelete Then 'Delete movimenti iva e prima nota
				If oCldLiqi.GetDATIFromPrinotQ8(strDitta, nCausale, strDatreg, SqlDTimp) Then
					If SqlDTimp.Rows.Count > 0 Then
						' Deletion is refused when the date is before the last definitive print
						' date. It is also refused on the same date when the first found entry's
						' number is at or below the last printed number.
						If CDate(strDatreg) < CDate(strDtUlLg) Or (CDate(strDatreg) = CDate(strDtUlLg) And NTSCInt(SqlDTimp.Rows(0).Item("pn_numreg")) <= lUlNumLg) Then
							strErrStorno = "ATTENZIONE: non è stato possibile cancellare la registrazione di rilevazione IVA sul registro corrispettivi in ventilazione in quanto già stampata sul libro giornale/registri IVA in modo definitivo!"
							LogWrite(strErrStorno, True)
							WriPnCorrispVentilaz = False
							Exit Function
						Else
							' VAT movements are deleted one journal number at a time, and the
							' journal rows for the causal and date are then removed in a single
							' call.
							For lCiclo = 0 To SqlDTimp.Rows.Count - 1
								oCldLiqi.DeleteMovivaQ2(strDitta, nCausale, strDatreg, strMentriinput, NTSCInt(SqlDTimp.Rows(lCiclo).Item("pn_numreg")))
							Next
							oCldLiqi.DeletePrinotQ1(strDitta, nCausale, strDatreg, strMentriinput)
						End If
					End If
				End If
				SqlDTimp.Clear()
				SqlDTimp.Dispose()
			Else
				' The date guard uses the number returned here. For example, if the last print was
				' on this date up to number 50, a number of 50 is refused and 51 is allowed.
				lNumReg = oCldLiqi.LegAggRegcDitt(strDitta, strDatreg)
				If NTSCDate(strDatreg) < NTSCDate(strDtUlLg) Or (NTSCDate(strDatreg) = NTSCDate(strDtUlLg) And lNumReg <= lUlNumLg) Then
					strErrStorno = "ATTENZIONE: non è stato possibile creare la registrazione di rilevazione IVA sul registro corrispettivi in ventilazione " & vbCrLf & _
"in quanto il libro giornale è già stato stampato in modo definitivo con data successiva a quella in cui dovrebbe essere fatta la registrazione!"
					LogWrite(strErrStorno, True)
					WriPnCorrispVentilaz = False
					Exit Function
				End If

				' strErrStorno is passed to the data-layer call. If it is non-empty afterwards, it
				' is logged as a warning, but the function still returns True.
				oCldLiqi.WriPnCorrispVentilaz(strDitta, strMentriinput, dTotImposcorvent, dTotIva, dTotimponib, lContoImp, lContoIva, lcontoTotCorr, dTotLordo, strDatreg, lNumReg, nCausale, strDescr, nEscomp, strPnint, bSemplificata, nCodivaSemp, nRegCorr, strErrStorno)
				If strErrStorno <> "" Then
					LogWrite(strErrStorno, True)
				End If
			End If
			WriPnCorrispVentilaz = True
			Exit Function
		Catch ex As Exception
			If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
			ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
		Finally
			SqlDTimp.Clear()
			SqlDTimp.Dispose()
		End Try
	End Function

	Public Overridable Function PreparaAmbiente74Ter() As Boolean
		Try
			' Every call resets the 74-ter flag and totals, whether or not the table already
			' exists.
			str74Ter = "N"
			dCredcosto74t = 0
			dCredcosto74tprec = 0
			d74TerBaseImpLorda = 0
			d74TerBaseImpNetta = 0
			d74TerIva = 0
			d74TerBaseImpLordax = 0
			d74TerBaseImpNettax = 0
			d74TerIvax = 0

			' Columns are added only when the table has none, so the schema is built once per
			' instance and later calls reuse it.
			If dtt74Ter.Columns.Count = 0 Then ' è la prima volta che lo inizializzo
				dtt74Ter.Columns.Add("ID", GetType(Integer))
				dtt74Ter.Columns.Add("dtIni", GetType(DateTime))
				dtt74Ter.Columns.Add("dtFin", GetType(DateTime))
				dtt74Ter.Columns.Add("aliq", GetType(Decimal))

				dtt74Ter.Columns.Add("ven_UE", GetType(Decimal))
				dtt74Ter.Columns.Add("ven_ExUE", GetType(Decimal))
				dtt74Ter.Columns.Add("ven_Misti", GetType(Decimal))

				dtt74Ter.Columns.Add("acq_UE", GetType(Decimal))
				dtt74Ter.Columns.Add("acq_ExUE", GetType(Decimal))

				dtt74Ter.Columns.Add("acq_UEvm", GetType(Decimal))
				dtt74Ter.Columns.Add("acq_ExUEvm", GetType(Decimal))
				dtt74Ter.Columns.Add("PercCosti", GetType(Decimal))

				dtt74Ter.Columns.Add("venMistiNetti", GetType(Decimal))

				dtt74Ter.Columns.Add("TotCorrCee", GetType(Decimal))
				dtt74Ter.Columns.Add("TotCorrNoCee", GetType(Decimal))

				dtt74Ter.Columns.Add("TotCostiDed", GetType(Decimal))

				dtt74Ter.Columns.Add("BaseImpLorda", GetType(Decimal))
				dtt74Ter.Columns.Add("BaseImpNetta", GetType(Decimal))
				dtt74Ter.Columns.Add("Iva", GetType(Decimal))

			End If
			' Rows are emptied on every call, so previous results never carry over.
			dtt74Ter.Clear()

			PreparaAmbiente74Ter = True
		Catch ex As Exception
			' As in the other methods, a non-rethrown error leaves the return value False.
			If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
			ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
		End Try
	End Function

End Class
