' A form that connects to a database server, creates a transit database when it is missing, and
' then lists, creates and drops its tables and views. Init loads the entity object, hooks its
' remote events and initialises it; Load then configures the controls, calls CaricaRecent and
' sizes the connection panels, and closing the form calls SalvaRecent. Connecting either shows the
' .MDF/.LDF path panel to create a new database, or reads the version of an existing one. The
' shared state bConnesso, dttCrdb and nReleaseMajor/nReleaseMinor decides which tab the user can
' open and which toolbar items are enabled.
Imports System.ComponentModel

Partial Public Class FRMECCRDB
    Inherits FRM__CHIL

    ''' <summary>
    ''' Returns False if the entity cannot be created or its own Init fails. An empty Ditta falls
    ''' back to the application's current Ditta. Call it before the form is shown, because Load
    ''' relies on oApp, oMenu and oCleCrdb being set here.
    ''' </summary>
    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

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
        ' Taken right after InitializeComponent, so the designed size becomes the smallest size
        ' the user can shrink the form to.
        MinimumSize = Size

        ' Accesso alla classe CLEECCRDB
        Dim Errore As String = ""
        Dim objTmp = Nothing
        ' NTSIstanziaDll fills objTmp and Errore through its arguments. On failure the error text
        ' is shown between pipe characters and Init stops before any handler is attached.
        If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNECCRDB", "BEECCRDB", objTmp, Errore) = False Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128269970690085455, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & Errore & "|"))
            Return False
        End If

        oCleCrdb = objTmp
        'Remoting
        bRemoting = Menu.Remoting("", strRemoteServer, strRemotePort)

        'Gestione della coda eventi
        AddHandler oCleCrdb.RemoteEvent, AddressOf GestisciEventiEntity


        ' The RemoteEvent handler is attached before the entity's Init runs, so events raised
        ' during initialisation already reach GestisciEventiEntity. The remoting flag and the
        ' server and port values obtained just above are passed on here.
        If Not oCleCrdb.Init(oApp, NTSScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Wrapped in InitControlsBeginEndInit(False/True). The closing call sits after the Try, so it
    ''' still runs when a setup step throws and the error has gone to GestError.
    ''' </summary>
    Public Overridable Sub InitControls()
        Dim oObjs
        Dim oEx As Exception
        Dim Errore As String
        Me.InitControlsBeginEndInit(Me, False)
        Try

            'ico strumenti
            Try
                tlbElimina.GlyphPath = oApp.ChildImageDir & "\delete.gif"
                tlbCrea.GlyphPath = oApp.ChildImageDir & "\elabora.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch oEx
            End Try
            tlbMain.NTSSetToolTip()

            'params strutture files .df
            edMDF.NTSSetParam(oMenu, oApp.Tr(Me, 129778498542554020, "File .MDF"))
            edLDF.NTSSetParam(oMenu, oApp.Tr(Me, 129778498555738049, "File .LDF"))

            'params creazione database
            DirectCast(edMDF, NTSTextBox).NTSSetParamZoom(".")
            DirectCast(edLDF, NTSTextBox).NTSSetParamZoom(".")
            DirectCast(edServerIstanza, NTSTextBox).NTSSetParamZoom("")
            DirectCast(edLogin, NTSTextBox).NTSSetParamZoom("")
            DirectCast(edPassword, NTSTextBox).NTSSetParamZoom("")
            DirectCast(edDatabase, NTSTextBox).NTSSetParamZoom("")

            'pn parameters e filtro
            ckSoloArticoliVisibiliDaECommerce.NTSSetParam(oMenu, ckSoloArticoliVisibiliDaECommerce.Text, "S", "N")
            edSoloDitta.NTSSetParamTabe(oMenu, lbSoloDitta.Text, 56)

            'params grid grvCrdb
            grvCrdb.NTSSetParam(oMenu, oApp.Tr(Me, 130396141891303769, "Tabelle/Viste"))
            xx_sel.NTSSetParamCHK(oMenu, xx_sel.Caption)
            xx_tabella.NTSSetParamSTR(oMenu, xx_tabella.Caption)
            xx_script.NTSSetParamSTR(oMenu, xx_script.Caption)
            xx_exist.NTSSetParamCHK(oMenu, xx_exist.Caption)
            ' Rows come only from loading the database objects, so the grid allows no insert or
            ' delete. Users only tick xx_sel and edit xx_script.
            grvCrdb.NTSAllowDelete = False
            grvCrdb.NTSAllowInsert = False

            'paramas memobox testo lista parametri tabella
            edScript.NTSSetParam(oMenu, oApp.Tr(Me, 130396145386460019, "Testo script vista/tabella"))
            edError.NTSSetParam(oMenu, oApp.Tr(Me, 130397190159955669, "Testo script vista/tabella"))

            ' Runs after every control is configured, so a form script sees the final setup.
            NTSScriptExec("InitControls", Me, oObjs)

        Catch oEx
            Errore = GestError(oEx, Me)
        End Try
        Me.InitControlsBeginEndInit(Me, True)

    End Sub


    ''' <summary>
    ''' The order matters. Controls are configured first, then the connection tab is selected. The
    ''' server-change handler is called once to hide the file and bus panels, and only then are the
    ''' panel heights computed.
    ''' </summary>
    Public Overridable Sub FRMECCRDB_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            InitControls()
            tsCrdb.SelectedTabPage = tpConnessione


            CaricaRecent()


            edServerIstanza_ValidatedAndChanged(Me, Nothing)

            ' These handlers are attached here rather than with Handles, so they only fire once
            ' the initial layout values exist.
            AddHandler pnFilesDF.VisibleChanged, AddressOf pnFilesDF_VisibleChanged
            AddHandler pnConnetti.VisibleChanged, AddressOf pnConnetti_VisibleChanged

            fmDBTransito.Height = fmDBTransito.Height - 30
            pnDbTransito.Height = fmDBTransito.Height

            pnFilesDF.Visible = False
            ' Setting Visible to False raises no VisibleChanged when the panel is already hidden,
            ' so the handler is called explicitly to compute the frame height.
            pnFilesDF_VisibleChanged(Me, Nothing)

            ' Stays disabled until other code enables it. Nothing in this form turns it back on.
            tlbAggiornaDBTransito.Enabled = False

            tlbAggiornaDBTransito.Caption = tlbAggiornaDBTransito.Caption & " - " & CStr(1) & "." & CStr(4)

            ' The caption is stored after load, so it keeps the title as the form first shows it.
            strCaptionFormOriginale = Me.Text
            Me.Refresh()

            GctlSetRoules()

        Catch ex As Exception
            GestError(ex, Me)
        End Try
    End Sub

    Public Overridable Sub FRMECCRDB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Only a bare F5 opens the zoom. Handled stops the key from reaching other handlers.
            If e.KeyCode = Keys.F5 And Not e.Control And Not e.Alt And Not e.Shift Then
                Zoom()
                e.Handled = True
            End If
        Catch ex As Exception
            GestError(ex, Me)
        End Try
    End Sub

    Public Overridable Sub FRMECCRDB_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SalvaRecent()
        Catch ex As Exception
            GestError(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Any change to the server name hides the create-database panels, so the user must connect
    ''' again before files can be chosen for the new server.
    ''' </summary>
    Public Overridable Sub edServerIstanza_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edServerIstanza.ValidatedAndChanged
        Try
            pnFilesDF.Visible = False
            pnDBBus.Visible = False
        Catch ex As Exception
            GestError(ex, Me)
        End Try
    End Sub

    Public Overridable Sub tsCrdb_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tsCrdb.SelectedPageChanged
        Dim oEx As Exception

        Try

            ' The second tab is only reachable while connected; otherwise the selection snaps back
            ' to the first tab. After a successful load, create and delete stay disabled until
            ' something else enables them.
            If e.Page.Equals(tsCrdb.TabPages(1)) Then
                If bConnesso Then
                    If CaricaTabelleViste() Then
                        GctlSetVisEnab(tlbCrea, False)
                        GctlSetVisEnab(tlbElimina, False)
                    End If
                Else
                    tsCrdb.SelectedTabPageIndex = 0
                    Exit Sub
                End If
            Else
                ' On leaving the object list, the creation parameters are locked as soon as at
                ' least one listed object already exists. For example, 10 rows with 1 marked
                ' xx_exist = 'S' is enough to disable the panel.
                If Not dttCrdb Is Nothing AndAlso dttCrdb.Rows.Count <> 0 AndAlso dttCrdb.Select("xx_exist = 'S'").Length <> 0 Then
                    pnParamsCreaViewsTabels.Enabled = False
                End If

                tlbCrea.Enabled = False
                tlbElimina.Enabled = False
            End If

        Catch oEx
            GestError(oEx, Me)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the edited script text back into the focused grid row, so a later create uses the
    ''' edited version. Nothing is copied when no row is focused.
    ''' </summary>
    Public Overridable Sub edScript_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edScript.ValidatedAndChanged

        Dim drvCurr As DataRow = Nothing
        Try

            drvCurr = grvCrdb.NTSGetCurrentDataRow

            If Not drvCurr Is Nothing Then
                drvCurr.Item("xx_script") = edScript.Text
            End If

        Catch oEx As Exception
            GestError(oEx, Me)
        End Try
    End Sub

    ''' <summary>
    ''' The frame height is the connection panel plus whichever sub-panel is showing plus 28. For
    ''' example, 60 + 100 + 28 gives 188. Showing the file panel always hides pnConnetti, so the two
    ''' never stack.
    ''' </summary>
    Public Overridable Sub pnFilesDF_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            If pnFilesDF.Visible Then
                fmDBTransito.Height = pnConnettiDatabase.Height + pnFilesDF.Height + 28
                pnConnetti.Visible = False
            Else
                fmDBTransito.Height = pnConnettiDatabase.Height + pnConnetti.Height + 28
            End If

            pnDbTransito.Height = fmDBTransito.Height

        Catch oEx As Exception
            GestError(oEx, Me)
        End Try

    End Sub

    ''' <summary>
    ''' Mirror of the file-panel handler. When pnConnetti hides, the height is computed from
    ''' pnFilesDF instead.
    ''' </summary>
    Public Overridable Sub pnConnetti_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            If pnConnetti.Visible Then
                fmDBTransito.Height = pnConnettiDatabase.Height + pnConnetti.Height + 28
            Else
                fmDBTransito.Height = pnConnettiDatabase.Height + pnFilesDF.Height + 28
            End If

            pnDbTransito.Height = fmDBTransito.Height

        Catch oEx As Exception
            GestError(oEx, Me)
        End Try

    End Sub

    ''' <summary>
    ''' An empty code is accepted as no filter. A code not found in TABANAZ shows an error and puts
    ''' back the previous value, but e.Cancel is not set, so focus can still leave the field.
    ''' </summary>
    Public Overridable Sub edSoloDitta_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles edSoloDitta.Validating
        Dim oEx As Exception
        Dim Errore As String = ""
        Dim dttDitte As DataTable = Nothing
        Try
            If edSoloDitta.Text.Trim.Length <> 0 Then
                If Not oMenu.ValCodiceDb(edSoloDitta.Text.Trim, edSoloDitta.Text.Trim, "TABANAZ", "S", Errore, dttDitte) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 130911277031705698, "Il codice ditta inserito non è valido."))
                    edSoloDitta.Text = NTSCStr(edSoloDitta.OldEditValue)
                End If
            End If
        Catch oEx
            GestError(oEx, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Leaving ID/password authentication clears both fields, so stale credentials are not used
    ''' with the other mode.
    ''' </summary>
    Public Overridable Sub opAutenticazioneIDPassword_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opAutenticazioneIDPassword.CheckedChanged
        Try

            If opAutenticazioneIDPassword.Checked Then
                edLogin.Enabled = True
                edPassword.Enabled = True
            Else
                edLogin.Text = ""
                edPassword.Text = ""
                edLogin.Enabled = False
                edPassword.Enabled = False
            End If
        Catch ex As Exception
            GestError(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' State changes only when both the pre-checks and the creation succeed. The form then counts
    ''' as connected, hides the creation panels and swaps the connect button for disconnect.
    ''' </summary>
    Public Overridable Sub cmdCrea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCrea.Click
        Try

            If Me.TestPreCrea() Then
                If Me.CreaDatabase Then
                    bConnesso = True
                    pnEstremiConnessione.Enabled = False
                    pnCrea.Visible = False
                    pnDBBus.Visible = False
                    pnFilesDF.Visible = False
                    pnConnetti.Visible = True
                    pnCrea.Visible = False
                    cmdConnetti.Visible = False
                    cmdDisconetti.Visible = True
                    pnParamsCreaViewsTabels.Visible = True
                    pnParamsCreaViewsTabels.Enabled = True
                End If
            End If
        Catch ex As Exception
            GestError(ex, Me)
        End Try

    End Sub

    ''' <summary>
    ''' VerificaConnessioneAlServer fills dtbDbMaster. That table is then used for the existence
    ''' check and for the default file directories.
    ''' </summary>
    Public Overridable Sub cmdConnetti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConnetti.Click

        Dim dtbDbMaster As DataTable = Nothing
        Dim nNumeroFILE_MDF As Integer = 0
        Dim nNumeroFILE_LDF As Integer = 0
        Dim Errore As String = ""

        Try

            If Me.VerificaConnessioneAlServer(dtbDbMaster) Then
                If Me.IsVersioneServerNonMinore2008 Then

                    If Not Me.IsDatabaseEsiste(dtbDbMaster) Then

                        pnFilesDF.Visible = True
                        pnCrea.Visible = True
                        Me.SetDefaultDir(dtbDbMaster)

                        ' The bus panel appears only when the typed server differs, ignoring case,
                        ' from the application's own database server.
                        If Not (edServerIstanza.Text.ToUpper.Equals(DirectCast(oApp.Db, CLA__DBAS).ServerDB.ToUpper)) Then
                            pnDBBus.Visible = True
                        End If

                    Else

                        ' bConnesso is set before any tab switch below, so selecting tab 1 lets
                        ' the tab handler load the objects instead of bouncing back.
                        bConnesso = True
                        pnFilesDF.Visible = False

                        ' Imposta la versione del database di transito e ritorna un dictionary per settare i paramtetri iniziali
                        Dim dic As Dictionary(Of String, String)
                        dic = Me.SetVersioneDBTransito

                        ' The dictionary must contain both keys, and this value must be
                        ' convertible by CBool. Otherwise the exception ends the connection
                        ' attempt in GestError.
                        ckSoloArticoliVisibiliDaECommerce.Checked = CBool(dic.Item("SoloArticoliVisibiliDaECommerce"))

                        edSoloDitta.Text = dic.Item("SoloDitta")


                        cmdDisconetti.Visible = True
                        cmdConnetti.Visible = False
                        pnParamsCreaViewsTabels.Visible = True
                        ' A release of 0.0 leaves the creation parameters editable. Any other
                        ' release locks them and jumps straight to the object list.
                        If nReleaseMajor = 0 AndAlso nReleaseMinor = 0 Then
                            pnParamsCreaViewsTabels.Enabled = True
                        Else
                            pnParamsCreaViewsTabels.Enabled = False
                            tsCrdb.SelectedTabPageIndex = 1
                        End If

                    End If
                    ' The connection fields are locked whenever the server check and the version
                    ' check pass, whether or not the database already exists.
                    pnEstremiConnessione.Enabled = False
                End If
            End If

        Catch oEx As Exception
            Errore = GestError(oEx, Me)

        End Try

    End Sub

    ''' <summary>
    ''' Drops the grid bindings and the loaded table, then puts the filters back to their defaults:
    ''' checkbox ticked and no company code.
    ''' </summary>
    Public Overridable Sub cmdDisconetti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDisconetti.Click
        Try
            bConnesso = False

            dcCrdb.DataSource = Nothing
            grCrdb.DataSource = Nothing
            dttCrdb = Nothing
            pnEstremiConnessione.Enabled = True
            pnParamsCreaViewsTabels.Visible = False

            ckSoloArticoliVisibiliDaECommerce.Checked = True
            edSoloDitta.Text = ""
            cmdDisconetti.Visible = False
            cmdConnetti.Visible = True
        Catch ex As Exception
            GestError(ex, Me)
        End Try
    End Sub

    Public Overridable Sub tlbSelezionaViste_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelezionaViste.ItemClick

        Dim oEx As Exception

        Try

            ' Only rows flagged as views are ticked. Table rows keep their selection.
            Dim drwFound() As DataRow = dttCrdb.Select("xx_vista = 'S'")
            For Each drwCur As DataRow In drwFound
                drwCur("xx_sel") = "S"
            Next

        Catch oEx
            GestError(oEx, Me)
        End Try

    End Sub

    Public Overridable Sub tlbDeselViste_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDeselViste.ItemClick

        Dim oEx As Exception

        Try

            ' Same filter as the select action, but it untick views only.
            Dim drwFound() As DataRow = dttCrdb.Select("xx_vista = 'S'")
            For Each drwCur As DataRow In drwFound
                drwCur("xx_sel") = "N"
            Next

        Catch oEx
            GestError(oEx, Me)
        End Try

    End Sub

    Public Overridable Sub tlbElimina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbElimina.ItemClick

        Dim drwSel() As DataRow = Nothing
        Dim drwCur As DataRow
        Dim sTabella As String = ""
        Dim eseguiPassos As Boolean = True
        Dim res As DialogResult = Windows.Forms.DialogResult.None
        Try

            ' The last edit is validated and the changes accepted before the filter, so a tick
            ' made just before clicking is included.
            Me.ValidaLastControl()
            dttCrdb.AcceptChanges()
            res = oApp.MsgBoxInfoOkCancel_DefOk(oApp.Tr(Me, 130408214857904227, "Eliminare le viste selezionate? "))

            If res = Windows.Forms.DialogResult.OK Then
                ' Only rows that are both ticked and already present in the database are dropped.
                ' The loop goes on after a failure, and eseguiPassos records whether any drop
                ' failed.
                drwSel = dttCrdb.Select("xx_sel = 'S' AND xx_exist = 'S'")
                If drwSel.Length <> 0 Then
                    For Each drwCur In drwSel
                        sTabella = NTSCStr(drwCur("xx_tabella"))
                        If Not oCleCrdb.EliminaVista(Me.CostruisciConnessioneDatabase(edDatabase.Text), drwCur) Then eseguiPassos = False
                    Next drwCur

                    ' Reloads the script box from the focused row after the drops and redraws the
                    ' grid.
                    edScript.Text = NTSCStr(grvCrdb.NTSGetCurrentDataRow.Item("xx_script"))
                    grCrdb.Refresh()
                    If eseguiPassos Then
                        oApp.MsgBoxInfo(oApp.Tr(Me, 130408167727279227,
                            "Le viste selezionate sono state eliminate." &
                            " Possono essere ricreate con lo script di default."))
                    Else
                        oApp.MsgBoxInfo(oApp.Tr(Me, 130408203131185477,
                            "Non tutte le viste selezionate sono state eliminate." &
                            " Quelle cancellate possono essere ricreate con lo script di default."))
                    End If

                Else
                    oApp.MsgBoxInfo(oApp.Tr(Me, 130408203707435477, "Non ci sono le viste da eliminare"))
                End If

            End If
        Catch oEx As Exception
            GestError(oEx, Me)
        End Try
    End Sub

    Public Overridable Sub tlbCrea_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCrea.ItemClick

        Try
            Me.CreaTabelleViste()
            ' The focused-row handler is called afterwards to refresh the controls that depend on
            ' the current row after creation.
            grvCrdb_NTSFocusedRowChanged(Me, Nothing)
        Catch oEx As Exception
            GestError(oEx, Me)
        End Try

    End Sub

    Public Overridable Sub tlbAggiornaDBTransito_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbAggiornaDBTransito.ItemClick

        Dim sMessError As String = ""

        Try

            ' A success that still carries a message shows that message and skips re-reading the
            ' version. Only a clean success calls SetVersioneDBTransito.
            If AggiornaAllUltimaVersione(sMessError) Then
                If sMessError.Trim.Length <> 0 Then
                    oApp.MsgBoxInfo(sMessError)
                Else
                    oApp.MsgBoxInfo(oApp.Tr(Me, 130802365372702508, "Il database di transito è stato aggiornato all'ultima versione."))
                    SetVersioneDBTransito()
                End If
            End If

        Catch oEx As Exception
            GestError(oEx, Me)
        End Try

    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Sends F1 so help opens through the form's normal F1 handling.
        SendKeys.Send("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick

        Try

            Me.Close()

        Catch oEx As Exception
            GestError(oEx, Me)
        End Try

    End Sub

    ''' <summary>
    ''' Nothing happens when no control has focus.
    ''' </summary>
    Public Overridable Sub Zoom()

        Dim objControl As Control = Nothing
        Dim clePatb As New CLE__PATB
        Dim dlg As NTSFolderBrowserDialog
        Dim oEx As Exception
        Dim Errore As String

        Try

            objControl = NTSFindControlFocused(Me)
            If objControl Is Nothing Then Exit Sub

            ' The .MDF and .LDF fields use a folder browser that starts at C:\ or at the focused
            ' field's current text. Picking the .MDF folder also fills an empty .LDF field with
            ' the same folder.
            If edMDF.Focused Or edLDF.Focused Then

                dlg = New NTSFolderBrowserDialog
                dlg.ShowNewFolderButton = True
                dlg.SelectedPath = "C:\"

                If edMDF.Focused And edMDF.Text.Trim <> "" Then
                    dlg.SelectedPath = edMDF.Text
                End If
                If edLDF.Focused And edLDF.Text.Trim <> "" Then
                    dlg.SelectedPath = edLDF.Text
                End If


                dlg.Description = "Directory per nuovo database"
                dlg.oMenu = oMenu

                If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                    If edMDF.Focused Then
                        edMDF.Text = dlg.SelectedPath
                        If edLDF.Text.Trim = "" Then
                            edLDF.Text = edMDF.Text
                        End If
                    Else
                        edLDF.Text = dlg.SelectedPath
                    End If
                End If

            Else
                'cerca form origine
                Me.NTSCallStandardZoom()
            End If

            ' Focus is put back on the control that opened the zoom, so the user can keep typing
            ' there.
            objControl.Focus()

        Catch oEx
            Errore = GestError(oEx, Me)

        End Try

    End Sub

End Class
