Imports Xunit

''' <summary>
''' 102: the task progress entry FRMPMAVUT (BNPMAVUT) with its selection dialog FRMPMSEOM, on
''' CLEPMAVUT (234) and CLDPMAVUT (605). Its module (PM, 131072) is not in the licence, so
''' CLE__APP.CanExecute stops RunChild; the tests open it behind that check (ApriDietroLicenza).
''' </summary>
Public Class PmavutFormTest
  Private Const Comm As Integer = 917601
  Private Const Ope As Integer = 9176

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO commess (codditt, co_comme, co_descr1, co_conto, co_codcena) VALUES (@p0, @p1, 'Commessa avanzamento', 0, 0)", CLE__APP.DBTIPO.DBAZI, Ditta, Comm)
    oCld.ExecutePar("INSERT INTO tasks (codditt, tsk_commeca, tsk_taskid, tsk_uidpadre, tsk_descr, tsk_darave, tsk_gestcost, tsk_prevgrup, tsk_rilasciato, tsk_approvato, tsk_codcope," &
                    " tsk_baseqta, tsk_basecost, tsk_remqta, tsk_remcost, tsk_actqta, tsk_actcost) VALUES (@p0, @p1, 1, 0, 'Montaggio', 'D', '3', 'N', 'S', 'S', @p2, 10, 500, 10, 500, 0, 0)",
                    CLE__APP.DBTIPO.DBAZI, Ditta, Comm, Ope)
    oCld.ExecutePar("INSERT INTO tabcope (codditt, tb_codcope, tb_descope, tb_ocosora, tb_oprzora) VALUES (@p0, @p1, 'Operaio avanzamento', 50, 80)", CLE__APP.DBTIPO.DBAZI, Ditta, Ope)
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM priana WHERE codditt = @p0 AND pa_commeca = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Comm)
    oCld.ExecutePar("DELETE FROM proeseb WHERE codditt = @p0 AND pes_commeca = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Comm)
    oCld.ExecutePar("DELETE FROM ttprianax WHERE codditt = @p0 AND pa_commeca = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Comm)
    oCld.ExecutePar("DELETE FROM tasks WHERE codditt = @p0 AND tsk_commeca = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Comm)
    oCld.ExecutePar("DELETE FROM commess WHERE codditt = @p0 AND co_comme = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Comm)
    oCld.ExecutePar("DELETE FROM tabcope WHERE codditt = @p0 AND tb_codcope = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Ope)
  End Sub

  ''' <summary>Fills the selection dialog FRMPMSEOM once tlbNuovo has opened it (ShowDialog): operator nOpe, job Comm, then OK.</summary>
  Private Class SuSelezione
    Implements IDisposable
    Private WithEvents tmr As New Timer With {.Interval = 150}
    Private ReadOnly nOpe As Integer
    Public exAzione As Exception

    Public Sub New(ByVal n As Integer)
      nOpe = n
      tmr.Start()
    End Sub

    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
      Dim frm As Object = Nothing
      For Each f As Form In Application.OpenForms
        If f.GetType.Name = "FRMPMSEOM" AndAlso f.Visible Then frm = f
      Next
      If frm Is Nothing Then Return
      tmr.Stop()
      Try
        frm.edCodcope.Text = nOpe.ToString
        frm.edComme.Text = Comm.ToString
        frm.edDatreg.Text = "10/03/2024"
        frm.cmdOk.PerformClick()
      Catch ex As Exception
        exAzione = ex
      Finally
        If frm.Visible Then frm.Close()
      End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
      tmr.Stop()
      tmr.Dispose()
      If exAzione IsNot Nothing Then Throw New Exception("FRMPMSEOM: " & exAzione.Message, exAzione)
    End Sub
  End Class

  ''' <summary>tlbNuovo with the dialog answered for operator nOpe; the task rows the entry proposes.</summary>
  Private Function Nuova(ByVal frm As Object, ByVal nOpe As Integer) As DataTable
    Using s As New SuSelezione(nOpe)
      frm.tlbNuovo.PerformClick()
    End Using
    Application.DoEvents()
    If frm.dsAvut Is Nothing OrElse Not frm.dsAvut.Tables.Contains("TTPRIANAX") Then Return Nothing
    Return frm.dsAvut.Tables("TTPRIANAX")
  End Function

  ''' <summary>
  ''' tlbNuovo proposes the operator's task; 2 hours on it, tlbSalva: the row is in priana at the
  ''' operator's hourly cost (2 x 50) and its execution takes 2 hours and 100 from the task.
  ''' </summary>
  <Fact>
  Public Sub TlbSalva_OreSulTask_InPrianaEDalTask()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMPMAVUT, host)
      Try
        Dim dtt As DataTable = Nuova(frm, Ope)
        Assert.NotNull(dtt)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("Montaggio", NTSCStr(dtt.Rows(0)!pa_destask))
        Assert.Equal(10D, NTSCDec(dtt.Rows(0)!pa_pmqtares))
        dtt.Rows(0)!xx_quant = 2
        frm.tlbSalva.PerformClick()
        Dim dttPa As DataTable = oCld.OpenRecordsetPar("SELECT pa_codcope, pa_quant, pa_importo, pa_pmtaskid, pa_pmqtadis FROM priana WHERE codditt = @p0 AND pa_commeca = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Comm)
        Assert.Equal(1, dttPa.Rows.Count)
        Assert.Equal(Ope, NTSCInt(dttPa.Rows(0)!pa_codcope))
        Assert.Equal(2D, NTSCDec(dttPa.Rows(0)!pa_quant))
        Assert.Equal(100D, NTSCDec(dttPa.Rows(0)!pa_importo))
        Dim dttTsk As DataTable = oCld.OpenRecordsetPar("SELECT tsk_remqta, tsk_actqta FROM tasks WHERE codditt = @p0 AND tsk_commeca = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Comm)
        Assert.Equal(8D, NTSCDec(dttTsk.Rows(0)!tsk_remqta))
        Assert.Equal(2D, NTSCDec(dttTsk.Rows(0)!tsk_actqta))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>An end hour before the start hour: the entity refuses the row and nothing reaches priana.</summary>
  <Fact>
  Public Sub TlbSalva_OraInizialeDopoLaFinale_NonSalva()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMPMAVUT, host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleAvut, CLEPMAVUT).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        Dim dtt As DataTable = Nuova(frm, Ope)
        dtt.Rows(0)!xx_dalle = 10
        dtt.Rows(0)!xx_alle = 9
        frm.tlbSalva.PerformClick()
        Assert.Contains(lstMsg, Function(s) s.Contains("L'ora iniziale non può essere superiore"))
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT pa_progr FROM priana WHERE codditt = @p0 AND pa_commeca = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Comm).Rows.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>An operator with no task to advance: tlbNuovo warns and loads nothing.</summary>
  <Fact>
  Public Sub TlbNuovo_OperaioSenzaTask_Avvisa()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMPMAVUT, host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleAvut, CLEPMAVUT).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        Nuova(frm, Ope + 1)
        Assert.Contains(lstMsg, Function(s) s.Contains("Nessuna attività da avanzare"))
        Assert.Single(op.lstTesti, Function(s) s.Contains("Nessuna attività da avanzare"))
        Assert.Null(frm.grAvut.DataSource)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' tlbSpeciali on the task row: the attributes window FRMPMAGCS opens the job for editing (co_apmod "S")
  ''' with the task's attribute values (valtask) and frees it again when it closes.
  ''' </summary>
  <Fact>
  Public Sub TlbSpeciali_AttributiDelTask_CommessaApertaEPoiLiberata()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO valtask (codditt, alv_commeca, alv_taskid, alv_codttas, alv_ncampo, alv_descamp, alv_tipcamp, alv_valtext) VALUES (@p0, @p1, 1, 'ZZ', 1, 'Colore', 10, 'Rosso')",
                    CLE__APP.DBTIPO.DBAZI, Ditta, Comm)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMPMAVUT, host)
      Try
        Nuova(frm, Ope)
        Dim strApmod As String = "", nRighe As Integer = -1, strValore As String = ""
        Dim tmr As New Timer With {.Interval = 150}
        AddHandler tmr.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                 If f.GetType.Name = "FRMPMAGCS" AndAlso f.Visible Then
                                   tmr.Stop()
                                   Dim g As Object = f
                                   strApmod = NTSCStr(oCld.OpenRecordsetPar("SELECT co_apmod FROM commess WHERE codditt = @p0 AND co_comme = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Comm).Rows(0)(0))
                                   nRighe = g.dsAgcs.Tables("VALTASK").Rows.Count
                                   strValore = NTSCStr(g.dsAgcs.Tables("VALTASK").Rows(0)!xx_valore)
                                   f.Close()
                                   Exit For
                                 End If
                               Next
                             End Sub
        tmr.Start()
        frm.tlbSpeciali.PerformClick()
        tmr.Dispose()
        Assert.Equal("S", strApmod)
        Assert.Equal(1, nRighe)
        Assert.Equal("Rosso", strValore)
        Assert.Equal("N", NTSCStr(oCld.OpenRecordsetPar("SELECT co_apmod FROM commess WHERE codditt = @p0 AND co_comme = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Comm).Rows(0)(0)))
      Finally
        ChiudiForm(frm, host)
        oCld.ExecutePar("DELETE FROM valtask WHERE codditt = @p0 AND alv_commeca = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Comm)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' The attributes window with a value changed: closing it and cancelling the save question keeps it
  ''' open with the job still opened for editing (co_apmod "S"); closed then without saving, it frees the job.
  ''' </summary>
  <Fact>
  Public Sub TlbSpeciali_ChiusuraAnnullata_CommessaRestaAperta()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO valtask (codditt, alv_commeca, alv_taskid, alv_codttas, alv_ncampo, alv_descamp, alv_tipcamp, alv_valtext) VALUES (@p0, @p1, 1, 'ZZ', 1, 'Colore', 10, 'Rosso')",
                    CLE__APP.DBTIPO.DBAZI, Ditta, Comm)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMPMAVUT, host)
      Try
        Nuova(frm, Ope)
        Dim bAperta As Boolean = False, strApmod As String = ""
        Dim tmr As New Timer With {.Interval = 150}
        AddHandler tmr.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                 If f.GetType.Name = "FRMPMAGCS" AndAlso f.Visible Then
                                   tmr.Stop()
                                   Dim g As Object = f
                                   g.dsAgcs.Tables("VALTASK").Rows(0)!xx_valore = "Blu"
                                   op.Risposta = DialogResult.Cancel
                                   f.Close()
                                   bAperta = f.Visible
                                   strApmod = NTSCStr(oCld.OpenRecordsetPar("SELECT co_apmod FROM commess WHERE codditt = @p0 AND co_comme = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Comm).Rows(0)(0))
                                   op.Risposta = DialogResult.No
                                   f.Close()
                                   Exit For
                                 End If
                               Next
                             End Sub
        tmr.Start()
        frm.tlbSpeciali.PerformClick()
        tmr.Dispose()
        Assert.True(bAperta)
        Assert.Equal("S", strApmod)
        Assert.Equal("N", NTSCStr(oCld.OpenRecordsetPar("SELECT co_apmod FROM commess WHERE codditt = @p0 AND co_comme = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Comm).Rows(0)(0)))
      Finally
        ChiudiForm(frm, host)
        oCld.ExecutePar("DELETE FROM valtask WHERE codditt = @p0 AND alv_commeca = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Comm)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' The task row edited, then in the attributes window a value changed and tlbRipristina: the value
  ''' goes back and no attribute change is left, while the task row's edit stays to be saved.
  ''' </summary>
  <Fact>
  Public Sub TlbSpeciali_RipristinaValore_ModificaDelTaskResta()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO valtask (codditt, alv_commeca, alv_taskid, alv_codttas, alv_ncampo, alv_descamp, alv_tipcamp, alv_valtext) VALUES (@p0, @p1, 1, 'ZZ', 1, 'Colore', 10, 'Rosso')",
                    CLE__APP.DBTIPO.DBAZI, Ditta, Comm)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMPMAVUT, host)
      Try
        Nuova(frm, Ope).Rows(0)!xx_quant = 2
        Dim strValore As String = "", bAgcs As Boolean = True
        Dim tmr As New Timer With {.Interval = 150}
        AddHandler tmr.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                 If f.GetType.Name = "FRMPMAGCS" AndAlso f.Visible Then
                                   tmr.Stop()
                                   Dim g As Object = f
                                   g.dsAgcs.Tables("VALTASK").Rows(0)!xx_valore = "Blu"
                                   g.tlbRipristina.PerformClick()
                                   strValore = NTSCStr(g.dsAgcs.Tables("VALTASK").Rows(0)!xx_valore)
                                   bAgcs = frm.oCleAvut.bAgcsHasChanges
                                   f.Close()
                                   Exit For
                                 End If
                               Next
                             End Sub
        tmr.Start()
        frm.tlbSpeciali.PerformClick()
        tmr.Dispose()
        Assert.Equal("Rosso", strValore)
        Assert.False(bAgcs)
        Assert.True(frm.oCleAvut.bHasChanges)
      Finally
        ChiudiForm(frm, host)
        oCld.ExecutePar("DELETE FROM valtask WHERE codditt = @p0 AND alv_commeca = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Comm)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
