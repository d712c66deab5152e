' Event handlers for a work-tracking form that shows production work rows from the AVLAVP table in
' a grid and sends edits, saves and commands to the shared oCleAvex entity, calling Apri to reload
' after actions that change data. Toolbar handlers open related documents or orders by passing an
' "APRI;type;year;series;number;" string to RunChild, or open modal child forms that receive the
' same oCleAvex through InitEntity. Row changes are saved through Salva, which the grid's
' before-update event, leaving the grid and the undo path all depend on. GestisciEventiEntity
' receives text commands from the entity, separated by "|", and maps each ten-character prefix to
' a UI action.
Imports SytaVan.CLN__STD
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Base

Partial Public Class FRMDBAVEX
    Inherits FRM__CHIL


#Region " Designer "
#End Region

    ''' <summary>
    ''' Toggles the filter for paid-in work. Both branches show FRMSEBOLL on the shared entity, with
    ''' strQyerySelect loaded from and copied back to strSQLrecordVersati. The branches differ only
    ''' in the bVersato flag and the timer: it is paused while the filter is on. If the dialog
    ''' returns an empty query, the toggle is cleared and the timer restarted.
    ''' </summary>
    Public Overridable Sub tlbVisVersato_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbVisVersato.ItemClick
        Dim oFrmVisVers As FRMSEBOLL = Nothing
        Dim cleCldpVisVersati As New CLE__CLDP

        Try
            oFrmVisVers = NTSNewFormModal("FRMSEBOLL")
            If CType(Me.tlbVisVersato, DevExpress.XtraBars.BarCheckItem).Checked Then
                Me.tmTimer.Enabled = False
                Me.oCleAvex.bVersato = True
                Me.oCleAvex.strQyerySelect = Me.oCleAvex.strSQLrecordVersati
                oFrmVisVers.Init(Me.oMenu, cleCldpVisVersati, Me.DittaCorrente, Nothing)
                oFrmVisVers.InitEntity(Me.oCleAvex)
                oFrmVisVers.ShowDialog()
                Me.oCleAvex.strSQLrecordVersati = Me.oCleAvex.strQyerySelect
                If Me.oCleAvex.strSQLrecordVersati = "" Then
                    CType(Me.tlbVisVersato, DevExpress.XtraBars.BarCheckItem).Checked = False
                    Me.tmTimer.Enabled = True
                End If
                Apri()
            Else
                Me.tmTimer.Enabled = True
                Me.oCleAvex.bVersato = False
                Me.oCleAvex.strQyerySelect = Me.oCleAvex.strSQLrecordVersati
                oFrmVisVers.Init(Me.oMenu, cleCldpVisVersati, Me.DittaCorrente, Nothing)
                oFrmVisVers.InitEntity(Me.oCleAvex)
                oFrmVisVers.ShowDialog()
                Me.oCleAvex.strSQLrecordVersati = Me.oCleAvex.strQyerySelect
                Apri()
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' The modal form is disposed here so that it is released even if Init, InitEntity or
            ' ShowDialog throws.
            If Not oFrmVisVers Is Nothing Then oFrmVisVers.Dispose()
            oFrmVisVers = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Opens the stock document linked to the selected row, after three checks: the grid has rows,
    ''' the row has status "V", and its document number is not "0".
    ''' </summary>
    Public Overridable Sub tlbApriVeboll_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriVeboll.ItemClick
        Dim nAnnoDDT As Integer, nNRDocDDT As Integer
        Dim strSerieDDT As String, strStringaApriVeboll As String
        Dim strTipoDDT As String

        Try
            '--- Non ci sono lavorazioni in griglia
            If dsAvex.Tables("AVLAVP").Rows.Count = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128835663550026588, "Nella griglia non sono presenti lavorazioni"))
                Exit Sub
            End If

            '--- La lavorazione selezionata non risulta versata
            If NTSCStr(grvAvex.NTSGetCurrentDataRow()("lce_stato")) <> "V" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128835671576640458, "La lavorazione selezionata non risulta essere ancora versata"))
                Exit Sub
            End If

            '--- la lavorazione selezionata non risulta essere collegata ad un carico di magazzino
            If NTSCStr(grvAvex.NTSGetCurrentDataRow()("lce_numdoc")) = "0" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128835664075498701, "La lavorazione selezionata non risulta essere collegata ad un carico da produzione"))
                Exit Sub
            End If

            strTipoDDT = NTSCStr(grvAvex.NTSGetCurrentDataRow()("lce_tipork"))
            nAnnoDDT = NTSCInt(grvAvex.NTSGetCurrentDataRow()("lce_anno"))
            strSerieDDT = NTSCStr(grvAvex.NTSGetCurrentDataRow()("lce_serie"))
            nNRDocDDT = NTSCInt(grvAvex.NTSGetCurrentDataRow()("lce_numdoc"))
            ' Pads the year to four digits and the number to nine with Right, so number 157
            ' becomes "000000157". A longer value keeps only its last digits.
            strStringaApriVeboll = "APRI;" & strTipoDDT & ";" & Strings.Right("0000" & NTSCStr(nAnnoDDT), 4) & ";" & strSerieDDT & _
                                   ";" & Strings.Right("000000000" & NTSCStr(nNRDocDDT), 9) & ";"

            Me.oMenu.RunChild("BSVEBOLL", "CLSVEBOLL", "Gestione Documenti", Me.DittaCorrente, "", "", Nothing, _
                              strStringaApriVeboll, True, True)

            ' Reloads the grid after the document child returns, so any changes made there show in
            ' the rows.
            Me.Apri()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the production order linked to the selected row, building the same "APRI;..." string
    ''' from the lce_or* columns.
    ''' </summary>
    Public Overridable Sub tlbApriOrgsor_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriOrgsor.ItemClick
        Dim nAnnoOrd As Integer, nNRDocOrd As Integer
        Dim strSerieOrd As String, strStringaApriBsordest As String
        Dim strTipoOrd As String

        Try
            '--- Solo gli operatori a cui è attivata la transazione possono continuare.
            If Me.oCleAvex.nRuoloOperatore = 2 Then
                Exit Sub
            End If

            '--- Non ci sono lavorazioni in griglia
            If dsAvex.Tables("AVLAVP").Rows.Count = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128835667979586187, "Nella griglia non sono presenti lavorazioni."))
                Exit Sub
            End If

            '--- La lavorazione selezionata non risulta collegata ad un ordine di produzione
            '    Devo testare su ortipo della tabella
            If NTSCStr(grvAvex.NTSGetCurrentDataRow()("lce_ortipo")) = "0" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128835668162556108, "La lavorazione selezionata non risulta essere collegata ad un ordine di produzione."))
                Exit Sub
            End If

            strTipoOrd = NTSCStr(grvAvex.NTSGetCurrentDataRow()("lce_ortipo"))
            nAnnoOrd = NTSCInt(grvAvex.NTSGetCurrentDataRow()("lce_oranno"))
            strSerieOrd = NTSCStr(grvAvex.NTSGetCurrentDataRow()("lce_orserie"))
            nNRDocOrd = NTSCInt(grvAvex.NTSGetCurrentDataRow()("lce_ornum"))
            strStringaApriBsordest = "APRI;" & strTipoOrd & ";" & Strings.Right("0000" & NTSCStr(nAnnoOrd), 4) & ";" & strSerieOrd & _
                                   ";" & Strings.Right("000000000" & NTSCStr(nNRDocOrd), 9) & ";"

            Me.oMenu.RunChild("BSORGSOR", "CLSORGSOR", "Gestione Ordini/Impegni", Me.DittaCorrente, "", "", Nothing, _
                              strStringaApriBsordest, True, True)

            Me.Apri()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Turns manual time entry on or off. It can only be turned on when the entity's
    ''' bCheckQtaFasiFinale is set; otherwise the check is undone and an error is shown.
    ''' </summary>
    Public Overridable Sub tlbImpostazManuale_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostazManuale.ItemClick
        Try
            If CType(tlbImpostazManuale, DevExpress.XtraBars.BarCheckItem).Checked Then
                If Not CType(oCleAvex, CLEDBAVST).bCheckQtaFasiFinale Then
                    CType(tlbImpostazManuale, DevExpress.XtraBars.BarCheckItem).Checked = False
                    Me.oCleAvex.bImpostazManuale = False
                    oApp.MsgBoxErr(oApp.Tr(Me, 130510294219399674, "Per attivare questa funzionalità è necessario che sia settata l'opzione di registro BSDBAVEX/OPZIONI/CheckQtaFasiFinale = -1"))
                    Exit Sub
                End If
                If CType(tlbImpostazManuale, DevExpress.XtraBars.BarCheckItem).Checked Then
                    Me.oCleAvex.bImpostazManuale = True
                    ' GctlSetVisEnab shows and enables the time field and its label together.
                    ' Turning the option off only hides them.
                    GctlSetVisEnab(Me.edTempoImpiegato, True)
                    GctlSetVisEnab(Me.lbTempoImpiegato, True)
                End If
            Else
                Me.oCleAvex.bImpostazManuale = False
                Me.edTempoImpiegato.Visible = False
                Me.lbTempoImpiegato.Visible = False
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Sends F1 so the focused control's normal help handling runs.
        SendKeys.Send("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Me.Close()
    End Sub

    ''' <summary>
    ''' Prints control codes. ReportPEInit returns Nothing when there is nothing to print. Otherwise
    ''' it returns a 2-D array in which each column from 1 upward describes a report job: row 0
    ''' holds the job handle and row 2 its selection formula.
    ''' </summary>
    Public Overridable Sub tlbStampaCodici_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaCodici.ItemClick
        Dim mmStampe As Object
        Dim nRetPESetSelFor As Integer = 0, nContCerca As Integer

        Try
            mmStampe = oMenu.ReportPEInit(oApp.Ditta, Me, "BSDBAVEX", "Reports1", " ", 0, 0, "BSDBAVEXCOD.RPT", False, _
                                          "Stampa codici di controllo", False)
            If mmStampe Is Nothing Then
                Exit Sub
            Else
                For nContCerca = 1 To UBound(mmStampe, 2)
                    ' The formula is resolved against this form before it is set, then the job is
                    ' run. Both return codes are stored but not checked.
                    nRetPESetSelFor = oMenu.PESetSelectionFormula(NTSCInt(CType(mmStampe, Array).GetValue(0, nContCerca)), CrpeResolveFormula(Me, CStr(CType(mmStampe, Array).GetValue(2, nContCerca)), ""))
                    nRetPESetSelFor = oMenu.ReportPEVai(NTSCInt(CType(mmStampe, Array).GetValue(0, nContCerca)))
                Next
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub grvAvex_NTSBeforeRowUpdate(ByVal sender As Object, _
                                            ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) _
                                            Handles grvAvex.NTSBeforeRowUpdate
        Try
            ' Cancels the grid's row change when saving fails, so the user stays on the row with
            ' the pending edit.
            If Not Me.Salva() Then e.Allow = False
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub grvAvex_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grvAvex.Click
        Try
            ' The grid takes focus again only while the edCodcope field is enabled.
            If Not Me.edCodcope.Enabled Then Exit Sub
            grAvex.Focus()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' When nNoDataConsegna is 1, fills empty xx_codcopesup cells with the delivery date for the
    ''' row's order line. The value is only loaded when a cell is drawn, and it is written into the
    ''' DataRow.
    ''' </summary>
    Public Overridable Sub grvAvex_CustomDrawCell(sender As Object, e As RowCellCustomDrawEventArgs) _
     Handles grvAvex.CustomDrawCell
        Dim dr As DataRow

        Try
            If nNoDataConsegna = 1 Then
                If e.Column.Name = "xx_codcopesup" Then
                    'Riempire data di consegna se vuota
                    If e.CellValue IsNot DBNull.Value Then Exit Sub
                    dr = Me.grvAvex.GetDataRow(e.RowHandle)
                    dr("xx_codcopesup") = Me.oCleAvex.RitornaDataConsegna(NTSCStr(dr("lce_ortipo")), NTSCInt(dr("lce_oranno")),
                                                            NTSCStr(dr("lce_orserie")), NTSCInt(dr("lce_ornum")), NTSCInt(dr("lce_orriga")))
                    dr = Nothing
                End If
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub grAvex_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles grAvex.Leave
        Try
            ' Saves the current row when focus leaves the grid. The result is ignored, so a
            ' refused save does not keep focus in the grid.
            Me.Salva()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Handles text commands raised by the entity. Events not raised by this form's own entity are
    ''' ignored before the base handler runs. One event may carry several commands joined by "|",
    ''' and they run in order.
    ''' </summary>
    Public Overrides Sub GestisciEventiEntity(sender As Object, ByRef e As NTSEventArgs)
        Dim oFrmSotoscorta As FRMDBSECO = Nothing
        Dim clePatb As New CLE__PATB
        Dim cleCldpLoma As New CLE__CLDP
        Dim strconfigurazione As String = ""

        If Not Me.IsMyThrowRemoteEvent Then Exit Sub
        Call MyBase.GestisciEventiEntity(sender, e)

        Try
            ' Strings shorter than ten characters cannot hold a command prefix and are skipped.
            If e.TipoEvento.Length < 10 Then Exit Sub

            For Each tipoevento As String In e.TipoEvento.Split("|"c)
                Select Case tipoevento.Substring(0, 10)
                    ' The four SETSTATOn: commands pass their digit 0–3 to SetStato.
                    Case "SETSTATO0:"
                        '--- Configura lo stato A/V con valore 0
                        Me.SetStato(0)
                    Case "SETSTATO1:"
                        '--- Configura lo stato A/V con valore 1
                        Me.SetStato(1)
                    Case "SETSTATO2:"
                        '--- Configura lo stato A/V con valore 2
                        Me.SetStato(2)
                    Case "SETSTATO3:"
                        '--- Configura lo stato A/V con valore 3
                        Me.SetStato(3)
                    Case "RIPRISTIN:"
                        ' Runs the restore toolbar action directly, with Nothing as the event
                        ' arguments.
                        tlbRipristina_ItemClick(Me, Nothing)
                    Case "EDCODCOPE:"
                        ' Copies the current enabled state of edCodcope into the entity, so the
                        ' entity can read UI state it cannot reach itself.
                        If Me.edCodcope.Enabled Then
                            Me.oCleAvex.bedCodcopeEnabled = True
                        Else
                            Me.oCleAvex.bedCodcopeEnabled = False
                        End If
                    ' Passes the entity's lIITTartico and bModificaMateriali to the FRMDBLOMA
                    ' child through cleCldpLoma. If the child sets bPar5, RetValue "NO" is
                    ' returned to the entity.
                    Case "FORMSLOMA:"
                        cleCldpLoma.dPar1 = CType(Me.oCleAvex, CLEDBAVST).lIITTartico
                        cleCldpLoma.bPar1 = CType(Me.oCleAvex, CLEDBAVST).bModificaMateriali
                        Me.oMenu.RunChild("SytaVan", "FRMDBLOMA", "", oApp.Ditta, "", "BNMGDOCU", cleCldpLoma, "", True, True)
                        If cleCldpLoma.bPar5 Then e.RetValue = "NO"
                    ' Passes three values to FRMDBSECE in dPar1, dPar2 and bPar1, then copies
                    ' dPar2 and bPar1 back into the entity. The same cleCldpLoma object is used
                    ' across all commands in one event, so earlier values stay in its fields.
                    Case "FORMSSECE:"
                        cleCldpLoma.dPar1 = CType(Me.oCleAvex, CLEDBAVST).lSeceIITTTabcent
                        cleCldpLoma.dPar2 = CType(Me.oCleAvex, CLEDBAVST).nSeceCodcent
                        cleCldpLoma.bPar1 = CType(Me.oCleAvex, CLEDBAVST).bSeceAnnullato
                        Me.oMenu.RunChild("SytaVan", "FRMDBSECE", "", oApp.Ditta, "", "BNMGDOCU", cleCldpLoma, "", True, True)
                        CType(Me.oCleAvex, CLEDBAVST).nSeceCodcent = NTSCInt(cleCldpLoma.dPar2)
                        CType(Me.oCleAvex, CLEDBAVST).bSeceAnnullato = cleCldpLoma.bPar1
                    ' Reads the document series from character 10 and the nine-character number
                    ' from characters 11–19. Type "T" and the current year are added. For example,
                    ' "APRVEBOLL:A000000157" gives "APRI;T;<year>;A;000000157;".
                    Case "APRVEBOLL:"
                        strconfigurazione = "APRI;" & "T" & ";" & Year(Now) & ";" & tipoevento.Substring(10, 1) & _
                                      ";" & tipoevento.Substring(11, 9) & ";"
                        Me.oMenu.RunChild("BSVEBOLL", "CLSVEBOLL", oApp.Tr(Me, 128784095912854000, "Gestione documenti di magazzino"), CType(Me.FindForm, FRM__CHIL).DittaCorrente, "", "", Nothing, strconfigurazione, True, True)
                    Case "FORMSSECO:"
                        ' Shows FRMDBSECO as a modal form on the shared entity, with a new
                        ' parameter object. The form is disposed in Finally.
                        oFrmSotoscorta = Me.NTSNewFormModal("FRMDBSECO")
                        cleCldpLoma = New CLE__CLDP()
                        oFrmSotoscorta.Init(Me.oMenu, cleCldpLoma, Me.DittaCorrente, Nothing)
                        oFrmSotoscorta.InitEntity(Me.oCleAvex)
                        oFrmSotoscorta.ShowDialog()
                End Select
            Next
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not oFrmSotoscorta Is Nothing Then oFrmSotoscorta.Dispose()
            oFrmSotoscorta = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Saves the current grid row. ValidaLastControl first commits the value still being edited.
    ''' NTSSalvaRigaCorrente then returns the user's choice. Cancel keeps the row unsaved and
    ''' returns False. Yes checks output quantities, then saves through the entity. No restores the
    ''' row at the current position with the current filter. If an exception occurs, the function
    ''' reaches End Function without a Return and yields False.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Dim ansSalva As DialogResult

        Try
            Me.ValidaLastControl()
            ansSalva = Me.grvAvex.NTSSalvaRigaCorrente(dcAvex, oCleAvex.RecordIsChanged, False)
            Select Case ansSalva
                Case Windows.Forms.DialogResult.Cancel
                    Return False
                Case Windows.Forms.DialogResult.Yes
                    '--- Controlla se si sta tentando di scaricare piu' uscite del previsto ----
                    If Not GctlControllaOutNotEqual() Then Return False
                    If Not oCleAvex.Salva(False) Then Return False
                Case Windows.Forms.DialogResult.No
                    Me.oCleAvex.Ripristina(Me.dcAvex.Position, dcAvex.Filter)
            End Select
            Return True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Function LeggiAttivit() As Boolean
        Dim bRetBool1 As Boolean
        Dim bRetBool2 As Boolean

        Try
            ' Clears the activity quantity before any check, so a failed read leaves it at zero.
            Me.oCleAvex.dQtaAttivit = 0

            ' An empty row ID cannot identify an activity, so the read is not attempted.
            If Me.edIdRiga.Text = "" Then
                Return False
            End If
            If Not Me.oCleAvex.LeggiAttivit(Me.lbDescr.Text, Me.edIdRiga.Text, bRetBool1, bRetBool2, Me.edCodcope.Text, _
                                            Me.edCodcopeSupp.Text, Me.lbXx_CodcopeSupp.Text, Me.ckSupporto.Enabled, Me.ckSupporto.Checked) Then
                Return False
            End If
            ' Moves focus according to the two flags read after the entity call. If both are set,
            ' edIdRiga gets focus last and keeps it.
            If bRetBool1 Then
                Me.edCodcope.Focus()
            End If
            If bRetBool2 Then
                Me.edIdRiga.Focus()
            End If
            Return True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Sub cmdElabora_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdElabora.Click
        Try
            Me.Esegui()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdVersa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVersa.Click
        Try
            ' Argument 0 is passed to FileVersa.
            Me.FileVersa(0)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Undoes the last command only when there are no unsaved changes and the grid has rows. The
    ''' grid is reloaded only if the entity reports that the undo succeeded.
    ''' </summary>
    Public Overridable Sub AnnullaUltimoComando()
        Try
            If Me.oCleAvex.RecordIsChanged Then
                Exit Sub
            End If

            If dsAvex.Tables("AVLAVP").Rows.Count = 0 Then
                Exit Sub
            End If

            If Me.oCleAvex.AnnullaUltimoComando() Then
                Me.Apri()
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdAggiorna_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAggiorna.Click
        Try
            ' Reloads the data, then returns focus to the grid.
            Me.Apri()
            Me.grAvex.Focus()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edQtaScartata_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edQtaScartata.Validated
        Try
            ' Runs the scrap quantity check with False. Its result is not used, because there is
            ' nothing after it to skip.
            If Not Me.CheckQtaScartata(False) Then Exit Sub
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
