' Colours the rows of the AVLAVP grid table by work state and moves focus between the entry
' fields. AssegnaColoriGriglia writes an ARGB colour into a display-only column for each row, then
' restores each row's change state and the bHasChanges flag so the colouring itself never counts
' as an edit. The two event handlers redirect focus: edNote_GotFocus sends it away from a disabled
' notes box, and tmFocus_Tick is a one-shot timer that focuses the quantity field or the row-id
' field.
Partial Public Class FRMDBAVEX
    Inherits FRM__CHIL

#Region "Variabili"
#End Region

    Public Overridable Function AssegnaColoriGriglia() As Boolean
        Dim TempoRimasto As Decimal = 0
        Dim OraAttuale As Decimal = 0

        Try

            ' The column is created only on the first call, so later calls overwrite the same
            ' column instead of failing on a duplicate name.
            If Not dsAvex.Tables("AVLAVP").Columns.Contains("backcolor_lce_stato") Then
                dsAvex.Tables("AVLAVP").Columns.Add("backcolor_lce_stato", GetType(System.Int32))
            End If

            Dim bHasChangesOriginal As Boolean
            For Each r As System.Data.DataRow In dsAvex.Tables("AVLAVP").Rows
                Dim st As System.Data.DataRowState = r.RowState
                ' bHasChanges is saved before the colour is written and restored after, because
                ' setting the column would otherwise flag the document as modified.
                bHasChangesOriginal = oCleAvex.bHasChanges
                ' -1 remains for any state other than V, S, C or A.
                r("backcolor_lce_stato") = -1
                If NTSCStr(r("lce_stato")) = "V" Then
                    r("backcolor_lce_stato") = Color.White.ToArgb
                ElseIf NTSCStr(r("lce_stato")) = "S" Then
                    r("backcolor_lce_stato") = Color.Yellow.ToArgb
                ElseIf NTSCStr(r("lce_stato")) = "C" Then
                    r("backcolor_lce_stato") = Color.Green.ToArgb
                ElseIf NTSCStr(r("lce_stato")) = "A" Then
                    ' A row with a nonzero lce_progrgrup stays gray and skips the time check.
                    If NTSCInt(r("lce_progrgrup")) <> 0 Then
                        r("backcolor_lce_stato") = Color.Gray.ToArgb
                    ElseIf NTSCStr(r("lce_orserie")) <> "Z" Then
                        ' An empty xx_causosp means the expected time is computed. Otherwise its
                        ' value is used directly.
                        If NTSCStr(r("xx_causosp")) = "" Then
                            TempoRimasto = 0
                            TempoRimasto = oCleAvex.CalcolaTempoPrevisto(NTSCInt(r("lce_progr")), _
                            NTSCStr(r("lce_ortipo")), _
                            NTSCInt(r("lce_oranno")), _
                            NTSCStr(r("lce_orserie")), _
                            NTSCInt(r("lce_ornum")), _
                            NTSCInt(r("lce_orriga")), _
                            NTSCInt(r("lce_orfase")), _
                            NTSCStr(r("lce_flattrezz")), _
                            tmTimer.Enabled)
                        Else
                            TempoRimasto = NTSCDec(r("xx_causosp"))
                        End If

                        ' The elapsed seconds since lce_start are turned into hours, so 5400 s
                        ' gives 1.5, and that figure is then converted by ConvOra100Ora60.
                        OraAttuale = DateDiff("s", NTSCDate(r("lce_start")), NTSCDate(Now()))

                        OraAttuale = ((OraAttuale / 60) / 60)

                        OraAttuale = ConvOra100Ora60(OraAttuale)

                        ' An active row whose elapsed time exceeds the expected time turns red.
                        If OraAttuale > TempoRimasto Then
                            r("backcolor_lce_stato") = Color.Red.ToArgb
                        End If

                    End If
                End If

                ' Only rows that were unchanged before colouring are accepted again, so real
                ' pending edits keep their state.
                If st = DataRowState.Unchanged Then
                    r.AcceptChanges()
                End If
                oCleAvex.bHasChanges = bHasChangesOriginal

            Next
            Return True
        Catch ex As Exception
            ' After the error is reported, the function ends without Return and so yields False.
            Dim strEx As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

    Public Overridable Sub edNote_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edNote.GotFocus
        Try
            ' Focus goes to edIdRiga when it is blank, otherwise to edCentro if enabled.
            If Not edNote.Enabled And edIdRiga.Enabled Then
                If edIdRiga.Text.Trim = "" Then
                    edIdRiga.Focus()
                Else
                    If edCentro.Enabled Then
                        edCentro.Focus()
                    End If
                End If
            End If
        Catch ex As Exception
            Dim strEx As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tmFocus_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If bFocusQtaBuona Then
                edQtaBuona.Focus()
                ' The flag is cleared so that only the next tick goes to edQtaBuona.
                bFocusQtaBuona = False
            Else
                edIdRiga.Focus()
            End If
            ' The timer stops and disposes of itself, so each timer fires once.
            CType(sender, System.Windows.Forms.Timer).Stop()
            CType(sender, System.Windows.Forms.Timer).Dispose()
        Catch ex As Exception
            Dim strEx As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
