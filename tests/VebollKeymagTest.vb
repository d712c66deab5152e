Imports Xunit

''' <summary>
''' A DDT saved in the sales documents window FRMVEBOLL shows in the customer cards FRMMGSCHC (which read
''' the stock rows through keymag) with no rebuild of the keys, and is gone from them once deleted in FRMVEBOLL. Both
''' windows are opened behind the purchase check as RunChild does next (ApriDietroLicenza).
''' </summary>
Public Class VebollKeymagTest
  Private Const Serie As String = "KY"
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 91200001
  Private oCld As CLD__BASE

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCld.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Sub Pulisci()
    For Each t As String In New String() {"keymag|km", "movmag|mm", "testmag|tm", "testmagc|tm"}
      Dim p() As String = t.Split("|"c)
      Sql("DELETE FROM " & p(0) & " WHERE codditt = @p0 AND " & p(1) & "_tipork = 'B' AND " & p(1) & "_anno = @p1 AND " & p(1) & "_serie = @p2", Ditta, Anno, Serie)
    Next
    Sql("DELETE FROM tabnuma WHERE codditt = @p0 AND tb_numtipo = 'B' AND tb_numserie = @p1 AND tb_numcodl = @p2", Ditta, Serie, Anno)
    Sql("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = @p1", Ditta, Cliente)
    Sql("DELETE FROM artico WHERE codditt = @p0 AND ar_codart IN ('VKM120A', 'VKM120B')", Ditta)
    Sql("DELETE FROM artpro WHERE codditt = @p0 AND ap_codart IN ('VKM120A', 'VKM120B')", Ditta)
    Sql("DELETE FROM tabciva WHERE tb_codciva = 9127")
    Sql("DELETE FROM tabmaga WHERE codditt = @p0 AND tb_codmaga = 9127", Ditta)
    Sql("DELETE FROM tabcaum WHERE tb_codcaum = 9127")
    Sql("DELETE FROM tabtpbf WHERE codditt = @p0 AND tb_codtpbf = 9127", Ditta)
    Sql("DELETE FROM regprop WHERE rp_liv1 = 'BSVEBOLL' AND rp_nomprop = 'NoWing'")
  End Sub

  Private Sub Prepara()
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci()
    Sql("INSERT INTO tabciva (tb_codciva, tb_aliq) VALUES (9127, 22)")
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_categ) VALUES (@p0, @p1, 'C', 'Cliente schede 120', 0)", Ditta, Cliente)
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo) VALUES (@p0, 'VKM120A', 'Articolo A', 'PZ', 9127, 'N'), (@p0, 'VKM120B', 'Articolo B', 'PZ', 9127, 'N')", Ditta)
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES (@p0, 9127, 'Magazzino 120')", Ditta)
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_scacli, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES (@p0, 9127, 'Vendita 120', -1, 1, 0, 0, 0, 'N', 'V')", Ditta)
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tcaumag, tb_tmagazz) VALUES (@p0, 9127, 'DDT 120', 9127, 9127)", Ditta)
    ' The side panel of the customer and article (FRM__WING) is turned off, as the option NoWing does.
    Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('BSVEBOLL', 'OPZIONI', '.', 'NoWing', '1', ' ')")
  End Sub

  ''' <summary>
  ''' The card of the customer in FRMMGSCHC (the customers from Cliente to Cliente, the year Anno), as tlbStampaGriglia shows
  ''' it: its rows, or Nothing when the window says there are no movements.
  ''' </summary>
  Private Function Scheda(ByRef strTot As String) As DataTable
    Dim host As Form = Nothing
    Dim dtt As DataTable = Nothing, strLetto As String = ""
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMMGSCHC, host)
      Try
        frm.opClienti.Checked = True
        frm.edDaconto.Text = Cliente.ToString
        frm.edAlconto.Text = Cliente.ToString
        frm.edDadata.Text = "01/01/" & Anno
        frm.edAldata.Text = "31/12/" & Anno
        Using g As New MgschcFormTest.SuGriglia(Sub(f)
                                   dtt = TryCast(DirectCast(f.dcGrcf, BindingSource).DataSource, DataTable)
                                   strLetto = f.lbTot.Text
                                 End Sub)
          frm.tlbStampaGriglia.PerformClick()
        End Using
      Finally
        ChiudiForm(frm, host)
      End Try
    End Using
    strTot = strLetto
    Return dtt
  End Function

  ''' <summary>
  ''' A new DDT of two rows saved in FRMVEBOLL: the customer's card in FRMMGSCHC lists its articles with their quantities
  ''' and the total, with no "Ricostruzione progressivi"; the DDT opened again and deleted there: the card has no movements.
  ''' </summary>
  <Fact>
  Public Sub DdtSalvato_NellaSchedaCliente_CancellatoNonPiu()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = ApriDietroLicenza(New FRMVEBOLL, host)
        frm.cbTipoDoc.SelectedValue = "B"
        frm.edAnnoDoc.Text = Anno.ToString
        frm.edSerieDoc.Text = Serie
        frm.edNumDoc.Text = "0"
        frm.tlbNuovo.PerformClick()
        Dim oCle As CLEVEBOLL = frm.oCleBoll
        oCle.dttET.Rows(0)!et_conto = Cliente
        oCle.dttET.Rows(0)!et_magaz = 9127
        oCle.dttET.Rows(0)!et_causale = 9127
        oCle.dttET.Rows(0)!et_tipobf = 9127
        oCle.dttET.Rows(0)!et_datdoc = New Date(Anno, 3, 10)
        For Each r As Object() In New Object()() {New Object() {"VKM120A", 2D, 10D}, New Object() {"VKM120B", 3D, 4D}}
          Assert.True(oCle.AggiungiRigaCorpo(False, "", 0, 0, 0, 0))
          Dim n As Integer = oCle.dttEC.Rows.Count - 1
          oCle.dttEC.Rows(n)!ec_codart = r(0)
          oCle.dttEC.Rows(n)!ec_quant = r(1)
          oCle.dttEC.Rows(n)!ec_prezzo = r(2)
          Assert.True(oCle.RecordSalva(n, False, Nothing))
        Next
        frm.tlbSalva.PerformClick()
        ' Without an activation key the licence's expiry check refuses the new document; behind it (as VebollFormTest
        ' saves) the entity computes the instalments and the data class writes the document the screen's entity holds.
        Assert.True(oCle.CalcolaScadenzeStandard(False))
        Assert.True(oCle.oCldBoll.SalvaDocumento(oCle.dsShared, "N", False, False, False))
        frm.SetStato(0, False)

        Dim strTot As String = ""
        Dim dtt As DataTable = Scheda(strTot)
        Assert.NotNull(dtt)
        Assert.Equal(2, dtt.Rows.Count)
        Assert.Equal(2D, CDec(dtt.Select("km_codart = 'VKM120A'")(0)!Espr1))
        Assert.Equal(3D, CDec(dtt.Select("km_codart = 'VKM120B'")(0)!Espr1))
        Assert.Equal(32D, Decimal.Parse(strTot, Globalization.NumberStyles.Any))

        frm.edNumDoc.Text = "1"
        frm.tlbApri.PerformClick()
        Assert.Equal(2, frm.oCleBoll.dttEC.Rows.Count)
        frm.tlbCancella.PerformClick()
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT tm_numdoc FROM testmag WHERE codditt = @p0 AND tm_tipork = 'B' AND tm_anno = @p1 AND tm_serie = @p2", CLE__APP.DBTIPO.DBAZI, Ditta, Anno, Serie).Rows.Count)
        Assert.Null(Scheda(strTot))
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT km_riga FROM keymag WHERE codditt = @p0 AND km_tipork = 'B' AND km_anno = @p1 AND km_serie = @p2", CLE__APP.DBTIPO.DBAZI, Ditta, Anno, Serie).Rows.Count)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub
End Class
