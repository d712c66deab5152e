Imports Xunit

''' <summary>
''' 220 FRMCGLIQI (opened behind CLE__APP.CanExecute, as CgliqiFormTest does): the definitive settlement of a month asks
''' for the payment data on FRMCGLIQ3.
''' </summary>
Public Class CgliqiDefinitivaTest
  Private Const ANNO As Integer = 2038
  Private Const ATTI As Integer = 98

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM moviva WHERE codditt = @p0 AND mi_codiva = 9823", CLE__APP.DBTIPO.DBAZI, Ditta)
    oCld.ExecutePar("DELETE FROM liqiva WHERE codditt = @p0 AND li_codiva = 9823", CLE__APP.DBTIPO.DBAZI, Ditta)
    For Each strTab As String In New String() {"tablipe WHERE codditt = @p0 AND tb_lipeanno", "tabduri WHERE codditt = @p0 AND tb_anno", "tabatti WHERE codditt = @p0 AND tb_anno", "anaziva WHERE codditt = @p0 AND ai_aanno"}
      oCld.ExecutePar("DELETE FROM " & strTab & " = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, ANNO)
    Next
    oCld.ExecutePar("DELETE FROM tabciva WHERE tb_codciva = 9823", CLE__APP.DBTIPO.DBAZI)
  End Sub

  ''' <summary>
  ''' A sale of March on register 98, the settlement of March run definitive as the window's print runs it: FRMCGLIQ3
  ''' shows (confirmed as it comes) and the month is written definitive in tablipe.
  ''' </summary>
  <Fact>
  Public Sub Definitiva_ApreFrmcgliq3ESalvaIlMese()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO tabciva (tb_codciva, tb_desciva, tb_aliq, tb_tipiva, tb_inded, tb_codagr, tb_art73t, tb_nocalcint) VALUES (9823, 'IVA 22 DEF', 22, 0, 0, 0, '0', 'N')", CLE__APP.DBTIPO.DBAZI)
    oCld.ExecutePar("INSERT INTO tabatti (codditt, tb_codatti, tb_anno, tb_atmentri, tb_prorata, tb_ventilcorr, tb_agricsem, tb_beniusat, tb_aliqesen, tb_desatti) VALUES (@p0, @p1, @p2, 'M', 'N', 'N', 'N', 'N', 0, 'DEF')", CLE__APP.DBTIPO.DBAZI, Ditta, ATTI, ANNO)
    oCld.ExecutePar("INSERT INTO anaziva (codditt, ai_aanno, ai_codditcg, ai_pgulrir) VALUES (@p0, @p1, '', 0)", CLE__APP.DBTIPO.DBAZI, Ditta, ANNO)
    oCld.ExecutePar("INSERT INTO tabduri (codditt, tb_anno, tb_ucodatti, tb_utipreg, tb_unumreg) VALUES (@p0, @p1, @p2, 'V', 98)", CLE__APP.DBTIPO.DBAZI, Ditta, ANNO, ATTI)
    oCld.ExecutePar("INSERT INTO moviva (codditt, mi_datreg, mi_numreg, mi_riga, mi_datreg3, mi_dtcomiva, mi_tregiva, mi_nregiva, mi_codiva, mi_aliqiva," &
                    " mi_indetr, mi_conto, mi_imponib, mi_importo, mi_integr, mi_tipoivaed, mi_causale) VALUES (@p0, @p1, 1, 1, @p1, @p1, 'V', 98, 9823, 22, 0, 0, -1000, -220, 'N', ' ', 0)",
                    CLE__APP.DBTIPO.DBAZI, Ditta, New Date(ANNO, 3, 15))
    Dim host As Form = Nothing
    Dim bLiq3 As Boolean = False
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMCGLIQI, host)
      Try
        Dim strDataLiqIni As String = "", strDataLiqFin As String = "", strTest As String = "", strReg As String = ""
        Dim nMese, nAnnoLiq, lCountLog As Integer
        Dim dVers As Decimal = 0, strVersData As String = "", strVersAzcr As String = "", lDipe As Integer = 0, lAzie As Integer = 0
        Dim nRc As Integer = -1
        Dim oCle As CLECGLIQI = frm.oCleLiqi
        oCle.strDitta = Ditta
        oCle.lIILiqiva = frm.lIILiqiva
        oCle.lIITTProvent = frm.lIITTProvent
        oCle.lIITTIncsosp = frm.lIITTIncsosp
        oCle.LogWrite("START", False)
        Dim bOk As Boolean
        Using tmr As New Timer With {.Interval = 100}
          AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If f.Name = "FRMCGLIQ3" AndAlso f.Visible Then
                                     tmr.Stop()
                                     bLiq3 = True
                                     CObj(f).cmdOk.PerformClick()
                                     Exit For
                                   End If
                                 Next
                               End Sub
          tmr.Start()
          bOk = oCle.CalcolaLiquidazione("D", 3, IntSetDate("01/03/" & ANNO), IntSetDate("31/03/" & ANNO), "", "A", False, "R", strDataLiqIni, strDataLiqFin,
                                         nMese, nAnnoLiq, "M", False, "S", strTest, 0, dVers, strVersData, strVersAzcr, lDipe, lAzie,
                                         False, ANNO, False, "M", 0, strReg, False, False, True, False, nRc, lCountLog)
        End Using
        Assert.True(bLiq3)
        Assert.True(bOk)
        Assert.Equal(0, nRc)
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT tb_prodef, tb_totivadov FROM tablipe WHERE codditt = @p0 AND tb_lipeanno = @p1 AND tb_lipemese = 3 AND tb_lipecodatti = 0",
                                                    CLE__APP.DBTIPO.DBAZI, Ditta, ANNO)
        Assert.Equal("D", NTSCStr(Assert.Single(dtt.Select())!tb_prodef))
        Assert.Equal(220D, NTSCDec(dtt.Rows(0)!tb_totivadov))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
