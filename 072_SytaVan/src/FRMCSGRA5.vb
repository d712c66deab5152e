' Shows the rows of a report extraction in a read-only grid and opens detail or lead forms for
' them. The caller is expected to run Init first, which stores menu, application, parameters and
' company and builds the controls, and then InitEntity, which attaches the shared CLECSSTAA
' entity. On load, the entity's nGraaTipoStampa sets the window title and the detail button,
' GraaApri fills dsGraa, and its "TABELLA" table is bound to the grid through dcGraa. The detail
' and lead buttons pass the same entity to a modal child form, so what is set on it here, such as
' the current row through Visualizza or lDaleCodlead, is what the child receives.
#Region " Imports "

Imports SytaVan.CLN__STD

#End Region

Public Class FRMCSGRA5

#Region " Variabili Entity "

    ''' <summary>
    ''' Set only by InitEntity. Load reads it without a null check, so InitEntity must run before
    ''' the form is shown; otherwise the first Select Case throws and the error goes to GestError.
    ''' </summary>
    Public oCleStaa As CLECSSTAA
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Filled by GraaApri during Load and disposed in FormClosed together with dcGraa.
    ''' </summary>
    Public dsGraa As New DataSet
    ''' <summary>
    ''' Binds the "TABELLA" table of dsGraa to grGraa, so the grid follows whatever GraaApri loaded.
    ''' </summary>
    Public dcGraa As New BindingSource
    Public dttGraa As DataTable = Nothing
    Public dtrGraa As DataRow() = Nothing

#End Region

#Region " Init del Report "

    ''' <summary>
    ''' Builds the form but does not load data, which happens in Load. An empty Ditta falls back to
    ''' the application company: Ditta "" gives DittaCorrente = oApp.Ditta, while "X" gives "X".
    ''' Returns True on every path that completes.
    ''' </summary>
    Public Overloads Function Init(ByRef Menu As CLE__MENU, _
                          ByRef Param As CLE__CLDP, _
                          Optional ByVal Ditta As String = "", _
                          Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        ' Controlli e decorazione della maschera secondo lo standard Framework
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

        ' Runs after InitializeComponent, so the designer size becomes the smallest size the user
        ' can resize the form to.
        MinimumSize = Size

        Return True

    End Function

#End Region

#Region " Init Controls / Init Param / Init Titoli / Init Datasource "

    Public Overridable Sub InitControls()

        ' Called with False here and with True at the end. The True call is outside the Try, so it
        ' still runs when setup fails and the error has been logged.
        InitControlsBeginEndInit(Me, False)

        Try

            ' Image loading failures are ignored so that a missing glyph file does not stop the
            ' rest of the control setup.
            Try

                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"

                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"

            Catch ex As Exception

            End Try

            tlbMain.NTSSetToolTip()
            edProv.NTSSetParam(oMenu, oApp.Tr(Me, 129458826607829314, "Provincia"), 0)
            edCitta.NTSSetParam(oMenu, oApp.Tr(Me, 129458826607985174, "Città"), 0)
            edCap.NTSSetParam(oMenu, oApp.Tr(Me, 129458826608296894, "Cap"), 0)
            edIndir.NTSSetParam(oMenu, oApp.Tr(Me, 129458826608764474, "Indirizzo"), 0)
            edDescr1.NTSSetParam(oMenu, oApp.Tr(Me, 129458826608920334, "Descrizione"), 0)
            edCodlead.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129458826609076194, "Lead"), 14)
            edData.NTSSetParam(oMenu, oApp.Tr(Me, 129458826609232054, "Data"), True)
            edTitolo.NTSSetParam(oMenu, oApp.Tr(Me, 129458826609543774, "Titolo"), 0)
            '
            ' Decora il zoom della lista
            grvGraa.NTSSetParam(oMenu, oApp.Tr(Me, 128788386634737149, "Stampa"))


            rl_codart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460336418514552, "Articolo"), 0, True)
            ar_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460336418671192, "Descr. articolo"), 0, True)
            rl_matric.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129460336418827832, "Matricola"), 0, True)
            ' Customer, destination and assignee columns accept whole numbers from 0 to 999999999,
            ' with at most nine digits.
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

            '' Disabilita i campi di Testata
            edProv.Enabled = False
            edCitta.Enabled = False
            edCap.Enabled = False
            edIndir.Enabled = False
            edDescr1.Enabled = False
            edCodlead.Enabled = False
            edData.Enabled = False
            edTitolo.Enabled = False

            ' The grid is fully read-only and disabled; rows are only selected for the detail
            ' buttons.
            grvGraa.NTSAllowInsert = False
            grvGraa.NTSAllowUpdate = False
            grvGraa.NTSAllowDelete = False
            grvGraa.Enabled = False

            ' Runs after the standard setup, so anything it does to the controls is applied over
            ' the settings above.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        InitControlsBeginEndInit(Me, True)

    End Sub

#End Region

#Region " Standard routine evento Virtuali "

#Region " Init Entity "

    Public Overridable Sub InitEntity(ByRef cleStaa As CLECSSTAA)

        Me.oCleStaa = cleStaa

        ' Events raised by the entity are routed to GestisciEventiEntity for as long as the form
        ' holds it.
        AddHandler oCleStaa.RemoteEvent, AddressOf GestisciEventiEntity

    End Sub

#End Region

#Region " Eventi Form/Tool "

    Public Overridable Sub FRMCSGRA5_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim dttRaa As New DataTable
        Try

            ' InitControls runs before any data is loaded. A print type outside 0 to 12 leaves the
            ' title from the designer unchanged.
            Call InitControls()
            '
            Select Case oCleStaa.nGraaTipoStampa
                Case 0  ' Chiamate
                    Me.Text = "Stampa/visualizzazione Chiamate"
                Case 1, 2, 4  ' Chiamate + Attività da svolgere
                    Me.Text = "Stampa/visualizzazione Chiamate + Attività da svolgere"
                Case 3, 5  ' Chiamate + Attività eseguite
                    Me.Text = "Stampa/visualizzazione Chiamate + Attività eseguite"
                Case 6  ' Matricole
                    Me.Text = "Stampa/visualizzazione Matricole per articolo"
                Case 7  ' Matricole
                    Me.Text = "Stampa/visualizzazione Matricole per cliente"
                Case 8  ' Matricole + Chiamate relative
                    Me.Text = "Stampa/visualizzazione Matricole + Chiamate relative"
                Case 9  ' Matricole + Attività eseguite
                    Me.Text = "Stampa/visualizzazione Matricole + Attività eseguite"
                Case 10   ' Contratti
                    Me.Text = "Stampa/visualizzazione Contratti"
                Case 11   ' Matricole + Contratti
                    Me.Text = "Stampa/visualizzazione Matricole + Contratti"
                Case 12  ' Ricambi + Attività eseguite + Chiamate + Movimenti di magazzino
                    Me.Text = "Stampa/visualizzazione Ricambi + Attività eseguite + Chiamate + Movimenti di magazzino"
            End Select

            ' Copied onto the entity before GraaApri is called.
            oCleStaa.strWhereNnricambi = oCleStaa.strGraaWhereNnricambi

            ' When the extraction fails, the form closes and Load stops, so the grid is never
            ' bound and the buttons are left as designed.
            If oCleStaa.GraaApri(DittaCorrente, dsGraa) = False Then
                Me.Close()
                Exit Sub
            End If

            ' Looked up by name, so the table GraaApri produces must be called "TABELLA" for the
            ' grid to show data.
            dcGraa.DataSource = dsGraa.Tables("TABELLA")

            grGraa.DataSource = dcGraa

            cmdLead.Enabled = False

            ' Compone la data di estrazione della stampa
            edData.Text = oCleStaa.strGraaData
            edTitolo.Text = oCleStaa.strGraaTitolo

            ' Keeps the button in step with the dispatch in cmdVisualizza_Click. For example, type
            ' 9 shows "Visualizza dettaglio..." and opens FRMCSDET2, and type 12 shows "Visualizza
            ' ricambi..." and opens FRMCSDET3. Types without a detail form, such as 0 or 6, hide
            ' the button.
            Select Case oCleStaa.nGraaTipoStampa

                Case 2, 3, 9

                    cmdVisualizza.Text = "&Visualizza dettaglio..."

                Case 4, 5, 12
                    cmdVisualizza.Text = "&Visualizza ricambi..."

                Case Else
                    cmdVisualizza.Visible = False

            End Select

            GctlSetRoules()

            ' The cursor is reset on both the success and the error path.
            Me.Cursor = System.Windows.Forms.Cursors.Default

        Catch ex As Exception

            Me.Cursor = System.Windows.Forms.Cursors.Default
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub FRMCSGRA5_FormClosed(ByVal sender As Object, _
                                    ByVal e As System.Windows.Forms.FormClosedEventArgs) _
                                    Handles Me.FormClosed
        '
        Try

            ' Disposal errors are swallowed so that closing the form never raises.
            dcGraa.Dispose()
            dsGraa.Dispose()

        Catch

        End Try

    End Sub

#Region " BarItem Event Handlers "

    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick

        Dim ctlFound As Windows.Forms.Control = Nothing
        Dim cleParams As New CLE__PATB

        Try

            'Chiama lo zoom relativo al controllo che ha il focus
            ctlFound = NTSFindControlForZoom()

            ' The zoom runs only when a control that supports zoom has the focus.
            If ctlFound Is Nothing Then Exit Sub

            NTSCallStandardZoom()

        Catch ex As Exception
            Dim strNameForm As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick

        ' Simulates the F1 key so the help handling bound to that key runs for the focused
        ' control.
        SendKeys.Send("{F1}")

    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick

        Me.Close()

    End Sub

#End Region

#End Region

#Region " Eventi Lista "

    Public Overridable Sub cmdVisualizza_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdVisualizza.Click

        Dim frmDet1 As FRMCSDET1 = Nothing
        Dim frmDet2 As FRMCSDET2 = Nothing
        Dim frmDet3 As FRMCSDET3 = Nothing
        Dim cleCallParams As New CLE__CLDP

        Try

            'Apriamo la form di chiamate/garanzie/ricambi di TK
            If grvGraa.NTSGetCurrentDataRow() Is Nothing Then Exit Sub


            ' Hands the current grid row to the entity; if it returns False, no detail form opens.
            ' With no current row, the method stops one step earlier.
            If oCleStaa.Visualizza(grvGraa.NTSGetCurrentDataRow()) = False Then Exit Sub

            Select Case oCleStaa.nGraaTipoStampa

                Case 2
                    ' Each detail form gets a fresh parameter object but the same entity, so it
                    ' works on the row that Visualizza just prepared.
                    frmDet1 = NTSNewFormModal("FRMCSDET1")
                    frmDet1.Init(oMenu, cleCallParams, DittaCorrente)
                    frmDet1.InitEntity(oCleStaa)
                    frmDet1.ShowDialog()

                Case 3, 9
                    frmDet2 = NTSNewFormModal("FRMCSDET2")
                    frmDet2.Init(oMenu, cleCallParams, DittaCorrente)
                    frmDet2.InitEntity(oCleStaa)
                    frmDet2.ShowDialog()

                Case 4, 5, 12
                    frmDet3 = NTSNewFormModal("FRMCSDET3")
                    frmDet3.Init(oMenu, cleCallParams, DittaCorrente)
                    frmDet3.InitEntity(oCleStaa)
                    frmDet3.ShowDialog()
            End Select

        Catch ex As Exception
            Dim strNameForm As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Whichever detail form was created is disposed here, including when Init or
            ' ShowDialog threw.
            If Not frmDet1 Is Nothing Then frmDet1.Dispose()
            frmDet1 = Nothing

            If Not frmDet2 Is Nothing Then frmDet2.Dispose()
            frmDet2 = Nothing

            If Not frmDet3 Is Nothing Then frmDet3.Dispose()
            frmDet3 = Nothing

        End Try

    End Sub

    '' Apre il dettaglio del lead prelevato nella riga corrente
    Public Overridable Sub cmdLead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLead.Click
        Dim frmDale As FRMCSDALE = Nothing
        Dim cleCallParams As New CLE__CLDP

        Try

            ' An empty lead code does nothing. Otherwise the code is converted with NTSCInt and
            ' stored on the entity before the lead form is created, so the form can find that lead
            ' through InitEntity.
            If edCodlead.Text = "" Then Exit Sub

            'dalle il codice del lead
            oCleStaa.lDaleCodlead = NTSCInt(edCodlead.Text)

            'Carica e visualizza i dati del lead con la form gestione lead 
            frmDale = NTSNewFormModal("FRMCSDALE")
            frmDale.Init(oMenu, cleCallParams, DittaCorrente)
            frmDale.InitEntity(oCleStaa)
            frmDale.ShowDialog()

        Catch ex As Exception
            Dim strNameForm As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Runs on both the success and the error path, so the modal lead form is always
            ' released.
            If Not frmDale Is Nothing Then frmDale.Dispose()
            frmDale = Nothing
        End Try

    End Sub

#End Region

#End Region

End Class
