Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports Bnsblink

Partial Public Class CLEVEBOLL
	Inherits CLEMGDOCU
	
	
	Public Overridable Function Nufe_CollegaRigaOrdineCorpo_MatchPercentualeDesccr(ByRef dsOut As DataSet) As Boolean
		Try
			' Le colonne di confronto
			' per la percentuale di computo
			dsOut.Tables("MOVORD").Columns.Add("xx_perccomp", GetType(Decimal))
			' per il codice articolo (==)
			dsOut.Tables("MOVORD").Columns.Add("xx_matchcodart", GetType(Integer))
			' per il cod. IVA (==)
			dsOut.Tables("MOVORD").Columns.Add("xx_matchcodiva", GetType(Integer))
			' per la contropartita (==)
			dsOut.Tables("MOVORD").Columns.Add("xx_matchcontrop", GetType(Integer))
			' per l'aliquota (==)
			dsOut.Tables("MOVORD").Columns.Add("xx_matchaliq", GetType(Integer))
			' per la UM (== su <unmis> o <ump>)
			dsOut.Tables("MOVORD").Columns.Add("xx_matchunmis", GetType(Integer))
			' totale criteri di match
			dsOut.Tables("MOVORD").Columns.Add("xx_totmatch", GetType(Integer))
			' la compatibilita' come percentuale di matching
			dsOut.Tables("MOVORD").Columns.Add("xx_compatibilita", GetType(Decimal))
			
			' This is the number of match criteria (item code, unit, VAT code, account, rate) and
			' the divisor for the criteria percentage below. If a criterion is added or removed,
			' this must change with it.
			Dim I As Integer = 5
			Dim K As Integer
			Dim nTotOrdScanTypes As Integer = 1
			' The value -1 adds a second pass that accepts order lines with greater quantity and
			' value.
			If nAggiungiOrdiniQtaSuperiore_FE = -1 Then
				nTotOrdScanTypes = 2
			End If
			For nScan As Integer = 1 To nTotOrdScanTypes
				' scansiono tutte le righe dei file sorgente
				For Each dtrFEmovmag As DataRow In dsOut.Tables("FEMOVMAG").Rows
					
					Dim strFilter As String = ""
					
					If nScan = 1 Then
						' Pass 1 needs an exact quantity (or colli) and a value rounded to 2
						' decimals. An invoice quantity of 0 with a nonzero amount matches order
						' lines of quantity 1.
						strFilter = strFilter & "((" & "mo_colli <> 0 and mo_colli = " & CDblSQL(NTSCDec(dtrFEmovmag("xx_fequant"))) & ") " & "or mo_quant = " & CDblSQL(NTSCDec(dtrFEmovmag("xx_fequant"))) & " " & "or (" & CDblSQL(NTSCDec(dtrFEmovmag("xx_fequant"))) & " = 0 " & "and " & CDblSQL(If(bNufeFt_IsSemplificata, NTSCDec(dtrFEmovmag("xx_feimponib")), NTSCDec(dtrFEmovmag("xx_feprztot")))) & " <> 0 and mo_quant = 1)) and "
						If bNufeFt_IsSemplificata Then
							strFilter = strFilter & "mo_valoremm = " & CDblSQL(ArrDbl(NTSCDec(dtrFEmovmag("xx_feimponib")), 2)) & " "
						Else
							strFilter = strFilter & "mo_valoremm = " & CDblSQL(ArrDbl(NTSCDec(dtrFEmovmag("xx_feprztot")), 2)) & " "
						End If
					Else
						strFilter = strFilter & "((" & "mo_colli <> 0 and mo_colli >= " & CDblSQL(NTSCDec(dtrFEmovmag("xx_fequant"))) & ") " & "or mo_quant >= " & CDblSQL(NTSCDec(dtrFEmovmag("xx_fequant"))) & " " & "or (" & CDblSQL(NTSCDec(dtrFEmovmag("xx_fequant"))) & " = 0 " & "and " & CDblSQL(If(bNufeFt_IsSemplificata, NTSCDec(dtrFEmovmag("xx_feimponib")), NTSCDec(dtrFEmovmag("xx_feprztot")))) & " <> 0 and mo_quant = 1)) and "
						If bNufeFt_IsSemplificata Then
							strFilter = strFilter & "mo_valoremm >= " & CDblSQL(ArrDbl(NTSCDec(dtrFEmovmag("xx_feimponib")), 2)) & " "
						Else
							strFilter = strFilter & "mo_valoremm >= " & CDblSQL(ArrDbl(NTSCDec(dtrFEmovmag("xx_feprztot")), 2)) & " "
						End If
					End If
					
					Dim dtrMOVORDfiltro() As DataRow = dsOut.Tables("MOVORD").Select(strFilter)
					
					Dim dtMOVORD As DataTable = dsOut.Tables("MOVORD").Clone
					' creo una copia della tabella che contiene gli ordini
					' che soddisfano i criteri generali di match
					' cosi' posso correggere la copia senza alterare l'originale
					
					' scansiono tutti gli ordini che rispettano le condizioni generiche di collegamento
					' valutando la "vicinanza" delle descrizioni degli articoli
					For Each dtrMOVORD As DataRow In dtrMOVORDfiltro
						' Order rows are scored again for every invoice line, so all score columns
						' are reset first. With two empty descriptions, similarity stays 0.
						dtrMOVORD("xx_perccomp") = 0
						' calcolo la distanza tra le descrizioni dell'ordine e della FE
						Dim dDepth As Decimal = ComputeDistance_P(NTSCStr(dtrFEmovmag("xx_fedesart")), NTSCStr(dtrMOVORD("mo_descr")))
						' e la rapporto alla lunghezza della descrizione piu' lunga
						Dim nLenMax As Integer = Math.Max(NTSCStr(dtrFEmovmag("xx_fedesart")).Length, NTSCStr(dtrMOVORD("mo_descr")).Length)
						' calcolo la percentuale di "vicinanza" tra le descrizioni dell'ordine e della FE
						If nLenMax > 0 Then dtrMOVORD("xx_perccomp") = (1 - (dDepth / nLenMax)) * 100

						dtrMOVORD("xx_matchcodart") = 0
						dtrMOVORD("xx_matchcodiva") = 0
						dtrMOVORD("xx_matchcontrop") = 0
						dtrMOVORD("xx_matchaliq") = 0
						dtrMOVORD("xx_matchunmis") = 0
						dtrMOVORD("xx_totmatch") = 0
						dtrMOVORD("xx_compatibilita") = 0
						' Rows below the similarity threshold are never candidates, whatever their
						' other matches.
						If NTSCDec(dtrMOVORD("xx_perccomp")) >= dPercentualeCorrispondenzaDescrizione_FE Then
							' controllo il codice articolo
							If NTSCStr(dtrFEmovmag("xx_fecodart")).Trim <> "" Then
								If NTSCStr(dtrMOVORD("mo_codart")) = NTSCStr(dtrFEmovmag("xx_fecodart")) Then
									dtrMOVORD("xx_matchcodart") = 1
								End If
							End If
							' controllo l'unita' di misura
							If NTSCStr(dtrFEmovmag("xx_feunmis")).Trim <> "" Then
								' The unit matches either the order line's unit or its mo_ump.
								If NTSCStr(dtrMOVORD("mo_unmis")) = NTSCStr(dtrFEmovmag("xx_feunmis")) OrElse NTSCStr(dtrMOVORD("mo_ump")) = NTSCStr(dtrFEmovmag("xx_feunmis")) Then
									dtrMOVORD("xx_matchunmis") = 1
								End If
							End If
							' controllo il codice IVA
							If NTSCInt(dtrFEmovmag("xx_fecodiva")) <> 0 Then
								If NTSCInt(dtrMOVORD("mo_codiva")) = NTSCInt(dtrFEmovmag("xx_fecodiva")) Then
									dtrMOVORD("xx_matchcodiva") = 1
								End If
							End If
							' controllo la contropartita
							If NTSCInt(dtrFEmovmag("xx_fecontrop")) <> 0 Then
								If NTSCInt(dtrMOVORD("mo_controp")) = NTSCInt(dtrFEmovmag("xx_fecontrop")) Then
									dtrMOVORD("xx_matchcontrop") = 1
								End If
							End If
							' controllo l'aliquota
							If NTSCDec(dtrMOVORD("xx_aliq")) = NTSCDec(dtrFEmovmag("xx_fealiq")) Then
								' Unlike the other criteria, the rate is compared even when the
								' invoice value is zero, so zero on both sides counts as a match.
								dtrMOVORD("xx_matchaliq") = 1
							End If
							dtrMOVORD("xx_totmatch") = NTSCInt(dtrMOVORD("xx_matchcodart")) + NTSCInt(dtrMOVORD("xx_matchunmis")) + NTSCInt(dtrMOVORD("xx_matchcodiva")) + NTSCInt(dtrMOVORD("xx_matchcontrop")) + NTSCInt(dtrMOVORD("xx_matchaliq"))
							' calcolo la compatibilita'
							Dim dTotMatchPerc As Decimal = (NTSCDec(dtrMOVORD("xx_totmatch")) * 100) / I
							' Compatibility weighs description similarity at 70% and the criteria
							' at 30%. Example: similarity 80 with 3 of 5 criteria matched gives
							' 80*0.7 + 60*0.3 = 74.
							dtrMOVORD("xx_compatibilita") = ((NTSCDec(dtrMOVORD("xx_perccomp")) * 70) / 100) + ((dTotMatchPerc * 30) / 100)
							
							' aggiungo la riga solo se ha una percentuale di corrispondenza superiore o uguale a quella richiesta
							dtMOVORD.ImportRow(dtrMOVORD)
						End If
					Next
					
					' se c'e' almeno un candidato, inserisco quello (il primo) che ha la maggiore
					' compatibilita', la maggiore percentuale di corrispondenza, il maggior numero di corrispondenze
					Dim strOrderBy As String = "xx_compatibilita desc, " & "xx_perccomp desc, " & "xx_totmatch desc, " & "xx_matchcodart desc, " & "xx_matchunmis desc, " & "xx_matchcodiva desc, " & "xx_matchcontrop desc, " & "xx_matchaliq desc, " & "mo_datconsor"
					' Ties on every score fall back to the earliest mo_datconsor.
					Dim dtrMOVORDcandidate() As DataRow = dtMOVORD.Select("", strOrderBy)
					
					' se ho dei candidati
					' controllo che non siano già collegati
					For K = 0 To dtrMOVORDcandidate.Length - 1
						
						' verifico che la riga non sia già collegata
						If dsOut.Tables("MOVMAG").Select("mm_ortipo = " & CStrSQL(dtrMOVORDcandidate(K)("mo_tipork")) & " and " & "mm_oranno = " & NTSCInt(dtrMOVORDcandidate(K)("mo_anno")) & " and " & "mm_orserie = " & CStrSQL(dtrMOVORDcandidate(K)("mo_serie")) & " and " & "mm_ornum = " & NTSCInt(dtrMOVORDcandidate(K)("mo_numord")) & " and " & "mm_orriga = " & NTSCInt(dtrMOVORDcandidate(K)("mo_riga")) & " and " & "xx_idcoll <> '' and xx_idcoll is not null").Length > 0 Then
							' riga già collegata
							' nessuna azione richiesta
						Else
							' Pass 1 links only the first candidate not already linked, then
							' leaves the loop. Pass 2 adds every unlinked candidate.
							If nScan = 1 Then
								' la riga non è collegata
								' aggiungo la riga come collegamento
								Nufe_AggiungiRigaCorpo(dsOut, dtrFEmovmag, dtrMOVORDcandidate(K), False)
								
								' se devo riportare le altre righe ordine
								If nRiportaRigheOrdAutoColl_FE = -1 AndAlso dtrMOVORDcandidate.Length > 1 Then
									For J As Integer = 0 To dtrMOVORDcandidate.Length - 1
										If J = K Then
											' ok la riga e' gia' aggiunta
											' continuo solo per le rimanenti
											Continue For
										End If
										Nufe_AggiungiRigaCorpo(dsOut, dtrFEmovmag, dtrMOVORDcandidate(J), True)
									Next
								End If
								Exit For
								
							Else
								Nufe_AggiungiRigaCorpo(dsOut, dtrFEmovmag, dtrMOVORDcandidate(K), True)
							End If
						End If
					Next
				Next
			Next
			
			Return True
			
		Catch ex As Exception
			' After GestErr the function returns False.
			GestErr(ex, Me, "")
		End Try
	End Function
	
	''' <summary>
	''' This links an invoice line and a warehouse line by storing each one's row number in the
	''' other. Multiple links are kept as a ";" list.
	''' </summary>
	Public Overridable Function Nufe_ImpostaCollegamento(ByRef dtrRigaFE As DataRow, ByRef dtrRigaMagaz As DataRow) As Boolean
		Dim nCollegaRiga As Integer = 0
		Try
			' When both sides are empty, the link is set without asking.
			If NTSCStr(dtrRigaFE("xx_feidcoll")).Trim = "" AndAlso NTSCStr(dtrRigaMagaz("xx_idcoll")).Trim = "" Then
				' se sono vuoti metto i nuovi collegamenti
				dtrRigaFE("xx_feidcoll") = NTSCStr(dtrRigaMagaz("mm_riga"))
				dtrRigaMagaz("xx_idcoll") = NTSCStr(dtrRigaFE("xx_feriga"))
			Else
				' ok ci sono dei collegamenti preesistenti
				Select Case nChiediConfCollegaRiga_FE
					Case -1
						Dim ris As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 132161353242413056, "Aggiungere il collegamento alla riga selezionata ai collegamenti già definiti (Sì) o sostituirlo (No)?"))
						ThrowRemoteEvent(ris)
						If ris.RetValue = "YES" Then
							' si => aggiungo il collegamento
							dtrRigaFE("xx_feidcoll") = NTSCStr(dtrRigaFE("xx_feidcoll")) & If(NTSCStr(dtrRigaFE("xx_feidcoll")).Trim = "", "", ";") & NTSCStr(dtrRigaMagaz("mm_riga"))
							dtrRigaMagaz("xx_idcoll") = NTSCStr(dtrRigaMagaz("xx_idcoll")) & If(NTSCStr(dtrRigaMagaz("xx_idcoll")).Trim = "", "", ";") & NTSCStr(dtrRigaFE("xx_feriga"))
						Else
							' no => sostituisco il collegamento
							If Not Nufe_CancellaCollegamento(dtrRigaFE, dtrRigaMagaz) Then
								Return False
							End If
							dtrRigaFE("xx_feidcoll") = NTSCStr(dtrRigaMagaz("mm_riga"))
							dtrRigaMagaz("xx_idcoll") = NTSCStr(dtrRigaFE("xx_feriga"))
						End If
					Case 1
						' aggiungi
						dtrRigaFE("xx_feidcoll") = NTSCStr(dtrRigaFE("xx_feidcoll")) & If(NTSCStr(dtrRigaFE("xx_feidcoll")).Trim = "", "", ";") & NTSCStr(dtrRigaMagaz("mm_riga"))
						dtrRigaMagaz("xx_idcoll") = NTSCStr(dtrRigaMagaz("xx_idcoll")) & If(NTSCStr(dtrRigaMagaz("xx_idcoll")).Trim = "", "", ";") & NTSCStr(dtrRigaFE("xx_feriga"))
					Case 2
						' sostituisci
						If Not Nufe_CancellaCollegamento(dtrRigaFE, dtrRigaMagaz) Then
							Return False
						End If
						dtrRigaFE("xx_feidcoll") = NTSCStr(dtrRigaMagaz("mm_riga"))
						dtrRigaMagaz("xx_idcoll") = NTSCStr(dtrRigaFE("xx_feriga"))
				End Select
			End If
			
			' correggo i collegamenti
			If Not Nufe_CorreggiCollegamenti(dtrRigaFE, dtrRigaMagaz) Then
				Return False
			End If
			
			' verifico il prezzo totale
			If Not Nufe_VerificaPrezzoTotale() Then
				Return False
			End If
			
			Return True
			
		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Function
	
	Public Overridable Function Nufe_ProponiSpezzaRigaInCollegamento(ByVal dtrRigaFE As DataRow, ByVal dtrRigaMagaz As DataRow) As Boolean
		' The setting is saved here so that Finally can always restore it.
		Dim nSpezzaRigaCopiaCollegamentoOrig As Integer = nSpezzaRigaCopiaCollegamento_FE
		Try
			' A value of 0 turns the proposal off.
			If nCollegaRigheSpezzaPerPrezzo_FE = 0 Then
				Return True
			End If
			' Nothing makes this Decimal 0, so the sum starts from zero.
			Dim dPrezzoTotRighePrecadenetiFE As Decimal = Nothing
			If Not bNufeFt_IsSemplificata Then
				' The ";" link list is turned into a comma list for the IN filter.
				Dim drDaCollegaMagaz() As DataRow = dsSharedNufe.Tables("MOVMAG").Select("mm_riga IN (" & NTSCStr(dtrRigaFE("xx_feidcoll")).Replace(";", ",") & ")")
				For Each dtrRowPrec As DataRow In drDaCollegaMagaz
					dPrezzoTotRighePrecadenetiFE += NTSCDec(dtrRowPrec("mm_prztot"))
				Next
				dPrezzoTotRighePrecadenetiFE -= NTSCDec(dtrRigaFE("xx_feprztot"))
			Else
				' For simplified invoices, the invoice line's xx_feimponib is subtracted instead.
				dPrezzoTotRighePrecadenetiFE = NTSCDec(dsSharedNufe.Tables("MOVMAG").Compute("SUM(mm_prztot)", "mm_riga IN (" & NTSCStr(dtrRigaFE("xx_feidcoll")).Replace(";", ",") & ")"))
				dPrezzoTotRighePrecadenetiFE -= NTSCDec(dtrRigaFE("xx_feimponib"))
			End If
			
			
			' Splitting is proposed only when the amount is positive and the line total is more
			' than 0.01 above it.
			If dPrezzoTotRighePrecadenetiFE > 0 AndAlso Convert.ToDouble(NTSCDec(dtrRigaMagaz("mm_prztot")) - dPrezzoTotRighePrecadenetiFE) > 0.01 Then
				' The split quantity is the part of the order line whose value exceeds the amount
				' computed above. Example: quant 10, total 100, amount 40 gives 10 - 4 = 6. The
				' check above guarantees mm_prztot is positive here.
				Dim dSpezzaQuant As Decimal = NTSCDec(dtrRigaMagaz("mm_quant")) - ((dPrezzoTotRighePrecadenetiFE * NTSCDec(dtrRigaMagaz("mm_quant"))) / NTSCDec(dtrRigaMagaz("mm_prztot")))
				' If the unit of measure's rounding would change the quantity, nothing is
				' proposed.
				If dSpezzaQuant <> ArrQtaDaUM(strDittaCorrente, NTSCStr(dtrRigaMagaz("mm_ump")), dSpezzaQuant) Then
					Return True
				End If
				Dim ris As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 132164726339953418, "La riga d'ordine corrente ha un prezzo totale superiore a quello" & vbCrLf & "della riga di fattura elettronica ad essa associata." & vbCrLf & "Vuoi spezzare tale riga per la quantità (|" & dSpezzaQuant.ToString & "|)" & vbCrLf & "necessaria ad avere un prezzo totale uguale a quello della riga di fattura elettronica?"))
				' The value 1 asks the user, and -1 splits without asking. Other nonzero values
				' neither ask nor set YES.
				If nCollegaRigheSpezzaPerPrezzo_FE = 1 Then
					' chiedi
					ThrowRemoteEvent(ris)
				ElseIf nCollegaRigheSpezzaPerPrezzo_FE = -1 Then
					' spezza
					ris.RetValue = "YES"
				End If
				If ris.RetValue = "YES" Then
					' la copia del collegamento, se attiva, durante lo spezzamento
					' non deve spezzare di nuovo righe gia' spezzate
					' quindi la disattivo temporaneamente
					nSpezzaRigaCopiaCollegamentoOrig = nSpezzaRigaCopiaCollegamento_FE
					nSpezzaRigaCopiaCollegamento_FE = 0
					If Not Nufe_SpezzaRiga(dtrRigaMagaz, dSpezzaQuant) Then
						Return False
					End If
					nSpezzaRigaCopiaCollegamento_FE = nSpezzaRigaCopiaCollegamentoOrig
				End If
			End If
			Return True
			
		Catch ex As Exception
			GestErr(ex, Me, "")
		Finally
			' The setting is restored even when the split fails or throws.
			nSpezzaRigaCopiaCollegamento_FE = nSpezzaRigaCopiaCollegamentoOrig
		End Try
	End Function
End Class
