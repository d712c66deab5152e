' Reads and fills two work tables used to lay out technicians' planned activities. TTCAOP holds
' one row per operator in an instance, with a time text and a count for the morning and afternoon
' of each of 15 days; TTHLEA holds hour rows with 14 text and colour cell pairs. Rows must first
' be created by InsertTTcaop or InsertTthlea, because the UPDATE methods only change rows that
' already exist. The other methods read activity data from attprevc and cract to decide what to
' write, and ApriFilesAzienda and ApriFilesAziendaHlea read the finished tables back. Each method
' builds its SQL as text, runs it through OpenRecordset or Execute on the company database,
' returns True, and rethrows any failure as NTSException.
Option Strict Off
Option Explicit On

Partial Public Class CLDCSCAOP
	Inherits CLD__BASE
	
	''' <summary>
	''' Reads four time columns of the company's tabpecs row into the table "TABPECS". If no row has
	''' code 1, the table is empty and the method still returns True.
	''' </summary>
	Public Overridable Function GetTabpecs(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""
		
		Try
			
			' Only the tabpecs row with code 1 is read.
			strSQL = "SELECT tb_orainizm, tb_orafinem, tb_orainizp, tb_orafinep " & _
					"FROM tabpecs " & _
					"WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
					" AND tb_codpecs = 1"
			
			' DBAZI selects the company database, and the third argument names the table inside ds
			' that callers read.
			ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TABPECS")
			
			Return True
		Catch Err As Exception
			' The SQL text goes to GestError, so the exception carries the statement that failed.
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Fills TTCAOP for instance lIITtcaop with one INSERT ... SELECT. Each new row copies og_progr
	''' into tt_codorga and joins og_descont and og_descont2 with a space into tt_desorga.
	''' lRecordsAffected receives the number of rows written.
	''' </summary>
	Public Overridable Function InsertTTcaop(ByVal strDitta As String, ByVal lIITtcaop As Integer, ByVal strStringaMattino As String, ByVal strStringaPomeriggio As String, ByRef lRecordsAffected As Integer) As Boolean
		Dim lIndice As Integer
		Dim strSQL As String = ""
		
		Try
			
			' The four fixed columns here line up with the four fixed values at the start of the
			' SELECT below.
			strSQL = "INSERT INTO TTCAOP (codditt, instid, tt_codorga, tt_desorga,"
			' Each of the 15 days gets four columns in a fixed order: morning time and count, then
			' afternoon time and count. Example: day 3 adds tt_tempo03m, tt_nimp03m, tt_tempo03p,
			' tt_nimp03p, and day 15 closes the list with ")".
			For lIndice = 1 To 15
				strSQL = strSQL & " tt_tempo" & Right("0" & lIndice, 2) & "m, " & _
						"tt_nimp" & Right("0" & lIndice, 2) & "m, " & _
						"tt_tempo" & Right("0" & lIndice, 2) & "p, " & _
						"tt_nimp" & Right("0" & lIndice, 2) & "p" & _
						CLN__STD.NTSCStr(IIf(lIndice < 15, ",", ")"))
			Next lIndice
			' lIITtcaop goes in unquoted as a number. og_progr becomes tt_codorga, the key that
			' GetTTcaop, RiempiTmpTable3 and RiempiTmpTable4 later match operators on.
			strSQL = strSQL & " SELECT " & CLN__STD.CStrSQL(strDitta) & ", " & lIITtcaop & ", og_progr, og_descont + ' ' + og_descont2,"
			' Values must follow the column order built above. Every morning slot starts with
			' strStringaMattino, every afternoon slot with strStringaPomeriggio, and every count
			' starts at 0.
			For lIndice = 1 To 15
				strSQL = strSQL & CLN__STD.CStrSQL(strStringaMattino) & ", 0, " & _
						CLN__STD.CStrSQL(strStringaPomeriggio) & ", 0" & _
						CLN__STD.NTSCStr(IIf(lIndice < 15, ", ", ""))
			Next lIndice
			' One row is inserted per organig entry of type 'I' with og_conto 0 and a nonzero
			' operator code whose tabcope row has tb_flcs 'S'. lRecordsAffected is 0 when none
			' match.
			strSQL = strSQL & " FROM organig INNER JOIN tabcope ON organig.codditt = tabcope.codditt AND organig.og_codcope = tabcope.tb_codcope " & _
					"WHERE organig.codditt = " & CLN__STD.CStrSQL(strDitta) & _
					" AND organig.og_tipork = 'I' " & _
					"AND organig.og_conto = 0 " & _
					"AND organig.og_codcope <> 0 " & _
					"AND tabcope.tb_flcs = 'S'"
			' Execute returns the number of rows affected, which is passed back through the ByRef
			' argument.
			lRecordsAffected = Execute(strSQL)
			
			Return True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Lists the dates on which operators of TTCAOP instance lIITtcaop have work. A date counts if
	''' an attprevc activity with status 'C' names the operator in any of the nine ap_opinc columns,
	''' or if a cract activity reaches the operator through a cractopp row with status 'D'. Both
	''' branches join TTCAOP on instid, so InsertTTcaop must run first or nothing is returned.
	''' Example: activities on days 5, 5 and 7 give two rows, 5 and 7. Dates after the 15th distinct
	''' one are dropped.
	''' </summary>
	Public Overridable Function GetTTcaop(ByVal strDitta As String, ByVal lIITtcaop As Integer, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""
		
		Try
			
			' UNION ALL plus GROUP BY yields each date once. TOP 15 with ORDER BY keeps the 15
			' earliest dates from now on, one per day column of TTCAOP.
			strSQL = "SELECT TOP 15 ap_dataprev " & _
					"FROM (SELECT ap_dataprev " & _
					"FROM attprevc  " & _
					" INNER JOIN TTCAOP ON attprevc.codditt = TTCAOP.codditt " & _
					"WHERE attprevc.codditt = " & CLN__STD.CStrSQL(strDitta) & _
					"   AND attprevc.ap_opinc <> 0 " & _
					"  AND attprevc.ap_flevas = 'C' " & _
					"  AND ap_dataprev >= " & CLN__STD.CDataSQL(Now) & _
					"   AND TTCAOP.instid = " & lIITtcaop & _
					"   AND (attprevc.ap_opinc = TTCAOP.tt_codorga OR attprevc.ap_opinc1 = TTCAOP.tt_codorga OR " & _
					"        attprevc.ap_opinc2 = TTCAOP.tt_codorga OR attprevc.ap_opinc3 = TTCAOP.tt_codorga OR " & _
					"        attprevc.ap_opinc4 = TTCAOP.tt_codorga OR attprevc.ap_opinc5 = TTCAOP.tt_codorga OR " & _
					"        attprevc.ap_opinc6 = TTCAOP.tt_codorga OR attprevc.ap_opinc7 = TTCAOP.tt_codorga OR " & _
					"        attprevc.ap_opinc8 = TTCAOP.tt_codorga) " & _
					" UNION ALL" & _
					" SELECT ca_dataprev AS ap_dataprev " & _
					" FROM cract" & _
					"   INNER JOIN cractopp ON cract.codditt = cractopp.codditt AND ca_codcrac = cap_codcrac" & _
					"   INNER JOIN organig ON organig.codditt = cractopp.codditt AND og_coperat = cap_opcrmincpr" & _
					"   INNER JOIN TTCAOP ON cractopp.codditt = TTCAOP.codditt AND og_progr = TTCAOP.tt_codorga " & _
					" WHERE cract.codditt = " & CLN__STD.CStrSQL(strDitta) & _
					"   AND cap_status = 'D'  " & _
					"  AND ca_dataprev >= " & CLN__STD.CDataSQL(Now) & _
					"   AND TTCAOP.instid = " & lIITtcaop & _
					") AS tmp " & _
					" GROUP BY ap_dataprev " & _
					" ORDER BY ap_dataprev"
			
			' The result table is named "TTCAOP" even though it holds only ap_dataprev values.
			ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TTCAOP")
			
			Return True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Overload that keeps the original signature for callers that do not pass the confirmation
	''' flag.
	''' </summary>
	Public Overridable Function RiempiTmpTable(ByVal strDitta As String, ByVal strap_dataprev As String, ByRef ds As DataSet) As Boolean
		Try
			' Defaults to including activities not yet confirmed.
			Return RiempiTmpTable(strDitta, strap_dataprev, ds, True)
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Reads every attprevc column for one planned date, keeping rows with a main technician set
	''' and ap_flevas 'C'. A custom class registered for this method can replace the whole query.
	''' </summary>
	Public Overridable Function RiempiTmpTable(ByVal strDitta As String, ByVal strap_dataprev As String, ByRef ds As DataSet, ByVal bAncheNonConfermato As Boolean) As Boolean
		Dim strSQL As String = ""
		
		Try
			Dim retvalue As Object = Nothing
			' The arguments are packed in declaration order, so the custom function can read them
			' and replace them by position.
			Dim AL As New ArrayList(New Object() {strDitta, strap_dataprev, ds, bAncheNonConfermato})
			' When a custom class handles the call, its result is returned and ds is read back
			' from position 2 of AL. That position must stay in step with the argument order
			' above.
			If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod(), AL, retvalue) Then
				ds = CType(AL.Item(2), DataSet)
				' retvalue is an Object. With Option Strict Off it is converted to the Boolean
				' return type implicitly.
				Return retvalue
			End If
			
			' strap_dataprev is a date held as text and formatted for SQL by CDataSQL.
			strSQL = "SELECT * " & _
					"FROM attprevc " & _
					"WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
					"   AND ap_dataprev = " & CLN__STD.CDataSQL(strap_dataprev) & _
					"   AND ap_opinc <> 0  " & _
					" AND ap_flevas = 'C'"
			
			If Not bAncheNonConfermato Then
				' Only confirmed activities are kept when bAncheNonConfermato is False.
				strSQL = strSQL & " AND ap_confermato = 'S'"
			End If
			
			' Ordering by ap_opinc keeps each main technician's activities together.
			strSQL = strSQL & " ORDER BY ap_opinc"
			
			' The rows are stored under the table name "ATTPREVC".
			ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ATTPREVC")
			
			Return True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Reads the CRM activities planned for one date whose cractopp status is 'D', joined to
	''' operators that appear in TTCAOP. The inner DISTINCT gives one row per activity and operator
	''' pair, and the outer join adds all cract columns to it. Example: an activity linked to two
	''' TTCAOP operators returns two rows with the same cract columns and different og_progr.
	''' </summary>
	Public Overridable Function LeggiDatiCract(ByVal strDitta As String, ByVal strap_dataprev As String, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""
		
		Try
			
			strSQL = "SELECT cract.*, tmp.og_progr " & _
					" FROM (SELECT DISTINCT cract.codditt, ca_codcrac, og_progr " & _
					"        FROM cract " & _
					"        INNER JOIN cractopp ON cract.codditt = cractopp.codditt AND ca_codcrac = cap_codcrac " & _
					"        INNER JOIN organig ON organig.codditt = cractopp.codditt AND og_coperat = cap_opcrmincpr " & _
					"        INNER JOIN TTCAOP ON cractopp.codditt = TTCAOP.codditt AND og_progr = TTCAOP.tt_codorga" & _
					"        WHERE cract.codditt = " & CLN__STD.CStrSQL(strDitta) & _
					"         AND cap_status = 'D' " & _
					"         AND ca_dataprev = " & CLN__STD.CDataSQL(strap_dataprev) & _
					") AS tmp " & _
					" INNER JOIN cract ON tmp.codditt = cract.codditt AND tmp.ca_codcrac = cract.ca_codcrac "
			
			' The rows are stored under the table name "CRACT", with og_progr added as an extra
			' column.
			ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "CRACT")
			
			Return True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Returns the quantity on the activity's 'O' detail row, divided by the number of technicians
	''' assigned to it. strap_codattp is placed in the SQL unquoted, so it must be numeric text.
	''' </summary>
	Public Overridable Function RiempiTmpTable2(ByVal strDitta As String, ByVal strap_codattp As String, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""
		' Starts at 1 for the main technician, whose column is not read here. Each nonzero extra
		' technician column adds one.
		Dim lQuant As Integer = 1
		
		Try
			
			strSQL = "SELECT TOP 1 apd_quant, ap_opinc1, ap_opinc2, ap_opinc3, ap_opinc4, ap_opinc5, ap_opinc6, ap_opinc7, ap_opinc8 " & _
					" FROM attprevcd" & _
					" INNER JOIN attprevc ON attprevcd.codditt = attprevc.codditt AND attprevcd.apd_codattp = attprevc.ap_codattp" & _
					" WHERE attprevcd.codditt = " & CLN__STD.CStrSQL(strDitta) & _
					" AND apd_codattp = " & strap_codattp & _
					" AND apd_tiporiga = 'O'"
			
			ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ATTPREVCD")
			
			' If the activity has no 'O' row, nothing is divided and ds is returned with an empty
			' table.
			If ds.Tables("ATTPREVCD").Rows.Count > 0 Then
				With ds.Tables("ATTPREVCD").Rows(0)
					' NTSCInt converts each column value before it is compared with zero.
					If CLN__STD.NTSCInt(.Item("ap_opinc1")) <> 0 Then
						lQuant = lQuant + 1
					End If
					If CLN__STD.NTSCInt(.Item("ap_opinc2")) <> 0 Then
						lQuant = lQuant + 1
					End If
					If CLN__STD.NTSCInt(.Item("ap_opinc3")) <> 0 Then
						lQuant = lQuant + 1
					End If
					If CLN__STD.NTSCInt(.Item("ap_opinc4")) <> 0 Then
						lQuant = lQuant + 1
					End If
					If CLN__STD.NTSCInt(.Item("ap_opinc5")) <> 0 Then
						lQuant = lQuant + 1
					End If
					If CLN__STD.NTSCInt(.Item("ap_opinc6")) <> 0 Then
						lQuant = lQuant + 1
					End If
					If CLN__STD.NTSCInt(.Item("ap_opinc7")) <> 0 Then
						lQuant = lQuant + 1
					End If
					If CLN__STD.NTSCInt(.Item("ap_opinc8")) <> 0 Then
						lQuant = lQuant + 1
					End If
					
					' The 'O' row quantity is split evenly among the assigned technicians. lQuant
					' counts ap_opinc plus each nonzero ap_opinc1–8, so it is never below 1.
					' Example: apd_quant 3 with ap_opinc1 and ap_opinc4 set gives 3 / 3 = 1 per
					' technician.
					.Item("apd_quant") = CLN__STD.NTSCDec(.Item("apd_quant")) / lQuant
				End With
			End If
			
			' Marks the divided quantity as unchanged, so the dataset holds no pending edit for
			' it.
			ds.AcceptChanges()
			
			' The quantity changed only inside ds. The database row is not updated.
			Return True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Reads one day-and-half time column of one operator's TTCAOP row, the same kind of column
	''' that RiempiTmpTable4 writes. strap_opinc is placed unquoted and is matched against
	''' tt_codorga.
	''' </summary>
	Public Overridable Function RiempiTmpTable3(ByVal strDitta As String, ByVal strCampoTempo As String, ByVal lIITtcaop As Integer, ByVal strap_opinc As String, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""
		
		Try
			
			' strCampoTempo is a column name placed unquoted in the SELECT, so it must be an
			' existing TTCAOP column such as tt_tempo05p.
			strSQL = "SELECT " & strCampoTempo & _
					" FROM TTCAOP" & _
					" WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
					" AND instid = " & lIITtcaop & _
					" AND tt_codorga = " & strap_opinc
			
			' If the operator has no row in this instance, the returned table is empty.
			ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TTCAOP")
			
			Return True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Overwrites the time column with strValoreCampo instead of appending to it, and adds one to
	''' the paired count. If no row matches company, instance and operator, nothing changes and no
	''' error is raised.
	''' </summary>
	Public Overridable Function RiempiTmpTable4(ByVal strDitta As String, ByVal strCampoTempo As String, ByVal strValoreCampo As String, ByVal strCampoQuantita As String, ByVal lIITtcaop As Integer, ByVal strap_opinc As String) As Boolean
		Dim strSQL As String = ""
		
		Try
			
			' The count column is incremented in SQL, so each call adds one. InsertTTcaop starts
			' counts at 0, so the count equals the number of calls for that slot. The caller must
			' pair time and count columns of the same day and half, e.g. tt_tempo03m with
			' tt_nimp03m.
			strSQL = "UPDATE TTCAOP SET " & strCampoTempo & " = " & CLN__STD.CStrSQL(strValoreCampo) & ", " & _
					strCampoQuantita & " = " & strCampoQuantita & " + 1" & _
					" WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
					" AND instid = " & lIITtcaop & _
					" AND tt_codorga = " & strap_opinc
			
			' The number of affected rows returned by Execute is not checked.
			Execute(strSQL)
			
			Return True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Reads every TTCAOP row of one instance with all 15 days spelled out. The column names must
	''' match the ones InsertTTcaop builds in its loop. No ORDER BY is given, so the row order is
	''' not fixed.
	''' </summary>
	Public Overridable Function ApriFilesAzienda(ByVal strDitta As String, ByVal lIITtcaop As Integer, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""
		
		Try
			
			strSQL = "SELECT codditt, instid, tt_codorga, tt_desorga, tt_tempo01m, tt_nimp01m, tt_tempo01p, tt_nimp01p, tt_tempo02m, tt_nimp02m, tt_tempo02p, tt_nimp02p, tt_tempo03m, tt_nimp03m, tt_tempo03p, tt_nimp03p, tt_tempo04m, tt_nimp04m, tt_tempo04p, tt_nimp04p, tt_tempo05m, tt_nimp05m, tt_tempo05p, tt_nimp05p, tt_tempo06m, tt_nimp06m, tt_tempo06p, tt_nimp06p, tt_tempo07m, tt_nimp07m, tt_tempo07p, tt_nimp07p, tt_tempo08m, tt_nimp08m, tt_tempo08p, tt_nimp08p, tt_tempo09m, tt_nimp09m, tt_tempo09p, tt_nimp09p, tt_tempo10m, tt_nimp10m, tt_tempo10p, tt_nimp10p, tt_tempo11m, tt_nimp11m, tt_tempo11p, tt_nimp11p, tt_tempo12m, tt_nimp12m, tt_tempo12p, tt_nimp12p, tt_tempo13m, tt_nimp13m, tt_tempo13p, tt_nimp13p, tt_tempo14m, tt_nimp14m, tt_tempo14p, tt_nimp14p, tt_tempo15m, tt_nimp15m, tt_tempo15p, tt_nimp15p" & _
					" FROM TTCAOP" & _
					" WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
					" AND instid = " & lIITtcaop
			
			ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TTCAOP")
			
			Return True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Reads the two description parts of one organig entry as separate columns, unlike
	''' InsertTTcaop, which joins them.
	''' </summary>
	Public Overridable Function GetOrganig(ByVal strDitta As String, ByVal lHleaCodorga As Integer, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""
		
		Try
			
			strSQL = "SELECT og_descont, og_descont2 " & _
					" FROM organig" & _
					" WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
					" AND og_progr = " & lHleaCodorga
			
			ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ORGANIG")
			
			Return True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Inserts one TTHLEA row for the hour grid of instance lIITthlea. Example: i = 1 gives tt_riga
	''' 1 and tt_ora 0, i = 10 gives tt_riga 10 with the converted dOra, and i = 34 gives 999 for
	''' both. Any i above 34 also gets tt_riga 999, but tt_ora takes the converted dOra.
	''' </summary>
	Public Overridable Function InsertTthlea(ByVal strDitta As String, ByVal lIITthlea As Integer, ByVal i As Integer, ByVal dOra As Decimal) As Boolean
		Dim strSQL As String = ""
		
		Try
			' Four key columns followed by 14 text and colour pairs. The VALUES built below must
			' follow this same order.
			Dim strAppoggio As String = "codditt, instid, tt_riga, tt_ora, tt_testo01, tt_ncol01, tt_testo02, tt_ncol02, tt_testo03, tt_ncol03, tt_testo04, tt_ncol04, tt_testo05, tt_ncol05, tt_testo06, tt_ncol06, tt_testo07, tt_ncol07, tt_testo08, tt_ncol08, tt_testo09, tt_ncol09, tt_testo10, tt_ncol10, tt_testo11, tt_ncol11, tt_testo12, tt_ncol12, tt_testo13, tt_ncol13, tt_testo14, tt_ncol14"
			
			' Row numbers 1–33 are kept as given and 34 is stored as 999. tt_ora is 0 on row 1,
			' 999 on row 34, and the converted dOra otherwise.
			strSQL = "INSERT INTO TTHLEA (" & strAppoggio & ") VALUES (" & CLN__STD.CStrSQL(strDitta) & ", " & lIITthlea & ", " & CLN__STD.NTSCStr(IIf(i < 34, i, 999)) & ", " & CLN__STD.CDblSQL(CLN__STD.NTSCStr(IIf(i = 1, 0, IIf(i = 34, 999, CLN__STD.ConvOra100Ora60(dOra))))) & ","
			Dim j As Integer = 1
			' Each of the 14 text/colour pairs starts as NULL and -1. Later updates treat -1 as
			' "no colour yet".
			For j = 1 To 14
				' The last pair closes the VALUES list with ")".
				strSQL = strSQL & " NULL, -1" & CLN__STD.NTSCStr(IIf(j < 14, ",", ")"))
			Next j
			Execute(strSQL)
			
			Return True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Overload that includes activities that are not yet confirmed.
	''' </summary>
	Public Overridable Function RiempiTmpTableHlea(ByVal strDitta As String, ByVal lHleaCodorga As Integer, ByVal strData As String, ByRef ds As DataSet) As Boolean
		Try
			Return RiempiTmpTableHlea(strDitta, lHleaCodorga, strData, ds, True)
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Reads one operator's activities for one date from two sources. The first is service
	''' activities in attprevc linked to their nnchiam call, where the operator appears in any of
	''' the nine ap_opinc columns. The second is CRM activities reached through cractopp with status
	''' 'D' and organig. The inner joins to leads and tabtaco drop any activity without a matching
	''' lead or activity type, and they add the type's description and colour.
	''' </summary>
	Public Overridable Function RiempiTmpTableHlea(ByVal strDitta As String, ByVal lHleaCodorga As Integer, ByVal strData As String, ByRef ds As DataSet, ByVal bAncheNonConfermato As Boolean) As Boolean
		Dim strSQL As String = ""
		
		Try
			Dim retvalue As Object = Nothing
			' Same custom-function hook as RiempiTmpTable, but here ds is at position 3.
			Dim AL As New ArrayList(New Object() {strDitta, lHleaCodorga, strData, ds, bAncheNonConfermato})
			If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod(), AL, retvalue) Then
				ds = CType(AL.Item(3), DataSet)
				Return retvalue
			End If
			
			' UNION ALL matches columns by position, so both SELECT lists must keep 15 columns in
			' the same order. The result's column names come from this first list. Service rows
			' get xx_durata 0.0 and xx_tipo 'CS'.
			strSQL = "SELECT tmp.*" & _
					", leads.le_descr1, leads.le_citta" & _
					", tabtaco.tb_destaco, tabtaco.tb_color " & _
					"FROM (" & _
					"  SELECT attprevc.codditt, ap_codattp, ap_oggetto, ap_oraprev, ap_codlead, ap_codtaco," & _
					" nnchiam.op_datscad, nnchiam.op_orascad," & _
					"   0.0 AS xx_durata, 'CS' AS xx_tipo, ap_luogo, ap_codart, op_codart, op_codtchi, ap_codchia" & _
					"   FROM nnchiam " & _
					"    INNER JOIN attprevc ON nnchiam.codditt = attprevc.codditt AND nnchiam.op_codchia = attprevc.ap_codchia" & _
					"   WHERE attprevc.codditt = " & CLN__STD.CStrSQL(strDitta) & _
					"    AND (attprevc.ap_opinc = " & lHleaCodorga & _
					" OR attprevc.ap_opinc1 = " & lHleaCodorga & _
					" OR attprevc.ap_opinc2 = " & lHleaCodorga & _
					"         OR attprevc.ap_opinc3 = " & lHleaCodorga & _
					" OR attprevc.ap_opinc4 = " & lHleaCodorga & _
					"         OR attprevc.ap_opinc5 = " & lHleaCodorga & _
					" OR attprevc.ap_opinc6 = " & lHleaCodorga & _
					"         OR attprevc.ap_opinc7 = " & lHleaCodorga & _
					" OR attprevc.ap_opinc8 = " & lHleaCodorga & ")" & _
					"     AND attprevc.ap_flevas = 'C'"
			
			' The confirmation filter applies only to service calls, not to CRM activities.
			If Not bAncheNonConfermato Then
				strSQL = strSQL & " AND attprevc.ap_confermato = 'S'"
			End If
			
			' The date filter is appended after the optional confirmation clause, so both stay in
			' the first branch's WHERE. CRM rows fill the call-only columns with NULL, empty
			' strings or 0, and take their duration from ca_temppr.
			strSQL = strSQL & "    AND attprevc.ap_dataprev = " & CLN__STD.CDataSQL(strData) & _
					"  UNION ALL" & _
					"   SELECT cract.codditt, ca_codcrac AS ap_codattp, ca_oggetto AS ap_oggetto, ca_oraprev AS ap_oraprev," & _
					" ca_codlead AS ap_codlead, ca_codtaco AS ap_codtaco," & _
					"          NULL AS op_datscad, 0 AS op_orascad," & _
					" ca_temppr AS xx_durata, 'CRM' AS xx_tipo, ca_luogo, '', '', 0, 0" & _
					"   FROM cract" & _
					"     INNER JOIN cractopp ON cract.codditt = cractopp.codditt AND ca_codcrac = cap_codcrac" & _
					"     INNER JOIN organig ON organig.codditt = cractopp.codditt AND og_coperat = cap_opcrmincpr" & _
					"   WHERE cract.codditt = " & CLN__STD.CStrSQL(strDitta) & _
					"   AND cap_status = 'D' " & _
					"   AND ca_dataprev = " & CLN__STD.CDataSQL(strData) & _
					"   AND og_progr = " & lHleaCodorga & _
					") AS TMP " & _
					"  INNER JOIN leads ON TMP.codditt = leads.codditt AND TMP.ap_codlead = leads.le_codlead" & _
					"   INNER JOIN tabtaco ON TMP.codditt = tabtaco.codditt AND TMP.ap_codtaco = tabtaco.tb_codtaco" & _
					" ORDER BY TMP.ap_oraprev"
			
			' Rows are sorted by planned time, so callers get each operator's day in time order.
			ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ATTPREVC")
			
			Return True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Reads one text cell, aliased Testo, from one TTHLEA row. strCampoTesto is an unquoted column
	''' name such as tt_testo05.
	''' </summary>
	Public Overridable Function RiempiTmpTableHlea2(ByVal strDitta As String, ByVal strCampoTesto As String, ByVal lIITthlea As Integer, ByVal lRiga As Integer, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""
		
		Try
			
			strSQL = "SELECT " & strCampoTesto & " As Testo" & _
					" FROM TTHLEA" & _
					" WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
					" AND instid = " & lIITthlea & _
					" AND tt_riga = " & lRiga
			
			ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TTHLEA")
			
			Return True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Returns the same per-technician quantity as RiempiTmpTable2. strSQL stays empty, so an error
	''' here reports no SQL text.
	''' </summary>
	Public Overridable Function RiempiTmpTableHlea3(ByVal strDitta As String, ByVal strap_codattp As String, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""
		
		Try
			
			Return RiempiTmpTable2(strDitta, strap_codattp, ds)
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Adds an activity's text to one TTHLEA cell and may set the cell's colour from
	''' dtrTmp("tb_color"), as returned by RiempiTmpTableHlea.
	''' </summary>
	Public Overridable Function RiempiTmpTableHlea4(ByVal strDitta As String, ByVal strCampoTesto As String, ByVal bVuoto As Boolean, ByVal j As Integer, ByVal strStringa As String, ByVal strCampoColore As String, ByVal dtrTmp As DataRow, ByVal lIITthlea As Integer, ByVal lRiga As Integer) As Boolean
		Dim strSQL As String = ""
		
		Try
			
			strSQL = "UPDATE TTHLEA"
			' A NULL cell starts with "1) ". When bVuoto is False, a line break and the number j +
			' 1 go before the new text. The colour is written only while the cell still holds -1,
			' so the first activity placed in a slot sets its colour.
			strSQL = strSQL & " SET " & strCampoTesto & " = (CASE WHEN " & strCampoTesto & " IS NULL" & _
					" THEN '1) ' ELSE CAST( " & strCampoTesto & " AS VARCHAR(1000)) END" & _
					" + " & CLN__STD.NTSCStr(IIf(Not bVuoto, " CHAR(10) + CHAR(13) + '" & CLN__STD.NTSCStr(j + 1) & ") ' ", "")) & _
					" + " & CLN__STD.CStrSQL(strStringa) & "), " & _
					strCampoColore & " = CASE WHEN " & strCampoColore & " = -1 THEN " & CLN__STD.NTSCStr(IIf(CLN__STD.NTSCInt(dtrTmp("tb_color")) = -1, -1, dtrTmp("tb_color"))) & " ELSE " & strCampoColore & " END" & _
					" WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
					" AND instid = " & lIITthlea & _
					" AND tt_riga = " & lRiga
			
			' An unmatched row or instance changes nothing and raises no error.
			Execute(strSQL)
			
			Return True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Reads one colour cell, aliased Colore, for one TTHLEA row. A value of -1 means the cell has
	''' no colour yet.
	''' </summary>
	Public Overridable Function RiempiTmpTableHlea5(ByVal strDitta As String, ByVal strCampoColore As String, ByVal lIITthlea As Integer, ByVal lRiga As Integer, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""
		
		Try
			
			strSQL = "SELECT " & strCampoColore & " As Colore" & _
					" FROM TTHLEA" & _
					" WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
					" AND instid = " & lIITthlea & _
					" AND tt_riga = " & lRiga
			
			ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TTHLEA")
			
			Return True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Colours one cell on row lRigaSuccessiva, which may differ from the row that received the
	''' text.
	''' </summary>
	Public Overridable Function RiempiTmpTableHlea6(ByVal strDitta As String, ByVal lRigaSuccessiva As Integer, ByVal lIITthlea As Integer, ByVal strCampoColore As String, ByVal lColore As Integer) As Boolean
		Dim strSQL As String = ""
		
		Try
			strSQL = "UPDATE TTHLEA"
			' Only cells still at -1 take lColore, so a slot already coloured by another activity
			' keeps its colour.
			strSQL = strSQL & " SET " & strCampoColore & " = CASE WHEN " & strCampoColore & " = -1 THEN " & lColore & _
					" ELSE " & strCampoColore & " END" & _
					" WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
					" AND instid = " & lIITthlea & _
					" AND tt_riga = " & lRigaSuccessiva & _
					" AND " & strCampoColore & " = -1"
			
			Execute(strSQL)
			
			Return True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Reads the whole hour grid of one instance. The column list must match the one InsertTthlea
	''' writes.
	''' </summary>
	Public Overridable Function ApriFilesAziendaHlea(ByVal strDitta As String, ByVal lIITthlea As Integer, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""
		
		Try
			
			' xx_ora is an empty column for the caller to fill. Ordering by tt_riga puts row 1
			' first and row 999 last.
			strSQL = "SELECT codditt, instid, tt_riga, tt_ora, tt_testo01, tt_ncol01, tt_testo02, tt_ncol02, tt_testo03, tt_ncol03, tt_testo04, tt_ncol04, tt_testo05, tt_ncol05, tt_testo06, tt_ncol06, tt_testo07, tt_ncol07, tt_testo08, tt_ncol08, tt_testo09, tt_ncol09, tt_testo10, tt_ncol10, tt_testo11, tt_ncol11, tt_testo12, tt_ncol12, tt_testo13, tt_ncol13, tt_testo14, tt_ncol14, '' as xx_ora" & _
					" FROM TTHLEA" & _
					" WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
					" AND instid = " & lIITthlea & _
					" ORDER BY codditt, instid, tt_riga"
			
			ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TTHLEA")
			
			Return True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Reads full call and activity rows for a list of activity codes, with descriptions of related
	''' codes aliased as xx_ columns. Only activities linked to an nnchiam call are returned,
	''' because of the inner join.
	''' </summary>
	Public Overridable Function DaatApriFilesAzienda(ByVal strDitta As String, ByVal strDaatElenco As String, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""
		
		Try
			
			' Left joins keep calls that lack a reason, call type, article or job; their xx_
			' descriptions are then NULL.
			strSQL = "SELECT nnchiam.*, attprevc.*, tb_desmsos as xx_codmsos, tb_destchi as xx_codtchi, ar_descr as xx_codart, co_descr1 as xx_commeca" & _
					" FROM ((((nnchiam INNER JOIN attprevc ON nnchiam.codditt = attprevc.codditt AND nnchiam.op_codchia = attprevc.ap_codchia) LEFT JOIN tabmsos ON nnchiam.codditt = tabmsos.codditt AND nnchiam.op_codmsos = tabmsos.tb_codmsos) LEFT JOIN tabtchi ON nnchiam.codditt = tabtchi.codditt AND nnchiam.op_codtchi = tabtchi.tb_codtchi) LEFT JOIN artico ON nnchiam.codditt = artico.codditt AND nnchiam.op_codart = artico.ar_codart) LEFT JOIN commess ON nnchiam.codditt = commess.codditt AND nnchiam.op_commeca = commess.co_comme" & _
					" WHERE attprevc.codditt = " & CLN__STD.CStrSQL(strDitta) & _
					" AND ap_codattp IN (" & strDaatElenco & ")" & _
					" ORDER BY attprevc.codditt, attprevc.ap_codattp"
			
			ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "NNCHIAM")
			
			Return True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Reads the total quantity of the activity's 'O' detail row. strap_codattp is placed unquoted,
	''' as in RiempiTmpTable2.
	''' </summary>
	Public Overridable Function RiempiControlli(ByVal strDitta As String, ByVal strap_codattp As String, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""
		
		Try
			
			' Returns the undivided quantity, unlike RiempiTmpTable2.
			strSQL = "SELECT TOP 1 apd_quant " & _
					"FROM attprevcd " & _
					"WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
					" AND apd_codattp = " & strap_codattp & _
					" AND apd_tiporiga = 'O'"
			
			' If the activity has no 'O' row, the table is empty and the method still returns
			' True.
			ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ATTPREVCD")
			
			Return True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
End Class
