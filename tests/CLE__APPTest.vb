Imports Xunit

''' <summary>040: CLE__APP's own jobs.</summary>
Public Class CLE__APPTest
  <Fact>
  Public Sub CheckCfpi_ValidaCodiceFiscaleEPartitaIva()
    Dim app As New CLE__APP
    ' A tax code whose 16th character is the check letter of the first 15, and one off by it.
    Assert.True(app.CheckCfpi(1, "RSSMRA85T10A562S"))
    Assert.False(app.CheckCfpi(1, "RSSMRA85T10A562T"))
    ' A VAT number with its check digit, one without, and the leading 8 refused for type 2 only.
    Assert.True(app.CheckCfpi(2, "01234567897"))
    Assert.False(app.CheckCfpi(2, "01234567890"))
    Assert.False(app.CheckCfpi(2, "81234567897"))
    ' Type 3 picks the check by length.
    Assert.True(app.CheckCfpi(3, "01234567897"))
    Assert.False(app.CheckCfpi(3, "0123456789"))
  End Sub
End Class
