''' <summary>
''' The result grid of a report setup (FRM__SPAR, "Griglia"): the rows of the query strGrspSQL
''' that CLE__SPAR built (GrspApri, which also exports them to the setup's workbook), under the
''' title strGrspTitle; read only.
''' </summary>
Public Class FRM__GRSP
  Inherits FRM__CHIL

  Public oCleSpar As CLE__SPAR
  Public dsGrsp As DataSet
  Public WithEvents grGrsp As New DataGridView
  Public WithEvents cmdChiudi As New Button

  Public Sub New()
    Me.Text = "Griglia"
    Me.ClientSize = New Size(800, 500)
    grGrsp.Dock = DockStyle.Fill
    grGrsp.ReadOnly = True
    grGrsp.AllowUserToAddRows = False
    grGrsp.AllowUserToDeleteRows = False
    Dim pnl As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft}
    cmdChiudi.Text = "Chiudi"
    pnl.Controls.Add(cmdChiudi)
    Me.Controls.Add(grGrsp)
    Me.Controls.Add(pnl)
    Me.CancelButton = cmdChiudi
  End Sub

  Public Overridable Sub InitEntity(ByRef cleSpar As CLE__SPAR)
    oCleSpar = cleSpar
  End Sub

  Private Sub FRM__GRSP_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
    Try
      If CLN__STD.NTSCStr(oCleSpar.strGrspTitle).Trim <> "" Then Me.Text = oCleSpar.strGrspTitle
      If Not oCleSpar.GrspApri(DittaCorrente, dsGrsp) Then Me.Close() : Return
      grGrsp.DataSource = dsGrsp.Tables("TAB")
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
      Me.Close()
    End Try
  End Sub

  Private Sub cmdChiudi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdChiudi.Click
    Me.Close()
  End Sub
End Class
