Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD

Partial Public Class CLDTXIEDF

    ''' <summary>
    ''' Whether the company has an analytic budget (cabudget) for the destination of type strTipork:
    ''' "E" cost centre nCodcena, "L" line strCodcfam, "C" job nCommeca. With bTestEscomp the budget
    ''' must belong to the year nEscomp; otherwise any year counts. Budgets are kept per destination
    ''' (their rows name no account), so lConto and strSubcomm do not narrow the search.
    ''' </summary>
    Public Overridable Function EsisteBudget(ByVal strDitta As String, ByVal strTipork As String, ByVal lConto As Integer, ByVal nCodcena As Integer, _
                                             ByVal strCodcfam As String, ByVal nCommeca As Integer, ByVal strSubcomm As String, _
                                             ByVal nEscomp As Integer, ByVal bTestEscomp As Boolean) As Boolean
        Dim strSQL As String = ""
        Try
            Dim lstPar As New List(Of Object) From {strDitta, strTipork}
            strSQL = "SELECT COUNT(*) AS quanti FROM cabudget WHERE codditt = @p0 AND bu_tipork = @p1"
            Select Case strTipork
                Case "E" : strSQL &= " AND bu_codcena = @p2" : lstPar.Add(nCodcena)
                Case "L" : strSQL &= " AND bu_codcfam = @p2" : lstPar.Add(strCodcfam)
                Case "C" : strSQL &= " AND bu_commeca = @p2" : lstPar.Add(nCommeca)
            End Select
            If bTestEscomp Then strSQL &= " AND bu_escomp = @p" & lstPar.Count : lstPar.Add(nEscomp)
            Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, lstPar.ToArray)
            Return NTSCInt(dtt.Rows(0)!quanti) > 0
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

End Class
