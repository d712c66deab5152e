Imports Xunit

''' <summary>
''' Two windows FRMVEBOLL's rows take their answer from: FRMRMGIUB (BNRMGIUB), the stock by location of the row's
''' warehouse (Giacenza), and FRMORHLIP (BNORHLIP), the production-commitment rows to assign (Impegni, Seleziona righe).
''' The window is opened behind the purchase check, as VebollFormTest does.
''' </summary>
Public Class VebollGiacenzaImpegniTest
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 96880001
  Private oCld As CLD__BASE
  Private bAnaditac As Boolean = False

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCld.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Sub Pulisci()
    Sql("DELETE FROM tabnuma WHERE codditt = @p0 AND tb_numcodl = @p1 AND tb_numserie IN ('GU', 'HL')", Ditta, Anno)
    For Each t As String() In New String()() {New String() {"testord", "td_"}, New String() {"movord", "mo_"}}
      Sql("DELETE FROM " & t(0) & " WHERE codditt = @p0 AND " & t(1) & "tipork = 'Y' AND " & t(1) & "anno = @p1 AND " & t(1) & "serie = 'HL'", Ditta, Anno)
    Next
    Sql("DELETE FROM movmag WHERE codditt = @p0 AND mm_tipork = 'B' AND mm_anno = @p1 AND mm_serie = 'HM'", Ditta, Anno)
    Sql("DELETE FROM keymag WHERE codditt = @p0 AND km_tipork = 'B' AND km_anno = @p1 AND km_serie = 'HM'", Ditta, Anno)
    Sql("DELETE FROM anaubic WHERE codditt = @p0 AND au_magaz IN (9688, 9689)", Ditta)
    Sql("DELETE FROM lotcpro WHERE codditt = @p0 AND lp_magaz IN (9688, 9689)", Ditta)
    Sql("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = @p1", Ditta, Cliente)
    Sql("DELETE FROM artico WHERE codditt = @p0 AND ar_codart IN ('GIU688A', 'GIU688B')", Ditta)
    Sql("DELETE FROM tabciva WHERE tb_codciva = 9688")
    For Each t As String In New String() {"tabmaga WHERE tb_codmaga", "tabcaum WHERE tb_codcaum", "tabtpbf WHERE tb_codtpbf", "tabpaga WHERE tb_codpaga"}
      Sql("DELETE FROM " & t & " IN (9688, 9689)")
    Next
    Sql("DELETE FROM regprop WHERE rp_liv1 = 'BSVEBOLL' AND rp_nomprop = 'NoWing'")
    If bAnaditac Then Sql("DELETE FROM anaditac WHERE codditt = @p0", Ditta) : bAnaditac = False
  End Sub

  ''' <summary>A customer, two articles, the tables of a DDT loading warehouse 9688 (causal nCausale); the side panel off.</summary>
  Private Sub Prepara()
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci()
    If oCld.OpenRecordsetPar("SELECT codditt FROM anaditac WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, Ditta).Rows.Count = 0 Then
      Sql("INSERT INTO anaditac (codditt, ac_flgiobol) VALUES (@p0, 'N')", Ditta)
      bAnaditac = True
    End If
    Sql("INSERT INTO tabciva (tb_codciva, tb_desciva, tb_aliq) VALUES (9688, 'IVA 688', 22)")
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_codpag, an_listino) VALUES (@p0, @p1, 'C', 'Terzista 688', 9688, 1)", Ditta, Cliente)
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo) VALUES (@p0, 'GIU688A', 'Articolo 688 A', 'PZ', 9688, 'N'), (@p0, 'GIU688B', 'Articolo 688 B', 'PZ', 9688, 'N')", Ditta)
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga, tb_gestipcl) VALUES (@p0, 9688, 'Terzista 688', 'S'), (@p0, 9689, 'Altro 689', 'N')", Ditta)
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_scacli, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES (@p0, 9688, 'Invio al terzista 688', 1, 1, 0, 0, 0, 'N', 'V')", Ditta)
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tcaumag, tb_tmagazz) VALUES (@p0, 9688, 'DDT 688', 9688, 9688)", Ditta)
    Sql("INSERT INTO tabpaga (tb_codpaga, tb_despaga) VALUES (9688, 'Rimessa 688')")
    Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('BSVEBOLL', 'OPZIONI', '.', 'NoWing', '1', ' ')")
  End Sub

  ''' <summary>FRMVEBOLL behind the purchase check, New pressed for a DDT of series strSerie to the customer, warehouse 9688.</summary>
  Private Function NuovoDdt(ByRef host As Form, ByVal strSerie As String) As Object
    Dim frm As Object = ApriDietroLicenza(New FRMVEBOLL, host)
    frm.cbTipoDoc.SelectedValue = "B"
    frm.edAnnoDoc.Text = Anno.ToString
    frm.edSerieDoc.Text = strSerie
    frm.edNumDoc.Text = "0"
    frm.tlbNuovo.PerformClick()
    For Each c As String() In New String()() {New String() {"et_conto", CStr(Cliente)}, New String() {"et_magaz", "9688"}, New String() {"et_causale", "9688"},
                                              New String() {"et_tipobf", "9688"}, New String() {"et_codpaga", "9688"}}
      frm.oCleBoll.dttET.Rows(0)(c(0)) = c(1)
    Next
    Return frm
  End Function

  ''' <summary>
  ''' Giacenza on a row of warehouse 9688: FRMRMGIUB lists the stock of the warehouse's locations (not the empty one,
  ''' nor another warehouse's); the second picked, the row takes that location.
  ''' </summary>
  <Fact>
  Public Sub Giacenza_UbicazioneScelta_NellaRiga()
    Prepara()
    Sql("INSERT INTO anaubic (codditt, au_magaz, au_ubicaz) VALUES (@p0, 9688, 'A101--------'), (@p0, 9688, 'A102--------'), (@p0, 9688, 'B101--------'), (@p0, 9689, 'A101--------')", Ditta)
    Sql("INSERT INTO lotcpro (codditt, lp_codart, lp_magaz, lp_ubicaz, lp_lotto, lp_fase, lp_esist) VALUES (@p0, 'GIU688A', 9688, 'A101--------', 0, 0, 5)," &
        " (@p0, 'GIU688B', 9688, 'B101--------', 0, 0, 3), (@p0, 'GIU688A', 9688, 'A102--------', 0, 0, 0), (@p0, 'GIU688A', 9689, 'A101--------', 0, 0, 9)", Ditta)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim lstUbic As New List(Of String)
    Using op As New OperatoreCheRisponde
      Try
        frm = NuovoDdt(host, "GU")
        Dim oCle As CLEVEBOLL = frm.oCleBoll
        Assert.True(oCle.AggiungiRigaCorpo(False, "", 0, 0, 0, 0))
        Dim dtr As DataRow = oCle.dttEC.Rows(0)
        dtr!ec_magaz = 9688
        Using New DialoghiDaiChiamantiTest.SuFinestra("FRMRMGIUB", Sub(f)
                                                               For Each r As DataRow In f.dttGiub.Rows
                                                                 lstUbic.Add(NTSCStr(r!xx_ubicaz) & " " & NTSCStr(r!xx_codart) & " " & NTSCDec(r!xx_esist))
                                                               Next
                                                               f.grvGiub.FocusedRowHandle = 1
                                                               f.cmdConferma.PerformClick()
                                                             End Sub)
          frm.tlbGiub.PerformClick()
        End Using
        Assert.Equal(New String() {"A101-------- GIU688A 5", "B101-------- GIU688B 3"}, lstUbic.ToArray)
        Assert.Equal("B101--------", NTSCStr(dtr!ec_ubicaz))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Without the location modules (SupRme, LEX) the window's configuration (ApplicaConfUI, applied as the window is set up)
  ''' hides Giacenza ubicazioni and takes its Alt+F5 away: the key on a DDT's row opens no FRMRMGIUB.
  ''' </summary>
  <Fact>
  Public Sub Giacenza_SenzaModuloUbicazioni_AltF5NonApre()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = NuovoDdt(host, "GU")
        Dim oCle As CLEVEBOLL = frm.oCleBoll
        Assert.True(oCle.AggiungiRigaCorpo(False, "", 0, 0, 0, 0))
        oCle.dttEC.Rows(0)!ec_magaz = 9688
        Assert.False(CBool(frm.tlbGiub.Visible))
        Using fin As New DialoghiDaiChiamantiTest.SuFinestra("FRMRMGIUB", Sub(f) f.Close())
          PremiTasto(frm, Keys.Alt Or Keys.F5)
          For i As Integer = 1 To 5
            Threading.Thread.Sleep(100)
            Application.DoEvents()
          Next
          Assert.False(fin.bVista)
        End Using
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Seleziona righe impegni on a new DDT to the subcontractor of warehouse 9688 (tb_gestipcl): FRMORHLIP lists the
  ''' commitments' rows with what is left to assign (a DDT already sent 3 of the first); both ticked, the DDT takes a row
  ''' for each with that quantity and the commitment's link.
  ''' </summary>
  <Fact>
  Public Sub ImpegniProduzione_RigheScelte_NelCorpo()
    Prepara()
    Sql("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_scorpo, td_valuta, td_coddest) VALUES (@p0, 'Y', @p1, 'HL', 1, @p2, 'N', 0, 0)", Ditta, Anno, Cliente)
    Sql("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_descr, mo_fase, mo_magaz, mo_quant, mo_quaeva, mo_flevas, mo_commeca, mo_lotto)" &
        " VALUES (@p0, 'Y', @p1, 'HL', 1, 1, 'GIU688A', 'Impegno A', 0, 9688, 10, 0, 'C', 0, 0), (@p0, 'Y', @p1, 'HL', 1, 2, 'GIU688B', 'Impegno B', 0, 9688, 4, 0, 'C', 0, 0)," &
        " (@p0, 'Y', @p1, 'HL', 1, 3, 'GIU688B', 'Altro magazzino', 0, 9689, 6, 0, 'C', 0, 0)", Ditta, Anno)
    Sql("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_quant, mm_ipcltipo, mm_ipclanno, mm_ipclserie, mm_ipclnum, mm_ipclriga)" &
        " VALUES (@p0, 'B', @p1, 'HM', 1, 1, 3, 'Y', @p1, 'HL', 1, 1)", Ditta, Anno)
    Sql("INSERT INTO keymag (codditt, km_tipork, km_anno, km_serie, km_numdoc, km_riga, km_magaz, km_carscar) VALUES (@p0, 'B', @p1, 'HM', 1, 1, 9688, 1)", Ditta, Anno)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = NuovoDdt(host, "HL")
        Dim nListate As Integer = 0
        Using New DialoghiDaiChiamantiTest.SuFinestra("FRMORHLIP", Sub(f)
                                                               nListate = f.dttImp.Rows.Count
                                                               For Each r As DataRow In f.dttImp.Rows
                                                                 r!xx_seleziona = "S"
                                                               Next
                                                               f.cmdConferma.PerformClick()
                                                             End Sub)
          frm.tlbIpclSelRighe.PerformClick()
        End Using
        Assert.Equal(2, nListate)
        ' The rows taken, before the new row the screen opens after them.
        Dim aRighe() As DataRow = frm.oCleBoll.dttEC.Select("ec_ipclnum = 1", "ec_riga")
        Assert.Equal(New String() {"GIU688A 7 1", "GIU688B 4 2"},
                     aRighe.Select(Function(r) NTSCStr(r!ec_codart) & " " & CInt(NTSCDec(r!ec_quant)) & " " & NTSCInt(r!ec_ipclriga)).ToArray)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Assegna riga on a DDT's row of article GIU688A with no job: the commitment's row picked in FRMORHLIP is of job 9688,
  ''' and the row takes that job with the commitment's link.
  ''' </summary>
  <Fact>
  Public Sub ImpegniProduzione_AssegnaRiga_LaRigaPrendeLaCommessa()
    Prepara()
    Sql("INSERT INTO commess (codditt, co_comme) VALUES (@p0, 9688)", Ditta)
    Sql("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_scorpo, td_valuta, td_coddest) VALUES (@p0, 'Y', @p1, 'HL', 1, @p2, 'N', 0, 0)", Ditta, Anno, Cliente)
    Sql("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_descr, mo_fase, mo_magaz, mo_quant, mo_quaeva, mo_flevas, mo_commeca, mo_lotto)" &
        " VALUES (@p0, 'Y', @p1, 'HL', 1, 1, 'GIU688A', 'Impegno A', 0, 9688, 10, 0, 'C', 9688, 0)", Ditta, Anno)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = NuovoDdt(host, "HL")
        Dim oCle As CLEVEBOLL = frm.oCleBoll
        Assert.True(oCle.AggiungiRigaCorpo(False, "GIU688A", 0, 0, 0, 0))
        Dim dtr As DataRow = oCle.dttEC.Rows(0)
        dtr!ec_magaz = 9688
        frm.tsBoll.SelectedTabPageIndex = 1
        Application.DoEvents()
        Using New DialoghiDaiChiamantiTest.SuFinestra("FRMORHLIP", Sub(f)
                                                               For Each r As DataRow In f.dttImp.Rows
                                                                 r!xx_seleziona = "S"
                                                               Next
                                                               f.cmdConferma.PerformClick()
                                                             End Sub)
          frm.tlbIpclAssegnaRiga.PerformClick()
        End Using
        Assert.Equal(1, NTSCInt(dtr!ec_ipclnum))
        Assert.Equal(9688, NTSCInt(dtr!ec_commeca))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
        Sql("DELETE FROM commess WHERE codditt = @p0 AND co_comme = 9688", Ditta)
      End Try
    End Using
  End Sub
End Class
