''' <summary>
''' The operator in the zoom window (NTSZOOM.FrmZoom) while it runs: picks in its grid the rows whose
''' key is one of the codes given (the first one focused) and clicks OK, or clicks Annulla when no
''' code is given; keeps the columns and the codes the window listed.
''' </summary>
Public Class SceltaDaZoom
  Implements IDisposable
  Private WithEvents tmr As New Timer
  Private ReadOnly strColonna As String
  Private ReadOnly astrCodici As String()
  Public lstColonne As New List(Of String)
  Public lstCodici As New List(Of String)

  Public Sub New(ByVal strColonnaChiave As String, ByVal ParamArray astrCodice As String())
    strColonna = strColonnaChiave
    astrCodici = astrCodice
    tmr.Interval = 100
    tmr.Start()
  End Sub

  Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
    For Each f As Form In Application.OpenForms
      Dim z As NTSZOOM.FrmZoom = TryCast(f, NTSZOOM.FrmZoom)
      If z Is Nothing OrElse Not z.Visible Then Continue For
      tmr.Stop()
      For Each c As DataGridViewColumn In z.grid.Columns
        lstColonne.Add(c.Name.ToLower)
      Next
      ' A zoom that lists no such column is left with Annulla (the test then sees its columns).
      If Not z.grid.Columns.Contains(strColonna) Then
        z.cmdAnnulla.PerformClick()
        Exit For
      End If
      Dim lstSel As New List(Of DataGridViewRow)
      For Each r As DataGridViewRow In z.grid.Rows
        Dim strCod As String = NTSCStr(r.Cells(strColonna).Value).Trim
        lstCodici.Add(strCod)
        If astrCodici.Contains(strCod) Then lstSel.Add(r)
      Next
      If lstSel.Count = 0 Then
        z.cmdAnnulla.PerformClick()
      Else
        z.grid.CurrentCell = lstSel(0).Cells(strColonna)
        For Each r As DataGridViewRow In lstSel
          r.Selected = True
        Next
        z.cmdOk.PerformClick()
      End If
      Exit For
    Next
  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose
    tmr.Stop()
    tmr.Dispose()
  End Sub
End Class
