''' <summary>
''' The data of the retail customer screen (098 FRMRECLIE, library BDRECLIE): the customer's
''' account (ANAGRA) with its other addresses (DESTDIV), the company's chart of accounts and the
''' ledgers (mastri) a new customer goes under, and the loyalty cards that lead to a customer. No
''' file of the program held it: written from what CLERECLIE (481) asks.
''' </summary>
Public Class CLDRECLIE
    Inherits CLDRECORE

    ''' <summary>The company's chart of accounts (tb_azcodpcon), its structure (tb_struttura) and whether new codes are proposed (tb_flriccf).</summary>
    Public Overridable Function LeggiDatiAzienda(ByVal strDitta As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT tabanaz.codditt, tabanaz.tb_azcodpcon, tabanaz.tb_flriccf, tabpcon.tb_struttura" & _
                     " FROM tabanaz LEFT JOIN tabpcon ON tabanaz.tb_azcodpcon = tabpcon.tb_codpcon" & _
                     " WHERE tabanaz.codditt = @p0"
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta)
            Return dttOut.Rows.Count > 0
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>The account nConto (ANAGRA: one row, or none) and its other addresses (DESTDIV) in dsOut.</summary>
    Public Overridable Function ApriAnagra(ByVal strDitta As String, ByVal nConto As Integer, ByRef dsOut As DataSet) As Boolean
        Dim strSQL As String = ""
        Try
            dsOut = New DataSet
            strSQL = "SELECT * FROM anagra WHERE codditt = @p0 AND an_conto = @p1"
            Dim dttAnagra As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, nConto)
            dttAnagra.TableName = "ANAGRA"
            dsOut.Tables.Add(dttAnagra)
            strSQL = "SELECT * FROM destdiv WHERE codditt = @p0 AND dd_conto = @p1 ORDER BY dd_coddest"
            Dim dttDest As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, nConto)
            dttDest.TableName = "DESTDIV"
            dsOut.Tables.Add(dttDest)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>The ledger nMastro of the chart strCodPcon (TABMAST), in dttOut.</summary>
    Public Overridable Function LeggiMastro(ByVal strCodPcon As String, ByVal nMastro As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT * FROM tabmast WHERE tb_codpcon = @p0 AND tb_codmast = @p1"
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strCodPcon, nMastro)
            Return dttOut.Rows.Count > 0
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>The highest account of the company between lDa and lA (0 when there is none).</summary>
    Public Overridable Function UltimoConto(ByVal strDitta As String, ByVal lDa As Integer, ByVal lA As Integer) As Integer
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT MAX(an_conto) AS maxconto FROM anagra WHERE codditt = @p0 AND an_conto BETWEEN @p1 AND @p2"
            Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lDa, lA)
            If dtt.Rows.Count = 0 Then Return 0
            Return NTSCInt(dtt.Rows(0)("maxconto"))
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>The loyalty card (REFITES) whose barcode is strCodice or, for a number, whose code is it.</summary>
    Public Overridable Function CercaTessera(ByVal strDitta As String, ByVal strCodice As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            Dim lCodice As Integer = -1
            If IsNumeric(strCodice) AndAlso NTSCDec(strCodice) > 0 AndAlso NTSCDec(strCodice) <= Integer.MaxValue Then lCodice = NTSCInt(strCodice)
            strSQL = "SELECT * FROM refites WHERE codditt = @p0 AND (ret_barcode = @p1 OR ret_codtes = @p2) ORDER BY ret_codtes"
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, NTSCStr(strCodice).Trim, lCodice)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>The promotions (TABREPR) linked (RELINKPT) to the types of the customer's cards valid on dtData, one row per card and promotion.</summary>
    Public Overridable Function LeggiPromozioni(ByVal strDitta As String, ByVal nConto As Integer, ByVal dtData As Date, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT refites.ret_codtes, refites.ret_codrett, tabrett.tb_desrett, tabrepr.tb_codrepr, tabrepr.tb_desrepr," & _
                     " tabrepr.tb_tipopr, tabrepr.tb_datini, tabrepr.tb_datfin, relinkpt.rel_abilitato" & _
                     " FROM refites INNER JOIN relinkpt ON relinkpt.codditt = refites.codditt AND relinkpt.rel_codrett = refites.ret_codrett" & _
                     " INNER JOIN tabrepr ON tabrepr.codditt = relinkpt.codditt AND tabrepr.tb_codrepr = relinkpt.rel_codrepr" & _
                     " LEFT JOIN tabrett ON tabrett.codditt = refites.codditt AND tabrett.tb_codrett = refites.ret_codrett" & _
                     " WHERE refites.codditt = @p0 AND refites.ret_conto = @p1" & _
                     " AND (refites.ret_dtiniz IS NULL OR refites.ret_dtiniz <= @p2) AND (refites.ret_dtscad IS NULL OR refites.ret_dtscad >= @p2)" & _
                     " ORDER BY refites.ret_codtes, relinkpt.rel_prior, tabrepr.tb_codrepr"
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, nConto, dtData.Date)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Writes the account (ANAGRA's added or changed row) and, with bRiscriviDestdiv, replaces the
    ''' account's other addresses with the rows of DESTDIV; one transaction.
    ''' </summary>
    Public Overridable Function SalvaAnagra(ByVal strDitta As String, ByVal nConto As Integer, ByRef dsAnagra As DataSet, ByVal bRiscriviDestdiv As Boolean) As Boolean
        Dim dbConn As System.Data.Common.DbConnection = Nothing
        Dim strSQL As String = ""
        Try
            dbConn = ApriDB(CLE__APP.DBTIPO.DBAZI)
            ApriTrans(dbConn)
            strSQL = "anagra"
            Dim dttAnagra As DataTable = dsAnagra.Tables("ANAGRA")
            For Each dtr As DataRow In dttAnagra.Rows
                ' An existing account is updated by its key (not on every column's old value, which
                ' the numeric and date columns don't give back alike).
                If dtr.RowState = DataRowState.Modified Then
                    Dim lstVal As New List(Of Object) From {strDitta, NTSCInt(dtr("an_conto"))}
                    strSQL = "UPDATE anagra SET " & GetQueryUpdatePar(dttAnagra, dtr, "an_", lstVal, "an_conto") & " WHERE codditt = @p0 AND an_conto = @p1"
                    ExecuteParConn(strSQL, dbConn, lstVal.ToArray)
                    dtr.AcceptChanges()
                End If
            Next
            strSQL = "anagra"
            ScriviTabellaSemplice(strDitta, "anagra", dttAnagra, "", "", "", dbConn)
            If bRiscriviDestdiv Then
                strSQL = "DELETE FROM destdiv WHERE codditt = @p0 AND dd_conto = @p1"
                ExecuteParConn(strSQL, dbConn, strDitta, nConto)
                Dim dttDest As DataTable = dsAnagra.Tables("DESTDIV")
                ' The old rows are gone already: the deleted ones are dropped, the others inserted.
                For Each dtr As DataRow In dttDest.Select("", "", DataViewRowState.Deleted)
                    dtr.AcceptChanges()
                Next
                For Each dtr As DataRow In dttDest.Rows
                    dtr("codditt") = strDitta
                    dtr("dd_conto") = nConto
                    If dtr.RowState <> DataRowState.Added Then
                        dtr.AcceptChanges()
                        dtr.SetAdded()
                    End If
                Next
                strSQL = "destdiv"
                ScriviTabellaSemplice(strDitta, "destdiv", dttDest, "", "", "", dbConn)
            End If
            ChiudiTrans()
            dbConn.Close()
            Return True
        Catch ex As Exception
            If IsInTrans Then AnnullaTrans()
            If dbConn IsNot Nothing Then dbConn.Close()
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

End Class
