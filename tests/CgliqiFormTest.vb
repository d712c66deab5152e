Imports Xunit

''' <summary>
''' 220: the VAT settlement window FRMCGLIQI (BNCGLIQI) on CLECGLIQI (223) and CLDCGLIQI (015).
''' Its module (accounts) is not in the licence, so it is opened behind CLE__APP.CanExecute as
''' RunChild does next, and the settlement of each company behind its CanExecuteDitt: through the
''' window's own entity, with the arguments its print passes.
''' </summary>
Public Class CgliqiFormTest
  Private Const ANNO As Integer = 2037
  Private Const ATTI As Integer = 97

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO tabciva (tb_codciva, tb_desciva, tb_aliq, tb_tipiva, tb_inded, tb_codagr, tb_art73t, tb_nocalcint) VALUES (9722, 'IVA 22 TEST', 22, 0, 0, 0, '0', 'N')", CLE__APP.DBTIPO.DBAZI)
    oCld.ExecutePar("INSERT INTO tabatti (codditt, tb_codatti, tb_anno, tb_atmentri, tb_prorata, tb_ventilcorr, tb_agricsem, tb_beniusat, tb_aliqesen, tb_desatti) VALUES (@p0, @p1, @p2, 'M', 'N', 'N', 'N', 'N', 0, 'TEST')", CLE__APP.DBTIPO.DBAZI, Ditta, ATTI, ANNO)
    oCld.ExecutePar("INSERT INTO anaziva (codditt, ai_aanno, ai_codditcg, ai_pgulrir) VALUES (@p0, @p1, '', 0)", CLE__APP.DBTIPO.DBAZI, Ditta, ANNO)
    For Each strTipo As String In New String() {"A", "V"}
      oCld.ExecutePar("INSERT INTO tabduri (codditt, tb_anno, tb_ucodatti, tb_utipreg, tb_unumreg) VALUES (@p0, @p1, @p2, @p3, 97)", CLE__APP.DBTIPO.DBAZI, Ditta, ANNO, ATTI, strTipo)
    Next
    Return oCld
  End Function

  ''' <summary>A VAT movement of March on register 97 of strTipo: a sale (V) in credit, a purchase (A) in debit.</summary>
  Private Sub Movimento(ByVal oCld As CLD__BASE, ByVal nNumreg As Integer, ByVal strTipo As String, ByVal dImponib As Decimal, ByVal dIva As Decimal)
    oCld.ExecutePar("INSERT INTO moviva (codditt, mi_datreg, mi_numreg, mi_riga, mi_datreg3, mi_dtcomiva, mi_tregiva, mi_nregiva, mi_codiva, mi_aliqiva," &
                    " mi_indetr, mi_conto, mi_imponib, mi_importo, mi_integr, mi_tipoivaed, mi_causale) VALUES (@p0, @p1, @p2, 1, @p1, @p1, @p3, 97, 9722, 22, 0, 0, @p4, @p5, 'N', ' ', 0)",
                    CLE__APP.DBTIPO.DBAZI, Ditta, New Date(ANNO, 3, 15), nNumreg, strTipo, dImponib, dIva)
  End Sub

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM moviva WHERE codditt = @p0 AND mi_codiva = 9722", CLE__APP.DBTIPO.DBAZI, Ditta)
    oCld.ExecutePar("DELETE FROM liqiva WHERE codditt = @p0 AND li_codiva = 9722", CLE__APP.DBTIPO.DBAZI, Ditta)
    oCld.ExecutePar("DELETE FROM tablipe WHERE codditt = @p0 AND tb_lipeanno = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, ANNO)
    oCld.ExecutePar("DELETE FROM tabduri WHERE codditt = @p0 AND tb_anno = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, ANNO)
    oCld.ExecutePar("DELETE FROM tabatti WHERE codditt = @p0 AND tb_anno = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, ANNO)
    oCld.ExecutePar("DELETE FROM tabciva WHERE tb_codciva = 9722", CLE__APP.DBTIPO.DBAZI)
    oCld.ExecutePar("DELETE FROM anaziva WHERE codditt = @p0 AND ai_aanno = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, ANNO)
  End Sub

  ''' <summary>The window's settlement of March of ANNO, monthly, as its print runs it for the current company (type P: trial, or D: definitive).</summary>
  Private Function Liquida(ByVal frm As Object, ByVal strTipo As String, ByRef nRc As Integer) As Boolean
    Dim strDataLiqIni As String = "", strDataLiqFin As String = "", strTest As String = "", strReg As String = ""
    Dim nMese, nAnnoLiq, lCountLog As Integer
    Dim dVers As Decimal = 0, strVersData As String = "", strVersAzcr As String = "", lDipe As Integer = 0, lAzie As Integer = 0
    Dim oCle As CLECGLIQI = frm.oCleLiqi
    oCle.strDitta = Ditta
    oCle.lIILiqiva = frm.lIILiqiva
    oCle.lIITTProvent = frm.lIITTProvent
    oCle.lIITTIncsosp = frm.lIITTIncsosp
    oCle.LogWrite("START", False)
    Return oCle.CalcolaLiquidazione(strTipo, 3, IntSetDate("01/03/" & ANNO), IntSetDate("31/03/" & ANNO), "", "A", False, "R", strDataLiqIni, strDataLiqFin,
                                   nMese, nAnnoLiq, "M", False, "S", strTest, 0, dVers, strVersData, strVersAzcr, lDipe, lAzie,
                                   False, ANNO, False, "M", 0, strReg, False, False, True, False, nRc, lCountLog)
  End Function

  <Fact>
  Public Sub Liquidazione_VenditeEAcquisti_SaldoInTablipe()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMCGLIQI, host)
      Try
        Movimento(oCld, 1, "V", -1000, -220)
        Movimento(oCld, 2, "A", 500, 110)
        Dim nRc As Integer = -1
        Assert.True(Liquida(frm, "P", nRc))
        Assert.Equal(0, nRc)
        ' One settlement row for the code: sales and purchases with their VAT.
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT li_imponve, li_imposve, li_imponac, li_imposac FROM liqiva WHERE codditt = @p0 AND instid = @p1 AND li_codatti = @p2 AND li_codiva = 9722",
                                                    CLE__APP.DBTIPO.DBAZI, Ditta, CInt(frm.lIILiqiva), ATTI)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(1000D, NTSCDec(dtt.Rows(0)!li_imponve))
        Assert.Equal(220D, NTSCDec(dtt.Rows(0)!li_imposve))
        Assert.Equal(110D, NTSCDec(dtt.Rows(0)!li_imposac))
        ' The activity's row and the company's (activity 0): VAT due 220, deductible 110, to pay 110.
        dtt = oCld.OpenRecordsetPar("SELECT tb_lipecodatti, tb_totivadov, tb_totivaded, tb_ivadavers, tb_prodef FROM tablipe WHERE codditt = @p0 AND tb_lipeanno = @p1 AND tb_lipemese = 3 ORDER BY tb_lipecodatti",
                                    CLE__APP.DBTIPO.DBAZI, Ditta, ANNO)
        Assert.Equal(2, dtt.Rows.Count)
        Assert.Equal(0, NTSCInt(dtt.Rows(0)!tb_lipecodatti))
        Assert.Equal(220D, NTSCDec(dtt.Rows(0)!tb_totivadov))
        Assert.Equal(110D, NTSCDec(dtt.Rows(0)!tb_totivaded))
        Assert.Equal(110D, NTSCDec(dtt.Rows(0)!tb_ivadavers))
        Assert.Equal("P", NTSCStr(dtt.Rows(0)!tb_prodef))
        Assert.Equal(ATTI, NTSCInt(dtt.Rows(1)!tb_lipecodatti))
        Assert.Equal(110D, NTSCDec(dtt.Rows(1)!tb_ivadavers))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  Private Function Log(ByVal frm As Object) As String
    Return IO.File.ReadAllText(IO.Path.Combine(CStr(frm.oApp.Dir), "BSCGLIQI.log"))
  End Function

  <Fact>
  Public Sub Liquidazione_AnnoSenzaAttivita_SaltaLaDitta()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMCGLIQI, host)
      Try
        oCld.ExecutePar("DELETE FROM tabatti WHERE codditt = @p0 AND tb_anno = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, ANNO)
        Movimento(oCld, 1, "V", -1000, -220)
        Dim nRc As Integer = -1
        Assert.False(Liquida(frm, "P", nRc))
        Assert.Equal(1, nRc)
        Assert.Contains("non è stata trovata nessuna attività IVA dell'anno " & ANNO, Log(frm))
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT codditt FROM tablipe WHERE codditt = @p0 AND tb_lipeanno = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, ANNO).Rows.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub Liquidazione_GiaDefinitiva_NonRielabora()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMCGLIQI, host)
      Try
        oCld.ExecutePar("INSERT INTO tablipe (codditt, tb_lipeanno, tb_lipemese, tb_lipecodatti, tb_lpmentri, tb_prodef, tb_ivadavers) VALUES (@p0, @p1, 3, 0, 'M', 'D', 77)",
                        CLE__APP.DBTIPO.DBAZI, Ditta, ANNO)
        Movimento(oCld, 1, "V", -1000, -220)
        Dim nRc As Integer = -1
        Assert.False(Liquida(frm, "D", nRc))
        Assert.Equal(1, nRc)
        Assert.Contains("già stata stampata in definitivo", Log(frm))
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT tb_ivadavers FROM tablipe WHERE codditt = @p0 AND tb_lipeanno = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, ANNO)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(77D, NTSCDec(dtt.Rows(0)!tb_ivadavers))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>The window's own print (to screen, trial): without the accounts module in the licence each company is refused by CanExecuteDitt, so nothing is computed.</summary>
  <Fact>
  Public Sub TlbStampaVideo_SenzaLicenza_NessunaLiquidazione()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMCGLIQI, host)
      Try
        Movimento(oCld, 1, "V", -1000, -220)
        frm.edAnno.Text = ANNO.ToString
        frm.cbPeriodicita.SelectedValue = "M"
        frm.cbPeriodo.SelectedValue = "3"
        frm.cbTipostampa.SelectedValue = "P"
        Assert.False(frm.CanExecuteDitt(Ditta, False))
        frm.Stampa(0, False) ' what its "Stampa a video" button runs
        Application.DoEvents()
        Dim strLog As String = Log(frm)
        Assert.Contains("Operazione terminata", strLog)
        Assert.DoesNotContain("Elaborazione ditta", strLog)
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT codditt FROM tablipe WHERE codditt = @p0 AND tb_lipeanno = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, ANNO).Rows.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>The window opens on the company's monthly settlement (the combo's first item) with the list of the months, not the quarters',
  ''' reading the company's accounting data (anaditac of db/rows.sql) without a message.</summary>
  <Fact>
  Public Sub Apertura_PeriodicitaMensile_ElencoDeiMesi()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMCGLIQI, host)
      Try
        Assert.Equal("M", NTSCStr(frm.cbPeriodicita.SelectedValue))
        Assert.True(frm.cbPeriodo.Visible)
        Assert.False(frm.cbPeriodoT.Visible)
        Assert.Empty(op.lstTesti)
      Finally
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub
End Class
