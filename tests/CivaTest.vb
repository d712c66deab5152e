Imports Xunit

''' <summary>189: the VAT codes entity (CLE__CIVA on CLE__BASE and CLD__CIVA), as FRM__CIVA drives it.</summary>
Public Class CivaTest
  Private lstMsg As New List(Of String)

  Private Function Entity() As CLE__CIVA
    Dim oApp As CLE__APP = NuovaApp()
    Dim oCle As New CLE__CIVA
    Assert.True(oCle.Init(oApp, Nothing, Nothing, "TABCIVA", False, "", ""))
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
    Return oCle
  End Function

  Private Function Apri(ByVal oCle As CLE__CIVA) As DataSet
    Dim ds As New DataSet
    Assert.True(oCle.Apri(Ditta, ds))
    Return ds
  End Function

  <Fact>
  Public Sub Salva_NuovoCodiceIva_EInTabella()
    Dim oCle As CLE__CIVA = Entity()
    oCle.oCldCiva.Execute("DELETE FROM tabciva WHERE tb_codciva = 7001")
    Dim dtt As DataTable = Apri(oCle).Tables("TABCIVA")
    Dim dtr As DataRow = dtt.NewRow
    dtr!tb_codciva = 7001
    dtr!tb_desciva = "Aliquota di prova"
    dtt.Rows.Add(dtr)
    Assert.True(oCle.Salva(False))
    Assert.False(oCle.RecordIsChanged)
    Dim dttDb As DataTable = oCle.oCldCiva.OpenRecordset("SELECT tb_desciva FROM tabciva WHERE tb_codciva = 7001")
    Assert.Equal("Aliquota di prova", dttDb.Rows(0)!tb_desciva.ToString)
    ' A saved code can't be created again.
    Assert.False(oCle.CheckCod("7001"))
    oCle.oCldCiva.Execute("DELETE FROM tabciva WHERE tb_codciva = 7001")
  End Sub

  <Fact>
  Public Sub Salva_RifiutaQuantoIControlliRifiutano()
    Dim oCle As CLE__CIVA = Entity()
    Dim dtt As DataTable = Apri(oCle).Tables("TABCIVA")
    ' A code in the reserved range (1000 to 5000 by default) is put back as it was.
    Dim dtr As DataRow = dtt.NewRow
    dtt.Rows.Add(dtr)
    dtr!tb_codciva = 1500
    Assert.NotEqual(1500, CLN__STD.NTSCInt(dtr!tb_codciva))
    Assert.Contains(lstMsg, Function(s) s.Contains("1000") AndAlso s.Contains("5000"))
    ' Code 0 and a missing description are refused at save.
    Assert.False(oCle.Salva(False))
    dtr!tb_codciva = 7002
    Assert.False(oCle.Salva(False))
    Assert.Contains(lstMsg, Function(s) s.Contains("Descrizione IVA obbligatoria"))
    Assert.Equal(0, oCle.oCldCiva.OpenRecordset("SELECT tb_codciva FROM tabciva WHERE tb_codciva = 7002").Rows.Count)
  End Sub

  ''' <summary>The operator that the option OperatoreRiservati (Bs--civa) names may give a code of the reserved range.</summary>
  <Fact>
  Public Sub OperatoreRiservati_DaIlCodiceRiservato()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Dim par As Object() = {"Bs--civa", "Opzioni", ".", "OperatoreRiservati", " ", Operatore}
    Dim strDel As String = "DELETE FROM regprop WHERE rp_liv1 = @p0 AND rp_liv2 = @p1 AND rp_liv3 = @p2 AND rp_nomprop = @p3"
    oCld.ExecutePar(strDel, CLE__APP.DBTIPO.DBPRC, par)
    Try
      oCld.ExecutePar("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_idaz, rp_idtdoc, rp_nomprop, rp_valprop) VALUES (@p0, @p1, @p2, @p4, @p4, @p4, @p3, @p5)",
                      CLE__APP.DBTIPO.DBPRC, par)
      Dim oCle As CLE__CIVA = Entity()
      Dim dtt As DataTable = Apri(oCle).Tables("TABCIVA")
      Dim dtr As DataRow = dtt.NewRow
      dtt.Rows.Add(dtr)
      dtr!tb_codciva = 1500
      Assert.Equal(1500, CLN__STD.NTSCInt(dtr!tb_codciva))
      Assert.Empty(lstMsg)
    Finally
      oCld.ExecutePar(strDel, CLE__APP.DBTIPO.DBPRC, par)
    End Try
  End Sub

  ''' <summary>The deletion check refuses a code in the VAT summary of a point-of-sale header (testcom), naming it.</summary>
  <Fact>
  Public Sub TestPreCancella_CodiceInUnaComanda_Segnalato()
    Dim oCle As CLE__CIVA = Entity()
    oCle.oCldCiva.Execute("DELETE FROM testcom WHERE codditt = 'DEMO' AND tc_numcom = '7003'")
    Try
      oCle.oCldCiva.Execute("INSERT INTO testcom (codditt, tc_tipork, tc_numcom, tc_codiva_1, tc_codiva_2) VALUES ('DEMO', 'B', '7003', 22, 7003)")
      Dim dtt As New DataTable
      dtt.Columns.Add("tb_codciva", GetType(Integer))
      Assert.False(oCle.TestPreCancella(dtt.Rows.Add(7003)))
      Assert.Contains(lstMsg, Function(s) s.Contains("TESTCOM") AndAlso s.Contains("7003"))
    Finally
      oCle.oCldCiva.Execute("DELETE FROM testcom WHERE codditt = 'DEMO' AND tc_numcom = '7003'")
    End Try
  End Sub
End Class
