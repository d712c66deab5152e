''' <summary>
''' What the recalculation of a document's conditions (the toolbar's "Ricalcola prezzi, sconti e provvigioni" of 141
''' FRMVEBOLL, _T, _F and 074 FRMORGSOR, _T, _F) is to do: the choices the entity's RicalcolaCondizioniDocumento reads as
''' the program's RECENT options (strNomProg of the caller's CLE__CLDP, BSVEBOLL or BSORGSOR): RicalcRileggiDaAnangra
''' (agents, payment and bank read again from the account), RicalcRigheElab (C the current row, S the selected ones, T all),
''' RicalcPrezzi, RicalcPrezziListino, RicalcSconti. Shown as last chosen; Conferma writes them, sets bPar1 and gives the
''' choice in ctlPar1 (a DTORicalcolaDoc, which FRMVEBOLL keeps as the entity's dtoRicalcolaDoc); Annulla leaves bPar1 False.
''' </summary>
Public Class FRMMGRICA
  Inherits FRM__CHIL

  Public strProg As String = ""
  Public ckRileggi As NTSCheckBox
  Public fmRighe As NTSGroupBox
  Public opRigaCorrente As NTSRadioButton
  Public opRigheSel As NTSRadioButton
  Public opTutte As NTSRadioButton
  Public ckPrezzi As NTSCheckBox
  Public ckPrezziListino As NTSCheckBox
  Public ckSconti As NTSCheckBox
  Public WithEvents cmdConferma As NTSButton
  Public WithEvents cmdAnnulla As NTSButton

  Public Sub New()
    MyBase.New()
    Name = "FRMMGRICA"
    Text = "Ricalcolo condizioni del documento"
    FormBorderStyle = FormBorderStyle.FixedDialog
    StartPosition = FormStartPosition.CenterParent
    MaximizeBox = False
    MinimizeBox = False
    ckRileggi = New NTSCheckBox With {.Name = "ckRileggi", .Text = "Rileggi agenti, pagamento e banca dall'anagrafica del conto"}
    ckRileggi.SetBounds(12, 10, 396, 20)
    fmRighe = New NTSGroupBox With {.Name = "fmRighe", .Text = "Righe da ricalcolare"}
    fmRighe.SetBounds(12, 36, 396, 92)
    opRigaCorrente = New NTSRadioButton With {.Name = "opRigaCorrente", .Text = "Solo la riga corrente", .NTSCheckValue = "C"}
    opRigheSel = New NTSRadioButton With {.Name = "opRigheSel", .Text = "Solo le righe selezionate", .NTSCheckValue = "S"}
    opTutte = New NTSRadioButton With {.Name = "opTutte", .Text = "Tutte le righe", .NTSCheckValue = "T"}
    Dim y As Integer = 20
    For Each op As NTSRadioButton In New NTSRadioButton() {opRigaCorrente, opRigheSel, opTutte}
      op.SetBounds(12, y, 360, 20)
      fmRighe.Controls.Add(op)
      y += 22
    Next
    ckPrezzi = New NTSCheckBox With {.Name = "ckPrezzi", .Text = "Ricalcola i prezzi"}
    ckPrezziListino = New NTSCheckBox With {.Name = "ckPrezziListino", .Text = "Ricalcola i prezzi da listino"}
    ckSconti = New NTSCheckBox With {.Name = "ckSconti", .Text = "Ricalcola gli sconti"}
    ckPrezzi.SetBounds(12, 136, 396, 20)
    ckPrezziListino.SetBounds(12, 160, 396, 20)
    ckSconti.SetBounds(12, 184, 396, 20)
    cmdConferma = New NTSButton With {.Name = "cmdConferma", .Text = "&Conferma"}
    cmdAnnulla = New NTSButton With {.Name = "cmdAnnulla", .Text = "A&nnulla"}
    cmdConferma.SetBounds(222, 216, 90, 26)
    cmdAnnulla.SetBounds(318, 216, 90, 26)
    Controls.AddRange(New Control() {ckRileggi, fmRighe, ckPrezzi, ckPrezziListino, ckSconti, cmdConferma, cmdAnnulla})
    ClientSize = New Size(420, 254)
  End Sub

  ''' <summary>The options of the caller's program (strNomProg) as the entity reads them; False without it.</summary>
  Public Overrides Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    If Not MyBase.Init(Menu, Param, Ditta, SharedControls) Then Return False
    If Param Is Nothing OrElse NTSCStr(Param.strNomProg).Trim = "" Then Return False
    strProg = Param.strNomProg.Trim
    Param.bPar1 = False
    ckRileggi.Checked = Opzione("RicalcRileggiDaAnangra", "S") = "S"
    Select Case Opzione("RicalcRigheElab", "T")
      Case "C" : opRigaCorrente.Checked = True
      Case "S" : opRigheSel.Checked = True
      Case Else : opTutte.Checked = True
    End Select
    ckPrezzi.Checked = Opzione("RicalcPrezzi", "S") = "S"
    ckPrezziListino.Checked = Opzione("RicalcPrezziListino", "S") = "S"
    ckSconti.Checked = Opzione("RicalcSconti", "S") = "S"
    Return True
  End Function

  Private Function Opzione(ByVal strNome As String, ByVal strDefault As String) As String
    Return NTSCStr(oMenu.GetSettingBus(strProg, "RECENT", ".", strNome, strDefault, ".", strDefault))
  End Function

  Private Sub SalvaOpzione(ByVal strNome As String, ByVal strValore As String)
    oMenu.SaveSettingBus(strProg, "RECENT", ".", strNome, strValore, ".", "NS.", "...", "...")
  End Sub

  ''' <summary>The choice kept for the next time and for the recalculation that follows, and given to the caller.</summary>
  Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConferma.Click
    Try
      SalvaOpzione("RicalcRileggiDaAnangra", If(ckRileggi.Checked, "S", "N"))
      SalvaOpzione("RicalcRigheElab", If(opRigaCorrente.Checked, "C", If(opRigheSel.Checked, "S", "T")))
      SalvaOpzione("RicalcPrezzi", If(ckPrezzi.Checked, "S", "N"))
      SalvaOpzione("RicalcPrezziListino", If(ckPrezziListino.Checked, "S", "N"))
      SalvaOpzione("RicalcSconti", If(ckSconti.Checked, "S", "N"))
      oCallParams.ctlPar1 = New DTORicalcolaDoc With {.bRicalcPrezzi = ckPrezzi.Checked}
      oCallParams.bPar1 = True
      Close()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    Close()
  End Sub
End Class
