' Edits the stamp-duty settings held in the single row of table TABBOTR for the current company,
' plus two registry options that govern how the stamp duty is calculated. Init creates the entity
' object and must succeed before the form is shown, because every later step goes through
' oCleBotr. Load then fills the controls, opens the data into dsBotr, binds it through dcBotr and
' reads the two options. The checkbox and combo handlers write the options onto the entity. Salva
' asks whether to save and then updates or restores. Closing the form runs Salva and stays open
' when it returns False.
Imports SytaVan.CLN__STD

Public Class FRMVEBOTR

    '--------------------------------------------------------------------------------------------------
    'Variebili private della form
    Private Moduli_P        As Integer = 36
    ''' <summary>
    ''' These module values are set only here and exposed through read-only properties; nothing in
    ''' this form changes them.
    ''' </summary>
    Private ModuliExt_P     As Integer = 4224
    Private ModuliSup_P     As Integer = 0
    Private ModuliSupExt_P  As Integer = 0
    Private ModuliPtn_P     As Integer = 0
    Private ModuliPtnExt_P  As Integer = 0

    ''' <summary>
    ''' The entity assigned in Init; opening, saving, restoring and reading options all go through
    ''' it, so it is Nothing until Init succeeds.
    ''' </summary>
    Public oCleBotr As CLEVEBOTR
    ''' <summary>
    ''' Filled by oCleBotr.File_Apri during Load and disposed in FormClosed.
    ''' </summary>
    Public dsBotr As DataSet
    ''' <summary>
    ''' Binds the controls to table TABBOTR; its Position and Filter are handed to RecordRipristina
    ''' when changes are discarded.
    ''' </summary>
    Public dcBotr As New BindingSource

    Public oCallParams As CLE__CLDP        'Parametri della classe chiamante
    ''' <summary>
    ''' True only while Load assigns the option values, so the checkbox and combo handlers skip
    ''' marking the record as changed.
    ''' </summary>
    Public bOnLoading As Boolean = False   'Variabile per identificare primo caricamento dei controlli

    ' ModuliExt property
    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property

    ' ModuliPtn property
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property

    ' ModuliPtnExt property
    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property

    ' ModuliSup property
    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property

    ' ModuliSupExt property
    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property

    ''' <summary>
    ''' Assigning to the property name returns Moduli_P just as the Return statements above do.
    ''' </summary>
    Public ReadOnly Property Moduli() As Integer
        Get
            Moduli = Moduli_P
        End Get
    End Property

    ''' <summary>
    ''' Returns False when the entity cannot be created or its own Init fails. An empty Ditta falls
    ''' back to oApp.Ditta.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Dim oEnt As Object
        Dim sErr As String

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        If (Ditta <> "") Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""

        Call InitializeComponent()
        ' Fixes the minimum size to the designed size, so the user cannot shrink the form below
        ' its layout.
        Me.MinimumSize = Me.Size

        'creazione del motore esterno
        sErr = ""
        oEnt = Nothing
        ' On failure sErr carries the reason, and it is shown between pipe characters in the error
        ' box.
        If (NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNVEBOTR", "BEVEBOTR", oEnt, sErr, False, "", "") = False) Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128050437330625000, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & sErr & "|"))
            Return False
        End If
        oCleBotr = oEnt
        ' Fills strRemoteServer and strRemotePort, which are passed straight on to the entity's
        ' Init below.
        bRemoting = Menu.Remoting("BNVEBOTR", strRemoteServer, strRemotePort)

        'Collego il gestore degli eventi (qua solo per ricevere eventi di transazione)
        AddHandler oCleBotr.RemoteEvent, AddressOf Me.GestisciEventiEntity
        ' Uses the table name "TABBOTR", the same name Load uses to pick the table out of dsBotr.
        If (oCleBotr.Init(oApp, NTSScript, oMenu.oCleComm, "TABBOTR", bRemoting, strRemoteServer, strRemotePort) = False) Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Each glyph sits in its own Try. A missing or unreadable image leaves only that button
    ''' without an icon, and the rest still load.
    ''' </summary>
    Public Overridable Sub LoadImage()
        Try 'SALVA
            tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
        Catch Exep As Exception
        End Try
        Try 'RIPRISTINA
            tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
        Catch Exep As Exception
        End Try
        Try 'ZOOM
            tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
        Catch Exep As Exception
        End Try
        Try 'GUIDA
            tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
        Catch Exep As Exception
        End Try
        Try 'ESCI
            tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
        Catch Exep As Exception
        End Try
    End Sub

    Public Overridable Sub InitControls()
        Dim strError As String
        ' Paired with the call at the end of the method, which is outside the Try so it also runs
        ' after an error.
        InitControlsBeginEndInit(Me, False)
        Dim dt As New DataTable
        Try
            'Inizializzo i controlli da visualizzare
            LoadImage()
            tlbMain.NTSSetToolTip()
            ' Fills the combo only when RitornaValProp succeeds. The stored value comes from
            ' column cod and the shown text from val; otherwise the combo has no data source.
            If (oCleBotr.RitornaValProp("OPZIONI", ".", ".", "TipoCalcoloBolli", dt)) Then
                cbTipoCalcoloBolli.DataSource = dt
                cbTipoCalcoloBolli.ValueMember = "cod"
                cbTipoCalcoloBolli.DisplayMember = "val"
            End If

            ' The two amount fields share one set of numeric limits, and the four fields from
            ' edTb_botrita down share a smaller one.
            edTb_impftes.NTSSetParam(oMenu, oApp.Tr(Me, 128485132437500000, "Importo minimo"), oApp.FormatImporti, 14, 0, 99999999999D)
            edTb_impboes.NTSSetParam(oMenu, oApp.Tr(Me, 128485132438125000, "Bollo di EUR"), oApp.FormatImporti, 14, 0, 99999999999D)
            ' All eight exemption-code fields use table 110 and zoom "ZOOMTABCIVA". Adding a ninth
            ' means repeating it here, in Bindcontrols and in the Enter/Leave handler lists.
            edTb_codesb_1.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128485132438750000, "Codice Iva Esente (1)"), 110)
            edTb_codesb_2.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128485132439687500, "Codice Iva Esente (2)"), 110)
            edTb_codesb_3.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128485132438906250, "Codice Iva Esente (3)"), 110)
            edTb_codesb_4.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128485132437968750, "Codice Iva Esente (4)"), 110)
            edTb_codesb_5.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130233706248658596, "Codice Iva Esente (5)"), 110)
            edTb_codesb_6.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130233706267386060, "Codice Iva Esente (6)"), 110)
            edTb_codesb_7.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130233706286982936, "Codice Iva Esente (7)"), 110)
            edTb_codesb_8.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130233706300502413, "Codice Iva Esente (8)"), 110)
            edTb_botrita.NTSSetParam(oMenu, oApp.Tr(Me, 128485132439843750, "Bollo % Italia"), oApp.FormatImporti, 10, 0, 1000000)
            edTb_botrest.NTSSetParam(oMenu, oApp.Tr(Me, 128485132440156250, "Bollo % Estero"), oApp.FormatImporti, 10, 0, 1000000)
            edTb_minimo.NTSSetParam(oMenu, oApp.Tr(Me, 128485132440468750, "Minimo bollo"), oApp.FormatImporti, 10, 0, 1000000)
            edTb_arrot.NTSSetParam(oMenu, oApp.Tr(Me, 128485132440781250, "Arrotondamento"), oApp.FormatImporti, 10, 0, 1000000)
            ' The checkbox maps its checked and unchecked states to "S" and "N".
            ckCalcolaBolli.NTSSetParam(oMenu, oApp.Tr(Me, 130693261400297566, "Calcola i bolli ignorando il codice esenzione indicato in testata documento"), "S", "N")
            cbTipoCalcoloBolli.NTSSetParam(oApp.Tr(Me, 130713198636892317, "Tipo Calcolo Bolli"))

            ' Forcing the zoom matters because tlbZoom is enabled only while one of these fields
            ' has focus.
            edTb_codesb_1.NTSForzaVisZoom = True
            edTb_codesb_2.NTSForzaVisZoom = True
            edTb_codesb_3.NTSForzaVisZoom = True
            edTb_codesb_4.NTSForzaVisZoom = True
            edTb_codesb_5.NTSForzaVisZoom = True
            edTb_codesb_6.NTSForzaVisZoom = True
            edTb_codesb_7.NTSForzaVisZoom = True
            edTb_codesb_8.NTSForzaVisZoom = True
            edTb_codesb_1.NTSSetParamZoom("ZOOMTABCIVA")
            edTb_codesb_2.NTSSetParamZoom("ZOOMTABCIVA")
            edTb_codesb_3.NTSSetParamZoom("ZOOMTABCIVA")
            edTb_codesb_4.NTSSetParamZoom("ZOOMTABCIVA")
            edTb_codesb_5.NTSSetParamZoom("ZOOMTABCIVA")
            edTb_codesb_6.NTSSetParamZoom("ZOOMTABCIVA")
            edTb_codesb_7.NTSSetParamZoom("ZOOMTABCIVA")
            edTb_codesb_8.NTSSetParamZoom("ZOOMTABCIVA")

            ' Runs after the standard setup, so a script sees the controls already configured.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch Err As Exception
            strError = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub

    ''' <summary>
    ''' Clears any earlier bindings first, so calling this again does not stack duplicate bindings.
    ''' The lbXx labels are bound to the xx_ columns next to each code.
    ''' </summary>
    Public Overridable Sub Bindcontrols()
        Try
            Me.NTSFormClearDataBinding(Me)

            edTb_botrita.NTSDbField = "tabbotr.tb_botrita"
            edTb_botrest.NTSDbField = "tabbotr.tb_botrest"
            edTb_minimo.NTSDbField = "tabbotr.tb_minimo"
            edTb_arrot.NTSDbField = "tabbotr.tb_arrot"
            edTb_impftes.NTSDbField = "tabbotr.tb_impftes"
            edTb_impboes.NTSDbField = "tabbotr.tb_impboes"
            edTb_codesb_1.NTSDbField = "tabbotr.tb_codesb_1"
            lbXx_codesb_1.NTSDbField = "tabbotr.xx_codesb_1"
            edTb_codesb_2.NTSDbField = "tabbotr.tb_codesb_2"
            lbXx_codesb_2.NTSDbField = "tabbotr.xx_codesb_2"
            edTb_codesb_3.NTSDbField = "tabbotr.tb_codesb_3"
            lbXx_codesb_3.NTSDbField = "tabbotr.xx_codesb_3"
            edTb_codesb_4.NTSDbField = "tabbotr.tb_codesb_4"
            lbXx_codesb_4.NTSDbField = "tabbotr.xx_codesb_4"
            edTb_codesb_5.NTSDbField = "tabbotr.tb_codesb_5"
            lbXx_codesb_5.NTSDbField = "tabbotr.xx_codesb_5"
            edTb_codesb_6.NTSDbField = "tabbotr.tb_codesb_6"
            lbXx_codesb_6.NTSDbField = "tabbotr.xx_codesb_6"
            edTb_codesb_7.NTSDbField = "tabbotr.tb_codesb_7"
            lbXx_codesb_7.NTSDbField = "tabbotr.xx_codesb_7"
            edTb_codesb_8.NTSDbField = "tabbotr.tb_codesb_8"
            lbXx_codesb_8.NTSDbField = "tabbotr.xx_codesb_8"

            Me.NTSFormAddDataBinding(dcBotr, Me)
        Catch Err As Exception
            Dim strError As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters: controls first, then data open and bind, then the options, which rely on
    ''' bOnLoading to stay silent.
    ''' </summary>
    Public Overridable Sub FRMVEBOTR_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strErr As String
        Try
            InitControls()

            ' When File_Apri fails the form closes at once and nothing after this is run.
            If oCleBotr.File_Apri(DittaCorrente, dsBotr) Then
                dcBotr.DataSource = dsBotr.Tables("TABBOTR")
                ' Marks the freshly loaded rows as unchanged, so only later edits count as
                ' modifications.
                dsBotr.AcceptChanges()
                Bindcontrols()
                Call GctlSetRoules()
                ' An empty table gets a new record with default values, so the form always has one
                ' row to edit.
                If dsBotr.Tables("TABBOTR").Rows.Count = 0 Then
                    oCleBotr.RecordNuovo()
                    dcBotr.MoveLast()
                    GctlApplicaDefaultValue(False)
                End If
                ' Pushes the current row values, including any new record and defaults, into the
                ' bound controls.
                dcBotr.ResetBindings(False)
                ' Stays disabled until an exemption-code field receives focus.
                tlbZoom.Enabled = False
            Else
                Me.Close()
                Exit Sub
            End If

            oCleBotr.OpzioniPerDitta()
            ' The info label is shown only when options are not per company and the installation
            ' is multi-company.
            If (Not (oCleBotr.bOpzioniPerDitta) And oCleBotr.SetIsMultiditta) Then
                lbInfo.Visible = True
            Else
                lbInfo.Visible = False
            End If

            ' Set before the checkbox and combo are assigned so their change handlers exit early.
            ' Finally resets it even after an error.
            bOnLoading = True
            ' Defaults to "0", which CBool turns into False, so the box starts unchecked when the
            ' option is absent.
            oCleBotr.bCalcolaBolli = CBool(oMenu.GetSettingBusDitt(Me.DittaCorrente, "Opzioni", ".", ".", "DeterminaBolliSuOperazEsenti", "0", " ", "0"))
            ckCalcolaBolli.Checked = oCleBotr.bCalcolaBolli
            ' A count above 1 means the option exists both per company and globally, and the user
            ' is warned that saving will apply globally.
            If (oCleBotr.CheckEsistenzaOpzioni("DeterminaBolliSuOperazEsenti") > 1) Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 130713216895022321, "Attenzione!" & vbCrLf & "L'opzione di registro:" & vbCrLf & " . OPZIONI\'DeterminaBolliSuOperazEsenti'" & vbCrLf & "è presente, erroneamente, sia per ditta che globalmente." & vbCrLf & "Eventuali aggiornamenti avranno effetto 'globalmente', per tutte le ditte."))
            End If

            ' Defaults to "X". If no combo item has that value, no item is selected.
            oCleBotr.strTipoCalcoloBolli = oMenu.GetSettingBusDitt(Me.DittaCorrente, "Opzioni", ".", ".", "TipoCalcoloBolli", "X", " ", "X")
            cbTipoCalcoloBolli.SelectedValue = oCleBotr.strTipoCalcoloBolli
            If (oCleBotr.CheckEsistenzaOpzioni("TipoCalcoloBolli") > 1) Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 130713216909025331, "Attenzione!" & vbCrLf & "L'opzione di registro:" & vbCrLf & " . OPZIONI\'TipoCalcoloBolli'" & vbCrLf & "è presente, erroneamente, sia per ditta che globalmente." & vbCrLf & "Eventuali aggiornamenti avranno effetto 'globalmente', per tutte le ditte."))
            End If
        Catch Err As Exception
            strErr = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            bOnLoading = False
        End Try
    End Sub

    Public Overridable Sub FRMVEBOTR_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Salva returns False on failed validation, on Cancel, on a failed update or on an
            ' exception, and any of these keeps the form open.
            If (Salva() = False) Then e.Cancel = True
        Catch Err As Exception
            Dim strError As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRMVEBOTR_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' Errors while disposing are swallowed, because the form is already closed.
            dcBotr.Dispose()
            If (Not dsBotr Is Nothing) Then dsBotr.Dispose()
        Catch
        End Try
    End Sub

    Public Overridable Sub edTb_codesb_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles edTb_codesb_1.Leave, edTb_codesb_2.Leave, _
                                                                                                          edTb_codesb_3.Leave, edTb_codesb_4.Leave, _
                                                                                                          edTb_codesb_5.Leave, edTb_codesb_6.Leave, _
                                                                                                          edTb_codesb_7.Leave, edTb_codesb_8.Leave
        ' Leaving any exemption-code field disables the zoom button again.
        tlbZoom.Enabled = False
    End Sub

    Public Overridable Sub edTb_codesb_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles edTb_codesb_1.Enter, edTb_codesb_2.Enter, _
                                                                                                         edTb_codesb_3.Enter, edTb_codesb_4.Enter, _
                                                                                                         edTb_codesb_5.Enter, edTb_codesb_6.Enter, _
                                                                                                         edTb_codesb_7.Enter, edTb_codesb_8.Enter
        ' Entering any of the eight exemption-code fields enables the zoom button for it.
        tlbZoom.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns True when nothing changed, when the user saves successfully, or when the user
    ''' chooses No and the changes are restored.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Dim sErr As String
        Dim answ As System.Windows.Forms.DialogResult

        Try
            ' Commits the last edited field first, so its value is included in the change check
            ' below.
            ValidaLastControl() 'per valutare l'ultimo campo modificato PRIMA del controlllo generale bHasChanges
            If (oCleBotr.RecordIsChanged) Then
                ' Fails without asking anything when GctlControllaOutNotEqual rejects the current
                ' values.
                If Not (GctlControllaOutNotEqual()) Then
                    Return (False)
                End If

                answ = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128056616807812500, "Salvo la personalizzazione?"))

                Select Case answ
                    ' Cancel returns False, so a pending close is stopped.
                    Case DialogResult.Cancel
                        Return (False)

                    Case DialogResult.Yes
                        ' A failed File_Aggiorna also returns False and keeps the edits on screen.
                        If (oCleBotr.File_Aggiorna(False) = False) Then Return (False)

                    Case DialogResult.No
                        ' Passing Nothing as sender makes the restore run without a second
                        ' confirmation.
                        tlbRipristina_ItemClick(Nothing, Nothing)
                End Select
            End If
            ' Reached when nothing changed, after a successful save, or after a restore.
            Return (True)
        Catch Err As Exception
            ' After an exception the function reaches its end without a Return and yields False,
            ' the Boolean default.
            sErr = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Sub tlb_Aggiorna_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try
            ' The result is ignored here. A failed or cancelled save only leaves the data unsaved.
            Salva()
        Catch Err As Exception
            Dim strError As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Dim answ As System.Windows.Forms.DialogResult
        Try
            ' Tests bHasChanges, while Salva tests RecordIsChanged.
            If (oCleBotr.bHasChanges) Then
                ' A Nothing sender means Salva made the call after the user already answered No,
                ' so no question is asked.
                If (sender Is Nothing) Then
                    answ = System.Windows.Forms.DialogResult.Yes
                Else
                    answ = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128039950429843750, "Ripristinare le modifiche apportate alla personalizzazione?"))
                End If

                If (answ = System.Windows.Forms.DialogResult.Yes) Then
                    ' Restores using the binding source's current position and filter.
                    oCleBotr.RecordRipristina(dcBotr.Position, dcBotr.Filter)
                End If
            End If
        Catch Err As Exception
            Dim strError As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Try
            Call NTSCallStandardZoom()
        Catch Err As Exception
            Dim strError As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Sends an F1 keystroke, so help is handled as if the user had pressed the key.
        System.Windows.Forms.SendKeys.SendWait("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Me.Close()
    End Sub

    Public Overridable Sub ckCalcolaBolli_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckCalcolaBolli.CheckedChanged
        Try
            ' Skipped during Load, so setting the initial value does not count as an edit.
            If bOnLoading Then Exit Sub
            ' The option lives on the entity and not in the bound table, so this flag is the only
            ' sign the save prompt needs.
            oCleBotr.bHasChanges = True
            oCleBotr.bCalcolaBolli = ckCalcolaBolli.Checked
        Catch Err As Exception
            Dim strError As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cbOrdin_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTipoCalcoloBolli.SelectedIndexChanged
        Try
            ' Skipped during Load for the same reason as the checkbox handler.
            If bOnLoading Then Exit Sub
            oCleBotr.bHasChanges = True
            ' SelectedValue is the cod value of the chosen item, and it is stored on the entity
            ' until saved.
            oCleBotr.strTipoCalcoloBolli = cbTipoCalcoloBolli.SelectedValue
        Catch Err As Exception
            Dim strError As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
