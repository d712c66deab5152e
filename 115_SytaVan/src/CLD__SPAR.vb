' Reads and writes the PARSTAG records, their access table parstagacc and related lookup data in
' the DBAZI database. Each method builds its SQL as a string and runs it through the inherited
' OpenRecordset or Execute. Except for GetGrspData, every method wraps failures in an NTSException
' built by CLN__STD.GestError. RiempiParstagacc moves per-user CanExecute entries from regprop
' into parstagacc and then removes them. GetParstagacc reads back the codes granted to the current
' user's name or group.
Imports System.Data.Common
Imports System.Data
Imports System.Windows.Forms

Public Class CLD__SPAR
    Inherits CLD__BASE

    ''' <summary>
    ''' Fills ds with a table named PARSTAG holding code and title, and returns True. Any error is
    ''' rethrown, so False is never returned to the caller.
    ''' </summary>
    Public Overridable Function GetCodici(ByRef ds As DataSet, ByVal strElencoCodici As String) As Boolean
        Dim strSQL As String = ""
        Dim bOrderDesc As Boolean = False

        GetCodici = False

        Try
            ' When this setting is on, the list is sorted by Pz_Titstam; otherwise it is sorted by
            ' Pz_Codform.
            bOrderDesc = GetSettingBus("BS--SPAR", "RECENT", ".", "OrderByDesc", "0", "", "0")
            strSQL = "SELECT Pz_Codform, Pz_Titstam FROM PARSTAG"

            ' The list is pasted into IN (...) unchanged, so the caller must pass it already
            ' quoted and comma-separated, for example 'A','B'. An empty string selects every row.
            If strElencoCodici <> "" Then
                strSQL = strSQL + " WHERE Pz_Codform IN (" & strElencoCodici & ")"
            End If

            If bOrderDesc Then
                strSQL += " ORDER BY Pz_Titstam"
            Else
                strSQL += " ORDER BY Pz_Codform"
            End If

            ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "PARSTAG")

            GetCodici = True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Runs one statement inside its own transaction and reports the count returned by Execute
    ''' through nRec.
    ''' </summary>
    Public Overridable Function Esegui(ByVal strSQL As String, ByRef nRec As Integer) As Boolean
        Dim CurrDBCmd As DbConnection = Nothing

        Try
            CurrDBCmd = ApriDB(CLE__APP.DBTIPO.DBAZI)
            ApriTrans(CurrDBCmd)

            nRec = Execute(strSQL, CLE__APP.DBTIPO.DBAZI, CurrDBCmd)

            ' The transaction is closed before the connection is released.
            ChiudiTrans()
            CurrDBCmd.Close()

            Return True
        Catch ex As Exception
            ' On failure, an open transaction is rolled back and the connection is closed before
            ' the error is rethrown.
            If IsInTrans Then AnnullaTrans()
            If CurrDBCmd IsNot Nothing Then CurrDBCmd.Close()
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function GetParstag(ByRef ds As DataSet, ByVal strPz_Codform As String) As Boolean
        Dim strSQL As String = ""

        Try
            ' CStrSQL turns the code into an SQL string literal for the equality match.
            strSQL = "SELECT * FROM PARSTAG WHERE Pz_Codform = " & CLN__STD.CStrSQL(strPz_Codform)

            ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "PARSTAG")

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function GetHlvlData(ByVal strTabella As String, ByVal strCampo As String, ByVal strHlvlTabella As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            ' The column is aliased xx_valori so callers always read the same column name,
            ' whatever field was asked for.
            strSQL = "SELECT DISTINCT " & strCampo & " AS xx_valori FROM " & strHlvlTabella

            ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TAB")

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' The caller supplies the full query. Errors are not thrown here: the message comes back in
    ''' strErr and the result is False.
    ''' </summary>
    Public Overridable Function GetGrspData(ByVal strSQL As String, ByRef ds As DataSet, ByRef strErr As String) As Boolean
        Try
            ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TAB")
            Return True
        Catch ex As Exception
            strErr = ex.Message
            Return False
        End Try

    End Function

    Public Overridable Function RiempiParstagacc() As Boolean

        Dim strSql As String = ""
        Dim dtt As New DataTable
        Dim row As DataRow
        Dim i As Integer = 0
        Dim strTmp As String
        Try
            strSql = "SELECT rp_idut, rp_valprop FROM regprop " & _
            "WHERE rp_liv1 = 'BS--SPAR' AND rp_liv2 = 'OPZIONIUT' " & _
            "AND rp_nomprop = 'CanExecute'"
            dtt = OpenRecordset(strSql, CLE__APP.DBTIPO.DBAZI)
            For Each row In dtt.Rows
                ' Values are split on both ';' and ','. For example, "A; B," yields the trimmed
                ' codes A and B, and the empty tail is skipped.
                For Each strTmp In CLN__STD.NTSCStr(row("rp_valprop")).Split(";"c, ","c)
                    If strTmp.Trim <> "" Then
                        strSql = "INSERT INTO parstagacc (pza_codform, pza_nome, pza_ruolo) " & _
                            " VALUES (" & CLN__STD.CStrSQL(strTmp.Trim) & ", " & CLN__STD.CStrSQL(row("rp_idut")) & ", ' ')"
                        ' A failed insert is ignored, so one bad row does not stop the others.
                        Try
                            Execute(strSql, CLE__APP.DBTIPO.DBAZI)
                        Catch ex As Exception
                        End Try
                    End If
                Next
            Next
            ' The source rows are deleted whenever any were read, even if some of their inserts
            ' failed.
            If dtt.Rows.Count > 0 Then
                strSql = "DELETE regprop WHERE rp_liv1 = 'BS--SPAR' AND rp_liv2 = 'OPZIONIUT' " & _
                "AND rp_nomprop = 'CanExecute'"
                Execute(strSql, CLE__APP.DBTIPO.DBAZI)
            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSql, oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function GetParstagacc(ByRef dttOut As DataTable) As Boolean

        Dim strsql As String = ""
        Try
            ' A row matches on either the user name or the group, so the same code can appear
            ' twice.
            strsql = "SELECT pza_codform FROM parstagacc " & _
                " WHERE pza_nome = " & CLN__STD.CStrSQL(oApp.User.Nome) & _
                " OR pza_ruolo = " & CLN__STD.CStrSQL(oApp.User.Gruppo)

            dttOut = OpenRecordset(strsql, CLE__APP.DBTIPO.DBAZI)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strsql, oApp.InfoError, "", False))
        End Try
    End Function

End Class
