Imports Xunit

''' <summary>
''' 231: the sales budget FRMTEBUVE (BNTEBUVE) with its selection FRMTESEBV, on 676 CLETEBUVE and
''' 675 CLDTEBUVE. The licence holds none of its modules, so it is opened behind CanExecute.
''' </summary>
Public Class TebuveFormTest
  Private Const ANNO As Integer = 2091

  ''' <summary>Fills the selection dialog FRMTESEBV when it opens (a new budget by agent of year ANNO, of the type it proposes) and confirms it.</summary>
  Private Class Selezione
    Implements IDisposable
    Private WithEvents tmr As New Timer
    Private exAzione As Exception

    Public Sub New()
      tmr.Interval = 100
      tmr.Start()
    End Sub

    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
      Dim frm As Object = Nothing
      For Each f As Form In Application.OpenForms
        If f.GetType.Name = "FRMTESEBV" AndAlso f.Visible Then frm = f
      Next
      If frm Is Nothing Then Return
      tmr.Stop()
      Application.DoEvents()
      Try
        ' The type is left as the dialog proposes it on its first showing (monthly).
        frm.edAnno.Text = ANNO.ToString
        frm.ckNuovoCodage.Checked = True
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
      If exAzione IsNot Nothing Then Throw New Exception("FRMTESEBV: " & exAzione.Message, exAzione)
    End Sub
  End Class

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.Execute("INSERT INTO tabcage (codditt, tb_codcage, tb_descage) VALUES ('DEMO', 9871, 'Agente budget test')")
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DELETE FROM budven WHERE codditt = 'DEMO' AND bv_anno = " & ANNO)
    oCld.Execute("DELETE FROM tabcage WHERE codditt = 'DEMO' AND tb_codcage IN (9871, 9872)")
    oCld.Execute("DELETE FROM regprop WHERE rp_liv1 = 'BSTEBUVE'")
  End Sub

  ''' <summary>New budget from the toolbar, one row for agent nCodage in March, saved with the toolbar.</summary>
  Private Sub NuovaRiga(ByVal frm As Object, ByVal nCodage As Integer)
    Using sel As New Selezione
      frm.tlbNuovo.PerformClick()
    End Using
    Assert.True(frm.pnForm.Visible)
    Assert.Equal("Mensile", CStr(frm.lbTipobudget.Text))
    Assert.Equal(ANNO.ToString, CStr(frm.lbAnno.Text))
    frm.tlbRecordNuovo.PerformClick()
    Dim drv As DataRowView = DirectCast(frm.dcBuve.Current, DataRowView)
    drv("bv_mese") = 3
    drv("bv_codage") = nCodage
    drv("bv_qtaini") = 10
    drv("bv_valini") = 250
    frm.tlbSalva.PerformClick()
  End Sub

  <Fact>
  Public Sub TlbSalva_NuovoBudgetPerAgente_EInBudven()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMTEBUVE, host)
      Try
        NuovaRiga(frm, 9871)
        Dim dtt As DataTable = oCld.OpenRecordset("SELECT bv_tipork, bv_magaz, bv_valini FROM budven WHERE codditt = 'DEMO' AND bv_anno = " & ANNO & " AND bv_mese = 3 AND bv_codage = 9871")
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("M", NTSCStr(dtt.Rows(0)!bv_tipork))
        Assert.Equal(250D, NTSCDec(dtt.Rows(0)!bv_valini))
        ' Saved, the window goes back to the selection.
        Assert.False(frm.pnForm.Visible)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbSalva_AgenteInesistente_NonSalva()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMTEBUVE, host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleBuve, CLETEBUVE).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        NuovaRiga(frm, 9872)
        Assert.Contains(lstMsg, Function(s) s.Contains("9872") AndAlso s.Contains("inesistente"))
        Assert.Equal(0, oCld.OpenRecordset("SELECT bv_anno FROM budven WHERE codditt = 'DEMO' AND bv_anno = " & ANNO).Rows.Count)
        Assert.True(frm.pnForm.Visible)
      Finally
        frm.dsBuve.RejectChanges()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
