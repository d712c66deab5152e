Imports SytaVan.CLN__STD

''' <summary>
''' Data access for the stock movement reasons (TABCAUM), under CLEMGCAUM (112): reads the
''' company's reasons with the descriptions of the codes they link to, and tells whether a reason
''' is already used by stock movements. Writing and code checks are CLD__BASE's.
''' </summary>
Public Class CLDMGCAUM
    Inherits CLD__BASE

    ''' <summary>
    ''' Fills dsOut with the reasons of strDitta, ordered by code, in a table named TABCAUM; xx_descaum
    ''' holds the description of the secondary reason (tb_causec), xx_codcacalv and xx_codcacadd
    ''' those of the two cost accounting reasons (tabcaca).
    ''' </summary>
    Public Overridable Function GetData(ByVal strDitta As String, ByRef dsOut As DataSet) As Boolean
        Try
            Dim dtt As DataTable = OpenRecordsetPar("SELECT tabcaum.*, caum2.tb_descaum AS xx_descaum, caca1.tb_descaca AS xx_codcacalv, caca2.tb_descaca AS xx_codcacadd" & _
                " FROM tabcaum" & _
                " LEFT JOIN tabcaum caum2 ON caum2.codditt = tabcaum.codditt AND caum2.tb_codcaum = tabcaum.tb_causec" & _
                " LEFT JOIN tabcaca caca1 ON caca1.codditt = tabcaum.codditt AND caca1.tb_codcaca = tabcaum.tb_codcacalv" & _
                " LEFT JOIN tabcaca caca2 ON caca2.codditt = tabcaum.codditt AND caca2.tb_codcaca = tabcaum.tb_codcacadd" & _
                " WHERE tabcaum.codditt = @p0 ORDER BY tabcaum.tb_codcaum", CLE__APP.DBTIPO.DBAZI, strDitta)
            dtt.TableName = "TABCAUM"
            dsOut = New DataSet
            dsOut.Tables.Add(dtt)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>True when a stock movement (movmag) or a production movement (movprb) of strDitta uses the reason nCodcaum.</summary>
    Public Overridable Function CausaleMovimentata(ByVal strDitta As String, ByVal nCodcaum As Integer) As Boolean
        Try
            Dim dtt As DataTable = OpenRecordsetPar("SELECT 1 FROM movmag WHERE codditt = @p0 AND mm_causale = @p1" & _
                " UNION ALL SELECT 1 FROM movprb WHERE codditt = @p0 AND mm_causale = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, nCodcaum)
            Return dtt.Rows.Count > 0
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

End Class
