Option Strict Off
Option Explicit On

''' <summary>
''' The programs of the operator's menu (the rows of CLD__MENU.LegMenu), as a plain list: the one
''' picked (double click, Enter or Apri) is opened through CLE__MENU.RunChild.
''' </summary>
Public Class FrmProgrammi
  Inherits Form

  Private ReadOnly oMenu As CLE__MENU
  Private WithEvents lbProgrammi As New ListBox
  Private WithEvents cmdApri As New Button

  Public Sub New(ByVal Menu As CLE__MENU, ByVal dttMenu As DataTable)
    oMenu = Menu
    Text = Menu.App.NomeProcedura & " - " & Menu.App.User.Nome & " - " & Menu.App.Ditta
    ClientSize = New Size(420, 360)
    StartPosition = FormStartPosition.CenterScreen
    cmdApri.Text = "Apri"
    cmdApri.Dock = DockStyle.Bottom
    lbProgrammi.Dock = DockStyle.Fill
    lbProgrammi.IntegralHeight = False
    lbProgrammi.DisplayMember = "MnDescr"
    lbProgrammi.DataSource = dttMenu
    Controls.Add(lbProgrammi)
    Controls.Add(cmdApri)
    AcceptButton = cmdApri
  End Sub

  Private Sub Apri() Handles cmdApri.Click, lbProgrammi.DoubleClick
    Dim drv As DataRowView = TryCast(lbProgrammi.SelectedItem, DataRowView)
    If drv Is Nothing Then Return
    oMenu.RunChild("SytaVan", NTSCStr(drv("MnParam")), NTSCStr(drv("MnDescr")), oMenu.App.Ditta, "", NTSCStr(drv("MnProgr")), Nothing, "", False, True)
  End Sub
End Class
