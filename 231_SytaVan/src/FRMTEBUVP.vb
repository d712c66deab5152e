''' <summary>
''' Shows the BUDVENP rows of a CLETEBUVE entity in an editable grid, with header labels describing
''' which rows are shown. Init stores the menu, application, call parameters and company, then
''' builds the designer components. InitEntity must attach the entity before the form loads, because
''' Load reads oCleBuve throughout. Load runs InitControls, opens the rows through ApriBUDVENP,
''' binds them to the grid and fills the header labels. Toolbar buttons and grid events route saving
''' through Salva, which asks the grid what to do with the current row and then calls the entity's
''' Salva or Ripristina.
''' </summary>
Public Class FRMTEBUVP
    Inherits FRM__CHIL

    'Dichiarazioni controlli locali
    Public oCleBuve As CLETEBUVE
    Public oCallParams As CLE__CLDP

    'Dataset e DataContainer
    Public dsBuvp As DataSet
    ''' <summary>
    ''' Sits between the BUDVENP table and grid grBuvp; its Position and Filter are what the form
    ''' passes to oCleBuve.Ripristina to identify the row being reverted.
    ''' </summary>
    Public dcBuvp As New BindingSource

#Region " Inizializzazioni "


    ''' <summary>
    ''' Must run before the form is shown. It returns True whenever it completes; an exception, for
    ''' example from InitializeComponent, propagates to the caller.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        'Settaggio dei parametri formali alle variabili membro della classe usate più comunemente
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        'Eventuale sovrascrizione della ditta corrente o impostazione se non passata (Utile in chiamate used e shared)
        If Ditta <> "" Then DittaCorrente = Ditta Else DittaCorrente = oApp.Ditta
        GctlTipoDoc = ""
        InitializeComponent()
        ' Read after InitializeComponent, so the designed size becomes the smallest size the user
        ' can shrink the form to.
        Me.MinimumSize = Me.Size
        Return True
    End Function

    Public Overridable Sub InitControls()

        ' Local lookup table that feeds the bvp_tippaga combo; each row pairs a code in column cod
        ' with its caption in column val.
        Dim dtbImportazioni As New DataTable

        ' Called with False before setup and with True after it. The closing call sits outside the
        ' Try, so it still runs when setup throws.
        InitControlsBeginEndInit(Me, False)
        Try

            ' Icon loading has its own empty Catch, so a missing image directory or file leaves
            ' the buttons without glyphs but does not stop the columns below from being
            ' configured.
            Try
                tlbRecordNuovo.GlyphPath = oApp.ChildImageDir & "\recnew.gif"
                tlbRecordSalva.GlyphPath = oApp.ChildImageDir & "\recagg.gif"
                tlbRecordRipristina.GlyphPath = oApp.ChildImageDir & "\recrestore.gif"
                tlbRecordCancella.GlyphPath = oApp.ChildImageDir & "\recdelete.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch ex As Exception
            End Try

            tlbMain.NTSSetToolTip()
            dtbImportazioni.Columns.Add("cod", GetType(System.String))
            dtbImportazioni.Columns.Add("val", GetType(System.String))
            dtbImportazioni.Rows.Add(New Object() {"1", "Tratta"})
            dtbImportazioni.Rows.Add(New Object() {"2", "R.B. o RIBA"})
            dtbImportazioni.Rows.Add(New Object() {"3", "Rimessa Diretta"})
            dtbImportazioni.Rows.Add(New Object() {"4", "Contanti"})
            dtbImportazioni.Rows.Add(New Object() {"5", "Accredito Bancario"})
            ' Marks the five rows as unchanged, so the combo source starts with no pending edits.
            dtbImportazioni.AcceptChanges()

            'Inizializzazione Colonne e Lookups
            grvBuvp.NTSSetParam(oMenu, oApp.Tr(Me, 129551261250625000, "Dettaglio Pagamenti"))
            ' Each column is set up with a translated caption through oApp.Tr. The numeric columns
            ' also receive a format string and further numeric arguments.
            codditt.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129551261254062500, "Ditta"), 12, False)
            bvp_tipork.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129551261250937500, "Tipo"), 1, False)
            bvp_anno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129551261253906250, "Anno"), "0", 4)
            bvp_mese.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129551261251406250, "Mese"), "0", 2, 0, 12)
            bvp_settim.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129750065710621929, "Settimana"), "0", 2, 0, 99)
            bvp_giornipag.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129551261253125000, "Giorni di pagamento"), "0", 6, -99999, 99999)
            ' The combo is bound to dtbImportazioni through its val and cod columns.
            bvp_tippaga.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129750842379459567, "tipo pagamento"), dtbImportazioni, "val", "cod")
            bvp_perc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129551261251875000, "Percentuale"), "#,##0.00", 6, 0, 100)

            ' Runs only after every column has been configured, and inside the same Try, so a
            ' failing script is reported by the handler below.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            ' Any setup error is reported through GestError and swallowed, so Load carries on with
            ' whatever controls were configured.
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        InitControlsBeginEndInit(Me, True)

    End Sub
    ''' <summary>
    ''' Each call adds one more RemoteEvent handler, so calling it twice on the same entity makes
    ''' GestisciEventiEntity run twice per event.
    ''' </summary>
    Public Overridable Sub InitEntity(ByRef cleBuve As CLETEBUVE)
        oCleBuve = cleBuve
        AddHandler oCleBuve.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub
#End Region

#Region " Gestione Eventi SUL FORM"
    Public Overridable Sub FRMTEBUVP_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strWhere As String = ""

        Try
            InitControls()
            ' When opening fails, the sub exits before binding. The grid stays empty, the header
            ' labels keep their designer values, GctlSetRoules is skipped and dsBuvp stays
            ' Nothing.
            If Not oCleBuve.ApriBUDVENP Then Exit Sub
            'Set DataSource
            dsBuvp = oCleBuve.ds
            dcBuvp.DataSource = dsBuvp.Tables("BUDVENP")
            ' Rows are accepted right after loading, so the grid and entity treat only later user
            ' edits as changes.
            dsBuvp.AcceptChanges()
            grBuvp.DataSource = dcBuvp
            'End Set DataSource

            dsBuvp.Tables("BUDVENP").AcceptChanges()

            ' Reset after binding, so loading the data does not count as a modification when Salva
            ' checks RecordIsChanged.
            oCleBuve.bHasChanges = False

            '-- Controlla il "Tipo Programmazione" --
            lbBvd_anno.Text = oCleBuve.nSebvAnno.ToString
            ' "M" shows the month name in a wide left-aligned label, and "S" shows the week number
            ' in a narrow right-aligned one. Any other value leaves these labels as designed.
            Select Case oCleBuve.strSebvTipo
                Case "M"
                    lbBvd_tipork.Text = "Mensile"
                    lbMeseSett.Text = "Mese"
                    lbBvd_mesesett.Width = 103
                    lbBvd_mesesett.TextAlign = ContentAlignment.TopLeft

                    ' For example, nMese = 3 shows "Marzo". A value outside 1 to 12 leaves the
                    ' label text unchanged.
                    Select Case oCleBuve.nMese
                        Case 1
                            lbBvd_mesesett.Text = "Gennaio"
                        Case 2
                            lbBvd_mesesett.Text = "Febbraio"
                        Case 3
                            lbBvd_mesesett.Text = "Marzo"
                        Case 4
                            lbBvd_mesesett.Text = "Aprile"
                        Case 5
                            lbBvd_mesesett.Text = "Maggio"
                        Case 6
                            lbBvd_mesesett.Text = "Giugno"
                        Case 7
                            lbBvd_mesesett.Text = "Luglio"
                        Case 8
                            lbBvd_mesesett.Text = "Agosto"
                        Case 9
                            lbBvd_mesesett.Text = "Settembre"
                        Case 10
                            lbBvd_mesesett.Text = "Ottobre"
                        Case 11
                            lbBvd_mesesett.Text = "Novembre"
                        Case 12
                            lbBvd_mesesett.Text = "Dicembre"
                    End Select
                Case "S"
                    lbBvd_tipork.Text = "Settimanale"
                    lbMeseSett.Text = "Settimana"
                    lbBvd_mesesett.Width = 54
                    lbBvd_mesesett.TextAlign = ContentAlignment.TopRight
                    lbBvd_mesesett.Text = oCleBuve.nSettim.ToString
            End Select

            ' Each filter below follows the same pattern: an empty or zero value hides its
            ' caption, code and description labels. Otherwise the labels are shown and ValCodiceDb
            ' looks up the code in its table, and on success the description label takes whatever
            ' strWhere holds.
            If oCleBuve.nMagaz = 0 Then
                lbMagaz.Visible = False
                lbBvd_magaz.Visible = False
                lbXx_magaz.Visible = False
            Else
                GctlSetVisEnab(lbMagaz, True)
                GctlSetVisEnab(lbBvd_magaz, True)
                GctlSetVisEnab(lbXx_magaz, True)
                lbBvd_magaz.Text = oCleBuve.nMagaz.ToString
                If oMenu.ValCodiceDb(lbBvd_magaz.Text, DittaCorrente, "TABMAGA", "N", strWhere) = True Then lbXx_magaz.Text = strWhere
            End If

            If oCleBuve.nCodage = 0 Then
                lbCodage.Visible = False
                lbBvd_codage.Visible = False
                lbXx_codage.Visible = False
            Else
                GctlSetVisEnab(lbCodage, True)
                GctlSetVisEnab(lbBvd_codage, True)
                GctlSetVisEnab(lbXx_codage, True)
                ' Cleared before each lookup so text left by the previous table cannot end up in
                ' this description.
                strWhere = ""
                lbBvd_codage.Text = oCleBuve.nCodage.ToString
                If oMenu.ValCodiceDb(lbBvd_codage.Text, DittaCorrente, "TABCAGE", "N", strWhere) = True Then lbXx_codage.Text = strWhere
            End If

            ' Trimmed first, so a code made only of spaces counts as empty and hides the row.
            If oCleBuve.strCodcfam.Trim = "" Then
                lbCodcfam.Visible = False
                lbBvd_codcfam.Visible = False
                lbXx_codcfam.Visible = False
            Else
                GctlSetVisEnab(lbCodcfam, True)
                GctlSetVisEnab(lbBvd_codcfam, True)
                GctlSetVisEnab(lbXx_codcfam, True)
                strWhere = ""
                lbBvd_codcfam.Text = oCleBuve.strCodcfam
                If oMenu.ValCodiceDb(lbBvd_codcfam.Text, DittaCorrente, "TABCFAM", "S", strWhere) = True Then lbXx_codcfam.Text = strWhere
            End If

            If oCleBuve.lConto = 0 Then
                lbConto.Visible = False
                lbBvd_conto.Visible = False
                lbXx_conto.Visible = False
            Else
                GctlSetVisEnab(lbConto, True)
                GctlSetVisEnab(lbBvd_conto, True)
                GctlSetVisEnab(lbXx_conto, True)
                strWhere = ""
                lbBvd_conto.Text = oCleBuve.lConto.ToString
                If oMenu.ValCodiceDb(lbBvd_conto.Text, DittaCorrente, "ANAGRA", "N", strWhere) = True Then lbXx_conto.Text = strWhere
            End If

            If oCleBuve.nCodgmer = 0 Then
                lbCodgmer.Visible = False
                lbBvd_codgmer.Visible = False
                lbXx_codgmer.Visible = False
            Else
                GctlSetVisEnab(lbCodgmer, True)
                GctlSetVisEnab(lbBvd_codgmer, True)
                GctlSetVisEnab(lbXx_codgmer, True)
                strWhere = ""
                lbBvd_codgmer.Text = oCleBuve.nCodgmer.ToString
                If oMenu.ValCodiceDb(lbBvd_codgmer.Text, DittaCorrente, "TABGMER", "N", strWhere) = True Then lbXx_codgmer.Text = strWhere
            End If


            ' Applied last, once every label has been filled, and only when the rows opened
            ' successfully.
            GctlSetRoules()

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' The empty Catch covers an early exit from Load, where dsBuvp is still Nothing and Dispose
    ''' would throw a NullReferenceException.
    ''' </summary>
    Public Overridable Sub FRMTEBUVP_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            dcBuvp.Dispose()
            dsBuvp.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Overridable Sub tlbRecordNuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordNuovo.ItemClick
        Try
            grvBuvp.NTSNuovo("")
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRecordSalva_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordSalva.ItemClick
        Try
            Salva()
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRecordRipristina_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordRipristina.ItemClick
        Try
            '------------------------------------------------------------------------------------------------------
            ' Ripristina solo i record caricati con la query, ma che sono rimasti nuovi per errori di validazione 
            ' o di settaggio campi da codice. Il loro numero è facilmente individuabile con l'instr.
            '------------------------------------------------------------------------------------------------------
            If Not grvBuvp.NTSRipristinaRigaCorrenteBefore(dcBuvp, True) Then Exit Sub
            ' Runs only after the grid's Before check agrees. The After call then completes the
            ' grid side of the revert.
            oCleBuve.Ripristina(dcBuvp.Position, dcBuvp.Filter)
            grvBuvp.NTSRipristinaRigaCorrenteAfter()
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRecordCancella_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordCancella.ItemClick
        Try
            If grvBuvp.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            ' The entity is saved only when the grid actually deleted the current row; an empty
            ' grid or a refused deletion ends here without saving.
            If Not grvBuvp.NTSDeleteRigaCorrente(dcBuvp, True) Then Exit Sub
            oCleBuve.Salva(True)
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        Try
            ' Help is raised by simulating an F1 keystroke, so it goes through the same handling
            ' as pressing the key.
            SendKeys.Send("{F1}")
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            ' The form closes only when Salva returns True; a Cancel answer, failed validation or
            ' failed save keeps it open.
            If Not Salva() Then Exit Sub
            Me.Close()
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub grvBuvp_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvBuvp.NTSBeforeRowUpdate
        Try
            ' Setting Allow to False makes the grid keep the row in edit mode when saving fails.
            If Not Salva() Then e.Allow = False

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub grvBuvp_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvBuvp.NTSFocusedRowChanged
        Try
            ' For example, a row with 30 payment days gets both payment columns disabled. A value
            ' that converts to 0 instead goes through GctlSetVisEnab with False.
            If NTSCInt(grvBuvp.GetFocusedRowCellValue(bvp_giornipag)) <> 0 Then
                bvp_giornipag.Enabled = False
                bvp_tippaga.Enabled = False
            Else
                GctlSetVisEnab(bvp_giornipag, False)
                GctlSetVisEnab(bvp_tippaga, False)
            End If


        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Yes validates through GctlControllaOutNotEqual and saves through the entity. No discards the
    ''' row with Ripristina and still returns True. Cancel returns False. Any other result returns
    ''' True without touching the entity. After an exception, GestError reports it and the function
    ''' ends without a Return, which gives the Boolean default, False.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Dim iResult As DialogResult

        Try
            '-- Validazione Ultima Riga --
            ValidaLastControl()

            ' RecordIsChanged is passed so the grid can judge whether the current row has anything
            ' to save before it answers Yes, No or Cancel.
            iResult = grvBuvp.NTSSalvaRigaCorrente(dcBuvp, oCleBuve.RecordIsChanged, False)
            If iResult = DialogResult.Yes Then
                If Not GctlControllaOutNotEqual() Then Return False
                If Not oCleBuve.Salva(False) Then Return False
            ElseIf iResult = DialogResult.No Then
                oCleBuve.Ripristina(dcBuvp.Position, dcBuvp.Filter)
            ElseIf iResult = DialogResult.Cancel Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function


#End Region

End Class
