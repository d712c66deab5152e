Option Strict Off
Option Explicit On

''' <summary>
''' The authorisation of a task's budget overrun (opened by the screens on their entity's "DOAUTS___:" event:
''' 234 CLEPMAVUT's and 186 CLECXPRIA's checks of a row that costs more than its task has left, with the option
''' PMControllaBaseCost(OM) on, after the operator said he wants to authorise it: FRMPMAVUT, FRMVEBOLL, _T, _F,
''' FRMORGSOR, _T). The caller gives in its CLE__CLDP: dPar1 the job (commess), dPar2 the task (tasks.tsk_taskid),
''' dPar3 the overrun and strPar1 the task's kind of cost (tsk_gestcost). Autorizza raises the task's budget cost
''' (tsk_basecost, and what remains of it, tsk_remcost) by the overrun and gives back bPar1 True: the entity then reads
''' the task again (LegTasksCompleteDao: budget less executions) and the row fits. Annulla leaves bPar1 False.
''' </summary>
Public Class FRMPMAUTS
  Inherits FRM__CHIL

  Public oCleAvut As CLEPMAVUT

  Public lbXx_commessa As NTSLabel
  Public lbXx_task As NTSLabel
  Public lbXx_budget As NTSLabel
  Public lbXx_sforamento As NTSLabel
  Public lbXx_nuovobudget As NTSLabel
  Public WithEvents cmdAutorizza As NTSButton
  Public WithEvents cmdAnnulla As NTSButton

  Public Sub New()
    MyBase.New()
    Name = "FRMPMAUTS"
    Text = "Autorizzazione sforamento budget"
    FormBorderStyle = FormBorderStyle.FixedDialog
    StartPosition = FormStartPosition.CenterParent
    MaximizeBox = False
    MinimizeBox = False
    lbXx_commessa = New NTSLabel With {.Name = "lbXx_commessa", .AutoSize = False}
    lbXx_task = New NTSLabel With {.Name = "lbXx_task", .AutoSize = False}
    lbXx_budget = New NTSLabel With {.Name = "lbXx_budget", .AutoSize = False}
    lbXx_sforamento = New NTSLabel With {.Name = "lbXx_sforamento", .AutoSize = False}
    lbXx_nuovobudget = New NTSLabel With {.Name = "lbXx_nuovobudget", .AutoSize = False}
    Dim y As Integer = 10
    For Each c As KeyValuePair(Of NTSLabel, String) In New KeyValuePair(Of NTSLabel, String)() {
        New KeyValuePair(Of NTSLabel, String)(lbXx_commessa, "Commessa"), New KeyValuePair(Of NTSLabel, String)(lbXx_task, "Task"),
        New KeyValuePair(Of NTSLabel, String)(lbXx_budget, "Costo a budget / consuntivo"), New KeyValuePair(Of NTSLabel, String)(lbXx_sforamento, "Sforamento da autorizzare"),
        New KeyValuePair(Of NTSLabel, String)(lbXx_nuovobudget, "Nuovo costo a budget")}
      Dim lb As New NTSLabel With {.Text = c.Value, .AutoSize = False}
      lb.SetBounds(12, y, 170, 20)
      c.Key.SetBounds(186, y, 300, 20)
      Controls.Add(lb)
      Controls.Add(c.Key)
      y += 26
    Next
    cmdAutorizza = New NTSButton With {.Name = "cmdAutorizza", .Text = "A&utorizza"}
    cmdAnnulla = New NTSButton With {.Name = "cmdAnnulla", .Text = "A&nnulla"}
    cmdAutorizza.SetBounds(308, y + 6, 86, 26)
    cmdAnnulla.SetBounds(400, y + 6, 86, 26)
    Controls.AddRange(New Control() {cmdAutorizza, cmdAnnulla})
    ClientSize = New Size(500, y + 42)
  End Sub

  ''' <summary>False without the job and the task.</summary>
  Public Overrides Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    If Not MyBase.Init(Menu, Param, Ditta, SharedControls) Then Return False
    If Param Is Nothing OrElse NTSCInt(Param.dPar1) = 0 OrElse NTSCInt(Param.dPar2) = 0 Then Return False
    Dim strErr As String = "", oCle As Object = Nothing
    If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNPMAUTS", "BEPMAVUT", oCle, strErr) Then
      oApp.MsgBoxErr(oApp.Tr(Me, 685000000000000002, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
      Return False
    End If
    oCleAvut = DirectCast(oCle, CLEPMAVUT)
    AddHandler oCleAvut.RemoteEvent, AddressOf GestisciEventiEntity
    bRemoting = Menu.Remoting("BNPMAUTS", strRemoteServer, strRemotePort)
    Return oCleAvut.Init(oApp, NTSScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort)
  End Function

  Private Function Task() As DataTable
    Return oMenu.oCldMenu.OpenRecordsetPar("SELECT tsk_descr, tsk_basecost, tsk_actcost FROM tasks WHERE codditt = @p0 AND tsk_commeca = @p1 AND tsk_taskid = @p2",
                                           CLE__APP.DBTIPO.DBAZI, DittaCorrente, NTSCInt(oCallParams.dPar1), NTSCInt(oCallParams.dPar2))
  End Function

  Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    MyBase.OnLoad(e)
    Try
      Dim strDescr As String = ""
      oMenu.ValCodiceDb(NTSCInt(oCallParams.dPar1).ToString, DittaCorrente, "COMMESS", "N", strDescr)
      lbXx_commessa.Text = NTSCInt(oCallParams.dPar1).ToString & " " & strDescr
      Dim dtt As DataTable = Task()
      Dim dBudget As Decimal = If(dtt.Rows.Count > 0, NTSCDec(dtt.Rows(0)!tsk_basecost), 0D)
      lbXx_task.Text = NTSCInt(oCallParams.dPar2).ToString & " " & If(dtt.Rows.Count > 0, NTSCStr(dtt.Rows(0)!tsk_descr), "") &
                       " (gestione costo " & oCallParams.strPar1 & ")"
      lbXx_budget.Text = dBudget.ToString("N2") & " / " & If(dtt.Rows.Count > 0, NTSCDec(dtt.Rows(0)!tsk_actcost), 0D).ToString("N2")
      lbXx_sforamento.Text = NTSCDec(oCallParams.dPar3).ToString("N2")
      lbXx_nuovobudget.Text = (dBudget + NTSCDec(oCallParams.dPar3)).ToString("N2")
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>The task's budget cost grows by the overrun; the caller reads it again.</summary>
  Public Overridable Sub cmdAutorizza_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAutorizza.Click
    Try
      If Task().Rows.Count = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 685000000000000001, "Task |" & NTSCInt(oCallParams.dPar2).ToString & "| della commessa |" & NTSCInt(oCallParams.dPar1).ToString & "| inesistente."))
        Return
      End If
      oCleAvut.oCldAvut.AutorizzaSforamento(DittaCorrente, NTSCInt(oCallParams.dPar1), NTSCInt(oCallParams.dPar2), NTSCDec(oCallParams.dPar3))
      oCallParams.bPar1 = True
      Close()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    oCallParams.bPar1 = False
    Close()
  End Sub
End Class
