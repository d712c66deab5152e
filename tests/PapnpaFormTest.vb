Imports Xunit

''' <summary>
''' 158: the posting of the professional-billing documents FRMPAPNPA (BNPAPNPA, C#) on CLEVEPNFA
''' (515) and CLDVEPNFA (172). Its module (extended mask 128) is not in the demo licence, so it is
''' opened behind CLE__APP.CanExecute as RunChild does next: the selected types of the year are posted
''' from the toolbar (Elabora) and the others left alone; an empty entry date posts each document on its own
''' date, and a document whose type has no posting causal is left out with the reason in the run's log.
''' </summary>
Public Class PapnpaFormTest
  Private Const Anno As Integer = 2093
  Private Const Serie As String = "Q"

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.Execute("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_codcauc) VALUES ('DEMO', 9158, 9158)")
    oCld.Execute("INSERT INTO tabcauc (tb_codcauc, tb_descauc, tb_contiva) VALUES (9158, 'Parcella di prova', 9158003)")
    oCld.Execute("INSERT INTO tabcove (codditt, tb_codcove, tb_concove) VALUES ('DEMO', 9158, 9158002)")
    oCld.ExecutePar("INSERT INTO tabesco (codditt, tb_codesco, tb_desesco) VALUES ('DEMO', @p0, @p1)", CLE__APP.DBTIPO.DBAZI, Anno, "Esercizio " & Anno)
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM prinot WHERE codditt = 'DEMO' AND pn_tmanno = @p0", CLE__APP.DBTIPO.DBAZI, Anno)
    oCld.ExecutePar("DELETE FROM testmag WHERE codditt = 'DEMO' AND tm_anno = @p0 AND tm_serie = @p1", CLE__APP.DBTIPO.DBAZI, Anno, Serie)
    oCld.ExecutePar("DELETE FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = 'PN' AND tb_numcodl = @p0", CLE__APP.DBTIPO.DBAZI, Anno)
    oCld.Execute("DELETE FROM tabtpbf WHERE codditt = 'DEMO' AND tb_codtpbf IN (9158, 9159)")
    oCld.Execute("DELETE FROM tabcauc WHERE tb_codcauc = 9158")
    oCld.Execute("DELETE FROM tabcove WHERE codditt = 'DEMO' AND tb_codcove = 9158")
    oCld.ExecutePar("DELETE FROM tabesco WHERE codditt = 'DEMO' AND tb_codesco = @p0", CLE__APP.DBTIPO.DBAZI, Anno)
    oCld.Execute("DELETE FROM moviva WHERE codditt = 'DEMO' AND mi_codiva = 9158")
    oCld.Execute("DELETE FROM scaden WHERE codditt = 'DEMO' AND sc_conto = 9158001")
    oCld.Execute("DELETE FROM tabcauc WHERE tb_codcauc = 9159")
    oCld.Execute("DELETE FROM tabpaga WHERE tb_codpaga IN (9158, 9159)")
    oCld.Execute("DELETE FROM tabciva WHERE tb_codciva = 9158")
    oCld.Execute("DELETE FROM liqiva WHERE codditt = 'DEMO' AND li_codiva = 9158")
    For Each strTab As String In New String() {"tablipe WHERE codditt = 'DEMO' AND tb_lipeanno", "tabduri WHERE codditt = 'DEMO' AND tb_anno", "tabatti WHERE codditt = 'DEMO' AND tb_anno", "anaziva WHERE codditt = 'DEMO' AND ai_aanno"}
      oCld.ExecutePar("DELETE FROM " & strTab & " = @p0", CLE__APP.DBTIPO.DBAZI, Anno)
    Next
  End Sub

  ''' <summary>VAT code 9158 at 22% on the documents, the causal's sales register 58 and its activity 58 of the year, for the settlement.</summary>
  Private Sub Iva(ByVal oCld As CLD__BASE)
    oCld.Execute("INSERT INTO tabciva (tb_codciva, tb_desciva, tb_aliq, tb_tipiva, tb_inded, tb_codagr, tb_art73t, tb_nocalcint) VALUES (9158, 'IVA 22 PNPA', 22, 0, 0, 0, '0', 'N')")
    oCld.Execute("UPDATE tabcauc SET tb_tipreg = 'V', tb_numregi = 58 WHERE tb_codcauc = 9158")
    oCld.ExecutePar("UPDATE testmag SET tm_codiva_1 = 9158 WHERE codditt = 'DEMO' AND tm_anno = @p0 AND tm_serie = @p1", CLE__APP.DBTIPO.DBAZI, Anno, Serie)
    oCld.ExecutePar("INSERT INTO tabatti (codditt, tb_codatti, tb_anno, tb_atmentri, tb_prorata, tb_ventilcorr, tb_agricsem, tb_beniusat, tb_aliqesen, tb_desatti) VALUES ('DEMO', 58, @p0, 'M', 'N', 'N', 'N', 'N', 0, 'PNPA')", CLE__APP.DBTIPO.DBAZI, Anno)
    oCld.ExecutePar("INSERT INTO anaziva (codditt, ai_aanno, ai_codditcg, ai_pgulrir) VALUES ('DEMO', @p0, '', 0)", CLE__APP.DBTIPO.DBAZI, Anno)
    For Each strTipo As String In New String() {"A", "V"}
      oCld.ExecutePar("INSERT INTO tabduri (codditt, tb_anno, tb_ucodatti, tb_utipreg, tb_unumreg) VALUES ('DEMO', @p0, 58, @p1, 58)", CLE__APP.DBTIPO.DBAZI, Anno, strTipo)
    Next
  End Sub

  Private Sub Documento(ByVal oCld As CLD__BASE, ByVal strTipork As String, ByVal lNumdoc As Integer, ByVal nTipobf As Integer)
    oCld.ExecutePar("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc, tm_conto, tm_tipobf, tm_controp, tm_imponib_1, tm_imposta_1, tm_totdoc)" &
                 " VALUES ('DEMO', @p0, @p1, @p2, @p3, @p4, 9158001, @p5, 9158, 200, 44, 244)", CLE__APP.DBTIPO.DBAZI, strTipork, Anno, Serie, lNumdoc, New Date(Anno, 3, 10), nTipobf)
  End Sub

  ''' <summary>Fills the selection as the user does: invoices and fee notices of the year, series Q, entry date strDatreg.</summary>
  Private Sub Selezione(ByVal frm As Object, ByVal strDatreg As String)
    frm.ckTipork1.Checked = True
    frm.ckTipork2.Checked = False
    frm.ckTipork3.Checked = True
    frm.ckTipork4.Checked = False
    frm.ckTipork5.Checked = False
    frm.edAnnodoc.Text = Anno.ToString
    frm.edDatdocDa.Text = New Date(Anno, 1, 1).ToShortDateString
    frm.edDatdocA.Text = New Date(Anno, 12, 31).ToShortDateString
    frm.ckSerie.Checked = True
    frm.edSeriedoc.Text = Serie
    frm.edEscomp.Text = Anno.ToString
    frm.edDatreg.Text = strDatreg
  End Sub

  <Fact>
  Public Sub TlbElabora_FattureEParcelleDellAnno_Contabilizzate()
    Dim oCld As CLD__BASE = Dati()
    Documento(oCld, "1", 1, 9158)
    Documento(oCld, "3", 2, 9158)
    Documento(oCld, "2", 3, 9158)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMPAPNPA, host)
      Try
        Selezione(frm, New Date(Anno, 3, 31).ToShortDateString)
        frm.tlbElabora.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT tm_numdoc, tm_flcont, tm_numregef FROM testmag WHERE codditt = 'DEMO' AND tm_anno = @p0 AND tm_serie = @p1 ORDER BY tm_numdoc", CLE__APP.DBTIPO.DBAZI, Anno, Serie)
        Assert.Equal("S", dtt.Rows(0)!tm_flcont.ToString)
        Assert.Equal("S", dtt.Rows(1)!tm_flcont.ToString)
        Assert.NotEqual("S", dtt.Rows(2)!tm_flcont.ToString)
        Dim dttPn As DataTable = oCld.OpenRecordsetPar("SELECT pn_tmnumdoc, pn_darave, pn_importo, pn_escomp, pn_datreg FROM prinot WHERE codditt = 'DEMO' AND pn_tmanno = @p0 ORDER BY pn_numreg, pn_riga", CLE__APP.DBTIPO.DBAZI, Anno)
        Assert.Equal(6, dttPn.Rows.Count)
        Assert.Equal(244D, NTSCDec(dttPn.Rows(0)!pn_importo))
        Assert.Equal("D", dttPn.Rows(0)!pn_darave.ToString)
        Assert.Equal(Anno, NTSCInt(dttPn.Rows(0)!pn_escomp))
        Assert.Equal(New Date(Anno, 3, 31), CDate(dttPn.Rows(0)!pn_datreg).Date)
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT pn_riga FROM prinot WHERE codditt = 'DEMO' AND pn_tmanno = @p0 AND pn_tmnumdoc = 3", CLE__APP.DBTIPO.DBAZI, Anno).Rows.Count)
        Assert.False(CType(frm.oClePnfa, CLEVEPNFA).LogError)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbElabora_SenzaCausale_NonContabilizza()
    Dim oCld As CLD__BASE = Dati()
    Documento(oCld, "1", 4, 9159)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMPAPNPA, host)
      Try
        Dim oCle As CLEVEPNFA = CType(frm.oClePnfa, CLEVEPNFA)
        ' The document whose type has no posting causal is refused to the log.
        Selezione(frm, New Date(Anno, 3, 31).ToShortDateString)
        frm.tlbElabora.PerformClick()
        Assert.True(oCle.LogError)
        Assert.Contains("non ha una causale contabile", IO.File.ReadAllText(oCle.LogFileName))
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT pn_riga FROM prinot WHERE codditt = 'DEMO' AND pn_tmanno = @p0", CLE__APP.DBTIPO.DBAZI, Anno).Rows.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>The entry date left empty, each document is registered on its own date (it was refused).</summary>
  <Fact>
  Public Sub TlbElabora_SenzaData_OgniDocumentoAllaSuaData()
    Dim oCld As CLD__BASE = Dati()
    Documento(oCld, "1", 1, 9158)
    Documento(oCld, "3", 2, 9158)
    oCld.ExecutePar("UPDATE testmag SET tm_datdoc = @p0 WHERE codditt = 'DEMO' AND tm_anno = @p1 AND tm_serie = @p2 AND tm_numdoc = 2", CLE__APP.DBTIPO.DBAZI, New Date(Anno, 4, 20), Anno, Serie)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMPAPNPA, host)
      Try
        Selezione(frm, "")
        frm.tlbElabora.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT DISTINCT pn_tmnumdoc, pn_datreg FROM prinot WHERE codditt = 'DEMO' AND pn_tmanno = @p0 ORDER BY pn_tmnumdoc", CLE__APP.DBTIPO.DBAZI, Anno)
        Assert.Equal(2, dtt.Rows.Count)
        Assert.Equal(New Date(Anno, 3, 10), CDate(dtt.Rows(0)!pn_datreg).Date)
        Assert.Equal(New Date(Anno, 4, 20), CDate(dtt.Rows(1)!pn_datreg).Date)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbElabora_DueFatture_RigheIvaEScadenzeInLiquidazioneENelloScadenzario()
    Dim oCld As CLD__BASE = Dati()
    Documento(oCld, "1", 5, 9158)
    Documento(oCld, "1", 6, 9158)
    Iva(oCld)
    ' The second invoice is paid in two instalments.
    oCld.ExecutePar("UPDATE testmag SET tm_datsca_1 = @p0, tm_impsca_1 = 144, tm_datsca_2 = @p1, tm_impsca_2 = 100 WHERE codditt = 'DEMO' AND tm_anno = @p2 AND tm_numdoc = 6", CLE__APP.DBTIPO.DBAZI, New Date(Anno, 4, 30), New Date(Anno, 5, 31), Anno)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMPAPNPA, host)
      Try
        Selezione(frm, New Date(Anno, 3, 31).ToShortDateString)
        frm.tlbElabora.PerformClick()
        Assert.False(CType(frm.oClePnfa, CLEVEPNFA).LogError)
      Finally
        ChiudiForm(frm, host)
      End Try
      Try
        ' Each entry's VAT line with its code, rate, taxable and register, and its line of the VAT book.
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT pn_tmnumdoc, pn_conto, pn_importo, pn_codiva, pn_aliqiva, pn_imponib, pn_tregiva, pn_nregiva FROM prinot" &
                                                  " WHERE codditt = 'DEMO' AND pn_tmanno = @p0 AND pn_codiva <> 0 ORDER BY pn_tmnumdoc", CLE__APP.DBTIPO.DBAZI, Anno)
        Assert.Equal(2, dtt.Rows.Count)
        Assert.Equal(9158003, NTSCInt(dtt.Rows(1)!pn_conto))
        Assert.Equal(44D, NTSCDec(dtt.Rows(1)!pn_importo))
        Assert.Equal(22D, NTSCDec(dtt.Rows(1)!pn_aliqiva))
        Assert.Equal(200D, NTSCDec(dtt.Rows(1)!pn_imponib))
        Assert.Equal("V", NTSCStr(dtt.Rows(1)!pn_tregiva))
        Assert.Equal(58, NTSCInt(dtt.Rows(1)!pn_nregiva))
        Assert.Equal(2, oCld.OpenRecordset("SELECT mi_riga FROM moviva WHERE codditt = 'DEMO' AND mi_codiva = 9158").Rows.Count)
        ' The due dates: one on the date of the first invoice, the two instalments of the second.
        dtt = oCld.OpenRecordset("SELECT sc_numpar, sc_numrata, sc_datsca, sc_importo, sc_flsaldato FROM scaden WHERE codditt = 'DEMO' AND sc_conto = 9158001 ORDER BY sc_numpar, sc_numrata")
        Assert.Equal(3, dtt.Rows.Count)
        Assert.Equal(244D, NTSCDec(dtt.Rows(0)!sc_importo))
        Assert.Equal(New Date(Anno, 3, 10), CDate(dtt.Rows(0)!sc_datsca).Date)
        Assert.Equal(2, NTSCInt(dtt.Rows(2)!sc_numrata))
        Assert.Equal(100D, NTSCDec(dtt.Rows(2)!sc_importo))
        Assert.Equal("N", NTSCStr(dtt.Rows(2)!sc_flsaldato))
        ' The schedule shows them.
        Dim frmScad As Object = ApriDietroLicenza(New FRMCGSCAD, host)
        Try
          Dim ds As DataSet = Nothing
          Assert.True(CType(frmScad.oCleScad, CLECGSCAD).Apri("sc_conto = 9158001", ds))
          Assert.Equal(3, ds.Tables("SCADEN").Rows.Count)
        Finally
          ChiudiForm(frmScad, host)
        End Try
        ' The VAT settlement of March takes both invoices: 400 taxable, 88 VAT on sales.
        Dim frmLiqi As Object = ApriDietroLicenza(New FRMCGLIQI, host)
        Try
          Dim oCle As CLECGLIQI = frmLiqi.oCleLiqi
          Dim strDataLiqIni As String = "", strDataLiqFin As String = "", strTest As String = "", strReg As String = "", strVersData As String = "", strVersAzcr As String = ""
          Dim nMese, nAnnoLiq, lCountLog, nRc As Integer, dVers As Decimal = 0, lDipe As Integer = 0, lAzie As Integer = 0
          oCle.strDitta = Ditta
          oCle.lIILiqiva = frmLiqi.lIILiqiva
          oCle.lIITTProvent = frmLiqi.lIITTProvent
          oCle.lIITTIncsosp = frmLiqi.lIITTIncsosp
          oCle.LogWrite("START", False)
          Assert.True(oCle.CalcolaLiquidazione("P", 3, IntSetDate("01/03/" & Anno), IntSetDate("31/03/" & Anno), "", "A", False, "R", strDataLiqIni, strDataLiqFin,
                                               nMese, nAnnoLiq, "M", False, "S", strTest, 0, dVers, strVersData, strVersAzcr, lDipe, lAzie,
                                               False, Anno, False, "M", 0, strReg, False, False, True, False, nRc, lCountLog))
          dtt = oCld.OpenRecordsetPar("SELECT li_imponve, li_imposve FROM liqiva WHERE codditt = 'DEMO' AND instid = @p0 AND li_codatti = 58 AND li_codiva = 9158", CLE__APP.DBTIPO.DBAZI, CInt(frmLiqi.lIILiqiva))
          Assert.Equal(1, dtt.Rows.Count)
          Assert.Equal(400D, NTSCDec(dtt.Rows(0)!li_imponve))
          Assert.Equal(88D, NTSCDec(dtt.Rows(0)!li_imposve))
        Finally
          ChiudiForm(frmLiqi, host)
        End Try
      Finally
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbElabora_ConIncassi_FatturaInContantiConIlSuoIncasso()
    Dim oCld As CLD__BASE = Dati()
    ' Payment 9158: cash on account 9158004 with receipt causal 9159; 9159: cash with no causal.
    oCld.Execute("INSERT INTO tabcauc (tb_codcauc, tb_descauc) VALUES (9159, 'Incasso di prova')")
    oCld.Execute("INSERT INTO tabpaga (tb_codpaga, tb_despaga, tb_concassp, tb_codcauc) VALUES (9158, 'Contanti', 9158004, 9159)")
    oCld.Execute("INSERT INTO tabpaga (tb_codpaga, tb_despaga, tb_concassp, tb_codcauc) VALUES (9159, 'Contanti senza causale', 9158004, 0)")
    Documento(oCld, "1", 7, 9158)
    Documento(oCld, "1", 8, 9158)
    Documento(oCld, "1", 9, 9158)
    oCld.ExecutePar("UPDATE testmag SET tm_codpaga = 9158 WHERE codditt = 'DEMO' AND tm_anno = @p0 AND tm_numdoc = 7", CLE__APP.DBTIPO.DBAZI, Anno)
    oCld.ExecutePar("UPDATE testmag SET tm_codpaga = 9159 WHERE codditt = 'DEMO' AND tm_anno = @p0 AND tm_numdoc = 9", CLE__APP.DBTIPO.DBAZI, Anno)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMPAPNPA, host)
      Try
        Selezione(frm, New Date(Anno, 3, 31).ToShortDateString)
        frm.ckContinc.Checked = True
        frm.tlbElabora.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT tm_numdoc, tm_flcont, tm_numregef, tm_numrgin FROM testmag WHERE codditt = 'DEMO' AND tm_anno = @p0 AND tm_serie = @p1 ORDER BY tm_numdoc", CLE__APP.DBTIPO.DBAZI, Anno, Serie)
        ' The cash invoice has its receipt entry: the cash account in debit, the customer's item in credit, its due date settled by it.
        Dim lNumrgin As Integer = NTSCInt(dtt.Rows(0)!tm_numrgin)
        Assert.NotEqual(0, lNumrgin)
        Assert.NotEqual(NTSCInt(dtt.Rows(0)!tm_numregef), lNumrgin)
        Dim dttInc As DataTable = oCld.OpenRecordsetPar("SELECT pn_conto, pn_darave, pn_importo, pn_causale FROM prinot WHERE codditt = 'DEMO' AND pn_tmanno = @p0 AND pn_numreg = @p1 ORDER BY pn_riga", CLE__APP.DBTIPO.DBAZI, Anno, lNumrgin)
        Assert.Equal(2, dttInc.Rows.Count)
        Assert.Equal(9158004, NTSCInt(dttInc.Rows(0)!pn_conto))
        Assert.Equal("D", NTSCStr(dttInc.Rows(0)!pn_darave))
        Assert.Equal(9158001, NTSCInt(dttInc.Rows(1)!pn_conto))
        Assert.Equal(244D, NTSCDec(dttInc.Rows(1)!pn_importo))
        Assert.Equal(9159, NTSCInt(dttInc.Rows(1)!pn_causale))
        Dim dttSc As DataTable = oCld.OpenRecordset("SELECT sc_numpar, sc_flsaldato, sc_rgsaldato FROM scaden WHERE codditt = 'DEMO' AND sc_conto = 9158001 ORDER BY sc_numpar")
        Assert.Equal("S", NTSCStr(dttSc.Rows(0)!sc_flsaldato))
        Assert.Equal(lNumrgin, NTSCInt(dttSc.Rows(0)!sc_rgsaldato))
        ' The invoice with no payment term keeps its due date open; the one whose cash payment has no causal is not posted.
        Assert.Equal("S", NTSCStr(dtt.Rows(1)!tm_flcont))
        Assert.Equal(0, NTSCInt(dtt.Rows(1)!tm_numrgin))
        Assert.Equal("N", NTSCStr(dttSc.Rows(1)!sc_flsaldato))
        Assert.NotEqual("S", NTSCStr(dtt.Rows(2)!tm_flcont))
        Assert.True(CType(frm.oClePnfa, CLEVEPNFA).LogError)
        Assert.Contains("non ha la causale dell'incasso", IO.File.ReadAllText(CType(frm.oClePnfa, CLEVEPNFA).LogFileName))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
