Imports Xunit

''' <summary>
''' 074: the contracts tab of the orders window FRMORGSOR (CLEORGSOR on 500 CLEMGDOCU), opened behind
''' the purchase check with the module of contracts and commercial conditions taken as bought.
''' </summary>
Public Class OrgsorContrattiFormTest
  Private Const Serie As String = "Q"
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 95740501
  Private oCld As CLD__BASE

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCld.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Sub Pulisci()
    Sql("DELETE FROM movord WHERE codditt = @p0 AND mo_tipork = 'R' AND mo_anno = @p1 AND mo_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM testord WHERE codditt = @p0 AND td_tipork = 'R' AND td_anno = @p1 AND td_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM tabnuma WHERE codditt = @p0 AND tb_numtipo = 'R' AND tb_numserie = @p1 AND tb_numcodl = @p2", Ditta, Serie, Anno)
    Sql("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = @p1", Ditta, Cliente)
    Sql("DELETE FROM refites WHERE codditt = @p0 AND ret_codtes IN (9574, 9575)", Ditta)
    Sql("DELETE FROM tabrepr WHERE codditt = @p0 AND tb_codrepr = 9574", Ditta)
  End Sub

  ''' <summary>
  ''' A new customer commitment (type R): the load-contracts button puts the customer's two
  ''' contracts in force on the promotions' date in the head's slots and the company's promotion in
  ''' its grid; the order written behind the licence's expiry check by the data class keeps them.
  ''' </summary>
  <Fact>
  Public Sub BottoneCaricaContratti_OrdineCliente()
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci()
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES (@p0, @p1, 'C', 'Cliente contratti 074')", Ditta, Cliente)
    Sql("INSERT INTO refites (codditt, ret_codtes, ret_destes, ret_conto, ret_coddest, ret_dtiniz) VALUES (@p0, 9574, 'Contratto 074', @p1, 0, @p2), (@p0, 9575, 'Contratto 074 bis', @p1, 0, NULL)",
        Ditta, Cliente, New Date(Anno, 1, 1))
    Sql("INSERT INTO tabrepr (codditt, tb_codrepr, tb_desrepr, tb_tipopr, tb_fltutti, tb_scont1) VALUES (@p0, 9574, 'Promo 074', 'S', 'S', 5)", Ditta)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = ApriDietroLicenza(New FRMORGSOR, host)
        frm.cbTipoDoc.SelectedValue = "R"
        frm.edAnnoDoc.Text = Anno.ToString
        frm.edSerieDoc.Text = Serie
        frm.edNumDoc.Text = "0"
        frm.tlbNuovo.PerformClick()
        Dim oCle As CLEORGSOR = frm.oCleGsor
        Assert.False(oCle.bModCCC)
        oCle.bModCCC = True
        oCle.dttET.Rows(0)!et_conto = Cliente
        oCle.dttET.Rows(0)!et_datpromo = New Date(Anno, 3, 10)
        frm.cmdCaricaContratti_Click(Nothing, EventArgs.Empty)
        Assert.Equal(9574, CLN__STD.NTSCInt(oCle.dttET.Rows(0)!et_codtes))
        Assert.Equal(9575, CLN__STD.NTSCInt(oCle.dttET.Rows(0)!et_codtes2))
        Assert.Equal(0, CLN__STD.NTSCInt(oCle.dttET.Rows(0)!et_codtes3))
        Assert.Equal(1, CType(frm.grPromo.DataSource, BindingSource).Count)
        Dim strErr As String = ""
        Assert.True(oCle.oCldGsor.SalvaOrdine(oCle.dsShared, "N", strErr), strErr)
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT td_codtes, td_codtes2, td_datpromo FROM testord WHERE codditt = @p0 AND td_tipork = 'R' AND td_anno = @p1 AND td_serie = @p2",
                                                     CLE__APP.DBTIPO.DBAZI, Ditta, Anno, Serie)
        Assert.Equal(9574, CLN__STD.NTSCInt(dtt.Rows(0)!td_codtes))
        Assert.Equal(9575, CLN__STD.NTSCInt(dtt.Rows(0)!td_codtes2))
        Assert.Equal(New Date(Anno, 3, 10), CLN__STD.NTSCDate(dtt.Rows(0)!td_datpromo))
        ' On a date before the first contract starts, only the second is in force.
        oCle.dttET.Rows(0)!et_datpromo = New Date(Anno - 1, 12, 1)
        frm.cmdCaricaContratti_Click(Nothing, EventArgs.Empty)
        Assert.Equal(9575, CLN__STD.NTSCInt(oCle.dttET.Rows(0)!et_codtes))
        Assert.Equal(0, CLN__STD.NTSCInt(oCle.dttET.Rows(0)!et_codtes2))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub
End Class
