Option Strict Off
Option Explicit On

''' <summary>
''' Data of the sending of warehouse documents to the automated warehouse: the documents of a range
''' not yet transferred, their lines of articles the automated warehouse handles (ar_mgainvia 'S'),
''' the outbound queue it reads (mgaexp) and the document's transfer state (tm_mgastato: blank not
''' sent, T sent, C transfer complete).
''' </summary>
Public Class CLDMDSEND
  Inherits CLD__BASE

  ''' <summary>The documents of type strTipork, year nAnno, series strSerie in the ranges given, whose transfer isn't complete.</summary>
  Public Overridable Function GetDocumentiDaInviare(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal lContoDa As Integer,
                                                    ByVal lContoA As Integer, ByVal dtDa As Date, ByVal dtA As Date, ByVal strSerie As String,
                                                    ByVal lNumDa As Integer, ByVal lNumA As Integer) As DataTable
    Dim strSQL As String = "SELECT tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, tm_mgastato FROM testmag WHERE codditt = @p0 AND tm_tipork = @p1" &
                           " AND tm_anno = @p2 AND tm_serie = @p3 AND tm_conto BETWEEN @p4 AND @p5 AND tm_datdoc BETWEEN @p6 AND @p7 AND tm_numdoc BETWEEN @p8 AND @p9" &
                           " AND COALESCE(tm_mgastato, ' ') <> 'C' ORDER BY tm_numdoc"
    Try
      Return OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, strTipork, nAnno, strSerie, lContoDa, lContoA, dtDa.Date, dtA.Date, lNumDa, lNumA)
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>The lines of a document whose articles the automated warehouse handles.</summary>
  Public Overridable Function GetRigheDaInviare(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As DataTable
    Dim strSQL As String = "SELECT mm_riga, mm_codart, mm_quant FROM movmag INNER JOIN artico ON artico.codditt = movmag.codditt AND artico.ar_codart = movmag.mm_codart" &
                           " WHERE movmag.codditt = @p0 AND mm_tipork = @p1 AND mm_anno = @p2 AND mm_serie = @p3 AND mm_numdoc = @p4 AND ar_mgainvia = 'S' ORDER BY mm_riga"
    Try
      Return OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, strTipork, nAnno, strSerie, lNumdoc)
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>The transfer state of a document (tm_mgastato), "" when it doesn't exist.</summary>
  Public Overridable Function GetStato(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As String
    Dim strSQL As String = "SELECT tm_mgastato FROM testmag WHERE codditt = @p0 AND tm_tipork = @p1 AND tm_anno = @p2 AND tm_serie = @p3 AND tm_numdoc = @p4"
    Try
      Dim dtt As DataTable = OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, strTipork, nAnno, strSerie, lNumdoc)
      Return If(dtt.Rows.Count = 0, "", NTSCStr(dtt.Rows(0)(0)).Trim)
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Queues a document for the automated warehouse with operation strOperaz ("IN" send, "DE"
  ''' cancel) and its lines (dttRighe, none for a cancel), and sets its transfer state to strStato,
  ''' in one transaction.
  ''' </summary>
  Public Overridable Function Accoda(ByVal strDitta As String, ByVal strOperaz As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String,
                                     ByVal lNumdoc As Integer, ByVal lConto As Integer, ByVal dtDatdoc As Date, ByVal dttRighe As DataTable, ByVal strStato As String) As Boolean
    Dim strSQL As String = ""
    Dim dbConn As System.Data.Common.DbConnection = ApriDB()
    Try
      ApriTrans(dbConn)
      Dim lId As Integer = NTSCInt(OpenRecordsetParConn("SELECT COALESCE(MAX(mx_id), 0) FROM mgaexp WHERE codditt = @p0", dbConn, strDitta).Rows(0)(0))
      strSQL = "INSERT INTO mgaexp (codditt, mx_id, mx_operaz, mx_tipork, mx_anno, mx_serie, mx_numdoc, mx_riga, mx_codart, mx_quant, mx_conto, mx_datdoc, mx_datins, mx_opnome)" &
               " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13)"
      lId += 1
      ExecuteParConn(strSQL, dbConn, strDitta, lId, strOperaz, strTipork, nAnno, strSerie, lNumdoc, 0, "", 0D, lConto, dtDatdoc, Now, oApp.User.Nome)
      If dttRighe IsNot Nothing Then
        For Each dtr As DataRow In dttRighe.Rows
          lId += 1
          ExecuteParConn(strSQL, dbConn, strDitta, lId, strOperaz, strTipork, nAnno, strSerie, lNumdoc, NTSCInt(dtr("mm_riga")), NTSCStr(dtr("mm_codart")),
                         NTSCDec(dtr("mm_quant")), lConto, dtDatdoc, Now, oApp.User.Nome)
        Next
      End If
      strSQL = "UPDATE testmag SET tm_mgastato = @p5 WHERE codditt = @p0 AND tm_tipork = @p1 AND tm_anno = @p2 AND tm_serie = @p3 AND tm_numdoc = @p4"
      ExecuteParConn(strSQL, dbConn, strDitta, strTipork, nAnno, strSerie, lNumdoc, strStato)
      ChiudiTrans()
      Return True
    Catch ex As Exception
      If IsInTrans Then AnnullaTrans()
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    Finally
      dbConn.Close()
    End Try
  End Function
End Class
