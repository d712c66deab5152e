Option Strict Off
Option Explicit On

''' <summary>
''' The dialog of FRMREGTES's Duplica (a card's promotion copied to new dates): the start and end
''' date of the copy, confirmed with Conferma. No file defined it; written from its caller.
''' </summary>
Public Class FRMREDUPL
  Inherits FRM__CHIL

  Public WithEvents edDataDa As New NTSTextBoxData
  Public WithEvents edDataA As New NTSTextBoxData
  Public WithEvents cmdConferma As New Button
  Public WithEvents cmdAnnulla As New Button
  Public oCleGtes As Object = Nothing

  Public Sub New()
    Text = "Duplica"
    FormBorderStyle = FormBorderStyle.FixedDialog
    ClientSize = New Size(300, 110)
    Dim lbDa As New Label With {.Text = "Dal", .Location = New Point(12, 15), .AutoSize = True}
    Dim lbA As New Label With {.Text = "Al", .Location = New Point(12, 45), .AutoSize = True}
    edDataDa.Location = New Point(60, 12)
    edDataA.Location = New Point(60, 42)
    cmdConferma.Text = "Conferma"
    cmdConferma.Location = New Point(120, 75)
    cmdAnnulla.Text = "Annulla"
    cmdAnnulla.Location = New Point(205, 75)
    cmdAnnulla.DialogResult = DialogResult.Cancel
    Controls.AddRange(New Control() {lbDa, lbA, edDataDa, edDataA, cmdConferma, cmdAnnulla})
    CancelButton = cmdAnnulla
  End Sub

  Public Overridable Sub InitEntity(ByRef cleGtes As Object)
    oCleGtes = cleGtes
  End Sub

  Public Overridable Sub FRMREDUPL_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
    edDataDa.NTSSetParam(oMenu, oApp.Tr(Me, 0, "Dal"), False)
    edDataA.NTSSetParam(oMenu, oApp.Tr(Me, 0, "Al"), False)
  End Sub

  ''' <summary>The copy's dates must be in order.</summary>
  Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConferma.Click
    If edDataA.TextData < edDataDa.TextData Then
      oApp.MsgBoxErr(oApp.Tr(Me, 0, "La data di fine validità non può precedere quella di inizio."))
      Return
    End If
    DialogResult = DialogResult.OK
  End Sub
End Class
