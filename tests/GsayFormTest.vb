Imports Xunit

''' <summary>
''' 200: the definitive article progressives over all warehouses by phase, FRMMGGSAY (BNMGGSAY), on
''' CLEMGGSAY (437) and CLDMGGSAY (436), table artdefx. Its module (Moduli 32, ModuliExt 4096) is not
''' in the licence, so CLE__APP.CanExecute stops RunChild; the tests open the form behind that check,
''' created and Init'ed as RunChild does next, inside a panel of a host window.
''' </summary>
Public Class GsayFormTest
  Private Function Apri(ByRef host As Form) As Object
    Dim oApp As CLE__APP = NuovaApp()
    oApp.Batch = False
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Dim frm As New FRMMGGSAY
    Assert.True(frm.Init(oMenu, Nothing, Ditta))
    host = New Form
    Dim pn As New Panel With {.Dock = DockStyle.Fill}
    host.Controls.Add(pn)
    host.Show()
    frm.TopLevel = False
    frm.FormBorderStyle = FormBorderStyle.None
    frm.Dock = DockStyle.Fill
    pn.Controls.Add(frm)
    frm.Show()
    Application.DoEvents()
    Return frm
  End Function

  ''' <summary>Article ZZGSAY1 and its progressive in warehouse 9861 (artdef).</summary>
  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.Execute("INSERT INTO artico (codditt, ar_codart, ar_descr) VALUES ('DEMO', 'ZZGSAY1', 'Dado inox M6')")
    oCld.Execute("INSERT INTO artdef (codditt, ad_codart, ad_magaz, ad_fase, ad_giaini, ad_esist) VALUES ('DEMO', 'ZZGSAY1', 9861, 0, 40, 40)")
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DELETE FROM artdefx WHERE codditt = 'DEMO' AND adx_codart = 'ZZGSAY1'")
    oCld.Execute("DELETE FROM artdef WHERE codditt = 'DEMO' AND ad_codart = 'ZZGSAY1'")
    oCld.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = 'ZZGSAY1'")
  End Sub

  ''' <summary>A new progressive from the toolbar (the box ctlEntrato, if any, entered and left for the article's), with article strCodart and its quantities, then Salva; returns the entity's messages.</summary>
  Private Function NuovoESalva(ByVal frm As Object, ByVal strCodart As String, Optional ByVal ctlEntrato As Control = Nothing) As List(Of String)
    Dim lstMsg As New List(Of String)
    AddHandler DirectCast(frm.oCleGsay, CLEMGGSAY).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
    frm.tlbNuovo.PerformClick()
    If ctlEntrato IsNot Nothing Then
      ctlEntrato.Focus()
      frm.edAdx_codart.Focus()
      Application.DoEvents()
      Assert.True(frm.edAdx_codart.Focused)
    End If
    Dim drv As DataRowView = DirectCast(frm.dcGsay.Current, DataRowView)
    If strCodart <> "" Then drv("adx_codart") = strCodart
    drv("adx_fase") = 0
    drv("adx_giaini") = 40
    drv("adx_esist") = 28
    drv("adx_valesi") = 56
    drv.EndEdit()
    If strCodart <> "" Then Assert.Equal("Dado inox M6", NTSCStr(drv("xx_codart")))
    frm.tlbSalva.PerformClick()
    Application.DoEvents()
    Return lstMsg
  End Function

  <Fact>
  Public Sub TlbSalva_NuovoProgressivo_EInArtdefx()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        NuovoESalva(frm, "ZZGSAY1")
        Dim dtt As DataTable = oCld.OpenRecordset("SELECT adx_giaini, adx_esist, adx_valesi FROM artdefx WHERE codditt = 'DEMO' AND adx_codart = 'ZZGSAY1' AND adx_fase = 0")
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(28D, NTSCDec(dtt.Rows(0)!adx_esist))
        Assert.Equal(56D, NTSCDec(dtt.Rows(0)!adx_valesi))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbSalva_SenzaArticolo_NonSalva()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim lstMsg As List(Of String) = NuovoESalva(frm, "")
        Assert.Contains(lstMsg, Function(s) s.Contains("Codice articolo obbligatorio"))
        Assert.Equal(0, oCld.OpenRecordset("SELECT adx_codart FROM artdefx WHERE codditt = 'DEMO' AND (adx_codart = '' OR adx_codart IS NULL)").Rows.Count)
        frm.dsGsay.RejectChanges()
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbSalva_ProgressivoGiaEsistente_NonSalva()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("INSERT INTO artdefx (codditt, adx_codart, adx_fase, adx_esist) VALUES ('DEMO', 'ZZGSAY1', 0, 5)")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim lstMsg As List(Of String) = NuovoESalva(frm, "ZZGSAY1")
        Assert.Contains(lstMsg, Function(s) s.Contains("già esistente"))
        Assert.Equal(5D, NTSCDec(oCld.OpenRecordset("SELECT adx_esist FROM artdefx WHERE codditt = 'DEMO' AND adx_codart = 'ZZGSAY1'").Rows(0)!adx_esist))
        frm.dsGsay.RejectChanges()
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' After Nuovo the empty required "Data ultimo carico" entered and left held the focus ("Data
  ''' obbligatoria", its blank put back); now the article's box takes it and the progressive saves with no date. A date
  ''' box that had a date and is emptied gets it back.
  ''' </summary>
  <Fact>
  Public Sub DataObbligatoriaVuota_Lasciata_SalvaSenzaData()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        NuovoESalva(frm, "ZZGSAY1", frm.edAdx_dtulcar)
        Assert.True(IsDBNull(oCld.OpenRecordsetPar("SELECT adx_dtulcar FROM artdefx WHERE codditt = @p0 AND adx_codart = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, "ZZGSAY1").Rows(0)!adx_dtulcar))
        frm.edAdx_dtulsca.Text = "05/03/2026"
        frm.edAdx_dtulsca.Focus()
        frm.edAdx_dtulsca.Text = ""
        frm.edAdx_esist.Focus()
        Assert.Equal("05/03/2026", frm.edAdx_dtulsca.Text)
        Assert.Contains(op.lstTesti, Function(s) s.Contains("Data obbligatoria"))
        frm.dsGsay.RejectChanges()
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A progressive saved with its "Data ultimo carico", the focus left in that box, Nuovo: the new record's box is empty, with no message.</summary>
  <Fact>
  Public Sub Nuovo_FocusNellaData_NuovoSenzaData()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        NuovoESalva(frm, "ZZGSAY1")
        frm.edAdx_dtulcar.Focus()
        frm.edAdx_dtulcar.Text = "15/03/2026"
        frm.tlbSalva.PerformClick()
        frm.tlbNuovo.PerformClick()
        Application.DoEvents()
        Assert.Equal(#3/15/2026#, oCld.OpenRecordsetPar("SELECT adx_dtulcar FROM artdefx WHERE codditt = @p0 AND adx_codart = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, "ZZGSAY1").Rows(0)!adx_dtulcar)
        Assert.DoesNotContain(op.lstTesti, Function(s) s.Contains("Data obbligatoria"))
        Assert.Equal("", frm.edAdx_dtulcar.Text)
        Assert.True(IsDBNull(DirectCast(frm.dcGsay.Current, DataRowView)("adx_dtulcar")))
        frm.dsGsay.RejectChanges()
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
