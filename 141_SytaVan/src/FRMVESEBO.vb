' Dialog that collects the year, series, document type, number and, when models are enabled, the
' model for a new or duplicated document. In duplicate mode it also collects the customer/supplier
' account and the bolla/fattura type. Load prepares the controls, reads the duplicate setting, and
' then calls the type handler once. That call locks the series when required and proposes the next
' number through ProponiNumdoc, which reads oCleBoll's numbering. Changes to year, series, type,
' account and model keep the series, number and tipo bf consistent. cmdOk runs its checks in a
' fixed order and sets bOk to True only when every check passes. oCleBoll must be assigned before
' the form loads, because the number proposal and every check read it.
Imports SytaVan.CLN__STD
Imports SytaVan.CLEVEBOLL
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors

Partial Public Class FRMVESEBO : Inherits FRM__CHIL

    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Set to True only on the last step of cmdOk_Click, after every check has passed. Cancel sets
    ''' it to False, and any early exit leaves it at its default of False.
    ''' </summary>
    Public bOk As Boolean
    Public oCleBoll As CLEVEBOLL
    ''' <summary>
    ''' Document type of the source document in a duplicate. When it is empty, the emitted/received
    ''' comparison in the type and model handlers is skipped.
    ''' </summary>
    Public strTiporkOrig As String = ""
    ''' <summary>
    ''' Loaded into the model editor at Load when models are enabled. On a successful OK it is
    ''' overwritten with the chosen model code.
    ''' </summary>
    Public strModelloCodice As String = ""
    Public bInDuplica As Boolean = False
    ''' <summary>
    ''' Read from the BSVEBOLL company setting at Load, and only in duplicate mode. When True, the
    ''' source account and tipo bf are copied in and stay editable.
    ''' </summary>
    Public bEreditaConto_TipoBF_InDuplica As Boolean = False
    ''' <summary>
    ''' Works together with oCleBoll.bCambioSerieMantieniNumero. When both are True, ProponiNumdoc
    ''' keeps the number already proposed. Type and year changes reset this flag; series changes do
    ''' not.
    ''' </summary>
    Public bProgCambiato As Boolean = False

    ''' <summary>
    ''' Stores the menu, application and call parameters, then resolves the working company before
    ''' the designer builds the controls. The function returns True unless an exception escapes.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        'OPERAZIONI COL MENU : AD ESEMPIO SETTARE LA DITTA DI DEFAUL A QUELLA CHE MI SERVE
        'init generale : applica ai control le caratteristiche base del server in uso 
        'impostazioni generali : caption form , larghezze proporzionali ecc ecc....
        oApp = oMenu.App
        oCallParams = Param

        ' An empty Ditta falls back to the application's current company.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = "" 'rifissaggio tipo documento

        InitializeComponent()


        ' Runs after InitializeComponent, so the designed size becomes the smallest size the user
        ' can shrink the form to.
        MinimumSize = Size

        Init = True

    End Function

    ''' <summary>
    ''' Sets captions, ranges and lookups on the editors between the two InitControlsBeginEndInit
    ''' calls. Any exception is reported, and the closing call still runs.
    ''' </summary>
    Public Overridable Sub InitControls()
        InitControlsBeginEndInit(Me, False)

        Try

            ' The year accepts up to 4 digits and must lie between 1900 and 2099.
            edAnno.NTSSetParam(oMenu, oApp.Tr(Me, 128230023057311727, "Anno"), "0", 4, 1900, 2099)
            edSerie.NTSSetParam(oMenu, oApp.Tr(Me, 128230023057467900, "Serie"), SerieMaxLen, True)
            edSerie.NTSForzaVisZoom = True
            cbTipo.NTSSetParam(oApp.Tr(Me, 128230023057624073, "Tipo documento"))
            ' The number accepts up to 9 digits and must lie between 0 and 999999999.
            edNumero.NTSSetParam(oMenu, oApp.Tr(Me, 128230023057780246, "Numero"), "0", 9, 0, 999999999)
            ceModd.NTSSetParam(oMenu, oApp.Tr(Me, 131974666433729423, "Modello"), "", Nothing)
            ' The model editor receives cbTipo's data source, so the model editor depends on
            ' cbTipo's list.
            ceModd.LimitaModelliDaComboTipiRk(cbTipo.DataSource)

            edConto.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128602577224531250, "Conto cliente/fornitore"), 4)
            edTipoBf.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128602577538750000, "Tipo bolla/fattura"), 283)
            ' The check box stores "S" when checked and "N" when unchecked.
            ckEreditaCIG.NTSSetParam(oMenu, oApp.Tr(Me, 128602577538750001, "Eredita CIG, CUP, Numero Ordine PA"), "S", "N")
            ' The script hook runs after the standard parameters, so a script can override them.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

        InitControlsBeginEndInit(Me, True)
    End Sub

    ''' <summary>
    ''' The order matters here. Controls are set up first, then the duplicate setting is read, then
    ''' rules and defaults are applied. Only after that do the type-driven series, number and
    ''' visibility logic run.
    ''' </summary>
    Public Overridable Sub FRMVESEBO_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try

            InitControls()

            If bInDuplica Then
                ' The stored text goes through Val, so any non-zero value enables inheritance.
                ' Outside duplicate mode the flag stays False.
                bEreditaConto_TipoBF_InDuplica = (Val(oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", "OPZIONI", ".", "EreditaConto_TipoBF_InDuplica", "0", "".PadLeft(1), "0")) <> 0)
            End If

            GctlSetRoules()
            GctlApplicaDefaultValue(False)

            If oApp.oGvar.bModelliDoc Then
                If strModelloCodice <> "" Then ceModd.strModelloCodice = strModelloCodice
                ' The model field is editable only when the type combo is editable.
                ceModd.edModello.Enabled = cbTipo.Enabled
                lbTipo.Text = oApp.Tr(Me, 131974667324278798, "Modello")
            End If

            ' Called by hand so the series lock and number proposal also apply to the initial
            ' type, which raises no change event.
            cbTipo_SelectedValueChanged(cbTipo, Nothing)

            If bInDuplica Then
                ' The CIG/CUP check box starts from the value held by oCleBoll and is shown only
                ' in duplicate mode.
                ckEreditaCIG.Checked = oCleBoll.bMantieniRiferimentiCigCup
            Else
                ckEreditaCIG.Visible = False
            End If

            If bInDuplica Then
                GctlSetVisible(lbConto)
                GctlSetVisible(edConto)
                GctlSetVisible(lbContoLabel)
                GctlSetVisible(lbTipoBf)
                GctlSetVisible(edTipoBf)
                GctlSetVisible(lbTipoBfLabel)
            Else
                lbConto.Visible = False
                edConto.Visible = False
                lbContoLabel.Visible = False
                lbTipoBf.Visible = False
                edTipoBf.Visible = False
                lbTipoBfLabel.Visible = False
            End If

            ' The account and tipo bf are copied from the first row of dttET, which must already
            ' hold the source document header.
            If bInDuplica AndAlso bEreditaConto_TipoBF_InDuplica Then
                Dim oRig As DataRow
                oRig = oCleBoll.dttET.Rows(0)
                GctlSetEnable(edConto)
                GctlSetEnable(edTipoBf)
                GctlSetEnable(lbInfo)
                edConto.Text = NTSCStr(oRig("et_conto"))
                edTipoBf.Text = NTSCStr(oRig("et_tipobf"))
                oRig = Nothing
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub FRMVESEBO_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Dim oControl As Control = Nothing
        Try
            ' Only a plain F5 opens the zoom; Ctrl, Alt or Shift with F5 are left to other
            ' handlers.
            If e.KeyCode = Keys.F5 And Not e.Control And Not e.Alt And Not e.Shift Then
                Zoom()
                e.Handled = True
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the lookup that fits the focused control and then gives focus back to that control.
    ''' </summary>
    Public Overridable Sub Zoom()
        Dim ctlFocused As Control
        Dim oControl As Control = Nothing

        Dim x As New CLE__CLDP
        Try
            ctlFocused = NTSFindControlFocused(Me)
            If ctlFocused Is Nothing Then Exit Sub ' se come valore di ritorno ho Nothing esco dalla gestione dello zoom
            If edConto.Focused Then
                SetFastZoom(edConto.Text, x)
                NTSZOOM.strIn = edConto.Text
                x.bVisGriglia = True
                x.bTipoProposto = True
                x.nMastro = 0
                ' Emitted document types search customers ("C") and all other types search
                ' suppliers ("F"). The editor is written only when the returned code differs from
                ' the typed one.
                If oCleBoll.IsDocumentoEmesso(cbTipo.SelectedValue, False) Then
                    x.strTipo = "C"
                Else
                    x.strTipo = "F"
                End If
                NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, x)
                If NTSZOOM.strIn <> edConto.Text Then
                    edConto.NTSTextDB = NTSZOOM.strIn
                End If

            ElseIf edSerie.Focused Then
                ' The series lookup needs the year first. The type is passed in strDescr and the
                ' year in lContoCF, and an empty result leaves the series unchanged.
                If NTSCInt(edAnno.Text) = 0 Then oApp.MsgBoxInfo(oApp.Tr(Me, 130512728416683717, "Indicare prima l'anno")) : Exit Sub
                SetFastZoom(edSerie.Text, x)
                x.strDescr = NTSCStr(cbTipo.SelectedValue)
                x.lContoCF = NTSCInt(edAnno.Text)
                NTSZOOM.strIn = ""
                NTSZOOM.ZoomStrIn("ZOOMSERIE", DittaCorrente, x)
                If x.strOut <> "" Then edSerie.NTSTextDB = x.strOut
            Else
                NTSCallStandardZoom()
            End If
            ctlFocused.Focus()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in this order: model, series on a disconnected shop, account, tipo bf, forced
    ''' series, plant enablement, account coherence, OSS rules and active numbering. Each failing
    ''' check returns with bOk still False and the form still open.
    ''' </summary>
    Public Overridable Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        Dim strNumtprk As String
        Dim dtAnnoSerieSerieOSS As New DataTable

        Try
            If oApp.oGvar.bModelliDoc Then
                If ceModd.strModelloCodice = "" Then oApp.MsgBoxErr(oApp.Tr(Me, 131974681626385765, "Selezionare un modello.")) : Exit Sub
            End If

            If oCleBoll.VerificaSerieSuNegDisc(edSerie.Text) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 132605613490994567, "La serie selezionata è in uso su un negozio disconnesso"))
                Exit Sub
            End If


            ' The account is required only when its editor is both visible and enabled. A value
            ' that converts to 0 is rejected.
            If edConto.Visible AndAlso edConto.Enabled AndAlso NTSCInt(edConto.Text) = 0 Then _
               oApp.MsgBoxErr(oApp.Tr(Me, 129676580977513233, "Attenzione!" & vbCrLf & "Indicare un conto Cliente/Fornitore valido.")) : Exit Sub

            If edTipoBf.Visible AndAlso edTipoBf.Enabled AndAlso NTSCInt(edTipoBf.Text) = 0 Then _
               oApp.MsgBoxErr(oApp.Tr(Me, 129676581849635148, "Attenzione!" & vbCrLf & "Indicare un tipo Bolla/Fattura valido.")) : Exit Sub

            ' This step exits without showing a message of its own.
            If Not oCleBoll.CheckSoloSerieInTRKTPBF(DittaCorrente, cbTipo.SelectedValue, edSerie.Text) Then Exit Sub

            If Not CType(oCleBoll.oCleComm, CLELBMENU).CheckSerieStabAbilitata(DittaCorrente, oCleBoll.dtoGestStab, cbTipo.SelectedValue, edAnno.TextInt, edSerie.Text) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 132605613542915139, "La serie '|" & edSerie.Text & "|' non è abilitata con lo stabilimento " & oCleBoll.dtoGestStab.nCodStab & " di lavoro."))
                Exit Sub
            End If

            If Not ControllaCoerenzaConto() Then Exit Sub

            If bInDuplica Then
                oCleBoll.bMantieniRiferimentiCigCup = ckEreditaCIG.Checked
                ' The choice is saved as -1 or 0. It is saved before the OSS and numbering checks,
                ' so it persists even if one of those checks then aborts.
                oMenu.SaveSettingBus("BSORGSOR", "OPZIONI", ".", "DuplicaMantieneCigCup", IIf(ckEreditaCIG.Checked, -1, 0).ToString, " ", True, True, False)
            End If

            'adeguamento mod. NTSFI-590
            If oCleBoll.SerieOSS_IOSS_Valida(NTSCInt(edAnno.Text), edSerie.Text, dtAnnoSerieSerieOSS) AndAlso dtAnnoSerieSerieOSS IsNot Nothing AndAlso dtAnnoSerieSerieOSS.Rows.Count > 0 Then
                ' Type "N" is matched as "A", so both types share the same series rows. For
                ' example, with type "N" the filter is tb_numtipo = 'A'. If no row matches, the
                ' year and series belong to other document types.
                If dtAnnoSerieSerieOSS.Select("tb_numtipo = " & CStrSQL(IIf(NTSCStr(cbTipo.SelectedValue) = "N", "A", NTSCStr(cbTipo.SelectedValue)).ToString)).Length = 0 Then
                    'serie trovata ma utilizzata per altro tipo documento
                    oApp.MsgBoxInfo(oApp.Tr(Me, 132690214819317946, "Attenzione!" & vbCrLf &
                                                                     "Anno ('|" & edAnno.Text & "|') e Serie ('|" & edSerie.Text.ToUpper & "|') indicati possono essere utilizzati solo per i seguenti documenti:" & vbCrLf &
                                                                     " . '" & oCleBoll.DecodificaTipoDocumento("A") & "'" & vbCrLf &
                                                                     " . '" & oCleBoll.DecodificaTipoDocumento("N") & "'"))
                    Exit Sub
                ElseIf (NTSCStr(cbTipo.SelectedValue) = "N" OrElse NTSCStr(cbTipo.SelectedValue) = "A") AndAlso (oCleBoll.dttPeve IsNot Nothing AndAlso oCleBoll.dttPeve.Rows.Count > 0) AndAlso NTSCInt(oCleBoll.dttPeve.Rows(0)("tb_ossn7")) = 0 Then
                    'in personalizzazione vendite campo "codice iva oss" vuoto
                    oApp.MsgBoxInfo(oApp.Tr(Me, 132694518146322478, "Attenzione!" & vbCrLf &
                                                                    "In 'Personalizzazione Vendite' non è stato indicato il:" & vbCrLf &
                                                                    " . Codice Iva OSS assolto in altro stato UE" & vbCrLf &
                                                                    "Non è possibile creare il documento con questi Anno/Serie."))
                    Exit Sub
                End If
            End If


            ' LegNuma returning 0 for the type's numbering class, series and year is taken to mean
            ' that numbering has not been activated yet.
            strNumtprk = oCleBoll.CalcolaTipoProgNuma(NTSCStr(cbTipo.SelectedValue))
            If oCleBoll.LegNuma(strNumtprk, edSerie.Text, NTSCInt(edAnno.Text)) = 0 Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 130967204974182666, "Attenzione!" & vbCrLf & "Prima di creare un nuovo documento è necessario attivare la numerazione del documento.")) : Exit Sub
            End If

            ' With models, only the chosen code is kept. Without models, a duplicate that does not
            ' inherit and has an empty tipo bf gets the source tipo bf back. This happens only
            ' when the last type stored by the type handler and the current type share a numbering
            ' class.
            If oApp.oGvar.bModelliDoc Then
                strModelloCodice = ceModd.strModelloCodice
            ElseIf bInDuplica AndAlso Not bEreditaConto_TipoBF_InDuplica AndAlso NTSCInt(edTipoBf.Text) = 0 Then
                'se modificato campo "tipork" sulla riga sorgente, si svuota il tipo bf (definito il 19dic14, salvato in doc dest non appena si indica il tipo documento,
                'ma non in grado di calcolarlo, senza conto indicato).
                'condizione modificata il 13apr17, in quanto in modello, oltre al cambio tipo rk, cambia anche il
                'conto clifor e di conseguenza il tp bf, che verrà già calcolato ed eventualmente aggiustato in documento senza ricalcolo tp bf
                If oCleBoll.CalcolaTipoProgNuma(NTSGetDataAutocompletamentoTipork) = oCleBoll.CalcolaTipoProgNuma(cbTipo.SelectedValue) Then
                    Dim rigS As DataRow = oCleBoll.dttET.Rows(0)
                    edTipoBf.TextInt = NTSCInt(rigS("et_tipobf")) 'va bene anche vuoto ovvio
                End If
            End If

            bOk = True
            Me.Close()

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            ' The OSS lookup table is released on every exit path, including early exits and
            ' errors.
            dtAnnoSerieSerieOSS.Clear()
            dtAnnoSerieSerieOSS.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Closes the form with bOk False, so no document is created.
    ''' </summary>
    Public Overridable Sub cmdAnnulla_Click(sender As Object, e As EventArgs) Handles cmdAnnulla.Click
        Try
            bOk = False
            Me.Close()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Applies the forced series for the new type and re-proposes the number. In duplicate mode it
    ''' also decides whether the account and tipo bf can be edited.
    ''' </summary>
    Public Overridable Sub cbTipo_SelectedValueChanged(sender As Object, e As EventArgs) Handles cbTipo.SelectedValueChanged
        Dim kval As String = ""
        Try
            If cbTipo.SelectedValue Is Nothing Then Exit Sub 'add controllo su valore nothing
            ' "?" means no forced series for this type. A stored empty value becomes a single
            ' space, the blank series. For example, SoloSerie "X" fills the series with X and
            ' locks it.
            kval = oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", "OPZIONI", ".", "SoloSerie", "?", cbTipo.SelectedValue.ToString(), "?")
            If kval = "" Then kval = " "

            If kval <> "?" Then
                edSerie.Text = kval
                edSerie.Enabled = False
            Else
                ' Without a forced series, the series editor's visibility and enablement are left
                ' to the form rules.
                GctlSetVisEnab(edSerie, False)
            End If

            ' The flag is reset so that a type change always re-proposes the number, even when the
            ' keep-number option is on.
            bProgCambiato = False
            ProponiNumdoc()

            'In duplica con controllo per escludere doc emessi.
            If Not bEreditaConto_TipoBF_InDuplica Then
                If strTiporkOrig <> "" Then 'Only se imposto il parametro
                    If (Me.oCleBoll.IsDocumentoEmesso(strTiporkOrig, False)) _
                      And (cbTipo.SelectedValue = "J" Or cbTipo.SelectedValue = "L" Or cbTipo.SelectedValue = "M" Or cbTipo.SelectedValue = "T") _
                      Or (Me.oCleBoll.IsDocumentoEmesso(cbTipo.SelectedValue, False) And (strTiporkOrig = "J" Or strTiporkOrig = "L" Or strTiporkOrig = "M" Or strTiporkOrig = "T")) Then
                        GctlSetVisEnab(edTipoBf, False)
                        GctlSetVisEnab(edConto, False)
                        GctlSetVisible(lbInfo)
                    Else
                        edConto.Enabled = False
                        edConto.Text = "0"
                        lbConto.Text = ""
                        edTipoBf.Enabled = False
                        edTipoBf.Text = "0"
                        lbTipoBf.Text = ""
                        lbInfo.Visible = False
                    End If
                End If
            Else
                ' With inheritance on, a duplicate always keeps the account and tipo bf editable.
                If bInDuplica Then
                    GctlSetVisEnab(edTipoBf, False)
                    GctlSetVisEnab(edConto, False)
                    GctlSetVisible(lbInfo)
                End If
            End If


            ' Stores the type for autocompletion and for the numbering-class comparison in
            ' cmdOk_Click.
            NTSGetDataAutocompletamentoTipork = cbTipo.SelectedValue

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' A year change always re-proposes the number, because the flag is reset first.
    ''' </summary>
    Public Overridable Sub edAnno_ValidatedAndChanged(sender As Object, e As EventArgs) Handles edAnno.ValidatedAndChanged
        Try
            bProgCambiato = False
            ProponiNumdoc()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub edSerie_ValidatedAndChanged(sender As Object, e As EventArgs) Handles edSerie.ValidatedAndChanged
        Dim strSerie As String = ""
        Try

            ' An empty series becomes a single space and is then normalised to the allowed length.
            ' The flag is not reset here, so with the keep-number option the existing number
            ' stays.
            If edSerie.Text = "" Then edSerie.Text = "".PadLeft(1)
            strSerie = TestSerieMaxLen(edSerie.Text, False)
            If strSerie <> edSerie.Text Then edSerie.Text = strSerie

            ProponiNumdoc()

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Validates the account and shows its name, or restores the previous value when the account is
    ''' invalid. It then derives the tipo bf, either from the model or through
    ''' Duplica_CalcolaTipoBF.
    ''' </summary>
    Public Overridable Sub edConto_ValidatedAndChanged(sender As Object, e As EventArgs) Handles edConto.ValidatedAndChanged
        Dim strRag As String = ""
        Dim tmpDataTable As New DataTable
        Dim tmpTrk As New DataTable
        Dim strTempTpBf As String = ""
        Try

            If oCleBoll Is Nothing Then Exit Sub
            If Not oCleBoll.Bnvesebo_edConto_Validated(NTSCInt(edConto.Text), strRag) Then
                edConto.Text = NTSCStr(edConto.OldEditValue)
            Else
                lbConto.Text = strRag
            End If

            'REVISIONE ZOOM TIPORK/CONTO/TIPO BF CON MODELLI
            'Se modello con tiporek/conto/tipobf/sosttipobf se sosttipobf=S cerca tipobf di sosttipo, altrimenti prende quello definito nel modello...
            If edTipoBf.Enabled AndAlso oApp.oGvar.bModelliDoc AndAlso NTSCInt(edConto.Text) > 0 AndAlso ceModd.edModello.Text.Trim <> "" AndAlso
            oMenu.ValCodiceDb(ceModd.edModello.Text, DittaCorrente, "MODELLIDOC", "S", "", tmpDataTable, "", "", "") AndAlso tmpDataTable.Rows.Count > 0 Then
                If NTSCInt(tmpDataTable.Rows(0)("md_codtpbf")) > 0 Then
                    edTipoBf.Text = NTSCStr(tmpDataTable.Rows(0)("md_codtpbf"))
                End If
                ' With md_sosttpbf "S", the first tkt_tipobf returned for the model type, account
                ' and series wins. When there is none, the account's an_codtpbf is used if it is
                ' above 0. Otherwise the model's own code stays.
                If NTSCStr(tmpDataTable.Rows(0)("md_sosttpbf")) = "S" Then
                    If oCleBoll.GetTrkTpbf(DittaCorrente, NTSCStr(tmpDataTable.Rows(0)("md_tipork")), NTSCInt(edConto.Text), tmpTrk, edSerie.Text) AndAlso tmpTrk IsNot Nothing AndAlso tmpTrk.Rows.Count > 0 Then
                        strTempTpBf = NTSCStr(tmpTrk.Rows(0)("tkt_tipobf"))
                    End If
                    tmpDataTable.Clear()
                    tmpDataTable.Dispose()
                    If strTempTpBf = "" AndAlso oMenu.ValCodiceDb(edConto.Text, DittaCorrente, "ANAGRA", "N", "", tmpDataTable, "", "", "") AndAlso tmpDataTable.Rows.Count > 0 AndAlso NTSCInt(tmpDataTable.Rows(0)("an_codtpbf")) > 0 Then
                        strTempTpBf = NTSCStr(tmpDataTable.Rows(0)("an_codtpbf"))
                    End If
                    If strTempTpBf <> "" Then edTipoBf.Text = strTempTpBf
                End If
            Else 'se non modello 
                oCleBoll.Duplica_CalcolaTipoBF(NTSCInt(edConto.Text), DittaCorrente, cbTipo.SelectedValue, edTipoBf.Text, edSerie.Text)
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            ' The lookup table is released whether or not the tipo bf was derived.
            tmpDataTable.Clear()
            tmpDataTable.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Validates the tipo bf code and shows its description, or restores the previous value when
    ''' the code is rejected.
    ''' </summary>
    Public Overridable Sub edTipoBf_ValidatedAndChanged(sender As Object, e As EventArgs) Handles edTipoBf.ValidatedAndChanged
        Dim strDescr As String = ""
        Try
            If oCleBoll Is Nothing Then Exit Sub
            If Not oCleBoll.Bnvesebo_edTipoBf_Validated(NTSCInt(edTipoBf.Text), strDescr) Then
                edTipoBf.Text = NTSCStr(edTipoBf.OldEditValue)
            Else
                lbTipoBf.Text = strDescr
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' The model's series is copied into the series editor.
    ''' </summary>
    Public Overridable Sub ceModd_NTSModelloSerieChanged(sender As Object, strValore As String) Handles ceModd.NTSModelloSerieChanged
        Try
            edSerie.Text = strValore

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Setting the type can raise cbTipo_SelectedValueChanged, which may lock the series and
    ''' re-propose the number.
    ''' </summary>
    Public Overridable Sub ceModd_NTSModelloTipoDocChanged(sender As Object, strValore As String) Handles ceModd.NTSModelloTipoDocChanged
        Try
            cbTipo.SelectedValue = strValore

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' The local strTiprkOrig holds the model's type and is not the same as the field
    ''' strTiporkOrig, which holds the source type. The handler re-applies the editability rule for
    ''' the account and tipo bf, then derives the tipo bf from the model.
    ''' </summary>
    Public Overridable Sub ceModd_NTSModelloChanged(sender As Object, strDato As String) Handles ceModd.NTSModelloChanged
        Dim strTiprkOrig As String = ""
        Dim tmpDataTable As New DataTable
        Dim strTempTpBf As String = ""
        Dim tmpTrk As New DataTable

        Try
            'Se modificato il modello si recupera il tipork del modello.
            'REVISIONE ZOOM TIPORK/CONTO/TIPO BF CON MODELLI
            If bInDuplica AndAlso ceModd.edModello.Text.Trim <> "" Then
                If oMenu.ValCodiceDb(ceModd.edModello.Text, DittaCorrente, "MODELLIDOC", "S", "", tmpDataTable, "", "", "") AndAlso tmpDataTable.Rows.Count > 0 Then
                    strTiprkOrig = NTSCStr(tmpDataTable.Rows(0)("md_tipork"))
                End If
            End If
            tmpDataTable.Clear()
            tmpDataTable.Dispose()
            ' Without a model type the new document keeps the type chosen in cbTipo.
            If strTiprkOrig = "" Then strTiprkOrig = NTSCStr(cbTipo.SelectedValue)

            If bInDuplica AndAlso Not bEreditaConto_TipoBF_InDuplica AndAlso strTiporkOrig <> "" Then
                ' The guard against an empty value matters because "JLMT".Contains("") is True. In
                ' this handler the rule enables the controls with GctlSetEnable rather than
                ' GctlSetVisEnab.
                If (Me.oCleBoll.IsDocumentoEmesso(strTiporkOrig, False) AndAlso strTiprkOrig <> "" AndAlso "JLMT".Contains(strTiprkOrig)) _
                  OrElse (Me.oCleBoll.IsDocumentoEmesso(cbTipo.SelectedValue, False) AndAlso "JLMT".Contains(strTiporkOrig)) Then
                    GctlSetEnable(edTipoBf)
                    GctlSetEnable(edConto)
                    GctlSetVisible(lbInfo)
                Else
                    edConto.Enabled = False
                    edConto.Text = "0"
                    lbConto.Text = ""
                    edTipoBf.Enabled = False
                    edTipoBf.Text = "0"
                    lbTipoBf.Text = ""
                    lbInfo.Visible = False
                End If
            End If

            'Se il conto inserito è maggiore di 0 e il tipo bf del modello è "S" allora facciamo la valutazione del tipo bf da anagrafico, tikettato o modello
            'REVISIONE ZOOM TIPORK/CONTO/TIPO BF CON MODELLI
            If bInDuplica AndAlso edTipoBf.Enabled AndAlso oApp.oGvar.bModelliDoc AndAlso ceModd.edModello.Text.Trim <> "" AndAlso
            oMenu.ValCodiceDb(ceModd.edModello.Text, DittaCorrente, "MODELLIDOC", "S", "", tmpDataTable, "", "", "") AndAlso tmpDataTable.Rows.Count > 0 AndAlso
            NTSCInt(tmpDataTable.Rows(0)("md_codtpbf")) > 0 Then

                edTipoBf.Text = NTSCStr(tmpDataTable.Rows(0)("md_codtpbf"))
                If NTSCInt(edConto.Text) > 0 AndAlso NTSCStr(tmpDataTable.Rows(0)("md_sosttpbf")) = "S" Then
                    If oCleBoll.GetTrkTpbf(DittaCorrente, NTSCStr(tmpDataTable.Rows(0)("md_tipork")), NTSCInt(edConto.Text), tmpTrk, edSerie.Text) AndAlso tmpTrk IsNot Nothing AndAlso tmpTrk.Rows.Count > 0 Then
                        strTempTpBf = NTSCStr(tmpTrk.Rows(0)("tkt_tipobf"))
                    End If
                    tmpDataTable.Clear()
                    tmpDataTable.Dispose()
                    If oMenu.ValCodiceDb(edConto.Text, DittaCorrente, "ANAGRA", "N", "", tmpDataTable, "", "", "") AndAlso tmpDataTable.Rows.Count > 0 AndAlso NTSCInt(tmpDataTable.Rows(0)("an_codtpbf")) > 0 Then
                        edTipoBf.Text = NTSCStr(tmpDataTable.Rows(0)("an_codtpbf"))
                    End If
                    If edTipoBf.Text <> "0" AndAlso strTempTpBf <> "" Then edTipoBf.Text = strTempTpBf
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            ' The model table is released on every path.
            tmpDataTable.Clear()
            tmpDataTable.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Proposes the next number for the current type, series and year. With the keep-number option
    ''' on and a number already proposed, the current number is kept. An empty type gives 0. An
    ''' exception is reported and the function returns False.
    ''' </summary>
    Public Overridable Function ProponiNumdoc() As Boolean
        Dim intProgr As Integer = 0
        Dim strTipoProgr As String = ""

        Try
            If oCleBoll.bCambioSerieMantieniNumero AndAlso bProgCambiato Then Return True
            If cbTipo.SelectedValue <> "" Then
                strTipoProgr = oCleBoll.CalcolaTipoProgNuma(cbTipo.SelectedValue)
                intProgr = oCleBoll.LegNuma(strTipoProgr, edSerie.Text, NTSCInt(edAnno.Text))
            End If
            edNumero.Text = intProgr.ToString
            ' Setting the flag marks that a number has been proposed, so later series changes can
            ' keep it.
            bProgCambiato = True

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Runs only for duplicates that inherit the account. An emitted type with a supplier account,
    ''' or a received type with a customer account, asks for confirmation with No as the default. No
    ''' returns False, and an account that is not found passes.
    ''' </summary>
    Public Overridable Function ControllaCoerenzaConto() As Boolean
        Dim dttAnagra As New DataTable()
        Dim strMessaggio As String = ""

        Try

            If Not bInDuplica OrElse Not bEreditaConto_TipoBF_InDuplica Then
                Return True
            End If

            'Controllo del conto nuovo in merito al tipork
            If oMenu.ValCodiceDb(edConto.Text, DittaCorrente, "ANAGRA", "N", "", dttAnagra, "", "", "") AndAlso (dttAnagra.Rows.Count > 0) Then
                If Me.oCleBoll.IsDocumentoEmesso(NTSCStr(cbTipo.SelectedValue), False) AndAlso NTSCStr(dttAnagra.Rows(0)("an_tipo")) = "F" Then
                    If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 133964306191788810, "Si sta emettendo un documento a fornitore." & vbCrLf & "Confermare?")) = Windows.Forms.DialogResult.Yes Then
                        'continua
                    Else
                        'esco
                        Return False
                    End If
                ElseIf Not Me.oCleBoll.IsDocumentoEmesso(NTSCStr(cbTipo.SelectedValue), False) AndAlso NTSCStr(dttAnagra.Rows(0)("an_tipo")) = "C" Then
                    If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 133964307054067714, "Si sta ricevendo un documento da cliente." & vbCrLf & "Confermare?")) = Windows.Forms.DialogResult.Yes Then
                        'continua
                    Else
                        'esco
                        Return False
                    End If
                End If
            End If
            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
            ' Any error counts as a failed check, so cmdOk_Click stops.
            Return False
        Finally
            dttAnagra.Clear()
            dttAnagra.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' When the account editor has focus, the lookup is narrowed to customers for emitted types and
    ''' to suppliers for other types. The global bAutoCompleteIgnoraCF setting searches both. Other
    ''' editors pass through unchanged, and an exception returns False.
    ''' </summary>
    Public Overrides Function NTSGetDataAutocompletamento(strTabName As String, strDescr As String, IsCrmUser As Boolean, ByRef dsOut As DataSet) As Boolean
        Try
            If edConto.ContainsFocus Then
                'Aggiunta miglioria per azzeccare di più il conto da autocompletare.
                If oCleBoll.IsDocumentoEmesso(NTSCStr(cbTipo.SelectedValue), False) Then
                    strTabName = "ANAGRA_CLI"
                Else
                    strTabName = "ANAGRA_FOR"
                End If
                If oApp.oGvar.bAutoCompleteIgnoraCF Then strTabName = "ANAGRACF"
            End If

            Return MyBase.NTSGetDataAutocompletamento(strTabName, strDescr, IsCrmUser, dsOut)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function

End Class
