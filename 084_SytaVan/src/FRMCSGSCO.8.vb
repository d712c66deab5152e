' Toolbar and menu handlers for the contract form: zooms, printing, Word export, linked objects,
' contract replacement, renewal documents, row notes, serial-number import and mass update. Most
' handlers read shared state: row 0 of NNCONTRAS in dsGsco, the NNRINNOVI table in
' dsGrigliaRinnovi, and the focused rows of grvRinnovi and grvRighe. Before calling an oCleGsco
' method that works on a renewal, a handler copies the selected renewal's nnr_rinnid into
' oCleGsco.nIdRin. Child forms open through oMenu.RunChild and lookups through NTSZOOM. Print and
' export first call Salva and stop if it returns False; most handlers pass exceptions to
' GestError.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__PATB

Partial Public Class FRMCSGSCO
    Inherits FRM__CHIL

    ''' <summary>
    ''' The handlers use row 0 of its NNCONTRAS table as the current contract header and read it
    ''' without checking the row count.
    ''' </summary>
    Public dsGsco As DataSet
    ''' <summary>
    ''' Handlers check that its NNRINNOVI table has rows before any action that needs a renewal.
    ''' </summary>
    Public dsGrigliaRinnovi As DataSet
    ''' <summary>
    ''' Set to True only while tlbSelezionaMatricole runs ImportaMatricole; that handler's Finally
    ''' resets it even when an exception is thrown.
    ''' </summary>
    Public bInimportazioneMatricole As Boolean

    'Controlli 

#Region "Gestione Menù"

    ''' <summary>
    ''' Zoom dati
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        ' Chooses the zoom from the focused control. Each lookup branch seeds NTSZOOM.strIn with
        ' the field text, runs ZoomStrIn and writes the result back only when it differs from the
        ' current text.
        Dim oControl As System.Windows.Forms.Control
        Dim oPar As CLE__PATB
        Try
            oControl = NTSFindControlForZoom()
            If oControl Is Nothing Then Exit Sub
            oPar = New CLE__PATB
            ' The path field opens the file selection instead of a zoom.
            If edNnr_pathfile.Focused Then
                cmdPathfileApri()
            ElseIf edNnc_coddest.Focused Then 'Zoom Codice Destinatario
                SetFastZoom(edNnc_coddest.Text, oPar)
                NTSZOOM.strIn = edNnc_coddest.Text
                ' The destination zoom gets the account typed in edNnc_conto as lContoCF.
                oPar.lContoCF = NTSCInt(edNnc_conto.Text)
                NTSZOOM.ZoomStrIn("ZOOMDESTDIV", DittaCorrente, oPar)
                If NTSZOOM.strIn <> edNnc_coddest.Text Then
                    edNnc_coddest.Text = NTSZOOM.strIn
                End If
            ElseIf edNnc_vprovv2.Focused Then  'Zoom Provvigione
                SetFastZoom(edNnc_vprovv2.Text, oPar)
                NTSZOOM.strIn = edNnc_vprovv2.Text
                oPar.strDescr = edNnc_vprovv.Text
                NTSZOOM.ZoomStrIn("ZOOMABICAB", DittaCorrente, oPar)
                ' Unlike the other branches, an empty result is ignored too, so closing the zoom
                ' without a choice never blanks the field.
                If NTSZOOM.strIn <> edNnc_vprovv2.Text And NTSZOOM.strIn <> "" Then
                    edNnc_vprovv2.Text = NTSZOOM.strIn
                End If
            ElseIf edNnc_opabit.Focused Then 'Zoom Cod Org Lavoro
                ' Type "I" and account 0 go into oPar before SetFastZoom so the fast zoom sees
                ' them as well.
                oPar.strTipo = "I"
                oPar.lContoCF = 0
                SetFastZoom(edNnc_opabit.Text, oPar)
                NTSZOOM.strIn = edNnc_opabit.Text
                NTSZOOM.ZoomStrIn("ZOOMORGANIG", DittaCorrente, oPar)
                If NTSZOOM.strIn <> edNnc_opabit.Text Then
                    edNnc_opabit.Text = NTSZOOM.strIn
                End If
            ElseIf grRighe.ContainsFocus AndAlso grvRighe.FocusedColumn.Equals(nnr_matric) Then

                ' Without a focused grid row there is no article to filter by, so nothing opens.
                If grvRighe.NTSGetCurrentDataRow Is Nothing Then Exit Sub
                ' The type string carries the caller and the row's article, for example article
                ' "A1" gives "BNCSGSCO;A1;".
                oPar.strTipo = "BNCSGSCO;" & NTSCStr(grvRighe.NTSGetCurrentDataRow("nnr_codart")) & ";"
                NTSZOOM.ZoomStrIn("ZOOMSCHEDEARTMATR", DittaCorrente, oPar)
                ' strOut may hold several ';'-separated values; only the first goes into the
                ' focused cell, so "M001;X" stores "M001".
                If oPar.strOut.Trim <> "" Then
                    grvRighe.SetFocusedValue(oPar.strOut.Split(";"c)(0))
                End If
            ElseIf edNnc_ncontrpr.Focused Then 'Zoom Contratti alla base del nuovo contratto
                ' An account of 0 means no customer/supplier has been chosen, so the contract list
                ' cannot be filtered.
                If NTSCInt(edNnc_conto.Text) = 0 Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 130513777245481883, "Attenzione!" & vbCrLf & "Indicare un Cliente/Fornitore valido prima di passare alla selezione di un contratto."))
                    Exit Sub
                End If
                ' A fresh parameter object replaces the one created above, so no earlier settings
                ' reach this zoom.
                oPar = New CLE__PATB
                ' The filter limits the list to the current company and account; with account 1234
                ' it ends in "AND nnc_conto = 1234", and the company is quoted through CStrSQL.
                oPar.strAlfpar = " nncontras.codditt = " & CStrSQL(DittaCorrente) & " AND nnc_conto = " & NTSCInt(edNnc_conto.Text).ToString
                SetFastZoom(edNnc_ncontrpr.Text, oPar)
                NTSZOOM.strIn = NTSCStr(edNnc_ncontrpr.Text)
                ' The company argument is empty here; the company condition travels in strAlfpar
                ' instead.
                NTSZOOM.ZoomStrIn("ZOOMTESTATECONTRATTI", "", oPar)
                If NTSZOOM.strIn <> NTSCStr(edNnc_ncontrpr.Text) Then edNnc_ncontrpr.Text = NTSZOOM.strIn
            Else
                ' Any other focused control falls back to the standard zoom.
                NTSCallStandardZoom()
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Permette di stampare il gestionale
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub tlbStampa_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
        Try
            ' Pending changes are saved first; if Salva fails nothing is printed. The argument is
            ' 1 here and 0 in the preview handler.
            If Not Salva() Then Exit Sub
            Stampa(1)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Permette una stampa a video del gestionale
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
        Try
            If Not Salva() Then Exit Sub
            Stampa(0)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Stampa su Word il gestionale
    ''' </summary>
    ''' <remarks></remarks>
    Overridable Sub tlbWord_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbWord.ItemClick
        Dim strQueryStWo As String = ""
        Dim oClDP As CLE__CLDP = Nothing
        Try
            If Not Salva() Then Exit Sub
            ' The Word query is built for the selected renewal, so nIdRin must be set before
            ' GetQueryStampaWord.
            If grvRinnovi.NTSGetCurrentDataRow() Is Nothing Then Exit Sub
            oCleGsco.nIdRin = NTSCInt(grvRinnovi.NTSGetCurrentDataRow("nnr_rinnid"))
            strQueryStWo = oCleGsco.GetQueryStampaWord
            oClDP = New CLE__CLDP
            oClDP.Ditta = DittaCorrente
            oClDP.strPar1 = "BNCSGSCO"
            oClDP.strPar2 = strQueryStWo
            ' strPar3 is cleared before the child runs, so a non-empty value afterwards is a path
            ' the child returned, which is then stored through SalvaPath.
            oClDP.strPar3 = ""
            oClDP.bPar5 = False
            oClDP.bPar1 = False
            Me.oMenu.RunChild("SytaVan", "FRM__STW3", "", DittaCorrente, "", "BN__STWO", oClDP, "", True, True)
            If oClDP.strPar3 <> "" Then
                oCleGsco.SalvaPath(oClDP.strPar3)
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


#End Region 'Gestione Menù

#Region "Gestione Barra degli Strumenti"
    ''' <summary>
    ''' Help in linea
    ''' </summary>
    ''' <remarks></remarks>
    Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Help is raised by sending an F1 keystroke to the active window.
        System.Windows.Forms.SendKeys.SendWait("{F1}")
    End Sub

    ''' <summary>
    ''' Chiude il gestionale
    ''' </summary>
    ''' <remarks></remarks>
    Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        ' With the save button active, pending changes are saved and the form stays open if saving
        ' fails; otherwise the edits are discarded through the restore handler.
        If tlbSalva.Enabled And tlbSalva.Visible Then
            If Not Salva() Then Exit Sub
        Else
            tlbRipristina_ItemClick(Nothing, Nothing)
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Richiama la dialog di sistema per la selezione delle stampanti
    ''' </summary>
    ''' <remarks></remarks>
    Overridable Sub tlbImpostaStampante_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
        oMenu.ReportImposta(Me)
    End Sub

    ''' <summary>
    ''' Mostra gli oggetti esterni legati al rapporto
    ''' </summary>
    ''' <remarks></remarks>
    Overridable Sub tlbOggettiAssociati_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOggettiAssociati.ItemClick
        Dim oCleClDp As New CLE__CLDP
        Try
            ' The parameter joins its parts with '§'; account 1234 and contract 56 give
            ' "APRI§X§0§1234§56". It reads row 0 of NNCONTRAS.
            oCleClDp.strParam = "APRI§X§0§" & NTSCStr(dsGsco.Tables("NNCONTRAS").Rows(0)("nnc_conto")) & "§" & NTSCStr(oCleGsco.lSecoNumcontr)
            Me.oMenu.RunChild("SytaVan", "FRM__AOLE", "", oApp.Ditta, "", "BN__AOLE", oCleClDp, "", True, True)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Sostituisce il contratto corrente con un'altro selezionato tramite zoom
    ''' </summary>
    ''' <remarks></remarks>
    Overridable Sub tlbSostituisciContratto_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSostituisciContratto.ItemClick
        ' The inner Try reports errors and the outer Finally clears bSostituisci, so the flag is
        ' True only while Apri runs, whatever happens.
        Try
            Try
                ' When pnTop is visible, pending changes are saved (if saving is enabled) and then
                ' restored, so Apri starts without unsaved edits; a failed save stops the
                ' replacement.
                If pnTop.Visible Then
                    If tlbSalva.Enabled And tlbSalva.Visible Then
                        If Not Salva() Then Exit Sub
                    End If
                    tlbRipristina_ItemClick(Nothing, Nothing)
                End If
                oCleGsco.bSostituisci = True
                ' Apri runs with bSostituisci set to True.
                If Not Apri(False, True) Then Exit Sub
            Catch ex As Exception
                GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            End Try
        Finally
            oCleGsco.bSostituisci = False
        End Try
    End Sub

    ''' <summary>
    ''' Permette di sostituire i codici IVA nel contratto
    ''' </summary>
    ''' <remarks></remarks>
    Overridable Sub tlbSostituisciIVA_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSostituisciIVA.ItemClick
        Try
            oMenu.RunChild("SytaVan", "FRMCSCIVA", oApp.Tr(Me, 130154082081917624, "Sost. Codici IVA Contratto"), DittaCorrente, "", "BNCSCIVA", Nothing, "", False, False)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Overridable Sub tlbVisualizzaElencoDoc_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbVisualizzaElencoDoc.ItemClick
        Dim oDsTestmag As DataSet = Nothing
        Dim iAnno As Integer, iNumdoc As Integer
        Dim oPAZoom As New CLE__PATB
        Try
            ' Without any renewal there is no nnr_rinnid to look up documents for.
            If dsGrigliaRinnovi.Tables("NNRINNOVI").Rows.Count = 0 Then
                Dim strMex As String = "Attenzione!" & vbCrLf & _
                            "Non essitono rinnovi relativi al contratto corrente." & vbCrLf & _
                            "Visualizzazione elenco documenti di magazzino associati non possibile."
                oApp.MsgBoxErr(oApp.Tr(Me, 129436371667534262, strMex))
                Exit Sub
            End If
            If grvRinnovi.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            oCleGsco.nIdRin = CLN__STD.NTSCInt(grvRinnovi.NTSGetCurrentDataRow("nnr_rinnid"))
            ' GetTestmag fills oDsTestmag for the contract and renewal now set in oCleGsco; an
            ' empty TESTMAG table stops the handler before the zoom opens.
            oCleGsco.GetTestmag(oDsTestmag)
            If oDsTestmag.Tables("TESTMAG").Rows.Count = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129436375267223570, "Non esistono documenti di magazzino associati a Contratto/Rinnovo correnti."))
                Exit Sub
            End If
            Dim strPar As String
            ' The zoom lists only documents carrying this contract number and renewal id.
            oPAZoom.strDescr = "tm_numcontr = " & oCleGsco.lSecoNumcontr & " AND tm_rinnid = " & oCleGsco.nIdRin
            oPAZoom.nTipologia = 0
            NTSZOOM.ZoomStrIn("ZOOMTESTMAG", DittaCorrente, oPAZoom)
            ' The zoom returns the chosen documents as a DataTable in oParam; a cancelled or empty
            ' selection ends here. Only the first row is opened.
            If oPAZoom.oParam Is Nothing Then Exit Sub
            If DirectCast(oPAZoom.oParam, DataTable).Rows.Count = 0 Then Exit Sub
            If oPAZoom.oParam Is Nothing Then Exit Sub
            If DirectCast(oPAZoom.oParam, DataTable).Rows.Count = 0 Then Exit Sub
            ''Imposto lo strPar per lanciare la pita dei documenti con descritto l'indice relativo al Tipofork.
            Dim sTipork As String
            sTipork = CLN__STD.NTSCStr(DirectCast(oPAZoom.oParam, DataTable).Rows(0)("tm_tipork"))
            iAnno = CLN__STD.NTSCInt(DirectCast(oPAZoom.oParam, DataTable).Rows(0)("tm_anno"))
            Dim sSerie As String = CLN__STD.NTSCStr(DirectCast(oPAZoom.oParam, DataTable).Rows(0)("tm_serie"))
            iNumdoc = CLN__STD.NTSCInt(DirectCast(oPAZoom.oParam, DataTable).Rows(0)("tm_numdoc"))
            ''Passare come primo elemento, la Dicitura "APRI" e SERVE PER IDENTIFICARE L'apertura del menù nel report.
            ''Passare sempre il tipo fork e l'anno di competenza nello strpar legato al sistema gestionale.
            If iNumdoc <> 0 Then
                ' The year is padded to 4 digits and the number to 9; type "A", year 7, series " "
                ' and number 42 give "APRI;A;0007; ;000000042;".
                strPar = "APRI;" & sTipork & ";" & iAnno.ToString.PadLeft(4, "0"c) & ";" & sSerie & ";" & iNumdoc.ToString().PadLeft(9, "0"c) & ";"
            Else
                ' A document number of 0 cannot identify a document, so nothing is opened.
                Exit Sub
            End If
            Me.oMenu.RunChild("BSVEBOLL", "CLSVEBOLL", oApp.Tr(Me, 128753947612460000, "Gestione documenti di magazzino"), DittaCorrente, "", "", Nothing, strPar, True, True)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Overridable Sub tlbNoteRiga_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNoteRiga.ItemClick
        ' Opens a modal editor with the focused row's nnr_note and writes the text back only when
        ' confirmed with bOk; Finally always disposes the form.
        Dim oFrmNote As FRMDBMSGB = Nothing
        Try
            oFrmNote = NTSNewFormModal("FRMDBMSGB")
            oFrmNote.Init(oMenu, Nothing, DittaCorrente, Nothing)
            oFrmNote.edMess.Text = NTSCStr(grvRighe.NTSGetCurrentDataRow("nnr_note"))
            oFrmNote.Text = "Note"
            oFrmNote.ShowDialog()
            If oFrmNote.bOk Then grvRighe.SetFocusedRowCellValue(nnr_note, oFrmNote.edMess.Text)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not oFrmNote Is Nothing Then oFrmNote.Dispose()
            oFrmNote = Nothing
        End Try
    End Sub

    Overridable Sub tlbSelezionaMatricole_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelezionaMatricole.ItemClick
        Dim strCodart As String = ""
        Dim strTipoConto As String = ""
        Dim dtTabTp As New DataTable
        Dim strMex As String = ""
        Dim oZoomPar As New CLE__PATB
        Dim oDsMatr As DataSet = Nothing
        Try
            ' Serial numbers are imported into a renewal, so at least one must exist.
            If dsGrigliaRinnovi.Tables("NNRINNOVI").Rows.Count = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129436389620281394, "Inserire un rinnovo contratto prima di passare alla selezione delle metricole."))
                Exit Sub
            End If
            If grvRinnovi.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            oCleGsco.nIdRin = CLN__STD.NTSCInt(grvRinnovi.NTSGetCurrentDataRow("nnr_rinnid"))
            ' Tab page index 2 must be selected for the import.
            If Not tsGsco.SelectedTabPageIndex = 2 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129437248250431687, "Per la selezione delle matricole posizionarsi nel tab Corpo."))
                Exit Sub
            End If
            strCodart = ""
            If Not grvRighe.NTSGetCurrentDataRow Is Nothing Then
                If Not NTSCStr(grvRighe.NTSGetCurrentDataRow("nnr_codart")) = "" Then
                    strCodart = NTSCStr(grvRighe.NTSGetCurrentDataRow("nnr_codart"))
                End If
            End If
            strTipoConto = ""
            ' The client/supplier type is looked up only when nnc_codnntc is not "0" and
            ' ValCodiceDb finds it in TABNNTC, which fills dtTabTp.
            If Not NTSCStr(dsGsco.Tables("NNCONTRAS").Rows(0)("nnc_codnntc")) = "0" And oMenu.ValCodiceDb(NTSCStr(dsGsco.Tables("NNCONTRAS").Rows(0)("nnc_codnntc")), DittaCorrente, "TABNNTC", "N", "", dtTabTp, "", "", "") Then
                strTipoConto = Trim(NTSCStr(dtTabTp.Rows(0)("tb_clifor")))
            End If
            ' "1 = 1" lets every condition be appended with " AND "; type "C", account 1234 and
            ' article "X" give "1 = 1 AND rl_conto = 1234 AND rl_codart = " followed by "X" quoted
            ' through CStrSQL.
            strMex = "1 = 1"
            If strTipoConto = "C" Then
                strMex &= " AND rl_conto = " & NTSCStr(dsGsco.Tables("NNCONTRAS").Rows(0)("nnc_conto"))
            End If
            If Not strCodart = "" Then
                strMex &= " AND rl_codart = " & CStrSQL(strCodart)
            End If
            'la zoom richiede un lcontocf che rappresenta il cliente correttamente solo se strTipoConto valorizza la variabile perchè ha selezionato un cliente
            oZoomPar.strCodart = strCodart
            ' The zoom gets the contract account only when the type is "C", otherwise 0.
            oZoomPar.lContoCF = CLN__STD.NTSCInt(IIf(strTipoConto = "C", NTSCInt(dsGsco.Tables("NNCONTRAS").Rows(0)("nnc_conto")), 0))
            oZoomPar.strCodPdc = strMex
            NTSZOOM.ZoomStrIn("ZOOMMATRICOLE", "", oZoomPar)
            ' The zoom's selection is passed to ImportaMatricole together with the focused renewal
            ' row.
            oDsMatr = oZoomPar.oParam

            bInimportazioneMatricole = True 'L'importazione delle matricole viene forzata dal sistema
            Dim blFlg As Boolean = Me.oCleGsco.ImportaMatricole(oDsMatr, Me.grvRinnovi.NTSGetCurrentDataRow)
            If Not blFlg Then Exit Sub

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' The flag is reset in Finally so it is cleared also when the import throws.
            bInimportazioneMatricole = False
        End Try
    End Sub

    Overridable Sub tlbVariazMassiva_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbVariazMassiva.ItemClick

        Dim intEsito As Integer = 0
        Dim intTipoCampo As Integer = 0
        Dim strCodCampo As String = ""
        Dim strNewValore As String = ""
        Dim strOldValore As String = ""
        Dim oFrmVaMa As FRMCSVAMA = Nothing
        Dim oDtr() As DataRow

        Try
            ' Opens the mass-change dialog bound to this form's entity; it supplies the field, old
            ' value and new value used below.
            oFrmVaMa = NTSNewFormModal("FRMCSVAMA")
            oFrmVaMa.Init(oMenu, Nothing, DittaCorrente, Nothing)
            oFrmVaMa.InitEntity(Me.oCleGsco)
            oFrmVaMa.ShowDialog()
            ' On cancel the dialog is disposed and set to Nothing here, so the Finally block does
            ' not dispose it a second time.
            If Not oFrmVaMa.bOk Then
                oFrmVaMa.Dispose()
                oFrmVaMa = Nothing
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor

            strCodCampo = oFrmVaMa.cbCampi.SelectedValue
            strNewValore = oFrmVaMa.edNuovoValore.Text
            strOldValore = oFrmVaMa.edValore.Text

            ' The combo's DataSource is filtered on cod to find the chosen field's numeric type;
            ' the code reads oDtr(0), so it expects one match.
            oDtr = oFrmVaMa.cbCampi.DataSource.Select("cod = '" & strCodCampo & "'")
            intTipoCampo = NTSCInt(oDtr(0).Item("tipo"))


            ' The completion message shows intEsito as the number of contracts handled, as it
            ' stands after AggiornaMassivo returns.
            If Not Me.oCleGsco.AggiornaMassivo(intEsito, strCodCampo, intTipoCampo, strOldValore, strNewValore) Then
                Me.Cursor = Cursors.Default
                Exit Sub
            Else
                Me.Cursor = Cursors.Default
                oApp.MsgBoxInfo(oApp.Tr(Me, 130476382610432787, "Elaborazione completata. Trattati |" & intEsito.ToString & "| contratti."))
            End If


        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not oFrmVaMa Is Nothing Then
                oFrmVaMa.Dispose()
                oFrmVaMa = Nothing
            End If
            ' The wait cursor is reset here too, so it is cleared after an exception as well.
            Cursor.Current = Cursors.Default
        End Try
    End Sub

#End Region 'Gestione Barra degli Strumenti

End Class
