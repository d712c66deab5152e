' Provides two chained DeleteReg overloads, each of which adds one trailing Boolean set to False
' and delegates to the next overload. Before delegating, each first offers the call to a custom
' class through CLN__STD.CheckInvokeCustomFunction, passing its arguments in an ArrayList. If the
' custom code handles the call, the connection and DataSet are copied back to the ByRef parameters
' and its result is returned. Any exception is wrapped in an NTSException built by
' CLN__STD.GestError.
Imports System.Data.Common

Imports SytaVan.CLN__STD

Partial Public Class CLDCGPRIN
    Inherits CLD__BASE

#Region "Public methods"

    '------------------------------------------------------------
    Public Overridable Function DeleteReg( _
    ByRef dbConn As DbConnection, _
    ByVal strDitta As String, _
    ByRef ds As System.Data.DataSet, _
    ByVal strDatreg As String, _
    ByVal lNumreg As Integer, _
    ByVal bModifica As Boolean, _
    ByVal bRegistrazIva As Boolean, _
    ByVal nIvaDiff As Integer, _
    ByVal strPnint As String, _
    ByVal lConto As Integer, _
    ByVal nAnnpar As Integer, _
    ByVal strAlfpar As String, _
    ByVal lNumpar As Integer, _
    ByVal bGestPrincomp As Boolean, _
    ByVal lContoClientiCRB As Integer _
    ) As Boolean

        Try

            'Se c'è la customizzazione richiama l'oggetto _Custom

            Dim oReturn As Object = Nothing
            ' The list follows the parameter order, because indexes 0 and 2 are read back below as
            ' the connection and the DataSet.
            Dim args As New ArrayList(New Object() {dbConn, strDitta, ds, strDatreg, lNumreg, bModifica, bRegistrazIva, nIvaDiff, strPnint, lConto, nAnnpar, strAlfpar, lNumpar, bGestPrincomp, lContoClientiCRB})

            ' A True result means the custom code has already run, so the standard path below is
            ' skipped.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, args, oReturn) Then
                ' The ByRef parameters are refreshed from the list because the custom code may
                ' have replaced the connection or the DataSet inside it.
                dbConn = CType(args(0), DbConnection)
                ds = CType(args(2), System.Data.DataSet)
                Return CType(oReturn, Boolean)
            End If




            ' Resolves to the sixteen-parameter overload below, so callers of this form get
            ' bNoDelRkIvaDiCassa as False.
            Return DeleteReg( _
                dbConn, _
                strDitta, _
                ds, _
                strDatreg, _
                lNumreg, _
                bModifica, _
                bRegistrazIva, _
                nIvaDiff, _
                strPnint, _
                lConto, _
                nAnnpar, _
                strAlfpar, _
                lNumpar, _
                bGestPrincomp, _
                lContoClientiCRB, _
                False _
                )

        Catch Err As Exception
            ' GestError receives the caught exception, this instance and oApp.InfoError, and its
            ' result becomes the message source of the rethrown NTSException.
            Throw New NTSException(CLN__STD.GestError _
            (Err, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

    '------------------------------------------------------------
    Public Overridable Function DeleteReg( _
    ByRef dbConn As DbConnection, _
    ByVal strDitta As String, _
    ByRef ds As System.Data.DataSet, _
    ByVal strDatreg As String, _
    ByVal lNumreg As Integer, _
    ByVal bModifica As Boolean, _
    ByVal bRegistrazIva As Boolean, _
    ByVal nIvaDiff As Integer, _
    ByVal strPnint As String, _
    ByVal lConto As Integer, _
    ByVal nAnnpar As Integer, _
    ByVal strAlfpar As String, _
    ByVal lNumpar As Integer, _
    ByVal bGestPrincomp As Boolean, _
    ByVal lContoClientiCRB As Integer, _
    ByVal bNoDelRkIvaDiCassa As Boolean _
    ) As Boolean

        Try

            'Se c'è la customizzazione richiama l'oggetto _Custom

            Dim oReturn As Object = Nothing
            ' Same layout as the shorter overload, with bNoDelRkIvaDiCassa appended at index 15,
            ' so indexes 0 and 2 are still the connection and the DataSet.
            Dim args As New ArrayList(New Object() {dbConn, strDitta, ds, strDatreg, lNumreg, bModifica, bRegistrazIva, nIvaDiff, strPnint, lConto, nAnnpar, strAlfpar, lNumpar, bGestPrincomp, lContoClientiCRB, bNoDelRkIvaDiCassa})

            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, args, oReturn) Then
                dbConn = CType(args(0), DbConnection)
                ds = CType(args(2), System.Data.DataSet)
                Return CType(oReturn, Boolean)
            End If




            ' Passes every argument unchanged plus a further False, delegating to the DeleteReg
            ' overload that takes one more trailing Boolean.
            Return DeleteReg( _
                dbConn, _
                strDitta, _
                ds, _
                strDatreg, _
                lNumreg, _
                bModifica, _
                bRegistrazIva, _
                nIvaDiff, _
                strPnint, _
                lConto, _
                nAnnpar, _
                strAlfpar, _
                lNumpar, _
                bGestPrincomp, _
                lContoClientiCRB, _
                bNoDelRkIvaDiCassa, _
                False _
                )

        Catch Err As Exception
            Throw New NTSException(CLN__STD.GestError _
            (Err, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

#End Region

End Class
