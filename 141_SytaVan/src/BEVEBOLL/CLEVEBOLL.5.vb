' Prepares and corrects sales and purchase documents held in the shared header (dttET), line
' (dttEC) and extra-header (dttETC) tables. One method clears the collection-expense flag when the
' amount still to pay is only those expenses. NuovoDocumento runs checks before calling the base
' class to create the record, then fills defaults and decides whether the number differs from the
' numbering. NuovoDocDaImportExport loads an existing document, marks it as new and can
' recalculate its rows. The numbering comparison uses the same type-to-series mapping in both.
Imports System.Data.OleDb
Imports System.Threading
Imports System.Math
Imports System.Drawing
Imports Microsoft.VisualBasic
Imports SytaVan.CLN__STD
Imports SytaVan.CLDUTIWF
Imports SytaVan.CLDCOMME
Imports SytaVan.CLDMGDOCU
Imports SytaVan.CLDBFLUSS
Imports SytaVan.NTSCalc
Imports SytaVan.CLE__TIPORECIMPOSTA
Imports SytaVan.CLDDOCLE
Imports SytaVan.CLDVEPNFA
Imports SytaVan.CLDVEFDIN
Imports SytaVan.CLDVDIFFE
Imports SytaVan.CLDDBGEST
'
Partial Public Class CLEVEBOLL
	Inherits CLEMGDOCU
	'
	'
	'
	'
	'
	'
	Public Overridable Function CorreggiFlagSpeIncSuFatture0() As Boolean
		Try
			' Only types A, S, D, F and P are checked; any other type returns True with the header
			' unchanged.
			Dim strTipork As String = NTSCStr(dttET.Rows(0)!et_tipork)
			Select Case strTipork
				Case "A", "S", "D", "F", "P"
					If bNoAddSpeIncSuFattZero AndAlso NTSCStr(dttET.Rows(0)!et_flspinc) = "S" Then
						Dim dTotale As Decimal = NTSCDec(dttET.Rows(0)!et_totdoc) - NTSCDec(dttET.Rows(0)!et_totomag)
						' Amount still due, for example totdoc 110, totomag 0, pagato 100, pagato2
						' 0, resto 0, abbuono 0 gives 10.
						Dim dDaPagare As Decimal = dTotale - NTSCDec(dttET.Rows(0)!et_pagato) - NTSCDec(dttET.Rows(0)!et_pagato2) + NTSCDec(dttET.Rows(0)!et_resto) - NTSCDec(dttET.Rows(0)!et_abbuono)
						Dim dSpeinc As Decimal = NTSCDec(dttET.Rows(0)!et_speinc)
						' Expenses are grossed up with VAT when the global option is off or the
						' document is not in scorporo mode (et_scorpo = "N"); otherwise the stored
						' amount is compared as it is.
						If Not oApp.oGvar.SpesePiedeIvateDocScorporo OrElse NTSCStr(dttET.Rows(0)!et_scorpo) = "N" Then
							Dim nCodivaSpese As Integer = nPeveIvaInc
							' et_codese, when non-zero, overrides the default expense VAT code
							' from nPeveIvaInc.
							If NTSCInt(dttET.Rows(0)!et_codese) <> 0 Then nCodivaSpese = NTSCInt(dttET.Rows(0)!et_codese)
							If oApp.oGvar.IvaSpeseIncassoDaImponibMaggiore Then
								Dim nCodivaMagg As Integer = 0
								Dim oGroup As New CLEGROUPBY
								Dim dttGroup As New DataTable
								' Groups lines by VAT code with summed value, then walks them from
								' highest taxable amount down and takes the first code whose rate
								' is non-zero, so exempt codes are skipped; if none qualifies the
								' earlier code stays.
								If oGroup.NTSGroupBy(dttEC, dttGroup, "ec_codiva AS CODIVA, SUM(ec_valore) AS IMPONIBILE", "", "ec_codiva") Then
									For Each dtrT As DataRow In dttGroup.Select("", "IMPONIBILE DESC")
										If oCldBoll.AliquotaIva(NTSCInt(dtrT!CODIVA)) <> 0 Then
											nCodivaMagg = NTSCInt(dtrT!CODIVA)
											Exit For
										End If
									Next
								End If
								If nCodivaMagg <> 0 Then nCodivaSpese = nCodivaMagg
							End If
							' For example expenses 2.00 at a 22% rate become 2.44, rounded to the
							' decimals returned by TrovaNdec(0).
							dSpeinc = ArrDbl(dSpeinc + oCldBoll.CalcolaIva(dSpeinc, nCodivaSpese, oCldBoll.TrovaNdec(0)), oCldBoll.TrovaNdec(0))
						End If
						' Exact Decimal equality: when the only amount left to pay is the expense
						' itself, the flag is cleared to "N".
						If dDaPagare = dSpeinc Then dttET.Rows(0)!et_flspinc = "N"
					End If
			End Select
			Return True
		Catch ex As Exception
			' After GestErr the function ends without a Return, so it yields False.
			GestErr(ex, Me, "")
		End Try
	End Function
	'
	Public Overridable Function CalcolaTipoProgNuma(ByVal strTipoProgSel As String) As String
		Return oCldBoll.CalcolaTipoProgNuma(strTipoProgSel)
	End Function
	'
	Public Overrides Function NuovoDocumento(ByVal strDitta As String, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal strModello As String) As Boolean
		Dim i As Integer = 0
		Dim dttTmp As New DataTable
		Try
			Dim nProponiControp As Integer
			Dim strTipoNuma As String
			Dim evnt As NTSEventArgs

			If Not oFirma Is Nothing Then oFirma.Dispose()
			oFirma = Nothing
			strDesFirma = ""

			' The value 9 is the default passed when the setting is absent, so the user is asked
			' only when it was never saved and GetRecordTestmag returns False; answering yes
			' stores -1.
			nProponiControp = NTSCInt(oCldDocu.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "ProponiContropVendit", "0", " ", "9"))
			If nProponiControp = 9 Then
				If Not oCldBoll.GetRecordTestmag(strDittaCorrente) Then
					evnt = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 133135779326004921, "Attenzione!" & vbCrLf & "Non è settata l'opzione di registro: BSVEBOLL\OPZIONI\ProponiContropVendit. " & vbCrLf & "Tale opzione consente di proporre sui documenti ricevuti intestati a 'clienti', quali ad es. i resi da clienti, la contropartita vendite al posto della contropartita acquisti." & vbCrLf & "Attivare questa opzione?"))
					MyBase.ThrowRemoteEvent(evnt)
					If evnt.RetValue = "YES" Then oCldDocu.SaveSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "ProponiContropVendit", "-1", " ", False, False, False)
				End If
			End If

			' Each of the following checks sends a message event and refuses creation by returning
			' False.
			If Not CType(oCleComm, CLELBMENU).GPVDiscCheckSerieAbilitata(strDitta, strSerie) Then
				MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129957197706875667, "La serie '|" & strSerie & "|' non può essere usata in base ai vincoli di Gestione Punti Vendita in Modalità Disconnessa.")))
				Return False
			End If

			If Not CType(oCleComm, CLELBMENU).CheckSerieStabAbilitata(strDitta, dtoGestStab, strTipoDoc, nAnno, strSerie) Then
				MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132604506532289391, "La serie '|" & strSerie & "|' non è abilitata con lo stabilimento " & dtoGestStab.nCodStab & " di lavoro.")))
				Return False
			End If

			If oCldBoll.EsisteDoc(strDitta, strTipoDoc, nAnno, strSerie, lNumdoc, dttTmp) Then
				MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222099375000, "Esiste già un documento di tipo |'" & DescrTipork(dttTmp.Rows(0)!tm_tipork.ToString) & "'| con le stesse caratteristiche di quello che si desidera creare.")))
				Return False
			End If

			' The emitted flag and registry settings are read before the base call.
			bDocEmesso = IsDocumentoEmesso(strTipoDoc, False)
			LeggiRegistroDoc(strTipoDoc)

			If Not CheckSoloSerieInTRKTPBF(strDitta, strTipoDoc, strSerie) Then Return False

			dttTabucamTesta.Clear()

			If bModTCO Then
				Dim dttPeveTCO As New DataTable
				ocldBase.ValCodiceDb("1", strDittaCorrente, "TABPEVE", "N", "", dttPeveTCO, "", "", "")
				nAnnoTCO = NTSCInt(dttPeveTCO.Rows(0)!tb_annotco)
				nCodstagTCO = NTSCInt(dttPeveTCO.Rows(0)!tb_codstag)
			End If

			' Bit 65536 of the extended module mask enables this module; the cached dataset is
			' dropped so it is rebuilt for the new document.
			bModIMP = (MyBase.ModuliSupExtDittaDitt(strDittaCorrente) And 65536) <> 0
			If bModIMP Then dsECImpiantisti = Nothing

			' The base class creates the new record; the defaults below are written into the row
			' it prepared.
			If Not MyBase.NuovoDocumento(strDitta, strTipoDoc, nAnno, strSerie, lNumdoc, strModello) Then Return False

			If oApp.oGvar.bModelliDoc Then
				If Not Accconf_CheckSalvaCancella("INS", "") Then Return False
			End If

			DocumentLockAdd("", 0, "", 0, 0, True)

			' Deletes every TESTAC row except the last, then accepts changes so the deletions are
			' not left pending.
			dsShared.Tables("TESTAC").AcceptChanges()
			If dttETC.Rows.Count > 1 Then
				For i = 0 To dttETC.Rows.Count - 2
					dttETC.Rows(i).Delete()
				Next
				dsShared.Tables("TESTAC").AcceptChanges()
			End If

			If strPeveDatora = "S" And bNew And dttET.Rows(0)!et_tipork.ToString <> "T" Then
				If bRiproponiDataDoc Then
					dttET.Rows(0)!et_dtiniz = dtDataNewDoc
				Else
					dttET.Rows(0)!et_dtiniz = NTSCDate(DateTime.Now.ToShortDateString)
				End If
				' Time is stored as hours.minutes, for example 14:35 becomes the text "14,35" or
				' "14.35" per culture, parsed to 14.35.
				dttET.Rows(0)!et_oriniz = NTSCDec(DateTime.Now.ToString("HH" & Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator & "mm"))
			End If

			If Trim(strNoteNuoviDocumenti) <> "" Then dttET.Rows(0)!et_note = strNoteNuoviDocumenti

			' VAT competence date and accounting year follow the document date.
			dttET.Rows(0)!et_dtcomiva = dttET.Rows(0)!et_datdoc
			dttET.Rows(0)!et_annoc = Year(NTSCDate(dttET.Rows(0)!et_datdoc))
			dttET.Rows(0)!et_perenas = NTSCDec(dttPeve.Rows(0)!tb_perenas)
			dttET.Rows(0)!et_percdp = NTSCDec(dttPeve.Rows(0)!tb_percdp)

			InizProtocollo()

			' A value of 0 uses lContoNewDoc and 1 uses lConclpriv; any other value is itself
			' treated as an account code when ANAGRA validates it, else lContoNewDoc is used when
			' positive.
			If bContoNuoviDoc Then
				If nContoNuoviDocQuale = 0 Then
					If lContoNewDoc > 0 Then dttET.Rows(0)!et_conto = lContoNewDoc
				ElseIf nContoNuoviDocQuale = 1 Then
					If lConclpriv > 0 Then dttET.Rows(0)!et_conto = lConclpriv
				Else
					If Not oCldBoll.ValCodiceDb(nContoNuoviDocQuale.ToString, strDittaCorrente, "ANAGRA", "N", "", Nothing, "", "", "") Then
						If lContoNewDoc > 0 Then dttET.Rows(0)!et_conto = lContoNewDoc
					Else
						dttET.Rows(0)!et_conto = nContoNuoviDocQuale
					End If
				End If
			End If

			strTipoNuma = NTSCStr(dttET.Rows(0)!et_tipork)
			Select Case NTSCStr(dttET.Rows(0)!et_tipork)
				Case "D", "E", "N", "£"
					strTipoNuma = "A"
				Case "K", "J", "("
					strTipoNuma = "L"
				Case "I"
					strTipoNuma = "F"
			End Select
			' Flags a document whose number differs from the one LegNuma returns for that series
			' and year.
			If NTSCInt(dttET.Rows(0)!et_numdoc) <> LegNuma(strTipoNuma, dttET.Rows(0)!et_serie.ToString, NTSCInt(dttET.Rows(0)!et_anno)) Then
				bProgrCambiato = True
			Else
				bProgrCambiato = False
			End If

			' Same hours.minutes encoding, for example 14:35 gives (1400 + 35) / 100 = 14.35.
			If bModCCC Then dttETC.Rows(0)!tm_orpromo = (Now.Hour * 100 + Now.Minute) / 100

			dttRigheInAperturaTEMP.Clear()
			dttRigheInAperturaTEMP.Dispose()

			Return True
		Catch ex As Exception
			GestErr(ex, Me, "")
		Finally
			' Runs on success and on failure, so the remembered account and type are reset either
			' way.
			lContoOld = 0
			lTipoBFOld = 0
		End Try
	End Function
	'
	Public Overridable Function NuovoDocDaImportExport(ByVal strDitta As String, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal bRicalcolaValoriRiga As Boolean) As Boolean
		Dim dsTmp As New DataSet
		Dim i As Integer = 0
		Dim lNumNuma As Integer = 0
		Dim strTipoNuma As String = ""
		Try
			ResetVar()
			Me.bRicalcolaValoriRiga = bRicalcolaValoriRiga

			' Opens the stored document; an empty header or a failed header check stops the
			' import.
			If Not ApriDoc(strDitta, False, strTipoDoc, nAnno, strSerie, lNumdoc, dsTmp) Then Return False
			If dsTmp.Tables("TESTA").Rows.Count = 0 Then Return False
			If Not OkTestata() Then Return False

			' The loaded document is then treated as new, so saving it creates a record instead of
			' updating the stored one.
			bNew = True
			MyBase.SetHasChangesET = True
			bNuovoDaImportExport = True
			bProgrCambiato = False

			strTipoNuma = strTipoDoc
			Select Case strTipoDoc
				Case "D", "E", "N", "£"
					strTipoNuma = "A"
				Case "K", "J", "("
					strTipoNuma = "L"
				Case "I"
					strTipoNuma = "F"
			End Select
			lNumNuma = LegNuma(strTipoNuma, strSerie, nAnno)
			If lNumNuma <> NTSCInt(dsTmp.Tables("TESTA").Rows(0)!et_numdoc) Then bProgrCambiato = True

			If bRicalcolaValoriRiga Then
				' For type T the ECIMP rows are recalculated first; each EC row then gets its
				' production values before its row values.
				If dttET.Rows(0)!et_tipork.ToString = "T" Then
					For i = 0 To dttECIMP.Rows.Count - 1
						SettaValoriRiga(dttECIMP.Rows(i))
					Next
				End If
				For i = 0 To dttEC.Rows.Count - 1
					If dttET.Rows(0)!et_tipork.ToString = "T" Then ValorizzaProduzione(dttEC.Rows(i))
					SettaValoriRiga(dttEC.Rows(i))
				Next
			End If

			' Accepts all changes so the loaded rows are not reported as pending changes.
			dsShared.AcceptChanges()
			Return True
		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Function
	'
End Class
