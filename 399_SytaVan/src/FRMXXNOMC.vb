''' <summary>
''' The choice of the field to filter on (NTSXXFILT.ZoomNomeCampi): the fields of the filtered
''' tables (a DataTable of campi rows, handed in Param.ctlPar1), listed with their table; the field
''' picked (double click or Conferma) goes back in strNomeCampo, Annulla leaves it empty.
''' </summary>
Public Class FRMXXNOMC
  Inherits FRM__CHIL

  Public strNomeCampo As String = ""
  Public dttCampi As DataTable
  Public WithEvents grCampi As New DataGridView
  Public WithEvents cmdConferma As New Button
  Public WithEvents cmdAnnulla As New Button

  Public Sub New()
    Me.Text = "Campi filtrabili"
    Me.ClientSize = New Size(520, 440)
    grCampi.Dock = DockStyle.Fill
    grCampi.ReadOnly = True
    grCampi.AllowUserToAddRows = False
    grCampi.AllowUserToDeleteRows = False
    grCampi.SelectionMode = DataGridViewSelectionMode.FullRowSelect
    grCampi.MultiSelect = False
    grCampi.AutoGenerateColumns = False
    grCampi.Columns.Add(New DataGridViewTextBoxColumn With {.DataPropertyName = "cb_destab", .HeaderText = "Tabella", .Width = 180})
    grCampi.Columns.Add(New DataGridViewTextBoxColumn With {.DataPropertyName = "cb_descampo", .HeaderText = "Campo", .Width = 220})
    grCampi.Columns.Add(New DataGridViewTextBoxColumn With {.DataPropertyName = "cb_nomcampo", .HeaderText = "Nome", .Width = 100})
    Dim pnl As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft}
    cmdAnnulla.Text = "Annulla"
    cmdConferma.Text = "Conferma"
    pnl.Controls.Add(cmdAnnulla)
    pnl.Controls.Add(cmdConferma)
    Me.Controls.Add(grCampi)
    Me.Controls.Add(pnl)
    Me.AcceptButton = cmdConferma
    Me.CancelButton = cmdAnnulla
  End Sub

  Public Overrides Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", _
                                 Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    If Not MyBase.Init(Menu, Param, Ditta, SharedControls) Then Return False
    strNomeCampo = ""
    dttCampi = TryCast(If(Param Is Nothing, Nothing, Param.ctlPar1), DataTable)
    If dttCampi Is Nothing Then Return False
    grCampi.DataSource = dttCampi
    Return True
  End Function

  ''' <summary>The field of the current row (qualified by its table, as the filter rows hold it) into strNomeCampo.</summary>
  Public Overridable Sub Conferma()
    If grCampi.CurrentRow IsNot Nothing Then
      Dim dtr As DataRow = DirectCast(grCampi.CurrentRow.DataBoundItem, DataRowView).Row
      If dtr.Table.Columns.Contains("xx_nome") Then
        strNomeCampo = CLN__STD.NTSCStr(dtr!xx_nome)
      Else
        strNomeCampo = CLN__STD.NTSCStr(dtr!cb_nomcampo)
      End If
    End If
    Me.DialogResult = DialogResult.OK
    Me.Close()
  End Sub

  Private Sub cmdConferma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConferma.Click
    Conferma()
  End Sub

  Private Sub grCampi_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grCampi.CellDoubleClick
    If e.RowIndex >= 0 Then Conferma()
  End Sub

  Private Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    strNomeCampo = ""
    Me.DialogResult = DialogResult.Cancel
    Me.Close()
  End Sub
End Class
