Option Strict Off
Option Explicit On
Imports System.Data.Common

''' <summary>
''' Data of the exchange of warehouse documents with the shop-floor system (MES): which articles
''' it manages (artico.ar_gesmes) and the outbound queue (mesoutb) that it reads its messages from.
''' </summary>
Public Class CLDSBDOCU
  Inherits CLD__BASE

  ''' <summary>Whether the article is managed by the shop-floor system (ar_gesmes = 'S'); an unknown article is not.</summary>
  Public Overridable Function IsArtGesMes(ByVal strDitta As String, ByVal strCodart As String, ByVal dbConn As DbConnection) As Boolean
    Const strSQL As String = "SELECT ar_gesmes FROM artico WHERE codditt = @p0 AND ar_codart = @p1"
    Try
      Dim dtt As DataTable = If(dbConn Is Nothing, OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, strCodart),
                                OpenRecordsetParConn(strSQL, dbConn, strDitta, strCodart))
      Return dtt.Rows.Count > 0 AndAlso NTSCStr(dtt.Rows(0)("ar_gesmes")) = "S"
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>Whether the shop-floor system posts the consumption of the article (ar_gesmes and ar_consmes 'S').</summary>
  Public Overridable Function IsArtConsumedMes(ByVal strDitta As String, ByVal strCodart As String, ByVal dbConn As DbConnection) As Boolean
    Const strSQL As String = "SELECT ar_gesmes, ar_consmes FROM artico WHERE codditt = @p0 AND ar_codart = @p1"
    Try
      Dim dtt As DataTable = If(dbConn Is Nothing, OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, strCodart),
                                OpenRecordsetParConn(strSQL, dbConn, strDitta, strCodart))
      Return dtt.Rows.Count > 0 AndAlso NTSCStr(dtt.Rows(0)("ar_gesmes")) = "S" AndAlso NTSCStr(dtt.Rows(0)("ar_consmes")) = "S"
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Queues one message for the shop-floor system: operation strOperaz ("IN" new, "UP" change,
  ''' "DE" delete) on document line nRiga (0: the document itself) with its article, lot and
  ''' quantity; bRiinvio marks a message sent again. Returns the message number.
  ''' </summary>
  Public Overridable Function ScriviOutBound(ByVal strDitta As String, ByVal strOperaz As String, ByVal strTipork As String, ByVal nAnno As Integer,
                                             ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal nRiga As Integer, ByVal strCodart As String,
                                             ByVal strLotto As String, ByVal dQuant As Decimal, ByVal bRiinvio As Boolean) As Integer
    Dim strSQL As String = "SELECT COALESCE(MAX(mob_id), 0) FROM mesoutb WHERE codditt = @p0"
    Try
      Dim lId As Integer = NTSCInt(OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta).Rows(0)(0)) + 1
      strSQL = "INSERT INTO mesoutb (codditt, mob_id, mob_operaz, mob_tipork, mob_anno, mob_serie, mob_numdoc, mob_riga, mob_codart," &
               " mob_lotto, mob_quant, mob_riinvio, mob_stato, mob_datins, mob_opnome)" &
               " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, 'D', @p12, @p13)"
      ExecutePar(strSQL, DBTIPO.DBAZI, strDitta, lId, strOperaz, strTipork, nAnno, strSerie, lNumdoc, nRiga, strCodart, strLotto, dQuant,
                 If(bRiinvio, "S", "N"), Now, oApp.User.Nome)
      Return lId
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function
End Class
