' Computes the matured share of agents' commissions (pv_impvmat) in provvig for one company up to
' a processing date, following each agent's tb_tippro rule from tabcage, and releases suspended
' rows once their receivables close. Elabora loops over agents, evaluates their rows in memory
' against scaden, writes each row back by pv_progr and logs the agents processed. Sblocca turns
' pv_flag 'I' rows back to 'N'. The IncassatoNew methods apply similar rules as set-based UPDATEs,
' where IncassatoNewAggDatScadEffSuRB fills pv_scflsaldato and pv_datscadeff for
' IncassatoNewAggMaturatoSuRB to read. TestPreElabora_1 and TestPreElabora_2 replay the rules
' without writing and return False when a row would mature negative.
Imports System.Text
Imports System.Reflection
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLASS
Imports SytaVan.CLD__CLASS

Imports SytaVan.CLDMODGEN
Imports SytaVan.CLDPRGSPV

''' <summary>
''' Every method wraps its work in Try and rethrows any exception as an NTSException built by
''' GestError. Where a query is involved, the last SQL text assigned to strSQL is passed along, so
''' the statement that was being prepared or run when the failure happened travels with the error.
''' </summary>
Public Class CLDPRELMP
	Inherits CLD__BASE
#Region "Public Function"

       ' ***********************************************************************************************
	'	Elabora 
	' ***********************************************************************************************
	Overridable Function Elabora(
		ByVal strDitta As String, _
		ByVal strNomeTabella As String, _
		ByVal strData As String, _
		ByVal bSblocca As Boolean, _
		ByVal bMaturaSoloRDTotInc As Boolean, _
		ByRef nAgentiElaborati As Integer) As Boolean
		' Shorter overload kept for callers that do not know about bProvvig2. It forwards
		' everything to the full overload with bProvvig2 = False, so agents of type 'I' always get
		' the receipt-based calculation on this path. nAgentiElaborati is passed ByRef straight
		' through and ends up holding the count set by the full overload.
		Try


			Return Elabora(strDitta, strNomeTabella, strData, bSblocca, bMaturaSoloRDTotInc, nAgentiElaborati, False)

		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))

		End Try
	End Function

	''' <summary>
	''' Full calculation. For each agent of the company it loads the candidate provvig rows, sets
	''' pv_impvmat in memory according to tb_tippro ('F', 'M', 'I', 'T'), then issues one UPDATE per
	''' loaded row with the new amount and maturation date. Returns True when done, including when
	''' the company has no agents. strNomeTabella is not read by this overload.
	''' </summary>
	Overridable Function Elabora(
		ByVal strDitta As String, _
		ByVal strNomeTabella As String, _
		ByVal strData As String, _
		ByVal bSblocca As Boolean, _
		ByVal bMaturaSoloRDTotInc As Boolean, _
		ByRef nAgentiElaborati As Integer, _
		ByVal bProvvig2 As Boolean) As Boolean

		Dim dtb As DataTable					' Tabella provvig
		Dim dtbScad As DataTable				' Scadenze d effetti
		Dim dtbCage As DataTable				' Elenco agenti
		' Working amounts for the 'I' receipt-based branch: invoice total, invoice total net of
		' free goods and suspended amount, collected amount, and the effective collected base used
		' for the proportional share. They are reassigned for every row, so no value carries over
		' between rows except through the explicit resets below.
		Dim dblTotFat As Decimal
		Dim dblTotIva As Decimal
		Dim dblIncas As Decimal
		Dim dblTotFatEff As Decimal
		' dblPropProv is the fraction of the commission already paid (pv_impvpag / pv_provv),
		' dblImpPro the row's full commission, and dblImpPro3 the matured amount computed for
		' receipt-based rows.
		Dim dblPropProv As Decimal
		Dim dblImpPro As Decimal
		Dim dblImpPro3 As Decimal
		Dim dblScadSosp As Decimal
		Dim strMsg As String
		Dim strSQL As String = ""
		' dblTotOmagRata holds the free-goods total taken from the first instalment row of the
		' same document. It is reset to 0 before each receipt-based row, so a row without
		' pv_totomag never inherits a previous row's value.
		Dim dblTotOmagRata As Decimal

		Dim dtbProvvigRata As DataTable
		Dim bEscludiAccontiInElab As Boolean

		Dim objDataProvvig As CLDPRGSPV

		objDataProvvig = New CLDPRGSPV()

		dtb = New DataTable()
		dtbScad = New DataTable()
		dtbCage = New DataTable()
		dblTotOmagRata = 0
		dblScadSosp = 0

		dtbProvvigRata = New DataTable()

		' Impostazioni da risorse
		bEscludiAccontiInElab = CBool(GetSettingBus("BSPRELMP", "OPZIONI", ".", "EscludiAccontiInElab", "0", " ", "0"))

		Try
               Dim Myret As Object = Nothing
               ' Packs the arguments into an ArrayList so a customised implementation can read and
               ' change them. Position 5 is nAgentiElaborati, which is why the ByRef count is read
               ' back from index 5 when the custom call handles the work and its result is
               ' returned instead of running the standard code.
               Dim MyArgs() As Object = New Object() {strDitta, strNomeTabella, strData, bSblocca, bMaturaSoloRDTotInc, nAgentiElaborati, bProvvig2}
               Dim _old_Elabora As New ArrayList(MyArgs)
               If CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod, _old_Elabora, Myret) Then
                   nAgentiElaborati = NTSCInt(_old_Elabora(5))
                   Return CBool(Myret)
               End If

			' The CLDPRGSPV instance is initialised with the same application object as this class
			' before any database work starts.
			objDataProvvig.Init(oApp)

			' Start of the activity-log text. One line per processed agent is appended inside the
			' agent loop and the run parameters are appended after it, so the header must be built
			' before the loop.
			strMsg = oApp.Tr(Me, 128733741050312500, "Elaborazione delle provvigioni maturate") & vbCrLf & vbCrLf & _
			oApp.Tr(Me, 128733689142968750, " - Agenti elaborati................................:") & " " & vbCrLf

			' ------------------------------------------------------------------
			' Carica la tabella agenti
			' ------------------------------------------------------------------
			strSQL = "SELECT tb_codcage, tb_descage, tb_tippro, tb_giorni " & _
					 "FROM tabcage " & _
					 "WHERE codditt = " & CStrSQL(strDitta)

			' Only code, description, maturation type (tb_tippro) and grace days (tb_giorni) are
			' needed. The Select Case below is keyed on tb_tippro and the time-based rules add
			' tb_giorni days to a date.
			dtbCage = OpenRecordset(strSQL)

			' Se non esiste la tabella esco
			If dtbCage.Rows.Count = 0 Then Return True

			' ------------------------------------------------------------------
			' Carica la tabella provvigioni
			' ------------------------------------------------------------------
			nAgentiElaborati = 0
			' One pass per agent. nAgentiElaborati was zeroed just before, so it counts only
			' agents of this run that had at least one candidate row, not rows updated.
			For nAgenti As Integer = 0 To dtbCage.Rows.Count - 1

				' Candidate rows: origins other than 'X', 'T' and 'Z' (also excluding 'A' and 'B'
				' when the EscludiAccontiInElab setting is on), plus origin 'T' rows whose
				' pv_totfatt is 0. Rows with zero sign are skipped, and only pv_flag 'N' rows are
				' taken, so suspended 'I' rows stay out until Sblocca releases them.
				strSQL = "SELECT * FROM provvig " & _
						 "WHERE codditt = " & CStrSQL(strDitta) & " AND " & _
						 "pv_codage = " & NTSCInt(dtbCage.Rows(nAgenti)("tb_codcage")) & " AND " & _
						 "((pv_origine NOT IN ('X', 'T', 'Z'" & IIf(bEscludiAccontiInElab, ", 'A', 'B'", "").ToString & ")) OR (pv_origine IN ('T') AND pv_totfatt = 0)) AND pv_segno <> 0 AND pv_flag = 'N'"

				' For receipt-based agents ('I' and 'T') rows with pv_tippaga >= 3 are loaded
				' whatever their due date, because their maturation is decided by collected
				' amounts or settlement dates. Rows with pv_tippaga < 3, and every row of other
				' agent types, must be due on or before strData.
				If NTSCStr(dtbCage.Rows(nAgenti)("tb_tippro")) = "I" Or NTSCStr(dtbCage.Rows(nAgenti)("tb_tippro")) = "T" Then
					strSQL = strSQL & " AND ((pv_datscad <= " & CDataSQL(strData) & " AND pv_tippaga < 3) OR pv_tippaga >= 3)"
				Else
					strSQL = strSQL & " AND pv_datscad <= " & CDataSQL(strData)
				End If

				dtb = OpenRecordset(strSQL)

				' An agent with no candidate rows gets no UPDATEs, no log line and is not counted.
				If dtb.Rows.Count > 0 Then

					For nRef As Integer = 0 To dtb.Rows.Count - 1

						' Importo provvisorio 
						dblImpPro = NTSCDec(dtb.Rows(nRef)("pv_provv"))

						' A tb_tippro value outside these four cases leaves pv_impvmat as it was
						' loaded, but the row is still written back below, so its pv_datmatu is
						' recomputed from that unchanged amount.
						Select Case NTSCStr(dtbCage.Rows(nAgenti)("tb_tippro"))
							Case "F"
								' Maturato totale   
								dtb.Rows(nRef)("pv_impvmat") = dblImpPro

							' Time-based: the full commission matures once the due date plus
							' tb_giorni days has been reached. With tb_giorni = 30, a row due on
							' day D matures when strData is D + 30 or later; before that its
							' pv_impvmat is left as loaded, not reset to 0.
							Case "M"
								' Maturato a tempo
								If DateAdd("d", NTSCInt(dtbCage.Rows(nAgenti)("tb_giorni")), NTSCDate(dtb.Rows(nRef)("pv_datscad"))) <= NTSCDate(strData) Then
									If NTSCDec(dtb.Rows(nRef)("pv_impvmat")) <> dblImpPro Then
										dtb.Rows(nRef)("pv_impvmat") = dblImpPro
									End If
								End If


							' With bProvvig2 True this whole branch is skipped, so 'I' agents keep
							' their stored pv_impvmat and are only rewritten unchanged below.
							Case "I"
								' Maturato ad incassato
								If bProvvig2 = False Then
									' Rows with pv_tippaga < 3 follow the same due date plus
									' tb_giorni rule as 'M'; rows with pv_tippaga >= 3 mature in
									' proportion to what the customer has actually paid.
									If NTSCInt(dtb.Rows(nRef)("pv_tippaga")) < 3 Then
										'Fattura di acconto impegnata
										If DateAdd("d", NTSCInt(dtbCage.Rows(nAgenti)("tb_giorni")), NTSCDate(dtb.Rows(nRef)("pv_datscad"))) <= NTSCDate(strData) Then
											If NTSCDec(dtb.Rows(nRef)("pv_impvmat")) <> dblImpPro Then
												dtb.Rows(nRef)("pv_impvmat") = dblImpPro
											End If
										End If
									Else
										' Fattura a saldo o in acconto cliente
										dblTotFat = NTSCDec(dtb.Rows(nRef)("pv_totfatt"))
										' Invoice base net of free goods (pv_totomag), rounded
										' with ArrDbl to TrovaNdec(0) decimals. It is reduced
										' further by the suspended amount below and is used as the
										' divisor of the proportional share.
										dblTotIva = ArrDbl(NTSCDec(dtb.Rows(nRef)("pv_totfatt")) - NTSCDec(dtb.Rows(nRef)("pv_totomag")), TrovaNdec(0))
										dblTotOmagRata = 0
										If NTSCDec(dtb.Rows(nRef)("pv_totomag")) <> 0 Then
											' When the invoice carries free goods, the value is
											' taken from the first pv_tippaga < 3 row of the same
											' document (agent, type, year, series, number,
											' origin). If none exists the row's own pv_totomag is
											' used, so dblTotOmagRata is never left at 0 while
											' pv_totomag is non-zero.
											strSQL = "SELECT top 1 pv_totomag FROM provvig  " & _
													 "WHERE codditt = " & CStrSQL(strDitta) & " AND " & _
													 "pv_codage = " & NTSCInt(dtbCage.Rows(nAgenti)("tb_codcage")) & " AND " & _
													 "pv_tipdoc = " & CStrSQL(dtb.Rows(nRef)("pv_tipdoc")) & " AND " & _
													 "pv_anno = " & NTSCInt(dtb.Rows(nRef)("pv_anno")) & " AND " & _
													 "pv_serie = " & CStrSQL(dtb.Rows(nRef)("pv_serie")) & " AND " & _
													 "pv_numdoc = " & NTSCInt(dtb.Rows(nRef)("pv_numdoc")) & " AND " & _
													 "pv_origine = " & CStrSQL(dtb.Rows(nRef)("pv_origine")) & " AND " & _
													 "pv_tippaga < 3"

											dtbProvvigRata = OpenRecordset(strSQL)
											If dtbProvvigRata.Rows.Count > 0 Then
												dblTotOmagRata = NTSCDec(dtbProvvigRata.Rows(0)("pv_totomag"))
											Else
												dblTotOmagRata = NTSCDec(dtb.Rows(nRef)("pv_totomag"))
											End If

											dtbProvvigRata.Clear()
										End If

										' Incassato dal cliente
										strSQL = "SELECT SUM(sc_importo) as tot FROM scaden " & _
												 "WHERE codditt = " & CStrSQL(strDitta) & " AND " & _
												 "sc_conto = " & NTSCInt(dtb.Rows(nRef)("pv_conto")) & " AND " & _
												 "sc_annpar = " & NTSCInt(dtb.Rows(nRef)("pv_annpart")) & " AND " & _
												 "sc_alfpar = " & CStrSQL(dtb.Rows(nRef)("pv_alfpart")) & " AND " & _
												 "sc_numpar = " & NTSCInt(dtb.Rows(nRef)("pv_numpart")) & " AND " & _
												 "sc_dtsaldato <= " & CDataSQL(strData) & " AND sc_tippaga > 2"

										dtbScad = OpenRecordset(strSQL)

										If dtbScad.Rows.Count > 0 Then
											dblIncas = ArrDbl(NTSCDec(dtbScad.Rows(0)("tot")), TrovaNdec(0))
										Else
											dblIncas = 0
										End If

										dtbScad.Clear()

										' The free-goods amount is subtracted from collections
										' only when something has been collected. Example:
										' collected 1000 and free goods 100 give dblIncas 900;
										' collected 0 with free goods 100 leaves dblIncas 0
										' instead of -100.
										If dblTotOmagRata <> 0 And dblIncas = 0 Then
											'continue
										Else
											dblIncas = dblIncas - dblTotOmagRata
										End If

										' Totale scadenze di questa fattura a saldo e in acconto cliente
										dblScadSosp = 0
										' Total of all instalments of the same partita, with no
										' date or payment-type filter. The gap between the invoice
										' total and this sum is treated as the suspended part of
										' the invoice.
										strSQL = "SELECT SUM(sc_importo) as tot FROM scaden " & _
												 "WHERE codditt = " & CStrSQL(strDitta) & " AND " & _
												 "sc_conto = " & NTSCInt(dtb.Rows(nRef)("pv_conto")) & " AND " & _
												 "sc_annpar = " & NTSCInt(dtb.Rows(nRef)("pv_annpart")) & " AND " & _
												 "sc_alfpar = " & CStrSQL(dtb.Rows(nRef)("pv_alfpart")) & " AND " & _
												 "sc_numpar = " & NTSCInt(dtb.Rows(nRef)("pv_numpart"))

										dtbScad = OpenRecordset(strSQL)
										' Example: pv_totfatt 1220 and instalments summing to 1000
										' give dblScadSosp 220, and dblTotIva drops by 220. A
										' negative gap is clamped to 0 so the base never grows,
										' and a NULL sum leaves the base untouched.
										If dtbScad.Rows.Count > 0 AndAlso Not dtbScad.Rows(0).Item("tot").Equals(DBNull.Value) Then
											' Se presente fattura con solito cliente riduco il totale fattura con quanto importo della 
											' fattura è sospeso a titolo di scorta, se c è.
											dblScadSosp = NTSCDec(dtb.Rows(nRef)("pv_totfatt")) - ArrDbl(NTSCDec(dtbScad.Rows(0)("tot")), TrovaNdec(0))
											If dblScadSosp < 0 Then dblScadSosp = 0
											dblTotIva = dblTotIva - dblScadSosp
										Else
											dblScadSosp = 0
										End If

										dtbScad.Clear()

										' Fully collected test. Free goods are added back to
										' collections and compared with the invoice total less the
										' suspended part. Example: collected 900 plus free goods
										' 100 = 1000 against 1220 - 220 = 1000, so everything not
										' yet paid (pv_provv - pv_impvpag) matures. Absolute
										' values let credit notes with negative totals pass the
										' same test.
										If Math.Abs(dblIncas + dblTotOmagRata) >= Math.Abs(NTSCDec(dtb.Rows(nRef)("pv_totfatt")) - dblScadSosp) Then
											dblImpPro3 = ArrDbl(NTSCDec(dtb.Rows(nRef)("pv_provv")) - NTSCDec(dtb.Rows(nRef)("pv_impvpag")), TrovaNdec(0))
										Else
											' Partial collection matures nothing when
											' bMaturaSoloRDTotInc asks for full collection only,
											' or when either total is 0. The zero check on
											' dblTotIva also keeps the division below from running
											' with a zero divisor.
											If bMaturaSoloRDTotInc Or (dblTotFat = 0 Or dblTotIva = 0) Then
												dblImpPro3 = 0
											Else
												If NTSCDec(dtb.Rows(nRef)("pv_provv")) = 0 Then
													dblPropProv = 0
												Else
													' Share already paid. pv_provv = 0 is tested first
													' so the division never runs with a zero divisor.
													dblPropProv = NTSCDec(dtb.Rows(nRef)("pv_impvpag")) / NTSCDec(dtb.Rows(nRef)("pv_provv"))
												End If

												' Proportional share. Example: pv_provv 100,
												' pv_impvpag 20 (ratio 0.2), dblIncas 500, dblTotIva
												' 1000: dblTotFatEff = 500 - 200 = 300 and
												' dblImpPro3 = 0.3 × 100 = 30. With nothing paid the
												' same case gives 50.
												dblTotFatEff = dblIncas - (dblTotIva * dblPropProv)
												dblImpPro3 = (dblTotFatEff / dblTotIva) * dblImpPro
											End If

											' Caps the proportional result at the unpaid
											' commission, compared in absolute value, so rounding
											' or over-collection never matures more than pv_provv
											' - pv_impvpag.
											If Math.Abs(dblImpPro3) > Math.Abs(ArrDbl(NTSCDec(dtb.Rows(nRef)("pv_provv")) - NTSCDec(dtb.Rows(nRef)("pv_impvpag")), TrovaNdec(0))) Then
												dblImpPro3 = ArrDbl(NTSCDec(dtb.Rows(nRef)("pv_provv")) - NTSCDec(dtb.Rows(nRef)("pv_impvpag")), TrovaNdec(0))
											End If

										End If

										' Final rounding so the stored value matches the ArrDbl
										' precision used for the cap and the fully collected case.
										dblImpPro3 = ArrDbl(dblImpPro3, TrovaNdec(0))

										If NTSCDec(dtb.Rows(nRef)("pv_impvmat")) <> dblImpPro3 Then
											dtb.Rows(nRef)("pv_impvmat") = dblImpPro3
										End If
									End If
								End If

							' Settlement-date based: the amount is first reset to 0 and set again
							' only when every instalment of the partita is settled in time. The
							' row therefore loses a previously matured value if the receivable has
							' reopened.
							Case "T"
								' Maturato a data scadenza incassato
								If NTSCDec(dtb.Rows(nRef)("pv_impvmat")) <> 0 Then
									dtb.Rows(nRef)("pv_impvmat") = 0
								End If

								' Rileva la data di incasso
								strSQL = "SELECT MAX(" & NTSCStr(IIf(NTSCInt(dtb.Rows(nRef)("pv_tippaga")) < 3, "sc_datsca", "sc_dtsaldato")) & ") as dtsaldato, " & _
										"sc_flsaldato " & _
										 "FROM scaden " & _
										 "WHERE codditt = " & CStrSQL(strDitta) & " AND " & _
										 "sc_conto = " & NTSCInt(dtb.Rows(nRef)("pv_conto")) & " AND " & _
										 "sc_annpar = " & NTSCInt(dtb.Rows(nRef)("pv_annpart")) & " AND " & _
										 "sc_alfpar = " & CStrSQL(dtb.Rows(nRef)("pv_alfpart")) & " AND " & _
										 "sc_numpar = " & NTSCInt(dtb.Rows(nRef)("pv_numpart")) & " " & _
										 "GROUP BY sc_flsaldato ORDER BY sc_flsaldato ASC"

								dtbScad = OpenRecordset(strSQL)
								If dtbScad.Rows.Count > 0 Then

									If NTSCStr(dtbScad.Rows(0)("sc_flsaldato")) = "S" Then
										If NTSCInt(dtb.Rows(nRef)("pv_tippaga")) < 3 Then
											'Cercasi fatturadi acconto impegnata a data scadenza
											If DateAdd("d", NTSCInt(dtbCage.Rows(nAgenti)("tb_giorni")), NTSCDate(dtbScad.Rows(0)("dtsaldato"))) <= NTSCDate(strData) Then
                                                   dtb.Rows(nRef)("pv_impvmat") = NTSCDec(dtb.Rows(nRef)("pv_provv")) - NTSCDec(dtb.Rows(nRef)("pv_impvpag"))
											End If
											'Fattura di acconto cliente
										Else
											' Rows with pv_tippaga >= 3 mature as soon as the
											' latest settlement date is on or before strData, with
											' no tb_giorni grace period.
											If NTSCDate(dtbScad.Rows(0)("dtsaldato")) <= NTSCDate(strData) Then
												dtb.Rows(nRef)("pv_impvmat") = NTSCDec(dtb.Rows(nRef)("pv_provv")) - NTSCDec(dtb.Rows(nRef)("pv_impvpag"))
											End If
										End If
									End If
								End If

								' Controllo per pagi finanziari
								If NTSCDec(dtb.Rows(nRef)("pv_totfatt")) = 0 Then ' Esiste una tipologia di pagamento finanziaria per cui pv_tottfatt=0 ed esigibile immediatamente
									' Applied after the settlement check, so rows whose pv_totfatt
									' is 0 always mature the full pv_provv, overriding both the
									' reset and any unpaid-part value set above.
									dtb.Rows(nRef)("pv_impvmat") = NTSCDec(dtb.Rows(nRef)("pv_provv"))
								End If
						End Select
					Next

					' Writes back every loaded row, changed or not, keyed by pv_progr. pv_datmatu
					' is set to strData when the matured amount is non-zero and cleared to NULL
					' when it is 0, so the date always follows the amount. The loop variable is a
					' DataRow despite its name.
					For Each dblProvvig As DataRow In dtb.Rows
						strSQL = "UPDATE provvig SET " & _
								 "pv_impvmat = " & CDblSQL(NTSCDec(dblProvvig("pv_impvmat")))

						If NTSCDec(dblProvvig("pv_impvmat")) <> 0 Then
							strSQL = strSQL & ", pv_datmatu = " & CDataSQL(NTSCDate(strData))
						Else
							strSQL = strSQL & ", pv_datmatu = null"
						End If

						strSQL = strSQL & _
								 " WHERE codditt = " & CStrSQL(strDitta) & " AND " & _
								 "pv_progr = " & dblProvvig("pv_progr").ToString

						Me.Execute(strSQL)
					Next

                       ' Incremented once per agent with candidate rows, after all of that agent's
                       ' UPDATEs have been executed.
                       nAgentiElaborati += 1
					'Faccio solo il log delle provvigioni
					strMsg = strMsg & "".PadLeft(51, " "c) & ". '" & _
						 NTSCInt(dtbCage.Rows(nAgenti)("tb_codcage")) & "' " & _
						 NTSCStr(dtbCage.Rows(nAgenti)("tb_descage")) & vbCrLf
				End If

			Next

			' Appends the run parameters to the log. In this method bSblocca only affects this
			' text: "Sì" or "No", both passed through oApp.Tr.
			strMsg = strMsg & vbCrLf & oApp.Tr(Me, 128733742207812500, " - Elaborazione provvigioni fino al................:") & " '" & strData & "'" & vbCrLf & _
			oApp.Tr(Me, 128733742183906250, " - Sblocca provvigioni sospese se scadenze saladate:") & " " & NTSCStr(IIf(bSblocca, "'" & oApp.Tr(Me, 128733742153750000, "Sì") & "'", "'" & oApp.Tr(Me, 128733742243125000, "No") & "'")) & vbCrLf

			' One activity-log entry per run, written only after all agents have been processed;
			' an early return for a company without agents skips it.
			ScriviActLog(strDitta, "BSPRELMP", "BSPRELMP", "", "", "M", "E", strMsg, False)

			Return True

		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

		End Try

	End Function

	''' <summary>
	''' Releases suspended commissions (pv_flag 'I') of 'I' and 'T' agents whose receivable has no
	''' open instalment left for the same due date. Released rows get pv_flag 'N' and a description
	''' line in strbSblocca. The whole loaded table is returned in dsOut under strNomeTabella and is
	''' also written back through CLDPRGSPV.
	''' </summary>
	Overridable Function Sblocca(
		ByVal strDitta As String,
		ByVal strNomeTabella As String,
		ByRef dsOut As DataSet,
		ByRef strbSblocca As StringBuilder,
		ByVal strData As String,
		ByVal bSbloccaSoloFinoaData As Boolean
		) As Boolean

		Dim strSQL As String = ""			' Stringa SQL per estrarre le informazioni
		Dim dtb As New DataTable			' Tabella provvig

		Try

			' ------------------------------------------------------------------
			' Carica la tabella PROVVIG
			' ------------------------------------------------------------------
			strSQL = "SELECT provvig.* " & _
					 "FROM provvig INNER JOIN tabcage ON provvig.pv_codage = tabcage.tb_codcage AND provvig.codditt = tabcage.codditt " & _
					 "WHERE provvig.codditt = " & CStrSQL(strDitta) & " AND " & _
					 "pv_flag = 'I' and (tb_tippro = 'I' or tb_tippro = 'T') "

			' This overload fills dsOut with a table named strNomeTabella, which every later
			' access uses by name; dsOut is replaced, not merged.
			dsOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, strNomeTabella, Nothing)

			' Se non esiste la tabella esco
			If dsOut.Tables(strNomeTabella).Rows.Count = 0 Then Return True

			SetTableDefaultValueFromDB(strNomeTabella, dsOut)

			For nRef As Integer = 0 To dsOut.Tables(strNomeTabella).Rows.Count - 1

				' With bSbloccaSoloFinoaData, settled instalments for the same partita and due
				' date are checked. Any with an empty settlement date or one after strData keeps
				' the row suspended. When the query finds nothing the loop body never runs and the
				' row goes on to the open-instalment check.
				If bSbloccaSoloFinoaData Then
					' Cerco lo scaden più recente saldato con data minore o uguale a quella richiesta. Se non c 'è non si deve sbloccare il rigo di provvig
					strSQL = "SELECT sc_dtsaldato FROM scaden WHERE codditt = " & CStrSQL(strDitta) & " AND sc_flsaldato = 'S' AND " & _
							 "sc_conto = " & NTSCInt(dsOut.Tables(strNomeTabella).Rows(nRef)("pv_conto")) & " AND " & _
							 "sc_annpar = " & NTSCInt(dsOut.Tables(strNomeTabella).Rows(nRef)("pv_annpart")) & " AND " & _
							 "sc_alfpar = " & CStrSQL(dsOut.Tables(strNomeTabella).Rows(nRef)("pv_alfpart")) & " AND " & _
							 "sc_numpar = " & NTSCInt(dsOut.Tables(strNomeTabella).Rows(nRef)("pv_numpart")) & " AND " & _
							 "sc_datsca = " & CDataSQL(NTSCDate(dsOut.Tables(strNomeTabella).Rows(nRef)("pv_datscad"))) & " " & _
							 "ORDER BY sc_dtsaldato DESC"

					dtb = OpenRecordset(strSQL)
					For nRef2 As Integer = 0 To dtb.Rows.Count - 1
						If NTSCStr(dtb.Rows(nRef2)("sc_dtsaldato")) = "" Then
							GoTo ProssimoRigo
						ElseIf NTSCDate(dtb.Rows(nRef2)("sc_dtsaldato")) > NTSCDate(strData) Then
							GoTo ProssimoRigo
						End If
					Next nRef2
				End If

				' Cerco se ci sono altre scadenze per incassare la provvigione ancora aperte
				strSQL = "SELECT TOP 1 * FROM scaden WHERE codditt = " & CStrSQL(strDitta) & " AND sc_flsaldato = 'N' AND " & _
						 "sc_conto = " & NTSCInt(dsOut.Tables(strNomeTabella).Rows(nRef)("pv_conto")) & " AND " & _
						 "sc_annpar = " & NTSCInt(dsOut.Tables(strNomeTabella).Rows(nRef)("pv_annpart")) & " AND " & _
						 "sc_alfpar = " & CStrSQL(dsOut.Tables(strNomeTabella).Rows(nRef)("pv_alfpart")) & " AND " & _
						 "sc_numpar = " & NTSCInt(dsOut.Tables(strNomeTabella).Rows(nRef)("pv_numpart")) & " AND " & _
						 "sc_datsca = " & CDataSQL(NTSCDate(dsOut.Tables(strNomeTabella).Rows(nRef)("pv_datscad")))

				' Se non ltre scadenze aperte 
				If OpenRecordset(strSQL).Rows.Count = 0 Then
					' La provvigione era sospesa, devo mostrarla e deve essere sbloccata
					' Memorizzo le fatture per elencare la provvigione sbloccata
					dsOut.Tables(strNomeTabella).Rows(nRef)("pv_flag") = "N"
					' Appends one line per released row, e.g. "12 == 4001 == F - 2023 - 'A' - 57 -
					' 2": agent, account, document type, year, series in quotes, number,
					' instalment.
					strbSblocca.Append(NTSCInt(dsOut.Tables(strNomeTabella).Rows(nRef)("pv_codage")) & " == " & NTSCInt(dsOut.Tables(strNomeTabella).Rows(nRef)("pv_conto")) & " == " & NTSCStr(dsOut.Tables(strNomeTabella).Rows(nRef)("pv_tipdoc")) & " - " & NTSCInt(dsOut.Tables(strNomeTabella).Rows(nRef)("pv_anno")) & " - '" & NTSCStr(dsOut.Tables(strNomeTabella).Rows(nRef)("pv_serie")) & "' - " & NTSCInt(dsOut.Tables(strNomeTabella).Rows(nRef)("pv_numdoc")) & " - " & NTSCInt(dsOut.Tables(strNomeTabella).Rows(nRef)("pv_numrat")) & vbCrLf)
				End If
' Target of both GoTo statements: skips the release for this row and moves to the next.
ProssimoRigo:
			Next

			' All loaded rows are passed to ScriviTabellaSemplice, including those still
			' suspended. A False from it is returned as False; the method returns True otherwise.
			If dsOut.Tables(strNomeTabella).Rows.Count > 0 Then
				Dim objDataProvvig As New CLDPRGSPV()
				objDataProvvig.Init(oApp)

				' La provvigione era sospesa e non era visibile, adesso può essere vista e ricalcolata la data di incasso
				If Not objDataProvvig.ScriviTabellaSemplice(strDitta, strNomeTabella, dsOut.Tables(strNomeTabella), "", "", "") Then Return False
			End If

			Return True

		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

		End Try

	End Function

       ''' <summary>
       ''' Lists not-yet-matured origin 'T' rows of 'I' agents whose instalment (matched on account,
       ''' year, series, number and instalment) now differs in payment type or amount. The
       ''' IncassatoNew UPDATEs join on equal pv_impscad and pv_tippaga, so these rows are the ones
       ''' they would skip. Rows come ordered by agent, account, document and instalment.
       ''' </summary>
       Overridable Function IncassatoNewCheckScaden(ByVal strDitta As String, ByRef dttOut As DataTable) As Boolean

           Dim strSQL As String = ""

           Try

               strSQL = "SELECT provvig.*, scaden.sc_datreg, scaden.sc_numreg, sc_datsca, sc_tippaga, sc_importo  " & _
                        "FROM provvig INNER JOIN tabcage ON provvig.codditt = tabcage.codditt  AND provvig.pv_codage = tabcage.tb_codcage INNER JOIN scaden ON provvig.codditt = scaden.codditt AND provvig.pv_conto = scaden.sc_conto AND provvig.pv_anno = scaden.sc_annpar AND provvig.pv_serie = scaden.sc_alfpar AND provvig.pv_numdoc = scaden.sc_numpar AND provvig.pv_numrat = scaden.sc_numrata " & _
                        "WHERE provvig.codditt = " & CStrSQL(strDitta) & " AND tabcage.tb_tippro = 'I' AND pv_origine = 'T' AND pv_segno <> 0 AND pv_impvmat = 0 AND pv_provv <> 0  AND pv_flag = 'N' AND (sc_tippaga <> pv_tippaga OR sc_importo <> pv_impscad) " & _
                        "ORDER BY pv_codage, pv_conto, pv_anno, pv_serie, pv_numdoc, pv_numrat"

               ' dttOut is replaced by the query result; the method returns True unless an
               ' exception is raised.
               dttOut = OpenRecordset(strSQL)

               Return True

           Catch ex As Exception
               Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
           End Try

       End Function

       ''' <summary>
       ''' Sets pv_impvmat = pv_provv and pv_datmatu = strData in one UPDATE for origin 'T' rows of
       ''' 'I' agents with pv_tippaga &gt;= 3 whose matching instalment is settled on or before
       ''' strData. Only rows still at pv_impvmat = 0 are touched, so a repeated call leaves already
       ''' matured rows as they are.
       ''' </summary>
       Overridable Function IncassatoNewAggMaturatoSuRD(ByVal strDitta As String, ByVal strData As String) As Boolean

           Dim strSQL As String = ""
           Dim nIDRecCage As Integer = 0

           Try

               strSQL = "UPDATE provvig SET " & _
                            "pv_datmatu = " & CDataSQL(NTSCDate(strData)) & ", " & _
                            " pv_impvmat = pv_provv " & _
                        " FROM provvig INNER JOIN tabcage ON provvig.codditt = tabcage.codditt  AND provvig.pv_codage = tabcage.tb_codcage INNER JOIN scaden ON provvig.codditt = scaden.codditt AND provvig.pv_conto = scaden.sc_conto AND provvig.pv_anno = scaden.sc_annpar AND provvig.pv_serie = scaden.sc_alfpar AND provvig.pv_numdoc = scaden.sc_numpar AND provvig.pv_numrat = scaden.sc_numrata AND provvig.pv_impscad = scaden.sc_importo AND provvig.pv_tippaga = scaden.sc_tippaga " & _
                        "WHERE provvig.codditt = " & CStrSQL(strDitta) & " AND tabcage.tb_tippro = 'I' AND scaden.sc_flsaldato = 'S' AND scaden.sc_dtsaldato <= " & CDataSQL(strData) & " AND " & _
                        "pv_origine = 'T' AND pv_segno <> 0 AND pv_impvmat = 0 AND pv_provv <> 0  AND pv_flag = 'N' AND pv_tippaga >= 3"

               ' The number returned by Execute is kept in nIDRecCage but does not affect the
               ' result, which is always True when no exception occurs.
               nIDRecCage = Execute(strSQL)

               Return True

           Catch ex As Exception

               Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

           End Try

       End Function

       ''' <summary>
       ''' Recomputes effective due date and settlement data on pv_tippaga &lt; 3 rows in three
       ''' ordered steps. Resetting first ensures stale pv_scflsaldato or pv_dtsaldato values never
       ''' survive. The grouping step then takes data from the instalment created by a nCausRagg
       ''' entry, and the last step marks rows settled by any other entry.
       ''' </summary>
       Overridable Function IncassatoNewAggDatScadEffSuRB(ByVal strDitta As String, ByVal strData As String, ByVal nCausRagg As Integer) As Boolean

           Dim strSQL As String = ""
           Dim nIDRecCage As Integer = 0
           Dim dttProvvig As DataTable
           Dim dttScaden As DataTable

           dttProvvig = New DataTable
           dttScaden = New DataTable

           Try

               ' Step one: every unmatured pv_tippaga < 3 row of an 'I' agent gets pv_datscadeff =
               ' pv_datscad and is marked unsettled, with no date filter, before the later steps
               ' set it again.
               strSQL = "UPDATE provvig SET " & _
                            "pv_datscadeff = pv_datscad, " & _
                            " pv_scflsaldato = 'N', " & _
                            "pv_dtsaldato = null " & _
                        " FROM provvig INNER JOIN tabcage ON provvig.codditt = tabcage.codditt  AND provvig.pv_codage = tabcage.tb_codcage INNER JOIN scaden ON provvig.codditt = scaden.codditt AND provvig.pv_conto = scaden.sc_conto AND provvig.pv_anno = scaden.sc_annpar AND provvig.pv_serie = scaden.sc_alfpar AND provvig.pv_numdoc = scaden.sc_numpar AND provvig.pv_numrat = scaden.sc_numrata AND provvig.pv_impscad = scaden.sc_importo AND provvig.pv_tippaga = scaden.sc_tippaga " & _
                        "WHERE provvig.codditt = " & CStrSQL(strDitta) & " AND tabcage.tb_tippro = 'I' AND pv_origine = 'T' AND pv_segno <> 0 AND pv_impvmat = 0 AND pv_provv <> 0  AND pv_flag = 'N' AND pv_tippaga < 3"

               nIDRecCage = Execute(strSQL)

               ' With nCausRagg = 0 the grouping step is skipped and the final UPDATE then accepts
               ' any settling entry whose causale is not 0.
               If nCausRagg <> 0 Then

                   ' Rows due by strData whose instalment was settled by a prinot entry with
                   ' causale nCausRagg, together with that entry's date and number. These identify
                   ' the instalment created in the same registration for the same account.
                   strSQL = "SELECT DISTINCT pv_progr, pv_conto, pn_datreg, pn_numreg " & _
                            "FROM provvig INNER JOIN tabcage ON provvig.codditt = tabcage.codditt  AND provvig.pv_codage = tabcage.tb_codcage INNER JOIN scaden ON provvig.codditt = scaden.codditt AND provvig.pv_conto = scaden.sc_conto AND provvig.pv_anno = scaden.sc_annpar AND provvig.pv_serie = scaden.sc_alfpar AND provvig.pv_numdoc = scaden.sc_numpar AND provvig.pv_numrat = scaden.sc_numrata AND provvig.pv_impscad = scaden.sc_importo AND provvig.pv_tippaga = scaden.sc_tippaga INNER JOIN prinot ON scaden.codditt = prinot.codditt AND scaden.sc_dtsaldato = prinot.pn_datreg  AND scaden.sc_rgsaldato = prinot.pn_numreg  " & _
                            "WHERE provvig.codditt = " & CStrSQL(strDitta) & " AND tabcage.tb_tippro = 'I' AND pv_datscad <= " & CDataSQL(strData) & " AND " & _
                            "pv_origine = 'T' AND pv_segno <> 0 AND pv_impvmat = 0 AND pv_provv <> 0  AND pv_flag = 'N' AND pv_tippaga < 3 AND scaden.sc_flsaldato = 'S' AND prinot.pn_causale = " & nCausRagg.ToString()
                   dttProvvig = OpenRecordset(strSQL)

                   For Each pvRow As DataRow In dttProvvig.Rows

                       strSQL = "SELECT " & _
                                       "sc_datsca, sc_importo, sc_flsaldato, sc_dtsaldato, sc_insolu " & _
                                    "FROM scaden " & _
                                    "WHERE codditt = " & CStrSQL(strDitta) & " AND " & _
                                   "sc_datreg = " & CDataSQL(NTSCDate(pvRow.Item("pn_datreg"))) & " AND " & _
                                   "sc_numreg = " & NTSCInt(pvRow.Item("pn_numreg")).ToString() & " AND " & _
                                   "sc_conto = " & NTSCInt(pvRow.Item("pv_conto")).ToString()
                       dttScaden = OpenRecordset(strSQL)

                       If dttScaden.Rows.Count > 0 Then
                           ' Only the first instalment found is used, and only when its amount is
                           ' positive; otherwise the row keeps the values from step one.
                           If NTSCDec(dttScaden.Rows(0).Item("sc_importo")) > 0 Then

                               strSQL = "UPDATE provvig SET pv_datscadeff = " & CDataSQL(NTSCDate(dttScaden.Rows(0).Item("sc_datsca")))
                               ' The row counts as settled only when that new instalment is itself
                               ' settled and sc_insolu is 'N'; otherwise only its due date is
                               ' copied into pv_datscadeff.
                               If NTSCStr(dttScaden.Rows(0).Item("sc_flsaldato")) = "S" And NTSCStr(dttScaden.Rows(0).Item("sc_insolu")) = "N" Then
                                   strSQL &= ", pv_scflsaldato = 'S', pv_dtsaldato = " & CDataSQL(NTSCDate(dttScaden.Rows(0).Item("sc_dtsaldato")))
                               End If

                               strSQL &= " WHERE codditt = " & CStrSQL(strDitta) & " AND pv_progr = " & pvRow.Item("pv_progr").ToString()
                               Execute(strSQL)

                           Else
                               ' Importo scadenza = 0 --> non fare niente
                           End If
                       Else
                           ' Scadenza non trovata --> non fare niente
                       End If

                       dttScaden.Clear()

                   Next

                   dttProvvig.Clear()

               End If

               ' Step three: rows whose instalment was settled by an entry with a causale other
               ' than nCausRagg are marked settled with the instalment's settlement date. Rows
               ' settled by the nCausRagg entry are excluded, so the values from the previous step
               ' are not overwritten.
               strSQL = "UPDATE provvig SET " & _
                            "pv_scflsaldato = 'S', " & _
                            "pv_dtsaldato = sc_dtsaldato " & _
                           " FROM provvig INNER JOIN tabcage ON provvig.codditt = tabcage.codditt  AND provvig.pv_codage = tabcage.tb_codcage INNER JOIN scaden ON provvig.codditt = scaden.codditt AND provvig.pv_conto = scaden.sc_conto AND provvig.pv_anno = scaden.sc_annpar AND provvig.pv_serie = scaden.sc_alfpar AND provvig.pv_numdoc = scaden.sc_numpar AND provvig.pv_numrat = scaden.sc_numrata AND provvig.pv_impscad = scaden.sc_importo AND provvig.pv_tippaga = scaden.sc_tippaga INNER JOIN prinot ON scaden.codditt = prinot.codditt AND scaden.sc_dtsaldato = prinot.pn_datreg  AND scaden.sc_rgsaldato = prinot.pn_numreg  " & _
                           "WHERE provvig.codditt = " & CStrSQL(strDitta) & " AND tabcage.tb_tippro = 'I' AND pv_origine = 'T' AND pv_segno <> 0 AND pv_impvmat = 0 AND pv_provv <> 0  AND pv_flag = 'N' AND pv_tippaga < 3 AND scaden.sc_flsaldato = 'S' AND prinot.pn_causale <> " & nCausRagg.ToString()
               nIDRecCage = Execute(strSQL)

               Return True

           Catch ex As Exception
               Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
           Finally
               ' Runs on success and failure alike; both tables were created before Try, so they
               ' are never Nothing here.
               dttProvvig.Clear()
               dttScaden.Clear()
           End Try

       End Function

       ''' <summary>
       ''' Matures pv_tippaga &lt; 3 rows of 'I' agents that IncassatoNewAggDatScadEffSuRB marked
       ''' settled (pv_scflsaldato 'S'), setting pv_impvmat = pv_provv and pv_datmatu = strData. It
       ''' depends on that method having run first for the same data.
       ''' </summary>
       Overridable Function IncassatoNewAggMaturatoSuRB(ByVal strDitta As String, ByVal strData As String, ByVal bRbNoChiucli As Boolean) As Boolean

           Dim strSQL As String = ""
           Dim nIDRecCage As Integer = 0

           Try

               strSQL = "UPDATE provvig SET " & _
                            "pv_datmatu = " & CDataSQL(NTSCDate(strData)) & ", " & _
                            " pv_impvmat = pv_provv " & _
                        " FROM provvig INNER JOIN tabcage ON provvig.codditt = tabcage.codditt  AND provvig.pv_codage = tabcage.tb_codcage INNER JOIN scaden ON provvig.codditt = scaden.codditt AND provvig.pv_conto = scaden.sc_conto AND provvig.pv_anno = scaden.sc_annpar AND provvig.pv_serie = scaden.sc_alfpar AND provvig.pv_numdoc = scaden.sc_numpar AND provvig.pv_numrat = scaden.sc_numrata AND provvig.pv_impscad = scaden.sc_importo AND provvig.pv_tippaga = scaden.sc_tippaga " & _
                        "WHERE provvig.codditt = " & CStrSQL(strDitta) & " AND tabcage.tb_tippro = 'I' AND pv_scflsaldato = 'S' AND " & _
                        "pv_origine = 'T' AND pv_segno <> 0 AND pv_impvmat = 0 AND pv_provv <> 0  AND pv_flag = 'N' AND pv_tippaga < 3"

               ' With bRbNoChiucli the row matures once its settlement date is on or before
               ' strData. Otherwise it matures when the effective due date plus tb_giorni days is
               ' reached, using the SQL Server DATEADD function. Example: pv_datscadeff on day D
               ' with tb_giorni 15 matures from D + 15.
               If bRbNoChiucli Then
                   strSQL &= " AND pv_dtsaldato <= " & CDataSQL(strData)
               Else
                   strSQL &= " AND dateadd(d, tabcage.tb_giorni, pv_datscadeff) <= " & CDataSQL(strData)
               End If

               nIDRecCage = Execute(strSQL)

               Return True

           Catch ex As Exception

               Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

           End Try

       End Function

#End Region


       ''' <summary>
       ''' Dry run of Elabora's rules for all agents. It evaluates rows in memory and gathers them
       ''' in dttOut without writing to the database. It returns False, leaving in dttOut only the
       ''' rows whose computed pv_impvmat is negative, when any exist, and True otherwise. dttOut
       ''' must be a table, not Nothing, because its Columns are read on the first row.
       ''' </summary>
       Overridable Function TestPreElabora_1(ByVal strDitta As String, ByVal strData As String, ByVal bMaturaSoloRDTotInc As Boolean, ByVal bProvvig2 As Boolean, ByRef dttOut As DataTable) As Boolean

           Dim bEscludiAccontiInElab As Boolean = CBool(GetSettingBus("BSPRELMP", "OPZIONI", ".", "EscludiAccontiInElab", "0", " ", "0"))
           Dim nCage As Integer = 0
           Dim nProvig As Integer = 0
           Dim dblImpPro3 As Decimal = 0
           Dim dblTotFat As Decimal
           Dim dblTotIva As Decimal
           Dim dblIncas As Decimal
           Dim dblTotFatEff As Decimal
           Dim dblPropProv As Decimal

           Dim strSQL As String = ""
           Dim dblTotOmagRata As Decimal
           Dim dblScadSosp As Decimal

           Dim dttCage As DataTable
           Dim dttProvig As DataTable
           Dim dttProvigRata As DataTable

           dttCage = New DataTable
           dttProvig = New DataTable
           dttProvigRata = New DataTable

           Try

               ' ------------------------------------------------------------------
               ' Carica la tabella agenti
               ' ------------------------------------------------------------------
               strSQL = "SELECT * FROM tabcage WHERE codditt = " & CStrSQL(strDitta) & " ORDER BY codditt, tb_codcage"

               ' All agents of the company, in code order. Every column is loaded because
               ' tb_tippro and tb_giorni are both read below.
               dttCage = OpenRecordset(strSQL)

               ' Se non esiste la tabella esco
               If dttCage.Rows.Count = 0 Then Return True

               For nCage = 0 To dttCage.Rows.Count - 1

                   ' Same candidate filter as Elabora, with the agent description and grace days
                   ' joined in, so rows in dttOut carry them for display.
                   strSQL = "SELECT provvig.*, tb_descage, tb_giorni " & _
                            "FROM provvig INNER JOIN tabcage ON provvig.codditt = tabcage.codditt AND provvig.pv_codage = tabcage.tb_codcage " & _
                            "WHERE provvig.codditt = " & CStrSQL(strDitta) & " AND " & _
                            "pv_codage = " & NTSCInt(dttCage.Rows(nCage)("tb_codcage")) & " AND " & _
                            "((pv_origine NOT IN ('X', 'T', 'Z'" & IIf(bEscludiAccontiInElab, ", 'A', 'B'", "").ToString & ")) OR (pv_origine IN ('T') AND pv_totfatt = 0)) AND pv_segno <> 0 AND pv_flag = 'N'"

                   If NTSCStr(dttCage.Rows(nCage)("tb_tippro")) = "I" Or NTSCStr(dttCage.Rows(nCage)("tb_tippro")) = "T" Then
                       strSQL = strSQL & " AND ((pv_datscad <= " & CDataSQL(strData) & " AND pv_tippaga < 3) OR pv_tippaga >= 3)"
                   Else
                       strSQL = strSQL & " AND pv_datscad <= " & CDataSQL(strData)
                   End If

                   dttProvig = OpenRecordset(strSQL)

                   If dttProvig.Rows.Count > 0 Then
                       For nProvig = 0 To dttProvig.Rows.Count - 1

                           ' dttOut takes its schema from the first non-empty provvig result, so
                           ' every imported row shares that column layout.
                           If dttOut.Columns.Count = 0 Then dttOut = dttProvig.Clone

                           With dttProvig.Rows(nProvig)

                               Select Case NTSCStr(dttCage.Rows(nCage)("tb_tippro"))
                                   Case "F"
                                       ' Maturato totale   
                                       .Item("pv_impvmat") = NTSCDec(.Item("pv_provv"))

                                   ' Same time-based rule as Elabora's 'M' case, comparing with
                                   ' pv_provv directly instead of a saved variable.
                                   Case "M"
                                       ' Maturato a tempo
                                       If DateAdd(DateInterval.Day, NTSCInt(dttCage.Rows(nCage)("tb_giorni")), NTSCDate(.Item("pv_datscad"))) <= NTSCDate(strData) Then
                                           If NTSCDec(.Item("pv_impvmat")) <> NTSCDec(.Item("pv_provv")) Then
                                               .Item("pv_impvmat") = NTSCDec(.Item("pv_provv"))
                                           End If
                                       End If

                                   ' Mirrors Elabora's 'I' case step by step, including the
                                   ' free-goods lookup, the collected and suspended amounts, the
                                   ' fully collected test, the proportional share and the cap.
                                   Case "I"
                                       ' Maturato ad incassato
                                       If bProvvig2 = False Then
                                           If NTSCInt(.Item("pv_tippaga")) < 3 Then
                                               'Fattura di acconto impegnata
                                               If DateAdd(DateInterval.Day, NTSCInt(dttCage.Rows(nCage)("tb_giorni")), NTSCDate(.Item("pv_datscad"))) <= NTSCDate(strData) Then
                                                   If NTSCDec(.Item("pv_impvmat")) <> NTSCDec(.Item("pv_provv")) Then
                                                       .Item("pv_impvmat") = NTSCDec(.Item("pv_provv"))
                                                   End If
                                               End If
                                           Else
                                               ' Fattura a saldo o in acconto cliente
                                               dblTotFat = NTSCDec(.Item("pv_totfatt"))
                                               dblTotIva = ArrDbl(NTSCDec(.Item("pv_totfatt")) - NTSCDec(.Item("pv_totomag")), TrovaNdec(0))
                                               dblTotOmagRata = 0
                                               If NTSCDec(.Item("pv_totomag")) <> 0 Then
                                                   strSQL = "SELECT TOP 1 pv_totomag FROM provvig  " & _
                                                           "WHERE codditt = " & CStrSQL(strDitta) & " AND " & _
                                                           "pv_codage = " & NTSCInt(dttCage.Rows(nCage)("tb_codcage")) & " AND " & _
                                                           "pv_tipdoc = " & CStrSQL(.Item("pv_tipdoc")) & " AND " & _
                                                           "pv_anno = " & NTSCInt(.Item("pv_anno")) & " AND " & _
                                                           "pv_serie = " & CStrSQL(.Item("pv_serie")) & " AND " & _
                                                           "pv_numdoc = " & NTSCInt(.Item("pv_numdoc")) & " AND " & _
                                                           "pv_origine = " & CStrSQL(.Item("pv_origine")) & " AND " & _
                                                           "pv_tippaga < 3"

                                                   dttProvigRata = OpenRecordset(strSQL)
                                                   If dttProvigRata.Rows.Count > 0 Then
                                                       dblTotOmagRata = NTSCDec(dttProvigRata.Rows(0).Item("pv_totomag"))
                                                   Else
                                                       dblTotOmagRata = NTSCDec(.Item("pv_totomag"))
                                                   End If
                                                   ' The scratch table is disposed after each query,
                                                   ' and the next OpenRecordset call assigns a new
                                                   ' table to the variable.
                                                   dttProvigRata.Clear()
                                                   dttProvigRata.Dispose()
                                               End If

                                               ' Incassato dal cliente
                                               strSQL = "SELECT SUM(sc_importo) AS tot FROM scaden " & _
                                                        "WHERE codditt = " & CStrSQL(strDitta) & " AND " & _
                                                        "sc_conto = " & NTSCInt(.Item("pv_conto")) & " AND " & _
                                                        "sc_annpar = " & NTSCInt(.Item("pv_annpart")) & " AND " & _
                                                        "sc_alfpar = " & CStrSQL(.Item("pv_alfpart")) & " AND " & _
                                                        "sc_numpar = " & NTSCInt(.Item("pv_numpart")) & " AND " & _
                                                        "sc_dtsaldato <= " & CDataSQL(strData) & " AND sc_tippaga > 2"

                                               dttProvigRata = OpenRecordset(strSQL)
                                               If dttProvigRata.Rows.Count > 0 Then
                                                   dblIncas = ArrDbl(NTSCDec(dttProvigRata.Rows(0).Item("tot")), TrovaNdec(0))
                                               Else
                                                   dblIncas = 0
                                               End If
                                               dttProvigRata.Clear()
                                               dttProvigRata.Dispose()

                                               If dblTotOmagRata <> 0 And dblIncas = 0 Then
                                                   'continue
                                               Else
                                                   dblIncas = dblIncas - dblTotOmagRata
                                               End If

                                               ' Totale scadenze di questa fattura a saldo e in acconto cliente
                                               dblScadSosp = 0
                                               strSQL = "SELECT SUM(sc_importo) AS tot FROM scaden " & _
                                                        "WHERE codditt = " & CStrSQL(strDitta) & " AND " & _
                                                        "sc_conto = " & NTSCInt(.Item("pv_conto")) & " AND " & _
                                                        "sc_annpar = " & NTSCInt(.Item("pv_annpart")) & " AND " & _
                                                        "sc_alfpar = " & CStrSQL(.Item("pv_alfpart")) & " AND " & _
                                                        "sc_numpar = " & NTSCInt(.Item("pv_numpart"))

                                               dttProvigRata = OpenRecordset(strSQL)
                                               If dttProvigRata.Rows.Count > 0 AndAlso Not dttProvigRata.Rows(0).Item("tot").Equals(DBNull.Value) Then
                                                   ' Se presente fattura con solito cliente riduco il totale fattura con quanto importo della 
                                                   ' fattura è sospeso a titolo di scorta, se c è.
                                                   dblScadSosp = NTSCDec(.Item("pv_totfatt")) - ArrDbl(NTSCDec(dttProvigRata.Rows(0).Item("tot")), TrovaNdec(0))
                                                   If dblScadSosp < 0 Then dblScadSosp = 0
                                                   dblTotIva = dblTotIva - dblScadSosp
                                               Else
                                                   dblScadSosp = 0
                                               End If
                                               dttProvigRata.Clear()
                                               dttProvigRata.Dispose()

                                               If Math.Abs(dblIncas + dblTotOmagRata) >= Math.Abs(NTSCDec(.Item("pv_totfatt")) - dblScadSosp) Then
                                                   dblImpPro3 = ArrDbl(NTSCDec(.Item("pv_provv")) - NTSCDec(.Item("pv_impvpag")), TrovaNdec(0))
                                               Else
                                                   If bMaturaSoloRDTotInc Or (dblTotFat = 0 Or dblTotIva = 0) Then
                                                       dblImpPro3 = 0
                                                   Else
                                                       If NTSCDec(.Item("pv_provv")) = 0 Then
                                                           dblPropProv = 0
                                                       Else
                                                           dblPropProv = NTSCDec(.Item("pv_impvpag")) / NTSCDec(.Item("pv_provv"))
                                                       End If
                                                       dblTotFatEff = dblIncas - (dblTotIva * dblPropProv)
                                                       ' Proportional share as in Elabora. Example:
                                                       ' incassato effettivo 300 over dblTotIva 1000 with
                                                       ' pv_provv 100 gives 30 before the cap.
                                                       dblImpPro3 = (dblTotFatEff / dblTotIva) * NTSCDec(.Item("pv_provv"))
                                                   End If
                                                   If Math.Abs(dblImpPro3) > Math.Abs(ArrDbl(NTSCDec(.Item("pv_provv")) - NTSCDec(.Item("pv_impvpag")), TrovaNdec(0))) Then
                                                       dblImpPro3 = ArrDbl(NTSCDec(dttProvig.Rows(nProvig).Item("pv_provv")) - NTSCDec(dttProvig.Rows(nProvig).Item("pv_impvpag")), TrovaNdec(0))
                                                   End If
                                               End If

                                               dblImpPro3 = ArrDbl(dblImpPro3, TrovaNdec(0))

                                               If NTSCDec(.Item("pv_impvmat")) <> dblImpPro3 Then
                                                   .Item("pv_impvmat") = dblImpPro3
                                               End If
                                           End If
                                       End If

                                   ' Same settlement-date rule as Elabora's 'T' case, but without
                                   ' the full-amount override for pv_totfatt = 0, so such rows can
                                   ' stay at 0 here.
                                   Case "T"
                                       ' Maturato a data scadenza incassato
                                       If NTSCDec(.Item("pv_impvmat")) <> 0 Then
                                           .Item("pv_impvmat") = 0
                                       End If

                                       ' Rileva la data di incasso
                                       strSQL = "SELECT MAX(" & NTSCStr(IIf(NTSCInt(.Item("pv_tippaga")) < 3, "sc_datsca", "sc_dtsaldato")) & ") AS dtsaldato, " & _
                                                    "sc_flsaldato " & _
                                                "FROM scaden " & _
                                                "WHERE codditt = " & CStrSQL(strDitta) & " AND " & _
                                                   "sc_conto = " & NTSCInt(.Item("pv_conto")) & " AND " & _
                                                   "sc_annpar = " & NTSCInt(.Item("pv_annpart")) & " AND " & _
                                                   "sc_alfpar = " & CStrSQL(.Item("pv_alfpart")) & " AND " & _
                                                   "sc_numpar = " & NTSCInt(.Item("pv_numpart")) & " " & _
                                                "GROUP BY sc_flsaldato ORDER BY sc_flsaldato ASC"

                                       dttProvigRata = OpenRecordset(strSQL)
                                       If dttProvigRata.Rows.Count > 0 Then
                                           If NTSCStr(dttProvigRata.Rows(0)("sc_flsaldato")) = "S" Then
                                               If NTSCInt(.Item("pv_tippaga")) < 3 Then
                                                   'Cercasi fatturadi acconto impegnata a data scadenza
                                                   If DateAdd(DateInterval.Day, NTSCInt(dttCage.Rows(nCage)("tb_giorni")), NTSCDate(dttProvigRata.Rows(0)("dtsaldato"))) <= NTSCDate(strData) Then
                                                       .Item("pv_impvmat") = NTSCDec(.Item("pv_provv")) - NTSCDec(.Item("pv_impvpag"))
                                                   End If
                                                   'Fattura di acconto cliente
                                               Else
                                                   If NTSCDate(dttProvigRata.Rows(0)("dtsaldato")) <= NTSCDate(strData) Then
                                                       .Item("pv_impvmat") = NTSCDec(.Item("pv_provv")) - NTSCDec(.Item("pv_impvpag"))
                                                   End If
                                               End If
                                           End If
                                       End If

                               End Select
                           End With

                           ' Accepting changes before ImportRow means the copy in dttOut arrives
                           ' unchanged, holding the computed values as its current data.
                           dttProvig.AcceptChanges()
                           dttOut.ImportRow(dttProvig.Rows(nProvig))
                           dttOut.AcceptChanges()

                       Next
                   End If
                   ' The per-agent table is emptied and disposed; the next agent's query assigns a
                   ' new one.
                   dttProvig.Clear()
                   dttProvig.Dispose()
               Next
               dttCage.Clear()
               dttCage.Dispose()

               If dttOut.Rows.Count = 0 Then Return True ' Se nessuna riga interessata --> non ci sono fatture maturate e non maturate posso uscire

               ' No negative amount means nothing to report. dttOut is emptied and disposed, so
               ' the caller gets an empty table back along with True.
               If dttOut.Select("pv_impvmat < 0").Length = 0 Then
                   dttOut.Clear()
                   dttOut.Dispose()
                   Return True ' Non ci sono fatture maturate e non maturate posso uscire
               End If

               ' Walks backwards so Delete on a row does not shift the indices still to visit.
               ' AcceptChanges then removes the deleted rows, leaving only the negative ones.
               For nCage = dttOut.Rows.Count - 1 To 0 Step -1
                   With dttOut.Rows(nCage)
                       If NTSCDec(.Item("pv_impvmat")) >= 0 Then
                           ' Allora la fattura è in regola --> no malus
                           .Delete()
                       End If
                   End With
               Next
               dttOut.AcceptChanges()
               If dttOut.Rows.Count > 0 Then
                   ' Allora deve restituire non OK
                   ' ci sono fatture maturate e non maturate
                   Return False
               Else
                   Return True

               End If

           Catch ex As Exception
               Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
           Finally
               ' Also runs after the early returns. Clear and Dispose are called again on tables
               ' already disposed in the loop and on the last table assigned to each variable.
               dttCage.Clear()
               dttCage.Dispose()
               dttProvig.Clear()
               dttProvig.Dispose()
               dttProvigRata.Clear()
               dttProvigRata.Dispose()
           End Try

       End Function

       ''' <summary>
       ''' In-memory replay of the IncassatoNew sequence. It matures pv_tippaga &gt;= 3 rows, resets
       ''' and recomputes settlement data for pv_tippaga &lt; 3 rows, then matures those by
       ''' settlement or by effective due date plus tb_giorni. Rows go into dttProvvig; the method
       ''' returns False with only negative-amount rows left in it.
       ''' </summary>
       Overridable Function TestPreElabora_2(ByVal strDitta As String, ByVal strData As String, ByVal bRbNoChiucli As Boolean, ByRef dttProvvig As DataTable) As Boolean

           Dim bAggScadEff As Boolean = False
           Dim aProvvig() As DataRow
           Dim dttScad As DataTable
           Dim dttScufa As DataTable
           Dim nProvvig As Integer = 0
           Dim nCausRagg As Integer = 0
           Dim strSQL As String = ""

           dttScad = New DataTable
           dttScufa = New DataTable

           Try

               strSQL = "SELECT provvig.*, tb_descage, tb_giorni " & _
                        "FROM provvig INNER JOIN tabcage ON provvig.codditt = tabcage.codditt  AND provvig.pv_codage = tabcage.tb_codcage INNER JOIN scaden ON provvig.codditt = scaden.codditt AND provvig.pv_conto = scaden.sc_conto AND provvig.pv_anno = scaden.sc_annpar AND provvig.pv_serie = scaden.sc_alfpar AND provvig.pv_numdoc = scaden.sc_numpar AND provvig.pv_numrat = scaden.sc_numrata AND provvig.pv_impscad = scaden.sc_importo AND provvig.pv_tippaga = scaden.sc_tippaga " & _
                        "WHERE provvig.codditt = " & CStrSQL(strDitta) & " AND tabcage.tb_tippro = 'I' AND scaden.sc_flsaldato = 'S' AND scaden.sc_dtsaldato <= " & CDataSQL(strData) & " AND " & _
                        "pv_origine = 'T' AND pv_segno <> 0 AND pv_impvmat = 0 AND pv_provv <> 0  AND pv_flag = 'N' AND pv_tippaga >= 3"
               ' Same selection and effect as IncassatoNewAggMaturatoSuRD, applied to the loaded
               ' rows, which dttProvvig receives as its content.
               dttProvvig = OpenRecordset(strSQL)

               For nProvvig = 0 To dttProvvig.Rows.Count - 1
                   With dttProvvig.Rows(nProvvig)
                       .Item("pv_datmatu") = NTSCDate(strData)
                       .Item("pv_impvmat") = NTSCDec(.Item("pv_provv"))
                   End With
               Next
               dttProvvig.AcceptChanges()

               ' nCausRagg is read from tb_cauraggef of the TABPECG record returned through
               ' dttScad; when ValCodiceDb returns False it stays 0.
               If ValCodiceDb("1", strDitta, "TABPECG", "N", "", dttScad) Then
                   nCausRagg = NTSCInt(dttScad.Rows(0).Item("tb_cauraggef"))
               End If
               dttScad.Clear()
               dttScad.Dispose()

               ' Same rows as the first UPDATE of IncassatoNewAggDatScadEffSuRB: their effective
               ' due date is reset to pv_datscad and settlement data cleared before they are
               ' appended to dttProvvig.
               strSQL = "SELECT provvig.*, tb_descage, tb_giorni " & _
                        "FROM provvig INNER JOIN tabcage ON provvig.codditt = tabcage.codditt  AND provvig.pv_codage = tabcage.tb_codcage INNER JOIN scaden ON provvig.codditt = scaden.codditt AND provvig.pv_conto = scaden.sc_conto AND provvig.pv_anno = scaden.sc_annpar AND provvig.pv_serie = scaden.sc_alfpar AND provvig.pv_numdoc = scaden.sc_numpar AND provvig.pv_numrat = scaden.sc_numrata AND provvig.pv_impscad = scaden.sc_importo AND provvig.pv_tippaga = scaden.sc_tippaga " & _
                        "WHERE provvig.codditt = " & CStrSQL(strDitta) & " AND tabcage.tb_tippro = 'I' AND pv_origine = 'T' AND pv_segno <> 0 AND pv_impvmat = 0 AND pv_provv <> 0  AND pv_flag = 'N' AND pv_tippaga < 3"
               dttScad = OpenRecordset(strSQL)
               If dttScad.Rows.Count > 0 Then
                   ' bAggScadEff records that some pv_tippaga < 3 rows were loaded; the grouping
                   ' step below runs only then and only when nCausRagg is non-zero.
                   bAggScadEff = True
                   For nProvvig = 0 To dttScad.Rows.Count - 1
                       With dttScad.Rows(nProvvig)
                           .Item("pv_datscadeff") = NTSCDate(.Item("pv_datscad"))
                           .Item("pv_scflsaldato") = "N"
                           .Item("pv_dtsaldato") = DBNull.Value
                       End With
                       dttScad.AcceptChanges()
                   Next
                   For nProvvig = 0 To dttScad.Rows.Count - 1
                       dttProvvig.ImportRow(dttScad.Rows(nProvvig))
                   Next
                   dttProvvig.AcceptChanges()
               End If

               ' No rows of either kind means nothing can mature negative, so the method ends
               ' early with True.
               If dttProvvig.Rows.Count = 0 Then
                   Return True
               End If

               dttScad.Clear()
               dttScad.Dispose()


               If nCausRagg <> 0 And bAggScadEff Then

                   ' Same selection as the grouping step in IncassatoNewAggDatScadEffSuRB. Here
                   ' the instalment lookup already filters on sc_importo > 0, and results are
                   ' applied to the matching pv_progr row of dttProvvig.
                   strSQL = "SELECT DISTINCT pv_progr, pv_conto, pn_datreg, pn_numreg " & _
                            "FROM provvig INNER JOIN tabcage ON provvig.codditt = tabcage.codditt  AND provvig.pv_codage = tabcage.tb_codcage INNER JOIN scaden ON provvig.codditt = scaden.codditt AND provvig.pv_conto = scaden.sc_conto AND provvig.pv_anno = scaden.sc_annpar AND provvig.pv_serie = scaden.sc_alfpar AND provvig.pv_numdoc = scaden.sc_numpar AND provvig.pv_numrat = scaden.sc_numrata AND provvig.pv_impscad = scaden.sc_importo AND provvig.pv_tippaga = scaden.sc_tippaga INNER JOIN prinot ON scaden.codditt = prinot.codditt AND scaden.sc_dtsaldato = prinot.pn_datreg  AND scaden.sc_rgsaldato = prinot.pn_numreg  " & _
                            "WHERE provvig.codditt = " & CStrSQL(strDitta) & " AND tabcage.tb_tippro = 'I' AND pv_datscad <= " & CDataSQL(strData) & " AND " & _
                            "pv_origine = 'T' AND pv_segno <> 0 AND pv_impvmat = 0 AND pv_provv <> 0  AND pv_flag = 'N' AND pv_tippaga < 3 AND scaden.sc_flsaldato = 'S' AND prinot.pn_causale = " & nCausRagg
                   dttScad = OpenRecordset(strSQL)

                   For Each pvRow As DataRow In dttScad.Rows

                       strSQL = "SELECT " & _
                                       "sc_datsca, sc_importo, sc_flsaldato, sc_dtsaldato, sc_insolu " & _
                                    "FROM scaden " & _
                                    "WHERE codditt = " & CStrSQL(strDitta) & " AND " & _
                                   "sc_datreg = " & CDataSQL(NTSCDate(pvRow.Item("pn_datreg"))) & " AND " & _
                                   "sc_numreg = " & NTSCInt(pvRow.Item("pn_numreg")).ToString() & " AND " & _
                                   "sc_conto = " & NTSCInt(pvRow.Item("pv_conto")).ToString() & " AND sc_importo > 0"
                       dttScufa = OpenRecordset(strSQL)

                       If dttScufa.Rows.Count > 0 Then

                           ' Matches on pv_progr in the in-memory table. When several rows share
                           ' it, only the first one is updated.
                           aProvvig = dttProvvig.Select("pv_progr = " & pvRow.Item("pv_progr").ToString())

                           If aProvvig.Length > 0 Then
                               aProvvig(0).Item("pv_datscadeff") = NTSCDate(dttScufa.Rows(0).Item("sc_datsca"))
                               ' Marked settled only when the new instalment is settled and
                               ' sc_insolu is 'N'; otherwise only pv_datscadeff changes.
                               If NTSCStr(dttScufa.Rows(0).Item("sc_flsaldato")) = "S" And NTSCStr(dttScufa.Rows(0).Item("sc_insolu")) = "N" Then
                                   aProvvig(0).Item("pv_scflsaldato") = "S"
                                   aProvvig(0).Item("pv_dtsaldato") = NTSCDate(dttScufa.Rows(0).Item("sc_dtsaldato"))
                               End If
                           End If

                           dttProvvig.AcceptChanges()

                       End If

                       dttScufa.Clear()
                       dttScufa.Dispose()

                   Next

                   dttScad.Clear()
                   dttScad.Dispose()

               End If

               ' Rows still unmatured with pv_tippaga < 3 get their settlement data from an
               ' instalment settled by any entry other than nCausRagg. Rows already matured in the
               ' first step are excluded by pv_impvmat = 0.
               aProvvig = dttProvvig.Select("pv_tippaga < 3 AND pv_origine = 'T' AND pv_segno <> 0 AND pv_impvmat = 0 AND pv_provv <> 0  AND pv_flag = 'N' AND pv_tippaga < 3")
               If aProvvig.Length > 0 Then
                   For nProvvig = 0 To aProvvig.Length - 1
                       With aProvvig(nProvvig)
                           ' The instalment is matched on year, series, number and instalment from
                           ' the document columns, plus the same amount and payment type, as in
                           ' the join of the UPDATE version.
                           strSQL = "SELECT sc_dtsaldato FROM scaden INNER JOIN prinot ON scaden.codditt = prinot.codditt AND scaden.sc_dtsaldato = prinot.pn_datreg AND scaden.sc_rgsaldato = prinot.pn_numreg " & _
                                    "WHERE scaden.codditt = " & CStrSQL(strDitta) & " AND sc_flsaldato = 'S' AND pn_causale <> " & nCausRagg.ToString() & " AND " & _
                                    "sc_conto = " & NTSCInt(.Item("pv_conto")) & " AND " & _
                                   "sc_annpar = " & NTSCInt(.Item("pv_anno")) & " AND " & _
                                   "sc_alfpar = " & CStrSQL(.Item("pv_serie")) & " AND " & _
                                   "sc_numpar = " & NTSCInt(.Item("pv_numdoc")) & " AND " & _
                                   "sc_numrata = " & NTSCInt(.Item("pv_numrat")) & " AND " & _
                                   "sc_importo = " & CDblSQL(NTSCDec(.Item("pv_impscad"))) & " AND " & _
                                   "sc_tippaga = " & NTSCInt(.Item("pv_tippaga"))

                           dttScad = OpenRecordset(strSQL)

                           If dttScad.Rows.Count > 0 Then
                               .Item("pv_scflsaldato") = "S"
                               .Item("pv_dtsaldato") = NTSCDate(dttScad.Rows(0).Item("sc_dtsaldato"))
                           End If

                           dttScad.Clear()
                           dttScad.Dispose()

                       End With
                   Next
               End If
               dttProvvig.AcceptChanges()

               ' Settled rows eligible to mature. With bRbNoChiucli only rows settled on or before
               ' strData are kept.
               aProvvig = dttProvvig.Select("pv_scflsaldato = 'S' AND pv_origine = 'T' AND pv_segno <> 0 AND pv_impvmat = 0 AND pv_provv <> 0  AND pv_flag = 'N' AND pv_tippaga < 3" & _
                                             IIf(bRbNoChiucli, " AND pv_dtsaldato <= " & CDataSQL(strData), "").ToString())
               If aProvvig.Length > 0 Then

                   For nProvvig = 0 To aProvvig.Length - 1
                       With aProvvig(nProvvig)
                           strSQL = "SELECT TOP 1 sc_conto FROM scaden " & _
                                    "WHERE codditt = " & CStrSQL(strDitta) & " AND " & _
                                    "sc_conto = " & NTSCInt(.Item("pv_conto")) & " AND " & _
                                   "sc_annpar = " & NTSCInt(.Item("pv_anno")) & " AND " & _
                                   "sc_alfpar = " & CStrSQL(.Item("pv_serie")) & " AND " & _
                                   "sc_numpar = " & NTSCInt(.Item("pv_numdoc")) & " AND " & _
                                   "sc_numrata = " & NTSCInt(.Item("pv_numrat")) & " AND " & _
                                   "sc_importo = " & CDblSQL(NTSCDec(.Item("pv_impscad"))) & " AND " & _
                                   "sc_tippaga = " & NTSCInt(.Item("pv_tippaga"))

                           ' A row matures when bRbNoChiucli is set, or when its effective due
                           ' date plus tb_giorni has been reached, and in both cases only if the
                           ' matching instalment still exists. OrElse skips the date arithmetic
                           ' when bRbNoChiucli is True.
                           If (bRbNoChiucli OrElse DateAdd(DateInterval.Day, NTSCInt(.Item("tb_giorni")), NTSCDate(.Item("pv_datscadeff"))) <= NTSCDate(strData)) AndAlso OpenRecordset(strSQL).Rows.Count > 0 Then
                               .Item("pv_datmatu") = NTSCDate(strData)
                               .Item("pv_impvmat") = NTSCDec(.Item("pv_provv"))
                           End If
                       End With
                   Next

               End If
               dttProvvig.AcceptChanges()

               If dttProvvig.Rows.Count = 0 Then
                   ' Se nessuna riga interessata --> OK posso uscire
                   Return True
               End If

               ' Same final test as TestPreElabora_1. Without negative amounts the method returns
               ' True and dttProvvig keeps all evaluated rows.
               aProvvig = dttProvvig.Select("pv_impvmat < 0")
               If aProvvig.Length = 0 Then
                   ' Non ci sono fatture maturate e non maturate posso uscire
                   Return True
               End If

               ' Walks backwards so deleting rows keeps the remaining indices valid, leaving only
               ' negative-amount rows to be reported with False.
               For nProvvig = dttProvvig.Rows.Count - 1 To 0 Step -1
                   If NTSCDec(dttProvvig.Rows(nProvvig).Item("pv_impvmat")) >= 0 Then
                       ' Allora la fattura è in regola --> no malus
                       dttProvvig.Rows(nProvvig).Delete()
                   End If
               Next
               dttProvvig.AcceptChanges()
               If dttProvvig.Rows.Count > 0 Then
                   Return False
               Else
                   Return True
               End If

           Catch ex As Exception
               Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
           Finally
               ' Runs on every exit. The two scratch tables are cleared and disposed whether or
               ' not they were already disposed inside the loops.
               dttScad.Clear()
               dttScad.Dispose()
               dttScufa.Clear()
               dttScufa.Dispose()
           End Try

       End Function

End Class
