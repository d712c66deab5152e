Imports Xunit

''' <summary>016: the configurator's unit conversion (CLDCPCONP.ConvQuantUMP) with the article's quantity formula (CLDLBMENU.FormulaVal).</summary>
Public Class CpconpTest
  Private Function Dati(ByRef oComm As CLDLBMENU) As CLDCPCONP
    Dim oApp As CLE__APP = NuovaApp()
    Dim oCld As New CLDCPCONP
    oCld.Init(oApp)
    oComm = New CLDLBMENU
    oComm.Init(oApp)
    oCld.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart LIKE 'ZZ016%'")
    Return oCld
  End Function

  Private Sub Articolo(ByVal oCld As CLDCPCONP, ByVal strCod As String, ByVal strUm2 As String, ByVal dConver As Decimal, ByVal strFormula As String)
    oCld.ExecutePar("INSERT INTO artico (codditt, ar_codart, ar_unmis, ar_confez2, ar_qtacon2, ar_unmis2, ar_conver, ar_formula, ar_um4) " &
                    "VALUES ('DEMO', @p0, 'PZ', 'CF', 12, @p1, @p2, @p3, 'MQ')", CLE__APP.DBTIPO.DBAZI, strCod, strUm2, dConver, strFormula)
  End Sub

  <Fact>
  Public Sub ConvQuantUMP_QuantitaDallaFormula()
    Dim oComm As CLDLBMENU = Nothing
    Dim oCld As CLDCPCONP = Dati(oComm)
    Articolo(oCld, "ZZ016A", "KG", 1, "Mis1 * Mis2 * QtaUM")
    Articolo(oCld, "ZZ016B", "KG", 4, "(mis1 + MIS3) * 2 * QtaUM / Conver")
    Dim dQta As Decimal, bDaMisure As Boolean, strErr As String = ""
    Assert.True(oCld.ConvQuantUMP(oComm, "DEMO", "zz016a", "mq", 3D, 1.5D, 2D, 0D, dQta, bDaMisure, strErr, 3))
    Assert.Equal(9D, dQta)
    Assert.True(bDaMisure)
    Assert.True(oCld.ConvQuantUMP(oComm, "DEMO", "ZZ016B", "MQ", 5D, 1.25D, 0D, 0.75D, dQta, bDaMisure, strErr, 3))
    Assert.Equal(5D, dQta)
    oCld.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart LIKE 'ZZ016%'")
  End Sub

  <Fact>
  Public Sub ConvQuantUMP_ConversioneZero()
    Dim oComm As CLDLBMENU = Nothing
    Dim oCld As CLDCPCONP = Dati(oComm)
    Articolo(oCld, "ZZ016C", "KG", 0, "QtaUM / Conver")
    Dim dQta As Decimal, bDaMisure As Boolean, strErr As String = ""
    ' The second unit with a conversion of 0 is refused with a message.
    Assert.False(oCld.ConvQuantUMP(oComm, "DEMO", "ZZ016C", "KG", 10D, 0D, 0D, 0D, dQta, bDaMisure, strErr))
    Assert.Contains("Conversione unità di misura devono essere diversi da 0", strErr)
    ' A formula dividing by that conversion raises the error, with the formula named.
    Dim ex As NTSException = Assert.Throws(Of NTSException)(Function() oCld.ConvQuantUMP(oComm, "DEMO", "ZZ016C", "MQ", 10D, 0D, 0D, 0D, dQta, bDaMisure, strErr))
    Assert.Contains("divisione per zero", ex.Message)
    oCld.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart LIKE 'ZZ016%'")
  End Sub
End Class
