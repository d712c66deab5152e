' Child form that collects the settings for a liquidation run: year, periodicity, the period
' within it, print type, heading style and which companies to process. The form is set up in
' stages. On Load it fills the combo tables, configures the controls, defaults the year to the
' current one and reserves table instance IDs. On first activation, LeggiDatiDitta picks the
' company and reads its data through oCleLiqi, and FormClosing hands the reserved IDs back. During
' processing, oCleLiqi raises entity events that GestisciEventiEntity turns into status-bar text
' or a modal FRMCGLIQ3 dialog bound to the same entity.
Partial Public Class FRMCGLIQI
    Inherits FRM__CHIL

#Region " Dichiarazioni "

    ''' <summary>
    ''' Only events raised for this form are handled, and the base class sees them first. TipoEvento
    ''' can carry several events joined by "|"; each piece is dispatched on its first 10 characters.
    ''' </summary>
    Public Overrides Sub GestisciEventiEntity(ByVal sender As System.Object, ByRef e As NTSEventArgs)
        Dim i As Integer = 0
        Dim oFrmInserimento As FRMCGLIQ3 = Nothing

        If IsMyThrowRemoteEvent() = False Then Exit Sub

        MyBase.GestisciEventiEntity(sender, e)

        Try
            ' A trimmed event string shorter than 10 characters cannot hold a full prefix, so
            ' nothing is dispatched.
            If e.TipoEvento.Trim.Length < 10 Then Exit Sub

            Dim aTipiEventi As String() = e.TipoEvento.Split("|")
            For i = 0 To aTipiEventi.Length - 1
                ' The 10-character key includes the colon. For example, "STATUSBAR:" taken from
                ' "STATUSBAR:Elaborazione" selects the first case. Pieces with any other prefix
                ' are ignored.
                Select Case aTipiEventi(i).Substring(0, 10)

                    Case "STATUSBAR:"
                        DirectCast(lbStatus, Label).Text = e.Message
                        ' Refresh repaints the form straight away instead of waiting for the
                        ' message loop, so the new status text appears at once.
                        Me.Refresh()

                    Case "SHOWFORM.:"
                        ' The dialog receives the same oCleLiqi instance through InitEntity, so it
                        ' works on the data this form is processing. ShowDialog blocks until the
                        ' user closes it.
                        oFrmInserimento = DirectCast(NTSNewFormModal("FRMCGLIQ3"), FRMCGLIQ3)
                        oFrmInserimento.Init(oMenu, Nothing, DittaCorrente, Nothing)
                        oFrmInserimento.InitEntity(oCleLiqi)
                        oFrmInserimento.ShowDialog()

                End Select
            Next

        Catch ex As Exception
            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            ' The dialog is disposed in Finally, so it is released even when ShowDialog or its
            ' setup throws.
            If Not oFrmInserimento Is Nothing Then
                oFrmInserimento.Dispose()
            End If
            oFrmInserimento = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' Each combo is bound to a two-column in-memory table. "cod" is the ValueMember, so
    ''' SelectedValue reads and writes these codes: LeggiDatiDitta sets "P", M/T/A and the period
    ''' codes through it.
    ''' </summary>
    Overridable Sub CaricaCombo()
        'M – Mensile - T – Trimestrale
        Dim oTable As DataTable
        Dim oTableTipiStampa As DataTable
        Dim oTablePeriodicita As DataTable
        Dim oTableT As DataTable
        Dim strRet As String

        Try
            oTablePeriodicita = New DataTable
            oTablePeriodicita.Columns.Add("cod", GetType(System.String))
            oTablePeriodicita.Columns.Add("val", GetType(System.String))

            oTablePeriodicita.Rows.Add(New Object() {"M", "Mensile"})
            oTablePeriodicita.Rows.Add(New Object() {"T", "Trimestrale"})
            oTablePeriodicita.Rows.Add(New Object() {"A", "Annuale"})

            ' AcceptChanges marks the added rows as unchanged, so the bound table starts with no
            ' pending edits.
            oTablePeriodicita.AcceptChanges()

            cbPeriodicita.DataSource = oTablePeriodicita
            cbPeriodicita.ValueMember = "cod"
            cbPeriodicita.DisplayMember = "val"

            oTableTipiStampa = New DataTable
            oTableTipiStampa.Columns.Add("cod", GetType(System.String))
            oTableTipiStampa.Columns.Add("val", GetType(System.String))

            oTableTipiStampa.Rows.Add(New Object() {"P", "Prova"})
            oTableTipiStampa.Rows.Add(New Object() {"D", "Definitiva"})
            oTableTipiStampa.Rows.Add(New Object() {"R", "Rielaborazione"})

            oTableTipiStampa.AcceptChanges()

            cbTipostampa.DataSource = oTableTipiStampa
            cbTipostampa.ValueMember = "cod"
            cbTipostampa.DisplayMember = "val"

            oTable = New DataTable
            oTable.Columns.Add("cod", GetType(System.String))
            oTable.Columns.Add("val", GetType(System.String))

            oTable.Rows.Add(New Object() {"1", "Gennaio"})
            oTable.Rows.Add(New Object() {"2", "Febbraio"})
            oTable.Rows.Add(New Object() {"3", "Marzo"})
            oTable.Rows.Add(New Object() {"4", "Aprile"})
            oTable.Rows.Add(New Object() {"5", "Maggio"})
            oTable.Rows.Add(New Object() {"6", "Giugno"})
            oTable.Rows.Add(New Object() {"7", "Luglio"})
            oTable.Rows.Add(New Object() {"8", "Agosto"})
            oTable.Rows.Add(New Object() {"9", "Settembre"})
            oTable.Rows.Add(New Object() {"10", "Ottobre"})
            oTable.Rows.Add(New Object() {"11", "Novembre"})
            oTable.Rows.Add(New Object() {"12", "Dicembre"})
            ' The monthly list has a thirteenth code, "13", for the December advance; the
            ' quarterly list uses "5" for the same entry.
            oTable.Rows.Add(New Object() {"13", "Acconto dicembre"})

            oTable.AcceptChanges()

            cbPeriodo.DataSource = oTable
            cbPeriodo.ValueMember = "cod"
            cbPeriodo.DisplayMember = "val"

            oTableT = New DataTable
            oTableT.Columns.Add("cod", GetType(System.String))
            oTableT.Columns.Add("val", GetType(System.String))

            ' Quarter codes 1–4 match the month ranges that LeggiDatiDitta maps from a month
            ' number. For example, month 5 maps to "2".
            oTableT.Rows.Add(New Object() {"1", "Gennaio-Febb-Marzo"})
            oTableT.Rows.Add(New Object() {"2", "Aprile-Maggio-Giugno"})
            oTableT.Rows.Add(New Object() {"3", "Luglio-Agosto-Sett."})
            oTableT.Rows.Add(New Object() {"4", "Ottobre-Novembre-Dic."})
            oTableT.Rows.Add(New Object() {"5", "Acconto dicembre"})
            oTableT.AcceptChanges()

            cbPeriodoT.DataSource = oTableT
            cbPeriodoT.ValueMember = "cod"
            cbPeriodoT.DisplayMember = "val"

        Catch ex As Exception
            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Overridable Sub InitControls()
        Dim i As Integer = 0
        Dim wTmp As Object
        Dim strRet As String

        ' The initialization bracket is opened here and closed at the end of the method. The
        ' closing call sits outside the Try, so it runs even if setting up a control fails.
        InitControlsBeginEndInit(Me, False)

        Try
            ' Glyph loading has its own empty Catch, so a missing image file does not stop the
            ' rest of the control setup.
            Try
                tlbStampa.GlyphPath = oApp.ChildImageDir & "\print.gif"
                tlbStampaVideo.GlyphPath = oApp.ChildImageDir & "\prnscreen.gif"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"

            Catch ex As Exception
            End Try
            tlbMain.NTSSetToolTip()


            cbPeriodo.NTSSetParam(oApp.Tr(Me, 128733959805145000, "Periodo da elaborare"))
            cbPeriodoT.NTSSetParam(oApp.Tr(Me, 128303676529090784, "Periodo da elaborare"))
            cbPeriodicita.NTSSetParam(oApp.Tr(Me, 128733959827297000, "Periodicità liquidazione"))
            ' The year field is configured with the bounds 1900 and 2099; edAnno.Text is converted
            ' with NTSCInt wherever the year is used.
            edAnno.NTSSetParam(oMenu, oApp.Tr(Me, 128303676529558784, "Anno liquidazione"), "0", 4, 1900, 2099)
            cbTipostampa.NTSSetParam(oApp.Tr(Me, 128303676530182784, "Tipo stampa"))

            ' All three heading options are set up with the same "S" parameter. Which one is
            ' checked is decided in LeggiDatiDitta from the company's stored code.
            optIntestazione2.NTSSetParam(oMenu, oApp.Tr(Me, 128303676530650784, "Registro già intestato e prenumerato"), "S")
            optIntestazione1.NTSSetParam(oMenu, oApp.Tr(Me, 128303676530806784, "Intestazione (registro già prenumerato)"), "S")
            optIntestazione0.NTSSetParam(oMenu, oApp.Tr(Me, 128733960113581000, "Intestazione e numerazione automatiche"), "S")
            ' The checkbox is given "S" and "N" as its two values.
            ckIvaDiGruppo.NTSSetParam(oMenu, oApp.Tr(Me, 128303676530962784, "Capogruppo"), "S", "N")
            opDittesel.NTSSetParam(oMenu, oApp.Tr(Me, 128303676531274784, "Selezione multipla"), "S")
            opDittacorrente.NTSSetParam(oMenu, oApp.Tr(Me, 128303676531430784, "Corrente"), "N")

            ckIvaCassaRilevatutto.NTSSetParam(oMenu, oApp.Tr(Me, 129956407556164566, "IVA di cassa: considera tutta l'IVA a credito/debito non ancora rilevata"), "S", "N")

            ' The script hook runs after the standard setup, so any changes it makes override the
            ' settings above.
            NTSScriptExec("InitControls", Me, wTmp)

        Catch ex As Exception
            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

        InitControlsBeginEndInit(Me, True)

    End Sub

    ''' <summary>
    ''' Picks the company to process and loads its settings. Closing the form is the way out when no
    ''' company is chosen or its data cannot be read. The method also runs from the change-company
    ''' button, so it must be repeatable on an open form.
    ''' </summary>
    Overridable Sub LeggiDatiDitta()
        Dim bOk As Boolean = False
        Dim intAnno As Integer
        Dim strIntestazione As String = ""
        Dim strCapogruppo As String = ""
        Dim strRet As String

        Try
            ' CambioDitta returns the chosen company and sets bAnagen and bOk through its ByRef
            ' arguments. An empty result means no company was chosen.
            DittaCorrente = oMenu.CambioDitta(oCallParams, DittaCorrente, "BNCGLIQI", "", Me.Moduli, Me.ModuliExt, Me.ModuliSup, Me.ModuliSupExt, Me.ModuliPtn, Me.ModuliPtnExt, bAnagen, bOk)
            If DittaCorrente = "" Then
                Me.Close()
                Exit Sub
            End If
            ' Unless both flags are true, processing is limited to the current company: the
            ' multi-company frame and the change-company button are hidden. Outside FRIENDLY mode
            ' the form is also narrowed to end just before fmNumerazioni.
            If Not bAnagen Or Not bOk Then
                opDittacorrente.Checked = True

                fmSelditte.Visible = False
                tlbCambioDitta.Enabled = False
                tlbCambioDitta.Visible = False
                If Not FRIENDLY Then
                    Me.MinimumSize = New Size(fmNumerazioni.Left - 2, Me.Height)
                    Me.Width = fmNumerazioni.Left - 2
                End If


            Else
                GctlSetVisEnab(fmSelditte, True)
                GctlSetVisEnab(tlbCambioDitta, True)

            End If
            ' The company data is read with the year currently in edAnno, which is the one set at
            ' load or left from the previous run. The caller's year from oCallParams is applied
            ' only afterwards.
            If oCleLiqi.LeggiDatiDitta(DittaCorrente, strIntestazione, NTSCInt(edAnno.Text), strCapogruppo) = False Then
                Me.Close()
                Exit Sub
            End If
            ' The value returned in strCapogruppo is used as the periodicity code for
            ' cbPeriodicita. Print type always resets to "P".
            cbPeriodicita.SelectedValue = strCapogruppo
            cbTipostampa.SelectedValue = "P"

            ' In FRIENDLY mode the heading is always automatic and the numbering frame is hidden,
            ' whatever the company stores.
            If FRIENDLY Then
                optIntestazione0.Checked = True
                Me.fmNumerazioni.Visible = False
            Else
                ' A stored code other than S, N or P leaves the heading options as they are.
                Select Case strIntestazione
                    Case "S"  ' Intestazione e numerazione automatiche
                        optIntestazione0.Checked = True
                    Case "N"  ' Registro già intestato e prenumerato
                        optIntestazione2.Checked = True
                    Case "P"  ' Intestazione (registro già prenumerato)
                        optIntestazione1.Checked = True
                End Select
            End If

            Me.Text = oMenu.SetCaptionDitt(DittaCorrente, Me.Text)

            ' strParam is split on ";": field 1 is the year and field 2 a month number. For
            ' example, "x;2024;5" sets the year to 2024 and month 5.
            If Not oCallParams Is Nothing Then
                Me.edAnno.Text = oCallParams.strParam.Split(";")(1)
                intAnno = NTSCInt(oCallParams.strParam.Split(";")(2))
                ' A month of 0 leaves both period combos unchanged. With periodicity "A", neither
                ' combo is touched.
                If intAnno <> 0 Then
                    ' settiamo la periodicita in funzione delle liquidazioni presenti nel db
                    If cbPeriodicita.SelectedValue = "M" Then
                        cbPeriodo.SelectedValue = intAnno.ToString
                    End If
                    If cbPeriodicita.SelectedValue = "T" Then
                        ' Months are grouped into quarters as 1–3→"1", 4–6→"2", 7–9→"3" and 10 or
                        ' more→"4", so month 13 also lands on "4". Month 5 gives "2".
                        If intAnno <= 3 Then
                            cbPeriodoT.SelectedValue = "1"
                        End If
                        If intAnno >= 4 And intAnno <= 6 Then
                            cbPeriodoT.SelectedValue = "2"
                        End If
                        If (intAnno >= 7) And (intAnno <= 9) Then
                            cbPeriodoT.SelectedValue = "3"
                        End If
                        If (intAnno >= 10) Then
                            cbPeriodoT.SelectedValue = "4"
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub


#End Region

#Region " Gestione Eventi base "

    Overridable Sub FRMCGLIQI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strRet As String

        Try
            ' CaricaCombo must run before InitControls and LeggiDatiDitta, because they configure
            ' the combos and set their SelectedValue.
            CaricaCombo()
            InitControls()
            edAnno.Text = DateTime.Now.Year.ToString
            DirectCast(lbStatus, Label).Text = ""
            ' Each table gets an instance ID reserved here, and FormClosing releases it with the
            ' same ID. TRAPIVA is requested twice, and the two IDs are kept in separate fields.
            lIILiqiva = oMenu.GetTblInstId("LIQIVA", False)
            lIITTProvent = oMenu.GetTblInstId("TTPROVENT", False)
            lIITTIncsosp = oMenu.GetTblInstId("TTINCSOSP", False)
            lIITrapiva = oMenu.GetTblInstId("TRAPIVA", False)
            lIITrapiva2 = oMenu.GetTblInstId("TRAPIVA", False)
            lIITtliqusat = oMenu.GetTblInstId("TTLIQUSAT", False)

            GctlSetRoules()

            ' FRIENDLY mode removes group processing and the company toolbar buttons. The checkbox
            ' is unchecked as well as hidden, so it cannot carry a stale value.
            If FRIENDLY Then
                ckIvaDiGruppo.Checked = False
                ckIvaDiGruppo.Visible = False

                tlbDatiDitta.Visible = False
                tlbCambioDitta.Visible = False

            End If

        Catch ex As Exception
            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Overridable Sub FRMCGLIQI_ActivatedFirst(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst

        Try
            ' Company data is read on first activation, after Load has bound the combos and set
            ' the year. The defaults are applied after that read.
            LeggiDatiDitta()

            GctlApplicaDefaultValue(False)

            ' If the year field still has focus, a TAB moves focus on to the next control.
            If Me.edAnno.ContainsFocus Then
                NTSSendKeys.SendWait(0, "{TAB}")
            End If

        Catch ex As Exception
            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    ''' <summary>
    ''' Releases every instance ID reserved at load, plus the REGRIEP IDs kept as a comma-separated
    ''' list in strlIIregriep.
    ''' </summary>
    Overridable Sub FRMCGLIQI_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim i As Integer = 0
        Dim aReg() As String = Nothing
        Dim strRet As String

        Try
            oMenu.ResetTblInstId("LIQIVA", False, lIILiqiva)
            aReg = Split(strlIIregriep, ",")
            For i = 0 To UBound(aReg)
                ' Empty items are skipped, so "3,,7" releases 3 and 7, and an empty list releases
                ' nothing.
                If aReg(i) <> "" Then oMenu.ResetTblInstId("REGRIEP", False, NTSCInt(aReg(i)))
            Next

            oMenu.ResetTblInstId("TTPROVENT", False, lIITTProvent)
            oMenu.ResetTblInstId("TTINCSOSP", False, lIITTIncsosp)
            oMenu.ResetTblInstId("TRAPIVA", False, lIITrapiva)
            oMenu.ResetTblInstId("TRAPIVA", False, lIITrapiva2)
            oMenu.ResetTblInstId("TTLIQUSAT", False, lIITtliqusat)

        Catch ex As Exception
            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Overridable Sub tlbStampa_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
        Try
            ' The print button passes 1 where the video-print button passes 0; both pass False as
            ' the second argument.
            Me.Stampa(1, False)

        Catch ex As Exception
            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
        Try
            Me.Stampa(0, False)

        Catch ex As Exception
            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Overridable Sub tlbPersCg_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPersCg.ItemClick
        Dim strRet As String

        Try
            ' Opens another child module for the current company.
            oMenu.RunChild("SytaVan", "FRMCGPECG", "", DittaCorrente, "", "BNCGPECG", Nothing, "", True, True)

        Catch ex As Exception
            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Overridable Sub tlbCambiaDitta_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCambioDitta.ItemClick
        Dim strRet As String

        Try
            ' Re-runs the full company read, which may close this form if no company is chosen.
            LeggiDatiDitta()

        Catch ex As Exception
            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Overridable Sub tlbDatiDitta_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDatiDitta.ItemClick
        Dim strRet As String

        Try
            oMenu.RunChild("SytaVan", "FRMCGDSDI", "", DittaCorrente, "", "BNCGDSDI", Nothing, "", True, True)
        Catch ex As Exception
            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Overridable Sub tlbVislog_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbVislog.ItemClick

        Try
            ' The log file is opened from the application directory in Notepad.
            NTSProcessStart("notepad", oApp.Dir & "\BSCGLIQI.log")

        Catch ex As Exception
            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Overridable Sub tlbEstromissioni_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEstromissioni.ItemClick
        Dim strRet As String
        Try
            oMenu.RunChild("BSCGESTR", "CLSCGESTR", "", DittaCorrente, "", "", Nothing, ".", True, True)
        Catch ex As Exception
            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Overridable Sub tlbLiquidazioni_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbLiquidazioni.ItemClick
        Dim strRet As String
        Try
            oMenu.RunChild("BSCGLIPE", "CLSCGLIPE", "", DittaCorrente, "", "", Nothing, ".", True, True)
        Catch ex As Exception
            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick

        ' Sending F1 triggers the standard help handling for the control that has focus.
        SendKeys.SendWait("{F1}")

    End Sub

    Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick

        Try
            Me.Close()

        Catch ex As Exception
            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Overridable Sub tlbImpostaStampante_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
        ' Printer setup is delegated to the menu object for this form.
        oMenu.ReportImposta(Me)
    End Sub


#End Region

#Region " Gestione Eventi Control "

    Overridable Sub opDittesel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opDittesel.CheckedChanged

        Try
            ' When multiple selection is chosen, the group checkbox is unchecked and disabled, so
            ' the two settings cannot both be active.
            If opDittesel.Checked = True Then
                GctlSetVisEnab(cmdSelditte, False)
                ckIvaDiGruppo.Checked = False
                ckIvaDiGruppo.Enabled = False
            End If

        Catch ex As Exception
            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Overridable Sub opDittacorrente_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opDittacorrente.CheckedChanged

        Try
            ' Choosing the current company disables the selection button and passes the group
            ' checkbox to GctlSetVisEnab with False.
            If opDittacorrente.Checked Then
                cmdSelditte.Enabled = False
                GctlSetVisEnab(ckIvaDiGruppo, False)
            End If

        Catch ex As Exception
            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Overridable Sub cmdSelditte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelditte.Click
        Dim oPathbook As New CLE__PATB

        Try
            ' strIn is cleared first, so a previous selection does not carry into the zoom. Its
            ' trimmed result becomes the list in strDitteDaElab.
            NTSZOOM.strIn = ""
            NTSZOOM.ZoomStrIn("ZOOMFXDI", Me.DittaCorrente, oPathbook)

            strDitteDaElab = NTSZOOM.strIn.Trim

        Catch ex As Exception
            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub


#End Region


    ''' <summary>
    ''' When the year changes, the periodicity for that year is reloaded into the combo. This
    ''' happens only for the current company; with multiple selection the combo is left as it is.
    ''' </summary>
    Overridable Sub edAnno_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAnno.ValidatedAndChanged
        Dim strPeriodicita As String = ""

        Try
            ' The guard skips the lookup while no entity is attached yet.
            If oCleLiqi Is Nothing Then Exit Sub
            If opDittacorrente.Checked Then
                oCleLiqi.GetPeriodicita(DittaCorrente, NTSCInt(edAnno.Text), strPeriodicita)
                cbPeriodicita.SelectedValue = strPeriodicita
            End If

        Catch ex As Exception
            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

End Class
