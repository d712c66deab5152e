Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD

''' <summary>
''' The zoom of a table of the company (CLE__MENU.RunZoomNet "FRM__HLTB"): the call parameters name
''' it in strNomProg as "ZOOM" + table (ZOOMTABSTAB lists tabstab); its rows are listed, the code
''' (first column other than codditt) of the one picked (OK, Enter, double click) goes into strOut.
''' With Annulla strOut stays "". The site zoom opens on the caller's site (nCodStab).
''' </summary>
Public Class FRM__HLTB
  Inherits FRM__CHIL

  Public oCallParams As CLE__CLDP
  Public dttTabella As DataTable
  Public strCodCol As String = ""
  Public WithEvents grTabella As DataGridView
  Public WithEvents cmdOk As Button
  Public WithEvents cmdAnnulla As Button

  Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    oMenu = Menu
    oApp = oMenu.App
    oCallParams = Param
    DittaCorrente = If(Ditta <> "", Ditta, oApp.Ditta)
    InitializeComponent()
    oCallParams.strOut = ""
    Dim strTab As String = NTSZOOM.TabellaZoom(oCallParams.strNomProg)
    If strTab = "" Then
      oApp.MsgBoxErr(oApp.Tr(Me, 138500000000000002, "Zoom non indicato."))
      Return False
    End If
    Dim oCld As New CLD__BASE
    oCld.Init(oApp)
    dttTabella = oCld.OpenRecordset("SELECT * FROM " & strTab & " WHERE 1 = 0")
    If dttTabella.Columns.Contains("codditt") Then
      dttTabella = oCld.OpenRecordsetPar("SELECT * FROM " & strTab & " WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, DittaCorrente)
      dttTabella.Columns.Remove("codditt")
    Else
      dttTabella = oCld.OpenRecordset("SELECT * FROM " & strTab)
    End If
    If dttTabella.Columns.Count = 0 Then Return False
    strCodCol = dttTabella.Columns(0).ColumnName
    dttTabella.DefaultView.Sort = strCodCol
    For Each c As DataColumn In dttTabella.Columns
      grTabella.Columns.Add(New DataGridViewTextBoxColumn With {.Name = c.ColumnName, .DataPropertyName = c.ColumnName, .HeaderText = c.ColumnName, .Width = 120})
    Next
    grTabella.DataSource = dttTabella.DefaultView
    Return True
  End Function

  Public Overridable Sub InitializeComponent()
    Text = oApp.Tr(Me, 138500000000000001, "Zoom")
    ClientSize = New Size(560, 360)
    KeyPreview = True
    grTabella = New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .AutoGenerateColumns = False, _
                                       .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False, .RowHeadersVisible = False}
    cmdOk = New Button With {.Text = "OK", .Width = 85}
    cmdAnnulla = New Button With {.Text = oApp.Tr(Me, 138500000000000003, "Annulla"), .Width = 85}
    Dim pnl As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft}
    pnl.Controls.Add(cmdAnnulla)
    pnl.Controls.Add(cmdOk)
    Controls.Add(grTabella)
    Controls.Add(pnl)
    CancelButton = cmdAnnulla
  End Sub

  ''' <summary>On the site zoom, the caller's site comes first focused.</summary>
  Public Overridable Sub FRM__HLTB_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
    If oCallParams.nCodStab = 0 Then Exit Sub
    For Each r As DataGridViewRow In grTabella.Rows
      If NTSCStr(r.Cells(strCodCol).Value).Trim = oCallParams.nCodStab.ToString Then
        grTabella.CurrentCell = r.Cells(strCodCol)
        Exit For
      End If
    Next
  End Sub

  Public Overridable Sub Scegli()
    If grTabella.CurrentRow Is Nothing Then Exit Sub
    oCallParams.strOut = NTSCStr(grTabella.CurrentRow.Cells(strCodCol).Value).Trim
    Close()
  End Sub

  Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
    Scegli()
  End Sub

  Public Overridable Sub grTabella_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grTabella.CellDoubleClick
    If e.RowIndex >= 0 Then Scegli()
  End Sub

  Public Overridable Sub FRM__HLTB_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
    If e.KeyCode = Keys.Enter Then
      e.Handled = True
      Scegli()
    End If
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    Close()
  End Sub
End Class
