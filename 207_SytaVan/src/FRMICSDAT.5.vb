' Reacts to the grid of INTRAC rows and saves it, using oCleSdat, dsSdat, dcSdat and grvSdat as
' shared state. When the focused row changes, the period label is rebuilt from oCleSdat's type,
' periodicity and presentation period. When the row or column changes, the reference-period
' columns are switched off through one of two paths. Salva commits the current grid row through
' dcSdat and then either saves through oCleSdat or restores it, depending on the dialog answer.
' The account zoom opens a lookup chosen by the same strTipork flag that picks the label wording.
Partial Public Class FRMICSDAT
    Inherits FRM__CHIL

    Public Overridable Sub grvSdat_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvSdat.NTSFocusedRowChanged
        Try
            ' Without the business object there is no type or period to describe, so the label
            ' keeps its previous text.
            If oCleSdat Is Nothing Then
                Exit Sub
            Else
                ' The label is cleared first because every later step appends with &=, so text
                ' from the earlier focus would otherwise pile up.
                lbPeriodo.Text = ""
                ' A negative handle is not an ordinary data row, such as the new-item row, so
                ' focus is moved back to the account column.
                If grvSdat.FocusedRowHandle < 0 Then
                    grvSdat.FocusedColumn = ik_conto
                End If
                lbPeriodo.Text = oApp.Tr(Me, 128332721324950000, "Operazioni di  ")
                ' Any strTipork other than "C" gets the purchases wording, not only an explicit
                ' purchase code.
                If oCleSdat.strTipork = "C" Then
                    lbPeriodo.Text &= oApp.Tr(Me, 129020010213395894, "CESSIONI/SERVIZI RESI  eseguite nel periodo:   ")
                Else
                    lbPeriodo.Text &= oApp.Tr(Me, 129020010268864644, "ACQUISTI/SERVIZI RICEVUTI  eseguite nel periodo:   ")
                End If
                ' For example, strTipork "C" with periodicity "T" and nTrimPres 2 gives
                ' "Operazioni di  CESSIONI/SERVIZI RESI  eseguite nel periodo:   Aprile/giugno "
                ' followed by nAnnoPres. An unlisted periodicity, month or quarter appends
                ' nothing, leaving the label ending at "periodo:".
                Select Case oCleSdat.strPeriodicita
                    Case "M"
                        Select Case oCleSdat.nMesePres
                            Case 1
                                lbPeriodo.Text &= oApp.Tr(Me, 129020010346052144, "Gennaio ") & oCleSdat.nAnnoPres.ToString
                            Case 2
                                lbPeriodo.Text &= oApp.Tr(Me, 128332711600494000, "Febbraio ") & oCleSdat.nAnnoPres.ToString
                            Case 3
                                lbPeriodo.Text &= oApp.Tr(Me, 128332711621242000, "Marzo ") & oCleSdat.nAnnoPres.ToString
                            Case 4
                                lbPeriodo.Text &= oApp.Tr(Me, 128332711639650000, "Aprile ") & oCleSdat.nAnnoPres.ToString
                            Case 5
                                lbPeriodo.Text &= oApp.Tr(Me, 128332711667574000, "Maggio ") & oCleSdat.nAnnoPres.ToString
                            Case 6
                                lbPeriodo.Text &= oApp.Tr(Me, 128332711683486000, "Giugno ") & oCleSdat.nAnnoPres.ToString
                            Case 7
                                lbPeriodo.Text &= oApp.Tr(Me, 128332711700958000, "Luglio ") & oCleSdat.nAnnoPres.ToString
                            Case 8
                                lbPeriodo.Text &= oApp.Tr(Me, 128332711716558000, "Agosto ") & oCleSdat.nAnnoPres.ToString
                            Case 9
                                lbPeriodo.Text &= oApp.Tr(Me, 128332711732314000, "Settembre ") & oCleSdat.nAnnoPres.ToString
                            Case 10
                                lbPeriodo.Text &= oApp.Tr(Me, 128332711746822000, "Ottobre ") & oCleSdat.nAnnoPres.ToString
                            Case 11
                                lbPeriodo.Text &= oApp.Tr(Me, 128332711761018000, "Novembre ") & oCleSdat.nAnnoPres.ToString
                            Case 12
                                lbPeriodo.Text &= oApp.Tr(Me, 128332711776150000, "Dicembre ") & oCleSdat.nAnnoPres.ToString
                        End Select
                    Case "T"
                        Select Case oCleSdat.nTrimPres
                            Case 1
                                lbPeriodo.Text &= oApp.Tr(Me, 129020010884802144, "Gennaio/marzo ") & oCleSdat.nAnnoPres.ToString
                            Case 2
                                lbPeriodo.Text &= oApp.Tr(Me, 129020010900739644, "Aprile/giugno ") & oCleSdat.nAnnoPres.ToString
                            Case 3
                                lbPeriodo.Text &= oApp.Tr(Me, 129020010916052144, "Luglio/settembre ") & oCleSdat.nAnnoPres.ToString
                            Case 4
                                lbPeriodo.Text &= oApp.Tr(Me, 129020010936052144, "Ottobre/dicembre ") & oCleSdat.nAnnoPres.ToString
                        End Select
                    Case "A"
                        lbPeriodo.Text &= oApp.Tr(Me, 129020011073083394, "Anno ") & oCleSdat.nAnnoPres.ToString

                End Select

                ' These early exits come after the label is already set, so an empty table or a
                ' non-data row still shows the period.
                If dsSdat.Tables("INTRAC").Rows.Count = 0 Then
                    Exit Sub
                End If

                If grvSdat.FocusedRowHandle < 0 Then
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            ' Errors are passed to the shared handler rather than rethrown, so a grid event never
            ' propagates an exception.
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub grvSdat_NTSRowColChange(ByVal sender As Object, ByRef e As NTSRowColChangeEventArgs) Handles grvSdat.NTSRowColChange
        ' bLettera ends True only when there is a current data row and its ik_rettif field reads
        ' exactly "S". A missing row or any other value sends control to the Enabled branch.
        Dim bLettera As Boolean = True
        Try
            If grvSdat.NTSGetCurrentDataRow Is Nothing Then
                bLettera = False
            ElseIf CLN__STD.NTSCStr(grvSdat.NTSGetCurrentDataRow.Item("ik_rettif")) <> "S" Then
                bLettera = False
            End If
            If bLettera Then
                ' Rows with ik_rettif "S" go through GctlSetVisEnab with False for all six
                ' reference columns.
                GctlSetVisEnab(ik_meserif, False)
                GctlSetVisEnab(ik_trimrif, False)
                GctlSetVisEnab(ik_annorif, False)
                GctlSetVisEnab(ik_sezdogrif, False)
                GctlSetVisEnab(ik_protrif, False)
                GctlSetVisEnab(ik_sez3rif, False)
            Else
                ' Other rows only have Enabled cleared on the same six columns, leaving their
                ' visibility untouched.
                ik_meserif.Enabled = False
                ik_trimrif.Enabled = False
                ik_annorif.Enabled = False
                ik_sezdogrif.Enabled = False
                ik_protrif.Enabled = False
                ik_sez3rif.Enabled = False
            End If
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Function Salva() As Boolean
        Dim eRis As DialogResult
        Try
            ' Pending edits in the active editor are validated before the grid row is committed,
            ' so the save sees the latest value.
            ValidaLastControl()
            eRis = grvSdat.NTSSalvaRigaCorrente(dcSdat, oCleSdat.RecordIsChanged, False)
            Select Case eRis
                Case System.Windows.Forms.DialogResult.Yes
                    ' On Yes, a False result from the control check or from oCleSdat.Salva stops
                    ' the save and returns False.
                    If Not (GctlControllaOutNotEqual()) Then
                        Return False
                    End If
                    If Not (oCleSdat.Salva(False)) Then
                        Return False
                    End If
                Case System.Windows.Forms.DialogResult.No
                    ' On No, oCleSdat reloads the data at the current binding position and filter,
                    ' discarding the row's edits.
                    oCleSdat.Ripristina(dcSdat.Position, dcSdat.Filter)
                Case System.Windows.Forms.DialogResult.Cancel
                    Return False
                ' Abort has no action and falls through to return True.
                Case System.Windows.Forms.DialogResult.Abort
            End Select
            Return True
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            ' After an error the function ends without a Return and so yields the default False.
            Exit Try
        End Try
    End Function
    Public Overridable Sub ik_conto_NTSZoomGest(ByVal sender As Object, ByRef e As NTSEventArgs) Handles ik_conto.NTSZoomGest
        Dim OZoom As New CLE__CZOO
        Dim bLettera As Boolean = True
        Dim oCtlPad As New Control
        Try
            ValidaLastControl()
            ' "OPEN" events pass False for bLettera; all other zoom events pass True.
            If e.TipoEvento = "OPEN" Then bLettera = False

            ' The throwaway control carries the grid's in-progress value as its Text into the
            ' zoom.
            oCtlPad.Text = CLN__STD.NTSCStr(grvSdat.EditingValue)
            ' "C" opens the ZOOMANAGRAC lookup; any other type opens ZOOMANAGRAF.
            If oCleSdat.strTipork = "C" Then
                NTSZOOM.OpenChildGest(oCtlPad, "ZOOMANAGRAC", DittaCorrente, bLettera, Nothing)
            Else
                NTSZOOM.OpenChildGest(oCtlPad, "ZOOMANAGRAF", DittaCorrente, bLettera, Nothing)
            End If
            ' Marking the zoom as handled, then refocusing the grid, returns the user to the row
            ' being edited.
            e.ZoomHandled = True
            grvSdat.Focus()
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
End Class
