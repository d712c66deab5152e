Imports SytaVan.CLN__STD

Partial Public Class CLDMGDOCU
    ''' <summary>
    ''' The production cycles of an article for 176 FRMDBSECL, in table CICLI: each cycle code (cicli.dd_coddb) with its
    ''' number of phases and the description of the article of that code. An article's cycles are those of its bill's code
    ''' (ar_coddb, else the article itself) and those whose phases' article filter (dd_filtart) takes the article.
    ''' </summary>
    Public Overridable Function GetDataSecl(ByVal strDitta As String, ByVal strCodart As String, ByRef ds As DataSet) As Boolean
        Dim StrSql As String = ""
        Try
            StrSql = "SELECT cicli.dd_coddb, MIN(artico.ar_descr) AS xx_descr, COUNT(*) AS xx_fasi FROM cicli" &
                     " LEFT JOIN artico ON artico.codditt = cicli.codditt AND artico.ar_codart = cicli.dd_coddb" &
                     " WHERE cicli.codditt = @p0 AND (cicli.dd_coddb = @p1" &
                     " OR cicli.dd_coddb IN (SELECT ar_coddb FROM artico WHERE codditt = @p0 AND ar_codart = @p1)" &
                     " OR (RTRIM(COALESCE(cicli.dd_filtart, '')) <> '' AND @p1 LIKE RTRIM(cicli.dd_filtart)))" &
                     " GROUP BY cicli.dd_coddb ORDER BY cicli.dd_coddb"
            ds = New DataSet
            Dim dtt As DataTable = OpenRecordsetPar(StrSql, DBTIPO.DBAZI, strDitta, NTSCStr(strCodart).Trim)
            dtt.TableName = "CICLI"
            ds.Tables.Add(dtt)
            GetDataSecl = True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, StrSql, oApp.InfoError, ""))
        End Try
    End Function

    ''' <summary>
    ''' The variants of a sizes-and-colours article for 176 FRMMGDERO: in TABTAGL the size table of the article
    ''' (ar_codtagl, the sizes' captions tb_dest01-24), in ARTICO the articles whose root (ar_codroot) it is.
    ''' </summary>
    Public Overridable Function GetDataDero(ByVal strDitta As String, ByVal strCodroot As String, ByRef ds As DataSet) As Boolean
        Dim StrSql As String = ""
        Try
            ds = New DataSet
            StrSql = "SELECT tabtagl.* FROM tabtagl INNER JOIN artico ON artico.codditt = tabtagl.codditt AND artico.ar_codtagl = tabtagl.tb_codtagl" &
                     " WHERE artico.codditt = @p0 AND artico.ar_codart = @p1"
            Dim dtt As DataTable = OpenRecordsetPar(StrSql, DBTIPO.DBAZI, strDitta, strCodroot)
            dtt.TableName = "TABTAGL"
            ds.Tables.Add(dtt)
            StrSql = "SELECT ar_codart, ar_descr FROM artico WHERE codditt = @p0 AND ar_codroot = @p1 AND ar_codart <> @p1 ORDER BY ar_codart"
            dtt = OpenRecordsetPar(StrSql, DBTIPO.DBAZI, strDitta, strCodroot)
            dtt.TableName = "ARTICO"
            ds.Tables.Add(dtt)
            GetDataDero = True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, StrSql, oApp.InfoError, ""))
        End Try
    End Function
End Class
