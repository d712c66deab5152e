' Posts a document, held in the row dtrTm, to the professional-income tables prfatt and princpag
' by building SQL text and running it on the caller's connection. A registered custom
' implementation can take over the call first. Otherwise the routine picks a cash/bank account
' from the payment-type table and then branches on tm_tipork. Type "3" writes nothing. Type "2"
' posts a proportional reversal against its linked invoice. Any other type is inserted into prfatt
' and, when a payment registration number is given, also gets a princpag row linking that payment
' to the document. Failures are rethrown as NTSException carrying the last SQL text.
Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD


Partial Public Class CLDVEPNFA
	Inherits CLD__BASE
	
	''' <summary>
	''' Returns True when the rows are written or nothing applies. It returns False only when a type
	''' "2" document's linked invoice is not found, and strErr then holds the message. A zero
	''' lNumregInc means no payment registration is recorded.
	''' </summary>
	Public Overridable Function CreaRegistrazione_Profes(ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer, ByVal lNumregInc As Integer, ByRef dtrTm As DataRow, ByVal strInt As String, ByRef strErr As String, ByRef dbConn As System.Data.Common.DbConnection, ByRef dsCove As DataSet, ByVal nAggControp As Integer) As Boolean
		' dblImponib and dblTotnetto act as the numerator and denominator of the proportion that
		' the SQL round() expressions apply; dblImpaccon holds a tax total that the princpag
		' inserts reuse.
		Dim dblImponib As Decimal
		Dim dblImpaccon As Decimal
		Dim dblTotnetto As Decimal
		Dim dtbTp As DataTable
		Dim lContoCorr As Integer
		Dim strDescrCB As String
		' Starts empty so the Catch block can still pass a value to GestError if the failure
		' happens before any SQL is built.
		Dim strSQL As String = ""
		
		dblImpaccon = 0
		dblImponib = 0
		dblTotnetto = 0
		
		dtbTp = New DataTable
		
		lContoCorr = 0
		strDescrCB = ""
		
		Try
			Dim arrParam As ArrayList
			Dim oReturnValue As Object = Nothing
			' The element order matters: positions 4, 6, 7 and 8 hold the ByRef arguments that are
			' read back below.
			arrParam = New ArrayList(New Object() {strDitta, strDatreg, lNumreg, lNumregInc, dtrTm, strInt, strErr, dbConn, dsCove, nAggControp})
			' When the custom implementation handles the call, the ByRef values it may have
			' changed are copied back from the array and its result is returned, skipping all
			' built-in logic.
			If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), arrParam, oReturnValue) Then
				dtrTm = arrParam(4)
				strErr = CStr(arrParam(6))
				dbConn = arrParam(7)
				dsCove = arrParam(8)
				Return CBool(oReturnValue)
			End If
			
			'legge i dati del tipo pagamento per stabilire le modalità di accredito
			ValCodiceDb("1", strDitta, "TABPEPA", "N", "", dtbTp, "", "", "")
			
			' The account is chosen from the payment data: an unpaid document with a write-off
			' uses tb_contrabpa, an unpaid one without it uses tb_contrabat, and any paid amount
			' selects tb_contrcas. Each code passes through CoveAggControp before being resolved
			' to an account.
			If NTSCDec(dtrTm.Item("tm_pagato")) = 0 Then
				If NTSCDec(dtrTm.Item("tm_abbuono")) > 0 Then
					' Assumes the TABPEPA lookup returned at least one row; Rows(0) throws
					' otherwise, and the Catch block wraps that error.
					lContoCorr = TrovaContoDaCodcontr(strDitta, CoveAggControp(dsCove, NTSCInt(dtbTp.Rows(0).Item("tb_contrabpa")), nAggControp))
				Else
					lContoCorr = TrovaContoDaCodcontr(strDitta, CoveAggControp(dsCove, NTSCInt(dtbTp.Rows(0).Item("tb_contrabat")), nAggControp))
				End If
			Else
				lContoCorr = TrovaContoDaCodcontr(strDitta, CoveAggControp(dsCove, NTSCInt(dtbTp.Rows(0).Item("tb_contrcas")), nAggControp))
			End If
			
			' Empties the payment-type data now that lContoCorr is known, so the same table
			' variable can be reused later.
			dtbTp.Clear()
			
			' A tm_tipork of "3" skips all writes and reaches the final Return True.
			If NTSCStr(dtrTm.Item("tm_tipork")) <> "3" Then
				If NTSCStr(dtrTm.Item("tm_tipork")) <> "2" Then
					' Sums the eight tax columns and rounds the total with ArrDbl to TrovaNdec(0)
					' decimals; the result is written as rx_iva and reused later as rxp_iva.
					dblImpaccon = ArrDbl(NTSCDec(dtrTm.Item("tm_imposta_1")) + NTSCDec(dtrTm.Item("tm_imposta_2")) + NTSCDec(dtrTm.Item("tm_imposta_3")) + NTSCDec(dtrTm.Item("tm_imposta_4")) + NTSCDec(dtrTm.Item("tm_imposta_5")) + NTSCDec(dtrTm.Item("tm_imposta_6")) + NTSCDec(dtrTm.Item("tm_imposta_7")) + NTSCDec(dtrTm.Item("tm_imposta_8")), TrovaNdec(0))
					dblImponib = ArrDbl(NTSCDec(dtrTm.Item("tm_totdoc")) - NTSCDec(dtrTm.Item("tm_ritenut")), TrovaNdec(0))
					dblTotnetto = ArrDbl(NTSCDec(dtrTm.Item("tm_totdoc")) - NTSCDec(dtrTm.Item("tm_ritenut")), TrovaNdec(0))
					' rx_netto is totdoc minus withholding, and rx_compens adds totaccscal and
					' spegen to compens. Because type "2" never reaches this branch, rx_tipork
					' becomes '2' only for type "4". The closing flag and the collected net amount
					' are appended below.
					strSQL = "INSERT INTO prfatt (codditt, rx_datreg, rx_numreg, rx_rigareg, rx_conto, rx_tipork, rx_alfdoc, rx_numdoc, rx_datdoc, rx_codrtac, rx_totdoc, rx_netto, rx_compens, rx_nonsogg, rx_iva, rx_ritenut, rx_perrite, rx_percomp, rx_flsta, rx_7annoc, rx_flchiu, rx_nettoinc) VALUES (" & CStrSQL(strDitta) & ", " & CDataSQL(strDatreg) & ", " & lNumreg & ", 1, " & NTSCInt(dtrTm.Item("tm_conto")) & ", " & IIf(NTSCStr(dtrTm.Item("tm_tipork")) = "2" Or NTSCStr(dtrTm.Item("tm_tipork")) = "4", "'2'", "'1'").ToString & ", " & CStrSQL(dtrTm.Item("tm_serie")) & ", " & NTSCInt(dtrTm.Item("tm_numdoc")).ToString & ", " & CDataSQL(NTSCDate(dtrTm.Item("tm_datdoc"))) & ", " & NTSCInt(dtrTm.Item("tm_codrtac")) & ", " & CDblSQL(NTSCDec(dtrTm.Item("tm_totdoc"))) & ", " & CDblSQL(ArrDbl(NTSCDec(dtrTm.Item("tm_totdoc")) - NTSCDec(dtrTm.Item("tm_ritenut")), TrovaNdec(0))) & ", " & CDblSQL(ArrDbl(NTSCDec(dtrTm.Item("tm_compens")) + NTSCDec(dtrTm.Item("tm_totaccscal")) + NTSCDec(dtrTm.Item("tm_spegen")), TrovaNdec(0))) & ", " & CDblSQL(NTSCDec(dtrTm.Item("tm_nonsogg"))) & ", " & CDblSQL(dblImpaccon) & ", " & CDblSQL(NTSCDec(dtrTm.Item("tm_ritenut"))) & ", " & CDblSQL(NTSCDec(dtrTm.Item("tm_perrite"))) & ", " & CDblSQL(NTSCDec(dtrTm.Item("tm_percomp"))) & ", " & "'N', " & NTSCInt(dtrTm.Item("tm_annoc")) & ", "

					'aggiorna le informazioni sull'incasso della fattura
					If lNumregInc <> 0 Then
						' A residual of zero marks the invoice closed. For example, totdoc 1200,
						' ritenut 200 and pagato 1000 give 1200 - 200 - 0 - 1000 = 0, so the row
						' gets 'S' and a collected net of 1000.
						If ArrDbl(NTSCDec(dtrTm.Item("tm_totdoc")) - NTSCDec(dtrTm.Item("tm_ritenut")) - NTSCDec(dtrTm.Item("tm_abbuono")) - NTSCDec(dtrTm.Item("tm_pagato")), TrovaNdec(0)) = 0 Then
							strSQL = strSQL & "'S', " & CDblSQL(ArrDbl(NTSCDec(dtrTm.Item("tm_totdoc")) - NTSCDec(dtrTm.Item("tm_ritenut")), TrovaNdec(0))) & ")"
						Else
							' Partially settled: the row stays open, and the collected net is the
							' write-off plus the paid amount.
							strSQL = strSQL & "'N', " & CDblSQL(ArrDbl(NTSCDec(dtrTm.Item("tm_abbuono")) + NTSCDec(dtrTm.Item("tm_pagato")), TrovaNdec(0))) & ")"
						End If
					Else
						' With no payment registration, the invoice is stored open with nothing
						' collected.
						strSQL = strSQL & "'N', 0)"
					End If
					
					Call Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
				Else
					'è una nota di accredito per storno fatture
					strSQL = "SELECT * FROM testpar WHERE codditt = " & CStrSQL(strDitta) & " AND tm_conto = " & NTSCInt(dtrTm.Item("tm_conto")).ToString & " AND tm_tipork = " & CStrSQL(NTSCStr(dtrTm.Item("tm_tiporkfat"))) & " AND tm_anno = " & dtrTm.Item("tm_annfat").ToString & " AND tm_serie = " & CStrSQL(NTSCStr(dtrTm.Item("tm_alffat"))) & " AND tm_numdoc = " & dtrTm.Item("tm_numfat").ToString
					' Finds the invoice the credit note reverses, using the note's tiporkfat,
					' annfat, alffat and numfat references for the same customer account.
					dtbTp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
					
					' The Finally block still clears dtbTp on this early return.
					If dtbTp.Rows.Count = 0 Then
						strErr = oApp.Tr(Me, 129651583226406250, "Operazione interrotta durante la registrazione nella sezione professionisti della nota di accredito a storno fattura n. |" & dtrTm.Item("tm_numdoc").ToString & "| : non è stata trovata la fattura a cui è collegata la nota di accredito")
						
						Return False
					End If
					
					'inserisce la prima scadenza della fattura a cui è collegata la nota di accredito con segno negativo; come ammontare della scadenza la parte di importo che deriva dalla registrazione della nota di accredito (netto e imposta sono proporzionati, solo il netto è registrato in prfatt)
					strSQL = "INSERT INTO princpag(codditt, rxp_datreg, rxp_numreg, rxp_rigareg, rxp_dtincp, rxp_datregr, rxp_numregr, rxp_rigaregr, rxp_conto, rxp_tipork, rxp_alfdoc, rxp_numdoc, rxp_datdoc, rxp_totincpag, rxp_impdoc, rxp_compens, rxp_nonsogg, rxp_iva, rxp_ritenut, rxp_perrite, rxp_percomp, rxp_7annoc, rxp_progrreg, rxp_concasban, rxp_desconcb, rxp_impcterzi, rxp_impcasban) VALUES("
					
					' Each invoice amount is scaled by the note's net over the invoice's net. For
					' example, an invoice with totdoc 1200 and ritenut 200 has a net of 1000, and
					' a note with totdoc 600 and ritenut 100 has a net of 500, so rxp_impdoc =
					' round(1200 * 500 / 1000, 2) = 600.
					With dtbTp.Rows(0)
						dblImponib = ArrDbl(NTSCDec(dtrTm.Item("tm_totdoc")) - NTSCDec(dtrTm.Item("tm_ritenut")), TrovaNdec(0))
						dblTotnetto = ArrDbl(NTSCDec(.Item("tm_totdoc")) - NTSCDec(.Item("tm_ritenut")), TrovaNdec(0))
						dblImpaccon = ArrDbl(NTSCDec(.Item("tm_imposta_1")) + NTSCDec(.Item("tm_imposta_2")) + NTSCDec(.Item("tm_imposta_3")) + NTSCDec(.Item("tm_imposta_4")) + NTSCDec(.Item("tm_imposta_5")) + NTSCDec(.Item("tm_imposta_6")) + NTSCDec(.Item("tm_imposta_7")) + NTSCDec(.Item("tm_imposta_8")), TrovaNdec(0))
						
						' The row is written under the note's own registration, while rxp_datregr
						' and rxp_numregr point to the invoice's tm_datregef and tm_numregef.
						' rxp_desconcb is a blank, rxp_impcasban is 0, and rxp_impcterzi repeats
						' the proportional nonsogg.
						strSQL = strSQL & CStrSQL(strDitta) & ", " & CDataSQL(strDatreg) & ", " & lNumreg & ", 1, " & CDataSQL(strDatreg) & ", " & CDataSQL(NTSCDate(.Item("tm_datregef"))) & ", " & NTSCInt(.Item("tm_numregef")) & ", 1, " & NTSCInt(dtrTm.Item("tm_conto")) & ", 2, " & CStrSQL(.Item("tm_serie")) & ", " & NTSCInt(.Item("tm_numdoc")) & ", " & CDataSQL(NTSCDate(.Item("tm_datdoc"))) & ", " & CDblSQL(dblImponib) & ", round(" & CDblSQL(NTSCDec(.Item("tm_totdoc"))) & " * " & CDblSQL(dblImponib) & " / " & CDblSQL(dblTotnetto) & ", 2), round(" & CDblSQL(ArrDbl(NTSCDec(.Item("tm_compens")) + NTSCDec(.Item("tm_totaccscal")), TrovaNdec(0))) & " * " & CDblSQL(dblImponib) & " / " & CDblSQL(dblTotnetto) & ", 2), round(" & CDblSQL(NTSCDec(.Item("tm_nonsogg"))) & " * " & CDblSQL(dblImponib) & " / " & CDblSQL(dblTotnetto) & ", 2), round(" & CDblSQL(dblImpaccon) & " * " & CDblSQL(dblImponib) & " / " & CDblSQL(dblTotnetto) & ", 2), round(" & CDblSQL(NTSCDec(.Item("tm_ritenut"))) & " * " & CDblSQL(dblImponib) & " / " & CDblSQL(dblTotnetto) & ", 2), " & CDblSQL(NTSCDec(dtrTm.Item("tm_perrite"))) & ", " & CDblSQL(NTSCDec(dtrTm.Item("tm_percomp"))) & ", " & dtrTm.Item("tm_annoc").ToString & ", " & "0, " & lContoCorr & ", " & "' ', round(" & CDblSQL(NTSCDec(.Item("tm_nonsogg"))) & " * " & CDblSQL(dblImponib) & " / " & CDblSQL(dblTotnetto) & ", 2), " & "0" & ")"
					End With
					
					Call Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
					
					'aggiorna il totale incassato della fattura aggiungendo l'importo proporzionato della nota di accredito
					dblTotnetto = ArrDbl(NTSCDec(dtrTm.Item("tm_totdoc")) - NTSCDec(dtrTm.Item("tm_ritenut")), TrovaNdec(0))
					
					' The CASE uses the pre-update rx_nettoinc plus the note's net, so the
					' invoice's closing flag reflects the new collected total.
					strSQL = "UPDATE prfatt" & " SET rx_nettoinc = rx_nettoinc + " & CDblSQL(dblTotnetto) & ", rx_flchiu = CASE WHEN rx_nettoinc + " & CDblSQL(dblTotnetto) & " >= rx_netto THEN 'S' ELSE 'N' END" & " WHERE codditt = " & CStrSQL(strDitta) & " AND rx_datreg = " & CDataSQL(NTSCDate(dtbTp.Rows(0).Item("tm_datregef"))) & " AND rx_numreg = " & NTSCInt(dtbTp.Rows(0).Item("tm_numregef")) & " AND rx_rigareg = 1"
					
					Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
					
					dtbTp.Clear()
					
				End If
				
				' The reversal for type "2" is complete here, and a document without a payment
				' registration needs no princpag row.
				If lNumregInc = 0 Then Return True
				
				' Only non-"2" documents get a payment row. It is stored under lNumregInc and
				' refers back to the document's registration lNumreg.
				If NTSCStr(dtrTm.Item("tm_tipork")) <> "2" Then
					
					'legge i dati del contoclie per scoprire se per caso è un conto corrente bancario
					ValCodiceDb(lContoCorr.ToString, strDitta, "ANAGRA", "N", strDescrCB, Nothing, "", "", "")
					
					'è una nota di credito normale o è una nota di accredito per storno note di addebito: inserisce la prima scadenza
					strSQL = "INSERT INTO princpag(codditt, rxp_datreg, rxp_numreg, rxp_rigareg, rxp_dtincp, rxp_datregr, rxp_numregr, rxp_rigaregr, rxp_conto, rxp_tipork, rxp_alfdoc, rxp_numdoc, rxp_datdoc, rxp_totincpag, rxp_impdoc, rxp_compens, rxp_nonsogg, rxp_iva, rxp_ritenut, rxp_perrite, rxp_percomp, rxp_7annoc, rxp_progrreg, rxp_concasban, rxp_desconcb, rxp_impcterzi, rxp_impcasban) VALUES("
					
					' Full settlement copies the document amounts unscaled. rxp_impcasban always
					' takes tm_pagato.
					If ArrDbl(NTSCDec(dtrTm.Item("tm_totdoc")) - NTSCDec(dtrTm.Item("tm_ritenut")) - NTSCDec(dtrTm.Item("tm_abbuono")) - NTSCDec(dtrTm.Item("tm_pagato")), TrovaNdec(0)) = 0 Then
						strSQL = strSQL & CStrSQL(strDitta) & ", " & CDataSQL(strDatreg) & ", " & lNumregInc & ", 1, " & CDataSQL(strDatreg) & ", " & CDataSQL(strDatreg) & ", " & lNumreg & ", 1, " & NTSCInt(dtrTm.Item("tm_conto")) & ", 1, " & CStrSQL(dtrTm.Item("tm_serie")) & ", " & dtrTm.Item("tm_numdoc").ToString & ", " & CDataSQL(NTSCDate(dtrTm.Item("tm_datdoc"))) & ", " & CDblSQL(ArrDbl(NTSCDec(dtrTm.Item("tm_totdoc")) - NTSCDec(dtrTm.Item("tm_ritenut")), TrovaNdec(0))) & ", " & CDblSQL(NTSCDec(dtrTm.Item("tm_totdoc"))) & ", " & CDblSQL(ArrDbl(NTSCDec(dtrTm.Item("tm_compens")) + NTSCDec(dtrTm.Item("tm_totaccscal")), TrovaNdec(0))) & ", " & CDblSQL(NTSCDec(dtrTm.Item("tm_nonsogg"))) & ", " & CDblSQL(dblImpaccon) & ", " & CDblSQL(NTSCDec(dtrTm.Item("tm_ritenut"))) & ", " & CDblSQL(NTSCDec(dtrTm.Item("tm_perrite"))) & ", " & CDblSQL(NTSCDec(dtrTm.Item("tm_percomp"))) & ", " & dtrTm.Item("tm_annoc").ToString & ", " & "0, " & lContoCorr & ", " & CStrSQL(strDescrCB) & ", " & CDblSQL(NTSCDec(dtrTm.Item("tm_nonsogg"))) & ", " & CDblSQL(NTSCDec(dtrTm.Item("tm_pagato"))) & ")"
					Else
						
						' A partial payment scales the amounts by paid-plus-write-off over the
						' net. For example, totdoc 1200, ritenut 200 and pagato 400 give a ratio
						' of 400 / 1000, so rxp_impdoc = 480.
						dblImponib = ArrDbl(NTSCDec(dtrTm.Item("tm_abbuono")) + NTSCDec(dtrTm.Item("tm_pagato")), TrovaNdec(0))
						dblTotnetto = ArrDbl(NTSCDec(dtrTm.Item("tm_totdoc")) - NTSCDec(dtrTm.Item("tm_ritenut")), TrovaNdec(0))
						
						' Here the account description is padded with a space and cut to 30
						' characters before it is quoted.
						strSQL = strSQL & CStrSQL(strDitta) & ", " & CDataSQL(strDatreg) & ", " & lNumregInc & ", 1, " & CDataSQL(strDatreg) & ", " & CDataSQL(strDatreg) & ", " & lNumreg & ", 1, " & NTSCInt(dtrTm.Item("tm_conto")) & ", 1, " & CStrSQL(dtrTm.Item("tm_serie")) & ", " & dtrTm.Item("tm_numdoc").ToString & ", " & CDataSQL(NTSCDate(dtrTm.Item("tm_datdoc"))) & ", " & CDblSQL(dblImponib) & ", round(" & CDblSQL(NTSCDec(dtrTm.Item("tm_totdoc"))) & " * " & CDblSQL(dblImponib) & " / " & CDblSQL(dblTotnetto) & ", 2), round(" & CDblSQL(ArrDbl(NTSCDec(dtrTm.Item("tm_compens")) + NTSCDec(dtrTm.Item("tm_totaccscal")), TrovaNdec(0))) & " * " & CDblSQL(dblImponib) & " / " & CDblSQL(dblTotnetto) & ", 2), round(" & CDblSQL(NTSCDec(dtrTm.Item("tm_nonsogg"))) & " * " & CDblSQL(dblImponib) & " / " & CDblSQL(dblTotnetto) & ", 2), round(" & CDblSQL(dblImpaccon) & " * " & CDblSQL(dblImponib) & " / " & CDblSQL(dblTotnetto) & ", 2), round(" & CDblSQL(NTSCDec(dtrTm.Item("tm_ritenut"))) & " * " & CDblSQL(dblImponib) & " / " & CDblSQL(dblTotnetto) & ", 2), " & CDblSQL(NTSCDec(dtrTm.Item("tm_perrite"))) & ", " & CDblSQL(NTSCDec(dtrTm.Item("tm_percomp"))) & ", " & dtrTm.Item("tm_annoc").ToString & ", " & "0, " & lContoCorr & ", " & CStrSQL(Left(strDescrCB & " ", 30)) & ", " & "round(" & CDblSQL(NTSCDec(dtrTm.Item("tm_nonsogg"))) & " * " & CDblSQL(dblImponib) & " / " & CDblSQL(dblTotnetto) & ", 2), " & CDblSQL(NTSCDec(dtrTm.Item("tm_pagato"))) & ")"
					End If
					
					Call Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
				End If
			End If
			
			Return True
			
		Catch Exc As System.Exception

			' Wraps the error together with the last SQL text built for diagnostics.
			Throw New NTSException(GestError(Exc, Me, strSQL, oApp.InfoError, "", False))

		Finally

			' Runs on every exit path, including the early returns.
			dtbTp.Clear()

		End Try
		
	End Function
	
End Class
