' Handles the PARSTAG parameter form's events and its data loading. Apri is the load path: it
' fills dsSpar through oCleSpar, binds dcSpar to the PARSTAG table, binds the controls and applies
' their rules, then moves to the code shown in cbParstag. Choosing an entry in cbParstag moves to
' that code and enables each operator/value pair only when its description field has text. A
' change in cbPz_Op4 to cbPz_Op15 calls Espandifiltri. Reload and new-print both go back through
' Apri, and every handler sends exceptions to GestError so that the handler still ends normally.
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars

Imports SytaVan.CLN__STD


Partial Public Class FRM__SPAR
    Inherits SytaVan.FRM__CHIL


    ''' <summary>
    ''' Each handler for cbPz_Op4 to cbPz_Op15 calls Espandifiltri on any change of selection, so a
    ''' change to Espandifiltri affects all twelve combos at once.
    ''' </summary>
    Public Overridable Sub cbPz_Op4_SelectedIndexChanged( _
                                          ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs _
                                            ) Handles cbPz_Op4.SelectedIndexChanged
        Try
            Espandifiltri()
        Catch ex As Exception
            ' The exception goes to GestError with the form and with the error info and log file
            ' held by oApp. Its returned string is kept only in a local variable, and the handler
            ' returns normally after the report.
            Dim strRitorno As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try


    End Sub

    Public Overridable Sub cbPz_Op5_SelectedIndexChanged( _
                                          ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs _
                                            ) Handles cbPz_Op5.SelectedIndexChanged
        Try
            Espandifiltri()
        Catch ex As Exception
            Dim strRitorno As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cbPz_Op6_SelectedIndexChanged( _
                                          ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs _
                                            ) Handles cbPz_Op6.SelectedIndexChanged
        Try
            Espandifiltri()
        Catch ex As Exception
            Dim strRitorno As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cbPz_Op7_SelectedIndexChanged( _
                                          ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs _
                                            ) Handles cbPz_Op7.SelectedIndexChanged
        Try
            Espandifiltri()
        Catch ex As Exception
            Dim strRitorno As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cbPz_Op8_SelectedIndexChanged( _
                                          ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs _
                                            ) Handles cbPz_Op8.SelectedIndexChanged
        Try
            Espandifiltri()
        Catch ex As Exception
            Dim strRitorno As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cbPz_Op9_SelectedIndexChanged( _
                                          ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs _
                                            ) Handles cbPz_Op9.SelectedIndexChanged
        Try
            Espandifiltri()
        Catch ex As Exception
            Dim strRitorno As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as cbPz_Op4: the only action on a selection change is Espandifiltri, inside the
    ''' common GestError guard.
    ''' </summary>
    Public Overridable Sub cbPz_Op10_SelectedIndexChanged( _
                                          ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs _
                                            ) Handles cbPz_Op10.SelectedIndexChanged
        Try
            Espandifiltri()
        Catch ex As Exception
            Dim strRitorno As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cbPz_Op11_SelectedIndexChanged( _
                                          ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs _
                                            ) Handles cbPz_Op11.SelectedIndexChanged
        Try
            Espandifiltri()
        Catch ex As Exception
            Dim strRitorno As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cbPz_Op12_SelectedIndexChanged( _
                                          ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs _
                                            ) Handles cbPz_Op12.SelectedIndexChanged
        Try
            Espandifiltri()
        Catch ex As Exception
            Dim strRitorno As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cbPz_Op13_SelectedIndexChanged( _
                                          ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs _
                                            ) Handles cbPz_Op13.SelectedIndexChanged
        Try
            Espandifiltri()
        Catch ex As Exception
            Dim strRitorno As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cbPz_Op14_SelectedIndexChanged( _
                                          ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs _
                                            ) Handles cbPz_Op14.SelectedIndexChanged
        Try
            Espandifiltri()
        Catch ex As Exception
            Dim strRitorno As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cbPz_Op15_SelectedIndexChanged( _
                                          ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs _
                                            ) Handles cbPz_Op15.SelectedIndexChanged
        Try
            Espandifiltri()
        Catch ex As Exception
            Dim strRitorno As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the bound data to the chosen code first, then resets the row and toolbar, then
    ''' recomputes which filter controls can be edited.
    ''' </summary>
    Public Overridable Sub cbParstag_SelectedIndexChanged( _
                                ByVal sender As System.Object, _
                                ByVal e As System.EventArgs _
                            ) Handles cbParstag.SelectedIndexChanged
        Try

            ' The key passed to posiziona is PrimaParola of the combo's text, trimmed, so spaces
            ' around that part do not change which record is found.
            posiziona(oCleSpar.PrimaParola(cbParstag.Text).Trim)

            ' resettaRiga and abilitaToolbar run after posiziona, so they act on the row that has
            ' just become current.
            resettaRiga()
            abilitaToolbar()

            ' disabilito se non ho impostato il campo descrizione
            cbPz_Op1.Enabled = edPz_Descam1.Text.Trim <> ""
            ' An operator combo and its value editor are enabled together only when the matching
            ' description has non-blank text. For example, edPz_Descam1 holding "   " trims to "",
            ' which disables both cbPz_Op1 and edPz_Val1, while "Qty" enables both.
            edPz_Val1.Enabled = edPz_Descam1.Text.Trim <> ""
            cbPz_Op2.Enabled = edPz_Descam2.Text.Trim <> ""
            edPz_Val2.Enabled = edPz_Descam2.Text.Trim <> ""
            cbPz_Op3.Enabled = edPz_Descam3.Text.Trim <> ""
            edPz_Val3.Enabled = edPz_Descam3.Text.Trim <> ""
            cbPz_Op4.Enabled = edPz_Descam4.Text.Trim <> ""
            edPz_Val4.Enabled = edPz_Descam4.Text.Trim <> ""
            cbPz_Op5.Enabled = edPz_Descam5.Text.Trim <> ""
            edPz_Val5.Enabled = edPz_Descam5.Text.Trim <> ""
            cbPz_Op6.Enabled = edPz_Descam6.Text.Trim <> ""
            edPz_Val6.Enabled = edPz_Descam6.Text.Trim <> ""
            cbPz_Op7.Enabled = edPz_Descam7.Text.Trim <> ""
            edPz_Val7.Enabled = edPz_Descam7.Text.Trim <> ""
            cbPz_Op8.Enabled = edPz_Descam8.Text.Trim <> ""
            edPz_Val8.Enabled = edPz_Descam8.Text.Trim <> ""
            cbPz_Op9.Enabled = edPz_Descam9.Text.Trim <> ""
            edPz_Val9.Enabled = edPz_Descam9.Text.Trim <> ""
            cbPz_Op10.Enabled = edPz_Descam10.Text.Trim <> ""
            edPz_Val10.Enabled = edPz_Descam10.Text.Trim <> ""
            cbPz_Op11.Enabled = edPz_Descam11.Text.Trim <> ""
            edPz_Val11.Enabled = edPz_Descam11.Text.Trim <> ""
            cbPz_Op12.Enabled = edPz_Descam12.Text.Trim <> ""
            edPz_Val12.Enabled = edPz_Descam12.Text.Trim <> ""
            cbPz_Op13.Enabled = edPz_Descam13.Text.Trim <> ""
            edPz_Val13.Enabled = edPz_Descam13.Text.Trim <> ""
            cbPz_Op14.Enabled = edPz_Descam14.Text.Trim <> ""
            edPz_Val14.Enabled = edPz_Descam14.Text.Trim <> ""
            cbPz_Op15.Enabled = edPz_Descam15.Text.Trim <> ""
            edPz_Val15.Enabled = edPz_Descam15.Text.Trim <> ""


            ' disabilito se non ho impostato il campo descrizione
            cbPz_Ops1.Enabled = edPz_Descams1.Text.Trim <> ""
            ' The same rule applies to the five Ops/Vals pairs, driven by edPz_Descams1 to
            ' edPz_Descams5.
            edPz_Vals1.Enabled = edPz_Descams1.Text.Trim <> ""
            cbPz_Ops2.Enabled = edPz_Descams2.Text.Trim <> ""
            edPz_Vals2.Enabled = edPz_Descams2.Text.Trim <> ""
            cbPz_Ops3.Enabled = edPz_Descams3.Text.Trim <> ""
            edPz_Vals3.Enabled = edPz_Descams3.Text.Trim <> ""
            cbPz_Ops4.Enabled = edPz_Descams4.Text.Trim <> ""
            edPz_Vals4.Enabled = edPz_Descams4.Text.Trim <> ""
            cbPz_Ops5.Enabled = edPz_Descams5.Text.Trim <> ""
            edPz_Vals5.Enabled = edPz_Descams5.Text.Trim <> ""


        Catch ex As Exception
            Dim strRitorno As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Sub cmdRicarica_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRicarica.Click

        Try
            ' CaricaCbParstag rebuilds the combo after Apri has reloaded and rebound the data. The
            ' Boolean from Apri is stored in blnRit, and CaricaCbParstag runs whatever its value.
            Dim blnRit As Boolean = Apri()

            CaricaCbParstag()
        Catch ex As Exception
            Dim strRitorno As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdNuovaStampa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuovaStampa.Click
        Try
            ' The wait cursor covers the child form run. The Finally block resets it even if
            ' RunChild throws, and it is also reset before the reload so the reload runs with the
            ' normal cursor.
            Cursor = Cursors.WaitCursor
            Dim oPar As CLE__CLDP = Nothing
            ' Each click passes a fresh CLE__CLDP to RunChild, so nothing carries over from an
            ' earlier print request.
            oPar = New CLE__CLDP

            oMenu.RunChild("SytaVan", "FRM__ISTP", "", DittaCorrente, "", "BN__ISTP", oPar, "", True, True)
            Cursor = Cursors.Default

            ' Once RunChild returns, the reload handler is called directly with Me and Nothing, so
            ' dsSpar and the cbParstag list are rebuilt after the child has run.
            cmdRicarica_Click(Me, Nothing)
        Catch ex As Exception
            Dim strRitorno As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when every step completes. If oCleSpar.Apri fails, the form closes and
    ''' False is returned. If an exception occurs, GestError reports it and the function returns the
    ''' Boolean default False, because Apri is never assigned on that path.
    ''' </summary>
    Public Overridable Function Apri() As Boolean

        Try
            ' Existing bindings are cleared on every call before Bindcontrols runs, including the
            ' repeat calls that come from cmdRicarica_Click.
            NTSFormClearDataBinding(Me)

            ' Apro le tabelle
            If Not oCleSpar.Apri(DittaCorrente, dsSpar) Then
                Me.Close()
                Return False
            End If
            ' dcSpar is pointed at the PARSTAG table of the freshly filled dsSpar. All later
            ' binding and positioning depend on this table existing under that name.
            dcSpar.DataSource = dsSpar.Tables("PARSTAG")

            ' AcceptChanges marks every loaded row as Unchanged, so dsSpar reports as changes only
            ' the edits made after loading.
            dsSpar.AcceptChanges()

            Bindcontrols()

            ' Regole dei controlli
            Me.GctlSetRoules()
            ' ResetBindings(False) makes the bound controls read their values again. False signals
            ' that the list's schema has not changed, only its data.
            dcSpar.ResetBindings(False)

            dcSpar.MoveFirst()

            ' Positioning happens only when PARSTAG has rows and oCleSpar.strElencoCodici is not
            ' blank. Because And does not short-circuit, both conditions are always evaluated.
            ' With zero rows, the row stays where MoveFirst left it.
            If dsSpar.Tables("PARSTAG").Rows.Count <> 0 And Not oCleSpar.strElencoCodici.Trim = "" Then
                posiziona(oCleSpar.PrimaParola(cbParstag.Text).Trim)
                resettaRiga()
            End If

            ' The toolbar is refreshed whether or not positioning took place, so an empty table
            ' still gets a consistent toolbar state.
            abilitaToolbar()
            Apri = True

        Catch ex As Exception
            Dim strRitorno As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function


End Class
