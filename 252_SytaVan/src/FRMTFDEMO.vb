' A read-only grid of account movements that lets the user open either the general-ledger
' registration or the account's due dates in another child program. Init stores the menu,
' application, call parameters and company, then builds the designer controls. InitEntity hooks
' the entity's RemoteEvent to GestisciEventiEntity. On Load the grid columns are set up and then
' bound, sorted, to the DataSet table named DEMO. The toolbar handlers read the current grid row,
' build a semicolon-separated parameter string and pass it to oMenu.RunChild. On close, the
' binding objects are disposed and the entity handler is removed.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports SytaVan.CLN__STD
Imports SytaVan.CLNFRMWRK
Imports SytaVan.CLNFORMS
Imports SytaVan.CLN_SYSTEM
Imports DevExpress.XtraGrid
Imports SytaVan.MNG__GRID

Public Class FRMTFDEMO
    Inherits FRM__CHIL

    ''' <summary>
    ''' Set by InitEntity; its RemoteEvent stays wired to GestisciEventiEntity until FormClosed
    ''' removes the handler.
    ''' </summary>
    Public oCleStte As CLETFSTTE
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Holds the DEMO table shown in the grid; dcDemo sits between it and grPngr, and both are
    ''' disposed when the form closes.
    ''' </summary>
    Public dsDemo As New DataSet
    Public dcDemo As New BindingSource()
    Public nTipoStampa As Integer = 0

    '-----------------------------------------------------------------------------------------------------
    ' Inizializzazione variabili del FORM
    '-----------------------------------------------------------------------------------------------------
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, _
                         Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        ' Init must run before InitControls and Load, since both use oMenu and oApp from here.
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        ' An empty Ditta falls back to the application's company, and DittaCorrente is the company
        ' passed to every child program opened from the toolbar.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""
        InitializeComponent()
        ' Set after InitializeComponent so the form cannot shrink below its designed layout.
        Me.MinimumSize = Me.Size
        Return True
    End Function


    ''' <summary>
    ''' Collega l'entity e i suoi eventi
    ''' </summary>
    Public Overridable Function InitEntity(ByRef CleStte As CLETFSTTE) As Boolean
        ' On an exception the error is reported through GestError and the function ends without a
        ' Return, so it yields False.
        Try
            oCleStte = CleStte
            AddHandler oCleStte.RemoteEvent, AddressOf GestisciEventiEntity
            Return True
        Catch ex As Exception
            Dim sSException As String = GestError(ex, _
                                    Me, _
                                    "", _
                                    oApp.InfoError, _
                                    oApp.ErrorLogFile, _
                                    True)
        End Try

    End Function

    ''' <summary>
    ''' Inizializza tutti i controlli
    ''' </summary>
    Public Overridable Sub InitControls()
        ' The False and True calls bracket the whole setup; the closing call sits outside the Try
        ' so it still runs after an error.
        InitControlsBeginEndInit(Me, False)
        Try
            ' Missing glyph files are ignored so that toolbar images cannot stop the rest of the
            ' setup.
            Try
                tlbApri.GlyphPath = oApp.ChildImageDir & "\open.gif"
                tlbVisScad.GlyphPath = oApp.ChildImageDir & "\prngrid.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch ex As Exception
            End Try

            tlbMain.NTSSetToolTip()

            ' Lookup for the origin column: the stored code goes in "cod" and the label shown goes
            ' in "val". The toolbar handlers test the codes S, A and X.
            Dim dtCombo As New DataTable()
            dtCombo.Columns.Add("cod", GetType(String))
            dtCombo.Columns.Add("val", GetType(String))
            dtCombo.Rows.Add(New Object() {"S", "Scadenza"})
            dtCombo.Rows.Add(New Object() {"P", "Prima nota"})
            dtCombo.Rows.Add(New Object() {"A", "Ripresa saldo"})
            dtCombo.Rows.Add(New Object() {"X", "Movim. previsto"})
            dtCombo.AcceptChanges()

            grvPngr.NTSSetParam(oMenu, oApp.Tr(Me, 128230022697645308, "Dettaglio movimenti"))

            xx_tipo.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129634007456044922, "Origine"), dtCombo, "val", "cod")
            xx_datreg.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129634007471240234, "Data registrzione"), False)
            xx_conto.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129634007482285156, "Conto"), 3)
            xx_desconto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129634007491640625, "Descrizione conto"), 0, True)
            xx_importo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129634007500683594, "Importo"), oApp.FormatImporti, 15)
            xx_causale.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129634007511884766, "Causale"), 86)
            xx_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129634007520205078, "Descrizione causale"), 0, True)

            xx_datregcg.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129634816668710937, "Data registrzione in CG"), False)
            xx_numregcg.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129634816807587891, "Num. reg. CG"), "0", 9)
            xx_datscad.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129832976683764979, "Data scadenza"), False)

            ' The grid only displays rows; no rows can be inserted and the view is disabled.
            grvPngr.NTSAllowInsert = False
            grvPngr.Enabled = False

            ' The script hook runs after the built-in setup, so it sees and can alter the
            ' configured columns.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            Dim sSException As String = GestError(ex, _
                                    Me, _
                                    "", _
                                    oApp.InfoError, _
                                    oApp.ErrorLogFile, _
                                    True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub


    Public Overridable Sub FRMTFDEMO_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Columns are configured before any data is bound to the grid.
            InitControls()

            Cursor = Cursors.WaitCursor
            ' DataSet.Tables returns Nothing when no table is named DEMO, which leaves the grid
            ' empty.
            dcDemo.DataSource = dsDemo.Tables("DEMO")
            dsDemo.AcceptChanges()
            ' Rows are ordered by registration date, then origin, account and causal.
            dcDemo.Sort = "xx_datreg, xx_tipo, xx_conto, xx_causale"
            grPngr.DataSource = dcDemo
            grvPngr.EnableColumnSortFilter(True)
            GctlSetRoules()
            Cursor = Cursors.Default
        Catch ex As Exception
            ' Restores the cursor that was set before the failure.
            Cursor = Cursors.Default
            Dim sSException As String = GestError(ex, _
                                    Me, _
                                    "", _
                                    oApp.InfoError, _
                                    oApp.ErrorLogFile, _
                                    True)
        End Try
    End Sub

    Public Overridable Sub FRMTFDEMO_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'pulizia memorie

        Try
            ' Any exception here is swallowed, including the one raised when InitEntity never ran
            ' and oCleStte is still Nothing.
            dcDemo.Dispose()
            dsDemo.Dispose()
            RemoveHandler oCleStte.RemoteEvent, AddressOf GestisciEventiEntity
        Catch ex As Exception
        End Try
    End Sub

    Public Overridable Sub tlbApri_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApri.ItemClick
        Try
            ' With no current row, an error message is shown and nothing is opened.
            If grvPngr.NTSGetCurrentDataRow() Is Nothing Then
                If grvPngr.NTSGetCurrentDataRow() Is Nothing Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129634035647695312, "Selezionare prima una riga nella griglia"))
                    Exit Sub
                End If
            End If

            ' Balance carry-overs (A) and planned movements (X) have no registration to open, so
            ' only S and P rows go on.
            If NTSCStr(grvPngr.NTSGetCurrentDataRow()("xx_tipo")) = "A" Or NTSCStr(grvPngr.NTSGetCurrentDataRow()("xx_tipo")) = "X" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129634934250673828, "Non possono essere aperti movimenti previsti o riprese saldi"))
                Exit Sub
            End If

            ' Built as "APRI;" + the CG registration date in the culture's short date form + ";" +
            ' the number padded to six digits. For example, number 42 gives "000042". Numbers
            ' longer than six digits are not cut.
            Dim paramaux As String = "APRI;" & NTSCDate(grvPngr.NTSGetCurrentDataRow()("xx_datregcg")).ToShortDateString & ";" & NTSCInt(grvPngr.NTSGetCurrentDataRow()("xx_numregcg")).ToString("000000")

            ' Opens BSCGPRIN with class CLSCGPRIN for the current company, handing it paramaux.
            oMenu.RunChild( _
                    "BSCGPRIN", _
                    "CLSCGPRIN", _
                    "", _
                    DittaCorrente, _
                    "", _
                    "", _
                    Nothing, _
                    paramaux, _
                    True, _
                    True)

        Catch ex As Exception
            Dim sSException As String = GestError(ex, _
                                    Me, _
                                    "", _
                                    oApp.InfoError, _
                                    oApp.ErrorLogFile, _
                                    True)
        End Try
    End Sub

    Public Overridable Sub tlbVisScad_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbVisScad.ItemClick
        Try
            If grvPngr.NTSGetCurrentDataRow() Is Nothing Then
                If grvPngr.NTSGetCurrentDataRow() Is Nothing Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 130367522112638666, "Selezionare prima una riga nella griglia di tipo scadenza"))
                    Exit Sub
                End If
            End If

            ' Due dates can only be opened from rows of origin S.
            If NTSCStr(grvPngr.NTSGetCurrentDataRow()("xx_tipo")) <> "S" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130367522421362741, "Selezionare prima una riga nella griglia di tipo scadenza"))
                Exit Sub
            End If

            ' The account is padded to nine digits, so 12345 becomes "000012345". It is followed
            ' by the fixed flags E and N, a date range from the code's hard-coded bounds converted
            ' with IntSetDate, and a closing N flag.
            Dim paramaux As String = "APRI;BNTFSTTE;" & NTSCInt(grvPngr.NTSGetCurrentDataRow()("xx_conto")).ToString("000000000") & ";E;N;" & _
                                        IntSetDate("01/01/1900") & ";" & _
                                        IntSetDate("31/12/2099") & ";" & _
                                         "N;"

            ' Opens BSCGSCAD with class CLSCGSCAD for the current company, passing the account and
            ' range built above.
            oMenu.RunChild( _
                    "BSCGSCAD", _
                    "CLSCGSCAD", _
                    "", _
                    DittaCorrente, _
                    "", _
                    "", _
                    Nothing, _
                    paramaux, _
                    True, _
                    True)

        Catch ex As Exception
            Dim sSException As String = GestError(ex, _
                                    Me, _
                                    "", _
                                    oApp.InfoError, _
                                    oApp.ErrorLogFile, _
                                    True)
        End Try
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        ' Closing raises FormClosed, which disposes the data objects and detaches the entity
        ' event.
        Me.Close()
    End Sub
End Class
