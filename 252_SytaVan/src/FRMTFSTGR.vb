' Shows a read-only grid of twelve amount columns per row, loaded by the CLETFSTTE entity for
' print type 1, 4 or 5, and lets the user drill into the movements behind a selected cell. The
' caller runs Init, then InitEntity, and sets the public filter fields before the form loads,
' because Load reads nTipoStampa and the drill-down passes the other fields straight to
' oCleStte.Elabora. Load fills the grid from table TTSTTFTE, computes per-cell colours through
' AssegnaColoriGriglia and relabels columns for the print type. The open button rebuilds the
' movements into a DataTable, trims it to the chosen cell and shows it in a modal FRMTFDEMO; a
' second button opens FRMCGPART for the row's bank account.
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Columns

Public Class FRMTFSTGR
	Inherits FRM__CHIL

    ''' <summary>
    ''' Entity that supplies the grid data, the period dates in arPeriodi and the movement detail;
    ''' its RemoteEvent handler is attached in InitEntity and detached when the form closes.
    ''' </summary>
    Public oCleStte As CLETFSTTE
    Public oCallParams As CLE__CLDP

    ''' <summary>
    ''' dsStgr holds table TTSTTFTE as filled by GetDataStgr, and dcStgr binds that table to the
    ''' grid; both are disposed when the form closes.
    ''' </summary>
    Public dsStgr As New DataSet
    Public dcStgr As New BindingSource

    ''' <summary>
    ''' Print type that selects captions, colouring and drill-down rules: 1 and 4 are bank views and
    ''' 5 is the item view; other values load data but get no special handling here.
    ''' </summary>
    Public nTipoStampa As Integer = 0
    ''' <summary>
    ''' Date range strings as read by CLN__STD.NTSCDate; strDataDa also captions column 2 in type 4
    ''' and is the lower bound for the type 5 detail window.
    ''' </summary>
    Public strDataDa As String = ""
    Public strDataA As String = ""
    ''' <summary>
    ''' Day count passed to Elabora; in type 5 it sets how far before the chosen date the detail
    ''' window starts, with -1 handled separately, and a type 4 drill-down overwrites it.
    ''' </summary>
    Public nGGragg As Integer = 0
    Public strVoceDa As String = ""
    Public strVoceA As String = ""
    Public dPercinso As Decimal = 0
    Public bRatingNull As Boolean = False
    Public bRating1 As Boolean = False
    Public bRating2 As Boolean = False
    Public bRating3 As Boolean = False
    Public bRating4 As Boolean = False
    Public bEliminaVociZero As Boolean = False
    Public strIntegr As String = ""
    Public nBancaDa As Integer = 0
    Public nBancaA As Integer = 0
    ''' <summary>
    ''' When True, -1 is passed to Elabora as the currency instead of nValuta.
    ''' </summary>
    Public bImpEuro As Boolean = False
    Public nValuta As Integer = 0
    Public strtipoScad As String = ""

    ''' <summary>
    ''' Stores menu, app and company, then builds the designer controls; there is no error handling
    ''' here, so an exception reaches the caller, and otherwise it returns True.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        ' Menu and app are stored first because translations, images and error logging all go
        ' through oApp.
        oMenu = Menu
        oApp = oMenu.App


        oCallParams = Param

        ' An explicit company overrides the application's current one.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If


        ' Cleared before the designer controls are built; Load later sets it to the print type
        ' before GctlSetRoules runs.
        Me.GctlTipoDoc = ""

        InitializeComponent()

        ' Taken after InitializeComponent so the form cannot be shrunk below its designed size.
        Me.MinimumSize = Me.Size

        Return True
    End Function

    ''' <summary>
    ''' Returns True once the handler is attached; on an exception the error is logged and the
    ''' function falls through, returning False.
    ''' </summary>
    Public Overridable Function InitEntity(ByRef CleStte As CLETFSTTE) As Boolean
        Try
            oCleStte = CleStte
            AddHandler oCleStte.RemoteEvent, AddressOf Me.GestisciEventiEntity

            Return True
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

    Public Overridable Sub InitControls()
        ' Layout is suspended around the whole setup and resumed at the end even if a step fails,
        ' because the catch sits inside the pair.
        Call Me.InitControlsBeginEndInit(Me, False)
        Try

            ' Missing toolbar images are ignored so the rest of the setup still runs.
            Try
                Me.tlbApri.GlyphPath = (oApp.ChildImageDir & "\open.gif")
                Me.tlbVisPart.GlyphPath = (oApp.ChildImageDir & "\prngrid.gif")
                Me.tlbEsci.GlyphPath = (oApp.ChildImageDir & "\exit.gif")
            Catch ex1 As Exception
            End Try

            Me.tlbMain.NTSSetToolTip()

            ' GRIGLIA DEI PARAMETRI
            Me.grvPngr.NTSSetParam(oMenu, oApp.Tr(Me, 128230022697645308, "GRIGLIA"))

            Me.xx_desbanca.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129634007456044922, "Banca"), 10, True)
            Me.xx_tiposaldo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129634007471240234, "Tipo saldo"), 10, True)
            ' The credit line column and all twelve amount columns share one whole-number format
            ' with a range of plus or minus 999,999,999.
            Me.tt_fido.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129634007482285156, "Fido"), "#,##0", 9, -999999999, 999999999)
            Me.tt_imp1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129634007491640625, "Importo"), "#,##0", 9, -999999999, 999999999)
            Me.tt_imp2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129634007500683594, "Importo"), "#,##0", 9, -999999999, 999999999)
            Me.tt_imp3.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129634007511884766, "Importo"), "#,##0", 9, -999999999, 999999999)
            Me.tt_imp4.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129634007520205078, "Importo"), "#,##0", 9, -999999999, 999999999)
            Me.tt_imp5.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129634007529003906, "Importo"), "#,##0", 9, -999999999, 999999999)
            Me.tt_imp6.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129634007536367187, "Importo"), "#,##0", 9, -999999999, 999999999)
            Me.tt_imp7.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129634007544121094, "Importo"), "#,##0", 9, -999999999, 999999999)
            Me.tt_imp8.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129634007551240234, "Importo"), "#,##0", 9, -999999999, 999999999)
            Me.tt_imp9.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129634007557880859, "Importo"), "#,##0", 9, -999999999, 999999999)
            Me.tt_imp10.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129634007566201172, "Importo"), "#,##0", 9, -999999999, 999999999)
            Me.tt_imp11.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129634007573398437, "Importo"), "#,##0", 9, -999999999, 999999999)
            Me.tt_imp12.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129634007581718750, "Importo"), "#,##0", 9, -999999999, 999999999)
            Me.tt_codbanc.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 130366932304221840, "Cod. banca"), 62)
            Me.tb_conbanc.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 130366940992444840, "Conto banca"), 6)

            ' The grid is display-only, with no new rows and editing disabled; the drill-down
            ' works from the focused row and column.
            Me.grvPngr.NTSAllowInsert = False
            Me.grvPngr.Enabled = False

            ' Registers the backcolor_tt_impN columns that AssegnaColoriGriglia adds to the data
            ' table and fills per cell; the names must match the ones built there.
            Me.grvPngr.AddColumnBackColor("backcolor_tt_imp1")
            Me.grvPngr.AddColumnBackColor("backcolor_tt_imp2")
            Me.grvPngr.AddColumnBackColor("backcolor_tt_imp3")
            Me.grvPngr.AddColumnBackColor("backcolor_tt_imp4")
            Me.grvPngr.AddColumnBackColor("backcolor_tt_imp5")
            Me.grvPngr.AddColumnBackColor("backcolor_tt_imp6")
            Me.grvPngr.AddColumnBackColor("backcolor_tt_imp7")
            Me.grvPngr.AddColumnBackColor("backcolor_tt_imp8")
            Me.grvPngr.AddColumnBackColor("backcolor_tt_imp9")
            Me.grvPngr.AddColumnBackColor("backcolor_tt_imp10")
            Me.grvPngr.AddColumnBackColor("backcolor_tt_imp11")
            Me.grvPngr.AddColumnBackColor("backcolor_tt_imp12")

            ' The script hook runs last, so it sees controls that are already configured.
            Me.NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Call Me.InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overridable Sub FRMTFSTGR_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim r As Integer = 0
        Dim dtrT As DataRow

        Try
            ' Controls are configured before data binding, so the column settings exist when
            ' captions are changed below.
            InitControls()


            Me.Cursor = Cursors.WaitCursor

            ' If the entity cannot load the data, the form closes without showing anything.
            If Not oCleStte.GetDataStgr(nTipoStampa, dsStgr) Then
                Me.Close()
                Exit Sub
            End If

            dcStgr.DataSource = dsStgr.Tables("TTSTTFTE")

            ' Colours are computed on every row before binding; AssegnaColoriGriglia also adds the
            ' colour columns when it handles the first row.
            For Each dtrT In dsStgr.Tables("TTSTTFTE").Rows
                AssegnaColoriGriglia(dtrT)
            Next


            ' Commits the colour values so the loaded data starts with no pending changes.
            dsStgr.AcceptChanges()

            grPngr.DataSource = dcStgr

            Select Case nTipoStampa
                Case 1
                    Me.Text = oApp.Tr(Me, 129633982255927734, "Proiezione saldi banche")

                    ' Column N shows period N-1 of arPeriodi as day/month only; the drill-down
                    ' later rebuilds a full date from this caption, so the format matters.
                    For r = 1 To 12
                        grvPngr.Columns("tt_imp" & r.ToString).Caption = CLN__STD.NTSCDate(oCleStte.arPeriodi(r - 1)).ToString("dd/MM")
                    Next

                    Dim StgcPosF As StyleFormatCondition

                    ' Bolds only the xx_tiposaldo cell, not the row, where its value equals the
                    ' text "Disponibile".
                    StgcPosF = New StyleFormatCondition(FormatConditionEnum.Equal, xx_tiposaldo, Nothing, "Disponibile")
                    StgcPosF.ApplyToRow = False
                    StgcPosF.Appearance.Font = New Font(StgcPosF.Appearance.Font, FontStyle.Bold)

                    grvPngr.FormatConditions.Add(StgcPosF)


                Case 4

                    Me.Text = oApp.Tr(Me, 129633982672724609, "Posizione finanziaria netta")

                    ' Only columns 2 and 3 stay visible: column 2 is captioned with the start date
                    ' and column 3 with the translated "Disponibile"; the others get an empty
                    ' caption, which the drill-down rejects.
                    For r = 1 To 12
                        If r = 2 Then
                            grvPngr.Columns("tt_imp2").Caption = CLN__STD.NTSCDate(strDataDa).ToShortDateString
                        ElseIf r = 3 Then
                            grvPngr.Columns("tt_imp3").Caption = oApp.Tr(Me, 129763588756216123, "Disponibile")
                        Else
                            grvPngr.Columns("tt_imp" & r.ToString).Caption = ""
                            grvPngr.Columns("tt_imp" & r.ToString).Visible = False
                        End If
                    Next

                Case 5

                    ' The item view hides the bank-specific columns and the account button, and
                    ' reuses the bank and balance-type columns as section and item labels.
                    tt_codbanc.Visible = False
                    tb_conbanc.Visible = False
                    tlbVisPart.Visible = False

                    Me.Text = oApp.Tr(Me, 129633982684960937, "Proiezione saldi voci (cash flow)")
                    xx_desbanca.Caption = oApp.Tr(Me, 129634024973398437, "Sez.")
                    xx_tiposaldo.Caption = oApp.Tr(Me, 129634025240517578, "Voce")

                    tt_fido.Visible = False

                    For r = 1 To 12
                        grvPngr.Columns("tt_imp" & r.ToString).Caption = CLN__STD.NTSCDate(oCleStte.arPeriodi(r - 1)).ToString("dd/MM")
                    Next

            End Select

            ' Rules keyed by print type are applied after all captions and visibility are set.
            Me.GctlTipoDoc = nTipoStampa.ToString
            Me.GctlSetRoules()

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' The cursor is reset here as well, since an exception skips the reset above.
            Me.Cursor = Cursors.Default
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRMTFSTGR_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Cleanup errors are swallowed so that closing always completes.
            Me.dcStgr.Dispose()
            Me.dsStgr.Dispose()
            RemoveHandler oCleStte.RemoteEvent, AddressOf Me.GestisciEventiEntity
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Validates the focused row and column, works out a cutoff date in strDatach, asks Elabora for
    ''' movements into dtbDemo, filters them and shows them modally.
    ''' </summary>
    Public Overridable Sub tlbApri_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApri.ItemClick
        Dim strDescVoci As String = ""

        Dim dtbDemo As New DataTable
        Dim demoForm As FRMTFDEMO = Nothing
        Dim strDatach As String = ""
        ' Working copies of the range; the fido branch and the type 4 path replace them before
        ' Elabora is called.
        Dim strDatadaElab As String = strDataDa
        Dim strDataaElab As String = strDataA
        Dim strDatadaDett As String = ""

        ' Caption of the first period, used to tell whether a later day/month column falls in the
        ' next calendar year.
        Dim strCaptionCol As String = grvPngr.Columns("tt_imp1").Caption

        Dim FebBis As Boolean = False

        Try

            If grvPngr.NTSGetCurrentDataRow() Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129634035647695312, "Selezionare prima una riga nella griglia"))
                Exit Sub
            End If

            If nTipoStampa = 1 Or nTipoStampa = 4 Then
                If CLN__STD.NTSCStr(grvPngr.NTSGetCurrentDataRow("tt_tiposaldo")) <> "A" _
                    And CLN__STD.NTSCStr(grvPngr.NTSGetCurrentDataRow("tt_tiposaldo")) <> "B" _
                    And CLN__STD.NTSCStr(grvPngr.NTSGetCurrentDataRow("tt_tiposaldo")) <> "I" _
                    And CLN__STD.NTSCStr(grvPngr.NTSGetCurrentDataRow("tt_tiposaldo")) <> "P" Then

                    oApp.MsgBoxErr(oApp.Tr(Me, 129634880548251953, "Non è possibile visualizzare i movimenti quando si è posizionati su una riga di totalizzazione"))
                    Exit Sub
                End If

                If grvPngr.FocusedColumn.Caption = "" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129634880566083984, "Posizionati su una colonna contenente gli importi (l'intestazione di colonna deve contenere una data)"))
                    Exit Sub
                End If

                If grvPngr.FocusedColumn.Name.IndexOf("tt_imp") = -1 Then
                    If grvPngr.FocusedColumn.Name = "tt_fido" And (CLN__STD.NTSCStr(grvPngr.NTSGetCurrentDataRow("tt_tiposaldo")) = "I" Or CLN__STD.NTSCStr(grvPngr.NTSGetCurrentDataRow("tt_tiposaldo")) = "P") Then
                        strDatadaElab = strDataDa
                        strDatach = strDatadaElab
                        strDataaElab = CLN__STD.NTSCDate(strDatadaElab).AddDays(-1).ToShortDateString

                    ElseIf nTipoStampa = 4 And grvPngr.FocusedColumn.Name <> "tt_imp2" Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129763619898469915, "Posizionati su una colonna contenente gli importi (no 'fido' e 'disponibile')"))
                        Exit Sub
                    Else
                        oApp.MsgBoxErr(oApp.Tr(Me, 129634880582968750, "Posizionati su una colonna contenente gli importi o sulla cella 'Fido' (ovvero ripresa saldo) di incassi o pagamenti"))
                        Exit Sub
                    End If
                Else

                    If nTipoStampa = 1 Then
                        ' The day/month caption becomes a full date; if it falls in an earlier
                        ' month than the first column, it moves to the next year. Example: first
                        ' column 15/11 and chosen column 10/02 give month 2 < 11, so the date is
                        ' 10/02 one year later. A 29/02 caption that converts to 01/01/1900 is
                        ' taken as 28/02, and one day is added back after the year shift.
                        strDatach = CLN__STD.NTSCDate(grvPngr.FocusedColumn.Caption).ToShortDateString

                        If CLN__STD.NTSCStr(grvPngr.FocusedColumn.Caption) = "29/02" And strDatach = "01/01/1900" Then
                            FebBis = True
                            strDatach = CLN__STD.NTSCDate("28/02").ToShortDateString
                        End If

                        If CLN__STD.NTSCDate(strDatach).Month < CLN__STD.NTSCDate(strCaptionCol).Month Then
                            strDatach = DateAdd(DateInterval.Year, 1, CLN__STD.NTSCDate(strDatach)).ToShortDateString
                            If FebBis Then
                                strDatach = CLN__STD.NTSCDate(strDatach).AddDays(1).ToShortDateString
                            End If
                        End If
                    Else
                        If nTipoStampa = 4 And grvPngr.FocusedColumn.Name <> "tt_imp2" Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 129732604360813053, "Posizionati su una colonna contenente gli importi (no 'fido' e 'disponibile')"))
                            Exit Sub
                        End If

                        ' Column 2 in type 4 already carries the start date as its caption, so
                        ' that caption is used as the cutoff as it is.
                        strDatach = grvPngr.FocusedColumn.Caption
                    End If

                End If

                Me.Cursor = Cursors.WaitCursor

                Dim r As DataRow = grvPngr.NTSGetCurrentDataRow

                ' Type 4 rebuilds the movements from today to 31/12/2099, with nGGragg set to the
                ' days from today to the start date plus one; for example, today 10/05 and start
                ' 15/05 give 6. This also changes the public field for later clicks.
                If nTipoStampa = 4 Then

                    nGGragg = CLN__STD.NTSCInt(DateDiff("d", Date.Now, CLN__STD.NTSCDate(strDatadaElab), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)) + 1

                    strDataaElab = CLN__STD.IntSetDate("31/12/2099")
                    strDatadaElab = Date.Now.ToShortDateString


                End If

                ' Called with type 1 for both bank views and restricted to the row's ABI, CAB and
                ' balance type; the X origin flag comes from the row and the currency from the
                ' euro switch. On failure the Finally block still resets the cursor.
                If Not oCleStte.Elabora(1, nBancaDa, nBancaA, strDatadaElab, strDataaElab, strVoceDa, strVoceA, nGGragg, dPercinso, bRatingNull, bRating1, bRating2, bRating3, bRating4, strIntegr, CLN__STD.NTSCInt(IIf(bImpEuro, -1, nValuta)), True, dtbDemo, IIf(CLN__STD.NTSCStr(r("tt_origine")) = "X", True, False), _
                                    CLN__STD.NTSCInt(r("tt_abi")), CLN__STD.NTSCInt(r("tt_cab")), CLN__STD.NTSCStr(r("tt_tiposaldo")), False, strtipoScad) Then
                    Exit Sub
                End If

                r = Nothing


                Me.Cursor = Cursors.Default

            ElseIf nTipoStampa = 5 Then

                ' Type 5 opens only rows with balance type A.
                If CLN__STD.NTSCStr(grvPngr.NTSGetCurrentDataRow("tt_tiposaldo")) <> "A" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129634039349013672, "Non è possibile visualizzare i movimenti quando si è posizionati su una riga di totalizzazione"))
                    Exit Sub
                End If

                If grvPngr.FocusedColumn.Caption = "" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129634231302060547, "Posizionati su una colonna contenente gli importi (l'intestazione di colonna deve contenere una data)"))
                    Exit Sub
                End If

                If grvPngr.FocusedColumn.Name.IndexOf("tt_imp") = -1 Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129634240009326172, "Posizionati su una colonna contenente gli importi"))
                    Exit Sub
                End If

                ' Same day/month-to-date conversion as in type 1, including the 29/02 and
                ' year-wrap handling.
                strDatach = CLN__STD.NTSCDate(grvPngr.FocusedColumn.Caption).ToShortDateString

                If CLN__STD.NTSCStr(grvPngr.FocusedColumn.Caption) = "29/02" And strDatach = "01/01/1900" Then
                    FebBis = True
                    strDatach = CLN__STD.NTSCDate("28/02").ToShortDateString
                End If

                If CLN__STD.NTSCDate(strDatach).Month < CLN__STD.NTSCDate(strCaptionCol).Month Then
                    strDatach = DateAdd(DateInterval.Year, 1, CLN__STD.NTSCDate(strDatach)).ToShortDateString
                    If FebBis Then
                        strDatach = CLN__STD.NTSCDate(strDatach).AddDays(1).ToShortDateString
                    End If
                End If


                ' The detail window starts before the cutoff: with nGGragg -1 it is
                ' CLN__STD.FineMese of the date 32 days earlier, otherwise it is nGGragg days
                ' earlier; for example, cutoff 20/03 with nGGragg 7 gives 13/03.
                If nGGragg = -1 Then
                    strDatadaDett = CLN__STD.FineMese(CLN__STD.NTSCDate(strDatach).AddDays(-32).ToShortDateString)
                Else
                    strDatadaDett = CLN__STD.NTSCDate(strDatach).AddDays(nGGragg * -1).ToShortDateString
                End If

                'se la data da sul dettaglio è precedente alla data iniziale sulla testata metto come data iniziale  la data iniziale sulla testata
                If CLN__STD.NTSCDate(strDatadaDett) < CLN__STD.NTSCDate(strDataDa) Then
                    strDatadaDett = strDataDa
                End If

                Me.Cursor = Cursors.WaitCursor


                ' Type 5 uses the full header range and no bank filter; the rows are narrowed to
                ' the item afterwards.
                If Not oCleStte.Elabora(nTipoStampa, nBancaDa, nBancaA, strDatadaElab, strDataA, strVoceDa, strVoceA, nGGragg, dPercinso, bRatingNull, bRating1, bRating2, bRating3, bRating4, strIntegr, CLN__STD.NTSCInt(IIf(bImpEuro, -1, nValuta)), True, dtbDemo, IIf(CLN__STD.NTSCStr(grvPngr.NTSGetCurrentDataRow("tt_origine")) = "X", True, False), 0, 0, "", False, strtipoScad) Then
                    Exit Sub
                End If

                Me.Cursor = Cursors.Default

            End If

            ' Movements registered after the cutoff date are deleted, and AcceptChanges then
            ' removes the deleted rows from the table.
            For Each dtrD As DataRow In dtbDemo.Rows
                If CLN__STD.NTSCDate(dtrD("xx_datreg")) > CLN__STD.NTSCDate(strDatach) Then
                    dtrD.Delete()
                End If
            Next

            dtbDemo.AcceptChanges()

            If nTipoStampa = 1 Or nTipoStampa = 4 Then

                ' For an A row tied to a bank code, only movements with the same tb_codbanc are
                ' kept; other rows keep every bank that Elabora returned.
                If CLN__STD.NTSCInt(grvPngr.NTSGetCurrentDataRow("tt_codbanc")) <> 0 And CLN__STD.NTSCStr(grvPngr.NTSGetCurrentDataRow("tt_tiposaldo")) = "A" Then
                    For Each dtrD As DataRow In dtbDemo.Rows
                        If CLN__STD.NTSCInt(dtrD("tb_codbanc")) <> CLN__STD.NTSCInt(grvPngr.NTSGetCurrentDataRow("tt_codbanc")) Then
                            dtrD.Delete()
                        End If
                    Next

                    dtbDemo.AcceptChanges()
                End If

            ElseIf nTipoStampa = 5 Then

                ' Keeps only movements after the window start; a movement on the start day
                ' survives only when the start and the cutoff are the same day, as happens when
                ' the clamp to strDataDa makes them equal.
                For Each dtrD As DataRow In dtbDemo.Rows
                    If CLN__STD.NTSCDate(dtrD("xx_datreg")) <= CLN__STD.NTSCDate(strDatadaDett) Then
                        If CLN__STD.NTSCDate(dtrD("xx_datreg")) = CLN__STD.NTSCDate(strDatadaDett) And CLN__STD.NTSCDate(strDatadaDett) = CLN__STD.NTSCDate(strDatach) Then
                        Else
                            dtrD.Delete()
                        End If
                    End If
                Next


                dtbDemo.AcceptChanges()

                ' Then keeps only movements whose an_codvfde matches the row's tb_codvfde.
                For Each dtrD As DataRow In dtbDemo.Rows
                    If CLN__STD.NTSCStr(dtrD("an_codvfde")) <> CLN__STD.NTSCStr(grvPngr.NTSGetCurrentDataRow("tb_codvfde")) Then
                        dtrD.Delete()
                    End If
                Next


                dtbDemo.AcceptChanges()

            End If

            ' The detail form receives the table under the name DEMO in its dsDemo set.
            dtbDemo.TableName = "DEMO"

            demoForm = NTSNewFormModal("FRMTFDEMO")

            ' If the detail form cannot initialise, the click ends here; Finally still disposes
            ' the form.
            If Not demoForm.Init(oMenu, Nothing, DittaCorrente, Nothing) Then
                Exit Sub
            End If

            demoForm.InitEntity(oCleStte)

            demoForm.nTipoStampa = nTipoStampa

            demoForm.dsDemo.Tables.Add(dtbDemo)

            demoForm.ShowDialog()

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Always runs: empties the movement table, disposes the modal form and restores the
            ' cursor, whether the click succeeded, exited early or failed.
            dtbDemo.Clear()

            If Not demoForm Is Nothing Then
                demoForm.Dispose()
            End If

            demoForm = Nothing

            Me.Cursor = Cursors.Default
        End Try


    End Sub

    ''' <summary>
    ''' Opens FRMCGPART, passing the focused row's bank account.
    ''' </summary>
    Public Overridable Sub tlbVisPart_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbVisPart.ItemClick
        Dim strParame As String = ""

        Try

            If grvPngr.NTSGetCurrentDataRow() Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130366946186212535, "Selezionare prima una riga nella griglia"))
                Exit Sub
            End If


            ' The row must carry an account code; zero means no linked account.
            If CLN__STD.NTSCInt(grvPngr.NTSGetCurrentDataRow("tb_conbanc")) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130366946424738805, "La riga di griglia su cui si è posizionati non è collegata ad una banca collegata ad un sottoconto BANCA"))
                Exit Sub
            End If


            ' Builds a semicolon-separated parameter string of fixed-width fields; the row's
            ' account, formatted to nine digits (123 becomes 000000123), is given twice as both
            ' ends of a range.
            strParame = "C;"
            strParame += "0000;"
            strParame += "".PadLeft(31)
            strParame += "          ;"
            strParame += "          ;"
            strParame += CLN__STD.NTSCInt(grvPngr.NTSGetCurrentDataRow("tb_conbanc")).ToString("000000000") & ";"
            strParame += CLN__STD.NTSCInt(grvPngr.NTSGetCurrentDataRow("tb_conbanc")).ToString("000000000") & ";"
            strParame += "0"


            oMenu.RunChild("SytaVan", "FRMCGPART", "", DittaCorrente, "", "BNCGPART", Nothing, strParame, True, True)
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub


    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Me.Close()
    End Sub


    Public Overridable Sub grvPngr_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles grvPngr.CustomDrawCell
        Try

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Gives each of the row's twelve amount cells a colour value in backcolor_tt_impN; returns
    ''' True on success and False after a logged exception.
    ''' </summary>
    Public Overridable Function AssegnaColoriGriglia(ByRef dtrT As DataRow) As Boolean

        Dim nCol As Integer = 0
        Dim bVaped As Boolean = False
        Dim nFidoTot As Decimal = 0

        Try

            If dtrT Is Nothing Then
                Return True
            End If

            ' The row state is captured before any writes, so the colour writes can be committed
            ' only on rows that were unchanged.
            Dim rs As DataRowState = dtrT.RowState

            ' The twelve Integer colour columns are added to the table once, when the first row is
            ' handled.
            If Not dtrT.Table.Columns.Contains("backcolor_tt_imp1") Then
                For nCol = 1 To 12
                    dtrT.Table.Columns.Add("backcolor_tt_imp" & nCol.ToString, GetType(Integer))
                Next
            End If

            ' Every cell is reset to -1 first, so rows that match no rule, and all rows of print
            ' types other than 1, carry -1.
            For nCol = 1 To 12
                dtrT("backcolor_tt_imp" & nCol.ToString) = -1
            Next

            If nTipoStampa <> 1 Then
                Return True
            End If

            ' A row with balance type A and report type B gets orange on its negative amounts.
            If CLN__STD.NTSCStr(dtrT("tt_tiposaldo")) = "A" And CLN__STD.NTSCStr(dtrT("tb_tiprap")) = "B" Then
                For nCol = 1 To 12
                    If CLN__STD.NTSCDec(dtrT("tt_imp" & nCol.ToString)) < 0 Then
                        dtrT("backcolor_tt_imp" & nCol.ToString) = System.Drawing.Color.Orange.ToArgb
                    End If
                Next

            End If

            ' For balance type C with tt_tipork 0, negative amounts are red. Other amounts are
            ' yellow when they are non-zero and below the total tt_fido of all type B rows with
            ' the same ABI and CAB, provided that total is non-zero. Example: with a total of
            ' 50,000, an amount of 20,000 is yellow and 60,000 stays uncoloured.
            If CLN__STD.NTSCStr(dtrT("tt_tiposaldo")) = "C" And CLN__STD.NTSCStr(dtrT("tt_tipork")) = "0" Then

                For nCol = 1 To 12

                    If CLN__STD.NTSCDec(dtrT("tt_imp" & nCol.ToString)) < 0 Then
                        dtrT("backcolor_tt_imp" & nCol.ToString) = System.Drawing.Color.Red.ToArgb
                    Else
                        nFidoTot = 0

                        For Each dtrA As DataRow In dsStgr.Tables("TTSTTFTE").Select("tb_tiprap = 'B' AND tt_abi = " & CLN__STD.NTSCStr(dtrT("tt_abi")) & " AND tt_cab = " & CLN__STD.NTSCStr(dtrT("tt_cab")))
                            nFidoTot = nFidoTot + CLN__STD.NTSCDec(dtrA("tt_fido"))
                        Next

                        If CLN__STD.NTSCDec(dtrT("tt_imp" & nCol.ToString)) < nFidoTot _
                            And CLN__STD.NTSCDec(dtrT("tt_imp" & nCol.ToString)) <> 0 _
                            And nFidoTot <> 0 Then
                            dtrT("backcolor_tt_imp" & nCol.ToString) = System.Drawing.Color.Yellow.ToArgb
                        End If

                    End If

                Next

            End If

            ' For type A rows with report type C, D, E or Z, the amount is used as it is for C and
            ' sign-reversed otherwise, and it is red when it exceeds tb_fido. Example: type D,
            ' amount -30,000 and fido 20,000 give 30,000 > 20,000, so red. The tt_tiposaldo and
            ' tb_tiprap tests keep the three rules from applying to the same row.
            If CLN__STD.NTSCStr(dtrT("tt_tiposaldo")) = "A" And (CLN__STD.NTSCStr(dtrT("tb_tiprap")) = "C" Or CLN__STD.NTSCStr(dtrT("tb_tiprap")) = "D" Or CLN__STD.NTSCStr(dtrT("tb_tiprap")) = "E" Or CLN__STD.NTSCStr(dtrT("tb_tiprap")) = "Z") Then

                For nCol = 1 To 12
                    If CLN__STD.NTSCDec(dtrT("tt_imp" & nCol.ToString)) <> 0 And CLN__STD.NTSCDec(dtrT("tt_imp" & nCol.ToString)) * CLN__STD.NTSCInt(IIf(CLN__STD.NTSCStr(dtrT("tb_tiprap")) = "C", 1, -1)) > CLN__STD.NTSCDec(dtrT("tb_fido")) Then
                        dtrT("backcolor_tt_imp" & nCol.ToString) = System.Drawing.Color.Red.ToArgb
                    End If
                Next

            End If

            ' Keeps an unchanged row Unchanged after the colour writes; rows that already had
            ' pending changes keep them.
            If rs = DataRowState.Unchanged Then
                dtrT.AcceptChanges()
            End If

            Return True
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

End Class
