Option Strict Off
Option Explicit On

''' <summary>What CLELBMENU (part 267) reads through its data class.</summary>
Partial Public Class CLDLBMENU

  ''' <summary>The payment terms nCodpaga (tabpaga), no row when there are none.</summary>
  Public Overridable Function LeggiTabpaga(ByVal nCodpaga As Integer) As DataTable
    Return OpenRecordsetPar("SELECT * FROM tabpaga WHERE tb_codpaga = @p0", CLE__APP.DBTIPO.DBAZI, nCodpaga)
  End Function

  ''' <summary>The excluded months and fixed payment day of the customer/supplier lConto.</summary>
  Public Overridable Function LeggiAnagraScad(ByVal strDitta As String, ByVal lConto As Integer) As DataTable
    Return OpenRecordsetPar("SELECT an_mesees1, an_mesees2, an_giofiss FROM anagra WHERE codditt = @p0 AND an_conto = @p1",
                            CLE__APP.DBTIPO.DBAZI, strDitta, lConto)
  End Function

  ''' <summary>The units of measure of article strCodart (main, package, second, fourth) with their factors and formula.</summary>
  Public Overridable Function LeggiArticoUM(ByVal strDitta As String, ByVal strCodart As String) As DataTable
    Return OpenRecordsetPar("SELECT ar_unmis, ar_confez2, ar_qtacon2, ar_unmis2, ar_conver, ar_formula, ar_um4 FROM artico WHERE codditt = @p0 AND ar_codart = @p1",
                            CLE__APP.DBTIPO.DBAZI, strDitta, strCodart)
  End Function

  ''' <summary>The access locks of operator strOpnome in area strTipo ('1' accounting, '!' stock documents).</summary>
  Public Overridable Function LeggiAccconf(ByVal strDitta As String, ByVal strOpnome As String, ByVal strTipo As String) As DataTable
    Return OpenRecordsetPar("SELECT ac_operaz, ac_serie, ac_tipobf, ac_codmaga, ac_caumag, ac_caucon FROM accconf WHERE codditt = @p0 AND ac_opnome = @p1 AND ac_tipo = @p2 ORDER BY ac_riga",
                            CLE__APP.DBTIPO.DBAZI, strDitta, strOpnome, strTipo)
  End Function
  ''' <summary>The price list rows of article strCodart valid on dtData (lc_codcas blank).</summary>
  Public Overridable Function LeggiListini(ByVal strDitta As String, ByVal strCodart As String, ByVal dtData As Date) As DataTable
    Return OpenRecordsetPar("SELECT * FROM listini WHERE codditt = @p0 AND lc_codart = @p1 AND (lc_datagg IS NULL OR lc_datagg <= @p2)" &
                            " AND (lc_datscad IS NULL OR lc_datscad >= @p2) AND (lc_codcas IS NULL OR lc_codcas = '' OR lc_codcas = ' ')",
                            CLE__APP.DBTIPO.DBAZI, strDitta, strCodart, dtData.Date)
  End Function

  ''' <summary>The discount rows valid on dtData that are of article strCodart or of no article.</summary>
  Public Overridable Function LeggiSconti(ByVal strDitta As String, ByVal strCodart As String, ByVal dtData As Date) As DataTable
    Return OpenRecordsetPar("SELECT * FROM sconti WHERE codditt = @p0 AND (so_codart = @p1 OR so_codart IS NULL OR so_codart = '' OR so_codart = ' ')" &
                            " AND (so_datagg IS NULL OR so_datagg <= @p2) AND (so_datscad IS NULL OR so_datscad >= @p2)",
                            CLE__APP.DBTIPO.DBAZI, strDitta, strCodart, dtData.Date)
  End Function

  ''' <summary>The agents' commission rows valid on dtData that are of article strCodart or of no article.</summary>
  Public Overridable Function LeggiPerprov(ByVal strDitta As String, ByVal strCodart As String, ByVal dtData As Date) As DataTable
    Return OpenRecordsetPar("SELECT * FROM perprov WHERE codditt = @p0 AND (per_codart = @p1 OR per_codart IS NULL OR per_codart = '' OR per_codart = ' ')" &
                            " AND (per_datagg IS NULL OR per_datagg <= @p2) AND (per_datscad IS NULL OR per_datscad >= @p2)",
                            CLE__APP.DBTIPO.DBAZI, strDitta, strCodart, dtData.Date)
  End Function
End Class
