Option Strict Off

''' <summary>
''' The descriptions of a payment term in the other languages (tabling), from FRM__PAGA's
''' "Descrizioni in lingua": the entity's lCodPaga is the payment; OK writes them (TABPALI).
''' </summary>
Public Class FRM__PALI
  Inherits FRM__CHIL

  Public oClePaga As CLE__PAGA
  Public dttLing As DataTable

  Public WithEvents grLing As DataGridView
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
    Text = oApp.Tr(Me, 133334000000000001, "Descrizioni in lingua del pagamento")
    ClientSize = New Size(520, 320)
    grLing = New DataGridView With {.Location = New Point(8, 8), .Size = New Size(504, 264), .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .AutoGenerateColumns = True, .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right}
    cmdOk = New Button With {.Text = "OK", .Location = New Point(344, 284), .Width = 80, .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
    cmdAnnulla = New Button With {.Text = oApp.Tr(Me, 133334000000000002, "Annulla"), .Location = New Point(432, 284), .Width = 80, .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
    Controls.AddRange(New Control() {grLing, cmdOk, cmdAnnulla})
    CancelButton = cmdAnnulla
  End Sub

  Public Overridable Sub InitEntity(ByRef oCle As CLE__PAGA)
    Try
      oClePaga = oCle
      Text &= " " & oClePaga.lCodPaga
      dttLing = oClePaga.ApriLingue()
      If dttLing Is Nothing Then Exit Sub
      grLing.DataSource = dttLing
      grLing.Columns("tb_codling").HeaderText = oApp.Tr(Me, 133334000000000003, "Lingua")
      grLing.Columns("tb_codling").ReadOnly = True
      grLing.Columns("xx_desling").HeaderText = oApp.Tr(Me, 133334000000000004, "Descrizione lingua")
      grLing.Columns("xx_desling").ReadOnly = True
      grLing.Columns("tb_despaga").HeaderText = oApp.Tr(Me, 133334000000000005, "Descrizione pagamento")
      grLing.Columns("tb_despaga").Width = 240
      CType(grLing.Columns("tb_despaga"), DataGridViewTextBoxColumn).MaxInputLength = 50
    Catch ex As Exception
      CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
    Try
      grLing.EndEdit()
      If dttLing IsNot Nothing AndAlso Not oClePaga.SalvaLingue(dttLing) Then Exit Sub
      Close()
    Catch ex As Exception
      CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    Close()
  End Sub
End Class
