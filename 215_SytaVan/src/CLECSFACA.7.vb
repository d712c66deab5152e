Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLD__CFG
Imports SytaVan.CLE__APP
Imports SytaVan.CLDUTIB020
Imports SytaVan.CLDUTIC020
Imports SytaVan.CLE__MAGA
Imports SytaVan.CLN_PARAMETER
Imports SytaVan.CLN_STAMPA
Imports SytaVan.ADODB
Imports SytaVan.CLDPLANG

Partial Public Class CLECSFACA
	Inherits CLE__BASN


	''' <summary>
	''' Returns True both when lines were written and when there is nothing to bill. nRiga is
	''' advanced once per line added, and strDataLettura receives the reading date used as the
	''' previous cut-off.
	''' </summary>
	Public Overridable Function AggiungiRighePerScaglioni(ByVal lConto As Integer, ByRef nRiga As Integer, ByVal dtrRinnovi As DataRow, ByVal dtrRighe As DataRow, ByRef strDataLettura As String) As Boolean

		Dim StrMsg As String

		Dim dprzTemp1(3) As Decimal
		Dim dprzTemp2(3) As Decimal
		Dim prz0(3) As Decimal
		Dim dprz As Decimal
		Dim sca As Decimal
		Dim prz8(3) As Decimal
		Dim sca2(3) As Decimal
		Dim bStampaPrePeriodo As Boolean
		Dim dtsTemp As DataSet
		Dim dtTemp As DataTable
		Dim dtmpTemp As DataTable
		Dim dImporto As Decimal
		Dim i As Integer
		Dim n As Integer
		Dim lRighe As Integer
		Dim lMesi As Integer
		Dim strFat1 As String
		Dim strFat2 As String
		Dim strFat21 As String
		Dim strFat22 As String
		Dim strFat23 As String
		Dim strDat2 As String = ""
		Dim strDat1 As String = ""

		Dim bNuovaLettura As Boolean

		dtsTemp = Nothing
		lRighe = 0
		'azzeramento volutamente fuori dall'errore per poterlo saltare

		dtTemp = New DataTable


		'Inizio Modifiche Nuovo Calcolo Consumi
		bNuovaLettura = False
		'fine Modifiche Nuovo Calcolo Consumi

		dtmpTemp = New DataTable

		Try
			Dim CustomReturn As Object = Nothing
			Dim CustomArgs As ArrayList = New ArrayList(New Object() {lConto, nRiga, dtrRinnovi, dtrRighe, strDataLettura})
			' If a custom override handles the call, its ByRef results are copied back from
			' argument positions 1 and 4 and its return value is used.
			If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, CustomArgs, CustomReturn) Then
				nRiga = CustomArgs.Item(1)
				strDataLettura = CustomArgs.Item(4)
				Return CustomReturn
			End If

			bStampaPrePeriodo = False



			' bFineMese is a member field, so it must be reset on each call, or a previous
			' contract's month-end setting would carry over.
			bFineMese = False
			For i = 0 To 3
				dprzTemp1(i) = 0
				dprzTemp2(i) = 0
				prz0(i) = 0
				prz8(i) = 0
				sca2(i) = 0
			Next i


			' The three tests use Or, not OrElse, so every column is read even when the first test
			' already decides the exit. An article or serial made of a single space counts as
			' absent.
			If Not CLN__STD.NTSCStr(dtrRinnovi.Item("tb_gescontat")) = "S" Or _
				CLN__STD.NTSCStr(dtrRighe.Item("nnr_codart")) = " " Or _
				CLN__STD.NTSCStr(dtrRighe.Item("nnr_matric")) = " " Then
				' SE NON GESTISCE I CONTATORI ESCO
				AggiungiRighePerScaglioni = True
				Exit Function
			End If

			'************    prendiamo i contatori corrispondenti alla matricola della riga di 
			'************    dettaglio in osservazione
			oCldFaca.GetNnmatrics(strDittaCorrente, dtrRighe, dtsTemp)

			If dtsTemp.Tables("NNMATRICS").Rows.Count = 0 Then
				' se non trova un contratto attivo per la matricola esco
				AggiungiRighePerScaglioni = True

				Exit Function
			End If

			strFat2 = CLN__STD.NTSCStr(dtsTemp.Tables("NNMATRICS").Rows(0).Item("rl_dtultfatt"))

			'Modifiche Nuovo Calcolo Consumi


			strFat1 = CLN__STD.NTSCStr(dtrRinnovi.Item("nnr_dtfcultf"))
			' The last invoiced date on the serial comes first, then the renewal's. Failing both,
			' the day before nnr_datadec is used, so 01/03 gives the last day of February.
			If Not strFat2 = "" Then
				strDataLettura = strFat2
			Else
				strDataLettura = strFat1
			End If

			If strDataLettura = "" Then
				strDataLettura = CLN__STD.NTSCDate(dtrRinnovi.Item("nnr_datadec")).AddDays(-1).ToShortDateString

			End If

			oCldFaca.GetNnmatrcont(strDittaCorrente, dtrRighe, strDatiDatdoc, lConto, dtsTemp, bNuovoCalcoloContatori)

			' A missing reading is logged and returns True, so the rest of the document is still
			' built. Only a failure to add or save a line returns False.
			If dtsTemp.Tables("NNMATRCONT").Rows.Count = 0 Then
				LogWrite(oApp.Tr(Me, 130683116271219303, "ATTENZIONE: per l'articolo '|" & dtrRighe.Item("nnr_codart").ToString & "|', matricola '|" & dtrRighe.Item("nnr_matric").ToString & "|' non è stata trovata nessuna lettura contatori di tipo 'Fine periodo' da utilizzare per rilevate il costo contatori alla data di fine periodo da fatturare (|" & strDatiDatdoc & "|)."), True)
				AggiungiRighePerScaglioni = True
				Exit Function
			End If

			' --- Estrae le letture contatori del lConto selezionato con data
			' --- di inizio periodo e data di fine periodo compreso in quella
			' --- compresa tra quella di inizio e quella di fine periodo della riga

			If dtsTemp.Tables("NNMATRCONT").Select("mc_datfip >= " & CLN__STD.CDataSQL(strDatiDatadecini) & " AND mc_datfip <= " & CDataSQL(strDatiDatadecfin)).Length = 0 Then
				LogWrite(oApp.Tr(Me, 130683116271219304, "ATTENZIONE: per l'articolo '|" & dtrRighe.Item("nnr_codart").ToString & "|', matricola '|" & dtrRighe.Item("nnr_matric").ToString & "|' non è stata trovata nessuna lettura contatori di tipo 'Fine periodo' da utilizzare per rilevate il costo contatori tra le date di inizio/fine periodo da fatturare."), True)
				AggiungiRighePerScaglioni = True
				Exit Function
			End If

			' strDataRilTEMP stays empty when the end reading has no mc_datfip.
			strDataRilTEMP = ""

			' Row 0 of NNMATRCONT is the end-of-period reading. Its counters go into both
			' dprzTemp2 and prz0, because prz0 keeps the raw reading for the printed lines after
			' dprzTemp2 is turned into consumption.
			strFat21 = CLN__STD.NTSCStr(dtsTemp.Tables("NNMATRCONT").Rows(0).Item("mc_datfip"))
			If Not strFat21.Trim = "" Then
				strDataRilTEMP = strFat21
			End If

			' If the end reading falls on the last day of its month, the start date is also moved
			' to a month end. For example, 30/04 minus one month is 30/03, which FineMese turns
			' into 31/03.
			If NTSCDate(strFat21) = NTSCDate(FineMese(strFat21)) Then
				bFineMese = True
			End If



			For i = 0 To 3
				dprzTemp2(i) = NTSCDec(dtsTemp.Tables("NNMATRCONT").Rows(0).Item("mc_cont" & NTSCStr(i + 1)))
				prz0(i) = dprzTemp2(i)
				prz8(i) = NTSCDec(dtsTemp.Tables("NNMATRCONT").Rows(0).Item("mc_scat" & NTSCStr(i + 1)))
			Next i

			strDat1 = CLN__STD.NTSCDate(dtsTemp.Tables("NNMATRCONT").Rows(0).Item("mc_dataril")).ToShortDateString
			strFat22 = strDatiDatdoc
			' Any code not listed here, "X" included, leaves lMesi at 0.
			Select Case CLN__STD.NTSCStr(dtrRinnovi.Item("nnr_periodfc"))
				Case "A"
					lMesi = 12
				Case "U"
					lMesi = 6
				Case "R"
					lMesi = 4
				Case "T"
					lMesi = 3
				Case "B"
					lMesi = 2
				Case "M"
					lMesi = 1
			End Select

			' The start of the period is the end reading date moved back lMesi months. For a
			' quarterly "T" contract, 31/03 becomes 31/12.
			strFat23 = CLN__STD.NTSCStr(DateAdd("m", (lMesi * (-1)), CLN__STD.NTSCDate(strFat21)))


			'************    attenzione il periodo xgiorni di norma
			'************    rende sfasata la data di lettura
			'************    per riottenere quella esatta occorre fare la manovra
			'************    sotto indicata (se periodo in giorni)
			If CLN__STD.NTSCStr(dtrRinnovi.Item("nnr_periodfc")) = "X" Then
				' For a period in days ("X"), the start is always the day before nnr_datadec,
				' whatever lMesi is.
				strFat23 = CLN__STD.NTSCDate(dtrRinnovi.Item("nnr_datadec")).AddDays(-1).ToShortDateString
			End If
			'************    e se trasformata fine luna diventa
			'************    la fine del mese precedente
			If bFineMese Then
				strFat23 = CLN__STD.FineMese(strFat23)
			End If

			If bNuovoCalcoloContatori Then

				' --- Estrae le letture contatori del lConto selezionato con data
				' --- di fine periodo nell'intervallo definito tra strFat23 e strFat22
				' --- selezionate quella compresa in tale intervallo e maggiore delle
				' --- altre ( "ORDER BY mc_dataril DESC")
				oCldFaca.GetNnmatrcont2(strDittaCorrente, dtrRighe, strDataLettura, lConto, dtsTemp)
				' In the new mode strDat2 stays empty. The printed readings then come from
				' GetNnmatrcontUltime2Letture instead.
				If dtsTemp.Tables("NNMATRCONT").Rows.Count > 0 Then
					bStampaPrePeriodo = True
					For i = 0 To 3
						dprzTemp1(i) = NTSCDec(dtsTemp.Tables("NNMATRCONT").Rows(0).Item("mc_cont" & NTSCStr(i + 1)))
					Next i
				End If
				If bStampaPrePeriodo = False Then
					' --- Estrae le letture contatori del lConto selezionato che hanno data
					' --- di fine periodo compresa tra quella di fine periodo meno la frequenza e
					' --- quella della testata. Si Seleziona la riga con data di fine periodo
					' --- maggiore di tutte le altre e se fine periodo tra questa e quella
					' --- della testata, allora selezione quella con data di lettura minore.
					oCldFaca.GetNnmatrcont3(strDittaCorrente, dtrRighe, strFat23, strFat22, lConto, dtsTemp)
					If dtsTemp.Tables("NNMATRCONT").Rows.Count > 0 Then
						bStampaPrePeriodo = True
						For i = 0 To 3
							dprzTemp1(i) = NTSCDec(dtsTemp.Tables("NNMATRCONT").Rows(0).Item("mc_cont" & NTSCStr(i + 1)))
						Next i
					End If

				End If

				' --- En passent con questa logica per il calcolo dei costi
				' --- per scaglioni, e meglio per la determinazione della quantità
				' --- consumata in un scaglione, la quantità massima che deve risultare
				' --- come consumata in un scaglione è quella consumata in un mese, infatti
				' --- il costo a scaglioni viene valorizzato per quantità consumata nel mese e
				' --- non si può sapoere quanto è stato consumato per esempio dal contatore  in
				' --- un anno per scaglioni. Comunque resta inteso che (diffrenza letture/numero di
				' --- mesi) potrà darmi la media di consumo mensile della singola matricola e quindi 
				' --- potrà essere utilizzato per emettere il mese nuovamente in fattura
				If bStampaPrePeriodo = False Then
					StrMsg = "Attenzione!" & vbCrLf &
							"Per la riga di dettaglio n° '" & CType(dtrRighe.Item("nnr_riga"), String) & "'" & vbCrLf &
							"relativa contratto n° '" & CType(dtrRinnovi.Item("nnc_numcontr"), String) & "'" & vbCrLf &
							"rinnovo n° '" & CType(dtrRinnovi.Item("nnr_rinnid"), String) & "'" & vbCrLf &
							"matricola '" & CType(dtrRighe.Item("nnr_matric"), String) & "'" & vbCrLf &
							"non sono state trovate letture 'Fine periodo' alla data " & strDataLettura & ", " & vbCrLf &
							"oppure letture iniziali tra le date " & strFat23 & " e " & strFat22 & "." & vbCrLf &
						"La creazione delle righe relative, nel documento, non è stata effettuata."
					LogWrite(oApp.Tr(Me, 130489453983328147, StrMsg), True)
					AggiungiRighePerScaglioni = True
					Exit Function
				End If


			Else


				' Each pass looks for a start reading at strFat23 and then in the range strFat23
				' to strFat22. If neither is found, strFat23 steps back one more period. The loop
				' stops at the first hit, once strFat23 falls before nnc_datadec1, or after one
				' pass when the period is not in months (lMesi = 0).
				Do
					' --- Estrae le letture contatori del lConto selezionato con data
					' --- di inizio periodo = strFat22 e con data di fine periodo compresa
					' --- tra strFat21 e strFat23, selezionando quello con data di
					' --- fine periodo maggiore
					oCldFaca.GetNnmatrcont2(strDittaCorrente, dtrRighe, strFat23, lConto, dtsTemp)
					If dtsTemp.Tables("NNMATRCONT").Rows.Count > 0 Then
						bStampaPrePeriodo = True
						For i = 0 To 3
							dprzTemp1(i) = NTSCDec(dtsTemp.Tables("NNMATRCONT").Rows(0).Item("mc_cont" & NTSCStr(i + 1)))
						Next i
						strDat2 = CLN__STD.NTSCDate(dtsTemp.Tables("NNMATRCONT").Rows(0).Item("mc_dataril")).ToShortDateString
						Exit Do
					End If

					' --- Estrae le letture contatori del lConto selezionato che hanno data
					' --- di fine periodo compresa tra quella di fine periodo meno la frequenza e
					' --- quella della testata. Si Seleziona la riga con data di fine periodo
					' --- maggiore di tutte le altre e se fine periodo tra questa e quella
					' --- della testata, allora selezione quella con data di lettura minore.
					oCldFaca.GetNnmatrcont3(strDittaCorrente, dtrRighe, strFat23, strFat22, lConto, dtsTemp)
					If dtsTemp.Tables("NNMATRCONT").Rows.Count > 0 Then
						bStampaPrePeriodo = True
						For i = 0 To 3
							dprzTemp1(i) = NTSCDec(dtsTemp.Tables("NNMATRCONT").Rows(0).Item("mc_cont" & NTSCStr(i + 1)))
						Next i
						strDat2 = CLN__STD.NTSCDate(dtsTemp.Tables("NNMATRCONT").Rows(0).Item("mc_dataril")).ToShortDateString
						Exit Do
					End If

					If lMesi = 0 Then
						Exit Do
					End If

					'ripetiamo per un numero che non dovrebbe mai essere superiore ai 12 (mesi)
					strFat23 = CLN__STD.NTSCStr(DateAdd("m", (lMesi * (-1)), CLN__STD.NTSCDate(strFat23)))


					'************    attenzione il periodo xgiorni di norma
					'************    rende sfasata la data di lettura
					'************    per riottenere quella esatta occorre fare la manovra
					'************    sotto indicata (se periodo in giorni)
					If CLN__STD.NTSCStr(dtrRinnovi.Item("nnr_periodfc")) = "X" Then
						strFat23 = CLN__STD.NTSCDate(dtrRinnovi.Item("nnr_datadec")).AddDays(-1).ToShortDateString
					End If
					'************    e se trasformata fine luna diventa
					'************    la fine del mese precedente
					If bFineMese Then
						strFat23 = CLN__STD.FineMese(strFat23)
					End If
					'************    evitiamo che abbraci letture di periodi precedenti alla 
					'************    data dal periodo a cui fa RIFERIMENTO IL NUOVO RINNOVO
				Loop While NTSCDate(strFat23) >= NTSCDate(dtrRinnovi.Item("nnc_datadec1"))

				' This last fallback fills dprzTemp1 but not strDat2, so in the old mode no
				' reading lines are printed for it.
				If bStampaPrePeriodo = False Then
					' --- ultimo tentativo cerco l'ultima lettura possibile
					oCldFaca.GetNnmatrcont4(strDittaCorrente, dtrRighe, lConto, dtsTemp)
					If dtsTemp.Tables("NNMATRCONT").Rows.Count > 0 Then
						bStampaPrePeriodo = True
						For i = 0 To 3
							dprzTemp1(i) = NTSCDec(dtsTemp.Tables("NNMATRCONT").Rows(0).Item("mc_cont" & NTSCStr(i + 1)))
						Next i
					End If

				End If

				If bStampaPrePeriodo = False Then
					StrMsg = "Attenzione!" & vbCrLf &
							"Per la riga di dettaglio n° '" & CType(dtrRighe.Item("nnr_riga"), String) & "'" & vbCrLf &
							"relativa contratto n° '" & CType(dtrRinnovi.Item("nnc_numcontr"), String) & "'" & vbCrLf &
							"rinnovo n° '" & CType(dtrRinnovi.Item("nnr_rinnid"), String) & "'" & vbCrLf &
							"matricola '" & CType(dtrRighe.Item("nnr_matric"), String) & "'" & vbCrLf &
							"non sono state trovate letture 'Iniziali' o di 'Fine periodo'." & vbCrLf &
							"Nello specifico:" & vbCrLf &
							"- Lettura iniziale o fine periodo alla data '|" & strFat23 & "|', oppure" & vbCrLf &
							"- Lettura iniziale tra le date '|" & strFat23 & "|' e '|" & strFat22 & "|', oppure" & vbCrLf &
							"- Una qualsiasi lettura di tipo 'iniziale'" & vbCrLf &
						"La creazione delle righe relative, nel documento, non è stata effettuata."
					LogWrite(oApp.Tr(Me, 129442453788571192, StrMsg), True)
					AggiungiRighePerScaglioni = True
					Exit Function
				End If

			End If

			'determino il monte consumi
			For i = 0 To 3
				' Consumption per meter is the end reading minus the start reading minus the
				' mc_scat value of the end reading. For example, end 1500, start 1200 and mc_scat
				' 20 give 280. From here on dprzTemp2 holds consumption, not the reading.
				dprzTemp2(i) = dprzTemp2(i) - dprzTemp1(i) - prz8(i)
				sca2(i) = (CLN__STD.NTSCDec(dtrRighe.Item("nnr_contsc" & NTSCStr(i + 1))) * lMesi)
			Next i

			' There are up to four meters (i) and two tiers each (n). A tier with a zero price
			' nnr_przcont{n}_{i+1} writes no line. Tier 1 takes the consumption up to nnr_contsc
			' and tier 2 takes the excess. With a threshold of 100 and a use of 280, that gives
			' 100 and 180.
			For i = 0 To 3
				For n = 1 To 2
					If Not NTSCDec(dtrRighe.Item("nnr_przcont" & NTSCStr(n) & "_" & NTSCStr(i + 1))) = 0 Then

						dprz = NTSCDec(dtrRighe.Item("nnr_przcont" & NTSCStr(n) & "_" & NTSCStr(i + 1)))
						sca = 0
						If n = 1 Then
							If dprzTemp2(i) <= NTSCDec(dtrRighe.Item("nnr_contsc" & NTSCStr(i + 1))) Then
								sca = dprzTemp2(i)
							Else
								sca = NTSCDec(dtrRighe.Item("nnr_contsc" & NTSCStr(i + 1)))
							End If
						Else
							If dprzTemp2(i) > NTSCDec(dtrRighe.Item("nnr_contsc" & NTSCStr(i + 1))) Then
								sca = dprzTemp2(i) - NTSCDec(dtrRighe.Item("nnr_contsc" & NTSCStr(i + 1)))
							End If
						End If

						'# e faccio un ulteriore controllo se il risultato è ZERO non considero la riga
						'da 2.50 l'arrotondamento a due posizioni pudate che su un totale di 10,85 'E/MC
						'faceva risultare 27,135 ... lo fa diventare un valore diverso da Zero 2.51

						dImporto = CLN__STD.ArrDbl((dprz * sca), oCldFaca.TrovaNdec(0))
						If Not dImporto = 0 Then

							'#####################

							nRiga = nRiga + 1
							strCodartTmp = ""
							' For "M" and "S" the article comes from the contract, and for "A"
							' from the detail row. An empty result falls back to strDatiCodart.
							Select Case NTSCStr(dtrRinnovi.Item("nnr_tpdetcan"))
								Case "M", "S"
									strCodartTmp = Trim(NTSCStr(dtrRinnovi.Item("nnc_cartcanas")))
								Case "A"
									strCodartTmp = Trim(NTSCStr(dtrRighe.Item("nnr_cartcanas")))
							End Select
							If strCodartTmp = "" Then
								strCodartTmp = strDatiCodart
							End If


							' AggiungiRigaCorpo appends the new row. All later code reaches it as
							' the last row of dttEC, so nothing may append another row before it
							' is saved.
							If Not oCleBoll.AggiungiRigaCorpo(False, strCodartTmp, nFase, 0, nDatiCausale, nDatiMagaz) Then
								' ROLLBACK       '
								AggiungiRighePerScaglioni = False
								Exit Function
							End If

							LogWrite(oApp.Tr(Me, 130697684441653849, "Inserimento riga per scaglione: Articolo '|" + strCodartTmp + "|', Quantità |" + sca.ToString(oApp.FormatQta) + "|, Prezzo |" + dprz.ToString(oApp.FormatPrzUn) + "|"), False)

							With oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1)
								.Item("ec_magaz2") = 0
								.Item("ec_causale2") = 0

								DeterminaDescrizione(False, True, dtrRinnovi, dtrRighe, Nothing, i)
								If strDescrNew <> "" Then
									.Item("ec_descr") = strDescrNew
									.Item("ec_desint") = ""
								Else
									.Item("ec_descr") = strTmp
								End If
								' NOTE, e di conseguenza il campo ec_note, non viene mai gestita dalla modalita ImportaComNt
								' PS: Forse NON posso usare DeterminaDescrizione, perche strutturata principalmente per DataLetturaA e DataLetturaDa
								' Modifica al comportamento iniziale dall'articolo FAT051496
								' se settato il flag bNonStampareNoteContatoriInDoc, non inseriamo in riga le note dell'articolo
								If strNoteNew <> "" Then
									.Item("ec_note") = strNoteNew
								ElseIf Not bNonStampareNoteContatoriInDoc Then
									' Chr(230) and Chr(240) in the stored text become LF and CR,
									' giving line breaks in the note.
									.Item("ec_note") = strDescr2.Replace(Chr(230), CType(vbLf, Char)).Replace(Chr(240), CType(vbCr, Char))
								End If

								.Item("ec_controp") = dtrRighe.Item("nnr_controp")
								' The row's counter-account wins when it is non-zero; otherwise
								' the contract's is used.
								.Item("ec_contocontr") = CLN__STD.NTSCStr(IIf(Not CLN__STD.NTSCInt(dtrRighe.Item("nnr_contocontr")) = 0, dtrRighe.Item("nnr_contocontr"), dtrRinnovi.Item("nnc_contocontr")))
								.Item("ec_unmis") = strUnmis

								.Item("ec_colli") = sca
								.Item("ec_quant") = sca
								' The price goes to ec_preziva when the document type works
								' VAT-inclusive, and to ec_prezzo otherwise.
								If bDatiTipobfScorporo = False Then
									.Item("ec_prezzo") = dprz
								Else
									.Item("ec_preziva") = dprz
								End If

								.Item("ec_stasino") = strStasinoTmp
								' SE IMPOSTATO CODICE IVA ESENTE CORPO, LO USO AL POSTO DEL CODICE IVA DI RIGA
								If Not nCodeseClie = 0 Then
									.Item("ec_codiva") = nCodeseClie
								Else
									.Item("ec_codiva") = dtrRighe.Item("nnr_codiva")
								End If
								.Item("ec_ricimp") = strFlstat
								.Item("ec_provv") = dProvv
								.Item("ec_flelab") = "N"
								.Item("ec_flcom") = "N"
								.Item("ec_provv2") = dProvv2
								.Item("ec_codcfam") = strCodcfam

								If bOpzFamDiRiga Then
									If oCldFaca.ValCodiceDb(.Item("ec_codart").ToString, strDittaCorrente, "ARTICO", "S", "", dtmpTemp, "", "", "") Then
										If dtmpTemp.Rows.Count > 0 Then
											.Item("ec_codcfam") = dtmpTemp.Rows(0).Item("ar_famprod")
										End If
									End If
								End If

								.Item("ec_commeca") = dtrRinnovi.Item("nnc_commeca")
								If CLN__STD.NTSCStr(dtrRinnovi.Item("nnr_tpdetcan")) = "A" And CLN__STD.NTSCInt(dtrRinnovi.Item("nnc_codcena")) = 0 Then
									' SE IL TIPO DETTAGLIO E' "SOLO ARTICOLO", NON ASSEGNIAMO IL CENTRO DI RICAVO
								Else
									.Item("ec_codcena") = dtrRinnovi.Item("nnc_codcena")
								End If

								.Item("ec_vprovv") = dVprovv
								.Item("ec_vprovv2") = dVprovv2
								.Item("ec_ump") = strUMP
								.Item("ec_ultagg") = Now
								.Item("ec_perqta") = dPerqta
								.Item("ec_flkit") = strFlkit
								.Item("ec_datini") = strDatini
								.Item("ec_datfin") = strDatfin

							End With

							' A row that fails to be written or saved is deleted before returning
							' False. Lines saved earlier in this call stay in the document.
							If Not ScriviRigaCreaDocumento_Pers(oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1), dtrRinnovi, dtrRighe) Then
								'Vado a mettere in errore
								oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1).Delete()

								AggiungiRighePerScaglioni = False
								Exit Function
							End If

							'verifica salvataggio
							If Not oCleBoll.RecordSalva(oCleBoll.dttEC.Rows.Count - 1, False, Nothing) Then
								oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1).Delete()

								AggiungiRighePerScaglioni = False

								Exit Function


							End If

							' The pair of reading lines is written after every tier line, so a
							' meter with both tiers priced shows its readings twice.
							If bStampaContatoriInDoc = True Then

								If bNuovoCalcoloContatori Then
									bNuovaLettura = oCldFaca.GetNnmatrcontUltime2Letture(strDittaCorrente, dtrRighe, lConto, dtTemp, bNuovoCalcoloContatori, strDataLettura, strFat22)
								Else
									bNuovaLettura = Not strDat2 = ""
								End If

								If bNuovaLettura Then
									For lRighe = 0 To 1
										nRiga = nRiga + 1
										strCodartTmp = ""
										Select Case NTSCStr(dtrRinnovi.Item("nnr_tpdetcan"))
											Case "M", "S"
												strCodartTmp = Trim(NTSCStr(dtrRinnovi.Item("nnc_cartcanas")))
											Case "A"
												strCodartTmp = Trim(NTSCStr(dtrRighe.Item("nnr_cartcanas")))
										End Select
										If strCodartTmp = "" Then
											strCodartTmp = strDatiCodart
										End If


										If Not oCleBoll.AggiungiRigaCorpo(False, strCodartTmp, nFase, 0, nDatiCausale, nDatiMagaz) Then
											' ROLLBACK       '
											AggiungiRighePerScaglioni = False
											Exit Function
										End If
										With oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1)
											.Item("ec_magaz2") = 0
											.Item("ec_causale2") = 0
											If bNuovoCalcoloContatori Then
												If lRighe = 0 Then
													' In the new mode, row 1 of dtTemp is printed first
													' and row 0 second. Both rows must exist whenever
													' bNuovaLettura is True. Index i selects the meter
													' column.
													strTmp = "Lett. al " & NTSCDate(dtTemp.Rows(1).Item("mc_dataril")).ToShortDateString & ": " & NTSCStr(dtTemp.Rows(1).Item("mc_cont" & NTSCStr(i + 1)))
												Else
													strTmp = "Lett. al " & NTSCDate(dtTemp.Rows(0).Item("mc_dataril")).ToShortDateString & ": " & NTSCStr(dtTemp.Rows(0).Item("mc_cont" & NTSCStr(i + 1)))
												End If
											Else
												' The old mode prints the start reading (strDat2,
												' dprzTemp1) and then the end reading (strDat1,
												' prz0).
												If lRighe = 0 Then
													strTmp = "Lett. al " & strDat2 & ": " & dprzTemp1(i)
												Else
													strTmp = "Lett. al " & strDat1 & ": " & prz0(i)
												End If
											End If
											.Item("ec_descr") = strTmp
											.Item("ec_controp") = dtrRighe.Item("nnr_controp")
											.Item("ec_contocontr") = CLN__STD.NTSCStr(IIf(Not CLN__STD.NTSCInt(dtrRighe.Item("nnr_contocontr")) = 0, dtrRighe.Item("nnr_contocontr"), dtrRinnovi.Item("nnc_contocontr")))
											.Item("ec_unmis") = strUnmis
											' SE IMPOSTATO CODICE IVA ESENTE CORPO, LO USO AL POSTO DEL CODICE IVA DI RIGA
											If Not nCodeseClie = 0 Then
												.Item("ec_codiva") = nCodeseClie
											Else
												.Item("ec_codiva") = dtrRighe.Item("nnr_codiva")
											End If
											.Item("ec_flelab") = "N"
											.Item("ec_flcom") = "N"
											.Item("ec_ricimp") = strFlstat
											.Item("ec_codcfam") = strCodcfam

											If bOpzFamDiRiga Then
												If oCldFaca.ValCodiceDb(.Item("ec_codart").ToString, strDittaCorrente, "ARTICO", "S", "", dtmpTemp, "", "", "") Then
													If dtmpTemp.Rows.Count > 0 Then
														.Item("ec_codcfam") = dtmpTemp.Rows(0).Item("ar_famprod")
													End If
												End If
											End If

											.Item("ec_commeca") = dtrRinnovi.Item("nnc_commeca")
											If CLN__STD.NTSCStr(dtrRinnovi.Item("nnr_tpdetcan")) = "A" And CLN__STD.NTSCInt(dtrRinnovi.Item("nnc_codcena")) = 0 Then
												' SE IL TIPO DETTAGLIO E' "SOLO ARTICOLO", NON ASSEGNIAMO IL CENTRO DI RICAVO
											Else
												.Item("ec_codcena") = dtrRinnovi.Item("nnc_codcena")
											End If

											.Item("ec_ump") = strUMP
											.Item("ec_ultagg") = Now
											.Item("ec_perqta") = dPerqta
											.Item("ec_flkit") = strFlkit
											.Item("ec_datini") = strDatini
											.Item("ec_datfin") = strDatfin
											' Reading lines are informational and carry no price
											' in any price field.
											.Item("ec_prezzo") = 0
											.Item("ec_preziva") = 0
											.Item("ec_prezvalc") = 0

										End With


										If Not ScriviRigaCreaDocumento_Pers(oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1), dtrRinnovi, dtrRighe) Then
											'Vado a mettere in errore
											oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1).Delete()
											AggiungiRighePerScaglioni = False
											Exit Function
										Else


											'verifica salvataggio
											If Not oCleBoll.RecordSalva(oCleBoll.dttEC.Rows.Count - 1, False, Nothing) Then
												oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1).Delete()
												AggiungiRighePerScaglioni = False
												Exit Function
											End If

										End If

									Next lRighe
								End If
							End If

						End If
					End If
				Next n
			Next i
			AggiungiRighePerScaglioni = True
			Exit Function

		Catch Err As Exception
			' When the error is raised as a remote event rather than thrown, the function returns
			' the default False.
			If CLN__STD.GestErrorCallThrow Then
				Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
			End If
		Finally
			' The Finally block runs on every Exit Function above, including the early True
			' returns.
			dtTemp.Clear()
			dtTemp.Dispose()

			dtmpTemp.Clone()
			dtmpTemp.Dispose()

		End Try

	End Function

End Class
