' Business-side steps for turning contract renewals into invoices, each delegating reads to
' oCldFaca and leaving its results in fields of the class, such as dtInizEser, nAnnoTCO, lAbi or
' dPrezzoPrimaRiga. Later steps read those fields rather than a return value. GetVariabiliElab and
' InserisciPrimaRigaMOVMAG take one renewal row at a time and overwrite the per-document fields,
' so they have to run for each row before its document is written. Every method shares the same
' error handling: it either throws an NTSException or raises a remote event. In the second case
' the function ends without a Return, so Boolean callers get False.
Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CNT


Partial Public Class CLECSFACA
	Inherits CLE__BASN
	'------------------------------------------------------
	'Viene eseguito un INSERT nelle tabelle:
	'	RAG_DOCU
	'	TAB_RIGHE
	'------------------------------------------------------

	'DICHIARAZIONE FORM - BUSINESS

	'Dati documento

	'Dati di testata

	'Campi finestra flblister


	Overridable Function GetTabanaz() As Boolean
		Dim dtmTabanaz As New DataTable
		Try
			'Cerco l'ultima data di esercizio
			If oCldFaca.ValCodiceDb(strDittaCorrente, strDittaCorrente, "TABANAZ", "S", "", dtmTabanaz) Then
				' Builds day 28 of month tb_mesech, padded to two digits (3 becomes "03"), in the
				' year before tb_escomp. FineMese then takes it from there before it is stored in
				' dtInizEser.
				dtInizEser = CLN__STD.NTSCDate(CLN__STD.FineMese(CLN__STD.IntSetDate("28/" & Microsoft.VisualBasic.Right("00" & CLN__STD.NTSCStr(dtmTabanaz.Rows(0).Item("tb_mesech")), 2) & "/" & CLN__STD.NTSCInt(dtmTabanaz.Rows(0).Item("tb_escomp")) - 1)))
			End If
			Return True
		Catch ex As Exception
			' GestErrorCallThrow decides between rethrowing as NTSException and notifying through
			' a remote event. Only the throw path stops the caller; the event path falls out with
			' False.
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Function

	Overridable Function ApriRecordsetRinnovi(ByRef ds As DataSet) As Boolean
		'Variabili di uso locale
		Dim dtbRinnovi As New DataTable
		Try
			'Leggo l'elenco dei dati contratto da fatturare
			oCldFaca.ApriRecordsetRinnovi(strDittaCorrente, nDatiCodnntc, lDatiContoini, lDatiContofin, strDatiDatadecini, strDatiDatadecfin, lDatiNumcontrini, lDatiNumcontrfin, bDatiPeriodfcA, bDatiPeriodfcU, bDatiPeriodfcR, bDatiPeriodfcT, bDatiPeriodfcB, bDatiPeriodfcM, nDatiTipoCanone, ds, bckListSel, stredListSel, bDatiPeriodfcX)
			Return True
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Function

	''''''''''''''''''''''''''''''''''''''''''''
	'Controllo che il documento non sia già stato inserito in TESTMAG (27/01/06)
	Overridable Function IsInTestmag() As Boolean
		'Variabili di uso locale
		Dim dsTestmag As DataSet = Nothing
		Try
			' dsTestmag starts as Nothing and relies on the data layer to fill it ByRef. The key
			' is type, year, series and number of the invoice being produced.
			oCldFaca.IsInTestmag(strDittaCorrente, strTiporkFat, nAnnoFat, strSerieFat, lNumFat, dsTestmag)
			' Any matching TESTMAG row means this invoice number is already stored, so True here
			' reports a duplicate.
			If dsTestmag.Tables("TESTMAG").Rows.Count > 0 Then
				Return True
			Else
				Return False
			End If
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Function

	Overridable Function DatiTaglieEColori() As Boolean
		'Dati annuncio TCO (solo se modulo TCO)
		Dim dtsDatiTaglieEColori As DataSet = Nothing
		Try
			' Reset on every call, so without the TCO module both values stay 0.
			nAnnoTCO = 0
			nCodstagTCO = 0
			If bModTCO Then
				If bAttivaRecentTCO Then
					' When enabled, the last-used year and season are taken from the BSVEBOLL
					' RECENT settings, defaulting to "0".
					nAnnoTCO = CLN__STD.NTSCInt(oCldFaca.GetSettingBus("BSVEBOLL", "RECENT", ".", "AnnoTCO", "0", " ", "0"))
					nCodstagTCO = CLN__STD.NTSCInt(oCldFaca.GetSettingBus("BSVEBOLL", "RECENT", ".", "CodstagTCO", "0", " ", "0"))
				End If
				' With no remembered year, falls back to the year of the document date
				' strDatiDatdoc.
				If nAnnoTCO = 0 Then nAnnoTCO = Year(CLN__STD.NTSCDate(strDatiDatdoc))
				If nCodstagTCO = 0 Then
					' Only when no season is known yet, the first TABSTAG row supplies tb_codstag.
					' An empty table leaves nCodstagTCO at 0.
					oCldFaca.DatiTaglieEColori(strDittaCorrente, dtsDatiTaglieEColori)
					If dtsDatiTaglieEColori.Tables("TABSTAG").Rows.Count > 0 Then nCodstagTCO = CLN__STD.NTSCInt(dtsDatiTaglieEColori.Tables("TABSTAG").Rows(0).Item("tb_codstag"))
				End If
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

	Overridable Function SvuotaGEFADI() As Boolean
		Try
			'Svuoto GEFADI (28/11/05)
			oCldFaca.SvuotaGEFADI(strDittaCorrente, lIIGefadi)
			Return True
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Function

	Overridable Function GeneraDocGetNnmovctra(ByVal strNnr_numcontr As String, ByVal strNnr_rinnid As String, ByRef ds As DataSet) As Boolean
		Try
			'Rileggo NNMOVCTRA
			oCldFaca.GeneraDocGetNnmovctra(strDittaCorrente, strNnr_numcontr, strNnr_rinnid, ds)
			Return True
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Function

	Overridable Function LeggiNumeroProgressivo() As Boolean
		Dim bRetValue As Boolean
		Try
			bRetValue = True
			If nDatiTipoStampa = 1 Then 'valutazione solo in inserimento definitivo documenti
				' Only in final insertion mode (nDatiTipoStampa = 1). For example, if LegNuma
				' returns 120 and lNumFat is 120, the number counts as already issued and
				' bProgrCambiato becomes False; if lNumFat is 121 it becomes True. In any other
				' mode bProgrCambiato is left untouched, and the function returns True either way.
				If oCldFaca.LegNuma(strDittaCorrente, strDatiTipork, strDatiSerie, CLN__STD.NTSCInt(nDatiAnno), False) <= lNumFat Then 'il numero fattura da stampare è già stato emesso
					oCleBoll.bProgrCambiato = False
				Else 'il numero fattura da stampare non è stato emesso, posso stamparlo
					oCleBoll.bProgrCambiato = True
				End If
			End If

			Return bRetValue
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Function

	''''''''''''''''''''''''''''''''''''
	'Leggo le variabili di elaborazione
	'''''''''''''''''''''''''''''''''''
	Overridable Function GetVariabiliElab(ByVal dtrRinnovi As DataRow) As Boolean
		'Variabili di uso locale
		Dim dtbTabelle As New DataTable

		Try
			'Dati documento
			strNoted = "Rif. contratto n°" & CLN__STD.NTSCStr(dtrRinnovi.Item("nnc_numcontr")) & " R: " & CLN__STD.NTSCStr(dtrRinnovi.Item("nnr_rinnid"))
			If strDatiNote <> "" Then strNoted = strNoted & vbCrLf & strDatiNote

			' The renewal's payment code is the default. The client's an_codpag replaces it only
			' when bUsaCodpagaCliente is set and the code is nonzero.
			nCodpagaTmp = CLN__STD.NTSCInt(dtrRinnovi.Item("nnr_codpaga"))
			' nCodese and bSpeseIncasso are reset per renewal so that values from the previous row
			' cannot carry over.
			nCodese = 0
			bSpeseIncasso = False
			If bUsaCodpagaCliente Or bUsaCodeseCliente Then
				If oCldFaca.ValCodiceDb(CLN__STD.NTSCStr(dtrRinnovi.Item("nnc_conto")), strDittaCorrente, "ANAGRA", "N", "", dtbTabelle) Then
					If bUsaCodpagaCliente AndAlso CLN__STD.NTSCInt(dtbTabelle.Rows(0).Item("an_codpag")) <> 0 Then nCodpagaTmp = CLN__STD.NTSCInt(dtbTabelle.Rows(0).Item("an_codpag"))
					If bUsaCodeseCliente AndAlso CLN__STD.NTSCInt(dtbTabelle.Rows(0).Item("an_codese")) <> 0 Then
						'per la fattura non si chiede conferma di cambiare codese
						nCodeseClie = CLN__STD.NTSCInt(dtbTabelle.Rows(0).Item("an_codese"))
						nCodese = nCodeseClie
					End If
				End If
			End If

			' Reads the client record again whatever the flags say, because the collection-charge
			' flag an_spinc is always needed. dtbTabelle is reused for each lookup.
			If oCldFaca.ValCodiceDb(CLN__STD.NTSCStr(dtrRinnovi.Item("nnc_conto")), strDittaCorrente, "ANAGRA", "N", "", dtbTabelle) Then bSpeseIncasso = (CLN__STD.NTSCStr(dtbTabelle.Rows(0).Item("an_spinc")) = "S")

			dSpeinc = 0
			If bSpeseIncasso Then
				' The charge comes from TABPAGA for the final payment code, which may already be
				' the client's.
				If oCldFaca.ValCodiceDb(CLN__STD.NTSCStr(nCodpagaTmp), strDittaCorrente, "TABPAGA", "N", "", dtbTabelle) Then dSpeinc = CLN__STD.NTSCDec(dtbTabelle.Rows(0).Item("tb_speinca"))
			End If
			'''''''''''''''''''''''''''''''''
			If bUsaBancaCliente OrElse (CLN__STD.NTSCDec(dtrRinnovi.Item("nnc_vprovv")) = 0 AndAlso CLN__STD.NTSCDec(dtrRinnovi.Item("nnc_vprovv2")) = 0) Then
				lAbi = CLN__STD.NTSCInt(dtrRinnovi.Item("an_abi"))
				lCab = CLN__STD.NTSCInt(dtrRinnovi.Item("an_cab"))
				strBanc1 = CLN__STD.NTSCStr(dtrRinnovi.Item("an_banc1"))
				strBanc2 = CLN__STD.NTSCStr(dtrRinnovi.Item("an_banc2"))
			Else
				lAbi = CLN__STD.NTSCInt(dtrRinnovi.Item("nnc_vprovv"))
				' CAB is kept only when ABI is nonzero, so an isolated CAB becomes 0.
				lCab = CLN__STD.NTSCInt(IIf(CLN__STD.NTSCInt(dtrRinnovi.Item("nnc_vprovv")) <> 0, CLN__STD.NTSCInt(dtrRinnovi.Item("nnc_vprovv2")), 0))

				strBanc1 = ""
				strBanc2 = ""
				If Not (lAbi = 0) Then
					' Bank names are filled only when the ABI and CAB lookups succeed. The CAB
					' lookup also passes the ABI as a second key.
					If oCldFaca.ValCodiceDb(CLN__STD.NTSCStr(lAbi), strDittaCorrente, "ABI", "N", "", dtbTabelle) Then strBanc1 = CLN__STD.NTSCStr(dtbTabelle.Rows(0).Item("AbiBanc")).Trim
					If Not (lAbi = 0) And Not (lCab = 0) Then
						If oCldFaca.ValCodiceDb(CLN__STD.NTSCStr(lCab), strDittaCorrente, "CAB", "N", "", dtbTabelle, CLN__STD.NTSCStr(lAbi)) Then strBanc2 = CLN__STD.NTSCStr(dtbTabelle.Rows(0).Item("AbcComune"))
					End If
				End If
			End If
			' Falls back to the contract VAT code as nCodese only when no client code was set and
			' that code's tb_tipiva is not 1.
			If nCodese = 0 AndAlso CLN__STD.NTSCInt(dtrRinnovi.Item("nnc_codiva")) <> 0 Then If oCldFaca.ValCodiceDb(CLN__STD.NTSCStr(dtrRinnovi.Item("nnc_codiva")), strDittaCorrente, "TABCIVA", "N", "", dtbTabelle) Then If CLN__STD.NTSCInt(dtbTabelle.Rows(0).Item("tb_tipiva")) <> 1 Then nCodese = CLN__STD.NTSCInt(dtrRinnovi.Item("nnc_codiva"))
			'''''''''''''''''''''''''''''

			'***** Imposto eventuali richieste dell'utente raccolte in bSelPeriodSeriePeriod() e in bSeriePagamento()
			'codice pagamento già posizionato sopra
			'dSpeinc già posizionato sopra
			'lAbi, lCab, strBanc1 e strBanc2 già posizionati sopra
			'bSpeseIncasso già posizionato sopra
			'************

			Return True
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Function

	Overridable Function InserisciPrimaRigaMOVMAG(ByVal dtrRinnovi As DataRow) As Boolean
		'Variabili di uso locale
		Dim dtbArtico As New DataTable

		Try
			'Inserimento della prima riga prezzo analitico nel documento (se ho selezionato l'opzione in maschera)
			'Solo se nnr_tpdetcan = "A"
			'	'Leggo l'articolo (dalla riga o dalla testata)
			strCodartTmp = ""
			' The contract's own article wins; an empty one falls back to strDatiCodart.
			strCodartTmp = Trim(CLN__STD.NTSCStr(dtrRinnovi.Item("nnc_cartcanas")))
			If strCodartTmp = "" Then strCodartTmp = strDatiCodart
			' Validity dates, article values and first-row price are determined in this order
			' before dPrezzo is read below.
			DeterminaInizioFineValidita(dtrRinnovi)
			DeterminaValoriArticolo(strCodartTmp, True, dtrRinnovi, Nothing)
			DeterminaPrezzoPrimaRiga(dtrRinnovi)

			' Detail type "A" inserts the first row with zero quantity and price. Other types
			' insert one unit at dPrezzo.
			If CLN__STD.NTSCStr(dtrRinnovi.Item("nnr_tpdetcan")) = "A" Then
				dPrezzoPrimaRiga = 0
				dQuant = 0
			Else
				dPrezzoPrimaRiga = dPrezzo
				dQuant = 1
			End If
			LogWrite(oApp.Tr(Me, 130697673318604818, "Inserimento prima riga (prezzo " & IIf(CLN__STD.NTSCStr(dtrRinnovi.Item("nnr_tpdetcan")) = "A", "analitico", "sintetico").ToString & "): Articolo '|" & strCodartTmp & "|', Quantità |" & dQuant.ToString(oApp.FormatQta) & "|, Prezzo |" & dPrezzoPrimaRiga.ToString(oApp.FormatPrzUn) & "|"), False)
			' Commission fields are cleared so that types other than "S" and "M" write no
			' commission.
			dProvv = 0
			dProvv2 = 0
			dVprovv = 0
			dVprovv2 = 0
			strFlstat = "N"
			If CLN__STD.NTSCStr(dtrRinnovi.Item("nnr_tpdetcan")) = "S" Or CLN__STD.NTSCStr(dtrRinnovi.Item("nnr_tpdetcan")) = "M" Then
				' Percentage commission needs both a rate and an agent code. For example, price
				' 200 at 5% gives dVprovv 10, rounded to the decimals from TrovaNdec(0). The
				' second agent is considered only inside this branch.
				If CLN__STD.NTSCDec(dtrRinnovi.Item("nnr_provv")) <> 0 And CLN__STD.NTSCInt(dtrRinnovi.Item("nnr_codcage")) <> 0 Then
					dProvv = CLN__STD.NTSCDec(dtrRinnovi.Item("nnr_provv"))
					dVprovv = ArrDbl(dPrezzoPrimaRiga * (CLN__STD.NTSCDec(dtrRinnovi.Item("nnr_provv")) / 100), oCldFaca.TrovaNdec(0))
					If CLN__STD.NTSCDec(dtrRinnovi.Item("nnr_provv2")) <> 0 And CLN__STD.NTSCInt(dtrRinnovi.Item("nnr_codcage2")) <> 0 Then
						dProvv2 = CLN__STD.NTSCDec(dtrRinnovi.Item("nnr_provv2"))
						dVprovv2 = ArrDbl(dPrezzoPrimaRiga * (CLN__STD.NTSCDec(dtrRinnovi.Item("nnr_provv2")) / 100), oCldFaca.TrovaNdec(0))
					End If
				Else
					' Without a percentage, fixed amounts nnr_vprovv and nnr_vprovv2 are used as
					' both rate and value, and strFlstat becomes "S".
					If CLN__STD.NTSCDec(dtrRinnovi.Item("nnr_vprovv")) <> 0 And CLN__STD.NTSCInt(dtrRinnovi.Item("nnr_codcage")) <> 0 Then
						strFlstat = "S"
						dProvv = CLN__STD.NTSCDec(dtrRinnovi.Item("nnr_vprovv"))
						dVprovv = CLN__STD.NTSCDec(dtrRinnovi.Item("nnr_vprovv"))
						If CLN__STD.NTSCDec(dtrRinnovi.Item("nnr_vprovv2")) <> 0 And CLN__STD.NTSCInt(dtrRinnovi.Item("nnr_codcage2")) <> 0 Then
							dProvv2 = CLN__STD.NTSCDec(dtrRinnovi.Item("nnr_vprovv2"))
							dVprovv2 = CLN__STD.NTSCDec(dtrRinnovi.Item("nnr_vprovv2"))
						End If
					End If
				End If
			End If

			'Subito dopo la scrittura in RAG_DOCU, se ho selezionato l'apposita opzione in maschera, inserisco (in forma forzata) la prima riga prezzo analitico, ovvero quella del CONTRATTO, a prezzo pieno.
			strCodcfam = " "
			' The product family comes from ARTICO only when the contract names an article.
			' Otherwise, or if the lookup fails, it stays " ".
			If Trim(CLN__STD.NTSCStr(dtrRinnovi.Item("nnc_cartcanas"))) <> "" Then
				If oCldFaca.ValCodiceDb(CLN__STD.NTSCStr(dtrRinnovi.Item("nnc_cartcanas")), strDittaCorrente, "ARTICO", "S", "", dtbArtico) Then strCodcfam = CLN__STD.NTSCStr(dtbArtico.Rows(0).Item("ar_famprod"))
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

	Overridable Function DeterminaDescrizione(ByVal bPrimaRiga As Boolean, ByVal bRigaContatori As Boolean, ByRef dtrRinnovi As DataRow, ByRef dtrRighe As DataRow, ByRef dttArtico As DataTable) As Boolean
		Try
			' Forwards to the overload that takes one more argument, passing 0 for it.
			Return DeterminaDescrizione(bPrimaRiga, bRigaContatori, dtrRinnovi, dtrRighe, dttArtico, 0)
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Function

End Class
