''' <summary>
''' A read-only print and preview form for a list of records. The shared CLECSSTAA entity loads the
''' records, and its nGraaTipoStampa value sets the window title and the detail button. Callers run
''' Init, then InitEntity, before the form loads, because Load uses oCleStaa straight away. On load,
''' GraaApri fills dsGraa, and its "TABELLA" table reaches the grid through the dcGraa
''' BindingSource. The detail and lead buttons open modal forms that get the same oCleStaa instance,
''' so those forms share the entity's state with this one.
''' </summary>
Public Class FRMCSGR10
    Inherits FRM__CHIL

    ''' <summary>
    ''' Set only by InitEntity. Load, cmdVisualizza_Click and cmdLead_Click all use it without a
    ''' null check, so InitEntity must run before the form is shown.
    ''' </summary>
    Public oCleStaa As CLECSSTAA
    Public oCallParams As CLE__CLDP       'Parametri del programma chiamante

    ''' <summary>
    ''' Owned by this form: GraaApri fills it during Load, and FormClosed disposes it together with
    ''' dcGraa.
    ''' </summary>
    Public dsGraa As New DataSet
    Public dcGraa As New BindingSource
    Public dttGraa As DataTable = Nothing
    Public dtrGraa() As DataRow = Nothing

    'Implementazione chiamata form
    Public Function Init(ByRef Menu As CLE__MENU, _
                         ByRef Param As CLE__CLDP, _
                Optional ByVal Ditta As String = "", _
                Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        ' Stores the menu, the application object and the caller's parameters before
        ' InitializeComponent runs. It always returns True.
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' The company passed in wins over the application's current one. An empty string falls
        ' back to oApp.Ditta.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""

        InitializeComponent()

        ' The designed size becomes the minimum size, so the user can enlarge the window but not
        ' shrink it below the designer layout.
        MinimumSize = Me.Size

        Return True

    End Function

    ''' <summary>
    ''' Runs between InitControlsBeginEndInit(False) and InitControlsBeginEndInit(True), which
    ''' bracket the setup of every control. The closing call still runs after an error, because the
    ''' Try catches it first.
    ''' </summary>
    Public Overridable Sub InitControls()

        Dim dttCmb As New DataTable

        InitControlsBeginEndInit(Me, False)

        Try

            ' A missing image file is ignored here, so the captions and grid setup below still
            ' run.
            Try
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"

            Catch ex As Exception

            End Try

            tlbMain.NTSSetToolTip()

            ' The lookup table for the status column holds six rows, each a one-letter code
            ' ("cod") and its label ("val"). AcceptChanges leaves the rows in the unchanged state.
            dttCmb.Columns.Add("cod", GetType(String))
            dttCmb.Columns.Add("val", GetType(String))
            dttCmb.Rows.Add(New Object() {"C", "In corso"})
            dttCmb.Rows.Add(New Object() {"A", "In corso di attivazione"})
            dttCmb.Rows.Add(New Object() {"S", "Sospeso"})
            dttCmb.Rows.Add(New Object() {"D", "Disdettato"})
            dttCmb.Rows.Add(New Object() {"Z", "Scaduto"})
            dttCmb.Rows.Add(New Object() {"X", "Sostituito"})
            dttCmb.AcceptChanges()

            ' Each caption comes from oApp.Tr, keyed by a numeric id, with the Italian text passed
            ' alongside.
            edProv.NTSSetParam(oMenu, oApp.Tr(Me, 129458826607829314, "Provincia"), 0)
            edCitta.NTSSetParam(oMenu, oApp.Tr(Me, 129458826607985174, "Città"), 0)
            edCap.NTSSetParam(oMenu, oApp.Tr(Me, 129458826608296894, "Cap"), 0)

            edIndir.NTSSetParam(oMenu, oApp.Tr(Me, 129458826608764474, "Indirizzo"), 0)
            edDescr1.NTSSetParam(oMenu, oApp.Tr(Me, 129458826608920334, "Descrizione"), 0)
            edCodlead.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129458826609076194, "Lead"), 14)
            edData.NTSSetParam(oMenu, oApp.Tr(Me, 129458826609232054, "Data"), True)
            edTitolo.NTSSetParam(oMenu, oApp.Tr(Me, 129458826609543774, "Titolo"), 0)

            grvGraa.NTSSetParam(oMenu, oApp.Tr(Me, 128788386634737149, "Stampa"))

            nnr_codart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460502270380890, "Articolo"), 0, True)
            ar_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460502270536966, "Descr. articolo"), 0, True)
            nnr_matric.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460502270693042, "Matricola"), 0, True)

            ' The contract id and account columns are numeric, 9 digits, range 0 to 999999999.
            ' Period and year below are 4 digits, 0 to 9999.
            nnc_numcontr.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460502270849118, "ID contratto"), "0", 9, 0, 999999999)
            nnc_datascan.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129460502271005194, "Data scad contr."), True)

            nnc_conto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460502271161270, "Conto"), "0", 9, 0, 999999999)
            an_descr1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460502271317346, "Descr. conto"), 0, True)
            ' The combo shows "val" and stores "cod". For example, a row whose status is "S"
            ' displays as "Sospeso".
            nnc_status.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129460502271473422, "Status"), dttCmb, "val", "cod")

            nnr_datadec.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129460502271629498, "Data decorr."), True)

            nnr_datascad.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129460502271785574, "Data scad."), True)

            xx_canoneint.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460502271941650, "Canone int. per."), 0, True)
            xx_canoneper.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460502272097726, "Canone per. cor."), 0, True)

            nnr_percorr.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460502272253802, "Periodo"), "0", 4, 0, 9999)
            nnr_annocorr.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129460502272409878, "Anno"), "0", 4, 0, 9999)
            nnc_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460502272565954, "Note contratto"), 0, True)

            ' The header editors are display-only. Load fills edData and edTitolo from the entity.
            edProv.Enabled = False
            edCitta.Enabled = False
            edCap.Enabled = False

            edIndir.Enabled = False
            edDescr1.Enabled = False
            edCodlead.Enabled = False
            edData.Enabled = False
            edTitolo.Enabled = False

            ' The grid is made non-editable: no insert, update or delete.
            grvGraa.NTSAllowInsert = False
            grvGraa.NTSAllowUpdate = False
            grvGraa.NTSAllowDelete = False
            grvGraa.Enabled = False

            ' The script hook runs after all the defaults, so anything the script sets is applied
            ' last.
            NTSScriptExec("InitControls", Me, Nothing)


        Catch ex As Exception
            Dim sErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        InitControlsBeginEndInit(Me, True)

    End Sub


    ''' <summary>
    ''' Keeps the entity for this form's whole life and routes its RemoteEvent to
    ''' GestisciEventiEntity. Each call adds one more handler.
    ''' </summary>
    Public Overridable Sub InitEntity(ByRef cleStaa As CLECSSTAA)

        oCleStaa = cleStaa
        AddHandler oCleStaa.RemoteEvent, AddressOf GestisciEventiEntity

    End Sub

    Public Overridable Sub FRMCSGR10_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim dttRdit As New DataTable

        Try

            InitControls()

            ' A type outside 0 to 12 matches no case and leaves the designer's title.
            Select Case oCleStaa.nGraaTipoStampa
                Case 0 : Text = "Stampa/visualizzazione Chiamate"
                Case 1, 2, 4 : Text = "Stampa/visualizzazione Chiamate + Attività da svolgere"
                Case 3, 5 : Text = "Stampa/visualizzazione Chiamate + Attività eseguite"
                Case 6 : Text = "Stampa/visualizzazione Matricole per articolo"
                Case 7 : Text = "Stampa/visualizzazione Matricole per cliente"
                Case 8 : Text = "Stampa/visualizzazione Matricole + Chiamate relative"
                Case 9 : Text = "Stampa/visualizzazione Matricole + Attività eseguite"
                Case 10 : Text = "Stampa/visualizzazione Contratti"
                Case 11 : Text = "Stampa/visualizzazione Matricole + Contratti"
                Case 12 : Text = "Stampa/visualizzazione Ricambi + Attività eseguite + Chiamate + Movimenti di magazzino"
            End Select

            ' Copies the entity's ricambi filter from strGraaWhereNnricambi into strWhereNnricambi
            ' before GraaApri is called.
            oCleStaa.strWhereNnricambi = oCleStaa.strGraaWhereNnricambi

            ' If the open fails, Close is called and the binding and field setup below are skipped,
            ' as the dataset may have no "TABELLA" table at that point.
            If Not oCleStaa.GraaApri(DittaCorrente, dsGraa) Then
                Close()
                Exit Sub
            End If

            ' The grid reads the table through the BindingSource, so grvGraa's current row follows
            ' dcGraa's position.
            dcGraa.DataSource = dsGraa.Tables("TABELLA")
            grGraa.DataSource = dcGraa

            cmdLead.Enabled = False

            edData.Text = oCleStaa.strGraaData
            edTitolo.Text = oCleStaa.strGraaTitolo

            ' Types 2, 3, 4, 5, 9 and 12 have a detail form. Every other type hides the button.
            ' For example, type 9 shows "Visualizza dettaglio..." and opens FRMCSDET2.
            Select Case oCleStaa.nGraaTipoStampa
                Case 2, 3, 9 : cmdVisualizza.Text = "&Visualizza dettaglio..."
                Case 4, 5, 12 : cmdVisualizza.Text = "&Visualizza ricambi..."
                Case Else : cmdVisualizza.Visible = False
            End Select

            GctlSetRoules()

            ' The cursor is reset to the default on both the success path and the error path.
            Cursor = Cursors.Default

        Catch ex As Exception

            Dim sErrore As String

            Cursor = Cursors.Default
            sErrore = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Also runs after the Close() in Load's failure path. Any dispose error is swallowed so that
    ''' closing itself never fails.
    ''' </summary>
    Public Overridable Sub FRMCSGR10_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        Try
            dcGraa.Dispose()       'DISPOSE bindingsource 
            dsGraa.Dispose()
        Catch
        End Try

    End Sub

    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick

        Dim ctlFoco As Control = Nothing          'Conterrà ctl sul quale è attivato zoom
        Dim patCaller As New CLE__PATB()

        Try

            ' Zoom works only when NTSFindControlForZoom returns a control. Otherwise the click
            ' does nothing.
            ctlFoco = NTSFindControlForZoom()
            If ctlFoco Is Nothing Then
                Exit Sub
            End If

            NTSCallStandardZoom()

        Catch ex As Exception

            Dim sErrore As String
            sErrore = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Sends an F1 keystroke to the active control, so help goes through the normal F1
        ' handling.
        SendKeys.Send("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Close()
    End Sub

    ''' <summary>
    ''' Nothing opens unless a grid row is selected and oCleStaa.Visualizza accepts that row. The
    ''' detail form gets a fresh CLE__CLDP, the same company and the shared entity.
    ''' </summary>
    Public Overridable Sub cmdVisualizza_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVisualizza.Click

        Dim FORM1 As FRMCSDET1 = Nothing
        Dim FORM2 As FRMCSDET2 = Nothing
        Dim FORM3 As FRMCSDET3 = Nothing
        Dim lanciatoreDett As New CLE__CLDP

        Try

            If grvGraa.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            If Not oCleStaa.Visualizza(grvGraa.NTSGetCurrentDataRow) Then Exit Sub

            ' Type 2 opens FRMCSDET1, types 3 and 9 open FRMCSDET2, and types 4, 5 and 12 open
            ' FRMCSDET3. Each one reads the row through the shared oCleStaa.
            Select Case oCleStaa.nGraaTipoStampa
                Case 2

                    FORM1 = CType(NTSNewFormModal("FRMCSDET1"), FRMCSDET1)

                    FORM1.Init(oMenu, lanciatoreDett, DittaCorrente, Nothing)
                    FORM1.InitEntity(oCleStaa)
                    FORM1.ShowDialog()

                Case 3, 9

                    FORM2 = CType(NTSNewFormModal("FRMCSDET2"), FRMCSDET2)

                    FORM2.Init(oMenu, lanciatoreDett, DittaCorrente, Nothing)
                    FORM2.InitEntity(oCleStaa)
                    FORM2.ShowDialog()

                Case 4, 5, 12

                    FORM3 = CType(NTSNewFormModal("FRMCSDET3"), FRMCSDET3)

                    FORM3.Init(oMenu, lanciatoreDett, DittaCorrente, Nothing)
                    FORM3.InitEntity(oCleStaa)
                    FORM3.ShowDialog()

            End Select

        Catch ex As Exception
            Dim sErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Only one form is created per click, but all three are checked. Whichever exists is
            ' disposed even if ShowDialog or Init threw.
            If Not FORM1 Is Nothing Then
                FORM1.Dispose()
            End If
            FORM1 = Nothing
            If Not FORM2 Is Nothing Then
                FORM2.Dispose()
            End If
            FORM2 = Nothing
            If Not FORM3 Is Nothing Then
                FORM3.Dispose()
            End If
            FORM3 = Nothing
        End Try

    End Sub

    Public Overridable Sub cmdLead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLead.Click

        Dim FORM As FRMCSDALE = Nothing
        Dim lanciatoreLead As New CLE__CLDP

        Try

            ' An empty lead code opens nothing.
            If edCodlead.Text = "" Then Exit Sub

            ' The lead form reads the code from the shared entity. For example, edCodlead "125"
            ' sets lDaleCodlead to 125.
            oCleStaa.lDaleCodlead = CLN__STD.NTSCInt(edCodlead.Text)

            FORM = CType(NTSNewFormModal("FRMCSDALE"), FRMCSDALE)

            FORM.Init(oMenu, lanciatoreLead, DittaCorrente, Nothing)
            FORM.InitEntity(oCleStaa)
            FORM.ShowDialog()

        Catch ex As Exception
            Dim sErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Disposed in Finally, so the modal form is released even when Init, InitEntity or
            ' ShowDialog throws.
            If Not FORM Is Nothing Then
                FORM.Dispose()
            End If
            FORM = Nothing
        End Try

    End Sub

End Class
