Imports Xunit

''' <summary>FRMTFSTTE (behind the licence check, as TfstteFormTest opens it): the amounts its work table sums for the prints.</summary>
Public Class TfstteImportiTest
  Private Const Cliente As Integer = 98765432
  Private Const Banca As Integer = 9254

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM scaden WHERE codditt = 'DEMO' AND sc_conto = @p0", CLE__APP.DBTIPO.DBAZI, Cliente)
    oCld.ExecutePar("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto IN (@p0, @p1)", CLE__APP.DBTIPO.DBAZI, Cliente, Cliente + 1)
    oCld.ExecutePar("DELETE FROM tabbanc WHERE codditt = 'DEMO' AND tb_codbanc = @p0", CLE__APP.DBTIPO.DBAZI, Banca)
  End Sub

  ''' <summary>
  ''' "Situazione banche saldi nel tempo" printed on seven open instalments of 100 due at the bank within the first 30
  ''' days: the print's amounts hold them (the work table's columns it adds to start at 0).
  ''' </summary>
  <Fact>
  Public Sub TlbStampa_SaldiNelTempo_ImportiDelleScadenzeAperte()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_trating, an_valuta) VALUES ('DEMO', @p0, 'C', 'Cliente 254', '1', 0), ('DEMO', @p1, 'S', 'Banca 254', '1', 0)",
                    CLE__APP.DBTIPO.DBAZI, Cliente, Cliente + 1)
    oCld.ExecutePar("INSERT INTO tabbanc (codditt, tb_codbanc, tb_desbanc, tb_conbanc, tb_abi, tb_cab, tb_fido, tb_tiprap) VALUES ('DEMO', @p0, 'Banca 254', @p1, 9254, 9255, 0, 'A')",
                    CLE__APP.DBTIPO.DBAZI, Banca, Cliente + 1)
    For n As Integer = 1 To 7
      oCld.ExecutePar("INSERT INTO scaden (codditt, sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, sc_datsca, sc_flsaldato, sc_integr, sc_importo, sc_impval, sc_codbanc, sc_darave, sc_tippaga) " &
                      "VALUES ('DEMO', @p0, 2026, ' ', 254, @p1, @p2, 'N', 'N', 100, 100, @p3, 'D', 1)", CLE__APP.DBTIPO.DBAZI, Cliente, n, Date.Today.AddDays(n), Banca)
    Next
    Dim strRpt As String = NuovaApp().RptDir
    IO.Directory.CreateDirectory(strRpt)
    IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt", "BSTFSTTE.RPT"), IO.Path.Combine(strRpt, "BSTFSTTE.RPT"), True)
    Dim strPrint As String = IO.Path.Combine(strRpt, "Print")
    If IO.Directory.Exists(strPrint) Then IO.Directory.Delete(strPrint, True)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMTFSTTE, host)
      Try
        frm.opSaldiTempo.Checked = True
        frm.edDataDa.Text = Date.Today.ToShortDateString
        frm.edDataA.Text = Date.Today.AddDays(90).ToShortDateString
        frm.edRaggruppa.Text = "30"
        frm.opImportiEuro.Checked = True
        frm.ckIntegr.Checked = True
        frm.edBancaDa.Text = Banca.ToString
        frm.edBancaA.Text = Banca.ToString
        frm.tlbStampa.PerformClick()
        Assert.Empty(op.lstTesti)
        ' The bank's row of the print (tt_codbanc, ABI, CAB, type B): the 700 due counts from the second period on.
        Dim strRiga As String = IO.File.ReadAllLines(IO.Directory.GetFiles(strPrint, "BSTFSTTE*").Single).Single(Function(l) l.StartsWith("0 | 9254 | 9255 | B |"))
        Assert.Contains("| 0 | 700 | 700 |", strRiga)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
