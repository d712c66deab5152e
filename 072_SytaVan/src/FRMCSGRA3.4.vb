' A grid bound to the "TABELLA" table that oCleStaa.GraaApri fills, with a header of lead fields
' (edCodlead and the rest) taken from the op_codlead column of the first row on load and of the
' focused row on each focus change. On load, oCleStaa.nGraaTipoStampa sets the caption and decides
' whether cmdVisualizza is shown and what it reads. cmdVisualizza hands the focused row to
' oCleStaa.Visualizza and then opens one of three detail forms modally. cmdLead writes the lead
' code into oCleStaa.lDaleCodlead and opens FRMCSDALE. Every child form receives the same oCleStaa
' instance through InitEntity, so values set on it just before travel with it.
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__MENU
Imports SytaVan.CLE__STAMPA
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLN__CAMP

Partial Public Class FRMCSGRA3
    Inherits FRM__CHIL

    ''' <summary>
    ''' Filled by GraaApri during Load; the rest of the form expects it to contain a table named
    ''' "TABELLA". It is disposed in FormClosed.
    ''' </summary>
    Public dsGraa As New DataSet
    ''' <summary>
    ''' Sits between the "TABELLA" table and grGraa, so the grid binds to this BindingSource rather
    ''' than to the table directly.
    ''' </summary>
    Public dcGraa As New BindingSource

#Region " Codice generato da Progettazione Windows Form "
    'Richiesto da Progettazione Windows Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is disposed only on an explicit Dispose call (disposing True), not from
        ' finalization, following the usual Dispose(Boolean) pattern.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
#End Region

#Region " FRMCSGRA3_Load "
    ''' <summary>
    ''' Order matters: controls are initialised first, the data is opened and bound next, the header
    ''' and cmdVisualizza are set from the result, and GctlSetRoules runs last, after every control
    ''' has its final text and visibility.
    ''' </summary>
    Public Overridable Sub FRMCSGRA3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dttTmp As New DataTable
        Try
            Call InitControls()

            ' Values 0 to 12 each pick a caption; any other value leaves Text as it was.
            Select Case oCleStaa.nGraaTipoStampa
                Case 0 : Text = "Stampa/visualizzazione Chiamate"
                Case 1, 2, 4 : Text = "Stampa/visualizzazione Chiamate + Attività da svolgere"
                Case 3, 5 : Text = "Stampa/visualizzazione Chiamate + Attività eseguite"
                Case 6 : Text = "Stampa/visualizzazione Matricole per articolo"
                Case 7 : Text = "Stampa/visualizzazione Matricole per cliente"
                Case 8 : Text = "Stampa/visualizzazione Matricole + Chiamate relative"
                Case 9 : Text = "Stampa/visualizzazione Matricole + Attività eseguite"
                Case 10 : Text = "Stampa/visualizzazione Contratti"
                Case 11 : Text = "Stampa/visualizzazione Matricole + Contratti"
                Case 12 : Text = "Stampa/visualizzazione Ricambi + Attività eseguite + Chiamate + Movimenti di magazzino"
            End Select

            ' The copy is made before GraaApri runs, so anything the open reads from
            ' strWhereNnricambi already holds the value of strGraaWhereNnricambi.
            oCleStaa.strWhereNnricambi = oCleStaa.strGraaWhereNnricambi
            ' If the open fails the form is asked to close and the rest of this method is skipped;
            ' an exception from here on is reported by the Catch below.
            If oCleStaa.GraaApri(DittaCorrente, dsGraa) = False Then Me.Close() : Exit Sub
            ' The binding chain is table, then dcGraa, then grGraa.
            dcGraa.DataSource = dsGraa.Tables("TABELLA")
            grGraa.DataSource = dcGraa
            ' With an empty result the header fields are not touched here and keep whatever value
            ' they already had.
            If dsGraa.Tables("TABELLA").Rows.Count > 0 Then
                With dsGraa.Tables("TABELLA").Rows(0)
                    ' And does not short-circuit, so ValCodiceDb runs even when op_codlead is 0.
                    ' The header is filled from dttTmp's first row only when both tests are True.
                    ' There is no Else here, unlike the focus handler, so a row without a valid
                    ' lead leaves the fields unchanged.
                    If NTSCInt(.Item("op_codlead")) <> 0 And oMenu.ValCodiceDb(NTSCStr(.Item("op_codlead")), DittaCorrente, "LEADS", "N", "", dttTmp, "", "", "") Then
                        edCodlead.Text = NTSCStr(dttTmp.Rows(0).Item("le_codlead"))
                        edDescr1.Text = NTSCStr(dttTmp.Rows(0).Item("le_descr1"))
                        edIndir.Text = NTSCStr(dttTmp.Rows(0).Item("le_indir"))
                        edCap.Text = NTSCStr(dttTmp.Rows(0).Item("le_cap"))
                        edCitta.Text = NTSCStr(dttTmp.Rows(0).Item("le_citta"))
                        edProv.Text = NTSCStr(dttTmp.Rows(0).Item("le_prov"))
                    End If
                End With
            End If
            edData.Text = oCleStaa.strGraaData
            edTitolo.Text = oCleStaa.strGraaTitolo

            ' Only these six types keep cmdVisualizza visible, and they are exactly the cases that
            ' cmdVisualizza_Click handles.
            Select Case oCleStaa.nGraaTipoStampa
                Case 2, 3, 9
                    cmdVisualizza.Text = "&Visualizza dettaglio..."
                Case 4, 5, 12
                    cmdVisualizza.Text = "&Visualizza ricambi..."
                Case Else
                    cmdVisualizza.Visible = False
            End Select

            Call GctlSetRoules()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' The cursor is reset on the error path as well as on the normal path.
            Me.Cursor = Cursors.Default
            Dim Response As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region " FRMCSGRA3_FormClosed "
    Public Overridable Sub FRMCSGRA3_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' Errors during disposal are swallowed, so closing the form never raises from this
            ' handler.
            dcGraa.Dispose()
            dsGraa.Dispose()
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region " tlbZoom_ItemClick "
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim ctlFocused As Control = Nothing
        Dim oCliePath As New CLE__PATB
        Try
            ' When no control qualifies for zoom, the handler exits without calling
            ' NTSCallStandardZoom.
            ctlFocused = NTSFindControlForZoom()
            If ctlFocused Is Nothing Then Exit Sub
            Call NTSCallStandardZoom()

        Catch ex As Exception
            Dim Response As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region " tlbGuida_ItemClick "
    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Help is opened by sending an F1 keystroke to the control that has focus, rather than by
        ' calling a help API.
        SendKeys.Send("{F1}")
    End Sub
#End Region

#Region " tlbEsci_ItemClick "
    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Me.Close()
    End Sub
#End Region

#Region " AGGIORNA DATI RELATIVI A CAMPO TESTATA STAMPA "
    ''' <summary>
    ''' The header fields are reset to "0" and blanks both when there is no current row and when the
    ''' row has no valid lead. That "0" is the value cmdLead_Click checks before it opens anything.
    ''' </summary>
    Public Overridable Sub grvGraa_SOLNONEXFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvGraa.NTSFocusedRowChanged
        Dim dttTmp As New DataTable
        Try
            If grvGraa.NTSGetCurrentDataRow Is Nothing = False Then
                With grvGraa.NTSGetCurrentDataRow
                    ' This is the same non-short-circuit test as in Load. For example, if
                    ' op_codlead is 0 the condition is False whatever ValCodiceDb returns, and the
                    ' Else branch clears the header.
                    If NTSCInt(.Item("op_codlead")) <> 0 And oMenu.ValCodiceDb(NTSCStr(.Item("op_codlead")), DittaCorrente, "LEADS", "N", "", dttTmp, "", "", "") Then
                        edCodlead.Text = NTSCStr(dttTmp.Rows(0).Item("le_codlead"))
                        edDescr1.Text = NTSCStr(dttTmp.Rows(0).Item("le_descr1"))
                        edIndir.Text = NTSCStr(dttTmp.Rows(0).Item("le_indir"))
                        edCap.Text = NTSCStr(dttTmp.Rows(0).Item("le_cap"))
                        edCitta.Text = NTSCStr(dttTmp.Rows(0).Item("le_citta"))
                        edProv.Text = NTSCStr(dttTmp.Rows(0).Item("le_prov"))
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
        Catch ex As Exception
            Dim Response As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region " CMDVISUALIZZA_CLICK "
    Public Overridable Sub cmdVisualizza_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdVisualizza.Click
        Dim obj1 As FRMCSDET1 = Nothing
        Dim obj2 As FRMCSDET2 = Nothing
        Dim obj3 As FRMCSDET3 = Nothing
        Dim oPar As New CLE__CLDP
        Try
            ' Nothing opens without a focused row, or when Visualizza returns False for that row.
            If grvGraa.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            If oCleStaa.Visualizza(grvGraa.NTSGetCurrentDataRow) = False Then Exit Sub
            ' Type 2 maps to FRMCSDET1, types 3 and 9 to FRMCSDET2, and types 4, 5 and 12 to
            ' FRMCSDET3. All three receive the same oCleStaa entity.
            Select Case oCleStaa.nGraaTipoStampa
                Case 2
                    ' Each detail form is prepared in the same order: Init, then InitEntity with
                    ' the shared entity, then ShowDialog.
                    obj1 = NTSNewFormModal("FRMCSDET1")
                    obj1.Init(oMenu, oPar, DittaCorrente, Nothing)
                    obj1.InitEntity(oCleStaa)
                    obj1.ShowDialog()
                Case 3, 9
                    obj2 = NTSNewFormModal("FRMCSDET2")
                    obj2.Init(oMenu, oPar, DittaCorrente, Nothing)
                    obj2.InitEntity(oCleStaa)
                    obj2.ShowDialog()
                Case 4, 5, 12
                    obj3 = NTSNewFormModal("FRMCSDET3")
                    obj3.Init(oMenu, oPar, DittaCorrente, Nothing)
                    obj3.InitEntity(oCleStaa)
                    obj3.ShowDialog()
            End Select
        Catch ex As Exception
            Dim Response As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' The Finally block disposes whichever form was created, even when Init or ShowDialog
            ' throws. A form shown with ShowDialog is not disposed when it closes, so it has to be
            ' disposed here.
            If Not obj1 Is Nothing Then obj1.Dispose()
            obj1 = Nothing
            If Not obj2 Is Nothing Then obj2.Dispose()
            obj2 = Nothing
            If Not obj3 Is Nothing Then obj3.Dispose()
            obj3 = Nothing
        End Try
    End Sub
#End Region

#Region " CMDLEAD_CLICK "
    Public Overridable Sub cmdLead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLead.Click
        Dim obj1 As FRMCSDALE = Nothing
        Dim oPar As New CLE__CLDP
        Try
            ' This is an exact text comparison, so only the literal "0" set by the focus handler
            ' stops the click. Any other text goes on to NTSCInt.
            If edCodlead.Text = "0" Then Exit Sub
            ' The code is stored on oCleStaa before the form is created, so it is already on the
            ' entity when InitEntity hands it over.
            oCleStaa.lDaleCodlead = NTSCInt(edCodlead.Text)
            obj1 = NTSNewFormModal("FRMCSDALE")
            obj1.Init(oMenu, oPar, DittaCorrente, Nothing)
            obj1.InitEntity(oCleStaa)
            obj1.ShowDialog()
        Catch ex As Exception
            Dim Response As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' The form is disposed here for the same reason as in cmdVisualizza_Click: ShowDialog
            ' does not dispose it.
            If Not obj1 Is Nothing Then obj1.Dispose()
            obj1 = Nothing
        End Try
    End Sub
#End Region

End Class
