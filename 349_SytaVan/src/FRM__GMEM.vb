Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD

''' <summary>
''' Dialog of FRM__GACC: for one program (or submenu) of the menu, the operators (ACCOPEU) or the
''' groups of operators (ACCOPER) with a tick where they may open it; Conferma writes the changes
''' through the CLE__GACC entity of the calling screen.
''' </summary>
Public Class FRM__GMEM
  Inherits FRM__CHIL

  Public oCleGacc As CLE__GACC
  Public strProg As String = ""
  Public strTabella As String = ""
  Public dttAccessi As DataTable
  Friend WithEvents lbProg As Label
  Friend WithEvents grAccessi As DataGridView
  Friend WithEvents cmdConferma As Button
  Friend WithEvents cmdAnnulla As Button

  Public Sub New()
    lbProg = New Label With {.Dock = DockStyle.Top, .Height = 24}
    grAccessi = New DataGridView With {.Dock = DockStyle.Fill, .AutoGenerateColumns = False, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False}
    cmdConferma = New Button With {.Text = "Conferma", .Width = 90}
    cmdAnnulla = New Button With {.Text = "Annulla", .Width = 90, .DialogResult = DialogResult.Cancel}
    Dim pnl As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft}
    pnl.Controls.Add(cmdAnnulla)
    pnl.Controls.Add(cmdConferma)
    grAccessi.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "codice", .DataPropertyName = "codice", .ReadOnly = True, .Width = 200})
    grAccessi.Columns.Add(New DataGridViewCheckBoxColumn With {.CellTemplate = New DevExpress.XtraGrid.Columns.ValueCheckBoxCell, .Name = "xx_abilit", .DataPropertyName = "xx_abilit", .TrueValue = "S", .FalseValue = "N", .Width = 80})
    Me.Controls.Add(grAccessi)
    Me.Controls.Add(lbProg)
    Me.Controls.Add(pnl)
    Me.Size = New Size(420, 420)
    Me.CancelButton = cmdAnnulla
  End Sub

  ''' <summary>Loads, for program strProgramma, the operators (ACCOPEU) or groups (ACCOPER) of strTab with their state.</summary>
  Public Overridable Function InitEntity(ByRef Cle As CLE__GACC, ByVal strProgramma As String, ByVal strTab As String) As Boolean
    oCleGacc = Cle
    strProg = strProgramma
    strTabella = strTab
    If strTabella.ToUpper = "ACCOPER" Then
      Me.Text = "Gruppi operatori abilitati"
      grAccessi.Columns("codice").HeaderText = "Gruppo"
    Else
      Me.Text = "Operatori abilitati"
      grAccessi.Columns("codice").HeaderText = "Operatore"
    End If
    grAccessi.Columns("xx_abilit").HeaderText = "Abilitato"
    lbProg.Text = "Programma: " & strProg
    If Not oCleGacc.GetAccessi(strProg, strTabella, dttAccessi) Then Return False
    grAccessi.DataSource = dttAccessi
    Return True
  End Function

  Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConferma.Click
    Try
      grAccessi.EndEdit()
      If Me.BindingContext(dttAccessi) IsNot Nothing Then Me.BindingContext(dttAccessi).EndCurrentEdit()
      If oCleGacc.SalvaAccessi(strProg, strTabella, dttAccessi) Then
        Me.DialogResult = DialogResult.OK
        Me.Close()
      End If
    Catch ex As Exception
      Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
End Class
