' Business-layer operations for a VAT settlement: they read and insert rows through oCldLiqi and
' recalculate a pro-rata percentage from taxable totals. Each bCapog-taking method first packs its
' arguments into an ArrayList and offers it to CheckInvokeCustomFunction with CustomClass; when
' that reports the call as handled, its ReturnVal is used and oCldLiqi is skipped. The overloads
' without bCapog forward to these with False. RicalcolaProrata reads several instance fields and
' leaves its results in dNewaliqesen and dTotivaindesProv for later use. Errors pass through
' GestError and are either thrown as NTSException or raised as a remote event, after which the
' function returns its default False.
Imports System.Data.OleDb
Imports System.Reflection
Imports System.Math

Partial Public Class CLECGLIQI
    Inherits CLE__BASN


#Region "Dichiarazione Variabili"

#End Region 'Fine Dichiarazione Variabili


    Public Overridable Function GetDatiFromEstromisQ1(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nMese As Integer, ByVal strMentri As String, ByRef dttTmp As DataTable) As Boolean
        Try
            ' Forwarding through the full overload keeps the custom-function hook and the
            ' data-layer call in one place.
            GetDatiFromEstromisQ1 = GetDatiFromEstromisQ1(strDitta, nAnno, nMese, strMentri, dttTmp, False)
        Catch ex As Exception
            ' When GestErrorCallThrow is false, the error is only reported through
            ' ThrowRemoteEvent and the caller receives False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Exit Function
            End If
        End Try
    End Function
    Public Overridable Function GetDatiFromEstromisQ1(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nMese As Integer, ByVal strMentri As String, ByRef dttTmp As DataTable, ByVal bCapog As Boolean) As Boolean
        Try
            Dim Args As ArrayList
            Dim ReturnVal As Object = Nothing
            ' VB array bounds are upper indexes, so (5) gives six slots, one per parameter in
            ' declaration order.
            Dim objParamFunzione(5) As Object

            objParamFunzione(0) = strDitta
            objParamFunzione(1) = nAnno
            objParamFunzione(2) = nMese
            objParamFunzione(3) = strMentri
            objParamFunzione(4) = dttTmp
            objParamFunzione(5) = bCapog

            Args = New ArrayList(objParamFunzione)

            If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod(), Args, ReturnVal) Then
                ' A custom handler may replace the table in slot 4, so it is copied back into the
                ' ByRef dttTmp the caller sees.
                dttTmp = DirectCast(Args(4), DataTable)
                GetDatiFromEstromisQ1 = CBool(ReturnVal)
                Exit Function
            End If

            GetDatiFromEstromisQ1 = oCldLiqi.GetDatiFromEstromisQ1(strDitta, nAnno, nMese, strMentri, dttTmp, bCapog)

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Exit Function
            End If
        End Try
    End Function
    Public Overridable Function InsertIntoEstromisQ1(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nMese As Integer, ByVal strMentri As String, ByVal dCredCompInF24 As Decimal, ByVal strDesEstromis As String) As Boolean
        Try
            InsertIntoEstromisQ1 = InsertIntoEstromisQ1(strDitta, nAnno, nMese, strMentri, dCredCompInF24, strDesEstromis, False)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Exit Function
            End If
        End Try
    End Function
    Public Overridable Function InsertIntoEstromisQ1(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nMese As Integer, ByVal strMentri As String, ByVal dCredCompInF24 As Decimal, ByVal strDesEstromis As String, ByVal bCapog As Boolean) As Boolean
        Try
            Dim Args As ArrayList
            Dim ReturnVal As Object = Nothing
            ' Seven slots; slot 6 holds bCapog.
            Dim objParamFunzione(6) As Object

            objParamFunzione(0) = strDitta
            objParamFunzione(1) = nAnno
            objParamFunzione(2) = nMese
            objParamFunzione(3) = strMentri
            objParamFunzione(4) = dCredCompInF24
            objParamFunzione(5) = strDesEstromis
            objParamFunzione(6) = bCapog

            Args = New ArrayList(objParamFunzione)

            If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod(), Args, ReturnVal) Then
                ' Only the handler's return value is used here, since no parameter is ByRef.
                InsertIntoEstromisQ1 = CBool(ReturnVal)
                Exit Function
            End If

            ' The data-layer result is not read; True is returned whenever this call does not
            ' throw.
            Call oCldLiqi.InsertIntoEstromisQ1(strDitta, nAnno, nMese, strMentri, dCredCompInF24, strDesEstromis, bCapog)
            InsertIntoEstromisQ1 = True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Exit Function
            End If
        End Try
    End Function
    ''' <summary>
    ''' Uses the fields strDitta, nAnno, strPnint and strProdef rather than parameters for those
    ''' values, and sets dNewaliqesen and dTotivaindesProv as side effects; returns True only when
    ''' every step completes without an exception.
    ''' </summary>
    Public Overridable Function RicalcolaProrata(ByVal strDatini As String, ByVal strDatfin As String, ByVal nEscomp As Integer, ByVal nCodatti As Integer, ByVal bAggTabatti As Boolean) As Boolean
        Dim dImponInvec As Decimal = 0
        Dim dImponInvex As Decimal = 0
        Dim dttTmp As New DataTable
        Dim strCodnum As String = ""
        Try

            'ALIQUOTA ESENTE
            ' determinazione del valore imponibilempregato per operazioni esenti
            If oCldLiqi.GetDATIFromMovivaQ9(strDitta, nAnno, nCodatti, strDatini, strDatfin, nEscomp, strPnint, dttTmp) Then
                ' Only the first row is read, so a True result from the query is taken to mean at
                ' least one row exists; a DBNull sum counts as zero.
                If Not dttTmp.Rows(0).Item("impon").Equals(System.DBNull.Value) Then
                    ' The stored total is negated, e.g. an impon of -3000 gives 3000.
                    dImponInvec = NTSCDec(dttTmp.Rows(0).Item("impon")) * (-1)
                Else
                    dImponInvec = 0
                End If
            Else
                dImponInvec = 0
            End If
            ' The same DataTable instance is cleared and reused for the next query.
            dttTmp.Clear()
            dttTmp.Dispose()

            ' determinazione del valore imponibile totale complessivo 
            If oCldLiqi.GetDATIFromMovivaQ10(strDitta, nAnno, nCodatti, strDatini, strDatfin, nEscomp, strPnint, dttTmp) Then 'NuovoProrata
                If Not dttTmp.Rows(0).Item("impon").Equals(System.DBNull.Value) Then
                    ' Same sign flip as the exempt total, so both values share a sign before the
                    ' ratio is taken.
                    dImponInvex = NTSCDec(dttTmp.Rows(0).Item("impon")) * (-1)
                Else
                    dImponInvex = 0
                End If
            Else
                dImponInvex = 0
            End If
            dttTmp.Clear()
            dttTmp.Dispose()

            ' determinazione della nuova aliquota prorata dell'esatta detrazione
            If dImponInvex <> 0 Then
                ' Exempt share as a percentage, e.g. 3000 / 12000 * 100 = 25, passed to ArrDbl
                ' with 0 as its second argument.
                dNewaliqesen = ArrDbl((dImponInvec / dImponInvex) * 100, 0)
            Else
                dNewaliqesen = 0
            End If

            ' Reset first so that a failed query or a null TOTIMP leaves 0 rather than a value
            ' from an earlier call.
            dTotivaindesProv = 0
            ' ottengo il valore totale del totale delle imposte indetraibili
            If oCldLiqi.GetDATIFromTablipeQ11(strDitta, nEscomp, nCodatti, dttTmp) Then
                If Not dttTmp.Rows(0).Item("TOTIMP").Equals(System.DBNull.Value) Then
                    dTotivaindesProv = NTSCDec(dttTmp.Rows(0).Item("TOTIMP"))
                End If
            End If
            dttTmp.Clear()
            dttTmp.Dispose()

            ' The new percentage is written back only on request and only when strProdef is not
            ' "P".
            If bAggTabatti And strProdef <> "P" Then
                Call oCldLiqi.UpdateTabattiQ1(strDitta, nAnno, nCodatti, dNewaliqesen)
            End If

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Exit Function
            End If
        Finally
            ' Runs on both the success and error paths, releasing whatever the last query loaded.
            dttTmp.Clear()
            dttTmp.Dispose()
        End Try
    End Function
End Class
