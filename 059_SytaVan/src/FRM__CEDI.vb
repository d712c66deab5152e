' A form that shows one company record from the TABANAZ table with every field read-only, and from
' it launches the import of data from another company or the deletion of company data. Init must
' run before the form loads: it creates the CLE__CEDI entity through NTSIstanziaDll, attaches its
' RemoteEvent handler and initialises it. Load then sets up the controls, decides whether company
' navigation is allowed and calls Apri, which fills dsCedi and binds the fields through dcCedi.
' The import and delete buttons hand the same entity to modal child forms, then read the flags
' left on it to decide whether to reload, ask again, delete or write the activity log.
Partial Public Class FRM__CEDI
    Inherits FRM__CHIL

#Region " Codice generato da Progettazione Windows Form "

    ''' <summary>
    ''' All six module values start with these constants and nothing in this form assigns them, so
    ''' the read-only properties below always return these initial values.
    ''' </summary>
    Private Moduli_P As Int32 = &H3FFFFFFF
    Private ModuliExt_P As Int32 = &H3FFFFFFF
    Private ModuliSup_P As Int32 = 0
    Private ModuliSupExt_P As Int32 = 0
    Private ModuliPtn_P As Int32 = 0
    Private ModuliPtnExt_P As Int32 = 0

    Public ReadOnly Property Moduli() As Int32
        Get
            Return Moduli_P
        End Get
    End Property

    Public ReadOnly Property ModuliExt() As Int32
        Get
            Return ModuliExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliSup() As Int32
        Get
            Return ModuliSup_P
        End Get
    End Property

    Public ReadOnly Property ModuliSupExt() As Int32
        Get
            Return ModuliSupExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtn() As Int32
        Get
            Return ModuliPtn_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtnExt() As Int32
        Get
            Return ModuliPtnExt_P
        End Get
    End Property


#End Region

    ''' <summary>
    ''' dsCedi is filled by the entity's Apri; dcCedi wraps its TABANAZ table, and dcCedi.Position
    ''' is the current company row used by import, navigation and search.
    ''' </summary>
    Public dsCedi As DataSet
    Public oCleCedi As CLE__CEDI
    Public oCallParams As CLE__CLDP
    Public dcCedi As New BindingSource
    Public strMsg As String

#Region " Init "
    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, _
    Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        ' The menu and application objects must be set before InitializeComponent and the entity
        ' creation, because both the error message and the entity Init below use oApp.
        oMenu = Menu
        oApp = oMenu.App

        oCallParams = Param

        ' An empty Ditta argument means the form works on the application's current company.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""

        ' Inizializza i controlli.
        InitializeComponent()

        ' Taken after InitializeComponent, so the form can never be shrunk below its designed
        ' size.
        Me.MinimumSize = Me.Size

        Dim strErr As String = ""
        Dim oNewClass As Object = Nothing
        ' Creates the business entity at run time from the BN__CEDI library; on failure the error
        ' text is shown and Init returns False without touching oCleCedi.
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, _
        "BN__CEDI", "BE__CEDI", _
        oNewClass, strErr, False, "", "") Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128269970690085455, "ERRORE in fase di creazione Entity:" & vbCrLf & _
            "|" & strErr & "|"))
            Return False
        End If

        ' The object from NTSIstanziaDll is assigned late-bound to the typed field, so a wrong
        ' object type would fail here at run time.
        oCleCedi = oNewClass

        ' Determina se bisogna connettersi ad un server remoto:
        bRemoting = Menu.Remoting("BN__CEDI", strRemoteServer, strRemotePort)

        ' The handler is attached before the entity's Init, so any RemoteEvent raised during
        ' initialisation already reaches GestisciEventiEntity.
        AddHandler oCleCedi.RemoteEvent, AddressOf GestisciEventiEntity

        'inizializzo l'entity
        Return oCleCedi.Init(oApp, NTSScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort)

    End Function

    Public Overridable Sub Bindcontrols()
        Try
            ' Existing bindings are cleared first, because Apri calls this again after each reload
            ' and bindings would otherwise be added twice.
            NTSFormClearDataBinding(Me)

            edTb_azpiva.NTSDbField = "tabanaz.tb_azpiva"
            edTb_azcodf.NTSDbField = "tabanaz.tb_azcodf"
            edTb_azprov.NTSDbField = "tabanaz.tb_azprov"
            edTb_azcap.NTSDbField = "tabanaz.tb_azcap"
            edTb_azcitta.NTSDbField = "tabanaz.tb_azcitta"
            edTb_azindir.NTSDbField = "tabanaz.tb_azindir"
            edTb_azrags2.NTSDbField = "tabanaz.tb_azrags2"
            edTb_azrags1.NTSDbField = "tabanaz.tb_azrags1"
            edCodditt.NTSDbField = "tabanaz.codditt"

            ' Binds every control whose NTSDbField is set to the current row of dcCedi, so the
            ' record navigation buttons change what these fields display.
            NTSFormAddDataBinding(dcCedi, Me)

        Catch ex As System.Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub InitControls()
        ' Control initialisation is wrapped between the begin and end calls; the end call sits
        ' outside the Try, so it runs even when setup fails.
        InitControlsBeginEndInit(Me, False)
        Try

            ' The icons are in their own empty Catch, so a missing image file leaves the default
            ' glyph and does not stop the rest of the setup.
            Try
                'cambia le icone della toolbar
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbPrimo.GlyphPath = oApp.ChildImageDir & "\movefirst.gif"
                tlbPrecedente.GlyphPath = oApp.ChildImageDir & "\moveprevious.gif"
                tlbSuccessivo.GlyphPath = oApp.ChildImageDir & "\movenext.gif"
                tlbUltimo.GlyphPath = oApp.ChildImageDir & "\movelast.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch ex As Exception
            End Try

            tlbMain.NTSSetToolTip()

            edTb_azpiva.NTSSetParam(oMenu, oApp.Tr(Me, 128344887970345377, "Partita Iva"), 0)
            edTb_azcodf.NTSSetParam(oMenu, oApp.Tr(Me, 128344887970501613, "Codice Fiscale"), 0)
            edTb_azprov.NTSSetParam(oMenu, oApp.Tr(Me, 128344887970657849, "Provincia"), 0)
            edTb_azcap.NTSSetParam(oMenu, oApp.Tr(Me, 128344887970814085, "C.A.P."), 0)
            edTb_azcitta.NTSSetParam(oMenu, oApp.Tr(Me, 128344887970970321, "Città/località"), 0)
            edTb_azindir.NTSSetParam(oMenu, oApp.Tr(Me, 128344887971126557, "Indirizzo"), 0)
            edTb_azrags2.NTSSetParam(oMenu, oApp.Tr(Me, 128344887971282793, "Ragione sociale 2"), 0)
            edTb_azrags1.NTSSetParam(oMenu, oApp.Tr(Me, 128344887971439029, "Ragione sociale 1"), 0)
            edCodditt.NTSSetParam(oMenu, oApp.Tr(Me, 128344887971595265, "Codice ditta"), 0)

            ' Every data field is disabled: the company record is only shown here, never edited.
            edTb_azpiva.Enabled = False
            edTb_azcodf.Enabled = False
            edTb_azprov.Enabled = False
            edTb_azcap.Enabled = False
            edTb_azcitta.Enabled = False
            edTb_azindir.Enabled = False
            edTb_azrags2.Enabled = False
            edTb_azrags1.Enabled = False
            edCodditt.Enabled = False

            ' The script hook runs last, after the standard setup, so a script can change the
            ' state set above.
            NTSScriptExec("InitControls", Me, Nothing)


        Catch ex As System.Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)


        Dim i As Integer = 0

        ' Events raised for another form are ignored before the base handler runs.
        If Not IsMyThrowRemoteEvent() Then
            Return
        End If

        MyBase.GestisciEventiEntity(sender, e)
        Try

            ' Every key is 10 characters long, so a shorter event string cannot hold any of them.
            If e.TipoEvento.Length < 10 Then
                Return
            End If

            ' TipoEvento can carry several messages separated by "|"; each piece is matched on its
            ' first 10 characters. For example "CANCELDIT:Articoli" sets the wait cursor and shows
            ' "Articoli" in the status bar, and Refresh repaints it at once during a long
            ' operation.
            Dim strSplit() As String = e.TipoEvento.Split("|"c)
            For i = 0 To strSplit.Length - 1
                If strSplit(i).Length < 10 Then Continue For
                Dim strKeyName As String = strSplit(i).Substring(0, 10)
                Select Case strKeyName
                    Case "CANCELDIT:"
                        Me.Cursor = Cursors.WaitCursor
                        lbBar.Text = strSplit(i).Substring(10)
                        Me.Refresh()
                End Select

            Next


        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub


#End Region

#Region " Toolbar "

    Public Overridable Sub FRM__CEDI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            InitControls()

            ' The company code is given to the entity before SetIsMultiditta, which works on it.
            oCleCedi.strCoddittTmp = DittaCorrente
            ' When the check fails, record navigation and zoom are disabled, and
            ' posizionaAfterApri also does nothing because bMultiditta is False.
            If Not oCleCedi.SetIsMultiditta() Then
                oCleCedi.bMultiditta = False

                tlbPrimo.Enabled = False
                tlbPrecedente.Enabled = False
                tlbSuccessivo.Enabled = False
                tlbUltimo.Enabled = False
                tlbZoom.Enabled = False
            Else
                oCleCedi.bMultiditta = True
            End If

            Apri()

            lbBar.Text = "Pronto."

            ' In the FRIENDLY setup import is not offered, while delete stays available through
            ' its own form variant.
            If FRIENDLY Then
                Me.cmdImporta.Visible = False
            End If

        Catch ex As System.Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub cmdImporta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImporta.Click
        Try

            ImportaDati()

        Catch ex As System.Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdElimina_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdElimina.Click
        Try
            EliminaDati()
        Catch ex As System.Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#Region " Zoom "

    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick

        ' Nothing is done unless a control able to take a zoom is found.
        Dim ctl As Control = NTSFindControlForZoom()
        If ctl Is Nothing Then Return

        Dim tmpparams As New CLE__PATB

        Try
            ' strIn is cleared first, so a value left from an earlier zoom is not taken as a new
            ' choice; only a non-blank result moves the form to that company code.
            NTSZOOM.strIn = ""
            NTSZOOM.ZoomStrIn("ZOOMFXDI", DittaCorrente, tmpparams)
            If NTSZOOM.strIn.Trim <> "" Then posizionaAfterApri(NTSZOOM.strIn.Trim)
        Catch ex As System.Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

#End Region

    Public Overridable Sub tlbPrimo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrimo.ItemClick
        Try
            dcCedi.MoveFirst()
        Catch ex As System.Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbPrecedente_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrecedente.ItemClick
        Try
            dcCedi.MovePrevious()
        Catch ex As System.Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbSuccessivo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSuccessivo.ItemClick
        Try
            dcCedi.MoveNext()
        Catch ex As System.Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbUltimo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbUltimo.ItemClick
        Try
            dcCedi.MoveLast()
        Catch ex As System.Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Sends F1 to the form so that the normal help key handling opens the guide.
        SendKeys.SendWait("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            Me.Close()
        Catch ex As System.Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Function Apri() As Boolean
        Try
            ' If the entity cannot load the data the form closes itself and Apri returns False.
            If Not oCleCedi.Apri(dsCedi) Then
                Me.Close()
                Return False
            End If

            dcCedi.DataSource = dsCedi.Tables("TABANAZ")
            ' AcceptChanges marks the loaded rows as unchanged, so nothing looks pending before
            ' the user does anything.
            dsCedi.AcceptChanges()

            Bindcontrols()

            GctlSetRoules()

            Return True
        Catch ex As System.Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Function ImportaDati() As Boolean
        Dim frmImpd As FRM__IMPD = Nothing
        Dim d As New CLE__CLDP
        Try

            frmImpd = NTSNewFormModal("FRM__IMPD")

            oApp.MsgBoxInfo(oApp.Tr(Me, 128344926232523647, "Prima di passare all'importazione dati assicurarsi che nessun utente lavori sulla ditta di destinazione |" & "'" & edCodditt.Text & "'" & "|!"))

            lbBar.Text = oApp.Tr(Me, 130777955380845893, "Importazione dati da altra ditta in corso...")

            ' The destination is the company now shown; its plan-of-accounts code is read from the
            ' dataset row at dcCedi.Position, since that column has no control on the form.
            oCleCedi.strImpdCoddittDest = edCodditt.Text
            oCleCedi.strImpdDescrDittDest = edTb_azrags1.Text
            oCleCedi.strImpdAzcodpcon = NTSCStr(dsCedi.Tables("TABANAZ").Rows(dcCedi.Position)("tb_azcodpcon"))

            frmImpd.Init(oMenu, d, DittaCorrente, Nothing)
            frmImpd.InitEntity(oCleCedi)

            Dim strSaveditta As String
            frmImpd.ShowDialog()
            ' Apri rebinds and resets the current row, so the company code is saved before it and
            ' used to position the form again on the same company.
            If oCleCedi.bImpdRefresh Then
                strSaveditta = edCodditt.Text
                Apri()
                posizionaAfterApri(strSaveditta)
            End If

            ' Activity log kind 0 is written after the dialog closes, whether or not a refresh
            ' happened.
            oCleCedi.ScriviActlog(0, edCodditt.Text, edTb_azrags1.Text, edTb_azrags2.Text, edTb_azindir.Text, edTb_azcitta.Text, edTb_azcap.Text, edTb_azprov.Text, edTb_azcodf.Text, edTb_azpiva.Text)

            lbBar.Text = oApp.Tr(Me, 130777956617712491, "Pronto.")

            Return True
        Catch ex As System.Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not frmImpd Is Nothing Then
                frmImpd.Dispose()
            End If
            frmImpd = Nothing
        End Try

    End Function

    Public Overridable Function EliminaDati() As Boolean
        Dim frmElda As FRM__ELDA = Nothing
        Dim frmEldaF As FRM__ELDA_F = Nothing
        Dim d As New CLE__CLDP
        Try

            ' The warning is shown in every case before the delete form opens; it does not offer a
            ' way to stop.
            strMsg = "Prima di passare all'eliminazione dei dati relativi alla ditta '" & edCodditt.Text & "' assicurarsi che nessun utente lavori su tale ditta!"

            oApp.MsgBoxErr(oApp.Tr(Me, 128344947353148647, strMsg))

            ' FRIENDLY selects a different delete form; both receive the same entity, and the
            ' flags read below come from it.
            If FRIENDLY Then
                frmEldaF = NTSNewFormModal("FRM__ELDA_F")
                frmEldaF.Init(oMenu, d, DittaCorrente, Nothing)
                frmEldaF.InitEntity(oCleCedi)
                frmEldaF.ShowDialog()
            Else
                frmElda = NTSNewFormModal("FRM__ELDA")
                frmElda.Init(oMenu, d, DittaCorrente, Nothing)
                frmElda.InitEntity(oCleCedi)
                frmElda.ShowDialog()
            End If

            ' Se ha annullato sull'apparire del messaggio di conferma, allora esce senza mostrare nessun messaggio.
            If oCleCedi.bEldaAnnullato Then
                Exit Function
            End If

            ' Deleting asset records while keeping their movements is allowed only after a
            ' question: if movements exist the user must choose, with No as the default. No stops
            ' everything, and Yes adds the movements to the deletion before EliminaDati runs.
            If oCleCedi.bEldaAnac And Not oCleCedi.bEldaMovc Then
                If oCleCedi.ControllaEsistenzaMovcesp(edCodditt.Text) Then
                    strMsg = "Attenzione!" + vbCrLf + _
                    "E' stata selezionata la cancellazione delle 'Anagrafiche Cespiti'" + vbCrLf + _
                    "ma NON i movimenti relativi che risultano essere esistenti." + vbCrLf + _
                    "Procedere con la cancellazione anche dei 'Movimenti Cespiti'?"

                    Select Case oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128873963282522158, strMsg))
                        Case DialogResult.No
                            strMsg = "Operazione di:" + vbCrLf + " . 'Eliminazione Dati' annullata."

                            oApp.MsgBoxInfo(oApp.Tr(Me, 128873964587522158, strMsg))
                            Exit Function
                        Case DialogResult.Yes
                            oCleCedi.bEldaMovc = True
                    End Select
                End If
            End If

            ' Log kind 1 and the end message are written only when the deletion succeeds; a failed
            ' deletion still reaches Return True.
            If oCleCedi.EliminaDati(edCodditt.Text) Then
                oCleCedi.ScriviActlog(1, edCodditt.Text, edTb_azrags1.Text, edTb_azrags2.Text, edTb_azindir.Text, edTb_azcitta.Text, edTb_azcap.Text, edTb_azprov.Text, edTb_azcodf.Text, edTb_azpiva.Text)
                oApp.MsgBoxInfo(oApp.Tr(Me, 128344949735804897, "Eliminazione dati relativi alla ditta '" & edCodditt.Text & "' terminata."))
                lbBar.Text = "Pronto."
            End If

            Return True
        Catch ex As System.Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not frmElda Is Nothing Then
                frmElda.Dispose()
            End If
            frmElda = Nothing

            If Not frmEldaF Is Nothing Then
                frmEldaF.Dispose()
            End If
            frmEldaF = Nothing
        End Try
    End Function

    Public Overridable Sub posizionaAfterApri(ByVal strTmp As String)
        Try
            ' With one company only there is nothing to search, so the current row is kept.
            If oCleCedi.bMultiditta Then
                Dim locpos As Int32 = dcCedi.Position
                Dim i As Int32

                ' A straight scan from the first row: with rows "001", "002", "003" and a search
                ' for "002", the loop stops on the second row and leaves the form there. If no row
                ' matches, a message is shown and the position from before the scan is restored.
                dcCedi.MoveFirst()
                For i = 0 To dcCedi.Count - 1
                    If dsCedi.Tables("TABANAZ").Rows(dcCedi.Position)("codditt").ToString = strTmp Then
                        Return
                    End If
                    dcCedi.MoveNext()
                Next

                oApp.MsgBoxErr(oApp.Tr(Me, 128344931686586147, "Ditta inesistente."))

                dcCedi.Position = locpos
            End If

        Catch ex As System.Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
