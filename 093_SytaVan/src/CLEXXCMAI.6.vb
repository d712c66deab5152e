Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Partial Public Class CLEXXCMAI
	Inherits CLE__BASE

	'Dati x classe c/s

	'Acquisisco Ditta corrente

#Region " Funzioni x gestione posta "

	Public Overridable Function ConvertiTestoCartella(ByVal strTesto As String) As String

		Dim dctAcc As New Dictionary(Of String, String)
		Dim mtchMime As Match
		Dim strB64 As String
		Dim strConv As String
		Dim bytB64 As Byte()

		Try

			'Ciclo su tutte le stringhe delimitate da & e - e ricavo il relativo utf7 convertito.
			mtchMime = Regex.Match(strTesto, "&([^-]*)-")
			While mtchMime.Success

				strB64 = NTSCStr(mtchMime.Groups(1).Value)
				strConv = ""
				' Each distinct run is decoded once, and the loop below then replaces all of its
				' occurrences.
				If Not dctAcc.ContainsKey("&" & strB64 & "-") Then

					' "&-" is the escaped form of a literal "&".
					If strB64.Length = 0 Then
						strConv = "&"
					Else

						Try

							' Modified base64 has no padding, so "=" is appended up to a multiple
							' of four characters. Any run that fails to decode is replaced by an
							' empty string.
							bytB64 = Convert.FromBase64String(strB64.PadRight(strB64.Length + (4 - strB64.Length Mod 4) Mod 4, "="c))
							' When every high byte is zero the UTF-16 big-endian text is Latin-1,
							' so only the odd-index bytes are kept. For example, "AOA" plus
							' "=" gives 00 E0, which becomes E0. Otherwise the run is decoded
							' as UTF-16 big-endian.
							If SoloByteAltiZero(bytB64) Then
								Dim bytTmp(NTSCInt(bytB64.Length / 2) - 1) As Byte
								For i As Integer = 1 To bytB64.Length - 1 Step 2
									bytTmp(NTSCInt(Math.Floor(i / 2))) = bytB64(i)
								Next
								bytB64 = bytTmp
								strConv = Encoding.UTF7.GetString(bytB64)
							Else
								strConv = Encoding.BigEndianUnicode.GetString(bytB64)
							End If
						Catch ex As Exception
							strConv = ""
						End Try

					End If

					dctAcc.Add("&" & strB64 & "-", strConv)

				End If

				'Sposto il cursore sulla prossima eventuale stringa utf7.
				mtchMime = mtchMime.NextMatch

			End While

			'Effettuo le conversioni.
			For Each strKey As String In dctAcc.Keys
				strTesto = strTesto.Replace(strKey, dctAcc(strKey))
			Next

		Catch ex As Exception

			If GestErrorCallThrow() Then

				'Sollevo direttamente l'eccezione al layer sovrastante.
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))

			Else

				'Intercetto l'errore qui e lancio l'evento.
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))

			End If

		End Try

		' When the error is raised as an event, the text comes back with only the replacements
		' done so far.
		Return strTesto

	End Function

	Private Function SoloByteAltiZero(ByVal bytDati As Byte()) As Boolean
		For i As Integer = 0 To bytDati.Length - 1 Step 2
			If bytDati(i) <> 0 Then Return False
		Next
		Return True
	End Function

	Public Overridable Function ListaCartelle(ByVal strEmail As String, ByVal lLivello As Integer, ByRef dttOut As DataTable, ByVal strDittaInUso As String, ByVal strCartella As String) As Boolean

		Dim lLivelloLista As Integer = 0

		Try

			' For an Integer, Nothing is 0. Level 0 skips the child lookup and the blank row, and
			' lLivelloLista stays 0.
			If lLivello <> Nothing Then

				'Ricavo le cartelle figlie e le utilizzo per stabilire il livello della lista delle cartelle.
				If Not oCldCmai.CercaCartelleFiglio(strDittaInUso, strEmail, strCartella, lLivello, dttOut) Then
					Return False
				End If

				' At level 1, no ed_liv2 values give 3, no ed_liv3 values give 2, and otherwise 1.
				Select Case lLivello

					Case 1
						If dttOut.Select("ed_liv2 IS NOT NULL AND ed_liv2 <> ''").Length = 0 Then
							lLivelloLista = 3
						ElseIf dttOut.Select("ed_liv3 IS NOT NULL AND ed_liv3 <> ''").Length = 0 Then
							lLivelloLista = 2
						Else
							lLivelloLista = 1
						End If

					Case 2
						If dttOut.Select("ed_liv3 IS NOT NULL AND ed_liv3 <> ''").Length = 0 Then
							lLivelloLista = 3
						Else
							lLivelloLista = 2
						End If

					Case 3
						lLivelloLista = 3

				End Select

			End If

			If Not oCldCmai.ListaCartelle(strCartella, lLivelloLista, lLivello, dttOut) Then
				Return False
			End If

			'Aggiungo la riga vuota.
			If lLivello <> Nothing Then

				dttOut.Rows.Add()
				dttOut.Rows(dttOut.Rows.Count - 1)("ed_cartella") = ""
				dttOut.Rows(dttOut.Rows.Count - 1)("ed_mailserver") = strEmail

			End If

			' This keeps the blank row from counting as a pending insert.
			dttOut.AcceptChanges()

			Return True

		Catch ex As Exception

			If GestErrorCallThrow() Then

				'Sollevo direttamente l'eccezione al layer sovrastante.
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))

			Else

				'Intercetto l'errore qui e lancio l'evento.
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))

			End If

		End Try

	End Function

	Public Overridable Function CaricaCombo(ByRef dttEmail As DataTable, ByRef dttDitta As DataTable) As Boolean

		Dim rows() As DataRow
		Dim intI As Integer
		Dim intJ As Integer

		Try

			'Effettuo il caricamento delle combobox
			If Not oCldCmai.CaricaCombo(dttEmail, dttDitta) Then
				Return False
			End If

			' Delete only marks the row, so Rows.Count and the indices stay fixed during the loop.
			' A marked row also drops out of later Select results, so the last row of each group
			' of equal "val" values is kept. This relies on the rows not being in Added state,
			' where Delete removes them at once.
			For intI = 0 To dttDitta.Rows.Count - 1

				rows = dttDitta.Select("val = '" & NTSCStr(dttDitta.Rows(intI)("val")).Replace("'", "''") & "'")

				If rows.Length > 1 Then
					dttDitta.Rows(intI).Delete()
				End If

			Next

			dttDitta.AcceptChanges()

			For intJ = 0 To dttEmail.Rows.Count - 1

				rows = dttEmail.Select("val = '" & NTSCStr(dttEmail.Rows(intJ)("val")).Replace("'", "''") & "'")

				If rows.Length > 1 Then
					dttEmail.Rows(intJ).Delete()
				End If

			Next

			dttEmail.AcceptChanges()

			Return True

		Catch ex As Exception

			If GestErrorCallThrow() Then

				'Sollevo direttamente l'eccezione al layer sovrastante.
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))

			Else

				'Intercetto l'errore qui e lancio l'evento.
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))

			End If

		End Try

	End Function

	Public Overridable Function CaricaFirma(ByRef dttFirm As DataTable) As Boolean

		Dim i As Integer

		Try

			'Effettuo il caricamento delle firme
			If Not oCldCmai.CaricaFirma(oApp.User.Nome, dttFirm) Then
				Return False
			End If

			' Adding "val" throws if the column already exists, so each table can come through
			' here only once.
			dttFirm.Columns.Add("val")

			For i = 0 To dttFirm.Rows.Count - 1

				dttFirm.Rows(i)("val") = NTSCStr(dttFirm.Rows(i)("em_email"))

			Next

			Return True

		Catch ex As Exception

			If GestErrorCallThrow() Then

				'Sollevo direttamente l'eccezione al layer sovrastante.
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))

			Else

				'Intercetto l'errore qui e lancio l'evento.
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))

			End If

		End Try

	End Function

	Public Overridable Function SalvaFirm(ByVal strFirma As String, ByVal dttFirma As DataTable, ByVal strDitta As String) As Boolean

		Dim rows() As DataRow
		Dim i As Integer
		Dim j As Integer

		Try

			'Verifico se ho i dati da modificare
			rows = dttFirma.Select("em_email = " & CStrSQL(strDitta))

			If rows.Length = 0 Then
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
				128965201955156250, "Errore durante il salvataggio dei dati.")))
				Return False
			End If

			'Rimuovo l'eventuale dichiarazione xml dalla firma.
			i = strFirma.IndexOf("<?xml:", StringComparison.CurrentCultureIgnoreCase)

			If i >= 0 Then

				j = strFirma.IndexOf(">"c, i)

				If j >= 0 Then
					strFirma = strFirma.Remove(i, j + 1 - i)
				End If

			End If

			'Eseguo il salva solo se è cambiato qualcosa.
			If strFirma <> NTSCStr(rows(0)("em_firmamail")) Then

				'Effettuo la copia delle immagini utilizzate nella firma in modo che anche chi non le ha memorizzate sul proprio PC possa vederle.
				If Not ConvertiFile(strFirma, strDitta, NTSCStr(rows(0)("em_email"))) Then
					Return False
				End If

				If Not oCldCmai.SalvaFirma(strDitta, _
																	 oApp.User.Nome, _
																	 strFirma) Then
					Return False
				End If

				' This keeps the cached row in step with the database, so RipristinaFirm returns
				' the saved text.
				rows(0)("em_firmamail") = strFirma
				rows(0).AcceptChanges()

			End If

			Return True

		Catch ex As Exception

			If GestErrorCallThrow() Then

				'Sollevo direttamente l'eccezione al layer sovrastante.
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))

			Else

				'Intercetto l'errore qui e lancio l'evento.
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))

			End If

		End Try

	End Function

	Public Overridable Function ConvertiFile(ByRef strFirma As String, ByVal strDitta As String, ByVal strEmail As String) As Boolean

		Dim dirDest As DirectoryInfo
		Dim fi As FileInfo
		Dim intI As Integer
		Dim intJ As Integer
		Dim astrImageFile() As String
		Dim strImageFilePath As String
		Dim strImageFileNot As String
		Dim strDirDest As String
		Dim strImageFilePresent As String
		Dim strImageFileOrig As String

		Try

			'Effettuo replace su file://
			strFirma = strFirma.Replace("file:///", "file://")

			intJ = strFirma.IndexOf("src=" & Chr(34) & "file://", StringComparison.CurrentCultureIgnoreCase)

			strDirDest = strAllegatiDir & "\Allegati\" & strEmail & "\" & strDitta & "\"
			strImageFileNot = strFirma

			While intJ <> -1

				'Acquisisco i dati.
				strImageFilePresent = strImageFileNot.Substring(intJ + 12)
				' The path ends at the first quote or space. If neither follows, Substring throws
				' and the error path is taken.
				intI = strImageFilePresent.IndexOfAny(New Char() {Chr(34), " "c})
				strImageFilePresent = strImageFileNot.Substring(intJ + 12, intI).Trim(Chr(34))
				strImageFileOrig = strImageFilePresent

				'Se non è nell'unità standard vado a vedere se è raggiungibile direttamente.
				If strImageFilePresent.Substring(1, 1) <> ":" Then
					strImageFilePresent = "\\" & strImageFilePresent
				End If

				' %20 is decoded before %25, so "%2520" becomes "%20" and not a space.
				strImageFilePath = strImageFilePresent.Replace("%20", " ").Replace("%25", "%").Replace("&amp;", "&")

				' One missing image stops the signature from being saved, though images handled
				' before it stay copied.
				If Not File.Exists(strImageFilePath) Then

					ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
					128965418915000000, "File non trovato: |" & strImageFilePath & "|")))

					Return False

				End If

				'Ricavo il nome del file, se manca lo copio nel path definito
				astrImageFile = strImageFilePath.Split(New Char() {"\"c, "/"c})

				'Se la cartella non esiste la vado a creare.
				If Not Directory.Exists(strDirDest) Then

					Directory.CreateDirectory(strDirDest)

					dirDest = New DirectoryInfo(strDirDest)
					dirDest.Attributes = FileAttributes.Hidden

				End If

				' Copying a file onto itself would fail, so the copy is skipped when the image
				' already sits in the destination folder. Paths are compared case-insensitively,
				' with slashes made the same.
				If strImageFilePath.Replace("\", "/").ToLower <> _
					(strDirDest + astrImageFile(astrImageFile.Length - 1)).Replace("\", "/").ToLower Then

					' Overwrite is on, so an image with the same file name from another folder
					' replaces the earlier copy.
					File.Copy(strImageFilePath, _
										strDirDest + astrImageFile(astrImageFile.Length - 1), True)

				End If

				fi = New FileInfo(strDirDest + astrImageFile(astrImageFile.Length - 1))
				' This keeps a read-only attribute carried over by the copy from blocking a later
				' overwrite.
				fi.Attributes = FileAttributes.Normal

				'Modifico il percorso sulla mia firma.
				strFirma = strFirma.Replace(strImageFileOrig, strDirDest + astrImageFile(astrImageFile.Length - 1))

				strImageFileNot = strImageFileNot.Substring(intI)
				intJ = strImageFileNot.IndexOf("src=" & Chr(34) & "file://", intJ + 1, StringComparison.CurrentCultureIgnoreCase)
			End While

			Return True

		Catch ex As Exception

			If GestErrorCallThrow() Then

				'Sollevo direttamente l'eccezione al layer sovrastante.
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))

			Else

				'Intercetto l'errore qui e lancio l'evento.
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))

			End If

		End Try

	End Function

	Public Overridable Function RipristinaFirm(ByVal dttFirma As DataTable, ByVal strEmail As String, ByRef strFirma As String) As Boolean

		Dim rows() As DataRow

		Try

			'Verifico se ho i dati da modificare
			rows = dttFirma.Select("em_email = " & CStrSQL(strEmail))

			If rows.Length = 0 Then
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
				128965209463750000, "Errore durante il salvataggio dei dati.")))
				Return False
			End If

			strFirma = NTSCStr(rows(0)("em_firmamail"))

			Return True

		Catch ex As Exception

			If GestErrorCallThrow() Then

				'Sollevo direttamente l'eccezione al layer sovrastante.
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))

			Else

				'Intercetto l'errore qui e lancio l'evento.
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))

			End If

		End Try

	End Function

	Public Overridable Function CancellaFirma(ByVal strDitta As String) As Boolean

		Try

			Return oCldCmai.CancellaFirma(strDitta, oApp.User.Nome)

		Catch ex As Exception

			If GestErrorCallThrow() Then

				'Sollevo direttamente l'eccezione al layer sovrastante.
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))

			Else

				'Intercetto l'errore qui e lancio l'evento.
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))

			End If

		End Try

	End Function

	Public Overridable Function ListaOperat(ByVal strDitta As String, ByVal strMailServer As String, ByVal strCartella As String, ByRef dttOut As DataTable) As Boolean

		Try

			If Not oCldCmai.ListaOperat(strDitta, strMailServer, strCartella, dttOut) Then
				Return False
			End If

			' dttCond is the same table object as dttOut, not a copy. AcceptChanges makes the
			' loaded rows the baseline for the Added/Modified filter used before saving.
			dttCond = dttOut
			dttCond.AcceptChanges()

			Return True

		Catch ex As Exception

			If GestErrorCallThrow() Then

				'Sollevo direttamente l'eccezione al layer sovrastante.
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))

			Else

				'Intercetto l'errore qui e lancio l'evento.
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))

			End If

		End Try

	End Function


	Public Overridable Function TuttiSolaLettura(ByVal strValore As String) As Boolean

		Dim row As DataRow

		Try

			For Each row In dttCond.Rows
				row("eda_readonly") = strValore
			Next

			Return True

		Catch ex As Exception

			If GestErrorCallThrow() Then

				'Sollevo direttamente l'eccezione al layer sovrastante.
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))

			Else

				'Intercetto l'errore qui e lancio l'evento.
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))

			End If

		End Try

	End Function

	Public Overridable Function RecordSalva(ByVal strDitta As String, ByVal strCartella As String) As Boolean

		Try

			' This must run first, because it fills codditt, eda_mailserver and eda_cartella on
			' the rows before they are passed to the save.
			If Not TestPreSalvaCondivisione(strDitta, strCartella) Then
				Return False
			End If

			If Not oCldCmai.SalvaCondivisione(dttCond) Then
				Return False
			End If

			' On failure the rows keep their pending state, so they can be saved again.
			dttCond.AcceptChanges()

			Return True

		Catch ex As Exception

			If GestErrorCallThrow() Then

				'Sollevo direttamente l'eccezione al layer sovrastante.
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))

			Else

				'Intercetto l'errore qui e lancio l'evento.
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))

			End If

		End Try

	End Function

	Public Overridable Function TestPreSalvaCondivisione(ByVal strDitta As String, ByVal strCartella As String) As Boolean

		Dim rows() As DataRow
		Dim row As DataRow
		Dim strMailServer As String = ""
		Dim dttOperat As New DataTable

		Try

			'Riempio automaticamente i dati ditta e cartella delle righe inserite.
			If Not CercaIndirizzoDaOperat(strDitta, oApp.User.Nome, strMailServer) Then
				Return False
			End If

			' Only added or changed rows are checked and filled.
			rows = dttCond.Select("", "", DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)

			For Each row In rows

				'Non posso condividere due volte la cartella con lo stesso operatore.
				If dttCond.Select("eda_operat = '" & NTSCStr(row("eda_operat")).Replace("'", "''") & "'").Length > 1 Then

					ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
					128987888786603782, "Operatore '|" & NTSCStr(row("eda_operat")) & "|' già presente")))

					Return False

				End If

				'Cerco sull'operat se il codice inserito è valido.
				If Not oCldCmai.OperatValido(NTSCStr(row("eda_operat")), dttOperat) Then
					Return False
				End If

				If dttOperat.Rows.Count = 0 Then

					ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
					128987915753228334, "Operatore '|" & NTSCStr(row("eda_operat")) & "|' inesistente")))

					Return False

				End If

				' Checking stops at the first bad row, and rows before it keep the values already
				' filled in.
				row("codditt") = strDitta
				row("eda_mailserver") = strMailServer
				row("eda_cartella") = strCartella

				If NTSCStr(row("eda_readonly")) = "" Then
					row("eda_readonly") = "N"
				End If

			Next

			Return True

		Catch ex As Exception

			If GestErrorCallThrow() Then

				'Sollevo direttamente l'eccezione al layer sovrastante.
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))

			Else

				'Intercetto l'errore qui e lancio l'evento.
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))

			End If

		End Try

	End Function

	Public Overridable Function RecordRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean

		Try

			' nRow indexes the current rows that match strFilter, not dttCond.Rows. Any exception
			' is swallowed and False is returned.
			dttCond.Select(strFilter)(nRow).RejectChanges()
			Return True

		Catch ex As Exception

		End Try

	End Function

	Public Overridable Sub AfterColUpdateAccc(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

		Dim strSub As String
		Dim getMeth As System.Reflection.MethodInfo

		Try
			' strPrevCelValue holds "COLUMN;" tokens for changes to ignore. One token is used up
			' per change, and that change neither sets bHasChangesAccc nor raises GRIAGG.
			If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() & ";") > -1 Then
				strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() & ";"), e.Column.ColumnName.ToUpper().Length + 1)
				Exit Sub
			End If

			bHasChangesAccc = True
			ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

			e.Row.EndEdit()

			'Commit
			e.Row.EndEdit()

			' Column handlers are found by name, e.g. column "eda_operat" calls a public
			' AfterColUpdate_eda_operat(sender, e). The name must be lower case, and an overloaded
			' name makes GetMethod throw.
			strSub = "AfterColUpdate_" & e.Column.ColumnName.ToLower
			getMeth = Me.GetType.GetMethod(strSub)
			If Not (getMeth Is Nothing) Then

				getMeth.Invoke(Me, _
											 New Object() {sender, e})
			End If


		Catch ex As Exception
			If GestErrorCallThrow() Then

				'Sollevo direttamente l'eccezione al layer sovrastante.
				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))

			Else

				'Intercetto l'errore qui e lancio l'evento.
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))

			End If
		End Try

	End Sub

	Public Overridable Function Apri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean

		Dim bRet As Boolean = False
		Dim strMainTable As String = "ACCCRM"

		Try

			strDittaCorrenteAccc = strDitta

			bRet = oCldCmai.GetData(strDittaCorrenteAccc, ds)

			If Not bRet Then
				Return False
			End If

			' Defaults are filled before the handlers are attached, so they neither set
			' bHasChangesAccc nor call column handlers.
			ocldBase.SetTableDefaultValueFromDB(strMainTable, ds)
			SetDefaultValue(ds)

			dsSharedAccc = ds

			' Handlers are added on every call, so opening the same DataSet twice makes each
			' change fire twice.
			AddHandler dsSharedAccc.Tables(strMainTable).ColumnChanging, AddressOf BeforeColUpdateAccc
			AddHandler dsSharedAccc.Tables(strMainTable).ColumnChanged, AddressOf AfterColUpdateAccc

			bHasChangesAccc = False
			Return True

		Catch ex As Exception

			If (GestErrorCallThrow) Then

				Throw New NTSException(GestError(ex, Me, , oApp.InfoError))

			Else

				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))

			End If

		End Try

	End Function

#End Region

End Class
