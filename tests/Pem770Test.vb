Imports System.IO
Imports Xunit

''' <summary>146: the single certification (CU) entity of the 770 (CLEPEM770 on CLE__BASN and CLDPEM770, mailing through CLE__SEND).</summary>
Public Class Pem770Test
  Private Const Ditta146 As String = "T146"

  Private Function Entity() As CLEPEM770
    Dim oCle As New CLEPEM770
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, "", False, "", ""))
    Assert.NotNull(oCle.oCleSend)
    Assert.True(oCle.LeggiDatiDitta(Ditta146))
    oCle.oCldM770.ExecutePar("DELETE FROM curighe WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, Ditta146)
    Return oCle
  End Function

  Private Sub Riga(ByVal oCle As CLEPEM770, ByVal lIdelab As Integer, ByVal nRiga As Integer, ByVal dAltriNonSogg As Decimal)
    oCle.oCldM770.ExecutePar("INSERT INTO curighe (codditt, cu_idelab, cu_riga, cu_anno, cu_descriz, cu_dprogr, cu_dconto, cu_dflag, cu_hcodice, cu_haltrinonsogg)" &
                          " VALUES (@p0, @p1, @p2, 2025, 'CU di prova', @p3, 91460, 0, 0, @p4)", CLE__APP.DBTIPO.DBAZI, Ditta146, lIdelab, nRiga, nRiga, dAltriNonSogg)
  End Sub

  Private Function Righe(ByVal oCle As CLEPEM770, ByVal lIdelab As Integer) As Integer
    Return oCle.oCldM770.OpenRecordsetPar("SELECT cu_riga FROM curighe WHERE codditt = @p0 AND cu_idelab = @p1", CLE__APP.DBTIPO.DBAZI, Ditta146, lIdelab).Rows.Count
  End Function

  <Fact>
  Public Sub DuplicaCertificazioneUnica_CopiaLElaborazione()
    Dim oCle As CLEPEM770 = Entity()
    Try
      Riga(oCle, 5, 1, 0)
      Riga(oCle, 5, 2, 0)
      Assert.True(oCle.CheckEsistenzaCURIGHEPerAnno(2025))
      Dim lNuova As Integer = 0
      Assert.True(oCle.DuplicaCertificazioneUnica(5, lNuova))
      Assert.Equal(6, lNuova)
      Assert.Equal(2, Righe(oCle, 6))
      ' Deleting the copy leaves the original run.
      Assert.True(oCle.CancellazioneCURIGHEPerAnno(2025, 6))
      Assert.Equal(0, Righe(oCle, 6))
      Assert.Equal(2, Righe(oCle, 5))
    Finally
      oCle.oCldM770.ExecutePar("DELETE FROM curighe WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, Ditta146)
    End Try
  End Sub

  <Fact>
  Public Sub TestPreGenerazioneFileTelematico_AltriNonSoggettiSenzaCodiceBlocca()
    Dim oCle As CLEPEM770 = Entity()
    Try
      Riga(oCle, 7, 1, 50)
      Dim bBloccante As Boolean = False
      Assert.False(oCle.TestPreGenerazioneFileTelematico(7, bBloccante))
      Assert.True(bBloccante)
      Dim strLog As String = File.ReadAllText(Path.Combine(oCle.oApp.Dir, "BSPEM770.log"))
      Assert.Contains("Altri non soggetti", strLog)
      Assert.Contains("91460", strLog)
    Finally
      oCle.oCldM770.ExecutePar("DELETE FROM curighe WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, Ditta146)
    End Try
  End Sub
End Class
