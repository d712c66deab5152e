Imports Xunit

''' <summary>
''' 088: the extended filters control NTSXXFILT (BNXXFILT) on CLEXXFILT (395) and CLDXXFILT (036),
''' hosted on a program window as a screen hosts it (NTSSetParam, AggiungiTabella, InizializzaFiltri).
''' </summary>
Public Class FiltDialogTest
  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.Execute("INSERT INTO campi (cb_nomtab, cb_nomcampo, cb_descampo, cb_tipocampo, cb_size, cb_ordinalposition) VALUES ('tabciva', 'tb_codciva', 'ZZ Codice IVA', 4, 9, 1)")
    oCld.Execute("INSERT INTO tabelle (cb_nomtab, cb_destab) VALUES ('tabciva', 'ZZ Codici IVA')")
    For Each n As Integer In New Integer() {9901, 9902, 9903}
      oCld.ExecutePar("INSERT INTO tabciva (tb_codciva, tb_desciva) VALUES (@p0, 'ZZ filt')", CLE__APP.DBTIPO.DBAZI, n)
    Next
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DELETE FROM campi WHERE cb_nomtab = 'tabciva' AND cb_descampo = 'ZZ Codice IVA'")
    oCld.Execute("DELETE FROM tabelle WHERE cb_nomtab = 'tabciva' AND cb_destab = 'ZZ Codici IVA'")
    oCld.Execute("DELETE FROM tabciva WHERE tb_codciva IN (9901, 9902, 9903)")
    oCld.Execute("DELETE FROM regprop WHERE rp_liv1 = 'BSZZFILT'")
    oCld.ExecutePar("DELETE FROM regdir WHERE rd_liv1 = @p0", CLE__APP.DBTIPO.DBAZI, "BSZZFILT")
  End Sub

  ''' <summary>The control on the window, set up as its host screen does.</summary>
  Private Function Filtri(ByVal frm As FRM__CHIL) As NTSXXFILT
    Dim ctl As New NTSXXFILT
    frm.Controls.Add(ctl)
    ctl.NTSSetParam(frm.oMenu, "Filtri", "BSZZFILT", Nothing)
    Assert.NotNull(ctl.oCleFilt)
    Assert.True(ctl.AggiungiTabella("tabciva"))
    Assert.True(ctl.InizializzaFiltri())
    Return ctl
  End Function

  <Fact>
  Public Sub FiltroTra_SqlSceglieLeRighe_EFiltriSalvati()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRM__CHIL = DirectCast(ApriForm("BN__CIVA", "FRM__CIVA", host), FRM__CHIL)
      Try
        Dim ctl As NTSXXFILT = Filtri(frm)
        ' The field picked on the first row brings its description and type; "between" 9901 and 9902.
        Dim dtr As DataRow = ctl.dttFilt.Rows(0)
        dtr("xx_nome") = "tabciva.tb_codciva"
        Assert.Equal("ZZ Codice IVA", dtr("xx_descampo"))
        Assert.Equal(4, NTSCInt(dtr("xx_tipocampo")))
        dtr("xx_tipo") = "BET"
        dtr("xx_valore") = "9901"
        dtr("xx_valorea") = "9902"
        Dim strWhere As String = ctl.GeneraQuerySQL()
        Dim dtt As DataTable = oCld.OpenRecordset("SELECT tb_codciva FROM tabciva WHERE " & strWhere & " ORDER BY tb_codciva")
        Assert.Equal(2, dtt.Rows.Count)
        Assert.Equal(9902, NTSCInt(dtt.Rows(1)!tb_codciva))
        Assert.Equal("{tabciva.tb_codciva} in 9901 to 9902", ctl.GeneraQueryReport())

        ' Saved with their values, the filters come back on the next opening.
        ctl.ckAncheValori.Checked = True
        ctl.cmdSalvaFiltri_Click(Nothing, EventArgs.Empty)
        Dim ctl2 As NTSXXFILT = Filtri(frm)
        Assert.True(ctl2.ckAncheValori.Checked)
        Assert.Equal("tabciva.tb_codciva", ctl2.dttFilt.Rows(0)("xx_nome"))
        Assert.Equal("9902", ctl2.dttFilt.Rows(0)("xx_valorea"))
        Assert.Equal(strWhere, ctl2.GeneraQuerySQL())
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub CampoNonFiltrabile_Messaggio_ERigaVuota()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRM__CHIL = DirectCast(ApriForm("BN__CIVA", "FRM__CIVA", host), FRM__CHIL)
      Try
        Dim ctl As NTSXXFILT = Filtri(frm)
        Dim lstMsg As New List(Of String)
        AddHandler ctl.oCleFilt.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        ctl.dttFilt.Rows(0)("xx_nome") = "tabciva.tb_nonesiste"
        Assert.Contains(lstMsg, Function(s) s.Contains("tb_nonesiste"))
        Assert.Equal("-", ctl.dttFilt.Rows(0)("xx_nome"))
        Assert.Equal("", ctl.GeneraQuerySQL())
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
