Imports Xunit

''' <summary>
''' FRMRECLIE (098, behind its licence check as ReclieFormTest opens it): Apri lists the retail
''' customers in its zoom, and the one picked opens in the window.
''' </summary>
Public Class ReclieApriTest
  Private Const CONTO As Integer = 90979901

  <Fact>
  Public Sub Apri_ClienteSceltoDalloZoom()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    oCld.ExecutePar("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, CONTO)
    oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_privato) VALUES (@p0, @p1, 'C', 'Cliente apri 098', 'N')", CLE__APP.DBTIPO.DBAZI, Ditta, CONTO)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMRECLIE, host)
      Try
        Using z As New SceltaDaZoom("an_conto", CONTO.ToString)
          frm.cmdApri_Click(frm.cmdApri, EventArgs.Empty)
          Assert.Contains(CONTO.ToString, z.lstCodici)
        End Using
        Assert.Equal("Cliente apri 098", NTSCStr(frm.dsClie.Tables("ANAGRA").Rows(0)!an_descr1))
      Finally
        ChiudiForm(frm, host)
        oCld.ExecutePar("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, CONTO)
      End Try
    End Using
  End Sub
End Class
