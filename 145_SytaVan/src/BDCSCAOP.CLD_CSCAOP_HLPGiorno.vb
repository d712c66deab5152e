' Builds a per-instance grid in TTHLEA that shows one day's planned activities for up to 30
' technicians, with one row per half-hour slot and one text/colour column pair per technician.
' HlpgRiempiTmpTable clears the instance's rows and loads technicians through GetOrganig2. It then
' inserts 34 blank rows, and for each technician calls RiempiTmpTableHlea and reads the ATTPREVC
' table from the same dataset. Each activity goes to a row chosen by NumeroRiga and gets text from
' ComponiStringaAttivitaTecnico, and its colour is stretched over the slots its duration covers.
' HlpgApriFilesAzienda reads the finished grid back in row order.
Option Strict Off
Option Explicit On

Partial Public Class CLDCSCAOP
	Inherits CLD__BASE
	
	''' <summary>
	''' Convenience overload that forwards to the full version with bAncheNonConfermato set to True.
	''' </summary>
	Public Overridable Function HlpgRiempiTmpTable(ByVal strDitta As String, ByVal lIITthlea As Integer, ByVal strDataPianoGG As String, ByRef lCodOperaio As Integer(), ByRef strDescrOperaio As String(), ByRef nOperai As Integer) As Boolean
		Try
			Return HlpgRiempiTmpTable(strDitta, lIITthlea, strDataPianoGG, lCodOperaio, strDescrOperaio, nOperai, True)
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError))
		End Try
	End Function
	
	Public Overridable Function HlpgRiempiTmpTable(ByVal strDitta As String, ByVal lIITthlea As Integer, ByVal strDataPianoGG As String, ByRef lCodOperaio As Integer(), ByRef strDescrOperaio As String(), ByRef nOperai As Integer, ByVal bAncheNonConfermato As Boolean) As Boolean
		Dim strSQL As String = ""
		Dim dsOrganig As DataSet = Nothing
		Dim strAppoggio As String = ""
		Dim strAppoggio1 As String = ""
		Dim strAppoggio2 As String = ""
		Dim dsAttprevc As DataSet = Nothing
		Dim strNomeCampoTesto As String = ""
		Dim dsTthlea As DataSet = Nothing
		Dim strTextAttivita As String = ""
		Dim strNomeCampoColore As String = ""
		Dim lRiga As Integer
		Dim bNoDuration As Boolean
		Dim bPrimoTesto As Boolean
		Dim decDur As Decimal
		Dim decOraInizio As Decimal
		Dim lIndRighe As Integer
		Dim lIndAttprevc As Integer
		Dim lColore As Integer
		Dim lRigaSuccessiva As Integer
		Dim nIndOperai As Integer
		Dim j As Integer
		
		Try
			Dim retvalue As Object = Nothing
			' The arguments are packed so that a custom class can take over the whole method. When
			' it does, the ByRef results are copied back from list items 3 to 5 and its return
			' value is used as is.
			Dim AL As New ArrayList(New Object() {strDitta, lIITthlea, strDataPianoGG, lCodOperaio, strDescrOperaio, nOperai, bAncheNonConfermato})
			If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod(), AL, retvalue) Then
				lCodOperaio = CType(AL.Item(3), Integer())
				strDescrOperaio = CType(AL.Item(4), String())
				nOperai = CInt(AL.Item(5))
				Return retvalue
			End If
			
			' Reads the setting that chooses the description format passed to
			' ComponiStringaAttivitaTecnico. When the setting is absent it defaults to "0", which
			' gives the standard format.
			bNoDuration = CBool(GetSettingBus("BSCSCAOP", "OPZIONI", ".", "DescrizioneAlternativaAttivitTecnico", "0", ".", "0"))
			
			' Clears every row with this instid before the grid is rebuilt. This filter uses
			' instid only, while later statements also filter on codditt.
			strSQL = "DELETE FROM TTHLEA WHERE instid = " & lIITthlea
			Execute(strSQL)
			
			If Not GetOrganig2(strDitta, dsOrganig) Then
				Return False
			End If
			
			' nOperai ends as the number of technicians loaded, capped at 30. It bounds the fill
			' loop below.
			nOperai = 0
			' TTHLEA has 30 technician columns (tt_testo01 to tt_testo30), so only the first 30
			' technicians are taken.
			For nIndOperai = 0 To Math.Min(dsOrganig.Tables("ORGANIG").Rows.Count, 30) - 1
				With dsOrganig.Tables("ORGANIG").Rows(nIndOperai)
					' lCodOperaio and strDescrOperaio are written by index, so the caller must
					' size them for 30 technicians.
					lCodOperaio(nIndOperai) = CLN__STD.NTSCInt(.Item("og_progr"))
					strDescrOperaio(nIndOperai) = CLN__STD.NTSCStr(.Item("og_descont")) & " " & CLN__STD.NTSCStr(.Item("og_descont2"))
					nOperai = nOperai + 1
				End With
			Next nIndOperai
			
			' Start time of the first half-hour row. It is advanced only after it has been written
			' to row 2.
			decOraInizio = 8
			
			strAppoggio = "codditt, instid, tt_riga, tt_ora, tt_testo01, tt_ncol01, tt_testo02, tt_ncol02, tt_testo03, tt_ncol03, tt_testo04, tt_ncol04, tt_testo05, tt_ncol05, tt_testo06, tt_ncol06, tt_testo07, tt_ncol07, tt_testo08, tt_ncol08, tt_testo09, tt_ncol09, tt_testo10, tt_ncol10, tt_testo11, tt_ncol11, tt_testo12, tt_ncol12, tt_testo13, tt_ncol13, tt_testo14, tt_ncol14, tt_testo15, tt_ncol15, tt_testo16, tt_ncol16, tt_testo17, tt_ncol17, tt_testo18, tt_ncol18, tt_testo19, tt_ncol19, tt_testo20, tt_ncol20, tt_testo21, tt_ncol21, tt_testo22, tt_ncol22, tt_testo23, tt_ncol23, tt_testo24, tt_ncol24, tt_testo25, tt_ncol25, tt_testo26, tt_ncol26, tt_testo27, tt_ncol27, tt_testo28, tt_ncol28, tt_testo29, tt_ncol29, tt_testo30, tt_ncol30"
			
			' Row layout: row 1 gets tt_ora 0 and catches activities before 8:00. Rows 2 to 33 get
			' 8 for row 2, 8.5 for row 3, and so on up to 23.5 for row 33, each passed through
			' ConvOra100Ora60. The 34th insert is stored with tt_riga 999 and tt_ora 999 and
			' catches late activities.
			For lIndRighe = 1 To 34
				strSQL = "INSERT INTO TTHLEA (" & strAppoggio & ") VALUES (" & CLN__STD.CStrSQL(strDitta) & ", " & lIITthlea & ", " & CLN__STD.NTSCStr(IIf(lIndRighe < 34, lIndRighe, 999)) & ", " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(IIf(lIndRighe = 1, 0, IIf(lIndRighe = 34, 999, CLN__STD.ConvOra100Ora60(decOraInizio))))) & ","
				
				' Every technician cell starts with NULL text and colour -1. The later CASE
				' updates treat -1 as "no colour yet" and NULL as "no text yet".
				For j = 1 To 30
					strSQL = strSQL & " NULL, -1" & CLN__STD.NTSCStr(IIf(j < 30, ",", ")"))
				Next j
				
				Execute(strSQL)
				
				' Skipping the increment for row 1 keeps 8:00 for row 2, because row 1 holds the
				' fixed value 0 and never uses the counter.
				If lIndRighe > 1 Then
					decOraInizio = CLN__STD.NTSCDec((CDbl(decOraInizio) + 0.5))
				End If
			Next lIndRighe
			
			' Technician at index n writes to column pair n+1, zero-padded to two digits. For
			' example, index 0 gives tt_testo01 and index 9 gives "010", trimmed to "10".
			For nIndOperai = 0 To nOperai - 1
				decDur = CLN__STD.NTSCDec(0.5)
				
				' The bAncheNonConfermato flag is passed on to this call. The ATTPREVC table in
				' dsOrganig, read just below, is what it leaves for the current technician.
				Call RiempiTmpTableHlea(strDitta, lCodOperaio(nIndOperai), strDataPianoGG, dsOrganig, bAncheNonConfermato)
				
				For lIndAttprevc = 0 To dsOrganig.Tables("ATTPREVC").Rows.Count - 1
					With dsOrganig.Tables("ATTPREVC").Rows(lIndAttprevc)
						' Maps the planned start time to a grid row: 1 for before 8:00, 2 to 33
						' for half-hour slots, or 999 for late starts.
						Call NumeroRiga(CLN__STD.NTSCStr(.Item("ap_oraprev")), lRiga)
						strNomeCampoTesto = "tt_testo" & Right("0" & CLN__STD.NTSCStr(nIndOperai + 1), 2)
						strNomeCampoColore = "tt_ncol" & Right("0" & CLN__STD.NTSCStr(nIndOperai + 1), 2)
						bPrimoTesto = True
						decDur = CLN__STD.NTSCDec(0.5)
						
						' Checks whether the target cell already holds text. If it does, the new
						' activity is appended on a new line with its own number instead of
						' starting the cell.
						strSQL = "SELECT " & strNomeCampoTesto & " As Testo" & " FROM TTHLEA" & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND instid = " & lIITthlea & " AND tt_riga = " & lRiga
						dsTthlea = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TTHLEA")
						
						If dsTthlea.Tables("TTHLEA").Rows.Count > 0 Then
							If CLN__STD.NTSCStr(dsTthlea.Tables("TTHLEA").Rows(0)("testo")) <> "" Then
								bPrimoTesto = False
							End If
						End If
						
						strTextAttivita = ComponiStringaAttivitaTecnico(strDitta, dsOrganig.Tables("ATTPREVC").Rows(lIndAttprevc), bNoDuration)
						
						' A real duration is used only when the start is 8 or later. Earlier
						' activities keep 0.5, one slot. CS activities take apd_quant from the
						' first ATTPREVCD row returned by RiempiTmpTable2, and other activities
						' take xx_durata.
						If CLN__STD.NTSCDec(.Item("ap_oraprev")) >= 8 Then
							If CLN__STD.NTSCStr(.Item("xx_tipo")) = "CS" Then
								Call RiempiTmpTable2(strDitta, CLN__STD.NTSCStr(.Item("ap_codattp")), dsAttprevc)
								
								If dsAttprevc.Tables("ATTPREVCD").Rows.Count > 0 Then
									decDur = CLN__STD.NTSCDec(dsAttprevc.Tables("ATTPREVCD").Rows(0)("apd_quant"))
								End If
							Else
								decDur = CLN__STD.NTSCDec(.Item("xx_durata"))
							End If
						End If
						
						' An empty cell starts with "1) ". Otherwise the existing text is cast and
						' extended with a line break plus the activity's position in ATTPREVC, so
						' the third activity landing in an occupied cell gets "3) ". The colour is
						' set only while the cell is still -1, so the first activity placed in a
						' slot keeps its colour.
						strSQL = "UPDATE TTHLEA SET " & strNomeCampoTesto & " = (CASE WHEN " & strNomeCampoTesto & " IS NULL" & " THEN '1) ' ELSE CAST(" & strNomeCampoTesto & " AS VARCHAR(1000)) END" & " + " & CLN__STD.NTSCStr(IIf(Not bPrimoTesto, "CHAR(10) + CHAR(13) + '" & CLN__STD.NTSCStr(lIndAttprevc + 1) & ") ' ", "")) & " + " & CLN__STD.CStrSQL(strTextAttivita) & "), " & strNomeCampoColore & " = CASE WHEN " & strNomeCampoColore & " = -1 THEN " & CLN__STD.NTSCStr(IIf(CLN__STD.NTSCInt(.Item("tb_color")) = -1, -1, CLN__STD.NTSCStr(.Item("tb_color")))) & " ELSE " & strNomeCampoColore & " END" & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND instid = " & lIITthlea & " AND tt_riga = " & lRiga
						
						Execute(strSQL)
						
						' Re-reads the colour actually stored, which may come from an earlier
						' activity in the same slot. This stored colour, not tb_color, is the one
						' spread over the following rows.
						strSQL = "SELECT " & strNomeCampoColore & " As Colore" & " FROM TTHLEA" & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND instid = " & lIITthlea & " AND tt_riga = " & lRiga
						dsTthlea = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TTHLEA")
						
						lColore = CLN__STD.NTSCInt(dsTthlea.Tables("TTHLEA").Rows(0)("Colore"))
						
						' Colours the extra slots covered by the duration: decDur/0.5 - 1 rows.
						' For example, 2 hours gives 4 slots, so 3 more rows after lRiga. The loop
						' stops past row 33, so an activity in row 999 starts at row 1000 and
						' exits at once. lIndRighe is reused here as a plain counter.
						If CDbl(decDur) > 0.5 And lColore <> -1 Then
							lRigaSuccessiva = lRiga + 1
							
							For lIndRighe = 1 To CLN__STD.NTSCInt(decDur / CLN__STD.NTSCDec(0.5) - 1)
								If lRigaSuccessiva > 33 Then
									Exit For
								End If
								
								strSQL = "UPDATE TTHLEA"
								' The extra "= -1" condition leaves slots that already carry
								' another activity's colour untouched.
								strSQL = strSQL & " SET " & strNomeCampoColore & " = CASE WHEN " & strNomeCampoColore & " = -1 THEN " & lColore & " ELSE " & strNomeCampoColore & " END" & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND instid = " & lIITthlea & " AND tt_riga = " & lRigaSuccessiva & " AND " & strNomeCampoColore & " = -1"
								Execute(strSQL)
								
								lRigaSuccessiva = lRigaSuccessiva + 1
							Next lIndRighe
						End If
					End With
				Next lIndAttprevc
			Next nIndOperai
			
			Return True
		Catch Err As Exception
			' Errors are wrapped in NTSException together with the last SQL text built, so the
			' failing statement appears in the report.
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Builds the one-line text shown in a grid cell from an ATTPREVC row. The alternative format
	''' starts with le_descr1, then ap_luogo or else le_citta, the article with its looked-up
	''' description, and the call's op_oggetto. The standard format chains ap_oggetto, le_descr1,
	''' city, tb_destaco and the deadline. Both formats end with the ap_codattp code in brackets for
	''' CS rows.
	''' </summary>
	Public Overridable Function ComponiStringaAttivitaTecnico(ByVal strDitta As String, ByVal dtrAttprevc As DataRow, ByVal bDescrizioneAlternativa As Boolean) As String
		Dim strDescrAtt As String = ""
		Dim strAppoggio As String
		Dim dtAppoggio As DataTable
		Dim dtArtico As DataTable = Nothing
		
		Try
			If bDescrizioneAlternativa Then
				' The " - " after le_descr1 is always added, so the text ends with a dash when
				' neither a place nor a city is present.
				strDescrAtt = CLN__STD.NTSCStr(dtrAttprevc("le_descr1")).Trim & " - "
				
				If CLN__STD.NTSCStr(dtrAttprevc("ap_luogo")).Trim <> "" Then
					strDescrAtt = strDescrAtt & CLN__STD.NTSCStr(dtrAttprevc("ap_luogo")).Trim
				ElseIf CLN__STD.NTSCStr(dtrAttprevc("le_citta")).Trim <> "" Then 
					strDescrAtt = strDescrAtt & CLN__STD.NTSCStr(dtrAttprevc("le_citta")).Trim
				End If
				
				If CLN__STD.NTSCStr(dtrAttprevc("ap_codart")).Trim <> "" Then
					strAppoggio = ""
					' ValCodiceDb returns the article's description in strAppoggio, and it is
					' shown in parentheses after the code.
					ValCodiceDb(CLN__STD.NTSCStr(dtrAttprevc("ap_codart")), strDitta, "ARTICO", "S", strAppoggio, dtArtico, "", "", "")
					strDescrAtt = strDescrAtt & " - " & CLN__STD.NTSCStr(dtrAttprevc("ap_codart")).Trim & " (" & strAppoggio & ")"
				End If
				
				If CLN__STD.NTSCInt(dtrAttprevc("ap_codchia")) <> 0 Then
					dtAppoggio = New DataTable
					' The call's object text is taken from the first row that ValCodiceDb puts
					' into dtAppoggio.
					ValCodiceDb(CLN__STD.NTSCStr(dtrAttprevc("ap_codchia")), strDitta, "NNCHIAM", "N", "", dtAppoggio, "", "", "")
					strDescrAtt = strDescrAtt & " - " & CLN__STD.NTSCStr(dtAppoggio.Rows(0)("op_oggetto"))
				End If
				
				If CLN__STD.NTSCStr(dtrAttprevc("xx_tipo")) = "CS" Then
					strDescrAtt = strDescrAtt & " [" & CLN__STD.NTSCStr(dtrAttprevc("ap_codattp")) & "]"
				End If
			Else
				strDescrAtt = Trim(CLN__STD.NTSCStr(dtrAttprevc("ap_oggetto"))) & " - " & Trim(CLN__STD.NTSCStr(dtrAttprevc("le_descr1")))
				
				If Trim(CLN__STD.NTSCStr(dtrAttprevc("le_citta"))) <> "" Then
					strDescrAtt = strDescrAtt & " - " & Trim(CLN__STD.NTSCStr(dtrAttprevc("le_citta")))
				End If
				
				If Trim(CLN__STD.NTSCStr(dtrAttprevc("tb_destaco"))) <> "" Then
					strDescrAtt = strDescrAtt & " - " & Trim(CLN__STD.NTSCStr(dtrAttprevc("tb_destaco")))
				End If
				
				If Trim(CLN__STD.NTSCStr(dtrAttprevc("op_datscad"))) <> "" Then
					' The deadline time op_orascad goes through ConvOra100Ora60 before it is
					' printed after "ore:".
					strDescrAtt = strDescrAtt & " - scad: " & CLN__STD.NTSCStr(dtrAttprevc("op_datscad")) & " ore: " & CLN__STD.ConvOra100Ora60(CLN__STD.NTSCDec(dtrAttprevc("op_orascad")))
				End If
				
				If CLN__STD.NTSCStr(dtrAttprevc("xx_tipo")) = "CS" Then
					strDescrAtt = strDescrAtt & " [" & CLN__STD.NTSCStr(dtrAttprevc("ap_codattp")) & "]"
				End If
			End If
			
			Return strDescrAtt
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Returns all grid rows for the company and instid, ordered by tt_riga so the 999 row comes
	''' last. It adds an empty xx_ora column to the result.
	''' </summary>
	Public Overridable Function HlpgApriFilesAzienda(ByVal strDitta As String, ByVal lIITthlea As Integer, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""
		
		Try
			
			strSQL = "SELECT codditt, instid, tt_riga, tt_ora, tt_testo01, tt_ncol01, tt_testo02, tt_ncol02, tt_testo03, tt_ncol03, tt_testo04, tt_ncol04, tt_testo05, tt_ncol05, tt_testo06, tt_ncol06, tt_testo07, tt_ncol07, tt_testo08, tt_ncol08, tt_testo09, tt_ncol09, tt_testo10, tt_ncol10, tt_testo11, tt_ncol11, tt_testo12, tt_ncol12, tt_testo13, tt_ncol13, tt_testo14, tt_ncol14, tt_testo15, tt_ncol15, tt_testo16, tt_ncol16, tt_testo17, tt_ncol17, tt_testo18, tt_ncol18, tt_testo19, tt_ncol19, tt_testo20, tt_ncol20, tt_testo21, tt_ncol21, tt_testo22, tt_ncol22, tt_testo23, tt_ncol23, tt_testo24, tt_ncol24, tt_testo25, tt_ncol25, tt_testo26, tt_ncol26, tt_testo27, tt_ncol27, tt_testo28, tt_ncol28, tt_testo29, tt_ncol29, tt_testo30, tt_ncol30, '' as xx_ora" & _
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
	''' Converts the start with ConvOra100Ora60 and then picks a half-hour bucket. Hour h gives row
	''' 2(h-8)+2 for minutes 00-29 and one more for 30-59, so 9.45 gives row 5 and 23.30 gives row
	''' 33. Values above 23.59 give 999, and anything before 8 falls to row 1. The method always
	''' returns True unless it throws.
	''' </summary>
	Public Overridable Function NumeroRiga(ByVal strap_oraprev As String, ByRef lRiga As Integer) As Boolean
		Dim strSQL As String = ""
		Dim decOraInizio As Decimal
		
		Try
			
			' The comparisons below use the converted value in hour.minute form, which is why the
			' ranges end at .29 and .59.
			decOraInizio = CLN__STD.ConvOra100Ora60(CLN__STD.NTSCDec(strap_oraprev))
			
			If decOraInizio >= CLN__STD.NTSCDec(8) AndAlso decOraInizio <= CLN__STD.NTSCDec(8.29) Then
				lRiga = 2
			ElseIf decOraInizio >= CLN__STD.NTSCDec(8.3) AndAlso decOraInizio <= CLN__STD.NTSCDec(8.59) Then 
				lRiga = 3
			ElseIf decOraInizio >= CLN__STD.NTSCDec(9) AndAlso decOraInizio <= CLN__STD.NTSCDec(9.29) Then 
				lRiga = 4
			ElseIf decOraInizio >= CLN__STD.NTSCDec(9.3) AndAlso decOraInizio <= CLN__STD.NTSCDec(9.59) Then 
				lRiga = 5
			ElseIf decOraInizio >= CLN__STD.NTSCDec(10) AndAlso decOraInizio <= CLN__STD.NTSCDec(10.29) Then 
				lRiga = 6
			ElseIf decOraInizio >= CLN__STD.NTSCDec(10.3) AndAlso decOraInizio <= CLN__STD.NTSCDec(10.59) Then 
				lRiga = 7
			ElseIf decOraInizio >= CLN__STD.NTSCDec(11) AndAlso decOraInizio <= CLN__STD.NTSCDec(11.29) Then 
				lRiga = 8
			ElseIf decOraInizio >= CLN__STD.NTSCDec(11.3) AndAlso decOraInizio <= CLN__STD.NTSCDec(11.59) Then 
				lRiga = 9
			ElseIf decOraInizio >= CLN__STD.NTSCDec(12) AndAlso decOraInizio <= CLN__STD.NTSCDec(12.29) Then 
				lRiga = 10
			ElseIf decOraInizio >= CLN__STD.NTSCDec(12.3) AndAlso decOraInizio <= CLN__STD.NTSCDec(12.59) Then 
				lRiga = 11
			ElseIf decOraInizio >= CLN__STD.NTSCDec(13) AndAlso decOraInizio <= CLN__STD.NTSCDec(13.29) Then 
				lRiga = 12
			ElseIf decOraInizio >= CLN__STD.NTSCDec(13.3) AndAlso decOraInizio <= CLN__STD.NTSCDec(13.59) Then 
				lRiga = 13
			ElseIf decOraInizio >= CLN__STD.NTSCDec(14) AndAlso decOraInizio <= CLN__STD.NTSCDec(14.29) Then 
				lRiga = 14
			ElseIf decOraInizio >= CLN__STD.NTSCDec(14.3) AndAlso decOraInizio <= CLN__STD.NTSCDec(14.59) Then 
				lRiga = 15
			ElseIf decOraInizio >= CLN__STD.NTSCDec(15) AndAlso decOraInizio <= CLN__STD.NTSCDec(15.29) Then 
				lRiga = 16
			ElseIf decOraInizio >= CLN__STD.NTSCDec(15.3) AndAlso decOraInizio <= CLN__STD.NTSCDec(15.59) Then 
				lRiga = 17
			ElseIf decOraInizio >= CLN__STD.NTSCDec(16) AndAlso decOraInizio <= CLN__STD.NTSCDec(16.29) Then 
				lRiga = 18
			ElseIf decOraInizio >= CLN__STD.NTSCDec(16.3) AndAlso decOraInizio <= CLN__STD.NTSCDec(16.59) Then 
				lRiga = 19
			ElseIf decOraInizio >= CLN__STD.NTSCDec(17) AndAlso decOraInizio <= CLN__STD.NTSCDec(17.29) Then 
				lRiga = 20
			ElseIf decOraInizio >= CLN__STD.NTSCDec(17.3) AndAlso decOraInizio <= CLN__STD.NTSCDec(17.59) Then 
				lRiga = 21
			ElseIf decOraInizio >= CLN__STD.NTSCDec(18) AndAlso decOraInizio <= CLN__STD.NTSCDec(18.29) Then 
				lRiga = 22
			ElseIf decOraInizio >= CLN__STD.NTSCDec(18.3) AndAlso decOraInizio <= CLN__STD.NTSCDec(18.59) Then 
				lRiga = 23
			ElseIf decOraInizio >= CLN__STD.NTSCDec(19) AndAlso decOraInizio <= CLN__STD.NTSCDec(19.29) Then 
				lRiga = 24
			ElseIf decOraInizio >= CLN__STD.NTSCDec(19.3) AndAlso decOraInizio <= CLN__STD.NTSCDec(19.59) Then 
				lRiga = 25
			ElseIf decOraInizio >= CLN__STD.NTSCDec(20) AndAlso decOraInizio <= CLN__STD.NTSCDec(20.29) Then 
				lRiga = 26
			ElseIf decOraInizio >= CLN__STD.NTSCDec(20.3) AndAlso decOraInizio <= CLN__STD.NTSCDec(20.59) Then 
				lRiga = 27
			ElseIf decOraInizio >= CLN__STD.NTSCDec(21) AndAlso decOraInizio <= CLN__STD.NTSCDec(21.29) Then 
				lRiga = 28
			ElseIf decOraInizio >= CLN__STD.NTSCDec(21.3) AndAlso decOraInizio <= CLN__STD.NTSCDec(21.59) Then 
				lRiga = 29
			ElseIf decOraInizio >= CLN__STD.NTSCDec(22) AndAlso decOraInizio <= CLN__STD.NTSCDec(22.29) Then 
				lRiga = 30
			ElseIf decOraInizio >= CLN__STD.NTSCDec(22.3) AndAlso decOraInizio <= CLN__STD.NTSCDec(22.59) Then 
				lRiga = 31
			ElseIf decOraInizio >= CLN__STD.NTSCDec(23) AndAlso decOraInizio <= CLN__STD.NTSCDec(23.29) Then 
				lRiga = 32
			ElseIf decOraInizio >= CLN__STD.NTSCDec(23.3) AndAlso decOraInizio <= CLN__STD.NTSCDec(23.59) Then 
				lRiga = 33
			ElseIf decOraInizio > CLN__STD.NTSCDec(23.3) Then 
				lRiga = 999
			Else
				lRiga = 1
			End If
			
			Return True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Loads technicians for the company whose operator category in tabcope has tb_flcs = 'S'. The
	''' query has no ORDER BY, so the order of the grid columns follows the order in which the
	''' database returns rows.
	''' </summary>
	Public Overridable Function GetOrganig2(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""
		
		Try
			
			strSQL = "SELECT og_progr, og_descont, og_descont2 " & _
					" FROM organig INNER JOIN tabcope ON tabcope.codditt = organig.codditt AND tabcope.tb_codcope = organig.og_codcope" & _
					" WHERE tb_flcs = 'S' AND organig.codditt = " & CLN__STD.CStrSQL(strDitta)
			
			ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ORGANIG")
			
			Return True
		Catch Err As Exception
			Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
End Class
