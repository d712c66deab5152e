Option Strict Off
Option Explicit On

Partial Public Class CLDTFSTTE
    '-------------------------------------------------------------------
    ' Recomputes the expected collection/payment date (sc_dtprevip) of the open, not locked
    ' instalments of scaden (bScadenec False) or scadenec (True): it is set back to the due date
    ' for the rows due from strDatscaDa to strDatscaA, registered from strDatregDa to strDatregA,
    ' of the accounts lContoDa..lContoA and banks lBancaDa..lBancaA; strIntegr "E" takes every sc_integr.
    '-------------------------------------------------------------------
    Public Overridable Function ScadenAggDtprevincpag(ByVal strDitta As String, ByVal bScadenec As Boolean, _
                                                      ByVal strDatscaDa As String, ByVal strDatscaA As String, _
                                                      ByVal strDatregDa As String, ByVal strDatregA As String, _
                                                      ByVal lContoDa As Integer, ByVal lContoA As Integer, _
                                                      ByVal lBancaDa As Integer, ByVal lBancaA As Integer, _
                                                      ByVal strIntegr As String) As Boolean
        Try
            Dim strSQL As String = "UPDATE " & IIf(bScadenec, "scadenec", "scaden").ToString & _
                " SET sc_dtprevip = sc_datsca" & _
                " WHERE codditt = @p0 AND COALESCE(sc_flsaldato, 'N') <> 'S' AND COALESCE(sc_fldatprbl, 'N') <> 'S'" & _
                " AND sc_datsca >= @p1 AND sc_datsca <= @p2" & _
                " AND (sc_datreg IS NULL OR (sc_datreg >= @p3 AND sc_datreg <= @p4))" & _
                " AND COALESCE(sc_conto, 0) >= @p5 AND COALESCE(sc_conto, 0) <= @p6" & _
                " AND COALESCE(sc_codbanc, 0) >= @p7 AND COALESCE(sc_codbanc, 0) <= @p8"
            If strIntegr <> "E" Then strSQL &= " AND sc_integr = @p9"
            ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, NTSCDate(strDatscaDa), NTSCDate(strDatscaA), _
                       NTSCDate(strDatregDa), NTSCDate(strDatregA), lContoDa, lContoA, lBancaDa, lBancaA, strIntegr)
            Return True
        Catch Err As Exception
            Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
        End Try
    End Function
End Class
