Imports Xunit

''' <summary>
''' 141: the subcontracting detail of a DDT's worked-return row (FRMVEBOLL, Dettaglio conto lavoro: FRMVECLAV) and its
''' window of the customer's loads (FRMVECLAZ), opened behind the purchase check as VebollFormTest opens FRMVEBOLL.
''' </summary>
Public Class VeclazCaricoSelezionatoTest
  Private Const Serie As String = "CZ"
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 95800001
  Private oCld As CLD__BASE
  Private bAnaditac As Boolean = False
  Private exApertura As Exception

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCld.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Sub Pulisci()
    For Each strTab As String In New String() {"testmag|tm", "movmag|mm", "testmagc|tm", "keymag|km"}
      Dim a() As String = strTab.Split("|"c)
      Sql("DELETE FROM " & a(0) & " WHERE codditt = @p0 AND " & a(1) & "_anno = @p1 AND " & a(1) & "_serie = @p2", Ditta, Anno, Serie)
    Next
    Sql("DELETE FROM movcla WHERE codditt = @p0 AND (mc_ouserie = @p1 OR mc_inserie = @p1)", Ditta, Serie)
    Sql("DELETE FROM tabnuma WHERE codditt = @p0 AND tb_numserie = @p1 AND tb_numcodl = @p2", Ditta, Serie, Anno)
    Sql("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = @p1", Ditta, Cliente)
    Sql("DELETE FROM artico WHERE codditt = @p0 AND ar_codart IN ('VEC580P', 'VEC580C')", Ditta)
    Sql("DELETE FROM movdis WHERE codditt = @p0 AND md_coddb = 'VEC580P'", Ditta)
    Sql("DELETE FROM tabmaga WHERE codditt = @p0 AND tb_codmaga = 9581", Ditta)
    Sql("DELETE FROM tabcaum WHERE codditt = @p0 AND tb_codcaum = 9581", Ditta)
    Sql("DELETE FROM tabtpbf WHERE codditt = @p0 AND tb_codtpbf = 9581", Ditta)
    Sql("DELETE FROM tabpaga WHERE tb_codpaga = 9581")
    Sql("DELETE FROM tabpepr WHERE codditt = @p0", Ditta)
    If bAnaditac Then Sql("DELETE FROM anaditac WHERE codditt = @p0", Ditta) : bAnaditac = False
    Sql("DELETE FROM regprop WHERE rp_liv1 = 'BSVEBOLL' AND rp_nomprop = 'NoWing'")
  End Sub

  ''' <summary>When the modal window strClasse opens, azione runs on it (then it is closed, if still open).</summary>
  Private Function AllApertura(ByVal strClasse As String, ByVal azione As Action(Of Object)) As Timer
    Dim tmr As New Timer With {.Interval = 150}
    AddHandler tmr.Tick, Sub()
                           Dim frm As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType.Name = strClasse AndAlso f.Visible)
                           If frm Is Nothing Then Return
                           tmr.Stop()
                           Try
                             azione(frm)
                           Catch ex As Exception
                             exApertura = ex
                           Finally
                             If frm.Visible Then frm.Close()
                           End Try
                         End Sub
    tmr.Start()
    Return tmr
  End Function

  ''' <summary>
  ''' A DDT returning 3 worked VEC580P (2 of the customer's material VEC580C each) from the customer's goods warehouse,
  ''' its row tied to 1 of the customer's load M 901 (10): the row's detail, Nuovo on the links grid, the loads' window
  ''' on the DDT loads (type B) lists the DDT load 905 (5); ticked and confirmed, the detail's links grid holds it with
  ''' its 5, and the document saved writes the link to movcla.
  ''' </summary>
  <Fact>
  Public Sub CaricoSpuntatoEConfermato_NeiRiferimentiEInMovcla()
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        If oCld.OpenRecordsetPar("SELECT codditt FROM anaditac WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, Ditta).Rows.Count = 0 Then
          Sql("INSERT INTO anaditac (codditt, ac_flgiobol) VALUES (@p0, 'N')", Ditta)
          bAnaditac = True
        End If
        Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('BSVEBOLL', 'OPZIONI', '.', 'NoWing', '1', ' ')")
        Sql("INSERT INTO tabpaga (tb_codpaga, tb_despaga) VALUES (9581, 'Pagamento 580')")
        ' Subcontracting kept by hand.
        Sql("INSERT INTO tabpepr (codditt, tb_clavman) VALUES (@p0, 'S')", Ditta)
        Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga, tb_flclavo) VALUES (@p0, 9581, 'Merce del cliente 580', 'C')", Ditta)
        Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES (@p0, 9581, 'Reso lavorato 580', -1, 0, 0, 0, 'N', 'E')", Ditta)
        Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tcaumag, tb_tmagazz) VALUES (@p0, 9581, 'DDT 580', 9581, 9581)", Ditta)
        Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_codpag) VALUES (@p0, @p1, 'C', 'Cliente 580', 9581)", Ditta, Cliente)
        Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_tipo, ar_coddb) VALUES (@p0, 'VEC580P', 'Lavorato 580', 'PZ', 'N', 'VEC580P'), (@p0, 'VEC580C', 'Materiale 580', 'PZ', 'N', ' ')", Ditta)
        Sql("INSERT INTO movdis (codditt, md_coddb, md_riga, md_codfigli, md_quant) VALUES (@p0, 'VEC580P', 1, 'VEC580C', 2)", Ditta)
        ' The customer's loads of the material: M 901 of 10, DDT B 905 of 5, with their stock keys.
        For Each a As Object() In {New Object() {"M", 901, 10}, New Object() {"B", 905, 5}}
          Sql("INSERT INTO movcla (codditt, mc_intipo, mc_inanno, mc_inserie, mc_innum, mc_inriga, mc_indatdoc, mc_outipo, mc_ouanno, mc_ouserie, mc_ounum, mc_ouriga, mc_carscar, mc_incodart, mc_inquant, mc_incodmaga, mc_flevas, mc_coefcons) " &
              "VALUES (@p0, @p1, @p2, @p3, @p4, 1, @p5, @p1, @p2, @p3, @p4, 1, 1, 'VEC580C', @p6, 9581, 'N', 1)", Ditta, a(0), Anno, Serie, a(1), New Date(Anno, 1, 10), a(2))
          Sql("INSERT INTO keymag (codditt, km_tipork, km_anno, km_serie, km_numdoc, km_riga, km_codart, km_magaz, km_fase, km_carscar, km_commeca, km_conto) VALUES (@p0, @p1, @p2, @p3, @p4, 1, 'VEC580C', 9581, 0, 1, 0, @p5)", Ditta, a(0), Anno, Serie, a(1), Cliente)
        Next
        frm = ApriDietroLicenza(New FRMVEBOLL, host)
        frm.cbTipoDoc.SelectedValue = "B"
        frm.edAnnoDoc.Text = Anno.ToString
        frm.edSerieDoc.Text = Serie
        frm.edNumDoc.Text = "0"
        frm.tlbNuovo.PerformClick()
        Dim oCle As CLEVEBOLL = frm.oCleBoll
        With oCle.dttET.Rows(0)
          !et_conto = Cliente
          !et_magaz = 9581
          !et_causale = 9581
          !et_tipobf = 9581
        End With
        Assert.True(oCle.AggiungiRigaCorpo(False, "", 0, 0, 0, 0))
        oCle.dttEC.Rows(0)!ec_codart = "VEC580P"
        oCle.dttEC.Rows(0)!ec_quant = 3
        Assert.True(oCle.RecordSalva(0, False, Nothing))
        ' Saved behind the licence's expiry check (as VebollFormTest saves), its row tied to 1 of the load M 901.
        Assert.True(oCle.oCldBoll.SalvaDocumento(oCle.dsShared, "N", False, False, False))
        Sql("INSERT INTO movcla (codditt, mc_intipo, mc_inanno, mc_inserie, mc_innum, mc_inriga, mc_indatdoc, mc_outipo, mc_ouanno, mc_ouserie, mc_ounum, mc_ouriga, mc_carscar, mc_incodart, mc_inquant, mc_incodmaga, mc_flevas, mc_coefcons, mc_oucodart, mc_ouquant) " &
            "VALUES (@p0, 'M', @p1, @p2, 901, 1, @p3, 'B', @p1, @p2, 1, 1, -1, 'VEC580C', 1, 9581, 'N', 2, 'VEC580P', 3)", Ditta, Anno, Serie, New Date(Anno, 1, 10))
        frm.SetStato(0, False)
        frm.edNumDoc.Text = "1"
        frm.tlbApri.PerformClick()
        oCle = frm.oCleBoll
        frm.tsBoll.SelectedTabPageIndex = 1
        frm.grRighe.Focus()
        frm.grvRighe.FocusedRowHandle = 0
        Application.DoEvents()
        ' The loads' window on the DDT loads (type B): its load ticked with the space bar, Conferma clicked.
        Dim spuntaCarico As Action(Of Object) = Sub(fClaz)
                                                  fClaz.cbTipork.SelectedValue = "B"
                                                  fClaz.cmdRicerca.PerformClick()
                                                  Dim grid As DataGridView = fClaz.grZoom
                                                  grid.CurrentCell = grid.Rows(0).Cells("xx_sel")
                                                  Digita(grid, " ")
                                                  Clicca(fClaz.cmdConferma, 5)
                                                End Sub
        ' The row's detail: Nuovo on its links grid, then the links it shows.
        Dim lstLegami As New List(Of String)
        Dim nuovoLegame As Action(Of Object) = Sub(fClav)
                                                 fClav.grDocu.Focus()
                                                 Application.DoEvents()
                                                 Using tmr As Timer = AllApertura("FRMVECLAZ", spuntaCarico)
                                                   fClav.tlbNuovo.PerformClick()
                                                 End Using
                                                 For Each r As DataGridViewRow In CType(fClav.grDocu, DataGridView).Rows
                                                   Dim drv As DataRowView = CType(r.DataBoundItem, DataRowView)
                                                   lstLegami.Add(NTSCStr(drv!mc_intipo) & NTSCInt(drv!mc_innum) & ":" & NTSCDec(drv!mc_inquant))
                                                 Next
                                               End Sub
        Using tmr As Timer = AllApertura("FRMVECLAV", nuovoLegame)
          frm.tlbDettClav.PerformClick()
        End Using
        If exApertura IsNot Nothing Then Throw exApertura
        Assert.Contains("B905:5", lstLegami)
        frm.tlbSalva.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT mc_inquant FROM movcla WHERE codditt = @p0 AND mc_carscar = -1 AND mc_intipo = 'B' AND mc_innum = 905 AND mc_ounum = 1 AND mc_ouserie = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Serie)
        Assert.Equal(5D, NTSCDec(Assert.Single(dtt.Select())!mc_inquant))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub
End Class
