Option Strict Off
Option Explicit On

''' <summary>What 500 CLEMGDOCU and 141 CLEVEBOLL read of subcontracting (the customer's loads in movcla, the bill of materials of a worked article) through the document data class.</summary>
Partial Public Class CLDMGDOCU

  ''' <summary>
  ''' The open loads of the customer's goods strCodart in warehouse nMagaz kept in movcla (links with mc_carscar 1, not
  ''' closed, mc_flevas "S", unless by document strTipork/nAnno/strSerie/lNumdoc itself), oldest first, with its consumption (mc_coefcons), each with what is left of it (xx_inquant: the sum of
  ''' mc_inquant * mc_carscar of its links, as CLDVEBOLL.GetClavAltriScarichi counts it, leaving out the links of
  ''' document strTipork/nAnno/strSerie/lNumdoc, which the caller holds in memory).
  ''' </summary>
  Public Overridable Function ApriCarichiClav(ByVal strDitta As String, ByVal strCodart As String, ByVal nMagaz As Integer, ByVal strTipork As String,
                                              ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT l.mc_intipo, l.mc_inanno, l.mc_inserie, l.mc_innum, l.mc_inriga, l.mc_indatdoc, l.mc_incodart, l.mc_note, l.mc_coefcons," &
      " (SELECT COALESCE(SUM(m.mc_inquant * m.mc_carscar), 0) FROM movcla m WHERE m.codditt = l.codditt AND m.mc_intipo = l.mc_intipo" &
      " AND m.mc_inanno = l.mc_inanno AND m.mc_inserie = l.mc_inserie AND m.mc_innum = l.mc_innum AND m.mc_inriga = l.mc_inriga" &
      " AND NOT (m.mc_outipo = @p3 AND m.mc_ouanno = @p4 AND m.mc_ouserie = @p5 AND m.mc_ounum = @p6)) AS xx_inquant" &
      " FROM movcla l WHERE l.codditt = @p0 AND l.mc_carscar = 1 AND l.mc_incodart = @p1 AND l.mc_incodmaga = @p2 AND (COALESCE(l.mc_flevas, 'N') <> 'S'" &
      " OR EXISTS (SELECT 1 FROM movcla d WHERE d.codditt = l.codditt AND d.mc_intipo = l.mc_intipo AND d.mc_inanno = l.mc_inanno AND d.mc_inserie = l.mc_inserie" &
      " AND d.mc_innum = l.mc_innum AND d.mc_inriga = l.mc_inriga AND d.mc_outipo = @p3 AND d.mc_ouanno = @p4 AND d.mc_ouserie = @p5 AND d.mc_ounum = @p6))" &
      " ORDER BY l.mc_indatdoc, l.mc_innum, l.mc_inriga",
      CLE__APP.DBTIPO.DBAZI, strDitta, strCodart, nMagaz, strTipork, nAnno, strSerie, lNumdoc)
    Return True
  End Function

  ''' <summary>
  ''' The materials of article strCodArt (dttMP: md_codfigli, md_fasefigli, md_unmis, md_codmaga, md_quant, xx_coeff the
  ''' material per md_perpz pieces of the article, md_perpz (1 when not set), xx_quant the material for nQuant pieces)
  ''' from its bill of materials strCodDb (blank: the article's code), valid at strDatDoc, above dMinimo; with
  ''' bUsaFiltroPadre only the materials whose parent filter (md_filtart, the article's code with "_" for any character)
  ''' takes the article. strDbVersione is the bill's version the row keeps (ec_disbasvers): the bills here hold no
  ''' versions (movdis has none), every material of the bill counts.
  ''' </summary>
  Public Overridable Function LeggiMP(ByVal strDitta As String, ByVal strCodArt As String, ByVal strDatDoc As String, ByVal bUsaFiltroPadre As Boolean,
                                      ByVal strCodDb As String, ByVal nQuant As Decimal, ByRef dttMP As DataTable, ByVal dMinimo As Decimal, ByVal strDbVersione As String) As Boolean
    If CLN__STD.NTSCStr(strCodDb).Trim = "" Then strCodDb = strCodArt
    Dim dtVal As Date = If(IsDate(strDatDoc), CLN__STD.NTSCDate(strDatDoc), Date.Today)
    dttMP = OpenRecordsetPar("SELECT md_coddb, md_riga, md_codfigli, md_fasefigli, md_unmis, md_codmaga, md_quant, md_quant AS xx_coeff," &
      " COALESCE(NULLIF(md_perpz, 0), 1) AS md_perpz, @p5 * md_quant / COALESCE(NULLIF(md_perpz, 0), 1) AS xx_quant FROM movdis" &
      " WHERE codditt = @p0 AND md_coddb = @p1 AND (md_dtinval IS NULL OR md_dtinval <= @p2) AND (md_dtfival IS NULL OR md_dtfival >= @p2)" &
      " AND md_quant > @p3 AND (@p4 = 0 OR COALESCE(md_filtart, '') = '' OR @p6 LIKE md_filtart) ORDER BY md_riga",
      CLE__APP.DBTIPO.DBAZI, strDitta, strCodDb, dtVal.Date, dMinimo, If(bUsaFiltroPadre, 1, 0), nQuant, strCodArt.PadRight(CLN__STD.CodartMaxLen))
    Return True
  End Function

End Class
