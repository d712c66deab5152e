' Loads document-entry options from the business settings store into class fields, validates codes
' against database tables, and applies bulk changes to the rows of the dttEC grid table.
' LeggeRegistro reads each option through oCldGsof with a literal default, range-checks one of
' them, and then calls three folder-reading routines. ValCodice and GetMemDttArti both look codes
' up through oCldGsof.ValCodiceDb, and GetMemDttArti keeps a one-article cache in dttArti.
' CambioScontiTest and CambioDatiTestataInGriglia walk the dttEC rows; the second sets
' bNonValidareConfRifCorpo while it writes and clears it in Finally. Most other methods forward to
' oCldGsof, and LegNuma first maps the numerator type code.
Imports SytaVan.CLN__STD
Imports System.Runtime.InteropServices
Imports SytaVan.CLN_PACK

Partial Public Class CLECRGSOF
	Inherits CLE__BASN

	'Variabili per routine modulo NTSEC

	' Dati per la gestione delle promozioni
	Public Overridable Function LeggeRegistro() As Boolean

		' Options are read by group, section and key, and the same literal default appears in two
		' argument positions of each call.
		Try

			' Numeric options go through NTSCInt before assignment, while options held in str
			' fields, such as strVisMemList1, keep the text exactly as read.
			bMovimQtaLotti = NTSCInt(oCldGsof.GetSettingBus("BSCRGSOF", "Opzioni", ".", "MovimQtaLotti", "0", " ", "0"))
			nProponiArtSostitutivo = NTSCInt(oCldGsof.GetSettingBus("BSCRGSOF", "Opzioni", ".", "ProponiArtSostitutivo", "0", " ", "0"))
			bForzaLetturaPrezziQta = NTSCInt(oCldGsof.GetSettingBus("BSCRGSOF", "Opzioni", ".", "ForzaLetturaPrezziQta", "0", " ", "0"))
			bForzaLetturaScontiQta = NTSCInt(oCldGsof.GetSettingBus("BSCRGSOF", "Opzioni", ".", "ForzaLetturaScontiQta", "0", " ", "0"))
			strVisMemList1 = oCldGsof.GetSettingBus("BSCRGSOF", "Opzioni", ".", "Vis_mem_list1_ord", "N", " ", "N")

			bDisabilitaMsgPrezzoZero = NTSCInt(oCldGsof.GetSettingBus("BSCRGSOF", "Opzioni", ".", "DisabilitaMsgPrezzoZero", "0", " ", "0"))
			bDisabilitaMsgQuantZero = NTSCInt(oCldGsof.GetSettingBus("BSCRGSOF", "Opzioni", ".", "DisabilitaMsgQuantZero", "0", " ", "0"))
			bDisabilitaCheckAnnoData = NTSCInt(oCldGsof.GetSettingBus("BSCRGSOF", "Opzioni", ".", "DisabilitaCheckAnnoData", "0", " ", "0"))
			strContrFidoInsolinInsOrd = oCldGsof.GetSettingBus("BSCRGSOF", "Opzioni", ".", "Contr_fido_insol_ordine", "N", " ", "N")
			bNoCheckFidoSuPrev = NTSCInt(oCldGsof.GetSettingBus("BSCRGSOF", "OPZIONI", ".", "NoCheckFidoSuPrev", "0", " ", "0"))

			' These two calls pass defaults of -1 and 1 rather than 0, unlike the neighbouring
			' flag options.
			bApriRecordConQuery = NTSCInt(oCldGsof.GetSettingBus("BSCRGSOF", "Opzioni", ".", "ApriRecordConQuery", "-1", " ", "-1"))
			nIncremContatoreRiga = NTSCInt(oCldGsof.GetSettingBus("BSCRGSOF", "Opzioni", ".", "IncremContatoreRiga", "1", " ", "1"))

			bDescrAggKitSuNote = NTSCInt(oCldGsof.GetSettingBus("BSCRGSOF", "Opzioni", ".", "DescrAggKitSuNote", "0", " ", "0"))
			bChiediDestInTestata = NTSCInt(oCldGsof.GetSettingBus("BSCRGSOF", "Opzioni", ".", "ChiediDestInTestata", "0", " ", "0"))
			bRiportaNote1CF = NTSCInt(oCldGsof.GetSettingBus("BSCRGSOF", "Opzioni", ".", "RiportaNote1CF", "0", " ", "0"))
			bRiportaNote2CF = NTSCInt(oCldGsof.GetSettingBus("BSCRGSOF", "Opzioni", ".", "RiportaNote2CF", "0", " ", "0"))
			nVisMemNumList = NTSCInt(oCldGsof.GetSettingBus("BSCRGSOF", "Opzioni", ".", "VisMemNumList", "1", " ", "1"))
			strNoteNuoviDocumenti = oCldGsof.GetSettingBus("BSCRGSOF", "Opzioni", ".", "NoteNuoviDocumenti", "", " ", "")
			' UCase upper-cases the four TestSottoCosto values whatever case was stored, so they
			' can be compared against single upper-case letters like their defaults "N", "A", "U"
			' and "S".
			strTestSottoCosto = UCase(oCldGsof.GetSettingBus("BSCRGSOF", "Opzioni", ".", "TestSottoCosto", "N", " ", "N"))
			strTestSottoCostoQuando = UCase(oCldGsof.GetSettingBus("BSCRGSOF", "Opzioni", ".", "TestSottoCostoQuando", "A", " ", "A"))
			strTestSottoCostoTipo = UCase(oCldGsof.GetSettingBus("BSCRGSOF", "Opzioni", ".", "TestSottoCostoTipo", "U", " ", "U"))
			strTestSottoCostoZero = UCase(oCldGsof.GetSettingBus("BSCRGSOF", "Opzioni", ".", "TestSottoCostoZero", "S", " ", "S"))
			strVisNoteConto = oCldGsof.GetSettingBus("BSCRGSOF", "Opzioni", ".", "Vis_note_conto_in_ord", "N", " ", "N")

			bNomeDocWordNumero = NTSCInt(oCldGsof.GetSettingBus("BSCRGSOF", "OPZIONI", ".", "NomeDocWordNumero", "0", " ", "0"))
			bReprintDoc = NTSCInt(oCldGsof.GetSettingBus("BSCRGSOF", "OPZIONI", ".", "ConfermaRistampa", "0", " ", "0"))
			nCodpagapredefinito = NTSCInt(oCldGsof.GetSettingBus("BSCRGSOF", "Opzioni", ".", "Codpagapredefinito", "0", " ", "0"))
			' CBool(Val(...)) turns the text into a Boolean: Val parses leading numeric text, so
			' "-1" gives True, "0" gives False, and text that does not start with a number gives 0
			' and therefore False.
			bUsaCondPagContoFatt = CBool(Val(oCldGsof.GetSettingBus("BSCRGSOF", "Opzioni", ".", "UsaCondPagContoFatt", "-1", " ", "-1")))
			bSalvaNuovoDocApplicaPromo = CBool(Val(oCldGsof.GetSettingBus("BSCRGSOF", "Opzioni", ".", "SalvaNuovoDocApplicaPromo", "0", " ", "0")))
            bControllaOpIncaricatoAgente1 = CBool(Val(oCldGsof.GetSettingBus("BSCRGSOF", "OPZIONI", ".", "ControllaOpIncaricatoAgente1", "0", ".", "0")))
            lRiportaMisura1DaArtico = NTSCInt(oCldGsof.GetSettingBus("BSCRGSOF", "OPZIONI", ".", "RiportaMisura1DaArticolo", "0", ".", "0"))
            lRiportaMisura2DaArtico = NTSCInt(oCldGsof.GetSettingBus("BSCRGSOF", "OPZIONI", ".", "RiportaMisura2DaArticolo", "0", ".", "0"))
            lRiportaMisura3DaArtico = NTSCInt(oCldGsof.GetSettingBus("BSCRGSOF", "OPZIONI", ".", "RiportaMisura3DaArticolo", "0", ".", "0"))
            ' Sconti su colonne omaggi
            bConsentiScontiSuOmaggi = oCldGsof.GetSettingBus("OPZIONI", ".", ".", "ConsentiScontiSuOmaggi", "0", " ", "0")
            ' This option is read per company through GetSettingBusDitt with strDittaCorrente, and
            ' from group BSORGSOF instead of BSCRGSOF.
            nListinoCalcoloRicaricoMargine = NTSCInt(oCldGsof.GetSettingBusDitt(strDittaCorrente, "BSORGSOF", "OPZIONI", ".", "ListinoCalcoloRicaricoMargine", "0", ".", "0"))
            ' The allowed range is -2 to 9999 inclusive. For example, a stored 10000 or -3 raises
            ' a remote warning that shows the value between bars, the option is then set to 0, and
            ' loading continues, so the method still returns True.
            If nListinoCalcoloRicaricoMargine < -2 Or nListinoCalcoloRicaricoMargine > 9999 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130804005158503185, "Attenzione!" & vbCrLf & "L'opzione di registro:" & vbCrLf & " . 'BSORGSOF/OPZIONI/ListinoCalcoloRicaricoMargine'" & vbCrLf & "è stata impostata con un valore NON valido (|" & nListinoCalcoloRicaricoMargine.ToString & "|)." & vbCrLf & "Valore consentito compreso fra '-2' e '9999'." & vbCrLf & "L'opzione sarà considerata a '0'.")))
                nListinoCalcoloRicaricoMargine = 0
            End If
            bMargineValoreUnitario = oCldGsof.GetSettingBusDitt(strDittaCorrente, "BSCRGSOF", "OPZIONI", ".", "MargineValoreUnitario", "0", ".", "0")

            ' Dati per la gestione delle promozioni
            bAbilitaPromozioni = NTSCInt(oCldGsof.GetSettingBus("OPZIONI", ".", ".", "Abilita_Promozioni", "0", " ", "0"))
            ' The promotion and gift options below are read per company from group BSREGSRE.
            strStampaRigaOmaggi = oCldGsof.GetSettingBusDitt(strDittaCorrente, "BSREGSRE", "OPZIONI", ".", "StampaRigaOmaggi", "M", " ", "M")
            lCodivaOmaggi = NTSCInt(oCldGsof.GetSettingBusDitt(strDittaCorrente, "BSREGSRE", "OPZIONI", ".", "CodiceIvaOmaggi", "0", " ", "0"))
            strPromoNoStornoResi = oCldGsof.GetSettingBusDitt(strDittaCorrente, "BSREGSRE", "OPZIONI", ".", "TipiPromozioniSuiResi", "", ".", "")
            strOmaggiDesel = oCldGsof.GetSettingBusDitt(strDittaCorrente, "BSREGSRE", "OPZIONI", ".", "OmaggiProponiDeselezionati", "A", ".", "A")
            lCausaleScontiPiede = NTSCInt(oCldGsof.GetSettingBusDitt(strDittaCorrente, "BSREGSRE", "OPZIONI", ".", "CausaleScontiPiede", "0", " ", "0"))
            ' Cfr Modif_2332 - [NonStampareFigliKitSintetici]
            bNonStampareFigliKitSintetici = oCldGsof.GetSettingBusDitt(strDittaCorrente, "BSCRGSOF", "OPZIONI", ".", "NonStampareFigliKitSintetici", "0", " ", "0")

            'In Word
            LeggiCartella_per_documenti()
            ' The folder routines run only after every option above has been read, as the last
            ' steps before returning True.
            LeggiNomeSottocartella()
            LeggiNomeSottocartellaIn()
			Return True
		Catch ex As Exception
			' Any failure while reading options is always rethrown as NTSException; the other
			' methods here check GestErrorCallThrow first.
			Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
		End Try
	End Function

	''' <summary>
	''' An empty code counts as valid: 0 when strTipoCod is "N", blank text for any other type. An
	''' empty code clears the description column strDescr, if one is named, without querying. Any
	''' other code is looked up in strTabella, and dttTmp receives the lookup data when the caller
	''' passes it.
	''' </summary>
	Public Overridable Function ValCodice(ByRef e As DataColumnChangeEventArgs, ByVal strTabella As String, ByVal strDescr As String, ByVal strErrorMessage As String, Optional ByVal strTipoCod As String = "N", Optional ByRef dttTmp As DataTable = Nothing) As Boolean
		Dim bValCodice As Boolean = False
		Dim strDescrizione As String = ""

		Try

			If strTipoCod = "N" Then
				If NTSCInt(e.ProposedValue) = 0 Then
					If strDescr <> "" Then
						e.Row(strDescr) = ""
					End If
					Return True
				End If
			Else
				If e.ProposedValue.ToString.Trim = "" Then
					If strDescr <> "" Then
						e.Row(strDescr) = ""
					End If
					Return True
				End If
			End If

			bValCodice = oCldGsof.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, strTabella, strTipoCod, strDescrizione, dttTmp, "", "", "")

			If Not bValCodice Then
				' On a failed lookup, ProposedValue is reset to the row's current value for the
				' column, which cancels the change. The caller's message is then raised and False
				' returned.
				e.ProposedValue = e.Row(e.Column.ColumnName)
				ThrowRemoteEvent(New NTSEventArgs("", strErrorMessage))
				Return False
			End If

			If strDescr <> "" Then
				' strDescrizione is filled ByRef by ValCodiceDb and copied into the paired
				' description column.
				e.Row(strDescr) = strDescrizione
			End If

			Return True
		Catch ex As Exception
			' When GestErrorCallThrow is true the error propagates as NTSException; otherwise it
			' is raised as a remote event and False is returned.
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
			End If
			ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			Return False
		End Try
	End Function
	Public ReadOnly Property RecordIsChanged() As Boolean
		Get
			' bHasChangesET is exposed read-only, so callers can test it but not reset it.
			Return bHasChangesET
		End Get
	End Property

	''' <summary>
	''' Reapplies SettaValoriRiga to every dttEC row in order and calls EndEdit after each one, so
	''' each row's pending edit is committed before the next row. An empty table returns at once.
	''' </summary>
	Public Overridable Sub CambioScontiTest()
		Dim nRow As Integer = 0

        Try
            If dttEC.Rows.Count = 0 Then Exit Sub

            ' Rows.Count is re-read on each pass of the loop.
            Do While nRow < dttEC.Rows.Count
                SettaValoriRiga(dttEC.Rows(nRow))
                dttEC.Rows(nRow).EndEdit()
                nRow += 1
            Loop

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
	End Sub

	'I dati della tabella ARTICO servono in diverse parti e,
	'   per non farli leggere ogni volta dal DB, tengo una
	'   copia consolidata in una dataTable a livello di classe
	Public Overridable Function GetMemDttArti(ByVal strCodart As String) As DataTable
		Try
			' Caches a single article. For example, a first call with "A1" fills dttArti from the
			' database, a call with "a1" matches case-insensitively and returns the cached table
			' with no query, and a call with "B2" clears the table and reloads it.
			If dttArti Is Nothing Then
				oCldGsof.ValCodiceDb(strCodart, strDittaCorrente, "ARTICO", "S", "", dttArti, "", "", "")
				Return dttArti
			End If

			'qui dovrebbe esserne stato letto uno solo
			If dttArti.Rows.Count = 0 Then
				oCldGsof.ValCodiceDb(strCodart, strDittaCorrente, "ARTICO", "S", "", dttArti, "", "", "")
				Return dttArti
			End If
			' Only row 0 is compared, since the cache is expected to hold one article.
			If dttArti.Rows(0).Item("ar_codart").ToString.ToUpper <> strCodart.ToUpper Then
				dttArti.Clear()
				oCldGsof.ValCodiceDb(strCodart, strDittaCorrente, "ARTICO", "S", "", dttArti, "", "", "")
				Return dttArti
			End If

			'il documento e' sempre lo stesso
			Return dttArti
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
			End If
			ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			Return Nothing
		End Try
	End Function
	'******************************
	'Modifica 2293
	' Gestione modifica apportata nella procedura di cambio data, codice pagamento o aliquota iva
	' Fare evitare Query nella valida di riga
	'****************************************
	Public Overridable Sub CambioDatiTestataInGriglia(ByVal nCodese As Integer, ByVal strConfermato As String, ByVal strDatCons As String, ByVal strDatConf As String, ByVal nConsggconf As Integer, ByVal strRifiutato As String)
		' Copies header values onto every grid row. An argument is applied only when it is nonzero
		' or non-empty, so callers pass 0 or "" to leave that column untouched.
		Dim nRow As Integer = 0
		Dim nCount As Integer = 0
		Dim seleListini() As DataRow = Nothing
		Try
			If dttEC.Rows.Count = 0 Then Exit Sub
			For nRow = 0 To dttEC.Rows.Count - 1
				If nCodese <> 0 Then
					dttEC.Rows(nRow)("ec_codiva") = nCodese
				End If
				If strConfermato <> "" Then
                    ' The flag is set right before each write to ec_confermato or ec_abband and
                    ' stays set for the rest of the loop; the Finally block resets it to False,
                    ' even after a handled error.
                    bNonValidareConfRifCorpo = True
                    dttEC.Rows(nRow)("ec_confermato") = strConfermato
				End If
				If nConsggconf <> 0 Then
					dttEC.Rows(nRow)("ec_consggconf") = nConsggconf
				End If
                If strDatConf <> "" Then dttEC.Rows(nRow)("ec_datconf") = strDatConf
				If strDatCons <> "" Then
					dttEC.Rows(nRow)("ec_datcons") = strDatCons
				End If

				If strRifiutato <> "" Then
                    bNonValidareConfRifCorpo = True
                    dttEC.Rows(nRow)("ec_abband") = strRifiutato
				End If

			Next

			' AcceptChanges marks every row Unchanged, so these header-driven edits no longer show
			' as pending modifications in the row states.
			dttEC.AcceptChanges()

		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
			End If
			ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        Finally
            bNonValidareConfRifCorpo = False
        End Try
	End Sub

	Public Overridable Sub AggiornaCambio(ByVal nCodval As Integer, ByVal dtDataValidita As String, ByVal dCambio As Decimal, ByVal bSovrascrivi As Boolean)
		Try
			' Only forwards to oCldGsof; the remaining arguments pass through unchanged.
			oCldGsof.AggiornaCambio(nCodval, dtDataValidita, dCambio, bSovrascrivi)
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
			End If
			ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
		End Try
	End Sub

	Public Overridable Function GetOrganig(ByVal strCod As String, ByRef dttTmp As DataTable) As Boolean
		Try
			' Returns False when the ORGANIG lookup fails. On a handled error the function reaches
			' its end without Return and so yields the Boolean default, False.
			If Not oCldGsof.ValCodiceDb(strCod, strDittaCorrente, "ORGANIG", "S", "", dttTmp, "", "", "") Then
				Return False
			End If

			Return True
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
			End If
			ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
		End Try
	End Function

	Public Overridable Function GetRevisioneDaDoc(ByVal nAnno As Integer, ByVal strSerie As String, ByVal nNumord As Integer, ByRef ds As DataSet) As Boolean
		Try
			' Returns True once the call completes. If an error is handled without rethrowing,
			' execution falls through and the result is False.
			oCldGsof.GetRevisioneDaDoc(strDittaCorrente, nAnno, strSerie, nNumord, ds)
			Return True
		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
			End If
			ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
		End Try
	End Function

	Public Overridable Function LegNuma(ByVal strTipo As String, ByVal strSerie As String, ByVal nAnno As Integer) As Integer

		Dim strTipoMP As String = ""
		Dim strTipoNumeratore As String
        Try
            ' strTipoMP starts as the input, so any type code not listed below is passed on
            ' unchanged.
            strTipoMP = strTipo
            strTipoNumeratore = strTipo

            ' Several document types share one numerator. For example, "D" maps to "A", "K" maps
            ' to "L", "I" maps to "F", and "V" becomes the two-letter "VV".
            Select Case strTipoNumeratore
                Case "A", "D", "E", "N"
                    strTipoMP = "A"
                Case "B"
                    strTipoMP = "B"
                Case "C"
                    strTipoMP = "C"
                Case "M"
                    strTipoMP = "M"
                Case "Z"
                    strTipoMP = "Z"
                Case "L", "K", "J"
                    strTipoMP = "L"
                Case "W"
                    strTipoMP = "W"
                Case "T"
                    strTipoMP = "T"
                Case "U"
                    strTipoMP = "U"
                Case "F", "I"
                    strTipoMP = "F"
                Case "S"
                    strTipoMP = "S"
                Case "V"
                    strTipoMP = "VV"
                Case "!"
                    strTipoMP = "!"
            End Select

            ' The company, mapped type, series and year go to oCldGsof.LegNuma with True as the
            ' last argument. If an error is handled without rethrowing, the function returns the
            ' Integer default, 0.
            Return oCldGsof.LegNuma(strDittaCorrente, strTipoMP, strSerie, nAnno, True)

        Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
			End If
			ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

End Class
