' Shows a read-only grid of detail rows that an entity object loads for one company. Callers first
' run Init, which builds the controls and picks the company. They must then call InitEntity before
' the form loads, because Load reads oCleStaa. On load, InitControls configures the toolbar and
' columns. Then the entity's DettApri fills dsDett, and its "TABELLA" table is bound through
' dcDett to the grid. Closing the form disposes both data objects.
Imports SytaVan.CLN__STD
Imports DevExpress.XtraBars.ItemClickEventArgs

Public Class FRMCSDET1
    Inherits FRM__CHIL

    ''' <summary>
    ''' Set only by InitEntity; Load calls its DettApri, so it must be assigned before the form is
    ''' shown.
    ''' </summary>
    Public oCleStaa As CLECSSTAA
    Public oCallParams As CLE__CLDP

    ''' <summary>
    ''' Filled by the entity in DettApri; only its "TABELLA" table reaches the grid, via dcDett.
    ''' </summary>
    Public dsDett As New DataSet
    Public dcDett As New BindingSource
    Public dttDett As DataTable = Nothing
    Public dtrDett As DataRow() = Nothing

    ''' <summary>
    ''' Runs InitializeComponent, so no control exists until this is called; it always returns True.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Me.oMenu = Menu
        Me.oApp = Me.oMenu.App
        Me.oCallParams = Param
        ' An empty Ditta means the company comes from the application object instead.
        If Ditta <> "" Then
            Me.DittaCorrente = Ditta
        Else
            Me.DittaCorrente = Me.oApp.Ditta
        End If
        Me.GctlTipoDoc = ""
        Me.InitializeComponent()
        ' The designer size becomes the floor, so the form can grow but never shrink below its
        ' built layout.
        Me.MinimumSize = Me.Size
        Return True
    End Function

    Public Overridable Sub InitControls()
        Dim ex As Exception
        Dim sError As String
        ' Paired with the True call at the end, which still runs when setup throws because the
        ' error is caught in between.
        Call Me.InitControlsBeginEndInit(Me, False)
        Try
            ' Glyph loading has its own handler, so a missing image file leaves that button
            ' without a picture but the column setup still runs.
            Try
                Me.tlbZoom.GlyphPath = Me.oApp.ChildImageDir & "\zoom.gif"
                Me.tlbStrumenti.GlyphPath = Me.oApp.ChildImageDir & "\options.gif"
                Me.tlbGuida.GlyphPath = Me.oApp.ChildImageDir & "\help.gif"
                Me.tlbEsci.GlyphPath = Me.oApp.ChildImageDir & "\exit.gif"
            Catch ex
            End Try
            Me.tlbMain.NTSSetToolTip()
            Me.grvDett.NTSSetParam(oMenu, oApp.Tr(Me, 128788386634737149, "Dettaglio"))
            Me.codditt.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459707951846424, "codditt"), 0, True)
            Me.apd_codattp.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459707952002879, "apd_codattp"), "0", 9, 0, 999999999)
            Me.apd_riga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459707952159334, "Riga"), "0", 4, 0, 9999)
            Me.apd_tiporiga.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459707952315789, "Tipo riga"), 0, True)
            Me.apd_tipoadde.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459707952472244, "Tipo addebito"), 0, True)
            Me.apd_quant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459707952628699, "Quantità"), "#,##0.00", 15)
            Me.apd_prezzo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459707952785154, "Costo un."), "#,##0.00", 15)
            Me.apd_valore.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459707952941609, "Valore"), "#,##0.00", 15)
            Me.apd_quantfa.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459707953098064, "Qtà fatt."), "#,##0.00", 15)
            Me.apd_prezzofa.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459707953254519, "Prezzo fatt."), "#,##0.00", 15)
            Me.apd_valorefa.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459707953410974, "Valore fatt."), "#,##0.00", 15)
            Me.apd_contoca.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459707953567429, "Conto CA"), "0", 9, 0, 999999999)
            Me.ac_descr1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459707953723884, "Descr. conto CA"), 0, True)
            Me.apd_codlavo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459707953880339, "Lavorazione"), "0", 4, 0, 9999)
            Me.tb_deslavo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459707954036794, "Descr. lavorazione"), 0, True)
            Me.ar_unmis.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459707954193249, "U.M."), 0, True)
            Me.apd_codart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459707954349704, "Articolo"), 0, True)
            Me.ar_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459707954506159, "Descr. articolo"), 0, True)
            ' All editing is switched off and the grid disabled, so the rows are view-only.
            Me.grvDett.NTSAllowInsert = False
            Me.grvDett.NTSAllowUpdate = False
            Me.grvDett.NTSAllowDelete = False
            Me.grvDett.Enabled = False
            ' The script hook runs after the defaults above, so it can change any of them.
            Call Me.NTSScriptExec("InitControls", Me, Nothing)
        Catch ex
            sError = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Call Me.InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overridable Sub InitEntity(ByRef cleStaa As CLECSSTAA)
        oCleStaa = cleStaa
        ' Remote events raised by the entity are routed to GestisciEventiEntity for this form.
        AddHandler Me.oCleStaa.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    Public Overridable Sub FRMCSDET1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Controls are configured before data is bound, so the column settings exist when the
            ' grid receives rows.
            Me.InitControls()
            ' When DettApri returns False the form closes at once and no binding happens.
            If Not oCleStaa.DettApri(DittaCorrente, dsDett) Then Me.Close() : Exit Sub
            Me.dcDett.DataSource = dsDett.Tables("TABELLA")
            Me.grDett.DataSource = dcDett
            GctlSetRoules()
            ' The cursor is reset on both the success and the error path.
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim sErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRMCSDET1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Errors while disposing are swallowed so closing always completes.
            dcDett.Dispose()
            dsDett.Dispose()
        Catch
        End Try
    End Sub

    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim ctl As Control = Nothing
        Dim patb As New CLE__PATB
        Try
            ctl = Me.NTSFindControlForZoom()
            ' The zoom only runs when a control for zooming is found; otherwise the click does
            ' nothing.
            If ctl Is Nothing Then
                Exit Sub
            End If
            Call Me.NTSCallStandardZoom()
        Catch ex As Exception
            Dim sError As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Help is reached by sending an F1 keystroke, so the usual F1 handling runs as if the user
        ' pressed it.
        System.Windows.Forms.SendKeys.Send("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        ' Closing raises FormClosed, which releases dcDett and dsDett.
        Me.Close()
    End Sub

End Class
