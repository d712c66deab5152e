Option Strict Off
Option Explicit On

''' <summary>
''' Data layer of CLEECCRDB: works on the transit database (and its server's master) reached by the
''' connection string the screen builds, not on the company database.
''' </summary>
Public Class CLDECCRDB
    Inherits CLD__BASE

    ''' <summary>Opens a connection of the SQL Server provider on strConn.</summary>
    Private Function ApriCn(ByVal strConn As String) As DbConnection
        Dim dbConn As DbConnection = GetFactory(CLE__APP.DBTIPO.DBAZI).CreateConnection()
        dbConn.ConnectionString = strConn
        dbConn.Open()
        Return dbConn
    End Function

    Private Function Comando(ByVal dbConn As DbConnection, ByVal strSQL As String, ByVal ParamArray valori() As Object) As DbCommand
        Dim cmd As DbCommand = dbConn.CreateCommand()
        cmd.CommandText = strSQL
        For i As Integer = 0 To valori.Length - 1
            Dim p As DbParameter = cmd.CreateParameter()
            p.ParameterName = "@p" & i
            p.Value = If(valori(i), DBNull.Value)
            cmd.Parameters.Add(p)
        Next
        Return cmd
    End Function

    Private Function Leggi(ByVal strConn As String, ByVal strSQL As String, ByVal ParamArray valori() As Object) As DataTable
        Dim dtt As New DataTable
        Using dbConn As DbConnection = ApriCn(strConn)
            Dim da As DbDataAdapter = GetFactory(CLE__APP.DBTIPO.DBAZI).CreateDataAdapter()
            da.SelectCommand = Comando(dbConn, strSQL, valori)
            da.Fill(dtt)
        End Using
        Return dtt
    End Function

    Private Function Esegui(ByVal strConn As String, ByVal strSQL As String, ByVal ParamArray valori() As Object) As Integer
        Using dbConn As DbConnection = ApriCn(strConn)
            Return Comando(dbConn, strSQL, valori).ExecuteNonQuery()
        End Using
    End Function

    Private Shared Function NomeSQL(ByVal strNome As String) As String
        Return "[" & strNome.Replace("]", "]]") & "]"
    End Function

    Public Overridable Function GetTablesList(ByVal strConn As String, ByVal strDatabaseName As String, ByVal strSchema As String) As DataTable
        Return Leggi(strConn, "SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_CATALOG = @p0 AND TABLE_SCHEMA = @p1 AND TABLE_TYPE = 'BASE TABLE'", strDatabaseName, strSchema)
    End Function

    ''' <summary>One row per view: name and definition (the text it was created with).</summary>
    Public Overridable Function GetViewsInfo(ByVal strConn As String, ByVal strDatabaseName As String, ByVal strSchema As String) As DataTable
        Return Leggi(strConn, "SELECT TABLE_NAME AS name, VIEW_DEFINITION AS definition FROM INFORMATION_SCHEMA.VIEWS WHERE TABLE_CATALOG = @p0 AND TABLE_SCHEMA = @p1", strDatabaseName, strSchema)
    End Function

    ''' <summary>The databases of the server (name, filename); master first, so row 0 gives its data folder.</summary>
    Public Overridable Function GetMasterData(ByVal strMasterConn As String) As DataTable
        Return Leggi(strMasterConn, "SELECT name, filename FROM master.dbo.sysdatabases ORDER BY dbid")
    End Function

    Public Overridable Function CheckPermessiSqlServerUser(ByVal strMasterConn As String) As Boolean
        Dim dtt As DataTable = Leggi(strMasterConn, "SELECT HAS_PERMS_BY_NAME(NULL, NULL, 'CREATE ANY DATABASE') AS xx_perm")
        Return dtt.Rows.Count > 0 AndAlso NTSCInt(dtt.Rows(0)!xx_perm) = 1
    End Function

    ''' <summary>The major version of the server (10 = 2008).</summary>
    Public Overridable Function GetServerVersion(ByVal strMasterConn As String) As String
        Dim dtt As DataTable = Leggi(strMasterConn, "SELECT CAST(SERVERPROPERTY('ProductVersion') AS VARCHAR(50)) AS xx_vers")
        If dtt.Rows.Count = 0 Then Return "0"
        Return NTSCStr(dtt.Rows(0)!xx_vers).Split("."c)(0)
    End Function

    Public Overridable Function CreaDB(ByVal strMasterConn As String, ByVal strDBNome As String, ByVal strDirMdf As String, ByVal strDirLdf As String) As Boolean
        Dim strNome As String = strDBNome.Trim
        Esegui(strMasterConn, "CREATE DATABASE " & NomeSQL(strNome) & _
               " ON PRIMARY (NAME = " & CStrSQL(strNome) & ", FILENAME = " & CStrSQL(System.IO.Path.Combine(strDirMdf.Trim, strNome & ".mdf")) & ")" & _
               " LOG ON (NAME = " & CStrSQL(strNome & "_log") & ", FILENAME = " & CStrSQL(System.IO.Path.Combine(strDirLdf.Trim, strNome & "_log.ldf")) & ")")
        Return True
    End Function

    ''' <summary>Registers the company database server on the transit server, logging in as strLogin.</summary>
    Public Overridable Function CreaLinkedServer(ByVal strMasterConn As String, ByVal strServerDB As String, ByVal strNomeDB As String, _
                                                 ByVal strLogin As String, ByVal strPassword As String) As Boolean
        If Leggi(strMasterConn, "SELECT name FROM sys.servers WHERE name = @p0", strServerDB).Rows.Count = 0 Then
            Esegui(strMasterConn, "EXEC sp_addlinkedserver @server = @p0, @srvproduct = N'SQL Server'", strServerDB)
        End If
        Esegui(strMasterConn, "EXEC sp_addlinkedsrvlogin @rmtsrvname = @p0, @useself = 'false', @rmtuser = @p1, @rmtpassword = @p2", strServerDB, strLogin, strPassword)
        Return True
    End Function

    Public Overridable Function EliminaVista(ByVal strConn As String, ByVal strNomeVista As String, ByVal strSchema As String) As Boolean
        Esegui(strConn, "DROP VIEW " & NomeSQL(strSchema) & "." & NomeSQL(strNomeVista))
        Return True
    End Function

    Public Overridable Sub DropView(ByVal strConn As String, ByVal strNomeVista As String)
        Esegui(strConn, "DROP VIEW [dbo]." & NomeSQL(strNomeVista))
    End Sub

    Public Overridable Sub ExecuteScriptOpenCloseCn(ByVal strConn As String, ByVal strScript As String)
        Esegui(strConn, strScript)
    End Sub

    Public Overridable Function GetStartsWith_CreateView(ByVal strNome As String) As String
        Return "CREATE VIEW [dbo].[" & strNome & "]"
    End Function

    Public Overridable Function GetStartsWith_CreateTable(ByVal strNome As String) As String
        Return "CREATE TABLE [dbo].[" & strNome & "]"
    End Function

    ''' <summary>The row of a new releasex: the last version (1.4) with the filter settings of the dictionary.</summary>
    Public Overridable Sub InsertIntoReleasex(ByVal dctEstremi As Dictionary(Of String, String))
        Esegui(dctEstremi.Item("DatabaseSqlConn"), "INSERT INTO releasex (rel_major, rel_minor, rel_soloartvis, rel_soloditta) VALUES (1, 4, @p0, @p1)", _
               If(CBool(dctEstremi.Item("SoloArticoliVisibiliDaECommerce")), -1, 0), dctEstremi.Item("SoloDitta"))
    End Sub

    Public Overridable Function GetSQL_InsertDefaultsIntoReleasex() As String
        Return "INSERT INTO releasex (rel_major, rel_minor, rel_soloartvis, rel_soloditta) VALUES (1, 4, -1, '')"
    End Function

    Public Overridable Function GetSQL_UpdateReleasexAllUltimaVersione() As String
        Return "UPDATE releasex SET rel_major = 1, rel_minor = 4"
    End Function

    Public Overridable Function IsRELEASEXExists(ByVal strConn As String) As Boolean
        Return Leggi(strConn, "SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = 'releasex'").Rows.Count > 0
    End Function

    Public Overridable Function GetVersioneDBTransito(ByVal strConn As String) As DataTable
        Return Leggi(strConn, "SELECT * FROM releasex ORDER BY rel_major DESC, rel_minor DESC")
    End Function

    ''' <summary>Runs the upgrade statements in order, all or none.</summary>
    Public Overridable Function AggiornaAllUltimaVersione(ByVal strConn As String, ByVal lstQuery As List(Of String)) As Boolean
        Using dbConn As DbConnection = ApriCn(strConn)
            Using tra As DbTransaction = dbConn.BeginTransaction()
                For Each strSQL As String In lstQuery
                    Dim cmd As DbCommand = Comando(dbConn, strSQL)
                    cmd.Transaction = tra
                    cmd.ExecuteNonQuery()
                Next
                tra.Commit()
            End Using
        End Using
        Return True
    End Function
End Class
