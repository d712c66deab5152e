' Restock generation screen: Init loads the business entity and links its remote events, and the
' Load handler sets up the grid and filters, checks the company's module bits and restores the
' last used options. Init must run before the form is shown, because every later step goes through
' oCleGnor. cmdCerca asks the entity for candidate articles and fills dttAsso, which is bound to
' the grid through dcAsso. The user then ticks rows, and cmdElabora collects extra data in the
' modal FRMREDATI dialog before the entity generates the documents from a copy of the table.
' Closing the form saves the options that Load reads back.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Public Class FRMREGNOR

    ''' <summary>
    ''' Created in Init. It holds the article filter (strWhere) set by the article zoom, and the
    ''' dialog's cancel flag bDatiAnnullato, which cmdElabora reads after FRMREDATI closes.
    ''' </summary>
    Public oCleGnor As SytaVan.CLEREGNOR

    Public dsGnor As DataSet
    Public oCallParams As CLE__CLDP

    ''' <summary>
    ''' dttAsso is refilled by GetArticoli on each search and shown in grAsso through dcAsso. Its
    ''' xx_sel column holds "S" or "N" and decides which rows are processed.
    ''' </summary>
    Public dcAsso As New System.Windows.Forms.BindingSource
    Public dttAsso As New System.Data.DataTable


    ''' <summary>
    ''' These module values are exposed only through the read-only properties below. Nothing in this
    ''' class assigns them, so they keep these initial values.
    ''' </summary>
    Private Moduli_P As Integer = 0
    Private ModuliExt_P As Integer = 0
    Private ModuliSup_P As Integer = 4096
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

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
    ''' Returns False, after showing the error, when the entity cannot be created, and also when the
    ''' entity's own Init fails. An empty Ditta means the application's current company is used.
    ''' </summary>
    Public Function Init(ByRef Menu As SytaVan.CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        Dim Entity As Object
        Dim strErrore As String
        Dim strMsg As String

        oMenu = Menu
        oApp = oMenu.App

        oCallParams = Param

        If Ditta <> "" Then DittaCorrente = Ditta Else DittaCorrente = oApp.Ditta

        GctlTipoDoc = ""

        ' Inizializza controlli finestra
        Me.InitializeComponent()
        ' Set after InitializeComponent so that the designer size becomes the smallest size the
        ' user can shrink the window to.
        Me.MinimumSize = MyBase.Size

        strErrore = ""
        Entity = Nothing
        ' The entity is created by name. On failure strErrore carries the reason, which is shown
        ' in the message.
        If CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNREGNOR", "BEREGNOR", Entity, strErrore, False, "", "") = False Then
            strMsg = oApp.Tr(Me, 129696202287931872, "ERRORE in fase di creazione Entity:" & vbCrLf & strErrore)
            oApp.MsgBoxErr(strMsg)
            Return False
        End If

        oCleGnor = Entity


        ' Decides whether the entity runs remotely and fills the server and port that are then
        ' passed to the entity's Init.
        bRemoting = Menu.Remoting("BNREGNOR", strRemoteServer, strRemotePort)
        ' The handler is attached before the entity's Init, so events raised during that call
        ' already reach GestisciEventiEntity.
        AddHandler oCleGnor.RemoteEvent, AddressOf GestisciEventiEntity

        If oCleGnor.Init(oApp, oScript, oMenu.oCleComm, "TABMAGA", bRemoting, strRemoteServer, strRemotePort) = False Then
            Return False
        Else
            Return True
        End If

    End Function

    Public Overridable Sub InitControls()

        Dim Exception As Exception
        Dim strError As String

        ' Paired with the closing call at the end. Because the Catch swallows errors, the closing
        ' call runs even if a parameter setup fails.
        InitControlsBeginEndInit(Me, False)

        Try

            grvAsso.NTSSetParam(oMenu, oApp.Tr(Me, 129696412525177647, "Assortimenti"))

            xx_sel.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129696412525333890, "Seleziona"), "S", "N")
            xx_codart.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 129696412525490133, "Articolo"), 1, True)

            xx_fase.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129696412525646376, "Fase"), 2)

            ' Links the phase column to the article column of the same grid.
            xx_fase.ArtiPerFase = xx_codart

            ' Warehouse code is a whole number from 0 to 9999.
            xx_magaz.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129696412525802619, "Magazzino"), "0", 4, 0, 9999)

            xx_esist.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129696412525958862, "Esistenza"), oApp.FormatQta, 15)
            xx_prenot.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129696412526115105, "Prenotato"), oApp.FormatQta, 15)
            xx_ordin.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129696412526271348, "Ordinato"), oApp.FormatQta, 15)
            xx_impeg.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129696412526427591, "Impegnato"), oApp.FormatQta, 15)

            xx_daord.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129696412526583834, "Da ordinare"), oApp.FormatQta, 15)
            xx_forn.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129696412526740077, "Fornitore"), "0", 9, 0, 999999999)

            cbRiordina.NTSSetParam(oApp.Tr(Me, 129696412530489909, "Riordina da"))

            edAData.NTSSetParam(oMenu, oApp.Tr(Me, 129696412530802395, "A data"), False)
            edDaData.NTSSetParam(oMenu, oApp.Tr(Me, 129696412530958638, "Da data"), False)

            cbTipo.NTSSetParam(oApp.Tr(Me, 129696412531427367, "Tipo riassortimento"))

            ' Uses the same lookup table, 315, as the xx_stab grid column, so the store filter and
            ' the grid's store column share one code set.
            edNegozio.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129696412532208582, "Negozio"), 315)

            xx_desmaga.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129696487398402062, "Descr. magazzino"), 0, True)
            xx_desforn.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129696487399495756, "Descr. Fornitore"), 0, True)
            xx_stab.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129696487399651998, "Negozio"), 315)
            xx_desstab.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129696487399808240, "Descr. negozio"), 0, True)
            xx_taglia.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129696487399964482, "Taglia"), 3, True)
            xx_desart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129889874813080399, "Descr. articolo"), 0)

            ' Grid rows come only from GetArticoli, so the user may edit them but not add or
            ' remove them.
            grvAsso.NTSAllowDelete = False

            grvAsso.NTSAllowInsert = False

            ' Runs after all defaults are set, so a script can change any of them.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch Exception

            strError = GestError(Exception, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try


        InitControlsBeginEndInit(Me, True)

    End Sub

    ''' <summary>
    ''' Fills both combos with a single-letter code (val) and a display text (cod). The codes
    ''' "V"/"S" and "S"/"F" are the values tested in cbTipo_SelectedValueChanged, cmdCerca and
    ''' cmdElabora. This must run before the saved selections are applied in Load, since
    ''' SelectedValue needs a data source.
    ''' </summary>
    Public Overridable Sub CaricaCombo()

        Dim dt2 As New DataTable

        Try

            dt2.Columns.Add("val", GetType(System.String))
            dt2.Columns.Add("cod", GetType(System.String))
            Call dt2.Rows.Add("V", "al venduto del periodo")
            Call dt2.Rows.Add("S", "alla ricostituzione scorta")
            dt2.AcceptChanges()
            cbTipo.DataSource = dt2
            cbTipo.ValueMember = "val"
            cbTipo.DisplayMember = "cod"

            ' Each combo gets its own table, so changing one list cannot affect the other.
            dt2 = New DataTable

            dt2.Columns.Add("val", GetType(System.String))
            dt2.Columns.Add("cod", GetType(System.String))
            Call dt2.Rows.Add("S", "dalla sede centrale")
            Call dt2.Rows.Add("F", "dal fornitore indicato nell'articolo")
            dt2.AcceptChanges()
            cbRiordina.DataSource = dt2
            cbRiordina.ValueMember = "val"
            cbRiordina.DisplayMember = "cod"

        Catch Exception As Exception

            Dim strError As String
            strError = GestError(Exception, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Order matters: the controls are configured before the module checks, and the combos are
    ''' filled before their saved values are restored.
    ''' </summary>
    Public Overridable Sub FRMREGNOR_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim Exception As Exception
        Dim strError As String
        Dim ris As Integer = 0
        Dim dt As New DataTable

        Try

            InitControls()

            oCleGnor.strDittaCorrente = DittaCorrente

            ' Bit 4 of the extended module value drives both the entity's bModTco flag and whether
            ' the size column is shown.
            If (oCleGnor.ModuliExtDittaDitt(DittaCorrente) And 4) <> 0 Then
                oCleGnor.bModTco = True
                GctlSetVisEnab(xx_taglia, True)

            Else
                oCleGnor.bModTco = False
                Me.xx_taglia.Visible = False
            End If

            ' The form closes unless bit 2048 of the extended value or bit 2 of the base value is
            ' set. Example: extended 4, base 2 gives 4 And 2048 = 0 but 2 And 2 = 2, so loading
            ' continues.
            If (oCleGnor.ModuliExtDittaDitt(DittaCorrente) And 2048) = 0 And (oCleGnor.ModuliDittaDitt(DittaCorrente) And 2) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129802693902443776, "Il programma dei riassortimenti può essere avviato solo se si dispone del modulo 'Ordini'."))
                Me.Close()
                Exit Sub
            End If

            CaricaCombo()

            ' Restores the last choices, defaulting to "V" (sales of the period) and "S" (central
            ' office).
            cbTipo.SelectedValue = oMenu.GetSettingBus("BSREGNOR", "RECENT", ".", "TipoElaborazione", "V", ".", "V")
            cbRiordina.SelectedValue = oMenu.GetSettingBus("BSREGNOR", "RECENT", ".", "DocumentoRiordino", "S", ".", "S")

            oCleGnor.lCommessa = CLN__STD.NTSCInt(oMenu.GetSettingBus("BSREGNOR", "RECENT", ".", "CommessaPredefinita", "0", ".", "0"))

            ' Stored as "-1" or "0", the same strings FormClosing writes, and converted to Boolean
            ' on assignment.
            opDisponib.Checked = oMenu.GetSettingBus("BSREGNOR", "RECENT", ".", "Disponib", "-1", ".", "-1")
            ck0Negativi.Checked = oMenu.GetSettingBus("BSREGNOR", "RECENT", ".", "0Negativi", "0", ".", "0")
            ckLotto.Checked = oMenu.GetSettingBus("BSREGNOR", "RECENT", ".", "Lotto", "0", ".", "0")

            ' If this PC has an entry in TABREPC, its linked TABRERE record supplies the store
            ' code, and the store field is then locked. The same dt is reused, so after the second
            ' lookup it holds the TABRERE row.
            If oMenu.ValCodiceDb(oCleGnor.GetPcName(False), DittaCorrente, "TABREPC", "S", "", dt, "", "", "") = True Then

                If dt.Rows.Count > 0 Then

                    If oMenu.ValCodiceDb(CLN__STD.NTSCStr(dt.Rows(0)("tb_codrere")), DittaCorrente, "TABRERE", "N", "", dt, "", "", "") = True Then
                        edNegozio.Text = CLN__STD.NTSCStr(dt.Rows(0)("tb_codstab"))
                        edNegozio.Enabled = False
                    End If

                End If
            End If

            ' The default period is the seven days up to today. For example, if today is day 10,
            ' the range starts on day 3.
            edAData.Text = Now.ToShortDateString
            edDaData.Text = Now.AddDays(-7).ToShortDateString

            GctlSetRoules()

        Catch Exception

            strError = GestError(Exception, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Window and font changes run once, on first activation, after Load has finished.
    ''' </summary>
    Public Overridable Sub FRMREGNOR_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ActivatedFirst

        Try

            ImpostaMascheraRetail()
            ModificaMaschera()
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Booleans are written as "-1" or "0" so the next Load restores them as checked or unchecked.
    ''' </summary>
    Public Overridable Sub FRMREGNOR_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Try

            oMenu.SaveSettingBus("BSREGNOR", "RECENT", ".", "TipoElaborazione", cbTipo.SelectedValue, ".", "NS.", "NS.", "...")
            oMenu.SaveSettingBus("BSREGNOR", "RECENT", ".", "DocumentoRiordino", cbRiordina.SelectedValue, ".", "NS.", "NS.", "...")
            oMenu.SaveSettingBus("BSREGNOR", "RECENT", ".", "Disponib", CLN__STD.NTSCStr(IIf(opDisponib.Checked = True, "-1", "0")), ".", "NS.", "NS.", "...")
            oMenu.SaveSettingBus("BSREGNOR", "RECENT", ".", "0Negativi", CLN__STD.NTSCStr(IIf(ck0Negativi.Checked = True, "-1", "0")), ".", "NS.", "NS.", "...")
            oMenu.SaveSettingBus("BSREGNOR", "RECENT", ".", "Lotto", CLN__STD.NTSCStr(IIf(ckLotto.Checked = True, "-1", "0")), ".", "NS.", "NS.", "...")

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

#Region " Gestione Maschera retail "

    Public Overridable Sub ImpostaMascheraRetail()
        Dim strErrore As String
        Try

            ' Default "0": the title bar stays unless the option is set, and hiding it also
            ' maximizes the window.
            Dim bEliminaTitolo As Boolean = oMenu.GetSettingBus("BSREMENU", "OPZIONI", ".", "NascondiBarraTitolo", "0", ".", "0")
            If bEliminaTitolo = True Then
                Me.FormBorderStyle = FormBorderStyle.None
                Me.WindowState = FormWindowState.Maximized
            End If

            ' Default "-1": the window opens maximized unless the option is turned off.
            Dim bSempreTuttoSchermo As Boolean = oMenu.GetSettingBus("BSREMENU", "OPZIONI", ".", "SempreTuttoSchermo", "-1", ".", "-1")
            If bSempreTuttoSchermo = True Then
                Me.WindowState = FormWindowState.Maximized
            End If

        Catch ex As Exception
            strErrore = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Function ModificaMaschera() As Boolean
        Dim dDimFont As Decimal
        Dim strErrore As String
        Try

            ' The whole control tree is rewritten only when the saved size or family differs from
            ' the Tahoma 8.25 default.
            dDimFont = CLN__STD.NTSCDec(oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "DimFont", "8,25", ".", "8,25"))
            Dim strFont As String = oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "Font", "Tahoma", ".", "Tahoma")

            If dDimFont <> 8.25 Or strFont <> "Tahoma" Then
                ImpostaFont(Me, strFont, dDimFont)
            End If

        Catch ex As Exception
            strErrore = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Walks the control tree recursively, passing the original requested size down. Only one style
    ''' survives, chosen in the order bold, italic, strikeout, underline. Only controls at exactly
    ''' 8.25 take the new size. Input controls and the grid get the new family and size, while every
    ''' other control keeps its own size. Example: a 12 pt bold label becomes the new family, 12 pt,
    ''' bold.
    ''' </summary>
    Public Overridable Function ImpostaFont(ByVal oControl As Control, ByVal strFontName As String, ByVal dFont As Decimal) As Boolean
        Dim dimFont As Single
        Dim stileFont As FontStyle = Nothing
        Dim iFor As Integer
        Dim strErrore As String

        Try
            stileFont = FontStyle.Regular

            If oControl.Font.Bold = True Then
                stileFont = FontStyle.Bold
            ElseIf oControl.Font.Italic = True Then
                stileFont = FontStyle.Italic
            ElseIf oControl.Font.Strikeout = True Then
                stileFont = FontStyle.Strikeout
            ElseIf oControl.Font.Underline = True Then
                stileFont = FontStyle.Underline
            End If

            If oControl.Font.Size = 8.25 Then
                dimFont = Convert.ToSingle(dFont)
            Else
                dimFont = oControl.Font.Size
            End If

            If oControl.GetType.ToString = "SytaVan.NTSComboBox" Or _
               oControl.GetType.ToString = "SytaVan.NTSTextBoxNum" Or _
               oControl.GetType.ToString = "SytaVan.NTSTextBoxStr" Or _
               oControl.GetType.ToString = "SytaVan.NTSTextBoxData" Or _
               oControl.GetType.ToString = "SytaVan.NTSMemoBox" Then
                oControl.Font = New Font(strFontName, dimFont, stileFont)
            ElseIf oControl.GetType.ToString = "SytaVan.NTSGrid" Then
                ' For the grid, the new font goes on the row and header appearances of the main
                ' view, not on the control itself.
                CType(CType(oControl, SytaVan.NTSGrid).MainView, SytaVan.NTSGridView).Appearance.Row.Font = New Font(strFontName, dimFont, stileFont)
                CType(CType(oControl, SytaVan.NTSGrid).MainView, SytaVan.NTSGridView).Appearance.HeaderPanel.Font = New Font(strFontName, dimFont, stileFont)
            Else
                oControl.Font = New Font(strFontName, oControl.Font.Size, stileFont)
            End If

            For iFor = 0 To oControl.Controls.Count - 1
                ImpostaFont(oControl.Controls.Item(iFor), strFontName, dFont)
            Next

            Return True

        Catch ex As Exception

            strErrore = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

#End Region

#Region "Comportamento controlli"

    ''' <summary>
    ''' "0" means all stores. Any other code is looked up in TABSTAB, and an unknown code is
    ''' reported and reset to "0". The store's tb_tipoappr value can force and lock the reorder
    ''' source: "F" forces supplier, "T" forces central office.
    ''' </summary>
    Public Overridable Sub edNegozio_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edNegozio.ValidatedAndChanged

        Dim Exception As Exception
        Dim strError As String
        Dim dt As New DataTable
        Dim TipoOrdi As String

        Try

            If edNegozio.Text = "0" Then
                lbDesNegozio.Text = oApp.Tr(Me, 129696234814373653, "Tutti")
                GctlSetVisEnab(cbRiordina, False)
                Exit Sub
            End If

            If oMenu.ValCodiceDb(edNegozio.Text, DittaCorrente, "TABSTAB", "N", lbDesNegozio.Text, dt, "", "", "") = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129696233877678533, "Negozio inesistente"))
                edNegozio.Text = "0"
                Exit Sub
            End If

            ' dt holds the store row returned by the lookup just above.
            TipoOrdi = CLN__STD.NTSCStr(dt.Rows(0)("tb_tipoappr"))

            Select Case TipoOrdi

                Case "F"
                    cbRiordina.SelectedValue = "F"
                    cbRiordina.Enabled = False

                Case "T"

                    cbRiordina.SelectedValue = "S"
                    cbRiordina.Enabled = False

                Case Else
                    GctlSetVisEnab(cbRiordina, False)

            End Select

        Catch Exception

            strError = GestError(Exception, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' "V" (sales of the period) uses the date range. Any other value hides the dates and shows the
    ''' stock options instead.
    ''' </summary>
    Public Overridable Sub cbTipo_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTipo.SelectedValueChanged

        Dim Exception As Exception
        Dim strError As String

        Try

            If cbTipo.SelectedValue = "V" Then
                GctlSetVisEnab(edAData, True)
                GctlSetVisEnab(edDaData, True)
                GctlSetVisEnab(lbDaData, True)
                GctlSetVisEnab(lbAllaData, True)
                lbRiordinaPer.Visible = False
                opEsistenza.Visible = False
                opDisponib.Visible = False
                ckLotto.Visible = False
                ck0Negativi.Visible = False
            Else
                edAData.Visible = False
                edDaData.Visible = False
                lbDaData.Visible = False
                lbAllaData.Visible = False
                GctlSetVisEnab(lbRiordinaPer, True)
                GctlSetVisEnab(opEsistenza, True)
                GctlSetVisEnab(opDisponib, True)
                GctlSetVisEnab(ckLotto, True)
                GctlSetVisEnab(ck0Negativi, True)
            End If

        Catch Exception

            strError = GestError(Exception, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

#End Region

#Region "Comportamento pulsanti"

    ''' <summary>
    ''' strIn is cleared before the zoom, so closing the zoom without a choice leaves the previous
    ''' strWhere unchanged.
    ''' </summary>
    Public Overridable Sub cmdArticoli_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdArticoli.Click

        Dim infoZoom As New CLE__PATB

        Try

            infoZoom.bVisGriglia = False

            NTSZOOM.strIn = ""
            NTSZOOM.ZoomStrIn("ZOOMARTICO", DittaCorrente, infoZoom)

            If NTSZOOM.strIn <> "" Then oCleGnor.strWhere = NTSZOOM.strIn

        Catch Exception As Exception
            Dim strError As String = GestError(Exception, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Writes into the bound table, so the grid's check boxes update through dcAsso.
    ''' </summary>
    Public Overridable Sub cmdSeleziona_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSeleziona.Click

        Dim Exception As Exception
        Dim strError As String

        Try
            Dim iFor As Integer
            For iFor = 0 To dttAsso.Rows.Count - 1
                dttAsso.Rows(iFor).Item("xx_sel") = "S"
            Next

        Catch Exception

            strError = GestError(Exception, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub cmdDeseleziona_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDeseleziona.Click

        Dim Exception As Exception
        Dim strError As String

        Try
            Dim iFor As Integer
            For iFor = 0 To dttAsso.Rows.Count - 1
                dttAsso.Rows(iFor).Item("xx_sel") = "N"
            Next

        Catch Exception

            strError = GestError(Exception, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Needs an article filter first. If there is none, it offers the zoom and then calls itself to
    ''' run the check again.
    ''' </summary>
    Public Overridable Sub cmdCerca_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCerca.Click

        Dim Exception As Exception
        Dim strError As String

        Try

            If oCleGnor.strWhere.Trim = "" Then

                Dim ris As Boolean = (oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 129694715702720745, "Non sono stati selezionati articoli. Procedere ora con la selezione?")) = Windows.Forms.DialogResult.Yes)
                If ris = True Then
                    cmdArticoli_Click(Me, Nothing)
                    cmdCerca_Click(Me, Nothing)
                End If

                Exit Sub

            End If

            ' Store 0 means all stores. The dates are passed even when the type is "S".
            ' opEsistenza.Checked tells the entity to use stock on hand rather than availability.
            oCleGnor.GetArticoli(CLN__STD.NTSCInt(edNegozio.Text), cbRiordina.SelectedValue, cbTipo.SelectedValue, CLN__STD.NTSCDate(edDaData.Text), CLN__STD.NTSCDate(edAData.Text), dttAsso, opEsistenza.Checked, ckLotto.Checked, ck0Negativi.Checked)

            If dttAsso.Rows.Count = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129696266000880933, "Non sono stati trovati articoli da riassortire."))
                Exit Sub
            End If

            ' Rows are accepted before binding, so the only changes left afterwards are the user's
            ' own edits.
            dttAsso.AcceptChanges()
            dcAsso.DataSource = dttAsso
            grAsso.DataSource = dcAsso

        Catch Exception

            strError = GestError(Exception, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' ValidaLastControl commits a pending grid edit before the selection is checked. The reorder
    ''' source maps to a data type: "S" becomes "X", anything else "O". The dialog shares the
    ''' entity, which is how bDatiAnnullato reports a cancel. Generation gets a copy of the table.
    ''' On success, the search is run again to refresh the grid.
    ''' </summary>
    Public Overridable Sub cmdElabora_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdElabora.Click

        Dim FormDati As FRMREDATI = Nothing
        Dim strErrore As String
        Dim ControllaDate As Boolean = True
        Dim strRiordinaPer As String = ""

        Try

            ValidaLastControl()
            dttAsso.AcceptChanges()

            If dttAsso.Rows.Count = 0 OrElse dttAsso.Select("xx_sel = 'S'").Length = 0 Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129733393614439130, "Attenzione!" & vbCrLf & "Non esistono articoli selezionati." & vbCrLf & "Riassortimento non possibile."))
                Exit Sub
            End If

            oCleGnor.strDatiTipo = IIf(cbRiordina.SelectedValue = "S", "X", "O").ToString

            '-----------form parametri
            FormDati = NTSNewFormModal("FRMREDATI")
            FormDati.InitEntity(oCleGnor)

            FormDati.Init(oMenu, Nothing, DittaCorrente, Nothing)
            FormDati.lNegozio = CLN__STD.NTSCInt(edNegozio.Text)
            FormDati.strRiordina = cbRiordina.SelectedValue
            FormDati.ShowDialog()

            If oCleGnor.bDatiAnnullato = True Then
                Exit Sub
            End If

            If oCleGnor.GeneraAssortimento(cbTipo.SelectedValue, FormDati.cbTipoOrd.SelectedValue, dttAsso.Copy) = True Then

                cmdCerca_Click(Me, Nothing)
                oApp.MsgBoxInfo(oApp.Tr(Me, 129697085543253604, "Generazione completata."))

            End If

        Catch Exception As Exception
            strErrore = GestError(Exception, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' The modal dialog is disposed here whether generation succeeds, is cancelled or
            ' fails.
            If FormDati IsNot Nothing Then
                FormDati.Dispose()
            End If
            FormDati = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Closing through this button still raises FormClosing, so the options are saved.
    ''' </summary>
    Public Overridable Sub cmdEsci_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEsci.Click

        Try

            Me.Close()

        Catch ex As Exception

            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

#End Region

End Class
