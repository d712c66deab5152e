Imports Xunit

''' <summary>
''' 074: FRMORGSOR behind the purchase check with the retail module on (bModGPV): an order made by the
''' point of sale (td_retail "S") opens with what makes its values locked (SetBlocchiRetail); another
''' order opens as usual.
''' </summary>
Public Class OrgsorRetailFormTest
  Private Const Serie As String = "J"
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 95740011
  Private oCld As CLD__BASE

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCld.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Sub Pulisci()
    Sql("DELETE FROM movord WHERE codditt = @p0 AND mo_tipork = 'R' AND mo_anno = @p1 AND mo_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM testord WHERE codditt = @p0 AND td_tipork = 'R' AND td_anno = @p1 AND td_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = @p1", Ditta, Cliente)
  End Sub

  ''' <summary>The order nNum opened from the home panel, the retail module on.</summary>
  Private Function Apri(ByRef host As Form, ByVal nNum As Integer) As Object
    Dim frm As Object = ApriDietroLicenza(New FRMORGSOR, host)
    frm.oCleGsor.bModGPV = True
    frm.cbTipoDoc.SelectedValue = "R"
    frm.edAnnoDoc.Text = Anno.ToString
    frm.edSerieDoc.Text = Serie
    frm.edNumDoc.Text = nNum.ToString
    frm.tlbApri.PerformClick()
    Assert.Equal(nNum, CLN__STD.NTSCInt(frm.oCleGsor.dttET.Rows(0)!et_numdoc))
    Return frm
  End Function

  <Fact>
  Public Sub OrdineRetail_Bloccato()
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci()
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES (@p0, @p1, 'C', 'Cliente retail 074')", Ditta, Cliente)
    Sql("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_datord, td_valuta, td_flevas, td_retail)" &
        " VALUES (@p0, 'R', @p1, @p2, 1, @p3, @p4, 0, 'C', 'S'), (@p0, 'R', @p1, @p2, 2, @p3, @p4, 0, 'C', 'N')", Ditta, Anno, Serie, Cliente, New Date(Anno, 3, 2))
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = Apri(host, 1)
        Assert.False(CBool(frm.edEt_conto.Enabled))
        Assert.False(CBool(frm.edEt_codpaga.Enabled))
        Assert.False(CBool(frm.tlbImport.Enabled))
        Assert.False(CBool(frm.ec_prezzo.Enabled))
        Assert.False(CBool(frm.grvRighe.NTSAllowInsert))
        ChiudiForm(frm, host)
        ' An order of the office: nothing locked.
        frm = Apri(host, 2)
        Assert.True(CBool(frm.edEt_codpaga.Enabled))
        Assert.True(CBool(frm.tlbImport.Enabled))
        Assert.True(CBool(frm.grvRighe.NTSAllowInsert))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub
End Class
