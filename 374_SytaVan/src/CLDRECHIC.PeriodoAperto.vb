''' <summary>
''' What the closing screen (149 FRMRECHIC) reads for a new closing through CLERECHIC.GeneraDataTable:
''' the open period of a cash point (documents and cash movements not yet closed, tm_progchiu /
''' mc_idchiusura 0) by means of payment, and what the previous closing left in the till.
''' The means of payment of a document is the ECR type of its payment (tabpaga.tb_tipincecr: C cash,
''' A cheques, V credit cards, B debit cards, F financing, P meal vouchers, T card, Z other; undefined
''' counts as cash), of a movement its mc_tipincecr; a second payment in a foreign currency
''' (tm_pagato2valu, amount tm_pagato2v) counts as that currency's cash.
''' </summary>
Partial Public Class CLDRECHIC

    ''' <summary>An empty closing header (rechiusc) to fill.</summary>
    Public Overridable Function GetTestaChiusura(ByVal strDitta As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT * FROM rechiusc WHERE codditt = @p0 AND 1 = 0"
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta)
            dttOut.TableName = "RECHIUSC"
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>The total row (cd_causale 'T') of the last closing of strPc, what was left in the till, with that closing's currencies (cc_codvaluta1-5).</summary>
    Public Overridable Function GetSaldoPrecedente(ByVal strDitta As String, ByVal strPc As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT rechiuscd.*, rechiusc.cc_codvaluta1, rechiusc.cc_codvaluta2, rechiusc.cc_codvaluta3, rechiusc.cc_codvaluta4, rechiusc.cc_codvaluta5" & _
                     " FROM rechiuscd INNER JOIN rechiusc ON rechiusc.codditt = rechiuscd.codditt AND rechiusc.cc_progr = rechiuscd.cd_progr" & _
                     " WHERE rechiuscd.codditt = @p0 AND rechiuscd.cd_causale = 'T'" & _
                     " AND rechiuscd.cd_progr = (SELECT MAX(cc_progr) FROM rechiusc WHERE codditt = @p0 AND cc_codrepc = @p1)"
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, NTSCStr(strPc))
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' What the open documents of strPc of the types strTipork (a quoted SQL list) collected, by means
    ''' of payment: xx_tipo (the ECR type), xx_importo (the first payment less the change, plus the
    ''' second one when it is in the local currency).
    ''' </summary>
    Public Overridable Function GetIncassiDocumenti(ByVal strDitta As String, ByVal strPc As String, ByVal strTipork As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT COALESCE(NULLIF(TRIM(tabpaga.tb_tipincecr), ''), 'C') AS xx_tipo, SUM(p.xx_importo) AS xx_importo FROM (" & _
                     "SELECT testmag.tm_codpaga AS xx_codpaga, COALESCE(testmag.tm_pagato, 0) - COALESCE(testmag.tm_resto, 0) AS xx_importo" & _
                     FromDocumenti() & " AND testmag.tm_tipork IN (" & strTipork & ")" & _
                     " UNION ALL SELECT testmag.tm_codpaga2 AS xx_codpaga, COALESCE(testmag.tm_pagato2, 0) AS xx_importo" & _
                     FromDocumenti() & " AND testmag.tm_tipork IN (" & strTipork & ") AND COALESCE(testmag.tm_pagato2valu, 0) = 0" & _
                     ") p LEFT JOIN tabpaga ON tabpaga.tb_codpaga = p.xx_codpaga" & _
                     " GROUP BY COALESCE(NULLIF(TRIM(tabpaga.tb_tipincecr), ''), 'C')"
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, NTSCStr(strPc), 0)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>The foreign cash of the open documents of strPc of the types strTipork: xx_tipo the currency, xx_importo the amount in it.</summary>
    Public Overridable Function GetIncassiValuta(ByVal strDitta As String, ByVal strPc As String, ByVal strTipork As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT testmag.tm_pagato2valu AS xx_tipo, SUM(COALESCE(testmag.tm_pagato2v, 0)) AS xx_importo" & _
                     FromDocumenti() & " AND testmag.tm_tipork IN (" & strTipork & ") AND COALESCE(testmag.tm_pagato2valu, 0) <> 0" & _
                     " GROUP BY testmag.tm_pagato2valu ORDER BY testmag.tm_pagato2valu"
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, NTSCStr(strPc), 0)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>The open cash movements of strPc by cause and means of payment: mc_causale, xx_tipo, xx_importo.</summary>
    Public Overridable Function GetMovimentiAperti(ByVal strDitta As String, ByVal strPc As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT mc_causale, COALESCE(NULLIF(TRIM(mc_tipincecr), ''), 'C') AS xx_tipo, SUM(COALESCE(mc_importo, 0)) AS xx_importo" & _
                     " FROM movcassa WHERE codditt = @p0 AND mc_codrepc = @p1 AND COALESCE(mc_idchiusura, 0) = 0" & _
                     " GROUP BY mc_causale, COALESCE(NULLIF(TRIM(mc_tipincecr), ''), 'C') ORDER BY mc_causale"
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, NTSCStr(strPc))
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function
End Class
