''' <summary>
''' The data class of the point of sale (library BDREGSRE, for CLEREGSRE of BEREGSRE): the order
''' tickets ("comande": header TESTCOM tc_*, lines MOVCOM mc_*), the articles with their prices and
''' VAT, the documents that an order becomes (TESTMAG/MOVMAG), the cash movements (MOVCASSA), the
''' loyalty cards (REFITES/TABRETT) and the cash registers (TABREEC). Values go as parameters.
''' </summary>
Public Class CLDREGSRE
    Inherits CLDRECORE

#Region " Comande "
    ''' <summary>The next order number of the company (the highest in TESTCOM plus one).</summary>
    Public Overridable Function ProssimoNumCom(ByVal strDitta As String) As Integer
        Dim dtt As DataTable = OpenRecordsetPar("SELECT MAX(tc_numcom) AS maxnum FROM testcom WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta)
        If dtt.Rows.Count = 0 OrElse IsDBNull(dtt.Rows(0)!maxnum) Then Return 1
        Return CInt(dtt.Rows(0)!maxnum) + 1
    End Function

    ''' <summary>The header of order lNumCom (no row when there is none).</summary>
    Public Overridable Function LeggiTestCom(ByVal strDitta As String, ByVal lNumCom As Integer) As DataTable
        Return OpenRecordsetPar("SELECT * FROM testcom WHERE codditt = @p0 AND tc_numcom = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lNumCom)
    End Function

    ''' <summary>The lines of order lNumCom by line number.</summary>
    Public Overridable Function LeggiMovCom(ByVal strDitta As String, ByVal lNumCom As Integer) As DataTable
        Return OpenRecordsetPar("SELECT * FROM movcom WHERE codditt = @p0 AND mc_numcom = @p1 ORDER BY mc_riga", CLE__APP.DBTIPO.DBAZI, strDitta, lNumCom)
    End Function

    ''' <summary>An empty row set with the columns of strTabella (to shape the in-memory tables).</summary>
    Public Overridable Function StrutturaTabella(ByVal strTabella As String) As DataTable
        Return OpenRecordset("SELECT * FROM " & strTabella & " WHERE 1 = 0", CLE__APP.DBTIPO.DBAZI)
    End Function

    ''' <summary>
    ''' Writes order lNumCom in one transaction: its old header and lines go, the header row and
    ''' the line rows given (columns of TESTCOM and MOVCOM) come in.
    ''' </summary>
    Public Overridable Function SalvaComanda(ByVal strDitta As String, ByVal lNumCom As Integer, ByVal drTesta As Dictionary(Of String, Object), ByVal lstRighe As List(Of Dictionary(Of String, Object))) As Boolean
        Dim dbConn As System.Data.Common.DbConnection = ApriDB(CLE__APP.DBTIPO.DBAZI)
        Try
            ApriTrans(dbConn)
            ExecuteParConn("DELETE FROM movcom WHERE codditt = @p0 AND mc_numcom = @p1", dbConn, strDitta, lNumCom)
            ExecuteParConn("DELETE FROM testcom WHERE codditt = @p0 AND tc_numcom = @p1", dbConn, strDitta, lNumCom)
            Inserisci("testcom", drTesta, dbConn)
            For Each drRiga As Dictionary(Of String, Object) In lstRighe
                Inserisci("movcom", drRiga, dbConn)
            Next
            ChiudiTrans()
            Return True
        Catch ex As Exception
            Try : AnnullaTrans() : Catch : End Try
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        Finally
            dbConn.Close()
        End Try
    End Function

    ''' <summary>Removes order lNumCom (header and lines).</summary>
    Public Overridable Function CancellaComanda(ByVal strDitta As String, ByVal lNumCom As Integer) As Boolean
        ExecutePar("DELETE FROM movcom WHERE codditt = @p0 AND mc_numcom = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lNumCom)
        ExecutePar("DELETE FROM testcom WHERE codditt = @p0 AND tc_numcom = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lNumCom)
        Return True
    End Function

    ''' <summary>The orders of customer lConto (0: all) between two dates, newest first, with the customer's name (an_descr1) and the cash point's (tb_desrepc).</summary>
    Public Overridable Function CercaComande(ByVal strDitta As String, ByVal lConto As Integer, ByVal dtDa As Date, ByVal dtA As Date, ByVal strTipork As String) As DataTable
        Dim strSQL As String = "SELECT testcom.*, an_descr1, tb_desrepc FROM testcom LEFT JOIN anagra ON anagra.codditt = testcom.codditt AND anagra.an_conto = testcom.tc_conto" & _
                               " LEFT JOIN tabrepc ON tabrepc.codditt = testcom.codditt AND tabrepc.tb_codrepc = testcom.tc_codrepc" & _
                               " WHERE testcom.codditt = @p0 AND tc_datcom >= @p1 AND tc_datcom < @p2"
        If lConto <> 0 Then strSQL &= " AND tc_conto = @p4"
        If strTipork <> "" Then strSQL &= " AND tc_tipork = @p3"
        strSQL &= " ORDER BY tc_numcom DESC"
        Return OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, dtDa.Date, dtA.Date.AddDays(1), strTipork, lConto)
    End Function

    ''' <summary>Inserts a row (column name -> value) into strTabella.</summary>
    Public Overridable Sub Inserisci(ByVal strTabella As String, ByVal drRow As Dictionary(Of String, Object), Optional ByVal dbConn As System.Data.Common.DbConnection = Nothing)
        Dim strCol As String = ""
        Dim strPar As String = ""
        Dim lstVal As New List(Of Object)
        For Each kv As KeyValuePair(Of String, Object) In drRow
            If strCol <> "" Then strCol &= ", " : strPar &= ", "
            strCol &= kv.Key
            strPar &= "@p" & lstVal.Count.ToString
            lstVal.Add(If(kv.Value Is Nothing, DBNull.Value, kv.Value))
        Next
        Dim strSQL As String = "INSERT INTO " & strTabella & " (" & strCol & ") VALUES (" & strPar & ")"
        If dbConn Is Nothing Then
            ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, lstVal.ToArray)
        Else
            ExecuteParConn(strSQL, dbConn, lstVal.ToArray)
        End If
    End Sub
#End Region

#Region " Articoli e prezzi "
    ''' <summary>The article strCodart (by code, else by alternative code) with its VAT rate.</summary>
    Public Overridable Function LeggiArtico(ByVal strDitta As String, ByVal strCodart As String) As DataTable
        Dim strSQL As String = "SELECT artico.*, tabciva.tb_aliq AS xx_aliq FROM artico LEFT JOIN tabciva ON tabciva.tb_codciva = artico.ar_codiva" & _
                               " WHERE artico.codditt = @p0 AND (artico.ar_codart = @p1 OR artico.ar_codalt = @p1)"
        Return OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strCodart)
    End Function

    ''' <summary>The price of strCodart on price list nListino valid today (no row when none).</summary>
    Public Overridable Function LeggiPrezzo(ByVal strDitta As String, ByVal strCodart As String, ByVal nListino As Integer) As DataTable
        Dim strSQL As String = "SELECT lc_prezzo, lc_listino, lc_unmis FROM listini WHERE codditt = @p0 AND lc_codart = @p1 AND lc_listino = @p2" & _
                               " AND (lc_conto = 0 OR lc_conto IS NULL) AND (lc_datscad IS NULL OR lc_datscad >= @p3) ORDER BY lc_datagg DESC"
        Return OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strCodart, nListino, Date.Today)
    End Function

    ''' <summary>The VAT rate of code nCodiva (0 when unknown).</summary>
    Public Overridable Function AliquotaIva(ByVal nCodiva As Integer) As Decimal
        Dim dtt As DataTable = OpenRecordsetPar("SELECT tb_aliq FROM tabciva WHERE tb_codciva = @p0", CLE__APP.DBTIPO.DBAZI, nCodiva)
        If dtt.Rows.Count = 0 OrElse IsDBNull(dtt.Rows(0)!tb_aliq) Then Return 0
        Return CDec(dtt.Rows(0)!tb_aliq)
    End Function

    ''' <summary>Stock, ordered and committed quantities of strCodart in warehouse nMagaz (phase nFase).</summary>
    Public Overridable Function LeggiArtpro(ByVal strDitta As String, ByVal strCodart As String, ByVal nMagaz As Integer, ByVal nFase As Integer) As DataTable
        Return OpenRecordsetPar("SELECT SUM(ap_esist) AS esist, SUM(ap_ordin) AS ordin, SUM(ap_impeg) AS impeg, SUM(ap_prenot) AS prenot FROM artpro" & _
                                " WHERE codditt = @p0 AND ap_codart = @p1 AND (ap_magaz = @p2 OR @p2 = 0) AND ap_fase = @p3", CLE__APP.DBTIPO.DBAZI, strDitta, strCodart, nMagaz, nFase)
    End Function

    ''' <summary>The substitutes of strCodart (artico ar_sostit) as the article detail's accessories: apa_codartas, xx_codartas, apa_tipo S.</summary>
    Public Overridable Function LeggiSostituti(ByVal strDitta As String, ByVal strCodart As String) As DataTable
        Return OpenRecordsetPar("SELECT ar_codart AS apa_codartas, ar_descr AS xx_codartas, 'S' AS apa_tipo FROM artico WHERE codditt = @p0 AND ar_sostit = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, strCodart)
    End Function

    ''' <summary>The stock of strCodart by warehouse (ARTPRO) with its net and total availability; warehouse nMagaz marked (xx_proprio S).</summary>
    Public Overridable Function LeggiGiacenze(ByVal strDitta As String, ByVal strCodart As String, ByVal nMagaz As Integer) As DataTable
        Return OpenRecordsetPar("SELECT ap_magaz, ap_fase, ap_esist, ap_ordin, ap_impeg, ap_prenot, ap_esist - ap_impeg AS xx_dispnetta, ap_esist + ap_ordin - ap_impeg AS xx_disp," & _
                                " CASE WHEN ap_magaz = @p2 THEN 'S' ELSE 'N' END AS xx_proprio FROM artpro WHERE codditt = @p0 AND ap_codart = @p1 ORDER BY ap_magaz", CLE__APP.DBTIPO.DBAZI, strDitta, strCodart, nMagaz)
    End Function

    ''' <summary>The prices of strCodart in every price list (LISTINI); price list nListino marked (xx_colorl S).</summary>
    Public Overridable Function LeggiListini(ByVal strDitta As String, ByVal strCodart As String, ByVal nListino As Integer) As DataTable
        Return OpenRecordsetPar("SELECT lc_listino, lc_prezzo, lc_unmis, lc_datscad, CASE WHEN lc_listino = @p2 THEN 'S' ELSE 'N' END AS xx_colorl FROM listini WHERE codditt = @p0 AND lc_codart = @p1 ORDER BY lc_listino", _
                                CLE__APP.DBTIPO.DBAZI, strDitta, strCodart, nListino)
    End Function
#End Region

#Region " Documenti "
    ''' <summary>The header of a document (TESTMAG).</summary>
    Public Overridable Function LeggiTestmag(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As DataTable
        Return OpenRecordsetPar("SELECT * FROM testmag WHERE codditt = @p0 AND tm_tipork = @p1 AND tm_anno = @p2 AND tm_serie = @p3 AND tm_numdoc = @p4", _
                                CLE__APP.DBTIPO.DBAZI, strDitta, strTipork, nAnno, strSerie, lNumdoc)
    End Function

    ''' <summary>The lines of a document (MOVMAG) by line number.</summary>
    Public Overridable Function LeggiMovmag(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As DataTable
        Return OpenRecordsetPar("SELECT * FROM movmag WHERE codditt = @p0 AND mm_tipork = @p1 AND mm_anno = @p2 AND mm_serie = @p3 AND mm_numdoc = @p4 ORDER BY mm_riga", _
                                CLE__APP.DBTIPO.DBAZI, strDitta, strTipork, nAnno, strSerie, lNumdoc)
    End Function

    ''' <summary>The documents of customer lConto (0: all) dated between dtDa and dtA, of receipt lNumSco (TESTMAGC tm_numsco; 0: any), with their receipt's number, the customer's name (an_descr1) and the cash point's (tb_desrepc).</summary>
    Public Overridable Function CercaDoc(ByVal strDitta As String, ByVal lConto As Integer, ByVal dtDa As Date, ByVal dtA As Date, ByVal strTipork As String, ByVal lNumSco As Integer) As DataTable
        Dim strSQL As String = "SELECT tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc, tm_conto, tm_totdoc, tm_opnome, tm_codrepc, tm_flevas, tm_andescr1, tm_andescr2, an_descr1, tb_desrepc," & _
                               " (SELECT MAX(c.tm_numsco) FROM testmagc c WHERE c.codditt = testmag.codditt AND c.tm_tipork = testmag.tm_tipork AND c.tm_anno = testmag.tm_anno" & _
                               " AND c.tm_serie = testmag.tm_serie AND c.tm_numdoc = testmag.tm_numdoc) AS tm_numsco FROM testmag" & _
                               " LEFT JOIN anagra ON anagra.codditt = testmag.codditt AND anagra.an_conto = testmag.tm_conto" & _
                               " LEFT JOIN tabrepc ON tabrepc.codditt = testmag.codditt AND tabrepc.tb_codrepc = testmag.tm_codrepc" & _
                               " WHERE testmag.codditt = @p0 AND tm_datdoc >= @p1 AND tm_datdoc < @p2"
        If lConto <> 0 Then strSQL &= " AND tm_conto = @p5"
        If strTipork <> "" Then strSQL &= " AND tm_tipork = @p3"
        If lNumSco <> 0 Then strSQL &= " AND EXISTS (SELECT 1 FROM testmagc WHERE testmagc.codditt = testmag.codditt AND testmagc.tm_tipork = testmag.tm_tipork" & _
                                        " AND testmagc.tm_anno = testmag.tm_anno AND testmagc.tm_serie = testmag.tm_serie AND testmagc.tm_numdoc = testmag.tm_numdoc AND testmagc.tm_numsco = @p4)"
        strSQL &= " ORDER BY tm_datdoc DESC, tm_numdoc DESC"
        Return OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, dtDa.Date, dtA.Date.AddDays(1), strTipork, lNumSco, lConto)
    End Function
#End Region

#Region " Cassa, tessere, anagrafiche "
    ''' <summary>The latest cash opening (MOVCASSA causale 'V') of cash point strCodrepc.</summary>
    Public Overridable Function UltimaApertura(ByVal strDitta As String, ByVal strCodrepc As String) As DataTable
        Return OpenRecordsetPar("SELECT TOP 1 * FROM movcassa WHERE codditt = @p0 AND mc_codrepc = @p1 AND mc_causale = 'V' ORDER BY mc_datmov DESC, mc_progr DESC", _
                                CLE__APP.DBTIPO.DBAZI, strDitta, strCodrepc)
    End Function

    ''' <summary>The next progressive of MOVCASSA.</summary>
    Public Overridable Function ProssimoProgrCassa(ByVal strDitta As String) As Integer
        Dim dtt As DataTable = OpenRecordsetPar("SELECT MAX(mc_progr) AS maxnum FROM movcassa WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta)
        If dtt.Rows.Count = 0 OrElse IsDBNull(dtt.Rows(0)!maxnum) Then Return 1
        Return CInt(dtt.Rows(0)!maxnum) + 1
    End Function

    ''' <summary>The cards whose code or barcode is strCodice, with their card type.</summary>
    Public Overridable Function LeggiTessera(ByVal strDitta As String, ByVal strCodice As String) As DataTable
        Dim lCod As Integer = 0
        Integer.TryParse(strCodice, lCod)
        Return OpenRecordsetPar("SELECT refites.*, tabrett.tb_prepagata, tabrett.tb_sologpv FROM refites LEFT JOIN tabrett ON tabrett.codditt = refites.codditt AND tabrett.tb_codrett = refites.ret_codrett" & _
                                " WHERE refites.codditt = @p0 AND (refites.ret_barcode = @p1 OR refites.ret_codtes = @p2)", CLE__APP.DBTIPO.DBAZI, strDitta, strCodice, lCod)
    End Function

    ''' <summary>The cards of customer lConto, each with DESCR (its code and description) for FRMRETESS's buttons.</summary>
    Public Overridable Function TessereCliente(ByVal strDitta As String, ByVal lConto As Integer) As DataTable
        Dim dtt As DataTable = OpenRecordsetPar("SELECT * FROM refites WHERE codditt = @p0 AND ret_conto = @p1 ORDER BY ret_codtes", CLE__APP.DBTIPO.DBAZI, strDitta, lConto)
        dtt.Columns.Add("DESCR", GetType(String))
        For Each dr As DataRow In dtt.Rows
            dr!DESCR = (NTSCStr(dr!ret_codtes) & " " & NTSCStr(dr!ret_destes)).Trim
        Next
        Return dtt
    End Function

    ''' <summary>The gift card credit of barcode strBarcode (sum of its MOVGIFT movements).</summary>
    Public Overridable Function SaldoGift(ByVal strDitta As String, ByVal strBarcode As String) As Decimal
        Dim dtt As DataTable = OpenRecordsetPar("SELECT SUM(mg_valoreivato) AS saldo FROM movgift WHERE codditt = @p0 AND mg_barcode = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, strBarcode)
        If dtt.Rows.Count = 0 OrElse IsDBNull(dtt.Rows(0)!saldo) Then Return 0
        Return CDec(dtt.Rows(0)!saldo)
    End Function

    ''' <summary>The customer lConto (ANAGRA).</summary>
    Public Overridable Function LeggiAnagra(ByVal strDitta As String, ByVal lConto As Integer) As DataTable
        Return OpenRecordsetPar("SELECT * FROM anagra WHERE codditt = @p0 AND an_conto = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lConto)
    End Function

    ''' <summary>The cash payment codes (TABPAGA tb_tipincecr C, cash at the till) in order.</summary>
    Public Overridable Function LeggiPagamentiContanti(ByVal strDitta As String) As DataTable
        Return OpenRecordsetPar("SELECT tb_codpaga FROM tabpaga WHERE tb_tipincecr = 'C' ORDER BY tb_codpaga", CLE__APP.DBTIPO.DBAZI)
    End Function

    ''' <summary>The cash register of strCodreec (TABREEC).</summary>
    Public Overridable Function LeggiRegistratore(ByVal strDitta As String, ByVal strCodreec As String) As DataTable
        Return OpenRecordsetPar("SELECT * FROM tabreec WHERE codditt = @p0 AND tb_codreec = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, strCodreec)
    End Function

    ''' <summary>The rows of table strTabella of the company (small lookup tables).</summary>
    Public Overridable Function LeggiTabella(ByVal strDitta As String, ByVal strTabella As String, ByVal strOrdine As String) As DataTable
        Return OpenRecordsetPar("SELECT * FROM " & strTabella & " WHERE codditt = @p0 ORDER BY " & strOrdine, CLE__APP.DBTIPO.DBAZI, strDitta)
    End Function

    ''' <summary>Sets a column of the order's TESTCOM row (the printed flag and the like).</summary>
    Public Overridable Sub AggiornaTestCom(ByVal strDitta As String, ByVal lNumCom As Integer, ByVal strCampo As String, ByVal oValore As Object)
        ExecutePar("UPDATE testcom SET " & strCampo & " = @p2 WHERE codditt = @p0 AND tc_numcom = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lNumCom, oValore)
    End Sub

    ''' <summary>Inserts a MOVCASSA row.</summary>
    Public Overridable Sub ScriviMovCassa(ByVal drRow As Dictionary(Of String, Object))
        Inserisci("movcassa", drRow, Nothing)
    End Sub

    ''' <summary>Sets the date the customer's data was last renewed.</summary>
    Public Overridable Sub AggiornaDataDatiClie(ByVal strDitta As String, ByVal lConto As Integer)
        ExecutePar("UPDATE anagra SET an_dtricdati = @p2 WHERE codditt = @p0 AND an_conto = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lConto, Date.Today)
    End Sub
#End Region

End Class
