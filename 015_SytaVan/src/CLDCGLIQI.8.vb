' Builds and runs the SQL for a periodic VAT data layer over the tablipe, TABPRIV,
' tabusat/movusat, TRAPIVA and TTINCSOSP tables, using OpenRecordset for reads and Execute for
' writes. Most methods first store their statement in strErr, so that on failure the Catch hands
' the exact SQL text to GestError and rethrows the outcome wrapped in an NTSException. Readers
' hand rows back through a ByRef DataTable and return True only when at least one row came back.
' Both TRAPIVA inserts go through InsertIntoTRAPIVAStd, and the two differ only in the register
' filter they ask for.
Imports System.Data
#If CLR_NET = "1" Then
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
#End If

Partial Public Class CLDCGLIQI
	Inherits CLD__BASE
	
	''' <summary>
	''' Reads a single tablipe period: with i above zero it reads month i of edAnno, otherwise month
	''' 12 of the year before, so i = 0 with edAnno = N reads month 12 of year N - 1.
	''' </summary>
	Public Overridable Function GetDATIFromTablipeQ12(ByVal strDitta As String, ByVal i As Integer, ByVal nEscomp As Integer, ByVal strMentriForm As String, ByVal bIvadiGruppo As Boolean, ByVal edAnno As Integer, ByRef dttTmp As DataTable) As Boolean
		Dim strErr As String = ""
	    Try
			' A False bIvadiGruppo filters on activity code 0, while True filters on -1, the same
			' -1 value the capogruppo queries below use.
			strErr = "SELECT * FROM tablipe WHERE tb_lipemese = " & _
				IIf(i > 0 , i, 12).ToString & _
				" AND tb_lpmentri = " & CStrSQL(strMentriForm) & _
				" AND tb_lipecodatti = " & _
				IIf(bIvadiGruppo=False, "0", "-1").ToString() & _
				" AND tb_lipeanno = " & _
				NTSCInt(IIf(i > 0, edAnno, edAnno - 1)) & " AND codditt = " & CStrSQL(strDitta)
			dttTmp = OpenRecordset(strErr)
			' dttTmp has already been replaced by the query result at this point, so on False the
			' caller still holds an empty table rather than its old contents.
			If dttTmp.Rows.Count = 0 Then Return False
			Return True
	    Catch ex As Exception
			Throw New NTSException(GestError(ex , Me , strErr , oApp.InfoError))
	    End Try
	End Function
	
	''' <summary>
	''' Exact lookup on the full key of company, year, month, activity code and tb_lpmentri, with no
	''' fallback to another month or year.
	''' </summary>
	Public Overridable Function GetDATIFromTablipeQ13(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nMese As Integer, ByVal nCodatti As Integer, ByVal strMentri As String, ByRef dttTmp As DataTable) As Boolean
		Dim strErr As String = ""
	    Try
			strErr = "SELECT * FROM tablipe WHERE codditt = " & CStrSQL(strDitta) & _
				" AND tb_lipeanno = " & nAnno & " AND tb_lipemese = " & nMese & _
				" AND tb_lipecodatti = " & nCodatti & _
				" AND tb_lpmentri = " & CStrSQL(strMentri)
			dttTmp = OpenRecordset(strErr)
			If dttTmp.Rows.Count = 0 Then Return False
			Return True
	    Catch ex As Exception
			Throw New NTSException(GestError(ex , Me , strErr , oApp.InfoError))
	    End Try
	End Function
	
	''' <summary>
	''' bTablipeAttZero picks which of the two mentri strings is matched against tb_lpmentri:
	''' strMentriinput when True, strMentri when False.
	''' </summary>
	Public Overridable Function GetDATIPerAggiornamentoFromTablipe(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nMese As Integer, ByVal nAttivita As Integer, ByVal bTablipeAttZero As Boolean, ByVal strMentriinput As String, ByVal strMentri As String, ByRef dttTablipe As DataTable) As Boolean
		Dim strErr As String = ""
	    Try
			strErr = "SELECT * FROM tablipe WHERE codditt = " & _
				CStrSQL(strDitta) & " AND tb_lipeanno = " & _
				nAnno & " AND tb_lipemese = " & _
				nMese & " AND tb_lipecodatti = " & _
				nAttivita & " AND tb_lpmentri = " & CStrSQL(IIf(bTablipeAttZero = True, strMentriinput, strMentri).ToString)
			dttTablipe = OpenRecordset(strErr)
			If dttTablipe.Rows.Count = 0 Then Return False
			Return True
	    Catch ex As Exception
			Throw New NTSException(GestError(ex , Me , strErr , oApp.InfoError))
	    End Try
	End Function
	
	''' <summary>
	''' Returns True only when the row for activity -1 in that period has tb_prodef equal to 'D'.
	''' The table itself is thrown away, because only the row count matters.
	''' </summary>
	Public Overridable Function GetDEFINITIVOFromTablipe(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nPeriodo As Integer, ByVal strMentriinput As String) As Boolean
		Dim rsTmp As DataTable
		Dim strErr As String
		
		strErr = ""
		' rsTmp starts as a new table, so if OpenRecordset throws, the Finally block still has an
		' object to clear and dispose.
		rsTmp = New DataTable
		
		Try
			
			strErr = "SELECT tb_prodef FROM tablipe WHERE codditt = " & CStrSQL(strDitta) & _
				" AND tb_lipeanno = " & nAnno & " AND tb_lipemese = " & nPeriodo & _
				" AND tb_lpmentri = " & CStrSQL(strMentriinput) & _
				" AND tb_lipecodatti = -1 AND tb_prodef = '" & "D" & "'"
			rsTmp = OpenRecordset(strErr)
			
			If rsTmp.Rows.Count > 0 Then
				Return True
			Else
				Return False
			End If
			
		Catch ex As Exception
			Throw New NTSException(GestError(ex , Me , strErr , oApp.InfoError))
		Finally
			rsTmp.Clear()
			rsTmp.Dispose()
		End Try
		
	End Function
	
	''' <summary>
	''' Sums tb_rimbinfan over months below 13 of the year. Because the aggregate has no GROUP BY,
	''' the database returns one row even when nothing matches, and RIMBORSO is then NULL, so the
	''' row count alone does not mean a value exists.
	''' </summary>
	Public Overridable Function GetRIMBORSOFromTablipe(ByVal strDitta As String, ByVal nAnno As Integer, ByVal bCapogruppo As Boolean, ByRef dttTmp As DataTable) As Boolean
		Dim strErr As String = ""
	    Try
			strErr = "SELECT sum(tb_rimbinfan) as RIMBORSO FROM tablipe WHERE codditt = " & _
				CStrSQL(strDitta) & " AND tb_lipeanno = " & _
				nAnno & " AND tb_lipemese < 13 " & _
				" AND tb_lipecodatti = " & NTSCInt(IIf(bCapogruppo = True, "-1", "0"))
			dttTmp = OpenRecordset(strErr)
			If dttTmp.Rows.Count = 0 Then Return False
			Return True
	    Catch ex As Exception
			Throw New NTSException(GestError(ex , Me , strErr , oApp.InfoError))
	    End Try
	End Function
	
	''' <summary>
	''' Sums tb_ivadavers for one month and activity; when strMentriinput is "A" the tb_lpmentri
	''' filter is dropped, so every mentri value is added into SALDO.
	''' </summary>
	Public Overridable Function GetSALDOFromTablipe(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nMese As Integer, ByVal nCodatti As Integer, ByVal strMentriinput As String, ByVal strMentri As String, ByRef dttTmp As DataTable) As Boolean
		Dim strErr As String = ""
	    Try
			strErr = "SELECT sum(tb_ivadavers) as SALDO FROM tablipe WHERE codditt = " & _
				CStrSQL(strDitta) & " AND tb_lipeanno = " & _
				nAnno & " AND tb_lipemese = " & _
				nMese & " AND tb_lipecodatti = " & _
				nCodatti & IIf(Not strMentriinput = "A", " AND tb_lpmentri = " & CStrSQL(strMentri), "").ToString()
			dttTmp = OpenRecordset(strErr)
			If dttTmp.Rows.Count = 0 Then Return False
			Return True
	    Catch ex As Exception
			Throw New NTSException(GestError(ex , Me , strErr , oApp.InfoError))
	    End Try
	End Function
	
	''' <summary>
	''' Sums tb_crepreccomp over the months strictly before the cutoff. For nPeriodo = 5 and
	''' ACCONTODICEMBRE = 13 the filter is tb_lipemese &lt; 5, which covers months 1 to 4. When
	''' nPeriodo equals ACCONTODICEMBRE the cutoff drops by one.
	''' </summary>
	Public Overridable Function GetUSATOFromTablipe(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nPeriodo As Integer, ByVal strMentriinput As String, ByVal ACCONTODICEMBRE As Integer, ByVal bCapogruppo As Boolean, ByRef dttTmp As DataTable) As Boolean
		Dim strErr As String = ""
	    Try
			strErr = "SELECT sum(tb_crepreccomp) as USATO FROM tablipe WHERE codditt = " & _
				CStrSQL(strDitta) & " AND tb_lipeanno = " & _
				nAnno & " AND tb_lipemese < " & _
				NTSCInt(IIf(nPeriodo <> ACCONTODICEMBRE, nPeriodo, nPeriodo - 1)) & _
				IIf(Not strMentriinput = "A", " AND tb_lpmentri = " & CStrSQL(strMentriinput), "").ToString() & _
				" AND tb_lipecodatti = " & NTSCInt(IIf(bCapogruppo = True, "-1", "0"))
			dttTmp = OpenRecordset(strErr)
			If dttTmp.Rows.Count = 0 Then Return False
			Return True
	    Catch ex As Exception
			Throw New NTSException(GestError(ex , Me , strErr , oApp.InfoError))
	    End Try
	End Function
	
	''' <summary>
	''' Writes a new TABPRIV row for register type 'C', taking the register number from tt_nregcor
	''' and the VAT code from tt_codiva of dtrTmp. Amounts go through CDblSQL and the codes through
	''' NTSCInt.
	''' </summary>
	Public Overridable Function InsertIntoTabprivQ1(ByVal strDitta As String, ByVal nAnno As Integer, ByVal dImponibile As Decimal, ByVal dImposta As Decimal, ByVal dtrTmp As DataRow) As Boolean
		Dim strErr As String = ""
	    Try
			strErr = "INSERT INTO TABPRIV (codditt, tb_anno, tb_tiporeg, tb_numereg, tb_pcodiva, tb_imponib, tb_imposta) VALUES (" & _
				CStrSQL(strDitta) & ", " & _
				nAnno & ", " & _
				"'C', " & NTSCInt(dtrTmp("tt_nregcor")) & ", " & NTSCInt(dtrTmp("tt_codiva")) & ", " & _
				CDblSQL(dImponibile) & ", " & _
				CDblSQL(dImposta) & _
				")"
			Execute(strErr)
			Return True
	    Catch ex As Exception
			Throw New NTSException(GestError(ex , Me , strErr , oApp.InfoError))
	    End Try
	End Function
	
	''' <summary>
	''' Adds the amounts onto the existing TABPRIV row with the same key that InsertIntoTabprivQ1
	''' writes (company, year, type 'C', register number, VAT code), so repeated calls accumulate
	''' rather than overwrite. It returns whatever Execute returns.
	''' </summary>
	Public Overridable Function UpdateTabprivQ1(ByVal strDitta As String, ByVal nAnno As Integer, ByVal dImponibile As Decimal, ByVal dImposta As Decimal, ByVal dtrTmp As DataRow) As Integer
		Dim strErr As String = ""
	    Try
			strErr = "UPDATE TABPRIV SET tb_imponib = tb_imponib + " & CDblSQL(dImponibile) & _
				", tb_imposta = tb_imposta + " & CDblSQL(dImposta) & " WHERE tb_tiporeg = 'C'" & _
				" AND tb_numereg = " & NTSCInt(dtrTmp("tt_nregcor")) & _
				" AND tb_pcodiva = " & NTSCInt(dtrTmp("tt_codiva")) & _
				" AND codditt = " & CStrSQL(strDitta) & _
				" AND TABPRIV.tb_anno = " & nAnno
			Return Execute(strErr)
	    Catch ex As Exception
			Throw New NTSException(GestError(ex , Me , strErr , oApp.InfoError))
	    End Try
	End Function
	
	''' <summary>
	''' Removes every type 'C' row for that register number and year, whatever its VAT code.
	''' </summary>
	Public Overridable Function DeleteTabprivQ1(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nRegcorr As Integer) As Integer
		Dim strErr As String = ""
	    Try
			strErr = "DELETE TABPRIV WHERE tb_tiporeg = 'C' AND tb_numereg = " & nRegcorr & _
				" AND codditt = " & CStrSQL(strDitta) & _
				" AND TABPRIV.tb_anno = " & nAnno
			Return Execute(strErr)
	    Catch ex As Exception
			Throw New NTSException(GestError(ex , Me , strErr , oApp.InfoError))
	    End Try
	End Function
	
	''' <summary>
	''' Totals signed movements (mu_importo times mu_segno) of type 'V' for tb_tipo 'A' codes with a
	''' rate above zero. BETWEEN keeps both range ends. Results are grouped and ordered per VAT code
	''' and then per code of tabusat.
	''' </summary>
	Public Overridable Function GetDATIFromTabusatQ1(ByVal strDitta As String, ByVal stredDatregini As String, ByVal stredDatregfin As String, ByRef dttTmp As DataTable) As Boolean
		Dim strErr As String = ""
	    Try
			strErr = "SELECT SUM(mu_importo * mu_segno) as TOT, mu_codiva, tb_aliq, tb_desciva, mu_codusat, tb_desusat" & _
				" FROM (tabusat INNER JOIN movusat ON tabusat.codditt = movusat.codditt AND tabusat.tb_codusat = movusat.mu_codusat) INNER JOIN tabciva ON movusat.mu_codiva = tabciva.tb_codciva" & _
				" WHERE tabusat.codditt = " & CStrSQL(strDitta) & " AND tb_tipo = '" & "A" & "' AND tb_aliq > 0" & _
				" AND mu_tipmov = '" & "V" & "' AND mu_datreg BETWEEN " & CDataSQL(stredDatregini) & " AND " & CDataSQL(stredDatregfin) & _
				" GROUP BY mu_codiva, tb_aliq, tb_desciva, mu_codusat, tb_desusat" & _
				" ORDER BY mu_codiva, mu_codusat"
			dttTmp = OpenRecordset(strErr)
			If dttTmp.Rows.Count = 0 Then Return False
			Return True
	    Catch ex As Exception
			Throw New NTSException(GestError(ex , Me , strErr , oApp.InfoError))
	    End Try
	End Function
	
	''' <summary>
	''' Same join and filters as GetDATIFromTabusatQ1 but for tb_tipo 'F', grouped per VAT code
	''' together with tb_percforf and without the tabusat code, and returned in no set order.
	''' </summary>
	Public Overridable Function GetDATIFromTabusatQ2(ByVal strDitta As String, ByVal stredDatregini As String, ByVal stredDatregfin As String, ByRef dttTmp As DataTable) As Boolean
		Dim strErr As String = ""
	    Try
			strErr = "SELECT SUM(mu_importo * mu_segno) as TOT, mu_codiva, tb_percforf, tb_aliq, tb_desciva" & _
				" FROM (tabusat INNER JOIN movusat ON tabusat.codditt = movusat.codditt AND tabusat.tb_codusat = movusat.mu_codusat) INNER JOIN tabciva ON movusat.mu_codiva = tabciva.tb_codciva" & _
				" WHERE tabusat.codditt = " & CStrSQL(strDitta) & " AND tb_tipo = '" & "F" & "' AND tb_aliq > 0" & _
				" AND mu_tipmov = '" & "V" & "' AND mu_datreg BETWEEN " & CDataSQL(stredDatregini) & " AND " & CDataSQL(stredDatregfin) & _
				" GROUP BY mu_codiva, tb_percforf, tb_aliq, tb_desciva"
			dttTmp = OpenRecordset(strErr)
			If dttTmp.Rows.Count = 0 Then Return False
			Return True
	    Catch ex As Exception
			Throw New NTSException(GestError(ex , Me , strErr , oApp.InfoError))
	    End Try
	End Function
	
	''' <summary>
	''' Passes bPagam False, so the copied TTINCSOSP rows are those whose ti_tregiva is not 'A'. No
	''' SQL is built here, which is why the error text is empty.
	''' </summary>
	Public Overridable Function InsertIntoTRAPIVAQ1(ByVal strDitta As String, ByVal lIITrapiva As Integer, ByVal lIITTIncsosp As Integer) As Boolean
		Try
			Return InsertIntoTRAPIVAStd(strDitta, lIITrapiva, lIITTIncsosp, False)
		Catch ex As Exception
			Throw New NTSException(GestError(ex , Me , "" , oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Passes bPagam True, so only TTINCSOSP rows with ti_tregiva equal to 'A' are copied.
	''' </summary>
	Public Overridable Function InsertIntoTRAPIVAQ2(ByVal strDitta As String, ByVal lIITrapiva2 As Integer, ByVal lIITTIncsosp As Integer) As Boolean
		Try
			Return InsertIntoTRAPIVAStd(strDitta, lIITrapiva2, lIITTIncsosp, True)
		Catch ex As Exception
			Throw New NTSException(GestError(ex , Me , "" , oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' INSERT ... SELECT that writes one TRAPIVA row per VAT code under instance lIITrapiva2. The
	''' taxable base and tax sums go into the ti_imponpe and ti_impospe columns, and ti_imponpr and
	''' ti_impospr are set to zero. Rows with ti_numregor = 0 are left out, and the method returns
	''' True however many rows were inserted.
	''' </summary>
	Public Overridable Function InsertIntoTRAPIVAStd(ByVal strDitta As String, ByVal lIITrapiva2 As Integer, ByVal lIITTIncsosp As Integer, ByVal bPagam As Boolean) As Boolean
		Dim strErr As String = ""
	    Try
			strErr = "INSERT INTO TRAPIVA (codditt, instid, ti_codiva, ti_desiva, ti_aliq, ti_imponpe, ti_impospe, ti_imponpr, ti_impospr)" & _
				" SELECT " & CStrSQL(strDitta) & ", " & lIITrapiva2 & ", ti_codiva, tb_desciva, tb_aliq, sum(ti_imponib) as imponib, sum(ti_imposta) as imposta, 0, 0" & _
				" FROM TTINCSOSP INNER JOIN TABCIVA ON TTINCSOSP.ti_codiva = TABCIVA.tb_codciva" & _
				" WHERE TTINCSOSP.instid = " & lIITTIncsosp & " AND TTINCSOSP.ti_tregiva " & IIf(bPagam, "=", "<>").ToString & "'A' AND ti_numregor <> 0" & _
				" AND TTINCSOSP.codditt = " & CStrSQL(strDitta) & _
				" GROUP BY ti_codiva, tb_desciva, tb_aliq"
			Execute(strErr)
			Return True
		Catch ex As Exception
			Throw New NTSException(GestError(ex , Me , strErr , oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Joins TTINCSOSP with tabduri on company, register type and register number, so that only
	''' rows of the given instance belonging to year nAnno and activity nLcodatti come back. As in
	''' the TRAPIVA insert, rows with ti_numregor = 0 are excluded.
	''' </summary>
	Public Overridable Function GetDATIFromTTINCSOSPQ1(ByVal strDitta As String, ByVal lIITTIncsosp As Integer, ByVal nAnno As Integer, ByVal nLcodatti As Integer, ByRef dttTmp As DataTable) As Boolean
		Dim strErr As String = ""
	    Try
			strErr = "SELECT * FROM (TTINCSOSP INNER JOIN tabciva ON ttincsosp.ti_codiva = tabciva.tb_codciva) INNER JOIN tabduri ON ttincsosp.codditt = tabduri.codditt AND ttincsosp.ti_tregiva = tabduri.tb_utipreg AND ttincsosp.ti_nregiva = tabduri.tb_unumreg WHERE ttincsosp.codditt = " & CStrSQL(strDitta) & _
				" AND instid = " & lIITTIncsosp & _
				" AND tabduri.tb_anno = " & nAnno & _
				" AND tabduri.tb_ucodatti = " & nLcodatti & " AND ttincsosp.ti_numregor <> 0 "
			dttTmp = OpenRecordset(strErr)
			If dttTmp.Rows.Count = 0 Then Return False
			Return True
	    Catch ex As Exception
			Throw New NTSException(GestError(ex , Me , strErr , oApp.InfoError))
	    End Try
	End Function
	
	
End Class
