Imports Xunit

''' <summary>
''' 085: the definitive article progressives by warehouse and phase, FRMMGGSAD and FRMMGGSAD_F
''' (BNMGGSAD), on CLEMGGSAD (406) and CLDMGGSAD (405), table artdef. Their module (Moduli 32,
''' ModuliExt 4096) is not in the licence, so CLE__APP.CanExecute stops RunChild; the tests open the
''' forms behind that check, created and Init'ed as RunChild does next, inside a panel of a host window.
''' </summary>
Public Class GsadFormTest
  Private Function Apri(ByVal frm As Object, ByRef host As Form) As Object
    Return ApriDietroLicenza(frm, host)
  End Function

  ''' <summary>A toolbar button of the form (FRMMGGSAD declares some of them Friend, out of late binding's reach).</summary>
  Private Function Pulsante(ByVal frm As Object, ByVal strNome As String) As Object
    Return frm.GetType.GetProperty(strNome, Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm, Nothing)
  End Function

  ''' <summary>Two articles, two warehouses, and the opening progressive of article ZZGSAD1 in warehouse 9851.</summary>
  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.Execute("INSERT INTO artico (codditt, ar_codart, ar_descr) VALUES ('DEMO', 'ZZGSAD1', 'Vite inox M6')")
    oCld.Execute("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES ('DEMO', 9851, 'Magazzino sede'), ('DEMO', 9852, 'Deposito nord')")
    oCld.Execute("INSERT INTO artdef (codditt, ad_codart, ad_magaz, ad_fase, ad_giaini, ad_esist) VALUES ('DEMO', 'ZZGSAD1', 9851, 0, 40, 40)")
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DELETE FROM artdef WHERE codditt = 'DEMO' AND ad_codart = 'ZZGSAD1'")
    oCld.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = 'ZZGSAD1'")
    oCld.Execute("DELETE FROM tabmaga WHERE codditt = 'DEMO' AND tb_codmaga IN (9851, 9852)")
  End Sub

  ''' <summary>A new progressive from the toolbar: article, warehouse, then the quantities the row is given.</summary>
  Private Function NuovoProgressivo(ByVal frm As Object, ByVal nMagaz As Integer) As DataRowView
    Pulsante(frm, "tlbNuovo").PerformClick()
    Dim drv As DataRowView = DirectCast(frm.dcGsad.Current, DataRowView)
    drv("ad_codart") = "ZZGSAD1"
    drv("ad_magaz") = nMagaz
    drv("ad_tipval") = "C"
    drv("ad_giaini") = 10
    drv("ad_carfor") = 25
    drv("ad_scacli") = 7
    drv("ad_esist") = 28
    drv("ad_valesi") = 56
    drv.EndEdit()
    Return drv
  End Function

  <Fact>
  Public Sub TlbSalva_NuovoProgressivo_EInArtdefConLeDescrizioni()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(New FRMMGGSAD, host)
      Try
        Dim drv As DataRowView = NuovoProgressivo(frm, 9852)
        ' The codes typed bring their descriptions (the labels beside them).
        Assert.Equal("Vite inox M6", NTSCStr(drv("xx_codart")))
        Assert.Equal("Deposito nord", NTSCStr(drv("xx_magaz")))
        Pulsante(frm, "tlbSalva").PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordset("SELECT ad_giaini, ad_carfor, ad_scacli, ad_esist, ad_valesi FROM artdef WHERE codditt = 'DEMO' AND ad_codart = 'ZZGSAD1' AND ad_magaz = 9852 AND ad_fase = 0")
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(28D, NTSCDec(dtt.Rows(0)!ad_esist))
        Assert.Equal(25D, NTSCDec(dtt.Rows(0)!ad_carfor))
        Assert.Equal(56D, NTSCDec(dtt.Rows(0)!ad_valesi))
        ' Saved, the key of the row can no longer be changed.
        Assert.False(frm.edAd_magaz.Enabled)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub MagazzinoInesistente_RifiutatoENonSalvato()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(New FRMMGGSAD, host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleGsad, CLEMGGSAD).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        NuovoProgressivo(frm, 9859)
        Assert.Contains("Codice magazzino inesistente", lstMsg)
        Pulsante(frm, "tlbSalva").PerformClick()
        Assert.Contains("Codice magazzino obbligatorio.", lstMsg)
        Assert.Equal(1, oCld.OpenRecordset("SELECT ad_magaz FROM artdef WHERE codditt = 'DEMO' AND ad_codart = 'ZZGSAD1'").Rows.Count)
      Finally
        frm.dsGsad.RejectChanges()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>FRMMGGSAD_F (no phases): a second progressive of the same article and warehouse is refused.</summary>
  <Fact>
  Public Sub FormF_ProgressivoGiaEsistente_NonSalvato()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(New FRMMGGSAD_F, host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleGsad, CLEMGGSAD).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        NuovoProgressivo(frm, 9851)
        Pulsante(frm, "tlbSalva").PerformClick()
        Assert.Contains(lstMsg, Function(s) s.Contains("già esistente"))
        Dim dtt As DataTable = oCld.OpenRecordset("SELECT ad_esist FROM artdef WHERE codditt = 'DEMO' AND ad_codart = 'ZZGSAD1'")
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(40D, NTSCDec(dtt.Rows(0)!ad_esist))
      Finally
        frm.dsGsad.RejectChanges()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
