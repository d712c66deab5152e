Option Strict Off
Option Explicit On

''' <summary>
''' The article/lot selection dialog of the lot register (171 FRMMGANLO, tlbNuovo and tlbApri): asks
''' the article and the lot (number, or its text when the company keeps alphanumeric lots), checks
''' them through the register's entity (CLEMGANLO) and hands them to it (strCodart, strDescodart,
''' lLotto, strLottox). bAnnullato stays True unless confirmed. With bNew a lot that already exists
''' is refused and a blank lot number is given by the entity (ImpostaNuovoLotto, GetNewID); to open,
''' lot 0 means every lot of the article.
''' </summary>
Public Class FRMMGSELO
  Inherits FRM__CHIL

  Public oCleAnlo As CLEMGANLO
  Public bNew As Boolean = False
  Public bDaProgramma As Boolean = False
  Public strCodart As String = ""
  Public bAnnullato As Boolean = True

  Public WithEvents edCodart As TextBox
  Public WithEvents edLotto As TextBox
  Public WithEvents edLottox As TextBox
  Public WithEvents lbDescr As Label
  Public WithEvents cmdOk As Button
  Public WithEvents cmdAnnulla As Button

  Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    oMenu = Menu
    oApp = oMenu.App
    DittaCorrente = If(Ditta <> "", Ditta, oApp.Ditta)
    InitializeComponent()
    Return True
  End Function

  Public Overridable Sub InitEntity(ByRef cleAnlo As CLEMGANLO)
    oCleAnlo = cleAnlo
  End Sub

  Public Overridable Sub InitializeComponent()
    FormBorderStyle = FormBorderStyle.FixedDialog
    MaximizeBox = False : MinimizeBox = False
    ClientSize = New Size(420, 170)
    Dim lbCodart As New Label With {.Text = oApp.Tr(Me, 134300000000000001, "Articolo"), .Location = New Point(12, 16), .AutoSize = True}
    edCodart = New TextBox With {.Location = New Point(140, 12), .Width = 150, .MaxLength = 50}
    lbDescr = New Label With {.Text = "", .Location = New Point(140, 38), .AutoSize = True}
    Dim lbLotto As New Label With {.Text = oApp.Tr(Me, 134300000000000002, "Lotto"), .Location = New Point(12, 64), .AutoSize = True}
    edLotto = New TextBox With {.Location = New Point(140, 60), .Width = 90, .MaxLength = 9}
    Dim lbLottox As New Label With {.Text = oApp.Tr(Me, 134300000000000003, "Lotto alfanumerico"), .Location = New Point(12, 94), .AutoSize = True}
    edLottox = New TextBox With {.Location = New Point(140, 90), .Width = 200, .MaxLength = 50}
    cmdOk = New Button With {.Text = "OK", .Location = New Point(244, 130), .Width = 80}
    cmdAnnulla = New Button With {.Text = oApp.Tr(Me, 134300000000000004, "Annulla"), .Location = New Point(330, 130), .Width = 80}
    Controls.AddRange(New Control() {lbCodart, edCodart, lbDescr, lbLotto, edLotto, lbLottox, edLottox, cmdOk, cmdAnnulla})
    AcceptButton = cmdOk
    CancelButton = cmdAnnulla
  End Sub

  Public Overridable Sub FRMMGSELO_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
    Try
      ' Called by another program: the article comes from it and stays.
      If bDaProgramma Then
        edCodart.Text = strCodart
        edCodart.Enabled = False
      End If
      ' The alphanumeric lot counts only where the company keeps it (ac_lotti2).
      edLottox.Enabled = oCleAnlo IsNot Nothing AndAlso oCleAnlo.bLottoNew
    Catch ex As Exception
      CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
    Dim strDescr As String = ""
    Dim bEsiste As Boolean = False
    Dim lLotto As Integer = 0
    Dim strLottox As String = edLottox.Text.Trim
    Try
      Dim strArt As String = edCodart.Text.Trim
      If strArt = "" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 134300000000000005, "Indicare il codice articolo."))
        Exit Sub
      End If
      oCleAnlo.DesCodart(DittaCorrente, strArt, strDescr, bEsiste)
      If Not bEsiste Then
        oApp.MsgBoxErr(oApp.Tr(Me, 134300000000000006, "Articolo |" & strArt & "| inesistente."))
        Exit Sub
      End If
      lbDescr.Text = strDescr
      If edLotto.Text.Trim <> "" AndAlso Not Integer.TryParse(edLotto.Text.Trim, lLotto) OrElse lLotto < 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 134300000000000007, "Indicare un numero di lotto valido."))
        Exit Sub
      End If
      If Not oCleAnlo.bLottoNew Then strLottox = ""
      oCleAnlo.strCodart = strArt

      If bNew Then
        ' The lot number: the one typed, else the ID of the lot text, else the entity's next one.
        If lLotto = 0 AndAlso strLottox <> "" Then oCleAnlo.GetNewID(lLotto)
        If lLotto = 0 Then lLotto = oCleAnlo.ImpostaNuovoLotto()
        If lLotto = 0 Then
          oApp.MsgBoxErr(oApp.Tr(Me, 134300000000000007, "Indicare un numero di lotto valido."))
          Exit Sub
        End If
        If strLottox = "" Then strLottox = lLotto.ToString("000000000")
        If oCleAnlo.CheckEsistenzaDati(strArt, lLotto) Then
          oApp.MsgBoxErr(oApp.Tr(Me, 134300000000000008, "Il lotto |" & lLotto.ToString & "| dell'articolo |" & strArt & "| esiste già."))
          Exit Sub
        End If
      Else
        ' To open: a lot text picks its number; nothing typed opens every lot of the article.
        If lLotto = 0 AndAlso strLottox <> "" Then
          If Not oCleAnlo.GetIdFromLottox(strArt, strLottox, lLotto) Then
            oApp.MsgBoxErr(oApp.Tr(Me, 134300000000000009, "Lotto |" & strLottox & "| inesistente per l'articolo |" & strArt & "|."))
            Exit Sub
          End If
        End If
        If Not oCleAnlo.CheckEsistenzaDati(strArt, lLotto) Then
          oApp.MsgBoxErr(oApp.Tr(Me, 134300000000000010, "Non esistono lotti con queste caratteristiche."))
          Exit Sub
        End If
      End If

      oCleAnlo.strDescodart = strDescr
      oCleAnlo.lLotto = lLotto
      oCleAnlo.strLottox = strLottox
      bAnnullato = False
      Close()
    Catch ex As Exception
      CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    bAnnullato = True
    Close()
  End Sub
End Class
