Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD

''' <summary>
''' Entity of the bank branch codes (ABICAB: Abi, Cab, town; TABABI: the banks), as the Abi/Cab
''' dialog FRM__SABI uses it: to pick an existing branch (bAbicApri) or to check a new one
''' (bAbicNuovo). No data class of its own: the few reads go through CLD__BASE, with parameters.
''' </summary>
Public Class CLE__ABIC
    Inherits CLE__BASN

    ''' <summary>Set by the caller: the dialog picks an existing branch.</summary>
    Public bAbicApri As Boolean = False
    ''' <summary>Set by the caller: the dialog takes the codes of a new branch.</summary>
    Public bAbicNuovo As Boolean = False

    ''' <summary>The description of bank strAbi in TABABI ("" when there is none).</summary>
    Public Overridable Function DesAbi(ByVal strAbi As String, ByRef strDesc As String) As Boolean
        Try
            Dim dtt As DataTable = ocldBase.OpenRecordsetPar("SELECT tb_desabi FROM tababi WHERE tb_codabi = @p0", CLE__APP.DBTIPO.DBAZI, NTSCInt(strAbi))
            strDesc = If(dtt.Rows.Count > 0, NTSCStr(dtt.Rows(0)!tb_desabi), "")
            Return dtt.Rows.Count > 0
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>The branches (ds table ABICAB) of Abi lAbi and Cab lCab (0: any) whose town begins with strComune.</summary>
    Public Overridable Function CheckAbiCab(ByVal lAbi As Integer, ByVal lCab As Integer, ByVal strComune As String, ByRef ds As DataSet) As Boolean
        Try
            Dim strSQL As String = "SELECT * FROM abicab WHERE (@p0 = 0 OR abcabi = @p0) AND (@p1 = 0 OR abccab = @p1)"
            If strComune.Trim <> "" Then strSQL &= " AND UPPER(abccomune) LIKE @p2"
            ds = Tabella(ocldBase.OpenRecordsetPar(strSQL & " ORDER BY abcabi, abccab", CLE__APP.DBTIPO.DBAZI, lAbi, lCab, strComune.Trim.ToUpper & "%"), "ABICAB")
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>The branch (ds table ABICAB) of Abi lAbi and Cab lCab, to refuse a new one that is there already.</summary>
    Public Overridable Function CheckAbiCabNuovo(ByVal lAbi As Integer, ByVal lCab As Integer, ByRef ds As DataSet) As Boolean
        Try
            ds = Tabella(ocldBase.OpenRecordsetPar("SELECT * FROM abicab WHERE abcabi = @p0 AND abccab = @p1", CLE__APP.DBTIPO.DBAZI, lAbi, lCab), "ABICAB")
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>The bank lAbi (ds table TABABI).</summary>
    Public Overridable Function CheckAbi(ByVal lAbi As Integer, ByRef ds As DataSet) As Boolean
        Try
            ds = Tabella(ocldBase.OpenRecordsetPar("SELECT * FROM tababi WHERE tb_codabi = @p0", CLE__APP.DBTIPO.DBAZI, lAbi), "TABABI")
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    Private Function Tabella(ByVal dtt As DataTable, ByVal strNome As String) As DataSet
        Dim ds As New DataSet
        dtt.TableName = strNome
        ds.Tables.Add(dtt)
        Return ds
    End Function
End Class
