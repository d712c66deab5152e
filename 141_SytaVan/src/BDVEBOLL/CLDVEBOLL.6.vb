' Saves, updates or deletes one warehouse document held in a DataSet inside one database
' transaction on a connection from ApriDB. The DataSet must carry TESTA, TESTAC, CORPO, MOVMATR
' and SCHETRASP, and may carry MOVPIC, PRINOTSTANZ and others. A custom-class hook may take over
' the whole call first; otherwise the single TESTA header row picks the target tables, the log
' keys and which helper routines run. "U" and "D" first remove the stored document through
' DeleteDoc, then "N" and "U" write header, rows and linked tables again, so an update is a delete
' followed by a full insert. Helpers report failure by returning False, which ends the save with
' False; the shipment clean-up near the end only appends a warning to strError. Each attempt runs
' in a loop that retries after a SQL Server deadlock, and the Finally block releases the reserved
' TTKEYS id and empties the working tables on every exit.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDBASE
Imports System.Reflection
Imports Bnmgdocu
Imports Bn__std
Imports System.Data
Imports System.Data.Common
Imports SytaVan.CLN__STR
Imports SytaVan.CLE__APP
Imports SytaVan.CLN__MISC
Imports System.Data.SqlClient
Imports System.Drawing
Imports Bnvepnsx
Imports Bnlbmenu
Imports Bnorgsor
Imports Bnvecopa
Imports Bnsblink
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports SytaVan.CLE__TAB
Imports DevExpress.XtraPrinting


Partial Public Class CLDVEBOLL
	Inherits CLDMGDOCU

#Region "Property e variabili varie"

#End Region


#Region "Metodi Pubblici"

#Region "SalvaDocumento"
    ''' <summary>
    ''' Returns True only after ChiudiTrans and ds.AcceptChanges have run; every other exit,
    ''' including an error passed to GestErr, leaves the result at its default False. strState is
    ''' tested against "N", "U" and "D": "N" skips the delete step, "D" takes the removal branch,
    ''' and any other value rewrites the document. ds, strError and bDatiFiscaliCambiati are ByRef
    ''' and may come back changed.
    ''' </summary>
    Public Overridable Function SalvaDocumento(ByRef ds As System.Data.DataSet, ByVal strState As String, _
                                     ByVal bModPM As Boolean, ByVal bModTCO As Boolean, _
                                     ByVal bProgrCambiato As Boolean, Optional ByVal bNuovoDaImportExport As Boolean = False, _
                                     Optional ByVal dtInizEser As Date = cnDataNulla, Optional ByVal bCarichiProdDaAvmg As Boolean = False, _
                                     Optional ByVal bAggnumprot As Boolean = False, Optional ByRef strError As String = "", _
                                     Optional ByVal bCa2 As Boolean = False, Optional ByVal bModSQ As Boolean = False, _
                                     Optional ByVal bTerzista As Boolean = False, Optional ByVal strNetProDB As String = "", _
                                     Optional ByVal bFlagRielabFattDiffSuVariazioneDDT As Boolean = False, Optional ByVal bModDII As Boolean = False, _
                                     Optional ByVal bCollegaMG_DI As Boolean = False, Optional ByVal arQueryWorkFlow As Collections.ArrayList = Nothing, _
                                     Optional ByVal bModCS As Boolean = False, _
                                     Optional ByVal oFirma As Image = Nothing, Optional ByVal strDesFirma As String = "", _
                                     Optional ByVal bClavMan As Boolean = False, _
                                     Optional ByVal bNes As Boolean = False, Optional ByVal nMagNesting As Integer = 0, _
                                     Optional ByVal strProgrChiamante As String = "", Optional ByVal bDocEmesso As Boolean = False, _
                                     Optional ByVal dtrNufeFT As DataRow = Nothing, _
                                     Optional ByRef bDatiFiscaliCambiati As Boolean = False, _
                                     Optional ByVal bIntrastat As Boolean = False, _
                                     Optional ByVal nIntraEstraiAncheOmaggi As Integer = 0, Optional ByVal strIntra_CodiciIva As String = "", _
                                     Optional ByVal nIntra_UsaContoFatt As Integer = 0, _
                                     Optional ByVal bModSup2KSP As Boolean = False) As Boolean

		Dim strQuery As String
		Dim strValues As String
		Dim nRigheInteressate As Integer
		' Log texts and keys. All five are handed to SalvaDocumento_CostruisciStringhePerACTLOG,
		' and the two description strings are written to the log only when that call leaves them
		' non-empty.
		Dim strActlogOld As String = ""
		Dim strActlogNew As String = ""
		Dim strChiave As String = ""
		Dim cnTrans As DbConnection = Nothing
		Dim strTypeSaldo As String = ""

		' Pairs of DataSet column and database column (et_flboll with tm_flbolli, ec_ricimp with
		' mm_flstat) handed to the insert builders and to the MOVMAG savers. Declared outside the
		' retry loop, so it is built once and reused by later attempts.
		Dim arTableEffectInsert As New DataTable
		' Default target tables. A header type "W" or ")" switches them to testprb and movprb at
		' the top of each attempt. The second header insert appends "c" to this name, so testmag
		' becomes testmagc.
		Dim strMovmagTable As String = "testmag"
		Dim strMovmatrTable As String = "movmag"
		Dim ttKeyId As Integer = 0
		Dim strCoddoc As String = ""
		Dim bFatturaFigurativa As Boolean = False

		Dim dtrTestaOld As DataTable = New DataTable
		' Attempt counter of the deadlock retry loop. It is raised after each retried pass, and
		' the Catch allows a retry only while it is below 2, so at most three attempts run.
		Dim nConsoleVersion As Integer = 0

		'dt che mi servono se modifico l'ordine degli allegati in schede padre figlio
		Dim dtMovmatr, dtMovmatrOrig, dtFetestmag As New DataTable, dtOrdit As New DataTable
		nConsoleVersion = 0

		' TENTATIVO RICHIESTO IN CASO DI DEADLOK: 
		'-----------------------------------------
		Do
			' Everything up to the commit sits in one Try, so a Return anywhere below still passes
			' through the Finally block.
			Try

				Dim objReturn As Object = Nothing
				' Arguments are listed in declaration order. The indices read back below (0 for
				' ds, 9 for strError, 27 for bDatiFiscaliCambiati) depend on this order, so a new
				' parameter must go at the end or those indices must change with it.
				Dim arPars As ArrayList = New ArrayList(New Object() {ds, strState, bModPM, _
										bModTCO, bProgrCambiato, bNuovoDaImportExport, _
										dtInizEser, bCarichiProdDaAvmg, _
										bAggnumprot, strError, bCa2, bModSQ, _
										bTerzista, strNetProDB, _
										bFlagRielabFattDiffSuVariazioneDDT, bModDII, _
										bCollegaMG_DI, arQueryWorkFlow, _
										bModCS, oFirma, strDesFirma, _
										bClavMan, bNes, nMagNesting, strProgrChiamante, _
										bDocEmesso, dtrNufeFT, bDatiFiscaliCambiati, bIntrastat, _
										nIntraEstraiAncheOmaggi, strIntra_CodiciIva, nIntra_UsaContoFatt, _
										bModSup2KSP})

				' When a custom class handles this method, its result replaces the whole standard
				' save: the ByRef arguments are copied back from the array and no connection or
				' transaction is opened here.
				If CheckInvokeCustomFunction(Me.CustomClass, Me, MethodInfo.GetCurrentMethod, arPars, objReturn) = True Then
                    ds = arPars(0)
                    strError = arPars(9)
					bDatiFiscaliCambiati = arPars(27)
					Return objReturn
				End If

                ' Only the first TESTA row is ever read, as the header of the one document being
                ' saved.
                With ds.Tables("TESTA").Rows(0)
                    ' For types "W" and ")" the figurative-invoice check is skipped, so
                    ' bFatturaFigurativa stays False for them.
                    If CLN__STD.NTSCStr(.Item("et_tipork")) = "W" OrElse CLN__STD.NTSCStr(.Item("et_tipork")) = ")" Then
                        strMovmagTable = "testprb"
                        strMovmatrTable = "movprb"
                    ElseIf Me.IsFatturaFigurativa(CLN__STD.NTSCStr(.Item("codditt")), CLN__STD.NTSCStr(.Item("et_tipork")), CLN__STD.NTSCInt(.Item("et_anno")), CLN__STD.NTSCStr(.Item("et_serie"))) = True Then
                        bFatturaFigurativa = True
                    End If
                End With

                ' Keeps a deadlock retry from adding the columns and rows a second time.
                If arTableEffectInsert.Columns.Count = 0 Then
					With arTableEffectInsert.Columns
						.Add("datatable", GetType(String))
						.Add("database", GetType(String))
					End With
					With arTableEffectInsert.Rows
						.Add(New Object() {"et_flboll", "tm_flbolli"})
						.Add(New Object() {"ec_ricimp", "mm_flstat"})
                    End With
                    arTableEffectInsert.AcceptChanges()
				End If

				' Only with bModSup2KSP. The stored header is read into dtOrdit before anything
				' changes, so the shipment code near the end sees the values from before this
				' save. If the read fails, the loop ends with False before any connection or
				' transaction exists.
				If bModSup2KSP = True AndAlso Not (GetTestmag(CLN__STD.NTSCStr(ds.Tables("TESTA").Rows(0).Item("codditt")), _
                                            CLN__STD.NTSCStr(ds.Tables("TESTA").Rows(0).Item("et_tipork")), CLN__STD.NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_anno")), _
                                            CLN__STD.NTSCStr(ds.Tables("TESTA").Rows(0).Item("et_serie")), CLN__STD.NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_numdoc")), _
                                            dtOrdit) = True) Then
                    SalvaDocumento = False
                    Exit Do
                End If

                'Imposto la stringa di actlog iniziale
                SalvaDocumento_CostruisciStringhePerACTLOG(ds, strState, strActlogOld, strActlogNew, strChiave, strCoddoc, strTypeSaldo)

				'Dovrebbe essere gestito cosi, altrimenti dovrei passare bNuovoDaImportExport in tutte le routine chiamate
				If bNuovoDaImportExport = True Then
					' Forced only after the log strings were built, so the log reflects the state
					' passed in. Everything below, DeleteDoc included, then treats the document as
					' an update.
					strState = "U"
				End If

				'Ottengo il primo id libero dalla tabella TTKEYS 
				If bCa2 Then
					' A TTKEYS id is reserved on each attempt, before the transaction opens. The
					' Finally block hands it back through ResetTblInstId whatever the outcome.
					ttKeyId = GetTblInstId("TTKEYS")
				End If
				' Each attempt opens a new connection. Every later write receives cnTrans so that
				' it joins this transaction.
				cnTrans = ApriDB()
				'Inizio la transazione
				ApriTrans(cnTrans)

				' Queued workflow queries are written first, inside the transaction, so a later
				' failure cancels them too.
				If SalvaWorkFlow(arQueryWorkFlow, cnTrans) = False Then
					' Failures before the deletes cancel the open transaction and return False;
					' Finally still runs.
					If IsInTrans = True Then AnnullaTrans()
					Return False
				End If

				' 25/08/06 utilizzo di un metodo che salva le tabelle 
				' superiori.... nel caso in cui mi serva salvare altre tabelle 
				' prima di eliminare il documento...
				If (oApp.ScriviActlog2 = True) AndAlso strState = "U" Then
				Else
					' Entries are written unless ScriviActlog2 is on and the state is "U". They go
					' through cnTrans, so they disappear with a cancelled save. The operation is
					' "A" for "D" and "M" otherwise; the old text is keyed by strCoddoc and the
					' new one by strTypeSaldo.
					With ds.Tables("TESTA").Rows(0)
						If strActlogOld <> "" Then
							ScriviActLog(CLN__STD.NTSCStr(.Item("codditt")), "BSVEBOLL", strMovmagTable, strMovmagTable, strChiave:=strCoddoc, strOper:=IIf(strState = "D", "A", "M"), strTipo:="D", strDescr:=strActlogOld, dbConn:=cnTrans)
						End If
						If strActlogNew <> "" Then
							ScriviActLog(CLN__STD.NTSCStr(.Item("codditt")), "BSVEBOLL", strMovmagTable, strMovmagTable, strChiave:=strTypeSaldo, strOper:=IIf(strState = "D", "A", "M"), strTipo:="D", strDescr:=strActlogNew, dbConn:=cnTrans)
						End If
					End With
				End If

				' Hook that runs with the transaction open, before any stored row is removed.
				If SalvaDocumentoBeforeDelete(ds, strState, strError, cnTrans) = False Then
					If IsInTrans = True Then AnnullaTrans()
					Return False
				End If

				' se cambio soggetto (o altri campi) su una proposta cliente / preventivo
				' aggiorno poi il riferimento su proesecb...
				With ds.Tables("TESTA").Rows(0)
					' Needs bModPM and is skipped for the testprb types. AggProesebMovmag receives
					' the document key, the date as a short date string and the CORPO rows.
					If bModPM = True AndAlso _
							CLN__STD.NTSCStr(.Item("et_tipork")) <> "W" AndAlso _
							CLN__STD.NTSCStr(.Item("et_tipork")) <> ")" Then
						If AggProesebMovmag _
								(cnTrans, .Item("codditt").ToString, CLN__STD.NTSCStr(.Item("et_tipork")), _
								CLN__STD.NTSCInt(.Item("et_anno")), CLN__STD.NTSCStr(.Item("et_serie")), _
								CLN__STD.NTSCInt(.Item("et_numdoc")), CLN__STD.NTSCDate(.Item("et_datdoc")).ToShortDateString, _
								ds.Tables("CORPO"), strState) = False Then

							If IsInTrans = True Then AnnullaTrans()
							Return False
						End If

					End If
				End With


                'prendo le key per fetestmag 
                If SalvaDocumento_CaricaDataTableFETESTMAG(ds, dtFetestmag, cnTrans) = False Then
                    ' The FETESTMAG, MOVMATR and original MOVMATR keys are all loaded before
                    ' DeleteDoc removes the stored rows. They are used again after the re-insert
                    ' by SalvaDocumento_AggiornaFETESTMAG and
                    ' SalvaDocumentoAggiornaAnagraficaMatricole.
                    If IsInTrans = True Then AnnullaTrans()
                    Return False
                End If

				'prendo le key per movmatr
                If SalvaDocumento_CaricaDataTableMOVMATR(ds, strState, dtMovmatr, cnTrans) = False Then
                    If IsInTrans = True Then AnnullaTrans()
                    Return False
                End If
                'prendo le key per movmatr originario
                If SalvaDocumento_CaricaDataTableMOVMATR_Orig(ds, dtMovmatrOrig, cnTrans) = False Then
                    If IsInTrans = True Then AnnullaTrans()
                    Return False
                End If

				'Eseguo le delete in MOVMAG
				If strState <> "N" Then
					' Runs for "U" and "D". For "U" the removed document is written again from ds
					' in the Else branch below.
					If DeleteDoc(strState, ds, cnTrans, bModPM, bModTCO, _
							dtInizEser, bCarichiProdDaAvmg, bNuovoDaImportExport, _
							bCa2, bModSQ, bTerzista, strNetProDB, _
							bFlagRielabFattDiffSuVariazioneDDT, bModDII, bCollegaMG_DI, _
								bModCS, bClavMan, bNes, nMagNesting, bDatiFiscaliCambiati) = False Then
                        If IsInTrans = True Then AnnullaTrans()
                        Return False
                    End If
                End If

                ' Runs for every state once the deletes are done, before the branch on strState.
                If SalvaDocumento_AggiornaTESTMAGtm_proevasa(ds, strState, cnTrans) = False Then
                    Return False
                End If

                If SalvaDocumento_CancellaPicking(ds, strState, cnTrans) = False Then
                    If IsInTrans = True Then AnnullaTrans()
                    Return False
                End If

                ' Removal branch. Only linked data is cleaned up here; no header or row is written
                ' for "D".
                If strState = "D" Then
                    If SalvaDocumento_AggiornaPallet(ds, strState, cnTrans) = False Then
                        If IsInTrans = True Then AnnullaTrans()
                        Return False
                    End If
                    If SalvaDocumento_CancellaPicking_1(ds, cnTrans) = False Then
                        If IsInTrans = True Then AnnullaTrans()
                        Return False
                    End If

                    ' bFatturaFigurativa was set by IsFatturaFigurativa at the top of this
                    ' attempt.
                    If bFatturaFigurativa Then
                        If SganciaDocConFattFigurativa(ds, cnTrans) = False Then
                            If IsInTrans = True Then AnnullaTrans()
                            Return False
                        End If
                    End If

                    If SalvaDocumento_AggiornaAcconti(ds, cnTrans) = False Then
                        If IsInTrans = True Then AnnullaTrans()
                        Return False
                    End If

                    ' Only with bDocEmesso. On failure the translated guidance is appended to
                    ' strError and the transaction is cancelled through NTSAnnullaTrans before
                    ' returning.
                    If strState = "D" AndAlso bDocEmesso = True Then
                        If DeleteDoc_CorreggiRiferimentiFE(CLN__STD.NTSCStr(ds.Tables("TESTA").Rows(0).Item("codditt")), ds.Tables("TESTA").Rows(0), cnTrans) = False Then
                            strError &= oApp.Tr(Me, 133172091466754666L, "Si è verificato un errore nell'aggiornamento dei riferimenti sulla fattura elettronica: si consiglia di cancellarla e reimportarla in consolle in modo che essa sia correttamente scollegata dal documento di magazzino.")
                            Me.NTSAnnullaTrans(cnTrans)
                            Return False
                        End If
                    End If
                Else
                    ' Called before any insert, with bNuovoDaImportExport and bProgrCambiato; a
                    ' False result ends the save.
                    If SalvaDocumento_AggiornaNumeroDocumento(ds, strState, bNuovoDaImportExport, bProgrCambiato, strError, cnTrans) = False Then
                        Return False
                    End If

                    Dim ds_CreaFattura_dsMoveCentro As DataSet
                    Dim dt_CreaFattura_dtInput As DataTable
                    ' Only for a new document with dtrNufeFT. The routine gets a dataset whose
                    ' INPUT table holds one row with xx_check "S". If it returns an OUTPUT table
                    ' whose first xx_aggnumpro is "N", bAggnumprot is cleared, and that changes
                    ' the protocol numbering call that follows.
                    If strState = "N" AndAlso Not dtrNufeFT Is Nothing Then
                        'devo eseguire questa routine prima del salvataggio del documento
                        'preparo la tabella INPUT che serve alla routine
                        ds_CreaFattura_dsMoveCentro = New DataSet
                        dt_CreaFattura_dtInput = New DataTable
                        dt_CreaFattura_dtInput.Columns.Add("xx_check", GetType(String))
                        dt_CreaFattura_dtInput.Rows.Add("S") 'Lo lavoro con "S" perchè asssumo che siccome lo abbiamo importato, lo abbiamo anche confermato.
                        dt_CreaFattura_dtInput.TableName = "INPUT"
                        ' The dataset receives a copy, so the original table and the dataset are
                        ' cleared and disposed separately below.
                        ds_CreaFattura_dsMoveCentro.Tables.Add(dt_CreaFattura_dtInput.Copy)
                        ds_CreaFattura_dsMoveCentro.AcceptChanges()

                        If Nufe_FEPresenteInCG_AggiornaDoc(CLN__STD.NTSCStr(ds.Tables("TESTA").Rows(0).Item("codditt")), dtrNufeFT, ds.Tables("TESTA").Rows(0), cnTrans, bIntrastat, ds_CreaFattura_dsMoveCentro) = False Then
                            Return False
                        End If
                        If Not ds_CreaFattura_dsMoveCentro Is Nothing Then
                            If ds_CreaFattura_dsMoveCentro.Tables.Contains("OUTPUT") AndAlso ds_CreaFattura_dsMoveCentro.Tables("OUTPUT").Rows.Count > 0 AndAlso _
                                ds_CreaFattura_dsMoveCentro.Tables("OUTPUT").Columns.Contains("xx_aggnumpro") Then
                                If CLN__STD.NTSCStr(ds_CreaFattura_dsMoveCentro.Tables("OUTPUT").Rows(0).Item("xx_aggnumpro")) = "N" Then
                                    bAggnumprot = False
                                End If
                            End If
                        End If
                        dt_CreaFattura_dtInput.Clear()
                        dt_CreaFattura_dtInput.Dispose()
                        ds_CreaFattura_dsMoveCentro.Clear()
                        ds_CreaFattura_dsMoveCentro.Dispose()
                    End If
                    If SalvaDocumento_AggiornaNumerazioneProtocollo(ds, bAggnumprot, strError, cnTrans) = False Then
                        Return False
                    End If

                    ' Header insert. The column list comes from TESTA together with the mapping
                    ' table, and the values come from its only row. The target is testmag, or
                    ' testprb for "W" and ")".
                    strQuery = "INSERT INTO " & strMovmagTable & " " & GetQueryInsertField(ds.Tables("TESTA"), "tm_", "", "et_", arTableEffectInsert)
                    strValues = GetQueryInsertValue(ds.Tables("TESTA"), ds.Tables("TESTA").Rows(0), "tm_", , "et_")
                    nRigheInteressate = Execute(strQuery & " VALUES " & strValues, dbConn:=cnTrans)
                    ' A result of -1 counts as failure: the transaction is cancelled, the
                    ' connection is closed, and the thrown NTSException reaches the Catch below.
                    ' Its text does not match the deadlock check, so it goes to GestErr.
                    If nRigheInteressate = -1 Then
                        If IsInTrans = True Then AnnullaTrans()
                        cnTrans.Close()
                        Throw New NTSException(oApp.Tr(Me, 127791221369687500, "Si è verificato un errore in fase di scrittura testata Documento: Documento non salvato"))
                    End If

                    ' Second header table. The name gets a "c" suffix (testmagc or testprbc) and
                    ' is filled from the single TESTAC row, without the et_ prefix or the mapping
                    ' used for TESTA.
                    strQuery = "INSERT INTO " & strMovmagTable & "c " & GetQueryInsertField(ds.Tables("TESTAC"), "tm_", "")
                    strValues = GetQueryInsertValue(ds.Tables("TESTAC"), ds.Tables("TESTAC").Rows(0), "tm_", )
                    nRigheInteressate = Execute(strQuery & " VALUES " & strValues, dbConn:=cnTrans)
                    If nRigheInteressate = -1 Then
                        If IsInTrans = True Then AnnullaTrans()
                        cnTrans.Close()
                        Throw New NTSException(oApp.Tr(Me, 128656110249687500, "Si è verificato un errore in fase di scrittura testata Documento - dettaglio contropartite: Documento non salvato"))
                    End If

                    ' Rows go first, then the TCO rows when bModTCO is set, then MOVCLA; each of
                    ' these calls receives arTableEffectInsert.
                    If SalvaDocumentoMOVMAG(ds, strState, strError, arTableEffectInsert, cnTrans) = False Then
                        Return False
                    End If

                    If bModTCO Then
                        If SalvaDocumentoMOVMAGTC(ds, strState, strError, arTableEffectInsert, cnTrans) = False Then
                            Return False
                        End If
                    End If
                    If SalvaDocumentoMOVCLA(ds, strState, strError, arTableEffectInsert, cnTrans, bClavMan) = False Then
                        Return False
                    End If

                    '--------- Codice per il trattamento della tabelle di acquisizione -----------------------------
                    If CLN__STD.NTSCStr(ds.Tables("TESTA").Rows(0).Item("et_tipork")) = "T" Then
                        If SalvaDocumentoTestmagIMP(ds, strState, strError, arTableEffectInsert, cnTrans) = False Then
                            Return False
                        End If
                        If SalvaDocumentoMOVMAGIMP(ds, strState, strError, arTableEffectInsert, cnTrans) = False Then
                            Return False
                        End If

                        If bModTCO Then
                            If SalvaDocumentoMOVMAGIMPTC(ds, strState, strError, arTableEffectInsert, cnTrans) = False Then
                                Return False
                            End If
                        End If

                        If SalvaDocumentoLAVCENT(ds, strState, strError, cnTrans) = False Then
                            Return False
                        End If
                    End If
                    '----------

                    'Cancello tutte le righe che non sono interessate all'inserimento mi basta cancellare le righe che non hanno 
                    'mm_tipork = ds.testa.et_tipork (dipendentemente dalla tabella su cui sto lavorando )
                    Dim nUBInd As Integer = ds.Tables("MOVMATR").Rows.Count - 1
                    ' The loop walks backwards because Delete on a row still in the Added state
                    ' drops it from the collection at once, which would shift later indices. Type
                    ' "T" keeps rows of type "T" and "U"; any other type keeps only matching rows,
                    ' so a "B" header keeps only "B" rows.
                    For nIndRow As Integer = nUBInd To 0 Step -1
                        Dim drCorpo As DataRow = ds.Tables("MOVMATR").Rows(nIndRow)
                        If ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString = "T" Then
                            If CLN__STD.NTSCStr(drCorpo.Item("mma_tipork")) <> "T" And CLN__STD.NTSCStr(drCorpo.Item("mma_tipork")) <> "U" Then
                                drCorpo.Delete()
                            End If
                        Else
                            If CLN__STD.NTSCStr(drCorpo.Item("mma_tipork")) <> ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString Then
                                drCorpo.Delete()
                            End If
                        End If
                        drCorpo = Nothing
                    Next
                    ' Removes the marked rows from ds itself, so SalvaDocumentoMOVMATR sees only
                    ' the kept rows. This pruning stays in ds if the transaction is later
                    ' cancelled, and on a retry the loop finds nothing more to remove.
                    ds.Tables("MOVMATR").AcceptChanges()

                    If SalvaDocumentoMOVMATR(ds, strState, strError, arTableEffectInsert, cnTrans) = False Then
                        Return False
                    End If


                    'Scrivo in ORDIT
                    If SalvaOrdine_AggiornaUltagg(ds, strMovmagTable, cnTrans) = False Then
                        Return False
                    End If
                    'Calcolo i pezzi evasi
                    If SalvaDocumento_LanciaStoredProcedures(ds, dtInizEser, cnTrans) = False Then
                        Return False
                    End If
                    If SalvaDocumentoMOVCONA(ds, strState, strError, arTableEffectInsert, cnTrans) = False Then
                        Return False
                    End If

                    'Aggiorno l'ordine cliente e il ddt
                    With ds.Tables("TESTA").Rows(0)
                        ' TCO updates run unless the document is type "A" with et_proforma "S".
                        ' For type "T", both updates run a second time with type "U".
                        If bModTCO = True AndAlso _
                                (CLN__STD.NTSCStr(.Item("et_tipork")) <> "A" OrElse CLN__STD.NTSCStr(.Item("et_proforma")) <> "S") Then
                            'aggiorno i necessari a cambio
                            If AggArtproTC(CLN__STD.NTSCStr(.Item("codditt")), CLN__STD.NTSCStr(.Item("et_tipork")), _
                                    CLN__STD.NTSCInt(.Item("et_anno")), CLN__STD.NTSCStr(.Item("et_serie")), _
                                        CLN__STD.NTSCInt(.Item("et_numdoc")), 0, dbConn:=cnTrans) = False Then
                                If IsInTrans = True Then AnnullaTrans()
                                cnTrans.Close()
                                Return False
                            End If
                            If AggMovOrdTC(CLN__STD.NTSCStr(.Item("codditt")), CLN__STD.NTSCStr(.Item("et_tipork")), _
                                    CLN__STD.NTSCInt(.Item("et_anno")), CLN__STD.NTSCStr(.Item("et_serie")), _
                                        CLN__STD.NTSCInt(.Item("et_numdoc")), 0, dbConn:=cnTrans) = False Then
                                If IsInTrans = True Then AnnullaTrans()
                                cnTrans.Close()
                                Return False
                            End If

                            If ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString = "T" Then
                                If AggArtproTC(CLN__STD.NTSCStr(.Item("codditt")), "U", _
                                    CLN__STD.NTSCInt(.Item("et_anno")), CLN__STD.NTSCStr(.Item("et_serie")), _
                                        CLN__STD.NTSCInt(.Item("et_numdoc")), 0, dbConn:=cnTrans) = False Then
                                    If IsInTrans = True Then AnnullaTrans()
                                    cnTrans.Close()
                                    Return False
                                End If
                                If AggMovOrdTC(CLN__STD.NTSCStr(.Item("codditt")), "U", _
                                    CLN__STD.NTSCInt(.Item("et_anno")), CLN__STD.NTSCStr(.Item("et_serie")), _
                                        CLN__STD.NTSCInt(.Item("et_numdoc")), 0, dbConn:=cnTrans) = False Then
                                    If IsInTrans = True Then AnnullaTrans()
                                    cnTrans.Close()
                                    Return False
                                End If
                            End If
                        End If

                    End With

                    ' Uses the row table chosen at the top, movmag or movprb.
                    If SalvaDocumento_AggiornaContoLavoro(ds, strMovmatrTable, cnTrans) = False Then
                        Return False
                    End If

                    '19/05/08 aggiorno ordmatr e docmatr
                    With ds.Tables("TESTA").Rows(0)
                        ' Works with both MOVMATR key tables captured before the delete, together
                        ' with the rows now in ds.
                        If SalvaDocumentoAggiornaAnagraficaMatricole(CLN__STD.NTSCStr(.Item("codditt")), CLN__STD.NTSCStr(.Item("et_tipork")), _
                             CLN__STD.NTSCInt(.Item("et_anno")), CLN__STD.NTSCStr(.Item("et_serie")), _
                             CLN__STD.NTSCInt(.Item("et_numdoc")), cnTrans, CLN__STD.NTSCDate(.Item("et_datdoc")), dtMovmatr, ds, dtMovmatrOrig) = False Then
                            If IsInTrans = True Then AnnullaTrans()
                            cnTrans.Close()
                            Return False
                        End If
                    End With

                    'Salva le immagini in MOVPIC (prima delete delle immagini collegate al doc.).
                    If ds.Tables.Contains("MOVPIC") = True Then
                        ' MOVPIC is saved only when ds contains that table.
                        If SalvaDocumentoMOVPIC(ds, strState, strError, cnTrans) = False Then
                            If IsInTrans = True Then AnnullaTrans()
                            cnTrans.Close()
                            Return False
                        End If
                    End If
                    'Salva le Tabella Schede di Trasporto se collegate
                    If ds.Tables("SCHETRASP").Rows.Count > 0 Then
                        ' SCHETRASP is read without a Contains check, so ds must hold that table
                        ' even when it is empty. Only its first row is inserted.
                        strQuery = "INSERT INTO schetrasp " & GetQueryInsertField(ds.Tables("SCHETRASP"), "sct_", "", "et_")
                        strValues = GetQueryInsertValue(ds.Tables("SCHETRASP"), ds.Tables("SCHETRASP").Rows(0), "sct_", , "et_")
                        nRigheInteressate = Execute(strQuery & " VALUES " & strValues, dbConn:=cnTrans)
                        If nRigheInteressate = -1 Then
                            If IsInTrans = True Then AnnullaTrans()
                            cnTrans.Close()
                            Throw New NTSException(oApp.Tr(Me, 128988829130475181, "Si è verificato un errore in fase di scrittura schetrasp Documento: Documento non salvato"))
                        End If
                    End If
                    If SalvaDocumento_AggiornaNesting(ds, bNes, nMagNesting, strProgrChiamante, strError, cnTrans) = False Then
                        Return False
                    End If


                    ' # INIZIO TRATTAMENTO PER GENERAZIONE STANZIAMENTO MAGAZZINO
                    Dim nStanz As Integer = 0
                    ' The same three variables go to ScriviStanziamentiAutomatici and then to
                    ' ScriviPriana2DaTestmag, so whatever the first call leaves in them reaches
                    ' the second. When no stanziamenti are written, they stay "N", empty and 0.
                    Dim strTipoCausale As String = "N" ' tipo causale del doc di magazzino "N"= non filtrare / "D"=filtra solo dichiarativi / "F"=filtra solo fiscali
                    Dim strContoCauPerEs As String = ""
                    ' Stanziamenti are written only for types B, M and T with et_flfatt "N", and
                    ' only when PRINOTSTANZ has rows.
                    If "BMT".Contains(CLN__STD.NTSCStr(ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString())) Then  ' se doc è una bolla
                        If CLN__STD.NTSCStr(ds.Tables("TESTA").Rows(0).Item("et_flfatt")) = "N" Then ' se doc non è Emesso
                            If ds.Tables.Contains("PRINOTSTANZ") = True AndAlso ds.Tables("PRINOTSTANZ").Rows.Count > 0 Then   ' se sono presenti stanziamenti associati
                                If ScriviStanziamentiAutomatici(ds.Tables("PRINOTSTANZ"), cnTrans, strTipoCausale, strContoCauPerEs, nStanz) = False Then ' creo stanziam. consentendo la creazione anche a documenti collegati a docs inseriti in più primanota
                                    Return False
                                End If
                            End If
                        End If
                    End If
                    ' # FINE TRATTAMENTO PER GENERAZIONE STANZIAMENTO MAGAZZINO

                    ' solo se creo da fat prev dettaglio costi
                    If bCa2 Then
                        '04/11/2014 inserimento della primanota collegata ai DDT
                        With ds.Tables("TESTA").Rows(0)
                            ' Only with bCa2, for types B, M, Z and T with et_flfatt "N". The call
                            ' gets the TTKEYS id reserved at the start of this attempt along with
                            ' the stanziamento values above.
                            If "BMZT".Contains(CLN__STD.NTSCStr(.Item("et_tipork"))) _
                                AndAlso CLN__STD.NTSCStr(.Item("et_flfatt")) = "N" _
                                AndAlso ScriviPriana2DaTestmag(CLN__STD.NTSCStr(.Item("codditt")), CLN__STD.NTSCStr(.Item("et_tipork")), CLN__STD.NTSCInt(.Item("et_anno")), CLN__STD.NTSCStr(.Item("et_serie")), CLN__STD.NTSCInt(.Item("et_numdoc")), _
                                                                CLN__STD.NTSCStr(.Item("et_datdoc")), cnTrans, ttKeyId, , , , strTipoCausale, strContoCauPerEs, nStanz) = False Then
                                Return False
                            End If
                        End With
                    End If
                    'Procedura per la gestione degli allegati per i documenti Padre/Figlio su 
                    With ds.Tables("TESTA").Rows(0)
                        ' AVLAVP is saved only for a type "T" document on an update.
                        If (ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString = "T") AndAlso strState = "U" Then
                            If SalvaDocumentoAVLAVP(ds, cnTrans) = False Then
                                Return False
                            End If
                        End If
                    End With

                    If SalvaDocumentoCOLLAUDI(strState, ds, bModSQ, cnTrans) = False Then
                        Return False
                    End If
                    If SalvaDocumento_SalvaOrdineAggNetPro(ds, strState, bTerzista, strNetProDB, strError, cnTrans) = False Then
                        Return False
                    End If
                    If SalvaDocumento_DichiarazioniIntento(ds, bModDII, bCollegaMG_DI, cnTrans) = False Then
                        Return False
                    End If

                    ' Correggo l'evasione delle righe
                    If bFatturaFigurativa Then
                        ' The row correction needs CORPO to carry xx_rifcorr; without that column
                        ' the step is skipped.
                        If ds.Tables("CORPO").Columns.Contains("xx_rifcorr") Then
                            If EvadiDocConFattFigurativa(ds, cnTrans) = False Then
                                If IsInTrans = True Then AnnullaTrans()
                                cnTrans.Close()
                                Return False
                            End If
                        End If
                    End If

                    If SalvaDocumento_AggiornaRicambi(ds.Tables("TESTA").Rows(0), cnTrans) = False Then
                        Return False
                    End If

                    If SalvaDocumento_AggiornaOggettiAssociati(ds, strState, cnTrans) = False Then
                        Return False
                    End If

                    If SalvaTabellaAcconti(ds, strState, cnTrans) = False Then
                        Return False
                    End If

                    'Salva firma cliente (nel caso ci sia stata)
                    If strState <> "D" AndAlso oFirma IsNot Nothing Then
                        With ds.Tables("TESTA").Rows(0)
                            ' The signature image is stored under the document key and et_conto,
                            ' with strDesFirma and a translated caption.
                            MemorizzaFirmaAllole(CLN__STD.NTSCStr(.Item("codditt")), "M", CLN__STD.NTSCStr(.Item("et_tipork")), CLN__STD.NTSCInt(.Item("et_anno")), CLN__STD.NTSCStr(.Item("et_serie")), CLN__STD.NTSCInt(.Item("et_numdoc")), _
                                                 0, CLN__STD.NTSCInt(.Item("et_conto")), 0, 0, 0, oFirma, strDesFirma, oApp.Tr(Me, 131220543592139432, "Firma cliente"), cnTrans)
                        End With
                    End If

                    ' Intrastat data for the document, controlled by bIntrastat and the three
                    ' nIntra and strIntra settings.
                    If SalvaDocumento_Intrastat_NCT(strState, ds, bIntrastat, nIntraEstraiAncheOmaggi, strIntra_CodiciIva, nIntra_UsaContoFatt, cnTrans) = False Then
                        Return False
                    End If

                    ' Runs after the document is written. With bDocEmesso the electronic-invoice
                    ' references are updated first. Then Nufe_FEPresenteInCG_AggiornaDoc runs a
                    ' second time, now without the INPUT/OUTPUT dataset. Either failure appends
                    ' guidance to strError and cancels the transaction.
                    If strState = "N" AndAlso Not dtrNufeFT Is Nothing Then
                        If bDocEmesso = True Then
                            If Nufe_AggiornaRiferimentiFE(CLN__STD.NTSCStr(ds.Tables("TESTA").Rows(0).Item("codditt")), dtrNufeFT, ds.Tables("TESTA").Rows(0), cnTrans) = False Then
                                strError &= oApp.Tr(Me, 133162646043983544L, "Si è verificato un errore nell'aggiornamento dei riferimenti sulla fattura elettronica: si consiglia di cancellare il documento di magazzino appena creato e procedere nuovamente a crearlo da fattura elettronica in modo che essi siano correttamente collegati.")
                                Me.NTSAnnullaTrans(cnTrans)
                                Return False
                            End If
                        End If
                        If Nufe_FEPresenteInCG_AggiornaDoc(CLN__STD.NTSCStr(ds.Tables("TESTA").Rows(0).Item("codditt")), dtrNufeFT, ds.Tables("TESTA").Rows(0), cnTrans, bIntrastat) = False Then
                            strError &= oApp.Tr(Me, 133162646023383194L, "Si è verificato un errore nell'aggiornamento del documento di magazzino, non rilevato come contabilizzato: si consiglia di cancellare il documento di magazzino appena creato e procedere nuovamente a crearlo da fattura elettronica in modo che essi siano correttamente collegati.")
                            Me.NTSAnnullaTrans(cnTrans)
                            Return False
                        End If
                    End If
                End If

                '  se ho agg la testa dei mag figurativi li aggiorno 
                If SalvaDocumento_AggiornaFETESTMAG(ds, dtFetestmag, cnTrans) = False Then
                    ' Runs for every state after both branches, using the dtFetestmag keys read
                    ' before the delete.
                    If IsInTrans = True Then AnnullaTrans()
                    cnTrans.Close()
                    Return False
                End If


                If SalvaDocumento_AggiornaFatturaProforma(ds, strState, cnTrans) = False Then
                    If IsInTrans = True Then AnnullaTrans()
                    cnTrans.Close()
                    Return False
                End If

                If SalvaDocumento_AggiornaAcconti_1(ds, strState, cnTrans) = False Then
                    If IsInTrans = True Then AnnullaTrans()
                    cnTrans.Close()
                    Return False
                End If

                If SalvaDocumento_ResettaFlagFatturatoSuContrattoRinnovoCollegato(strState, ds.Tables("TESTA").Rows(0), cnTrans) = False Then
                    Return False
                End If

                ' The shipment clean-up uses tm_codviag from the header read before the save. A
                ' failure only appends a warning to strError, naming the outcome as "eliminato"
                ' for "D" and "salvato" otherwise, and the save still commits.
                If bModSup2KSP = True Then
                    If Not dtOrdit Is Nothing AndAlso dtOrdit.Rows.Count > 0 Then
                        Dim strMessErr As String = ""
                        With dtOrdit.Rows(0)
                            If Spedizione_CancellaSpedizioneNoRighe(CLN__STD.NTSCStr(.Item("codditt")), CLN__STD.NTSCLng(.Item("tm_codviag")), strMessErr, cnTrans) = False Then
                                strError &= oApp.Tr(Me, 133638773695750649, "Attenzione! Il documento è stato correttamente " & If(strState = "D", "eliminato", "salvato") & ", ma non è stato possibile eliminare la spedizione ad esso associata:") & vbCrLf & strMessErr
                            End If
                        End With
                    End If
                End If

                'BeforeChiudiTrans (come il beforechiuditrans del master ma ridefinito qua perchè le tabelle dfi lavoro variano da entità a entità
                If SalvaDocumentoBeforeChiudiTrans(ds, strState, strError, cnTrans) = False Then
                    If IsInTrans = True Then AnnullaTrans()
                    cnTrans.Close()
                    Return False
                End If

                'Chiudo la transazione
                ChiudiTrans()
                ' Closed only after ChiudiTrans. ds.AcceptChanges comes after the commit, so if
                ' anything earlier fails, the rows in ds keep their pending state for the next
                ' attempt or for the caller.
                cnTrans.Close()

                ' Accetto le modifiche
                ds.AcceptChanges()

                ' Salvataggio avvenuto
                SalvaDocumento = True
				Exit Do
			Catch ex As Exception
				' Deadlocks are recognised by the SQL Server message text anywhere in ex.ToString,
				' which includes inner exceptions. A deadlock on attempt 0 or 1 is retried; on
				' attempt 2 the counter is no longer below 2, so the error goes to GestErr.
				If ex.ToString.ToLower.Contains("was deadlocked on lock resources") AndAlso nConsoleVersion < 2 Then
					If IsInTrans = True Then AnnullaTrans()
					If Not cnTrans Is Nothing AndAlso cnTrans.State = ConnectionState.Open Then cnTrans.Close()
					' Short pause before the next attempt, which starts over with a new connection
					' and a new TTKEYS id.
					Threading.Thread.Sleep(50)
				Else
					If IsInTrans = True Then AnnullaTrans()
					If Not cnTrans Is Nothing Then
						If cnTrans.State = ConnectionState.Open Then
							cnTrans.Close()
						End If
					End If
					' Reports the error and leaves the loop. The result was never set, so the
					' function returns False.
					GestErr(ex, Me, )
					Exit Do
				End If

			Finally
				' rimetto le proprietà come prima della chiamata della procedura...
				If bCa2 Then
					' Errors while releasing the id are swallowed so they cannot replace the
					' outcome of the save.
					Try
						ResetTblInstId("TTKEYS", , ttKeyId)
					Catch
					End Try
				End If
				' The same DataTable objects are reused by a later attempt, which reloads them
				' from empty.
				dtFetestmag.Clear()
				dtFetestmag.Dispose()
				dtMovmatr.Clear()
				dtMovmatr.Dispose()
				dtMovmatrOrig.Clear()
				dtMovmatrOrig.Dispose()
			End Try
			' Reached only after a deadlock retry, since every other path leaves the loop or the
			' function first. The While limit of 3 never ends the loop, because the Catch allows
			' retries only below 2.
			nConsoleVersion += 1
		Loop While nConsoleVersion <= 3

	End Function
#End Region

#End Region

End Class
