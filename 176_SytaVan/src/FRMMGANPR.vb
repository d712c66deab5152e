''' <summary>
''' The personal data of a private customer on a document (opened by 141 FRMVEBOLL's, FRMVEBOLL_T's and FRMVEBOLL_F's
''' ApriAnagraficaPrivata: the toolbar's "Dati anagrafici privato", or the private customer's account typed in the
''' head). The caller gives, in its CLE__CLDP, the head's et_an* columns: strPar1 et_andescr1, strPar2 et_andescr2,
''' strPar3 et_anindir, strPar4 et_ancitta, strPar5 et_ancap, strParam et_anprov, strOpen et_ancodfis; bPar1 False.
''' Conferma gives them back as typed with bPar1 True (the caller writes them into the head); Annulla leaves bPar1 False.
''' </summary>
Public Class FRMMGANPR
  Inherits FRM__CHIL

  Public edEt_andescr1 As NTSTextBoxStr
  Public edEt_andescr2 As NTSTextBoxStr
  Public edEt_anindir As NTSTextBoxStr
  Public edEt_ancap As NTSTextBoxStr
  Public edEt_ancitta As NTSTextBoxStr
  Public edEt_anprov As NTSTextBoxStr
  Public edEt_ancodfis As NTSTextBoxStr
  Public WithEvents cmdConferma As NTSButton
  Public WithEvents cmdAnnulla As NTSButton

  Public Sub New()
    MyBase.New()
    Name = "FRMMGANPR"
    Text = "Dati anagrafici cliente privato"
    FormBorderStyle = FormBorderStyle.FixedDialog
    StartPosition = FormStartPosition.CenterParent
    MaximizeBox = False
    MinimizeBox = False
    edEt_andescr1 = New NTSTextBoxStr With {.Name = "edEt_andescr1"}
    edEt_andescr2 = New NTSTextBoxStr With {.Name = "edEt_andescr2"}
    edEt_anindir = New NTSTextBoxStr With {.Name = "edEt_anindir"}
    edEt_ancap = New NTSTextBoxStr With {.Name = "edEt_ancap"}
    edEt_ancitta = New NTSTextBoxStr With {.Name = "edEt_ancitta"}
    edEt_anprov = New NTSTextBoxStr With {.Name = "edEt_anprov"}
    edEt_ancodfis = New NTSTextBoxStr With {.Name = "edEt_ancodfis"}
    Dim y As Integer = 12
    For Each c As KeyValuePair(Of Control, String) In New KeyValuePair(Of Control, String)() {
        New KeyValuePair(Of Control, String)(edEt_andescr1, "Nominativo"), New KeyValuePair(Of Control, String)(edEt_andescr2, "Nominativo (segue)"),
        New KeyValuePair(Of Control, String)(edEt_anindir, "Indirizzo"), New KeyValuePair(Of Control, String)(edEt_ancap, "C.A.P."),
        New KeyValuePair(Of Control, String)(edEt_ancitta, "Città"), New KeyValuePair(Of Control, String)(edEt_anprov, "Provincia"),
        New KeyValuePair(Of Control, String)(edEt_ancodfis, "Codice fiscale")}
      Dim lb As New NTSLabel With {.Text = c.Value, .AutoSize = False}
      lb.SetBounds(12, y + 2, 130, 20)
      c.Key.SetBounds(146, y, If(c.Key Is edEt_ancap OrElse c.Key Is edEt_anprov, 80, 300), 20)
      Controls.Add(lb)
      Controls.Add(c.Key)
      y += 26
    Next
    cmdConferma = New NTSButton With {.Name = "cmdConferma", .Text = "&Conferma"}
    cmdAnnulla = New NTSButton With {.Name = "cmdAnnulla", .Text = "A&nnulla"}
    cmdConferma.SetBounds(268, y + 8, 86, 26)
    cmdAnnulla.SetBounds(360, y + 8, 86, 26)
    Controls.AddRange(New Control() {cmdConferma, cmdAnnulla})
    ClientSize = New Size(460, y + 44)
  End Sub

  ''' <summary>The data of the caller's head (the CLE__CLDP); False without it.</summary>
  Public Overrides Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    If Not MyBase.Init(Menu, Param, Ditta, SharedControls) OrElse Param Is Nothing Then Return False
    edEt_andescr1.Text = Param.strPar1
    edEt_andescr2.Text = Param.strPar2
    edEt_anindir.Text = Param.strPar3
    edEt_ancitta.Text = Param.strPar4
    edEt_ancap.Text = Param.strPar5
    edEt_anprov.Text = Param.strParam
    edEt_ancodfis.Text = Param.strOpen
    Param.bPar1 = False
    Return True
  End Function

  ''' <summary>The data typed, back to the caller; the customer's name is needed.</summary>
  Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConferma.Click
    If edEt_andescr1.Text.Trim = "" Then
      oApp.MsgBoxErr(oApp.Tr(Me, 176000000000001801, "Indicare il nominativo del cliente privato."))
      edEt_andescr1.Focus()
      Return
    End If
    oCallParams.strPar1 = edEt_andescr1.Text
    oCallParams.strPar2 = edEt_andescr2.Text
    oCallParams.strPar3 = edEt_anindir.Text
    oCallParams.strPar4 = edEt_ancitta.Text
    oCallParams.strPar5 = edEt_ancap.Text
    oCallParams.strParam = edEt_anprov.Text.ToUpper
    oCallParams.strOpen = edEt_ancodfis.Text.ToUpper
    oCallParams.bPar1 = True
    Close()
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    Close()
  End Sub
End Class
