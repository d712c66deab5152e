''' <summary>
''' The list of values that a filter field of a report setup can take (FRM__SPAR): the distinct
''' values of the field strHlvlCampo of table strHlvlTabella (CLE__SPAR.HlvlApri); the one picked
''' (double click or Conferma) goes back in strHlvlValore, Annulla leaves it empty.
''' </summary>
Public Class FRM__HLVL
  Inherits FRM__CHIL

  Public oCleSpar As CLE__SPAR
  Public dsHlvl As DataSet
  Public WithEvents grHlvl As New DataGridView
  Public WithEvents cmdConferma As New Button
  Public WithEvents cmdAnnulla As New Button

  Public Sub New()
    Me.Text = "Valori del campo"
    Me.ClientSize = New Size(420, 420)
    grHlvl.Dock = DockStyle.Fill
    grHlvl.ReadOnly = True
    grHlvl.AllowUserToAddRows = False
    grHlvl.AllowUserToDeleteRows = False
    grHlvl.SelectionMode = DataGridViewSelectionMode.FullRowSelect
    grHlvl.MultiSelect = False
    Dim pnl As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft}
    cmdAnnulla.Text = "Annulla"
    cmdConferma.Text = "Conferma"
    pnl.Controls.Add(cmdAnnulla)
    pnl.Controls.Add(cmdConferma)
    Me.Controls.Add(grHlvl)
    Me.Controls.Add(pnl)
    Me.AcceptButton = cmdConferma
    Me.CancelButton = cmdAnnulla
  End Sub

  Public Overridable Sub InitEntity(ByRef cleSpar As CLE__SPAR)
    oCleSpar = cleSpar
    oCleSpar.strHlvlValore = ""
  End Sub

  Private Sub FRM__HLVL_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
    Try
      Me.Text = "Valori di " & oCleSpar.strHlvlCampo
      If Not oCleSpar.HlvlApri(DittaCorrente, dsHlvl) Then Me.Close() : Return
      grHlvl.DataSource = dsHlvl.Tables("TAB")
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
      Me.Close()
    End Try
  End Sub

  ''' <summary>The value of the current row into strHlvlValore, and the window closes.</summary>
  Public Overridable Sub Conferma()
    If grHlvl.CurrentRow IsNot Nothing Then
      oCleSpar.strHlvlValore = CLN__STD.NTSCStr(DirectCast(grHlvl.CurrentRow.DataBoundItem, DataRowView)!xx_valori).Trim
    End If
    Me.DialogResult = DialogResult.OK
    Me.Close()
  End Sub

  Private Sub cmdConferma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConferma.Click
    Conferma()
  End Sub

  Private Sub grHlvl_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grHlvl.CellDoubleClick
    If e.RowIndex >= 0 Then Conferma()
  End Sub

  Private Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    oCleSpar.strHlvlValore = ""
    Me.DialogResult = DialogResult.Cancel
    Me.Close()
  End Sub
End Class
