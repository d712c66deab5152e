' Runs an editing window for the BUDVEN budget table. Init creates and initialises the CLETEBUVE
' entity, and Load sets up the grid columns and starts in state 0 with no data shown. New or Open
' shows the FRMTESEBV selection dialog on the shared entity; ApriBUDVEN then loads the dataset,
' the grid is bound through dcBuve and the form moves to state 2. The grid, the toolbar and both
' detail buttons call Salva before moving on, so edits reach the entity one row at a time. The
' detail buttons switch the entity's strTabella to BUDVEND or BUDVENP, lend it to a modal form and
' always set it back to BUDVEN, while pnForm's visibility is the open-budget flag that Salva,
' SelezionaDati and the Escape key test.
Partial Public Class FRMTEBUVE
    Inherits FRM__CHIL

#Region "Variabili Entity"
    ''' <summary>
    ''' Created in Init and handed through InitEntity to each dialog opened here; its strTabella and
    ''' key fields are set before each dialog and read back after it, so the dialogs and this form
    ''' work on one shared state.
    ''' </summary>
    Public oCleBuve As CLETEBUVE
#End Region

#Region "Variabili Form"
    ''' <summary>
    ''' Holds the Param passed to Init.
    ''' </summary>
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Taken from the entity after ApriBUDVEN; it stays Nothing until a budget is first opened in
    ''' SelezionaDati.
    ''' </summary>
    Public dsBuve As DataSet
    ''' <summary>
    ''' Binds the BUDVEN table to the grid; its Position is used as the row index into
    ''' dsBuve.Tables("BUDVEN").Rows, and its Position and Filter are passed to the entity's
    ''' Ripristina.
    ''' </summary>
    Public dcBuve As New BindingSource
    ' ----------------------------
    Private Moduli_P As Integer = 8388656
    ''' <summary>
    ''' These Moduli values are fixed here and returned unchanged by the read-only properties below.
    ''' </summary>
    Private ModuliExt_P As Integer = 2048
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    ' ------------------------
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
#End Region

#Region "Apertura"
    ''' <summary>The designer's InitializeComponent runs in Init, not here (its controls are built once).</summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Must run before the form is shown: it sets oMenu and oApp, which every other method uses,
    ''' builds the designer controls and creates the entity; a False result means the entity could
    ''' not be created or initialised.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, _
                         ByRef Param As CLE__CLDP, _
                         Optional ByVal Ditta As String = "", _
                         Optional ByRef SharedControls As CLE__EVNT = Nothing _
                         ) As Boolean
        Const PROCEDURE_NAME As String = "Init"
        Dim strError As String

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' An empty Ditta falls back to oApp.Ditta, so callers may leave it out.
        If Not Ditta = "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""

        InitializeComponent()
        ' The designed size becomes the minimum, so the window can grow but not shrink below its
        ' layout.
        MinimumSize = Size

        ' The entity class is created by name through NTSIstanziaDll with oApp.ServerDir and
        ' oApp.NetDir; on failure strErr is shown between bars and Init stops before any handler
        ' is attached.
        Dim Entity As Object
        Dim strErr As String = ""
        ' Dichiaro il tipo dell'entità
        If Not NTSIstanziaDll(oApp.ServerDir, _
                              oApp.NetDir, _
                              "BNTEBUVE", _
                              "BETEBUVE", _
                              Entity, _
                              strErr, _
                              False, _
                              "", _
                              "") Then

            oApp.MsgBoxErr(oApp.Tr(Me, 129748303727724917, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
            Return False
        End If
        ' The cast throws if the created object is not a CLETEBUVE.
        oCleBuve = CType(Entity, CLETEBUVE)

        ' The remoting flag comes from the menu for this entity name, and the same strRemoteServer
        ' and strRemotePort variables are passed to the entity's Init below.
        bRemoting = Menu.Remoting("BNTEBUVE", strRemoteServer, strRemotePort)
        ' The handler is attached before the entity's Init, so any event raised during that Init
        ' already reaches GestisciEventiEntity.
        AddHandler oCleBuve.RemoteEvent, AddressOf GestisciEventiEntity

        ' Inizializza l'entita
        If Not oCleBuve.Init(oApp _
                        , oScript _
                        , oMenu.oCleComm _
                        , "BUDVEN" _
                        , bRemoting _
                        , strRemoteServer _
                        , strRemotePort) Then
            Return False
        End If

        Return True
    End Function
#End Region

#Region "Controls"
    ' Initcontrols
    Public Overridable Sub InitControls()
        Const PROCEDURE_NAME As String = "InitControls"
        Dim strError As String

        ' The closing InitControlsBeginEndInit call sits after the Try, so it runs even when setup
        ' below throws and GestError reports it.
        InitControlsBeginEndInit(Me, False)

        ' icone barra strumenti (menu contestuali) -----------------
        Dim dtLoc As New DataTable
        Try
            ' Icon paths are set in their own Try, so an error while assigning any icon is ignored
            ' and the column setup still runs.
            Try
                tlbNuovo.GlyphPath = oApp.ChildImageDir & "\new.gif"
                tlbApri.GlyphPath = oApp.ChildImageDir & "\open.gif"
                tlbSalva.GlyphPath = oApp.ChildImageDir & "\restore.gif"
                tlbCancella.GlyphPath = oApp.ChildImageDir & "\delete.gif"
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbRecordNuovo.GlyphPath = oApp.ChildImageDir & "\recnew.gif"
                tlbRecordSalva.GlyphPath = oApp.ChildImageDir & "\recagg.gif"
                tlbRecordRipristina.GlyphPath = oApp.ChildImageDir & "\recrestore.gif"
                tlbRecordCancella.GlyphPath = oApp.ChildImageDir & "\recdelete.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch ex As Exception
            End Try

            tlbMain.NTSSetToolTip()

            ' Lookup table for bv_mese: cod holds the month number 1 to 12 as text and val the
            ' month name, and both columns are passed to NTSSetParamCMB below.
            dtLoc.Columns.Add("cod", GetType(String))
            dtLoc.Columns.Add("val", GetType(String))

            dtLoc.Rows.Add(New Object() {"1", "Gennaio"})
            dtLoc.Rows.Add(New Object() {"2", "Febbraio"})
            dtLoc.Rows.Add(New Object() {"3", "Marzo"})
            dtLoc.Rows.Add(New Object() {"4", "Aprile"})
            dtLoc.Rows.Add(New Object() {"5", "Maggio"})
            dtLoc.Rows.Add(New Object() {"6", "Giugno"})
            dtLoc.Rows.Add(New Object() {"7", "Luglio"})
            dtLoc.Rows.Add(New Object() {"8", "Agosto"})
            dtLoc.Rows.Add(New Object() {"9", "Settembre"})
            dtLoc.Rows.Add(New Object() {"10", "Ottobre"})
            dtLoc.Rows.Add(New Object() {"11", "Novembre"})
            dtLoc.Rows.Add(New Object() {"12", "Dicembre"})

            ' Marks the twelve rows as unchanged before the table is handed to the combo.
            dtLoc.AcceptChanges()

            grvBuve.NTSSetParam(oMenu, oApp.Tr(Me, 129551261250625000, "Budget vendite"))

            codditt.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129551261254062500, "Ditta"), 12, False)
            bv_tipork.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129551261250937500, "Tipo"), 1, False)
            bv_anno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129551261253906250, "Anno"), "0", 4)
            bv_magaz.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129551261253125000, "Magazzino"), 200)
            xx_magaz.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129551266434178566, "Descrizione magazzino"), 0, True)
            bv_codage.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129748307673839537, "Agente"), 69)
            xx_codage.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129748307788256042, "Descrizione agente"), 0, True)
            bv_codcfam.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 129748308076792262, "Famiglia"), 99, False)
            xx_codcfam.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129748308360123737, "Descrizione famiglia"), 0, True)
            bv_conto.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129551261251093750, "Conto"), 3)
            xx_conto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129749811687869978, "Descrizione Conto"), 0, True)
            bv_codgmer.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129748309820557607, "Gruppo"), 173)
            xx_codgmer.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129748309949885267, "Descrizione gruppo"), 0, True)
            bv_mese.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129551261251406250, "Mese"), dtLoc, "val", "cod")
            bv_settim.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129750065120692654, "Settimana"), "0", 2, 0, 99)
            ' Quantities use three decimals and values two, both with thousands separators, as the
            ' format strings show.
            bv_qtaini.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129551261251875000, "Quantità iniziale"), "#,##0.000", 15)
            bv_valini.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129551261252031250, "Valore iniziale"), "#,##0.00", 15)
            bv_qtarev.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129551261252343750, "Quantità revisionata"), "#,##0.000", 15)
            bv_valrev.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129748311076658852, "Valore revisionato"), "#,##0.00", 15)

            ' Scripts registered for InitControls run last, after all the standard column setup
            ' above.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overridable Sub FRMTEBUVE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Const PROCEDURE_NAME As String = "FRMTEBUVE_Load"
        Dim strError As String

        Try
            InitControls()
            ' The NListinoPrezziProposti option, defaulting to "1", is converted by NTSCInt and
            ' stored on the entity.
            oCleBuve.nNListPrezziProposti = NTSCInt(oMenu.GetSettingBus("BSTEBUVE", "OPZIONI", ".", "NListinoPrezziProposti", "1", " ", "1"))
            ' Starts with no budget loaded: pnForm hidden and every save, delete and row button
            ' disabled.
            SetStato(0)
            GctlSetRoules()

        Catch ex As Exception
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub FRMTEBUVE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Const PROCEDURE_NAME As String = "FRMTEBUVE_KeyDown"
        Dim strError As String

        Try
            ' Only a bare Escape counts; with Ctrl, Alt or Shift held the key is ignored.
            If e.KeyCode = Keys.Escape And Not e.Control And Not e.Alt And Not e.Shift Then
                ' Escape closes the form only while no budget is shown; with a budget open it does
                ' nothing here, and closing through tlbEsci saves first.
                If Not pnForm.Visible Then
                    Close()
                End If
            End If
        Catch ex As Exception
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub FRMTEBUVE_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Const PROCEDURE_NAME As String = "FRMTEBUVE_FormClosed"
        Dim strError As String

        Try
            ' dsBuve is Nothing when no budget was ever opened; the empty Catch absorbs that,
            ' after dcBuve has already been disposed.
            dcBuve.Dispose()
            dsBuve.Dispose()
        Catch
        End Try
    End Sub

#End Region

#Region "ToolBar"
    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Const PROCEDURE_NAME As String = "tbrNuovo_ItemClick"
        Dim strError As String

        Try
            ' True sets bSebvNew on the entity before the selection dialog opens; tlbApri passes
            ' False.
            SelezionaDati(True)

        Catch ex As Exception
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub tlbApri_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApri.ItemClick
        Const PROCEDURE_NAME As String = "tlbApri_ItemClick"
        Dim strError As String

        Try
            SelezionaDati(False)

        Catch ex As Exception
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub


    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Const PROCEDURE_NAME As String = "tlbSalva_ItemClick"
        Dim strError As String

        Try
            ' A failed or cancelled save keeps the budget open; on success SetStato(0) hides the
            ' panel and returns to the start state.
            If Not Salva() Then Exit Sub

            SetStato(0)

        Catch ex As Exception
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Const PROCEDURE_NAME As String = "tlbCancella_ItemClick"
        Dim strError As String

        Try
            ' Any answer other than No goes on to delete.
            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 129749840967560004, _
                                                  "Attenzione!" & vbCrLf & _
                                                  "Confermare la cancellazione delle righe di budget visualizzate?")) = DialogResult.No Then
                Exit Sub
            End If

            ' The whole dataset is passed, so every row loaded for the current selection goes to
            ' CancellaBUDVEN; only a True result returns the form to state 0.
            If Not oCleBuve.CancellaBUDVEN(dsBuve) Then Exit Sub
            SetStato(0)

        Catch ex As Exception
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Const PROCEDURE_NAME As String = "tlbZoom_ItemClick"
        Dim strError As String
        Dim cleParam As New CLE__PATB

        Try
            ' Only the bv_conto column gets its own zoom; every other column uses the standard
            ' one.
            If grvBuve.FocusedColumn.Name = "bv_conto" Then
                ' The zoom is seeded with the cell's current editing value, and strTipo "C",
                ' bVisGriglia and bTipoProposto are set before ZoomStrIn runs for the current
                ' Ditta.
                SetFastZoom(NTSCStr(grvBuve.EditingValue), cleParam)
                NTSZOOM.strIn = NTSCStr(grvBuve.EditingValue)
                cleParam.bVisGriglia = True
                cleParam.strTipo = "C"
                cleParam.bTipoProposto = True
                NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, cleParam)
                ' The cell is written only when the zoom returned a different code, so a zoom
                ' closed without a new choice leaves the row untouched.
                If NTSZOOM.strIn <> NTSCStr(grvBuve.EditingValue) Then
                    grvBuve.SetFocusedValue(NTSZOOM.strIn)
                End If
            Else
                NTSCallStandardZoom()
            End If

        Catch ex As Exception
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub tlbRecordNuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordNuovo.ItemClick
        Const PROCEDURE_NAME As String = "tlbRecordNuovo_ItemClick"
        Dim strError As String

        Try
            grvBuve.NTSNuovo("")

        Catch ex As Exception
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub tlbRecordSalva_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordSalva.ItemClick
        Const PROCEDURE_NAME As String = "tlbRecordSalva_ItemClick"
        Dim strError As String

        Try
            ' Unlike tlbSalva, the result is ignored and the form stays in state 2, so editing
            ' continues after the row is saved.
            Salva()

        Catch ex As Exception
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub tlbRecordRipristina_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordRipristina.ItemClick
        Const PROCEDURE_NAME As String = "tlbRecordRipristina_ItemClick"
        Dim strError As String

        Try
            ' When the grid's Before step returns False nothing is restored; otherwise Ripristina
            ' gets dcBuve's position and filter, and then the grid's After step runs.
            If Not grvBuve.NTSRipristinaRigaCorrenteBefore(dcBuve, True) Then Exit Sub

            oCleBuve.Ripristina(dcBuve.Position, dcBuve.Filter)
            grvBuve.NTSRipristinaRigaCorrenteAfter()

        Catch ex As Exception
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub tlbRecordCancella_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordCancella.ItemClick
        Const PROCEDURE_NAME As String = "tlbRecordCancella_ItemClick"
        Dim strError As String

        Try
            ' Nothing to delete when no row has focus.
            If grvBuve.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            ' Detail rows are removed after the grid row, using the copy of it (state and stored
            ' key included) that the grid hands back, and Salva(True) then persists both.
            Dim drDel As DataRow = Nothing

            If Not grvBuve.NTSDeleteRigaCorrente(dcBuve, True, drDel) Then Exit Sub

            oCleBuve.CancellaBUDVENDeP(drDel)

            oCleBuve.Salva(True)

        Catch ex As Exception
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        Const PROCEDURE_NAME As String = "tlbGuida_ItemClick"
        Dim strError As String

        Try
            ' Help is reached by simulating an F1 keystroke, so the form's own F1 handling
            ' applies.
            SendKeys.Send("{F1}")

        Catch ex As Exception
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Const PROCEDURE_NAME As String = "tlbEsci_ItemClick"
        Dim strError As String

        Try
            ' Pending row changes are saved first and a False result keeps the form open; with no
            ' budget shown Salva returns True at once, so the form closes directly.
            If Not Salva() Then Exit Sub

            Close()

        Catch ex As Exception
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

#End Region

#Region "Eventi Grid"
    Public Overridable Sub grvBuve_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvBuve.NTSBeforeRowUpdate
        Const PROCEDURE_NAME As String = "grvBuve_NTSBeforeRowUpdate"
        Dim strError As String

        Try
            ' Every row update runs a full Salva; a False result sets Allow to False so the grid
            ' does not accept the row update.
            If Not Salva() Then
                e.Allow = False
                Exit Sub
            End If

        Catch ex As Exception
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub grvBuve_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvBuve.NTSFocusedRowChanged
        Const PROCEDURE_NAME As String = "grvBuve_NTSFocusedRowChanged"
        Dim strError As String
        ' Stays True only when none of the dimensions chosen in the selection has a value in the
        ' focused row.
        Dim bEntrato As Boolean = True

        Try

            ' Example: with bSebvMagaz True and bv_magaz 5 in the row, bEntrato becomes False;
            ' with bv_magaz 0 and no other chosen key filled it stays True. VB's Or and And do not
            ' short-circuit, so every cell read here runs.
            If (oCleBuve.bSebvMagaz And NTSCInt(grvBuve.GetFocusedRowCellValue(bv_magaz)) <> 0) Or _
            (oCleBuve.bSebvCodage And NTSCInt(grvBuve.GetFocusedRowCellValue(bv_codage)) <> 0) Or _
            (oCleBuve.bSebvCodcfam And Not NTSCStr(grvBuve.GetFocusedRowCellValue(bv_codcfam)).Trim = "") Or _
            (oCleBuve.bSebvConto And NTSCInt(grvBuve.GetFocusedRowCellValue(bv_conto)) <> 0) Or _
            (oCleBuve.bSebvCodgmer And NTSCInt(grvBuve.GetFocusedRowCellValue(bv_codgmer)) <> 0) Then
                bEntrato = False
            End If
            ' Both period columns are disabled first; the Select below then hands the one matching
            ' strSebvTipo to GctlSetVisEnab, and only when bEntrato is True.
            bv_mese.Enabled = False
            bv_settim.Enabled = False
            Select Case oCleBuve.strSebvTipo
                Case "M"
                    If bEntrato Then
                        GctlSetVisEnab(bv_mese, False)
                    Else
                        bv_mese.Enabled = False
                    End If
                Case "S"
                    If bEntrato Then
                        GctlSetVisEnab(bv_settim, False)
                    Else
                        bv_settim.Enabled = False
                    End If
            End Select

            ' Each key column is disabled once the focused row holds a value for it (nonzero
            ' number or non-blank text), and an empty key goes to GctlSetVisEnab; unlike bEntrato
            ' above, these checks ignore the bSebv flags.
            If Not NTSCInt(grvBuve.GetFocusedRowCellValue(bv_magaz)) = 0 Then
                bv_magaz.Enabled = False
            Else
                GctlSetVisEnab(bv_magaz, False)
            End If
            If Not NTSCInt(grvBuve.GetFocusedRowCellValue(bv_codage)) = 0 Then
                bv_codage.Enabled = False
            Else
                GctlSetVisEnab(bv_codage, False)
            End If
            If Not NTSCStr(grvBuve.GetFocusedRowCellValue(bv_codcfam)).Trim = "" Then
                bv_codcfam.Enabled = False
            Else
                GctlSetVisEnab(bv_codcfam, False)
            End If
            If Not NTSCInt(grvBuve.GetFocusedRowCellValue(bv_conto)) = 0 Then
                bv_conto.Enabled = False
            Else
                GctlSetVisEnab(bv_conto, False)
            End If
            If Not NTSCInt(grvBuve.GetFocusedRowCellValue(bv_codgmer)) = 0 Then
                bv_codgmer.Enabled = False
            Else
                GctlSetVisEnab(bv_codgmer, False)
            End If

        Catch ex As Exception
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub cmdArticoli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdArticoli.Click
        Const PROCEDURE_NAME As String = "cmdArticoli_Click"
        Dim strError As String
        Dim cleParam_loc As New CLE__CLDP
        Dim oFrmVenditeDettaglio As FRMTEBUVD = Nothing
        Dim dt As New DataTable
        Dim dr As DataRow

        Try
            ' The current row is saved before the detail opens; if Salva returns False the detail
            ' is not shown.
            If Not Salva() Then
                Exit Sub
            End If

            If grvBuve.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            ' The row at dcBuve.Position in the BUDVEN table supplies the key fields copied onto
            ' the entity, which is then handed to the detail form.
            dr = dsBuve.Tables("BUDVEN").Rows(dcBuve.Position)
            oCleBuve.nMese = NTSCInt(dr("bv_mese"))
            oCleBuve.nSettim = NTSCInt(dr("bv_settim"))
            oCleBuve.nMagaz = NTSCInt(dr("bv_magaz"))
            oCleBuve.nCodage = NTSCInt(dr("bv_codage"))
            oCleBuve.strCodcfam = NTSCStr(dr("bv_codcfam"))
            oCleBuve.lConto = NTSCInt(dr("bv_conto"))
            oCleBuve.nCodgmer = NTSCInt(dr("bv_codgmer"))
            dr = Nothing

            ' The entity works on BUDVEND while the modal detail form uses it and is set back to
            ' BUDVEN before ValoriDettagli; Finally sets it again if anything throws.
            oCleBuve.strTabella = "BUDVEND"

            oFrmVenditeDettaglio = NTSNewFormModal("FRMTEBUVD")

            oFrmVenditeDettaglio.Init(oMenu, cleParam_loc, DittaCorrente, Nothing)
            oFrmVenditeDettaglio.InitEntity(oCleBuve)
            oFrmVenditeDettaglio.ShowDialog()

            oCleBuve.strTabella = "BUDVEN"

            ' The first row of dt supplies the Tot* columns compared below; a False result ends
            ' here with the grid row unchanged.
            If Not oCleBuve.ValoriDettagli(dt) Then Exit Sub

            dr = dsBuve.Tables("BUDVEN").Rows(dcBuve.Position)

            ' Prompts only when any of the four totals differs from the row. Example: Totqtaini
            ' 120 against bv_qtaini 100 asks; No exits, Yes copies all four totals into the row.
            ' When all four match no prompt appears and the same values are written back.
            If NTSCDec(dt.Rows(0)("Totqtaini")) <> NTSCDec(dr("bv_qtaini")) Or _
               NTSCDec(dt.Rows(0)("Totvalini")) <> NTSCDec(dr("bv_valini")) Or _
               NTSCDec(dt.Rows(0)("Totqtarev")) <> NTSCDec(dr("bv_qtarev")) Or _
               NTSCDec(dt.Rows(0)("Totvalrev")) <> NTSCDec(dr("bv_valrev")) Then

                If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 129750814362055615, _
                                                      "Attenzione!" & vbCrLf & _
                                                      "I valori a preventivo e/o a revisione, della riga corrente, non corrispondono a quelli nel dettaglio." & vbCrLf & _
                                                      "Aggiornare i campi?")) = DialogResult.No Then
                    Exit Sub
                End If
            End If
            dr = Nothing

            grvBuve.NTSGetCurrentDataRow.Item("bv_qtaini") = NTSCDec(dt.Rows(0)("Totqtaini"))
            grvBuve.NTSGetCurrentDataRow.Item("bv_valini") = NTSCDec(dt.Rows(0)("Totvalini"))
            grvBuve.NTSGetCurrentDataRow.Item("bv_qtarev") = NTSCDec(dt.Rows(0)("Totqtarev"))
            grvBuve.NTSGetCurrentDataRow.Item("bv_valrev") = NTSCDec(dt.Rows(0)("Totvalrev"))

            ' The updated row is saved at once; the result is not checked.
            Salva()

        Catch ex As Exception
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            ' Cleanup runs on every path, including the early Exit Sub branches: the modal form is
            ' disposed, the entity returns to BUDVEN, dt is released and the grid regains focus.
            If Not oFrmVenditeDettaglio Is Nothing Then
                oFrmVenditeDettaglio.Dispose()
            End If
            oFrmVenditeDettaglio = Nothing
            oCleBuve.strTabella = "BUDVEN"
            dt.Clear()
            dt.Dispose()

            grvBuve.Focus()

        End Try
    End Sub

    Public Overridable Sub cmdPagamenti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPagamenti.Click
        Const PROCEDURE_NAME As String = "cmdPagamenti_Click"
        Dim strError As String
        Dim cleParam_loc As New CLE__CLDP
        Dim oFrmPagamentiDettaglio As FRMTEBUVP = Nothing
        Dim dr As DataRow

        Try
            ' Same steps as cmdArticoli up to the dialog, but with BUDVENP and no totals brought
            ' back into the row.
            If Not Salva() Then
                Exit Sub
            End If

            If grvBuve.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            dr = dsBuve.Tables("BUDVEN").Rows(dcBuve.Position)
            oCleBuve.nMese = NTSCInt(dr("bv_mese"))
            oCleBuve.nSettim = NTSCInt(dr("bv_settim"))
            oCleBuve.nMagaz = NTSCInt(dr("bv_magaz"))
            oCleBuve.nCodage = NTSCInt(dr("bv_codage"))
            oCleBuve.strCodcfam = NTSCStr(dr("bv_codcfam"))
            oCleBuve.lConto = NTSCInt(dr("bv_conto"))
            oCleBuve.nCodgmer = NTSCInt(dr("bv_codgmer"))
            dr = Nothing

            ' The table is restored to BUDVEN in Finally, so an error in the dialog still leaves
            ' the entity on BUDVEN.
            oCleBuve.strTabella = "BUDVENP"

            oFrmPagamentiDettaglio = NTSNewFormModal("FRMTEBUVP")

            oFrmPagamentiDettaglio.Init(oMenu, cleParam_loc, DittaCorrente, Nothing)
            oFrmPagamentiDettaglio.InitEntity(oCleBuve)
            oFrmPagamentiDettaglio.ShowDialog()

        Catch ex As Exception
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            If Not oFrmPagamentiDettaglio Is Nothing Then
                oFrmPagamentiDettaglio.Dispose()
            End If
            oFrmPagamentiDettaglio = Nothing
            oCleBuve.strTabella = "BUDVEN"

        End Try
    End Sub
#End Region

#Region "Functions"
    ''' <summary>
    ''' Returns True when the form may move on: no budget open, row saved, the grid answered No
    ''' (Ripristina is called) or the grid answered Abort. It returns False on Cancel, on a failed
    ''' check or save, and when an exception reaches the Catch, since the function then ends without
    ''' a Return and yields the Boolean default.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Const PROCEDURE_NAME As String = "Salva"
        Dim strError As String

        Try
            If Not pnForm.Visible Then
                Return True
            End If

            ValidaLastControl()

            ' NTSSalvaRigaCorrente gets dcBuve and the entity's RecordIsChanged; its MsgBoxResult
            ' picks the branch below.
            Select Case grvBuve.NTSSalvaRigaCorrente(dcBuve, oCleBuve.RecordIsChanged, False)
                Case MsgBoxResult.Yes
                    ' GctlControllaOutNotEqual runs before the entity save; a False from either
                    ' stops here with False.
                    If Not GctlControllaOutNotEqual() Then Return False
                    If Not oCleBuve.Salva(False) Then Return False

                Case MsgBoxResult.No
                    ' Ripristina gets the current position and filter, and Salva still returns
                    ' True.
                    oCleBuve.Ripristina(dcBuve.Position, dcBuve.Filter)

                Case MsgBoxResult.Cancel
                    Return False

                ' Abort takes no action and Salva returns True.
                Case MsgBoxResult.Abort

            End Select

            Return True

        Catch ex As Exception
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Function

    Public Overridable Sub SelezionaDati(ByVal bNuovo As Boolean)
        Const PROCEDURE_NAME As String = "SelezionaDati"
        Dim strError As String
        Dim cleParam As New CLE__CLDP
        Dim oFrmSelezione As FRMTESEBV = Nothing

        Try
            ' Ignored while a budget is open; tlbSalva and tlbCancella are the paths shown here
            ' that return to state 0.
            If pnForm.Visible Then Exit Sub

            oCleBuve.bSebvNew = bNuovo

            ' The selection dialog works on the same entity; a True bSebvAnnullato after it closes
            ' ends here with nothing loaded.
            oFrmSelezione = NTSNewFormModal("FRMTESEBV")
            oFrmSelezione.Init(oMenu, cleParam, DittaCorrente, Nothing)
            oFrmSelezione.InitEntity(oCleBuve)
            oFrmSelezione.ShowDialog()

            If oCleBuve.bSebvAnnullato Then Exit Sub

            ' strTabella is reset to BUDVEN before loading, whatever a dialog left in it.
            oCleBuve.strTabella = "BUDVEN"
            If Not oCleBuve.ApriBUDVEN() Then Exit Sub

            ' The grid is bound to the entity's dataset; AcceptChanges on the dataset and again on
            ' the table, with bHasChanges False, makes the loaded rows count as unchanged.
            dsBuve = oCleBuve.ds
            dcBuve.DataSource = dsBuve.Tables("BUDVEN")
            dsBuve.AcceptChanges()
            grBuve.DataSource = dcBuve
            dsBuve.Tables("BUDVEN").AcceptChanges()
            oCleBuve.bHasChanges = False

            ' Any strSebvTipo other than "M" is labelled Settimanale here; SetStato(2) then sets
            ' the same labels for "M" and "S".
            lbTipobudget.Text = IIf(oCleBuve.strSebvTipo = "M", "Mensile", "Settimanale").ToString
            lbAnno.Text = (oCleBuve.nSebvAnno).ToString
            SetStato(2)
            ' Columns are arranged for the chosen period type and dimensions after SetStato(2) has
            ' made the panel visible.
            SettaColonneGriglia()

        Catch ex As Exception
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            If Not oFrmSelezione Is Nothing Then
                oFrmSelezione.Dispose()
            End If
            oFrmSelezione = Nothing

        End Try
    End Sub

    Public Overridable Sub SettaColonneGriglia()
        Const PROCEDURE_NAME As String = "SettaColonneGriglia"
        Dim strError As String

        Try
            ' Only one period column is shown: bv_mese for "M" and bv_settim for "S"; any other
            ' value changes neither.
            Select Case oCleBuve.strSebvTipo
                Case "M"
                    bv_settim.Visible = False
                    GctlSetVisEnab(bv_mese, True)

                Case "S"
                    bv_mese.Visible = False
                    GctlSetVisEnab(bv_settim, True)

            End Select

            ' Each dimension shows its key column and its xx_ description column together, or
            ' hides both, following its bSebv flag.
            If oCleBuve.bSebvMagaz Then
                GctlSetVisEnab(bv_magaz, True)
                GctlSetVisEnab(xx_magaz, True)
            Else
                bv_magaz.Visible = False
                xx_magaz.Visible = False
            End If

            If oCleBuve.bSebvCodage Then
                GctlSetVisEnab(bv_codage, True)
                GctlSetVisEnab(xx_codage, True)
            Else
                bv_codage.Visible = False
                xx_codage.Visible = False
            End If

            If oCleBuve.bSebvCodcfam Then
                GctlSetVisEnab(bv_codcfam, True)
                GctlSetVisEnab(xx_codcfam, True)
            Else
                bv_codcfam.Visible = False
                xx_codcfam.Visible = False
            End If

            If oCleBuve.bSebvConto Then
                GctlSetVisEnab(bv_conto, True)
                GctlSetVisEnab(xx_conto, True)
            Else
                bv_conto.Visible = False
                xx_conto.Visible = False
            End If

            If oCleBuve.bSebvCodgmer Then
                GctlSetVisEnab(bv_codgmer, True)
                GctlSetVisEnab(xx_codgmer, True)
            Else
                bv_codgmer.Visible = False
                xx_codgmer.Visible = False
            End If

            grBuve.Focus()
            ' Focus goes to the first chosen key in the order magaz, codage, codcfam, conto;
            ' bv_codgmer is not in this chain, so when it is the only dimension the focused column
            ' is left as it was.
            If oCleBuve.bSebvMagaz Then
                grvBuve.FocusedColumn = bv_magaz
            ElseIf oCleBuve.bSebvCodage Then
                grvBuve.FocusedColumn = bv_codage
            ElseIf oCleBuve.bSebvCodcfam Then
                grvBuve.FocusedColumn = bv_codcfam
            ElseIf oCleBuve.bSebvConto Then
                grvBuve.FocusedColumn = bv_conto
            End If

        Catch ex As Exception
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub


#End Region

#Region "Stato Maschera"
    ''' <summary>
    ''' Handles two states, 0 for no budget shown and 2 for a budget open; any other value changes
    ''' nothing.
    ''' </summary>
    Public Overridable Sub SetStato(ByVal nStato As Integer)
        Const PROCEDURE_NAME As String = "SetStato"
        Dim strError As String

        Try
            Select Case nStato
                Case 0
                    ' State 0 leaves only New and Open to GctlSetVisEnab and disables every save,
                    ' delete and row button.
                    pnForm.Visible = False
                    GctlSetVisEnab(tlbNuovo, False)
                    GctlSetVisEnab(tlbApri, False)
                    tlbSalva.Enabled = False
                    tlbCancella.Enabled = False
                    tlbRecordNuovo.Enabled = False
                    tlbRecordSalva.Enabled = False
                    tlbRecordRipristina.Enabled = False
                    tlbRecordCancella.Enabled = False

                Case 2
                    ' State 2 reverses it: New and Open are disabled while a budget is open, and
                    ' the panel and editing buttons go to GctlSetVisEnab.
                    tlbNuovo.Enabled = False
                    tlbApri.Enabled = False
                    GctlSetVisEnab(pnForm, True)
                    GctlSetVisEnab(tlbSalva, False)
                    GctlSetVisEnab(tlbCancella, False)
                    GctlSetVisEnab(tlbRecordNuovo, False)
                    GctlSetVisEnab(tlbRecordSalva, False)
                    GctlSetVisEnab(tlbRecordRipristina, False)
                    GctlSetVisEnab(tlbRecordCancella, False)

                    ' Labels are refreshed from the entity; a tipo other than "M" or "S" keeps the
                    ' previous text.
                    Select Case oCleBuve.strSebvTipo
                        Case "M"
                            lbTipobudget.Text = "Mensile"

                        Case "S"
                            lbTipobudget.Text = "Settimanale"

                    End Select

                    lbAnno.Text = (oCleBuve.nSebvAnno).ToString
            End Select

        Catch ex As Exception
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub
#End Region


End Class
