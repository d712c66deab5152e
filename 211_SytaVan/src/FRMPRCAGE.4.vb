' Drives an editing form over the TABCAGE table of agent codes: dsCage holds the rows, dcCage
' binds them to the editors, oCleCage opens, adds, saves, restores and deletes them, and ceProvv
' is saved and restored alongside each record. Load fills the two combos, opens the table, binds
' every editor through its NTSDbField, then positions on the first record, on a new record, or on
' a code passed in oCallParams. Each toolbar action that leaves or prints the current record first
' calls Salva when the save button is enabled and visible, and stops if Salva returns False.
' edTb_codcage is enabled only while a record not yet stored is shown, and is disabled again after
' a successful save.
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports DevExpress.XtraBars

Partial Public Class FRMPRCAGE
    Inherits FRM__CHIL

    ''' <summary>
    ''' Bindings are first removed with NTSFormClearDataBinding, each editor is then given its
    ''' column, and only the final NTSFormAddDataBinding attaches them to dcCage, so the column
    ''' names must be set before that last call.
    ''' </summary>
    Public Overridable Sub Bindcontrols()
        Try

            NTSFormClearDataBinding(Me)

            ' These two combos store the "cod" values loaded in CaricaCombo, so the column values
            ' must be among those codes to display a description.
            cbTb_tippro.NTSDbField = "tabcage.tb_tippro"
            cbTb_tiptab.NTSDbField = "tabcage.tb_tiptab"
            edTb_codsup.NTSDbField = "tabcage.tb_codsup"
            edTb_giorni.NTSDbField = "tabcage.tb_giorni"
            edTb_perprra.NTSDbField = "tabcage.tb_perprra"
            edTb_codforn.NTSDbField = "tabcage.tb_codforn"
            edTb_descage.NTSDbField = "tabcage.tb_descage"
            edTb_codcage.NTSDbField = "tabcage.tb_codcage"
            edTb_minrecu.NTSDbField = "tabcage.tb_minrecu"

            ' The columns ending in "pro" are the ones tlbAzzpro_ItemClick sets to zero for every
            ' row, with tb_datpro moved forward one day.
            edTb_incapro.NTSDbField = "tabcage.tb_incapro"
            edTb_casspro.NTSDbField = "tabcage.tb_casspro"
            edTb_enagpro.NTSDbField = "tabcage.tb_enagpro"
            edTb_endtpro.NTSDbField = "tabcage.tb_endtpro"
            edTb_propro.NTSDbField = "tabcage.tb_propro"
            edTb_fatpro.NTSDbField = "tabcage.tb_fatpro"
            edTb_datpro.NTSDbField = "tabcage.tb_datpro"

            ' The columns ending in "per" are the ones tlbAzzper_ItemClick sets to zero for every
            ' row, with tb_datper moved forward one day.
            edTb_incaper.NTSDbField = "tabcage.tb_incaper"
            edTb_cassper.NTSDbField = "tabcage.tb_cassper"
            edTb_enagper.NTSDbField = "tabcage.tb_enagper"
            edTb_endtper.NTSDbField = "tabcage.tb_endtper"
            edTb_proper.NTSDbField = "tabcage.tb_proper"
            edTb_fatper.NTSDbField = "tabcage.tb_fatper"
            edTb_datper.NTSDbField = "tabcage.tb_datper"


            edTb_codcaui.NTSDbField = "tabcage.tb_codcaui"
            edTb_codtben.NTSDbField = "tabcage.tb_codtben"
            edTb_perinca.NTSDbField = "tabcage.tb_perinca"
            edTb_datiniz.NTSDbField = "tabcage.tb_datiniz"
            edTb_datfin.NTSDbField = "tabcage.tb_datfin"


            NTSFormAddDataBinding(dcCage, Me)
        Catch ex As Exception
            ' Errors are handed to GestError for display and logging; the returned string is not
            ' used, so the method simply ends.
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters: the combos get their lists before binding, the table is opened before
    ''' dcCage gets its source, and binding happens before any positioning. If Apri fails the method
    ''' exits with nothing bound.
    ''' </summary>
    Public Overridable Sub FRMPRCAGE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            CaricaCombo()
            InitControls()

            If Not oCleCage.Apri(DittaCorrente, dsCage) Then Exit Sub

            dcCage.DataSource = dsCage.Tables("TABCAGE")
            ' Marking the loaded rows unchanged means only later edits or new rows carry a changed
            ' RowState, which the Added check in tlbRipristina_ItemClick relies on.
            dsCage.AcceptChanges()

            Bindcontrols()

            ' A stored record's code is locked; an empty table instead opens straight onto a new
            ' record with the code editable.
            If dsCage.Tables("TABCAGE").Rows.Count > 0 Then
                edTb_codcage.Enabled = False
            End If

            If dsCage.Tables("TABCAGE").Rows.Count = 0 Then
                tlbNuovo_ItemClick(Me.tlbNuovo, Nothing)
            End If

            ' The bound editors are refreshed from the data and the form starts on the first row
            ' before any caller-requested positioning below.
            dcCage.ResetBindings(False)
            dcCage.MoveFirst()

            Aggiorna(False)

            'Abilitazione tasto contratti
            If (oMenu.ModuliSupDittaDitt(DittaCorrente) And 33554432) = 0 Then
                Me.tlbContratti.Visible = False
            End If

            If Not oCallParams Is Nothing Then

                ' strParam carries a five-character prefix; "NUOV;" asks for a new record,
                ' anything else is read as a code from the sixth character on. For example a
                ' prefix followed by 17 gives Mid(strParam, 6) = "17", and the row whose
                ' tb_codcage text is "17" becomes current.
                If Strings.Left(oCallParams.strParam, 5) = "NUOV;" Then
                    ' Pending changes are dealt with before the new row is added; if that save
                    ' fails the form stays on the first record.
                    If Not Salva() Then Exit Sub

                    oCleCage.Nuovo()
                    dcCage.MoveLast()
                    edTb_codcage.Enabled = True
                Else
                    If Not Mid(oCallParams.strParam, 6) = "" Then
                        ' Rows are compared as text, the first match wins, and when no row matches
                        ' the position stays on the first record.
                        For i As Integer = 0 To dcCage.List.Count - 1
                            If CType(dcCage.Item(i), DataRowView)("tb_codcage").ToString = Mid(oCallParams.strParam, 6) Then
                                dcCage.Position = i
                                DecodAfterPosition()
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If

            ' Runs last, once data, bindings and position are final, whichever branch above was
            ' taken.
            GctlSetRoules()

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' With the save button active, a failed Salva cancels the close so the user keeps the form;
    ''' otherwise the record is restored without asking, since a Nothing sender skips the prompt.
    ''' </summary>
    Public Overridable Sub FRMPRCAGE_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If Me.tlbSalva.Enabled And Me.tlbSalva.Visible Then
            If Not Salva() Then
                e.Cancel = True
            End If
        Else
            Me.tlbRipristina_ItemClick(Nothing, Nothing)
        End If

    End Sub

    Public Overridable Sub FRMPRCAGE_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Disposal failures are ignored so closing always completes.
            dcCage.Dispose()
            dsCage.Dispose()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Both lookups are built in memory with a "cod" value and a "val" caption. The code "T"
    ''' appears in both lists with a different caption, so its meaning depends on which column holds
    ''' it.
    ''' </summary>
    Public Overridable Sub CaricaCombo()

        Dim TB As New DataTable
        Dim PR As New DataTable
        Try

            TB.Columns.Add("cod", GetType(String))
            TB.Columns.Add("val", GetType(String))
            TB.Rows.Add(New Object() {"A", "Articolo"})
            TB.Rows.Add(New Object() {"C", "Cliente"})
            TB.Rows.Add(New Object() {"T", "Sconti/provv."})
            TB.AcceptChanges()
            cbTb_tiptab.DataSource = TB
            cbTb_tiptab.ValueMember = "cod"
            cbTb_tiptab.DisplayMember = "val"

            PR.Columns.Add("cod", GetType(String))
            PR.Columns.Add("val", GetType(String))
            PR.Rows.Add(New Object() {"F", "Fatturato"})
            PR.Rows.Add(New Object() {"I", "Incassato"})
            PR.Rows.Add(New Object() {"M", "Maturato"})
            PR.Rows.Add(New Object() {"T", "Incassato totale"})
            PR.AcceptChanges()
            cbTb_tippro.DataSource = PR
            cbTb_tippro.ValueMember = "cod"
            cbTb_tippro.DisplayMember = "val"

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Pending edits are saved first; a refused or failed save leaves the current record in place
    ''' and adds nothing.
    ''' </summary>
    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick

        Try

            If Me.tlbSalva.Enabled And Me.tlbSalva.Visible Then
                If Not Salva() Then Exit Sub
            End If

            oCleCage.Nuovo()
            ' Moving to the last row assumes oCleCage.Nuovo places the new row at the end of
            ' dcCage's list; the first tab is shown so the code editor can be filled in.
            dcCage.MoveLast()

            tsCage.SelectedTabPageIndex = 0
            edTb_codcage.Enabled = True

            Aggiorna(True)

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick

        Try

            ' The code is locked only when the save succeeds, so a failed save leaves it editable
            ' for correction.
            If Salva() Then edTb_codcage.Enabled = False

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick

        Dim i As Integer = 0

        Try

            ' The Boolean from Cancella is not checked, so the form is refreshed even when the
            ' user answers No.
            Cancella()
            Aggiorna(False)

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try


    End Sub

    ''' <summary>
    ''' A Nothing sender marks an internal call (from FormClosing or Salva) and skips the
    ''' confirmation, behaving as a Yes.
    ''' </summary>
    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick

        Dim bRielaboraGriglia As Boolean = False
        Dim iRetVal As System.Windows.Forms.DialogResult

        Try

            ' The control being edited is validated first so its pending value is part of what
            ' gets restored.
            ValidaLastControl()

            If Not (sender Is Nothing) Then
                iRetVal = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128589410346250000, "Ripristinare le modifiche apportate al record?"))
            Else
                iRetVal = Windows.Forms.DialogResult.Yes
            End If

            Select Case iRetVal
                Case Windows.Forms.DialogResult.Yes
                    ' When the only row is a new unsaved one, restoring would leave nothing to
                    ' bind; bindings are cleared first, and after the restore a fresh new record
                    ' is created and rebound with the code editable.
                    If dsCage.Tables("TABCAGE").Rows.Count = 1 AndAlso dsCage.Tables("TABCAGE").Rows(0).RowState = DataRowState.Added Then
                        bRielaboraGriglia = True
                        NTSFormClearDataBinding(Me)
                    End If
                    ' The current position and dcCage's filter are passed so oCleCage can restore
                    ' the record the user is on.
                    oCleCage.Ripristina(dcCage.Position, dcCage.Filter)
                    If bRielaboraGriglia Then
                        tlbNuovo_ItemClick(Me.tlbNuovo, Nothing)
                        NTSFormAddDataBinding(dcCage, Me)
                        bRielaboraGriglia = False
                        edTb_codcage.Enabled = True
                    Else
                        edTb_codcage.Enabled = False
                    End If

                    ' ceProvv is restored on every Yes path, new record or not, to match the main
                    ' record.
                    ceProvv.Ripristina()
                    Aggiorna(False)

                ' Answering No keeps all edits and changes nothing.
                Case Windows.Forms.DialogResult.No

            End Select

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' The zoom used depends on which editor has focus; the description editor and edTb_codforn
    ''' have their own zooms and any other control gets the standard one.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick

        Dim oPars As New CLE__PATB
        Try

            Dim i As Int32 = 0

            If edTb_descage.Focused Then
                ValidaLastControl()
                NTSZOOM.strIn = edTb_codcage.Text
                NTSZOOM.ZoomStrIn("ZOOMTABCAGE", DittaCorrente, oPars)
                ' A different code chosen in the zoom moves dcCage to that row; if no row has it,
                ' the position is unchanged but the form is still refreshed.
                If NTSZOOM.strIn <> edTb_codcage.Text Then

                    For i = 0 To dcCage.List.Count - 1
                        If CType(dcCage.Item(i), DataRowView)("tb_codcage").ToString = NTSZOOM.strIn Then
                            dcCage.Position = i
                            Exit For
                        End If
                    Next

                    Aggiorna(False)
                End If
            ElseIf edTb_codforn.Focused Then
                ' The zoom over ZOOMANAGRA is opened with the grid shown and strTipo "F"; a
                ' changed result is written through NTSTextDB into edTb_codforn.
                SetFastZoom(edTb_codforn.Text, oPars)
                NTSZOOM.strIn = edTb_codforn.Text
                oPars.bVisGriglia = True
                oPars.strTipo = "F"
                oPars.bTipoProposto = False

                NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, oPars)
                If NTSZOOM.strIn <> edTb_codforn.Text Then
                    edTb_codforn.NTSTextDB = NTSZOOM.strIn
                End If
            Else
                NTSCallStandardZoom()
            End If

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try


    End Sub

    Public Overridable Sub tlbStampa_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick

        Try

            If Me.tlbSalva.Enabled And Me.tlbSalva.Visible Then
                If Not Salva() Then Exit Sub
            End If

            ' tlbStampa passes 1 and tlbStampaVideo passes 0 to Stampa, each only after any
            ' pending save has succeeded.
            Me.Stampa(1)

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick

        Try

            If Me.tlbSalva.Enabled And Me.tlbSalva.Visible Then
                If Not Salva() Then Exit Sub
            End If

            Me.Stampa(0)

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick

        ' Help is opened by sending an F1 keystroke, so it goes to whichever control has focus.
        System.Windows.Forms.SendKeys.Send("{F1}")

    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick

        Me.Close()

    End Sub

    Public Overridable Sub tlbImpostaStampante_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick

        ' Printer setup is handed to oMenu for this form.
        oMenu.ReportImposta(Me)

    End Sub

    ''' <summary>
    ''' The four navigation handlers share one pattern: save if needed, abort on failure, move
    ''' dcCage, then refresh with Aggiorna(False).
    ''' </summary>
    Public Overridable Sub tlbPrimo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrimo.ItemClick

        Try

            If Me.tlbSalva.Enabled And Me.tlbSalva.Visible Then
                If Not Salva() Then Exit Sub
            End If

            dcCage.MoveFirst()
            Aggiorna(False)

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbPrecedente_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrecedente.ItemClick

        Try

            If Me.tlbSalva.Enabled And Me.tlbSalva.Visible Then
                If Not Salva() Then Exit Sub
            End If

            dcCage.MovePrevious()
            Aggiorna(False)

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbSuccessivo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSuccessivo.ItemClick

        Try

            If Me.tlbSalva.Enabled And Me.tlbSalva.Visible Then
                If Not Salva() Then Exit Sub
            End If

            dcCage.MoveNext()
            Aggiorna(False)

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbUltimo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbUltimo.ItemClick

        Try

            If Me.tlbSalva.Enabled And Me.tlbSalva.Visible Then
                If Not Salva() Then Exit Sub
            End If

            dcCage.MoveLast()
            Aggiorna(False)

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' The confirmation defaults to No. The first loop makes the row whose code matches
    ''' edTb_codcage current; the second loop then changes every row in dsCage, and nothing here
    ''' stores them, so they remain pending until a save.
    ''' </summary>
    Public Overridable Sub tlbAzzpro_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbAzzpro.ItemClick

        Try

            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128727709062296733, "Azzerare i progressivi di tutti gli agenti?")) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            For i As Integer = 0 To dsCage.Tables("TABCAGE").Rows.Count - 1
                If dsCage.Tables("TABCAGE").Rows(i)("tb_codcage").ToString = edTb_codcage.Text Then
                    dcCage.Position = i
                    Exit For
                End If
            Next

            For i As Integer = 0 To dsCage.Tables("TABCAGE").Rows.Count - 1
                dsCage.Tables("TABCAGE").Rows(i)("tb_fatpro") = 0
                dsCage.Tables("TABCAGE").Rows(i)("tb_propro") = 0
                dsCage.Tables("TABCAGE").Rows(i)("tb_endtpro") = 0
                dsCage.Tables("TABCAGE").Rows(i)("tb_enagpro") = 0
                dsCage.Tables("TABCAGE").Rows(i)("tb_incapro") = 0
                dsCage.Tables("TABCAGE").Rows(i)("tb_casspro") = 0
                dsCage.Tables("TABCAGE").Rows(i)("tb_minrecu") = 0
                ' The stored date is converted with NTSCDate and moved one day later for each row;
                ' tb_minrecu is reset here but has no counterpart in the period reset.
                dsCage.Tables("TABCAGE").Rows(i)("tb_datpro") = CLN__STD.NTSCDate(dsCage.Tables("TABCAGE").Rows(i)("tb_datpro")).AddDays(1)
            Next

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as the totals reset but for the period columns: confirmation defaulting to No,
    ''' current row aligned with edTb_codcage, every row zeroed in memory and tb_datper moved one
    ''' day later.
    ''' </summary>
    Public Overridable Sub tlbAzzper_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbAzzper.ItemClick

        Try

            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128727712760530500, "Azzerare i dati del periodo di tutti gli agenti?")) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            For i As Integer = 0 To dsCage.Tables("TABCAGE").Rows.Count - 1
                If dsCage.Tables("TABCAGE").Rows(i)("tb_codcage").ToString = edTb_codcage.Text Then
                    dcCage.Position = i
                    Exit For
                End If
            Next

            For i As Integer = 0 To dsCage.Tables("TABCAGE").Rows.Count - 1
                dsCage.Tables("TABCAGE").Rows(i)("tb_fatper") = 0
                dsCage.Tables("TABCAGE").Rows(i)("tb_proper") = 0
                dsCage.Tables("TABCAGE").Rows(i)("tb_endtper") = 0
                dsCage.Tables("TABCAGE").Rows(i)("tb_enagper") = 0
                dsCage.Tables("TABCAGE").Rows(i)("tb_incaper") = 0
                dsCage.Tables("TABCAGE").Rows(i)("tb_cassper") = 0
                dsCage.Tables("TABCAGE").Rows(i)("tb_datper") = CLN__STD.NTSCDate(dsCage.Tables("TABCAGE").Rows(i)("tb_datper")).AddDays(1)
            Next

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbContratti_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbContratti.ItemClick

        Dim oPar As New CLE__CLDP

        Try

            ' The row is taken from the table at index dcCage.Position and its code converted to
            ' an integer for dPar2 before FRMREGTES is opened as a child form with these
            ' parameters.
            oPar.dPar2 = CLN__STD.NTSCInt(dsCage.Tables("TABCAGE").Rows(dcCage.Position).Item("tb_codcage"))
            oPar.bPar1 = True

            oMenu.RunChild("SytaVan", "FRMREGTES", "", DittaCorrente, "", "BNREGTES", oPar, "", True, True)

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when there is nothing to save or the user chooses to discard; False when the
    ''' check, the save or ceProvv.Salva fails. An exception leaves the result at its default,
    ''' False.
    ''' </summary>
    Public Overridable Function Salva() As Boolean

        Dim oRetVal As System.Windows.Forms.DialogResult

        Try

            ValidaLastControl()

            If oCleCage.RecordIsChanged Then
                ' GctlControllaOutNotEqual runs before the prompt, so an invalid record is refused
                ' without asking.
                If Not GctlControllaOutNotEqual() Then Return False
                oRetVal = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128589412364687500, "Salvo la tabella codici agenti?"))
                If oRetVal = Windows.Forms.DialogResult.Yes Then
                    ' A failed table save returns before ceProvv is saved, so neither part is
                    ' stored.
                    If Not oCleCage.Salva(False) Then
                        Return False
                    End If
                    If dsCage.Tables("TABCAGE").Rows.Count > 0 Then
                        edTb_codcage.Enabled = False
                    End If
                End If
                ' Answering No discards the changes through the restore path and returns True
                ' without saving ceProvv.
                If oRetVal = Windows.Forms.DialogResult.No Then
                    Me.tlbRipristina_ItemClick(Nothing, Nothing)
                    Return True
                End If
            End If

            ' Reached when nothing changed or after a successful Yes save; ceProvv's own result
            ' becomes the method's result.
            Salva = ceProvv.Salva()

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

    Public Overridable Function Cancella() As Boolean

        Dim bRielaboraGriglia As Boolean = False
        Dim nCodcage As Integer

        Try

            Select Case oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128589410075156250, "Confermare la cancellazione del record?"))
                Case Windows.Forms.DialogResult.No
                    Return False
                Case Windows.Forms.DialogResult.Yes

                    ' Deleting the only row would leave the bound editors with no row, so bindings
                    ' are cleared before the removal and restored afterwards.
                    If dsCage.Tables("TABCAGE").Rows.Count = 1 Then
                        bRielaboraGriglia = True
                        NTSFormClearDataBinding(Me)
                    End If

                    ' The code is read while the code text still shows the row being deleted;
                    ' its commission data is removed once the removal of the row is stored.
                    nCodcage = CLN__STD.NTSCInt(edTb_codcage.Text)
                    ' The row is removed from dcCage, and Salva(True) then stores the deletion.
                    dcCage.RemoveAt(dcCage.Position)
                    If Not oCleCage.Salva(True) Then
                        ' If storing fails, RejectChanges undoes every pending change in the
                        ' table, not only this deletion, and the bindings are reattached if they
                        ' were cleared.
                        dsCage.Tables("TABCAGE").RejectChanges()
                        If bRielaboraGriglia Then NTSFormAddDataBinding(dcCage, Me)
                        Return False
                    End If
                    ' Commission data is removed only after the deletion has been stored, so a
                    ' failed save leaves it untouched.
                    oCleCage.CancellaProv(nCodcage)

                    ' With the table now empty, a new record is opened with the code editable;
                    ' otherwise the remaining current row keeps its code locked.
                    If bRielaboraGriglia Then
                        tlbNuovo_ItemClick(Me.tlbNuovo, Nothing)
                        NTSFormAddDataBinding(dcCage, Me)
                        bRielaboraGriglia = False
                        edTb_codcage.Enabled = True
                    Else
                        edTb_codcage.Enabled = False
                    End If
            End Select

            ' Any answer other than No, including Yes, returns True unless the save above fails.
            Return True

        Catch ex As Exception
            ' An exception is reported and the function then returns its default value, False.
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

End Class
