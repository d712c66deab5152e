' Lets the user pick an accounting movement or open item for the account in oParam.lContoCF from a
' zoom grid, and hands the choice back through the shared CLE__PATB parameter object. The caller
' must run Init first, which builds the controls and the CLECGHLPA entity. The Load handler then
' configures the controls, reads whether the account is managed by items, restores the saved
' ordering and loads the grid. Each ordering option and the integrative checkbox reload dsHlpa's
' PRINOT table through oCleHlpa.Apri with the ordering code nOrdin and rebind dcHlpa, while the
' balance boxes come from CalcolaSaldoAttuale. OK writes the focused or ticked rows into oParam,
' Cancel clears them, and closing saves the ordering.
Imports System.ComponentModel
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__PATB
Imports SytaVan.CLE__MENU
Imports SytaVan.CLE__EVNT

Partial Public Class FRMCGHLPA

    ''' <summary>
    ''' Only chains to the base constructor; controls are created later, in Init, so no control may
    ''' be touched between New and Init.
    ''' </summary>
    Public Sub New()

        MyBase.New()
    End Sub

#Region " Code "

    ''' <summary>
    ''' Values exposed through the read-only properties below; nothing in this class changes them
    ''' after these initial values.
    ''' </summary>
    Private Moduli_P As Integer = 1073741823
    Private ModuliExt_P As Integer = 1073741823
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0
    ''' <summary>
    ''' Business entity that loads the grid rows and computes balances; Init creates it, so every
    ''' handler below depends on Init having succeeded.
    ''' </summary>
    Public oCleHlpa As CLECGHLPA
    ''' <summary>
    ''' Shared parameter object: lContoCF, nEscomp, strIntegr, nValuta, bStanziamenti and bFlag1 are
    ''' read from it, and cmdOk_Click and cmdAnnulla_Click write the selection back into it for the
    ''' caller.
    ''' </summary>
    Public oParam As CLE__PATB
    ''' <summary>
    ''' dsHlpa receives the PRINOT table from Apri, and dcHlpa, the grid's data source, is
    ''' re-pointed at that table after every reload.
    ''' </summary>
    Public dsHlpa As DataSet = New DataSet
    Public dcHlpa As BindingSource = New BindingSource
    ''' <summary>
    ''' True when the account record has an_partite = 'S'; only then can the user switch ordering,
    ''' and only then is the ordering saved on close.
    ''' </summary>
    Public bPartite As Boolean = False
    ''' <summary>
    ''' Ordering code passed to Apri: 0 open items, 1 chronological, 2 open and closed items; these
    ''' match the values the option buttons get in InitControls and the saved 'Ordinamento' setting.
    ''' </summary>
    Public nOrdin As Integer = 0
    Public bFirstLoad As Boolean = True

    Public ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property

    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property

    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property

    ''' <summary>
    ''' Must be called before the form is shown. It returns False, after showing the error, when the
    ''' entity DLL cannot be created. On success the entity is initialised with the remoting
    ''' settings for BNCGHLPA, and its RemoteEvent is routed to GestisciEventiEntity.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByVal NomeZoom As String, ByRef Param As CLE__PATB, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        oApp = oMenu.App
        ' An explicit company code overrides the application's current company.
        If Ditta <> "" Then DittaCorrente = Ditta Else DittaCorrente = oApp.Ditta

        If Ditta <> "" Then
            DittaCorrente = Ditta
        End If
        oParam = Param
        ' Controls are created here rather than in New; the designed size then becomes the
        ' minimum, so the form can only grow.
        Call InitializeComponent()
        MinimumSize = Size
        Me.MinimizeBox = False

        Dim strError As String = ""
        Dim oError As Object = Nothing
        ' The created entity comes back through the ByRef oError argument and is cast to CLECGHLPA
        ' below; strError carries the reason when creation fails.
        If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNCGHLPA", "BECGHLPA", oError, strError, False, "", "") = False Then
            oApp.MsgBoxErr(oApp.Tr(Me, 127791222144843750, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strError & "|"))
            Return False
        End If
        oCleHlpa = CType(oError, CLECGHLPA)
        ' The menu decides whether BNCGHLPA runs remotely and fills in the server and port, which
        ' are then passed to the entity.
        bRemoting = Menu.Remoting("BNCGHLPA", strRemoteServer, strRemotePort)
        oCleHlpa.Init(oApp, oScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort)
        AddHandler CType(oCleHlpa, CLE__BASN).RemoteEvent, AddressOf Me.GestisciEventiEntity

        Return True
    End Function

    ''' <summary>
    ''' Sets the caption, format and range of every bound control and grid column between
    ''' InitControlsBeginEndInit(False) and InitControlsBeginEndInit(True). An exception is logged
    ''' through GestError and the closing call still runs, so the form can open with controls only
    ''' partly configured.
    ''' </summary>
    Public Overridable Sub InitControls()

        Me.InitControlsBeginEndInit(Me, False)

        Dim strFormato As String
        ' Nine decimals for the exchange-rate column; cmdOk_Click formats pn_cambio with the same
        ' nine decimals when it packs extra rows.
        strFormato = "#,##0.000000000"

        Try

            ' The checkboxes store 'S' when ticked and 'N' otherwise; each option button carries
            ' the nOrdin code it stands for (opPartite 2, opPartiteaperte 0, opCronologico 1).
            ckPnint.NTSSetParam(oMenu, oApp.Tr(Me, 128230022689992831, "Considera registraz. sia normali che integrative"), "S", "N")
            ckEsprec.NTSSetParam(oMenu, oApp.Tr(Me, 128230022690149004, "Considera esercizio precedente"), "S", "N")
            ckVisValuta.NTSSetParam(oMenu, oApp.Tr(Me, 128230022690461350, "Visualizza importi in valuta"), "S", "N")
            edSaldov.NTSSetParam(oMenu, oApp.Tr(Me, 128230022690617523, "Saldo attuale"), oApp.FormatImporti)
            edSaldo.NTSSetParam(oMenu, oApp.Tr(Me, 128230022690929869, "Saldo attuale in valuta"), oApp.FormatImpVal)
            opPartite.NTSSetParam(oMenu, oApp.Tr(Me, 128230022691086042, "Visualizza partite aperte e chiuse"), "2")
            opPartiteaperte.NTSSetParam(oMenu, oApp.Tr(Me, 128230022691242215, "Visualizza solo partite aperte"), "0")
            opCronologico.NTSSetParam(oMenu, oApp.Tr(Me, 128230022691398388, "Visualizza cronologico"), "1")
            grvHlpa.NTSSetParam(oMenu, oApp.Tr(Me, 128230022691554561, "ZOOM PARTITARI"))
            ' Rows can be neither added nor removed; updates are allowed so that the xx_select
            ' tick column can be edited, and the grid stays disabled until VisualizzaSeleziona
            ' turns selection mode on.
            grvHlpa.NTSAllowDelete = False
            grvHlpa.NTSAllowUpdate = True
            grvHlpa.NTSAllowInsert = False
            grvHlpa.Enabled = False
            pn_datreg.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128230022691710734, "Data reg."), True)
            ' Numeric columns take a format, a digit count, a minimum and a maximum; for example
            ' registration, item and protocol numbers run 0..999999999 (9 digits) and the item
            ' year 0..9999.
            pn_numreg.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230022691866907, "Num. reg."), "0", 9, 0, 999999999)
            pn_causale.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128230022692023080, "Causale"), 86)
            pn_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230022692179253, "Descrizione"), 255, True)
            pn_numpar.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230022692335426, "Num. part."), "0", 9, 0, 999999999)
            pn_alfpar.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230022692491599, "Serie part."), SerieMaxLen, False)
            pn_annpar.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230022692647772, "Anno part."), "0", 4, 0, 9999)
            pn_impval.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230022692803945, "Importo valuta"), oApp.FormatImporti, 15, -99999999999999D, 999999999999999D)
            pn_importo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230022692960118, "Importo"), oApp.FormatImporti, 15, -99999999999999D, 999999999999999D)
            pn_numpro.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230022693116291, "Num. prot."), "0", 9, 0, 999999999)
            xx_causale.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230022693272464, "Descr. causale"), 30, True)
            pn_codvalu.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128230022693428637, "Cod. valuta"), 301)
            xx_codvalu.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230022693584810, "Descr. valuta"), 10, True)
            pn_cambio.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230022693740983, "Cambio"), strFormato, 20, 0, 99999999)
            pn_conto.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128230022694053329, "Cod. conto"), 3)
            xx_conto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230022694209502, "Descr. conto"), 50, True)
            xx_select.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128330282023438000, "Seleziona"), "S", "N")
            pn_datdoc.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128509065080983217, "Data documento"), True)
            ' Runs last so that a script can override any setting made above.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        Me.InitControlsBeginEndInit(Me, True)

    End Sub

    ''' <summary>
    ''' Order matters here. Controls are configured and bound first, and the items flag is read
    ''' before the ordering options are set. Stanziamenti mode then overrides those options, and
    ''' only at the end is the handler of the checked ordering run to load the grid.
    ''' </summary>
    Public Overridable Sub FRMCGHLPA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dImporto As Decimal = 0
        Dim dImportoValuta As Decimal = 0
        Dim tblPiaco As DataTable = New DataTable
        Try
            InitControls()
            grHlpa.DataSource = dcHlpa

            ' With no account (0) the lookup is skipped, bPartite stays False, and only the
            ' chronological ordering is offered.
            If oParam.lContoCF <> 0 Then
                oMenu.ValCodiceDb(oParam.lContoCF.ToString, Me.DittaCorrente, "ANAGRA", "N", "", tblPiaco, "", "", "")

                If tblPiaco.Rows.Count > 0 Then
                    If NTSCStr(tblPiaco.Rows(0)("an_partite")) = "S" Then
                        bPartite = True
                    End If
                End If
                ' tblPiaco serves only this lookup, so it is emptied straight away.
                tblPiaco.Clear()
            End If

            If bPartite Then
                GctlSetVisEnab(opPartiteaperte, False)
                GctlSetVisEnab(opCronologico, False)
                GctlSetVisEnab(opPartite, False)
                ' Restores the ordering saved by FormClosed. The default '0' means open items, and
                ' a value other than 0, 1 or 2 leaves the options as designed.
                Select Case NTSCInt(oMenu.GetSettingBus("BSCGHLPA", "RECENT", ".", "Ordinamento", "0", " ", "0"))
                    Case 0
                        opPartiteaperte.Checked = True
                    Case 1
                        opCronologico.Checked = True
                    Case 2
                        opPartite.Checked = True
                End Select

            Else
                opCronologico.Checked = True
                opPartiteaperte.Enabled = False
                opPartite.Enabled = False
            End If

            ' Currency amounts are shown by default whenever the caller passed a non-zero currency
            ' code.
            ckVisValuta.Checked = IIf(oParam.nValuta = 0, False, True)

            ' Stanziamenti mode: the view is fixed on open items, every filter and the statistics
            ' button are disabled, and the balance is neither computed nor shown.
            If oParam.bStanziamenti Then
                opPartiteaperte.Enabled = False
                opCronologico.Enabled = False
                opPartite.Enabled = False
                opPartiteaperte.Checked = True
                ckVisValuta.Enabled = False
                ckEsprec.Enabled = False
                ckPnint.Enabled = False
                cmdStatistiche.Enabled = False
                lbSaldo.Visible = False
                edSaldo.Visible = False
                edSaldov.Visible = False
            Else
                ' Balance for the account and year, honouring the integrative and previous-year
                ' flags; the results arrive in the two ByRef decimals.
                oCleHlpa.CalcolaSaldoAttuale(Me.DittaCorrente, oParam.lContoCF, oParam.nEscomp, ckPnint.Checked, oParam.strIntegr, ckEsprec.Checked, dImporto, dImportoValuta)
                edSaldo.Text = dImporto.ToString
                edSaldov.Text = dImportoValuta.ToString
            End If

            VisualizzaSeleziona()
            GctlSetRoules()
            GctlApplicaDefaultValue(False)
            ' Cleared so that closing the form by any path other than OK leaves an empty
            ' selection.
            oParam.strOut = ""
            ' Applies the currency column visibility explicitly once, because the Checked
            ' assignment above may not have changed the value and so may not have raised the
            ' event.
            ckVisValuta_CheckedChanged(ckVisValuta, Nothing)
            bFirstLoad = False
            ' The checked option's handler is called directly so the grid is loaded and laid out
            ' even when setting Checked above raised no change event.
            If opPartiteaperte.Checked Then
                opPartiteaperte_CheckedChanged(opPartiteaperte, Nothing)
            End If
            If opCronologico.Checked Then
                opCronologico_CheckedChanged(opCronologico, Nothing)
            End If
            If opPartite.Checked Then
                opPartite_CheckedChanged(opPartite, Nothing)
            End If
            ' The year is inserted between the '|' markers of the translated text.
            lbSaldo.Text = oApp.Tr(Me, 130421257872899152, "SALDO ESERCIZIO |" & oParam.nEscomp & "|")

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Persists the ordering (0, 1 or 2) only for item-managed accounts, then disposes the binding
    ''' source and the data set. Any exception here is swallowed, so closing never fails.
    ''' </summary>
    Public Overridable Sub FRMCGHLPA_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        Dim strOrdinamento As String
        strOrdinamento = "0"
        Try
            If bPartite Then
                If opPartiteaperte.Checked Then strOrdinamento = "0"
                If opCronologico.Checked Then strOrdinamento = "1"
                If opPartite.Checked Then strOrdinamento = "2"
                oMenu.SaveSettingBus("BSCGHLPA", "RECENT", ".", "Ordinamento", strOrdinamento, " ", "NS.", "...", "...")
            End If

            dcHlpa.Dispose()
            dsHlpa.Dispose()

        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Returns the selection through oParam. Without ticked rows, or when the tick column is
    ''' hidden, the focused row's cells are used. Otherwise the first ticked row fills the single
    ''' fields and each further ticked row is appended to strDescr. With an empty PRINOT table
    ''' nothing is written, and strOut keeps the empty value set by Load.
    ''' </summary>
    Public Overridable Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click

        Dim nCt1 As Integer = 0
        Try

            If dsHlpa.Tables("PRINOT").Rows.Count > 0 Then
                ' The filter relies on xx_select storing "S" when ticked, as set by
                ' SOLNONEXSetParamCHK in InitControls.
                Dim drUpd() As DataRow = dsHlpa.Tables("PRINOT").Select("xx_select = 'S'")

                If xx_select.Visible = False Or drUpd.Length = 0 Then

                    ' Values are parsed from the grid's formatted display text; strOut and lNumpar
                    ' both receive the item number.
                    oParam.strOut = NTSCStr(grvHlpa.GetFocusedRowCellDisplayText("pn_numpar"))
                    oParam.strDatreg = NTSCStr(grvHlpa.GetFocusedRowCellDisplayText("pn_datreg"))
                    oParam.lNumreg = NTSCInt(grvHlpa.GetFocusedRowCellDisplayText("pn_numreg"))
                    oParam.dImporto = NTSCDec(grvHlpa.GetFocusedRowCellDisplayText("pn_importo"))
                    oParam.dImportoval = NTSCDec(grvHlpa.GetFocusedRowCellDisplayText("pn_impval"))
                    oParam.nAnnpar = NTSCInt(grvHlpa.GetFocusedRowCellDisplayText("pn_annpar"))
                    oParam.strAlfpar = NTSCStr(grvHlpa.GetFocusedRowCellDisplayText("pn_alfpar"))
                    oParam.lNumpar = NTSCInt(grvHlpa.GetFocusedRowCellDisplayText("pn_numpar"))
                    oParam.nValuta = NTSCInt(grvHlpa.GetFocusedRowCellDisplayText("pn_codvalu"))
                    oParam.dCambio = NTSCDec(grvHlpa.GetFocusedRowCellDisplayText("pn_cambio"))
                    oParam.lContoCF = NTSCInt(grvHlpa.GetFocusedRowCellDisplayText("pn_conto"))

                Else
                    ' Overwritten on the first loop pass, since drUpd has at least one row in this
                    ' branch.
                    oParam.strOut = "-1"
                    For nCt1 = 0 To drUpd.Length - 1
                        If nCt1 = 0 Then
                            oParam.strOut = drUpd(nCt1).Item("pn_numpar").ToString
                            oParam.strDatreg = NTSCStr(drUpd(nCt1).Item("pn_datreg"))
                            oParam.lNumreg = NTSCInt(drUpd(nCt1).Item("pn_numreg"))
                            oParam.dImporto = NTSCDec(drUpd(nCt1).Item("pn_importo"))
                            oParam.dImportoval = NTSCDec(drUpd(nCt1).Item("pn_impval"))
                            oParam.nAnnpar = NTSCInt(drUpd(nCt1).Item("pn_annpar"))
                            oParam.strAlfpar = drUpd(nCt1).Item("pn_alfpar").ToString
                            oParam.lNumpar = NTSCInt(drUpd(nCt1).Item("pn_numpar"))
                            oParam.nValuta = NTSCInt(drUpd(nCt1).Item("pn_codvalu"))
                            oParam.dCambio = NTSCDec(drUpd(nCt1).Item("pn_cambio"))
                            oParam.lContoCF = NTSCInt(drUpd(nCt1).Item("pn_conto"))
                        Else
                            ' Each extra row becomes eleven '|'-separated fields followed by '§':
                            ' item number, registration date, registration number, amount and
                            ' currency amount with 2 decimals, year, series, item number again,
                            ' currency, rate with 9 decimals, and account. For example, a second
                            ' ticked row with importo 12.5 adds '...|12.50|...' to the existing
                            ' strDescr.
                            oParam.strDescr = oParam.strDescr & drUpd(nCt1).Item("pn_numpar").ToString & "|" & NTSCStr(drUpd(nCt1).Item("pn_datreg")) & "|" & drUpd(nCt1).Item("pn_numreg").ToString & "|" & _
                                                NTSCDec(drUpd(nCt1).Item("pn_importo")).ToString("0.00") & "|" & _
                                                NTSCDec(drUpd(nCt1).Item("pn_impval")).ToString("0.00") & "|" & _
                                                drUpd(nCt1).Item("pn_annpar").ToString & "|" & drUpd(nCt1).Item("pn_alfpar").ToString & "|" & drUpd(nCt1).Item("pn_numpar").ToString & "|" & _
                                                drUpd(nCt1).Item("pn_codvalu").ToString & "|" & _
                                                NTSCDec(drUpd(nCt1).Item("pn_cambio")).ToString("0.000000000") & "|" & drUpd(nCt1).Item("pn_conto").ToString & "§"

                        End If
                    Next
                    ' Drops the trailing '§' so that records are separated rather than terminated;
                    ' for example, 'A§B§' becomes 'A§B'.
                    If oParam.strDescr <> "" Then
                        oParam.strDescr = oParam.strDescr.Substring(0, oParam.strDescr.Length - 1)
                    End If
                End If
            End If
            Me.Close()
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Resets the selection fields in oParam so the caller sees an empty strOut and zero values;
    ''' lContoCF and strDescr are left as they were.
    ''' </summary>
    Public Overridable Sub cmdAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click

        Try

            oParam.strOut = ""
            oParam.strDatreg = ""
            oParam.lNumreg = 0
            oParam.dImporto = 0
            oParam.dImportoval = 0
            oParam.nAnnpar = 0
            oParam.strAlfpar = ""
            oParam.lNumpar = 0
            oParam.nValuta = 0
            oParam.dCambio = 0

            Me.Close()
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Opens FRMCGDCST as a child program for the same account, year and company, dated today, with
    ''' the bVisForm, bControllaFido, bControllaInsoluti and bStatPagamenti flags set.
    ''' </summary>
    Public Overridable Sub cmdStatistiche_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStatistiche.Click

        Dim ctlPar As New CLE__CLDP
        Dim oPar As New CLE__DCST
        Try

            With oPar
                .lConto = oParam.lContoCF
                .nEscomp = oParam.nEscomp
                .strData = System.DateTime.Now.ToShortDateString
                .bVisForm = True
                .bControllaFido = True
                .bControllaInsoluti = True
                .bStatPagamenti = True
            End With

            ctlPar.ctlPar1 = oPar
            ctlPar.Ditta = DittaCorrente

            ctlPar.strNomProg = "BNCGHLPA"
            oMenu.RunChild("SytaVan", "FRMCGDCST", "", DittaCorrente, "", "BNCGDCST", ctlPar, "", True, True)
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Shows or hides the currency amount column. The rate and currency code columns are toggled
    ''' only when nOrdin is not 0, because the open-items view keeps them hidden in every case.
    ''' </summary>
    Public Overridable Sub ckVisValuta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckVisValuta.CheckedChanged
        Try
            If ckVisValuta.Checked Then
                GctlSetVisEnab(pn_impval, True)
                If nOrdin <> 0 Then
                    GctlSetVisEnab(pn_cambio, True)
                    GctlSetVisEnab(pn_codvalu, True)
                    GctlSetVisEnab(xx_codvalu, True)
                End If
            Else
                pn_impval.Visible = False
                If nOrdin <> 0 Then
                    pn_cambio.Visible = False
                    pn_codvalu.Visible = False
                    xx_codvalu.Visible = False
                End If

            End If
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Only the balance depends on the previous-year flag, so the grid is not reloaded here.
    ''' </summary>
    Public Overridable Sub ckEsprec_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckEsprec.CheckedChanged
        Dim dImporto As Decimal = 0
        Dim dImportoValuta As Decimal = 0
        Try

            oCleHlpa.CalcolaSaldoAttuale(Me.DittaCorrente, oParam.lContoCF, oParam.nEscomp, ckPnint.Checked, oParam.strIntegr, ckEsprec.Checked, dImporto, dImportoValuta)
            edSaldo.Text = dImporto.ToString
            edSaldov.Text = dImportoValuta.ToString

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' The integrative flag changes both the rows and the balance, so the grid is reloaded with the
    ''' current ordering before the balance is recomputed.
    ''' </summary>
    Public Overridable Sub ckPnint_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckPnint.CheckedChanged
        Dim dImporto As Decimal = 0
        Dim dImportoValuta As Decimal = 0
        Try
            ' Apri fills dsHlpa's PRINOT table, and a False result closes the form. AcceptChanges
            ' marks the loaded rows unchanged, and MoveFirst focuses the first row.
            If Not oCleHlpa.Apri(Me.DittaCorrente, nOrdin, oParam.bStanziamenti, oParam.lContoCF, oParam.nEscomp, ckPnint.Checked, oParam.strIntegr, dsHlpa) Then Me.Close()
            dcHlpa.DataSource = dsHlpa.Tables("PRINOT")
            dsHlpa.AcceptChanges()
            grvHlpa.MoveFirst()

            oCleHlpa.CalcolaSaldoAttuale(Me.DittaCorrente, oParam.lContoCF, oParam.nEscomp, ckPnint.Checked, oParam.strIntegr, ckEsprec.Checked, dImporto, dImportoValuta)
            edSaldo.Text = dImporto.ToString
            edSaldov.Text = dImportoValuta.ToString

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Each ordering handler also runs for the option being unchecked; the Checked test makes only
    ''' the newly checked one reload. The open-items view shows the item columns and hides the
    ''' registration, protocol and currency detail columns.
    ''' </summary>
    Public Overridable Sub opPartiteaperte_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opPartiteaperte.CheckedChanged

        Try
            RefreshGriglia()
            If opPartiteaperte.Checked Then
                nOrdin = 0
                If Not oCleHlpa.Apri(Me.DittaCorrente, nOrdin, oParam.bStanziamenti, oParam.lContoCF, oParam.nEscomp, ckPnint.Checked, oParam.strIntegr, dsHlpa) Then Me.Close()
                dcHlpa.DataSource = dsHlpa.Tables("PRINOT")
                dsHlpa.AcceptChanges()
                grvHlpa.MoveFirst()
                GctlSetVisEnab(pn_importo, True)
                GctlSetVisEnab(pn_numpar, True)
                GctlSetVisEnab(pn_alfpar, True)
                GctlSetVisEnab(pn_annpar, True)
                pn_numreg.Visible = False
                pn_datreg.Visible = False
                If ckVisValuta.Checked Then
                    GctlSetVisEnab(pn_impval, True)
                Else
                    pn_impval.Visible = False
                End If

                pn_codvalu.Visible = False
                xx_codvalu.Visible = False
                pn_numpro.Visible = False
                pn_cambio.Visible = False
                ' Stanziamenti rows show description and account; otherwise these are hidden, but
                ' the description comes back when the entity reports bRiferimFattureInCG.
                If oParam.bStanziamenti Then
                    GctlSetVisEnab(pn_descr, True)
                    GctlSetVisEnab(pn_conto, True)
                    GctlSetVisEnab(xx_conto, True)
                Else
                    pn_descr.Visible = False
                    pn_conto.Visible = False
                    xx_conto.Visible = False
                End If
                If oCleHlpa.bRiferimFattureInCG Then
                    GctlSetVisEnab(pn_descr, True)
                End If

                VisualizzaSeleziona()
            End If
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Chronological view (nOrdin 1): registration number and date, protocol and description are
    ''' shown, the account columns are hidden, and the currency columns follow ckVisValuta.
    ''' </summary>
    Public Overridable Sub opCronologico_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opCronologico.CheckedChanged

        Try
            RefreshGriglia()
            If opCronologico.Checked Then
                nOrdin = 1
                If Not oCleHlpa.Apri(Me.DittaCorrente, nOrdin, oParam.bStanziamenti, oParam.lContoCF, oParam.nEscomp, ckPnint.Checked, oParam.strIntegr, dsHlpa) Then Me.Close()
                dcHlpa.DataSource = dsHlpa.Tables("PRINOT")
                dsHlpa.AcceptChanges()
                grvHlpa.MoveFirst()
                GctlSetVisEnab(pn_importo, True)
                GctlSetVisEnab(pn_numpar, True)
                GctlSetVisEnab(pn_alfpar, True)
                GctlSetVisEnab(pn_annpar, True)
                GctlSetVisEnab(pn_numreg, True)
                GctlSetVisEnab(pn_datreg, True)
                pn_conto.Visible = False
                xx_conto.Visible = False
                If ckVisValuta.Checked Then
                    GctlSetVisEnab(pn_impval, True)
                    GctlSetVisEnab(pn_cambio, True)
                    GctlSetVisEnab(pn_codvalu, True)
                    GctlSetVisEnab(xx_codvalu, True)
                Else
                    pn_impval.Visible = False
                    pn_cambio.Visible = False
                    pn_codvalu.Visible = False
                    xx_codvalu.Visible = False
                End If
                GctlSetVisEnab(pn_numpro, True)
                GctlSetVisEnab(pn_descr, True)
                VisualizzaSeleziona()
            End If
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try


    End Sub


    ''' <summary>
    ''' Open and closed items (nOrdin 2): the column layout is the same as in the chronological
    ''' view, and only the ordering code passed to Apri differs.
    ''' </summary>
    Public Overridable Sub opPartite_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opPartite.CheckedChanged

        Try
            RefreshGriglia()
            If opPartite.Checked Then
                nOrdin = 2
                If Not oCleHlpa.Apri(Me.DittaCorrente, nOrdin, oParam.bStanziamenti, oParam.lContoCF, oParam.nEscomp, ckPnint.Checked, oParam.strIntegr, dsHlpa) Then Me.Close()
                dcHlpa.DataSource = dsHlpa.Tables("PRINOT")
                dsHlpa.AcceptChanges()
                grvHlpa.MoveFirst()
                GctlSetVisEnab(pn_importo, True)
                GctlSetVisEnab(pn_numpar, True)
                GctlSetVisEnab(pn_alfpar, True)
                GctlSetVisEnab(pn_annpar, True)
                GctlSetVisEnab(pn_numreg, True)
                GctlSetVisEnab(pn_datreg, True)
                pn_conto.Visible = False
                xx_conto.Visible = False
                If ckVisValuta.Checked Then
                    GctlSetVisEnab(pn_impval, True)
                    GctlSetVisEnab(pn_cambio, True)
                    GctlSetVisEnab(pn_codvalu, True)
                    GctlSetVisEnab(xx_codvalu, True)
                Else
                    pn_impval.Visible = False
                    pn_cambio.Visible = False
                    pn_codvalu.Visible = False
                    xx_codvalu.Visible = False
                End If
                GctlSetVisEnab(pn_numpro, True)
                GctlSetVisEnab(pn_descr, True)
                VisualizzaSeleziona()
            End If
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' A double-click confirms the focused row like OK, except on the tick column, so that ticking
    ''' rows does not close the form.
    ''' </summary>
    Public Overridable Sub grHlpa_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grHlpa.MouseDoubleClick

        If grvHlpa.FocusedColumn.Name <> "xx_select" Then
            cmdOk_Click(cmdOk, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Selection mode is on only when the caller set bFlag1 and the open-items view is active. In
    ''' that mode the tick column appears, the grid is enabled and every other column becomes
    ''' read-only. Otherwise the tick column is hidden and all columns are re-enabled. Returns True,
    ''' or False if an exception was logged.
    ''' </summary>
    Public Overridable Function VisualizzaSeleziona() As Boolean

        Dim nCt1 As Integer = 0
        Try

            If oParam.bFlag1 And opPartiteaperte.Checked Then
                GctlSetVisEnab(xx_select, True)
                grvHlpa.Enabled = True
                For nCt1 = 0 To grvHlpa.Columns.Count - 1
                    If grvHlpa.Columns(nCt1).Name <> "xx_select" Then
                        CType(grvHlpa.Columns(nCt1), NTSGridColumn).Enabled = False
                    End If
                Next
            Else
                xx_select.Visible = False
                For nCt1 = 0 To grvHlpa.Columns.Count - 1
                    CType(grvHlpa.Columns(nCt1), NTSGridColumn).Enabled = True
                Next
            End If

            Return True

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

    ''' <summary>
    ''' Called by each ordering handler before it reloads. It moves the binding position to the last
    ''' row and back to the first, then repaints the grid. The early exits skip this when PRINOT
    ''' does not exist yet (first load) or is empty.
    ''' </summary>
    Public Overridable Sub RefreshGriglia()
        Try

            If dsHlpa.Tables("PRINOT") Is Nothing Then
                Exit Sub
            End If
            If dsHlpa.Tables("PRINOT").Rows.Count = 0 Then
                Exit Sub
            End If

            dcHlpa.MoveLast()
            dcHlpa.MoveLast()
            dcHlpa.MoveFirst()
            grHlpa.Refresh()


        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
#End Region

End Class
