' A child form that shows the company's warehouse records in a grid and lets the user insert,
' edit, delete, restore, look up related codes and print them. Init must run first: it stores the
' menu and application, picks the company and creates the CLEMGMAGA entity that owns all data
' work. Load then sets up the controls, asks the entity to fill dsMaga, and binds table TABMAGA
' through dcMaga to the grid. Salva is the shared gate: closing, row updates, printing and exit
' all call it, and a False result stops the action. The entity, dsMaga and dcMaga are shared state
' across all handlers.
Partial Public Class FRMMGMAGA
    Inherits SytaVan.FRM__CHIL

#Region " Declarations "

    ''' <summary>
    ''' Each of the six Moduli* properties only returns its backing field, and no code in this class
    ''' assigns those fields, so they keep their initializer values.
    ''' </summary>
    Public ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property
    Private Moduli_P As Integer = 36
    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property
    Private ModuliExt_P As Integer = 4096
    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property
    Private ModuliSup_P As Integer = 0
    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property
    Private ModuliSupExt_P As Integer = 0
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property
    Private ModuliPtn_P As Integer = 0
    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property
    Private ModuliPtnExt_P As Integer = 0

    ''' <summary>
    ''' Set in Init from the object NTSIstanziaDll hands back. Loading, saving, restoring and
    ''' deleting rows all go through it.
    ''' </summary>
    Public oCleMaga As CLEMGMAGA
    ''' <summary>
    ''' Holds the caller's parameters, which Load reads. The tb_dubicaz zoom branch replaces it with
    ''' a new object so it can exchange values with the child form.
    ''' </summary>
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Filled by oCleMaga.Apri in Load. It is disposed on FormClosed together with dcMaga.
    ''' </summary>
    Public dsMaga As DataSet
    ''' <summary>
    ''' Binds table TABMAGA to grMaga. Its Position and Filter are passed to oCleMaga.Ripristina, so
    ''' they must match the grid's current view.
    ''' </summary>
    Public dcMaga As New BindingSource

#End Region

#Region " Form "

    ''' <summary>
    ''' Returns False if the entity cannot be created or initialised, and then the form should not
    ''' be shown. An empty Ditta falls back to oApp.Ditta. InitializeComponent runs here, so
    ''' MinimumSize is set only after the designer has sized the form.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        If Not Ditta = "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""
        InitializeComponent()
        ' Stops the user from shrinking the form below its designed size.
        Me.MinimumSize = Me.Size
        Dim strErr As String = ""
        Dim oError As Object = Nothing
        ' On success the created entity object comes back through the oError argument, and strErr
        ' carries the message shown if creation fails.
        If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, _
                    "BNMGMAGA", "BEMGMAGA", oError, strErr, False, "", "") Then
            oApp.MsgBoxErr(oApp.Tr(Me, 127791222114375000, "ERRORE in fase di creazione Entity:" & ControlChars.CrLf + "|" + strErr + "|"))
            Return False
        End If
        oCleMaga = oError
        ' Fills strRemoteServer and strRemotePort, which the entity Init call below needs.
        bRemoting = Menu.Remoting("BNMGMAGA", strRemoteServer, strRemotePort)
        ' The handler is attached before oCleMaga.Init, so events the entity raises during Init
        ' already reach GestisciEventiEntity.
        AddHandler oCleMaga.RemoteEvent, AddressOf Me.GestisciEventiEntity
        If Not oCleMaga.Init(oApp, oScript, oMenu.oCleComm, "TABMAGA", bRemoting, strRemoteServer, strRemotePort) Then Return False
        Return True
    End Function

    ''' <summary>
    ''' The whole setup runs between InitControlsBeginEndInit(Me, False) and (Me, True). The closing
    ''' call sits after the outer Try, so it runs even when a step fails and the error is logged.
    ''' Glyph loading has its own empty Catch, so a missing image does not stop the rest of the
    ''' configuration.
    ''' </summary>
    Public Overridable Sub InitControls()
        Me.InitControlsBeginEndInit(Me, False)
        Try
            Try
                tlbNuovo.GlyphPath = oApp.ChildImageDir & "\new.gif"
                tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
                tlbCancella.GlyphPath = oApp.ChildImageDir & "\delete.gif"
                tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                tlbStampa.GlyphPath = oApp.ChildImageDir & "\print.gif"
                tlbStampaVideo.GlyphPath = oApp.ChildImageDir & "\prnscreen.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch ex As Exception

            End Try
            tlbMain.NTSSetToolTip()
            ' Lookup table for the tb_flclavo combo: column cod is the stored value, and column
            ' val is the text shown. The own-warehouse entry is stored as a single space, not as
            ' an empty string.
            Dim dtb As New DataTable
            dtb.Columns.Add("cod", GetType(String))
            dtb.Columns.Add("val", GetType(String))
            dtb.Rows.Add(New Object() {" ", "Propria"})
            dtb.Rows.Add(New Object() {"C", "Altrui"})
            dtb.Rows.Add(New Object() {"F", "Propria presso terzi"})
            dtb.Rows.Add(New Object() {"X", "Altrui presso terzi"})
            dtb.AcceptChanges()
            '**************************************
            '*** INSERIRE QUI LE MODIFICHE AL FORM
            '**************************************
            grvMaga.NTSSetParam(oMenu, oApp.Tr(Me, 128230023168975422, "Griglia Magazzini/depositi/terzisti"))

            tb_codmaga.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128230023169131595, "Codice magazzino"), 200) 'tb_codmaga
            tb_desmaga.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230023169287768, "Descrizione magazzino"), 50, False) 'tb_desmaga
            tb_flclavo.NTSSetParamCMB(oMenu, oApp.Tr(Me, 128230023169443941, "Tipo magazzino"), dtb, "val", "cod") 'tb_flclavo
            tb_magconto.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128230023169756287, "Conto C/F"), 5) 'tb_magconto
            xx_magconto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230023169912460, "Denomin. conto"), 30) 'xx_magconto
            tb_appscmin.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128230023170068633, "Appl. punto riord."), "S", "N") 'tb_appscmin
            tb_datacs.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128230023170224806, "Data ultimo agg. registro conto lavoro"), True) 'tb_datacs
            tb_progr.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230023170224996, "Numero progressivo agg. registro conto lavoro"), "0", 8, 0, 99999999) 'tb_progr
            tb_consmrp.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128230023170380979, "Considera MRP"), "S", "N") 'tb_consmrp
            tb_magass.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128230023170537152, "Magazzino assimilato"), 200) 'tb_magass
            xx_magass.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230023170693325, "Descrizione magazzino assimilato"), 30) 'xx_magass
            tb_gescl.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128230023170849498, "Gestione c/to lavoro"), "S", "N") 'tb_gescl
            tb_coddest.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128230023171005671, "Destinazione diversa"), 8) 'tb_coddest
            ' Ties the destination field to the C/F account control. The grid zoom for tb_coddest
            ' likewise passes the row's tb_magconto as lContoCF.
            tb_coddest.CliePerDestdiv = tb_magconto
            xx_coddest.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230023171161844, "Descrizione destinazione diversa"), 30) 'xx_coddest
            tb_applotti.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128230023171318017, "Appl. polit. riord."), "S", "N") 'tb_applotti
            tb_codstab.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128788179580244324, "Stabilimento"), 315) 'tb_codstab
            tb_gestubi.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128788179580556828, "Gest. ubicazioni dinamiche"), "S", "N") 'tb_gestubi
            tb_dubicaz.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128788179580713080, "Ubic. din. di default"), 18, False) 'tb_dubicaz
            tb_gestmat.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128788179580869332, "Gest. matricole"), "S", "N") 'tb_gestmat
            tb_gestlot.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128788179581181836, "Gest. lotti"), "S", "N") 'tb_gestlot
            tb_dubicst.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128788179581494340, "Ubic. di stock"), 18, False) 'tb_dubicst
            tb_dubicpr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128788179581650592, "Ubic. di produzione"), 18, False) 'tb_dubicpr
            tb_dubicri.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128788179581806844, "Ubic. di ricevimento"), 18, False) 'tb_dubicri
            tb_dubicus.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128788179581963096, "Ubic. di uscita"), 18, False) 'tb_dubicus
            xx_desstab.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128788180693227320, "Desc. stabilimento"), 0, True)
            tb_dlottox.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128788215307850863, "Lotto di default"), 50, True)
            tb_dmatric.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128788215307538357, "Matricola di default"), 30, False)
            tb_webvis.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130415263711381874, "Magazzino visibile dall'applicazione esterna"), "S", "N")

            '********
            'ZOOM
            tb_codmaga.NTSSetParamZoom("")
            '********
            '********
            'SETREQUIRED
            tb_codmaga.NTSSetRichiesto()
            ' Code and description are the only fields marked as required.
            tb_desmaga.NTSSetRichiesto()
            '********
            'AUTORIZZAZIONI
            tb_dubicaz.NTSForzaVisZoom = CBool(oCleMaga.ModuliSupDittaDitt(DittaCorrente) And 4)
            '********
            Me.NTSScriptExec("InitControls", Me, Nothing)


        Catch ex As Exception
            Dim strMsgCom As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Me.InitControlsBeginEndInit(Me, True)
    End Sub

    ''' <summary>
    ''' The order matters here. Controls are configured first, then the plant code is handed to the
    ''' entity before Apri, then the data is bound, and only then are the caller's positioning,
    ''' new-row and filter requests applied to the bound rows.
    ''' </summary>
    Public Sub FRMMGMAGA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim lIdxPos As Integer
        Try
            InitControls()
            If Not oCallParams Is Nothing Then
                ' A positive dPar1 is stored as lCodStab before Apri runs, so the entity already
                ' holds it when it opens the data. For example, dPar1 = 3 sets lCodStab = 3.
                If oCallParams.dPar1 > 0 Then oCleMaga.lCodStab = CLN__STD.NTSCInt(oCallParams.dPar1)
            End If
            ' If Apri fails the form closes at once, and none of the binding below takes place.
            If Not oCleMaga.Apri(DittaCorrente, dsMaga) Then
                Me.Close()
                Return
            End If
            dcMaga.DataSource = dsMaga.Tables("TABMAGA")
            ' Accepting changes right after the load means freshly read rows do not count as
            ' modified.
            dsMaga.AcceptChanges()
            grMaga.DataSource = dcMaga
            If CBool(4 And oMenu.ModuliSupDittaDitt(DittaCorrente)) Then
                oCleMaga.bModRME = True
            Else
                oCleMaga.bModRME = False
            End If
            Me.GctlSetRoules()
            If Not oCallParams Is Nothing Then
                ' The first five characters select the action. "NUOV;" starts a new row, but only
                ' if the grid allows inserts. Any other value is read as a code from character 6
                ' on: "xxxx;12" searches tb_codmaga for "12". When Find returns -1 the position
                ' stays where it was.
                If Microsoft.VisualBasic.Left(oCallParams.strParam, 5) = "NUOV;" Then
                    If grvMaga.NTSAllowInsert Then grvMaga.NTSNuovo("")
                ElseIf Not Mid$(oCallParams.strParam, 6) = "" Then
                    lIdxPos = dcMaga.Find("tb_codmaga", Mid$(oCallParams.strParam, 6))
                    If lIdxPos >= 0 Then dcMaga.Position = lIdxPos
                End If
                ' The filter is applied after positioning. For example, dPar1 = 3 gives the filter
                ' "tb_codstab = 3", so only that plant's rows stay visible.
                If oCallParams.dPar1 > 0 Then dcMaga.Filter = "tb_codstab = " & oCallParams.dPar1
            End If
            ' The Then branch is empty on purpose: tb_webvis stays visible only when that module
            ' bit is set and FRIENDLY is off, and in every other case it is hidden.
            If (oMenu.ModuliSupDittaDitt(DittaCorrente) And 4194304) <> 0 And Not CLN__STD.FRIENDLY Then
            Else
                tb_webvis.Visible = False
            End If
            ' In FRIENDLY mode all reorder, work-account, plant, location, serial-number and lot
            ' fields are hidden. Only the basic warehouse fields remain.
            If CLN__STD.FRIENDLY Then
                tb_appscmin.Visible = False
                tb_consmrp.Visible = False
                tb_magass.Visible = False
                xx_magass.Visible = False
                tb_gescl.Visible = False
                tb_applotti.Visible = False
                tb_datacs.Visible = False
                tb_progr.Visible = False
                tb_codstab.Visible = False
                xx_desstab.Visible = False
                tb_gestubi.Visible = False
                tb_dubicaz.Visible = False
                tb_gestmat.Visible = False
                tb_dmatric.Visible = False
                tb_gestlot.Visible = False
                tb_dlottox.Visible = False
                tb_dubicst.Visible = False
                tb_dubicpr.Visible = False
                tb_dubicri.Visible = False
                tb_dubicus.Visible = False
            End If
        Catch ex As Exception
            Dim strMsgCom As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Closing is cancelled whenever Salva returns False. That includes an exception inside Salva,
    ''' because its Catch falls through and the function then returns the default False.
    ''' </summary>
    Public Sub FRMMGMAGA_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Dim strMsgCom As String
        Try
            If Not Salva() Then e.Cancel = True
        Catch ex As Exception
            strMsgCom = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Releases the binding source and the dataset. Any error raised while disposing is ignored.
    ''' </summary>
    Public Sub FRMMGMAGA_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            dcMaga.Dispose()
            dsMaga.Dispose()
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region " Eventi Entity "

#End Region

#Region " Control "

    ''' <summary>
    ''' The grid row is committed only if Salva succeeds, so a failed check or a failed save keeps
    ''' the row in edit.
    ''' </summary>
    Public Sub grvMaga_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvMaga.NTSBeforeRowUpdate
        Dim strMsgCom As String
        Try
            If Not Salva() Then e.Allow = False
        Catch ex As Exception
            strMsgCom = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' A row whose code converts to a non-zero integer gets tb_codmaga disabled, so a saved code
    ''' cannot be changed: for example, "12" gives 12, which is not 0, so the field is disabled. A
    ''' code that converts to 0 hands the field to GctlSetVisEnab, which applies the normal enable
    ''' rules.
    ''' </summary>
    Public Sub grvMaga_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvMaga.NTSFocusedRowChanged
        Dim strMsgCom As String
        Try
            If CLN__STD.NTSCInt(CType(Me.grvMaga.GetFocusedRowCellValue(tb_codmaga), Object).ToString.Trim) <> 0 Then
                tb_codmaga.Enabled = False
            Else
                Me.GctlSetVisEnab(tb_codmaga, False)
            End If
        Catch ex As Exception
            strMsgCom = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' ValidaLastControl runs first so that the value being typed reaches the row. The grid's
    ''' answer then decides the outcome. Yes runs the field checks and then the entity save, and
    ''' either can return False. No discards the changes through Ripristina and returns True. Cancel
    ''' returns False. Abort does nothing and returns True. An exception is logged, and the function
    ''' returns the default False.
    ''' </summary>
    Public Function Salva() As Boolean
        Try
            Me.ValidaLastControl()
            Select Case grvMaga.NTSSalvaRigaCorrente(dcMaga, oCleMaga.RecordIsChanged, False)
                Case System.Windows.Forms.DialogResult.Yes
                    If Not Me.GctlControllaOutNotEqual() Then Return False
                    If Not oCleMaga.Salva(False) Then Return False
                Case System.Windows.Forms.DialogResult.No
                    oCleMaga.Ripristina(dcMaga.Position, dcMaga.Filter)
                Case System.Windows.Forms.DialogResult.Cancel
                    Return False
                Case System.Windows.Forms.DialogResult.Abort
            End Select
            Return True
        Catch ex As Exception
            Dim strMsgCom As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

#End Region

#Region " Zoom, Stampa, ... "

    ''' <summary>
    ''' nDestin is 1 from the print button and 0 from the screen-print button. The selection formula
    ''' limits the report to the current company: DittaCorrente "PROVA" gives {tabmaga.codditt} =
    ''' 'PROVA'.
    ''' </summary>
    Public Sub Stampa(ByVal nDestin As Integer)
        Dim i As Integer
        Dim lRetPrintEngine As Integer = 0
        Dim strFormula As String = ""
        Dim iVerticale As Integer
        Dim mrxParameters As Object
        Try
            strFormula = "{tabmaga.codditt} = '" & DittaCorrente & "'"
            mrxParameters = oMenu.ReportPEInit(oApp.Ditta, Me, "BSMGMAGA", "Reports1", " ", 0, nDestin, "BSMGMAGA.RPT", False, "Magazzini/depositi/terzisti", False)
            ' A Nothing result from ReportPEInit means there is nothing to print, so the method
            ' stops here.
            If mrxParameters Is Nothing Then Exit Sub
            iVerticale = 1
            ' Column 0 of the two-dimensional array is skipped. For each later column, row 0 holds
            ' the job number and row 2 holds the formula that CrpeResolveFormula merges with
            ' strFormula before the job runs. Each print-engine return value is overwritten and
            ' never checked.
            For i = iVerticale To UBound(mrxParameters, 2)
                lRetPrintEngine = oMenu.PESetSelectionFormula(CLN__STD.NTSCInt(CType(mrxParameters, Array).GetValue(0, i)), CrpeResolveFormula(Me, CStr(CType(mrxParameters, Array).GetValue(2, i)), strFormula))
                lRetPrintEngine = oMenu.ReportPEVai(CLN__STD.NTSCInt(CType(mrxParameters, Array).GetValue(0, i)))
            Next
        Catch ex As Exception
            Dim strMsgCom As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Sub tb_coddest_NTSZoomGest(ByVal sender As Object, ByRef e As NTSEventArgs) Handles tb_coddest.NTSZoomGest
        Try

        Catch ex As Exception
            Dim strMsgCom As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#Region " ToolBar "

    Public Sub tlbNuovo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Try

            ' Unlike the new-row request in Load, this starts a new row without checking
            ' NTSAllowInsert first.
            grvMaga.NTSNuovo("")
        Catch ex As Exception
            Dim strMsgCom As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Sub tlbSalva_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try
            ' The result is not used here, because a failed save leaves the row in edit.
            Salva()
        Catch ex As Exception
            Dim strMsgCom As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Sub tlbCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Try
            ' If the grid does not delete the current row, nothing is saved. Otherwise Salva(True)
            ' stores the deletion, while a normal save uses Salva(False).
            If Not grvMaga.NTSDeleteRigaCorrente(dcMaga, True, Nothing) Then Return
            oCleMaga.Salva(True)
            Return
        Catch ex As Exception
            Dim strMsgCom As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Sub tlbRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try
            ' The restore runs in three steps, Before, then the entity's Ripristina at the current
            ' position and filter, then After. If Before returns False, nothing is restored.
            If Not grvMaga.NTSRipristinaRigaCorrenteBefore(dcMaga, True) Then Return
            oCleMaga.Ripristina(dcMaga.Position, dcMaga.Filter)
            grvMaga.NTSRipristinaRigaCorrenteAfter()
            Return
        Catch ex As Exception
            Dim strMsgCom As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim oPass As New CLE__PATB
        Dim strMsgCom As String = ""
        Dim nDittaConv As Object = Nothing
        Try
            ' Each branch starts the zoom from the value being edited. The chosen value is written
            ' back only if it differs from that value, so cancelling the zoom leaves the cell
            ' unchanged.
            If grvMaga.FocusedColumn.Name = "tb_coddest" Then

                'Richiamo degli zoom
                Me.SetFastZoom(CLN__STD.NTSCStr(Me.grvMaga.EditingValue), oPass)
                NTSZOOM.strIn = CLN__STD.NTSCStr(Me.grvMaga.EditingValue)
                ' Passes the row's C/F account as lContoCF, so the destination zoom receives the
                ' account the destination depends on.
                oPass.lContoCF = CLN__STD.NTSCInt(Me.grvMaga.GetFocusedRowCellValue("tb_magconto"))
                NTSZOOM.ZoomStrIn("ZOOMDESTDIV", DittaCorrente, oPass)
                If NTSZOOM.strIn <> CLN__STD.NTSCStr(Me.grvMaga.EditingValue) Then
                    grvMaga.SetFocusedValue(NTSZOOM.strIn)
                End If
            ElseIf grvMaga.FocusedColumn.Name = "tb_magconto" Then

                'Richiamo degli zoom
                Me.SetFastZoom(CLN__STD.NTSCStr(Me.grvMaga.EditingValue), oPass)
                NTSZOOM.strIn = CLN__STD.NTSCStr(Me.grvMaga.EditingValue)
                ' The account zoom is opened with strTipo "F" and bTipoProposto set, together with
                ' bVisGriglia.
                oPass.bVisGriglia = True
                oPass.strTipo = "F"
                oPass.bTipoProposto = True
                NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, oPass)
                If NTSZOOM.strIn <> CLN__STD.NTSCStr(Me.grvMaga.EditingValue) Then
                    grvMaga.SetFocusedValue(NTSZOOM.strIn)
                End If
            ElseIf grvMaga.FocusedColumn.Name = "tb_dubicaz" Then
                ' This branch needs a current row and bit 4 of the company module flags; otherwise
                ' it exits quietly. It replaces oCallParams, sends the row's warehouse code in
                ' dPar1, and runs FRMRMSIUB modally.
                If grvMaga.NTSGetCurrentDataRow() Is Nothing Then Exit Sub
                If Not CBool(oCleMaga.ModuliSupDittaDitt(DittaCorrente) And 4) Then Exit Sub
                oCallParams = New CLE__CLDP
                oCallParams.strPar1 = ""
                oCallParams.strPar2 = ""
                oCallParams.dPar1 = CLN__STD.NTSCInt(grvMaga.NTSGetCurrentDataRow().Item("tb_codmaga"))
                oCallParams.bPar1 = False
                oMenu.RunChild("SytaVan", "FRMRMSIUB", oApp.Tr(Me, 128885197022015890, "Situazione"), DittaCorrente, "", "BNRMSIUB", oCallParams, Nothing, True, True)
                ' A reply made only of dashes and spaces is ignored. Any other reply is padded
                ' with dashes to 12 characters: "A01" becomes "A01---------".
                If Not oCallParams.strPar3.Trim("-"c).Trim = "" Then
                    Me.grvMaga.NTSGetCurrentDataRow().Item("tb_dubicaz") = oCallParams.strPar3.PadRight(12, "-"c)
                End If
            Else
                ' Every other column uses the standard zoom that is tied to that column.
                Me.NTSCallStandardZoom()
            End If
        Catch ex As Exception
            strMsgCom = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Sub tlbStampa_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
        Try
            ' The current row must save before the report runs, so the printout reflects the
            ' edits. Stampa(1) is used here and Stampa(0) for the screen print.
            If Not Salva() Then Exit Sub
            Stampa(1)
        Catch ex As Exception
            Dim strMsgCom As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Sub tlbStampaVideo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
        Try
            If Not Salva() Then Exit Sub
            Stampa(0)
        Catch ex As Exception
            Dim strMsgCom As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Sending F1 triggers the help for whichever control has the focus.
    ''' </summary>
    Public Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        'metto qui il codice per la guida.
        System.Windows.Forms.SendKeys.Send("{F1}")
    End Sub

    Public Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            ' Salva runs here and runs again in FormClosing. When nothing is pending, the second
            ' call finds nothing to save.
            If Not Salva() Then Exit Sub
            Me.Close()
        Catch ex As Exception
            Dim strMsgCom As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Sub tlbImpostaStampante_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
        Try
            ' Opens the printer setup for this form through the menu object.
            oMenu.ReportImposta(Me)
        Catch ex As Exception
            Dim strMsgCom As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


#End Region

End Class
