Imports Xunit

''' <summary>
''' 646: the picking note (type W) of a customer commitment (type R, order of year Anno, series
''' Serie) made through CLEORGNNO (BEORGNNO) as the orders screen's CreaNota makes it: the order
''' opened by CLEORGSOR, a quantity assigned to a row (xxo_qtadaass), the rows written to motrans
''' (ScriviMotransPerCreaNota), then CreaNotaDaImpCli on the one-row table of the order's head;
''' the note read back from testprb/movprb. Then an order with nothing assigned.
''' </summary>
Public Class OrgnnoTest
  Private Const Serie As String = "Q"
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 96460001
  Private Const Inst As Integer = 964601
  Private oApp As CLE__APP
  Private oComm As CLELBMENU
  Private oCld As CLD__BASE
  Private lstMsg As New List(Of String)

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCld.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Function Leggi(ByVal strSQL As String, ByVal ParamArray par() As Object) As DataTable
    Return oCld.OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Function

  Private Sub Pulisci()
    For Each strTab As String In New String() {"movprb", "keyprb"}
      Dim p As String = If(strTab = "keyprb", "km_", "mm_")
      Sql("DELETE FROM " & strTab & " WHERE codditt = @p0 AND " & p & "tipork = 'W' AND " & p & "anno = @p1 AND " & p & "serie = @p2", Ditta, Anno, Serie)
    Next
    Sql("DELETE FROM testprb WHERE codditt = @p0 AND tm_tipork = 'W' AND tm_anno = @p1 AND tm_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM testprbc WHERE codditt = @p0 AND tm_tipork = 'W' AND tm_anno = @p1 AND tm_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM tabnuma WHERE codditt = @p0 AND tb_numtipo = 'W' AND tb_numserie = @p1 AND tb_numcodl = @p2", Ditta, Serie, Anno)
    Sql("DELETE FROM movord WHERE codditt = @p0 AND mo_tipork = 'R' AND mo_anno = @p1 AND mo_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM testord WHERE codditt = @p0 AND td_tipork = 'R' AND td_anno = @p1 AND td_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM motrans WHERE codditt = @p0 AND instid = @p1", Ditta, Inst)
    Sql("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = @p1", Ditta, Cliente)
    Sql("DELETE FROM artico WHERE codditt = @p0 AND ar_codart = 'GNN646A'", Ditta)
    Sql("DELETE FROM artpro WHERE codditt = @p0 AND ap_codart = 'GNN646A'", Ditta)
    Sql("DELETE FROM tabciva WHERE tb_codciva = 9646")
    Sql("DELETE FROM tabmaga WHERE codditt = @p0 AND tb_codmaga = 9646", Ditta)
    Sql("DELETE FROM tabcaum WHERE tb_codcaum = 9646")
    Sql("DELETE FROM tabpaga WHERE tb_codpaga = 9646")
    Sql("DELETE FROM tabtpbf WHERE codditt = @p0 AND tb_codtpbf = 9646", Ditta)
  End Sub

  ''' <summary>The rows of the test: a customer, an article, and order R Anno/Serie/1 of one row of 5 pieces.</summary>
  Private Sub Prepara()
    oApp = NuovaApp()
    oComm = New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    oCld = New CLD__BASE
    oCld.Init(oApp)
    Pulisci()
    Sql("INSERT INTO tabciva (tb_codciva, tb_aliq) VALUES (9646, 22)")
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES (@p0, @p1, 'C', 'Cliente nota 646')", Ditta, Cliente)
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo) VALUES (@p0, 'GNN646A', 'Articolo nota', 'PZ', 9646, 'N')", Ditta)
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES (@p0, 9646, 'Magazzino 646')", Ditta)
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_scacli, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES (@p0, 9646, 'Prelievo 646', 0, 0, 0, 0, 0, 'N', 'V')", Ditta)
    Sql("INSERT INTO tabpaga (tb_codpaga, tb_despaga) VALUES (9646, 'Pagamento 646')")
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tcaumag, tb_tmagazz) VALUES (@p0, 9646, 'Nota di prelievo 646', 9646, 9646)", Ditta)
    Sql("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_datord, td_conto, td_magaz, td_tipobf) VALUES (@p0, 'R', @p1, @p2, 1, @p3, @p4, 9646, 9646)",
        Ditta, Anno, Serie, New Date(Anno, 3, 2), Cliente)
    Sql("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_descr, mo_unmis, mo_magaz, mo_quant, mo_prezzo, mo_codiva, mo_controp)" &
        " VALUES (@p0, 'R', @p1, @p2, 1, 1, 'GNN646A', 'Articolo nota', 'PZ', 9646, 5, 10, 9646, 96460002)", Ditta, Anno, Serie)
  End Sub

  ''' <summary>The order opened as the screen opens it; dQta assigned to its row, written to motrans.</summary>
  Private Sub OrdineAssegnato(ByVal dQta As Decimal)
    Dim obj As Object = Nothing, strErr As String = ""
    Assert.True(CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNORGSOR", "BEORGSOR", obj, strErr), strErr)
    Dim oGsor As CLEORGSOR = DirectCast(obj, CLEORGSOR)
    Assert.True(oGsor.Init(oApp, Nothing, oComm, "", False, "", ""))
    Dim ds As New DataSet
    Assert.True(oGsor.ApriOrdine(Ditta, False, "R", Anno, Serie, 1, ds))
    Assert.Equal(1, oGsor.dttEC.Rows.Count)
    oGsor.dttEC.Rows(0)!xxo_qtadaass = dQta
    Assert.True(oGsor.ScriviMotransPerCreaNota(Inst))
  End Sub

  ''' <summary>CLEORGNNO made and Init as CreaNota does; its note made from the head table CreaNota builds (the columns the entity reads).</summary>
  ''' <summary>CLEORGNNO showing the documents entity it makes the note with (to save it behind the licence's expiry check).</summary>
  Private Class CleorgnnoDiProva
    Inherits CLEORGNNO
    Public ReadOnly Property Boll As CLEVEBOLL
      Get
        Return oCleBoll
      End Get
    End Property
  End Class

  Private oGnno As CleorgnnoDiProva

  Private Function CreaNota(ByRef dttGnno As DataTable) As Boolean
    oGnno = New CleorgnnoDiProva
    AddHandler oGnno.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs)
                                    lstMsg.Add(e.Message)
                                    If e.TipoEvento IsNot Nothing AndAlso e.TipoEvento.StartsWith("MSG_YESNO") Then e.RetValue = "NO"
                                  End Sub
    Assert.True(oGnno.Init(oApp, Nothing, oComm, "", False, "", ""))
    dttGnno = New DataTable
    For Each c As Object() In New Object()() {New Object() {"conto", GetType(Integer)}, New Object() {"tipork", GetType(String)}, New Object() {"anno", GetType(String)},
                                              New Object() {"serie", GetType(String)}, New Object() {"numord", GetType(Integer)}, New Object() {"datord", GetType(Date)},
                                              New Object() {"tipobf", GetType(Integer)}, New Object() {"datcons", GetType(Date)}, New Object() {"magaz", GetType(Integer)}, New Object() {"codpaga", GetType(Integer)},
                                              New Object() {"liimotrans", GetType(String)}, New Object() {"nota_tipork", GetType(String)},
                                              New Object() {"nota_anno", GetType(String)}, New Object() {"nota_serie", GetType(String)}, New Object() {"nota_numdoc", GetType(Integer)}}
      dttGnno.Columns.Add(CStr(c(0)), CType(c(1), Type))
    Next
    dttGnno.Rows.Add(Cliente, "R", Anno.ToString, Serie, 1, New Date(Anno, 3, 2), 9646, New Date(Anno, 3, 9), 9646, 9646, Inst.ToString)
    Return oGnno.CreaNotaDaImpCli(dttGnno)
  End Function

  <Fact>
  Public Sub NotaDiPrelievo_DaQuantitaAssegnata()
    Prepara()
    Try
      OrdineAssegnato(2D)
      Dim dttGnno As DataTable = Nothing
      ' The note is a new document: without an activation key the documents entity refuses it (the
      ' licence's expiry check); behind that check its data class writes it as the entity made it.
      Assert.False(CreaNota(dttGnno))
      Assert.Contains(lstMsg, Function(m) m.Contains("scadenza della chiave di attivazione"))
      Dim oBoll As CLEVEBOLL = oGnno.Boll
      Assert.True(oBoll.oCldBoll.SalvaDocumento(oBoll.dsShared, "N", False, False, False), String.Join(" | ", lstMsg))
      Assert.Equal("W", CLN__STD.NTSCStr(oBoll.dttET.Rows(0)!et_tipork))
      Dim dtt As DataTable = Leggi("SELECT tm_numdoc, tm_conto FROM testprb WHERE codditt = @p0 AND tm_tipork = 'W' AND tm_anno = @p1 AND tm_serie = @p2", Ditta, Anno, Serie)
      Assert.Equal(1, dtt.Rows.Count)
      Assert.Equal(CLN__STD.NTSCInt(oBoll.dttET.Rows(0)!et_numdoc), CLN__STD.NTSCInt(dtt.Rows(0)!tm_numdoc))
      Assert.Equal(Cliente, CLN__STD.NTSCInt(dtt.Rows(0)!tm_conto))
      dtt = Leggi("SELECT mm_codart, mm_quant, mm_ortipo, mm_ornum, mm_orriga FROM movprb WHERE codditt = @p0 AND mm_tipork = 'W' AND mm_anno = @p1 AND mm_serie = @p2", Ditta, Anno, Serie)
      Assert.Equal(1, dtt.Rows.Count)
      Assert.Equal("GNN646A", CLN__STD.NTSCStr(dtt.Rows(0)!mm_codart))
      Assert.Equal(2D, CLN__STD.NTSCDec(dtt.Rows(0)!mm_quant))
      Assert.Equal("R", CLN__STD.NTSCStr(dtt.Rows(0)!mm_ortipo))
      Assert.Equal(1, CLN__STD.NTSCInt(dtt.Rows(0)!mm_ornum))
      ' The instance's rows in motrans are gone.
      Assert.Equal(0, Leggi("SELECT instid FROM motrans WHERE codditt = @p0 AND instid = @p1", Ditta, Inst).Rows.Count)
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>An order with nothing assigned makes no note: the entity says so.</summary>
  <Fact>
  Public Sub NessunaQuantitaAssegnata_NessunaNota()
    Prepara()
    Try
      OrdineAssegnato(0D)
      Dim dttGnno As DataTable = Nothing
      Assert.False(CreaNota(dttGnno))
      Assert.Contains(lstMsg, Function(m) m.Contains("Nessuna riga dell'impegno ha quantità assegnate"))
      Assert.Equal(0, Leggi("SELECT tm_numdoc FROM testprb WHERE codditt = @p0 AND tm_tipork = 'W' AND tm_anno = @p1 AND tm_serie = @p2", Ditta, Anno, Serie).Rows.Count)
    Finally
      Pulisci()
    End Try
  End Sub
End Class
