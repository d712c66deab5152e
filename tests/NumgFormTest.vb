Imports Xunit

''' <summary>065: the guided numbering window FRM__NUMG (BN__NUMG) on CLE__NUMG (363) and CLD__NUMG (008), opened through RunChild.</summary>
Public Class NumgFormTest
  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.Execute("INSERT INTO tabpcca (tb_codpcca, tb_despcca) VALUES ('Z9NUMG', 'Conto prova 065')")
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DELETE FROM tabnumg WHERE tb_numtipog = 'SX' AND tb_numserieg IN ('Z9NUMG', 'Z9NOPE')")
    oCld.Execute("DELETE FROM tabpcca WHERE tb_codpcca = 'Z9NUMG'")
  End Sub

  ''' <summary>Picks the CA accounts' numbering (SX) in the list and writes a new counter of account strConto from the toolbar.</summary>
  Private Sub NuovoNumeratore(ByVal frm As Object, ByVal strConto As String)
    frm.liTipo.SelectedValue = "SX"
    Application.DoEvents()
    Assert.Equal("SX", frm.strTipoSelected)
    frm.tlbNuovo.PerformClick()
    Dim drv As DataRowView = DirectCast(frm.dcNumg.Current, DataRowView)
    drv("tb_numserieg") = strConto
    drv("tb_numcodlg") = 7
    drv("tb_numprogg") = 41
    frm.tlbSalva.PerformClick()
  End Sub

  <Fact>
  Public Sub TlbSalva_NuovoNumeratore_EInTabnumg()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__NUMG", "FRM__NUMG", host)
      Try
        NuovoNumeratore(frm, "Z9NUMG")
        Dim dtt As DataTable = oCld.OpenRecordset("SELECT tb_numprogg FROM tabnumg WHERE tb_numtipog = 'SX' AND tb_numserieg = 'Z9NUMG' AND tb_numcodlg = 7")
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(41, NTSCInt(dtt.Rows(0)!tb_numprogg))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbSalva_ContoInesistente_NonSalva()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__NUMG", "FRM__NUMG", host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleNumg, CLE__NUMG).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        NuovoNumeratore(frm, "Z9NOPE")
        Assert.Contains(lstMsg, Function(s) s.Contains("Z9NOPE"))
        Assert.Equal(0, oCld.OpenRecordset("SELECT tb_numprogg FROM tabnumg WHERE tb_numtipog = 'SX' AND tb_numserieg = 'Z9NOPE'").Rows.Count)
      Finally
        frm.dsNumg.RejectChanges()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A counter typed in the grid after Nuovo is saved when Nuovo is pressed again; the grid shows the table's rows, no empty ones piled up.</summary>
  <Fact>
  Public Sub TlbNuovo_NumeratoreDigitato_SalvatoSenzaRigheVuote()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__NUMG", "FRM__NUMG", host)
      Try
        frm.liTipo.SelectedValue = "SX"
        Application.DoEvents()
        frm.tlbNuovo.PerformClick()
        Dim grid As DataGridView = frm.grDati
        Dim nRiga As Integer = frm.grvDati.FocusedRowHandle
        Assert.True(ScriviCella(grid, nRiga, "tb_numserieg", "Z9NUMG"))
        Assert.True(ScriviCella(grid, nRiga, "tb_numcodlg", "7"))
        Assert.True(ScriviCella(grid, nRiga, "tb_numprogg", "41"))
        frm.tlbNuovo.PerformClick()
        Application.DoEvents()
        Dim dtt As DataTable = oCld.OpenRecordset("SELECT tb_numprogg FROM tabnumg WHERE tb_numtipog = 'SX' AND tb_numserieg = 'Z9NUMG' AND tb_numcodlg = 7")
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(41, NTSCInt(dtt.Rows(0)!tb_numprogg))
        Assert.Equal(DirectCast(frm.dcNumg, BindingSource).Count, grid.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
      Finally
        frm.dsNumg.RejectChanges()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>Another numbering picked in the list: the grid, bound anew to its counters, logs no error from its row handler.</summary>
  <Fact>
  Public Sub LiTipo_AltraNumerazione_NessunErrore()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__NUMG", "FRM__NUMG", host)
      Try
        Dim strLog As String = NTSCStr(frm.oApp.ErrorLogFile)
        Dim nPrima As Long = If(IO.File.Exists(strLog), New IO.FileInfo(strLog).Length, 0L)
        frm.liTipo.SelectedValue = "SX"
        Application.DoEvents()
        Assert.Equal("SX", frm.strTipoSelected)
        Assert.Equal(nPrima, If(IO.File.Exists(strLog), New IO.FileInfo(strLog).Length, 0L))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
