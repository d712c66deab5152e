Imports Xunit

''' <summary>
''' 591 CLECGGNEF: the bills of exchange generated from customers' due dates, as the due-dates
''' entity (162 CLECGSCAD.GeneraEffetto, the Strumenti menu of FRMCGSCAD) joins it.
''' </summary>
Public Class GnefTest
  Private Const Conto As Integer = 99192011
  Private Const ContoEff As Integer = 99192019
  Private lstMsg As New List(Of String)
  Private oCle As CLECGSCAD
  Private oCld As CLD__BASE
  Private lstPulizia As New List(Of Action)
  Private dtrPecg As DataRow = Nothing

  Private Sub Prepara(ByVal nCausale As Integer)
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci()
    Dim dtt As DataTable = oCld.OpenRecordset("SELECT * FROM tabpecg WHERE codditt = 'DEMO' AND tb_codpecg = 1")
    If dtt.Rows.Count = 0 Then
      oCld.Execute("INSERT INTO tabpecg (codditt, tb_codpecg, tb_cauraggef, tb_coneff) VALUES ('DEMO', 1, 0, 0)")
      lstPulizia.Add(Sub() oCld.Execute("DELETE FROM tabpecg WHERE codditt = 'DEMO' AND tb_codpecg = 1"))
    Else
      dtrPecg = dtt.Rows(0)
    End If
    oCld.ExecutePar("UPDATE tabpecg SET tb_cauraggef = @p0, tb_coneff = @p1 WHERE codditt = 'DEMO' AND tb_codpecg = 1", CLE__APP.DBTIPO.DBAZI, nCausale, ContoEff)
    If oCld.OpenRecordsetPar("SELECT * FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = 'EF' AND tb_numserie = ' ' AND tb_numcodl = @p0", CLE__APP.DBTIPO.DBAZI, Date.Now.Year).Rows.Count = 0 Then
      Dim nAnno As Integer = Date.Now.Year
      lstPulizia.Add(Sub() oCld.ExecutePar("DELETE FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = 'EF' AND tb_numserie = ' ' AND tb_numcodl = @p0", CLE__APP.DBTIPO.DBAZI, nAnno))
    End If
    oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES ('DEMO', @p0, 'C', 'Cliente effetti 192')", CLE__APP.DBTIPO.DBAZI, Conto)
    For Each r As Object() In New Object()() {New Object() {1, 100, 10}, New Object() {2, 50, 20}}
      oCld.ExecutePar("INSERT INTO scaden (codditt, sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, sc_datsca, sc_darave, sc_importo, sc_importoda, sc_impval, sc_impvalda, " &
                   "sc_tippaga, sc_integr, sc_datreg, sc_numreg, sc_codvalu, sc_flsaldato, sc_fldis, sc_numdist, sc_codincdiff, sc_cup, sc_cig, sc_riferimpa) VALUES ('DEMO', @p0, 2031, ' ', 9, " &
                   "@p1, @p2, 'D', @p3, @p4, 0, 0, 2, 'N', '2031-01-15', 1, 0, 'N', 'N', 0, 0, ' ', ' ', ' ')", CLE__APP.DBTIPO.DBAZI, Conto, r(0), New Date(2031, 3, CInt(r(2))), r(1), r(1))
    Next
    oCle = New CLECGSCAD
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, "SCADEN", False, "", ""))
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
    Assert.True(oCle.LeggiDatiDitta(Ditta))
    Dim ds As DataSet = Nothing
    Assert.True(oCle.Apri("sc_conto = " & Conto, ds))
    For Each dtr As DataRow In ds.Tables("SCADEN").Rows
      dtr("xx_selriga") = "S"
    Next
  End Sub

  Private Sub Pulisci()
    oCld.ExecutePar("DELETE FROM scaden WHERE codditt = 'DEMO' AND sc_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
    oCld.ExecutePar("DELETE FROM prinot WHERE codditt = 'DEMO' AND pn_conto IN (@p0, @p1)", CLE__APP.DBTIPO.DBAZI, Conto, ContoEff)
    oCld.ExecutePar("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
    If dtrPecg IsNot Nothing Then
      oCld.ExecutePar("UPDATE tabpecg SET tb_cauraggef = @p0, tb_coneff = @p1 WHERE codditt = 'DEMO' AND tb_codpecg = 1", CLE__APP.DBTIPO.DBAZI, dtrPecg!tb_cauraggef, dtrPecg!tb_coneff)
      dtrPecg = Nothing
    End If
    For Each a As Action In lstPulizia
      a()
    Next
    lstPulizia.Clear()
  End Sub

  <Fact>
  Public Sub GeneraEffetto_DueScadenze_UnEffettoDelTotale()
    Prepara(9192)
    Try
      Assert.True(oCle.GeneraEffetto(), String.Join(" | ", lstMsg))
      Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT sc_annpar, sc_numrata, sc_importo, sc_flsaldato, sc_fldis, sc_numeff, sc_datsca FROM scaden WHERE codditt = 'DEMO' AND sc_conto = @p0 ORDER BY sc_annpar DESC, sc_numrata", CLE__APP.DBTIPO.DBAZI, Conto)
      Assert.Equal(3, dtt.Rows.Count)
      ' The bill: a new open due date of the total, on the last date; the two instalments paid by it.
      Dim dtrEff As DataRow = dtt.Select("sc_flsaldato = 'N'")(0)
      Assert.Equal(150D, NTSCDec(dtrEff!sc_importo))
      Assert.Equal(New Date(2031, 3, 20), NTSCDate(dtrEff!sc_datsca))
      Assert.Equal(2, dtt.Select("sc_flsaldato = 'S' AND sc_fldis = 'S' AND sc_numeff = " & NTSCInt(dtrEff!sc_numeff)).Length)
      ' Its registration: the bills account in debit, the customer in credit.
      Assert.Equal(150D, NTSCDec(oCld.OpenRecordsetPar("SELECT SUM(pn_dare) FROM prinot WHERE codditt = 'DEMO' AND pn_causale = 9192 AND pn_conto = @p0", CLE__APP.DBTIPO.DBAZI, ContoEff).Rows(0)(0)))
      Assert.Equal(150D, NTSCDec(oCld.OpenRecordsetPar("SELECT SUM(pn_avere) FROM prinot WHERE codditt = 'DEMO' AND pn_causale = 9192 AND pn_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto).Rows(0)(0)))
    Finally
      Pulisci()
    End Try
  End Sub

  <Fact>
  Public Sub GeneraEffetto_SenzaCausaleEffetti_NonGenera()
    Prepara(0)
    Try
      Assert.False(oCle.GeneraEffetto())
      Assert.Contains(lstMsg, Function(s) s.Contains("causale da utilizzare per generare gli effetti"))
      Assert.Equal(0, oCld.OpenRecordsetPar("SELECT * FROM scaden WHERE codditt = 'DEMO' AND sc_conto = @p0 AND sc_flsaldato = 'S'", CLE__APP.DBTIPO.DBAZI, Conto).Rows.Count)
    Finally
      Pulisci()
    End Try
  End Sub
End Class
