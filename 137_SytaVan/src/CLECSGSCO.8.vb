' Prepares default column values for a new contract renewal row in NNRINNOVI and checks column
' edits on that table. Defaults come from the highest-numbered existing renewal in dsShared or,
' when there is none, from the first NNCONTRAS row. Start date, expiry date, current period and
' year are derived from the contract's nnc_durata code and its nnc_fatratei flag. Fee totals come
' from NNMOVCTRA detail rows, either in memory or loaded through oCldGsco. Before a column
' changes, unchanged values are skipped and the edit is validated, then dispatched by name to a
' per-column method. Errors in both methods go through GestError and are either thrown or raised
' as a remote event.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLDUTANAG
Imports System.Reflection

Partial Public Class CLECSGSCO
	Inherits CLE__BASE
	
	''' <summary>
	''' ds is changed mainly through column DefaultValue, so rows added later pick these values up.
	''' dsShared must hold NNRINNOVI and an NNCONTRAS table with at least one row; otherwise the
	''' exception lands in the Catch block.
	''' </summary>
	Overridable Sub RinnoviSetDefaultValue(ByRef ds As DataSet)
		Dim n As Integer
		Dim strTipoFatturaz As String = ""
		Dim oTbCmd As New DataTable
		Dim dsTemp As DataSet = Nothing
		Dim selRow() As DataRow
		Dim dtConto, Datascad As String
		Dim Datadec As Date
		Dim lMesi As Integer
		Dim Annocorr As Integer
		Dim oRow As DataRow
		Dim cRif, sDurata1, sDurata As String
		Dim rig As DataRow
		Dim lPercorr As Integer
		Dim DatadecCanone, DecorrenCanone As Decimal
		Try
			
			ds.Tables("NNRINNOVI").Columns("codditt").DefaultValue = strDittaCorrente
			ds.Tables("NNRINNOVI").Columns("nnr_numcontr").DefaultValue = lSecoNumcontr
			' The new id is the highest existing nnr_rinnid plus one, so existing ids 1, 2 and 3
			' give 4; with no renewals it starts at "1".
			selRow = dsShared.Tables("NNRINNOVI").Select("", "nnr_rinnid DESC")
			If selRow.Length() = 0 Then
				ds.Tables("NNRINNOVI").Columns("nnr_rinnid").DefaultValue = "1"
			Else
				ds.Tables("NNRINNOVI").Columns("nnr_rinnid").DefaultValue = NTSCInt(selRow(0)("nnr_rinnid")) + 1
			End If
			
			If dsShared.Tables("NNRINNOVI").Rows.Count > 0 Then
				' This uses the same descending sort as the id lookup, so oRow is the renewal with
				' the highest id.
				oRow = dsShared.Tables("NNRINNOVI").Select("", "nnr_rinnid DESC")(0)
				ds.Tables("NNRINNOVI").Columns("nnr_note").DefaultValue = NTSCStr(oRow("nnr_note"))
				ds.Tables("NNRINNOVI").Columns("nnr_tpdetcan").DefaultValue = NTSCStr(oRow("nnr_tpdetcan"))
				ds.Tables("NNRINNOVI").Columns("nnr_annocorr").DefaultValue = NTSCStr(oRow("nnr_annocorr"))
				ds.Tables("NNRINNOVI").Columns("nnr_percorr").DefaultValue = NTSCStr(oRow("nnr_percorr"))
				ds.Tables("NNRINNOVI").Columns("nnr_periodfc").DefaultValue = NTSCStr(oRow("nnr_periodfc"))
				
				' The new renewal starts the day after the previous one expired, so an expiry of
				' 31/03/2024 gives a start of 01/04/2024.
				Datascad = NTSCStr(DateAdd("d", 1, NTSCDate(oRow("NNR_DATASCAD"))))
				ds.Tables("NNRINNOVI").Columns("nnr_datadec").DefaultValue = Datascad
				' With fatratei "S", the expiry lands on the month that closes the
				' calendar-aligned period containing the start month. That month and year are
				' passed to FineMese; for example, code T with an April start gives lMesi 6. For M
				' the start month itself is used.
				If NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_fatratei")) = "S" Then
					sDurata = NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_durata"))
					If sDurata = "A" Then
						lMesi = 12
					ElseIf sDurata = "S" Then
						Select Case Month(NTSCDate(Datascad))
							Case 1, 2, 3, 4, 5, 6
								lMesi = 6
							Case Else
								lMesi = 12
						End Select
					ElseIf sDurata = "Q" Then
						Select Case Month(NTSCDate(Datascad))
							Case 1, 2, 3, 4
								lMesi = 4
							Case 5, 6, 7, 8
								lMesi = 8
							Case Else
								lMesi = 12
						End Select
					ElseIf sDurata = "T" Then
						Select Case Month(NTSCDate(Datascad))
							Case 1, 2, 3
								lMesi = 3
							Case 4, 5, 6
								lMesi = 6
							Case 7, 8, 9
								lMesi = 9
							Case Else
								lMesi = 12
						End Select
					ElseIf sDurata = "B" Then
						Select Case Month(NTSCDate(Datascad))
							Case 1, 2
								lMesi = 2
							Case 3, 4
								lMesi = 4
							Case 5, 6
								lMesi = 6
							Case 7, 8
								lMesi = 8
							Case 9, 10
								lMesi = 10
							Case Else
								lMesi = 12
						End Select
					ElseIf sDurata = "M" Then
						lMesi = Month(NTSCDate(Datascad))
					End If
					ds.Tables("NNRINNOVI").Columns("nnr_datascad").DefaultValue = FineMese("01/" & lMesi & "/" & Year(NTSCDate(Datascad)))
					
				Else
					' Without fatratei, the expiry is the start date plus one whole period, minus
					' one day. For code Q, 01/04/2024 plus 4 months is 01/08/2024, minus a day
					' gives 31/07/2024.
					sDurata1 = NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_durata"))
					If sDurata1 = "A" Then
						lMesi = 12
					ElseIf sDurata1 = "S" Then
						lMesi = 6
					ElseIf sDurata1 = "Q" Then
						lMesi = 4
					ElseIf sDurata1 = "T" Then
						lMesi = 3
					ElseIf sDurata1 = "B" Then
						lMesi = 2
					ElseIf sDurata1 = "M" Then
						lMesi = 1
					End If
					cRif = NTSCStr(DateAdd("m", lMesi, NTSCDate(Datascad)))
					cRif = NTSCStr(DateAdd("d", -1, NTSCDate(cRif)))
					ds.Tables("NNRINNOVI").Columns("nnr_datascad").DefaultValue = cRif
				End If
				
				ds.Tables("NNRINNOVI").Columns("nnr_canonean").DefaultValue = NTSCStr(oRow("nnr_canonean"))
				ds.Tables("NNRINNOVI").Columns("nnr_canoneac").DefaultValue = NTSCStr(oRow("nnr_canoneac"))
				ds.Tables("NNRINNOVI").Columns("nnr_descanf").DefaultValue = NTSCStr(oRow("nnr_descanf"))
				
				ds.Tables("NNRINNOVI").Columns("nnr_codpaga").DefaultValue = NTSCStr(oRow("nnr_codpaga"))
				ds.Tables("NNRINNOVI").Columns("nnr_codcage").DefaultValue = NTSCStr(oRow("nnr_codcage"))
				ds.Tables("NNRINNOVI").Columns("nnr_codcage2").DefaultValue = NTSCStr(oRow("nnr_codcage2"))
				ds.Tables("NNRINNOVI").Columns("nnr_provv").DefaultValue = NTSCStr(oRow("nnr_provv"))
				ds.Tables("NNRINNOVI").Columns("nnr_provv2").DefaultValue = NTSCStr(oRow("nnr_provv2"))
				ds.Tables("NNRINNOVI").Columns("nnr_vprovv").DefaultValue = NTSCStr(oRow("nnr_vprovv"))
				ds.Tables("NNRINNOVI").Columns("nnr_vprovv2").DefaultValue = NTSCStr(oRow("nnr_vprovv2"))
				oRow = Nothing
				
			Else
				' With no earlier renewal, note, detail type and period are seeded from the
				' contract header instead.
				ds.Tables("NNRINNOVI").Columns("nnr_note").DefaultValue = NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_note"))
				ds.Tables("NNRINNOVI").Columns("nnr_tpdetcan").DefaultValue = NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_tpdetcan"))
				sDurata = NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_durata"))
				' The period code is copied from nnc_durata except S, which becomes "U", and Q,
				' which becomes "R".
				If sDurata = "S" Then
					cRif = "U"
				ElseIf sDurata = "Q" Then
					cRif = "R"
				Else
					cRif = NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_durata"))
				End If
				
				ds.Tables("NNRINNOVI").Columns("nnr_Periodfc").DefaultValue = cRif
				Datascad = NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_datadec1"))
				ds.Tables("NNRINNOVI").Columns("nnr_datadec").DefaultValue = Datascad
				
				If NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_fatratei")) = "S" Then
					' With fatratei, a first renewal always runs to 31/12 of its start year.
					ds.Tables("NNRINNOVI").Columns("nnr_datascad").DefaultValue = IntSetDate("31/12/" & Year(NTSCDate(Datascad)))
				Else
					sDurata = NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_durata"))
					If sDurata = "A" Then
						lMesi = 12
					ElseIf sDurata = "S" Then
						lMesi = 6
					ElseIf sDurata = "Q" Then
						lMesi = 4
					ElseIf sDurata = "T" Then
						lMesi = 3
					ElseIf sDurata = "B" Then
						lMesi = 2
					ElseIf sDurata = "M" Then
						lMesi = 1
					End If
					cRif = NTSCStr(DateAdd("m", lMesi, NTSCDate(Datascad)))
					cRif = NTSCStr(DateAdd("d", -1, NTSCDate(cRif)))
					ds.Tables("NNRINNOVI").Columns("nnr_datascad").DefaultValue = cRif
				End If
				
				'Per Anno da A=1, per Semestre da S=1 S=2, per Quadrimestre Q=1 Q=2 To
				ds.Tables("NNRINNOVI").Columns("nnr_annocorr").DefaultValue = Year(Now)
				' Datascad is reused here: it now holds the expiry just set, which decides the
				' current period below.
				Datascad = NTSCStr(ds.Tables("NNRINNOVI").Columns("nnr_datascad").DefaultValue)
				
				' The period number is the position, within the year, of the period holding the
				' expiry month. For example, code T with expiry 31/12 gives 4, and code B with a
				' July expiry gives 4.
				If NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_fatratei")) = "S" Then
					sDurata = NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_durata"))
					If sDurata = "A" Then
						lPercorr = 1
					ElseIf sDurata = "S" Then
						lPercorr = NTSCInt(IIf(Month(NTSCDate(Datascad)) <= 6, 1, 2))
					ElseIf sDurata = "Q" Then
						Select Case Month(NTSCDate(Datascad))
							Case 1, 2, 3, 4
								lPercorr = 1
							Case 5, 6, 7, 8
								lPercorr = 2
							Case Else
								lPercorr = 3
						End Select
					ElseIf sDurata = "T" Then
						Select Case Month(NTSCDate(Datascad))
							Case 1, 2, 3
								lPercorr = 1
							Case 4, 5, 6
								lPercorr = 2
							Case 7, 8, 9
								lPercorr = 3
							Case Else
								lPercorr = 4
						End Select
					ElseIf sDurata = "B" Then
						Select Case Month(NTSCDate(Datascad))
							Case 1, 2
								lPercorr = 1
							Case 3, 4
								lPercorr = 2
							Case 5, 6
								lPercorr = 3
							Case 7, 8
								lPercorr = 4
							Case 9, 10
								lPercorr = 5
							Case Else
								lPercorr = 6
						End Select
					ElseIf sDurata = "M" Then
						lPercorr = Month(NTSCDate(Datascad))
					End If
				Else
					lPercorr = 1
				End If
				ds.Tables("NNRINNOVI").Columns("nnr_percorr").DefaultValue = lPercorr
				dtConto = ""
				' When the contract has an account that ValCodiceDb finds in ANAGRA, oTbCmd
				' receives that record and its payment code and agent become the defaults;
				' otherwise both default to 0.
				If NTSCInt(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_conto")) <> 0 And oCldGsco.ValCodiceDb(NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_conto")), strDittaCorrente, "ANAGRA", "N", dtConto, oTbCmd, "", "", "") Then
					ds.Tables("NNRINNOVI").Columns("nnr_codpaga").DefaultValue = NTSCStr(oTbCmd.Rows(0)("an_codpag"))
					ds.Tables("NNRINNOVI").Columns("nnr_codcage").DefaultValue = NTSCStr(oTbCmd.Rows(0)("an_agente"))
				Else
					ds.Tables("NNRINNOVI").Columns("nnr_codpaga").DefaultValue = 0
					ds.Tables("NNRINNOVI").Columns("nnr_codcage").DefaultValue = 0
				End If
			End If
			' Every new renewal starts as not invoiced, whichever source supplied the other
			' defaults.
			ds.Tables("NNRINNOVI").Columns("nnr_fatturato").DefaultValue = "N"
			
			' Totals are recomputed only when ds already holds a row and its detail type is not
			' "S".
			If ds.Tables("NNRINNOVI").Rows.Count > 0 Then
				'Recupera  gli importi dal Dettaglio Possibili combinazioni
				'1) Nessun Corpo di contratto inserituto: dsCorpoShared = Nothing
				'2) Corpo di contratto inserito ancora non salvato il DettaglKO
				'3) Corpo di contratto con Dettaglio already salvato
				If NTSCStr(ds.Tables("NNRINNOVI").Rows(0)("nnr_tpdetcan")) <> "S" Then
					' n doubles as a flag. It is 2 when there is no body data in memory, or none
					' for this contract and renewal (nIdRin); in that case the detail is read from
					' the database into dsTemp. After this it is reused as the loop index.
					If dsCorpoShared Is Nothing Then
						n = 2
					ElseIf dsCorpoShared.Tables("NNMOVCTRA").Select("codditt = " & CStrSQL(strDittaCorrente) & " AND nnr_numcontr = " & lSecoNumcontr & " AND nnr_rinnid = " & nIdRin).Length = 0 Then
						n = 2
					End If
					If n = 2 Then
						oCldGsco.RinnoviGetAnalitico(strDittaCorrente, lSecoNumcontr, dsTemp, nIdRin)
						For n = 0 To dsTemp.Tables("NNMOVCTRA").Rows.Count() - 1
							rig = dsTemp.Tables("NNMOVCTRA").Rows(n)
							DecorrenCanone = DecorrenCanone + NTSCDec(rig("nnr_canonean"))
							DatadecCanone = DatadecCanone + NTSCDec(rig("nnr_canone"))
							rig = Nothing
						Next
					Else
						' The in-memory branch sums every NNMOVCTRA row in dsCorpoShared, without
						' the company, contract and renewal filter used in the check above.
						For n = 0 To dsCorpoShared.Tables("NNMOVCTRA").Rows.Count() - 1
							rig = dsCorpoShared.Tables("NNMOVCTRA").Rows(n)
							DecorrenCanone = DecorrenCanone + NTSCDec(rig("nnr_canonean"))
							DatadecCanone = DatadecCanone + NTSCDec(rig("nnr_canone"))
							rig = Nothing
						Next
					End If
					ds.Tables("NNRINNOVI").Rows(0)("nnr_canonean") = DecorrenCanone
					ds.Tables("NNRINNOVI").Rows(0)("nnr_canoneac") = DatadecCanone
					' AcceptChanges sets the row state back to Unchanged, so the recomputed totals
					' are not left as pending edits.
					ds.Tables("NNRINNOVI").Rows(0).AcceptChanges()
				End If
			End If
			
			' For fatratei contracts, period and year are recomputed from the final expiry
			' default. This overrides values copied from the previous renewal. For example, code S
			' with expiry 30/06/2024 gives period 2 and year 2024.
			If NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_fatratei")) = "S" Then
				Annocorr = 0
				Datadec = NTSCDate(ds.Tables("NNRINNOVI").Columns("nnr_datascad").DefaultValue)
				Annocorr = Year(Datadec)
				sDurata = NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_durata"))
				If sDurata = "A" Then
					lPercorr = 1
				ElseIf sDurata = "S" Then
					lPercorr = NTSCInt(IIf(Month(Datadec) <= 6, 1, 2))
				ElseIf sDurata = "Q" Then
					Select Case Month(Datadec)
						Case 1, 2, 3, 4
							lPercorr = 1
						Case 5, 6, 7, 8
							lPercorr = 2
						Case Else
							lPercorr = 3
					End Select
				ElseIf sDurata = "T" Then
					Select Case Month(Datadec)
						Case 1, 2, 3
							lPercorr = 1
						Case 4, 5, 6
							lPercorr = 2
						Case 7, 8, 9
							lPercorr = 3
						Case Else
							lPercorr = 4
					End Select
				ElseIf sDurata = "B" Then
					Select Case Month(Datadec)
						Case 1, 2
							lPercorr = 1
						Case 3, 4
							lPercorr = 2
						Case 5, 6
							lPercorr = 3
						Case 7, 8
							lPercorr = 4
						Case 9, 10
							lPercorr = 5
						Case Else
							lPercorr = 6
					End Select
				ElseIf sDurata = "M" Then
					lPercorr = Month(Datadec)
				End If
				
				' Each default is only rewritten when it differs from the recomputed value.
				If NTSCInt(ds.Tables("NNRINNOVI").Columns("nnr_percorr").DefaultValue) <> lPercorr Then
					ds.Tables("NNRINNOVI").Columns("nnr_percorr").DefaultValue = lPercorr
				End If
				If Not NTSCInt(ds.Tables("NNRINNOVI").Columns("nnr_annocorr").DefaultValue) = Annocorr Then
					ds.Tables("NNRINNOVI").Columns("nnr_annocorr").DefaultValue = Year(Datadec)
				End If
				
			End If
			If dsShared.Tables("NNRINNOVI").Rows.Count > 0 Then
				' If any existing renewal has status C, the default becomes "S". If the last row
				' in table order (not the highest id) is invoiced, "C" is set instead, since that
				' check runs second.
				If dsShared.Tables("NNRINNOVI").Select("nnr_statusp='C'").Length() > 0 Then
					ds.Tables("NNRINNOVI").Columns("nnr_statusp").DefaultValue = "S"
				End If
				If NTSCStr(dsShared.Tables("NNRINNOVI").Rows(dsShared.Tables("NNRINNOVI").Rows.Count - 1).Item("nnr_fatturato")) = "S" Then
					ds.Tables("NNRINNOVI").Columns("nnr_statusp").DefaultValue = "C"
				End If
			End If
		Catch Err As Exception
			' When GestErrorCallThrow is true the error is thrown to the caller and the remote
			' event below is not reached.
			If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
			ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
		End Try
		
	End Sub
	
	''' <summary>
	''' Column-change handler for NNRINNOVI. It lets a column-specific method veto or adjust a
	''' change without this method knowing the column.
	''' </summary>
	Overridable Sub RinnoviBeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
		Dim cErrore As String = ""
		Dim crpcolumn As String
		Dim m As MethodInfo
		Try
			
			' Old and proposed values are compared as strings. When they match, the upper-case
			' column name is appended to strPrevCelValue with a ";" separator, and no validation
			' or dispatch follows.
			If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
				strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
				Exit Sub
			End If
			
			' CheckCellaShort fills cErrore on failure. The throw is caught below and reported
			' through GestError like any other error.
			If Not CheckCellaShort(e, cErrore) Then Throw New NTSException(cErrore)
			
			'occorre cercare nel file e invocare il subroutine relativo.
			crpcolumn = "RinnoviBeforeColUpdate_" & e.Column.ColumnName.ToLower
			
			' GetMethod with only a name finds public methods only, and the name uses the
			' lower-case column name. A column nnr_datascad therefore needs a public
			' RinnoviBeforeColUpdate_nnr_datascad. Columns without such a method get no extra
			' check.
			m = Me.GetType().GetMethod(crpcolumn)
			If Not m Is Nothing Then
				' Exceptions thrown inside the invoked method arrive wrapped in a
				' TargetInvocationException before reaching the Catch block.
				m.Invoke(Me, New Object() {sender, e})
			End If
			
		Catch Err As Exception
			If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
			ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
		End Try
	End Sub
	
End Class
