Imports System.IO
Imports System.Threading
Imports Xunit

''' <summary>042: the payment terminal (CLE__GPOS) through its command and reply files, as the terminal answers.</summary>
Public Class GposTest
  Private ReadOnly lstEventi As New List(Of String)
  Private ReadOnly evEsito As New ManualResetEvent(False)
  Private ReadOnly strDir As String = Path.Combine(Path.GetTempPath, "sytavan")

  Private Function Entity(ByVal nTimeout As Integer) As CLE__GPOS
    Dim oCle As New CLE__GPOS
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, "", False, "", ""))
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs)
                                   SyncLock lstEventi
                                     lstEventi.Add(e.TipoEvento & "|" & e.Message)
                                   End SyncLock
                                   If e.TipoEvento.StartsWith("POS_") Then evEsito.Set()
                                 End Sub
    Directory.CreateDirectory(strDir)
    File.Delete(Path.Combine(strDir, "pos9042.out"))
    oCle.ocldBase.Execute("DELETE FROM tabcpos WHERE codditt = 'DEMO' AND tb_codcpos = 9042")
    oCle.ocldBase.ExecutePar("INSERT INTO tabcpos (codditt, tb_codcpos, tb_descpos, tb_filein, tb_fileout, tb_timeout, tb_bloccapaga, tb_cfgnum1, tb_cfgnum2) " &
                             "VALUES ('DEMO', 9042, 'POS di prova', @p0, @p1, @p2, 'N', 11, 12)", CLE__APP.DBTIPO.DBAZI,
                             Path.Combine(strDir, "pos9042.in"), Path.Combine(strDir, "pos9042.out"), nTimeout)
    Return oCle
  End Function

  <Fact>
  Public Sub InviaPagamento_EsitoDelTerminale()
    Dim oCle As CLE__GPOS = Entity(10)
    Assert.True(oCle.InizializzaPOS(Ditta, 9042))
    Assert.True(oCle.InviaPagamento(12.5D, CLE__GPOS.TipoPagamentoPOS.ForzaCartaDiCredito))
    ' Without the lock on forced cards the terminal chooses (P0); the amount goes in cents.
    Dim strComando As String = File.ReadAllText(Path.Combine(strDir, "pos9042.in"))
    Assert.Equal("POS_PAGAME,A1250,P0", strComando)
    File.WriteAllText(Path.Combine(strDir, "pos9042.out"), "TIPO_COMANDO=" & strComando & vbCrLf & "ESITO_COMANDO=OK" & vbCrLf &
                      "ESITO_TRANSAZ=00" & vbCrLf & "POSDATA.CardType=1" & vbCrLf)
    Assert.True(evEsito.WaitOne(8000))
    Assert.Contains("POS_OK|CodPaga=11;", lstEventi)
    Assert.False(File.Exists(Path.Combine(strDir, "pos9042.out")))
    oCle.ocldBase.Execute("DELETE FROM tabcpos WHERE codditt = 'DEMO' AND tb_codcpos = 9042")
  End Sub

  <Fact>
  Public Sub InviaStorno_RispostaColSoloTipoComando()
    Dim oCle As CLE__GPOS = Entity(10)
    Assert.True(oCle.InizializzaPOS(Ditta, 9042))
    Assert.True(oCle.InviaStorno(5D, CLE__GPOS.TipoPagamentoPOS.GestitoDaPOS))
    ' The reply names the command by its type only, without amount and card type.
    File.WriteAllText(Path.Combine(strDir, "pos9042.out"), "TIPO_COMANDO=POS_STORNO" & vbCrLf & "ESITO_COMANDO=OK" & vbCrLf &
                      "ESITO_TRANSAZ=00" & vbCrLf & "POSDATA.CardType=2" & vbCrLf)
    Assert.True(evEsito.WaitOne(8000))
    Assert.Contains("POS_OK|CodPaga=12;", lstEventi)
    oCle.ocldBase.Execute("DELETE FROM tabcpos WHERE codditt = 'DEMO' AND tb_codcpos = 9042")
  End Sub

  <Fact>
  Public Sub Comandi_RifiutatiSenzaPOSOSenzaRisposta()
    Dim oCle As CLE__GPOS = Entity(1)
    Assert.False(oCle.RichiestaStatoCassa())
    Assert.Contains(lstEventi, Function(s) s.Contains("Prima inizializzare il POS"))
    Assert.False(oCle.InizializzaPOS(Ditta, 9043))
    Assert.Contains(lstEventi, Function(s) s.Contains("POS non codificato"))
    Assert.True(oCle.InizializzaPOS(Ditta, 9042))
    Assert.True(oCle.RichiestaStatoCassa())
    Assert.True(evEsito.WaitOne(8000))
    Assert.Contains(lstEventi, Function(s) s.StartsWith("POS_ERROR|") AndAlso s.Contains("non ha risposto"))
    oCle.ocldBase.Execute("DELETE FROM tabcpos WHERE codditt = 'DEMO' AND tb_codcpos = 9042")
  End Sub
End Class
