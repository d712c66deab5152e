Imports SytaVan.CLN__STD

Partial Public Class CLDEFSPES
    Inherits CLD__BASE

#Region " Metodi "

#Region "Nuova Gestione modelli"

    ''' <summary> Estrazione dati bilancio </summary>
    ''' <param name="strDitta">Stringa codice ditta richiamante</param>
    ''' <param name="lIdElab">Identificativo elaborazione</param>
    ''' <param name="strQueryEstrazione">Stringa di query da eseguire per fare l'estrazione dati</param>
    Public Overridable Function EstraiDatiBL_2(ByVal strDitta As String, ByVal lIdelab As Integer, ByVal strQueryEstrazione As String, ByVal bConsentiPIeCFNulli As Boolean _
                                             , ByVal nUsa As Integer, ByVal dSogliaMinima As Decimal, ByRef lProgr As Integer, ByRef ds As DataSet) As Boolean
        Try
            ' Delegates to the nine-argument overload with the last argument fixed to True; lProgr
            ' and ds are ByRef, so values set there reach this caller.
            EstraiDatiBL_2 = EstraiDatiBL_2(strDitta, lIdelab, strQueryEstrazione, bConsentiPIeCFNulli, nUsa, dSogliaMinima, lProgr, ds, True)
        Catch Err As Exception
            ' Any exception, including one the overload raises, is passed through GestError and
            ' rethrown wrapped in NTSException.
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

#End Region

#End Region

End Class
