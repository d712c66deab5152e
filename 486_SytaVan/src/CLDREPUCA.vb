Imports System.Data.Common

''' <summary>
''' The data of the cash points (library BDREPUCA), for CLEREPUCA (485) and its screen FRMREPUCA
''' (206): the cash points of the company (tabrepc: tb_codrepc the computer or terminal session
''' that works as the till, tb_nomepc the real computer, its department tabrere, cash register
''' device tabreec and POS terminal tabcpos), the departments of a plant, whether a cash point has
''' been used (documents, cash movements, closings), and the payment methods enabled on a cash point
''' with the account that takes their takings (repcpaga). No file defined it; written from what
''' the entity calls.
''' </summary>
Public Class CLDREPUCA
    Inherits CLDRECORE

    ''' <summary>The cash points of strDitta into table TABREPC of dsOut, with the descriptions of department, register and POS.</summary>
    Public Overridable Function ApriPuntiCassa(ByVal strDitta As String, ByRef dsOut As DataSet) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT tabrepc.*, COALESCE(tabrere.tb_desrere, '') AS xx_codrere, COALESCE(tabreec.tb_desreec, '') AS xx_codreec," & _
                     " COALESCE(tabcpos.tb_descpos, '') AS xx_codcpos FROM tabrepc" & _
                     " LEFT JOIN tabrere ON tabrere.codditt = tabrepc.codditt AND tabrere.tb_codrere = tabrepc.tb_codrere" & _
                     " LEFT JOIN tabreec ON tabreec.codditt = tabrepc.codditt AND tabreec.tb_codreec = tabrepc.tb_codreec" & _
                     " LEFT JOIN tabcpos ON tabcpos.codditt = tabrepc.codditt AND tabcpos.tb_codcpos = tabrepc.tb_codcpos" & _
                     " WHERE tabrepc.codditt = @p0 ORDER BY tabrepc.tb_codrepc"
            Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta)
            dtt.TableName = "TABREPC"
            dsOut = New DataSet
            dsOut.Tables.Add(dtt)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>The departments (tabrere) of plant nCodstab.</summary>
    Public Overridable Function GetRepaDaStab(ByVal strDitta As String, ByVal nCodstab As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT tb_codrere, tb_desrere FROM tabrere WHERE codditt = @p0 AND tb_codstab = @p1 ORDER BY tb_codrere"
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, nCodstab)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>How many documents, cash movements and closings name cash point strCodrepc.</summary>
    Public Overridable Function ContaUtilizzi(ByVal strDitta As String, ByVal strCodrepc As String) As Integer
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT (SELECT COUNT(*) FROM testmagc WHERE codditt = @p0 AND tm_codrepc = @p1)" & _
                     " + (SELECT COUNT(*) FROM movcassa WHERE codditt = @p0 AND mc_codrepc = @p1)" & _
                     " + (SELECT COUNT(*) FROM rechiusc WHERE codditt = @p0 AND cc_codrepc = @p1) AS xx_usi"
            Return NTSCInt(OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strCodrepc).Rows(0)!xx_usi)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>The payment methods of cash point strCodrepc (repcpaga) with the descriptions of the payment and of the account.</summary>
    Public Overridable Function ApriFilp(ByVal strDitta As String, ByVal strCodrepc As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT repcpaga.codditt, repcpaga.pp_codrepc, repcpaga.pp_codpaga, COALESCE(tabpaga.tb_despaga, '') AS xx_codpaga," & _
                     " repcpaga.pp_contrinc, COALESCE(anagra.an_descr1, '') AS xx_contrinc FROM repcpaga" & _
                     " LEFT JOIN tabpaga ON tabpaga.tb_codpaga = repcpaga.pp_codpaga" & _
                     " LEFT JOIN anagra ON anagra.codditt = repcpaga.codditt AND anagra.an_conto = repcpaga.pp_contrinc" & _
                     " WHERE repcpaga.codditt = @p0 AND repcpaga.pp_codrepc = @p1 ORDER BY repcpaga.pp_codpaga"
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strCodrepc)
            dttOut.TableName = "REPCPAGA"
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>Writes the payment methods of cash point strCodrepc: those of dttFilp not deleted replace the stored ones, in one transaction.</summary>
    Public Overridable Function SalvaFilp(ByVal strDitta As String, ByVal strCodrepc As String, ByVal dttFilp As DataTable) As Boolean
        Dim dbConn As DbConnection = Nothing
        Dim strSQL As String = ""
        Try
            dbConn = ApriDB()
            ApriTrans(dbConn)
            strSQL = "DELETE FROM repcpaga WHERE codditt = @p0 AND pp_codrepc = @p1"
            ExecuteParConn(strSQL, dbConn, strDitta, strCodrepc)
            strSQL = "INSERT INTO repcpaga (codditt, pp_codrepc, pp_codpaga, pp_contrinc) VALUES (@p0, @p1, @p2, @p3)"
            For Each dtr As DataRow In dttFilp.Rows
                If dtr.RowState = DataRowState.Deleted Then Continue For
                ExecuteParConn(strSQL, dbConn, strDitta, strCodrepc, NTSCInt(dtr!pp_codpaga), NTSCInt(dtr!pp_contrinc))
            Next
            ChiudiTrans()
            dbConn.Close()
            Return True
        Catch ex As Exception
            If IsInTrans Then AnnullaTrans()
            If dbConn IsNot Nothing Then dbConn.Close()
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>Deletes the payment methods of cash point strCodrepc (when the cash point goes).</summary>
    Public Overridable Function CancellaFilp(ByVal strDitta As String, ByVal strCodrepc As String) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "DELETE FROM repcpaga WHERE codditt = @p0 AND pp_codrepc = @p1"
            ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strCodrepc)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function
End Class
