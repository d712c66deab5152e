' Loads, saves and deletes the master record of one company, keyed by codditt, along with the
' child tables that hang off it, and answers yes/no checks on whether the company already has
' movements. GetData and GetDataAnazul fill one DataSet with named tables such as TABANAZ, ORGANIG
' and ANAZUL, and Salva later reads those same names back, so the load side and the save side must
' agree on table names and column prefixes. Salva does its main writes in one transaction on its
' own connection: it inserts or updates tabanaz, deletes each child table of the company,
' reinserts each one row by row from the DataSet, and can then mirror the data into anagen through
' SalvaAnagen; only after the commit does it add defaults for a new company. Cancella removes a
' company and deletes tabanaz last. Every function is Overridable, and the longer overloads of
' Salva and Cancella first hand the call to CheckInvokeCustomFunction and return its result when
' it takes over.
Imports System.Data.Common

''' <summary>
''' The class holds a single piece of state, bIsToSyncAnagcaTabs, and everything else arrives per
''' call. The DataSet filled by GetData and GetDataAnazul is the unit of work that is later handed
''' to Salva, which rewrites the database from it.
''' </summary>
Public Class CLD__ANAZ
    Inherits CLD__BASE

    ''' <summary>
    ''' Used only by Salva. While True, each save copies the anagca2 rows whose ac_codpcca equals
    ''' the company's tb_azcodpcca into anagca under the company code, for a new or an existing
    ''' company alike. It starts False, so the copy happens only after a caller sets
    ''' IsToSyncAnagcaTabs.
    ''' </summary>
    Private bIsToSyncAnagcaTabs As Boolean = False

    ' =================================================================
    ' Considera le tabelle di anagca 
    Public Property IsToSyncAnagcaTabs() As Boolean
        Get
            Return bIsToSyncAnagcaTabs
        End Get
        Set(ByVal Value As Boolean)
            bIsToSyncAnagcaTabs = Value
        End Set
    End Property
    ' =================================================================
    Public Overridable Function GetData(ByVal strDitta As String, ByVal bGestTabCont As Boolean, ByRef dsAnaz As DataSet) As Boolean

        ' GetData runs one SELECT per table, each filtered on codditt equal to strDitta quoted by
        ' CLN__STD.CStrSQL. It collects the results in dsAnaz under fixed names: TABANAZ, ANAZIVA,
        ' TABATTI, TABDURI, ORGANIG, ANAZMOD, ACCDITO, ACCDITT, ACCDITM, ANADITAC, ANADITACS,
        ' TABESCO, ANADITVA, ANADITPA, ANADITACE, ANADITASD and ANADITASM. Salva reads each of
        ' these back by name. ANAZUL is not among them: GetDataAnazul loads it, and Salva needs it
        ' too.
        Dim strSQL As String = ""
        Dim dttTemp As New DataTable
        Dim dtrTemp As DataRow
        Dim nIndDurata As Integer = 0
        Dim dttDurate As New DataTable

        Try
            ' Each xx_ column carries the description of a code held in tabanaz and is fetched by
            ' LEFT JOIN. A code with no match, or a zero code, therefore still returns the company
            ' row, with a null description. The one INNER JOIN, on tabinst, means that a company
            ' without a tabinst row yields an empty TABANAZ; Salva reads Rows(0) of that table and
            ' cannot work on such a result. The literal 'xx' columns only give the table a text
            ' column of that name. xx_nflogo comes from tabinst and is the value Salva writes back
            ' to tabinst.tb_nflogo.
            strSQL = "SELECT tabanaz.*, " _
                   & "tabstat.tb_desstat as xx_azstato, " _
                   & "comuni.co_denom as xx_azcodcomu, " _
                   & "comuninasc.co_denom as xx_azcodcomn, " _
                   & "tabstatnasc.tb_desstat as xx_azstanasc, " _
                   & "tabinst.tb_nflogo as xx_nflogo, " _
                   & "tabstatnaz1.tb_desstat as xx_aznazion1, " _
                   & "tabstatnaz2.tb_desstat as xx_aznazion2, " _
                   & "tabesco1.tb_desesco as xx_escomp, " _
                   & "tabesco2.tb_desesco as xx_escompp, " _
                   & "tb_despcon as xx_azcodpcon, " _
                   & "'xx' as xx_azcodabi, " _
                   & "'xx' as xx_azcodcab, " _
                   & "'xx' as xx_natura, " _
                   & "'xx' as xx_azcodrtac, " _
                   & "'xx' as xx_azcodstud, " _
                   & "'xx' as xx_azcodgrua, " _
                   & "'xx' as xx_mascli_1, " _
                   & "'xx' as xx_masfor_1, " _
                   & "'xx' as xx_azcoddpr, " _
                   & "tb_destcdc AS xx_codtcdc, " _
                   & "tb_desbanc as xx_azcodcaf " _
                   & "FROM ((((((((((tabanaz " _
                   & "INNER JOIN tabinst ON tabanaz.codditt = tabinst.codditt) " _
                   & "LEFT JOIN tabstat ON tabanaz.tb_azstato = tabstat.tb_codstat) " _
                   & "LEFT JOIN comuni ON tabanaz.tb_azcodcomu = comuni.co_codcomu) " _
                   & "LEFT JOIN comuni AS comuninasc ON tabanaz.tb_azcodcomn = comuninasc.co_codcomu) " _
                   & "LEFT JOIN tabstat AS tabstatnasc ON tabanaz.tb_azstanasc = tabstatnasc.tb_codstat) " _
                   & "LEFT JOIN tabstat AS tabstatnaz1 ON tabanaz.tb_aznazion1 = tabstatnaz1.tb_codstat) " _
                   & "LEFT JOIN tabstat AS tabstatnaz2 ON tabanaz.tb_aznazion2 = tabstatnaz2.tb_codstat) " _
                   & "LEFT JOIN tabesco AS tabesco1 ON tabanaz.codditt = tabesco1.codditt AND tabanaz.tb_escomp = tabesco1.tb_codesco) " _
                   & "LEFT JOIN tabesco AS tabesco2 ON tabanaz.codditt = tabesco2.codditt AND tabanaz.tb_escompp = tabesco2.tb_codesco) " _
                   & "LEFT JOIN tabpcon ON tabanaz.tb_azcodpcon = tabpcon.tb_codpcon) " _
                   & "LEFT JOIN tabtcdc ON tabanaz.tb_codtcdc = tabtcdc.tb_codtcdc " _
                   & "LEFT JOIN tabbanc ON tabanaz.codditt = tabbanc.codditt AND tabanaz.tb_azcodcaf = tabbanc.tb_codbanc " _
                   & "WHERE tabanaz.codditt = " & CLN__STD.CStrSQL(strDitta)
            ' Passing Nothing as the target and assigning the result replaces dsAnaz here, so a
            ' DataSet passed in by the caller does not keep tables from an earlier load. Each call
            ' that follows passes dsAnaz back in, and its result is read later under the name
            ' given.
            dsAnaz = OpenRecordset(strSQL, , "TABANAZ", Nothing)

            ' Legge valorizzazione fiscale
            strSQL = "SELECT anaziva.*, " _
                   & "tb_desciva AS xx_codivapr, " _
                   & "tb_azrags1 AS xx_codditcg " _
                   & " FROM (anaziva LEFT JOIN tabciva ON anaziva.ai_codivapr = tabciva.tb_codciva) " _
                   & " LEFT JOIN tabanaz ON anaziva.ai_codditcg = tabanaz.codditt " _
                   & " WHERE anaziva.codditt = " & CLN__STD.CStrSQL(strDitta)
            ' ai_codditcg is joined back to tabanaz to show another company's name, xx_codditcg,
            ' taken from tb_azrags1; a zero or unknown code leaves it null. tabciva is matched on
            ' the VAT code alone, with no company condition.
            OpenRecordset(strSQL, , "ANAZIVA", dsAnaz)

            ' Legge tabatti
            strSQL = "SELECT tabatti.*, " _
                   & "tb_desatec AS xx_acodista, " _
                   & "tb_desusat AS xx_codusatdef " _
                   & " FROM (tabatti LEFT JOIN tabatec ON tabatti.tb_acodista = tabatec.tb_codatec) " _
                   & " LEFT JOIN tabusat ON tabatti.codditt = tabusat.codditt AND tabatti.tb_codusatdef = tabusat.tb_codusat" _
                   & " WHERE tabatti.codditt = " & CLN__STD.CStrSQL(strDitta)
            ' tabatec is matched on the code alone, while tabusat is matched on company and code
            ' together. A tb_codusatdef that exists only under another company therefore gives a
            ' null xx_codusatdef.
            OpenRecordset(strSQL, , "TABATTI", dsAnaz)

            ' Legge Tabduri
            strSQL = "SELECT tabduri.*, " _
                   & "tb_desatti AS xx_ucodatti, " _
                   & "ul_nomdest AS xx_ucoddest " _
                   & " FROM (tabduri LEFT JOIN anazul ON tabduri.codditt = anazul.codditt AND tabduri.tb_ucoddest = anazul.ul_coddest) " _
                   & " LEFT JOIN tabatti ON tabduri.codditt = tabatti.codditt AND tabduri.tb_anno = tabatti.tb_anno AND tabduri.tb_ucodatti = tabatti.tb_codatti " _
                   & " WHERE tabduri.codditt = " & CLN__STD.CStrSQL(strDitta)
            ' tabduri is joined to tabatti on company, year and activity code, so xx_ucodatti is
            ' the description of that activity in the same year as the tabduri row; the same
            ' activity code in another year does not supply it. anazul supplies the local-unit
            ' name for tb_ucoddest.
            OpenRecordset(strSQL, , "TABDURI", dsAnaz)

            ' Legge organig
            strSQL = "SELECT ORGANIG.*, tabruaz.tb_desruaz as xx_codruaz, tabcont.tb_descont as xx_codcont, " _
                   & "tb_descope as xx_codcope,        anazul.ul_nomdest as xx_coddest, '' as xx_conto, tb_desstat as xx_stato, " _
                   & "tb_descage AS xx_codcage " _
                   & " FROM organig" _
                   & "   LEFT JOIN tabruaz ON organig.og_codruaz = tabruaz.tb_codruaz" _
                   & "   LEFT JOIN tabcont ON organig.codditt = tabcont.codditt AND organig.og_codcont = tabcont.tb_codcont" _
                   & "   LEFT JOIN anazul ON organig.og_coddest = anazul.ul_coddest AND organig.codditt = anazul.codditt" _
                   & "   LEFT JOIN tabcope ON organig.codditt = tabcope.codditt AND organig.og_codcope = tabcope.tb_codcope" _
                   & "   LEFT JOIN tabstat ON organig.og_stato = tabstat.tb_codstat" _
                   & "  LEFT JOIN tabcage ON organig.codditt = tabcage.codditt AND organig.og_codcage = tabcage.tb_codcage " _
                   & " WHERE organig.codditt = " & CLN__STD.CStrSQL(strDitta) _
                   & "   AND og_tipork <> 'L' " _
                   & "   AND og_conto = 0 " _
                   & "   AND og_codlead = 0"
            ' The conditions og_tipork <> 'L', og_conto = 0 and og_codlead = 0 pick exactly the
            ' organig rows that EliminaRigheOrganig deletes before Salva reinserts this table, so
            ' the edit round trip covers only this subset. Rows linked to an account or to a lead
            ' are never loaded and are left alone by the save. xx_conto is an empty literal, and
            ' xx_stato is matched on the state code alone.
            OpenRecordset(strSQL, , "ORGANIG", dsAnaz)

            ' With bGestTabCont set, og_descont is overwritten by the joined tabcont description
            ' wherever that description, after NTSCStr and Trim, is not blank. Example: a row with
            ' og_codcont 5 whose tabcont description is 'Sales' ends with og_descont 'Sales',
            ' while a row whose code finds no tabcont match keeps the og_descont stored in the
            ' database. The test trims the value, but the copy assigns it untrimmed.
            If bGestTabCont Then
                ' Riempie og_descont prendendola dalla descrizione del contatto
                For Each dtrTemp In dsAnaz.Tables("ORGANIG").Rows
                    If CLN__STD.NTSCStr(dtrTemp("xx_codcont")).Trim <> "" Then
                        dtrTemp("og_descont") = CLN__STD.NTSCStr(dtrTemp("xx_codcont"))
                    End If
                Next
            End If
            ' Accettiamo le modifiche sul dataset
            ' in modo che la cache venga "pulita"
            dsAnaz.Tables("ORGANIG").AcceptChanges()

            ' Legge moduli acquistati
            strSQL = "SELECT anazmod.*, " _
                   & "'xx' AS xx_desmodulo, " _
                   & "'S' AS xx_abinsg, " _
                   & "'S' AS xx_abchiave " _
                   & " FROM anazmod WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
            ' Only constants are added here. xx_desmodulo holds 'xx', and xx_abinsg and
            ' xx_abchiave both start as 'S' on every module row, whatever the stored module data.
            OpenRecordset(strSQL, , "ANAZMOD", dsAnaz)

            ' Legge accdito
            strSQL = "SELECT accdito.*, tb_descage As xx_codcage FROM accdito LEFT JOIN tabcage ON accdito.codditt = tabcage.codditt AND accdito.opdi_codcage = tabcage.tb_codcage" _
                   & " WHERE accdito.codditt = " & CLN__STD.CStrSQL(strDitta)
            ' tabcage is matched per company, so xx_codcage is the description from this company's
            ' own tabcage rows.
            OpenRecordset(strSQL, , "ACCDITO", dsAnaz)

            dttDurate.Clear()
            dttDurate.Dispose()

            ' Legge accditt
            strSQL = "SELECT accditt.*, " _
                   & "'xx' as xx_nomprog, " _
                   & "0 as xx_modulo " _
                   & "FROM accditt " _
                   & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
            ' ACCDITT and ACCDITM add constant columns without any join. xx_modulo is the number 0
            ' in ACCDITT but the text 'xx' in ACCDITM, so the two tables carry different column
            ' types under the same column name.
            OpenRecordset(strSQL, , "ACCDITT", dsAnaz)

            ' Legge accditm
            strSQL = "SELECT accditm.*, " _
                   & "'xx' as xx_modulo " _
                   & "FROM accditm " _
                   & "WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
            OpenRecordset(strSQL, , "ACCDITM", dsAnaz)

            ' Legge anaditac
            strSQL = "SELECT anaditac.*, " _
                   & "tb_desciva AS xx_cdtivapri " _
                   & " FROM anaditac LEFT JOIN tabciva ON anaditac.ac_cdtivapri = tabciva.tb_codciva " _
                   & " WHERE anaditac.codditt = " & CLN__STD.CStrSQL(strDitta)
            ' tabciva is a lookup matched on the VAT code only, as in ANAZIVA.
            OpenRecordset(strSQL, , "ANADITAC", dsAnaz)

            ' Legge anaditacs
            strSQL = "SELECT anaditacs.*, " _
                   & "tb_desspce as xx_gruspedi, " _
                   & "tb_despuce as xx_codpuman " _
                   & " FROM (anaditacs LEFT JOIN tabpuce ON anaditacs.acs_codpuman = tabpuce.tb_codpuce) " _
                   & " LEFT JOIN tabspce ON anaditacs.acs_gruspedi = tabspce.tb_codspce " _
                   & " WHERE anaditacs.codditt = " & CLN__STD.CStrSQL(strDitta)
            ' Both lookups, tabpuce and tabspce, are matched on the code alone, without a company
            ' condition.
            OpenRecordset(strSQL, , "ANADITACS", dsAnaz)

            ' Legge tabesco
            strSQL = "SELECT tabesco.*, " _
                   & "t1.tb_desesco AS xx_numestr, " _
                   & "tb_desdfor AS xx_forfctre, " _
                   & "tb_dessiso AS xx_cdtsitso " _
                   & " FROM ((tabesco LEFT JOIN tabesco as t1 ON tabesco.codditt = t1.codditt AND tabesco.tb_numestr = t1.tb_codesco) " _
                   & " LEFT JOIN tabsiso ON tabesco.tb_cdtsitso = tabsiso.tb_codsiso) " _
                   & " LEFT JOIN tabdfor ON tabesco.tb_forfctre = tabdfor.tb_coddfor " _
                   & " WHERE tabesco.codditt = " & CLN__STD.CStrSQL(strDitta)
            ' tabesco is joined to itself as t1. tb_numestr holds the code of another year row of
            ' the same company, and xx_numestr is that row's description, null when the code
            ' matches no row. tabsiso and tabdfor are matched on their codes alone.
            OpenRecordset(strSQL, , "TABESCO", dsAnaz)

            ' Legge anaditva
            strSQL = "SELECT * FROM anaditva" _
                   & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
            ' No description columns are added. For an existing company Salva reinserts these rows
            ' as loaded; for a new company Salva ignores this table and writes three fresh
            ' variation rows instead.
            OpenRecordset(strSQL, , "ANADITVA", dsAnaz)

            ' Legge ANADITPA
            strSQL = "SELECT anaditpa.*, " _
                & "tb_destpbf AS xx_codtpbf, " _
                & "tb_desrtac AS xx_codrtacp, " _
                & " t1.tb_desvpar AS xx_codvpar, " _
                & "t2.tb_desvpar AS xx_codvparsg, " _
                & "t3.tb_desvpar AS xx_codvparsa " _
                & " FROM ((((anaditpa LEFT JOIN tabtpbf ON anaditpa.codditt = tabtpbf.codditt AND anaditpa.acs_codtpbf = tabtpbf.tb_codtpbf) " _
                & " LEFT JOIN tabrtac ON anaditpa.acs_codrtacp = tabrtac.tb_codrtac) " _
                & " LEFT JOIN tabvpar as t1 ON anaditpa.codditt = t1.codditt AND anaditpa.acs_codvpar = t1.tb_codvpar) " _
                & " LEFT JOIN tabvpar as t2 ON anaditpa.codditt = t2.codditt AND anaditpa.acs_codvparsg = t2.tb_codvpar) " _
                & " LEFT JOIN tabvpar as t3 ON anaditpa.codditt = t3.codditt AND anaditpa.acs_codvparsa = t3.tb_codvpar " _
                & " WHERE anaditpa.codditt = " & CLN__STD.CStrSQL(strDitta)
            ' tabvpar is joined three times, as t1, t2 and t3, once for each of acs_codvpar,
            ' acs_codvparsg and acs_codvparsa, and each join is matched per company. tabtpbf is
            ' matched per company as well, and tabrtac on its code only.
            OpenRecordset(strSQL, , "ANADITPA", dsAnaz)

            ' Legge anaditace
            strSQL = "SELECT * FROM anaditace" _
                   & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
            ' Loaded as stored, with no description columns.
            OpenRecordset(strSQL, , "ANADITACE", dsAnaz)

            ' Legge anaditasd
            strSQL = "SELECT anaditasd.*, ul_nomdest as xx_coddest, tb_desatec as xx_ascodatt " _
                   & " FROM (anaditasd LEFT JOIN tabatec ON anaditasd.asd_ascodatt = tabatec.tb_codatec) " _
                   & " LEFT JOIN anazul ON anaditasd.codditt = anazul.codditt AND anaditasd.asd_coddest = anazul.ul_coddest " _
                   & " WHERE anaditasd.codditt = " & CLN__STD.CStrSQL(strDitta)
            ' In both ANADITASD and ANADITASM, tabatec is matched on the code alone, and anazul on
            ' company and destination code, which gives xx_coddest the local-unit name.
            OpenRecordset(strSQL, , "ANADITASD", dsAnaz)

            ' Legge anaditasm
            strSQL = "SELECT anaditasm.*, ul_nomdest as xx_coddest, tb_desatec as xx_stucodat " _
                   & " FROM (anaditasm LEFT JOIN tabatec ON anaditasm.asm_stucodat = tabatec.tb_codatec) " _
                   & " LEFT JOIN anazul ON anaditasm.codditt = anazul.codditt AND anaditasm.asm_coddest = anazul.ul_coddest " _
                   & " WHERE anaditasm.codditt = " & CLN__STD.CStrSQL(strDitta)
            OpenRecordset(strSQL, , "ANADITASM", dsAnaz)

            ' Reaching this line means every query ran. The method has no False path, since any
            ' failure goes to the catch.
            Return True
        Catch ex As Exception
            ' strSQL still holds the statement that was being built or run when the failure
            ' happened, so GestError receives the failing query together with the exception. Every
            ' function in the class rethrows its failures as an NTSException built by GestError.
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Loads the company's local units into dsAnaz as ANAZUL, with the comune and state
    ''' descriptions. Salva reinserts anazul from this table and SalvaAnagen walks through it, so a
    ''' DataSet handed to Salva must have gone through this method or hold an equivalent ANAZUL
    ''' table.
    ''' </summary>
    Public Overridable Function GetDataAnazul(ByVal strDitta As String, ByRef dsAnaz As DataSet) As Boolean

        Dim strSQL As String = ""

        Try
            ' An existing ANAZUL table is cleared and removed before the reload, so the new result
            ' starts as a fresh table and does not meet old rows and columns already present under
            ' that name.
            If dsAnaz.Tables.Contains("ANAZUL") Then
                dsAnaz.Tables("ANAZUL").Clear()
                dsAnaz.Tables.Remove("ANAZUL")
            End If

            ' Legge anazul
            strSQL = "SELECT anazul.*, " _
                   & "co_denom as xx_codcomu, " _
                   & "tb_desstat as xx_stato " _
                   & " FROM (anazul LEFT JOIN comuni ON anazul.ul_codcomu = comuni.co_codcomu) " _
                   & " LEFT JOIN tabstat ON anazul.ul_stato = tabstat.tb_codstat " _
                   & " WHERE anazul.codditt = " & CLN__STD.CStrSQL(strDitta)
            OpenRecordset(strSQL, , "ANAZUL", dsAnaz)

            ' AcceptChanges is called on the whole DataSet, not only on ANAZUL. Pending edits in
            ' any other table already loaded into dsAnaz also stop being reported as changes.
            dsAnaz.AcceptChanges()
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function


    ''' <summary>
    ''' Returns in dttOut the destgen rows of one anagen code, with comune and state descriptions,
    ''' replacing whatever dttOut held. The code is a number and is concatenated without quoting. An
    ''' anagen with no destinations gives an empty table and still returns True.
    ''' </summary>
    Public Overridable Function GetDestgen(ByVal lCodanag As Integer, ByRef dttOut As System.Data.DataTable) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "SELECT destgen.*, " _
                   & "co_denom as xx_codcomu, " _
                   & "tb_desstat as xx_stato " _
                   & " FROM (destgen LEFT JOIN comuni ON destgen.dd_codcomu = comuni.co_codcomu) " _
                   & " LEFT JOIN tabstat ON destgen.dd_stato = tabstat.tb_codstat " _
                   & " WHERE dd_codanag = " & lCodanag.ToString()
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Returns True when at least one tabanaz row points to this anagen code through tb_azcodanag.
    ''' COUNT(*) returns one row even when nothing matches, so the Rows.Count test only protects the
    ''' read of Records. Example: two companies linked to code 17 give Records 2 and True; none
    ''' gives 0 and False.
    ''' </summary>
    Public Overridable Function CheckDitteAnagen(ByVal lCodanag As Integer) As Boolean
        Dim strSQL As String = ""
        Dim dttTemp As New DataTable

        Try
            strSQL = "SELECT Count(*) as Records FROM tabanaz WHERE tb_azcodanag = " & lCodanag.ToString
            dttTemp = OpenRecordset(strSQL)
            If dttTemp.Rows.Count > 0 AndAlso CLN__STD.NTSCInt(dttTemp.Rows(0)("Records")) > 0 Then
                dttTemp.Clear()
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Tells whether a company other than strDitta already uses the given VAT number or, when that
    ''' is empty, the given fiscal code.
    ''' </summary>
    Public Overridable Function DittaPresenteCfPi(ByVal strDitta As String, _
                                                  ByVal strPi As String, _
                                                  ByVal strCF As String) As Boolean
        Dim strSQL As String = ""
        Dim dttTemp As New DataTable
        DittaPresenteCfPi = False

        Try
            ' A non-empty VAT number takes priority and the fiscal code is cleared, so the two are
            ' never searched together. Example: strPi '111' with strCF 'ABC' filters only on
            ' tb_azpiva, and strPi '' with strCF 'ABC' filters only on tb_azcodf. When both are
            ' empty no filter is added at all, and any other company in tabanaz makes the result
            ' True.
            If strPi <> "" Then strCF = ""
            ' The condition codditt <> strDitta keeps the company being edited out of the search,
            ' so saving a company with its own number unchanged is not reported. TOP 1 stops at
            ' the first hit, since only existence matters.
            strSQL = "SELECT top 1 codditt FROM tabanaz WHERE codditt <> " & CLN__STD.CStrSQL(strDitta)
            If strPi <> "" Then strSQL = strSQL & " AND tb_azpiva = " & CLN__STD.CStrSQL(strPi)
            If strCF <> "" Then strSQL = strSQL & " AND tb_azcodf = " & CLN__STD.CStrSQL(strCF)
            dttTemp = OpenRecordset(strSQL)
            If dttTemp.Rows.Count > 0 Then DittaPresenteCfPi = True
            dttTemp.Clear()
            Return DittaPresenteCfPi
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Looks for organig rows of the company that do not fit the given contact mode. With
    ''' bGesttabcont True it searches for rows whose og_codcont is 0; with False, for rows whose
    ''' og_codcont is not 0. All organig rows of the company are searched, with no filter on
    ''' og_tipork, og_conto or og_codlead. Example: contact mode on and one row with og_codcont 0
    ''' gives True.
    ''' </summary>
    Public Overridable Function CheckCoerenzaGestTabcont(ByVal strDitta As String, ByVal bGesttabcont As Boolean) As Boolean
        Dim strSQL As String = ""
        Dim dttTemp As New DataTable

        Try
            If bGesttabcont Then
                strSQL = "SELECT top 1 og_progr FROM organig WHERE organig.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND og_codcont = 0"
            Else
                strSQL = "SELECT top 1 og_progr FROM organig WHERE organig.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND og_codcont <> 0"
            End If
            dttTemp = OpenRecordset(strSQL)
            If dttTemp.Rows.Count > 0 Then
                dttTemp.Clear()
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    Public Overridable Function GetUltaggTabanaz(ByVal strDitta As String) As String
        Dim strSQL As String = ""
        Dim dttTemp As New DataTable
        ' The default is the text form of the fixed day written on this line, produced by the same
        ' NTSCDate and ToString pair used for the stored value. A company with no tabanaz row and
        ' one with a stored date therefore both return text in the same format.
        Dim strUltagg As String = CLN__STD.NTSCDate("01/01/1900").ToString

        Try
            strSQL = " SELECT tb_azultagg FROM tabanaz WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
            dttTemp = OpenRecordset(strSQL)
            If dttTemp.Rows.Count > 0 Then strUltagg = CLN__STD.NTSCDate(dttTemp.Rows(0)("tb_azultagg")).ToString
            dttTemp.Clear()
            Return strUltagg
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' The shortest overload passes bCreaCAREVIS False to the five-argument Salva, which in turn
    ''' passes bModuloCRM False to the full one.
    ''' </summary>
    Public Overridable Function Salva(ByRef ds As DataSet, _
                                      ByVal bNew As Boolean, _
                                      ByVal bModuloAnagen As Boolean, _
                                      ByVal bScriviActlog As Boolean) As Boolean

        Try
            Return Salva(ds, bNew, bModuloAnagen, bScriviActlog, False)

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
        End Try
    End Function


    Public Overridable Function Salva(ByRef ds As DataSet, _
                                      ByVal bNew As Boolean, _
                                      ByVal bModuloAnagen As Boolean, _
                                      ByVal bScriviActlog As Boolean, _
                                      ByVal bCreaCAREVIS As Boolean) As Boolean
        Try

            Dim objP As Object = Nothing
            Dim args As New ArrayList(New Object() {ds, bNew, bModuloAnagen, bScriviActlog, bCreaCAREVIS})
            ' The custom hook receives this overload's five arguments. When it handles the call,
            ' the DataSet is read back from args(0), so a replacement made by the custom code
            ' reaches the caller through ByRef ds, and objP becomes the result.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, args, objP) Then
                ds = CType(args(0), DataSet)
                Return CType(objP, Boolean)
            End If


            ' The six-argument overload consults CheckInvokeCustomFunction again, keyed this time
            ' to its own signature, so a custom function can attach to either overload.
            Return Salva(ds, bNew, bModuloAnagen, bScriviActlog, bCreaCAREVIS, False)

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' The full save has these preconditions: ds holds TABANAZ with the company at index 0, and
    ''' also ANAZUL, ANAZIVA, TABATTI, TABDURI, ORGANIG, ANAZMOD, ACCDITO, ACCDITM, ACCDITT,
    ''' ANADITAC, TABESCO, ANADITACS, ANADITPA, ANADITACE, ANADITASD and ANADITASM, plus ANADITVA
    ''' when bNew is False. A missing table fails when its rows are read, and the catch rolls the
    ''' transaction back. Inside the transaction the order is tabanaz, optional anagca copy, child
    ''' deletes, reinserts, anaditva, then anagen. After the commit the method updates aziende and
    ''' adds defaults for a new company.
    ''' </summary>
    Public Overridable Function Salva(ByRef ds As DataSet, _
                                          ByVal bNew As Boolean, _
                                          ByVal bModuloAnagen As Boolean, _
                                          ByVal bScriviActlog As Boolean, _
                                          ByVal bCreaCAREVIS As Boolean, _
                                          ByVal bModuloCRM As Boolean) As Boolean

        ' Indica se il db e' una multiditta
        Dim bIsMultiDitta As Boolean = False
        ' Connessione
        Dim dbConn As DbConnection = Nothing
        ' Riga della query che verte sulla tabella principale
        Dim dtrAnaz As DataRow = Nothing
        ' Query di inserimento
        Dim strSQL As String = ""
        Dim strValori As String = ""
        Dim strOraAtto As String = ""
        Dim strDataAtto As String = Date.Now.ToShortDateString
        Dim dttRis As New DataTable
        Dim dtrCon As DataRow() = Nothing
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim strChiaveAtto As String = ""
        Dim strMsg As String = ""
        Dim strTabValbg As String = ""

        Try

            Dim objP As Object = Nothing
            Dim args As New ArrayList(New Object() {ds, bNew, bModuloAnagen, bScriviActlog, bCreaCAREVIS, bModuloCRM})
            ' Same hook pattern as the five-argument overload, with the CRM flag added to the
            ' arguments.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, args, objP) Then
                ds = CType(args(0), DataSet)
                Return CType(objP, Boolean)
            End If

            ' Only this first TABANAZ row is used. Its codditt keys every DELETE and INSERT below,
            ' and its other fields feed the new company's anagra, tabnuma, tabinst, anatric and
            ' anaditva rows.
            dtrAnaz = ds.Tables("TABANAZ").Rows(0)

            ' Verifichiamo se il db e' MULTIDITTA o meno
            bIsMultiDitta = IsDbMultiDitta()

            ' Apre connessioni e transazioni
            dbConn = ApriDB()
            ' Every statement up to SalvaAnagen is sent on dbConn, so they share one transaction.
            ' The catch rolls back while IsInTrans is set, and the Finally closes dbConn on every
            ' path, including the early False returns.
            ApriTrans(dbConn)

            ' A new company gets its tabanaz row inserted and is then seeded from global data: the
            ' accounts, sub-account numbering and anatric rows of the chart named by tb_azcodpcon,
            ' and the module flags of tabinsg row 1. An existing company only has tabanaz and its
            ' tabinst logo updated here, since the child tables below are rebuilt in both cases.
            If bNew Then
                'aggiorna la tabanaz
                strSQL = "INSERT INTO tabanaz " & GetQueryInsertField(ds.Tables("TABANAZ"), "tb_") & " VALUES "
                ' GetQueryInsertField and GetQueryInsertValue receive the same DataTable and the
                ' same tb_ prefix, so the column list and the value list are built from one
                ' source.
                strSQL = strSQL & GetQueryInsertValue(ds.Tables("TABANAZ"), dtrAnaz, "tb_")

                Execute(strSQL, , dbConn)

                ' creiamo il conto in anagra
                strSQL = "INSERT INTO anagra (codditt, " _
                    & "an_conto, " _
                    & "an_tipo, " _
                    & "an_descr1, " _
                    & "an_descr2, " _
                    & "an_indir, " _
                    & "an_cap, " _
                    & "an_citta, " _
                    & "an_prov, " _
                    & "an_codfis, " _
                    & "an_pariva, " _
                    & "an_controp, " _
                    & "an_alleg, " _
                    & "an_persf, " _
                    & "an_partite, " _
                    & "an_telef, " _
                    & "an_faxtlx, " _
                    & "an_contatt, " _
                    & "an_ultagg, " _
                    & "an_zona, " _
                    & "an_categ, " _
                    & "an_codese, " _
                    & "an_codpag, " _
                    & "an_scont1, " _
                    & "an_scont2, " _
                    & "an_agente, " _
                    & "an_banc1, " _
                    & "an_banc2, " _
                    & "an_abi, " _
                    & "an_cab, " _
                    & "an_rifriba, " _
                    & "an_spinc, " _
                    & "an_bolli, " _
                    & "an_numdic, " _
                    & "an_datdic, " _
                    & "an_listino, " _
                    & "an_vuoti, " _
                    & "an_valuta, " _
                    & "an_claprov, " _
                    & "an_clascon, " _
                    & "an_note, " _
                    & "an_porto, " _
                    & "an_vett, " _
                    & "an_fatt, " _
                    & "an_fido, " _
                    & "an_destin, " _
                    & "an_scaden, " _
                    & "an_dtaper, " _
                    & "an_dummy, " _
                    & "an_stato, " _
                    & "an_agente2, " _
                    & "an_kpccee2, " _
                    & "an_kpccee, " _
                    & "an_flci, " _
                    & "an_unmis, " _
                    & "an_accperi, " _
                    & "an_codmast, " _
                    & "an_note2, " _
                    & "an_blocco, " _
                    & "an_gcons, " _
                    & "an_email, " _
                    & "an_website, " _
                    & "an_rifricd, " _
                    & "an_rifrica, " _
                    & "an_usaem, " _
                    & "an_codling, " _
                    & "an_rating, " _
                    & "an_codbanc, " _
                    & "an_agcontrop, " _
                    & "an_privacy, " _
                    & "an_codntra, " _
                    & "an_status, " _
                    & "an_codcana, " _
                    & "an_codtpbf, " _
                    & "an_perfatt, " _
                    & "an_contfatt, " _
                    & "an_codnscol, " _
                    & "an_mesees1, " _
                    & "an_mesees2, " _
                    & "an_giofiss, " _
                    & "an_destpag, " _
                    & "an_vett2, " _
                    & "an_numdicp, " _
                    & "an_datdicp, " _
                    & "an_scaddic, " _
                    & "an_maxdic, " _
                    & "an_opnome, " _
                    & "an_gescon, " _
                    & "an_perescon, " _
                    & "an_webuid, " _
                    & "an_webpwd, " _
                    & "an_codanag, " _
                    & "an_codpcon, " _
                    & "an_pcconto, " _
                    & "an_persfg, " _
                    & "an_profes, " _
                    & "an_condom, " _
                    & "an_tpsogiva, " _
                    & "an_codcomu, " _
                    & "an_destcorr, " _
                    & "an_destsedel, " _
                    & "an_destdomf, " _
                    & "an_destresan, " _
                    & "an_siglaric, " _
                    & "an_cognome, " _
                    & "an_nome, " _
                    & "an_codcomn, " _
                    & "an_nazion1, " _
                    & "an_nazion2, " _
                    & "an_cell, " _
                    & "an_titolo, " _
                    & "an_statofed, " _
                    & "an_funzion, " _
                    & "an_sesso, " _
                    & "an_datnasc, " _
                    & "an_citnasc, " _
                    & "an_pronasc, " _
                    & "an_stanasc, " _
                    & "an_codfisest, " _
                    & "an_codrtac, " _
                    & "an_tipacq, " _
                    & "an_cksegno, " _
                    & "an_conprof, " _
                    & "an_totcron, " _
                    & "an_contrsemp, " _
                    & "an_manrip, " _
                    & "an_percman, " _
                    & "an_colbil, " _
                    & "an_voceirap, " _
                    & "an_varirap, " _
                    & "an_pervari, " _
                    & "an_cosvend, " _
                    & "an_indiidd, " _
                    & "an_azcom, " _
                    & "an_ricmimp, " _
                    & "an_ricmpro, " _
                    & "an_stseimp, " _
                    & "an_stsepro, " _
                    & "an_soggresi, " _
                    & "an_omocodice, " _
                    & "an_estcodiso, " _
                    & "an_estpariva, " _
                    & "an_sosppr, " _
                    & "an_iban, " _
                    & "an_intragr, " _
                    & "an_indirap, " _
                    & "an_indiiddsit, " _
                    & "an_datini, " _
                    & "an_datfin, " _
                    & "an_opzgest, " _
                    & "an_libstr1, " _
                    & "an_libint1" _
                    & ")" _
                    & " SELECT " & CLN__STD.CStrSQL(dtrAnaz("codditt").ToString) & ", " _
                         & "pc_conto, " _
                         & "pc_tipo, " _
                         & "pc_descr1, " _
                         & "pc_descr2, " _
                         & "Null, " _
                         & "Null, " _
                         & "Null, " _
                         & "Null, " _
                         & "Null, " _
                         & "Null, " _
                         & "pc_controp, " _
                         & "'N', " _
                         & "'N', " _
                         & "pc_partite, " _
                         & "Null, " _
                         & "Null, " _
                         & "Null, " _
                         & CLN__STD.CDataOraSQL(Now) & ", " _
                         & "0, " _
                         & "0, " _
                         & "0, " _
                         & "0, " _
                         & "0, " _
                         & "0, " _
                         & "0, " _
                         & "Null, " _
                         & "Null, " _
                         & "0, " _
                         & "0, " _
                         & "Null, " _
                         & "'N', " _
                         & "'N', " _
                         & "Null, " _
                         & "Null, " _
                         & "0, " _
                         & "'N', " _
                         & "0, " _
                         & "0, " _
                         & "0, " _
                         & "pc_note, " _
                         & "Null, " _
                         & "0, " _
                         & "'R', " _
                         & "0, " _
                         & "0, " _
                         & "pc_scaden, " _
                         & "pc_dtaper, " _
                         & "Null, " _
                         & "Null, " _
                         & "0, " _
                         & "pc_kpccee2, " _
                         & "pc_kpccee, " _
                         & "pc_flci, " _
                         & "Null, " _
                         & "pc_accperi, " _
                         & "pc_codmast, " _
                         & "pc_note2, " _
                         & "'N', " _
                         & "8, " _
                         & "Null, " _
                         & "Null, " _
                         & "pc_rifricd, " _
                         & "pc_rifrica, " _
                         & "'N', " _
                         & "0, " _
                         & "Null, " _
                         & "0, " _
                         & "0, " _
                         & "' ', " _
                         & "0, " _
                         & "'A', " _
                         & "0, " _
                         & "0, " _
                         & "' ', " _
                         & "0, " _
                         & "Null, " _
                         & "0, " _
                         & "0, " _
                         & "0, " _
                         & "0, " _
                         & "0, " _
                         & "Null, " _
                         & "Null, " _
                         & "Null, " _
                         & "0, " _
                         & CLN__STD.CStrSQL(oApp.User.Nome) & ", " _
                         & "'N', " _
                         & "0, " _
                         & "Null, " _
                         & "Null, " _
                         & "0, " _
                         & CLN__STD.CStrSQL(dtrAnaz("tb_azcodpcon")) & ", " _
                         & "pc_conto, " _
                         & "'F', " _
                         & "'N', " _
                         & "'N', " _
                         & "'N', " _
                         & "Null, " _
                         & "0, " _
                         & "0, " _
                         & "0, " _
                         & "0, " _
                         & "Null, " _
                         & "Null, " _
                         & "Null, " _
                         & "Null, " _
                         & "Null, " _
                         & "Null, " _
                         & "Null, " _
                         & "Null, " _
                         & "Null, " _
                         & "pc_funzion, " _
                         & "'M', " _
                         & "Null, " _
                         & "Null, " _
                         & "Null, " _
                         & "Null, " _
                         & "Null, " _
                         & "0, " _
                         & "pc_tipacq, " _
                         & "pc_cksegno, " _
                         & "pc_conprof, " _
                         & "pc_totcron, " _
                         & "pc_contrsemp, " _
                         & "pc_manrip, " _
                         & "pc_percman, " _
                         & "pc_colbil, " _
                         & "pc_voceirap, " _
                         & "pc_varirap, " _
                         & "pc_pervari, " _
                         & "pc_cosvend, " _
                         & "pc_indiidd, " _
                         & "pc_azcom, " _
                         & "pc_ricmimp, " _
                         & "pc_ricmpro, " _
                         & "pc_stseimp, " _
                         & "pc_stsepro, " _
                         & "'S', " _
                         & "'N', " _
                         & "Null, " _
                         & "Null, " _
                         & "pc_sosppr, " _
                         & "Null, " _
                         & "pc_intragr, " _
                         & "pc_indirap, " _
                         & "pc_indiiddsit, " _
                         & "pc_datini, " _
                         & "pc_datfin, " _
                         & "pc_opzgest, " _
                         & "pc_libstr1, " _
                         & "pc_libint1 " _
                         & "FROM anagpc " _
                         & "WHERE pc_codpcon = " & CLN__STD.CStrSQL(dtrAnaz("tb_azcodpcon"))
                Execute(strSQL, , dbConn)


                ' Impostiamo la numerazione dei sottoconti:
                ' le numerazioni dei sottoconti della ditta nuova 
                ' saranno una copia di quella globale
                strSQL = "INSERT INTO tabnuma (codditt, tb_numtipo, tb_numserie, tb_numcodl, tb_numprog, tb_numprog2, " _
                       & "tb_numdata, tb_numdata2, tb_numflag, tb_numflag2, tb_numval, tb_numval2) " _
                       & "SELECT " & CLN__STD.CStrSQL(dtrAnaz("codditt").ToString) & ", " _
                       & "tb_numtipog, ' ', tb_numcodlg, tb_numprogg, 0, Null, Null, Null, Null, 0, 0 " _
                       & "FROM tabnumg " _
                       & "WHERE tb_numtipog = 'SS' AND tb_numserieg = " & CLN__STD.CStrSQL(dtrAnaz("tb_azcodpcon"))
                ' Copies into tabnuma, under this company, the global 'SS' numbering rows whose
                ' series is the chart code. The series is blanked, tb_numcodl is taken from
                ' tb_numcodlg and tb_numprog from tb_numprogg, so sub-account numbering in the new
                ' company continues from the global progressive.
                Execute(strSQL, , dbConn)

                ' Inseriamo i dati dei moduli acquistati
                strSQL = "INSERT INTO tabinst (codditt, tb_codinst, tb_denom," _
                    & " tb_mod_1, tb_mod_2, tb_mod_3, tb_mod_4, tb_mod_5, tb_mod_6, tb_mod_7, tb_mod_8, tb_mod_9, tb_mod_10, tb_mod_11, tb_mod_12, tb_mod_13, tb_mod_14, tb_mod_15," _
                    & " tb_opz_1, tb_opz_2, tb_opz_3, tb_opz_4, tb_opz_5, tb_opz_6, tb_opz_7, tb_opz_8, tb_opz_9, tb_opz_10, tb_opz_11, tb_opz_12, tb_opz_13," _
                    & " tb_opz_14, tb_opz_15, tb_opz_16, tb_opz_17, tb_opz_18, tb_opz_19, tb_opz_20, tb_opz_21, tb_opz_22, tb_opz_23, tb_opz_24," _
                    & " tb_nfeffe, tb_nfcorr, tb_nfmenu, tb_nfboll, tb_nffata, tb_nffatd, tb_nfordi, tb_nfrapp, tb_nfpcas, tb_nfofax," _
                    & " tb_mod2_1, tb_mod2_2, tb_mod2_3, tb_mod2_4, tb_mod2_5, tb_mod2_6, tb_mod2_7, tb_mod2_8, tb_mod2_9, tb_mod2_10, tb_mod2_11, tb_mod2_12, tb_mod2_13, tb_mod2_14, tb_mod2_15, tb_opz2_1, tb_opz2_2, tb_opz2_3, tb_opz2_4, tb_opz2_5, tb_opz2_6, tb_opz2_7, tb_opz2_8, tb_opz2_9, tb_opz2_10," _
                    & " tb_nffati, tb_nfimpe, tb_nfprev, tb_nfprb," _
                    & " tb_nfcorrv, tb_nfbollv, tb_nffatav, tb_nffatdv, tb_nfordiv, tb_nffativ, tb_nfimpev, tb_nfprevv, tb_nfprbv," _
                    & " tb_nfcorric, tb_nfbollic, tb_nffataic, tb_nffatdic, tb_nfordiic, tb_nffatiic, tb_nfimpeic, tb_nfprevic, tb_nfprbic," _
                    & " tb_nflogo, tb_xlscee, tb_xlsric," _
                    & " tb_mod3_1, tb_mod3_2, tb_mod3_3, tb_mod3_4, tb_mod3_5, tb_mod3_6, tb_mod3_7, tb_mod3_8, tb_mod3_9, tb_mod3_10, tb_mod3_11, tb_mod3_12, tb_mod3_13, tb_mod3_14, tb_mod3_15," _
                    & " tb_mod4_1, tb_mod4_2, tb_mod4_3, tb_mod4_4, tb_mod4_5, tb_mod4_6, tb_mod4_7, tb_mod4_8, tb_mod4_9, tb_mod4_10, tb_mod4_11, tb_mod4_12, tb_mod4_13, tb_mod4_14, tb_mod4_15)" _
                    & "SELECT " & CLN__STD.CStrSQL(dtrAnaz("codditt").ToString) & ", " _
                    & "1, " _
                    & CLN__STD.CStrSQL(Left(Trim(dtrAnaz("tb_azrags1").ToString), 30)) & ", " _
                    & "tb_mod_1, tb_mod_2, tb_mod_3, tb_mod_4, tb_mod_5, tb_mod_6, tb_mod_7, tb_mod_8, tb_mod_9, tb_mod_10, tb_mod_11, tb_mod_12, tb_mod_13, tb_mod_14, tb_mod_15," _
                    & " ' ', ' ', ' ', ' ', ' ', ' ', ' ', ' ', ' ', '9', ' ', ' ', ' ', ' ', ' ', ' ', ' ', ' ', ' ', ' ', ' ', ' ', ' ', ' ', Null, Null, Null, Null, Null, Null, Null, Null, Null, Null," _
                    & " tb_mod2_1, tb_mod2_2, tb_mod2_3, tb_mod2_4, tb_mod2_5, tb_mod2_6, tb_mod2_7, tb_mod2_8, tb_mod2_9, tb_mod2_10, tb_mod2_11, tb_mod2_12, tb_mod2_13, tb_mod2_14, tb_mod2_15," _
                    & " ' ', ' ', ' ', ' ', ' ', ' ', ' ', ' ', ' ', ' ', Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null," _
                    & " Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, " _
                    & CLN__STD.CStrSQL(dtrAnaz("xx_nflogo")) & ", Null, Null," _
                    & " tb_mod3_1, tb_mod3_2, tb_mod3_3, tb_mod3_4, tb_mod3_5, tb_mod3_6, tb_mod3_7, tb_mod3_8, tb_mod3_9, tb_mod3_10, tb_mod3_11, tb_mod3_12, tb_mod3_13, tb_mod3_14, tb_mod3_15," _
                    & " tb_mod4_1, tb_mod4_2, tb_mod4_3, tb_mod4_4, tb_mod4_5, tb_mod4_6, tb_mod4_7, tb_mod4_8, tb_mod4_9, tb_mod4_10, tb_mod4_11, tb_mod4_12, tb_mod4_13, tb_mod4_14, tb_mod4_15" _
                    & " FROM tabinsg WHERE tb_codinsg = 1"
                ' Creates the company's tabinst row with code 1, the row that GetData's INNER JOIN
                ' needs and that the logo update in the other branch targets. The module flags
                ' tb_mod_* and tb_mod2_* to tb_mod4_* come from tabinsg row 1. tb_denom is the
                ' first 30 characters of the trimmed tb_azrags1, and tb_nflogo is xx_nflogo. The
                ' tb_opz_ columns are blank except tb_opz_10, which gets '9', and the remaining
                ' columns are Null or blank.
                Execute(strSQL, , dbConn)

                ' Inserimento ritenute
                ' -------------------------------------
                strSQL = "INSERT INTO anatric" _
                       & " (codditt, ant_conto, ant_codtric, ant_kpcrd, ant_kpcra)" _
                       & " SELECT " & CLN__STD.CStrSQL(dtrAnaz("codditt").ToString) & ", pct_conto, pct_codtric, pct_kpcrd, pct_kpcra" _
                       & " FROM anptric WHERE pct_codpcon = " & CLN__STD.CStrSQL(dtrAnaz("tb_azcodpcon"))
                ' Copies the anptric rows of the chart into anatric for the new company.
                ' AggRiclassif repeats the same copy for a chart passed to it, after deleting the
                ' existing chart-derived rows.
                Execute(strSQL, , dbConn)
            Else

                ' For an existing company the log entry is written before any update. When
                ' ScriviActLog returns False, the transaction is rolled back and Salva returns
                ' False with nothing saved. A new company gets no log entry here.
                If bScriviActlog Then
                    '-Modifica dati relativi all'anagrafica ditta '1'(acitmst.adc_cod = 128865252281790133)
                    strChiaveAtto = CLN__STD.CStrSQL(dtrAnaz("codditt"))
                    strMsg = oApp.Tr(Me, 128865252281790133, "Modifica dati relativi all'anagrafica ditta '|" & CLN__STD.NTSCStr(dtrAnaz("codditt")) & "|'")

                    'Aggiorna la tabella activity_log
                    'N.B la action_code da aggiornare e' sulla descr della voce di menu e non sul pgm di interfaccia
                    If Not ScriviActLog(CLN__STD.NTSCStr(dtrAnaz("codditt")), "BS--ANAZ", "tabanaz", "tabanaz", strChiaveAtto, "M", "D", strMsg) Then
                        If IsInTrans Then AnnullaTrans()
                        Return False
                    End If

                End If

                ' The SET list comes from GetQueryUpdate over the TABANAZ table and row with the
                ' tb_ prefix, and the WHERE clause uses the codditt the row holds now.
                strSQL = "UPDATE tabanaz SET " & GetQueryUpdate(ds.Tables("TABANAZ"), dtrAnaz, "tb_") _
                       & " WHERE codditt = " & CLN__STD.CStrSQL(dtrAnaz("codditt").ToString)
                Execute(strSQL, , dbConn)

                ' Keeps tabinst row 1 in step with xx_nflogo, which GetData read from tabinst and
                ' the form may have changed.
                strSQL = "UPDATE tabinst SET tb_nflogo = " & CLN__STD.CStrSQL(dtrAnaz("xx_nflogo")) _
                       & " WHERE codditt = " & CLN__STD.CStrSQL(dtrAnaz("codditt").ToString) & " AND tb_codinst = 1"
                Execute(strSQL, , dbConn)


            End If


            ' Runs on every save while IsToSyncAnagcaTabs is True, for new and existing companies
            ' alike. The anagca2 rows whose ac_codpcca equals tb_azcodpcca are copied into anagca
            ' under this codditt column by column, except that anagca2.ac_codmac2 goes into
            ' ac_codmaca.
            If bIsToSyncAnagcaTabs Then
                ' Aggiorniamo anagca 

                strSQL = "INSERT INTO anagca (codditt, " _
                        & "ac_conto, ac_tipo, ac_descr1, ac_descr2, ac_controp, " _
                        & "ac_ultagg, ac_valuta, ac_dtaper, ac_flci, " _
                        & "ac_unmis, ac_accperi, ac_codmaca, ac_note, ac_richcena, " _
                        & "ac_richcfam, ac_richcomm, ac_richdivi, ac_richstab, ac_codpcca, " _
                        & "ac_iscontocoll, ac_richarti, ac_richcli" _
                        & ") SELECT " & CLN__STD.CStrSQL(dtrAnaz("codditt").ToString) & ", " _
                        & "anagca2.ac_conto, " _
                        & "anagca2.ac_tipo, " _
                        & "anagca2.ac_descr1, " _
                        & "anagca2.ac_descr2, " _
                        & "anagca2.ac_controp, " _
                        & "anagca2.ac_ultagg, " _
                        & "anagca2.ac_valuta, " _
                        & "anagca2.ac_dtaper, " _
                        & "anagca2.ac_flci, " _
                        & "anagca2.ac_unmis, " _
                        & "anagca2.ac_accperi, " _
                        & "anagca2.ac_codmac2, " _
                        & "anagca2.ac_note, " _
                        & "anagca2.ac_richcena, " _
                        & "anagca2.ac_richcfam, " _
                        & "anagca2.ac_richcomm, " _
                        & "anagca2.ac_richdivi, " _
                        & "anagca2.ac_richstab, " _
                        & "anagca2.ac_codpcca, " _
                        & " anagca2.ac_iscontocoll, " _
                        & "anagca2.ac_richarti, " _
                        & "anagca2.ac_richcli " _
                        & "from anagca2 " _
                        & "where ac_codpcca = " & CLN__STD.CStrSQL(dtrAnaz("tb_azcodpcca"))
                Execute(strSQL, , dbConn)
            End If

            ' Tabelle che devono essere cancellate 
            ' prima di essere scritte di nuovo con
            ' i dati della form di azda
            strSQL = "DELETE FROM anazul WHERE codditt = " & CLN__STD.CStrSQL(dtrAnaz("codditt").ToString)
            ' These deletes cover the same tables that are reinserted below. After the save each
            ' of them holds just the rows of its DataSet table, and a row removed on the form
            ' disappears because it is not reinserted. organig is the exception and is handled by
            ' EliminaRigheOrganig.
            Execute(strSQL, , dbConn)
            strSQL = "DELETE FROM tabatti WHERE codditt = " & CLN__STD.CStrSQL(dtrAnaz("codditt").ToString)
            Execute(strSQL, , dbConn)
            strSQL = "DELETE FROM tabduri WHERE codditt = " & CLN__STD.CStrSQL(dtrAnaz("codditt").ToString)
            Execute(strSQL, , dbConn)
            strSQL = "DELETE FROM anaziva WHERE codditt = " & CLN__STD.CStrSQL(dtrAnaz("codditt").ToString)
            Execute(strSQL, , dbConn)
            ' organig is not cleared wholesale. EliminaRigheOrganig removes only the subset that
            ' GetData loads, and with bModuloCRM it keeps dropped rows by re-marking them.
            EliminaRigheOrganig(ds.Tables("ORGANIG"), dtrAnaz("codditt").ToString, bModuloCRM, dbConn)
            strSQL = "DELETE FROM anazmod WHERE codditt = " & CLN__STD.CStrSQL(dtrAnaz("codditt").ToString)
            Execute(strSQL, , dbConn)
            strSQL = "DELETE FROM accdito WHERE codditt = " & CLN__STD.CStrSQL(dtrAnaz("codditt").ToString)
            Execute(strSQL, , dbConn)
            strSQL = "DELETE FROM accditm WHERE codditt = " & CLN__STD.CStrSQL(dtrAnaz("codditt").ToString)
            Execute(strSQL, , dbConn)
            strSQL = "DELETE FROM accditt WHERE codditt = " & CLN__STD.CStrSQL(dtrAnaz("codditt").ToString)
            Execute(strSQL, , dbConn)
            strSQL = "DELETE FROM tabesco WHERE codditt = " & CLN__STD.CStrSQL(dtrAnaz("codditt").ToString)
            Execute(strSQL, , dbConn)
            strSQL = "DELETE FROM anaditac WHERE codditt = " & CLN__STD.CStrSQL(dtrAnaz("codditt").ToString)
            Execute(strSQL, , dbConn)
            strSQL = "DELETE FROM anaditacs WHERE codditt = " & CLN__STD.CStrSQL(dtrAnaz("codditt").ToString)
            Execute(strSQL, , dbConn)
            strSQL = "DELETE FROM anaditpa WHERE codditt = " & CLN__STD.CStrSQL(dtrAnaz("codditt").ToString)
            Execute(strSQL, , dbConn)
            strSQL = "DELETE FROM anaditace WHERE codditt = " & CLN__STD.CStrSQL(dtrAnaz("codditt").ToString)
            Execute(strSQL, , dbConn)
            strSQL = "DELETE FROM anaditasd WHERE codditt = " & CLN__STD.CStrSQL(dtrAnaz("codditt").ToString)
            Execute(strSQL, , dbConn)
            strSQL = "DELETE FROM anaditasm WHERE codditt = " & CLN__STD.CStrSQL(dtrAnaz("codditt").ToString)
            Execute(strSQL, , dbConn)
            strSQL = "DELETE FROM anaditva WHERE codditt = " & CLN__STD.CStrSQL(dtrAnaz("codditt").ToString)
            Execute(strSQL, , dbConn)

            ' INSERT TABELLA anazul
            strSQL = "INSERT INTO anazul " & GetQueryInsertField(ds.Tables("ANAZUL"), "ul_")
            ' The column list is built once per table, and each DataRow then goes out as its own
            ' INSERT ... VALUES statement. An empty DataTable sends no statement, so that child
            ' table ends up with no rows for the company after the DELETE above.
            For i = 0 To ds.Tables("ANAZUL").Rows.Count - 1
                strValori = GetQueryInsertValue(ds.Tables("ANAZUL"), ds.Tables("ANAZUL").Rows(i), "ul_")
                Execute(strSQL & " VALUES " & strValori, , dbConn)
            Next i

            ' IVA

            ' aggiorna la tabanaziva
            strSQL = "INSERT INTO anaziva " & GetQueryInsertField(ds.Tables("ANAZIVA"), "ai_")
            ' Each block passes its table's column prefix, as seen in the GetData queries: ai_,
            ' tb_, og_, am_, opdi_, ac_, acs_, ae_, asd_ and asm_. anaditpa uses acs_ too,
            ' matching its acs_codtpbf and acs_codvpar columns.
            For i = 0 To ds.Tables("ANAZIVA").Rows.Count - 1
                strValori = GetQueryInsertValue(ds.Tables("ANAZIVA"), ds.Tables("ANAZIVA").Rows(i), "ai_")
                Execute(strSQL & " VALUES " & strValori, , dbConn)
            Next i

            ' tabella ATTIVITA

            ' aggiorna la tabatti
            strSQL = "INSERT INTO tabatti " & GetQueryInsertField(ds.Tables("TABATTI"), "tb_")
            For i = 0 To ds.Tables("TABATTI").Rows.Count - 1
                strValori = GetQueryInsertValue(ds.Tables("TABATTI"), ds.Tables("TABATTI").Rows(i), "tb_")
                Execute(strSQL & " VALUES " & strValori, , dbConn)
            Next i

            ' tabella DURATE MIRATE

            ' aggiorna la tabduri
            strSQL = "INSERT INTO tabduri" & GetQueryInsertField(ds.Tables("TABDURI"), "tb_")
            For i = 0 To ds.Tables("TABDURI").Rows.Count - 1
                strValori = GetQueryInsertValue(ds.Tables("TABDURI"), ds.Tables("TABDURI").Rows(i), "tb_")
                Execute(strSQL & " VALUES " & strValori, , dbConn)
            Next i

            ' tabella ORGANIGRAMMA
            strSQL = "INSERT INTO organig " & GetQueryInsertField(ds.Tables("ORGANIG"), "og_")
            ' ORGANIG holds the rows GetData loaded plus the form's edits. They are reinserted
            ' with their og_progr values as held in the DataTable, after EliminaRigheOrganig
            ' removed the same subset from the database.
            For i = 0 To ds.Tables("ORGANIG").Rows.Count - 1
                strValori = GetQueryInsertValue(ds.Tables("ORGANIG"), ds.Tables("ORGANIG").Rows(i), "og_")
                Execute(strSQL & " VALUES " & strValori, , dbConn)
            Next i

            ' tabella MODULI
            strSQL = "INSERT INTO anazmod " & GetQueryInsertField(ds.Tables("ANAZMOD"), "am_")
            For i = 0 To ds.Tables("ANAZMOD").Rows.Count - 1
                strValori = GetQueryInsertValue(ds.Tables("ANAZMOD"), ds.Tables("ANAZMOD").Rows(i), "am_")
                Execute(strSQL & " VALUES " & strValori, , dbConn)
            Next i

            ' tabella accdito
            strSQL = "INSERT INTO accdito " & GetQueryInsertField(ds.Tables("ACCDITO"), "opdi_")
            For i = 0 To ds.Tables("ACCDITO").Rows.Count - 1
                strValori = GetQueryInsertValue(ds.Tables("ACCDITO"), ds.Tables("ACCDITO").Rows(i), "opdi_")
                Execute(strSQL & " VALUES " & strValori, , dbConn)
            Next i

            ' tabella accditm
            strSQL = "INSERT INTO accditm " & GetQueryInsertField(ds.Tables("ACCDITM"), "opdi_")
            For i = 0 To ds.Tables("ACCDITM").Rows.Count - 1
                strValori = GetQueryInsertValue(ds.Tables("ACCDITM"), ds.Tables("ACCDITM").Rows(i), "opdi_")
                Execute(strSQL & " VALUES " & strValori, , dbConn)
            Next i

            ' tabella accditt
            strSQL = "INSERT INTO accditt " & GetQueryInsertField(ds.Tables("ACCDITT"), "opdi_")
            For i = 0 To ds.Tables("ACCDITT").Rows.Count - 1
                strValori = GetQueryInsertValue(ds.Tables("ACCDITT"), ds.Tables("ACCDITT").Rows(i), "opdi_")
                Execute(strSQL & " VALUES " & strValori, , dbConn)
            Next i

            ' tabella anaditac
            strSQL = "INSERT INTO anaditac " & GetQueryInsertField(ds.Tables("ANADITAC"), "ac_")
            For i = 0 To ds.Tables("ANADITAC").Rows.Count - 1
                strValori = GetQueryInsertValue(ds.Tables("ANADITAC"), ds.Tables("ANADITAC").Rows(i), "ac_")
                Execute(strSQL & " VALUES " & strValori, , dbConn)
            Next i

            ' tabella tabesco
            strSQL = "INSERT INTO tabesco " & GetQueryInsertField(ds.Tables("TABESCO"), "tb_")
            For i = 0 To ds.Tables("TABESCO").Rows.Count - 1
                strValori = GetQueryInsertValue(ds.Tables("TABESCO"), ds.Tables("TABESCO").Rows(i), "tb_")
                Execute(strSQL & " VALUES " & strValori, , dbConn)
            Next i

            ' With bCreaCAREVIS, each TABESCO row gets one carevis row with rev_codgrua 1,
            ' rev_escompg equal to its tb_codesco, revision 0, status 'A' and the fixed start day.
            ' Example: year rows 5 and 6 in TABESCO send two inserts, with rev_escompg 5 and 6.
            If bCreaCAREVIS Then
                For i = 0 To ds.Tables("TABESCO").Rows.Count - 1
                    ' Inseriamo i dati in carevis per i costumer care
                    strSQL = "INSERT INTO carevis (rev_codgrua, rev_escompg, rev_rev, rev_datatt, rev_datchiub, rev_datchiuc, rev_status, rev_note)" _
                           & " VALUES (1, " & CLN__STD.NTSCInt(ds.Tables("TABESCO").Rows(i)("tb_codesco")).ToString & ", 0, " _
                           & CLN__STD.IntSetDate("01/01/1900") & ", NULL, NULL, 'A', NULL)"
                    ' The inner Try discards a failed insert, so one failing row neither ends the
                    ' loop nor reaches the outer catch that would roll back the save.
                    Try
                        Execute(strSQL, , dbConn)
                    Catch ex As Exception
                        ' Puo' capitare che gli esercizi inseriti successivamente 
                        ' non contengano tutti gli stessi parametri, lo dismettiamo
                    End Try
                Next i
            End If

            ' tabella anaditacs
            strSQL = "INSERT INTO anaditacs " & GetQueryInsertField(ds.Tables("ANADITACS"), "acs_")
            For i = 0 To ds.Tables("ANADITACS").Rows.Count - 1
                strValori = GetQueryInsertValue(ds.Tables("ANADITACS"), ds.Tables("ANADITACS").Rows(i), "acs_")
                Execute(strSQL & " VALUES " & strValori, , dbConn)
            Next i

            ' tabella anaditpa
            strSQL = "INSERT INTO anaditpa " & GetQueryInsertField(ds.Tables("ANADITPA"), "acs_")
            For i = 0 To ds.Tables("ANADITPA").Rows.Count - 1
                strValori = GetQueryInsertValue(ds.Tables("ANADITPA"), ds.Tables("ANADITPA").Rows(i), "acs_")
                Execute(strSQL & " VALUES " & strValori, , dbConn)
            Next i

            ' tabella ANADITACE
            strSQL = "INSERT INTO anaditace " & GetQueryInsertField(ds.Tables("ANADITACE"), "ae_")
            For i = 0 To ds.Tables("ANADITACE").Rows.Count - 1
                strValori = GetQueryInsertValue(ds.Tables("ANADITACE"), ds.Tables("ANADITACE").Rows(i), "ae_")
                Execute(strSQL & " VALUES " & strValori, , dbConn)
            Next i

            ' tabella anaditasd
            strSQL = "INSERT INTO anaditasd " & GetQueryInsertField(ds.Tables("ANADITASD"), "asd_")
            For i = 0 To ds.Tables("ANADITASD").Rows.Count - 1
                strValori = GetQueryInsertValue(ds.Tables("ANADITASD"), ds.Tables("ANADITASD").Rows(i), "asd_")
                Execute(strSQL & " VALUES " & strValori, , dbConn)
            Next i

            ' tabella anaditasm
            strSQL = "INSERT INTO anaditasm " & GetQueryInsertField(ds.Tables("ANADITASM"), "asm_")
            For i = 0 To ds.Tables("ANADITASM").Rows.Count - 1
                strValori = GetQueryInsertValue(ds.Tables("ANADITASM"), ds.Tables("ANADITASM").Rows(i), "asm_")
                Execute(strSQL & " VALUES " & strValori, , dbConn)
            Next i

            ' tabella anaditva
            If Not bNew Then
                ' Aggiorna tabella Anaditva
                strSQL = "INSERT INTO anaditva " & GetQueryInsertField(ds.Tables("ANADITVA"), "tb_")
                ' For an existing company, the ANADITVA rows loaded by GetData are written back
                ' after the DELETE above, so the stored variation rows return as the form left
                ' them.
                For i = 0 To ds.Tables("ANADITVA").Rows.Count - 1
                    strValori = GetQueryInsertValue(ds.Tables("ANADITVA"), ds.Tables("ANADITVA").Rows(i), "tb_")
                    Execute(strSQL & " VALUES " & strValori, , dbConn)
                Next i
            Else
                ' Inseriamo la variazione di tipo 'N'
                strSQL = "INSERT INTO anaditva (codditt, tb_datini, tb_datfin, tb_tipovar, tb_vcapdelco, tb_vcapsotco, tb_vcapverco, " _
                       & "tb_vcapvalaz, tb_vcapnumaz, tb_vcodattx, tb_vdescatt, tb_vnatura)" _
                       & " VALUES (" & CLN__STD.CStrSQL(dtrAnaz("codditt").ToString) & ", " _
                       & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dtrAnaz("tb_dtulvng"))) & ", " _
                       & CLN__STD.CDataSQL(CLN__STD.IntSetDate("31/12/2099")) & ", " _
                       & "'N', 0, 0, 0, 0, 0, ' ', Null, " _
                       & CLN__STD.NTSCInt(dtrAnaz("tb_natura")) & ")"
                ' A new company gets three variation rows, each open until the fixed far end day.
                ' The 'N' row starts at tb_dtulvng and carries the nature code tb_natura. The 'A'
                ' row starts at tb_dtulvat and carries tb_codattx and tb_descatt. The 'C' row
                ' starts at tb_dtulvcs and carries the five capital amounts, converted through
                ' NTSCDec and CDblSQL. Fields a row does not use are 0, blank or Null, so each row
                ' carries only its own kind of data.
                Execute(strSQL, , dbConn)
                ' Inseriamo la variazione di tipo 'A'
                strSQL = "INSERT INTO anaditva (codditt, tb_datini, tb_datfin, tb_tipovar, tb_vcapdelco, tb_vcapsotco, " _
                       & "tb_vcapverco, tb_vcapvalaz, tb_vcapnumaz, tb_vcodattx, tb_vdescatt, tb_vnatura)" _
                       & " VALUES (" & CLN__STD.CStrSQL(dtrAnaz("codditt").ToString) & ", " _
                       & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dtrAnaz("tb_dtulvat"))) & ", " _
                       & CLN__STD.CDataSQL(CLN__STD.IntSetDate("31/12/2099")) & ", 'A', 0, 0, " _
                       & "0, 0, 0, " & CLN__STD.CStrSQL(dtrAnaz("tb_codattx")) & ", " _
                       & CLN__STD.CStrSQL(dtrAnaz("tb_descatt")) & ", 0)"
                Execute(strSQL, , dbConn)

                ' Inseriamo la variazione di tipo 'C'
                strSQL = "INSERT INTO anaditva (codditt, tb_datini, tb_datfin, tb_tipovar, tb_vcapdelco, tb_vcapsotco, " _
                       & "tb_vcapverco, tb_vcapvalaz, tb_vcapnumaz, tb_vcodattx, tb_vdescatt, tb_vnatura)" _
                       & " VALUES (" & CLN__STD.CStrSQL(dtrAnaz("codditt").ToString) & ", " _
                       & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dtrAnaz("tb_dtulvcs"))) & ", " _
                       & CLN__STD.CDataSQL(CLN__STD.IntSetDate("31/12/2099")) & ", 'C'," _
                       & CLN__STD.CDblSQL(CLN__STD.NTSCDec(dtrAnaz("tb_capdelco"))) & ", " _
                       & CLN__STD.CDblSQL(CLN__STD.NTSCDec(dtrAnaz("tb_capsotco"))) & ", " _
                       & CLN__STD.CDblSQL(CLN__STD.NTSCDec(dtrAnaz("tb_capverco"))) & ", " _
                       & CLN__STD.CDblSQL(CLN__STD.NTSCDec(dtrAnaz("tb_capvalaz"))) & ", " _
                       & CLN__STD.CDblSQL(CLN__STD.NTSCDec(dtrAnaz("tb_capnumaz"))) & ", " _
                       & "' ', Null, 0)"
                Execute(strSQL, , dbConn)
            End If

            ' The anagen mirror needs both a non-zero tb_azcodanag and bModuloAnagen. It runs
            ' after anazul has been reinserted, which SalvaAnagen depends on, because its INSERT
            ' ... SELECT statements read the new anazul and tabanaz rows back from the database on
            ' dbConn.
            If CLN__STD.NTSCInt(dtrAnaz("tb_azcodanag")) <> 0 And bModuloAnagen Then
                ' Se ho abilitato il modulo aggiorno l'anagen
                If Not SalvaAnagen(dtrAnaz, ds.Tables("ANAZUL"), dbConn) Then
                    ' A False from SalvaAnagen rolls back the whole save, tabanaz and child tables
                    ' included, and Salva returns False.
                    If IsInTrans Then AnnullaTrans()
                    Return False
                End If
            End If

            ' Chiude transazione e connessione
            ChiudiTrans()
            dbConn.Close()
            ' AcceptChanges runs only after ChiudiTrans, so when the save fails the caller's
            ' DataSet keeps its pending changes and the same data can be saved again.
            ds.AcceptChanges()
            ' PROCEDURA CHE AGG LA DATA DI FINE VALIDITA' DEL DB-SHARED DEL NS. DB
            If oApp.bDSShared Then
                DBCacheAggDBCacheDate("TABANAZ")
            End If
            ' AGGIORNO IL DB MAIN IN MODO CHE PUNTI ALLA MIA DITTA
            strSQL = "SELECT DISTINCT codditt FROM tabanaz"
            ' The company count is read after the commit. Only when tabanaz holds exactly one
            ' distinct codditt is aziende.azext set to this company's code, on the row whose
            ' azcodaz is the current database name; that statement is sent with
            ' CLE__APP.DBTIPO.DBAZI instead of dbConn. Example: a database holding only company
            ' 'X' gets azext 'X', and with two companies aziende is left unchanged.
            dttRis = OpenRecordset(strSQL)
            If dttRis.Rows.Count = 1 Then
                strSQL = "UPDATE aziende SET azext = " & CLN__STD.CStrSQL(dtrAnaz("codditt").ToString) _
                       & " WHERE azcodaz = " & CLN__STD.CStrSQL(CType(oApp.Db, CLA__DBAS).Nome)
                Execute(strSQL, CLE__APP.DBTIPO.DBAZI)
            End If
            dttRis.Clear()
            dttRis.Dispose()

            ' Defaults for a new company follow. They run after ChiudiTrans and dbConn.Close and
            ' pass Nothing as the connection, so they are outside the transaction above. A failure
            ' here still reaches the catch and is rethrown.
            If bNew Then
                ' Adds article type 1 for the new company when ValCodiceDb returns False for code
                ' 1 in TABTIPA; when it returns True, the insert is skipped.
                If Not ValCodiceDb("1", dtrAnaz("codditt").ToString, "TABTIPA", "N") Then
                    'aggiungo tipo articolo di default nella ditta di partenza
                    strSQL = "INSERT INTO tabtipa " & "(codditt, tb_codtipa, tb_destipa) VALUES (" _
                             & CLN__STD.CStrSQL(dtrAnaz("codditt").ToString) & ", 1, " & "'Articoli normali')"
                    'Aggiorna la tabella   
                    Execute(strSQL, , Nothing)
                End If
                ' Genera codici articolo di default
                Dim strOra As String = "0" & CLN__STD.NTSCDate(Now.ToShortTimeString()).Hour.ToString
                ' Builds an hhmm time: each part gets a leading '0' and keeps its last two
                ' characters. Example: at 9:05 strOra is '09', strMin is '05' and strOraAtto is
                ' '0905', which NTSCInt stores as 905 in ar_orins and ar_oragg; at 14:30 the value
                ' is 1430.
                strOra = Right(strOra, 2)
                Dim strMin As String = "0" & CLN__STD.NTSCDate(Now.ToShortTimeString()).Minute.ToString
                strMin = Right(strMin, 2)
                strOraAtto = strOra & strMin

                ' Two articles are inserted: code 'D' for i = 1 and 'M' for i = 2. Each has a
                ' blank description and unit of measure, 'N' flags and weight 0, and today's date
                ' as both the insertion and the update date.
                For i = 1 To 2
                    strSQL = "INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_stalist, ar_pesoca, ar_stainv, ar_consmrp, ar_stasche, ar_datins," _
                           & " ar_orins, ar_ultagg, ar_oragg, ar_opnome) VALUES (" _
                           & CLN__STD.CStrSQL(dtrAnaz("codditt").ToString) & ", " _
                           & CLN__STD.CStrSQL(IIf(i = 1, "D", "M").ToString) & ", " _
                           & "' ', ' ', 'N', 0, 'N', 'N', 'N', " _
                           & CLN__STD.CDataSQL(Date.Now.ToShortDateString) & ", " _
                           & CLN__STD.NTSCInt(strOraAtto) & ", " _
                           & CLN__STD.CDataSQL(Date.Now.ToShortDateString) & ", " _
                           & CLN__STD.NTSCInt(strOraAtto) & ", " _
                           & CLN__STD.CStrSQL(oApp.User.Nome) & ")"
                    Execute(strSQL, , Nothing)
                Next

                ' Genera il codice di pagamento fittizio
                i = 0
                ' i is reused as the payment code. It takes the lowest tb_codpaga whose tb_tippaga
                ' is 3 or 4, or 0 when tabpaga has no such row, and is written later into
                ' an_codpag of the supplier row.
                strSQL = "SELECT TOP 1 tb_codpaga FROM tabpaga WHERE tb_tippaga IN (3, 4) ORDER BY tb_codpaga"
                dttRis = OpenRecordset(strSQL)
                If dttRis.Rows.Count > 0 Then i = CLN__STD.NTSCInt(dttRis.Rows(0)("tb_codpaga"))
                dttRis.Clear()
                dttRis.Dispose()

                ' Calcola la chiave del fornitore fittizio da inserire in anagra

                Dim lCounter As Integer = 0
                ' The supplier account is the first supplier ledger code (tb_tipomast 'F') of the
                ' chart, multiplied by a factor chosen by tb_struttura, plus 1. Example:
                ' tb_codmast 401 with structure 'A' or 'D' gives 401 × 100000 + 1 = 40100001; with
                ' 'B' or 'C' it gives 401000001; any other structure keeps 10000 and gives
                ' 4010001.
                Dim lMultiplier As Decimal = 10000
                Dim strStructure As String = ""
                strSQL = "SELECT TOP 1 tb_struttura, tb_codmast FROM tabmast INNER JOIN tabpcon ON tabmast.tb_codpcon = tabpcon.tb_codpcon " & _
                         "WHERE tabmast.tb_codpcon = " & CLN__STD.CStrSQL(dtrAnaz("tb_azcodpcon")) & " AND tabmast.tb_tipomast = 'F' ORDER BY tabmast.tb_codpcon, tabmast.tb_codmast"
                dttRis = OpenRecordset(strSQL)
                If dttRis.Rows.Count > 0 Then
                    strStructure = CLN__STD.NTSCStr(dttRis.Rows(0)("tb_struttura"))
                    Select Case strStructure
                        Case "A", "D"
                            lMultiplier = 100000
                        Case "B", "C"
                            lMultiplier = 1000000
                    End Select
                    ' With no matching ledger row, lCounter stays 0 and the supplier account, its
                    ' numbering and the warehouse link below are skipped. A found row gives a
                    ' multiple of at least 10000 plus 1, which cannot be 0. So lCounter <> 0 means
                    ' a row was found, which is why the later reads of dttRis.Rows(0) find it.
                    lCounter = CLN__STD.NTSCInt(CLN__STD.NTSCInt(dttRis.Rows(0)("tb_codmast")) * lMultiplier) + 1
                End If

                ' Genera il magazzino virtuale
                strSQL = "INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga, tb_flclavo) VALUES (" _
                         & CLN__STD.CStrSQL(dtrAnaz("codditt").ToString) & ", 1, 'Ns. stabilimento', ' ')"
                ' The warehouse with code 1 is created for every new company, whether or not a
                ' supplier account follows.
                Execute(strSQL, , Nothing)
                If lCounter <> 0 Then
                    ' The supplier row gets type 'F', the ledger and chart codes, the user name,
                    ' the current time and the payment code i. an_partite is 'S' when tb_ventil is
                    ' 'F' or 'S', and 'N' otherwise; an_scaden follows tb_azgestscad the same way.
                    ' Example: tb_ventil 'F' and tb_azgestscad 'X' give 'S' and 'N'.
                    strSQL = "INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_codmast, an_codpcon, an_opnome, an_ultagg, an_codpag, an_partite, an_scaden) VALUES (" _
                             & CLN__STD.CStrSQL(dtrAnaz("codditt").ToString) & ", " _
                             & lCounter & ", 'F', 'Ns. stabilimento', " _
                             & CLN__STD.NTSCInt(dttRis.Rows(0)("tb_codmast")) & ", " _
                             & CLN__STD.CStrSQL(dtrAnaz("tb_azcodpcon")) & ", " _
                             & CLN__STD.CStrSQL(oApp.User.Nome) & ", " _
                             & CLN__STD.CDataOraSQL(DateTime.Now) & ", " _
                             & i & ", "


                    Select Case CLN__STD.NTSCStr(dtrAnaz("tb_ventil"))
                        Case "F", "S"
                            strSQL = strSQL & "'S', "
                        Case Else
                            strSQL = strSQL & "'N', "
                    End Select

                    Select Case CLN__STD.NTSCStr(dtrAnaz("tb_azgestscad"))
                        Case "F", "S"
                            strSQL = strSQL & "'S')"
                        Case Else
                            strSQL = strSQL & "'N')"
                    End Select

                    Execute(strSQL, , Nothing)

                    strSQL = "INSERT INTO tabnuma (codditt, " _
                           & "tb_numtipo, " _
                           & "tb_numserie, " _
                           & "tb_numcodl, " _
                           & "tb_numprog, " _
                           & "tb_numprog2, " _
                           & "tb_numdata, " _
                           & "tb_numdata2, " _
                           & "tb_numflag, " _
                           & "tb_numflag2, " _
                           & " tb_numval, " _
                           & "tb_numval2, tb_alfpro)  VALUES (" _
                           & CLN__STD.CStrSQL(dtrAnaz("codditt")) & ", 'FF', ' ', " _
                           & CLN__STD.NTSCInt(dttRis.Rows(0)("tb_codmast")) & ", 1, 0, '1900-1-1', '1900-1-1', '', '', 0, 0, '')"
                    ' Opens the 'FF' numbering for the supplier ledger, with tb_numcodl equal to
                    ' tb_codmast and a progressive of 1.
                    Execute(strSQL, , Nothing)

                    ' dttRis is released only after its last read of tb_codmast just above.
                    dttRis.Clear()
                    dttRis.Dispose()

                    ' Links warehouse 1 to the supplier account just created, using the same
                    ' lCounter value.
                    strSQL = "UPDATE tabmaga SET tb_magconto = " & lCounter & " WHERE codditt = " & CLN__STD.CStrSQL(dtrAnaz("codditt").ToString) & " AND tb_codmaga = 1"
                    Execute(strSQL, , Nothing)
                End If
            End If

            Return True
        Catch ex As Exception
            ' Rolls back only while IsInTrans reports an open transaction, then rethrows with the
            ' last SQL text.
            If IsInTrans Then AnnullaTrans()
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        Finally
            ' Runs on success, on failure and on the early returns alike. dttRis is cleared and
            ' disposed here even after the earlier Dispose calls.
            If dbConn IsNot Nothing Then dbConn.Close()
            dttRis.Clear()
            dttRis.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Mirrors the company into the shared anagen registry and its dated history tables. Salva
    ''' calls it inside its transaction after tabanaz and anazul are written, because these
    ''' statements read tabanaz and anazul back from the database on dbConn rather than from dtrA.
    ''' dtrA supplies codditt and tb_azcodanag. dttAnazul supplies the destination codes and, for
    ''' destinations that already exist, the new field values. The method returns False only when
    ''' AggiornaAnagen does; any other failure is thrown.
    ''' </summary>
    Public Overridable Function SalvaAnagen(ByVal dtrA As DataRow, _
                                            ByRef dttAnazul As DataTable, _
                                            ByVal dbConn As DbConnection) As Boolean
        ' Riga aggiornamento Anagen
        Dim strSQL As String = ""
        Dim dtrAzul As DataRow
        Dim dttTemp As New DataTable

        Try
            'Se esiste già l'utente lo aggiorna altrimenti lo inserisce.
            strSQL = " UPDATE anagen " _
                   & " SET anagen.ag_descr1 = tabanaz.tb_azrags1, " _
                   & "anagen.ag_descr2 = tabanaz.tb_azrags2, " _
                   & "anagen.ag_indir = tabanaz.tb_azindir, " _
                   & "anagen.ag_cap = tabanaz.tb_azcap,  " _
                   & "anagen.ag_citta = tabanaz.tb_azcitta, " _
                   & "anagen.ag_prov = tabanaz.tb_azprov, " _
                   & "anagen.ag_stato = tabanaz.tb_azstato, " _
                   & "anagen.ag_codfis = tabanaz.tb_azcodf,  " _
                   & "anagen.ag_pariva = tabanaz.tb_azpiva, " _
                   & "anagen.ag_telef = tabanaz.tb_aztelef, " _
                   & "anagen.ag_faxtlx = tabanaz.tb_azfaxtlx,  " _
                   & "anagen.ag_ultagg = " & CLN__STD.CDataOraSQL(Now) & ", " _
                   & "anagen.ag_email = tabanaz.tb_azemail, " _
                   & "anagen.ag_website = tabanaz.tb_azwebsite,  " _
                   & "anagen.ag_opnome = " & CLN__STD.CStrSQL(oApp.User.Nome) & ", " _
                   & "anagen.ag_usaem = tabanaz.tb_azusaem, " _
                   & "anagen.ag_webuid = tabanaz.tb_azwebuid, " _
                   & "anagen.ag_webpwd = tabanaz.tb_azwebpwd,  " _
                   & "anagen.ag_sesso = tabanaz.tb_sesso, " _
                   & "anagen.ag_datnasc = tabanaz.tb_datnasc, " _
                   & "anagen.ag_citnasc = tabanaz.tb_locnasc, " _
                   & "anagen.ag_pronasc = tabanaz.tb_pronasc,  " _
                   & "anagen.ag_stanasc = tabanaz.tb_azstanasc, " _
                   & "anagen.ag_codfisest = tabanaz.tb_azcodfisest, " _
                   & "anagen.ag_cell = tabanaz.tb_azcell, " _
                   & "anagen.ag_titolo = tabanaz.tb_aztitolo,  " _
                   & "anagen.ag_persfg = tabanaz.tb_azpersfg, " _
                   & "anagen.ag_profes = tabanaz.tb_azprofes, " _
                   & "anagen.ag_condom = tabanaz.tb_azcondom,  " _
                   & "anagen.ag_codcomu = tabanaz.tb_azcodcomu, " _
                   & "anagen.ag_destcorr = tabanaz.tb_uldestcorr, " _
                   & "anagen.ag_destsedel = tabanaz.tb_uldestsedel, " _
                   & "anagen.ag_destdomf = tabanaz.tb_uldestdomf,  " _
                   & "anagen.ag_destresan = tabanaz.tb_uldestresan, " _
                   & "anagen.ag_siglaric = tabanaz.tb_azsiglaric, " _
                   & "anagen.ag_cognome = tabanaz.tb_azcognome, " _
                   & "anagen.ag_nome = tabanaz.tb_aznome,  " _
                   & "anagen.ag_codcomn = tabanaz.tb_azcodcomn, " _
                   & "anagen.ag_nazion1 = tabanaz.tb_aznazion1, " _
                   & "anagen.ag_nazion2 = tabanaz.tb_aznazion2,  " _
                   & "anagen.ag_statofed = tabanaz.tb_azstatofed, " _
                   & "anagen.ag_soggresi = tabanaz.tb_azsoggresi, " _
                   & "anagen.ag_omocodice = tabanaz.tb_azomocodice, " _
                   & "anagen.ag_estcodiso = tabanaz.tb_azestcodiso,  " _
                   & "anagen.ag_estpariva = tabanaz.tb_azestpariva, " _
                   & "anagen.ag_codrtac = tabanaz.tb_azcodrtac,  " _
                   & "anagen.ag_latitud = tabanaz.tb_latitud, " _
                   & "anagen.ag_longitud = tabanaz.tb_longitud " _
                   & " FROM anagen, tabanaz " _
                   & " WHERE anagen.ag_codanag = tabanaz.tb_azcodanag " _
                   & " And anagen.ag_codanag = " & CLN__STD.NTSCInt(dtrA("tb_azcodanag")).ToString _
                   & " And tabanaz.codditt = " & CLN__STD.CStrSQL(dtrA("codditt").ToString)

            ' The UPDATE joins anagen to tabanaz on the link code and filters both sides, so only
            ' anagen row tb_azcodanag is refreshed, from this company's just-written tabanaz row.
            ' This statement only updates: when no anagen row has that code, nothing is inserted,
            ' and the later steps read anagen as it stands.
            Execute(strSQL, , dbConn)

            ' Devo aggiornare il record di anasto
            strSQL = " SELECT as_datini " _
                   & " FROM anasto " _
                   & " WHERE as_codanag = " & CLN__STD.NTSCInt(dtrA("tb_azcodanag")).ToString _
                   & " And as_datini = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(Date.Now.ToShortDateString))

            ' anasto keeps one row per validity period of the anagen. This query looks for a
            ' period that starts today.
            dttTemp = OpenRecordset(strSQL, , dbConn)

            ' Se non esiste, lo devo creare, con la data inizio della data di sistema
            If dttTemp.Rows.Count = 0 Then
                ' Devo inserire un record nella anasto, ma devo 
                ' aggiornare la data di fine validita' anche
                ' del precedente
                strSQL = " INSERT INTO anasto (as_codanag, as_datini, as_datfin, as_descr1, as_descr2, as_indir, as_cap, " _
                       & " as_citta, as_prov, as_stato, as_codfis, as_pariva, as_telef, as_faxtlx, " _
                       & " as_valuta, as_codling, as_destin, as_destpag, as_note, as_note2, as_email, " _
                       & " as_website, as_usaem, as_webuid, as_webpwd, as_sesso, as_datnasc, as_citnasc, " _
                       & " as_pronasc, as_stanasc, as_codfisest, as_cell, as_titolo, as_persfg, as_profes, " _
                       & " as_condom, as_tpsogiva, as_codcomu, as_destcorr, " _
                       & " as_destsedel, as_destdomf, as_destresan, as_siglaric, as_cognome, as_nome, as_codcomn, " _
                       & " as_nazion1, as_nazion2, as_intgen, as_statofed, " _
                       & " as_soggresi, as_omocodice, as_estcodiso, as_estpariva, as_codrtac, as_latitud, as_longitud)" _
                       & " SELECT ag_codanag, " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(Date.Now.ToShortDateString)) & " , " _
                       & CLN__STD.CDataSQL(CLN__STD.IntSetDate("31/12/2099")) & ", " _
                       & "ag_descr1, ag_descr2, ag_indir, ag_cap, " _
                       & " ag_citta, ag_prov, ag_stato, ag_codfis, ag_pariva, ag_telef, ag_faxtlx, " _
                       & " ag_valuta, ag_codling, ag_destin, ag_destpag, ag_note, ag_note2, ag_email, " _
                       & " ag_website, ag_usaem, ag_webuid, ag_webpwd, ag_sesso, ag_datnasc, ag_citnasc, " _
                       & " ag_pronasc, ag_stanasc, ag_codfisest, ag_cell, ag_titolo, ag_persfg, ag_profes, ag_condom, " _
                       & " ag_tpsogiva, ag_codcomu, ag_destcorr, " _
                       & " ag_destsedel, ag_destdomf, ag_destresan, ag_siglaric, ag_cognome, ag_nome, ag_codcomn, " _
                       & " ag_nazion1, ag_nazion2, ag_intgen, ag_statofed, ag_soggresi, ag_omocodice, ag_estcodiso, " _
                       & " ag_estpariva, ag_codrtac, ag_latitud, ag_longitud " _
                       & " FROM anagen " _
                       & " WHERE ag_codanag = " & CLN__STD.NTSCInt(dtrA("tb_azcodanag")).ToString


                ' When no period starts today, the current anagen row is copied as a new period
                ' running from today to the fixed far end day, and then the latest earlier period
                ' is closed at yesterday. Example: with periods starting on days P1 < P2 before
                ' today D, after this step P2 ends on D − 1 and P1 is untouched.
                Execute(strSQL, , dbConn)

                ' Aggiorno la data di fine validita' della precedente anasto
                strSQL = "SELECT top 1 as_datini" _
                       & " FROM anasto " _
                       & " WHERE as_codanag = " & CLN__STD.NTSCInt(dtrA("tb_azcodanag")).ToString _
                       & " And as_datini < " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(Date.Now.ToShortDateString)) _
                       & " ORDER BY as_datini DESC "

                dttTemp = OpenRecordset(strSQL, , dbConn)

                ' Rows(0) is read without a count check, so this step relies on the anagen already
                ' having a period that starts before today. With none, the exception propagates to
                ' Salva's catch.
                strSQL = " UPDATE anasto " _
                       & "SET as_datfin = " & CLN__STD.CDataSQL(DateAdd("d", -1, Date.Now).ToShortDateString) _
                       & " WHERE as_codanag = " & CLN__STD.NTSCInt(dtrA("tb_azcodanag")).ToString _
                       & " AND as_datini = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dttTemp.Rows(0)("as_datini")).ToShortDateString)


                Execute(strSQL, , dbConn)

                dttTemp.Clear()

            Else

                ' A period that already starts today is refreshed in place from anagen, so several
                ' saves on the same day keep a single history row for that day.
                strSQL = " UPDATE anasto " _
                       & " SET anasto.as_descr1 = anagen.ag_descr1, " _
                       & "anasto.as_descr2 = anagen.ag_descr2, " _
                       & "anasto.as_indir = anagen.ag_indir,  " _
                       & "anasto.as_cap = anagen.ag_cap, " _
                       & "anasto.as_citta = anagen.ag_citta,  " _
                       & "anasto.as_prov = anagen.ag_prov, " _
                       & "anasto.as_stato = anagen.ag_stato,  " _
                       & "anasto.as_codfis = anagen.ag_codfis, " _
                       & "anasto.as_pariva = anagen.ag_pariva,  " _
                       & "anasto.as_telef = anagen.ag_telef, " _
                       & "anasto.as_faxtlx = anagen.ag_faxtlx,  " _
                       & "anasto.as_valuta = anagen.ag_valuta, " _
                       & "anasto.as_codling = anagen.ag_codling,  " _
                       & "anasto.as_destin = anagen.ag_destin, " _
                       & "anasto.as_destpag = anagen.ag_destpag,  " _
                       & "anasto.as_note = anagen.ag_note, " _
                       & "anasto.as_note2 = anagen.ag_note2,  " _
                       & "anasto.as_email = anagen.ag_email, " _
                       & "anasto.as_website = anagen.ag_website, " _
                       & "anasto.as_usaem = anagen.ag_usaem,  " _
                       & "anasto.as_webuid = anagen.ag_webuid, " _
                       & "anasto.as_webpwd = anagen.ag_webpwd, " _
                       & "anasto.as_sesso = anagen.ag_sesso,  " _
                       & "anasto.as_datnasc = anagen.ag_datnasc, " _
                       & "anasto.as_citnasc = anagen.ag_citnasc, " _
                       & "anasto.as_pronasc = anagen.ag_pronasc,  " _
                       & "anasto.as_stanasc = anagen.ag_stanasc, " _
                       & "anasto.as_codfisest = anagen.ag_codfisest,  " _
                       & "anasto.as_cell = anagen.ag_cell, " _
                       & "anasto.as_titolo = anagen.ag_titolo, " _
                       & "anasto.as_persfg = anagen.ag_persfg,  " _
                       & "anasto.as_profes = anagen.ag_profes, " _
                       & "anasto.as_condom = anagen.ag_condom, " _
                       & "anasto.as_tpsogiva = anagen.ag_tpsogiva, " _
                       & "anasto.as_codcomu = anagen.ag_codcomu, " _
                       & "anasto.as_destcorr = anagen.ag_destcorr,  " _
                       & "anasto.as_destsedel = anagen.ag_destsedel, " _
                       & "anasto.as_destdomf = anagen.ag_destdomf, " _
                       & "anasto.as_destresan = anagen.ag_destresan, " _
                       & "anasto.as_siglaric = anagen.ag_siglaric, " _
                       & "anasto.as_cognome = anagen.ag_cognome, " _
                       & "anasto.as_nome = anagen.ag_nome,  " _
                       & "anasto.as_codcomn = anagen.ag_codcomn, " _
                       & "anasto.as_nazion1 = anagen.ag_nazion1, " _
                       & "anasto.as_nazion2 = anagen.ag_nazion2, " _
                       & "anasto.as_intgen = anagen.ag_intgen, " _
                       & "anasto.as_statofed = anagen.ag_statofed,  " _
                       & "anasto.as_soggresi = anagen.ag_soggresi, " _
                       & "anasto.as_omocodice = anagen.ag_omocodice, " _
                       & "anasto.as_estcodiso = anagen.ag_estcodiso, " _
                       & "anasto.as_estpariva = anagen.ag_estpariva, " _
                       & "anasto.as_codrtac = anagen.ag_codrtac,  " _
                       & "anasto.as_latitud = anagen.ag_latitud, " _
                       & "anasto.as_longitud = anagen.ag_longitud  " _
                       & " FROM anasto, anagen " _
                       & " WHERE anasto.as_codanag = anagen.ag_codanag " _
                       & " And anasto.as_codanag = " & CLN__STD.NTSCInt(dtrA("tb_azcodanag")).ToString _
                       & " And as_datini = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dttTemp.Rows(0)("as_datini")).ToShortDateString)

                ' The start-day key is already part of strSQL, which is why dttTemp can be cleared
                ' before the statement runs.
                dttTemp.Clear()
                Execute(strSQL, , dbConn)
            End If

            ' Each local unit in dttAnazul is mirrored into destgen under the same destination
            ' code, with deststo as its dated history. The same today-or-earlier period rule as
            ' anasto applies.
            For Each dtrAzul In dttAnazul.Rows
                ' Se la destinazione non e' censita in destgen
                ' devo inserircela
                strSQL = "SELECT top 1 dd_coddest FROM destgen WHERE dd_codanag = " & CLN__STD.NTSCInt(dtrA("tb_azcodanag")).ToString _
                       & " AND dd_coddest = " & CLN__STD.NTSCInt(dtrAzul("ul_coddest")).ToString

                ' Se non ci sono record devo inserire sia in destgen che in deststo
                dttTemp = OpenRecordset(strSQL, , dbConn)

                ' A destination not yet in destgen gets both its destgen row and a first deststo
                ' period starting today. Each is copied by INSERT ... SELECT from the anazul row
                ' Salva has just reinserted.
                If dttTemp.Rows.Count = 0 Then
                    strSQL = "INSERT INTO destgen (dd_codanag, dd_coddest, dd_nomdest, dd_nomdest2, dd_inddest, dd_capdest," _
                           & " dd_locdest, dd_prodest, dd_turno, dd_telef, dd_codfis, dd_pariva, dd_faxtlx," _
                           & " dd_email, dd_usaem, dd_stato, dd_codcomu, dd_codfisest, dd_statofed, dd_latitud, dd_longitud) SELECT " _
                           & CLN__STD.NTSCInt(dtrA("tb_azcodanag")).ToString & ", ul_coddest, ul_nomdest, ul_nomdest2, ul_inddest, ul_capdest," _
                           & " ul_locdest, ul_prodest, ul_turno, ul_telef, ul_codfis, ul_pariva, ul_faxtlx, ul_email, ul_usaem, ul_stato, ul_codcomu, ul_codfisest, ul_statofed,  ul_latitud, ul_longitud " _
                           & " FROM anazul WHERE codditt = " & CLN__STD.CStrSQL(dtrA("codditt").ToString) & " AND ul_coddest = " & CLN__STD.NTSCInt(dtrAzul("ul_coddest")).ToString


                    Execute(strSQL, , dbConn)

                    strSQL = "INSERT INTO deststo (dd_codanag, dd_coddest, dd_datini, dd_datfin, dd_nomdest, dd_nomdest2, dd_inddest, dd_capdest," _
                           & " dd_locdest, dd_prodest, dd_turno, dd_telef, dd_codfis, dd_pariva, dd_faxtlx," _
                           & " dd_email, dd_usaem, dd_stato, dd_codcomu, dd_codfisest, dd_statofed, dd_latitud, dd_longitud) SELECT " _
                           & CLN__STD.NTSCInt(dtrA("tb_azcodanag")).ToString & ", ul_coddest, " _
                           & CLN__STD.CDataSQL(CLN__STD.NTSCDate(Date.Now.ToShortDateString)) & ", " _
                           & CLN__STD.CDataSQL(CLN__STD.IntSetDate("31/12/2099")) & ", " _
                           & " ul_nomdest, ul_nomdest2, ul_inddest, ul_capdest," _
                           & " ul_locdest, ul_prodest, ul_turno, ul_telef, ul_codfis, ul_pariva, ul_faxtlx, ul_email, ul_usaem, ul_stato, ul_codcomu, ul_codfisest, ul_statofed, ul_latitud, ul_longitud " _
                           & " FROM anazul WHERE codditt = " & CLN__STD.CStrSQL(dtrA("codditt").ToString) & " AND ul_coddest = " & CLN__STD.NTSCInt(dtrAzul("ul_coddest")).ToString


                    Execute(strSQL, , dbConn)

                Else
                    ' For an existing destination, destgen takes its values from the in-memory
                    ' dtrAzul, each converted with NTSCStr and quoted with CStrSQL. Every field,
                    ' latitude and longitude included, is therefore written as a quoted string.
                    dttTemp.Clear()
                    ' Ho gia' creato i dati in Anagen in passato o ho 
                    ' semplicemente gia' aggiornato la chiave di anagen

                    ' Aggiorno prima i dati in destgen
                    strSQL = "UPDATE destgen SET " _
                           & " destgen.dd_nomdest = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrAzul("ul_nomdest"))) & ", " _
                           & " destgen.dd_nomdest2 = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrAzul("ul_nomdest2"))) & ", " _
                           & " destgen.dd_inddest = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrAzul("ul_inddest"))) & ", " _
                           & " destgen.dd_capdest = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrAzul("ul_capdest"))) & ", " _
                           & " destgen.dd_locdest = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrAzul("ul_locdest"))) & ", " _
                           & " destgen.dd_prodest = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrAzul("ul_prodest"))) & ", " _
                           & " destgen.dd_turno = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrAzul("ul_turno"))) & ", " _
                           & " destgen.dd_telef = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrAzul("ul_telef"))) & ", " _
                           & " destgen.dd_codfis = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrAzul("ul_codfis"))) & ", destgen.dd_pariva = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrAzul("ul_pariva"))) & ", " _
                           & " destgen.dd_faxtlx = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrAzul("ul_faxtlx"))) & ", " _
                           & " destgen.dd_email = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrAzul("ul_email"))) & ", " _
                           & " destgen.dd_usaem = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrAzul("ul_usaem"))) & ", " _
                           & " destgen.dd_stato = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrAzul("ul_stato"))) & ", " _
                           & " destgen.dd_codcomu = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrAzul("ul_codcomu"))) & ", " _
                           & " destgen.dd_codfisest = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrAzul("ul_codfisest"))) & ", " _
                           & " destgen.dd_latitud = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrAzul("ul_latitud"))) & ", " _
                           & " destgen.dd_longitud = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrAzul("ul_longitud"))) & ", " _
                           & " destgen.dd_statofed = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrAzul("ul_statofed"))) _
                           & " WHERE destgen.dd_codanag = " & CLN__STD.NTSCInt(dtrA("tb_azcodanag")).ToString _
                           & " AND destgen.dd_coddest = " & CLN__STD.NTSCInt(dtrAzul("ul_coddest")).ToString

                    Execute(strSQL, , dbConn)

                    ' Vedo se esiste gia' il record in deststo per la data odierna
                    strSQL = " SELECT dd_datini " _
                           & " FROM deststo " _
                           & " WHERE dd_codanag = " & CLN__STD.NTSCInt(dtrA("tb_azcodanag")).ToString _
                           & " AND dd_coddest = " & CLN__STD.NTSCInt(dtrAzul("ul_coddest")).ToString _
                           & " And dd_datini = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(Date.Now.ToShortDateString))

                    ' Same period rule as for anasto, now applied per destination code.
                    dttTemp = OpenRecordset(strSQL, , dbConn)

                    ' Se non esiste, lo devo creare, con la data inizio della data di sistema
                    If dttTemp.Rows.Count = 0 Then
                        ' Devo inserire un record nella deststo, ma devo 
                        ' aggiornare la data di fine validita' anche
                        ' del precedente
                        strSQL = "INSERT INTO deststo (dd_codanag, dd_coddest, dd_datini, dd_datfin, dd_nomdest, dd_nomdest2, dd_inddest, dd_capdest," _
                               & " dd_locdest, dd_prodest, dd_turno, dd_telef, dd_codfis, dd_pariva, dd_faxtlx," _
                               & " dd_email, dd_usaem, dd_stato, dd_codcomu, dd_codfisest, dd_statofed, dd_latitud, dd_longitud) SELECT " _
                               & CLN__STD.NTSCInt(dtrA("tb_azcodanag")).ToString & ", dd_coddest, " _
                               & CLN__STD.CDataSQL(CLN__STD.NTSCDate(Date.Now.ToShortDateString)) & ", " _
                               & CLN__STD.CDataSQL(CLN__STD.IntSetDate("31/12/2099")) & ",  " _
                               & "dd_nomdest, dd_nomdest2, dd_inddest, dd_capdest," _
                               & " dd_locdest, dd_prodest, dd_turno, dd_telef, dd_codfis, dd_pariva, dd_faxtlx," _
                               & " dd_email, dd_usaem, dd_stato, dd_codcomu, dd_codfisest, dd_statofed,  dd_latitud, dd_longitud " _
                               & " FROM destgen WHERE dd_codanag = " & CLN__STD.CStrSQL(dtrA("tb_azcodanag").ToString) & " AND dd_coddest = " & CLN__STD.NTSCInt(dtrAzul("ul_coddest")).ToString


                        ' The new deststo period is copied from the destgen row just updated and
                        ' stays open until the fixed far end day.
                        Execute(strSQL, , dbConn)

                        ' Aggiorno la data di fine validita' della precedente deststo
                        strSQL = "SELECT top 1 dd_datini" _
                               & " FROM deststo " _
                               & " WHERE dd_codanag = " & CLN__STD.NTSCInt(dtrA("tb_azcodanag")).ToString _
                               & " AND dd_coddest = " & CLN__STD.NTSCInt(dtrAzul("ul_coddest")).ToString _
                               & " And dd_datini < " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(Date.Now.ToShortDateString)) _
                               & " ORDER BY dd_datini DESC "

                        dttTemp = OpenRecordset(strSQL, , dbConn)

                        ' Closes the latest earlier period at yesterday. As in the anasto step, it
                        ' reads Rows(0) and so relies on such a period existing.
                        strSQL = " UPDATE deststo " _
                               & "SET dd_datfin = " & CLN__STD.CDataSQL(DateAdd("d", -1, Date.Now).ToShortDateString) _
                               & " WHERE dd_codanag = " & CLN__STD.NTSCInt(dtrA("tb_azcodanag")).ToString _
                               & " AND dd_coddest = " & CLN__STD.NTSCInt(dtrAzul("ul_coddest")).ToString _
                               & " AND dd_datini = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dttTemp.Rows(0)("dd_datini")).ToShortDateString)


                        Execute(strSQL, , dbConn)

                        dttTemp.Clear()

                    Else
                        ' Today's deststo period is refreshed from destgen, matched on codanag,
                        ' destination code and today's start day.
                        strSQL = "UPDATE deststo SET " _
                               & " deststo.dd_nomdest = destgen.dd_nomdest, " _
                               & " deststo.dd_nomdest2 = destgen.dd_nomdest2 ," _
                               & " deststo.dd_inddest = destgen.dd_inddest, " _
                               & " deststo.dd_capdest = destgen.dd_capdest, " _
                               & " deststo.dd_locdest = destgen.dd_locdest, " _
                               & " deststo.dd_prodest = destgen.dd_prodest, " _
                               & " deststo.dd_turno = destgen.dd_turno, " _
                               & " deststo.dd_telef = destgen.dd_telef, " _
                               & " deststo.dd_codfis = destgen.dd_codfis, deststo.dd_pariva = destgen.dd_pariva, " _
                               & " deststo.dd_faxtlx = destgen.dd_faxtlx, " _
                               & " deststo.dd_email = destgen.dd_email, " _
                               & " deststo.dd_usaem = destgen.dd_usaem, " _
                               & " deststo.dd_stato = destgen.dd_stato, " _
                               & " deststo.dd_codcomu = destgen.dd_codcomu, " _
                               & " deststo.dd_codfisest = destgen.dd_codfisest, " _
                               & " deststo.dd_latitud = destgen.dd_latitud, " _
                               & " deststo.dd_longitud = destgen.dd_longitud, " _
                               & " deststo.dd_statofed = destgen.dd_statofed " _
                               & " FROM deststo, destgen " _
                               & " WHERE destgen.dd_codanag = deststo.dd_codanag " _
                               & " AND destgen.dd_coddest = deststo.dd_coddest" _
                               & " AND destgen.dd_codanag = " & CLN__STD.NTSCInt(dtrA("tb_azcodanag")).ToString _
                               & " AND destgen.dd_coddest = " & CLN__STD.NTSCInt(dtrAzul("ul_coddest")).ToString _
                               & " AND deststo.dd_datini = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(Date.Now.ToShortDateString))
                        ' As above, the key is already in strSQL, so clearing dttTemp first does
                        ' not affect the statement.
                        dttTemp.Clear()


                        Execute(strSQL, , dbConn)
                    End If

                End If
            Next

            ' The codditt is passed already quoted by CStrSQL. A False from AggiornaAnagen returns
            ' False to Salva, which then rolls back the whole save.
            If Not AggiornaAnagen(CLN__STD.CStrSQL(dtrA("codditt").ToString), "TABANAZ", CLN__STD.NTSCInt(dtrA("tb_azcodanag")), 0, dbConn) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Removes the organig subset that GetData loads and Salva reinserts: rows of strDitta with
    ''' og_tipork &lt;&gt; 'L', og_conto 0 and og_codlead 0. dttOrganig matters only with
    ''' bModuloCRM, where it tells which stored rows the form dropped. Every statement runs on
    ''' dbConn inside Salva's transaction, and the method either returns True or throws.
    ''' </summary>
    Public Overridable Function EliminaRigheOrganig(ByVal dttOrganig As DataTable, _
                                                    ByVal strDitta As String, _
                                                    ByVal bModuloCRM As Boolean, _
                                                    ByVal dbConn As DbConnection) As Boolean
        Dim dttTemp As DataTable = Nothing
        Dim strsql As String = ""

        Try

            If bModuloCRM Then
                ' Non elimino i record marcati come contatti
                ' lo rimetto marcato come profilato
                strsql = "SELECT og_progr FROM organig " _
                       & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) _
                       & "   AND og_tipork <> 'L'" _
                       & "   AND og_conto = 0" _
                       & "   AND og_codlead = 0"
                ' Reads the stored subset from the database on dbConn, before anything in it is
                ' deleted.
                dttTemp = OpenRecordset(strsql, , dbConn)
                For Each dtrTemp As DataRow In dttTemp.Rows
                    ' A stored row counts as dropped when no row of dttOrganig has its og_progr.
                    ' Example: stored progr 1, 2 and 3 with DataTable progr 1 and 3 make row 2 a
                    ' candidate.
                    If dttOrganig.Select("og_progr = " & CLN__STD.NTSCInt(dtrTemp("og_progr"))).Length = 0 Then
                        ' The candidate gets og_codlead -1, og_conto 0 and og_coddest 0, which
                        ' takes it out of the subset deleted next. If its og_contatto is also
                        ' referenced by another organig row, the NOT EXISTS fails, the UPDATE
                        ' changes nothing, and the row is deleted like the rest. In the example,
                        ' row 2 survives marked -1, while rows 1 and 3 are deleted and then
                        ' reinserted by Salva.
                        strsql = "UPDATE organig SET og_conto = 0, og_coddest = 0, og_codlead = -1 " _
                               & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) _
                               & "   AND og_progr = " & CLN__STD.NTSCInt(dtrTemp("og_progr")) _
                               & "   AND NOT EXISTS (SELECT TOP 1 co_progr FROM contatti " _
                               & "                   INNER JOIN organig AS organig2 ON co_progr = organig2.og_contatto " _
                               & "                   WHERE co_progr = organig.og_contatto " _
                               & "                     AND organig2.og_progr <> organig.og_progr) "
                        Execute(strsql, , dbConn)
                    End If
                Next
            End If

            ' Without bModuloCRM the whole subset is deleted, dropped rows included, and Salva
            ' writes back only what the DataTable holds.
            strsql = "DELETE FROM organig WHERE codditt = " & CLN__STD.CStrSQL(strDitta) _
                   & "   AND og_tipork <> 'L'" _
                   & "   AND og_conto = 0" _
                   & "   AND og_codlead = 0"
            Execute(strsql, , dbConn)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strsql, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Forwards with bModuloCRM False.
    ''' </summary>
    Public Overridable Function Cancella(ByVal strDitta As String, _
                                         ByVal bScriviActlog As Boolean) As Boolean
        Try
            Return Cancella(strDitta, bScriviActlog, False)

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Deletes a company and its per-company data in one transaction on its own connection, with
    ''' tabanaz last. As in Salva, a custom function reached through CheckInvokeCustomFunction can
    ''' take the call over and supply the result.
    ''' </summary>
    Public Overridable Function Cancella(ByVal strDitta As String, _
                                         ByVal bScriviActlog As Boolean, _
                                         ByVal bModuloCRM As Boolean) As Boolean

        Dim strSQL As String = ""
        Dim strMsg As String = ""
        Dim strDescSaldoAperturaOClosing As String = ""
        Dim dbConn As DbConnection = Nothing
        Dim dttTemp As New DataTable

        Try

            Dim objP As Object = Nothing
            Dim args As New ArrayList(New Object() {strDitta, bScriviActlog, bModuloCRM})
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, args, objP) Then
                Return CType(objP, Boolean)
            End If

            ' Cancelliamo, in ordine di ot_order le tabelle
            ' che contengono record la cui chiave è la ditta
            strSQL = "SELECT ot_nometab FROM ordertbl WHERE ot_perditta = 'S'" _
                   & " AND ot_nometab NOT IN ('tabduri', 'tabatti', 'anaziva', 'organig', " _
                   & "'anazul', 'accditt', 'accditm', 'accdito', 'anazmod', 'tabesco', " _
                   & "'anaditac', 'anaditpa', 'tabinst', 'tabanaz') ORDER BY ot_order DESC"
            ' The table list is read before the transaction opens: ordertbl rows flagged
            ' ot_perditta 'S', in descending ot_order. The tables named in NOT IN are deleted one
            ' by one further down, in the order coded there, so they are left out of this loop.
            ' Each name from ordertbl goes into the DELETE as text, so every listed table needs a
            ' codditt column.
            dttTemp = OpenRecordset(strSQL)

            ' Apre connessioni e transazioni
            dbConn = ApriDB()
            ApriTrans(dbConn)

            ' Each listed table loses every row of the company, inside the transaction opened just
            ' above.
            For Each dtrTemp As DataRow In dttTemp.Rows
                ' Cancelliamo i dati della ditta nella tabella
                strSQL = "DELETE FROM " & CLN__STD.NTSCStr(dtrTemp("ot_nometab")) _
                       & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta)

                Execute(strSQL, , dbConn)
            Next

            ' Eliminiamo tabduri
            strSQL = "DELETE FROM tabduri WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
            Execute(strSQL, , dbConn)

            ' Cancelliamo i dati relativi agli attivita'
            strSQL = "DELETE FROM tabatti WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
            Execute(strSQL, , dbConn)


            ' Cancelliamo i dati relativi all'iva
            strSQL = "DELETE FROM anaziva WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
            Execute(strSQL, , dbConn)

            ' Cancelliamo i record da organig
            If bModuloCRM Then
                ' Non elimino i record marcati come contatti
                ' lo rimetto marcato come profilato
                strSQL = "UPDATE organig SET og_conto = 0, og_coddest = 0, og_codlead = -1 " _
                       & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) _
                       & " AND og_tipork = 'I'" _
                       & " AND og_conto = 0 " _
                       & " AND og_codlead = 0   " _
                       & " AND NOT EXISTS (SELECT TOP 1 co_progr FROM contatti " _
                       & "                   INNER JOIN organig AS organig2 ON co_progr = organig2.og_contatto " _
                       & "                   WHERE co_progr = organig.og_contatto " _
                       & "                     AND organig2.og_progr <> organig.og_progr) "

                ' Only rows with og_tipork 'I' are re-marked here or deleted below. Organig rows
                ' of the company with other types, or linked to an account or a lead, remain after
                ' the cancellation. The NOT EXISTS test works as in EliminaRigheOrganig: a row
                ' whose contact is shared by another organig row is deleted rather than re-marked.
                Execute(strSQL, , dbConn)
            End If

            strSQL = "DELETE FROM organig WHERE codditt = " & CLN__STD.CStrSQL(strDitta) _
                   & " AND og_tipork = 'I'" _
                   & " AND og_conto = 0" _
                   & " AND og_codlead = 0"
            Execute(strSQL, , dbConn)

            ' Cancello le unita' locali
            strSQL = "DELETE FROM anazul WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
            Execute(strSQL, , dbConn)

            ' Cancelliamo i dati di accditt
            strSQL = "DELETE FROM accditt WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
            Execute(strSQL, , dbConn)

            ' Cancelliamo i dati di accditm
            strSQL = "DELETE FROM accditm WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
            Execute(strSQL, , dbConn)

            ' Cancelliamo i dati di accdito
            strSQL = "DELETE FROM accdito WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
            Execute(strSQL, , dbConn)

            ' Cancelliamo i dati relativi ai moduli
            strSQL = "DELETE FROM anazmod WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
            Execute(strSQL, , dbConn)

            ' Cancelliamo i dati relativi agli esercizi
            strSQL = "DELETE FROM tabesco WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
            Execute(strSQL, , dbConn)

            ' Cancella anaditac
            strSQL = "DELETE FROM anaditac WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
            Execute(strSQL, , dbConn)

            ' Cancella anaditacs
            strSQL = "DELETE FROM anaditacs WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
            Execute(strSQL, , dbConn)

            strSQL = "DELETE FROM anaditva WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
            Execute(strSQL, , dbConn)

            ' tabinst, which holds the company's module flags and logo, is deleted here with the
            ' other tables excluded from the ordertbl loop.
            strSQL = "DELETE FROM tabinst WHERE codditt = " & CLN__STD.CStrSQL(strDitta)

            Execute(strSQL, , dbConn)

            strSQL = "DELETE FROM anaditpa WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
            Execute(strSQL, , dbConn)

            ' Cancella tabanaz come ultima
            strSQL = "DELETE FROM tabanaz WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
            ' tabanaz goes last, after every other table keyed by the same codditt.
            Execute(strSQL, , dbConn)

            ' The log entry is written after the deletes but inside the same transaction, so a
            ' failed log write rolls back the whole deletion and Cancella returns False.
            If bScriviActlog Then
                '-Cancellazione dati relativi all'anagrafica ditta '1'(acitmst.adc_cod = 128865252336790133)
                strDescSaldoAperturaOClosing = CLN__STD.CStrSQL(strDitta)
                strMsg = oApp.Tr(Me, 128865252336790133, "Cancellazione dati relativi all'anagrafica ditta '|" & strDitta & "|'")
                'Aggiorna la tabella activity_log
                If Not ScriviActLog(strDitta, "BS--ANAZ", "tabanaz", "tabanaz", strDescSaldoAperturaOClosing, "A", "D", strMsg) Then
                    If IsInTrans Then AnnullaTrans()
                    Return False
                End If
            End If

            ' Chiude transazione e connessione
            ChiudiTrans()
            dbConn.Close()

            Return True

        Catch ex As Exception
            If IsInTrans Then AnnullaTrans()
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))

        Finally
            ' Closes dbConn on every path, including the early False return.
            If dbConn IsNot Nothing Then dbConn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the anatric rows of the company from chart strCodpcon. It first removes anatric
    ''' rows whose account has an_pcconto &lt;&gt; 0, which marks the accounts Salva created from a
    ''' chart, and then copies every anptric row of the chart. Both statements go through Execute
    ''' without a connection argument, outside any transaction opened in this class.
    ''' </summary>
    Public Overridable Function AggRiclassif(ByVal strDitta As String, _
                                             ByVal strCodpcon As String) As Boolean

        Dim strSQL As String = ""
        Try
            ' Example: accounts 100 and 200 with an_pcconto set and account 300 without it. The
            ' anatric rows of 100 and 200 are removed, 300 keeps its rows, and the chart's anptric
            ' rows are then inserted afresh.
            strSQL = "DELETE FROM anatric" _
                   & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) _
                   & " AND ant_conto IN (SELECT an_conto FROM anagra WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND an_pcconto <> 0)"
            Execute(strSQL)

            strSQL = "INSERT INTO anatric" _
                   & " (codditt, ant_conto, ant_codtric, ant_kpcrd, ant_kpcra)" _
                   & " SELECT " & CLN__STD.CStrSQL(strDitta) & ", pct_conto, pct_codtric, pct_kpcrd, pct_kpcra" _
                   & " FROM anptric WHERE pct_codpcon = " & CLN__STD.CStrSQL(strCodpcon)
            Execute(strSQL)
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function


    ''' <summary>
    ''' Returns True when the company has at least one movcesp row; TOP 1 stops at the first, since
    ''' only existence is tested. RitenuteMovimentate (ritenut), ProvvigioniNonPagate (provvig) and
    ''' IvaMovimentata (moviva) follow the same pattern.
    ''' </summary>
    Public Overridable Function CespitiMovimentati(ByVal strDitta As String) As Boolean

        Dim strSQL As String = ""
        Dim dttTemp As New DataTable

        Try

            strSQL = "SELECT top 1 * FROM movcesp WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
            dttTemp = OpenRecordset(strSQL)

            If dttTemp.Rows.Count > 0 Then
                dttTemp.Clear()
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    Public Overridable Function RitenuteMovimentate(ByVal strDitta As String) As Boolean

        Dim strSQL As String = ""
        Dim dttTemp As New DataTable

        Try

            strSQL = "SELECT top 1 * FROM ritenut WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
            dttTemp = OpenRecordset(strSQL)

            If dttTemp.Rows.Count > 0 Then
                dttTemp.Clear()
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    Public Overridable Function ProvvigioniNonPagate(ByVal strDitta As String) As Boolean

        Dim strSQL As String = ""
        Dim dttTemp As New DataTable

        Try

            ' Only rows with pv_impvpag equal to 0 count, so a company whose provvig rows all have
            ' a non-zero pv_impvpag gives False.
            strSQL = "SELECT top 1 * FROM provvig WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND pv_impvpag = 0"
            dttTemp = OpenRecordset(strSQL)

            If dttTemp.Rows.Count > 0 Then
                dttTemp.Clear()
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    Public Overridable Function IvaMovimentata(ByVal strDitta As String) As Boolean

        ' Cerca movimenti iva
        Dim strSQL As String = ""
        Dim dttTemp As New DataTable

        Try

            strSQL = "SELECT top 1 * FROM moviva WHERE codditt = " & CLN__STD.CStrSQL(strDitta)

            dttTemp = OpenRecordset(strSQL)

            If dttTemp.Rows.Count > 0 Then
                dttTemp.Clear()
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns the menupop description of program strChild and, through ByRef nModuloPadre, the
    ''' accmoduli module it belongs to. nModuloPadre is both input and output: 0 means any module,
    ''' and any other value restricts the search to that module. Example: for a program listed under
    ''' modules 3 and 7, passing 7 returns module 7 with its description, while passing 0 sets
    ''' nModuloPadre to the module of the first row returned. With no match the result is an empty
    ''' string and nModuloPadre is left as passed.
    ''' </summary>
    Public Overridable Function GetDescrProgramma(ByVal strChild As String, ByRef nModuloPadre As Integer) As String
        Dim strSQL As String = ""
        Dim dttTemp As New DataTable
        Dim strOut As String

        Try
            strOut = ""
            strSQL = "SELECT mnDescr, mnmd_modulo FROM menupop INNER JOIN accmoduli ON menupop.mnprogr = accmoduli.mnmd_nomprog " _
                        & " WHERE mnProgr = " & CLN__STD.CStrSQL(strChild)

            If nModuloPadre <> 0 Then
                strSQL = strSQL & " AND mnmd_modulo = " & nModuloPadre.ToString
            End If
            ' Siccome e' accmoduli dell'acquisizista, per forza MAIN
            dttTemp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI)

            If dttTemp.Rows.Count > 0 Then
                nModuloPadre = CLN__STD.NTSCInt(dttTemp.Rows(0)("mnmd_modulo"))
                strOut = CLN__STD.NTSCStr(dttTemp.Rows(0)("mnDescr"))
            End If
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

        Return strOut

    End Function

    ''' <summary>
    ''' Returns in dttOut the accmoduli rows of module nModulo that have a matching menupop program,
    ''' read with DBTIPO.DBAZI as in GetDescrProgramma.
    ''' </summary>
    Public Overridable Function GetProgrammiFromModulo(ByVal nModulo As Integer, ByRef dttOut As System.Data.DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT accmoduli.* " _
                    & " FROM menupop INNER JOIN accmoduli ON menupop.mnprogr = accmoduli.mnmd_nomprog " _
                    & " WHERE mnmd_modulo = " & nModulo.ToString

            dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI)

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    'GESTIONE RELEASE
    Public Overridable Function GetRelease(ByVal strDitta As String, ByRef dttOut As System.Data.DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            ' rel_sw is upper-cased before the comparison, so stored values in any case match
            ' 'BUSINESS', and every matching release row is returned.
            strSQL = "SELECT rel_maior, rel_pers FROM release WHERE UPPER(rel_sw) = 'BUSINESS'"
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    Public Overridable Function LeggiInsg(ByRef dttOut As System.Data.DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            ' Returns every tabinsg row. Salva copies the module flags of the row with tb_codinsg
            ' 1 when it creates a company.
            strSQL = "SELECT tabinsg.* FROM tabinsg"
            dttOut = OpenRecordset(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Checks whether VAT movements exist under an activity in a given year. moviva is matched to
    ''' tabduri by register type, register number and the year of mi_datreg3, and tabduri is matched
    ''' to the tabatti row of activity nCodattiDeleted in year nAnnoTabattiAperto. ds is replaced by
    ''' a DataSet whose TABATTI table holds at most one row, so callers test its row count. Example:
    ''' a movement on register V 1 in year Y, with a tabduri row of year Y sending V 1 to activity
    ''' 2, gives one row for nCodattiDeleted 2 and nAnnoTabattiAperto Y.
    ''' </summary>
    Public Overridable Function GetMoviva(ByVal strDitta As String, ByVal nAnnoTabattiAperto As Integer, ByVal nCodattiDeleted As Integer, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "select top 1 * from moviva " & _
                     "inner join tabduri " & _
                     "on moviva.codditt = tabduri.codditt " & _
                     "and moviva.mi_tregiva = tabduri.tb_utipreg " & _
                     "and moviva.mi_nregiva = tabduri.tb_unumreg " & _
                     "and year(moviva.mi_datreg3) = tabduri.tb_anno " & _
                     "INNER JOIN tabatti ON tabduri.codditt = tabatti.codditt " & _
                     "AND tabduri.tb_ucodatti = tabatti.tb_codatti " & _
                     "AND tabduri.tb_anno = tabatti.tb_anno " & _
                     "where tabatti.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " and tabatti.tb_codatti = " & CStr(nCodattiDeleted) & _
                     " and tabatti.tb_anno = " & CStr(nAnnoTabattiAperto)
            ds = OpenRecordset(strSQL, , "TABATTI", Nothing)
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

End Class
