Imports SytaVan.CLN__STD

''' <summary>
''' Data access of the overpack labels print (FRMVESTCO): the documents of a range (issued delivery
''' notes or immediate invoices in TESTMAG, customer orders in TESTORD) become one row of the work
''' table TTSTCO per package, with the addressee, the carrier, the port and the weight.
''' </summary>
Public Class CLDVESTCO
  Inherits CLD__BASE

  ''' <summary>
  ''' Writes into TTSTCO (instance lInstID) the labels of the documents of type strTipork (B, A:
  ''' TESTMAG; R: TESTORD) of year nAnno in the ranges given (account, date, series, number,
  ''' carrier): one row per package (1 to the packages of the document; a document with no packages
  ''' gives none), addressed to the document's destination when it has one, else to the account.
  ''' tmt_stpeso is 1 when the weight is to be printed. Returns the rows written.
  ''' </summary>
  Public Overridable Function InserDatiTT(ByVal strDitta As String, ByVal lInstID As Integer, ByVal lDalcon As Integer, ByVal lAlcont As Integer,
                                          ByVal dDaldat As Date, ByVal dAlldat As Date, ByVal lDaldoc As Integer, ByVal lAldocu As Integer,
                                          ByVal strDalser As String, ByVal strAlseri As String, ByVal nDalvet As Integer, ByVal nAlvett As Integer,
                                          ByVal strTipork As String, ByVal bStapes As Boolean, ByVal nAnno As Integer) As Integer
    Dim strSQL As String = ""
    Try
      If strTipork = "R" Then
        strSQL = "SELECT t.td_tipork AS xx_tipork, t.td_anno AS xx_anno, t.td_serie AS xx_serie, t.td_numord AS xx_numdoc, t.td_conto AS xx_conto," &
          " t.td_datord AS xx_datdoc, t.td_coddest AS xx_coddest, t.td_totcoll AS xx_colli, t.td_peso AS xx_peso, 0 AS xx_totdoc, tabpaga.tb_tippaga AS xx_tippaga," &
          " tabvett.tb_desvett, tabvett.tb_desvet2, tabport.tb_desport" &
          " FROM testord t LEFT JOIN tabvett ON t.codditt = tabvett.codditt AND t.td_vettor = tabvett.tb_codvett" &
          " LEFT JOIN tabport ON t.codditt = tabport.codditt AND t.td_porto = tabport.tb_codport" &
          " LEFT JOIN tabpaga ON t.td_codpaga = tabpaga.tb_codpaga" &
          " WHERE t.codditt = @p0 AND t.td_tipork = @p1 AND t.td_anno = @p2 AND t.td_conto BETWEEN @p3 AND @p4 AND t.td_datord BETWEEN @p5 AND @p6" &
          " AND t.td_numord BETWEEN @p7 AND @p8 AND t.td_serie BETWEEN @p9 AND @p10 AND COALESCE(t.td_vettor, 0) BETWEEN @p11 AND @p12" &
          " ORDER BY t.td_serie, t.td_numord"
      Else
        strSQL = "SELECT t.tm_tipork AS xx_tipork, t.tm_anno AS xx_anno, t.tm_serie AS xx_serie, t.tm_numdoc AS xx_numdoc, t.tm_conto AS xx_conto," &
          " t.tm_datdoc AS xx_datdoc, t.tm_coddest AS xx_coddest, t.tm_totcoll AS xx_colli, t.tm_peso AS xx_peso, t.tm_totdoc AS xx_totdoc, t.tm_tippaga_1 AS xx_tippaga," &
          " tabvett.tb_desvett, tabvett.tb_desvet2, tabport.tb_desport" &
          " FROM testmag t LEFT JOIN tabvett ON t.codditt = tabvett.codditt AND t.tm_vettor = tabvett.tb_codvett" &
          " LEFT JOIN tabport ON t.codditt = tabport.codditt AND t.tm_porto = tabport.tb_codport" &
          " WHERE t.codditt = @p0 AND t.tm_tipork = @p1 AND t.tm_anno = @p2 AND t.tm_conto BETWEEN @p3 AND @p4 AND t.tm_datdoc BETWEEN @p5 AND @p6" &
          " AND t.tm_numdoc BETWEEN @p7 AND @p8 AND t.tm_serie BETWEEN @p9 AND @p10 AND COALESCE(t.tm_vettor, 0) BETWEEN @p11 AND @p12" &
          " ORDER BY t.tm_serie, t.tm_numdoc"
      End If
      Dim dttDoc As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strTipork, nAnno, lDalcon, lAlcont, dDaldat.Date, dAlldat.Date,
                                                 lDaldoc, lAldocu, strDalser, strAlseri, nDalvet, nAlvett)
      Dim nRighe As Integer = 0
      For Each dtrDoc As DataRow In dttDoc.Rows
        Dim nColli As Integer = NTSCInt(dtrDoc!xx_colli)
        If nColli <= 0 Then Continue For
        Dim dttDest As DataTable = Destinatario(strDitta, NTSCInt(dtrDoc!xx_conto), NTSCInt(dtrDoc!xx_coddest))
        If dttDest.Rows.Count = 0 Then Continue For
        Dim dtrDest As DataRow = dttDest.Rows(0)
        For nCollo As Integer = 1 To nColli
          strSQL = "INSERT INTO ttstco (codditt, instid, tmt_tipork, tmt_anno, tmt_serie, tmt_numdoc, tmt_numcollo, tmt_conto, tmt_datdoc, tmt_totcolli," &
            " tmt_descr1, tmt_descr2, tmt_indir, tmt_cap, tmt_citta, tmt_prov, tmt_desvet1, tmt_desvet2, tmt_desporto, tmt_peso, tmt_totdoc, tmt_tippaga, tmt_stpeso)" &
            " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17, @p18, @p19, @p20, @p21, @p22)"
          ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lInstID, NTSCStr(dtrDoc!xx_tipork), NTSCInt(dtrDoc!xx_anno), NTSCStr(dtrDoc!xx_serie),
                     NTSCInt(dtrDoc!xx_numdoc), nCollo, NTSCInt(dtrDoc!xx_conto), NTSCDate(dtrDoc!xx_datdoc), nColli,
                     NTSCStr(dtrDest!xx_descr1), Left(NTSCStr(dtrDest!xx_descr2), 50), NTSCStr(dtrDest!xx_indir), NTSCStr(dtrDest!xx_cap),
                     NTSCStr(dtrDest!xx_citta), NTSCStr(dtrDest!xx_prov), NTSCStr(dtrDoc!tb_desvett), NTSCStr(dtrDoc!tb_desvet2), NTSCStr(dtrDoc!tb_desport),
                     NTSCDec(dtrDoc!xx_peso), NTSCDec(dtrDoc!xx_totdoc), NTSCDec(dtrDoc!xx_tippaga), If(bStapes, 1, 0))
          nRighe += 1
        Next
      Next
      Return nRighe
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>The addressee of a document: its destination (DESTDIV) when it has one, else the account (ANAGRA).</summary>
  Protected Overridable Function Destinatario(ByVal strDitta As String, ByVal lConto As Integer, ByVal nCoddest As Integer) As DataTable
    Dim dtt As DataTable
    If nCoddest <> 0 Then
      dtt = OpenRecordsetPar("SELECT dd_nomdest AS xx_descr1, dd_nomdest2 AS xx_descr2, dd_inddest AS xx_indir, dd_capdest AS xx_cap, dd_locdest AS xx_citta, dd_prodest AS xx_prov" &
                             " FROM destdiv WHERE codditt = @p0 AND dd_conto = @p1 AND dd_coddest = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, lConto, nCoddest)
      If dtt.Rows.Count > 0 Then Return dtt
    End If
    Return OpenRecordsetPar("SELECT an_descr1 AS xx_descr1, an_descr2 AS xx_descr2, an_indir AS xx_indir, an_cap AS xx_cap, an_citta AS xx_citta, an_prov AS xx_prov" &
                            " FROM anagra WHERE codditt = @p0 AND an_conto = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lConto)
  End Function
End Class
