' Reads configuration data from two databases through the inherited OpenRecordset helper. GetData
' loads every tabbotr row from the company database and fills eight extra columns for the first
' row with codes checked against TABCIVA. The other methods query the procedure database:
' OpzioniPerDitta checks REGDIR for an enabled OPZIONI entry, CheckEsistenzaOpzioni counts regprop
' rows for a property name, and RitornaValProp returns code/description pairs from VALPROP. The
' methods share no state of their own, and each one turns any exception into an NTSException
' through GestError.
Imports System.Data.Common

Public Class CLDVEBOTR
    Inherits CLD__BASE

    ''' <summary>
    ''' dsBotr is overwritten with a new DataSet. The result is True whenever no exception occurs,
    ''' even when the table has no rows.
    ''' </summary>
    Public Overridable Function GetData(ByVal strDitta As String, _
                                         ByRef dsBotr As DataSet) As Boolean
        Dim strSQL As String = ""
        ' This one variable is reused for all eight lookups. It is copied into a column only when
        ' ValCodiceDb returns True.
        Dim strCodIva As String = ""
        Try
            strSQL = "SELECT * FROM tabbotr"
            dsBotr = OpenRecordset(strSQL, DBTIPO.DBAZI, "TABBOTR", Nothing, Nothing)
            ' Aggiunge Colonna
            With dsBotr.Tables("TABBOTR").Columns
                ' These columns exist only in the in-memory table, not in tabbotr. They are added
                ' even when the query returns no rows.
                .Add(New DataColumn("xx_codesb_1", GetType(System.String)))
                .Add(New DataColumn("xx_codesb_2", GetType(System.String)))
                .Add(New DataColumn("xx_codesb_3", GetType(System.String)))
                .Add(New DataColumn("xx_codesb_4", GetType(System.String)))
                .Add(New DataColumn("xx_codesb_5", GetType(System.String)))
                .Add(New DataColumn("xx_codesb_6", GetType(System.String)))
                .Add(New DataColumn("xx_codesb_7", GetType(System.String)))
                .Add(New DataColumn("xx_codesb_8", GetType(System.String)))
            End With
            ' Only the first row gets the extra values. Any further rows keep their added columns
            ' empty.
            If dsBotr.Tables("TABBOTR").Rows.Count > 0 Then
                With dsBotr.Tables("TABBOTR").Rows(0)
                    ' Because of AndAlso, a code of zero or less never reaches ValCodiceDb. For
                    ' example, tb_codesb_1 = 0 leaves xx_codesb_1 unset.
                    If NTSCInt(.Item("tb_codesb_1")) > 0 _
                    AndAlso ValCodiceDb(.Item("tb_codesb_1").ToString, strDitta, "TABCIVA", "N", strCodIva, Nothing, "", "", "") Then .Item("xx_codesb_1") = strCodIva
                    If NTSCInt(.Item("tb_codesb_2")) > 0 _
                    AndAlso ValCodiceDb(.Item("tb_codesb_2").ToString, strDitta, "TABCIVA", "N", strCodIva, Nothing, "", "", "") Then .Item("xx_codesb_2") = strCodIva
                    If NTSCInt(.Item("tb_codesb_3")) > 0 _
                    AndAlso ValCodiceDb(.Item("tb_codesb_3").ToString, strDitta, "TABCIVA", "N", strCodIva, Nothing, "", "", "") Then .Item("xx_codesb_3") = strCodIva
                    If NTSCInt(.Item("tb_codesb_4")) > 0 _
                    AndAlso ValCodiceDb(.Item("tb_codesb_4").ToString, strDitta, "TABCIVA", "N", strCodIva, Nothing, "", "", "") Then .Item("xx_codesb_4") = strCodIva
                    If NTSCInt(.Item("tb_codesb_5")) > 0 _
                    AndAlso ValCodiceDb(.Item("tb_codesb_5").ToString, strDitta, "TABCIVA", "N", strCodIva, Nothing, "", "", "") Then .Item("xx_codesb_5") = strCodIva
                    If NTSCInt(.Item("tb_codesb_6")) > 0 _
                    AndAlso ValCodiceDb(.Item("tb_codesb_6").ToString, strDitta, "TABCIVA", "N", strCodIva, Nothing, "", "", "") Then .Item("xx_codesb_6") = strCodIva
                    If NTSCInt(.Item("tb_codesb_7")) > 0 _
                    AndAlso ValCodiceDb(.Item("tb_codesb_7").ToString, strDitta, "TABCIVA", "N", strCodIva, Nothing, "", "", "") Then .Item("xx_codesb_7") = strCodIva
                    If NTSCInt(.Item("tb_codesb_8")) > 0 _
                    AndAlso ValCodiceDb(.Item("tb_codesb_8").ToString, strDitta, "TABCIVA", "N", strCodIva, Nothing, "", "", "") Then .Item("xx_codesb_8") = strCodIva
                End With
            End If
            Return True

        Catch Err As Exception
            ' The rethrown error carries the SQL text, so a failure can be traced to the query.
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

    Public Overridable Function OpzioniPerDitta() As Boolean
        Dim strSQL As String = ""
        Try
            ' A single row with rd_dipaz = 'S' is enough to make the method return True.
            strSQL = "SELECT rd_dipaz FROM REGDIR WHERE UPPER(rd_liv1) = 'OPZIONI' AND rd_dipaz = 'S'"
            If OpenRecordset(strSQL, DBTIPO.DBPRC).Rows.Count = 0 Then
                Return False
            End If
            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

    Public Overridable Function CheckEsistenzaOpzioni() As Integer
        Try
            ' Passing an empty string makes the other overload fall back to its default property
            ' name.
            Return CheckEsistenzaOpzioni("")
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function CheckEsistenzaOpzioni(ByVal strNomprop As String) As Integer
        Dim strSQL As String = ""
        Dim dttOut As New DataTable
        Try
            Dim parValue As Object = Nothing
            Dim arrParValue As New ArrayList(New Object() {strNomprop})
            ' If a custom class handles the call, its value is converted to an integer and
            ' returned, and the query never runs.
            If CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), arrParValue, parValue) Then Return NTSCInt(parValue)

            ' A blank name, including one made only of spaces, becomes
            ' 'DeterminaBolliSuOperazEsenti'. Only rows with '.' in both rp_liv2 and rp_liv3 are
            ' counted.
            strSQL = "SELECT COUNT(*) AS Records FROM regprop WHERE rp_nomprop = " & CStrSQL(IIf(strNomprop.Trim = "", "DeterminaBolliSuOperazEsenti", strNomprop).ToString) & " AND rp_liv2 = '.' AND rp_liv3 = '.'"
            dttOut = OpenRecordset(strSQL, DBTIPO.DBPRC)
            If dttOut.Rows.Count > 0 Then
                Return NTSCInt(dttOut.Rows(0).Item("Records"))
            End If

            Return 0
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))
        Finally
            ' This cleanup runs on every path, including after Return, because the count has
            ' already been read out as an integer. The DataTable created at the declaration is
            ' replaced by the query result before this point.
            dttOut.Clear()
            dttOut.Dispose()
        End Try

    End Function

    Public Overridable Function RitornaValProp(ByVal strLiv1 As String, _
                                              ByVal strLiv2 As String, _
                                              ByVal strLiv3 As String, _
                                              ByVal strNomprop As String, _
                                              ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""
        Try
            ' Both sides are upper-cased, so the match ignores case. The val column joins code and
            ' description, so '10' with 'Esente' becomes '10 - Esente'.
            strSQL = "SELECT vp_valore AS cod, vp_valore + ' - ' + vp_descrval AS val FROM VALPROP " & _
                     "WHERE UPPER(vp_liv1) = " & CStrSQL(strLiv1.ToUpper) & _
                     " AND UPPER(vp_liv2) = " & CStrSQL(strLiv2.ToUpper) & _
                     " AND UPPER(vp_liv3) = " & CStrSQL(strLiv3.ToUpper) & _
                     " AND UPPER(vp_nomprop) = " & CStrSQL(strNomprop.ToUpper)

            dttOut = OpenRecordset(strSQL, DBTIPO.DBPRC)
            ' When no rows are found, the returned table has already been disposed, so a caller
            ' must not use dttOut after getting False.
            If dttOut.Rows.Count = 0 Then
                dttOut.Clear()
                dttOut.Dispose()
                Return False
            End If
            Return True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function


End Class
