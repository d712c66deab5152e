''' <summary>
''' What CLERECORE (373) reads for every retail entity: the cash point (TABREPC) that a computer
''' stands in for, and the open cash-register period (the opening movement in movcassa).
''' </summary>
Partial Public Class CLDRECORE

    ''' <summary>
    ''' The cash points whose real computer (tb_nomepc) is strNomePc and whose code differs from it:
    ''' the cash point that the computer impersonates.
    ''' </summary>
    Public Overridable Function GetPuntoCassaImpersonato(ByVal strDitta As String, ByVal strNomePc As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT * FROM tabrepc WHERE codditt = @p0 AND tb_nomepc = @p1 AND tb_codrepc <> @p1 ORDER BY tb_codrepc"
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strNomePc)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' The opening movement (mc_causale 'V') of cash point strPc not yet taken by a closing
    ''' (mc_idchiusura 0), the latest first.
    ''' </summary>
    Public Overridable Function GetAperturaCassa(ByVal strDitta As String, ByVal strPc As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT * FROM movcassa WHERE codditt = @p0 AND mc_codrepc = @p1 AND mc_causale = 'V'" & _
                     " AND COALESCE(mc_idchiusura, 0) = 0 ORDER BY mc_datmov DESC, mc_oramovi DESC"
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strPc)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function
End Class
