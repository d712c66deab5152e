''' <summary>The retail settings of the operator (CLDRECORE.LeggiPers), asked by the retail screens.</summary>
Partial Public Class CLERECORE

    ''' <summary>
    ''' True, with the setting's value in column "val" of dttOut's only row, when the setting strNome
    ''' is set for the operator or for the whole company; False when it is not set (the caller keeps
    ''' its default).
    ''' </summary>
    Public Overridable Function LeggiPers(ByVal strNome As String, ByRef dttOut As DataTable) As Boolean
        Return LeggiPersOperatore(OperatorePers(), strNome, dttOut)
    End Function

    ''' <summary>LeggiPers for operator strOpnome (the operator who authorizes a step at the till, FRMREERRO).</summary>
    Public Overridable Function LeggiPersOperatore(ByVal strOpnome As String, ByVal strNome As String, ByRef dttOut As DataTable) As Boolean
        Try
            If Not oCldRecore.LeggiPers(strDittaCorrente, strOpnome, strNome, dttOut) Then Return False
            Return dttOut.Rows.Count > 0
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function

End Class
