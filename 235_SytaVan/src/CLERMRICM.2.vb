' Assigns storage locations to movement rows, turns a supplier order into a delivery document with
' its virtual load unit, and wraps data-layer calls for pick lists, cancellation and suspension.
' Lookups go through oCldRicm, documents are built and saved through oCleBoll, and the load unit
' is generated through oCleStuc. GeneraDDTDaOrdineForn calls GeneraUdC only after a successful
' save, then writes the new document keys back into the order row. Each method sends exceptions to
' GestError and either rethrows them as NTSException or raises a remote event, in which case the
' function returns False by default.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLDUTGRU
Imports SytaVan.CLDUTORA
Imports SytaVan.CLDUTENT
Imports SytaVan.CLDUTGES
Imports SytaVan.CLDUTENT.CLHTML
Imports SytaVan.CLDUTSCH
Imports SytaVan.CLDUTCOD
Imports SytaVan.CLDUTXML


Partial Public Class CLERMRICM
	Inherits CLE__BASE

	'per la struttura, se true visualizza le ubicazioni anche dei figli

	'	Procedure per l'assegnazione ubicazione
	'	Tento l'assegnazione dell'ubicazione in 3 modi (da Gestione Articoli, magazzino,
	'	listino provenienza, tabella ricerca/modifica
	Public Overridable Function AssegnaUbicazione(ByVal dtrRow As DataRow) As Boolean
		' ValCodiceDb fills these tables by reference; each lookup below reads only their first
		' row.
		Dim dttMaga As New DataTable
		Dim dttAsar As New DataTable
		Dim dttArti As New DataTable

		Try

			With dtrRow
				' Only articles with ar_gesubic "S" go through the location chain; any other value
				' ends at the single blank set further down.
				If NTSCStr(dtrRow("ar_gesubic")) = "S" Then
					'Prendo l'ubicazione di default del magazzino in ricerca
					If Not oCldRicm.ValCodiceDb(NTSCStr(dtrRow("mm_magaz")), strDittaCorrente, "TABMAGA", "S", "", dttMaga, "", "", "") Then
						' If the warehouse cannot be read, the method returns False and the row is
						' left as it was.
						Return False
					End If

					'-Se il magazzino non gestisce le ubicazioni passo a prendere l'ubicazione dell'articolo-magazzino
					If NTSCStr(dttMaga.Rows(0)("tb_gestubi")) = "N" Then
						'Prendo l'ubicazione definita nella tabella di diretta in ricerca
						.Item("mp_ubicaz") = NTSCStr(dttMaga.Rows(0)("tb_dubicaz")).PadRight(12, "-"c)
						' Every assigned location is padded to 12 characters with dashes, so "A1"
						' is stored as "A1----------"; a value already 12 or more characters long
						' is kept as it is.
						Return True
					End If

					' With bUsaMagaRice the first non-empty source wins: the warehouse's
					' tb_dubicri, then the article-warehouse am_ubicaz, then ar_ubicaz read fresh
					' from the article master, and last the row's mm_ubicaz.
					If bUsaMagaRice Then

						' A value counts as empty when nothing is left after trimming spaces and
						' then dashes, so "------------" means no location.
						If NTSCStr(dttMaga.Rows(0)("tb_dubicri")).Trim.Trim(New Char() {CType("-", Char)}) <> "" Then
							.Item("mp_ubicaz") = NTSCStr(dttMaga.Rows(0)("tb_dubicri")).PadRight(12, "-"c)
						End If

						' A failed article-warehouse lookup by article code and phase is not an
						' error; that source is just skipped.
						If oCldRicm.ValCodiceDb(NTSCStr(.Item("mm_magaz")), strDittaCorrente, "ARTMAGA", "N", "", dttAsar, NTSCStr(.Item("mp_codart")), NTSCStr(.Item("mp_fase")), "") Then

							If NTSCStr(dttAsar.Rows(0)("am_ubicaz")).Trim.Trim(New Char() {CType("-", Char)}) <> "" Then
								' This fills the field only while it is still empty, so a
								' tb_dubicri value set above keeps priority over am_ubicaz.
								If NTSCStr(.Item("mp_ubicaz")).Trim.Trim(New Char() {CType("-", Char)}) = "" Or .Item("mp_ubicaz") Is Nothing Then
									.Item("mp_ubicaz") = NTSCStr(dttAsar.Rows(0)("am_ubicaz")).PadRight(12, "-"c)
								End If
							End If
						End If

						' A failed article lookup returns False, but any location already written
						' to the row stays there.
						If Not oCldRicm.ValCodiceDb(NTSCStr(.Item("mp_codart")), strDittaCorrente, "ARTICO", "S", "", dttArti, "", "", "") Then
							Return False
						End If

						If NTSCStr(.Item("mp_ubicaz")).Trim.Trim(New Char() {CType("-", Char)}) = "" Or .Item("mp_ubicaz") Is Nothing Then
							.Item("mp_ubicaz") = NTSCStr(dttArti.Rows(0)("ar_ubicaz")).PadRight(12, "-"c)
						End If

						If NTSCStr(.Item("mp_ubicaz")).Trim.Trim(New Char() {CType("-", Char)}) = "" Or .Item("mp_ubicaz") Is Nothing Then
							.Item("mp_ubicaz") = NTSCStr(.Item("mm_ubicaz")).PadRight(12, "-"c)
						End If

					Else
						' In this branch a non-empty am_ubicaz replaces whatever mp_ubicaz already
						' holds.
						If oCldRicm.ValCodiceDb(NTSCStr(.Item("mm_magaz")), strDittaCorrente, "ARTMAGA", "N", "", dttAsar, NTSCStr(.Item("mp_codart")), NTSCStr(.Item("mp_fase")), "") Then
							If NTSCStr(dttAsar.Rows(0)("am_ubicaz")).Trim.Trim(New Char() {CType("-", Char)}) <> "" Then
								.Item("mp_ubicaz") = NTSCStr(dttAsar.Rows(0)("am_ubicaz")).PadRight(12, "-"c)
							End If
						End If

						If NTSCStr(.Item("mp_ubicaz")).Trim.Trim(New Char() {CType("-", Char)}) = "" Or .Item("mp_ubicaz") Is Nothing Then
							' Here the fallback uses the ar_ubicaz column already present in the
							' row instead of re-reading the article.
							.Item("mp_ubicaz") = NTSCStr(.Item("ar_ubicaz")).PadRight(12, "-"c)
						End If

						If NTSCStr(.Item("mp_ubicaz")).Trim.Trim(New Char() {CType("-", Char)}) = "" Or .Item("mp_ubicaz") Is Nothing Then
							.Item("mp_ubicaz") = NTSCStr(.Item("mm_ubicaz")).PadRight(12, "-"c)
						End If
					End If
				Else
					' A single space is what non-managed articles get, not an empty string.
					.Item("mp_ubicaz") = " "
				End If
			End With

			Return True

		Catch Err As Exception

			If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
			ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))

		End Try
	End Function

	'********************************
	'	Generazione DDT da classe RMSTRGEN
	'********************************

	Public Overridable Function GeneraDDTDaOrdineForn(ByRef dtrOrd As DataRow) As Boolean
		Dim dttDocu As DataTable = Nothing
		Dim dttMaga As New DataTable
		Dim dttArti As New DataTable

		Try

			'Apro nuovo documento
			oCleBoll.ApriDoc(strDittaCorrente, True, "B", 0, " ", 0, New DataSet)

			oCleBoll.ResetVar()
			' The number is read for type "M" in the order's series and the current year; zero
			' means that numbering is not set up.
			Dim lNuDoc As Integer = oCldRicm.LegNuma(strDittaCorrente, "M", NTSCStr(dtrOrd("tm_serie")), Now.Year, True)

			If lNuDoc = 0 Then
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129413126590826599, "Prima di creare un nuovo documento è necessario attivare la numerazione del documento")))
				Return (False)
			End If
			' The new document uses the same type, year, series and number that were just read.
			oCleBoll.NuovoDocumento(strDittaCorrente, "M", Now.Year, NTSCStr(dtrOrd("tm_serie")), lNuDoc)

			'Disattiva il posizionamento sulle righe in Vedoccr
			oCleBoll.bSaltaAfterInsert = True
			oCleBoll.bInNuovoDocSilent = True
			oCleBoll.bHasChangesET = True

			'Per selezionare solo le merci da ricevere e per far recuperare unità di misura da ARSCACAR
			oCleBoll.bInCreaDocDaGnor = True

			oCleBoll.bInDuplicadoc = True ' per far leggere nella Load in Vedoccr le righe di un doc con 999...

			' dttDocu receives the order identified by type, year, series and number from dtrOrd.
			oCldRicm.SelezionaOrdine(strDittaCorrente, NTSCStr(dtrOrd("tm_tipork")), NTSCInt(dtrOrd("tm_anno")), NTSCStr(dtrOrd("tm_serie")), NTSCInt(dtrOrd("tm_numdoc")), dttDocu)

			'Popolamento testata documento
			oCleBoll.dttET.Rows(0)("et_conto") = dtrOrd("an_conto")

			' If the header has no bill/invoice type, the TipoBfGenerazioneDDT setting is used,
			' defaulting to "0"; a result of zero stops generation at the next check.
			If NTSCInt(oCleBoll.dttET.Rows(0)("et_tipobf")) = 0 Then oCleBoll.dttET.Rows(0)("et_tipobf") = oCldRicm.GetSettingBus("BSRMRICM", "OPZIONI", ".", "TipoBfGenerazioneDDT", "0", ".", "0")

			If NTSCInt(oCleBoll.dttET.Rows(0)("et_tipobf")) = 0 Then
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130129929607999875, "Tipo bolla\fattura non trovato. Impossibile continuare.")))
				Return (False)
			End If


			oCleBoll.dttET.Rows(0)("et_datdoc") = Now.ToShortDateString
			' Importing with "T" and the selected order rows fills dttEC, which the loop below
			' then adjusts.
			oCleBoll.ImportaOrdini("T", dttDocu)

			'Trascodifica delle righe del documento del fornitore con le ubicazioni dell'articolo e del magazzino + eventuale gestione di lotti e matricole
			Call oCldRicm.ValCodiceDb(NTSCStr(oCleBoll.dttET.Rows(0)("et_magaz")), strDittaCorrente, "TABMAGA", "N", "", dttMaga, "", "", "")
			' The header's warehouse must exist, because its default location, lot and serial
			' number are used for every row.
			If dttMaga.Rows.Count = 0 Then
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130129941681767393, "Magazzino non configurato")))
				Return (False)
			End If

			Dim dtrEC As DataRow
			' dttArti is refilled for each row, and each article flag picks which warehouse
			' defaults apply.
			For Each dtrEC In oCleBoll.dttEC.Rows

				Call oCldRicm.ValCodiceDb(NTSCStr(dtrEC("ec_codart")), strDittaCorrente, "ARTICO", "S", "", dttArti, "", "", "")

				'Assegnazione ubicazione
				If NTSCStr(dttArti.Rows(0)("ar_gesubic")) = "S" Then
					'Se è gestita l'ubicazione assegno quella del magazzino
					If NTSCStr(dtrEC("ec_ubicaz")).Trim = "" Then dtrEC("ec_ubicaz") = dttMaga.Rows(0)("tb_dubicaz")
				End If


				' A lot is set only when ec_lotto is 0: the numeric tb_dlotto if tb_dlottox is
				' blank, otherwise tb_dlottox goes into xxo_lottox.
				If NTSCStr(dttArti.Rows(0)("ar_geslotti")) = "S" Then
					If NTSCInt(dtrEC("ec_lotto")) = 0 Then
						If NTSCStr(dttMaga.Rows(0)("tb_dlottox")).Trim = "" Then
							dtrEC("ec_lotto") = dttMaga.Rows(0)("tb_dlotto")
						Else
							dtrEC("xxo_lottox") = dttMaga.Rows(0)("tb_dlottox")
						End If
					End If
				End If

				' A serial-managed article with no default serial number in the warehouse aborts
				' before SalvaDocumento, so nothing is saved.
				If NTSCStr(dttArti.Rows(0)("ar_gestmatr")) = "S" Then
					If NTSCStr(dttMaga.Rows(0)("tb_dmatric")).Trim = "" Then
						ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130652663727252954, "Sono presenti degli articoli gestiti a matricole, ma non è stata configurata una matricola di default in Gestione Magazzini.")))
						Return False
					Else
						oCleBoll.dttMOVMATR.Rows.Add()
						With oCleBoll.dttMOVMATR.Rows(oCleBoll.dttMOVMATR.Rows.Count - 1)
							.Item("codditt") = strDittaCorrente
							.Item("mma_tipork") = dtrEC("ec_tipork")
							.Item("mma_anno") = dtrEC("ec_anno")
							.Item("mma_serie") = dtrEC("ec_serie")
							.Item("mma_numdoc") = dtrEC("ec_numdoc")
							.Item("mma_riga") = dtrEC("ec_riga")
							.Item("mma_rigaa") = 1
							.Item("mma_quant") = dtrEC("ec_quant")
							.Item("mma_matric") = dttMaga.Rows(0)("tb_dmatric")
						End With
						' AcceptChanges marks the added serial rows as unchanged in the DataTable.
						oCleBoll.dttMOVMATR.AcceptChanges()
					End If
				End If
			Next

			' Only a successful save leads to load-unit generation and to the write-back of the
			' keys.
			If oCleBoll.SalvaDocumento("N") Then

				With oCleBoll.dttET.Rows(0)
					' If GeneraUdC fails, False is returned after the document has already been
					' saved and before dtrOrd is updated.
					If Not GeneraUdC(NTSCStr(.Item("et_tipork")), NTSCInt(.Item("et_anno")), NTSCStr(.Item("et_serie")), NTSCInt(.Item("et_numdoc"))) Then
						Return False
					End If

					'x rilanciarlo dopo
					dtrOrd("tm_tipork") = .Item("et_tipork")
					dtrOrd("tm_anno") = .Item("et_anno")
					dtrOrd("tm_serie") = .Item("et_serie")
					dtrOrd("tm_numdoc") = .Item("et_numdoc")
				End With

			Else
				Return False
			End If

			Return True

		Catch Err As Exception

			If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
			ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))

		End Try
	End Function

	'********************************
	'	Generazione UdC
	'********************************

	Public Overridable Function GeneraUdC(ByVal strTipo As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer) As Boolean
		Dim dtbBase As New DataTable
		Dim dttAppoSell As New DataTable
		Dim strMess As String = ""
		Dim strDupKey As String = ""

		Try

			'Imposto filtro di generazione
			dtbBase.Columns.Add("xx_anno")
			dtbBase.Columns.Add("xx_daconto")
			dtbBase.Columns.Add("xx_aconto")
			dtbBase.Columns.Add("xx_dadata")
			dtbBase.Columns.Add("xx_adata")
			dtbBase.Columns.Add("xx_serie")
			dtbBase.Columns.Add("xx_soloserie")
			dtbBase.Columns.Add("xx_danumdoc")
			dtbBase.Columns.Add("xx_anumdoc")
			dtbBase.Columns.Add("xx_davett")
			dtbBase.Columns.Add("xx_avett")
			dtbBase.Columns.Add("xx_tipo")

			' The filter is a single row in a table of untyped columns, passed to oCleStuc as one
			' DataRow.
			dtbBase.Rows.Add()
			dtbBase.Rows(0)("xx_anno") = lAnno
			dtbBase.Rows(0)("xx_daconto") = 0
			' Accounts from 0 to 999999999 and dates from 1900 to 2099 leave those ranges open, so
			' only series and number narrow the selection.
			dtbBase.Rows(0)("xx_aconto") = 999999999

			dtbBase.Rows(0)("xx_dadata") = New Date(1900, 1, 1)
			dtbBase.Rows(0)("xx_adata") = New Date(2099, 12, 31)

			dtbBase.Rows(0)("xx_serie") = strSerie
			dtbBase.Rows(0)("xx_soloserie") = "S"

			' Since the start and end numbers are equal and xx_soloserie is "S", exactly one
			' document of the given series and year is selected.
			dtbBase.Rows(0)("xx_danumdoc") = lNum
			dtbBase.Rows(0)("xx_anumdoc") = lNum

			dtbBase.Rows(0)("xx_davett") = 0
			dtbBase.Rows(0)("xx_avett") = 999999999

			' Document types are mapped L→F, M→D, N→N and Z→Z; the "M" delivery from
			' GeneraDDTDaOrdineForn becomes "D", and any other type leaves xx_tipo empty.
			Select Case strTipo
				Case "L" : dtbBase.Rows(0)("xx_tipo") = "F"
				Case "M" : dtbBase.Rows(0)("xx_tipo") = "D"
				Case "N" : dtbBase.Rows(0)("xx_tipo") = "N"
				Case "Z" : dtbBase.Rows(0)("xx_tipo") = "Z"
			End Select
			' PrepararaDati fills dttAppoSell, which InserDati then uses; strMess and strDupKey
			' are returned by InserDati but not read here.
			If Not oCleStuc.PrepararaDati(strDittaCorrente, dtbBase.Rows(0), dttAppoSell) Then Return False

			'Genera righe nell'UdC virtuale
			If Not oCleStuc.InserDati(strDittaCorrente, dtbBase.Rows(0), dttAppoSell, strMess, strDupKey) Then Return False

			Return (True)

		Catch Err As Exception

			If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
			ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))

		End Try
	End Function

	'
	'Funzione trascodifica ubicazione e restituisce falso se l'ubicazione non viene trovata
	'
	Public Overridable Function TrascoUbicaz(ByRef strUbicaz As String, ByVal lMaga As Integer) As Boolean
		Try
			' strUbicaz is passed on by reference, so any value the document object writes back
			' reaches the caller, together with bUsaUbicConFigli and the warehouse number.
			Return oCleBoll.TrascodificaUbicazione(lMaga, strUbicaz, bUsaUbicConFigli, True) 'Modificata x vedere anche le ubicazioni dei figli
		Catch Err As Exception

			If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
			ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))

		End Try
	End Function

	'
	'Ricerca lista di pick disponibili
	'
	Public Overridable Function ApriListaPick(ByVal bTuttiOp As Boolean, ByRef dttPick As DataTable) As Boolean
		Try
			' The list is read for the current company and the logged-in user's name; bTuttiOp is
			' passed through unchanged.
			Return oCldRicm.ApriListaPick(strDittaCorrente, bTuttiOp, oApp.User.Nome, dttPick)
		Catch Err As Exception

			If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
			ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))

		End Try
	End Function

	Public Overridable Function AnnullaRicm(ByVal dtrRow As DataRow) As Boolean

		Try
			' bGeneriche chooses the data-layer deletion that matches the kind of rows being
			' handled.
			If bGeneriche Then
				Return oCldRicm.CancellaTuttoGeneriche(strDittaCorrente, dtrRow)
			Else
				Return oCldRicm.CancellaTutto(strDittaCorrente, dtrRow)
			End If

		Catch Err As Exception

			If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
			ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))

		End Try

	End Function


	Public Overridable Function SospendiRicm(ByVal dtrRow As DataRow) As Boolean

		Try

			' The row is sent to the data layer, which records the suspended state; its result is
			' returned unchanged.
			Return oCldRicm.AggiornaStatoSospeso(strDittaCorrente, dtrRow)

		Catch Err As Exception

			If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
			ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))

		End Try

	End Function


End Class
