Imports Xunit

''' <summary>
''' 192: the due-dates window FRMCGSCAD (BNCGSCAD) on CLECGSCAD (162) and CLDCGSCAD (590). Its
''' modules are not in the licence, so it is opened behind CanExecute (ApriDietroLicenza).
''' </summary>
Public Class ScadFormTest
  Private Const Conto As Integer = 99192001

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.Execute("INSERT INTO anagra (codditt, an_conto, an_descr1, an_tipo) VALUES ('DEMO', " & Conto & ", 'Cliente scadenze 192', 'C')")
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DELETE FROM scaden WHERE codditt = 'DEMO' AND sc_conto = " & Conto)
    oCld.Execute("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = " & Conto)
  End Sub

  ''' <summary>A new row in the grid (Nuovo, then a row) with its key, date, type and amount.</summary>
  Private Function NuovaRiga(ByVal frm As Object, ByVal nNumpar As Integer, ByVal nRata As Integer, ByVal dImporto As Decimal) As DataRowView
    frm.tlbRecNuovo.PerformClick()
    Dim drv As DataRowView = DirectCast(frm.dcScad.Current, DataRowView)
    drv("sc_conto") = Conto
    drv("sc_annpar") = 2031
    drv("sc_alfpar") = "Z"
    drv("sc_numpar") = nNumpar
    drv("sc_numrata") = nRata
    drv("sc_datsca") = New Date(2031, 3, 31)
    drv("sc_darave") = "D"
    drv("sc_importo") = dImporto
    drv("sc_importoda") = dImporto
    drv.EndEdit()
    Return drv
  End Function

  Private Function Messaggi(ByVal frm As Object) As List(Of String)
    Dim lst As New List(Of String)
    AddHandler DirectCast(frm.oCleScad, CLECGSCAD).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lst.Add(e.Message)
    Return lst
  End Function

  <Fact>
  Public Sub TlbRecSalva_NuovaScadenza_EInScaden()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMCGSCAD, host)
      Try
        frm.tlbNuovo.PerformClick()
        NuovaRiga(frm, 7, 1, 1250D)
        frm.tlbRecSalva.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordset("SELECT * FROM scaden WHERE codditt = 'DEMO' AND sc_conto = " & Conto)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(7, NTSCInt(dtt.Rows(0)!sc_numpar))
        Assert.Equal(1250D, NTSCDec(dtt.Rows(0)!sc_importo))
        ' The entity's defaults of a new row: payment type 3 (direct remittance), not integrative, the operator.
        Assert.Equal(3, NTSCInt(dtt.Rows(0)!sc_tippaga))
        Assert.Equal("N", NTSCStr(dtt.Rows(0)!sc_integr))
        Assert.Equal("admin", NTSCStr(dtt.Rows(0)!sc_opnome))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbJoinScad_DueRateSelezionate_UnaSolaConLaSomma()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMCGSCAD, host)
      Try
        frm.tlbNuovo.PerformClick()
        NuovaRiga(frm, 8, 1, 100D)
        NuovaRiga(frm, 8, 2, 150D)
        frm.tlbRecSalva.PerformClick()
        frm.tlbRigheSel.PerformClick()
        Assert.Equal(250D, NTSCDec(frm.edTotSel.Text))
        frm.tlbJoinScad.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordset("SELECT sc_numrata, sc_importo FROM scaden WHERE codditt = 'DEMO' AND sc_conto = " & Conto)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(1, NTSCInt(dtt.Rows(0)!sc_numrata))
        Assert.Equal(250D, NTSCDec(dtt.Rows(0)!sc_importo))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbRecSalva_RataZero_NonSalva()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMCGSCAD, host)
      Try
        Dim lst As List(Of String) = Messaggi(frm)
        frm.tlbNuovo.PerformClick()
        NuovaRiga(frm, 9, 0, 10D)
        frm.tlbRecSalva.PerformClick()
        Assert.Contains(lst, Function(s) s.Contains("numero di rata è obbligatorio"))
        Assert.Equal(0, oCld.OpenRecordset("SELECT sc_numrata FROM scaden WHERE codditt = 'DEMO' AND sc_conto = " & Conto).Rows.Count)
      Finally
        frm.dsScad.RejectChanges()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbRecSalva_ScadenzaGiaEsistente_NonSalva()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("INSERT INTO scaden (codditt, sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, sc_integr, sc_importo) VALUES ('DEMO', " & Conto & ", 2031, 'Z', 10, 1, 'N', 5)")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMCGSCAD, host)
      Try
        Dim lst As List(Of String) = Messaggi(frm)
        frm.tlbNuovo.PerformClick()
        NuovaRiga(frm, 10, 1, 20D)
        frm.tlbRecSalva.PerformClick()
        Assert.Contains(lst, Function(s) s.Contains("Esiste già una scadenza"))
        Dim dtt As DataTable = oCld.OpenRecordset("SELECT sc_importo FROM scaden WHERE codditt = 'DEMO' AND sc_conto = " & Conto)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(5D, NTSCDec(dtt.Rows(0)!sc_importo))
      Finally
        frm.dsScad.RejectChanges()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub Vias_CmdOk_SenzaAbi_NonConferma()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMCGVIAS, host)
      Try
        frm.edCab.Text = "1234"
        frm.cmdOk.PerformClick()
        Assert.False(frm.bOk)
        Assert.NotEmpty(op.lstRisposte)
      Finally
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub
  ''' <summary>The grid, bound while the window had nothing open (disabled), takes input in its cells once Nuovo enables it.</summary>
  <Fact>
  Public Sub TlbNuovo_GrigliaLegataDisabilitata_CelleScrivibili()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMCGSCAD, host)
      Try
        frm.tlbNuovo.PerformClick()
        frm.tlbRecNuovo.PerformClick()
        Dim grid As DataGridView = frm.grScad
        Dim nRiga As Integer = frm.grvScad.FocusedRowHandle
        Assert.True(ScriviCella(grid, nRiga, "sc_numpar", "12"))
        Assert.Equal(12, NTSCInt(DirectCast(frm.dcScad.Current, DataRowView)("sc_numpar")))
      Finally
        frm.dsScad.RejectChanges()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
