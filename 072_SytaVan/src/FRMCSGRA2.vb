' A view-only child form lists the rows of a service report whose kind is chosen by the shared
' entity's nGraaTipoStampa, and shows above the grid the lead of the focused row. Init stores
' menu, application and company and builds the designer controls. InitEntity must then attach the
' CLECSSTAA entity, because Load reads it at once. Load configures the controls, fills dsGraa
' through GraaApri, binds table "TABELLA" to the grid through dcGraa and fills the header. Row
' focus changes refresh the lead fields, and the two buttons open modal windows that receive the
' same entity, so values set on it here reach those windows.
Imports System
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Math
Imports System.Drawing
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP_MOB
Imports SytaVan.CLE__STD
Imports SytaVan.CLS__STD
Imports SytaVan.CLU__STD
Imports SytaVan.CLNG__STD
Imports SytaVan.CLNS__STD
Imports DevExpress.XtraEditors.Repository

Partial Public Class FRMCSGRA2
    Inherits FRM__CHIL


    ''' <summary>
    ''' Shared report entity set by InitEntity. Load reads its print type, filter, date and title,
    ''' and it is handed to every modal window this form opens.
    ''' </summary>
    Public oCleStaa As CLECSSTAA
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Filled by oCleStaa.GraaApri in Load. Only its table "TABELLA" is bound, and it is disposed
    ''' when the form closes.
    ''' </summary>
    Public dsGraa As New DataSet
    ''' <summary>
    ''' Sits between table "TABELLA" and grGraa, so the grid follows the binding source rather than
    ''' the table directly.
    ''' </summary>
    Public dcGraa As New BindingSource
    Public dttGraa As DataTable = Nothing
    Public dtrGraa() As DataRow = Nothing

    ''' <summary>
    ''' Must run before the form is shown. Control setup happens later in Load, not here.
    ''' </summary>
    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP _
                                   , Optional ByVal Ditta As String = "" _
                                   , Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' An empty Ditta means the caller gave no company, so the application's default company is
        ' used for all lookups and for child windows.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""
        Me.InitializeComponent()
        ' Taken after InitializeComponent, so the designer size becomes the smallest size the user
        ' can resize to.
        Me.MinimumSize = Me.Size
        Return True

    End Function


    ''' <summary>
    ''' Runs first in Load, so grid columns and header editors are configured before any data is
    ''' bound to them.
    ''' </summary>
    Public Overridable Sub InitControls()

        Dim lErr As Exception
        ' Brackets all setup between a False call here and a True call at the end, which runs even
        ' when the Catch branch handles an error.
        Me.InitControlsBeginEndInit(Me, False)

        Try

            '******************************************************************************
            ' Inizializzazioni Controlli
            '******************************************************************************

            '-------------------------------
            ' Icone pulsanti toolbar
            '-------------------------------
            Try
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch lErr
            End Try

            tlbMain.NTSSetToolTip()
            '-------------------------------
            ' Parametrizzazioni Controlli
            '-------------------------------

            '******************************************************************************
            ' Inizializzazione Entita'
            '******************************************************************************

            edProv.NTSSetParam(oMenu, oApp.Tr(Me, 129458826607829314, "Provincia"), 0)
            edCitta.NTSSetParam(oMenu, oApp.Tr(Me, 129458826607985174, "Città"), 0)
            edCap.NTSSetParam(oMenu, oApp.Tr(Me, 129458826608296894, "Cap"), 0)
            edIndir.NTSSetParam(oMenu, oApp.Tr(Me, 129458826608764474, "Indirizzo"), 0)
            edDescr1.NTSSetParam(oMenu, oApp.Tr(Me, 129458826608920334, "Descrizione"), 0)
            edCodlead.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129458826609076194, "Lead"), 14)

            edData.NTSSetParam(oMenu, oApp.Tr(Me, 129458826609232054, "Data"), True)
            edTitolo.NTSSetParam(oMenu, oApp.Tr(Me, 129458826609543774, "Titolo"), 0)

            '******************************************************************************
            ' Inizializzazione griglie
            '******************************************************************************
            grvGraa.NTSSetParam(oMenu, oApp.Tr(Me, 128788386634737149, "Stampa"))


            '******************************************************************************
            ' Assegnamento Caption e formati = utili per salvare ed utilizzare formati
            ' campi e relative caption su archivio esterno
            '******************************************************************************
            ap_opinc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460398885077864, "Op. incaricato"), "0", 9, 0, 999999999)
            xx_opinc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460400371079806, "Descr.op. incaricato"), 0, True)
            op_codlead.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460398885390016, "op_codlead"), "0", 9, 0, 999999999)
            le_descr1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460398885546092, "Lead"), 0, True)
            op_codchia.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460398885702168, "ID Chiamata"), "0", 9, 0, 999999999)
            op_oggetto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460398885858244, "Oggetto chiamata"), 0, True)
            ap_dataprev.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129460398886014320, "Dt. prevista attività"), True)
            xx_ora.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460400372016268, "Ora prevista attività"), 0, True)
            ap_oraprev.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460398886326472, "ap_oraprev"), "#,##0.00", 15)
            ap_oggetto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460398886482548, "Oggetto attività"), 0, True)
            ap_codtaco.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460398886638624, "Tipo attività"), "0", 4, 0, 9999)
            tb_destaco.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460398886794700, "Descrizione attività"), 0, True)
            op_commeca.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460398886950776, "Commessa"), "0", 9, 0, 999999999)
            co_descr1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460398887106852, "Descr. commessa"), 0, True)
            ap_luogo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460398887262928, "Luogo attività"), 0, True)
            ap_persona.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460398887419004, "Persona del Lead"), 0, True)
            op_codcena.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460398887575080, "Centro CA"), "0", 4, 0, 9999)
            tb_descena.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460398887731156, "Descr. centro CA"), 0, True)
            ap_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460398887887232, "Note"), 0, True)
            ap_flevas.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129460398888043308, "Evaso"), "S", "C")
            ap_seqgiro.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460398888199384, "N° seq. giro"), "0", 4, 0, 9999)
            ap_conferm.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129460398888355460, "Off. conf."), "S", "N")

            ' Every header editor is disabled and grid insert, update and delete are turned off.
            ' Header values are written only by Load and the focus handler.
            edProv.Enabled = False
            edCitta.Enabled = False
            edCap.Enabled = False
            edIndir.Enabled = False
            edDescr1.Enabled = False
            edCodlead.Enabled = False
            edData.Enabled = False
            edTitolo.Enabled = False
            grvGraa.NTSAllowInsert = False
            grvGraa.NTSAllowUpdate = False
            grvGraa.NTSAllowDelete = False

            grvGraa.Enabled = False
            ' The script hook runs after all settings above, so a script can override any of them.
            Me.NTSScriptExec("InitControls", Me, Nothing)

        Catch lErr
            GestError(lErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Me.InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overridable Sub InitEntity(ByRef cleStaa As CLECSSTAA)

        oCleStaa = cleStaa
        AddHandler oCleStaa.RemoteEvent, AddressOf GestisciEventiEntity

    End Sub

    ''' <summary>
    ''' Order matters: controls first, then title, data, header, button and rules. Any exception
    ''' resets the cursor and is reported instead of propagating.
    ''' </summary>
    Public Overridable Sub FRMCSGRA2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dtbLeads As New DataTable
        Dim lErr As Exception
        Dim dtrTrasp As DataRow
        Dim i As Integer

        Try
            InitControls()

            ' Chooses the window title from the print type. A value outside 0 to 12 matches no
            ' case and leaves the designer title.
            Select Case oCleStaa.nGraaTipoStampa
                Case = 0
                    Me.Text = "Stampa/visualizzazione Chiamate"
                Case = 1, 2, 4
                    Me.Text = "Stampa/visualizzazione Chiamate + Attività da svolgere"
                Case = 3, 5
                    Me.Text = "Stampa/visualizzazione Chiamate + Attività eseguite"
                Case = 6
                    Me.Text = "Stampa/visualizzazione Matricole per articolo"
                Case = 7
                    Me.Text = "Stampa/visualizzazione Matricole per cliente"
                Case = 8
                    Me.Text = "Stampa/visualizzazione Matricole + Chiamate relative"
                Case = 9
                    Me.Text = "Stampa/visualizzazione Matricole + Attività eseguite"
                Case = 10
                    Me.Text = "Stampa/visualizzazione Contratti"
                Case = 11
                    Me.Text = "Stampa/visualizzazione Matricole + Contratti"
                Case = 12
                    Me.Text = _
                    "Stampa/visualizzazione Ricambi + Attività eseguite + Chiamate + Movimenti di magazzino"
            End Select

            ' The filter is copied onto the entity before GraaApri runs, so the data load sees the
            ' value held in strGraaWhereNnricambi.
            oCleStaa.strWhereNnricambi = oCleStaa.strGraaWhereNnricambi
            'solo visualizzazione
            If oCleStaa.GraaApri(DittaCorrente, dsGraa) = False Then
                Me.Close()
                Exit Sub
            End If
            'creo dei colonne al di fuori della tabella del DB 
            dcGraa.DataSource = dsGraa.Tables("TABELLA")
            grGraa.DataSource = dcGraa

            ' The header is first filled from row 0. An empty result leaves the lead fields as the
            ' designer set them.
            If dsGraa.Tables("TABELLA").Rows.Count > 0 Then
                dtrTrasp = dsGraa.Tables("TABELLA").Rows(0)
                ' With And (not AndAlso) the ValCodiceDb lookup also runs when op_codlead is 0.
                ' The fields are written only when the code is non-zero and the lookup in LEADS
                ' succeeds.
                If (NTSCInt(dtrTrasp("op_codlead")) <> 0) And _
                     oMenu.ValCodiceDb(NTSCStr(dtrTrasp("op_codlead")), DittaCorrente, "LEADS", "N", "", dtbLeads, "", "", "") Then

                    'imposto i valori dei campi
                    edCodlead.Text = NTSCStr(dtbLeads.Rows(0).Item("le_codlead"))
                    edDescr1.Text = NTSCStr(dtbLeads.Rows(0).Item("le_descr1"))
                    edIndir.Text = NTSCStr(dtbLeads.Rows(0).Item("le_indir"))
                    edCap.Text = NTSCStr(dtbLeads.Rows(0).Item("le_cap"))
                    edCitta.Text = NTSCStr(dtbLeads.Rows(0).Item("le_citta"))
                    edProv.Text = NTSCStr(dtbLeads.Rows(0).Item("le_prov"))

                End If
                dtrTrasp = Nothing
            End If

            edData.Text = oCleStaa.strGraaData
            edTitolo.Text = oCleStaa.strGraaTitolo

            ' Uses the same grouping as cmdVisualizza_Click. Types 2, 3 and 9 get a detail
            ' caption, types 4, 5 and 12 get a spare-parts caption, and any other type hides the
            ' button because it would open nothing.
            Select Case oCleStaa.nGraaTipoStampa
                Case 2, 3, 9
                    cmdVisualizza.Text = "&Visualizza dettaglio..."
                Case 4, 5, 12
                    cmdVisualizza.Text = "&Visualizza ricambi..."
                Case Else
                    cmdVisualizza.Visible = False
            End Select

            ' Runs after all data and captions are set, and the cursor is reset on both the normal
            ' and the error path.
            GctlSetRoules()
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch lErr
            Me.Cursor = System.Windows.Forms.Cursors.Default
            GestError(lErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Releases the binding source and the dataset filled in Load. Failures are swallowed so
    ''' closing always completes.
    ''' </summary>
    Public Overridable Sub FRMCSGRA2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            dcGraa.Dispose()
            dsGraa.Dispose()
        Catch

        End Try

    End Sub


    ''' <summary>
    ''' Zoom acts only when NTSFindControlForZoom returns a control. Otherwise the click does
    ''' nothing.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick

        Dim lSender As Control = Nothing
        Dim oPatb As New CLE__PATB

        Try

            lSender = NTSFindControlForZoom()
            If lSender Is Nothing Then Exit Sub

            NTSCallStandardZoom()

        Catch lErr As Exception
            GestError(lErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Sends F1 as a keystroke, so help is handled by whatever control has focus, just as if
        ' the user had pressed the key.
        SendKeys.Send("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Me.Close()
    End Sub

    ''' <summary>
    ''' Repeats the lead lookup from Load for the newly focused row. When there is no row, a zero
    ''' lead code or a failed lookup, it writes "0" and blanks. For example, a row with op_codlead 0
    ''' leaves edCodlead at "0", and cmdLead then does nothing.
    ''' </summary>
    Public Overridable Sub grvGraa_NTSFocusedRowChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvGraa.NTSFocusedRowChanged
        Dim dtbLeads As New DataTable
        Dim lErr As Exception
        Try
            If Me.grvGraa.NTSGetCurrentDataRow Is Nothing = False Then

                With Me.grvGraa.NTSGetCurrentDataRow

                    ' And is not short-circuited here either, so ValCodiceDb is called even for a
                    ' zero code, but only a non-zero code with a found lead fills the fields.
                    If (NTSCInt(.Item("op_codlead")) <> 0) And _
                         oMenu.ValCodiceDb(NTSCStr(.Item("op_codlead")), DittaCorrente, "LEADS", "N", "", dtbLeads, "", "", "") Then

                        'imposto i valori dei campi
                        edCodlead.Text = NTSCStr(dtbLeads.Rows(0).Item("le_codlead"))
                        edDescr1.Text = NTSCStr(dtbLeads.Rows(0).Item("le_descr1"))
                        edIndir.Text = NTSCStr(dtbLeads.Rows(0).Item("le_indir"))
                        edCap.Text = NTSCStr(dtbLeads.Rows(0).Item("le_cap"))
                        edCitta.Text = NTSCStr(dtbLeads.Rows(0).Item("le_citta"))
                        edProv.Text = NTSCStr(dtbLeads.Rows(0).Item("le_prov"))

                    Else

                        ' "0" is the marker that cmdLead_Click checks before opening the lead
                        ' window, so it must stay exactly "0".
                        edCodlead.Text = "0"
                        edDescr1.Text = ""
                        edIndir.Text = ""
                        edCap.Text = ""
                        edCitta.Text = ""
                        edProv.Text = ""

                    End If
                End With

            Else

                edCodlead.Text = "0"
                edDescr1.Text = ""
                edIndir.Text = ""
                edCap.Text = ""
                edCitta.Text = ""
                edProv.Text = ""

            End If

        Catch lErr

            GestError(lErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Needs a focused row, and oCleStaa.Visualizza must accept that row, before any window opens.
    ''' The chosen window then reads the prepared data from the same entity.
    ''' </summary>
    Public Overridable Sub cmdVisualizza_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdVisualizza.Click

        Dim lForm1 As FRMCSDET1 = Nothing
        Dim lForm2 As FRMCSDET2 = Nothing
        Dim lForm3 As FRMCSDET3 = Nothing

        Dim oParam As New CLE__CLDP
        Dim lErr As Exception

        Try

            '************************************************************************************************
            If Me.grvGraa.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            '**imposto i dati del campo 
            If oCleStaa.Visualizza(Me.grvGraa.NTSGetCurrentDataRow) = False Then Exit Sub

            ' Mapping of print type to detail window: 2 opens FRMCSDET1, 3 and 9 open FRMCSDET2, 4,
            ' 5 and 12 open FRMCSDET3. Any other value opens nothing after Visualizza has run.
            Select Case oCleStaa.nGraaTipoStampa
                Case 2
                    lForm1 = CType(Me.NTSNewFormModal("FRMCSDET1"), FRMCSDET1)
                    lForm1.Init(oMenu, oParam, DittaCorrente, Nothing)
                    lForm1.InitEntity(oCleStaa)
                    lForm1.ShowDialog()
                Case 3, 9
                    lForm2 = CType(Me.NTSNewFormModal("FRMCSDET2"), FRMCSDET2)
                    lForm2.Init(oMenu, oParam, DittaCorrente, Nothing)
                    lForm2.InitEntity(oCleStaa)
                    lForm2.ShowDialog()
                Case 4, 5, 12
                    lForm3 = CType(Me.NTSNewFormModal("FRMCSDET3"), FRMCSDET3)
                    lForm3.Init(oMenu, oParam, DittaCorrente, Nothing)
                    lForm3.InitEntity(oCleStaa)
                    lForm3.ShowDialog()
            End Select

        Catch lErr
            GestError(lErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally

            ' Whichever detail window was created is disposed in Finally, even when ShowDialog or
            ' Init throws. At most one of the three variables is set per click.
            If lForm1 Is Nothing = False Then
                lForm1.Dispose()
            End If
            lForm1 = Nothing

            If lForm2 Is Nothing = False Then
                lForm2.Dispose()
            End If
            lForm2 = Nothing

            If lForm3 Is Nothing = False Then
                lForm3.Dispose()
            End If
            lForm3 = Nothing

        End Try
    End Sub

    ''' <summary>
    ''' Opens the lead window for the code shown in the header. The code is passed through the
    ''' entity field lDaleCodlead, not through oParam.
    ''' </summary>
    Public Overridable Sub cmdLead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLead.Click
        Dim lForm As FRMCSDALE = Nothing
        Dim oParam As New CLE__CLDP
        Dim lErr As Exception

        Try

            ' Exits on the "0" marker written by the focus handler when no lead is known.
            If edCodlead.Text = "0" Then Exit Sub

            ' Set before the window is created, so FRMCSDALE finds the code on the entity once
            ' InitEntity hands it over.
            oCleStaa.lDaleCodlead = CLN__STD.NTSCInt(edCodlead.Text)
            lForm = CType(Me.NTSNewFormModal("FRMCSDALE"), FRMCSDALE)
            lForm.Init(oMenu, oParam, DittaCorrente, Nothing)
            lForm.InitEntity(oCleStaa)
            lForm.ShowDialog()

        Catch lErr
            GestError(lErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally

            ' The lead window is disposed in Finally whether it closed normally or an error was
            ' reported.
            If lForm Is Nothing = False Then
                lForm.Dispose()
            End If
            lForm = Nothing

        End Try
    End Sub
  
End Class
