Option Strict Off
Option Explicit On

''' <summary>
''' The data class of the transfer to and from the detached (pocket PC) terminals (CLETVTRAS):
''' the tables written out to a terminal (customers of the agent, destinations, articles, price
''' lists, discounts, open items, stock ...) and the work tables of what a terminal sends back:
''' the document heads (gefadi) and rows (ttmopernp), per instance id, from which the entity makes
''' orders (CLEORGSOR) and documents (CLEVEBOLL).
''' </summary>
Public Class CLDTVTRAS
  Inherits CLD__BASE

  Private Const DBAZI As CLE__APP.DBTIPO = CLE__APP.DBTIPO.DBAZI

  ''' <summary>strSQL with its values into a new DataSet holding table strTab.</summary>
  Private Function Carica(ByVal strSQL As String, ByVal strTab As String, ByVal ParamArray oPar() As Object) As DataSet
    Dim ds As New DataSet
    Dim dtt As DataTable = OpenRecordsetPar(strSQL, DBAZI, oPar)
    dtt.TableName = strTab
    ds.Tables.Add(dtt)
    Return ds
  End Function

  ''' <summary>The customers of ledger lMast (accounts lMast*10000 .. +9999), all of them or those of agent nAgente.</summary>
  Private Shared Function FiltroClienti(ByVal strAlias As String, ByVal nPar As Integer) As String
    Return " " & strAlias & ".an_conto BETWEEN @p" & nPar & " * 10000 AND @p" & nPar & " * 10000 + 9999 AND " & strAlias & ".an_tipo = 'C'" &
           " AND (@p" & (nPar + 1) & " = 1 OR " & strAlias & ".an_agente = @p" & (nPar + 2) & ")"
  End Function

#Region " Verso il terminale "
  ''' <summary>The customer ledgers (tabmast, kind C) of chart strTpcon.</summary>
  Public Overridable Function ApriGetTabmast(ByVal strDitta As String, ByVal strTpcon As String, ByRef ds As DataSet) As Boolean
    ds = Carica("SELECT * FROM tabmast WHERE tb_codpcon = @p0 AND tb_tipomast = 'C' ORDER BY tb_codmast", "TABMAST", strTpcon)
    Return True
  End Function

  ''' <summary>The open items (scaden, not settled) of the customers of the terminal (SCADEN).</summary>
  Public Overridable Function CaricaTerminalePocketPCGetScaden(ByVal strDitta As String, ByVal lMast As Integer, ByVal bTutti As Boolean, ByVal nAgente As Integer,
                                                              ByVal nVettore As Integer, ByRef ds As DataSet) As Boolean
    ds = Carica("SELECT scaden.* FROM scaden INNER JOIN anagra a ON a.codditt = scaden.codditt AND a.an_conto = scaden.sc_conto" &
                " WHERE scaden.codditt = @p0 AND" & FiltroClienti("a", 1) & " AND COALESCE(scaden.sc_flsaldato, 'N') <> 'S'" &
                " ORDER BY scaden.sc_conto, scaden.sc_datsca", "SCADEN", strDitta, lMast, If(bTutti, 1, 0), nAgente)
    Return True
  End Function

  ''' <summary>The agents' categories as terminal tables (TABCAGE: TipoTab, Codice, Descra).</summary>
  Public Overridable Function CaricaTerminalePocketPCGetTabcage(ByVal strDitta As String, ByVal nMagaz As Integer, ByVal bPVCE As Boolean, ByRef ds As DataSet) As Boolean
    ds = Carica("SELECT 'CA' AS TipoTab, tb_codcage AS Codice, tb_descage AS Descra FROM tabcage WHERE codditt = @p0 ORDER BY tb_codcage", "TABCAGE", strDitta)
    Return True
  End Function

  ''' <summary>The stock by lot of warehouse nMagaz (LOTCPRO), with the lot's codes.</summary>
  Public Overridable Function CaricaTerminalePocketPCGetLotcpro(ByVal strDitta As String, ByVal nMagaz As Integer, ByRef ds As DataSet) As Boolean
    ds = Carica("SELECT l.lp_codart, l.lp_lotto, l.lp_esist, ar.ar_codart, alo.alo_codalf, alo.alo_lottox FROM lotcpro l" &
                " INNER JOIN artico ar ON ar.codditt = l.codditt AND ar.ar_codart = l.lp_codart" &
                " LEFT JOIN analotti alo ON alo.codditt = l.codditt AND alo.alo_codart = l.lp_codart AND alo.alo_lotto = l.lp_lotto" &
                " WHERE l.codditt = @p0 AND l.lp_magaz = @p1 AND l.lp_esist > 0 ORDER BY l.lp_codart, l.lp_lotto", "LOTCPRO", strDitta, nMagaz)
    Return True
  End Function

  ''' <summary>The customers of the terminal (ANAGRA).</summary>
  Public Overridable Function CaricaTerminalePocketPCGetAnagra(ByVal strDitta As String, ByVal lMast As Integer, ByVal bTutti As Boolean, ByVal nAgente As Integer,
                                                              ByVal nVettore As Integer, ByRef ds As DataSet) As Boolean
    ds = Carica("SELECT a.* FROM anagra a WHERE a.codditt = @p0 AND" & FiltroClienti("a", 1) & " ORDER BY a.an_conto", "ANAGRA", strDitta, lMast, If(bTutti, 1, 0), nAgente)
    Return True
  End Function

  ''' <summary>The other addresses of the customers of the terminal (DESTDIV, with the customer's agent).</summary>
  Public Overridable Function CaricaTerminalePocketPCGetDestdiv(ByVal strDitta As String, ByVal lMast As Integer, ByVal bTutti As Boolean, ByVal nAgente As Integer,
                                                               ByVal nVettore As Integer, ByRef ds As DataSet) As Boolean
    ds = Carica("SELECT d.*, a.an_agente FROM destdiv d INNER JOIN anagra a ON a.codditt = d.codditt AND a.an_conto = d.dd_conto" &
                " WHERE d.codditt = @p0 AND" & FiltroClienti("a", 1) & " ORDER BY d.dd_conto, d.dd_coddest", "DESTDIV", strDitta, lMast, If(bTutti, 1, 0), nAgente)
    Return True
  End Function

  ''' <summary>The articles (ARTICO).</summary>
  Public Overridable Function CaricaTerminalePocketPCGetArtico(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    ds = Carica("SELECT * FROM artico WHERE codditt = @p0 ORDER BY ar_codart", "ARTICO", strDitta)
    Return True
  End Function

  ''' <summary>The price lists (TABLIST).</summary>
  Public Overridable Function CaricaTerminalePocketPCGetTablist(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    ds = Carica("SELECT * FROM tablist WHERE codditt = @p0 ORDER BY tb_codlist", "TABLIST", strDitta)
    Return True
  End Function

  ''' <summary>The general list prices in force on strDatelab (LISTINI: no customer, no destination), with the article's unit and last phase.</summary>
  Public Overridable Function CaricaTerminalePocketPCGetListini(ByVal strDitta As String, ByVal strDatelab As String, ByRef ds As DataSet) As Boolean
    ds = Carica("SELECT l.*, ar.ar_codart, ar.ar_perqta, ar.ar_ultfase FROM listini l INNER JOIN artico ar ON ar.codditt = l.codditt AND ar.ar_codart = l.lc_codart" &
                " WHERE l.codditt = @p0 AND COALESCE(l.lc_conto, 0) = 0 AND COALESCE(l.lc_coddest, 0) = 0" &
                " AND (l.lc_datagg IS NULL OR l.lc_datagg <= @p1) AND (l.lc_datscad IS NULL OR l.lc_datscad >= @p1)" &
                " ORDER BY l.lc_listino, l.lc_codart", "LISTINI", strDitta, NTSCDate(strDatelab))
    Return True
  End Function

  ''' <summary>The article barcodes (BARCODE).</summary>
  Public Overridable Function CaricaTerminalePocketPCGetBarcode(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    ds = Carica("SELECT * FROM barcode WHERE codditt = @p0 ORDER BY bc_codart, bc_code", "BARCODE", strDitta)
    Return True
  End Function

  ''' <summary>The article discount classes (TABCSAR).</summary>
  Public Overridable Function CaricaTerminalePocketPCGetTabcsar(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    ds = Carica("SELECT * FROM tabcsar WHERE codditt = @p0 ORDER BY tb_codcsar", "TABCSAR", strDitta)
    Return True
  End Function

  ''' <summary>The customer / article-class discounts of the terminal's customers in force on strDatelab (SCONTI).</summary>
  Public Overridable Function CaricaTerminalePocketPCGetSconti(ByVal strDitta As String, ByVal lMast As Integer, ByVal bTutti As Boolean, ByVal nAgente As Integer,
                                                              ByVal nVettore As Integer, ByVal strDatelab As String, ByRef ds As DataSet) As Boolean
    ds = Carica("SELECT s.* FROM sconti s INNER JOIN anagra a ON a.codditt = s.codditt AND a.an_conto = s.so_conto" &
                " WHERE s.codditt = @p0 AND" & FiltroClienti("a", 1) & " AND COALESCE(s.so_clscar, 0) <> 0" &
                " AND (s.so_datagg IS NULL OR s.so_datagg <= @p4) AND (s.so_datscad IS NULL OR s.so_datscad >= @p4)" &
                " ORDER BY s.so_conto, s.so_clscar", "SCONTI", strDitta, lMast, If(bTutti, 1, 0), nAgente, NTSCDate(strDatelab))
    Return True
  End Function

  ''' <summary>The payment terms (TABPAGA).</summary>
  Public Overridable Function CaricaTerminalePocketPCGetTabpaga(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    ds = Carica("SELECT * FROM tabpaga ORDER BY tb_codpaga", "TABPAGA")
    Return True
  End Function
#End Region

#Region " Dal terminale: teste (gefadi) e righe (ttmopernp) "
  ''' <summary>Orders (R, Q) are numbered on their own year and series.</summary>
  Private Shared Sub AnnoSerie(ByVal strTipork As String, ByVal nAnnoOR As Integer, ByVal strSerieOR As String, ByRef nAnno As Integer, ByRef strSerie As String)
    If strTipork = "R" OrElse strTipork = "Q" Then
      nAnno = nAnnoOR
      strSerie = strSerieOR
    End If
  End Sub

  ''' <summary>How many heads of instance lIIGefadi have this type/year/series/number (GEFADI.xx_count): a number sent twice.</summary>
  Public Overridable Function TrattaTestataPocketPCGetGefadi(ByVal strDitta As String, ByVal lIIGefadi As Integer, ByVal strTipork As String, ByVal nAnnoOR As Integer,
                                                            ByVal nAnno As Integer, ByVal strSerieOR As String, ByVal strSerie As String, ByVal lNumdoc As Integer,
                                                            ByRef ds As DataSet) As Boolean
    AnnoSerie(strTipork, nAnnoOR, strSerieOR, nAnno, strSerie)
    ds = Carica("SELECT COUNT(*) AS xx_count FROM gefadi WHERE codditt = @p0 AND instid = @p1 AND fd_tipork = @p2 AND fd_anno = @p3 AND fd_serie = @p4 AND fd_numdoc = @p5",
                "GEFADI", strDitta, lIIGefadi, strTipork, nAnno, strSerie, lNumdoc)
    Return True
  End Function

  ''' <summary>Keeps a head sent by the terminal (gefadi of instance lIIGefadi): date, customer, payment, amount paid and destination.</summary>
  Public Overridable Function TrattaTestataPocketPCInsertGefadi(ByVal strDitta As String, ByVal lIIGefadi As Integer, ByVal strTipork As String, ByVal nAnnoOR As Integer,
                                                               ByVal nAnno As Integer, ByVal strSerieOR As String, ByVal strSerie As String, ByVal lNumdoc As Integer,
                                                               ByVal strDatDoc As String, ByVal lConto As Integer, ByVal nCodpaga As Integer, ByVal dImpAcc As Decimal,
                                                               ByVal lCoddest As Integer) As Boolean
    AnnoSerie(strTipork, nAnnoOR, strSerieOR, nAnno, strSerie)
    ExecutePar("INSERT INTO gefadi (codditt, instid, fd_tipork, fd_anno, fd_serie, fd_numdoc, fd_datdoc, fd_conto, fd_codpaga, fd_impacc, fd_coddest, fd_flsel)" &
               " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, 'S')",
               DBAZI, strDitta, lIIGefadi, strTipork, nAnno, strSerie, lNumdoc, NTSCDate(strDatDoc), lConto, nCodpaga, dImpAcc, lCoddest)
    Return True
  End Function

  ''' <summary>The head of a row sent by the terminal with its customer (ANAGRA: gefadi and anagra); no row when the head wasn't sent.</summary>
  Public Overridable Function TrattaRigaPocketPCGetAnagra(ByVal strDitta As String, ByVal lIIGefadi As Integer, ByVal strTipork As String, ByVal nAnnoOR As Integer,
                                                         ByVal nAnno As Integer, ByVal strSerieOR As String, ByVal strSerie As String, ByVal lNumdoc As Integer,
                                                         ByRef ds As DataSet) As Boolean
    AnnoSerie(strTipork, nAnnoOR, strSerieOR, nAnno, strSerie)
    ds = Carica("SELECT g.*, a.* FROM gefadi g INNER JOIN anagra a ON a.codditt = g.codditt AND a.an_conto = g.fd_conto" &
                " WHERE g.codditt = @p0 AND g.instid = @p1 AND g.fd_tipork = @p2 AND g.fd_anno = @p3 AND g.fd_serie = @p4 AND g.fd_numdoc = @p5",
                "ANAGRA", strDitta, lIIGefadi, strTipork, nAnno, strSerie, lNumdoc)
    Return True
  End Function

  ''' <summary>A column of dtr when it has one, else vDefault.</summary>
  Private Shared Function Campo(ByVal dtr As DataRow, ByVal strCol As String, ByVal vDefault As Object) As Object
    If dtr Is Nothing OrElse Not dtr.Table.Columns.Contains(strCol) OrElse IsDBNull(dtr(strCol)) Then Return vDefault
    Return dtr(strCol)
  End Function

  ''' <summary>
  ''' Keeps a row sent by the terminal (ttmopernp of instance lIITTMoPernp): its head's customer,
  ''' date and bank data (drAnagra), the article (drArt), quantity, prices, discounts, VAT code,
  ''' commissions of the two agents, lot and stock causal. Orders (R, Q) go on their own year and series.
  ''' </summary>
  Public Overridable Function TrattaRigaPocketPCInsertTTmopernp(ByVal strDitta As String, ByVal lIITTMoPernp As Integer, ByVal strTipork As String, ByVal nAnnoOR As Integer,
                                                              ByVal nAnno As Integer, ByVal strSerieOR As String, ByVal strSerie As String, ByVal lNumdoc As Integer,
                                                              ByVal drAnagra As DataRow, ByVal drArt As DataRow, ByVal lRiga As Integer, ByVal nAgente As Integer,
                                                              ByVal bCorrisp As Boolean, ByVal lCoddest As Integer, ByVal strCodart As String, ByVal nMagaz As Integer,
                                                              ByVal strDescr As String, ByVal dPrezzo As Decimal, ByVal dPreziva As Decimal,
                                                              ByVal dSc1 As Decimal, ByVal dSc2 As Decimal, ByVal dSc3 As Decimal, ByVal dSc4 As Decimal,
                                                              ByVal dProvv1 As Decimal, ByVal nCodiva As Integer, ByVal strStatoRiga As String, ByVal dQuant As Decimal,
                                                              ByVal dValore As Decimal, ByVal dImpProvv1 As Decimal, ByVal strProvvSuDB As String, ByVal nCausale As Integer,
                                                              ByVal lLotto As Integer, ByVal nAgente2 As Integer, ByVal dProvv2 As Decimal, ByVal dImpProvv2 As Decimal,
                                                              ByVal strDesint As String, ByVal lNuovaAnagrafica As Integer) As Boolean
    AnnoSerie(strTipork, nAnnoOR, strSerieOR, nAnno, strSerie)
    ExecutePar("INSERT INTO ttmopernp (codditt, instid, mn_tipork, mn_anno, mn_serie, mn_numord, mn_riga, mn_conto, mn_datord, mn_datcons, mn_codpaga, mn_coddest," &
               " mn_codagen, mn_codagen2, mn_codart, mn_descr, mn_desint, mn_magaz, mn_magaz2, mn_unmis, mn_perqta, mn_quant, mn_mmquant, mn_colli, mn_mmcolli," &
               " mn_prezzo, mn_preziva, mn_scont1, mn_scont2, mn_scont3, mn_scont4, mn_scont5, mn_scont6, mn_provv, mn_provv2, mn_codiva, mn_flstat, mn_valore, mn_mmvalore," &
               " mn_vprovv, mn_mmvprovv, mn_vprovv2, mn_mmvprovv2, mn_lotto, mn_causale, mn_scorpo, mn_valuta, mn_codese, mn_abi, mn_cab, mn_banc1, mn_banc2, mn_commen," &
               " mn_tmscont1, mn_tmscont2, mn_scopag, mn_tipobf, mn_codcena, mn_controp, mn_pagato)" &
               " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, 0, @p17, @p18, @p19, @p19, 0, 0," &
               " @p20, @p21, @p22, @p23, @p24, @p25, 0, 0, @p26, @p27, @p28, @p29, @p30, @p30, @p31, @p31, @p32, @p32, @p33, @p34, @p35, @p36, @p37, @p38, @p39, @p40," &
               " @p41, @p42, @p43, @p44, @p45, @p46, 0, @p47, 0)",
               DBAZI, strDitta, lIITTMoPernp, strTipork, nAnno, strSerie, lNumdoc, lRiga, NTSCStr(NTSCInt(Campo(drAnagra, "fd_conto", 0))), Campo(drAnagra, "fd_datdoc", DBNull.Value),
               NTSCInt(Campo(drAnagra, "fd_codpaga", 0)), lCoddest, NTSCStr(nAgente), NTSCStr(nAgente2), strCodart, strDescr, strDesint, nMagaz,
               NTSCStr(Campo(drArt, "ar_unmis", "")), NTSCDec(Campo(drArt, "ar_perqta", 1)), dQuant,
               dPrezzo, NTSCStr(dPreziva), NTSCStr(dSc1), NTSCStr(dSc2), NTSCStr(dSc3), NTSCStr(dSc4), NTSCStr(dProvv1), NTSCStr(dProvv2), NTSCStr(nCodiva), strStatoRiga,
               dValore, dImpProvv1, dImpProvv2, lLotto, nCausale, If(bCorrisp, "S", "N"),
               NTSCStr(NTSCInt(Campo(drAnagra, "an_valuta", 0))), NTSCStr(NTSCInt(Campo(drAnagra, "an_codese", 0))), NTSCStr(NTSCInt(Campo(drAnagra, "an_abi", 0))), NTSCStr(NTSCInt(Campo(drAnagra, "an_cab", 0))),
               NTSCStr(Campo(drAnagra, "an_banc1", "")), NTSCStr(Campo(drAnagra, "an_banc2", "")), NTSCInt(Campo(drAnagra, "an_listino", 0)),
               NTSCDec(Campo(drAnagra, "an_scont1", 0)), NTSCDec(Campo(drAnagra, "an_scont2", 0)), NTSCDec(Campo(drAnagra, "an_scopag", 0)), NTSCStr(NTSCInt(Campo(drAnagra, "an_tipobf", 0))),
               NTSCStr(NTSCInt(Campo(drArt, "ar_controp", 0))))
    Return True
  End Function

  ''' <summary>The rows of a document whose head was sent (gefadi of lIIGefadi) take the head's payment, destination and amount paid.</summary>
  Public Overridable Function AggiornaRigaPocketPCInsertTTmopernp(ByVal strDitta As String, ByVal lIITTMoPernp As Integer, ByVal lIIGefadi As Integer, ByVal strTipork As String,
                                                                ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As Boolean
    ExecutePar("UPDATE ttmopernp SET mn_codpaga = g.fd_codpaga, mn_coddest = CAST(g.fd_coddest AS varchar), mn_pagato = CAST(COALESCE(g.fd_impacc, 0) AS varchar)" &
               " FROM gefadi g WHERE g.codditt = ttmopernp.codditt AND g.instid = @p2 AND g.fd_tipork = ttmopernp.mn_tipork AND g.fd_anno = ttmopernp.mn_anno" &
               " AND g.fd_serie = ttmopernp.mn_serie AND g.fd_numdoc = ttmopernp.mn_numord" &
               " AND ttmopernp.codditt = @p0 AND ttmopernp.instid = @p1 AND ttmopernp.mn_tipork = @p3 AND ttmopernp.mn_numord = @p4",
               DBAZI, strDitta, lIITTMoPernp, lIIGefadi, strTipork, lNumdoc)
    Return True
  End Function

  ''' <summary>A collection the terminal sent for document nCodpart (type strTipo, year, series): added to the amount paid of its head; nCounter the heads changed.</summary>
  Public Overridable Function TrattaRigaIncassiDocImportati(ByVal dImporto As Decimal, ByVal lIIGefadi As Integer, ByVal strTipo As String, ByVal nAnno As Integer,
                                                           ByVal strSerie As String, ByVal nCodpart As Integer, ByRef nCounter As Integer) As Boolean
    nCounter = ExecutePar("UPDATE gefadi SET fd_impacc = COALESCE(fd_impacc, 0) + @p0 WHERE instid = @p1 AND fd_tipork = @p2 AND fd_anno = @p3 AND fd_serie = @p4 AND fd_numdoc = @p5",
                          DBAZI, dImporto, lIIGefadi, strTipo, nAnno, strSerie, nCodpart)
    Return True
  End Function

  ''' <summary>The orders (R, Q) the terminal sent, one row each (TTMOPERNP: mn_tipork, mn_anno, mn_serie, Numdoc, CodCaum).</summary>
  Public Overridable Function ScaricaDaTerminalePocketPCGetTTmopernp(ByVal strDitta As String, ByVal lIITTMoPernp As Integer, ByRef ds As DataSet) As Boolean
    ds = Carica("SELECT mn_tipork, mn_anno, mn_serie, mn_numord AS Numdoc, MAX(COALESCE(mn_causale, 0)) AS CodCaum FROM ttmopernp" &
                " WHERE codditt = @p0 AND instid = @p1 AND mn_tipork IN ('R', 'Q') GROUP BY mn_tipork, mn_anno, mn_serie, mn_numord" &
                " ORDER BY mn_tipork, mn_anno, mn_serie, mn_numord", "TTMOPERNP", strDitta, lIITTMoPernp)
    Return True
  End Function

  ''' <summary>The documents the terminal sent (receipts C with bCorrisp, else delivery notes B and invoices A), one row each.</summary>
  Public Overridable Function ScaricaDaTerminalePocketPCGetTTmopernp2(ByVal strDitta As String, ByVal lIITTMoPernp As Integer, ByVal bCorrisp As Boolean,
                                                                    ByRef lCountDoc As Integer, ByRef ds As DataSet) As Boolean
    ds = Carica("SELECT mn_tipork, mn_anno, mn_serie, mn_numord AS Numdoc, MAX(COALESCE(mn_causale, 0)) AS CodCaum FROM ttmopernp" &
                " WHERE codditt = @p0 AND instid = @p1 AND ((@p2 = 1 AND mn_tipork = 'C') OR (@p2 = 0 AND mn_tipork IN ('A', 'B')))" &
                " GROUP BY mn_tipork, mn_anno, mn_serie, mn_numord ORDER BY mn_tipork, mn_anno, mn_serie, mn_numord", "TTMOPERNP", strDitta, lIITTMoPernp, If(bCorrisp, 1, 0))
    Return True
  End Function

  ''' <summary>The rows of one order the terminal sent (TTMOPERNP, with the head's payment as td_codpaga), in row order.</summary>
  Public Overridable Function GeneraOrdGetTTmopernp(ByVal strDitta As String, ByVal lIITTMoPernp As Integer, ByVal strTipork As String, ByVal nAnno As Integer,
                                                   ByVal strSerie As String, ByVal lNumdoc As Integer, ByRef ds As DataSet) As Boolean
    ds = Carica("SELECT ttmopernp.*, mn_codpaga AS td_codpaga FROM ttmopernp WHERE codditt = @p0 AND instid = @p1 AND mn_tipork = @p2 AND mn_anno = @p3" &
                " AND mn_serie = @p4 AND mn_numord = @p5 ORDER BY mn_riga", "TTMOPERNP", strDitta, lIITTMoPernp, strTipork, nAnno, strSerie, lNumdoc)
    Return True
  End Function

  ''' <summary>The rows of one document the terminal sent (as GeneraOrdGetTTmopernp).</summary>
  Public Overridable Function GeneraDocGetTTmopernp(ByVal strDitta As String, ByVal lIITTMoPernp As Integer, ByVal strTipork As String, ByVal nAnno As Integer,
                                                   ByVal strSerie As String, ByVal lNumdoc As Integer, ByRef ds As DataSet) As Boolean
    Return GeneraOrdGetTTmopernp(strDitta, lIITTMoPernp, strTipork, nAnno, strSerie, lNumdoc, ds)
  End Function

  ''' <summary>The amount paid of a document the terminal sent (its rows' mn_pagato).</summary>
  Public Overridable Function RitornaImportoPagato(ByVal strDitta As String, ByVal lIITTMoPernp As Integer, ByVal strTipork As String, ByVal nAnno As Integer,
                                                  ByVal strSerie As String, ByVal lNumdoc As Integer, ByRef dPagato As Decimal) As Boolean
    Dim dtt As DataTable = OpenRecordsetPar("SELECT mn_pagato FROM ttmopernp WHERE codditt = @p0 AND instid = @p1 AND mn_tipork = @p2 AND mn_anno = @p3 AND mn_serie = @p4" &
                                            " AND mn_numord = @p5 ORDER BY mn_riga", DBAZI, strDitta, lIITTMoPernp, strTipork, nAnno, strSerie, lNumdoc)
    dPagato = If(dtt.Rows.Count > 0, NTSCDec(dtt.Rows(0)!mn_pagato), 0)
    Return True
  End Function
#End Region

#Region " Lotti, IVA "
  ''' <summary>The lots of strCodart whose alphanumeric code is strLottoAlfa (ANALOTTI).</summary>
  Public Overridable Function Getanalotti(ByVal strDitta As String, ByVal strCodart As String, ByVal strLottoAlfa As String, ByRef ds As DataSet) As Boolean
    ds = Carica("SELECT * FROM analotti WHERE codditt = @p0 AND alo_codart = @p1 AND alo_codalf = @p2 ORDER BY alo_lotto", "ANALOTTI", strDitta, strCodart, strLottoAlfa)
    Return True
  End Function

  ''' <summary>The lot number of strCodart whose lot text (alo_lottox) is strLottox; 0 when none.</summary>
  Public Overridable Function GetLottoNumFromLottox(ByVal strDitta As String, ByVal strCodart As String, ByVal strLottox As String, ByRef lLotto As Integer) As Boolean
    Dim dtt As DataTable = OpenRecordsetPar("SELECT alo_lotto FROM analotti WHERE codditt = @p0 AND alo_codart = @p1 AND alo_lottox = @p2 ORDER BY alo_lotto",
                                            DBAZI, strDitta, strCodart, strLottox)
    lLotto = If(dtt.Rows.Count > 0, NTSCInt(dtt.Rows(0)!alo_lotto), 0)
    Return lLotto <> 0
  End Function

  ''' <summary>The rate of VAT code nCodiva (tabciva.tb_aliq).</summary>
  Private Function Aliquota(ByVal nCodiva As Integer) As Decimal
    Dim dtt As DataTable = OpenRecordsetPar("SELECT tb_aliq FROM tabciva WHERE tb_codciva = @p0", DBAZI, nCodiva)
    Return If(dtt.Rows.Count > 0, NTSCDec(dtt.Rows(0)!tb_aliq), 0)
  End Function

  ''' <summary>The VAT of amount dImporto at code nCodiva, rounded to nDec decimals.</summary>
  Public Overridable Function CalcolaIva(ByVal dImporto As Decimal, ByVal nCodiva As Integer, ByVal nDec As Integer) As Decimal
    Return Math.Round(dImporto * Aliquota(nCodiva) / 100, nDec, MidpointRounding.AwayFromZero)
  End Function

  ''' <summary>Amount dImporto VAT included split at code nCodiva: dImponibile the taxable part, dImposta the VAT (nDec decimals).</summary>
  Public Overridable Function Scorporo(ByVal dImporto As Decimal, ByVal nCodiva As Integer, ByRef dImponibile As Decimal, ByRef dImposta As Decimal, ByVal nDec As Integer) As Boolean
    dImponibile = Math.Round(dImporto * 100 / (100 + Aliquota(nCodiva)), nDec, MidpointRounding.AwayFromZero)
    dImposta = dImporto - dImponibile
    Return True
  End Function
#End Region
End Class
