Imports SytaVan.CLN__STD

' What CLEPRGNPV calls on itself: the commissions already paid
' with the credit-notes flag (N1), the emptying of the work tables and the activity log line of a run.
Partial Public Class CLEPRGNPV
    Inherits CLE__BASN

    ''' <summary>The manual commissions already paid in the run's range (CLDPRGNPV.ProvvigioniPagate), into dttProvvig.</summary>
    Public Overridable Function ProvvigioniPagate(ByVal strDatdocini As String, ByVal strDatdocfin As String, _
                              ByVal nAgenteini As Integer, ByVal nAgentefin As Integer, _
                              ByVal bTipoDocumentoA As Boolean, ByVal bTipoDocumentoD As Boolean, ByVal bTipoDocumentoE As Boolean, _
                              ByVal bTipoDocumentoN As Boolean, ByVal bTipoDocumentoC As Boolean, ByVal bTipoDocumentoF As Boolean, _
                              ByVal bTipoDocumentoS As Boolean, ByVal bTipoDocumentoP As Boolean, ByVal bTipoDocumentoB As Boolean, _
                              ByVal bTipoDocumentoN1 As Boolean, ByVal bRielabora As Boolean, ByVal bCancellaProvvigioni As Boolean, _
                              ByVal nTipoBF As Integer, ByRef dttProvvig As DataTable) As Boolean
        Try
            Return oCldGnpv.ProvvigioniPagate(strDittaCorrente, strDatdocini, strDatdocfin, nAgenteini, nAgentefin, bTipoDocumentoA, bTipoDocumentoD, _
                                              bTipoDocumentoE, bTipoDocumentoN, bTipoDocumentoC, bTipoDocumentoF, bTipoDocumentoS, bTipoDocumentoP, _
                                              bTipoDocumentoB, bTipoDocumentoN1, bRielabora, bCancellaProvvigioni, nTipoBF, dttProvvig)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function

    ''' <summary>Empties the commissions to insert and to update of the document just written (their columns stay).</summary>
    Public Overridable Sub PulisciDataTables()
        Try
            If dttProvvigINSERT IsNot Nothing Then dttProvvigINSERT.Clear()
            If dttProvvigUPDATE IsNot Nothing Then dttProvvigUPDATE.Clear()
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>Writes the run's parameters in the activity log (program BSPRGNPV).</summary>
    Public Overridable Function ScriviActLog(ByVal strDatdocini As String, ByVal strDatdocfin As String, _
                              ByVal nAgenteini As Integer, ByVal nAgentefin As Integer, _
                              ByVal bTipoDocumentoA As Boolean, ByVal bTipoDocumentoD As Boolean, ByVal bTipoDocumentoE As Boolean, _
                              ByVal bTipoDocumentoN As Boolean, ByVal bTipoDocumentoC As Boolean, ByVal bTipoDocumentoF As Boolean, _
                              ByVal bTipoDocumentoS As Boolean, ByVal bTipoDocumentoP As Boolean, ByVal bTipoDocumentoB As Boolean, _
                              ByVal bTipoDocumentoN1 As Boolean, ByVal bRielabora As Boolean, ByVal bCancellaProvvigioni As Boolean, _
                              ByVal nTipoBF As Integer, ByVal strDesTipoBF As String) As Boolean
        Try
            Dim strTipi As String = ""
            Dim bTipi() As Boolean = {bTipoDocumentoA, bTipoDocumentoD, bTipoDocumentoE, bTipoDocumentoN, bTipoDocumentoC, bTipoDocumentoF, _
                                      bTipoDocumentoS, bTipoDocumentoP, bTipoDocumentoB, bTipoDocumentoN1}
            Dim strNomi() As String = {"A", "D", "E", "N", "C", "F", "S", "P", "B", "N1"}
            For i As Integer = 0 To bTipi.Length - 1
                If bTipi(i) Then strTipi &= If(strTipi = "", "", ",") & strNomi(i)
            Next
            Dim strDescr As String = "Generazione provvigioni: documenti dal " & strDatdocini & " al " & strDatdocfin & _
                                     ", agenti da " & nAgenteini.ToString & " a " & nAgentefin.ToString & ", tipi " & strTipi & _
                                     ", tipo B/F " & nTipoBF.ToString & If(strDesTipoBF <> "", " (" & strDesTipoBF & ")", "") & _
                                     ", rielabora " & If(bRielabora, "S", "N") & ", cancella provvigioni " & If(bCancellaProvvigioni, "S", "N")
            Return oCldGnpv.ScriviActLog(strDittaCorrente, "BSPRGNPV", "BSPRGNPV", "PROVVIG", "", "M", "E", strDescr, False)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function
End Class
