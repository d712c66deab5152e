Imports Xunit

''' <summary>161: the purchase settings window FRMMGPEAC (BNMGPEAC) on CLEMGPEAC (425) and CLDMGPEAC (426), opened through RunChild.</summary>
Public Class MgpeacFormTest
  ''' <summary>A reason (tabcauc 9871) for the test, and the company's settings row as it is now, to put back.</summary>
  Private Function Dati(ByRef nCaurcft As Integer) As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    oCld.Execute("DELETE FROM tabcauc WHERE tb_codcauc = 9871")
    oCld.ExecutePar("INSERT INTO tabcauc (tb_codcauc, tb_descauc) VALUES (9871, 'Ricevimento fatture di prova')", CLE__APP.DBTIPO.DBAZI)
    nCaurcft = NTSCInt(oCld.OpenRecordsetPar("SELECT tb_caurcft FROM tabpeac WHERE codditt = @p0 AND tb_codpeac = 1", CLE__APP.DBTIPO.DBAZI, Ditta).Rows(0)!tb_caurcft)
    Return oCld
  End Function

  Private Sub Ripristina(ByVal oCld As CLD__BASE, ByVal nCaurcft As Integer)
    oCld.ExecutePar("UPDATE tabpeac SET tb_caurcft = @p0 WHERE codditt = @p1 AND tb_codpeac = 1", CLE__APP.DBTIPO.DBAZI, nCaurcft, Ditta)
    oCld.Execute("DELETE FROM tabcauc WHERE tb_codcauc = 9871")
  End Sub

  <Fact>
  Public Sub TlbSalva_CausaleRicevimento_InTabpeacConDescrizione()
    Dim nOld As Integer
    Dim oCld As CLD__BASE = Dati(nOld)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BNMGPEAC", "FRMMGPEAC", host)
      Try
        Dim drv As DataRowView = DirectCast(frm.dcPeac.Current, DataRowView)
        drv("tb_caurcft") = 9871
        Assert.Equal("Ricevimento fatture di prova", NTSCStr(drv("xx_caurcft")))
        frm.tlbSalva.PerformClick()
        Assert.False(DirectCast(frm.oClePeac, CLEMGPEAC).RecordIsChanged)
        Assert.Equal(9871, NTSCInt(oCld.OpenRecordsetPar("SELECT tb_caurcft FROM tabpeac WHERE codditt = @p0 AND tb_codpeac = 1", CLE__APP.DBTIPO.DBAZI, Ditta).Rows(0)!tb_caurcft))
      Finally
        ChiudiForm(frm, host)
        Ripristina(oCld, nOld)
      End Try
    End Using
  End Sub

  ''' <summary>The reduced window FRMMGPEAC_F, a reason changed, then Esci: the question to save answered Cancel (Esc) keeps the window open with the change, and nothing is saved.</summary>
  <Fact>
  Public Sub Ridotta_TlbEsci_Annulla_RestaAperta()
    Dim nOld As Integer
    Dim oCld As CLD__BASE = Dati(nOld)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BNMGPEAC", "FRMMGPEAC_F", host)
      Try
        DirectCast(frm.dcPeac.Current, DataRowView)("tb_caurcft") = 9871
        op.Tasto = Keys.Escape
        frm.tlbEsci.PerformClick()
        op.Tasto = Keys.None
        Assert.False(frm.IsDisposed)
        Assert.True(DirectCast(frm.oClePeac, CLEMGPEAC).RecordIsChanged)
        Assert.Equal(nOld, NTSCInt(oCld.OpenRecordsetPar("SELECT tb_caurcft FROM tabpeac WHERE codditt = @p0 AND tb_codpeac = 1", CLE__APP.DBTIPO.DBAZI, Ditta).Rows(0)!tb_caurcft))
      Finally
        frm.dsPeac.RejectChanges()
        ChiudiForm(frm, host)
        Ripristina(oCld, nOld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub CausaleInesistente_Rifiutata()
    Dim nOld As Integer
    Dim oCld As CLD__BASE = Dati(nOld)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BNMGPEAC", "FRMMGPEAC", host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oClePeac, CLEMGPEAC).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        Dim drv As DataRowView = DirectCast(frm.dcPeac.Current, DataRowView)
        drv("tb_caurcft") = 9872
        Assert.Contains(lstMsg, Function(s) s.Contains("9872") AndAlso s.Contains("inesistente"))
        Assert.Equal(nOld, NTSCInt(drv("tb_caurcft")))
      Finally
        frm.dsPeac.RejectChanges()
        ChiudiForm(frm, host)
        Ripristina(oCld, nOld)
      End Try
    End Using
  End Sub
End Class
