Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD

Partial Public Class CLDPEM770

    ''' <summary>
    ''' Saves a payee row of the CU grid (one row per payee, as PercGetDataApri groups them) into the
    ''' run lIDElab. A new payee (an added row) becomes a new line of the run, entered by hand, with
    ''' the next line number, the next progressive when it has none, year nAnno and description
    ''' strDescriz. An edited payee has its data (the cu_d columns of the grid) written on every line
    ''' of its group, found by its account, tax code strCodFisDip and progressive lProgr as they were
    ''' loaded. With bDelete the group's lines are deleted.
    ''' </summary>
    Public Overridable Function PercSalvaRiga(ByVal strDitta As String, ByVal lIDElab As Integer, ByVal nAnno As Integer, ByVal strCodFisDip As String,
                                              ByVal lProgr As Integer, ByVal strDescriz As String, ByVal bDelete As Boolean, ByVal dtrPerc As DataRow) As Boolean
        Dim strSQL As String = ""
        Try
            Dim lContoOrig As Integer = NTSCInt(If(dtrPerc.HasVersion(DataRowVersion.Original), dtrPerc("cu_dconto", DataRowVersion.Original), dtrPerc("cu_dconto")))
            If bDelete Then Return PercCancellaRiga(strDitta, lIDElab, lContoOrig, strCodFisDip, lProgr)

            Dim dttStru As DataTable = OpenRecordset("SELECT * FROM curighe WHERE 1 = 0")
            Dim lstCol As New List(Of String)
            Dim lstPar As New List(Of Object)
            For Each dc As DataColumn In dtrPerc.Table.Columns
                Dim strNome As String = dc.ColumnName.ToLower
                If Not strNome.StartsWith("cu_d") OrElse Not dttStru.Columns.Contains(strNome) Then Continue For
                lstCol.Add(strNome)
                lstPar.Add(ValorePerColonna(dtrPerc(dc), dttStru.Columns(strNome).DataType))
            Next

            If dtrPerc.RowState = DataRowState.Added Then
                Dim dicFissi As New Dictionary(Of String, Object) From {{"codditt", strDitta}, {"cu_idelab", lIDElab}, {"cu_riga", RitornaRiga(strDitta, lIDElab)},
                                                                        {"cu_anno", nAnno}, {"cu_descriz", strDescriz}, {"cu_insmanuale", "S"}, {"cu_dataelab", Now}}
                If lstCol.Contains("cu_dprogr") Then
                    If NTSCInt(lstPar(lstCol.IndexOf("cu_dprogr"))) = 0 Then lstPar(lstCol.IndexOf("cu_dprogr")) = RitornaProgressivo(strDitta, lIDElab)
                Else
                    dicFissi("cu_dprogr") = RitornaProgressivo(strDitta, lIDElab)
                End If
                For Each kv As KeyValuePair(Of String, Object) In dicFissi
                    If Not dttStru.Columns.Contains(kv.Key) OrElse lstCol.Contains(kv.Key) Then Continue For
                    lstCol.Add(kv.Key)
                    lstPar.Add(ValorePerColonna(kv.Value, dttStru.Columns(kv.Key).DataType))
                Next
                Dim strVal As String = ""
                For i As Integer = 0 To lstCol.Count - 1
                    strVal &= IIf(i = 0, "", ", ").ToString & "@p" & i
                Next
                strSQL = "INSERT INTO curighe (" & String.Join(", ", lstCol.ToArray) & ") VALUES (" & strVal & ")"
            Else
                Dim strSet As String = ""
                For i As Integer = 0 To lstCol.Count - 1
                    strSet &= IIf(i = 0, "", ", ").ToString & lstCol(i) & " = @p" & i
                Next
                Dim n As Integer = lstPar.Count
                strSQL = "UPDATE curighe SET " & strSet & " WHERE codditt = @p" & n & " AND cu_idelab = @p" & (n + 1) &
                         " AND cu_dconto = @p" & (n + 2) & " AND cu_dcodfisdip = @p" & (n + 3) & " AND cu_dprogr = @p" & (n + 4)
                lstPar.AddRange(New Object() {strDitta, lIDElab, lContoOrig, strCodFisDip, lProgr})
            End If
            ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, lstPar.ToArray)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>oVal as a value of a column of type tipo (the grid may hold it as text): DBNull stays.</summary>
    Protected Overridable Function ValorePerColonna(ByVal oVal As Object, ByVal tipo As Type) As Object
        If oVal Is Nothing OrElse oVal Is DBNull.Value Then Return DBNull.Value
        If tipo Is GetType(String) Then Return NTSCStr(oVal)
        If tipo Is GetType(DateTime) Then Return NTSCDate(oVal)
        If tipo Is GetType(Decimal) OrElse tipo Is GetType(Double) OrElse tipo Is GetType(Single) Then Return NTSCDec(oVal)
        If tipo Is GetType(Integer) OrElse tipo Is GetType(Short) OrElse tipo Is GetType(Long) Then Return NTSCInt(oVal)
        Return oVal
    End Function

End Class
