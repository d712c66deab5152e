Imports Xunit

''' <summary>
''' 148: the accruals of the delivery notes not yet invoiced, FRMVEPNSX (BNVEPNSX) on CLEVEPNSX
''' (516) and CLDVEPNFA (172). Its modules are not in the demo licence: opened behind
''' CLE__APP.CanExecute as RunChild does next, and behind the general ledger check of its Load.
''' The company's accrual options (regprop), its accounting settings and exercise are made here
''' when missing and removed after.
''' </summary>
Public Class VepnsxFormTest
  Private Const Anno As Integer = 2024
  Private Const Serie As String = "P"
  Private Const Numero As Integer = 91481
  Private oCld As CLD__BASE
  Private lstPulizia As New List(Of Action)

  Private Sub SeManca(ByVal strTab As String, ByVal strWhere As String, ByVal strInsert As String, ByVal ParamArray par() As Object)
    If oCld.OpenRecordsetPar("SELECT * FROM " & strTab & " WHERE " & strWhere, CLE__APP.DBTIPO.DBAZI, par).Rows.Count = 0 Then
      oCld.ExecutePar(strInsert, CLE__APP.DBTIPO.DBAZI, par)
      lstPulizia.Add(Sub() oCld.ExecutePar("DELETE FROM " & strTab & " WHERE " & strWhere, CLE__APP.DBTIPO.DBAZI, par))
    End If
  End Sub

  Private Sub Opzione(ByVal strNome As String, ByVal strValore As String)
    oCld.ExecutePar("DELETE FROM regprop WHERE rp_idaz = @p0 AND rp_liv1 = @p1 AND rp_nomprop = @p2", CLE__APP.DBTIPO.DBAZI, " ", "BSVEPNSX", strNome)
    oCld.ExecutePar("INSERT INTO regprop (rp_idaz, rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_nomprop, rp_valprop) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)", CLE__APP.DBTIPO.DBAZI, " ", "BSVEPNSX", "OPZIONI", ".", " ", strNome, strValore)
  End Sub

  ''' <summary>The options and tables the window needs, and an issued delivery note of 250 not yet invoiced.</summary>
  Private Sub Prepara()
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci()
    Opzione("GestStanziamenti", "1")
    Opzione("ContoFattureDaEmettere", "9148001")
    Opzione("ContoFattureDaRicevere", "9148002")
    Opzione("CausaleStanziamenti", "9148")
    Opzione("CausaleStornoStanziamenti", "9149")
    SeManca("tabpecg", "codditt = 'DEMO'", "INSERT INTO tabpecg (codditt, tb_codpecg) VALUES ('DEMO', 1)")
    SeManca("tabesco", "codditt = 'DEMO' AND tb_codesco = @p0", "INSERT INTO tabesco (codditt, tb_codesco, tb_desesco, tb_dtineser, tb_dtfieser) VALUES ('DEMO', @p0, @p1, @p2, @p3)",
            Anno, "Esercizio " & Anno, New Date(Anno, 1, 1), New Date(Anno, 12, 31))
    For Each lConto As Integer In New Integer() {9148001, 9148002, 9148003, 9148010}
      oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES ('DEMO', @p0, @p1, @p2)", CLE__APP.DBTIPO.DBAZI, lConto, If(lConto = 9148010, "C", "S"), "Conto stanziamenti " & lConto)
    Next
    oCld.Execute("INSERT INTO tabcauc (tb_codcauc, tb_descauc) VALUES (9148, 'Stanziamenti')")
    oCld.Execute("INSERT INTO tabcauc (tb_codcauc, tb_descauc) VALUES (9149, 'Storno stanziamenti')")
    oCld.Execute("INSERT INTO tabcove (codditt, tb_codcove, tb_concove, tb_concova) VALUES ('DEMO', 9148, 9148003, 9148003)")
    oCld.ExecutePar("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_controp, tm_datdoc, tm_tipobf, tm_flfatt, tm_imponib_1) " &
                 "VALUES ('DEMO', 'B', @p0, @p1, @p2, 9148010, 9148, @p3, 0, 'N', 250)", CLE__APP.DBTIPO.DBAZI, Anno, Serie, Numero, New Date(Anno, 6, 30))
  End Sub

  Private Sub Pulisci()
    For Each a As Action In lstPulizia
      a()
    Next
    lstPulizia.Clear()
    oCld.ExecutePar("DELETE FROM regprop WHERE rp_idaz = @p0 AND rp_liv1 = @p1", CLE__APP.DBTIPO.DBAZI, " ", "BSVEPNSX")
    oCld.ExecutePar("DELETE FROM prinot WHERE codditt = 'DEMO' AND pn_tmtipork = 'B' AND pn_tmserie = @p0 AND pn_tmnumdoc = @p1", CLE__APP.DBTIPO.DBAZI, Serie, Numero)
    oCld.ExecutePar("DELETE FROM testmag WHERE codditt = 'DEMO' AND tm_tipork = 'B' AND tm_serie = @p0 AND tm_numdoc = @p1", CLE__APP.DBTIPO.DBAZI, Serie, Numero)
    oCld.Execute("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto IN (9148001, 9148002, 9148003, 9148010)")
    oCld.Execute("DELETE FROM tabcauc WHERE tb_codcauc IN (9148, 9149)")
    oCld.Execute("DELETE FROM tabcove WHERE codditt = 'DEMO' AND tb_codcove = 9148")
  End Sub

  Private Function Stanziamenti() As DataTable
    Return oCld.OpenRecordsetPar("SELECT pn_conto, pn_darave, pn_importo, pn_flstanz, pn_escomp, pn_causale FROM prinot WHERE codditt = 'DEMO' AND pn_tmtipork = 'B' AND pn_tmserie = @p0 AND pn_tmnumdoc = @p1 ORDER BY pn_numreg, pn_riga", CLE__APP.DBTIPO.DBAZI, Serie, Numero)
  End Function

  ''' <summary>
  ''' Behind the window's own module check (its Load stops without the general ledger module, which the
  ''' demo licence lacks): the settings read as the Load reads them next, its defaults, and the
  ''' operator's selection: issued notes of June of the series, entries dated at the exercise's end.
  ''' </summary>
  Private Sub Selezione(ByVal frm As Object)
    Assert.True(CBool(frm.LeggeRegistro()))
    frm.edNumeroini.Text = "0"
    frm.edNumerofin.Text = "999999999"
    frm.edCodtpbf.Text = "0"
    frm.ckRielab.Checked = True
    frm.edEscomp.Text = Anno.ToString
    frm.edDatreg.Text = New Date(Anno, 12, 31).ToShortDateString
    frm.ckTiporkB.Checked = True
    frm.edAnno.Text = Anno.ToString
    frm.edDatini.Text = New Date(Anno, 6, 1).ToShortDateString
    frm.edDatfin.Text = New Date(Anno, 6, 30).ToShortDateString
    frm.edSerieini.Text = Serie
    frm.edSeriefin.Text = Serie
  End Sub

  <Fact>
  Public Sub TlbElabora_DDTEmesso_StanziamentoInPrimaNota()
    Prepara()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMVEPNSX, host)
      Try
        Selezione(frm)
        frm.tlbElabora.PerformClick()
        Assert.Equal(1, CInt(frm.oClePnsx.lRkfatt))
        ' The invoices to issue in debit, the counterpart's revenue in credit, as automatic accruals.
        Dim dtt As DataTable = Stanziamenti()
        Assert.Equal(2, dtt.Rows.Count)
        Assert.Equal(9148001, NTSCInt(dtt.Rows(0)!pn_conto))
        Assert.Equal("D", NTSCStr(dtt.Rows(0)!pn_darave))
        Assert.Equal(9148003, NTSCInt(dtt.Rows(1)!pn_conto))
        Assert.Equal("A", NTSCStr(dtt.Rows(1)!pn_darave))
        Assert.Equal(250D, NTSCDec(dtt.Rows(1)!pn_importo))
        Assert.Equal("S", NTSCStr(dtt.Rows(0)!pn_flstanz))
        Assert.Equal(Anno, NTSCInt(dtt.Rows(0)!pn_escomp))
        ' Run again without reprocessing: the note already accrued is left as it is.
        frm.ckRielab.Checked = False
        frm.tlbElabora.PerformClick()
        Assert.Equal(0, CInt(frm.oClePnsx.lRkfatt))
        Assert.Equal(2, Stanziamenti().Rows.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>No kind of document chosen: the run doesn't start and nothing is written.</summary>
  <Fact>
  Public Sub TlbElabora_NessunTipoDocumento_Rifiutato()
    Prepara()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMVEPNSX, host)
      Try
        Selezione(frm)
        frm.ckTiporkB.Checked = False
        frm.tlbElabora.PerformClick()
        Assert.Equal(0, Stanziamenti().Rows.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>With reversal entries chosen, a new registration date typed moves the reversal date to the day after it.</summary>
  <Fact>
  Public Sub EdDatreg_DataCambiataConStorno_DataStornoRicalcolata()
    Prepara()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMVEPNSX, host)
      Try
        Selezione(frm)
        frm.edDatreg.Text = New Date(Anno, 6, 14).ToShortDateString
        frm.ckStorno.Checked = False
        frm.ckStorno.Checked = True
        Assert.Equal(New Date(Anno, 6, 15), NTSCDate(frm.edDatregst.Text))
        frm.edDatreg.SelectAll()
        frm.edDatreg.Paste(New Date(Anno, 6, 20).ToShortDateString)
        frm.edDatreg_Validated(frm.edDatreg, EventArgs.Empty)
        Assert.Equal(New Date(Anno, 6, 21), NTSCDate(frm.edDatregst.Text))
        Assert.Equal(Anno, NTSCInt(frm.edEscompSt.Text))
      Finally
        ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>A kind of note that doesn't exist: the entity says so and the field goes back.</summary>
  <Fact>
  Public Sub EdCodtpbf_Inesistente_Rifiutato()
    Prepara()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMVEPNSX, host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oClePnsx, CLE__BASE).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        Selezione(frm)
        frm.edCodtpbf.SelectAll()
        frm.edCodtpbf.Paste("9148")
        frm.edCodtpbf_Validated(frm.edCodtpbf, EventArgs.Empty)
        Assert.Contains(lstMsg, Function(s) s.Contains("inesistente"))
        Assert.Equal("0", NTSCStr(frm.edCodtpbf.Text))
      Finally
        ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub
End Class
