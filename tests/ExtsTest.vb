Imports Xunit

''' <summary>095: the export of accounting registrations to TS (CLECGEXTS on CLE__BASE and CLDCGEXTS), as its form drives it.</summary>
Public Class ExtsTest
  Private lstMsg As New List(Of String)

  <Fact>
  Public Sub FileEsporta_RifiutaDateInverteEPeriodoVuoto()
    Dim oCle As New CLECGEXTS
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, "", False, "", ""))
    oCle.strDittaCorrente = Ditta
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
    Dim ds As New DataSet
    Assert.True(oCle.PreparaFiltri(ds))
    Dim drFiltri As DataRow = ds.Tables("PRINOT").Rows(0)
    Dim bLog As Boolean = False
    ' The end date before the start date is refused.
    drFiltri!xx_datregini = New Date(1991, 3, 31)
    drFiltri!xx_datregfin = New Date(1991, 3, 1)
    Assert.False(oCle.FileEsporta(drFiltri, bLog))
    Assert.Contains(lstMsg, Function(s) s.Contains("non può essere superiore a quella finale"))
    ' A period with no registrations gives nothing to export, and no file is written.
    drFiltri!xx_datregini = New Date(1991, 3, 1)
    drFiltri!xx_datregfin = New Date(1991, 3, 31)
    drFiltri!xx_numreg = 1
    Assert.False(oCle.FileEsporta(drFiltri, bLog))
    Assert.Contains(lstMsg, Function(s) s.Contains("Non esistono registrazioni contabili da esportare"))
    Assert.False(bLog)
  End Sub

  ''' <summary>A signed amount with four decimals past 214748 (past the Integer range once scaled) is written whole; a half unit rounds up.</summary>
  <Fact>
  Public Sub RitornaImportoConSegno_OltreDuecentoquattordicimila()
    Dim oCle As New CLECGEXTS
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, "", False, "", ""))
    Assert.Equal("0003000005000-", oCle.RitornaImportoConSegno(-300000.5D, 4, 14))
    Assert.Equal("00000000013+", oCle.RitornaImportoConSegno(0.125D, 2, 12))
  End Sub
End Class
