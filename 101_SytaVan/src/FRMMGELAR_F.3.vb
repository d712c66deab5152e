' Sets up and drives a form that recalculates price lists for a chosen set of articles.
' InitControls sets captions, formats and ranges on the controls. CaricaCombo binds the three
' combo boxes to small in-memory tables. The Load handler runs both and then fills in the
' defaults. Articles are picked either through an article zoom or through the FRMMGADOC dialog,
' and the result is stored as state on oCleElar (strWhereFiar, strAdocQuery, bSeleziona). The
' toolbar's process button needs that selection, reads every field as raw text or flags, and hands
' them all to oCleElar.Elabora.
Imports System.Windows.Forms
Imports DevExpress.XtraBars
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__STD
Imports SytaVan.CLE__MENU

Partial Public Class FRMMGELAR_F
    Inherits SytaVan.FRM__CHIL

#Region " Inizializzazione Controlli "

    ''' <summary>
    ''' Control setup runs between InitControlsBeginEndInit(Me, False) and
    ''' InitControlsBeginEndInit(Me, True). The outer Catch swallows any setup error, so the closing
    ''' call is still reached and the form does not stay in begin-init state.
    ''' </summary>
    Public Overridable Sub InitControls()
        InitControlsBeginEndInit(Me, False)
        Try
            ' This inner Try has an empty Catch, so a failure while assigning the toolbar image
            ' paths is ignored and parameter setup below still runs.
            Try
                ' Assegno percorso immagine bottoni
                tlbElabora.GlyphPath = oApp.ChildImageDir & "\elabora.gif"
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch exc As Exception
            End Try

            tlbMain.NTSSetToolTip()

            ' Init Allineamento dei controlli ai Dataset ed agli strumenti
            cbTipoElaborazione.NTSSetParam(oApp.Tr(Me, 130149156428133111, "Tipo elaborazione"))
            cbPromozioni.NTSSetParam(oApp.Tr(Me, 130149185310078369, "Promozioni"))

            ' Checkbox parameters take the stored values for the checked and unchecked states,
            ' here "S" and "N"; option buttons below take only the "S" value.
            ckElaborazione.NTSSetParam(oMenu, oApp.Tr(Me, 128685557583999205, "&Elaborazione automatica"), "S", "N")
            ckAggiungiIVA.NTSSetParam(oMenu, oApp.Tr(Me, 128685557584155495, "Aggiungi l'IVA al valore del listino di partenza"), "S", "N")
            ' Numeric editors take a display format, a width and a minimum/maximum range. For
            ' example, both percentage fields, edRicar1 and edRicar2, accept only -999 to 999.
            edRicar2.NTSSetParam(oMenu, oApp.Tr(Me, 128685557584468075, "+"), oApp.FormatImporti, 5, -999, 999)
            cbAppMis.NTSSetParam(oApp.Tr(Me, 128685557584780655, "Valore di incremento"))
            ' The increment value uses the price format returned by oCleElar.TrovaFmtPrz(0), so
            ' its decimals follow the price settings rather than the amount format. Its range is
            ' ±999999999999.
            edValore.NTSSetParam(oMenu, oApp.Tr(Me, 128685557584936945, "Valore di incremento"), oCleElar.TrovaFmtPrz(0), 12, -(999999999999), 999999999999)
            edRicar1.NTSSetParam(oMenu, oApp.Tr(Me, 128685557585249525, "Percentuale di incremento"), oApp.FormatImporti, 5, -999, 999)
            ' The rounding range allows zero, so zero is rejected later by edArrotond_Validated,
            ' not by this range.
            edArrotond.NTSSetParam(oMenu, oApp.Tr(Me, 128685557585562105, "Arrotondamento di default"), oApp.FormatTempi, 7, -1000000, 1000000)
            opScorporaIva.NTSSetParam(oMenu, oApp.Tr(Me, 128685557585874685, "Scorpora Iva"), "S")
            opRicarico.NTSSetParam(oMenu, oApp.Tr(Me, 128685557586030975, "Ri&carico/Margine"), "S")
            opValore.NTSSetParam(oMenu, oApp.Tr(Me, 128685557586187265, "&Valore"), "S")
            opPercentuale.NTSSetParam(oMenu, oApp.Tr(Me, 128685557586343555, "&Percentuale"), "S")
            ckAggiornalistini.NTSSetParam(oMenu, oApp.Tr(Me, 128770929105589315, "&Aggiorna listini dal 2 all' 8"), "S", "N")
            edScadprom.NTSSetParam(oMenu, oApp.Tr(Me, 128685557586968715, "Data scad. promoz."), False)
            ' NTSSetParamTabe links a field to a lookup table by number. edCodtpro and edPromo
            ' share table 288, and edValelab and edValpar share 301.
            edCodtpro.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128685557587281295, "Codice promozione"), 288)
            ' Both exchange-rate editors show nine decimals and have a minimum of 0.000000001, so
            ' a rate of zero cannot be entered.
            edCambioelab.NTSSetParam(oMenu, oApp.Tr(Me, 128685557587750165, "Cambio"), "#,##0.000000000", 9, NTSCDec(0.000000001), 999999999)
            edValelab.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128685557588062745, "Valuta"), 301)
            ' The target list is limited to 1–9999, while the starting list (edListpar) may go
            ' down to -2.
            edListelab.NTSSetParam(oMenu, oApp.Tr(Me, 128685557588531615, "Listelab"), "0", 4, 1, 9999)
            edCambiopar.NTSSetParam(oMenu, oApp.Tr(Me, 128685557590250805, "Cambio"), "#,##0.000000000", 9, NTSCDec(0.000000001), 999999999)
            edValpar.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128685557590563385, "Valuta"), 301)
            edListpar.NTSSetParam(oMenu, oApp.Tr(Me, 128685557591032255, "Listino di partenza"), "0", 4, -2, 9999)
            edDatagg.NTSSetParam(oMenu, oApp.Tr(Me, 128685557591344835, "Data inizio validità"), False)
            edConto.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128685557591813705, "Conto"), 3)
            ckNetto.NTSSetParam(oMenu, oApp.Tr(Me, 129441353801675778, "Netto sconti spec. clienti/forn."), "S", "N")
            ckVisRisultati.NTSSetParam(oMenu, oApp.Tr(Me, 129441353801831988, "Visualizza risultati"), "S", "N")
            edPromo.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129441353806830708, "Promozione"), 288)

            ' Zoom standard senza filtro
            edConto.NTSSetParamZoom("")
            ' Forzo lo zoom standard 
            edConto.NTSForzaVisZoom = True

            ' The script hook runs after every parameter above is set, so a script sees and can
            ' change the configured controls. Because it is inside the Try, a script error is
            ' logged rather than breaking setup.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            ' GestError logs and reports the exception; the returned message is not used.
            Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub

    ''' <summary>
    ''' Builds three in-memory DataTables and binds each one through DataSource, ValueMember "cod"
    ''' and DisplayMember "val". The rest of the form reads the "cod" column through SelectedValue,
    ''' so these codes are the values the logic depends on.
    ''' </summary>
    Public Overridable Sub CaricaCombo()

        Dim dtTipo As DataTable
        Dim dtAppMis As DataTable
        Dim dtTipoElab As DataTable

        Try
            ' The unit-of-measure codes are strings ("P", "C", "S"). The Load handler selects "P",
            ' and cbAppMis.SelectedValue is passed to Elabora unchanged.
            dtAppMis = New DataTable
            dtAppMis.Columns.Add("cod", GetType(System.String))
            dtAppMis.Columns.Add("val", GetType(System.String))
            dtAppMis.Rows.Add(New Object() {"P", "Principale"})
            dtAppMis.Rows.Add(New Object() {"C", "Confezione"})
            dtAppMis.Rows.Add(New Object() {"S", "Secondaria"})
            dtAppMis.AcceptChanges()
            With cbAppMis
                .DataSource = dtAppMis
                .ValueMember = "cod"
                .DisplayMember = "val"
            End With

            ' The integer codes 1–5 drive the Select Case blocks in tlbElabora_ItemClick,
            ' tlbZoom_ItemClick and edConto_Validated, so renumbering them changes behaviour in
            ' all three. For example, code 4 sets bGenericoClie for Elabora and a "C" zoom filter,
            ' yet edConto_Validated checks only codes 2 and 3.
            dtTipoElab = New DataTable
            dtTipoElab.Columns.Add("cod", GetType(System.Int32))
            dtTipoElab.Columns.Add("val", GetType(System.String))
            dtTipoElab.Rows.Add(New Object() {1, "Generico"})
            dtTipoElab.Rows.Add(New Object() {2, "Speciale Clienti"})
            dtTipoElab.Rows.Add(New Object() {3, "Speciale Fornitori"})
            dtTipoElab.Rows.Add(New Object() {4, "Generico da Listino Clienti"})
            dtTipoElab.Rows.Add(New Object() {5, "Generico da Listino Fornitori"})
            dtTipoElab.AcceptChanges()
            With cbTipoElaborazione
                .DataSource = dtTipoElab
                .ValueMember = "cod"
                .DisplayMember = "val"
            End With

            ' The promotion filter uses integer codes 1–3, bound the same way as the other two
            ' combos.
            dtTipo = New DataTable
            dtTipo.Columns.Add("cod", GetType(System.Int32))
            dtTipo.Columns.Add("val", GetType(System.String))
            dtTipo.Rows.Add(New Object() {1, "Listini non in promozione"})
            dtTipo.Rows.Add(New Object() {2, "Listini con codice in promozione"})
            dtTipo.Rows.Add(New Object() {3, "Tutti i listini in promozione"})
            dtTipo.AcceptChanges()
            With cbPromozioni
                .DataSource = dtTipo
                .ValueMember = "cod"
                .DisplayMember = "val"
            End With
        Catch exc As Exception
            Dim strMsg As String = GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#Region " Init Form "

    ' ------------------------
    ' Evento Load della Form
    ' ------------------------
    Overridable Sub FRMMGELAR_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Order matters here. InitControls runs first so formats and ranges exist before the
        ' defaults are written, and CaricaCombo runs before cbAppMis.SelectedValue = "P", which
        ' needs the bound data source.
        Try
            ' Init Controlli
            InitControls()

            ' Carica Combo Box
            CaricaCombo()

            ' The ready message is kept in strProntoMess so the status label can be reset after
            ' each elaboration.
            strProntoMess = oApp.Tr(Me, 130421082882171012, "Pronto.")

            ' Carica le impostazioni di default
            oCleElar.bAggPrezzi0 = CBool(oMenu.GetSettingBus("BSMGELAR", "OPZIONI", ".", "AggiornaPrezzi0", "0", " ", "0"))

            ' Carica default per il tipo di arrotondamento
            oCleElar.strTipoArro = UCase(oMenu.GetSettingBus("BSMGELAR", "OPZIONI", ".", "TipoArrotondamento", "E", " ", "E"))

            ' Valorizzo i controlli nel dettaglio
            edConto.Text = "0"
            lbXx_Conto.Text = ""
            ' ToShortDateString formats today's date in the current culture's short date pattern.
            edDatagg.Text = NTSCDate(Now).ToShortDateString()

            ' Parametri valuta di partenza
            edListpar.Text = "1"
            edValpar.Text = "0"
            lbXx_Valpar.Text = ""
            edCambiopar.Text = "1"
            ' The starting-currency rate starts at 1 and disabled, paired with currency code 0.
            edCambiopar.Enabled = False

            ' Parametri valuta elaborata	
            edListelab.Text = "1"
            ckAggiornalistini.Checked = False
            edValelab.Text = "0"
            lbXx_Valelab.Text = ""
            edCambioelab.Text = "1"
            edCambioelab.Enabled = False

            ' Promozioni	
            edCodtpro.Text = "0"
            lbXx_Codtpro.Text = ""
            ' The promotion expiry is set to a far-future date and locked while the promotion code
            ' is 0. The same reset is repeated in edCodtpro_Validated.
            edScadprom.Text = IntSetDate("31/12/2099")
            edScadprom.Enabled = False

            ' Arrotondamento di default in base ai decimali dei prezzi
            oCleElar.strArroPrx = "0,01"
            Select Case oMenu.TrovaNdecSuPrzUn(0)
                Case 0
                    oCleElar.strArroPrx = "1"
                Case 1
                    oCleElar.strArroPrx = "0,1"
                Case 2
                    oCleElar.strArroPrx = "0,01"
                Case 3
                    oCleElar.strArroPrx = "0,001"
                Case 4
                    oCleElar.strArroPrx = "0,0001"
            End Select

            edArrotond.Text = NTSCStr(oCleElar.strArroPrx)
            edRicar1.Text = "0"
            edRicar2.Text = "0"
            edValore.Text = "0"
            ' The increment-value field starts disabled and is skipped by the Tab key; the
            ' percentage option is the one shown active at start.
            edValore.Enabled = False
            edValore.TabStop = False
            lbValore.Enabled = False
            lbConto.Enabled = False

            ' Applicazione alle unità di misura
            lbAppMis.Enabled = False
            cbAppMis.Enabled = False
            ' Selecting "P" works only because CaricaCombo has already bound cbAppMis.
            cbAppMis.SelectedValue = "P"
            edConto.Enabled = False

            ' Visu Risultati
            ckVisRisultati.Checked = CBool(oMenu.GetSettingBus("BSMGELAR", "RECENT", ".", "VisRisultati", "-1", " ", "-1"))

            ' Netto
            ckNetto.Enabled = False
            ckNetto.Checked = False

            ' Clearing bSeleziona means the first run of tlbElabora_ItemClick always asks for an
            ' article selection.
            oCleElar.bSeleziona = False

            lbStatus.Text = strProntoMess
            ' These two calls come last, after every default value above has been written.
            GctlSetRoules()
            GctlApplicaDefaultValue(False)

        Catch ex As Exception
            Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ' --------------------------------------
    ' Evento Closing della Form
    ' --------------------------------------
    Overridable Sub FRMMGELAR_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' While oCleElar.bElabInCorso is set, closing is cancelled. The settings save below still
        ' runs in that case.
        Try
            If oCleElar.bElabInCorso Then
                e.Cancel = True
            End If
            ' Salva le impostazioni
            oMenu.SaveSettingBus("BSMGELAR", "RECENT", ".", "VisRisultati", NTSCStr(IIf(ckVisRisultati.Checked, "-1", "0")), " ", "NS.", "...", "...")
        Catch ex As Exception
            Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ' -----------------------------------
    ' PULSANTE: SELEZIONE ARTICOLI
    ' -----------------------------------
    Overridable Sub cmdSeleziona_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSeleziona.Click
        ' Runs the article zoom without its grid. The zoom's strOut becomes the article filter in
        ' strWhereFiar, and the document query in strAdocQuery is cleared, so only one selection
        ' mode is active at a time. bSeleziona is True only when the returned filter is not blank.
        ' tlbElabora_ItemClick also calls this handler directly, passing Nothing as the event
        ' args.
        Dim cleZOOM As CLE__PATB = Nothing
        Try
            cleZOOM = New CLE__PATB
            With cleZOOM
                ' Non visualizzo la griglia.
                .bVisGriglia = False
                .strTipoArticolo = "N"
                ' strIn is emptied first so the zoom starts without a preset code.
                NTSZOOM.strIn = ""
                NTSZOOM.ZoomStrIn("ZOOMARTICO", DittaCorrente, cleZOOM)
                oCleElar.strWhereFiar = .strOut.Trim
                oCleElar.strAdocQuery = ""
                If oCleElar.strWhereFiar = "" Then
                    oCleElar.bSeleziona = False
                Else
                    oCleElar.bSeleziona = True
                End If
            End With
            ' Focus goes back to the elaboration-type combo once the zoom closes.
            cbTipoElaborazione.Focus()
        Catch exc As Exception
            Dim strMsg As String = GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ' ------------------------------------------
    ' PULSANTE: SELEZIONA ARTICOLI DA DOCUMENTI
    ' ------------------------------------------
    Overridable Sub cmdArticoliDaDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdArticoliDaDoc.Click
        ' Opens FRMMGADOC as a modal dialog and hands it oCleElar through InitEntity, so the
        ' dialog works on the same entity state. After it closes, strWhereFiar is cleared so only
        ' the document-based selection remains. bSeleziona then mirrors oCleElar.bAdocAnnullato: a
        ' selection counts as made only when that flag is True.
        Dim f As FRMMGADOC
        Dim cleZOOM As New CLE__CLDP()

        f = Nothing
        Try
            ' The previous document query is cleared before the dialog opens, so a stale query
            ' cannot carry over.
            oCleElar.strAdocQuery = ""
            f = CType(NTSNewFormModal("FRMMGADOC"), FRMMGADOC)
            f.Init(oMenu, cleZOOM, DittaCorrente, Nothing)
            f.InitEntity(oCleElar)
            f.ShowDialog()
            oCleElar.strWhereFiar = ""

            If oCleElar.bAdocAnnullato = True Then
                oCleElar.bSeleziona = True
            Else
                oCleElar.bSeleziona = False
            End If
        Catch exc As Exception
            Dim strMsg As String = GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' The Finally block disposes the dialog even when Init or ShowDialog throws; the
            ' Nothing check covers a failure before the form was created.
            If Not f Is Nothing Then
                f.Dispose()
            End If
            f = Nothing
        End Try
    End Sub

    ' ------------------------------------------
    ' PULSANTI SU TOOLBAR
    ' ------------------------------------------
    ' Tasto processa
    Overridable Sub tlbElabora_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbElabora.ItemClick
        ' The elaboration types map to five mutually exclusive flags, and each flag starts False.
        ' If SelectedValue is outside 1–5, all five stay False when passed to Elabora.
        Dim bCliente As Boolean
        Dim bFornitore As Boolean
        Dim bGenerico As Boolean = False
        bCliente = False
        bFornitore = False
        Dim bGenericoClie As Boolean = False
        Dim bGenericoForn As Boolean = False
        Dim nRisp As DialogResult

        Try
            ' Valido l'ultimo controllo editato in modo forzato
            ValidaLastControl()

            ' Controllo se ha selezionato gli articoli
            If oCleElar.bSeleziona = False Then
                ' If nothing is selected, the user may start the article zoom now. Answering No,
                ' or leaving the zoom with an empty filter, ends the command without processing.
                nRisp = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128674290993239085, "Non sono stati selezionati gli articoli." & vbCrLf & "Selezionarli ora?"))
                If nRisp = DialogResult.Yes Then
                    cmdSeleziona_Click(Me, Nothing)
                    If oCleElar.bSeleziona = False Then
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End If

            ' Tipo elaborazione
            Select Case NTSCInt(cbTipoElaborazione.SelectedValue)
                Case 1
                    bGenerico = True
                Case 2
                    bCliente = True
                Case 3
                    bFornitore = True
                Case 4
                    bGenericoClie = True
                Case 5
                    bGenericoForn = True
            End Select

            ' Elabora takes positional arguments, mostly raw control text. Several slots get
            ' literal "0" or False, so adding or reordering arguments must keep these positions in
            ' step with the method's signature. Its Boolean result chooses between the success and
            ' failure messages.
            If oCleElar.Elabora( _
                    bGenerico, _
                    edConto.Text, _
                    bCliente, _
                    bGenericoClie, _
                    bFornitore, _
                    bGenericoForn, _
                    "0", _
                    edValpar.Text, _
                    edDatagg.Text, _
                    "0", _
                    edListpar.Text, _
                    False, _
                    False, _
                    edListelab.Text, _
                    False, _
                    edValelab.Text, _
                    edCodtpro.Text, _
                    "0", _
                    edScadprom.Text, _
                    ckAggiornalistini.Checked, _
                    opValore.Checked, _
                    cbAppMis.SelectedValue, _
                    ckElaborazione.Checked, _
                    ckVisRisultati.Checked, _
                    ckAggiungiIVA.Checked, _
                    edValore.Text, _
                    edCambioelab.Text, _
                    edCambiopar.Text, _
                    edRicar1.Text, _
                    edRicar2.Text, _
                    opPercentuale.Checked, _
                    opRicarico.Checked, _
                    opScorporaIva.Checked, _
                    edArrotond.Text, _
                    dsElar, _
                    ckNetto.Checked _
                    ) = True Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128551610678125000, "Elaborazione completata regolarmente."))
            Else
                oApp.MsgBoxErr(oApp.Tr(Me, 128551610937343750, "Elaborazione non riuscita."))
            End If
            ' The status label goes back to the ready message whatever the outcome.
            lbStatus.Text = strProntoMess
        Catch exc As Exception
            Dim strMsg As String = GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ' TASTO ZOOM
    Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim c As Control
        Dim cleZOOM As CLE__PATB
        Try
            ' If no zoomable control has focus, NTSFindControlForZoom returns Nothing and the
            ' button does nothing.
            c = NTSFindControlForZoom()
            If c Is Nothing Then Return
            cleZOOM = New CLE__PATB
            ' The account field gets its own zoom. It is preloaded with the current text, and a
            ' customer ("C") or supplier ("F") filter is set for the special and list-based types.
            ' Generic type 1 leaves strTipo unset. The field is written back through NTSTextDB
            ' only when the zoom returned a different code.
            If edConto.Focused Then
                SetFastZoom(edConto.Text, cleZOOM)
                NTSZOOM.strIn = NTSCStr(edConto.Text)
                Select Case NTSCInt(cbTipoElaborazione.SelectedValue)
                    ' Spec. cliente
                    ' Generico da Listino Clienti
                    Case 2, 4
                        cleZOOM.strTipo = "C"
                        ' Spec. fornitore
                        ' Generico da Listino Fornitori
                    Case 3, 5
                        cleZOOM.strTipo = "F"

                End Select
                NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, cleZOOM)
                If NTSZOOM.strIn <> edConto.Text Then
                    edConto.NTSTextDB = NTSZOOM.strIn
                End If
            Else
                ' Every other focused control uses the standard zoom for its configured table.
                NTSCallStandardZoom()
            End If

        Catch exc As Exception
            Dim strMsg As String = GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ' TASTO GUIDA
    Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Help is opened by sending F1 to the focused control rather than by calling the help
        ' system directly.
        SendKeys.SendWait("{F1}")
    End Sub

    ' TASTO ESCI
    Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        ' Close raises FRMMGELAR_FormClosing, which can cancel it while an elaboration is running.
        Me.Close()
    End Sub

    ' -----------------------------------
    ' Controlli Edit
    ' -----------------------------------
    Overridable Sub edArrotond_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edArrotond.Validated
        ' A rounding step of zero is refused and replaced with the default from strArroPrx. For
        ' example, with 2-decimal prices, typing 0 restores "0,01".
        Try
            If NTSCDec(edArrotond.Text) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128695998129835058, "L'arrotondamento non può essere pari a zero."))
                edArrotond.Text = IntSetNum(oCleElar.strArroPrx)
                Exit Sub
            End If
        Catch ex As Exception
            Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ' CODICE PROMOZIONE		
    Overridable Sub edCodtpro_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edCodtpro.Validated
        ' oCleElar.edCodtpro_Validated checks the code and fills in the description and error
        ' message. On failure, the code, description and expiry are reset and the expiry is
        ' locked. On success, code "0" also resets and locks the expiry, while any other code
        ' hands edScadprom to GctlSetVisEnab.
        Dim strMsg As String
        Dim strDescTpro As String = ""
        strMsg = ""
        Try
            If Not oCleElar.edCodtpro_Validated(NTSCInt(edCodtpro.Text), strDescTpro, strMsg) Then
                oApp.MsgBoxErr(strMsg)
                edCodtpro.Text = "0"
                lbXx_Codtpro.Text = ""
                edScadprom.Text = IntSetDate("31/12/2099")
                edScadprom.Enabled = False
                Exit Sub
            End If
            lbXx_Codtpro.Text = strDescTpro
            If edCodtpro.Text = "0" Then
                edScadprom.Text = IntSetDate("31/12/2099")
                edScadprom.Enabled = False
            Else
                GctlSetVisEnab(edScadprom, False)
            End If
        Catch exc As Exception
            Dim strMsg1 As String = GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ' CONTO DI ACCREDITO
    Overridable Sub edConto_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edConto.Validated
        ' Only types 2 and 3 pass a customer or supplier flag to oCleElar.edConto_Validated. Types
        ' 4 and 5 are checked with both flags False, even though the zoom filters them. A rejected
        ' account is reset to "0" and its description is cleared.
        Dim bCli As Boolean
        Dim bForn As Boolean
        Dim strMsg As String
        Dim strDescConto As String = ""
        strMsg = ""
        bCli = False
        bForn = False
        Try
            Select Case NTSCInt(cbTipoElaborazione.SelectedValue)
                Case 2
                    bCli = True
                Case 3
                    bForn = True
            End Select
            If Not oCleElar.edConto_Validated(NTSCInt(edConto.Text), strDescConto, strMsg, bForn, bCli) Then
                oApp.MsgBoxErr(strMsg)
                edConto.Text = "0"
                lbXx_Conto.Text = ""
                Exit Sub
            End If
            lbXx_Conto.Text = strDescConto
        Catch exc As Exception
            Dim strMsg1 As String = GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


#End Region
End Class
