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
  ''' <summary>The VAT rate (tb_aliq, percent) of VAT code nCodiva; 0 when the code isn't there.</summary>
  Public Overridable Function LeggiAliquotaIva(ByVal nCodiva As Integer) As Decimal
    Dim dtt As DataTable = OpenRecordsetPar("SELECT tb_aliq FROM tabciva WHERE tb_codciva = @p0", CLE__APP.DBTIPO.DBAZI, nCodiva)
    If dtt.Rows.Count = 0 Then Return 0
    Return NTSCDec(dtt.Rows(0)!tb_aliq)
  End Function
  ''' <summary>The article, phase and unit of measure of barcode strCode (barcode table).</summary>
  Public Overridable Function LeggiBarcode(ByVal strDitta As String, ByVal strCode As String) As DataTable
    Return OpenRecordsetPar("SELECT bc_codart, bc_fase, bc_unmis FROM barcode WHERE codditt = @p0 AND bc_code = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, strCode)
  End Function
  ''' <summary>The journal rows of registration lNumreg of strDatreg (internal journal strPnInt): pn_flst.</summary>
  Public Overridable Function LeggiRegistrazione(ByVal strDitta As String, ByVal dtDatreg As Date, ByVal lNumreg As Integer, ByVal strPnInt As String) As DataTable
    Return OpenRecordsetPar("SELECT pn_flst FROM prinot WHERE codditt = @p0 AND pn_datreg = @p1 AND pn_numreg = @p2 AND pn_integr = @p3",
                            CLE__APP.DBTIPO.DBAZI, strDitta, dtDatreg.Date, lNumreg, strPnInt)
  End Function

  ''' <summary>How many due dates of the registration are settled (sc_flsaldato S).</summary>
  Public Overridable Function ContaScadenzeSaldate(ByVal strDitta As String, ByVal dtDatreg As Date, ByVal lNumreg As Integer, ByVal strPnInt As String) As Integer
    Return NTSCInt(OpenRecordsetPar("SELECT COUNT(*) FROM scaden WHERE codditt = @p0 AND sc_datreg = @p1 AND sc_numreg = @p2 AND sc_integr = @p3 AND sc_flsaldato = 'S'",
                                    CLE__APP.DBTIPO.DBAZI, strDitta, dtDatreg.Date, lNumreg, strPnInt).Rows(0)(0))
  End Function

  ''' <summary>Deletes registration lNumreg of strDatreg: its journal, VAT, analytical and note rows and its due dates.</summary>
  Public Overridable Function CancellaRegistrazione(ByVal strDitta As String, ByVal dtDatreg As Date, ByVal lNumreg As Integer, ByVal strPnInt As String) As Boolean
    ExecutePar("DELETE FROM scaden WHERE codditt = @p0 AND sc_datreg = @p1 AND sc_numreg = @p2 AND sc_integr = @p3", CLE__APP.DBTIPO.DBAZI, strDitta, dtDatreg.Date, lNumreg, strPnInt)
    ExecutePar("DELETE FROM moviva WHERE codditt = @p0 AND mi_datreg = @p1 AND mi_numreg = @p2 AND mi_integr = @p3", CLE__APP.DBTIPO.DBAZI, strDitta, dtDatreg.Date, lNumreg, strPnInt)
    ExecutePar("DELETE FROM priana WHERE codditt = @p0 AND pa_datreg = @p1 AND pa_numreg = @p2 AND pa_integr = @p3", CLE__APP.DBTIPO.DBAZI, strDitta, dtDatreg.Date, lNumreg, strPnInt)
    ExecutePar("DELETE FROM pnnote WHERE codditt = @p0 AND py_datreg = @p1 AND py_numreg = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, dtDatreg.Date, lNumreg)
    ExecutePar("DELETE FROM prinot WHERE codditt = @p0 AND pn_datreg = @p1 AND pn_numreg = @p2 AND pn_integr = @p3", CLE__APP.DBTIPO.DBAZI, strDitta, dtDatreg.Date, lNumreg, strPnInt)
    Return True
  End Function
End Class
