' Builds and loads the initial data set for an offline installation. GeneraPrimaInstallazione
' reads each listed table from the database chosen by TIPODB and filters it by company, store or
' series. It drops timestamp and auto-increment columns and appends the rows to arTabelle as
' DataSets, splitting large tables into numbered parts. ImportPrimaSync takes such a list, empties
' the target tables and inserts every row inside one transaction, recovering each real table name
' from the four-character prefix and optional _PARTnnn suffix. Progress text is raised through
' NTSDalMessage with a Nothing sender.
Imports System.Data.Common

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Public Class CLDRGCONF
    Inherits CLDRGCORE

    Public Event NTSDalMessage As NTSEventHandler

    ''' <summary>
    ''' Registers this installation by adding a reoffline row with type 'S', store code 0 and the
    ''' current timestamp as last update. It returns True on success; any failure is rethrown as
    ''' NTSException.
    ''' </summary>
    Public Overridable Function InizializzaComeServer(ByVal strDitta As String, _
                        ByVal strCartella As String, _
                        ByVal lPorta As Integer) As Boolean

        Dim strSQL As String = ""

        Try
            'Else se è un locale INSERISCO la cartella con SERVER a S
            strSQL = "INSERT INTO reoffline (codditt, ro_tipoinst, ro_cartella, ro_porta, ro_codstab, ro_ultagg) " & _
                        " VALUES (" & CStrSQL(strDitta) & _
                        ", 'S', " & CStrSQL(strCartella) & ", " & lPorta & ", 0, " & CDataOraSQL(Now) & ")"

            Execute(strSQL)

            Return True
        Catch ex As Exception
            ' The wrapped error carries the SQL text that was running, which helps locate the
            ' failing statement.
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Returns False and sets strMsg when a listed table has no ordertbl entry. By then arTabelle
    ''' may already hold DataSets for earlier tables, so callers should discard it. lSerie selects
    ''' the progressive range used for the cash, points and closing tables.
    ''' </summary>
    Public Overridable Function GeneraPrimaInstallazione(ByVal strDitta As String, ByVal dttLista As DataTable, ByVal lNegozio As Integer, _
                        ByRef arTabelle As ArrayList, ByVal TIPODB As CLE__APP.DBTIPO, Optional ByVal lSerie As Integer = 0, Optional ByRef strMsg As String = "") As Boolean

        Dim objFact As DbProviderFactory = Nothing
        Dim dbComm As DbCommand = Nothing
        Dim dttOrderTbl As New DataTable
        Dim strSQL As String = ""
        Dim dbCn As DbConnection
        Dim dtsDati As DataSet
        Dim dtsOrderTbl As DataSet
        Dim dttDati As DataTable
        Dim sdrDati As System.Data.Common.DbDataReader
        Dim dttSchema As DataTable
        Dim strNomeTabella As String
        Dim strKeyProgressivo As String
        Dim lIni As Integer
        Dim lIndice As Integer
        Dim lNumRecs As Integer
        Dim dttPart As DataTable
        Dim i2 As Integer
        Dim lend As Integer

        Try

            ' The connection and command are used only to read column schemas. If ApriDB_P does
            ' not return a factory, one is taken from GetFactory for the same database type.
            dbCn = ApriDB_P(TIPODB, objFact)
            'IMPOSTAZIONI SU DBASE INTERNO
            If objFact Is Nothing Then objFact = GetFactory(TIPODB)

            dbComm = objFact.CreateCommand
            dbComm.Connection = dbCn

            ' ordertbl marks with ot_perditta = "S" the tables that are partitioned by company,
            ' which decides whether a codditt filter is added below.
            strSQL = "SELECT ot_nometab, ot_perditta FROM ordertbl"
            dttOrderTbl = OpenRecordset(strSQL, TIPODB)

            Dim strTabelle As String = ""
            ' Chooses the translated label shown in the progress message, depending on whether the
            ' company database or the other one is being read.
            If TIPODB = DBTIPO.DBAZI Then
                strTabelle = oApp.Tr(Me, 129881281297183142, "azienda")
            Else
                strTabelle = oApp.Tr(Me, 129881281394503218, "ARCPROC")
            End If

            'LEGGO DAL DBASE ESTERNO ODBC
            For lIndice = 0 To dttLista.Rows.Count - 1

                strNomeTabella = NTSCStr(dttLista.Rows(lIndice).Item("table"))

                RaiseEvent NTSDalMessage(Nothing, New NTSEventArgs("", _
                    oApp.Tr(Me, 129787971502105825, "Lettura dati |" & strTabelle & "|..." & vbCrLf & _
                    "(|" & lIndice + 1 & "/" & dttLista.Rows.Count & ":" & strNomeTabella & ")")))

                ' The key puts the list index, padded to four digits, in front of the name: index
                ' 7 and table "artico" give "0007artico". ImportPrimaSync strips exactly these
                ' four characters.
                strKeyProgressivo = lIndice.ToString("0000") & strNomeTabella

                Dim drOrderTbl As DataRow() = dttOrderTbl.Select("ot_nometab = " & CStrSQL(strNomeTabella))
                ' A table absent from ordertbl stops the whole export instead of being skipped.
                If drOrderTbl.Length = 0 Then
                    strMsg = oApp.Tr(Me, 129780873019531250, "Tabella '|" & strNomeTabella & "|' non trovata nella OrderTbl")
                    Return False
                End If
                strSQL = "SELECT * FROM " & strNomeTabella

                If NTSCStr(drOrderTbl(0).Item("ot_perditta")) = "S" Then
                    strSQL &= " WHERE codditt = " & CStrSQL(strDitta)
                End If

                ' The store filters are appended with AND, so they only extend a WHERE already
                ' added for per-company tables. They keep rows whose warehouse belongs to store
                ' lNegozio.
                Select Case strNomeTabella
                    Case "lotcpro"
                        strSQL &= " AND lp_magaz IN (SELECT tb_codmaga FROM tabmaga " & _
                                    "WHERE tb_codstab = " & lNegozio & ")"
                    Case "lotcprotc"
                        strSQL &= " AND apt_magaz IN (SELECT tb_codmaga FROM tabmaga " & _
                                    "WHERE tb_codstab = " & lNegozio & ")"
                    Case "lotcdef"
                        strSQL &= " AND ld_magaz IN (SELECT tb_codmaga FROM tabmaga " & _
                                    "WHERE tb_codstab = " & lNegozio & ")"
                    Case "lotcdeftc"
                        strSQL &= " AND adt_magaz IN (SELECT tb_codmaga FROM tabmaga " & _
                                    "WHERE tb_codstab = " & lNegozio & ")"
                    ' This case adds its own WHERE and keeps only rows with no end date, meaning
                    ' the latest version of each entry.
                    Case "comuni"

                        'PRENDO SOLO L'ULTIMA VERSIONE
                        strSQL &= " WHERE co_datfin IS NULL"

                    ' Each series owns a block of ten million progressives. With lSerie 3 the
                    ' range is 30000000 to 39999999, and only the row with the highest progressive
                    ' in it is exported. If the range is empty, MAX yields NULL and no row
                    ' matches.
                    Case "movcassa"
                        strSQL &= " AND mc_progr = (SELECT MAX(mc_progr) AS PUNTI FROM movcassa " & _
                                    "                   WHERE codditt = " & CStrSQL(strDitta) & _
                                    "                   AND mc_progr BETWEEN " & lSerie * 10000000 & " AND " & _
                                    (lSerie * 10000000) + 9999999 & _
                                     ")"
                    Case "movpunti"
                        strSQL &= " AND mp_progr = (SELECT MAX(mp_progr) AS PUNTI FROM movpunti " & _
                                    "                   WHERE codditt = " & CStrSQL(strDitta) & _
                                    "                   AND mp_progr BETWEEN " & lSerie * 10000000 & " AND " & _
                                    (lSerie * 10000000) + 9999999 & _
                                    ")"
                    Case "rechiusc"
                        strSQL &= " AND cc_progr = (SELECT MAX(cc_progr) AS PUNTI FROM rechiusc " & _
                                    "                   WHERE codditt = " & CStrSQL(strDitta) & _
                                    "                   AND cc_progr BETWEEN " & lSerie * 10000000 & " AND " & _
                                    (lSerie * 10000000) + 9999999 & _
                                    ")"
                    ' Replaces the whole query with an explicit column list. It is always filtered
                    ' by codditt, whatever ordertbl says.
                    Case "articotc"
                        strSQL = "SELECT codditt, " & _
                                   "art_codart, " & _
                                   "art_codform, " & _
                                   "art_coddire, " & _
                                   "art_nomefile, " & _
                                   "art_sm01, " & _
                                   "art_sm02, " & _
                                   "art_sm03, " & _
                                   "art_sm04, " & _
                                   "       art_sm05, art_sm06, art_sm07, art_sm08, art_sm09, art_sm10, art_sm11, " & _
                                   "art_sm12, art_sm13, art_sm14, art_sm15, " & _
                                   "       art_sm16, art_sm17, art_sm18, art_sm19, art_sm20, art_sm21, art_sm22, " & _
                                   "art_sm23, art_sm24, " & _
                                   "art_sx01, art_sx02, " & _
                                    "       art_sx03, art_sx04, art_sx05, art_sx06, art_sx07, art_sx08, art_sx09, " & _
                                    "art_sx10, art_sx11, art_sx12, art_sx13, " & _
                                    "       art_sx14, art_sx15, art_sx16, art_sx17, art_sx18, art_sx19, art_sx20, " & _
                                    "art_sx21, art_sx22, art_sx23, art_sx24, " & _
                                    "       art_mo01, art_mo02, art_mo03, art_mo04, art_mo05, art_mo06, " & _
                                    "art_mo07, art_mo08, art_mo09, art_mo10, art_mo11, " & _
                                    "       art_mo12, art_mo13, art_mo14, art_mo15, art_mo16, art_mo17, " & _
                                    "art_mo18, art_mo19, art_mo20, art_mo21, art_mo22, " & _
                                    "       art_mo23, art_mo24, " & _
                                    "art_ss01, art_ss02, " & _
                                    "art_ss03, art_ss04, art_ss05, art_ss06, art_ss07, art_ss08, art_ss09, " & _
                                    "       art_ss10, art_ss11, " & _
                                    "art_ss12, art_ss13, art_ss14, art_ss15, art_ss16, art_ss17, art_ss18, " & _
                                    "art_ss19, art_ss20, " & _
                                    "       art_ss21, art_ss22, art_ss23, art_ss24" & _
                                    "  FROM articotc " & _
                                    " WHERE codditt = " & CStrSQL(strDitta)
                End Select

                ' Tables whose query returns no rows add nothing to arTabelle, and their targets
                ' are later left untouched by the import.
                dtsOrderTbl = OpenRecordset(strSQL, TIPODB, strKeyProgressivo, Nothing)
                dttDati = dtsOrderTbl.Tables(0)
                If dttDati.Rows.Count = 0 Then
                    Continue For
                End If

                ' The ts column is removed so it is not part of the exported data.
                If dttDati.Columns.Contains("ts") Then dttDati.Columns.Remove("ts")

                ' KeyInfo makes the schema table report IsAutoIncrement. Those columns are then
                ' removed, so the INSERTs built from the remaining columns leave them out.
                dbComm.CommandText = "SELECT TOP 1 * FROM " & strNomeTabella
                sdrDati = dbComm.ExecuteReader(CommandBehavior.KeyInfo)

                dttSchema = sdrDati.GetSchemaTable()
                For lColumn As Integer = 0 To dttSchema.Rows.Count - 1
                    If CBool(dttSchema.Rows(lColumn).Item("IsAutoIncrement")) Then
                        dttDati.Columns.Remove(NTSCStr(dttSchema.Rows(lColumn)("ColumnName")))
                    End If
                Next

                ' The reader must be closed before the same command runs again for the next table.
                sdrDati.Close()

                'SE IL NUMERO DI RIGHE E' MINORE DEL NUMERO MASSIMO FACCIO UN FILE UNICO
                If dttDati.Rows.Count < nMaxRowInFile Then
                    dtsDati = dtsOrderTbl
                    arTabelle.Add(dtsDati)
                    dtsDati = New DataSet
                Else

                    'SUPERO IL MASSIMO DELLE RIGHE X FILE, PER LE TABELLE TROPPO PESANTI 
                    'DAL SERVER DIVIDO IN PIU' FILE

                    lNumRecs = 0
                    lend = 0
                    ' With nMaxRowInFile 1000 and 2500 rows, lIni takes 0, 1000 and 2000,
                    ' producing parts _PART001, _PART002 and _PART003 of 1000, 1000 and 500 rows.
                    For lIni = 0 To dttDati.Rows.Count - 1 Step nMaxRowInFile
                        lNumRecs += 1
                        dtsDati = New DataSet()
                        ' Clone copies only the structure. Rows are then copied one by one with
                        ' ImportRow, so each part is an independent table.
                        dtsDati.Tables.Add(dttDati.Clone)
                        dttPart = dtsDati.Tables(0)
                        dttPart.TableName = strKeyProgressivo & "_PART" & lNumRecs.ToString("000")

                        ' Counts the rows left from lIni, minus one, in the loaded table and caps
                        ' the result at nMaxRowInFile - 1. For the last part above: 2500 - 1 -
                        ' 2000 = 499.
                        lend = dtsOrderTbl.Tables(0).Rows.Count - 1 - lIni

                        If lend >= nMaxRowInFile Then
                            lend = nMaxRowInFile - 1
                        End If

                        'PER LE RIGHE SUCCESSIVE FINO AL MASSIMO DI FILE
                        For i2 = 0 To lend
                            dttPart.ImportRow(dttDati.Rows(i2 + lIni))
                        Next
                        arTabelle.Add(dtsDati)
                        dtsDati = New DataSet

                    Next
                End If

                ' Forces collection after each table, so memory held by its loaded data is
                ' reclaimed before the next table is read.
                System.GC.Collect()
                System.GC.WaitForPendingFinalizers()
                System.GC.Collect()

            Next
            ' The connection is closed only on the success path.
            dbCn.Close()

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Runs all deletes and then all inserts on one connection and one transaction. Any failure
    ''' rolls everything back and is rethrown, so the target is either fully replaced or left as it
    ''' was.
    ''' </summary>
    Public Overridable Function ImportPrimaSync(ByVal arImport As ArrayList, ByVal DBTIPO As CLE__APP.DBTIPO) As Boolean

        Dim dbCn As DbConnection = Nothing
        Dim dttTabella As New DataTable
        Dim lIndice As Integer
        Dim strSQL As String = ""
        Dim strInsSQL As String
        Dim strNomeTabella As String
        Dim i As Integer

        Try

            dbCn = ApriDB(DBTIPO)
            ApriTrans(dbCn)

            'SVUOTO TUTTE LE TABELLE 
            For lIndice = arImport.Count - 1 To 0 Step -1
                dttTabella = CType(arImport(lIndice), DataSet).Tables(0)
                strNomeTabella = dttTabella.TableName.Substring(4)

                RaiseEvent NTSDalMessage(Nothing, New NTSEventArgs("", oApp.Tr(Me, 129805248820877471, "Svuotamento tabelle in corso... |" & ArrDbl(NTSCDec(lIndice / arImport.Count) * 100, 1) & "%|")))

                '09/07/2009 - RIORGANIZZATO IL SISTEMA DI SPEZZETTAMENTO TABELLE
                'PER SAPERE SE IL FILE E' SPEZZETTATO CONTROLLO IL NOME DELLA TABELLA
                If strNomeTabella.IndexOf("_PART") = -1 Then
                    strSQL = "DELETE FROM " & strNomeTabella
                    Execute(strSQL, DBTIPO, dbCn)
                Else
                    'SE E' PARTITO DAL PRIMO FILE 
                    strNomeTabella = strNomeTabella.Split("_"c)(0)

                    ' Only the first part triggers the delete, so each split table is emptied
                    ' exactly once.
                    If dttTabella.TableName.IndexOf("_PART001") > -1 Then
                        strSQL = "DELETE FROM " & strNomeTabella
                        Execute(strSQL, DBTIPO, dbCn)
                    End If

                End If

            Next

            For i = 0 To arImport.Count - 1

                dttTabella = CType(arImport(i), DataSet).Tables(0)

                strNomeTabella = dttTabella.TableName.Substring(4)
                If strNomeTabella.IndexOf("_PART") > -1 Then
                    'SE STO TRADUCENDO NOME DA PART ALLA TABELLA CHE DEVO IMPORTARE 
                    strNomeTabella = strNomeTabella.Split("_"c)(0)
                End If

                RaiseEvent NTSDalMessage(Nothing, New NTSEventArgs("", oApp.Tr(Me, 129787954054360409, "Inserimento dati in corso... |" & ArrDbl(NTSCDec(i / arImport.Count) * 100, 1) & "%|")))

                'INIZIALIZZO LA QUERY PER L'INSERIMENTO DEI DATI*****************************
                strInsSQL = "INSERT INTO " & strNomeTabella & " (" & GetQueryInsertFieldSync(dttTabella) & ") VALUES ("

                For lIndice = 0 To dttTabella.Rows.Count - 1

                    Execute(strInsSQL & GetQueryInsertValueSync(dttTabella, dttTabella.Rows(lIndice)) & ")", DBTIPO, dbCn)

                Next

            Next

            ' Commits before closing. If the commit fails, the catch rolls back only when a
            ' transaction is still open.
            ChiudiTrans()
            dbCn.Close()

            Return True

        Catch ex As Exception
            If IsInTrans() Then
                AnnullaTrans()
            End If
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function


    ''' <summary>
    ''' Returns True when no other store of the company uses strSerie as its default series, and
    ''' False when at least one other store does. The current store lCodstab is excluded from the
    ''' check.
    ''' </summary>
    Public Overridable Function CheckSerieNoAltriNegozi(ByVal strDitta As String, _
                        ByVal lCodstab As Integer, _
                        ByVal strSerie As String) As Boolean

        Dim dttTabstab As DataTable
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT * FROM tabstab " & _
                     " WHERE codditt = " & CStrSQL(strDitta) & _
                            " AND tb_seriedef = " & CStrSQL(strSerie) & _
                            " AND tb_codstab <> " & lCodstab

            dttTabstab = OpenRecordset(strSQL, DBTIPO.DBAZI)

            If dttTabstab.Rows.Count = 0 Then Return True

            Return False

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

End Class
