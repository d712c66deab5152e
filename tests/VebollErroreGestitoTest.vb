Imports Xunit

''' <summary>
''' 141 FRMVEBOLL, opened behind the purchase check: an error in a toolbar handler that reports through GestErr is
''' shown as a message and the window goes on.
''' </summary>
Public Class VebollErroreGestitoTest
  Private Const Serie As String = "E4"
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 91440001
  Private oCld As CLD__BASE

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCld.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Sub Pulisci()
    Sql("DELETE FROM testmag WHERE codditt = @p0 AND tm_anno = @p1 AND tm_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM movmag WHERE codditt = @p0 AND mm_anno = @p1 AND mm_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM tabnuma WHERE codditt = @p0 AND tb_numserie = @p1 AND tb_numcodl = @p2", Ditta, Serie, Anno)
    Sql("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = @p1", Ditta, Cliente)
    Sql("DELETE FROM artico WHERE codditt = @p0 AND ar_codart = 'VEE144A'", Ditta)
    Sql("DELETE FROM tabciva WHERE tb_codciva = 9441")
    Sql("DELETE FROM tabmaga WHERE codditt = @p0 AND tb_codmaga = 9441", Ditta)
    Sql("DELETE FROM tabcaum WHERE tb_codcaum = 9441")
    Sql("DELETE FROM tabtpbf WHERE codditt = @p0 AND tb_codtpbf = 9441", Ditta)
    Sql("DELETE FROM tabpaga WHERE tb_codpaga = 9441")
    Sql("DELETE FROM regprop WHERE rp_liv1 = 'BSVEBOLL' AND rp_nomprop = 'NoWing'")
  End Sub

  ''' <summary>
  ''' Ctrl+F11 ("bolle di conto lavoro") on a row whose causal was deleted meanwhile: the entity's error (no causal row)
  ''' comes back to the handler, whose GestErr shows it; the window stays open with its row.
  ''' </summary>
  <Fact>
  Public Sub BolleCtoLav_ErroreDellEntita_MostratoELaFinestraResta()
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci()
    Sql("INSERT INTO tabciva (tb_codciva, tb_aliq) VALUES (9441, 22)")
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_codpag) VALUES (@p0, @p1, 'C', 'Cliente errori', 9441)", Ditta, Cliente)
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo, ar_gestmatr) VALUES (@p0, 'VEE144A', 'Articolo A', 'PZ', 9441, 'N', 'N')", Ditta)
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga, tb_flclavo) VALUES (@p0, 9441, 'Magazzino errori', ' ')", Ditta)
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES (@p0, 9441, 'Scarico errori', -1, 0, 0, 0, 'N', 'U')", Ditta)
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tcaumag, tb_tmagazz) VALUES (@p0, 9441, 'DDT errori', 9441, 9441)", Ditta)
    Sql("INSERT INTO tabpaga (tb_codpaga, tb_despaga) VALUES (9441, 'Pagamento errori')")
    Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('BSVEBOLL', 'OPZIONI', '.', 'NoWing', '1', ' ')")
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
        With oCle.dttET.Rows(0)
          !et_conto = Cliente
          !et_tipobf = 9441
          !et_magaz = 9441
          !et_causale = 9441
        End With
        Assert.True(oCle.AggiungiRigaCorpo(False, "", 0, 0, 0, 0))
        oCle.dttEC.Rows(0)!ec_codart = "VEE144A"
        oCle.dttEC.Rows(0)!ec_quant = 2D
        Assert.True(oCle.RecordSalva(0, False, Nothing))
        Sql("DELETE FROM tabcaum WHERE tb_codcaum = 9441")
        Dim grid As DataGridView = frm.grRighe
        Dim ts As DevExpress.XtraTab.XtraTabControl = frm.tsBoll
        For i As Integer = 0 To ts.TabPages.Count - 1
          If ts.TabPages(i).Contains(grid) Then ts.SelectedTabPageIndex = i
        Next
        Application.DoEvents()
        grid.Focus()
        grid.CurrentCell = grid.Rows(0).Cells(0)
        Application.DoEvents()
        op.lstTesti.Clear()
        frm.tlbBolleCtoLav.PerformClick()
        Assert.Contains(op.lstTesti, Function(t) t.Contains("position 0"))
        Assert.False(frm.IsDisposed)
        Assert.Equal("VEE144A", CLN__STD.NTSCStr(oCle.dttEC.Rows(0)!ec_codart))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub
End Class
