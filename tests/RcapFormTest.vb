Imports Xunit

''' <summary>
''' 118: the rebuild of the warehouse progressives FRMMGRCAP (BNMGRCAP) on CLEMGRCAP (417) and
''' CLDMGRCAP (418). Its modules (Moduli 38, ModuliExt 6144) are not in the licence, so
''' CLE__APP.CanExecute stops RunChild; the tests open it behind that check, created and Init'ed as
''' RunChild does next. They work on a company of their own (the rebuild replaces a company's artpro).
''' </summary>
Public Class RcapFormTest
  Private Const DittaRcap As String = "ZZRCAP"

  Private Function ApriRcap(ByRef host As Form) As Object
    Dim oApp As CLE__APP = NuovaApp()
    oApp.Batch = False
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Dim frm As New FRMMGRCAP
    Assert.True(frm.Init(oMenu, Nothing, DittaRcap))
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

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    For Each strTab As String In New String() {"movmag", "testmag", "keymag", "artpro", "artdef", "tabanaz", "movord", "testord", "keyord"}
      oCld.ExecutePar("DELETE FROM " & strTab & " WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, DittaRcap)
    Next
    oCld.Execute("DELETE FROM tabcaum WHERE tb_codcaum IN (9801, 9802)")
  End Sub

  ''' <summary>A document of date strData with one line of article ZZRCAP1, warehouse 1: reason, quantity, value.</summary>
  Private Sub Movimento(ByVal oCld As CLD__BASE, ByVal nDoc As Integer, ByVal strData As String, ByVal nCausale As Integer, ByVal dQuant As Decimal, ByVal dValore As Decimal)
    oCld.ExecutePar("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc) VALUES (@p0, 'Z', 2091, ' ', @p1, @p2)", CLE__APP.DBTIPO.DBAZI, DittaRcap, nDoc, strData)
    oCld.ExecutePar("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_magaz, mm_fase, mm_causale, mm_quant, mm_valore)" & _
                 " VALUES (@p0, 'Z', 2091, ' ', @p1, 1, 'ZZRCAP1', 1, 0, @p2, @p3, @p4)", CLE__APP.DBTIPO.DBAZI, DittaRcap, nDoc, nCausale, dQuant, dValore)
  End Sub

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO tabanaz (codditt, tb_escomp, tb_dtulap) VALUES (@p0, 2091, '2091-01-31')", CLE__APP.DBTIPO.DBAZI, DittaRcap)
    oCld.Execute("INSERT INTO tabcaum (tb_codcaum, tb_descaum, tb_esist, tb_carfor, tb_vcarfor, tb_scacli, tb_vscacli) VALUES (9801, 'Carico da fornitore', 1, 1, 1, 0, 0)")
    oCld.Execute("INSERT INTO tabcaum (tb_codcaum, tb_descaum, tb_esist, tb_carfor, tb_vcarfor, tb_scacli, tb_vscacli) VALUES (9802, 'Scarico a cliente', -1, 0, 0, 1, 1)")
    ' The definitive progressives up to 31/01/2091.
    oCld.ExecutePar("INSERT INTO artdef (codditt, ad_codart, ad_magaz, ad_fase, ad_esist, ad_carfor, ad_vcarfor) VALUES (@p0, 'ZZRCAP1', 1, 0, 5, 5, 50)", CLE__APP.DBTIPO.DBAZI, DittaRcap)
    Movimento(oCld, 1, "2091-02-10", 9801, 10D, 100D)
    ' Dated before the last definitive update: already in artdef.
    Movimento(oCld, 2, "2091-01-15", 9801, 7D, 70D)
    Movimento(oCld, 3, "2091-03-01", 9802, 4D, 48D)
    Return oCld
  End Function

  <Fact>
  Public Sub TlbElabora_ProgressiviRicostruiti()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriRcap(host)
      Try
        frm.ckRicreakeymag.Checked = True
        frm.tlbElabora.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT ap_esist, ap_carfor, ap_vcarfor, ap_scacli, ap_vscacli FROM artpro WHERE codditt = @p0 AND ap_codart = 'ZZRCAP1' AND ap_magaz = 1 AND ap_fase = 0", CLE__APP.DBTIPO.DBAZI, DittaRcap)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(11D, NTSCDec(dtt.Rows(0)!ap_esist))
        Assert.Equal(15D, NTSCDec(dtt.Rows(0)!ap_carfor))
        Assert.Equal(150D, NTSCDec(dtt.Rows(0)!ap_vcarfor))
        Assert.Equal(4D, NTSCDec(dtt.Rows(0)!ap_scacli))
        Assert.Equal(48D, NTSCDec(dtt.Rows(0)!ap_vscacli))
        Assert.Equal(3, oCld.OpenRecordsetPar("SELECT km_numdoc FROM keymag WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, DittaRcap).Rows.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbElabora_CausaleInesistente_NonScrive()
    Dim oCld As CLD__BASE = Dati()
    Movimento(oCld, 4, "2091-03-05", 9899, 1D, 1D)
    oCld.ExecutePar("INSERT INTO artpro (codditt, ap_codart, ap_magaz, ap_fase, ap_esist) VALUES (@p0, 'ZZRCAP1', 1, 0, 99)", CLE__APP.DBTIPO.DBAZI, DittaRcap)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriRcap(host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleRcap, CLEMGRCAP).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        frm.tlbElabora.PerformClick()
        Assert.Contains(lstMsg, Function(s) s.Contains("9899"))
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT ap_esist FROM artpro WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, DittaRcap)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(99D, NTSCDec(dtt.Rows(0)!ap_esist))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>An order of kind strTipork with one row of article strCodart, warehouse 1: quantity, delivered, value, fulfilled flag.</summary>
  Private Sub Ordine(ByVal oCld As CLD__BASE, ByVal strTipork As String, ByVal nNum As Integer, ByVal strCodart As String, ByVal dQuant As Decimal,
                     ByVal dEvasa As Decimal, ByVal dValore As Decimal, ByVal strFlevas As String)
    oCld.ExecutePar("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto) VALUES (@p0, @p1, 2091, ' ', @p2, 0)", CLE__APP.DBTIPO.DBAZI, DittaRcap, strTipork, nNum)
    oCld.ExecutePar("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_magaz, mo_fase, mo_quant, mo_quaeva, mo_valore, mo_flevas)" & _
                 " VALUES (@p0, @p1, 2091, ' ', @p2, 1, @p3, 1, 0, @p4, @p5, " &
                 "@p6, @p7)", CLE__APP.DBTIPO.DBAZI, DittaRcap, strTipork, nNum, strCodart, dQuant, dEvasa, dValore, strFlevas)
  End Sub

  ''' <summary>
  ''' The order progressives come from the open order rows, residual quantity and value: ordered (O, H),
  ''' committed (R, Y), booked (V), to order ($); a fulfilled row counts for nothing; an article with
  ''' orders only gets its row; keyord is made again as the order's save writes it (586 CLDORGSOR), every row with
  ''' the factor 1 of an open row ordered or committed, else 0, which the first commit and the availability multiply by.
  ''' </summary>
  <Fact>
  Public Sub TlbElabora_ProgressiviOrdiniDaiMovimenti()
    Dim oCld As CLD__BASE = Dati()
    Ordine(oCld, "O", 1, "ZZRCAP1", 10D, 4D, 200D, "C")
    Ordine(oCld, "H", 2, "ZZRCAP1", 2D, 0D, 20D, "C")
    Ordine(oCld, "O", 3, "ZZRCAP1", 9D, 0D, 90D, "S")
    Ordine(oCld, "R", 4, "ZZRCAP1", 3D, 0D, 30D, "C")
    Ordine(oCld, "V", 5, "ZZRCAP1", 2D, 0D, 20D, "C")
    Ordine(oCld, "$", 6, "ZZRCAP2", 5D, 0D, 50D, "C")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriRcap(host)
      Try
        frm.ckRicreakeymag.Checked = True
        frm.tlbElabora.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT ap_codart, ap_esist, ap_ordin, ap_vordin, ap_impeg, ap_prenot, ap_daordi, ap_vdaordi FROM artpro WHERE codditt = @p0 ORDER BY ap_codart", CLE__APP.DBTIPO.DBAZI, DittaRcap)
        Assert.Equal(2, dtt.Rows.Count)
        Assert.Equal(11D, NTSCDec(dtt.Rows(0)!ap_esist))
        Assert.Equal(8D, NTSCDec(dtt.Rows(0)!ap_ordin))
        Assert.Equal(140D, NTSCDec(dtt.Rows(0)!ap_vordin))
        Assert.Equal(3D, NTSCDec(dtt.Rows(0)!ap_impeg))
        Assert.Equal(2D, NTSCDec(dtt.Rows(0)!ap_prenot))
        Assert.Equal("ZZRCAP2", NTSCStr(dtt.Rows(1)!ap_codart))
        Assert.Equal(5D, NTSCDec(dtt.Rows(1)!ap_daordi))
        Assert.Equal(50D, NTSCDec(dtt.Rows(1)!ap_vdaordi))
        dtt = oCld.OpenRecordsetPar("SELECT ko_tipork, ko_numord, ko_ordin, ko_impeg FROM keyord WHERE codditt = @p0 ORDER BY ko_numord", CLE__APP.DBTIPO.DBAZI, DittaRcap)
        Assert.Equal("O1:1/0 H2:1/0 O3:0/0 R4:0/1 V5:0/0 $6:0/0", String.Join(" ", dtt.Rows.Cast(Of DataRow).Select(Function(r) NTSCStr(r!ko_tipork) & NTSCInt(r!ko_numord) & ":" & NTSCInt(r!ko_ordin) & "/" & NTSCInt(r!ko_impeg))))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
