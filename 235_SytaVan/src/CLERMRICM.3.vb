' Checks and applies goods-receipt barcode scans against the in-memory MOVPIC grid, and computes
' article stock by warehouse and by location. Every database read goes through oCldRicm with
' strDittaCorrente. TestBarcode first looks for an open load unit when the barcode is numeric, and
' otherwise resolves an article code through the EAN128, weight/value, BARCODE and ARTICO lookups
' before adding the scanned quantity and packages to the grid row. TestLottoMatricola is called
' before the row's counted quantity is increased, because it reads the lot, serial and location
' flags only while mp_quantriscr is still zero. The methods share dtrCurrent, BInValida and the
' barcode fields reset at the start of each article scan.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__STR
Imports System.Math
Imports System.Data.SqlClient
Imports SytaVan.CLE__APP
Imports SytaVan.CLDAZIEN
Imports SytaVan.CLPREARC

Partial Public Class CLERMRICM
	Inherits CLE__BASE
	'
	
	
	
	Public Overridable Function TrovaDaUdC(ByVal strUDC As String, ByRef dttOut As datatable) As Boolean
		' Only the first returned row is checked, and the checks run in a fixed order: the row
		' must exist, tp_tipo must be "S", and tm_vistato must not be "N", "T" or "S". Any other
		' tm_vistato value passes.
		Try
			' trovo la UDC
			If Not oCldRicm.TrovaUDC(strDittaCorrente, strUDC, dttOut) Then Return False
			If dttOut.Rows.Count = 0 Then
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128801981770066022, "Barcode Unità di Carico inesistente")))
				Return False
			End If
			' se il barcode non è di tipo UDC a Ricevimento merce alzo un errore
			If NTSCStr(dttOut.Rows(0).Item("tp_tipo")) <> "S" Then ' NON E' UDC a Ricevimento merce
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128802001961141328, "Barcode non assegnato al ricevimento merce")))
				Return False
			End If
			If NTSCStr(dttOut.Rows(0).Item("tm_vistato")) = "N" Then
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128802001976610078, "Il documento risulta caricato in back office ma le etichette non ancora stampate")))
				Return False
			End If
			If NTSCStr(dttOut.Rows(0).Item("tm_vistato")) = "T" Then
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128802001991297578, "Il documento è in uso da un altro utente")))
				Return False
			End If
			If NTSCStr(dttOut.Rows(0).Item("tm_vistato")) = "S" Then
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128802001075828828, "La ricezione del documento è già stata completata")))
				Return False
			End If
			Return True
		Catch Err As Exception
			' When GestErrorCallThrow is false, the error is raised as a remote event and the
			' function ends without a Return, so it yields the Boolean default, False. The other
			' methods handle errors the same way.
			If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
			ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
		End Try
	End Function
	'-----------------------------------------------------------------------------

	Public Overridable Function TrovaBC(ByVal strCodart As String, ByRef dttTmp As datatable) As Boolean
		Try
			' Passes the result of oCldRicm.TrovaBC straight through, and dttTmp is filled by that
			' call.
			Return oCldRicm.TrovaBC(strDittaCorrente, strCodart, dttTmp)
		Catch Err As Exception
			If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
			ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
		End Try
	End Function
	'-----------------------------------------------------------------------------

	Public Overridable Function TrovaEsistArt(ByVal dtrRow As DataRow, ByRef dttTmp As datatable) As Boolean
		Dim ArRowTmp() As DataRow
		Dim dttEsistArtTmp As New DataTable
		Dim I As Integer
		Try
			' dttTmp is first filled with stock per warehouse (xx_maga, xx_quant). The optional
			' in-progress pass below then nets movements against it in place.
			If Not oCldRicm.TrovaEsistArt(strDittaCorrente, dtrRow, dttTmp) Then Return False
			If bConsideraMovInCorso Then
				If Not oCldRicm.TrovaEsistArtInCorso(strDittaCorrente, dtrRow, dttEsistArtTmp) Then Return False
				For I = 0 To dttEsistArtTmp.Rows.Count - 1
					' The warehouse number is converted with NTSCInt and joined unquoted into the
					' Select filter.
					ArRowTmp = dttTmp.Select("xx_maga = " & NTSCInt(dttEsistArtTmp.Rows(I).Item("xx_maga")))
					If ArRowTmp.Length = 0 Then ' Diverso magazzino ma stesso articolo
						dttTmp.Rows.Add()
						' Copying ItemArray needs both tables to have the same column order. The
						' quantity is negated so the in-progress amount is subtracted from zero;
						' for example, 5 in progress in warehouse 2 with no stock row gives a new
						' row of -5.
						dttTmp.Rows(dttTmp.Rows.Count - 1).ItemArray = dttEsistArtTmp.Rows(I).ItemArray
						dttTmp.Rows(dttTmp.Rows.Count - 1).Item("xx_quant") = -NTSCDec(dttTmp.Rows(dttTmp.Rows.Count - 1).Item("xx_quant"))
					Else ' Magazzino articolo stesso
						' For example, 50 in stock in warehouse 1 with 8 in progress becomes 42.
						ArRowTmp(0).Item("xx_quant") = NTSCDec(ArRowTmp(0).Item("xx_quant")) - NTSCDec(dttEsistArtTmp.Rows(I).Item("xx_quant"))
					End If
				Next I
			End If

			Return True
		Catch Err As Exception
			If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
			ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
		End Try
	End Function
	'-----------------------------------------------------------------------------

	Public Overridable Function TrovaEsistUbic(ByVal dtrRow As DataRow, ByRef dttTmp As datatable) As Boolean
		Dim ArRowTmp() As DataRow
		Dim dttEsistUbicTmp As New DataTable
		Dim I As Integer
		Try
			' Works like TrovaEsistArt, but rows are matched on both warehouse and location, with
			' xx_ubicaz quoted by CStrSQL.
			If Not oCldRicm.TrovaEsistUbic(strDittaCorrente, dtrRow, dttTmp) Then Return False
			If bConsideraMovInCorso Then
				If Not oCldRicm.TrovaEsistUbicInCorso(strDittaCorrente, dtrRow, dttEsistUbicTmp) Then Return False
				For I = 0 To dttEsistUbicTmp.Rows.Count - 1
					ArRowTmp = dttTmp.Select("xx_maga = " & NTSCInt(dttEsistUbicTmp.Rows(I).Item("xx_maga")) & " AND xx_ubicaz = " & CStrSQL(dttEsistUbicTmp.Rows(I).Item("xx_ubicaz")))
					If ArRowTmp.Length = 0 Then ' Diverso magazzino ubicazione ma stesso articolo
						dttTmp.Rows.Add()
						dttTmp.Rows(dttTmp.Rows.Count - 1).ItemArray = dttEsistUbicTmp.Rows(I).ItemArray
						' A warehouse/location pair that exists only among the in-progress
						' movements is added with its quantity negated.
						dttTmp.Rows(dttTmp.Rows.Count - 1).Item("xx_quant") = -NTSCDec(dttTmp.Rows(dttTmp.Rows.Count - 1).Item("xx_quant"))
					Else ' Magazzino e ubicazione Articolo uguali
						ArRowTmp(0).Item("xx_quant") = NTSCDec(ArRowTmp(0).Item("xx_quant")) - NTSCDec(dttEsistUbicTmp.Rows(I).Item("xx_quant"))
					End If
				Next I
			End If

			Return True
		Catch Err As Exception
			If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
			ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
		End Try
	End Function
	'-----------------------------------------------------------------------------
	
	Public Overridable Function TestBarcode(ByVal strBarcode As String, ByVal dsRicm As DataSet, ByRef bLotto As Boolean, ByRef bMatri As Boolean, ByRef bUbic As Boolean, ByRef strUdC As String) As Boolean
		Dim dttTEMP, dttMaga, dttUnmis As New DataTable
		Dim nLotto As Integer = 0
		Dim sSQL As String
		Dim dPesoTMP, dValoreTMP As Decimal
		Dim nLunghTMP As Integer
		Dim strCodartTMP As String = ""
		Dim strLottoTMP As String = ""
		Dim strCodicelotto As String = ""
		Dim dQuantDaDatabaseTMP As Decimal = 1
		Dim dColliDaDatabaseTMP As Decimal = 1
		Dim ArRowTemp() As DataRow = Nothing
		Dim bTrovato As Boolean = False
		Dim bContinua As Boolean = True
		Dim strFiltroTaglia AS String = ""
		Dim strTaglia AS String = ""
		Dim strTaglia_BC AS String = ""
	
		Try
			' An empty barcode returns False before BInValida is set.
			If strBarcode = "" Then Return False

			' Only a numeric barcode can be a load-unit id; a non-numeric one goes straight to the
			' article lookup.
			If IsNumeric(strBarcode) Then
				bTrovato = True ' Codice numerico: potrebbe essere il barcode di una UdC....
			End If

			' Stays true for the whole scan, and the Finally block resets it on every exit path.
			BInValida = True
			If bTrovato Then ' Se BarCode può essere numerico cerco l'UDC
				' Cerco UdC con questo id e non ancora ricevuta totalmente
				ArRowTemp = dsRicm.Tables("MOVPIC").Select("mp_idpall = '" & strBarcode & "' AND mp_flcompl = 'N'")
				' Controllo se trovato UdC
				If ArRowTemp.Length = 0 Then bContinua = False
			
				If bContinua Then
					' The return value is not used; only the three ByRef flags matter here.
					TestLottoMatricola(ArRowTemp(0), bLotto, bMatri, bUbic)
					If bUbic And Not bExtended Then
						ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129296989919687500, "Gli articolo gestiti a ubicazioni sono movimentabili solo se è presente il modulo della Logistica Estesa")))
						Return false
					End If
					' For an open load unit with quantity 10 and 4 counted, the count becomes 10
					' and the row is marked complete. A row already at 10 but still flagged "N"
					' gets another full 10, giving 20.
					If NTSCDec(ArRowTemp(0).Item("mp_quantriscr")) < NTSCDec(ArRowTemp(0).Item("mp_quant")) Then
						 ' UdC non ancora riscontrata completamente: la completo
						ArRowTemp(0).Item("mp_quantriscr") = NTSCDec(ArRowTemp(0).Item("mp_quant"))
						ArRowTemp(0).Item("mp_colliriscr") = NTSCDec(ArRowTemp(0).Item("mp_colli"))
						ArRowTemp(0).Item("mp_flcompl") = "S"
					Else
						ArRowTemp(0).Item("mp_quantriscr") = NTSCDec(ArRowTemp(0).Item("mp_quant")) + NTSCDec(ArRowTemp(0).Item("mp_quantriscr"))
						ArRowTemp(0).Item("mp_colliriscr") = NTSCDec(ArRowTemp(0).Item("mp_colli")) + NTSCDec(ArRowTemp(0).Item("mp_colliriscr"))
					End If
				End If
			End If

			' Runs when the barcode is not numeric or when no open load unit has that id.
			If Not bTrovato Or Not bContinua Then ' Cerco articoli da barcode
				' Pulisco eventuale barcode valorizzato scansito prima
				nFaseArticoloDaBarcode = -1
				strUnMisDaBarcode = "" ' Solo per passaggio dati alla pagina
				dColliDaBarcode = 0
				dQuantDaBarcode = 0
				strLottoXDaAnalotti = ""
				strEAN128Lotto = ""
				strEAN128Matric = ""
				strEAN128DtProd = ""
				strEAN128DtScad = ""
				dEAN128Qta = 0
				' Leggo in quale anagrafica articoli è presente il codice passato
				Dim CodArt As String = ""
				' La prima anagrafica da controllare è quella del codart x ean
				If TrovaArticoloEAN128(strBarcode, CodArt) Then
					' An empty code from TrovaArticoloEAN128 leaves the scanned barcode unchanged.
					If CodArt <> "" Then
						strBarcode = CodArt
					End If
				End If
				
				Dim CodBc As String = ""
				' dPesoTMP and dttUnmis come from this call and choose the weight/value branch
				' below.
				If LeggiBarcodePesoValore (strBarcode, CodBc, nLunghTMP, dPesoTMP, dValoreTMP, dttUnmis) Then
					If CodBc <> "" Then
						strBarcode = CodBc
					End If
				End If
			
				' The BARCODE table is tried first and supplies strCodartTMP. If that fails, the
				' barcode is tried as an article code in ARTICO. If both fail, the scan is
				' rejected.
				If Not oCldRicm.ValCodiceDb (strBarcode, strDittaCorrente, "BARCODE", "S", strCodartTMP, dttTemp, "", "", "") Then
					If oCldRicm.ValCodiceDb(strBarcode, strDittaCorrente, "ARTICO", "S", "", dttMaga, "", "", "") Then
						strCodartTMP = strBarcode
						
						' Articles with sizes (ar_codtagl not zero) cannot be counted by article
						' code alone, because the size comes only from a BARCODE row.
						If NTSCInt(dttMaga.Rows(0).Item("ar_codtagl")) <> 0 Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129857807013045200, "Per gli articoli a taglie è possibile riscontrare gli articoli tramite Barcode, Unità di Carico o sbloccando la griglia e modificando manualmente le informazioni.")))
							Return False
						End If
					Else
						Return False
					End If
				Else
					' The size read from the barcode later restricts the grid search to rows with
					' that size.
					strTaglia = NTSCStr(dttTemp.Rows(0).Item("bc_tagl"))
					If Not oCldRicm.ValCodiceDB(strCodartTMP , strDittaCorrente , "ARTICO" , "S" , "" , dttMaga , "" , "" , "") Then
                        Return False
					End If

					'Calcolo i colli in base all'unità di misura presente in BARCODE
					Dim ContBarcodeAr As Integer
					If dPesoTMP <> 0 OrElse dEAN128Qta <> 0 Then
						ContBarcodeAr = 0
					Else
						ContBarcodeAr = 1
					End If

					' The Integer 0/1 converts to Boolean, so 1 means an ordinary barcode worth
					' one unit of its own measure.
					If ContBarcodeAr Then	'non è un barcode a valore o EAN128 dove la qta è espressa nel barcode
						Dim StrUM As String = NTSCStr(dttTemp.Rows(0).Item("bc_unmis"))
						If StrUM = NTSCStr(dttMaga.Rows(0).Item("ar_unmis")) Then
							dColliDaDatabaseTMP = dQuantDaDatabaseTMP
						Else
							If StrUM = NTSCStr(dttMaga.Rows(0).Item("ar_unmis2")) Then
								' dQuantDaDatabaseTMP is still 1 here, so with ar_conver 6 one
								' scan of the secondary unit counts 6 packages.
								dColliDaDatabaseTMP = dQuantDaDatabaseTMP * NTSCDec(dttMaga.Rows(0).Item("ar_conver"))
							Else
								If StrUM = NTSCStr(dttMaga.Rows(0).Item("ar_confez2")) Then
									' With ar_qtacon2 12, one scan counts 1/12 of a package.
									dColliDaDatabaseTMP = dQuantDaDatabaseTMP / NTSCDec(dttMaga.Rows(0).Item("ar_qtacon2"))
								End If
							End If
						End If
					Else ' Barcode a peso/valore: la quantità è quella letta dal barcode
						If dEAN128Qta = 0 Then
							' The weight or value read from the barcode becomes the quantity.
							dQuantDaDatabaseTMP = dPesoTMP
							strUnMisDaBarcode = NTSCStr(dttUnMis.Rows(0).Item("bc_unmis"))
							Dim StrUM As String = NTSCStr(dttTemp.Rows(0).Item("bc_unmis")) 'Um del barcode trovato in BARCODE
							
							If StrUM = NTSCStr(dttMaga.Rows(0).Item("ar_unmis")) Then
								dColliDaDatabaseTMP = dQuantDaDatabaseTMP
							Else
								If StrUM = NTSCStr(dttMaga.Rows(0).Item("ar_unmis2")) Then
									If NTSCStr(dttMaga.Rows(0).Item("ar_unmis2")) = strUnMisDaBarcode Then ' Um secondaria dalla scheda articoli
										dColliDaDatabaseTMP = 1
									Else ' Um diversa da quella trovata dal barcode
										dColliDaDatabaseTMP = NTSCDec(dttMaga.Rows(0).Item("ar_qtacon2")) * NTSCDec(dttMaga.Rows(0).Item("ar_conver"))
									End If
								Else
									If StrUM = NTSCStr(dttMaga.Rows(0).Item("ar_confez2")) Then
										If NTSCStr(dttMaga.Rows(0).Item("ar_confez2")) = strUnMisDaBarcode Then
											dColliDaDatabaseTMP = 1
										Else
											' For example, ar_conver 2 and ar_qtacon2 5 give 1 / 2
											' / 5 = 0.1 packages.
											dColliDaDatabaseTMP = 1 / NTSCDec(dttMaga.Rows(0).Item("ar_conver")) / NTSCDec(dttMaga.Rows(0).Item("ar_qtacon2"))
										End If
									End If
								End If
							End If
						End If
					End If
				End If
				
				If dEAN128Qta <> 0 Then	'EAN128 con quantità espressa nel barcode
					' An EAN128 quantity replaces both values, and the packages come from
					' dColliDaBarcode, which was cleared to 0 above.
					dQuantDaDatabaseTMP = dEAN128Qta
					dColliDaDatabaseTMP = dColliDaBarcode
				End If
				
				' Rileggo l'articolo
				If Not oCldRicm.ValCodiceDb(strCodartTMP, strDittaCorrente, "ARTICO", "S", "", dttMaga, "", "", "") Then Return False
				If strTaglia <> "" Then
					strFiltroTaglia = " AND mp_tctaglia = " & CStrSQL(strTaglia)
				End If
				' Cerco articolo nella griglia con lo stesso codice e dove non ancora riscontrato
				ArRowTemp = dsRicm.Tables("MOVPIC").Select("mp_codart = " & CStrSQL(strCodartTMP) & strFiltroTaglia & " AND mp_flcompl = 'N'", "mp_idpall")
				
				' Controllo se trovato articolo
				If ArRowTemp.Length = 0 Then
					' Controllo se posso aggiungere al carico l'articolo
					If bAggArticoli Then
						' Aggiungo in griglia l'articolo
						If Not AggiungiNuovoArticolo(strCodartTMP, dttMaga, dsRicm, strLottoTMP, nLotto, strTaglia, ArRowTemp) Then Return False
					Else
						Return False
					End If
				End If
				
				' This runs before the quantity is increased, so on the first scan of a row
				' mp_quantriscr is still zero and the article flags are read.
				TestLottoMatricola(ArRowTemp(0), bLotto, bMatri, bUbic)
				
				If bUbic And Not bExtended Then
					ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129296992028750000, "Gli articolo gestiti a ubicazioni sono movimentabili solo se è presente il modulo della Logistica Estesa")))
					Return false
				End If
				
				' Calcolo quantità e colli scansiti da barcode
				Dim StrUnMisTemp As String = NTSCStr(ArRowTemp(0).Item("mp_unmis"))
				' The package count is worked out again from the grid row's unit, replacing the
				' earlier value whenever mp_unmis matches one of the article's three units. If
				' none matches, the earlier value is kept.
				If StrUnMisTemp = NTSCStr(dttMaga.Rows(0).Item("ar_unmis")) Then
					dColliDaDatabaseTMP = dQuantDaDatabaseTMP
				Else
					If StrUnMisTemp = NTSCStr(dttMaga.Rows(0).Item("ar_unmis2")) Then
						dColliDaDatabaseTMP = dQuantDaDatabaseTMP * NTSCDec(dttMaga.Rows(0).Item("ar_conver"))
					Else
						If StrUnMisTemp = NTSCStr(dttMaga.Rows(0).Item("ar_confez2")) Then
							dColliDaDatabaseTMP = dQuantDaDatabaseTMP / NTSCDec(dttMaga.Rows(0).Item("ar_qtacon2"))
						End If
					End If
				End If
				' Incremento quantitá scansita
				ArRowTemp(0).Item("mp_quantriscr") = NTSCDec(ArRowTemp(0).Item("mp_quantriscr")) + dQuantDaDatabaseTMP
				' Incremento colli scansiti
				ArRowTemp(0).Item("mp_colliriscr") = NTSCDec(ArRowTemp(0).Item("mp_colliriscr")) + dColliDaDatabaseTMP
				' Se ho il codice lotto lo sostituisco in griglia
				If strLottoTMP.Length > 0 Then
					ArRowTemp(0).Item("mp_codalflot") = strLottoTMP
					ArRowTemp(0).Item("mp_lotto") = nLotto
				End If
				' Se quantità richiesta raggiunta posso passare alla riga dopo
				If NTSCDec(ArRowTemp(0).Item("mp_quant")) = NTSCDec(ArRowTemp(0).Item("mp_quantriscr")) Then
					ArRowTemp(0).Item("mp_flcompl") = "S"
				End If
			End If
			
			' Whichever branch ran, dtrCurrent and strUdC point to the row that was just updated.
			dtrCurrent = ArRowTemp(0)
			strUdC = NTSCStr(ArRowTemp(0).Item("mp_idpall"))
			Return True
		Catch Err As Exception
			If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
			ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
		Finally
			BInValida = False
		End Try
	End Function
	'-----------------------------------------------------------------------------

	Public Overridable Function TestLottoMatricola (ByVal dtrRow As DataRow, ByRef bLotto As Boolean, ByRef bMatri As Boolean, ByRef bUbic As Boolean) As Boolean
		Dim dttTemp As New DataTable
		Try
			' Flags come from the ARTICO row only while nothing has been counted on the grid row
			' yet. Once any quantity is recorded, all three are returned as False.
			If NTSCDec(dtrRow.Item("mp_quantriscr")) = 0 Then
				oCldRicm.ValCodiceDb (NTSCStr(dtrRow.Item("mp_codart")), strDittaCorrente, "ARTICO", "S", "", dttTemp, "", "", "")
				If NTSCStr(dttTemp.Rows(0).Item("ar_geslotti")) = "S" Then
					bLotto = True
				Else
					bLotto = False
				End If
				If NTSCStr(dttTemp.Rows(0).Item("ar_gestmatr")) = "S" Then
					bMatri = True
				Else
					bMatri = False
				End If
				If NTSCStr(dttTemp.Rows(0).Item("ar_gesubic")) = "S" Then
					bUbic = True
				Else
					bUbic = False
				End If
			Else
				bMatri = False
				bLotto = False
				bUbic = False
			End If
			Return True
		Catch Err As Exception
			If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
			ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
		End Try
	End Function
	'-----------------------------------------------------------------------------

End Class
