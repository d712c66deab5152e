' Reads records for one company (codditt) from the database: incoming calls in nnchiam, operator
' rows in crmop and organig, the file path of an offer in testoff, and a filtered list of
' activities from attconsc with descriptions joined from several lookup tables. Each query is
' built as a string, with text values quoted through CLN__STD.CStrSQL and numbers appended
' directly, then run through the inherited OpenRecordset. Most methods report success as a Boolean
' and hand data back through ByRef arguments. When they need only one value, they read it from a
' local DataTable that is cleared and disposed in Finally. Most methods pass exceptions to
' CLN__STD.GestError and swallow them, so the caller gets the function's default result, while
' SelezionaAnaext and SelezionaAttprevc rethrow them wrapped in NTSException.
Imports System.text
Imports System.Data.SqlClient
Imports metodiBDCSGSER
Imports System.Data.Common

Partial Public Class CLDCSGSER
    Inherits CLD__BASE

    '20080327
    Public Overridable Function RitornaChiamata(ByVal strDitta As String, ByVal lCodchia As Integer, ByRef dttTmp As DataTable) As Boolean
        ' Looks up one call by company and op_codchia and adds tb_destchi from tabtchi. The LEFT
        ' JOIN keeps the call even when its op_codtchi has no tabtchi row, in which case
        ' tb_destchi is null. On True, dttTmp holds the rows and belongs to the caller. On zero
        ' rows the table is cleared and disposed before returning False, but dttTmp still refers
        ' to that disposed table, so callers must check the result before reading it.
        Dim strSQL As String = ""

        Try
            'TABELLA CHIAMATE IN ENTRATA NNCHIAM
            strSQL = "SELECT nnchiam.*, tb_destchi FROM nnchiam LEFT JOIN tabtchi ON nnchiam.codditt = tabtchi.codditt AND nnchiam.op_codtchi = tabtchi.tb_codtchi " & _
                     "WHERE nnchiam.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND op_codchia = " & lCodchia
            dttTmp = Me.OpenRecordset(strSQL)
            If dttTmp.Rows.Count = 0 Then
                dttTmp.Clear()
                dttTmp.Dispose()
                Return False
            End If
            Return True
        Catch ex As Exception
            ' No Return follows the handler, so an exception ends the function with False, the
            ' Boolean default, and dttTmp keeps whatever had been assigned to it before the
            ' failure.
            Dim myerror As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Function

    ''' <summary>
    ''' Only checks that call lCodchia exists in the company and is linked to lead lCodlead; TOP 1
    ''' is enough because no column value is read. The table is local: Finally clears and disposes
    ''' it after either Return and also after an exception, in which case the function yields False.
    ''' </summary>
    Public Overridable Function RitornaChiamataDaLead(ByVal strDitta As String, ByVal lCodchia As Integer, ByVal lCodlead As Integer) As Boolean
        ' dttTmp starts as a new empty table, so the Finally block has an object to clear even
        ' when OpenRecordset throws before replacing it.
        Dim strSQL As String = "", dttTmp As New DataTable
        Try
            strSQL = "SELECT TOP 1 op_codchia FROM nnchiam " & _
                            "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                            " AND op_codchia = " & lCodchia & _
                            " AND op_codlead = " & lCodlead

            dttTmp = Me.OpenRecordset(strSQL)
            If dttTmp.Rows.Count = 0 Then
                Return False
            End If
            Return True

        Catch ex As Exception
            Dim myerror As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            dttTmp.Clear()
            dttTmp.Dispose()

        End Try
    End Function

    ''' <summary>
    ''' Loads the crmop rows of the company whose cop_opnome equals oApp.User.Nome, the name of the
    ''' current application user, not a name given by the caller. The result rules match
    ''' RitornaChiamata: False with dttTmp disposed when there are no rows, and False after a
    ''' handled exception.
    ''' </summary>
    Public Overridable Function RitornaCrmop(ByVal strDitta As String, ByRef dttTmp As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT * FROM crmop " & _
                            "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                            " AND cop_opnome = " & CLN__STD.CStrSQL(oApp.User.Nome)
            dttTmp = Me.OpenRecordset(strSQL)
            If dttTmp.Rows.Count = 0 Then
                dttTmp.Clear()
                dttTmp.Dispose()
                Return False
            End If
            Return True
        Catch ex As Exception
            Dim myerror As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)

        End Try
    End Function

    ''' <summary>
    ''' Loads the organig row whose og_progr equals lProgr, with the same True/False results and
    ''' dttTmp ownership rules as RitornaChiamata.
    ''' </summary>
    Public Overridable Function RitornaOrganig(ByVal strDitta As String, ByVal lProgr As Integer, ByRef dttTmp As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT * FROM organig " & _
                            "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                            " AND og_progr = " & lProgr
            dttTmp = Me.OpenRecordset(strSQL)
            If dttTmp.Rows.Count = 0 Then
                dttTmp.Clear()
                dttTmp.Dispose()
                Return False
            End If
            Return True
        Catch ex As Exception
            Dim myerror As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Function

    '20080415
    Public Overridable Function PrecaricaNomiOperatoriOrganig(ByVal strDitta As String) As DataTable
        Dim strSQL As String = ""
        ' Preloads og_progr and both description columns of every organig row in the company, so
        ' callers can resolve operator names without one query per row.
        Dim dttTmp As New DataTable
        Try
            'TABELLA ORGANIG
            strSQL = "SELECT og_progr, og_descont, og_descont2 FROM organig " & _
                                        "WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
            dttTmp = Me.OpenRecordset(strSQL)
            ' Making og_progr the primary key lets callers look rows up with Rows.Find. The
            ' DataTable enforces uniqueness on the key, so if the loaded rows repeat an og_progr
            ' the assignment throws, the handler runs and the table is returned without a key.
            Dim column(0) As DataColumn
            column(0) = dttTmp.Columns("og_progr")
            dttTmp.PrimaryKey = column

        Catch ex As Exception
            Dim myerror As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
        ' The Return sits outside the Try, so an exception still returns dttTmp; if OpenRecordset
        ' threw before assigning it, that is the empty table created at the start.
        Return dttTmp

    End Function

    ''' <summary>
    ''' Loads every organig row linked to lead lCodlead and adds tb_desruaz from tabruaz through
    ''' og_codruaz. The rows are sorted by og_progr, so callers get them in progressive order. The
    ''' rules for dttTmp ownership and for the False results are the same as in RitornaChiamata.
    ''' </summary>
    Public Overridable Function RitornaOrganigDaLead(ByVal strDitta As String, ByVal lCodlead As Integer, ByRef dttTmp As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT organig.*, tb_desruaz FROM organig LEFT JOIN tabruaz ON organig.og_codruaz = tabruaz.tb_codruaz " & _
                            "WHERE organig.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                            " AND og_codlead = " & lCodlead & _
                            " ORDER BY codditt, og_progr"
            dttTmp = Me.OpenRecordset(strSQL)
            If dttTmp.Rows.Count = 0 Then
                dttTmp.Clear()
                dttTmp.Dispose()
                Return False
            End If
            Return True
        Catch ex As Exception
            Dim myerror As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Function

    ''' <summary>
    ''' Finds a non-zero og_conto among the organig rows of a lead. Several rows can match, and the
    ''' query has no ORDER BY, so which one TOP 1 returns is left to the database.
    ''' </summary>
    Public Overridable Function RitornaContoDaOrganig(ByVal strDitta As String, ByVal lCodlead As Integer, ByRef lConto As Integer) As Boolean
        Dim strSQL As String = "", dttTmp As New DataTable
        Try
            ' Zeroing lConto before anything can throw means it is 0 whenever the result is False,
            ' whether no row matched or an exception was handled.
            lConto = 0
            strSQL = "SELECT TOP 1 og_conto FROM organig " & _
                            "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                            " AND og_codlead = " & lCodlead & _
                            " AND og_conto <> 0"
            dttTmp = Me.OpenRecordset(strSQL)
            If dttTmp.Rows.Count = 0 Then
                Return False
            End If
            ' NTSCInt converts the field value to Integer before it is stored in lConto.
            lConto = CLN__STD.NTSCInt(dttTmp.Rows(0)("og_conto"))
            Return True

        Catch ex As Exception
            Dim myerror As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            dttTmp.Clear()
            dttTmp.Dispose()

        End Try
    End Function


    ''' <summary>
    ''' Returns the trimmed td_pathfilefin of the testoff row identified by company, tipork, year,
    ''' series, number and version, or "" when no row matches.
    ''' </summary>
    Public Overridable Function RitornaPathFileDaTestoff(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer, ByVal lVers As Integer) As String
        Dim strSQL As String = "", dttPathFile As New DataTable
        Try

            ' Setting the function result to "" before the query means an exception, whose handler
            ' has no Return, also yields "" rather than Nothing.
            RitornaPathFileDaTestoff = ""

            strSQL = "SELECT td_pathfilefin FROM testoff WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                            " AND td_tipork = " & CLN__STD.CStrSQL(strTipork) & _
                            " AND td_anno = " & nAnno & _
                            " AND td_serie = " & CLN__STD.CStrSQL(strSerie) & _
                            " AND td_numord = " & lNumord & _
                            " AND td_vers = " & lVers
            dttPathFile = Me.OpenRecordset(strSQL)

            If dttPathFile.Rows.Count <> 0 Then
                ' Only the first row is read if more than one row matches the six keys.
                RitornaPathFileDaTestoff = CLN__STD.NTSCStr(dttPathFile.Rows(0).Item("td_pathfilefin")).Trim
            Else
                RitornaPathFileDaTestoff = ""
            End If


        Catch ex As Exception
            Dim myerror As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            dttPathFile.Clear()
            dttPathFile.Dispose()

        End Try
    End Function


    ''' <summary>
    ''' Returns in lCodchia the highest op_codchia of the company: with codes 5, 12 and 9, ORDER BY
    ''' DESC with TOP 1 gives 12. lCodchia is reset to 0 first, so it stays 0 when the company has
    ''' no calls (False) or the query fails.
    ''' </summary>
    Public Overridable Function RitornaUltimaChiamataInserita(ByVal strDitta As String, ByRef lCodchia As Integer) As Boolean
        Dim strSQL As String = "", dttTmp As New DataTable
        Try
            lCodchia = 0
            strSQL = "SELECT TOP 1 op_codchia FROM nnchiam " & _
                     "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " ORDER BY op_codchia DESC"
            dttTmp = Me.OpenRecordset(strSQL)
            If dttTmp.Rows.Count = 0 Then
                Return False
            End If
            lCodchia = CLN__STD.NTSCInt(dttTmp.Rows(0).Item("op_codchia"))
            Return True

        Catch ex As Exception
            Dim myerror As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            dttTmp.Clear()
            dttTmp.Dispose()

        End Try
    End Function

    Public Overridable Function SelezionaAnaext(ByVal strDitta As String, ByVal lCodlead As Integer, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""
        Try
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function


    ''' <summary>
    ''' Builds one query over attconsc, LEFT JOINed to seven tables for the descriptions returned as
    ''' the ac_des columns, and appends the filters. An Integer filter set to 0 adds nothing. Each
    ''' Boolean flag includes a value, and setting it to False excludes that value: with only
    ''' bSatcFiltroStatusA False, the sole status clause is op_status &lt;&gt; 'A'. The result lands
    ''' in ds as table DATI. The function returns True on success and False after a handled
    ''' exception.
    ''' </summary>
    Public Overridable Function SelezionaAttconsc(ByVal strDitta As String, _
                                                  ByVal lSatcFiltroCodattp As Integer, _
                                                  ByVal lSatcFiltroCodlead As Integer, _
                                                  ByVal lSatcFiltroCodchia As Integer, _
                                                  ByVal lSatcFiltroCommeca As Integer, _
                                                  ByVal nSatcFiltroCodtaco As Integer, _
                                                  ByVal lSatcFiltroOpinc As Integer, _
                                                  ByVal strSatcFiltroOggetto As String, _
                                                  ByVal bSatcFiltroSalconC As Boolean, _
                                                  ByVal bSatcFiltroSalconS As Boolean, _
                                                  ByVal bSatcFiltroDataesec As Boolean, _
                                                  ByVal strSatcFiltroDataesecIni As String, _
                                                  ByVal strSatcFiltroDataesecFin As String, _
                                                  ByVal strSatcFiltroCitta As String, _
                                                  ByVal strSatcFiltroProv As String, _
                                                  ByVal nSatcFiltroZona As Integer, _
                                                  ByVal strSatcFiltroCodart As String, _
                                                  ByVal lSatcFiltroCodprob As Integer, _
                                                  ByVal bSatcFiltroStatusA As Boolean, _
                                                  ByVal bSatcFiltroStatusS As Boolean, _
                                                  ByVal bSatcFiltroStatusO As Boolean, _
                                                  ByVal bSatcFiltroStatusC As Boolean, _
                                                  ByVal bSatcFiltroStatusZ As Boolean, _
                                                  ByVal bSatcFiltroStatusD As Boolean, _
                                                  ByVal bSatcFiltroStatusE As Boolean, _
                                                  ByVal bSatcFiltroStatusH As Boolean, _
                                                  ByVal bSatcFiltroStatusI As Boolean, _
                                                  ByVal bSatcFiltroStatusQ As Boolean, _
                                                  ByVal bSatcFiltroStatusR As Boolean, _
                                                  ByVal bSatcFiltroStatusB As Boolean, _
                                                  ByVal bSatcFiltroFatturatoS As Boolean, _
                                                  ByVal bSatcFiltroFatturatoN As Boolean, _
                                                  ByVal bOttimistico As Boolean, _
                                                  ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""
        Dim strSQLOrderBy As String = ""
        Dim add As String = ""
        Dim i As Integer

        ' le_prov, le_zona, op_codart, op_codprob and op_status come from the LEFT JOINed leads
        ' and nnchiam rows. For an activity with no matching row these columns are null, and an =
        ' or <> test on null is never true in SQL. Such activities therefore drop out as soon as
        ' any of these filters is active.
        Try
            'ATTIVITA® CONSUNTIVE
            strSQL = "SELECT attconsc.*, " & _
                        "ap_oggetto AS ac_descodattp, " & _
                        "le_descr1 AS ac_descodlead, " & _
                        "tb_destaco AS ac_descodtaco, " & _
                        "op_oggetto AS ac_descodchia, " & _
                        "co_descr1 AS ac_descommeca, " & _
                        "organig.og_descont + ' ' + organig.og_descont2 AS ac_desopinc, " & _
                        "tb_descena AS ac_descodcena " & _
               "FROM attconsc " & _
                        "LEFT JOIN attprevc ON attconsc.codditt = attprevc.codditt AND attconsc.ac_codattp = attprevc.ap_codattp " & _
                        "LEFT JOIN leads ON attconsc.codditt = leads.codditt AND attconsc.ac_codlead = leads.le_codlead " & _
                        "LEFT JOIN tabtaco ON attconsc.codditt = tabtaco.codditt AND attconsc.ac_codtaco = tabtaco.tb_codtaco " & _
                        "LEFT JOIN nnchiam ON attconsc.codditt = nnchiam.codditt AND attconsc.ac_codchia = nnchiam.op_codchia " & _
                        "LEFT JOIN commess ON attconsc.codditt = commess.codditt AND attconsc.ac_commeca = commess.co_comme " & _
                        "LEFT JOIN organig ON attconsc.codditt = organig.codditt AND attconsc.ac_opinc = organig.og_progr " & _
                        "LEFT JOIN tabcena ON attconsc.codditt = tabcena.codditt AND attconsc.ac_codcena = tabcena.tb_codcena " & _
               "WHERE attconsc.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                        IIf(lSatcFiltroCodattp <> 0, " AND ac_codattp = " & lSatcFiltroCodattp, "").ToString & _
                        IIf(lSatcFiltroCodlead <> 0, " AND ac_codlead = " & lSatcFiltroCodlead, "").ToString & _
                        IIf(lSatcFiltroCodchia <> 0, " AND ac_codchia = " & lSatcFiltroCodchia, "").ToString & _
                        IIf(lSatcFiltroCommeca <> 0, " AND ac_commeca = " & lSatcFiltroCommeca, "").ToString & _
                        IIf(nSatcFiltroCodtaco <> 0, " AND ac_codtaco = " & nSatcFiltroCodtaco, "").ToString & _
                        IIf(bSatcFiltroSalconC = False, " AND ac_salcon <> 'C'", "").ToString & _
                        IIf(bSatcFiltroSalconS = False, " AND ac_salcon <> 'S'", "").ToString & _
                        IIf(bSatcFiltroFatturatoS = False, " AND ac_fatturato <> 'S'", "").ToString & _
                        IIf(bSatcFiltroFatturatoN = False, " AND ac_fatturato <> 'N'", "").ToString & _
                        IIf(strSatcFiltroProv.Trim <> "", " AND le_prov = " & CLN__STD.CStrSQL(strSatcFiltroProv), "").ToString & _
                        IIf(nSatcFiltroZona <> 0, " AND le_zona = " & nSatcFiltroZona, "").ToString & _
                        IIf(strSatcFiltroCodart.Trim <> "", " AND op_codart = " & CLN__STD.CStrSQL(strSatcFiltroCodart.ToUpper), "").ToString & _
                        IIf(lSatcFiltroCodprob <> 0, " AND op_codprob = " & lSatcFiltroCodprob, "").ToString & _
                        IIf(bSatcFiltroStatusA = False, " AND op_status <> 'A'", "").ToString & _
                        IIf(bSatcFiltroStatusS = False, " AND op_status <> 'S'", "").ToString & _
                        IIf(bSatcFiltroStatusO = False, " AND op_status <> 'O'", "").ToString & _
                        IIf(bSatcFiltroStatusC = False, " AND op_status <> 'C'", "").ToString & _
                        IIf(bSatcFiltroStatusZ = False, " AND op_status <> 'Z'", "").ToString & _
                        IIf(bSatcFiltroStatusD = False, " AND op_status <> 'D'", "").ToString & _
                        IIf(bSatcFiltroStatusE = False, " AND op_status <> 'E'", "").ToString & _
                        IIf(bSatcFiltroStatusH = False, " AND op_status <> 'H'", "").ToString & _
                        IIf(bSatcFiltroStatusI = False, " AND op_status <> 'I'", "").ToString & _
                        IIf(bSatcFiltroStatusQ = False, " AND op_status <> 'Q'", "").ToString & _
                        IIf(bSatcFiltroStatusR = False, " AND op_status <> 'R'", "").ToString & _
                        IIf(bSatcFiltroStatusB = False, " AND op_status <> 'B'", "").ToString

            ' A non-zero lSatcFiltroOpinc matches an activity when it appears in any of the nine
            ' operator columns, ac_opinc through ac_opinc8. The parentheses keep the ORs grouped,
            ' so they do not override the preceding AND conditions.
            If lSatcFiltroOpinc <> 0 Then
                strSQL = strSQL + " AND (ac_opinc = " & lSatcFiltroOpinc.ToString & _
                                " OR ac_opinc1 = " & lSatcFiltroOpinc.ToString & _
                                " OR ac_opinc2 = " & lSatcFiltroOpinc.ToString & _
                                " OR ac_opinc3 = " & lSatcFiltroOpinc.ToString & _
                                " OR ac_opinc4 = " & lSatcFiltroOpinc.ToString & _
                                " OR ac_opinc5 = " & lSatcFiltroOpinc.ToString & _
                                " OR ac_opinc6 = " & lSatcFiltroOpinc.ToString & _
                                " OR ac_opinc7 = " & lSatcFiltroOpinc.ToString & _
                                " OR ac_opinc8 = " & lSatcFiltroOpinc.ToString & ") "

            End If

            ' With bOttimistico the text is wrapped in %, so "pompa" becomes "%pompa%" and matches
            ' anywhere in the subject.
            If strSatcFiltroOggetto.Trim <> "" Then
                If bOttimistico Then
                    If Left(strSatcFiltroOggetto, 1) <> "%" Then
                        strSatcFiltroOggetto = "%" & strSatcFiltroOggetto
                    End If
                    If Right(strSatcFiltroOggetto, 1) <> "%" Then
                        strSatcFiltroOggetto = strSatcFiltroOggetto + "%"
                    End If
                End If

                ' The text is upper-cased to match UPPER(ac_oggetto), and * and ? are turned into
                ' the LIKE wildcards % and _, so either form can be typed.
                add = strSatcFiltroOggetto.ToUpper
                add = add.Replace("*", "%")
                add = add.Replace("?", "_")
                ' Text containing a wildcard goes to LIKE. When bOttimistico is set, the text
                ' always contains % by this point, so this branch is always taken.
                If InStr(add, "%") > 0 Or InStr(add, "_") > 0 Then
                    strSQL = strSQL + " AND UPPER(ac_oggetto) LIKE " & CLN__STD.CStrSQL(add)
                Else
                    ' Plain text under 50 characters is matched through a range: "POMPA" gives
                    ' BETWEEN 'POMPA' AND 'POMPA' followed by Z's up to 255 characters. That range
                    ' holds subjects that start with POMPA and whose following characters sort no
                    ' higher than Z.
                    If add.Length < 50 Then
                        strSQL = strSQL + " AND UPPER(ac_oggetto) BETWEEN " & CLN__STD.CStrSQL(add) & " AND " & CLN__STD.CStrSQL(Left(add & "".PadLeft(255, "Z"c), 255))
                    Else
                        ' Plain text of 50 characters or more goes to LIKE with no wildcard, which
                        ' then acts as a comparison with the whole subject.
                        strSQL = strSQL + " AND UPPER(ac_oggetto) LIKE " & CLN__STD.CStrSQL(add)
                    End If
                End If
            End If


            ' Both dates are converted by CLN__STD.CDataSQL, and BETWEEN includes both ends; the
            ' dates are ignored unless bSatcFiltroDataesec is True.
            If bSatcFiltroDataesec Then
                strSQL = strSQL + " AND ac_dataesec BETWEEN " & CLN__STD.CDataSQL(strSatcFiltroDataesecIni) & " AND " & CLN__STD.CDataSQL(strSatcFiltroDataesecFin)
            End If
            ' City text gets the same upper-casing and * / ? translation as the subject before
            ' being compared with le_citta from leads.
            If strSatcFiltroCitta.Trim <> "" Then
                add = strSatcFiltroCitta.ToUpper
                add = add.Replace("*", "%")
                add = add.Replace("?", "_")
                ' City text shorter than 28 characters with no wildcard at either end gets a
                ' trailing %, so it matches as a prefix: "ROM" becomes "ROM%". Other text is
                ' passed to LIKE as given.
                If add.Length < 28 Then
                    If Left(add, 1) <> "%" And Left(add, 1) <> "_" Then
                        If Right(add, 1) <> "%" And Right(add, 1) <> "_" Then
                            add = add + "%"
                        End If
                    End If
                End If
                strSQL = strSQL + " AND le_citta LIKE " & CLN__STD.CStrSQL(add)
            End If


            ' This OpenRecordset overload targets CLE__APP.DBTIPO.DBAZI and names the result table
            ' DATI, the name the loop below uses to read it.
            ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "DATI")


            ' Rewrites each non-zero ac_oraesec in the DataSet through CLN__STD.ConvOra100Ora60.
            ' Rows whose value converts to zero through NTSCDec are left as they are.
            For i = 0 To ds.Tables("DATI").Rows.Count - 1 Step 1
                If (CLN__STD.NTSCDec(ds.Tables("DATI").Rows(i).Item("ac_oraesec")) <> Decimal.Zero) Then
                    ds.Tables("DATI").Rows(i).Item("ac_oraesec") = CLN__STD.ConvOra100Ora60(CLN__STD.NTSCDec(ds.Tables("DATI").Rows(i).Item("ac_oraesec")))
                End If
            Next

            Return True

        Catch ex As Exception
            ' No Return follows the handler, so a failure yields False, and ds may be unassigned
            ' or only partly converted.
            Dim myerror As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Function

    ' carica dataset filtrato di attprevc
    Public Overridable Function SelezionaAttprevc(ByVal strDitta As String, ByVal lSatpFiltroCodlead As Integer, _
                                                  ByVal lSatpFiltroCodchia As Integer, _
                                                  ByVal lSatpFiltroCommeca As Integer, _
                                                  ByVal nSatpFiltroCodtaco As Integer, _
                                                  ByVal bSatpFiltroSelOpinc As Boolean, _
                                                  ByVal lSatpFiltroOpinc As Integer, _
                                                  ByVal strSatpFiltroOggetto As String, _
                                                  ByVal bSatpFiltroSchedulateN As Boolean, _
                                                  ByVal bSatpFiltroSchedulateS As Boolean, _
                                                  ByVal bSatpFiltroDataprev As Boolean, _
                                                  ByVal strSatpFiltroDataprevIni As String, _
                                                  ByVal strSatpFiltroDataprevFin As String, _
                                                  ByVal bSatpFiltroFlevasC As Boolean, _
                                                  ByVal bSatpFiltroFlevasS As Boolean, _
                                                  ByVal strSatpFiltroCitta As String, _
                                                  ByVal strSatpFiltroProv As String, _
                                                  ByVal nSatpFiltroZona As Integer, _
                                                  ByVal strSatpFiltroCodart As String, _
                                                  ByVal lSatpFiltroCodprob As Integer, _
                                                  ByVal lSatpFiltroOpresp As Integer, _
                                                  ByVal bSatpFiltroStatusA As Boolean, _
                                                  ByVal bSatpFiltroStatusS As Boolean, _
                                                  ByVal bSatpFiltroStatusO As Boolean, _
                                                  ByVal bSatpFiltroStatusC As Boolean, _
                                                  ByVal bSatpFiltroStatusZ As Boolean, _
                                                  ByVal bSatpFiltroStatusD As Boolean, _
                                                  ByVal bSatpFiltroStatusE As Boolean, _
                                                  ByVal bSatpFiltroStatusH As Boolean, _
                                                  ByVal bSatpFiltroStatusI As Boolean, _
                                                  ByVal bSatpFiltroStatusQ As Boolean, _
                                                  ByVal bSatpFiltroStatusR As Boolean, _
                                                  ByVal bSatpFiltroStatusB As Boolean, _
                                                  ByVal bOttimistico As Boolean, _
                                                  ByRef ds As DataSet) As Boolean
        ' Passes every filter unchanged to another SelezionaAttprevc overload, adds four trailing
        ' arguments fixed at "E", "", False and False, and returns that overload's result.
        Try
            Return SelezionaAttprevc(strDitta, lSatpFiltroCodlead, lSatpFiltroCodchia, lSatpFiltroCommeca, nSatpFiltroCodtaco, bSatpFiltroSelOpinc, lSatpFiltroOpinc, strSatpFiltroOggetto, bSatpFiltroSchedulateN, bSatpFiltroSchedulateS, bSatpFiltroDataprev, strSatpFiltroDataprevIni, strSatpFiltroDataprevFin, bSatpFiltroFlevasC, bSatpFiltroFlevasS, strSatpFiltroCitta, strSatpFiltroProv, nSatpFiltroZona, strSatpFiltroCodart, lSatpFiltroCodprob, lSatpFiltroOpresp, bSatpFiltroStatusA, bSatpFiltroStatusS, bSatpFiltroStatusO, bSatpFiltroStatusC, bSatpFiltroStatusZ, bSatpFiltroStatusD, bSatpFiltroStatusE, bSatpFiltroStatusH, bSatpFiltroStatusI, bSatpFiltroStatusQ, bSatpFiltroStatusR, bSatpFiltroStatusB, bOttimistico, ds, "E", "", False, False)

        Catch ex As Exception
            ' A failure here is not swallowed, unlike in most methods of this class: the text from
            ' CLN__STD.GestError is rethrown as NTSException, so callers must handle it.
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function



End Class
