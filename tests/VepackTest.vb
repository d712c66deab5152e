Imports Xunit

''' <summary>056: the packing list entity (CLEVEPACK on CLDVEPACK of 184), as its form drives it, with the common entity (CLELBMENU) as oCleComm.</summary>
Public Class VepackTest
  Private lstMsg As New List(Of String)

  Private Function Entity(ByRef ds As DataSet) As CLEVEPACK
    Dim oApp As CLE__APP = NuovaApp()
    Dim oComm As New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    Dim oCle As New CLEVEPACK
    Assert.True(oCle.Init(oApp, Nothing, oComm, "TESTPAC", False, "", ""))
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
    oCle.oCldPack.Execute("DELETE FROM testpac WHERE codditt = 'DEMO' AND tp_serie = 'Z' AND tp_numdoc = 7401")
    oCle.oCldPack.Execute("DELETE FROM movpac WHERE codditt = 'DEMO' AND mp_serie = 'Z' AND mp_numdoc = 7401")
    ' The rows' table comes first (CreaMovPac), then the header's with the handlers (ApriNuovoPac).
    Dim dttMovPac As DataTable = Nothing
    Assert.True(oCle.CreaMovPac(dttMovPac))
    ds = New DataSet
    ds.Tables.Add(dttMovPac)
    Assert.True(oCle.ApriNuovoPac(Ditta, ds))
    ' The list's keys and the rows' numbering step, as the form sets them on a new list.
    oCle.lAnnoPack = 2026 : oCle.strSeriePack = "Z" : oCle.lNumPack = 7401 : oCle.lIncremContatoreRiga = 1
    Dim dtr As DataRow = ds.Tables("TESTPAC").NewRow
    ds.Tables("TESTPAC").Rows.Add(dtr)
    dtr!tp_anno = 2026 : dtr!tp_serie = "Z" : dtr!tp_numdoc = 7401 : dtr!tp_datdoc = New Date(2026, 3, 2)
    Return oCle
  End Function

  <Fact>
  Public Sub Salva_NuovaPackingList_ConvertitaEInTabella()
    Dim ds As DataSet = Nothing
    Dim oCle As CLEVEPACK = Entity(ds)
    oCle.oCldPack.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = 'ZZ056A'")
    oCle.oCldPack.Execute("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_confez2, ar_qtacon2, ar_pesonet, ar_pesolor) VALUES ('DEMO', 'ZZ056A', 'Scatola di prova', 'PZ', 'CF', 12, 0.5, 0.75)")
    Dim dtr As DataRow = ds.Tables("MOVPAC").NewRow
    ds.Tables("MOVPAC").Rows.Add(dtr)
    dtr!mp_codart = "zz056a"
    dtr!mp_unmis = "CF"
    ' 3 packages of 12 make 36 pieces, through the common entity's conversion.
    dtr!mp_colli = 3
    Assert.Equal(36D, CDec(dtr!mp_quant))
    Assert.Equal(18D, CDec(dtr!mp_pesonetto))
    Assert.True(oCle.SalvaTestPac(False, True))
    Assert.True(oCle.SalvaMovpac(False))
    Dim dtt As DataTable = oCle.oCldPack.OpenRecordset("SELECT mp_riga, mp_codart, mp_descr, mp_quant FROM movpac WHERE codditt = 'DEMO' AND mp_anno = 2026 AND mp_serie = 'Z' AND mp_numdoc = 7401")
    Assert.Equal(1, dtt.Rows.Count)
    Assert.Equal("ZZ056A", dtt.Rows(0)!mp_codart.ToString)
    Assert.Equal("Scatola di prova", dtt.Rows(0)!mp_descr.ToString)
    Assert.Equal(36D, CDec(dtt.Rows(0)!mp_quant))
    ' Deleting the header deletes its rows.
    Assert.True(oCle.CancellaPac(ds.Tables("TESTPAC")))
    Assert.Equal(0, oCle.oCldPack.OpenRecordset("SELECT mp_riga FROM movpac WHERE codditt = 'DEMO' AND mp_serie = 'Z' AND mp_numdoc = 7401").Rows.Count)
    oCle.oCldPack.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = 'ZZ056A'")
  End Sub

  <Fact>
  Public Sub Salva_RifiutaListaVuotaODataFuoriAnno()
    Dim ds As DataSet = Nothing
    Dim oCle As CLEVEPACK = Entity(ds)
    Assert.False(oCle.SalvaTestPac(False, True))
    Assert.Contains(lstMsg, Function(s) s.Contains("Inserire almeno una riga nel corpo."))
    ' An unknown article is refused on the row; the header's date out of its year at save.
    Dim dtr As DataRow = ds.Tables("MOVPAC").NewRow
    ds.Tables("MOVPAC").Rows.Add(dtr)
    dtr!mp_codart = "ZZ056NONCE"
    Assert.Equal("", dtr!mp_codart.ToString)
    Assert.Contains(lstMsg, Function(s) s.Contains("Codice articolo inesistente."))
    ds.Tables("TESTPAC").Rows(0)!tp_datdoc = New Date(2025, 12, 31)
    Assert.False(oCle.SalvaTestPac(False, True))
    Assert.Contains(lstMsg, Function(s) s.Contains("La data documento non è compresa nell'anno indicato."))
    Assert.Equal(0, oCle.oCldPack.OpenRecordset("SELECT tp_numdoc FROM testpac WHERE codditt = 'DEMO' AND tp_serie = 'Z' AND tp_numdoc = 7401").Rows.Count)
  End Sub

  ''' <summary>An order line of 3 of a serial-managed article, imported a unit a line: each line weighs one unit.</summary>
  <Fact>
  Public Sub InserisciDaOrd_UnaRigaPerUnita_PesoDellaSingolaUnita()
    Dim ds As DataSet = Nothing
    Dim oCle As CLEVEPACK = Entity(ds)
    Dim c As CLDVEPACK = oCle.oCldPack
    c.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = 'ZZ056M'")
    Try
      c.Execute("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_gestmatr, ar_pesolor, ar_pesonet) VALUES ('DEMO', 'ZZ056M', 'Pezzo con matricola', 'PZ', 'S', 2, 1.5)")
      Dim dttArti As DataTable = c.OpenRecordset("SELECT * FROM artico WHERE codditt = 'DEMO' AND ar_codart = 'ZZ056M'")
      Dim dttOrd As DataTable = c.OpenRecordset("SELECT mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_unmis, mo_descr, mo_colli, mo_quant, mo_note, mo_desint, mo_ump, mo_lotto, '' AS xx_lottox FROM movord WHERE 1 = 0")
      dttOrd.Rows.Add("R", 2026, "Z", 7401, 1, "ZZ056M", "PZ", "Pezzo con matricola", 3, 3, "", "", "PZ", 0, "")
      Assert.True(oCle.InserisciDaOrd(dttOrd, dttArti, 0, 2026, "Z", 7401, 1, False, ds.Tables("MOVPAC"), True), String.Join(" | ", lstMsg))
      Assert.Equal(2D, CDec(ds.Tables("MOVPAC").Rows(0)!mp_peso))
      Assert.Equal(1.5D, CDec(ds.Tables("MOVPAC").Rows(0)!mp_pesonetto))
    Finally
      c.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = 'ZZ056M'")
    End Try
  End Sub

  ''' <summary>The packing list's data layer with its commit refused once, as the server may refuse it.</summary>
  Private Class CldPackCommitRifiutato
    Inherits CLDVEPACK
    Private bRifiutato As Boolean
    Public Overrides Function ChiudiTrans() As Boolean
      If Not bRifiutato Then
        bRifiutato = True
        Throw New Exception("Commit rifiutato")
      End If
      Return MyBase.ChiudiTrans()
    End Function
  End Class

  ''' <summary>A new row whose commit is refused: nothing is written, the row stays to be saved and the save tried again writes it.</summary>
  <Fact>
  Public Sub ScriviSuMovPac_CommitRifiutato_RigaScrittaAlNuovoTentativo()
    Dim c As New CldPackCommitRifiutato
    c.Init(NuovaApp())
    Dim dtt As DataTable = Nothing
    Assert.True(c.LeggiTabellaMovPac(dtt))
    Dim dtr As DataRow = dtt.NewRow
    dtr!codditt = Ditta : dtr!mp_anno = 2026 : dtr!mp_serie = "Z" : dtr!mp_numdoc = 7401 : dtr!mp_riga = 1 : dtr!mp_codart = "ZZ056C"
    dtt.Rows.Add(dtr)
    Const strRighe As String = "SELECT mp_codart FROM movpac WHERE codditt = @p0 AND mp_serie = 'Z' AND mp_numdoc = 7401"
    Try
      Assert.ThrowsAny(Of Exception)(Function() c.ScriviSuMovPac(Ditta, dtt))
      Assert.Equal(0, c.OpenRecordsetPar(strRighe, CLE__APP.DBTIPO.DBAZI, Ditta).Rows.Count)
      Assert.True(c.ScriviSuMovPac(Ditta, dtt))
      Assert.Equal(1, c.OpenRecordsetPar(strRighe, CLE__APP.DBTIPO.DBAZI, Ditta).Rows.Count)
    Finally
      c.ExecutePar("DELETE FROM movpac WHERE codditt = @p0 AND mp_serie = 'Z' AND mp_numdoc = 7401", CLE__APP.DBTIPO.DBAZI, Ditta)
    End Try
  End Sub
End Class
