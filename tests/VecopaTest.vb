Imports Xunit

''' <summary>
''' 513: the customer's particular conditions (CLEVECOPA on CLDVECOPA of 514), as the documents'
''' SalvaCondizioniFinali drives it: one line handed with InitEx, Elabora keeps its price and
''' discounts for the customer; a changed price is kept only when the user agrees; a line without
''' article is refused.
''' </summary>
Public Class VecopaTest
  Private Const Conto As Integer = 95130
  Private Const Codart As String = "ZZ513ART"
  Private lstMsg As New List(Of String)
  Private strRisposta As String = "YES"

  Private Function Entity() As CLEVECOPA
    Dim oApp As CLE__APP = NuovaApp()
    Dim oComm As New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    Dim obj As Object = Nothing, strErr As String = ""
    Assert.True(NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNVEBOLL", "BEVECOPA", obj, strErr, False, "", ""), strErr)
    Dim oCle As CLEVECOPA = DirectCast(obj, CLEVECOPA)
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs)
                                   lstMsg.Add(e.Message)
                                   If e.TipoEvento = "MSG_YESNO" Then e.RetValue = strRisposta
                                 End Sub
    Assert.True(oCle.Init(oApp, Nothing, oComm, "", False, "", ""))
    Return oCle
  End Function

  Private Function Riga(ByVal strCodart As String, ByVal dPrezzo As Decimal, ByVal dSconto1 As Decimal) As DataTable
    Dim dtt As New DataTable
    For Each strCol As String In New String() {"conto", "coddest", "valuta", "agente", "agente2", "fase", "perqta", "codlavo", "codtpro"}
      dtt.Columns.Add(strCol, GetType(Integer))
    Next
    For Each strCol As String In New String() {"datdoc", "codart", "prznet", "ump"}
      dtt.Columns.Add(strCol, GetType(String))
    Next
    For Each strCol As String In New String() {"quant", "prezzo", "prezvalc", "scont1", "scont2", "scont3", "scont4", "scont5", "scont6", "provv", "provv2"}
      dtt.Columns.Add(strCol, GetType(Decimal))
    Next
    Dim dtr As DataRow = dtt.NewRow
    For Each dc As DataColumn In dtt.Columns
      dtr(dc) = If(dc.DataType Is GetType(String), CObj(""), CObj(0))
    Next
    dtr!conto = Conto : dtr!codart = strCodart : dtr!datdoc = New Date(2093, 5, 10).ToShortDateString
    dtr!prezzo = dPrezzo : dtr!scont1 = dSconto1 : dtr!perqta = 1 : dtr!ump = "PZ" : dtr!prznet = "N" : dtr!quant = 2
    dtt.Rows.Add(dtr)
    Return dtt
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM listini WHERE codditt = 'DEMO' AND lc_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
    oCld.ExecutePar("DELETE FROM sconti WHERE codditt = 'DEMO' AND so_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
  End Sub

  <Fact>
  Public Sub Elabora_RigaDocumento_PrezzoEScontoDelCliente()
    Dim oCle As CLEVECOPA = Entity()
    Pulisci(oCle.oCldVecopa)
    Try
      Assert.True(oCle.InitEx(Riga(Codart, 12.5D, 10D)))
      oCle.nNoMsgConfermaAggCond = 1
      Assert.True(oCle.Elabora(), String.Join(" | ", lstMsg))
      Dim dtt As DataTable = oCle.oCldVecopa.OpenRecordsetPar("SELECT lc_prezzo, lc_listino, lc_unmis FROM listini WHERE codditt = 'DEMO' AND lc_conto = @p0 AND lc_codart = @p1", CLE__APP.DBTIPO.DBAZI, Conto, Codart)
      Assert.Equal(1, dtt.Rows.Count)
      Assert.Equal(12.5D, CLN__STD.NTSCDec(dtt.Rows(0)!lc_prezzo))
      Assert.Equal(0, CLN__STD.NTSCInt(dtt.Rows(0)!lc_listino))
      dtt = oCle.oCldVecopa.OpenRecordsetPar("SELECT so_scont1 FROM sconti WHERE codditt = 'DEMO' AND so_conto = @p0 AND so_codart = @p1", CLE__APP.DBTIPO.DBAZI, Conto, Codart)
      Assert.Equal(10D, CLN__STD.NTSCDec(dtt.Rows(0)!so_scont1))
      ' Another price, with the question asked and answered No: the customer's price stays.
      oCle.nNoMsgConfermaAggCond = 0
      strRisposta = "NO"
      Assert.True(oCle.InitEx(Riga(Codart, 14D, 10D)))
      Assert.True(oCle.Elabora())
      Assert.Contains(lstMsg, Function(s) s.Contains("Aggiornare il prezzo particolare"))
      Assert.Equal(12.5D, CLN__STD.NTSCDec(oCle.oCldVecopa.OpenRecordsetPar("SELECT lc_prezzo FROM listini WHERE codditt = 'DEMO' AND lc_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto).Rows(0)!lc_prezzo))
    Finally
      Pulisci(oCle.oCldVecopa)
    End Try
  End Sub

  <Fact>
  Public Sub Elabora_SenzaArticoloORiga_Rifiutata()
    Dim oCle As CLEVECOPA = Entity()
    Assert.False(oCle.Elabora())
    Assert.Contains(lstMsg, Function(s) s.Contains("Nessuna riga"))
    Assert.True(oCle.InitEx(Riga("", 5D, 0D)))
    Assert.False(oCle.Elabora())
    Assert.Contains(lstMsg, Function(s) s.Contains("articolo non indicato"))
    Assert.Equal(0, oCle.oCldVecopa.OpenRecordsetPar("SELECT lc_conto FROM listini WHERE codditt = 'DEMO' AND lc_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto).Rows.Count)
  End Sub
End Class
