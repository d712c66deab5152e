' Maintains the rows of the ARTDEFX table for the current company in a one-record-at-a-time form.
' oCleGsay loads the rows into dsGsay, the binding source dcGsay exposes them to the edit controls
' wired in Bindcontrols, and the toolbar handlers create, delete, revert, search and navigate
' through dcGsay. Salva is the gate that closing, navigation, new-record and search all pass
' through: it commits the focused control, returns at once when nothing changed, and otherwise
' shows what related data exists for the article and phase before asking to confirm the write. A
' False result from Salva stops the caller. The article code and phase fields are editable only on
' a new record and are locked again once rows are loaded, saved, deleted or reverted.
Imports System.Data
Imports system.Math
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars

Imports NetiCommonInterFace
Imports NetiCommonStr

Partial Public Class FRMMGGSAY
    Inherits FRM__CHIL

#Region "DichVar"
    ' Variabili agganciate al DataBase 
#End Region

#Region "Controls"
    ' Inseire qui i controlli 
#End Region

#Region "BindControls"
    ' Inserisce qui i databinding dei controlli agganciati al database
    Public Overridable Sub Bindcontrols()
        ' Clearing every existing binding first lets this method be called again to rebind without
        ' leftovers.
        Try
            'Database Relation column binding (useful for refresh data)
            NTSFormClearDataBinding(Me)

            ' Each control is tied to an artdefx column by name: the edAdx_ editors to adx_
            ' columns, the lbXx_ labels to the xx_ columns paired with code, phase and tipval.
            edAdx_codart.NTSDbField = "artdefx.adx_codart"
            lbXx_codart.NTSDbField = "artdefx.xx_codart"
            edAdx_fase.NTSDbField = "artdefx.adx_fase"
            lbXx_fase.NTSDbField = "artdefx.xx_fase"
            edAdx_esist.NTSDbField = "artdefx.adx_esist"
            edAdx_valesi.NTSDbField = "artdefx.adx_valesi"
            edAdx_giaini.NTSDbField = "artdefx.adx_giaini"
            edAdx_vgiaini.NTSDbField = "artdefx.adx_vgiaini"
            edAdx_qtalif.NTSDbField = "artdefx.adx_qtalif"
            edAdx_vqtalif.NTSDbField = "artdefx.adx_vqtalif"
            edAdx_ultcos.NTSDbField = "artdefx.adx_ultcos"
            edAdx_peucos.NTSDbField = "artdefx.adx_peucos"
            edAdx_ultpre.NTSDbField = "artdefx.adx_ultpre"
            edAdx_dtulcar.NTSDbField = "artdefx.adx_dtulcar"
            edAdx_dtulsca.NTSDbField = "artdefx.adx_dtulsca"
            edAdx_lesist.NTSDbField = "artdefx.adx_lesist"
            edAdx_lvalesi.NTSDbField = "artdefx.adx_lvalesi"
            edAdx_lgiaini.NTSDbField = "artdefx.adx_lgiaini"
            edAdx_lvgiaini.NTSDbField = "artdefx.adx_lvgiaini"
            edAdx_lqtalif.NTSDbField = "artdefx.adx_lqtalif"
            edAdx_lvqtalif.NTSDbField = "artdefx.adx_lvqtalif"
            edAdx_lultcos.NTSDbField = "artdefx.adx_lultcos"
            edAdx_lpeucos.NTSDbField = "artdefx.adx_lpeucos"
            edAdx_lprezzo.NTSDbField = "artdefx.adx_lprezzo"
            edAdx_ldtulcar.NTSDbField = "artdefx.adx_ldtulcar"
            edAdx_ldtulsca.NTSDbField = "artdefx.adx_ldtulsca"
            edAdx_tipval.NTSDbField = "artdefx.adx_tipval"
            lbXx_tipval.NTSDbField = "artdefx.xx_tipval"
            ' Binds the form's controls to dcGsay once all the field names above are in place.
            NTSFormAddDataBinding(dcGsay, Me)

        Catch ex As Exception
            ' Every handler here ends the same way: the exception goes to CLN__STD.GestError with
            ' the form and the application's error log file, and the handler stops without
            ' rethrowing.
            Dim Route As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region ' Fine BindControls

#Region "FormEvent"
    ' Inserire qui tutti gli eventi legati alla gestione del Form

    Public Overridable Sub FRMMGGSAX_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Controls are initialised before any data is opened; if oCleGsay.Apri fails for the
            ' current company the form closes.
            InitControls()

            'Applicazione binding
            If (oCleGsay.Apri(DittaCorrente, dsGsay) = False) Then Me.Close()

            'Bind Controllo collegati a DataBase
            dcGsay.DataSource = dsGsay.Tables("ARTDEFX")
            ' AcceptChanges marks every loaded row Unchanged, so freshly read rows do not count as
            ' edits.
            dsGsay.AcceptChanges()
            Bindcontrols()
            GctlSetRoules()

            ' With rows present, article code and phase start locked; they are only unlocked for a
            ' new record.
            If dsGsay.Tables("ARTDEFX").Rows.Count > 0 Then
                edAdx_codart.Enabled = False
                edAdx_fase.Enabled = False

            End If

            ' An empty table opens straight into a new record, so the form never shows with
            ' nothing to bind to.
            If (dsGsay.Tables("ARTDEFX").Rows.Count = 0) Then
                tlbNuovo_ItemClick(tlbNuovo, Nothing)
            End If
            ' ResetBindings(False) refreshes the bound controls' values without a schema change,
            ' then the first row is shown.
            dcGsay.ResetBindings(False)
            dcGsay.MoveFirst()

        Catch ex As Exception
            Dim Route As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRMMGGSAX_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' A False from Salva, whether the user refused, a check failed or an error was caught,
            ' sets e.Cancel and keeps the form open.
            If (Not Salva()) Then e.Cancel = True
        Catch ex As Exception
            Dim Route As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRMMGGSAX_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' The data objects are released after closing; any error while disposing is swallowed.
            dcGsay.Dispose()
            dsGsay.Dispose()
        Catch

        End Try
    End Sub

#End Region ' FormEvent

#Region "BarEvent"
    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Try
            ' Pending edits are saved or discarded first; if Salva returns False no new record is
            ' created.
            If (Not Salva()) Then Exit Sub
            oCleGsay.Nuovo()
            ' Moves to the last row so the record added by oCleGsay.Nuovo is the current one
            ' before its fields are unlocked and defaults applied.
            dcGsay.MoveLast()
            edAdx_codart.Enabled = True
            edAdx_fase.Enabled = True
            edAdx_codart.Focus()
            GctlApplicaDefaultValue(False)
        Catch ex As Exception
            Dim Route As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbApri_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApri.ItemClick
        Dim nRiga As Integer = 0
        Dim oZoomBox As New CLE__PATB
        Try

            ' Same save gate as navigation: a refused save leaves the current row in place.
            If (Not Salva()) Then Exit Sub

            Call SetFastZoom(edAdx_codart.Text, oZoomBox)
            ' strIn is emptied before the zoom, so an empty value afterwards means nothing was
            ' picked and the handler ends at the check below.
            NTSZOOM.strIn = ""

            oZoomBox.nMagaz = 0
            oZoomBox.nListino = 1

            NTSZOOM.ZoomStrIn("ZOOMARTICO", DittaCorrente, oZoomBox)

            If NTSZOOM.strIn.ToString() = "" Then Exit Sub
            If NTSZOOM.strIn <> edAdx_codart.Text Then

                ' The picked code must match a row already loaded in ARTDEFX; an article with no
                ' row here is rejected with an error, not created.
                If dsGsay.Tables("ARTDEFX").Select("adx_codart = " & CLN__STD.CStrSQL(NTSZOOM.strIn.ToString())).Length = 0 Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128565222686775424, "Codice articolo inesistente"))
                    Exit Sub
                End If

                ' Linear scan of the bound list for the first row with that code; e.g. with rows
                ' A, B, C and C picked, Position becomes 2. If several rows share the code, the
                ' first one wins.
                For nRiga = 0 To dcGsay.List.Count - 1
                    If CType(CType(dcGsay.Item(nRiga), DataRowView).Item("adx_codart").ToString(), String) = NTSZOOM.strIn.ToString() Then
                        dcGsay.Position = nRiga
                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception
            Dim Route As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try
            ' The result of Salva is ignored here; a refused or failed save leaves the record as
            ' it is.
            Call Salva()

        Catch ex As Exception
            Dim Route As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Dim bDatiCollAnn As Boolean = False
        Dim nRet As New System.Windows.Forms.DialogResult
        Try
            ' Richiede Conferma Cancellazione I.Def
            nRet = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128547959003989217, "Cancellare il progressivo definitivo articolo?"))
            Select Case nRet
                Case Windows.Forms.DialogResult.No  'No o tasto ESC
                    Exit Sub
                Case Windows.Forms.DialogResult.Yes  'SI
                    ' When the row being deleted is the only one, bindings are detached first and
                    ' rebuilt only after a fresh record exists, so the controls are never bound to
                    ' an empty table in between.
                    If dsGsay.Tables("ARTDEFX").Rows.Count = 1 Then
                        bDatiCollAnn = True
                        NTSFormClearDataBinding(Me)
                    End If

                    dcGsay.RemoveAt(dcGsay.Position)
                    ' Salva(True) is called right after RemoveAt, so the deletion is written
                    ' without going through the form's own Salva checks.
                    oCleGsay.Salva(True)

                    If bDatiCollAnn = True Then
                        ' The emptied table gets a new record and code and phase are unlocked, as
                        ' on a load that finds no rows.
                        tlbNuovo_ItemClick(tlbNuovo, Nothing)
                        NTSFormAddDataBinding(dcGsay, Me)
                        bDatiCollAnn = False
                        edAdx_codart.Enabled = True
                        edAdx_fase.Enabled = True
                    Else
                        edAdx_codart.Enabled = False
                        edAdx_fase.Enabled = False

                    End If
            End Select

        Catch ex As Exception
            ' If the failure came after bindings were detached, they are restored before logging
            ' so the form stays bound.
            If bDatiCollAnn = True Then NTSFormAddDataBinding(dcGsay, Me)
            Dim Route As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Dim bDatiCollAnn As Boolean = False
        Dim nRet As New System.Windows.Forms.DialogResult
        Try
            ' Commits the focused control's pending value so the revert covers it too.
            Call ValidaLastControl()
            ' A Nothing sender means the call comes from Salva after the user answered No, so the
            ' prompt is skipped and the revert is forced.
            If Not sender Is Nothing Then
                nRet = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128547959516801717, "Ripristinare le modifiche apportate al progressivo definitivo articolo?"))
            Else
                nRet = Windows.Forms.DialogResult.Yes
            End If

            Select Case nRet
                Case Windows.Forms.DialogResult.No  'No o tasto ESC
                    Exit Sub
                Case Windows.Forms.DialogResult.Yes  'SI
                    ' A table whose only row is a new, never-saved record gets the same detach,
                    ' new record, rebind sequence as deleting the last row.
                    If dsGsay.Tables("ARTDEFX").Rows.Count = 1 And dsGsay.Tables("ARTDEFX").Rows(0).RowState = DataRowState.Added Then
                        bDatiCollAnn = True
                        NTSFormClearDataBinding(Me)
                    End If

                    ' The revert works on the current position and the active filter of dcGsay.
                    oCleGsay.Ripristina(dcGsay.Position, dcGsay.Filter)

                    If bDatiCollAnn = True Then
                        tlbNuovo_ItemClick(tlbNuovo, Nothing)
                        NTSFormAddDataBinding(dcGsay, Me)
                        bDatiCollAnn = False
                        edAdx_codart.Enabled = True
                        edAdx_fase.Enabled = True
                    Else
                        edAdx_codart.Enabled = False
                        edAdx_fase.Enabled = False
                    End If
            End Select

        Catch ex As Exception
            If bDatiCollAnn = True Then NTSFormAddDataBinding(dcGsay, Me)
            Dim Route As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim oCtl As Control
        Dim oZoomBox As CLE__PATB
        Try

            ' Without a control to zoom from, the command does nothing; otherwise the focused
            ' field decides which zoom runs.
            oCtl = NTSFindControlForZoom()
            If oCtl Is Nothing Then Exit Sub

            oZoomBox = New CLE__PATB
            If edAdx_codart.Focused Then
                ' Zoom di Ricerca guidata ARTICOLO
                Call SetFastZoom(edAdx_codart.Text, oZoomBox)
                NTSZOOM.strIn = CLN__STD.NTSCStr(edAdx_codart.Text)

                oZoomBox.nMagaz = 0
                oZoomBox.nListino = 1
                NTSZOOM.ZoomStrIn("ZOOMARTICO", DittaCorrente, oZoomBox)
                ' Only a result different from the current text is written back, through
                ' NTSTextDB.
                If NTSZOOM.strIn <> edAdx_codart.Text Then
                    edAdx_codart.NTSTextDB = NTSZOOM.strIn
                End If

            ElseIf edAdx_fase.Focused Then
                ' Zoom di Ricerca libera FASE di ciclo

                If edAdx_codart.Text.Trim() = "" Then
                    ' Phase search needs an article code; a blank or all-space code shows an error
                    ' and no zoom opens.
                    oApp.MsgBoxErr(oApp.Tr(Me, 128547960324296557, "Indicare un codice articolo valido prima di passare alla selezione delle fasi"))
                    Exit Sub
                End If

                Call SetFastZoom(edAdx_fase.Text, oZoomBox)
                NTSZOOM.strIn = CLN__STD.NTSCStr(edAdx_fase.Text)
                ' The article code is handed to the ZOOMARTFASI zoom through strTipo.
                oZoomBox.strTipo = edAdx_codart.Text

                NTSZOOM.ZoomStrIn("ZOOMARTFASI", DittaCorrente, oZoomBox)

                If NTSZOOM.strIn <> edAdx_fase.Text Then
                    edAdx_fase.NTSTextDB = NTSZOOM.strIn
                End If

            Else
                ' Zoom standard
                Call NTSCallStandardZoom()
            End If

        Catch ex As Exception
            Dim Route As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Help is reached by simulating the F1 key, which goes to whichever control has focus.
        System.Windows.Forms.SendKeys.SendWait("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            ' Closing raises FormClosing, so unsaved changes still go through Salva and can cancel
            ' the exit.
            Me.Close()
        Catch ex As Exception
            Dim Route As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    ''' <summary>
    ''' Each navigation button saves first and stays on the current row if Salva returns False; the
    ''' move itself is done by dcGsay.
    ''' </summary>
    Public Overridable Sub tlbPrimo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrimo.ItemClick
        Try
            If (Not Salva()) Then Exit Sub
            dcGsay.MoveFirst()
        Catch ex As Exception
            Dim Route As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbPrecedente_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrecedente.ItemClick
        Try
            If (Not Salva()) Then Exit Sub
            dcGsay.MovePrevious()
        Catch ex As Exception
            Dim Route As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbSuccessivo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSuccessivo.ItemClick
        Try
            If (Not Salva()) Then Exit Sub
            dcGsay.MoveNext()
        Catch ex As Exception
            Dim Route As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbUltimo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbUltimo.ItemClick
        Try
            If (Not Salva()) Then Exit Sub
            dcGsay.MoveLast()
        Catch ex As Exception
            Dim Route As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region ' BarEvent

    ''' <summary>
    ''' Returns True when nothing changed, when the write succeeded, or when the user chose No and
    ''' the edits were reverted. Returns False when GctlControllaOutNotEqual or oCleGsay.Salva
    ''' fails, or when an exception is caught, because the Function then ends without a Return and
    ''' yields False.
    ''' </summary>
    Public Overridable Function Salva() As Boolean

        Dim nRiga As Integer = 0
        Dim sMsgBox As String = ""
        Dim nRet As DialogResult
        Dim dtHArtdef As New DataTable
        Dim dtDLotcpro As New DataTable

        Try
            ' Pushes the focused control's pending value into the row so RecordIsChanged sees it.
            Call ValidaLastControl()

            If oCleGsay.RecordIsChanged = False Then Return True

            If (Not GctlControllaOutNotEqual()) Then Return False

            ' Verifico l'esistenza delle informazioni in art/mag e art/lotcom/com/fase/ubic
            Call oCleGsay.RitornaArtdefLotcpro(edAdx_codart.Text, CLN__STD.NTSCInt(edAdx_fase.Text), dtHArtdef, dtDLotcpro)

            ' RitornaArtdefLotcpro fills the two tables for this article and the phase converted
            ' with NTSCInt. If either comes back empty, the message names each missing one and the
            ' question defaults to No.
            If dtHArtdef.Rows.Count = 0 Or dtDLotcpro.Rows.Count = 0 Then
                ' The phase label follows " - " only when the phase converts to a non-zero
                ' integer; for phase 0 nothing is added after the number.
                sMsgBox = oApp.Tr(Me, 129071818708979159, "Attenzione!" & ControlChars.NewLine _
                         & "Per l'articolo '|" & edAdx_codart.Text & "|' - |" & lbXx_codart.Text & "|" & ControlChars.NewLine _
                         & "Fase '|" & edAdx_fase.Text & "|'|" & IIf(CLN__STD.NTSCInt(edAdx_fase.Text) <> 0, " - " & lbXx_fase.Text, "").ToString() & "|" & ControlChars.NewLine & _
                         "NON esistono dati relativi in: " & ControlChars.NewLine)

                If dtHArtdef.Rows.Count = 0 Then
                    sMsgBox &= oApp.Tr(Me, 129071820141349374, " --> PROGRESSIVI DEFINITIVI ARTICOLO/MAGAZZINO" & ControlChars.NewLine)
                End If

                If dtDLotcpro.Rows.Count = 0 Then
                    sMsgBox &= oApp.Tr(Me, 129071820161193759, " --> PROGRESSIVI CORRENTI ARTICOLO/LOTTO/COMMESSA/FASE/UBICAZIONE" & ControlChars.NewLine)
                End If

                sMsgBox &= oApp.Tr(Me, 129071820179788104, "Confermare ugualmente il salvataggio del progressivo definitivo articolo?")

                nRet = oApp.MsgBoxInfoYesNo_DefNo(sMsgBox)
            Else
                ' When both tables have rows, each ad_magaz and each lot row are listed in a large
                ' message box as a reminder, then the confirmation defaults to Yes.
                sMsgBox = oApp.Tr(Me, 129071820794651529, "Attenzione!" & ControlChars.NewLine _
                          & "Ricordarsi di sistemare le quantità e i valori esistenza in: " & ControlChars.NewLine)

                sMsgBox &= oApp.Tr(Me, 129071820820277349, " --> PROGRESSIVI DEFINITIVI ARTICOLO/MAGAZZINO:" & ControlChars.NewLine)

                For nRiga = 0 To dtHArtdef.Rows.Count - 1
                    sMsgBox &= oApp.Tr(Me, 129071820845121894, "      magazzino: |" & dtHArtdef.Rows(nRiga).Item("ad_magaz").ToString() & "|" & ControlChars.NewLine)
                Next

                sMsgBox &= oApp.Tr(Me, 129071821017158649, " --> PROGRESSIVI CORRENTI ARTICOLO/LOTTO/COMMESSA/FASE/UBICAZIONE" & ControlChars.NewLine)

                Dim oRow As DataRow
                For nRiga = 0 To dtDLotcpro.Rows.Count - 1
                    oRow = dtDLotcpro.Rows(nRiga)

                    ' One line per row of dtDLotcpro, built from ld_magaz, ld_commeca, xx_lottox
                    ' and ld_ubicaz.
                    sMsgBox &= oApp.Tr(Me, 129071821051065984, "      mag.: |" & oRow.Item("ld_magaz").ToString() & "| / comm.: |" & oRow.Item("ld_commeca").ToString() _
                              & "| / lotto: |" & oRow.Item("xx_lottox").ToString() _
                              & "| / ubicaz.: |" & oRow.Item("ld_ubicaz").ToString() & "|" & ControlChars.NewLine)

                    oRow = Nothing
                Next
                Call NTSBigBox(sMsgBox, oApp.Tr(Me, 130681191122899777, "Attenzione"), 0, False, True, False)
                nRet = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 129071821082942004, "Confermare il salvataggio del progressivo definitivo articolo?"))
            End If

            Select Case nRet
                Case Windows.Forms.DialogResult.Cancel
                    Return False

                Case Windows.Forms.DialogResult.Yes
                    ' A failed write keeps the record as it is and returns False, so the caller
                    ' stops.
                    If Not oCleGsay.Salva(False) Then Return False

                    ' After a successful write the record is no longer new, so code and phase are
                    ' locked.
                    If dsGsay.Tables("ARTDEFX").Rows.Count > 0 Then
                        edAdx_codart.Enabled = False
                        edAdx_fase.Enabled = False
                    End If

                Case Windows.Forms.DialogResult.No
                    ' No discards the edits through the revert handler with a Nothing sender, so
                    ' there is no second prompt, and still returns True, letting the caller go on
                    ' to navigate, close or create.
                    Call tlbRipristina_ItemClick(Nothing, Nothing)
            End Select

            Return True

        Catch ex As Exception
            Dim Route As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' The temporary tables are cleared and disposed on every path, early returns included.
            dtHArtdef.Clear()
            dtHArtdef.Dispose()
            dtDLotcpro.Clear()
            dtDLotcpro.Dispose()
        End Try
    End Function

End Class
