Imports Xunit

''' <summary>
''' 246: the dialog FRMORSEOS (BNORSEOS) of the generation of orders from order proposals, on
''' CLEORGNOR (555, BEORGNOR): opened as its caller opens it (Init, InitEntity, then shown), it
''' proposes the next number of the order type and, on OK, remembers year, series and bill/invoice type.
''' </summary>
Public Class OrseosFormTest
  Private Const TPBF As Integer = 92461
  Private Const STAG As Integer = 92461

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DELETE FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = 'O' AND tb_numserie = 'W'")
    oCld.ExecutePar("DELETE FROM tabtpbf WHERE codditt = 'DEMO' AND tb_codtpbf = @p0", CLE__APP.DBTIPO.DBAZI, TPBF)
    oCld.ExecutePar("DELETE FROM tabstag WHERE codditt = 'DEMO' AND tb_codstag = @p0", CLE__APP.DBTIPO.DBAZI, STAG)
    oCld.Execute("DELETE FROM regprop WHERE rp_liv1 IN ('Bsorgsor', 'Bsorgnor', 'BSORGNOR') AND rp_liv2 = 'Recent'")
    oCld.ExecutePar("DELETE FROM regdir WHERE rd_liv1 IN (@p0, @p1)", CLE__APP.DBTIPO.DBAZI, "Bsorgsor", "Bsorgnor")
  End Sub

  Private Function Apri(ByVal oCle As CLEORGNOR, ByRef host As Form) As FRMORSEOS
    Dim frm As New FRMORSEOS
    frm.InitEntity(oCle)
    Return ApriDietroLicenza(frm, host)
  End Function

  Private Function Entita(ByVal oCld As CLD__BASE) As CLEORGNOR
    Dim oApp As CLE__APP = NuovaApp()
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Dim oCle As New CLEORGNOR
    oCle.Init(oApp, Nothing, oMenu.oCleComm, "", False, "", "")
    oCle.strDittaCorrente = Ditta
    oCle.strOrdlistTipork = "O"
    Return oCle
  End Function

  <Fact>
  Public Sub Ok_NumeroPropostoETipoBFRicordati()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO tabnuma (codditt, tb_numtipo, tb_numserie, tb_numcodl, tb_numprog) VALUES ('DEMO', 'O', 'W', @p0, 41)", CLE__APP.DBTIPO.DBAZI, Now.Year)
    oCld.ExecutePar("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf) VALUES ('DEMO', @p0, 'Tipo 246')", CLE__APP.DBTIPO.DBAZI, TPBF)
    oCld.ExecutePar("INSERT INTO tabstag (codditt, tb_codstag, tb_desstag) VALUES ('DEMO', @p0, 'Stagione 246')", CLE__APP.DBTIPO.DBAZI, STAG)
    oCld.Execute("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_nomprop, rp_valprop) VALUES ('Bsorgsor', 'Recent', '.', ' ', 'SerieOrdineNuovo', 'W')")
    Dim oCle As CLEORGNOR = Entita(oCld)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMORSEOS = Apri(oCle, host)
      Try
        Assert.Equal("W", frm.edSerie.Text)
        Assert.Equal("42", frm.edNumero.Text)
        frm.edTipobf.Text = TPBF.ToString
        frm.edTipoBf_ValidatedAndChanged(frm.edTipobf, EventArgs.Empty)
        Assert.Equal("Tipo 246", frm.lbTipobf.Text)
        frm.edStagione.Text = STAG.ToString
        frm.ckPrivilegiaTipoBF_CF.Checked = True
        frm.cmdOk.PerformClick()
        Application.DoEvents()
        Assert.Empty(op.lstRisposte)
        Assert.True(frm.bOk)
        Assert.True(oCle.bPrivilegiaTipoBF_CF)
        Dim dtt As DataTable = oCld.OpenRecordset("SELECT rp_nomprop, rp_valprop FROM regprop WHERE rp_liv1 IN ('Bsorgsor', 'Bsorgnor') AND rp_liv2 = 'Recent' ORDER BY rp_nomprop")
        Dim dic As New Dictionary(Of String, String)
        For Each dtr As DataRow In dtt.Rows
          dic(NTSCStr(dtr!rp_nomprop)) = NTSCStr(dtr!rp_valprop)
        Next
        Assert.Equal(Now.Year.ToString, dic("AnnoOrdineNuovo"))
        Assert.Equal("W", dic("SerieOrdineNuovo"))
        Assert.Equal(TPBF.ToString, dic("TipoBFNuovoOF"))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub Ok_SenzaTipoBF_NonConferma()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    Dim oCle As CLEORGNOR = Entita(oCld)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMORSEOS = Apri(oCle, host)
      Try
        frm.edTipobf.Text = "0"
        frm.cmdOk.PerformClick()
        Application.DoEvents()
        Assert.Equal(1, op.lstRisposte.Count)
        Assert.False(frm.bOk)
        Assert.Equal(0, oCld.OpenRecordset("SELECT rp_nomprop FROM regprop WHERE rp_liv1 = 'Bsorgsor' AND rp_liv2 = 'Recent'").Rows.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TipoBFInesistente_Rifiutato()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    Dim oCle As CLEORGNOR = Entita(oCld)
    Dim lstMsg As New List(Of String)
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
    Dim strDescr As String = ""
    Assert.False(oCle.edTipoBf_Validated(TPBF, strDescr))
    Assert.Contains(lstMsg, Function(s) s.Contains(TPBF.ToString) AndAlso s.Contains("inesistente"))
  End Sub
End Class
