''' <summary>
''' A child form for editing the articles attached to one promotion, shown in a grid bound through
''' dcArpr to the "artprom" table of dsArpr. The caller runs Init, then InitEntity to attach the
''' CLEMGPROM entity, whose remote events go to GestisciEventiEntity; Load then reads the promotion
''' code from the DataRow in oCallParams.ctlPar1, asks the entity to open the detail and binds the
''' grid. Adding articles through the zoom, deleting all or checked rows, bulk-setting the detail
''' code and the check-box buttons all go through entity methods. After these, the grid is rebound
''' where needed and AbilitaTlbSecondoGriglia realigns the toolbar. Salva acts as the gate before
''' leaving a row, closing, refreshing or printing, and a False result cancels that action.
''' </summary>
Public Class FRMMGARPR
    Inherits FRM__CHIL

#Region "Dichiarazioni Wizard"
    ''' <summary>
    ''' These six values are set only here at declaration and are exposed through read-only
    ''' properties, so callers can read them but never change them.
    ''' </summary>
    Dim Moduli_P As Integer = 36
    Public ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property

    Dim ModuliExt_P As Integer = 4096
    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property

    Dim ModuliSup_P As Integer = 0
    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property

    Dim ModuliSupExt_P As Integer = 0
    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property

    Dim ModuliPtn_P As Integer = 0
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property

    Dim ModuliPtnExt_P As Integer = 0
    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property

    ''' <summary>
    ''' Must run before the form is shown, since it builds the controls with InitializeComponent; it
    ''' stores the menu, its application object and the call parameters, and always returns True.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        ' An empty company argument falls back to the application's current company.
        If Ditta = "" Then
            DittaCorrente = oApp.Ditta()
        Else
            DittaCorrente = Ditta
        End If
        InitializeComponent()
        ' Set after InitializeComponent so the designed size is known; the user can enlarge the
        ' form but not shrink it below its layout.
        Me.MinimumSize = Me.Size
        'non allocare altri componenti
        Return True
    End Function
#End Region

    ''' <summary>
    ''' Set by InitEntity; Load, every button and Salva use it without a null check, so InitEntity
    ''' must come before Load.
    ''' </summary>
    Public oCleArpr As CLEMGPROM
    ''' <summary>
    ''' Filter text returned by the article zoom in cmdSeleziona and passed to the entity to add the
    ''' matching articles.
    ''' </summary>
    Public strWhereArtico As String = ""
    ''' <summary>
    ''' Load passes this to ApriDettaglio and afterwards reads its "artprom" table, which every
    ''' later handler and AbilitaTlbSecondoGriglia expect to exist.
    ''' </summary>
    Public dsArpr As DataSet
    ''' <summary>
    ''' Sits between the "artprom" table and grArpr; its Position is the current row used by delete,
    ''' restore and the checked-row loop.
    ''' </summary>
    Public dcArpr As New BindingSource
    ''' <summary>
    ''' ctlPar1 must hold the promotion DataRow carrying tb_codtpro, tb_destpro, tb_datagg and
    ''' tb_datscad, which are read on load, add, delete and label building.
    ''' </summary>
    Public oCallParams As CLE__CLDP

    ''' <summary>
    ''' Each call adds another handler for the entity's RemoteEvent.
    ''' </summary>
    Public Overridable Sub InitEntity(ByVal oCleArpr As CLEMGPROM)

        Me.oCleArpr = oCleArpr
        AddHandler Me.oCleArpr.RemoteEvent, AddressOf GestisciEventiEntity

    End Sub

#Region "InitControls, Gestione grafica"

    ''' <summary>
    ''' Setup runs between InitControlsBeginEndInit(False) and (True); because any error is caught
    ''' and logged rather than rethrown, the closing call always runs.
    ''' </summary>
    Public Overridable Sub InitControls()

        InitControlsBeginEndInit(Me, False)

        Try
            LoadImage()
            tlbMain.NTSSetToolTip()

            'DEFINIZIONE GRIGLIE
            grvArpr.NTSSetParam(oMenu, oApp.Tr(Me, 128516998324375000, "Griglia Dettaglio Promozioni Articoli"))

            apr_codart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128517014915937500, "Articolo"), CLN__STD.CodartMaxLen, False)
            xx_desart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128517014993906250, "Descrizione articolo"), 40)
            ' The detail-promotion code column is numeric, formatted "#,##0" and bounded between 0
            ' and 999.
            apr_coddpro.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128517015042968750, "Dettaglio prom."), "#,##0", 3, 0, 999)
            xx_desdpro.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128517015145156250, "Descr. dettaglio prom."), 0)
            apr_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128517015206093750, "Note"), 0)
            ' The selection column stores "S" when checked and "N" when not; the select, deselect,
            ' invert and delete-checked handlers all compare against these two letters.
            xx_checked.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128517777081562500, "Seleziona"), "S", "N")

            'ZOOM
            apr_codart.NTSSetParamZoom("ZOOMARTICO")
            apr_coddpro.NTSSetParamZoom("ZOOMTABDPRO")

            apr_codart.NTSSetRichiesto()
            ' Both description columns are display only and cannot be typed into.
            xx_desart.Enabled = False
            xx_desdpro.Enabled = False

            ' Runs the InitControls script hook after every default above, so nothing it sets is
            ' overwritten by them.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            Dim strTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        InitControlsBeginEndInit(Me, True)

    End Sub

    Public Overridable Sub LoadImage()
        ' Each glyph has its own Try, so a missing image file on one button is skipped without
        ' stopping the remaining ones.
        Try : tlbNuovo.GlyphPath = oApp.ChildImageDir & "\new.gif" : Catch ex As Exception : End Try
        Try : tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif" : Catch ex As Exception : End Try
        Try : tlbCancella.GlyphPath = oApp.ChildImageDir & "\delete.gif" : Catch ex As Exception : End Try
        Try : tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif" : Catch ex As Exception : End Try
        Try : tlbImposta.GlyphPath = oApp.ChildImageDir & "\elabora.gif" : Catch ex As Exception : End Try
        Try : tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif" : Catch ex As Exception : End Try
        Try : tlbStampa.GlyphPath = oApp.ChildImageDir & "\print.gif" : Catch ex As Exception : End Try
        Try : tlbStampaVideo.GlyphPath = oApp.ChildImageDir & "\prnscreen.gif" : Catch ex As Exception : End Try
        Try : tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif" : Catch ex As Exception : End Try
        Try : tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif" : Catch ex As Exception : End Try
    End Sub
#End Region

#Region "Gestione Finestra e Gestione grafica"
    ''' <summary>
    ''' Releases the binding source, then detaches "artprom" from the dataset before disposing the
    ''' dataset.
    ''' </summary>
    Public Overridable Sub FRMMGARPR_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try
            dcArpr.Dispose()
            If Not dsArpr Is Nothing Then
                If Not dsArpr.Tables("artprom") Is Nothing Then dsArpr.Tables.Remove("artprom")
                dsArpr.Dispose()
            End If
        Catch ex As Exception
            Dim strTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub FRMMGARPR_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Salva(True) asks about pending edits; a False result, from Cancel, a failed check or
            ' save, or an exception, keeps the form open.
            If Not Salva(True) Then e.Cancel = True
        Catch ex As Exception
            Dim strTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: controls are configured first, then any leftover "artprom" table is dropped,
    ''' and only then is the detail reopened and bound.
    ''' </summary>
    Public Overridable Sub FRMMGARPR_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            InitControls()

            If Not dsArpr Is Nothing Then
                ' Dropping an existing "artprom" table lets a table of that name be loaded again
                ' without clashing with the old one.
                If Not dsArpr.Tables("artprom") Is Nothing Then dsArpr.Tables.Remove("artprom")
            End If

            ' The promotion code comes from tb_codtpro of the row passed in ctlPar1, converted
            ' with NTSCInt; a False result closes the form instead of binding.
            If oCleArpr.ApriDettaglio(DittaCorrente, CLN__STD.NTSCInt(CType(oCallParams.ctlPar1, DataRow)!tb_codtpro), dsArpr) = True Then

                dcArpr.DataSource = dsArpr.Tables("artprom")
                ' Marks every loaded row as Unchanged, so any row state Salva later checks, such
                ' as Added, reflects only edits made in the grid.
                dsArpr.AcceptChanges()
                grArpr.DataSource = dcArpr

                GctlSetRoules()

                ' For example, code 5 described "summer sale" gives "PROMOZIONE--> '5' - SUMMER
                ' SALE   valida dal " followed by the start date, " al " and the end date, with
                ' the dates formatted by CStr.
                lbDescr.Text = "PROMOZIONE--> '" & CLN__STD.NTSCStr(CType(oCallParams.ctlPar1, DataRow)!tb_codtpro) & "' - " & _
                                        UCase(CLN__STD.NTSCStr(CType(oCallParams.ctlPar1, DataRow)!tb_destpro)) & _
                                        "   valida dal " & CStr(CLN__STD.NTSCDate(CType(oCallParams.ctlPar1, DataRow)!tb_datagg)) & " al " & _
                                        CStr(CLN__STD.NTSCDate(CType(oCallParams.ctlPar1, DataRow)!tb_datscad))

                AbilitaTlbSecondoGriglia()
                ' Nothing has been edited yet, so save and restore start disabled whatever
                ' AbilitaTlbSecondoGriglia just set.
                tlbSalva.Enabled = False
                tlbRipristina.Enabled = False

            Else

                Me.Close()

            End If

        Catch ex As Exception
            Dim strTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Saves pending edits first, since the grid is rebound afterwards; a failed or cancelled save
    ''' leaves the grid untouched.
    ''' </summary>
    Public Overridable Sub cmdSeleziona_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSeleziona.Click
        Dim oCppPATB As CLE__PATB = Nothing
        Try
            'Salva prima di rinfrescare la griglia
            If Not Salva(False) Then Exit Sub

            oCppPATB = New CLE__PATB
            oCppPATB.bVisGriglia = False
            oCppPATB.strTipoArticolo = "N"

            ' Cleared so the zoom does not receive a value left over from an earlier call.
            NTSZOOM.strIn = ""
            NTSZOOM.ZoomStrIn("ZOOMARTICO", DittaCorrente, oCppPATB)
            ' A cancelled zoom or an empty trimmed filter ends the handler without asking the
            ' entity to add anything.
            If oCppPATB.CANCELZOOM Then Exit Sub
            strWhereArtico = CType(oCppPATB.strOut, String).Trim
            If strWhereArtico = "" Then Exit Sub

            oCleArpr.AggiungiArticoliDettaglioPromozione(strWhereArtico, CLN__STD.NTSCInt(CType(oCallParams.ctlPar1, DataRow)!tb_codtpro))

            dcArpr.DataSource = dsArpr.Tables("artprom")
            ' Marks the rows now in "artprom" as Unchanged, so the articles just added do not show
            ' as pending grid edits.
            dsArpr.AcceptChanges()
            grArpr.DataSource = dcArpr

            AbilitaTlbSecondoGriglia()

        Catch ex As Exception
            Dim strTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Sub cmdCancella_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancella.Click
        Try

            ' Asks for confirmation first; anything but Yes leaves the detail as it was.
            If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128520471304062500, "Cancellare tutti i record?")) <> DialogResult.Yes Then Exit Sub

            oCleArpr.CancellaTuttiDettagliPromozione(CLN__STD.NTSCInt(CType(oCallParams.ctlPar1, DataRow)!tb_codtpro))

            dcArpr.DataSource = dsArpr.Tables("artprom")
            dsArpr.AcceptChanges()
            grArpr.DataSource = dcArpr

            AbilitaTlbSecondoGriglia()

        Catch ex As Exception
            Dim strTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub btnCancellaSelezionati_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancellaSelezionati.Click
        Try

            If Not oCleArpr.AtLeastOneRowSelected() Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128517901803281250, "Non sono state selezionate righe da cancellare."))
                Exit Sub
            End If

            If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128520317088125000, "Vuoi procedere con la cancellazione dei record?")) <> DialogResult.Yes Then Exit Sub

            ' Walks the rows from the first one. For evaluates dcArpr.Count once, so there is
            ' exactly one pass per row present at the start. A checked row is deleted without
            ' moving, because the row after it takes its position; an unchecked or undeletable row
            ' is skipped with MoveNext. For example, with A(S), B(N), C(S): A is deleted, B moves
            ' up and is skipped, then C is deleted, giving cInDel 2 against cOutDel 3.
            dcArpr.MoveFirst()

            Dim cInDel As Integer = 0
            ' Counted before any deletion, so it can be compared with the number of rows actually
            ' removed.
            Dim cOutDel As Integer = dcArpr.Count
            For x As Integer = 0 To dcArpr.Count - 1
                If CLN__STD.NTSCStr(CType(dcArpr(dcArpr.Position), DataRowView)(xx_checked.Name)) = "S" Then
                    If grvArpr.NTSDeleteRigaCorrente(dcArpr, False, Nothing) Then
                        cInDel += 1
                    Else
                        dcArpr.MoveNext()
                    End If
                Else
                    dcArpr.MoveNext()
                End If
            Next

            ' When every row was removed, the whole detail is cleared through the entity and the
            ' grid is rebound, as in cmdCancella_Click.
            If cInDel = cOutDel Then
                oCleArpr.CancellaTuttiDettagliPromozione(CLN__STD.NTSCInt(CType(oCallParams.ctlPar1, DataRow)!tb_codtpro))

                dcArpr.DataSource = dsArpr.Tables("artprom")
                dsArpr.AcceptChanges()
                grArpr.DataSource = dcArpr

                AbilitaTlbSecondoGriglia()
            Else
                ' Otherwise the deletions made in the grid are persisted with
                ' SalvaDettaglio(True), and the cursor returns to the first row.
                oCleArpr.SalvaDettaglio(True)

                AbilitaTlbSecondoGriglia()
                dcArpr.MoveFirst()
            End If

        Catch ex As Exception
            Dim strTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdSelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelAll.Click
        Try
            ' Works on grid row handles 0 to RowCount - 1, so only rows held by the view are
            ' checked.
            For cnt As Integer = 0 To grvArpr.RowCount - 1
                grvArpr.SetRowCellValue(cnt, "xx_checked", "S")
            Next
        Catch ex As Exception
            Dim strTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdDesAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDesAll.Click
        Try
            For cnt As Integer = 0 To grvArpr.RowCount - 1
                grvArpr.SetRowCellValue(cnt, "xx_checked", "N")
            Next
        Catch ex As Exception
            Dim strTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub btnInvertiSell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInvertiSell.Click
        Try
            Dim drDSRC() As DataRow
            ' Unlike select-all and deselect-all, this flips the flag directly on the table rows
            ' from Select(); "N" becomes "S", and any other value, "S" included, becomes "N".
            drDSRC = dsArpr.Tables("artprom").Select

            For cnt As Integer = 0 To drDSRC.Length - 1
                If CLN__STD.NTSCStr(drDSRC(cnt).Item(xx_checked.Name)) = "N" Then

                    drDSRC(cnt).Item(xx_checked.Name) = "S"
                Else
                    drDSRC(cnt).Item(xx_checked.Name) = "N"
                End If
            Next
        Catch ex As Exception
            Dim strTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#Region "GRD_ARPRO"

    Public Overridable Sub grvArpr_NTSFocusedRowChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvArpr.NTSFocusedRowChanged
        Try

            ' A row that already has an article code gets its code column locked, so the article
            ' of an existing row cannot be retyped; otherwise GctlSetVisEnab decides for
            ' apr_codart.
            If CLN__STD.NTSCStr(grvArpr.GetFocusedRowCellValue(apr_codart).ToString.Trim) <> "" And _
                            CLN__STD.NTSCStr(grvArpr.GetFocusedRowCellValue(apr_codart).ToString.Trim) <> " " Then
                apr_codart.Enabled = False
            Else
                GctlSetVisEnab(apr_codart, False)
            End If

            ' On row handle -999998 delete is disabled; on any other row both delete and new are
            ' enabled again after NTSNewRow turned them off.
            If grvArpr.FocusedRowHandle = -999998 Then
                tlbCancella.Enabled = False

            Else
                tlbCancella.Enabled = True
                tlbNuovo.Enabled = True
            End If

        Catch ex As Exception
            Dim strTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub grvArpr_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvArpr.NTSBeforeRowUpdate
        Try
            ' Leaving an edited row triggers Salva(False); if it returns False, the grid keeps the
            ' user on that row.
            If Not Salva(False) Then e.Allow = False
        Catch ex As Exception
            Dim strTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub grvArpr_CellValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles grvArpr.CellValueChanging
        Try
            ' Any cell edit makes save and restore available before the value is committed.
            tlbRipristina.Enabled = True
            tlbSalva.Enabled = True
        Catch ex As Exception
            Dim strTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub grvArpr_NTSNewRow(ByVal sender As Object, ByVal e As System.EventArgs) Handles grvArpr.NTSNewRow
        Try
            ' While a new row is being entered, delete and new stay disabled until the focus moves
            ' or AbilitaTlbSecondoGriglia re-enables them.
            tlbCancella.Enabled = False
            tlbNuovo.Enabled = False
        Catch ex As Exception
            Dim strTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region "Gestione Menu e Toolbar"

#Region "Toolbar"

    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Try
            grvArpr.NTSNuovo("")

        Catch ex As Exception
            Dim strTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try
            ' The result is ignored; Salva shows its own errors and questions.
            Salva(False)
        Catch ex As Exception
            Dim strTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        ' Always empty here, so the question is shown with nothing before it.
        Dim strExtraData As String = ""

        Try

            ' With no current row there is nothing to delete and no question is asked.
            If grvArpr.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            If oApp.MsgBoxInfoYesNo_DefYes(strExtraData & oApp.Tr(Me, 128517025036250000, "Vuoi procedere con la cancellazione del record?")) = DialogResult.Yes Then
                If grvArpr.NTSDeleteRigaCorrente(dcArpr, False, Nothing) Then

                    ' A successful deletion is persisted at once, so no separate save is needed
                    ' afterwards.
                    oCleArpr.SalvaDettaglio(True)
                    AbilitaTlbSecondoGriglia()
                End If

            End If

        Catch ex As Exception
            Dim strTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try
            ' sender is Nothing when Salva calls this from its No branch and set on a toolbar
            ' click, so the second argument is False or True accordingly; a False result from the
            ' Before step aborts the restore.
            If grvArpr.NTSRipristinaRigaCorrenteBefore(dcArpr, CBool(IIf(sender Is Nothing, False, True))) = False Then Exit Sub

            ' The entity restores using the binding source's current position and filter, and the
            ' grid step after it completes the restore.
            oCleArpr.RipristinaDettaglio(dcArpr.Position, dcArpr.Filter)

            grvArpr.NTSRipristinaRigaCorrenteAfter()

            AbilitaTlbSecondoGriglia()
        Catch ex As Exception
            Dim strTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbImposta_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImposta.ItemClick
        ' The dialog gets a fresh, empty parameter object but shares this form's entity.
        Dim ocp As New CLE__CLDP
        Dim frmNt As FRMMGSEDE = Nothing
        Try

            ' Requires at least one checked row before opening the dialog.
            If Not oCleArpr.AtLeastOneRowSelected() Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128733770219843750, "Non sono state selezionate righe sulle quali impostare il dettaglio promozione."))
                Exit Sub
            End If

            frmNt = CType(NTSNewFormModal("FRMMGSEDE"), FRMMGSEDE)

            frmNt.Init(oMenu, ocp, DittaCorrente, Nothing)
            frmNt.InitEntity(oCleArpr)
            frmNt.ShowDialog()

            ' Closing the dialog without confirming, meaning bOk is False, changes nothing.
            If Not frmNt.bOk Then Exit Sub

            Dim stInfoMsg As String
            Dim stInfoMsg2 As String

            ' A detail code of 0 means clearing the detail on the checked rows, so a separate
            ' clearing question is asked.
            If CLN__STD.NTSCInt(frmNt.edTb_coddpro.Text) = 0 Then
                If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128517911928750000, "Confermare l'azzeramento del dettaglio promozione sulle righe selezionate?")) = DialogResult.No Then Exit Sub

            Else

                stInfoMsg = oApp.Tr(Me, 128517896574062500, "Confermare l'impostazione del dettaglio:")
                stInfoMsg2 = oApp.Tr(Me, 128517899014843750, "sulle righe selezionate?")

                ' For code 12 described "X" the question reads the first line, then "   '12' - X",
                ' then "sulle righe selezionate?".
                If oApp.MsgBoxInfoYesNo_DefYes(stInfoMsg & vbCrLf & "   '" & _
                                        CType(frmNt.edTb_coddpro.Text, String) & "' - " & _
                                        CType(frmNt.lbTb_desdpro.Text, String) & vbCrLf & _
                                         stInfoMsg2) = DialogResult.No Then Exit Sub
            End If

            ' Only a False result from the entity produces the error message; exceptions are
            ' logged by the Catch below.
            If Not oCleArpr.ImpostaCoddproSuRigheSelezionate(CLN__STD.NTSCInt(frmNt.edTb_coddpro.Text)) Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128517915067187500, "Errore durante il salvataggio dei codici di dettaglio promozione sulle righe selezionate!"))
            End If


        Catch ex As Exception
            Dim strTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            ' The dialog is disposed in every path, including early exits and errors.
            If Not frmNt Is Nothing Then frmNt.Dispose()
            frmNt = Nothing
        End Try

    End Sub

    Public Overridable Sub tlbStampa_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
        Try
            Stampa(1) 'Su stampante
        Catch ex As Exception
            Dim strTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
        Try
            Stampa(0) 'A video
        Catch ex As Exception
            Dim strTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Sends an F1 keystroke so the form's usual help handling is triggered.
        SendKeys.Send("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            Me.Close()
        Catch ex As Exception
            Dim strTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbImpostaStampante_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
        Try
            oMenu.ReportImposta(Me)
        Catch ex As Exception
            Dim strTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#End Region

#Region "Salva, Cancella"

    ''' <summary>
    ''' ValidaLastControl runs first so the editor's pending value reaches the row before
    ''' NTSSalvaRigaCorrente decides, from RecordIsChangedDettaglio, what DialogResult to return.
    ''' </summary>
    Public Overridable Function Salva(ByVal bEsci As Boolean) As Boolean

        Try

            ValidaLastControl()

            Dim stRet As DialogResult = grvArpr.NTSSalvaRigaCorrente(dcArpr, oCleArpr.RecordIsChangedDettaglio, False)

            'in caso di uscita chiede conferma prima di uscire
            If bEsci Then
                If stRet = DialogResult.Yes Then
                    If grvArpr.NTSGetCurrentDataRow.RowState = DataRowState.Added Then
                        stRet = oApp.MsgBoxInfoYesNoCancel_DefYes(oApp.Tr(Me, 128517973525312500, "Salvare il dettaglio promozione prima di uscire?"))
                    Else
                        stRet = oApp.MsgBoxInfoYesNoCancel_DefYes(oApp.Tr(Me, 128517973564843750, "Salvare le modifiche apportate al dettaglio promozione prima di uscire?"))
                    End If
                End If
            End If

            Select Case stRet
                Case DialogResult.Yes
                    ' Yes runs the GctlControllaOutNotEqual check, then SalvaDettaglio(False); a
                    ' False from either stops here and returns False.
                    If Not GctlControllaOutNotEqual() Then Return False

                    '------------------------------------------------------------
                    If Not oCleArpr.SalvaDettaglio(False) Then Return False

                    '------------------------------------------------------------
                    AbilitaTlbSecondoGriglia()

                Case DialogResult.No
                    ' No discards the edits by restoring the current row through the toolbar
                    ' handler, passing Nothing so it runs without its toolbar-click mode.
                    tlbRipristina_ItemClick(Nothing, Nothing)

                Case DialogResult.Cancel
                    Return False

                ' Abort returns True without saving or restoring.
                Case DialogResult.Abort
                    'Do Nothing :)

            End Select

            Return True

        Catch ex As Exception
            ' After an exception the function ends without Return, so it yields False, which
            ' callers treat as a failed save.
            Dim strTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

#End Region


    ''' <summary>
    ''' Pending edits are saved first, and a failed save prints nothing. ReportPEInit returns a 2-D
    ''' array, or Nothing to stop; for each column x, row 0 holds the report handle and row 2 the
    ''' selection formula, which CrpeResolveFormula resolves before ReportPEVai runs the report.
    ''' nDestin is passed through: 0 for screen, 1 for printer.
    ''' </summary>
    Public Overridable Sub Stampa(ByVal nDestin As Integer)
        Try
            Dim nCount As Integer = 0
            If Not Salva(False) Then Exit Sub
            '*****************************************
            'modificare in base alle esigenze
            '*****************************************
            Dim ReportArray As Object
            ReportArray = oMenu.ReportPEInit(oApp.Ditta, Me, "BSMGPROM", "Reports1", " ", 0, nDestin, "BSMGARPR.RPT", False, "DETTAGLIO PROMOZIONE ARTICOLI", False)
            If ReportArray Is Nothing Then Exit Sub
            For x As Integer = LBound(ReportArray, 2) To UBound(ReportArray, 2)
                nCount = oMenu.PESetSelectionFormula(CLN__STD.NTSCInt(CType(ReportArray, Array).GetValue(0, x)), CrpeResolveFormula(Me, CStr(CType(ReportArray, Array).GetValue(2, x)), ""))
                nCount = oMenu.ReportPEVai(CLN__STD.NTSCInt(CType(ReportArray, Array).GetValue(0, x)))
            Next
        Catch ex As Exception
            Dim strTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Called after every operation that changes rows. Set, print and delete are enabled only when
    ''' "artprom" has rows, save and restore follow RecordIsChangedDettaglio, and new is always
    ''' enabled.
    ''' </summary>
    Public Overridable Sub AbilitaTlbSecondoGriglia()
        Try
            If dsArpr.Tables("artprom").Rows.Count = 0 Then
                tlbImposta.Enabled = False
                tlbStampa.Enabled = False
                tlbStampaVideo.Enabled = False
                tlbCancella.Enabled = False
            Else
                tlbImposta.Enabled = True
                tlbStampa.Enabled = True
                tlbStampaVideo.Enabled = True
                tlbCancella.Enabled = True
            End If

            'tlbSalva e tlbRipristina in base al valore della variabile record changed
            If oCleArpr.RecordIsChangedDettaglio Then
                tlbRipristina.Enabled = True
                tlbSalva.Enabled = True
            Else
                tlbRipristina.Enabled = False
                tlbSalva.Enabled = False
            End If


            tlbNuovo.Enabled = True

        Catch ex As Exception
            Dim strTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
