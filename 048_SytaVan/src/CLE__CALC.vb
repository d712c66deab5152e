' Drives LibreOffice/OpenOffice Calc through COM automation to fill a balance-sheet workbook with
' account balances. ApriCalc opens the file hidden and binds the named sheets. PreparaFile then
' copies a three-column template block (columns 7–9) into a target column on each sheet and
' records that column in lColAtt, lColPas, lColOrd and lColCE. InserisciSaldo writes each balance
' into the row whose first-column text matches a marker. ChiudiCalc saves the workbook back to the
' same path in Excel 97 format, closes it and kills the soffice.bin process ApriCalc detected as
' newly started. Sheet handles, column indexes, nMaxExcelRow and strPid are shared fields, so the
' calls must come in that order.
Imports System
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLDCGBICE
Imports System.Data
Imports System.Data.SqlClient

Public Class CLE__CALC
	Inherits CLE__BASN

#Region " Data Member"
	Public oCldBice As CLDCGBICE
	
	Public xContext As Object 
	Public xDesktop As Object
	Public xCalc As Object
	
	''' <summary>
	''' Sheet handles bound by ApriCalc; they stay Nothing until ApriCalc succeeds.
	''' </summary>
	Public oSheetAttività As Object = Nothing
	Public oSheetPassività As Object = Nothing
	Public oSheetContoEco As Object = Nothing
	Public oSheetContidOr As Object = Nothing
	''' <summary>
	''' ApriCalc sets this False when the "Conti d'Ordine" sheet is absent, and PreparaFile then
	''' skips that sheet entirely.
	''' </summary>
	Public bContiOr As Boolean = true

	''' <summary>
	''' Zero-based column where PreparaFile placed the block on each sheet; InserisciSaldo writes
	''' balances into it.
	''' </summary>
	Public lColAtt As Integer = 0
	Public lColPas As Integer = 0
	Public lColCE As Integer = 0
	Public lColOrd As Integer = 0
	''' <summary>
	''' Last row copied and scanned; it is 0 until PreparaFile sets it from its argument.
	''' </summary>
	Public nMaxExcelRow As Integer = 0
	
	''' <summary>
	''' Path as passed to ApriCalc, backslashes kept; ChiudiCalc saves back to it.
	''' </summary>
	Public strFileName As String = ""

	''' <summary>
	''' Holds either a dash-wrapped list of soffice.bin ids that already existed (e.g. "-12-40-") or
	''' the single id of a newly started one; only the latter is killed by ChiudiCalc.
	''' </summary>
	Public strPid As String = "-"
#End Region

#Region " Metodi"

	'---------------------------------------------------------------------------------------
	Public Overridable Function Init2(ByRef App as CLE__APP, oBice as CLDCGBICE ) as Boolean
	    oApp = App
		oCldBice = oBice
		Return True
	End Function
	
	'---------------------------------------------------------------------------------------
	Public Overridable Function ApriCalc( strFile as string ) as Boolean
   
		Dim typeServiceManager As Type = Nothing
		
		Dim argsdesktop() As Object
		
		Try
			Try
			
				strFileName = strFile
				strFile = strFile.Replace("\","/")
				
				' Snapshot of soffice.bin processes running before the service manager is created,
				' used below to spot the new one.
				strPid = "-"
				Dim ps() As System.Diagnostics.Process = System.Diagnostics.Process.GetProcessesByName("soffice.bin")
				For Each p As System.Diagnostics.Process In ps
					strPid = strPid & p.Id & "-"
				Next
				
				'apro servizio calc
				typeServiceManager = Type.GetTypeFromProgID("com.sun.star.ServiceManager")
				' Fails early when the UNO ServiceManager ProgID is not registered on the machine.
				If typeServiceManager Is Nothing Then
					Throw New NTSException(oApp.Tr(me,130681343062610255,"ATTENZIONE: LibreOffice/OpenOffice non installato. Non sarà possibile convertire il file .ODT in PDF"))
				End If
				
				typeServiceManager = Type.GetTypeFromProgID("com.sun.star.ServiceManager")
				xContext = Activator.CreateInstance(typeServiceManager)
				xDesktop = xContext.GetType().InvokeMember("createInstance", System.Reflection.BindingFlags.InvokeMethod, Nothing, xContext, New Object() {"com.sun.star.frame.Desktop"})
				
				' The first soffice.bin whose id is not in the snapshot is taken as the one
				' started here: snapshot "-12-40-" with processes 12, 40 and 57 running gives
				' strPid "57". If none is new, the list stays and the next line clears it to "".
				For Each p As System.Diagnostics.Process In System.Diagnostics.Process.GetProcessesByName("soffice.bin")
					If Not strPid.Contains("-" & p.Id & "-") Then
						strPid = p.Id
						Exit For
					End If
				Next	
				If strPid.StartsWith("-") Then strPid = ""
				
				argsdesktop = New Object(0) {}

				' A single PropertyValue Hidden=True makes loadComponentFromURL open the document
				' without a visible window.
				argsdesktop(0) = xContext.Bridge_GetStruct("com.sun.star.beans.PropertyValue")
				argsdesktop(0).Name = "Hidden"
				argsdesktop(0).Value = True

				xCalc = xDesktop.loadComponentFromURL("file:///" & strFile, "_blank", 0, argsdesktop)
				If xCalc Is Nothing Then
					Throw New NTSException(oApp.Tr(me,129875221675490747,"Impossibile aprire il file '|" & strFileName & "|', oppure il file è bloccato. Provare ad aprirlo e salvarlo direttamente da dentro CALC"))
				End If

				' Probes the sheet collection so a document without sheets gets its own message
				' before the sheet lookups.
				Try
					xCalc.getSheets()
				Catch ex As Exception 
					Throw New NTSException(oApp.Tr(me,129875223334227173,"Impossibile accedere ai fogli di lavoro nel documento |" & strFileName & "|."))
				End Try

				Try
					'file con fogli
					oSheetAttività = xCalc.Sheets.getByName("Attività")
				Catch ex As Exception 
					Throw New NTSException(oApp.Tr(me,128287314303796000,"Impossibile accedere al foglio 'Attività' nella cartella di lavoro di Calc |" & strFileName & "|."))
				End Try

				Try
					oSheetPassività = xCalc.Sheets.getByName("Passività")
				Catch ex As Exception 
					Throw New NTSException(oApp.Tr(me,129875982162214162,"Impossibile accedere al foglio 'Passività' nella cartella di lavoro di Calc |" & strFileName & "|."))
				End Try
				
				Try
					oSheetContoEco = xCalc.Sheets.getByName("Conto economico")
				Catch ex As Exception 
					Throw New NTSException(oApp.Tr(me,128287819799816000,"Impossibile accedere al foglio 'Conto Economico' nella cartella di lavoro di Calc |" & strFileName & "|."))
				End Try
			
				' A missing order-accounts sheet is tolerated; bContiOr records whether it exists.
				Try
					bContiOr = True
					oSheetContidOr = xCalc.Sheets.getByName("Conti d'Ordine")
				Catch ex As Exception 
					bContiOr = False
				End Try
			
			Catch ex As Exception 
				' Every failure above, including the specific messages, is rewrapped with this
				' generic text followed by the inner message.
				Throw New NTSException(oApp.Tr(me,128287314843556000,"LibreOffice/OpenOffice Calc non trovato o non installato correttamente nel sistema." & vbCrLf & "Errore specifico: ") & ex.Message)
			End Try
			
			Return True
		
		Catch ex As Exception
			' Best-effort shutdown after a failure; errors from terminate are swallowed so the
			' original error is the one reported.
			Try
				System.Threading.Thread.Sleep (100)
				xDesktop.terminate()
			Catch
			End Try
			
			Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
		End Try
	End Function

	'---------------------------------------------------------------------------------------
	Public Overridable Function ChiudiCalc() as Boolean

		Dim args() As Object
		
		Try 
			' The "MS Excel 97" filter means the file is always written in .xls format, whatever
			' format it was opened in.
			args = New Object(0) {}
			
			args(0) = xContext.Bridge_GetStruct("com.sun.star.beans.PropertyValue")
			args(0).Name = "FilterName"
			args(0).Value = "MS Excel 97"
			
			Try
				' Overwrites the file opened by ApriCalc. The nested Finally blocks make the close
				' and the process kill run even when the save throws, while the save error still
				' reaches the outer Catch.
				xCalc.storeAsURL("file:///" & strFileName.Replace("\","/") ,args)
			Finally
				Try
					xCalc.close(False)
				Finally
					xCalc = Nothing
					
					' Kills only a single id recorded by ApriCalc; a snapshot list (starting with
					' "-") or "" means no new process was identified.
					If Not strPid.StartsWith("-") And strPid <> "" Then
						System.Diagnostics.Process.GetProcessById(strPid).Kill()
					End If
				End Try
			End Try
			
			xDesktop = Nothing
		
			xContext = nothing

			Return True
		
		Catch ex As Exception
			' GestErrorCallThrow chooses between throwing and raising a remote event; in the
			' second case the function returns its default False.
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
		
	End Function

	'---------------------------------------------------------------------------------------
	Public Overridable Function PrelevaTestoCella( ByRef oFoglio As Object , ByVal nCol As Integer, ByVal nRow As Integer, byRef oValue As Object, ByRef strType As String) as Boolean
		Dim oCella as Object = Nothing
		Try
			
			' Column and row are zero-based positions.
			oCella = oFoglio.getCellByPosition(nCol,nRow)
			Dim tipo As String = oCella.Type.ToString
			
			' Only the type texts "0" to "3" are handled; any other leaves strType and oValue as
			' the caller passed them, so a reused variable can keep the previous cell's result.
			Select Case tipo
				Case "0"
					strType = "EMPTY"
					oValue = Nothing
				Case "1"
					strType = "VALUE"
					oValue = oCella.getValue
				Case "2"
					strType = "TEXT"
					oValue = oCella.getFormula
				Case "3"
					strType = "FORMULA"
					oValue = oCella.getFormula
			End Select
			
			Return True
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Function
	
	Public Overridable Function InserisciTestoCella( ByRef oFoglio As Object , ByVal nCol As Integer, ByVal nRow As Integer, oValue As Object ) as Boolean
		
		Dim oCella as Object = Nothing
		Try
		
			oCella = oFoglio.getCellByPosition(nCol,nRow)
			
			' Values whose runtime type name contains "String" go through setFormula, so text
			' starting with "=" becomes a formula; anything else is converted with NTSCDec and
			' stored as a number. A Nothing value throws here.
			If oValue.GetType.ToString.IndexOf("String")>-1 Then
				oCella.setFormula(oValue.ToString)
			Else
				oCella.setValue(NTSCDec(oValue))
			End If
			
			Return True
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		
		End Try
		
	End Function

	''' <summary>
	''' With nColonna -1 the block is appended after the last used column; otherwise it starts at
	''' 3*(nColonna-1)+7, so 1 gives 7, 2 gives 10 and 3 gives 13, one three-column block per
	''' period.
	''' </summary>
	Public Overridable Function PreparaFile(nColonna as Integer, strDatfin as string, nMaxExcelRows as integer, bResetColonne as boolean) as Boolean
		'qua in base al parametro "nColonna" a -1 sarà aggiunta la colonna della data fine esercizio
		Dim nCol As Integer = 0
		Dim i As Integer = 0
		Dim oValue As Object = Nothing
		Dim strType As String = ""
		
		Try
			' Must be set before InserisciCelleSaldi runs, because it bounds the copied template
			' range.
			nMaxExcelRow = nMaxExcelRows
		
			'ATTIVO
			If nColonna=-1 Then
				AccodaCelleSaldi(0, nCol)
				' The "Del <date>" header goes in row 5, one column right of the block start.
				If Not InserisciTestoCella(oSheetAttività,nCol+1,5,"Del " & strDatfin) Then Return False
				lColAtt = nCol
			Else
				nCol = 3*(nColonna-1)+7
				InserisciCelleSaldi(0, nCol)
				If Not InserisciTestoCella(oSheetAttività,nCol+1,5,"Del " & strDatfin) Then Return False
				lColAtt = nCol
			End If

			'PASSIVO
			If nColonna=-1 Then
				AccodaCelleSaldi(1, nCol)
				If Not InserisciTestoCella(oSheetPassività,nCol+1,5,"Del " & strDatfin) Then Return False
				lColPas = nCol
			Else
				nCol = 3*(nColonna-1)+7
				InserisciCelleSaldi(1, nCol)
				If Not InserisciTestoCella(oSheetPassività,nCol+1,5,"Del " & strDatfin) Then Return False
				lColPas = nCol
			End If

			'ORDINE
			If bContiOr Then
				If nColonna=-1 Then
					' nCol still holds the previous sheet's column here and is what
					' AccodaCelleSaldi keeps if its scan finds no empty column.
					AccodaCelleSaldi(2, nCol)
					If Not InserisciTestoCella(oSheetContidOr,nCol+1,5,"Del " & strDatfin) Then Return False
					lColOrd = nCol
				Else
					nCol = 3*(nColonna-1)+7
					InserisciCelleSaldi(2, nCol)
					If Not InserisciTestoCella(oSheetContidOr,nCol+1,5,"Del " & strDatfin) Then Return False
					lColOrd = nCol
				End If
			End If
			
			'CONTO ECONOMICO
			If nColonna=-1 Then
				AccodaCelleSaldi(3, nCol)
				If Not InserisciTestoCella(oSheetContoEco,nCol+1,5,"Del " & strDatfin) Then Return False
				lColCE = nCol
			Else
				nCol = 3*(nColonna-1)+7
				InserisciCelleSaldi(3, nCol)
				If Not InserisciTestoCella(oSheetContoEco,nCol+1,5,"Del " & strDatfin) Then Return False
				lColCE = nCol
			End If

			' Zeroes each numeric cell of the recorded column from row 7 to nMaxExcelRow, clearing
			' values copied from the template while leaving text and formula cells as they are.
			If bResetColonne Then
				For i = 7 To nMaxExcelRow
					PrelevaTestoCella(oSheetAttività,lColAtt,i,oValue,strType)
					If strType = "VALUE" Then
						InserisciTestoCella(oSheetAttività,lColAtt,i,NTSCDec(0))
					End If
				
					PrelevaTestoCella(oSheetPassività,lColPas,i,oValue,strType)
					If strType = "VALUE" Then
						InserisciTestoCella(oSheetPassività,lColPas,i,NTSCDec(0))
					End If

					If bContiOr Then
						PrelevaTestoCella(oSheetContidOr,lColOrd,i,oValue,strType)
						If strType = "VALUE" Then
							InserisciTestoCella(oSheetContidOr,lColOrd,i,NTSCDec(0))
						End If
					End If
					
					PrelevaTestoCella(oSheetContoEco,lColCE ,i,oValue,strType)
					If strType = "VALUE" Then
						InserisciTestoCella(oSheetContoEco,lColCE ,i,NTSCDec(0))
					End If
	
				Next
			
			End If	

			Return True

		Catch ex As Exception
			Try
				System.Threading.Thread.Sleep (100)
				xDesktop.terminate()
			Catch 
			End Try
			
			Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
		
		End Try
		
	End Function


	''' <summary>
	''' Scans row 4 from column 7 to 100 for the first cell whose text is empty and returns that
	''' column through nColTmp; if none is empty, nColTmp keeps the caller's value. The template is
	''' then copied there.
	''' </summary>
	Public Overridable Sub AccodaCelleSaldi(nFoglio As Integer, ByRef nColTmp as Integer)
		Dim oSheet As Object = Nothing
		Dim i As Integer = 0
		Dim oValue As Object = Nothing
		Dim strType As String = ""
		Try
			Select Case nFoglio
				Case 0
					oSheet = oSheetAttività
				Case 1
					oSheet = oSheetPassività
				Case 2
					oSheet = oSheetContidOr
				Case 3
					oSheet = oSheetContoEco
			End Select
			
			For i = 7 To 100
				PrelevaTestoCella(oSheet,i,4,oValue,strType)
				' Numeric cells convert to non-empty text, so only empty cells stop the scan.
				If NTSCStr(oValue) = "" Then
					nColTmp = i
					Exit For	
				End If
			Next
			
			InserisciCelleSaldi(nFoglio, nColTmp)

		Catch ex As Exception
			Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
		End Try

	End Sub

	''' <summary>
	''' nFoglio 0–3 selects Attività, Passività, Conti d'Ordine and Conto economico; any other
	''' number leaves oSheet Nothing and the first sheet call throws.
	''' </summary>
	Public Overridable Sub InserisciCelleSaldi(nFoglio As Integer, ByVal nPos as Integer)

		Dim oSheet As Object = Nothing
		Dim oRicop As Object = Nothing
		Dim oDest As Object = Nothing

		Dim nRow As Integer = 0
		Dim nCol As Integer = 0
		
		Dim oAddr As Object
		Dim oAddr2 As Object
		
		Dim oValue As Object = Nothing
		Dim strType As String = ""
		
		Try
			Select Case nFoglio
				Case 0
					oSheet = oSheetAttività
				Case 1
					oSheet = oSheetPassività
				Case 2
					oSheet = oSheetContidOr
				Case 3
					oSheet = oSheetContoEco
			End Select
			
			' The template is columns 7–9 from row 0 to nMaxExcelRow; copyRange places it with its
			' top-left cell at (nPos, 0), overwriting what is there. With nColonna 1 the block is
			' copied onto itself.
			oRicop = oSheet.getCellRangeByPosition(7, 0, 9, nMaxExcelRow)
			oAddr = oRicop.getRangeAddress
	
			oDest = oSheet.getCellByPosition(nPos, 0)
			oAddr2 = oDest.getCellAddress
			
			oSheet.copyRange(oAddr2, oAddr)
			
			'' NOTA: colonna vuota
			oSheet.getColumns.getByIndex(nPos).IsVisible = False
			' The "." in row 4 makes AccodaCelleSaldi treat this column as used on later scans, so
			' the next append lands further right.
			InserisciTestoCella(oSheet,nPos,4,".")
			
		Catch ex As Exception
			Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
		End Try

	End Sub

	''' <summary>
	''' Finds the first row from 1 to nMaxExcelRow whose column-0 text equals strMarcatore ignoring
	''' case, and writes dSaldo into the section's recorded column. A missing marker is not an
	''' error: the function returns True and strErr carries a translated message. A section text
	''' matching no case leaves oSheet Nothing and the lookup throws.
	''' </summary>
	Public Overridable Function InserisciSaldo(strSez as string, strMarcatore as String, dSaldo as Decimal, bArrotondaImporti As Boolean, byref strErr as String) as Boolean

		Dim nRow As Integer = 0
		Dim oSheet As Object = Nothing
		Dim oValue As Object = Nothing
		Dim strType As String = ""
		
		Dim bTrovato As Boolean = False
		Dim nColSaldo As Integer = lColAtt
		
		Try

			strErr = ""

			Select Case strSez
				Case "ATTIVITA'"
					oSheet = oSheetAttività
					nColSaldo = lColAtt
				Case "PASSIVITA'"
					oSheet = oSheetPassività
					nColSaldo = lColPas
				Case "CONTO D'ORDINE'"
					oSheet = oSheetContidOr
					nColSaldo = lColOrd
				Case "CONTO ECONOMICO"
					oSheet = oSheetContoEco
					nColSaldo = lColCE
			End Select
		
			' Row 0 is never searched, and only the first matching row receives the balance.
			For nRow = 1 To nMaxExcelRow
				PrelevaTestoCella(oSheet,0,nRow,oValue,strType)
				If NTSCStr(oValue).ToLower = strMarcatore.ToLower Then
					If bArrotondaImporti Then
						' The balance is written to the data column of the chosen sheet. Math.Round
						' rounds halves to even by default, so 2.5 becomes 2 and 3.5 becomes 4.
						InserisciTestoCella(oSheet,nColSaldo,nRow, Math.Round((NTSCDec(dSaldo)),0))
					Else
						InserisciTestoCella(oSheet,nColSaldo,nRow, NTSCDec(dSaldo))
					End If
					bTrovato=True
					Exit For
				End If
			Next
			If Not bTrovato Then
				strErr=oApp.Tr(me,128287894815910000, "Foglio |'" & strSez & "'|: impossibile trovare il riferimento |'" & strMarcatore & "'| nel foglio di Excel. Saldo |" & dSaldo.ToString(oApp.FormatImporti) & "| non esportato.")
			End If
			Return True
		Catch ex As Exception
			Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
		End Try

	End Function
	

#End Region


End Class
