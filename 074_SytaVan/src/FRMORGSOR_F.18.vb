' Toolbar handlers for an order form that work on the first header row in oCleGsor.dttET and on
' the focused row of grvRighe. The linked-imports and linked-operations handlers follow the same
' cycle: they save the row and move its child rows out of dsGsor into a temporary dataset. They
' then edit that dataset in a modal form and merge the surviving rows back, after which they flag
' the header as changed, recompute the row and save it again. During that modal edit
' oCleGsor.dtrHT points at the focused row, and it is reset to Nothing in Finally. The other
' handlers open a previous-orders zoom, open the bill of materials, import rows from a terminal
' file and edit a row's note; every handler passes unexpected exceptions to CLN__STD.GestError.
#If DEBUG Then
#If CLR20 Then
Imports ERPGrid       ' DEBUG CLR20
#Else
Imports NTSGrid       ' DEBUG CLR40
#End If
#Else
Imports NTSGridRel    ' RELEAS CLR20 e CLR40
#End If
Imports NTSPrintFin4
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors.Repository

Partial Public Class FRMORGSOR_F
	Inherits FRM__CHIL

#Region "Variabili Oggetti Cle"
#End Region
#Region "Variabilie Other"
#End Region

#Region "Controlli"
#End Region

#Region "Sezione Evento ToolBar"

	''' <summary>
	''' Fills a CLE__PATB filter from the header's document type and account. Article code and phase
	''' are taken from the row only when the grid has focus and a current row; otherwise they stay
	''' empty and 0.
	''' </summary>
	Public Overridable Sub tlbPrecOrd_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tlbPrecOrd.ItemClick
		Dim oWriter As New CLE__PATB
		Try
			oWriter.strDescr = _
								  oCleGsor.GetWhereHlmoOfa _
										(True)
			' Rows(0) requires a loaded header; with no row, the exception is caught below and
			' reported.
			oWriter.strTipo = oCleGsor.dttET.Rows(0).Item("et_tipork").ToString
			oWriter.lContoCF = NTSCInt(oCleGsor.dttET.Rows(0).Item("et_conto"))
			oWriter.strCodart = "" ' codice articolo per il filtro
			oWriter.nFase = 0 ' fase per il filtro
			If grvRighe.Focused Then
				If grvRighe.NTSGetCurrentDataRow Is Nothing = False Then
					' controllo su riga selezionata 
					oWriter.strCodart = grvRighe.NTSGetCurrentDataRow.Item("ec_codart").ToString
					oWriter.nFase = NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_fase"))
				End If
			End If
			oWriter.dImporto = 0
			oWriter.bFlag1 = False
			oWriter.nTipologia = 0
			oWriter.oParam = Nothing
			oWriter.nMastro = 1
			' "ZOOMMOVORD": zoom standard di lancio precedenti ordini
			NTSZOOM.ZoomStrIn("ZOOMMOVORD", DittaCorrente, oWriter)
		Catch ex As Exception
			Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	''' <summary>
	''' Lets the user edit the CORPOIMP rows linked to the focused production line, then rebuilds
	''' and saves that line.
	''' </summary>
	Public Overridable Sub tlbImpCollegati_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tlbImpCollegati.ItemClick
		Dim frmImpor As FRMORIMPE = Nothing
		Dim dsImpI As DataSet = New DataSet()	'Creo un dataset di appoggio
		Dim nIndex As Integer = 0				'Utilizzo una variabile di appoggio
		Dim strOrdineSelezionato As String = "ec_riga"	'Variabile che mi serve per conservare l'ordine di visualizzazione che avevo scelto
		Dim DRImp As DataRow					'Mi serve per iterare la struttura del datatable temporaneo
		Dim DRImpOrdinato() As DataRow			'Mi serve per iterare la struttura del datatable ordinato

		Try
			frmImpor = NTSNewFormModal("FRMORIMPE")

			' The type is upper-cased first, so both "H" and "h" pass.
			If oCleGsor.dttET.Rows(0).Item("et_tipork").ToString.ToUpper <> "H" Then
				oApp.MsgBoxErr(oApp.Tr(Me, 128776136099724000, "Funzione disponibile solo per 'Ordini di produzione'"))
				Exit Try
			End If

			ValidaLastControl()

			' Commits the pending row before any rows are moved; if the save fails, nothing is
			' taken out of CORPOIMP.
			If oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) = False Then
				Exit Try
			End If
			If grRighe.Focused = False Then
				oApp.MsgBoxErr(oApp.Tr(Me, 128776134505556000, "Posizionarsi prima su una riga di griglia"))
				Exit Try
			End If
			If grvRighe.NTSGetCurrentDataRow Is Nothing Then
				oApp.MsgBoxErr(oApp.Tr(Me, 128776134599226000, "Posizionarsi prima su una riga di griglia con codice articolo impostato"))
				Exit Try
			End If
			If grvRighe.NTSGetCurrentDataRow.Item("ec_codart").ToString.Trim = "" Then
				oApp.MsgBoxErr(oApp.Tr(Me, 128776134611862000, "Posizionarsi prima su una riga di griglia con codice articolo impostato"))
				Exit Try
			End If

			Me.Cursor = Cursors.WaitCursor

			' Gives oCleGsor access to the parent row while the modal form runs; Finally clears it
			' on every exit path.
			oCleGsor.dtrHT = grvRighe.NTSGetCurrentDataRow

			' Clone copies only the schema, so the temporary table starts empty.
			dsImpI.Tables.Add(dsGsor.Tables("CORPOIMP").Clone)	' copia dello schema del DataTable indicato
			' nOrdrig picks the sort column for the rows passed to the dialog; any value outside 0
			' to 3 keeps the default "ec_riga".
			Select Case oCleGsor.nOrdrig
				Case 0 : strOrdineSelezionato = "ec_riga"
				Case 1 : strOrdineSelezionato = "ec_codart"
				Case 2 : strOrdineSelezionato = "ec_descr"
				Case 3 : strOrdineSelezionato = "ec_commeca"
			End Select

			' Picks the children whose ec_rigaor equals the focused row's ec_riga, so a focused
			' row with ec_riga 3 gives the filter "ec_rigaor = 3". ec_riga is a second sort key
			' that breaks ties.
			DRImpOrdinato = dsGsor.Tables("CORPOIMP").Select("ec_rigaor = " & NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_riga")).ToString, strOrdineSelezionato & " ASC, ec_riga ASC")

			For nIndex = 0 To DRImpOrdinato.Length - 1
				DRImp = DRImpOrdinato(nIndex)
				' The row is copied into the temporary table before the original is marked
				' deleted. AcceptChanges then removes the originals, so the rows merged back later
				' are the only copies.
				dsImpI.Tables("CORPOIMP").ImportRow(DRImp)
				DRImp.Delete()
			Next
			dsGsor.Tables("CORPOIMP").AcceptChanges()

			' The dialog works on the same oCleGsor instance as this form.
			frmImpor.oCleGsor = oCleGsor

			frmImpor.dttUm = dttUm
			frmImpor.bEt_Scorpo = ckEt_scorpo.Checked
			frmImpor.nEt_valuta = NTSCInt(edEt_valuta.Text)
			frmImpor.nEt_listino = NTSCInt(edEt_listino.Text)
			frmImpor.dtEt_datdoc = NTSCDate(edet_datdoc.Text)
			frmImpor.nAnnoDoc = NTSCInt(edAnnoDoc.Text)
			frmImpor.strSerieDoc = edSerieDoc.Text
			frmImpor.lNumdoc = NTSCInt(edNumDoc.Text)
			frmImpor.nEt_magaz = NTSCInt(edEt_magaz.Text)
			frmImpor.lEt_conto = NTSCInt(edEt_conto.Text)

			frmImpor.InitEntity(Me.oMenu, Nothing, dsImpI)

			frmImpor.ShowDialog()


			grvRighe.Focus()

			Dim nCont As Integer = 0
			' Rows with ec_riga greater than 0 are copied back into CORPOIMP. A row left with
			' ec_riga 0 or less is deleted in the temporary table and never returned.
			DRImpOrdinato = dsImpI.Tables("CORPOIMP").Select()
			For nCont = 0 To DRImpOrdinato.Length - 1
				If DRImpOrdinato(nCont).RowState <> DataRowState.Deleted Then
					' import degli inseriti 
					If NTSCInt(DRImpOrdinato(nCont).Item("ec_riga")) > 0 Then
						dsGsor.Tables("CORPOIMP").ImportRow(DRImpOrdinato(nCont))
					Else
						' import delle cancellazioni 
						DRImpOrdinato(nCont).Delete()
					End If

				End If
			Next
			' Drops the temporary table, then accepts CORPOIMP so the re-imported rows count as
			' unchanged.
			dsImpI.Tables.Clear()
			dsGsor.Tables("CORPOIMP").AcceptChanges()

			' SEGNALAZIONE DI MODIFICA
			oCleGsor.bHasChangesET = True

			' Recomputes the line from its updated children. If that changes the row, the project
			' values are realigned and the row is saved a second time.
			oCleGsor.ValorizzaProduzione(grvRighe.NTSGetCurrentDataRow)

			oCleGsor.SettaValoriRiga(grvRighe.NTSGetCurrentDataRow)

			If grvRighe.NTSGetCurrentDataRow.RowState <> DataRowState.Unchanged Then

				' And does not short-circuit, so both operands are evaluated; the warning appears
				' only when bModPM is set and the row has a task id above 0.
				If oCleGsor.bModPM And NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_pmtaskid")) > 0 Then
					oApp.MsgBoxInfo(oApp.Tr(Me, 128776134707248000, "ATTENZIONE:" + vbCrLf + "Prima del salvataggio della riga si procede alla rivalorizzazione del 'Carico da Produzione'." + vbCrLf + "A causa di ciò verranno ricalcolati anche i valori dei campi relativi al Project Management."))
				End If
				' Runs whenever the row changed, whether or not the warning was shown.
				Call oCleGsor.SistemaPMSalconDaQta(grvRighe.NTSGetCurrentDataRow)

				If oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) = False Then
					Exit Try
				End If
			End If
			' Skipped when the second save fails, because Exit Try jumps straight to Finally.
			AbilitaDisabilitaRigaNum()

		Catch ex As Exception
			Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		Finally
			If Not frmImpor Is Nothing Then frmImpor.Dispose()
			frmImpor = Nothing
			Me.Cursor = Cursors.Default
			oCleGsor.dtrHT = Nothing
		End Try
	End Sub

	''' <summary>
	''' Same cycle as the linked imports, applied to the line's ATTIVIT rows; each row carries its
	''' ASSRIS resource assignment in extra columns of the same temporary row.
	''' </summary>
	Public Overridable Sub tlbLavCollegate_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tlbLavCollegate.ItemClick
		Dim frmImpor As FRMORTTAT = Nothing
		Dim dsImpI As DataSet = New DataSet()
		Dim nIndex As Integer = 0
		Dim nSecondIndex As Integer = 0
		Dim drImpDettatta As DataRow = Nothing
		Dim drImpOrdinati() As DataRow = Nothing

		Try
			frmImpor = NTSNewFormModal("FRMORTTAT")
			If oCleGsor.dttET.Rows(0).Item("et_tipork").ToString.ToUpper <> "H" Then
				oApp.MsgBoxErr(oApp.Tr(Me, 128586969528593750, "Funzione disponibile solo per 'Ordini di produzione'"))
				Exit Try
			End If
			ValidaLastControl()

			If oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) = False Then
				Exit Try
			End If
			If grRighe.Focused = False Then
				oApp.MsgBoxErr(oApp.Tr(Me, 128776134518192000, "Posizionarsi prima su una riga di griglia"))
				Exit Try
			End If
			If grvRighe.NTSGetCurrentDataRow Is Nothing Then
				oApp.MsgBoxErr(oApp.Tr(Me, 128776134624498000, "Posizionarsi prima su una riga di griglia con codice articolo impostato"))
				Exit Try
			End If
			If grvRighe.NTSGetCurrentDataRow.Item("ec_codart").ToString.Trim = "" Then
				oApp.MsgBoxErr(oApp.Tr(Me, 128776134636822000, "Posizionarsi prima su una riga di griglia con codice articolo impostato"))
				Exit Try
			End If
			Me.Cursor = Cursors.WaitCursor

			oCleGsor.dtrHT = grvRighe.NTSGetCurrentDataRow

			' Accepting both tables first means RejectChanges in Catch cannot undo edits made
			' before this handler.
			dsGsor.Tables("ATTIVIT").AcceptChanges()
			dsGsor.Tables("ASSRIS").AcceptChanges()
			dsImpI.Tables.Add(dsGsor.Tables("ATTIVIT").Clone)
			' Adds every ASSRIS column except codditt and ts to the temporary ATTIVIT schema, with
			' the same type and default. A name already present in ATTIVIT would make Columns.Add
			' throw.
			For nIndex = 0 To dsGsor.Tables("ASSRIS").Columns.Count - 1
				If dsGsor.Tables("ASSRIS").Columns(nIndex).ColumnName.ToLower <> "codditt" And dsGsor.Tables("ASSRIS").Columns(nIndex).ColumnName.ToLower <> "ts" Then
					dsImpI.Tables("ATTIVIT").Columns.Add(dsGsor.Tables("ASSRIS").Columns(nIndex).ColumnName, dsGsor.Tables("ASSRIS").Columns(nIndex).DataType)
					dsImpI.Tables("ATTIVIT").Columns(dsGsor.Tables("ASSRIS").Columns(nIndex).ColumnName).DefaultValue = dsGsor.Tables("ASSRIS").Columns(nIndex).DefaultValue
				End If
			Next

			' Operations of the focused line, ordered by phase.
			drImpOrdinati = dsGsor.Tables("ATTIVIT").Select("at_riga = " & NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_riga")).ToString, "at_fase")

			For nIndex = 0 To drImpOrdinati.Length - 1
				drImpDettatta = drImpOrdinati(nIndex)
				dsImpI.Tables("ATTIVIT").ImportRow(drImpDettatta)	' copio il dataRow prima di cancellarlo

				' cerco la rispettiva riga di risorse, che cancello successivamente, e ne copio i valori
				' sulla riga di attività appena importata
				Dim drImpDettattaRig() As DataRow = dsImpI.Tables("ATTIVIT").Select("at_riga = " & drImpDettatta("at_riga").ToString & " AND at_fase = " & drImpDettatta("at_fase").ToString)
				' Only the first ASSRIS row matching the row and phase is copied onto the
				' temporary row and then deleted from ASSRIS. When there is no match, the ASSRIS
				' columns keep their defaults.
				Dim DRImpOrdinatoAssris() As DataRow = dsGsor.Tables("ASSRIS").Select("as_riga = " & drImpDettattaRig(0)("at_riga").ToString & " AND as_fase = " & drImpDettattaRig(0)("at_fase").ToString)
				If DRImpOrdinatoAssris.Length > 0 Then
					For nSecondIndex = 0 To dsGsor.Tables("ASSRIS").Columns.Count - 1
						If dsGsor.Tables("ASSRIS").Columns(nSecondIndex).ColumnName.ToLower <> "codditt" And dsGsor.Tables("ASSRIS").Columns(nSecondIndex).ColumnName.ToLower <> "ts" Then
							drImpDettattaRig(0)(dsGsor.Tables("ASSRIS").Columns(nSecondIndex).ColumnName) = DRImpOrdinatoAssris(0)(dsGsor.Tables("ASSRIS").Columns(nSecondIndex).ColumnName)
						End If
					Next
					DRImpOrdinatoAssris(0).Delete()
				End If

				' The original ATTIVIT row is removed only after its copy and its resource data
				' are in place.
				drImpDettatta.Delete()
			Next
			dsGsor.Tables("ATTIVIT").AcceptChanges()
			dsGsor.Tables("ASSRIS").AcceptChanges()
			' The temporary rows enter the dialog in the Unchanged state.
			dsImpI.Tables("ATTIVIT").AcceptChanges()
			frmImpor.oCleGsor = oCleGsor

			frmImpor.InitEntity(Me.oMenu, Nothing, dsImpI)

			frmImpor.ShowDialog()

			grvRighe.Focus()

			' Rows with at_riga greater than 0 go back to ATTIVIT. They go to ASSRIS only when
			' as_codcent is nonzero, so an operation whose as_codcent is 0 returns without a
			' resource row. ImportRow copies only the columns whose names exist in the target
			' table.
			drImpOrdinati = dsImpI.Tables("ATTIVIT").Select()
			For nIndex = 0 To drImpOrdinati.Length - 1
				If drImpOrdinati(nIndex).RowState <> DataRowState.Deleted Then
					' import degli inseriti 
					If NTSCInt(drImpOrdinati(nIndex).Item("at_riga")) > 0 Then
						dsGsor.Tables("ATTIVIT").ImportRow(drImpOrdinati(nIndex))	'con tutti i valori delle attività e degli assris
						If NTSCInt(drImpOrdinati(nIndex).Item("as_codcent")) <> 0 Then
							dsGsor.Tables("ASSRIS").ImportRow(drImpOrdinati(nIndex))
						End If
					Else
						drImpOrdinati(nIndex).Delete()
					End If
				End If
			Next
			dsImpI.Tables.Clear()
			dsGsor.Tables("ATTIVIT").AcceptChanges()
			dsGsor.Tables("ASSRIS").AcceptChanges()

			' SEGNALAZIONE DI MODIFICA
			oCleGsor.bHasChangesET = True

			oCleGsor.ValorizzaProduzione(grvRighe.NTSGetCurrentDataRow)
			oCleGsor.SettaValoriRiga(grvRighe.NTSGetCurrentDataRow)

			If grvRighe.NTSGetCurrentDataRow.RowState <> DataRowState.Unchanged Then

				If oCleGsor.bModPM And NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_pmtaskid")) > 0 Then
					oApp.MsgBoxInfo(oApp.Tr(Me, 128776134690712000, "ATTENZIONE:" + vbCrLf + "Prima del salvataggio della riga si procede alla rivalorizzazione del 'Carico da Produzione'." + vbCrLf + "A causa di ciò verranno ricalcolati anche i valori dei campi relativi al Project Management."))
				End If

				Call oCleGsor.SistemaPMSalconDaQta(grvRighe.NTSGetCurrentDataRow)

				If oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) = False Then
					Exit Try
				End If
			End If

			AbilitaDisabilitaRigaNum()
		Catch ex As Exception
			' RejectChanges reverts each table to its most recent AcceptChanges, so what is
			' restored depends on how far the method got before failing.
			dsGsor.Tables("ATTIVIT").RejectChanges()
			dsGsor.Tables("ASSRIS").RejectChanges()

			Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		Finally
			If Not frmImpor Is Nothing Then frmImpor.Dispose()
			frmImpor = Nothing
			Me.Cursor = Cursors.Default
			oCleGsor.dtrHT = Nothing
		End Try
	End Sub

	''' <summary>
	''' Opens the BSDBDIBA child program on the focused row's article, after
	''' RigaConArticoloOk(False) has checked the row.
	''' </summary>
	Public Overridable Sub tlbApriDB_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tlbApriDB.ItemClick
		Dim strParam As String = ""
		Try
			If RigaConArticoloOk(False) = False Then
				Exit Try
			End If
			' The parameter is "APRI;" followed by the article padded or cut to exactly
			' CodartMaxLen characters, the document date as dd/MM/yyyy, ec_commeca as nine digits,
			' and "000000000". For example, ec_commeca 42 becomes "000000042".
			strParam = "APRI" & ";" & _
			grvRighe.NTSGetCurrentDataRow.Item("ec_codart").ToString.PadRight(CodartMaxLen).Substring(0, CodartMaxLen) & "," & _
			NTSCDate(oCleGsor.dttET.Rows(0).Item("et_datdoc")).ToString("dd/MM/yyyy") & "," & _
			  Strings.Right(NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_commeca")).ToString.PadLeft(9, "0"c), 9) & "," & "000000000"
			oMenu.RunChild("BSDBDIBA", "CLSDBDIBA", oApp.Tr(Me, 128557642245856788, "Distinta Base"), _
						 DittaCorrente, "", "", Nothing, strParam, True, True)

		Catch ex As Exception
			Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try

	End Sub
	''' <summary>
	''' Imports rows from a terminal file. The "H" check here is case-sensitive, unlike the
	''' upper-cased checks in the linked-row handlers.
	''' </summary>
	Public Overridable Sub tlbSelezDaTerm_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tlbSelezDaTerm.ItemClick
		Dim bSavePicture As Integer = 0
		Dim strPath As String = ""
		Dim strFile As String = ""

		Try
			Try
				Dim NTSFile As NTSOpenFileDialog

				If oCleGsor.dttET.Rows(0).Item("et_tipork").ToString = "H" Then
					oApp.MsgBoxErr(oApp.Tr(Me, 128571282388281250, "Funzionalità non disponibile sugli 'Ordini di produzione'."))
					Exit Try
				End If

				If oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) = False Then
					Exit Try
				End If

				Me.Cursor = Cursors.WaitCursor

				If oCleGsor.TerminaleLeggiCheck("BSORGSOR") = False Then Exit Try

				oCleGsor.SeparatePathAndFileName(oCleGsor.strTermFileName, strPath, strFile)

				' A leading "?" in the configured file name means the user must choose the file;
				' the rest of the name is offered as the default.
				If Strings.Left(strFile, 1) = "?" Then

					NTSFile = New NTSOpenFileDialog
					NTSFile.Multiselect = False
					NTSFile.ShowHelp = False
					NTSFile.Title = oApp.Tr(Me, 128571256152187500, "File da acquisire")
					NTSFile.DefaultExt = "TXT"
					NTSFile.Filter = "File di testo (*.txt)|*.txt|Tutti i file (*.*)|*.*"
					NTSFile.InitialDirectory = strPath
					NTSFile.FileName = Mid(strFile, 2)
					NTSFile.oMenu = oMenu
					NTSFile.ShowDialog()
					' strTermFileName is replaced only when the dialog returns a non-empty name.
					If NTSFile.FileName <> "" Then
						oCleGsor.strTermFileName = NTSFile.FileName
					End If
					NTSFile.Dispose()
					NTSFile = Nothing
				End If

				'una volta settato il percorso del file, se richiesto, va eliminato prima dell'acquisizione
				If oCleGsor.bTermExecute = True Then
					Try
						' When bTermExecute is set, the old file is deleted before strTermCommand
						' runs, so the import reads only what that command writes.
						System.IO.File.Delete(oCleGsor.strTermFileName)
					Catch eive As Exception
						oApp.MsgBoxErr(oApp.Tr(Me, 128571303239218750, "Impossibile cancellare il file '" & Chr(124) & oCleGsor.strTermFileName & Chr(124) & "' prima della acquisizione. Errore: ") & vbCrLf & eive.Message)
						' Exit Sub still runs the outer Finally, which restores the cursor.
						Exit Sub
					End Try

					'una volta eliminato il file a terminale va eseguito l'eseguibile a terminale
					If oCleGsor.strTermCommand.Trim.ToString <> "" Then
						Try
							Using oProc As New System.Diagnostics.Process
							If oCleGsor.bTermSilent Then
								oProc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
							End If
							oProc.StartInfo.FileName = oCleGsor.strTermCommand
							oProc.StartInfo.UseShellExecute = True
							oProc.Start()
							' Blocks until the command ends, so the import does not start while
							' the file may still be being written.
							oProc.WaitForExit()
							End Using
						Catch eive As Exception
							oApp.MsgBoxErr(oApp.Tr(Me, 128571304353281250, "Errore durante l'esecuzione della Shell '" & Chr(124) & oCleGsor.strTermCommand & Chr(124) & "'. Errore: ") & vbCrLf & eive.Message)
							Exit Sub
						End Try
					End If
				End If
				Me.Cursor = Cursors.WaitCursor

				If oCleGsor.TerminaleLeggiImportaFile(False) = False Then
					Exit Try
				End If

				' After a successful import the grid moves to its last row. The log opens in
				' notepad when bTermShowLogErr is set or nCountLog is nonzero; Or evaluates both
				' operands.
				grvRighe.NTSMoveLastRow()
				If oCleGsor.bTermShowLogErr Or oCleGsor.nCountLog <> 0 Then
					NTSProcessStart("notepad", oCleGsor.LogFileName)
				End If

			Catch eexc As Exception
				Dim strErr As String = CLN__STD.GestError(eexc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

			End Try
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub
	''' <summary>
	''' Edits the focused row's note in a FRM__MSGB dialog, which only works while the ec_note
	''' column is visible.
	''' </summary>
	Public Overridable Sub tlbNoteRiga_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tlbNoteRiga.ItemClick
		Dim oMsgB As FRM__MSGB = Nothing

		Try
			oMsgB = NTSNewFormModal("FRM__MSGB")

			If grvRighe.Columns("ec_note").Visible = False Then
				oApp.MsgBoxErr(oApp.Tr(Me, 128557689742844788, "La colonna 'NOTE' non è visibile; impossibile visualizzarne il contenuto"))
				Exit Try
			End If
			If grvRighe.NTSGetCurrentDataRow Is Nothing Then
				oApp.MsgBoxErr(oApp.Tr(Me, 128557689491840788, "Posizionarsi su una riga contenente un articolo"))
				Exit Try
			End If

			ValidaLastControl()
			oMsgB.Init(oMenu, Nothing, DittaCorrente, Nothing)
			oMsgB.edMess.Text = grvRighe.NTSGetCurrentDataRow.Item("ec_note").ToString
			oMsgB.Text = "NOTE RIGA"
			oMsgB.lConto = NTSCInt(edEt_conto.Text)
			oMsgB.ShowDialog()
			If oMsgB.bOk = True Then
				' Written only when the dialog reports bOk, through SetFocusedRowCellValue so the
				' change goes through the grid's normal cell edit.
				grvRighe.SetFocusedRowCellValue(ec_note, oMsgB.edMess.Text)	 ' aggiorna la nota sulla riga corrente
			End If
		Catch ex As Exception
			Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		Finally
			' Runs on every exit path, including the early ones, because the dialog is created
			' before the checks.
			If Not oMsgB Is Nothing Then oMsgB.Dispose()
			oMsgB = Nothing
		End Try
	End Sub

#End Region

End Class
