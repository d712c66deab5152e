Option Explicit On

Imports System.Data
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Partial Public Class CLDCSGSER
	Inherits CLD__BASE

#Region "CldSgSER Methods"

	''' <summary>
	''' Aggiornamento dello status della chiamata 
	''' </summary>
	''' <param name="strDitta"></param>
	''' <param name="lCodchia"></param>
	''' <param name="strNewStatus"></param>
	''' <param name="nNewCodmsos"></param>
	''' <param name="strNewDatchiu"></param>
	''' <param name="dNewOrachiu"></param>
	''' <remarks></remarks>
	Public Overridable Sub AggiornaChiamata(ByVal strDitta As String, ByVal lCodchia As Integer, _
																	ByVal strNewStatus As String, ByVal nNewCodmsos As Integer, _
																	ByVal strNewDatchiu As String, ByVal dNewOrachiu As Decimal)

		Dim bAggiornaAttivita As Boolean = False

		Dim bAggiornaMatImp As Boolean = False

		Dim dTb As DataTable
		Dim dTbAppo As DataTable
		Dim lRecAff As Integer = 0
		Dim strSQL As String = ""
		Dim strOldStatus As String = ""

		' Created up front so the Finally always has tables to clear, even when the first query
		' fails.
		dTb = New DataTable
		dTbAppo = New DataTable

		Try

			'cerco lo status corrente sul db
			strSQL = "SELECT op_status FROM nnchiam WHERE codditt = " & CStrSQL(strDitta) _
							 & " AND op_codchia = " & lCodchia
			dTb = Me.OpenRecordset(strSQL)
			' An unknown call has no row here, so Rows(0) fails and the caller gets an
			' NTSException before anything is written.
			strOldStatus = NTSCStr(dTb.Rows(0).Item("op_status"))
			dTb.Clear()
			dTb.Dispose()

			strSQL = "UPDATE nnchiam " _
									& " SET op_status = " & CStrSQL(strNewStatus) _
									& ", op_codmsos = " & nNewCodmsos _
									& ", op_datchiu = " & CDataSQL(strNewDatchiu) _
									& ", op_orachiu = " & CDblSQL(dNewOrachiu) _
									& ", op_ultagg = " & CDataOraSQL(Now) _
									& ", op_opnome = " & CStrSQL(oApp.User.Nome) _
								& " WHERE codditt = " & CStrSQL(strDitta) _
									& " AND op_codchia = " & lCodchia

			lRecAff = Me.Execute(strSQL)

			' No row updated means nothing further is done, including machine dates.
			If lRecAff = 0 Then Exit Sub

			' Re-read after the update so the checks below use the stored op_codart, op_datchiu
			' and op_codtchi, not the parameters.
			strSQL = "SELECT * FROM nnchiam WHERE codditt = " & CStrSQL(strDitta) _
							 & " AND op_codchia = " & lCodchia
			dTb = Me.OpenRecordset(strSQL)

			If dTb.Rows.Count = 0 Then Exit Sub
			' Without an article or a close date, no machine date is written.
			If (NTSCStr(dTb.Rows(0).Item("op_codart")).Trim = "" Or _
					NTSCStr(dTb.Rows(0).Item("op_datchiu")).Trim = "") Then Exit Sub

			' Machine dates change only on a real transition to "C": re-saving a call that was
			' already closed leaves nnmatrics untouched, which is why strOldStatus is read before
			' the UPDATE.
			If NTSCStr(dTb.Rows(0).Item("op_status")) = "C" And Not NTSCStr(dTb.Rows(0).Item("op_status")) = strOldStatus Then

				'cerco se devono essere aggiornate le macchine legate al tipo chiamata
				strSQL = "SELECT tb_aggman1, tb_aggman2 FROM tabtchi WHERE codditt = " & CStrSQL(strDitta) & " AND tb_codtchi = " & NTSCStr(dTb.Rows(0).Item("op_codtchi"))
				dTbAppo = Me.OpenRecordset(strSQL)
				' "S" in tb_aggman1 copies the close date into rl_datman1, and "S" in tb_aggman2
				' copies it into rl_datman2. A missing tabtchi row makes Rows(0) fail.
				bAggiornaAttivita = IIf(NTSCStr(dTbAppo.Rows(0).Item("tb_aggman1")) = "S", True, False)
				bAggiornaMatImp = IIf(NTSCStr(dTbAppo.Rows(0).Item("tb_aggman2")) = "S", True, False)
				dTbAppo.Clear()
				dTbAppo.Dispose()

				' With neither flag set, the machines are not even read, and every UPDATE below
				' sets at least one date column.
				If Not bAggiornaAttivita And Not bAggiornaMatImp Then Exit Sub

				strSQL = "SELECT cm_matric, cm_codart FROM nnchimat " _
								 & "WHERE codditt = " & CStrSQL(strDitta) _
								 & " AND cm_codchia = " & lCodchia _
				& " ORDER BY codditt, cm_codchia, cm_matric"
				dTbAppo = Me.OpenRecordset(strSQL)

				For i As Integer = 0 To dTbAppo.Rows.Count - 1

					' Each machine is matched by article plus serial number. A pair that is not in
					' nnmatrics updates nothing, and the row count is not checked.
					strSQL = "UPDATE nnmatrics SET rl_ultagg = " & CDataOraSQL(Now) _
									& ", rl_opnome = " & CStrSQL(oApp.User.Nome) _
									& IIf(bAggiornaAttivita, ", rl_datman1 = " & CDataSQL(strNewDatchiu), "").ToString _
									& IIf(bAggiornaMatImp, ", rl_datman2 = " & CDataSQL(strNewDatchiu), "").ToString _
				 & " WHERE codditt = " & CStrSQL(strDitta) _
				 & " AND rl_codart = " & CStrSQL(dTbAppo.Rows(i).Item("cm_codart")) _
				 & " AND rl_matric = " & CStrSQL(dTbAppo.Rows(i).Item("cm_matric"))

					Me.Execute(strSQL)

				Next

			End If

		Catch objEx As Exception

			' strSQL holds the last statement built, so the error carries the query that was
			' running.
			Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))

		Finally

			dTb.Clear()
			dTb.Dispose()
			dTbAppo.Clear()
			dTbAppo.Dispose()

		End Try

	End Sub

	''' <summary>
	''' Apertura della data table utilizzata nella scelta dell'associazione dell'organigramma alla chiamata 
	''' </summary>
	''' <param name="strDitta">Codice ditta</param>
	''' <param name="lProgr">Progressivo da cercare</param>
	''' <param name="dttTmp">Data table utilizzata</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Overridable Function ApriDataTableOrganig(ByVal strDitta As String, _
																	 ByVal lProgr As Integer, _
																	 ByRef dttTmp As DataTable) As Boolean

		Dim strSQL As String = ""

		Try

			' tabcont is joined on the company too, while tabruaz and tabstat are joined on the
			' code alone.
			strSQL = "SELECT organig.*, tabruaz.tb_desruaz, tabcont.*, tabstat.tb_desstat" _
							 & " FROM organig LEFT JOIN tabruaz ON organig.og_codruaz = tabruaz.tb_codruaz" _
							 & " LEFT JOIN tabcont ON organig.codditt = tabcont.codditt" _
																 & " AND organig.og_codcont = tabcont.tb_codcont" _
							 & " LEFT JOIN tabstat ON organig.og_stato = tabstat.tb_codstat" _
							 & " WHERE organig.codditt = " & CStrSQL(strDitta) _
							 & " AND og_progr = " & lProgr

			' The table is returned through dttTmp. On False it has already been cleared and
			' disposed, so the caller must not use it.
			dttTmp = Me.OpenRecordset(strSQL)

			If dttTmp.Rows.Count = 0 Then
				dttTmp.Clear()
				dttTmp.Dispose()
				Return False
			End If

			Return True

		Catch objError As Exception

			' After GestError the function ends without Return, so an error also yields False.
			GestError(objError, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

		End Try

	End Function

	''' <summary>
	''' Assegnazione dell'operatore incaricato alla chiamata e/0 alla prevista di assistenza
	''' </summary>
	''' <param name="strDitta"></param>
	''' <param name="bAggiornaNnchiam"></param>
	''' <param name="bAggiornaAttprevc"></param>
	''' <param name="lCodchia"></param>
	''' <param name="lCodattp"></param>
	''' <param name="lOpinc"></param>
	''' <param name="strDataprev"></param>
	''' <param name="dOraprev"></param>
	''' <remarks></remarks>
	Public Overridable Sub AssegnaOperatoreIncaricato(ByVal strDitta As String, ByVal bAggiornaNnchiam As Boolean, _
																										ByVal bAggiornaAttprevc As Boolean, ByVal lCodchia As Integer, _
																										ByVal lCodattp As Integer, ByVal lOpinc As Integer, _
																										ByVal strDataprev As String, ByVal dOraprev As Decimal)


		Dim strSQL As String = ""

		Try

			' The planned job is updated before the call. With both flags False nothing is
			' written.
			If bAggiornaAttprevc Then

				strSQL = "UPDATE attprevc SET ap_opinc = " & lOpinc _
						 & ", ap_dataprev = " & CDataSQL(strDataprev) _
						 & IIf(Not dOraprev = 0, ", ap_oraprev = " & CDblSQL(dOraprev), "").ToString _
					 & " WHERE codditt = " & CStrSQL(strDitta) _
					 & " AND ap_codattp = " & lCodattp

				Me.Execute(strSQL)

				' When only the planned job changes, the call still gets its last-change stamp;
				' when the call is updated below, the stamp is written there instead.
				If Not bAggiornaNnchiam Then

					strSQL = "UPDATE nnchiam SET op_ultagg = " & CDataOraSQL(Now) _
							 & ", op_opnome = " & CStrSQL(oApp.User.Nome) _
						 & " WHERE codditt = " & CStrSQL(strDitta) _
						 & " AND op_codchia = " & lCodchia

					Me.Execute(strSQL)

				End If

			End If

			If bAggiornaNnchiam Then

				' Assigning a technician also marks the call as assigned ('S').
				strSQL = "UPDATE nnchiam SET op_opinc = " & lOpinc _
						 & ", op_assegnato = 'S', op_ultagg = " & CDataOraSQL(Now) _
						 & ", op_opnome = " & CStrSQL(oApp.User.Nome) _
					 & " WHERE codditt = " & CStrSQL(strDitta) _
					 & " AND op_codchia = " & lCodchia

				Me.Execute(strSQL)

			End If


		Catch objError As Exception

			Throw New NTSException(GestError(objError, Me, strSQL, oApp.InfoError, "", False))

		End Try

	End Sub

	''' <summary>
	''' Cancellazione delle chiamate da annullare
	''' </summary>
	''' <param name="strDitta">Ditta corrente</param>
	''' <param name="strTabella">Tabella in cui operare</param>
	''' <param name="dtrT">Array di datarow da cancellare</param>
	''' <remarks></remarks>
	Public Overridable Sub CancellaChiamate(ByVal strDitta As String, ByVal strTabella As String, ByVal dtrT() As DataRow)

		Dim dtTmp As New DataTable

		Dim lCodchia As Integer = 0
		Dim strFlStatus As String = ""

		Dim strSQL As String = ""


		Try

			For i As Integer = 0 To dtrT.Length - 1

				' Only "NNCHIAM" and "NNCHIAM_A" are mapped; they differ only in the op_ or op1_
				' column prefix.
				Select Case strTabella

					Case "NNCHIAM"
						lCodchia = NTSCInt(dtrT(i).Item("op_codchia"))
						strFlStatus = NTSCStr(dtrT(i).Item("op_status"))

					Case "NNCHIAM_A"
						lCodchia = NTSCInt(dtrT(i).Item("op1_codchia"))
						strFlStatus = NTSCStr(dtrT(i).Item("op1_status"))

				End Select

				' Only calls with status "A" or "D" can be deleted; every other row jumps straight
				' to Esci.
				If Not strFlStatus = "A" And Not strFlStatus = "D" Then GoTo Esci

				'verifico se è stata utilizzata negli attconsc
				strSQL = "SELECT TOP 1 ac_codattc FROM attconsc WHERE" _
								& " codditt = " & CStrSQL(strDitta) _
								& " AND ac_codchia = " & lCodchia

				dtTmp = Me.OpenRecordset(strSQL)

				If dtTmp.Rows.Count <> 0 Then GoTo Esci

				dtTmp.Clear()
				dtTmp.Dispose()

				'verifico se è stata utilizzata nei nnricambi
				strSQL = "SELECT TOP 1 ri_codrica FROM nnricambi WHERE" _
								& " codditt = " & CStrSQL(strDitta) _
								& " AND ri_codchia = " & lCodchia

				dtTmp = Me.OpenRecordset(strSQL)

				If dtTmp.Rows.Count <> 0 Then GoTo Esci

				dtTmp.Clear()
				dtTmp.Dispose()

				'verifico se è stata utilizzata nei testoff
				strSQL = "SELECT TOP 1 td_tipork FROM testoff WHERE" _
								& " codditt = " & CStrSQL(strDitta) _
								& " AND td_codchia = " & lCodchia

				dtTmp = Me.OpenRecordset(strSQL)

				If dtTmp.Rows.Count <> 0 Then GoTo Esci

				dtTmp.Clear()
				dtTmp.Dispose()

				'verifico se è stata utilizzata nei testord
				strSQL = "SELECT TOP 1 td_tipork FROM testord WHERE" _
								& " codditt = " & CStrSQL(strDitta) _
								& " AND td_codchia = " & lCodchia

				dtTmp = Me.OpenRecordset(strSQL)

				If dtTmp.Rows.Count <> 0 Then GoTo Esci

				dtTmp.Clear()
				dtTmp.Dispose()

				'verifico se è stata utilizzata nei testmag
				strSQL = "SELECT TOP 1 tm_tipork FROM testmag WHERE" _
								& " codditt = " & CStrSQL(strDitta) _
								& " AND tm_codchia = " & lCodchia

				dtTmp = Me.OpenRecordset(strSQL)

				If dtTmp.Rows.Count <> 0 Then GoTo Esci

				dtTmp.Clear()
				dtTmp.Dispose()


				'cancello gli allole
				strSQL = "DELETE FROM allole WHERE" _
								 & " codditt = " & CStrSQL(strDitta) _
								 & " AND ao_tipo = 'Y' AND ao_codchia = " & lCodchia

				Me.Execute(strSQL)

				'cancello i matimp
				strSQL = "DELETE FROM nnchimat WHERE" _
									& " codditt = " & CStrSQL(strDitta) _
									& " AND cm_codchia = " & lCodchia

				Me.Execute(strSQL)


				'cancello le previste di assistenza
				strSQL = "DELETE FROM attprevcd WHERE" _
									& " codditt = " & CStrSQL(strDitta) _
									& " AND apd_codattp IN" _
									& " (SELECT ap_codattp FROM attprevc" _
								 & " WHERE codditt = " & CStrSQL(strDitta) _
								 & " AND ap_codchia = " & lCodchia & ")"


				Me.Execute(strSQL)

				strSQL = "DELETE FROM attprevc WHERE" _
									& " codditt = " & CStrSQL(strDitta) _
									& " AND ap_codchia = " & lCodchia

				Me.Execute(strSQL)


				' The call is deleted last, after every dependent row.
				strSQL = "DELETE FROM nnchiam WHERE" _
									& " codditt = " & CStrSQL(strDitta) _
									& " AND op_codchia = " & lCodchia

				Me.Execute(strSQL)

' Reached both by skipped rows and by deleted ones. An empty dtrT deletes nothing.
Esci:

				dtTmp.Clear()
				dtTmp.Dispose()

			Next


		Catch objEx As Exception

			Throw New NTSException(GestError(objEx, Me, strSQL, oApp.InfoError, "", False))

		Finally

			dtTmp.Clear()
			dtTmp.Dispose()

		End Try


	End Sub

	''' <summary>
	''' Verifica se esiste almeno un record di attconsc
	''' con o senza un codice lead di riferimento
	''' </summary>
	''' <param name="strDitta"></param>
	''' <param name="lCodlead">Se uguale a 0 non verrà considerato</param>
	''' <returns>true: uno o più record trovati; False: nessuno</returns>
	''' <remarks></remarks>
	Public Overridable Function CheckEsistenzaAttconsc(ByVal strDitta As String, ByVal lCodlead As Integer) As Boolean

		Dim dTbTmp As DataTable

		Dim strSQL As String = ""

		dTbTmp = New DataTable

		Try

			' lCodlead = 0 asks whether the company has any attconsc row at all.
			strSQL = "SELECT TOP 1 ac_codlead FROM attconsc " _
					 & "WHERE codditt = " & CStrSQL(strDitta) _
					 & IIf(lCodlead = 0, "", " AND ac_codlead = " & lCodlead).ToString

			dTbTmp = Me.OpenRecordset(strSQL)

			If dTbTmp.Rows.Count = 0 Then Return False

			Return True


		Catch objError As Exception
			' After an error the function ends without Return and yields False, the same as "not
			' found".
			GestError(objError, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

		Finally

			dTbTmp.Clear()
			dTbTmp.Dispose()

		End Try

	End Function

	''' <summary>
	''' Verifica se esiste almeno un record di attprevc:
	'''- solo codice lead se specificato
	'''- solo codice chiamata se specificato
	'''- solo stato evasione se uguale a C
	''' </summary>
	''' <param name="strDitta">Ditta operativa</param>
	''' <param name="lCodlead">Se uguale a 0 non verrà considerato</param>
	''' <param name="lCodchia">Se uguale a 0 non verrà considerato</param>
	''' <returns>true: uno o più record trovati; False: nessuno</returns>
	''' <remarks></remarks>
	Public Overridable Function CheckEsistenzaAttprevc(ByVal strDitta As String,
																														 ByVal lCodlead As Integer,
																														 ByVal lCodchia As Integer,
																														 ByVal strFlevas As String) As Boolean

		Dim dTbTmp As DataTable

		Dim strSQL As String = ""

		dTbTmp = New DataTable

		Try

			strSQL = "SELECT TOP 1 ap_codlead FROM attprevc " _
							 & "WHERE codditt = " & CStrSQL(strDitta) _
							 & IIf(lCodlead = 0, "", " AND ap_codlead = " & lCodlead).ToString _
							 & IIf(lCodchia = 0, "", " AND ap_codchia = " & lCodchia).ToString _
							 & IIf(strFlevas = "C", " AND ap_flevas = " & CStrSQL(strFlevas), "").ToString

			dTbTmp = Me.OpenRecordset(strSQL)

			If dTbTmp.Rows.Count = 0 Then Return False

			Return True


		Catch objError As Exception
			GestError(objError, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

		Finally

			dTbTmp.Clear()
			dTbTmp.Dispose()

		End Try

	End Function


	''' <summary>
	''' Verifica se esiste presente il collegamento bidirezionale 
	''' tra chiamate e lead
	''' </summary>
	''' <param name="strDitta">Ditta operativa</param>
	''' <param name="lCodlead">Codice del lead partenza</param>
	''' <returns>true: trovato record; False: nessun record</returns>
	''' <remarks></remarks>
	Public Overridable Function CheckEsistenzaChiamate(ByVal strDitta As String,
																										 ByVal lCodlead As Integer) As Boolean

		Dim dTbTmp As DataTable

		Dim strSQL As String = ""

		dTbTmp = New DataTable

		Try

			' lCodlead = 0 asks whether the company has any call at all.
			strSQL = "SELECT TOP 1 op_codlead FROM nnchiam " _
							 & "WHERE codditt = " & CStrSQL(strDitta) _
							 & IIf(lCodlead = 0, "", " AND op_codlead = " & lCodlead).ToString

			dTbTmp = Me.OpenRecordset(strSQL)

			If dTbTmp.Rows.Count = 0 Then Return False

			Return True


		Catch objError As Exception
			GestError(objError, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

		Finally

			dTbTmp.Clear()
			dTbTmp.Dispose()

		End Try

	End Function


	''' <summary>
	''' Verifica se esiste almeno un record di testoff:
	'''- solo codice lead se specificato
	'''- solo codice chiamata se specificato
	''' </summary>
	''' <param name="strDitta">Ditta operativa</param>
	''' <param name="lCodlead">Se uguale a 0 non verrà considerato</param>
	''' <param name="lCodchia">Se uguale a 0 non verrà considerato</param>
	''' <returns>true: uno o più record trovati; False: nessuno</returns>
	''' <remarks></remarks>
	Public Overridable Function CheckEsistenzaOfferte(ByVal strDitta As String,
																										ByVal lCodlead As Integer,
																										ByVal lCodchia As Integer) As Boolean

		Dim dTbTmp As DataTable

		Dim strSQL As String = ""

		dTbTmp = New DataTable

		Try

			strSQL = "SELECT TOP 1 td_codlead FROM testoff " _
							 & "WHERE codditt = " & CStrSQL(strDitta) _
							 & IIf(lCodlead = 0, "", " AND td_codlead = " & lCodlead).ToString _
							 & IIf(lCodchia = 0, "", " AND td_codchia = " & lCodchia).ToString

			dTbTmp = Me.OpenRecordset(strSQL)

			If dTbTmp.Rows.Count = 0 Then Return False

			Return True


		Catch objError As Exception
			GestError(objError, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

		Finally

			dTbTmp.Clear()
			dTbTmp.Dispose()

		End Try

	End Function

	''' <summary>
	''' Verifica se esiste almeno un record di nnricambi:
	'''- solo codice chiamata se specificato
	'''- solo scamat se specificato
	''' </summary>
	''' <param name="strDitta">Ditta operativa</param>
	''' <param name="lCodchia">Se uguale a 0 non verrà considerato</param>
	''' <param name="strScamat">Stringa uguale a '' non viene considerato</param>
	''' <returns>true: uno o più record trovati; False: nessuno</returns>
	''' <remarks></remarks>
	Public Overridable Function CheckEsistenzaRicambi(ByVal strDitta As String,
																										ByVal lCodchia As Integer,
																										ByVal strScamat As String) As Boolean

		Dim dTbTmp As DataTable

		Dim strSQL As String = ""

		dTbTmp = New DataTable

		Try

			' With lCodchia = 0 and an empty strScamat, any spare part of the company counts.
			strSQL = "SELECT TOP 1 ri_codrica FROM nnricambi " _
							 & "WHERE codditt = " & CStrSQL(strDitta) _
							 & IIf(Not lCodchia = 0, " AND ri_codchia = " & lCodchia, "").ToString _
							 & IIf(Not strScamat = "", " AND ri_scamat = " & CStrSQL(strScamat), "").ToString

			dTbTmp = Me.OpenRecordset(strSQL)

			If dTbTmp.Rows.Count = 0 Then Return False

			Return True


		Catch objError As Exception

			GestError(objError, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

		Finally

			dTbTmp.Clear()
			dTbTmp.Dispose()

		End Try

	End Function

	''' <summary>
	''' Verifica se esiste un qualche tipo di estensione per
	''' tipork specificato
	''' </summary>
	''' <param name="strDitta">Ditta operativa</param>
	''' <param name="strTipork">Tipo estensione</param>
	''' <returns>true: uno o più record trovati; False: nessuno</returns>
	''' <remarks></remarks>

	Public Overridable Function CheckEsistenzaEstensioni(ByVal strDitta As String,
																											 ByVal strTipork As String) As Boolean

		Dim dTbTmp As DataTable

		Dim strSQL As String = ""

		dTbTmp = New DataTable

		Try

			' Without TOP 1 every matching row is loaded, although only the count is used.
			strSQL = "SELECT tb_tipork FROM tabaext " _
							 & "WHERE codditt = " & CStrSQL(strDitta) _
							 & " AND tb_tipork = " & CStrSQL(strTipork)

			dTbTmp = OpenRecordset(strSQL)

			If dTbTmp.Rows.Count = 0 Then Return False

			Return True


		Catch objError As Exception

			GestError(objError, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

		Finally

			dTbTmp.Clear()
			dTbTmp.Dispose()

		End Try

	End Function

#End Region

End Class
