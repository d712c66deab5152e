' Goods-receipt lookups resolve handling units, GS1 and EAN128 barcodes, weight or value barcodes,
' lots and serial numbers. Each method passes strDittaCorrente and its inputs to oCldRicm for the
' database work, then turns the returned DataTable rows into a Boolean result and ByRef outputs.
' CercaMaga and VerificaGS1 both use VerificaLotto to turn lot text into a numeric lot.
' TrovaArticoloEAN128 leaves its parsed values in class fields. VerificaMatricola needs dtrCurrent
' and dtrEstremi to be set before it is called. When GestErrorCallThrow is false, an exception is
' raised as a remote event and the function returns its type's default value, which is False for
' the Boolean methods.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP


Partial Public Class CLERMRICM
	Inherits CLE__BASE

	''' <summary>
	''' Sets lLotto to -1 and clears strMatri, but strLotto and bUbic keep the caller's values
	''' unless the first article row's management flags replace them.
	''' </summary>
	Public Overridable Function CercaMaga(ByVal strUdC As String, ByRef lLotto As Int32, ByRef strLotto As String, ByRef strMatri As String, ByRef dttFase As DataTable, ByRef lFase As Integer, ByRef bUbic As Boolean) As Boolean

		Dim dttMaga As New DataTable
		Dim strLogmaga As String = ""

		Try

			' The ByRef arguments are packed in call order so that a custom override can change
			' them. Indexes 1 to 6 are read back in that same order when the override handles the
			' call.
			Dim alParameters As New ArrayList(New Object() {strUdC, lLotto, strLotto, strMatri, dttFase, lFase, bUbic})
			Dim ret As Object = Nothing

			If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), alParameters, ret) Then
				lLotto = NTSCInt(alParameters(1))
				strLotto = NTSCStr(alParameters(2))
				strMatri = NTSCStr(alParameters(3))
				dttFase = alParameters(4)
				lFase = NTSCInt(alParameters(5))
				bUbic = CBool(alParameters(6))
				Return CBool(ret)
			End If

			' -1 is the "no lot resolved" value, and it is still there on return when
			' VerificaLotto fails, because VerificaLotto writes lLotto only on success.
			lLotto = -1
			strMatri = ""

			' The data layer fills dttMaga, strLogmaga, dttFase and lFase. strLogmaga is later
			' passed to VerificaLotto as the article code.
			If Not oCldRicm.CercaMaga(strDittaCorrente, strUdC, strLogmaga, dttMaga, dttFase, lFase) Then
				Return False
			End If

			' A nonzero row count converts to True, and only the first row is read.
			If dttMaga.Rows.Count Then

				'Valorizzo il numero matricola se l'articolo
				'lo richiede ma non sto effettuando la lettura 
				'del barcode
				If NTSCStr(dttMaga.Rows(0).Item("tb_gestmat")) = "N" Then
					' Only the exact value "N" copies the default serial. Any other flag value
					' leaves strMatri empty.
					strMatri = NTSCStr(dttMaga.Rows(0).Item("tb_dmatric"))
				End If
				If NTSCStr(dttMaga.Rows(0).Item("tb_gestlot")) = "N" Then
					strLotto = NTSCStr(dttMaga.Rows(0).Item("tb_dlottox"))
					' The Boolean result is ignored, so an unknown lot leaves strLotto set to
					' tb_dlottox and lLotto at -1.
					VerificaLotto(strLotto, strLogmaga, lLotto)
				End If
				If NTSCStr(dttMaga.Rows(0).Item("tb_gestubi")) = "N" Then
					' The flag can only clear bUbic, never set it to True.
					bUbic = False
				End If

			End If

			Return True

		Catch Exc As Exception

			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(Exc, Me, , oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs(, GestError(Exc, Me, , oApp.InfoError)))
			End If

		End Try

	End Function

	Public Overridable Function VerificaGS1(ByVal strCode As String, ByRef strBarcodeOut As String, ByRef strLottoOut As String, ByRef lLottoOut As Int32) As Boolean

		Dim dtt As New DataTable

		Try
			'Controllo se c'è un gs1 a barre 
			If strCode.Length < 18 Then
				Return False
			End If
			' The code must be "01" at index 0 and "10" at index 16. The barcode is the 13
			' characters from index 3, so index 2 is skipped. The lot is everything from index 18
			' on: "01" + 14 characters + "10" + "ABC" gives lot "ABC", and an 18-character code
			' gives an empty lot.
			If strCode.IndexOf("01") = 0 And strCode.IndexOf("10", 16) = 16 Then
				strBarcodeOut = strCode.Substring(3, 13)
				strLottoOut = strCode.Substring(18)
				Dim strErr As String = ""
				' When the 13-character barcode is not in the BARCODE table, the result is still
				' True, with strBarcodeOut and strLottoOut filled and lLottoOut unchanged. When it
				' is found, the result is VerificaLotto's verdict for that barcode's article.
				If oCldRicm.ValCodiceDb(strBarcodeOut, strDittaCorrente, "BARCODE", "S", strErr, dtt, "", "", "") Then
					Return VerificaLotto(strCode.Substring(18), NTSCStr(dtt.Rows(0).Item("bc_codart")), lLottoOut)
				Else
					Return True
				End If
			Else
				Return False
			End If

		Catch Exc As Exception

			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(Exc, Me, , oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs(, GestError(Exc, Me, , oApp.InfoError)))
			End If

		End Try

	End Function


	''' <summary>
	''' Resolves lot text to a numeric lot for an article in two steps. The alphanumeric lot table
	''' is tried first; if that finds nothing, the text itself is tried as a lot number.
	''' </summary>
	Public Overridable Function VerificaLotto(ByVal strLotto As String, ByVal strArt As String, ByRef lLotto As Int32) As Boolean

		Dim dtt As New DataTable

		Try

			If Not oCldRicm.VerificaLottoAlfanum(strDittaCorrente, strLotto, strArt, dtt) Then
				Return False
			End If

			If dtt.Rows.Count Then
				' An alphanumeric match returns the numeric alo_lotto stored with it, so "ABC" can
				' map to whatever number that row holds.
				lLotto = NTSCInt(dtt.Rows(0).Item("alo_lotto"))
				Return True
			End If

			' The limit of at most 9 digits keeps the value inside Int32 range, since 999999999 is
			' below 2147483647. For example, "12345" goes on to the numeric lookup, while "ABC" or
			' "1234567890" returns False.
			If Not IsNumeric(strLotto) OrElse strLotto.Length > 9 Then
				Return False
			End If

			If Not oCldRicm.VerificaLotto(strDittaCorrente, NTSCInt(strLotto), strArt, dtt) Then
				Return False
			End If

			If dtt.Rows.Count = 0 Then
				Return False
			End If

			' With no alphanumeric match, the text itself is the lot number, so "12345" gives
			' lLotto = 12345.
			lLotto = NTSCInt(strLotto)
			Return True

		Catch Exc As Exception

			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(Exc, Me, , oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs(, GestError(Exc, Me, , oApp.InfoError)))
			End If

		End Try

	End Function

	''' <summary>
	''' Returns True only when no MOVPIC row has mp_flcompl = "N". An empty table, or flags with any
	''' other value, count as complete.
	''' </summary>
	Public Overridable Function TestControllo(ByVal dsRicm As DataSet) As Boolean

		Dim i As Integer

		Try

			For i = 0 To dsRicm.Tables("MOVPIC").Rows.Count - 1

				If NTSCStr(dsRicm.Tables("MOVPIC").Rows(i).Item("mp_flcompl")) = "N" Then
					Return False
				End If

			Next
			Return True

		Catch Exc As Exception

			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(Exc, Me, , oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs(, GestError(Exc, Me, , oApp.InfoError)))
			End If

		End Try

	End Function

	''' <summary>
	''' Marks every MOVPIC row in memory with "S". After this, TestControllo on the same DataSet
	''' returns True.
	''' </summary>
	Public Overridable Function SettaControllo(ByVal dsRicm As DataSet) As Boolean

		Dim i As Integer = 0

		Try

			For i = 0 To dsRicm.Tables("MOVPIC").Rows.Count - 1

				dsRicm.Tables("MOVPIC").Rows(i).Item("mp_flcompl") = "S"

			Next
			Return True

		Catch Exc As Exception

			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(Exc, Me, , oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs(, GestError(Exc, Me, , oApp.InfoError)))
			End If

		End Try

	End Function

	Public Overridable Function InserisciTTSTMATS(ByVal lInstId As Int32, ByVal lItem As Int32, ByVal dtrRow() As DataRow) As Boolean

		Try

			' Passes the call straight to the data layer, adding the current company code.
			InserisciTTSTMATS = oCldRicm.InserisciTTSTMATS(strDittaCorrente, lInstId, lItem, dtrRow)

		Catch Exc As Exception

			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(Exc, Me, , oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs(, GestError(Exc, Me, , oApp.InfoError)))
			End If

		End Try

	End Function

	''' <summary>
	''' Returns True only when the lookup succeeds and returns at least one handling-unit row.
	''' </summary>
	Public Overridable Function TestUdCGen(ByVal strUdc As String) As Boolean

		Dim dtt As New DataTable

		Try

			If Not oCldRicm.TestUdCGen(strDittaCorrente, strUdc, dtt) Then
				Return False
			End If

			If dtt.Rows.Count = 0 Then
				Return False
			End If

			Return True

		Catch Exc As Exception

			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(Exc, Me, , oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs(, GestError(Exc, Me, , oApp.InfoError)))
			End If

		End Try

	End Function

	Public Overridable Function UpdateUdCGen(ByVal strUdc As String, ByVal dtrRow As DataRow) As Boolean

		Try

			If Not oCldRicm.UpdateUdCGen(strDittaCorrente, strUdc, dtrRow) Then
				Return False
			End If

			Return True

		Catch Exc As Exception

			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(Exc, Me, , oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs(, GestError(Exc, Me, , oApp.InfoError)))
			End If

		End Try

	End Function

	Public Overridable Function CercaLotto(ByVal strArt As String, ByVal strCodalflot As String, ByRef dttOut As DataTable) As Boolean

		Try

			' dttOut is filled by the data layer, and its result is returned unchanged.
			CercaLotto = oCldRicm.CercaLotto(strDittaCorrente, strArt, strCodalflot, dttOut)

		Catch Exc As Exception

			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(Exc, Me, , oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs(, GestError(Exc, Me, , oApp.InfoError)))
			End If

		End Try

	End Function

	Public Overridable Function TrovaArticoloEAN128(ByVal strIn As String, ByRef strCodartOut As String) As Boolean

		Dim dttOut As DataTable = Nothing

		Try
			' The barcode already read by the application is moved into strEAN128Barcode.
			' IS_BarcodeRead is then cleared, so a later call does not pick up the same read
			' again.
			If IsBis() Then
				strEAN128Barcode = oApp.IS_BarcodeRead
				oApp.IS_BarcodeRead = ""
			End If
			' The cast requires oCleComm to be a CLELBMENU. Otherwise the InvalidCastException
			' goes through the error handling below. dttOut comes back as tipo/valore pairs.
			If Not CType(oCleComm, CLELBMENU).TrascodificaBarcodeEan128(strDittaCorrente, "BSRMRICM", strIn, strEAN128Barcode, dttOut) Then
				Return False
			End If

			' Each field takes the valore of its tipo row, or "" when the transcoding produced no
			' such row.
			strCodartOut = TrovaArticoloEAN128_RitornaDato(dttOut, "Articolo")
			nFaseArticoloDaBarcode = NTSCInt(TrovaArticoloEAN128_RitornaDato(dttOut, "Fase"))
			strUnMisDaBarcode = TrovaArticoloEAN128_RitornaDato(dttOut, "UnitaMisura")
			dColliDaBarcode = NTSCDec(TrovaArticoloEAN128_RitornaDato(dttOut, "Colli"))
			dEAN128Qta = NTSCDec(TrovaArticoloEAN128_RitornaDato(dttOut, "Quantita"))
			strEAN128Lotto = TrovaArticoloEAN128_RitornaDato(dttOut, "Lotto")
			strEAN128DtProd = TrovaArticoloEAN128_RitornaDato(dttOut, "DataProduzione")
			strEAN128DtScad = TrovaArticoloEAN128_RitornaDato(dttOut, "DataScadenza")
			strEAN128Matric = TrovaArticoloEAN128_RitornaDato(dttOut, "Matricola")

			Return True

		Catch Exc As Exception

			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(Exc, Me, , oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs(, GestError(Exc, Me, , oApp.InfoError)))
			End If

		End Try

	End Function

	''' <summary>
	''' Scans tokens from nStart onward and returns the index of the first one equal to APPS, MENU
	''' or F8, ignoring case. It returns -1 when there is none; for example, {"A","menu"} with
	''' nStart 0 gives 1.
	''' </summary>
	Public Overridable Function TrovaArticoloEAN128_TrovaFineMarcatore(ByVal strEAN128() As String, ByVal nStart As Integer) As Integer
		Dim i As Integer = 0

		Try

			For i = nStart To strEAN128.Length - 1
				If strEAN128(i).ToUpper = "APPS" Or strEAN128(i).ToUpper = "MENU" Or strEAN128(i).ToUpper = "F8" Then
					Return i
				End If
			Next

			Return -1

		Catch Exc As Exception

			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(Exc, Me, , oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs(, GestError(Exc, Me, , oApp.InfoError)))
			End If

		End Try

	End Function

	Public Overridable Function TrovaArticoloEAN128_RitornaDato(ByVal dttDatiBarcode As DataTable, ByVal strTipo As String) As String
		Dim dtrResult() As DataRow

		Try

			' CStrSQL quotes strTipo for the filter expression. Only the first matching row is
			' used, and the function returns "" when there is no match or after an error raised as
			' a remote event.
			dtrResult = dttDatiBarcode.Select("tipo = " & CStrSQL(strTipo))
			If dtrResult.Length > 0 Then
				Return NTSCStr(dtrResult(0).Item("valore"))
			End If

		Catch Exc As Exception

			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(Exc, Me, , oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs(, GestError(Exc, Me, , oApp.InfoError)))
			End If

		End Try

		Return ""

	End Function

	''' <summary>
	''' Only 13-digit numeric codes are considered. The weight lookup is tried first, then the value
	''' lookup, and nBCTipo comes back as 1 for weight or 2 for value when one of them matches.
	''' </summary>
	Public Overridable Function LeggiBarcodePesoValore(ByVal strCodiceLetto As String, ByRef strBCCodart As String, ByRef nBCTipo As Integer, ByRef dBCPeso As Decimal, ByRef dBCValore As Decimal, ByRef dttOut As DataTable) As Boolean

		Try

			If Len(strCodiceLetto) <> 13 Then Return False
			If Not IsNumeric(strCodiceLetto) Then Return False

			If Not oCldRicm.BarcodePeso(strDittaCorrente, strCodiceLetto, dttOut) Then
				Return False
			End If
			If dttOut.Rows.Count > 0 Then
				' The six-Q marker is tested before the five-Q one because a six-Q pattern also
				' contains five Qs. IndexOf > 0 requires the marker to come after the first
				' character. For example, the code "2001231234567" with six Qs gives digits
				' "123456", and 123456 / 1000 = 123.456.
				If NTSCStr(dttOut.Rows(0).Item("bc_code")).IndexOf("QQQQQQ") > 0 Then
					nBCTipo = 1
					strBCCodart = NTSCStr(dttOut.Rows(0).Item("bc_codart"))
					dBCPeso = NTSCDec(strCodiceLetto.Substring(6, 6)) / 1000
				ElseIf NTSCStr(dttOut.Rows(0).Item("bc_code")).IndexOf("QQQQQ") > 0 Then
					nBCTipo = 1
					strBCCodart = NTSCStr(dttOut.Rows(0).Item("bc_codart"))
					dBCPeso = NTSCDec(strCodiceLetto.Substring(7, 5)) / 1000
				End If
			End If
			If nBCTipo = 1 Then Return True


			' dttOut is reused for the value lookup, replacing the weight result.
			If Not oCldRicm.BarcodeValore(strDittaCorrente, strCodiceLetto, dttOut) Then
				Return False
			End If
			If dttOut.Rows.Count > 0 Then
				If NTSCStr(dttOut.Rows(0).Item("bc_code")).IndexOf("VVVVVV") > 0 Then
					nBCTipo = 2
					strBCCodart = NTSCStr(dttOut.Rows(0).Item("bc_codart"))
					' The same layout as the weight barcode, but with two decimals: digits
					' "123456" divided by 100 give 1234.56.
					dBCValore = NTSCDec(strCodiceLetto.Substring(6, 6)) / 100
				ElseIf NTSCStr(dttOut.Rows(0).Item("bc_code")).IndexOf("VVVVV") > 0 Then
					nBCTipo = 2
					strBCCodart = NTSCStr(dttOut.Rows(0).Item("bc_codart"))
					dBCValore = NTSCDec(strCodiceLetto.Substring(7, 5)) / 100
				End If
			End If
			If nBCTipo = 2 Then Return True


			Return False

		Catch Exc As Exception

			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(Exc, Me, , oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs(, GestError(Exc, Me, , oApp.InfoError)))
			End If

		End Try

	End Function

	''' <summary>
	''' Checks a serial number against stock and against the current receipt, following the
	''' ControllaMatricoleInCarico setting.
	''' </summary>
	Public Overridable Function VerificaMatricola(ByVal strMatricola As String) As Boolean

		Dim bWin As Boolean = False
		Dim dtt As DataTable = Nothing
		Dim strErrore As String = ""
		Dim curResiduo As Decimal = 0

		Try

			' Nothing means the setting has not been read yet. Once read and trimmed, even an
			' empty value is kept, so the setting is read at most once for this instance.
			If strControllaMatricoleInCarico Is Nothing Then
				strControllaMatricoleInCarico = oCldRicm.GetSettingBus("Bsmgmatr", "Opzioni", ".", "ControllaMatricoleInCarico", "", ".", "").Trim
			End If

			'Se opzione su output globale non attivo, la verifica non si effettua
			If strControllaMatricoleInCarico = "" Then Return True

			With dtrCurrent
				'NUOVA CHIAVE
				oCldRicm.ChiaveNuovoArt(strDittaCorrente, dtrEstremi, dtt)

				'Carica eventuale residuo della matricola
				oCldRicm.GetResiduoMatricola(strDittaCorrente, NTSCStr(.Item("mp_codart")), NTSCInt(.Item("mp_fase")), NTSCInt(dtt.Rows(0).Item("tm_magaz")), strMatricola,
																		 NTSCStr(dtrEstremi.Item("tm_tipork")), NTSCInt(dtrEstremi.Item("tm_anno")), NTSCStr(dtrEstremi.Item("tm_serie")), NTSCInt(dtrEstremi.Item("tm_numdoc")),
																		 curResiduo, bWin)

				'Se giacenza della matricola sull'articolo/fase trovato è > 0 lancio messaggio
				If curResiduo > 0 Then
					strErrore = oApp.Tr(Me, 128696854682343750, "Matricola '|" & strMatricola & "|' già presente in magazzino con esistenza > 0.")
				ElseIf dtrCurrent.Table.Select("mp_codart = " & CStrSQL(.Item("mp_codart")) & " AND mp_matric = " & CStrSQL(strMatricola)).Length > 0 Then
					strErrore = oApp.Tr(Me, 130473801518070702, "Matricola '|" & strMatricola & "|' già letta in questo ricevimento merci.")
				End If

				If strErrore <> "" Then
					'Se si vuole controllare MA non bloccare l'inserimento 
					'della matricola riferita a tale articolo, viene lanciato 
					'il messaggio normale MSG_INFO.

					'Se il controllo è di tipo "Segnala ma permetti inserimento",
					'lancia il remoteevent con MSG_INFO.

					'Se il controllo è di tipo "Blocca inserimento",
					'lancia il remoteevent senza pulsante evento.
					Select Case strControllaMatricoleInCarico
						' "A" reports the message and then falls through to return True.
						Case "A"
							ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", strErrore))
						' "B" reports the message and returns False, which blocks the serial. Any
						' other non-empty setting value returns True without a message.
						Case "B"
							ThrowRemoteEvent(New NTSEventArgs("", strErrore))
							Return False
					End Select
				End If
			End With

			Return True

		Catch Exc As Exception

			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(Exc, Me, , oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs(, GestError(Exc, Me, , oApp.InfoError)))
			End If

		End Try

	End Function

End Class
