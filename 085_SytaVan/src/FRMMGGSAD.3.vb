' Edits the rows of the ARTDEF table in a child form, one record at a time, through the dataset
' dsGsad, the binding source dcGsad and the business object oCleGsad. Load opens the data with
' oCleGsad.Apri, points dcGsad at ARTDEF, binds the controls and starts a new record if the table
' is empty. Every toolbar action that leaves the current record (new, search, navigation, close)
' calls Salva first and stops if it returns False. Salva asks for confirmation, then saves, or
' reverts through tlbRipristina_ItemClick. The article, phase and warehouse fields are enabled
' only while a new record is being entered and are locked again once saved rows exist.
Imports SytaVan.CLN__STD

Partial Public Class FRMMGGSAD
	Inherits FRM__CHIL

#Region " Codice generato da Disegna Maschera (non modificare) "

    ''' <summary>
    ''' Besides the toolbar click, the New handler is also called directly from Load, Cancella and
    ''' Ripristina, with this button as sender and Nothing as event args.
    ''' </summary>
    Public WithEvents tlbNuovo As SytaVan.NTSBarButtonItem
    Public WithEvents lbXx_fase As SytaVan.NTSLabel
    ''' <summary>
    ''' tlbZoom_ItemClick checks whether this phase field has focus to pick the phase zoom instead
    ''' of the standard one.
    ''' </summary>
    Public WithEvents edAd_fase As SytaVan.NTSTextBoxNum
    Public WithEvents lbXx_codart As SytaVan.NTSLabel
    ''' <summary>
    ''' The article code text is read by Salva, tlbApri and the phase zoom, so it must hold the
    ''' current record's code before any of them run.
    ''' </summary>
    Public WithEvents edAd_codart As SytaVan.NTSTextBoxStr
    Public WithEvents lbXx_magaz As SytaVan.NTSLabel
    Public WithEvents edAd_magaz As SytaVan.NTSTextBoxNum
    Public WithEvents edAd_sommat As SytaVan.NTSTextBoxNum
    Public WithEvents edAd_rescli As SytaVan.NTSTextBoxNum


    ''' <summary>
    ''' Rebuilds every control-to-column mapping: each edit box gets an "artdef.ad_..." column and
    ''' each label an "artdef.xx_..." column through NTSDbField. The whole set is then attached to
    ''' dcGsad in one call. dcGsad.DataSource must already be set, which Load does just before
    ''' calling this.
    ''' </summary>
    Public Overridable Sub Bindcontrols()
        Dim strErr As String
        Try
            ' Existing bindings are removed first so that calling Bindcontrols again does not
            ' leave controls bound twice.
            NTSFormClearDataBinding(Me)

            CType(Me.edAd_codart, NTSTextBox).NTSDbField = "artdef.ad_codart"
            Me.lbXx_codart.NTSDbField = "artdef.xx_codart"
            CType(Me.edAd_fase, NTSTextBox).NTSDbField = "artdef.ad_fase"
            Me.lbXx_fase.NTSDbField = "artdef.xx_fase"
            CType(Me.edAd_magaz, NTSTextBox).NTSDbField = "artdef.ad_magaz"
            Me.lbXx_magaz.NTSDbField = "artdef.xx_magaz"
            CType(Me.edAd_sommat, NTSTextBox).NTSDbField = "artdef.ad_sommat"
            CType(Me.edAd_tipval, NTSTextBox).NTSDbField = "artdef.ad_tipval"
            Me.lbXx_tipval.NTSDbField = "artdef.xx_tipval"
            CType(Me.edAd_esist, NTSTextBox).NTSDbField = "artdef.ad_esist"
            CType(Me.edAd_carfor, NTSTextBox).NTSDbField = "artdef.ad_carfor"
            CType(Me.edAd_carpro, NTSTextBox).NTSDbField = "artdef.ad_carpro"
            CType(Me.edAd_carvar, NTSTextBox).NTSDbField = "artdef.ad_carvar"
            CType(Me.edAd_rescli, NTSTextBox).NTSDbField = "artdef.ad_rescli"
            CType(Me.edAd_scacli, NTSTextBox).NTSDbField = "artdef.ad_scacli"
            CType(Me.edAd_scapro, NTSTextBox).NTSDbField = "artdef.ad_scapro"
            CType(Me.edAd_scavar, NTSTextBox).NTSDbField = "artdef.ad_scavar"
            CType(Me.edAd_resfor, NTSTextBox).NTSDbField = "artdef.ad_resfor"
            CType(Me.edAd_giaini, NTSTextBox).NTSDbField = "artdef.ad_giaini"
            CType(Me.edAd_valesi, NTSTextBox).NTSDbField = "artdef.ad_valesi"
            CType(Me.edAd_vcarfor, NTSTextBox).NTSDbField = "artdef.ad_vcarfor"
            CType(Me.edAd_vcarpro, NTSTextBox).NTSDbField = "artdef.ad_vcarpro"
            CType(Me.edAd_vcarvar, NTSTextBox).NTSDbField = "artdef.ad_vcarvar"
            CType(Me.edAd_vrescli, NTSTextBox).NTSDbField = "artdef.ad_vrescli"
            CType(Me.edAd_vscacli, NTSTextBox).NTSDbField = "artdef.ad_vscacli"
            CType(Me.edAd_vscapro, NTSTextBox).NTSDbField = "artdef.ad_vscapro"
            CType(Me.edAd_vscavar, NTSTextBox).NTSDbField = "artdef.ad_vscavar"
            CType(Me.edAd_vresfor, NTSTextBox).NTSDbField = "artdef.ad_vresfor"
            CType(Me.edAd_vgiaini, NTSTextBox).NTSDbField = "artdef.ad_vgiaini"

            ' Binding is attached only after every NTSDbField is assigned, so each control is
            ' bound to its column in the same pass.
            NTSFormAddDataBinding(dcGsad, Me)
        Catch ex As Exception
            ' Errors are reported through GestError and not rethrown, so Load continues with the
            ' steps after Bindcontrols.
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


#End Region

#Region " Eventi della Form "

    ''' <summary>
    ''' The order matters: controls are initialised, then data is opened, then the binding source is
    ''' set, then controls are bound, then rules are applied. Only after that is the key-field lock
    ''' or the automatic new record handled.
    ''' </summary>
    Public Overridable Sub FRMMGGSAD_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim strErr As String

        Try

            '----------------------------------------------------------------------
            'LE ISTRUZIONI SEGUENTI VANNO SEMPRE COMUNQUE VISTO CHE SI TRATTA DI
            'UNA CHILD. ANCHE NEL CASO IN CUI DEBBA ESSERE GESTITA SENZA CLE__BASE
            '----------------------------------------------------------------------
            InitControls()
            '----------------------------------------------------------------------

            If Not oCleGsad.Apri(DittaCorrente, dsGsad) Then
                ' If the data cannot be opened the form closes at once, before any binding is
                ' created.
                Me.Close()
                Exit Sub
            End If

            ' The binding source must point at the table before Bindcontrols runs. AcceptChanges
            ' marks the loaded rows as unchanged, so later RowState checks only see rows added
            ' afterwards as Added.
            Me.dcGsad.DataSource = Me.dsGsad.Tables("ARTDEF")
            dsGsad.AcceptChanges()

            Bindcontrols()
            ' GctlSetRoules runs after binding, so the rules apply to controls that are already
            ' bound.
            Me.GctlSetRoules()

            ' With at least one existing row, the three key fields are locked. They are unlocked
            ' only by the New path or when a delete or revert empties the table.
            If Me.dsGsad.Tables("ARTDEF").Rows.Count > 0 Then
                Me.edAd_codart.Enabled = False
                Me.edAd_fase.Enabled = False
                Me.edAd_magaz.Enabled = False

            End If

            ' With zero rows, the user lands directly on a new record through the same path as the
            ' New button.
            If Me.dsGsad.Tables("ARTDEF").Rows.Count = 0 Then Me.tlbNuovo_ItemClick(Me.tlbNuovo, Nothing)

            ' ResetBindings(False) refreshes the values shown without re-reading the schema.
            ' MoveFirst then shows the first row, or the new one if it was just added.
            dcGsad.ResetBindings(False)
            dcGsad.MoveFirst()

        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Closing is vetoed whenever Salva returns False: cancelled confirmation, failed checks,
    ''' failed save or an exception. Answering No reverts the edits and lets the form close.
    ''' </summary>
    Public Overridable Sub FRMMGGSAD_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Dim strErr As String

        Try

            If Not Salva() Then
                e.Cancel = True
            End If

        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The binding source and the dataset are released after the form has closed; any error during
    ''' disposal is ignored.
    ''' </summary>
    Public Overridable Sub FRMMGGSAD_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            Me.dcGsad.Dispose()
            Me.dsGsad.Dispose()
        Catch
            'nothing to do

        End Try
    End Sub

#End Region

#Region " Codice di gestione eventi della Toolbar "

    ''' <summary>
    ''' Pending edits go through Salva first; if they are not confirmed, no record is added. After
    ''' Nuovo, MoveLast selects the new row, the key fields are unlocked and focused, and default
    ''' values are applied. Passing False to GctlApplicaDefaultValue is kept as is.
    ''' </summary>
    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Dim strErr As String

        Try

            If Not Salva() Then Exit Sub

            Me.oCleGsad.Nuovo()
            Me.dcGsad.MoveLast()
            DirectCast(Me.edAd_codart, NTSTextBox).Enabled = True
            DirectCast(Me.edAd_fase, NTSTextBox).Enabled = True
            DirectCast(Me.edAd_magaz, NTSTextBox).Enabled = True
            CType(Me.edAd_codart, NTSTextBox).Focus()

            Me.GctlApplicaDefaultValue(False)

        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Searches for an article code and jumps to it. The zoom starts with an empty input, warehouse
    ''' 0 and list 1. An empty result means the zoom was left without a choice. Choosing the code
    ''' already shown does nothing.
    ''' </summary>
    Public Overridable Sub tlbApri_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApri.ItemClick
        Dim nIndex As Integer = 0
        Dim oPat As New CLE__PATB
        Dim strErr As String

        Try
            If Not Salva() Then Exit Sub
            ' SetFastZoom receives the current article code, so the zoom can start from what the
            ' user typed.
            Me.SetFastZoom(Me.edAd_codart.Text, oPat)

            NTSZOOM.strIn = ""
            oPat.nMagaz = 0
            oPat.nListino = 1

            Call NTSZOOM.ZoomStrIn("ZOOMARTICO", DittaCorrente, oPat)
            If NTSZOOM.strIn.ToString = "" Then Exit Sub

            If NTSZOOM.strIn <> Me.edAd_codart.Text Then
                ' Existence is checked on the whole DataTable with a quoted SQL-style filter,
                ' while the loop below walks only the rows exposed by dcGsad.
                If dsGsad.Tables("ARTDEF").Select("ad_codart = " & CStrSQL(NTSZOOM.strIn.ToString)).Length = 0 Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128565233960370508, "Codice articolo inesistente"))
                    Exit Sub
                End If

                ' The scan stops at the first row with the chosen code. For example, if code A has
                ' rows for phase 0 and phase 1, the position moves to whichever A comes first in
                ' list order.
                For nIndex = 0 To Me.dcGsad.List.Count - 1
                    If CType(Me.dcGsad.Item(nIndex), DataRowView)("ad_codart").ToString = NTSZOOM.strIn.ToString Then
                        Me.dcGsad.Position = nIndex

                        ' Focus moves past the locked key fields to the first editable quantity.
                        CType(Me.edAd_sommat, NTSTextBox).Focus()
                        Exit For
                    End If
                Next


            End If

        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Explicit save; the Boolean result of Salva is not used here, and any dialogs are shown
    ''' inside it.
    ''' </summary>
    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Dim strErr As String

        Try

            Salva()

        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the current row after a Yes/No question that defaults to Yes, then saves at once
    ''' with oCleGsad.Salva(True). When it is the only row, the bindings are detached first, and
    ''' after the save a new record is started and the bindings are reattached. Otherwise the
    ''' position moves to another existing row, so the key fields stay locked.
    ''' </summary>
    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Dim answ As DialogResult
        Dim nEsito As Boolean = False
        Dim strErr As String

        Try
            answ = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128547959003989217, "Cancellare il progressivo definitivo articolo?"))
            Select Case answ
                Case Windows.Forms.DialogResult.Yes
                    If dsGsad.Tables("ARTDEF").Rows.Count = 1 Then
                        nEsito = True
                        NTSFormClearDataBinding(Me)
                    End If
                    ' The row at the current binding position is removed before the save that
                    ' writes the change.
                    dcGsad.RemoveAt(dcGsad.Position)
                    oCleGsad.Salva(True)

                    If nEsito Then
                        tlbNuovo_ItemClick(tlbNuovo, Nothing)
                        NTSFormAddDataBinding(dcGsad, Me)
                        nEsito = False
                        DirectCast(Me.edAd_codart, NTSTextBox).Enabled = True
                        DirectCast(Me.edAd_fase, NTSTextBox).Enabled = True
                        DirectCast(Me.edAd_magaz, NTSTextBox).Enabled = True
                    Else
                        DirectCast(Me.edAd_codart, NTSTextBox).Enabled = False
                        DirectCast(Me.edAd_fase, NTSTextBox).Enabled = False
                        DirectCast(Me.edAd_magaz, NTSTextBox).Enabled = False
                    End If

                Case Else
            End Select
        Catch ex As Exception
            ' If the bindings were detached for a last-row delete, they are reattached before the
            ' error is reported, so the form is not left unbound.
            If nEsito Then
                NTSFormAddDataBinding(dcGsad, Me)
            End If
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Reverts the current record. A Nothing sender means the call comes from Salva's No branch, so
    ''' the question is skipped and treated as Yes. ValidaLastControl first commits the value still
    ''' being edited, so that value is included in the revert.
    ''' </summary>
    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Dim answ As DialogResult
        Dim nEsito As Boolean = False
        Dim strErr As String

        Try
            ValidaLastControl()
            If Not sender Is Nothing Then
                answ = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128548226121174428, "Ripristinare le modifiche apportate al progressivo definitivo articolo/magazzino?"))
            Else
                answ = Windows.Forms.DialogResult.Yes
            End If

            Select Case answ
                Case Windows.Forms.DialogResult.Yes
                    ' A single row in Added state is a new unsaved record. It is handled like a
                    ' last-row delete: the bindings are detached, and after the revert a fresh
                    ' record is started and the bindings are restored.
                    If dsGsad.Tables("ARTDEF").Rows.Count = 1 And dsGsad.Tables("ARTDEF").Rows(0).RowState = DataRowState.Added Then
                        nEsito = True
                        NTSFormClearDataBinding(Me)
                    End If

                    ' The business object receives the current position and the binding filter to
                    ' know which row to restore.
                    oCleGsad.Ripristina(Me.dcGsad.Position, Me.dcGsad.Filter)
                    If nEsito Then
                        tlbNuovo_ItemClick(tlbNuovo, Nothing)
                        NTSFormAddDataBinding(dcGsad, Me)
                        nEsito = False
                        DirectCast(Me.edAd_codart, NTSTextBox).Enabled = True
                        DirectCast(Me.edAd_fase, NTSTextBox).Enabled = True
                        DirectCast(Me.edAd_magaz, NTSTextBox).Enabled = True
                    Else
                        ' In the ordinary case the reverted row is an existing one, so its key
                        ' fields are locked.
                        DirectCast(Me.edAd_codart, NTSTextBox).Enabled = False
                        DirectCast(Me.edAd_fase, NTSTextBox).Enabled = False
                        DirectCast(Me.edAd_magaz, NTSTextBox).Enabled = False
                    End If
                Case Else
            End Select

        Catch ex As Exception
            ' The bindings are reattached on error if they had been detached above.
            If nEsito Then
                NTSFormAddDataBinding(dcGsad, Me)
            End If
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    ''' <summary>
    ''' F-key style lookup for the focused control. The phase field gets its own zoom, limited by
    ''' the current article code passed in strTipo, and it requires a non-blank code first. Every
    ''' other control uses the standard zoom.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim curCtl As Control
        Dim oPat As CLE__PATB
        Dim strErr As String

        Try
            curCtl = Me.NTSFindControlForZoom()
            If curCtl Is Nothing Then Exit Sub

            oPat = New CLE__PATB

            If CType(Me.edAd_fase, NTSTextBox).Focused Then

                If Me.edAd_codart.Text.Trim = "" Then
                    Me.oApp.MsgBoxErr(Me.oApp.Tr(Me, 128548227428255868, "Indicare un codice articolo valido prima di passare alla selezione delle fasi"))
                    Exit Sub
                End If

                Me.SetFastZoom(Me.edAd_fase.Text, oPat)

                NTSZOOM.strIn = NTSCStr(Me.edAd_fase.Text)
                oPat.strTipo = Me.edAd_codart.Text
                Call NTSZOOM.ZoomStrIn("ZOOMARTFASI", DittaCorrente, oPat)
                ' The phase is written back through NTSTextDB only when the zoom returned a
                ' different value, so an unchanged choice does not touch the bound field.
                If NTSZOOM.strIn <> Me.edAd_fase.Text Then
                    CType(Me.edAd_fase, NTSTextBox).NTSTextDB = NTSZOOM.strIn
                End If

            Else
                Call NTSCallStandardZoom()
            End If

        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Help is opened by sending F1 to the form, so the normal F1 handling runs.
    ''' </summary>
    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        SendKeys.SendWait("{F1}")
    End Sub

    ''' <summary>
    ''' Close raises FormClosing, which runs Salva and may cancel the exit.
    ''' </summary>
    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Dim strErr As String

        Try

            Me.Close()

        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Each navigation button saves or reverts pending changes through Salva first and stays on the
    ''' current row if Salva returns False.
    ''' </summary>
    Public Overridable Sub tlbPrimo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrimo.ItemClick
        Dim strErr As String

        Try
            If Not Salva() Then Exit Sub
            Me.dcGsad.MoveFirst()

        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbPrecedente_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrecedente.ItemClick
        Dim strErr As String

        Try
            If Not Salva() Then Exit Sub
            Me.dcGsad.MovePrevious()

        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbSuccessivo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSuccessivo.ItemClick
        Dim strErr As String

        Try
            If Not Salva() Then Exit Sub
            Me.dcGsad.MoveNext()

        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbUltimo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbUltimo.ItemClick
        Dim strErr As String

        Try
            If Not Salva() Then Exit Sub
            Me.dcGsad.MoveLast()


        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#Region " Gestione della Save della Child "

    ''' <summary>
    ''' Core save path. If oCleGsad.RecordIsChanged is false it returns True at once. Otherwise it
    ''' runs the output checks and loads two related tables for the current article, phase and
    ''' warehouse. It warns differently depending on whether either table is empty, then acts on the
    ''' answer: Yes saves, No reverts, Cancel stops. On an exception the function ends without a
    ''' Return, so it yields False.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Dim answ As DialogResult
        Dim strErr As String
        Dim nIndex As Integer = 0
        Dim strMsg As String = ""
        Dim dtbLgads As New DataTable
        Dim dtbLctpro As New DataTable
        Dim dRow As DataRow

        Try
            ValidaLastControl()
            If Me.oCleGsad.RecordIsChanged Then
                If Not GctlControllaOutNotEqual() Then
                    Return False
                End If
                ' The phase and warehouse texts are converted with NTSCInt before the lookup,
                ' which fills dtbLgads and dtbLctpro.
                Call oCleGsad.RitornaArtdefxLotcpro(Me.edAd_codart.Text, NTSCInt(Me.edAd_fase.Text), NTSCInt(Me.edAd_magaz.Text), _
                                                    dtbLgads, dtbLctpro)
                ' If either related table is empty, the user is told which one is empty and the
                ' question defaults to No, so pressing Enter reverts rather than saves.
                If dtbLgads.Rows.Count = 0 Or dtbLctpro.Rows.Count = 0 Then
                    ' A description follows the phase and warehouse only when their number is not
                    ' zero. For example, phase "0" shows just '0', while phase "10" shows '10' -
                    ' followed by the phase label text.
                    strMsg = oApp.Tr(Me, 129073287588066989, "Attenzione!" & vbCrLf & _
                                                             "Per l'articolo '|" & Me.edAd_codart.Text & "|' - |" & Me.lbXx_codart.Text & "|" & vbCrLf & _
                                                             "Fase '|" & Me.edAd_fase.Text & "|'|" & IIf(NTSCInt(Me.edAd_fase.Text) <> 0, " - " & Me.lbXx_fase.Text, "").ToString & _
                                                             "|" & vbCrLf & _
                                                             "Magazzino '|" & Me.edAd_magaz.Text & "|'|" & IIf(NTSCInt(Me.edAd_magaz.Text) <> 0, " - " & Me.lbXx_magaz.Text, "").ToString & _
                                                             "|" & vbCrLf & _
                                                             "NON esistono dati relativi in: " & vbCrLf)
                    If dtbLgads.Rows.Count = 0 Then strMsg &= oApp.Tr(Me, 129073287632443977, " --> PROGRESSIVI DEFINITIVI ARTICOLI" & vbCrLf)
                    If dtbLctpro.Rows.Count = 0 Then strMsg &= oApp.Tr(Me, 129073287651819845, " --> PROGRESSIVI CORRENTI ARTICOLO/LOTTO/COMMESSA/FASE/UBICAZIONE" & vbCrLf)
                    strMsg &= oApp.Tr(Me, 129073287677445993, "Confermare ugualmente il salvataggio del progressivo definitivo articolo?")
                    answ = oApp.MsgBoxInfoYesNo_DefNo(strMsg)
                Else
                    strMsg = oApp.Tr(Me, 129073289005012035, "Attenzione!" & vbCrLf & _
                                                             "Ricordarsi di sistemare le quantità e i valori esistenza in:" & vbCrLf & _
                                                             " --> PROGRESSIVI DEFINITIVI ARTICOLI:" & vbCrLf & _
                                                             "      articolo: |" & Me.edAd_codart.Text & "| / fase: |" & Me.edAd_fase.Text & "|" & vbCrLf & _
                                                             " --> PROGRESSIVI CORRENTI ARTICOLO/LOTTO/COMMESSA/FASE/UBICAZIONE" & vbCrLf)
                    ' When both tables have data, one reminder line is added per dtbLctpro row.
                    ' The warehouse and phase come from the form; the commessa, lot and location
                    ' come from that row.
                    For nIndex = 0 To dtbLctpro.Rows.Count - 1
                        dRow = dtbLctpro.Rows(nIndex)
                        strMsg &= oApp.Tr(Me, 129073289030013315, "      mag.: |" & Me.edAd_magaz.Text & "| / fase: |" & Me.edAd_fase.Text & "| / comm.: |" & dRow("ld_commeca").ToString & _
                                                                         "| / lotto: |" & dRow("xx_lottox").ToString & "| / ubicaz.: |" & dRow("ld_ubicaz").ToString & "|" & vbCrLf)
                        dRow = Nothing
                    Next
                    ' The full list is shown in a large message box before the Yes/No question,
                    ' which defaults to Yes.
                    NTSBigBox(strMsg, oApp.Tr(Me, 130681191122899777, "Attenzione"), 0, False, True, False)
                    answ = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 129073289050326855, "Confermare il salvataggio del progressivo definitivo articolo?"))
                End If
                Select Case answ
                    Case Windows.Forms.DialogResult.Cancel
                        Return False

                    Case Windows.Forms.DialogResult.Yes
                        ' A failed business save keeps the user on the record. A successful one
                        ' locks the key fields while rows exist.
                        If Not oCleGsad.Salva(False) Then
                            Return False
                        Else
                            If dsGsad.Tables("ARTDEF").Rows.Count > 0 Then
                                Me.edAd_codart.Enabled = False
                                Me.edAd_fase.Enabled = False
                                Me.edAd_magaz.Enabled = False
                            End If
                        End If

                    Case Windows.Forms.DialogResult.No
                        ' No discards the edits through the revert handler with a Nothing sender,
                        ' so no second question is asked, and the caller is allowed to continue.
                        Me.tlbRipristina_ItemClick(Nothing, Nothing)
                End Select
            End If

            ' True is reached when nothing changed, after a successful save, or after a No answer
            ' reverted the record.
            Return True
        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

#End Region

End Class
