Option Strict Off

''' <summary>
''' Detail code dialog of the promotion's articles (FRMMGARPR's Imposta): asks the detail code
''' (TABDPRO) to give the ticked rows, showing its description; 0 clears it. bOk when confirmed
''' with a code the entity (CLEMGPROM.DesDettaglio) knows, or 0.
''' </summary>
Public Class FRMMGSEDE
  Inherits FRM__CHIL

  Public oCleArpr As CLEMGPROM
  Public bOk As Boolean = False

  Public WithEvents edTb_coddpro As TextBox
  Public WithEvents lbTb_desdpro As Label
  Public WithEvents cmdOk As Button
  Public WithEvents cmdAnnulla As Button

  Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    oMenu = Menu
    oApp = oMenu.App
    DittaCorrente = If(Ditta <> "", Ditta, oApp.Ditta)
    InitializeComponent()
    Return True
  End Function

  Public Overridable Sub InitEntity(ByVal cleArpr As CLEMGPROM)
    oCleArpr = cleArpr
    AddHandler oCleArpr.RemoteEvent, AddressOf GestisciEventiEntity
  End Sub

  Public Overridable Sub InitializeComponent()
    Text = oApp.Tr(Me, 0, "Imposta dettaglio promozione")
    FormBorderStyle = FormBorderStyle.FixedDialog
    MaximizeBox = False : MinimizeBox = False
    ClientSize = New Size(380, 110)
    Dim lb As New Label With {.Text = oApp.Tr(Me, 0, "Dettaglio promozione"), .Location = New Point(12, 16), .AutoSize = True}
    edTb_coddpro = New TextBox With {.Location = New Point(150, 12), .Width = 60, .MaxLength = 3, .Text = "0"}
    lbTb_desdpro = New Label With {.Location = New Point(220, 16), .AutoSize = True, .Text = ""}
    cmdOk = New Button With {.Text = "OK", .Location = New Point(204, 70), .Width = 80}
    cmdAnnulla = New Button With {.Text = oApp.Tr(Me, 0, "Annulla"), .Location = New Point(290, 70), .Width = 80}
    Controls.AddRange(New Control() {lb, edTb_coddpro, lbTb_desdpro, cmdOk, cmdAnnulla})
    AcceptButton = cmdOk
    CancelButton = cmdAnnulla
  End Sub

  ''' <summary>The code's description; False (the entity says why) when it does not exist.</summary>
  Public Overridable Function ValidaCodice() As Boolean
    Dim strDescr As String = ""
    Dim nCod As Integer = CLN__STD.NTSCInt(edTb_coddpro.Text)
    lbTb_desdpro.Text = ""
    If nCod = 0 Then Return True
    If Not oCleArpr.DesDettaglio(nCod, strDescr) Then
      oApp.MsgBoxErr(oApp.Tr(Me, 0, "Dettaglio promozione |" & nCod & "| inesistente."))
      Return False
    End If
    lbTb_desdpro.Text = strDescr
    Return True
  End Function

  Public Overridable Sub edTb_coddpro_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles edTb_coddpro.Validated
    Try
      ValidaCodice()
    Catch ex As Exception
      CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
    Try
      If Not ValidaCodice() Then Exit Sub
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
