' Gives a shorter call form for creating a profes registration, forwarding every argument to the
' fuller overload and turning any failure into an NTSException.
Partial Public Class CLDVEPNFA
    Inherits CLD__BASE


#Region " Creazione Registrazioni profes "

    Public Overridable Function CreaRegistrazione_Profes(ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer, ByVal lNumregInc As Integer, ByRef dtrTm As DataRow, ByVal strInt As String, ByRef strErr As String, ByRef dbConn As System.Data.Common.DbConnection) As Boolean
        Try
            ' The two extra trailing arguments get Nothing and 0, and the ByRef arguments pass
            ' straight through, so changes the fuller overload makes to dtrTm, strErr or dbConn
            ' reach this caller.
            Return CreaRegistrazione_Profes(strDitta, strDatreg, lNumreg, lNumregInc, dtrTm, strInt, strErr, dbConn, Nothing, 0)

        Catch Err As Exception

            ' Errors go through CLN__STD.GestError and are rethrown rather than returning False.
            Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))

        End Try

    End Function

#End Region

End Class
