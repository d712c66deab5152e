' Shows a read-only grid for one print/view type of calls, activities, serial numbers, contracts
' or spare parts, together with the address of the lead linked to the focused row. The caller must
' run Init, then InitEntity with a shared CLECSSTAA, before the form loads. Load then sets up the
' controls, picks the caption from nGraaTipoStampa and has the entity fill dsGraa through
' GraaApri. It binds table "TABELLA" to the grid and fills the lead header from the first row.
' Focus changes refresh that header, and the two buttons open modal forms that get the same
' entity.
Imports SytaVan.CLN__STD
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Partial Public Class FRMCSGR11
    Inherits FRM__CHIL

    ''' <summary>
    ''' Set only by InitEntity. Load reads nGraaTipoStampa and calls GraaApri on it without a
    ''' Nothing check, so it must be assigned before the form is shown.
    ''' </summary>
    Public oCleStaa As CLECSSTAA
    Public oCallParams As CLE__CLDP

    ''' <summary>
    ''' Filled by oCleStaa.GraaApri; only its "TABELLA" table is bound. Disposed in FormClosed.
    ''' </summary>
    Public dsGraa As New DataSet
    ''' <summary>
    ''' Sits between the "TABELLA" table and grGraa, so the grid sees the table through this binding
    ''' source.
    ''' </summary>
    Public dcGraa As New BindingSource
    Public dttGraa As DataTable = Nothing
    Public dtrGraa() As DataRow = Nothing

    ''' <summary>
    ''' Always returns True. An empty Ditta falls back to the application's company, so Init(menu,
    ''' p) sets DittaCorrente = oApp.Ditta. The header text control type is cleared here before the
    ''' components are built.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, _
                Optional ByVal Ditta As String = "", _
                Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        If Ditta <> "" Then DittaCorrente = Ditta Else DittaCorrente = oApp.Ditta
        GctlTipoDoc = ""
        Me.InitializeComponent()
        ' Runs after InitializeComponent, so the designed size becomes the smallest size the
        ' window can be shrunk to.
        Me.MinimumSize = Me.Size()
        Return True
    End Function

    ''' <summary>
    ''' Gives every header field and grid column its caption and format, then locks them all. The
    ''' work is bracketed by InitControlsBeginEndInit(Me, False) and (Me, True), and the closing
    ''' call sits after the Try, so it still runs when GestError has handled an exception.
    ''' </summary>
    Public Overridable Sub InitControls()
        Dim strError As String
        InitControlsBeginEndInit(Me, False)
        Try
            ' If a glyph assignment fails, the remaining glyphs in this block are skipped, but the
            ' tooltips and field setup below still run.
            Try
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch ex As Exception
            End Try
            tlbMain.NTSSetToolTip()

            ' Each caption comes from oApp.Tr, called with the form, a numeric key and the text
            ' used as the fallback.
            edProv.NTSSetParam(oMenu, oApp.Tr(Me, 129458826607829314, "Provincia"), 0)
            edCitta.NTSSetParam(oMenu, oApp.Tr(Me, 129458826607985174, "Città"), 0)
            edCap.NTSSetParam(oMenu, oApp.Tr(Me, 129458826608296894, "Cap"), 0)
            edIndir.NTSSetParam(oMenu, oApp.Tr(Me, 129458826608764474, "Indirizzo"), 0)
            edDescr1.NTSSetParam(oMenu, oApp.Tr(Me, 129458826608920334, "Descrizione"), 0)
            edCodlead.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129458826609076194, "Lead"), 14)
            edData.NTSSetParam(oMenu, oApp.Tr(Me, 129458826609232054, "Data"), True)
            edTitolo.NTSSetParam(oMenu, oApp.Tr(Me, 129458826609543774, "Titolo"), 0)

            grvGraa.NTSSetParam(oMenu, oApp.Tr(Me, 128788386634737149, "Stampa"))

            ri_codart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460281951381890, "Articolo (ricambio)"), 0, True)
            ar_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460281951538750, "Descr. articolo"), 0, True)

            ri_quant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460281951695610, "Quantità"), "#,##0.00", 15)
            ri_quantfa.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460281951852470, "Quantità fatt."), "#,##0.00", 15)

            op_codchia.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460281952009330, "ID chiamata"), "0", 9, 0, 999999999)

            op_oggetto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460286960053720, "Oggetto chiamata"), 0, True)
            op_datchia.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129460281952323050, "Data chiamata"), True)

            op_codart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460281952479910, "Modello"), 0, True)
            Desmodello.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460281952636770, "Descr. modello"), 0, True)
            op_matric1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460281952793630, "Matricola"), 0, True)

            op_codlead.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460281952950490, "Lead"), "0", 9, 0, 999999999)
            le_descr1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460281953107350, "Descr. Lead"), 0, True)

            ri_mmtipork.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460281953264210, "Tipo documento"), 0, True)
            ri_mmanno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460281953421070, "Anno doc."), "0", 4, 0, 9999)
            ' The series length follows the shared CLN__STD.SerieMaxLen limit, not a number fixed
            ' in this form.
            ri_mmserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460281953577930, "Serie doc."), CLN__STD.SerieMaxLen, True)
            ri_mmnumdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460281953734790, "Numero doc."), "0", 9, 0, 999999999)
            ri_mmriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460281953891650, "Riga doc."), "0", 9, 0, 999999999)
            tm_datdoc.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129460281954048510, "Data doc."), True)

            ri_tipoadde.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460281954205370, "Tipo add. riga"), 0, True)
            ri_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460281954362230, "Note"), 0, True)

            ri_codrica.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460281954519090, "ri_codrica"), "0", 9, 0, 999999999)

            ac_codattc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460281954675950, "ID attività eseguita"), "0", 9, 0, 999999999)
            ac_oggetto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460281954832810, "Oggetto attività"), 0, True)
            ac_codtaco.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460281954989670, "Tipo attività"), "0", 4, 0, 9999)
            xx_codtaco.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460281955146530, "Descr. Tipo attività"), 0, True)

            ac_opinc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460281955303390, "Op. incaricato"), "0", 9, 0, 999999999)
            xx_opinc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460281955460250, "Descr. Op. incaricato"), 0, True)

            ''Controlli disabilitati x variazioni
            edProv.Enabled = False
            ' These header fields are written only by code, in Load and in
            ' grvGraa_NTSFocusedRowChanged, so the user cannot edit them.
            edCitta.Enabled = False
            edCap.Enabled = False
            edIndir.Enabled = False
            edDescr1.Enabled = False
            edCodlead.Enabled = False
            edData.Enabled = False
            edTitolo.Enabled = False

            ''Tabella F4 disabilitata
            grvGraa.NTSAllowInsert = False
            ' The grid is for display only: inserts, updates and deletes are refused, and the view
            ' is disabled as well.
            grvGraa.NTSAllowUpdate = False
            grvGraa.NTSAllowDelete = False
            grvGraa.Enabled = False
            ' The "InitControls" script hook runs after the standard setup and inside the same
            ' Try, so its errors also reach GestError.
            Me.NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            strError = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub

    ''' <summary>
    ''' AddHandler adds one subscription per call. Calling this twice would make
    ''' GestisciEventiEntity run twice for each RemoteEvent.
    ''' </summary>
    Public Overridable Sub InitEntity(ByRef cleStaa As CLECSSTAA)
        oCleStaa = cleStaa

        AddHandler oCleStaa.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub
    Public Overridable Sub FRMCSGR11_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This local hides the field of the same name. ValCodiceDb fills this local, and the field
        ' stays Nothing.
        Dim dttGraa As New DataTable
        Dim strError As String
        Try
            InitControls()

            ' A print type outside 0–12 leaves the caption as designed. For example, type 4 gives
            ' "Chiamate + Attività da svolgere", the same caption as types 1 and 2.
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

            ''15/12/2016: elimino i ricambi che non devono essere visualizzati filtrando
            oCleStaa.strWhereNnricambi = oCleStaa.strGraaWhereNnricambi
            ' If GraaApri returns False, the form closes before anything is bound. The Exit Sub
            ' stops the rest of Load from touching the empty dataset.
            If Not oCleStaa.GraaApri(Me.DittaCorrente, dsGraa) Then Me.Close() : Exit Sub
            dcGraa.DataSource = dsGraa.Tables("TABELLA")
            grGraa.DataSource = dcGraa

            ' At load, only the first row drives the header; later rows are handled by the
            ' focus-change event. Because And does not short-circuit, ValCodiceDb is called even
            ' when op_codlead is 0. The fields are filled only when the code is non-zero and the
            ' lookup succeeds, and otherwise they keep their initial values.
            If dsGraa.Tables("TABELLA").Rows.Count > 0 Then
                With dsGraa.Tables("TABELLA").Rows(0)
                    If NTSCInt(.Item("op_codlead")) <> 0 And oMenu.ValCodiceDb(NTSCStr(.Item("op_codlead")), DittaCorrente, "LEADS", "N", "", dttGraa, "", "", "") Then
                        edCodlead.Text = NTSCStr(dttGraa.Rows(0).Item("le_codlead"))
                        edDescr1.Text = NTSCStr(dttGraa.Rows(0).Item("le_descr1"))
                        edIndir.Text = NTSCStr(dttGraa.Rows(0).Item("le_indir"))
                        edCap.Text = NTSCStr(dttGraa.Rows(0).Item("le_cap"))
                        edCitta.Text = NTSCStr(dttGraa.Rows(0).Item("le_citta"))
                        edProv.Text = NTSCStr(dttGraa.Rows(0).Item("le_prov"))
                    End If
                End With
            End If

            ' The date and the title are taken as strings from the entity, not from the grid data.
            edData.Text = oCleStaa.strGraaData
            edTitolo.Text = oCleStaa.strGraaTitolo

            ' The button's caption and visibility follow the same grouping that
            ' cmdVisualizza_Click uses. Type 9 shows "Visualizza dettaglio...", type 12 shows
            ' "Visualizza ricambi...", and type 0 hides the button.
            Select Case oCleStaa.nGraaTipoStampa
                Case 2, 3, 9
                    cmdVisualizza.Text = "&Visualizza dettaglio..."
                Case 4, 5, 12
                    cmdVisualizza.Text = "&Visualizza ricambi..."
                Case Else
                    cmdVisualizza.Visible = False
            End Select

            GctlSetRoules()
            ' The cursor is reset both here and in the Catch, so a failed load does not leave the
            ' cursor changed.
            Me.Cursor = Cursors.Default

        Catch ex As Exception

            Me.Cursor = Cursors.Default

            strError = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    ''' <summary>
    ''' Disposes the binding source before the dataset behind it. Any exception during disposal is
    ''' ignored so that closing is never interrupted.
    ''' </summary>
    Public Overridable Sub FRMCSGR11_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Me.dcGraa.Dispose()
            Me.dsGraa.Dispose()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Exits quietly when no control can be zoomed; otherwise the standard zoom runs.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim strError As String
        Dim oLeft As Control = Nothing
        Dim cPatb As New CLE__PATB

        Try
            oLeft = NTSFindControlForZoom()
            If oLeft Is Nothing Then Exit Sub
            NTSCallStandardZoom()

        Catch ex As Exception
            strError = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Simulates the F1 key so the usual help handling for the focused control takes over.
        SendKeys.Send("{F1}")
    End Sub
    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Me.Close()
    End Sub
    ''' <summary>
    ''' Keeps the lead header in step with the focused row, using the same lookup as Load. It resets
    ''' the header when there is no row, when op_codlead is 0 or when the lookup fails.
    ''' </summary>
    Public Overridable Sub grvGraa_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvGraa.NTSFocusedRowChanged
        Dim dttRica As New DataTable
        Dim strError As String
        Try
            If grvGraa.NTSGetCurrentDataRow IsNot Nothing Then
                With grvGraa.NTSGetCurrentDataRow
                    If NTSCInt(.Item("op_codlead")) <> 0 And oMenu.ValCodiceDb(NTSCStr(.Item("op_codlead")), DittaCorrente, "LEADS", "N", "", dttRica, "", "", "") Then
                        edCodlead.Text = NTSCStr(dttRica.Rows(0).Item("le_codlead"))
                        edDescr1.Text = NTSCStr(dttRica.Rows(0).Item("le_descr1"))
                        edIndir.Text = NTSCStr(dttRica.Rows(0).Item("le_indir"))
                        edCap.Text = NTSCStr(dttRica.Rows(0).Item("le_cap"))
                        edCitta.Text = NTSCStr(dttRica.Rows(0).Item("le_citta"))
                        edProv.Text = NTSCStr(dttRica.Rows(0).Item("le_prov"))
                    Else
                        ' "0" is written instead of an empty string because cmdLead_Click treats
                        ' "0" as "no lead" and returns without opening anything.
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
        Catch ex As Exception
            strError = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Sub cmdVisualizza_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdVisualizza.Click
        Dim cDete1 As FRMCSDET1 = Nothing
        Dim cDete2 As FRMCSDET2 = Nothing

        Dim cDete3 As FRMCSDET3 = Nothing
        Dim cCallDete As New CLE__CLDP
        Dim strError As String
        Try
            ' Nothing is opened without a focused row. A False result from oCleStaa.Visualizza for
            ' that row also cancels the action.
            If grvGraa.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            If Not oCleStaa.Visualizza(grvGraa.NTSGetCurrentDataRow) Then Exit Sub

            ' Only print types 2, 3, 9, 4, 5 and 12 open a window here. The button is hidden in Load
            ' for types outside 2, 3, 4, 5, 9 and 12.
            Select Case oCleStaa.nGraaTipoStampa
                Case 2
                    ' Each detail form receives the same CLECSSTAA instance through InitEntity, so
                    ' it works on the entity that Visualizza has just been called on. cCallDete is
                    ' a new, empty parameter object.
                    cDete1 = Me.NTSNewFormModal("FRMCSDET1")
                    cDete1.Init(oMenu, cCallDete, Me.DittaCorrente, Nothing)
                    cDete1.InitEntity(oCleStaa)

                    ' ShowDialog blocks until the detail window closes, so the Finally below
                    ' disposes it only after the user is done.
                    cDete1.ShowDialog()

                Case 3, 9
                    cDete2 = Me.NTSNewFormModal("FRMCSDET2")
                    cDete2.Init(oMenu, cCallDete, Me.DittaCorrente, Nothing)
                    cDete2.InitEntity(oCleStaa)

                    cDete2.ShowDialog()
                Case 4, 5, 12
                    cDete3 = Me.NTSNewFormModal("FRMCSDET3")
                    cDete3.Init(oMenu, cCallDete, Me.DittaCorrente, Nothing)
                    cDete3.InitEntity(oCleStaa)

                    cDete3.ShowDialog()
            End Select

        Catch ex As Exception
            strError = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' At most one of the three forms was created. Each is checked for Nothing before
            ' Dispose, so an exception raised before creation is also handled here.
            With cDete1
                If Not cDete1 Is Nothing Then .Dispose() : cDete1 = Nothing
            End With
            With cDete2
                If Not cDete2 Is Nothing Then .Dispose() : cDete2 = Nothing
            End With
            With cDete3
                If Not cDete3 Is Nothing Then .Dispose() : cDete3 = Nothing
            End With
        End Try
    End Sub

    ''' <summary>
    ''' Opens the lead window for the lead code shown in the header. The "0" written by the focus
    ''' handler means there is nothing to open.
    ''' </summary>
    Public Overridable Sub cmdLead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLead.Click
        Dim cDale As FRMCSDALE = Nothing
        Dim cCallDale As New CLE__CLDP
        Dim strError As String
        Try
            If Me.edCodlead.Text = "0" Then Exit Sub
            ' The code is handed over through the shared entity's lDaleCodlead, set before
            ' FRMCSDALE is created and given the entity. The value is the header text converted
            ' with NTSCInt.
            oCleStaa.lDaleCodlead = NTSCInt(Me.edCodlead.Text)

            cDale = Me.NTSNewFormModal("FRMCSDALE")
            cDale.Init(oMenu, cCallDale, Me.DittaCorrente, Nothing)
            cDale.InitEntity(oCleStaa)

            cDale.ShowDialog()

        Catch ex As Exception
            strError = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            With cDale
                ' Runs whether ShowDialog ended normally or an exception was handled, so the modal
                ' form is always released.
                If Not cDale Is Nothing Then .Dispose() : cDale = Nothing
            End With
        End Try
    End Sub

End Class
