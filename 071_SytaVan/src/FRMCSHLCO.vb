' Shows a read-only grid of the rows that the entity's HlcoApri loads into the NNMATRCOM table,
' with header labels for the account, article and serial number. The caller runs Init first, which
' builds the controls and picks the company. It then calls InitEntity, because Load reads
' oCleHlma. Load configures the controls, fills the labels, loads the DataSet and binds it to the
' grid through dcHlco. Closing the form disposes the binding source and the DataSet.
Imports SytaVan.CLN__STD
Partial Public Class FRMCSHLCO
    Inherits FRM__CHIL

    ''' <summary>
    ''' Set by InitEntity; Load dereferences it, so it must be set before the form is shown.
    ''' </summary>
    Public oCleHlma As CLECSHLMA

    Public oCallParams As CLE__CLDP
    Public dsHlco As New DataSet
    Public dcHlco As New BindingSource
    Public dttHlco As DataTable = Nothing
    Public dtrHlco() As DataRow = Nothing

    ''' <summary>
    ''' An empty Ditta falls back to oApp.Ditta. Controls exist only after InitializeComponent runs
    ''' here, and the designer size becomes the minimum size, so the form can never shrink below it.
    ''' The function always returns True.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Init = True
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        If Ditta <> "" Then DittaCorrente = Ditta Else DittaCorrente = oApp.Ditta
        GctlTipoDoc = ""
        Me.InitializeComponent()
        Me.MinimumSize = Me.Size
    End Function

    Public Overridable Sub InitControls()
        InitControlsBeginEndInit(Me, False)
        Try
            ' Missing glyph images are ignored, so the rest of the setup still runs.
            Try
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch ex As Exception
            End Try
            tlbMain.NTSSetToolTip()

            grvHlco.NTSSetParam(oMenu, oApp.Tr(Me, 129428640039174707, "Composizione impianto"))
            codditt.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129428646557435027, "codditt"), 12, False)
            rlc_codart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129428646557591667, "Cod. articolo"), CodartMaxLen, False)
            rlc_matric.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129428646557748307, "Matricola"), 30, False)
            rlc_riga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129428646557904947, "Riga progr."), "#,##0.00", 15)
            rlc_codfigl.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 129428646558061587, "Cod. art. figlio"), 1, True)
            rlc_desart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129428646558218227, "Descr. figlio"), 40, True)
            rlc_quant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129428646558374867, "Qta del figlio"), "#,##0.00", 15)
            rlc_matricf.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129428646558531507, "Matr. del figlio"), 30, True)
            rlc_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129428646558688147, "Note"), 0, True)
            rlc_ultagg.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129428646558844787, "Data agg."), False)
            rlc_opnome.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129428646559001427, "Nome operat."), 20, False)

            ' The grid is locked against every edit and disabled, so the composition can only be
            ' viewed.
            grvHlco.NTSAllowDelete = False
            grvHlco.NTSAllowInsert = False
            grvHlco.NTSAllowUpdate = False
            grvHlco.Enabled = False

            ' The script hook runs after all standard setup, so scripts can override it.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overridable Sub InitEntity(ByRef cleHlma As CLECSHLMA)
        oCleHlma = cleHlma
        AddHandler oCleHlma.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    Public Overridable Sub FRMCSHLCO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The same buffer receives the description from both lookups, one after the other.
        Dim strConto As String = ""
        Try
            InitControls()

            ' A zero account means no account is linked. If the lookup fails, the label keeps its
            ' designer text.
            If oCleHlma.lHlcoConto <> 0 Then
                If oMenu.ValCodiceDb(NTSCStr(oCleHlma.lHlcoConto), DittaCorrente, "ANAGRA", "N", strConto, Nothing, "", "", "") Then lbConto.Text = " CONTO: '" & NTSCStr(oCleHlma.lHlcoConto) & "' - " & strConto
            Else
                lbConto.Text = " (Nessun conto associato a questa matricola)"
            End If

            If oMenu.ValCodiceDb(NTSCStr(oCleHlma.strHlcoCodart), DittaCorrente, "ARTICO", "S", strConto, Nothing, "", "", "") Then lbCodart.Text = " ARTICOLO: '" & oCleHlma.strHlcoCodart & "' - " & strConto
            lbMatric.Text = " MATRICOLA: '" & oCleHlma.strHlcoMatric & "'"

            ' When loading fails, the form closes before any binding happens.
            If Not oCleHlma.HlcoApri(DittaCorrente, dsHlco) Then Me.Close() : Exit Sub

            ' The table name must match the one HlcoApri fills, otherwise the grid binds to
            ' Nothing.
            dcHlco.DataSource = dsHlco.Tables("NNMATRCOM")
            grHlco.DataSource = dcHlco

            Me.GctlSetRoules()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRMCSHLCO_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Errors during disposal are swallowed, so closing never raises.
            dcHlco.Dispose()
            dsHlco.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Simulates an F1 keypress, so the button and the key share the same help handling.
        SendKeys.Send("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Me.Close()
    End Sub
End Class
