Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports Xunit

''' <summary>
''' 099: the loyalty cards of an account (CLEREGTES on CLERECORE of 373 and CLDREGTES of 179), as
''' FRMREGTES drives it: Init on REFITES, Apri of the account, new card, Salva; offline, the card
''' number asked of the server through CLERECORE.InviaMessaggio.
''' </summary>
Public Class RegtesTest
  Private lstMsg As New List(Of String)
  Private Const SQLSERVER As String = "DELETE FROM regprop WHERE rp_liv1 = 'BSREGSRE' AND rp_liv2 = 'OPZIONI' AND rp_nomprop = 'ServerGPV'"

  Private Function Entity() As CLEREGTES
    Dim oCle As New CLEREGTES
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, "REFITES", False, "", ""))
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
    Pulisci(oCle.oCldGtes)
    oCle.oCldGtes.ExecutePar("INSERT INTO tabrett (codditt, tb_codrett, tb_desrett, tb_tipo, tb_prepagata, tb_sologpv, tb_dtscad) VALUES ('DEMO', 9099, 'Tessera 099', 'S', 'N', 'E', @p0)", CLE__APP.DBTIPO.DBAZI, New Date(2099, 12, 31))
    Return oCle
  End Function

  Private Sub Pulisci(ByVal oCld As CLDREGTES)
    oCld.Execute("DELETE FROM refites WHERE codditt = 'DEMO' AND ret_conto = 9099")
    oCld.Execute("DELETE FROM tabrett WHERE codditt = 'DEMO' AND tb_codrett = 9099")
    oCld.Execute(SQLSERVER)
  End Sub

  Private Function NuovaTessera(ByVal oCle As CLEREGTES, ByVal ds As DataSet) As DataRow
    Assert.True(oCle.Apri(Ditta, 9099, ds))
    Dim dtr As DataRow = ds.Tables("REFITES").NewRow
    ds.Tables("REFITES").Rows.Add(dtr)
    dtr!ret_codtes = 9099001
    dtr!ret_destes = "Tessera fedeltà"
    Return dtr
  End Function

  <Fact>
  Public Sub Salva_NuovaTesseraDelConto_InTabella()
    Dim oCle As CLEREGTES = Entity()
    Try
      Dim ds As New DataSet
      Dim dtr As DataRow = NuovaTessera(oCle, ds)
      dtr!ret_codrett = 9099
      Assert.Equal("Tessera 099", dtr!xx_codrett.ToString)
      Assert.True(oCle.Salva(False))
      Dim dtt As DataTable = oCle.oCldGtes.OpenRecordset("SELECT ret_conto, ret_codrett, ret_destes FROM refites WHERE codditt = 'DEMO' AND ret_codtes = 9099001")
      Assert.Equal(1, dtt.Rows.Count)
      Assert.Equal(9099, CInt(dtt.Rows(0)!ret_conto))
      Assert.Equal(9099, CInt(dtt.Rows(0)!ret_codrett))
      Dim lProgr As Integer
      Assert.True(oCle.RitornaProssimoProgressivo(lProgr))
      Assert.True(lProgr > 9099001)
    Finally
      Pulisci(oCle.oCldGtes)
    End Try
  End Sub

  <Fact>
  Public Sub Salva_SenzaTipoTessera_Rifiutata()
    Dim oCle As CLEREGTES = Entity()
    Try
      Dim ds As New DataSet
      NuovaTessera(oCle, ds)
      Assert.False(oCle.Salva(False))
      Assert.Contains(lstMsg, Function(s) s.Contains("Inserire un tipo tessera diverso da 0"))
      Assert.Equal(0, oCle.oCldGtes.OpenRecordset("SELECT ret_codtes FROM refites WHERE codditt = 'DEMO' AND ret_conto = 9099").Rows.Count)
    Finally
      Pulisci(oCle.oCldGtes)
    End Try
  End Sub

  ''' <summary>Offline, the next card number comes from the server of the points of sale (NTESS).</summary>
  <Fact>
  Public Sub RitornaProssimoProgressivo_Disconnesso_DalServer()
    Dim oCle As CLEREGTES = Entity()
    Dim tcp As New TcpListener(IPAddress.Loopback, 0)
    tcp.Start()
    Try
      oCle.oCldGtes.ExecutePar("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_nomprop, rp_valprop) VALUES ('BSREGSRE', 'OPZIONI', '.', ' ', 'ServerGPV', @p0)", CLE__APP.DBTIPO.DBAZI, "127.0.0.1:" & CType(tcp.LocalEndpoint, IPEndPoint).Port)
      Dim strRicevuto As String = ""
      Dim tServer As New Threading.Thread(Sub()
                                            Using c As TcpClient = tcp.AcceptTcpClient()
                                              Dim stm As NetworkStream = c.GetStream()
                                              Dim sb As New StringBuilder
                                              Do
                                                Dim b As Integer = stm.ReadByte()
                                                If b < 0 OrElse b = 4 Then Exit Do
                                                sb.Append(ChrW(b))
                                              Loop
                                              strRicevuto = sb.ToString
                                              Dim bytR As Byte() = Encoding.UTF8.GetBytes("4711" & ChrW(4))
                                              stm.Write(bytR, 0, bytR.Length)
                                            End Using
                                          End Sub)
      tServer.Start()
      oCle.oApp.bGPVDisconnesso = True
      Dim lProgr As Integer
      Assert.True(oCle.RitornaProssimoProgressivo(lProgr))
      tServer.Join(5000)
      Assert.Equal("NTESS", strRicevuto)
      Assert.Equal(4711, lProgr)
    Finally
      tcp.Stop()
      Pulisci(oCle.oCldGtes)
    End Try
  End Sub

  <Fact>
  Public Sub RitornaProssimoProgressivo_Disconnesso_SenzaServer()
    Dim oCle As CLEREGTES = Entity()
    Try
      oCle.oApp.bGPVDisconnesso = True
      Dim lProgr As Integer
      Assert.False(oCle.RitornaProssimoProgressivo(lProgr))
      Assert.Contains(lstMsg, Function(s) s.Contains("Server dei punti vendita non impostato"))
      Assert.Contains(lstMsg, Function(s) s.Contains("Il server non ha assegnato un numero di tessera"))
    Finally
      Pulisci(oCle.oCldGtes)
    End Try
  End Sub

  ''' <summary>Two new cards in memory given one number: the second is refused and keeps its own.</summary>
  <Fact>
  Public Sub NuoveTessere_StessoNumero_SecondaRifiutata()
    Dim oCle As CLEREGTES = Entity()
    Try
      Dim dtt As DataTable = NuovaTessera(oCle, New DataSet).Table
      Dim dtr As DataRow = dtt.NewRow
      dtt.Rows.Add(dtr)
      dtr!ret_codtes = 9099002
      dtr!ret_codtes = 9099001
      Assert.Equal(9099002, NTSCInt(dtr!ret_codtes))
      Assert.Contains(lstMsg, Function(s) s.Contains("Il codice inserito è già stato utilizzato"))
    Finally
      Pulisci(oCle.oCldGtes)
    End Try
  End Sub

  ''' <summary>SalvaPromozioni with the activity log on: a changed link of a card type to a promotion is logged as a change.</summary>
  <Fact>
  Public Sub SalvaPromozioni_LinkCambiato_ActlogDiModifica()
    Dim oCle As CLEREGTES = Entity()
    Dim oCld As CLDREGTES = oCle.oCldGtes
    Dim strChiave As String = "'DEMO', 9099"
    Try
      oCld.Execute("INSERT INTO relinkpt (codditt, rel_codrett, rel_codrepr, rel_abilitato, rel_prior) VALUES ('DEMO', 9099, 9098, 'S', 1)")
      oCld.Execute("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_nomprop, rp_valprop) VALUES ('BSRETIPT', 'OPZIONI', '.', ' ', 'ScriviActlog', '-1')")
      Dim dtt As DataTable = oCld.OpenRecordset("SELECT * FROM relinkpt WHERE codditt = 'DEMO' AND rel_codrett = 9099")
      dtt.Rows(0)!rel_prior = 2
      Assert.True(oCld.SalvaPromozioni("DEMO", dtt))
      Dim dttLog As DataTable = oCld.OpenRecordsetPar("SELECT al_tipo, al_oper FROM actlog WHERE al_prog = 'BSRETIPT' AND al_chiave = @p0", CLE__APP.DBTIPO.DBAZI, strChiave)
      Assert.Equal(1, dttLog.Rows.Count)
      Assert.Equal("M", dttLog.Rows(0)!al_tipo.ToString)
      Assert.Equal("D", dttLog.Rows(0)!al_oper.ToString)
    Finally
      oCld.Execute("DELETE FROM relinkpt WHERE codditt = 'DEMO' AND rel_codrett = 9099")
      oCld.Execute("DELETE FROM regprop WHERE rp_liv1 = 'BSRETIPT' AND rp_nomprop = 'ScriviActlog'")
      oCld.ExecutePar("DELETE FROM actlog WHERE al_prog = 'BSRETIPT' AND al_chiave = @p0", CLE__APP.DBTIPO.DBAZI, strChiave)
      Pulisci(oCld)
    End Try
  End Sub
End Class
