' Event handlers for the FRM__SPAR form's toolbar and its filter fields. The Zoom button decides
' which lookup to open from the control that has focus. It checks value boxes 1–15 against their
' Descam boxes and sends a match to ApriZoom(n). Value boxes Vals1–5 are checked against their
' Descams boxes and sent to ApriZoomS(n). Changing company hides pnSpar, re-reads company data,
' calls Apri and reloads cbParstag. The filter editors and operator combos all route their change
' events to Espandifiltri, and most handlers pass any exception to GestError with oApp's error
' info and log file.
Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLN__SQL
Imports SytaVan.CLE__COMP
Imports SytaVan.CLN__SPAR
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid

Partial Public Class FRM__SPAR
    Inherits FRM__CHIL


    ''' <summary>
    ''' Two separate If chains run one after the other, so a match in the first chain does not stop
    ''' the second from being tested.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Try
            ' VB's And does not short-circuit, so both Focused and the Descam text are read on
            ' every test. A row opens its zoom only when its Descam box is non-empty. For example,
            ' if edPz_Val3 has focus but edPz_Descam3 is "", every branch fails and nothing opens.
            If DirectCast(edPz_Val1, NTSTextBox).Focused And (DirectCast(edPz_Descam1, DevExpress.XtraEditors.TextEdit).Text <> "") Then
                ApriZoom(1)
            ElseIf DirectCast(edPz_Val2, NTSTextBox).Focused And (DirectCast(edPz_Descam2, DevExpress.XtraEditors.TextEdit).Text <> "") Then
                ApriZoom(2)
            ElseIf DirectCast(edPz_Val3, NTSTextBox).Focused And (DirectCast(edPz_Descam3, DevExpress.XtraEditors.TextEdit).Text <> "") Then
                ApriZoom(3)
            ElseIf DirectCast(edPz_Val4, NTSTextBox).Focused And (DirectCast(edPz_Descam4, DevExpress.XtraEditors.TextEdit).Text <> "") Then
                ApriZoom(4)
            ElseIf DirectCast(edPz_Val5, NTSTextBox).Focused And (DirectCast(edPz_Descam5, DevExpress.XtraEditors.TextEdit).Text <> "") Then
                ApriZoom(5)
            ElseIf DirectCast(edPz_Val6, NTSTextBox).Focused And (DirectCast(edPz_Descam6, DevExpress.XtraEditors.TextEdit).Text <> "") Then
                ApriZoom(6)
            ElseIf DirectCast(edPz_Val7, NTSTextBox).Focused And (DirectCast(edPz_Descam7, DevExpress.XtraEditors.TextEdit).Text <> "") Then
                ApriZoom(7)
            ElseIf DirectCast(edPz_Val8, NTSTextBox).Focused And (DirectCast(edPz_Descam8, DevExpress.XtraEditors.TextEdit).Text <> "") Then
                ApriZoom(8)
            ElseIf DirectCast(edPz_Val9, NTSTextBox).Focused And (DirectCast(edPz_Descam9, DevExpress.XtraEditors.TextEdit).Text <> "") Then
                ApriZoom(9)
            ElseIf DirectCast(edPz_Val10, NTSTextBox).Focused And (DirectCast(edPz_Descam10, DevExpress.XtraEditors.TextEdit).Text <> "") Then
                ApriZoom(10)
            ElseIf DirectCast(edPz_Val11, NTSTextBox).Focused And (DirectCast(edPz_Descam11, DevExpress.XtraEditors.TextEdit).Text <> "") Then
                ApriZoom(11)
            ElseIf DirectCast(edPz_Val12, NTSTextBox).Focused And (DirectCast(edPz_Descam12, DevExpress.XtraEditors.TextEdit).Text <> "") Then
                ApriZoom(12)
            ElseIf DirectCast(edPz_Val13, NTSTextBox).Focused And (DirectCast(edPz_Descam13, DevExpress.XtraEditors.TextEdit).Text <> "") Then
                ApriZoom(13)
            ElseIf DirectCast(edPz_Val14, NTSTextBox).Focused And (DirectCast(edPz_Descam14, DevExpress.XtraEditors.TextEdit).Text <> "") Then
                ApriZoom(14)
            ElseIf DirectCast(edPz_Val15, NTSTextBox).Focused And (DirectCast(edPz_Descam15, DevExpress.XtraEditors.TextEdit).Text <> "") Then
                ApriZoom(15)
            ElseIf cbParstag.Focused Then
                cmdZoomStampe_Click(Nothing, Nothing)
            End If

            ' Second chain: the "s" rows 1–5 pair Vals with Descams under the same non-empty rule
            ' and open ApriZoomS instead of ApriZoom.
            If DirectCast(edPz_Vals1, NTSTextBox).Focused And (DirectCast(edPz_Descams1, DevExpress.XtraEditors.TextEdit).Text <> "") Then
                ApriZoomS(1)
            ElseIf DirectCast(edPz_Vals2, NTSTextBox).Focused And (DirectCast(edPz_Descams2, DevExpress.XtraEditors.TextEdit).Text <> "") Then
                ApriZoomS(2)
            ElseIf DirectCast(edPz_Vals3, NTSTextBox).Focused And (DirectCast(edPz_Descams3, DevExpress.XtraEditors.TextEdit).Text <> "") Then
                ApriZoomS(3)
            ElseIf DirectCast(edPz_Vals4, NTSTextBox).Focused And (DirectCast(edPz_Descams4, DevExpress.XtraEditors.TextEdit).Text <> "") Then
                ApriZoomS(4)
            ElseIf DirectCast(edPz_Vals5, NTSTextBox).Focused And (DirectCast(edPz_Descams5, DevExpress.XtraEditors.TextEdit).Text <> "") Then
                ApriZoomS(5)
            End If

        Catch ex As Exception
            ' The exception is reported and swallowed, so the toolbar click returns normally after
            ' an error in any zoom.
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Printer setup is handed to oMenu.ReportImposta with this form as the argument. There is no
    ''' Try here, so anything it throws goes to the caller.
    ''' </summary>
    Public Overridable Sub tlbImpostaStampante_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
        oMenu.ReportImposta(Me)

    End Sub

    ''' <summary>
    ''' Company switch. Each step runs only if the one before it did not throw, because a failure
    ''' jumps straight to the Catch.
    ''' </summary>
    Public Overridable Sub tlbCambioDitta_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCambioDitta.ItemClick

        Try
            ' pnSpar stays hidden while LeggiDatiDitta runs and is shown again before Apri.
            pnSpar.Visible = False
            LeggiDatiDitta()
            pnSpar.Visible = True
            Dim lRet As Boolean = Apri()
            ' cbParstag is reloaded last, after Apri has been called.
            CaricaCbParstag()

        Catch ex As Exception
            ' Errors are reported through GestError rather than rethrown, so the remaining switch
            ' steps are skipped silently apart from that report.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Help is opened by synthesising an F1 keystroke. SendWait blocks until the keystroke has been
    ''' processed by the window with focus, so the F1 handling for that control runs before this
    ''' returns.
    ''' </summary>
    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        SendKeys.SendWait("{F1}")
    End Sub

    ''' <summary>
    ''' Close raises the form's closing events. Any exception from them is caught here and reported
    ''' rather than escaping the toolbar click.
    ''' </summary>
    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            Me.Close()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Clicking the sort toggle reloads through cmdRicarica_Click with Nothing arguments. The
    ''' button's new Down state is saved separately by the DownChanged handler.
    ''' </summary>
    Public Overridable Sub tlbOrderByDescr_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOrderByDescr.ItemClick
        Try
            cmdRicarica_Click(Nothing, Nothing)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' This persists the toggle. The Boolean Down state is converted with NTSCStr and stored under
    ''' "BS--SPAR", "RECENT", "OrderByDesc" via oMenu.SaveSettingBus, so the last choice is kept for
    ''' later sessions.
    ''' </summary>
    Public Overridable Sub tlbOrderByDescr_DownChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOrderByDescr.DownChanged
        Try
            oMenu.SaveSettingBus("BS--SPAR", "RECENT", ".", "OrderByDesc", NTSCStr(DirectCast(tlbOrderByDescr, DevExpress.XtraBars.BarBaseButtonItem).Down), " ", ".S.", "...", "...")
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Len returns 0 for both "" and Nothing. So an empty or unset edPz_strOprel clears
    ''' edDisplayfiltri directly instead of calling Espandifiltri.
    ''' </summary>
    Public Overridable Sub edPz_strOprel_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPz_strOprel.TextChanged
        Try
            If Len(Me.edPz_strOprel.Text) > 0 Then
                Espandifiltri()
            Else
                Me.edDisplayfiltri.Text = ""
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Same rule as edPz_strOprel, tested with Text.Length rather than Len. Any text calls
    ''' Espandifiltri, and empty text clears edDisplayfiltri.
    ''' </summary>
    Public Overridable Sub edPz_strOprel2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPz_strOprel2.TextChanged
        Try
            If Me.edPz_strOprel2.Text.Length > 0 Then
                Espandifiltri()
            Else
                Me.edDisplayfiltri.Text = ""
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Value row 1 is forced to upper case before the filters are expanded. For example, typing
    ''' "ab" leaves "AB". If the assignment raises TextChanged again, the nested pass finds the text
    ''' already upper case, and Espandifiltri may run more than once for one edit.
    ''' </summary>
    Public Overridable Sub edPz_Val1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPz_Val1.TextChanged
        Try
            edPz_Val1.Text = edPz_Val1.Text.ToUpper
            Me.Espandifiltri()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Row 2 follows the same rule as row 1: the value is upper-cased, then Espandifiltri runs.
    ''' </summary>
    Public Overridable Sub edPz_Val2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPz_Val2.TextChanged
        Try
            edPz_Val2.Text = edPz_Val2.Text.ToUpper
            Me.Espandifiltri()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Row 3 follows the same rule as row 1.
    ''' </summary>
    Public Overridable Sub edPz_Val3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPz_Val3.TextChanged
        Try
            edPz_Val3.Text = edPz_Val3.Text.ToUpper
            Me.Espandifiltri()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Row 4 follows the same rule as row 1.
    ''' </summary>
    Public Overridable Sub edPz_Val4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPz_Val4.TextChanged
        Try
            edPz_Val4.Text = edPz_Val4.Text.ToUpper
            Me.Espandifiltri()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Row 5 follows the same rule as row 1.
    ''' </summary>
    Public Overridable Sub edPz_Val5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPz_Val5.TextChanged
        Try
            edPz_Val5.Text = edPz_Val5.Text.ToUpper
            Me.Espandifiltri()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Rows 6 through 15 repeat the same two steps, each on its own edPz_Val box. Any new row added
    ''' to the form needs its own handler of this shape.
    ''' </summary>
    Public Overridable Sub edPz_Val6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPz_Val6.TextChanged
        Try
            edPz_Val6.Text = edPz_Val6.Text.ToUpper
            Me.Espandifiltri()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edPz_Val7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPz_Val7.TextChanged
        Try
            edPz_Val7.Text = edPz_Val7.Text.ToUpper
            Me.Espandifiltri()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edPz_Val8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPz_Val8.TextChanged
        Try
            edPz_Val8.Text = edPz_Val8.Text.ToUpper
            Me.Espandifiltri()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edPz_Val9_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPz_Val9.TextChanged
        Try
            edPz_Val9.Text = edPz_Val9.Text.ToUpper
            Me.Espandifiltri()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edPz_Val10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPz_Val10.TextChanged
        Try
            edPz_Val10.Text = edPz_Val10.Text.ToUpper
            Me.Espandifiltri()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edPz_Val11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPz_Val11.TextChanged
        Try
            edPz_Val11.Text = edPz_Val11.Text.ToUpper
            Me.Espandifiltri()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edPz_Val12_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPz_Val12.TextChanged
        Try
            edPz_Val12.Text = edPz_Val12.Text.ToUpper
            Me.Espandifiltri()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edPz_Val13_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPz_Val13.TextChanged
        Try
            edPz_Val13.Text = edPz_Val13.Text.ToUpper
            Me.Espandifiltri()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edPz_Val14_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPz_Val14.TextChanged
        Try
            edPz_Val14.Text = edPz_Val14.Text.ToUpper
            Me.Espandifiltri()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Last value row, 15. Its Descam box edPz_Descam15 also gates the zoom in tlbZoom_ItemClick.
    ''' </summary>
    Public Overridable Sub edPz_Val15_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPz_Val15.TextChanged
        Try
            edPz_Val15.Text = edPz_Val15.Text.ToUpper
            Me.Espandifiltri()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Descam row 1. Here the text is not upper-cased; the change only triggers Espandifiltri. Its
    ''' non-empty text is also what allows tlbZoom_ItemClick to open ApriZoom(1) when edPz_Val1 has
    ''' focus.
    ''' </summary>
    Public Overridable Sub edPz_Descam1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPz_Descam1.TextChanged
        Try
            Me.Espandifiltri()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Descam rows 2 through 15 behave the same way as row 1: each change calls Espandifiltri with
    ''' the text left as typed.
    ''' </summary>
    Public Overridable Sub edPz_Descam2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPz_Descam2.TextChanged
        Try
            Me.Espandifiltri()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edPz_Descam3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPz_Descam3.TextChanged
        Try
            Me.Espandifiltri()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edPz_Descam4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPz_Descam4.TextChanged
        Try
            Me.Espandifiltri()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edPz_Descam5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPz_Descam5.TextChanged
        Try
            Me.Espandifiltri()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edPz_Descam6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPz_Descam6.TextChanged
        Try
            Me.Espandifiltri()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edPz_Descam7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPz_Descam7.TextChanged
        Try
            Me.Espandifiltri()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edPz_Descam8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPz_Descam8.TextChanged
        Try
            Me.Espandifiltri()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edPz_Descam9_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPz_Descam9.TextChanged
        Try
            Me.Espandifiltri()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edPz_Descam10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPz_Descam10.TextChanged
        Try
            Me.Espandifiltri()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edPz_Descam11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPz_Descam11.TextChanged
        Try
            Me.Espandifiltri()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edPz_Descam12_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPz_Descam12.TextChanged
        Try
            Me.Espandifiltri()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edPz_Descam13_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPz_Descam13.TextChanged
        Try
            Me.Espandifiltri()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edPz_Descam14_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPz_Descam14.TextChanged
        Try
            Me.Espandifiltri()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Last Descam row, 15. It pairs with edPz_Val15 for the zoom test.
    ''' </summary>
    Public Overridable Sub edPz_Descam15_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPz_Descam15.TextChanged
        Try
            Me.Espandifiltri()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Changing operator 1 only triggers Espandifiltri, and any exception it raises is reported
    ''' through GestError.
    ''' </summary>
    Public Overridable Sub cbPz_Op1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPz_Op1.SelectedIndexChanged
        Try


            Me.Espandifiltri()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Operator 2 follows the same rule: a new selection calls Espandifiltri.
    ''' </summary>
    Public Overridable Sub cbPz_Op2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPz_Op2.SelectedIndexChanged
        Try
            Me.Espandifiltri()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Operator 3 follows the same rule. cbPz_Op1 to cbPz_Op3 are the only operator combos wired up
    ''' in this part of the class.
    ''' </summary>
    Public Overridable Sub cbPz_Op3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPz_Op3.SelectedIndexChanged
        Try
            Me.Espandifiltri()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
End Class
