Option Strict Off

''' <summary>
''' Duplicate dialog of the payment terms (FRM__PAGA, FRM__PAGA_F): asks the new code (strCodDupl)
''' and whether to copy the language descriptions too (bLing); bOk when confirmed with a code the
''' entity accepts (CLE__PAGA.CheckCod).
''' </summary>
Public Class FRM__DUAR
  Inherits FRM__CHIL

  Public oClePaga As CLE__PAGA
  Public strCodDupl As String = ""
  Public bOk As Boolean = False
  Public bLing As Boolean = False

  Public WithEvents edCodDupl As TextBox
  Public WithEvents ckLing As CheckBox
  Public WithEvents cmdOk As Button
  Public WithEvents cmdAnnulla As Button

  Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    oMenu = Menu
    oApp = oMenu.App
    DittaCorrente = If(Ditta <> "", Ditta, oApp.Ditta)
    InitializeComponent()
    Return True
  End Function

  Public Overridable Sub InitializeComponent()
    Text = oApp.Tr(Me, 133333000000000001, "Duplica forma di pagamento")
    FormBorderStyle = FormBorderStyle.FixedDialog
    MaximizeBox = False : MinimizeBox = False
    ClientSize = New Size(360, 130)
    Dim lb As New Label With {.Text = oApp.Tr(Me, 133333000000000002, "Nuovo codice pagamento"), .Location = New Point(12, 16), .AutoSize = True}
    edCodDupl = New TextBox With {.Location = New Point(200, 12), .Width = 80, .MaxLength = 4}
    ckLing = New CheckBox With {.Text = oApp.Tr(Me, 133333000000000003, "Duplica anche le descrizioni in lingua"), .Location = New Point(12, 48), .AutoSize = True}
    cmdOk = New Button With {.Text = "OK", .Location = New Point(184, 88), .Width = 80}
    cmdAnnulla = New Button With {.Text = oApp.Tr(Me, 133333000000000004, "Annulla"), .Location = New Point(270, 88), .Width = 80}
    Controls.AddRange(New Control() {lb, edCodDupl, ckLing, cmdOk, cmdAnnulla})
    AcceptButton = cmdOk
    CancelButton = cmdAnnulla
  End Sub

  Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
    Try
      If Not oClePaga Is Nothing AndAlso Not oClePaga.CheckCod(edCodDupl.Text.Trim) Then Exit Sub
      strCodDupl = edCodDupl.Text.Trim
      bLing = ckLing.Checked
      bOk = True
      Close()
    Catch ex As Exception
      CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    bOk = False
    Close()
  End Sub
End Class
