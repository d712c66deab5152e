Option Strict Off
Option Explicit On

''' <summary>
''' The note window that other screens open as a dialog (NTSNewFormModal("FRMDBMSGB")): the caller
''' puts the text in edMess and a title in Text; Ok keeps the edited text (bOk True), Cancel or
''' closing leaves bOk False. Used by the service contracts (084) and 072 for a row's or a
''' document's notes.
''' </summary>
Public Class FRMDBMSGB
  Inherits FRM__CHIL

  Public bOk As Boolean = False
  Public WithEvents edMess As NTSMemoBox
  Public WithEvents cmdOk As NTSButton
  Public WithEvents cmdAnnulla As NTSButton
  Private pnBottoni As Panel

  Public Sub New()
    MyBase.New()
    InitializeComponent()
  End Sub

  Private Sub InitializeComponent()
    edMess = New NTSMemoBox
    cmdOk = New NTSButton
    cmdAnnulla = New NTSButton
    pnBottoni = New Panel
    Me.SuspendLayout()
    pnBottoni.Dock = DockStyle.Bottom
    pnBottoni.Height = 36
    cmdOk.Name = "cmdOk"
    cmdOk.Text = "&Ok"
    cmdOk.Size = New Size(90, 24)
    cmdOk.Location = New Point(200, 6)
    cmdAnnulla.Name = "cmdAnnulla"
    cmdAnnulla.Text = "&Annulla"
    cmdAnnulla.Size = New Size(90, 24)
    cmdAnnulla.Location = New Point(300, 6)
    pnBottoni.Controls.Add(cmdOk)
    pnBottoni.Controls.Add(cmdAnnulla)
    edMess.Name = "edMess"
    edMess.Dock = DockStyle.Fill
    Me.Controls.Add(edMess)
    Me.Controls.Add(pnBottoni)
    Me.ClientSize = New Size(400, 260)
    Me.Name = "FRMDBMSGB"
    Me.Text = "Note"
    Me.ResumeLayout(False)
  End Sub

  Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
    bOk = True
    Me.Close()
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    bOk = False
    Me.Close()
  End Sub
End Class
