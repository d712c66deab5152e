' Edits the conto lavoro entries (the MOVCLA table) of one document body row, showing which
' materials that row consumes and from which load documents. A caller runs Init and InitEntity,
' and sets dsBoll and dtrEc, before the form loads. Load then snapshots MOVCLA, builds the two
' article grids, refreshes available quantities and document references, and binds the detail
' grid. Every query filters MOVCLA by mc_ouriga equal to the body row's ec_riga, so only that
' row's entries are touched. Toolbar handlers add, delete, restore or recompute entries, and
' closing checks each article's total against its expected quantity.
Imports SytaVan.CLN__STD
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid

Partial Public Class FRMVECLAV
    Inherits FRM__CHIL

    ''' <summary>
    ''' Business entity shared with the caller, set by InitEntity. InitControls reads it, so
    ''' InitEntity must run before the form loads.
    ''' </summary>
    Public oCleBoll As CLEVEBOLL

    Public oCleDocu As CLEMGDOCU

    Public oCallParams As CLE__CLDP

    ''' <summary>
    ''' Body row being edited. Its ec_riga limits every MOVCLA selection and filter here, and its
    ''' ec_* values fill the output side of new entries.
    ''' </summary>
    Public dtrEc As DataRow
    ''' <summary>
    ''' dttArti lists the articles that have MOVCLA entries for the body row; dttArti2 comes from
    ''' LeggiArticoliNoCarichiMovCla and feeds the second grid.
    ''' </summary>
    Public dttArti, dttArti2 As New DataTable
    ''' <summary>
    ''' Binding sources for the two article grids; the current item of dcArti is the article whose
    ''' entries the detail grid shows.
    ''' </summary>
    Public dcArti, dcArti2 As New BindingSource
    Public dsDocu As New DataSet
    ''' <summary>
    ''' Bound to the whole MOVCLA table; ApriMovcla narrows it with a filter for one article and the
    ''' current body row.
    ''' </summary>
    Public dcDocu As New BindingSource
    ''' <summary>
    ''' Dataset assigned by the caller before Load; its MOVCLA table is edited in place, so the
    ''' caller sees every change made here.
    ''' </summary>
    Public dsBoll As DataSet
    ''' <summary>
    ''' Copy of MOVCLA taken at the start of Load, which tlbAnnulla uses to put the body row's
    ''' entries back as they were.
    ''' </summary>
    Public dttMovcla As DataTable = Nothing

    ''' <summary>
    ''' Stores the menu, app and call parameters, and picks the company: the Ditta argument when it
    ''' is not empty, else the application's. It then builds the designer controls. The minimum size
    ''' is read after InitializeComponent, so it equals the designed size. Always returns True.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        oApp = oMenu.App

        oCallParams = Param

        If Ditta <> "" Then
            Me.DittaCorrente = Ditta
        Else
            Me.DittaCorrente = oApp.Ditta
        End If

        Me.GctlTipoDoc = ""

        '---  Inizializza le risorse ----------
        InitializeComponent()

        '---  Imposta le dimensioni minime ----
        Me.MinimumSize = Me.Size

        Return True

    End Function

    ''' <summary>
    ''' Sets up toolbar glyphs, grid columns and the document-type combo. The inner Try swallows
    ''' errors from setting the icon paths, so the grid setup still runs when an icon fails.
    ''' </summary>
    Public Overridable Sub InitControls()
        Dim dttTempCod As New DataTable

        ' Paired with the call passing True after the Try, which runs whether or not setup failed.
        Call Me.InitControlsBeginEndInit(Me, False)

        Try
            Try
                '--- Icone del toolbar --------------
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.png"
                tlbNuovo.GlyphPath = oApp.ChildImageDir & "\recnew.png"
                tlbRipristina.GlyphPath = oApp.ChildImageDir & "\recrestore.png"
                tlbElimina.GlyphPath = oApp.ChildImageDir & "\recdelete.png"
                tlbAnnulla.GlyphPath = oApp.ChildImageDir & "\restore.png"
                tlbRicalcolaDatiCLav.GlyphPath = oApp.ChildImageDir & "\refresh.png"
            Catch ex As Exception

            End Try

            tlbMain.NTSSetToolTip()

            grvArti.NTSSetParam(oMenu, oApp.Tr(Me, 132067069934075665, "Griglia testata articoli"))
            xx_codart.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 132067069961276446, "Codice"), 1, True)
            xx_desart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132067069983053835, "Descrizione"), 0, True, False)
            xx_quant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132067070002713546, "Quantità"), oApp.FormatQta, 13)
            xx_quantdiba.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132067070002755698, "Quantità DIBA"), oApp.FormatQta, 13)

            ' The article grid is read-only; entries change only through the toolbar handlers.
            grvArti.NTSAllowDelete = False
            grvArti.NTSAllowUpdate = False
            grvArti.NTSAllowInsert = False

            grvArti2.NTSSetParam(oMenu, oApp.Tr(Me, 132424879661207972, "Griglia testata articoli"))
            xx_codart2.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 132424879680276328, "Codice"), 1, True)
            xx_desart2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132424879695881214, "Descrizione"), 0, True, False)
            xx_quant2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132424879709939998, "Quantità"), oApp.FormatQta, 13)
            xx_quantdiba2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132424879724537868, "Quantità DIBA"), oApp.FormatQta, 13)

            grvArti2.NTSAllowDelete = False
            grvArti2.NTSAllowUpdate = False
            grvArti2.NTSAllowInsert = False

            '---- Tipo documento ----
            dttTempCod.Columns.Add("cod", GetType(String))
            ' Code/description pairs for the document-type combo, which shows "val" and stores
            ' "cod" in mc_intipo.
            dttTempCod.Columns.Add("val", GetType(String))
            dttTempCod.Rows.Add("A", "Fattura Imm. emessa")
            dttTempCod.Rows.Add("B", "DDT emesso")
            dttTempCod.Rows.Add("C", "Corrispettivo emesso")
            dttTempCod.Rows.Add("E", "Nota di Addeb. emessa")
            dttTempCod.Rows.Add("F", "Ric.Fiscale Emessa")
            dttTempCod.Rows.Add("I", "Riemissione Ric.Fiscali")
            dttTempCod.Rows.Add("J", "Nota Accr. ricevuta")
            dttTempCod.Rows.Add("L", "Fattura Imm. ricevuta")
            dttTempCod.Rows.Add("M", "DDT ricevuto")
            dttTempCod.Rows.Add("N", "Nota Accr. emessa")
            dttTempCod.Rows.Add("S", "Fatt.Ric.Fisc. Emessa")
            dttTempCod.Rows.Add("T", "Carico da produzione")
            dttTempCod.Rows.Add("W", "Nota di prelievo")
            dttTempCod.Rows.Add(")", "Nota di arrivo")
            dttTempCod.Rows.Add("Z", "Bolla di mov. interna")

            '---- Campi di rif. a DOCUMENTO -----
            grvDocu.NTSSetParam(oMenu, oApp.Tr(Me, 132067070024793457, "Griglia dettaglio conto lavoro"))
            mc_intipo.NTSSetParamCMB(oMenu, oApp.Tr(Me, 132067072542350545, "Tipo doc."), dttTempCod, "val", "cod")
            mc_inanno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132067070060078485, "Anno"), "0", 4)
            mc_inserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132067070078550860, "Serie"), 0, True, False)
            mc_innum.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132067070096967635, "Numero"), "0", 9)
            mc_inriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132067070111359739, "Riga"), "0", 9)
            mc_inquant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132067070137112167, "Quantità"), oApp.FormatQta, 13)
            xx_inquant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132254737136696262, "Qtà disponibile"), oApp.FormatQta, 13)

            mc_flevas.NTSSetParamCHK(oMenu, oApp.Tr(Me, 132067070159035404, "Evaso"), "S", "N")
            mc_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132067070178872073, "Note"), 0, True, True)
            xx_riferim.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132457705291069855, "Riferimenti"), 0, True)
            xx_annpar.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132457705648679534, "Anno partita"), "0", 4)
            xx_alfpar.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132457705783715952, "Serie partita"), SerieMaxLen, True)
            xx_numpar.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132457705983149690, "Numero partita"), "0", 9)

            ' The lot field takes 9 characters, or 50 when the entity reports bLottoNew.
            If Not oCleBoll.bLottoNew Then
                xxo_lottox.NTSSetParamSTR(oMenu, oApp.Tr(Me, 133104734200719499, "Lotto"), 9, True)
            Else
                xxo_lottox.NTSSetParamSTR(oMenu, oApp.Tr(Me, 133104734238120265, "Lotto"), 50, True)
            End If

            ' Detail rows can be edited in the grid but not added or removed there; tlbNuovo and
            ' tlbElimina do that.
            grvDocu.NTSAllowDelete = False
            grvDocu.NTSAllowInsert = False

            ' Runs a script hook after the standard setup, so a script can adjust the controls.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

        Call Me.InitControlsBeginEndInit(Me, True)
    End Sub

    ''' <summary>
    ''' Links the form to the entity and routes the entity's RemoteEvent to GestisciEventiEntity.
    ''' The dtrCorpo argument is not stored, so dtrEc has to be set separately.
    ''' </summary>
    Public Overridable Sub InitEntity(ByRef cleBoll As CLEVEBOLL, ByRef dtrCorpo As DataRow)

        oCleBoll = cleBoll

        '--- Sincronizzo gli eventi dei pannelli nel cle--
        AddHandler oCleBoll.RemoteEvent, AddressOf Me.GestisciEventiEntity

    End Sub

    ''' <summary>
    ''' Each reader below returns False only after handling an exception, and in that case the form
    ''' closes before anything is bound.
    ''' </summary>
    Public Overridable Sub FRMORCLAV_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim dttTemp As New DataTable

        Try
            ' The snapshot is taken before any refresh, so tlbAnnulla restores the entries as they
            ' stood when the form opened.
            dttMovcla = dsBoll.Tables("MOVCLA").Copy

            InitControls()

            If Not LeggiArticoli() Then
                Me.Close()
                Exit Sub
            End If

            If Not LeggiArticoliNoCarichi() Then
                Me.Close()
                Exit Sub
            End If

            If Not GetRigheCaricoCliente() Then
                Me.Close()
                Exit Sub
            End If

            ' Commits the xx_inquant updates, added entries and deletions made by
            ' GetRigheCaricoCliente, so they do not show as pending edits; deleted rows leave the
            ' table here.
            dsBoll.Tables("MOVCLA").AcceptChanges()

            dsBoll.Tables("MOVCLA").AcceptChanges()
            ' The whole table is bound; the article focus handler then applies the per-article
            ' filter through ApriMovcla.
            dcDocu.DataSource = dsBoll.Tables("MOVCLA")

            ' A failed header read stops setup here, with the form still open. The rules, the flag
            ' and the layout below are then not applied.
            If Not ImpostaRiferimDocumento() Then
                Exit Sub
            End If

            GctlSetRoules()

            ' Raised while the form is open; FormClosing lowers it only after the totals check
            ' passes.
            oCleBoll.bTestQtaClavMan = True

            ' Restores the saved grid heights; ActivatedFirst applies them again with limits once
            ' the form has its final size.
            grArti.Height = NTSCInt(oMenu.GetSettingBus("BSVECLAV", "Recent", ".", "spSplitter1", grArti.Height.ToString, " ", grArti.Height.ToString))
            grDocu.Height = NTSCInt(oMenu.GetSettingBus("BSVECLAV", "Recent", ".", "spSplitter2", grDocu.Height.ToString, " ", grDocu.Height.ToString))

            ' Unless the registry option is set, the Evaso flag cannot be changed.
            If Not CBool(oMenu.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "HhAbilitaEvasioneManuale", "0", " ", "0")) Then
                mc_flevas.Enabled = False
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Applies the saved splitter heights again, limited by the form's size. Example: the form is
    ''' 600 high and the stored article height is 500; 500 exceeds 450, so the article grid gets
    ''' 100. A stored detail height of 550 then exceeds 600-100=500, so the detail grid gets
    ''' Floor(500/2)=250.
    ''' </summary>
    Public Overridable Sub FRMVECLAV_ActivatedFirst(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ActivatedFirst
        Try
            Dim lngHeight As Integer = 0

            lngHeight = NTSCInt(oMenu.GetSettingBus("BSVECLAV", "Recent", ".", "spSplitter1", grArti.Height.ToString, " ", grArti.Height.ToString))
            If lngHeight > (Me.Height - 150) Then
                lngHeight = 100
            End If
            grArti.Height = lngHeight

            lngHeight = NTSCInt(oMenu.GetSettingBus("BSVECLAV", "Recent", ".", "spSplitter2", grDocu.Height.ToString, " ", grDocu.Height.ToString))
            If lngHeight > (Me.Height - grArti.Height) Then
                lngHeight = NTSCInt(Math.Floor((Me.Height - grArti.Height) / 2))
            End If
            grDocu.Height = lngHeight

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Before closing, the sum of mc_inquant over each article's entries for this body row must
    ''' equal the smaller of xx_quant and xx_quantdiba. Example: xx_quant 10, xx_quantdiba 8,
    ''' entries 3+4 give 7 against 8, so a warning is shown. Articles whose xx_quantdiba is 0 are
    ''' skipped. With either CarProdInVendita option set the mismatch blocks closing; otherwise the
    ''' user may go on. The flag is cleared and the heights are saved only when the loop ends
    ''' without cancelling.
    ''' </summary>
    Public Overridable Sub FRMVECLAV_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim drw As DataRow
        Dim decSum As Decimal
        Dim decRig As Decimal

        Try
            For Each drw In dttArti.Rows
                ' The ec_riga condition limits the sum to this body row's entries.
                decSum = NTSCDec(dsBoll.Tables("MOVCLA").Compute("SUM(mc_inquant)", "mc_incodart = " & CStrSQL(drw("xx_codart")) & " AND mc_ouriga = " & dtrEc("ec_riga").ToString()))
                decRig = NTSCDec(drw("xx_quant"))
                ' The expected quantity is capped at xx_quantdiba.
                If NTSCDec(drw("xx_quant")) > NTSCDec(drw("xx_quantdiba")) Then
                    decRig = NTSCDec(drw("xx_quantdiba"))
                End If
                If decSum <> decRig AndAlso NTSCDec(drw("xx_quantdiba")) > 0 Then
                    If Val(oMenu.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "CarProdInVendita ", "0", " ", "0")) <> 0 OrElse Val(oMenu.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "CarProdInVenditaSalva ", "0", " ", "0")) <> 0 Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 132254781427243437, "La somma delle quantità per l'articolo " & CStrSQL(drw("xx_codart")) & " non è coerente:" & ControlChars.NewLine & "Righe conto lavoro: " & decSum.ToString & " - Riga documento: " & decRig.ToString & ControlChars.NewLine & ControlChars.NewLine & "Non è possibile modificare le quantità scaricate rispetto a quelle indicate in Distinta Base se sono attive le opzioni di registro 'CarProdInVendita' e/o 'CarProdInVenditaSalva'."))
                        ' Cancelling keeps the form open with bTestQtaClavMan still raised.
                        e.Cancel = True
                        Return
                    Else
                        If oApp.MsgBoxInfoOkCancel_DefCancel(oApp.Tr(Me, 162264781426243637, "La somma delle quantità per l'articolo " & CStrSQL(drw("xx_codart")) & " non è coerente:" & ControlChars.NewLine & "Righe conto lavoro: " & decSum.ToString & " - Riga documento: " & decRig.ToString & "." & ControlChars.NewLine & "Proseguire comunque?")) = Windows.Forms.DialogResult.Cancel Then
                            e.Cancel = True
                            Return
                        End If
                    End If
                End If
            Next

            oCleBoll.bTestQtaClavMan = False

            oMenu.SaveSettingBus("BSVECLAV", "Recent", ".", "spSplitter1", grArti.Height.ToString, " ", True, True, False)
            oMenu.SaveSettingBus("BSVECLAV", "Recent", ".", "spSplitter2", grDocu.Height.ToString, " ", True, True, False)

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Dim objFind As FRMVECLAZ = Nothing
        Try
            ' A current detail row is required, because the dialog receives it as its starting
            ' context.
            If grvDocu.NTSGetCurrentDataRow() Is Nothing Then
                Exit Sub
            End If

            ' The dialog starts in document mode when the detail grid has focus and in article
            ' mode otherwise. The mode it reports on return picks the insert routine. Finally
            ' disposes it even after an error.
            objFind = CType(NTSNewFormModal("FRMVECLAZ"), FRMVECLAZ)
            If grvDocu.Focused Then
                objFind.bVisArti = False
            Else
                objFind.bVisArti = True
            End If
            objFind.Init(oMenu, Nothing, Me.DittaCorrente, Nothing)
            objFind.InitEntity(oCleBoll, dtrEc, grvDocu.NTSGetCurrentDataRow())
            objFind.dtrMovCla = grvDocu.NTSGetCurrentDataRow()
            objFind.dsBoll = dsBoll
            objFind.ShowDialog()
            If objFind.bSeleziona Then
                If objFind.bVisArti Then
                    InserisciMovclaArti(objFind.dttClaz)
                Else
                    InserisciMovclaDocu(objFind.dttClaz)
                End If
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            If objFind IsNot Nothing Then
                objFind.Dispose()
            End If
            objFind = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' For each article marked xx_sel = 'S', reads its loads from the entity for the body row's
    ''' warehouse (ec_magaz) and adds one MOVCLA entry per load. Input fields come from the load;
    ''' output fields come from dtrEc and the header's et_datdoc. Colli are zero and mc_carscar is
    ''' -1. Example: two marked articles with three loads and one load add four entries.
    ''' </summary>
    Public Overridable Sub InserisciMovclaArti(ByVal dttClaz As DataTable)
        Dim drwClaz() As DataRow
        Dim drwTemp As DataRow
        Dim dttTemp As DataTable
        Dim drwScarichi As DataRow

        Try
            drwClaz = dttClaz.Select("xx_sel = 'S'")
            If drwClaz.Length > 0 Then
                For Each drwTemp In drwClaz
                    dttTemp = oCleBoll.LeggiCarichi(drwTemp("mc_incodart").ToString, NTSCInt(dtrEc("ec_magaz")))
                    For Each drwScarichi In dttTemp.Rows
                        ' bNonValidare is raised only while each row is added and filled, and
                        ' lowered after.
                        oCleBoll.bNonValidare = True
                        oCleBoll.dttMOVCLA.Rows.Add(oCleBoll.dttMOVCLA.NewRow)
                        ' The row just added is the last one in the table, so it is filled through
                        ' that index.
                        With oCleBoll.dttMOVCLA.Rows(oCleBoll.dttMOVCLA.Rows.Count - 1)
                            .Item("codditt") = Me.DittaCorrente
                            .Item("mc_outipo") = dtrEc("ec_tipork")
                            .Item("mc_ouanno") = dtrEc("ec_anno")
                            .Item("mc_ouserie") = dtrEc("ec_serie")
                            .Item("mc_ounum") = dtrEc("ec_numdoc")
                            .Item("mc_oudatdoc") = oCleBoll.dttET.Rows(0).Item("et_datdoc")

                            .Item("mc_intipo") = drwScarichi("mc_intipo")
                            .Item("mc_inanno") = drwScarichi("mc_inanno")
                            .Item("mc_inserie") = drwScarichi("mc_inserie")
                            .Item("mc_innum") = drwScarichi("mc_innum")
                            .Item("mc_indatdoc") = drwScarichi("mc_indatdoc")
                            .Item("mc_inriga") = drwScarichi("mc_inriga")
                            .Item("mc_ouriga") = dtrEc("ec_riga")
                            .Item("mc_carscar") = -1
                            .Item("mc_incodart") = drwScarichi("mc_incodart")
                            .Item("mc_inquant") = drwScarichi("mc_inquant")
                            .Item("mc_incolli") = 0

                            .Item("mc_oucodart") = dtrEc("ec_codart")
                            .Item("mc_ouquant") = dtrEc("ec_quant")
                            .Item("mc_oucolli") = 0

                            .Item("mc_coefcons") = drwScarichi("mc_coefcons")
                            ' Notes are copied from the body row only when bTmp501 is set;
                            ' otherwise they stay null.
                            .Item("mc_note") = IIf(oCleBoll.bTmp501, dtrEc("ec_note"), DBNull.Value)

                            ' xx_inquant is filled only when the table has that column.
                            If oCleBoll.dttMOVCLA.Columns.Contains("xx_inquant") Then
                                .Item("xx_inquant") = drwScarichi("mc_inquant")
                            End If
                        End With
                        oCleBoll.bNonValidare = False
                    Next
                Next


                ' Commits the new entries as unchanged, then rebuilds the article list and calls
                ' the focus handler with Nothing to apply the filter again for the current
                ' article.
                oCleBoll.dttMOVCLA.AcceptChanges()

                '--- Rileggo gli articol movimentati--
                LeggiArticoli()

                '--- Rileggo i carichi--
                grvArti_NTSFocusedRowChanged(Nothing, Nothing)

            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Document-mode counterpart of InserisciMovclaArti. Each marked row already names a load line,
    ''' so it becomes one entry directly, with no load lookup. Unlike the article version, it sets
    ''' xx_inquant without checking for the column and does not rebuild the article list.
    ''' </summary>
    Public Overridable Sub InserisciMovclaDocu(ByVal dttClaz As DataTable)
        Dim drwClaz() As DataRow
        Dim drwTemp As DataRow

        Try

            drwClaz = dttClaz.Select("xx_sel = 'S'")
            If drwClaz.Length > 0 Then
                For Each drwTemp In drwClaz
                    oCleBoll.bNonValidare = True
                    oCleBoll.dttMOVCLA.Rows.Add(oCleBoll.dttMOVCLA.NewRow)
                    With oCleBoll.dttMOVCLA.Rows(oCleBoll.dttMOVCLA.Rows.Count - 1)
                        .Item("codditt") = Me.DittaCorrente
                        .Item("mc_outipo") = dtrEc("ec_tipork")
                        .Item("mc_ouanno") = dtrEc("ec_anno")
                        .Item("mc_ouserie") = dtrEc("ec_serie")
                        .Item("mc_ounum") = dtrEc("ec_numdoc")
                        .Item("mc_oudatdoc") = oCleBoll.dttET.Rows(0).Item("et_datdoc")

                        .Item("mc_intipo") = drwTemp("mc_intipo")
                        .Item("mc_inanno") = drwTemp("mc_inanno")
                        .Item("mc_inserie") = drwTemp("mc_inserie")
                        .Item("mc_innum") = drwTemp("mc_innum")
                        .Item("mc_indatdoc") = drwTemp("mc_indatdoc")
                        .Item("mc_inriga") = drwTemp("mc_inriga")
                        .Item("mc_ouriga") = dtrEc("ec_riga")
                        .Item("mc_carscar") = -1
                        .Item("mc_incodart") = drwTemp("mc_incodart")

                        .Item("mc_inquant") = drwTemp("mc_inquant")
                        .Item("xx_inquant") = drwTemp("mc_inquant")

                        .Item("mc_incolli") = 0

                        .Item("mc_oucodart") = dtrEc("ec_codart")
                        .Item("mc_ouquant") = dtrEc("ec_quant")
                        .Item("mc_oucolli") = 0

                        .Item("mc_coefcons") = drwTemp("mc_coefcons")
                        .Item("mc_note") = IIf(oCleBoll.bTmp501, dtrEc("ec_note"), DBNull.Value)

                    End With
                    oCleBoll.bNonValidare = False
                Next

                oCleBoll.dttMOVCLA.AcceptChanges()

            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' After confirmation, drops all MOVCLA entries of this body row and imports them again from
    ''' the snapshot, then closes. The restored entries reflect the state before
    ''' GetRigheCaricoCliente and ImpostaRiferimDocumento ran. Closing still runs the FormClosing
    ''' totals check.
    ''' </summary>
    Public Overridable Sub tlbAnnulla_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tlbAnnulla.ItemClick
        Dim drw() As DataRow
        Dim drwRitorno As DataRow
        Dim lngI As Integer

        Try
            If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 132255364641550607, "Sei sicuro di voler annullare tutte le modifiche?")) = Windows.Forms.DialogResult.Yes Then

                drw = dsBoll.Tables("MOVCLA").Select("mc_ouriga = " & dtrEc("ec_riga").ToString())
                ' Walks the selected array backwards. Delete removes a row added since the last
                ' commit at once; other rows leave at the AcceptChanges below.
                For lngI = drw.Length - 1 To 0 Step -1
                    drw(lngI).Delete()
                Next
                dsBoll.Tables("MOVCLA").AcceptChanges()

                drw = dttMovcla.Select("mc_ouriga = " & dtrEc("ec_riga").ToString())
                For Each drwRitorno In drw
                    ' ImportRow keeps each row's values and row state; the AcceptChanges below
                    ' then commits them.
                    dsBoll.Tables("MOVCLA").ImportRow(drwRitorno)
                Next
                dsBoll.Tables("MOVCLA").AcceptChanges()

                Me.Close()
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Acts only when the detail grid has focus. The grid's Before check can stop it; the entity
    ''' then restores the row at dcDocu's position under its current filter, and the grid's After
    ''' step runs only if that succeeds.
    ''' </summary>
    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try
            If grvDocu.Focused Then
                If Not grvDocu.NTSRipristinaRigaCorrenteBefore(dcDocu, True) Then Exit Sub

                If oCleBoll.RecordRipristinaClav(dcDocu.Position, dcDocu.Filter) Then
                    grvDocu.NTSRipristinaRigaCorrenteAfter()
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' With the article grid focused, deletes the article and all its entries for this body row,
    ''' then shows the first remaining article's entries. Otherwise deletes the current detail
    ''' entry, and removes the article too when that leaves it with no entries. Both branches ask
    ''' for confirmation and commit at once.
    ''' </summary>
    Public Overridable Sub tlbElimina_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tlbElimina.ItemClick
        Dim drwCancella() As DataRow
        Dim lngI As Integer

        Try
            If grvArti.Focused Then
                If grvArti.NTSGetCurrentDataRow() Is Nothing Then
                    Exit Sub
                End If

                If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 132067201234488309, "Confermi la cancellazione della materia prima?")) = Windows.Forms.DialogResult.Yes Then
                    drwCancella = dsBoll.Tables("MOVCLA").Select("mc_incodart = " & CStrSQL(grvArti.NTSGetCurrentDataRow()("xx_codart")) & " AND mc_ouriga = " & dtrEc("ec_riga").ToString())
                    For lngI = drwCancella.Length - 1 To 0 Step -1
                        drwCancella(lngI).Delete()
                    Next
                    dsBoll.Tables("MOVCLA").AcceptChanges()

                    dcArti.RemoveCurrent()
                    dttArti.AcceptChanges()

                    If dttArti.Rows.Count > 0 Then
                        ' Uses row 0 of the table, not the row the grid focuses after the removal.
                        ApriMovcla(dttArti.Rows(0).Item("xx_codart").ToString())
                    End If

                End If
            Else
                If grvArti.NTSGetCurrentDataRow() Is Nothing Then
                    Exit Sub
                End If

                If grvDocu.NTSGetCurrentDataRow() Is Nothing Then
                    Exit Sub
                End If

                If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 132067201565130018, "Confermi la cancellazione?")) = Windows.Forms.DialogResult.Yes Then
                    ' RemoveCurrent deletes the MOVCLA row currently selected in the filtered
                    ' view.
                    dcDocu.RemoveCurrent()
                    dsBoll.Tables("MOVCLA").AcceptChanges()

                    ' Same article-and-body-row condition as ApriMovcla, counted after the delete.
                    If dsBoll.Tables("MOVCLA").Select("mc_incodart = " & CStrSQL(grvArti.NTSGetCurrentDataRow()("xx_codart")) & " AND mc_ouriga = " & dtrEc("ec_riga").ToString()).Length = 0 Then
                        dcArti.RemoveCurrent()
                        dttArti.AcceptChanges()
                    End If
                End If
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            Me.Close()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Also called directly with Nothing arguments to refresh the detail grid after an insert.
    ''' </summary>
    Public Overridable Sub grvArti_NTSFocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvArti.NTSFocusedRowChanged
        Try
            If grvArti.NTSGetCurrentDataRow() IsNot Nothing Then
                ApriMovcla(NTSCStr(grvArti.NTSGetCurrentDataRow()("xx_codart")))
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Detaches the grid while the filter changes, then binds it again, so the detail grid shows
    ''' only strCodart's entries for the current body row. Returns True, or the default False after
    ''' a handled exception.
    ''' </summary>
    Public Overridable Function ApriMovcla(strCodart As String) As Boolean
        Try
            grDocu.DataSource = Nothing
            dcDocu.Filter = "mc_incodart = " & CStrSQL(strCodart) & " AND mc_ouriga = " & dtrEc("ec_riga").ToString

            grDocu.DataSource = dcDocu

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function


    ''' <summary>
    ''' Builds the article list from this body row's entries through the entity and binds it to the
    ''' article grid. With no entries it returns True without rebinding, so dttArti keeps whatever
    ''' it held before. Returns False only after a handled exception.
    ''' </summary>
    Public Overridable Function LeggiArticoli() As Boolean
        Try
            Dim drwRighe() As DataRow

            drwRighe = dsBoll.Tables("MOVCLA").Select("mc_ouriga = " & dtrEc("ec_riga").ToString())
            If drwRighe.Length = 0 Then
                Return True
            End If

            dttArti = oCleBoll.LeggiArticoliMovCla(dsBoll.Tables("MOVCLA"), drwRighe, dtrEc)
            dttArti.AcceptChanges()

            dcArti.DataSource = dttArti
            grArti.DataSource = dcArti

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Same pattern for the second grid, fed by LeggiArticoliNoCarichiMovCla. Unlike LeggiArticoli,
    ''' it rebuilds even when the body row has no entries.
    ''' </summary>
    Public Overridable Function LeggiArticoliNoCarichi() As Boolean
        Dim dttTemp As New DataTable

        Try
            dttArti2 = oCleBoll.LeggiArticoliNoCarichiMovCla(dsBoll.Tables("MOVCLA"), dtrEc)
            dttArti2.AcceptChanges()

            dcArti2.DataSource = dttArti2
            grArti2.DataSource = dcArti2

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Adds the reference and tm_*par display columns when they are missing. For every MOVCLA row,
    ''' of all body rows, it reads the input document's header by type, year, series and number, and
    ''' copies tm_riferim, tm_annpar, tm_alfpar and tm_numpar. A failed read returns False at once,
    ''' leaving the later rows unfilled. Finally clears and disposes the temporary table.
    ''' </summary>
    Public Overridable Function ImpostaRiferimDocumento() As Boolean
        Dim dttTemp As New DataTable
        Dim drw As DataRow
        Dim ColMovCla As DataColumnCollection

        Try
            ColMovCla = dsBoll.Tables("MOVCLA").Columns
            If Not ColMovCla.Contains("xx_riferim") Then ColMovCla.Add("xx_riferim", GetType(String))
            If Not ColMovCla.Contains("xx_annpar") Then ColMovCla.Add("xx_annpar", GetType(Integer))
            If Not ColMovCla.Contains("xx_alfpar") Then ColMovCla.Add("xx_alfpar", GetType(String))
            If Not ColMovCla.Contains("xx_numpar") Then ColMovCla.Add("xx_numpar", GetType(Integer))

            ' Commits pending changes, including the rows GetRigheCaricoCliente marked deleted, so
            ' the loop below meets no Deleted row; reading the values of a Deleted row throws.
            dsBoll.Tables("MOVCLA").AcceptChanges()

            For Each drw In dsBoll.Tables("MOVCLA").Rows
                With drw
                    If oCleBoll.GetTestmag(NTSCStr(.Item("mc_intipo")), NTSCInt(.Item("mc_inanno")), NTSCStr(.Item("mc_inserie")), NTSCInt(.Item("mc_innum")), dttTemp) = False Then
                        Return False
                    End If
                    ' When no header row is found, the reference columns of that entry stay as
                    ' they were.
                    If dttTemp.Rows.Count > 0 Then
                        .Item("xx_riferim") = dttTemp.Rows(0).Item("tm_riferim")
                        .Item("xx_annpar") = dttTemp.Rows(0).Item("tm_annpar")
                        .Item("xx_alfpar") = dttTemp.Rows(0).Item("tm_alfpar")
                        .Item("xx_numpar") = dttTemp.Rows(0).Item("tm_numpar")
                    End If
                End With
            Next
            ' The copied references are display values, so they are committed rather than left as
            ' pending edits.
            dsBoll.Tables("MOVCLA").AcceptChanges()

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            dttTemp.Clear()
            dttTemp.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Refreshes the available quantity (xx_inquant) and the lot of the body row's entries, and
    ''' adds entries for loads not yet used. It first zeroes xx_inquant on those entries. Then, per
    ''' article, it asks ZoomClavDocu for candidate load lines, using the article's first entry.
    ''' Only candidates with xx_sel = "N" count: a matching entry gets GetClavAltriScarichi as its
    ''' quantity, and a missing one is added with mc_inquant 0. A second pass fills entries still at
    ''' zero.
    ''' </summary>
    Public Overridable Function GetRigheCaricoCliente() As Boolean
        Dim drwRicerca As DataRow
        Dim drwRighe() As DataRow
        Dim dttScaCar As DataTable
        Dim drwScaCar As DataRow
        Dim drwNew() As DataRow
        Dim drwTemp As DataRow

        Try
            'Ciclo che svuota sempre i campi datagrid e tutti gli usati della disponibilità  nei clav
            drwRighe = dsBoll.Tables("MOVCLA").Select("mc_ouriga = " & dtrEc("ec_riga").ToString())
            ' Zeroing first means any entry the loops below do not reach is picked up by the
            ' second pass.
            For Each drwRicerca In drwRighe
                drwRicerca("xx_inquant") = 0
            Next

            'cerco il carico articolo in base alla dttarti articoolo selezionato primo ciclo
            For Each drwRicerca In dttArti.Rows
                drwRighe = dsBoll.Tables("MOVCLA").Select("mc_incodart = " & CStrSQL(drwRicerca("xx_codart")) & " AND mc_ouriga = " & dtrEc("ec_riga").ToString())
                If drwRighe.Length > 0 Then

                    dttScaCar = oCleBoll.ZoomClavDocu(dtrEc, drwRighe(0), "", "", "M", 0, "", 0)

                    For Each drwTemp In dttScaCar.Rows

                        If NTSCStr(drwTemp("xx_sel")) <> "N" Then
                            Continue For
                        End If

                        drwNew = dsBoll.Tables("MOVCLA").Select("mc_intipo = " & CStrSQL(drwTemp("mc_intipo")) & " AND mc_inanno = " & drwTemp("mc_inanno").ToString() & " AND mc_inserie = " & CStrSQL(drwTemp("mc_inserie")) &
                                        " AND mc_innum = " & drwTemp("mc_innum").ToString() & " AND mc_inriga = " & drwTemp("mc_inriga").ToString() & " AND mc_ouriga = " & dtrEc("ec_riga").ToString())

                        ' An entry matches on input type, year, series, number, line and body row;
                        ' with several matches only the first is updated.
                        If drwNew.Length >= 1 Then
                            'se l'ha trovato  aggiorna la xx_inquant con quella  del carico 
                            drwNew(0).Item("xx_inquant") = oCleBoll.GetClavAltriScarichi(dtrEc, drwTemp)

                            Dim dtbLotto As DataTable = oCleBoll.GetLottoContoLavoro(Me.DittaCorrente, drwTemp)
                            If dtbLotto IsNot Nothing AndAlso dtbLotto.Rows.Count > 0 Then
                                drwNew(0).Item("xxo_lottox") = dtbLotto.Rows(0).Item("xxo_lottox")
                            End If
                        Else
                            'se non l'ha trovata aggiunge usando i dati del carico
                            oCleBoll.bNonValidare = True
                            ' New entries start with mc_inquant 0, so they show the available
                            ' quantity without consuming any of it.
                            oCleBoll.dttMOVCLA.Rows.Add(oCleBoll.dttMOVCLA.NewRow)

                            With oCleBoll.dttMOVCLA.Rows(oCleBoll.dttMOVCLA.Rows.Count - 1)
                                .Item("codditt") = Me.DittaCorrente
                                .Item("mc_outipo") = dtrEc("ec_tipork")
                                .Item("mc_ouanno") = dtrEc("ec_anno")
                                .Item("mc_ouserie") = dtrEc("ec_serie")
                                .Item("mc_ounum") = dtrEc("ec_numdoc")
                                .Item("mc_oudatdoc") = oCleBoll.dttET.Rows(0).Item("et_datdoc")

                                .Item("mc_intipo") = drwTemp("mc_intipo")
                                .Item("mc_inanno") = drwTemp("mc_inanno")
                                .Item("mc_inserie") = drwTemp("mc_inserie")
                                .Item("mc_innum") = drwTemp("mc_innum")
                                .Item("mc_indatdoc") = drwTemp("mc_indatdoc")
                                .Item("mc_inriga") = drwTemp("mc_inriga")
                                .Item("mc_ouriga") = dtrEc("ec_riga")
                                .Item("mc_carscar") = -1
                                .Item("mc_incodart") = drwTemp("mc_incodart")
                                .Item("mc_inquant") = 0

                                .Item("xx_inquant") = oCleBoll.GetClavAltriScarichi(dtrEc, drwTemp)
                                .Item("mc_incolli") = 0

                                .Item("mc_oucodart") = dtrEc("ec_codart")
                                .Item("mc_ouquant") = dtrEc("ec_quant")
                                .Item("mc_oucolli") = 0

                                .Item("mc_coefcons") = drwTemp("mc_coefcons")
                                .Item("mc_note") = IIf(oCleBoll.bTmp501, drwTemp("mc_note"), DBNull.Value)

                                Dim dtbLotto As DataTable = oCleBoll.GetLottoContoLavoro(Me.DittaCorrente, drwTemp)
                                If dtbLotto IsNot Nothing AndAlso dtbLotto.Rows.Count > 0 Then
                                    .Item("xxo_lottox") = dtbLotto.Rows(0).Item("xxo_lottox")
                                End If
                            End With

                            oCleBoll.bNonValidare = False
                        End If
                    Next
                End If
            Next

            'secondo ciclo che riempie i xx_inquant rimasti fuori

            For Each drwScaCar In dsBoll.Tables("MOVCLA").Select("mc_ouriga = " & dtrEc("ec_riga").ToString() & " And xx_inquant = 0")
                ' Recomputes each entry whose quantity is still 0 after the first pass, including
                ' entries of articles that had no candidates.
                drwScaCar("xx_inquant") = oCleBoll.GetClavAltriScarichi(dtrEc, drwScaCar)
            Next

            ' Unless MostraDdtCLavSaldoZero is set, entries that neither consume anything nor have
            ' anything available are deleted. Example: an entry with mc_inquant 0 and xx_inquant 0
            ' goes; one with mc_inquant 0 and xx_inquant 5 stays. The deletions stay pending until
            ' the next AcceptChanges.
            If Val(oMenu.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "MostraDdtCLavSaldoZero", "0", " ", "0")) = 0 Then
                For Each drwScaCar In dsBoll.Tables("MOVCLA").Select("mc_ouriga = " & dtrEc("ec_riga").ToString() & " AND mc_inquant = 0 AND xx_inquant = 0")
                    drwScaCar.Delete()
                Next
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Calls the entity's ScriviMovCla for the body row, then runs the Load readers again so the
    ''' grids, quantities and references match. Unlike Load, it ignores the result of
    ''' GetRigheCaricoCliente. The deletions it leaves pending are committed at the start of
    ''' ImpostaRiferimDocumento.
    ''' </summary>
    Public Overridable Sub tlbRicalcolaDatiCLav_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbRicalcolaDatiCLav.ItemClick
        Try
            oCleBoll.ScriviMovCla(dtrEc, True)

            If Not LeggiArticoli() Then
                Me.Close()
                Exit Sub
            End If

            If Not LeggiArticoliNoCarichi() Then
                Me.Close()
                Exit Sub
            End If

            GetRigheCaricoCliente()

            If Not ImpostaRiferimDocumento() Then
                Exit Sub
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
End Class
