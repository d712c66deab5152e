' Collects the header data for a new supplier order or transfer commitment (year, series, number,
' date, bolla/fattura type and, when bModTco is set, TCO year and season) and hands it to the
' CLEREGNOR entity. Init stores the menu, application and company, and InitEntity binds the
' entity; both must run before the form loads, because every handler uses oCleGnor. On load the
' entity is marked as cancelled, and ActivatedFirst fills the fields from the last saved settings
' and proposes a number. cmdOk validates the fields, copies them to the entity, saves them as the
' new defaults, clears the cancelled flag and closes, while FormClosing asks for confirmation
' whenever that flag is still set.
Imports SytaVan.CLN__STD
Imports DevExpress.XtraGrid
Imports DevExpress.Utils

Partial Public Class FRMREDATI
    Inherits FRM__CHIL

    'form
    '***********************************************
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Entity that receives the entered data and supplies numbering, existence checks and the
    ''' document kind in strDatiTipo ("O" or "X").
    ''' </summary>
    Public oCleGnor As CLEREGNOR
    ''' <summary>
    ''' True only while ActivatedFirst fills the fields, so the ValidatedAndChanged handlers do not
    ''' validate or re-propose numbers during that step.
    ''' </summary>
    Public bOnLoading As Boolean = False
    ''' <summary>
    ''' Chooses the rows of cbTipoOrd in CaricaCombo: "S" gives one row, "F" gives two, and any
    ''' other value leaves the combo empty; it must be set before the form loads.
    ''' </summary>
    Public strRiordina As String = ""
    ''' <summary>
    ''' Last number returned by LegNuma, where 0 means numbering is not active; cmdOk compares it
    ''' with the entered number.
    ''' </summary>
    Public lNumProposto As Integer = 0
    ''' <summary>
    ''' When non-zero, ActivatedFirst looks this code up in TABSTAB and locks the series to the
    ''' row's tb_seriedef; if the lookup fails, the form closes.
    ''' </summary>
    Public lNegozio As Integer = 0

    ''' <summary>
    ''' An explicit Ditta takes priority over the application's company. The function always returns
    ''' True.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""

        Me.InitializeComponent()
        ' The designer size becomes the minimum, and ActivatedFirst lowers it again when it hides
        ' the TCO frame.
        Me.MinimumSize = Me.Size

        Return True
    End Function

    Public Overridable Sub InitControls()
        Me.InitControlsBeginEndInit(Me, False)
        Try
            ' Years are limited to 1900–2099, and the order number is limited to nine digits
            ' (0–999999999).
            edAnnoOrd.NTSSetParam(oMenu, oApp.Tr(Me, 128230023057311727, "Anno Ordine/Impegno"), "0", 4, 1900, 2099)
            edSerieOrd.NTSSetParam(oMenu, oApp.Tr(Me, 128230023057467900, "Serie Ordine/Impegno"), SerieMaxLen, True)
            edNumordOrd.NTSSetParam(oMenu, oApp.Tr(Me, 129732727382057967, "Numero Ordine/Impegno"), "0", 9, 0, 999999999)
            edDatordOrd.NTSSetParam(oMenu, oApp.Tr(Me, 129732728153200859, "Data Ordine/Impegno"), False)
            edTipoBf.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129701507851884271, "Tipo Bolla\Fattura"), 283)
            edStagione.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129701507851103291, "Stagione"), 263)
            edAnno.NTSSetParam(oMenu, oApp.Tr(Me, 129701507851415683, "Anno"), "0", 4, 1900, 2099)
            Me.NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Me.InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overridable Sub InitEntity(ByRef cleGnor As CLEREGNOR)
        oCleGnor = cleGnor

        ' Casting to CLE__BASN exposes RemoteEvent, so events raised by the entity reach
        ' GestisciEventiEntity.
        AddHandler CType(oCleGnor, CLE__BASN).RemoteEvent, AddressOf Me.GestisciEventiEntity
    End Sub

    Public Overridable Sub FRMREDATI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            CaricaCombo()
            InitControls()
            ' Starting as cancelled means every way of closing except a successful cmdOk leaves
            ' the entity flagged and triggers the prompt in FormClosing.
            oCleGnor.bDatiAnnullato = True
            Me.GctlSetRoules()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRMREDATI_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ActivatedFirst
        Dim strDesTipoBF As String = ""
        Dim TBSTAB As New DataTable
        Try
            bOnLoading = True
            ' The defaults are the current year and a single-space series. PadLeft(1) turns an
            ' empty stored series into " ", the form used for a blank series throughout.
            edAnnoOrd.Text = oMenu.GetSettingBus("BSREGNOR", "RECENT", ".", "AnnoOrd", Now.Year.ToString, ".", Now.Year.ToString)
            edSerieOrd.Text = oMenu.GetSettingBus("BSREGNOR", "RECENT", ".", "SerieOrd", " ", ".", " ").PadLeft(1)
            edDatordOrd.Text = Now.ToShortDateString
            ' The series, the year, the type and the TCO values are all read and saved without
            ' the company.
            edTipoBf.Text = oMenu.GetSettingBus("BSREGNOR", "RECENT", ".", "TipoBf", "0", ".", "0")
            ' A stored type code that no longer exists in TABTPBF is reset to 0, which cmdOk then
            ' rejects, so the user must choose a valid type.
            If NTSCInt(edTipoBf.Text) <> 0 Then
                If oMenu.ValCodiceDb(edTipoBf.Text, DittaCorrente, "TABTPBF", "N", strDesTipoBF, Nothing, "", "", "") Then
                    lbDesTipoBF.Text = strDesTipoBF
                Else
                    edTipoBf.Text = "0"
                End If
            End If
            ' Without TCO the frame is hidden, and both the height and the minimum height shrink
            ' by the frame's height; for example, a height of 300 with an 80-pixel frame becomes
            ' 220.
            If oCleGnor.bModTco Then
                edAnno.Text = oMenu.GetSettingBus("BSREGNOR", "RECENT", ".", "AnnoTCO", "1900", ".", "1900")
                edStagione.Text = oMenu.GetSettingBus("BSREGNOR", "RECENT", ".", "Stagione", "0", ".", "0")
            Else
                Me.fmTCO.Visible = False
                Me.MinimumSize = New System.Drawing.Size(Me.MinimumSize.Width, Me.Height - Me.fmTCO.Height)
                Me.Height = Me.Height - Me.fmTCO.Height

            End If
            ' Any other value of strDatiTipo keeps the designer's title.
            Select Case oCleGnor.strDatiTipo
                Case "O" : Me.Text = oApp.Tr(Me, 129732764364628302, "IMPOSTAZIONE DATI NUOVO ORDINE FORNITORE")
                Case "X" : Me.Text = oApp.Tr(Me, 129732764795372217, "IMPOSTAZIONE DATI NUOVO IMPEGNO DI TRASFERIMENTO")
            End Select
            edNumordOrd.Focus()

            If lNegozio <> 0 Then
                ' The shop code is checked against TABSTAB, and the first returned row supplies
                ' the default series, which the user can no longer edit.
                If oMenu.ValCodiceDb(NTSCStr(lNegozio), DittaCorrente, "TABSTAB", "N", "", TBSTAB, "", "", "") = False Then
                    Me.Close()
                    Exit Sub
                Else
                    edSerieOrd.Text = NTSCStr(TBSTAB.Rows(0)("tb_seriedef"))
                    edSerieOrd.Enabled = False
                End If
            End If

            ' This runs while bOnLoading is still True, which ProponiNumerazione does not check,
            ' so the proposed number always overwrites edNumordOrd here.
            ProponiNumerazione()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' The Finally block resets the flag even after an exception or the Exit Sub that
            ' follows Me.Close.
            bOnLoading = False
        End Try

    End Sub

    Public Overridable Sub FRMREDATI_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Ris As System.Windows.Forms.DialogResult
        Try
            ' If strDatiTipo is neither "O" nor "X", Ris keeps its default value, which is not No,
            ' so the form closes without asking.
            If oCleGnor.bDatiAnnullato Then
                Select Case oCleGnor.strDatiTipo
                    Case "O" : Ris = oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 127791958837031250, "Attenzione!" & vbCrLf & "Annullare la creazione dell'Ordine Fornitore?"))
                    Case "X" : Ris = oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 129732766088580462, "Attenzione!" & vbCrLf & "Annullare la creazione dell'Impegno di Traferimento?"))
                End Select
                If Ris = DialogResult.No Then e.Cancel = True
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Builds an in-memory cod/val table as the combo source; the row texts are fixed and are not
    ''' passed through Tr.
    ''' </summary>
    Public Overridable Sub CaricaCombo()
        Dim dt As New DataTable
        Try
            dt.Columns.Add("cod", GetType(System.String))
            dt.Columns.Add("val", GetType(System.String))
            Select Case strRiordina
                Case "S" : dt.Rows.Add("X", "Impegno di Trasferimento")
                Case "F" : dt.Rows.Add("O", "Ordine a Fornitore") : dt.Rows.Add("1", "Proposta d'Ordine a Fornitore")
            End Select
            dt.AcceptChanges()
            cbTipoOrd.DataSource = dt
            cbTipoOrd.ValueMember = "cod"
            cbTipoOrd.DisplayMember = "val"
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edSerieOrd_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edSerieOrd.ValidatedAndChanged
        Dim strSerie As String = ""
        Try
            If bOnLoading = True Then
                Exit Sub
            End If
            ' TestSerieMaxLen normalizes the typed series, and the text is written back only when
            ' the normalized value differs.
            strSerie = TestSerieMaxLen(edSerieOrd.Text, False)
            If strSerie <> edSerieOrd.Text Then edSerieOrd.Text = strSerie
            ' An emptied series becomes a single space, matching the blank-series convention used
            ' by LegNuma and the existence check.
            If edSerieOrd.Text = "" Then
                edSerieOrd.Text = " "
            End If
            ' Numbering depends on both series and year, so changing either one proposes a new
            ' number.
            ProponiNumerazione()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edAnnoOrd_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAnnoOrd.ValidatedAndChanged
        Try
            If bOnLoading Then Exit Sub
            ProponiNumerazione()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edDatordOrd_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDatordOrd.ValidatedAndChanged
        Dim DataOrd As Date
        Try
            If bOnLoading Then Exit Sub
            DataOrd = NTSCDate(edDatordOrd.Text)
            ' This check only warns: a date in 2025 with year 2024 shows the message but both
            ' values are kept.
            If DataOrd.Year <> NTSCInt(edAnnoOrd.Text) Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129733343602238978, "Attenzione!" & vbCrLf & "La data del documento non è inclusa nell'anno indicato."))
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edTipoBf_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edTipoBf.ValidatedAndChanged
        Dim strDesTipoBF As String = ""
        Try
            If bOnLoading Then Exit Sub
            ' A type of 0 clears the description without a message, because cmdOk rejects 0 later.
            If NTSCInt(edTipoBf.Text) = 0 Then
                lbDesTipoBF.Text = ""
            Else
                ' An unknown code is reset to 0 and the field regains focus, so the user must
                ' enter a valid type.
                If Not oMenu.ValCodiceDb(edTipoBf.Text, DittaCorrente, "TABTPBF", "N", strDesTipoBF, Nothing, "", "", "") Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 129733343623284708, "Attenzione!" & vbCrLf & "Tipo Bolla/Fattura inesistente."))
                    edTipoBf.Text = "0"
                    lbDesTipoBF.Text = ""
                    edTipoBf.Focus()
                Else
                    lbDesTipoBF.Text = strDesTipoBF
                End If
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edStagione_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edStagione.ValidatedAndChanged
        Dim strDes As String = ""
        Try
            ' The season is validated only when TCO is active, since otherwise its frame is
            ' hidden.
            If Not oCleGnor.bModTco Then Exit Sub
            If bOnLoading Then Exit Sub
            If NTSCInt(edStagione.Text) = 0 Then
                lbDesStag.Text = ""
            Else
                If Not oMenu.ValCodiceDb(edStagione.Text, DittaCorrente, "TABSTAG", "N", strDes, Nothing, "", "", "") Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 129701499225660027, "Attenzione!" & vbCrLf & "Stagione inesistente."))
                    edStagione.Text = "0"
                    lbDesStag.Text = ""
                Else
                    lbDesStag.Text = strDes
                End If
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Dim sTipo As String = ""
        Try
            ValidaLastControl()

            'gestione messaggio
            If NTSCInt(edAnnoOrd.Text) <= 1900 Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129732793488714063, "Attenzione!" & vbCrLf & "Indicare un anno Ordine/Impegno valido."))
                edAnnoOrd.Focus()
                Exit Sub
            End If

            ' The series is normalized to a single uppercase character string or space before the
            ' existence check, the entity and the saved settings use it.
            If edSerieOrd.Text = "" Then
                edSerieOrd.Text = " "
            End If
            edSerieOrd.Text = edSerieOrd.Text.ToUpper
            ' A zero number gets one more proposal attempt; if numbering is still inactive, it
            ' stays 0 and is rejected below.
            If NTSCInt(edNumordOrd.Text) = 0 Then ProponiNumerazione()

            If NTSCInt(edNumordOrd.Text) = 0 Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129732768399946197, "Attenzione!" & vbCrLf & "Indicare un numero Ordine/Impegno valido."))
                edNumordOrd.Focus()
                Exit Sub
            End If

            If NTSCInt(edTipoBf.Text) = 0 Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129732787656058457, "Attenzione!" & vbCrLf & "Indicare un tipo Bolla/Fattura valido."))
                edTipoBf.Focus()
                Exit Sub
            End If

            If oCleGnor.bModTco Then
                ' The saved TCO year defaults to 1900, which fails this check, so the user must
                ' enter a real year the first time.
                If NTSCInt(edAnno.Text) <= 1900 Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 129732792669620111, "Attenzione!" & vbCrLf & "Indicare un anno TCO valido."))
                    edAnno.Focus()
                    Exit Sub
                End If
                If NTSCInt(edStagione.Text) = 0 Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 129732792928370281, "Attenzione!" & vbCrLf & "Indicare un codice stagione valido."))
                    edStagione.Focus()
                    Exit Sub
                End If
            End If

            ' On a duplicate, a fresh number is proposed and the user must press OK again to
            ' confirm it.
            If oCleGnor.CheckEsistenzaOrdineImpegno(NTSCInt(edAnnoOrd.Text), edSerieOrd.Text, NTSCInt(edNumordOrd.Text)) Then
                Select Case oCleGnor.strDatiTipo
                    Case "O" : oApp.MsgBoxInfo(oApp.Tr(Me, 129732774679060785, "Attenzione!" & vbCrLf & "Ordine Fornitore già esistente."))
                    Case "X" : oApp.MsgBoxInfo(oApp.Tr(Me, 129732774943539699, "Attenzione!" & vbCrLf & "Impegno di Trasferimento già esistente."))
                End Select
                ProponiNumerazione()
                Exit Sub
            End If

            Select Case oCleGnor.strDatiTipo
                Case "X" : sTipo = oApp.Tr(Me, 129697079864333316, "Impegni di Trasferimento dalla sede centrale")
                Case "O" : sTipo = oApp.Tr(Me, 129697044063691992, "Ordini a Fornitore")
            End Select

            If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 129732775924295739, "Procedere con la generazione di |" & sTipo & "|?")) = DialogResult.No Then Exit Sub

            oCleGnor.nDatiAnno = NTSCInt(edAnnoOrd.Text)
            oCleGnor.strDatiSerie = edSerieOrd.Text
            oCleGnor.lDatiNumord = NTSCInt(edNumordOrd.Text)
            ' The flag tells the entity whether the user kept the proposal: with 57 proposed,
            ' entering 57 sets True and entering 60 sets False.
            If NTSCInt(edNumordOrd.Text) = lNumProposto Then
                oCleGnor.bDatiNumProposto = True
            Else
                oCleGnor.bDatiNumProposto = False
            End If

            oCleGnor.strDatiDatord = edDatordOrd.Text
            oCleGnor.nDatiTipoBF = NTSCInt(edTipoBf.Text)

            If oCleGnor.bModTco Then
                oCleGnor.nDatiAnnoTCO = NTSCInt(edAnno.Text)
                oCleGnor.nDatiCodstag = NTSCInt(edStagione.Text)
            End If

            ' Settings are written only after every check and the confirmation pass, so the next
            ' opening restores these values.
            oMenu.SaveSettingBus("BSREGNOR", "RECENT", ".", "AnnoOrd", oCleGnor.nDatiAnno.ToString, ".", "NS.", "NS.", "...")
            oMenu.SaveSettingBus("BSREGNOR", "RECENT", ".", "SerieOrd", oCleGnor.strDatiSerie, ".", "NS.", "NS.", "...")
            oMenu.SaveSettingBus("BSREGNOR", "RECENT", ".", "TipoBf", oCleGnor.nDatiTipoBF.ToString, ".", "NS.", "NS.", "...")
            oMenu.SaveSettingBus("BSREGNOR", "RECENT", ".", "AnnoTCO", oCleGnor.nDatiAnnoTCO.ToString, ".", "NS.", "NS.", "...")
            oMenu.SaveSettingBus("BSREGNOR", "RECENT", ".", "Stagione", oCleGnor.nDatiCodstag.ToString, ".", "NS.", "NS.", "...")

            ' The flag must be cleared before Close, otherwise FormClosing would ask whether to
            ' cancel a confirmed creation.
            oCleGnor.bDatiAnnullato = False
            Me.Close()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Closing goes through FormClosing, which asks for confirmation because the entity is still
    ''' flagged as cancelled.
    ''' </summary>
    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Try
            Me.Close()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub ProponiNumerazione()
        Try
            ' LegNuma returns the next number for this series and year. A result of 0 shows which
            ' year and series lack active numbering, with a blank series shown as the translated
            ' word for space, and leaves edNumordOrd unchanged.
            lNumProposto = oCleGnor.LegNuma(edSerieOrd.Text, NTSCInt(edAnnoOrd.Text))
            If lNumProposto = 0 Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129733343242947838, "Attenzione!" & vbCrLf & "Numerazione NON attivata per:" & vbCrLf & " --> anno '|" & edAnnoOrd.Text & "|'" & vbCrLf & "e/o" & vbCrLf & " --> serie '|" & IIf(edSerieOrd.Text.Trim = "", oApp.Tr(Me, 130104843739095975, "spazio"), edSerieOrd.Text).ToString & "|'" & vbCrLf & "Prima di creare un nuovo ordine è necessario attivare la numerazione del documento."))
                Exit Sub
            Else
                edNumordOrd.Text = lNumProposto.ToString
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
