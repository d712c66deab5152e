' Checks rows imported from an electronic invoice against the order rows linked to them, builds
' document body rows from selected production-commitment rows, and applies a few header-level
' rules that hand their lookups to oCldBoll. The check reads the shared dataset dsSharedNufe,
' pairing MOVMAG rows with the FEMOVMAG rows named in their semicolon lists, and appends warnings
' to a log string the caller passes in. The import adds each row through AggiungiRigaCorpo, fills
' it, saves it with RecordSalva, and holds back total recalculation until every row is done. Each
' function sends exceptions to GestErr and then returns False.
Option Strict Off
Option Explicit On

Imports System.Drawing
Imports SytaVan.CLN__STD

Partial Public Class CLEVEBOLL
	Inherits CLEMGDOCU

#Region "Dichiarazioni"

#End Region

#Region "Import Righe"

	''' <summary>
	''' Verifico che i dati nelle righe, risp alle altre, siano coerenti.
	''' Gestito il caso di Import FT Elett.
	''' </summary>
	''' <param name="strLogImportRighe"></param>
	''' <returns></returns>
	Public Overridable Function Nufe_VerificaDatiImportati(ByRef strLogImportRighe As String) As Boolean

		Try

			' Only rows with a non-empty xx_idcoll are checked. xx_idcoll holds linked invoice row
			' numbers separated by semicolons, and the Replace below turns it into an IN filter,
			' for example "3;5" becomes "xx_feriga IN (3,5)".
			Dim dtrRows() As DataRow = dsSharedNufe.Tables("MOVMAG").Select("xx_idcoll <> ''")

			For Each dtrRow As DataRow In dtrRows

				Dim strWarning1 As String = ""
				Dim strWarning2 As String = ""

				With dtrRow

					' The price block runs only when backcolor_mm_prztot equals the ARGB of
					' Color.LightSalmon, so rows without that value never get a price warning.
					If NTSCInt(.Item("backcolor_mm_prztot")) = Color.LightSalmon.ToArgb Then

						'verifico se il prezzo totale della riga d'ordine sia uguale alla somma dei prezzi totali associati alle righe di fattura elettronica
						Dim dctPrzTotRigheFe As New Dictionary(Of String, Decimal)
						Dim dtrFeRows() As DataRow = dsSharedNufe.Tables("FEMOVMAG").Select("xx_feriga IN (" & NTSCStr(.Item("xx_idcoll")).Replace(";", ",") & ")")
						For Each dtrFeRow As DataRow In dtrFeRows
							' A simplified invoice lists the taxable amount xx_feimponib for each
							' row instead of the line total xx_feprztot.
							If Not bNufeFt_IsSemplificata Then
								' Dictionary.Add throws on a repeated xx_feriga. The Catch then
								' returns False and leaves the remaining MOVMAG rows unchecked.
								dctPrzTotRigheFe.Add(NTSCStr(dtrFeRow.Item("xx_feriga")), NTSCDec(dtrFeRow.Item("xx_feprztot")))
							Else
								dctPrzTotRigheFe.Add(NTSCStr(dtrFeRow.Item("xx_feriga")), NTSCDec(dtrFeRow.Item("xx_feimponib")))
							End If
						Next

						' The warning lists the amount of each linked invoice row. No sum is
						' computed here and nothing is compared.
						For Each strRigaFe As String In dctPrzTotRigheFe.Keys
							strWarning1 &= oApp.Tr(Me, 132164921560105723, "• riga |" & strRigaFe & "| - prezzo totale: |" & dctPrzTotRigheFe.Item(strRigaFe) & "|") & vbNewLine
						Next

					End If

					' The header text is added only when at least one linked invoice row was
					' found.
					If strWarning1 <> "" Then strWarning1 = "------------------------------------------------------" & vbNewLine & oApp.Tr(Me, 132167313338522813, "Il prezzo totale della riga d'ordine non coincide con la somma dei prezzi totali delle righe della fattura elettronica ad essa associate. Verificare le seguenti righe di fattura elettronica:") & vbNewLine & strWarning1

					' For simplified invoices this logs only the price warning and skips the unit
					' checks below.
					If bNufeFt_IsSemplificata Then
						If strWarning1 <> "" Then
							strLogImportRighe &= vbNewLine & "--------------------------------------------------------------------" & vbNewLine
							' The heading names the order by type, number/series/year and order
							' row. It is the same heading used for the full log block further
							' down.
							strLogImportRighe &= oApp.Tr(Me, 132164914049697987, oApp.TraduciTipoRk(NTSCStr(.Item("mm_ortipo")), False) & " n. |" & NTSCInt(.Item("mm_ornum")) & "/" & NTSCStr(.Item("mm_orserie")) & "/" & NTSCInt(.Item("mm_oranno")) & "| riga |" & NTSCInt(.Item("mm_orriga")) & "|:") & vbNewLine
							strLogImportRighe &= strWarning1 & vbNewLine
						End If
						Continue For
					End If

					'verifico se l'unità di misura è l'articolo sia la stessa tra riga d'ordine e righe di fattura elettronica associate
					Dim dctQtaUMRigaOrdine As New Dictionary(Of String, Decimal)
					' There are three totals per unit: mm_quant by mm_ump, mm_colli by mm_unmis,
					' and invoice xx_fequant by unit after Trim and ToUpper. The two order totals
					' start from this row's own values.
					Dim dctQtaUMRigheElett As New Dictionary(Of String, Decimal)
					Dim dctQtaUMRigheOrdine As New Dictionary(Of String, Decimal)
					Dim lstRigheElett As New List(Of String)
					Dim lstRigheOrdAgg As New List(Of Integer)
					dctQtaUMRigaOrdine.Add(NTSCStr(.Item("mm_ump")), NTSCDec(.Item("mm_quant")))
					dctQtaUMRigheOrdine.Add(NTSCStr(.Item("mm_unmis")), NTSCDec(.Item("mm_colli")))
					Dim dtrFeRowsUM() As DataRow = dsSharedNufe.Tables("FEMOVMAG").Select("xx_feriga IN (" & NTSCStr(.Item("xx_idcoll")).Replace(";", ",") & ")")
					For Each dtrFeRow As DataRow In dtrFeRowsUM
						' Each linked invoice row lists in xx_feidcoll the order rows (by mm_riga)
						' it is linked to. This makes the order totals cover every order row that
						' shares those invoice rows.
						Dim dtrOrdRows() As DataRow = dsSharedNufe.Tables("MOVMAG").Select("mm_riga IN (" & NTSCStr(dtrFeRow.Item("xx_feidcoll")).Replace(";", ",") & ")")
						For Each dtrOrdRow As DataRow In dtrOrdRows
							' The current row is skipped because it was already added.
							' lstRigheOrdAgg stops an order row being counted twice. For example,
							' if invoice rows 1 and 2 both list "10;20", row 20 is summed once.
							If NTSCInt(dtrOrdRow.Item("mm_riga")) = NTSCInt(.Item("mm_riga")) Then Continue For
							If lstRigheOrdAgg.Contains(NTSCInt(dtrOrdRow.Item("mm_riga"))) Then Continue For
							lstRigheOrdAgg.Add(NTSCInt(dtrOrdRow.Item("mm_riga")))
							If Not dctQtaUMRigaOrdine.ContainsKey(NTSCStr(dtrOrdRow.Item("mm_ump"))) Then
								dctQtaUMRigaOrdine.Add(NTSCStr(dtrOrdRow.Item("mm_ump")), NTSCDec(dtrOrdRow.Item("mm_quant")))
							Else
								dctQtaUMRigaOrdine.Item(NTSCStr(dtrOrdRow.Item("mm_ump"))) += NTSCDec(dtrOrdRow.Item("mm_quant"))
							End If
							If Not dctQtaUMRigheOrdine.ContainsKey(NTSCStr(dtrOrdRow.Item("mm_unmis"))) Then
								dctQtaUMRigheOrdine.Add(NTSCStr(dtrOrdRow.Item("mm_unmis")), NTSCDec(dtrOrdRow.Item("mm_colli")))
							Else
								dctQtaUMRigheOrdine.Item(NTSCStr(dtrOrdRow.Item("mm_unmis"))) += NTSCDec(dtrOrdRow.Item("mm_colli"))
							End If
						Next
						' Invoice units are trimmed and upper-cased. The lookups below use the
						' order's mm_unmis and mm_ump strings exactly as stored.
						If Not dctQtaUMRigheElett.ContainsKey(NTSCStr(dtrFeRow.Item("xx_feunmis")).Trim.ToUpper) Then
							dctQtaUMRigheElett.Add(NTSCStr(dtrFeRow.Item("xx_feunmis")).Trim.ToUpper, NTSCDec(dtrFeRow.Item("xx_fequant")))
						Else
							dctQtaUMRigheElett.Item(NTSCStr(dtrFeRow.Item("xx_feunmis")).Trim.ToUpper) += NTSCDec(dtrFeRow.Item("xx_fequant"))
						End If
						' These invoice row numbers are what each unit warning lists.
						lstRigheElett.Add(NTSCStr(dtrFeRow.Item("xx_feriga")))
					Next

					' If the invoice rows use neither order unit, no quantity comparison is made
					' and only this warning is written.
					If Not dctQtaUMRigheElett.ContainsKey(NTSCStr(.Item("mm_unmis"))) AndAlso Not dctQtaUMRigheElett.ContainsKey(NTSCStr(.Item("mm_ump"))) Then
						strWarning2 &= oApp.Tr(Me, 132167362236525954, "Nessuna delle righe di fattura elettronica associate a tale riga ha la stessa unità di misura della riga d'ordine. Verificare le righe di fattura elettronica:") & vbNewLine
						For Each strRow As String In lstRigheElett
							strWarning2 &= oApp.Tr(Me, 132167363280617053, "• riga |" & strRow & "|") & vbNewLine
						Next
					Else
						' The pieces unit (mm_unmis) is tested first. The ElseIf is reached when
						' that unit is missing or its count matches, so at most one quantity
						' warning is produced. Example: order 5 PZ and 10 KG, invoice PZ=5 and
						' KG=9, so the first test fails and the KG test reports the mismatch.
						If dctQtaUMRigheElett.ContainsKey(NTSCStr(.Item("mm_unmis"))) AndAlso NTSCDec(dctQtaUMRigheElett.Item(NTSCStr(.Item("mm_unmis")))) <> NTSCDec(dctQtaUMRigheOrdine.Item(NTSCStr(.Item("mm_unmis")))) Then
							strWarning2 &= oApp.Tr(Me, 132167364252782189, "Le righe di fattura elettronica associate a tale riga hanno la stessa unità di misura colli della riga d'ordine, MA i colli non coincidono. Verificare le righe di fattura elettronica:") & vbNewLine
							For Each strRow As String In lstRigheElett
								strWarning2 &= oApp.Tr(Me, 132173329349366437, "• riga |" & strRow & "|") & vbNewLine
							Next
						ElseIf dctQtaUMRigheElett.ContainsKey(NTSCStr(.Item("mm_ump"))) AndAlso NTSCDec(dctQtaUMRigheElett.Item(NTSCStr(.Item("mm_ump")))) <> NTSCDec(dctQtaUMRigaOrdine.Item(NTSCStr(.Item("mm_ump")))) Then
							strWarning2 &= oApp.Tr(Me, 132173329440429550, "Le righe di fattura elettronica associate a tale riga hanno la stessa unità di misura della riga d'ordine, MA le quantità non coincidono. Verificare le righe di fattura elettronica:") & vbNewLine
							For Each strRow As String In lstRigheElett
								strWarning2 &= oApp.Tr(Me, 132173329364311611, "• riga |" & strRow & "|") & vbNewLine
							Next
						End If
					End If

					' A log block is written only when the price check or the unit check produced
					' text.
					If strWarning1 <> "" OrElse strWarning2 <> "" Then
						strLogImportRighe &= vbNewLine & "--------------------------------------------------------------------" & vbNewLine
						strLogImportRighe &= oApp.Tr(Me, 132164914049697987, oApp.TraduciTipoRk(NTSCStr(.Item("mm_ortipo")), False) & " n. |" & NTSCInt(.Item("mm_ornum")) & "/" & NTSCStr(.Item("mm_orserie")) & "/" & NTSCInt(.Item("mm_oranno")) & "| riga |" & NTSCInt(.Item("mm_orriga")) & "|:") & vbNewLine
						strLogImportRighe &= strWarning1 & vbNewLine
						strLogImportRighe &= strWarning2 & vbNewLine
					End If

				End With

			Next

			' The function returns True even when warnings were logged, so the caller has to read
			' strLogImportRighe.
			Return True

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try

	End Function

	''' <summary>
	''' Dato un datarow di fattura elettronica, dovrai valorizzare la tabella dei pagamenti.
	''' </summary>
	''' <param name="dtrFtElettronica"></param>
	''' <param name="dttPrinot"></param>
	''' <returns></returns>
	Public Overridable Function Nufe_GetPrinotFromFe(ByVal dtrFtElettronica As DataRow, ByRef dttPrinot As DataTable) As Boolean
		Try

			' The payment table is filled by oCldBoll for the current company. dttPrinot comes
			' back by reference.
			If Not oCldBoll.Nufe_GetPrinotFromFe(strDittaCorrente, dtrFtElettronica, dttPrinot) Then
				Return False
			End If

			Return True

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Function

	''' <summary>
	''' Importazione automatica delle righe a partire dalle righe impegni di produzione selezionate
	''' </summary>
	''' <param name="dttOrd"></param>
	''' <returns></returns>
	Public Overridable Function ImportaRigheImpProd(ByRef dttOrd As DataTable) As Boolean

		Dim lNumRig As Integer = 0

		Dim bAddRow As Boolean = False
		' The caller's setting is saved here and restored in Finally, whatever the outcome.
		Dim bTmpUsaNuovaSelezioneQtaTCO As Boolean = bUsaNuovaSelezioneQtaTCO

		Try

			' The new TCO quantity selection is switched off for the whole import.
			bUsaNuovaSelezioneQtaTCO = False

			' Totals are not recalculated for each row. They are calculated once after the loop.
			bNoCalcolaTotali = True

			' An empty selection returns True, and the Finally block still resets the flags.
			If dttOrd.Rows.Count = 0 Then
				Return True
			End If

			' New row numbers continue from the highest existing ec_riga. For example, with a
			' maximum of 30 and an increment of 10, the new rows become 40, 50 and so on.
			Dim nTmpNumRigaEC = 0
			If dttEC.Rows.Count > 0 Then
				nTmpNumRigaEC = NTSCInt(dttEC.Select("", "ec_riga DESC")(0).Item("ec_riga"))
			End If

			' Rows are imported in order of commitment type, year, series, number and row.
			Dim dtrOrd() As DataRow = dttOrd.Select("", "mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga")
			For Each dtrOrdRow As DataRow In dtrOrd

				bAddRow = False
				nTmpNumRigaEC += nIncremContatoreRiga

				' If adding a row fails, an event is raised and the loop moves on. The row number
				' is still used up, which leaves a gap.
				If Not AggiungiRigaCorpo(False, NTSCStr(dtrOrdRow.Item("mo_codart")), NTSCInt(dtrOrdRow.Item("mo_fase")), nTmpNumRigaEC, 0, 0) Then

					ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132433449918765778, "Si è verificato un errore nell'importazione della riga |" & NTSCInt(dtrOrdRow.Item("mo_riga")) & "| dell'impegno di produzione | " & NTSCInt(dtrOrdRow.Item("mo_numord")) & "/" & NTSCStr(dtrOrdRow.Item("mo_serie")) & "/" & NTSCInt(dtrOrdRow.Item("mo_anno")) & "|: riga non importata.")))

				Else
					bAddRow = True

					' AggiungiRigaCorpo is expected to have appended the new row at the end of
					' dttEC.
					Dim myRowEC As DataRow = dttEC.Rows(dttEC.Rows.Count - 1)

					myRowEC.Item("ec_descr") = dtrOrdRow.Item("mo_descr")
					' The quantity comes from xx_quadaass, not from a quantity column of the
					' commitment.
					myRowEC.Item("ec_quant") = dtrOrdRow.Item("xx_quadaass")


					' These fields link the body row back to the production commitment row it came
					' from.
					myRowEC.Item("ec_ipcltipo") = dtrOrdRow.Item("mo_tipork")
					myRowEC.Item("ec_ipclanno") = dtrOrdRow.Item("mo_anno")
					myRowEC.Item("ec_ipclserie") = dtrOrdRow.Item("mo_serie")
					myRowEC.Item("ec_ipclnum") = dtrOrdRow.Item("mo_numord")
					myRowEC.Item("ec_ipclriga") = dtrOrdRow.Item("mo_riga")

					' The job-order columns are optional in dttOrd and are copied only when
					' present.
					If dttOrd.Columns.Contains("mo_commeca") Then
						' The warning appears only when both job orders are non-zero and
						' different. Either way, the row's value is copied to ec_commeca below.
						If NTSCInt(dtrOrdRow.Item("mo_commeca")) <> 0 AndAlso
							NTSCInt(dttET.Rows(0).Item("et_commeca")) <> 0 AndAlso
							NTSCInt(dtrOrdRow.Item("mo_commeca")) <> NTSCInt(dttET.Rows(0).Item("et_commeca")) Then

							ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133668026112999559, "Attenzione: sulla testata del documento è indicata una commessa diversa da quella indicata sulle righe impegni selezionate. " & vbNewLine & "Verrà forzato l'inserimento della commessa indicata negli impegni di produzione.")))
						End If
						myRowEC.Item("ec_commeca") = dtrOrdRow.Item("mo_commeca")

						If dttOrd.Columns.Contains("mo_subcommeca") AndAlso NTSCStr(dtrOrdRow.Item("mo_subcommeca")).Trim <> "" Then
							myRowEC.Item("ec_subcommeca") = dtrOrdRow.Item("mo_subcommeca")
						End If
					End If

					If dttOrd.Columns.Contains("mo_lotto") Then
						myRowEC.Item("ec_lotto") = dtrOrdRow.Item("mo_lotto")
					End If

					' For articles with a size code (ar_codtagl), the quantity also goes into the
					' column for that size, ec_quant plus a two-digit index. For example,
					' xx_tcindtaglfiglio = 3 writes ec_quant03 of the row with the same ec_riga.
					If bModTCO Then
						Dim nTCMisureTE As Integer = NTSCInt(dtrOrdRow.Item("ar_codtagl"))
						If nTCMisureTE <> 0 Then

							Dim dtrECTC() As DataRow = dttECTC.Select("ec_riga = " & nTmpNumRigaEC)
							If dtrECTC.Length > 0 Then
								dtrECTC(0).Item("ec_quant" & NTSCInt(dtrOrdRow.Item("xx_tcindtaglfiglio")).ToString("00")) = dtrOrdRow.Item("xx_quadaass")
							End If

						End If
					End If

					' A failed save raises an event and the loop carries on with the next
					' commitment row.
					If Not RecordSalva(dttEC.Rows(dttEC.Rows.Count - 1), False, Nothing) Then

						ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132433451115744445, "Si è verificato un errore nell'importazione della riga |" & NTSCInt(dtrOrdRow.Item("mo_riga")) & "| dell'impegno di produzione | " & NTSCInt(dtrOrdRow.Item("mo_numord")) & "/" & NTSCStr(dtrOrdRow.Item("mo_serie")) & "/" & NTSCInt(dtrOrdRow.Item("mo_anno")) & "|: riga non importata.")))

					Else
						' Ho aggiunto la riga, niente
					End If
				End If
			Next

			' The header is finalised and totals are calculated once, now that all rows are in.
			TESTA_EndSetFileds(dttET.Rows(0))
			bNoCalcolaTotali = False
			CalcolaTotali()

			Return True

		Catch ex As Exception
			' Only the row added in the iteration that failed is removed.
			If bAddRow Then
				dttEC.Rows(dttEC.Rows.Count - 1).Delete()
			End If
			GestErr(ex, Me, "")
		Finally
			' The Finally block resets the import flags for every outcome. AcceptChanges commits
			' all pending changes in dsShared, including the Delete done in Catch.
			If dttET IsNot Nothing AndAlso dttET.Rows.Count > 0 Then
				TESTA_EndSetFileds(dttET.Rows(0))
			End If
			bNoCalcolaTotali = False
			bInImportRigheOrd = False
			dsShared.AcceptChanges()
			bDisabilitaMsgPrezzoZero = False
			bUsaNuovaSelezioneQtaTCO = bTmpUsaNuovaSelezioneQtaTCO
		End Try
	End Function

#End Region

#Region "Regole Fissate"

	' Dato un documento determino se si tratta di un documento evaso, o meno: verifico che il prossimo documento 
	' non sia proprio uguale a questo.
	Public Overridable Function DocumentoDiAccontoEvaso() As Boolean
		Try

			' The evasion check on the header row is done by oCldBoll. An error gives False.
			DocumentoDiAccontoEvaso = oCldBoll.DocumentoDiAccontoEvaso(dttET.Rows(0))

		Catch ex As Exception
			GestErr(ex, Me, "")
			DocumentoDiAccontoEvaso = False
		End Try
	End Function

	''' <summary>
	''' This is a wrapper that reads a document header from oCldBoll into dttOut for the current
	''' company. The last argument is passed as Nothing.
	''' </summary>
	Public Overridable Function GetTestmag(ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByRef dttOut As DataTable) As Boolean
		Try
			If Not oCldBoll.GetTestmag(strDittaCorrente, strTipork, nAnno, strSerie, lNumdoc, dttOut, Nothing) Then
				Return False
			End If

			Return True
		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Function

	''' <summary>
	''' Dato un documento degli incassi determino se non debba applicare l'importo delle spese di incasso.
	''' Sostanzialmente se la prima fattura o ddt del mese ha già l'importo delle spese di incasso, allora non dovrà ripetere l'applicazione.
	''' </summary>
	''' <returns></returns>
	''' <remarks>Questo metodo viene verificato solamente se il due variabili bImportoSpeseIncSoloSuPrimoCorr e bImportoSpeseIncSoloSuPrimoDDT
	''' sono impostate a True entrambe. Se non sono impostate allora non entro neanche in questo metodo perché certamente le spese incasso sono da
	''' applicare</remarks>
	Public Overridable Function VerificaApplicaImportoSpeseIncasso() As Boolean
		Try

			' Only receipts (C) and types B and M can skip the collection charges. Every other
			' type applies them.
			If NTSCStr(dttET.Rows(0).Item("et_tipork")) <> "C" And NTSCStr(dttET.Rows(0).Item("et_tipork")) <> "B" And NTSCStr(dttET.Rows(0).Item("et_tipork")) <> "M" Then Return True

			Select Case NTSCStr(dttET.Rows(0).Item("et_tipork"))
				Case "C" ' Corrispettivi
					' Each type has its own switch. If the switch is off, the charges always
					' apply.
					If bImportoSpeseIncSoloSuPrimoCorr = False Then Return True
				Case "B", "M"
					If bImportoSpeseIncSoloSuPrimoDDT = False Then Return True
			End Select

			Dim dttTpa As New DataTable
			' The payment code is looked up in TABPAGA. If it is not found, the charges apply.
			oCldBoll.ValCodiceDb(NTSCInt(dttET.Rows(0).Item("et_codpaga")).ToString, strDittaCorrente, "TABPAGA", "N", "", dttTpa, "", "", "")
			If dttTpa.Rows.Count = 0 Then Return True
			' Only payment types 1 and 2 follow the once-per-month rule.
			If NTSCInt(dttTpa.Rows(0).Item("tb_tippaga")) <> 1 And NTSCInt(dttTpa.Rows(0).Item("tb_tippaga")) <> 2 Then Return True

			' The search covers the calendar month of et_datdoc, from day 1 to the day before the
			' 1st of the next month, for example the 1st to the 30th in a 30-day month.
			Dim dtData As DateTime = New DateTime(NTSCDate(dttET.Rows(0).Item("et_datdoc")).Year, NTSCDate(dttET.Rows(0).Item("et_datdoc")).Month, 1)
			Dim dtDFI As DateTime = dtData.AddMonths(1).AddDays(-1)
			Select Case NTSCStr(dttET.Rows(0).Item("et_tipork"))
				Case "C" ' Corrispettivi
					' The result is negated. If a document for the same account in that month
					' already carries collection charges, the function returns False and the
					' charges are not applied again.
					Return Not oCldBoll.VerificaCorrispettiviConSpeseIncasso(strDittaCorrente, NTSCInt(dttET.Rows(0).Item("et_conto")), dtData, dtDFI)
				Case "B", "M"
					Return Not oCldBoll.VerificaDDTConSpeseIncasso(strDittaCorrente, NTSCInt(dttET.Rows(0).Item("et_conto")), NTSCStr(dttET.Rows(0).Item("et_tipork")), dtData, dtDFI)
			End Select

		Catch ex As Exception
			' After an error the function returns False, so the charges are not applied.
			GestErr(ex, Me, "")
		End Try
	End Function

#End Region

End Class
