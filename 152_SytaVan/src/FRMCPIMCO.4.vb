' Implements a product-configurator editor form: a tree of levels (trImco), a grid of answer boxes
' (grvImco) bound through dcImco/dsImco, and detail fields. Init must run before the form is
' shown, because it creates the CLECPIMCO entity (oCleImco) that every later handler calls. On
' Load, the form sets up its controls, reads settings through the entity, syncs the alignments
' toggle and parses the call parameter. It then hands control to Esegui. Each toolbar handler
' forwards to a single method inside a Try that passes any exception to GestError. Closing asks
' for confirmation while pnImco is visible, and Closed disposes the data binding.
Imports SytaVan.CLN__STD

Partial Public Class FRMCPIMCO
    Inherits FRM__CHIL

    ''' <summary>
    ''' Toolbar items are declared WithEvents so the Handles clauses further down can bind their
    ''' ItemClick events.
    ''' </summary>
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRecordNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRecordCancella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRecordZoom As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRiga As SytaVan.NTSBarSubItem
    ''' <summary>
    ''' FormClosing treats the visibility of this panel as the sign that a configurator is open for
    ''' editing.
    ''' </summary>
    Public WithEvents pnImco As SytaVan.NTSPanel
    ''' <summary>
    ''' Tree nodes draw their icons from ImageList1, which InitControls fills under the keys
    ''' "Foglia", "Ramo Aperto" and "Ramo Chiuso".
    ''' </summary>
    Public WithEvents trImco As SytaVan.NTSTreeView
    Public WithEvents ImageList1 As System.Windows.Forms.ImageList
    Public WithEvents edConfiguratore As SytaVan.NTSTextBoxStr
    Public WithEvents edDescrizione As SytaVan.NTSTextBoxStr
    Public WithEvents edCodice As SytaVan.NTSTextBoxStr
    Public WithEvents edRidotta As SytaVan.NTSTextBoxStr
    Public WithEvents ckNumerica As SytaVan.NTSCheckBox
    Public WithEvents ckObbligatoria As SytaVan.NTSCheckBox
    Public WithEvents ckQuotazione As SytaVan.NTSCheckBox
    Public WithEvents ckTesto As SytaVan.NTSCheckBox
    Public WithEvents ckInsieme As SytaVan.NTSCheckBox
    Public WithEvents edInsieme As SytaVan.NTSTextBoxStr
    ''' <summary>
    ''' Each ca_ column is set up in InitControls with its label, length or range and edit type.
    ''' </summary>
    Public WithEvents grvImco As SytaVan.NTSGridView
    Public WithEvents ca_casid As SytaVan.NTSGridColumn
    Public WithEvents ca_posiz As SytaVan.NTSGridColumn
    Public WithEvents ca_grupr As SytaVan.NTSGridColumn
    Public WithEvents ca_codcas As SytaVan.NTSGridColumn
    Public WithEvents ca_descase As SytaVan.NTSGridColumn
    Public WithEvents ca_desridot As SytaVan.NTSGridColumn
    Public WithEvents ca_summary As SytaVan.NTSGridColumn
    Public WithEvents ca_insobbcas As SytaVan.NTSGridColumn
    Public WithEvents ca_casobbcas As SytaVan.NTSGridColumn
    Public WithEvents ca_default As SytaVan.NTSGridColumn
    Public WithEvents ca_indnum As SytaVan.NTSGridColumn
    Public WithEvents ca_mispred As SytaVan.NTSGridColumn
    Public WithEvents ca_indtesto As SytaVan.NTSGridColumn
    Public WithEvents ca_quotaz As SytaVan.NTSGridColumn
    Public WithEvents ca_note As SytaVan.NTSGridColumn
    Public WithEvents ca_dtinval As SytaVan.NTSGridColumn
    Public WithEvents ca_dtfival As SytaVan.NTSGridColumn
    Public WithEvents ca_datins As SytaVan.NTSGridColumn
    Public WithEvents ca_opnomeo As SytaVan.NTSGridColumn
    Public WithEvents ca_ultagg As SytaVan.NTSGridColumn
    Public WithEvents ca_opnome As SytaVan.NTSGridColumn
    Public WithEvents ca_codcascorr As SytaVan.NTSGridColumn
    Public WithEvents ca_fvalcas As SytaVan.NTSGridColumn
    ''' <summary>
    ''' The xx_ columns sit beside the numeric function codes ca_fvalcas and ca_fprezzo and are set
    ''' up as string columns of length 0.
    ''' </summary>
    Public WithEvents xx_fvalcas As SytaVan.NTSGridColumn
    Public WithEvents ca_fprezzo As SytaVan.NTSGridColumn
    Public WithEvents xx_fprezzo As SytaVan.NTSGridColumn

    ''' <summary>
    ''' Returns False if the entity cannot be created or its own Init fails, so the caller should
    ''' not show the form in that case. An empty Ditta falls back to the application's current
    ''' company.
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
        ' Clears GctlTipoDoc before the designer builds the controls.
        GctlTipoDoc = ""
        InitializeComponent()
        ' Set after InitializeComponent so the designer size becomes the floor; the window can
        ' grow but never shrink below its layout.
        Me.MinimumSize = Me.Size
        Dim strErrore As String = ""
        Dim oTmp As Object = Nothing
        ' Creates the entity by its component names. On failure, strErrore is shown between pipes
        ' inside the translated message.
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNCPIMCO", "BECPIMCO", oTmp, strErrore, False, "", "") Then
            oApp.MsgBoxErr(oApp.Tr(Me, 129845868833550538, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErrore & "|"))
            Return False
        End If
        ' CType throws an InvalidCastException if the created object is not a CLECPIMCO; the
        ' exception propagates out of Init.
        oCleImco = CType(oTmp, CLECPIMCO)
        ' bRemoting and the server and port variables are passed unchanged to the entity's Init
        ' below.
        bRemoting = Menu.Remoting("BNCPIMCO", strRemoteServer, strRemotePort)
        ' The handler is attached before oCleImco.Init, so any RemoteEvent raised during Init
        ' already reaches GestisciEventiEntity.
        AddHandler oCleImco.RemoteEvent, AddressOf GestisciEventiEntity
        If Not oCleImco.Init(oApp, oScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' The BeginEndInit calls bracket all setup. The closing call sits after the outer Try, so it
    ''' runs even when setup fails partway.
    ''' </summary>
    Public Overridable Sub InitControls()
        Me.InitControlsBeginEndInit(Me, False)
        Try
            ' Glyph failures are swallowed here so that a missing toolbar image does not stop the
            ' remaining setup.
            Try
                Me.tlbNuovo.GlyphPath = oApp.ChildImageDir & "\new.gif"
                Me.tlbApri.GlyphPath = oApp.ChildImageDir & "\open.gif"
                Me.tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
                Me.tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
                Me.tlbCancella.GlyphPath = oApp.ChildImageDir & "\delete.gif"
                Me.tlbRecordNuovo.GlyphPath = oApp.ChildImageDir & "\recnew.gif"
                Me.tlbRecordSalva.GlyphPath = oApp.ChildImageDir & "\recagg.gif"
                Me.tlbRecordRipristina.GlyphPath = oApp.ChildImageDir & "\recrestore.gif"
                Me.tlbRecordCancella.GlyphPath = oApp.ChildImageDir & "\recdelete.gif"
                Me.tlbRecordZoom.GlyphPath = oApp.ChildImageDir & "\zoom_small.gif"
                Me.tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                Me.tlbStampa.GlyphPath = oApp.ChildImageDir & "\print.gif"
                Me.tlbStampaVideo.GlyphPath = oApp.ChildImageDir & "\prnscreen.gif"
                Me.tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                Me.tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch ex As Exception
                ' BARRA DEI PULSANTI
            End Try

            Me.tlbMain.NTSSetToolTip()

            'INIZIALIZZO IL MENU PER LE RIGHE
            Me.grvImco.NTSMenuContext = Me.tlbRiga

            'INIZIALIZZO I CONTROLLI COLLEGATI AI DATI
            Me.ImageList1.Images.Add("Foglia", Image.FromFile(IO.Path.GetFullPath(oApp.ChildImageDir & "\riganew.gif")))
            Me.ImageList1.Images.Add("Ramo Aperto", Image.FromFile(IO.Path.GetFullPath(oApp.ChildImageDir & "\Opennew.gif")))
            Me.ImageList1.Images.Add("Ramo Chiuso", Image.FromFile(IO.Path.GetFullPath(oApp.ChildImageDir & "\Closenew.gif")))
            Me.trImco.ImageList = Me.ImageList1

            ' The numbers are the maximum lengths: 18 for codes, 40 for descriptions, 20 for the
            ' short description.
            Me.edConfiguratore.NTSSetParam(oMenu, oApp.Tr(Me, 129845868922081159, "Cod. Configuratore"), 18)
            Me.edCodice.NTSSetParam(oMenu, oApp.Tr(Me, 129966030802328143, "Codice"), 18)
            Me.edDescrizione.NTSSetParam(oMenu, oApp.Tr(Me, 129966031208519538, "Descrizione"), 40)
            Me.edRidotta.NTSSetParam(oMenu, oApp.Tr(Me, 129966031234085933, "Descrizione Ridotta"), 20)
            ' Each checkbox stores "S" when checked and "N" when unchecked.
            Me.ckObbligatoria.NTSSetParam(oMenu, oApp.Tr(Me, 129966031259027328, "Obbligatoria"), "S", "N")
            Me.ckNumerica.NTSSetParam(oMenu, oApp.Tr(Me, 129966031287249973, "Numerica"), "S", "N")
            Me.ckTesto.NTSSetParam(oMenu, oApp.Tr(Me, 129966031305785118, "Testo"), "S", "N")
            Me.ckQuotazione.NTSSetParam(oMenu, oApp.Tr(Me, 129966031323226513, "Quotazione"), "S", "N")
            Me.ckInsieme.NTSSetParam(oMenu, oApp.Tr(Me, 129966031341996038, "Insieme"), "S", "N")
            Me.edInsieme.NTSSetParam(oMenu, oApp.Tr(Me, 129968419511018193, "Tipo Insieme"), 40)

            ' DATATABLE PER RICERCA COMBO TIPO DI RICHIESTA
            Dim dtTemp As New DataTable
            ' Combo source for the question type: "cod" is the stored value and "val" is the text
            ' shown. For example, a stored "F" displays "a risposte facoltative".
            dtTemp.Columns.Add("cod", GetType(String))
            dtTemp.Columns.Add("val", GetType(String))
            dtTemp.Rows.Add(New Object() {"A", "a risposte alternative"})
            dtTemp.Rows.Add(New Object() {"F", "a risposte facoltative"})
            dtTemp.Rows.Add(New Object() {"O", "a risposte multiple"})
            ' AcceptChanges marks the three rows as unchanged, so the lookup table carries no
            ' pending additions.
            dtTemp.AcceptChanges()

            Me.grvImco.NTSSetParam(oMenu, oApp.Tr(Me, 129845869080569126, "Risposte"))
            ' The box id is numeric with format "0", no decimals, and is limited to 0..999999999.
            Me.ca_casid.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129845869188180790, "Id. Casella"), "0", 9, 0, 999999999)
            Me.ca_codcas.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129979802918682649, "Codice casella"), 18, True)
            Me.ca_posiz.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129966031534535078, "Posizione"), 4, False)
            Me.ca_grupr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129966031553226473, "Stringa raggruppamento"), 4, False)
            Me.ca_descase.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129966031572152248, "Descrizione casella"), 40, False)
            Me.ca_desridot.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129966031591156143, "Descrizione ridotta"), 20, False)
            Me.ca_summary.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129966031608206918, "Domanda"), "S", "N")
            ' Binds the combo to dtTemp, showing "val" and saving "cod", so only A, F or O can be
            ' chosen.
            Me.ca_insobbcas.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129966031625492063, "Tipo domanda"), dtTemp, "val", "cod")
            Me.ca_casobbcas.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129966031643636588, "Obbligatoria"), "S", "N")
            Me.ca_default.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129966031660687363, "Default"), "S", "N")
            Me.ca_indnum.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129966031676722508, "Valore"), "S", "N")
            ' The default value uses the application's quantity format and has the same
            ' 0..999999999 range as the id.
            Me.ca_mispred.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129966031695257653, "Valore predefinito"), oApp.FormatQta, 0, 0, 999999999)
            Me.ca_indtesto.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129966031711605298, "Testo"), "S", "N")
            Me.ca_quotaz.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129966031742640443, "Prezzo"), "S", "N")
            Me.ca_codcascorr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129966031759144338, "Cod. casella corrisp. nel livello inferiore"), 18, True)
            ' Both function-code columns use the same table setting, 352, and each is followed by
            ' its xx_ description column.
            Me.ca_fvalcas.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129966031775335733, "Cod. Funz. di validazione"), 352)
            Me.xx_fvalcas.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129966031793558378, "Descr. Funz. di validazione"), 0, True)
            Me.ca_fprezzo.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129966031839984153, "Cod. Funz. per determ. prezzo"), 352)
            Me.xx_fprezzo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129966031856019298, "Descr. Funz. per determ. prezzo"), 0, True)
            Me.ca_conssel.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129966031871976323, "Sottintesa"), "S", "N")
            Me.ca_consmis.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129966031885980218, "Valore sottinteso"), oApp.FormatQta, 0, 0, 999999999)
            Me.ca_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129966031901390363, "Note"), 0, True)
            Me.ca_dtinval.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129966031916488008, "Data inizio validità"), False)
            Me.ca_dtfival.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129966031933382533, "Data fine validità"), False)
            ' The creation and last-change timestamps are limited to the range 01/01/1900 to
            ' 31/12/2099.
            Me.ca_datins.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129966031950042678, "Data/ora creazione"), False, "X", NTSCDate("01/01/1900"), NTSCDate("31/12/2099"))
            Me.ca_opnomeo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129966031967093453, "Operatore creatore"), 20, True)
            Me.ca_ultagg.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129966032016409848, "Data/ora ultima modifica"), False, "X", NTSCDate("01/01/1900"), NTSCDate("31/12/2099"))
            Me.ca_opnome.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129966032032679373, "Ultimo operatore modificatore"), 20, True)
            ' The grid takes each row's background colour from a "backcolor_row" column.
            Me.grvImco.AddColumnBackColor("backcolor_row")
            ' The script hook runs after all standard setup, so a script can adjust the configured
            ' controls.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            ' The exception goes to GestError and execution continues to the closing BeginEndInit
            ' call.
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Me.InitControlsBeginEndInit(Me, True)
    End Sub

    ''' <summary>
    ''' The order matters: controls must be set up before LeggiRegistro, and the state and
    ''' parameters must be set before Esegui.
    ''' </summary>
    Public Overridable Sub FRMCPIMCO_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            InitControls()
            NTSDisableEnterComeTab()

            ' If reading the settings fails, the form closes and the rest of Load is skipped,
            ' including Esegui.
            If Not oCleImco.LeggiRegistro() Then Me.Close() : Exit Sub

            'CONTROLLO L'ABILITAZIONE ALLA GESTIONE DEGLI ALLINEAMENTI
            If oCleImco.bAbilitaGestioneAllineamenti Then
                CType(Me.tlbAllinea, DevExpress.XtraBars.BarCheckItem).Checked = True
            Else
                CType(Me.tlbAllinea, DevExpress.XtraBars.BarCheckItem).Checked = False
            End If

            ' Puts the form in state 0 before any configurator is loaded.
            Stato(0)

            ' With no call parameters, strParam becomes empty, and bNuovaConfig is then left
            ' unchanged by the test below.
            If IsNothing(oCallParams) Then
                strParam = ""
            Else
                strParam = oCallParams.strParam
            End If

            strParam2 = strParam
            ' The test is case-insensitive on the first five characters. For example, "nuovo..."
            ' sets True, while "NUOV" or "APRI" sets False.
            If strParam2 <> "" Then bNuovaConfig = IIf(UCase(Mid(strParam2, 1, 5)) = "NUOVO", True, False)

            ' Esegui runs first; the rules and default values are applied only after it, and
            ' GctlApplicaDefaultValue receives False.
            Esegui()
            GctlSetRoules()
            GctlApplicaDefaultValue(False)

        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Asks only while the editing panel is visible. Answering No cancels the close. Answering Yes
    ''' restores the current record first if it has unsaved changes.
    ''' </summary>
    Public Overridable Sub FRMCPIMCO_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If Me.pnImco.Visible Then
                If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 129845869537674585, "Uscire senza aggiornare il configuratore di prodotto prodotto?")) = DialogResult.No Then
                    e.Cancel = True
                    Exit Sub
                End If
                ' Ripristina receives the binding position and filter, so the record under the
                ' cursor is rolled back.
                If oCleImco.RecordIsChanged Then oCleImco.Ripristina(Me.dcImco.Position, Me.dcImco.Filter)
            End If

        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' dcImco is disposed without a Nothing check; dsImco is disposed only if it was created.
    ''' </summary>
    Public Overridable Sub FRMCPIMCO_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Me.dcImco.Dispose()
            If Not (dsImco Is Nothing) Then dsImco.Dispose()

        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbNuovo_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Try
            ' True starts a new configurator. tlbApri passes False to open an existing one; both
            ' pass an empty string.
            SelezionaConfiguratore(True, "")
        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbApri_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApri.ItemClick
        Try
            SelezionaConfiguratore(False, "")
        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Sub tlbDuplica_Click(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDuplica.ItemClick
        Try
            FileDuplica()
        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Sub tlbSalva_Click(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try
            ' Save passes False as the first argument, while Save-and-Reopen passes True. Both
            ' pass True as the second argument.
            FileAggiorna(False, True)
        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbSalvaeRiapri_Click(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalvaeRiapri.ItemClick
        Try
            FileAggiorna(True, True)
        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRipristina_Click(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try
            FileRipristina()
        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbCancella_Click(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Try
            FileCancella()
        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbImporta_Click(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImporta.ItemClick
        Try
            Importa()
        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbTaglia_Click(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbTaglia.ItemClick
        Try
            TagliaLivello()
        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRivisualizza_Click(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRivisualizza.ItemClick
        Try
            ' If oCleImco.SelNode is Nothing, reading Name throws, and GestError receives the
            ' exception.
            RefreshTreeview(oCleImco.SelNode.Name)
        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after the check item has toggled. The new Checked state is written back to the entity
    ''' flag that Load read.
    ''' </summary>
    Public Overridable Sub tlbAllinea_Click(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbAllinea.ItemClick
        Try
            If CType(Me.tlbAllinea, DevExpress.XtraBars.BarCheckItem).Checked Then
                oCleImco.bAbilitaGestioneAllineamenti = True
            Else
                oCleImco.bAbilitaGestioneAllineamenti = False
            End If

        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRecordNuovo_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordNuovo.ItemClick
        Try
            ' Adds a grid row through NTSNuovo with an empty argument.
            grvImco.NTSNuovo("")
        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRecordSalva_Click(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordSalva.ItemClick
        Try
            Salva()
        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRecordRipristina_Click(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordRipristina.ItemClick
        Try
            ' If the pre-restore step returns False, nothing is restored. Otherwise the entity
            ' rolls back the row at the current position and filter, then the grid finishes the
            ' restore and takes focus.
            If Not grvImco.NTSRipristinaRigaCorrenteBefore(dcImco, True) Then Exit Sub
            oCleImco.Ripristina(Me.dcImco.Position, Me.dcImco.Filter)
            grvImco.NTSRipristinaRigaCorrenteAfter()
            Me.grvImco.Focus()
        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
