' Data-access helpers for the CLD__MENU class. Each method builds an SQL string, runs it through
' the inherited OpenRecordset or Execute against either the default database or the one selected
' by DBTIPO.DBAZI, and hands back a scalar or a DataTable through a ByRef parameter. Every method
' catches any exception and rethrows it as an NTSException built by GestError from the failing SQL
' text. GetMnuOperatCustom and SetMnuOperatCustom read and rewrite the same slice of menuop rows
' (mnolivellopr '1', mnoliv2pr '99'), so one can round-trip what the other returns. GetVerArchivi
' compares nothing itself: it gathers release strings from both databases and from two .modx XML
' files under oApp.CmbDir.
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.IO
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports System.Reflection

Partial Public Class CLD__MENU
    Inherits CLD__BASE

    ''' <summary>
    ''' Combines the mastro code for a company and mastro type with an account number into one
    ''' integer. The multiplier depends on the first row's tb_struttura. Example: tb_codmast 3,
    ''' structure "A", nConto 25 gives 3 * 100000 + 25 = 300025. With no matching row, nConto is
    ''' returned unchanged.
    ''' </summary>
    Public Overridable Function AggiungiMastroCF(
            ByVal strDitta As String, _
            ByVal strTipo As String, _
            ByVal nConto As Integer) As Integer

        Dim strSQL As String = ""
        Dim dttDati As New DataTable
        Dim nCodSpec As Integer = 0
        Dim nContoOnResultset As Integer = nConto

        Try
            ' The ascending ORDER BY makes row 0 the lowest mastro code, and only that row is
            ' used.
            strSQL = "SELECT tb_codmast, tb_struttura FROM (tabmast INNER JOIN tabanaz ON tabmast.tb_codpcon = tabanaz.tb_azcodpcon) " & _
                     " INNER JOIN tabpcon ON tabmast.tb_codpcon = tabpcon.tb_codpcon " & _
                     " WHERE codditt = " & CStrSQL(strDitta) & " AND tb_tipomast = " & CStrSQL(strTipo) & _
                     " ORDER BY tb_codmast ASC"

            dttDati = OpenRecordset(strSQL)

            If dttDati.Rows.Count > 0 Then
                ' Default multiplier, kept when tb_struttura is none of the listed letters.
                nCodSpec = 10000
                Select Case dttDati.Rows(0)("tb_struttura").ToString
                    Case "S"
                        nCodSpec = 10000
                    Case "A"
                        nCodSpec = 100000
                    Case "B"
                        nCodSpec = 1000000
                    Case "C"
                        nCodSpec = 1000000
                    Case "D"
                        nCodSpec = 100000
                End Select
                nContoOnResultset = NTSCInt(dttDati.Rows(0)("tb_codmast")) * nCodSpec + nConto
            End If

            dttDati.Clear()

            Return nContoOnResultset

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Loads the operator's custom menu entries in the slice with mnolivellopr '1' and mnoliv2pr
    ''' '99'. It joins menupop on all four level columns to pick up each entry's description and
    ''' program name. The result is True whenever no exception is thrown.
    ''' </summary>
    Public Overridable Function GetMnuOperatCustom(ByVal strOperat As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = _
                "SELECT mndescr, mnprogr FROM menuop " & _
                "INNER JOIN menupop ON menuop.mnolivello = menupop.mnlivello AND  " & _
                "menuop.mnoliv1 = menupop.mnliv1 And menuop.mnoliv2 = menupop.mnliv2 AND  " & _
                "menuop.mnoliv3 = menupop.mnliv3 " & _
                " WHERE mnooperat = " & CStrSQL(strOperat) & " AND mnolivellopr = '1' AND mnoliv2pr = '99' " & _
                "ORDER BY mnolivellopr, mnoliv1pr, mnoliv2pr"
            dttOut = OpenRecordset(strSQL, DBTIPO.DBAZI)
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Finds the menupop rows for a program string of the form "prog" or "prog.param", after
    ''' removing any "§". It falls back to a "BS" name for "BN" programs. If nothing is found, it
    ''' throws a translated message that the Catch then wraps again through GestError.
    ''' </summary>
    Public Overridable Function GetMnuFromProgr _
            (ByVal strProgr As String, _
             ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try
            Dim sSplitTmp() As String = Nothing

            ' dttOut is cleared before being replaced, so callers must pass an existing table.
            dttOut.Clear()

            strProgr = strProgr.Replace("§", "")
            If strProgr.IndexOf(".") = -1 Then
                strSQL = "SELECT * FROM menupop WHERE mnprogr = " & CStrSQL(strProgr)
            Else
                ' Only the first two dot-separated parts are used; any further parts are ignored.
                sSplitTmp = strProgr.Split("."c)
                ' Compares the first part from its third character on with the second part from
                ' its fourth character on, case-insensitively; PadRight keeps Substring in range
                ' for short parts. Example: "BSABCD.CLSABCD" gives "ABCD" on both sides, so rows
                ' with a null mnparam also match. Otherwise mnparam must equal the second part
                ' exactly.
                If sSplitTmp(0).PadRight(2).Substring(2).ToUpper = sSplitTmp(1).PadRight(3).Substring(3).ToUpper Then
                    strSQL = "SELECT * FROM menupop WHERE mnprogr = " & CStrSQL(sSplitTmp(0)) & " AND (mnparam is null OR mnparam = " & CStrSQL(sSplitTmp(1)) & ")"
                Else
                    strSQL = "SELECT * FROM menupop WHERE mnprogr = " & CStrSQL(sSplitTmp(0)) & " AND mnparam = " & CStrSQL(sSplitTmp(1))
                End If
            End If

            dttOut = OpenRecordset(strSQL, DBTIPO.DBAZI)

            ' Retry for "BN" programs under the "BS" name. With a parameter, the first three
            ' characters after the dot are replaced by "CLS": "BNABCD.CLNABCD" is retried as
            ' mnprogr "BSABCD", mnparam "CLSABCD".
            If dttOut.Rows.Count = 0 And strProgr.Substring(0, 2).ToUpper = "BN" Then
                If strProgr.IndexOf(".") = -1 Then
                    strSQL = "SELECT * FROM menupop WHERE mnprogr = " & CStrSQL("BS" & strProgr.Substring(2).ToUpper)
                Else
                    strSQL = "SELECT * FROM menupop WHERE mnprogr = " & CStrSQL("BS" & strProgr.Substring(2, strProgr.IndexOf(".") - 2)) & " AND mnparam = " & CStrSQL("CLS" & strProgr.Substring(strProgr.IndexOf(".") + 1 + 3))
                End If
                dttOut = OpenRecordset(strSQL, DBTIPO.DBAZI)
            End If

            If dttOut.Rows.Count = 0 Then
                Throw New NTSException(oApp.Tr(Me, 128266494002942650, "Non è stato possibile determinare la posizione del programma '|" & strProgr & "|' nel menu di Business."))
            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Replaces the operator's custom menu slice. It first deletes every row with mnolivellopr '1'
    ''' and mnoliv2pr '99', then inserts one row per dttIn row. dttIn must have the columns liv1pr,
    ''' descr, livello, liv1, liv2 and liv3. An empty dttIn simply removes the slice, and duplicate
    ''' input rows are inserted as they come.
    ''' </summary>
    Public Overridable Function SetMnuOperatCustom(ByVal strOperat As String, ByRef dttIn As DataTable) As Boolean
        Dim strSQL As String = ""
        Dim i As Integer = 0

        Try
            ' The delete runs before the inserts so the slice is replaced rather than appended to.
            strSQL = _
                "DELETE FROM menuop WHERE mnooperat = " & CStrSQL(strOperat) & " AND mnolivellopr = '1' AND mnoliv2pr = '99'"
            Execute(strSQL, DBTIPO.DBAZI)

            For i = 0 To dttIn.Rows.Count - 1
                strSQL = _
                "INSERT INTO menuop (MnoOperat, MnoLivellopr, MnoLiv1pr, MnoLiv2pr, " & _
                " MnoDescr, MnoLivello, MnoLiv1, MnoLiv2, MnoLiv3) " & _
                " VALUES (" & CStrSQL(strOperat) & ", '1', " & _
                CStrSQL(dttIn.Rows(i)("liv1pr").ToString) & ", '99', " & _
                CStrSQL(dttIn.Rows(i)("descr").ToString) & ", " & _
                CStrSQL(dttIn.Rows(i)("livello").ToString) & ", " & _
                CStrSQL(dttIn.Rows(i)("liv1").ToString) & ", " & _
                CStrSQL(dttIn.Rows(i)("liv2").ToString) & ", " & _
                CStrSQL(dttIn.Rows(i)("liv3").ToString) & ")"
                Execute(strSQL, DBTIPO.DBAZI)
            Next

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Registers a company in the aziende table, with code, description and extension all set to
    ''' strA. It stores two connection strings built from server strS, database strA, user strU and
    ''' password strP. Any existing row for strA is always deleted first, so re-adding the same code
    ''' replaces it, and passing strD = "DELETE" stops right after that removal.
    ''' </summary>
    Public Overridable Function AddNewDitt(ByVal strS As String, ByVal strU As String, ByVal strP As String, ByVal strA As String, ByVal strD As String) As Boolean
        Dim strSQL As String = ""

        Try
            ' When FRIENDLY is set, the method returns True without touching the aziende table.
            If FRIENDLY Then Return True

            strSQL = "DELETE FROM aziende WHERE AzCodaz = " & CStrSQL(strA)
            Execute(strSQL, DBTIPO.DBAZI)

            If strD = "DELETE" Then Return True

            ' The connection strings are written straight into the SQL literal rather than through
            ' CStrSQL, so single quotes in each value are doubled by Replace.
            strSQL = "INSERT INTO aziende " & _
                                        "(AzCodaz, AzDescr, AzOpgrup, AzExt, AzDatatype, AzConnect, AzPrefix, AzSubdatatype, " & _
                                        "az_adoprovider, az_adoconnect, az_rdsservername) " & _
                                        "values(" & _
                                        CStrSQL(strA) & ", " & _
                                        CStrSQL(strA) & ", 0, " & CStrSQL(strA) & ", 'Access', " & _
                                        "'ODBC;Driver={SQL Server};Server=" & Replace(strS, "'", "''") & ";Database=" & Replace(strA, "'", "''") & ";UID=" & Replace(strU, "'", "''") & ";PWD=" & Replace(strP, "'", "''") & ";LANGUAGE=us_english;APP=Business;', " & _
                                        " null, 'SQLServer7', 'SQLOLEDB', 'Server=" & Replace(strS, "'", "''") & ";Database=" & Replace(strA, "'", "''") & ";UID=" & Replace(strU, "'", "''") & ";pwd=" & Replace(strP, "'", "''") & ";LANGUAGE=us_english;APP=Business', null" & _
                                        ")"
            Execute(strSQL, DBTIPO.DBAZI)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Returns, in strOut, the code stored for a place. For state "I" or an empty state it is
    ''' co_codcom4 of a municipality, searched by co_codcomu when given, otherwise by co_denom, and
    ''' narrowed by province when strProv is set. For any other state it is tb_codpercf of that
    ''' state. strOut keeps its incoming value when no row is found.
    ''' </summary>
    Public Overridable Function GetComunePerCodfisc _
            (ByVal strCodcomu As String, _
             ByVal strComune As String, _
             ByVal strProv As String, _
             ByVal strStato As String, _
             ByRef strOut As String) As Boolean

        Dim strSQL As String = ""
        Dim dttTipo As New DataTable

        Try
            If strStato = "I" Or strStato = "" Then
                If Len(strCodcomu) > 0 Then
                    strSQL = "SELECT co_codcom4 FROM comuni WHERE co_codcomu = " & CStrSQL(strCodcomu)
                Else
                    strSQL = "SELECT co_codcom4 FROM comuni WHERE co_denom = " & CStrSQL(strComune)
                End If
                If strProv <> "" Then strSQL = strSQL & " AND co_prov = " & CStrSQL(strProv)
            Else
                strSQL = "SELECT tb_codpercf FROM tabstat WHERE tb_codstat = " & CStrSQL(strStato)
            End If

            dttTipo = OpenRecordset(strSQL)
            If dttTipo.Rows.Count > 0 Then
                strOut = dttTipo.Rows(0)(0).ToString
            End If

            dttTipo.Clear()

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns the distinct province codes, each repeated in the cod and val columns, in the same
    ''' cod/val shape as GetUserPalmari and GetTabling.
    ''' </summary>
    Public Overridable Function GetProvince _
            (ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "select distinct co_prov as cod ,co_prov as val from comuni order by co_prov "
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Reverse of GetComunePerCodfisc: it looks up co_codcom4 among municipalities first, then
    ''' among states. The table is named COMUNI or TABSTAT so the caller can tell which lookup
    ''' produced it; the TABSTAT table may also be empty.
    ''' </summary>
    Public Overridable Function GetComuneFromCo_codcom4 _
            (ByVal strCodcom4 As String, _
             ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "SELECT co_codcomu, co_denom, co_prov FROM comuni WHERE co_codcom4 = " & CStrSQL(strCodcom4)
            dttOut = OpenRecordset(strSQL)
            dttOut.TableName = "COMUNI"

            If dttOut.Rows.Count = 0 Then
                ' Se non ho trovato un comune provo a cercare uno stato
                strSQL = "SELECT tb_codstat FROM tabstat WHERE tb_codpercf = " & CStrSQL(strCodcom4)
                dttOut = OpenRecordset(strSQL)
                dttOut.TableName = "TABSTAT"
            End If

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Overload that passes an empty error string, so the missing-file messages are discarded and
    ''' only the Boolean result reports them.
    ''' </summary>
    Public Overridable Function GetVerArchivi _
            (ByRef strAz As String, _
             ByRef strPrc As String, _
             ByRef strAzmod As String, _
             ByRef strPrcmod As String) As Boolean
        Try
            Return GetVerArchivi(strAz, strPrc, strAzmod, strPrcmod, "")
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Fills four version strings as "major.minor.pers": strAz from the default database and strPrc
    ''' from DBAZI, both taken from the release table. strAzmod and strPrcmod come from prova.modx
    ''' and arcproc.modx in oApp.CmbDir. Returns False, with messages in strErr, when either file is
    ''' missing.
    ''' </summary>
    Public Overridable Function GetVerArchivi _
            (ByRef strAz As String, _
             ByRef strPrc As String, _
             ByRef strAzmod As String, _
             ByRef strPrcmod As String, _
             ByRef strErr As String) As Boolean

        Dim strSQL As String = ""
        Dim dttRel As New DataTable
        Dim cn As OleDbConnection = Nothing
        Dim cmd As OleDbCommand = Nothing
        Dim rdr As OleDbDataReader = Nothing
        Dim row As DataRow() = Nothing
        Dim bResult As Boolean = True
        Dim arlPar As ArrayList
        Dim objRet As Object

        Try
            objRet = Nothing
            arlPar = New ArrayList(New Object() {strAz, strPrc, strAzmod, strPrcmod, strErr})
            ' A custom implementation may take over the call; its ByRef results come back through
            ' arlPar and are copied out in the same order they were packed.
            If CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod, arlPar, objRet) Then
                strAz = CStr(arlPar(0))
                strPrc = CStr(arlPar(1))
                strAzmod = CStr(arlPar(2))
                strPrcmod = CStr(arlPar(3))
                strErr = CStr(arlPar(4))
                Return CBool(objRet)
            End If
            ' The outputs are reset so that a missing row or file leaves an empty string, while
            ' strErr keeps whatever the caller passed in.
            strAz = ""
            strPrc = ""
            strAzmod = ""
            strPrcmod = ""

            ' The query formats the version in SQL; a null rel_pers becomes '0'. Example:
            ' rel_maior 15, rel_minor 2, rel_pers null gives "15.2.0". The same text is then run
            ' against both databases.
            strSQL = "SELECT cast(rel_maior as varchar(10)) + '.' + cast(rel_minor as varchar(10)) + '.' + isnull(rel_pers, '0') as REL " & _
                    "FROM release WHERE rel_sw = 'Business'"
            dttRel = OpenRecordset(strSQL)
            If dttRel.Rows.Count > 0 Then
                strAz = dttRel.Rows(0)("REL").ToString
            End If
            dttRel.Clear()

            dttRel = OpenRecordset(strSQL, DBTIPO.DBAZI)
            If dttRel.Rows.Count > 0 Then
                strPrc = dttRel.Rows(0)("REL").ToString
            End If
            dttRel.Clear()

            If Not File.Exists(oApp.CmbDir & "\prova.modx") Then
                strErr = "Attenzione manca il file prova.modx nella cartella dell'installazione."
                bResult = False
            Else
                dttRel = New DataTable
                ' The table is named RELEASE before ReadXml so the matching table in the .modx
                ' file is loaded into it.
                dttRel.TableName = "RELEASE"
                dttRel.ReadXml(oApp.CmbDir & "\prova.modx")

                row = dttRel.Select("rel_sw = 'Business'")
                If row.Length > 0 Then
                    strAzmod = row(0)("rel_maior").ToString & "." & row(0)("rel_minor").ToString & "."
                    ' A blank rel_pers is written as "0", matching the isnull default of the
                    ' database query so the strings compare alike.
                    If NTSCStr(row(0)("rel_pers")).Trim = "" Then
                        strAzmod &= "0"
                    Else
                        strAzmod &= NTSCStr(row(0)("rel_pers"))
                    End If
                End If
            End If

            If Not File.Exists(oApp.CmbDir & "\arcproc.modx") Then
                ' When both files are missing, the two messages are joined with a newline.
                If strErr <> "" Then strErr &= vbNewLine
                strErr += "Attenzione manca il file arcproc.modx nella cartella dell'installazione."
                bResult = False
            Else
                dttRel = New DataTable
                dttRel.TableName = "RELEASE"
                dttRel.ReadXml(oApp.CmbDir & "\arcproc.modx")

                row = dttRel.Select("rel_sw = 'Business'")
                If row.Length > 0 Then
                    strPrcmod = row(0)("rel_maior").ToString & "." & row(0)("rel_minor").ToString & "."
                    If NTSCStr(row(0)("rel_pers")).Trim = "" Then
                        strPrcmod &= "0"
                    Else
                        strPrcmod &= NTSCStr(row(0)("rel_pers"))
                    End If
                End If
            End If

            Return bResult

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Returns le_opinc for a lead of the given company, or 0 when the lead is not found.
    ''' </summary>
    Public Overridable Function GetOpincFromLead _
        (ByVal strDitta As String, _
         ByVal lCodLead As Integer) As Integer

        Dim strSQL As String = ""
        Dim dttLead As New DataTable

        Try
            Dim nLi As Integer = 0

            strSQL = "SELECT le_opinc FROM leads " & _
                                " WHERE codditt = " & CStrSQL(strDitta) & _
                                " AND le_codlead = " & lCodLead.ToString
            dttLead = OpenRecordset(strSQL)
            If dttLead.Rows.Count > 0 Then
                nLi = NTSCInt(dttLead.Rows(0)("le_opinc"))
            End If

            dttLead.Clear()

            Return nLi

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Hyphens in both keys are turned into underscores before the lookup. Returns True when no
    ''' menupop row exists or when mncodstringa is "S"; it returns False only for an existing row
    ''' with any other value.
    ''' </summary>
    Public Overridable Function GetMantieniFromMenupop(ByVal strServer As String, ByVal strClasse As String) As Boolean

        Dim strSQL As String = ""
        Dim dttMantieni As New DataTable

        Try

            strSQL = "SELECT mncodstringa FROM menupop " & _
                         " WHERE mnprogr = " & CStrSQL(strServer.Replace("-", "_")) & _
                         " AND mnparam = " & CStrSQL(strClasse.Replace("-", "_"))

            dttMantieni = OpenRecordset(strSQL, DBTIPO.DBAZI)
            If dttMantieni.Rows.Count > 0 Then
                If NTSCStr(dttMantieni.Rows(0)("mncodstringa")) = "S" Then
                    dttMantieni.Clear()
                    Return True
                Else
                    dttMantieni.Clear()
                End If
            Else
                dttMantieni.Clear()
                Return True
            End If

            Return False

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function


    ''' <summary>
    ''' Lists a table's columns (name, type, length, nullability) from the SQL Server catalog views,
    ''' leaving out 'ts' and, when asked, 'codditt'. It searches the default database first and
    ''' DBAZI only when nothing is found there. Returns False when no column survives in either,
    ''' which includes a table whose only columns are the excluded ones.
    ''' </summary>
    Public Overridable Function TableExists _
            (ByVal strTablename As String, _
             ByVal bScartaCodditt As Boolean, _
             ByRef dsOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try
            ' The incoming table is cleared and then replaced, so callers must pass an existing
            ' instance.
            dsOut.Clear()

            strSQL = "SELECT syscolumns.name, syscolumns.type, syscolumns.length, syscolumns.isnullable " & _
                    "FROM sysobjects INNER JOIN syscolumns ON sysobjects.id = syscolumns.id " & _
                    "WHERE syscolumns.name <> 'ts' " & _
                            IIf(bScartaCodditt, " AND syscolumns.name <> 'codditt'", " ").ToString & _
                    "AND sysobjects.name = " & CStrSQL(strTablename) & _
                    " ORDER BY syscolumns.name"


            dsOut = OpenRecordset(strSQL)
            If dsOut.Rows.Count = 0 Then dsOut = OpenRecordset(strSQL, DBTIPO.DBAZI)

            If dsOut.Rows.Count = 0 Then
                Return False
            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Classifies an article: "T" when ar_gesvar is "S" and ar_codtagl is non-zero, "V" when
    ''' ar_gesvar is "S" and ar_codtagl is zero, and "N" otherwise, including when the article does
    ''' not exist.
    ''' </summary>
    Public Overridable Function GetTipoArticolo _
        (ByVal strDitta As String, _
         ByVal strCodart As String) As String

        Dim strSQL As String = ""
        Dim dttArtic As New DataTable
        Dim strGes, strTipo As String

        strTipo = "N" ' Normale
        Try
            strGes = "N"
            strSQL = "SELECT ar_gesvar, ar_codtagl FROM artico " & _
                    " WHERE codditt = " & CStrSQL(strDitta) & _
                    " AND ar_codart = " & CStrSQL(strCodart)
            dttArtic = OpenRecordset(strSQL)
            If dttArtic.Rows.Count > 0 Then
                If NTSCStr(dttArtic.Rows(0)("ar_gesvar")) = "S" Then
                    If NTSCInt(dttArtic.Rows(0)("ar_codtagl")) <> 0 Then
                        strTipo = "T" ' Taglia
                    Else
                        strTipo = "V" ' Variante
                    End If
                End If
            End If

            dttArtic.Clear()

            Return strTipo

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Lists as cod/val the names of operators whose group holds a role code beginning with
    ''' PALMARI.
    ''' </summary>
    Public Overridable Function GetUserPalmari(ByRef dttUser As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT opNome as cod, opNome as val FROM operat " & _
                        "INNER JOIN ruoli ON operat.opgruppo = ruoli.ru_gruppo WHERE ru_codruol like 'PALMARI%'"

            dttUser = OpenRecordset(strSQL, DBTIPO.DBAZI)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Lists the languages as cod/val, plus tb_vbname, from the DBAZI database.
    ''' </summary>
    Public Overridable Function GetTabling(ByRef dttTabling As DataTable) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "SELECT tb_codling as cod, tb_desling as val, tb_vbname FROM tabling"

            dttTabling = OpenRecordset(strSQL, DBTIPO.DBAZI)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns the accdito rows for the company and for the currently logged-in user,
    ''' oApp.User.Nome, not for an operator given by the caller.
    ''' </summary>
    Public Overridable Function GetAccditoOperat(ByVal strDitta As String, ByRef dttOut As DataTable) As Boolean
        Dim strSql As String = ""

        Try
            strSql = "SELECT * FROM accdito WHERE codditt = " & CStrSQL(strDitta) & " AND opdi_opnome = " & CStrSQL(oApp.User.Nome)
            dttOut = OpenRecordset(strSql)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSql, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Decides from the first joined row whether an operator may view a lead (return value) and
    ''' modify it (bAccmod). Viewing needs VisLead, VisCrm and VisDitt all "S"; modifying needs
    ''' ModLead, ModCrm and ModDitt all "S". With no row, both stay False.
    ''' </summary>
    Public Function CercaAccessiCrmDaLead(ByVal strCodditt As String, _
                                          ByVal strOpNome As String, _
                                          ByVal lCodlead As Integer, _
                                          Optional ByRef bAccmod As Boolean = False) As Boolean

        Dim dttTemp As New DataTable
        Dim strSQL As String = ""

        Try
            'Se l'operatore è vuoto
            If strOpNome = "" Then strOpNome = oApp.User.Nome
            CercaAccessiCrmDaLead = False
            bAccmod = False

            ' If the flags hold "S" and "N", the descending sort puts "S" first, so row 0 is the
            ' most permissive combination, ranked by lead, then CRM, then company flags.
            strSQL = "SELECT acclead.opcr_crmvis As VisLead, " & _
                                "acclead.opcr_crmmod As ModLead, " & _
                                "acccrm.opcr_crmvis As VisCrm, " & _
                                "acccrm.opcr_crmmod As ModCrm, " & _
                                "accdito.opdi_crmvis As VisDitt, " & _
                                "accdito.opdi_crmmod As ModDitt " & _
                            "FROM (acclead INNER JOIN acccrm " & _
                                "ON acclead.codditt = acccrm.codditt " & _
                                "AND acclead.opcr_opnome = acccrm.opcr_alopnome) " & _
                            "INNER JOIN accdito " & _
                                "ON acccrm.codditt = accdito.codditt " & _
                                "AND acccrm.opcr_opnome = accdito.opdi_opnome " & _
                            "WHERE acclead.codditt = " & CStrSQL(strCodditt) & _
                                " AND acclead.opcr_codlead = " & lCodlead & _
                                " AND acccrm.opcr_opnome = " & CStrSQL(strOpNome) & _
                            " ORDER BY VisLead DESC, ModLead DESC, VisCrm DESC, ModCrm DESC, VisDitt DESC, ModDitt DESC"
            dttTemp = OpenRecordset(strSQL)
            If dttTemp.Rows.Count = 0 Then
                CercaAccessiCrmDaLead = False
                Exit Function
            End If

            If dttTemp.Rows(0)("VisLead").ToString = "S" And _
                    dttTemp.Rows(0)("VisCrm").ToString = "S" And _
                    dttTemp.Rows(0)("VisDitt").ToString = "S" Then
                CercaAccessiCrmDaLead = True
            End If

            If dttTemp.Rows(0)("ModLead").ToString = "S" And _
                   dttTemp.Rows(0)("ModCrm").ToString = "S" And _
                   dttTemp.Rows(0)("ModDitt").ToString = "S" Then
                bAccmod = True
            End If
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        Finally
            ' The Finally clause also runs after the early Exit Function, so the temporary table
            ' is cleared on every path.
            dttTemp.Clear()
        End Try
    End Function

End Class
