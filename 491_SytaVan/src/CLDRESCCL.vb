''' <summary>
''' Data class of CLERESCCL (490), the customer card of the points of sale (library BDRESCCL). A
''' customer's balance is made of three parts: the accounting one (prinot rows of its account,
''' pn_darave D/A on pn_importo), the sale documents not yet posted to the accounts (testmag,
''' tm_flcont not 'S': what is left to collect, total less paid plus change; credit notes N count
''' against) and the cash movements of the customer not yet posted (movcassa with mc_conto, mc_numreg
''' 0: cause I a credit collected, which lowers the balance; cause E a debt paid back, which raises
''' it). A positive balance is owed by the customer.
''' </summary>
Public Class CLDRESCCL
    Inherits CLDRECORE

    ''' <summary>The sale documents that make up the customer's balance.</summary>
    Public Const TIPIVENDITA As String = "'A','B','C','D','E','F','I','N','S'"
    ''' <summary>What a document's head still asks of the customer (credit notes negative).</summary>
    Public Const RIMANENZA As String = "(CASE WHEN testmag.tm_tipork = 'N' THEN -1 ELSE 1 END *" & _
        " (COALESCE(testmag.tm_totdoc, 0) - COALESCE(testmag.tm_pagato, 0) - COALESCE(testmag.tm_pagato2, 0) + COALESCE(testmag.tm_resto, 0)))"
    Private Const DOCAPERTI As String = " testmag.tm_tipork IN (" & TIPIVENDITA & ") AND COALESCE(testmag.tm_flcont, 'N') <> 'S'"
    Private Const CASSAAPERTA As String = " movcassa.mc_causale IN ('I', 'E') AND COALESCE(movcassa.mc_numreg, 0) = 0"
    ''' <summary>A cash movement's effect on the balance: a collection (I) lowers it, a payment (E) raises it.</summary>
    Private Const IMPCASSA As String = "(CASE WHEN movcassa.mc_causale = 'I' THEN -1 ELSE 1 END * COALESCE(movcassa.mc_importo, 0))"
    Private Const IMPPRINOT As String = "(CASE WHEN prinot.pn_darave = 'D' THEN 1 ELSE -1 END * COALESCE(prinot.pn_importo, 0))"

    ''' <summary>The customer's name and its open items / due dates flags (an_partite, an_scaden).</summary>
    Public Overridable Function GetAnagra(ByVal strDitta As String, ByVal lConto As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT an_conto, an_descr1, an_partite, an_scaden FROM anagra WHERE codditt = @p0 AND an_conto = @p1"
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lConto)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>The three balances of the customer: accounting, cash movements and open documents.</summary>
    Public Overridable Function GetSaldi(ByVal strDitta As String, ByVal lConto As Integer, ByRef decContabile As Decimal, _
                                         ByRef decCrediti As Decimal, ByRef decDocumenti As Decimal) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT (SELECT SUM" & IMPPRINOT & " FROM prinot WHERE prinot.codditt = @p0 AND prinot.pn_conto = @p1) AS xx_contabile," & _
                     " (SELECT SUM" & IMPCASSA & " FROM movcassa WHERE movcassa.codditt = @p0 AND movcassa.mc_conto = @p1 AND" & CASSAAPERTA & ") AS xx_crediti," & _
                     " (SELECT SUM" & RIMANENZA & " FROM testmag WHERE testmag.codditt = @p0 AND testmag.tm_conto = @p1 AND" & DOCAPERTI & ") AS xx_documenti"
            Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lConto)
            decContabile = NTSCDec(dtt.Rows(0)!xx_contabile)
            decCrediti = NTSCDec(dtt.Rows(0)!xx_crediti)
            decDocumenti = NTSCDec(dtt.Rows(0)!xx_documenti)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>The total of all the customer's sale documents (credit notes negative), posted or not.</summary>
    Public Overridable Function GetTotaleDocumenti(ByVal strDitta As String, ByVal lConto As Integer) As Decimal
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT SUM(CASE WHEN tm_tipork = 'N' THEN -1 ELSE 1 END * COALESCE(tm_totdoc, 0)) AS xx_totale FROM testmag" & _
                     " WHERE codditt = @p0 AND tm_conto = @p1 AND tm_tipork IN (" & TIPIVENDITA & ")"
            Return NTSCDec(OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lConto).Rows(0)!xx_totale)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>The open sale documents of the customer, with the payments' descriptions and what is left (xx_rimanenza).</summary>
    Public Overridable Function GetDocVendita(ByVal strDitta As String, ByVal lConto As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT testmag.tm_tipork, testmag.tm_anno, testmag.tm_serie, testmag.tm_numdoc, testmag.tm_datdoc," & _
                     " testmag.tm_totdoc AS tm_importo, testmag.tm_codpaga, p1.tb_despaga AS xx_despag, testmag.tm_pagato," & _
                     " testmag.tm_codpaga2, p2.tb_despaga AS xx_despaga2, testmag.tm_pagato2, testmag.tm_resto," & _
                     " testmag.tm_opnome, testmag.tm_codrepc, " & RIMANENZA & " AS xx_rimanenza" & _
                     " FROM testmag LEFT JOIN tabpaga p1 ON p1.tb_codpaga = testmag.tm_codpaga" & _
                     " LEFT JOIN tabpaga p2 ON p2.tb_codpaga = testmag.tm_codpaga2" & _
                     " WHERE testmag.codditt = @p0 AND testmag.tm_conto = @p1 AND" & DOCAPERTI & _
                     " ORDER BY testmag.tm_datdoc, testmag.tm_tipork, testmag.tm_anno, testmag.tm_serie, testmag.tm_numdoc"
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lConto)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>The customer's cash movements not yet posted (credits collected, debts paid back).</summary>
    Public Overridable Function GetCreditiClie(ByVal strDitta As String, ByVal lConto As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT movcassa.mc_datmov, movcassa.mc_oramovi, movcassa.mc_causale, movcassa.mc_importo, movcassa.mc_codpaga," & _
                     " movcassa.mc_opnome, movcassa.mc_codrepc, movcassa.mc_note, movcassa.mc_abbuono" & _
                     " FROM movcassa WHERE movcassa.codditt = @p0 AND movcassa.mc_conto = @p1 AND" & CASSAAPERTA & _
                     " ORDER BY movcassa.mc_datmov, movcassa.mc_oramovi, movcassa.mc_progr"
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lConto)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' The accounting rows of the customer: with bCronologico each row in date order (pn_importo
    ''' signed, debit positive), else its open items (pn_annpar, pn_alfpar, pn_numpar) whose rows
    ''' don't balance, one row each with the balance in pn_importo.
    ''' </summary>
    Public Overridable Function GetContabile(ByVal strDitta As String, ByVal lConto As Integer, ByVal bCronologico As Boolean, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            If bCronologico Then
                strSQL = "SELECT prinot.pn_datreg, prinot.pn_numreg, prinot.pn_riga, prinot.pn_causale, tabcauc.tb_descauc AS xx_causale," & _
                         " prinot.pn_numpar, prinot.pn_alfpar, prinot.pn_annpar, prinot.pn_impval, " & IMPPRINOT & " AS pn_importo," & _
                         " prinot.pn_numpro, prinot.pn_descr, prinot.pn_codvalu, tabvalu.tb_desvalu AS xx_codvalu, prinot.pn_cambio," & _
                         " prinot.pn_conto, anagra.an_descr1 AS xx_conto, prinot.pn_datdoc" & _
                         " FROM prinot LEFT JOIN tabcauc ON tabcauc.tb_codcauc = prinot.pn_causale" & _
                         " LEFT JOIN tabvalu ON tabvalu.tb_codvalu = prinot.pn_codvalu" & _
                         " LEFT JOIN anagra ON anagra.codditt = prinot.codditt AND anagra.an_conto = prinot.pn_conto" & _
                         " WHERE prinot.codditt = @p0 AND prinot.pn_conto = @p1" & _
                         " ORDER BY prinot.pn_datreg, prinot.pn_numreg, prinot.pn_riga"
            Else
                strSQL = "SELECT prinot.pn_annpar, prinot.pn_alfpar, prinot.pn_numpar, SUM" & IMPPRINOT & " AS pn_importo," & _
                         " MIN(prinot.pn_descr) AS pn_descr, prinot.pn_conto, MIN(anagra.an_descr1) AS xx_conto" & _
                         " FROM prinot LEFT JOIN anagra ON anagra.codditt = prinot.codditt AND anagra.an_conto = prinot.pn_conto" & _
                         " WHERE prinot.codditt = @p0 AND prinot.pn_conto = @p1" & _
                         " GROUP BY prinot.pn_conto, prinot.pn_annpar, prinot.pn_alfpar, prinot.pn_numpar" & _
                         " HAVING SUM" & IMPPRINOT & " <> 0" & _
                         " ORDER BY prinot.pn_annpar, prinot.pn_alfpar, prinot.pn_numpar"
            End If
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lConto)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' All that makes up the balance between dtDa and dtA, in date order: xx_tipo D (open sale
    ''' document), C (cash movement: xx_tipork ' ' a credit collected, '-' a debt paid back) and
    ''' P (accounting row, xx_tipork '§'), with its signed amount in xx_totale.
    ''' </summary>
    Public Overridable Function GetTotale(ByVal strDitta As String, ByVal lConto As Integer, ByVal dtDa As Date, ByVal dtA As Date, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT * FROM (" & _
                     "SELECT 'D' AS xx_tipo, testmag.tm_datdoc AS xx_datdoc, testmag.tm_tipork AS xx_tipork, testmag.tm_anno AS xx_anno," & _
                     " testmag.tm_serie AS xx_serie, testmag.tm_numdoc AS xx_numdoc, CAST(testmag.tm_causale AS integer) AS xx_codcauc," & _
                     " CAST(tabcaus.tb_descaus AS varchar(255)) AS xx_descauc, testmag.tm_opnome AS xx_opnome, testmag.tm_codrepc AS xx_codrepc," & _
                     " " & RIMANENZA & " AS xx_totale, 0 AS xx_ordine" & _
                     " FROM testmag LEFT JOIN tabcaus ON tabcaus.codditt = testmag.codditt AND tabcaus.tb_codcaus = testmag.tm_causale" & _
                     " WHERE testmag.codditt = @p0 AND testmag.tm_conto = @p1 AND" & DOCAPERTI & _
                     " AND testmag.tm_datdoc >= @p2 AND testmag.tm_datdoc <= @p3" & _
                     " UNION ALL SELECT 'C', movcassa.mc_datmov, CASE WHEN movcassa.mc_causale = 'I' THEN ' ' ELSE '-' END, 0, ' ', 0, 0," & _
                     " CAST(movcassa.mc_note AS varchar(255)), movcassa.mc_opnome, movcassa.mc_codrepc, " & IMPCASSA & ", movcassa.mc_oramovi" & _
                     " FROM movcassa WHERE movcassa.codditt = @p0 AND movcassa.mc_conto = @p1 AND" & CASSAAPERTA & _
                     " AND movcassa.mc_datmov >= @p2 AND movcassa.mc_datmov <= @p3" & _
                     " UNION ALL SELECT 'P', prinot.pn_datreg, '§', CAST(prinot.pn_annpar AS integer), prinot.pn_alfpar, prinot.pn_numpar, prinot.pn_causale," & _
                     " CAST(tabcauc.tb_descauc AS varchar(255)), prinot.pn_opnome, ' ', " & IMPPRINOT & ", prinot.pn_numreg" & _
                     " FROM prinot LEFT JOIN tabcauc ON tabcauc.tb_codcauc = prinot.pn_causale" & _
                     " WHERE prinot.codditt = @p0 AND prinot.pn_conto = @p1 AND prinot.pn_datreg >= @p2 AND prinot.pn_datreg <= @p3" & _
                     ") t ORDER BY xx_datdoc, xx_tipo, xx_ordine"
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lConto, dtDa.Date, dtA.Date)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' The option strNome of the customer card (BSRESCCL/OPZIONI) as column val, from the row of the key
    ''' that its folder gives, as GetSettingBus reads it (ChiaveOpzione, of the current company); no row when it isn't set.
    ''' </summary>
    Public Overridable Function GetOpzione(ByVal strNome As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            Dim strChiave() As String = ChiaveOpzione("BSRESCCL", "OPZIONI", ".", oApp.Ditta, " ")
            strSQL = "SELECT rp_valprop AS val FROM regprop WHERE rp_liv1 = 'BSRESCCL' AND rp_liv2 = 'OPZIONI' AND rp_liv3 = '.'" & _
                     " AND rp_nomprop = @p0 AND rp_idut = @p1 AND rp_idaz = @p2 AND rp_idtdoc = @p3"
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBPRC, strNome, strChiave(0), strChiave(1), strChiave(2))
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function
End Class
