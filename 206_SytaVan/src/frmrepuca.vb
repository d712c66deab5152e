' Keeps the grid of point-of-sale records in the "TABREPC" table of a DataSet, which is read,
' saved and restored through a CLEREPUCA entity. Init must run before the form loads: it creates
' the entity, routes its remote events and initialises it. Load then opens the data, binds it to
' the grid through dcPuca and applies the launch parameters: a new row, positioning on a
' department, or a filter by the code in dPar1. Salva is the shared gate for leaving a row,
' closing and printing, and a False result cancels the pending action. A bottom panel for adding
' the current computer is hidden whenever a row's tb_nomepc equals strNomePC, and
' AssegnaColoriGriglia highlights that row.
Imports System.Data
Imports SytaVan.CLN__STD

Partial Public Class FRMREPUCA
    Inherits FRM__CHIL

#Region " Variabili DataSet e Classi usate nella funzione "
    ''' <summary>
    ''' Entity created in Init; every open, save, restore, in-use check and record-change test goes
    ''' through it, and AssegnaColoriGriglia saves and restores its bHasChanges flag.
    ''' </summary>
    Public oClePuca As CLEREPUCA
    ''' <summary>
    ''' Filled by Apri in Load; its "TABREPC" table is the grid's data and the source for the panel
    ''' and colour checks; disposed in FormClosed.
    ''' </summary>
    Public dsPuca As DataSet
    ''' <summary>
    ''' Sits between the TABREPC table and the grid; its Position and Filter are passed to the
    ''' entity's Ripristina, and its Filter limits the rows when dPar1 is greater than zero.
    ''' </summary>
    Public dcPuca As New System.Windows.Forms.BindingSource()
    ''' <summary>
    ''' Launch parameters read in Load: strParam either starts with "NUOV;" or carries a department
    ''' code from its sixth character on, and dPar1 holds the code used for the department filter.
    ''' </summary>
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Set once in Load from GetPcNameNoImpersonifica(True); compared with tb_nomepc to hide the
    ''' bottom panel and colour rows, and written into the row added by cmdAggiungi_Click.
    ''' </summary>
    Public strNomePC As String
    ''' <summary>
    ''' True only while cmdAggiungi_Click fills in the new row, so that grvPuca_NTSBeforeRowUpdate
    ''' does not try to save a half-built row; the Finally block there resets it.
    ''' </summary>
    Public bInAggiungiQuestoPC As Boolean = False
    ''' <summary>
    ''' Copied from dPar1 in Load when dPar1 is greater than zero, otherwise it stays 0; passed as
    ''' lCommessa to the department zoom.
    ''' </summary>
    Public lCodStab As Integer = 0
#End Region

#Region " Init "
    '************************************************************************************
    '	Init(Menu,Parametri,Gestione)
    '************************************************************************************
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        ' The menu and application objects are stored first because the company fallback and the
        ' entity creation below both read oApp.
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        'DittaCorrente è una stringa definita nella classe FRM__BASE.
        'Verifica se a questa maschera nel lancio è stata passato come parametro il codice della ditta corrente
        If Ditta <> "" Then
            ' A non-empty Ditta argument overrides the application's current company; an empty
            ' string falls back to oApp.Ditta.
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        '-------------------------------------------------------------------------------------------------

        InitializeComponent()
        ' Assigned after InitializeComponent so the designer size becomes the smallest size the
        ' user can shrink the form to.
        MinimumSize = Size

        '----------------------------------------------------------------------------------------
        'Creazione oggetto entity e inizializzazione collegamento con remoting o entity sul client
        'e salvataggio nella variabile delle info del file della maschera per debug eventuale
        '-------------------------------------------------------------------------------------------
        Dim strErr As String = ""
        Dim obj As Object = Nothing
        ' Builds the entity object from the "BNREPUCA"/"BEREPUCA" names in the server and net
        ' directories; on failure the error text is shown between pipes and Init returns False, so
        ' the caller should not display the form.
        If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNREPUCA", "BEREPUCA", obj, strErr) = False Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128182574024687500, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
            Return False
        End If
        oClePuca = CType(obj, CLEREPUCA)
        ' Tells whether this entity works through remoting; the result and
        ' strRemoteServer/strRemotePort are then handed to the entity's Init.
        bRemoting = Menu.Remoting("BNREPUCA", strRemoteServer, strRemotePort)
        ' Events raised by the entity are routed to GestisciEventiEntity for as long as the form
        ' lives.
        AddHandler oClePuca.RemoteEvent, AddressOf GestisciEventiEntity
        ' The "TABREPC" table name given here is the one read from dsPuca throughout the form; an
        ' Init failure makes this Init fail too.
        If oClePuca.Init(oApp, NTSScript, oMenu.oCleComm, "TABREPC", bRemoting, strRemoteServer, strRemotePort) = False Then
            Return False
        End If
        Return True
    End Function
#End Region

#Region "Property"
    ''' <summary>
    ''' Fixed module flag values with no setter, exposed only through the read-only properties
    ''' below.
    ''' </summary>
    Private Moduli_P As Integer = &H0
    Private ModuliExt_P As Integer = &H0
    Private ModuliSup_P As Integer = &H1000
    Private ModuliSupExt_P As Integer = &H0
    Private ModuliPtn_P As Integer = &H0
    Private ModuliPtnExt_P As Integer = &H0

    Public ReadOnly Property Moduli() As Integer
        Get
            Moduli = Moduli_P
        End Get
    End Property
    Public ReadOnly Property ModuliExt() As Integer
        Get
            ModuliExt = ModuliExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliSup() As Integer
        Get
            ModuliSup = ModuliSup_P
        End Get
    End Property
    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            ModuliSupExt = ModuliSupExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            ModuliPtn = ModuliPtn_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            ModuliPtnExt = ModuliPtnExt_P
        End Get
    End Property

#End Region

#Region " FRMREPUCA_FormClosed - Close "
    ''' <summary>
    ''' Runs only after FormClosing allowed the close; it releases the binding source and, if it was
    ''' assigned, the dataset, and ignores any error during disposal.
    ''' </summary>
    Public Overridable Sub FRMREPUCA_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            'dispose datacontrol e dataset
            dcPuca.Dispose()
            If Not dsPuca Is Nothing Then
                dsPuca.Dispose()
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region " FRMREPUCA_FormClosing "
    Public Overridable Sub FRMREPUCA_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Closing first tries to save the current row; when Salva returns False, including
            ' after a logged exception, the form stays open.
            If Not Salva() Then
                e.Cancel = True
            End If
        Catch ex As Exception
            Dim w As String
            w = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region " FRMREPUCA_Load "
    '***************************************************************
    '	Procedure di caricamento della maschera
    '***************************************************************
    Public Overridable Sub FRMREPUCA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim dtbStab As New DataTable
        Dim strWhere As String = ""
        Try
            ' Columns are configured before the data is bound so that lengths, required flags and
            ' the back-colour column are already in place.
            InitControls()
            ' Apri fills dsPuca for the current company; when it returns False the form closes at
            ' once.
            If (oClePuca.Apri(DittaCorrente, dsPuca)) Then
                strNomePC = oClePuca.GetPcNameNoImpersonifica(True)

                ' Each row gets its colour before binding; the first call also adds the
                ' backcolor_row column if the table lacks it.
                For Each dtrT As DataRow In dsPuca.Tables("TABREPC").Rows
                    AssegnaColoriGriglia(dtrT)
                Next
                dcPuca.DataSource = dsPuca.Tables("TABREPC")
                grPuca.DataSource = dcPuca
                ' Clears any change state left by the colouring, so the grid starts with no
                ' pending edits.
                dsPuca.AcceptChanges()
                ' If this computer already has a row, the offer to add it is hidden.
                If dsPuca.Tables("TABREPC").Select("tb_nomepc = '" & strNomePC & "'").Length > 0 Then
                    pnBottom.Visible = False
                End If
                GctlSetRoules()
                If Not oCallParams Is Nothing Then
                    ' "NUOV;" as the first five characters opens a new row if the grid allows
                    ' inserts; otherwise Mid(…, 6) skips those five characters, so "abcd;7"
                    ' positions on the first row whose tb_codrere is "7".
                    If Strings.Left(oCallParams.strParam, 5) = "NUOV;" Then
                        If grvPuca.NTSAllowInsert Then
                            grvPuca.NTSNuovo("")
                        End If
                    ElseIf Mid(oCallParams.strParam, 6) <> "" Then
                        ' This runs before the filter below is set, so the search covers every row
                        ' of the table.
                        For i = 0 To dcPuca.List.Count - 1
                            If CType(CType(dcPuca.Item(i), DataRowView).Item("tb_codrere").ToString, String) = Mid(oCallParams.strParam, 6) Then
                                dcPuca.Position = i
                                Exit For
                            End If
                        Next
                    End If

                    If oCallParams.dPar1 > 0 Then
                        ' Fills dtbStab with the departments for the dPar1 code; a failure closes
                        ' the form without applying any filter.
                        If Not oClePuca.GetRepaDaStab(NTSCInt(oCallParams.dPar1), dtbStab) Then
                            Me.Close()
                            Exit Sub
                        End If
                        For i = 0 To dtbStab.Rows.Count - 1
                            ' Builds a comma list: codes 3 and 8 give "3, 8, ", the trailing two
                            ' characters are removed, and the filter becomes "tb_codrere IN (3, 8)
                            ' OR tb_codrere = 0".
                            strWhere = strWhere & CStr(NTSCInt(dtbStab.Rows(i).Item("tb_codrere"))) & ", "
                        Next i
                        If strWhere.Length > 0 Then
                            strWhere = "tb_codrere IN (" & strWhere.Remove(strWhere.Length - 2) & ") OR tb_codrere = 0"
                        Else
                            ' With no departments returned, only rows with department 0 remain
                            ' visible; rows with 0 are shown in both cases.
                            strWhere = "tb_codrere = 0"
                        End If
                        dcPuca.Filter = strWhere

                        ' Kept so the department zoom in tlbZoom_ItemClick receives the same code.
                        lCodStab = NTSCInt(oCallParams.dPar1)
                    End If

                End If
            Else
                ' Apri failed, so there is no data to show.
                Me.Close()
            End If
        Catch ex As Exception
            Dim w As String
            w = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region " grvPuca_NTSFocusedRowChanged "
    'cambiamento fuoco di riga
    Public Overridable Sub grvPuca_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvPuca.NTSFocusedRowChanged
        Try
            ' Once a row has a non-blank tb_codrepc the key column is locked; a blank code, as on
            ' a new row, leaves the column to GctlSetVisEnab.
            If NTSCStr(grvPuca.GetFocusedRowCellValue(tb_codrepc).ToString.Trim).Trim <> "" Then
                tb_codrepc.Enabled = False
            Else
                GctlSetVisEnab(tb_codrepc, False)
            End If
            'gestisce l'abilitazione delle colonne
            AbilitaColonne()
        Catch ex As Exception
            Dim w As String
            w = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region " grvPuca_NTSFocusedColumnChanged "
    'cambiamento fuoco di colonna
    Public Overridable Sub grvPuca_NTSFocusedColumnChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedColumnChangedEventArgs) Handles grvPuca.NTSFocusedColumnChanged
        Try
            'gestisce l'abilitazione delle colonne
            AbilitaColonne()
        Catch ex As Exception
            Dim w As String
            w = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region " grvPuca_NTSBeforeRowUpdate "
    Public Overridable Sub grvPuca_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvPuca.NTSBeforeRowUpdate
        Try
            ' Skipped while cmdAggiungi_Click builds its row, because Salva would validate a row
            ' that is not filled in yet.
            If bInAggiungiQuestoPC = True Then
                Exit Sub
            End If
            ' Leaving a modified row saves it; setting Allow to False keeps the user on the row
            ' when the save is refused.
            If Not Salva() Then
                e.Allow = False
            End If
        Catch ex As Exception
            Dim w As String
            w = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region " grvPuca_CustomDrawCell "
    Public Overridable Sub grvPuca_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles grvPuca.CustomDrawCell
        Try
        Catch ex As Exception
            Dim w As String
            w = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region " InitControls "
    '=====================================================================|
    '= InitControls : Inizializzazione controlli della maschera         =|
    '=====================================================================|
    Public Overridable Sub InitControls()
        ' Paired with the True call at the end, which is outside the Try, so the init bracket is
        ' closed even when the setup throws.
        InitControlsBeginEndInit(Me, False)
        Dim dtbLock As New DataTable
        Try
            '----------------------------------------------------------------------------------
            'assegnazione immagini sui pulsanti, sono prelevate nella directory child dei bitmap
            Try
                ' The inner Try lets setup continue when the bitmaps cannot be loaded.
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
                tlbConf.GlyphPath = oApp.ChildImageDir & "\elabora.gif"
                tlbFormePagamento.GlyphPath = oApp.ChildImageDir & "\val.gif"
            Catch ex As Exception
                'Non carica le bitmap quando eseguito da studio.
            End Try

            '----------------------------------------------------------------------------------
            '-	caricamento testi help dalla tabella traduzioni inseriti nella tlbMain perch
            '- ivi sono gestite le caption per i menu ed i tooltip per le toolbar
            tlbMain.NTSSetToolTip()
            grvPuca.NTSSetParam(oMenu, oApp.Tr(Me, 128230023372468841, "Griglia punti cassa"))
            tb_codrepc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129385163168281250, "Nome PC\Sessione terminal"), 50, False)
            tb_desrepc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129385163168437500, "Descr. punto cassa"), 50, True)
            tb_stampd.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129385163168593750, "Stampante predefinita"), 50, False)
            ' Department and cash register columns, like the POS column, take numeric codes with a
            ' lookup table; their xx_ description columns are set up right after each one.
            tb_codrere.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129385163168750000, "Reparto"), 340)
            xx_codrere.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129385163168906250, "Descr. reparto"), 0, True)
            tb_codreec.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129385163169062500, "Reg. di cassa"), 341)
            xx_codreec.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129385163169218750, "Descr. reg. di cassa"), 0, True)
            tb_nomepc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129875011699587704, "Nome PC/sessione terminal"), 50, False)
            tb_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129875011700523706, "Note"), 0, True)
            ' Register number is entered with at most 4 digits, from 0 to 9999, default "0".
            tb_numregi.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129875011398654629, "Numero reg. IVA"), "0", 4, 0, 9999)
            ' Checkbox stored as "S" when checked and "N" when not; AbilitaColonne tests for "N".
            tb_fittizio.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130256280672775704, "Fittizio"), "S", "N")
            tb_codcpos.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 130906720449935396, "POS"), 364)
            xx_codcpos.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130906720468196042, "Descr. POS"), 0, True)
            ' Lets the grid colour each row from backcolor_row, which AssegnaColoriGriglia fills.
            grvPuca.AddColumnBackColor("backcolor_row")
            ' Code, department and PC name are marked as required columns.
            tb_codrepc.NTSSetRichiesto()
            tb_codrere.NTSSetRichiesto()
            tb_nomepc.NTSSetRichiesto()

            'parte aggiunta per gestire le colonne condivise
            NTSScriptExec("InitControls", Me, Nothing)
            'fine parte aggiunta
        Catch ex As Exception
            Dim w As String
            w = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub
#End Region

#Region " Salva "
    Public Overridable Function Salva() As Boolean
        Try
            ' Commits the value still in the active editor first, so the row-change test below
            ' sees it.
            ValidaLastControl()
            ' The grid decides from the entity's RecordIsChanged whether to save, restore, stop or
            ' do nothing with the current row.
            Select Case grvPuca.NTSSalvaRigaCorrente(dcPuca, oClePuca.RecordIsChanged, False)
                Case rpSALVA
                    ' The control check runs before the entity save; either failing returns False
                    ' and leaves the row unsaved.
                    If Not GctlControllaOutNotEqual() Then
                        Return False
                    End If
                    If Not oClePuca.Salva(False) Then
                        Return False
                    End If
                    'visualizza o nasconde il pannello inferiore se il pc dell'utente è presente o meno nella griglia
                    If dsPuca.Tables("TABREPC").Select("tb_nomepc = " & CStrSQL(strNomePC)).Length > 0 Then
                        pnBottom.Visible = False
                    End If
                Case rpRIPRISTINO
                    ' A Nothing sender makes tlbRipristina_ItemClick pass False to
                    ' NTSRipristinaRigaCorrenteBefore, unlike a toolbar click.
                    tlbRipristina_ItemClick(Nothing, Nothing)
                Case rpSTOP
                    Return False
                Case rpNOOP
            End Select
            ' rpNOOP and rpRIPRISTINO also end here with True, so the caller carries on.
            Return True
        Catch ex As Exception
            ' After an exception is logged the function ends without a Return and yields False, so
            ' callers cancel their action.
            Dim w As String
            w = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function
#End Region

#Region " Stampa "
    ''' <summary>
    ''' nDestin is 1 from tlbStampa_ItemClick and 0 from tlbStampaVideo_ItemClick; pending edits are
    ''' saved before the report starts.
    ''' </summary>
    Public Overridable Sub Stampa(ByVal nDestin As Integer)
        Dim aRitorno As Object
        Dim strFromPage As String = ""
        Dim strToPage As String = ""
        Dim i, nRetCode As Integer
        nRetCode = 0
        Try
            If Not Salva() Then
                Exit Sub
            End If
            ' Returns a two-dimensional array, or Nothing to abort; column i holds one report job.
            aRitorno = oMenu.ReportPEInit(oApp.Ditta, Me, "BSREPUCA", "Reports1", " ", _
                           0, nDestin, "BSREPUCA.RPT", False, "Punti cassa", False)
            If aRitorno Is Nothing Then
                Exit Sub
            End If
            ' For each job from index 1, row 0 is the job handle and row 2 its selection formula,
            ' resolved by CrpeResolveFormula and applied before the job is run.
            For i = 1 To UBound(aRitorno, 2)
                nRetCode = oMenu.PESetSelectionFormula(NTSCInt(CType(aRitorno, Array).GetValue(0, i)), _
                                                        CrpeResolveFormula(Me, CType(aRitorno, Array).GetValue(2, i), ""))
                nRetCode = oMenu.ReportPEVai(NTSCInt(CType(aRitorno, Array).GetValue(0, i)))
            Next
        Catch ex As Exception
            Dim w As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region " tlbNuovo_ItemClick - tlbRipristina_ItemClick"
    '******************************************************************************
    '	Comando Nuovo : aggiunge una riga alla fine della tabella con i valori di default
    '******************************************************************************
    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Try
            ' The new row is added by the grid itself; saving happens when the user leaves it.
            grvPuca.NTSNuovo("")
        Catch ex As Exception
            Dim w As String
            w = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try
            ' The result is not used here because Salva already reports its own errors.
            Salva()
        Catch ex As Exception
            Dim w As String
            w = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Try
            If grvPuca.NTSGetCurrentDataRow Is Nothing Then
                Exit Sub
            End If
            ' The row is deleted only when TestInUso returns True for its tb_codrepc.
            If Not oClePuca.TestInUso(NTSCStr(grvPuca.NTSGetCurrentDataRow.Item("tb_codrepc"))) Then
                Exit Sub
            End If
            ' The deletion is saved through the entity only when the grid reports that the row was
            ' removed.
            If grvPuca.NTSDeleteRigaCorrente(dcPuca, True, Nothing) Then
                oClePuca.Salva(True)
                'visualizza o nasconde il pannello inferiore se il pc dell'utente è presente o meno nella griglia
                If dsPuca.Tables("TABREPC").Select("tb_nomepc = " & CStrSQL(strNomePC)).Length = 0 Then
                    GctlSetVisEnab(pnBottom, True)
                End If
            End If
        Catch ex As Exception
            Dim w As String
            w = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try
            ' The Before call decides whether to go on; the entity then reloads data using the
            ' binding source's position and filter, and the After call refreshes the grid.
            If grvPuca.NTSRipristinaRigaCorrenteBefore(dcPuca, IIf(sender Is Nothing, False, True)) Then
                oClePuca.Ripristina(dcPuca.Position, dcPuca.Filter)
                grvPuca.NTSRipristinaRigaCorrenteAfter()
            End If
        Catch ex As Exception
            Dim w As String
            w = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region " tlbZoom_ItemClick "
    '***************************************************************
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim tpr As New CLE__PATB
        Try
            ' The department column uses the ZOOMTABRERE lookup with lCodStab as lCommessa; every
            ' other column falls back to the standard zoom.
            If grvPuca.FocusedColumn.Equals(tb_codrere) Then
                NTSZOOM.strIn = NTSCStr(grvPuca.EditingValue)
                tpr.lCommessa = lCodStab
                NTSZOOM.ZoomStrIn("ZOOMTABRERE", DittaCorrente, tpr)
                ' The value is written back only when the lookup changed it, so an unchanged zoom
                ' does not touch the cell.
                If NTSZOOM.strIn <> NTSCStr(grvPuca.EditingValue) Then
                    grvPuca.SetFocusedValue(NTSZOOM.strIn)
                End If
            Else
                NTSCallStandardZoom()
            End If
        Catch ex As Exception
            Dim w As String
            w = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region " tlbStampa_ItemClick"
    Public Overridable Sub tlbStampa_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
        Try
            Stampa(1)
        Catch ex As Exception
            Dim w As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region " tlbStampaVideo_ItemClick"
    Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
        Try
            Stampa(0)
        Catch ex As Exception
            Dim w As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region " tlbGuida_ItemClick Help"
    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        'qualunque esso sia il tasto funzione F1, chiama la sendkey per simulare la digitazione
        'rimanda alla gestione della digitazione tastiera (richiamo esterno dell'help)
        SendKeys.Send("{F1}")
    End Sub
#End Region

#Region " tlbEsci_ItemClick Close"
    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            ' Close raises FormClosing, which saves pending changes or cancels the close.
            Me.Close()
        Catch ex As Exception
            Dim w As String
            w = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region " tlbConf_ItemClick"
    Public Overridable Sub tlbConf_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbConf.ItemClick
        Dim parr As New CLE__CLDP
        Try
            ' Both a current row and a saved row are needed, because the child form is opened by
            ' the row's tb_codrepc.
            If grvPuca.NTSGetCurrentDataRow Is Nothing Then
                Exit Sub
            End If
            If grvPuca.NTSGetCurrentDataRow.RowState = DataRowState.Added Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129955556844023042, "Salvare la riga prima di proseguire."))
                Exit Sub
            End If

            parr.strPar1 = NTSCStr(grvPuca.NTSGetCurrentDataRow.Item("tb_codrepc"))
            ' Opens FRMREPCRK for the current point of sale, whose code is passed in strPar1.
            oMenu.RunChild("SytaVan", "FRMREPCRK", "", DittaCorrente, "", "BNREPCRK", parr, "", False, True)
        Catch ex As Exception
            Dim w As String
            w = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region " tlbFormePagamento_ItemClick"
    Public Overridable Sub tlbFormePagamento_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbFormePagamento.ItemClick
        Dim parr As New CLE__CLDP
        Dim frmpg As FRMREFILP = Nothing
        Try
            If grvPuca.NTSGetCurrentDataRow Is Nothing Then
                Exit Sub
            End If
            If grvPuca.NTSGetCurrentDataRow.RowState = DataRowState.Added Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129593391737497140, "Salvare la riga prima di proseguire."))
                Exit Sub
            End If
            parr.strPar1 = NTSCStr(grvPuca.NTSGetCurrentDataRow.Item("tb_codrepc"))
            ' The modal payment form gets the same company and the entity already in use via
            ' InitEntity; the Finally block disposes it even when its Init fails.
            frmpg = CType(NTSNewFormModal("FRMREFILP"), FRMREFILP)
            If Not frmpg.Init(oMenu, parr, DittaCorrente, Nothing) Then
                Exit Sub
            End If
            frmpg.InitEntity(oClePuca)
            frmpg.ShowDialog()
        Catch ex As Exception
            Dim w As String
            w = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not frmpg Is Nothing Then frmpg.Dispose()
        End Try
    End Sub
#End Region

#Region " tlbImpostaStampante_ItemClick"
    Public Overridable Sub tlbImpostaStampante_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
        Try
            ' Printer setup is delegated to the menu object for this form.
            oMenu.ReportImposta(Me)
        Catch ex As Exception
            Dim w As String
            w = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region " cmdAggiungi_Click"
    Public Overridable Sub cmdAggiungi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAggiungi.Click
        Dim regKey As Microsoft.Win32.RegistryKey
        Dim strDescr As String = ""
        Try
            ' Adds a new row to the table directly; the fields are filled in below while the flag
            ' keeps BeforeRowUpdate from saving.
            dsPuca.Tables("TABREPC").Rows.Add()
            bInAggiungiQuestoPC = True
            grvPuca.FocusedRowHandle = grvPuca.RowCount - 2
            ' The row just added is the last one in the table's Rows collection.
            With dsPuca.Tables("TABREPC").Rows(dsPuca.Tables("TABREPC").Rows.Count - 1)
                .Item("tb_nomepc") = strNomePC
                Try
                    'Seleziona un record binario del registry (indicando il path completo fatto da chiave + sottochiave + item)
                    regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("System\CurrentControlSet\Services\lanmanserver\parameters", False)

                    'Verifica se la chiave e' stata trovata
                    If Not regKey Is Nothing Then
                        ' The "srvcomment" value of the local server parameters becomes the
                        ' description; if the key is missing or reading fails, the description
                        ' stays empty.
                        strDescr = NTSCStr(regKey.GetValue("srvcomment"))
                        regKey.Close()
                    End If
                Catch ex As Exception
                End Try
                .Item("tb_desrepc") = NTSCStr(strDescr)
            End With

            'x far scendere la griglia in ultima posizione e cambiare il layout della maschera
            grvPuca.MoveLast()
            grvPuca.FocusedColumn = tb_desrepc
            grPuca.Focus()
            pnBottom.Visible = False
        Catch ex As Exception
            Dim w As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Reset whatever happens, so later row updates are saved normally.
            bInAggiungiQuestoPC = False
        End Try
    End Sub
#End Region

#Region " AbilitaColonne"
    ''' <summary>
    ''' Called on every focused row or column change.
    ''' </summary>
    Public Overridable Sub AbilitaColonne()
        Dim dtrT As DataRow
        Try
            If grvPuca.NTSGetCurrentDataRow Is Nothing Then
                Exit Sub
            End If
            'gestisce la colonna tb_codrere, che viene abilitata solo se il punto cassa non è fittizio
            tb_codrere.Enabled = NTSCStr(grvPuca.NTSGetCurrentDataRow.Item("tb_fittizio")) = "N"
            'abilita registro di cassa
            tb_codreec.Enabled = NTSCStr(grvPuca.NTSGetCurrentDataRow.Item("tb_fittizio")) = "N"

            'aggiorna i colori della griglia
            For Each dtrT In dsPuca.Tables("TABREPC").Rows
                ' Every row is recoloured, not just the current one.
                AssegnaColoriGriglia(dtrT)
            Next
        Catch ex As Exception
            Dim w As String
            w = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region " AssegnaColoriGriglia "
    ''' <summary>
    ''' Writes the highlight into backcolor_row without leaving a trace as a user edit; Nothing or
    ''' deleted/detached rows return True with nothing written.
    ''' </summary>
    Public Overridable Function AssegnaColoriGriglia(ByRef dtrT As DataRow) As Boolean
        Dim dst As DataRowState
        Try
            If dtrT Is Nothing Then
                Return True
            End If

            dst = dtrT.RowState
            ' The row state and the entity's change flag are saved first because writing
            ' backcolor_row would otherwise mark the row and the entity as modified.
            Dim bHasChanges As Boolean = oClePuca.bHasChanges

            With dtrT
                'aggiunge nel select la colonna backcolor_row
                If Not .Table.Columns.Contains("backcolor_row") Then
                    ' Created on first use as a String column, so the number written below is
                    ' stored as text.
                    dtrT.Table.Columns.Add("backcolor_row", GetType(System.String))
                End If

                If .RowState = DataRowState.Deleted OrElse .RowState = DataRowState.Detached Then
                    Return True
                End If
                If NTSCStr(dtrT.Item("tb_nomepc")) = strNomePC Then
                    ' The row belonging to this computer is drawn in light cyan; every other row
                    ' gets -1.
                    dtrT.Item("backcolor_row") = Color.LightCyan.ToArgb
                Else
                    dtrT.Item("backcolor_row") = -1
                End If
                If dst = DataRowState.Unchanged Then
                    ' Only rows that were unchanged before are accepted again, so added or
                    ' modified rows keep their pending edits.
                    dtrT.AcceptChanges()
                End If
                ' Restoring the flag means colouring alone never makes the entity report changes.
                oClePuca.bHasChanges = bHasChanges

                Return True
            End With
        Catch ex As Exception
            ' An exception is logged and the function then returns the Boolean default False.
            Dim w As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function
#End Region

End Class
