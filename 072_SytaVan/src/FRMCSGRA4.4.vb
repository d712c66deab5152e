' Shows a grid of rows and, as focus moves, fills a panel of lead fields for the focused row by
' looking up its op_codlead in the LEADS table of the current company. When there is no focused
' row, no lead code or no lookup match, the panel is reset to code "0" with blank text.
' cmdLead_Click relies on that "0" to know there is no lead to open. Both buttons hand the shared
' oCleStaa object to a modal child form. The Visualizza button also lets oCleStaa check the
' focused row before any child form opens. Every handler reports exceptions through
' CLN__STD.GestError instead of letting them escape.
Partial Public Class FRMCSGRA4
    Inherits SytaVan.FRM__CHIL

    Public dsGraa As New DataSet
    Public dcGraa As New BindingSource

    'Richiesto da Progettazione Windows Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Sends an F1 keystroke so the form's usual help handling runs, as if the user had pressed
        ' the key.
        System.Windows.Forms.SendKeys.Send("{F1}")
    End Sub
    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Me.Close()
    End Sub

    Public Overridable Sub grvGraa_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvGraa.NTSFocusedRowChanged
        Dim dt As DataTable = New DataTable
        Try
            If Me.grvGraa.NTSGetCurrentDataRow IsNot Nothing Then
                With Me.grvGraa.NTSGetCurrentDataRow
                    ' A code of 0 means the row has no lead; dt is read at row 0 only when
                    ' ValCodiceDb returns True for the code.
                    If CLN__STD.NTSCInt(.Item("op_codlead")) <> 0 And oMenu.ValCodiceDb(CLN__STD.NTSCStr(.Item("op_codlead")), DittaCorrente, "LEADS", "N", "", dt, "", "", "") Then
                        edCodlead.Text = CLN__STD.NTSCStr(dt.Rows(0).Item("le_codlead"))
                        edDescr1.Text = CLN__STD.NTSCStr(dt.Rows(0).Item("le_descr1"))
                        edIndir.Text = CLN__STD.NTSCStr(dt.Rows(0).Item("le_indir"))
                        edCap.Text = CLN__STD.NTSCStr(dt.Rows(0).Item("le_cap"))
                        edCitta.Text = CLN__STD.NTSCStr(dt.Rows(0).Item("le_citta"))
                        edProv.Text = CLN__STD.NTSCStr(dt.Rows(0).Item("le_prov"))
                    Else
                        ' Uses "0" rather than blank because cmdLead_Click treats exactly "0" as
                        ' "no lead".
                        edCodlead.Text = "0"
                        edDescr1.Text = ""
                        edIndir.Text = ""
                        edCap.Text = ""
                        edCitta.Text = ""
                        edProv.Text = ""
                    End If
                End With
            Else
                ' With no focused row, applies the same reset as the no-match case so no stale
                ' lead data stays visible.
                edCodlead.Text = "0"
                edDescr1.Text = ""
                edIndir.Text = ""
                edCap.Text = ""
                edCitta.Text = ""
                edProv.Text = ""
            End If
        Catch ex As Exception
            Dim sEr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdVisualizza_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVisualizza.Click
        Dim oCldp As New CLE__CLDP : Dim oForm1 As FRMCSDET1 = Nothing : Dim oForm2 As FRMCSDET2 = Nothing : Dim oForm3 As FRMCSDET3 = Nothing
        Try
            If Me.grvGraa.NTSGetCurrentDataRow Is Nothing Then Return
            ' Visualizza prepares oCleStaa from the focused row; a False result ends the click
            ' with no form shown.
            If Not oCleStaa.Visualizza(Me.grvGraa.NTSGetCurrentDataRow) Then Return
            ' nGraaTipoStampa picks the detail form. For example, 3 or 9 opens FRMCSDET2 and 12
            ' opens FRMCSDET3; any value not listed opens nothing.
            Select Case oCleStaa.nGraaTipoStampa
                Case 2
                    oForm1 = CType(NTSNewFormModal("FRMCSDET1"), FRMCSDET1)
                    ' Each click builds a new CLE__CLDP and passes it to the child form's Init.
                    oForm1.Init(oMenu, oCldp, DittaCorrente, Nothing)
                    oForm1.InitEntity(oCleStaa)
                    oForm1.ShowDialog()
                Case 3, 9
                    oForm2 = CType(NTSNewFormModal("FRMCSDET2"), FRMCSDET2)
                    oForm2.Init(oMenu, oCldp, DittaCorrente, Nothing)
                    oForm2.InitEntity(oCleStaa)
                    oForm2.ShowDialog()
                Case 4, 5, 12
                    oForm3 = CType(NTSNewFormModal("FRMCSDET3"), FRMCSDET3)
                    oForm3.Init(oMenu, oCldp, DittaCorrente, Nothing)
                    oForm3.InitEntity(oCleStaa)
                    oForm3.ShowDialog()
            End Select
        Catch ex As Exception
            Dim sEr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' The Finally block disposes whichever form was created, even when Init or ShowDialog
            ' throws.
            If Not oForm1 Is Nothing Then oForm1.Dispose() : oForm1 = Nothing
            If Not oForm2 Is Nothing Then oForm2.Dispose() : oForm2 = Nothing
            If Not oForm3 Is Nothing Then oForm3.Dispose() : oForm3 = Nothing
        End Try
    End Sub

    Public Overridable Sub cmdLead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLead.Click
        Dim oCldp As New CLE__CLDP : Dim oForm As FRMCSDALE = Nothing
        Try
            ' Only the exact text "0" set by the focus handler stops the lead form from opening.
            If Me.edCodlead.Text = "0" Then Return
            ' The code is stored on oCleStaa before InitEntity, so the form is given an entity
            ' that already holds this lead code.
            oCleStaa.lDaleCodlead = CLN__STD.NTSCInt(Me.edCodlead.Text)
            oForm = CType(NTSNewFormModal("FRMCSDALE"), FRMCSDALE)
            oForm.Init(oMenu, oCldp, DittaCorrente, Nothing)
            oForm.InitEntity(oCleStaa)
            oForm.ShowDialog()
        Catch ex As Exception
            Dim sEr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not oForm Is Nothing Then oForm.Dispose() : oForm = Nothing
        End Try
    End Sub

    'Il metodo Dispose esegue la pulitura dell'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only on an explicit dispose, not from a finalizer.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
