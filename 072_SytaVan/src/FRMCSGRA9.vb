' Shows a read-only grid of report rows for one of several report kinds, chosen by the CLECSSTAA
' entity's nGraaTipoStampa value, and opens modal detail forms for the selected row. The caller
' must run Init, then InitEntity, before the form loads, because the Load handler reads oCleStaa.
' On load, InitControls configures the fields and combo tables. GraaApri then fills dsGraa, and
' its "TABELLA" table is bound to the grid through dcGraa. The same oCleStaa instance is passed to
' every detail form it opens, so the entity carries the selected row and lead code between the
' forms.
Imports System.Data.SqlClient

Public Class FRMCSGRA9
	Inherits FRM__CHIL
    '--------------------------------------------------------------------------------------------------
    ' DESCRIZIONE : form stampa analisi lead
    '--------------------------------------------------------------------------------------------------
    '
    Public oCleStaa As CLECSSTAA
    ''' <summary>
    ''' Holds the parameter object passed to Init; the detail forms opened here each receive a
    ''' fresh, empty CLE__CLDP instead.
    ''' </summary>
    Public oCallParams As CLE__CLDP
    '
    Public dsGraa As New DataSet
    ''' <summary>
    ''' Sits between dsGraa's "TABELLA" table and the grid grGraa, so the grid's current row follows
    ''' the binding source.
    ''' </summary>
    Public dcGraa As New System.Windows.Forms.BindingSource
    Public dttGraa As DataTable = Nothing
    Public dtrGraa() As DataRow = Nothing
    '
    '===============================================================================================
    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        '------------------------------------------------------------------------------------------
        Me.oMenu = Menu
        ' The application object comes from the menu, so Menu must not be Nothing or this line
        ' throws before anything else is set.
        Me.oApp = oMenu.App
        '
        Me.oCallParams = Param

        ' An empty Ditta argument means "use the application's current ditta", so callers can omit
        ' it.
        If Ditta <> "" Then
            Me.DittaCorrente = Ditta
        Else
            Me.DittaCorrente = oApp.Ditta
        End If
        '
        Me.GctlTipoDoc = ""
        '
        'required for Win Form Designer support
        Me.InitializeComponent()

        ' Runs after InitializeComponent so it captures the designer size, which stops the user
        ' from shrinking the window below its initial layout.
        Me.MinimumSize = Me.Size

        'Return TRUE if OK, FALSE in case of error
        Return True
    End Function

    '===============================================================================================
    Public Overridable Sub InitEntity(ByRef cleStaa As CLECSSTAA)
        '--------------------------------------------------------------------------------
        oCleStaa = cleStaa

        ' Each call adds another handler, so calling InitEntity twice on the same entity would
        ' deliver every RemoteEvent to GestisciEventiEntity twice.
        AddHandler oCleStaa.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    '===============================================================================================
    Public Overridable Sub InitControls()
        'Inizializza i oggetti del Form (se Optional SharedControls è Nothing) oppure 
        'crea riferimenti agli oggetti esistenti nella Maschera in uso in quel momento
        '-----------------------------------------------------------------------------------------------
        'Dati dei combo
        Dim dttFldStat As New DataTable
        Dim dttFldFest As DataTable
        Dim dttFldGgor As New DataTable
        dttFldFest = New DataTable


        ' Paired with the call with True at the end of the method, outside the Try, so the closing
        ' call still runs when setup throws.
        Me.InitControlsBeginEndInit(Me, False)

        Try
            ' Image-path failures are swallowed here so a missing image folder cannot stop the
            ' rest of the control setup.
            Try
                Me.tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                Me.tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                Me.tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                Me.tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"

            Catch ex As Exception
            End Try
            '
            '-----------------------------------------------------------------------------------------------
            Me.tlbMain.NTSSetToolTip()
            '-----------------------------------------------------------------------------------------------
            '
            'Crea una tabella con le Status:
            dttFldStat.Columns.Add("cod", GetType(String))
            ' Every combo below is set up with "val" as the displayed text and "cod" as the stored
            ' value.
            dttFldStat.Columns.Add("val", GetType(String))
            '
            dttFldStat.Rows.Add(New Object() {"C", "In corso"})
            dttFldStat.Rows.Add(New Object() {"A", "In corso di attivazione"})
            dttFldStat.Rows.Add(New Object() {"S", "Sospeso"})
            dttFldStat.Rows.Add(New Object() {"D", "Disdettato"})
            dttFldStat.Rows.Add(New Object() {"Z", "Scaduto"})
            dttFldStat.Rows.Add(New Object() {"X", "Sostituito"})
            ' AcceptChanges marks the seeded rows as unchanged, so the lookup table carries no
            ' pending additions.
            dttFldStat.AcceptChanges()
            '
            'Crea una tabella con Giorni/ore
            dttFldGgor.Columns.Add("cod", GetType(String))
            dttFldGgor.Columns.Add("val", GetType(String))
            '
            dttFldGgor.Rows.Add(New Object() {"G", "Giorni"})
            dttFldGgor.Rows.Add(New Object() {"O", "Ore"})
            ' Two codes only: "G" for days and "O" for hours.
            dttFldGgor.AcceptChanges()
            '
            'Crea una tabella sabato/domenica
            dttFldFest.Columns.Add("cod", GetType(String))
            dttFldFest.Columns.Add("val", GetType(String))
            '
            dttFldFest.Rows.Add(New Object() {"S", "Anche sabato e domenica"})
            ' The weekend rule has three codes: "S" counts both weekend days, "N" counts neither,
            ' and "T" counts Saturday but not Sunday.
            dttFldFest.Rows.Add(New Object() {"N", "Nè sabato nè domenica"})
            dttFldFest.Rows.Add(New Object() {"T", "Si sabato, no domeniche"})
            dttFldFest.AcceptChanges()

            ' Each caption goes through oApp.Tr with a numeric key and an Italian default text.
            edProv.NTSSetParam(oMenu, oApp.Tr(Me, 129458826607829314, "Provincia"), 0)
            edCitta.NTSSetParam(oMenu, oApp.Tr(Me, 129458826607985174, "Città"), 0)
            edCap.NTSSetParam(oMenu, oApp.Tr(Me, 129458826608296894, "Cap"), 0)
            edIndir.NTSSetParam(oMenu, oApp.Tr(Me, 129458826608764474, "Indirizzo"), 0)
            edDescr1.NTSSetParam(oMenu, oApp.Tr(Me, 129458826608920334, "Descrizione"), 0)
            ' Unlike the plain text fields, the lead field is set up with NTSSetParamTabe and the
            ' argument 14.
            edCodlead.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129458826609076194, "Lead"), 14)
            edData.NTSSetParam(oMenu, oApp.Tr(Me, 129458826609232054, "Data"), True)
            edTitolo.NTSSetParam(oMenu, oApp.Tr(Me, 129458826609543774, "Titolo"), 0)
            '
            grvGraa.NTSSetParam(oMenu, oApp.Tr(Me, 128788386634737149, "Stampa"))
            '
            nnc_numcontr.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460314978494868, "ID"), "0", 9, 0, 999999999)
            nnc_conto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460314978651678, "Cod. conto"), "0", 9, 0, 999999999)
            an_descr1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460314978808488, "Descr. conto"), 0, True)
            nnc_codnntc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460314978965298, "Tipo contratto"), "0", 9, 0, 999999999)
            tb_desnntc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460314979122108, "Descr. tipo contratto"), 0, True)
            nnc_datastip.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129460314979278918, "Data stipula"), True)
            nnc_datascan.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129460314979435728, "Data scadenza"), True)

            ' The status combo is bound to the status table built above, so the field holds the
            ' letter code while the list shows the description.
            nnc_status.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129460314979592538, "Status"), dttFldStat, "val", "cod")
            nnr_datadec.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129460314979749348, "Data dec. canone"), True)
            nnr_datascad.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129460314979906158, "Data sca. canone"), True)
            nnr_canonean.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460314980062968, "Canone int. per."), "#,##0.00", 15)
            nnr_canoneac.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460314980219778, "Canone periodo"), "#,##0.00", 15)
            nnr_fatturato.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129460314980376588, "Fatturato"), "S", "N")
            nnr_canonefat.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460314980533398, "Importo fatturato"), "#,##0.00", 15)
            nnc_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460314980690208, "Note"), 0, True)
            ' The SLA code is a numeric field set up through NTSSetParamNUMTabe with 345, paired
            ' with a separate description field below.
            tb_codtsla.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 130420522929008800, "Codice SLA"), 345)
            tb_destsla.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130420522929165052, "Descr. SLA"), 0, True)
            '
            tb_ggore.NTSSetParamCMB(oMenu, oApp.Tr(Me, 130420522929321304, "Giorni/ore"), dttFldGgor, "val", "cod")
            tb_ngioorebas.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130420522929477556, "Giorni/ore bassa priorità"), "#,##0.00", 15)
            tb_ngiooremed.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130420522929633808, "Giorni/ore media priorità"), "#,##0.00", 15)
            tb_ngioorealt.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130420522929790060, "Giorni/ore alta priorità"), "#,##0.00", 15)
            '
            tb_contfest.NTSSetParamCMB(oMenu, oApp.Tr(Me, 130420522929946312, "Conteggia festivi"), dttFldFest, "val", "cod")
            '
            tb_dal1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130420522930102564, "Dalle (mattino)"), "#,##0.00", 15)
            tb_al1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130420522930258816, "Alle (mattino)"), "#,##0.00", 15)
            tb_dal2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130420522930415068, "Dalle (pomeriggio)"), "#,##0.00", 15)
            tb_al2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130420522930571320, "Alle (pomeriggio)"), "#,##0.00", 15)
            '-----------------------------------------------------------------------------------------------
            '
            edProv.Enabled = False
            edCitta.Enabled = False
            edCap.Enabled = False
            edIndir.Enabled = False
            edDescr1.Enabled = False
            edCodlead.Enabled = False
            edData.Enabled = False
            edTitolo.Enabled = False

            ' The grid is display-only: inserting, editing and deleting are all switched off, and
            ' the control itself is disabled.
            grvGraa.NTSAllowInsert = False
            grvGraa.NTSAllowUpdate = False
            grvGraa.NTSAllowDelete = False
            grvGraa.Enabled = False
            '-----------------------------------------------------------------------------------------------
            '
            Call NTSScriptExec("InitControls", Me, Nothing)
            '-----------------------------------------------------------------------------------------------
        Catch ex As Exception
            ' Any setup error is reported through GestError instead of propagating, so the form
            ' can still open with part of its setup done.
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        '
        Me.InitControlsBeginEndInit(Me, True)

    End Sub

    Public Overridable Sub FRMCSGRA9_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dttMacrSta As New DataTable
        Dim strErrore As String
        '
        Try
            ' Controls must be configured before any data is bound to them, so this call comes
            ' first.
            Call Me.InitControls()

            ' The caption depends on the report kind; a value outside 0 to 12 keeps the designer
            ' caption.
            Select Case oCleStaa.nGraaTipoStampa

                Case 0
                    Me.Text = "Stampa/visualizzazione Chiamate"

                Case 1, 2, 4
                    Me.Text = "Stampa/visualizzazione Chiamate + Attività da svolgere"

                Case 3, 5
                    Me.Text = "Stampa/visualizzazione Chiamate + Attività eseguite"

                Case 6
                    Me.Text = "Stampa/visualizzazione Matricole per articolo"

                Case 7
                    Me.Text = "Stampa/visualizzazione Matricole per cliente"

                Case 8
                    Me.Text = "Stampa/visualizzazione Matricole + Chiamate relative"

                Case 9
                    Me.Text = "Stampa/visualizzazione Matricole + Attività eseguite"

                Case 10
                    Me.Text = "Stampa/visualizzazione Contratti"

                Case 11
                    Me.Text = "Stampa/visualizzazione Matricole + Contratti"

                Case 12
                    Me.Text = "Stampa/visualizzazione Ricambi + Attività eseguite + Chiamate + Movimenti di magazzino"

            End Select

            ' The ricambi filter is copied into the entity's working field before GraaApri runs.
            oCleStaa.strWhereNnricambi = oCleStaa.strGraaWhereNnricambi
            '
            If Not oCleStaa.GraaApri(Me.DittaCorrente, dsGraa) Then
                ' Close does not leave this method, so it is left here and the binding below is
                ' skipped.
                Me.Close()
                Exit Sub
            End If
            '
            dcGraa.DataSource = dsGraa.Tables("TABELLA")
            ' Binding through dcGraa rather than the table lets NTSGetCurrentDataRow in the detail
            ' handler find the selected row.
            grGraa.DataSource = dcGraa

            ' The lead button starts disabled; its click handler also exits when no lead code is
            ' present.
            cmdLead.Enabled = False

            ' The date and title shown in the header come from the entity, not from the loaded
            ' rows.
            edData.Text = oCleStaa.strGraaData
            edTitolo.Text = oCleStaa.strGraaTitolo

            ' The button label matches the detail form opened in cmdVisualizza_Click: kinds 2, 3
            ' and 9 show detail, and kinds 4, 5 and 12 show spare parts. Every other kind hides
            ' the button.
            Select Case oCleStaa.nGraaTipoStampa
                '
                Case 2, 3, 9
                    '
                    cmdVisualizza.Text = "&Visualizza dettaglio..."
                    '
                Case 4, 5, 12
                    '
                    cmdVisualizza.Text = "&Visualizza ricambi..."
                Case Else
                    '
                    cmdVisualizza.Visible = False
                    '
            End Select

            ' Applied after binding and button setup, so it sees the final state of the controls.
            Call GctlSetRoules()
            Me.Cursor = Cursors.Default


        Catch ex As Exception
            ' The cursor is reset here too, so an error during loading does not leave the wait
            ' cursor showing.
            Me.Cursor = Cursors.Default
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The binding source and dataset are released on close; any error while disposing them is
    ''' ignored.
    ''' </summary>
    Public Overridable Sub FRMCSGRA9_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            dcGraa.Dispose()
            dsGraa.Dispose()
        Catch
        End Try
    End Sub

#Region " Eventi Toolbar "
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        ' Gestore click della toolbar.Tasto BOTTONE_ZOOM
        '
        Dim oParent As Control = Nothing
        Dim zX As New CLE__PATB
        '
        Try
            ' Zoom runs only when a control able to zoom can be found; otherwise the click does
            ' nothing.
            oParent = NTSFindControlForZoom()
            If oParent Is Nothing Then Exit Sub
            '
            Call NTSCallStandardZoom()
        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub 'tlbZoom_ItemClick
    '
    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Gestore click della toolbar. Tasto BOTTONE_GUIDA
        SendKeys.Send("{F1}")
    End Sub 'tlbGuida_ItemClick
    '
    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        '-------------------------------------------------------------------------------------------
        ' Gestore click della toolbar. Tasto BOTTONE_CHIUDI
        Me.Close()
    End Sub 'tlbEsci_Click
#End Region

#Region "Eventi pulsante di dettaglio, Dati lead"
    Public Overridable Sub cmdVisualizza_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles cmdVisualizza.Click
        '-------------------------------------------------------------------------------------------
        Dim fr1 As FRMCSDET1
        Dim fr2 As FRMCSDET2
        Dim fr3 As FRMCSDET3
        ' Each detail form receives an empty parameter object; the data it needs comes through the
        ' shared oCleStaa.
        Dim zPar As New CLE__CLDP
        fr1 = Nothing
        fr2 = Nothing
        fr3 = Nothing
        '
        Try

            ' Without a selected grid row there is nothing to show, so the click is ignored.
            If grvGraa.NTSGetCurrentDataRow Is Nothing Then
                Exit Sub
            End If

            ' The entity must accept the selected row before any detail form opens; if Visualizza
            ' returns False, no form opens.
            If Not oCleStaa.Visualizza(grvGraa.NTSGetCurrentDataRow) Then
                Exit Sub
            End If

            ' Kind 2 opens FRMCSDET1, kinds 3 and 9 open FRMCSDET2, and kinds 4, 5 and 12 open
            ' FRMCSDET3. Kind 12 therefore opens the same form as 4 and 5, even though its caption
            ' also lists calls and stock movements.
            Select Case oCleStaa.nGraaTipoStampa
                '
                Case 2
                    '
                    fr1 = NTSNewFormModal("FRMCSDET1")
                    fr1.Init(oMenu, zPar, DittaCorrente)
                    ' The detail form gets the same entity instance, so it can read what
                    ' Visualizza prepared from the selected row.
                    fr1.InitEntity(oCleStaa)
                    fr1.ShowDialog()
                    '
                Case 3, 9
                    '
                    fr2 = NTSNewFormModal("FRMCSDET2")
                    fr2.Init(oMenu, zPar, DittaCorrente)
                    fr2.InitEntity(oCleStaa)
                    fr2.ShowDialog()

                Case 4, 5, 12
                    '
                    fr3 = NTSNewFormModal("FRMCSDET3")
                    fr3.Init(oMenu, zPar, DittaCorrente)
                    fr3.InitEntity(oCleStaa)
                    fr3.ShowDialog()
                    '
            End Select

        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' A form shown with ShowDialog is not disposed when it closes, so the Finally block
            ' disposes whichever form was created, even when an error occurred.
            If fr1 IsNot Nothing Then
                fr1.Dispose()
            End If
            fr1 = Nothing
            If fr2 IsNot Nothing Then
                fr2.Dispose()
            End If
            fr2 = Nothing
            If fr3 IsNot Nothing Then
                fr3.Dispose()
            End If
            fr3 = Nothing
        End Try
    End Sub
    '
    Public Overridable Sub cmdLead_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles cmdLead.Click
        Dim fr1 As FRMCSDALE
        Dim zPar As New CLE__CLDP
        fr1 = Nothing
        Try

            ' An empty lead code would give no valid value for NTSCInt, so the click is ignored.
            If edCodlead.Text = "" Then
                Exit Sub
            End If
            ' The lead code is stored on the shared entity before the form opens, so FRMCSDALE
            ' reads it through InitEntity.
            oCleStaa.lDaleCodlead = NTSCInt(edCodlead.Text)
            '
            fr1 = NTSNewFormModal("FRMCSDALE")
            fr1.Init(oMenu, zPar, DittaCorrente)
            fr1.InitEntity(oCleStaa)
            fr1.ShowDialog()

        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' The modal lead form is disposed here on every path, including after an exception.
            If fr1 IsNot Nothing Then
                fr1.Dispose()
            End If
            fr1 = Nothing
        End Try
    End Sub
#End Region
End Class
