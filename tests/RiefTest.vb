Imports Xunit

''' <summary>049: grouping open instalments into one (CLECGRIEF on CLE__BASN and CLDCGRIEF, part 299), as its form drives it.</summary>
Public Class RiefTest
  Private Const Conto As Integer = 93010001
  Private lstMsg As New List(Of String)
  Private oCle As CLECGRIEF
  Private lstPulizia As New List(Of Action)

  Private Function D(ByVal nAnno As Integer, ByVal nMese As Integer, ByVal nGiorno As Integer) As String
    Return New Date(nAnno, nMese, nGiorno).ToShortDateString
  End Function

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCle.oCldRief.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  ''' <summary>Inserts a settings row only where none stands, and removes it after the test.</summary>
  Private Sub SeManca(ByVal strTab As String, ByVal strWhere As String, ByVal strInsert As String)
    If oCle.oCldRief.OpenRecordset("SELECT * FROM " & strTab & " WHERE " & strWhere).Rows.Count = 0 Then
      Sql(strInsert)
      lstPulizia.Add(Sub() Sql("DELETE FROM " & strTab & " WHERE " & strWhere))
    End If
  End Sub

  Private Sub Prepara()
    oCle = New CLECGRIEF
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, "", False, "", ""))
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
    Pulisci()
    SeManca("tabesco", "codditt = 'DEMO' AND tb_codesco = 2024",
            "INSERT INTO tabesco (codditt, tb_codesco, tb_dtineser, tb_dtfieser) VALUES ('DEMO', 2024, '2024-01-01', '2024-12-31')")
    ' The company's accounting settings (tabpecg 1 of db/rows.sql): the grouping's causal and the bills' account, put back after.
    Dim dtrPecg As DataRow = oCle.oCldRief.OpenRecordset("SELECT tb_cauraggef, tb_contreff, tb_coneff FROM tabpecg WHERE codditt = 'DEMO' AND tb_codpecg = 1").Rows(0)
    Sql("UPDATE tabpecg SET tb_cauraggef = 9301, tb_contreff = 0, tb_coneff = 93019999 WHERE codditt = 'DEMO' AND tb_codpecg = 1")
    lstPulizia.Add(Sub() Sql("UPDATE tabpecg SET tb_cauraggef = @p0, tb_contreff = @p1, tb_coneff = @p2 WHERE codditt = 'DEMO' AND tb_codpecg = 1",
                             NTSCInt(dtrPecg!tb_cauraggef), NTSCInt(dtrPecg!tb_contreff), NTSCInt(dtrPecg!tb_coneff)))
    Sql("INSERT INTO tabcauc (tb_codcauc, tb_descauc, tb_tipmov, tb_tipreg) VALUES (9301, 'Raggruppamento RB', 'X', ' ')")
    Sql("INSERT INTO tabcauc (tb_codcauc, tb_descauc, tb_tipmov, tb_tipreg) VALUES (9302, 'Giroconto', 'G', ' ')")
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_partite, an_scaden, an_codbanc, an_agente, an_abi, an_cab) " &
        "VALUES ('DEMO', @p0, 'C', 'Cliente raggruppamento', 'S', 'S', 0, 0, 3069, 1600)", Conto)
    For Each r As Object() In New Object()() {New Object() {93011, 100, 10}, New Object() {93012, 50, 20}}
      Sql("INSERT INTO scaden (codditt, sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, sc_datsca, sc_darave, sc_importo, sc_importoda, sc_impval, sc_impvalda, " &
          "sc_tippaga, sc_codpaga, sc_integr, sc_datreg, sc_numreg, sc_codvalu, sc_cambio, sc_flsaldato, sc_abi, sc_cab, sc_controp) VALUES ('DEMO', @p0, 2024, ' ', " &
          "@p1, 1, @p2, 'D', @p3, @p4, 0, 0, 2, 0, 'N', '2024-01-15', 1, 0, 0, 'N', 0, 0, 0)", Conto, r(0), New Date(2024, 3, CInt(r(2))), r(1), r(1))
    Next
  End Sub

  Private Sub Pulisci()
    Sql("DELETE FROM scaden WHERE codditt = 'DEMO' AND sc_conto = @p0", Conto)
    Sql("DELETE FROM prinot WHERE codditt = 'DEMO' AND pn_conto = @p0", Conto)
    Sql("DELETE FROM ttstrief WHERE codditt = 'DEMO' AND sc_conto = @p0", Conto)
    Sql("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", Conto)
    Sql("DELETE FROM tabcauc WHERE tb_codcauc IN (9301, 9302)")
    For Each a As Action In lstPulizia
      a()
    Next
    lstPulizia.Clear()
  End Sub

  Private Function Elabora(ByVal nCausale As Integer, ByVal lContoA As Integer) As Boolean
    Dim lNumpar As Integer = 93001
    Return oCle.Elabora(nCausale, D(2024, 3, 31), D(2024, 3, 31), lNumpar, "Z", Conto, lContoA, 0, 999, 0D, False, False, False, "C", "2",
                        D(2024, 3, 1), D(2024, 3, 31), False, "N", "Raggruppamento RB")
  End Function

  <Fact>
  Public Sub Elabora_RaggruppaLeScadenzeInUnaNuova()
    Prepara()
    Try
      Dim nCausale As Integer = 0
      Assert.True(oCle.LeggiDatiDitta(Ditta, nCausale))
      Assert.True(Elabora(9301, Conto), String.Join(" | ", lstMsg))
      Dim dtt As DataTable = oCle.oCldRief.OpenRecordsetPar("SELECT sc_numpar, sc_importo, sc_darave, sc_flsaldato, sc_alfpar FROM scaden WHERE codditt = 'DEMO' AND sc_conto = @p0 ORDER BY sc_numpar", CLE__APP.DBTIPO.DBAZI, Conto)
      Assert.Equal(3, dtt.Rows.Count)
      ' The two instalments are closed, the new one (partita 2024/Z/93001) carries their total.
      Assert.Equal(93001, NTSCInt(dtt.Rows(0)!sc_numpar))
      Assert.Equal(150D, NTSCDec(dtt.Rows(0)!sc_importo))
      Assert.Equal("D", dtt.Rows(0)!sc_darave.ToString)
      Assert.Equal("N", dtt.Rows(0)!sc_flsaldato.ToString)
      Assert.Equal("S", dtt.Rows(1)!sc_flsaldato.ToString)
      Assert.Equal("S", dtt.Rows(2)!sc_flsaldato.ToString)
      ' Its registration: two closing rows on the A side and the total row on D.
      Dim dttPn As DataTable = oCle.oCldRief.OpenRecordsetPar("SELECT pn_riga, pn_darave, pn_importo FROM prinot WHERE codditt = 'DEMO' AND pn_conto = @p0 ORDER BY pn_riga", CLE__APP.DBTIPO.DBAZI, Conto)
      Assert.Equal(3, dttPn.Rows.Count)
      Assert.Equal("A", dttPn.Rows(0)!pn_darave.ToString)
      Assert.Equal(-100D, NTSCDec(dttPn.Rows(0)!pn_importo))
      Assert.Equal("D", dttPn.Rows(2)!pn_darave.ToString)
      Assert.Equal(150D, NTSCDec(dttPn.Rows(2)!pn_importo))
      ' Run again: nothing is left to group.
      lstMsg.Clear()
      Assert.False(Elabora(9301, Conto))
      Assert.Contains(lstMsg, Function(s) s.Contains("Non esistono scadenze da trattare"))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' With the other side's instalments (bAltrepartite), by due date, for bills (bRBTratte): the customer's instalment
  ''' of a date is grouped with the period's credit note; the other one, with no credit note left, stays open.
  ''' </summary>
  <Fact>
  Public Sub Elabora_AltrePartite_RaggruppaConLaNotaDiCredito()
    Prepara()
    Try
      oCle.oCldRief.ExecutePar("INSERT INTO scaden (codditt, sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, sc_datsca, sc_darave, sc_importo, sc_importoda, sc_impval, sc_impvalda, " &
                               "sc_tippaga, sc_codpaga, sc_integr, sc_datreg, sc_numreg, sc_codvalu, sc_cambio, sc_flsaldato, sc_abi, sc_cab, sc_controp) VALUES ('DEMO', @p0, 2024, ' ', " &
                               "93013, 1, '2024-03-25', 'A', -30, -30, 0, 0, 2, 0, 'N', '2024-01-15', 1, 0, 0, 'N', 0, 0, 0)", CLE__APP.DBTIPO.DBAZI, Conto)
      Assert.True(oCle.LeggiDatiDitta(Ditta, 0))
      Dim lNumpar As Integer = 93001
      Assert.True(oCle.Elabora(9301, D(2024, 3, 31), D(2024, 3, 31), lNumpar, "Z", Conto, Conto, 0, 999, 0D, True, False, True, "C", "2",
                               D(2024, 3, 1), D(2024, 3, 31), True, "N", "Raggruppamento RB"), String.Join(" | ", lstMsg))
      Dim dtt As DataTable = oCle.oCldRief.OpenRecordsetPar("SELECT sc_numpar, sc_importo, sc_flsaldato FROM scaden WHERE codditt = 'DEMO' AND sc_conto = @p0 ORDER BY sc_numpar",
                                                            CLE__APP.DBTIPO.DBAZI, Conto)
      Assert.Equal({"93001 70 N", "93011 100 S", "93012 50 N", "93013 -30 S"},
                   dtt.Rows.Cast(Of DataRow).Select(Function(r) NTSCInt(r!sc_numpar) & " " & NTSCDec(r!sc_importo).ToString("0") & " " & r!sc_flsaldato.ToString).ToArray)
    Finally
      Pulisci()
    End Try
  End Sub

  <Fact>
  Public Sub Elabora_RifiutaCausaleEContiFuoriOrdine()
    Prepara()
    Try
      Assert.True(oCle.LeggiDatiDitta(Ditta, 0))
      Assert.False(Elabora(9302, Conto))
      Assert.Contains(lstMsg, Function(s) s.Contains("Causale non di tipo Saldo scadenze"))
      Assert.False(Elabora(9301, Conto - 1))
      Assert.Contains(lstMsg, Function(s) s.Contains("Il codice conto DA deve essere inferiore al codice conto A"))
      Assert.Equal(0, oCle.oCldRief.OpenRecordsetPar("SELECT * FROM prinot WHERE codditt = 'DEMO' AND pn_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto).Rows.Count)
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' By bank details (bAbicabScaden): two accounts of one bank branch (ABI and CAB) fold into one group; the
  ''' instalments of another branch of the same bank make a group of their own.
  ''' </summary>
  <Fact>
  Public Sub Elabora_PerBanca_OgniSportelloHaIlSuoRaggruppamento()
    Prepara()
    Try
      Sql("UPDATE scaden SET sc_abi = 3069, sc_cab = 1600, sc_numcc = 'X', sc_cup = '', sc_cig = '', sc_riferimpa = '' WHERE codditt = 'DEMO' AND sc_conto = @p0", Conto)
      For Each r As Object() In New Object()() {New Object() {93014, 20, 1600, "Y"}, New Object() {93015, 30, 1700, "X"}, New Object() {93016, 40, 1700, "X"}}
        Sql("INSERT INTO scaden (codditt, sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, sc_datsca, sc_darave, sc_importo, sc_importoda, sc_impval, sc_impvalda, " &
            "sc_tippaga, sc_codpaga, sc_integr, sc_datreg, sc_numreg, sc_codvalu, sc_cambio, sc_flsaldato, sc_abi, sc_cab, sc_numcc, sc_cup, sc_cig, sc_riferimpa, sc_controp) VALUES ('DEMO', @p0, 2024, ' ', " &
            "@p1, 1, '2024-03-15', 'D', @p2, @p3, 0, 0, 2, 0, 'N', '2024-01-15', 1, 0, 0, 'N', 3069, @p4, @p5, '', '', '', 0)", Conto, r(0), r(1), r(1), r(2), r(3))
      Next
      Assert.True(oCle.LeggiDatiDitta(Ditta, 0))
      Dim lNumpar As Integer = 93001
      Assert.True(oCle.Elabora(9301, D(2024, 3, 31), D(2024, 3, 31), lNumpar, "Z", Conto, Conto, 0, 999, 0D, False, True, False, "C", "2",
                               D(2024, 3, 1), D(2024, 3, 31), False, "N", "Raggruppamento RB"), String.Join(" | ", lstMsg))
      Dim dtt As DataTable = oCle.oCldRief.OpenRecordsetPar("SELECT sc_importo FROM scaden WHERE codditt = 'DEMO' AND sc_conto = @p0 AND sc_flsaldato = 'N' ORDER BY sc_importo",
                                                            CLE__APP.DBTIPO.DBAZI, Conto)
      Assert.Equal({"70", "170"}, dtt.Rows.Cast(Of DataRow).Select(Function(r) NTSCDec(r!sc_importo).ToString("0")).ToArray)
    Finally
      Pulisci()
    End Try
  End Sub
End Class
