' Deletes warehouse movements in one of two modes: every selected document type up to a reference
' date, or pick notes filtered by series, year and number range. Init must run first: it creates
' the CLEMGCMMA entity through NTSIstanziaDll, subscribes to its remote events and initialises it,
' and the Load handler then relies on that entity to read dates. Esegui checks the inputs, asks
' for confirmation and hands the work to the entity's EseguiDoc or EseguiNote. The entity reports
' progress through "LABEL" events shown in lbOrdine. While a run is active the disabled tlbEsegui
' button doubles as the busy flag that blocks closing the form.
Imports SytaVan.CLN__STD

Partial Public Class FRMMGCMMA
    Inherits SytaVan.FRM__CHIL

    Public oCleCmma As CLEMGCMMA
    Public oCallParams As CLE__CLDP

    Public strCodagedaOld As String = "0"
    Public strDescrdaOld As String = ""
    Public strCodageaOld As String = "0"
    Public strDescraOld As String = ""

    ''' <summary>
    ''' Backing values for the read-only Moduli properties below; nothing in this form changes them
    ''' after construction.
    ''' </summary>
    Private Moduli_P As Integer = 36
    Private ModuliExt_P As Integer = 4096
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    Public ReadOnly Property Moduli() As Integer
        Get
            Moduli = Moduli_P
        End Get
    End Property
    Public ReadOnly Property ModuliExt() As Integer
        Get
            ModuliExt = ModuliExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliSup() As Integer
        Get
            ModuliSup = ModuliSup_P
        End Get
    End Property
    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            ModuliSupExt = ModuliSupExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            ModuliPtn = ModuliPtn_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            ModuliPtnExt = ModuliPtnExt_P
        End Get
    End Property

    ''' <summary>
    ''' Returns False, and the form should not be used, when the entity cannot be created or its own
    ''' Init fails. An empty Ditta falls back to the application's current company.
    ''' InitializeComponent runs before the minimum size is taken, so the designer size becomes the
    ''' smallest allowed size.
    ''' </summary>
    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""
        '
        InitializeComponent()
        MyBase.MinimumSize = MyBase.Size

        Dim strErrore As String = ""
        Dim objCleCmma As Object = Nothing
        ' On failure the creation error is shown between bars and Init ends, so oCleCmma stays
        ' Nothing.
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNMGCMMA", "BEMGCMMA", objCleCmma, strErrore, False, "", "") Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128589409211093750, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErrore & "|"))
            Init = False
            Exit Function
        End If
        oCleCmma = CType(objCleCmma, CLEMGCMMA)
        ' The remoting choice and server/port are resolved here because oCleCmma.Init below
        ' receives them.
        bRemoting = Menu.Remoting("BNMGCMMA", strRemoteServer, strRemotePort)
        ' The handler is attached before the entity's Init, so any remote event raised from that
        ' call onward reaches the form.
        AddHandler oCleCmma.RemoteEvent, AddressOf Me.GestisciEventiEntity

        If oCleCmma.Init(oApp, NTSScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) = False Then
            Return False
        End If

        Init = True
    End Function

    Public Overridable Sub InitControls()
        ' Paired with the call at the end with True; that closing call runs even after an error,
        ' because the Catch swallows every exception.
        InitControlsBeginEndInit(Me, False)
        Try
            ' A missing or unreadable toolbar image is ignored so the rest of the control setup
            ' still runs.
            Try
                tlbSelAll.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\add_filter.gif")
                tlbDesAll.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\del_filter.gif")
                tlbEsegui.GlyphPath = (oApp.ChildImageDir & "\elabora.gif")
                tlbGuida.GlyphPath = (oApp.ChildImageDir & "\help.gif")
                tlbEsci.GlyphPath = (oApp.ChildImageDir & "\exit.gif")
            Catch ex As Exception
            End Try

            edDatrif.NTSSetParam(oMenu, oApp.Tr(Me, 128625871870625000, "Data riferimento"), False)
            ' Both number fields accept 0 to 999999999; the validators treat 999999999 in
            ' edAnumord as an open upper bound.
            edDanumord.NTSSetParam(oMenu, oApp.Tr(Me, 128625871871093750, "Da numero"), "0", 9, 0, 999999999)
            edAnumord.NTSSetParam(oMenu, oApp.Tr(Me, 128625871871250000, "A numero"), "0", 9, 0, 999999999)
            edSerie.NTSSetParam(oMenu, oApp.Tr(Me, 128625871871406250, "Serie"), CLN__STD.SerieMaxLen)
            ' Allows 0 to 2099; edAnno_Validated also rejects 1 to 1899, so 0 is kept as "any
            ' year".
            edAnno.NTSSetParam(oMenu, oApp.Tr(Me, 128625871872031250, "Anno"), "0", 4, 0, 2099)
            ' Each check box stores "S" when checked and "N" when not.
            ckFatrfd.NTSSetParam(oMenu, oApp.Tr(Me, 128625871872187500, "Fatt./ricev. fisc. differ."), "S", "N")
            ckRicfis.NTSSetParam(oMenu, oApp.Tr(Me, 128625871872343750, "Ricevute fiscali"), "S", "N")
            ckRierif.NTSSetParam(oMenu, oApp.Tr(Me, 128625871872500000, "Riem. ricev. fiscali"), "S", "N")
            ckFatrif.NTSSetParam(oMenu, oApp.Tr(Me, 128625871872656250, "Fatt./ricev. fiscali"), "S", "N")
            ckNotade.NTSSetParam(oMenu, oApp.Tr(Me, 128625871872812500, "Note di addebito emesse"), "S", "N")
            ckNotacr.NTSSetParam(oMenu, oApp.Tr(Me, 128625871872968750, "Note Accr. ricevute"), "S", "N")
            ckFatdir.NTSSetParam(oMenu, oApp.Tr(Me, 128625871873125000, "Fatture Diff. ricevute"), "S", "N")
            ckCarpro.NTSSetParam(oMenu, oApp.Tr(Me, 128625871873281250, "Carico da produz."), "S", "N")
            ckScapro.NTSSetParam(oMenu, oApp.Tr(Me, 128625871873437500, "Scarico da produz."), "S", "N")
            ckBolmoi.NTSSetParam(oMenu, oApp.Tr(Me, 128625871873593750, "Bolle di mov. interna"), "S", "N")
            ckDdteme.NTSSetParam(oMenu, oApp.Tr(Me, 128625871873750000, "D.D.T. emessi"), "S", "N")
            ckCoreme.NTSSetParam(oMenu, oApp.Tr(Me, 128625871873906250, "Corrispettivi emessi"), "S", "N")
            ckFatdie.NTSSetParam(oMenu, oApp.Tr(Me, 128625871874062500, "Fatture Diff. emesse"), "S", "N")
            ckFatimr.NTSSetParam(oMenu, oApp.Tr(Me, 128625871874218750, "Fatture Imm. ricevute"), "S", "N")
            ckDdtric.NTSSetParam(oMenu, oApp.Tr(Me, 128625871874375000, "D.D.T. ricevuti"), "S", "N")
            ckNotace.NTSSetParam(oMenu, oApp.Tr(Me, 128625871874531250, "Note Accr. emesse"), "S", "N")
            ckFatime.NTSSetParam(oMenu, oApp.Tr(Me, 129022393071785531, "Fatture imm. emesse"), "S", "N")
            ckNade.NTSSetParam(oMenu, oApp.Tr(Me, 129243535099550781, "Note Accr. differite emesse"), "S", "N")
            ckNadr.NTSSetParam(oMenu, oApp.Tr(Me, 129243535082753906, "Note Accr. differite ricevute"), "S", "N")
            cbTipo.NTSSetParam(oApp.Tr(Me, 129022393096629281, "Documenti da cancellare"))

            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub

    ''' <summary>
    ''' Code "0" selects deletion of all warehouse documents up to the date, code "1" deletion of
    ''' pick notes; Esegui and cbTipo_SelectedIndexChanged branch on these codes, and "0" is the
    ''' default.
    ''' </summary>
    Public Overridable Sub CaricaCombo()
        Dim dttTipo As DataTable
        Try
            dttTipo = New DataTable
            dttTipo.Columns.Add("cod", GetType(String))
            dttTipo.Columns.Add("val", GetType(String))
            dttTipo.Rows.Add(New Object() {"0", "Tutti i documenti di magazzino fino alla data indicata compresa."})
            dttTipo.Rows.Add(New Object() {"1", "Tutte le note di prelievo fino alla data indicata compresa."})
            dttTipo.AcceptChanges()

            cbTipo.DataSource = dttTipo
            cbTipo.ValueMember = "cod"
            cbTipo.DisplayMember = "val"
            cbTipo.SelectedValue = "0"
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns at once when IsMyThrowRemoteEvent is false. Only "LABEL" events with a non-empty
    ''' message are handled, and RetValue is reset to empty before that.
    ''' </summary>
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        If Not IsMyThrowRemoteEvent() Then Return
        MyBase.GestisciEventiEntity(sender, e)
        e.RetValue = ""
        If e.Message <> "" Then
            Select Case e.TipoEvento
                Case "LABEL"
                    lbOrdine.Text = e.Message
                    ' Esegui runs the deletion synchronously inside the click handler, so the
                    ' label and form are redrawn explicitly; otherwise the progress text would not
                    ' appear until the run ends.
                    lbOrdine.Refresh()
                    Me.Refresh()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Order matters: controls get their parameters before values are written into them, and
    ''' lbDatagg must be filled by LeggiDate before Esegui can compare the reference date against
    ''' it.
    ''' </summary>
    Public Overridable Sub FRMMGCMMA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            InitControls()
            edAnno.Text = NTSCStr(Today.Year)
            oCleCmma.LeggiDate(lbDatagg.Text, lbDatcan.Text)
            CaricaCombo()
            GctlSetRoules()
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRMMGCMMA_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' tlbEsegui is disabled only while Esegui is running, so closing is refused until the
            ' run ends or fails.
            If Not tlbEsegui.Enabled Then
                e.Cancel = True
                oApp.MsgBoxErr(oApp.Tr(Me, 128625652938125000, "Attendere che l'esecuzione sia terminata"))
            End If
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbSelAll_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelAll.ItemClick
        Try
            SelezionaDeselezionaCheck(True)
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbDesAll_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDesAll.ItemClick
        Try
            SelezionaDeselezionaCheck(False)
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbEsegui_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsegui.ItemClick
        Try
            Esegui()
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Sends F1 to the form so the normal help key handling opens the help.
        SendKeys.SendWait("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            ' Closing goes through FormClosing, which cancels it during a run.
            Me.Close()
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' If ControllaMaggioreNum rejects the pair, the lower bound is reset to 0. Otherwise an upper
    ''' bound still at 999999999 is pulled down to the lower one. For example, from 150 and to
    ''' 999999999 become 150 to 150, a single note.
    ''' </summary>
    Public Overridable Sub edDanumord_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDanumord.Validated
        Try
            If Not oCleCmma.ControllaMaggioreNum(NTSCInt(edDanumord.Text), NTSCInt(edAnumord.Text)) Then
                edDanumord.Text = "0"
            Else
                If edAnumord.Text = "999999999" Then edAnumord.Text = edDanumord.Text
            End If
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edAnumord_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAnumord.Validated
        Try
            If oCleCmma Is Nothing Then Return
            ' A rejected pair resets the upper bound to 999999999, the open end of the range.
            If Not oCleCmma.ControllaMaggioreNum(NTSCInt(edDanumord.Text), NTSCInt(edAnumord.Text)) Then
                edAnumord.Text = "999999999"
            End If
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edAnno_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAnno.Validated
        Try
            If oCleCmma Is Nothing Then Return
            ' For example, 1850 is replaced by the current year and a message is shown. 0 passes
            ' unchanged, and values above 2099 are already refused by the field's range.
            If NTSCInt(edAnno.Text) > 0 And NTSCInt(edAnno.Text) < 1900 Then
                edAnno.Text = NTSCStr(Today.Year)
                oApp.MsgBoxErr(oApp.Tr(Me, 128624229570781250, "Il campo 'Anno' deve essere 0 (= qualsiasi) o compreso tra 1900 e 2099)"))
            End If
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cbTipo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTipo.SelectedIndexChanged
        Try
            ' Any code other than "0" shows the pick-note filters; the hidden frame is also
            ' disabled so it cannot take focus.
            If cbTipo.SelectedValue = "0" Then
                fmDoccan.Visible = True
                fmDoccan.Enabled = True
                fmFiltri.Visible = False
                fmFiltri.Enabled = False
            Else
                fmDoccan.Visible = False
                fmDoccan.Enabled = False
                fmFiltri.Visible = True
                fmFiltri.Enabled = True
            End If
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Loading and unloading from production are kept in step with each other, so both are always
    ''' selected or cleared together.
    ''' </summary>
    Public Overridable Sub ckCarpro_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckCarpro.CheckedChanged
        Try
            ckScapro.Checked = ckCarpro.Checked
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub ckScapro_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckScapro.CheckedChanged
        Try
            ckCarpro.Checked = ckScapro.Checked
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edSerie_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edSerie.Validated
        Dim strSerie As String = ""
        Try
            ' TestSerieMaxLen returns the adjusted series; the text is rewritten only when it
            ' differs.
            strSerie = TestSerieMaxLen(edSerie.Text, False)
            If strSerie <> edSerie.Text Then edSerie.Text = strSerie
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' A run that stops at a check, or at a No on the confirmation, returns before tlbEsegui is
    ''' disabled, so the form stays usable.
    ''' </summary>
    Public Overridable Sub Esegui()
        Dim bCancDoc As Boolean
        Dim dlgRes As DialogResult
        Dim strDocumenti As String = ""
        bCancDoc = False
        Try
            ' Forces validation of the focused field first, so corrections from the Validated
            ' handlers, such as the number range, are applied before values are read.
            ValidaLastControl()

            ' ComponiTestoDaCk builds strDocumenti and bCancDoc from the check boxes. A False
            ' result ends the run without any message here.
            If Not oCleCmma.ComponiTestoDaCk(ckFatime.Checked, ckDdteme.Checked, ckCoreme.Checked, ckFatdie.Checked, ckNotade.Checked, ckNotacr.Checked, ckFatdir.Checked, ckFatimr.Checked, ckDdtric.Checked, ckNotace.Checked, ckCarpro.Checked, ckScapro.Checked, ckBolmoi.Checked, ckRicfis.Checked, ckRierif.Checked, ckFatrif.Checked, ckFatrfd.Checked, strDocumenti, bCancDoc, ckNade.Checked, ckNadr.Checked) Then Return

            If cbTipo.SelectedValue = "0" Then
                ' Only the document mode requires the reference date to be on or before the last
                ' update date shown in lbDatagg; pick notes are not limited by it.
                If NTSCDate(edDatrif.Text) > NTSCDate(lbDatagg.Text) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128625936550468750, "La data fino alla quale devono essere cancellati i movimenti" & vbCrLf & "deve essere minore o uguale della data di ultimo aggiornamento."))
                    Return
                End If
            End If

            ' The confirmation defaults to No, so pressing Enter does not start the deletion.
            dlgRes = oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128625969448906250, "ATTENZIONE! Saranno cancellati i movimenti di magazzino selezionati, procedere?"))
            If dlgRes = DialogResult.No Then Return

            tlbEsegui.Enabled = False

            If cbTipo.SelectedValue = "0" Then
                If oCleCmma.EseguiDoc(strDocumenti, edDatrif.Text, bCancDoc) Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 129022393161785531, "Elaborazione Completata"))
                End If
            Else
                ' The question is asked only when bit value 4 is set: a value of 6 gives 6 And 4 =
                ' 4 and asks, while 3 gives 0 and leaves bCancellaPicking as it was.
                If (oMenu.ModuliSupDittaDitt(DittaCorrente) And 4) <> 0 Then
                    If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 129418260352392941, "Cancellare anche i picking collegati alle note di prelievo?")) = DialogResult.Yes Then
                        oCleCmma.bCancellaPicking = True
                    Else
                        oCleCmma.bCancellaPicking = False
                    End If
                End If
                ' An anno of 0 is passed through as "any year". The number range comes from the
                ' two validated fields.
                If oCleCmma.EseguiNote(edSerie.Text, edDatrif.Text, NTSCInt(edAnno.Text), NTSCInt(edDanumord.Text), NTSCInt(edAnumord.Text)) Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 129022393178504281, "Elaborazione Completata"))
                End If
            End If

            ' Reached after either branch whether or not the entity reported success, so the
            ' button is re-enabled and the progress label reset.
            tlbEsegui.Enabled = True
            lbOrdine.Text = oApp.Tr(Me, 129083656330471117, "Nessuna operazione in corso.")
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            ' Re-enables the button after an error too, otherwise FormClosing would refuse to
            ' close the form for good.
            tlbEsegui.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Sets all 19 document-type check boxes at once; the production pair's CheckedChanged handlers
    ''' still fire but agree with the value set.
    ''' </summary>
    Public Overridable Sub SelezionaDeselezionaCheck(ByVal bSeleziona As Boolean)
        Try
            ckFatime.Checked = bSeleziona
            ckDdteme.Checked = bSeleziona
            ckCoreme.Checked = bSeleziona
            ckFatdie.Checked = bSeleziona
            ckNotade.Checked = bSeleziona
            ckNotacr.Checked = bSeleziona
            ckFatdir.Checked = bSeleziona
            ckFatimr.Checked = bSeleziona
            ckDdtric.Checked = bSeleziona
            ckNotace.Checked = bSeleziona
            ckCarpro.Checked = bSeleziona
            ckScapro.Checked = bSeleziona
            ckBolmoi.Checked = bSeleziona
            ckRicfis.Checked = bSeleziona
            ckRierif.Checked = bSeleziona
            ckFatrif.Checked = bSeleziona
            ckFatrfd.Checked = bSeleziona
            ckNade.Checked = bSeleziona
            ckNadr.Checked = bSeleziona
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
