' Backs a totals and payment form that shares its data with the oCleGsre entity, whose header
' table dttEt is always read at row 0 and whose body table dttEc holds the document lines. Load
' fills the combo, binds the header and sets visibility from entity flags while the payment tabs
' stay hidden; ActivatedFirst recalculates the remainder, shows the tabs and settles
' automatically. While the form is open, GestisciEventiEntity reacts to remote events from the
' entity by their nine-character prefix, and FormClosing removes that subscription.
' DocumentiAbilitati and VerificaPraticaDiReso decide which document types and which tabs the
' current sale allows, and every method sends its exceptions to GestError.
Imports SytaVan.CLN__STD

Partial Public Class FRMRETOTA
    Inherits FRM__CHIL

    'Uso forms esterni form bis

    'GESTIONE EVENTI-------------------------------------------------------------------
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Dim vettMessaggio() As String
        Dim strError As String
        If Not Me.IsMyThrowRemoteEvent Then Exit Sub
        ' An empty event type with bNoMsgTpbf set is dropped before the base class sees it; with
        ' the flag off, empty events still reach MyBase.
        If e.TipoEvento = "" And oCleGsre.bNoMsgTpbf Then
            Exit Sub
        End If
        MyBase.GestisciEventiEntity(sender, e)
        Dim oCleClheTra As New CLE__CLDP
        Try
            ' Event codes are the first nine characters, so strings shorter than nine are dropped
            ' here, after the base handler has already run. "AGGRESTO:" includes its colon to
            ' reach nine; for "FLAGACCON:S" the prefix is "FLAGACCON" and the payload after the
            ' colon is "S".
            If e.TipoEvento.Length < 9 Then Exit Sub
            Select Case e.TipoEvento.Substring(0, 9)
                Case "AGGRESTO:"
                    CalcolaResto()
                    ' SaldaInAutomatico runs only when the recalculated et_resto is nonzero; a
                    ' zero remainder skips it, but the figurative invoice is always re-evaluated.
                    If Not NTSCDec(oCleGsre.dttEt.Rows(0).Item("et_resto")) = 0 Then SaldaInAutomatico()
                    AbilitaFatturaFigurativa()
                Case "AGGCODPAG"
                    AggCodPaga()
                Case "FLAGACCON"
                    ' The text must contain a colon; a bare "FLAGACCON" has no element 1, so
                    ' indexing throws and the catch below logs it.
                    vettMessaggio = e.TipoEvento.Split(":"c)
                    ' "S" and "E" both tick the deposit box; any other payload clears it.
                    Select Case vettMessaggio(1)
                        Case "S"
                            ckAcconto.Checked = True
                        Case "E"
                            ckAcconto.Checked = True
                        Case Else
                            ckAcconto.Checked = False
                    End Select
                Case "CSCORPORO"
                    VerificaAttivazioneScontrino()
                Case "BLCVISPRZ"            ' Viene eseguita la routine del blocco visualizzazione dei prezzi
                    BloccaVisPrezzi()
                Case "SBLVISPRZ"
                    SbloccaVisPrezzi()
                Case "ERRORPERS"
                    vettMessaggio = e.TipoEvento.Split(":"c)
                    ' Expects at least four colon-separated parts: "ERRORPERS:a:b:c" gives strPar1
                    ' "a", strPar2 "b" and strPar4 "c", while strPar3 takes the event's Message.
                    oCleClheTra.strPar1 = vettMessaggio(1)
                    oCleClheTra.strPar2 = vettMessaggio(2)
                    oCleClheTra.strPar3 = e.Message
                    oCleClheTra.strPar4 = vettMessaggio(3)
                    Call oMenu.RunChild("SytaVan", "FRMREERRO", "", DittaCorrente, "", "BNRECORE", oCleClheTra, "", True, True)
                    ' The child form receives the same CLE__CLDP object, so its bPar1 decides
                    ' whether "OK" is handed back to the raiser through e.RetValue.
                    If oCleClheTra.bPar1 Then
                        e.RetValue = "OK"
                    End If
                Case "BLOCCAPRO"
                    ' BLOCCAPRO ticks and locks the promo box; SBLOCCAPR clears it and passes it
                    ' to GctlSetVisEnab instead.
                    ckPromoAbil.Checked = True
                    ckPromoAbil.Enabled = False
                Case "SBLOCCAPR"
                    ckPromoAbil.Checked = False
                    GctlSetVisEnab(ckPromoAbil, False)
                Case "AGGDATDOC"
                    edDatDoc.Text = NTSCDate(oCleGsre.dttEt.Rows(0).Item("et_datcom")).ToShortDateString
                Case "SCHEDATRA"
                    ApriSchedaTrasp(True)
            End Select
        Catch Err As Exception
            strError = CLN__STD.GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a cod/val table for cbEt_acuradi whose first row has a single space as code, so
    ''' "(Nessuno)" is selected by " " rather than by an empty string.
    ''' </summary>
    Public Overridable Sub CaricaCombo()
        Dim Tabella As New DataTable
        Dim strError As String
        Try
            Tabella.Columns.Add("cod", GetType(String))
            Tabella.Columns.Add("val", GetType(String))
            Tabella.Rows.Add(" ", "(Nessuno)")
            Tabella.Rows.Add("D", "Destinatario")
            Tabella.Rows.Add("M", "Mittente")
            Tabella.Rows.Add("V", "Vettore")
            cbEt_acuradi.DataSource = Tabella
            cbEt_acuradi.ValueMember = "cod"
            cbEt_acuradi.DisplayMember = "val"
        Catch Err As Exception
            strError = CLN__STD.GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRMRETOTA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oTrb As New Data.DataTable
        Dim rsmTra As Boolean
        Dim strError As String

        Try
            ' The payment tabs stay hidden until ActivatedFirst has recalculated the remainder.
            tcPaga.Visible = False
            If Not oApp.bTouchScreen Then
                cmdTastiera.Visible = False
            End If

            bTouchModeManual = True

            ' Records the position and width of edEt_pagato2 as they stand before any step below
            ' runs.
            lPagato2Left = edEt_pagato2.Left
            lPagato2Width = edEt_pagato2.Width

            Dim screenRect As System.Drawing.Rectangle = System.Windows.Forms.Screen.PrimaryScreen.Bounds
            ' On primary screens 620 pixels high or less, the three command buttons lose 17 pixels
            ' each: a 600-pixel screen shrinks them, a 768-pixel one does not.
            If screenRect.Height <= 620 Then
                cmdConferma.Height -= 17
                cmdAnnulla.Height -= 17
                cmdTastiera.Height -= 17
            End If
            ' CaricaCombo runs before InitControls and Bindcontrols, so the combo already has its
            ' data source when the controls are bound.
            CaricaCombo()

            If Not CLN__STD.IsBis() Then
                lbBackColorStampe.Dock = DockStyle.Fill
                lbBackColorStampeReso.Dock = DockStyle.Fill
            End If

            InitControls()
            ' The header table is bound here, and the later steps read dttEt.Rows(0), so the
            ' header must hold at least one row.
            dcTesta.DataSource = oCleGsre.dttEt
            VerificaAttivazioneScontrino()
            AbilitaGestioneOperatore()
            VerificaDocumentiAbilitati()
            VerificaPraticaDiReso()

            ' Type "C" hides the transport sheet button, and only type "D" shows cmdCastelletti.
            If oCleGsre.strTipo = "C" Then
                cmdSchedaTrasporto.Visible = False
            End If
            cmdCastelletti.Visible = oCleGsre.strTipo = "D"

            ModificaMaschera()
            If Not oCleGsre.bModGPE Then
                Me.lbValPromo.Visible = False
                Me.edEt_datpromo.Visible = False
                Me.edEt_orpromo.Visible = False
                Me.lbBarra.Visible = False
                Me.ckPromoAbil.Visible = False
                Me.lbValPromo.Enabled = False
                Me.edEt_datpromo.Enabled = False
                Me.edEt_orpromo.Enabled = False
                Me.lbBarra.Enabled = False
                Me.ckPromoAbil.Enabled = False
            End If
            If Not oCleGsre.bModTCO Then fmTco.Visible = False
            'Modo Evasione su Imp
            If oCleGsre.bBlocchiEvasioneImp Then Me.ckEt_scorpo.Enabled = False
            'Modo Saldo acconto
            If oCleGsre.bBlocchiAcconto Then
                Me.ckEt_scorpo.Enabled = False
                Me.edEt_tipobf.Enabled = False
                Me.ckAcconto.Visible = True
                Me.ckAcconto.Checked = True
                Me.ckAcconto.Text = oApp.Tr(Me, 129629096684959670, "Saldo acconto")
                Me.opPreventivo.Visible = False
                Me.opImpClie.Visible = False
                Me.opBollaMov.Visible = False
            End If

            If oCleGsre.bBloccoVisPrezzi Then BloccaVisPrezzi()
            Bindcontrols()
            VerificaPraticheDisponibili()

            AggCodPaga()

            If oCleGsre.LeggiPers("RetailDefTipobfAcc", oTrb) Then
                ' The box is ticked only when the setting's value equals the header's et_tipobf
                ' and is nonzero: val 5 with et_tipobf 5 ticks it, while val 0 never does. This
                ' branch never clears the box.
                If NTSCInt(oTrb.Rows(0).Item("val")) = NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_tipobf")) AndAlso NTSCInt(oTrb.Rows(0).Item("val")) <> 0 Then
                    rsmTra = True
                Else
                    rsmTra = False
                End If
                If rsmTra Then ckAcconto.Checked = True
            End If
            ' By this point edEt_datcom is bound, so the document date text mirrors it.
            edDatDoc.Text = edEt_datcom.Text
            ' Bis mode or a forced X form hides the whole on-screen keypad.
            If CLN__STD.IsBis() Or oMenu.bForzaFormX Then
                cmdTastiera.Visible = False
                cmd0.Visible = False
                cmd1.Visible = False
                cmd2.Visible = False
                cmd3.Visible = False
                cmd4.Visible = False
                cmd5.Visible = False
                cmd6.Visible = False
                cmd7.Visible = False
                cmd8.Visible = False
                cmd9.Visible = False
                cmd00.Visible = False
                cmdC.Visible = False
                cmdOk.Visible = False
                cmdScn.Visible = False
                cmdMeno.Visible = False
                cmdPunto.Visible = False
            End If
            ' GctlSetRoules runs after all the visibility and enablement changes above.
            GctlSetRoules()
        Catch Err As Exception
            strError = CLN__STD.GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRMRETOTA_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
        Dim oTrb As New Data.DataTable
        Dim strError As String
        Try
            Me.ckSovraccollo.Checked = oMenu.GetSettingBusDitt(DittaCorrente, "BSREGSRE", "RECENT", ".", "ReportStampaEtiSov", "0", " ", "0")
            ' bBloccoTotali locks the totals tab before any tab logic below runs.
            If bBloccoTotali Then tpTotali.Enable = False
            Me.cmdC.ForeColor = Color.Black
            Me.cmdMeno.ForeColor = Color.Black
            Me.cmdScn.ForeColor = Color.Black
            Me.cmdOk.ForeColor = Color.Black
            ' When a pnKeyb panel exists, it collapses to zero height and pnTouch grows by 42.
            ' This path assumes pnTouch and pcBack are also present, because DirectCast of Nothing
            ' gives Nothing and the next lines dereference it.
            Dim oCtrl As Object = NTSFindControlByName(Me, "pnKeyb")
            If Not oCtrl Is Nothing Then
                Dim m_pnKeyb As NTSPanel = DirectCast(oCtrl, NTSPanel)
                Dim m_pnTouch As NTSPanel = DirectCast(NTSFindControlByName(Me, "pnTouch"), NTSPanel)
                'Se Trovo il panel sposto il contenuto
                m_pnTouch.Height += 42
                m_pnKeyb.Height = 0
                Dim pcBack As System.Windows.Forms.PictureBox = DirectCast(NTSFindControlByName(Me, "pcBack"), System.Windows.Forms.PictureBox)
                AddHandler pcBack.VisibleChanged, AddressOf pcBack_VisibleChanged
            End If
            ' The promo box is ticked only when both the promo date equals the fixed date in this
            ' comparison and the promo hour is zero; any other date or hour clears it.
            If CLN__STD.NTSCDate(Me.edEt_datpromo.Text) = New Date(1900, 1, 1) And NTSCDec(Me.edEt_orpromo.Text) = 0 Then
                Me.ckPromoAbil.Checked = True
            Else
                Me.ckPromoAbil.Checked = False
            End If
            ' The remainder is recalculated before the tabs appear. Unlike the AGGRESTO event,
            ' SaldaInAutomatico runs here without checking et_resto.
            CalcolaResto()
            tcPaga.Visible = True
            SaldaInAutomatico()
            If oCleGsre.LeggiPers("RetailScoPagEnab", oTrb) Then
                ' A true setting passes the field to GctlSetVisEnab, and a false one simply
                ' disables it. When the setting is not found, the field is left untouched.
                If CType(oTrb.Rows(0).Item("val"), Boolean) Then
                    GctlSetVisEnab(Me.edEt_scopag, False)
                Else
                    Me.edEt_scopag.Enabled = False
                End If
            End If
            If oCleGsre.LeggiPers("RetailAbbuonoEnab", oTrb) Then
                If CType(oTrb.Rows(0).Item("val"), Boolean) Then
                    GctlSetVisEnab(Me.edEt_abbuono, False)
                    GctlSetVisEnab(Me.edPercAbbuono, False)
                Else
                    Me.edEt_abbuono.Enabled = False
                    Me.edPercAbbuono.Enabled = False
                End If
            End If

            ' A document of type "N" forces the promo box on and locks it, overriding the date
            ' test above.
            If NTSCStr(oCleGsre.dttEt.Rows(0).Item("et_tipork")) = "N" Then
                Me.ckPromoAbil.Checked = True
                Me.ckPromoAbil.Enabled = False
            End If
            ' Focus is set twice, so edEt_pagato2 ends up with it whenever it can take focus.
            Me.edEt_pagato.Focus()
            Me.edEt_pagato2.Focus()
            If oCleGsre.bGenerazioneDocumentoAccontoAutomatica Then
                ckAcconto.Enabled = False
            End If
            ' Both arguments are Nothing, so the handler must not depend on sender or e.
            STAMPE_CheckedChanged(Nothing, Nothing)

        Catch err As Exception
            strError = CLN__STD.GestError(err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRMRETOTA_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The operator typed here is saved back to the entity, and the RemoteEvent
            ' subscription is dropped so the entity stops calling this closed form.
            oCleGsre.strOperatore = Me.edOperat.Text
            Me.frmParent = Nothing
            RemoveHandler oCleGsre.RemoteEvent, AddressOf Me.GestisciEventiEntity
        Catch err As Exception
            Dim nome As String = GestError(err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRMRETOTA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim oCleZOOM As New CLE__PATB, strError As String
        Try
            If e.KeyCode = Keys.F5 Then
                ' F5 opens a lookup chosen by the focused field; every F5 path is marked handled,
                ' so the key goes no further.
                If Me.edEt_cab.Focused Then
                    SetFastZoom(Me.edEt_cab.Text, oCleZOOM)
                    oCleZOOM.strDescr = Me.edEt_abi.Text
                    NTSZOOM.strIn = ""
                    NTSZOOM.ZoomStrIn("ZOOMABICAB", DittaCorrente, oCleZOOM)
                    ' The CAB is written back only when the lookup returns a nonempty value that
                    ' differs numerically: "00123" against "123" counts as equal and leaves the
                    ' field alone.
                    If Not (NTSCInt(NTSZOOM.strIn) = NTSCInt(Me.edEt_cab.Text)) AndAlso NTSZOOM.strIn <> "" Then
                        Me.edEt_cab.NTSTextDB = NTSCInt(NTSZOOM.strIn).ToString
                    End If
                ElseIf Me.edEt_subcommeca.Focused Then
                    ' A sub-order lookup needs a nonzero order code first; otherwise a message is
                    ' shown and the key is consumed.
                    If NTSCInt(Me.edEt_commeca.Text) = 0 Then
                        oApp.MsgBoxInfo(oApp.Tr(Me, 128776115155766000, "Indicare prima il codice commessa"))
                        e.Handled = True
                        Exit Sub
                    End If
                    SetFastZoom(Me.edEt_subcommeca.Text, oCleZOOM)
                    oCleZOOM.lCommessa = NTSCInt(Me.edEt_commeca.Text)
                    NTSZOOM.strIn = ""
                    NTSZOOM.ZoomStrIn("ZOOMSUBCOMM", DittaCorrente, oCleZOOM)
                    If NTSZOOM.strIn <> Me.edEt_subcommeca.Text And NTSZOOM.strIn <> "" Then
                        Me.edEt_subcommeca.NTSTextDB = NTSZOOM.strIn
                    End If
                Else
                    NTSCallStandardZoom()
                End If
                e.Handled = True
            End If
        Catch err As Exception
            strError = CLN__STD.GestError(err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Rows whose xxo_gift is null do not match the filter "xxo_gift &lt;&gt; 'N'", so only
    ''' explicit non-N values count as gift lines. Unknown codes return False, and so does an
    ''' exception, since the function's value is left at its default.
    ''' </summary>
    Public Overridable Function DocumentiAbilitati(ByVal strTipoRk As String) As Boolean
        Dim strError As String
        Try
            Select Case strTipoRk
                Case "A"   ' Anticipo
                    DocumentiAbilitati = True
                Case "B"   ' Buoni
                    ' Vouchers and credit notes need no gift card sale in progress and no gift
                    ' lines in the body.
                    DocumentiAbilitati = Not oCleGsre.bInVenditaGiftCard And _
                        oCleGsre.dttEc.Select("xxo_gift <> 'N'").Length = 0
                Case "C"   ' Chiusure
                    DocumentiAbilitati = True
                Case "F"   ' Fatture
                    DocumentiAbilitati = True
                Case "N"   ' Note di credito
                    DocumentiAbilitati = Not oCleGsre.bInVenditaGiftCard And _
                        oCleGsre.dttEc.Select("xxo_gift <> 'N'").Length = 0
                Case "Q"   ' Preventivi
                    ' Types Q and R also require bModOR on top of the gift conditions.
                    DocumentiAbilitati = oCleGsre.bModOR And Not oCleGsre.bInVenditaGiftCard And _
                        oCleGsre.dttEc.Select("xxo_gift <> 'N'").Length = 0
                Case "R"
                    DocumentiAbilitati = oCleGsre.bModOR And Not oCleGsre.bInVenditaGiftCard And _
                        oCleGsre.dttEc.Select("xxo_gift <> 'N'").Length = 0
                Case "S"    ' Scontrini
                    DocumentiAbilitati = True
                Case "Z"
                    ' Type Z is allowed during a gift card sale, or otherwise only when the body
                    ' has no gift lines.
                    DocumentiAbilitati = oCleGsre.bInVenditaGiftCard Or _
                        (Not oCleGsre.bInVenditaGiftCard And oCleGsre.dttEc.Select("xxo_gift <> 'N'").Length = 0)
                Case Else
                    DocumentiAbilitati = False
            End Select
        Catch err As Exception
            strError = CLN__STD.GestError(err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Sub VerificaPraticaDiReso()
        Dim rowPratReso As System.Data.DataRow
        Dim strError As String
        Try
            ' For a return practice the form moves off the totals tab and disables it; otherwise
            ' the return tab is disabled.
            If oCleGsre.VerificaPraticaDiReso() Then
                If tcPaga.SelectedTabPage Is tpTotali Then tcPaga.SelectedTabPage = tpReso
                tpTotali.Enable = False
                dcCorpoReso.DataSource = oCleGsre.dttEc
                grResi.DataSource = dcCorpoReso
                ' The practice row is created only once, with a new progressive number, the header
                ' date and the customer data; later calls reuse row 0.
                If oCleGsre.dsShared.Tables("REPRATRESI").Rows.Count = 0 Then
                    oCleGsre.dsShared.Tables("REPRATRESI").Rows.Add()
                    rowPratReso = oCleGsre.dsShared.Tables("REPRATRESI").Rows(0)
                    rowPratReso("pr_progr") = oCleGsre.DeterminaNumeroPraticaReso()
                    rowPratReso("pr_datpratica") = oCleGsre.dttEt.Rows(0).Item("et_datcom")
                    oCleGsre.CompilaDatiClientePraticaReso(rowPratReso)
                Else
                    rowPratReso = oCleGsre.dsShared.Tables("REPRATRESI").Rows(0)
                End If
                ' Amounts are refreshed on every call as absolute values, so an xx_totimpon of
                ' -100 is stored as 100.
                rowPratReso("pr_imponibile") = Math.Abs(NTSCDec(oCleGsre.dttEt.Rows(0).Item("xx_totimpon")))
                rowPratReso("pr_imposta") = Math.Abs(NTSCDec(oCleGsre.dttEt.Rows(0).Item("xx_totiva")))
                rowPratReso("pr_totpratica") = Math.Abs(NTSCDec(oCleGsre.dttEt.Rows(0).Item("xx_dapagare")))
                dcPratReso.DataSource = oCleGsre.dsShared.Tables("REPRATRESI")
            Else
                tpReso.Enable = False
            End If
        Catch err As Exception
            strError = CLN__STD.GestError(err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
