Option Strict Off
Option Explicit On

''' <summary>What the fee documents entity (181, CLEPABOLL) calls on the common entity: customer defaults by document type and address.</summary>
Partial Public Class CLELBMENU

  ''' <summary>
  ''' The payment code set for account lConto with document type nTipobf (clitipb); 0 when none is
  ''' set, and the caller keeps the account's own.
  ''' </summary>
  Public Overridable Function LeggiCodpagaCltipb(ByVal strDitta As String, ByVal lConto As Integer, ByVal nTipobf As Integer) As Integer
    Try
      Dim dtt As DataTable = oCldLbme.LeggiClitipb(strDitta, lConto, nTipobf)
      If dtt.Rows.Count = 0 Then Return 0
      Return NTSCInt(dtt.Rows(0)!ctp_codpaga)
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return 0
    End Try
  End Function

  ''' <summary>
  ''' The price list of a document for account lConto delivered to nCoddest: the address's own when
  ''' it has one, else the account's (0 when the account is not there).
  ''' </summary>
  Public Overridable Function RitornaListinoDaAnagraDestdiv(ByVal strDitta As String, ByVal lConto As Integer, ByVal nCoddest As Integer) As Integer
    Try
      Dim dtt As DataTable = oCldLbme.LeggiListinoContoDest(strDitta, lConto, nCoddest)
      If dtt.Rows.Count = 0 Then Return 0
      If nCoddest <> 0 AndAlso NTSCInt(dtt.Rows(0)!dd_listino) <> 0 Then Return NTSCInt(dtt.Rows(0)!dd_listino)
      Return NTSCInt(dtt.Rows(0)!an_listino)
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return 0
    End Try
  End Function
End Class
