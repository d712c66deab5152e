Imports Xunit

''' <summary>
''' 245: the restocking of the shops FRMREGNOR (BNREGNOR) with its dialog FRMREDATI, on CLEREGNOR
''' (492, data CLDREGNOR 493). Its module is not in the licence, so the tests open the windows behind
''' CanExecute, created and Init'ed as RunChild does next. FRMREGNOR's Load goes on only with the
''' company's module Ordini, which no key gives here: the test sees it close. Its search and
''' generation are then run as it runs them: the entity's GetArticoli, the dialog FRMREDATI on that
''' entity (cmdOk), the entity's GeneraAssortimento.
''' </summary>
Public Class RegnorFormTest
  Private Const NEG As Integer = 9245
  Private Const ART As String = "RG245"

  Private Function NuovaEntity() As CLEREGNOR
    Dim oApp As CLE__APP = NuovaApp()
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Dim oCle As New CLEREGNOR
    Assert.True(oCle.Init(oApp, Nothing, oMenu.oCleComm, "TABMAGA", False, "", ""))
    oCle.strDittaCorrente = Ditta
    Return oCle
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM movord WHERE codditt = 'DEMO' AND mo_codart = @p0", CLE__APP.DBTIPO.DBAZI, ART)
    oCld.ExecutePar("DELETE FROM testord WHERE codditt = 'DEMO' AND td_tipork = 'X' AND td_serie = 'Q' AND td_magaz2 = @p0", CLE__APP.DBTIPO.DBAZI, NEG)
    oCld.ExecutePar("DELETE FROM artpro WHERE codditt = 'DEMO' AND ap_codart = @p0", CLE__APP.DBTIPO.DBAZI, ART)
    oCld.ExecutePar("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = @p0", CLE__APP.DBTIPO.DBAZI, ART)
    oCld.ExecutePar("DELETE FROM tabmaga WHERE codditt = 'DEMO' AND tb_codmaga = @p0", CLE__APP.DBTIPO.DBAZI, NEG)
    oCld.ExecutePar("DELETE FROM tabstab WHERE codditt = 'DEMO' AND tb_codstab = @p0", CLE__APP.DBTIPO.DBAZI, NEG)
    oCld.ExecutePar("DELETE FROM tabtpbf WHERE codditt = 'DEMO' AND tb_codtpbf = @p0", CLE__APP.DBTIPO.DBAZI, NEG)
    oCld.ExecutePar("DELETE FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = 'X' AND tb_numserie = 'Q' AND tb_numcodl = @p0", CLE__APP.DBTIPO.DBAZI, Now.Year)
  End Sub

  Private Sub Righe(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("INSERT INTO tabstab (codditt, tb_codstab, tb_desstab, tb_seriedef, tb_tipoappr) VALUES ('DEMO', @p0, 'Negozio 245', 'Q', 'T')", CLE__APP.DBTIPO.DBAZI, NEG)
    oCld.ExecutePar("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga, tb_codstab) VALUES ('DEMO', @p0, 'Magazzino 245', @p1)", CLE__APP.DBTIPO.DBAZI, NEG, NEG)
    oCld.ExecutePar("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf) VALUES ('DEMO', @p0, 'Tipo 245')", CLE__APP.DBTIPO.DBAZI, NEG)
    oCld.ExecutePar("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_scomin, ar_minord, ar_forn) VALUES ('DEMO', @p0, 'Articolo 245', 10, 0, 0)", CLE__APP.DBTIPO.DBAZI, ART)
    oCld.ExecutePar("INSERT INTO artpro (codditt, ap_codart, ap_magaz, ap_fase, ap_esist, ap_ordin, ap_impeg, ap_prenot) VALUES ('DEMO', @p0, @p1, 0, 3, 0, 0, 0)", CLE__APP.DBTIPO.DBAZI, ART, NEG)
  End Sub

  ''' <summary>The dialog FRMREDATI on oCle, for shop NEG restocked from the head office, shown behind the licence check.</summary>
  Private Function ApriDati(ByVal oCle As CLEREGNOR, ByRef host As Form) As Object
    Dim frm As New FRMREDATI
    frm.InitEntity(oCle)
    frm.lNegozio = NEG
    frm.strRiordina = "S"
    Return ApriDietroLicenza(frm, host)
  End Function

  <Fact>
  Public Sub Apertura_SenzaModuloOrdini_SiChiude()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMREGNOR, host)
      Try
        Assert.NotEmpty(op.lstRisposte)
        Assert.True(frm.IsDisposed OrElse Not frm.Visible)
        Assert.Null(frm.grAsso.DataSource)
      Finally
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub RicostituzioneScorta_ImpegnoDiTrasferimentoDallaSede()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    Righe(oCld)
    oCld.ExecutePar("INSERT INTO tabnuma (codditt, tb_numtipo, tb_numserie, tb_numcodl, tb_numprog) VALUES ('DEMO', 'X', 'Q', @p0, 500)", CLE__APP.DBTIPO.DBAZI, Now.Year)
    Dim host As Form = Nothing
    Dim oCle As CLEREGNOR = NuovaEntity()
    Using op As New OperatoreCheRisponde
      Try
        oCle.strWhere = "'" & ART & "'"
        Dim dttAsso As DataTable = Nothing
        Assert.True(oCle.GetArticoli(NEG, "S", "S", Now.AddDays(-7), Now, dttAsso, True, False, False))
        Assert.Equal(1, dttAsso.Rows.Count)
        Assert.Equal(7D, NTSCDec(dttAsso.Rows(0)!xx_daord))

        oCle.strDatiTipo = "X"
        Dim frm As Object = ApriDati(oCle, host)
        Try
          Assert.Equal("501", frm.edNumordOrd.Text)
          frm.edTipoBf.Text = NEG.ToString
          frm.cmdOk.PerformClick()
          Application.DoEvents()
        Finally
          ChiudiForm(frm, host)
        End Try
        Assert.False(oCle.bDatiAnnullato)
        Assert.Equal(501, oCle.lDatiNumord)
        Assert.True(oCle.GeneraAssortimento("S", "X", dttAsso.Copy))

        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT testord.td_numord, testord.td_magaz2, movord.mo_quant FROM testord INNER JOIN movord ON movord.codditt = testord.codditt" & _
          " AND mo_tipork = testord.td_tipork AND mo_anno = testord.td_anno AND mo_serie = testord.td_serie AND mo_numord = testord.td_numord WHERE testord.codditt = 'DEMO' AND mo_codart = @p0", CLE__APP.DBTIPO.DBAZI, ART)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(501, NTSCInt(dtt.Rows(0)!td_numord))
        Assert.Equal(NEG, NTSCInt(dtt.Rows(0)!td_magaz2))
        Assert.Equal(7D, NTSCDec(dtt.Rows(0)!mo_quant))
        Assert.Equal(7D, NTSCDec(oCld.OpenRecordsetPar("SELECT ap_ordin FROM artpro WHERE codditt = 'DEMO' AND ap_codart = @p0 AND ap_magaz = @p1", CLE__APP.DBTIPO.DBAZI, ART, NEG).Rows(0)(0)))
        Assert.Equal(501, NTSCInt(oCld.OpenRecordsetPar("SELECT tb_numprog FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = 'X' AND tb_numserie = 'Q' AND tb_numcodl = @p0", CLE__APP.DBTIPO.DBAZI, Now.Year).Rows(0)(0)))
        ' Searched again, the shop's stock with what is on order is at its minimum: nothing left to restock.
        Assert.True(oCle.GetArticoli(NEG, "S", "S", Now.AddDays(-7), Now, dttAsso, False, False, False))
        Assert.Equal(0, dttAsso.Rows.Count)
      Finally
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub NumerazioneNonAttiva_NienteConferma()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    Righe(oCld)
    Dim host As Form = Nothing
    Dim oCle As CLEREGNOR = NuovaEntity()
    oCle.strDatiTipo = "X"
    Using op As New OperatoreCheRisponde
      Try
        Dim frm As Object = ApriDati(oCle, host)
        Try
          Assert.Equal(0, NTSCInt(frm.lNumProposto))
          frm.edTipoBf.Text = NEG.ToString
          frm.cmdOk.PerformClick()
          Application.DoEvents()
          Assert.True(oCle.bDatiAnnullato)
          Assert.Equal(0, oCle.lDatiNumord)
        Finally
          ChiudiForm(frm, host)
        End Try
      Finally
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
