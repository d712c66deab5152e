''' <summary>
''' The retail settings ("personalizzazioni", table `repers`: re_tipo the setting, re_valnum its
''' value, as 141's IsClientePrivato reads RetailClieGenerico): permissions such as ClieCreaAnagra
''' (-1 yes, 0 no), defaults such as ClieDefMastro, text values (re_valstr) and lists, a row each
''' (re_riga), such as RetailDocAbilitati. A row of the operator (re_opnome) comes
''' before the company's row for every operator (blank re_opnome).
''' </summary>
Partial Public Class CLDRECORE

    ''' <summary>The value of the setting strNome for strOpnome as column "val" of dttOut (one row, a row each for a list such as RetailDocAbilitati, or none).</summary>
    Public Overridable Function LeggiPers(ByVal strDitta As String, ByVal strOpnome As String, ByVal strNome As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT COALESCE(NULLIF(re_valstr, ''), CAST(CAST(re_valnum AS INTEGER) AS VARCHAR(20))) AS val, COALESCE(re_opnome, '') AS xx_opnome FROM repers" & _
                     " WHERE codditt = @p0 AND re_tipo = @p1 AND (re_opnome = @p2 OR COALESCE(re_opnome, '') = '')" & _
                     " ORDER BY COALESCE(re_opnome, '') DESC, re_riga"
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strNome, strOpnome)
            ' The operator's rows, when there are, stand for the company's.
            For i As Integer = dttOut.Rows.Count - 1 To 1 Step -1
                If CLN__STD.NTSCStr(dttOut.Rows(i)!xx_opnome) <> CLN__STD.NTSCStr(dttOut.Rows(0)!xx_opnome) Then dttOut.Rows.RemoveAt(i)
            Next
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

End Class
