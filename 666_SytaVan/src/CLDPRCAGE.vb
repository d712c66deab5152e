Option Strict Off
Option Explicit On

''' <summary>
''' The data of the agents program (211 FRMPRCAGE, entity 665 CLEPRCAGE) beyond its table TABCAGE
''' (read and written by CLD__BASE's simple-table members): the agents' commission rules,
''' perprov, which the commissions control NTSXXPROV (668) shows and writes.
''' </summary>
Public Class CLDPRCAGE
  Inherits CLD__BASE

  ''' <summary>Deletes the commission rules of agent nCodcage (an agent being deleted).</summary>
  Public Overridable Function CancellaProv(ByVal strDitta As String, ByVal nCodcage As Integer) As Boolean
    Dim strSQL As String = "DELETE FROM perprov WHERE codditt = @p0 AND per_codcage = @p1"
    Try
      ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, nCodcage)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' The WHERE of the commission rules that a selection covers (values from @p1 on, in lstPar):
  ''' nTipoProvv 6 the rules of agent nCodcage; otherwise each key given (article, account,
  ''' customer class, article class, agent) narrows the rules to it.
  ''' </summary>
  Protected Overridable Function WhereProvvigioni(ByVal nTipoProvv As Integer, ByVal strCodart As String, ByVal lConto As Integer, _
                                                  ByVal nClasseCli As Integer, ByVal nClasseArt As Integer, ByVal nCodcage As Integer, _
                                                  ByVal lstPar As List(Of Object)) As String
    Dim strWhere As String = " WHERE codditt = @p0"
    Dim fAdd = Sub(strCampo As String, oVal As Object)
                 lstPar.Add(oVal)
                 strWhere &= " AND " & strCampo & " = @p" & (lstPar.Count - 1).ToString
               End Sub
    If nTipoProvv = 6 OrElse nCodcage <> 0 Then fAdd("per_codcage", nCodcage)
    If NTSCStr(strCodart).Trim <> "" Then fAdd("per_codart", NTSCStr(strCodart).Trim)
    If lConto <> 0 Then fAdd("per_conto", lConto)
    If nClasseCli <> 0 Then fAdd("per_clpran", nClasseCli)
    If nClasseArt <> 0 Then fAdd("per_clprar", nClasseArt)
    Return strWhere
  End Function

  ''' <summary>The commission rules of a selection (see WhereProvvigioni), table "PERPROV", with the agent's name in xx_codcage.</summary>
  Public Overridable Function LeggiProvvigioni(ByVal strDitta As String, ByVal nTipoProvv As Integer, ByVal strCodart As String, ByVal lConto As Integer, _
                                               ByVal nClasseCli As Integer, ByVal nClasseArt As Integer, ByVal nCodcage As Integer) As DataTable
    Dim lstPar As New List(Of Object)
    lstPar.Add(strDitta)
    Dim strSQL As String = "SELECT perprov.*, (SELECT tb_descage FROM tabcage WHERE tabcage.codditt = perprov.codditt AND tabcage.tb_codcage = perprov.per_codcage) AS xx_codcage" & _
                           " FROM perprov" & WhereProvvigioni(nTipoProvv, strCodart, lConto, nClasseCli, nClasseArt, nCodcage, lstPar).Replace(" codditt =", " perprov.codditt =") & _
                           " ORDER BY per_codcage, per_codart, per_conto, per_clpran, per_clprar, per_datagg"
    Try
      Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, lstPar.ToArray)
      dtt.TableName = "PERPROV"
      Return dtt
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Writes the commission rules of a selection: the rules it covered are replaced by the rows of
  ''' dtt that aren't deleted (the selection's keys set on each).
  ''' </summary>
  Public Overridable Function ScriviProvvigioni(ByVal strDitta As String, ByVal nTipoProvv As Integer, ByVal strCodart As String, ByVal lConto As Integer, _
                                                ByVal nClasseCli As Integer, ByVal nClasseArt As Integer, ByVal nCodcage As Integer, ByVal dtt As DataTable) As Boolean
    Dim lstPar As New List(Of Object)
    lstPar.Add(strDitta)
    Dim strSQL As String = "DELETE FROM perprov" & WhereProvvigioni(nTipoProvv, strCodart, lConto, nClasseCli, nClasseArt, nCodcage, lstPar)
    Try
      ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, lstPar.ToArray)
      strSQL = "INSERT INTO perprov (codditt, per_codcage, per_codart, per_conto, per_clpran, per_clprar, per_coddest, per_codtpro, per_unmis, per_datagg, per_datscad, per_provv, per_vprovv, per_ultagg)" & _
               " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13)"
      For Each dtr As DataRow In dtt.Rows
        If dtr.RowState = DataRowState.Deleted Then Continue For
        ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, _
                   If(nTipoProvv = 6 OrElse nCodcage <> 0, nCodcage, NTSCInt(dtr!per_codcage)), _
                   If(NTSCStr(strCodart).Trim <> "", NTSCStr(strCodart).Trim, NTSCStr(dtr!per_codart).Trim), _
                   If(lConto <> 0, lConto, NTSCInt(dtr!per_conto)), _
                   If(nClasseCli <> 0, nClasseCli, NTSCInt(dtr!per_clpran)), _
                   If(nClasseArt <> 0, nClasseArt, NTSCInt(dtr!per_clprar)), _
                   NTSCInt(dtr!per_coddest), NTSCInt(dtr!per_codtpro), NTSCStr(dtr!per_unmis).Trim, _
                   If(IsDBNull(dtr!per_datagg), CObj(DBNull.Value), CObj(NTSCDate(dtr!per_datagg))), _
                   If(IsDBNull(dtr!per_datscad), CObj(DBNull.Value), CObj(NTSCDate(dtr!per_datscad))), _
                   NTSCDec(dtr!per_provv), NTSCDec(dtr!per_vprovv), Now)
      Next
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function
End Class
