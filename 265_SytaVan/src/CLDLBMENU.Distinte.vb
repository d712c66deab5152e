Option Strict Off
Option Explicit On

''' <summary>What the bank-file generators and the value date of CLELBMENU (for 238, CLECGDIST) read.</summary>
Partial Public Class CLDLBMENU

  ''' <summary>
  ''' The instalments of batch nTippaga/nAnndist/nNumdist (sc_fldis 'S') on side strDarave, in due
  ''' date order, with the account's (an_*) and the counterpart's (cp_*) name, address, tax codes and
  ''' bank coordinates, and the ISO code of the currency (xx_nomvalu).
  ''' </summary>
  Public Overridable Function LeggiEffettiDistinta(ByVal strDitta As String, ByVal strPnint As String, ByVal nTippaga As Integer,
                                                   ByVal nAnndist As Integer, ByVal nNumdist As Integer, ByVal strDarave As String) As DataTable
    Return OpenRecordsetPar("SELECT scaden.*, a.an_tipo, a.an_descr1, a.an_descr2, a.an_indir, a.an_cap, a.an_citta, a.an_prov, a.an_codfis, a.an_pariva, a.an_stato," &
                            " c.an_tipo AS cp_tipo, c.an_descr1 AS cp_descr1, c.an_descr2 AS cp_descr2, c.an_indir AS cp_indir, c.an_cap AS cp_cap," &
                            " c.an_citta AS cp_citta, c.an_prov AS cp_prov, c.an_codfis AS cp_codfis, c.an_pariva AS cp_pariva, c.an_stato AS cp_stato," &
                            " tabvalu.tb_nomvalu AS xx_nomvalu" &
                            " FROM scaden LEFT JOIN anagra a ON scaden.codditt = a.codditt AND scaden.sc_conto = a.an_conto" &
                            " LEFT JOIN anagra c ON scaden.codditt = c.codditt AND scaden.sc_controp = c.an_conto" &
                            " LEFT JOIN tabvalu ON scaden.sc_codvalu = tabvalu.tb_codvalu" &
                            " WHERE scaden.codditt = @p0 AND sc_integr = @p1 AND sc_tippaga = @p2 AND sc_anndist = @p3 AND sc_numdist = @p4" &
                            " AND sc_fldis = 'S' AND sc_darave = @p5 ORDER BY sc_datsca, sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata",
                            CLE__APP.DBTIPO.DBAZI, strDitta, strPnint, nTippaga, nAnndist, nNumdist, strDarave)
  End Function

  ''' <summary>The company's bank nCodbanc (tabbanc), no row when there is none.</summary>
  Public Overridable Function LeggiBancaDistinta(ByVal strDitta As String, ByVal nCodbanc As Integer) As DataTable
    Return OpenRecordsetPar("SELECT * FROM tabbanc WHERE codditt = @p0 AND tb_codbanc = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, nCodbanc)
  End Function

  ''' <summary>The company's bank whose ledger account is lConto (tb_conbanc), no row when none is.</summary>
  Public Overridable Function LeggiBancaDaConto(ByVal strDitta As String, ByVal lConto As Integer) As DataTable
    Return OpenRecordsetPar("SELECT tb_codbanc FROM tabbanc WHERE codditt = @p0 AND tb_conbanc = @p1 ORDER BY tb_codbanc", CLE__APP.DBTIPO.DBAZI, strDitta, lConto)
  End Function

  ''' <summary>The company's name, address, tax codes and SIA code (tabanaz).</summary>
  Public Overridable Function LeggiDittaDistinta(ByVal strDitta As String) As DataTable
    Return OpenRecordsetPar("SELECT tb_azrags1, tb_azrags2, tb_azindir, tb_azcap, tb_azcitta, tb_azprov, tb_azcodf, tb_azpiva, tb_azcodsia FROM tabanaz WHERE codditt = @p0",
                            CLE__APP.DBTIPO.DBAZI, strDitta)
  End Function

  ''' <summary>The value conditions of bank nCodbanc for causale nCausale (condban), no row when none are set.</summary>
  Public Overridable Function LeggiCondban(ByVal strDitta As String, ByVal nCodbanc As Integer, ByVal nCausale As Integer) As DataTable
    Return OpenRecordsetPar("SELECT cb_ggvalu, cb_avaind, cb_valfiss FROM condban WHERE codditt = @p0 AND cb_codbanc = @p1 AND cb_causale = @p2",
                            CLE__APP.DBTIPO.DBAZI, strDitta, nCodbanc, nCausale)
  End Function
End Class
