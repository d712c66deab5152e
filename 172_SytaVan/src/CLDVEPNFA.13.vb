Option Strict Off
Option Explicit On

Imports SytaVan.CLE__APP
Imports SytaVan.CLN__STD

Partial Public Class CLDVEPNFA
	Inherits CLD__BASE
	
	Public Overridable Function GetProvvigDoc(ByVal strDitta As String, ByVal strTipork As String, _
	ByVal nAnno As Integer, ByVal strSerie As String, _
	ByVal lNumdoc As Integer, ByRef dttOut As DataTable) As Boolean
		Dim strSQL As String = ""
		
		Try
			' The inner join drops commission rows whose agent is missing from tabcage. Only
			' origins 'M' and 'T' are read.
			strSQL = "SELECT provvig.*, tabcage.tb_tippro " & _
            " FROM provvig " & _
            "INNER JOIN tabcage ON provvig.codditt = tabcage.codditt " & _
            " AND provvig.pv_codage = tabcage.tb_codcage " & _
            "WHERE provvig.codditt = " & CStrSQL(strDitta) & _
            " AND pv_tipdoc = " & CStrSQL(strTipork) & _
            " AND pv_anno = " & nAnno.ToString & _
            " AND pv_serie = " & CStrSQL(strSerie) & _
            " AND pv_numdoc = " & lNumdoc.ToString & _
            " AND pv_origine IN ('M', 'T')"
			
			dttOut = OpenRecordset(strSQL)
			
			Return True
			
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
		
	End Function
	
	Public Overridable Function ImpostaTiposeqrid(ByVal strDitta As String, ByVal lConto As Integer, ByVal lAbi As Integer, ByVal strIdmandrid As String) As String
		Dim strSQL As String = ""
		Dim dttTemp As New DataTable
		
		'---Dichiaro le variabili
		Dim strTipoSeq As String
		
		Try
			strTipoSeq = "P"
			strSQL = "SELECT TOP 1 sc_conto FROM scaden " & _
            "INNER JOIN tabpaga ON scaden.sc_codpaga = tabpaga.tb_codpaga " & _
            "WHERE codditt = " & CStrSQL(strDitta) & _
            " AND sc_conto = " & lConto & _
            " AND sc_abi = " & lAbi & _
            " AND sc_idmandrid = " & CStrSQL(strIdmandrid) & _
            " AND tb_tippaga = 1 " & _
            "ORDER BY codditt, sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, sc_integr"
			dttTemp = OpenRecordset(strSQL)
			
			' Any installment on this account, ABI and mandate whose payment has tb_tippaga = 1
			' makes the sequence "R". Otherwise it is "P". The ORDER BY does not change this
			' outcome.
			If dttTemp.Rows.Count > 0 Then
				strTipoSeq = "R"
				Exit Try
			End If
			
			strTipoSeq = "P"
			
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		Finally
			dttTemp.Clear()
			dttTemp.Dispose()
		End Try
		
		ImpostaTiposeqrid = strTipoSeq
	End Function
	
	Public Overridable Function GestisciFlagChiusura(ByVal strState As String, ByVal strDitta As String, ByVal strTipo As String, ByVal nAnno As Integer, ByVal nNumero As Integer, ByRef dbConn As System.Data.Common.DbConnection) As Boolean
		Dim strSQL As String = ""
		Dim dttTemp As New DataTable
		
		'---Dichiaro le variabili
		Dim nExecute As Integer
		
		Try
			'---Devo modificare il flag solo se ho un documento di dichiarazione di intento IVA ricevuta.
			strSQL = " SELECT * FROM dichint " & _
            "WHERE codditt = " & CStrSQL(strDitta) & _
            " AND di_tipo = " & CStrSQL(strTipo) & _
            " AND di_anno = " & nAnno & _
            " AND di_numero = " & nNumero & _
            " AND di_tipodich = '1'"
			dttTemp = OpenRecordset(strSQL, DBTIPO.DBAZI, dbConn)
			
			' Only received intent declarations (di_tipodich = '1') are changed. Any other
			' document, or a missing one, returns True untouched.
			If dttTemp.Rows.Count = 0 Then Return True
			
			' "C" clears the closed flag to 'N'. Any other state sets it to 'S'. Both updates run
			' on the caller's dbConn.
			If strState = "C" Then
				strSQL = " UPDATE dichint SET di_chiusa = 'N' " & _
				"WHERE codditt = " & CStrSQL(strDitta) & _
				" AND di_tipo = " & CStrSQL(strTipo) & _
				" AND di_anno = " & nAnno & _
				" AND di_numero = " & nNumero
				nExecute = Execute(strSQL, DBTIPO.DBAZI, dbConn)
				' No affected rows is reported as False, not as an exception.
				If nExecute = 0 Then Return False
			Else
				strSQL = " UPDATE dichint SET di_chiusa = 'S' " & _
				"WHERE codditt = " & CStrSQL(strDitta) & _
				" AND di_tipo = " & CStrSQL(strTipo) & _
				" AND di_anno = " & nAnno & _
				" AND di_numero = " & nNumero
				nExecute = Execute(strSQL, DBTIPO.DBAZI, dbConn)
				If nExecute = 0 Then Return False
			End If
			
			Return True
			
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		Finally
			dttTemp.Clear()
			dttTemp.Dispose()
		End Try
	End Function
	
	Public Overridable Function CreaFatturaFigurativa(ByVal strDitta As String, ByVal strDatreg As String, _
	ByVal strMemtregiva As String, ByVal nMemnregiva As Integer, _
	ByVal lContoiva As Integer, ByVal nCausale As Integer, _
	ByVal lTmp As Integer, ByRef dtrTm As DataRow, ByRef bFatturaFigurativaCancellabile As Boolean) As Boolean
		
		
		Dim strSQL As String = ""
		Dim nInd As Integer = 1
		Dim nNumreg As Integer = 0
		Dim nDati As Integer
		Dim nPcess As New Decimal
		Dim nImps As New Decimal
		Dim nPerind As New Decimal
		Dim strDataCanc As String = ""
		Dim strTipacq As String = "R"
		
		Dim comListCampi As String
		comListCampi = "codditt, mi_datreg, mi_numreg, mi_riga, mi_tregiva, mi_nregiva, mi_conto, " & _
		"mi_causale, mi_anno, mi_datdoc, mi_alfdoc, mi_numdoc, mi_darave, " & _
		"mi_importo, mi_codiva, mi_aliqiva, mi_indetr, mi_imponib, mi_contocf, " & _
		"mi_tipacq, mi_flcee, " & _
		" mi_flrsm1, mi_flrsm2"
		
		Dim dttTemp As New DataTable
		Dim dttAppoggio As New DataTable
		Dim conn1 As System.Data.Common.DbConnection = Nothing
		Try
			' This flag stays True on every path except the definitive-register check below.
			bFatturaFigurativaCancellabile = True
			
			With dtrTm
				strSQL = "SELECT tm_flcont, tm_datregef, tm_numregef FROM testmag " & _
	            "WHERE codditt = " & CStrSQL(strDitta) & _
	            " AND tm_tipork = " & CStrSQL(NTSCStr(.Item("tm_tipork"))) & _
	            " AND tm_anno = " & NTSCInt(.Item("tm_anno")) & _
	            " AND tm_serie = " & CStrSQL(NTSCStr(.Item("tm_serie"))) & _
	            " AND tm_numdoc = " & NTSCInt(.Item("tm_numdoc")) & _
	            " AND tm_flcont = 'S'"
			End With
			
			dttTemp = OpenRecordset(strSQL)
			
			If dttTemp.Rows.Count > 0 Then
				With dttTemp.Rows(0)
					strSQL = "SELECT * FROM movivafig " & _
                    "WHERE codditt = " & CStrSQL(strDitta) & _
                    " AND mi_datreg = " & CDataSQL(NTSCStr(.Item("tm_datregef"))) & _
                    " AND mi_numreg = " & NTSCInt(.Item("tm_numregef"))
					
					dttAppoggio = OpenRecordset(strSQL)
					
					If dttAppoggio.Rows.Count > 0 Then
						'---Devo vedere anche se la fattura figurativa è stata inglobata in un registro definitivo.
						'---Ciò significa che la fattura non è più modificabile.
						With dttAppoggio.Rows(0)
							' A matching row means a definitive print of this VAT register and
							' year already covers this entry: its last printed registration is on
							' a later date, or on the same date with a number at or above
							' mi_numreg. AND binds tighter than OR, so the parentheses hold "later
							' date, or same date and number not lower".
							strSQL = "SELECT TOP 1 tb_utipreg, tb_unumreg, tb_anno " & _
							"FROM tabduri " & _
							"WHERE codditt = " & CStrSQL(strDitta) & _
							" AND tb_utipreg = " & CStrSQL(NTSCStr(.Item("mi_tregiva"))) & _
							" AND tb_unumreg = " & NTSCInt(.Item("mi_nregiva")) & _
							" AND tb_anno = " & NTSCInt(.Item("mi_anno")) & _
							" AND (tb_udatreg > " & CDataSQL(NTSCStr(.Item("mi_datreg"))) & _
							" OR tb_udatreg = " & CDataSQL(NTSCStr(.Item("mi_datreg"))) & _
							" AND tb_unureg >= " & NTSCInt(.Item("mi_numreg")) & _
							") AND tb_ftfig = 'S'"
						End With
						
						If OpenRecordset(strSQL).Rows.Count > 0 Then
							bFatturaFigurativaCancellabile = False
							' This return comes before conn1 is opened, so nothing is deleted or
							' rewritten. The caller tells this case apart from other outcomes by
							' bFatturaFigurativaCancellabile = False.
							Return False
						End If
						
						nNumreg = NTSCInt(.Item("tm_numregef"))
						strDataCanc = NTSCStr(.Item("tm_datregef"))
					End If
				End With
			End If
			
			dttTemp.Clear()
			dttTemp.Dispose()
			dttAppoggio.Clear()
			dttAppoggio.Dispose()
			
			'---Se nNumreg <> 0 allora è un campo valorizzato e devo cancellare
			'---e sovrascrivere la registrazione precedentemente creata.
			conn1 = ApriDB(DBTIPO.DBAZI)
			ApriTrans(conn1)
			
			' The earlier registration is deleted only when both its number and date were read
			' from testmag. It is then replaced by a new number on strDatreg rather than reused.
			If nNumreg <> 0 And strDataCanc.Trim <> "" Then
				strSQL = "DELETE FROM movivafig " & _
				"WHERE codditt = " & CStrSQL(strDitta) & _
				" AND mi_datreg = " & CDataSQL(strDataCanc) & _
				" AND mi_numreg = " & nNumreg
				Execute(strSQL, DBTIPO.DBAZI, conn1)
			End If
			
			' The next number is MAX + 1 for the registration date, read on conn1 inside the
			' transaction. With no rows for that date it stays 1; with a maximum of 7 it becomes
			' 8.
			strSQL = "SELECT MAX(mi_numreg) AS Numero FROM movivafig " & _
            "WHERE codditt = " & CStrSQL(strDitta) & _
            " AND mi_datreg = " & CDataSQL(strDatreg)
			dttTemp = OpenRecordset(strSQL, DBTIPO.DBAZI, conn1)
			If dttTemp.Rows.Count > 0 Then
				If Not (dttTemp.Rows(0).Item("Numero").Equals(System.DBNull.Value)) Then
					nInd = NTSCInt(dttTemp.Rows(0).Item("Numero")) + 1
				End If
			End If
			dttTemp.Clear()
			dttTemp.Dispose()
			
			'---Per ogni codice iva significativo del documento
			'---scrivo una riga corrispondente all'iva della fattura di acquisto.
			
			For nDati = 1 To 8
				
				If NTSCInt(dtrTm("tm_codiva_" & nDati.ToString)) <> 0 Then
					' Amounts are rounded to TrovaNdec(0) decimals and written negated with
					' mi_darave 'A'. For example, a tax of 22.00 is stored as -22.00.
					nImps = ArrDbl(NTSCDec(dtrTm("tm_imposta_" & nDati.ToString)), TrovaNdec(0))
					nPcess = ArrDbl(NTSCDec(dtrTm("tm_imponib_" & nDati.ToString)), TrovaNdec(0))
					
					' These are reset for each slot, so a VAT code missing from tabciva writes
					' rate 0 and type 'R' instead of the previous slot's values.
					nPerind = 0
					strTipacq = "R"
					
					strSQL = "SELECT tb_aliq, tb_tipacq FROM tabciva WHERE tb_codciva = " & _
					NTSCInt(dtrTm("tm_codiva_" & nDati.ToString))
					
					dttTemp = OpenRecordset(strSQL, DBTIPO.DBAZI, conn1)
					
					If dttTemp.Rows.Count > 0 Then
						nPerind = NTSCDec(dttTemp.Rows(0).Item("tb_aliq"))
						strTipacq = NTSCStr(dttTemp.Rows(0).Item("tb_tipacq"))
					End If
					
					dttTemp.Clear()
					dttTemp.Dispose()
					
					strSQL = "INSERT INTO movivafig (" & comListCampi & ") " & _
					"VALUES (" & _
					CStrSQL(strDitta) & ", " & _
					CDataSQL(strDatreg) & ", " & _
					nInd & ", " & _
					nDati & ", " & _
					CStrSQL(strMemtregiva) & ", " & _
					nMemnregiva & ", " & _
					lContoiva & ", " & _
					nCausale & ", " & _
					NTSCInt(dtrTm("tm_anno")) & ", " & _
					CDataSQL(NTSCDate(dtrTm("tm_datdoc"))) & ", " & _
					CStrSQL(NTSCStr(dtrTm("tm_serie"))) & ", " & _
					NTSCInt(dtrTm("tm_numdoc")) & ", 'A', " & _
					CDblSQL(nImps * -1) & ", " & _
					NTSCInt(dtrTm("tm_codiva_" & nDati.ToString)) & ", " & _
					CDblSQL(nPerind) & ", 0, " & _
					CDblSQL(nPcess * -1) & ", " & _
					lTmp & ", " & _
					CStrSQL(strTipacq) & ", " & _
					CStrSQL(IIf(dtrTm("tb_prestserv").ToString = "N", "M", dtrTm("tb_prestserv").ToString).ToString) & _
					", 'O', 'N')"
					
					Execute(strSQL, DBTIPO.DBAZI, conn1)
					
					
					' This runs once per written slot with the same values. It points testmag at
					' the new registration so a later call finds and replaces it.
					With dtrTm
						strSQL = "UPDATE testmag " & _
						"SET tm_flcont = 'S', " & _
						"tm_datregef = " & CDataSQL(NTSCDate(strDatreg)) & ", " & _
						"tm_numregef = " & nInd & ", " & _
						"tm_nregiva = " & nMemnregiva & ", " & _
						"tm_ultagg = " & CDataOraSQL(Now) & " " & _
						"WHERE codditt = " & CStrSQL(strDitta) & _
						" AND tm_tipork = " & CStrSQL(NTSCStr(.Item("tm_tipork"))) & _
						" AND tm_anno = " & NTSCInt(.Item("tm_anno")) & _
						" AND tm_serie = " & CStrSQL(NTSCStr(.Item("tm_serie"))) & _
						" AND tm_numdoc = " & NTSCInt(.Item("tm_numdoc"))
						
						Execute(strSQL, DBTIPO.DBAZI, conn1)
						
					End With
					
				End If
				
			Next
			
			Return True
			
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		Finally
			' Every exit after ApriTrans passes through here, so the transaction is ended with
			' ChiudiTrans whether the loop finished or threw.
			If conn1 IsNot Nothing AndAlso conn1.State = ConnectionState.Open Then
				If Me.IsInTrans Then Me.ChiudiTrans()
				conn1.Close()
			End If
			conn1 = Nothing
			
			dttTemp.Clear()
			dttTemp.Dispose()
			dttAppoggio.Clear()
			dttAppoggio.Dispose()
		End Try
		
	End Function
	
	Public Overridable Function GetPrinotFromPartita(ByVal strDitta As String, ByVal lConto As Integer, _
	ByVal nAnnpar As Integer, ByVal strAlfpar As String, _
	ByVal lNumpar As Integer, ByRef dsOut As DataSet) As Boolean
		'---Dichiaro le variabili
		Dim strSQL As String = ""
		
		Try
			strSQL = "SELECT TOP 1 pn_datreg, pn_numreg, pn_ieddatregr, pn_iednumregr, pn_iedrigaregr " & _
            " FROM prinot " & _
            "INNER JOIN tabcauc ON prinot.pn_causale = tabcauc.tb_codcauc " & _
            " WHERE prinot.codditt = " & CStrSQL(strDitta) & _
            " AND pn_conto = " & lConto & _
            " AND pn_annpar = " & nAnnpar & _
            " AND pn_alfpar = " & CStrSQL(strAlfpar) & _
            " AND pn_numpar = " & lNumpar & _
            " AND pn_integr = 'N' AND tb_tipmov = 'O' " & _
            "ORDER BY pn_datreg ASC"
			' This takes the earliest non-integrative entry of the open item whose causale has
			' tb_tipmov = 'O'.
			dsOut = OpenRecordset(strSQL, DBTIPO.DBAZI, "PRINOT", Nothing)
			
			' With no such entry, dsOut holds only an empty PRINOT table. MOVIVA and SALDO are not
			' added.
			If dsOut.Tables("PRINOT").Rows.Count = 0 Then Return True
			
			strSQL = "SELECT mi_codiva, mi_aliqiva FROM moviva " & _
            " WHERE codditt = " & CStrSQL(strDitta) & _
            " AND mi_datreg = " & CDataSQL(NTSCDate(dsOut.Tables("PRINOT").Rows(0).Item("pn_datreg"))) & _
            " AND mi_numreg = " & NTSCInt(dsOut.Tables("PRINOT").Rows(0).Item("pn_numreg"))
			
			OpenRecordset(strSQL, DBTIPO.DBAZI, "MOVIVA", dsOut)
			
			' The balance sums every non-integrative entry of the open item, whatever its causale.
			strSQL = "SELECT sum(pn_importo) as xx_saldo  FROM prinot " & _
            " WHERE codditt = " & CStrSQL(strDitta) & _
            " AND pn_conto = " & lConto & _
            " AND pn_annpar = " & nAnnpar & _
            " AND pn_alfpar = " & CStrSQL(strAlfpar) & _
            " AND pn_numpar = " & lNumpar & _
            " AND pn_integr = 'N'"
			OpenRecordset(strSQL, DBTIPO.DBAZI, "SALDO", dsOut)
			
			Return True
			
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
	Public Overridable Function DittaConEmissioneEffettiChiusuraCliente(ByVal strDitta As String) As Boolean
		
		Dim strSql As String = ""
		Try
			
			' This is True only when the company row has ac_gestefcc = 'S'. A missing row gives
			' False.
			strSql = "SELECT codditt FROM anaditac WHERE codditt = " & CStrSQL(strDitta) & " AND ac_gestefcc = 'S'"
			
			If OpenRecordset(strSql).Rows.Count > 0 Then
				Return True
			Else
				Return False
			End If
			
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSql, oApp.InfoError))
		End Try
	End Function
	
	Public Overridable Function CoveAggControp(ByRef dsCove As DataSet, ByVal nCodcove As Integer, ByVal nAggControp As Integer) As Integer
		Dim nRetCod As Integer = nCodcove
		
		Try
			
			If nAggControp = 0 Then
				nRetCod = nCodcove
				Exit Try
			ElseIf nCodcove = 0 Then
				nRetCod = nCodcove
				Exit Try
			ElseIf dsCove.Tables("TABCOVE").Rows.Count = 0 Then
				nRetCod = nCodcove
				Exit Try
			ElseIf dsCove.Tables("TABCOVE").Select("tb_codcove = " & (nAggControp + nCodcove)).Length > 0 Then
				nRetCod = (nAggControp + nCodcove)
			Else
				nRetCod = nCodcove
			End If
			
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
		End Try
		
		Return nRetCod
	End Function
	
	Public Overridable Function AggSottocontiIvaInded(ByVal strDitta As String, ByRef dttControp As DataTable) As Boolean
		Dim strSottoconti As String = ""
		Dim dttAppoggio As New DataTable
		Dim nContro As Integer = 0
		Dim nControApp As Integer = 0
		Dim nContoApp As Integer = 0
		
		Try
			
			Dim drwControp, drwContoIva, drwControp1, drwApp As DataRow
			Dim drwTempControp() As DataRow
			
			' Sorting by lControp groups equal codes, so TrovaContoDaCodcontr runs once per
			' distinct code. Following rows reuse the account of the previous row. Rows with
			' lControp = 0 keep their lConto.
			drwTempControp = dttControp.Select("lControp <> 0", "lControp ASC")
			
			For Each drwControp In drwTempControp
				
				If NTSCInt(drwControp.Item("lControp")) <> nContro Then
					drwControp.Item("lConto") = TrovaContoDaCodcontr(strDitta, NTSCInt(drwControp.Item("lControp")))
					nContoApp = nContoApp + 1
					strSottoconti = strSottoconti & NTSCInt(drwControp.Item("lConto")) & ", "
				Else
					drwControp.Item("lConto") = nControApp
				End If
				
				nContro = NTSCInt(drwControp.Item("lControp"))
				nControApp = NTSCInt(drwControp.Item("lConto"))
				
			Next
			
			If strSottoconti.Length = 0 Then Return True
			
			' This removes the trailing ", ", e.g. "101, 205, " becomes "101, 205".
			strSottoconti = strSottoconti.Substring(0, strSottoconti.Length - 2)
			
			strSottoconti = "SELECT an_conto, an_ivainded FROM anagra " & _
            "WHERE codditt = " & CStrSQL(strDitta) & _
            " AND an_conto in (" & strSottoconti & ")" & _
            " AND an_ivainded = 'S'"
			
			dttAppoggio = OpenRecordset(strSottoconti)
			
			' The early return leaves strIvaInded untouched when no account has non-deductible
			' VAT, or when the flagged count equals nContoApp (distinct non-zero lControp values).
			If dttAppoggio.Rows.Count = 0 Or dttAppoggio.Rows.Count = nContoApp Then Return True
			
			'---Devo settare tutto il tab page a "N" dato che non sono rispettati i requisiti.
			For Each drwContoIva In dttControp.Rows
				drwContoIva("strIvaInded") = "N"
			Next
			
			'---Imposto a "S" solo le righe dei conti con iva indetraibile.
			For Each drwControp1 In dttAppoggio.Rows
				
				For Each drwApp In dttControp.Select("lConto = " & drwControp1.Item("an_conto").ToString)
					drwApp.Item("strIvaInded") = "S"
				Next
				
			Next
			
			dttAppoggio.Clear()
			' The flag changes are accepted, so these rows do not show as modified afterwards. The
			' early returns skip this step.
			dttControp.AcceptChanges()
			
			Return True
			
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSottoconti, oApp.InfoError))
		Finally
			dttAppoggio.Clear()
		End Try
		
	End Function
	
End Class
