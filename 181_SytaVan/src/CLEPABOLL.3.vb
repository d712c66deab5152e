' Part of the CLEPABOLL entity that reacts to edits in the CORPO detail rows and sets the entity
' up. BeforeColUpdate_CORPO_* methods check a proposed column value and fill linked columns, and
' they report problems through ThrowRemoteEvent. AfterColUpdate_CORPO raises GRIAGG, then calls a
' per-column handler found by reflection, then recalculates the row amount through
' SettaValoriRiga. The flags bInValidazCodart and bEndEditEC are shared by these methods, so a
' handler can rewrite many row fields without triggering recalculation or EndEdit midway. Init
' must run before InitExt, because InitExt uses oApp and oScript.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports SytaVan.CLU_STRUTT_DATI
Imports System.Reflection
Imports SytaVan.CLN__LNG
Imports SytaVan.CLA__DATI


Partial Public Class CLEPABOLL
	Inherits CLE__BASN


#Region "Variabili di modulo"

	' Codici moduli ulic

#End Region

	' Datatable per veloce aggiornamento campi di legame dettaglio da pratica

	Public Overridable Function BeforeColUpdate_CORPO_ec_valore(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
		Dim bRet As Boolean
		Try
			' Because And evaluates both sides, ec_acnum is always read. For example, ec_acnum = 3
			' with a proposed value of 100 only shows a notice; the method still returns True, so
			' the change is not blocked.
			If NTSCDec(e.ProposedValue) > 0 And Not NTSCInt(e.Row("ec_acnum")) = 0 Then
				ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 129690420885045531, "Attenzione: normalmente il valore delle righe di acconto dovrebbe essere negativo")))
			End If
			bRet = True
		Catch Err As Exception
			' In every handler, GestErrorCallThrow decides whether the error is rethrown or only
			' sent as a remote event; in the second case bRet stays False.
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
		Return bRet
	End Function

	Public Overridable Function BeforeColUpdate_CORPO_ec_stasino(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

		Dim bRet As Boolean
		Try
			Dim strStasino As String
			strStasino = e.ProposedValue.ToString

			Select Case strStasino
				Case "N", "B", "D"
					' For codes N, B and D, the message appears only when quantity, price and
					' value are all nonzero; for example, 2, 5 and 10 warn, but a price of 0 does
					' not. The edit is accepted either way.
					If Not (NTSCDec(e.Row("ec_quant")) = 0 Or _
							NTSCDec(e.Row("ec_prezzo")) = 0 Or _
							NTSCDec(e.Row("ec_valore")) = 0) Then
						ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222094843750, "Una riga da non stampare deve contenere valore o prezzo o quantità pari a 0.")))
					End If
				' Codes O, M and P zero all three discounts; any other code changes nothing.
				Case "O", "M", "P"
					e.Row("ec_scont1") = 0
					e.Row("ec_scont2") = 0
					e.Row("ec_scont3") = 0
			End Select

			bRet = True
		Catch Err As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
		Return bRet
	End Function

	Public Overridable Function BeforeColUpdate_CORPO_ec_contropac(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
		Dim dtbApp As New DataTable
		Dim strExtraFilter As String = ""

		Try
			' A zero contropartita also clears the linked ec_contoconac, so the two columns never
			' disagree.
			If NTSCInt(e.ProposedValue) = 0 Then
				e.Row("ec_contoconac") = 0
				Return True
			End If

			' ValCodice checks the code against TABCOVE and fills dtbApp; the result is copied
			' only when a row comes back.
			If Not ValCodice(e, "TABCOVE", "", oApp.Tr(Me, 129690427801269690, "Codice contropartita costo |" & NTSCInt(e.ProposedValue).ToString & "| non corretta"), _
							 "N", dtbApp) Then
				Return False
			End If

			If dtbApp.Rows.Count > 0 Then
				e.Row("ec_contoconac") = NTSCInt(dtbApp.Rows(0)("tb_concova"))
			End If

			Return True
		Catch Err As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
			End If
		End Try

	End Function

	''' <summary>
	''' If an exception is handled without rethrow, the function ends without Return and so yields
	''' False.
	''' </summary>
	Public Overridable Function BeforeColUpdate_CORPO_ec_contoconac(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
		Dim strMsg As String = ""

		Dim dtbApp As DataTable

		Try
			' Zero means no account and is accepted without a database lookup.
			If NTSCInt(e.ProposedValue) = 0 Then
				Return True
			End If

			dtbApp = Nothing
			If Not oCldBoll.ValCodiceDb(NTSCInt(e.ProposedValue).ToString, strDittaCorrente, "ANAGCA", "N", strMsg, dtbApp) Then
				' On a failed lookup the proposed value is reset to the current one, so the row
				' keeps its old account even though False is returned.
				e.ProposedValue = e.Row(e.Column.ColumnName)
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129690427776509639, "Sottoconto COSTO di CA inesistente")))
				Return False
			End If

			Return True
		Catch Err As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Function

	Public Overridable Sub AfterColUpdate_CORPO(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		''**************************************************
		''Routine Create Automatica
		''**************************************************

		Dim strEventName As String
		Dim mi As MethodInfo
		Try

			' No side effects occur while unloading or while validation is switched off.
			If bInUnload Then Exit Sub
			If bNonValidare Then Exit Sub

			' strPrevCelValue holds one-shot skip tokens such as "EC_QUANT;". The first match is
			' removed and this update is ignored; for example, "EC_QUANT;EC_PREZZO;" becomes
			' "EC_PREZZO;" after an ec_quant change.
			If Me.strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
				Me.strPrevCelValue = Me.strPrevCelValue.Remove(Me.strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
				Exit Sub
			End If
			bHasChangesET = True
			ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

			' bEndEditEC is False while AfterColUpdate_CORPO_ec_codvpar fills the row, so the row
			' is not closed halfway through.
			If bEndEditEC Then
				e.Row.EndEdit()
				e.Row.EndEdit()
			End If

			strEventName = "AfterColUpdate_CORPO_" & e.Column.ColumnName.ToLower

			' GetMethod is case-sensitive and finds only public methods, so handlers must be
			' public and named with the lowercase column, as in AfterColUpdate_CORPO_ec_codvpar.
			mi = Me.GetType.GetMethod(strEventName)
			If Not mi Is Nothing Then
				mi.Invoke(Me, New Object() {sender, e})
			End If
			' Modifica per riaggiornare importi riga.
			If Not bInValidazCodart Then
				Select Case e.Column.ColumnName.ToUpper
					Case "EC_CODVPAR", "EC_QUANT", "EC_PREZZO", "EC_CODIVA", _
							"EC_SCONT1", "EC_SCONT2", "EC_SCONT3"
						SettaValoriRiga(e.Row)
				End Select
			End If

		Catch Err As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
			End If
		End Try

	End Sub

	Public Overridable Function AfterColUpdate_CORPO_ec_codvpar(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
		Dim bRet As Boolean = False

		Try
			Dim drwEC As DataRow

			' This is set before the early returns, so Finally always restores both flags.
			bInValidazCodart = True

			If NTSCStr(e.Row.Item("ec_codvpar")).Trim = "" Then
				' Se la riga è vuota si può ritornare
				Return False
			End If
			' The code must exist in GetMemDttVpar; values are then read from row 0 of dttVpar and
			' of the header table dttET.
			If GetMemDttVpar(e.Row.Item("ec_codvpar").ToString).Rows.Count = 0 Then
				' Se non trova il vpar
				Return False
			End If

			' Pulizia e riempimento campi riga in oggetto
			bEndEditEC = False
			drwEC = e.Row
			drwEC.Item("ec_prezzo") = 0
			drwEC.Item("ec_quant") = 0
			drwEC.Item("ec_valore") = 0
			drwEC.Item("ec_descr") = NTSCStr(dttVpar.Rows(0).Item("tb_desvpar"))
			drwEC.Item("ec_tiporiga") = NTSCStr(dttVpar.Rows(0).Item("tb_tiporiga"))
			drwEC.Item("ec_unmis") = NTSCStr(dttVpar.Rows(0).Item("tb_unmis"))
			' A nonzero header et_codese overrides the default VAT code; IIf evaluates both
			' branches.
			drwEC.Item("ec_codiva") = IIf(NTSCInt(dttET.Rows(0).Item("et_codese")) = 0, dttVpar.Rows(0).Item("tb_pcodiva"), NTSCInt(dttET.Rows(0).Item("et_codese")))
			drwEC.Item("ec_note") = NTSCStr(dttVpar.Rows(0).Item("tb_pnote"))
			drwEC.Item("ec_tipoinp") = NTSCStr(dttVpar.Rows(0).Item("tb_tipoinp"))

			' V presets the value, Q the quantity, P the quantity and price, and X the quantity
			' and value. Any other input type leaves the three zeros written above.
			Select Case NTSCStr(dttVpar.Rows(0).Item("tb_tipoinp"))
				Case "V"
					drwEC.Item("ec_valore") = NTSCDec(dttVpar.Rows(0).Item("tb_impdapr"))
				Case "Q"
					drwEC.Item("ec_quant") = NTSCDec(dttVpar.Rows(0).Item("tb_qtadapr"))
				Case "P"
					drwEC.Item("ec_quant") = NTSCDec(dttVpar.Rows(0).Item("tb_qtadapr"))
					drwEC.Item("ec_prezzo") = NTSCDec(dttVpar.Rows(0).Item("tb_impdapr"))
				Case "X"
					drwEC.Item("ec_quant") = NTSCDec(dttVpar.Rows(0).Item("tb_qtadapr"))
					drwEC.Item("ec_valore") = NTSCDec(dttVpar.Rows(0).Item("tb_impdapr"))
			End Select

			' Controparita
			If NTSCInt(dttET.Rows(0).Item("et_controp")) = 0 Then
				drwEC.Item("ec_controp") = NTSCInt(dttVpar.Rows(0).Item("tb_pcontrop"))
				drwEC.Item("ec_contropac") = NTSCInt(dttVpar.Rows(0).Item("tb_contropac"))
			End If
			drwEC = Nothing

			Return True

		Catch Err As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
			End If
		Finally
			bInValidazCodart = False
			bEndEditEC = True
		End Try
	End Function

	Public Overridable Sub SettaValoriRiga(ByVal dtrEC As DataRow)
		Try
			' Se È prevista la gestione del valore - dalle specifiche
			If NTSCStr(dtrEC.Item("ec_tipoinp")) <> "P" Then Exit Sub

			' For example, price 10, quantity 3 and discounts 10, 5 and 0 give 30 × 0.90 × 0.95 ×
			' 1 = 25.65, which ArrDbl then rounds to the decimals from TrovaNdec(0).
			dtrEC.Item("ec_valore") = ArrDbl(NTSCDec(dtrEC.Item("ec_prezzo")) * _
									NTSCDec(dtrEC.Item("ec_quant")) * _
									(100 - NTSCDec(dtrEC.Item("ec_scont1"))) / 100 * _
									(100 - NTSCDec(dtrEC.Item("ec_scont2"))) / 100 * _
									(100 - NTSCDec(dtrEC.Item("ec_scont3"))) / 100, oCldBoll.TrovaNdec(0))

		Catch Err As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Sub

#Region " Propriètà "
	''' <summary>
	''' Read-only views of the *_P module fields.
	''' </summary>
	Public ReadOnly Property Moduli() As Integer
		Get
			Return Moduli_P
		End Get
	End Property

	Public ReadOnly Property ModuliExt() As Integer
		Get
			Return ModuliExt_P
		End Get
	End Property
	Public ReadOnly Property ModuliSup() As Integer
		Get
			Return ModuliSup_P
		End Get
	End Property
	Public ReadOnly Property ModuliSupExt() As Integer
		Get
			Return ModuliSupExt_P
		End Get
	End Property


	Public ReadOnly Property ModuliPtn() As Integer
		Get
			Return ModuliPtn_P
		End Get
	End Property

	Public ReadOnly Property ModuliPtnExt() As Integer
		Get
			Return ModuliPtnExt_P
		End Get
	End Property
#End Region

	Public Overrides Function Init(ByRef App As CLE__APP, _
									   ByRef oScriptEngine As INT__SCRIPT, _
									   ByRef oCleLbmenu As Object, _
									   ByVal strTabella As String, _
									   ByVal bRemoting As Boolean, _
									   ByVal strRemoteServer As String, _
									   ByVal strRemotePort As String) As Boolean

		' The name is replaced before MyBase.Init runs, so the base call receives BDPABOLL when
		' the default BD__BASE was set.
		If strNomeDal = "BD__BASE" Then strNomeDal = "BDPABOLL"

		MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

		' The cast throws if ocldBase is not a CLDPABOLL; the CLDPABOLL methods used elsewhere in
		' the class go through oCldBoll.
		oCldBoll = CType(ocldBase, CLDPABOLL)

		oCldBoll.Init(oApp)

		Return True

	End Function

	Public Overridable Function InitExt() As Boolean

		Try
			Dim strErr As String = ""
			Dim IMportExcel As Object = Nothing

			' The BEPABOLL entity is loaded as CLE__WORD, and its RemoteEvent is routed to
			' GestisciEventiEntityWord before the entity is initialised.
			If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEPABOLL", "BE__WORD", IMportExcel, strErr) Then
				Throw New NTSException(oApp.Tr(Me, 128607611686875000, "ERRORE in fase di creazione Entity:" & vbCrLf & _
								"|" & strErr & "|"))
			Else
				oCleWord = CType(IMportExcel, CLE__WORD)
				AddHandler oCleWord.RemoteEvent, AddressOf GestisciEventiEntityWord
			End If

			' Each step runs in order, and a False result stops initialisation before dtDataNewDoc
			' is set.
			If Not oCleWord.Init(oApp, oScript, False, "", "") Then Return False

			If Not LeggiRegistro() Then Return False

			If Not LeggeTabpepa() Then Return False

			dtDataNewDoc = Now

		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
				' If the exception is not rethrown, the caller still sees a failed initialisation.
				Return False
			End If
		End Try

		Return True

	End Function

End Class
