Imports Xunit

''' <summary>134: the anonymisation of a company's data (CLD__ANDB), on a company of its own.</summary>
Public Class AndbTest
  <Fact>
  Public Sub Elabora_AnonimizzaLaDitta()
    Dim oCld As New CLD__ANDB
    oCld.Init(NuovaApp())
    Dim Pulisci As Action = Sub()
                              oCld.Execute("DELETE FROM anagra WHERE codditt = 'ZZ134'")
                              oCld.Execute("DELETE FROM tabanaz WHERE codditt = 'ZZ134'")
                            End Sub
    Pulisci()
    oCld.Execute("INSERT INTO tabanaz (codditt, tb_codanaz, tb_azrags1, tb_azemail) VALUES ('ZZ134', '134', 'Azienda Vera', 'info@azienda.it')")
    oCld.Execute("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_email) VALUES ('ZZ134', 1001, 'C', 'Mario Rossi', 'mario@rossi.it'), ('ZZ134', 2001, 'G', 'Conto generale', 'resta@qui.it')")
    Assert.True(oCld.Elabora("ZZ134"))
    Dim dtt As DataTable = oCld.OpenRecordset("SELECT tb_azrags1, tb_azemail FROM tabanaz WHERE codditt = 'ZZ134'")
    Assert.Equal("Ditta n° 134", dtt.Rows(0)!tb_azrags1.ToString)
    Assert.True(IsDBNull(dtt.Rows(0)!tb_azemail))
    dtt = oCld.OpenRecordset("SELECT an_descr1, an_email FROM anagra WHERE codditt = 'ZZ134' ORDER BY an_conto")
    Assert.Equal("Cliente n° 1001", dtt.Rows(0)!an_descr1.ToString)
    Assert.True(IsDBNull(dtt.Rows(0)!an_email))
    ' Accounts that are neither customers nor suppliers keep their data.
    Assert.Equal("Conto generale", dtt.Rows(1)!an_descr1.ToString)
    Pulisci()
  End Sub
End Class
