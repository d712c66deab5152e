''' <summary>
''' The retail settings ("personalizzazioni", table `repers`: re_tipo the setting, re_valnum its
''' value, as 141's IsClientePrivato reads RetailClieGenerico): permissions such as ClieCreaAnagra
''' (-1 yes, 0 no) and defaults such as ClieDefMastro. A row of the operator (re_opnome) comes
''' before the company's row for every operator (blank re_opnome).
''' </summary>
Partial Public Class CLDRECORE

    ''' <summary>The value of the setting strNome for strOpnome as column "val" of dttOut (one row, or none).</summary>
    Public Overridable Function LeggiPers(ByVal strDitta As String, ByVal strOpnome As String, ByVal strNome As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT TOP 1 CAST(re_valnum AS INTEGER) AS val FROM repers" & _
                     " WHERE codditt = @p0 AND re_tipo = @p1 AND (re_opnome = @p2 OR COALESCE(re_opnome, '') = '')" & _
                     " ORDER BY COALESCE(re_opnome, '') DESC"
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strNome, strOpnome)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

End Class
