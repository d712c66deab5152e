Option Strict Off
Option Explicit On

''' <summary>What 500 CLEMGDOCU reads for the copy of a document (FRMVESEBO): the document types set by kind, account and series.</summary>
Partial Public Class CLDMGDOCU

  ''' <summary>
  ''' The document types (trktpbf.tkt_tipobf) set for documents of kind strTipork of account lConto in series strSerie,
  ''' among the types that exist (tabtpbf), as ProponiTipoBFdaTRKTPBF reads those not tied to an account.
  ''' </summary>
  Public Overridable Function GetTrkTpbf(ByVal strDitta As String, ByVal strTipork As String, ByVal lConto As Integer, ByVal strSerie As String) As DataTable
    Return OpenRecordsetPar("SELECT tkt_tipobf FROM trktpbf INNER JOIN tabtpbf ON trktpbf.codditt = tabtpbf.codditt AND trktpbf.tkt_tipobf = tabtpbf.tb_codtpbf" &
                            " WHERE trktpbf.codditt = @p0 AND tkt_tipork = @p1 AND tkt_conto = @p2 AND tkt_serie = @p3 AND tkt_tipobf <> 0",
                            CLE__APP.DBTIPO.DBAZI, strDitta, strTipork, lConto, strSerie)
  End Function
End Class
