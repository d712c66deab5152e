Imports System.Data.Common

''' <summary>
''' The data base class of the store synchronisation (library BDRGCORE), which CLERGCORE loads and
''' CLDRGCONF inherits: the report names to send to the stores, the update number of a store, the
''' import of the settings that reach a store as XML, and what the first-install export and import
''' of CLDRGCONF take from their base (the factory of a connection, the rows per export file, the
''' INSERT pieces of a whole exported row).
''' </summary>
Public Class CLDRGCORE
    Inherits CLD__BASE

    ''' <summary>
    ''' Rows per export file: GeneraPrimaInstallazione splits a table with this many rows or more
    ''' into DataSets of this size (_PART001, _PART002 ...).
    ''' </summary>
    Public nMaxRowInFile As Integer = 10000

    ''' <summary>
    ''' Opens a connection to the database tipoDb and gives back, in objFact, the factory that made
    ''' it, so that the caller can build further commands on the same provider.
    ''' </summary>
    Public Overridable Function ApriDB_P(ByVal tipoDb As CLE__APP.DBTIPO, ByRef objFact As DbProviderFactory) As DbConnection
        objFact = GetFactory(tipoDb)
        Return ApriDB(tipoDb)
    End Function

    ''' <summary>
    ''' The column list of an INSERT of every column of dtt, as exported (no prefix filter, no
    ''' parentheses: the caller writes them). Computed columns are not written.
    ''' </summary>
    Public Overridable Function GetQueryInsertFieldSync(ByVal dtt As DataTable) As String
        Dim strCampi As String = ""
        For Each dc As DataColumn In dtt.Columns
            If dc.Expression <> "" Then Continue For
            If strCampi <> "" Then strCampi &= ", "
            strCampi &= dc.ColumnName
        Next
        Return strCampi
    End Function

    ''' <summary>
    ''' The values of dtr for the columns of GetQueryInsertFieldSync, in the same order, each as an
    ''' SQL literal of its type (NULL for DBNull).
    ''' </summary>
    Public Overridable Function GetQueryInsertValueSync(ByVal dtt As DataTable, ByVal dtr As DataRow) As String
        Dim strValori As String = ""
        For Each dc As DataColumn In dtt.Columns
            If dc.Expression <> "" Then Continue For
            If strValori <> "" Then strValori &= ", "
            strValori &= ValoreSQL(dtr(dc), dc.DataType)
        Next
        Return strValori
    End Function

    ''' <summary>
    ''' The report files set up for program strProg in the report folder strFolder ("reports1",
    ''' "reports2"): the values of its options in regprop that name an .rpt file, one per row in
    ''' column "report". Program and folder are matched whatever their case.
    ''' </summary>
    Public Overridable Function SelectReportName(ByVal strProg As String, ByVal strFolder As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT DISTINCT rp_valprop AS report FROM regprop" & _
                     " WHERE UPPER(rp_liv1) = @p0" & _
                     " AND UPPER(rp_liv2) = @p1" & _
                     " AND UPPER(rp_valprop) LIKE '%.RPT'"
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBPRC, strProg.ToUpper, strFolder.ToUpper)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Records on the installation row of store lStab (reoffline) the update number it has
    ''' received, one character per part (the first four characters of AggNumber.txt).
    ''' </summary>
    Public Overridable Function UpdateAggNumber(ByVal strDitta As String, ByVal lStab As Integer, ByVal cNum1 As Char, ByVal cNum2 As Char, _
                                                ByVal cNum3 As Char, ByVal cNum4 As Char) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "UPDATE reoffline SET ro_numagg1 = @p0, ro_numagg2 = @p1" & _
                     ", ro_numagg3 = @p2, ro_numagg4 = @p3, ro_ultagg = @p4" & _
                     " WHERE codditt = @p5 AND ro_codstab = @p6"
            ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, CStr(cNum1), CStr(cNum2), CStr(cNum3), CStr(cNum4), Now, strDitta, lStab)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Writes the settings of dttImpostaz: rows of regprop that carry their key (rp_idut, rp_idaz,
    ''' rp_idtdoc) under that key, as Registro di Business's import writes them (a blank key as ' ');
    ''' other rows of regprop, or company options when they carry the rd_ columns and the company
    ''' (rd_idut their document type), where GetSettingBus and GetSettingBusDitt read them, under
    ''' the key that the folder gives. Each row replaces the one of its key.
    ''' </summary>
    Public Overridable Function ImportaImpostazioni(ByVal dttImpostaz As DataTable) As Boolean
        Try
            Dim bDitta As Boolean = dttImpostaz.Columns.Contains("rd_nomprop")
            Dim bChiave As Boolean = dttImpostaz.Columns.Contains("rp_idut") AndAlso dttImpostaz.Columns.Contains("rp_idaz") AndAlso dttImpostaz.Columns.Contains("rp_idtdoc")
            ' DataTable.ReadXml gives a blank key back as "" (or DBNull): regprop's blank key is ' '.
            Dim Chiave As Func(Of Object, String) = Function(o) If(NTSCStr(o).Trim = "", " ", NTSCStr(o))
            For Each dtr As DataRow In dttImpostaz.Rows
                If bDitta Then
                    SaveSettingBusDitt(NTSCStr(dtr("codditt")), NTSCStr(dtr("rd_liv1")), NTSCStr(dtr("rd_liv2")), NTSCStr(dtr("rd_liv3")), _
                                       NTSCStr(dtr("rd_nomprop")), NTSCStr(dtr("rd_valprop")), NTSCStr(dtr("rd_idut")))
                ElseIf bChiave Then
                    SalvaRegprop(NTSCStr(dtr("rp_liv1")), NTSCStr(dtr("rp_liv2")), NTSCStr(dtr("rp_liv3")), Chiave(dtr("rp_idut")), Chiave(dtr("rp_idaz")), _
                                 Chiave(dtr("rp_idtdoc")), NTSCStr(dtr("rp_nomprop")), NTSCStr(dtr("rp_valprop")))
                Else
                    SaveSettingBus(NTSCStr(dtr("rp_liv1")), NTSCStr(dtr("rp_liv2")), NTSCStr(dtr("rp_liv3")), _
                                   NTSCStr(dtr("rp_nomprop")), NTSCStr(dtr("rp_valprop")), If(dttImpostaz.Columns.Contains("rp_idtdoc"), NTSCStr(dtr("rp_idtdoc")), " "))
                End If
            Next
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

End Class
