Imports Xunit

''' <summary>125: the queries of the orders' Word and PDF prints (CLDORCONF).</summary>
Public Class OrconfTest
  ''' <summary>
  ''' The PDF print's query asked without a list code, for the customer orders of year 2096 series Z: the query and the
  ''' one by order type are those of list code 0, and the query gives order 1 once, with its two rows.
  ''' </summary>
  <Fact>
  Public Sub GetQueryStampaPDF_SenzaCodiceListaUnaRigaPerOrdine()
    Dim oCld As New CLDORCONF
    oCld.Init(NuovaApp())
    Dim Pulisci As Action = Sub()
                              oCld.ExecutePar("DELETE FROM keyord WHERE codditt = @p0 AND ko_anno = 2096 AND ko_serie = 'Z'", CLE__APP.DBTIPO.DBAZI, Ditta)
                              oCld.ExecutePar("DELETE FROM movord WHERE codditt = @p0 AND mo_anno = 2096 AND mo_serie = 'Z'", CLE__APP.DBTIPO.DBAZI, Ditta)
                              oCld.ExecutePar("DELETE FROM testord WHERE codditt = @p0 AND td_anno = 2096 AND td_serie = 'Z'", CLE__APP.DBTIPO.DBAZI, Ditta)
                              oCld.ExecutePar("DELETE FROM artico WHERE codditt = @p0 AND ar_codart = 'ZZ125ART'", CLE__APP.DBTIPO.DBAZI, Ditta)
                              oCld.ExecutePar("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = 91250", CLE__APP.DBTIPO.DBAZI, Ditta)
                            End Sub
    Pulisci()
    Try
      oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES (@p0, 91250, 'C', 'Cliente ordini 125')", CLE__APP.DBTIPO.DBAZI, Ditta)
      oCld.ExecutePar("INSERT INTO artico (codditt, ar_codart, ar_descr) VALUES (@p0, 'ZZ125ART', 'Articolo ordini 125')", CLE__APP.DBTIPO.DBAZI, Ditta)
      oCld.ExecutePar("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_datord, td_valuta, td_scorpo, td_codagen, td_flevas, td_flstam)" &
                      " VALUES (@p0, 'R', 2096, 'Z', 1, 91250, @p1, 0, 'N', 0, 'N', 'N')", CLE__APP.DBTIPO.DBAZI, Ditta, New Date(2096, 3, 10))
      For nRiga As Integer = 1 To 2
        oCld.ExecutePar("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_magaz) VALUES (@p0, 'R', 2096, 'Z', 1, @p1, 'ZZ125ART', 1)",
                        CLE__APP.DBTIPO.DBAZI, Ditta, nRiga)
        oCld.ExecutePar("INSERT INTO keyord (codditt, ko_tipork, ko_anno, ko_serie, ko_numord, ko_riga, ko_codart, ko_magaz, ko_conto) VALUES (@p0, 'R', 2096, 'Z', 1, @p1, 'ZZ125ART', 1, 91250)",
                        CLE__APP.DBTIPO.DBAZI, Ditta, nRiga)
      Next
      Dim strUnico As String = "", strUnico0 As String = ""
      Dim strSQL As String = oCld.GetQueryStampaPDF(Ditta, "R", "Z", "0", "999999999", "0", "999999999", "01/01/1900", "31/12/2099", "01/01/1900", "31/12/2099", "0", "999999999",
                                                    "01/01/1900", "31/12/2099", "2096", False, "0", "999999999", "0", "0", False, False, False, False, False, False, "",
                                                    False, False, "0", "0", False, False, strUnico, "", False, False)
      Dim strSQL0 As String = oCld.GetQueryStampaPDF(Ditta, "R", "Z", "0", "999999999", "0", "999999999", "01/01/1900", "31/12/2099", "01/01/1900", "31/12/2099", "0", "999999999",
                                                     "01/01/1900", "31/12/2099", "2096", False, "0", "999999999", "0", "0", False, False, False, False, False, False, "",
                                                     False, False, "0", "0", False, False, strUnico0, "", False, False, 0)
      Assert.Equal(strSQL0, strSQL)
      Assert.Equal(strUnico0, strUnico)
      Dim dtt As DataTable = oCld.OpenRecordset(strSQL)
      Assert.Equal(1, dtt.Rows.Count)
      Assert.Equal(1, CInt(dtt.Rows(0)!numero))
      Assert.Equal(91250, CInt(dtt.Rows(0)!conto))
    Finally
      Pulisci()
    End Try
  End Sub
End Class
