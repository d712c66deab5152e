Imports System.Reflection

''' <summary>
''' 068 (FRM__SPAR): what the window asks of the entity: the setups
''' the operator may use, the run of an action query, the value picked for a parameter, and the
''' checks of the filter and order values against the types of the setup's fields
''' (pz_tipoN / pz_tiposN: 3 to 7 numbers, 8 dates, 10 and 11 text).
''' </summary>
Partial Public Class CLE__SPAR

    ''' <summary>The setups the operator (or the operator's group) may run, in strElencoCodici; empty when none is restricted (all of them).</summary>
    Public Overridable Function LeggiOpzioniUt() As Boolean
        Dim dtt As DataTable = Nothing
        Try
            oCldSpar.RiempiParstagacc()
            oCldSpar.GetParstagacc(dtt)
            strElencoCodici = ""
            For Each dtr As DataRow In dtt.Rows
                If strElencoCodici <> "" Then strElencoCodici &= ", "
                strElencoCodici &= CStrSQL(NTSCStr(dtr!pza_codform).Trim)
            Next
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>Codes and titles of the setups of strElencoCodici (table PARSTAG).</summary>
    Public Overridable Function GetCodici(ByRef ds As DataSet) As Boolean
        Return oCldSpar.GetCodici(ds, strElencoCodici)
    End Function

    ''' <summary>Runs the action query strSQL; nRec the rows it touched.</summary>
    Public Overridable Function Esegui(ByVal strSQL As String, ByRef nRec As Integer) As Boolean
        Return oCldSpar.Esegui(strSQL, nRec)
    End Function

    ''' <summary>The first word of strTesto ("R01 - Vendite" gives "R01").</summary>
    Public Overridable Function PrimaParola(ByVal strTesto As String) As String
        Dim strT As String = NTSCStr(strTesto).Trim
        Dim i As Integer = strT.IndexOf(" "c)
        If i < 0 Then Return strT
        Return strT.Substring(0, i)
    End Function

    ''' <summary>Writes strValore as the value of filter field nCampo (pz_valN) of setup strCodform.</summary>
    Public Overridable Function SalvaValore(ByVal nCampo As Integer, ByVal strCodform As String, ByVal strValore As String) As Boolean
        For Each dtr As DataRow In dsShared.Tables("PARSTAG").Rows
            If dtr.RowState <> DataRowState.Deleted AndAlso NTSCStr(dtr!pz_codform).Trim = strCodform.Trim Then
                dtr("pz_val" & nCampo.ToString) = strValore
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>The setup row whose code is the first word of strParstag.</summary>
    Private Function RigaSetup(ByVal strParstag As String) As DataRow
        Dim strCod As String = PrimaParola(strParstag)
        For Each dtr As DataRow In dsShared.Tables("PARSTAG").Rows
            If dtr.RowState <> DataRowState.Deleted AndAlso NTSCStr(dtr!pz_codform).Trim = strCod Then Return dtr
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' A field with a description needs an operator and, unless it is IS (NOT) NULL, a value fit
    ''' for the type nTipo; otherwise it says which field and gives False.
    ''' </summary>
    Private Function ValoreAdatto(ByVal nCampo As Integer, ByVal nTipo As Integer, ByVal strOp As String, ByVal strDescam As String, ByVal strVal As String) As Boolean
        If strDescam.Trim = "" Then Return True
        If strOp.Trim.ToUpper = "IS NULL" OrElse strOp.Trim.ToUpper = "IS NOT NULL" Then Return True
        Dim strErr As String = ""
        If strOp.Trim = "" Then
            strErr = "Campo |" & nCampo.ToString & "| '|" & strDescam & "|': indicare l'operatore."
        ElseIf strVal.Trim = "" Then
            strErr = "Campo |" & nCampo.ToString & "| '|" & strDescam & "|': indicare il valore."
        ElseIf nTipo >= 3 AndAlso nTipo <= 7 AndAlso Not IsNumeric(strVal) Then
            strErr = "Campo |" & nCampo.ToString & "| '|" & strDescam & "|': il valore '|" & strVal & "|' non è numerico."
        ElseIf nTipo = 8 AndAlso Not IsDate(strVal) Then
            strErr = "Campo |" & nCampo.ToString & "| '|" & strDescam & "|': il valore '|" & strVal & "|' non è una data."
        End If
        If strErr = "" Then Return True
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 135010110000000001, strErr)))
        Return False
    End Function

    ''' <summary>The filter values 1 to 15 of setup strParstag (operators, descriptions and values 1-10, then 11-15) against the types pz_tipoN.</summary>
    Public Overridable Function ControllaValoreCampo(ByVal strParstag As String, _
        ByVal strOp1 As String, ByVal strOp2 As String, ByVal strOp3 As String, ByVal strOp4 As String, ByVal strOp5 As String, ByVal strOp6 As String, ByVal strOp7 As String, ByVal strOp8 As String, ByVal strOp9 As String, ByVal strOp10 As String, _
        ByVal strDes1 As String, ByVal strDes2 As String, ByVal strDes3 As String, ByVal strDes4 As String, ByVal strDes5 As String, ByVal strDes6 As String, ByVal strDes7 As String, ByVal strDes8 As String, ByVal strDes9 As String, ByVal strDes10 As String, _
        ByVal strVal1 As String, ByVal strVal2 As String, ByVal strVal3 As String, ByVal strVal4 As String, ByVal strVal5 As String, ByVal strVal6 As String, ByVal strVal7 As String, ByVal strVal8 As String, ByVal strVal9 As String, ByVal strVal10 As String, _
        ByVal strOp11 As String, ByVal strOp12 As String, ByVal strOp13 As String, ByVal strOp14 As String, ByVal strOp15 As String, _
        ByVal strDes11 As String, ByVal strDes12 As String, ByVal strDes13 As String, ByVal strDes14 As String, ByVal strDes15 As String, _
        ByVal strVal11 As String, ByVal strVal12 As String, ByVal strVal13 As String, ByVal strVal14 As String, ByVal strVal15 As String) As Boolean
        Dim aOp() As String = {"", strOp1, strOp2, strOp3, strOp4, strOp5, strOp6, strOp7, strOp8, strOp9, strOp10, strOp11, strOp12, strOp13, strOp14, strOp15}
        Dim aDes() As String = {"", strDes1, strDes2, strDes3, strDes4, strDes5, strDes6, strDes7, strDes8, strDes9, strDes10, strDes11, strDes12, strDes13, strDes14, strDes15}
        Dim aVal() As String = {"", strVal1, strVal2, strVal3, strVal4, strVal5, strVal6, strVal7, strVal8, strVal9, strVal10, strVal11, strVal12, strVal13, strVal14, strVal15}
        Return ControllaValori(strParstag, "pz_tipo", 15, aOp, aDes, aVal)
    End Function

    ''' <summary>The order values 1 to 5 of setup strParstag against the types pz_tiposN.</summary>
    Public Overridable Function ControllaValoreCampoS(ByVal strParstag As String, _
        ByVal strOp1 As String, ByVal strOp2 As String, ByVal strOp3 As String, ByVal strOp4 As String, ByVal strOp5 As String, _
        ByVal strDes1 As String, ByVal strDes2 As String, ByVal strDes3 As String, ByVal strDes4 As String, ByVal strDes5 As String, _
        ByVal strVal1 As String, ByVal strVal2 As String, ByVal strVal3 As String, ByVal strVal4 As String, ByVal strVal5 As String) As Boolean
        Dim aOp() As String = {"", strOp1, strOp2, strOp3, strOp4, strOp5}
        Dim aDes() As String = {"", strDes1, strDes2, strDes3, strDes4, strDes5}
        Dim aVal() As String = {"", strVal1, strVal2, strVal3, strVal4, strVal5}
        Return ControllaValori(strParstag, "pz_tipos", 5, aOp, aDes, aVal)
    End Function

    Private Function ControllaValori(ByVal strParstag As String, ByVal strColTipo As String, ByVal nCampi As Integer, ByVal aOp() As String, ByVal aDes() As String, ByVal aVal() As String) As Boolean
        Try
            Dim dtr As DataRow = RigaSetup(strParstag)
            If dtr Is Nothing Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 135010110000000002, "Formato di stampa '|" & strParstag & "|' inesistente.")))
                Return False
            End If
            For i As Integer = 1 To nCampi
                Dim nTipo As Integer = 0
                If dtr.Table.Columns.Contains(strColTipo & i.ToString) Then nTipo = NTSCInt(dtr(strColTipo & i.ToString))
                If Not ValoreAdatto(i, nTipo, NTSCStr(aOp(i)), NTSCStr(aDes(i)), NTSCStr(aVal(i))) Then Return False
            Next
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function
End Class
