' Ties the toolbar, grid and form lifecycle events of this child form to the oCleNume object and
' to the dsNume dataset, which is bound through dcNume. On load the controls are initialized, then
' their rules are set, then default values are applied. Company data is read on first activation
' and again on a company change. The liTipo selection drives reloading through Apri, and
' strTipoSelected decides which grid columns are locked and which lookup or row rules apply.
' Closing, exiting and committing a grid row all depend on Salva returning True.
Imports System.Reflection.Assembly

Imports BaseEntity.Database
Imports BaseEntity.Entities

Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils

Partial Public Class FRM__NUME
    Inherits SytaVan.FRM__CHIL

#Region "Dichiarazione Controlli"

#End Region

#Region "Form Events"
    ''' <summary>
    ''' Only handles events raised for this form, and runs the base handling first. TipoEvento is
    ''' split on "|", and each token is matched on its first ten characters. For example,
    ''' "ABC|GETVARIAB:xyz" gives "ABC", which is padded to "ABC       " and matches nothing, and
    ''' "GETVARIAB:xyz", whose prefix matches and copies strTipoSelected into oCleNume.
    ''' </summary>
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        If Not Me.IsMyThrowRemoteEvent() Then Exit Sub

        MyBase.GestisciEventiEntity(sender, e)

        Try
            ' A whole string shorter than ten characters cannot hold a full ten-character prefix,
            ' so there is nothing to match.
            If e.TipoEvento.Length < 10 Then Exit Sub

            'INTERCETTO EVENTI TIPO STOP_REMOTE_EVENT:VALORI DI RITORNO
            Dim events() As String = e.TipoEvento.Split("|"c)
            Dim i As Integer
            For i = 0 To events.Length - 1
                ' PadRight(10) stops Substring(0, 10) from throwing on tokens shorter than ten
                ' characters.
                Select Case events(i).PadRight(10).Substring(0, 10)
                    Case "GETVARIAB:"
                        oCleNume.strTipoSelected = Me.strTipoSelected
                End Select
            Next
        Catch ex As Exception
            ' Errors go to GestError, which shows and logs them; its return value is not used
            ' here.
            Dim strRetVal As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Order matters: the rules need initialized controls, and the defaults are applied only after
    ''' the rules are in place.
    ''' </summary>
    Public Overridable Sub FRM__NUME_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Inizializzo lo stato dei controlli sulla form.
            InitControls()
            'Setto le regole della form (enabled, sempre visible, default value...)
            GctlSetRoules()
            'Applico i valori di default ai dati
            GctlApplicaDefaultValue(False)
        Catch ex As Exception
            Dim strRetVal As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Runs once, on the first activation, and loads the current company's data before the user
    ''' works with the form.
    ''' </summary>
    Public Overridable Sub FRM__NUME_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
        Try
            LeggiDatiDitta()
            If Not oCallParams Is Nothing Then
                If oCallParams.strOpen <> "" Then

                End If
            End If
        Catch ex As Exception
            Dim strRetVal As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Releases the binding and dataset; any exception is swallowed so that closing always
    ''' completes.
    ''' </summary>
    Public Overridable Sub FRM__NUME_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            dcNume.Dispose()
            dsNume.Dispose()
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Cancels the close whenever Salva returns False, so the form stays open with its pending
    ''' data.
    ''' </summary>
    Public Overridable Sub FRM__NUME_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            If Salva() = False Then e.Cancel = True

        Catch ex As Exception
            Dim strRetVal As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the grid for the newly chosen type through Apri; while oCleNume.strCodpcon is empty,
    ''' the change is ignored.
    ''' </summary>
    Public Overridable Sub liTipo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles liTipo.SelectedIndexChanged
        Try
            If oCleNume.strCodpcon = "" Then Exit Sub

            Apri()
        Catch ex As Exception
            Dim strRetVal As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region "Tool Bar Events"

    ''' <summary>
    ''' For types where IsInCodiceVarie is true, TABNUMA may hold at most one row, so a new row is
    ''' added only when the table is empty. For every other type a new row is always added.
    ''' </summary>
    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Try
            If oCleNume.IsInCodiceVarie(strTipoSelected) Then
                If dsNume.Tables("TABNUMA").Rows.Count < 1 Then grvDati.NTSNuovo("")
            Else
                grvDati.NTSNuovo("")
            End If
        Catch ex As Exception
            Dim strRetVal As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try
            Salva()
        Catch ex As Exception
            Dim strRetVal As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Try
            ' Deletion works only for types accepted by IsInCodice; for any other type the button
            ' does nothing.
            If oCleNume.IsInCodice(strTipoSelected) Then
                ' When the grid refuses or the deletion is not confirmed, it returns False and
                ' nothing is saved.
                If grvDati.NTSDeleteRigaCorrente(dcNume, True) = False Then Exit Sub
                ' Saves immediately after removing the row, so the deletion is stored without a
                ' separate save.
                oCleNume.Salva(True)
            End If
        Catch ex As Exception
            Dim strRetVal As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The three steps must stay in order: the grid first checks that a restore is allowed, then
    ''' oCleNume rebuilds the row from the binding's current position and filter, and then the grid
    ''' refreshes.
    ''' </summary>
    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try

            If grvDati.NTSRipristinaRigaCorrenteBefore(dcNume, True) = False Then Exit Sub

            oCleNume.Ripristina(dcNume.Position, dcNume.Filter)

            grvDati.NTSRipristinaRigaCorrenteAfter()

        Catch ex As Exception
            Dim strRetVal As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Picks the lookup from the focused grid column. For xx_mastro the liTipo value chooses it:
    ''' "SS" uses ZOOMTABMAST with the account code passed through oZoomPlus, and "SA" uses
    ''' ZOOMTABMACA. Any other liTipo value opens no lookup. xx_codfam uses ZOOMTABCFAM, xx_codart
    ''' uses ZOOMARTICO, and any other focus falls back to the standard zoom.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim oZoomPlus As New CLE__PATB
        Dim vItems As Object
        Dim strRetZoom As String = ""
        vItems = Nothing
        Try

            If Me.grDati.ContainsFocus And grvDati.FocusedColumn.Name.ToLower = "xx_mastro" Then
                Dim strTip As String = CLN__STD.NTSCStr(CType(liTipo, NTSListBox).SelectedValue)
                If strTip = "SS" Then
                    oZoomPlus.strCodPdc = oCleNume.strCodpcon
                    SetFastZoom(CLN__STD.NTSCStr(CType(grvDati, GridView).EditingValue), oZoomPlus)
                    ' Starts the lookup from the text being typed, so a partial value can prefill
                    ' the search.
                    NTSZOOM.strIn = CLN__STD.NTSCStr(CType(grvDati, GridView).EditingValue)
                    NTSZOOM.ZoomStrIn("ZOOMTABMAST", DittaCorrente, oZoomPlus)
                    ' The cell is written only when the lookup returned a different value, so
                    ' cancelling or reselecting the same value leaves the row untouched.
                    If NTSZOOM.strIn <> CLN__STD.NTSCStr(CType(grvDati, GridView).EditingValue) Then
                        grvDati.SetFocusedValue(NTSZOOM.strIn)
                    End If
                ElseIf strTip = "SA" Then
                    SetFastZoom(CLN__STD.NTSCStr(CType(grvDati, GridView).EditingValue), oZoomPlus)
                    NTSZOOM.strIn = CLN__STD.NTSCStr(CType(grvDati, GridView).EditingValue)
                    NTSZOOM.ZoomStrIn("ZOOMTABMACA", DittaCorrente, oZoomPlus)
                    If NTSZOOM.strIn <> CLN__STD.NTSCStr(CType(grvDati, GridView).EditingValue) Then
                        grvDati.SetFocusedValue(NTSZOOM.strIn)
                    End If
                End If
            ElseIf Me.grDati.ContainsFocus And grvDati.FocusedColumn.Name.ToLower = "xx_codfam" Then
                SetFastZoom(CLN__STD.NTSCStr(CType(grvDati, GridView).EditingValue), oZoomPlus)
                NTSZOOM.strIn = CLN__STD.NTSCStr(CType(grvDati, GridView).EditingValue)
                NTSZOOM.ZoomStrIn("ZOOMTABCFAM", DittaCorrente, oZoomPlus)
                If NTSZOOM.strIn <> CLN__STD.NTSCStr(CType(grvDati, GridView).EditingValue) Then
                    grvDati.SetFocusedValue(NTSZOOM.strIn)
                End If
            ElseIf Me.grDati.ContainsFocus And grvDati.FocusedColumn.Name.ToLower = "xx_codart" Then
                ' Reads the stored cell value rather than the editor text, and zeroes magazine,
                ' price list and account so that the article lookup is not narrowed by them.
                NTSZOOM.strIn = CLN__STD.NTSCStr(CType(grvDati, GridView).GetFocusedValue)
                oZoomPlus.nMagaz = 0
                oZoomPlus.nListino = 0
                oZoomPlus.lContoCF = 0
                NTSZOOM.ZoomStrIn("ZOOMARTICO", DittaCorrente, oZoomPlus)
                If NTSZOOM.strIn <> CLN__STD.NTSCStr(CType(grvDati, GridView).GetFocusedValue) Then
                    grvDati.SetFocusedValue(NTSZOOM.strIn)
                End If
            Else  'SE NON C'E' IL FOCUS SU PDC
                ' Focus is outside the handled columns, so the generic zoom of the base form takes
                ' over.
                NTSCallStandardZoom()
            End If
        Catch ex As Exception
            strRetZoom = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Runs FileElabora on oCleNume, then moves liTipo back to its first entry. If the index
    ''' actually changes, this raises liTipo_SelectedIndexChanged, which reloads through Apri when
    ''' an account code is set.
    ''' </summary>
    Public Overridable Sub tlbInizAnno_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbInizAnno.ItemClick
        Try
            oCleNume.FileElabora()
            liTipo.SelectedIndex = 0
        Catch ex As Exception
            Dim strRetVal As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub tlbCambioDitta_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCambioDitta.ItemClick
        Try
            ' Reloads company data for the newly selected company, using the same routine as the
            ' first activation.
            LeggiDatiDitta()
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Simulates an F1 keypress, so help opens for whichever control has focus.
        SendKeys.Send("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try

            ' Closes only after a successful Salva; a failed save leaves the form open.
            If Not Salva() Then Exit Sub
            Me.Close()

        Catch ex As Exception
            Dim strRetVal As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region "GridView Events"

    ''' <summary>
    ''' Blocks the grid from committing the row when Salva fails, so the user stays on it to correct
    ''' the data.
    ''' </summary>
    Public Overridable Sub grvDati_SOLNONEXBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvDati.NTSBeforeRowUpdate
        Try
            If Salva() = False Then e.Allow = False
        Catch ex As Exception
            Dim strRetVal As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' On every row change, strTipoSelected decides which key columns are locked for the focused
    ''' row. A newly added row, or no row at all, passes its columns to GctlSetVisEnab with False. A
    ''' row already loaded from storage simply has Enabled set to False on the same columns. Types
    ''' not listed here leave the columns as they are.
    ''' </summary>
    Public Overridable Sub grvDati_SOLNONEXFocusedRowChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvDati.NTSFocusedRowChanged
        Dim rowCurr As DataRow
        Dim strRetVal As String

        Try
            rowCurr = grvDati.NTSGetCurrentDataRow
            Select Case strTipoSelected
                ' Account-based types lock only the xx_mastro column.
                Case "CC", "FF", "SS", "SA"
                    If Not rowCurr Is Nothing Then
                        If rowCurr.RowState = DataRowState.Added Then
                            GctlSetVisEnab(xx_mastro, False)
                        Else
                            xx_mastro.Enabled = False
                        End If
                    Else
                        GctlSetVisEnab(xx_mastro, False)
                    End If
                ' Single-character and symbol types, plus "VV" and "P1" to "P3", lock the series
                ' and the codl column.
                Case "A", "L", "B", "M", "C", "Z", "W", "T", "U", "G", "F", "S", "V", "R", "O", "Q", "Y", "H", "X", "$", "VV", "#", "P1", "P2", "P3"
                    If Not rowCurr Is Nothing Then
                        If rowCurr.RowState = DataRowState.Added Then
                            GctlSetVisEnab(tb_numserie, False)
                            GctlSetVisEnab(tb_numcodl, False)
                        Else
                            tb_numserie.Enabled = False
                            tb_numcodl.Enabled = False
                        End If
                    Else
                        GctlSetVisEnab(tb_numserie, False)
                        GctlSetVisEnab(tb_numcodl, False)
                    End If
                ' Type "P" locks the widest set of columns: type, number, second series and codl.
                Case "P"
                    If Not rowCurr Is Nothing Then
                        If rowCurr.RowState = DataRowState.Added Then
                            GctlSetVisEnab(xx_tipo, False)
                            GctlSetVisEnab(xx_num, False)
                            GctlSetVisEnab(xx_numserie2, False)
                            GctlSetVisEnab(tb_numcodl, False)
                        Else
                            xx_tipo.Enabled = False
                            xx_num.Enabled = False
                            xx_numserie2.Enabled = False
                            tb_numcodl.Enabled = False
                        End If
                    Else
                        GctlSetVisEnab(xx_tipo, False)
                        GctlSetVisEnab(xx_num, False)
                        GctlSetVisEnab(xx_numserie2, False)
                        GctlSetVisEnab(tb_numcodl, False)
                    End If
                ' "EA" and "DA" share one rule and use the xx_numserie column rather than
                ' tb_numserie.
                Case "EA", "DA"
                    If Not rowCurr Is Nothing Then
                        If rowCurr.RowState = DataRowState.Added Then
                            GctlSetVisEnab(tb_numcodl, False)
                            GctlSetVisEnab(xx_numserie, False)
                        Else
                            tb_numcodl.Enabled = False
                            xx_numserie.Enabled = False
                        End If
                    Else
                        GctlSetVisEnab(tb_numcodl, False)
                        GctlSetVisEnab(xx_numserie, False)
                    End If
                ' "DI" uses the third series column, xx_numserie3, together with codl.
                Case "DI"
                    If Not rowCurr Is Nothing Then
                        If rowCurr.RowState = DataRowState.Added Then
                            GctlSetVisEnab(tb_numcodl, False)
                            GctlSetVisEnab(xx_numserie3, False)
                        Else
                            tb_numcodl.Enabled = False
                            xx_numserie3.Enabled = False
                        End If
                    Else
                        GctlSetVisEnab(tb_numcodl, False)
                        GctlSetVisEnab(xx_numserie3, False)
                    End If
                ' "SM" uses the first series column, xx_numserie1, together with codl.
                Case "SM"
                    If Not rowCurr Is Nothing Then
                        If rowCurr.RowState = DataRowState.Added Then
                            GctlSetVisEnab(tb_numcodl, False)
                            GctlSetVisEnab(xx_numserie1, False)
                        Else
                            tb_numcodl.Enabled = False
                            xx_numserie1.Enabled = False
                        End If
                    Else
                        GctlSetVisEnab(tb_numcodl, False)
                        GctlSetVisEnab(xx_numserie1, False)
                    End If
                ' "CP" locks the family code column, the same column that the zoom handles with
                ' ZOOMTABCFAM.
                Case "CP"
                    If Not rowCurr Is Nothing Then
                        If rowCurr.RowState = DataRowState.Added Then
                            GctlSetVisEnab(xx_codfam, False)
                        Else
                            xx_codfam.Enabled = False
                        End If
                    Else
                        GctlSetVisEnab(xx_codfam, False)
                    End If
                ' "CQ" locks the article code column, the same column served by the ZOOMARTICO
                ' lookup.
                Case "CQ"
                    If Not rowCurr Is Nothing Then
                        If rowCurr.RowState = DataRowState.Added Then
                            GctlSetVisEnab(xx_codart, False)
                        Else
                            xx_codart.Enabled = False
                        End If
                    Else
                        GctlSetVisEnab(xx_codart, False)
                    End If
                ' "AA" locks only xx_codroot.
                Case "AA"
                    If Not rowCurr Is Nothing Then
                        If rowCurr.RowState = DataRowState.Added Then
                            GctlSetVisEnab(xx_codroot, False)
                        Else
                            xx_codroot.Enabled = False
                        End If
                    Else
                        GctlSetVisEnab(xx_codroot, False)
                    End If
                ' "CL" and "NC" lock only the codl column.
                Case "CL", "NC"
                    If Not rowCurr Is Nothing Then
                        If rowCurr.RowState = DataRowState.Added Then
                            GctlSetVisEnab(tb_numcodl, False)
                        Else
                            tb_numcodl.Enabled = False
                        End If
                    Else
                        GctlSetVisEnab(tb_numcodl, False)
                    End If
                ' "RO" also locks tb_numtipo, on top of the codl and series columns.
                Case "RO"
                    If Not rowCurr Is Nothing Then
                        If rowCurr.RowState = DataRowState.Added Then
                            GctlSetVisEnab(tb_numtipo, False)
                            GctlSetVisEnab(tb_numcodl, False)
                            GctlSetVisEnab(tb_numserie, False)
                        Else
                            tb_numtipo.Enabled = False
                            tb_numcodl.Enabled = False
                            tb_numserie.Enabled = False
                        End If
                    Else
                        GctlSetVisEnab(tb_numtipo, False)
                        GctlSetVisEnab(tb_numcodl, False)
                        GctlSetVisEnab(tb_numserie, False)
                    End If
                ' "!" locks the same two columns as the large single-character group.
                Case "!"
                    If Not rowCurr Is Nothing Then
                        If rowCurr.RowState = DataRowState.Added Then
                            GctlSetVisEnab(tb_numserie, False)
                            GctlSetVisEnab(tb_numcodl, False)
                        Else
                            tb_numserie.Enabled = False
                            tb_numcodl.Enabled = False
                        End If
                    Else
                        GctlSetVisEnab(tb_numserie, False)
                        GctlSetVisEnab(tb_numcodl, False)
                    End If
                ' "PD" locks only codl, like "CL" and "NC".
                Case "PD"
                    If Not rowCurr Is Nothing Then
                        If rowCurr.RowState = DataRowState.Added Then
                            GctlSetVisEnab(tb_numcodl, False)
                        Else
                            tb_numcodl.Enabled = False
                        End If
                    Else
                        GctlSetVisEnab(tb_numcodl, False)
                    End If
            End Select
        Catch ex As Exception
            ' Errors during locking are reported through GestError and never stop the row change
            ' itself.
            strRetVal = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

End Class
