' Builds and runs SQL against the company database (DBAZI) for a contract billing run. It checks
' whether any contract renewals are due, loads them, reads their detail lines and the meter
' readings of their serial numbers, writes billed amounts back, and records each generated
' document in GEFADI under an instance id for later listing and printing. Shorter overloads fill
' in defaults and forward to the fullest one, and the middle overloads first offer the call to
' CheckInvokeCustomFunction. UpdateNnmovctra has to run before AggiornaContratti, because the
' latter re-sums the line amounts the former writes. Most lookups return True once the query runs
' and hand rows back through a ByRef DataSet, so callers judge the result by the row count.
Imports System.Reflection
Imports SytaVan.CLN__STD

''' <summary>
''' Each method builds one SQL text and runs it through OpenRecordset or Execute on DBAZI. On any
''' exception it rethrows an NTSException made by GestError with that SQL text attached, so the
''' failing statement travels with the error.
''' </summary>
Public Class CLDCSFACA
	Inherits CLD__BASE

	''' <summary>
	''' Metodo per verificare se è presente il codice articolo 'D'
	''' </summary>
	Public Overridable Function GetArticoD(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
		Dim strsql As String = ""
		Try
			' Returns True whenever the query runs, so the answer is the row count of the ARTICO
			' table in ds: no rows means the firm has no article coded 'D'.
			strsql = "SELECT ar_codart FROM artico " & _
					"WHERE codditt = " & CStrSQL(strDitta) & " AND ar_codart = 'D'"

			ds = OpenRecordset(strsql, CLE__APP.DBTIPO.DBAZI, "ARTICO")

			Return True

		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, strsql, oApp.InfoError))
		End Try
	End Function
	''' <summary>
	''' Metodo per verificare l'esistenza di registrazioni di prova in testmag
	''' </summary>
	Public Overridable Function RegistrazioniDiProvaEsistenti(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
		Dim strsql As String = ""
		Try
			' A negative tm_numdoc in types A, B, C and S marks the documents this check looks
			' for. TOP 1 is enough because only presence matters, and CancellaProva uses the same
			' filter to list them all.
			strsql = "SELECT TOP 1 tm_tipork FROM testmag " & _
					"WHERE codditt = " & CStrSQL(strDitta) & " AND tm_tipork IN ('A', 'B', 'C', 'S') AND tm_numdoc < 0 " & _
					"ORDER BY codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc"

			ds = OpenRecordset(strsql, CLE__APP.DBTIPO.DBAZI, "TESTMAG")

			Return True

		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, strsql, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Metodo per verificare l'esistenza di tabelle causali
	''' </summary>
	Public Overridable Function GetTabtpbf(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
		Dim strsql As String = ""
		Try
			' Returns the first code in tb_codtpbf order among entries whose tb_tmagazz and
			' tb_tcaumag are both nonzero. An empty TABTPBF table means no entry qualifies.
			strsql = "SELECT TOP 1 tb_codtpbf, tb_destpbf FROM tabtpbf " & _
					"WHERE codditt = " & CStrSQL(strDitta) & " AND tb_tmagazz <> 0 AND tb_tcaumag <> 0 " & _
					"ORDER BY tb_codtpbf"

			ds = OpenRecordset(strsql, CLE__APP.DBTIPO.DBAZI, "TABTPBF")

			Return True

		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, strsql, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Metodo per verificare l'esistenza di rinnovi contrattuali
	''' </summary>
	Public Overridable Function CheckSelection(ByVal strDitta As String, _
											   ByVal stredCodnntc As String, _
											   ByVal stredContoini As String, _
											   ByVal stredContofin As String, _
											   ByVal stredDatadecini As String, _
											   ByVal stredDatadecfin As String, _
											   ByVal stredNumcontrini As String, _
											   ByVal stredNumcontrfin As String, _
											   ByVal bckPeriodfcA As Boolean, _
											   ByVal bckPeriodfcU As Boolean, _
											   ByVal bckPeriodfcR As Boolean, _
											   ByVal bckPeriodfcT As Boolean, _
											   ByVal bckPeriodfcB As Boolean, _
											   ByVal bckPeriodfcM As Boolean, _
											   ByVal bopTipocanone1 As Boolean, _
											   ByVal bopTipocanone2 As Boolean) As Boolean
		Dim strSQL As String = ""

		Try
			' Fills the three newer parameters with False, an empty list code and False, then
			' calls the 19-parameter overload directly, so the hook in the 18-parameter overload
			' is not consulted on this path.
			Return CheckSelection(strDitta, stredCodnntc, stredContoini, stredContofin, stredDatadecini, stredDatadecfin, stredNumcontrini, stredNumcontrfin, _
								  bckPeriodfcA, bckPeriodfcU, bckPeriodfcR, bckPeriodfcT, bckPeriodfcB, bckPeriodfcM, bopTipocanone1, bopTipocanone2, _
								  False, "", False)
		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	Public Overridable Function CheckSelection(ByVal strDitta As String, _
											   ByVal stredCodnntc As String, _
											   ByVal stredContoini As String, _
											   ByVal stredContofin As String, _
											   ByVal stredDatadecini As String, _
											   ByVal stredDatadecfin As String, _
											   ByVal stredNumcontrini As String, _
											   ByVal stredNumcontrfin As String, _
											   ByVal bckPeriodfcA As Boolean, _
											   ByVal bckPeriodfcU As Boolean, _
											   ByVal bckPeriodfcR As Boolean, _
											   ByVal bckPeriodfcT As Boolean, _
											   ByVal bckPeriodfcB As Boolean, _
											   ByVal bckPeriodfcM As Boolean, _
											   ByVal bopTipocanone1 As Boolean, _
											   ByVal bopTipocanone2 As Boolean, _
											   ByVal bckListSel As Boolean, _
											   ByVal stredListSel As String) As Boolean
		Dim strSQL As String = ""

		Try
			Dim oOut As Object = Nothing
			' Packs the arguments in declaration order. CheckInvokeCustomFunction receives them
			' along with this method's MethodInfo, and when it returns True the value it placed in
			' oOut, converted with CBool, becomes the answer and the standard query is skipped.
			Dim args(17) As Object
			args(0) = strDitta
			args(1) = stredCodnntc
			args(2) = stredContoini
			args(3) = stredContofin
			args(4) = stredDatadecini
			args(5) = stredDatadecfin
			args(6) = stredNumcontrini
			args(7) = stredNumcontrfin
			args(8) = bckPeriodfcA
			args(9) = bckPeriodfcU
			args(10) = bckPeriodfcR
			args(11) = bckPeriodfcT
			args(12) = bckPeriodfcB
			args(13) = bckPeriodfcM
			args(14) = bopTipocanone1
			args(15) = bopTipocanone2
			args(16) = bckListSel
			args(17) = stredListSel
			Dim ris As New ArrayList(args)
			If CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod, ris, oOut) Then Return CBool(oOut)
			'rispamma il comportamento standard
			Return CheckSelection(strDitta, stredCodnntc, stredContoini, stredContofin, stredDatadecini, stredDatadecfin, stredNumcontrini, stredNumcontrfin, _
						  bckPeriodfcA, bckPeriodfcU, bckPeriodfcR, bckPeriodfcT, bckPeriodfcB, bckPeriodfcM, bopTipocanone1, bopTipocanone2, _
						  bckListSel, stredListSel, False)
		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	Public Overridable Function CheckSelection(ByVal strDitta As String, _
																	 ByVal stredCodnntc As String, _
																	 ByVal stredContoini As String, _
																	 ByVal stredContofin As String, _
																	 ByVal stredDatadecini As String, _
																	 ByVal stredDatadecfin As String, _
																	 ByVal stredNumcontrini As String, _
																	 ByVal stredNumcontrfin As String, _
																	 ByVal bckPeriodfcA As Boolean, _
																	 ByVal bckPeriodfcU As Boolean, _
																	 ByVal bckPeriodfcR As Boolean, _
																	 ByVal bckPeriodfcT As Boolean, _
																	 ByVal bckPeriodfcB As Boolean, _
																	 ByVal bckPeriodfcM As Boolean, _
																	 ByVal bopTipocanone1 As Boolean, _
																	 ByVal bopTipocanone2 As Boolean, _
																	 ByVal bckListSel As Boolean, _
																	 ByVal stredListSel As String, _
																		ByVal bckPeriodfcX As Boolean) As Boolean

		Dim ds As DataSet = Nothing
		Dim i As Integer = 0
		Dim strsql As String = ""

		Try
			Dim oOut As Object = Nothing
			Dim args(18) As Object
			args(0) = strDitta
			args(1) = stredCodnntc
			args(2) = stredContoini
			args(3) = stredContofin
			args(4) = stredDatadecini
			args(5) = stredDatadecfin
			args(6) = stredNumcontrini
			args(7) = stredNumcontrfin
			args(8) = bckPeriodfcA
			args(9) = bckPeriodfcU
			args(10) = bckPeriodfcR
			args(11) = bckPeriodfcT
			args(12) = bckPeriodfcB
			args(13) = bckPeriodfcM
			args(14) = bopTipocanone1
			args(15) = bopTipocanone2
			args(16) = bckListSel
			args(17) = stredListSel
			args(18) = bckPeriodfcX
			Dim ris As New ArrayList(args)
			If CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod, ris, oOut) Then Return CBool(oOut)
			'rispamma il comportamento standard

			For i = 1 To 2

				' One existence query per pass. Pass 1 keeps renewals whose contract duration
				' matches their billing period and pass 2 those whose duration does not. The
				' method returns True on the first pass that finds a row, so pass 2 runs only when
				' pass 1 found nothing. The fixed condition keeps renewals billed below
				' nnr_canoneac, or with nnr_canonean equal to zero.
				strsql = "SELECT TOP 1 nnc_numcontr " & _
						 "FROM nncontras, nnrinnovi " & _
						 "WHERE nncontras.codditt = nnrinnovi.codditt AND nncontras.nnc_numcontr = nnrinnovi.nnr_numcontr " & _
						 "AND nncontras.codditt = " & CStrSQL(strDitta) & " AND (nnr_canonefat < nnr_canoneac OR nnr_canonean = 0) "

				' The helper's text begins without a joining keyword, hence the AND added here.
				' Codes and numeric bounds from the edit boxes are converted with NTSCInt, while
				' the dates travel as text.
				strsql = strsql & " AND " & CreaWhereCheckSelectionStd(strDitta, i, NTSCInt(stredCodnntc), bckListSel, stredListSel, NTSCInt(stredContoini), NTSCInt(stredContofin), stredDatadecini, stredDatadecfin, NTSCInt(stredNumcontrini), NTSCInt(stredNumcontrfin), bckPeriodfcA, bckPeriodfcU, bckPeriodfcR, bckPeriodfcT, bckPeriodfcB, bckPeriodfcM, bckPeriodfcX, bopTipocanone1, bopTipocanone2)

				ds = OpenRecordset(strsql, CLE__APP.DBTIPO.DBAZI, "NNCONTRAS")

				' ds is replaced on each pass. Reaching the False below means neither pass
				' returned a row.
				If ds.Tables("NNCONTRAS").Rows.Count > 0 Then Return True

			Next

			Return False
		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, strsql, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Metodo per aprire il recordset dei rinnovi contrattuali
	''' </summary>
	Public Overridable Function ApriRecordsetRinnovi(ByVal strDitta As String, _
                             ByVal nDatiCodnntc As Integer, _
                             ByVal lDatiContoini As Integer, _
                             ByVal lDatiContofin As Integer, _
                             ByVal strDatiDatadecini As String, _
                             ByVal strDatiDatadecfin As String, _
                             ByVal lDatiNumcontrini As Integer, _
                             ByVal lDatiNumcontrfin As Integer, _
                             ByVal bDatiPeriodfcA As Boolean, _
                             ByVal bDatiPeriodfcU As Boolean, _
                             ByVal bDatiPeriodfcR As Boolean, _
                             ByVal bDatiPeriodfcT As Boolean, _
                             ByVal bDatiPeriodfcB As Boolean, _
                             ByVal bDatiPeriodfcM As Boolean, _
                             ByVal nDatiTipoCanone As Integer, _
                             ByRef ds As DataSet) As Boolean

		Dim strSQL As String = ""

		Try

			' Passes False, an empty list code and False straight to the 19-parameter overload,
			' skipping the 18-parameter hook. The DataSet built there replaces the caller's ds.
			Return ApriRecordsetRinnovi(strDitta, nDatiCodnntc, lDatiContoini, _
										lDatiContofin, strDatiDatadecini, _
										strDatiDatadecfin, lDatiNumcontrini, _
										lDatiNumcontrfin, bDatiPeriodfcA, _
										bDatiPeriodfcU, bDatiPeriodfcR, _
										bDatiPeriodfcT, bDatiPeriodfcB, _
										bDatiPeriodfcM, nDatiTipoCanone, ds, _
										False, "", False)
		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Metodo per aprire il recordset dei rinnovi contrattuali
	''' </summary>
	Public Overridable Function ApriRecordsetRinnovi(ByVal strDitta As String, ByVal nDatiCodnntc As Integer, ByVal lDatiContoini As Integer, ByVal lDatiContofin As Integer, ByVal strDatiDatadecini As String, ByVal strDatiDatadecfin As String, ByVal lDatiNumcontrini As Integer, ByVal lDatiNumcontrfin As Integer, ByVal bDatiPeriodfcA As Boolean, ByVal bDatiPeriodfcU As Boolean, ByVal bDatiPeriodfcR As Boolean, ByVal bDatiPeriodfcT As Boolean, ByVal bDatiPeriodfcB As Boolean, ByVal bDatiPeriodfcM As Boolean, ByVal nDatiTipoCanone As Integer, ByRef ds As DataSet, ByVal bckListSel As Boolean, ByVal stredListSel As String) As Boolean

		Dim strSQL As String = ""

		Try
			Dim oOut As Object = Nothing
			Dim args(17) As Object
			args(0) = strDitta
			args(1) = nDatiCodnntc
			args(2) = lDatiContoini
			args(3) = lDatiContofin
			args(4) = strDatiDatadecini
			args(5) = strDatiDatadecfin
			args(6) = lDatiNumcontrini
			args(7) = lDatiNumcontrfin
			args(8) = bDatiPeriodfcA
			args(9) = bDatiPeriodfcU
			args(10) = bDatiPeriodfcR
			args(11) = bDatiPeriodfcT
			args(12) = bDatiPeriodfcB
			args(13) = bDatiPeriodfcM
			args(14) = nDatiTipoCanone
			args(15) = ds
			args(16) = bckListSel
			args(17) = stredListSel
			Dim ris As New ArrayList(args)
			' When the handler takes over, ds is read back from slot 15 because the list holds its
			' own reference, and a DataSet the handler stores there would otherwise not reach the
			' caller.
			If CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod, ris, oOut) Then
				ds = CType(ris(15), DataSet)
				Return CBool(oOut)
			End If
			'rispamma il comportamento standard
			Return ApriRecordsetRinnovi(strDitta, nDatiCodnntc, lDatiContoini, _
									lDatiContofin, strDatiDatadecini, _
									strDatiDatadecfin, lDatiNumcontrini, _
									lDatiNumcontrfin, bDatiPeriodfcA, _
									bDatiPeriodfcU, bDatiPeriodfcR, _
									bDatiPeriodfcT, bDatiPeriodfcB, _
									bDatiPeriodfcM, nDatiTipoCanone, ds, _
									bckListSel, stredListSel, False)

		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	Public Overridable Function ApriRecordsetRinnovi(ByVal strDitta As String, _
																					ByVal nDatiCodnntc As Integer, _
	                             ByVal lDatiContoini As Integer, _
	                             ByVal lDatiContofin As Integer, _
	                             ByVal strDatiDatadecini As String, _
	                             ByVal strDatiDatadecfin As String, _
	                             ByVal lDatiNumcontrini As Integer, _
	                             ByVal lDatiNumcontrfin As Integer, _
	                             ByVal bDatiPeriodfcA As Boolean, _
	                             ByVal bDatiPeriodfcU As Boolean, _
	                             ByVal bDatiPeriodfcR As Boolean, _
	                             ByVal bDatiPeriodfcT As Boolean, _
	                             ByVal bDatiPeriodfcB As Boolean, _
	                             ByVal bDatiPeriodfcM As Boolean, _
	                             ByVal nDatiTipoCanone As Integer, _
	                             ByRef ds As DataSet, _
																					ByVal bckListSel As Boolean, _
																					ByVal stredListSel As String, _
																			ByVal bDatiPeriodfcX As Boolean) As Boolean

		Dim rstTestoPrecedente As DataTable
		Dim i As Integer = 0
		Dim classificaDistinte As String
		Dim strSQL As String = ""

		'legge le impostazioni di classificazione distinte
		classificaDistinte = GetSettingBus("BSCSFACA", "OPZIONI", ".", "OrdinamentoNumFat", "0", " ", "0")

		rstTestoPrecedente = New DataTable

		Try
			Dim oOut As Object = Nothing
			Dim args(18) As Object
			args(0) = strDitta
			args(1) = nDatiCodnntc
			args(2) = lDatiContoini
			args(3) = lDatiContofin
			args(4) = strDatiDatadecini
			args(5) = strDatiDatadecfin
			args(6) = lDatiNumcontrini
			args(7) = lDatiNumcontrfin
			args(8) = bDatiPeriodfcA
			args(9) = bDatiPeriodfcU
			args(10) = bDatiPeriodfcR
			args(11) = bDatiPeriodfcT
			args(12) = bDatiPeriodfcB
			args(13) = bDatiPeriodfcM
			args(14) = nDatiTipoCanone
			args(15) = ds
			args(16) = bckListSel
			args(17) = stredListSel
			args(18) = bDatiPeriodfcX
			Dim ris As New ArrayList(args)
			If CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod, ris, oOut) Then
				ds = CType(ris(15), DataSet)
				Return CBool(oOut)
			End If
			'rispamma il comportamento standard

			'Creo la select che verrà utilizzata successivamente anche per apertura dell'ADO del dettaglio
			'-----------------------------------------------------------------------------------------------------------------------
			For i = 1 To 2

				' The text accumulates over both passes. Pass 1 ends with UNION ALL, and pass 2
				' appends its own SELECT. The halves differ in the like/not like duration test, so
				' a renewal with a non-null duration can satisfy only one half and UNION ALL adds
				' no duplicates. The notes are converted to nvarchar(max) so they can take part in
				' DISTINCT. 'S' and -1 are constant columns present on every row.
				strSQL = strSQL & "SELECT DISTINCT nnc_numcontr, nnc_conto, nnc_coddest, nnc_codpaga, nnc_codiva, nnc_codcena, nnc_controp, nnc_commeca, " & _
						 "nnc_durata, nnc_contocontr, nnc_fatratei, nnc_cartcanas, nnc_codnntc, nnc_datadec1, nnc_datascan, " & _
								 " convert(nvarchar(max), nnc_note) as nnc_note, " & _
						 " nnc_vprovv, nnc_vprovv2, nnr_numcontr, nnr_rinnid, nnr_statusp, nnr_fatturato, nnr_tpdetcan, nnr_annocorr, " & _
						 "nnr_percorr, nnr_periodfc, nnr_datadec, nnr_datascad, nnr_canoneac, nnr_canonean, nnr_descanf, " & _
						 "nnr_codpaga, nnr_codcage, nnr_codcage2, nnr_provv, nnr_provv2, nnr_vprovv, nnr_vprovv2, " & _
						 "nnr_pathfile, nnr_ultagg, nnr_opnome, nnr_dtfcultf, nnr_canonefat, " & _
								 "convert(nvarchar(max), nnr_note) as nnr_note, " & _
						 " tb_scopaga, tb_gescontat, an_descr1, " & _
						 "an_abi, an_cab, an_banc1, an_banc2, an_codbanc, nnc_cup, nnc_cig, nnc_riferimpa, " & _
						 "nnr_dtfcultf, " & _
						 "tb_testofaca1, tb_testofaca2, tb_testofaca3, " & _
						 " tb_testofaca1n, tb_testofaca2n, tb_testofaca3n, " & _
						 " 'S' as xx_seleziona, -1 as backcolor_nnr_dtfcultf " & _
						 " FROM nncontras INNER JOIN nnrinnovi ON nncontras.codditt = nnrinnovi.codditt AND nncontras.nnc_numcontr = nnrinnovi.nnr_numcontr " & _
						 " INNER JOIN anagra ON nncontras.codditt = anagra.codditt AND nncontras.nnc_conto = anagra.an_conto " & _
						 " INNER JOIN tabpaga ON nnrinnovi.nnr_codpaga = tabpaga.tb_codpaga " & _
						 " INNER JOIN tabnntc ON nncontras.codditt = tabnntc.codditt AND nncontras.nnc_codnntc = tabnntc.tb_codnntc "

				' nDatiTipoCanone is turned into the two flags: 1 gives nnr_rinnid = 1, 2 gives
				' nnr_rinnid <> 1, and any other value, 0 for instance, adds neither condition.
				strSQL = strSQL & " WHERE " & CreaWhereSelectionStd(strDitta, i, nDatiCodnntc, bckListSel, stredListSel, lDatiContoini, lDatiContofin, strDatiDatadecini, strDatiDatadecfin, lDatiNumcontrini, lDatiNumcontrfin, bDatiPeriodfcA, bDatiPeriodfcU, bDatiPeriodfcR, bDatiPeriodfcT, bDatiPeriodfcB, bDatiPeriodfcM, bDatiPeriodfcX, nDatiTipoCanone = 1, nDatiTipoCanone = 2)

				' Appended after the shared filter in both halves: only contracts with nnc_clifor
				' 'C' and status C or D, and renewals billed below nnr_canoneac or with
				' nnr_canonean zero.
				strSQL = strSQL & " AND nncontras.codditt = " & CStrSQL(strDitta) & " AND nncontras.nnc_clifor = 'C' AND nncontras.nnc_status IN ('C', 'D') AND (nnrinnovi.nnr_canonefat < nnrinnovi.nnr_canoneac OR nnrinnovi.nnr_canonean = 0) "

				' ORDER BY goes only after the last SELECT, where it orders the whole union.
				If i = 2 Then
					strSQL = strSQL & " ORDER BY nnc_numcontr"
				End If

				If i < 2 Then
					strSQL = strSQL & " UNION ALL "
				End If
			Next
			' With Nothing as the table name the result is used as a bare DataTable. The joins to
			' anagra, tabpaga and tabnntc are inner, so a renewal lacking any of those rows is not
			' returned.
			rstTestoPrecedente = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

			' ds gets an empty clone of the result so rows can be imported in the order the
			' setting asks for. The table is renamed NNCONTRAS, the name the other methods use.
			ds = New DataSet
			ds.Tables.Add(rstTestoPrecedente.Clone)
			ds.Tables(0).TableName = "NNCONTRAS"

			' Values other than '0' and '1' are left as they are and used directly as the sort
			' expression of Select below.
			Select Case classificaDistinte
				Case "0" : classificaDistinte = "nnc_numcontr"
				Case "1" : classificaDistinte = "an_descr1"
			End Select

			If rstTestoPrecedente.Rows.Count > 0 Then
				' An empty filter returns every row, sorted by the chosen column. ImportRow copies
				' each row, so disposing the source table in Finally leaves ds intact. Example:
				' with setting '1', descriptions 'Beta' and 'Alfa' come out Alfa first.
				For Each drwPadri As DataRow In rstTestoPrecedente.Select("", classificaDistinte)
					ds.Tables("NNCONTRAS").ImportRow(drwPadri)
				Next
				' AcceptChanges marks every imported row Unchanged, so the new DataSet starts with
				' no pending changes.
				ds.Tables("NNCONTRAS").AcceptChanges()
			End If

			Return True
		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

		Finally
			rstTestoPrecedente.Clone()
			rstTestoPrecedente.Dispose()
		End Try
	End Function


	''' <summary>
	''' Metodo per creare la clausola where della selection dell'elaborazione standard - verifica esistenza rinnovi da fatturare
	''' </summary>
	Public Overridable Function CreaWhereCheckSelectionStd(ByVal strDitta As String, ByVal i As Integer, ByVal nDatiCodnntc As Integer, ByVal bckListSel As Boolean, ByVal stredListSel As String, ByVal lDatiContoini As Integer, ByVal lDatiContofin As Integer, ByVal strDatiDatadecini As String, ByVal strDatiDatadecfin As String, ByVal lDatiNumcontrini As Integer, ByVal lDatiNumcontrfin As Integer, ByVal bDatiPeriodfcA As Boolean, ByVal bDatiPeriodfcU As Boolean, ByVal bDatiPeriodfcR As Boolean, ByVal bDatiPeriodfcT As Boolean, ByVal bDatiPeriodfcB As Boolean, ByVal bDatiPeriodfcM As Boolean, ByVal bDatiPeriodfcX As Boolean, ByVal bopTipocanone1 As Boolean, ByVal bopTipocanone2 As Boolean) As String
		Dim whereSQL As String = ""
		Dim strSQL As String = ""
		Try
			' The CASE maps the period code to a duration pattern: 'U' becomes 'S', 'R' becomes
			' 'Q', 'X' becomes '%', and any other code stays as it is. With i = 1 the duration
			' must match, so an 'X' renewal matches any non-null duration. With i = 2, NOT LIKE
			' '%' rejects every non-null duration, so 'X' renewals can only come from pass 1.
			' Example: period 'T' with duration 'T' passes in pass 1 only.
			strSQL = " nncontras.nnc_durata " & NTSCStr(IIf(i = 1, "like", "not like")) & " CASE WHEN nnrinnovi.nnr_periodfc = 'U' THEN 'S' ELSE " & _
					 "           CASE WHEN nnrinnovi.nnr_periodfc = 'R' THEN 'Q' ELSE " & _
					 "                      CASE WHEN nnrinnovi.nnr_periodfc = 'X' THEN '%' ELSE nnrinnovi.nnr_periodfc END END END"

			'controlla l'esistenza del tipo nota di addebito
			If nDatiCodnntc <> 0 Then
				' A type code of zero means no filter on the contract type.
				strSQL = strSQL & " AND nnc_codnntc = " & nDatiCodnntc
			End If

			' When a selection list is used, the account range is ignored and the accounts come
			' from listsel for that list code, converted with NTSCInt.
			If bckListSel Then
				strSQL = strSQL & " AND nnc_conto IN (SELECT lse_conto FROM listsel" & _
										 " WHERE codditt = " & CStrSQL(strDitta) & _
										 " AND lse_codlsel = " & NTSCInt(stredListSel) & ")"
			Else
				' 0 and 999999999 act as open bounds. The range 0–999999999 adds nothing, while
				' 0–500 or 100–999999999 adds a BETWEEN using both values as given.
				If lDatiContoini <> 0 Or Not (lDatiContofin = 999999999) Then
					strSQL = strSQL & " AND nnc_conto BETWEEN " & lDatiContoini & " AND " & lDatiContofin
				End If
			End If

			' Every pass considers only renewals whose nnr_statusp is 'C'.
			strSQL = strSQL & " AND nnrinnovi.nnr_statusp = 'C'"
			'-----------------------------------------------------------------------------------------------------------------------
			Select Case i
				Case 1
					'Imposta la selezione per data
					If Not (NTSCDate(strDatiDatadecini) = NTSCDate(IntSetDate("01/01/1900"))) And _
						 Not (NTSCDate(strDatiDatadecfin) = NTSCDate(IntSetDate("31/12/2099"))) Then
						strSQL = strSQL & " AND nnr_datadec BETWEEN " & CDataSQL(strDatiDatadecini) & " AND " & CDataSQL(strDatiDatadecfin)
					End If
				Case 2
					' Pass 2 adds its range with no default check: the day after the last invoiced
					' date must fall inside it. Example: last invoiced 31/03 with range
					' 01/04–30/04 gives 01/04, which qualifies. Last invoiced 30/04 gives 01/05,
					' which does not.
					strSQL = strSQL & " AND DATEADD(day, 1, nnr_dtfcultf) BETWEEN " & CDataSQL(strDatiDatadecini) & " AND " & CDataSQL(strDatiDatadecfin)

				Case 3
					' CheckSelection's loop never passes 3. With this value, the code keeps
					' renewals last invoiced before the start, begun on or before it, and expiring
					' after the start and on or after the end.
					If Not (NTSCDate(strDatiDatadecini) = NTSCDate(IntSetDate("01/01/1900"))) And _
						 Not (NTSCDate(strDatiDatadecfin) = NTSCDate(IntSetDate("31/12/2099"))) Then
						strSQL = strSQL & " AND nnr_dtfcultf < " & CDataSQL(strDatiDatadecini) & " AND nnr_datadec <= " & CDataSQL(strDatiDatadecini) & " AND nnr_datascad > " & CDataSQL(strDatiDatadecini) & _
								 " AND nnr_datascad >= " & CDataSQL(strDatiDatadecfin)
					End If
			End Select

			'Seleziona per numero contratto
			If lDatiNumcontrini <> 0 Or Not (lDatiNumcontrfin = 999999999) Then
				' Same open-bound rule as the account range: 0–999999999 adds no contract number
				' condition.
				strSQL = strSQL & " AND nnc_numcontr BETWEEN " & lDatiNumcontrini & " AND " & lDatiNumcontrfin
			End If

			'Seleziona per periodo fatturazione
			If Not bDatiPeriodfcA Then
				' Each unchecked period flag excludes that code. With every flag checked, no
				' period condition is added.
				strSQL = strSQL & " AND nnr_periodfc <> 'A'"
			End If
			If Not bDatiPeriodfcU Then
				strSQL = strSQL & " AND nnr_periodfc <> 'U'"
			End If
			If Not bDatiPeriodfcR Then
				strSQL = strSQL & " AND nnr_periodfc <> 'R'"
			End If
			If Not bDatiPeriodfcT Then
				strSQL = strSQL & " AND nnr_periodfc <> 'T'"
			End If
			If Not bDatiPeriodfcB Then
				strSQL = strSQL & " AND nnr_periodfc <> 'B'"
			End If
			If Not bDatiPeriodfcM Then
				strSQL = strSQL & " AND nnr_periodfc <> 'M'"
			End If
			If Not bDatiPeriodfcX Then
				strSQL = strSQL & " AND nnr_periodfc <> 'X'"
			End If

			' With both flags False no renewal-id condition is added. ApriRecordsetRinnovi derives
			' both flags from one number, so it sets at most one of them.
			If bopTipocanone1 Then
				strSQL = strSQL & " AND nnr_rinnid = 1"
			End If
			If bopTipocanone2 Then
				strSQL = strSQL & " AND nnr_rinnid <> 1"
			End If

			' The returned text has no leading AND or WHERE; the caller adds the joining keyword.
			whereSQL = strSQL

		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try

		Return whereSQL
	End Function

	''' <summary>
	''' Metodo per creare la clausola where della selection dell'elaborazione standard - generazione documenti
	''' </summary>
	Public Overridable Function CreaWhereSelectionStd(ByVal strDitta As String, ByVal i As Integer, ByVal nDatiCodnntc As Integer, ByVal bckListSel As Boolean, ByVal stredListSel As String, ByVal lDatiContoini As Integer, ByVal lDatiContofin As Integer, ByVal strDatiDatadecini As String, ByVal strDatiDatadecfin As String, ByVal lDatiNumcontrini As Integer, ByVal lDatiNumcontrfin As Integer, ByVal bDatiPeriodfcA As Boolean, ByVal bDatiPeriodfcU As Boolean, ByVal bDatiPeriodfcR As Boolean, ByVal bDatiPeriodfcT As Boolean, ByVal bDatiPeriodfcB As Boolean, ByVal bDatiPeriodfcM As Boolean, ByVal bDatiPeriodfcX As Boolean, ByVal bopTipocanone1 As Boolean, ByVal bopTipocanone2 As Boolean) As String
		Dim whereSQL As String = ""
		Dim strSQL As String = ""
		Try

			' Same duration test as CreaWhereCheckSelectionStd, with 'X' again matching only in
			' pass 1. The two builders differ only in the pass-2 date rule.
			strSQL = " nncontras.nnc_durata " & NTSCStr(IIf(i = 1, "like", "not like")) & " CASE WHEN nnrinnovi.nnr_periodfc = 'U' THEN 'S' ELSE " & _
					 "           CASE WHEN nnrinnovi.nnr_periodfc = 'R' THEN 'Q' ELSE " & _
					 "                      CASE WHEN nnrinnovi.nnr_periodfc = 'X' THEN '%' ELSE nnrinnovi.nnr_periodfc END END END"

			'controlla l'esistenza del tipo nota di addebito
			If nDatiCodnntc <> 0 Then
				' A type code of zero means no filter on the contract type.
				strSQL = strSQL & " AND nnc_codnntc = " & nDatiCodnntc
			End If

			' A selection list replaces the account range with the accounts listed in listsel for
			' that code.
			If bckListSel Then
				strSQL = strSQL & " AND nnc_conto IN (SELECT lse_conto FROM listsel" & _
										 " WHERE codditt = " & CStrSQL(strDitta) & _
										 " AND lse_codlsel = " & NTSCInt(stredListSel) & ")"
			Else
				' 0 and 999999999 are the open bounds. A BETWEEN is added only when the range
				' narrows either end.
				If lDatiContoini <> 0 Or Not (lDatiContofin = 999999999) Then
					strSQL = strSQL & " AND nnc_conto BETWEEN " & lDatiContoini & " AND " & lDatiContofin
				End If
			End If

			strSQL = strSQL & " AND nnrinnovi.nnr_statusp = 'C'"
			'-----------------------------------------------------------------------------------------------------------------------
			Select Case i
				Case 1
					'Imposta la selezione per data
					If Not (NTSCDate(strDatiDatadecini) = NTSCDate(IntSetDate("01/01/1900"))) And _
						 Not (NTSCDate(strDatiDatadecfin) = NTSCDate(IntSetDate("31/12/2099"))) Then
						strSQL = strSQL & " AND nnr_datadec BETWEEN " & CDataSQL(strDatiDatadecini) & " AND " & CDataSQL(strDatiDatadecfin)
					End If
				Case 2
					' Pass 2 accepts either a renewal already running across the period (last
					' invoiced before the start, begun by it, expiring after both bounds) or one
					' whose day after the last invoice falls in the range. The whole condition is
					' skipped when either bound is left at its default, unlike the check builder,
					' which always adds its pass-2 range.
					If Not (NTSCDate(strDatiDatadecini) = NTSCDate(IntSetDate("01/01/1900"))) And _
						 Not (NTSCDate(strDatiDatadecfin) = NTSCDate(IntSetDate("31/12/2099"))) Then
						strSQL = strSQL & " AND ((nnr_dtfcultf < " & CDataSQL(strDatiDatadecini) & " AND nnr_datadec <= " & CDataSQL(strDatiDatadecini) & " AND nnr_datascad > " & CDataSQL(strDatiDatadecini) & _
							" AND nnr_datascad >= " & CDataSQL(strDatiDatadecfin) & ")" & _
							" OR (DateAdd(d, 1, nnr_dtfcultf) BETWEEN " & CDataSQL(strDatiDatadecini) & " AND " & CDataSQL(strDatiDatadecfin) & _
							"))"
					End If
			End Select

			'Seleziona per numero contratto
			If lDatiNumcontrini <> 0 Or Not (lDatiNumcontrfin = 999999999) Then
				' Contract number range, with the same open-bound rule as the accounts.
				strSQL = strSQL & " AND nnc_numcontr BETWEEN " & lDatiNumcontrini & " AND " & lDatiNumcontrfin
			End If

			'Seleziona per periodo fatturazione
			If Not bDatiPeriodfcA Then
				' Each unchecked flag excludes its period code. Flag X governs code 'X', which the
				' duration test lets through in pass 1 only.
				strSQL = strSQL & " AND nnr_periodfc <> 'A'"
			End If
			If Not bDatiPeriodfcU Then
				strSQL = strSQL & " AND nnr_periodfc <> 'U'"
			End If
			If Not bDatiPeriodfcR Then
				strSQL = strSQL & " AND nnr_periodfc <> 'R'"
			End If
			If Not bDatiPeriodfcT Then
				strSQL = strSQL & " AND nnr_periodfc <> 'T'"
			End If
			If Not bDatiPeriodfcB Then
				strSQL = strSQL & " AND nnr_periodfc <> 'B'"
			End If
			If Not bDatiPeriodfcM Then
				strSQL = strSQL & " AND nnr_periodfc <> 'M'"
			End If
			If Not bDatiPeriodfcX Then
				strSQL = strSQL & " AND nnr_periodfc <> 'X'"
			End If

			If bopTipocanone1 Then
				' Renewal-id filter from the type flags. Both False adds nothing.
				strSQL = strSQL & " AND nnr_rinnid = 1"
			End If
			If bopTipocanone2 Then
				strSQL = strSQL & " AND nnr_rinnid <> 1"
			End If

			whereSQL = strSQL

		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try

		Return whereSQL
	End Function

	''' <summary>
	''' Metodo che controlla se il numero della registrazione è in testmag
	''' </summary>
	Public Overridable Function IsInTestmag(ByVal strDitta As String, ByVal strTiporkFat As String, ByVal nAnnoFat As Integer, ByVal strSerieFat As String, ByVal lNumFat As Integer, ByRef ds As DataSet) As Boolean
		Dim strsql As String = ""
		Try
			' Looks up a document by its full key: type, year, series and number. True only means
			' the query ran; a row in TESTMAG means that number is already in use.
			strsql = "SELECT TOP 1 * FROM testmag " & _
					 " WHERE testmag.codditt = " & CStrSQL(strDitta) & _
							 " AND tm_tipork = " & CStrSQL(strTiporkFat) & _
							 " AND tm_anno = " & nAnnoFat & _
							 " AND tm_serie = " & CStrSQL(strSerieFat) & _
							 " AND tm_numdoc = " & lNumFat

			ds = OpenRecordset(strsql, CLE__APP.DBTIPO.DBAZI, "TESTMAG")

			Return True

		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, strsql, oApp.InfoError))
		End Try
	End Function
	''' <summary>
	''' Metodo per verificare l'esistenza di taglie-colori sull'azienda
	''' </summary>
	Public Overridable Function DatiTaglieEColori(ByVal strDitta As String, ByRef ds As DataSet) As Boolean

		Dim strsql As String = ""

		Try
			' TOP 1 is enough to tell whether the firm has any tabstag row.
			strsql = "SELECT TOP 1 tb_codstag FROM tabstag WHERE codditt = " & CStrSQL(strDitta) & " ORDER BY tb_codstag"
			ds = OpenRecordset(strsql, CLE__APP.DBTIPO.DBAZI, "TABSTAG")

			Return True

		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, strsql, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Metodo per svuotare la griglia nella gestione distinte
	''' </summary>
	Public Overridable Function SvuotaGEFADI(ByVal strDitta As String, ByVal lIIGefadi As Integer) As Boolean
		Dim strSQL As String = ""

		Try
			' Deletes every GEFADI row for this firm and instance id, the key InsertGefadi writes
			' and GetGefadi reads, so runs with different ids do not mix.
			strSQL = "DELETE FROM GEFADI WHERE codditt = " & CStrSQL(strDitta) & " AND instid = " & lIIGefadi
			Execute(strSQL)
			Return True

		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Metodo che recupera le informazioni per generare i documenti - in particolare il dettaglio
    ''' </summary>
    Public Overridable Function GeneraDocGetNnmovctra(ByVal strDitta As String, ByVal strNnr_numcontr As String, ByVal strNnr_rinnid As String, ByRef ds As DataSet) As Boolean
        Dim bCheckMatricole As Boolean = False
        Dim itmp As Integer = 0
        Dim strSQL As String = ""

        'controlla se il filtro è stato impostato
        Dim stData As String = GetSettingBus("BSCSFACA", "OPZIONI", ".", "StatusMatricoleDaEscludere", "", " ", "")
        ' The option holds comma-separated status codes. Split always returns at least one
        ' element, so the loop below decides whether any code was actually set. Example: 'A,B'
        ' gives two codes and turns the filter on.
        Dim ArrayStatus() As String = stData.Split(","c)

        Try
            If ArrayStatus.Length > 0 Then
                For itmp = 0 To ArrayStatus.Length - 1
                    If Not ArrayStatus(itmp) = "" Then
                        bCheckMatricole = True
                        Exit For
                    End If
                Next
            End If

            ' Two left joins to artico fetch description, internal description and notes for the
            ' line's article, and for nnr_cartcanas under the *artcan aliases. Lines without an
            ' article row are kept. With the status filter on, the inner join to nnmatrics also
            ' drops lines that have no serial record.
            strSQL = "SELECT nnmovctra.*, artico.ar_descr, artico.ar_desint, artico.ar_note, artico1.ar_descr as ar_descrartcan, artico1.ar_desint as ar_desintartcan, artico1.ar_note as ar_noteartcan FROM nnmovctra LEFT JOIN artico ON nnmovctra.codditt = artico.codditt AND nnmovctra.nnr_codart = artico.ar_codart LEFT JOIN artico as artico1 ON nnmovctra.codditt = artico1.codditt AND nnmovctra.nnr_cartcanas = artico1.ar_codart" & _
                     IIf(bCheckMatricole, " INNER JOIN nnmatrics ON nnmovctra.codditt = nnmatrics.codditt AND nnmovctra.nnr_codart = nnmatrics.rl_codart AND nnmovctra.nnr_matric = nnmatrics.rl_matric", "").ToString & _
                     " WHERE nnmovctra.codditt = " & CStrSQL(strDitta) & _
                     " AND nnr_numcontr = " & NTSCInt(strNnr_numcontr) & _
                    " AND nnr_rinnid = " & NTSCInt(strNnr_rinnid)

            If bCheckMatricole Then
                ' Each element, blank ones included, adds one rl_status inequality. 'A,B' excludes
                ' serials in status A and in status B.
                For itmp = 0 To ArrayStatus.Length - 1
                    strSQL += " AND rl_status <> " & CStrSQL(ArrayStatus(itmp))
                Next
            End If

            ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "NNMOVCTRA")
            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

	''' <summary>
	''' Metodo che recupera il canone in nnmovctra
	''' </summary>
	Public Overridable Function GetNnmovctraCanone(ByVal strDitta As String, ByVal dtrRinnovi As DataRow, ByRef ds As DataSet) As Boolean

		Dim strsql As String = ""

		Try

			' SUM without GROUP BY returns exactly one row even when the renewal has no lines; in
			' that case the sums are NULL. Callers read Canoneac, Canonean and Canonefat from row
			' 0.
			strsql = "SELECT Sum(nnr_canone) As Canoneac, Sum(nnr_canonean) As Canonean, Sum(nnr_canonefat) As Canonefat FROM nnmovctra" & _
					" WHERE codditt = " & CStrSQL(strDitta) & _
							" AND nnr_numcontr = " & NTSCStr(dtrRinnovi("nnr_numcontr")) & _
					" AND nnr_rinnid = " & NTSCStr(dtrRinnovi("nnr_rinnid"))

			ds = OpenRecordset(strsql, CLE__APP.DBTIPO.DBAZI, "NNMOVCTRA")

			Return True

		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, strsql, oApp.InfoError))
		End Try

	End Function

	''' <summary>
	''' Metodo che fa l'update su nnmovctra
	''' </summary>
	Public Overridable Function UpdateNnmovctra(ByVal strDitta As String, ByVal dtrRinnovi As DataRow, ByVal dtrRighe As DataRow, ByVal dPrezzoM As Decimal, ByVal dPrezzo As Decimal) As Boolean
		Dim strSQL As String = ""

		Try

			strSQL = "UPDATE nnmovctra SET nnr_fatturato = 'S',"
			' The renewal's nnr_tpdetcan picks the amount: 'M' adds dPrezzoM, any other value adds
			' dPrezzo. The amount is added to nnr_canonefat rather than replacing it, so each call
			' accumulates and repeating a call for the same line counts it twice.
			If NTSCStr(dtrRinnovi("nnr_tpdetcan")) = "M" Then
				strSQL = strSQL & " nnr_canonefat = (nnr_canonefat + " & CDblSQL(dPrezzoM) & ")"
			Else
				strSQL = strSQL & " nnr_canonefat = (nnr_canonefat + " & CDblSQL(dPrezzo) & ")"
			End If
			' The line is identified from dtrRighe (contract, renewal, line number), not from
			' dtrRinnovi. These keys are written with NTSCStr, unquoted, as numbers.
			strSQL = strSQL & " WHERE codditt = " & CStrSQL(strDitta) & _
					" AND nnr_numcontr = " & NTSCStr(dtrRighe("nnr_numcontr")) & _
					" AND nnr_rinnid = " & NTSCStr(dtrRighe("nnr_rinnid")) & _
					" AND nnr_riga = " & NTSCStr(dtrRighe("nnr_riga"))

			Execute(strSQL)

			Return True

		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	Public Overridable Function UpdateNnmatrics(ByVal strDitta As String, ByVal dtrRighe As DataRow, ByVal strDatalettura As String) As Boolean
		Dim strSQL As String = ""

		Try
			' In a single UPDATE every right-hand side sees the old row, so rl_dtpenultfatt
			' receives the previous rl_dtultfatt before it is overwritten with strDatalettura. The
			' row is found by the rl_codart and rl_matric columns of dtrRighe, as in a row
			' returned by GetNnmatrics.
			strSQL = " UPDATE nnmatrics SET rl_dtpenultfatt = rl_dtultfatt, rl_dtultfatt = " & CDataSQL(strDatalettura) & _
						" WHERE codditt = " & CStrSQL(strDitta) & _
						" AND rl_codart = " & CStrSQL(dtrRighe("rl_codart")) & _
						" AND rl_matric = " & CStrSQL(dtrRighe("rl_matric"))
			Execute(strSQL)
			Return True
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Metodo che recupera il record di nnmatrics
	''' </summary>
	Public Overridable Function GetNnmatrics(ByVal strDitta As String, ByVal dtrRighe As DataRow, ByRef ds As DataSet) As Boolean

		Dim strsql As String = ""

		Try
			' The serial record is keyed by the nnr_codart and nnr_matric of a contract detail
			' line.
			strsql = "SELECT rl_codart, rl_matric, rl_dtultfatt " & _
							" FROM nnmatrics WHERE codditt = " & CStrSQL(strDitta) & _
							" AND rl_codart = " & CStrSQL(dtrRighe("nnr_codart")) & _
							" AND rl_matric = " & CStrSQL(dtrRighe("nnr_matric"))

			ds = OpenRecordset(strsql, CLE__APP.DBTIPO.DBAZI, "NNMATRICS")

			Return True

		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, strsql, oApp.InfoError))
		End Try

	End Function

	''' <summary>
	''' Metodo per recuperare l'ultima lettura in nnmatrcont
	''' </summary>
	Public Overridable Function GetNnmatrcont(ByVal strDitta As String, ByVal dtrRighe As DataRow, ByVal strDatiDatdoc As String, ByVal lConto As Integer, ByRef ds As DataSet) As Boolean
		Try
			' Forwards with bNuovoCalcoloContatori False, which asks for an exact date match.
			Return GetNnmatrcont(strDitta, dtrRighe, strDatiDatdoc, lConto, ds, False)
		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
		End Try
	End Function
	Public Overridable Function GetNnmatrcont(ByVal strDitta As String, ByVal dtrRighe As DataRow, ByVal strDatiDatdoc As String, ByVal lConto As Integer, ByRef ds As DataSet, ByVal bNuovoCalcoloContatori As Boolean) As Boolean

		Dim strsql As String = ""
		Dim strCond As String = ""

		Try

			Dim oOut As Object = Nothing
			Dim args(5) As Object
			args(0) = strDitta
			args(1) = dtrRighe
			args(2) = strDatiDatdoc
			args(3) = lConto
			args(4) = ds
			args(5) = bNuovoCalcoloContatori
			Dim ris As New ArrayList(args)
			If CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod, ris, oOut) Then
				ds = CType(ris(4), DataSet)
				Return CBool(oOut)
			End If
			'rispamma il comportamento standard

			If bNuovoCalcoloContatori Then
				' New mode takes readings on or before the document date; old mode only readings
				' dated exactly on it. Example: readings on 31/01 and 28/02 with document date
				' 15/03 return both in new mode, with 28/02 first, and none in old mode.
				strCond = " AND mc_datfip <= " & CDataSQL(strDatiDatdoc)
			Else
				strCond = " AND mc_datfip = " & CDataSQL(strDatiDatdoc)
			End If

			' Only readings with causale 'P' for this account. The DESC order makes row 0 the
			' latest qualifying reading.
			strsql = "SELECT * FROM nnmatrcont" & _
						" WHERE codditt = " & CStrSQL(strDitta) & _
						" AND mc_codart = " & CStrSQL(dtrRighe("nnr_codart")) & _
						" AND mc_matric = " & CStrSQL(dtrRighe("nnr_matric")) & _
						strCond & _
						" AND mc_causale = 'P' AND mc_conto = " & lConto & _
						" ORDER BY mc_datfip DESC"

			ds = OpenRecordset(strsql, CLE__APP.DBTIPO.DBAZI, "NNMATRCONT")

			Return True

		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, strsql, oApp.InfoError))
		End Try

	End Function

	Public Overridable Function GetNnmatrcont2(ByVal strDitta As String, ByVal dtrRighe As DataRow, ByVal strDataPrec As String, ByVal lConto As Integer, ByRef ds As DataSet) As Boolean

		Dim strsql As String = ""

		Try

			' Exact date, causale P or I. Ordering by mc_causale DESC puts a 'P' reading before an
			' 'I' one on the same date, since 'P' sorts after 'I'.
			strsql = "SELECT * FROM nnmatrcont" & _
					" WHERE codditt = " & CStrSQL(strDitta) & _
					" AND mc_codart = " & CStrSQL(dtrRighe("nnr_codart")) & _
					" AND mc_matric = " & CStrSQL(dtrRighe("nnr_matric")) & _
					" AND mc_datfip = " & CDataSQL(strDataPrec) & _
					" AND mc_causale IN ('P', 'I') AND mc_conto = " & lConto & _
					" ORDER BY mc_causale DESC"

			ds = OpenRecordset(strsql, CLE__APP.DBTIPO.DBAZI, "NNMATRCONT")

			Return True

		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, strsql, oApp.InfoError))
		End Try

	End Function

	Public Overridable Function GetNnmatrcont3(ByVal strDitta As String, ByVal dtrRighe As DataRow, ByVal strDataPrec As String, ByVal strDataSucc As String, ByVal lConto As Integer, ByRef ds As DataSet) As Boolean

		Dim strsql As String = ""

		Try

			' TOP 1 with mc_datfip DESC returns the latest 'I' reading between the two dates,
			' bounds included.
			strsql = "SELECT TOP 1 * FROM nnmatrcont" & _
					" WHERE codditt = " & CStrSQL(strDitta) & _
					" AND mc_codart = " & CStrSQL(dtrRighe("nnr_codart")) & _
					" AND mc_matric = " & CStrSQL(dtrRighe("nnr_matric")) & _
					" AND mc_datfip BETWEEN " & CDataSQL(strDataPrec) & " AND " & CDataSQL(strDataSucc) & _
					" AND mc_causale = 'I' AND mc_conto = " & lConto & _
					" ORDER BY mc_datfip DESC"

			ds = OpenRecordset(strsql, CLE__APP.DBTIPO.DBAZI, "NNMATRCONT")

			Return True

		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, strsql, oApp.InfoError))
		End Try

	End Function

	Public Overridable Function GetNnmatrcont4(ByVal strDitta As String, ByVal dtrRighe As DataRow, ByVal lConto As Integer, ByRef ds As DataSet) As Boolean

		Dim strsql As String = ""

		Try

			' Ascending order with TOP 1 returns the earliest 'I' reading for this serial and
			' account, whatever its date.
			strsql = "SELECT TOP 1 * FROM nnmatrcont" & _
					" WHERE codditt = " & CStrSQL(strDitta) & _
					" AND mc_codart = " & CStrSQL(dtrRighe("nnr_codart")) & _
					" AND mc_matric = " & CStrSQL(dtrRighe("nnr_matric")) & _
					" AND mc_causale = 'I' AND mc_conto = " & lConto & _
					" ORDER BY codditt, mc_codart, mc_matric, mc_datfip"


			ds = OpenRecordset(strsql, CLE__APP.DBTIPO.DBAZI, "NNMATRCONT")

			Return True

		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, strsql, oApp.InfoError))
		End Try

	End Function

	''' <summary>
	''' Metodo per recuperare le ultime 2 letture in nnmatrcont
	''' </summary>
	Public Overridable Function GetNnmatrcontUltime2Letture(ByVal strDitta As String, ByVal dtrRighe As DataRow, ByVal lConto As Integer, ByRef dttOut As DataTable) As Boolean

		Try
			' Goes straight to the seven-parameter overload in old mode with empty dates, skipping
			' the six-parameter hook.
			Return GetNnmatrcontUltime2Letture(strDitta, dtrRighe, lConto, dttOut, False, "", "")
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
		End Try

	End Function
	Public Overridable Function GetNnmatrcontUltime2Letture(ByVal strDitta As String, ByVal dtrRighe As DataRow, ByVal lConto As Integer, ByRef dttOut As DataTable, ByVal bNuovoCalcoloContatori As Boolean, ByVal strDataLettura As String) As Boolean
		Try
			Dim oOut As Object = Nothing
			Dim args(5) As Object
			args(0) = strDitta
			args(1) = dtrRighe
			args(2) = lConto
			args(3) = dttOut
			args(4) = bNuovoCalcoloContatori
			args(5) = strDataLettura
			Dim ris As New ArrayList(args)
			' A handler's DataTable is read back from slot 3, since the ByRef dttOut is not
			' updated through the list.
			If CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod, ris, oOut) Then
				dttOut = CType(ris(3), DataTable)
				Return CBool(oOut)
			End If
			'rispamma il comportamento standard
			Return GetNnmatrcontUltime2Letture(strDitta, dtrRighe, lConto, dttOut, bNuovoCalcoloContatori, strDataLettura, "")
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
		End Try
	End Function

	Public Overridable Function GetNnmatrcontUltime2Letture(ByVal strDitta As String, ByVal dtrRighe As DataRow, ByVal lConto As Integer, ByRef dttOut As DataTable, ByVal bNuovoCalcoloContatori As Boolean, ByVal strDataLettura As String, ByVal strDataFineFattura As String) As Boolean
		Dim strsql As String = ""

		Try

			Dim oOut As Object = Nothing
			Dim args(6) As Object
			args(0) = strDitta
			args(1) = dtrRighe
			args(2) = lConto
			args(3) = dttOut
			args(4) = bNuovoCalcoloContatori
			args(5) = strDataLettura
			args(6) = strDataFineFattura
			Dim ris As New ArrayList(args)
			If CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod, ris, oOut) Then
				dttOut = CType(ris(3), DataTable)
				Return CBool(oOut)
			End If
			'rispamma il comportamento standard

			If Not bNuovoCalcoloContatori Then
				' Old mode: the two most recent readings by mc_dataril, of any causale.
				strsql = "SELECT TOP 2 * FROM NNMATRCONT WHERE codditt = " & CStrSQL(strDitta) & _
						" AND mc_codart = " & CStrSQL(dtrRighe("nnr_codart")) & _
						" AND mc_matric = " & CStrSQL(dtrRighe("nnr_matric")) & _
						" AND mc_conto = " & lConto & _
						" ORDER BY codditt, mc_codart, mc_matric, mc_dataril DESC"
			Else
				' New mode: every reading from strDataLettura onward, newest first, trimmed to two
				' rows below.
				strsql = "SELECT * FROM NNMATRCONT WHERE codditt = " & CStrSQL(strDitta) & _
						" AND mc_codart = " & CStrSQL(dtrRighe("nnr_codart")) & _
						" AND mc_matric = " & CStrSQL(dtrRighe("nnr_matric")) & _
						" AND mc_conto = " & lConto & _
						" AND mc_dataril >= " & CDataSQL(NTSCDate(strDataLettura)) & _
						" ORDER BY codditt, mc_codart, mc_matric, mc_dataril DESC"
			End If

			dttOut = OpenRecordset(strsql, CLE__APP.DBTIPO.DBAZI, Nothing)

			If Not bNuovoCalcoloContatori Then
				' Old mode needs exactly two rows. Any other count returns False, with dttOut
				' still holding what was read.
				If dttOut.Rows.Count <> 2 Then
					Return False
				End If
			Else
				' With fewer than two readings there is nothing to compare, so the method returns
				' False.
				If dttOut.Rows.Count < 2 Then
					Return False
				End If
				If dttOut.Rows.Count > 2 Then
					Dim iTmp As Integer
					' Walks the rows by mc_datfip, newest first, deleting those after
					' strDataFineFattura while more than two remain. AcceptChanges after each
					' Delete removes the row at once, so Rows.Count drops and the guard stops at
					' two. The array keeps its own references, so removals do not disturb the
					' loop.
					Dim arRows() As DataRow = dttOut.Select("", "mc_datfip DESC")
					For Each drw As DataRow In arRows
						If NTSCDate(drw("mc_datfip")) > NTSCDate(strDataFineFattura) And dttOut.Rows.Count > 2 Then
							drw.Delete()
							dttOut.AcceptChanges()
						End If
					Next
					' Deletes every row between the first and the last in table order, the newest
					' and oldest by mc_dataril, leaving two. Stepping downward keeps the lower
					' indexes valid. Example: five readings, two of them after the end date. Those
					' two go, three remain, and this loop removes index 1, keeping indexes 0 and
					' 2.
					For iTmp = dttOut.Rows.Count - 2 To 1 Step -1
						dttOut.Rows(iTmp).Delete()
					Next
					dttOut.AcceptChanges()
				End If
			End If

			Return True

		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, strsql, oApp.InfoError))
		End Try

	End Function

	''' <summary>
	''' Aggiorno i contratti e le righe abilitandoli alle fatture
	''' </summary>
	Public Overridable Function AggiornaContratti(ByVal strDitta As String, _
									   ByVal dtrRinnovi As DataRow, _
									   ByVal nDatiTipoStampa As Integer, _
									   ByVal dPrezzoPrimaRiga As Decimal, ByVal strDatfin As String) As Boolean

		Dim strSQL As String = ""
		Dim dCanonefat As Decimal
		Dim rstTmp As DataSet = Nothing
		Dim strTmp As String

		Try
			' Print type 0 leaves the renewal untouched and still reports success.
			If nDatiTipoStampa = 0 Then Return True

			dCanonefat = 0

			strTmp = NTSCStr(dtrRinnovi("nnr_tpdetcan"))
			' For type 'S' the billed amount is the first line's price. Otherwise it is recomputed
			' as the sum of nnr_canonefat over the renewal's lines, so UpdateNnmovctra must
			' already have run for this invoice's lines to be counted.
			If strTmp = "S" Then
				dCanonefat = dPrezzoPrimaRiga
			Else
				strSQL = "SELECT Sum(nnr_canonefat) As Somma FROM nnmovctra" & _
						 " WHERE codditt = " & CStrSQL(strDitta) & _
								 " AND nnr_numcontr = " & NTSCStr(dtrRinnovi("nnr_numcontr")) & _
						 " AND nnr_rinnid = " & NTSCStr(dtrRinnovi("nnr_rinnid"))

				rstTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "NNMOVCTRA")
				' An empty result leaves dCanonefat at 0.
				If rstTmp.Tables("NNMOVCTRA").Rows.Count > 0 Then dCanonefat = NTSCDec(rstTmp.Tables("NNMOVCTRA").Rows(0).Item("Somma"))
			End If

			' The nnr_dtfcultf written here is what pass 2 of the selection reads back: a later
			' run picks the renewal when the following day falls within its range.
			strSQL = "UPDATE nnrinnovi SET nnr_fatturato = 'S', nnr_dtfcultf = " & CDataSQL(strDatfin) & ","
			strTmp = NTSCStr(dtrRinnovi("nnr_tpdetcan"))
			' 'S' adds to the stored total, while other types overwrite it with the fresh line
			' sum. Example: lines totalling 100 and 50 leave nnr_canonefat at 150, not the old
			' value plus 150.
			If strTmp = "S" Then
				strSQL = strSQL & " nnr_canonefat = (nnr_canonefat + " & CDblSQL(dCanonefat) & ")"
			Else
				strSQL = strSQL & " nnr_canonefat = " & CDblSQL(dCanonefat)
			End If
			strSQL = strSQL & " WHERE codditt = " & CStrSQL(strDitta) & _
					" AND nnr_numcontr = " & NTSCStr(dtrRinnovi("nnr_numcontr")) & _
					" AND nnr_rinnid = " & NTSCStr(dtrRinnovi("nnr_rinnid"))

			Execute(strSQL)

			Return True

		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try

	End Function

	''' <summary>
	''' Metodo che recupera il record di testmag
	''' </summary>
	Public Overridable Function GetTestmag(ByVal strDitta As String, _
							 ByVal strDatiTipork As String, _
							 ByVal nDatiAnno As Integer, _
							 ByVal strDatiSerie As String, _
							 ByVal lNumFat As Integer, _
							 ByRef ds As DataSet) As Boolean

		Dim strSQL As String = ""

		Try
			' Only the document total is read; InsertGefadi takes it as dTotdoc.
			strSQL = "SELECT tm_totdoc FROM TESTMAG" & _
						" WHERE codditt = " & CStrSQL(strDitta) & _
				" AND tm_tipork = " & CStrSQL(strDatiTipork) & _
				" AND tm_anno = " & nDatiAnno & _
				" AND tm_serie = " & CStrSQL(strDatiSerie) & _
						" AND tm_numdoc = " & lNumFat

			ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TESTMAG")

			Return True

		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	Public Overridable Function InsertGefadi(ByVal strDitta As String, _
											 ByVal lIIGefadi As Integer, _
                               ByVal strDatiTipork As String, _
                               ByVal nDatiAnno As Integer, _
                               ByVal strDatiSerie As String, _
                               ByVal lNumFat As Integer, _
                               ByVal strDatiDatdoc As String, _
                               ByVal dtrRinnovi As DataRow, _
                               ByVal dTotdoc As Decimal) As Boolean

		Dim strSQL As String = ""

		Try
			'Inserisco il salvataggio in gefadi
			strSQL = "INSERT INTO gefadi (codditt, instid, fd_tipork, fd_anno, fd_serie, fd_numdoc, fd_datdoc, fd_conto, " & _
							"fd_descr, fd_totdoc, fd_flsel, fd_tipo) VALUES (" & _
							CStrSQL(strDitta) & ", " & lIIGefadi & ", " & CStrSQL(strDatiTipork) & ", " & nDatiAnno & ", " & _
							CStrSQL(strDatiSerie) & ", " & lNumFat & ", " & CDataSQL(strDatiDatdoc) & ", " & _
							NTSCStr(dtrRinnovi("nnc_conto")) & ", " & _
							CStrSQL(dtrRinnovi("an_descr1")) & ", " & CDblSQL(dTotdoc) & ", " & _
							CStrSQL("S") & ", " & _
							0 & ")"
			Execute(strSQL)

			Return True

		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	Public Overridable Function GetGefadi(ByVal strDitta As String, ByVal lIIGefadi As Integer, _
							  ByRef ds As DataSet) As Boolean
		' Same option key and default as ApriRecordsetRinnovi. '1' orders by fd_descr; any other
		' value adds no ORDER BY, leaving row order to the database.
		Dim classificaDistinte As String = GetSettingBus("BSCSFACA", "OPZIONI", ".", "OrdinamentoNumFat", "0", " ", "0")
		Dim strSQL As String = ""

		Try
			' xx_contratto and xx_rinnovo are zero-valued extra columns present on every returned
			' row.
			strSQL = "SELECT gefadi.*, 0 as xx_contratto, 0 as xx_rinnovo FROM GEFADI " & _
					 "WHERE codditt = " & CStrSQL(strDitta) & " AND instid = " & lIIGefadi

			Select Case classificaDistinte
				Case "1" : strSQL = strSQL & " ORDER BY fd_descr"
			End Select

			ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "GEFADI")
			Return True

		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	''' <summary>
	''' Metodo che controlla se ci sono documenti provvisori da cancellare
	''' </summary>
	Public Overridable Function CancellaProva(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
		Dim strsql As String = ""
		Try
			' Same filter as RegistrazioniDiProvaEsistenti without TOP 1, returning the full key
			' of each document with a negative number.
			strsql = "SELECT tm_tipork, tm_anno, tm_serie, tm_numdoc FROM testmag " & _
					"WHERE codditt = " & CStrSQL(strDitta) & " AND tm_tipork IN ('A', 'B', 'C', 'S') AND tm_numdoc < 0 " & _
					"ORDER BY codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc"

			ds = OpenRecordset(strsql, CLE__APP.DBTIPO.DBAZI, "TESTMAG")

			Return True

		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, strsql, oApp.InfoError))
		End Try
	End Function


	''' <summary>
	''' Metodo per recuperare il cursore da stampare
	''' </summary>
	Public Overridable Function StampaGetGefadi(ByVal strDitta As String, ByVal lIIGefadi As Integer, _
								ByRef ds As DataSet) As Boolean

		Dim strSQL As String = ""

		Try
			' DISTINCT gives one row per type, series and year among the documents flagged 'S' or
			' 'R'.
			strSQL = "SELECT DISTINCT fd_tipork, fd_serie, fd_anno FROM GEFADI" & _
						" WHERE codditt = " & CStrSQL(strDitta) & _
								" AND instid = " & lIIGefadi & _
						" AND (fd_flsel = 'S' OR fd_flsel = 'R')"

			ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "GEFADI")

			Return True

		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Metodo per recuperare il cursore da stampare
	''' </summary>
	Public Overridable Function StampaGetGefadi2(ByVal strDitta As String, ByVal lIIGefadi As Integer, _
								 ByRef ds As DataSet) As Boolean

		Dim strSQL As String = ""

		Try
			' Numbers of the flagged documents with fd_tipo 0, in ascending order.
			strSQL = "SELECT fd_numdoc FROM GEFADI" & _
						" WHERE codditt = " & CStrSQL(strDitta) & _
								" AND instid = " & lIIGefadi & _
						" AND (fd_flsel = 'S' OR fd_flsel = 'R') AND fd_tipo = 0 ORDER BY fd_numdoc"

			ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "GEFADI")

			Return True

		Catch ex As Exception

			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

    Public Overridable Function GetQueryStampaPdf(ByVal strDitta As String, _
                                                  ByVal lIIGefadi As Integer, _
                                                  ByVal bUsaKeymag As Boolean, _
                                                  ByRef dtrRows() As DataRow) As String
        Dim strSQL As String = ""

        Try

            ' Builds and returns the query text without running it. dtrRows supplies the document
            ' numbers and is only read, despite ByRef. Lines with mm_stasino 'N' or 'B' are
            ' excluded.
            strSQL = " SELECT tm_tipork as tipork, tm_anno as anno, tm_serie as serie, tm_numdoc as numero, tm_conto as conto, tm_valuta as valuta, tm_scorpo as scorpo, tm_codagen as agente" & _
              " FROM movmag INNER JOIN keymag ON movmag.codditt = keymag.codditt AND movmag.mm_tipork = keymag.km_tipork AND movmag.mm_serie = keymag.km_serie AND movmag.mm_numdoc = keymag.km_numdoc AND movmag.mm_riga = keymag.km_riga AND movmag.mm_anno = keymag.km_anno " & _
              " INNER JOIN testmag ON movmag.codditt = testmag.codditt AND movmag.mm_tipork = testmag.tm_tipork AND movmag.mm_anno = testmag.tm_anno AND movmag.mm_serie = testmag.tm_serie AND movmag.mm_numdoc = testmag.tm_numdoc " & _
              " INNER JOIN gefadi ON testmag.codditt = gefadi.codditt AND testmag.tm_tipork = gefadi.fd_tipork AND testmag.tm_anno = gefadi.fd_anno AND testmag.tm_serie = gefadi.fd_serie AND testmag.tm_numdoc = gefadi.fd_numdoc " & _
              " WHERE gefadi.instid = " & lIIGefadi & " AND gefadi.codditt = " & CStrSQL(strDitta) & _
              " AND (gefadi.fd_flsel = 'S' OR gefadi.fd_flsel = 'R') AND movmag.mm_stasino <> 'N' AND movmag.mm_stasino <> 'B' AND ("


            ' Each row adds "fd_numdoc = n OR", and the closing "0 = 1)" ends the chain. Numbers 5
            ' and 7 give "( fd_numdoc = 5 OR fd_numdoc = 7 OR 0 = 1)", and an empty array gives "(
            ' 0 = 1)", which matches nothing.
            For Each drw As DataRow In dtrRows
                strSQL = strSQL & " fd_numdoc = " & drw("fd_numdoc").ToString & " OR "
            Next
            strSQL = strSQL & " 0 = 1)"

            ' Added after the closing parenthesis, so it is ANDed with the rest and requires
            ' keymag's warehouse to equal the line's.
            If bUsaKeymag Then
                strSQL = strSQL & " AND keymag.km_magaz = movmag.mm_magaz"
            End If

            ' GROUP BY on header columns returns one row per document, however many lines it has,
            ' sorted first by currency and then by tm_scorpo.
            strSQL = strSQL & " GROUP BY tm_valuta, tm_scorpo, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_codagen" & _
               " ORDER BY tm_valuta, tm_scorpo, tm_tipork, tm_anno, tm_serie, tm_numdoc "

            Return strSQL
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Metodo per recuperare il cursore da stampare
    ''' </summary>
    Public Overridable Function GetTabpeca(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""
		Try
			' Reads the tabpeca row with code 1. The query has no firm condition.
			strSQL = "SELECT tabpeca.* FROM tabpeca WHERE tb_codpeca = 1"
			ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TABPECA")
			Return True
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Metodo per recuperare gli estremi del contratto e dell'ultimo rinnovo
	''' </summary>
	Public Overridable Function GetContrRinn(ByVal strDitta As String, ByVal dtrTmp As DataRow, _
								  ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""
		Try
			With dtrTmp
				' Maps a GEFADI row back to its testmag document to get the contract number and
				' renewal id stored on it.
				strSQL = "SELECT tm_numcontr, tm_rinnid FROM testmag" & _
						 " WHERE codditt = " & CStrSQL(strDitta) & _
						 " AND tm_tipork = " & CStrSQL(.Item("fd_tipork")) & _
						 " AND tm_anno = " & NTSCStr(.Item("fd_anno")) & _
						 " AND tm_serie = " & CStrSQL(.Item("fd_serie")) & _
						 " AND tm_numdoc = " & NTSCStr(.Item("fd_numdoc"))
			End With
			ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TESTMAG")
			Return True
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Metodo per recuperare i dati della tablsel
	''' </summary>
	Public Overridable Function GetTablsel(ByVal strDitta As String, ByVal stredListSel As String, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""
		Try
			' The list code is converted with NTSCInt before being compared with tb_codlsel.
			strSQL = "SELECT tablsel.* FROM tablsel" & _
					 " WHERE codditt = " & CStrSQL(strDitta) & _
					 " AND tb_codlsel = " & NTSCInt(stredListSel)
			ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TABLSEL")
			Return True
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	Public Overridable Function PrelevaCampoNoteDaRiga(ByVal strDitta As String, ByRef dtrRighe As DataRow) As String
		Dim rstTestoPrecedente As DataTable
		Dim strText As String
		Dim strSQL As String = ""

		rstTestoPrecedente = New DataTable

		Try
			strText = ""

			' Reads the note of one detail line by contract, renewal and line number. With no
			' matching row the result is empty text.
			strSQL = "SELECT nnr_note FROM nnmovctra " & _
					 "WHERE codditt = " & CStrSQL(strDitta) & _
					 " AND nnr_numcontr = " & CLN__STD.NTSCInt(dtrRighe("nnr_numcontr")) & _
					 " AND nnr_rinnid = " & CLN__STD.NTSCInt(dtrRighe("nnr_rinnid")) & _
					 " AND nnr_riga = " & CLN__STD.NTSCInt(dtrRighe("nnr_riga"))
			rstTestoPrecedente = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

			If rstTestoPrecedente.Rows.Count > 0 Then
				strText = CLN__STD.NTSCStr(rstTestoPrecedente.Rows(0).Item("nnr_note"))
			Else
				strText = ""
			End If

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

		Finally
			' The temporary table is cleared and disposed whether or not the query failed.
			rstTestoPrecedente.Clear()
			rstTestoPrecedente.Dispose()
		End Try
		Return strText
	End Function

End Class
