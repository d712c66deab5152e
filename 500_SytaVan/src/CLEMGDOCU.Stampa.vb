Option Strict Off
Option Explicit On

''' <summary>
''' Members of the document entity the printing and the copy of a document call: the queries a company runs before a
''' document prints (FRMVEBOLL's print), the document type of a copy (FRMVESEBO).
''' </summary>
Partial Public Class CLEMGDOCU

  ''' <summary>Runs the queries the company configured for the print program strChild (the data class's RunQueryBeforePrint, as 216 picking's).</summary>
  Public Overridable Function RunQueryBeforePrint(ByVal strChild As String) As Boolean
    Try
      oCldDocu.RunQueryBeforePrint(strDittaCorrente, strChild)
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>The document types set for kind strTipork, account lConto and series strSerie (trktpbf, tkt_tipobf): dttOut; False on error.</summary>
  Public Overridable Function GetTrkTpbf(ByVal strDitta As String, ByVal strTipork As String, ByVal lConto As Integer, ByRef dttOut As DataTable, ByVal strSerie As String) As Boolean
    Try
      dttOut = oCldDocu.GetTrkTpbf(strDitta, strTipork, lConto, strSerie)
      Return True
    Catch ex As Exception
      dttOut = Nothing
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' The document type of the copy (FRMVESEBO, account typed with no document model): the one set for its kind strTipork,
  ''' account lConto and series strSerie (GetTrkTpbf), else the account's own (an_codtpbf), else the series' one not
  ''' tied to an account (ProponiTipoBFdaTRKTPBF); with none of them, or no account, strTipobf stays as typed.
  ''' </summary>
  Public Overridable Function Duplica_CalcolaTipoBF(ByVal lConto As Integer, ByVal strDitta As String, ByVal strTipork As String, ByRef strTipobf As String, ByRef strSerie As String) As Boolean
    Try
      If lConto <= 0 Then Return True
      Dim nTipobf As Integer = 0
      Dim dtt As DataTable = Nothing
      If GetTrkTpbf(strDitta, strTipork, lConto, dtt, strSerie) AndAlso dtt IsNot Nothing AndAlso dtt.Rows.Count > 0 Then nTipobf = NTSCInt(dtt.Rows(0)!tkt_tipobf)
      If nTipobf = 0 AndAlso oCldDocu.ValCodiceDb(lConto.ToString, strDitta, "ANAGRA", "N", "", dtt) AndAlso dtt.Rows.Count > 0 Then nTipobf = NTSCInt(dtt.Rows(0)!an_codtpbf)
      If nTipobf = 0 Then nTipobf = oCldDocu.ProponiTipoBFdaTRKTPBF(strDitta, strTipork, strSerie)
      If nTipobf <> 0 Then strTipobf = nTipobf.ToString
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function
End Class
