Imports Xunit

''' <summary>
''' FRMDBAVEX's Versa (CTRL+F9): a completed final phase of a production order is posted as a load from production,
''' through mmtrans and mmlavce, up to the load document's save, which the licence's expiry check refuses without a key
''' (the check stays; the run's log, BNDBAVMG_<operator>.log as the end of the run tells, says so).
''' </summary>
Public Class DbavexVersaTest
  Private Const Codcope As Integer = 9872
  Private Const IdRiga As String = "H2026Q00098800010010"

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO tabcope (codditt, tb_codcope, tb_descope) VALUES ('DEMO', @p0, 'Operaio di prova versa')", CLE__APP.DBTIPO.DBAZI, Codcope)
    oCld.Execute("INSERT INTO tabcent (codditt, tb_codcent, tb_descent, tb_magterz) VALUES ('DEMO', 9872, 'Centro di prova versa', 9872)")
    oCld.Execute("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis) VALUES ('DEMO', 'Z192ART', 'Articolo di prova versa', 'PZ')")
    oCld.Execute("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_ump, mo_quant, mo_commeca, mo_subcommeca, mo_datcons, mo_perqta, mo_magaz) " &
                 "VALUES ('DEMO', 'H', 2026, 'Q', 988, 1, 'Z192ART', 'PZ', 10, 0, '0', '2026-12-31', 1, 1)")
    oCld.Execute("INSERT INTO attivit (codditt, at_tipork, at_anno, at_serie, at_numord, at_riga, at_fase, at_codlavo, at_qtapr, at_qtaes, at_flevas, at_tempattpr, at_tempesepr) " &
                 "VALUES ('DEMO', 'H', 2026, 'Q', 988, 1, 10, 0, 10, 0, 'C', 0, 0)")
    oCld.Execute("INSERT INTO assris (codditt, as_tipork, as_anno, as_serie, as_numord, as_riga, as_fase, as_codcent, as_unlav) VALUES ('DEMO', 'H', 2026, 'Q', 988, 1, 10, 9872, '1')")
    oCld.Execute("INSERT INTO keyord (codditt, ko_tipork, ko_anno, ko_serie, ko_numord, ko_riga, ko_codart, ko_magaz, ko_conto) VALUES ('DEMO', 'H', 2026, 'Q', 988, 1, 'Z192ART', 1, 0)")
    oCld.Execute("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_tipobf, td_magaz, td_magaz2, td_magimp, td_conto) VALUES ('DEMO', 'H', 2026, 'Q', 988, 9872, 1, 1, 9872, 98720)")
    oCld.Execute("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_tcaumag, tb_tcauscap) VALUES ('DEMO', 9872, 9872, 9873)")
    oCld.Execute("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga, tb_magconto) VALUES ('DEMO', 9872, 'Magazzino di prova versa', 98720)")
    oCld.Execute("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) SELECT 'DEMO', 1, 'Magazzino 1 di prova versa' WHERE NOT EXISTS (SELECT 1 FROM tabmaga WHERE codditt = 'DEMO' AND tb_codmaga = 1)")
    oCld.Execute("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_causec, tb_esist, tb_tipcaum, tb_testci, tb_codcacadd, tb_codcacalv) VALUES ('DEMO', 9872, 'Scarico di prova versa', 0, -1, 'S', 'N', 0, 0)")
    oCld.Execute("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_causec, tb_esist, tb_tipcaum, tb_testci, tb_codcacadd, tb_codcacalv) VALUES ('DEMO', 9873, 'Carico di prova versa', 0, 1, 'C', 'N', 0, 0)")
    oCld.Execute("INSERT INTO anagra (codditt, an_conto, an_descr1, an_tipo) VALUES ('DEMO', 98720, 'Terzista di prova versa', 'F')")
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DELETE FROM mmtrans WHERE codditt = 'DEMO' AND mm_codart = 'Z192ART'")
    oCld.ExecutePar("DELETE FROM avlavp WHERE codditt = 'DEMO' AND lce_codcope = @p0", CLE__APP.DBTIPO.DBAZI, Codcope)
    oCld.ExecutePar("DELETE FROM tabcope WHERE codditt = 'DEMO' AND tb_codcope = @p0", CLE__APP.DBTIPO.DBAZI, Codcope)
    oCld.Execute("DELETE FROM tabcent WHERE codditt = 'DEMO' AND tb_codcent = 9872")
    oCld.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = 'Z192ART'")
    oCld.Execute("DELETE FROM movord WHERE codditt = 'DEMO' AND mo_tipork = 'H' AND mo_anno = 2026 AND mo_serie = 'Q' AND mo_numord = 988")
    oCld.Execute("DELETE FROM attivit WHERE codditt = 'DEMO' AND at_tipork = 'H' AND at_anno = 2026 AND at_serie = 'Q' AND at_numord = 988")
    oCld.Execute("DELETE FROM keyord WHERE codditt = 'DEMO' AND ko_tipork = 'H' AND ko_anno = 2026 AND ko_serie = 'Q' AND ko_numord = 988")
    oCld.Execute("DELETE FROM testord WHERE codditt = 'DEMO' AND td_tipork = 'H' AND td_anno = 2026 AND td_serie = 'Q' AND td_numord = 988")
    oCld.Execute("DELETE FROM tabtpbf WHERE codditt = 'DEMO' AND tb_codtpbf = 9872")
    oCld.Execute("DELETE FROM tabmaga WHERE codditt = 'DEMO' AND (tb_codmaga = 9872 OR tb_desmaga = 'Magazzino 1 di prova versa')")
    oCld.Execute("DELETE FROM tabcaum WHERE codditt = 'DEMO' AND tb_codcaum IN (9872, 9873)")
    oCld.Execute("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = 98720")
    oCld.Execute("DELETE FROM assris WHERE codditt = 'DEMO' AND as_tipork = 'H' AND as_anno = 2026 AND as_serie = 'Q' AND as_numord = 988")
  End Sub

  Private Sub Imposta(ByVal frm As Object)
    Digita(frm.edCodcope, Codcope.ToString)
    PremiTasto(frm.edCodcope, Keys.Tab)
    Digita(frm.edIdRiga, IdRiga & vbCr)
    Digita(frm.edCentro, "9872")
    PremiTasto(frm.edCentro, Keys.Tab)
  End Sub

  <Fact>
  Public Sub CmdVersa_FaseCompletata_FinoAlSalvataggioDelCarico()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMDBAVEX, host)
      Try
        ' Started, then completed with 10 good pieces.
        Imposta(frm)
        frm.cmdElabora.PerformClick()
        Application.DoEvents()
        Imposta(frm)
        Clicca(frm.opAzione2, 5)
        Assert.True(frm.opAzione2.Checked)
        Digita(frm.edQtaBuona, "10")
        PremiTasto(frm.edQtaBuona, Keys.Tab)
        frm.cmdElabora.PerformClick()
        Application.DoEvents()
        ' Versa on the completed row (the operator answers Yes); the log is the file the end of the run names.
        Dim strDir As String = NuovaApp().Dir
        For Each strFile As String In IO.Directory.GetFiles(strDir, "BNDBAVMG*")
          IO.File.Delete(strFile)
        Next
        frm.cmdVersa.PerformClick()
        Application.DoEvents()
        Dim strMsg As String = op.lstTesti.FirstOrDefault(Function(s) s.Contains("consultare file di log"))
        Assert.NotNull(strMsg)
        Dim strNome As String = System.Text.RegularExpressions.Regex.Match(strMsg, "\\([^\\']+)'").Groups(1).Value
        Assert.Equal("BNDBAVMG_" & Operatore & ".LOG", strNome)
        Dim strLog As String = IO.Directory.GetFiles(strDir).FirstOrDefault(Function(f) String.Equals(IO.Path.GetFileName(f), strNome, StringComparison.OrdinalIgnoreCase))
        Dim strTesto As String = If(strLog Is Nothing, "", IO.File.ReadAllText(strLog))
        ' the load document was made from the phase and reached its save, which the key's check refused; the work rows
        ' (mmtrans) went into the document and were cleared, the progress rows (avlavp) put back
        Assert.Contains("chiave di attivazione", strTesto)
        Assert.Contains("Documento di carico non salvato", strTesto)
        Assert.Equal(0, oCld.OpenRecordset("SELECT mm_codart FROM mmtrans WHERE codditt = 'DEMO' AND mm_codart = 'Z192ART'").Rows.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
