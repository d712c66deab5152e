' Event handlers for the form's input controls and its refresh timer: operator and
' support-operator codes, line id, work centre, good quantity, the four action option buttons and
' the timer tick. Validation handlers hand off to Check* routines, and lookups go through
' oCleAvex, which fills a DataSet whose "AVLAVP" table the handlers read from row 0. Typing "+" in
' a field is a shortcut that fills it from that lookup. Some state is shared across calls:
' strIdRigaBefore is captured on focus and compared on validation, bInTestoEnter mutes the line-id
' handlers, and oCleAvex flags decide whether the timer reloads through Apri. Each handler catches
' its own exceptions and passes them to GestError instead of letting them propagate.
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Repository
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Partial Public Class FRMDBAVEX
    Inherits FRM__CHIL


#Region "Controlli Form Avanzamento"

    ''' <summary>
    ''' Clearing the support check locks the support code and copies the main operator's code and
    ''' label into it. The copy happens only at toggle time, so later edits to edCodcope are not
    ''' mirrored. Checking it resets the code to "0", blanks the label and opens the field for
    ''' input.
    ''' </summary>
    Public Overridable Sub ckSupporto_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckSupporto.CheckedChanged
        Try
            If Me.ckSupporto.Checked = False Then
                Me.edCodcopeSupp.Enabled = False
                Me.edCodcopeSupp.Text = Me.edCodcope.Text
                Me.lbXx_CodcopeSupp.Text = Me.lbXx_Codcope.Text
            Else
                Me.edCodcopeSupp.Text = "0"
                Me.lbXx_CodcopeSupp.Text = ""
                Me.edCodcopeSupp.Enabled = True
            End If
        Catch ex As Exception
            ' This is the same error pattern every handler uses: the exception is reported with
            ' the app's error settings and log file, the returned string is ignored, and the
            ' handler simply ends.
            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Drops any decimal part the editor may add, but only while the field is enabled. For example,
    ''' "12.00" has its "." at position 3, so Mid keeps the first 2 characters and leaves "12".
    ''' CheckCentro(False) runs whether or not the field is enabled.
    ''' </summary>
    Public Overridable Sub edCentro_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCentro.Validated
        Dim nPos As Integer
        Try
            If Me.edCentro.Enabled = True Then
                nPos = InStr(1, Me.edCentro.Text, ".")
                If nPos <> 0 Then
                    Me.edCentro.Text = Mid$(Me.edCentro.Text, 1, nPos - 1)
                End If
            End If
            If CheckCentro(False) = False Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' A lone "+" is replaced by lce_codcent from the first row found for the current operator code
    ''' and line id. If the lookup returns no rows, the "+" stays in the field.
    ''' </summary>
    Public Overridable Sub edCentro_Modified(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCentro.Modified
        Dim ds As DataSet = Nothing
        Try
            If Me.edCentro.Text = "+" Then
                oCleAvex.CentroGetAvlavp(Me.edCodcope.Text, Me.edIdRiga.Text, ds)
                If ds.Tables("AVLAVP").Rows.Count <> 0 Then
                    Me.edCentro.Text = NTSCStr(ds.Tables("AVLAVP").Rows(0).Item("lce_codcent"))
                End If
            End If
        Catch ex As Exception
            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' This is the keyboard form of the "+" shortcut. It fires on either the numeric-pad Add key or
    ''' the main-keyboard plus key, but only when the field is empty or "0". Marking the key handled
    ''' and suppressed stops the "+" character from being typed into the text.
    ''' </summary>
    Public Overridable Sub edCentro_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles edCentro.KeyDown
        Dim ds As DataSet = Nothing
        Try
            If (Me.edCentro.Text = "" Or Me.edCentro.Text = "0") And (e.KeyCode = Keys.Add Or e.KeyCode = Keys.Oemplus) Then
                e.Handled = True
                e.SuppressKeyPress = True

                oCleAvex.CentroGetAvlavp(Me.edCodcope.Text, Me.edIdRiga.Text, ds)
                If ds.Tables("AVLAVP").Rows.Count <> 0 Then
                    Me.edCentro.Text = NTSCStr(ds.Tables("AVLAVP").Rows(0).Item("lce_codcent"))
                End If
            End If
        Catch ex As Exception
            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Skipped while the grid has focus, so moving into grvAvex does not run the operator check.
    ''' </summary>
    Public Overridable Sub edCodcope_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCodcope.Validated
        Try
            If Me.grvAvex.Focused = True Then
                Exit Sub
            End If
            If CheckCodcope() = False Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' For operator role 2, Enter runs validation at once instead of waiting for focus to leave the
    ''' field. Passing Nothing as e works because the Validated handler does not read its arguments.
    ''' </summary>
    Public Overridable Sub edCodcope_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles edCodcope.KeyDown
        Try
            If e.KeyCode = Keys.Enter AndAlso oCleAvex.nRuoloOperatore = 2 Then
                edCodcope_Validated(sender, Nothing)
            End If
        Catch ex As Exception
            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edCodcopeSupp_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCodcopeSupp.Validated
        Try
            If CheckCodcopeSupp() = False Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Snapshot of the line id when focus arrives. edIdRiga_Validated compares against it so an
    ''' unchanged value is not checked again.
    ''' </summary>
    Public Overridable Sub edIdRiga_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles edIdRiga.GotFocus
        Try
            strIdRigaBefore = Me.edIdRiga.Text
        Catch ex As Exception
            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edIdRiga_Modified(ByVal sender As Object, ByVal e As System.EventArgs) Handles edIdRiga.Modified
        Dim ds As DataSet = Nothing
        Try
            ' bInTestoEnter mutes this handler and edIdRiga_Validated while it is set.
            If bInTestoEnter = True Then
                Exit Sub
            End If
            ' Here the "+" lookup uses only the operator code and takes lce_barcode from the first
            ' row. If no row comes back, the field is cleared so the "+" does not remain.
            If Me.edIdRiga.Text = "+" Then
                oCleAvex.IdRigaGetAvlavp(Me.edCodcope.Text, ds)
                If ds.Tables("AVLAVP").Rows.Count <> 0 Then
                    Me.edIdRiga.Text = NTSCStr(ds.Tables("AVLAVP").Rows(0).Item("lce_barcode"))
                    ' After a successful fill the handler leaves early and skips the scan below.
                    Exit Sub
                Else
                    Me.edIdRiga.Text = ""
                End If
            End If
            ' With a blank id, walks the form's loaded AVLAVP rows in order and stops at the first
            ' one whose lce_stato is "C".
            If Trim(Me.edIdRiga.Text) = "" Then
                For i As Integer = 0 To dsAvex.Tables("AVLAVP").Rows.Count - 1
                    If NTSCStr(dsAvex.Tables("AVLAVP").Rows(i).Item("lce_stato")) = "C" Then
                        Exit For
                    End If
                Next i
            End If
        Catch ex As Exception
            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edIdRiga_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles edIdRiga.KeyDown
        Dim ds As DataSet = Nothing
        Try
            ' The shortcut applies only to an empty field; unlike the centre field, "0" does not
            ' count. Because the key is suppressed, Modified never sees the "+".
            If Me.edIdRiga.Text = "" And (e.KeyCode = Keys.Add Or e.KeyCode = Keys.Oemplus) Then
                e.Handled = True
                e.SuppressKeyPress = True

                oCleAvex.IdRigaGetAvlavp(Me.edCodcope.Text, ds)
                If ds.Tables("AVLAVP").Rows.Count <> 0 Then
                    Me.edIdRiga.Text = NTSCStr(ds.Tables("AVLAVP").Rows(0).Item("lce_barcode"))
                    Exit Sub
                Else
                    Me.edIdRiga.Text = ""
                End If
            End If

            ' Unlike Modified, this blank-id scan runs on every key press that reaches this point,
            ' not only after a text change.
            If Trim(Me.edIdRiga.Text) = "" Then
                For i As Integer = 0 To dsAvex.Tables("AVLAVP").Rows.Count - 1
                    If NTSCStr(dsAvex.Tables("AVLAVP").Rows(i).Item("lce_stato")) = "C" Then
                        Exit For
                    End If
                Next i
            End If

            ' Same role-2 Enter rule as the operator field, so scanning a barcode and pressing
            ' Enter validates immediately.
            If e.KeyCode = Keys.Enter AndAlso oCleAvex.nRuoloOperatore = 2 Then
                edIdRiga_Validated(sender, Nothing)
            End If
        Catch ex As Exception
            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The order of these steps matters. The mute flag is checked first, then the unchanged-value
    ''' guard. The new value is recorded before CheckIdriga runs, so a failing id is not checked
    ''' again unless it changes. For example, focus on "A1", type "B2" and fail the check: the field
    ''' becomes "", strIdRigaBefore holds "B2", and a later blank validation does run the check.
    ''' </summary>
    Public Overridable Sub edIdRiga_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edIdRiga.Validated
        Try
            If bInTestoEnter = True Then
                Exit Sub
            End If
            If Me.edIdRiga.Text = strIdRigaBefore Then
                Exit Sub
            Else
                strIdRigaBefore = Me.edIdRiga.Text
            End If
            If CheckIdriga() = False Then
                Me.edIdRiga.Text = ""
                Exit Sub
            End If
            ' Fills the centre from oCleAvex.dCentroLav only when proposing is on and the id is
            ' not blank. Because it comes after CheckIdriga, the proposed centre reflects the line
            ' that was just validated.
            If bProponiCentro = True And Me.edIdRiga.Text.Trim() <> "" Then
                Me.edCentro.Text = oCleAvex.dCentroLav.ToString
            End If
        Catch ex As Exception
            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' For bIdro with series "Z", the good quantity is forced to 1 and CheckQtaBuona is skipped.
    ''' Any other case goes through CheckQtaBuona(False).
    ''' </summary>
    Public Overridable Sub edQtaBuona_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edQtaBuona.Validated
        Try
            If oCleAvex.bIdro = True And oCleAvex.strSerie = "Z" Then
                Me.edQtaBuona.Text = "1"
            Else
                If CheckQtaBuona(False) = False Then
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Action 0 zeroes and locks the quantities and time, clears and locks both flags, locks the
    ''' note, and resets the suspension cause to its first entry.
    ''' </summary>
    Public Overridable Sub opAzione0_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opAzione0.CheckedChanged
        Try
            If Me.opAzione0.Checked = True Then
                Me.edQtaBuona.Enabled = False
                Me.edQtaBuona.Text = "0"
                Me.edQtaScartata.Enabled = False
                Me.edQtaScartata.Text = "0"
                Me.edTempoImpiegato.Enabled = False
                Me.edTempoImpiegato.Text = "0"
                Me.ckASaldo.Enabled = False
                Me.ckASaldo.Checked = False
                Me.ckModicaMat.Enabled = False
                Me.ckModicaMat.Checked = False
                Me.edNote.Enabled = False
                Me.cbCausSosp.SelectedIndex = 0
                Me.cbCausSosp.Enabled = False
            End If
        Catch ex As Exception
            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Action 1 zeroes and locks the same fields. The time field is then forced disabled if
    ''' AzioneGetAvlavp returns any row, regardless of what GctlSetVisEnab set. The returned DataSet
    ''' is cleared after that single check.
    ''' </summary>
    Public Overridable Sub opAzione1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opAzione1.CheckedChanged
        Dim ds As DataSet = Nothing
        Try
            If Me.opAzione1.Checked = True Then
                Me.edQtaBuona.Enabled = False
                Me.edQtaBuona.Text = "0"
                Me.edQtaScartata.Enabled = False
                Me.edQtaScartata.Text = "0"
                Me.GctlSetVisEnab(Me.edTempoImpiegato, False)
                oCleAvex.AzioneGetAvlavp(ds)
                If ds.Tables("AVLAVP").Rows.Count <> 0 Then
                    Me.edTempoImpiegato.Enabled = False
                End If
                ds.Clear()
                Me.ckASaldo.Enabled = False
                Me.ckASaldo.Checked = False
                Me.ckModicaMat.Enabled = False
                Me.ckModicaMat.Checked = False
                Me.GctlSetVisEnab(Me.edNote, False)
                Me.GctlSetVisEnab(Me.cbCausSosp, False)
            End If
        Catch ex As Exception
            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Action 2 first lets GctlSetVisEnab set each input's state. It then proposes the good
    ''' quantity, decides the balance flag, and may lock fields according to the AVLAVP lookup.
    ''' </summary>
    Public Overridable Sub opAzione2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opAzione2.CheckedChanged
        Dim ds As DataSet = Nothing
        Dim nPos1 As Integer = 0
        Dim nPos2 As Integer = 0
        Dim dQta As Decimal = 0
        Try
            If Me.opAzione2.Checked = True Then
                Me.GctlSetVisEnab(Me.edQtaBuona, False)
                Me.GctlSetVisEnab(Me.edQtaScartata, False)
                Me.GctlSetVisEnab(Me.edTempoImpiegato, False)
                Me.GctlSetVisEnab(Me.ckASaldo, False)
                Me.GctlSetVisEnab(Me.ckModicaMat, False)
                Me.GctlSetVisEnab(Me.edNote, False)
                Me.cbCausSosp.SelectedIndex = 0
                Me.cbCausSosp.Enabled = False

                ' For bIdro with series "Z", the residual is forced to 1 before the proposal, so
                ' an empty good quantity becomes "1".
                If oCleAvex.bIdro = True And oCleAvex.strSerie = "Z" Then
                    oCleAvex.dQtaResidua = 1
                End If
                ' NTSCInt is used, so only a value that converts to integer 0 is replaced with the
                ' residual. A value the user has already entered is kept.
                If NTSCInt(Me.edQtaBuona.Text) = 0 Then
                    Me.edQtaBuona.Text = NTSCStr(oCleAvex.dQtaResidua)
                End If

                Me.ckASaldo.Checked = False
                ' For row type "H", the residual is read from lbDescr between "Quant. res.: " and
                ' " - Quant. res. ". Example: in "...Quant. res.: 25 - Quant. res. 10", adding 13
                ' skips the 13-character label, nPos2 finds the separator, and Mid extracts "25".
                ' The balance flag is then set when the good quantity is at least 25. Other types
                ' are always marked as balance.
                If oCleAvex.strTipork = "H" Then
                    nPos1 = InStr(1, Me.lbDescr.Text, "Quant. res.: ", CompareMethod.Text) + 13
                    nPos2 = InStr(nPos1, Me.lbDescr.Text, " - Quant. res. ", CompareMethod.Text)
                    dQta = NTSCDec(Mid$(Me.lbDescr.Text, nPos1, nPos2 - nPos1))
                    If NTSCDec(Me.edQtaBuona.Text) >= dQta Then
                        Me.ckASaldo.Checked = True
                    End If
                Else
                    Me.ckASaldo.Checked = True
                End If

                ' If AzioneGetAvlavp returns rows, the quantity and time inputs are locked,
                ' material change is unchecked and locked, and action 3 is disabled.
                oCleAvex.AzioneGetAvlavp(ds)
                If ds.Tables("AVLAVP").Rows.Count <> 0 Then
                    Me.edQtaBuona.Enabled = False
                    Me.edQtaScartata.Enabled = False
                    Me.edTempoImpiegato.Enabled = False
                    Me.ckModicaMat.Checked = False
                    Me.ckModicaMat.Enabled = False
                    Me.opAzione3.Enabled = False
                End If

                'Propongiamo centro di lavoro
                ProponiCentroDiLavoro()
            End If
        Catch ex As Exception
            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Action 3 behaves like action 2, except that the residual is always parsed from lbDescr,
    ''' whatever the row type.
    ''' </summary>
    Public Overridable Sub opAzione3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opAzione3.CheckedChanged
        Dim ds As DataSet = Nothing
        Dim nPos1 As Integer = 0
        Dim nPos2 As Integer = 0
        Dim dQta As Decimal = 0
        Try
            If Me.opAzione3.Checked = True Then
                Me.GctlSetVisEnab(Me.edQtaBuona, False)
                Me.GctlSetVisEnab(Me.edQtaScartata, False)
                Me.GctlSetVisEnab(Me.edTempoImpiegato, False)
                Me.GctlSetVisEnab(Me.ckASaldo, False)
                Me.GctlSetVisEnab(Me.ckModicaMat, False)
                Me.GctlSetVisEnab(Me.edNote, False)
                Me.cbCausSosp.SelectedIndex = 0
                Me.cbCausSosp.Enabled = False

                If oCleAvex.bIdro = True And oCleAvex.strSerie = "Z" Then
                    oCleAvex.dQtaResidua = 1
                End If
                If NTSCInt(Me.edQtaBuona.Text) = 0 Then
                    Me.edQtaBuona.Text = NTSCStr(oCleAvex.dQtaResidua)
                End If

                Me.ckASaldo.Checked = False
                ' Same label parse as in action 2: the value sits between the 13-character "Quant.
                ' res.: " and " - Quant. res. ".
                nPos1 = InStr(1, Me.lbDescr.Text, "Quant. res.: ", CompareMethod.Text) + 13
                nPos2 = InStr(nPos1, Me.lbDescr.Text, " - Quant. res. ", CompareMethod.Text)
                dQta = NTSCDec(Mid$(Me.lbDescr.Text, nPos1, nPos2 - nPos1))
                If NTSCDec(Me.edQtaBuona.Text) >= dQta Then
                    Me.ckASaldo.Checked = True
                End If

                oCleAvex.AzioneGetAvlavp(ds)
                If ds.Tables("AVLAVP").Rows.Count <> 0 Then
                    Me.edQtaBuona.Enabled = False
                    Me.edQtaScartata.Enabled = False
                    Me.edTempoImpiegato.Enabled = False
                    Me.ckModicaMat.Checked = False
                    Me.ckModicaMat.Enabled = False
                    Me.opAzione3.Enabled = False
                End If

                'Propongiamo centro di lavoro
                ProponiCentroDiLavoro()
            End If
        Catch ex As Exception
            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#Region "Controlli Window Timer"

    ''' <summary>
    ''' Reloads only when nothing blocks it. It skips when oCleAvex blocks the timer, when the
    ''' record has pending changes, or when the form is in state 0 with an enabled, non-empty line
    ''' id, so a line being entered is not overwritten.
    ''' </summary>
    Public Overridable Sub tmTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmTimer.Tick
        Try
            If oCleAvex.bBloccaTimer = True Then
                'Non facciamo niente
            ElseIf oCleAvex.RecordIsChanged = True Then
                'Non facciamo niente
            ElseIf Me.nStato = 0 And Me.edIdRiga.Enabled = True And Me.edIdRiga.Text <> "" Then
                'Non facciamo niente
            Else
                ' bGrigliaInRefresh is raised only for the duration of Apri, which tells oCleAvex
                ' that the reload comes from the timer.
                oCleAvex.bGrigliaInRefresh = True
                Apri()
                oCleAvex.bGrigliaInRefresh = False
            End If
        Catch ex As Exception
            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#Region "Funzioni proponi centro di lavoro in reinserimento"

    Public Overridable Sub ProponiCentroDiLavoro()
        Try

        Catch ex As Exception
            Dim strTmp As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

End Class
