' Collects the filters for a set of bank and treasury reports, hands them to the entity held in
' oCleStte for processing, and then prints the result through the report engine or shows it in a
' grid form. Init creates and initialises the entity, Load sets up the controls and reserves an
' instance id in TTSTTFTE, and the first activation picks the company. Each report option
' refreshes which filters are editable through AbilitaDisabilitaControlli. Stampa and the grid
' button turn the checked option into a report type, run Elabora, and then read what it produced,
' partly through the reserved instance id, which is released again on close and after some prints.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__STR
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__BASN
Imports SytaVan.CLES_BTCH


Partial Public Class FRMTFSTTE
    Inherits SytaVan.FRM__CHIL

#Region ""
   ''' <summary>
   ''' These six values are passed to oMenu.CambioDitta in LeggiDatiDitta. Nothing in this form
   ''' assigns them, so they keep their initial values: 0 for all of them except ModuliSup, which is
   ''' 1024.
   ''' </summary>
   Private Moduli_P     As Integer = 0
   Public ReadOnly Property Moduli As Integer
      Get
         Moduli = Moduli_P
      End Get
   End Property
   Private ModuliExt_P  As Integer = 0
   Public ReadOnly Property ModuliExt As Integer
      Get
         ModuliExt = ModuliExt_P
      End Get
   End Property
   Private ModuliSup_P     As Integer = 1024
   Public ReadOnly Property ModuliSup As Integer
      Get
         ModuliSup = ModuliSup_P
      End Get
   End Property
   Private ModuliSupExt_P  As Integer = 0
   Public ReadOnly Property ModuliSupExt As Integer
      Get
         ModuliSupExt = ModuliSupExt_P
      End Get
   End Property

   Private ModuliPtn_P     As Integer = 0
   Public ReadOnly Property ModuliPtn As Integer
      Get
         ModuliPtn = ModuliPtn_P
      End Get
   End Property
   Private ModuliPtnExt_P As Integer = 0
   Public ReadOnly Property ModuliPtnExt As Integer
      Get
         ModuliPtnExt = ModuliPtnExt_P
      End Get
   End Property
#End Region
   ''' <summary>
   ''' The entity does all the processing (Elabora, GetContoEffetti, arPeriodi, lIIttsttfte). Init
   ''' sets it, and Load and every print path dereference it, so Init must succeed before the form
   ''' is shown.
   ''' </summary>
   Public oCleStte As CLETFSTTE
   ''' <summary>
   ''' Kept from Init so that LeggiDatiDitta can pass the caller's parameters back to CambioDitta.
   ''' </summary>
   Public oCallParams As CLE__CLDP
   Public dsStte As DataSet
   Public dcStte As New BindingSource

#Region "Init Iniziale della Finestra"

   ''' <summary>
   ''' Returns False, and the form should then not be used, when the entity cannot be created or its
   ''' own Init fails. A message is shown only in the first case.
   ''' </summary>
   Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
      oMenu = Menu
      oApp = oMenu.App
      oCallParams = Param

      ' An empty Ditta falls back to the application's current company. LeggiDatiDitta may still
      ' replace it on first activation.
      If Ditta <> "" Then
         DittaCorrente = Ditta
      Else
         DittaCorrente = oApp.Ditta
      End If

      GctlTipoDoc = ""

      ' The designer controls are created here rather than in a constructor, so no control exists
      ' before Init runs. The minimum size is then taken from the design size, so the window
      ' cannot shrink below its layout.
      Me.InitializeComponent()

      Me.MinimumSize = Me.Size
      Dim strErrore As String = ""
      Dim oObj As Object = Nothing

      ' The entity is created at run time from the two names given. On failure the error text is
      ' shown between pipe characters and Init stops.
      If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNTFSTTE", "BETFSTTE", oObj, strErrore) Then

         oApp.MsgBoxErr(oApp.Tr(Me, 129549327863554688, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErrore & "|"))
         Return False
      End If

      oCleStte = CType(oObj, CLETFSTTE)

      ' Remoting is decided for this entity name, and the server and port returned are passed on
      ' to the entity's Init. The RemoteEvent handler is attached before that Init, so events
      ' raised while it runs already reach GestisciEventiEntity.
      bRemoting = Menu.Remoting("BNTFSTTE", strRemoteServer, strRemotePort)
      AddHandler oCleStte.RemoteEvent, AddressOf GestisciEventiEntity

      If Not oCleStte.Init(oApp, oScript, oMenu.oCleComm, "TABMAGA", bRemoting, strRemoteServer, strRemotePort) Then
         Return False
      End If

      Init = True

   End Function

#End Region

#Region "Funzioni Generali"

   ''' <summary>
   ''' Setup is bracketed by InitControlsBeginEndInit with False and then True. The closing call
   ''' sits after the outer Try, so it runs even when setup fails and the error is reported by
   ''' GestError. Glyph assignment has its own empty Catch, so a missing image never stops the rest
   ''' of the setup.
   ''' </summary>
   Public Overridable Sub InitControls()
      Me.InitControlsBeginEndInit(Me, False)
      Try
         Try
            tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
            tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
            tlbStampa.GlyphPath = oApp.ChildImageDir & "\print.gif"
            tlbStampaVideo.GlyphPath = oApp.ChildImageDir & "\prnscreen.gif"
            tlbStampaGriglia.GlyphPath = oApp.ChildImageDir & "\prngrid.gif"
            tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
            tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
         Catch ex As Exception
         End Try
         tlbMain.NTSSetToolTip()

         ' Fixed list for the due-date type: T, S or N in the cod column, shown through val. The
         ' selected cod is what reaches Elabora and the grid form as the scadenze type.
         Dim oD1 As DataTable
         ' Tabella a valore fisso di tipo scadenza
         oD1 = New DataTable()
         oD1.Columns.Add("cod", GetType(String))
         oD1.Columns.Add("val", GetType(String))
         oD1.Rows.Add("T", "Tutte")
         oD1.Rows.Add("S", "Solo pagabili")
         oD1.Rows.Add("N", "Solo non pagabili")
         cbTipoScad.DataSource = oD1
         cbTipoScad.ValueMember = "cod"
         cbTipoScad.DisplayMember = "val"


         'imposto i controlli
         ' =================================
         ' Parametri dei controlli 
         ' =================================
         edValuta.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129549493087763672, "Codice valuta"), 301)
         ' The two currency options store S and N. The six report options store "1" to "6", the
         ' same numbers Stampa assigns as nTipoStampa for each option.
         opImportiEuro.NTSSetParam(oMenu, oApp.Tr(Me, 129549493414082031, "Importi in euro"), "S")
         opImportiValuta.NTSSetParam(oMenu, oApp.Tr(Me, 129549493430322266, "Solo conti in valuta"), "N")
         ' The percentage accepts 0 to 100 in the application's discount format. The grouping days
         ' field defaults to "0" and accepts -1 to 360.
         edPercinso.NTSSetParam(oMenu, oApp.Tr(Me, 129549495318447266, "Percentuale insoluti"), oApp.FormatSconti, 6, 0, 100)
         edRaggruppa.NTSSetParam(oMenu, oApp.Tr(Me, 129549350386240235, "Raggruppa per giorni"), "0", 3, -1, 360)

         ' Every check box here stores S when checked and N when not.
         ckRating4.NTSSetParam(oMenu, oApp.Tr(Me, 129549350386279297, "Considera rating 'Inattendibile'"), "S", "N")
         ckRating3.NTSSetParam(oMenu, oApp.Tr(Me, 129558181310058594, "Considera rating 'Incerto'"), "S", "N")
         ckRating2.NTSSetParam(oMenu, oApp.Tr(Me, 129558181292187500, "Considera rating 'Certo'"), "S", "N")
         ckRating1.NTSSetParam(oMenu, oApp.Tr(Me, 129558181282802735, "Considera rating 'Inderogabile'"), "S", "N")
         ckRatingNull.NTSSetParam(oMenu, oApp.Tr(Me, 129549355101904297, "Considera rating 'Non gestito'"), "S", "N")


         ckIntegr.NTSSetParam(oMenu, oApp.Tr(Me, 129549482851210938, "Considera anche registrazioni integrative"), "S", "N")
         edDataA.NTSSetParam(oMenu, oApp.Tr(Me, 129549350386289063, "A data fine elaborazione"), False)
         edDataDa.NTSSetParam(oMenu, oApp.Tr(Me, 129549350386298828, "Da data inizio elaborazione"), False)
         edVoceA.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129549350386337891, "A voce finanziaria"), 354, False)
         edVoceDa.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129549350386347656, "Da voce finanziaria"), 354, True)
         edBancaA.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129549350386367188, "A banca"), 62)
         edBancaDa.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129549350386376953, "Da banca"), 62)
         opSaldiTempo.NTSSetParam(oMenu, oApp.Tr(Me, 129549350386386719, "Situazione banche saldi nel tempo"), "1")
         opStatLavoro.NTSSetParam(oMenu, oApp.Tr(Me, 129551953816259765, "Statistiche lavoro"), "2")
         opAnalisiInso.NTSSetParam(oMenu, oApp.Tr(Me, 129551953832333984, "Analisi insoluti"), "3")
         opPosFin.NTSSetParam(oMenu, oApp.Tr(Me, 129552112603437500, "Posizione finanziaria netta"), "4")
         opSaldoVoci.NTSSetParam(oMenu, oApp.Tr(Me, 129552174422158203, "Proiezione saldi voci (cash flow)"), "5")
         opResiduoFidi.NTSSetParam(oMenu, oApp.Tr(Me, 129552190061152344, "Proiezione fidi residui"), "6")
         ckRicalcolaDatpreip.NTSSetParam(oMenu, oApp.Tr(Me, 129707508239427250, "Prima ricalcola data prevista incasso/pagamento"), "S", "N")
         cbTipoScad.NTSSetParam(oApp.Tr(Me, 129872422612250784, "Tipo scadenze"))


         ' Lets a script hook adjust the controls after all parameters are set and before EndInit.
         NTSScriptExec("InitControls", Me, Nothing)
      Catch ex As Exception
         Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

      End Try
      Me.InitControlsBeginEndInit(Me, True)
   End Sub

   ''' <summary>
   ''' CambioDitta returns the company to work on and fills the two permission flags, which start as
   ''' False. The company-change button is shown only when both flags come back True.
   ''' </summary>
   Public Overridable Sub LeggiDatiDitta()
      Dim bPuoScrivere As Boolean = False
      Dim bPuoLeggere As Boolean = False

      Try
         DittaCorrente = oMenu.CambioDitta(oCallParams, DittaCorrente, "BNTFSTTE", "", Moduli, ModuliExt, ModuliSup, ModuliSupExt, _
                                                ModuliPtn, ModuliPtnExt, bPuoScrivere, bPuoLeggere)

         ' An empty company means none is available, so the form closes instead of working without
         ' one.
         If DittaCorrente = "" Then
            Me.Close()
            Exit Sub
         End If

         If Not bPuoScrivere Or Not bPuoLeggere Then
            tlbCambioDitta.Visible = False
         Else
            GctlSetVisEnab(tlbCambioDitta, True)
         End If

         Me.Text = oMenu.SetCaptionDitt(DittaCorrente, Me.Text)
         ' Keeps the entity on the same company that Stampa uses in its report selection formulas.
         oCleStte.strDittaCorrente = DittaCorrente

      Catch ex As Exception
         Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

      End Try
   End Sub

   ''' <summary>
   ''' The listed controls first go through GctlSetVisEnab with False. Each option's block below
   ''' then only disables controls or forces values, and never re-enables anything. That makes the
   ''' reset at the top what undoes the locks of the previously checked option, so it must stay
   ''' first. Returns True unless an exception occurs; no caller here uses the result.
   ''' </summary>
   Public Overridable Function AbilitaDisabilitaControlli() As Boolean
      Try
         'metto tutto disabilitato che poi abilito se serve nel dettaglio.
         GctlSetVisEnab(edDataDa, False)
         GctlSetVisEnab(edDataA, False)
         GctlSetVisEnab(edBancaDa, False)
         GctlSetVisEnab(edBancaA, False)
         GctlSetVisEnab(edVoceDa, False)
         GctlSetVisEnab(edVoceA, False)
         GctlSetVisEnab(edRaggruppa, False)
         GctlSetVisEnab(edPercinso, False)
         GctlSetVisEnab(ckRatingNull, False)
         GctlSetVisEnab(ckRating1, False)
         GctlSetVisEnab(ckRating2, False)
         GctlSetVisEnab(ckRating3, False)
         GctlSetVisEnab(ckRating4, False)
         GctlSetVisEnab(ckIntegr, False)
         GctlSetVisEnab(tlbStampaGriglia, False)

         ' Net position and balances over time always cover every financial item and bank: the
         ' ranges are forced to "" to "ZZZZ" and 0 to 999 and locked. The end date is set to
         ' 31/12/2099. Balances over time also lock the start date (today), while net position
         ' locks the end date and the grouping days. For example, choosing net position leaves
         ' only the start date editable among these fields.
         If opSaldiTempo.Checked Or opPosFin.Checked Then
            edVoceDa.Enabled = False
            edVoceA.Enabled = False
            edVoceDa.Text = ""
            edVoceA.Text = "ZZZZ"

            edBancaDa.Enabled = False
            edBancaA.Enabled = False
            edBancaDa.Text = "0"
            edBancaA.Text = "999"

            edDataDa.Text = System.DateTime.Now.ToShortDateString()
            edDataA.Text = IntSetDate("31/12/2099")

            If opSaldiTempo.Checked Then
               edDataDa.Enabled = False
            Else
               edDataA.Enabled = False
               edRaggruppa.Enabled = False
            End If

         End If


         ' Work statistics and unpaid analysis keep only the bank, date, currency and
         ' supplementary-entry filters open. Grid print is disabled, matching tlbStampaGriglia,
         ' which refuses these two types.
         If opStatLavoro.Checked Or opAnalisiInso.Checked Then
            edVoceDa.Enabled = False
            edVoceA.Enabled = False
            edRaggruppa.Enabled = False
            edPercinso.Enabled = False
            ckRatingNull.Enabled = False
            ckRating1.Enabled = False
            ckRating2.Enabled = False
            ckRating3.Enabled = False
            ckRating4.Enabled = False

            tlbStampaGriglia.Enabled = False
         End If

         If opResiduoFidi.Checked Then
         End If

         ' The cash-flow projection forces the same fixed item, bank and date bounds as above, and
         ' locks the percentage. It also forces amounts in euro and locks both currency options,
         ' so Elabora always receives -1 as the currency for this type.
         If opSaldoVoci.Checked Then
            edVoceDa.Enabled = False
            edVoceA.Enabled = False
            edVoceDa.Text = ""
            edVoceA.Text = "ZZZZ"

            edBancaDa.Enabled = False
            edBancaA.Enabled = False
            edBancaDa.Text = "0"
            edBancaA.Text = "999"

            edDataDa.Text = System.DateTime.Now.ToShortDateString()
            edDataA.Text = IntSetDate("31/12/2099")

            edPercinso.Enabled = False

            opImportiEuro.Checked = True

            opImportiEuro.Enabled = False
            opImportiValuta.Enabled = False
         End If

         AbilitaDisabilitaControlli = True

      Catch ex As Exception
         Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try

   End Function


#End Region
#Region "Gestione dell'entrata/uscita dalla Maschera"
   ''' <summary>
   ''' The order matters. Controls are configured first, and the instance id is reserved before any
   ''' Elabora can run. The currency handler is called by hand because no CheckedChanged fires for
   ''' the starting state. AbilitaDisabilitaControlli runs after the defaults are applied, so its
   ''' forced values and locks win over them.
   ''' </summary>
   Public Overridable Sub FRMTFSTTE_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
      Try
         Me.InitControls()
         edDataDa.Text = System.DateTime.Now.ToShortDateString()
         ' The id reserved in TTSTTFTE for this form. Report types 1, 4 and 5 select their rows by
         ' it in ttsttfte.
         oCleStte.lIIttsttfte = oMenu.GetTblInstId("TTSTTFTE", False)
         ' scateno l'evento del check che abilita o meno il codice valuta
         opImportiValuta_CheckedChanged(opImportiValuta, Nothing)


         GctlSetRoules()

         GctlApplicaDefaultValue(False)
         AbilitaDisabilitaControlli()

         ' The sixth option is hidden after setup. Both print handlers exit without doing anything
         ' when it is checked.
         opResiduoFidi.Visible = False

      Catch ex As Exception
         Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub

   ''' <summary>
   ''' The company is chosen on first activation rather than in Load. If none is returned,
   ''' LeggiDatiDitta closes the form.
   ''' </summary>
   Public Overridable Sub FRMTFSTTE_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ActivatedFirst
      Try
         LeggiDatiDitta()
      Catch ex As Exception
         Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub

   ''' <summary>
   ''' Releases the instance id reserved in Load, whichever way the form closes.
   ''' </summary>
   Public Overridable Sub FRMTFSTTE_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
      Try
         oMenu.ResetTblInstId("TTSTTFTE", False, oCleStte.lIIttsttfte)
      Catch ex As Exception
         Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub

#End Region

#Region "Gestione Tool Bar"

   ''' <summary>
   ''' Does nothing when no control on the form supports zoom. Otherwise the standard zoom for that
   ''' control is opened.
   ''' </summary>
   Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
      Try
         Dim oControl As Control = NTSFindControlForZoom()
         If oControl Is Nothing Then Exit Sub

         Dim oParams As New CLE__PATB
         NTSCallStandardZoom()
      Catch ex As Exception
         Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

      End Try

   End Sub

   ''' <summary>
   ''' The toolbar print passes destination 1 to Stampa and the screen-preview button passes 0.
   ''' Stampa forwards the value unchanged to ReportPEInit.
   ''' </summary>
   Public Overridable Sub tlbStampa_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
      Try
         Stampa(1)
      Catch ex As Exception
         Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub

   Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
      Try
         Stampa(0)
      Catch ex As Exception
         Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub

   ''' <summary>
   ''' Only balances over time, net position and cash flow can be shown in the grid. Elabora runs
   ''' first so that the grid form, which receives the same entity through InitEntity, reads freshly
   ''' processed data. The Finally block disposes the grid form and releases the instance id even
   ''' when processing or display fails.
   ''' </summary>
   Public Overridable Sub tlbStampaGriglia_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaGriglia.ItemClick
      Dim oFrm As FRMTFSTGR = Nothing
      Dim nTipoStampa As Integer = 0
      Try
         If opSaldiTempo.Checked Then
         ElseIf opPosFin.Checked Then
         ElseIf opSaldoVoci.Checked Then
         Else
            oApp.MsgBoxErr(oApp.Tr(Me, 129633958719521484, "Funzionalità non abilitata per questo tipo di stampa"))
            Exit Sub
         End If

         If opSaldiTempo.Checked Then nTipoStampa = 1
         If opStatLavoro.Checked Then nTipoStampa = 2
         If opAnalisiInso.Checked Then nTipoStampa = 3
         If opPosFin.Checked Then nTipoStampa = 4
         If opSaldoVoci.Checked Then nTipoStampa = 5
         If opResiduoFidi.Checked Then
            Exit Sub
         End If

         ' If processing fails, no grid form is created, but the Finally block still runs.
         If Not Elabora(nTipoStampa) Then Exit Sub

         oFrm = NTSNewFormModal("FRMTFSTGR")

         If Not oFrm.Init(oMenu, Nothing, DittaCorrente, Nothing) Then Exit Sub
         oFrm.InitEntity(oCleStte)
         oFrm.nTipoStampa = nTipoStampa
         oFrm.strDataDa = edDataDa.Text
         oFrm.strDataA = edDataA.Text
         oFrm.strVoceDa = edVoceDa.Text
         oFrm.strVoceA = edVoceA.Text
         oFrm.nBancaDa = NTSCInt(edBancaDa.Text)
         oFrm.nBancaA = NTSCInt(edBancaA.Text)
         oFrm.dPercinso = NTSCDec(edPercinso.Text)
         oFrm.bRatingNull = ckRatingNull.Checked
         oFrm.bRating1 = ckRating1.Checked
         oFrm.bRating2 = ckRating2.Checked
         oFrm.bRating3 = ckRating3.Checked
         oFrm.bRating4 = ckRating4.Checked
         oFrm.bEliminaVociZero = True
         ' Supplementary entries are passed as E or N, the same letters Elabora receives. The
         ' report formulas in Stampa use S or N for this check box instead.
         oFrm.strIntegr = IIf(ckIntegr.Checked, "E", "N").ToString
         oFrm.bImpEuro = opImportiEuro.Checked
         oFrm.nValuta = NTSCInt(edValuta.Text)
         oFrm.nGGragg = NTSCInt(edRaggruppa.Text)
         ' Receives T, S or N from the fixed list built in InitControls.
         oFrm.strtipoScad = cbTipoScad.SelectedValue
         oFrm.ShowDialog()

      Catch ex As Exception
         Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      Finally
         If Not oFrm Is Nothing Then oFrm.Dispose()
         oFrm = Nothing
         oMenu.ResetTblInstId("TTSTTFTE", False, oCleStte.lIIttsttfte)

      End Try

   End Sub

   ''' <summary>
   ''' Opens help by simulating the F1 key on the focused window.
   ''' </summary>
   Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
      SendKeys.Send("{F1}")
   End Sub

   Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
      Close()
   End Sub
#End Region

#Region "Gestione Menu"

   ''' <summary>
   ''' Asks for the company again. The form closes if an empty company comes back.
   ''' </summary>
   Public Overridable Sub tlbCambioDitta_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCambioDitta.ItemClick
      Try
         LeggiDatiDitta()
      Catch ex As Exception
         Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub

   Public Overridable Sub tlbImpostaStampante_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
      oMenu.ReportImposta(Me)
   End Sub

#End Region

#Region "Gestione Controlli Maschera Specifici"
   ''' <summary>
   ''' Each option refreshes the controls only when it becomes checked. The option losing its check
   ''' also raises CheckedChanged, and this test keeps one switch from refreshing twice.
   ''' </summary>
   Public Overridable Sub opSaldiTempo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opSaldiTempo.CheckedChanged
      Try
         If opSaldiTempo.Checked Then AbilitaDisabilitaControlli()
      Catch ex As Exception
         Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub

   Public Overridable Sub opAnalisiInso_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opAnalisiInso.CheckedChanged
      Try
         If opAnalisiInso.Checked Then AbilitaDisabilitaControlli()
      Catch ex As Exception
         Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub

   Public Overridable Sub opStatLavoro_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opStatLavoro.CheckedChanged
      Try
         If opStatLavoro.Checked Then AbilitaDisabilitaControlli()
      Catch ex As Exception
         Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub

   Public Overridable Sub opPosFin_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opPosFin.CheckedChanged
      Try
         If opPosFin.Checked Then AbilitaDisabilitaControlli()
      Catch ex As Exception
         Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub

   Public Overridable Sub opSaldoVoci_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opSaldoVoci.CheckedChanged
      Try
         If opSaldoVoci.Checked Then AbilitaDisabilitaControlli()
      Catch ex As Exception
         Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub

   Public Overridable Sub opResiduoFidi_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opResiduoFidi.CheckedChanged
      Try

      Catch ex As Exception
         Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub

   ''' <summary>
   ''' Load calls this with a Nothing event argument to apply the starting state. When "only
   ''' currency accounts" is not checked, the currency code is cleared to "0" and locked, and Stampa
   ''' then adds no currency filter for types 2 and 3.
   ''' </summary>
   Public Overridable Sub opImportiValuta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opImportiValuta.CheckedChanged
      Try
         If opImportiValuta.Checked Then
            GctlSetVisEnab(edValuta, False)
         Else
            edValuta.Text = "0"
            edValuta.Enabled = False
         End If
      Catch ex As Exception
         Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub

#End Region

   ''' <summary>
   ''' Forwards every filter to the entity and returns its result. It returns False after GestError
   ''' reports an exception. The wait cursor is always restored in Finally. The currency argument is
   ''' -1 when amounts in euro are chosen, otherwise the currency code: with euro checked it is -1,
   ''' and with the currency option and code "3" it is 3.
   ''' </summary>
   Public Overridable Function Elabora(ByVal nTipoStampa As Integer) As Boolean
      Try
         Me.Cursor = Cursors.WaitCursor
         Return oCleStte.Elabora(nTipoStampa, _
                                 NTSCInt(edBancaDa.Text), _
                                 NTSCInt(edBancaA.Text), _
                                 edDataDa.Text, _
                                 edDataA.Text, _
                                 edVoceDa.Text, _
                                 edVoceA.Text, _
                                 NTSCInt(edRaggruppa.Text), _
                                 NTSCDec(edPercinso.Text), _
                                 ckRatingNull.Checked, _
                                 ckRating1.Checked, _
                                 ckRating2.Checked, _
                                 ckRating3.Checked, _
                                 ckRating4.Checked, _
                                 IIf(ckIntegr.Checked, "E", "N").ToString, _
                                 NTSCInt(IIf(opImportiEuro.Checked, -1, NTSCInt(edValuta.Text))), _
                                 False, Nothing, _
                                 False, _
                                 0, _
                                 0, _
                                 "", _
                                 ckRicalcolaDatpreip.Checked, _
                                 cbTipoScad.SelectedValue)
      Catch ex As Exception
         Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      Finally
         Me.Cursor = Cursors.Default
      End Try
   End Function

   ''' <summary>
   ''' The checked option fixes the report type, and Elabora runs before any report is opened. If
   ''' Elabora returns False, nothing prints. Types 1, 4 and 5 read rows written for this form's
   ''' instance id, while types 2 and 3 build selection formulas straight on bank, journal and
   ''' due-date tables.
   ''' </summary>
   Public Overridable Sub Stampa(ByVal nDestin As Integer)
      Dim PEresult As Integer = 0
      Dim strSql As String = ""
      Dim nTipoStampa As Integer = 0
      Dim contoEffetti As Integer = 0
      Try
         If opSaldiTempo.Checked Then nTipoStampa = 1
         If opStatLavoro.Checked Then nTipoStampa = 2
         If opAnalisiInso.Checked Then nTipoStampa = 3
         If opPosFin.Checked Then nTipoStampa = 4
         If opSaldoVoci.Checked Then nTipoStampa = 5
         If opResiduoFidi.Checked Then
            Exit Sub
         End If

         If Not Elabora(nTipoStampa) Then Exit Sub

         Select Case nTipoStampa

            ' The selection limits ttsttfte to this company and instance. With company X and
            ' instance 5 it reads {ttsttfte.codditt} = 'X' AND {ttsttfte.instid} = 5.
            Case 1, 4
               'creo la selezione
               strSql = "{ttsttfte.codditt} = '" & DittaCorrente & "' AND {ttsttfte.instid} = " & oCleStte.lIIttsttfte.ToString

               Dim oRepPEexport As Object
               If nTipoStampa = 1 Then
                  oRepPEexport = oMenu.ReportPEInit(DittaCorrente, Me, "BSTFSTTE", "Reports1", " ", 0, nDestin, "BSTFSTTE.RPT", False, "PROIEZIONE SALDI BANCHE", False)
               Else
                  oRepPEexport = oMenu.ReportPEInit(DittaCorrente, Me, "BSTFSTTE", "Reports4", " ", 0, nDestin, "BSTFSTT4.RPT", False, "POSIZIONE FINANZIARIA NETTA", False)
               End If

               ' Nothing is printed when the report cannot be initialised.
               If oRepPEexport Is Nothing Then Exit Sub
               Dim index As Integer
               ' The returned array holds one column per report job. Row 0 is the job handle, and
               ' row 2 is the formula text that CrpeResolveFormula combines with strSql.
               For index = LBound(oRepPEexport, 2) To UBound(oRepPEexport, 2)
                  PEresult = oMenu.PESetSelectionFormula(NTSCInt(oRepPEexport(0, index)), CrpeResolveFormula(Me, CStr(oRepPEexport(2, index)), strSql))
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDDATINI", "'" & edDataDa.Text & "'")
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDDATFIN", "'" & edDataA.Text & "'")
                  ' The bank bounds go in unquoted, as numbers, while the dates and the other text
                  ' values are wrapped in single quotes.
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDDABANCA", "" & edBancaDa.Text)
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDABANCA", "" & edBancaA.Text)
                  ' Prints Tutte as the currency when amounts are in euro, otherwise the currency
                  ' code as typed.
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDVALUTA", "'" & IIf(opImportiEuro.Checked, "Tutte", edValuta.Text).ToString & "'")
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDGGRAGG", "'" & edRaggruppa.Text & "'")
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDRBINSO", "'" & edPercinso.Text & "'")

                  ' Each rating flag becomes the quoted text 'S' or 'N'.
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDRATINGNULL", IIf(ckRatingNull.Checked, "'" & "S" & "'", "'" & "N" & "'").ToString)
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDRATING1", IIf(ckRating1.Checked, "'" & "S" & "'", "'" & "N" & "'").ToString)
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDRATING2", IIf(ckRating2.Checked, "'" & "S" & "'", "'" & "N" & "'").ToString)
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDRATING3", IIf(ckRating3.Checked, "'" & "S" & "'", "'" & "N" & "'").ToString)
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDRATING4", IIf(ckRating4.Checked, "'" & "S" & "'", "'" & "N" & "'").ToString)
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDINTEGR", IIf(ckIntegr.Checked, "'" & "S" & "'", "'" & "N" & "'").ToString)
                  ' correggo le label dei titoli delle colonne
                  If nTipoStampa = 1 Then
                     ' The twelve column captions come from the entity's arPeriodi entries 0 to
                     ' 11, set by Elabora, formatted as day/month. An entry on the 15th of March
                     ' gives CAPTION1 '15/03'.
                     Dim i As Integer = 1
                     While i <= 12
                        PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "CAPTION" & i.ToString, "'" & NTSCDate(oCleStte.arPeriodi(i - 1)).ToString("dd/MM") & "'")
                        i += 1
                     End While
                  Else
                     ' Net position uses only two captions: CAPTION2 is the start date in short
                     ' format and CAPTION3 the translated "Disponibile" text. The other ten are
                     ' set to empty strings.
                     Dim i As Integer = 1
                     Dim strData As String = ""
                     While i <= 12
                        If i = 2 Then
                           strData = NTSCDate(edDataDa.Text).ToShortDateString
                        ElseIf i = 3 Then
                           strData = oApp.Tr(Me, 129763590563767312, "Disponibile")
                        Else
                           strData = ""
                        End If

                        PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "CAPTION" & i.ToString, "'" & strData & "'")
                        i += 1
                     End While
                  End If
                  ' Runs the configured job to the destination chosen at initialisation.
                  PEresult = oMenu.ReportPEVai(NTSCInt(oRepPEexport(0, index)))
               Next
               ' After types 1 and 4 have printed, the instance id reserved in Load is released.
               oMenu.ResetTblInstId("TTSTTFTE", False, oCleStte.lIIttsttfte)
            ' Work statistics filter banks by code range and journal entries by registration date.
            ' The format yyyy,MM,dd turns the 5th of March into Date(yyyy,03,05), with the year
            ' first.
            Case 2
               ' Statistiche lavoro
               strSql = "{tabbanc.codditt} = '" & DittaCorrente & "' " & _
                        " AND {tabbanc.tb_codbanc} >= " & edBancaDa.Text & _
                        " AND {tabbanc.tb_codbanc} <= " & edBancaA.Text & _
                        " AND {prinot.pn_datreg} in Date(" & NTSCDate(edDataDa.Text).ToString("yyyy,MM,dd") & ") To Date(" & NTSCDate(edDataA.Text).ToString("yyyy,MM,dd") & ")"

               ' Supplementary entries are excluded only when the check box is clear, and the
               ' currency filter is added only for "only currency accounts".
               If Not ckIntegr.Checked Then strSql &= " AND {prinot.pn_integr} = '" & "N" & "'"
               If opImportiValuta.Checked Then
                  strSql &= " AND {prinot.pn_codvalu} = " & edValuta.Text
               End If
               Dim oRepPEexport As Object
               oRepPEexport = oMenu.ReportPEInit(DittaCorrente, Me, "BSTFSTTE", "Reports2", " ", 0, nDestin, "BSTFSTT2.RPT", False, "STATISTICHE LAVORO BANCARIO", False)

               If oRepPEexport Is Nothing Then Exit Sub
               Dim index As Integer
               For index = LBound(oRepPEexport, 2) To UBound(oRepPEexport, 2)
                  PEresult = oMenu.PESetSelectionFormula(NTSCInt(oRepPEexport(0, index)), CrpeResolveFormula(Me, CStr(oRepPEexport(2, index)), strSql))
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDDATINI", "'" & edDataDa.Text & "'")
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDDATFIN", "'" & edDataA.Text & "'")
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDDABANCA", "" & edBancaDa.Text)
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDABANCA", "" & edBancaA.Text)
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDVALUTA", "'" & IIf(opImportiEuro.Checked, "Tutte", edValuta.Text).ToString & "'")
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDINTEGR", IIf(ckIntegr.Checked, "'" & "S" & "'", "'" & "N" & "'").ToString)

                  PEresult = oMenu.ReportPEVai(NTSCInt(oRepPEexport(0, index)))
               Next

            ' Unpaid analysis restricts due dates to the account returned by the entity's
            ' GetContoEffetti, in the same date and bank ranges.
            Case 3
               ' Analisi insoluti
               contoEffetti = oCleStte.GetContoEffetti

               strSql = "{tabbanc.codditt} = '" & DittaCorrente & "' " & _
                  " AND {tabbanc.tb_codbanc} >= " & edBancaDa.Text & _
                  " AND {tabbanc.tb_codbanc} <= " & edBancaA.Text & _
                  " AND {scaden.sc_datsca} in Date(" & NTSCDate(edDataDa.Text).ToString("yyyy,MM,dd") & ") To Date(" & NTSCDate(edDataA.Text).ToString("yyyy,MM,dd") & ")" & _
                  " AND {scaden.sc_conto} = " & contoEffetti

               If Not ckIntegr.Checked Then strSql &= " AND {scaden.sc_integr} = '" & "N" & "'"
               If opImportiValuta.Checked Then
                  strSql &= " AND {scaden.sc_codvalu} = " & edValuta.Text
               End If
               Dim oRepPEexport As Object
               oRepPEexport = oMenu.ReportPEInit(DittaCorrente, Me, "BSTFSTTE", "Reports3", " ", 0, nDestin, "BSTFSTT3.RPT", False, "ANALISI INSOLUTI", False)

               If oRepPEexport Is Nothing Then Exit Sub
               Dim index As Integer
               For index = LBound(oRepPEexport, 2) To UBound(oRepPEexport, 2)
                  PEresult = oMenu.PESetSelectionFormula(NTSCInt(oRepPEexport(0, index)), CrpeResolveFormula(Me, CStr(oRepPEexport(2, index)), strSql))
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDDATINI", "'" & edDataDa.Text & "'")
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDDATFIN", "'" & edDataA.Text & "'")
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDDABANCA", "" & edBancaDa.Text)
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDABANCA", "" & edBancaA.Text)
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDVALUTA", "'" & IIf(opImportiEuro.Checked, "Tutte", edValuta.Text).ToString & "'")
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDINTEGR", IIf(ckIntegr.Checked, "'" & "S" & "'", "'" & "N" & "'").ToString)

                  PEresult = oMenu.ReportPEVai(NTSCInt(oRepPEexport(0, index)))
               Next
            ' The cash-flow projection reads ttsttfte for this company and instance like types 1
            ' and 4, but passes the financial item bounds instead of the bank and currency values.
            Case 5

               'creo la selezione
               strSql = "{ttsttfte.codditt} = '" & DittaCorrente & "' AND {ttsttfte.instid} = " & oCleStte.lIIttsttfte.ToString

               Dim oRepPEexport As Object

               oRepPEexport = oMenu.ReportPEInit(DittaCorrente, Me, "BSTFSTTE", "Reports5", " ", 0, nDestin, "BSTFSTT5.RPT", False, "PROIEZIONE SALDO VOCI (CASH FLOW)", False)

               If oRepPEexport Is Nothing Then Exit Sub
               Dim index As Integer
               For index = LBound(oRepPEexport, 2) To UBound(oRepPEexport, 2)
                  PEresult = oMenu.PESetSelectionFormula(NTSCInt(oRepPEexport(0, index)), CrpeResolveFormula(Me, CStr(oRepPEexport(2, index)), strSql))
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDDATINI", "'" & edDataDa.Text & "'")
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDDATFIN", "'" & edDataA.Text & "'")
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDDAVOCE", "'" & edVoceDa.Text & "'")
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDAVOCE", "'" & edVoceA.Text & "'")
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDGGRAGG", "'" & edRaggruppa.Text & "'")
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDRBINSO", "'" & edPercinso.Text & "'")

                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDRATINGNULL", IIf(ckRatingNull.Checked, "'" & "S" & "'", "'" & "N" & "'").ToString)
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDRATING1", IIf(ckRating1.Checked, "'" & "S" & "'", "'" & "N" & "'").ToString)
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDRATING2", IIf(ckRating2.Checked, "'" & "S" & "'", "'" & "N" & "'").ToString)
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDRATING3", IIf(ckRating3.Checked, "'" & "S" & "'", "'" & "N" & "'").ToString)
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDRATING4", IIf(ckRating4.Checked, "'" & "S" & "'", "'" & "N" & "'").ToString)
                  PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "EDINTEGR", IIf(ckIntegr.Checked, "'" & "S" & "'", "'" & "N" & "'").ToString)

                  ' The captions are built from arPeriodi exactly as for type 1.
                  Dim i As Integer = 1
                  While i <= 12
                     PEresult = oMenu.PESetFormula(NTSCInt(oRepPEexport(0, index)), "CAPTION" & i.ToString, "'" & NTSCDate(oCleStte.arPeriodi(i - 1)).ToString("dd/MM") & "'")
                     i += 1
                  End While

                  PEresult = oMenu.ReportPEVai(NTSCInt(oRepPEexport(0, index)))
               Next
               ' The instance id is released after the cash-flow report, as for types 1 and 4.
               oMenu.ResetTblInstId("TTSTTFTE", False, oCleStte.lIIttsttfte)
         End Select

      Catch ex As Exception
         Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try

   End Sub

End Class
