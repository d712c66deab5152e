' Shows the rows of one call/serial-number/contract report chosen by the shared CLECSSTAA entity
' in a read-only grid, and lets the user drill into details or the linked lead. The caller must
' run Init (which builds the controls), then InitEntity, before the form loads, because Load reads
' oCleStaa.nGraaTipoStampa and calls GraaApri to fill dsGraa. Load binds the grid and fills the
' lead panel from the first row, and each later focused-row change refreshes that panel. The
' detail and lead buttons open modal child forms that get the same entity, and each child is
' disposed in a Finally block.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Web
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.Win32

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__MENU.MENUFunzionalita
Imports DevExpress.XtraGrid
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.XtraPrinting

Partial Public Class FRMCSGRA7
    Inherits FRM__CHIL

#Region " Dichiarazioni "
    ''' <summary>
    ''' Shared entity set by InitEntity: it supplies the report type, date, title and filter, loads
    ''' the data, and is handed on to every child form this form opens.
    ''' </summary>
    Public oCleStaa As CLECSSTAA
    Public oCallParams As CLE__CLDP

    ''' <summary>
    ''' Filled by oCleStaa.GraaApri in Load; the grid only uses its "TABELLA" table, through dcGraa.
    ''' </summary>
    Public dsGraa As New DataSet
    Public dcGraa As New BindingSource
    Public dttGraa As DataTable = Nothing
    Public dtrGraa As DataRow() = Nothing
#End Region

#Region " Init"

    ''' <summary>
    ''' Always returns True. A non-empty Ditta overrides the application's company for this form,
    ''' and an empty one falls back to oApp.Ditta; the menu and the app must be assigned before
    ''' InitializeComponent runs.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""

        InitializeComponent()

        ' Taken after InitializeComponent, so the designed size becomes the smallest size the user
        ' can shrink the window to.
        MinimumSize = Size

        Return True
    End Function

    ''' <summary>
    ''' Runs from Load. The BeginEndInit calls bracket the whole setup, and the closing call is
    ''' outside the Try, so it still runs when a step fails and the error has been logged.
    ''' </summary>
    Public Overridable Sub InitControls()
        Dim oEx As System.Exception
        Dim Label As String
        InitControlsBeginEndInit(Me, False)
        Try
            '--------------------------------------------------
            ' Associo le immagini di toolbar
            '--------------------------------------------------
            Try
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"

            Catch oEx

            End Try

            '--------------------------------------------------
            ' Inizializzo la tool bar
            '--------------------------------------------------
            tlbMain.NTSSetToolTip()

            edProv.NTSSetParam(oMenu, oApp.Tr(Me, 129458826607829314, "Provincia"), 0)
            edCitta.NTSSetParam(oMenu, oApp.Tr(Me, 129458826607985174, "Città"), 0)
            edCap.NTSSetParam(oMenu, oApp.Tr(Me, 129458826608296894, "Cap"), 0)
            edIndir.NTSSetParam(oMenu, oApp.Tr(Me, 129458826608764474, "Indirizzo"), 0)
            edDescr1.NTSSetParam(oMenu, oApp.Tr(Me, 129458826608920334, "Descrizione"), 0)
            edCodlead.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129458826609076194, "Lead"), 14)
            edData.NTSSetParam(oMenu, oApp.Tr(Me, 129458826609232054, "Data"), True)
            edTitolo.NTSSetParam(oMenu, oApp.Tr(Me, 129458826609543774, "Titolo"), 0)

            grvGraa.NTSSetParam(oMenu, oApp.Tr(Me, 128788386634737149, "Stampa"))

            rl_codart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460336418514552, "Articolo"), 0, True)
            ar_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460336418671192, "Descr. articolo"), 0, True)
            rl_matric.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460336418827832, "Matricola"), 0, True)
            ' Numeric columns take a format string, a width and an allowed range; customer,
            ' destination and assignee codes accept 0 to 999999999.
            rl_conto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460336418984472, "Cliente"), "0", 9, 0, 999999999)
            an_descr1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460336419141112, "Descr. cliente"), 0, True)
            rl_coddest.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460336419297752, "Destinazione"), "0", 9, 0, 999999999)
            dd_nomdest.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460336419454392, "Descr. destinazione"), 0, True)
            rl_dtrilascio.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129460336419611032, "Data rilascio"), True)
            rl_datman1.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129460336419767672, "Dt ult. att/man. 1"), True)
            rl_datman2.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129460336419924312, "Dt ult. att/man. 2"), True)
            rl_dtacqf.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129460336420080952, "Dt. acq. fornitore"), True)
            rl_incarass.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460351941068632, "Incaricato"), "0", 9, 0, 999999999)
            xx_incarass.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460354024223992, "Descr. incaricato"), 0, True)
            op_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460351941381912, "Note chiamata"), 0, True)
            rl_quant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460351941538552, "Quantità"), "#,##0.00", 15)

            ' The lead fields only display data for the focused row, so they are locked and are
            ' written only from code.
            edProv.Enabled = False
            edCitta.Enabled = False
            edCap.Enabled = False
            edIndir.Enabled = False
            edDescr1.Enabled = False
            edCodlead.Enabled = False
            edData.Enabled = False
            edTitolo.Enabled = False

            ' The grid is a report view: insert, update and delete are all turned off, so dsGraa
            ' is never changed from this form.
            grvGraa.NTSAllowInsert = False
            grvGraa.NTSAllowUpdate = False
            grvGraa.NTSAllowDelete = False
            grvGraa.Enabled = False

            ' Runs after every standard setting is in place, so a script can adjust the controls
            ' afterwards.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As System.Exception
            Label = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        InitControlsBeginEndInit(Me, True)

    End Sub

    ''' <summary>
    ''' Must be called before the form is shown. It also subscribes GestisciEventiEntity to the
    ''' entity's RemoteEvent, so the entity can signal this form.
    ''' </summary>
    Public Overridable Sub InitEntity(ByRef cleStaa As CLECSSTAA)

        oCleStaa = cleStaa

        AddHandler oCleStaa.RemoteEvent, AddressOf GestisciEventiEntity


    End Sub
#End Region

#Region " Eventi maschera"

    ''' <summary>
    ''' Order matters: the controls are set up, then the entity filter is copied, then the data is
    ''' opened, then the grid is bound. A failed GraaApri closes the form before any binding
    ''' happens.
    ''' </summary>
    Public Overridable Sub FRMCSGRA7_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oEx As System.Exception
        Dim Label As String
        Dim dttLead As New DataTable

        Try

            InitControls()
            With oCleStaa
                ' Report types 0 to 12 each get a title; any other value leaves the caption as
                ' designed. For example, type 4 gets the "Attività da svolgere" title, and below
                ' it also gets the "Visualizza ricambi" button.
                Select Case .nGraaTipoStampa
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
                ' Assigned before GraaApri is called.
                oCleStaa.strWhereNnricambi = oCleStaa.strGraaWhereNnricambi
                If Not oCleStaa.GraaApri(DittaCorrente, dsGraa) Then
                    Me.Close()
                    Exit Sub
                End If
                dcGraa.DataSource = dsGraa.Tables("TABELLA")
                grGraa.DataSource = dcGraa
                ' Only the first row feeds the lead panel at load; later rows are handled by
                ' grvGraa_NTSFocusedRowChanged. If that row has no valid lead, the fields keep
                ' their designer values instead of being cleared.
                If dsGraa.Tables("TABELLA").Rows.Count > 0 Then
                    With dsGraa.Tables("TABELLA").Rows(0)
                        ' VB's And does not short-circuit, so ValCodiceDb runs even when
                        ' op_codlead is 0. The lead row is read only when the code is non-zero and
                        ' the lookup returned True.
                        If NTSCInt(.Item("op_codlead")) <> 0 And oMenu.ValCodiceDb(NTSCStr(.Item("op_codlead")), DittaCorrente, "LEADS", "N", "", dttLead, "", "", "") Then
                            edCodlead.Text = NTSCStr(dttLead.Rows(0).Item("le_codlead"))
                            edDescr1.Text = NTSCStr(dttLead.Rows(0).Item("le_descr1"))
                            edIndir.Text = NTSCStr(dttLead.Rows(0).Item("le_indir"))
                            edCap.Text = NTSCStr(dttLead.Rows(0).Item("le_cap"))
                            edCitta.Text = NTSCStr(dttLead.Rows(0).Item("le_citta"))
                            edProv.Text = NTSCStr(dttLead.Rows(0).Item("le_prov"))
                        End If
                    End With
                End If
                edData.Text = .strGraaData
                edTitolo.Text = .strGraaTitolo
                Select Case .nGraaTipoStampa
                    Case 2, 3, 9
                        cmdVisualizza.Text = "&Visualizza dettaglio..."
                    Case 4, 5, 12
                        cmdVisualizza.Text = "&Visualizza ricambi..."
                    Case Else
                        ' Every type not listed above, including 0, 1, 6, 7, 8, 10 and 11, hides
                        ' the button, so cmdVisualizza_Click is reached only for types 2, 3, 4, 5,
                        ' 9 and 12.
                        cmdVisualizza.Visible = False '--> non serve il pulsante di visualizzazione perché sono tutte cose già riportate nella stampa stessa
                End Select

            End With
            '
            ' Setto le regole di chiusura della maschera
            '
            GctlSetRoules()
            '
            Me.Cursor = Cursors.Default
        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            Label = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub


    ''' <summary>
    ''' Frees the binding source and the data set. Errors during disposal are swallowed, so closing
    ''' the form always finishes.
    ''' </summary>
    Public Overridable Sub FRMCSGRA7_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            dcGraa.Dispose()
            dsGraa.Dispose()

        Catch ex As System.Exception
        End Try
    End Sub

#End Region

#Region " Toolbar"

#Region " Toolbar Events"

    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim oFocus As Control = Nothing
        Dim oPT As New CLE__PATB

        Try
            ' When no control qualifies for zoom, the handler exits without calling the standard
            ' zoom.
            oFocus = NTSFindControlForZoom()
            If oFocus Is Nothing Then
                Exit Sub
            End If
            NTSCallStandardZoom()

        Catch ex As System.Exception
            Dim Label As String
            Label = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        '
        ' Esecuzione del comando
        '
        System.Windows.Forms.SendKeys.Send("{F1}")
        '
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        '
        ' Esecuzione del comando
        '
        Me.Close()
        '
    End Sub

#End Region

#End Region

#Region " Dati Lead"
    ''' <summary>
    ''' Keeps the lead panel in step with the focused row. When there is no row, or the row has no
    ''' lead code, or the lookup fails, the panel is reset to code "0" and blank text, which
    ''' cmdLead_Click treats as "no lead".
    ''' </summary>
    Public Overridable Sub grvGraa_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvGraa.NTSFocusedRowChanged
        Dim oEx As Exception
        Dim Label As String
        Dim dttLead As New DataTable

        Try
            If grvGraa.NTSGetCurrentDataRow() IsNot Nothing Then
                With grvGraa.NTSGetCurrentDataRow
                    ' The same lookup as in Load: dttLead is read only when the code is non-zero
                    ' and ValCodiceDb returned True.
                    If NTSCInt(.Item("op_codlead")) <> 0 And oMenu.ValCodiceDb(NTSCStr(.Item("op_codlead")), DittaCorrente, "LEADS", "N", "", dttLead, "", "", "") Then
                        edCodlead.Text = NTSCStr(dttLead.Rows(0).Item("le_codlead"))
                        edDescr1.Text = NTSCStr(dttLead.Rows(0).Item("le_descr1"))
                        edIndir.Text = NTSCStr(dttLead.Rows(0).Item("le_indir"))
                        edCap.Text = NTSCStr(dttLead.Rows(0).Item("le_cap"))
                        edCitta.Text = NTSCStr(dttLead.Rows(0).Item("le_citta"))
                        edProv.Text = NTSCStr(dttLead.Rows(0).Item("le_prov"))
                    Else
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
        Catch ex As System.Exception
            Label = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

#End Region

#Region " Buttons "
    ''' <summary>
    ''' The local oCallParams hides the form's field of the same name, so each child gets a new
    ''' empty parameter object. Nothing opens when no row is focused or when the entity's Visualizza
    ''' rejects the row.
    ''' </summary>
    Public Overridable Sub cmdVisualizza_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdVisualizza.Click
        Dim oCallParams As New CLE__CLDP
        Dim oEx As Exception
        Dim Label As String
        Dim oChildForm1 As FRMCSDET1 = Nothing
        Dim oChildForm2 As FRMCSDET2 = Nothing
        Dim oChildForm3 As FRMCSDET3 = Nothing

        Try


            If Me.grvGraa.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            ' Visualizza receives the focused row before the child opens, and the child gets the
            ' same entity through InitEntity.
            If Not oCleStaa.Visualizza(Me.grvGraa.NTSGetCurrentDataRow) Then Exit Sub

            ' Type 2 opens FRMCSDET1, types 3 and 9 open FRMCSDET2, and types 4, 5 and 12 open
            ' FRMCSDET3. Any other type opens no window.
            Select Case oCleStaa.nGraaTipoStampa
                Case 2
                    oChildForm1 = CType(Me.NTSNewFormModal("FRMCSDET1"), FRMCSDET1)
                    oChildForm1.Init(oMenu, oCallParams, DittaCorrente, Nothing)
                    oChildForm1.InitEntity(oCleStaa)
                    oChildForm1.ShowDialog()
                Case 3, 9
                    oChildForm2 = CType(Me.NTSNewFormModal("FRMCSDET2"), FRMCSDET2)
                    oChildForm2.Init(oMenu, oCallParams, DittaCorrente, Nothing)
                    oChildForm2.InitEntity(oCleStaa)
                    oChildForm2.ShowDialog()
                Case 4, 5, 12
                    oChildForm3 = CType(Me.NTSNewFormModal("FRMCSDET3"), FRMCSDET3)
                    oChildForm3.Init(oMenu, oCallParams, DittaCorrente, Nothing)
                    oChildForm3.InitEntity(oCleStaa)
                    oChildForm3.ShowDialog()
            End Select
            '
        Catch ex As System.Exception
            Label = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Each child form is disposed whether ShowDialog returned normally or threw, and a
            ' form that was never created is skipped.
            If oChildForm1 IsNot Nothing Then
                oChildForm1.Dispose()
            End If
            oChildForm1 = Nothing
            If oChildForm2 IsNot Nothing Then
                oChildForm2.Dispose()
            End If
            oChildForm2 = Nothing
            If oChildForm3 IsNot Nothing Then
                oChildForm3.Dispose()
            End If
            oChildForm3 = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' "0" is the value the focus handler writes when there is no lead, so nothing opens in that
    ''' case.
    ''' </summary>
    Public Overridable Sub cmdLead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLead.Click
        Dim oCallParams As New CLE__CLDP
        Dim oEx As Exception
        Dim Label As String
        Dim oChildForm As FRMCSDALE = Nothing

        Try

            If edCodlead.Text = "0" Then Exit Sub
            ' Stored on the shared entity before the child opens; FRMCSDALE receives that same
            ' entity through InitEntity.
            oCleStaa.lDaleCodlead = NTSCInt(edCodlead.Text)

            oChildForm = CType(Me.NTSNewFormModal("FRMCSDALE"), FRMCSDALE)
            oChildForm.Init(oMenu, oCallParams, DittaCorrente, Nothing)
            oChildForm.InitEntity(oCleStaa)
            oChildForm.ShowDialog()
            '
        Catch ex As System.Exception
            Label = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' The lead form is disposed even when Init, InitEntity or ShowDialog throws.
            If oChildForm IsNot Nothing Then
                oChildForm.Dispose()
            End If
            oChildForm = Nothing
        End Try

    End Sub
#End Region

End Class
