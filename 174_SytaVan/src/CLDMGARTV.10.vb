' Generates variant articles from a root article and three levels of selected variant codes, and
' can give each new article an EAN-13 barcode. Var3EspSel runs inside one transaction on a single
' company-database connection. It makes sure the root article row exists, queries every
' combination of the selected level 1, 2 and 3 variants, and inserts each missing combination as a
' new article. It passes that same connection to GeneraBarcode and AggiornaArticoliDaArticoloRoot.
' GeneraBarcode asks GeneraEAN13 for a code, and GeneraEAN13 builds twelve digits from the "BC"
' counter or the prefix, then appends CheckDigit's result. Errors are rethrown wrapped in
' NTSException together with the last SQL text.
Option Strict Off
Option Explicit On

Imports System.Reflection
Imports DBCom = System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Partial Public Class CLDMGARTV
	Inherits CLD__BASE
	
	''' <summary>
	''' Rows marked "S" in xx_seleziona1..3 of dttVar1..3 choose the variant codes, and dtrTmp
	''' supplies the copied article fields. ds must hold an ARTICO table with the root row at index
	''' 0. The function returns True after commit. strMsg then lists the generated codes whose
	''' barcode could not be made, each after " --&gt; " on its own line, so True does not mean
	''' every barcode exists.
	''' </summary>
	Public Overridable Function Var3EspSel(ByVal strDitta As String, ByVal strPrefixEAN13 As String, ByVal bIndicod As Boolean, ByVal strArtvCodroot As String, ByVal bCreaBarcodeE13 As Boolean, ByVal dtrTmp As DataRow, ByVal dtrVarTmp As DataRow, ByVal dttVar1 As DataTable, ByVal dttVar2 As DataTable, ByVal dttVar3 As DataTable, ByVal ds As DataSet, ByRef strMsg As String) As Boolean
		Dim i As Integer = 0
		Dim lngRows As Integer = 0
		Dim dbConn As DBCom.DbConnection = Nothing
		Dim dsMtr As DataSet = Nothing
        Dim dsArticoTmp As DataSet = Nothing
		Dim strSQL As String = ""
		
		Try
            'Custom Function Management
            Dim oVars As New ArrayList(New Object() {strDitta, strPrefixEAN13, bIndicod, strArtvCodroot, bCreaBarcodeE13, dtrTmp, _
                        dtrVarTmp, dttVar1, dttVar2, dttVar3, ds, strMsg})
            Dim strRitVB6 As Object = Nothing
            ' When a custom function handles the call, its result is returned and nothing below
            ' runs; element 11 of oVars is strMsg, so reading it back gives the custom message.
            If CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod, oVars, strRitVB6) Then
                strMsg = NTSCStr(oVars(11))
                Return CBool(strRitVB6)
            End If

			strMsg = ""
			
			' All reads and writes below share this connection and its transaction, so the root,
			' the variants and their barcodes are committed or rolled back together.
			dbConn = ApriDB(DBTIPO.DBAZI)
			ApriTrans(dbConn)
			
			'controllo esistenza articolo root
			
			strSQL = "SELECT artico.ar_codart" & " FROM artico" & " WHERE codditt = " & CStrSQL(strDitta) & " AND ar_codart = " & CStrSQL(strArtvCodroot)
			
			dsArticoTmp = OpenRecordset(strSQL, DBTIPO.DBAZI, "ARTICO", Nothing, dbConn)
			
			' The root row is copied, with all its ar_ fields, from ds.Tables("ARTICO").Rows(0),
			' and only when no article with that code exists for the company.
			If dsArticoTmp.Tables("ARTICO").Rows.Count() = 0 Then
				strSQL = "INSERT INTO artico " & GetQueryInsertField(ds.Tables("ARTICO"), "ar_", "") & " VALUES " & GetQueryInsertValue(ds.Tables("ARTICO"), ds.Tables("ARTICO").Rows(0), "ar_", "")
				Me.Execute(strSQL, DBTIPO.DBAZI, dbConn)
			End If
			
			' Cross-joins the three variant levels of the root to give one row per combination;
			' for example, 2 selected level-1 codes, 3 level-2 codes and 1 level-3 code give 6
			' rows.
			strSQL = "SELECT artvar.arv_codvar as codvar1, artvar.arv_descr as descr1, " & "artvar2.arv_codvar as codvar2, artvar2.arv_descr as descr2, " & "artvar3.arv_codvar as codvar3, artvar3.arv_descr as descr3 " & "FROM artvar, artvar as artvar2, artvar as artvar3 " & "WHERE artvar.codditt = " & CStrSQL(strDitta) & " AND artvar2.codditt = " & CStrSQL(strDitta) & " AND artvar3.codditt = " & CStrSQL(strDitta) & " AND artvar.arv_livello = 1 AND artvar2.arv_livello = 2 AND artvar3.arv_livello = 3 " & "AND artvar.arv_codroot = " & CStrSQL(strArtvCodroot) & " AND artvar2.arv_codroot = " & CStrSQL(strArtvCodroot) & " AND artvar3.arv_codroot = " & CStrSQL(strArtvCodroot)
			strSQL = strSQL & " AND artvar.arv_codvar IN ( "
			
			' Each selected code is appended followed by a comma; the Mid below cuts the last
			' character to drop that trailing comma before the list is closed.
			For i = 0 To dttVar1.Rows.Count - 1
				If NTSCStr(dttVar1.Rows(i).Item("xx_seleziona1")) = "S" Then
					strSQL = strSQL & CStrSQL(dttVar1.Rows(i).Item("xx_codvar1")) & ","
				End If
			Next 
			
			strSQL = Mid(strSQL, 1, Len(strSQL) - 1) & ")"
			
			strSQL = strSQL & " AND artvar2.arv_codvar IN ( "
			
			For i = 0 To dttVar2.Rows.Count - 1
				If NTSCStr(dttVar2.Rows(i).Item("xx_seleziona2")) = "S" Then
					strSQL = strSQL & CStrSQL(dttVar2.Rows(i).Item("xx_codvar2")) & ","
				End If
			Next 
			
			strSQL = Mid(strSQL, 1, Len(strSQL) - 1) & ")"
			
			strSQL = strSQL & " AND artvar3.arv_codvar IN ( "
			
			For i = 0 To dttVar3.Rows.Count - 1
				If NTSCStr(dttVar3.Rows(i).Item("xx_seleziona3")) = "S" Then
					strSQL = strSQL & CStrSQL(dttVar3.Rows(i).Item("xx_codvar3")) & ","
				End If
			Next 
			
			strSQL = Mid(strSQL, 1, Len(strSQL) - 1) & ")"
			
			dsMtr = OpenRecordset(strSQL, DBTIPO.DBAZI, "ARTVAR", Nothing, dbConn)
			
			For i = 0 To dsMtr.Tables("ARTVAR").Rows.Count - 1
				Dim dtrMtr As DataRow = dsMtr.Tables("ARTVAR").Rows(i)
				
				' The new article code is the trimmed root followed by the three trimmed variant
				' codes, e.g. "MAGL", "RO", "M", "01" give "MAGLROM01". A code that already exists
				' is left untouched and gets no barcode or root update.
				strSQL = "SELECT artico.ar_codart" & " FROM artico" & " WHERE codditt = " & CStrSQL(strDitta) & " AND ar_codart = " & CStrSQL(Trim(strArtvCodroot) & Trim(NTSCStr(dtrMtr.Item("codvar1"))) & Trim(NTSCStr(dtrMtr.Item("codvar2"))) & Trim(NTSCStr(dtrMtr.Item("codvar3"))))
				
				dsArticoTmp = OpenRecordset(strSQL, DBTIPO.DBAZI, "ARTICO", Nothing, dbConn)
				
				If dsArticoTmp.Tables("ARTICO").Rows.Count() = 0 Then
					' The description is the root description and the three variant descriptions
					' joined by spaces; its first 40 characters, trimmed, go to ar_descr.
					strSQL = "INSERT INTO artico (codditt, ar_codvar1, ar_codvar2, ar_codvar3, " & "ar_descr, ar_desint, ar_scomin, ar_scomax, ar_minord, ar_inesaur, " & "ar_note, ar_codart, ar_formula, ar_codroot) " & "VALUES ( " & CStrSQL(strDitta) & ", " & CStrSQL(dtrMtr.Item("codvar1")) & ", " & CStrSQL(dtrMtr.Item("codvar2")) & ", " & CStrSQL(dtrMtr.Item("codvar3")) & ", " & CStrSQL(Trim(Left(NTSCStr(dtrTmp.Item("ar_descr")) & " " & NTSCStr(dtrMtr.Item("descr1")) & " " & NTSCStr(dtrMtr.Item("descr2")) & " " & NTSCStr(dtrMtr.Item("descr3")), 40))) & ","
					' Characters 41 to 80 go to ar_desint, or NULL when the joined text is 40
					' characters or shorter; anything past 80 is dropped.
					If Mid(NTSCStr(dtrTmp.Item("ar_descr")) & " " & NTSCStr(dtrMtr.Item("descr1")) & " " & NTSCStr(dtrMtr.Item("descr2")) & " " & NTSCStr(dtrMtr.Item("descr3")), 41, 40) = "" Then
						strSQL = strSQL & "NULL"
					Else
						strSQL = strSQL & CStrSQL(Trim(Mid(NTSCStr(dtrTmp.Item("ar_descr")) & " " & NTSCStr(dtrMtr.Item("descr1")) & " " & NTSCStr(dtrMtr.Item("descr2")) & " " & NTSCStr(dtrMtr.Item("descr3")), 41, 40)))
					End If
					
					' Discounts, minimum order, ar_inesaur, notes and formula are copied from
					' dtrTmp, and ar_codroot stores the trimmed root.
					strSQL = strSQL & "," & CDblSQL(NTSCDec(dtrTmp.Item("ar_scomin"))) & ", " & CDblSQL(NTSCDec(dtrTmp.Item("ar_scomax"))) & ", " & CDblSQL(NTSCDec(dtrTmp.Item("ar_minord"))) & ", " & CStrSQL(NTSCStr(dtrTmp.Item("ar_inesaur"))) & ", " & CStrSQL(NTSCStr(dtrTmp.Item("ar_note"))) & ", " & CStrSQL(Trim(strArtvCodroot) & Trim(NTSCStr(dtrMtr.Item("codvar1"))) & Trim(NTSCStr(dtrMtr.Item("codvar2"))) & Trim(NTSCStr(dtrMtr.Item("codvar3")))) & "," & CStrSQL(dtrTmp.Item("ar_formula")) & "," & CStrSQL(Trim(strArtvCodroot)) & ")"
					
					lngRows = Execute(strSQL, DBTIPO.DBAZI, dbConn)
					
					' A barcode is tried only when the insert reported affected rows; a failure
					' does not stop the loop but adds the article code to strMsg.
					If bCreaBarcodeE13 And lngRows > 0 Then
						If Not GeneraBarcode(strDitta, Trim(strArtvCodroot) & Trim(NTSCStr(dtrMtr.Item("codvar1"))) & Trim(NTSCStr(dtrMtr.Item("codvar2"))) & Trim(NTSCStr(dtrMtr.Item("codvar3"))), NTSCStr(dtrTmp.Item("ar_unmis")), strPrefixEAN13, bIndicod, dbConn) Then
							strMsg = strMsg & " --> " & Trim(strArtvCodroot) & Trim(NTSCStr(dtrMtr.Item("codvar1"))) & Trim(NTSCStr(dtrMtr.Item("codvar2"))) & Trim(NTSCStr(dtrMtr.Item("codvar3"))) & vbCrLf
						End If
					End If
					
					' Runs for every newly inserted article, with ds and the same connection,
					' whether or not the barcode step ran.
					Call AggiornaArticoliDaArticoloRoot(Trim(strArtvCodroot) & Trim(NTSCStr(dtrMtr.Item("codvar1"))) & Trim(NTSCStr(dtrMtr.Item("codvar2"))) & Trim(NTSCStr(dtrMtr.Item("codvar3"))), ds, dbConn)
				End If
			Next 
			' Commit happens only after all combinations have been processed.
			ChiudiTrans()
			dbConn.Close()
			
			Return True
		Catch ex As Exception
			'ROLLBACK TRANSACTION
			If IsInTrans Then
				AnnullaTrans()
			End If
			'''trovato in alcuni casi nel vb6 causava impossibilità di leggere dalle tabelle!
			If dbConn IsNot Nothing AndAlso dbConn.State = ConnectionState.Open Then
				dbConn.Close()
			End If
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Uses the caller's connection and leaves the commit to it. Returns True also when the article
	''' already has a barcode row, in which case nothing is inserted.
	''' </summary>
	Public Overridable Function GeneraBarcode(ByVal strDitta As String, ByVal strCodart As String, ByVal strUnmis As String, ByVal strPrefixEAN13 As String, ByVal bIndicod As Boolean, ByVal dbConn As DBCom.DbConnection) As Boolean
		Dim strSQL As String = ""
        Dim dsBarcodeTmp As DataSet = Nothing
		Dim dsBarcode As DataSet = Nothing
		
		Dim lngBCCode As Integer
		Dim strBCCode As String = ""
		Dim strOra As String
		
		Try
            ' The counter is kept to five digits, the width used by Format "00000" in GeneraEAN13;
            ' past 99999 no barcode is made and False is returned.
            If LegNuma(strDitta, "BC", " ", 0, True, dbConn) <= 99999 Then
                strSQL = "SELECT bc_codart FROM barcode" & " WHERE codditt = " & CStrSQL(strDitta) & " AND bc_codart = " & CStrSQL(strCodart) & _
                        " ORDER BY codditt, bc_code"
                dsBarcodeTmp = OpenRecordset(strSQL, DBTIPO.DBAZI, "BARCODE", Nothing, dbConn)
                
                If dsBarcodeTmp.Tables("BARCODE").Rows.Count = 0 Then
                    ' The time is packed as hhmmss into one integer, e.g. 14:05:09 becomes
                    ' 14*10000 + 5*100 + 9 = 140509. That value is stored as both the insert and
                    ' the update time.
                    strOra = Format(Now.ToShortTimeString(), "hh:mm:ss")
                    lngBCCode = NTSCInt(Mid(strOra, 1, 2)) * 10000
                    lngBCCode = lngBCCode + NTSCInt(Mid(strOra, 4, 2)) * 100
                    lngBCCode = lngBCCode + NTSCInt(Mid(strOra, 7, 2))
                    
                    strBCCode = GeneraEAN13(strDitta, strPrefixEAN13, bIndicod, dbConn)
                    
                    ' False also when no EAN-13 could be built.
                    If strBCCode = "" Then
                        Return False
                    End If
                    
                    ' Inserts quantity 1 and type 'E', with today's date as both insert and update
                    ' date.
                    strSQL = "INSERT INTO barcode (codditt, bc_codart, bc_datins, bc_code, bc_unmis, bc_quant, bc_orins, bc_datagg, bc_oragg, bc_tipo) " & "VALUES (" & CStrSQL(strDitta) & ", " & CStrSQL(strCodart) & ", " & CDataSQL(Now.ToShortDateString()) & ", " & CStrSQL(strBCCode) & ", " & CStrSQL(strUnmis) & ", " & "1, " & lngBCCode & ", " & CDataSQL(Now.ToShortDateString()) & ", " & lngBCCode & ", 'E'" & ")"
                    
                    Execute(strSQL, DBTIPO.DBAZI, dbConn)
                End If
            Else
                Return False
            End If
            Return True
		Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
	End Function
	
    ''' <summary>
    ''' Returns the 13-digit code, or "" when the counter cannot be fitted after the prefix. The
    ''' counter value read here is passed to AggNuma only when a check digit was produced.
    ''' </summary>
    Public Overridable Function GeneraEAN13(ByVal strDitta As String, ByVal strPrefixEAN13 As String, ByVal bIndicod As Boolean, ByVal dbConn As DBCom.DbConnection) As String
        Dim lngPrProgr As Integer
        Dim i As Integer
        Dim strGenEAN13 As String
        Dim strCheckDigit As String
        Dim iCif As String
        Dim strSQL As String = ""

        Dim strMsg As String = ""
        Try
            GeneraEAN13 = ""
            lngPrProgr = LegNuma(strDitta, "BC", " ", 0, True, dbConn)
            i = lngPrProgr
            iCif = strPrefixEAN13
            If Not bIndicod Then
                ' Without a prefix the body is "2", the counter on five digits and six zeros, e.g.
                ' counter 42 gives "200042000000".
                strGenEAN13 = "2" & Format(lngPrProgr, "00000") & "000000"
            Else
                If Len(iCif) < 12 Then
                    ' Zeros are added after the prefix until prefix plus counter is twelve digits
                    ' long, e.g. "8012345" and 42 give "801234500042".
                    If Len(iCif & i) < 12 Then
                        Do
                            iCif = iCif & "0"
                        Loop While Len(iCif & i) <> 12
                        strGenEAN13 = iCif & i
                    ElseIf Len(iCif & i) > 12 Then
                        If Len(CStr(i)) > 1 Then
                            Do
                                ' Leading digits of the counter are dropped until it fits, e.g.
                                ' prefix "80123456789" with 345 goes 45, then 5, giving
                                ' "801234567895". The integer conversion removes leading zeros, so
                                ' 1005 becomes 5. A remainder of 0 (from 1000) returns "".
                                i = NTSCInt(Right(CStr(i), Len(CStr(i)) - 1))
                                If i = 0 Then GeneraEAN13 = "" : Exit Function
                            Loop While Len(iCif & i) <> 12
                            strGenEAN13 = iCif & i
                        Else
                            strGenEAN13 = Left(iCif, 12)
                        End If
                    Else
                        strGenEAN13 = iCif & i
                    End If
                Else
                    ' A prefix of twelve or more digits is used alone, cut to twelve, and the
                    ' counter does not appear in the code.
                    If Len(iCif) > 12 Then
                        strGenEAN13 = Left(iCif, 12)
                    Else
                        strGenEAN13 = iCif
                    End If
                End If
            End If
            ' A trailing "0" is appended because CheckDigit ignores the last character of its
            ' input, so all twelve body digits are weighed.
            strCheckDigit = CheckDigit(strGenEAN13 & "0")
            If Not strCheckDigit = "" Then
                strGenEAN13 = strGenEAN13 & strCheckDigit
                GeneraEAN13 = strGenEAN13

                Call AggNuma(strDitta, "BC", " ", 0, lngPrProgr, True, True, strMsg, dbConn)

            End If
            Exit Function
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function
	
	''' <summary>
	''' Weighs every character except the last: digits in even positions count three times, odd
	''' positions once. E.g. "4006381333930" gives odd 4+0+3+1+3+9=20 and even (0+6+8+3+3+3)*3=69, a
	''' total of 89, so the check digit is 10-9=1.
	''' </summary>
	Public Overridable Function CheckDigit(ByVal strCodice As String) As String
		Dim i As Integer
		Dim iChar As Integer
		Dim intPex As Integer
		Dim intDisp As Integer
		Dim intPFT As Integer
		Dim strSQL As String = ""
		
		Try
			CheckDigit = ""
			intPex = 0
			intDisp = 0
			
			For i = 1 To Len(strCodice) - 1
				iChar = NTSCInt(Mid(strCodice, i, 1))
				If i Mod 2 = 0 Then
					intPex = intPex + iChar
				Else
					intDisp = intDisp + iChar
				End If
			Next 
			
			intPex = intPex * 3
			intPFT = intPex + intDisp
			' When the total ends in 0, 10-0 gives "10" and Right(...,1) keeps "0".
			CheckDigit = Right(NTSCStr(10 - NTSCInt(Right(NTSCStr(intPFT), 1))), 1)
			Exit Function
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function
End Class
