' Sets up and launches the posting of accruals for delivery notes and returns still awaiting an
' invoice or credit note, and hands all data work to a CLEVEPNSX entity. Init must run first: it
' wires the menu, application and caller parameters, creates the entity and subscribes to its
' RemoteEvent, which later feeds the status bar. On Load the form checks the purchased modules and
' the company configuration through LeggeRegistro and fills the default filters. It then either
' waits for the user or, when oCallParams is set, reads dates from the caller's parameter string,
' runs EseguiEleborazione at once and closes. The Validated handlers ask the entity to check each
' code or date and restore the old value on failure, and EseguiEleborazione runs CheckDati before
' passing every filter to the entity.
Imports System.Globalization.CultureInfo
Imports System.Threading.Thread
Imports SytaVan.CLN__STD
Imports DevExpress.XtraBars

Partial Public Class FRMVEPNSX
    ''' <summary>
    ''' Backing fields for the read-only Moduli properties below; nothing in this form assigns them
    ''' after their initial values, so the properties return 4 and zeros.
    ''' </summary>
    Private Moduli_P As Integer = 4
    Private ModuliExt_P As Integer = 0
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0
    ''' <summary>
    ''' Entity created in Init; every validation and the elaboration itself go through it, and
    ''' several handlers check it for Nothing before use.
    ''' </summary>
    Public oClePnsx As CLEVEPNSX
    ''' <summary>
    ''' Nothing when the form is opened interactively; otherwise it holds the calling program's
    ''' parameters, and its presence suppresses messages and confirmations and drives an unattended
    ''' run in Load.
    ''' </summary>
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Set in Load from the module masks; False makes Load close the form.
    ''' </summary>
    Public bModuliAcquistati As Boolean = False
    ''' <summary>
    ''' Current and previous exercise codes of the company, read by LeggeRegistro from TABANAZ;
    ''' edEscomp_Validated accepts only one of these two.
    ''' </summary>
    Public nEscomp As Integer = 0
    Public nEscompp As Integer = 0
    ''' <summary>
    ''' Exercise code and description returned by LeggiTabesco for the reversal date, copied into
    ''' edEscompSt and its label.
    ''' </summary>
    Public nCodesco As Integer = 0
    ''' <summary>
    ''' Scratch message text reused by every check before it is translated with oApp.Tr and shown.
    ''' </summary>
    Public strMsg As String = ""
    ''' <summary>
    ''' Scratch output for descriptions returned by the entity's Validated methods, and for the
    ''' computed reversal date in ckStorno_CheckedChanged.
    ''' </summary>
    Public strTmp As String = ""
    Public strDesesco As String = ""
    ''' <summary>
    ''' Exercise end date returned by the entity, compared with the registration date in CheckDati.
    ''' </summary>
    Public strDtfieser As String = ""
    ''' <summary>
    ''' Shared result table for every oMenu.ValCodiceDb lookup; callers clear it after reading so
    ''' the next lookup starts from an empty table.
    ''' </summary>
    Public dttTmp As New DataTable
    ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property
    ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property
    ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property
    ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property
    ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property
    ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property
    ''' <summary>
    ''' Must be called before the form is shown, since Load uses oMenu, oApp and oClePnsx. Returns
    ''' False when the entity cannot be created or its own Init fails.
    ''' </summary>
    Public Function Init( _
        ByRef Menu As CLE__MENU, _
        ByRef Param As CLE__CLDP, _
        Optional ByVal Ditta As String = "", _
        Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        'Assegnazione del menu a una variabile locale del modulo
        oMenu = Menu
        'Assegnazione applicazione
        oApp = oMenu.App
        'Passaggio parametri programma chiamante
        oCallParams = Param
        ' An explicit company code overrides the application's current one; every lookup in this
        ' form then uses DittaCorrente.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""
        InitializeComponent()
        ' Taken after InitializeComponent so the designed size becomes the minimum and the layout
        ' cannot be shrunk below it.
        Me.MinimumSize = Me.Size
        ' Creo una istanza della Entity legata al programma
        Dim strErrore As String = ""
        Dim oEntity As Object = Nothing
        ' Creates the entity by name from the server and network directories; on failure strErrore
        ' carries the reason, which is shown between pipes.
        If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNVEPNSX", "BEVEPNSX", oEntity, strErrore) Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128776126468568214, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErrore & "|"))
            Return False
        End If
        oClePnsx = DirectCast(oEntity, CLEVEPNSX)
        ' Decides whether the entity runs remotely and fills the server and port passed to the
        ' entity's Init below.
        bRemoting = Menu.Remoting("BNVEPNSX", strRemoteServer, strRemotePort)
        ' Subscribed before the entity's Init so any event raised from then on reaches
        ' GestisciEventiEntity.
        AddHandler oClePnsx.RemoteEvent, AddressOf GestisciEventiEntity
        If Not oClePnsx.Init(oApp, oScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Order matters: controls are configured, module and configuration checks may close the form
    ''' early, defaults are filled, and only then does the launched-by-program path read its
    ''' parameters and run.
    ''' </summary>
    Public Overridable Sub FRMVEPNSX_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Tells the entity whether it runs for another program; EseguiEleborazione reads the
            ' same flag to decide whether to show the summary.
            If oCallParams Is Nothing Then
                oClePnsx.bDaProgramma = False
            Else
                oClePnsx.bDaProgramma = True
            End If
            InitControls()
            bModuliAcquistati = False
            ' The form runs if bit 1 of the company's module mask or bit 1024 of its extended mask
            ' is set; an extended mask of 1025, for example, passes through its 1024 bit even when
            ' the base mask is 0.
            If (oMenu.ModuliDittaDitt(DittaCorrente) And 1) <> 0 Or (oMenu.ModuliExtDittaDitt(DittaCorrente) And 1024) <> 0 Then
                bModuliAcquistati = True
            End If
            If Not bModuliAcquistati Then
                ' The message is shown only on an interactive launch; a calling program gets a
                ' silent close.
                If oCallParams Is Nothing Then
                    strMsg = "Attenzione!" & vbCrLf & "Non è possibile contabilizzare documenti" & vbCrLf & "in quanto il modulo 'Contabilità generale' non risulta essere tra i moduli acquistati." & _
                        vbCrLf & "Avvio programma non possibile."
                    oApp.MsgBoxErr(oApp.Tr(Me, 129290115466044922, strMsg))
                End If
                Me.Close()
                Exit Sub
            End If
            ' Bit 128 of the supplementary module mask blocks the program for every launch,
            ' interactive or not.
            If (oMenu.ModuliSupDittaDitt(DittaCorrente) And 128) <> 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129290114456132813, "ATTENZIONE: non è possibile utilizzare questo programma con il modulo di 'Contabilità analitica duplice contabile' attivo"))
                Me.Close()
                Exit Sub
            End If
            ' LeggeRegistro validates the company configuration and fills nEscomp, so edEscomp can
            ' only be set after it succeeds.
            If Not LeggeRegistro() Then
                Me.Close()
                Exit Sub
            End If
            edEscomp.Text = nEscomp.ToString
            ' With a current exercise, the registration date defaults to today's day and month in
            ' that exercise's start year: for day 5 and month 3 the Right calls build '05' and
            ' '03', then the year of tb_dtineser is appended.
            If nEscomp <> 0 Then
                oMenu.ValCodiceDb(nEscomp.ToString, DittaCorrente, "TABESCO", "N", "", dttTmp, "", "", "")
                If dttTmp.Rows.Count <> 0 Then
                    lbXx_escomp.Text = dttTmp.Rows(0).Item("tb_desesco").ToString
                    edDatreg.Text = IntSetDate(Microsoft.VisualBasic.Right("0" & System.DateTime.Now.Day.ToString, 2) & "/" & Microsoft.VisualBasic.Right("0" & System.DateTime.Now.Month.ToString, 2) & "/" _
                        & CStr(Microsoft.VisualBasic.Year(dttTmp.Rows(0).Item("tb_dtineser"))))
                End If
                ' The lookup table is emptied here so the next ValCodiceDb call starts clean.
                dttTmp.Clear()
                dttTmp.Dispose()
            End If
            lbEscompSt.Enabled = False
            edEscompSt.Enabled = False
            lbDatregst.Enabled = False
            edDatregst.Enabled = False
            ' Checking ckStorno here raises ckStorno_CheckedChanged, which enables the reversal
            ' fields and proposes the day after edDatreg, so edDatreg must already be filled
            ' above.
            If oClePnsx.bStanziamentiStornoAutomaticoSubito Then
                ckStorno.Checked = True
            Else
                lbEscompSt.Enabled = False
                lbDatregst.Enabled = False
                edEscompSt.Text = "0"
                lbXx_escompst.Text = ""
                edDatregst.Text = ""
            End If
            ' Default filters: both delivery-note kinds off, current year, today for both document
            ' dates, widest series range, document numbers from 0 to the maximum, and type 0
            ' meaning all.
            ckTiporkB.Checked = False
            ckTiporkM.Checked = False
            edAnno.Text = System.DateTime.Now.Year.ToString
            edDatini.Text = System.DateTime.Now.ToShortDateString
            edDatfin.Text = System.DateTime.Now.ToShortDateString
            edSerieini.Text = " "
            ' The end series is 'z' repeated SerieMaxLen times, for example 'zz' when the length
            ' is 2.
            edSeriefin.Text = "z".PadRight(SerieMaxLen, CType("z", Char))
            edNumeroini.Text = "0"
            ' Nine nines, the same upper bound set on edNumerofin in InitControls.
            edNumerofin.Text = "".PadLeft(9, CType("9", Char))
            edCodtpbf.Text = "0"
            lbXx_codtpbf.Text = ""
            ckRielab.Checked = True
            ' Bit 128 of the base module mask enables the analytic option and turns it on by
            ' default; without it the option is forced off and locked.
            If (oMenu.ModuliDittaDitt(DittaCorrente) And 128) <> 0 Then
                ckAnalitica.Checked = True
                GctlSetVisEnab(ckAnalitica, True)
            Else
                ckAnalitica.Checked = False
                ckAnalitica.Enabled = False
            End If
            ' The caller's parameter string is fixed-width: characters 16-25 hold the start
            ' document date, 27-36 the date used as both registration and end document date, 38-57
            ' the operator name, and 59 a visibility flag.
            If oCallParams Is Nothing Then
                oClePnsx.strOpnomeElab = oApp.User.Nome
            Else
                'lancio da programma con integrazioni
                oClePnsx.strOpnomeElab = Trim(Mid(oCallParams.strParam, 38, 20))
                ' An unattended run always posts to the integrative journal ('S'), skips reversal,
                ' rework and analytic, and selects all four document kinds.
                tlbIntegr.Down = True
                oClePnsx.strPnint = "S"
                edDatreg.Text = Trim(Mid(oCallParams.strParam, 27, 10))
                ckStorno.Checked = False
                ckTiporkB.Checked = True
                ckTiporkM.Checked = True
                ckTipoRkBResiforn.Checked = True
                ckTipoRkMResicli.Checked = True
                edDatini.Text = Trim(Mid(oCallParams.strParam, 16, 10))
                edDatfin.Text = Trim(Mid(oCallParams.strParam, 27, 10))
                ckRielab.Checked = False
                ckAnalitica.Checked = False
                ' '1' in position 59 shows the form while it runs; otherwise it stays hidden.
                If Trim(Mid(oCallParams.strParam, 59, 1)) = "1" Then
                    Me.Visible = True
                End If
                ' Runs at once: CheckDati skips its confirmation because oCallParams is set and
                ' skips the year-end check because tlbIntegr is down, then the form closes.
                EseguiEleborazione()
                Me.Close()
            End If
            GctlSetRoules()
            GctlApplicaDefaultValue(False)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Sets toolbar images, captions and input limits for every editor between the BeginEndInit
    ''' calls, then lets a script adjust them.
    ''' </summary>
    Public Overridable Sub InitControls()
        InitControlsBeginEndInit(Me, False)
        Try
            ' The inner Try keeps a missing image directory or file from stopping the rest of the
            ' setup.
            Try
                '  attributi dei bottoni
                tlbElabora.GlyphPath = oApp.ChildImageDir & "\elabora.gif"
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbIntegr.GlyphPath = oApp.ChildImageDir & "\int.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch Error_System As Exception
            End Try
            tlbMain.NTSSetToolTip()
            edEscomp.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128776150671634004, "Esercizio di competenza"), 170)
            edDatreg.NTSSetParam(oMenu, oApp.Tr(Me, 128776151322102754, "Data di registrazione"), False)
            ckStorno.NTSSetParam(oMenu, oApp.Tr(Me, 128776152629446504, "Genera registrazioni di storno"), "S", "N")
            edEscompSt.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128776153562571504, "Esercizio di competenza"), 170)
            edDatregst.NTSSetParam(oMenu, oApp.Tr(Me, 128776153780384004, "Data di registrazione"), True)
            ckTiporkB.NTSSetParam(oMenu, oApp.Tr(Me, 128776154038665254, "D.D.T. Emessi - Fatture da ricevere"), "S", "N")
            ckTiporkM.NTSSetParam(oMenu, oApp.Tr(Me, 128776154342884004, "D.D.T. Ricevuti - Fatture da ricevere"), "S", "N")
            ckTipoRkBResiforn.NTSSetParam(oMenu, oApp.Tr(Me, 128776154625696504, "Resi Fornitori - Note di accredito da ricevere"), "S", "N")
            ckTipoRkMResicli.NTSSetParam(oMenu, oApp.Tr(Me, 128776155180041859, "Resi Clienti - Note di accredito da emettere"), "S", "N")
            ' The editor itself accepts 0 to 2099; edAnno_Validated narrows non-zero years to
            ' 1900-2099.
            edAnno.NTSSetParam(oMenu, oApp.Tr(Me, 128776155913948109, "Anno documento (0 = tutti)"), "0", 4, 0, 2099)
            edDatini.NTSSetParam(oMenu, oApp.Tr(Me, 128776226468994324, "Da data documento"), True)
            edDatfin.NTSSetParam(oMenu, oApp.Tr(Me, 128776226718480309, "a data documento"), True)
            edSerieini.NTSSetParam(oMenu, oApp.Tr(Me, 128776226872562244, "Da serie documento"), SerieMaxLen, False)
            edNumeroini.NTSSetParam(oMenu, oApp.Tr(Me, 128776228245130644, "Da numero documento"), "0", 9, 0, 999999999)
            edSeriefin.NTSSetParam(oMenu, oApp.Tr(Me, 128776228699154319, "a serie documento"), SerieMaxLen, False)
            edNumerofin.NTSSetParam(oMenu, oApp.Tr(Me, 128776228868059524, "a numero documento"), "0", 9, 0, 999999999)
            edCodtpbf.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128776231714659724, "Tipo bolla/fattura (0 = tutti)"), 283)
            edEscomp.NTSForzaVisZoom = True
            edEscompSt.NTSForzaVisZoom = True
            edCodtpbf.NTSForzaVisZoom = True
            ' Runs after all standard settings so a script can override them.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub
    ''' <summary>
    ''' 0 means all years and is accepted; any other value outside 1900-2099, such as 1850, is
    ''' rejected and the previous value is restored.
    ''' </summary>
    Public Overridable Sub edAnno_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAnno.Validated
        Try
            If NTSCInt(edAnno.Text) = 0 Then
                Exit Sub
            End If
            If NTSCInt(edAnno.Text) < 1900 Or NTSCInt(edAnno.Text) > 2099 Then
                strMsg = "Attenzione!" & vbCrLf & "L'anno, se indicato, deve essere compreso fra 1900 e 2099."
                oApp.MsgBoxErr(oApp.Tr(Me, 128776936495006365, strMsg))
                edAnno.Text = NTSCStr(edAnno.OldEditValue)
            End If
        Catch Error_System As Exception
            GestError(Error_System, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edCodtpbf_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCodtpbf.Validated
        Try
            If oClePnsx Is Nothing Then
                Exit Sub
            End If
            ' The entity validates the code and returns its description in strTmp; a rejected code
            ' reverts to the previous value and the label keeps its old text.
            If Not oClePnsx.edCodtpbf_Validated(NTSCInt(edCodtpbf.Text), strTmp) Then
                edCodtpbf.Text = NTSCStr(edCodtpbf.OldEditValue)
            Else
                lbXx_codtpbf.Text = strTmp
            End If
        Catch Error_System As Exception
            GestError(Error_System, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edDatreg_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDatreg.Validated
        Try
            ' This recomputes only when the registration text differs from its old value and
            ' reversal entries are requested.
            If edDatreg.Text <> edDatreg.OldEditValue.ToString And ckStorno.Checked = True Then
                ' The reversal registration falls on the day after the registration date, so a
                ' date on the last day of an exercise lands in the following one, which
                ' LeggiTabesco then looks up.
                edDatregst.Text = NTSCStr(DateAdd("d", 1, NTSCDate(edDatreg.Text)))
                If oClePnsx Is Nothing Then
                    Exit Sub
                End If
                If Not oClePnsx.LeggiTabesco(edDatregst.Text, nCodesco, strDesesco) Then
                    strMsg = "Attenzione!" & vbCrLf & "Non esiste un esercizio di competenza successivo a quello corrente." & vbCrLf & "Indicare un esercizio di competenza e una data di registrazione di storno validi."
                    oApp.MsgBoxErr(oApp.Tr(Me, 128776924587253155, strMsg))
                    ' Unchecking raises ckStorno_CheckedChanged, which clears and disables the
                    ' reversal fields.
                    ckStorno.Checked = False
                Else
                    edEscompSt.Text = nCodesco.ToString
                    lbXx_escompst.Text = strDesesco
                End If
            End If
        Catch Error_System As Exception
            GestError(Error_System, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edDatregst_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDatregst.Validated
        Try
            ' Checked only when reversal is requested; the date must fall inside the exercise
            ' shown in edEscompSt.
            If Not ckStorno.Checked Then
                Exit Sub
            End If
            If oClePnsx Is Nothing Then
                Exit Sub
            End If
            If Not oClePnsx.CheckDatregst(NTSCInt(edEscompSt.Text), edDatregst.Text) Then
                strMsg = "Attenzione!" & vbCrLf & "La data di registrazione indicata (registrazione di storno) non rientra nell'esercizio di competenza della ditta." & vbCrLf & "Ripetere l'inserimento."
                oApp.MsgBoxErr(oApp.Tr(Me, 128776934397193865, strMsg))
                ' A bad reversal date turns reversal off instead of reverting the field.
                ckStorno.Checked = False
            End If
        Catch Error_System As Exception
            GestError(Error_System, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edEscomp_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEscomp.Validated
        Try
            If oClePnsx Is Nothing Then
                Exit Sub
            End If
            ' First the entity confirms the code exists, then the form accepts only the company's
            ' current or previous exercise: with current 5 and previous 4, entering 3 passes the
            ' lookup but is reverted.
            If Not oClePnsx.edEscomp_Validated(NTSCInt(edEscomp.Text), strTmp) Then
                edEscomp.Text = NTSCStr(edEscomp.OldEditValue)
            Else
                lbXx_escomp.Text = strTmp
                If (NTSCInt(edEscomp.Text) <> nEscomp) And (NTSCInt(edEscomp.Text) <> nEscompp) Then
                    ' The message is built before the field is reverted, so it quotes the rejected
                    ' value.
                    strMsg = "La ditta corrente '|" & DittaCorrente & "|'" & vbCrLf & "ha come esercizio corrente: '|" & nEscomp.ToString & _
                    "|'" & vbCrLf & "e come esercizio precedente: '|" & nEscompp.ToString & "|'" & vbCrLf & "mentre l'esercizio di competenza indicato è '|" & edEscomp.Text & "|'." & vbCrLf & "Ripetere l'inserimento."
                    edEscomp.Text = NTSCStr(edEscomp.OldEditValue)
                    oApp.MsgBoxErr(oApp.Tr(Me, 128776918643659405, strMsg))
                End If
            End If
        Catch Error_System As Exception
            GestError(Error_System, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edEscompSt_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEscompSt.Validated
        Try
            ' Ignored while reversal is off, since the field is then disabled and holds 0.
            If Not ckStorno.Checked Then
                Exit Sub
            End If
            If oClePnsx Is Nothing Then
                Exit Sub
            End If
            If Not oClePnsx.edEscompst_Validated(NTSCInt(edEscompSt.Text), strTmp) Then
                edEscompSt.Text = NTSCStr(edEscompSt.OldEditValue)
            Else
                lbXx_escompst.Text = strTmp
            End If
        Catch Error_System As Exception
            GestError(Error_System, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edSerieini_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edSerieini.Validated
        Dim strTmp As String = ""
        Try
            ' TestSerieMaxLen normalises the series, and the text is rewritten only when the
            ' result differs. The local strTmp hides the form field of the same name.
            strTmp = TestSerieMaxLen(edSerieini.Text, False)
            If strTmp <> edSerieini.Text Then
                edSerieini.Text = strTmp
            End If
        Catch Error_System As Exception
            GestError(Error_System, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edSeriefin_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edSeriefin.Validated
        Dim strTmp As String = ""
        Try
            strTmp = TestSerieMaxLen(edSeriefin.Text, False)
            If strTmp <> edSeriefin.Text Then
                edSeriefin.Text = strTmp
            End If
        Catch Error_System As Exception
            GestError(Error_System, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the four reversal controls in step with the check box. When it is on they are enabled
    ''' and filled from edDatreg plus one day; when it is off they are reset to 0 or empty and
    ''' disabled.
    ''' </summary>
    Public Overridable Sub ckStorno_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckStorno.CheckedChanged
        Try
            If ckStorno.Checked Then
                GctlSetVisEnab(lbEscompSt, False)
                GctlSetVisEnab(lbDatregst, False)
                GctlSetVisEnab(edEscompSt, False)
                GctlSetVisEnab(edDatregst, False)
                If oClePnsx Is Nothing Then
                    Exit Sub
                End If
                strTmp = NTSCStr(DateAdd("d", 1, NTSCDate(edDatreg.Text)))
                If Not oClePnsx.LeggiTabesco(strTmp, nCodesco, strDesesco) Then
                    strMsg = "Attenzione!" & vbCrLf & "Non esiste un esercizio di competenza successivo a quello corrente." & vbCrLf & "Indicare un esercizio di competenza e una data di registrazione di storno validi."
                    oApp.MsgBoxErr(oApp.Tr(Me, 128776916006471905, strMsg))
                    ' Unchecking re-enters this handler through the Else branch, which resets the
                    ' reversal fields.
                    ckStorno.Checked = False
                Else
                    edEscompSt.Text = nCodesco.ToString
                    lbXx_escompst.Text = strDesesco
                End If
                edDatregst.Text = NTSCStr(DateAdd("d", 1, NTSCDate(edDatreg.Text)))
            Else
                lbEscompSt.Enabled = False
                lbDatregst.Enabled = False
                edEscompSt.Text = "0"
                lbXx_escompst.Text = ""
                edEscompSt.Enabled = False
                edDatregst.Text = ""
                edDatregst.Enabled = False
            End If
        Catch Error_System As Exception
            GestError(Error_System, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub tlbElabora_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbElabora.ItemClick
        Try
            EseguiEleborazione()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' The Down state chooses the journal type. Integrative mode forces reversal on and locks the
    ''' box; non-integrative mode re-enables it and restores the default from
    ''' bStanziamentiStornoAutomaticoSubito. Each change of Checked here runs
    ''' ckStorno_CheckedChanged.
    ''' </summary>
    Public Overridable Sub tlbIntegr_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbIntegr.ItemClick
        Try
            If tlbIntegr.Down Then
                oClePnsx.strPnint = "S"
                ckStorno.Checked = True
                ckStorno.Enabled = False
            Else
                oClePnsx.strPnint = "N"
                ckStorno.Checked = False
                GctlSetVisEnab(ckStorno, False)
                If oClePnsx.bStanziamentiStornoAutomaticoSubito Then
                    ckStorno.Checked = True
                Else
                    ckStorno.Checked = False
                End If
            End If
        Catch Error_System As Exception
            GestError(Error_System, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Try
            ' Zoom proceeds only when NTSFindControlForZoom returns a control; otherwise the click
            ' does nothing.
            Dim oCtl As Control = NTSFindControlForZoom()
            If oCtl Is Nothing Then
                Exit Sub
            End If
            Dim oPatb As New CLE__PATB
            ' azioni  standard del programma in Zoom
            NTSCallStandardZoom()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Simulates F1 so help opens through the form's normal key handling.
        SendKeys.Send("{F1}")
    End Sub
    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Me.Close()
    End Sub
    ''' <summary>
    ''' Returns True only when every check passes, in this order: registration date not before the
    ''' last general journal print, series selection, series order, date order, at least one
    ''' document kind, user confirmation, and the year-end check outside integrative mode. An
    ''' exception is logged and the function returns its default False.
    ''' </summary>
    Public Overridable Function CheckDati() As Boolean
        Dim strMod As String = ""
        Try
            strMod = oClePnsx.CalcolaDataFineStampaLG(NTSCInt(edEscomp.Text))
            ' The entity returns the end date of the last journal print for the exercise; a
            ' registration date earlier than it is refused.
            If CDate(strMod) > CDate(edDatreg.Text) Then
                strMsg = "Attenzione!" & vbCrLf & "Data di registrazione anteriore all'ultima stampa del Libro Giornale" & vbCrLf & "Contabilizzazione documenti non possibile."
                oApp.MsgBoxErr(oApp.Tr(Me, 128777747173573310, strMsg))
                Return False
            End If
            ' Unless the start is a single space and the end, uppercased, is exactly 'Z', the two
            ' series must be identical, so the choices are that full range or one single series.
            If Not (UCase(edSerieini.Text) = " " And UCase(edSeriefin.Text) = "Z") Then
                If edSerieini.Text <> edSeriefin.Text Then
                    strMsg = "Attenzione!" & vbCrLf & "Per selezione serie documento occorre che le due serie siano uguali."
                    oApp.MsgBoxErr(oApp.Tr(Me, 128776938811412615, strMsg))
                    Return False
                End If
            End If
            ' A failed order check restores the default series range before returning.
            If edSerieini.Text > edSeriefin.Text Then
                strMsg = "Attenzione!" & vbCrLf & "La serie iniziale non può essere superiore a quella finale."
                oApp.MsgBoxErr(oApp.Tr(Me, 128776939506725115, strMsg))
                edSerieini.Text = " "
                edSeriefin.Text = "z".PadRight(SerieMaxLen, CType("z", Char))
                If edSerieini.Enabled Then
                    edSerieini.Focus()
                End If
                Return False
            End If
            ' Dates are compared as dates, not as strings; on failure both reset to today.
            If CDate(edDatini.Text) > CDate(edDatfin.Text) Then
                strMsg = "Attenzione!" & vbCrLf & "La data documento iniziale non può essere superiore a quella finale."
                oApp.MsgBoxErr(oApp.Tr(Me, 128776941486197445, strMsg))
                edDatini.Text = System.DateTime.Now.ToShortDateString
                edDatfin.Text = System.DateTime.Now.ToShortDateString
                If edDatini.Enabled Then
                    edDatini.Focus()
                End If
                Return False
            End If
            ' At least one of the four document kinds must be selected; an unattended run selects
            ' all four.
            If Not ckTiporkB.Checked And Not ckTiporkM.Checked And Not ckTipoRkMResicli.Checked And Not ckTipoRkBResiforn.Checked Then
                strMsg = "Attenzione!" & vbCrLf & "Selezionare almeno un tipo di documento da elaborare."
                oApp.MsgBoxErr(oApp.Tr(Me, 128776950019166195, strMsg))
                Return False
            End If
            ' Confirmation is asked only on an interactive launch, with Yes as the default answer.
            If oCallParams Is Nothing Then
                strMsg = "Confermare l'elaborazione degli stanziamenti con i dati impostati?"
                If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128776948924322445, strMsg)) = Windows.Forms.DialogResult.No Then
                    Return False
                End If
            End If
            ' Outside integrative mode the registration date should equal the exercise end date;
            ' otherwise the user must confirm, with No as the default answer.
            If Not tlbIntegr.Down Then
                strDtfieser = oClePnsx.RitornaDataFineEsercizio(NTSCInt(edEscomp.Text))
                If CDate(edDatreg.Text) <> CDate(strDtfieser) Then
                    strMsg = "Attenzione!" & vbCrLf & "Elaborazioni infra-esercizio dovrebbero essere eseguite" & vbCrLf & "su registrazioni di Prima Nota Integrativa." & vbCrLf & _
                    "Operare diversamente!" & vbCrLf & "E' altamente sconsigliabile per la coerenza contabile dei dati gestiti." & vbCrLf & _
                    "Confermare ugualmente l'elaborazione su Prima Nota NON Integrativa?"
                    If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128783862293549720, strMsg)) = Windows.Forms.DialogResult.No Then
                        Return False
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function
    ''' <summary>
    ''' Same year-end check as the last step of CheckDati, but reads tb_dtfieser directly from
    ''' TABESCO instead of going through the entity; always True in integrative mode.
    ''' </summary>
    Public Overridable Function CheckInfraEsercizio() As Boolean
        Try
            If tlbIntegr.Down Then
                Return True
            End If
            oMenu.ValCodiceDb(edEscomp.Text, DittaCorrente, "TABESCO", "N", "", dttTmp, "", "", "")
            If dttTmp.Rows.Count <> 0 Then
                If CDate(edDatreg.Text) <> CDate(dttTmp.Rows(0).Item("tb_dtfieser").ToString) Then
                    strMsg = "Attenzione!" & vbCrLf & "Elaborazioni infra-esercizio dovrebbero essere eseguite su registrazioni di Prima Nota Integrativa." & vbCrLf & _
                    "Operare diversamente!" & vbCrLf & "E' altamente sconsigliabile per la coerenza contabile dei dati gestiti." & vbCrLf & "Confermare ugualmente l'elaborazione su Prima Nota NON Integrativa?"
                    If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128776956760572445, strMsg)) = Windows.Forms.DialogResult.No Then
                        Return False
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Runs on every exit path, including the early returns, so the shared table is left
            ' empty.
            dttTmp.Clear()
            dttTmp.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Exits before the base handler when IsMyThrowRemoteEvent returns False. TipoEvento may hold
    ''' several event tags separated by '|'; each is matched on its first ten characters, and only
    ''' 'STATUSBAR:' is acted on.
    ''' </summary>
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        If Not IsMyThrowRemoteEvent() Then Exit Sub

        MyBase.GestisciEventiEntity(sender, e)
        Dim i As Integer = 0
        Dim strEventi() As String
        Try
            ' A string shorter than one ten-character tag carries no recognised event.
            If e.TipoEvento.Length < 10 Then
                Return
            End If
            strEventi = e.TipoEvento.Split("|"c)
            For i = 0 To strEventi.Length - 1
                Select Case strEventi(i).Substring(0, 10)
                    Case "STATUSBAR:"
                        lbStatus.Text = e.Message
                        ' Refresh forces an immediate repaint so the new status text appears
                        ' without waiting for the next paint.
                        Me.Refresh()
                End Select
            Next
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Checks, in order, that accruals are enabled, that the accounting customisation exists, that
    ''' both invoice accounts and both accrual posting reasons are set and found, and that the
    ''' company is not a professional one. The first failure returns False, with a message only on
    ''' an interactive launch. Along the way it loads settings into the entity and the exercise
    ''' codes into nEscomp and nEscompp.
    ''' </summary>
    Public Overridable Function LeggeRegistro() As Boolean
        Try
            If Not oClePnsx.GestStanziamenti(DittaCorrente) Then
                If oCallParams Is Nothing Then
                    strMsg = "Attenzione!" & vbCrLf & "Non è abilitata la gestione degli stanziamenti." & vbCrLf & "Esecuzione programma non possibile."
                    oApp.MsgBoxErr(oApp.Tr(Me, 128776266800664529, strMsg))
                End If
                Return False
            End If
            If Not oClePnsx.LeggiTabpecg() Then
                If oCallParams Is Nothing Then
                    strMsg = "Attenzione!" & vbCrLf & "Non esistono dati validi in" & vbCrLf & "'Personalizzazione Contabilità'." & vbCrLf & "Esecuzione programma non possibile."
                    oApp.MsgBoxErr(oApp.Tr(Me, 128776266837695779, strMsg))
                End If
                Return False
            End If
            ' A zero account code means it was never configured; a non-zero one must also exist in
            ' ANAGRAS below.
            If oClePnsx.lContoFattureDaRicevere = 0 Then
                If oCallParams Is Nothing Then
                    strMsg = "Attenzione!" & vbCrLf & "Non è stato indicato un conto fatture da ricevere valido in" & vbCrLf & "'Personalizzazione Contabilità'." & vbCrLf & "Esecuzione programma non possibile."
                    oApp.MsgBoxErr(oApp.Tr(Me, 128776266883633279, strMsg))
                End If
                Return False
            End If
            If oClePnsx.lContoFattureDaEmettere = 0 Then
                If oCallParams Is Nothing Then
                    strMsg = "Attenzione!" & vbCrLf & "Non è stato indicato un conto fatture da emettere valido in" & vbCrLf & "'Personalizzazione Contabilità'." & vbCrLf & "Esecuzione programma non possibile."
                    oApp.MsgBoxErr(oApp.Tr(Me, 128776266912070779, strMsg))
                End If
                Return False
            End If
            ' Each lookup fills dttTmp; zero rows means the configured code does not exist for
            ' this company.
            oMenu.ValCodiceDb(oClePnsx.lContoFattureDaRicevere.ToString, DittaCorrente, "ANAGRAS", "N", "", dttTmp, "", "", "")
            If dttTmp.Rows.Count = 0 Then
                dttTmp.Clear()
                dttTmp.Dispose()
                If oCallParams Is Nothing Then
                    strMsg = "Attenzione!" & vbCrLf & "Non è stato indicato un conto fatture da ricevere valido in" & vbCrLf & "'Personalizzazione Contabilità'." & vbCrLf & "Esecuzione programma non possibile."
                    oApp.MsgBoxErr(oApp.Tr(Me, 128776266954727029, strMsg))
                End If
                Return False
            End If
            dttTmp.Clear()
            dttTmp.Dispose()
            oMenu.ValCodiceDb(oClePnsx.lContoFattureDaEmettere.ToString, DittaCorrente, "ANAGRAS", "N", "", dttTmp, "", "", "")
            If dttTmp.Rows.Count = 0 Then
                dttTmp.Clear()
                dttTmp.Dispose()
                If oCallParams Is Nothing Then
                    strMsg = "Attenzione!" & vbCrLf & "Non è stato indicato un conto fatture da emettere valido in" & vbCrLf & "'Personalizzazione Contabilità'." & vbCrLf & "Esecuzione programma non possibile."
                    oApp.MsgBoxErr(oApp.Tr(Me, 128776266996758279, strMsg))
                End If
                Return False
            End If
            dttTmp.Clear()
            dttTmp.Dispose()
            If oClePnsx.nCausaleStanziamenti = 0 Then
                If oCallParams Is Nothing Then
                    strMsg = "Attenzione!" & vbCrLf & "Non è stato indicata una causale stanziamenti valida in" & vbCrLf & "'Personalizzazione Contabilità'." & vbCrLf & "Esecuzione programma non possibile."
                    oApp.MsgBoxErr(oApp.Tr(Me, 128776267040664529, strMsg))
                End If
                Return False
            End If
            If oClePnsx.nCausaleStornoStanziamenti = 0 Then
                If oCallParams Is Nothing Then
                    strMsg = "Attenzione!" & vbCrLf & "Non è stato indicata una causale storno stanziamenti valida in" & vbCrLf & "'Personalizzazione Contabilità'." & vbCrLf & "Esecuzione programma non possibile."
                    oApp.MsgBoxErr(oApp.Tr(Me, 128776267070977029, strMsg))
                End If
                Return False
            End If
            oMenu.ValCodiceDb(oClePnsx.nCausaleStanziamenti.ToString, DittaCorrente, "TABCAUC", "N", "", dttTmp, "", "", "")
            If dttTmp.Rows.Count = 0 Then
                If oCallParams Is Nothing Then
                    strMsg = "Attenzione!" & vbCrLf & "Non è stato indicata una causale stanziamenti valida in" & vbCrLf & "'Personalizzazione Contabilità'." & vbCrLf & "Esecuzione programma non possibile."
                    oApp.MsgBoxErr(oApp.Tr(Me, 128776267116602029, strMsg))
                End If
                Return False
            End If
            oMenu.ValCodiceDb(oClePnsx.nCausaleStornoStanziamenti.ToString, DittaCorrente, "TABCAUC", "N", "", dttTmp, "", "", "")
            If dttTmp.Rows.Count = 0 Then
                If oCallParams Is Nothing Then
                    strMsg = "Attenzione!" & vbCrLf & "Non è stato indicata una causale storno stanziamenti valida in" & vbCrLf & "'Personalizzazione Contabilità'." & vbCrLf & "Esecuzione programma non possibile."
                    oApp.MsgBoxErr(oApp.Tr(Me, 128776267155508279, strMsg))
                End If
                Return False
            End If
            ' The return document types default to 0 and are replaced only when TABPEVE record 1
            ' exists.
            oClePnsx.nTipoBfResiCli = 0
            oClePnsx.nTipoBfResiForn = 0
            oMenu.ValCodiceDb("1", DittaCorrente, "TABPEVE", "N", "", dttTmp, "", "", "")
            If dttTmp.Rows.Count <> 0 Then
                oClePnsx.nTipoBfResiCli = NTSCInt(dttTmp.Rows(0).Item("tb_tpbfrescli").ToString)
                oClePnsx.nTipoBfResiForn = NTSCInt(dttTmp.Rows(0).Item("tb_tpbfresfor").ToString)
            End If
            dttTmp.Clear()
            dttTmp.Dispose()
            ' The company record supplies the current and previous exercise codes and two dates
            ' passed to the entity as strDtulliqi and strDtullg.
            oMenu.ValCodiceDb(DittaCorrente, DittaCorrente, "TABANAZ", "S", "", dttTmp, "", "", "")
            If dttTmp.Rows.Count <> 0 Then
                nEscomp = NTSCInt(dttTmp.Rows(0).Item("tb_escomp").ToString)
                nEscompp = NTSCInt(dttTmp.Rows(0).Item("tb_escompp").ToString)
                oClePnsx.strDtulliqi = dttTmp.Rows(0).Item("tb_dtulliq").ToString
                oClePnsx.strDtullg = dttTmp.Rows(0).Item("tb_dtullg").ToString
                ' 'S' in tb_azprofes refuses the company; the table is emptied before returning.
                If dttTmp.Rows(0).Item("tb_azprofes").ToString = "S" Then
                    dttTmp.Clear()
                    dttTmp.Dispose()
                    If oCallParams Is Nothing Then
                        strMsg = "Attenzione!" & vbCrLf & "Questo programma non può essere utilizzato su una ditta di tipo 'Professionista'!"
                        oApp.MsgBoxErr(oApp.Tr(Me, 128776309460545949, strMsg))
                    End If
                    Return False
                End If
            End If
            dttTmp.Clear()
            dttTmp.Dispose()
            ' The flag is read from the BSVEPNFA options, and the default '0' makes it False.
            oClePnsx.bGestDatecomp = CBool(oMenu.GetSettingBus("BSVEPNFA", "Opzioni", ".", "GestDatecomp", "0", " ", "0"))
            Return True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function
    ''' <summary>
    ''' Returns silently when CheckDati fails. The entity receives every filter as typed, with
    ''' numeric fields converted by NTSCInt.
    ''' </summary>
    Public Overridable Sub EseguiEleborazione()
        Dim bRes As Boolean = False
        Try
            If Not CheckDati() Then
                Exit Sub
            End If
            ' strPnint is set again from the toolbar so the entity sees the current state even if
            ' it changed since Load.
            If tlbIntegr.Down Then
                oClePnsx.strPnint = "S"
            Else
                oClePnsx.strPnint = "N"
            End If

            bRes = oClePnsx.EseguiElaborazione(NTSCInt(edEscomp.Text), edDatreg.Text, ckStorno.Checked, NTSCInt(edEscompSt.Text), edDatregst.Text, _
                                                    ckTiporkB.Checked, ckTiporkM.Checked, _
                                                    ckTipoRkBResiforn.Checked, ckTipoRkMResicli.Checked, _
                                                    NTSCInt(edAnno.Text), edDatini.Text, edDatfin.Text, edSerieini.Text, edSeriefin.Text, _
                                                    NTSCInt(edNumeroini.Text), NTSCInt(edNumerofin.Text), NTSCInt(edCodtpbf.Text), ckRielab.Checked, ckAnalitica.Checked)
            ' Resets the status line, which entity events may have changed during the run.
            lbStatus.Text = "Pronto"

            ' The summary appears only on an interactive launch; lRkfatt counts the documents
            ' handled, and 7, for example, gives 'Trattati/registrati 7 documenti.'
            If Not oClePnsx.bDaProgramma Then
                If bRes Then
                    strMsg = "Elaborazione completata regolarmente." & vbCrLf
                    Select Case oClePnsx.lRkfatt
                        Case 0
                            strMsg &= "Nessun documento trattato/registrato."
                        Case 1
                            strMsg &= "Trattato/registrato un documento."
                        Case Else
                            strMsg &= "Trattati/registrati " & oClePnsx.lRkfatt.ToString & " documenti."
                    End Select
                    oApp.MsgBoxInfo(oApp.Tr(Me, 128783872388988825, strMsg))
                Else
                    strMsg = "Elaborazione interrotta." & vbCrLf & "Nessun documento elaborato."
                    oApp.MsgBoxInfo(oApp.Tr(Me, 128783883033978190, strMsg))
                End If
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
End Class
