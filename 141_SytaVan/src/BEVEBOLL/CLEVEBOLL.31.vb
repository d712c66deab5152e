' Runs the pre-save checks for a document whose header is the first row of dttET and whose rows
' are in dttEC. Each check returns True to let the save go on and False to stop it. User messages
' go out through ThrowRemoteEvent, and a RetValue of "NO" cancels the save. One check sets
' ec_flcom, and possibly ec_magaz, on every row. The others compare per-size evaded quantities
' with their source rows, or list rows that have a zero price or a zero quantity.
Imports System.Data.Common
Imports System.Windows.Forms
Imports SytaVan.CLN__STD

Partial Public Class CLEVEBOLL
	Inherits CLEMGDOCU


	''' <summary>
	''' The check is skipped with True when Prg_BnpLusQbe is off or the authorization level is zero.
	''' On an exception GestErr runs and the function ends without a Return, so it yields the
	''' Boolean default, False.
	''' </summary>
	Public Overridable Function TestPreSalvaTestmag_CheckCollaudi() As Boolean
		Dim nDocCollaudati As Integer = 0
		Dim nDocTotali As Integer = 0
		Dim nODRCollaudati As Integer = 0
		Dim nODRTotale As Integer = 0
		' The "Attenzione!" prefix is the baseline. The length test at the end tells whether any
		' warning line was appended after it.
		Dim cMsg As String = "Attenzione!"

		Try
			'ATTENZIONE!
			'La gestione collaudi non dipende più dal settaggio NetLogistic.collaudi ma dalla coesistenza con Bnplusqbe e dalle autorizzazioni!
			If oApp.Prg_BnpLusQbe = False OrElse
				nLivelloAutSW(oApp.ListaModuliDitt(strDittaCorrente), "", 255) = 0 Then Return True

			' An empty control-type table only raises a notice. The save still goes ahead with
			' True.
			If oCldBoll.CheckRkinTabtcon(strDittaCorrente) = False Then
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129394988289531250, "Gestione collaudi: nella tabella dei tipi di controlli non sono presenti record. Non verranno generate le eventuali schede collaudo.")))
				Return True
			End If

			'Test se ho 2 righe corpo DOCUMENTO una con +1 e una con -1 in MOVMAG però la stessa cosa in alcunCORPO sui campi 
			'ec_codart, ec_fase e ec_quant
			'=> struttura dati SCANBSVEBOLL.dw
			Dim dttMovMag As DataTable = oCldBoll.GetMovmagAttualeDaTestata(dsShared)
			' Only movement rows with mm_flelab = "S" are examined. A warning line is added when
			' the matching document row no longer exists, or when its article, phase or quantity
			' differs. For example, mm_quant 10 against ec_quant 12 on row 3 adds a line for row
			' 3.
			For Each rec As DataRow In dttMovMag.Rows
				If NTSCStr(rec("mm_flelab")) = "S" Then
					'Riga collaudata
					Dim idxCorpo As DataRow() = dsShared.Tables("CORPO").Select("ec_riga = " & NTSCInt(rec("mm_riga")))
					If idxCorpo.Length = 0 Then
						'Alert (solo se trovo la riga in MOVMAG, ma non in ALCUNCORPO)
						cMsg &= vbCrLf & String.Format("La riga |{0}| è già collaudata, verrà ricreato il collaudo.", rec("mm_riga"))
					Else
						If NTSCStr(idxCorpo(0)("ec_codart")) <> NTSCStr(rec("mm_codart")) _
						Or NTSCInt(idxCorpo(0)("ec_fase")) <> NTSCInt(rec("mm_fase")) _
						Or NTSCDec(idxCorpo(0)("ec_quant")) <> NTSCDec(rec("mm_quant")) Then
							'Messaggio
							cMsg &= vbCrLf & String.Format("La riga |{0}| è già collaudata, verrà ricreato il collaudo.", rec("mm_riga"))
						End If
					End If
				End If
			Next

			' Each document row is passed to CercaContrda together with header values (type,
			' warehouse, account, document date) and the four counters. The result decides whether
			' the row gets ec_flcom "S" or "N".
			For Each rec As DataRow In dttEC.Rows
				If oCldBoll.CercaContrda(strDittaCorrente, "BSVEBOLL", dttET.Rows(0).Item("et_tipork").ToString, NTSCInt(dttET.Rows(0).Item("et_magimp")), NTSCInt(dttET.Rows(0).Item("et_conto")), 0, NTSCStr(rec("ec_codart")), NTSCInt(rec("ec_causale")), NTSCInt(rec("ec_fase")), NTSCDate(dttET.Rows(0).Item("et_datdoc")).ToShortDateString, bCollaudiSuDocEmessi,
										  nDocCollaudati, nDocTotali, nODRCollaudati, nODRTotale) Then
					rec("ec_flcom") = "S"

					'Si deve mettere in accettazione solo se presente il magazzino di riferimento nella tabella tget, non si deve fare sui carichi!
					Dim rdCorpo As DataRow = dttET.Rows(0)
					' The rdCorpo variable actually holds the header row. The acceptance warehouse
					' replaces ec_magaz only when nMagAccettazione is non-zero and the document
					' type is neither "A" nor "B".
					If nMagAccettazione <> 0 And (rdCorpo.Item("et_tipork").ToString <> "A" And rdCorpo.Item("et_tipork").ToString <> "B") Then
						rec("ec_magaz") = nMagAccettazione
					End If
					rdCorpo = Nothing
				Else
					rec("ec_flcom") = "N"
				End If
				' AcceptChanges returns the row to Unchanged, so the flags just set are not left
				' as pending modifications of the row.
				rec.AcceptChanges()
			Next

			' The user is asked only when at least one warning was appended. Any answer other than
			' "NO" continues.
			If cMsg.Length > "Attenzione!".Length Then
				'Chiedo se proseguire con il salvataggio della scheda
				Dim nRet As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 129394988289531250,
					cMsg & vbCrLf & "Proseguire con il salvataggio del documento?"))
				ThrowRemoteEvent(nRet)
				If nRet.RetValue = "NO" Then
					'Annullo il salvataggio del documento
					Return False
				End If
			End If

			Return True
		Catch ex As Exception
			Dim oErr As Exception = ex
			GestErr(oErr, Me)
		End Try
	End Function

	''' <summary>
	''' Delegates to the standard multi-stab check. On an exception it reports through GestErr and
	''' yields False.
	''' </summary>
	Public Overridable Function TestPreSalvaTestmag_CheckMultiStab() As Boolean
		Try
			Return [TestPreSalvaSTD_CheckMultiStab]()
		Catch ex As Exception
			Dim err As Exception = ex
			GestErr(err, Me)
		End Try
	End Function

	''' <summary>
	''' Makes two passes: the first over rows that reference an order row (ec_or* fields), the
	''' second over rows that reference a note row (ec_np* fields). For each referenced row it
	''' compares, for sizes 01 to 24, the summed document quantities with the figures from the
	''' database. It stops with False on the first size that goes negative when the balance flag is
	''' "C".
	''' </summary>
	Public Overridable Function TestPreSalvaTestmag_CheckEvasioneSaldoTC() As Boolean
		Dim dttTmpEC As New DataTable
		Dim DttAggregaTmpEC As New DataTable
		Dim oGroup As New CLEGROUPBY
		Dim cRighe As String = ""
		Dim cCampiSum As String = ""
		Dim nIdx As Integer = 0
		Dim drTMP As DataRow() = Nothing
		' Only indices 1 to 24 are read. GetQuaevaORDtc and GetQuaevaNOTAtc fill the array.
		Dim QuaEsistEvasa(25) As Decimal
		Dim nDL As Decimal = 0

		Try

			'Prenotazioni TC
			If Not oGroup.NTSGroupBy(dttEC, dttTmpEC, "ec_ortipo, ec_oranno, ec_orserie, ec_ornum, ec_orriga, MAX(ec_salcon) as ec_salcon", "ec_ornum > 0 AND xxo_codtagl <> 0", "ec_ortipo, ec_oranno, ec_orserie, ec_ornum, ec_orriga") Then Return False
			' With no such rows the method returns True at once.
			If dttTmpEC.Rows.Count = 0 Then Return True

			' Adds the QuaEva01..QuaEva24 and QuaDiff01..QuaDiff24 columns. It also builds an
			' aggregate list such as "SUM(ec_quant01) as QuaEva01, SUM(ec_quant02) as QuaEva02",
			' whose trailing ", " is cut off afterwards.
			For nIdx = 1 To 24
				dttTmpEC.Columns.Add("QuaEva" & nIdx.ToString("00"), GetType(Double))
				dttTmpEC.Columns.Add("QuaDiff" & nIdx.ToString("00"), GetType(Double))
				cCampiSum &= "SUM(ec_quant" & nIdx.ToString("00") & ") as QuaEva" & nIdx.ToString("00") & ", "
			Next

			dttTmpEC.AcceptChanges()
			cCampiSum = cCampiSum.Substring(0, cCampiSum.Length - 2)

			For Each riga As DataRow In dttTmpEC.Rows
				cRighe = ""
				' Collects the ec_riga values of every document row that points to the same order
				' row, giving for example "1, 4" for the IN filter.
				drTMP = dttEC.Select("ec_ortipo = " & CStrSQL(riga("ec_ortipo")) & " AND ec_oranno = " & riga("ec_oranno").ToString & " AND ec_orserie = " & CStrSQL(riga("ec_orserie")) & " AND ec_ornum = " & riga("ec_ornum").ToString & " AND ec_orriga = " & riga("ec_orriga").ToString)
				For nIdx = 0 To drTMP.Length - 1
					cRighe &= drTMP(nIdx).Item("ec_riga").ToString & ", "
				Next
				If cRighe.Length > 0 Then cRighe = cRighe.Substring(0, cRighe.Length - 2)

				' Sums the per-size quantities of those rows in dttECTC into a single aggregate
				' row. That row is read at index 0.
				If Not oGroup.NTSGroupBy(dttECTC, DttAggregaTmpEC, cCampiSum, "ec_riga IN (" & cRighe & ")", "") Then Return False
				For nIdx = 1 To 24
					riga("QuaEva" & nIdx.ToString("00")) = DttAggregaTmpEC.Rows(0)("QuaEva" & nIdx.ToString("00"))
				Next
				' The table is emptied so that the lookup below can write its QuaDiff columns into
				' it.
				DttAggregaTmpEC.Clear()
				' The lookup receives the current document's keys plus the order row key. It fills
				' QuaEsistEvasa and the aggregate table, and a failed lookup stops the save.
				If oCldBoll.GetQuaevaORDtc(strDittaCorrente, dttET.Rows(0).Item("et_tipork").ToString, NTSCInt(dttET.Rows(0).Item("et_anno")), dttET.Rows(0).Item("et_serie").ToString, NTSCInt(dttET.Rows(0).Item("et_numdoc")), NTSCStr(riga("ec_ortipo")), NTSCInt(riga("ec_oranno")), NTSCStr(riga("ec_orserie")), NTSCInt(riga("ec_ornum")), NTSCInt(riga("ec_orriga")), QuaEsistEvasa, DttAggregaTmpEC) = False Then Return False
				If DttAggregaTmpEC.Rows.Count > 0 Then
					For nIdx = 1 To 24
						riga("QuaDiff" & nIdx.ToString("00")) = DttAggregaTmpEC.Rows(0)("QuaDiff" & nIdx.ToString("00"))
					Next
				End If

				For nIdx = 1 To 24
					' Worked example: QuaDiff 10, QuaEva 12 and QuaEsistEvasa 1 give nDL = 10 - 12
					' + 1 = -1. With ec_salcon "C" the save is blocked and the message shows a
					' difference of 1.
					nDL = NTSCDec(riga("QuaDiff" & nIdx.ToString("00"))) - NTSCDec(riga("QuaEva" & nIdx.ToString("00"))) + QuaEsistEvasa(nIdx)
					If nDL < 0 And NTSCStr(riga("ec_salcon")) = "C" Then
						'Righe da bloccare
						If dttET.Rows(0).Item("et_tipork").ToString = "W" OrElse
						dttET.Rows(0).Item("et_tipork").ToString = ")" Then
							' For document types "W" and ")" the message asks for a balance
							' booking. Other types are asked for a balance fulfilment.
							ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129560829164482422, "E' obbligatorio prenotare a saldo la riga | " & riga("ec_orriga").ToString & "| del |" & DescrTiporkOr(riga("ec_ortipo").ToString) & "| n° |" & riga("ec_ornum").ToString & "| in quanto la quantità evasa, meno la prenotata, della taglia di indice |" & nIdx.ToString & "| supera la quantità originariamente ordinata di tale taglia (differenza |" & (nDL * -1).ToString(oApp.FormatImporti) & "|)")))
						Else
							ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129560826879599609, "E' obbligatorio evadere a saldo la riga | " & riga("ec_orriga").ToString & "| del |" & DescrTiporkOr(riga("ec_ortipo").ToString) & "| n° |" & riga("ec_ornum").ToString & "| in quanto la quantità evasa della taglia di indice |" & nIdx.ToString & "| supera la quantità originariamente ordinata di tale taglia (differenza |" & (nDL * -1).ToString(oApp.FormatImporti) & "|)")))
						End If
						Return False
					End If
				Next
			Next


			'Prenotazioni NOTE
			dttTmpEC.Clear()
			' The second pass reuses the same tables and variables, so they are reset first.
			DttAggregaTmpEC.Clear()
			cRighe = ""
			cCampiSum = ""
			nIdx = 0
			nDL = 0

			' Same grouping as the first pass, but keyed on the note reference and its ec_npsalcon
			' flag.
			If Not oGroup.NTSGroupBy(dttEC, dttTmpEC, "ec_nptipo, ec_npanno, ec_npserie, ec_npnum, ec_npriga, MAX(ec_npsalcon) as ec_npsalcon", "ec_npnum > 0 AND xxo_codtagl <> 0", "ec_nptipo, ec_npanno, ec_npserie, ec_npnum, ec_npriga") Then Return False
			If dttTmpEC.Rows.Count = 0 Then Return True

			For nIdx = 1 To 24
				dttTmpEC.Columns.Add("QuaEva" & nIdx.ToString("00"), GetType(Double))
				dttTmpEC.Columns.Add("QuaDiff" & nIdx.ToString("00"), GetType(Double))
				cCampiSum &= "SUM(ec_quant" & nIdx.ToString("00") & ") as QuaEva" & nIdx.ToString("00") & ", "
			Next

			dttTmpEC.AcceptChanges()
			cCampiSum = cCampiSum.Substring(0, cCampiSum.Length - 2)

			For Each riga As DataRow In dttTmpEC.Rows
				cRighe = ""
				drTMP = dttEC.Select("ec_nptipo = " & CStrSQL(riga("ec_nptipo")) & " AND ec_npanno = " & riga("ec_npanno").ToString & " AND ec_npserie = " & CStrSQL(riga("ec_npserie")) & " AND ec_npnum = " & riga("ec_npnum").ToString & " AND ec_npriga = " & riga("ec_npriga").ToString)
				For nIdx = 0 To drTMP.Length - 1
					cRighe &= drTMP(nIdx).Item("ec_riga").ToString & ", "
				Next
				If cRighe.Length > 0 Then cRighe = cRighe.Substring(0, cRighe.Length - 2)

				If Not oGroup.NTSGroupBy(dttECTC, DttAggregaTmpEC, cCampiSum, "ec_riga IN (" & cRighe & ")", "") Then Return False
				For nIdx = 1 To 24
					riga("QuaEva" & nIdx.ToString("00")) = DttAggregaTmpEC.Rows(0)("QuaEva" & nIdx.ToString("00"))
				Next
				DttAggregaTmpEC.Clear()
				If oCldBoll.GetQuaevaNOTAtc(strDittaCorrente, dttET.Rows(0).Item("et_tipork").ToString, NTSCInt(dttET.Rows(0).Item("et_anno")), dttET.Rows(0).Item("et_serie").ToString, NTSCInt(dttET.Rows(0).Item("et_numdoc")), NTSCStr(riga("ec_nptipo")), NTSCInt(riga("ec_npanno")), NTSCStr(riga("ec_npserie")), NTSCInt(riga("ec_npnum")), NTSCInt(riga("ec_npriga")), QuaEsistEvasa, DttAggregaTmpEC) = False Then Return False
				If DttAggregaTmpEC.Rows.Count > 0 Then
					For nIdx = 1 To 24
						riga("QuaDiff" & nIdx.ToString("00")) = DttAggregaTmpEC.Rows(0)("QuaDiff" & nIdx.ToString("00"))
					Next
				End If

				For nIdx = 1 To 24
					nDL = NTSCDec(riga("QuaDiff" & nIdx.ToString("00"))) - NTSCDec(riga("QuaEva" & nIdx.ToString("00"))) + QuaEsistEvasa(nIdx)
					If nDL < 0 And NTSCStr(riga("ec_npsalcon")) = "C" Then
						'Righe da bloccare
						If NTSCStr(riga("ec_nptipo")) = "W" Then
							ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129560836798134766, "E' obbligatorio evadere a saldo la riga | " & riga("ec_npriga").ToString & "| della NOTA DI PRELIEVO n° |" & riga("ec_npnum").ToString & "| in quanto la quantità evasa della taglia di indice |" & nIdx.ToString & "| supera la quantità originariamente prenotata di tale taglia (differenza |" & (nDL * -1).ToString(oApp.FormatImporti) & "|)")))
						Else
							ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133159337218880844, "E' obbligatorio evadere a saldo la riga | " & riga("ec_npriga").ToString & "| della NOTA DI ARRIVO n° |" & riga("ec_npnum").ToString & "| in quanto la quantità evasa della taglia di indice |" & nIdx.ToString & "| supera la quantità originariamente prenotata di tale taglia (differenza |" & (nDL * -1).ToString(oApp.FormatImporti) & "|)")))
						End If
						Return False
					End If
				Next
			Next


			Return True
		Catch ex As Exception
			Dim err As Exception = ex
			GestErr(err, Me)
			Return False
		End Try
	End Function
	''' <summary>
	''' On an exception GestErr runs and the function yields False.
	''' </summary>
	Public Overridable Function TestPreSalvaTestmag_CheckRighePrezzoAZero() As Boolean
		Dim cFiltro As String = ""
		Dim Righe() As DataRow = Nothing
		Dim myArg As NTSEventArgs = Nothing

		Try
#Region "Check prezzo"
			' When the final price message is off, or the price message is disabled, the
			' MsgPrezzoZeroSoloFinale setting for the document type decides. If it is zero, the
			' check is skipped with True.
			If bMsgPrezzoZeroFinale = False Or bDisabilitaMsgPrezzoZero = True Then
				bMsgPrezzoZeroSoloFinale = (Val(oCldBoll.GetSettingBusDitt(strDittaCorrente, "Bsveboll", "Opzioni", ".", "MsgPrezzoZeroSoloFinale", "0", NTSCStr(dttET.Rows(0).Item("et_tipork")), "0")) <> 0)
				If bMsgPrezzoZeroSoloFinale = True Then
					'Faccio i messaggi solo se ho il flag disabilitato
				Else
					Return True
				End If
			End If

			Select Case dttET.Rows(0).Item("et_tipork").ToString
				' Types "T" and "U" fall through with no check and reach Return True.
				Case "T", "U" 'Da scartare per prezzo a zero
				Case Else
					'Scheda collaudi		"E"
					'Ordini clienti		"W"
					'Bolle di uscita	")"
					'Bolle di acq.ni	"A"
					'Fatture di vendita	"X"
					'Fatture di acq.ni	"N"
					'Fatture immed. CVE	"Y"
					'Fatture immed. ACQ	"Z"
					'Scheda interna		"@"
					cFiltro = "ec_prezzo = 0 AND ec_codart <> 'D' AND ec_stasino NOT IN ('B', 'D', 'N')" & _
							  " AND ec_flkit NOT IN ('A', 'T')" & _
							  If(NTSCStr(dttEt_conto.Rows(0).Item("an_conaiprod")) = "S", " AND ec_codart NOT LIKE 'CONAI%'", "")

					' Zero-price rows are counted after excluding article "D", ec_stasino B/D/N
					' and kit flags A/T. CONAI articles are also excluded when the account's
					' an_conaiprod is "S".
					Righe = dttEC.Select(cFiltro)

					If Righe.Length = 0 Then Return True

					' cFiltro is reused as the message text. The "prime 20 " wording appears once
					' there are 20 or more rows.
					cFiltro = oApp.Tr(Me, 130108419666424199, "Attenzione!" & vbCrLf & _
						"Le seguenti " & NTSCStr(IIf(Righe.Length < 20, "", "prime 20 ")) & "righe del documento che si intende salvare, posseggono il prezzo a zero:")

					For Idx As Integer = 0 To Righe.Length - 1
						' At most 20 rows are listed, whatever the number of matches.
						If Idx >= 20 Then Exit For
						With Righe(Idx)
							cFiltro &= oApp.Tr(Me, 130108420452460241, vbCrLf & " . Riga --> '|" & NTSCStr(.Item("ec_riga")) & "|' - Articolo '|" & NTSCStr(.Item("ec_codart")) & "|'")
						End With
					Next

					cFiltro &= oApp.Tr(Me, 130108422286671297, vbCrLf & "Confermare ugualmente?")

					' Only a "NO" answer blocks the save.
					myArg = New NTSEventArgs("MSG_NOYES", cFiltro)
					ThrowRemoteEvent(myArg)
					If myArg.RetValue = "NO" Then Return False

			End Select
#End Region
			Return True
		Catch ex As Exception
			Dim err As Exception = ex
			GestErr(err, Me)
		End Try
	End Function
	''' <summary>
	''' Same flow as the price check, but with no document-type exclusion on the header. On an
	''' exception it also yields False.
	''' </summary>
	Public Overridable Function TestPreSalvaTestmag_CheckRigheQuantAZero() As Boolean
		Dim cFiltro As String = ""
		Dim Righe() As DataRow = Nothing
		Dim myArg As NTSEventArgs = Nothing

		Try
#Region "Check quantità"
			' If the MsgQuantZeroSoloFinale setting is zero, the check is skipped with True.
			If bMsgQuantZeroFinale = False Or bDisabilitaMsgQuantZero = True Then
				bMsgQuantZeroSoloFinale = (Val(oCldBoll.GetSettingBusDitt(strDittaCorrente, "Bsveboll", "Opzioni", ".", "MsgQuantZeroSoloFinale", "0", NTSCStr(dttET.Rows(0).Item("et_tipork")), "0")) <> 0)
				If bMsgQuantZeroSoloFinale = True Then
					'Faccio i messaggi solo se ho il flag disabilitato
				Else
					Return True
				End If
			End If

			' A quantity counts as zero when ec_quant is 0, or, for rows with ec_umprz 'S', when
			' ec_colli is 0. Rows of type Y or U, article "D" and ec_stasino B/D/N are ignored.
			cFiltro = "((ec_umprz = 'S' and ec_colli = 0) or ec_quant = 0) " & _
					  " AND ec_codart <> 'D' AND ec_tipork NOT IN ('Y', 'U') " & _
					  " AND ec_stasino NOT IN ('B', 'D', 'N')"
			Righe = dttEC.Select(cFiltro)

			If Righe.Length = 0 Then Return True

			cFiltro = oApp.Tr(Me, 133634395051178661, "Attenzione!" & vbCrLf & _
				"Le seguenti " & NTSCStr(IIf(Righe.Length < 20, "", "prime 20 ")) & "righe del documento che si intende salvare, posseggono la quantità a zero:")

			For Idx As Integer = 0 To Righe.Length - 1
				' The list stops after 20 rows, in the same way as the price check.
				If Idx >= 20 Then Exit For
				With Righe(Idx)
					cFiltro &= oApp.Tr(Me, 130108420452460241, vbCrLf & " . Riga --> '|" & NTSCStr(.Item("ec_riga")) & "|' - Articolo '|" & NTSCStr(.Item("ec_codart")) & "|'")
				End With
			Next

			cFiltro &= oApp.Tr(Me, 130108422286671297, vbCrLf & "Confermare ugualmente?")

			myArg = New NTSEventArgs("MSG_NOYES", cFiltro)
			ThrowRemoteEvent(myArg)
			' Only a "NO" answer blocks the save.
			If myArg.RetValue = "NO" Then Return False
#End Region
			Return True
		Catch ex As Exception
			Dim err As Exception = ex
			GestErr(err, Me)
		End Try
	End Function
End Class
