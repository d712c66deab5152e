''' <summary>
''' Another operator at the till: "Eleva utente" of the point of sale's tools (FRMREGSRE.cmdEleva). His name and
''' password are checked as the login checks them (CLD__MENU.CheckOperatore): a wrong password, an operator not
''' enabled or a password expired are refused. Conferma gives back bPar1 True and the operator's name in strPar1; the
''' point of sale then works with his retail settings (CLEREGSRE.strElevaUtente) until it goes back. Annulla gives
''' bPar1 False.
''' </summary>
Public Class FRMRECAMU
  Inherits FRM__CHIL

  Public lbMessaggio As NTSLabel
  Public edOperatore As NTSTextBoxStr
  Public edPassword As NTSTextBoxStr
  Public WithEvents cmdConferma As NTSButton
  Public WithEvents cmdAnnulla As NTSButton

  Public Sub New()
    MyBase.New()
    Name = "FRMRECAMU"
    FormBorderStyle = FormBorderStyle.FixedDialog
    StartPosition = FormStartPosition.CenterParent
    MaximizeBox = False
    MinimizeBox = False
    lbMessaggio = New NTSLabel With {.Name = "lbMessaggio", .AutoSize = False}
    lbMessaggio.SetBounds(12, 8, 356, 60)
    edOperatore = New NTSTextBoxStr With {.Name = "edOperatore"}
    edPassword = New NTSTextBoxStr With {.Name = "edPassword"}
    edPassword.Properties.PasswordChar = "*"c
    Dim y As Integer = 76
    For Each c As KeyValuePair(Of Control, String) In {New KeyValuePair(Of Control, String)(edOperatore, "Operatore"), New KeyValuePair(Of Control, String)(edPassword, "Password")}
      Dim lb As New NTSLabel With {.Text = c.Value, .AutoSize = False}
      lb.SetBounds(12, y + 2, 90, 20)
      c.Key.SetBounds(106, y, 180, 20)
      Controls.Add(lb)
      Controls.Add(c.Key)
      y += 26
    Next
    cmdConferma = New NTSButton With {.Name = "cmdConferma", .Text = "&Conferma"}
    cmdAnnulla = New NTSButton With {.Name = "cmdAnnulla", .Text = "&Annulla"}
    cmdConferma.SetBounds(182, y + 8, 90, 26)
    cmdAnnulla.SetBounds(278, y + 8, 90, 26)
    Controls.AddRange(New Control() {lbMessaggio, cmdConferma, cmdAnnulla})
    ClientSize = New Size(380, y + 44)
  End Sub

  Public Overrides Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    Return MyBase.Init(Menu, Param, Ditta, SharedControls) AndAlso Param IsNot Nothing
  End Function

  Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    MyBase.OnLoad(e)
    Text = oApp.Tr(Me, 680000000000000101, "Eleva utente")
    lbMessaggio.Text = oApp.Tr(Me, 680000000000000102, "Operatore con cui proseguire al punto vendita.")
  End Sub

  ''' <summary>The operator checked by his password, then taken (Accetta) and the window closed.</summary>
  Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConferma.Click
    Try
      Dim strNome As String = "", strDb As String = "", strGruppo As String = "", nLingua As Integer = 0, strUserDb As String = "", strPwdDb As String = "", nCodGruppo As Integer = 0
      Select Case oMenu.oCldMenu.CheckOperatore(edOperatore.Text.Trim, edPassword.Text, strDb, strGruppo, nLingua, strUserDb, strPwdDb, nCodGruppo, strNome)
        Case -1
          oApp.MsgBoxErr(oApp.Tr(Me, 680000000000000103, "Operatore o password non corretti."))
          Return
        Case -2
          oApp.MsgBoxErr(oApp.Tr(Me, 680000000000000104, "L'operatore |" & edOperatore.Text.Trim & "| non è abilitato."))
          Return
        Case 1
          oApp.MsgBoxErr(oApp.Tr(Me, 680000000000000105, "La password dell'operatore |" & edOperatore.Text.Trim & "| è scaduta."))
          Return
      End Select
      If Accetta(strNome) Then Close()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>The operator strNome, his password right, becomes the caller's answer (bPar1, strPar1).</summary>
  Protected Overridable Function Accetta(ByVal strNome As String) As Boolean
    oCallParams.bPar1 = True
    oCallParams.strPar1 = strNome
    Return True
  End Function

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    oCallParams.bPar1 = False
    Close()
  End Sub
End Class
