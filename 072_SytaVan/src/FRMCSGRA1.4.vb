' Shows a grid of rows and, for whichever row is focused, fills a block of lead fields and opens
' modal detail windows on request. When the grid focus changes, the row's op_codlead is looked up
' in LEADS; the fields take values from the first row returned, or reset to "0" and blanks. The
' Visualizza button hands the focused row to oCleStaa.Visualizza and then opens one detail form
' chosen by oCleStaa.nGraaTipoStampa. The Lead button relies on edCodlead, set by the focus
' handler, and stores that code on oCleStaa before opening FRMCSDALE. Each modal form gets the
' same oCleStaa through InitEntity and is disposed once it closes.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Windows.Forms
Imports Microsoft.VisualBasic

Partial Public Class FRMCSGRA1
    Inherits FRM__CHIL

    ' 
	' definizione delle variabili utilizzate
	' nel programma gestito dalla videata 
	'
    Public dsGraa As New DataSet
    Public dcGraa As New BindingSource

    Public Overridable Sub grvGraa_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvGraa.NTSFocusedRowChanged

        ' 
		' lettura ed impostazioni dei campi della tabella principale
		'	
        Dim dttLead As New DataTable
        Dim sErrore As String

        Try
            ' With no focused row the fields are cleared just as for a zero or unknown lead, so
            ' edCodlead equal to "0" always means there is no lead to show.
            If grvGraa.NTSGetCurrentDataRow IsNot Nothing Then
                With grvGraa.NTSGetCurrentDataRow
                    ' The lookup fills dttLead and only its first row is read, so the six fields
                    ' come from a single LEADS record; for example, op_codlead 0 goes to the Else
                    ' branch.
                    If Not CLN__STD.NTSCInt(.Item("op_codlead")) = 0 And oMenu.ValCodiceDb(CLN__STD.NTSCStr(.Item("op_codlead")), DittaCorrente, "LEADS", "N", "", dttLead, "", "", "") Then
                        edCodlead.Text = CLN__STD.NTSCStr(dttLead.Rows(0).Item("le_codlead"))
                        edDescr1.Text = CLN__STD.NTSCStr(dttLead.Rows(0).Item("le_descr1"))
                        edIndir.Text = CLN__STD.NTSCStr(dttLead.Rows(0).Item("le_indir"))
                        edCap.Text = CLN__STD.NTSCStr(dttLead.Rows(0).Item("le_cap"))
                        edCitta.Text = CLN__STD.NTSCStr(dttLead.Rows(0).Item("le_citta"))
                        edProv.Text = CLN__STD.NTSCStr(dttLead.Rows(0).Item("le_prov"))
                    Else
                        edCodlead.Text = "0"
                        edDescr1.Text = ""
                        edIndir.Text = ""
                        edCap.Text = ""
                        edCitta.Text = ""
                        edProv.Text = ""
                    End If
                End With
            Else
                edCodlead.Text = "0"
                edDescr1.Text = ""
                edIndir.Text = ""
                edCap.Text = ""
                edCitta.Text = ""
                edProv.Text = ""
            End If

        Catch EX As Exception
            ' Exceptions go to GestError with the form and error log, so a failing lookup does not
            ' escape from the grid event.
            sErrore = CLN__STD.GestError(EX, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub cmdVisualizza_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVisualizza.Click
        Dim oParamFrm As New CLE__CLDP
        Dim oFrmDet1 As FRMCSDET1 = Nothing
        Dim oFrmDet2 As FRMCSDET2 = Nothing
        Dim oFrmDet3 As FRMCSDET3 = Nothing
        Dim sErrore As String

        Try
            ' Nothing opens when no row is focused or when Visualizza returns False; only after it
            ' succeeds is nGraaTipoStampa read.
            If grvGraa.NTSGetCurrentDataRow Is Nothing Then Return

            If Not oCleStaa.Visualizza(grvGraa.NTSGetCurrentDataRow) Then Return

            ' Report types 2, 3, 9, 4, 5 and 12 open a detail window; any other value does nothing.
            Select Case oCleStaa.nGraaTipoStampa
                Case 2
                    oFrmDet1 = Me.NTSNewFormModal("FRMCSDET1")
                    oFrmDet1.Init(oMenu, oParamFrm, DittaCorrente, Nothing)
                    oFrmDet1.InitEntity(oCleStaa)
                    oFrmDet1.ShowDialog()

                Case 3, 9
                    oFrmDet2 = Me.NTSNewFormModal("FRMCSDET2")
                    oFrmDet2.Init(oMenu, oParamFrm, DittaCorrente, Nothing)
                    oFrmDet2.InitEntity(oCleStaa)
                    oFrmDet2.ShowDialog()

                Case 4, 5, 12
                    oFrmDet3 = Me.NTSNewFormModal("FRMCSDET3")
                    oFrmDet3.Init(oMenu, oParamFrm, DittaCorrente, Nothing)
                    oFrmDet3.InitEntity(oCleStaa)
                    oFrmDet3.ShowDialog()

            End Select

        Catch ex As Exception
            sErrore = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Only one Case runs, so at most one of these forms exists; Finally disposes it after
            ' it closes and also after an exception.
            If Not oFrmDet1 Is Nothing Then oFrmDet1.Dispose() : oFrmDet1 = Nothing
            If Not oFrmDet2 Is Nothing Then oFrmDet2.Dispose() : oFrmDet2 = Nothing
            If Not oFrmDet3 Is Nothing Then oFrmDet3.Dispose() : oFrmDet3 = Nothing

        End Try

    End Sub

    Public Overridable Sub cmdLead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLead.Click
        Dim oParamFrm As New CLE__CLDP
        Dim oFrmDale As FRMCSDALE = Nothing
        Dim sErrore As String

        Try
            ' "0" is the marker the focus handler writes when the row has no lead, so the lead
            ' window is never opened for it.
            If edCodlead.Text = "0" Then Return

            ' The code is set on oCleStaa before InitEntity hands that same entity to FRMCSDALE.
            oCleStaa.lDaleCodlead = CLN__STD.NTSCInt(edCodlead.Text)

            oFrmDale = Me.NTSNewFormModal("FRMCSDALE")
            oFrmDale.Init(oMenu, oParamFrm, DittaCorrente, Nothing)
            oFrmDale.InitEntity(oCleStaa)
            oFrmDale.ShowDialog()

        Catch ex As Exception
            sErrore = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not oFrmDale Is Nothing Then oFrmDale.Dispose() : oFrmDale = Nothing

        End Try
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Owned components are released only on an explicit dispose, not when the call comes from
        ' finalization.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
