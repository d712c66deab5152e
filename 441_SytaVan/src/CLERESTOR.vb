''' <summary>
''' Entity of the purchase history screen FRMRESTOR (library BERESTOR): the sale document rows of a
''' customer (or of all customers) that the screen's filters pick, the selection formula that prints
''' the same rows, and the folder of the article pictures. Data class CLDRESTOR (442).
''' </summary>
Public Class CLERESTOR
    Inherits CLERECORE

    Public oCldStor As CLDRESTOR

    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, _
                                   ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDRESTOR"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        oCldStor = CType(ocldBase, CLDRESTOR)
        Return True
    End Function

    ''' <summary>The format of quantities in the company's decimals.</summary>
    Public Overridable Function FormatQta() As String
        Return oApp.FormatQta
    End Function

    ''' <summary>The article pictures' folder: "Images" beside the reports' folder, with its separator.</summary>
    Public Overridable Function SetImagesDir() As String
        Dim strDir As String = oApp.RptDir.TrimEnd("\"c, "/"c)
        Dim nSep As Integer = Math.Max(strDir.LastIndexOf("\"c), strDir.LastIndexOf("/"c))
        Return AddDirSep(If(nSep >= 0, strDir.Substring(0, nSep + 1), "") & "Images")
    End Function

    ''' <summary>The document rows that the filters in drFiltri pick (see CLDRESTOR.GetPrecAcquisti).</summary>
    Public Overridable Function GetPrecAcquisti(ByVal drFiltri As DataRow, ByRef dttPrec As DataTable) As Boolean
        Try
            Return oCldStor.GetPrecAcquisti(strDittaCorrente, drFiltri, dttPrec)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The record selection formula of the history print: the same filters as GetPrecAcquisti, on
    ''' the report's fields of movmag and testmag.
    ''' </summary>
    Public Overridable Function GeneraQueryStampa(ByVal drFiltri As DataRow, ByRef strQuery As String) As Boolean
        Try
            strQuery = "{movmag.codditt} = " & CStrSQL(strDittaCorrente)
            If NTSCInt(drFiltri!CONTO) <> 0 Then strQuery &= " AND {testmag.tm_conto} = " & NTSCInt(drFiltri!CONTO).ToString
            If NTSCStr(drFiltri!ARTICOLO).Trim <> "" Then strQuery &= " AND {movmag.mm_codart} = " & CStrSQL(NTSCStr(drFiltri!ARTICOLO).Trim)
            If NTSCStr(drFiltri!DESCR).Trim <> "" Then strQuery &= " AND {movmag.mm_descr} LIKE " & CStrSQL("*" & NTSCStr(drFiltri!DESCR).Trim & "*")
            If IsDate(drFiltri!DATA) Then
                Dim d As Date = CDate(drFiltri!DATA)
                strQuery &= " AND {testmag.tm_datdoc} >= Date(" & d.Year & "," & d.Month & "," & d.Day & ")"
            End If
            If NTSCStr(drFiltri!OPERATORE).Trim <> "" Then strQuery &= " AND {testmag.tm_opnome} = " & CStrSQL(NTSCStr(drFiltri!OPERATORE).Trim)
            If NTSCInt(drFiltri!NEGOZIO) <> 0 Then strQuery &= " AND {testmag.tm_codstab} = " & NTSCInt(drFiltri!NEGOZIO).ToString
            If NTSCStr(drFiltri!TIPODOC).Trim <> "" Then
                strQuery &= " AND {movmag.mm_tipork} = " & CStrSQL(NTSCStr(drFiltri!TIPODOC).Trim)
            Else
                strQuery &= " AND {movmag.mm_tipork} IN [" & CLDRESTOR.TIPIVENDITA & "]"
            End If
            If NTSCInt(drFiltri!ANNODOC) <> 0 Then strQuery &= " AND {movmag.mm_anno} = " & NTSCInt(drFiltri!ANNODOC).ToString
            If NTSCStr(drFiltri!SERIEDOC).Trim <> "" Then strQuery &= " AND {movmag.mm_serie} = " & CStrSQL(NTSCStr(drFiltri!SERIEDOC).Trim)
            If NTSCInt(drFiltri!NUMDOC) <> 0 Then strQuery &= " AND {movmag.mm_numdoc} = " & NTSCInt(drFiltri!NUMDOC).ToString
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function
End Class
