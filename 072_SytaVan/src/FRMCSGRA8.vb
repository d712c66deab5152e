''' <summary>
''' A read-only print and preview form: it shows the rows that the shared CLECSSTAA entity loads
''' into dsGraa, and it shows the lead's address for whichever grid row has focus. The caller must
''' call Init and then InitEntity before the form loads, because the Load handler reads
''' oCleStaa.nGraaTipoStampa and asks the entity to fill the dataset through GraaApri. That print
''' type number sets the window title and the label and visibility of the detail button. The detail
''' button passes the focused row to the entity's Visualizza and opens one of three detail forms
''' that share the same entity. The lead button passes the displayed lead code to another modal form
''' through that entity.
''' </summary>
Public Class FRMCSGRA8
    Inherits FRM__CHIL

#Region "Classi collegate al programma (Entities)"
    ''' <summary>
    ''' Entity shared with every detail form this form opens. It is set only by InitEntity, so the
    ''' Load handler and both buttons assume InitEntity has already run.
    ''' </summary>
    Public oCleStaa As CLECSSTAA
#End Region

#Region "Parametri da passare al programma"
    Public oCallParams As CLE__CLDP                                              ' Parametri da passare al programma
#End Region

#Region "Dataset collegati alla gestione"
    ''' <summary>
    ''' Filled by oCleStaa.GraaApri in the Load handler; the code then expects it to hold a table
    ''' named "TABELLA".
    ''' </summary>
    Public dsGraa As New DataSet                                            ' dataset principale della gestione
    ''' <summary>
    ''' Sits between the "TABELLA" table and the grid, and is disposed together with dsGraa when the
    ''' form closes.
    ''' </summary>
    Public dcGraa As New BindingSource
    Public dttGraa As System.Data.DataTable = Nothing                       ' datatable associato alla tabella principale
    Public dtrGraa As System.Data.DataRow() = Nothing                       ' vettore che conterra' le righe lette
#End Region

    ''' <summary>
    ''' Stores the menu, application and call parameters, picks the company and builds the controls.
    ''' It returns True on every path that completes; exceptions from InitializeComponent reach the
    ''' caller.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, _
                        ByRef Param As CLE__CLDP, _
                        Optional ByVal Ditta As String = "", _
                        Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' An empty Ditta means the application's current company, so Init(menu, params) works on
        ' oApp.Ditta.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""

        ' Inizializzazione dei controlli componenti la gestione

        Call InitializeComponent()

        ' -----------------------------------------------------
        ' Dimensionamento della gestione
        ' -----------------------------------------------------

        Me.MinimumSize = Me.Size

        ' MinimumSize was copied from the designer size just above, so the user cannot shrink the
        ' window below its designed layout.
        Return True

    End Function
    
    ''' <summary>
    ''' Called from the Load handler before any data is read. It sets captions, ranges and the
    ''' status lookup for the grid columns, and leaves every header field and the grid closed to
    ''' editing.
    ''' </summary>
    Public Overridable Sub InitControls()

        ' Lookup table for the status combo: "cod" holds the single-letter code in op_status and
        ' "val" holds the label shown to the user.
        Dim dttDomande As New DataTable

        Call Me.InitControlsBeginEndInit(Me, False)

        Try
            ' This inner Try ignores image errors on its own, so a missing image folder leaves the
            ' toolbar without icons but does not stop the rest of the setup.
            Try
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch ex As Exception

            End Try

            ' Inserire qui il codice di inizializzazione dei controlli
            tlbMain.NTSSetToolTip()

            ' TABELLARI
            dttDomande.Columns.Add("cod", GetType(System.String))
            dttDomande.Columns.Add("val", GetType(System.String))
            ' Each row maps one status letter to its label. For example, a record with op_status
            ' "R" shows "In attesa di ricambi" in the grid.
            dttDomande.Rows.Add("D", "Da verificare")
            dttDomande.Rows.Add("A", "Aperto/da trattare")
            dttDomande.Rows.Add("E", "In esecuzione")
            dttDomande.Rows.Add("H", "In attesa di ricevimento apparecchio")
            dttDomande.Rows.Add("I", "In attesa di spedizione apparecchio")
            dttDomande.Rows.Add("O", "Sospeso in attesa di risposta")
            dttDomande.Rows.Add("S", "Sospeso/da riprendere")
            dttDomande.Rows.Add("Q", "Ordinare ricambi")
            dttDomande.Rows.Add("R", "In attesa di ricambi")
            dttDomande.Rows.Add("C", "Chiuso con successo")
            dttDomande.Rows.Add("Z", "Chiuso/non riparato")
            dttDomande.Rows.Add("A", "Altro")
            ' Marks the rows as unchanged, so the combo's source holds no pending additions.
            dttDomande.AcceptChanges()

            ' Each caption goes through oApp.Tr with a key and a fallback text. The trailing
            ' argument is passed to NTSSetParam unchanged.
            edProv.NTSSetParam(oMenu, oApp.Tr(Me, 129458826607829314, "Provincia"), 0)
            edCitta.NTSSetParam(oMenu, oApp.Tr(Me, 129458826607985174, "Città"), 0)
            edCap.NTSSetParam(oMenu, oApp.Tr(Me, 129458826608296894, "Cap"), 0)
            edIndir.NTSSetParam(oMenu, oApp.Tr(Me, 129458826608764474, "Indirizzo"), 0)
            edDescr1.NTSSetParam(oMenu, oApp.Tr(Me, 129458826608920334, "Descrizione"), 0)
            edCodlead.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129458826609076194, "Lead"), 14)
            edData.NTSSetParam(oMenu, oApp.Tr(Me, 129458826609232054, "Data"), True)
            edTitolo.NTSSetParam(oMenu, oApp.Tr(Me, 129458826609543774, "Titolo"), 0)

            grvGraa.NTSSetParam(oMenu, oApp.Tr(Me, 128788386634737149, "Stampa"))

            ' Grid columns are set up by type. For numeric columns the arguments are the default
            ' "0", the digit count and the min and max, so op_codtchi accepts 0 to 9999 with 4
            ' digits, while client, destination and lead codes allow up to 9 digits.
            rl_codart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460336418514552, "Articolo"), 0, True)
            ar_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460336418671192, "Descr. articolo"), 0, True)
            rl_matric.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460336418827832, "Matricola"), 0, True)
            rl_conto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460336418984472, "Cliente"), "0", 9, 0, 999999999)
            an_descr1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460336419141112, "Descr. cliente"), 0, True)
            rl_coddest.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460336419297752, "Destinazione"), "0", 9, 0, 999999999)
            dd_nomdest.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460336419454392, "Descr. destinazione"), 0, True)
            rl_dtrilascio.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129460336419611032, "Data rilascio"), True)
            rl_datman1.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129460336419767672, "Dt ult. att/man. 1"), True)
            rl_datman2.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129460336419924312, "Dt ult. att/man. 2"), True)
            rl_dtacqf.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129460336420080952, "Dt. acq. fornitore"), True)
            op_codchia.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460336420237592, "ID chiamata"), "0", 9, 0, 999999999)
            op_datchia.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129460336420394232, "Data apertura"), True)
            op_oggetto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460336420550872, "Oggetto"), 0, True)
            op_codtchi.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460336420707512, "Tipo chiam"), "0", 4, 0, 9999)
            tb_destchi.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460336420864152, "Descr. tipo chiamata"), 0, True)
            ' The combo displays "val" and stores "cod" from dttDomande, so the grid shows labels
            ' while the data keeps letters.
            op_status.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129460336421020792, "Status"), dttDomande, "val", "cod")
            op_datchiu.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129460336421177432, "Data chiusura"), True)
            op_codlead.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460336421334072, "Lead"), "0", 9, 0, 999999999)
            le_descr1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460336421490712, "Descr. Lead"), 0, True)
            op_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460336421647352, "Note chiamata"), 0, True)
            ac_dataesec.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129460336421803992, "Data attività"), True)
            ac_oggetto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460336421960632, "Oggetto attività"), 0, True)
            ac_opinc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460336422117272, "Oper. inc. att."), "0", 9, 0, 999999999)
            xx_opinc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460336422273912, "Descr. oper. incaricato"), 0, True)
            ac_codattc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460336422430552, "ac_codattc"), "0", 9, 0, 999999999)
            op_commeca.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460336422587192, "Cod. commessa"), "0", 9, 0, 999999999)
            co_descr1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460336422743832, "Descr. commessa"), 0, True)
            op_codcena.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460336422900472, "Cod. centro CA"), "0", 4, 0, 9999)
            tb_descena.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460336423057112, "Descr. centro CA"), 0, True)

            '******************************************************
            'GRIGLIA E AMBIENTE DISABILITATI IN SCRITTURA.
            '******************************************************
            edProv.Enabled = False
            ' The lead header fields are output only; they are filled by code from the LEADS
            ' lookup and never by the user.
            edCitta.Enabled = False
            edCap.Enabled = False
            edIndir.Enabled = False
            edDescr1.Enabled = False
            edCodlead.Enabled = False
            edData.Enabled = False
            edTitolo.Enabled = False
            ' The grid blocks insert, update and delete and is then disabled, so the rows from
            ' GraaApri cannot be changed here.
            grvGraa.NTSAllowInsert = False
            grvGraa.NTSAllowUpdate = False
            grvGraa.NTSAllowDelete = False
            grvGraa.Enabled = False

            ' Inserire qui il codice di inizializzazione particolare della funzione
            NTSScriptExec("InitControls", Me, Nothing)

        Catch Err As Exception
            ' Any setup error is passed to GestError with the log file. The end-init call below
            ' sits outside the Try, so it still runs after an error.
            Dim strError As String = CLN__STD.GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        ' Closes the begin/end init pair opened at the start of this method with False.
        Call Me.InitControlsBeginEndInit(Me, True)

    End Sub

    ''' <summary>
    ''' Must run after Init and before the form is shown. Calling it twice would subscribe
    ''' GestisciEventiEntity to RemoteEvent twice.
    ''' </summary>
    Public Overridable Sub InitEntity(ByRef cleStaa As CLECSSTAA)
        oCleStaa = cleStaa
        AddHandler oCleStaa.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    ''' <summary>
    ''' Builds the controls, sets the title from the print type, loads data through the entity,
    ''' binds the grid and fills the lead panel from the first row.
    ''' </summary>
    Public Overridable Sub FRMCSGRA8_Load(ByVal sender As Object, _
                             ByVal e As System.EventArgs) Handles Me.Load


        ' Receives the lead record found by oMenu.ValCodiceDb; rows are read from it only when
        ' that call returns True.
        Dim dtt As New DataTable
        Dim Rig As System.Data.DataRow

        Try
            Call InitControls()

            '*******************************************************************************
            'Forzo il nome del form in base al tipo stampa...
            '*******************************************************************************
            Select Case oCleStaa.nGraaTipoStampa
                ' Each print type gets its own title; for example 4 gives "Chiamate + Attività da
                ' svolgere". A value not listed keeps the designer's title.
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

            ' The ricambi filter is copied into strWhereNnricambi just before GraaApri is called.
            oCleStaa.strWhereNnricambi = oCleStaa.strGraaWhereNnricambi
            ' If loading fails the form closes at once, and no grid binding or field filling takes
            ' place.
            If Not oCleStaa.GraaApri(Me.DittaCorrente, dsGraa) Then
                Me.Close()
                Exit Sub
            End If
            ' The grid is bound through dcGraa to the "TABELLA" table that GraaApri placed in
            ' dsGraa.
            dcGraa.DataSource = dsGraa.Tables.Item("TABELLA")
            grGraa.DataSource = dcGraa
            ' Only the first row's lead is shown when the form opens; later focus changes are
            ' handled by grvGraa_NTSFocusedRowChanged. With zero rows the lead fields keep their
            ' designer values.
            If dsGraa.Tables.Item("TABELLA").Rows.Count > 0 Then
                'Leggo i dati del lead...
                Rig = dsGraa.Tables.Item("TABELLA").Rows(0)
                ' VB's And does not short-circuit, so ValCodiceDb runs even when op_codlead is 0.
                ' The fields are filled only when the code is non-zero and the lookup succeeds,
                ' and dtt.Rows(0) is read only in that case.
                If CLN__STD.NTSCInt(Rig.Item("op_codlead")) <> 0 And oMenu.ValCodiceDb(CLN__STD.NTSCStr(Rig.Item("op_codlead")), _
                                                                                         DittaCorrente, _
                                                                                         "LEADS", _
                                                                                         "N", _
                                                                                         "", _
                                                                                         dtt, _
                                                                                         "", _
                                                                                         "", _
                                                                                         "") Then
                    edCodlead.Text = CLN__STD.NTSCStr(dtt.Rows(0)("le_codlead"))
                    edDescr1.Text = CLN__STD.NTSCStr(dtt.Rows(0)("le_descr1"))
                    edIndir.Text = CLN__STD.NTSCStr(dtt.Rows(0)("le_indir"))
                    edCap.Text = CLN__STD.NTSCStr(dtt.Rows(0)("le_cap"))
                    edCitta.Text = CLN__STD.NTSCStr(dtt.Rows(0)("le_citta"))
                    edProv.Text = CLN__STD.NTSCStr(dtt.Rows(0)("le_prov"))
                End If
                Rig = Nothing
            End If
            ' The header date and title come from the entity, not from the dataset.
            edData.Text = oCleStaa.strGraaData
            edTitolo.Text = oCleStaa.strGraaTitolo

            ' The label and visibility set here follow the print type cases in
            ' cmdVisualizza_Click: 2, 3 and 9 open detail forms, 4, 5 and 12 open spare-parts
            ' forms, and every other type hides the button.
            Select Case oCleStaa.nGraaTipoStampa
                Case 2, 3, 9
                    cmdVisualizza.Text = "&Visualizza dettaglio..."
                Case 4, 5, 12
                    cmdVisualizza.Text = "&Visualizza ricambi..."
                Case Else
                    cmdVisualizza.Visible = False
            End Select

            ' Runs after all labels and visibility are set, as the last step before the cursor is
            ' reset.
            Call GctlSetRoules()

            Me.Cursor = Cursors.Default

        Catch Err As Exception

            ' The cursor is reset on the error path too, so a failed load does not leave a busy
            ' cursor.
            Me.Cursor = Cursors.Default
            Dim strError As String = CLN__STD.GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Releases the binding source and dataset. Errors are ignored so that closing always finishes.
    ''' </summary>
    Public Overridable Sub FRMCSGRA8_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try
            dcGraa.Dispose()
            dsGraa.Dispose()
        Catch exc As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Exits quietly when no control with a zoom has focus; otherwise it runs the standard zoom.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick

        Dim MyControl As Control = Nothing
        Dim cleP As New CLE__PATB

        Try

            MyControl = NTSFindControlForZoom()
            If MyControl Is Nothing Then Exit Sub

            Call NTSCallStandardZoom()

        Catch ex As Exception

            Dim strError As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick

        ' Sends an F1 keystroke, so help goes through the same path as pressing F1.
        SendKeys.Send("{F1}")

    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick

        Call Me.Close()

    End Sub

    ''' <summary>
    ''' Refreshes the lead panel each time grid focus moves. It clears the panel when there is no
    ''' current row, when the row has no lead, or when the lookup fails.
    ''' </summary>
    Public Overridable Sub grvGraa_NTSFocusedRowChanged(ByVal sender As System.Object, _
                                                              ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvGraa.NTSFocusedRowChanged

        Dim dtt As New DataTable
        Dim Rig As System.Data.DataRow

        Try
            If grvGraa.NTSGetCurrentDataRow IsNot Nothing Then
                ' Same non-short-circuit check as in the Load handler: ValCodiceDb is called even
                ' for lead code 0.
                Rig = grvGraa.NTSGetCurrentDataRow
                'Leggo i dati del lead...
                If CLN__STD.NTSCInt(Rig.Item("op_codlead")) <> 0 And oMenu.ValCodiceDb(CLN__STD.NTSCStr(Rig.Item("op_codlead")), _
                                                                                         DittaCorrente, _
                                                                                         "LEADS", _
                                                                                         "N", _
                                                                                         "", _
                                                                                         dtt, _
                                                                                         "", _
                                                                                         "", _
                                                                                         "") Then
                    edCodlead.Text = CLN__STD.NTSCStr(dtt.Rows(0)("le_codlead"))
                    edDescr1.Text = CLN__STD.NTSCStr(dtt.Rows(0)("le_descr1"))
                    edIndir.Text = CLN__STD.NTSCStr(dtt.Rows(0)("le_indir"))
                    edCap.Text = CLN__STD.NTSCStr(dtt.Rows(0)("le_cap"))
                    edCitta.Text = CLN__STD.NTSCStr(dtt.Rows(0)("le_citta"))
                    edProv.Text = CLN__STD.NTSCStr(dtt.Rows(0)("le_prov"))
                Else
                    ' "0" is the no-lead marker that cmdLead_Click checks before opening the lead
                    ' form.
                    edCodlead.Text = "0"
                    edDescr1.Text = ""
                    edIndir.Text = ""
                    edCap.Text = ""
                    edCitta.Text = ""
                    edProv.Text = ""
                End If
                Rig = Nothing
            Else
                ' With no current row, for example an empty grid, the panel is cleared the same
                ' way as for a row without a lead.
                edCodlead.Text = "0"
                edDescr1.Text = ""
                edIndir.Text = ""
                edCap.Text = ""
                edCitta.Text = ""
                edProv.Text = ""
            End If
        Catch ex As Exception

            Dim strError As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
        
    End Sub


    ''' <summary>
    ''' Needs a focused row and a True result from oCleStaa.Visualizza, which receives that row. The
    ''' print type then picks the form: 2 opens FRMCSDET1, 3 and 9 open FRMCSDET2, and 4, 5 and 12
    ''' open FRMCSDET3. Each form gets a fresh CLE__CLDP and the same entity.
    ''' </summary>
    Public Overridable Sub cmdVisualizza_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVisualizza.Click

        Dim cldP As New CLE__CLDP
        Dim frmT1 As FRMCSDET1 = Nothing
        Dim frmT2 As FRMCSDET2 = Nothing
        Dim frmT3 As FRMCSDET3 = Nothing

        Try

            If grvGraa.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            ' When Visualizza returns False the method returns without opening anything.
            If Not oCleStaa.Visualizza(grvGraa.NTSGetCurrentDataRow) Then Exit Sub

            Select Case oCleStaa.nGraaTipoStampa
                Case 2
                    frmT1 = NTSNewFormModal("FRMCSDET1")
                    frmT1.Init(oMenu, cldP, DittaCorrente, Nothing)
                    frmT1.InitEntity(oCleStaa)
                    frmT1.ShowDialog()
                Case 3, 9
                    frmT2 = NTSNewFormModal("FRMCSDET2")
                    frmT2.Init(oMenu, cldP, DittaCorrente, Nothing)
                    frmT2.InitEntity(oCleStaa)
                    frmT2.ShowDialog()
                Case 4, 5, 12
                    frmT3 = NTSNewFormModal("FRMCSDET3")
                    frmT3.Init(oMenu, cldP, DittaCorrente, Nothing)
                    frmT3.InitEntity(oCleStaa)
                    frmT3.ShowDialog()
            End Select

        Catch ex As Exception

            Dim strError As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' The Finally disposes whichever dialog was created, even when Init or ShowDialog
            ' throws; forms never created are still Nothing and are skipped.
            If frmT1 IsNot Nothing Then frmT1.Dispose()
            frmT1 = Nothing
            If frmT2 IsNot Nothing Then frmT2.Dispose()
            frmT2 = Nothing
            If frmT3 IsNot Nothing Then frmT3.Dispose()
            frmT3 = Nothing
        End Try

    End Sub


    ''' <summary>
    ''' Opens the lead form for the lead code shown in the panel. The code travels through the
    ''' shared entity's lDaleCodlead rather than through the call parameters.
    ''' </summary>
    Public Overridable Sub cmdLead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLead.Click

        Dim cldP As New CLE__CLDP
        Dim frm As FRMCSDALE = Nothing

        Try

            ' "0" is the value the focus and load handlers write when there is no lead, so the
            ' form is not opened in that case.
            If edCodlead.Text = "0" Then Exit Sub
            ' Stored before FRMCSDALE is created, so the code is already on the entity when
            ' InitEntity hands that entity to the form.
            oCleStaa.lDaleCodlead = CLN__STD.NTSCInt(edCodlead.Text)

            frm = NTSNewFormModal("FRMCSDALE")
            frm.Init(oMenu, cldP, DittaCorrente, Nothing)
            frm.InitEntity(oCleStaa)
            frm.ShowDialog()

        Catch ex As Exception

            Dim strError As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Disposes the dialog after it closes or after an error, once it has been created.
            If frm IsNot Nothing Then frm.Dispose()
            frm = Nothing
        End Try

    End Sub


End Class
