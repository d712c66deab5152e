' Backs a selection form whose start/end range fields are checked through
' oCleAvex.TtatCheckSelection before use. An order lookup fills the order fields, and the series
' field is normalised after editing. Double-clicking the grid acts like pressing OK. Every handler
' sends exceptions to GestError rather than letting them escape.
Imports System.Data.OleDb
Imports System.Data
Imports DevExpress.Utils

Partial Public Class FRMDBTTA1
    Inherits FRM__CHIL

    '----------> Area di Dichiarazione delle Variabili Pubbliche
    Public dcTtat As New BindingSource

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Releases designer components only on an explicit dispose, then lets the base form clean
        ' up.
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Public Overridable Function CheckSelection() As Boolean

        Try

            ' All range bounds and both type options are passed together, so the business object
            ' judges the whole selection at once.
            If Not (oCleAvex.TtatCheckSelection(edCodcentini.Text, edCodcentfin.Text, edCodlavoini.Text, edCodlavofin.Text, _
                                                                                                                         edFaseini.Text, edFasefin.Text, edDatconsini.Text, edDatconsfin.Text, _
                                                                                                                         edCodartini.Text, opTipo0.Checked, edAnno.Text, edSerie.Text, _
                                                                                                                         edNumordini.Text, edNumordfin.Text, opTipo1.Checked)) Then : Return False : End If

            Return True

        Catch Err As Exception
            ' After an exception no Return runs, so the function yields the Boolean default False
            ' and the selection counts as rejected.
            Dim sErrore As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Function

    Public Overridable Sub Zoom()

        Dim CtlFocused As Control = Nothing
        Dim strError As String = ""
        Dim parZOOM As New CLE__PATB

        Try

            CtlFocused = NTSFindControlFocused(Me)
            If CtlFocused Is Nothing Then : Exit Sub : End If

            ' Only the year, series and order-number fields get the order lookup; any other
            ' focused control uses the standard zoom.
            If edSerie.Focused Or edAnno.Focused Or edNumordfin.Focused Or edNumordini.Focused Then
                ' A non-numeric year would break the lookup filter, so it falls back to the
                ' current year first.
                If Not IsNumeric(edAnno.Text) Then : edAnno.Text = NTSCStr(Year(Now)) : End If

                parZOOM.strDescr = " td_anno = " + edAnno.Text + " AND td_tipork = 'H'"
                parZOOM.nTipologia = 0
                NTSZOOM.ZoomStrIn("ZOOMTESTORD", DittaCorrente, parZOOM)

                If parZOOM.oParam Is Nothing Then : Exit Sub : End If
                ' A missing or empty result leaves the fields unchanged.
                If Not DirectCast(parZOOM.oParam, DataTable).Rows.Count > 0 Then : Exit Sub : End If

                ' Start and end order numbers both take the first row's value, narrowing the range
                ' to that single order.
                edNumordini.Text = NTSCStr(DirectCast(parZOOM.oParam, DataTable).Rows(0)("td_numord"))
                edNumordfin.Text = NTSCStr(DirectCast(parZOOM.oParam, DataTable).Rows(0)("td_numord"))
                edSerie.Text = NTSCStr(DirectCast(parZOOM.oParam, DataTable).Rows(0)("td_serie"))
                edAnno.Text = NTSCStr(DirectCast(parZOOM.oParam, DataTable).Rows(0)("td_anno"))

            Else
                Call NTSCallStandardZoom()

            End If

            ' Focus returns to the control that was active before the lookup opened.
            CtlFocused.Focus()

        Catch Err As Exception
            strError = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub
    Public Overridable Sub grTtat_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grTtat.MouseDoubleClick

        Call cmdOk_Click(Me, Nothing)

    End Sub
    Public Overridable Sub edSerie_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edSerie.Validated

        Dim strSerieOutput As String = ""

        Try

            strSerieOutput = TestSerieMaxLen(edSerie.Text, False)
            ' Assigning only when the value differs avoids rewriting the text when TestSerieMaxLen
            ' returns it unchanged.
            If Not strSerieOutput = edSerie.Text Then edSerie.Text = strSerieOutput

        Catch Err As Exception
            Dim strError As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

End Class
