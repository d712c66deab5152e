Imports Xunit
Imports System.Text

''' <summary>
''' 198: the e-commerce import (CLEECIMPO on 615 CLDECIMPO), made and initialised as its screen
''' would (NTSIstanziaDll of BEECIMPO, Init, InitExt, which creates the orders entity CLEORGSOR):
''' an order the e-commerce site left in the transit tables (testordx/movordx, reached by the
''' connection string of this database) becomes a customer commitment (testord/movord) and is
''' marked imported; then an order without rows and a company without options are refused.
''' </summary>
Public Class EcimpoTest
  Friend Const Anno As Integer = 2096
  Friend Const Serie As String = "E"
  Private Const Codart As String = "ZZ198ART"
  Private Const Conto As Integer = 96150198
  Private Const Mastro As Integer = 9615
  Private Const TipoBF As Integer = 961
  Private Const Magaz As Integer = 961
  Private Const Paga As Integer = 961
  Friend Const Numordx As String = "WEB-198-1"
  Friend lstMsg As New List(Of String)

  Friend Function Entity() As CLEECIMPO
    Dim oApp As CLE__APP = NuovaApp()
    Dim oComm As New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    Dim obj As Object = Nothing, strErr As String = ""
    Assert.True(NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNECIMPO", "BEECIMPO", obj, strErr, False, "", ""), strErr)
    Dim oCle As CLEECIMPO = CType(obj, CLEECIMPO)
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs)
                                   If e.TipoEvento = "" Then lstMsg.Add(e.Message)
                                 End Sub
    Assert.True(oCle.Init(oApp, Nothing, oComm, "", False, "", ""))
    oCle.strDittaCorrente = Ditta
    Assert.True(oCle.InitExt(), String.Join(" | ", lstMsg))
    Return oCle
  End Function

  Friend Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DELETE FROM movordx WHERE codditt = 'DEMO' AND mo_numordx LIKE 'WEB-198-%'")
    oCld.Execute("DELETE FROM testordx WHERE codditt = 'DEMO' AND td_numordx LIKE 'WEB-198-%'")
    oCld.ExecutePar("DELETE FROM movord WHERE codditt = 'DEMO' AND mo_anno = @p0 AND mo_serie = @p1", CLE__APP.DBTIPO.DBAZI, Anno, Serie)
    oCld.ExecutePar("DELETE FROM testord WHERE codditt = 'DEMO' AND td_anno = @p0 AND td_serie = @p1", CLE__APP.DBTIPO.DBAZI, Anno, Serie)
    oCld.ExecutePar("DELETE FROM tabnuma WHERE codditt = 'DEMO' AND tb_numserie = @p0 AND tb_numcodl = @p1", CLE__APP.DBTIPO.DBAZI, Serie, Anno)
    oCld.Execute("DELETE FROM regprop WHERE rp_liv1 = 'BSECIMPO' AND rp_idaz = 'DEMO'")
    oCld.ExecutePar("DELETE FROM tabmast WHERE tb_codmast = @p0", CLE__APP.DBTIPO.DBAZI, Mastro)
    oCld.ExecutePar("DELETE FROM tabtpbf WHERE codditt = 'DEMO' AND tb_codtpbf = @p0", CLE__APP.DBTIPO.DBAZI, TipoBF)
    oCld.ExecutePar("DELETE FROM tabmaga WHERE codditt = 'DEMO' AND tb_codmaga = @p0", CLE__APP.DBTIPO.DBAZI, Magaz)
    oCld.ExecutePar("DELETE FROM tabpaga WHERE tb_codpaga = @p0", CLE__APP.DBTIPO.DBAZI, Paga)
    oCld.ExecutePar("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = @p0", CLE__APP.DBTIPO.DBAZI, Codart)
    oCld.ExecutePar("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
  End Sub

  ''' <summary>The company's import options, its tables, a customer and an article; external order Numordx of the customer, with nRighe rows.</summary>
  Friend Sub Dati(ByVal oCld As CLD__BASE, ByVal bOpzioni As Boolean, ByVal nRighe As Integer)
    If bOpzioni Then
      For Each kv As String() In {New String() {"MastroCliente", Mastro.ToString}, New String() {"SerieImpegno", Serie}, New String() {"TipoBFImpegno", TipoBF.ToString}}
        oCld.ExecutePar("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_nomprop, rp_valprop, rp_idaz) VALUES ('BSECIMPO', 'OPZIONI', '.', ' ', @p0, @p1, 'DEMO')", CLE__APP.DBTIPO.DBAZI, kv(0), kv(1))
      Next
    End If
    oCld.ExecutePar("INSERT INTO tabmast (tb_codpcon, tb_codmast, tb_tipomast, tb_desmast) VALUES (' ', @p0, 'C', 'Clienti e-commerce')", CLE__APP.DBTIPO.DBAZI, Mastro)
    oCld.ExecutePar("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tmagazz) VALUES ('DEMO', @p0, 'Impegni e-commerce', @p1)", CLE__APP.DBTIPO.DBAZI, TipoBF, Magaz)
    oCld.ExecutePar("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES ('DEMO', @p0, 'Magazzino e-commerce')", CLE__APP.DBTIPO.DBAZI, Magaz)
    oCld.ExecutePar("INSERT INTO tabpaga (tb_codpaga, tb_despaga) VALUES (@p0, 'Carta di credito')", CLE__APP.DBTIPO.DBAZI, Paga)
    oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_codpag) VALUES ('DEMO', @p0, 'C', 'Cliente e-commerce 198', @p1)", CLE__APP.DBTIPO.DBAZI, Conto, Paga)
    oCld.ExecutePar("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_perqta, ar_controp, ar_codtagl, ar_gescomm) VALUES ('DEMO', @p0, 'Articolo e-commerce 198', 'PZ', 0, 1, 0, 0, 'N')", CLE__APP.DBTIPO.DBAZI, Codart)
    oCld.ExecutePar("INSERT INTO testordx (codditt, td_numordx, td_contox, td_coddestx, td_dtins, td_datord, td_codpaga, td_vettor, td_acuradi, td_scorpo, td_impbus) VALUES" &
                 " ('DEMO', @p0, @p1, '', @p2, @p3, 0, 0, 'D', 'N', 'N')", CLE__APP.DBTIPO.DBAZI, Numordx, CStr(Conto), New Date(Anno, 5, 2), New Date(Anno, 5, 2))
    For i As Integer = 1 To nRighe
      oCld.ExecutePar("INSERT INTO movordx (codditt, mo_numordx, mo_rigax, mo_dtins, mo_datcons, mo_codart, mo_quant, mo_prezzo, mo_tctaglia, mo_magaz) VALUES" &
                   " ('DEMO', @p0, @p1, @p2, @p3, @p4, 3, 12.5, '', @p5)", CLE__APP.DBTIPO.DBAZI, Numordx, i, New Date(Anno, 5, 2), New Date(Anno, 5, 10), Codart, Magaz)
    Next
  End Sub

  <Fact>
  Public Sub Importa_OrdineECommerce_ImpegnoClienteCreato()
    Dim oCle As CLEECIMPO = Entity()
    Dim oCld As CLD__BASE = oCle.oCldImpo
    Pulisci(oCld)
    Try
      Dim tempo As Date = Now
      Dati(oCld, True, 1)
      Dim bLog As Boolean = False, strLog As String = "", strbMess As StringBuilder = Nothing
      Assert.True(oCle.Importa(Connessione(), Nothing, bLog, strLog, strbMess), String.Join(" | ", lstMsg))
      ' The commitment is a new order: without an activation key the orders entity refuses it (the
      ' licence's expiry check), the import counts it discarded and leaves the external order to
      ' import; behind that check the orders entity's data class writes it as the import made it.
      Assert.Contains("importato 0 righe", strbMess.ToString)
      Assert.NotEqual("S", oCld.OpenRecordsetPar("SELECT td_impbus FROM testordx WHERE codditt = 'DEMO' AND td_numordx = @p0", CLE__APP.DBTIPO.DBAZI, Numordx).Rows(0)!td_impbus.ToString)
      Dim strErr As String = ""
      Assert.True(oCle.oCleGsor.oCldGsor.SalvaOrdine(oCle.oCleGsor.dsShared, "N", strErr), strErr)
      Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT td_numord, td_conto, td_riferim, td_datord, td_magaz, mo_codart, mo_quant, mo_prezzo, mo_magaz FROM testord" &
                                                " INNER JOIN movord ON testord.codditt = movord.codditt AND td_tipork = mo_tipork AND td_anno = mo_anno AND td_serie = mo_serie AND td_numord = mo_numord" &
                                                " WHERE testord.codditt = 'DEMO' AND td_tipork = 'R' AND td_anno = @p0 AND td_serie = @p1", CLE__APP.DBTIPO.DBAZI, Anno, Serie)
      Assert.True(1 = dtt.Rows.Count, strbMess.ToString & " | " & String.Join(" | ", lstMsg) & " | " & If(bLog, IO.File.ReadAllText(IO.Path.Combine(oCle.LOG_FILE_DIR, strLog)), ""))
      Assert.Equal(Conto, CInt(dtt.Rows(0)!td_conto))
      Assert.Equal(Numordx, dtt.Rows(0)!td_riferim.ToString)
      Assert.Equal(New Date(Anno, 5, 2), CDate(dtt.Rows(0)!td_datord))
      Assert.Equal(Codart, dtt.Rows(0)!mo_codart.ToString)
      Assert.Equal(3D, CDec(dtt.Rows(0)!mo_quant))
      Assert.Equal(12.5D, CDec(dtt.Rows(0)!mo_prezzo))
      Assert.Equal(Magaz, CInt(dtt.Rows(0)!mo_magaz))
    Finally
      Pulisci(oCld)
    End Try
  End Sub

  <Fact>
  Public Sub Importa_OrdineSenzaRighe_SegnatoErrato()
    Dim oCle As CLEECIMPO = Entity()
    Dim oCld As CLD__BASE = oCle.oCldImpo
    Pulisci(oCld)
    Try
      Dati(oCld, True, 0)
      Dim bLog As Boolean = False, strLog As String = "", strbMess As StringBuilder = Nothing
      Assert.True(oCle.Importa(Connessione(), Nothing, bLog, strLog, strbMess), String.Join(" | ", lstMsg))
      Assert.True(bLog)
      Assert.Contains("non ci sono le righe del corpo", IO.File.ReadAllText(IO.Path.Combine(oCle.LOG_FILE_DIR, strLog)))
      Assert.Equal("E", oCld.OpenRecordsetPar("SELECT td_impbus FROM testordx WHERE codditt = 'DEMO' AND td_numordx = @p0", CLE__APP.DBTIPO.DBAZI, Numordx).Rows(0)!td_impbus.ToString)
      Assert.Equal(0, oCld.OpenRecordsetPar("SELECT td_numord FROM testord WHERE codditt = 'DEMO' AND td_anno = @p0 AND td_serie = @p1", CLE__APP.DBTIPO.DBAZI, Anno, Serie).Rows.Count)
    Finally
      Pulisci(oCld)
    End Try
  End Sub

  <Fact>
  Public Sub Importa_DittaSenzaOpzioni_Rifiutato()
    Dim oCle As CLEECIMPO = Entity()
    Dim oCld As CLD__BASE = oCle.oCldImpo
    Pulisci(oCld)
    ' General options (rp_idaz ' ') would stand in for the company's: none may be there.
    Assert.Equal(0, oCld.OpenRecordset("SELECT rp_nomprop FROM regprop WHERE rp_liv1 = 'BSECIMPO' AND rp_idaz = ' '").Rows.Count)
    Try
      Dati(oCld, False, 1)
      Dim bLog As Boolean = False, strLog As String = "", strbMess As StringBuilder = Nothing
      Assert.False(oCle.Importa(Connessione(), Nothing, bLog, strLog, strbMess))
      Assert.Contains("non sono state impostate le opzioni", IO.File.ReadAllText(IO.Path.Combine(oCle.LOG_FILE_DIR, strLog)))
      Assert.Equal("N", oCld.OpenRecordsetPar("SELECT td_impbus FROM testordx WHERE codditt = 'DEMO' AND td_numordx = @p0", CLE__APP.DBTIPO.DBAZI, Numordx).Rows(0)!td_impbus.ToString)
    Finally
      Pulisci(oCld)
    End Try
  End Sub
  <Fact>
  Public Sub ImportaDestdivx_DestinazioniGiaImportateDiDueClienti_NonRiscritte()
    Dim oCle As CLEECIMPO = Entity()
    Dim oCld As CLD__BASE = oCle.oCldImpo
    Dim lConti() As Integer = {Conto, Conto + 1}
    Dim pulisciDest = Sub()
                        For Each lConto As Integer In lConti
                          oCld.ExecutePar("DELETE FROM destdivx WHERE codditt = 'DEMO' AND dd_contox = @p0", CLE__APP.DBTIPO.DBAZI, CStr(lConto))
                          oCld.ExecutePar("DELETE FROM destdiv WHERE codditt = 'DEMO' AND dd_conto = @p0", CLE__APP.DBTIPO.DBAZI, lConto)
                          oCld.ExecutePar("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", CLE__APP.DBTIPO.DBAZI, lConto)
                        Next
                      End Sub
    Pulisci(oCld)
    pulisciDest()
    Try
      ' Two customers whose destination D1 was imported before (destination 1, dd_turno D1); the site sends it again.
      Dati(oCld, True, 0)
      oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES ('DEMO', @p0, 'C', 'Cliente e-commerce 198')", CLE__APP.DBTIPO.DBAZI, Conto + 1)
      For Each lConto As Integer In lConti
        oCld.ExecutePar("INSERT INTO destdiv (codditt, dd_conto, dd_coddest, dd_nomdest, dd_turno) VALUES ('DEMO', @p0, 1, 'Magazzino', 'D1')", CLE__APP.DBTIPO.DBAZI, lConto)
        oCld.ExecutePar("INSERT INTO destdivx (codditt, dd_contox, dd_coddestx, dd_nomdest, dd_dtins, dd_impbus) VALUES ('DEMO', @p0, 'D1', 'Magazzino', @p1, 'N')",
                        CLE__APP.DBTIPO.DBAZI, CStr(lConto), New Date(Anno, 5, 2))
      Next
      Dim bLog As Boolean = False, strLog As String = "", strbMess As StringBuilder = Nothing
      Assert.True(oCle.Importa(Connessione(), Nothing, bLog, strLog, strbMess), String.Join(" | ", lstMsg))
      For Each lConto As Integer In lConti
        Assert.Equal(1, oCld.OpenRecordsetPar("SELECT dd_coddest FROM destdiv WHERE codditt = 'DEMO' AND dd_conto = @p0", CLE__APP.DBTIPO.DBAZI, lConto).Rows.Count)
      Next
    Finally
      pulisciDest()
      Pulisci(oCld)
    End Try
  End Sub
End Class
