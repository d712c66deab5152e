' Builds a filter window whose visible tab, title and prefilled editors depend on the record type
' the caller passes in oCallParams.strTipo. Load fills the combos first, reads that type's field
' list into dttCampi with an extra "N.A." row, and binds the filter table to the grid. Only then
' does InitControls configure the editors, and saved settings and defaults are applied after it.
' The caller's strIntegr and strDescr seed the lead and opportunity editors before strIntegr is
' reset to "0". When bFlag1 is set, several editors are locked to fixed values and tab 5 is
' disabled; otherwise the company-selection frame is hidden.
Imports BRISCR
Imports BE__CZOO
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid
Imports DevExpress.XtraTab
Imports DevExpress.XtraEditors.Repository
Imports SytaVan.CLN__STD
Imports System.Data.SqlClient
Imports SytaVan.CLE__MENU_CODICI


Partial Public Class FRMCRHLFL
    Inherits FRM__CHIL

    ''' <summary>
    ''' Sets the label, length, value pair or lookup table of every filter editor. Load calls it
    ''' only after dttCampi is filled and the grid is bound, because the xx_nome column takes
    ''' dttCampi as its list.
    ''' </summary>
    Overridable Sub InitControls()

        Dim sError As String
        ' Opens the begin/end-init bracket. The closing call sits after the Try block, so it still
        ' runs when a setup call throws.
        InitControlsBeginEndInit(Me, False)
        Try
            ' Insert and delete are turned off, so the grid only ever shows the rows of the filter
            ' table built during Load.
            grvFiltri1.NTSSetParam(oMenu, oApp.Tr(Me, 128837521708726845, "Griglia filtri aggiuntivi"))
            grvFiltri1.NTSAllowDelete = False
            grvFiltri1.NTSAllowInsert = False
            ' The name column lists dttCampi, so the "." / "N.A." row that Load appends is offered
            ' as a choice beside the real fields.
            xx_nome.NTSSetParamCMB(oMenu, oApp.Tr(Me, 128491820088062000, "Nome hlflro"), dttCampi, "xx_nome", "cb_nomcampo")
            xx_valore.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128491820607854000, "Valore hlflro"), 0)
            xx_valore.NTSSetParamZoom("__")
            ' The checkbox stores "S" when checked and "N" when not; the status checkboxes further
            ' down use the same pair.
            ckOttimistico.NTSSetParam(oMenu, oApp.Tr(Me, 128491971441268500, "Ottimistico"), "S", "N")
            ' Editors for the same kind of key share one table number: 14 for the lead editors and
            ' the group-leader editor, 312 for opportunities, 74 for campaigns. A change to one of
            ' these must be mirrored in its siblings.
            edOppLead.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128847114916937000, "Lead"), 14)
            edCractLead.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128847163926415000, "Lead"), 14)
            edOffLead.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128847163935775000, "Lead"), 14)
            edCractOpportun.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128847115085573000, "Opportunità"), 312)
            edCractCampagna.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130033259589967410, "Campagna"), 74)
            edOffOpportun.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128847164024071000, "Opportunità"), 312)
            edOffCampagna.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130033259340606184, "Campagna"), 74)

            edLeadProv.NTSSetParam(oMenu, oApp.Tr(Me, 128847715486724000, "Provincia"), 3, True)
            edLeadCitta.NTSSetParam(oMenu, oApp.Tr(Me, 128847715486880000, "Città"), 50, True)
            edLeadSiglaric.NTSSetParam(oMenu, oApp.Tr(Me, 128847715487036000, "Sigla di ricerca"), 20, True)
            edLeadRagsoc.NTSSetParam(oMenu, oApp.Tr(Me, 128847715487192000, "Ragione sociale"), 50, True)
            cbLeadPrivacy.NTSSetParam(oApp.Tr(Me, 128847715487348000, "Privacy"))
            cbLeadInteressati.NTSSetParam(oApp.Tr(Me, 128847715488284000, "Interessati"))
            cbLeadContattati.NTSSetParam(oApp.Tr(Me, 128847715488596000, "Contattati"))
            edLeadContatto.NTSSetParam(oMenu, oApp.Tr(Me, 129189278512135305, "Contatto"), 0)
            cbLeadStatus.NTSSetParam(oApp.Tr(Me, 128847715488908000, "Status lead"))
            edLeadInlavoraz.NTSSetParam(oMenu, oApp.Tr(Me, 130033230964616135, "In lavorazione"), 255, True)
            edLeadOpnome.NTSSetParam(oMenu, oApp.Tr(Me, 129006876869599610, "Operatore proprietario del lead"), 20)
            cbLeadTipo.NTSSetParam(oApp.Tr(Me, 128847715489376000, "Tipo lead"))
            edLeadCampagna.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128847715489376001, "Campagna"), 74)
            edLeadCapogruppo.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128847715489376002, "Capogruppo"), 14)
            edLeadStatusComm.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128847715489376003, "Status Commerciale"), 361)


            edOppDataA.NTSSetParam(oMenu, oApp.Tr(Me, 128847715489532000, "A data opportunità"), False)
            edOppDataDa.NTSSetParam(oMenu, oApp.Tr(Me, 128847715489688000, "Da data opportunità"), False)
            edOppDataAcreaz.NTSSetParam(oMenu, oApp.Tr(Me, 130033254496224452, "A data creazione opportunità"), False)
            edOppDataDacreaz.NTSSetParam(oMenu, oApp.Tr(Me, 130033254507187017, "Da data creazione opportunità"), False)
            edOppOggetto.NTSSetParam(oMenu, oApp.Tr(Me, 128847715490000000, "Oggetto opportunità"), 255, True)
            edOppArticolo.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128847715490156000, "Articolo opportunità"), 1, True)
            edOppConcorrente.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130847715490156000, "Concorrente"), 133)
            ' There is one checkbox per opportunity status, so each status can be included or
            ' excluded on its own rather than picked from a single combo.
            ckOppoStatusD.NTSSetParam(oMenu, oApp.Tr(Me, 130138655444179872, "Da verificare"), "S", "N")
            ckOppoStatusA.NTSSetParam(oMenu, oApp.Tr(Me, 130138655458907000, "Aperto/da trattare"), "S", "N")
            ckOppoStatusO.NTSSetParam(oMenu, oApp.Tr(Me, 130138655475518966, "Sospeso/in attesa di risposta"), "S", "N")
            ckOppoStatusS.NTSSetParam(oMenu, oApp.Tr(Me, 130138655490714862, "Sospeso/da riprendere"), "S", "N")
            ckOppoStatusC.NTSSetParam(oMenu, oApp.Tr(Me, 130138655507483084, "Chiuso con successo"), "S", "N")
            ckOppoStatusZ.NTSSetParam(oMenu, oApp.Tr(Me, 130138655522493426, "Chiuso per abbandono"), "S", "N")
            edCractDtesecA.NTSSetParam(oMenu, oApp.Tr(Me, 128847715491248000, "A data esecuzione attività"), False)
            edCractDtesecDa.NTSSetParam(oMenu, oApp.Tr(Me, 128847715491404000, "Da data esecuzione attività"), False)
            edCractTipatt.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128847715491716000, "Tipo attività"), 268)
            edCractDtprevA.NTSSetParam(oMenu, oApp.Tr(Me, 128847715492028000, "A data prevista attività"), False)
            edCractDtprevDa.NTSSetParam(oMenu, oApp.Tr(Me, 128847715492184000, "Da data prevista attività"), False)
            edCractOggetto.NTSSetParam(oMenu, oApp.Tr(Me, 128847715492496000, "Oggetto attività"), 255, True)
            cbCractStatus.NTSSetParam(oApp.Tr(Me, 128847715493120000, "Status attività"))
            cbCractPartecipa.NTSSetParam(oApp.Tr(Me, 128910238189213285, "Partecipa"))
            cbOffChiuso.NTSSetParam(oApp.Tr(Me, 128847715493744000, "Offerta chiusa"))
            cbOffRifiutato.NTSSetParam(oApp.Tr(Me, 128847715493900000, "Offerta rifiutata"))
            cbOffAnnullato.NTSSetParam(oApp.Tr(Me, 128847715494056000, "Offerta annullata"))
            cbOffRilasciato.NTSSetParam(oApp.Tr(Me, 128847715494212000, "Offerta rilasciata"))
            cbOffConfermato.NTSSetParam(oApp.Tr(Me, 128847715494368000, "Offerta confermata"))
            cbOffEvaso.NTSSetParam(oApp.Tr(Me, 128847715494524000, "Offerta evasa"))
            edOffDtscadA.NTSSetParam(oMenu, oApp.Tr(Me, 128847715498112000, "A data scadenza offerta"), False)
            edOffDtscadDa.NTSSetParam(oMenu, oApp.Tr(Me, 128847715498268000, "Da data scadenza offerta"), False)
            edOffDtoffA.NTSSetParam(oMenu, oApp.Tr(Me, 128847715498736000, "A data offerta"), False)
            edOffDtoffDa.NTSSetParam(oMenu, oApp.Tr(Me, 128847715498892000, "Da data offerta"), False)
            edOffOggetto.NTSSetParam(oMenu, oApp.Tr(Me, 128847715499204000, "Oggetto offerta"), 255, True)

            ' Both option buttons carry the value "S", and the choice between them is shown only
            ' when bFlag1 is off.
            opCorrente.NTSSetParam(oMenu, oApp.Tr(Me, 130046200260966951, "Corrente"), "S")
            opMultiditta.NTSSetParam(oMenu, oApp.Tr(Me, 130046200416083976, "Multiditta"), "S")

            edPersStatus.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130505741231926258, "Status commerciale"), 361)
            edPersProv.NTSSetParam(oMenu, oApp.Tr(Me, 130505741232080940, "Provincia"), 2, True)
            edPersCitta.NTSSetParam(oMenu, oApp.Tr(Me, 130505741232235618, "Città"), 50, True)
            edPersCAP.NTSSetParam(oMenu, oApp.Tr(Me, 130505741232390300, "CAP"), 9, True)
            edPersFax.NTSSetParam(oMenu, oApp.Tr(Me, 130505741232544978, "Fax"), 18, True)
            edPersEmail.NTSSetParam(oMenu, oApp.Tr(Me, 130505741232699656, "Email"), 100, True)
            edPersCellulare.NTSSetParam(oMenu, oApp.Tr(Me, 130505741233473061, "Cellulare"), 18, True)
            edPersTelefono.NTSSetParam(oMenu, oApp.Tr(Me, 130505741233782420, "Telefono"), 18, True)
            edPersReparto.NTSSetParam(oMenu, oApp.Tr(Me, 130505741234246458, "Reparto"), 30, True)
            edPersDivisione.NTSSetParam(oMenu, oApp.Tr(Me, 130505741234555818, "Divisione"), 30, True)
            edPersSede.NTSSetParam(oMenu, oApp.Tr(Me, 130505741234865177, "Sede"), 30, True)
            edPersCognome.NTSSetParam(oMenu, oApp.Tr(Me, 130505741235174537, "Cognome"), 30, True)
            edPersRuolo.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130505741235638574, "Ruolo"), 249, True)
            edPersNome.NTSSetParam(oMenu, oApp.Tr(Me, 130505741235947934, "Nome"), 20, True)

            ' The operator zoom is attached after the editor's basic parameters were set earlier
            ' in this method.
            edLeadOpnome.NTSSetParamZoom("ZOOMOPERAT")

            ' The script hook runs last, so a script sees every editor already configured and can
            ' override any of these settings.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            ' On an error the remaining setup calls are skipped, and the error is passed to
            ' GestError.
            sError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub
    ''' <summary>
    ''' Order matters here: combos are filled first, then the field list is read, then the grid is
    ''' bound, then InitControls runs, and settings and defaults come after that. If the field list
    ''' cannot be read, the form closes before any of the later steps run.
    ''' </summary>
    Public Overridable Sub FRMCRHLFL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim sError As String
        Dim i As Integer

        Try
            CaricaCombo() '23/02/2010 Spostato qua xchè la chiamata alla recentionStartup (se attivata ha bisogno che siano caricate le combo)
            ' The caller's parameter object is marked before anything else reads it.
            oCallParams.CANCELZOOM = True
            ' OPPORTUN seeds only the lead, while CRACT and TESTOFF also seed the opportunity from
            ' strDescr. LEADS and ORGANIG take nothing from the caller.
            Select Case oCallParams.strTipo
                Case "OPPORTUN"
                    edOppLead.Text = oCallParams.strIntegr
                Case "CRACT"
                    edCractLead.Text = oCallParams.strIntegr
                    edCractOpportun.Text = oCallParams.strDescr
                Case "TESTOFF"
                    edOffLead.Text = oCallParams.strIntegr
                    edOffOpportun.Text = oCallParams.strDescr
            End Select
            ' The caller's key is cleared once copied, so anything reading strIntegr afterwards
            ' gets "0", not the lead code.
            oCallParams.strIntegr = "0"
            ' The field list for this record type fills dttCampi, which later feeds the name
            ' column of the filter grid.
            If Not CType(oMenu.oCleComm, CLELBMENU).LeggiCampiPerHlvl(oCallParams.strTipo, dttCampi) Then
                Me.Close()
                Exit Sub
            End If
            '06/10/14 Abilito switch per filtri con NA
            dttCampi.Rows.Add(New Object() {".", "N.A.", 0, 0, ""})
            ' Accepting the change makes the added row count as original data rather than a
            ' pending insertion.
            dttCampi.AcceptChanges()
            'Creazione datatable filtri
            CreaDatatableFiltri()
            '..preparo i DataSources
            dcFiltri1.DataSource = dsFiltri.Tables("FILTRI1")
            ' The dataset's changes are accepted before the grid is bound, so the filter rows
            ' start with no pending edits.
            dsFiltri.AcceptChanges()
            '.. e le griglie
            grFiltri1.DataSource = dcFiltri1


            'Inizializzazione componenti
            InitControls()

            ' 10/01/06 - memorizzazione flag ottimistico x disabilitare autoattivazione del campo nella impostazione predefinita
            ckOttimistico.Checked = CBool(oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "Ottimistico", "0", " ", "0"))

            'Impostazione proprietà controlli
            GctlSetRoules()

            'Impostazione valori default campi
            GctlApplicaDefaultValue(False)

            'Ripristino visibilità tabs
            Me.tsFiltri.SelectedTabPageIndex = 0
            ' Drops any title text before " <" so that prefixing the type title does not pile up.
            ' For example, "Filtri <Ditta>" gives i = 6 and becomes " <Ditta>", then "FILTRI LEADS
            ' <Ditta>". Without " <" the whole title is kept.
            i = Me.Text.IndexOf(" <")
            If i > -1 Then
                Me.Text = Me.Text.Substring(i)
            End If
            ' Each known type hides the other four of tabs 0 to 4 and leaves tab 5 untouched. An
            ' unrecognised type leaves every tab visible and the title without a prefix.
            Select Case (oCallParams.strTipo)
                Case "LEADS"
                    Me.tsFiltri.TabPages(1).Visible = False
                    Me.tsFiltri.TabPages(2).Visible = False
                    Me.tsFiltri.TabPages(3).Visible = False
                    Me.tsFiltri.TabPages(4).Visible = False
                    Me.Text = oApp.Tr(Me, 128847123885417000, "FILTRI LEADS") & Me.Text
                Case "OPPORTUN"
                    Me.tsFiltri.TabPages(0).Visible = False
                    Me.tsFiltri.TabPages(2).Visible = False
                    Me.tsFiltri.TabPages(3).Visible = False
                    Me.tsFiltri.TabPages(4).Visible = False
                    Me.Text = oApp.Tr(Me, 128847124297545000, "FILTRI OPPORTUNITA'") & Me.Text
                Case "CRACT"
                    Me.tsFiltri.TabPages(0).Visible = False
                    Me.tsFiltri.TabPages(1).Visible = False
                    Me.tsFiltri.TabPages(3).Visible = False
                    Me.tsFiltri.TabPages(4).Visible = False
                    Me.Text = oApp.Tr(Me, 128847124309401000, "FILTRI ATTIVITA'") & Me.Text
                Case "TESTOFF"
                    Me.tsFiltri.TabPages(0).Visible = False
                    Me.tsFiltri.TabPages(1).Visible = False
                    Me.tsFiltri.TabPages(2).Visible = False
                    Me.tsFiltri.TabPages(4).Visible = False
                    Me.Text = oApp.Tr(Me, 128847124325313000, "FILTRI OFFERTE") & Me.Text
                Case "ORGANIG"
                    Me.tsFiltri.TabPages(0).Visible = False
                    Me.tsFiltri.TabPages(1).Visible = False
                    Me.tsFiltri.TabPages(2).Visible = False
                    Me.tsFiltri.TabPages(3).Visible = False
                    Me.Text = oApp.Tr(Me, 130505169045520116, "FILTRI PERSONE") & Me.Text
            End Select


            'CaricamentoSubito ricerca x tipo di dati
            'Impostazione Ditta singola - Pannello ricerca predefinito
            If oMenu.GetSettingBusDitt(Me.DittaCorrente, "BSCRHLFL", "OPZIONI", ".", "CaricaRecentSubito", "0", " ", "0") Then
                CaricaRecent() '23/02/2010 Spostato in ...load
            End If

            ' When bFlag1 is set, the lead selection and the article, activity-type, opportunity
            ' and campaign editors are disabled. They are forced to "" or "0", so these filters
            ' cannot narrow the search.
            If oCallParams.bFlag1 Then
                'Lancio da strumenti di vendita. No multiditta
                Me.cmdSelLeads.Enabled = False
                ' The article is cleared to an empty string, while the other locked editors below
                ' get "0".
                Me.edOppArticolo.Enabled = False
                Me.edOppArticolo.Text = ""
                Me.edCractTipatt.Enabled = False
                Me.edCractTipatt.Text = "0"
                Me.edCractOpportun.Enabled = False
                Me.edCractOpportun.Text = "0"
                Me.edOffOpportun.Enabled = False
                Me.edOffOpportun.Text = "0"

                Me.edCractCampagna.Enabled = False
                Me.edCractCampagna.Text = "0"
                Me.edOffCampagna.Enabled = False
                Me.edOffCampagna.Text = "0"

                ' Tab 5 is disabled rather than hidden, through the NTSTabPage cast that exposes
                ' Enable.
                CType(Me.tsFiltri.TabPages(5), NTSTabPage).Enable = False
            Else
                'Lancio da strumenti di vendita. No multiditta
                Me.fmSelezioneDitta.Visible = False
            End If

            ' This runs after the other tabs are hidden, so the selected page is the one tab left
            ' visible for the type. It replaces the index 0 chosen earlier; for an unknown type
            ' that index 0 stays.
            Select Case oCallParams.strTipo
                Case "LEADS"
                    Me.tsFiltri.SelectedTabPageIndex = 0
                Case "OPPORTUN"
                    Me.tsFiltri.SelectedTabPageIndex = 1
                Case "CRACT"
                    Me.tsFiltri.SelectedTabPageIndex = 2
                Case "TESTOFF"
                    Me.tsFiltri.SelectedTabPageIndex = 3
                Case "ORGANIG"
                    Me.tsFiltri.SelectedTabPageIndex = 4
            End Select

        Catch ex As Exception
            sError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only on the form's first activation.
    ''' </summary>
    Public Overridable Sub FRMCRHLFL_ActivatedFirst(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ActivatedFirst
        Try
            ' A single Tab keystroke moves focus from the initially focused control to the next
            ' one in tab order.
            NTSSendKeys.SendWait(0, "{TAB}")
        Catch ex As Exception
            Dim sError As String
            sError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
End Class
