Imports Xunit

''' <summary>
''' 074: FRMORGSOR_T, the other version of the orders window (BNORGSOR), behind the purchase check as RunChild
''' opens it next (ApriDietroLicenza), on customer commitments (type R) of year Anno, series Serie: the picking
''' note of an order with a quantity assigned, and the rows of a bill of materials through its dialog.
''' </summary>
Public Class OrgsorTFormTest
  Private Const Serie As String = "T3"
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 95743001
  Private oCld As CLD__BASE

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCld.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Sub Pulisci()
    Sql("DELETE FROM movord WHERE codditt = @p0 AND mo_tipork = 'R' AND mo_anno = @p1 AND mo_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM testord WHERE codditt = @p0 AND td_tipork = 'R' AND td_anno = @p1 AND td_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM keyord WHERE codditt = @p0 AND ko_tipork = 'R' AND ko_anno = @p1 AND ko_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM tabnuma WHERE codditt = @p0 AND tb_numtipo = 'R' AND tb_numserie = @p1 AND tb_numcodl = @p2", Ditta, Serie, Anno)
    Sql("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = @p1", Ditta, Cliente)
    Sql("DELETE FROM artico WHERE codditt = @p0 AND ar_codart IN ('ORT074P', 'ORT074A', 'ORT074B')", Ditta)
    Sql("DELETE FROM movdis WHERE codditt = @p0 AND md_coddb = 'ORT074P'", Ditta)
    Sql("DELETE FROM tabciva WHERE tb_codciva = 9746")
    Sql("DELETE FROM tabmaga WHERE codditt = @p0 AND tb_codmaga = 9746", Ditta)
    Sql("DELETE FROM tabpaga WHERE tb_codpaga = 9746")
  End Sub

  Private Sub Prepara()
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci()
    Sql("INSERT INTO tabciva (tb_codciva, tb_aliq) VALUES (9746, 22)")
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES (@p0, @p1, 'C', 'Cliente ordini 074 T')", Ditta, Cliente)
    For Each strArt As String In New String() {"ORT074P", "ORT074A", "ORT074B"}
      Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo) VALUES (@p0, @p1, 'Articolo T', 'PZ', 9746, 'N')", Ditta, strArt)
    Next
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES (@p0, 9746, 'Magazzino 074 T')", Ditta)
    Sql("INSERT INTO tabpaga (tb_codpaga, tb_despaga) VALUES (9746, 'Pagamento 074 T')")
  End Sub

  ''' <summary>
  ''' Order 1 of a row of 5 pieces, opened, 2 of them assigned: the picking note that the save makes next (CreaNota) gets
  ''' the order's head, with no payment date, and is made (the documents entity then meets the licence's expiry check).
  ''' </summary>
  <Fact>
  Public Sub CreaNota_QuantitaAssegnata_NotaFatta()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        Sql("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_datord, td_magaz, td_magaz2, td_codpaga, td_valuta, td_scorpo, td_acuradi)" &
            " VALUES (@p0, 'R', @p1, @p2, 1, @p3, @p4, 9746, 0, 9746, 0, 'N', 'D')", Ditta, Anno, Serie, Cliente, New Date(Anno, 3, 2))
        Sql("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_descr, mo_magaz, mo_quant, mo_prezzo, mo_valore, mo_codiva, mo_stasino)" &
            " VALUES (@p0, 'R', @p1, @p2, 1, 1, 'ORT074A', 'Articolo T', 9746, 5, 10, 50, 9746, 'S')", Ditta, Anno, Serie)
        frm = ApriDietroLicenza(New FRMORGSOR_T, host)
        frm.cbTipoDoc.SelectedValue = "R"
        frm.edAnnoDoc.Text = Anno.ToString
        frm.edSerieDoc.Text = Serie
        frm.edNumDoc.Text = "1"
        frm.tlbApri.PerformClick()
        Dim oCle As CLEORGSOR = frm.oCleGsor
        Assert.Equal(1, oCle.dttEC.Rows.Count)
        oCle.dttEC.Rows(0)!xxo_qtadaass = 2D
        Assert.True(CBool(frm.CreaNota(-1)), String.Join(" | ", op.lstTesti))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' The dialog of the rows from a bill of materials (FRMORSEAR) on a new order, in this version and in FRMORGSOR: the
  ''' bill's article and 2 packages typed, Annulla: no row; typed again, OK: a row per component, its quantity times 2.
  ''' </summary>
  <Theory>
  <InlineData(False)>
  <InlineData(True)>
  Public Sub RigheDaDistinta_AnnullaNessuna_OkLeRighe(ByVal bPrincipale As Boolean)
    Prepara()
    Sql("INSERT INTO movdis (codditt, md_coddb, md_riga, md_codfigli, md_quant) VALUES (@p0, 'ORT074P', 1, 'ORT074A', 3), (@p0, 'ORT074P', 2, 'ORT074B', 1)", Ditta)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = ApriDietroLicenza(If(bPrincipale, CObj(New FRMORGSOR), New FRMORGSOR_T), host)
        frm.cbTipoDoc.SelectedValue = "R"
        frm.edAnnoDoc.Text = Anno.ToString
        frm.edSerieDoc.Text = Serie
        frm.edNumDoc.Text = "0"
        frm.tlbNuovo.PerformClick()
        Dim oCle As CLEORGSOR = frm.oCleGsor
        oCle.dttET.Rows(0)!et_conto = Cliente
        oCle.dttET.Rows(0)!et_magaz = 9746
        oCle.dttET.Rows(0)!et_codpaga = 9746
        For Each bOk As Boolean In New Boolean() {False, True}
          Dim tmr As New Timer With {.Interval = 100}
          AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms
                                   Dim fs As FRMORSEAR = TryCast(f, FRMORSEAR)
                                   If fs Is Nothing OrElse Not fs.Visible Then Continue For
                                   tmr.Stop()
                                   fs.edCodart.Text = "ORT074P"
                                   fs.edColli.Text = "2"
                                   If bOk Then fs.cmdOk.PerformClick() Else fs.cmdAnnulla.PerformClick()
                                   Exit For
                                 Next
                               End Sub
          tmr.Start()
          frm.tlbInsRigheDaFigliDB.PerformClick()
          tmr.Dispose()
          Dim lstArt As List(Of String) = (From r As DataRow In oCle.dttEC.Select("ec_codart <> ''") Select CLN__STD.NTSCStr(r!ec_codart)).ToList
          If Not bOk Then
            Assert.Empty(lstArt)
          Else
            Assert.Equal(New String() {"ORT074A", "ORT074B"}, lstArt.ToArray)
            Assert.Equal(6D, CLN__STD.NTSCDec(oCle.dttEC.Select("ec_codart = 'ORT074A'")(0)!ec_quant))
          End If
        Next
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub
End Class
