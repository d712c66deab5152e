Imports System.Data.Common
Imports System.Text

''' <summary>
''' The data of the cash closings of the points of sale (library BDRECHIC), for CLERECHIC (054).
''' A closing (rechiusc, cc_progr) of a cash point (tabrepc) holds its grid of takings by cause and
''' means of payment (rechiuscd), its split by document type (rechiuscdoc) and by VAT code
''' (rechiusciva). The documents (testmag/testmagc) and the cash movements (movcassa) of the cash
''' point not yet closed have tm_progchiu / mc_idchiusura 0; the save gives them the closing's
''' number and adds the closing movement (mc_causale 'F'). A document issued with a fiscal receipt
''' has testmagc.tm_flscontr 'S' (the "scontrini" columns); collected is paid less change.
''' Times are HHMM numbers (cc_orachiu, mc_oramovi).
''' </summary>
Public Class CLDRECHIC
    Inherits CLDRECORE

    ''' <summary>Documents of cash point strPc in closing lChiusura (0: not closed yet), as a FROM/WHERE.</summary>
    Private Function FromDocumenti() As String
        Return " FROM testmag INNER JOIN testmagc ON testmag.codditt = testmagc.codditt AND testmag.tm_tipork = testmagc.tm_tipork" & _
               " AND testmag.tm_anno = testmagc.tm_anno AND testmag.tm_serie = testmagc.tm_serie AND testmag.tm_numdoc = testmagc.tm_numdoc" & _
               " WHERE testmag.codditt = @p0 AND testmagc.tm_codrepc = @p1 AND COALESCE(testmagc.tm_progchiu, 0) = @p2"
    End Function

    Private Const INCASSATO As String = "(COALESCE(testmag.tm_pagato, 0) + COALESCE(testmag.tm_pagato2, 0) - COALESCE(testmag.tm_resto, 0))"
    Private Const SCONTRINO As String = "testmagc.tm_flscontr = 'S'"

#Region " Spaccati "
    ''' <summary>
    ''' Per document type of the closing: VALORE (cd_tipork, cd_totdoc the number of documents,
    ''' cd_valdoc their total, cd_valsco the total of those with a receipt) and INCASSATO
    ''' (cd_tipork, cd_incdoc collected, cd_incsco collected with a receipt).
    ''' </summary>
    Public Overridable Function GetSpaccatoPerDocumento(ByVal strDitta As String, ByVal strPc As String, ByVal lChiusura As Integer, ByRef dsOut As DataSet) As Boolean
        Dim strSQL As String = ""
        Try
            dsOut = New DataSet
            strSQL = "SELECT testmag.tm_tipork AS cd_tipork, COUNT(*) AS cd_totdoc, SUM(testmag.tm_totdoc) AS cd_valdoc," & _
                     " SUM(CASE WHEN " & SCONTRINO & " THEN testmag.tm_totdoc ELSE 0 END) AS cd_valsco" & _
                     FromDocumenti() & " GROUP BY testmag.tm_tipork ORDER BY testmag.tm_tipork"
            Dim dttVal As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strPc, lChiusura)
            dttVal.TableName = "VALORE"
            dsOut.Tables.Add(dttVal)
            strSQL = "SELECT testmag.tm_tipork AS cd_tipork, SUM(" & INCASSATO & ") AS cd_incdoc," & _
                     " SUM(CASE WHEN " & SCONTRINO & " THEN " & INCASSATO & " ELSE 0 END) AS cd_incsco" & _
                     FromDocumenti() & " GROUP BY testmag.tm_tipork ORDER BY testmag.tm_tipork"
            Dim dttInc As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strPc, lChiusura)
            dttInc.TableName = "INCASSATO"
            dsOut.Tables.Add(dttInc)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' The VAT summaries (tm_codiva_n, tm_imponib_n, tm_imposta_n, n 1-8) of the closing's
    ''' documents of the types strTipork (a quoted SQL list, blank for all), credit notes (N)
    ''' negative, as one SELECT of codditt, tm_flscontr, xx_codiva, xx_imponib, xx_imposta.
    ''' </summary>
    Private Function SelCastelletto(ByVal strTipork As String) As String
        Dim sb As New StringBuilder
        For n As Integer = 1 To 8
            If n > 1 Then sb.Append(" UNION ALL ")
            sb.Append("SELECT testmag.codditt, testmagc.tm_flscontr, testmag.tm_codiva_" & n & " AS xx_codiva," & _
                      " CASE WHEN testmag.tm_tipork = 'N' THEN -1 ELSE 1 END * COALESCE(testmag.tm_imponib_" & n & ", 0) AS xx_imponib," & _
                      " CASE WHEN testmag.tm_tipork = 'N' THEN -1 ELSE 1 END * COALESCE(testmag.tm_imposta_" & n & ", 0) AS xx_imposta" & _
                      FromDocumenti() & " AND COALESCE(testmag.tm_codiva_" & n & ", 0) <> 0")
            If strTipork.Trim <> "" Then sb.Append(" AND testmag.tm_tipork IN (" & strTipork & ")")
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Per VAT code of the closing's documents: ci_codiva, xx_desiva, taxable, VAT and total of all
    ''' documents (ci_impdoc, ci_ivadoc, ci_totdoc) and of those with a receipt (ci_impsco ...).
    ''' </summary>
    Public Overridable Function GetSpaccatoPerIva(ByVal strDitta As String, ByVal strPc As String, ByVal lChiusura As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT c.xx_codiva AS ci_codiva, MAX(tabciva.tb_desciva) AS xx_desiva," & _
                     " SUM(c.xx_imponib) AS ci_impdoc, SUM(c.xx_imposta) AS ci_ivadoc, SUM(c.xx_imponib + c.xx_imposta) AS ci_totdoc," & _
                     " SUM(CASE WHEN c.tm_flscontr = 'S' THEN c.xx_imponib ELSE 0 END) AS ci_impsco," & _
                     " SUM(CASE WHEN c.tm_flscontr = 'S' THEN c.xx_imposta ELSE 0 END) AS ci_ivasco," & _
                     " SUM(CASE WHEN c.tm_flscontr = 'S' THEN c.xx_imponib + c.xx_imposta ELSE 0 END) AS ci_totsco" & _
                     " FROM (" & SelCastelletto("") & ") c LEFT JOIN tabciva ON tabciva.tb_codciva = c.xx_codiva" & _
                     " GROUP BY c.xx_codiva ORDER BY c.xx_codiva"
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strPc, lChiusura)
            dttOut.TableName = "RECHIUSCIVA"
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function
#End Region

#Region " Dettagli "
    ''' <summary>
    ''' The closing's documents of the types strTipork (a quoted SQL list) with xx_totdoc (the
    ''' amount due, total less allowance), xx_incassato, the customer, payments and currency
    ''' descriptions; with bSoloScontrini only those with a receipt.
    ''' </summary>
    Public Overridable Function GetDettDocu(ByVal strDitta As String, ByVal strPc As String, ByVal strTipork As String, ByVal lChiusura As Integer,
                                            ByVal bSoloScontrini As Boolean, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT testmag.*, testmagc.tm_flscontr, testmag.tm_totdoc - COALESCE(testmag.tm_abbuono, 0) AS xx_totdoc, " & INCASSATO & " AS xx_incassato," & _
                     " anagra.an_descr1 AS xx_conto, p1.tb_despaga AS xx_codpaga, p2.tb_despaga AS xx_codpaga2, tabvalu.tb_desvalu AS xx_desvalu" & _
                     FromDocumenti().Replace(" WHERE ", " LEFT JOIN anagra ON anagra.codditt = testmag.codditt AND anagra.an_conto = testmag.tm_conto" & _
                        " LEFT JOIN tabpaga p1 ON p1.tb_codpaga = testmag.tm_codpaga LEFT JOIN tabpaga p2 ON p2.tb_codpaga = testmag.tm_codpaga2" & _
                        " LEFT JOIN tabvalu ON tabvalu.tb_codvalu = testmag.tm_valuta WHERE ") & _
                     " AND testmag.tm_tipork IN (" & strTipork & ")"
            If bSoloScontrini Then strSQL &= " AND " & SCONTRINO
            strSQL &= " ORDER BY testmag.tm_tipork, testmag.tm_anno, testmag.tm_serie, testmag.tm_numdoc"
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strPc, lChiusura)
            dttOut.TableName = "DOC"
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' The cash movements of strPc of cause strCausale (blank: all) from dtDa/dOraDa to dtA/dOraA
    ''' (no end date: up to now), with the customer's name (xx_conto).
    ''' </summary>
    Public Overridable Function GetDettCassa(ByVal strDitta As String, ByVal strPc As String, ByVal strCausale As String,
                                             ByVal dtDa As Date, ByVal dOraDa As Decimal, ByVal dtA As Date, ByVal dOraA As Decimal, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            If dtA = Date.MinValue Then dtA = New Date(2099, 12, 31) : dOraA = 9999
            strSQL = "SELECT movcassa.*, anagra.an_descr1 AS xx_conto FROM movcassa" & _
                     " LEFT JOIN anagra ON anagra.codditt = movcassa.codditt AND anagra.an_conto = movcassa.mc_conto" & _
                     " WHERE movcassa.codditt = @p0 AND movcassa.mc_codrepc = @p1" & _
                     " AND (movcassa.mc_datmov > @p2 OR (movcassa.mc_datmov = @p2 AND movcassa.mc_oramovi >= @p3))" & _
                     " AND (movcassa.mc_datmov < @p4 OR (movcassa.mc_datmov = @p4 AND movcassa.mc_oramovi <= @p5))"
            If NTSCStr(strCausale).Trim <> "" Then strSQL &= " AND movcassa.mc_causale = @p6"
            strSQL &= " ORDER BY movcassa.mc_datmov, movcassa.mc_oramovi, movcassa.mc_progr"
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strPc, dtDa.Date, dOraDa, dtA.Date, dOraA, NTSCStr(strCausale))
            dttOut.TableName = "MOVCASSA"
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function
#End Region

#Region " Chiusura "
    ''' <summary>Inserts the row dtr into strTabella: the columns the table has, as its types, with the given overrides.</summary>
    Private Sub InserisciRiga(ByVal dbConn As DbConnection, ByVal strTabella As String, ByVal dtr As DataRow, ByVal dicFissi As Dictionary(Of String, Object))
        Dim dttStru As DataTable = OpenRecordsetParConn("SELECT * FROM " & strTabella & " WHERE 1 = 0", dbConn)
        Dim lstCol As New List(Of String)
        Dim lstVal As New List(Of Object)
        For Each dc As DataColumn In dttStru.Columns
            Dim strCol As String = dc.ColumnName.ToLower
            Dim oVal As Object = DBNull.Value
            If dicFissi.ContainsKey(strCol) Then
                oVal = dicFissi(strCol)
            ElseIf dtr IsNot Nothing AndAlso dtr.Table.Columns.Contains(strCol) Then
                oVal = dtr(strCol)
            Else
                Continue For
            End If
            If oVal Is Nothing OrElse IsDBNull(oVal) Then
                If dc.DataType Is GetType(String) Then oVal = "" Else If dc.DataType Is GetType(Date) Then Continue For Else oVal = 0
            End If
            lstCol.Add(strCol)
            lstVal.Add(If(dc.DataType Is GetType(String), CObj(NTSCStr(oVal)), If(dc.DataType Is GetType(Date), CObj(NTSCDate(oVal)), Convert.ChangeType(oVal, dc.DataType))))
        Next
        Dim strPar As New List(Of String)
        For i As Integer = 0 To lstCol.Count - 1
            strPar.Add("@p" & i)
        Next
        ExecuteParConn("INSERT INTO " & strTabella & " (" & String.Join(", ", lstCol) & ") VALUES (" & String.Join(", ", strPar) & ")", dbConn, lstVal.ToArray)
    End Sub

    ''' <summary>
    ''' Saves the closing of cash point strPc: its header (dttTesta, first row), its grid (dttChic),
    ''' its splits by document and VAT, under the next closing number, with series nSerie and the
    ''' period starting dtDa; then gives that number to the documents and cash movements of the
    ''' cash point not yet closed and adds the closing movement (mc_causale 'F'). lSerieChius
    ''' returns the number. All in one transaction.
    ''' </summary>
    Public Overridable Function SalvaChiusura(ByVal strDitta As String, ByVal strPc As String, ByVal dtDa As Date, ByVal dttTesta As DataTable,
                                              ByVal dttChic As DataTable, ByVal nSerie As Integer, ByRef lSerieChius As Integer,
                                              ByVal dttSpacPerDoc As DataTable, ByVal dttSpacPerIva As DataTable) As Boolean
        Dim dbConn As DbConnection = Nothing
        Dim strSQL As String = ""
        Try
            Dim dtOra As Date = Now
            Dim dOra As Decimal = dtOra.Hour * 100 + dtOra.Minute
            dbConn = ApriDB()
            ApriTrans(dbConn)

            strSQL = "SELECT COALESCE(MAX(cc_progr), 0) + 1 AS progr FROM rechiusc WHERE codditt = @p0"
            Dim lProgr As Integer = NTSCInt(OpenRecordsetParConn(strSQL, dbConn, strDitta).Rows(0)("progr"))

            strSQL = "INSERT INTO rechiusc"
            InserisciRiga(dbConn, "rechiusc", If(dttTesta IsNot Nothing AndAlso dttTesta.Rows.Count > 0, dttTesta.Rows(0), Nothing),
                          New Dictionary(Of String, Object) From {{"codditt", strDitta}, {"cc_progr", lProgr}, {"cc_codrepc", strPc},
                          {"cc_dachiu", dtOra.Date}, {"cc_orachiu", dOra}, {"cc_dataper", dtDa.Date}, {"cc_serie", nSerie}, {"cc_opnome", oApp.User.Nome}})

            strSQL = "INSERT INTO rechiuscd"
            Dim nRiga As Integer = 0
            For Each dtr As DataRow In dttChic.Rows
                If dtr.RowState = DataRowState.Deleted Then Continue For
                nRiga += 1
                InserisciRiga(dbConn, "rechiuscd", dtr, New Dictionary(Of String, Object) From {{"codditt", strDitta}, {"cd_progr", lProgr}, {"cd_riga", nRiga}})
            Next
            strSQL = "INSERT INTO rechiuscdoc"
            If dttSpacPerDoc IsNot Nothing Then
                Dim nOrdine As Integer = 0
                For Each dtr As DataRow In dttSpacPerDoc.Rows
                    If dtr.RowState = DataRowState.Deleted Then Continue For
                    nOrdine += 1
                    InserisciRiga(dbConn, "rechiuscdoc", dtr, New Dictionary(Of String, Object) From {{"codditt", strDitta}, {"cd_progr", lProgr}, {"cd_ordine", nOrdine}})
                Next
            End If
            strSQL = "INSERT INTO rechiusciva"
            If dttSpacPerIva IsNot Nothing Then
                For Each dtr As DataRow In dttSpacPerIva.Rows
                    If dtr.RowState <> DataRowState.Deleted Then InserisciRiga(dbConn, "rechiusciva", dtr, New Dictionary(Of String, Object) From {{"codditt", strDitta}, {"ci_progr", lProgr}})
                Next
            End If

            strSQL = "UPDATE testmagc SET tm_progchiu = @p0 WHERE codditt = @p1 AND tm_codrepc = @p2 AND COALESCE(tm_progchiu, 0) = 0"
            ExecuteParConn(strSQL, dbConn, lProgr, strDitta, strPc)
            strSQL = "UPDATE movcassa SET mc_idchiusura = @p0 WHERE codditt = @p1 AND mc_codrepc = @p2 AND COALESCE(mc_idchiusura, 0) = 0"
            ExecuteParConn(strSQL, dbConn, lProgr, strDitta, strPc)
            strSQL = "INSERT INTO movcassa (codditt, mc_progr, mc_codrepc, mc_datmov, mc_oramovi, mc_causale, mc_importo, mc_opnome, mc_idchiusura, mc_datapertura)" & _
                     " SELECT @p0, (SELECT COALESCE(MAX(mc_progr), 0) + 1 FROM movcassa WHERE codditt = @p0), @p1, @p2, @p3, 'F', 0, @p4, @p5," & _
                     " COALESCE((SELECT MIN(mc_datmov) FROM movcassa WHERE codditt = @p0 AND mc_codrepc = @p1 AND mc_idchiusura = @p5 AND mc_causale = 'V'), @p6)"
            ExecuteParConn(strSQL, dbConn, strDitta, strPc, dtOra.Date, dOra, oApp.User.Nome, lProgr, dtDa.Date)

            ChiudiTrans()
            dbConn.Close()
            lSerieChius = lProgr
            Return True
        Catch ex As Exception
            If IsInTrans Then AnnullaTrans()
            If dbConn IsNot Nothing Then dbConn.Close()
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Closing lProgr as saved: its grid (dttOut, codditt, cd_progr, cd_riga, cd_causale then the
    ''' amounts, by row), its header (dttTesta), its splits by document and VAT.
    ''' </summary>
    Public Overridable Function ApriChiusura(ByVal strDitta As String, ByVal lProgr As Integer, ByRef dttOut As DataTable, ByRef dttTesta As DataTable,
                                             ByRef dttSpacPerDoc As DataTable, ByRef dttSpacPerIva As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT codditt, cd_progr, cd_riga, cd_causale, cd_contanti, cd_assegni, cd_cartecredito, cd_bancomat, cd_finanziamento, cd_altro," & _
                     " cd_buonipasto, cd_tessera, cd_contnoval, cd_contval1, cd_contval2, cd_contval3, cd_contval4, cd_contval5, cd_totale" & _
                     " FROM rechiuscd WHERE codditt = @p0 AND cd_progr = @p1 ORDER BY cd_riga"
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lProgr)
            dttOut.TableName = "RECHIUSCD"
            strSQL = "SELECT * FROM rechiusc WHERE codditt = @p0 AND cc_progr = @p1"
            dttTesta = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lProgr)
            dttTesta.TableName = "RECHIUSC"
            strSQL = "SELECT cd_tipork, cd_totdoc, cd_valdoc, cd_valsco, cd_incdoc, cd_incsco, cd_noincdoc, cd_noincsco FROM rechiuscdoc" & _
                     " WHERE codditt = @p0 AND cd_progr = @p1 ORDER BY cd_ordine"
            dttSpacPerDoc = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lProgr)
            dttSpacPerDoc.TableName = "RECHIUSCDOC"
            strSQL = "SELECT rechiusciva.ci_codiva, CASE WHEN rechiusciva.ci_codiva = 0 THEN @p2 ELSE tabciva.tb_desciva END AS xx_desiva," & _
                     " ci_impdoc, ci_ivadoc, ci_totdoc, ci_impsco, ci_ivasco, ci_totsco FROM rechiusciva" & _
                     " LEFT JOIN tabciva ON tabciva.tb_codciva = rechiusciva.ci_codiva" & _
                     " WHERE rechiusciva.codditt = @p0 AND ci_progr = @p1 ORDER BY CASE WHEN rechiusciva.ci_codiva = 0 THEN 1 ELSE 0 END, rechiusciva.ci_codiva"
            dttSpacPerIva = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lProgr, oApp.Tr(Me, 130269204536669640, "Totale"))
            dttSpacPerIva.TableName = "RECHIUSCIVA"
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>The closing of strPc before lProgr (cc_dachiu, cc_orachiu: where lProgr's period starts).</summary>
    Public Overridable Function GetDataChiusuraPrecedente(ByVal strDitta As String, ByVal lProgr As Integer, ByVal strPc As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT TOP 1 cc_progr, cc_dachiu, cc_orachiu FROM rechiusc WHERE codditt = @p0 AND cc_codrepc = @p1 AND cc_progr < @p2 ORDER BY cc_progr DESC"
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, NTSCStr(strPc), lProgr)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>Deletes the orders (recomande) still pending on cash point strPc.</summary>
    Public Overridable Function CancellaComande(ByVal strDitta As String, ByVal strPc As String) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "DELETE FROM recomande WHERE codditt = @p0 AND rc_codrepc = @p1"
            ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, NTSCStr(strPc))
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function
#End Region

#Region " Corrispettivi "
    ''' <summary>
    ''' The takings of closing lChiusura of strPc, documents of the types strTipork (a quoted SQL
    ''' list), into the work tables of the print: by VAT code into ttcastiva (instance
    ''' lInstCastiva) and by the cash account of the means of payment (tabpaga tb_concassp) into
    ''' tsaldi (instance lInstSaldi).
    ''' </summary>
    Public Overridable Function RegistrazioneCorrispettivi(ByVal strDitta As String, ByVal lInstCastiva As Integer, ByVal lInstSaldi As Integer,
                                                           ByVal strPc As String, ByVal strTipork As String, ByVal lChiusura As Integer) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "INSERT INTO ttcastiva (codditt, instid, cv_codiva, cv_desciva, cv_imponib, cv_imposta, cv_totale)" & _
                     " SELECT @p0, @p3, c.xx_codiva, MAX(tabciva.tb_desciva), SUM(c.xx_imponib), SUM(c.xx_imposta), SUM(c.xx_imponib + c.xx_imposta)" & _
                     " FROM (" & SelCastelletto(strTipork) & ") c LEFT JOIN tabciva ON tabciva.tb_codciva = c.xx_codiva GROUP BY c.xx_codiva"
            ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, NTSCStr(strPc), lChiusura, lInstCastiva)
            Dim strPag As String = ""
            For n As Integer = 1 To 2
                If n > 1 Then strPag &= " UNION ALL "
                Dim strSuff As String = If(n = 1, "", "2")
                strPag &= "SELECT testmag.tm_codpaga" & strSuff & " AS xx_codpaga, COALESCE(testmag.tm_pagato" & strSuff & ", 0)" & _
                          If(n = 1, " - COALESCE(testmag.tm_resto, 0)", "") & " AS xx_importo" & FromDocumenti() & " AND testmag.tm_tipork IN (" & strTipork & ")"
            Next
            strSQL = "INSERT INTO tsaldi (codditt, instid, sa_sotcon, sa_descr, sa_tipo, sa_saldo, sa_mastro, sa_dessez)" & _
                     " SELECT @p0, @p3, COALESCE(tabpaga.tb_concassp, 0), MAX(COALESCE(tabpaga.tb_despaga, '')), 'C', SUM(p.xx_importo), 0, ' '" & _
                     " FROM (" & strPag & ") p LEFT JOIN tabpaga ON tabpaga.tb_codpaga = p.xx_codpaga" & _
                     " WHERE p.xx_importo <> 0 GROUP BY COALESCE(tabpaga.tb_concassp, 0)"
            ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, NTSCStr(strPc), lChiusura, lInstSaldi)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>Empties the two work-table instances of RegistrazioneCorrispettivi.</summary>
    Public Overridable Function SvuotaTabelle(ByVal lInstCastiva As Integer, ByVal lInstSaldi As Integer) As Boolean
        ResetTblInstId("TTCASTIVA", False, lInstCastiva)
        ResetTblInstId("TSALDI", False, lInstSaldi)
        Return True
    End Function

    ''' <summary>
    ''' The takings of the receipts (tm_tipork 'C') of closing lChiusura of strPc dated from dtDa, by
    ''' means of payment as the closing's print reads them (xx_tipo the ECR type of the payment,
    ''' tabpaga.tb_tipincecr, blank as cash; xx_importo paid less change, plus the second payment).
    ''' </summary>
    Public Overridable Function GetTotaleCorrispettivi(ByVal strDitta As String, ByVal strPc As String, ByVal dtDa As Date, ByVal lChiusura As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT COALESCE(NULLIF(TRIM(tabpaga.tb_tipincecr), ''), 'C') AS xx_tipo, SUM(p.xx_importo) AS xx_importo FROM (" & _
                     "SELECT testmag.tm_codpaga AS xx_codpaga, COALESCE(testmag.tm_pagato, 0) - COALESCE(testmag.tm_resto, 0) AS xx_importo" & FromDocumenti() & _
                     " AND testmag.tm_tipork = 'C' AND testmag.tm_datdoc >= @p3 UNION ALL SELECT testmag.tm_codpaga2, COALESCE(testmag.tm_pagato2, 0)" & FromDocumenti() & _
                     " AND testmag.tm_tipork = 'C' AND testmag.tm_datdoc >= @p3) p LEFT JOIN tabpaga ON tabpaga.tb_codpaga = p.xx_codpaga" & _
                     " GROUP BY COALESCE(NULLIF(TRIM(tabpaga.tb_tipincecr), ''), 'C')"
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, NTSCStr(strPc), lChiusura, dtDa.Date)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function
#End Region

#Region " Ricerca "
    ''' <summary>
    ''' The closings, latest first: with no filter those of strPc; dttIn's first row filters by date
    ''' (DaData, AData), this cash point (QuestoPC) and the current operator (OperatCorrente).
    ''' </summary>
    Public Overridable Function Cerca(ByVal strDitta As String, ByVal strPc As String, ByVal dttIn As DataTable, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            Dim lstVal As New List(Of Object) From {strDitta}
            strSQL = "SELECT rechiusc.*, tabrepc.tb_desrepc AS xx_codrepc FROM rechiusc" & _
                     " LEFT JOIN tabrepc ON tabrepc.codditt = rechiusc.codditt AND tabrepc.tb_codrepc = rechiusc.cc_codrepc WHERE rechiusc.codditt = @p0"
            If dttIn Is Nothing OrElse dttIn.Rows.Count = 0 Then
                lstVal.Add(NTSCStr(strPc)) : strSQL &= " AND rechiusc.cc_codrepc = @p1"
            Else
                With dttIn.Rows(0)
                    If dttIn.Columns.Contains("DaData") AndAlso NTSCStr(.Item("DaData")).Trim <> "" Then
                        strSQL &= " AND rechiusc.cc_dachiu >= @p" & lstVal.Count : lstVal.Add(NTSCDate(.Item("DaData")).Date)
                    End If
                    If dttIn.Columns.Contains("AData") AndAlso NTSCStr(.Item("AData")).Trim <> "" Then
                        strSQL &= " AND rechiusc.cc_dachiu <= @p" & lstVal.Count : lstVal.Add(NTSCDate(.Item("AData")).Date)
                    End If
                    If dttIn.Columns.Contains("QuestoPC") AndAlso CBool(IIf(NTSCStr(.Item("QuestoPC")) = "", False, .Item("QuestoPC"))) Then
                        strSQL &= " AND rechiusc.cc_codrepc = @p" & lstVal.Count : lstVal.Add(NTSCStr(strPc))
                    End If
                    If dttIn.Columns.Contains("OperatCorrente") AndAlso CBool(IIf(NTSCStr(.Item("OperatCorrente")) = "", False, .Item("OperatCorrente"))) Then
                        strSQL &= " AND rechiusc.cc_opnome = @p" & lstVal.Count : lstVal.Add(oApp.User.Nome)
                    End If
                End With
            End If
            strSQL &= " ORDER BY rechiusc.cc_progr DESC"
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, lstVal.ToArray)
            dttOut.TableName = "RECHIUSC"
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>The opening movement (mc_causale 'V') of strPc that closing lProgr took (mc_datmov, mc_oramovi).</summary>
    Public Overridable Function CercaApertura(ByVal strDitta As String, ByVal lProgr As Integer, ByVal strPc As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT mc_datmov, mc_oramovi FROM movcassa WHERE codditt = @p0 AND mc_codrepc = @p1 AND mc_idchiusura = @p2 AND mc_causale = 'V'" & _
                     " ORDER BY mc_datmov, mc_oramovi"
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, NTSCStr(strPc), lProgr)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function
#End Region
End Class
