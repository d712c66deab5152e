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
  Private lstPulizia As New List(Of String)
  Private dtrPecg As DataRow = Nothing

  Private Sub Prepara(ByVal nCausale As Integer)
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci()
    Dim dtt As DataTable = oCld.OpenRecordset("SELECT * FROM tabpecg WHERE codditt = 'DEMO' AND tb_codpecg = 1")
    If dtt.Rows.Count = 0 Then
      oCld.Execute("INSERT INTO tabpecg (codditt, tb_codpecg, tb_cauraggef, tb_coneff) VALUES ('DEMO', 1, 0, 0)")
      lstPulizia.Add("DELETE FROM tabpecg WHERE codditt = 'DEMO' AND tb_codpecg = 1")
    Else
      dtrPecg = dtt.Rows(0)
    End If
    oCld.ExecutePar("UPDATE tabpecg SET tb_cauraggef = @p0, tb_coneff = @p1 WHERE codditt = 'DEMO' AND tb_codpecg = 1", CLE__APP.DBTIPO.DBAZI, nCausale, ContoEff)
    If oCld.OpenRecordset("SELECT * FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = 'EF' AND tb_numserie = ' ' AND tb_numcodl = " & Date.Now.Year).Rows.Count = 0 Then
      lstPulizia.Add("DELETE FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = 'EF' AND tb_numserie = ' ' AND tb_numcodl = " & Date.Now.Year)
    End If
    oCld.Execute("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES ('DEMO', " & Conto & ", 'C', 'Cliente effetti 192')")
    For Each r As Object() In New Object()() {New Object() {1, 100, 10}, New Object() {2, 50, 20}}
      oCld.Execute("INSERT INTO scaden (codditt, sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, sc_datsca, sc_darave, sc_importo, sc_importoda, sc_impval, sc_impvalda, " &
                   "sc_tippaga, sc_integr, sc_datreg, sc_numreg, sc_codvalu, sc_flsaldato, sc_fldis, sc_numdist, sc_codincdiff, sc_cup, sc_cig, sc_riferimpa) VALUES ('DEMO', " & Conto & ", 2031, ' ', 9, " &
                   r(0).ToString & ", '2031-03-" & r(2).ToString & "', 'D', " & r(1).ToString & ", " & r(1).ToString & ", 0, 0, 2, 'N', '2031-01-15', 1, 0, 'N', 'N', 0, 0, ' ', ' ', ' ')")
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
    oCld.Execute("DELETE FROM scaden WHERE codditt = 'DEMO' AND sc_conto = " & Conto)
    oCld.Execute("DELETE FROM prinot WHERE codditt = 'DEMO' AND pn_conto IN (" & Conto & ", " & ContoEff & ")")
    oCld.Execute("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = " & Conto)
    If dtrPecg IsNot Nothing Then
      oCld.ExecutePar("UPDATE tabpecg SET tb_cauraggef = @p0, tb_coneff = @p1 WHERE codditt = 'DEMO' AND tb_codpecg = 1", CLE__APP.DBTIPO.DBAZI, dtrPecg!tb_cauraggef, dtrPecg!tb_coneff)
      dtrPecg = Nothing
    End If
    For Each s As String In lstPulizia
      oCld.Execute(s)
    Next
    lstPulizia.Clear()
  End Sub

  <Fact>
  Public Sub GeneraEffetto_DueScadenze_UnEffettoDelTotale()
    Prepara(9192)
    Try
      Assert.True(oCle.GeneraEffetto(), String.Join(" | ", lstMsg))
      Dim dtt As DataTable = oCld.OpenRecordset("SELECT sc_annpar, sc_numrata, sc_importo, sc_flsaldato, sc_fldis, sc_numeff, sc_datsca FROM scaden WHERE codditt = 'DEMO' AND sc_conto = " & Conto & " ORDER BY sc_annpar DESC, sc_numrata")
      Assert.Equal(3, dtt.Rows.Count)
      ' The bill: a new open due date of the total, on the last date; the two instalments paid by it.
      Dim dtrEff As DataRow = dtt.Select("sc_flsaldato = 'N'")(0)
      Assert.Equal(150D, NTSCDec(dtrEff!sc_importo))
      Assert.Equal(New Date(2031, 3, 20), NTSCDate(dtrEff!sc_datsca))
      Assert.Equal(2, dtt.Select("sc_flsaldato = 'S' AND sc_fldis = 'S' AND sc_numeff = " & NTSCInt(dtrEff!sc_numeff)).Length)
      ' Its registration: the bills account in debit, the customer in credit.
      Assert.Equal(150D, NTSCDec(oCld.OpenRecordset("SELECT SUM(pn_dare) FROM prinot WHERE codditt = 'DEMO' AND pn_causale = 9192 AND pn_conto = " & ContoEff).Rows(0)(0)))
      Assert.Equal(150D, NTSCDec(oCld.OpenRecordset("SELECT SUM(pn_avere) FROM prinot WHERE codditt = 'DEMO' AND pn_causale = 9192 AND pn_conto = " & Conto).Rows(0)(0)))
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
      Assert.Equal(0, oCld.OpenRecordset("SELECT * FROM scaden WHERE codditt = 'DEMO' AND sc_conto = " & Conto & " AND sc_flsaldato = 'S'").Rows.Count)
    Finally
      Pulisci()
    End Try
  End Sub
End Class
