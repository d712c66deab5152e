' A read-only results window: it shows in a grid the rows that the CLECSSTAA entity loads, and
' opens detail windows for the selected row. The caller must call Init, then InitEntity, before
' the form loads, because Load reads oCleStaa straight away. On load, InitControls sets up the
' fields, and the window title is chosen from nGraaTipoStampa. GraaApri then fills dsGraa, and its
' "TABELLA" table is bound to the grid through dcGraa. The same print type decides which detail
' form cmdVisualizza opens. Every child form receives the same entity instance, so all of them
' work on one shared state.
Partial Public Class FRMCSGRA6

    ''' <summary>
    ''' Entity set by InitEntity and read by Load, cmdVisualizza_Click and cmdLead_Click; if it is
    ''' still Nothing when the form loads, the first access throws and the error goes to GestError.
    ''' </summary>
    Public oCleStaa As CLECSSTAA
    Public oCallParams As CLE__CLDP

    ''' <summary>
    ''' Filled by GraaApri during Load and disposed in FormClosed.
    ''' </summary>
    Public dsGraa As New DataSet
    ''' <summary>
    ''' Sits between the "TABELLA" table and grGraa, so the grid reads the table through this
    ''' binding source.
    ''' </summary>
    Public dcGraa As New BindingSource 'DataView
    Public dttGraa As DataTable = Nothing
    Public dtrGraa As DataRow() = Nothing

#Region "InitControl"

    ''' <summary>
    ''' Returns True; no path here sets it to anything else. The controls exist only after this
    ''' call, because InitializeComponent runs here and not in a constructor. The company comes from
    ''' Ditta when it is given, and otherwise from the application.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, _
                         ByRef Param As CLE__CLDP, _
                         Optional ByVal Ditta As String = "", _
                         Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        Init = True

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' An empty Ditta means the application's current company is used.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""

        'Init Component
        InitializeComponent()

        'Dimensione minima consigliata (può essere modificata dal Designer senza essere sovrascritta
        Me.MinimumSize = Me.Size

    End Function
    ''' <summary>
    ''' Wraps the whole setup between InitControlsBeginEndInit(False) and
    ''' InitControlsBeginEndInit(True). It labels each field with translated text, then disables the
    ''' header fields and the grid so the window stays view-only.
    ''' </summary>
    Public Overridable Sub InitControls()

        Me.InitControlsBeginEndInit(Me, False)

        Try

            ' Glyph loading has its own empty Catch, so a missing image file leaves the buttons
            ' without icons but does not stop the rest of the field setup.
            Try

                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch ex As Exception
            End Try

            tlbMain.NTSSetToolTip()

            ' Each label goes through oApp.Tr with the form, a numeric key and the default text
            ' that is passed in the call.
            edProv.NTSSetParam(oMenu, _
                               oApp.Tr(Me, 129458826607829314, "Provincia"), _
                               0)
            edCitta.NTSSetParam(oMenu, _
                                oApp.Tr(Me, 129458826607985174, "Città"), _
                                0)
            edCap.NTSSetParam(oMenu, _
                              oApp.Tr(Me, 129458826608296894, "Cap"), _
                              0)
            edIndir.NTSSetParam(oMenu, _
                                oApp.Tr(Me, 129458826608764474, "Indirizzo"), _
                                0)
            edDescr1.NTSSetParam(oMenu, _
                                 oApp.Tr(Me, 129458826608920334, "Descrizione"), _
                                 0)
            edCodlead.NTSSetParamTabe(oMenu, _
                                      oApp.Tr(Me, 129458826609076194, "Lead"), _
                                      14)
            edData.NTSSetParam(oMenu, _
                               oApp.Tr(Me, 129458826609232054, "Data"), _
                               True)
            edTitolo.NTSSetParam(oMenu, _
                                 oApp.Tr(Me, 129458826609543774, "Titolo"), _
                                 0)


            grvGraa.NTSSetParam(oMenu, oApp.Tr(Me, 128788386634737149, "Stampa"))

            ' The customer, destination and assigned-person codes all get the same numeric setup:
            ' format "0", 9, and limits 0 to 999999999.
            rl_conto.NTSSetParamNUM(oMenu, _
                                       oApp.Tr(Me, 129460336418984472, "Cliente"), _
                                       "0", _
                                       9, 0, 999999999)

            an_descr1.NTSSetParamSTR(oMenu, _
                                     oApp.Tr(Me, 129460336419141112, "Descr. cliente"), _
                                     0, True)

            rl_codart.NTSSetParamSTR(oMenu, _
             oApp.Tr(Me, 129460336418514552, "Articolo"), _
             0, True)

            ar_descr.NTSSetParamSTR(oMenu, _
             oApp.Tr(Me, 129460336418671192, "Descr. articolo"), _
             0, True)

            rl_matric.NTSSetParamSTR(oMenu, _
             oApp.Tr(Me, 129460336418827832, "Matricola"), _
             0, True)

            rl_coddest.NTSSetParamNUM(oMenu, _
                                         oApp.Tr(Me, 129460336419297752, "Destinazione"), _
                                         "0", _
                                         9, 0, 999999999)

            dd_nomdest.NTSSetParamSTR(oMenu, _
                                       oApp.Tr(Me, 129460336419454392, "Descr. destinazione"), _
                                       0, True)

            rl_dtrilascio.NTSSetParamDATA(oMenu, _
                                         oApp.Tr(Me, 129460336419611032, "Data rilascio"), _
                                         True)
            rl_datman1.NTSSetParamDATA(oMenu, _
                                        oApp.Tr(Me, 129460336419767672, "Dt ult. att/man. 1"), _
                                        True)

            rl_datman2.NTSSetParamDATA(oMenu, _
                                        oApp.Tr(Me, 129460336419924312, "Dt ult. att/man. 2"), _
                                        True)

            rl_dtacqf.NTSSetParamDATA(oMenu, _
                                        oApp.Tr(Me, 129460336420080952, "Dt. acq. fornitore"), _
                                        True)


            rl_incarass.NTSSetParamNUM(oMenu, _
                                         oApp.Tr(Me, 129460351941068632, "Incaricato"), _
                                         "0", _
                                         9, 0, 999999999)

            xx_incarass.NTSSetParamSTR(oMenu, _
                                       oApp.Tr(Me, 129460354024223992, "Descr. incaricato"), _
                                       0, True)


            op_note.NTSSetParamSTR(oMenu, _
                                        oApp.Tr(Me, 129460351941381912, "Note chiamata"), _
                                        0, True)


            ' The "#,##0.00" format shows quantities with a thousands separator and two decimals,
            ' so 1234.5 appears as 1,234.50 under an English culture.
            rl_quant.NTSSetParamNUM(oMenu, _
                                    oApp.Tr(Me, 129460351941538552, "Quantità"), _
                                    "#,##0.00", 15)

            'Disabilito i controlli della videata principale
            edProv.Enabled = False
            edCitta.Enabled = False
            edCap.Enabled = False
            edIndir.Enabled = False
            edDescr1.Enabled = False
            edCodlead.Enabled = False
            edData.Enabled = False
            edTitolo.Enabled = False
            ' Insert, update and delete are all switched off as well as disabling the grid, so the
            ' rows can be browsed but not edited.
            grvGraa.NTSAllowInsert = False
            grvGraa.NTSAllowUpdate = False
            grvGraa.NTSAllowDelete = False
            grvGraa.Enabled = False

            ' The script hook runs after all the default setup above, so the controls are already
            ' configured when it is called.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch Err As Exception

            Dim strRis As String = CLN__STD.GestError(Err, _
                                                      Me, _
                                                      "", _
                                                      oApp.InfoError, _
                                                      oApp.ErrorLogFile, _
                                                      True)
        End Try

        ' Placed outside the Try, so the closing begin/end call runs even when setup fails partway
        ' and GestError has already reported the error.
        Me.InitControlsBeginEndInit(Me, True)

    End Sub
    ''' <summary>
    ''' Each call adds one more RemoteEvent subscription to GestisciEventiEntity, so calling it
    ''' twice on the same entity makes the handler run twice for each event.
    ''' </summary>
    Public Overridable Sub InitEntity(ByRef cleStaa As CLECSSTAA)
        oCleStaa = cleStaa
        AddHandler oCleStaa.RemoteEvent, AddressOf Me.GestisciEventiEntity
    End Sub

    Public Overridable Sub FRMCSGRA6_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim dtt As New DataTable

        Try

            InitControls()


            ' Type values outside 0 to 12 match no case and leave the title set in the designer.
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

                Case 12 ' Ricambi + Att.eseg. + Chiamate + Docs.
                    Me.Text = "Stampa/visualizzazione Ricambi + Attività eseguite + Chiamate + Movimenti di magazzino"

            End Select


            ' The filter is copied into strWhereNnricambi before GraaApri is called with the
            ' company and the dataset to fill.
            oCleStaa.strWhereNnricambi = oCleStaa.strGraaWhereNnricambi
            ' When GraaApri returns False, the form closes and Load stops here, so no binding or
            ' button setup happens.
            If Not oCleStaa.GraaApri(DittaCorrente, dsGraa) Then
                Me.Close()
                Exit Sub
            End If

            ' If the dataset has no table named "TABELLA", this lookup gives Nothing and the grid
            ' shows no rows.
            dcGraa.DataSource = dsGraa.Tables("TABELLA")

            grGraa.DataSource = dcGraa

            ' The lead button starts disabled. Its click handler also exits on its own when
            ' edCodlead is empty.
            cmdLead.Enabled = False

            edData.Text = oCleStaa.strGraaData
            edTitolo.Text = oCleStaa.strGraaTitolo

            ' The caption groups here match the cases in cmdVisualizza_Click: types 2, 3 and 9 get
            ' the detail caption, and types 4, 5 and 12 get the spare-parts caption. Every other
            ' type hides the button. For example, type 9 shows "Visualizza dettaglio..." and opens
            ' FRMCSDET2.
            Select Case oCleStaa.nGraaTipoStampa

                Case 2, 3, 9

                    cmdVisualizza.Text = "&Visualizza dettaglio..."

                Case 4, 5, 12

                    cmdVisualizza.Text = "&Visualizza ricambi..."

                Case Else

                    cmdVisualizza.Visible = False

            End Select


            ' GctlSetRoules runs after the data is bound and the buttons are set up.
            Call GctlSetRoules()

            ' The cursor is reset both here and in the Catch, so an error does not leave a busy
            ' cursor.
            Me.Cursor = System.Windows.Forms.Cursors.Default

        Catch Err As Exception

            Me.Cursor = System.Windows.Forms.Cursors.Default

            Dim strRis As String = CLN__STD.GestError(Err, _
                                                      Me, _
                                                      "", _
                                                      oApp.InfoError, _
                                                      oApp.ErrorLogFile, _
                                                      True)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Releases the binding source and the dataset. Any exception is swallowed, so closing the form
    ''' always goes ahead.
    ''' </summary>
    Public Overridable Sub FRMCSGRA6_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        Try

            dcGraa.Dispose()
            dsGraa.Dispose()

        Catch

        End Try

    End Sub

    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, _
                                             ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
                                             Handles tlbZoom.ItemClick

        Dim ctlFocused As System.Windows.Forms.Control = Nothing
        Dim oCallParams As New CLE__PATB

        Try

            'Valorizzo campi per eventuali ricerche
            ctlFocused = Me.NTSFindControlForZoom
            ' With no control suitable for zoom, nothing happens.
            If ctlFocused Is Nothing Then
                Exit Sub
            End If

            Me.NTSCallStandardZoom()

        Catch Err As Exception

            Dim strRis As String = CLN__STD.GestError(Err, _
                                                      Me, _
                                                      "", _
                                                      oApp.InfoError, _
                                                      oApp.ErrorLogFile, _
                                                      True)
        End Try

    End Sub
    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, _
                                              ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
                                              Handles tlbGuida.ItemClick

        ' Sends F1 as if the user had pressed it, so the help tied to the focused control is
        ' opened.
        SendKeys.Send("{F1}")
    End Sub
    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, _
                                             ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
                                             Handles tlbEsci.ItemClick

        Me.Close()
    End Sub
    ''' <summary>
    ''' Opens a modal detail form for the current grid row. The form type depends on
    ''' nGraaTipoStampa, and for types with no case nothing opens. The local oCallParams hides the
    ''' form field, so each child gets a fresh CLE__CLDP.
    ''' </summary>
    Public Overridable Sub cmdVisualizza_Click(ByVal sender As System.Object, _
                                               ByVal e As System.EventArgs) _
                                               Handles cmdVisualizza.Click

        Dim oCallParams As New CLE__CLDP
        Dim frmContr As FRMCSDET1 = Nothing
        Dim frmLoca As FRMCSDET2 = Nothing
        Dim frmImp As FRMCSDET3 = Nothing

        Try

            ' With no selected row, nothing opens.
            If grvGraa.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            ' A detail form opens only when Visualizza returns True for the current row.
            If Not oCleStaa.Visualizza(grvGraa.NTSGetCurrentDataRow) Then Exit Sub

            Select Case oCleStaa.nGraaTipoStampa
                Case 2 ' Chiamate / Attivita' da svolgere / Attivita' eseguite / Matricole per cliente + Chiamate / Matricole per cliente + Attivita' eseguite
                    frmContr = Me.NTSNewFormModal("FRMCSDET1")
                    frmContr.Init(oMenu, oCallParams, DittaCorrente, Nothing)
                    frmContr.InitEntity(oCleStaa)
                    frmContr.ShowDialog()

                Case 3, 9
                    frmLoca = Me.NTSNewFormModal("FRMCSDET2")
                    frmLoca.Init(oMenu, oCallParams, DittaCorrente, Nothing)
                    frmLoca.InitEntity(oCleStaa)
                    frmLoca.ShowDialog()

                Case 4, 5, 12
                    frmImp = Me.NTSNewFormModal("FRMCSDET3")
                    frmImp.Init(oMenu, oCallParams, DittaCorrente, Nothing)
                    frmImp.InitEntity(oCleStaa)
                    frmImp.ShowDialog()
            End Select

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            ' Disposal happens in Finally, so whichever child was created is released both after
            ' ShowDialog returns and after an error.
            If Not frmContr Is Nothing Then frmContr.Dispose()
            frmContr = Nothing

            If Not frmLoca Is Nothing Then frmLoca.Dispose()
            frmLoca = Nothing

            If Not frmImp Is Nothing Then frmImp.Dispose()
            frmImp = Nothing

        End Try

    End Sub
    ''' <summary>
    ''' Opens the lead window for the code typed in edCodlead. The code is passed through
    ''' oCleStaa.lDaleCodlead, and the same entity is handed to FRMCSDALE.
    ''' </summary>
    Public Overridable Sub cmdLead_Click(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) _
                                         Handles cmdLead.Click

        Dim oCallParams As New CLE__CLDP
        Dim frmLead As FRMCSDALE = Nothing

        Try

            If edCodlead.Text = "" Then Exit Sub

            ' NTSCInt turns the field text into an integer before it is stored on the entity,
            ' which must happen before the child form receives the entity.
            oCleStaa.lDaleCodlead = CLN__STD.NTSCInt(edCodlead.Text)

            frmLead = Me.NTSNewFormModal("FRMCSDALE")
            frmLead.Init(oMenu, oCallParams, DittaCorrente, Nothing)
            frmLead.InitEntity(oCleStaa)
            frmLead.ShowDialog()

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            ' The lead form is disposed whether ShowDialog ends normally or an exception was
            ' raised.
            If Not frmLead Is Nothing Then frmLead.Dispose()
            frmLead = Nothing

        End Try


    End Sub

End Class
