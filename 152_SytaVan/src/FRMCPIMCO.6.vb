' Drives a toolbar-driven editor over a tree of rows in the CASELLX table belonging to one
' configurator. A configurator is picked in the modal FRMCPSE2P form (SelezionaConfiguratore, or
' FileDuplica for a copy), which hands its result back through the shared oCleImco fields; an
' empty strSe2pCodconf means the pick was cancelled. On a real pick, Stato(1) shows the work panel
' and CaricaDoc loads dsImco, fills the tree and binds the grid to the children of the selected
' node through ApriNodo. Toolbar handlers save pending edits with Salva first, then pass the
' current row's values to modal sub-forms through oCleImco fields. Exceptions in every handler go
' to GestError, and modal forms are disposed in Finally blocks.
Imports DevExpress.XtraBars
Imports SytaVan.CLN__STD
Imports DevExpress.Utils
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Partial Public Class FRMCPIMCO
    Inherits FRM__CHIL

#Region " Dichiarazioni "

    'TOOLBAR

    'PANNELLO DI LAVORO

    Public WithEvents lbDesconfiguratore As NTSLabel
    ''' <summary>
    ''' Holds the grid; CaricaDoc hides it when the selected tree node is a leaf.
    ''' </summary>
    Public WithEvents fmGriglia As NTSGroupBox

#End Region

#Region " Eventi di trattamento standard della Toolbar "

    ''' <summary>
    ''' Clears the sub-rows of the current row, which must be a saved row with ca_summary "S". It
    ''' then updates the tree node and, if alignment is enabled, can push the change to other
    ''' configurators. The user is asked first, with No as the default answer.
    ''' </summary>
    Public Overridable Sub tlbCancellaRisposte_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancellaRisposte.ItemClick

        Dim APPO_ca_casid As String = "", APPO_ca_codcas As String = "", APPO_ca_descase As String = ""
        Dim IndireParam1 As String
        Dim APPO_Stringa As String = "", APPO_Stringa1 As String = "", APPO_Stringa2 As String = ""
        Dim APPO_Msg As String = ""
        Dim frmAlli As FRMCPALLI = Nothing
        Dim strChiave As String
        Dim nConta As Int32 = 0
        Dim bAggiorna, bTrovato As Boolean
        Dim APPO_Espl As String
        Try
            ' With no current row there is nothing to act on.
            If grvImco.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            ' A row added but not yet saved has nothing stored to delete, so it is ignored.
            If grvImco.NTSGetCurrentDataRow.RowState = DataRowState.Added Then Exit Sub
            ' Pending edits are saved first; if Salva fails, nothing is deleted.
            If grvImco.NTSGetCurrentDataRow.RowState = DataRowState.Modified Then
                If Not Salva() Then Exit Sub
            End If
            If (oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 129968621795558923, "Si conferma la cancellazione delle risposte?"))) = DialogResult.No Then
                Exit Sub
            End If
            ' Only rows with ca_summary "S" go on; any other row gets the message in the Else
            ' branch.
            If CLN__STD.NTSCStr(grvImco.NTSGetCurrentDataRow("ca_summary")) = "S" Then
                If Not oCleImco.CancellaSottoCaselle(grvImco.NTSGetCurrentDataRow) Then Exit Sub
                ' Builds the tree key from the six uid levels plus ca_casid, so ModificaNodo can
                ' find the node for this row.
                strChiave = oCleImco.RicostruisciChiave(CLN__STD.NTSCInt(grvImco.NTSGetCurrentDataRow("ca_uid0")), CLN__STD.NTSCInt(grvImco.NTSGetCurrentDataRow("ca_uid1")), CLN__STD.NTSCInt(grvImco.NTSGetCurrentDataRow("ca_uid2")), CLN__STD.NTSCInt(grvImco.NTSGetCurrentDataRow("ca_uid3")), CLN__STD.NTSCInt(grvImco.NTSGetCurrentDataRow("ca_uid4")), CLN__STD.NTSCInt(grvImco.NTSGetCurrentDataRow("ca_uid5")), CLN__STD.NTSCInt(grvImco.NTSGetCurrentDataRow("ca_casid")))
                ' The APPO_ variables passed here are then handed on to ModificaNodo with the same
                ' key.
                oCleImco.TrovaChiaveAntenati(CLN__STD.NTSCInt(grvImco.NTSGetCurrentDataRow("ca_livello")), CLN__STD.NTSCInt(grvImco.NTSGetCurrentDataRow("ca_uid0")), CLN__STD.NTSCInt(grvImco.NTSGetCurrentDataRow("ca_uid1")), CLN__STD.NTSCInt(grvImco.NTSGetCurrentDataRow("ca_uid2")), CLN__STD.NTSCInt(grvImco.NTSGetCurrentDataRow("ca_uid3")), CLN__STD.NTSCInt(grvImco.NTSGetCurrentDataRow("ca_uid4")), CLN__STD.NTSCInt(grvImco.NTSGetCurrentDataRow("ca_uid5")), strChiave, APPO_ca_casid, APPO_ca_codcas, APPO_ca_descase, APPO_Stringa, APPO_Stringa1, APPO_Stringa2)
                ' Inside this branch ca_summary is always "S", so APPO_Espl is always "Ramo
                ' Chiuso" and IndireParam1 is always "Ramo Aperto".
                APPO_Espl = CLN__STD.NTSCStr(IIf(CLN__STD.NTSCStr(grvImco.NTSGetCurrentDataRow("ca_summary")) = "S", "Ramo Chiuso", "Foglia"))
                IndireParam1 = CLN__STD.NTSCStr(IIf(CLN__STD.NTSCStr(grvImco.NTSGetCurrentDataRow("ca_summary")) = "S", "Ramo Aperto", "Foglia"))
                ModificaNodo(strChiave, False, "", True, APPO_Espl, IndireParam1, True, CLN__STD.NTSCInt(grvImco.NTSGetCurrentDataRow("ca_livello")), APPO_ca_casid, APPO_ca_codcas, APPO_ca_descase, APPO_Stringa, APPO_Stringa1, APPO_Stringa2)
                If oCleImco.bAbilitaGestioneAllineamenti Then
                    ' Requests alignment operation 2 for this row's code, linked code,
                    ' description, summary flag and level. nConta is tested after the call, and a
                    ' False result stops here.
                    If Not oCleImco.Allinea(nConta, 2, CLN__STD.NTSCStr(grvImco.NTSGetCurrentDataRow("ca_codcas")), CLN__STD.NTSCStr(grvImco.NTSGetCurrentDataRow("ca_codcascorr")), CLN__STD.NTSCStr(grvImco.NTSGetCurrentDataRow("ca_descase")), CLN__STD.NTSCStr(grvImco.NTSGetCurrentDataRow("ca_summary")), CLN__STD.NTSCStr(grvImco.NTSGetCurrentDataRow("ca_livello")), CLN__STD.NTSCStr(grvImco.NTSGetCurrentDataRow("ca_codcas")), CLN__STD.NTSCStr(grvImco.NTSGetCurrentDataRow("ca_codcascorr"))) Then Exit Sub
                    ' The selection form opens only when nConta is above 1; with 0 or 1 the
                    ' alignment branch ends here.
                    If nConta > 1 Then
                        oCleImco.nAlliOperaz = 2
                        oCleImco.strAlliTesto = "INDICARE LE CASELLE DA AGGIORNARE:"
                        frmAlli = NTSNewFormModal("FRMCPALLI")
                        frmAlli.Init(oMenu, New CLE__CLDP, DittaCorrente, Nothing)
                        frmAlli.InitEntity(oCleImco)
                        frmAlli.ShowDialog()
                        ' Goes on only if the user marked at least one row with ca_default = 'S'
                        ' in dsAlli2 while the dialog was open.
                        If oCleImco.dsAlli2.Tables("CASELLX").Select("ca_default = 'S'").Length > 0 Then
                            ' Every change flag is cleared except bChanged_ca_summary, which is
                            ' set with strSum "N". The alignment below then carries only the
                            ' summary-flag change.
                            oCleImco.bChanged_ca_posiz = False
                            oCleImco.bChanged_ca_grupr = False
                            oCleImco.bChanged_ca_summary = True
                            oCleImco.strSum = "N"
                            oCleImco.bChanged_ca_codcas = False
                            oCleImco.bChanged_ca_descase = False
                            oCleImco.bChanged_ca_desridot = False
                            oCleImco.bChanged_ca_quotaz = False
                            oCleImco.bChanged_ca_indtesto = False
                            oCleImco.bChanged_ca_indnum = False
                            oCleImco.bChanged_ca_default = False
                            oCleImco.bChanged_ca_mispred = False
                            oCleImco.bChanged_ca_dtinval = False
                            oCleImco.bChanged_ca_dtfival = False
                            oCleImco.bChanged_ca_note = False
                            oCleImco.bChanged_ca_codcascorr = False
                            oCleImco.bChanged_ca_fvalcas = False
                            oCleImco.bChanged_ca_insobbcas = False
                            oCleImco.bChanged_ca_casobbcas = False
                            oCleImco.bChanged_ca_conssel = False
                            oCleImco.bChanged_ca_consmis = False
                            oCleImco.bChanged_ca_fprezzo = False
                            If Not oCleImco.AllineaConfAttuale(True, bAggiorna, bTrovato, APPO_Msg) Then Exit Sub
                            ' If the alignment cannot be saved through FileAggiorna, the user is
                            ' told and no log is written.
                            If Not FileAggiorna(True, False) Then
                                oApp.MsgBoxInfo(oApp.Tr(Me, 129979803551784809, "Gli allineamenti richiesti non sono stati effettuati."))
                            Else
                                ' The tree is rebuilt around the selected node only when
                                ' AllineaConfAttuale reported something to refresh.
                                If bAggiorna Then RefreshTreeview(oCleImco.SelNode.Name)
                                oCleImco.LogStart("Bscpalli", "--------------------------------------------------------------------" & vbCrLf & "Gestione Allineamenti tra Configuratori di Prodotto" & vbCrLf & "--------------------------------------------------------------------")
                                If Not oCleImco.AllineaAltriConf(True, bTrovato, APPO_Msg) Then
                                End If
                                ' An empty message is not written to the log.
                                If APPO_Msg <> "" Then oCleImco.LogWrite(APPO_Msg, False)
                                oCleImco.LogStop()
                                ' The log file opens in Notepad only when bTrovato is set.
                                If bTrovato Then NTSProcessStart("notepad", oCleImco.LogFileName)
                            End If
                        End If
                    End If
                End If
            Else
                oApp.MsgBoxInfo(oApp.Tr(Me, 129972761344025255, "La casella selezionata non è una domanda."))
            End If

        Catch Err As Exception
            ' GestError reports and logs the exception, so the handler never lets it escape to the
            ' toolbar.
            Dim strMsg As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Runs on every exit path, including the early Exit Sub lines, so the alignment dialog
            ' is always released.
            If Not frmAlli Is Nothing Then frmAlli.Dispose()
            frmAlli = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Opens the price-list form for the current row, passing its code and description through
    ''' oCleImco. The row must be saved and must have a code.
    ''' </summary>
    Public Overridable Sub tlbListini_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbListini.ItemClick
        Dim frmMarcListini As FRMCPLISC = Nothing
        Try
            If Not Salva() Then Exit Sub
            ' A row without ca_codcas is refused; the price-list form is keyed on this code.
            If grvImco.NTSGetCurrentDataRow.Item("ca_codcas").ToString() = "" Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129972761385529699, "E' obbligatorio indicare un Cod. Casella," & vbCrLf & "per poter agganciare dei listini."))
                Exit Sub
            End If
            oCleImco.strLiscCodcas = CLN__STD.NTSCStr(grvImco.NTSGetCurrentDataRow("ca_codcas"))
            oCleImco.strLiscDescas = CLN__STD.NTSCStr(grvImco.NTSGetCurrentDataRow("ca_descase"))
            frmMarcListini = NTSNewFormModal("FRMCPLISC")
            frmMarcListini.Init(oMenu, New CLE__CLDP, DittaCorrente, Nothing)
            frmMarcListini.InitEntity(oCleImco)
            frmMarcListini.ShowDialog()
        Catch Err As Exception
            Dim strMsg As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not frmMarcListini Is Nothing Then frmMarcListini.Dispose()
            frmMarcListini = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Opens the per-language description form for the current row, passing ca_casid, code and
    ''' description through oCleImco. Unlike the price-list handler, an empty code is not refused
    ''' here.
    ''' </summary>
    Public Overridable Sub tlbDescrizioni_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDescrizioni.ItemClick
        Dim frmDescLingua As FRMCPLINC = Nothing
        Try
            If Not Salva() Then Exit Sub
            oCleImco.lLincCasid = CLN__STD.NTSCInt(grvImco.NTSGetCurrentDataRow("ca_casid"))
            oCleImco.strLincCodcas = CLN__STD.NTSCStr(grvImco.NTSGetCurrentDataRow("ca_codcas"))
            oCleImco.strLincDescas = CLN__STD.NTSCStr(grvImco.NTSGetCurrentDataRow("ca_descase"))
            frmDescLingua = NTSNewFormModal("FRMCPLINC")
            frmDescLingua.Init(oMenu, New CLE__CLDP, DittaCorrente, Nothing)
            frmDescLingua.InitEntity(oCleImco)
            frmDescLingua.ShowDialog()
        Catch Err As Exception
            Dim strMsg As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not frmDescLingua Is Nothing Then frmDescLingua.Dispose()
            frmDescLingua = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Printer setup is handled by oMenu for this form.
    ''' </summary>
    Public Overridable Sub tlbImpostaStampante_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
        Try
            oMenu.ReportImposta(Me)
        Catch Err As Exception
            Dim strMsg As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the print handler but calls Stampa with 0 instead of 1.
    ''' </summary>
    Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
        Try
            Stampa(0)
        Catch Err As Exception
            Dim strMsg As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Calls Stampa with 1, whereas the video-print handler passes 0.
    ''' </summary>
    Public Overridable Sub tlbStampa_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
        Try
            Stampa(1)
        Catch Err As Exception
            Dim strMsg As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Simulates an F1 key press and waits for it to be processed, so help opens the same way as
    ''' from the keyboard.
    ''' </summary>
    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        Try
            SendKeys.SendWait("{F1}")
        Catch Err As Exception
            Dim strMsg As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            Close()
        Catch Err As Exception
            Dim strMsg As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#Region " Organizzazione Finestra "

    ''' <summary>
    ''' Sets the panel and toolbar for two states. State 0, no configurator loaded: pnImco is hidden
    ''' and the save, record and print buttons are disabled directly. State 1, a configurator
    ''' loaded: pnImco is shown, Nuovo/Apri/Duplica are disabled, and the other buttons go through
    ''' GctlSetVisEnab. Any other value of i changes nothing.
    ''' </summary>
    Public Overridable Sub Stato(ByVal i As Integer)
        Try
            Select Case i
                Case 0
                    pnImco.Visible = False
                    GctlSetVisEnab(Me.tlbNuovo, False)
                    GctlSetVisEnab(Me.tlbApri, False)
                    GctlSetVisEnab(Me.tlbDuplica, False)

                    Me.tlbSalva.Enabled = False
                    Me.tlbSalvaeRiapri.Enabled = False
                    Me.tlbRipristina.Enabled = False
                    Me.tlbCancella.Enabled = False

                    Me.tlbAlbero.Enabled = False
                    Me.tlbRecordNuovo.Enabled = False

                    Me.tlbRecordSalva.Enabled = False
                    Me.tlbRecordRipristina.Enabled = False
                    Me.tlbRecordCancella.Enabled = False
                    Me.tlbRecordZoom.Enabled = False
                    Me.tlbRiga.Enabled = False
                    Me.tlbStampa.Enabled = False
                    Me.tlbStampaVideo.Enabled = False

                Case 1
                    pnImco.Visible = True
                    Me.tlbNuovo.Enabled = False
                    Me.tlbApri.Enabled = False
                    Me.tlbDuplica.Enabled = False
                    GctlSetVisEnab(Me.tlbSalva, False)
                    GctlSetVisEnab(Me.tlbSalvaeRiapri, False)
                    ' For a new configurator tlbCancella is left as it was.
                    If Not oCleImco.bSe2pNuovo Then
                        GctlSetVisEnab(Me.tlbCancella, False)
                    End If
                    GctlSetVisEnab(Me.tlbRipristina, False)

                    GctlSetVisEnab(Me.tlbAlbero, False)
                    GctlSetVisEnab(Me.tlbRecordNuovo, False)

                    GctlSetVisEnab(Me.tlbRecordSalva, False)
                    GctlSetVisEnab(Me.tlbRecordRipristina, False)
                    GctlSetVisEnab(Me.tlbRecordCancella, False)
                    GctlSetVisEnab(Me.tlbRecordZoom, False)
                    GctlSetVisEnab(Me.tlbRiga, False)
                    GctlSetVisEnab(Me.tlbStampa, False)
                    GctlSetVisEnab(Me.tlbStampaVideo, False)
            End Select
        Catch Err As Exception
            Dim strMsg As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Acts only when strParam2 was supplied. It is cleared before the selection, so a later call
    ''' does not open it again.
    ''' </summary>
    Public Overridable Sub Esegui()
        Try

            If strParam2 <> "" Then
                'Vado diretto in modifica.
                strParam2 = ""
                SelezionaConfiguratore(bNuovaConfig)
            End If
        Catch Err As Exception
            Dim strMsg As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Opens FRMCPSE2P to pick a configurator and loads it. strSe2pCodconf is reset first, so an
    ''' empty value after the dialog means cancel. The starting code is strParam trimmed from
    ''' character 7 for 18 characters (7 to 24), unless strDaRiaprire is given.
    ''' </summary>
    Public Overridable Sub SelezionaConfiguratore(ByVal bNuovo As Boolean, Optional ByVal strDaRiaprire As String = "")
        Dim frmSE2P As FRMCPSE2P = Nothing
        Try
            oCleImco.strSe2pCodconf = ""
            oCleImco.bSe2pNuovo = bNuovo
            oCleImco.bSe2pDuplica = False

            If strDaRiaprire = "" Then
                oCleImco.strSe2pCod = Trim(Mid(strParam, 7, 18))
            Else
                oCleImco.strSe2pCod = strDaRiaprire
            End If

            frmSE2P = NTSNewFormModal("FRMCPSE2P")
            frmSE2P.Init(oMenu, New CLE__CLDP, DittaCorrente, Nothing)
            frmSE2P.InitEntity(oMenu, oCleImco)
            frmSE2P.ShowDialog()
            ' Cancelled: edConfiguratore, the toolbar state and the data are left untouched.
            If oCleImco.strSe2pCodconf = "" Then Exit Sub
            edConfiguratore.Text = oCleImco.strSe2pCodconf
            lbDesconfiguratore.Text = oCleImco.strSe2pDescr
            ' The panel and toolbar are switched to state 1 before the data is loaded.
            Stato(1)
            CaricaDoc()
        Catch Err As Exception
            Dim strMsg As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not frmSE2P Is Nothing Then frmSE2P.Dispose()
            frmSE2P = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Loads the configurator into dsImco, builds the tree and, unless the selected node is a leaf,
    ''' binds the grid to that node's children. The wait cursor is restored in Finally on every
    ''' path.
    ''' </summary>
    Public Overridable Sub CaricaDoc()
        Dim APPO_TipoNodo As String

        Try
            Me.Cursor = Cursors.WaitCursor

            ' If Apri fails, nothing is bound and the previous grid binding stays.
            If Not oCleImco.Apri(dsImco) Then Exit Sub

            RiempiTreeView()

            ' Work continues only if RiempiTreeView produced at least one node.
            If Me.trImco.Nodes.Count > 0 Then
                SetDatiPadre(oCleImco.SelNode.Name)
                APPO_TipoNodo = oCleImco.SelNode.ImageKey
                ' A leaf node has no children to list, so the grid is hidden and left unbound.
                If APPO_TipoNodo = "Foglia" Then
                    fmGriglia.Visible = False
                    Exit Sub
                End If
                fmGriglia.Visible = True
                ' A new BindingSource is made on every load, so filters from an earlier node do
                ' not carry over.
                Me.dcImco = New BindingSource
                Me.dcImco.DataSource = Me.dsImco.Tables("CASELLX")
                ApriNodo(oCleImco.SelNode.Name, dcImco)
                ' Colours every row of CASELLX, not just the ones the filter shows.
                For Each APPO_Riga As System.Data.DataRow In Me.dsImco.Tables("CASELLX").Rows
                    AssegnaColoriGriglia(APPO_Riga)
                Next
                ' Marks all rows Unchanged after loading, so the RowState checks in
                ' tlbCancellaRisposte treat freshly loaded rows as saved.
                dsImco.AcceptChanges()
                ' Defaults are set after AcceptChanges.
                oCleImco.SetDefaultValue(dsImco)
                Me.grImco.DataSource = dcImco

                ' The focused-row handler is called by hand, with Nothing as its arguments, so the
                ' row focused after binding is handled as if focus had moved to it.
                grvImco_NTSFocusedRowChanged(Me, Nothing)

            End If

        Catch Err As Exception
            Dim strMsg As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Duplicates a configurator in two dialog passes. The first (bSe2pNuovo False) picks the
    ''' source, stored in strConfIniziale with the price-list and language-description options. The
    ''' second (bSe2pNuovo True) picks the new code, which is then loaded. Returns False if either
    ''' pass is cancelled or an exception occurs, since the Catch path leaves the function's default
    ''' result.
    ''' </summary>
    Public Overridable Function FileDuplica() As Boolean
        Dim frmSE2P As FRMCPSE2P = Nothing
        Try
            oCleImco.strSe2pCodconf = ""
            oCleImco.bSe2pNuovo = False
            oCleImco.bSe2pDuplica = True

            frmSE2P = NTSNewFormModal("FRMCPSE2P")
            frmSE2P.Init(oMenu, New CLE__CLDP, DittaCorrente, Nothing)
            frmSE2P.InitEntity(oMenu, oCleImco)
            frmSE2P.ShowDialog()

            If oCleImco.strSe2pCodconf = "" Then Return False
            oCleImco.strConfIniziale = oCleImco.strSe2pCodconf
            oCleImco.bDuplicaListini = oCleImco.bSe2pDuplicaListini
            oCleImco.bDuplicaDescrlingua = oCleImco.bSe2pDuplicaDescrlingua

            ' The first dialog is disposed before the variable is reused; Finally disposes the
            ' second.
            If Not frmSE2P Is Nothing Then frmSE2P.Dispose()
            frmSE2P = Nothing

            oCleImco.strSe2pCodconf = ""
            oCleImco.bSe2pNuovo = True
            oCleImco.bSe2pDuplica = True

            frmSE2P = NTSNewFormModal("FRMCPSE2P")
            frmSE2P.Init(oMenu, New CLE__CLDP, DittaCorrente, Nothing)
            frmSE2P.InitEntity(oMenu, oCleImco)
            frmSE2P.ShowDialog()

            If oCleImco.strSe2pCodconf = "" Then Return False
            edConfiguratore.Text = oCleImco.strSe2pCodconf
            lbDesconfiguratore.Text = oCleImco.strSe2pDescr
            Stato(1)
            CaricaDoc()
            Return True
        Catch Err As Exception
            Dim strMsg As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not frmSE2P Is Nothing Then frmSE2P.Dispose()
            frmSE2P = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Filters and sorts dcImco to the children of the node strKey. "Root" means rows with
    ''' ca_uidpadre = 0. Any other key gives its parent uid as the 9 characters from position 55;
    ''' for example, "000000042" there gives the filter "ca_uidpadre = 42".
    ''' </summary>
    Public Overridable Sub ApriNodo(ByVal strKey As String, ByRef dc As BindingSource)
        Dim Foglia As DataRow()
        Dim i As Integer
        Try
            If strKey = "Root" Then
                dcImco.Filter = ("ca_uidpadre = 0")
                Foglia = dsImco.Tables("CASELLX").Select("ca_uidpadre = 0")
            Else
                dcImco.Filter = "ca_uidpadre = " & CLN__STD.NTSCInt(Mid(strKey, 55, 9))
                Foglia = dsImco.Tables("CASELLX").Select("ca_uidpadre = " & CLN__STD.NTSCInt(Mid(strKey, 55, 9)))
            End If
            For i = 0 To Foglia.Length - 1
                ' The position and id are copied into the xx_ columns, and AcceptChanges on each
                ' row keeps the copy from marking the row Modified.
                Foglia(i)("xx_posiz") = Foglia(i)("ca_posiz")
                Foglia(i)("xx_casid") = Foglia(i)("ca_casid")
                Foglia(i).AcceptChanges()
            Next
            ' The sort uses the copies taken above rather than ca_posiz and ca_casid directly;
            ' ca_casid breaks ties when two rows share a position.
            dcImco.Sort = "xx_posiz, xx_casid"
        Catch Err As Exception
            Dim strMsg As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

End Class
