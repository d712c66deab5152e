Imports System.Windows.Forms
Imports System.Data
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports SytaVan.CLN_DO
Imports SytaVan.CLD_DO
Imports SytaVan.CLE_DO
Imports System.Reflection

Partial Public Class CLEVEBOLL
	Inherits CLEMGDOCU

#Region "Variabili"

#End Region

#Region "Dichiarazione Eventi"

#End Region

	''' <summary>
	''' Test che deve essere attivato sulla pre-salva della testata
	''' </summary>
	''' <returns>True se il test ha avuto successo</returns>
	''' <remarks></remarks>
	Public Overridable Function TestPreSalvaTestmag_VerificaCorrispettivoSenzaResi() As Boolean

		Try
			' When bCorrVenditaNoResi is off, the mixed-lines test is skipped and the save is
			' always allowed.
			If Not Me.bCorrVenditaNoResi Then
				Return True
			End If

			' Verifico che il Corrispettivo non contenga sia delle rige di reso che delle righe di vendita
			If NTSCStr(dttET.Rows(0)("et_tipork")) = "C" _
						AndAlso dttEC.Select("xxo_esist = 1").Length > 0 _
						AndAlso dttEC.Select("xxo_esist = -1").Length > 0 Then

				' A "C" document that has rows with xxo_esist 1 (sold) and rows with -1 (returned)
				' at the same time is rejected.
				Dim NTSEvent As New NTSEventArgs("", oApp.Tr(Me, 132048887420106464, "Un corrispettivo non può contenere sia resi che articoli venduti, creare un documento per la vendita e uno per i resi."))
				Me.ThrowRemoteEvent(NTSEvent)
				Return False
			End If

			Return True

		Catch Err As Exception
			' After an error the function reaches End Function and returns False, which blocks the
			' save.
			GestErr(Err, Me, "")
		End Try

	End Function

	''' <summary>
	''' Decodifica la descrizione a partire dal Tipo Ordine Cliente/Fornitore
	''' </summary>
	''' <param name="strTipork">Tipo Ordine Cliente/Fornitore</param>
	''' <returns>String contenente la descrizione</returns>
	''' <remarks></remarks>
	Public Overridable Function DecodificaTipoOrdine(ByVal strTipork As String) As String

		Dim strTipoOrd As String

		Try

			strTipoOrd = strTipork
			Select Case strTipoOrd
				Case "R"
					Return oApp.Tr(Me, 132073056788486292, "Impegno Cliente")
				Case "O"
					Return oApp.Tr(Me, 132073056811977427, "Ordine Fornitore")
				Case "H"
					Return oApp.Tr(Me, 132073056827440147, "Ordine di Produzione")
				Case "X"
					Return oApp.Tr(Me, 132073056843320543, "Impegno di Trasferimento")
				Case "Q"
					Return oApp.Tr(Me, 132073056865303636, "Preventivo")
				Case "#"
					Return oApp.Tr(Me, 132073056881409863, "Impegno di Commessa")
				Case "V"
					Return oApp.Tr(Me, 132073056898088081, "Impegno Cliente Aperto")
				Case "$"
					Return oApp.Tr(Me, 132073056914961696, "Ordine Fornitore Aperto")
				Case "Y"
					Return oApp.Tr(Me, 132073056931214276, "Impegno di Produzione")
				Case Else
					' Unknown codes return an empty string, and so do errors.
					Return ""
			End Select

		Catch Err As Exception
			GestErr(Err, Me, "")
			Return ""
		End Try

	End Function

	''' <summary>
	''' Decodifica la descrizione a partire dal flag di vistato
	''' </summary>
	''' <param name="strVistato">Flag Vistato, default "N"</param>
	''' <returns>String contenente la descrizione</returns>
	''' <remarks></remarks>
	Public Overridable Function DecodificaFlagVistato(ByVal strVistato As String) As String

		Dim strSet As String

		Try

			strSet = strVistato
			Select Case strSet
				Case "N"
					Return oApp.Tr(Me, 132073064242255179, "Non vistato")

				Case "T"
					Return oApp.Tr(Me, 132073064260749681, "Trasferito per picking")

				Case "E"
					Return oApp.Tr(Me, 132073064277411028, "Etichette stampate")

				Case "P"
					Return oApp.Tr(Me, 132073064294274091, "Sospeso su palmare")

				Case "S"
					Return oApp.Tr(Me, 132073064313398464, "Vistato")

				Case Else
					' Unknown flags return an empty string, and so do errors.
					Return ""

			End Select

		Catch Err As Exception
			GestErr(Err, Me, "")
			Return ""

		End Try

	End Function

	''' <summary>
	''' Cambia, se impostato, il 'Tipo bolla/fattura', di testa documento, a seconda dei doc. destinatari
	''' nella duplicazione de: l'impegno cliente->bolla->fattura immediata
	''' </summary>
	''' <param name="strTiporkOrig">Tipo ordine dell'origine del documento duplicato</param>
	''' <param name="strNewTipork">Tipo ordine del documento destinatario</param>
	''' <returns>False in caso di errore</returns>
	''' <remarks></remarks>
	Public Overridable Function CambiaTipoBFDocDestinInDuplicazione(ByVal strTiporkOrig As String, ByVal strNewTipork As String) As Boolean

		Dim bIsTipoOrdineVal As Boolean = False
		Dim bIsNewTipoOrdineVal As Boolean = False
		Dim nNewTipoBolFatt As Int32 = 0
		Dim nNewContropartita As Int32 = 0
		Dim dttControp As New DataTable
		Dim dttTipoBF As New DataTable

		Try

			' With the option off, the header is never touched and the duplication goes on.
			If Not bRichModifTipobfInDuplicazione Then Return True

			'Verifica se sia possibile aggiornare il Tipo Bolla/Fattura di testata documento
			Select Case strTiporkOrig
				' These order types count as "issued" documents. Any other type counts as
				' "received". A change is needed only when the two sides differ.
				Case "A", "B", "C", "D", "E", "F", "I", "N", "S", "W", "Z"
					bIsTipoOrdineVal = True
			End Select
			Select Case strNewTipork
				Case "A", "B", "C", "D", "E", "F", "I", "N", "S", "W", "Z"
					bIsNewTipoOrdineVal = True
			End Select

			' Both flags are stored before the early return below, so callers see them even when
			' origin and destination are on the same side.
			bDuplicaDocEmessoOrig = bIsTipoOrdineVal
			bDuplicaDocEmessoNew = bIsNewTipoOrdineVal

			'Non è necessario impostare il Tipo Bolla/Fattura di testata doc., perchè, entrambi in 'ddt' o servizio finanziario
			If bIsTipoOrdineVal = bIsNewTipoOrdineVal Then Return True

			'Bisogna impostare il tipo bolla/fattura di testata doc.
			If Not Me.oCldBoll.ValCodiceDb("1", strDittaCorrente, "TAB" &
																				IIf(bIsNewTipoOrdineVal, "PEVE", "PEAC").ToString, "N", "", dttControp, "", "", "") OrElse
					(bIsNewTipoOrdineVal AndAlso NTSCInt(dttControp.Rows(0)("tb_vtipobf")) = 0 AndAlso dttControp.Columns.Contains("tb_tipobfrk" & strNewTipork.ToLower) AndAlso
					NTSCInt(dttControp.Rows(0)("tb_tipobfrk" & strNewTipork.ToLower)) = 0) _
					OrElse (Not bIsNewTipoOrdineVal AndAlso NTSCInt(dttControp.Rows(0)("tb_atipobf")) = 0 AndAlso dttControp.Columns.Contains("tb_tipobfrk" & strNewTipork.ToLower) AndAlso
					NTSCInt(dttControp.Rows(0)("tb_tipobfrk" & strNewTipork.ToLower)) = 0) Then
				' Reached when the TABPEVE/TABPEAC row cannot be read, or when both the order-type
				' column and the general default are zero. The user is only told to set the type
				' by hand, the header is left unchanged, and True is returned. Because of OrElse,
				' Rows(0) is never read after a failed lookup.
				Dim NTSEvent As New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 132090554879575621, "Attenzione!" & vbCrLf &
																				"Si sta duplicando un documento |" &
																				IIf(bIsTipoOrdineVal, "emesso", "ricevuto").ToString &
																				"|" & vbCrLf & "in un documento |" &
																				IIf(bIsNewTipoOrdineVal, "emesso", "ricevuto").ToString & "|." & vbCrLf & "Ricordarsi di aggiornare il Tipo Bolla/Fattura in testata documento."))
				Me.ThrowRemoteEvent(NTSEvent)
				Return True
			Else
				Dim NTSEvent As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 132090561862567053, "Attenzione!" & vbCrLf &
																			"Si sta duplicando un documento |" &
																			IIf(bIsTipoOrdineVal, "emesso", "ricevuto").ToString &
																			"|" & vbCrLf & "in un documento |" &
																			IIf(bIsNewTipoOrdineVal, "emesso", "ricevuto").ToString & "|." & vbCrLf & "Impostare il Tipo Bolla/Fattura e la Contropartita, di testata," & vbCrLf & "leggendolo dalla 'Personalizzazione |" & IIf(bIsNewTipoOrdineVal, "Vendite", "Acquisti").ToString & "|?"))
				Me.ThrowRemoteEvent(NTSEvent)
				' Any answer other than "YES" keeps the current header type and account.
				If NTSEvent.RetValue <> "YES" Then Return True

				' Precedence for the new type: first the column for the destination order type,
				' e.g. "tb_tipobfrka" for "A", then the general tb_vtipobf or tb_atipobf when that
				' column is missing or zero.
				If dttControp.Columns.Contains("tb_tipobfrk" & strNewTipork.ToLower) Then nNewTipoBolFatt = NTSCInt(dttControp.Rows(0)("tb_tipobfrk" & strNewTipork.ToLower))
				If bIsNewTipoOrdineVal Then
					If nNewTipoBolFatt = 0 Then nNewTipoBolFatt = NTSCInt(dttControp.Rows(0)("tb_vtipobf"))
				Else
					If nNewTipoBolFatt = 0 Then nNewTipoBolFatt = NTSCInt(dttControp.Rows(0)("tb_atipobf"))
				End If

				' The account is taken from the tb_tcontro of the chosen bolla/fattura type. If
				' that is zero or the type is not found, the default from the customization row is
				' used instead.
				If Me.oCldBoll.ValCodiceDb(NTSCStr(nNewTipoBolFatt), strDittaCorrente, "TABTPBF", "N", "", dttTipoBF, "", "", "") Then
					If Not dttTipoBF Is Nothing AndAlso dttTipoBF.Rows.Count > 0 Then
						nNewContropartita = NTSCInt(dttTipoBF.Rows(0)("tb_tcontro"))
					End If
				End If
				If bIsNewTipoOrdineVal Then
					If nNewContropartita = 0 Then nNewContropartita = NTSCInt(dttControp.Rows(0)("tb_vcontro"))
				Else
					If nNewContropartita = 0 Then nNewContropartita = NTSCInt(dttControp.Rows(0)("tb_acontro"))
				End If

				' lAgControp is added only to a nonzero account, so a zero account stays zero. For
				' example, 12 becomes 12 + lAgControp.
				If nNewContropartita > 0 Then nNewContropartita += lAgControp
				' Kept in nDuplicaContropartitaTestata as well as the header, so a later step can
				' reapply it.
				Me.nDuplicaContropartitaTestata = nNewContropartita
				Me.dttET.Rows(0)("et_controp") = nNewContropartita

				Me.dttET.Rows(0)("et_tipobf") = nNewTipoBolFatt
				Return True
			End If

		Catch Err As Exception
			GestErr(Err, Me, "")
			Return False
		Finally
			dttControp.Clear()
			dttControp.Dispose()
		End Try

	End Function

	''' <summary>
	''' Legge i dati dell'articolo passato tramite il livello dati.
	''' </summary>
	''' <param name="strCodArt">Codice articolo da ricercare.</param>
	''' <param name="strDatDoc">Data documento</param>
	''' <param name="bUsaFiltroPadre">Filtro padre</param>
	''' <param name="strCodDb">Codice database da ricercare.</param>
	''' <param name="nQuant">Quantità</param>
	''' <param name="dttMP">DataTable da riempire.</param>
	''' <returns>False in caso di errori.</returns>
	''' <remarks>
	''' </remarks>
	<Obsolete>
	Public Overridable Function LeggiMP(ByVal strCodArt As String,
										ByVal strDatDoc As String,
										ByVal bUsaFiltroPadre As Boolean,
										ByVal strCodDb As String,
										ByVal nQuant As Decimal,
										ByRef dttMP As DataTable) As Boolean
		Try
			Return oCldBoll.LeggiMP(strDittaCorrente, strCodArt, strDatDoc, bUsaFiltroPadre, strCodDb, nQuant, dttMP, NTSCDec(-0.00000001), "")

		Catch Err As Exception
			GestErr(Err, Me, "")
		End Try

	End Function
	Public Overridable Function LeggiMP(ByVal strCodArt As String,
										ByVal strDatDoc As String,
										ByVal bUsaFiltroPadre As Boolean,
										ByVal strCodDb As String,
										ByVal nQuant As Decimal,
										ByRef dttMP As DataTable,
										ByVal strDbVersione As String) As Boolean

		Try
			Dim objFunRitorno As Object = Nothing
			Dim parVal As ArrayList = New ArrayList(New Object() {strCodArt,
															 strDatDoc,
															 bUsaFiltroPadre,
															 strCodDb,
															 nQuant,
															 dttMP,
															 strDbVersione})

			' A custom implementation may replace the table, so parVal(5) is copied back into the
			' ByRef dttMP before returning its result.
			If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod, parVal, objFunRitorno) Then
				dttMP = CType(parVal(5), DataTable)
				Return CType(objFunRitorno, Boolean)
			End If

			Return oCldBoll.LeggiMP(strDittaCorrente, strCodArt, strDatDoc, bUsaFiltroPadre, strCodDb, nQuant, dttMP, NTSCDec(-0.00000001), strDbVersione)

		Catch Err As Exception
			' After an error the function falls through and returns False.
			GestErr(Err, Me, "")
		End Try

	End Function

	''' <summary>
	''' Restituisce il magazzino per il conto passato.
	''' </summary>
	''' <param name="nConto">Codice del conto</param>
	''' <returns>Restituisce una DataTable con il magazzino prelevato, o vuota in caso di errore.</returns>
	''' <remarks>
	''' </remarks>
	<Obsolete>
	Public Overridable Function GetMagazClav(ByVal nConto As Int32) As DataTable
		Try
			' The older overload always uses destination code 0.
			Return Me.GetMagazClav(nConto, 0)

		Catch Err As Exception
			GestErr(Err, Me, "")
			Return New DataTable
		End Try

	End Function
	Public Overridable Function GetMagazClav(ByVal nConto As Int32, ByVal nCoddest As Int32) As DataTable
		Try
			Dim objFunRitorno As Object = Nothing

			Dim parVal As ArrayList = New ArrayList(New Object() {nConto, nCoddest})
			If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod, parVal, objFunRitorno) Then
				Return CType(objFunRitorno, DataTable)
			End If

			' bNoTipoMag is passed on to the warehouse lookup.
			Return oCldBoll.GetMagazClav(strDittaCorrente, nConto, Me.bNoTipoMag, nCoddest)

		Catch Err As Exception
			GestErr(Err, Me, "")
			' After an error an empty DataTable is returned, never Nothing.
			Return New DataTable
		End Try

	End Function

	''' <summary>
	''' Test: Verifica i codici iva delle righe di corpo documento rispetto al codice iva del tipo bolla/fattura di testata.
	''' </summary>
	''' <returns>True se il test ha avuto successo.</returns>
	''' <remarks></remarks>
	Public Overridable Function CheckCodIvaReverseCharge() As Boolean

		Dim dttReturn As New DataTable
		Dim oGrp As New CLEGROUPBY
		Dim dttGroup As New DataTable

		Try
			Dim bResult As Boolean = True

			'Verifica il codice di tipo d'iva corretto.
			If Not Me.bDocEmesso AndAlso Not Me.bDisabilitaCheckCodIvaReverseCharge _
					AndAlso NTSCInt(dttET.Rows(0)("et_tipobf")) <> 0 Then
				If Me.oCldBoll.ValCodiceDb(NTSCStr(dttET.Rows(0)("et_tipobf")), strDittaCorrente, "TABTPBF", "N", "", dttReturn, "", "", "") _
						AndAlso Not dttReturn Is Nothing AndAlso dttReturn.Rows.Count <> 0 AndAlso NTSCStr(dttReturn.Rows(0)("tb_fattrevch")) = "S" Then
					If oGrp.NTSGroupBy(dttEC, dttGroup, "ec_codiva", "", "ec_codiva") AndAlso Not dttGroup Is Nothing Then
						' Any grouped VAT code makes bResult False, which sends the codes to the
						' test below.
						bResult = dttGroup.Rows.Count = 0
					End If
				End If
			End If

			If bResult Then Return True

			' dttGroup holds one row per distinct ec_codiva. Saving is blocked only when the data
			' layer finds a code that is not reverse charge.
			If Me.oCldBoll.EsistonoCodiciIvaNoReverseChargeSuRighe(dttGroup) Then
				Dim NTSEvent As New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 132126690592331777, "Attenzione!" & vbCrLf & "Il Tipo Bolla/Fattura di testata documento" & vbCrLf & "è in 'Reverse Charge'" &
																													vbCrLf & "mentre, nelle righe del corpo del documento," &
																													vbCrLf & "sono presenti dei Codici Iva NON di tipo" &
																													vbCrLf & " . 'Reverse charge acquisti Italia'" &
																													vbCrLf & "Salvataggio documento non possibile."))
				Me.ThrowRemoteEvent(NTSEvent)
				Return False
			End If

			Return True

		Catch Err As Exception
			GestErr(Err, Me, "")
			' An error returns False, which blocks the save.
			Return False

		Finally
			dttReturn.Clear()
			dttReturn.Dispose()
			dttGroup.Clear()
			dttGroup.Dispose()
		End Try

	End Function

	''' <summary>
	''' Procedura che emette un messaggio d'avviso all'utente nella gestione delle righe omaggio
	''' </summary>
	''' <remarks></remarks>
	Public Overridable Sub RigheOmaggioImponPiùIvaSplitPayment()
		Try

			' The warning is shown only when the header bolla/fattura type uses split payment.
			If oCldBoll.TipoBFSplitPayment(Me.dttET.Rows(0), Me.dttEC) Then
				Dim drET As DataRow = Me.dttET.Rows(0)

				' The remainder in the message is totdoc - IVA split - gifts, e.g. 1220 - 220 -
				' 100 = 900. strIvaSplit is shown exactly as it is stored.
				Dim NTSEvent As New NTSEventArgs("", oApp.Tr(Me, 132134388629239618, "Attenzione!" & vbCrLf &
					"Nel caso di iva split payment con omaggio (imponibile + IVA), la rimanenza è data da: " & vbCrLf &
					String.Format("Totale documento ({0}) - Iva split ({1}) - Valore omaggi ({2})",
								  drET("et_totdoc").ToString(),
								  Me.strIvaSplit,
								  drET("et_totomag").ToString()) & vbCrLf &
					"N.B omaggio (imp+iva) vuol dire che non viene fatta rivalsa dell' iva sul cliente." & vbCrLf &
					"Il versamento dell'iva è comunque sempre a carico del cliente."))
				Me.ThrowRemoteEvent(NTSEvent)
				drET = Nothing
			End If

		Catch Err As Exception
			GestErr(Err, Me, "")
		End Try
	End Sub

	''' <summary>
	''' Verifica se il documento è un corrispettivo e se l'anagrafica intestataria della spesa è un privato
	''' </summary>
	''' <returns>True se è ok, False altrimenti</returns>
	''' <remarks></remarks>
	Public Overridable Function AbilitatoLotteriaScontrini() As Boolean
		Try

			' True only for a "C" document whose account row exists and has an_privato "S". A
			' missing account row gives False.
			Return (NTSCStr(dsShared.Tables("TESTA").Rows(0)!et_tipork) = NTSTipoRk.Tipi.Corrispettivo__C AndAlso
							Me.dttEt_conto.Rows.Count > 0 AndAlso NTSCStr(Me.dttEt_conto.Rows(0)!an_privato) = "S")

		Catch Err As Exception
			' After an error the function returns False, so the document is treated as not
			' eligible.
			GestErr(Err, Me, "")
		End Try
	End Function

End Class
