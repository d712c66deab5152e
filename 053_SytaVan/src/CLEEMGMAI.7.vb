' Turns a parsed e-mail held in DataTables into rows ready for saving, pulls a date out of raw
' header text, saves messages together with any attached rfc822 messages, and moves a message
' between IMAP folders. Each public operation has a short overload that passes the class-level
' tables and a full overload with ByRef tables. The full overloads first offer the call to
' CheckInvokeCustomFunction; when that returns True, the possibly replaced ByRef values are copied
' back from the argument list and its result is returned unchanged. PreCompletaSalva swaps the
' shared srIn reader to re-parse embedded messages through RiceviEmail and always restores it.
Imports System.Text
Imports System.IO
Imports System.Threading
Imports SytaVan.CLN__STD

Partial Public Class CLEEMGMAI
	Inherits CLE__BASN

	''' <summary>
	''' Uses the class-level tables; on an exception the error goes to GestioneErroriThread and the
	''' function returns its default False.
	''' </summary>
	Public Overridable Function CompletaDati(ByVal strIndEmail As String, ByVal strId As String) As Boolean
		Try
			Return CompletaDati(strIndEmail, strId, dttDest, dttInfo, dttEmail, dttAllegato, dttAllegatoTmp)
		Catch ex As Exception
			GestioneErroriThread(ex)
		End Try
	End Function

	''' <summary>
	''' Fills row 0 of dttEmail1 from row 0 of dttInfo1 and builds one dttAllegato1 row per
	''' dttAllegatoTmp1 row. Both tables must already hold a row 0, and dttAllegato1 is expected to
	''' start empty because new rows are addressed by the same index i as the source rows.
	''' </summary>
	Public Overridable Function CompletaDati(ByVal strIndEmail As String, ByVal strId As String, ByRef dttDest1 As DataTable, ByRef dttInfo1 As DataTable, ByRef dttEmail1 As DataTable, _
														  ByRef dttAllegato1 As DataTable, ByRef dttAllegatoTmp1 As DataTable) As Boolean
		Dim strCharset As String = ""
		Dim dttAlle As New DataTable
		Dim i, k, j As Integer
		Dim strDestChar As String
		Dim bytData() As Byte
		Dim ArrStr() As String
		Try
			Dim ArrTmp() As String
			Dim ArrListTmp As ArrayList


			Dim objTmp As Object = Nothing
			' The list order fixes the indexes 2 to 6 that are read back below if a custom
			' function handles the call.
			ArrListTmp = New ArrayList(New Object() {strIndEmail, strId, dttDest1, dttInfo1, dttEmail1, dttAllegato1, dttAllegatoTmp1})
			If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), ArrListTmp, objTmp) Then
				dttDest1 = CType(ArrListTmp(2), DataTable)
				dttInfo1 = CType(ArrListTmp(3), DataTable)
				dttEmail1 = CType(ArrListTmp(4), DataTable)
				dttAllegato1 = CType(ArrListTmp(5), DataTable)
				dttAllegatoTmp1 = CType(ArrListTmp(6), DataTable)
				Return CType(objTmp, Boolean)
			End If

			dttEmail1.Rows(0)("em_testomsg") = dttInfo1.Rows(0)("strMsg")
			' Plain text is derived only for HTML bodies (lTipoTesto 3) and only when the target
			' column exists.
			If dttEmail.Columns.Contains("em_testomsgtxt") And CLN__STD.NTSCInt(dttInfo1.Rows(0)("lTipoTesto")) = 3 Then
				strCharset = CLN__STD.NTSCStr(dttInfo1.Rows(0)("strMsg"))
				' Reads the charset name after "charset=", skipping an opening quote and stopping
				' at the next quote or '>'. For 'charset="utf-8">' k lands on the u and i on the
				' closing quote, giving "utf-8".
				k = strCharset.ToLower.IndexOf("charset=")
				If k <> -1 Then
					k += 8
					If k < strCharset.Length AndAlso strCharset(k) = """"c Then k += 1
					i = strCharset.ToLower.IndexOfAny(New Char() {""""c, ">"c}, k)
					If i <> -1 Then
						strDestChar = strCharset.Substring(k, i - k)
						' An unknown charset name or a failed conversion is ignored and the text
						' stays as it was.
						Try
							bytData = System.Text.Encoding.Convert(System.Text.Encoding.GetEncoding(strDestChar), System.Text.Encoding.Default, System.Text.Encoding.Default.GetBytes(strCharset.ToCharArray))
							strCharset = New String(System.Text.Encoding.Default.GetChars(bytData))
						Catch ex As Exception
						End Try
					End If
				End If
				' Text before the body tag is dropped so head content does not end up in the plain
				' text.
				If strCharset.IndexOf("<body", StringComparison.CurrentCultureIgnoreCase) > -1 Then
					strCharset = strCharset.Substring(strCharset.IndexOf("<body", StringComparison.CurrentCultureIgnoreCase))
				End If
				' Removes every tag. Entities such as &amp; stay as written.
				strCharset = System.Text.RegularExpressions.Regex.Replace(strCharset, "<[^>]*>", "")
				dttEmail1.Rows(0)("em_testomsgtxt") = strCharset
			End If
			' PadLeft(1) turns an empty charset into a single space; longer values are unchanged.
			dttEmail1.Rows(0)("em_charset") = CLN__STD.NTSCStr(dttInfo1.Rows(0)("strCharset")).PadLeft(1, " "c)
			dttEmail1.Rows(0)("em_mailserver") = strIndEmail
			dttEmail1.Rows(0)("em_idmsgserver") = strId
			' The mail goes to the inbox, unread, when the sender differs from the account address
			' or also appears among the recipients; otherwise it is filed as sent and marked read.
			If CLN__STD.NTSCStr(dttEmail1.Rows(0)("em_mitt")).Trim() <> CLN__STD.NTSCStr(dttEmail1.Rows(0)("em_mailserver")).Trim() Or dttDest1.Select("emd_dest = " & CLN__STD.CStrSQL(dttEmail1.Rows(0)("em_mitt"))).Length <> 0 Then
				dttEmail1.Rows(0)("em_cartella") = "Posta in arrivo"
				dttEmail1.Rows(0)("em_letta") = "N"
			Else
				dttEmail1.Rows(0)("em_cartella") = "Posta inviata"
				dttEmail1.Rows(0)("em_letta") = "S"
			End If
			' Any lTipoTesto other than 1, 2 or 3 leaves em_tptesto as it was.
			Select Case CLN__STD.NTSCInt(dttInfo1.Rows(0)("lTipoTesto"))
				Case 2
					dttEmail1.Rows(0)("em_tptesto") = "P"
				Case 1
					dttEmail1.Rows(0)("em_tptesto") = "R"
				Case 3
					dttEmail1.Rows(0)("em_tptesto") = "H"
			End Select
			' An empty reply address is stored as one space rather than left empty.
			If CLN__STD.NTSCStr(dttEmail1.Rows(0)("em_indrisp")) = "" Then
				dttEmail1.Rows(0)("em_indrisp") = " "
			End If
			For i = 0 To dttAllegatoTmp1.Rows.Count - 1
				dttAllegato1.Rows.Add()
				' ema_riga is a three-digit counter from "010" followed by the attachment size
				' term. For i = 0 and a strFile 2048 characters long, 2048 / 1024 * 100 = 200,
				' giving "010200"; a 512-character file gives "01050", padded to "010500".
				Dim strRiga As String = (i + 10).ToString("000")
				Dim strDimensione As String = CLN__STD.NTSCStr(NTSCInt(CLN__STD.NTSCStr(dttAllegatoTmp1.Rows(i)("strFile")).Length / 1024 * 100))
				dttAllegato1.Rows(i)("ema_riga") = (strRiga & strDimensione).PadRight(6, "0"c)
				' The folder is the account address, a backslash and the message id, with every
				' character not allowed in a Windows path replaced by '_'.
				dttAllegato1.Rows(i)("ema_folder") = strIndEmail & "\" & strId.Replace("\", "_").Replace("/", "_").Replace(":", "_").Replace("*", "_").Replace("?", "_").Replace("""", "_").Replace("<", "_").Replace(">", "_").Replace("|", "_")
				dttAllegato1.Rows(i)("ema_cid") = dttAllegatoTmp1.Rows(i)("strCid")
				' Embedded messages get a placeholder name holding their index; PreCompletaSalva
				' later re-parses them separately.
				If CLN__STD.NTSCStr(dttAllegatoTmp1.Rows(i)("strTipologia")).ToLower = "rfc822" Then
					dttAllegato1.Rows(i)("ema_nomf") = "<BNET_EMAIL_ALLEGATA_" & CStr(i) & ">"
				ElseIf CLN__STD.NTSCStr(dttAllegatoTmp1.Rows(i)("strNomeFile")).Trim() <> "" Then
					Dim strNomeFile As String = CLN__STD.NTSCStr(dttAllegatoTmp1.Rows(i)("strNomeFile"))
					' For a quoted name only the text between the first two quotes is kept.
					If strNomeFile.IndexOf("""") > -1 Then
						ArrTmp = strNomeFile.Split(""""c)
						strNomeFile = ArrTmp(1)
					End If
					If strNomeFile.ToLower = "(senza nome).txt" Then
						strNomeFile = CStr(i) & "." & CLN__STD.NTSCStr(dttAllegatoTmp1.Rows(i)("strTipologia"))
					End If
					' Names are capped at 255 characters while keeping the last extension: a
					' 300-character name ending ".pdf" becomes its first 251 characters plus
					' ".pdf".
					If strNomeFile.Length > 255 Then
						ArrTmp = strNomeFile.Split("."c)
						If ArrTmp.Length > 1 Then
							Dim strEstensioneTemp As String = "." & ArrTmp(ArrTmp.Length - 1)
							strNomeFile = strNomeFile.Substring(0, 255 - strEstensioneTemp.Length) & strEstensioneTemp
						Else
							strNomeFile = strNomeFile.Substring(0, 255)
						End If
					End If
					dttAllegato1.Rows(i)("ema_nomf") = strNomeFile
				Else
					dttAllegato1.Rows(i)("ema_nomf") = "(Senza nome).txt"
				End If
				Select Case CLN__STD.NTSCStr(dttAllegatoTmp1.Rows(i)("strTipologia"))
					Case "msword"
						dttAllegato1.Rows(i)("ema_tipoall") = "D"
					Case "pdf", "x-pdf"
						dttAllegato1.Rows(i)("ema_tipoall") = "P"
					Case Else
						' The fallback compares the text after the last dot, case-sensitively; a
						' name with no dot is compared as a whole and ends up as "A".
						ArrStr = CLN__STD.NTSCStr(dttAllegato1.Rows(i)("ema_nomf")).Split("."c)
						Select Case ArrStr(ArrStr.Length - 1)
							Case "doc", "docx"
								dttAllegato1.Rows(i)("ema_tipoall") = "D"
							Case "pdf"
								dttAllegato1.Rows(i)("ema_tipoall") = "P"
							Case Else
								dttAllegato1.Rows(i)("ema_tipoall") = "A"
						End Select
				End Select
			Next
			Return (True)
		Catch ex As Exception
			GestioneErroriThread(ex)
		Finally
			' Clears the locals and calls LiberaMemoria on every exit path, including early
			' returns.
			ArrStr = Nothing
			strCharset = Nothing
			dttAlle = Nothing
			bytData = Nothing
			strDestChar = Nothing
			LiberaMemoria()
		End Try
	End Function

	''' <summary>
	''' Reads a header value starting 10 characters after lPos and tries to parse the date at its
	''' end into dtDate. lPos = -1 returns True without touching dtDate.
	''' </summary>
	Public Overridable Function CercaDataEMsgID_TrovaData(ByVal strMsg As String, ByVal lPos As Integer, ByRef dtDate As DateTime) As Boolean
		Dim strRigaData As String = ""
		Dim arrstr() As String
		Dim strtmp As String
		Try
			If lPos <> -1 Then
				lPos += 10
				' Collects characters until a CRLF that is not followed by a tab or space, so
				' folded continuation lines stay part of the same value.
				While strMsg.Substring(lPos, 2) <> Chr(13) & Chr(10) OrElse strMsg.Substring(lPos + 2, 1) = Chr(9) OrElse strMsg.Substring(lPos + 2, 1) = Chr(32)
					strRigaData &= strMsg.Substring(lPos, 1)
					lPos += 1
				End While
				' Only the last ';'-separated part is kept, then trailing non-digit characters are
				' trimmed, so a value ending " +0100 (CET)" is cut back to end at "+0100". A part
				' without digits returns False.
				arrstr = strRigaData.Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries)
				strRigaData = arrstr(arrstr.Length - 1)
				While Not IsNumeric(strRigaData.Substring(strRigaData.Length - 1, 1))
					strRigaData = strRigaData.Substring(0, strRigaData.Length - 1)
					If (strRigaData.Length - 1) < 0 Then
						Return False
					End If
				End While
				' The text after the last comma is parsed. If that fails, only the text before the
				' first '-' or '+' is tried. A second failure is swallowed and True is still
				' returned with dtDate unchanged.
				arrstr = strRigaData.Split(","c)
				Try
					strtmp = arrstr(arrstr.Length - 1)
					Try
						dtDate = DateTime.Parse(strtmp)
					Catch ex As Exception
						dtDate = DateTime.Parse(strtmp.Split("-"c, "+"c)(0))
					End Try
				Catch ex As Exception
				End Try
			End If
			Return True
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Function

	Public Overridable Function PreCompletaSalva(ByVal strIndirizzo As String, ByVal strId As String, ByVal bEmailAllegata As Boolean) As Boolean
		Try
			' Passes the class-level reader, writer and tables and an empty IMAP folder.
			Return PreCompletaSalva(strIndirizzo, strId, bEmailAllegata, swOut, srIn, dttEmail, dttDest, dttAllegato, dttInfo, dttAllegatoTmp, dttBoundary, "")
		Catch ex As Exception
			GestioneErroriThread(ex)
		End Try
	End Function

	Public Overridable Function PreCompletaSalva(ByVal strIndirizzo As String, ByVal strId As String, ByVal bEmailAllegata As Boolean, ByRef swOut1 As StreamWriter, ByRef srIn1 As StreamReader, ByRef dttEmail1 As DataTable, ByRef dttDest1 As DataTable, ByRef dttAllegato1 As DataTable, ByRef dttInfo1 As DataTable, ByRef dttAllegatoTmp1 As DataTable, _
															  ByRef dttBoundary1 As DataTable) As Boolean
		Try
			Dim objTmp As Object = Nothing
			Dim ArrListTmp As ArrayList

			ArrListTmp = New ArrayList(New Object() {strIndirizzo, strId, bEmailAllegata, swOut1, srIn1, dttEmail1, dttDest1, dttAllegato1, dttInfo1, dttAllegatoTmp1, dttBoundary1})
			If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), ArrListTmp, objTmp) Then
				swOut1 = CType(ArrListTmp(3), StreamWriter)
				srIn1 = CType(ArrListTmp(4), StreamReader)
				dttEmail1 = CType(ArrListTmp(5), DataTable)
				dttDest1 = CType(ArrListTmp(6), DataTable)
				dttAllegato1 = CType(ArrListTmp(7), DataTable)
				dttInfo1 = CType(ArrListTmp(8), DataTable)
				dttAllegatoTmp1 = CType(ArrListTmp(9), DataTable)
				dttBoundary1 = CType(ArrListTmp(10), DataTable)
				Return CType(objTmp, Boolean)
			End If

			' After the custom-function check, forwards to the full overload with an empty IMAP
			' folder name.
			Return PreCompletaSalva(strIndirizzo, strId, bEmailAllegata, swOut1, srIn1, dttEmail1, dttDest1, dttAllegato1, dttInfo1, dttAllegatoTmp1, dttBoundary1, "")
		Catch ex As Exception
			GestioneErroriThread(ex)
		End Try
	End Function

	''' <summary>
	''' Saves the message with CompletaSalva, then re-parses each rfc822 attachment as its own
	''' e-mail and saves it through a recursive call with bEmailAllegata True.
	''' </summary>
	Public Overridable Function PreCompletaSalva(ByVal strIndirizzo As String, ByVal strId As String, ByVal bEmailAllegata As Boolean, ByRef swOut1 As StreamWriter, ByRef srIn1 As StreamReader, ByRef dttEmail1 As DataTable, ByRef dttDest1 As DataTable, ByRef dttAllegato1 As DataTable, ByRef dttInfo1 As DataTable, ByRef dttAllegatoTmp1 As DataTable, _
															  ByRef dttBoundary1 As DataTable, ByVal strImapFolder As String) As Boolean

		Dim strMsg As String = ""
		Dim i As Integer
		Dim lId As Integer
		Dim srInTmp As StreamReader = Nothing
		Dim dtAllegatoTmp As New DataTable
		Try
			Dim objTmp As Object = Nothing
			Dim ArrListTmp As ArrayList

			ArrListTmp = New ArrayList(New Object() {strIndirizzo, strId, bEmailAllegata, swOut1, srIn1, dttEmail1, dttDest1, dttAllegato1, dttInfo1, dttAllegatoTmp1, dttBoundary1, strImapFolder})
			If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), ArrListTmp, objTmp) Then
				swOut1 = CType(ArrListTmp(3), StreamWriter)
				srIn1 = CType(ArrListTmp(4), StreamReader)
				dttEmail1 = CType(ArrListTmp(5), DataTable)
				dttDest1 = CType(ArrListTmp(6), DataTable)
				dttAllegato1 = CType(ArrListTmp(7), DataTable)
				dttInfo1 = CType(ArrListTmp(8), DataTable)
				dttAllegatoTmp1 = CType(ArrListTmp(9), DataTable)
				dttBoundary1 = CType(ArrListTmp(10), DataTable)
				Return CType(objTmp, Boolean)
			End If

			Dim strImapFolder1 As String = ""
			If CompletaSalva(bEmailAllegata, dttEmail1, dttDest1, dttInfo1, dttAllegato1) Then
				lId = CLN__STD.NTSCInt(dttEmail1.Rows(0)("em_id"))
				' Works on a copy of the attachment rows, because the nested RiceviEmail and
				' recursive calls receive dttAllegatoTmp1 and may change it while this loop runs.
				dtAllegatoTmp = dttAllegatoTmp1.Clone
				For i = 0 To dttAllegatoTmp1.Rows.Count - 1
					dtAllegatoTmp.Rows.Add(dttAllegatoTmp1.Rows(i).ItemArray)
				Next
				For i = 0 To dtAllegatoTmp.Rows.Count - 1
					If CLN__STD.NTSCStr(dtAllegatoTmp.Rows(i)("strTipologia")).ToLower = "rfc822" Then
						Dim stream2 As New MemoryStream
						' The embedded message text, with a final line holding a single dot, is
						' written to a memory stream that stands in for the server reader.
						Dim swOut1Tmp As New StreamWriter(stream2)
						swOut1Tmp.Write(CLN__STD.NTSCStr(dtAllegatoTmp.Rows(i)("strFile")).Trim() & ControlChars.NewLine & ".")
						swOut1Tmp.Flush()
						stream2.Seek(0, SeekOrigin.Begin)
						' The shared srIn is swapped for the memory reader and put back on each
						' branch and again in Finally, so the outer session continues on its own
						' stream.
						srInTmp = srIn
						srIn = New StreamReader(stream2)
						' The nested id appends "_rfc822_", the saved em_id and the attachment
						' index: for strId "ABC", em_id 42 and i = 1 it is "ABC_rfc822_42_1".
						If Not RiceviEmail(0, strIndirizzo, strId & "_rfc822_" & CStr(lId) & "_" & CStr(i), strMsg, True, Nothing, srIn, dttEmail1, dttDest1, dttAllegato1, dttInfo1, dttAllegatoTmp1, dttBoundary1, strImapFolder, strImapFolder1) Then
							strErrorMsgBox.Add(oApp.Tr(Me, 129180366031562500, "Errore durante la ricezione della e-mail.|" & ControlChars.NewLine & CLN__STD.NTSCStr(IIf(strMsg.Trim().Trim("."c) <> "", oApp.Tr(Me, 129671431375046266, "Riga che può aver generato l'errore: |" & strMsg & ControlChars.NewLine & "|"), "")) & "|L'e-mail non sarà scaricata."))
							GeneraEmailAvviso(strIndirizzo, strId & "_rfc822_" & CStr(lId) & "_" & CStr(i), bEmailAllegata, dttEmail1, strImapFolder1)
							If srInTmp IsNot Nothing Then
								srIn = srInTmp
							End If
						Else
							' No row left in dttEmail1 after parsing ends the process early with
							' success.
							If dttEmail1.Rows.Count = 0 Then
								Return True
							End If
							If srInTmp IsNot Nothing Then
								srIn = srInTmp
							End If
							PreCompletaSalva(strIndirizzo, strId, True, swOut1, srIn, dttEmail1, dttDest1, dttAllegato1, dttInfo1, dttAllegatoTmp1, dttBoundary1, strImapFolder)
						End If
					End If
				Next
				Return (True)
			Else
				' When saving fails, the error is queued for display, a notice e-mail is generated
				' for this message, and False is returned.
				strErrorMsgBox.Add(oApp.Tr(Me, 129180366052656250, "Errore durante il salvataggio dell'e-mail." & ControlChars.NewLine & "Ricezione dell'indirizzo '|" & strIndirizzo & "|' interrotta" & ControlChars.NewLine & "L'e-mail non sarà scaricata."))
				GeneraEmailAvviso(strIndirizzo, strId, bEmailAllegata, dttEmail1, strImapFolder1)
				Return False
			End If
		Catch ex As Exception
			GestioneErroriThread(ex)
		Finally
			If srInTmp IsNot Nothing Then
				srIn = srInTmp
			End If
		End Try

	End Function

	Public Overridable Function CompletaSalva(ByVal bEmailAllegata As Boolean) As Boolean
		Try
			Return CompletaSalva(bEmailAllegata, dttEmail, dttDest, dttInfo, dttAllegato)
		Catch ex As Exception
			GestioneErroriThread(ex)
		End Try
	End Function

	''' <summary>
	''' Moves a message by UID inside an IMAP session: it selects the source folder, copies the
	''' message to the target folder, flags the source copy deleted, then expunges.
	''' </summary>
	Public Overridable Function SpostaEmailRicevutaInPostaInviata(ByVal strUID As String, ByVal strPostaInArrivo As String, ByVal strPostaInviata As String, ByVal swOut1 As System.IO.StreamWriter, ByVal srIn1 As System.IO.StreamReader) As Boolean
		Dim strRisp As String = ""
		Try
			strRisp = InviaRichiestaRitornaRispostaImap(strImapPref & " SELECT """ & strPostaInArrivo & """", swOut1, srIn1)
			' The select must answer with a tagged OK; the copy fails only on a tagged BAD or NO.
			' The STORE and EXPUNGE replies are not checked.
			If strRisp.IndexOf(strImapPref & " OK") = -1 Then
				Return False
			End If
			strRisp = InviaRichiestaRitornaRispostaImap(strImapPref & " UID COPY " & strUID & " """ & strPostaInviata & """", swOut1, srIn1)
			If strRisp.IndexOf(strImapPref & " BAD ") > -1 OrElse strRisp.IndexOf(strImapPref & " NO ") > -1 Then
				Return False
			End If
			strRisp = InviaRichiestaRitornaRispostaImap(strImapPref & " UID STORE " & strUID & " FLAGS \deleted", swOut1, srIn1)
			' Waits half a second between setting the deleted flag and expunging.
			Thread.Sleep(500)

			strRisp = InviaRichiestaRitornaRispostaImap(strImapPref & " EXPUNGE", swOut1, srIn1)
			Return True
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
		' Reached only when the error handler raises an event instead of throwing.
		Return False
	End Function

	''' <summary>
	''' Runs the sender lookup on the class-level tables; an exception is passed to
	''' GestioneErroriThread and False is returned.
	''' </summary>
	Public Overridable Function CercaMitt() As Boolean
		Try
			Return CercaMitt(dttEmail, dttInfo)
		Catch ex As Exception
			GestioneErroriThread(ex)
		End Try
	End Function


End Class
