Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD

''' <summary>
''' The zoom of the companies (CLE__MENU.RunZoomNet "FRM__HLDI", e.g. from FRM__IMPD): lists the
''' companies of the database (tabanaz), the code of the one picked (OK, Enter, double click) goes
''' into the Ditta of the call parameters; with Annulla it stays as it was.
''' </summary>
Public Class FRM__HLDI
  Inherits FRM__CHIL

  Public oCallParams As CLE__CLDP
  Public dttDitte As DataTable
  Public WithEvents grDitte As DataGridView
  Public WithEvents cmdOk As Button
  Public WithEvents cmdAnnulla As Button

  Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    oMenu = Menu
    oApp = oMenu.App
    oCallParams = Param
    DittaCorrente = If(Ditta <> "", Ditta, oApp.Ditta)
    InitializeComponent()
    Dim oCld As New CLD__BASE
    oCld.Init(oApp)
    dttDitte = oCld.OpenRecordset("SELECT codditt, tb_azrags1, tb_azcitta FROM tabanaz ORDER BY codditt")
    grDitte.DataSource = dttDitte
    Return True
  End Function

  Public Overridable Sub InitializeComponent()
    Text = oApp.Tr(Me, 138400000000000001, "Zoom ditte")
    ClientSize = New Size(520, 360)
    KeyPreview = True
    grDitte = New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, _
                                     .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False, .RowHeadersVisible = False}
    grDitte.AutoGenerateColumns = False
    grDitte.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "codditt", .DataPropertyName = "codditt", .HeaderText = oApp.Tr(Me, 138400000000000002, "Ditta"), .Width = 110})
    grDitte.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "tb_azrags1", .DataPropertyName = "tb_azrags1", .HeaderText = oApp.Tr(Me, 138400000000000003, "Ragione sociale"), .Width = 250})
    grDitte.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "tb_azcitta", .DataPropertyName = "tb_azcitta", .HeaderText = oApp.Tr(Me, 138400000000000004, "Città"), .Width = 140})
    cmdOk = New Button With {.Text = "OK", .Width = 85}
    cmdAnnulla = New Button With {.Text = oApp.Tr(Me, 138400000000000005, "Annulla"), .Width = 85}
    Dim pnl As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft}
    pnl.Controls.Add(cmdAnnulla)
    pnl.Controls.Add(cmdOk)
    Controls.Add(grDitte)
    Controls.Add(pnl)
    CancelButton = cmdAnnulla
  End Sub

  ''' <summary>Hands the company of the current row to the caller and closes.</summary>
  Public Overridable Sub Scegli()
    If grDitte.CurrentRow Is Nothing Then Exit Sub
    oCallParams.Ditta = NTSCStr(grDitte.CurrentRow.Cells("codditt").Value).Trim
    Close()
  End Sub

  Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
    Scegli()
  End Sub

  Public Overridable Sub grDitte_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grDitte.CellDoubleClick
    If e.RowIndex >= 0 Then Scegli()
  End Sub

  Public Overridable Sub FRM__HLDI_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
    If e.KeyCode = Keys.Enter Then
      e.Handled = True
      Scegli()
    End If
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    Close()
  End Sub
End Class
