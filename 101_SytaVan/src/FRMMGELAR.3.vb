' Drives a price-list processing form: it configures the input controls, fills them with starting
' values and saved options, then hands every field to the business object oCleElar when the user
' runs the processing. Load calls InitControls before applying defaults, so each control has its
' format and range before any text is written to it. oCleElar is shared state throughout: Load
' sets its rounding and option flags, the selection step sets bSeleziona and its filter strings,
' Elabora may extend those filters with an article-list clause, and FormClosing reads bElabInCorso
' to block closing during a run.
Imports SytaVan.CLN__STD


Partial Public Class FRMMGELAR
    Inherits FRM__CHIL

    Overridable Sub InitControls()

        ' Called with False here and with True after the Try block, so the closing call runs even
        ' when setup raises an error.
        InitControlsBeginEndInit(Me, False)
        Try

            ' A failure loading any toolbar image is swallowed, so a missing image file does not
            ' stop the remaining control setup.
            Try
                tlbElabora.GlyphPath = oApp.ChildImageDir & "\elabora.gif"
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch ex As Exception
            End Try

            tlbMain.NTSSetToolTip()
            ckElaborazione.NTSSetParam(oMenu, oApp.Tr(Me, 128685557583999205, "&Elaborazione automatica"), "S", "N")
            ckAggiungiIVA.NTSSetParam(oMenu, oApp.Tr(Me, 128685557584155495, "Aggiungi l'IVA al valore del listino di partenza"), "S", "N") 'Aggiunto 15/07/2021
            ' The two surcharge boxes and the percentage box accept -999 to 999, so negative
            ' values, meaning decreases, are allowed.
            edRicar2.NTSSetParam(oMenu, oApp.Tr(Me, 128685557584468075, "+"), oApp.FormatImporti, 5, -999, 999)
            cbAppMis.NTSSetParam(oApp.Tr(Me, 128685557584780655, "Valore di incremento"))
            ' The value field uses the price format from oCleElar.TrovaFmtPrz(0) rather than the
            ' generic amount format, so it shows as many decimals as unit prices.
            edValore.NTSSetParam(oMenu, oApp.Tr(Me, 128685557584936945, "Valore di incremento"), oCleElar.TrovaFmtPrz(0), 12, -999999999999D, 999999999999D)
            edRicar1.NTSSetParam(oMenu, oApp.Tr(Me, 128685557585249525, "Percentuale di incremento"), oApp.FormatImporti, 5, -999, 999)
            edArrotond.NTSSetParam(oMenu, oApp.Tr(Me, 128685557585562105, "Arrotondamento di default"), oApp.FormatTempi, 7, -1000000, 1000000)
            opScorporaIva.NTSSetParam(oMenu, oApp.Tr(Me, 128685557585874685, "Scorpora Iva"), "S")
            opRicarico.NTSSetParam(oMenu, oApp.Tr(Me, 128685557586030975, "Ri&carico/Margine"), "S")
            opValore.NTSSetParam(oMenu, oApp.Tr(Me, 128685557586187265, "&Valore"), "S")
            opPercentuale.NTSSetParam(oMenu, oApp.Tr(Me, 128685557586343555, "&Percentuale"), "S")
            ckAggiornalistini.NTSSetParam(oMenu, oApp.Tr(Me, 128770929105589315, "&Aggiorna listini dal 2 all' 8"), "S", "N")
            edCodlavOut.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128685557586499845, "Lavorazione"), Tabelle.Lavorazioni)
            edScadprom.NTSSetParam(oMenu, oApp.Tr(Me, 128685557586968715, "Data scad. promoz."), False)
            edCodtpro.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128685557587281295, "Codice promozione"), Tabelle.promozioni)
            edCambioelab.NTSSetParam(oMenu, oApp.Tr(Me, 128685557587750165, "Cambio"), "#,##0.000000000", 9, 0.000000000, 999999999)
            edValelab.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128685557588062745, "Valuta"), Tabelle.ValutePerLis)
            edListelab.NTSSetParam(oMenu, oApp.Tr(Me, 128685557588531615, "Lista selezionata articoli"), "0", 4, 0, 9999)
            opQualsiasiFase.NTSSetParam(oMenu, oApp.Tr(Me, 128685557588687905, "Qualsiasi fase"), "S")
            opSoloFase.NTSSetParam(oMenu, oApp.Tr(Me, 128685557588844195, "Solo fase"), "S")
            opUltimaFase.NTSSetParam(oMenu, oApp.Tr(Me, 128685557589000485, "Solo ultima fase"), "S")
            edFase.NTSSetParam(oMenu, oApp.Tr(Me, 128685557589625645, "Fase"), "0", 4, 0, 9999)
            edCodlavo.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128685557589781935, "Lavorazione"), Tabelle.Lavorazioni)
            edCambiopar.NTSSetParam(oMenu, oApp.Tr(Me, 128685557590250805, "Cambio"), "#,##0.000000000", 9, 0.000000000, 999999999)
            edValpar.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128685557590563385, "Valuta"), Tabelle.ValutePerLis)
            ' The lower bound is -2 rather than 0, so the starting list field also accepts the
            ' values -2 and -1.
            edListpar.NTSSetParam(oMenu, oApp.Tr(Me, 128685557591032255, "Listino di partenza"), "0", 4, -2, 9999)
            edDatagg.NTSSetParam(oMenu, oApp.Tr(Me, 128685557591344835, "Data inizio validità"), False)
            edDataListinoRiferim.NTSSetParam(oMenu, oApp.Tr(Me, 130687314245051152, "Data listini di riferimento"), False)
            edConto.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128685557591813705, "Conto"), Tabelle.Clienti)
            opGenericoDaFornitori.NTSSetParam(oMenu, oApp.Tr(Me, 128685557592282575, "Aggiorna/crea listino generico da listino Fornitori"), "S")
            opGenericoDaClienti.NTSSetParam(oMenu, oApp.Tr(Me, 128685557592438865, "Aggiorna/crea listino generico da listino Clienti"), "S")
            opFornitori.NTSSetParam(oMenu, oApp.Tr(Me, 128685557592595155, "Aggiorna/crea listino speciale F&ornitori"), "S")
            opClienti.NTSSetParam(oMenu, oApp.Tr(Me, 128685557592751445, "Aggiorna/crea listino speciale C&lienti"), "S")
            opGenerico.NTSSetParam(oMenu, oApp.Tr(Me, 128685557592907735, "Ag&giorna/crea listino generico"), "S")
            ckNetto.NTSSetParam(oMenu, oApp.Tr(Me, 129441353801675778, "Netto sconti spec. clienti/forn."), "S", "N")
            ckVisRisultati.NTSSetParam(oMenu, oApp.Tr(Me, 129441353801831988, "Visualizza risultati"), "S", "N")
            edPromo.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129441353806830708, "Promozione"), Tabelle.promozioni)
            opPromoSpecifica.NTSSetParam(oMenu, oApp.Tr(Me, 129441353806986918, "Listini con codice promozione"), "S")
            opTuttePromo.NTSSetParam(oMenu, oApp.Tr(Me, 129441353807143128, "Tutti i listini in promozione"), "T")
            opNoPromo.NTSSetParam(oMenu, oApp.Tr(Me, 129441353807299338, "Listini non in promozione"), "N")
            edCodlsar.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130384849288417725, "lista selezionata articoli"), Tabelle.LstSelArt)
            'Parametri tabella destinazione diversa.
            edCoddest.NTSSetParam(oMenu, oApp.Tr(Me, 129048472787388675, "Destinazione diversa"), "0", 9, -1, 999999999)
            edCoddest.NTSSetParamZoom("ZOOMDESTDIV")
            ' Links the destination box to the account box, so the destination lookup depends on
            ' the account entered in edConto.
            edCoddest.CliePerDestdiv = edConto
            ckScontiDaCondComm.NTSSetParam(oMenu, oApp.Tr(Me, 130876565666111086, "Applico Priorità Sconti Clienti/Fornitori"), "S", "N") 'Aggiunto 15/04/2019


            'Abilito la gestione dell'apertura automatica della zoom, se nll'utente non sa quali condizioni ci sono, e' in difficolta
            CType(edConto, NTSTextBox).NTSForzaVisZoom = True

            ' Runs after every control is configured, so a custom script sees, and can change, the
            ' final setup.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch eEx As Exception
            Dim strErr As String = CLN__STD.GestError(eEx, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        InitControlsBeginEndInit(Me, True)

    End Sub

    Overridable Sub FRMMGELAR_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        Try

            ' InitControls must run first, because the Text assignments below rely on the formats
            ' and ranges it sets.
            Call InitControls()
            CaricaCombo()
            strProntoMess = oApp.Tr(Me, 130421081986546402, "Pronto.")
            ' The stored option is a string; the default "0" gives False through CBool, so zero
            ' prices are not updated unless the setting says otherwise.
            oCleElar.bAggPrezzi0 = CBool(oMenu.GetSettingBus("BSMGELAR", "OPZIONI", ".", "AggiornaPrezzi0", "0", " ", "0"))
            ' Upper-cased so a lower-case stored value compares like the default "E".
            oCleElar.strTipoArro = UCase(oMenu.GetSettingBus("BSMGELAR", "OPZIONI", ".", "TipoArrotondamento", "E", " ", "E"))
            edConto.Text = "0"
            lbXx_Conto.Text = ""
            ' The destination starts at -1 and disabled, alongside account 0.
            edCoddest.Text = "-1"
            lbDescoddest.Text = ""
            edCoddest.Enabled = False
            edDatagg.Text = NTSCDate(Now).ToShortDateString
            edDataListinoRiferim.Text = NTSCDate(Now).ToShortDateString
            edListpar.Text = "1"
            edValpar.Text = "0"
            lbXx_Valpar.Text = ""
            edCambiopar.Text = "1"
            edCambiopar.Enabled = False
            edListelab.Text = "1"
            ckAggiornalistini.Checked = False
            edValelab.Text = "0"
            lbXx_Valelab.Text = ""
            edCambioelab.Text = "1"
            edCambioelab.Enabled = False
            edCodtpro.Text = "0"
            lbXx_Codtpro.Text = ""
            ' The promotion expiry gets a fixed far-future default and stays disabled until other
            ' code enables it.
            edScadprom.Text = IntSetDate("31/12/2099")
            edScadprom.Enabled = False
            edCodlavo.Text = "0"
            edFase.Text = "0"
            edCodlavOut.Text = "0"
            lbXx_Codlavo.Text = ""

            ' Preset first so it survives when TrovaNdecSuPrzUn returns a count outside 0 to 4;
            ' for example, 3 unit-price decimals give a rounding step of "0,001", written with a
            ' comma.
            oCleElar.strArroPrx = "0,01"
            Select Case oMenu.TrovaNdecSuPrzUn(0)
                Case 0 : oCleElar.strArroPrx = "1"
                Case 1 : oCleElar.strArroPrx = "0,1"
                Case 2 : oCleElar.strArroPrx = "0,01"
                Case 3 : oCleElar.strArroPrx = "0,001"
                Case 4 : oCleElar.strArroPrx = "0,0001"
            End Select
            edArrotond.Text = NTSCStr(oCleElar.strArroPrx)

            edRicar1.Text = "0"
            edRicar2.Text = "0"
            edValore.Text = "0"
            ' The form starts in percentage mode: the value field and its label are disabled, and
            ' cbAppMis is preset to "P".
            edValore.Enabled = False
            edValore.TabStop = False
            lbValore.Enabled = False
            lbConto.Enabled = False
            lbAppMis.Enabled = False
            cbAppMis.Enabled = False
            cbAppMis.SelectedValue = "P"
            edConto.Enabled = False
            ' Reads back the "-1" or "0" string written at closing; CBool("-1") is True, so the
            ' box starts checked when nothing has been saved.
            ckVisRisultati.Checked = CBool(oMenu.GetSettingBus("BSMGELAR", "RECENT", ".", "VisRisultati", "-1", " ", "-1"))
            ckNetto.Enabled = False
            ckNetto.Checked = False

            'Imposto la visualizzazione della falg di attivazione degli sconti da condizioni commerciali.L'attivazione della flag e 
            'delle relative gestioni è subordinata al consenso dell'utente in fase di aggiornamento della base dati.
            AbilitaDisabilitaScontiDaCondComm(False)

            ' Starting with no selection means the first Elabora asks the user to select articles
            ' unless an article list is entered.
            oCleElar.bSeleziona = False

            lbStatus.Text = strProntoMess

            ' Runs after all hard-coded values, so any defaults GctlApplicaDefaultValue applies
            ' take precedence over those set above.
            GctlSetRoules()

            GctlApplicaDefaultValue(False)

        Catch eEx As Exception
            Dim strErr As String = CLN__STD.GestError(eEx, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Overridable Sub FRMMGELAR_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing

        Try

            ' Cancelling only stops the close; the VisRisultati setting below is saved even when
            ' the close is blocked.
            If oCleElar.bElabInCorso Then e.Cancel = True
            oMenu.SaveSettingBus("BSMGELAR", "RECENT", ".", "VisRisultati", NTSCStr(IIf(ckVisRisultati.Checked, "-1", "0")), " ", "NS.", "...", "...")

        Catch eEx As Exception
            Dim strErr As String = CLN__STD.GestError(eEx, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Overridable Sub tlbElabora_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbElabora.ItemClick
        Dim Result As DialogResult
        Dim strWhere As String = ""

        Try
            ' Commits the pending value of the focused control, so the fields read below hold what
            ' the user last typed.
            ValidaLastControl()

            'Se non è stato selezionato niente, chiedo se selezionare gli articoli
            If Not oCleElar.bSeleziona And NTSCInt(edCodlsar.Text) = 0 Then
                Result = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128674290993239085, _
                                                     "Attenzione!" & vbCrLf & _
                                                     "Non sono stati selezionati gli articoli e non è stata indicata una lista selezionata." & vbCrLf & _
                                                     "Selezionarli ora?"))
                If Result = DialogResult.Yes Then
                    cmdSeleziona_Click(Me, Nothing)
                    If Not oCleElar.bSeleziona Then Exit Sub
                Else
                    Exit Sub
                End If
            End If

            If NTSCInt(edCodlsar.Text) <> 0 Then

                ' With an article list but no manual selection, any filters left from earlier are
                ' discarded, so only the list clause filters the run.
                If Not oCleElar.bSeleziona Then
                    oCleElar.strWhereFiar = ""
                    oCleElar.strAdocQuery = ""
                End If

                'Ci sono casi in cui sono string vuote, ma il campo e' nullable, percio' me le ritrovo a NULL nella query, col keyword NULL ..le gestisco:
                If oCleElar.strWhereFiar = Nothing Then oCleElar.strWhereFiar = ""
                If oCleElar.strAdocQuery = Nothing Then oCleElar.strAdocQuery = ""

                ' The prefix depends on whether a filter already exists: an empty filter gets "
                ' AND ", otherwise "§". The clause builds an "article.phase" key, for example
                ' article ABC in phase 0 gives "ABC.0", and keeps only keys found in listsar for
                ' the current company and list number.
                strWhere = IIf(oCleElar.strWhereFiar.Trim <> "", "§", " AND ").ToString & _
                             "CAST(lc_codart AS VARCHAR(" & CodartMaxLen & ")) + '.' + CAST(lc_fase AS VARCHAR(4)) IN " & _
                                "(SELECT CAST(lsa_codart AS VARCHAR(" & CodartMaxLen & ")) + '.' + CAST(lsa_fase AS VARCHAR(4)) " & _
                                "FROM listsar WHERE codditt = " & CStrSQL(DittaCorrente) & _
                                " AND lsa_codlsar = " & NTSCInt(edCodlsar.Text) & ")"

                oCleElar.strWhereFiar &= strWhere
                ' The query text is extended only when it already holds something, while the
                ' filter string is always extended.
                If oCleElar.strAdocQuery.Trim <> "" Then oCleElar.strAdocQuery &= strWhere

            End If

            ' The form passes raw field text and check states, and ElaboraEx's Boolean result
            ' chooses between the completion message and the failure message.
            If oCleElar.ElaboraEx(NTSCInt(cbTipoElaborazione.SelectedValue), edConto.Text, edCodlavo.Text, edValpar.Text, edDatagg.Text, _
                                  edFase.Text, edListpar.Text, opUltimaFase.Checked, opSoloFase.Checked, edListelab.Text, opQualsiasiFase.Checked, _
                                  edValelab.Text, edCodtpro.Text, edCodlavOut.Text, edScadprom.Text, ckAggiornalistini.Checked, _
                                  opValore.Checked, cbAppMis.SelectedValue, ckElaborazione.Checked, _
                                  ckVisRisultati.Checked, ckAggiungiIVA.Checked, edValore.Text, edCambioelab.Text, edCambiopar.Text, _
                                  edRicar1.Text, edRicar2.Text, opPercentuale.Checked, opRicarico.Checked, opScorporaIva.Checked, _
                                  edArrotond.Text, dsElar, ckNetto.Checked, NTSCInt(edCoddest.Text), _
                                  edDataListinoRiferim.Text) Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128551610678125000, "Elaborazione completata regolarmente."))
            Else
                oApp.MsgBoxErr(oApp.Tr(Me, 128551610937343750, "Elaborazione non riuscita."))
            End If

            ' The status is reset after both outcomes, but not when an exception skips to the
            ' handler.
            lbStatus.Text = strProntoMess

        Catch eEx As Exception
            Dim strErr As String = CLN__STD.GestError(eEx, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim oCtrl As Control
        Dim oPaTb As CLE__PATB

        Try

            ' Returns Nothing when no control can be zoomed, and then nothing is opened.
            oCtrl = NTSFindControlForZoom()

            If oCtrl Is Nothing Then Exit Sub

            oPaTb = New CLE__PATB

            If edConto.Focused Then
                SetFastZoom(edConto.Text, oPaTb)

                NTSZOOM.strIn = NTSCStr(edConto.Text)
                ' Processing types 2, 4 and 6 open the account lookup on "C" accounts, and 3, 5
                ' and 7 on "F" accounts; any other type leaves strTipo as the new CLE__PATB had
                ' it.
                Select Case NTSCInt(cbTipoElaborazione.SelectedValue)
                    Case 2, 4, 6 : oPaTb.strTipo = "C"
                    Case 3, 5, 7 : oPaTb.strTipo = "F"
                End Select

                NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, oPaTb)

                ' The result is written back through NTSTextDB only when the lookup changed the
                ' value, so an unchanged value is not reassigned.
                If edConto.Text <> NTSZOOM.strIn Then
                    CType(edConto, NTSTextBox).NTSTextDB = NTSZOOM.strIn
                End If

            ElseIf edCoddest.Focused Then

                SetFastZoom(edCoddest.Text, oPaTb)

                NTSZOOM.strIn = CStr(edCoddest.Text)

                ' Passes the current account number in lContoCF along with the destination lookup.
                oPaTb.lContoCF = NTSCInt(edConto.Text)
                NTSZOOM.ZoomStrIn("ZOOMDESTDIV", DittaCorrente, oPaTb)

                If edCoddest.Text <> NTSZOOM.strIn Then
                    CType(edCoddest, NTSTextBox).NTSTextDB = NTSZOOM.strIn
                End If

            Else
                ' Every other control uses the standard lookup for its own setup.
                NTSCallStandardZoom()

            End If

        Catch eEx As Exception
            Dim strErr As String = CLN__STD.GestError(eEx, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Sends F1 to the form, so help goes through the same handling as the user pressing the
        ' key.
        SendKeys.SendWait("{F1}")
    End Sub

    Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        ' Closing runs FRMMGELAR_FormClosing, so the exit button is also blocked while processing
        ' is in progress.
        Me.Close()
    End Sub


End Class
