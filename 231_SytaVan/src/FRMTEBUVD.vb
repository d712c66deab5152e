' A child form that shows and edits the BUDVEND rows for one budget header held by a CLETEBUVE
' entity. Init stores the menu, the app, the call parameters and the company, then builds the
' designer controls. InitEntity must attach the entity before the form loads, because the Load
' handler calls its ApriBUDVEND method and binds its dataset to the grid through dcBuvd. Load also
' fills the header labels: period type, year, month or week, and the optional warehouse, agent,
' family, account and group, each with a description looked up by ValCodiceDb. The save, exit and
' row-update paths all go through Salva, which asks the grid how to treat the current row's
' changes and hands persistence to the entity.
Option Strict Off
Option Explicit On
Imports DevExpress.XtraEditors

Public Class FRMTEBUVD
    Inherits FRM__CHIL

    ''' <summary>
    ''' Entity set by InitEntity. Load dereferences it at once, so it must be assigned before the
    ''' form is shown.
    ''' </summary>
    Public oCleBuve As CLETEBUVE
	Public oCallParams As CLE__CLDP

	''' <summary>
	''' Dataset taken from oCleBuve.ds in Load and disposed when the form closes. It stays Nothing
	''' if ApriBUDVEND fails.
	''' </summary>
	Public dsBuvd As DataSet
	''' <summary>
	''' Sits between the BUDVEND table and the grid. Its Position and Filter are passed to the
	''' entity's Ripristina to identify the row to restore.
	''' </summary>
	Public dcBuvd As New BindingSource

	''' <summary>
	''' Ditta overrides the company only when it is not empty. For example, Ditta "" leaves
	''' DittaCorrente equal to oApp.Ditta. InitializeComponent runs here, so the controls exist only
	''' after Init. MinimumSize is taken from the designed size, so the form cannot shrink below it.
	''' No path returns False.
	''' </summary>
	Public Shadows Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

		oMenu = Menu
		oApp = oMenu.App
		oCallParams = Param

		If Ditta <> "" Then
			DittaCorrente = Ditta
		Else
			DittaCorrente = oApp.Ditta
		End If

		GctlTipoDoc = ""

		InitializeComponent()

		Me.MinimumSize = Me.Size
		Return True
	End Function

    ''' <summary>
    ''' Control setup is bracketed by InitControlsBeginEndInit(Me, False) and (Me, True); the
    ''' closing call sits outside the Try, so it runs even when setup fails. Glyph errors are
    ''' swallowed so that a missing image does not stop the rest of the setup.
    ''' </summary>
    Public Overridable Sub InitControls()

        InitControlsBeginEndInit(Me, False)
        Try
            Try
                tlbZoom.GlyphPath = oApp.ChildImageDir + "\zoom.gif"
                tlbRecordNuovo.GlyphPath = oApp.ChildImageDir + "\recnew.gif"
                tlbRecordSalva.GlyphPath = oApp.ChildImageDir + "\recagg.gif"
                tlbRecordRipristina.GlyphPath = oApp.ChildImageDir + "\recrestore.gif"
                tlbRecordCancella.GlyphPath = oApp.ChildImageDir + "\recdelete.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir + "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir + "\exit.gif"
            Catch ex1 As Exception
            End Try

            tlbMain.NTSSetToolTip()

            grvBuvd.NTSSetParam(oMenu, oApp.Tr(Me, 129551261250625000, "Dettaglio Articoli"))
            codditt.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129551261254062500, "Ditta"), 12, False)
            bvd_tipork.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129551261250937500, "Tipo"), 1, False)
            bvd_anno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129551261253906250, "Anno"), "0", 4)
            ' Numeric columns take a format, a length and, where given, a minimum and maximum. For
            ' example, the month accepts 0 to 12, the week 0 to 99 and the account 0 to 999999999.
            bvd_mese.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129551261251406250, "Mese"), "0", 2, 0, 12)
            bvd_settim.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129750065710621929, "Settimana"), "0", 2, 0, 99)
            bvd_magaz.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129551261253125000, "Magazzino"), "0", 4, 0, 999999)
            bvd_codage.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129748307673839537, "Agente"), "0", 4, 0, 999999)
            bvd_codcfam.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129748308076792262, "Famiglia"), 0, False)
            bvd_conto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129551261251093750, "Conto"), "0", 4, 0, 999999999)
            bvd_codgmer.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129748309820557607, "Gruppo"), "0", 4, 0, 99)
            bvd_codart.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 129750067166564380, "Articolo"), 1, False)
            xx_codart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129551266434178566, "Descrizione articolo"), 0, True)
            bvd_qtaini.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129551261251875000, "Quantità iniziale"), "#,##0.000", 15)
            bvd_valini.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129551261252031250, "Valore iniziale"), "#,##0.00", 15)
            bvd_qtarev.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129551261252343750, "Quantità revisionata"), "#,##0.000", 15)
            bvd_valrev.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129748311076658852, "Valore revisionato"), "#,##0.00", 15)

            ' The script hook runs after the standard column setup, so a script sees the columns
            ' already configured.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            Dim strAppoggio As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Me.InitControlsBeginEndInit(Me, True)
    End Sub

	''' <summary>
	''' AddHandler adds one more subscription on each call, so calling this twice with the same
	''' entity makes GestisciEventiEntity run twice per RemoteEvent.
	''' </summary>
	Public Overridable Sub InitEntity(ByRef cleBuve As CLETEBUVE)
		oCleBuve = cleBuve
		AddHandler oCleBuve.RemoteEvent, AddressOf Me.GestisciEventiEntity
    End Sub

    Public Overridable Sub FRMTEBUVD_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strAppoggio As String = ""

        Try

            ' Columns are configured before the data is bound, so the grid picks up their
            ' parameters.
            InitControls()

            ' On failure the handler returns with the grid unbound and the header labels left as
            ' designed.
            If Not oCleBuve.ApriBUDVEND() Then Exit Sub
            dsBuvd = oCleBuve.ds

            dcBuvd.DataSource = dsBuvd.Tables("BUDVEND")
            ' Accepting changes marks the freshly loaded rows as Unchanged. Together with clearing
            ' bHasChanges, this keeps loading from counting as a user edit.
            dsBuvd.AcceptChanges()

            grBuvd.DataSource = dcBuvd

            dsBuvd.Tables("BUDVEND").AcceptChanges()

            oCleBuve.bHasChanges = False

            lbBvd_anno.Text = oCleBuve.nSebvAnno.ToString

            ' Only "M" and "S" are handled; any other type leaves the labels at their designer
            ' text. A month outside 1 to 12 does the same. For example, nMese 3 shows "Marzo". A
            ' month name gets a 103-wide label aligned left, while a week number gets a 54-wide
            ' label aligned right.
            Select Case oCleBuve.strSebvTipo
                Case "M"
                    lbBvd_tipork.Text = "Mensile"
                    lbMeseSett.Text = "Mese"
                    lbBvd_mesesett.Width = 103
                    lbBvd_mesesett.TextAlign = ContentAlignment.TopLeft
                    Select Case oCleBuve.nMese
                        Case 1
                            lbBvd_mesesett.Text = "Gennaio"
                        Case 2
                            lbBvd_mesesett.Text = "Febbraio"
                        Case 3
                            lbBvd_mesesett.Text = "Marzo"
                        Case 4
                            lbBvd_mesesett.Text = "Aprile"
                        Case 5
                            lbBvd_mesesett.Text = "Maggio"
                        Case 6
                            lbBvd_mesesett.Text = "Giugno"
                        Case 7
                            lbBvd_mesesett.Text = "Luglio"
                        Case 8
                            lbBvd_mesesett.Text = "Agosto"
                        Case 9
                            lbBvd_mesesett.Text = "Settembre"
                        Case 10
                            lbBvd_mesesett.Text = "Ottobre"
                        Case 11
                            lbBvd_mesesett.Text = "Novembre"
                        Case 12
                            lbBvd_mesesett.Text = "Dicembre"
                    End Select
                Case "S"
                    lbBvd_tipork.Text = "Settimanale"
                    lbMeseSett.Text = "Settimana"
                    lbBvd_mesesett.Width = 54
                    lbBvd_mesesett.TextAlign = ContentAlignment.TopRight
                    lbBvd_mesesett.Text = oCleBuve.nSettim.ToString
            End Select

            ' Each optional filter follows the same pattern. A zero or blank key hides its
            ' caption, code and description. Otherwise they are shown and the description is
            ' looked up from the named table. If the lookup fails, the description label keeps its
            ' previous text.
            If oCleBuve.nMagaz = 0 Then
                lbMagaz.Visible = False
                lbBvd_magaz.Visible = False
                lbXx_magaz.Visible = False
            Else
                GctlSetVisEnab(lbMagaz, True)
                GctlSetVisEnab(lbBvd_magaz, True)
                GctlSetVisEnab(lbXx_magaz, True)
                lbBvd_magaz.Text = oCleBuve.nMagaz.ToString
                If oMenu.ValCodiceDb(lbBvd_magaz.Text, DittaCorrente, "TABMAGA", "N", strAppoggio, Nothing, "", "", "") Then
                    lbXx_magaz.Text = strAppoggio
                End If
            End If

            If oCleBuve.nCodage = 0 Then
                lbCodage.Visible = False
                lbBvd_codage.Visible = False
                lbXx_codage.Visible = False
            Else
                GctlSetVisEnab(lbCodage, True)
                GctlSetVisEnab(lbBvd_codage, True)
                GctlSetVisEnab(lbXx_codage, True)
                ' The buffer is cleared before each lookup so that a failed lookup cannot reuse
                ' the previous description.
                strAppoggio = ""
                lbBvd_codage.Text = oCleBuve.nCodage.ToString
                If oMenu.ValCodiceDb(lbBvd_codage.Text, DittaCorrente, "TABCAGE", "N", strAppoggio, Nothing, "", "", "") Then
                    lbXx_codage.Text = strAppoggio
                End If
            End If

            If oCleBuve.strCodcfam.Trim = "" Then
                lbCodcfam.Visible = False
                lbBvd_codcfam.Visible = False
                lbXx_codcfam.Visible = False
            Else
                GctlSetVisEnab(lbCodcfam, True)
                GctlSetVisEnab(lbBvd_codcfam, True)
                GctlSetVisEnab(lbXx_codcfam, True)
                strAppoggio = ""
                lbBvd_codcfam.Text = oCleBuve.strCodcfam
                ' The family is the only string key, and the only lookup that passes "S" instead
                ' of "N".
                If oMenu.ValCodiceDb(lbBvd_codcfam.Text, DittaCorrente, "TABCFAM", "S", strAppoggio, Nothing, "", "", "") Then
                    lbXx_codcfam.Text = strAppoggio
                End If
            End If

            If oCleBuve.lConto = 0 Then
                lbConto.Visible = False
                lbBvd_conto.Visible = False
                lbXx_conto.Visible = False
            Else
                GctlSetVisEnab(lbConto, True)
                GctlSetVisEnab(lbBvd_conto, True)
                GctlSetVisEnab(lbXx_conto, True)
                strAppoggio = ""
                lbBvd_conto.Text = oCleBuve.lConto.ToString
                If oMenu.ValCodiceDb(lbBvd_conto.Text, DittaCorrente, "ANAGRA", "N", strAppoggio, Nothing, "", "", "") Then
                    lbXx_conto.Text = strAppoggio
                End If
            End If

            If oCleBuve.nCodgmer = 0 Then
                lbCodgmer.Visible = False
                lbBvd_codgmer.Visible = False
                lbXx_codgmer.Visible = False
            Else
                GctlSetVisEnab(lbCodgmer, True)
                GctlSetVisEnab(lbBvd_codgmer, True)
                GctlSetVisEnab(lbXx_codgmer, True)
                strAppoggio = ""
                lbBvd_codgmer.Text = oCleBuve.nCodgmer.ToString
                If oMenu.ValCodiceDb(lbBvd_codgmer.Text, DittaCorrente, "TABGMER", "N", strAppoggio, Nothing, "", "", "") Then
                    lbXx_codgmer.Text = strAppoggio
                End If
            End If

            ' Applied last, after the branches above have set the visibility of the header labels.
            GctlSetRoules()

        Catch ex As Exception
            Dim strErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' If Load exited before dsBuvd was assigned, dsBuvd.Dispose throws on Nothing and the
    ''' exception is ignored here.
    ''' </summary>
    Public Overridable Sub FRMTEBUVD_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            dcBuvd.Dispose()
            dsBuvd.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Try
            NTSCallStandardZoom()
        Catch ex As Exception
            Dim strAppoggio As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRecordNuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordNuovo.ItemClick
        Try
            ' Adds a new row through the grid's own new-record handling; nothing reaches the
            ' entity until Salva runs.
            grvBuvd.NTSNuovo("")
        Catch ex As Exception
            Dim strAppoggio As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRecordSalva_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordSalva.ItemClick
        Try
            Salva()
        Catch ex As Exception
            Dim strAppoggio As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRecordRipristina_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordRipristina.ItemClick
        Try

            ' The grid may veto the restore. Otherwise the entity restores the row at the current
            ' position within the filtered view, and the grid is then refreshed.
            If Not grvBuvd.NTSRipristinaRigaCorrenteBefore(dcBuvd, True) Then Exit Sub
            oCleBuve.Ripristina(dcBuvd.Position, dcBuvd.Filter)
            grvBuvd.NTSRipristinaRigaCorrenteAfter()

        Catch ex As Exception
            Dim strAppoggio As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRecordCancella_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordCancella.ItemClick

        Try
            ' With no current row, the delete does nothing.
            If grvBuvd.NTSGetCurrentDataRow() Is Nothing Then
                Exit Sub
            End If

            If Not grvBuvd.NTSDeleteRigaCorrente(dcBuvd, True, Nothing) Then
                Exit Sub
            End If

            ' The deletion is saved at once with Salva(True), without waiting for a separate save
            ' click.
            oCleBuve.Salva(True)
        Catch ex As Exception
            Dim strAppoggio As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        Try
            ' Help opens by sending an F1 keystroke to the focused control.
            SendKeys.Send("{F1}")
        Catch ex As Exception
            Dim strAppoggio As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            ' The form closes only when Salva returns True, so choosing Cancel at the prompt or a
            ' failed save keeps it open.
            If Not Salva() Then Exit Sub
            Me.Close()
        Catch ex As Exception
            Dim strAppoggio As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub grvBuvd_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvBuvd.NTSBeforeRowUpdate
        Try
            ' Vetoing the update keeps the grid on the row whose save failed or was cancelled.
            If Not Salva() Then
                e.Allow = False
            End If
        Catch ex As Exception
            Dim strAppoggio As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub grvBuvd_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvBuvd.NTSFocusedRowChanged
        Try

            ' A row that already has an article code gets that column disabled, so the code of an
            ' existing row cannot be edited. An empty code leaves the column's state to
            ' GctlSetVisEnab.
            If CLN__STD.NTSCStr(grvBuvd.GetFocusedRowCellValue(bvd_codart)).Trim <> "" Then
                bvd_codart.Enabled = False
            Else
                GctlSetVisEnab(bvd_codart, False)
            End If

        Catch ex As Exception
            Dim strAppoggio As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the row was saved, discarded, or needed no action. It returns False on
    ''' Cancel or a failed check or save. If an exception is caught, Salva is never assigned, so the
    ''' function returns the Boolean default, False.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Try
            ' Commits the value still pending in the active editor, so the row check below sees
            ' the last edit.
            Call ValidaLastControl()

            ' The grid decides from the entity's RecordIsChanged. Yes runs the field checks and
            ' then persists with Salva(False); No restores the row from the entity. Abort, and any
            ' result not listed, falls through and returns True.
            Select Case grvBuvd.NTSSalvaRigaCorrente(dcBuvd, oCleBuve.RecordIsChanged, False)
                Case Windows.Forms.DialogResult.Yes
                    If Not GctlControllaOutNotEqual() Then
                        Salva = False
                        Exit Function
                    End If
                    If Not oCleBuve.Salva(False) Then
                        Salva = False
                        Exit Function
                    End If
                Case Windows.Forms.DialogResult.No
                    oCleBuve.Ripristina(dcBuvd.Position, dcBuvd.Filter)
                Case Windows.Forms.DialogResult.Cancel
                    Salva = False
                    Exit Function
                Case Windows.Forms.DialogResult.Abort
            End Select

            Salva = True

        Catch ex As Exception
            Dim strAppoggio As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function


End Class
